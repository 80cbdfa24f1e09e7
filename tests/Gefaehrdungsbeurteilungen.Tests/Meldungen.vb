''' <summary>
''' Schließt während eines Tests jedes modale Fenster (MsgBox, Dialoge), das der getestete Code öffnet, und
''' merkt sich Titel und Text; Bedienen, wenn gesetzt, bedient das Fenster, statt es zu schließen. Das
''' Fehlerprotokoll (lorreVel.clsJvErr) geht für die Dauer in einen eigenen Ordner.
''' </summary>
Friend NotInheritable Class Meldungen
    Implements IDisposable

    Private WithEvents _Uhr As New Timer With {.Interval = 30}
    Private ReadOnly _Ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "Gef.Tests." & Guid.NewGuid.ToString("N"))
    Public ReadOnly Texte As New List(Of String)
    Public Bedienen As Action(Of Form)

    Public Sub New()
        IO.Directory.CreateDirectory(_Ordner)
        lorreVel.clsJvErr.jvErrPth(_Ordner)
        _Uhr.Start()
    End Sub

    Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles _Uhr.Tick
        For Each Fenster As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Fenster.Modal Then
                ' Mono's MessageBox keeps its text in a field of its own.
                Dim Feld = Fenster.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Texte.Add(Fenster.Text & ": " & If(Feld Is Nothing, "", CStr(Feld.GetValue(Fenster))))
                If Bedienen IsNot Nothing Then Bedienen(Fenster) Else Fenster.Close()
            End If
        Next
    End Sub

    Public ReadOnly Property Alle As String
        Get
            Return String.Join(vbLf, Texte)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _Uhr.Stop()
        _Uhr.Dispose()
        lorreVel.clsJvErr.jvErrPth("")
        Try
            IO.Directory.Delete(_Ordner, True)
        Catch
        End Try
    End Sub
End Class
