' Builds the main grid as a matrix: each row is an object taken from the selected tree nodes, and
' each added column is one selected Arbeitsmittel or PSA entry, shown as a fixed-width button.
' Each build method follows the same steps. It loads master rows filtered by the ComboBoxOne value
' and the selected nodes, drops rows whose id is in DatabaseUpdater._excludedIds, marks rows in
' _primaryIds, and adds one Short column per selected definition. It then folds rows with the same
' key into one row, binds the result to dgvMain, lays out the fixed columns, adds the button
' columns and freezes columns. GridViewType, LISelKnoten and the shared ColumnHeadersRotated flag
' steer both methods.
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' ermöglicht die Anzeige aller Unterunternehmen (Baustelle/Filiale/Standort) und deren Arbeitsmittel in einem Datagridview.
    ''' </summary>
    Public Sub buildTableArbeitsmittel2()

        ' Single selection is set first. PrepareArbeitsmittelSelection must run before
        ' SelectedObjectIds is read further down, because that list decides which column
        ' definitions are loaded.
        dgvMain.MultiSelect = False
        PrepareArbeitsmittelSelection()

        'SQL-Query für das Schreiben des Mastertables und Erstellen des DT
        Dim SQL As String
        Dim dbmaster As New lorreVel.DBDaten(AppGlobals.FDB)
        ' The base master query. Both branches below only append filter fragments to it, so this
        ' looked-up string must end where a condition can follow.
        SQL = ResourceStrings.LookupString(268145)

        ' A single-object view filters by the selected nodes' own ids. Any other view widens the
        ' filter to every descendant id of those nodes.
        If GridViewType = enumGridViewType.singleObject Then

            Dim iDs As String = ""
            For Each Knoten As TreeNode In LISelKnoten
                iDs = iDs & Knoten.Tag.ToString() & ResourceStrings.LookupString(19217)
            Next
            ' Drops the trailing separator, so the separator must be a single character. With no
            ' selected nodes iDs stays empty, no id filter is appended, and the query is limited
            ' by the combo value alone.
            If iDs.Length > 0 Then
                iDs = iDs.Substring(0, iDs.Length - 1)
            End If

            ' The combo value is converted to Integer before it is concatenated, so only a number
            ' enters the query text here.
            SQL = SQL & ResourceStrings.LookupString(267461) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
            If LISelKnoten.Count > 0 Then
                SQL = SQL & ResourceStrings.LookupString(267653) & iDs
            End If

            dbmaster.HoleDaten(SQL, True, False)
        Else
            ' The multi-object branch uses a different condition fragment before the combo value
            ' than the single-object branch does.
            SQL = SQL & ResourceStrings.LookupString(267775) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)

            Dim sUnterObjekte As New List(Of String)
            Dim sKnoten As New List(Of String)

            For Each KnotenOberObjekt As TreeNode In LISelKnoten
                ' sKnoten is reused for every selected node. The Contains check below keeps
                ' sUnterObjekte free of duplicates when two selected nodes share descendants.
                TreeView_GetAllChildIDs(KnotenOberObjekt.Tag.ToString(), sKnoten)
                For Each idstr As String In sKnoten
                    If Not sUnterObjekte.Contains(idstr) Then
                        sUnterObjekte.Add(idstr)
                    End If
                Next
            Next

            ' When no descendant ids are found, no id filter is appended, and only the combo value
            ' limits the rows.
            If sUnterObjekte.Count > 0 Then
                Dim idstr As String = ResourceStrings.LookupString(268990)
                For Each id As String In sUnterObjekte
                    idstr = idstr & id & ResourceStrings.LookupString(19217)
                Next

                ' The last character, the trailing separator, is cut before the closing fragment
                ' is appended. For ids 4 and 9 the list reads prefix + "4" + sep + "9" + closing.
                idstr = idstr.Substring(0, idstr.Length - 1) & ResourceStrings.LookupString(226423)
                SQL = SQL & idstr
            End If
            dbmaster.HoleDaten(SQL, True, False)
        End If

        ' The upper bound is fixed before the loop. The RowState checks let rows deleted here be
        ' skipped, because reading fields of a deleted row throws.
        Dim b As Integer = dbmaster.Tabelle.Rows.Count - 1

        Dim i As Integer = 0
        For i = 0 To b
            If Not dbmaster.Tabelle.Rows(i).RowState = DataRowState.Deleted Then

                ' The id column must hold a numeric value. CInt of its ToString fails on an empty
                ' or non-numeric cell.
                If DatabaseUpdater._excludedIds.Contains(CInt(dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString)) Then
                    dbmaster.Tabelle.Rows(i).Delete()

                End If

                ' RowState is checked again because the exclusion test just above may have deleted
                ' this same row.
                If Not dbmaster.Tabelle.Rows(i).RowState = DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(CInt(dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString)) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            ' Only in the all-objects view does a primary id get a marker appended
                            ' to this text column. That column is the one merged and shown later
                            ' in this view.
                            dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)) = dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If

                    End If
                End If
            End If
        Next


        'die Headers für das zu bauende Tabel schreiben

        Dim dbColumn As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim SQLColumn As String = ResourceStrings.LookupString(268969)

        ' With selected ids 5, 7 and 8, the column query becomes base + fragment + "5" + sep + "7"
        ' + sep + "8" + closing. The first id is written before the loop, so no separator needs
        ' trimming.
        If SelectedObjectIds.Count > 0 Then

            SQLColumn = SQLColumn & ResourceStrings.LookupString(268939) & SelectedObjectIds(0)

            For i = 1 To SelectedObjectIds.Count - 1
                SQLColumn = SQLColumn & ResourceStrings.LookupString(19217) & SelectedObjectIds(i)
            Next

            SQLColumn = SQLColumn & ResourceStrings.LookupString(269029)

        Else
            'keine Spalte auswählen, aber mit leerem Dummy
            SQLColumn = ResourceStrings.LookupString(269023)
        End If

        ' dbColumn's rows drive both the Short data columns and the button columns added later, so
        ' both stay in the same order.
        dbColumn.HoleDaten(SQLColumn, True, False)

        ' This text column is created before the lookup loop fills it.
        dbmaster.Tabelle.Columns.Add(ResourceStrings.LookupString(153059))

        Dim dbBereich As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim SQLBereich As String = ResourceStrings.LookupString(142617)

        dbBereich.HoleDaten(SQLBereich, True, False)


        'der Bereich ist oberste Ebene. Deswegen kommt die Bemerkung dort hinein.
        For Each DR As DataRow In dbmaster.Tabelle.Rows
            If Not DR.RowState = DataRowState.Deleted Then
                If Not DR(ResourceStrings.LookupString(14053)) Is DBNull.Value Then

                    ' When several area rows match, the loop overwrites the value each time, so
                    ' the last match wins.
                    Dim ara As DataRow() = dbBereich.Tabelle.Select(ResourceStrings.LookupString(227873) & DR(ResourceStrings.LookupString(14053)).ToString)

                    If ara.Count > 0 Then
                        For Each DRbe As DataRow In ara
                            DR(ResourceStrings.LookupString(153059)) = DRbe(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & DRbe(ResourceStrings.LookupString(12576)).ToString
                        Next

                    End If

                End If
            End If
        Next


        ' One Short column is added per definition row. Its name is a fixed prefix followed by the
        ' definition's id.
        For Each DRColumn As DataRow In dbColumn.Tabelle.Rows
            dbmaster.Tabelle.Columns.Add(ResourceStrings.LookupString(135918) & DRColumn(ResourceStrings.LookupString(1092)).ToString, GetType(Short))
        Next

        ' Clone copies only the columns, not the rows. That lets the copy loop below assign values
        ' by ordinal position.
        Dim formTable As DataTable


        'Datas Table mit Columns erstellen


        formTable = dbmaster.Tabelle.Clone

        'Table Füllen
        '19.03.2014 mit vergleich vorher
        For i = 0 To dbmaster.Tabelle.Rows.Count - 1
            If Not dbmaster.Tabelle.Rows(i).RowState = DataRowState.Deleted Then
                Dim KurzBez As String = dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(49221)).ToString
                ' Rows are grouped by this key. The first row with a given key is copied whole,
                ' and later rows only fold their text into that first copy.
                Dim aR As DataRow() = formTable.Select(ResourceStrings.LookupString(268844) & KurzBez)
                If aR.Count = 0 Then
                    'schauen ob es da schon die Arbeitsstätte gibt 
                    'wenn so dann dann an den Bereich hinten anhängen
                    Dim nR As DataRow = formTable.NewRow
                    ' Copying by ordinal works because formTable has exactly the master table's
                    ' columns in the same order.
                    For ir As Integer = 0 To dbmaster.Tabelle.Columns.Count - 1
                        nR(ir) = dbmaster.Tabelle.Rows(i)(ir)

                    Next
                    formTable.Rows.Add(nR)
                Else
                    ' A later row's text is put in front, followed by the separator, and the
                    ' earlier text comes after it. For rows A then B with one key, the kept row
                    ' reads "B" + sep + "A".
                    aR(0)(ResourceStrings.LookupString(273722)) = dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(10201) & aR(0)(ResourceStrings.LookupString(273722)).ToString
                End If
            End If


        Next

        With dgvMain
            ' ApplyColumnOrder runs right after binding. The explicit DisplayIndex settings below
            ' then override whatever order it set for these columns.
            .DataSource = formTable

            ApplyColumnOrder()

            With .Columns(ResourceStrings.LookupString(77981))
                ' Minimum widths scale with the UI factor. At a scale of 2 this column keeps at
                ' least 220 pixels.
                .MinimumWidth = 110 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(13887)
                .FillWeight = 25
                .DisplayIndex = 2
            End With

            With .Columns(ResourceStrings.LookupString(268272))
                .MinimumWidth = 35 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(157265)
                .DisplayIndex = 3
                .FillWeight = 10
            End With

            With .Columns(ResourceStrings.LookupString(151831))
                .MinimumWidth = 35 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(268262)
                .FillWeight = 10
                .DisplayIndex = 4
            End With

            'verantw bleibt auch für die Arbeitsstätte sichtbar!!!
            With .Columns(ResourceStrings.LookupString(268270))
                .MinimumWidth = 35 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(268270)
                .FillWeight = 10
                .DisplayIndex = 5
            End With


            With .Columns(ResourceStrings.LookupString(153059))
                .MinimumWidth = 80 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(153059)
                .FillWeight = 15
                .DisplayIndex = 6
            End With

            ' The merged text column is shown only in the all-objects view, matching the view
            ' where primary rows got their marker.
            Select Case CType(GridViewType, enumGridViewType)
                Case enumGridViewType.allObjects
                    With .Columns(ResourceStrings.LookupString(273722))
                        .MinimumWidth = 110 * DatabaseUpdater.UiScale
                        .Visible = True
                        .HeaderText = ResourceStrings.LookupString(53167)
                        .FillWeight = 20
                        .DisplayIndex = 7
                    End With

            End Select

            ' These two extra columns are configured only when the combo value is 3.
            If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                'nach Ansichtswechsel wieder einblenden
                .Columns(ResourceStrings.LookupString(14400)).Visible = True
                .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                .Columns(ResourceStrings.LookupString(14400)).FillWeight = 17
                .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = 8
                .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                .Columns(ResourceStrings.LookupString(14774)).Visible = True
                .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                .Columns(ResourceStrings.LookupString(14774)).FillWeight = 10
                .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = 9
                .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
            End If
        End With

        'die Buttoncolumns hinzufügen
        For Each DR As DataRow In dbColumn.Tabelle.Rows

            ' Each definition row becomes one button column. A null header text leaves the header
            ' empty, and then no tooltip, tag or rotation check is applied.
            Dim Text As String = DR(ResourceStrings.LookupString(14417)).ToString
            Dim buttonColumn As New DataGridViewButtonColumn()
            buttonColumn.DataPropertyName = DR(ResourceStrings.LookupString(1092)).ToString
            If DR(ResourceStrings.LookupString(14417)) Is DBNull.Value Then
                buttonColumn.HeaderText = ""
            Else
                buttonColumn.HeaderText = DR(ResourceStrings.LookupString(14417)).ToString
                buttonColumn.HeaderCell.ToolTipText = DR(ResourceStrings.LookupString(62182)).ToString
                ' The count field must not be null here, because CInt of DBNull throws. A count
                ' above 1 greys the header, extends its tooltip and sets a different Tag from the
                ' single-count case.
                If CInt(DR(ResourceStrings.LookupString(54457))) > 1 Then
                    'bei Anzahl Kontrollen größer als 1
                    buttonColumn.HeaderCell.ToolTipText &= ResourceStrings.LookupString(47594)
                    buttonColumn.HeaderCell.Style.ForeColor = System.Drawing.Color.DarkGray
                    buttonColumn.Tag = ResourceStrings.LookupString(268820)
                Else
                    buttonColumn.Tag = ResourceStrings.LookupString(268826)
                End If
                ' A header longer than three characters, for example "ABCD", turns on rotated
                ' headers. Nothing in these methods resets the flag, so a value set by an earlier
                ' build stays.
                If buttonColumn.HeaderText.Length > 3 Then
                    ColumnHeadersRotated = True
                End If
            End If
            buttonColumn.Width = 31
            buttonColumn.Visible = True
            buttonColumn.Name = DR(ResourceStrings.LookupString(1092)).ToString

            'unbedingt nicht resizeable lassen!!!!
            buttonColumn.Resizable = DataGridViewTriState.False
            buttonColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            buttonColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            buttonColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            buttonColumn.Text = ""
            buttonColumn.FlatStyle = FlatStyle.System

            ' With UseColumnTextForButtonValue set and Text empty, every button shows blank text
            ' instead of the bound cell value.
            buttonColumn.UseColumnTextForButtonValue = True
            buttonColumn.MinimumWidth = 24 * DatabaseUpdater.UiScale

            ' Any grid column already present under the same name is removed first, so a rebuild
            ' does not add a second copy.
            If dgvMain.Columns.Contains(DR(ResourceStrings.LookupString(1092)).ToString) Then
                dgvMain.Columns.Remove(DR(ResourceStrings.LookupString(1092)).ToString)
            End If
            dgvMain.Columns.Add(buttonColumn)

            ' Sorting is switched off for each button column after the column has been added to
            ' the grid.
            buttonColumn.SortMode = DataGridViewColumnSortMode.NotSortable

        Next
        ' The 65-pixel header height is applied only when some header was long enough to be
        ' rotated.
        If ColumnHeadersRotated Then
            dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing

            dgvMain.ColumnHeadersHeight = 65
            dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            'erst auf Enabled, dann die Höhe bestimmen, dann auf disable stellen, da disable intern den Wert für die höhe zurücksetzt
        End If


        ' Called last, once every column, the button columns included, exists in the grid.
        SetFrozenColumns(True)


    End Sub

    ''' <summary>
    ''' Quick and Dirty für die PSA. Ansonsten wird es zu unübersichtlich wenn hier immer dieselbe PSA mehrfach pro Arbeitsstätte aufgelistet wird
    ''' </summary>
    Public Sub buildTablePSA()


        ' Same pipeline as the Arbeitsmittel build, with a different master query, a name column
        ' taken from AppGlobals.GetRecordNames and PSA column definitions.
        dgvMain.MultiSelect = False


        'SQL-Query für das Schreiben des Mastertables und Erstellen des DT

        Dim dbmaster As New lorreVel.DBDaten(AppGlobals.FDB)
        ' The combo value is appended as an integer right after the base query. The id filters
        ' built below follow it.
        Dim SQL As String = ResourceStrings.LookupString(268803) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)


        'Nur beginnend mit dem ausgewählten Knoten alle Objekte einsammeln.
        Dim sUnterObjekte As New List(Of String)
        Dim sKnoten As New List(Of String)

        ' Descendant ids are collected in every view, but they are used only in the multi-object
        ' branch.
        For Each KnotenOberObjekt As TreeNode In LISelKnoten
            TreeView_GetAllChildIDs(KnotenOberObjekt.Tag.ToString(), sKnoten)
            For Each idstr As String In sKnoten
                If Not sUnterObjekte.Contains(idstr) Then
                    sUnterObjekte.Add(idstr)
                End If
            Next
        Next

        ' In the single-object view only the selected nodes' own ids are listed. With no selected
        ' node no id filter is appended.
        If GridViewType = enumGridViewType.singleObject Then
            If LISelKnoten.Count > 0 Then
                Dim iDs As String = ResourceStrings.LookupString(269090)
                For Each Knoten As TreeNode In LISelKnoten
                    iDs = iDs & Knoten.Tag.ToString() & ResourceStrings.LookupString(19217)
                Next
                ' The trailing separator is dropped before the closing fragment. This relies on at
                ' least one node being present, which the Count check above ensures.
                iDs = iDs.Substring(0, iDs.Length - 1) & ResourceStrings.LookupString(226423)

                SQL = SQL & iDs

            End If
        Else
            'als default für mehrere Objekte summierend anzeigen
            If sUnterObjekte.Count > 0 Then
                Dim ids As String = ResourceStrings.LookupString(269090)
                For Each id As String In sUnterObjekte
                    ids = ids & id & ResourceStrings.LookupString(19217)
                Next

                ' The same trimming is done on the descendant list, which the Count check above
                ' guarantees is not empty.
                ids = ids.Substring(0, ids.Length - 1) & ResourceStrings.LookupString(226423)
                SQL = SQL & ids
            End If
        End If

        dbmaster.HoleDaten(SQL, True, False)

        'Die Bereiche ausblenden, die von der Auswahl über die Register ausgeschlossen worden sind
        Dim b As Integer = dbmaster.Tabelle.Rows.Count - 1

        Dim i As Integer = 0
        For i = 0 To b
            ' The same exclusion and primary-marker pass as the Arbeitsmittel build, except that
            ' the marker goes on a different text column.
            If Not dbmaster.Tabelle.Rows(i).RowState = DataRowState.Deleted Then

                If DatabaseUpdater._excludedIds.Contains(CInt(dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString)) Then
                    dbmaster.Tabelle.Rows(i).Delete()

                End If

                If Not dbmaster.Tabelle.Rows(i).RowState = DataRowState.Deleted Then

                    If DatabaseUpdater._primaryIds.Contains(CInt(dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString)) Then

                        If GridViewType = enumGridViewType.allObjects Then
                            dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(1783)) = dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(78636)
                        End If

                    End If
                End If
            End If

        Next

        'Quick and Dirty
        dbmaster.Tabelle.AcceptChanges()
        ' AcceptChanges just above removed the rows marked deleted, so the loop that fills the
        ' name column meets only kept rows and needs no RowState check.
        dbmaster.Speichern("", Nothing)

        'die Headers für das zu bauende Tabel schreiben

        Dim dbColumn As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim SQLColumn As String = ResourceStrings.LookupString(269084)

        ' SelectedPsaIds must be prepared before it is read in the next line. Otherwise the column
        ' query would use a stale or empty list.
        PreparePsaSelection()

        If SelectedPsaIds.Count > 0 Then
            SQLColumn = SQLColumn & ResourceStrings.LookupString(269183) & SelectedPsaIds(0)
            'for i benötigt, kein foreach
            For i = 1 To SelectedPsaIds.Count - 1
                SQLColumn = SQLColumn & ResourceStrings.LookupString(19217) & SelectedPsaIds(i)
            Next
            'mit der sortierung 1
            SQLColumn = SQLColumn & ResourceStrings.LookupString(269142) & 1 & ResourceStrings.LookupString(46458)
        Else
            'keine Spalte auswählen, aber mit leerem Dummy
            SQLColumn = ResourceStrings.LookupString(268470)
        End If

        dbColumn.HoleDaten(SQLColumn, True, False)
        ' A string column for display names is added and then filled per row. Each row's id field
        ' must be non-null for the CInt conversion.
        dbmaster.Tabelle.Columns.Add(ResourceStrings.LookupString(289983), GetType(String))

        For Each DR As DataRow In dbmaster.Tabelle.Rows
            DR(ResourceStrings.LookupString(289983)) = AppGlobals.GetRecordNames(CInt(DR(ResourceStrings.LookupString(268419))))
        Next

        For Each DRColumn As DataRow In dbColumn.Tabelle.Rows
            ' One Short column per PSA definition, named with the same prefix used in the
            ' Arbeitsmittel build.
            dbmaster.Tabelle.Columns.Add(ResourceStrings.LookupString(135918) & DRColumn(ResourceStrings.LookupString(14864)).ToString, GetType(Short))
        Next
        dbmaster.Speichern("", Nothing) 'Damit datatable bekannt ist

        Dim formTable As DataTable

        'Datas Table mit Columns erstellen

        formTable = dbmaster.Tabelle.Clone


        '19.03.2014 mit vergleich vorher
        For i = 0 To dbmaster.Tabelle.Rows.Count - 1
            If Not dbmaster.Tabelle.Rows(i).RowState = DataRowState.Deleted Then
                ' Here rows are grouped by the location key, so one PSA row per location remains.
                ' Texts from duplicates are prepended in the same way as in the Arbeitsmittel
                ' build.
                Dim Standort As String = dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(49557)).ToString
                Dim aR As DataRow() = formTable.Select(ResourceStrings.LookupString(268429) & Standort)
                If aR.Count = 0 Then
                    'schauen ob es da schon die Arbeitsstätte gibt 
                    'wenn so dann dann an den Bereich hinten anhängen
                    Dim nR As DataRow = formTable.NewRow
                    ' Copying by ordinal relies on formTable being a clone made after all added
                    ' columns existed.
                    For ir As Integer = 0 To dbmaster.Tabelle.Columns.Count - 1
                        nR(ir) = dbmaster.Tabelle.Rows(i)(ir)
                    Next
                    formTable.Rows.Add(nR)
                Else
                    'ohne ToString auf den Wert greifen und es knallt mit unerklärlichen Nullreference-Exception im Debugger
                    'Falls rein technischer Fehler, dann kommt hier als Fehlermeldung Sequenz enthält keine Elemente, wenn nur auf die Datatables zugegriffen wird.
                    'können halt unterschiedliche Objekte sein je nach dem wo der Fehler war.
                    aR(0)(ResourceStrings.LookupString(1783)) = dbmaster.Tabelle.Rows(i)(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(10201) & aR(0)(ResourceStrings.LookupString(1783)).ToString
                End If
            End If

        Next


        With dgvMain
            .DataSource = formTable
            ApplyColumnOrder()

            'Danach die vordefinierten Reihenfolge zurücksetzen
            With .Columns(ResourceStrings.LookupString(78865))
                ' At a scale of 2 this column keeps at least 248 pixels. The fixed columns use
                ' DisplayIndex 2 to 5, and the optional pair uses 6 and 7.
                .MinimumWidth = 124 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(13887)
                .FillWeight = 18
                .DisplayIndex = 2
            End With

            With .Columns(ResourceStrings.LookupString(268532))
                .MinimumWidth = 35 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(157265)
                .FillWeight = 8
                .DisplayIndex = 3
            End With

            With .Columns(ResourceStrings.LookupString(289983))
                .MinimumWidth = 40 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(289983)
                .FillWeight = 20
                .DisplayIndex = 4
            End With

            With .Columns(ResourceStrings.LookupString(1783))
                .MinimumWidth = 40 * DatabaseUpdater.UiScale
                .Visible = True
                .HeaderText = ResourceStrings.LookupString(53167)
                .FillWeight = 20
                .DisplayIndex = 5
            End With


            ' The same two optional columns as in the Arbeitsmittel build, but with smaller fill
            ' weights and display indexes shifted down by two.
            If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                'nach Ansichtswechsel wieder einblenden
                .Columns(ResourceStrings.LookupString(14400)).Visible = True
                .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                .Columns(ResourceStrings.LookupString(14400)).FillWeight = 12
                .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = 6
                .Columns(ResourceStrings.LookupString(14774)).Visible = True
                .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                .Columns(ResourceStrings.LookupString(14774)).FillWeight = 10
                .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = 7
            End If

        End With

        'die Buttoncolumns hinzufügen
        For Each DR As DataRow In dbColumn.Tabelle.Rows

            ' The button columns are built the same way as in the Arbeitsmittel build, except that
            ' the id and tooltip come from the PSA definition fields.
            Dim Text As String = DR(ResourceStrings.LookupString(14417)).ToString
            Dim buttonColumn As New DataGridViewButtonColumn()
            buttonColumn.DataPropertyName = DR(ResourceStrings.LookupString(14864)).ToString
            If DR(ResourceStrings.LookupString(14417)) Is DBNull.Value Then
                buttonColumn.HeaderText = ""
            Else
                buttonColumn.HeaderText = DR(ResourceStrings.LookupString(14417)).ToString
                buttonColumn.HeaderCell.ToolTipText = DR(ResourceStrings.LookupString(14463)).ToString

                If CInt(DR(ResourceStrings.LookupString(54457))) > 1 Then
                    'bei Anzahl Kontrollen größer als 1
                    buttonColumn.HeaderCell.ToolTipText &= ResourceStrings.LookupString(47594)
                    buttonColumn.HeaderCell.Style.ForeColor = System.Drawing.Color.DarkGray
                    buttonColumn.Tag = ResourceStrings.LookupString(268820)
                Else
                    buttonColumn.Tag = ResourceStrings.LookupString(268826)
                End If
                If buttonColumn.HeaderText.Length > 3 Then
                    ColumnHeadersRotated = True
                End If
            End If

            buttonColumn.Width = 31
            buttonColumn.Visible = True
            buttonColumn.Name = DR(ResourceStrings.LookupString(14864)).ToString

            'unbedingt nicht resizeable lassen!!!!
            buttonColumn.Resizable = DataGridViewTriState.False
            buttonColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            buttonColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            buttonColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            buttonColumn.Text = ""
            buttonColumn.FlatStyle = FlatStyle.System

            buttonColumn.UseColumnTextForButtonValue = True
            buttonColumn.MinimumWidth = 24 * DatabaseUpdater.UiScale

            ' Removing a column of the same name first keeps repeated builds from stacking
            ' duplicate button columns.
            If dgvMain.Columns.Contains(DR(ResourceStrings.LookupString(14864)).ToString) Then
                dgvMain.Columns.Remove(DR(ResourceStrings.LookupString(14864)).ToString)
            End If
            dgvMain.Columns.Add(buttonColumn)

            buttonColumn.SortMode = DataGridViewColumnSortMode.NotSortable

        Next
        ' Headers are resized only if some PSA header exceeded three characters or the flag was
        ' already set by an earlier build.
        If ColumnHeadersRotated Then
            dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing

            dgvMain.ColumnHeadersHeight = 65
            dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            'erst auf Enabled, dann die Höhe bestimmen, dann auf disable stellen, da disable intern den Wert für die höhe zurücksetzt
        End If
        ' Columns are frozen only after the button columns and the header height are in place.
        SetFrozenColumns(True)

    End Sub


End Class
