' Shows a scaled information window with a header image, a title, a selection group, eighteen help
' links and an OK button. Loading sets the colours, fonts and images, and any error during loading
' is reported through clsJvErr.jvErr rather than stopping the form. OnPaint draws the background
' using two offsets that are fixed when the form object is created. All eighteen link click
' handlers pass the same fixed address to clsIpv.startIpv, and two shared handlers switch the
' cursor while the mouse is over a link.
Imports lorreVel

Public Class frmListeGefArb

    ''' <summary>
    ''' Row offset scaled by the interface factor; CShort rounds halves to even, so a UiScale of 1.5
    ''' gives 67.5, which becomes 68, and a UiScale of 1.0 gives 45.
    ''' </summary>
    Private rwOfs As Short = CShort(45.0F * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Worked out once when the form object is built, so later resizing leaves it unchanged; a
    ''' width of 900 gives 300.
    ''' </summary>
    Private colOfs As Short = CShort(Me.Width / 3)

    ''' <summary>
    ''' Background drawing is handed to sbBckCol with the stored row and column offsets and two zero
    ''' arguments, so each repaint uses the offsets fixed at creation.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, rwOfs, colOfs, 0, 0)
    End Sub

    Private Sub frmListeGefArb_Load(
            ByVal sender As Object,
            ByVal e As System.EventArgs
            ) Handles MyBase.Load

        ' Any exception in the setup below goes to clsJvErr.jvErr tagged with this handler's name,
        ' and the form still opens with whatever was set before the failure.
        Try

            ' Counts entries to this form by its Name, but only in debug mode.
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' The design button is shown only when SkipRegistryCheck is set, and hidden otherwise.
            DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck
            Me.Icon = My.Resources.uLorsaRio

            ' The header image is shrunk to half the scaled offsets; CInt rounds halves to even,
            ' so an X offset of 201 gives 100.5, which becomes a width of 100.
            Me.HeaderPanel.BackgroundImage = My.Resources.uEsuWgw.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)

            'Définitions des couleurs
            TitleLabel.ForeColor = AppGlobals.ButtonColor
            TitleLabel.Font = gFntTtl2

            ' The selection group takes the shared tcol colour, matching the title colouring just
            ' above.
            SelectionGroup.BackColor = tcol

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmListeGefArb_Load")
        End Try

    End Sub

    ''' <summary>
    ''' One handler serves all eighteen links, so every link gets the same hand cursor; the cursor
    ''' is set on the whole form, not on the link.
    ''' </summary>
    Private Sub HelpLink_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink00.MouseEnter, HelpLink01.MouseEnter, HelpLink02.MouseEnter, HelpLink03.MouseEnter, HelpLink04.MouseEnter, HelpLink05.MouseEnter, HelpLink06.MouseEnter, HelpLink07.MouseEnter, HelpLink08.MouseEnter, HelpLink09.MouseEnter, HelpLink10.MouseEnter, HelpLink11.MouseEnter, HelpLink12.MouseEnter, HelpLink13.MouseEnter, HelpLink14.MouseEnter, HelpLink15.MouseEnter, HelpLink16.MouseEnter, HelpLink17.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Puts the form cursor back when the mouse leaves any link; without it the hand cursor would
    ''' stay after leaving.
    ''' </summary>
    Private Sub HelpLink_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink00.MouseLeave, HelpLink01.MouseLeave, HelpLink02.MouseLeave, HelpLink03.MouseLeave, HelpLink04.MouseLeave, HelpLink05.MouseLeave, HelpLink06.MouseLeave, HelpLink07.MouseLeave, HelpLink08.MouseLeave, HelpLink09.MouseLeave, HelpLink10.MouseLeave, HelpLink11.MouseLeave, HelpLink12.MouseLeave, HelpLink13.MouseLeave, HelpLink14.MouseLeave, HelpLink15.MouseLeave, HelpLink16.MouseLeave, HelpLink17.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each of the eighteen click handlers from here down passes the same address with False, so a
    ''' change to the target has to be made in every one of them.
    ''' </summary>
    Private Sub HelpLink00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink00.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink01.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink02.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink03.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink04.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink05.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink06.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink07.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink08.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink09.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink10.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink11.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink12.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink13.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink14.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink15.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink16.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    Private Sub HelpLink17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpLink17.Click
        clsIpv.startIpv("https://www.vendor.example/produkt/baustellenanwendungen/media/plugins/seldario-gefaehrdungsbeurteilung/", False)
    End Sub

    ''' <summary>
    ''' Closing here raises FormClosing below.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub frmListeGefArb_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Lets queued window messages be handled before the form finishes closing.
        Application.DoEvents()
    End Sub
End Class
