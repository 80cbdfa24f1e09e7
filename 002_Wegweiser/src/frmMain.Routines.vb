Imports lorreVel

' Routines the pieces of frmMain call that no piece defines, written from their callers: opening the
' company database, the view without and with a database, the tree and the table of the active tab,
' and what the tab groups and the start call on the way.

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The overview panel of the hazard assessments, shown in pnlInhalt by OpenRiskAssessmentEditor.
    ''' </summary>
    Friend WithEvents badOL As Panel = New Panel With {.Name = "badOL", .Dock = DockStyle.Fill}

    ''' <summary>
    ''' Opens the company database file dbOpen on the local connection (fdbVerbinden's path when no
    ''' database server is used). An empty name opens nothing, and fdbVerbinden then shows the view
    ''' without a database.
    ''' </summary>
    Private Sub verbindenLocalInstance(ByVal dbOpen As String)
        If dbOpen = Nothing OrElse dbOpen.Trim = "" Then Exit Sub
        If AppGlobals.ImportConnection Is Nothing Then Exit Sub
        AppGlobals.FDB = AppGlobals.ImportConnection
        If AppGlobals.FDB.Verbinden(dbOpen, "", True, True, True) Then
            AppGlobals.SecondaryConnection = AppGlobals.BackupConnection
        End If
    End Sub

    ''' <summary>
    ''' Shows the window as it is with or without a connected company database: without one, the
    ''' tree is empty, the grid gives way to the notice and the menus that need a database are
    ''' switched off; with one, tree and table are built for the selected tab.
    ''' </summary>
    Public Sub dbVerbundenAnsicht()
        Dim verbunden As Boolean = AppGlobals.FDB IsNot Nothing AndAlso AppGlobals.FDB.IstVerbunden
        lblNoDbTxt.Visible = Not verbunden
        dgvMain.Visible = verbunden
        MainTabControl.Enabled = verbunden
        If Not verbunden Then
            NavigationTree.Nodes.Clear()
            ansichtLeeren()
        End If
        ' In server mode the menus are set by the server connection, which exists only once the
        ' licence checks passed.
        If Not DatabaseUpdater.AlreadyResolved OrElse AppGlobals.DataConnection IsNot Nothing Then showTsmiOnConnect(verbunden)
        If verbunden Then FormUpdate(False, True)
        UpdateStatusDisplay()
    End Sub

    ''' <summary>
    ''' Builds the organisation tree from the tree table of the company database: every row is a
    ''' node (text, id as Tag, image) under the node of its parent id, in the stored order.
    ''' </summary>
    Public Sub BuildTree()
        Dim selectedTag As String = Nothing
        If NavigationTree.SelectedNode IsNot Nothing Then selectedTag = NavigationTree.SelectedNode.Tag.ToString
        NavigationTree.BeginUpdate()
        Try
            NavigationTree.Nodes.Clear()
            If AppGlobals.FDB Is Nothing OrElse Not AppGlobals.FDB.IstVerbunden Then Exit Sub
            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(274060), True, False)
            Dim nodes As New Dictionary(Of String, TreeNode)
            Dim rows() As DataRow = data.Tabelle.Select("", ResourceStrings.LookupString(1760))
            For Each row As DataRow In rows
                Dim node As New TreeNode(row(ResourceStrings.LookupString(1783)).ToString)
                node.Name = row(ResourceStrings.LookupString(1777)).ToString
                node.Tag = node.Name
                If Not row(ResourceStrings.LookupString(1669)) Is DBNull.Value Then
                    node.ImageIndex = CInt(row(ResourceStrings.LookupString(1669)))
                    node.SelectedImageIndex = node.ImageIndex
                End If
                nodes(node.Name) = node
            Next
            For Each row As DataRow In rows
                Dim node As TreeNode = nodes(row(ResourceStrings.LookupString(1777)).ToString)
                Dim parentId As String = row(ResourceStrings.LookupString(1786)).ToString
                If nodes.ContainsKey(parentId) Then
                    nodes(parentId).Nodes.Add(node)
                Else
                    NavigationTree.Nodes.Add(node)
                End If
            Next
            If NavigationTree.Nodes.Count > 0 Then
                Dim found() As TreeNode = Nothing
                If selectedTag IsNot Nothing Then found = NavigationTree.Nodes.Find(selectedTag, True)
                If found IsNot Nothing AndAlso found.Length > 0 Then
                    NavigationTree.SelectedNode = found(0)
                Else
                    NavigationTree.SelectedNode = NavigationTree.Nodes(0)
                End If
                NavigationTree.SelectedNode.Expand()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            NavigationTree.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with the records of the active tab for the selected tree node, through the
    ''' buildTable routine of that tab. Without a database or a selected node the grid stays empty.
    ''' </summary>
    Public Sub BuildTable()
        Try
            If AppGlobals.FDB Is Nothing OrElse Not AppGlobals.FDB.IstVerbunden Then Exit Sub
            If NavigationTree.SelectedNode Is Nothing Then Exit Sub
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.Personaleinsatz
                    buildTableMitarbeiter()
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    buildTableNachunternehmer()
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
                    buildTableArbeitsmittel()
                Case AppGlobals.SelectedTabNames.Arbeitsmittel2
                    buildTableArbeitsmittel2()
                Case AppGlobals.SelectedTabNames.PSA
                    buildTablePSA()
                Case AppGlobals.SelectedTabNames.Unfaelle
                    buildTableUnfaelle()
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    buildTableQualifikationen()
                Case AppGlobals.SelectedTabNames.Schulungen
                    buildTableSchulungen()
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    buildTableUnterwNachweis()
                Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                    buildTableMitarbeitereinsatz()
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    buildTableUnterweisung()
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    buildTableAmvEUntersuchung()
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    buildTableGefBu()
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    buildTableSiGeDi()
                Case AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanNeu
                    buildTableSiGeAlClC2()
                Case AppGlobals.SelectedTabNames.Unterlagen
                    buildTableUnterlagen()
                Case Else
                    ansichtLeeren()
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid and the overview panel before another view is shown.
    ''' </summary>
    Private Sub ansichtLeeren()
        dgvMain.DataSource = Nothing
        dgvMain.Columns.Clear()
        pnlInhalt.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Sets the detail flag and shows the panel of the view: 2 is the hazard-assessment panel,
    ''' every other value the standard one.
    ''' </summary>
    Private Sub setzeAnsicht(ByVal bDetail As Boolean, ByVal iAnsicht As Integer)
        DetailViewIsActive = bDetail
        pnlStandard.Visible = iAnsicht <> 2
        pnlGefaehrdung.Visible = iAnsicht = 2
    End Sub

    ''' <summary>
    ''' Selects and shows the grid row of the record with the given id (column _intEight).
    ''' </summary>
    Private Sub anzeigenBG(ByVal id As Integer)
        For Each row As DataGridViewRow In dgvMain.Rows
            If row.Cells(_intEight).Value IsNot Nothing AndAlso row.Cells(_intEight).Value.ToString = id.ToString Then
                dgvMain.ClearSelection()
                row.Selected = True
                dgvMain.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The Stammdaten pages: the tab was set by HandleSelectedTabChanged; the table follows.
    ''' </summary>
    Private Sub hauptSeiteOL()
        ShowTabGroup()
    End Sub

    ''' <summary>
    ''' The pages of the Arbeitsschutzorganisation (proofs): access mode and table.
    ''' </summary>
    Private Sub backOfficeOL()
        ShowTabGroup()
    End Sub

    ''' <summary>
    ''' The SiGe-Plan and document pages: access mode and table.
    ''' </summary>
    Private Sub dokumenteOL()
        ShowTabGroup()
    End Sub

    ''' <summary>
    ''' Shared by the three tab groups: the tree is rebuilt when the group needs another tree
    ''' (NeedsTreeRebuild), the group is remembered, and the table is built for the active tab.
    ''' </summary>
    Private Sub ShowTabGroup()
        ansichtLeeren()
        setzeAnsicht(False, MainTabControl.SelectedIndex)
        Dim rebuild As Boolean = NeedsTreeRebuild()
        _activeMode = MainTabControl.SelectedIndex
        If rebuild Then BuildTree()
        BuildTable()
    End Sub

    ''' <summary>
    ''' After a new database was chosen in the "new" start mode: tree and table of the fresh
    ''' database.
    ''' </summary>
    Private Sub fvNewStyle()
        FormUpdate(False, True)
    End Sub

    ''' <summary>
    ''' Applies the start mode chosen in the selection dialog: its page.
    ''' </summary>
    Private Sub modusAnwenden()
        SelectStartupTab()
    End Sub

    ''' <summary>
    ''' Brings the menus in line with the connection and the user's interface settings.
    ''' </summary>
    Private Sub menueAktualisieren()
        showTsmiOnConnect(AppGlobals.FDB IsNot Nothing AndAlso AppGlobals.FDB.IstVerbunden)
        usrGuiTsmi()
    End Sub

    ''' <summary>
    ''' Renews the list of recent databases in the Datei menu from SettingsStore.DatabaseList; a
    ''' database given here goes to the top of the list first.
    ''' </summary>
    Private Sub ErneuereDatenToolStrip(ByVal sDb As String)
        If sDb <> "" Then
            SettingsStore.DatabaseList.Remove(sDb)
            SettingsStore.DatabaseList.Insert(0, sDb)
        End If
        Dim items() As ToolStripMenuItem = {Datei1ToolStripMenuItem, Datei2ToolStripMenuItem, Datei3ToolStripMenuItem, Datei4ToolStripMenuItem, Datei5ToolStripMenuItem,
                                            Datei6ToolStripMenuItem, Datei7ToolStripMenuItem, Datei8ToolStripMenuItem, Datei9ToolStripMenuItem, Datei10ToolStripMenuItem}
        For i As Integer = 0 To items.Length - 1
            If i < SettingsStore.DatabaseList.Count Then
                items(i).Text = SettingsStore.DatabaseList(i).ToString
                items(i).Visible = True
            Else
                items(i).Visible = False
            End If
        Next
        tssrDat1.Visible = SettingsStore.DatabaseList.Count > 0
    End Sub

    ''' <summary>
    ''' Whether the user may work in the company database just opened: asks for its password when
    ''' one is set.
    ''' </summary>
    Private Function anwenderAllowLogin() As Boolean
        Return AppGlobals.CheckLoginRequired(AppGlobals.FDB.AnwenderDBName, Me)
    End Function

    ''' <summary>
    ''' The Firmenstruktur page has no table of its own: the grid is emptied.
    ''' </summary>
    Private Sub updFirmenstruktur()
        ansichtLeeren()
    End Sub

    ''' <summary>
    ''' The status line: program version and the data folder.
    ''' </summary>
    Private Sub UpdateStatusDisplay()
        VersionLabel.Text = MyVersion
        PathLabel.Text = "l.Verz.: " & DatabaseUpdater.DataFolderPath
    End Sub

