' Fills the main grid dgvMain in three different layouts, one per public method, from rows loaded
' through lorreVel.DBDaten. Each method builds the string given to HoleDaten from ResourceStrings
' lookups and the value of the item selected in ComboBoxOne, then narrows the rows to the selected
' tree nodes. In the single-object view the node ids go into that string; in any other view the
' rows are loaded for the combo value alone and then trimmed to the child ids from
' TreeView_GetAllChildIDs. All three then delete rows listed in DatabaseUpdater._excludedIds and
' tag rows in _primaryIds before binding the table and setting up columns. The first two methods
' also add one narrow column per row of a second load, so their widths and header height depend on
' that row count and on the shared flag ColumnHeadersRotated.
Partial Public Class frmMain
    Inherits Form

#Region "Table1"
    ''' <summary>
    ''' Loads and filters the rows, then merges all rows that share the same 81017 value into one.
    ''' It then appends one 31-wide button column per row of a second load keyed by _intListThree.
    ''' An item must be selected in ComboBoxOne, because its Value is read after a cast, and with no
    ''' selection the cast yields Nothing.
    ''' </summary>
    Public Sub buildTableUnterwNachweis()
        Dim col As New DataGridViewCheckBoxColumn
        Dim sel As String
        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
        dgvMain.MultiSelect = False
        PrepareTableNachweis()
        sel = ResourceStrings.LookupString(263493)

        ' In the single-object view the selected ids are filtered in the load itself. In any other
        ' view all rows for the combo value are loaded and then cut down in memory to the children
        ' of the selected nodes.
        If GridViewType = enumGridViewType.singleObject Then
            Dim Unterweisung As String = ResourceStrings.LookupString(60405)

            Dim node As TreeNode
            ' The separator lookup(19217) is appended after each node's Tag text, including the
            ' last one. Substring then drops the final character of the built string before the
            ' closing text is added. Example: ids 5 and 8 give the prefix & "5" & sep & "8" & sep,
            ' and one character is then removed.
            For Each node In LISelKnoten
                Unterweisung = Unterweisung & node.Tag.ToString & ResourceStrings.LookupString(19217)
            Next
            Unterweisung = Unterweisung.Substring(0, Unterweisung.Length - 1)
            Unterweisung = Unterweisung & ResourceStrings.LookupString(54824)

            sel = sel & ResourceStrings.LookupString(263822)
            sel = sel & ResourceStrings.LookupString(264922) & Unterweisung & ResourceStrings.LookupString(264124) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
            db.HoleDaten(sel, True, False)
        Else
            sel = sel & ResourceStrings.LookupString(264082)
            sel = sel & ResourceStrings.LookupString(264041) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
            db.HoleDaten(sel, True, False)

            Dim unterweisungsliste As New List(Of String)
            Dim auslesenNachweis As New List(Of String)

            Dim node As TreeNode
            For Each node In LISelKnoten
                ' TreeView_GetAllChildIDs fills auslesenNachweis for the node. The inner loop
                ' copies each id into unterweisungsliste only if it is not already there, so an id
                ' reached from two selected nodes is kept once.
                TreeView_GetAllChildIDs(node.Tag.ToString, auslesenNachweis)

                Dim childId As String
                For Each childId In auslesenNachweis
                    If Not unterweisungsliste.Contains(childId) Then
                        unterweisungsliste.Add(childId)
                    End If
                Next
            Next

            ' IndexOf returns -1 when no column has that name, so the loaded rows must contain
            ' this column or the Item(col_nr) lookup below fails.
            Dim col_nr As Integer = db.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(264013))

            Dim i As Integer
            ' Runs from the last row to the first, so that deleting a row never shifts a row that
            ' has yet to be visited.
            For i = db.AnzahlZeilen - 1 To 0 Step -1
                If Not unterweisungsliste.Contains(db.Tabelle.Rows(i).Item(col_nr).ToString) Then
                    db.Tabelle.Rows(i).Delete()
                End If
            Next
        End If

        ' Applies to every view. A row is deleted when its 273717 value is in _excludedIds. In the
        ' all-objects view, a row whose 273717 value is in _primaryIds gets lookup(78636) appended
        ' to its 273722 text. Rows that are already deleted are skipped, because a deleted
        ' DataRow's current values cannot be read.
        For z = 0 To db.Tabelle.Rows.Count - 1
            If Not db.Tabelle.Rows(z).RowState = DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273717)).ToString) Then
                    db.Tabelle.Rows(z).Delete()
                End If
                ' RowState is checked again because the exclusion step just above may have deleted
                ' this row, and reading Item from it would then throw.
                If Not db.Tabelle.Rows(z).RowState = DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273717)).ToString) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273722)) = db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next

        'neue spalten hinzufügen
        Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
        sel = ResourceStrings.LookupString(264767)
        ' The ids are joined with the separator between them. For example, 4, 7, 9 give
        ' lookup(264767) & lookup(264721) & "4" & sep & "7" & sep & "9" & lookup(264821). An empty
        ' list replaces the whole string with lookup(264812) rather than appending to it.
        If _intListThree.Count > 0 Then
            sel = sel & ResourceStrings.LookupString(264721) & _intListThree(0)
            For itemcount = 1 To _intListThree.Count - 1
                sel = sel & ResourceStrings.LookupString(19217) & _intListThree(itemcount)
            Next
            sel = sel & ResourceStrings.LookupString(264821)
        Else
            sel = ResourceStrings.LookupString(264812)
        End If

        ds.HoleDaten(sel, True, False)
        Dim col_ds As DataRow
        For Each col_ds In ds.Tabelle.Rows

            ' Each ds row adds a Short column named lookup(135918) plus that row's 54418 value.
            ' This happens before the Clone below, so the merged table gets these columns too.
            db.Tabelle.Columns.Add(ResourceStrings.LookupString(135918) & col_ds.Item(ResourceStrings.LookupString(54418)).ToString, GetType(Short))

        Next


        ' Clone copies only the column layout, so zusammengefassteTabelle starts empty. The first
        ' row for a key is copied column by column. Each later row with the same key puts its
        ' 273722 text in front of the stored text, joined by lookup(10201). Example: "A" then "B"
        ' for one key ends as "B" & sep & "A".
        Dim zusammengefassteTabelle As DataTable = db.Tabelle.Clone
        For zz = 0 To db.Tabelle.Rows.Count - 1
            If Not db.Tabelle.Rows(zz).RowState = DataRowState.Deleted Then
                Dim u_nr As String = db.Tabelle.Rows(zz).Item(ResourceStrings.LookupString(81017)).ToString
                ' The filter lookup(273696) & u_nr finds the row already merged for this key, and
                ' u_nr is placed in the filter text as it is.
                Dim foundZeilen As DataRow() = zusammengefassteTabelle.Select(ResourceStrings.LookupString(273696) & u_nr)
                If foundZeilen.Count = 0 Then
                    Dim newrow As DataRow = zusammengefassteTabelle.NewRow
                    For p = 0 To db.Tabelle.Columns.Count - 1
                        newrow(p) = db.Tabelle.Rows(zz).Item(p)
                    Next
                    zusammengefassteTabelle.Rows.Add(newrow)
                Else
                    foundZeilen(0).Item(ResourceStrings.LookupString(273722)) = db.Tabelle.Rows(zz).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(10201) & foundZeilen(0).Item(ResourceStrings.LookupString(273722)).ToString
                End If
            End If
        Next

        ' Because the merged table is bound rather than db.Tabelle, deleted rows never reach the
        ' grid. TableDurchnummerieren runs once the grid has generated its columns from that
        ' table.
        With dgvMain
            .DataSource = zusammengefassteTabelle
            TableDurchnummerieren()
            .Columns(ResourceStrings.LookupString(12576)).Visible = True
            .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)

            .Columns(ResourceStrings.LookupString(12576)).MinimumWidth = 100 * DatabaseUpdater.UiScale

            .Columns(ResourceStrings.LookupString(12600)).Visible = True
            .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
            .Columns(ResourceStrings.LookupString(12600)).MinimumWidth = 75 * DatabaseUpdater.UiScale

            ' The text columns share the grid width minus 31 for each button column still to come,
            ' one per ds row. Example: a width of 1000 with 10 rows leaves 690, so the 12600
            ' column gets 230 and the 12576 column gets 459. Math.Max keeps each column at least
            ' at its scaled minimum width.
            .Columns(ResourceStrings.LookupString(12600)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12600)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 3))
            .Columns(ResourceStrings.LookupString(12576)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12576)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 3) * 2 - 1)

            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).MinimumWidth = 125 * DatabaseUpdater.UiScale

                ' The all-objects view overwrites the thirds: 12576 and 12600 each get a quarter,
                ' and 273722 gets half minus one. With 690, CInt rounds 172.5 to the even 172,
                ' giving 172, 172 and 344.
                .Columns(ResourceStrings.LookupString(12576)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12576)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 4))
                .Columns(ResourceStrings.LookupString(12600)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12600)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 4))
                .Columns(ResourceStrings.LookupString(273722)).Width = Math.Max(.Columns(ResourceStrings.LookupString(273722)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 2) - 1)

            End If

            ' Each ds row yields a button column bound to, and named after, its 54418 value. A
            ' null header stays empty and skips the tooltip, Tag and rotation steps. Otherwise, a
            ' 54457 value above 1 greys the header, extends its tooltip and sets Tag to
            ' lookup(268820); any other value sets Tag to lookup(268826).
            For Each drr As DataRow In ds.Tabelle.Rows

                Dim header_text = drr.Item(ResourceStrings.LookupString(14417)).ToString
                Dim buttoncol As New DataGridViewButtonColumn
                buttoncol.DataPropertyName = drr.Item(ResourceStrings.LookupString(54418)).ToString
                If drr.Item(ResourceStrings.LookupString(14417)) Is DBNull.Value Then
                    buttoncol.HeaderText = ""
                Else
                    buttoncol.HeaderText = drr.Item(ResourceStrings.LookupString(14417)).ToString
                    buttoncol.HeaderCell.ToolTipText = drr.Item(ResourceStrings.LookupString(12669)).ToString

                    If CInt(drr.Item(ResourceStrings.LookupString(54457))) > 1 Then
                        buttoncol.HeaderCell.ToolTipText &= ResourceStrings.LookupString(47594)
                        buttoncol.HeaderCell.Style.ForeColor = Color.DarkGray
                        buttoncol.Tag = ResourceStrings.LookupString(268820)
                    Else
                        buttoncol.Tag = ResourceStrings.LookupString(268826)
                    End If

                    ' Any header longer than three characters sets ColumnHeadersRotated, which
                    ' picks the taller header below. This method only ever sets the flag to True
                    ' and never clears it.
                    If buttoncol.HeaderText.Length > 3 Then
                        ColumnHeadersRotated = True
                    End If
                End If

                buttoncol.Width = 31
                buttoncol.Visible = True

                buttoncol.Name = drr.Item(ResourceStrings.LookupString(54418)).ToString
                buttoncol.Resizable = DataGridViewTriState.False
                buttoncol.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                buttoncol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                buttoncol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


                buttoncol.Text = ""

                buttoncol.FlatStyle = FlatStyle.System

                buttoncol.UseColumnTextForButtonValue = True
                ' An existing grid column with this name is removed first, so the button column
                ' takes its place instead of clashing with it.
                If .Columns.Contains(drr.Item(ResourceStrings.LookupString(54418)).ToString) Then
                    .Columns.Remove(buttoncol.Name)
                End If
                .Columns.Add(buttoncol)


                ' MinimumWidth scales with UiScale, while Width stays at the fixed 31 used in the
                ' width calculation above.
                .Columns(buttoncol.Name).MinimumWidth = 24 * DatabaseUpdater.UiScale

                buttoncol.SortMode = DataGridViewColumnSortMode.NotSortable


            Next

            ' The height is set while resizing is enabled and resizing is disabled afterwards, so
            ' the 65-pixel header stays fixed and cannot be dragged.
            If ColumnHeadersRotated Then
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                .ColumnHeadersHeight = 65
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            End If


            ' SetFrozenColumns runs last, after every button column has been added.
            SetFrozenColumns(True)
        End With
    End Sub
