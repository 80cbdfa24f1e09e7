''' <summary>Gives a qualification (QualiNr) to the checked participants: one pers_Qualif row each.</summary>
Public Class frmQualifVergabe
    Inherits Vergabefenster

    Public intQualiId As Integer
    Public strQuali As String = ""

    Protected Overrides ReadOnly Property Bezeichnung As String
        Get
            Return strQuali
        End Get
    End Property

    Protected Overrides Sub Vergeben(persId As Integer)
        StammdatenZugriff.Befehl("INSERT INTO pers_Qualif (PersNr, QualiNr, erworben) VALUES (@p0, @p1, @p2)", persId, intQualiId, Startdatum)
    End Sub

End Class
