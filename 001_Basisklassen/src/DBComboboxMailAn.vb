' For employee lookups, the mail button opens the default mail handler with a mailto link built
' from the EMail column of the selected row. For any other table the button does nothing. Reset
' empties the text.
Option Explicit On

Imports System.Windows.Forms

Public Class DBComboBoxMailAn

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub btnMailAn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMailAn.Click
        Try
            If _LookupTabelle.TabellenName = AsTabelle.Mitarbeiter Then
                'einfaches Mailprogramm aufrufen
                Dim Mailadresse As String

                Try
                    ' If no row is selected or the column cannot be read, the inner Catch ends the
                    ' click without a message.
                    Mailadresse = CStr(ComboBox.SelectedItem("EMail"))
                    If Mailadresse <> "" Then
                        Process.Start("mailto:" & Mailadresse)
                    Else
                        MsgBox("Dem Mitarbeiter ist (noch) keine Mailadresse zugeordnet.", MsgBoxStyle.Information)
                    End If
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "DbComboBoxMailAn", "btnMailAn_click")
        End Try
    End Sub

    Public Overrides Sub Reset()
        ComboBox.Text = ""
    End Sub

End Class
