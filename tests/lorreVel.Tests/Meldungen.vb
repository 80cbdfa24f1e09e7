''' <summary>
''' Closes every modal window (message box, dialog) that the tested code opens while the object lives,
''' and keeps each window's caption and text so a test can check what was shown. Bedienen, if set,
''' handles the window instead of closing it.
''' </summary>
Friend NotInheritable Class Meldungen
    Implements IDisposable

    Private WithEvents _Uhr As New Timer With {.Interval = 30}
    Public ReadOnly Texte As New List(Of String)
    Public Bedienen As Action(Of Form)
    Private ReadOnly _Gesehen As New Dictionary(Of Form, Integer)

    Public Sub New()
        _Uhr.Start()
    End Sub

    Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles _Uhr.Tick
        For Each Fenster As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Each window is handled once, on the third tick that finds it, so its dialog loop is
            ' running (Mono disposes a dialog closed before that); a closed one may stay listed a while.
            If Not Fenster.Modal Then Continue For
            Dim n As Integer = 0
            _Gesehen.TryGetValue(Fenster, n)
            _Gesehen(Fenster) = n + 1
            If n + 1 = 3 Then
                ' Mono's MessageBox keeps its text in a field of its own.
                Dim Feld = Fenster.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Texte.Add(Fenster.Text & ": " & If(Feld Is Nothing, "", CStr(Feld.GetValue(Fenster))))
                If Bedienen IsNot Nothing Then Bedienen(Fenster) Else Fenster.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Uhr.Stop()
        _Uhr.Dispose()
    End Sub
End Class

''' <summary>
''' Sends the error log to a fresh temporary folder for one test and reads it back.
''' </summary>
Friend NotInheritable Class Fehlerprotokoll
    Implements IDisposable

    Public ReadOnly Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "lorreVel.Tests." & Guid.NewGuid.ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(Ordner)
        lorreVel.clsJvErr.jvErrPth(Ordner)
    End Sub

    Public ReadOnly Property Inhalt As String
        Get
            Dim datei As String = IO.Path.Combine(Ordner, "jvErr.log")
            Return If(IO.File.Exists(datei), IO.File.ReadAllText(datei), "")
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        lorreVel.clsJvErr.jvErrPth("")
        IO.Directory.Delete(Ordner, True)
    End Sub
End Class
