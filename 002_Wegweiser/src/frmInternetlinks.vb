' Shows a window of link labels, each of which opens the address stored in its Tag through
' modAPI.OpenDoc; if that call returns False, a German error message appears. On load the form
' centers itself, scales its images to sizes taken from DatabaseUpdater, and applies shared colors
' and fonts. OnPaint draws the background with offsets scaled by UiScale. Closing saves the window
' position to the settings, and LinkLabel4 runs checkForUpdates instead of opening a link.
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr

Public Class frmInternetlinks
    ''' <summary>
    ''' These offsets are computed once, when the form instance is created, so a later change to
    ''' UiScale does not affect this form; at a scale of 1.5 they become 60 and 225.
    ''' </summary>
    Dim offTop As Short = 40 * DatabaseUpdater.UiScale 'LAYOUT
    Dim offSide As Short = 150 * DatabaseUpdater.UiScale 'LAYOUT
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, offTop, offSide, 0)
    End Sub
    Private Sub Internetlinks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            If gTrack Then psbAppTracker(Me.Name)

            ' CenterToParent is only the fallback for when pfcCenterFrm returns False.
            If Not pfcCenterFrm(Me, "") Then Me.CenterToParent()

            Me.Icon = My.Resources.ww12
            'Bilder skalieren
            Me.Panel1.BackgroundImage = My.Resources.JvWaWw.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, abortDelegat, IntPtr.Zero)
            btnClose.Image = My.Resources.jvBtnCls.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, abortDelegat, IntPtr.Zero)

            'LAYOUT:
            lblTtl2.ForeColor = AppGlobals.ButtonColor
            lblTtl2.Font = gFntTtl2
            GroupBox1.BackColor = tCol

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub
    Private Sub linkÖffnen(Link As String)
        Try
            ' A False result gets the message box, while an exception goes to jvErr instead.
            If Not modAPI.OpenDoc(Link) Then MsgBox("Die Internetquelle konnte nicht geöffnet werden!", MsgBoxStyle.Critical, "Fehler")
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    Private Sub LinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked, LinkLabel2.LinkClicked, LinkLabel3.LinkClicked, LinkLabel5.LinkClicked, LinkLabel6.LinkClicked, LinkLabel7.LinkClicked, LinkLabel8.LinkClicked, LinkLabel9.LinkClicked
        ' The target comes from the label's Tag, not its text, and CStr turns a Tag of Nothing
        ' into an empty string.
        linkÖffnen(CStr(CType(sender, Windows.Forms.LinkLabel).Tag))
    End Sub

    Private Sub LinkLabelB_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked, LinkLabel11.LinkClicked, LinkLabel12.LinkClicked, LinkLabel13.LinkClicked, LinkLabel14.LinkClicked, LinkLabel15.LinkClicked, LinkLabel16.LinkClicked, LinkLabel17.LinkClicked
        linkÖffnen(CStr(CType(sender, Windows.Forms.LinkLabel).Tag))
    End Sub
    Private Sub LinkLabelC_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel18.LinkClicked, LinkLabel19.LinkClicked, LinkLabel20.LinkClicked, LinkLabel21.LinkClicked
        linkÖffnen(CStr(CType(sender, Windows.Forms.LinkLabel).Tag))
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub frmInternetlinks_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub frmInternetlinks_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The position is stored on every close, including through btnClose.
        My.Settings.frmInternetLinks = Me.Location
        My.Settings.Save()
        Application.DoEvents()
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        ShowF1Info(Me.Name)
    End Sub

    Private Sub LinkLabel22_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel22.LinkClicked
        linkÖffnen(CStr(CType(sender, Windows.Forms.LinkLabel).Tag))
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' This label opens no Tag address and only starts the update check.
        checkForUpdates()
    End Sub
End Class
