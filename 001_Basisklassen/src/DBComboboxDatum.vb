Option Explicit On
Option Strict On

Public Class DBComboboxDatum


    Public Event DatumWurdeGeändert(ByVal sender As Object, ByVal e As System.EventArgs)

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Opening the date window replaces the native drop-down list. The combo text changes, and
    ''' DatumWurdeGeändert is raised, only when the window closes with OK.
    ''' </summary>
    Private Sub ComboBox_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.DropDown
        Try
            Using _DatumsFenster As New DatumsFenster
            If Me.Wert.Trim <> "" Then _DatumsFenster.Datum = Me.Wert
            _DatumsFenster.Location = Cursor.Position
            ' If the window would pass the parent's right edge on screen, it opens left of the cursor
            ' instead. Example: Left 500, width 200, parent right edge 600 gives Left 300.
            If _DatumsFenster.Left + _DatumsFenster.Width > Parent.RectangleToScreen(Parent.ClientRectangle).Right Then _DatumsFenster.Left = _DatumsFenster.Left - _DatumsFenster.Width
            If _DatumsFenster.ShowDialog = Windows.Forms.DialogResult.OK Then
                ComboBox.Text = _DatumsFenster.DatumLang
                RaiseEvent DatumWurdeGeändert(Me, EventArgs.Empty)
            End If
            End Using

            ' Errors from refreshing or moving focus are swallowed, so they never reach
            ' Fehlermeldung.
            Try
                TopLevelControl.Refresh()
            Catch
            End Try

            Try
                TopLevelControl.SelectNextControl(Me, True, True, True, True)
            Catch
            End Try

        Catch ex As Exception
            Fehlermeldung(ex, "DBComboboxDatum", "DropDown")
        End Try

    End Sub

    Public Overrides Sub Reset()
        ComboBox.Text = ""
    End Sub

End Class
