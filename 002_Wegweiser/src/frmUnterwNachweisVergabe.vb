''' <summary>Gives an instruction proof (UnterwNachwNr) to the checked participants: one PersUnterwNachweis row each.</summary>
Public Class frmUnterwNachweisVergabe
    Inherits Vergabefenster

    Public intUNachweisId As Integer
    Public strUNachweis As String = ""

    Protected Overrides ReadOnly Property Bezeichnung As String
        Get
            Return strUNachweis
        End Get
    End Property

    Protected Overrides Sub Vergeben(persId As Integer)
        StammdatenZugriff.Befehl("INSERT INTO PersUnterwNachweis (PersId, UnterwNachwNr, UnterwDat, GiltBis) VALUES (@p0, @p1, @p2, @p3)", persId, intUNachweisId, Startdatum, Ablaufdatum)
    End Sub

End Class
