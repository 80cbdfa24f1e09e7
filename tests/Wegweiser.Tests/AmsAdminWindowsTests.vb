Imports Wegweiser

''' <summary>
''' The AMS, mobile, setup, help and admin windows that open from other windows: each is made the way its caller makes it. No
''' company database is here, so loading ends at that host; every modal window that comes up is closed.
''' </summary>
Public Class AmsAdminWindowsTests

    ''' <summary>The program sets its screen scale at start (frmSplash).</summary>
    Public Sub New()
        DatabaseUpdater.ApplyUiScale(400)
    End Sub

    ''' <summary>
    ''' frmAMS's document button makes the window; opening it builds the steps' items. Here the hidden texts'
    ''' stand-in gives every item code the same empty key, so building ends after step 1's items (README).
    ''' </summary>
    <Fact>
    Public Sub AmsConstruction_builds_its_step_groups_when_opened()
        Using closer As New ModalCloser, frm = Shown(New AmsConstructionForm)
            Assert.NotEmpty(frm.AmsControls)
        End Using
    End Sub

    ''' <summary>
    ''' The window's close button saves (nothing to save without the database) and closes it; closing keeps the
    ''' window's size. The test host's VB application object answers the Load's error (hidden texts' stand-in) by
    ''' ending the application; the test declines that exit, so the window stays open as after OK in the program's
    ''' own error message (My.Application.OnThreadException).
    ''' </summary>
    <Fact>
    Public Sub AmsConstruction_closes_with_its_close_button()
        Dim frm As New AmsConstructionForm
        AddHandler frm.FormClosing, Sub(sender, e) e.Cancel = (e.CloseReason = CloseReason.ApplicationExitCall)
        Using closer As New ModalCloser, shownForm = Shown(frm)
            Assert.True(frm.Visible)
            frm._closeButton.PerformClick()
            Assert.False(frm.Visible)
            Assert.Equal(frm.Size, Wegweiser.My.Settings.frmAmsSize)
        End Using
    End Sub

    ''' <summary>
    ''' The window's retry button checks the template folder before it renames the files; with the folder
    ''' missing the checks fail, so the window stays open instead of closing with Retry.
    ''' </summary>
    <Fact>
    Public Sub AmsConstruction_retry_stays_open_when_the_template_folder_is_missing()
        Dim frm As New AmsConstructionForm
        AddHandler frm.FormClosing, Sub(sender, e) e.Cancel = (e.CloseReason = CloseReason.ApplicationExitCall)
        Dim saved As String = DatabaseUpdater.TemplatesPath
        Try
            Using closer As New ModalCloser
                Shown(frm)
            End Using
            DatabaseUpdater.TemplatesPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Using answerer As New DialogAnswer(Sub(f) f.Controls.OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text.Replace("&", "") = "OK").PerformClick())
                GetType(AmsConstructionForm).GetMethod("OnRetryClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm, EventArgs.Empty})
            End Using
            Assert.True(frm.Visible)
            Assert.NotEqual(DialogResult.Retry, frm.DialogResult)
        Finally
            DatabaseUpdater.TemplatesPath = saved
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>The main window's help menu opens the program information.</summary>
    <Fact>
    Public Sub Info_opens_with_the_program_version()
        Using closer As New ModalCloser, frm = Shown(New frmInfo)
            Assert.True(frm.MainTabs.Visible And frm.CloseButton.Visible)
            Assert.Equal(GetType(frmInfo).Assembly.GetName().Version.ToString, frm.VersionValueLabel.Text)
        End Using
    End Sub

    ''' <summary>The main window's help menu opens the internet links, laid out in the program's title colour.</summary>
    <Fact>
    Public Sub Internetlinks_opens_with_its_links()
        Using closer As New ModalCloser, frm = Shown(New frmInternetlinks)
            Assert.True(frm.LinkLabel1.Visible And frm.LinkLabel4.Visible And frm.btnClose.Visible)
            Assert.NotNull(frm.btnClose.Image)
            Assert.Equal(AppGlobals.ButtonColor, frm.lblTtl2.ForeColor)
        End Using
    End Sub

    ''' <summary>Choosing in one list of the document choice clears the other; OK then confirms.</summary>
    <Fact>
    Public Sub AMSAuswahl_keeps_one_choice_and_confirms_it()
        Using closer As New ModalCloser, frm = Shown(New frmAMSAuswahl)
            frm.LiVorhanden.Items.Add("vorhanden.docx")
            frm.LiMuster.Items.Add("muster.docx")
            frm.LiMuster.SelectedIndex = 0
            frm.LiVorhanden.SelectedIndex = 0
            Assert.Equal(-1, frm.LiMuster.SelectedIndex)
            frm.btnOk.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub

    ''' <summary>Without the company database the district list is empty; choosing leaves no district.</summary>
    <Fact>
    Public Sub Bezirksauswahl_opens_and_without_districts_chooses_none()
        Using closer As New ModalCloser, frm = Shown(New frmBezirksauswahl)
            Assert.True(frm.cboBezirk.Visible And frm.btnSelect.Visible)
            frm.btnSelect.PerformClick()
            Assert.Equal(-1, frm.bezirk)
        End Using
    End Sub

    ''' <summary>The F1 hint switches itself off for good when its box is ticked.</summary>
    <Fact>
    Public Sub F1Hinweis_switches_itself_off_when_ticked()
        Wegweiser.My.Settings.gDontShowF1Hint = False
        Using closer As New ModalCloser, frm = Shown(New frmF1Hinweis)
            Assert.True(frm.HelpLabel.Visible And frm.OkButton.Visible)
            frm.DontShowAgainCheckBox.Checked = True
            frm.OkButton.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.True(Wegweiser.My.Settings.gDontShowF1Hint)
    End Sub

End Class
