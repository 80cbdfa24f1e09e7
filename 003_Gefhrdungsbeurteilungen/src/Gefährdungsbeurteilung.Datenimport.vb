''' <summary>
''' Imports data from an older source database through a shared Basisklassen.Altdaten object, then
''' post-processes the imported rows. TabellenMappingsHinzufügen must run first: it resets all
''' shared state, registers the column mappings and attaches the two event handlers through the
''' WithEvents field. While the generic import writes rows, Benutzer_DatensatzWirdEingefügt adjusts
''' each row or writes it another way, and Benutzer_DatensatzWurdeEingefügt records pairs of old and
''' new ids in the shared dictionaries. ZusätzlicheArbeitenDurchführen then runs a fixed chain of
''' passes that read those dictionaries and the mapping tables. These passes set risk values,
''' measures, row types and rule references, and the chain stops at the first pass that fails.
''' </summary>
Public Class Datenimport

    ''' <summary>
    ''' Shared and WithEvents, so the two Handles clauses below attach to whichever Altdaten object
    ''' TabellenMappingsHinzufügen assigns; no handler runs before that.
    ''' </summary>
    Private Shared WithEvents _AltDaten As Basisklassen.Altdaten
    ''' <summary>
    ''' Each of these dictionaries maps an id from a source table to the id that
    ''' TabellenDaten.LetzteEingefügteId reported after the matching row was written.
    ''' Benutzer_DatensatzWurdeEingefügt fills them, and later steps look up parents and targets in
    ''' them.
    ''' </summary>
    Private Shared ReadOnly GefährdungsfaktorIds As New Dictionary(Of Integer, Integer)
    Private Shared ReadOnly GefährdungIds As New Dictionary(Of Integer, Integer)
    Private Shared ReadOnly FrageIds As New Dictionary(Of Integer, Integer)
    Private Shared ReadOnly MaßnahmeIds As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Maps a source group value to the id of the GefBuDaten row that GefBuAnlegen inserted for it;
    ''' only GefBuAnlegen adds entries.
    ''' </summary>
    Private Shared ReadOnly GefBuIds As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Distinct values collected by FehlerBausteineLaden. A Zeilen row whose group value is not yet
    ''' in GefBuIds is imported only if the value is listed here.
    ''' </summary>
    Private Shared ReadOnly FehlerBausteinIds As New List(Of Integer)

    ''' <summary>
    ''' Table accessors that TabellenMappingsHinzufügen sets to Nothing or recreates for each run.
    ''' ZeilenDaten is created by ZusätzlicheArbeitenDurchführen, StammDaten on the first Zeilen
    ''' row, and MappingDaten2 by RegelwerkVerweiseÜbernehmen.
    ''' </summary>
    Private Shared AnwMaßnahmenDaten As Basisklassen.DatenbankDaten
    Private Shared GefBuDaten As Basisklassen.DatenbankDaten
    Private Shared ZwischenDaten As Basisklassen.DatenbankDaten
    Private Shared ZeilenDaten As Basisklassen.DatenbankDaten
    Private Shared StammDaten As Basisklassen.DatenbankDaten
    Private Shared ReserveDaten As Basisklassen.DatenbankDaten
    Private Shared MappingDaten As Basisklassen.DatenbankDaten
    Private Shared MappingDaten2 As Basisklassen.DatenbankDaten
    ''' <summary>
    ''' True until the first row for the Zeilen target arrives, which triggers a one-time setup in
    ''' Benutzer_DatensatzWirdEingefügt; it is set back to True at the start of each run.
    ''' </summary>
    Private Shared ErsterZeilenimport As Boolean = True

    ''' <summary>
    ''' Must be called before the import runs. Stores AltDaten in the WithEvents field, clears the
    ''' id maps and cached tables, then registers seven table mappings on AltDaten. Exceptions are
    ''' reported through Fehlermeldung and not rethrown, so the caller gets no signal of a failure.
    ''' </summary>
    Public Shared Sub TabellenMappingsHinzufügen(ByRef AltDaten As Basisklassen.Altdaten)
        Try
            _AltDaten = AltDaten
            With AltDaten
                ' Clearing is needed because the dictionaries are Shared: a second run in the same
                ' process would otherwise hit duplicate keys in Dictionary.Add.
                GefährdungsfaktorIds.Clear()
                GefährdungIds.Clear()
                FrageIds.Clear()
                GefBuIds.Clear()
                FehlerBausteinIds.Clear()
                MaßnahmeIds.Clear()
                ErsterZeilenimport = True
                ' GefBuDaten gets a fresh instance, and Leeren(True) is called on it before any
                ' row is imported; GefBuAnlegen later inserts into it.
                GefBuDaten = New Basisklassen.DatenbankDaten(GefBUTabelle.Gefährdungsbeurteilung)
                GefBuDaten.Leeren(True)
                Gefährdungsbeurteilung.ResetCurrentRows()
                AnwMaßnahmenDaten = Nothing
                ZwischenDaten = Nothing
                ZeilenDaten = Nothing
                ReserveDaten = Nothing
                MappingDaten = Nothing
                MappingDaten2 = Nothing
                StammDaten = Nothing

                ' The first two mappings read the same source table, one into GefBUStammzeile and
                ' one into AnwenderModul. StringTable.aya(5598) is listed as a new column because
                ' Benutzer_DatensatzWirdEingefügt writes a ZeilenTyp into it.
                Dim mapping As New Basisklassen.TabellenMapping(DbConstants.Alt.ModuleTabelle, GefBUTabelle.GefBUStammzeile, False)
                mapping.SpalteZuordnen(StringTable.aya(5513), StringTable.aya(5507), False)
                mapping.SpalteZuordnen(StringTable.aya(5564), StringTable.aya(6286), False)
                mapping.SpalteZuordnen(StringTable.aya(5559), StringTable.aya(5550), False)
                mapping.NeueSpalten.Add(StringTable.aya(5598))
                .TabelleHinzufügen(mapping)

                Dim mapping1 As New Basisklassen.TabellenMapping(DbConstants.Alt.ModuleTabelle, GefBUTabelle.AnwenderModul, False)
                mapping1.SpalteZuordnen(StringTable.aya(5513), StringTable.aya(5507), False)
                mapping1.SpalteZuordnen(StringTable.aya(8049), StringTable.aya(5584), False)
                .TabelleHinzufügen(mapping1)

                ' Mappings 2 to 5 all target GefBUStammzeile and are registered in the order the
                ' handler's parent lookups rely on. A child row whose parent id has not yet been
                ' recorded throws KeyNotFoundException in Benutzer_DatensatzWirdEingefügt.
                Dim mapping2 As New Basisklassen.TabellenMapping(DbConstants.Alt.Gefährdungsfaktoren, GefBUTabelle.GefBUStammzeile, False)
                mapping2.SpalteZuordnen(StringTable.aya(5513), StringTable.aya(5579), False)
                mapping2.SpalteZuordnen(StringTable.aya(5629), StringTable.aya(6286), False)
                mapping2.SpalteZuordnen(StringTable.aya(5613), StringTable.aya(5550), False)
                mapping2.NeueSpalten.Add(StringTable.aya(5598))
                mapping2.BulkCopy = True

                .TabelleHinzufügen(mapping2)
                Dim mapping3 As New Basisklassen.TabellenMapping(DbConstants.Alt.Gefährdungen, GefBUTabelle.GefBUStammzeile, False)
                mapping3.SpalteZuordnen(StringTable.aya(5604), StringTable.aya(5579), False)
                mapping3.SpalteZuordnen(StringTable.aya(7898), StringTable.aya(6286), False)
                mapping3.SpalteZuordnen(StringTable.aya(5150), StringTable.aya(5550), False)
                mapping3.NeueSpalten.Add(StringTable.aya(5598))
                mapping3.BulkCopy = True
                .TabelleHinzufügen(mapping3)
                Dim mapping4 As New Basisklassen.TabellenMapping(DbConstants.Alt.Fragen, GefBUTabelle.GefBUStammzeile, False)
                mapping4.SpalteZuordnen(StringTable.aya(5137), StringTable.aya(5579), False)
                mapping4.SpalteZuordnen(StringTable.aya(7627), StringTable.aya(6286), False)
                mapping4.SpalteZuordnen(StringTable.aya(5131), StringTable.aya(5550), False)
                mapping4.NeueSpalten.Add(StringTable.aya(5598))
                mapping4.BulkCopy = True
                .TabelleHinzufügen(mapping4)
                Dim mapping5 As New Basisklassen.TabellenMapping(DbConstants.Alt.Maßnahmen, GefBUTabelle.GefBUStammzeile, False)
                mapping5.SpalteZuordnen(StringTable.aya(5122), StringTable.aya(5579), False)
                mapping5.SpalteZuordnen(StringTable.aya(7852), StringTable.aya(6286), False)
                mapping5.SpalteZuordnen(StringTable.aya(5124), StringTable.aya(5550), False)
                mapping5.NeueSpalten.Add(StringTable.aya(5598))
                mapping5.BulkCopy = True
                .TabelleHinzufügen(mapping5)
                ' Every source row of this mapping reaches Benutzer_DatensatzWirdEingefügt, which
                ' copies an entry itself and blocks the generic insert; the three new columns are
                ' available to that handler.
                Dim mapping6 As New Basisklassen.TabellenMapping(DbConstants.Alt.ZugeordneteModule, GefBUTabelle.Zeilen, False)
                mapping6.SpalteZuordnen(StringTable.aya(5513), StringTable.aya(5507), False)
                mapping6.SpalteZuordnen(StringTable.aya(5183), StringTable.aya(5550), False)
                mapping6.BulkCopy = True
                mapping6.NeueSpalten.Add(StringTable.aya(5175))
                mapping6.NeueSpalten.Add(StringTable.aya(5167))
                mapping6.NeueSpalten.Add(StringTable.aya(5598))
                .TabelleHinzufügen(mapping6)
                ' Created here because Benutzer_DatensatzWurdeEingefügt inserts one
                ' AnwendenderMaßnahmen row into it for each imported Maßnahmen row.
                AnwMaßnahmenDaten = New Basisklassen.DatenbankDaten(GefBUTabelle.AnwendenderMaßnahmen)
                AnwMaßnahmenDaten.BulkCopy = True
                ' MappingDaten is read through DatenWert2 by GefährdungenÜbernehmen and
                ' MaßnahmenÜbernehmen to translate source ids into Zeilen ids.
                MappingDaten = New Basisklassen.DatenbankDaten(DbConstants.AltDatenMapping, DbConstants.DB, False)
            End With
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(5196))
        End Try

    End Sub
    ''' <summary>
    ''' Runs the passes after the import in this order: GefährdungenÜbernehmen, MaßnahmenÜbernehmen,
    ''' RemoveOrphanMeasures, RegelwerkVerweiseÜbernehmen and AbschlussArbeiten. Returns True only
    ''' if each of these passes except RemoveOrphanMeasures returns True. Depends on the import
    ''' having filled GefBuIds, GefährdungIds and MaßnahmeIds.
    ''' </summary>
    Public Shared Function ZusätzlicheArbeitenDurchführen() As Boolean
        ' A fresh ZeilenDaten for the Zeilen table is created outside Try; the passes later narrow
        ' it per assessment with SetWhereBedingung.
        ZeilenDaten = New Basisklassen.DatenbankDaten(GefBUTabelle.Zeilen)
        Try
            With _AltDaten
                ' Starts the additional-work progress; each pass then sets its own step count
                ' through ZusätzlicheArbeiten.
                .ZusätzlicheArbeitenBeginnen(StringTable.aya(5224), 5)
                If GefährdungenÜbernehmen() Then
                    If MaßnahmenÜbernehmen() Then
                        ' A False from RemoveOrphanMeasures is not fatal: only an info message is
                        ' shown and the chain continues.
                        If Not Maßnahmen.RemoveOrphanMeasures() Then
                            Basisklassen.Globales.InfoMeldung(StringTable.aya(5248), False)
                        End If
                        If RegelwerkVerweiseÜbernehmen() Then
                            If AbschlussArbeiten() Then
                                Return True
                            End If

                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(5942))
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Runs before each mapped row is written. For Zeilen rows the handler copies the entry itself
    ''' and then sets DatensatzKannEingefügtWerden to False, so the generic insert never writes
    ''' these rows. For the other targets it only adjusts the target row. Any exception is reported;
    ''' a Zeilen row is then still kept from the generic insert, other rows are passed on as they stand.
    ''' </summary>
    Private Shared Sub Benutzer_DatensatzWirdEingefügt(Zeilen_Mapping As Basisklassen.TabellenMapping, Zeile_Quelle As System.Data.DataRow, ByRef Zeile_Ziel As System.Data.DataRow) Handles _AltDaten.DatensatzWirdEingefügt

        Try
            ' Branches on the target table; the Zeilen branch also branches on values in the
            ' source row.
            Select Case Zeilen_Mapping.ZielTabelleName
                Case GefBUTabelle.AnwenderModul
                    ' Drops the first character of the mapped value, for example "A12" becomes
                    ' "12". An empty value makes Substring(1) throw.
                    Zeile_Ziel(StringTable.aya(5584)) = Zeile_Ziel(StringTable.aya(5584)).ToString.Substring(1)
                Case GefBUTabelle.GefBUStammzeile
                    Select Case Zeilen_Mapping.QuellTabelleName
                        ' Rows from this source get the Kategorie type, and their text column is
                        ' prefixed with the source value of StringTable.aya(8049) followed by the
                        ' separator StringTable.aya(6003).
                        Case StringTable.aya(5979)
                            Zeile_Ziel.Item(StringTable.aya(5598)) = ZeilenTyp.Kategorie
                            Zeile_Ziel.Item(StringTable.aya(6286)) = Zeile_Quelle.Item(StringTable.aya(8049)).ToString & StringTable.aya(6003) & Zeile_Ziel.Item(StringTable.aya(6286)).ToString
                        ' Rows from this source keep the parent value that the mapping copied
                        ' straight into StringTable.aya(5579).
                        Case StringTable.aya(5968)
                            Zeile_Ziel.Item(StringTable.aya(5598)) = ZeilenTyp.Gefährdungsfaktor

                        ' For this source and the next two, the parent column is overwritten with
                        ' the new id of the parent row, found by the source parent id. If the
                        ' parent was not recorded, Dictionary.Item throws and the row is passed on
                        ' with only its type set.
                        Case StringTable.aya(5966)
                            Zeile_Ziel.Item(StringTable.aya(5598)) = ZeilenTyp.Gefährdung
                            Zeile_Ziel.Item(StringTable.aya(5579)) = GefährdungsfaktorIds.Item(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5604)).ToString))
                        Case StringTable.aya(6008)
                            Zeile_Ziel.Item(StringTable.aya(5598)) = ZeilenTyp.Frage
                            Zeile_Ziel.Item(StringTable.aya(5579)) = GefährdungIds.Item(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5137)).ToString))
                        Case StringTable.aya(7834)
                            Zeile_Ziel.Item(StringTable.aya(5598)) = ZeilenTyp.Maßnahme
                            Zeile_Ziel.Item(StringTable.aya(5579)) = FrageIds.Item(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5122)).ToString))
                    End Select
                Case GefBUTabelle.Zeilen
                    ' One-time setup on the first Zeilen row: hierarchies are initialised,
                    ' FehlerBausteinIds is loaded, and StammDaten is opened on the source database
                    ' for GefBuAnlegen.
                    If ErsterZeilenimport Then
                        Gefährdungsbeurteilung.InitializeHierarchies(True)
                        FehlerBausteineLaden()
                        StammDaten = New Basisklassen.DatenbankDaten(StringTable.aya(6007), _AltDaten.QuellDatenbank, False)
                        ErsterZeilenimport = False
                    End If
                    ' A group value that is not yet mapped is created on demand if it appears in
                    ' FehlerBausteinIds; otherwise the row is dropped. Example: with
                    ' FehlerBausteinIds = {3, 7} and GefBuIds empty, a row with value 7 creates an
                    ' entry and a row with value 5 is skipped.
                    If Not GefBuIds.ContainsKey(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5991)).ToString)) Then
                        If FehlerBausteinIds.Contains(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5991)).ToString)) Then
                            ' The result of GefBuAnlegen is not checked. If it added no key, the
                            ' GefBuIds lookup below throws, and the catch block keeps the row from
                            ' the generic insert.
                            GefBuAnlegen(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5991)).ToString))
                        Else
                            _AltDaten.DatensatzKannEingefügtWerden = False
                            Return
                        End If
                    End If
                    ' Set before CopyEntry, which receives no group id as an argument.
                    Gefährdungsbeurteilung.GefBuNr = GefBuIds(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5991)).ToString)).ToString
                    Dim NeueZeilenID As Integer
                    ' Source column StringTable.aya(6041) selects the copy mode. The value
                    ' StringTable.aya(6045) passes that same value with False; any other value
                    ' passes StringTable.aya(6035) with True. Both calls use the target row's
                    ' StringTable.aya(5507) as the entry id.
                    If Zeile_Quelle.Item(StringTable.aya(6041)).ToString = StringTable.aya(6045) Then
                        NeueZeilenID = Gefährdungsbeurteilung.CopyEntry(StringTable.aya(6045), Integer.Parse(Zeile_Ziel.Item(StringTable.aya(5507)).ToString), False)
                    Else
                        NeueZeilenID = Gefährdungsbeurteilung.CopyEntry(StringTable.aya(6035), Integer.Parse(Zeile_Ziel.Item(StringTable.aya(5507)).ToString), True)
                    End If
                    ' CurrentRows is reread so the row created by CopyEntry can be fetched by
                    ' NeueZeilenID; its StringTable.aya(5550) then takes the source value of
                    ' StringTable.aya(5183).
                    Gefährdungsbeurteilung.CurrentRows.DatenLesen("", "")
                    Dim Zeile As System.Data.DataRow = Gefährdungsbeurteilung.CurrentRows.Zeile(NeueZeilenID)
                    Zeile.Item(StringTable.aya(5550)) = Zeile_Quelle.Item(StringTable.aya(5183))

                    Gefährdungsbeurteilung.CurrentRows.DatensatzAktualisieren(Zeile, Nothing)

                    ' Set on success too, because the entry has already been written through
                    ' CurrentRows.
                    _AltDaten.DatensatzKannEingefügtWerden = False
                Case GefBUTabelle.Gefährdungen

            End Select
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(6033))
            If Zeilen_Mapping.ZielTabelleName = GefBUTabelle.Zeilen Then _AltDaten.DatensatzKannEingefügtWerden = False
        End Try

    End Sub
    ''' <summary>
    ''' Runs after the generic insert of a row and records the new id from
    ''' TabellenDaten.LetzteEingefügteId under the source row's own id. The source column used as
    ''' the key depends on the source table. A repeated key or an id that cannot be parsed throws,
    ''' is reported, and leaves that map unchanged.
    ''' </summary>
    Private Shared Sub Benutzer_DatensatzWurdeEingefügt(TabellenDaten As Basisklassen.DatenbankDaten, Zeile_Quelle As System.Data.DataRow, ByRef Zeile_Ziel As System.Data.DataRow) Handles _AltDaten.DatensatzWurdeEingefügt
        Try
            Select Case Zeile_Quelle.Table.TableName
                Case DbConstants.Alt.Gefährdungsfaktoren
                    GefährdungsfaktorIds.Add(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5604)).ToString), TabellenDaten.LetzteEingefügteId)

                Case DbConstants.Alt.Gefährdungen
                    GefährdungIds.Add(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5137)).ToString), TabellenDaten.LetzteEingefügteId)

                Case DbConstants.Alt.Fragen
                    FrageIds.Add(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(5122)).ToString), TabellenDaten.LetzteEingefügteId)

                ' Each imported Maßnahmen row also gets one AnwendenderMaßnahmen row. That row
                ' points to it through StringTable.aya(5507) and carries two boolean flags derived
                ' from the text in StringTable.aya(7852).
                Case DbConstants.Alt.Maßnahmen
                    Dim Zeile As System.Data.DataRow
                    Zeile = AnwMaßnahmenDaten.NeuerDatensatz
                    Dim MnAufT As String = Zeile_Quelle.Item(StringTable.aya(7852)).ToString
                    Zeile.Item(StringTable.aya(5507)) = TabellenDaten.LetzteEingefügteId
                    Zeile.Item(StringTable.aya(6073)) = Zeile_Quelle.Item(StringTable.aya(6058))
                    ' The first flag is True if the text contains any of three substrings, and the
                    ' second flag if it contains a fourth. Example: a text that contains only the
                    ' fourth substring gives False and True.
                    If MnAufT.Contains(StringTable.aya(6315)) Or MnAufT.Contains(StringTable.aya(6055)) Or MnAufT.Contains(StringTable.aya(6099)) Then
                        Zeile.Item(StringTable.aya(6095)) = True

                    Else
                        Zeile.Item(StringTable.aya(6095)) = False

                    End If
                    If MnAufT.Contains(StringTable.aya(6308)) Then
                        Zeile.Item(StringTable.aya(6143)) = True

                    Else
                        Zeile.Item(StringTable.aya(6143)) = False

                    End If

                    AnwMaßnahmenDaten.DatensatzEinfügen(Zeile, Nothing, False)
                    ' The id stored here is read from TabellenDaten after the AnwendenderMaßnahmen
                    ' insert, keyed by source column StringTable.aya(6112); MaßnahmenÜbernehmen
                    ' and RegelwerkVerweiseÜbernehmen look measures up by that key.
                    MaßnahmeIds.Add(Integer.Parse(Zeile_Quelle.Item(StringTable.aya(6112)).ToString), TabellenDaten.LetzteEingefügteId)
            End Select
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(5657))
        End Try

    End Sub


    ''' <summary>
    ''' Collects the distinct values of StringTable.aya(5670) from two source tables, both read with
    ''' the same lookup, into FehlerBausteinIds and sorts the list. Example: values 4, 2, 4 from the
    ''' first table and 2, 9 from the second give [2, 4, 9]. Returns the default False after a
    ''' reported exception, and the caller ignores the result.
    ''' </summary>
    Private Shared Function FehlerBausteineLaden() As Boolean
        Try
            With _AltDaten
                Dim Fehlertexte As New Basisklassen.LookupTable(.QuellDatenbank, StringTable.aya(5638))
                Dim Gefährdungen As New Basisklassen.DatenbankDaten(StringTable.aya(5693), .QuellDatenbank, Fehlertexte, False)
                Dim Maßnahmen As New Basisklassen.DatenbankDaten(StringTable.aya(5674), .QuellDatenbank, Fehlertexte, False)
                For Each Zeile As System.Data.DataRow In Gefährdungen.DatenViewZeilen
                    If FehlerBausteinIds.Contains(Integer.Parse(Zeile.Item(StringTable.aya(5670)).ToString)) Then
                    Else
                        FehlerBausteinIds.Add(Integer.Parse(Zeile.Item(StringTable.aya(5670)).ToString))
                    End If
                Next
                For Each Zeile As System.Data.DataRow In Maßnahmen.DatenViewZeilen
                    If FehlerBausteinIds.Contains(Integer.Parse(Zeile.Item(StringTable.aya(5670)).ToString)) Then
                    Else
                        FehlerBausteinIds.Add(Integer.Parse(Zeile.Item(StringTable.aya(5670)).ToString))
                    End If
                Next
                FehlerBausteinIds.Sort()
                Return True
            End With
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(5719))
        End Try
    End Function
    ''' <summary>
    ''' Inserts a GefBuDaten row whose StringTable.aya(6661) holds ID, then tries to copy a text
    ''' from the StammDaten row for ID into it. Only a successful insert adds ID to GefBuIds, mapped
    ''' to GefBuDaten.LetzteEingefügteId. Returns the insert result. StammDaten must already be
    ''' open, which the first Zeilen row ensures.
    ''' </summary>
    Private Shared Function GefBuAnlegen(ByVal ID As Integer) As Boolean
        Dim Erfolg As Boolean
        Try
            Dim Zeile As System.Data.DataRow = GefBuDaten.NeuerDatensatz
            Dim Spalte As New Basisklassen.DatenbankSpalte(StringTable.aya(7031), "", Data.DbType.String)
            Zeile.Item(StringTable.aya(6661)) = ID
            Erfolg = GefBuDaten.DatensatzEinfügen(Zeile, Nothing, False)
            ' Any failure while copying the text, such as StammDaten having no row for ID, is
            ' ignored here, so the new row is still registered.
            Try
                With Spalte
                    ' The text is read before the insert result is checked. A failed insert or an
                    ' empty text skips the update, which targets the inserted row by its
                    ' LetzteEingefügteId.
                    .Wert = StammDaten.Zeile(ID).Item(StringTable.aya(5752)).ToString
                    If Not Erfolg Then Exit Try
                    If .Wert = "" Then Exit Try
                    GefBuDaten.DatensatzAktualisieren(Spalte, StringTable.aya(5736) & CStr(GefBuDaten.LetzteEingefügteId))
                End With
            Catch ex As Exception

            End Try
            If Not Erfolg Then Exit Try
            ' Add throws if ID is already mapped; the outer catch reports it, but Erfolg stays
            ' True.
            GefBuIds.Add(ID, GefBuDaten.LetzteEingefügteId)
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(5729))
        End Try
        Return Erfolg
    End Function
    ''' <summary>
    ''' Converts an old code Alt and a count Anzahl into a Risiko. -2 and any code not listed give
    ''' KeineAngabe, 0 gives Gering, and higher codes need a smaller count to reach Hoch. Examples:
    ''' Alt 2 with Anzahl 3, 1 or 0 gives Hoch, Mittel or Gering; Alt 3 with 2 or 1 gives Hoch or
    ''' Mittel; Alt 4 with 1 gives Hoch; Alt 1 never gives Hoch.
    ''' </summary>
    Private Shared Function RisikoUmrechnen(ByVal Alt As Integer, Anzahl As Integer) As Risiko

        Try
            Select Case Alt
                Case -2
                    Return Risiko.KeineAngabe
                Case 0
                    Return Risiko.Gering
                Case 1
                    If Anzahl <= 0 Then
                        Return Risiko.Gering
                    Else
                        Return Risiko.Mittel
                    End If
                Case 2
                    ' Checked before the Anzahl > 0 test; in the other order, counts above 2 would
                    ' stop at Mittel.
                    If Anzahl > 2 Then
                        Return Risiko.Hoch
                    End If
                    If Anzahl > 0 Then
                        Return Risiko.Mittel
                    Else
                        Return Risiko.Gering
                    End If
                Case 3
                    If Anzahl > 1 Then
                        Return Risiko.Hoch
                    Else
                        Return Risiko.Mittel
                    End If
                Case 4
                    If Anzahl > 0 Then
                        Return Risiko.Hoch
                    Else
                        Return Risiko.Mittel
                    End If
                Case Else
                    Return Risiko.KeineAngabe
            End Select
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(5773))
            Return Risiko.KeineAngabe
        End Try
    End Function
    ''' <summary>
    ''' Reads each source row of StringTable.aya(5693) through the import's lookups and finds its
    ''' row in ZeilenDaten. If no Gefährdungen row exists for that Zeilen row, it creates one with
    ''' the converted risk and sets the Zeilen type from it. Rows that cannot be resolved are
    ''' skipped. A failed insert or update, a cancellation, or a reported exception all yield False.
    ''' </summary>
    Private Shared Function GefährdungenÜbernehmen() As Boolean
        Try
            With _AltDaten
                ' Opens the source connection only if it is not already open.
                Dim Verbunden As Boolean = .QuellDatenbank.IstVerbunden
                If Not Verbunden Then
                    .QuellDatenbank.Verbinden(True)
                End If
                Dim gbu5db As Basisklassen.DatenbankDaten = Nothing
                ' A second Access database beside the application is opened. If it does not
                ' connect, gbu5db stays Nothing, and the comparison further down throws, is
                ' caught, and keeps the row.
                Dim gbu5 As New Basisklassen.DBVerbindung(Basisklassen.DatenbankTyp.Access, My.Application.Info.DirectoryPath & StringTable.aya(5821), False, False)

                If gbu5.IstVerbunden Then
                    Dim Lookupg5Eigen As New Basisklassen.LookupTable(gbu5, StringTable.aya(5979))
                    Lookupg5Eigen.TabellennameInJoins = StringTable.aya(5796)
                    gbu5db = New Basisklassen.DatenbankDaten(StringTable.aya(5966), gbu5, New Basisklassen.LookupTable(StringTable.aya(5968), gbu5, Lookupg5Eigen), False)
                End If
                Dim temp5b As New Basisklassen.DatenbankDaten(DbConstants.Stammzeile, DbConstants.DB, False)
                temp5b.SetWhereBedingung(StringTable.aya(5846) & CStr(6), "")
                Dim Gefährdungen As New Basisklassen.DatenbankDaten(GefBUTabelle.Gefährdungen)
                Dim Lookups3 As New Basisklassen.LookupTabellen(StringTable.aya(5638), StringTable.aya(5966), .QuellDatenbank)
                Dim Maßnahmen As New Basisklassen.DatenbankDaten(StringTable.aya(5693), .QuellDatenbank, Lookups3.Liste, False)
                Maßnahmen.DatenLesen("", StringTable.aya(5833))
                Dim MassnID As New Basisklassen.DatenbankSpalte(StringTable.aya(5175), "", Data.DbType.VarNumeric)
                Dim Vorläufer1 As Integer = -1
                Dim MappingSpalte As New Basisklassen.DatenbankSpalte(StringTable.aya(5507), "", Data.DbType.VarNumeric)
                Dim GefährdungenSpalte As New Basisklassen.DatenbankSpalte(StringTable.aya(5167), "", Data.DbType.VarNumeric)
                Dim FragenSpalte As New Basisklassen.DatenbankSpalte(StringTable.aya(5137), "", Data.DbType.VarNumeric)
                ' Progress counts one step per source row.
                .ZusätzlicheArbeiten.AnzahlSchritte = Maßnahmen.AnzahlDatensätze
                .ZusätzlicheArbeiten.Beginnt()
                For Each MnZeile As System.Data.DataRow In Maßnahmen.DatenViewZeilen

                    ' Resolves the row's group value to the new assessment id; a value not in
                    ' GefBuIds throws out of the loop and ends the pass with False.
                    MassnID.Wert = GefBuIds.Item(Integer.Parse(MnZeile.Item(StringTable.aya(5670)).ToString)).ToString
                    ' ZeilenDaten is refiltered only when the assessment id changes from the
                    ' previous row. For example, ids 12, 12, 15 set the filter at the first and
                    ' third rows.
                    If Vorläufer1.ToString <> MassnID.Wert Then
                        ZeilenDaten.SetWhereBedingung(MassnID, "")
                    End If
                    Dim GefID As Integer
                    ' Rows whose StringTable.aya(5872) equals StringTable.aya(6035) are resolved
                    ' through GefährdungIds and the StringTable.aya(5167) column of ZeilenDaten.
                    ' Other rows are resolved through MappingDaten. A failed lookup in either
                    ' branch skips the row.
                    If MnZeile.Item(StringTable.aya(5872)).ToString = StringTable.aya(6035) Then
                        Try
                            GefährdungenSpalte.Wert = GefährdungIds.Item(Integer.Parse(MnZeile.Item(StringTable.aya(5137)).ToString)).ToString
                        Catch
                            Continue For
                        End Try
                        Try
                            GefID = Integer.Parse(ZeilenDaten.DatenZeileSuchen(GefährdungenSpalte, "", False).Wert)
                        Catch ex As Exception
                            Continue For
                        End Try
                    Else
                        FragenSpalte.Wert = MnZeile.Item(StringTable.aya(5137)).ToString

                        MappingSpalte.Wert = MappingDaten.DatenWert2(FragenSpalte, StringTable.aya(5507))
                        Try
                            GefID = Integer.Parse(ZeilenDaten.DatenZeileSuchen(MappingSpalte, "", False).Wert)
                        Catch ex As Exception
                            Continue For
                        End Try
                        ' Rows of the second kind are skipped when StringTable.aya(5859) differs
                        ' from the gbu5db value for the same key; any exception in this check
                        ' keeps the row.
                        Try
                            If MnZeile.Item(StringTable.aya(5859)).ToString <> gbu5db.DatenViewZeile(FragenSpalte.Wert).Item(StringTable.aya(4368)).ToString Then Continue For
                        Catch ex As Exception

                        End Try
                    End If
                    Dim GefZeile As System.Data.DataRow = ZeilenDaten.DatenZeile(GefID.ToString)
                    Dim neueGefZeile As System.Data.DataRow
                    ' A Gefährdungen row is created only once per GefID, so later source rows for
                    ' the same GefID keep the first risk.
                    If IsNothing(Gefährdungen.DatenZeile(GefID.ToString)) Then
                        neueGefZeile = Gefährdungen.NeuerDatensatz
                        neueGefZeile.Item(StringTable.aya(4352)) = GefID
                        ' The code comes from source column StringTable.aya(4408) and the count
                        ' from StringTable.aya(4400).
                        neueGefZeile.Item(StringTable.aya(5456)) = RisikoUmrechnen(Integer.Parse(MnZeile.Item(StringTable.aya(4408)).ToString),
                                                                      Integer.Parse(MnZeile.Item(StringTable.aya(4400)).ToString))
                        If Not Gefährdungen.DatensatzEinfügen(neueGefZeile, Nothing, False) Then
                            Return False
                        Else
                            Dim Risikowert As Integer
                            ' The risk is read back from the inserted row. DBNull becomes -1,
                            ' which matches no case and leaves the Zeilen type as it is. Values 1
                            ' to 3 pick the three graded types, and both 0 and 4 pick
                            ' GefährdungNochNichtBewertet.
                            If neueGefZeile.Item(StringTable.aya(5456)) Is DBNull.Value Then
                                Risikowert = -1
                            Else
                                Risikowert = Integer.Parse(neueGefZeile.Item(StringTable.aya(5456)).ToString)
                            End If
                            Select Case Risikowert
                                Case 1
                                    GefZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungGering
                                Case 2
                                    GefZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungMittel
                                Case 3
                                    GefZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungGroß
                                Case 4
                                    GefZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungNochNichtBewertet
                                Case 0
                                    GefZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungNochNichtBewertet
                            End Select

                        End If
                    End If

                    ' The Zeilen row is written back for every processed source row, including
                    ' rows for which no new Gefährdungen row was made.
                    If Not ZeilenDaten.DatensatzAktualisieren(GefZeile, Nothing) Then
                        Return False
                    End If

                    Vorläufer1 = Integer.Parse(MassnID.Wert)
                    ' Cancellation is checked after each row, before progress is advanced.
                    If .WurdeAbgebrochen Then Return False
                    .ZusätzlicheArbeiten.Inkrementieren(1)

                Next
                Return True

            End With
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(4391))
        End Try

    End Function
    ''' <summary>
    ''' Runs in two phases. Phase one turns each source row of StringTable.aya(5674) into a
    ''' Maßnahmen row attached to its Zeilen row, and marks that row as ausgefüllteMaßnahme. Phase
    ''' two rereads the Maßnahmen rows and walks four parent links up from each one, marking its
    ''' Frage, Gefährdung, Faktor and Kategorie rows. A failed insert or update, a cancellation, or
    ''' a reported exception all yield False.
    ''' </summary>
    Private Shared Function MaßnahmenÜbernehmen() As Boolean
        Try
            With _AltDaten
                Dim Verbunden As Boolean = .QuellDatenbank.IstVerbunden
                If Not Verbunden Then
                    .QuellDatenbank.Verbinden(True)
                End If
                Dim Mn As New Basisklassen.DatenbankDaten(DbConstants.Stammzeile, DbConstants.DB, False)
                Mn.SetWhereBedingung(StringTable.aya(5846) & CStr(18), "")
                Dim Maßnahmen As New Basisklassen.DatenbankDaten(GefBUTabelle.Maßnahmen)
                Maßnahmen.BulkCopy = True
                Dim Lookups3 As New Basisklassen.LookupTabellen(StringTable.aya(5638), StringTable.aya(7834), .QuellDatenbank)
                Dim MnAuss As New Basisklassen.DatenbankDaten(StringTable.aya(5674), .QuellDatenbank, Lookups3.Liste, False)
                MnAuss.DatenLesen("", StringTable.aya(4427))
                Dim MassnID As New Basisklassen.DatenbankSpalte(StringTable.aya(5175), "", Data.DbType.VarNumeric)
                Dim Vorläufer1 As Integer = -1
                Dim GefährdungenSpalte As New Basisklassen.DatenbankSpalte(StringTable.aya(5507), "", Data.DbType.VarNumeric)
                Dim SpalteTrans As New Basisklassen.DatenbankSpalte(StringTable.aya(5167), "", Data.DbType.VarNumeric)
                Dim TransIDSpalte As New Basisklassen.DatenbankSpalte(StringTable.aya(6112), "", Data.DbType.VarNumeric)
                .ZusätzlicheArbeiten.AnzahlSchritte = MnAuss.AnzahlDatensätze
                .ZusätzlicheArbeiten.Beginnt()
                Dim neueMnZeile As System.Data.DataRow
                For Each AltZeile As System.Data.DataRow In MnAuss.DatenViewZeilen
                    MassnID.Wert = GefBuIds.Item(Integer.Parse(AltZeile.Item(StringTable.aya(5670)).ToString)).ToString
                    ' Uses the same per-assessment filter caching as GefährdungenÜbernehmen.
                    If Vorläufer1 <> Integer.Parse(MassnID.Wert) Then
                        ZeilenDaten.SetWhereBedingung(MassnID, "")
                    End If
                    Dim MnID As Integer

                    ' For the StringTable.aya(6035) kind the lookups are not wrapped in Try, so a
                    ' source id missing from MaßnahmeIds or a failed search ends the pass with
                    ' False. The other kind is skipped on any failure.
                    If AltZeile.Item(StringTable.aya(5872)).ToString = StringTable.aya(6035) Then
                        SpalteTrans.Wert = MaßnahmeIds.Item(Integer.Parse(AltZeile.Item(StringTable.aya(6112)).ToString)).ToString
                        MnID = Integer.Parse(ZeilenDaten.DatenZeileSuchen(SpalteTrans, "", False).Wert)
                    Else

                        TransIDSpalte.Wert = AltZeile.Item(StringTable.aya(6112)).ToString
                        Try
                            GefährdungenSpalte.Wert = MappingDaten.DatenWert2(TransIDSpalte, StringTable.aya(5507))
                            MnID = Integer.Parse(ZeilenDaten.DatenZeileSuchen(GefährdungenSpalte, "", False).Wert)
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If


                    Dim MnZeile As System.Data.DataRow = ZeilenDaten.DatenZeile(MnID.ToString)

                    neueMnZeile = Maßnahmen.NeuerDatensatz

                    ' The new row points to the Zeilen row through StringTable.aya(4352) and
                    ' copies four source columns, two of them under other names.
                    neueMnZeile.Item(StringTable.aya(4352)) = MnID
                    neueMnZeile.Item(StringTable.aya(6578)) = AltZeile.Item(StringTable.aya(6578))
                    neueMnZeile.Item(StringTable.aya(6655)) = AltZeile.Item(StringTable.aya(4462))
                    neueMnZeile.Item(StringTable.aya(4449)) = AltZeile.Item(StringTable.aya(4482))
                    ' These two copies are optional: if the conversion or assignment fails, the
                    ' column keeps its default and the row is still inserted.
                    Try
                        neueMnZeile.Item(StringTable.aya(6568)) = CStr(AltZeile.Item(StringTable.aya(4537)))
                    Catch ex As Exception

                    End Try
                    Try
                        neueMnZeile.Item(StringTable.aya(6617)) = AltZeile.Item(StringTable.aya(4533))
                    Catch ex As Exception

                    End Try
                    If Not Maßnahmen.DatensatzEinfügen(neueMnZeile, Nothing, False) Then
                        Return False
                    Else
                        MnZeile.Item(StringTable.aya(5598)) = ZeilenTyp.ausgefüllteMaßnahme
                        If Not ZeilenDaten.DatensatzAktualisieren(MnZeile, Nothing) Then
                            Return False
                        End If


                    End If
                    Vorläufer1 = Integer.Parse(MassnID.Wert)
                    If .WurdeAbgebrochen Then Return False

                    .ZusätzlicheArbeiten.Inkrementieren(1)
                Next
                ' BulkCopy is switched off and the table reread, so phase two iterates the
                ' Maßnahmen rows as they are now stored.
                Maßnahmen.BulkCopy = False
                Maßnahmen.DatenLesen("", "")
                ' Ends phase one's progress; phase two restarts it with one step per Maßnahmen
                ' row.
                .ZusätzlicheArbeiten.Inkrementieren(1)
                ' A separate accessor on the whole Zeilen table, not the filtered ZeilenDaten, so
                ' parent rows can be reached by id.
                Dim altG5 As New Basisklassen.DatenbankDaten(GefBUTabelle.Zeilen)
                .ZusätzlicheArbeiten.AnzahlSchritte = Maßnahmen.AnzahlDatensätze
                .ZusätzlicheArbeiten.Beginnt()
                For Each MnDatensatz As System.Data.DataRow In Maßnahmen.DatenZeilen

                    ' Each level's parent id is held in StringTable.aya(5579). Example: a measure
                    ' on Zeilen row 40 with parent chain 30, 20, 10, 5 marks rows 30, 20, 10 and
                    ' 5. A missing row at any level throws and ends the pass with False.
                    Dim ZeilenID As Integer = Integer.Parse(MnDatensatz.Item(StringTable.aya(4352)).ToString)
                    Dim FrageID As Integer = Integer.Parse(altG5.Zeile(ZeilenID).Item(StringTable.aya(5579)).ToString)
                    Dim FrageZeile As System.Data.DataRow = altG5.Zeile(FrageID)
                    Dim GefährdungID As Integer = Integer.Parse(altG5.Zeile(FrageID).Item(StringTable.aya(5579)).ToString)
                    Dim GefährdungZeile As System.Data.DataRow = altG5.Zeile(GefährdungID)
                    Dim FaktorID As Integer = Integer.Parse(altG5.Zeile(GefährdungID).Item(StringTable.aya(5579)).ToString)
                    Dim FaktorZeile As System.Data.DataRow = altG5.Zeile(FaktorID)
                    Dim KategorieID As Integer = Integer.Parse(altG5.Zeile(FaktorID).Item(StringTable.aya(5579)).ToString)
                    Dim KategorieZeile As System.Data.DataRow = altG5.Zeile(KategorieID)

                    FrageZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GewählteFrage
                    altG5.DatensatzAktualisieren(FrageZeile, Nothing)
                    Dim Typwert As Integer
                    ' The Gefährdung type is switched by its current value: 10 or 14 to the Gering
                    ' variant, 9 or 13 to Mittel, 8 or 12 to Groß, 11 or 15 to NochNichtBewertet,
                    ' and 6 or 7 to GefährdungMitMaßnahmen. DBNull becomes -1 and, like any other
                    ' value, leaves the type unchanged; the row is written back either way.
                    If GefährdungZeile.Item(StringTable.aya(5598)) Is DBNull.Value Then
                        Typwert = -1
                    Else
                        Typwert = Integer.Parse(GefährdungZeile.Item(StringTable.aya(5598)).ToString)
                    End If
                    Select Case Typwert
                        Case 10, 14
                            GefährdungZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungGeringMitMaßnahmen
                        Case 9, 13
                            GefährdungZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungMittelMitMaßnahmen
                        Case 8, 12
                            GefährdungZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungGroßMitMaßnahmen
                        Case 11, 15
                            GefährdungZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                        Case 6, 7
                            GefährdungZeile.Item(StringTable.aya(5598)) = ZeilenTyp.GefährdungMitMaßnahmen
                    End Select
                    altG5.DatensatzAktualisieren(GefährdungZeile, Nothing)
                    FaktorZeile.Item(StringTable.aya(5598)) = ZeilenTyp.gewählterGefährdungsfaktor
                    altG5.DatensatzAktualisieren(FaktorZeile, Nothing)
                    KategorieZeile.Item(StringTable.aya(5598)) = ZeilenTyp.gewählteKategorie
                    altG5.DatensatzAktualisieren(KategorieZeile, Nothing)

                    If .WurdeAbgebrochen Then Return False

                    .ZusätzlicheArbeiten.Inkrementieren(1)

                Next

            End With
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(4513))
        End Try

    End Function
    ''' <summary>
    ''' Creates RgwLinkAnwMaßnahme rows from two source tables, reusing one TabellenZeile built from
    ''' QLookup and Regelwerk whose Wert values are set before each insert. The first loop resolves
    ''' each reference through RLink, inserts only on a match, and ignores errors. The second loop
    ''' takes the value from MappingDaten2 by id and inserts without a guard, so a failure there
    ''' ends the pass with False.
    ''' </summary>
    Private Shared Function RegelwerkVerweiseÜbernehmen() As Boolean
        Try
            Dim QLookup As New Basisklassen.DatenbankSpalte(StringTable.aya(5507), "", Data.DbType.String)
            Dim Regelwerk As New Basisklassen.DatenbankSpalte(StringTable.aya(4564), "", Data.DbType.String)
            Dim Zeilendef As Basisklassen.TabellenZeile
            Zeilendef = New Basisklassen.TabellenZeile(QLookup, Regelwerk)
            Dim rgwFund As Basisklassen.DatenbankSpalte
            Dim rgwID As New Basisklassen.DatenbankSpalte(StringTable.aya(4559), "", Data.DbType.String)
            Dim rgwAlt As New Basisklassen.DatenbankSpalte(StringTable.aya(4545), "", Data.DbType.String)
            Dim GefährdungenLinkTab As New Basisklassen.DatenbankDaten(GefBUTabelle.RgwLinkAnwMaßnahme)
            Dim RLink As New Basisklassen.DatenbankDaten(DbConstants.RegelwerkLink, DbConstants.DB, False)
            Dim Lookup3 As New Basisklassen.LookupTable(_AltDaten.QuellDatenbank, DbConstants.Alt.Maßnahmen, StringTable.aya(4601))
            Dim GMAufteten As New Basisklassen.DatenbankDaten(DbConstants.Alt.ZugeordneteGelbeMappeVerweise, _AltDaten.QuellDatenbank, Lookup3, False)
            Dim RgwAltTexte As New Basisklassen.DatenbankDaten(DbConstants.Alt.ZugeordneteRegelwerksVerweise, _AltDaten.QuellDatenbank, Lookup3, False)
            MappingDaten2 = New Basisklassen.DatenbankDaten(DbConstants.AltDatenMapping2, DbConstants.DB, False)
            ' RLink is filtered once before the first loop, and DatenZeileSuchen then searches
            ' within that filter on rgwAlt's column.
            RLink.SetWhereBedingung(StringTable.aya(4593), "")

            For Each GMzeile As System.Data.DataRow In GMAufteten.DatenViewZeilen
                ' QLookup holds the new measure id from MaßnahmeIds; a source id missing there
                ' throws and ends the pass with False.
                QLookup.Wert = MaßnahmeIds.Item(Integer.Parse(GMzeile.Item(StringTable.aya(4601)).ToString)).ToString
                rgwAlt.Wert = GMzeile.Item(StringTable.aya(4589)).ToString
                Try
                    rgwFund = RLink.DatenZeileSuchen(rgwAlt, "", False)
                    If Not IsNothing(rgwFund) Then
                        Regelwerk.Wert = rgwFund.Wert
                        ' DatensatzEinfügen takes the shared Zeilendef, so QLookup and Regelwerk
                        ' must both be set before this call.
                        GefährdungenLinkTab.DatensatzEinfügen(Zeilendef)
                    End If
                Catch ex As Exception

                End Try


            Next

            RLink.SetWhereBedingung(StringTable.aya(4122), "")


            For Each regelwerkcode As System.Data.DataRow In RgwAltTexte.DatenViewZeilen

                rgwID.Wert = regelwerkcode.Item(StringTable.aya(4119)).ToString
                QLookup.Wert = MaßnahmeIds.Item(Integer.Parse(regelwerkcode.Item(StringTable.aya(4601)).ToString)).ToString

                ' MappingDaten2 is indexed by the parsed id from StringTable.aya(4119), and its
                ' StringTable.aya(4564) value becomes the link target.
                Regelwerk.Wert = MappingDaten2.Zeile(Integer.Parse(rgwID.Wert)).Item(StringTable.aya(4564)).ToString

                GefährdungenLinkTab.DatensatzEinfügen(Zeilendef)
            Next
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(4110))
        End Try
    End Function
    ''' <summary>
    ''' Last step of the chain; it returns True, so ZusätzlicheArbeitenDurchführen succeeds once the
    ''' earlier passes have.
    ''' </summary>
    Private Shared Function AbschlussArbeiten() As Boolean
        Try


            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, StringTable.aya(5200), StringTable.aya(4145))
        End Try
    End Function
End Class
