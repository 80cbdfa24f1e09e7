''' <summary>
''' Main window. Its labels Exp_MC, Exp_OC, Exp_RC, Exp_Po and Exp_BA turn blue for each module
''' IsTrialValid finds run out. On load it reads the registry state, checks the modules, shows
''' SppCheckForm when the check is due (Activated) and, once that closes, starts what
''' RequestedAction asks for: the first start argument, unless SppCheckForm changed it.
''' </summary>
Public Class FEchazoBG

    Private Sub FEchazoBG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' LoadRegistryState throws on a registry value it cannot convert; the message is shown and
        ' the check runs with what was read up to there.
        Try
            Call TrialTracker.LoadRegistryState()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        TrialTracker.Activated = TrialTracker.IsTrialValid()
        If My.Application.CommandLineArgs.Count > 0 Then TrialTracker.RequestedAction = My.Application.CommandLineArgs(0)

        Dim sppCheck As New braveRioZen.SppCheckForm
        sppCheck.ShowDialog()
        Call TrialTracker.LaunchRequestedProgram()
    End Sub

End Class
