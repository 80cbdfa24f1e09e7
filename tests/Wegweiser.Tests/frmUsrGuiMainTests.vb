''' <summary>
''' The interface settings (frmUsrGuiMain): OK after a change asks whether to restart; Yes closes the
''' window and the main window (My.Forms.frmMain), whose closing restarts the program.
''' </summary>
Public Class frmUsrGuiMainTests
    Inherits GermanStartTests

    ''' <summary>Answers each modal window (message boxes) with Yes.</summary>
    Private NotInheritable Class YesSayer
        Inherits ModalTimer
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                frm.DialogResult = DialogResult.Yes
            Next
        End Sub
    End Class

    <Fact>
    Public Sub OK_and_Yes_to_the_restart_close_the_main_window_which_restarts_the_program()
        ' The test domain has no entry assembly, so Application.Restart refuses with
        ' NotSupportedException instead of restarting the test host: the refusal shows the call.
        Assert.Null(Reflection.Assembly.GetEntryAssembly())
        Dim errors As New List(Of Exception)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception)
        Dim main As frmMain = Global.Wegweiser.My.MyProject.Forms.frmMain
        Dim licensed As Boolean = AppGlobals.IsLicensed
        AddHandler Application.ThreadException, onError
        Try
            Using closer As New ModalCloser
                ShowAndSettle(main)
            End Using
            Using sayer As New YesSayer, settings As frmUsrGuiMain = Shown(New frmUsrGuiMain)
                ' A restart asked for earlier (the shared flag) brings up the question as a change does.
                DatabaseUpdater.RestartRequired = True
                errors.Add(Record.Exception(Sub() settings.ButtonPanel.btnOK.PerformClick()))
            End Using
            Assert.Contains(errors, Function(x) TypeOf x Is NotSupportedException AndAlso x.TargetSite.Name = "Restart")
        Finally
            RemoveHandler Application.ThreadException, onError
            DatabaseUpdater.RestartRequired = False
            ' frmMain's closing sets the licence flag for the restarted program.
            AppGlobals.IsLicensed = licensed
            main.Dispose()
            ' The close that Restart broke off leaves a message that would end the next dialog at once.
            Settle()
        End Try
    End Sub

End Class
