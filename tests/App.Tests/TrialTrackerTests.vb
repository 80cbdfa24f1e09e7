Imports Microsoft.Win32

' The tests share TrialTracker's module state and Mono's registry store, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' TrialTracker's trial check and date reading, and the interval SppCheckForm writes. The tests write
''' to Mono's registry store (HKCU) and remove what they wrote afterwards.
''' </summary>
Public Class TrialTrackerTests
    Implements IDisposable

    ' A key of the test's own for the secondary module (its real path is a hidden string).
    Private Const TestKey As String = "App.Tests"
    Private Const SecondaryPath As String = TestKey & "\Secondary"
    Private Const IntervalKey As String = "Spezifikationspflegeprogramm"

    ' ParseCompactDate joins characters 7-8, 5-6 and 1-4 with ResourceText.jl(10157); with the
    ' stand-in's empty separator this value reads "1/1/2020", i.e. 1 January 2020.
    Private Const InstallValue As String = "20201/1/"
    Private Shared ReadOnly InstallDate As Date = New Date(2020, 1, 1)

    Private ReadOnly savedSecondaryPath As String = TrialTracker.SecondaryRegistryPath
    Private ReadOnly savedTrialValue As Object
    Private ReadOnly savedIntervalValue As Object

    Public Sub New()
        Using k = Registry.CurrentUser.OpenSubKey(ResourceText.jl(9346))
            If k IsNot Nothing Then savedTrialValue = k.GetValue(ResourceText.jl(9316))
        End Using
        Using k = Registry.CurrentUser.OpenSubKey(IntervalKey)
            If k IsNot Nothing Then savedIntervalValue = k.GetValue("Intervall")
        End Using
        Registry.CurrentUser.DeleteSubKeyTree(TestKey, False)
        TrialTracker.TrackPrimary = False
        TrialTracker.TrackSecondary = True
        TrialTracker.TrackTertiary = False
        TrialTracker.TrackQuaternary = False
        TrialTracker.SecondaryRegistryPath = SecondaryPath
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree(TestKey, False)
        Restore(ResourceText.jl(9346), ResourceText.jl(9316), savedTrialValue)
        If savedIntervalValue Is Nothing Then
            Registry.CurrentUser.DeleteSubKeyTree(IntervalKey, False)
        Else
            Restore(IntervalKey, "Intervall", savedIntervalValue)
        End If
        TrialTracker.SecondaryRegistryPath = savedSecondaryPath
        TrialTracker.TrackSecondary = False
        TrialTracker.TrialMonths = Nothing
        TrialTracker.SecondaryInstallDate = Nothing
        TrialTracker.Activated = False
        Global.My.MyProject.Forms.FEchazoBG = Nothing
    End Sub

    Private Shared Sub Restore(keyName As String, valueName As String, value As Object)
        Using k = Registry.CurrentUser.OpenSubKey(keyName, True)
            If k Is Nothing Then Return
            If value Is Nothing Then
                k.DeleteValue(valueName, False)
            Else
                k.SetValue(valueName, value)
            End If
        End Using
    End Sub

    Private Shared Sub WriteTrial(interval As String, installValue As String)
        Using k = Registry.CurrentUser.CreateSubKey(ResourceText.jl(9346))
            k.SetValue(ResourceText.jl(9316), interval)
        End Using
        If installValue IsNot Nothing Then
            Using k = Registry.CurrentUser.CreateSubKey(SecondaryPath)
                k.SetValue(ResourceText.jl(12158), installValue)
            End Using
        End If
    End Sub

    <Theory>
    <InlineData(-1, True)>
    <InlineData(0, False)>
    Public Sub IsTrialValid_IsDueOnceMoreMonthsThanTheIntervalHavePassed(intervalOffset As Integer, due As Boolean)
        Dim passed As Long = DateDiff(DateInterval.Month, InstallDate, Today)
        WriteTrial(CStr(passed + intervalOffset), InstallValue)

        Assert.Equal(due, TrialTracker.IsTrialValid())
        Assert.Equal(If(due, Color.Blue, Global.My.MyProject.Forms.FEchazoBG.Exp_RC.DefaultForeColor), Global.My.MyProject.Forms.FEchazoBG.Exp_RC.ForeColor)
        Assert.Equal(InstallDate, TrialTracker.SecondaryInstallDate)
    End Sub

    <Fact>
    Public Sub IsTrialValid_MissingModuleKey_IsCreatedEmptyAndFails()
        WriteTrial("3", Nothing)

        Assert.False(TrialTracker.IsTrialValid())
        Using k = Registry.CurrentUser.OpenSubKey(SecondaryPath)
            Assert.NotNull(k)
            Assert.Equal("", k.GetValue(ResourceText.jl(12158)))
        End Using
    End Sub

    <Fact>
    Public Sub IsTrialValid_NonNumericInterval_ShowsTheErrorAndFails()
        WriteTrial("3M", InstallValue)

        Using boxes As New MessageBoxCloser
            Assert.False(TrialTracker.IsTrialValid())
            Assert.Equal(1, boxes.Closed)
        End Using
    End Sub

    <Theory>
    <InlineData("", 0)>
    <InlineData(InstallValue, 0)>
    <InlineData("abcdefgh", 1)>
    Public Sub ParseCompactDate_GivesTheDateOrMinValue(value As String, messages As Integer)
        Using boxes As New MessageBoxCloser
            Dim result As Date = TrialTracker.ParseCompactDate(value)

            Assert.Equal(If(value = InstallValue, InstallDate, Date.MinValue), result)
            Assert.Equal(messages, boxes.Closed)
        End Using
    End Sub

    <Theory>
    <InlineData("OneMonthRadio", "1M")>
    <InlineData("ThreeMonthRadio", "3M")>
    <InlineData("SixMonthRadio", "6M")>
    <InlineData("NeverRadio", "9")>
    Public Sub SppCheckForm_Schliessen_WritesTheChosenInterval(radioName As String, expected As String)
        ' The test begins behind the check that opens the window only when due (Activated).
        TrialTracker.Activated = True
        Using form As New braveRioZen.SppCheckForm
            form.Show()
            CType(form.Controls.Find(radioName, True)(0), RadioButton).Checked = True
            form.CloseButton.PerformClick()

            Assert.True(form.IsDisposed OrElse Not form.Visible)
        End Using

        Using k = Registry.CurrentUser.OpenSubKey(IntervalKey)
            Assert.Equal(expected, k.GetValue("Intervall"))
        End Using
    End Sub

    ''' <summary>
    ''' Closes the modal windows the code under test shows (message boxes, dialogs), counts them and
    ''' notes their types.
    ''' </summary>
    Friend NotInheritable Class MessageBoxCloser
        Implements IDisposable

        Private WithEvents ticker As New Timer With {.Interval = 100}
        Public Closed As Integer
        Public ReadOnly Seen As New List(Of String)

        Public Sub New()
            ticker.Start()
        End Sub

        Private Sub ticker_Tick(sender As Object, e As EventArgs) Handles ticker.Tick
            For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                Seen.Add(box.GetType().Name)
                box.Close()
                Closed += 1
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ticker.Dispose()
        End Sub
    End Class

End Class
