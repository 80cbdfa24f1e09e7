' Fills the main grid dgvMain for several tabs. Each method builds a request text from resource
' strings and the ids behind the selected tree nodes (LISelKnoten), and hands it to a DBDaten
' instance through HoleDaten. It then adjusts or drops rows of the resulting table using
' DatabaseUpdater's _excludedIds and _primaryIds, binds the table, and calls Tabellenformat before
' showing, ordering and sizing its own columns, so those settings are applied last. The methods
' read shared form state: GridViewType, AppGlobals.ActiveTab, ThisObjectCheckBox and
' NavigationTree.SelectedNode.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports lorreVel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the assignment grid: one text row per object with one narrow button column per
    ''' assignment type. Rows are loaded, filtered by tree selection and the DatabaseUpdater id
    ''' lists, and merged so each value of column 81017 appears once. The assignment types are then
    ''' added as button columns.
    ''' </summary>
    Public Sub buildTableAmvEUntersuchung()
        Dim Tabelle As String
        Dim dbdaten As DBDaten

        With dgvMain

            .MultiSelect = False

            ' The active tab decides which id list LoadAssignmentTypes receives and which flag it
            ' gets; the same test below picks that same list again as lizzTypen.
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                LoadAssignmentTypes(_amvIds, True)
            Else
                LoadAssignmentTypes(_alternateIds, False)
            End If
            Dim lizzTypen As List(Of Integer)

            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                lizzTypen = _amvIds

            Else
                lizzTypen = _alternateIds

            End If

            dbdaten = New DBDaten(AppGlobals.FDB)

            Tabelle = ResourceStrings.LookupString(262410)

            Tabelle &= ResourceStrings.LookupString(263854)
            ' A singleObject view restricts the request to the selected nodes' ids. Any other view
            ' loads broadly and filters the rows locally afterwards.
            If GridViewType = enumGridViewType.singleObject Then
                'pruefen ob mehrere FNs
                Dim idListe As String
                idListe = ResourceStrings.LookupString(60405)
                ' Each node's Tag text is appended followed by the separator text 19217, so the
                ' separator also trails the last id.
                For Each knoten As TreeNode In LISelKnoten
                    idListe &= knoten.Tag.ToString() & ResourceStrings.LookupString(19217)

                Next
                ' Drops the final character of the assembled text before the closing text is
                ' appended; with no selected nodes nothing was appended, so the cut falls on the
                ' looked-up prefix itself.
                idListe = idListe.Substring(0, idListe.Length - 1)
                idListe &= ResourceStrings.LookupString(54824)

                Tabelle &= ResourceStrings.LookupString(263822)
                ' The numeric Value of the ComboBoxOne item is appended, so an item must be
                ' selected or the CType result has no Value to read.
                Tabelle = Tabelle & ResourceStrings.LookupString(264922) & idListe & ResourceStrings.LookupString(264124) & CInt(CType(Me.ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                dbdaten.HoleDaten(Tabelle, True, False)
            Else

                Tabelle &= ResourceStrings.LookupString(264082)
                Tabelle = Tabelle & ResourceStrings.LookupString(264041) & CInt(CType(Me.ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
                dbdaten.HoleDaten(Tabelle, True, False)
                'only list GBs referenced from CH or from selected gewerk
                Dim liso As New List(Of String)
                ' liso gathers every child id found under all selected nodes, each only once, and
                ' is the allow-list for the row filter below.
                Dim lisovr2 As New List(Of String)


                For Each knoten As TreeNode In LISelKnoten
                    TreeView_GetAllChildIDs(knoten.Tag.ToString(), lisovr2)
                    For Each item1 As String In lisovr2
                        If liso.Contains(item1) = False Then liso.Add(item1)
                    Next
                Next

                Dim ix = dbdaten.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(264013))
                ' Runs backwards so that a row removed by Delete cannot shift the index of rows
                ' still to be visited. A row survives only if its column 264013 text is in liso;
                ' with liso holding "5" and "7", a row with "6" is deleted.
                For ir = dbdaten.AnzahlZeilen - 1 To 0 Step -1
                    If liso.Contains(dbdaten.Tabelle.Rows(ir)(ix).ToString()) = False Then
                        dbdaten.Tabelle.Rows(ir).Delete()
                    End If
                Next

            End If

            'create FNr list

            For i = 0 To dbdaten.Tabelle.Rows.Count - 1
                ' Column 273717 must hold integer text because it goes through CInt. Excluded ids
                ' are deleted first, and RowState is tested again before the primary-id marking
                ' reads the row.
                If dbdaten.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    If DatabaseUpdater._excludedIds.Contains(CInt(dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString())) Then dbdaten.Tabelle.Rows(i).Delete()
                    If dbdaten.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                        If DatabaseUpdater._primaryIds.Contains(CInt(dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString())) Then
                            ' Only the allObjects view appends text 78636 to column 273722 for
                            ' primary ids; other views leave the text unchanged.
                            If GridViewType = enumGridViewType.allObjects Then dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)) = dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            Next


            'create zuweisungstabelle
            Dim ZWDB As New DBDaten(AppGlobals.FDB)
            Tabelle = ResourceStrings.LookupString(264570)
            ' The type ids are chained with separator 19217. For lizzTypen {3, 8, 11} the text
            ' becomes 264570, 264539, "3", sep, "8", sep, "11", 264521. An empty list switches to
            ' the separate request 265895.
            If lizzTypen.Count > 0 Then
                Tabelle = Tabelle & ResourceStrings.LookupString(264539) & lizzTypen.Item(0)
                For j = 1 To lizzTypen.Count - 1
                    Tabelle &= ResourceStrings.LookupString(19217) & lizzTypen.Item(j)
                Next
                Tabelle &= ResourceStrings.LookupString(264521)
            Else
                Tabelle = ResourceStrings.LookupString(265895)
            End If
            ZWDB.HoleDaten(Tabelle, True, False)

            ' One Short column is added per assignment type, named from prefix 135918 plus that
            ' type's column 14062 value. This happens before the Clone below, so the reduced table
            ' carries these columns too.
            For Each R As DataRow In ZWDB.Tabelle.Rows
                dbdaten.Tabelle.Columns.Add(ResourceStrings.LookupString(135918) & R(ResourceStrings.LookupString(14062)).ToString, GetType(Short))
            Next

            ' Clone copies only the schema, so objTabellesmall starts empty. The loop copies the
            ' first row for each key and folds later duplicates into it.
            Dim objTabellesmall = dbdaten.Tabelle.Clone
            For r = 0 To dbdaten.Tabelle.Rows.Count - 1
                'check Fnr uniqueness
                If dbdaten.Tabelle.Rows(r).RowState <> DataRowState.Deleted Then
                    Dim reguid As String = dbdaten.Tabelle.Rows(r)(ResourceStrings.LookupString(81017)).ToString()
                    Dim ltc As DataRow()
                    'select some  object to keep 
                    ltc = objTabellesmall.Select(ResourceStrings.LookupString(273696) & reguid)
                    ' On a first match the row is copied column by column, which works because
                    ' both tables share one schema. Later duplicates put their 273722 text, then
                    ' separator 10201, in front of the kept text: texts A, B, C for one key end as
                    ' "C", sep, "B", sep, "A".
                    If ltc.Count = 0 Then
                        'GBUID not in list, add new row
                        Dim newrow = objTabellesmall.NewRow
                        For ic = 0 To dbdaten.Tabelle.Columns.Count - 1
                            newrow(ic) = dbdaten.Tabelle.Rows(r)(ic)
                        Next
                        objTabellesmall.Rows.Add(newrow)
                    Else
                        'skip obj, add FNr to existing object
                        ltc(0)(ResourceStrings.LookupString(273722)) = dbdaten.Tabelle.Rows(r)(ResourceStrings.LookupString(273722)).ToString() & ResourceStrings.LookupString(10201) & ltc(0)(ResourceStrings.LookupString(273722)).ToString()
                    End If
                End If
            Next

            With dgvMain
                .DataSource = objTabellesmall

                Tabellenformat()

                'formatieren der Spalten:
                If GridViewType <> enumGridViewType.allObjects Then
                    ' Each type button column is 31 pixels wide, so that total is subtracted
                    ' first. With a grid width of 1000 and 4 types, 876 remains: 12600 gets 292
                    ' and 12576 gets CInt(292)*2-1 = 583.
                    .Columns(ResourceStrings.LookupString(12600)).Width = (dgvMain.Width - (31 * ZWDB.AnzahlZeilen)) / 3
                    .Columns(ResourceStrings.LookupString(12576)).Width = CInt((dgvMain.Width - (31 * ZWDB.AnzahlZeilen)) / 3) * 2 - 1
                Else
                    .Columns(ResourceStrings.LookupString(273722)).Visible = True
                    .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                    .Columns(ResourceStrings.LookupString(273722)).MinimumWidth = CInt(125.0F * DatabaseUpdater.UiScale)

                    ' In allObjects the remaining width is split a quarter, a quarter and a half.
                    ' With 876 left, 12576 and 12600 get 219 each and 273722 gets 438-1 = 437.
                    .Columns(ResourceStrings.LookupString(12576)).Width = (dgvMain.Width - (31 * ZWDB.AnzahlZeilen)) / 4.0
                    .Columns(ResourceStrings.LookupString(12600)).Width = (dgvMain.Width - (31 * ZWDB.AnzahlZeilen)) / 4.0
                    .Columns(ResourceStrings.LookupString(273722)).Width = CInt((dgvMain.Width - (31 * ZWDB.AnzahlZeilen)) / 2.0) - 1

                End If
                .Columns(ResourceStrings.LookupString(12576)).Visible = True
                .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
                .Columns(ResourceStrings.LookupString(12576)).MinimumWidth = CInt(100.0F * DatabaseUpdater.UiScale)

                .Columns(ResourceStrings.LookupString(12600)).Visible = True
                .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
                .Columns(ResourceStrings.LookupString(12600)).MinimumWidth = CInt(75.0F * DatabaseUpdater.UiScale)
                '***************************************************************************
                ' ***Buttonspalten erzeugen Zuweisungstyp
                '***************************************************************************
                For Each R As DataRow In ZWDB.Tabelle.Rows

                    ' The header ends up as the column 14417 value; the second assignment writes
                    ' the same value as kurzName. The tooltip comes from column 54404.
                    Dim kurzName As String = R(ResourceStrings.LookupString(14417)).ToString()
                    Dim Column As New DataGridViewButtonColumn
                    Column.DataPropertyName = R(ResourceStrings.LookupString(54413)).ToString
                    Column.HeaderText = kurzName
                    Column.HeaderText = R(ResourceStrings.LookupString(14417)).ToString
                    Column.HeaderCell.ToolTipText = R(ResourceStrings.LookupString(54404)).ToString()

                    ' Types whose column 54457 value exceeds 1 get extra tooltip text, a dark grey
                    ' header and Tag 268820. All others get Tag 268826.
                    If CInt(R(ResourceStrings.LookupString(54457))) > 1 Then
                        Column.HeaderCell.ToolTipText += ResourceStrings.LookupString(47594)
                        Column.HeaderCell.Style.ForeColor = Color.DarkGray
                        Column.Tag = ResourceStrings.LookupString(268820)
                    Else
                        Column.Tag = ResourceStrings.LookupString(268826)
                    End If
                    ' Any header longer than three characters switches on ColumnHeadersRotated.
                    ' This method only ever sets it to True.
                    If Column.HeaderText.Length > 3 Then ColumnHeadersRotated = True

                    ' The fixed width of 31 matches the 31 per type subtracted in the width sums
                    ' above, and resizing is disabled so the two stay in step.
                    Column.Width = 31
                    Column.Visible = True
                    Column.Name = R(ResourceStrings.LookupString(54413)).ToString
                    Column.Resizable = DataGridViewTriState.[False]
                    Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.[None]
                    Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Column.Text = ""
                    Column.FlatStyle = FlatStyle.[System]
                    Column.UseColumnTextForButtonValue = True
                    Column.MinimumWidth = 24
                    ' A column already present under the type's name is removed first, so the grid
                    ' holds only the button column under that name.
                    If Me.dgvMain.Columns.Contains(R(ResourceStrings.LookupString(54413)).ToString) Then Me.dgvMain.Columns.Remove(R(ResourceStrings.LookupString(54413)).ToString)
                    .Columns.Add(Column)

                Next

                ' The size mode is opened so that the height of 65 takes effect whatever the
                ' previous mode was. It is then locked so users cannot change it.
                If ColumnHeadersRotated Then
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                    .ColumnHeadersHeight = 65
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                End If
                SetFrozenColumns(True)
            End With


        End With
    End Sub

    ''' <summary>
    ''' Lets FillGridGefBu fill the grid for the selected tree node. It then shows columns 13887 and
    ''' 265975, and column 53167 in the allObjects view. FillWeight values are relative: if all
    ''' three are fill-sized, 65, 35 and 30 give shares of 50%, about 27% and about 23%.
    ''' </summary>
    Public Sub buildTableGefBu()
        With dgvMain
            ' NavigationTree must have a selected node, because its Tag is passed on as text.
            FillGridGefBu(dgvMain, GridViewType, NavigationTree.SelectedNode.Tag.ToString)

            Tabellenformat()

            With dgvMain
                .Columns(ResourceStrings.LookupString(13887)).Visible = True
                .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(13887)).FillWeight = 65

                .Columns(ResourceStrings.LookupString(265975)).Visible = True
                .Columns(ResourceStrings.LookupString(265975)).HeaderText = ResourceStrings.LookupString(265975)
                .Columns(ResourceStrings.LookupString(265975)).FillWeight = 35
                If GridViewType = enumGridViewType.allObjects Then
                    .Columns(ResourceStrings.LookupString(53167)).Visible = True
                    .Columns(ResourceStrings.LookupString(53167)).HeaderText = ResourceStrings.LookupString(53167)
                    .Columns(ResourceStrings.LookupString(53167)).FillWeight = 30
                End If
            End With

        End With

    End Sub

    ''' <summary>
    ''' Loads documents for the parents of the selected nodes, or for the root when it is selected
    ''' with ThisObjectCheckBox checked. Each row is then linked to a signature-plan entry through
    ''' column 93992. Excluded entries are dropped, and text 78636 is appended to column 53167 for
    ''' primary entries.
    ''' </summary>
    Public Sub buildTableSiGeDi()
        Dim rootSelected As Boolean
        Dim Tabelle As String
        Dim dbdaten As New DBDaten(AppGlobals.FDB)
        'ZugeordneteUnterlagen für Gewerk ermitteln
        Dim liz As Integer
        Dim lizz As New List(Of Integer)
        Dim sigeDaten As New DBDaten(AppGlobals.FDB)


        ' Each selected node's Tag must parse as an integer; the stored id is its parent's id from
        ' GetParentId, not the node's own.
        For Each knoten As TreeNode In LISelKnoten
            liz = DatabaseMaintenance.GetParentId(Integer.Parse(knoten.Tag.ToString))
            lizz.Add(liz)
        Next
        'liste zusammensezten
        If ThisObjectCheckBox.Checked = False Then

            'für alle Objekte

            Tabelle = ResourceStrings.LookupString(60405)
            For Each izz As Integer In lizz
                Tabelle &= izz.ToString & ResourceStrings.LookupString(19217)
            Next

            Tabelle = Tabelle.Substring(0, Tabelle.Length - 1)
            Tabelle &= ResourceStrings.LookupString(54824)
            'UNTERLAGEN für Paket (egal ob Gewerk oder Kostengruppe) auswählen
            Tabelle = ResourceStrings.LookupString(265981) & Tabelle
            dbdaten.HoleDaten(Tabelle, True, False)
            rootSelected = False

        Else

            'für dieses Objekte
            'UNTERLAGEN für Paket (egal ob Gewerk oder Kostengruppe) auswählen

            If NavigationTree.SelectedNode.Parent Is Nothing Then
                Tabelle = ResourceStrings.LookupString(265837)
                dbdaten.HoleDaten(Tabelle, True, False)
                rootSelected = True
            Else
                'gewählte Gewerke
                Dim path As String
                path = ResourceStrings.LookupString(60405)
                For Each izz As Integer In lizz
                    path &= izz.ToString & ResourceStrings.LookupString(19217)
                Next

                path = path.Substring(0, path.Length - 1)
                path &= ResourceStrings.LookupString(54824)

                Tabelle = ResourceStrings.LookupString(266179) & path
                dbdaten.HoleDaten(Tabelle, True, False)

            End If
        End If
        dbdaten.Tabelle.Columns.Add(ResourceStrings.LookupString(273717))
        ' The lookup table 274060 is loaded once and searched in memory for every row, instead of
        ' one request per row.
        sigeDaten.HoleDaten(ResourceStrings.LookupString(274060), True, False)

        Dim dtr As DataRow()
        For i = 0 To dbdaten.Tabelle.Rows.Count - 1
            ' Column 270309 defaults to -1 and keeps it when column 93992 is null or has no match
            ' in the lookup table.
            dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(270309)) = -1
            If (Not dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(93992)) Is System.DBNull.Value) Then
                dtr = sigeDaten.Tabelle.Select(ResourceStrings.LookupString(265396) & dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(93992)).ToString())
                If dtr.Length > 0 Then
                    dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(270309)) = dtr(0)(ResourceStrings.LookupString(81310)).ToString
                    ' The primary-id test runs before the excluded-id test, so an id in both lists
                    ' is first marked and then deleted.
                    If DatabaseUpdater._primaryIds.Contains(CInt(dtr(0)(ResourceStrings.LookupString(81310)).ToString())) Then dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(53167)) = dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)

                    If DatabaseUpdater._excludedIds.Contains(CInt(dtr(0)(ResourceStrings.LookupString(81310)).ToString())) Then dbdaten.Tabelle.Rows(i).Delete()
                End If
            End If
        Next

        With dgvMain
            'Grid Füllen
            .DataSource = dbdaten.Tabelle
            Tabellenformat()
            .Columns(ResourceStrings.LookupString(35555)).Visible = True

            ' Without a root selection column 265402 is shown. With one, column 53167 is shown,
            ' and fill weights of 0.6 and 0.4 split the width 60:40 between 35555 and 53167.
            If rootSelected = False Then .Columns(ResourceStrings.LookupString(265402)).Visible = True
            If rootSelected = True Then
                .Columns(ResourceStrings.LookupString(53167)).Visible = True
                .Columns(ResourceStrings.LookupString(35555)).FillWeight = 0.6
                .Columns(ResourceStrings.LookupString(53167)).FillWeight = 0.4
            End If
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanDirekt Then .Columns(ResourceStrings.LookupString(35555)).HeaderText = ResourceStrings.LookupString(265378)

        End With
    End Sub
    ''' <summary>
    ''' Works like buildTableSiGeDi but filters by a plan type taken from the active tab. It also
    ''' titles column 58040 for each plan tab.
    ''' </summary>
    Public Sub buildTableSiGeAlClC2()
        Dim rootSelected As Boolean
        Dim Tabelle As String
        Dim dbdaten As New DBDaten(AppGlobals.FDB)
        'ZugeordneteUnterlagen für Gewerk ermitteln
        Dim liz As Integer
        Dim lizz As New List(Of Integer)


        For Each knoten As TreeNode In LISelKnoten
            liz = DatabaseMaintenance.GetParentId(Integer.Parse(knoten.Tag.ToString))
            lizz.Add(liz)
        Next

        Dim SigePlanTyp As Integer

        'liste zusammensezten
        If ThisObjectCheckBox.Checked = False Then

            'für alle Objekte
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Then SigePlanTyp = 1
            ' The tab maps to SigePlanTyp as Alternative 1, Classic 0, Neu 2. Any other tab leaves
            ' the Integer default of 0. The same mapping is repeated in all three branches, so
            ' changing it means changing every copy.
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then SigePlanTyp = 0
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu Then SigePlanTyp = 2
            Tabelle = ResourceStrings.LookupString(60405)
            For Each izz As Integer In lizz
                Tabelle &= izz.ToString & ResourceStrings.LookupString(19217)
            Next

            Tabelle = Tabelle.Substring(0, Tabelle.Length - 1)
            Tabelle &= ResourceStrings.LookupString(54824)
            'UNTERLAGEN für Paket (egal ob Gewerk oder Kostengruppe) auswählen
            Tabelle = ResourceStrings.LookupString(265368) & SigePlanTyp & ResourceStrings.LookupString(265314) & Tabelle
            dbdaten.HoleDaten(Tabelle, True, False)
            rootSelected = False

        Else

            'für dieses Objekte

            'UNTERLAGEN für Paket (egal ob Gewerk oder Kostengruppe) auswählen


            If NavigationTree.SelectedNode.Parent Is Nothing Then
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Then SigePlanTyp = 1
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then SigePlanTyp = 0
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu Then SigePlanTyp = 2
                ' A root selection uses request 265286 with the plan type but without node ids.
                Tabelle = ResourceStrings.LookupString(265286) & SigePlanTyp & ResourceStrings.LookupString(265518)
                dbdaten.HoleDaten(Tabelle, True, False)

                rootSelected = True
            Else

                'gewählte Gewerke
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Then SigePlanTyp = 1
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then SigePlanTyp = 0
                If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu Then SigePlanTyp = 2

                Dim path As String
                path = ResourceStrings.LookupString(60405)
                For Each izz As Integer In lizz
                    path &= izz.ToString & ResourceStrings.LookupString(19217)
                Next

                path = path.Substring(0, path.Length - 1)
                path &= ResourceStrings.LookupString(54824)

                Tabelle = ResourceStrings.LookupString(265368) & SigePlanTyp & ResourceStrings.LookupString(265314) & path
                dbdaten.HoleDaten(Tabelle, True, False)

            End If
        End If
        dbdaten.Tabelle.Columns.Add(ResourceStrings.LookupString(273717))
        Dim driv As New DBDaten(AppGlobals.FDB)


        driv.HoleDaten(ResourceStrings.LookupString(274060), True, False)
        Dim dtr As DataRow()

        ' Same enrichment as in buildTableSiGeDi: default -1 in column 270309, first lookup match
        ' copied, primary ids marked with 78636, excluded ids deleted.
        For i = 0 To dbdaten.Tabelle.Rows.Count - 1
            dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(270309)) = -1
            If Not dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(93992)) Is System.DBNull.Value Then
                dtr = driv.Tabelle.Select(ResourceStrings.LookupString(265396) & dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(93992)).ToString())
                If dtr.Length > 0 Then
                    dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(270309)) = dtr(0)(ResourceStrings.LookupString(81310)).ToString

                    If DatabaseUpdater._primaryIds.Contains(CInt(dtr(0)(ResourceStrings.LookupString(81310)).ToString())) Then dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(53167)) = dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)

                    If DatabaseUpdater._excludedIds.Contains(CInt(dtr(0)(ResourceStrings.LookupString(81310)).ToString())) Then dbdaten.Tabelle.Rows(i).Delete()
                End If
            End If
        Next


        'Grid Füllen
        With dgvMain
            .DataSource = dbdaten.Tabelle
            Tabellenformat()
            .Columns(ResourceStrings.LookupString(58040)).Visible = True
            If rootSelected = False Then .Columns(ResourceStrings.LookupString(58040)).Visible = True
            If rootSelected = True Then
                .Columns(ResourceStrings.LookupString(53167)).Visible = True
                .Columns(ResourceStrings.LookupString(58040)).FillWeight = 0.6
                .Columns(ResourceStrings.LookupString(53167)).FillWeight = 0.4
            End If

            ' Only the header text depends on the tab; for the Direkt tab column 58040 gets the
            ' same header text 265378 that buildTableSiGeDi gives its column.
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Then .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(265480)

            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(265581)
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanNeu Then .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(265538)
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanDirekt Then .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(265378)

        End With
    End Sub


    ''' <summary>
    ''' Loads documents for the parents of the selected nodes. It adds each row's assignment type
    ''' name from a second connection and links rows to signature-plan entries through column
    ''' 323715. It then shows four columns in a fixed order.
    ''' </summary>
    Public Sub buildTableUnterlagen()
        Dim Tabelle As String
        Dim dbdaten As New DBDaten(AppGlobals.FDB)
        Dim hasParent As Boolean

        ' The nesting differs from the other builders: ThisObjectCheckBox matters only when the
        ' root node is selected. Any non-root selection always uses the parent id list.
        hasParent = NavigationTree.SelectedNode.Parent IsNot Nothing
        If hasParent Then

            Dim path As String
            path = ResourceStrings.LookupString(60405)
            Dim liz As Integer
            Dim lizz As New List(Of Integer)
            For Each knoten As TreeNode In LISelKnoten
                liz = DatabaseMaintenance.GetParentId(Integer.Parse(knoten.Tag.ToString))
                lizz.Add(liz)
            Next
            For Each izz As Integer In lizz
                path &= izz.ToString & ResourceStrings.LookupString(19217)
            Next

            path = path.Substring(0, path.Length - 1)
            path &= ResourceStrings.LookupString(54824)

            Tabelle = ResourceStrings.LookupString(324259) & path
            dbdaten.HoleDaten(Tabelle, True, False)
        Else
            'Unterlagen für dieses Objekt auswählen
            If ThisObjectCheckBox.Checked Then
                'für dieses Objekte
                Tabelle = ResourceStrings.LookupString(324123)

                dbdaten.HoleDaten(Tabelle, True, False)

            Else
                'für alle Objekte
                Tabelle = ResourceStrings.LookupString(324603)
                dbdaten.HoleDaten(Tabelle, True, False)

            End If
        End If
        dbdaten.Tabelle.Columns.Add(ResourceStrings.LookupString(324434))


        'Name des Zuweisungstyps zur Liste hinzufügen
        Dim ZWDB As New DBDaten(AppGlobals.SecondaryConnection)

        Dim dtr As DataRow
        For Each dtr In dbdaten.Tabelle.Rows
            ' One request per row with a type id in column 324422. Rows(0) is read without a count
            ' check, so every type id must return at least one row.
            If dtr(ResourceStrings.LookupString(324422)) Is System.DBNull.Value = False Then
                Dim typId As Integer = CInt(dtr(ResourceStrings.LookupString(324422)))
                ZWDB.HoleDaten(ResourceStrings.LookupString(324427) & typId.ToString, True, False)
                dtr(ResourceStrings.LookupString(324434)) = ZWDB.Tabelle.Rows(0)(ResourceStrings.LookupString(323739))
            End If
        Next
        dbdaten.Tabelle.Columns.Add(ResourceStrings.LookupString(273717))

        'Hinzufügen des Signaturplaneintrags
        If dbdaten.AnzahlZeilen > 0 Then

            Dim dtv As New DBDaten(AppGlobals.FDB)

            dtv.HoleDaten(ResourceStrings.LookupString(274060), True, False)
            Dim dtr2 As DataRow()
            Dim i As Integer

            For i = 0 To dbdaten.Tabelle.Rows.Count - 1
                dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(270309)) = -1
                If (Not dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(323715)) Is System.DBNull.Value) Then
                    ' The match key here is column 323715, where the other builders use column
                    ' 93992; the -1 default and list handling are the same.
                    dtr2 = dtv.Tabelle.Select(ResourceStrings.LookupString(265396) & dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(323715)).ToString())
                    If dtr2.Length > 0 Then
                        dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(270309)) = dtr2(0)(ResourceStrings.LookupString(81310)).ToString

                        If DatabaseUpdater._primaryIds.Contains(CInt(dtr2(0)(ResourceStrings.LookupString(81310)).ToString())) Then dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(53167)) = dbdaten.Tabelle.Rows(i)(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)

                        If DatabaseUpdater._excludedIds.Contains(CInt(dtr2(0)(ResourceStrings.LookupString(81310)).ToString())) Then dbdaten.Tabelle.Rows(i).Delete()
                    End If
                End If
            Next
        End If

        With dgvMain
            .DataSource = dbdaten.Tabelle

            Tabellenformat()

            ' DisplayIndex fixes the order as 323830, 324434, 10815, and in allObjects 53167
            ' fourth, whatever the order of the loaded columns.
            .Columns(ResourceStrings.LookupString(323830)).Visible = True
            .Columns(ResourceStrings.LookupString(323830)).DisplayIndex = 0
            .Columns(ResourceStrings.LookupString(323830)).HeaderText = ResourceStrings.LookupString(16170)


            .Columns(ResourceStrings.LookupString(324434)).Visible = True
            .Columns(ResourceStrings.LookupString(324434)).DisplayIndex = 1

            .Columns(ResourceStrings.LookupString(10815)).Visible = True
            .Columns(ResourceStrings.LookupString(10815)).DisplayIndex = 2

            .Columns(ResourceStrings.LookupString(10815)).HeaderText = ResourceStrings.LookupString(323815)
            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(53167)).Visible = True
                .Columns(ResourceStrings.LookupString(53167)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(53167)).DisplayIndex = 3
            End If
        End With
    End Sub

End Class
