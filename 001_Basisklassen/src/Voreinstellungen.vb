''' <summary>
''' Copies a fixed list of tables from another database into the current one, or empties a fixed
''' list of tables, and shows each table's outcome in a progress window. The two public entry points
''' store the source connection and a new progress window in shared fields, and the private helpers
''' read them. So a helper only works after an entry point has set them, and overlapping calls would
''' share the same window. Each table copy empties the target table, inserts the source rows one by
''' one inside a transaction, then reads the table again and compares row counts.
''' </summary>
Public Class Voreinstellungen

    ''' <summary>
    ''' Set by ÜbernahmeBasisdaten and read only by TabelleÜbernehmen.
    ''' </summary>
    Private Shared _QuelldB As DBVerbindung
    ''' <summary>
    ''' Replaced by a new window on every call to either public function. The helpers report into
    ''' whichever window is current.
    ''' </summary>
    Private Shared _FortschrittsFenster As FortschrittsInfoFenster

#Region "Voreinstellungen aus anderer Datenbank übernehmen"
    ''' <summary>
    ''' Copies the tables in the order listed and goes on after a failed table, so every table is
    ''' attempted. It returns True only if no call returned False. A table named twice (Hersteller,
    ''' Betriebsanweisung) is emptied and copied again on its second call.
    ''' </summary>
    Public Shared Function ÜbernahmeBasisdaten(ByVal QuellDB As DBVerbindung) As Boolean
        Try
            _QuelldB = QuellDB
            ' Fortschrittsfenster öffnen
            _FortschrittsFenster = New FortschrittsInfoFenster
            _FortschrittsFenster.Text = "Übernahme der Voreinstellungen"
            _FortschrittsFenster.Show()
            Dim Erfolg As Boolean
            ' Collects failures over all the steps. A single False among 40 calls is enough to
            ' pick the failure message at the end.
            Dim Fehler As Boolean = False

            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Tabellen - Allgemein ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            Erfolg = TabelleÜbernehmen(AsTabelle.Organisationstyp)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Prüfliste)
            If Erfolg = False Then Fehler = True

            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Tabellen - Gefährdungsbeurteilung ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            Erfolg = TabelleÜbernehmen(AsTabelle.GefährdungsKategorie)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.GefährdungsFaktor)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.GefährdungsTeilFaktor)
            If Erfolg = False Then Fehler = True

            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Tabellen - Betriebsanweisungen ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Betriebsanweisungs-Vorlagen ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            Erfolg = TabelleÜbernehmen(AsTabelle.BetriebsanweisungsTyp)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.BetriebsanweisungsAbschnitt)
            If Erfolg = False Then Fehler = True

            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Tabellen - Gefahrstoff ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            Erfolg = TabelleÜbernehmen(AsTabelle.GefahrstoffGruppe)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.RSatz)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.SSatz)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.HSatz)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.PSatz)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.EUHSatz)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Symbol)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Hersteller)
            If Erfolg = False Then Fehler = True

            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Tabellen - Mitarbeiter & Arbeitsmittel ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            Erfolg = TabelleÜbernehmen(AsTabelle.Unternehmen)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Organisationseinheit)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Tätigkeit)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Funktionsgruppe)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Arbeitsmittel)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.PrüfungDurch)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.ArbeitsVerfahren)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Einheit)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Hersteller)
            If Erfolg = False Then Fehler = True

            ':::::::::::::::::::::::::::::::::::::::::::::::::::::
            '::: Daten kopieren ::::::::::::::::::=
            '::::::::::::::::::::::::::::::::::::::::::::::::::::
            Erfolg = TabelleÜbernehmen(AsTabelle.Gefahrstoff)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.GefahrstoffProdukt)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.GefahrstoffVerzeichnis)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Betriebsanweisung)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.BetriebsanweisungsVorlagenGruppe)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.BetriebsanweisungsVorlage)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Betriebsanweisung)
            If Erfolg = False Then Fehler = True

            ' These tables are named by plain strings, not AsTabelle members; TabelleÜbernehmen
            ' accepts any table name string.
            Erfolg = TabelleÜbernehmen("BetranTextKategorie")
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen("BetranTextThema")
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen("BetranText")
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.GefährdungsBeurteilung)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.GefährdungsbeurteilungsFaktoren)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Gefährdung)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Maßnahme)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Wirksamkeit)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Nachweisform)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.ArbeitsmittelVerzeichnis)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.PrüfTermin)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.UnterweisungsSprache)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Mitarbeiter)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.UnterweisungsThema)
            If Erfolg = False Then Fehler = True

            Erfolg = TabelleÜbernehmen(AsTabelle.Hilfsmittel)
            If Erfolg = False Then Fehler = True

            ' The window is closed with a success or failure message, chosen by the collected
            ' flag.
            If Fehler Then
                _FortschrittsFenster.Abschließen("Die Daten konnten nicht oder nicht vollständig erfolgreich in die neue Datenbank übernommen werden.", False, False, "")
                Return False
            Else
                _FortschrittsFenster.Abschließen("Die Daten wurden erfolgreich in die neue Datenbank übernommen.", True, False, "")
                Return True
            End If

        Catch ex As Exception
            ' Tables copied before the exception stay committed, because each table runs in its
            ' own transaction.
            Fehlermeldung(ex, "AltDaten", "Übernahme")
            _FortschrittsFenster.Abschließen("Die Daten konnten nicht erfolgreich in die neue Datenbank übernommen werden.", False, True, "")
            Return False
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Empties the listed tables in order and stops at the first one that fails. Finally closes the
    ''' progress window on every path, including success, early Return False and exceptions. The
    ''' Catch has no Return, so an exception makes the function return the Boolean default, False.
    ''' </summary>
    Public Shared Function DatenbankLeeren() As Boolean
        Try
            ' Fortschrittsfenster öffnen
            _FortschrittsFenster = New FortschrittsInfoFenster
            _FortschrittsFenster.Text = "Datenbank leeren"
            _FortschrittsFenster.Show()

            ' An early Return still runs Finally, so the window closes without a closing message.
            Dim Erfolg As Boolean = TabelleLeeren(AsTabelle.BetriebsanweisungsVorlage)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.Organisationseinheit)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.Hersteller)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.Prüfliste)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.Organisationstyp)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.GefahrstoffGruppe)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.RSatz)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.SSatz)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.PSatz)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.HSatz)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.EUHSatz)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.Symbol)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.GefahrstoffProdukt)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.Gefahrstoff)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.ArbeitsVerfahren)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.BetriebsanweisungsTyp)
            If Erfolg = False Then Return False

            Erfolg = TabelleLeeren(AsTabelle.StandardTextKategorie)
            If Erfolg = False Then Return False

            ' Hersteller is emptied a second time here; the table is already empty, so
            ' TabelleLeeren skips Leeren for it.
            Erfolg = TabelleLeeren(AsTabelle.Hersteller)
            If Erfolg = False Then Return False

            _FortschrittsFenster.Abschließen("Erfolgreich", True, True, "")

            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "AltDaten", "Übernahme")
        Finally
            _FortschrittsFenster.Close()
        End Try
    End Function


    ''' <summary>
    ''' Adds one progress entry with a single step for this table. A table with zero rows counts as
    ''' success without calling Leeren. After an exception the function returns the Boolean default,
    ''' False.
    ''' </summary>
    Private Shared Function TabelleLeeren(ByVal Tabelle As String) As Boolean
        Dim FortschrittsInfo As New Fortschrittsinfo(_FortschrittsFenster, "Tabelle " & Tabelle & " leeren", 1)
        Try
            FortschrittsInfo.AnzahlSchritte = 1

            _FortschrittsFenster.Add(FortschrittsInfo)

            FortschrittsInfo.Beginnt()

            Dim Erfolg As Boolean
            Dim Daten As New DatenbankDaten(Tabelle)
            ' A table that cannot be loaded returns False at once, and DatenbankLeeren stops
            ' there.
            If Daten.DatenSindGeladen = False Then Return False
            If Daten.AnzahlDatensätze > 0 Then
                Erfolg = Daten.Leeren(True)
                If Erfolg = False Then
                    FortschrittsInfo.Fehlgeschlagen("fehlgeschlagen")
                    Return False
                End If
            End If
            FortschrittsInfo.WarErfolgreich("")

            Return True


        Catch ex As Exception
            Fehlermeldung(ex, "AltDaten", "TabelleLeeren")
            FortschrittsInfo.Fehlgeschlagen("fehlgeschlagen")
        End Try
    End Function

    ''' <summary>
    ''' Reads the source table through _QuelldB and opens a progress sub-step sized to its row
    ''' count. It then empties the target, inserts every row inside one transaction, and checks the
    ''' result by reading the target again.
    ''' </summary>
    Private Shared Function TabelleÜbernehmen(ByVal Tabelle As String) As Boolean
        Try
            Dim AlteDaten As New DatenbankDaten(Tabelle, _QuelldB, False)
            ' The step count is taken before the load check; a table that failed to load supplies
            ' whatever AnzahlDatensätze holds then.
            _FortschrittsFenster.NeuerTeilVorgang("Tabelle " & Tabelle & " importieren", AlteDaten.AnzahlDatensätze)
            If AlteDaten.DatenSindGeladen = False Then
                _FortschrittsFenster.Fehlgeschlagen("Tabelle kann nicht gelesen werden.")
                ' Returns True, so an unreadable source table shows as failed in the window but
                ' does not set Fehler in ÜbernahmeBasisdaten.
                Return True
            End If
            Dim Erfolg As Boolean
            Dim NeueDaten As New DatenbankDaten(Tabelle)
            ' Leeren ist noch problematisch wenn neue Felder hinzugekommen sind (vorher: xxx_Archiv und xxx_Loeschdat in den Standarddaten)
            Erfolg = NeueDaten.Leeren(True)
            If Erfolg = False Then
                _FortschrittsFenster.Fehlgeschlagen("fehlgeschlagen")
                Return False
            End If
            ' Datensätze einzeln übertragen um Feldverschiebungen zu vermeiden
            Globales.Datenbank.BeginTransaction()
            For Each AlterDs As DataRow In AlteDaten.DatenZeilen
                Erfolg = NeueDaten.DatensatzEinfügen(AlterDs, Nothing, True)
                ' The first row that fails cancels the whole transaction, so no row of this table
                ' from this run is committed.
                If Erfolg = False Then Globales.Datenbank.CancelTransaction() : Return False
                _FortschrittsFenster.Inkrementieren(1)
            Next
            ' Only after a successful commit is the target read again to count what actually
            ' arrived.
            If Globales.Datenbank.CommitTransaction = True Then
                NeueDaten.DatenLesen("", "")
                ' For example, with 40 source rows and 38 after the new read, the window shows "38
                ' von 40 Datensätze kopiert." as failed, yet the function still returns True.
                If AlteDaten.AnzahlDatensätze <> NeueDaten.AnzahlDatensätze Then
                    _FortschrittsFenster.Fehlgeschlagen(NeueDaten.AnzahlDatensätze & " von " & AlteDaten.AnzahlDatensätze & " Datensätze kopiert.")
                ElseIf NeueDaten.AnzahlDatensätze = 1 Then
                    _FortschrittsFenster.WarErfolgreich("1 Datensatz kopiert.")
                Else
                    _FortschrittsFenster.WarErfolgreich(NeueDaten.AnzahlDatensätze & " Datensätze kopiert.")
                End If
                Return True
            End If
            ' Reached only when CommitTransaction returns False.
            _FortschrittsFenster.Fehlgeschlagen("fehlgeschlagen")
            Return False

        Catch ex As Exception
            Fehlermeldung(ex, "AltDaten", "TabelleÜbernehmen")
            ' Cancelled on any exception, including one raised before BeginTransaction ran.
            Globales.Datenbank.CancelTransaction()
            _FortschrittsFenster.Fehlgeschlagen("fehlgeschlagen")
            Return False
        End Try
    End Function

#End Region

End Class
