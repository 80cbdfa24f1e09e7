''' <summary>
''' Copies rows from a source OleDb database into target tables, one TabellenMapping per table, and
''' reports each phase as a step in a progress window. The constructor shows the window. The source
''' name must then be set through QuellDatenbankVerbinden or DatenbankenAdoVerbinden,
''' TabellenDefinierenBeginnt must run before the TabelleHinzufügen calls, and
''' SpaltenPrüfenUndImportDurchführen runs last. That call checks columns, resolves cross-table
''' references, can make a backup and empty the target tables, then copies rows table by table.
''' While copying it builds old-to-new key maps so that later tables can translate their foreign
''' keys. Event handlers may veto a row, alter it or add warnings, which are shown when the window
''' is finished.
''' </summary>
Public Class Altdaten

  Public Event TabellenWurdenPlattgemacht()
  Public Event IdSpalteWirdZugeordnet(ByVal Mapping As Basisklassen.TabellenMapping, ByVal Spalte As SpaltenMapping, ByVal AlteDatenZeile As System.Data.DataRow)
  Public Event DatensatzWirdEingefügt(ByVal Mapping As Basisklassen.TabellenMapping, ByVal AlteDatenZeile As System.Data.DataRow, ByRef NeueDatenZeile As System.Data.DataRow)
  Public Event DatensatzWurdeEingefügt(ByVal Tabelle As DatenbankDaten, ByVal AlteDatenZeile As System.Data.DataRow, ByRef NeueDatenZeile As System.Data.DataRow)
  ''' <summary>
  ''' Set by the window's Abbrechen event or by VorgangAbbrechen and never reset. DatenÜbernehmen
  ''' checks it after every row.
  ''' </summary>
  Private _AbbrechenButtonWurdeGedrückt As Boolean = False

  ''' <summary>
  ''' List order is import order. A mapping whose ID column points to another table needs that table
  ''' earlier in the list, because the referenced table's ZuordnungsWerte are filled only while its
  ''' own rows are copied.
  ''' </summary>
  Private _TabellenListe As New System.Collections.Generic.List(Of TabellenMapping)
  Public ReadOnly Property WurdeAbgebrochen() As Boolean
    Get
      Return _AbbrechenButtonWurdeGedrückt
    End Get
  End Property


  Private _ZielDatenbankName As String
  Private _ZielDatenbankNameOhnePassword As String
  Private _ZielDatenbank As Basisklassen.DBVerbindung
  Private _QuellDatenbankName As String
  Private _QuellDatenbank As Basisklassen.DBVerbindung
  Public ReadOnly Property QuellDatenbank() As Basisklassen.DBVerbindung
    Get
      Return _QuellDatenbank
    End Get
  End Property
  ''' <summary>
  ''' Every Fortschrittsinfo below is attached to this window. Its Abbrechen event sets the cancel
  ''' flag.
  ''' </summary>
  Private WithEvents _Ablauf As FortschrittsInfoFenster

  Private _VerbindungDB As Fortschrittsinfo
  Private _TabellenDefinieren As Fortschrittsinfo
  Private _SicherungsKopieErstellen As Fortschrittsinfo
  Private _TabellenPlattMachen As Fortschrittsinfo
  Private _DatenÜbernehmen As Fortschrittsinfo
  Private _VerbindungTrennen As Fortschrittsinfo
  Private _ZusätzlicheArbeiten As Fortschrittsinfo
  Public ReadOnly Property ZusätzlicheArbeiten() As Fortschrittsinfo
    Get
      Return _ZusätzlicheArbeiten
    End Get
  End Property

  Private _WarnungenVorhanden As Boolean
  Public ReadOnly Property WarnungenVorhanden() As Boolean
    Get
      Return _WarnungenVorhanden
    End Get
  End Property

  ''' <summary>
  ''' Warnings are joined with a blank line between them. The joined Wert is passed to the window
  ''' when it is finished.
  ''' </summary>
  Private _Warnungen As New Aufzählung(vbNewLine & vbNewLine)
  Public ReadOnly Property Warnungen() As Basisklassen.Aufzählung
    Get
      Return _Warnungen
    End Get
  End Property

  Private _SicherungsKopieDerDatenbankErstellen As Boolean

  ''' <summary>
  ''' A DatensatzWirdEingefügt handler can set this to False to skip the current row.
  ''' DatenÜbernehmen sets it back to True right after the skip, so each veto covers only one row.
  ''' </summary>
  Private _DatensatzKannEingefügtWerden As Boolean = True
  Public WriteOnly Property DatensatzKannEingefügtWerden() As Boolean
    Set(ByVal value As Boolean)
      _DatensatzKannEingefügtWerden = value
    End Set
  End Property

  Private _IdSpalteWurdeZugeordnet As Boolean = True
  Public WriteOnly Property IdSpalteWurdeZugeordnet() As Boolean
    Set(ByVal value As Boolean)
      _IdSpalteWurdeZugeordnet = value
    End Set
  End Property


  ''' <summary>
  ''' Stays at this failure text unless the import succeeds. SpaltenPrüfenUndImportDurchführen
  ''' compares against this exact string to decide whether to finish the window, so both places must
  ''' change together.
  ''' </summary>
  Private _Ergebnis As String = "Die Daten wurden nicht erfolgreich importiert."

  Private _ZusätzlicheAufgabenVorhanden As Boolean

  Private _IdZuordnungen As New System.Collections.Generic.List(Of TabellenMapping)


  ''' <summary>
  ''' Every progress step is created before the window is shown. The backup step exists only when
  ''' backups are enabled. SicherungsKopieErstellen returns before touching it when they are
  ''' disabled, so it is never used while Nothing.
  ''' </summary>
  Public Sub New(ByVal HeaderText As String, _
                 Optional ByVal MitZusätzlichenAufgaben As Boolean = False, _
                 Optional ByVal MitSicherungsKopieDerDatenbank As Boolean = True)
    Try
      _Ablauf = New FortschrittsInfoFenster()

      _SicherungsKopieDerDatenbankErstellen = MitSicherungsKopieDerDatenbank


      _VerbindungDB = New Fortschrittsinfo(_Ablauf, "Verbindung zur Datenbank herstellen", 2)
      _TabellenDefinieren = New Fortschrittsinfo(_Ablauf, "Tabellen festlegen und Spalten prüfen")
      If _SicherungsKopieDerDatenbankErstellen Then
        _SicherungsKopieErstellen = New Fortschrittsinfo(_Ablauf, "Sicherungskopie der Datenbank erstellen")
      End If
      _TabellenPlattMachen = New Fortschrittsinfo(_Ablauf, "Aktuelle Datenbank löschen", 2)
      _DatenÜbernehmen = New Fortschrittsinfo(_Ablauf, "Daten übernehmen")
      _VerbindungTrennen = New Fortschrittsinfo(_Ablauf, "Verbindung zur Datenbank trennen", 2)

      _Ablauf.Text = HeaderText

      _Ablauf.Show()

      If MitZusätzlichenAufgaben Then
        _ZusätzlicheAufgabenVorhanden = True
      End If

      _SicherungsKopieDerDatenbankErstellen = MitSicherungsKopieDerDatenbank

    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "New")
    End Try

  End Sub

  ''' <summary>
  ''' Only stores the source name and reports success. The connection is opened later, inside
  ''' SpaltenPrüfenUndImportDurchführen.
  ''' </summary>
  Public Function DatenbankenAdoVerbinden(ByVal QuellDatenbankName As String, _
                 ByVal ZielDatenbankName As String, _
                 ByVal ZielDatenbankNameOhnePassword As String) As Boolean
    _QuellDatenbankName = QuellDatenbankName

    Return True
  End Function
  ''' <summary>
  ''' Returns True only when the new connection reports IstVerbunden. Otherwise the function ends
  ''' without a Return and yields False.
  ''' </summary>
  Public Function QuellDatenbankVerbinden(ByVal QuellDatenbankName As String) As Boolean
    _QuellDatenbankName = QuellDatenbankName
    _QuellDatenbank = New DBVerbindung(DatenbankTyp.OleDb, QuellDatenbankName, True)
    If _QuellDatenbank.IstVerbunden Then
      Return True
    End If

  End Function

  ''' <summary>
  ''' Returns False when Trennen throws, after the error has been shown.
  ''' </summary>
  Public Function DatenbankenTrennen() As Boolean
    Try
      _QuellDatenbank.Trennen()
      Return True
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "DatenbankVerbinden")
    End Try
  End Function

  ''' <summary>
  ''' Returns True at once when backups are disabled. A failed or throwing backup marks the step
  ''' failed and yields False, which skips the whole import.
  ''' </summary>
  Private Function SicherungsKopieErstellen(ByVal Datenbank As String) As Boolean
    Try
      If Not _SicherungsKopieDerDatenbankErstellen Then
        Return True
      End If
      _SicherungsKopieErstellen.Beginnt()
      If DBTools.SicherungsKopieErstellen(Datenbank) Then
        _SicherungsKopieErstellen.WarErfolgreich()
        Return True
      Else
        _SicherungsKopieErstellen.Fehlgeschlagen("fehlgeschlagen")
      End If
    Catch ex As Exception
      _SicherungsKopieErstellen.Fehlgeschlagen("fehlgeschlagen")
    End Try
  End Function

  ''' <summary>
  ''' Result is True only when the data transfer finished. Any failure or cancel leaves the default
  ''' False, but the source is still disconnected and the disconnect step is still shown.
  ''' </summary>
  Public Function SpaltenPrüfenUndImportDurchführen(Optional ByVal PlattMachen As Boolean = False) As Boolean
    Try

      ' Any earlier connection is closed, and a fresh one is opened from the stored name. That
      ' name must therefore have been set before this call.
      If _QuellDatenbank IsNot Nothing AndAlso _QuellDatenbank.IstVerbunden Then
        _QuellDatenbank.Trennen()
      End If
      _QuellDatenbank = New DBVerbindung(DatenbankTyp.OleDb, _QuellDatenbankName, True)
      If SpaltenPrüfen() Then
        _TabellenDefinieren.WarErfolgreich()
        ' The backup is taken of the application's current database, the import target, before
        ' anything is deleted or written.
        If SicherungsKopieErstellen(Globales.Datenbank.DBNameOhnePassword) Then
          If PlattMachen Then
            _TabellenPlattMachen.Beginnt()
            If Not TabellenPlattMachen() Then
              ' When emptying fails, the import is skipped, but the source connection is still
              ' closed.
              GoTo QuelleTrennen
            End If
          End If
          ' One increment is made right below and one per table in DatenÜbernehmen. For 3 tables
          ' that is 5 steps with one left over.
          _DatenÜbernehmen.AnzahlSchritte = _TabellenListe.Count + 2
          _DatenÜbernehmen.Beginnt()
          _DatenÜbernehmen.Inkrementieren()
          If DatenÜbernehmen() Then
            _DatenÜbernehmen.WarErfolgreich()
            If _WarnungenVorhanden Then
              _Ergebnis = "Die Daten wurden importiert, es hat jedoch Hinweise/Warnungen gegeben."
            Else
              _Ergebnis = "Die Daten wurden erfolgreich importiert."
            End If
            SpaltenPrüfenUndImportDurchführen = True
          Else
            ' When the backup option is on, the user is told that a backup copy exists before the
            ' step is marked as cancelled or failed.
            If _AbbrechenButtonWurdeGedrückt Then
              If _SicherungsKopieDerDatenbankErstellen Then
                Globales.Fehlermeldung("Der Import wurde abgebrochen. Die Datenbank ist dadurch inkonsistent. Es wurde eine Sicherungskopie der Datenbank im gleichen Verzeichnis erstelllt." & vbNewLine & "Durch Umbenennen der Sicherungskopie kann der bisherige Zustand, falls notwendig, wieder hergestellt werden.")
              End If
              _DatenÜbernehmen.Fehlgeschlagen("abgebrochen")
            Else
              If _SicherungsKopieDerDatenbankErstellen Then
                Globales.Fehlermeldung("Es ist ein Fehler beim Import aufgetreten. Es wurde eine Sicherungskopie der Datenbank im gleichen Verzeichnis erstelllt." & vbNewLine & "Durch Umbenennen der Sicherungskopie kann der bisherige Zustand, falls notwendig, wieder hergestellt werden.")
              End If
              _DatenÜbernehmen.Fehlgeschlagen("fehlgeschlagen")
            End If
          End If
        End If
QuelleTrennen:
        _QuellDatenbank.Trennen()
      Else
        _TabellenDefinieren.Fehlgeschlagen("fehlgeschlagen")
      End If

      ' Runs whether or not the checks passed, so the progress window always shows a final
      ' disconnect step.
      _VerbindungTrennen.AnzahlSchritte = 2
      _VerbindungTrennen.Beginnt()
      If DatenbankenTrennen() Then
        _VerbindungTrennen.WarErfolgreich()
      Else
        _VerbindungTrennen.Fehlgeschlagen("fehlgeschlagen")
        SpaltenPrüfenUndImportDurchführen = False

      End If
      ' The window is finished here unless extra tasks are pending and the import succeeded. In
      ' that case the caller must finish it through ZusätzlicheArbeitenAbschließen.
      If Not _ZusätzlicheAufgabenVorhanden Or _Ergebnis = "Die Daten wurden nicht erfolgreich importiert." Then
        _Ablauf.Abschließen(_Ergebnis, SpaltenPrüfenUndImportDurchführen, True, _Warnungen.Wert)
      End If
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "SpaltenPrüfenUndImportDurchführen")
    End Try
  End Function

  ''' <summary>
  ''' Checks that each mapped source column exists, unless it is marked KannFehlen, and that each
  ''' target column exists. Only the first problem gets a message box. The loops still run to the
  ''' end so the progress count stays consistent.
  ''' </summary>
  Private Function SpaltenPrüfen() As Boolean
    Dim OK As Boolean = True
    ' Sets the source connection shared by all TabellenMapping objects before the loops read their
    ' QuellTabelle.
    TabellenMapping.AltDatenDB = _QuellDatenbank
    Try
      For Each Tabelle As TabellenMapping In _TabellenListe
        For Each Spalte As SpaltenMapping In Tabelle.SpaltenZuordnungen
          ' Columns.Item with an unknown name returns Nothing, which marks the column as missing.
          If IsNothing(Tabelle.QuellTabelle.DataTable.Columns.Item(Spalte.QuellenSpalteName)) And Not Spalte.KannFehlen Then
            If OK Then
              MsgBox("Falscher Spaltenname in der Quell-Datenbank: Die Spalte " & Spalte.QuellenSpalteName & " kann in der Tabelle " & Tabelle.QuellTabelleName & " nicht ermittelt werden." & vbNewLine & "Die Datenübernahme wird abgebrochen.", MsgBoxStyle.Critical)
            End If
            OK = False
          End If
        Next
        ' Together with the increment in the second loop and the one in TabelleHinzufügen, each
        ' table advances this step 3 times. This matches AnzahlTabellen * 3.
        _TabellenDefinieren.Inkrementieren()
      Next

      Dim Zieltabelle As DatenbankDaten
      For Each Tabelle As TabellenMapping In _TabellenListe
        Dim ZielTabellenName As String = Tabelle.ZielTabelleName
        ' SQL bracket quoting is removed, so the bare table name is used to load the target table
        ' and in the message.
        ZielTabellenName = ZielTabellenName.Replace("[", "")
        ZielTabellenName = ZielTabellenName.Replace("]", "")
        Zieltabelle = New DatenbankDaten(ZielTabellenName)
        For Each Spalte As SpaltenMapping In Tabelle.SpaltenZuordnungen
          If IsNothing(Zieltabelle.DataTable.Columns.Item(Spalte.ZielSpalteName)) Then
            If OK Then
              MsgBox("Falscher Spaltenname in der Ziel-Datenbank: Die Spalte '" & Spalte.ZielSpalteName & "' kann in der Tabelle '" & ZielTabellenName & "' nicht ermittelt werden." & vbNewLine & "Die Datenübernahme wird abgebrochen.", MsgBoxStyle.Critical)
            End If
            OK = False
          End If
        Next
        _TabellenDefinieren.Inkrementieren()
      Next


      ' Runs even when column checks have already failed, so reference errors are reported in the
      ' same pass.
      If Not ZuordnungenFestlegen() Then
        OK = False
      End If


    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "SpaltenPrüfen")
      Return False
    End Try
    Return OK

  End Function

  ''' <summary>
  ''' For each ID or GUID reference column, finds the first mapping whose source table name equals
  ''' ZuordnungsTabelle. It copies that mapping's IdSpalte or GuidSpalte into the column and keeps
  ''' the mapping's list index in QuellTabelleNr for DatenÜbernehmen.
  ''' </summary>
  Private Function ZuordnungenFestlegen() As Boolean
    Dim OK As Boolean = True
    Try
      For Each Tabelle As TabellenMapping In _TabellenListe
        For Each Spalte As SpaltenMapping In Tabelle.SpaltenZuordnungen
          If Spalte.IdZuordnung Or Spalte.GuidZuordnung Then
            ' Reset to empty so that a missing referenced table, or one without the needed key
            ' column, leaves it empty and is reported below.
            Spalte.ZuordnungsSpalte = ""
            For Each ZTabelle As TabellenMapping In _TabellenListe
              If ZTabelle.QuellTabelleName = Spalte.ZuordnungsTabelle Then
                If Spalte.IdZuordnung Then
                  Spalte.ZuordnungsSpalte = ZTabelle.IdSpalte
                Else
                  Spalte.ZuordnungsSpalte = ZTabelle.GuidSpalte
                End If
                Spalte.QuellTabelleNr = _TabellenListe.IndexOf(ZTabelle)
                Exit For
              End If
            Next
            If Spalte.ZuordnungsSpalte = "" Then
              Globales.Fehlermeldung("Für die ID-Spalte " & Spalte.ZielSpalteName & " der Tabelle " & Tabelle.ZielTabelleName & " konnte keine Quelltabelle oder -spalte gefunden werden.", "AltDaten", "ZuordnungenFestlegen")
              OK = False
            End If
          End If
        Next
      Next
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "AltDaten", "ZuordnungenFestlegen")
      Return False
    End Try
    Return OK

  End Function

  ''' <summary>
  ''' Three steps per table: one in TabelleHinzufügen and two in SpaltenPrüfen. For 4 tables the
  ''' step count is 12.
  ''' </summary>
  Public Sub TabellenDefinierenBeginnt(Optional ByVal AnzahlTabellen As Integer = 1)
    Try

      _TabellenDefinieren.AnzahlSchritte = AnzahlTabellen * 3
      _TabellenDefinieren.Beginnt()
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "TabellenDefinierenBeginnt")
    End Try
  End Sub

  ''' <summary>
  ''' Each added mapping advances the table-definition step once. The order of calls sets the import
  ''' order.
  ''' </summary>
  Public Function TabelleHinzufügen(ByVal Tabelle As TabellenMapping) As Boolean
    Try
      _TabellenListe.Add(Tabelle)
      _TabellenDefinieren.Inkrementieren()
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "TabelleHinzufügen")
    End Try
  End Function


  ''' <summary>
  ''' Must be called before ZusätzlicheArbeitenAbschließen, which uses the step created here.
  ''' </summary>
  Public Sub ZusätzlicheArbeitenBeginnen(ByVal Text As String, ByVal AnzahlSchritte As Integer)
    _ZusätzlicheArbeiten = New Fortschrittsinfo(_Ablauf, Text, AnzahlSchritte)
    _ZusätzlicheArbeiten.Beginnt()
  End Sub

  ''' <summary>
  ''' Finishes or closes the progress window that SpaltenPrüfenUndImportDurchführen leaves open when
  ''' extra tasks follow a successful import.
  ''' </summary>
  Public Sub ZusätzlicheArbeitenAbschließen(ByVal Erfolgreich As Boolean, Optional ByVal OhneMeldungsfenster As Boolean = False)
    Try
      If Erfolgreich Then
        _ZusätzlicheArbeiten.WarErfolgreich()
        If OhneMeldungsfenster Then
          _Ablauf.Close()
        Else
          _Ablauf.Abschließen("Die Daten wurden erfolgreich importiert.", True, , _Warnungen.Wert)
        End If
      Else
        _ZusätzlicheArbeiten.Fehlgeschlagen("fehlgeschlagen")
        If OhneMeldungsfenster Then
          _Ablauf.Close()
        Else
          _Ablauf.Abschließen("Die Daten konnten nicht erfolgreich importiert werden.", False)
        End If
      End If
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "ZusätzlicheArbeitenAbschließen")
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the contents of all mapped target tables. TabellenWurdenPlattgemacht is raised only on
  ''' success, before the step is marked done.
  ''' </summary>
  Private Function TabellenPlattMachen() As Boolean
    Try
      If DBTools.TabellenLöschen(_TabellenListe) Then
        RaiseEvent TabellenWurdenPlattgemacht()
        _TabellenPlattMachen.WarErfolgreich()
        Return True
      Else
        _TabellenPlattMachen.Fehlgeschlagen("fehlgeschlagen")
      End If
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "TabellenPlattMachen")
    End Try

  End Function

  ''' <summary>
  ''' For each mapping in list order, reads every source row, builds a target row, lets handlers
  ''' veto or change it, inserts it and records the old key together with the new one. Returns False
  ''' on a failed insert, a key-map error or a cancel. On an exception the error is shown and the
  ''' default False is returned.
  ''' </summary>
  Private Function DatenÜbernehmen() As Boolean
    Dim Kopiert As Integer
    Try
      Dim Fertig As Boolean
      For Each TabellenZuordnung As TabellenMapping In _TabellenListe
        Kopiert = 0
        Dim AlteZeile As System.Data.DataRow
        For Each AlteZeile In TabellenZuordnung.QuellTabelle.DatenZeilen
          _DatenÜbernehmen.Ergebnis.Text = "Tabelle " & TabellenZuordnung.ZielTabelleName & ": " & Kopiert & " Sätze importiert"
          _DatenÜbernehmen.Ergebnis.Refresh()
          Dim NeueZeile As System.Data.DataRow = TabellenZuordnung.ZielTabelle.NeuerDatensatz()

          ' One-to-one copies pass the source row as both old and new row, insert it unchanged and
          ' add nothing to the key maps.
          If TabellenZuordnung.AlleSpalten1zu1Übernehmen Then

            RaiseEvent DatensatzWirdEingefügt(TabellenZuordnung, AlteZeile, AlteZeile)
            If Not _DatensatzKannEingefügtWerden Then
              _DatensatzKannEingefügtWerden = True
            Else
              Fertig = TabellenZuordnung.ZielTabelle.DatensatzEinfügen(AlteZeile)
              If Not Fertig Then
                Return False
              Else
                RaiseEvent DatensatzWurdeEingefügt(TabellenZuordnung.ZielTabelle, AlteZeile, AlteZeile)
              End If

            End If

          Else
            Dim Felderliste As New System.Collections.Generic.List(Of String)
            Dim Spalte As SpaltenMapping
            For Each Spalte In TabellenZuordnung.SpaltenZuordnungen
              If Spalte.IdZuordnung Then
                Dim ZTabelle As TabellenMapping = _TabellenListe.Item(Spalte.QuellTabelleNr)
                Try
                  ' The source value is the key into the referenced table's ZuordnungsWerte.
                  ' Example: a source reference 17 whose row was inserted as 230 becomes 230 here.
                  NeueZeile.Item(Spalte.ZielSpalteName) = ZTabelle.ZuordnungsWerte.Item(AlteZeile.Item(Spalte.QuellenSpalteName))
                  GoTo Weiter
                Catch ex As Exception
                  ' DBNull or 0 counts as "no reference" and is left unset without a warning. Any
                  ' other value missing from the map adds a warning.
                  If IsDBNull(AlteZeile.Item(Spalte.QuellenSpalteName)) OrElse AlteZeile.Item(Spalte.QuellenSpalteName) = 0 Then
                    'Zeile enthält keinen Verweis, nur einen Dummy-Wert. 
                  Else
                    Warnung("Datenfehler in der Quelldatenbank: Der Wert " & AlteZeile.Item(Spalte.QuellenSpalteName) & " für die Spalte " & _
                   Spalte.QuellenSpalteName & " (Tabelle " & Spalte.ZuordnungsTabelle & _
                   ", Zieltabelle " & TabellenZuordnung.ZielTabelle.TabellenName & ") kann nicht übernommen werden. " & _
                   "Ungültiger Verweis.")
                  End If
                  ' Jumps to Weiter so the field is still listed for the insert, even though no
                  ' value was mapped.
                  GoTo Weiter
                End Try
              End If
              ' Unlike ID references, GUID references have no exemption for empty values, so every
              ' failed lookup adds a warning.
              If Spalte.GuidZuordnung Then
                Dim ZTabelle As TabellenMapping = _TabellenListe.Item(Spalte.QuellTabelleNr)
                Try
                  NeueZeile.Item(Spalte.ZielSpalteName) = ZTabelle.ZuordnungsWerteGuid.Item(AlteZeile.Item(Spalte.QuellenSpalteName))
                  GoTo Weiter
                Catch ex As Exception
                  Warnung("Datenfehler in der Quelldatenbank: Der Wert " & AlteZeile.Item(Spalte.QuellenSpalteName).ToString & " für die Spalte " & _
                   Spalte.QuellenSpalteName & " (Tabelle " & Spalte.ZuordnungsTabelle & _
                   ", Zieltabelle " & TabellenZuordnung.ZielTabelle.TabellenName & ") kann nicht übernommen werden. " & _
                   "Ungültiger Verweis.")
                  GoTo Weiter
                End Try

              End If

              ' Plain copy for unmapped columns. Conversion or lookup errors are ignored, and the
              ' target field keeps its default value.
              Try
                NeueZeile.Item(Spalte.ZielSpalteName) = AlteZeile.Item(Spalte.QuellenSpalteName)
              Catch
              End Try
