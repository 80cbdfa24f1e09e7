''' <summary>
''' Schließt während eines Tests jedes modale Fenster (MsgBox, Dialoge), das der getestete Code öffnet,
''' und merkt sich dessen Titel und Text, damit ein Test prüfen kann, was gemeldet wurde.
''' </summary>
Friend NotInheritable Class Meldungen
    Implements IDisposable

    Private WithEvents _Uhr As New Timer With {.Interval = 30}
    Public ReadOnly Texte As New List(Of String)
    ''' <summary>Wird für jedes modale Fenster vor dem Schließen gerufen (z.B. um ein Kästchen anzukreuzen).</summary>
    Public Bedienen As Action(Of Form)

    Public Sub New()
        _Uhr.Start()
    End Sub

    Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles _Uhr.Tick
        For Each Fenster As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Fenster.Modal Then
                Texte.Add(Fenster.Text & ": " & String.Join(" ", AlleTexte(Fenster)))
                If Bedienen IsNot Nothing Then
                    Bedienen(Fenster)
                Else
                    Fenster.Close()
                End If
            End If
        Next
    End Sub

    Private Shared Function AlleTexte(Fenster As Control) As List(Of String)
        Dim Liste As New List(Of String)
        ' Mono's MessageBox draws its text itself and keeps it in a field.
        Dim Feld = Fenster.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If Feld IsNot Nothing Then Liste.Add(CStr(Feld.GetValue(Fenster)))
        For Each Kind As Control In Fenster.Controls
            If Kind.Text <> "" Then Liste.Add(Kind.Text)
        Next
        Return Liste
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Uhr.Stop()
        _Uhr.Dispose()
    End Sub
End Class
