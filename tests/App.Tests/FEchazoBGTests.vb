Imports Microsoft.Win32

''' <summary>
''' The start window FEchazoBG, opened as My.Application opens it (its default instance), with no update
''' interval stored, so the check is due. The interval value is given back afterwards.
''' </summary>
Public Class FEchazoBGTests
    Implements IDisposable

    Private ReadOnly savedInterval As Object

    Public Sub New()
        Using k = Registry.CurrentUser.CreateSubKey(ResourceText.jl(9346))
            savedInterval = k.GetValue(ResourceText.jl(9316))
            k.SetValue(ResourceText.jl(9316), "")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using k = Registry.CurrentUser.CreateSubKey(ResourceText.jl(9346))
            If savedInterval Is Nothing Then k.DeleteValue(ResourceText.jl(9316), False) Else k.SetValue(ResourceText.jl(9316), savedInterval)
        End Using
        Global.My.MyProject.Forms.FEchazoBG = Nothing
        TrialTracker.Activated = False
        TrialTracker.RequestedAction = Nothing
        TrialTracker.TrackPrimary = False
        TrialTracker.TrialMonths = Nothing
    End Sub

    <Fact>
    Public Sub Load_CheckDue_OpensTheUpdateCheckAndHandsOnTheStartArgument()
        Using closer As New TrialTrackerTests.MessageBoxCloser
            Global.My.MyProject.Forms.FEchazoBG.Show()

            Assert.Contains(NameOf(braveRioZen.SppCheckForm), closer.Seen)
        End Using
        Assert.Equal(Environment.GetCommandLineArgs().Skip(1).FirstOrDefault(), TrialTracker.RequestedAction)
    End Sub

End Class