#Region "Grid: the steps the buildTable routines share"

    ''' <summary>
    ''' The common look of the grid after a table is bound: columns fill the width, headers size
    ''' themselves, and every column starts hidden, so only the columns the caller switches on
    ''' afterwards are shown.
    ''' </summary>
    Private Sub Tabellenformat()
        With dgvMain
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        HideAllGridColumns()
    End Sub

    ''' <summary>
    ''' Hides every column of the bound table.
    ''' </summary>
    Private Sub HideAllGridColumns()
        For Each column As DataGridViewColumn In dgvMain.Columns
            column.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' The head of a freshly bound table: the common format (see Tabellenformat).
    ''' </summary>
    Private Sub buildTableHead()
        Tabellenformat()
    End Sub

    ''' <summary>
    ''' Puts the columns in the order of the bound table before the caller orders the visible ones.
    ''' </summary>
    Private Sub ApplyColumnOrder()
        Tabellenformat()
        For i As Integer = 0 To dgvMain.Columns.Count - 1
            dgvMain.Columns(i).DisplayIndex = i
        Next
    End Sub

    ''' <summary>
    ''' Fits the grid to the bound table (see Tabellenformat).
    ''' </summary>
    Private Sub autoAnpassen()
        Tabellenformat()
    End Sub

    ''' <summary>
    ''' Numbers the columns through in the order of the bound table, all hidden until the caller
    ''' shows its own.
    ''' </summary>
    Private Sub TableDurchnummerieren()
        ApplyColumnOrder()
    End Sub

    ''' <summary>
    ''' Removes the previous table and its added columns before a table is built anew.
    ''' </summary>
    Private Sub ResetGridColumns()
        dgvMain.DataSource = Nothing
        dgvMain.Columns.Clear()
        _hiddenIds.Clear()
    End Sub

    ''' <summary>
    ''' Before the proof table: the grid is emptied and the instruction proofs become its columns,
    ''' as frmUeber's overview of all persons lists them for this tab.
    ''' </summary>
    Private Sub PrepareTableNachweis()
        ResetGridColumns()
        LoadTypeIds(_intListThree, ResourceStrings.LookupString(582548), ResourceStrings.LookupString(54418))
    End Sub

    ''' <summary>
    ''' Before the staff deployment table: the grid is emptied and no employee preselected.
    ''' </summary>
    Private Sub PrepareTableMitarbeitereinsatz()
        ResetGridColumns()
        _employeeIds.Clear()
    End Sub

    ''' <summary>
    ''' Before the equipment table: the grid is emptied and the equipment types become its
    ''' columns, as frmUeber's overview lists them for the equipment inspection.
    ''' </summary>
    Private Sub PrepareArbeitsmittelSelection()
        ResetGridColumns()
        LoadTypeIds(SelectedObjectIds, ResourceStrings.LookupString(582354), ResourceStrings.LookupString(582227))
    End Sub

    ''' <summary>
    ''' Before the PPE table: the grid is emptied and the PPE types become its columns, as
    ''' frmUeber's overview lists them for this tab.
    ''' </summary>
    Private Sub PreparePsaSelection()
        ResetGridColumns()
        LoadTypeIds(SelectedPsaIds, ResourceStrings.LookupString(583075), ResourceStrings.LookupString(2835))
    End Sub

    ''' <summary>
    ''' The examination types shown as columns: the check-ups when bVorsorge, the suitability
    ''' examinations otherwise, as frmUeber's overview lists them for those two tabs.
    ''' </summary>
    Private Sub LoadAssignmentTypes(ByVal typen As List(Of Integer), ByVal bVorsorge As Boolean)
        LoadTypeIds(typen, ResourceStrings.LookupString(If(bVorsorge, 581843, 581928)), ResourceStrings.LookupString(54413))
    End Sub

    ''' <summary>The ids (column idSpalte) of the rows the query sql returns, in place of the list's entries.</summary>
    Private Shared Sub LoadTypeIds(ByVal ids As List(Of Integer), ByVal sql As String, ByVal idSpalte As String)
        ids.Clear()
        Dim data As New DBDaten(AppGlobals.FDB)
        data.HoleDaten(sql, True, False)
        For Each row As DataRow In data.Tabelle.Rows
            ids.Add(CInt(row(idSpalte).ToString))
        Next
    End Sub

    ''' <summary>
    ''' Shows the hazard assessments of the unit nodeId (and of its sub-units when all objects are
    ''' shown) in the grid: their own columns, the number first (the grid's id column), and the
    ''' unit's name in the column buildTableGefBu shows for all objects.
    ''' </summary>
    Private Sub FillGridGefBu(ByVal grid As DataGridView, ByVal viewType As enumGridViewType, ByVal nodeId As String)
        grid.DataSource = Nothing
        grid.Columns.Clear()
        Dim einheiten As New List(Of String)
        If viewType = enumGridViewType.allObjects Then TreeView_GetAllChildIDs(nodeId, einheiten) Else einheiten.Add(nodeId)
        Dim platzhalter As String = String.Join(", ", einheiten.Select(Function(e, i) "@p" & i))
        grid.DataSource = StammdatenZugriff.Abfrage("SELECT [Gefährdungsbeurteilung].*, UOrg.UName AS [" & ResourceStrings.LookupString(53167) &
            "] FROM [Gefährdungsbeurteilung] INNER JOIN UOrg ON [Gefährdungsbeurteilung].UOrgNr = UOrg.UOrgNr WHERE [Gefährdungsbeurteilung].UOrgNr IN (" & platzhalter & ")",
            einheiten.Select(Function(e) CObj(CInt(e))).ToArray())
    End Sub

#End Region

#Region "Names other windows use for frmMain's members"

    ''' <summary>The tree under the name other windows use for it.</summary>
    Friend ReadOnly Property OrgTreeView As TreeView
        Get
            Return NavigationTree
        End Get
    End Property

    ''' <summary>The grid under the name PrintHelpers uses for it.</summary>
    Friend ReadOnly Property ResultGrid As jvDataGridViewFrmMain
        Get
            Return dgvMain
        End Get
    End Property

    ''' <summary>The main tab control under the name other windows use for it.</summary>
    Friend ReadOnly Property FunctionTabControl As TabControl
        Get
            Return MainTabControl
        End Get
    End Property

    ''' <summary>The menu bar under the name other modules use.</summary>
    Friend ReadOnly Property MenuBar As MenuStrip
        Get
            Return MenuStrip1
        End Get
    End Property

    ''' <summary>The tree's images under the name frmIconWahl uses.</summary>
    Friend ReadOnly Property Images As ImageList
        Get
            Return TreeImageList
        End Get
    End Property

    ''' <summary>The Debug menu, which RunStartupValidation shows while a debugger is attached.</summary>
    Friend ReadOnly Property DebugControl As ToolStripMenuItem
        Get
            Return tsmiDebug
        End Get
    End Property

    ''' <summary>The command buttons under the names AppGlobals sets their rights by.</summary>
    Friend ReadOnly Property NewButton As Button
        Get
            Return btnNew
        End Get
    End Property

    Friend ReadOnly Property EditButton As Button
        Get
            Return btnEdit
        End Get
    End Property

    Friend ReadOnly Property DeleteButton As Button
        Get
            Return btnDelete
        End Get
    End Property

    ''' <summary>
    ''' Lets the user pick an employee in the overview and returns its id ("" when none).
    ''' </summary>
    Public Function MitarbeiterAuswählen(ByVal bMehrfach As Boolean) As String
        Return PrintHelpers.ShowSimpleSelection(AppGlobals.SelectedTabNames.Mitarbeiter, True, bMehrfach)
    End Function

    ''' <summary>
    ''' Reads the name of the selected node again from the tree table after its unit was renamed.
    ''' </summary>
    Public Sub AktKnotenaktualisieren()
        If NavigationTree.SelectedNode Is Nothing Then Exit Sub
        Dim data As New DBDaten(AppGlobals.FDB)
        data.HoleDaten(ResourceStrings.LookupString(171073) & NavigationTree.SelectedNode.Tag.ToString, True, False)
        If data.AnzahlZeilen > 0 Then NavigationTree.SelectedNode.Text = data.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString
    End Sub

    ''' <summary>
    ''' Gives the nodes linked to the site or object recordId the new name.
    ''' </summary>
    Public Sub KnotennamenderBaustelleandern(ByVal recordId As Integer, ByVal name As String)
        Dim data As New DBDaten(AppGlobals.FDB)
        data.HoleDaten(ResourceStrings.LookupString(274060), True, False)
        For Each row As DataRow In data.Tabelle.Rows
            If row(ResourceStrings.LookupString(1747)).ToString = recordId.ToString Then
                For Each node As TreeNode In NavigationTree.Nodes.Find(row(ResourceStrings.LookupString(1777)).ToString, True)
                    node.Text = name
                Next
            End If
        Next
    End Sub

#End Region

#Region "Marking rows or nodes to move or copy them"

    ''' <summary>
    ''' The action record of the active tab, created on first use when create is set.
    ''' </summary>
    Private Function TabAktion(ByVal create As Boolean) As clAktionsStruktur
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.Personaleinsatz : Return EnsureAktion(MitarbeiterAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Nachunternehmer : Return EnsureAktion(NachunternehmerAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2 : Return EnsureAktion(ArbeitsmittelAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.PSA : Return EnsureAktion(PsaAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Gefahrstoff : Return EnsureAktion(GefahrstoffAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Schulungen : Return EnsureAktion(SchulungAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Unterweisungen : Return EnsureAktion(UnterweisungAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Unfaelle : Return EnsureAktion(UnfallAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung : Return EnsureAktion(GefahrAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.SiGePlanDirekt : Return EnsureAktion(SGPDirektAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.SiGePlanClassic : Return EnsureAktion(SGPClassicAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.SiGePlanNeu : Return EnsureAktion(SGPClassic20Aktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.SiGePlanAlternative : Return EnsureAktion(SGPALterAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.Unterlagen : Return EnsureAktion(UnterlageAktionsstruktur, create)
            Case AppGlobals.SelectedTabNames.DokumenteFirma : Return EnsureAktion(DokumenteStruktur, create)
            Case AppGlobals.SelectedTabNames.Aushang : Return EnsureAktion(Aushangstruktur, create)
            Case AppGlobals.SelectedTabNames.Vorank : Return EnsureAktion(Vorankstruktur, create)
        End Select
        Return Nothing
    End Function

    Private Function EnsureAktion(ByRef aktion As clAktionsStruktur, ByVal create As Boolean) As clAktionsStruktur
        If aktion Is Nothing AndAlso create Then aktion = New clAktionsStruktur
        Return aktion
    End Function

    ''' <summary>
    ''' Hands out the action record of the active tab to mark the selected rows in (Nothing on a
    ''' tab without one).
    ''' </summary>
    Private Sub ListArray(ByRef clAktion As clAktionsStruktur)
        clAktion = TabAktion(True)
    End Sub

    ''' <summary>
    ''' Ends a waiting cut or copy on the active tab: nothing stays marked and the paste commands
    ''' are hidden again.
    ''' </summary>
    Private Sub WartemodeReinigen(ByVal bMeldung As Boolean)
        Dim aktion As clAktionsStruktur = TabAktion(False)
        If aktion IsNot Nothing Then
            aktion.Aktion = Nothing
            aktion.ObjektID = Nothing
            aktion.AlteEinheit = Nothing
        End If
        tbEinfuegen.Visible = False
        tpEinfuegen.Visible = False
    End Sub

    ''' <summary>
    ''' Removes the assignment of the selected rows (their ids in column _intEight) to the selected
    ''' unit, then shows the table again.
    ''' </summary>
    Private Sub deleteZuordnung()
        If NavigationTree.SelectedNode Is Nothing OrElse dgvMain.SelectedRows.Count = 0 Then Exit Sub
        For Each row As DataGridViewRow In dgvMain.SelectedRows
            PrintHelpers.DeleteAssignment(AppGlobals.ActiveTab, CInt(row.Cells(_intEight).Value), NavigationTree.SelectedNode.Tag.ToString)
        Next
        BuildTable()
    End Sub

    ''' <summary>
    ''' Shows or hides the tree menu entry that inserts a level on the interface (the only entry
    ''' of that kind); the second argument is always 0.
    ''' </summary>
    Private Sub FessenswerteEinstellenOberflaeche(ByVal bSichtbar As Boolean, ByVal iArt As Integer)
        tbEbeneEinfuegenOberflaeche.Visible = bSichtbar
    End Sub

    ''' <summary>
    ''' Opens the record of the tree unit in its editor, frmOrgaEinheit, with the tree's right.
    ''' </summary>
    Private Sub sbTreeOpenNodeDialog(ByVal id As Integer)
        ShowDialogFaded(New frmOrgaEinheit With {.ObjID = id.ToString, .ObjAction = 2, .OERecht = Baumrecht})
    End Sub

    ''' <summary>
    ''' After a node was selected: its path below the tree, the unit as the current level, and
    ''' the table of the active tab for it.
    ''' </summary>
    Private Sub ShowSelectedNodeDetails()
        If NavigationTree.SelectedNode Is Nothing Then Exit Sub
        TreePathLabel.Text = NavigationTree.SelectedNode.FullPath
        objID = NavigationTree.SelectedNode.Tag.ToString
        AppGlobals.CurrentUserLevel = CInt(objID)
        BuildTable()
    End Sub

#End Region

#Region "Tree and file helpers the pieces call"

    ''' <summary>The caption of the main window's own message boxes: the program's title.</summary>
    Private ReadOnly Property MeldungsTitel As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property

    ''' <summary>Whether the point lies in the rectangle (both in tree client coordinates).</summary>
    Private Function IsPointInRectangle(ByVal pt As Point, ByVal rect As Rectangle) As Boolean
        Return rect.Contains(pt)
    End Function

    ''' <summary>
    ''' Opens the company-database file the user chose or dropped as the start opens its database:
    ''' the current one is closed and fdbVerbinden connects to the file.
    ''' </summary>
    Private Sub OpenDatabaseFile(ByVal fileName As String)
        AppGlobals.RestoredDatabasePath = fileName
        AppGlobals.FDB.Trennen()
        fdbVerbinden(False)
    End Sub

    ''' <summary>
    ''' Before the tree is changed: while the connection is marked dirty the company database is
    ''' opened again, so the change goes to the current data.
    ''' </summary>
    Private Sub CommitPendingChanges(ByVal bMeldung As Boolean)
        If Not AppGlobals.IsConnectionDirty Then Exit Sub
        fdbVerbinden()
        If bMeldung AndAlso AppGlobals.IsConnectionDirty Then
            MsgBox(ResourceStrings.LookupString(29313), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End If
    End Sub

    ''' <summary>
    ''' Before a drop in the tree: pending changes first (CommitPendingChanges); lblStatus names the
    ''' database when the connection could not be renewed, and stays empty otherwise.
    ''' </summary>
    Private Sub cutPaste(ByVal bMeldung As Boolean)
        CommitPendingChanges(bMeldung)
        If AppGlobals.IsConnectionDirty AndAlso AppGlobals.FDB IsNot Nothing Then
            lblStatus.Text = AppGlobals.FDB.AnwenderDBName
        Else
            lblStatus.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The action waiting on the active tab (rows marked to move or copy), Nothing when none waits.
    ''' </summary>
    Private Sub HoleAktion(ByRef S As clAktionsStruktur)
        S = TabAktion(False)
        If S IsNot Nothing AndAlso String.IsNullOrEmpty(S.Aktion) Then S = Nothing
    End Sub

    ''' <summary>The action record of the active tab (created on first use).</summary>
    Private Sub GetSelectedAction(ByRef objAktion As clAktionsStruktur)
        objAktion = TabAktion(True)
    End Sub

#End Region

End Class

' Routines of the main window that its pieces call and no piece defines, written from their callers.
Partial Class frmMain

    ''' <summary>
    ''' Opens the active tab's window on the record of the current grid row (OnEditClick2, and
    ''' HandleCellAction when the record exists), then rebuilds the table.
    ''' </summary>
    Private Sub EditCurrentRow()
        If dgvMain.CurrentRow Is Nothing Then Exit Sub
        ' The tab's editor on this record: OpenEditorForTab reads the action from objAction and the
        ' org units from the selected nodes' tags, joined as OpenSelectedItem joins them.
        Dim knStr As String = String.Join(ResourceStrings.LookupString(22790), LISelKnoten.Select(Function(x) x.Tag.ToString))
        objAction = objActionEnum.Edit
        PrintHelpers.OpenEditorForTab(knStr, dgvMain.CurrentRow.Cells(ResourceStrings.LookupString(14053)).Value.ToString, False, Me)
        BuildTable()
    End Sub

    ''' <summary>
    ''' "Akte sichern": the backup copy of the open data file; in resolved mode the resolved backup.
    ''' </summary>
    Private Sub BackupMe()
        If DatabaseUpdater.AlreadyResolved Then BackupResolved() Else BackupAs()
    End Sub

    ''' <summary>
    ''' In resolved mode a backup needs full rights like a copy (miAkteKopie), then runs as the
    ''' backup copy.
    ''' </summary>
    Private Sub BackupResolved()
        If Not lorreVel.JVDB.gAktUserHasFullRights Then
            MsgBox(ResourceStrings.LookupString(311586), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        BackupAs()
    End Sub

    ''' <summary>
    ''' miAkteKopie in resolved mode, after its rights check: the backup copy of the open data file.
    ''' </summary>
    Private Sub BackupAsResolved()
        BackupAs()
    End Sub

    ''' <summary>
    ''' The letter for the selected rows (CheckSelectionAndProceed): the form output for the active tab.
    ''' </summary>
    Private Sub setzbrief()
        Dim formular As New clsFormularausgabe
        formular.Formularoeffnen(AppGlobals.ActiveTab)
    End Sub

    ''' <summary>
    ''' Runs after a copy or move (ProcessSelectedTabAction): the table shows the changed records.
    ''' </summary>
    Private Sub FinishCopyAction()
        BuildTable()
    End Sub

    ''' <summary>
    ''' The action RunIfFullRights lets through: the rights of the user groups.
    ''' </summary>
    Private Sub RunFullRightsAction()
        Dim rights As New UserGroupRightsForm
        rights.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' LoadProjectTree in resolved mode: the current data file is connected again and its tree shown.
    ''' </summary>
    Private Sub LoadCurrentDatabase()
        If fdbVerbinden(False) Then BuildTree()
    End Sub

    ''' <summary>
    ''' In resolved mode the choice dialog's first two buttons carry the tooltips set for the tab.
    ''' </summary>
    Private Sub ApplySelectionTooltips(ByVal dialog As lorreVel.frmAuswahl, ByVal resolved As Boolean)
        If Not resolved Then Exit Sub
        Dim tips As New ToolTip
        tips.SetToolTip(dialog.btn1, dialog.strTool1)
        tips.SetToolTip(dialog.btn2, dialog.strTool2)
    End Sub

End Class
