' Three builders fill dgvMain from DBDaten queries on AppGlobals.FDB. Each first narrows rows to
' the selected tree nodes in LISelKnoten: in the single-object view their ids go into the SQL
' text, and otherwise all rows are loaded and only those with an id among the nodes' descendants
' are kept. Each then drops ids in DatabaseUpdater._excludedIds, marks ids in
' DatabaseUpdater._primaryIds in the all-objects view, binds the table and shows chosen columns.
' GridViewType and ComboBoxOne's selected item steer the queries, so both must be set before a
' builder runs.
Option Strict Off
Option Explicit On

Imports lorreVel

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Builds the grid with an added day-span column computed per row from a start value, an
    ''' optional end value and today's date.
    ''' </summary>
    Public Sub buildTableUnfaelle()
        Dim data As New DBDaten(AppGlobals.FDB)
        ' In the single-object view the selected node ids are joined into the SQL. In any other
        ' view every row is fetched and filtered here in memory.
        If GridViewType = enumGridViewType.singleObject Then
            Dim idList As String = ResourceStrings.LookupString(60405)
            For Each node As TreeNode In LISelKnoten
                ' Each node's Tag is appended followed by a separator lookup string. The Substring
                ' below then drops the last character after the final id.
                idList = idList & node.Tag.ToString() & ResourceStrings.LookupString(19217)
            Next
            idList = idList.Substring(0, idList.Length - 1)
            idList &= ResourceStrings.LookupString(54824)
            Dim sql As String = ResourceStrings.LookupString(262746) & idList
            data.HoleDaten(sql, True, False)
        Else
            Dim allIds As New List(Of String)
            Dim childIds As New List(Of String)
            For Each node As TreeNode In LISelKnoten
                ' The descendant ids of every selected node are merged into allIds without
                ' duplicates, so overlapping subtrees count each id once.
                TreeView_GetAllChildIDs(node.Tag.ToString(), childIds)
                For Each childId As String In childIds
                    If Not allIds.Contains(childId) Then allIds.Add(childId)
                Next
            Next
            data.HoleDaten(ResourceStrings.LookupString(262301), True, False)
            ' Rows are collected first and removed in a second loop, because removing rows from
            ' Tabelle.Rows while a For Each runs over it would break the enumeration.
            Dim rowsToRemove As New List(Of DataRow)
            For Each row As DataRow In data.Tabelle.Rows
                If Not allIds.Contains(row(ResourceStrings.LookupString(1777)).ToString()) Then rowsToRemove.Add(row)
            Next
            For Each rowToRemove As DataRow In rowsToRemove
                data.Tabelle.Rows.Remove(rowToRemove)
            Next
        End If

        ' The Decimal column is added after loading, so every row starts with no value; the loop
        ' below sets it to 0 and fills it in where a start value exists.
        data.Tabelle.Columns.Add(ResourceStrings.LookupString(262616), GetType(Decimal))
        For Each row As DataRow In data.Tabelle.Rows
            Dim dateText As String = ""
            If Not (row(ResourceStrings.LookupString(262604)) Is DBNull.Value) Then
                ' The start value is rewritten as day, month and year joined by a separator lookup
                ' string. For example, the 7th of month 3 becomes "7", separator, "3", separator,
                ' year.
                dateText = CDate(row(ResourceStrings.LookupString(262604))).Day.ToString() & ResourceStrings.LookupString(22237) & CDate(row(ResourceStrings.LookupString(262604))).Month.ToString() & ResourceStrings.LookupString(22237) & CDate(row(ResourceStrings.LookupString(262604))).Year.ToString()
            End If
            If dateText = "" Then
                row(ResourceStrings.LookupString(262604)) = DBNull.Value
            Else
                row(ResourceStrings.LookupString(262604)) = dateText
            End If
            row(ResourceStrings.LookupString(262616)) = 0
            If Not (row(ResourceStrings.LookupString(262604)) Is DBNull.Value) Then
                Dim days As Integer = 0
                ' The stored text is parsed back with CDate and passed through ToShortDateString
                ' and CDate again, so any time part is dropped before counting days.
                Dim startDate As String = CDate(row(ResourceStrings.LookupString(262604)).ToString()).ToShortDateString()
                Dim endDate As String
                If Not (row(ResourceStrings.LookupString(262436)) Is DBNull.Value) Then
                    endDate = CDate(row(ResourceStrings.LookupString(262436)).ToString()).ToShortDateString()
                    ' DateDiff with DateInterval.Day counts calendar-day boundaries. A start on
                    ' the 5th and an end on the 17th of the same month gives 12, and an end before
                    ' the start gives a negative count.
                    days = CInt(DateDiff(DateInterval.Day, CDate(startDate), CDate(endDate)))
                Else
                    ' When no end value exists, today is used only if another column equals a
                    ' given lookup value. Otherwise days stays 0.
                    If row(ResourceStrings.LookupString(262443)).ToString() = ResourceStrings.LookupString(9852) Then
                        endDate = Today.ToShortDateString()
                        days = CInt(DateDiff(DateInterval.Day, CDate(startDate), CDate(endDate)))
                    End If
                End If
                row(ResourceStrings.LookupString(262616)) = days
            End If
        Next

        ' The loop runs by index over all rows and skips those already marked Deleted. After an
        ' excluded id is deleted, RowState is checked again so the primary-id marking never
        ' touches a deleted row.
        For i As Integer = 0 To data.Tabelle.Rows.Count - 1
            If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                ' The id column is converted with CInt, so every row's id must hold integer text
                ' or this line throws.
                If DatabaseUpdater._excludedIds.Contains(CInt(data.Tabelle.Rows(i)(ResourceStrings.LookupString(1777)).ToString())) Then data.Tabelle.Rows(i).Delete()
                If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(CInt(data.Tabelle.Rows(i)(ResourceStrings.LookupString(1777)).ToString())) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            ' Only in the all-objects view is a marker lookup string appended to
                            ' the name column of primary ids.
                            data.Tabelle.Rows(i)(ResourceStrings.LookupString(1783)) = data.Tabelle.Rows(i)(ResourceStrings.LookupString(1783)).ToString() & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next

        With dgvMain
            .DataSource = data.Tabelle
            ' HideAllGridColumns runs after binding so that only the columns switched on below are
            ' shown. FillWeight sets each column's share of the width and DisplayIndex sets its
            ' order.
            HideAllGridColumns()
            .Columns(ResourceStrings.LookupString(12576)).Visible = True
            .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
            .Columns(ResourceStrings.LookupString(12576)).FillWeight = 20
            .Columns(ResourceStrings.LookupString(12576)).DisplayIndex = 1
            .Columns(ResourceStrings.LookupString(12600)).Visible = True
            .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
            .Columns(ResourceStrings.LookupString(12600)).FillWeight = 15
            .Columns(ResourceStrings.LookupString(12600)).DisplayIndex = 2
            .Columns(ResourceStrings.LookupString(262419)).Visible = True
            .Columns(ResourceStrings.LookupString(262419)).HeaderText = ResourceStrings.LookupString(262419)
            .Columns(ResourceStrings.LookupString(262419)).FillWeight = 31
            .Columns(ResourceStrings.LookupString(262419)).DisplayIndex = 3
            .Columns(ResourceStrings.LookupString(262604)).Visible = True
            .Columns(ResourceStrings.LookupString(262604)).HeaderText = ResourceStrings.LookupString(262604)
            .Columns(ResourceStrings.LookupString(262604)).FillWeight = 17
            .Columns(ResourceStrings.LookupString(262604)).DisplayIndex = 4
            .Columns(ResourceStrings.LookupString(262616)).Visible = True
            .Columns(ResourceStrings.LookupString(262616)).HeaderText = ResourceStrings.LookupString(262424)
            .Columns(ResourceStrings.LookupString(262616)).FillWeight = 10
            .Columns(ResourceStrings.LookupString(262616)).DisplayIndex = 5
            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(158905)).Visible = True
                .Columns(ResourceStrings.LookupString(158905)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(158905)).FillWeight = 31
                .Columns(ResourceStrings.LookupString(158905)).DisplayIndex = 6
            Else
                ' Without the extra all-objects column, the wider text column is narrowed from 31
                ' to 27.
                .Columns(ResourceStrings.LookupString(262419)).FillWeight = 27
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds a per-person table that has one button column for each row returned by a second
    ''' query, with the ComboBoxOne value as a query filter.
    ''' </summary>
    Public Sub buildTableQualifikationen()
        dgvMain.MultiSelect = False
        ResetGridColumns()
        Dim data As New DBDaten(AppGlobals.FDB)
        Dim sql As String = ResourceStrings.LookupString(262410)
        sql &= ResourceStrings.LookupString(263854)
        If GridViewType = enumGridViewType.singleObject Then
            Dim idList As String = ResourceStrings.LookupString(60405)
            For Each node As TreeNode In LISelKnoten
                idList = idList & node.Tag.ToString() & ResourceStrings.LookupString(19217)
            Next
            idList = idList.Substring(0, idList.Length - 1)
            idList &= ResourceStrings.LookupString(54824)
            sql &= ResourceStrings.LookupString(263822)
            ' ComboBoxOne.SelectedItem must be an AppGlobals.ComboItem whose Value converts to an
            ' integer; a missing selection makes the cast fail.
            sql = sql & ResourceStrings.LookupString(263750) & idList & ResourceStrings.LookupString(264124) & CStr(CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value))
            data.HoleDaten(sql, True, False)
        Else
            sql &= ResourceStrings.LookupString(264082)
            sql = sql & ResourceStrings.LookupString(264041) & CStr(CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value))
            data.HoleDaten(sql, True, False)
            Dim allIds As New List(Of String)
            Dim childIds As New List(Of String)
            For Each node As TreeNode In LISelKnoten
                TreeView_GetAllChildIDs(node.Tag.ToString(), childIds)
                For Each childId As String In childIds
                    If Not allIds.Contains(childId) Then allIds.Add(childId)
                Next
            Next
            Dim idColumn As Integer = data.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(264013))
            ' The loop walks backwards and marks rows with Delete, so the indexes of rows not yet
            ' visited stay valid.
            For r As Integer = data.AnzahlZeilen - 1 To 0 Step -1
                If Not allIds.Contains(data.Tabelle.Rows(r)(idColumn).ToString()) Then data.Tabelle.Rows(r).Delete()
            Next
        End If

        For i As Integer = 0 To data.Tabelle.Rows.Count - 1
            If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(CInt(data.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString())) Then data.Tabelle.Rows(i).Delete()
                If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(CInt(data.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString())) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            data.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)) = data.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)).ToString() & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next

        Dim qualifications As New DBDaten(AppGlobals.FDB)
        Dim qualificationSql As String = ResourceStrings.LookupString(263346)
        ' With hidden ids, the ids are listed in the query text separated by a lookup string. With
        ' none, a different query is used instead.
        If _hiddenIds.Count > 0 Then
            qualificationSql = qualificationSql & ResourceStrings.LookupString(263317) & CStr(_hiddenIds(0))
            For k As Integer = 1 To _hiddenIds.Count - 1
                qualificationSql = qualificationSql & ResourceStrings.LookupString(19217) & CStr(_hiddenIds(k))
            Next
            qualificationSql &= ResourceStrings.LookupString(263310)
        Else
            qualificationSql = ResourceStrings.LookupString(263417)
        End If
        qualifications.HoleDaten(qualificationSql, True, False)
        For Each qualificationRow As DataRow In qualifications.Tabelle.Rows
            ' One Short column is added per row of the second query, named by a prefix plus that
            ' row's key, before the schema is cloned below.
            data.Tabelle.Columns.Add(ResourceStrings.LookupString(135918) & qualificationRow(ResourceStrings.LookupString(54450)).ToString(), GetType(Short))
        Next

        ' Clone copies only the schema, including the added columns. Rows are merged per person
        ' into this copy.
        Dim resultTable As DataTable = data.Tabelle.Clone()
        For i As Integer = 0 To data.Tabelle.Rows.Count - 1
            If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                Dim personId As String = data.Tabelle.Rows(i)(ResourceStrings.LookupString(81017)).ToString()
                ' The first row for a person is copied column by column. A later row for the same
                ' person prepends its name value and a separator to the existing one, so values A
                ' then B end up as B, separator, A.
                Dim matches As DataRow() = resultTable.Select(ResourceStrings.LookupString(273696) & personId)
                If matches.Count() = 0 Then
                    Dim newRow As DataRow = resultTable.NewRow()
                    For c As Integer = 0 To data.Tabelle.Columns.Count - 1
                        newRow(c) = data.Tabelle.Rows(i)(c)
                    Next
                    resultTable.Rows.Add(newRow)
                Else
                    matches(0)(ResourceStrings.LookupString(273722)) = data.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)).ToString() & ResourceStrings.LookupString(10201) & matches(0)(ResourceStrings.LookupString(273722)).ToString()
                End If
            End If
        Next

        With dgvMain
            .DataSource = resultTable
            HideAllGridColumns()
            .Columns(ResourceStrings.LookupString(12576)).Visible = True
            .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
            .Columns(ResourceStrings.LookupString(12576)).MinimumWidth = CInt(100.0F * DatabaseUpdater.UiScale)
            .Columns(ResourceStrings.LookupString(12600)).Visible = True
            .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
            .Columns(ResourceStrings.LookupString(12600)).MinimumWidth = CInt(75.0F * DatabaseUpdater.UiScale)
            If GridViewType <> enumGridViewType.allObjects Then
                ' Each button column takes 31 pixels, and the rest is split across the text
                ' columns. For example, a width of 700 with 10 button columns leaves 390: one
                ' column gets 130 and the other 130*2-1 = 259. In the all-objects view this
                ' becomes 98, 98 and 194, because CInt rounds 97.5 to the even number 98.
                .Columns(ResourceStrings.LookupString(12600)).Width = CInt((dgvMain.Width - 31 * qualifications.AnzahlZeilen) / 3)
                .Columns(ResourceStrings.LookupString(12576)).Width = CInt((dgvMain.Width - 31 * qualifications.AnzahlZeilen) / 3) * 2 - 1
            Else
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).MinimumWidth = CInt(125.0F * DatabaseUpdater.UiScale)
                .Columns(ResourceStrings.LookupString(12576)).Width = CInt((dgvMain.Width - 31 * qualifications.AnzahlZeilen) / 4)
                .Columns(ResourceStrings.LookupString(12600)).Width = CInt((dgvMain.Width - 31 * qualifications.AnzahlZeilen) / 4)
                .Columns(ResourceStrings.LookupString(273722)).Width = CInt((dgvMain.Width - 31 * qualifications.AnzahlZeilen) / 2) - 1
            End If

            For Each qualificationRow As DataRow In qualifications.Tabelle.Rows
                Dim buttonColumn As New DataGridViewButtonColumn()
                ' Each button column is named after the key of the second query's row. Any
                ' existing column with that name is removed before Add, so rebuilding never leaves
                ' duplicate names.
                buttonColumn.DataPropertyName = qualificationRow(ResourceStrings.LookupString(54450)).ToString()
                If qualificationRow(ResourceStrings.LookupString(14417)) Is DBNull.Value Then
                    buttonColumn.HeaderText = ""
                Else
                    buttonColumn.HeaderText = qualificationRow(ResourceStrings.LookupString(14417)).ToString()
                    buttonColumn.HeaderCell.ToolTipText = qualificationRow(ResourceStrings.LookupString(12567)).ToString()
                    ' A value above 1 greys the header, extends its tooltip and tags the column
                    ' with a different lookup string than the other columns.
                    If CInt(qualificationRow(ResourceStrings.LookupString(54457))) > 1 Then
                        buttonColumn.HeaderCell.ToolTipText = qualificationRow(ResourceStrings.LookupString(12567)).ToString() & ResourceStrings.LookupString(47594)
                        buttonColumn.HeaderCell.Style.ForeColor = Color.DarkGray
                        buttonColumn.Tag = ResourceStrings.LookupString(268820)
                    Else
                        buttonColumn.Tag = ResourceStrings.LookupString(268826)
                    End If
                    ' Any header longer than three characters sets ColumnHeadersRotated, which
                    ' raises the header height to 65 further down.
                    If buttonColumn.HeaderText.Length > 3 Then ColumnHeadersRotated = True
                End If
                buttonColumn.Width = 31
                buttonColumn.Visible = True
                buttonColumn.Name = qualificationRow(ResourceStrings.LookupString(54450)).ToString()
                buttonColumn.Resizable = DataGridViewTriState.False
                buttonColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                buttonColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                buttonColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                buttonColumn.Text = ""
                ' UseColumnTextForButtonValue with an empty Text gives every button cell a blank
                ' caption, whatever the bound value is.
                buttonColumn.FlatStyle = FlatStyle.System
                buttonColumn.UseColumnTextForButtonValue = True
                buttonColumn.MinimumWidth = CInt(24.0F * DatabaseUpdater.UiScale)
                If dgvMain.Columns.Contains(qualificationRow(ResourceStrings.LookupString(54450)).ToString()) Then dgvMain.Columns.Remove(qualificationRow(ResourceStrings.LookupString(54450)).ToString())
                dgvMain.Columns.Add(buttonColumn)
                buttonColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            If ColumnHeadersRotated Then
                ' The size mode is set to EnableResizing so the fixed height can be applied, and
                ' then to DisableResizing so the user cannot drag it.
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = 65
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            End If
            SetFrozenColumns(True)
        End With
    End Sub

    ''' <summary>
    ''' Freezes or unfreezes visible columns whose ValueType name matches a lookup string, skipping
    ''' the first column in the collection. _columnsFrozen records the new state only if the loop
    ''' finishes. Any exception is reported through clsJvErr.jvErr.
    ''' </summary>
    Private Sub SetFrozenColumns(frozen As Boolean)
        Dim index As Integer = 0
        Try
            For Each column As DataGridViewColumn In dgvMain.Columns
                If index > 0 Then
                    If column.ValueType IsNot Nothing Then
                        If column.ValueType.ToString() = ResourceStrings.LookupString(16149) Then
                            If column.Visible Then column.Frozen = frozen
                        End If
                    End If
                End If
                index += 1
            Next
            _columnsFrozen = frozen
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a list filtered by the ComboBoxOne value and adds a checkbox column bound to one data
    ''' column, with lookup strings as its true and false values.
    ''' </summary>
    Public Sub buildTableSchulungen()
        Dim data As New DBDaten(AppGlobals.FDB)
        Dim checkColumn As DataGridViewCheckBoxColumn
        If GridViewType = enumGridViewType.singleObject Then
            Dim idList As String = ResourceStrings.LookupString(60405)
            For Each node As TreeNode In LISelKnoten
                idList = idList & node.Tag.ToString() & ResourceStrings.LookupString(19217)
            Next
            idList = idList.Substring(0, idList.Length - 1)
            idList &= ResourceStrings.LookupString(54824)
            data.HoleDaten(ResourceStrings.LookupString(263368) & idList & ResourceStrings.LookupString(263598) & CStr(CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)), True, False)
        Else
            data.HoleDaten(ResourceStrings.LookupString(263556) & CStr(CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)), True, False)
            Dim allIds As New List(Of String)
            Dim childIds As New List(Of String)
            For Each node As TreeNode In LISelKnoten
                TreeView_GetAllChildIDs(node.Tag.ToString(), childIds)
                For Each childId As String In childIds
                    If Not allIds.Contains(childId) Then allIds.Add(childId)
                Next
            Next
            ' Rows are filtered in the same way as the qualification table: the id column is
            ' located by name and rows are deleted from the end backwards.
            Dim idColumn As Integer = data.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(273717))
            For r As Integer = data.AnzahlZeilen - 1 To 0 Step -1
                If Not allIds.Contains(data.Tabelle.Rows(r)(idColumn).ToString()) Then data.Tabelle.Rows(r).Delete()
            Next
        End If

        For i As Integer = 0 To data.Tabelle.Rows.Count - 1
            If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(CInt(data.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString())) Then data.Tabelle.Rows(i).Delete()
                If data.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(CInt(data.Tabelle.Rows(i)(ResourceStrings.LookupString(273717)).ToString())) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            data.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)) = data.Tabelle.Rows(i)(ResourceStrings.LookupString(273722)).ToString() & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next

        With dgvMain
            .DataSource = data.Tabelle
            HideAllGridColumns()
            .Columns(ResourceStrings.LookupString(53036)).Visible = True
            .Columns(ResourceStrings.LookupString(53036)).HeaderText = ResourceStrings.LookupString(13887)
            .Columns(ResourceStrings.LookupString(53036)).FillWeight = 40
            .Columns(ResourceStrings.LookupString(80109)).Visible = True
            .Columns(ResourceStrings.LookupString(80109)).HeaderText = ResourceStrings.LookupString(150122)
            .Columns(ResourceStrings.LookupString(80109)).FillWeight = 18
            .Columns(ResourceStrings.LookupString(80090)).Visible = True
            .Columns(ResourceStrings.LookupString(80090)).HeaderText = ResourceStrings.LookupString(150109)
            .Columns(ResourceStrings.LookupString(80090)).FillWeight = 18
            checkColumn = New DataGridViewCheckBoxColumn()
            checkColumn.TrueValue = ResourceStrings.LookupString(23764)
            checkColumn.FalseValue = ResourceStrings.LookupString(29313)
            checkColumn.DataPropertyName = ResourceStrings.LookupString(79913)
            checkColumn.Name = ResourceStrings.LookupString(263522)
            checkColumn.HeaderText = ResourceStrings.LookupString(263509)
            checkColumn.Tag = ResourceStrings.LookupString(52099)
            checkColumn.Width = 10
            checkColumn.Visible = True
            checkColumn.SortMode = DataGridViewColumnSortMode.Programmatic
            ' The checkbox column is inserted at position 10, so the bound table must already
            ' supply at least ten columns. Columns(10) on the next line then refers to this new
            ' column.
            .Columns.Insert(10, checkColumn)
            .Columns(10).FillWeight = 10
            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).FillWeight = 30
            End If
            ' Only when the combo value is 3 are two more columns shown, placed last by giving
            ' them display indexes Count-2 and Count-1.
            If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                .Columns(ResourceStrings.LookupString(14400)).Visible = True
                .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                .Columns(ResourceStrings.LookupString(14400)).FillWeight = 18
                .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = dgvMain.Columns.Count - 2
                .Columns(ResourceStrings.LookupString(14774)).Visible = True
                .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = dgvMain.Columns.Count - 1
            End If
            ' The same mode switch as in the qualification table fixes the header height, here at
            ' 35.
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            .ColumnHeadersHeight = 35
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        End With
    End Sub

End Class
