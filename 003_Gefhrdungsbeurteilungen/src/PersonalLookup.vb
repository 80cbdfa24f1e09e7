' Builds a lookup table of staff entries, limited to the Kürzel column, from the given database
' connection and exposes it through PersonalTable. Each read of the property rebuilds the table
' from Globales.Datenbank.
Imports Basisklassen

''' <summary>
''' Kürzel des Personals
''' </summary>
Friend Class PersonalLookup

    Private Shared _personalTable As Basisklassen.LookupTable

    Friend Shared Function OpenPersonalTable(ByVal Datenbank As Basisklassen.DBVerbindung) As Boolean

        Try
            _personalTable = New Basisklassen.LookupTable(Datenbank, GefBUTabelle.Personal)
            With _personalTable
                .SpaltenAngabe = "Kürzel"
                .DatenLesen("", "")
            End With
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "Fehler bei Kürzel", "Personal")
            Return False
        End Try
    End Function
    Public Shared ReadOnly Property PersonalTable As Basisklassen.LookupTable
        Get
            ' Every read creates and reads a new LookupTable. If that fails, the error is only
            ' reported, and the previous table (or Nothing) is returned.
            OpenPersonalTable(Basisklassen.Globales.Datenbank)
            PersonalTable = _personalTable
        End Get

    End Property


End Class