#End Region


#Region "Table2"
    ''' <summary>
    ''' Loads and filters the rows the same way as buildTableUnterwNachweis, but with its own load
    ''' text and without merging, and binds db.Tabelle directly. For each row of a second load keyed
    ''' by _employeeIds, the matching generated grid column is then swapped for a checkbox column
    ''' over the same data. An item must be selected in ComboBoxOne.
    ''' </summary>
    Public Sub buildTableMitarbeitereinsatz()
        Dim col As New DataGridViewCheckBoxColumn
        dgvMain.MultiSelect = False
        PrepareTableMitarbeitereinsatz()
        LoadQualificationNameValues()
        LoadUnterweisungNameValues()
        LoadVorEigNameValues()

        Dim sel As String
        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
        sel = ResourceStrings.LookupString(265125)
        ' Both lookups form the common start, and the view-specific part is appended below.
        sel = sel & ResourceStrings.LookupString(265180)

        If GridViewType = enumGridViewType.singleObject Then
            Dim Unterweisung As String = ResourceStrings.LookupString(60405)

            Dim node As TreeNode
            For Each node In LISelKnoten
                Unterweisung = Unterweisung & node.Tag.ToString & ResourceStrings.LookupString(19217)
            Next
            Unterweisung = Unterweisung.Substring(0, Unterweisung.Length - 1)
            Unterweisung = Unterweisung & ResourceStrings.LookupString(54824)

            sel = sel & ResourceStrings.LookupString(263822)
            sel = sel & ResourceStrings.LookupString(264922) & Unterweisung & ResourceStrings.LookupString(264124) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
            db.HoleDaten(sel, True, False)
        Else
            sel = sel & ResourceStrings.LookupString(264082)
            sel = sel & ResourceStrings.LookupString(264041) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value)
            db.HoleDaten(sel, True, False)


            Dim unterweisungsliste As New List(Of String)
            Dim auslesenNachweis As New List(Of String)

            Dim node As TreeNode
            For Each node In LISelKnoten
                ' This is the same child-id collection as in the first method, and rows are
                ' matched on the 264013 column.
                TreeView_GetAllChildIDs(node.Tag.ToString, auslesenNachweis)

                Dim childId As String
                For Each childId In auslesenNachweis
                    If Not unterweisungsliste.Contains(childId) Then
                        unterweisungsliste.Add(childId)
                    End If
                Next
            Next

            Dim col_nr As Integer = db.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(264013))

            Dim i As Integer
            For i = db.AnzahlZeilen - 1 To 0 Step -1
                If Not unterweisungsliste.Contains(db.Tabelle.Rows(i).Item(col_nr).ToString) Then
                    db.Tabelle.Rows(i).Delete()
                End If
            Next
        End If

        ' This is the same exclusion and primary-id pass as in the first method. Deleted rows stay
        ' in the loop's range and are skipped through RowState.
        For z = 0 To db.Tabelle.Rows.Count - 1
            If Not db.Tabelle.Rows(z).RowState = DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273717)).ToString) Then
                    db.Tabelle.Rows(z).Delete()
                End If
                If Not db.Tabelle.Rows(z).RowState = DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273717)).ToString) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273722)) = db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If
        Next

        ' Clearing DataSource before assigning the new table resets the binding, so the grid binds
        ' afresh to db.Tabelle.
        dgvMain.DataSource = Nothing
        dgvMain.DataSource = db.Tabelle
        ' TableDurchnummerieren runs on the freshly bound grid, before any of its columns are
        ' replaced.
        TableDurchnummerieren()

        'neue spalten hinzufügen
        Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
        sel = ResourceStrings.LookupString(265079)
        ' The ids are joined as in the first method. For example, ids 2 and 6 give lookup(265079)
        ' & lookup(265064) & "2" & sep & "6" & lookup(265031). An empty list leaves only
        ' lookup(264371).
        If _employeeIds.Count > 0 Then
            sel = sel & ResourceStrings.LookupString(265064) & _employeeIds(0)
            For itemcount = 1 To _employeeIds.Count - 1
                sel = sel & ResourceStrings.LookupString(19217) & _employeeIds(itemcount)
            Next
            sel = sel & ResourceStrings.LookupString(265031)
        Else
            sel = ResourceStrings.LookupString(264371)
        End If

        With dgvMain

            ' ds is loaded before the width code, because every width subtracts 31 for each ds
            ' row.
            ds.HoleDaten(sel, True, False)

            .Columns(ResourceStrings.LookupString(12576)).Visible = True
            .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
            .Columns(ResourceStrings.LookupString(12576)).MinimumWidth = 100 * DatabaseUpdater.UiScale

            .Columns(ResourceStrings.LookupString(12600)).Visible = True
            .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
            .Columns(ResourceStrings.LookupString(12600)).MinimumWidth = 75 * DatabaseUpdater.UiScale

            ' The split matches the first method: quarters and a half in the all-objects view,
            ' otherwise one third and two thirds minus one.
            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).MinimumWidth = 125 * DatabaseUpdater.UiScale

                .Columns(ResourceStrings.LookupString(12576)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12576)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 4))
                .Columns(ResourceStrings.LookupString(12600)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12600)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 4))
                .Columns(ResourceStrings.LookupString(273722)).Width = Math.Max(.Columns(ResourceStrings.LookupString(273722)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 2) - 1)

            Else
                .Columns(ResourceStrings.LookupString(12600)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12600)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 3))
                .Columns(ResourceStrings.LookupString(12576)).Width = Math.Max(.Columns(ResourceStrings.LookupString(12576)).MinimumWidth, CInt((dgvMain.Width - 31 * ds.AnzahlZeilen) / 3) * 2 - 1)

            End If


            ' Here the header length is checked before any null test. A null value's ToString is
            ' empty, so a null header never sets ColumnHeadersRotated.
            For Each drr As DataRow In ds.Tabelle.Rows
                Dim header_text = drr.Item(ResourceStrings.LookupString(14417)).ToString
                If header_text.Length > 3 Then
                    ColumnHeadersRotated = True

                End If
                If Not .Columns.Contains(drr.Item(ResourceStrings.LookupString(227)).ToString) Then
                    'Spalte kann nicht mehr gefunden werden.
                Else
                    ' The generated column is removed and re-added as a checkbox column with the
                    ' same name and DataPropertyName, so the same data now shows as checkboxes.
                    ' Cells equal to TrueValue appear checked, and cells equal to FalseValue
                    ' appear unchecked.
                    .Columns.Remove(drr.Item(ResourceStrings.LookupString(227)).ToString)

                    col = New DataGridViewCheckBoxColumn
                    col.TrueValue = ResourceStrings.LookupString(23764)
                    col.FalseValue = ResourceStrings.LookupString(29313)
                    col.DataPropertyName = drr.Item(ResourceStrings.LookupString(227)).ToString
                    If drr.Item(ResourceStrings.LookupString(14417)) Is DBNull.Value Then
                        col.HeaderText = ""
                    Else
                        col.HeaderText = drr.Item(ResourceStrings.LookupString(14417)).ToString
                    End If
                    ' The tooltip comes from column 12793 and stays empty when that value is null.
                    If drr.Item(ResourceStrings.LookupString(12793)) Is DBNull.Value Then
                        col.HeaderCell.ToolTipText = ""
                    Else
                        col.HeaderCell.ToolTipText = drr.Item(ResourceStrings.LookupString(12793)).ToString
                    End If

                    col.Tag = ResourceStrings.LookupString(52099)

                    col.Width = 31
                    col.Visible = True

                    col.Name = drr.Item(ResourceStrings.LookupString(227)).ToString
                    col.Resizable = DataGridViewTriState.False
                    col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    col.FlatStyle = FlatStyle.System
                    ' Each replacement column is added at the end of the grid, so the checkbox
                    ' columns follow the bound columns in the order of the ds rows.
                    .Columns.Add(col)
                    .Columns(col.Name).MinimumWidth = 24 * DatabaseUpdater.UiScale

                End If
            Next

            If ColumnHeadersRotated Then
                dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
                dgvMain.ColumnHeadersHeight = 65
                dgvMain.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            End If

            SetFrozenColumns(True)
        End With

    End Sub
