' Asks a yes/no question: on load it applies the shared standard font and preselects the move
' option, then each button closes the form with its own result.
#Region "Imports"

Imports lorreVel.modShared

#End Region

Public Class frmAMSFrage
    Private Sub frmAMSFrage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Font = gFntStd
        MoveOption.Checked = True
        offTop = 1 * DatabaseUpdater.UiScale
    End Sub

    Private Sub btnNein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoButton.Click
        ' The No button returns Cancel rather than No.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnJa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesButton.Click
        ' The caller sees Yes only when this button closes the form.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
End Class
