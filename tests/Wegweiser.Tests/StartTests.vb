Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The start of the program: the compiler's Main runs My.MyApplication (splash, start options,
''' single-copy check), frmMain loads (settings, licence and registration checks, database) and
''' shows its menus, tabs and tree.
''' </summary>
Public Class StartTests

    Private Class StartResult
        Public SplashSeen As Boolean
        Public Dialogs As New List(Of String)
        Public MainShown As Boolean
        Public TopMenus As New List(Of String)
        Public MainPages As New List(Of String)
        Public StammdatenPages As Integer
        Public TreeCreated As Boolean
        Public NoDatabaseNoticeVisible As Boolean
        Public GridVisible As Boolean
        Public StartOption As String
        Public RunError As Exception
    End Class

    ''' <summary>
    ''' Runs the program's entry point on its own STA thread with the given arguments. Message boxes
    ''' the start shows (the checks' own answers on this host) are confirmed; once frmMain is shown,
    ''' its state is read and the window is closed, which ends the program.
    ''' </summary>
    Private Function RunStart(ByVal args As String()) As StartResult
        Dim result As New StartResult
        ' The program's error log goes to the temporary folder, not next to the test host.
        lorreVel.clsJvErr.jvErrPth(IO.Path.GetTempPath())
        Dim entry = GetType(Wegweiser.frmMain).Assembly.EntryPoint
        Dim ui As New Thread(Sub()
                                 Try
                                     entry.Invoke(Nothing, New Object() {args})
                                 Catch ex As Exception
                                     result.RunError = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()

        Dim deadline As Date = Date.Now.AddSeconds(90)
        Dim closing As Boolean = False
        Dim hooked As Boolean = False
        Dim shown As Boolean = False
        Do While ui.IsAlive AndAlso Date.Now < deadline
            Thread.Sleep(200)
            Dim forms As Form() = {}
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As InvalidOperationException
            End Try
            For Each f As Form In forms
                If TypeOf f Is Wegweiser.frmSplash Then
                    result.SplashSeen = True
                ElseIf TypeOf f Is Wegweiser.frmMain Then
                    Dim main As Wegweiser.frmMain = CType(f, Wegweiser.frmMain)
                    ' The window counts as shown once its Shown handlers (RunStartupChecks) ran.
                    If Not hooked Then
                        hooked = True
                        AddHandler main.Shown, Sub() shown = True
                    End If
                    If Not closing AndAlso shown AndAlso Not HasOwnedDialog(forms, main) Then
                        closing = True
                        main.BeginInvoke(Sub()
                                             result.MainShown = main.Visible
                                             For Each item As ToolStripItem In main.MenuStrip1.Items
                                                 result.TopMenus.Add(item.Name)
                                             Next
                                             For Each page As TabPage In main.MainTabControl.TabPages
                                                 result.MainPages.Add(page.Name)
                                             Next
                                             result.StammdatenPages = main.AccidentTabControl.TabPages.Count
                                             result.TreeCreated = main.NavigationTree.IsHandleCreated AndAlso main.NavigationTree.Visible
                                             result.NoDatabaseNoticeVisible = main.lblNoDbTxt.Visible
                                             result.GridVisible = main.dgvMain.Visible
                                             result.StartOption = Wegweiser.modStartup.gStartup
                                             main.Close()
                                         End Sub)
                    End If
                ElseIf f.Modal AndAlso f.IsHandleCreated Then
                    ' A dialog of the start: the check that refused, or a notice.
                    Dim dialog As Form = f
                    result.Dialogs.Add(dialog.GetType().Name & ": " & dialog.Text)
                    dialog.BeginInvoke(Sub() dialog.DialogResult = DialogResult.OK)
                End If
            Next
        Loop
        ui.Join(TimeSpan.FromSeconds(10))
        Return result
    End Function

    Private Shared Function HasOwnedDialog(ByVal forms As Form(), ByVal main As Form) As Boolean
        Return forms.Any(Function(f) f IsNot main AndAlso f.Modal)
    End Function

    <Fact>
    Public Sub Start_shows_splash_then_main_window_with_menus_tabs_and_tree()
        Dim r As StartResult = RunStart(New String() {"gb"})

        Dim seen As String = "dialogs: " & String.Join(" | ", r.Dialogs)
        Assert.Null(r.RunError)
        Assert.True(r.SplashSeen, "splash; " & seen)
        Assert.True(r.MainShown, "main window; " & seen)
        Assert.Equal(New String() {"tsmiDatei", "tsmiBearbeiten", "tsmiUebersichten", "tsmiExtras", "tsmiSQLFunktionen", "tsmiDebug", "tsmiHilfe"}, r.TopMenus.ToArray())
        Assert.Contains("Stammdaten", r.MainPages)
        Assert.True(r.StammdatenPages > 0, "Stammdaten pages")
        Assert.True(r.TreeCreated, "tree")
        ' No company database opens here: the window shows so instead of the grid.
        Assert.True(r.NoDatabaseNoticeVisible, "notice")
        Assert.False(r.GridVisible, "grid")
        ' A two-character first argument is the start option, upper-cased.
        Assert.Equal("GB", r.StartOption)
    End Sub

End Class

''' <summary>
''' The user's interface setting (usrGui, one digit at positions 0, 2, 4 and 6) and the SiGe-Plan
''' switches decide which tab pages the start leaves in the main window (frmMain.usrGuiTabs).
''' </summary>
Public Class GuiSettingTests

    Private Shared Function Settings() As System.Configuration.ApplicationSettingsBase
        Dim t As Type = GetType(Wegweiser.frmMain).Assembly.GetType("Wegweiser.My.MySettings")
        Return CType(t.GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
    End Function

    <Theory>
    <InlineData("2.2.1.1", True, True, True, True, True, True)>
    <InlineData("1.1.2.2", True, True, False, False, True, True)>
    <InlineData("", False, False, False, False, False, False)>
    Public Sub UsrGuiTabs_removes_the_pages_the_setting_names(ByVal usrGui As String, ByVal showSiGeCl As Boolean, ByVal showSiGeAl As Boolean,
                                                              ByVal unfaelle As Boolean, ByVal sigeplan As Boolean, ByVal classic As Boolean, ByVal alternative As Boolean)
        Dim s = Settings()
        Dim saved As Object() = {s("usrGui"), s("showSiGeCl"), s("showSiGeAl")}
        Try
            s("usrGui") = usrGui
            s("showSiGeCl") = showSiGeCl
            s("showSiGeAl") = showSiGeAl
            Using main As New Wegweiser.frmMain, watch As New DialogWatch
                main.CreateControl()
                main.usrGuiTabs()
                ' usrGuiTabs reports a failure in a message box (jvErr); none may appear.
                Assert.Empty(watch.Seen)
                Assert.Equal(unfaelle, main.AccidentTabControl.TabPages.Contains(main.Unfaelle))
                Assert.Equal(sigeplan, main.MainTabControl.TabPages.Contains(main.Sigeplan))
                Assert.Equal(classic, main.SafetyTabControl.TabPages.Contains(main.TabClassic))
                Assert.Equal(alternative, main.SafetyTabControl.TabPages.Contains(main.TabAlternative))
            End Using
        Finally
            s("usrGui") = saved(0)
            s("showSiGeCl") = saved(1)
            s("showSiGeAl") = saved(2)
        End Try
    End Sub

End Class

''' <summary>
''' Confirms the message boxes that code under test shows on the current thread, from a watching
''' thread, and records their text.
''' </summary>
Friend Class DialogWatch
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private _stop As Boolean
    Private ReadOnly _thread As Threading.Thread

    Public Sub New()
        _thread = New Threading.Thread(AddressOf Watch) With {.IsBackground = True}
        _thread.Start()
    End Sub

    Private Sub Watch()
        Do While Not _stop
            Threading.Thread.Sleep(100)
            Dim forms As Form() = {}
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As InvalidOperationException
            End Try
            For Each f As Form In forms
                If f.Modal AndAlso f.IsHandleCreated Then
                    Dim dialog As Form = f
                    SyncLock Seen
                        Seen.Add(dialog.GetType().Name & ": " & dialog.Text)
                    End SyncLock
                    dialog.BeginInvoke(Sub() dialog.DialogResult = DialogResult.OK)
                End If
            Next
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _stop = True
        _thread.Join(1000)
    End Sub

End Class
