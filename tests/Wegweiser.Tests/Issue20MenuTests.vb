Imports Wegweiser

''' <summary>
''' The main window's menu bar reaches the routines the code has for its commands (issue 20, part A).
''' The window is the program's own frmMain, opened and loaded as the start opens it; no company
''' database is here. Each test clicks the real menu item and sees the window the command opens,
''' which the timer closes again.
''' </summary>
Public Class Issue20MenuTests
    Implements IDisposable

    Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    ''' <summary>The program runs in German, and its splash sets the screen scale (icon sizes) at start.</summary>
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        DatabaseUpdater.ApplyUiScale(400)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = _culture
    End Sub

    ''' <summary>Closes each modal window (message boxes, dialogs) and notes its type and caption.</summary>
    Private NotInheritable Class ModalCloser
        Implements IDisposable
        Private WithEvents _timer As New Timer With {.Interval = 30}
        Public ReadOnly Seen As New List(Of String)
        Public Sub New()
            _timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If frm.Modal Then
                    Seen.Add(frm.GetType().Name & ": " & frm.Text)
                    frm.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub
    End Class

    ''' <summary>frmMain shown and loaded (settings, checks, no database), beside the pointer.</summary>
    Private Shared Function OpenMain() As frmMain
        Dim main As New frmMain
        main.ShowInTaskbar = False
        main.StartPosition = FormStartPosition.Manual
        main.Location = Cursor.Position + New Size(5, 5)
        Using closer As New ModalCloser
            main.Show()
            Settle()
        End Using
        Return main
    End Function

    Private Shared Sub Settle()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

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
    Public Sub Hilfe_items_open_the_error_report_in_its_state_the_info_and_the_links()
        Using main As frmMain = OpenMain()
            Assert.Contains(Click(main.tsmiErrSenden), Function(s) s.StartsWith("frmErrSenden") AndAlso Not s.EndsWith("Bedienung kurz erläutern..."))
            Assert.Contains(Click(main.tsm2ErrSenden), Function(s) s = "frmErrSenden: Bedienung kurz erläutern...")
            Assert.Contains(Click(main.tsmiInfo), Function(s) s.StartsWith("frmInfo"))
            Assert.Contains(Click(main.tsmiInternetLinks), Function(s) s.StartsWith("frmInternetlinks"))
        End Using
    End Sub

End Class
