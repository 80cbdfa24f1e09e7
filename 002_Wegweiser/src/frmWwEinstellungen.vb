''' <summary>
''' Program settings: the start with the SQL server (My.Settings.gUsrSqlStart; DatabaseUpdater.SqlServerSetup
''' opens the window with bOnlygUsrSqlStart to offer only that) and, on the report tab, the AMS
''' number (My.Settings.appAmsNr; AmsConstructionForm opens it there).
''' </summary>
Public Class frmWwEinstellungen

    ''' <summary>Only the SQL-start setting is offered; the other tabs are left out.</summary>
    Public bOnlygUsrSqlStart As Boolean = False

    Private Sub frmWwEinstellungen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.vzk
        chkSqlStart.Checked = My.Settings.gUsrSqlStart
        AmsPart1TextBox.Text = My.Settings.appAmsNr
        If bOnlygUsrSqlStart Then MainTabs.TabPages.Remove(ReportTab)
        Me.CenterToParent()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        My.Settings.gUsrSqlStart = chkSqlStart.Checked
        If Not bOnlygUsrSqlStart Then My.Settings.appAmsNr = AmsPart1TextBox.Text.Trim
        My.Settings.Save()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
