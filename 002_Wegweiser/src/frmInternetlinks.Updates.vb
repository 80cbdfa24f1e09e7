' The service pack link's update check (LinkLabel4), which no piece defines: the service pack window,
' whose update check runs there, opened by hand (not in automode, as DatabaseUpdater.ShowServicePackIfDue opens it).
Partial Public Class frmInternetlinks

    Private Sub checkForUpdates()
        Dim frm As New frmServicePacks
        frm.ShowDialog()
    End Sub

End Class
