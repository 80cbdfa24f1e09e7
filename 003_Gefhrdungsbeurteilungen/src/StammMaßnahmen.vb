''' <summary>
''' Caches one shared lookup table over the measure table, built from the default database the first
''' time Daten is read and reused after that. ClearCache drops it so the next read rebuilds it. If
''' building fails, the error is reported, the cache stays Nothing, and the next read tries again.
''' </summary>
Public Class StammMaßnahmen
    Private Shared _Daten As Basisklassen.LookupTable
    Friend Shared Sub ClearCache()
        _Daten = Nothing
    End Sub


    Public Shared ReadOnly Property Daten As Basisklassen.LookupTable
        Get
            If IsNothing(_Daten) Then LoadLookupTable(DbConstants.DB)
            Return _Daten
        End Get
    End Property

    Friend Shared Function LoadLookupTable(Datenbank As Basisklassen.DBVerbindung) As Boolean
        Try
            _Daten = New Basisklassen.LookupTable(Datenbank, DbConstants.Maßnahme)
            _Daten.TabellennameInJoins = "dbo.maßnahme"
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function
End Class
