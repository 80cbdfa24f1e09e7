' Plain combo box without a lookup button. Every text change is copied into Wert before
' WertWurdeGeändert is raised. A valid selection is passed on as a Short index, and clearing the
' selection empties Wert. Reset selects the first placeholder entry it finds.
Option Explicit On

Imports System.Windows.Forms

Public Class DBComboboxOhneLookup

    Public Event WertWurdeGeändert()
    Public Event SelectedIndexChanged(ByVal SelectedIndex As Short)

    Private _OriginalWidth As Integer
    Private _OriginalDockStyle As DockStyle

    ''' <summary>
    ''' The value is kept and also passed straight to the inner ComboBox.
    ''' </summary>
    Public WriteOnly Property DropDownWidth() As Integer         'Property zum Auslesen verstecken
        Set(ByVal value As Integer)
            _DropDownWidth = value
            ComboBox.DropDownWidth = value
        End Set
    End Property

    Private _DropDownWidth As Integer

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub ComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.TextChanged
        Try
            ' Wert is updated first, so handlers of WertWurdeGeändert already see the new text.
            Wert = ComboBox.Text
            RaiseEvent WertWurdeGeändert()

        Catch ex As Exception
            Fehlermeldung(ex, "DBComboboxOhneLookup", "TextChanged")
        End Try

    End Sub

    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.SelectedIndexChanged
        Try
            ' -1 means no selection. In that case Wert is emptied instead of raising the event.
            If ComboBox.SelectedIndex <> -1 Then
                RaiseEvent SelectedIndexChanged(CType(ComboBox.SelectedIndex, Short))
            Else
                Wert = ""
            End If
        Catch ex As Exception
            Fehlermeldung(ex, ToString, "SelectedIndexChanged")
        End Try
    End Sub

    Public Overridable Sub Reset()
        Try
            ' Layout stays suspended during the search, and the Finally resumes it even after an
            ' error.
            SuspendLayout()

            Dim mytype As String = Me.GetType.ToString
            'Standardmässig leerer Eintrag selektieren
            For Each oitem In ComboBox.Items
                ' All four placeholder texts are tested, and the first matching item in list order
                ' is selected. If none is present, the selection stays as it was.
                If oitem = "<nicht zugeordnet>" Or oitem = "<keine Zuordnung>" Or oitem = "<nicht vorhanden>" Or oitem = "-" Then
                    ComboBox.SelectedItem = oitem
                    Exit For
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "DBCombobox", "Reset")
        Finally
            ResumeLayout()
        End Try
    End Sub
End Class
