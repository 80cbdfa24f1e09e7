' Loads and lays out the tab-specific data of this form. ResolveTabRecordCount sets _accessLevel
' from a rights lookup chosen by PrintHelpers.CurrentTab, and ResetOverviewControls empties the
' header and filter controls and refills StatusComboBox. RefreshTabData unbinds PagesGrid, calls
' the one loader that matches the current tab, then sorts, updates tooltips and the selection
' label, and selects a first row. LoadOverviewGrid is the Mitarbeiter loader: it assembles a query
' from looked-up text fragments and the filters OrgUnit, OhneListe, NurListe and StatusComboBox,
' tags every row from a second info query, and arranges the visible columns. In process mode it
' reads StatusComboBox.SelectedItem, so the combo must already hold a selected item, which
' ResetOverviewControls provides.
Imports System.Drawing.Color
Imports System.Windows.Forms.Cursors
Imports System.Runtime.InteropServices
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports System.Threading.Thread
Imports System.Math
Imports lorreVel.ModDBGlob
Imports lorreVel.ModGroupDocControl
Imports lorreVel.clsDirectory
Imports lorreVel.clsReporting
Imports lorreVel.clsRTFText
Imports lorreVel.clsString
Imports lorreVel.clsTime
Imports lorreVel.clsMailUtils
Imports lorreVel.clsZipUtils
Imports lorreVel.clsJvErr
Imports lorreVel.clsModulKomponenten
Imports Basisklassen.BasisklassenGlobal

