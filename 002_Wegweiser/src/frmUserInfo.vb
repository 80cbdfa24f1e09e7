Imports lorreVel

''' <summary>
''' Hint on the mode the program starts in (organisation, ASO, hazard assessment, SiGePlan): shown
''' by the main window once it is connected, without holding it up. The help opens at infoTheme;
''' "nicht mehr anzeigen" switches the hint of this mode off in the user settings.
''' </summary>
Public Class frmUserInfo

    Public infoTheme As String = ""         'Thema des Hinweises (zugleich Sprungziel der Hilfe)

    Private Sub frmUserInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ThemeLabel.Text = infoTheme
    End Sub

    Private Sub HelpLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles HelpLink.LinkClicked
        Hilfe.pdfNamedDest(infoTheme)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub frmUserInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not DontShowCheck.Checked Then Exit Sub
        ' The same themes the main window chooses the hint by.
        Select Case infoTheme
            Case ResourceStrings.LookupString(270513)
                My.Settings.showOrgInfo = False
            Case ResourceStrings.LookupString(270520)
                My.Settings.showAsoInfo = False
            Case ResourceStrings.LookupString(270511)
                My.Settings.showGbuInfo = False
            Case ResourceStrings.LookupString(270486)
                My.Settings.showSgpInfo = False
        End Select
        My.Settings.Save()
    End Sub

End Class
