' A WinForms info window that opens help PDFs and films, hands background painting to a shared
' routine, and opens a construction dialog. Load sets the font, position, icon and scaled images,
' and disables one button when the data connection is down. The close button swaps its image on
' hover and leave. Every way of closing the form saves its location to the settings.
Imports lorreVel
Public Class frmAMS
    ''' <summary>
    ''' Height handed to sbBckCol in OnPaint, scaled by UiScale; for example a UiScale of 1.5 gives
    ''' 57, and storing it in Int16 rounds the Double result.
    ''' </summary>
    Private mMaxTaskH As Int16 = 38 * DatabaseUpdater.UiScale
    Private mMaxTaskW As Int16 = Me.Width / 3

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Background painting goes entirely through sbBckCol, using the two stored sizes and zero
        ' offsets.
        sbBckCol(Me, e, mMaxTaskH, mMaxTaskW, 0, 0)
    End Sub

    Private Sub frmAMS_Load(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rtff As System.Drawing.Font
        rtff = lorreVel.modShared.gFntStd
        ' The standard font is set first, so the layout done in the rest of Load uses it.
        Me.Font = rtff

        ' When pfcCenterFrm returns False, the form falls back to centering over its parent.
        If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()

        Me.Icon = My.Resources.favicon


        ''LOGO
        Me.BtnClose.Image = My.Resources.Loewe.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, _
                                                                 DatabaseUpdater.ThumbnailSize, _
                                                                 AppGlobals.ThumbnailCallback, _
                                                                 System.IntPtr.Zero)
        ' The tag is set on the Image object, so it goes with the thumbnail that the hover and
        ' leave handlers pass to getBtnPic.
        Me.BtnClose.Image.Tag = "X53fhL"

        ' The logo thumbnail is half the scaled offsets; for example ScaledOffsetX 300 gives a
        ' width of 150, and CInt rounds odd halves.
        Me.PanelTwo.BackgroundImage = My.Resources.LogoNeu.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), _
                                                                            CInt(DatabaseUpdater.ScaledOffsetY / 2), _
                                                                            AppGlobals.ThumbnailCallback, _
                                                                            System.IntPtr.Zero)

        If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
        TitleLabel.setText("ams SELDARIO - ams OHSAS 18001 - Qualifizierung  -  ams Infothek", 40)
        ' The connection is checked only when AlreadyResolved is True; otherwise the button keeps
        ' its designer state.
        If DatabaseUpdater.AlreadyResolved Then
            If Not AppGlobals.DataConnection.IstVerbunden Then Me.BtnPrfbgnErst.Enabled = False

        End If

        Me.CameraPicture.Visible = False
        ' The tooltip is registered even though the picture is hidden, so it works once the
        ' picture is shown.
        Me.ToolTipOne.SetToolTip(Me.CameraPicture, "21ue-Informationen zu ams SELDARIO zeigen")
    End Sub

    Private Sub btnInfo_MouseLeave(sender As Object, e As System.EventArgs) Handles BtnClose.MouseLeave
        Dim btnSndr As Button = CType(sender, Button)
        ' getBtnPic takes the current image plus a hover flag, False here and True in the hover
        ' handler, and returns the image to show.
        btnSndr.Image = btnPics.getBtnPic(btnSndr.Image, False)
    End Sub

    Private Sub btnInfo_MouseHover(sender As Object, e As System.EventArgs) Handles BtnClose.MouseHover
        Dim btnSndr As Button = CType(sender, Button)
        btnSndr.Image = btnPics.getBtnPic(btnSndr.Image, True)
    End Sub

    Private Sub btnAMSBAUInfo_Click(ByVal e As Object _
                                            , _
                                            ByVal g As System.EventArgs) _
                                            Handles BtnAmsSeldarioInfo.Click
        ' Help PDFs are located by adding a backslash-led relative path to the startup folder.
        Hilfe.OpenDocument(System.Windows.Forms.Application.StartupPath _
                                & _
                                "\Bilder\BaudokusHilfe\AMS-1.pdf")
    End Sub

    Private Sub btnINQABauenInfo_Click(ByVal e As Object _
                                            , _
                                            ByVal g As System.EventArgs) Handles BtnInqaBauenInfo.Click
        Hilfe.OpenDocument(System.Windows.Forms.Application.StartupPath _
                                & _
                                "\Bilder\BaudokusHilfe\INQABauen\Inhalt.pdf")
    End Sub

    Private Sub btnOHSAS18001Info_Click(ByVal e As Object _
                                            , _
                                            ByVal g As System.EventArgs) Handles BtnOhsas18001Info.Click
        Hilfe.OpenDocument(System.Windows.Forms.Application.StartupPath _
                                & _
                                "\Bilder\BaudokusHilfe\OHSAS18001OHSAS-9001\Inhalt.pdf")
    End Sub

    Private Sub btnAMSBAUimInternet_Click(ByVal e As Object _
                                            , _
                                            ByVal g As System.EventArgs) _
                                            Handles BtnAmsSeldarioImInternet.Click
        ' Film handlers pass a relative path to sbStartFile rather than building a full path as
        ' the PDF handlers do.
        DatabaseUpdater.sbStartFile("Bilder\Filme\ams-SELDARIO\amsbaumaxpc_____2007.wmv")
    End Sub

    Private Sub btnINQABauenImInternet_Click(ByVal e As Object _
                                            , _
                                            ByVal g As System.EventArgs) Handles BtnInqaBauenImInternet.Click
        DatabaseUpdater.sbStartFile("Bilder\Filme\IBauen\inq_max_pc.wmv")
    End Sub

    Private Sub btnOHSASimInternet_Click(ByVal e As Object _
                                            , _
                                            ByVal g As System.EventArgs) Handles BtnOhsasImInternet.Click
        DatabaseUpdater.sbStartFile("Bilder\Filme\OHSAS18001\CD_OHSAS_wmv.wmv")
    End Sub

    Private Sub btnCncl_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub frmAMS_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' Exit Sub keeps F1 from reaching the Escape test below.
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If

        ' Every key other than F1 and Escape is ignored.
        If e.KeyCode <> Keys.Escape Then Exit Sub

        Me.Close()

    End Sub

    Private Sub frmAMS_FormClosing(sender As System.Object, _
                                            e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' This runs on every close, whether from the button, Escape or the window frame, so the
        ' last position is always stored.
        My.Settings.frmAMS = Me.Location
        My.Settings.Save()
        Application.DoEvents()

    End Sub

    Private Sub btnCam_Click(sender As Object, e As EventArgs) Handles PicF1.Click
        ' Does the same as F1 but calls the one-argument overload.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub picCam_Click(sender As Object, e As EventArgs) Handles CameraPicture.Click
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub btnAmsDoku_Click(sender As Object, e As EventArgs) Handles BtnAmsDoku.Click
        Dim f As New AmsConstructionForm
        ' The fade calls bracket the modal dialog: BeginFadeIn runs before ShowDialog blocks, and
        ' BeginFadeOut runs only after the dialog has closed and been disposed.
        Call FadeEffect.BeginFadeIn(Me, False)
        f.ShowDialog()
        f.Dispose()
        Call FadeEffect.BeginFadeOut(Me)
    End Sub

End Class
