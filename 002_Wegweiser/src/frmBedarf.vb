' Builds a due-items grid: one row per record whose ID is in LiPers, and one column per item whose
' ID is in LiQuali. Only cells whose status is due on or before the chosen reference date are
' kept, and rows and columns left empty are removed. Load picks tab-specific resource strings and
' preloads DB and DB2 according to AppGlobals.ActiveTab, then calls initList. initList runs
' Bedarfsdaten_holen to build dt, binds it, and hands it to Termine_durchlaufen, which trims it
' and then calls DGV_Spalten_Resize and ganischUntersch. The reference date, the hide checkbox and
' the Enter key rerun initList. The visible grid also feeds a two-table report (Bericht_erstellen
' with fuellT1, fuellT2 and Spaltefuellen), a delimited text export and a detail dialog for the
' selected row.
Imports lorreVel

Public Class frmBedarf

    ''' <summary>
    ''' Caller sets this before the form loads; Load writes it into the title label and appends it
    ''' to the window caption.
    ''' </summary>
    Public strTitel As String = ""
    ''' <summary>
    ''' When not empty, Load rewrites the title label as strTitel, a looked-up separator text, then
    ''' this value, replacing the plain strTitel title.
    ''' </summary>
    Public strOrg As String = ""
    Public SortSpalte As String = ""            'Übergabeparameter für Sortierung der Datagridview, wird nicht wirklich benötigt
    Public strRichtung As String = ""           'sortrichtung der datagridview
    ''' <summary>
    ''' Record IDs whose rows are fetched; if the list is empty, Bedarfsdaten_holen returns before
    ''' replacing dt.
    ''' </summary>
    Public LiPers As New List(Of Integer)
    ''' <summary>
    ''' Item IDs that become the grid's extra columns; the caller must assign the list, since the
    ''' field starts as Nothing and Bedarfsdaten_holen enumerates it.
    ''' </summary>
    Public LiQuali As List(Of Integer)
    ''' <summary>
    ''' Read only by ganischUntersch, which then swaps one looked-up fragment of the status label
    ''' text for another.
    ''' </summary>
    Public bOverview As Boolean = False         'Gesamtüberblick Modus wenn True
    ''' <summary>
    ''' Tab-dependent suffix chosen in Load; it is appended to the form name to build the help
    ''' destination and the column-selection key passed to frmReportSpaltenauswahl.
    ''' </summary>
    Dim obStrecken As String = ""
    ''' <summary>
    ''' Filled in Load with a tab-specific query and passed as a table to
    ''' DatabaseMaintenance.GetRecordStatus for every tab except the two examination tabs.
    ''' </summary>
    Dim DB As New DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Second preloaded table, passed to GetRecordStatus together with DB.
    ''' </summary>
    Dim DB2 As New DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Table bound to MainGrid; Bedarfsdaten_holen replaces it and Termine_durchlaufen edits it in
    ''' place.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' Passed through to SchreibeBericht; PrintButton sets it True and ReportButton sets it False
    ''' before building the report.
    ''' </summary>
    Dim bclicked As Boolean = False
    Dim bshowdeleted As Boolean = True
    ''' <summary>
    ''' Starts True so HideDeletedCheckBox changes do not reload the grid until Load has finished
    ''' and cleared it.
    ''' </summary>
    Dim bDontCheck As Boolean = True


    ''' <summary>
    ''' Runs once before the first display. Everything initList depends on must be prepared first:
    ''' the preloaded DB and DB2 tables, obStrecken and the reference date.
    ''' </summary>
    Private Sub frmBedarf_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bshowdeleted = False
        Font = lorreVel.modShared.gFntStd
        ' The print button is shown only when this updater flag is set; its Enabled state is later
        ' switched by ganischUntersch.
        PrintButton.Visible = DatabaseUpdater.SkipRegistryCheck
        offTop = 48 * DatabaseUpdater.UiScale
        ' Hooks the grid into the shared highlighter before any data source is bound.
        DatabaseUpdater.ControlHighlighter.InitializeGrid(MainGrid)

        If Not strTitel = "" Then JvLblTtl1.setText(strTitel, 40)                     'überschrift mit Dokumentenname in Formcaption schreiben
        ' Both title lines may run; when strOrg is set, this second call overwrites the label
        ' written by the previous line.
        If Not strOrg = "" Then JvLblTtl1.setText(strTitel & ResourceStrings.LookupString(54134) & strOrg, 40)
        Me.Text = ResourceStrings.LookupString(54122) & strTitel

        ' Closing the date picker's dropdown reloads the grid through actBodyRefresh, so a newly
        ' chosen date is applied at once.
        AddHandler ReferenceDate.DatumSchliessen, AddressOf actBodyRefresh

        ' Each toolbar image is scaled to the configured thumbnail size. Its Tag gets a looked-up
        ' text, because the hover handlers replace the Image object each time.
        ExportButton.Image = My.Resources.vtz.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ExportButton.Image.Tag = ResourceStrings.LookupString(29854)
        ReportButton.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ReportButton.Image.Tag = ResourceStrings.LookupString(30587)
        CloseButton.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CloseButton.Image.Tag = ResourceStrings.LookupString(29917)
        ReportConfigButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ReportConfigButton.Image.Tag = ResourceStrings.LookupString(30562)

        ' Per tab this fixes three things: the help and config suffix, the panel background, and
        ' the two lookup tables that GetRecordStatus reads. A tab not listed leaves DB and DB2
        ' empty and obStrecken blank.
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Qualifikationen
                obStrecken = ResourceStrings.LookupString(54110)
                Panel1.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                DB.HoleDaten(ResourceStrings.LookupString(54104), True, False)
                DB2.HoleDaten(ResourceStrings.LookupString(53439), True, False)
            Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                obStrecken = ResourceStrings.LookupString(53395)
                Panel1.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                DB.HoleDaten(ResourceStrings.LookupString(53404), True, False)
                DB2.HoleDaten(ResourceStrings.LookupString(53492), True, False)
            Case AppGlobals.SelectedTabNames.PSA
                obStrecken = ResourceStrings.LookupString(4020)
                Panel1.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                DB.HoleDaten(ResourceStrings.LookupString(53463), True, False)
                DB2.HoleDaten(ResourceStrings.LookupString(53440), True, False)
            Case AppGlobals.SelectedTabNames.UnterwNachweis
                obStrecken = ResourceStrings.LookupString(53284)
                Panel1.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                DB.HoleDaten(ResourceStrings.LookupString(53293), True, False)
                DB2.HoleDaten(ResourceStrings.LookupString(53260), True, False)
            Case AppGlobals.SelectedTabNames.AMVUntersuchung
                obStrecken = ResourceStrings.LookupString(53359)
                Panel1.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                DB.HoleDaten(ResourceStrings.LookupString(53334), True, False)
                DB2.HoleDaten(ResourceStrings.LookupString(53684), True, False)
            ' The suitability-examination tab reuses the first query of the AMV examination tab
            ' and differs only in the DB2 query.
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                obStrecken = ResourceStrings.LookupString(53645)
                Panel1.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                DB.HoleDaten(ResourceStrings.LookupString(53334), True, False)
                DB2.HoleDaten(ResourceStrings.LookupString(53749), True, False)

        End Select
        ReferenceDate.jvFormat = DatabaseUpdater.GetShortDatePattern()
        ReferenceDate.Datum.Format = DateTimePickerFormat.Short
        ' The reference date starts at the current moment; Termine_durchlaufen compares against
        ' its Date part only.
        ReferenceDate.Datum.Value = Now
        ' The first fill happens here, after the date is set, because the due check reads
        ' ReferenceDate.Datum.Value.
        initList()
        ' Only after the first fill may checkbox changes trigger reloads.
        bDontCheck = False
    End Sub
    ''' <summary>
    ''' Single refresh path used by Load, the date events, the checkbox and the Enter key: rebuild
    ''' dt, bind it, then trim it. Termine_durchlaufen works on the same table object the grid is
    ''' bound to.
    ''' </summary>
    Private Sub initList()
        Dim bCheck As Boolean

        bCheck = Bedarfsdaten_holen()

        MainGrid.DataSource = dt

        ' Two is the index of the last fixed leading column. Columns after it are item columns to
        ' evaluate, and columns 1 and 2 are pre-marked as kept.
        Termine_durchlaufen(2)

    End Sub

    ''' <summary>
    ''' Rebuilds dt in two stages. First it copies the base rows for the LiPers IDs. Then it appends
    ''' one empty column per row of a second query over the LiQuali IDs. If an exception is raised,
    ''' it is reported through clsJvErr and the method falls through to return False.
    ''' </summary>
    Private Function Bedarfsdaten_holen() As Boolean
        Try

            Dim DBLoc As New DBDaten(AppGlobals.FDB)
            Dim DBLoc2 As New DBDaten(AppGlobals.FDB)
            Dim addcolumn As DataColumn
            Dim SQLStr As String = ""              'Speicher für SQLStr
            Dim strpers As String = ""             'Speicher für die ID-Liste
            Dim SQLStr1 As String = ""              'Speicher für SQLStr
            Dim strHide As String

            ' Stays empty unless the hide checkbox is ticked; it is spliced between the two halves
            ' of the second query's tail.
            strHide = ""
            'Hide Deleted?
            If HideDeletedCheckBox.Checked Then strHide = ResourceStrings.LookupString(53709)
            'Suchkriterien ermitteln aus Erfassungsfeldern
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then
                ' The base query differs for the work-equipment and PSA tabs; all other tabs share
                ' one base query.
                SQLStr = ResourceStrings.LookupString(53564)

            ElseIf AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then
                SQLStr = ResourceStrings.LookupString(53589)
            Else
                SQLStr = ResourceStrings.LookupString(55030)
            End If
            ' With no IDs, dt is not replaced, so the grid keeps whatever table it had before.
            If LiPers.Count = 0 Then
                Return False
            Else
                ' Joins the IDs, each followed by the looked-up separator. For IDs 4 and 7 this
                ' gives 4, separator, 7, separator, and the next line cuts the final character,
                ' which assumes a one-character separator.
                For Each p As Integer In LiPers
                    strpers &= p.ToString & ResourceStrings.LookupString(19217)
                Next
                strpers = strpers.Substring(0, strpers.Length - 1)
                SQLStr &= strpers & ResourceStrings.LookupString(54824)
                ' Sends the base text, the ID list and the looked-up tail as a single query
                ' string.
                DBLoc.HoleDaten(SQLStr, True, False)
                DBLoc.Speichern("", Nothing)
                ' Clone copies only the schema, so rows are copied cell by cell into a table that
                ' is separate from DBLoc's table.
                dt = DBLoc.Tabelle.Clone
                For i As Integer = 0 To DBLoc.Tabelle.Rows.Count - 1
                    Dim dr As DataRow
                    dr = dt.NewRow
                    For j As Integer = 0 To DBLoc.Tabelle.Columns.Count - 1
                        dr(j) = DBLoc.Tabelle.Rows(i)(j)
                    Next
                    dt.Rows.Add(dr)
                Next
                'Ausschreibungsdaten der SQLStr Quellen als spalten in der tabelle als addcolumn hinzufügen

                DBLoc = New DBDaten(AppGlobals.FDB)
                ' Each tab selects a head for the item query and a tail that wraps the hide
                ' filter. The AMV and suitability tabs share one pair.
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Qualifikationen Then

                    SQLStr = ResourceStrings.LookupString(54806)
                    SQLStr1 = ResourceStrings.LookupString(54886) & strHide & ResourceStrings.LookupString(54883)
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.UnterwNachweis Then

                    SQLStr = ResourceStrings.LookupString(54879)
                    SQLStr1 = ResourceStrings.LookupString(54886) & strHide & ResourceStrings.LookupString(55209)
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then

                    SQLStr = ResourceStrings.LookupString(55169)
                    SQLStr1 = ResourceStrings.LookupString(54886) & strHide & ResourceStrings.LookupString(55250)
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then

                    SQLStr = ResourceStrings.LookupString(55233)
                    SQLStr1 = ResourceStrings.LookupString(54886) & strHide & ResourceStrings.LookupString(55071)

                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then

                    SQLStr = ResourceStrings.LookupString(55050)
                    SQLStr1 = ResourceStrings.LookupString(54886) & strHide & ResourceStrings.LookupString(55128)

                End If
                ' Reuses strpers to join the item IDs in the same way as the record IDs above.
                strpers = ""
                For Each q As Integer In LiQuali
                    strpers &= q.ToString & ResourceStrings.LookupString(19217)
                Next
                If LiQuali.Count > 0 Then
                    strpers = strpers.Substring(0, strpers.Length - 1)
                End If
                ' An empty item list ends the method with dt holding only the base columns and
                ' rows, so Termine_durchlaufen then has no item columns to evaluate.
                If strpers <> "" Then
                    SQLStr &= strpers & SQLStr1
                    DBLoc.HoleDaten(SQLStr, True, False)
                Else
                    Return False
                End If

                'jetzt beginnend bei spalte 3 die spalten hinzufügen
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Qualifikationen Then 'andere struktur
                    ' One new column per item row. The name is taken from a field with special
                    ' characters replaced, and a suffix is added if that name already exists in
                    ' dt. The caption holds the value that Termine_durchlaufen later uses to look
                    ' up the column's status.
                    For Each lirw As DataRow In DBLoc.Tabelle.Rows
                        Dim strspalte As String = lorreVel.modShared.replaceSpecChars2(lirw(ResourceStrings.LookupString(12567)).ToString)
                        addcolumn = New DataColumn
                        If dt.Columns.Contains(strspalte) Then
                            addcolumn.ColumnName = strspalte & ResourceStrings.LookupString(17865)
                        Else
                            addcolumn.ColumnName = strspalte
                        End If
                        addcolumn.Caption = lirw(ResourceStrings.LookupString(54450)).ToString
                        ' When the numeric field is above 1, a second suffix is appended. The
                        ' duplicate check above looked only at the name before this suffix was
                        ' added.
                        If CInt(lirw(ResourceStrings.LookupString(54457)).ToString) > 1 Then addcolumn.ColumnName &= ResourceStrings.LookupString(54432)    'Zusatz für nicht erstversion
                        dt.Columns.Add(addcolumn)
                    Next
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then
                    ' Same column building as for qualifications, reading the name and caption
                    ' from fields specific to work equipment.
                    For Each lirw As DataRow In DBLoc.Tabelle.Rows
                        Dim strspalte As String = lorreVel.modShared.replaceSpecChars2(lirw(ResourceStrings.LookupString(62182)).ToString)
                        addcolumn = New DataColumn
                        If dt.Columns.Contains(strspalte) Then
                            addcolumn.ColumnName = strspalte & ResourceStrings.LookupString(17865)
                        Else
                            addcolumn.ColumnName = strspalte
                        End If
                        addcolumn.Caption = lirw(ResourceStrings.LookupString(1092)).ToString()
                        If CInt(lirw(ResourceStrings.LookupString(54457)).ToString) > 1 Then addcolumn.ColumnName &= ResourceStrings.LookupString(54432)    'Zusatz für nicht erstversion
                        dt.Columns.Add(addcolumn)
                    Next
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then
                    ' Same column building, reading the PSA-specific name and caption fields.
                    For Each lirw As DataRow In DBLoc.Tabelle.Rows
                        Dim strspalte As String = lorreVel.modShared.replaceSpecChars2(lirw(ResourceStrings.LookupString(14463)).ToString)
                        addcolumn = New DataColumn
                        If dt.Columns.Contains(strspalte) Then
                            addcolumn.ColumnName = strspalte & ResourceStrings.LookupString(17865)
                        Else
                            addcolumn.ColumnName = strspalte
                        End If
                        addcolumn.Caption = lirw(ResourceStrings.LookupString(14864)).ToString()
                        If CInt(lirw(ResourceStrings.LookupString(54457)).ToString) > 1 Then addcolumn.ColumnName &= ResourceStrings.LookupString(54432)    'Zusatz für nicht erstversion
                        dt.Columns.Add(addcolumn)
                    Next
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.UnterwNachweis Then
                    ' Same column building, reading the instruction-record fields.
                    For Each lirw As DataRow In DBLoc.Tabelle.Rows
                        Dim strspalte As String = lorreVel.modShared.replaceSpecChars2(lirw(ResourceStrings.LookupString(12669)).ToString)
                        addcolumn = New DataColumn
                        If dt.Columns.Contains(strspalte) Then
                            addcolumn.ColumnName = strspalte & ResourceStrings.LookupString(17865)
                        Else
                            addcolumn.ColumnName = strspalte
                        End If
                        addcolumn.Caption = lirw(ResourceStrings.LookupString(54418)).ToString()
                        If CInt(lirw(ResourceStrings.LookupString(54457)).ToString) > 1 Then addcolumn.ColumnName &= ResourceStrings.LookupString(54432)    'Zusatz für nicht erstversion
                        dt.Columns.Add(addcolumn)
                    Next
                End If
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then
                    ' Both examination tabs build their columns from the same fields; the caption
                    ' is set before the name is chosen, which has no effect on the result.
                    For Each lirw As DataRow In DBLoc.Tabelle.Rows
                        Dim strspalte As String = lorreVel.modShared.replaceSpecChars2(lirw(ResourceStrings.LookupString(54404)).ToString)
                        addcolumn = New DataColumn
                        addcolumn.Caption = lirw(ResourceStrings.LookupString(54413)).ToString()
                        If dt.Columns.Contains(strspalte) Then
                            addcolumn.ColumnName = strspalte & ResourceStrings.LookupString(17865)
                        Else
                            addcolumn.ColumnName = strspalte
                        End If
                        If CInt(lirw(ResourceStrings.LookupString(54457)).ToString) > 1 Then addcolumn.ColumnName &= ResourceStrings.LookupString(54432)    'Zusatz für nicht erstversion
                        dt.Columns.Add(addcolumn)

                    Next
                End If


            End If
        Catch ex As Exception
            ' Failures are reported and swallowed, leaving dt in whatever state it had reached.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return False
    End Function
    ''' <summary>
    ''' For every cell after column strMaxCols, gets a status and keeps the due date text only when
    ''' the status is Due and the date is not after the reference date; otherwise the cell is
    ''' blanked. It then removes item columns without any kept value and rows without any kept cell.
    ''' </summary>
    Private Sub Termine_durchlaufen(strMaxCols As Integer)
        Try
            Dim datwert As String = ""                  'Speicher für Termin in der Zelle, der aktualisiert werden soll
            Dim jobwert As String = ""                  'Speicher für Terminbezeichung, der aktualisiert werden soll
            Dim jobMerken As String = ""
            Dim intAkt_ID As Integer = 0                'Speicherung der akt. ID der akt. Zeile des DGV
            Dim bAnyRowdeleted As Boolean
            Dim empty As New List(Of Integer)
            Dim hasvalues As New List(Of Integer)
            Dim DBLoc As New DBDaten(AppGlobals.FDB)
            Dim DBLoc2 As New DBDaten(AppGlobals.FDB)
            Dim DBLoc3 As New DBDaten(AppGlobals.FDB)
            ' The examination tabs do their own lookup against three preloaded tables instead of
            ' calling GetRecordStatus.
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then
                DBLoc.HoleDaten(ResourceStrings.LookupString(54519), True, False)
                DBLoc2.HoleDaten(ResourceStrings.LookupString(54508), True, False)
                DBLoc3.HoleDaten(ResourceStrings.LookupString(54474), True, False)
            End If
            'strFuellArray mit der aktuellen Spaltenanzahl zuordnen
            For i As Integer = 1 To strMaxCols Step 1
                ' Pre-marks columns 1 to strMaxCols as having values, so the removal loop below
                ' never drops these fixed columns.
                hasvalues.Add(i)
            Next
            'Zeilen durchlaufen

            For i As Integer = 0 To dt.Rows.Count - 1
                ' Set True when any cell in this row keeps a date; rows left False are collected
                ' for removal.
                bAnyRowdeleted = False
                For j As Integer = strMaxCols + 1 To dt.Columns.Count - 1
                    Dim blöschen As Boolean = False
                    Dim objAuswertung As DatabaseMaintenance.ReportSection = DatabaseMaintenance.ReportSection.None
                    If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then
                        ' The column caption is appended to a looked-up filter prefix. The first
                        ' matching row supplies the interval, so each examination caption must
                        ' match at least one row, or the whole pass stops in the Catch below.
                        Dim Untersuchungsdaten() As DataRow = DBLoc3.Tabelle.Select(ResourceStrings.LookupString(54278) & dt.Columns(j).Caption.ToString)
                        Dim interv As Integer = CInt(Untersuchungsdaten(0)(ResourceStrings.LookupString(54285)))
                        ' Filters the history by both the column caption and the row's ID in
                        ' column 0; only the first match is evaluated.
                        Dim drw() As DataRow = DBLoc2.Tabelle.Select(ResourceStrings.LookupString(54278) & dt.Columns(j).Caption.ToString & ResourceStrings.LookupString(54396) & dt.Rows(i)(0).ToString)
                        'gibt es eine Untersuchungshistorie
                        If drw.Count > 0 Then
                            ' Details for the first history entry are passed to GetValidityState,
                            ' which also writes the date text into datwert.
                            Dim jobdetail() As DataRow = DBLoc.Tabelle.Select(ResourceStrings.LookupString(54381) & drw(0)(ResourceStrings.LookupString(14056)).ToString)
                            objAuswertung = DatabaseMaintenance.GetValidityState(jobdetail, interv, datwert, ReferenceDate.Datum.Value.Date.ToShortDateString)
                        End If
                    Else
                        ' Every other tab delegates to GetRecordStatus, which fills datwert by
                        ' reference alongside its result.
                        objAuswertung = DatabaseMaintenance.GetRecordStatus(dt.Rows(i)(0).ToString, dt.Columns(j).Caption, jobwert, jobMerken, AppGlobals.ActiveTab, DB.Tabelle, DB2.Tabelle, ReferenceDate.Datum.Value.Date, datwert)
                    End If
                    ' Any status other than Due, including the default None when an examination
                    ' has no history, blanks the cell.
                    If objAuswertung = DatabaseMaintenance.ReportSection.Due Then
                        Dim cand As Date = DateTime.MinValue
                        Try
                            ' Unparsable date text leaves cand at DateTime.MinValue, which always
                            ' passes the comparison below, so the text is still shown.
                            cand = CDate(datwert)
                        Catch ex As Exception

                        End Try
                        If cand <= ReferenceDate.Datum.Value.Date Then
                            ' A looked-up fragment is removed from the date text before it is
                            ' written back into dt.
                            dt.Rows(i)(j) = Replace(datwert, ResourceStrings.LookupString(54352), "")  'DGV Wert wird zurückgeschrieben
                            If Not hasvalues.Contains(j) Then hasvalues.Add(j) 'Zeile mit einem Inhalt gefüllt
                            bAnyRowdeleted = True
                        Else
                            dt.Rows(i)(j) = ""  'DGV Wert wird zurückgeschrieben
                        End If
                    Else
                        dt.Rows(i)(j) = ""  'DGV Wert wird zurückgeschrieben
                    End If
                Next
                ' Rows with no kept cell are queued by index in ascending order.
                If Not bAnyRowdeleted Then empty.Add(i)
            Next
            ' Runs from the last column down to strMaxCols so each removal leaves lower indices
            ' unchanged. Column 2 is kept through the pre-marked list, and columns 0 and 1 are
            ' never examined.
            For k As Integer = dt.Columns.Count - 1 To strMaxCols Step -1
                If Not hasvalues.Contains(k) Then dt.Columns.Remove(dt.Columns(k))
            Next
            ' Reversing the ascending row indices removes the highest rows first. For queued rows
            ' 1 and 3, row 3 goes first, so index 1 still points to the intended row.
            empty.Reverse()
            For Each n As Integer In empty
                dt.Rows.Remove(dt.Rows(n))
            Next
            Dim bornotborn As Boolean = False
            ' hasvalues starts with strMaxCols entries, so a larger count means at least one item
            ' column kept a due date.
            If hasvalues.Count > strMaxCols Then bornotborn = True
            DGV_Spalten_Resize()
            ganischUntersch(bornotborn)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the bound grid: equal fill weight for visible columns from index 2, a hidden ID
    ''' column 0, and column 2 shown only for PSA and work equipment.
    ''' </summary>
    Private Sub DGV_Spalten_Resize()
        Dim DBLoc As New DBDaten(AppGlobals.FDB)
        Try
            ' Requires at least three columns, since columns 0 to 2 are addressed directly below.
            If MainGrid.Columns.Count < 3 Then Exit Sub
            For s As Integer = 2 To MainGrid.Columns.Count - 1
                If MainGrid.Columns(s).Visible Then
                    MainGrid.Columns(s).FillWeight = 100
                    MainGrid.Columns(s).ToolTipText = ""
                End If
            Next
            ' Column 0 holds the record ID that DialogAufmachen reads from hidden cell 0.
            MainGrid.Columns(0).Visible = False
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then
                MainGrid.Columns(2).Visible = True
                MainGrid.Columns(2).Width = 100
            Else
                MainGrid.Columns(2).Visible = False
            End If
            MainGrid.Columns(1).Width = 130
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Sets the text above the grid and whether printing is enabled. True means at least one due
    ''' column remained, and a tab-specific text is set before returning early.
    ''' </summary>
    Private Sub ganischUntersch(Optional bExtracolors As Boolean = False)
        Dim bDeleted As Boolean = bExtracolors
        If bDeleted Then
            PrintButton.Enabled = True
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    TableTextLabel.Text = ResourceStrings.LookupString(54363)
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                    TableTextLabel.Text = ResourceStrings.LookupString(55999)
                Case AppGlobals.SelectedTabNames.PSA
                    TableTextLabel.Text = ResourceStrings.LookupString(56208)
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    TableTextLabel.Text = ResourceStrings.LookupString(55434)
                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                    TableTextLabel.Text = ResourceStrings.LookupString(55802)
                Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    TableTextLabel.Text = ResourceStrings.LookupString(57065)
            End Select
            Exit Sub
        End If

        ' No due entries: printing is disabled and the label gets the tab's no-results text.
        PrintButton.Enabled = False
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Qualifikationen Then TableTextLabel.Text = ResourceStrings.LookupString(57295)
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then TableTextLabel.Text = ResourceStrings.LookupString(57183)
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then TableTextLabel.Text = ResourceStrings.LookupString(56535)
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.UnterwNachweis Then TableTextLabel.Text = ResourceStrings.LookupString(56440)
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then TableTextLabel.Text = ResourceStrings.LookupString(56713)
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then TableTextLabel.Text = ResourceStrings.LookupString(56607)

        ' Overview mode replaces one looked-up fragment of the label text with another.
        If bOverview Then
            TableTextLabel.Text = TableTextLabel.Text.Replace(ResourceStrings.LookupString(49832), ResourceStrings.LookupString(49871))     'aktuell und erledigt zusammenführen
        End If

        ' The looked-up suffix is appended only on this no-results branch; the early-return branch
        ' above does not get it.
        TableTextLabel.Text &= ResourceStrings.LookupString(49693)


    End Sub



    Private Sub CloseButton_Click(sender As Object, e As System.EventArgs) Handles CloseButton.Click

        Me.Close()
    End Sub

    Private Sub ReportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportButton.Click
        ' Marks this run as coming from ReportButton; PrintButton runs the same code with the flag
        ' set True.
        bclicked = False
        Bericht_erstellen()


    End Sub
    ''' <summary>
    ''' Builds the report from what is visible in the grid. It collects parameters in a hashtable,
    ''' resolves the column layout string, builds table 1 rows and table 2 headers for each visible
    ''' item column, and passes both tables to clsBerichteKreieren.
    ''' </summary>
    Private Sub Bericht_erstellen()

        Try
            ' Stops with a message when filtering or trimming has left no visible rows.
            If MainGrid.Rows.GetRowCount(DataGridViewElementStates.Visible) < 1 Then
                MsgBox(ResourceStrings.LookupString(49760), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim dtTab1 As DataTable = Nothing
            Dim dtTab2 As DataTable = Nothing
            Dim ht As New Hashtable
            Dim strRPT As String = ""      'Name der Vorlage
            Dim titel As String = ""
            ' Fixed parameters shared by all tabs: settings values, today's date as the filter
            ' text, the reference date and a key that maps to its own text.
            ht.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Dim strfilt As String = Now.Date.ToShortDateString
            ht.Add(ResourceStrings.LookupString(16319), strfilt)          'Filter 
            ht.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            ht.Add(ResourceStrings.LookupString(50070), ReferenceDate.Datum.Value.ToShortDateString.ToString) 'Bezugsdatum
            ht.Add(ResourceStrings.LookupString(50077), ResourceStrings.LookupString(50077))
            ' Each tab adds its own title parameters and takes its layout string from a user
            ' setting; work equipment and PSA add one more parameter.
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    ht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(50049))
                    ht.Add(ResourceStrings.LookupString(50172), ResourceStrings.LookupString(12573))
                    titel = ResourceStrings.LookupString(50146)
                    strRPT = My.Settings.frmBedarfQuali
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    ht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(50134))
                    ht.Add(ResourceStrings.LookupString(50172), ResourceStrings.LookupString(12655))
                    titel = ResourceStrings.LookupString(50146)
                    strRPT = My.Settings.frmBedarfUnterw
                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                    ht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(50114))
                    ht.Add(ResourceStrings.LookupString(50172), ResourceStrings.LookupString(12610))
                    titel = ResourceStrings.LookupString(50146)
                    strRPT = My.Settings.frmBedarfVorsorge
                Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    ht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(49971))
                    ht.Add(ResourceStrings.LookupString(50172), ResourceStrings.LookupString(12617))
                    titel = ResourceStrings.LookupString(50146)
                    strRPT = My.Settings.frmBedarfEignung
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                    ht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(49943))
                    ht.Add(ResourceStrings.LookupString(50172), ResourceStrings.LookupString(3022))
                    ht.Add(ResourceStrings.LookupString(49930), ResourceStrings.LookupString(29313))
                    titel = ResourceStrings.LookupString(50047)
                    strRPT = My.Settings.frmBedarfArbeit
                Case AppGlobals.SelectedTabNames.PSA
                    ht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(50019))
                    ht.Add(ResourceStrings.LookupString(50172), ResourceStrings.LookupString(15605))
                    ht.Add(ResourceStrings.LookupString(49930), ResourceStrings.LookupString(29313))
                    titel = ResourceStrings.LookupString(50015)
                    strRPT = My.Settings.frmBedarfPsa
            End Select

            ' A layout string shorter than five characters counts as unset; a fallback is then
            ' read from the first row of a query on the secondary connection, keyed by the report
            ' title.
            If strRPT.Length < 5 Then
                Dim dbl As New DBDaten(AppGlobals.SecondaryConnection)
                Dim strl As String = ResourceStrings.LookupString(49987) & titel & ResourceStrings.LookupString(22239)
                dbl.HoleDaten(strl, True, False)
                strRPT = dbl.Tabelle.Rows(0)(ResourceStrings.LookupString(49285)).ToString
            End If
            strRPT = strRPT.Trim
            ' After the fallback, a layout string that is still too short means no report can be
            ' built.
            If strRPT.Length < 5 Then
                MsgBox(ResourceStrings.LookupString(49288), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            fuellT1(dtTab1, ht, strRPT)
            fuellT2(dtTab2)
            ' Columns 0 to 2 are fixed columns, so report columns start at index 3 and hidden grid
            ' columns are skipped.
            Dim colcount As Integer = 3     'Initialisierung für die Tabelle 1&2
            For i As Integer = colcount To MainGrid.Columns.Count - 1
                If MainGrid.Columns(i).Visible = True Then Spaltefuellen(dtTab1, dtTab2, ht, i)
            Next
            Dim ds As New DataSet()
            ds.Tables.Add(dtTab1)
            ds.Tables.Add(dtTab2)
            Dim js As New clsBerichteKreieren
            ' The bclicked flag from the clicked button is passed through as the last argument.
            js.SchreibeBericht(ds, ResourceStrings.LookupString(49347), ht, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), bclicked)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Turns the layout string into table 1's columns and into three hashtable entries per data
    ''' line: source field name, title and width percentage. The line count is padded to 21, and a
    ''' cross-reference column is added at the end.
    ''' </summary>
    Private Sub fuellT1(ByRef dtTab1 As DataTable, ByRef ht As Hashtable, strcols As String)

        Try
            Dim i As Integer
            Dim Titelanzahl As Integer = 0
            Dim dict As New SortedDictionary(Of Integer, frmUeber.Spaltenwert)
            ' The layout string is a flat list of groups of six fields: field name, weight,
            ' ordering key, title, standard title and visible flag.
            Dim obsplitsplit As String() = Split(strcols, ResourceStrings.LookupString(22790))
            Dim obsp As String() = obsplitsplit
            Dim punkt As Integer = 0
            Dim colcount As Integer
            ' The number of groups minus one. For 12 fields this gives 2 groups, so k runs 0 to 1;
            ' CInt rounds, so 13 fields also give 2 groups.
            colcount = CInt(obsp.Count / 6) - 1
            Dim rows As Integer = 21

            For k As Integer = 0 To colcount
                Dim s As New frmUeber.Spaltenwert
                s.Spaltenname = obsp(punkt)
                s.Gewicht = CInt(obsp(punkt + 1))
                i = CInt(obsp(punkt + 2))
                s.Titel = obsp(punkt + 3)
                ' A title equal to the looked-up marker text contributes no weight but is still
                ' added when visible.
                If s.Titel = ResourceStrings.LookupString(49352) Then s.Gewicht = 0
                s.Standardtitel = obsp(punkt + 4)
                s.Sichtbar = CBool(obsp(punkt + 5))
                ' Only visible groups go into the dictionary, keyed by their ordering key;
                ' SortedDictionary returns them in ascending key order, which becomes the data
                ' line order.
                If s.Sichtbar = True Then
                    Titelanzahl += s.Gewicht
                    dict.Add(i, s)
                Else
                    s.Gewicht = 0           'ausgeblendete Spalten nicht berechnen
                End If
                punkt += 6

            Next
            Dim obspObjekt As New frmUeber.Spaltenwert
            obspObjekt.Spaltenname = ResourceStrings.LookupString(50077)
            ' Adds one extra line, carrying the grid's date text, with a weight of about one ninth
            ' of the visible total. For visible weights 30 and 60, the total 90 gives 10, the
            ' total becomes 100, and the widths come out as 30, 60 and 10 percent.
            obspObjekt.Gewicht = CInt(Titelanzahl / 9)
            ' Key 22 puts this line after all layout keys up to 21.
            i = 22
            obspObjekt.Titel = ResourceStrings.LookupString(50077)
            obspObjekt.Standardtitel = ResourceStrings.LookupString(50077)
            obspObjekt.Sichtbar = True
            dict.Add(i, obspObjekt)
            Titelanzahl += CInt(Titelanzahl / 9)
            dtTab1 = New DataTable(ResourceStrings.LookupString(49191))
            dtTab1.Columns.Add(ResourceStrings.LookupString(50077), System.Type.GetType(ResourceStrings.LookupString(16149)))
            dtTab1.Columns(ResourceStrings.LookupString(50077)).ColumnName = ResourceStrings.LookupString(50077)
            Dim adcounter As Integer = 1            'Zähler für die Datalinecolumn
            ' Data lines are numbered from 1 in dictionary order; Spaltefuellen reads them back
            ' from the hashtable by the same numbered keys.
            For Each col As KeyValuePair(Of Integer, frmUeber.Spaltenwert) In dict
                dtTab1.Columns.Add(ResourceStrings.LookupString(15947) & adcounter.ToString, System.Type.GetType(ResourceStrings.LookupString(16149)))
                dtTab1.Columns(ResourceStrings.LookupString(15947) & adcounter.ToString).ColumnName = ResourceStrings.LookupString(15947) & adcounter.ToString

                ht.Add(ResourceStrings.LookupString(49198) & adcounter.ToString, col.Value.Spaltenname)
                ht.Add(ResourceStrings.LookupString(15947) & adcounter.ToString, col.Value.Titel)
                ht.Add(ResourceStrings.LookupString(49170) & adcounter.ToString, 100 * col.Value.Gewicht / Titelanzahl)
                adcounter += 1
            Next
            ' Pads up to 21 data lines with empty names and titles and zero width, so the report
            ' always receives the same number of parameters.
            If dict.Count < rows Then
                For ad As Integer = dict.Count + 1 To rows
                    dtTab1.Columns.Add(ResourceStrings.LookupString(15947) & ad.ToString, System.Type.GetType(ResourceStrings.LookupString(16149)))
                    dtTab1.Columns(ResourceStrings.LookupString(15947) & ad.ToString).ColumnName = ResourceStrings.LookupString(15947) & ad.ToString

                    ht.Add(ResourceStrings.LookupString(49198) & ad.ToString, "")
                    ht.Add(ResourceStrings.LookupString(15947) & ad.ToString, "")
                    ht.Add(ResourceStrings.LookupString(49170) & ad.ToString, 0)
                Next
            End If
            ' The column after the last data line is renamed so that it can store the grid column
            ' index, matching table 2's second column.
            dtTab1.Columns.Add(ResourceStrings.LookupString(15947) & (rows + 1).ToString, System.Type.GetType(ResourceStrings.LookupString(16149)))
            dtTab1.Columns(ResourceStrings.LookupString(15947) & (rows + 1).ToString).ColumnName = ResourceStrings.LookupString(49178) 'Spalte für Querverweis auf andere Tabelle
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Table 2 lists each reported grid column, holding its header text and its index as text;
    ''' Spaltefuellen fills it.
    ''' </summary>
    Private Sub fuellT2(ByRef dtTab2 As DataTable)
        dtTab2 = New DataTable(ResourceStrings.LookupString(49153))
        dtTab2.Columns.Add(ResourceStrings.LookupString(49266), System.Type.GetType(ResourceStrings.LookupString(16149)))
        dtTab2.Columns.Add(ResourceStrings.LookupString(227), System.Type.GetType(ResourceStrings.LookupString(16149)))  'weitere Daten

    End Sub 'Init Tabelle 2

    ''' <summary>
    ''' Adds the column's header to table 2. Then, for each visible grid row with a non-empty cell
    ''' in that column, it fetches the record and adds one table 1 row, with the values in the order
    ''' of the data lines from fuellT1. The tables are reference types, so rows added here appear in
    ''' the caller's tables.
    ''' </summary>
    Private Sub Spaltefuellen(ByVal tabelle1 As DataTable, ByVal tabelle2 As DataTable, ByVal dict As Hashtable, colind As Integer) 'Mit colind die Spalteninformationen des DGV's adressieren, so kann auf div. werte zugegriffen werden

        Try
            Dim DBLoc As New DBDaten(AppGlobals.FDB)
            Dim ObEig As String = ""
            'Tabelle 2 - Spaltentitel und Querverweis
            Dim drLoc As DataRow = tabelle2.NewRow
            drLoc(0) = MainGrid.Columns(colind).HeaderText
            drLoc(1) = colind.ToString
            tabelle2.Rows.Add(drLoc)

            ' Hidden rows and empty cells are skipped. A DBNull cell gives an empty string and is
            ' skipped as well.
            For k As Integer = 0 To MainGrid.Rows.Count - 1 'Datensätze durchlaufen
                If MainGrid.Rows(k).Visible = False Then Continue For 'wenn die Zeile selbst nicht sichtbar ist, auslassen
                If String.IsNullOrEmpty(MainGrid.Rows(k).Cells(colind).Value.ToString) Then Continue For
                ' The record query is a looked-up prefix followed by an ID taken from a named cell
                ' of the row; which cell is used depends on the tab.
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Then
                    ObEig = ResourceStrings.LookupString(49275) & MainGrid.Rows(k).Cells(ResourceStrings.LookupString(49221)).Value.ToString
                ElseIf AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA Then
                    ObEig = ResourceStrings.LookupString(49216) & MainGrid.Rows(k).Cells(ResourceStrings.LookupString(49557)).Value.ToString
                Else
                    ObEig = ResourceStrings.LookupString(49567) & MainGrid.Rows(k).Cells(ResourceStrings.LookupString(14053)).Value.ToString
                End If

                DBLoc.HoleDaten(ObEig, True, False)
                'Tabelle 1 - tiefergehende Definition der Datenfüllung - letzte Spalte
                drLoc = tabelle1.NewRow


                ' Index 0 is the leading column, so data lines run from 1. The last column is the
                ' cross-reference column, written after the loop.
                For t As Integer = 1 To tabelle1.Columns.Count - 1                                'Datalines 
                    Dim daLin As String = dict(ResourceStrings.LookupString(49198) & t.ToString).ToString
                    Dim valu As Object = DBNull.Value
                    ' The extra line added by fuellT1 takes the grid cell's date text instead of a
                    ' record field.
                    If daLin = ResourceStrings.LookupString(50077) Then
                        valu = MainGrid.Rows(k).Cells(colind).Value.ToString
                        drLoc(ResourceStrings.LookupString(15947) & t.ToString) = valu
                    Else
                        ' Takes the first fetched row's value when the field exists and is not
                        ' null; otherwise valu stays DBNull.
                        If daLin <> "" AndAlso DBLoc.Tabelle.Columns.Contains(daLin) Then
                            If Not IsDBNull(DBLoc.Tabelle.Rows(0)(daLin)) Then valu = DBLoc.Tabelle.Rows(0)(daLin)
                        End If
                        If DBLoc.Tabelle.Columns.Contains(daLin) Then
                            If Not IsDBNull(valu) Then
                                ' One field triggers a second lookup and writes a field from its
                                ' first row. Three fields are shortened to dates, one is mapped to
                                ' one of two fixed texts, five are left empty (DBNull), and any
                                ' other field is written as text.
                                Select Case daLin
                                    Case ResourceStrings.LookupString(14053)
                                        Dim dblLoc As New DBDaten(AppGlobals.FDB)
                                        ObEig = ResourceStrings.LookupString(49453) & valu.ToString
                                        dblLoc.HoleDaten(ObEig, True, False)
                                        drLoc(ResourceStrings.LookupString(15947) & t.ToString) = dblLoc.Tabelle.Rows(0)(ResourceStrings.LookupString(16170)).ToString
                                    Case ResourceStrings.LookupString(49656), ResourceStrings.LookupString(49632), ResourceStrings.LookupString(49623)
                                        drLoc(ResourceStrings.LookupString(15947) & t.ToString) = CDate(valu).ToShortDateString
                                    Case ResourceStrings.LookupString(49628)
                                        If valu.ToString = ResourceStrings.LookupString(23764) Then
                                            drLoc(ResourceStrings.LookupString(15947) & t.ToString) = ResourceStrings.LookupString(49495)
                                        Else
                                            drLoc(ResourceStrings.LookupString(15947) & t.ToString) = ResourceStrings.LookupString(49503)
                                        End If
                                    Case ResourceStrings.LookupString(49603), ResourceStrings.LookupString(49610), ResourceStrings.LookupString(49471), ResourceStrings.LookupString(16294), ResourceStrings.LookupString(49446)
                                    Case Else
                                        drLoc(ResourceStrings.LookupString(15947) & t.ToString) = valu.ToString
                                End Select
                            Else
                                drLoc(ResourceStrings.LookupString(15947) & t.ToString) = ""
                            End If
                        Else
                            ' Filling stops at the first data line whose name is not a field of
                            ' the fetched record, including the empty padding lines, so all later
                            ' lines stay DBNull.
                            Exit For
                        End If
                    End If
                Next
                ' Links the table 1 row to table 2 through the grid column index.
                drLoc(ResourceStrings.LookupString(49178)) = colind.ToString
                tabelle1.Rows.Add(drLoc)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click

        bclicked = True
        Bericht_erstellen()

    End Sub
    ''' <summary>
    ''' F1 opens the help at a destination named after the form and the tab suffix. Enter reloads
    ''' the grid only when the active control's name equals the looked-up name.
    ''' </summary>
    Public Overloads Sub frmBedarf_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                Dim obReference As String = Name & obStrecken
                Dim obRZMark As String = ""

                Hilfe.pdfNamedDest(obReference, obRZMark)


            Case Keys.Enter
                If ActiveControl.Name = ResourceStrings.LookupString(53810) Then
                    initList()
                End If
        End Select


    End Sub
    ''' <summary>
    ''' Same help target as F1, opened by clicking the help picture.
    ''' </summary>
    Public Overrides Sub picF1_Click(sender As System.Object, e As System.EventArgs) Handles picF1.Click

        Dim Bereich As String = obStrecken
        Dim obReference As String = Name & Bereich
        Dim obRZMark As String = ""
        Hilfe.pdfNamedDest(obReference, obRZMark)

    End Sub

    ''' <summary>
    ''' Handler for the date picker's close event registered in Load.
    ''' </summary>
    Private Sub actBodyRefresh()
        'Daten im GridView aktualisieren, da Anzeige noch nicht automatisch aktualisiert wird
        initList()
    End Sub

    ''' <summary>
    ''' Leaving the date control also reloads, so dates typed in are applied.
    ''' </summary>
    Private Sub ReferenceDate_Leave(sender As Object, e As EventArgs) Handles ReferenceDate.Leave
        initList()
    End Sub

    ''' <summary>
    ''' Opens the column-selection dialog modally, keyed by form name, fixed text and tab suffix,
    ''' and fades this form around it.
    ''' </summary>
    Private Sub ReportConfigButton_Click(ByVal sender As Object, e As EventArgs) Handles ReportConfigButton.Click

        Dim frm As New frmReportSpaltenauswahl

        With frm
            .parentalForm = Name & "_frmBedarf" & obStrecken
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
        End With

        FadeEffect.BeginFadeOut(Me)

    End Sub


    ''' <summary>
    ''' Writes the visible grid to a text file: one line of visible column headers, then one line
    ''' per visible row, with values joined by the looked-up separator.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExportButton.Click
        If MainGrid.Rows.GetRowCount(DataGridViewElementStates.Visible) < 1 Then
            MsgBox(ResourceStrings.LookupString(49760), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        Dim myStream As System.IO.StreamWriter = Nothing
        Dim strFile As String
        Dim bXLS As Boolean = False
        Dim strTemp As String = ""
        Dim str1 As String
        Dim str3 As String = ""           'Splitter für Spaltenangabe Rückgabewert
        ' The tab picks the text appended to today's date in the suggested file name.
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Qualifikationen
                str3 = ResourceStrings.LookupString(49476)
            Case AppGlobals.SelectedTabNames.PSA
                str3 = ResourceStrings.LookupString(50837)
            Case AppGlobals.SelectedTabNames.UnterwNachweis
                str3 = ResourceStrings.LookupString(50821)
            Case AppGlobals.SelectedTabNames.AMVUntersuchung
                str3 = ResourceStrings.LookupString(50928)
            Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                str3 = ResourceStrings.LookupString(50878)
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                str3 = ResourceStrings.LookupString(50912)
        End Select

        Try
            ' The main form's shared save dialog is reused; DefaultExt is set twice, so the second
            ' value is the one used.
            My.Forms.frmMain.SaveDialog.DefaultExt = ResourceStrings.LookupString(50907)
            My.Forms.frmMain.SaveDialog.AddExtension = True
            My.Forms.frmMain.SaveDialog.DefaultExt = ResourceStrings.LookupString(50887)
            My.Forms.frmMain.SaveDialog.FileName = Date.Today.ToShortDateString & str3
            My.Forms.frmMain.SaveDialog.Filter = ResourceStrings.LookupString(50882)
            My.Forms.frmMain.SaveDialog.Title = ResourceStrings.LookupString(50746)
            My.Forms.frmMain.SaveDialog.InitialDirectory = DatabaseUpdater.BackupFolderPath
            'Ausgabe an FileDialog-Click Ereignis
            If My.Forms.frmMain.SaveDialog.ShowDialog(Me) = DialogResult.OK Then
                'Wenn Datei  gefunden, löschen
                strFile = My.Forms.frmMain.SaveDialog.FileName
                ' An existing file is deleted before writing, so the append mode below always
                ' starts a new file.
                If AppGlobals.FileExists(strFile) Then Kill(strFile)
                'Write to the file name selected. Open the file for
                'output and obtain a StreamWriter object.
                myStream = New System.IO.StreamWriter(strFile, True, System.Text.Encoding.Default)

                Dim str2 As String = "" 'Spaltenzwischenspeicher
                'Spaltenüberschriften in den ersten Record
                For i As Integer = 0 To MainGrid.Columns.Count - 1
                    ' Only visible columns are exported; the trailing separator is cut afterwards
                    ' by dropping the last character.
                    If MainGrid.Columns(i).Visible Then str2 += MainGrid.Columns(i).HeaderText & ResourceStrings.LookupString(22790)
                Next
                'remove last ,
                str2 = str2.Substring(0, str2.Length - 1)
                myStream.WriteLine(str2)

                'Datensätze in die nächsten records
                For i As Integer = 0 To MainGrid.RowCount - 1
                    ' Hidden rows are skipped; each row uses the same visible-column test as the
                    ' header, so the fields line up with it.
                    If MainGrid.Rows(i).Visible Then
                        str1 = ""           'Zeilenzwischenspeicher leer
                        For k As Integer = 0 To MainGrid.Columns.Count - 1
                            If MainGrid.Columns(k).Visible Then str1 += MainGrid.Rows(i).Cells(k).Value.ToString & ResourceStrings.LookupString(22790)
                        Next
                        str1 = str1.Substring(0, str1.Length - 1)
                        myStream.WriteLine(str1)
                    End If
                Next
                myStream.Close()
                MsgBox(ResourceStrings.LookupString(50707), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If

        Catch Ex As Exception
            clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Closes the writer on both success and failure; closing an already closed
            ' StreamWriter has no effect.
            If myStream IsNot Nothing Then myStream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' On hover, each toolbar button's image is replaced with the variant returned by getBtnPic for
    ''' True; MouseLeave asks for the False variant.
    ''' </summary>
    Private Sub btn_MouseHover(sender As Object, e As EventArgs) Handles ExportButton.MouseHover, ReportButton.MouseHover, ReportConfigButton.MouseHover, CloseButton.MouseHover
        Dim btnName As Button = CType(sender, Button)
        btnName.Image = lorreVel.modShared.btnPics.getBtnPic(btnName.Image, True)
    End Sub

    Private Sub btn_MouseLeave(sender As Object, e As EventArgs) Handles CloseButton.MouseLeave, ExportButton.MouseLeave, ReportConfigButton.MouseLeave, ReportButton.MouseLeave
        Dim btnName As Button = CType(sender, Button)
        btnName.Image = lorreVel.modShared.btnPics.getBtnPic(btnName.Image, False)
    End Sub

    ''' <summary>
    ''' The checkbox feeds the hide filter into the item query, so a change rebuilds the whole grid
    ''' once Load has finished.
    ''' </summary>
    Private Sub HideDeletedCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HideDeletedCheckBox.CheckedChanged
        If Not bDontCheck Then
            initList()
        End If

    End Sub

    Private Sub MainGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles MainGrid.CellDoubleClick
        ' Double clicks on the header row (index -1) are ignored.
        If e.RowIndex < 0 Then Exit Sub
        DialogAufmachen()
    End Sub

    Private Sub MainGrid_KeyDown(sender As Object, e As KeyEventArgs) Handles MainGrid.KeyDown
        If MainGrid.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter opens the detail dialog; setting Handled keeps the grid from also
                ' processing the key.
                DialogAufmachen()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Opens the detail form matching the tab for the first selected row, passing that row's hidden
    ''' column 0 value as ObjID, and shows it modally between fade effects.
    ''' </summary>
    Private Sub DialogAufmachen()

        Dim row As DataGridViewRow
        Dim o As Object = Nothing
        Try
            Dim strAnzeige As New List(Of String)
            If MainGrid.SelectedRows.Count < 1 Then
                MsgBox(ResourceStrings.LookupString(50702), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
                Exit Sub
            End If
            For i As Integer = 0 To MainGrid.Rows.Count - 1
                If MainGrid.Rows(i).Selected Then strAnzeige.Add(MainGrid.Rows(i).Cells(0).Value.ToString & ResourceStrings.LookupString(22790) & MainGrid.Rows(i).Cells(1).Value.ToString)
            Next
            row = MainGrid.SelectedRows(0)
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                    o = New frmArbeitsmittel
                    CType(o, frmArbeitsmittel).ObjID = row.Cells(0).Value.ToString
                Case AppGlobals.SelectedTabNames.PSA
                    o = New PsaForm
                    CType(o, PsaForm).ObjID = row.Cells(0).Value.ToString
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    o = New frmMitarbeiter_II
                    CType(o, frmMitarbeiter_II).ObjID = row.Cells(0).Value.ToString
                    ' The tabs that open frmMitarbeiter_II also set AppGlobals.Theme first, and
                    ' the value differs per tab.
                    AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Unternehmen 'Diese Selektion ist sehr wichtig, da nur so die richtige Fremddatenbank mit Serie geöffnet wird
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    o = New frmMitarbeiter_II
                    CType(o, frmMitarbeiter_II).ObjID = row.Cells(0).Value.ToString
                    AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Mitarbeiter 'Diese Selektion ist sehr wichtig, da nur so die richtige Fremddatenbank mit Serie geöffnet wird
                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                    o = New frmMitarbeiter_II
                    CType(o, frmMitarbeiter_II).ObjID = row.Cells(0).Value.ToString
                    AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Vorsorge
                Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    o = New frmMitarbeiter_II
                    CType(o, frmMitarbeiter_II).ObjID = row.Cells(0).Value.ToString
                    AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Eignung
            End Select
            If o IsNot Nothing Then
                FadeEffect.BeginFadeIn(Me, False)
                CType(o, Form).ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                o = Nothing
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the grid once the form is visible, so the keyboard handlers work without an extra
    ''' click.
    ''' </summary>
    Private Sub frmBedarf_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        MainGrid.Select()
    End Sub

End Class
