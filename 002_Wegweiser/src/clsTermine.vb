' Collects the dated entries of one chosen category for the period set at construction, and fills
' a dictionary of InhaltinTermin keyed by record id. TermineHolen creates or clears the caller's
' dictionary, checks the access right for the category, and hands it to one private loader. Each
' loader builds a request string from looked-up fragments and the period's formatted text, runs it
' through DBDaten.HoleDaten, and turns each returned row into an entry with dates, text, category,
' status, assignment and flags. Several loaders merge a second result into the first through a
' primary key and mark the merged ids so their entries get bMitBild. The period is shared by all
' loaders: as text for the requests and as Date for the in-memory range checks. Each loader
' catches its own exceptions and reports them through clsJvErr.jvErr, so entries added before a
' failure stay in the dictionary.
Imports lorreVel

Public Class clsTermine
    ''' <summary>
    ''' Text forms of the period, produced by DocumentTools.FormatDateTime and concatenated directly
    ''' into the request strings of every loader; the initial empty values are always overwritten by
    ''' the constructor before any loader can run.
    ''' </summary>
    Dim _anfangText As String = ""
    Dim _endeText As String = ""
    ''' <summary>
    ''' Date forms of the same period; only HoleEignungVorsorge and HoleSigePlaene read them,
    ''' because those two check the range in memory after loading instead of inside the request
    ''' string.
    ''' </summary>
    Dim _anfang As Date
    Dim _ende As Date
    ''' <summary>
    ''' Stores each bound twice, once as formatted text and once as Date, so the request-based
    ''' loaders and the in-memory range checks work on the same period; the start cannot be changed
    ''' afterwards.
    ''' </summary>
    Public Sub New(Anfang As Date, Ende As Date)
        _anfangText = DocumentTools.FormatDateTime(Anfang)
        _endeText = DocumentTools.FormatDateTime(Ende)
        _anfang = Anfang
        _ende = Ende
    End Sub
    ''' <summary>
    ''' Replaces only the end of the period and refreshes its text form in the same step, so both
    ''' representations stay in step for the next TermineHolen call.
    ''' </summary>
    Public WriteOnly Property NeuesEnde As Date
        Set(value As Date)
            _ende = value
            _endeText = DocumentTools.FormatDateTime(_ende)
        End Set
    End Property
    ''' <summary>
    ''' Single public entry point: KatArt picks exactly one loader; bAnfang selects whether the
    ''' start or the end date column is filtered; bWieder enables the extra merged queries in some
    ''' loaders; bFuertag is forwarded only to HoleEignungVorsorge.
    ''' </summary>
    Sub TermineHolen(KatArt As TerminArt, ByRef LiTermine As Dictionary(Of Integer, InhaltinTermin), bWieder As Boolean, bAnfang As Boolean, Optional bFuertag As Boolean = False)
        ' LiTermine is ByRef, so a Nothing from the caller is replaced by a new dictionary, and an
        ' existing one is emptied; either way the caller sees only this call's entries.
        If LiTermine Is Nothing Then
            LiTermine = New Dictionary(Of Integer, InhaltinTermin)
        Else
            LiTermine.Clear()
        End If
        ' A KatArt value without a Case here leaves the dictionary empty without an error.
        Select Case KatArt
            Case TerminArt.Arbeitsmittel
                ' Thirteen categories are loaded only when GetAccessRight returns more than zero
                ' for their looked-up key; a result of zero or less leaves the dictionary empty.
                If GetAccessRight(LookupString(32602)) > 0 Then HoleArbeitsmittel(LiTermine, bAnfang, bWieder)
            Case TerminArt.Baustelle
                ' Baustelle and Objekt share one loader; the integer 1 or 2 selects the request
                ' suffix, the category text and the TerminArt value written to each entry.
                If GetAccessRight(LookupString(31934)) > 0 Then HoleBaustelleObjekt(LiTermine, 1, bAnfang)
            Case TerminArt.Eignu
                ' Eignu and Vorsorge share HoleEignungVorsorge; Artvg 0 gives Eignu entries and
                ' Artvg 1 gives Vorsorge entries.
                If GetAccessRight(LookupString(52270)) > 0 Then HoleEignungVorsorge(LiTermine, bAnfang, 0, bWieder, bFuertag)
            Case TerminArt.PersSicherArb
                If GetAccessRight(LookupString(25064)) > 0 Then HolePersSicherArb(LiTermine, bAnfang, bWieder)
            Case TerminArt.Qualifikation
                If GetAccessRight(LookupString(32161)) > 0 Then HoleQualifikationen(LiTermine, bAnfang, bWieder)
            Case TerminArt.Schulung
                If GetAccessRight(LookupString(32231)) > 0 Then HoleSchulungen(LiTermine, bAnfang)
            Case TerminArt.MobVorgang
                ' MobVorgang, Dokumente and Ams are loaded without a category-level access check;
                ' Dokumente checks rights per row instead.
                HoleMobVorgaenge(LiTermine)
            Case TerminArt.Objekt
                If GetAccessRight(LookupString(31837)) > 0 Then HoleBaustelleObjekt(LiTermine, 2, bAnfang)
            Case TerminArt.Unterweisung
                If GetAccessRight(LookupString(27241)) > 0 Then HoleUnterweisungen(LiTermine, bAnfang)
            Case TerminArt.UnterwNachweis
                If GetAccessRight(LookupString(24949)) > 0 Then HoleUnterwNachweise(LiTermine, bAnfang, bWieder)
            Case TerminArt.Vorsorge
                If GetAccessRight(LookupString(25080)) > 0 Then HoleEignungVorsorge(LiTermine, bAnfang, 1, bWieder, bFuertag)
            Case TerminArt.SigeClassic
                ' The three Sige variants share HoleSigePlaene, and Quelle 0, 1 or 2 selects both
                ' the request and the duration routine.
                If GetAccessRight(LookupString(78777)) > 0 Then HoleSigePlaene(LiTermine, bAnfang, 0)
            Case TerminArt.SigeAlter
                If GetAccessRight(LookupString(78760)) > 0 Then HoleSigePlaene(LiTermine, bAnfang, 1)
            Case TerminArt.SigeClassic20
                If GetAccessRight(LookupString(26747)) > 0 Then HoleSigePlaene(LiTermine, bAnfang, 2)
            Case TerminArt.Dokumente
                HoleDokumente(LiTermine, bAnfang)
            Case TerminArt.Ams
                HoleAms(LiTermine, bAnfang)
        End Select
    End Sub
    ''' <summary>
    ''' Loads Baustelle entries when Baustops is 1 and Objekt entries for any other value. Each row
    ''' becomes one entry, keyed by the looked-up id column, and is added only if GetLinkedText
    ''' reports a positive access value for it.
    ''' </summary>
    Private Sub HoleBaustelleObjekt(LiTermine As Dictionary(Of Integer, InhaltinTermin), Baustops As Integer, bAnfang As Boolean)
        Try
            Dim adb As New DBDaten(FDB)
            Dim dbst As String = LookupString(33897)
            Dim dbende As String = LookupString(43860)
            Dim zuord As String = LookupString(78720)
            ' bAnfang decides which date column is compared against the period; the column name is
            ' spliced twice into the filter before the period text.
            If bAnfang = False Then dbst = LookupString(33862)
            Dim sWhere As String = LookupString(78837) & dbst & LookupString(78847)
            sWhere &= dbst & LookupString(78817) & _anfangText & LookupString(2337) & _endeText
            If bAnfang = False Then dbst = LookupString(33862) Else dbst = LookupString(33897)
            ' The suffix for Baustops 1 is appended as is; otherwise a different suffix is used
            ' and the category text in zuord is switched as well.
            If Baustops = 1 Then
                sWhere &= LookupString(85935)
            Else
                sWhere &= LookupString(78807)
                zuord = LookupString(78810)
            End If
            ' The base request from LookupString(78786) is prefixed to the filter; True and False
            ' are passed through to HoleDaten unchanged in every loader.
            adb.HoleDaten(LookupString(78786) & sWhere, True, False)
            For Each dRow As DataRow In adb.Tabelle.Rows
                Dim art As New InhaltinTermin
                art.Status = ""
                art.Inhalt = dRow(dbende).ToString
                ' The entry key is used as the dictionary key, so two rows with the same value
                ' make Dictionary.Add throw; the Catch then ends the whole loader with the earlier
                ' rows kept.
                art.Key = CInt(dRow(LookupString(78626)))
                If Baustops = 1 Then
                    art.Art = TerminArt.Baustelle
                    art.Kategorie = zuord
                Else
                    art.Art = TerminArt.Objekt
                    art.Kategorie = zuord
                End If
                ' Null start or end columns become empty strings; otherwise only the short date
                ' part is kept, and any time of day is dropped.
                If dRow(LookupString(33897)) Is DBNull.Value Then
                    art.Startdatum = ""
                Else
                    art.Startdatum = CDate(dRow(LookupString(33897))).ToShortDateString
                End If
                If dRow(LookupString(33862)) Is DBNull.Value Then
                    art.Enddatum = ""
                Else
                    art.Enddatum = CDate(dRow(LookupString(33862))).ToShortDateString
                End If
                art.IstAktiv = True
                art.IstAktiv2 = True
                art.bFertig = False
                art.bMitBild = False
                ' GetLinkedText receives the id from the first column and fills untw; the entry is
                ' added only when untw ends up above zero.
                Dim untw As Integer
                art.Zugeordnet = GetLinkedText(CInt(dRow(0).ToString), untw)
                ' untw = 1 adds the suffix from LookupString(78636) to the assignment text; higher
                ' values add the entry unchanged.
                If untw > 0 Then
                    If untw = 1 Then art.Zugeordnet = art.Zugeordnet & LookupString(78636)
                    If untw > 0 Then LiTermine.Add(art.Key, art)
                End If
            Next
        Catch ex As Exception
            ' Any failure, including a bad CInt or CDate conversion, stops the loop here; entries
            ' already added stay in the caller's dictionary.
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Ams entries with the same filter shape as HoleBaustelleObjekt; bAnfang switches
    ''' between the two date columns 78622 and 78606, and GetLinkedText gates each row.
    ''' </summary>
    Private Sub HoleAms(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Try
            Dim idte As New DBDaten(FDB)
            Dim dbst As String = LookupString(78622)
            Dim aksp As String = LookupString(78598)
            Dim strSpeichTab As String = ""
            If bAnfang = False Then
                dbst = LookupString(78606)
            End If
            Dim sWhere As String = LookupString(78837) & dbst & LookupString(78847)
            sWhere &= dbst & LookupString(78817) & _anfangText & LookupString(2337) & _endeText
            idte.HoleDaten(LookupString(78707) & sWhere, True, False)
            For Each dRow As DataRow In idte.Tabelle.Rows
                Dim art As New InhaltinTermin
                art.Status = ""
                art.Inhalt = dRow(aksp).ToString
                art.Key = CInt(dRow(LookupString(78675)))
                art.Key2 = CInt(dRow(LookupString(78680)))
                art.Art = TerminArt.Ams
                ' The category text embeds Key2 between two looked-up fragments, so entries of
                ' different Key2 values show different categories.
                art.Kategorie = LookupString(78658) & art.Key2 & LookupString(78000)
                If dRow(LookupString(78622)) Is DBNull.Value Then
                    art.Startdatum = ""
                Else
                    art.Startdatum = CDate(dRow(LookupString(78622))).ToShortDateString
                End If
                If dRow(LookupString(78606)) Is DBNull.Value Then
                    art.Enddatum = ""
                Else
                    art.Enddatum = CDate(dRow(LookupString(78606))).ToShortDateString
                End If
                art.IstAktiv = True
                art.IstAktiv2 = True
                art.bFertig = False
                art.bMitBild = False
                Dim untw As Integer
                art.Zugeordnet = GetLinkedText(CInt(dRow(0).ToString), untw)
                If untw > 0 Then
                    If untw = 1 Then art.Zugeordnet = art.Zugeordnet & LookupString(78636)
                    If untw > 0 Then LiTermine.Add(art.Key, art)
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' DatabaseUpdater.CaseModeAm selects the loader. The Neu variant receives bAnfang, while the
    ''' Pruefungen variant receives the caller's bWieder in its parameter named bAnfang.
    ''' </summary>
    Private Sub HoleArbeitsmittel(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean, bWieder As Boolean)
        Select Case DatabaseUpdater.CaseModeAm
            Case LookupString(23764)
                HoleArbeitsmittelNeu(LiTermine, bAnfang)
            Case Else
                HoleArbeitsmittelPruefungen(LiTermine, bWieder)
        End Select
    End Sub
    ''' <summary>
    ''' Loads Arbeitsmittel inspections. The parameter bAnfang carries the caller's bWieder here and
    ''' controls both an extra filter suffix and a second query whose rows are merged in. Merged ids
    ''' set bMitBild on their entries.
    ''' </summary>
    Private Sub HoleArbeitsmittelPruefungen(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbBtu As New DBDaten(FDB)
        Dim dbAvsw As New DBDaten(FDB)
        Dim dbst As String = LookupString(77992)
        Dim dbende As String = LookupString(77981)
        Dim art As String = LookupString(3309)
        Dim sWhereA As String = ""
        Dim sWhere As String
        Dim idli As New List(Of Integer)
        Try
            sWhere = LookupString(77959)
            sWhereA = LookupString(77895) & dbst & LookupString(77903)
            ' The filter repeats the start-column name and places both period texts between
            ' looked-up fragments, closing with LookupString(78243).
            sWhereA &= dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText & LookupString(78243)
            ' When the flag is set, one more looked-up condition is appended before the closing
            ' fragment.
            If bAnfang Then sWhereA &= LookupString(78222)
            sWhere &= sWhereA & LookupString(78316)
            dbBtu.HoleDaten(sWhere, True, False)
            Dim eintrag As InhaltinTermin
            ' Keying the loaded table by column 1092 is what makes Rows.Contains below look up
            ' rows by that id.
            Dim primkey(0 To 1) As DataColumn
            primkey.SetValue(dbBtu.Tabelle.Columns(LookupString(1092)), 0)
            dbBtu.Tabelle.PrimaryKey = primkey
            If dbBtu.AnzahlZeilen > 0 Then
                ' The second query is built only when the flag is set and uses only the end text,
                ' with column 79491 as the compared column.
                If bAnfang Then
                    sWhere = LookupString(78275)
                    dbst = LookupString(79491)
                    sWhereA = LookupString(77895) & dbst & LookupString(77903)
                    sWhereA &= dbst & LookupString(79603) & _endeText
                    sWhere &= sWhereA & LookupString(79613)
                    dbAvsw.HoleDaten(sWhere, True, False)
                End If
                If dbAvsw.AnzahlZeilen > 0 Then
                    For Each neuzla As DataRow In dbAvsw.Tabelle.Rows
                        ' A row from the second result is copied column by column at the same
                        ' index, so the merge needs that result to have at least as many columns,
                        ' in the same order, as the first; rows whose id already exists are not
                        ' duplicated.
                        If dbBtu.Tabelle.Rows.Contains(neuzla(LookupString(1092))) = False Then
                            Dim drt As DataRow = dbBtu.Tabelle.NewRow
                            For hg = 0 To dbBtu.Tabelle.Columns.Count - 1
                                drt(hg) = neuzla(hg)
                            Next
                            dbBtu.Tabelle.Rows.Add(drt)
                        End If
                        ' Every id from the second result is recorded, whether or not it was
                        ' already present, so existing rows can also get bMitBild.
                        idli.Add(CInt(neuzla(LookupString(1092)).ToString))
                    Next
                End If
                For Each dRow As DataRow In dbBtu.Tabelle.Rows
                    eintrag = New InhaltinTermin

                    ' An empty start column leaves Startdatum unset, and a message box appears
                    ' only when a debugger is attached; otherwise CDate converts the value and
                    ' only the short date is kept.
                    If dRow(LookupString(77992)).ToString = "" Then
                        If Debugger.IsAttached Then MsgBox(LookupString(79409))
                    Else
                        eintrag.Startdatum = CDate(dRow(LookupString(77992))).ToShortDateString
                    End If
                    eintrag.Enddatum = ""
                    eintrag.Status = ""
                    ' Key comes from column 1092 and Key2 from column 79416; CInt on an empty or
                    ' non-numeric value throws and ends the loader through the Catch.
                    eintrag.Key = CInt(dRow(LookupString(1092)).ToString)
                    eintrag.Key2 = CInt(dRow(LookupString(79416)).ToString)
                    eintrag.Inhalt = dRow(LookupString(77981)).ToString
                    ' Up to three optional columns are appended to Inhalt, each behind its own
                    ' looked-up separator, and null columns are skipped.
                    If dRow(LookupString(79404)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79391) & dRow(LookupString(79404)).ToString
                    End If
                    If dRow(LookupString(79364)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79370) & dRow(LookupString(79364)).ToString
                    End If
                    If dRow(LookupString(79486)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79456) & dRow(LookupString(79486)).ToString
                    End If
                    eintrag.bFertig = False
                    ' A value of 1 in column 79443 marks the entry finished and chooses status
                    ' 79428. Any other value, or null, chooses status 79436.
                    If dRow(LookupString(79443)) IsNot DBNull.Value Then
                        If CInt(dRow(LookupString(79443)).ToString) = 1 Then eintrag.bFertig = True
                    End If
                    eintrag.Kategorie = art
                    eintrag.Art = TerminArt.Arbeitsmittel
                    If dRow(LookupString(79443)) IsNot DBNull.Value Then
                        If CInt(dRow(LookupString(79443)).ToString) = 1 Then eintrag.Status = LookupString(79428) Else eintrag.Status = LookupString(79436)
                    Else
                        eintrag.Status = LookupString(79436)
                    End If
                    ' bMitBild compares column 79798 with the ids collected from the merged
                    ' result, which were read from column 1092.
                    If idli.Contains(CInt(dRow(LookupString(79798)).ToString)) Then
                        eintrag.bMitBild = True
                    Else
                        eintrag.bMitBild = False
                    End If

                    eintrag.IstAktiv = True
                    eintrag.IstAktiv2 = True
                    Dim untw As Integer
                    ' JoinNodeNames builds the assignment from column 49221 and fills untw; only
                    ' untw above zero adds the entry, and untw = 1 also appends the suffix.
                    eintrag.Zugeordnet = JoinNodeNames(CInt(dRow(LookupString(49221)).ToString), untw)
                    If untw > 0 Then
                        If untw = 1 Then eintrag.Zugeordnet = eintrag.Zugeordnet & LookupString(78636)
                        If untw > 0 Then LiTermine.Add(eintrag.Key, eintrag)
                    End If
                Next
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Arbeitsmittel entries in the Neu mode: one query, with no merge, where bAnfang picks
    ''' column 15960 or 2214 for the period filter. Rows are then converted much like the Pruefungen
    ''' variant, but with different columns.
    ''' </summary>
    Private Sub HoleArbeitsmittelNeu(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbBtu As New DBDaten(FDB)
        Dim dbAvsw As New DBDaten(FDB)
        Dim dbst As String = LookupString(2131)
        Dim dbende As String = LookupString(77981)
        Dim art As String = LookupString(3309)
        Dim sWhereA As String = ""
        Dim sWhere As String
        Dim idli As New List(Of Integer)
        Try
            sWhere = LookupString(79804)
            ' The initial value of dbst is always replaced here, so only the two columns chosen by
            ' bAnfang reach the filter.
            If bAnfang Then dbst = LookupString(15960) Else dbst = LookupString(2214)
            sWhereA = LookupString(77895) & dbst & LookupString(77903) & dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText & LookupString(79085)
            sWhere &= sWhereA & LookupString(78316)
            dbBtu.HoleDaten(sWhere, True, False)
            Dim primkey(0 To 1) As DataColumn
            ' The table is keyed by column 227 although no merge follows in this method.
            primkey.SetValue(dbBtu.Tabelle.Columns(LookupString(227)), 0)
            dbBtu.Tabelle.PrimaryKey = primkey
            If dbBtu.AnzahlZeilen > 0 Then
                For Each dRow As DataRow In dbBtu.Tabelle.Rows
                    Dim eintrag As New InhaltinTermin
                    If dRow(LookupString(15960)) Is DBNull.Value Then
                        eintrag.Startdatum = ""
                    Else
                        eintrag.Startdatum = CDate(dRow(LookupString(15960))).ToShortDateString
                    End If
                    If dRow(LookupString(2214)) Is DBNull.Value Then
                        eintrag.Enddatum = ""
                    Else
                        eintrag.Enddatum = CDate(dRow(LookupString(2214))).ToShortDateString
                    End If
                    eintrag.Status = ""
                    eintrag.Key = CInt(dRow(LookupString(227)).ToString)
                    eintrag.Key2 = CInt(dRow(LookupString(79416)).ToString)
                    eintrag.Inhalt = dRow(LookupString(77981)).ToString
                    If dRow(LookupString(79404)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79391) & dRow(LookupString(79404)).ToString
                    End If
                    If dRow(LookupString(2192)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79370) & dRow(LookupString(2192)).ToString
                    End If
                    If dRow(LookupString(78898)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79456) & dRow(LookupString(78898)).ToString
                    End If
                    eintrag.bFertig = False
                    ' bFertig needs column 78887 to be non-null and the boolean column 2334 to be
                    ' False; a null in column 2334 would make CBool throw.
                    If dRow(LookupString(78887)) IsNot DBNull.Value Then
                        If CBool(dRow(LookupString(2334))) = False Then eintrag.bFertig = True
                    End If
                    eintrag.Kategorie = art
                    eintrag.Art = TerminArt.Arbeitsmittel
                    ' Status is set only when the end column is null: column 15127 True gives 3710
                    ' and False gives 78893. Rows with an end date keep the empty Status.
                    If dRow(LookupString(2214)) Is DBNull.Value Then
                        If CBool(dRow(LookupString(15127))) Then eintrag.Status = LookupString(3710) Else eintrag.Status = LookupString(78893)
                    End If
                    eintrag.bMitBild = False

                    eintrag.IstAktiv = True
                    eintrag.IstAktiv2 = True
                    Dim untw As Integer
                    ' Unlike the Pruefungen variant, the node id passed to JoinNodeNames here is
                    ' the Key2 column 79416.
                    eintrag.Zugeordnet = JoinNodeNames(CInt(dRow(LookupString(79416)).ToString), untw)
                    If untw > 0 Then
                        If untw = 1 Then eintrag.Zugeordnet = eintrag.Zugeordnet & LookupString(78636)
                        If untw > 0 Then LiTermine.Add(eintrag.Key, eintrag)
                    End If
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Same dispatch as HoleArbeitsmittel, but driven by DatabaseUpdater.CaseModePsa; the
    ''' Pruefungen path again receives bWieder in its bAnfang parameter.
    ''' </summary>
    Private Sub HolePersSicherArb(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean, bWieder As Boolean)
        Select Case DatabaseUpdater.CaseModePsa
            Case LookupString(23764)
                HolePersSicherArbNeu(LiTermine, bAnfang)
            Case Else
                HolePersSicherArbPruefungen(LiTermine, bWieder)
        End Select
    End Sub
    ''' <summary>
    ''' PersSicherArb counterpart of HoleArbeitsmittelNeu, with its own request fragments and
    ''' columns (80626 for Key2 and the node id, 80634 and 80620 for appended text); the status and
    ''' finished rules are the same.
    ''' </summary>
    Private Sub HolePersSicherArbNeu(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbBtu As New DBDaten(FDB)
        Dim dbAvsw As New DBDaten(FDB)
        Dim dbst As String = LookupString(2131)
        Dim dbende As String = LookupString(78865)
        Dim art As String = LookupString(14166)
        Dim sWhereA As String = ""
        Dim sWhere As String
        Dim idli As New List(Of Integer)
        Try
            sWhere = LookupString(78874)
            If bAnfang Then dbst = LookupString(15960) Else dbst = LookupString(2214)
            sWhereA = LookupString(77895) & dbst & LookupString(77903) & dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText & LookupString(80564)
            sWhere &= sWhereA & LookupString(80528)
            dbBtu.HoleDaten(sWhere, True, False)
            Dim primkey(0 To 1) As DataColumn
            primkey.SetValue(dbBtu.Tabelle.Columns(LookupString(227)), 0)
            dbBtu.Tabelle.PrimaryKey = primkey
            If dbBtu.AnzahlZeilen > 0 Then
                For Each dRow As DataRow In dbBtu.Tabelle.Rows
                    Dim eintrag As New InhaltinTermin
                    If dRow(LookupString(15960)) Is DBNull.Value Then
                        eintrag.Startdatum = ""
                    Else
                        eintrag.Startdatum = CDate(dRow(LookupString(15960))).ToShortDateString
                    End If
                    If dRow(LookupString(2214)) Is DBNull.Value Then
                        eintrag.Enddatum = ""
                    Else
                        eintrag.Enddatum = CDate(dRow(LookupString(2214))).ToShortDateString
                    End If
                    eintrag.Status = ""
                    eintrag.Key = CInt(dRow(LookupString(227)).ToString)
                    eintrag.Key2 = CInt(dRow(LookupString(80626)).ToString)
                    eintrag.Inhalt = dRow(LookupString(78865)).ToString
                    If dRow(LookupString(80634)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79391) & dRow(LookupString(80634)).ToString
                    End If
                    If dRow(LookupString(2192)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79370) & dRow(LookupString(2192)).ToString
                    End If
                    If dRow(LookupString(80620)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79456) & dRow(LookupString(80620)).ToString
                    End If
                    eintrag.bFertig = False
                    If dRow(LookupString(78887)) IsNot DBNull.Value Then
                        If CBool(dRow(LookupString(2334))) = False Then eintrag.bFertig = True
                    End If
                    eintrag.Kategorie = art
                    eintrag.Art = TerminArt.PersSicherArb
                    If dRow(LookupString(2214)) Is DBNull.Value Then
                        If CBool(dRow(LookupString(15127))) Then eintrag.Status = LookupString(3710) Else eintrag.Status = LookupString(78893)
                    End If
                    eintrag.bMitBild = False

                    eintrag.IstAktiv = True
                    eintrag.IstAktiv2 = True
                    Dim untw As Integer
                    eintrag.Zugeordnet = JoinNodeNames(CInt(dRow(LookupString(80626)).ToString), untw)
                    If untw > 0 Then
                        If untw = 1 Then eintrag.Zugeordnet = eintrag.Zugeordnet & LookupString(78636)
                        If untw > 0 Then LiTermine.Add(eintrag.Key, eintrag)
                    End If
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' PersSicherArb counterpart of HoleArbeitsmittelPruefungen, including the optional merged
    ''' second query. It differs in that entries are never gated by an access value and IstAktiv
    ''' comes from column 54457.
    ''' </summary>
    Private Sub HolePersSicherArbPruefungen(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbBtu As New DBDaten(FDB)
        Dim dbst As String = LookupString(77992)
        Dim dbende As String = LookupString(78865)
        Dim art As String = LookupString(14166)
        Dim sWhereA As String = ""
        Dim dbut As New DBDaten(FDB)
        Dim sWhere As String
        Dim idli As New List(Of Integer)
        Try
            sWhere = LookupString(80592)
            sWhereA = LookupString(77895) & dbst & LookupString(77903)
            sWhereA &= dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText & LookupString(80784)
            If bAnfang Then sWhereA &= LookupString(78222)
            sWhere &= sWhereA & LookupString(80528)
            dbBtu.HoleDaten(sWhere, True, False)
            Dim primkey(0 To 1) As DataColumn
            primkey.SetValue(dbBtu.Tabelle.Columns(LookupString(1092)), 0)
            dbBtu.Tabelle.PrimaryKey = primkey
            If dbBtu.AnzahlZeilen > 0 Then
                ' The merge query runs only when the flag is set; its rows are copied by column
                ' index into the first table, so both results need matching column layouts.
                If bAnfang Then
                    sWhere = LookupString(80890)
                    dbst = LookupString(79491)
                    sWhereA = LookupString(77895) & dbst & LookupString(77903)
                    sWhereA &= dbst & LookupString(79603) & _endeText
                    sWhere &= sWhereA & LookupString(80061)
                    dbut.HoleDaten(sWhere, True, False)
                End If
                If dbut.AnzahlZeilen > 0 Then
                    For Each unzla As DataRow In dbut.Tabelle.Rows
                        If dbBtu.Tabelle.Rows.Contains(unzla(LookupString(1092))) = False Then
                            Dim drt As DataRow = dbBtu.Tabelle.NewRow
                            For hg = 0 To dbBtu.Tabelle.Columns.Count - 1
                                drt(hg) = unzla(hg)
                            Next
                            dbBtu.Tabelle.Rows.Add(drt)
                        End If
                        idli.Add(CInt(unzla(LookupString(1092)).ToString))
                    Next
                End If

                For Each dRow As DataRow In dbBtu.Tabelle.Rows
                    Dim eintrag As New InhaltinTermin
                    ' There is no null check here, so a null in column 77992 makes CDate throw and
                    ' the Catch ends the loader.
                    eintrag.Startdatum = CDate(dRow(LookupString(77992))).ToShortDateString
                    eintrag.Enddatum = ""
                    eintrag.Status = ""
                    eintrag.Key = CInt(dRow(LookupString(1092)).ToString)
                    eintrag.Key2 = CInt(dRow(LookupString(49557)).ToString)
                    eintrag.Inhalt = dRow(LookupString(78865)).ToString
                    If dRow(LookupString(80123)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79391) & dRow(LookupString(80123)).ToString
                    End If
                    If dRow(LookupString(79364)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79370) & dRow(LookupString(79364)).ToString
                    End If
                    If dRow(LookupString(79486)) IsNot DBNull.Value Then
                        eintrag.Inhalt = eintrag.Inhalt & LookupString(79456) & dRow(LookupString(79486)).ToString
                    End If
                    eintrag.bFertig = False
                    If dRow(LookupString(79443)) IsNot DBNull.Value Then
                        If CInt(dRow(LookupString(79443)).ToString) = 1 Then eintrag.bFertig = True
                    End If
                    eintrag.Kategorie = art
                    eintrag.Art = TerminArt.PersSicherArb
                    If dRow(LookupString(79443)) IsNot DBNull.Value Then
                        If CInt(dRow(LookupString(79443)).ToString) = 1 Then eintrag.Status = LookupString(79428) Else eintrag.Status = LookupString(79436)
                    Else
                        eintrag.Status = LookupString(79436)
                    End If
                    If idli.Contains(CInt(dRow(LookupString(79798)).ToString)) Then
                        eintrag.bMitBild = True
                    Else
                        eintrag.bMitBild = False
                    End If

                    ' The assignment is always empty, and every row is added, so a duplicate key
                    ' in column 1092 is the only thing that stops the loop besides a conversion
                    ' error.
                    eintrag.Zugeordnet = ""
                    If CInt(dRow(LookupString(54457)).ToString) = 1 Then
                        eintrag.IstAktiv = True
                    Else
                        eintrag.IstAktiv = False
                    End If
                    eintrag.IstAktiv2 = True
                    LiTermine.Add(eintrag.Key, eintrag)
                Next
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Schulung entries filtered on the start column 80109 or the end column 80090, depending
    ''' on bAnfang. It resolves the owner from column 1777 and derives a four-way status from the
    ''' finished flag and both dates.
    ''' </summary>
    Private Sub HoleSchulungen(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbZuw As New DBDaten(FDB)
        Dim dbst As String = LookupString(80109)
        Dim dbende As String = LookupString(53036)
        Dim art As String = LookupString(80083)
        Dim sWhereA As String = ""
        Try
            ' The compared column name appears twice before the period fragments, as in the other
            ' range filters.
            If bAnfang Then dbst = LookupString(80109) Else dbst = LookupString(80090)
            sWhereA = dbst & LookupString(77903)
            sWhereA &= dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText
            dbZuw.HoleDaten(LookupString(80066) & sWhereA, True, False)

            Dim eintrag As InhaltinTermin
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                eintrag = New InhaltinTermin
                eintrag.Kategorie = art
                eintrag.Status = ""
                eintrag.Inhalt = dRow(dbende).ToString
                eintrag.Key = CInt(dRow(LookupString(79908)).ToString)
                eintrag.Art = TerminArt.Schulung
                eintrag.Zugeordnet = ""
                ' With an owner id, the assignment is its name; ids in DatabaseUpdater._primaryIds
                ' get the suffix, and ids in _excludedIds skip the row entirely, even after the
                ' suffix was added.
                If dRow(LookupString(1777)) IsNot DBNull.Value Then
                    eintrag.Zugeordnet = GetOwnerName(CInt(dRow(LookupString(1777)).ToString))
                    If DatabaseUpdater._primaryIds.Contains(CInt(dRow(LookupString(1777)).ToString)) Then eintrag.Zugeordnet = eintrag.Zugeordnet & LookupString(78636)
                    If DatabaseUpdater._excludedIds.Contains(CInt(dRow(LookupString(1777)).ToString)) Then Continue For
                End If
                Dim vvon As Date
                ' A null start or end becomes Date.MaxValue, which counts as later than Now in the
                ' status checks and is shown as that date's short string.
                If dRow(LookupString(80109)) IsNot DBNull.Value Then
                    vvon = CDate(dRow(LookupString(80109)))
                Else
                    vvon = Date.MaxValue
                End If
                eintrag.Startdatum = vvon.ToShortDateString
                Dim bbis As Date
                If dRow(LookupString(80090)) IsNot DBNull.Value Then
                    bbis = CDate(dRow(LookupString(80090)))
                Else
                    bbis = Date.MaxValue
                End If
                eintrag.Enddatum = bbis.ToShortDateString
                Dim istabg As Boolean = False
                If dRow(LookupString(79913)) IsNot DBNull.Value Then
                    If CInt(dRow(LookupString(79913)).ToString) = 1 Then
                        istabg = True
                    End If
                End If
                ' IstAktiv follows column 54457 being 1, and the direct CInt means a null there
                ' throws and ends the loader.
                If CInt(dRow(LookupString(54457))) = 1 Then eintrag.IstAktiv = True Else eintrag.IstAktiv = False
                eintrag.bFertig = False
                If dRow(LookupString(79913)) IsNot DBNull.Value Then
                    If CInt(dRow(LookupString(79913)).ToString) = 1 Then eintrag.bFertig = True
                End If
                eintrag.IstAktiv2 = True
                ' Status order: finished gives 79899; otherwise a start that is missing or later
                ' than Now gives 79436; otherwise an end that is missing or later than Now gives
                ' 79885; otherwise 79990. For example, an unfinished row that started yesterday
                ' and ends tomorrow gets 79885.
                If istabg Then
                    eintrag.Status = LookupString(79899)
                Else
                    If vvon = Date.MaxValue Or vvon > Now Then
                        eintrag.Status = LookupString(79436)
                    Else
                        If bbis = Date.MaxValue Or bbis > Now Then
                            eintrag.Status = LookupString(79885)
                        Else
                            eintrag.Status = LookupString(79990)
                        End If
                    End If
                End If
                LiTermine.Add(eintrag.Key, eintrag)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads MobVorgang entries with a request that receives only the start text; every row gets
    ''' the fixed status 79885 and an empty end date.
    ''' </summary>
    Private Sub HoleMobVorgaenge(LiTermine As Dictionary(Of Integer, InhaltinTermin))
        Dim dbZuw As New DBDaten(FDB)
        Dim dbst As String = LookupString(79998)
        Dim art As String = LookupString(79973)
        Try
            dbZuw.HoleDaten(LookupString(79957) & _anfangText, True, False)
            Dim eintrag As InhaltinTermin
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                eintrag = New InhaltinTermin
                eintrag.Kategorie = art
                eintrag.Status = LookupString(79885)
                eintrag.Inhalt = dRow(dbst).ToString
                eintrag.Key = CInt(dRow(LookupString(227)).ToString)
                eintrag.Art = TerminArt.MobVorgang
                Dim vvon As Date
                ' A null start becomes Date.MaxValue, so such entries show that date's short
                ' string as Startdatum.
                If dRow(LookupString(80274)) IsNot DBNull.Value Then
                    vvon = CDate(dRow(LookupString(80274)))
                Else
                    vvon = Date.MaxValue
                End If
                eintrag.Startdatum = vvon.ToShortDateString
                eintrag.Enddatum = ""
                eintrag.Zugeordnet = ""
                eintrag.IstAktiv = True
                LiTermine.Add(eintrag.Key, eintrag)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Dokumente entries filtered on column 50077. The type in column 80362 picks both the
    ''' prefix and lookup for the assignment and the access right that decides whether the entry is
    ''' added.
    ''' </summary>
    Private Sub HoleDokumente(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbZuw As New DBDaten(FDB)
        Dim dbst As String = LookupString(50077)
        Dim dbende As String = LookupString(80282)
        Dim art As String = LookupString(80269)
        Dim sWhereA As String = ""
        Try
            dbst = LookupString(50077)
            sWhereA = dbst & LookupString(77903)
            sWhereA &= dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText
            dbZuw.HoleDaten(LookupString(80371) & sWhereA, True, False)

            Dim eintrag As InhaltinTermin
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                eintrag = New InhaltinTermin
                eintrag.Kategorie = art
                eintrag.Status = ""
                ' Inhalt joins columns 59683 and 80282 with no separator between them.
                eintrag.Inhalt = dRow(LookupString(59683)).ToString & dRow(LookupString(80282)).ToString
                eintrag.Key = CInt(dRow(LookupString(52189)).ToString)
                eintrag.Art = TerminArt.Dokumente
                eintrag.Zugeordnet = ""
                eintrag.Zugeordnet = ""
                Dim bbis As Date
                ' The single date column fills Enddatum, with null shown as Date.MaxValue's short
                ' string; Startdatum is always empty.
                If dRow(LookupString(50077)) IsNot DBNull.Value Then
                    bbis = CDate(dRow(LookupString(50077)))
                Else
                    bbis = Date.MaxValue
                End If
                eintrag.Enddatum = bbis.ToShortDateString
                eintrag.Startdatum = ""
                Dim istabg As Boolean = False
                eintrag.Status = ""
                eintrag.IstAktiv = True
                ' ili starts at 2, so a type matching no Case is added without the suffix; a
                ' matched type replaces it with its own access value.
                Dim ili As Integer = 2
                Dim dsrt As String = ""
                ' Each Case compares the type against a looked-up string, and the first match
                ' wins, so two identical lookup values would make the later Case unreachable.
                Select Case dRow(LookupString(80362)).ToString
                    Case LookupString(80338)
                        eintrag.Zugeordnet = LookupString(81536) & GetDisplayLabel(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(25032))
                    Case LookupString(80345)
                        eintrag.Zugeordnet = LookupString(81650) & GetValueAndDetail(CInt(dRow(LookupString(36725)).ToString), dsrt)
                        ili = GetAccessRight(LookupString(32602))
                    Case LookupString(80335)
                        eintrag.Zugeordnet = LookupString(81634) & GetCaption(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(31798))
                    Case LookupString(80182)
                        eintrag.Zugeordnet = LookupString(81620) & GetDescription(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(31840))
                    ' This type shows the entry's own Key instead of resolving the linked id from
                    ' column 36725.
                    Case LookupString(80167)
                        eintrag.Zugeordnet = LookupString(81602) & eintrag.Key.ToString
                        ili = GetAccessRight(LookupString(25197))
                    Case LookupString(80083)
                        eintrag.Zugeordnet = LookupString(81463) & GetAnnotation(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(32231))
                    Case LookupString(80151)
                        eintrag.Zugeordnet = LookupString(81468) & GetRemarkAlt(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(27241))
                    Case LookupString(78720)
                        eintrag.Zugeordnet = LookupString(81453) & GetNodeStatus(CInt(dRow(LookupString(36725)).ToString), 2)
                        ili = GetAccessRight(LookupString(31934))
                    Case LookupString(12573)
                        eintrag.Zugeordnet = LookupString(81434) & GetEntryName(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(32161))
                    Case LookupString(80154)
                        eintrag.Zugeordnet = LookupString(81418) & GetAltText(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(32233))
                    Case LookupString(80141)
                        eintrag.Zugeordnet = LookupString(81531) & GetSingleItemText(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(24949))
                    Case LookupString(80254)
                        eintrag.Zugeordnet = LookupString(81491) & GetShortName(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(24987))
                    Case LookupString(80238)
                        eintrag.Zugeordnet = LookupString(81842) & GetDetailText(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(81815))
                    Case LookupString(80198)
                        eintrag.Zugeordnet = LookupString(81792) & GetMeasureText(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(81918))
                    Case LookupString(61237)
                        eintrag.Zugeordnet = LookupString(81899) & GetUnitText(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(25388))
                    ' Two types use a fixed assignment text with no resolved id.
                    Case LookupString(80207)
                        eintrag.Zugeordnet = LookupString(81872)
                        ili = GetAccessRight(LookupString(32001))
                    Case LookupString(80200)
                        eintrag.Zugeordnet = LookupString(81857) & GetCodeAndDetail(CInt(dRow(LookupString(36725)).ToString), dsrt)
                        ili = GetAccessRight(LookupString(81703))
                    Case LookupString(81594)
                        eintrag.Zugeordnet = LookupString(81418) & GetAltText(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(81703))
                    Case LookupString(81581)
                        eintrag.Zugeordnet = LookupString(81696)
                        ili = GetAccessRight(LookupString(25804))
                    Case LookupString(81557)
                        eintrag.Zugeordnet = LookupString(81683) & GetEntryNote(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(25804))
                    Case LookupString(81541)
                        eintrag.Zugeordnet = LookupString(81783) & GetOwnerName(CInt(dRow(LookupString(36725)).ToString))
                        ili = GetAccessRight(LookupString(31771))
                End Select
                Dim utzby As String = eintrag.Zugeordnet
                ' Same access rule as elsewhere: above zero adds the entry, and exactly 1 appends
                ' the suffix from LookupString(78636).
                If ili > 0 Then
                    If ili = 1 Then eintrag.Zugeordnet = eintrag.Zugeordnet & LookupString(78636)
                    If ili > 0 Then LiTermine.Add(eintrag.Key, eintrag)
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Unterweisung entries. bAnfang picks column 81760 or 81748, and both period bounds are
    ''' attached to that same column with separate fragments. Owner handling and status follow
    ''' HoleSchulungen.
    ''' </summary>
    Private Sub HoleUnterweisungen(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean)
        Dim dbZuw As New DBDaten(FDB)
        Dim dbst As String = LookupString(81760)
        Dim dbende As String = LookupString(53036)
        Dim art As String = LookupString(80151)
        Dim sWhereA As String = ""
        Try
            If bAnfang Then dbst = LookupString(81760) Else dbst = LookupString(81748)
            sWhereA = dbst & LookupString(77903)
            ' The upper bound repeats the column name with LookupString(81733), so each bound is a
            ' separate condition on the chosen column.
            sWhereA &= dbst & LookupString(81754) & _anfangText & LookupString(2337) & dbst & LookupString(81733) & _endeText
            dbZuw.HoleDaten(LookupString(81729) & sWhereA, True, False)

            Dim eintrag As InhaltinTermin
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                eintrag = New InhaltinTermin
                eintrag.Key = CInt(dRow(LookupString(81071)).ToString)
                eintrag.Art = TerminArt.Unterweisung
                eintrag.Inhalt = dRow(dbende).ToString
                eintrag.Kategorie = art
                eintrag.Status = ""
                eintrag.Zugeordnet = ""
                ' The owner from column 1777 is resolved as in HoleSchulungen, and excluded owners
                ' skip the row.
                If dRow(LookupString(1777)) IsNot DBNull.Value Then
                    eintrag.Zugeordnet = GetOwnerName(CInt(dRow(LookupString(1777)).ToString))
                    If DatabaseUpdater._primaryIds.Contains(CInt(dRow(LookupString(1777)).ToString)) Then eintrag.Zugeordnet = eintrag.Zugeordnet & LookupString(78636)
                    If DatabaseUpdater._excludedIds.Contains(CInt(dRow(LookupString(1777)).ToString)) Then Continue For
                End If
                Dim vvon As Date
                If dRow(LookupString(81760)) IsNot DBNull.Value Then
                    vvon = CDate(dRow(LookupString(81760)))
                Else
                    vvon = Date.MaxValue
                End If
                eintrag.Startdatum = vvon.ToShortDateString
                Dim bbis As Date
                If dRow(LookupString(81748)) IsNot DBNull.Value Then
                    bbis = CDate(dRow(LookupString(81748)))
                Else
                    bbis = Date.MaxValue
                End If
                eintrag.Enddatum = bbis.ToShortDateString
                Dim istabg As Boolean = False
                If dRow(LookupString(81055)) IsNot DBNull.Value Then
                    If CInt(dRow(LookupString(81055)).ToString) = 1 Then
                        istabg = True
                    End If
                End If
                eintrag.bFertig = False
                If dRow(LookupString(81055)) IsNot DBNull.Value Then
                    If CInt(dRow(LookupString(81055)).ToString) = 1 Then
                        eintrag.bFertig = True
                    End If
                End If
                ' The same four-way status ladder as HoleSchulungen, driven by column 81055 and
                ' the two dates, with missing dates as Date.MaxValue.
                If istabg Then
                    eintrag.Status = LookupString(79899)
                Else
                    If vvon = Date.MaxValue Or vvon > Now Then
                        eintrag.Status = LookupString(79436)
                    Else
                        If bbis = Date.MaxValue Or bbis > Now Then
                            eintrag.Status = LookupString(79885)
                        Else
                            eintrag.Status = LookupString(79990)
                        End If
                    End If
                End If

                ' IstAktiv reads column 14425 here rather than 54457, and a null there makes CInt
                ' throw.
                If CInt(dRow(LookupString(14425))) = 1 Then eintrag.IstAktiv = True Else eintrag.IstAktiv = False
                eintrag.IstAktiv2 = True
                LiTermine.Add(eintrag.Key, eintrag)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Qualifikation entries for persons. With bWieder it adds filter conditions and merges a
    ''' second result on column 81033 within the period. Per row, it runs several follow-up queries
    ''' for text, flags, group marks and status.
    ''' </summary>
    Private Sub HoleQualifikationen(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean, bWieder As Boolean)
        Dim dbZuw As New DBDaten(FDB)
        Dim dbWAmkt As New DBDaten(FDB)
        Dim dbMelart As New DBDaten(FDB)
        Dim dbst As String = LookupString(81025)
        Dim art As String = LookupString(12573)
        Dim iqa As String = ""
        Dim meldartid As Integer
        Dim bez As String
        Dim buf As InhaltinTermin
        Dim dbStufhtTab As New DBDaten(FDB)
        Dim dbstufe As String = LookupString(81033)
        Dim istzu As New List(Of Integer)
        Dim istwieaktiv As Boolean = False
        Dim istakt As Boolean = False
        Try
            ' bAnfang selects column 81126 or 81025 for the main period filter.
            If bAnfang Then
                dbst = LookupString(81126)
            Else
                dbst = LookupString(81025)
            End If
            iqa = LookupString(78837) & dbst & LookupString(78847)
            iqa &= dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText
            ' With bWieder, two looked-up conditions are appended to the main filter before it
            ' runs.
            If bWieder Then
                iqa &= LookupString(81132)
                iqa &= LookupString(80951)
            End If
            dbZuw.HoleDaten(LookupString(80941) & iqa, True, False)
            ' The second query compares dbstufe against the end text first and the start text
            ' second, each joined by its own fragment.
            If bWieder Then
                iqa = dbstufe & LookupString(77903)
                iqa &= dbstufe & LookupString(79603) & _endeText & LookupString(80909) & dbstufe & LookupString(81754) & _anfangText
                iqa &= LookupString(80951)
                dbStufhtTab.HoleDaten(LookupString(80941) & iqa, True, False)
            End If
            ' When the second query did not run, its AnzahlZeilen is expected to be zero and the
            ' merge is skipped; merged rows are copied by column index as in the other loaders.
            If dbStufhtTab.AnzahlZeilen > 0 Then
                Dim primkey(0 To 1) As DataColumn
                primkey.SetValue(dbZuw.Tabelle.Columns(LookupString(81014)), 0)
                dbZuw.Tabelle.PrimaryKey = primkey
                For Each nzza As DataRow In dbStufhtTab.Tabelle.Rows
                    If dbZuw.Tabelle.Rows.Contains(nzza(LookupString(81014))) = False Then
                        Dim drt As DataRow = dbZuw.Tabelle.NewRow
                        For hg = 0 To dbZuw.Tabelle.Columns.Count - 1
                            drt(hg) = nzza(hg)
                        Next
                        dbZuw.Tabelle.Rows.Add(drt)
                    End If
                    ' Every id from the second result is collected, including ids already in the
                    ' main result, so all of them get bMitBild below.
                    istzu.Add(CInt(nzza(LookupString(81014)).ToString))
                Next
            End If
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                buf = New InhaltinTermin
                buf.Status = ""
                If dRow(LookupString(81126)) Is DBNull.Value Then
                    buf.Startdatum = ""
                Else
                    buf.Startdatum = CDate(dRow(LookupString(81126))).ToShortDateString
                End If
                If dRow(LookupString(81025)) Is DBNull.Value Then
                    buf.Enddatum = ""
                Else
                    buf.Enddatum = CDate(dRow(LookupString(81025))).ToShortDateString
                End If
                buf.Key = CInt(dRow(LookupString(81014)).ToString)
                buf.Key2 = CInt(dRow(LookupString(81017)).ToString)

                ' The type id from column 54450 drives a lookup whose first row supplies Inhalt
                ' and the IstAktiv2 flag; an empty result makes Rows(0) throw and ends the loader.
                meldartid = Integer.Parse(dRow(LookupString(54450)).ToString)
                iqa = LookupString(80994) & meldartid.ToString
                dbMelart.HoleDaten(LookupString(81000) & iqa, True, False)
                bez = dbMelart.Tabelle.Rows(0)(LookupString(12567)).ToString
                buf.Inhalt = bez
                If CInt(dbMelart.Tabelle.Rows(0)(LookupString(49628))) = 1 Then istwieaktiv = True Else istwieaktiv = False
                ' A second lookup by the person id in column 81017 gives the active flag, and only
                ' entries whose flag is 1 are added at the end.
                dbWAmkt.HoleDaten(LookupString(3691) & dRow(LookupString(81017)).ToString, True, False)
                If CInt(dbWAmkt.Tabelle.Rows(0)(LookupString(49628))) = 1 Then istakt = True Else istakt = False
                Dim eintrag As Integer
                Dim icon As Image = My.Resources.vwf
                eintrag = CInt(dRow(LookupString(81014)).ToString)
                If istzu.Contains(eintrag) Then
                    buf.bMitBild = True
                Else
                    buf.bMitBild = False
                End If
                buf.Kategorie = art
                ' The assignment starts as the formatted person name; the group rows loaded next
                ' may add the suffix.
                Dim unter As String = FormatPersonName(CInt(dRow(LookupString(81017)).ToString), False)
                buf.Zugeordnet = unter
                Dim dbmenge As New DBDaten(FDB)
                Dim imj As Boolean = False
                Dim inj As Boolean = False
                ' If any group id of the person in column 81310 is in DatabaseUpdater._primaryIds,
                ' the suffix is appended once.
                dbmenge.HoleDaten(LookupString(81333) & dRow(LookupString(81017)).ToString, True, False)
                For Each drij As DataRow In dbmenge.Tabelle.Rows
                    If DatabaseUpdater._primaryIds.Contains(CInt(drij(LookupString(81310)).ToString)) Then imj = True
                    If DatabaseUpdater._excludedIds.Contains(CInt(drij(LookupString(81310)).ToString)) Then inj = True
                Next
                If imj Then buf.Zugeordnet = buf.Zugeordnet & LookupString(78636)
                buf.Art = TerminArt.Qualifikation
                buf.bFertig = False
                buf.Status = ""
                ' No start date gives status 81287. Otherwise a category lookup by type id sets
                ' 2308 when its column 81372 is null or equals LookupString(29313).
                If dRow(LookupString(81126)) Is DBNull.Value Then
                    buf.Status = LookupString(81287)
                Else
                    Dim dbKateQ As New DBDaten(FDB)
                    dbKateQ.HoleDaten(LookupString(81289) & dRow(LookupString(54450)).ToString, True, False)
                    If dbKateQ.Tabelle.Rows(0)(LookupString(81372)) Is DBNull.Value Then
                        buf.Status = LookupString(2308)
                    Else
                        If dbKateQ.Tabelle.Rows(0)(LookupString(81372)).ToString = LookupString(29313) Then
                            buf.Status = LookupString(2308)
                        End If
                    End If
                    ' An empty Status falls through to the date checks, while a status set above
                    ' that has at least two characters is kept: a missing end gives 3710, an end
                    ' before today gives 81345, and anything else gives 2308.
                    If buf.Status.ToString.Length >= 2 Then
                    Else
                        Dim datuae As New Date
                        datuae = CDate(dRow(LookupString(81126)))
                        If dRow(LookupString(81025)) Is DBNull.Value Then
                            buf.Status = LookupString(3710)
                        Else
                            Dim dathe As New Date
                            dathe = CDate(dRow(LookupString(81025)))
                            If dathe < Now.Date Then
                                buf.Status = LookupString(81345)
                            Else
                                buf.Status = LookupString(2308)
                            End If
                        End If
                    End If
                End If
                If istakt Then buf.IstAktiv = True Else buf.IstAktiv = False
                If istwieaktiv Then buf.IstAktiv2 = True Else buf.IstAktiv2 = False
                ' The dictionary key is column 0 of the row, not buf.Key, so both must agree for
                ' callers that look entries up by Key.
                If istakt Then LiTermine.Add(CInt(dRow(0).ToString), buf)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads UnterwNachweis entries per person. It mirrors HoleQualifikationen, but the text and
    ''' IstAktiv2 come from the linked record in column 54418, and IstAktiv comes from the person
    ''' lookup.
    ''' </summary>
    Private Sub HoleUnterwNachweise(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean, bWieder As Boolean)
        Dim dbZuw As New DBDaten(FDB)
        Dim dbMelart As New DBDaten(FDB)
        Dim dbMobj As New DBDaten(FDB)
        Dim dbstufe As String = LookupString(81033)
        Dim art As String = LookupString(12655)
        Dim dbst As String
        Dim iqa As String = ""
        Dim bez As String
        Dim mobvorg As Integer
        Dim buf As InhaltinTermin
        Dim istzu As New List(Of Integer)
        Dim dbStufhtTab As New DBDaten(FDB)
        Dim istwieaktiv As Boolean = False
        Dim istakt As Boolean = False
        Try
            ' bAnfang selects column 81206 or 81025 for the main filter.
            If bAnfang Then
                dbst = LookupString(81206)
            Else
                dbst = LookupString(81025)
            End If
            iqa = dbst & LookupString(77903)
            iqa &= dbst & LookupString(78269) & _anfangText & LookupString(85535) & _endeText
            If bWieder Then
                iqa &= LookupString(81132)
            End If
            dbZuw.HoleDaten(LookupString(81212) & iqa, True, False)
            ' With bWieder, a second request on dbstufe adds its own condition, both period bounds
            ' and a closing fragment, and uses the same base prefix 81212.
            If bWieder Then
                iqa = dbstufe & LookupString(81156)
                iqa &= LookupString(2337) & dbstufe & LookupString(79603) & _endeText & LookupString(2337) & dbstufe & LookupString(81754) & _anfangText
                iqa &= LookupString(81270)
                dbStufhtTab.HoleDaten(LookupString(81212) & iqa, True, False)
            End If
            ' Merging is decided by whether the second table object exists, not by its row count;
            ' the rows are copied by column index and keyed by column 81239.
            If dbStufhtTab.Tabelle IsNot Nothing Then
                Dim primkey(0 To 1) As DataColumn
                primkey.SetValue(dbZuw.Tabelle.Columns(LookupString(81239)), 0)
                dbZuw.Tabelle.PrimaryKey = primkey
                For Each nzza As DataRow In dbStufhtTab.Tabelle.Rows
                    If dbZuw.Tabelle.Rows.Contains(nzza(LookupString(81239))) = False Then
                        Dim drt As DataRow = dbZuw.Tabelle.NewRow
                        For hg = 0 To dbZuw.Tabelle.Columns.Count - 1
                            drt(hg) = nzza(hg)
                        Next
                        dbZuw.Tabelle.Rows.Add(drt)
                    End If
                    istzu.Add(CInt(nzza(LookupString(81239)).ToString))
                Next
            End If
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                buf = New InhaltinTermin
                buf.Kategorie = art
                Dim nachwId As Integer
                Dim icon As Image = My.Resources.vwf
                nachwId = CInt(dRow(LookupString(81239)).ToString)
                If istzu.Contains(nachwId) Then
                    buf.bMitBild = True
                Else
                    buf.bMitBild = False
                End If
                buf.Art = TerminArt.UnterwNachweis
                buf.Status = ""
                If dRow(LookupString(81025)) Is DBNull.Value Then
                    buf.Enddatum = ""
                Else
                    buf.Enddatum = CDate(dRow(LookupString(81025))).ToShortDateString
                End If
                If dRow(LookupString(81206)) Is DBNull.Value Then
                    buf.Startdatum = ""
                Else
                    buf.Startdatum = CDate(dRow(LookupString(81206))).ToShortDateString
                End If
                buf.bFertig = False
                ' Integer.Parse on the person column throws on empty or null text, and the Catch
                ' then stops the loader.
                Dim persid As Integer = Integer.Parse(dRow(LookupString(81017)).ToString)
                iqa = LookupString(81218) & persid.ToString
                dbMelart.HoleDaten(LookupString(81226) & iqa, True, False)
                Dim zuord As String = FormatPersonName(CInt(dRow(LookupString(81017)).ToString), False)
                ' The person lookup's first row gives the active flag in column 14425, and only
                ' active entries are added at the end.
                If CInt(dbMelart.Tabelle.Rows(0)(LookupString(14425))) = 1 Then istakt = True Else istakt = False
                ' The linked record from column 54418 supplies Inhalt from column 12669 and the
                ' IstAktiv2 flag; an empty lookup result makes Rows(0) throw.
                mobvorg = Integer.Parse(dRow(LookupString(54418)).ToString)
                iqa = LookupString(74411) & mobvorg.ToString
                dbMobj.HoleDaten(LookupString(74396) & iqa, True, False)
                bez = dbMobj.Tabelle.Rows(0)(LookupString(12669)).ToString
                buf.Inhalt = bez
                buf.Zugeordnet = zuord
                If CInt(dbMobj.Tabelle.Rows(0)(LookupString(14425))) = 1 Then istwieaktiv = True Else istwieaktiv = False
                Dim dbmenge As New DBDaten(FDB)
                Dim imj As Boolean = False
                Dim inj As Boolean = False
                dbmenge.HoleDaten(LookupString(81333) & dRow(LookupString(81017)).ToString, True, False)
                For Each drij As DataRow In dbmenge.Tabelle.Rows
                    If DatabaseUpdater._primaryIds.Contains(CInt(drij(LookupString(81310)).ToString)) Then imj = True
                    If DatabaseUpdater._excludedIds.Contains(CInt(drij(LookupString(81310)).ToString)) Then inj = True
                Next
                If imj Then buf.Zugeordnet = buf.Zugeordnet & LookupString(78636)
                buf.Status = ""
                ' Same status derivation as HoleQualifikationen, except that the category lookup
                ' uses LookupString(74488) keyed by the linked record id.
                If dRow(LookupString(81206)) Is DBNull.Value Then
                    buf.Status = LookupString(81287)
                Else
                    Dim dbKateQ As New DBDaten(FDB)
                    dbKateQ.HoleDaten(LookupString(74488) & dRow(LookupString(54418)).ToString, True, False)
                    If dbKateQ.Tabelle.Rows(0)(LookupString(81372)) Is DBNull.Value Then
                        buf.Status = LookupString(2308)
                    Else
                        If dbKateQ.Tabelle.Rows(0)(LookupString(81372)).ToString = LookupString(29313) Then
                            buf.Status = LookupString(2308)
                        End If
                    End If
                    If buf.Status.ToString.Length >= 2 Then
                    Else
                        Dim datuae As New Date
                        datuae = CDate(dRow(LookupString(81206)))
                        If dRow(LookupString(81025)) Is DBNull.Value Then
                            buf.Status = LookupString(3710)
                        Else
                            Dim dathe As New Date
                            dathe = CDate(dRow(LookupString(81025)))
                            If dathe < Now.Date Then
                                buf.Status = LookupString(81345)
                            Else
                                buf.Status = LookupString(2308)
                            End If
                        End If
                    End If
                End If
                If istakt Then buf.IstAktiv = True Else buf.IstAktiv = False
                If istwieaktiv Then buf.IstAktiv2 = True Else buf.IstAktiv2 = False
                buf.Key = CInt(dRow(LookupString(81239)).ToString)
                buf.Key2 = persid
                buf.Art = TerminArt.UnterwNachweis
                ' As in HoleQualifikationen, column 0 of the row is the dictionary key, while Key
                ' is set from column 81239.
                If istakt Then LiTermine.Add(CInt(dRow(0).ToString), buf)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Eignu (Artvg other than 1) or Vorsorge (Artvg 1) entries. It runs one main query, then
    ''' one detail query per row, and checks the period in memory against _anfang and _ende.
    ''' bFuertag drops some rows that end today.
    ''' </summary>
    Private Sub HoleEignungVorsorge(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean, Artvg As Integer, bWieder As Boolean, Optional bFuertag As Boolean = False)
        Try
            Dim dbZuw As New DBDaten(FDB)
            Dim dbst As String = LookupString(74293)
            Dim dbende As String = LookupString(12610)
            Dim dbBtu As New DBDaten(FDB)
            Dim sWhere As String
            Dim bgtex As String = LookupString(74302)
            Dim enddx As String = LookupString(74297)
            ' bAnfang false switches the end fragment enddx; Artvg other than 1 switches the start
            ' fragment and the category text used as Kategorie.
            If bAnfang = False Then enddx = LookupString(74274)
            If Artvg <> 1 Then
                bgtex = LookupString(74261)
                dbende = LookupString(12617)
            End If
            ' The main request is built only from lookup fragments and does not contain the period
            ' text, which is why the range is checked per row further down.
            sWhere = LookupString(74271)
            sWhere &= LookupString(74309)
            sWhere &= LookupString(74501) & bgtex & LookupString(74607) & enddx & LookupString(74581)
            dbZuw.HoleDaten(sWhere, True, False)
            For Each dRow As DataRow In dbZuw.Tabelle.Rows
                Dim art As New InhaltinTermin
                art.Status = ""
                Dim sWhereA As String = LookupString(73916)
                sWhereA &= LookupString(74028)

                sWhereA &= LookupString(75445)
                ' The detail request combines the row id from column 14056 with the row's date
                ' from column 75701, formatted by DocumentTools.FormatDate; a null date there
                ' makes CDate throw.
                sWhereA &= LookupString(75480) & dRow(LookupString(14056)).ToString & LookupString(75380) & DocumentTools.FormatDate(CDate(dRow(LookupString(75701)).ToString)) & LookupString(75687)
                Dim eignuDat As Date = CDate(dRow(LookupString(75701)))
                If Artvg = 1 Then
                    sWhereA &= LookupString(75651)
                Else
                    sWhereA &= LookupString(75661)
                End If
                dbBtu.HoleDaten(sWhereA, True, False)
                ' A row whose detail query returns nothing is skipped; otherwise only the first
                ' detail row is used from here on.
                If dbBtu.AnzahlZeilen = 0 Then
                    Continue For
                End If
                Dim istbisDat As Date
                ' A null end in the detail row becomes Date.MaxValue, which later means there is
                ' no end date and it is never earlier than Now.
                If dbBtu.Tabelle.Rows(0)(LookupString(75766)) Is DBNull.Value Then
                    istbisDat = Date.MaxValue
                Else
                    istbisDat = CDate(dbBtu.Tabelle.Rows(0)(LookupString(75766)))
                End If
                ' With bFuertag, a detail row whose column 75772 or 75749 is null or 0 is marked;
                ' such a row is skipped if its date is not after Now and its end date falls on
                ' today.
                If bFuertag Then
                    Dim bweitergeleitet As Boolean = False
                    If dbBtu.Tabelle.Rows(0)(LookupString(75772)) Is DBNull.Value Then
                        bweitergeleitet = True
                    Else
                        If CInt(dbBtu.Tabelle.Rows(0)(LookupString(75772)).ToString) = 0 Then
                            bweitergeleitet = True
                        End If
                    End If
                    If bweitergeleitet = False Then
                        If dbBtu.Tabelle.Rows(0)(LookupString(75749)) Is DBNull.Value Then
                            bweitergeleitet = True
                        Else
                            If CInt(dbBtu.Tabelle.Rows(0)(LookupString(75749)).ToString) = 0 Then
                                bweitergeleitet = True
                            End If
                        End If
                    End If
                    If bweitergeleitet = True Then
                        If Not dRow(LookupString(75701)) Is DBNull.Value Then
                            If CDate(dRow(LookupString(75701)).ToString) <= Now And istbisDat.Date = Now.Date Then
                                Continue For
                            End If
                        End If
                    End If
                End If
                ' The compared date is the start when bAnfang is set; otherwise it is the end, or
                ' the start when there is no end. For example, with no end and a start ten days
                ' after _anfang but before _ende, the row is kept.
                Dim datum As Date
                If bAnfang = True Then
                    datum = eignuDat
                Else
                    If istbisDat < Date.MaxValue Then
                        datum = CDate(istbisDat)
                    Else
                        datum = CDate(eignuDat)
                    End If
                End If
                ' The range check compares only the date parts and includes both bounds, unlike
                ' HoleSigePlaene, which compares full times and excludes the end.
                If datum.Date < _anfang.Date Or datum.Date > _ende.Date Then Continue For
                art.Key = CInt(dRow(LookupString(14056)).ToString)

                ' Date.MaxValue values are shown as empty strings here instead of being formatted.
                If eignuDat < Date.MaxValue Then
                    art.Startdatum = eignuDat.Date.ToShortDateString
                Else
                    art.Startdatum = ""
                End If
                If istbisDat < Date.MaxValue Then
                    art.Enddatum = istbisDat.Date.ToShortDateString
                Else
                    art.Enddatum = ""
                End If
                art.bFertig = False
                art.Kategorie = dbende
                art.Inhalt = dbBtu.Tabelle.Rows(0)(LookupString(75758)).ToString
                ' The linked id in column 75735 gives the assignment text through GetDisplayLabel
                ' and is also stored as Key2.
                Dim it As Integer = CInt(dbBtu.Tabelle.Rows(0)(LookupString(75735)).ToString)
                art.Zugeordnet = GetDisplayLabel(it)
                Dim venr As New DBDaten(FDB)
                Dim min As Boolean = False
                Dim imax As Boolean = False
                ' A group of the linked id found in DatabaseUpdater._primaryIds appends the suffix
                ' once to the assignment.
                venr.HoleDaten(LookupString(81333) & dbBtu.Tabelle.Rows(0)(LookupString(75735)).ToString, True, False)
                For Each dvr As DataRow In venr.Tabelle.Rows
                    If DatabaseUpdater._primaryIds.Contains(CInt(dvr(LookupString(81310)).ToString)) Then imax = True
                    If DatabaseUpdater._excludedIds.Contains(CInt(dvr(LookupString(81310)).ToString)) Then min = True
                Next
                If imax Then art.Zugeordnet = art.Zugeordnet & LookupString(78636)
                art.Key = CInt(dRow(LookupString(14056)).ToString)
                art.Key2 = CInt(dbBtu.Tabelle.Rows(0)(LookupString(75735)).ToString)
                If Artvg = 1 Then
                    art.Art = TerminArt.Vorsorge
                Else
                    art.Art = TerminArt.Eignu
                End If
                ' A start later than Now gives 79436. Otherwise an end earlier than Now with
                ' column 75740 False gives 75715, and everything else gives 79899; a missing end,
                ' as Date.MaxValue, always lands in 79899.
                If eignuDat > Now Then
                    art.Status = LookupString(79436)
                Else
                    If istbisDat < Now And Not CBool(dbBtu.Tabelle.Rows(0)(LookupString(75740))) Then
                        art.Status = LookupString(75715)
                    Else
                        art.Status = LookupString(79899)
                    End If
                End If
                ' Column 75721 sets IstAktiv and also gates the Add, so inactive rows never reach
                ' the dictionary.
                If CInt(dbBtu.Tabelle.Rows(0)(LookupString(75721))) = 1 Then art.IstAktiv = True Else art.IstAktiv = False
                If CInt(dbBtu.Tabelle.Rows(0)(LookupString(75721))) = 1 Then LiTermine.Add(art.Key, art)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Loads Sige plan entries of the variant chosen by Quelle. For each row it asks
    ''' clsSigePlanTools for the overall start and end, and keeps the plan when the chosen bound
    ''' falls inside the period.
    ''' </summary>
    Private Sub HoleSigePlaene(LiTermine As Dictionary(Of Integer, InhaltinTermin), bAnfang As Boolean, Quelle As Integer)
        Try
            Dim dbSige As New DBDaten(FDB)
            Dim dbsuch As String = ""

            ' The request is the looked-up prefix followed directly by the Quelle number, with no
            ' period text, so filtering happens in memory.
            dbsuch = LookupString(75582) & Quelle.ToString


            Dim entfernung As Integer
            dbSige.HoleDaten(dbsuch, True, False)
            Dim dast As New Date
            For Each owr As DataRow In dbSige.Tabelle.Rows
                Dim dd1, dd2 As Date
                ' Quelle 0 and 2 use SigeplanGesamtdauerholen, and any other value uses
                ' AlternativSigeGesamtDauerholen; bAnfang then picks the start or end date they
                ' returned.
                If Quelle = 0 Or Quelle = 2 Then
                    clsSigePlanTools.SigeplanGesamtdauerholen(CInt(owr(LookupString(35154)).ToString), True, dd1, dd2)
                    If bAnfang Then
                        dast = dd1
                    Else
                        dast = dd2
                    End If
                Else
                    clsSigePlanTools.AlternativSigeGesamtDauerholen(CInt(owr(LookupString(35154)).ToString), True, dd1, dd2)
                    If bAnfang Then
                        dast = dd1
                    Else
                        dast = dd2
                    End If
                End If
                ' The range includes the start and excludes the end, and compares full date-time
                ' values; a plan whose bound is exactly _ende is not loaded.
                If _anfang <= dast And dast < _ende Then
                    Dim buf As New InhaltinTermin
                    buf.Status = ""
                    buf.Key = CInt(owr(LookupString(35154)).ToString)
                    Dim was As String
                    ' A Quelle other than 0, 1 or 2 leaves Art unset and the category empty.
                    Select Case Quelle
                        Case 0
                            buf.Art = TerminArt.SigeClassic
                            was = LookupString(75525)
                        Case 1
                            buf.Art = TerminArt.SigeAlter
                            was = LookupString(75533)
                        Case 2
                            buf.Art = TerminArt.SigeClassic20
                            was = LookupString(75640)
                        Case Else
                            was = ""
                    End Select
                    buf.Kategorie = was
                    buf.IstAktiv = True
                    buf.IstAktiv2 = True
                    buf.bFertig = False
                    buf.Enddatum = dd2.ToShortDateString
                    buf.Startdatum = dd1.ToShortDateString
                    buf.Inhalt = owr(LookupString(58040)).ToString
                    ' entfernung starts at 2 and is passed to GetNodeStatus when column 78626
                    ' holds an id; with a null id it stays 2, so the entry is added without the
                    ' suffix.
                    entfernung = 2
                    If owr(LookupString(78626)) Is DBNull.Value Then
                        buf.Zugeordnet = ""
                    Else
                        buf.Zugeordnet = GetNodeStatus(CInt(owr(LookupString(78626)).ToString), entfernung)
                    End If
                    ' A plan already ended gives 79990, a running plan gives 79885, and a future
                    ' plan gives 79436; if dd1 or dd2 equals Now exactly, no branch matches and
                    ' Status stays empty.
                    If dd2 < Now Then
                        buf.Status = LookupString(79990)
                    ElseIf dd1 < Now And Now < dd2 Then
                        buf.Status = LookupString(79885)
                    ElseIf dd1 > Now Then
                        buf.Status = LookupString(79436)
                    End If
                    ' A value above zero adds the plan, and exactly 1 appends the suffix; a
                    ' duplicate plan id makes Add throw and ends the loader through the Catch.
                    If entfernung > 0 Then
                        If entfernung = 1 Then buf.Zugeordnet = buf.Zugeordnet & LookupString(78636)
                        LiTermine.Add(buf.Key, buf)
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
End Class