Weiter:
              Felderliste.Add(Spalte.ZielSpalteName)
            Next

            RaiseEvent DatensatzWirdEingefügt(TabellenZuordnung, AlteZeile, NeueZeile)
            If Not _DatensatzKannEingefügtWerden Then
              _DatensatzKannEingefügtWerden = True
            Else
              ' Extra target fields from NeueSpalten are added only for rows that are really
              ' inserted, so handlers can fill them during DatensatzWirdEingefügt.
              For Each Feldname As String In TabellenZuordnung.NeueSpalten
                Felderliste.Add(Feldname)
              Next

              Fertig = TabellenZuordnung.ZielTabelle.DatensatzEinfügen(NeueZeile, Felderliste)
              If Not Fertig Then
                Return False
              End If

              ' Records which target key a source key became. With auto-increment that is
              ' LetzteEingefügteId. Otherwise it is the value in the new row's first primary-key
              ' column. The GUID map also stores this new ID, so a GUID reference becomes the
              ' target row's key.
              Try
                If TabellenZuordnung.ZielTabelle.HasAutoInkrement Then
                  If TabellenZuordnung.IdSpalte <> "" Then
                    TabellenZuordnung.ZuordnungsWerte.Add(AlteZeile.Item(TabellenZuordnung.IdSpalte), TabellenZuordnung.ZielTabelle.LetzteEingefügteId)
                  End If
                  If TabellenZuordnung.GuidSpalte <> "" Then
                    TabellenZuordnung.ZuordnungsWerteGuid.Add(AlteZeile.Item(TabellenZuordnung.GuidSpalte), TabellenZuordnung.ZielTabelle.LetzteEingefügteId)
                  End If
                Else
                  If TabellenZuordnung.IdSpalte <> "" Then
                    TabellenZuordnung.ZuordnungsWerte.Add(AlteZeile.Item(TabellenZuordnung.IdSpalte), _
                                                          NeueZeile.Item(TabellenZuordnung.ZielTabelle.Primärschlüssel(0)))
                  End If
                  If TabellenZuordnung.GuidSpalte <> "" Then
                    TabellenZuordnung.ZuordnungsWerteGuid.Add(AlteZeile.Item(TabellenZuordnung.GuidSpalte), _
                                                              NeueZeile.Item(TabellenZuordnung.ZielTabelle.Primärschlüssel(0)))
                  End If
                End If

              Catch ex As Exception
                ' Any exception while recording keys stops the whole import, for example a source
                ' key that was already added.
                If TabellenZuordnung.IdSpalte <> "" Then
                  Globales.Fehlermeldung("Fehler beim Hinzufügen der Id-Zuordnungswerte: Spalte " & TabellenZuordnung.IdSpalte)
                End If
                If TabellenZuordnung.GuidSpalte <> "" Then
                  Globales.Fehlermeldung("Fehler beim Hinzufügen der Guid-Zuordnungswerte: Spalte " & TabellenZuordnung.GuidSpalte)
                End If
                Return False
              End Try

              RaiseEvent DatensatzWurdeEingefügt(TabellenZuordnung.ZielTabelle, AlteZeile, NeueZeile)

            End If

          End If
          Kopiert += 1
          ' DoEvents lets the window handle a cancel click between rows. A cancel stops the row
          ' loop, and the check below then ends the import.
          System.Windows.Forms.Application.DoEvents()
          If _AbbrechenButtonWurdeGedrückt Then
            Exit For
          End If
        Next
        _DatenÜbernehmen.Inkrementieren()
        If _AbbrechenButtonWurdeGedrückt Then
          _DatenÜbernehmen.Ergebnis.Text = "Vorgang wurde abgebrochen."
          Return False
        End If
      Next
      _DatenÜbernehmen.Ergebnis.Text = "Tabellen wurden erfolgreich importiert"
      Return True
    Catch ex As Exception
      Globales.Fehlermeldung(ex, "Altdaten", "Übernehmen")
    End Try

  End Function

  ''' <summary>
  ''' Public so event handlers can record data problems. Any warning changes the final message to
  ''' the "with warnings" text.
  ''' </summary>
  Public Sub Warnung(ByVal WarnungsText As String)
    _WarnungenVorhanden = True
    _Warnungen.Hinzufügen(WarnungsText)
  End Sub

  ''' <summary>
  ''' Finishes the window with the given text and sets the cancel flag. A running import then stops
  ''' after its current row.
  ''' </summary>
  Public Sub VorgangAbbrechen(ByVal FehlerText As String)
    _Ablauf.Abschließen(FehlerText, False)
    _Ablauf_Abbrechen()
  End Sub


  Private Sub _Ablauf_Abbrechen() Handles _Ablauf.Abbrechen
    _AbbrechenButtonWurdeGedrückt = True
  End Sub

End Class
