' Builds the work-instruction report and copies data between records, all through DBDaten queries
' on AppGlobals.FDB whose query texts and column names come from ResourceStrings.LookupString.
' CreateReport has CreateReportTable make an empty table and FillReportRows fill it from the rows
' of a DataGridView and the database. It then passes that table, with a dictionary of title
' fields, to clsBerichteKreieren.SchreibeBericht. FillReportRows can merge several grid rows that
' share an ID into one table row, and it keeps the text split off for each ID in a dictionary
' until a final pass writes it back. MergeRecordData is not called by the other methods and copies
' fields from a source record into a target record.
Option Explicit On
Option Strict On
Imports lorreVel
Imports System.Text.RegularExpressions

Partial Module DatabaseMaintenance
    ''' <summary>
    ''' The three answers of AcquireRecordLock, under the names each window compares them by: 0 the open
    ''' is cancelled, 1 read-only, 2 editable (like the access levels; some windows compare with &lt; 2).
    ''' </summary>
    Public Enum LockResult
        ''' <summary>
        ''' Several names share each of the values 0, 1 and 2, so comparing by value treats them as
        ''' equal. Turning a value back into text with ToString returns one of its names, and .NET
        ''' does not define which one.
        ''' </summary>
        Standard = 0
        Extended = 1
        Compact = 2
        Abbruch = 0
        AmpelGruen = 2
        AmpelRot = 1
        Ansehen = 1
        Ansicht = 1
        Bearbeiten = 2
        cancel = 0
        Cancelled = 0
        CANCLE = 0
        [Edit] = 2
        Editable = 2
        Failed = 0
        Fehler = 0
        Geladen = 1
        Ja = 2
        Kein = 0
        Keiner = 0
        LeseSchutzZus = 1
        LockedByOther = 1
        Nein = 0
        neue_id = 1
        None = 0
        NotLocked = 2
        NurAnzeige = 1
        Nurlesen = 1
        ''' <summary>
        ''' OK and Schreiben carry 1, the read-only value, not 2.
        ''' </summary>
        OK = 1
        [ReadOnly] = 1
        ReadWrite = 2
        RO = 1
        Schreiben = 1
        sperrung = 0
        SperrungAbgebrochen = 0
        Unlocked = 2
        vbabort = 1
        vbclose = 0
        vbe_none = 0
        vbe_ReadOnly = 1
        vbe_ReadWrite = 2
        ViewOnly = 1
    End Enum

    ''' <summary>
    ''' The values of a status column (0 to 3) under the names each window reads them by. The
    ''' overviews' rating (GetRecordStatus, GetValidityState; frmMain paints 1 to 3 as levels and keeps
    ''' the highest): 0 none/White/KNI/Form, 1 valid/Green/iO/Attest, 2 Mitarbeiter/Orange/Yellow/GelF/
    ''' KindTwo (text 3710, icon vxz), 3 expired/Red/Due/kP/Letter (text 2401, icon vxx); the PSA status
    ''' (PsaForm.Grid's comments: 0 never tested, 1 refused, 2 released, 3 in work) and the icon files the
    ''' reports give it (frmArbeitsmittel.PrintOptions by number: 0 153510, 1 153130, 2 153148, 3 153280).
    ''' </summary>
    Public Enum ReportSection
        ''' <summary>
        ''' Id to Owner number 0 to 8 and are the only names above 3. The status names reuse 0 to 3,
        ''' so Type equals Green and Attest, Name equals Orange, and Number equals Red.
        ''' </summary>
        Id = 0
        Type = 1
        Name = 2
        Number = 3
        Remarks = 4
        Notes = 5
        Period = 6
        Status = 7
        Owner = 8
        Abgelehnt = 1
        Abwesend = 1
        angf = 3
        appr = 2
        Attest = 1
        Due = 3
        Form = 0
        Freigegeben = 2
        GelF = 2
        Geloescht = 2
        Green = 1
        InArbeit = 3
        iO = 1
        KindTwo = 2
        KNI = 0
        kP = 3
        Krank = 0
        Letter = 3
        Mitarbeiter = 2
        NochNiegepr_i_t = 0
        None = 0
        Orange = 2
        Primary = 1
        Red = 3
        rewk = 1
        rqst = 0
        Secondary = 0
        Tertiary = 3
        Urlaub = 3
        White = 0
        Yellow = 2
        ''' <summary>
        ''' [True] is 1 and [False] is 3, so False compares equal to the Red/expired level and not
        ''' to 0.
        ''' </summary>
        [True] = 1
        [False] = 3
    End Enum

    ''' <summary>
    ''' Übernimmt die Daten eines Quelldatensatzes in einen Zieldatensatz.
    ''' </summary>
    ''' <param name="quellID">ID des Quelldatensatzes; ist sie kleiner 1, wird sie über den Vorgang ermittelt.</param>
    ''' <param name="vorgangID">ID des Vorgangs</param>
    ''' <param name="zielID">ID des Zieldatensatzes</param>
    Public Sub MergeRecordData(quellID As Integer, vorgangID As Integer, zielID As Integer)
        ' Every step runs inside one Try, so any failure, such as CInt on a non-numeric ID, goes
        ' to clsJvErr.jvErr and the remaining steps are skipped.
        Try
            Dim dbQuelle As New DBDaten(AppGlobals.FDB)
            Dim dbZiel As New DBDaten(AppGlobals.FDB)
            ' A source ID below 1 is looked up from the process record. If that record is missing
            ' or its column is DBNull, quellID keeps its value below 1 and the source query runs
            ' with it.
            If quellID < 1 Then
                Dim dbVorgang As New DBDaten(AppGlobals.FDB)
                dbVorgang.HoleDaten(ResourceStrings.LookupString(84433) & CStr(vorgangID), True, False)
                If dbVorgang.AnzahlZeilen > 0 Then
                    If dbVorgang.Tabelle.Rows(0)(ResourceStrings.LookupString(93992)) IsNot DBNull.Value Then
                        quellID = CInt(dbVorgang.Tabelle.Rows(0)(ResourceStrings.LookupString(93992)).ToString)
                    End If
                End If
            End If
            ' Only the first row of each query is used. When either query returns no rows, the
            ' method ends without saving.
            dbQuelle.HoleDaten(ResourceStrings.LookupString(683221) & CStr(quellID), True, False)
            dbZiel.HoleDaten(ResourceStrings.LookupString(683068) & CStr(zielID), True, False)
            If dbZiel.AnzahlZeilen > 0 And dbQuelle.AnzahlZeilen > 0 Then
                Dim quellZeile As DataRow = dbQuelle.Tabelle.Rows(0)
                Dim zielZeile As DataRow = dbZiel.Tabelle.Rows(0)
                ' The first two columns are copied under the same names, while the third target
                ' column takes a differently named source column.
                zielZeile(ResourceStrings.LookupString(204179)) = quellZeile(ResourceStrings.LookupString(204179))
                zielZeile(ResourceStrings.LookupString(683010)) = quellZeile(ResourceStrings.LookupString(683010))
                zielZeile(ResourceStrings.LookupString(683019)) = quellZeile(ResourceStrings.LookupString(204275))
                ' Let A, B and C be the three source columns read here. If A or B is non-empty,
                ' the target gets A, a separator, B, a second separator and then C. For example, A
                ' empty and B 'x' still takes this branch and gives the first separator before
                ' 'x'. Only when both are empty does the target get C alone.
                If quellZeile(ResourceStrings.LookupString(43855)).ToString.Length > 0 Or quellZeile(ResourceStrings.LookupString(43848)).ToString.Length > 0 Then
                    zielZeile(ResourceStrings.LookupString(683010)) = quellZeile(ResourceStrings.LookupString(43855)).ToString & ResourceStrings.LookupString(29325) & quellZeile(ResourceStrings.LookupString(43848)).ToString & ResourceStrings.LookupString(10201) & quellZeile(ResourceStrings.LookupString(43866)).ToString
                Else
                    zielZeile(ResourceStrings.LookupString(683010)) = quellZeile(ResourceStrings.LookupString(43866)).ToString
                End If
                ' Speichern writes the changed target row back and is the only write in the
                ' method.
                dbZiel.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Erstellt eine Tabelle der Arbeitsanweisungen.
    ''' </summary>
    ''' <param name="dt">Tabelle der Arbeitsanweisungen</param>
    Public Sub CreateReportTable(ByRef dt As DataTable)

        ' ByRef lets the new table replace the caller's variable, which is how FillReportRows and
        ' CreateReport get a table from a Nothing reference.
        dt = New DataTable(ResourceStrings.LookupString(374912))

        ' Sixteen columns are added in all, and each gets the type that Type.GetType resolves from
        ' the same looked-up name.
        Dim col As DataColumn = dt.Columns.Add(ResourceStrings.LookupString(65264), Type.GetType(ResourceStrings.LookupString(16149)))

        col = dt.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))

        col = dt.Columns.Add(ResourceStrings.LookupString(375031), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374973), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374968), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374947), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374958), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374953), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374932), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374943), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374938), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(374917), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(375024), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(240885), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(143183), Type.GetType(ResourceStrings.LookupString(16149)))
        col = dt.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
        ' The first column becomes the key that Rows.Find(MxID) in FillReportRows searches, and
        ' every added row stores MxID in it.
        Dim primKey(1) As DataColumn
        primKey(0) = dt.Columns(0)
        dt.PrimaryKey = primKey
    End Sub

    ''' <summary>
    ''' Füllt die Tabelle der Arbeitsanweisungen.
    ''' </summary>
    ''' <param name="mdg">Arbeitsanweisung DataGrid</param>
    ''' <param name="mdta">Tabelle der Arbeitsanweisungen</param>
    ''' <param name="alleaktualisieren">Wenn 'True', werden alle Arbeitsanweisungen übernommen.</param>
    Public Sub FillReportRows(mdg As DataGridView, ByRef mdta As DataTable, alleaktualisieren As Boolean)

        ' An exception anywhere ends the fill and goes to clsJvErr.jvErr. Rows already added stay
        ' in mdta, so the caller gets a partly filled table rather than an exception.
        Try
            Dim ZeilenIndizes As New List(Of Integer)
            Dim ListeBlauePositionen As New Dictionary(Of Integer, String)

            Dim dbTmp As New DBDaten(AppGlobals.FDB)
            Dim dbTab As New DBDaten(AppGlobals.FDB)
            Dim ListeZeilen As New List(Of DataGridViewRow)
            ' A Nothing table is created here. A passed-in table keeps its existing rows, and new
            ' rows are added after them.
            If mdta Is Nothing Then
                CreateReportTable(mdta)
            End If
            dbTmp.HoleDaten(ResourceStrings.LookupString(683120), True, False)
            ' Rows come from the whole grid when alleaktualisieren is True or nothing is selected.
            ' Otherwise only the selected rows are taken, in grid order.
            If mdg.SelectedRows.Count = 0 Or alleaktualisieren Then
                For Each Zeile As DataGridViewRow In mdg.Rows
                    ListeZeilen.Add(Zeile)
                Next
            Else
                For Each Zeile As DataGridViewRow In mdg.Rows
                    If Zeile.Selected Then
                        ListeZeilen.Add(Zeile)
                    End If
                Next
            End If

            'Hinweis, wenn nicht alle Zeilen übernommen werden
            If ListeZeilen.Count < mdg.Rows.Count Then
                ' The hint appears only when the user setting showGStfHinweis is on. ShowDialog
                ' blocks the fill until the dialog is closed.
                If My.Settings.showGStfHinweis Then
                    Dim Hinweis = New Wegweiser.frmArbKophinweis
                    Hinweis.txtText = ResourceStrings.LookupString(683117)
                    Hinweis.txtTitle = ResourceStrings.LookupString(683456)
                    Hinweis.txtThema = ResourceStrings.LookupString(53985)
                    Hinweis.ShowDialog()
                End If
            End If
            Dim dbTmp0 As New DBDaten(AppGlobals.FDB)
            Dim dbTmp1 As New DBDaten(AppGlobals.FDB)
            For Each DtZeile As DataGridViewRow In ListeZeilen

                Dim dbZeile As DataRow
                Dim zeileGit As DataRow
                Dim alt As String = ""
                ' The first cell must hold the record ID, and CInt fails on an empty or
                ' non-numeric value. Rows(0) then throws if the ID matches no record. Either
                ' failure ends the whole loop through the Catch.
                Dim MxID As Integer = CInt(DtZeile.Cells(0).Value)
                dbTmp0.HoleDaten(ResourceStrings.LookupString(570479) & CStr(MxID), True, False)
                dbZeile = dbTmp0.Tabelle.Rows(0)

                ' With alleaktualisieren, grid rows that share an MxID are merged into one table
                ' row. The first such row creates it, and later ones update it through
                ' ListeBlauePositionen, which maps each MxID to the text split off its position
                ' value.
                If alleaktualisieren Then

                    ' For a repeated MxID, the position text is split at the first separator, and
                    ' the trimmed part after it is compared with the stored suffix, ignoring case.
                    ' A mismatch puts the marker value into the column looked up by 683272 and
                    ' clears the stored suffix. Once the marker is in that column it stays for all
                    ' later rows.
                    If ListeBlauePositionen.Keys.Contains(MxID) Then
                        Dim blPos As String = Trim(DtZeile.Cells(ResourceStrings.LookupString(683297)).Value.ToString)

                        ' Blaue Position bei Fremdavgaben auswerten
                        Dim regulärerAusdruck As New Regex(ResourceStrings.LookupString(683304))
                        If String.IsNullOrWhiteSpace(blPos) OrElse Not regulärerAusdruck.IsMatch(blPos) Then
                            blPos = ResourceStrings.LookupString(29313)
                        Else
                            Dim text = blPos
                            Dim ind As Integer = text.IndexOf(ResourceStrings.LookupString(29325))
                            If ind > -1 Then
                                alt = text.Substring(ind)
                                alt = Trim(alt)
                                If alt.ToUpper <> ListeBlauePositionen(MxID).ToUpper Then
                                    blPos = ResourceStrings.LookupString(683290)
                                    alt = ""
                                    ListeBlauePositionen(MxID) = alt
                                Else
                                    blPos = text.Substring(0, ind)
                                End If
                            End If
                        End If
                        ' On a match, the part before the separator is parsed and added to the
                        ' column. For example, if the column holds 3 and the part is '4', it
                        ' becomes 7. If the column holds the lookup 29313 value, the part is
                        ' stored alone.
                        If blPos = ResourceStrings.LookupString(683290) Or mdta.Rows.Find(MxID)(ResourceStrings.LookupString(683272)).ToString = ResourceStrings.LookupString(683290) Then
                            mdta.Rows.Find(MxID)(ResourceStrings.LookupString(683272)) = ResourceStrings.LookupString(683290)
                        Else
                            If blPos <> ResourceStrings.LookupString(29313) Then
                                ' CInt throws if the remaining text is not an integer, and the
                                ' Catch then ends the fill.
                                Dim kpa As Integer = CInt(blPos)
                                Dim bisher As String = mdta.Rows.Find(MxID)(ResourceStrings.LookupString(683272)).ToString
                                If bisher = ResourceStrings.LookupString(29313) Then
                                    mdta.Rows.Find(MxID)(ResourceStrings.LookupString(683272)) = kpa
                                Else
                                    mdta.Rows.Find(MxID)(ResourceStrings.LookupString(683272)) = CInt(bisher) + kpa
                                End If
                            End If
                        End If
                        ' Each repeated row appends a separator and its cell text to the existing
                        ' row. Continue For then skips the shared column filling and the Rows.Add
                        ' below, which would otherwise add a second row with the same ID.
                        mdta.Rows.Find(MxID)(ResourceStrings.LookupString(143183)) = mdta.Rows.Find(MxID)(ResourceStrings.LookupString(143183)).ToString & ResourceStrings.LookupString(10201) & DtZeile.Cells(ResourceStrings.LookupString(273722)).Value.ToString
                        Continue For
                    Else

                        ' For the first row of an MxID, a position text that is blank or fails the
                        ' pattern is kept whole as the suffix, and the column gets the lookup
                        ' 29313 value. A matching text is split at the first separator into the
                        ' stored part and the trimmed suffix. If there is no separator, the whole
                        ' text is stored and the suffix stays empty.
                        zeileGit = mdta.NewRow
                        ' Blaue Position bei Fremdavgaben auswerten
                        Dim blPos As String = Trim(DtZeile.Cells(ResourceStrings.LookupString(683297)).Value.ToString)

                        Dim regulärerAusdruck As New Regex(ResourceStrings.LookupString(683304))
                        If String.IsNullOrWhiteSpace(blPos) OrElse Not regulärerAusdruck.IsMatch(blPos) Then
                            alt = blPos
                            blPos = ResourceStrings.LookupString(29313)
                        Else
                            Dim text = blPos
                            Dim ind As Integer = text.IndexOf(ResourceStrings.LookupString(29325))
                            If ind > -1 Then
                                alt = text.Substring(ind)
                                alt = Trim(alt)
                                blPos = text.Substring(0, ind)
                            End If
                        End If
                        ' Dictionary.Add would throw on a repeated key, but this branch runs only
                        ' when MxID is not yet a key.
                        ListeBlauePositionen.Add(MxID, alt)

                        zeileGit(ResourceStrings.LookupString(240885)) = blPos
                        zeileGit(ResourceStrings.LookupString(143183)) = DtZeile.Cells(ResourceStrings.LookupString(273722)).Value.ToString
                        zeileGit(ResourceStrings.LookupString(16143)) = ""
                    End If
                Else
                    ' Without alleaktualisieren, each listed grid row adds its own table row. Two
                    ' values come from the database record, and the last comes from the grid
                    ' column if the grid has it.
                    zeileGit = mdta.NewRow
                    zeileGit(ResourceStrings.LookupString(240885)) = dbZeile(ResourceStrings.LookupString(240415))
                    zeileGit(ResourceStrings.LookupString(143183)) = dbZeile(ResourceStrings.LookupString(240447))
                    If mdg.Columns.Contains(ResourceStrings.LookupString(551740)) Then
                        zeileGit(ResourceStrings.LookupString(16143)) = DtZeile.Cells(ResourceStrings.LookupString(551740)).Value.ToString
                    Else
                        zeileGit(ResourceStrings.LookupString(16143)) = ""
                    End If
                End If
                ' The remaining columns are filled the same way in both branches, but only for
                ' newly created rows.
                zeileGit(ResourceStrings.LookupString(65264)) = MxID
                zeileGit(ResourceStrings.LookupString(13887)) = dbZeile(ResourceStrings.LookupString(240820))
                ' Two record fields are joined with a separator, and a DBNull field becomes an
                ' empty string through ToString.
                zeileGit(ResourceStrings.LookupString(375024)) = dbZeile(ResourceStrings.LookupString(683378)).ToString & ResourceStrings.LookupString(29612) & dbZeile(ResourceStrings.LookupString(683386)).ToString

                ' The prefixed column stays empty for DBNull or an empty value, so the prefix
                ' never appears on its own.
                If dbZeile(ResourceStrings.LookupString(240499)) Is DBNull.Value Then
                    zeileGit(ResourceStrings.LookupString(375031)) = ""
                Else
                    If dbZeile(ResourceStrings.LookupString(240499)).ToString.Length > 0 Then
                        zeileGit(ResourceStrings.LookupString(375031)) = ResourceStrings.LookupString(683362) & dbZeile(ResourceStrings.LookupString(240499)).ToString
                    Else
                        zeileGit(ResourceStrings.LookupString(375031)) = ""
                    End If
                End If
                ' The record field is split into parts, and each part equal to the looked-up flag
                ' yields a picture path numbered by its 1-based position. The paths fill the
                ' numbered columns from 1 with no gaps, and the rest up to 9 are set to empty. For
                ' example, parts flag, other, flag give files 1 and 3 in columns 1 and 2, with
                ' columns 3 to 9 empty.
                Dim satz = dbZeile(ResourceStrings.LookupString(239653)).ToString
                Dim siz As String() = Split(satz, ResourceStrings.LookupString(19217))
                Dim theFile = Application.StartupPath & AppGlobals.PictureFolder
                Dim l1 As New List(Of String)
                Dim cou As Integer = 0
                For i As Integer = 0 To siz.Count - 1
                    If siz(i) = ResourceStrings.LookupString(23764) Then
                        l1.Add(theFile & ResourceStrings.LookupString(683349) & (i + 1).ToString & ResourceStrings.LookupString(155417))
                    End If
                Next
                Dim cou1 = l1.Count
                For i As Integer = 1 To cou1
                    zeileGit(ResourceStrings.LookupString(135918) & CStr(i)) = l1(i - 1)
                Next
                For i As Integer = l1.Count + 1 To 9
                    zeileGit(ResourceStrings.LookupString(135918) & CStr(i)) = ""
                Next
                mdta.Rows.Add(zeileGit)
            Next

            ' This final pass runs after all grid rows are merged. Each table row whose ID column
            ' is a dictionary key gets a separator and its stored suffix appended to the column
            ' the repeats summed. So the suffix is added once, after the sum, and is empty where a
            ' mismatch cleared it. CInt here throws for any row, including rows already in a
            ' passed-in table, whose ID value is not an integer.
            If alleaktualisieren Then
                For Each DaRow As DataRow In mdta.Rows

                    If ListeBlauePositionen.Keys.Contains(CInt(DaRow(ResourceStrings.LookupString(683359)))) Then
                        DaRow(ResourceStrings.LookupString(683272)) = DaRow(ResourceStrings.LookupString(683272)).ToString & ResourceStrings.LookupString(29325) & ListeBlauePositionen(CInt(DaRow(ResourceStrings.LookupString(683359))))
                    End If
                Next
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Erstellt und öffnet einen Bericht der Arbeitsanweisungen.
    ''' </summary>
    ''' <param name="mgr">Das DataGridView</param>
    ''' <param name="alleaktualisieren">Wenn True, werden alle Zeilen übernommen.</param>
    Public Sub CreateReport(mgr As DataGridView, alleaktualisieren As Boolean, Optional ReportmitHG As Boolean = False, Optional Zustand As DatabaseUpdater.Zustand = DatabaseUpdater.Zustand.Modu_Standard)
        ' DictTitel holds the report's title fields. Hashtable.Add throws on a key that is already
        ' present, so the keys added here must not overlap those that frmUeber.StatusFuerAusdruck
        ' adds.
        Dim DictTitel As New Hashtable
        Try
            Dim tscPan As DataTable = Nothing
            Dim dbAnw As New DBDaten(AppGlobals.FDB)
            ' Only the first row of this query is read. With no row, Rows(0) throws and the Catch
            ' reports it before any report is built.
            dbAnw.HoleDaten(ResourceStrings.LookupString(43247), True, False)
            Dim Foot As String
            ' When the field is DBNull, the footer falls back to the separator lookup. Otherwise
            ' GetDisplayLabel turns the stored number into a label.
            If dbAnw.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)) Is DBNull.Value Then
                Foot = ResourceStrings.LookupString(29325)
            Else
                Foot = GetDisplayLabel(CInt(dbAnw.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)).ToString))
            End If

            tscPan = Nothing
            DictTitel.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(683352))
            DictTitel.Add(ResourceStrings.LookupString(16309), ReadSettingValue())
            DictTitel.Add(ResourceStrings.LookupString(15608), ReadSettingValue())

            ' The table is created here rather than in FillReportRows, so it exists before filling
            ' starts. FillReportRows handles its own errors, so a failed fill still produces a
            ' report with the rows added so far.
            CreateReportTable(tscPan)
            Dim datum As String = Now.ToShortDateString
            DictTitel.Add(ResourceStrings.LookupString(16319), datum)
            DictTitel.Add(ResourceStrings.LookupString(16294), Foot)

            'Status einfügen
            My.Forms.frmUeber.StatusFuerAusdruck(DictTitel, Wegweiser.frmUeber.Variante.Variante2, ReportmitHG, Zustand)

            DictTitel.Add(ResourceStrings.LookupString(235468), ResourceStrings.LookupString(676512))
            DictTitel.Add(ResourceStrings.LookupString(374982), "")
            ' Filling happens only after all title fields are set, and it takes the grid rows
            ' chosen by alleaktualisieren and the selection.
            FillReportRows(mgr, tscPan, alleaktualisieren)

            Dim bericht As New Wegweiser.clsBerichteKreieren
            Dim dataset As New DataSet
            ' The table is cleared and removed from the dataset after SchreibeBericht returns, so
            ' the report must have read its data by then. A DataTable can belong to only one
            ' DataSet at a time.
            dataset.Tables.Add(tscPan)
            bericht.SchreibeBericht(dataset, ResourceStrings.LookupString(676599), DictTitel, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
            tscPan.Rows.Clear()
            dataset.Tables.Remove(tscPan)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Module
