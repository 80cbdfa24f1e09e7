''' <summary>
''' What the window tests share: the scale the start sets, showing a window beside the pointer and
''' letting it settle, finding a control by name, and frmMain opened as the start opens it.
''' </summary>
Friend Module WindowTestHelpers

    ''' <summary>
    ''' The sizes the start sets (icon size 32 as ApplyUiScale describes it, picture offsets) and the
    ''' scale from the screen (400 = 1.0), as the splash does before any window opens; the windows
    ''' size their buttons and pictures by them.
    ''' </summary>
    Friend Sub SetStartScale()
        DatabaseUpdater.BaseIconSize = 32
        DatabaseUpdater.BaseOffsetX = 48
        DatabaseUpdater.BaseOffsetY = 48
        DatabaseUpdater.ApplyUiScale(400)
    End Sub

    ''' <summary>
    ''' Beside the pointer and out of the taskbar: an empty grid row under the pointer, left so by a
    ''' failed load, would raise the hover message again and again.
    ''' </summary>
    Friend Sub PlaceBesidePointer(frm As Form)
        frm.ShowInTaskbar = False
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = Cursor.Position + New Size(5, 5)
    End Sub

    ''' <summary>Shows the window beside the pointer and lets it load and paint.</summary>
    Friend Sub ShowAndSettle(frm As Form)
        PlaceBesidePointer(frm)
        frm.Show()
        Settle()
    End Sub

    ''' <summary>Shows the window as ShowAndSettle does and gives it back.</summary>
    Friend Function Shown(Of T As Form)(frm As T) As T
        ShowAndSettle(frm)
        Return frm
    End Function

    ''' <summary>Lets the message loop run for about 200 ms.</summary>
    Friend Sub Settle()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    Friend Function FindControl(parent As Control, name As String) As Control
        Return parent.Controls.Find(name, True).FirstOrDefault()
    End Function

    ''' <summary>frmMain shown and loaded (settings, checks, no database), beside the pointer.</summary>
    Friend Function OpenMain() As frmMain
        Dim main As New frmMain
        Using closer As New ModalCloser
            ShowAndSettle(main)
        End Using
        Return main
    End Function

End Module

''' <summary>
''' Tests of windows that run as the program does: in German, with the screen scale the splash sets
''' at start; the culture is given back afterwards.
''' </summary>
Public MustInherit Class GermanStartTests
    Implements IDisposable

    Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Protected Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        SetStartScale()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = _culture
    End Sub
End Class

''' <summary>
''' A timer that looks at the open windows every few milliseconds while a test runs (until disposed).
''' Disposed, it gives the thread back the application context it found and takes closed windows off
''' the open ones: Mono's dialog loop does both only when the dialog ends normally, and a dialog whose
''' Load fails (the icon choice finds no folder ico beside the test host) stays behind, so the next
''' drop-down menu would take the closed dialog as its owner and end the test host.
''' </summary>
Friend MustInherit Class ModalTimer
    Implements IDisposable
    Private Shared ReadOnly MonoThread As Type = GetType(Application).GetNestedType("MWFThread", Reflection.BindingFlags.NonPublic)
    Private WithEvents _timer As New Timer
    Private ReadOnly _context As Object = ThreadContext()
    Protected Sub New(Optional interval As Integer = 30)
        _timer.Interval = interval
        _timer.Start()
    End Sub
    Private Shared Function ThreadContext() As Object
        If MonoThread Is Nothing Then Return Nothing
        Return MonoThread.GetProperty("Context").GetValue(MonoThread.GetProperty("Current").GetValue(Nothing))
    End Function
    Protected MustOverride Sub Tick()
    Private Sub TimerTick(sender As Object, e As EventArgs) Handles _timer.Tick
        Tick()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
        If MonoThread Is Nothing Then Return
        MonoThread.GetProperty("Context").SetValue(MonoThread.GetProperty("Current").GetValue(Nothing), _context)
        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.IsDisposed).ToList()
            GetType(Application).GetMethod("RemoveForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {frm})
        Next
    End Sub
End Class

''' <summary>Closes each modal window (message boxes, dialogs) and notes its type and caption.</summary>
Friend NotInheritable Class ModalCloser
    Inherits ModalTimer
    Public ReadOnly Seen As New List(Of String)
    Protected Overrides Sub Tick()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.Modal Then
                Seen.Add(frm.GetType().Name & ": " & frm.Text)
                frm.Close()
            End If
        Next
    End Sub
End Class

''' <summary>Answers every message box with its Yes button, or closes it when it has none.</summary>
Friend NotInheritable Class YesAnswerer
    Inherits ModalTimer
    Public ReadOnly Seen As New List(Of Form)
    Protected Overrides Sub Tick()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not Seen.Contains(f)).ToList()
            Seen.Add(frm)
            Dim ja As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.Text.Replace("&", "") = "Yes")
            If ja IsNot Nothing Then ja.PerformClick() Else frm.Close()
        Next
    End Sub
End Class

''' <summary>Answers each modal window the test code opens with the given action (a button's click).</summary>
Friend NotInheritable Class DialogAnswer
    Inherits ModalTimer
    Private ReadOnly _answer As Action(Of Form)
    Public Seen As Form
    Public Sub New(answer As Action(Of Form))
        _answer = answer
    End Sub
    Protected Overrides Sub Tick()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.Modal And frm IsNot Seen Then
                Seen = frm
                _answer(frm)
            End If
        Next
    End Sub
End Class
