Imports Wegweiser

''' <summary>
''' The main window's menu bar reaches the routines the code has for its commands.
''' The window is the program's own frmMain, opened and loaded as the start opens it; no company
''' database is here. Each test clicks the real menu item and sees the window the command opens,
''' which the timer closes again.
''' </summary>
Public Class frmMainMenuTests
    Inherits GermanStartTests

    ''' <summary>Clicks the item and returns the modal windows the click opened (one closer at a time, so none is missed).</summary>
    Private Shared Function Click(ByVal item As ToolStripItem) As List(Of String)
        Using closer As New ModalCloser
            item.PerformClick()
            Settle()
            Return closer.Seen
        End Using
    End Function

    <Fact>
    Public Sub Datei_anonymise_asks_before_the_anonymised_copy_and_Beenden_closes_the_window()
        Dim main As frmMain = OpenMain()
        Dim seen As List(Of String) = Click(main.tsmiFdbAnonymisieren)
        Assert.Contains(seen, Function(s) s.StartsWith("frmAuswahl"))
        Click(main.menuCloseProgram)
        Assert.True(main.IsDisposed OrElse Not main.Visible)
    End Sub

    <Fact>
    Public Sub Uebersichten_item_opens_the_overview_of_its_tab()
        Using main As frmMain = OpenMain()
            Dim seen As List(Of String) = Click(main.TsmiNachunternehmer)
            Assert.Contains(seen, Function(s) s.StartsWith("frmUeber"))
            Assert.Equal(AppGlobals.SelectedTabNames.Nachunternehmer, PrintHelpers.CurrentTab)
        End Using
    End Sub

    <Fact>
    Public Sub Extras_item_opens_the_storage_paths_window()
        Using main As frmMain = OpenMain()
            Dim seen As List(Of String) = Click(main.tsmiSpeicherpfade)
            Assert.Contains(seen, Function(s) s.StartsWith("frmSpeicherpfade"))
        End Using
    End Sub

    <Fact>
    Public Sub Font_button_beside_the_centering_option_opens_the_font_choice()
        Using main As frmMain = OpenMain(), closer As New ModalCloser
            main.FirstButton2.PerformClick()
            Settle()
            Assert.Contains(closer.Seen, Function(s) s.Contains("Font"))
        End Using
    End Sub

    <Fact>
    Public Sub Hilfe_items_open_the_error_report_in_its_state_the_info_and_the_links()
        Using main As frmMain = OpenMain()
            Assert.Contains(Click(main.tsmiErrSenden), Function(s) s.StartsWith("frmErrSenden") AndAlso Not s.EndsWith("Bedienung kurz erläutern..."))
            Assert.Contains(Click(main.tsm2ErrSenden), Function(s) s = "frmErrSenden: Bedienung kurz erläutern...")
            Assert.Contains(Click(main.tsmiInfo), Function(s) s.StartsWith("frmInfo"))
            Assert.Contains(Click(main.tsmiInternetLinks), Function(s) s.StartsWith("frmInternetlinks"))
        End Using
    End Sub

End Class