#End Region

#Region "Table3"
    ''' <summary>
    ''' Loads rows using either the single-object text or the combo value alone, applies the same
    ''' tree and id filters, and binds db.Tabelle. It then inserts two checkbox columns at fixed
    ''' positions and sizes columns by FillWeight instead of pixel widths. An item must be selected
    ''' in ComboBoxOne.
    ''' </summary>
    Public Sub buildTableUnterweisung()
        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

        If GridViewType = enumGridViewType.singleObject Then
            Dim Unterweisung As String = ResourceStrings.LookupString(60405)

            Dim node As TreeNode
            For Each node In LISelKnoten
                Unterweisung = Unterweisung & node.Tag.ToString & ResourceStrings.LookupString(19217)
            Next
            Unterweisung = Unterweisung.Substring(0, Unterweisung.Length - 1)
            Unterweisung = Unterweisung & ResourceStrings.LookupString(54824)

            ' The load text is passed straight to HoleDaten, without a sel variable.
            db.HoleDaten(ResourceStrings.LookupString(264326) & Unterweisung & ResourceStrings.LookupString(264288) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value), True, False)
        Else
            db.HoleDaten(ResourceStrings.LookupString(264258) & CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value), True, False)

            Dim unterweisungsliste As New List(Of String)
            Dim auslesenNachweis As New List(Of String)

            Dim node As TreeNode
            For Each node In LISelKnoten
                TreeView_GetAllChildIDs(node.Tag.ToString, auslesenNachweis)

                Dim childId As String
                For Each childId In auslesenNachweis
                    If Not unterweisungsliste.Contains(childId) Then
                        unterweisungsliste.Add(childId)
                    End If
                Next
            Next

            ' Unlike the other two methods, the tree filter compares the 273717 column, which is
            ' the same column checked against _excludedIds below.
            Dim col_nr As Integer = db.Tabelle.Columns.IndexOf(ResourceStrings.LookupString(273717))

            Dim i As Integer
            For i = db.AnzahlZeilen - 1 To 0 Step -1
                If Not unterweisungsliste.Contains(db.Tabelle.Rows(i).Item(col_nr).ToString) Then
                    db.Tabelle.Rows(i).Delete()
                End If
            Next
        End If

        ' This is the same exclusion and primary-id pass, run after the tree filter so that rows
        ' deleted there are skipped.
        For z = 0 To db.Tabelle.Rows.Count - 1
            If Not db.Tabelle.Rows(z).RowState = DataRowState.Deleted Then
                If DatabaseUpdater._excludedIds.Contains(db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273717)).ToString) Then
                    db.Tabelle.Rows(z).Delete()
                End If
                If Not db.Tabelle.Rows(z).RowState = DataRowState.Deleted Then
                    If DatabaseUpdater._primaryIds.Contains(db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273717)).ToString) Then
                        If GridViewType = enumGridViewType.allObjects Then
                            db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273722)) = db.Tabelle.Rows(z).Item(ResourceStrings.LookupString(273722)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    End If
                End If
            End If

        Next

        With dgvMain
            ' The FillWeight values set proportions among the columns that fill the grid: 40, 18
            ' and 18, then 10 for each checkbox column, and 30 for 273722 in the all-objects view.
            ' Fill weights only apply to columns in Fill auto-size mode.
            .DataSource = db.Tabelle
            TableDurchnummerieren()

            '-----------------------------------------------------------------
            .Columns(ResourceStrings.LookupString(53036)).Visible = True
            .Columns(ResourceStrings.LookupString(53036)).HeaderText = ResourceStrings.LookupString(13887)
            .Columns(ResourceStrings.LookupString(53036)).FillWeight = 40
            '-----------------------------------------------------------------
            .Columns(ResourceStrings.LookupString(81760)).Visible = True
            .Columns(ResourceStrings.LookupString(81760)).HeaderText = ResourceStrings.LookupString(150122)
            .Columns(ResourceStrings.LookupString(81760)).FillWeight = 18
            '-----------------------------------------------------------------
            .Columns(ResourceStrings.LookupString(81748)).Visible = True
            .Columns(ResourceStrings.LookupString(81748)).HeaderText = ResourceStrings.LookupString(150109)
            .Columns(ResourceStrings.LookupString(81748)).FillWeight = 18
            '-----------------------------------------------------------------
            Dim col_unterwAG As New DataGridViewCheckBoxColumn
            col_unterwAG.TrueValue = ResourceStrings.LookupString(23764)
            col_unterwAG.FalseValue = ResourceStrings.LookupString(29313)
            col_unterwAG.DataPropertyName = ResourceStrings.LookupString(81055)
            col_unterwAG.Name = ResourceStrings.LookupString(263522)
            col_unterwAG.HeaderText = ResourceStrings.LookupString(263509)
            col_unterwAG.Tag = ResourceStrings.LookupString(52099)

            col_unterwAG.Width = 10
            col_unterwAG.Visible = True
            ' With Programmatic sorting, clicking the header does not sort by itself; sorting has
            ' to be done by code.
            col_unterwAG.SortMode = DataGridViewColumnSortMode.Programmatic

            ' Inserting at index 10 needs at least ten columns already in the grid, otherwise
            ' Insert throws. Right after the insert, Columns(10) is the new column.
            .Columns.Insert(10, col_unterwAG)
            .Columns(10).FillWeight = 10

            '-----------------------------------------------------------------
            Dim col_unterwAN As New DataGridViewCheckBoxColumn
            col_unterwAN.TrueValue = ResourceStrings.LookupString(23764)
            col_unterwAN.FalseValue = ResourceStrings.LookupString(29313)
            col_unterwAN.DataPropertyName = ResourceStrings.LookupString(264464)
            col_unterwAN.Name = ResourceStrings.LookupString(264450)
            col_unterwAN.HeaderText = ResourceStrings.LookupString(264567)
            col_unterwAN.Tag = ResourceStrings.LookupString(52099)

            col_unterwAN.Width = 10
            col_unterwAN.Visible = True
            col_unterwAN.SortMode = DataGridViewColumnSortMode.Programmatic

            ' This is inserted directly after col_unterwAG, so the two checkbox columns sit side
            ' by side at indexes 10 and 11.
            .Columns.Insert(11, col_unterwAN)
            .Columns(11).FillWeight = 10

            '-----------------------------------------------------------------

            If GridViewType = enumGridViewType.allObjects Then
                .Columns(ResourceStrings.LookupString(273722)).Visible = True
                .Columns(ResourceStrings.LookupString(273722)).HeaderText = ResourceStrings.LookupString(53167)
                .Columns(ResourceStrings.LookupString(273722)).FillWeight = 30
                '-----------------------------------------------------------------

            End If

            '---------------------------------------------------------------------------------------------
            If CInt(CType(ComboBoxOne.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                .Columns(ResourceStrings.LookupString(273722)).DisplayIndex = dgvMain.Columns.Count - 3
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

            ' This layout always gets a fixed 35-pixel header, whereas the other two layouts raise
            ' it to 65 when ColumnHeadersRotated is set.
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            .ColumnHeadersHeight = 35
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing

        End With

    End Sub
#End Region

End Class