Partial Public Class frmUeber
    Inherits Form

    ''' <summary>
    ''' Sets _accessLevel for the current tab. Most tabs pass a looked-up rights key to
    ''' GetAccessRight, while the user and user-group tabs take the current user's level instead. A
    ''' tab with no case here keeps whatever _accessLevel held before.
    ''' </summary>
    Private Sub ResolveTabRecordCount()
        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25396))
            Case AppGlobals.SelectedTabNames.Unterlagen
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32001))
            Case AppGlobals.SelectedTabNames.Benutzer
                Dim userData As New lorreVel.DBDaten(AppGlobals.DataConnection)
                _accessLevel = AppGlobals.GetCurrentUserLevel()
            Case AppGlobals.SelectedTabNames.Benutzergruppe
                _accessLevel = AppGlobals.GetCurrentUserLevel()
            Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81918))
            Case AppGlobals.SelectedTabNames.SiGePlanNeu
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26747))
            Case AppGlobals.SelectedTabNames.Vorank
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25503))
            Case AppGlobals.SelectedTabNames.Aushang
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32585))
            Case AppGlobals.SelectedTabNames.MobileGeraete
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(151234))
            Case AppGlobals.SelectedTabNames.MobileVorgaenge
                ' MobileVorgaenge uses the same rights key as MobileGeraete, so both tabs always
                ' get the same level.
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(151234))
            Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                ' Begehungsprotokoll shares its rights key with SiGePlanNeu.
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26747))
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25032))
            Case AppGlobals.SelectedTabNames.Personaleinsatz
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32180))
            Case AppGlobals.SelectedTabNames.Nachunternehmer
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31840))
            ' Both Arbeitsmittel tabs resolve to one level.
            Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32602))
            Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26977))
            Case AppGlobals.SelectedTabNames.PSA
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(2828))
            Case AppGlobals.SelectedTabNames.PSAPruefung
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(20501))
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31798))
            Case AppGlobals.SelectedTabNames.DokumenteFirma
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31977))
            Case AppGlobals.SelectedTabNames.Unfaelle
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25197))
            Case AppGlobals.SelectedTabNames.Baustellen
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31934))
            Case AppGlobals.SelectedTabNames.Objekte
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31837))
            Case AppGlobals.SelectedTabNames.Unterweisungen
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(27241))
            Case AppGlobals.SelectedTabNames.UnterwNachweis
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(24949))
            Case AppGlobals.SelectedTabNames.Qualifikationen
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32161))
            Case AppGlobals.SelectedTabNames.Schulungen
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32231))
            Case AppGlobals.SelectedTabNames.Schulungsorte
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32233))
            Case AppGlobals.SelectedTabNames.AMVUntersuchung
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(24987))
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(52416))
            Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                ' MitarbeiterEinsatz reuses the key of the Mitarbeiter tab.
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25032))
            Case AppGlobals.SelectedTabNames.Untersuchgruppe
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25000))
            Case AppGlobals.SelectedTabNames.Eiguntersgruppe
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(314553))
            ' These three tabs share one rights key and so one level.
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung, AppGlobals.SelectedTabNames.GefBuWk, AppGlobals.SelectedTabNames.Betriebsanweisung
                _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81815))
            ' SiGePlanClassic takes the higher of its own right and the alternative plan's right.
            ' For example, a classic level of 1 and an alternative level of 3 leave _accessLevel
            ' at 3.
            Case AppGlobals.SelectedTabNames.SiGePlanClassic
                Me._accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25388))
                Dim alternativeLevel As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25396))
                If alternativeLevel > _accessLevel Then _accessLevel = alternativeLevel
        End Select
    End Sub

    ''' <summary>
    ''' Returns the header, filter and status controls to their hidden, empty starting state and
    ''' clears _selectedIds before a tab is loaded.
    ''' </summary>
    Private Sub ResetOverviewControls()
        CopyrightLabel.Text = ""
        DescriptionLabel.Text = ""
        SelectionComboBox.Visible = False
        TitleLabel.Visible = False
        _selectedIds.Clear()
        ExtraButton.Visible = False
        DetailsButton.Visible = False
        ' Both combos are emptied before the items are added again, so repeated calls never
        ' duplicate entries.
        StatusComboBox.Items.Clear()
        SecondaryComboBox.Items.Clear()
        StatusLabel.Visible = False
        StatusComboBox.Visible = False
        SecondaryComboBox.Visible = False
        ' The order of the Adds fixes the indices: 0 is Alle, 1 is Offen, 2 is Abgeschlossen.
        ' Index 1 below therefore preselects Offen.
        StatusComboBox.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Alle, ResourceStrings.LookupString(116990)))
        StatusComboBox.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Offen, ResourceStrings.LookupString(49495)))
        StatusComboBox.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Abgeschlossen, ResourceStrings.LookupString(49503)))
        StatusComboBox.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Applies the shared fonts from modShared to the form and its header labels. Each assignment
    ''' replaces any earlier font on the same control.
    ''' </summary>
    Private Sub ApplyFonts()
        Me.Font = lorreVel.modShared.gFntStd
        CopyrightLabel.Font = lorreVel.modShared.gFntStdBld
        StatusLabel.Font = lorreVel.modShared.gFntStdBld
        TitleLabel.Font = lorreVel.modShared.gFntStdBld
        CopyrightLabel.Font = lorreVel.modShared.gFntTtl2
    End Sub

    ''' <summary>
    ''' Decides whether the first selected row may be acted on. For Mitarbeiter it checks cell 23,
    ''' and for Arbeitsmittel and Nachunternehmer it checks cell 12. The row is refused when that
    ''' text ends with the lookup-78636 suffix, the same suffix LoadOverviewGrid appends to state-1
    ''' rows.
    ''' </summary>
    Private Function IsSelectionAllowed() As Boolean
        Dim allowed As Boolean = True
        Try
            Dim columnIndex As Integer = 0
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    columnIndex = 23
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Nachunternehmer
                    columnIndex = 12
            End Select
            ' Any other tab, Arbeitsmittel2 included, keeps columnIndex at 0 and is always
            ' allowed.
            If columnIndex > 0 Then
                Dim cellValue As String = PagesGrid.SelectedRows(0).Cells(columnIndex).Value.ToString()
                If cellValue.EndsWith(ResourceStrings.LookupString(78636)) Then allowed = False
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return allowed
    End Function

    ''' <summary>
    ''' Joins the column-0 values of all selected rows into one string, with a looked-up separator
    ''' between them, in the order of the SelectedRows collection.
    ''' </summary>
    Private Function GetSelectedRowKeys() As String
        Dim result As String = ""
        Try
            ' keys starts as Nothing, so with no selection the function returns Nothing rather
            ' than the empty string held in result.
            Dim keys As String = Nothing
            With PagesGrid
                If .SelectedRows.Count > 0 Then
                    For i As Integer = 0 To .SelectedRows.Count - 1
                        ' The separator is placed before every key, the first one included. With a
                        ' one-character separator s, keys 5 and 9 build s5s9 here.
                        keys = keys & ResourceStrings.LookupString(58150) & .SelectedRows(i).Cells(0).Value.ToString()
                    Next
                    ' Mid from position 2 drops the first character, the leading separator, so
                    ' s5s9 becomes 5s9.
                    keys = Mid(keys, 2)
                End If
                result = keys
            End With
        Catch ex As Exception
            ' On an exception the error is reported and result keeps its last value.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reloads PagesGrid for the current tab. It dispatches to the matching loader and records the
    ''' column to sort by, then runs the shared post-load steps. The Finally block restores the
    ''' normal cursor even when a loader throws.
    ''' </summary>
    Private Sub RefreshTabData()
        Try
            Dim currentTabName As String = ""
            Dim sortColumn As String = ""
            ' The binding is cleared before any loader runs, and Update repaints the now empty
            ' grid before the wait cursor appears.
            PagesGrid.DataSource = Nothing
            PagesGrid.Update()
            Me.Cursor = Cursors.WaitCursor
            UpdateButtonStates()
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    ' The Mitarbeiter tab offers two views: bShowTUeb selects the task overview,
                    ' otherwise the plain overview in this file is loaded.
                    If bShowTUeb Then
                        LoadTaskOverviewGrid()
                    Else
                        LoadOverviewGrid()
                    End If
                    sortColumn = ResourceStrings.LookupString(12576)
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    LoadSubcontractorGrid()
                    sortColumn = ResourceStrings.LookupString(13887)
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                    BuildReportGrid()
                    sortColumn = ResourceStrings.LookupString(77981)
                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                    LoadCombinedGrid()
                    sortColumn = ResourceStrings.LookupString(62182)
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    LoadProcessOverview2()
                    sortColumn = ResourceStrings.LookupString(240820)
                Case AppGlobals.SelectedTabNames.Unfaelle
                    LoadDateOverview()
                    sortColumn = ResourceStrings.LookupString(12576)
                Case AppGlobals.SelectedTabNames.PSA
                    RefreshGrid()
                    sortColumn = ResourceStrings.LookupString(78865)
                Case AppGlobals.SelectedTabNames.PSAPruefung
                    BindPersonGrid()
                    sortColumn = ResourceStrings.LookupString(14463)
                Case AppGlobals.SelectedTabNames.Baustellen
                    LoadOverviewGrid2()
                    sortColumn = ResourceStrings.LookupString(43860)
                Case AppGlobals.SelectedTabNames.Objekte
                    LoadAssignmentRows()
                    sortColumn = ResourceStrings.LookupString(43860)
                Case AppGlobals.SelectedTabNames.DokumenteFirma, AppGlobals.SelectedTabNames.Vorank
                    LoadItemList()
                    sortColumn = ResourceStrings.LookupString(80282)
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    LoadCheckboxGrid()
                    sortColumn = ResourceStrings.LookupString(12567)
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    LoadPersonGrid()
                    sortColumn = ResourceStrings.LookupString(12669)
                Case AppGlobals.SelectedTabNames.Schulungen
                    BindListGrid()
                    sortColumn = ResourceStrings.LookupString(53036)
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    LoadSearchGrid()
                    sortColumn = ResourceStrings.LookupString(53036)
                Case AppGlobals.SelectedTabNames.Schulungsorte
                    LoadCategoryGrid()
                    sortColumn = ResourceStrings.LookupString(369722)
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    LoadPersonGrid2()
                    sortColumn = ResourceStrings.LookupString(12633)
                Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe
                    LoadSelectedItemGrid()
                    sortColumn = ResourceStrings.LookupString(106064)
                Case AppGlobals.SelectedTabNames.Personaleinsatz
                    LoadDetailList()
                    sortColumn = ResourceStrings.LookupString(12793)
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    LoadOverviewGrid3()
                    sortColumn = ResourceStrings.LookupString(13887)
                Case AppGlobals.SelectedTabNames.GefBuWk
                    LoadResourceRows()
                    sortColumn = ResourceStrings.LookupString(13887)
                Case AppGlobals.SelectedTabNames.Betriebsanweisung
                    LoadDefaultGrid()
                    sortColumn = ResourceStrings.LookupString(59691)
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative
                    LoadSelectionRows()
                    sortColumn = ResourceStrings.LookupString(58040)
                Case AppGlobals.SelectedTabNames.SiGePlanNeu
                    LoadScheduleRows()
                    sortColumn = ResourceStrings.LookupString(58040)
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    LoadTaskRows()
                    sortColumn = ResourceStrings.LookupString(35555)
                Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                    LoadAssignments()
                    sortColumn = ResourceStrings.LookupString(58040)
                Case AppGlobals.SelectedTabNames.Unterlagen
                    BindSummaryGrid()
                    sortColumn = ResourceStrings.LookupString(323830)
                Case AppGlobals.SelectedTabNames.Aushang
                    LoadAndMarkRows()
                    sortColumn = ResourceStrings.LookupString(149081)
                Case AppGlobals.SelectedTabNames.MobileGeraete
                    LoadProcessOverview()
                    sortColumn = ResourceStrings.LookupString(144257)
                Case AppGlobals.SelectedTabNames.MobileVorgaenge
                    LoadStatusView()
                    sortColumn = ResourceStrings.LookupString(144257)
                Case AppGlobals.SelectedTabNames.Benutzer
                    LoadWithoutListGrid()
                    sortColumn = ResourceStrings.LookupString(85685)
                Case AppGlobals.SelectedTabNames.Benutzergruppe
                    LoadFilteredGrid()
                    sortColumn = ResourceStrings.LookupString(510696)
            End Select
            ' A tab with no case above leaves the grid unbound and sortColumn empty, and still
            ' reaches the sort call.
            currentTabName = PrintHelpers.CurrentTab.ToString()
            ' The tab name is passed along with the column, so the sort can be tied to a
            ' particular tab.
            SortGridByColumn(currentTabName, sortColumn)
            UpdateTooltips(PagesGrid.SelectedRows.Count)
            PagesGrid.Update()
            UpdateSelectionLabel()
            ' After loading, the first row is selected if none is selected yet. An empty grid is
            ' left with no selection.
            If PagesGrid.Rows.Count > 0 Then
                If PagesGrid.SelectedRows.Count = 0 Then PagesGrid.Rows(0).Selected = True
            End If
            ' Only SiGePlanClassic refreshes its row-dependent buttons here, using row 0, and only
            ' when rows exist.
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then
                If PagesGrid.Rows.Count > 0 Then
                    UpdateRowButtons(0)
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills PagesGrid for the Mitarbeiter tab. It builds the query, loads it, filters the rows
    ''' against NurListe, and tags each row with a state and marker text derived from infoData. Rows
    ''' with no qualifying info entry are dropped, then the columns are set up.
    ''' </summary>
    Private Sub LoadOverviewGrid()
        Dim lastIndex As Integer
        Try
            Dim rowData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim infoData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sql As String = ""
            ' infoData is loaded first and kept in memory, so that each main row can be matched
            ' against it in the loop below.
            infoData.HoleDaten(ResourceStrings.LookupString(550436), False, False)
            sql = ResourceStrings.LookupString(550896) & lorreVel.clsImpEx.getImpExFldNms() & ResourceStrings.LookupString(550855)
            Dim table As DataTable
            DatabaseUpdater.BuildFilterClause(SelectionComboBox, sql)
            Dim removeRows As List(Of DataRow)
            Dim markText As String
            Dim state As Integer
            Dim checkColumn As DataGridViewCheckBoxColumn

            ' Outside process mode the status filter is fixed to Offen and hidden, and the
            ' organisational-unit, exclusion and final conditions are appended instead.
            If Not OverViewProcess Then
                StatusComboBox.SelectedIndex = 1
                StatusComboBox.Visible = False
                StatusLabel.Visible = False
                ' Nothing becomes the empty string, so the String.Equals test and the later
                ' Replace never run on Nothing.
                If OrgUnit Is Nothing Then OrgUnit = ""
                If Not String.Equals(OrgUnit, "") Then
                    ' Whether the lookup-383199 text is already in the query decides which
                    ' connector is appended before the unit condition.
                    If sql.Contains(ResourceStrings.LookupString(383199)) Then
                        sql &= ResourceStrings.LookupString(550856)
                    Else
                        sql &= ResourceStrings.LookupString(550705)
                    End If
                    ' Single quotes are doubled so that OrgUnit can sit inside a quoted SQL
                    ' literal. The value of Tabname decides which of the two condition forms is
                    ' used.
                    If Tabname = "" Then sql = sql & ResourceStrings.LookupString(550712) & OrgUnit.Replace("'", "''") & ResourceStrings.LookupString(550723)
                    If String.Equals(Tabname, ResourceStrings.LookupString(103244)) Then sql = sql & ResourceStrings.LookupString(550720) & OrgUnit.Replace("'", "''") & ResourceStrings.LookupString(550723)
                End If
                If OhneListe IsNot Nothing Then
                    ' An empty OhneListe adds nothing. Count > 0 also guarantees at least one id,
                    ' so the trailing-character cut below always has something to remove.
                    If OhneListe.Count > 0 Then
                        If Not sql.Contains(ResourceStrings.LookupString(383199)) Then
                            sql &= ResourceStrings.LookupString(550097)
                        Else
                            ' The connector depends on whether the query already ends in the
                            ' lookup-549937 text.
                            If sql.EndsWith(ResourceStrings.LookupString(549937)) Then
                                sql &= ResourceStrings.LookupString(549945)
                            Else
                                sql &= ResourceStrings.LookupString(549919)
                            End If
                        End If
                        ' Each id is written with a separator after it. For ids 4 and 7 with
                        ' separator s, this gives 4s7s, and the Substring below makes it 4s7
                        ' before the closing text is added.
                        For Each excludedId As Integer In OhneListe
                            sql = sql & CStr(excludedId) & ResourceStrings.LookupString(19217)
                        Next
                        sql = sql.Substring(0, sql.Length - 1)
                        sql &= ResourceStrings.LookupString(54824)
                    End If
                End If
                ' A final condition with the literal value 1 is always appended. Its connector
                ' depends on whether the lookup-383199 text is present and whether the query ends
                ' in the lookup-549937 text.
                If sql.Contains(ResourceStrings.LookupString(383199)) And Not sql.EndsWith(ResourceStrings.LookupString(549937)) Then
                    sql = sql & ResourceStrings.LookupString(550001) & 1
                Else
                    If sql.EndsWith(ResourceStrings.LookupString(549937)) Then
                        sql = sql & ResourceStrings.LookupString(549984) & 1
                    Else
                        sql = sql & ResourceStrings.LookupString(549971) & 1
                    End If
                End If
            Else
                ' In process mode part of the query text is swapped first, then the selected
                ' status adds a condition with code 1, 2 or 3. Alle adds nothing, so every state
                ' is returned.
                sql = sql.Replace(ResourceStrings.LookupString(549952), ResourceStrings.LookupString(550322))
                Select Case CType(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value, DatabaseUpdater.Zustand)
                    Case DatabaseUpdater.Zustand.Alle
                    Case DatabaseUpdater.Zustand.Offen
                        sql = sql & ResourceStrings.LookupString(264124) & 1
                    Case DatabaseUpdater.Zustand.InBearbeitung
                        sql = sql & ResourceStrings.LookupString(264124) & 2
                    Case DatabaseUpdater.Zustand.Abgeschlossen
                        sql = sql & ResourceStrings.LookupString(264124) & 3
                End Select
                ' The lookup-550366 text is turned into the lookup-383199 text only when the
                ' latter is missing, so the query does not end up containing it twice.
                If Not sql.Contains(ResourceStrings.LookupString(383199)) And sql.Contains(ResourceStrings.LookupString(550366)) Then sql = sql.Replace(ResourceStrings.LookupString(550366), ResourceStrings.LookupString(383199))
            End If
            sql &= ResourceStrings.LookupString(550362)
            rowData.HoleDaten(sql, False, False)

            ' When NurListe is not Nothing it restricts the rows. A non-empty list keeps only the
            ' rows whose id is in it, and an empty list clears the table entirely. Rows are
            ' collected first and removed afterwards, because removing from Rows inside the For
            ' Each would break the enumeration.
            removeRows = New List(Of DataRow)
            If NurListe IsNot Nothing Then
                If NurListe.Count > 0 Then
                    For Each row As DataRow In rowData.Tabelle.Rows
                        If Not NurListe.Contains(CInt(row(ResourceStrings.LookupString(325170)).ToString())) Then removeRows.Add(row)
                    Next
                    For Each row As DataRow In removeRows
                        rowData.Tabelle.Rows.Remove(row)
                    Next
                Else
                    rowData.Tabelle.Clear()
                End If
            End If

            ' The table gets an extra text column for the marker, which the loop below fills in.
            table = rowData.Tabelle
            table.Columns.Add(ResourceStrings.LookupString(136186))
            removeRows.Clear()
            ' The state of each row is taken from its matching infoData rows. It becomes 2 if any
            ' match has a null id, or an id that is neither primary nor excluded. Otherwise it is
            ' 1 if any match is primary, and 0 if nothing qualifies. Once 2 is reached it never
            ' drops back to 1.
            For Each row As DataRow In table.Rows
                state = 0
                markText = ""
                ' The id is passed through CInt before it is concatenated into the Select filter,
                ' so a non-numeric id throws and the exception is caught below.
                Dim matches As DataRow() = infoData.Tabelle.Select(ResourceStrings.LookupString(550192) & CStr(CInt(row(ResourceStrings.LookupString(325170)).ToString())))
                If matches.Count() > 0 Then
                    For Each match As DataRow In matches
                        If Not match(ResourceStrings.LookupString(1777)) Is DBNull.Value Then
                            If DatabaseUpdater._primaryIds.Contains(CInt(match(ResourceStrings.LookupString(1777)).ToString())) Then
                                If state = 0 Then state = 1
                                ' Descriptions are collected, each followed by a separator, from
                                ' primary matches and from matches that are not excluded. Excluded
                                ' matches add no text.
                                If Not match(ResourceStrings.LookupString(1783)) Is DBNull.Value Then markText = markText & match(ResourceStrings.LookupString(1783)).ToString() & ResourceStrings.LookupString(10201)
                            Else
                                If Not DatabaseUpdater._excludedIds.Contains(CInt(match(ResourceStrings.LookupString(1777)).ToString())) Then
                                    state = 2
                                    If Not match(ResourceStrings.LookupString(1783)) Is DBNull.Value Then markText = markText & match(ResourceStrings.LookupString(1783)).ToString() & ResourceStrings.LookupString(10201)
                                End If
                            End If
                        Else
                            state = 2
                        End If
                    Next
                End If
                ' The last two characters, the final separator, are trimmed. For example, a
                ' primary match A plus an excluded match B gives state 1 and the text A.
                If markText.EndsWith(ResourceStrings.LookupString(10201)) Then markText = markText.Substring(0, markText.Length - 2)
                Select Case state
                    ' State 0 marks the row for removal. State 1 gets the lookup-78636 suffix that
                    ' IsSelectionAllowed tests for. State 2 stores the text without a suffix.
                    Case 0
                        removeRows.Add(row)
                    Case 1
                        markText &= ResourceStrings.LookupString(78636)
                        row(ResourceStrings.LookupString(136186)) = markText
                    Case 2
                        row(ResourceStrings.LookupString(136186)) = markText
                End Select
            Next
            ' As with the NurListe filter, rows are removed only after the loop has finished.
            For Each row As DataRow In removeRows
                table.Rows.Remove(row)
            Next

            ' After binding, column 0 is copied into the row tags, and every column is hidden
            ' before the chosen ones are made visible again.
            PagesGrid.DataSource = table
            CopyColumnToRowTags(0)
            HideAllColumns()
            With PagesGrid
                ' This three-state checkbox column is bound to a data property and maps its
                ' checked and unchecked states to looked-up strings. Insert at index 9 requires at
                ' least nine columns already present, or it throws.
                checkColumn = New DataGridViewCheckBoxColumn()
                checkColumn.ThreeState = True
                checkColumn.TrueValue = ResourceStrings.LookupString(23764)
                checkColumn.FalseValue = ResourceStrings.LookupString(29313)
                checkColumn.DataPropertyName = ResourceStrings.LookupString(49471)
                checkColumn.Name = ResourceStrings.LookupString(425891)
                checkColumn.HeaderText = ResourceStrings.LookupString(550181)
                checkColumn.Tag = ResourceStrings.LookupString(52099)
                checkColumn.Width = 30
                checkColumn.Visible = True
                checkColumn.SortMode = DataGridViewColumnSortMode.Programmatic
                .Columns.Insert(9, checkColumn)
                .Columns(9).FillWeight = 7
                .Columns(ResourceStrings.LookupString(12576)).Visible = True
                .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
                .Columns(ResourceStrings.LookupString(12600)).Visible = True
                .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
                .Columns(ResourceStrings.LookupString(49656)).Visible = True
                .Columns(ResourceStrings.LookupString(49656)).HeaderText = ResourceStrings.LookupString(351364)
                .Columns(ResourceStrings.LookupString(49656)).FillWeight = 13
                .Columns(ResourceStrings.LookupString(136186)).Visible = True
                .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)
                ' The display order is fixed as the three data columns, then the checkbox, then
                ' the marker column.
                .Columns(ResourceStrings.LookupString(12576)).DisplayIndex = 0
                .Columns(ResourceStrings.LookupString(12600)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(49656)).DisplayIndex = 2
                .Columns(ResourceStrings.LookupString(425891)).DisplayIndex = 3
                .Columns(ResourceStrings.LookupString(136186)).DisplayIndex = 4
                ' VB's And evaluates both sides, so SelectedItem is read even outside process
                ' mode. The SelectedIndex set earlier keeps it non-Nothing there, which sends that
                ' mode into the Else branch.
                If OverViewProcess And CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    .Columns(ResourceStrings.LookupString(136186)).FillWeight = 26
                    .Columns(ResourceStrings.LookupString(12576)).FillWeight = 24
                    .Columns(ResourceStrings.LookupString(12600)).FillWeight = 19
                    .Columns(ResourceStrings.LookupString(57551)).Visible = True
                    .Columns(ResourceStrings.LookupString(57551)).HeaderText = ResourceStrings.LookupString(16143)
                    .Columns(ResourceStrings.LookupString(57551)).DisplayIndex = lastIndex + 1
                    .Columns(ResourceStrings.LookupString(57551)).FillWeight = 9
                ElseIf OverViewProcess And CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                    .Columns(ResourceStrings.LookupString(49656)).Visible = False
                    .Columns(ResourceStrings.LookupString(425891)).Visible = False
                    .Columns(ResourceStrings.LookupString(12576)).FillWeight = 30
                    .Columns(ResourceStrings.LookupString(12600)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(136186)).FillWeight = 36
                    .Columns(ResourceStrings.LookupString(14400)).Visible = True
                    .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                    .Columns(ResourceStrings.LookupString(14400)).FillWeight = 17
                    .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                    .Columns(ResourceStrings.LookupString(14774)).Visible = True
                    .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                    .Columns(ResourceStrings.LookupString(14774)).FillWeight = 15
                    .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                Else
                    .Columns(ResourceStrings.LookupString(136186)).FillWeight = 32
                    .Columns(ResourceStrings.LookupString(12576)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(12600)).FillWeight = 20
                End If
                ' Whenever the lookup-57551 column exists it is moved to the last display
                ' position, whatever DisplayIndex it was given above.
                If PagesGrid.Columns.Contains(ResourceStrings.LookupString(57551)) Then
                    PagesGrid.Columns(ResourceStrings.LookupString(57551)).DisplayIndex = PagesGrid.Columns.Count - 1
                End If
            End With
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
