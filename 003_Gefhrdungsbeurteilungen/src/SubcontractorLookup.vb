''' <summary>
''' Wraps a lookup table over the subcontractor table. Unlike a cached lookup, every read of
''' SubcontractorTable rebuilds it from the global connection. If rebuilding throws, the error is
''' reported and the getter returns the previously built table, or Nothing if none has been built
''' yet.
''' </summary>
Friend Class SubcontractorLookup
    Private Shared _Daten As Basisklassen.LookupTable

    Public Shared ReadOnly Property SubcontractorTable As Basisklassen.LookupTable
        Get
            LoadSubcontractorTable(Basisklassen.Globales.Datenbank)
            Return _Daten
        End Get
    End Property

    'Initialisierung der Eintrags-Liste
    Friend Shared Function LoadSubcontractorTable(Datenbank As Basisklassen.DBVerbindung) As Boolean
        Try
            _Daten = New Basisklassen.LookupTable(Datenbank, Gefährdungsbeurteilungen.GefBUTabelle.Subunternehmer)
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function
End Class
