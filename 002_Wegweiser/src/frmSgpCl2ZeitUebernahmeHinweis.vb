''' <summary>
''' Shows a notice dialog; however it is closed, whether by OK, Cancel or the window itself, a
''' checked DontShowAgainCheckBox sets the global gZeiten flag to False on closing.
''' </summary>
Public Class frmSgpCl2ZeitUebernahmeHinweis
    Private Sub frmSgpCl2ZeitUebernahmeHinweis_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DontShowAgainCheckBox.Checked Then
            Gefährdungsbeurteilungen.GefGlobales.gZeiten = False
        End If
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub
End Class
