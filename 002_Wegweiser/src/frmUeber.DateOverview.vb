' Fills the form's PagesGrid in one of four layouts: each method queries the database through
' lorreVel.DBDaten, may add derived columns to the resulting DataTable, binds it, calls
' CopyColumnToRowTags(0) and HideAllColumns, and then sets visibility, headers, relative widths
' and order of columns looked up by name. The methods share form state: intPersID switches to a
' person-specific query, StatusComboBox and SelectionComboBox pick query variants and
' status-specific columns, and OverViewProcess and listForForms turn on extra computed columns.
' Columns are configured only after binding, because the grid's columns are looked up by the
' table's column names. Exceptions are handed to lorreVel.clsJvErr.jvErr instead of propagating,
' so a failure can leave the grid partly configured.
Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    Private Sub LoadDateOverview()
        Try
            Dim obj As lorreVel.DBDaten
            obj = New lorreVel.DBDaten(AppGlobals.FDB)
            ' The first query always runs; which table is finally shown depends on the branch
            ' below.
            obj.HoleDaten(ResourceStrings.LookupString(548334), True, False)
            ' Or does not short-circuit, so both flags are read; either one adds the computed text
            ' column and the per-row lookups.
            If OverViewProcess Or listForForms Then
                obj.Tabelle.Columns.Add(ResourceStrings.LookupString(53167))
                Dim __objekte As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                ' Rows to drop are only collected during the loop, because deleting while For Each
                ' walks the same Rows collection would break the enumeration.
                Dim __DatenZuLoeschen As New List(Of DataRow)
                Dim obj_sg As DataRow
                For Each obj_sg In obj.Tabelle.Rows
                    ' A row with no key gets an empty computed value instead of a lookup, so every
                    ' row has the added column filled.
                    If obj_sg(ResourceStrings.LookupString(1777)) IsNot DBNull.Value Then
                        ' The key is read as text and converted with CInt, so a non-numeric value
                        ' raises an exception that ends the whole load in the Catch block.
                        If DatabaseUpdater._excludedIds.Contains(CInt(obj_sg(ResourceStrings.LookupString(1777)).ToString)) Then
                            __DatenZuLoeschen.Add(obj_sg)
                        End If
                        ' One extra query runs per row, reusing the same DBDaten object; the value
                        ' is taken from the first row of its result.
                        __objekte.HoleDaten(ResourceStrings.LookupString(171073) & CInt(obj_sg(ResourceStrings.LookupString(1777)).ToString), True, False)
                        obj_sg(ResourceStrings.LookupString(53167)) = __objekte.Tabelle.Rows(0)(ResourceStrings.LookupString(1783))
                        ' Keys in DatabaseUpdater._primaryIds get a looked-up suffix appended to
                        ' the value just copied, so the suffix always follows the looked-up text.
                        If DatabaseUpdater._primaryIds.Contains(CInt(obj_sg(ResourceStrings.LookupString(1777)).ToString)) Then
                            obj_sg(ResourceStrings.LookupString(53167)) = obj_sg(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)
                        End If
                    Else
                        obj_sg(ResourceStrings.LookupString(53167)) = ""
                    End If
                Next
                ' Delete only marks each row as Deleted inside the table, which is why the later
                ' loop skips rows by RowState instead of expecting them to be gone.
                For Each sg As DataRow In __DatenZuLoeschen
                    obj.Tabelle.Rows(obj.Tabelle.Rows.IndexOf(sg)).Delete()
                Next
            Else
                ' Without either flag, a second query runs through the same DBDaten object before
                ' its table is extended below.
                obj.HoleDaten(ResourceStrings.LookupString(548199), True, False)
            End If

            ' Added with only a name, so the column holds strings; it receives the formatted start
            ' date and time text.
            obj.Tabelle.Columns.Add(ResourceStrings.LookupString(541419))
            ' This column is typed through System.Type.GetType of a looked-up type name, unlike
            ' the text column above, so it holds the numeric day difference.
            obj.Tabelle.Columns.Add(ResourceStrings.LookupString(262616), System.Type.GetType(ResourceStrings.LookupString(61024)))

            For Each line As DataRow In obj.Tabelle.Rows
                ' Rows marked by the deletion step above still sit in Rows, and reading their
                ' fields would throw, so they are passed over.
                If line.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                ' Zero is the default, so rows with no start date, or with no end date and no
                ' matching status, show a difference of 0.
                line(ResourceStrings.LookupString(262616)) = 0
                If Not line(ResourceStrings.LookupString(262604)) Is DBNull.Value Then

                    Dim td As String
                    Dim diff As Integer = 0
                    Dim str_dat_alt, str_date_neu As String
                    ' Day, month and year are joined with a looked-up separator and no padding, so
                    ' day 7 of month 3 gives 7, separator, 3, separator, then the year.
                    td = CDate(line(ResourceStrings.LookupString(262604))).Day.ToString & ResourceStrings.LookupString(22237) & CDate(line(ResourceStrings.LookupString(262604))).Month.ToString & ResourceStrings.LookupString(22237) & CDate(line(ResourceStrings.LookupString(262604))).Year.ToString
                    ' The time part is appended only when the separate time column has a value,
                    ' formatted in the current culture's short time form.
                    If Not line(ResourceStrings.LookupString(374412)) Is DBNull.Value Then td &= ResourceStrings.LookupString(29325) & CDate(line(ResourceStrings.LookupString(374412)).ToString).ToShortTimeString
                    line(ResourceStrings.LookupString(541419)) = td
                    ' Converting to a short date string and back with CDate drops the time of day,
                    ' so the difference counts calendar days: 14:30 on one day to 09:00 two days
                    ' later gives 2, not 1.
                    str_dat_alt = CDate(line(ResourceStrings.LookupString(262604)).ToString).ToShortDateString
                    If Not line(ResourceStrings.LookupString(262436)) Is DBNull.Value Then
                        str_date_neu = CDate(line(ResourceStrings.LookupString(262436)).ToString).ToShortDateString
                        ' DateDiff with DateInterval.Day returns end minus start, so an end before
                        ' the start yields a negative number.
                        diff = CInt(DateDiff(DateInterval.Day, CDate(str_dat_alt), CDate(str_date_neu)))
                    Else
                        ' With no end date, the count runs up to Today only when the status column
                        ' equals a looked-up value; otherwise diff stays 0.
                        If line(ResourceStrings.LookupString(262443)).ToString = ResourceStrings.LookupString(9852) Then
                            str_date_neu = Today.ToShortDateString
                            diff = CInt(DateDiff(DateInterval.Day, CDate(str_dat_alt), CDate(str_date_neu)))
                        End If
                    End If
                    line(ResourceStrings.LookupString(262616)) = diff
                End If
            Next

            ' The grid is bound before the two helpers run and before columns are looked up by
            ' name, since its columns come from this table.
            PagesGrid.DataSource = obj.Tabelle
            Call CopyColumnToRowTags(0)
            Call HideAllColumns()
            With PagesGrid
                ' FillWeight values are relative shares of the width, so only their ratios matter,
                ' not their sum.
                .Columns(ResourceStrings.LookupString(325323)).Visible = False
                .Columns(ResourceStrings.LookupString(325323)).HeaderText = ResourceStrings.LookupString(85257)
                .Columns(ResourceStrings.LookupString(325323)).FillWeight = 4
                .Columns(ResourceStrings.LookupString(325323)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(12576)).Visible = True
                .Columns(ResourceStrings.LookupString(12576)).HeaderText = ResourceStrings.LookupString(12576)
                .Columns(ResourceStrings.LookupString(12576)).FillWeight = 13
                .Columns(ResourceStrings.LookupString(12576)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(12600)).Visible = True
                .Columns(ResourceStrings.LookupString(12600)).HeaderText = ResourceStrings.LookupString(12600)
                .Columns(ResourceStrings.LookupString(12600)).FillWeight = 10
                .Columns(ResourceStrings.LookupString(12600)).DisplayIndex = 2
                .Columns(ResourceStrings.LookupString(262419)).Visible = True
                .Columns(ResourceStrings.LookupString(262419)).HeaderText = ResourceStrings.LookupString(262419)
                .Columns(ResourceStrings.LookupString(262419)).FillWeight = 18
                .Columns(ResourceStrings.LookupString(262419)).DisplayIndex = 3
                .Columns(ResourceStrings.LookupString(262604)).Visible = True
                .Columns(ResourceStrings.LookupString(262604)).HeaderText = ResourceStrings.LookupString(262604)
                .Columns(ResourceStrings.LookupString(262604)).FillWeight = 10
                .Columns(ResourceStrings.LookupString(262604)).DisplayIndex = 4
                .Columns(ResourceStrings.LookupString(262436)).Visible = True
                .Columns(ResourceStrings.LookupString(262436)).HeaderText = ResourceStrings.LookupString(481537)
                .Columns(ResourceStrings.LookupString(262436)).FillWeight = 10
                .Columns(ResourceStrings.LookupString(262436)).DisplayIndex = 5
                .Columns(ResourceStrings.LookupString(262616)).Visible = True
                .Columns(ResourceStrings.LookupString(262616)).HeaderText = ResourceStrings.LookupString(262424)
                .Columns(ResourceStrings.LookupString(262616)).FillWeight = 8
                .Columns(ResourceStrings.LookupString(262616)).DisplayIndex = 6
                ' This column exists only when the earlier branch added it, and OverViewProcess
                ' alone guarantees that, so the lookup cannot miss here; with only listForForms
                ' the column is added but not configured.
                If OverViewProcess Then
                    .Columns(ResourceStrings.LookupString(53167)).Visible = True
                    .Columns(ResourceStrings.LookupString(53167)).HeaderText = ResourceStrings.LookupString(157162)
                    .Columns(ResourceStrings.LookupString(53167)).FillWeight = 16
                    .Columns(ResourceStrings.LookupString(53167)).DisplayIndex = 7
                End If
            End With
        Catch ex As Exception
            ' Errors are reported through jvErr rather than rethrown, so the form stays open with
            ' whatever grid state was reached.
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub LoadPersonGrid()
        Try
            Dim sua As String
            ' sua holds the fragment placed between the base query and the selection-specific
            ' suffix; it may be swapped below.
            sua = ResourceStrings.LookupString(541403)
            Dim obj As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)

            Dim tb As String
            Dim h As Boolean
            ' A nonzero intPersID takes precedence over the status combo, so the status filter is
            ' ignored for a single person.
            If intPersID <> 0 Then
                h = True
            End If
            If h = True Then
                ' The person id and the literal 1 are spliced between looked-up text pieces to
                ' form the query.
                tb = ResourceStrings.LookupString(541380) & intPersID & ResourceStrings.LookupString(541620) & 1 & ResourceStrings.LookupString(54824)
            Else
                ' A status value of 0 uses a fixed query; any other value is appended as an
                ' integer to a different prefix.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    tb = ResourceStrings.LookupString(541614)
                Else : tb = ResourceStrings.LookupString(541481) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
                End If
            End If

            ' The check runs on the lowercased query, so a match does not depend on the case of
            ' the looked-up fragment.
            If tb.ToLower.Contains(ResourceStrings.LookupString(541546)) Then sua = ResourceStrings.LookupString(541524)
            ' Only indexes 1 and 2 extend the query; index 0 or any other index leaves it
            ' unchanged.
            Select Case SelectionComboBox.SelectedIndex
                Case Is = 1
                    tb = tb & sua & ResourceStrings.LookupString(541535)
                Case Is = 2
                    tb = tb & sua & ResourceStrings.LookupString(540832)
            End Select
            obj.HoleDaten(tb, True, False)
            PagesGrid.DataSource = obj.Tabelle
            ' ziw serves both as pixel width and as fill weight for the inserted checkbox columns.
            Dim ziw As Integer = 13
            Call CopyColumnToRowTags(0)
            Call HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(12669)).Visible = True
                .Columns(ResourceStrings.LookupString(12669)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(12669)).FillWeight = 70

                ' A checkbox column bound through DataPropertyName shows a cell as checked when
                ' its value equals TrueValue; here both states are looked-up strings, not
                ' Booleans.
                Dim cbc As New DataGridViewCheckBoxColumn
                cbc.TrueValue = ResourceStrings.LookupString(23764)
                cbc.FalseValue = ResourceStrings.LookupString(29313)
                cbc.DataPropertyName = ResourceStrings.LookupString(81372)
                cbc.HeaderText = ResourceStrings.LookupString(81372)
                cbc.Tag = ResourceStrings.LookupString(52099)
                cbc.Name = ResourceStrings.LookupString(540828)
                cbc.Width = ziw
                cbc.SortMode = DataGridViewColumnSortMode.Programmatic
                cbc.Visible = True
                ' Inserting at index 2 shifts every later column one position to the right, so
                ' column 2 is the new checkbox column when its fill weight is set.
                .Columns.Insert(2, cbc)
                .Columns(2).FillWeight = ziw
                ' The second checkbox column appears only for selection index 0 and goes in at
                ' index 3, right after the first.
                If SelectionComboBox.SelectedIndex = 0 Then
                    cbc = New DataGridViewCheckBoxColumn
                    cbc.TrueValue = ResourceStrings.LookupString(23764)
                    cbc.FalseValue = ResourceStrings.LookupString(29313)
                    cbc.DataPropertyName = ResourceStrings.LookupString(264464)
                    cbc.HeaderText = ResourceStrings.LookupString(540801)
                    cbc.ToolTipText = ResourceStrings.LookupString(540923)
                    cbc.Tag = ResourceStrings.LookupString(52099)
                    cbc.Name = ResourceStrings.LookupString(540708)
                    cbc.Width = ziw
                    cbc.SortMode = DataGridViewColumnSortMode.Programmatic
                    cbc.Visible = True
                    .Columns.Insert(3, cbc)
                    .Columns(3).FillWeight = ziw
                End If
                ' Status-specific columns are shown only when an item is selected; values other
                ' than 0 and 3 add nothing.
                If StatusComboBox.SelectedItem IsNot Nothing Then
                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                        .Columns(ResourceStrings.LookupString(551740)).Visible = True
                        .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                        .Columns(ResourceStrings.LookupString(551740)).FillWeight = 10
                    ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        ' Status 3 narrows the name column from 70 to 55 to make room for the two
                        ' extra columns.
                        .Columns(ResourceStrings.LookupString(12669)).FillWeight = 55

                        .Columns(ResourceStrings.LookupString(14400)).Visible = True
                        .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                        .Columns(ResourceStrings.LookupString(14400)).FillWeight = 16
                        .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)

                        .Columns(ResourceStrings.LookupString(14774)).Visible = True
                        .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                        .Columns(ResourceStrings.LookupString(14774)).FillWeight = 13
                        .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                    End If
                End If
            End With
        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub LoadCheckboxGrid()
        Try
            Dim h As Boolean
            If intPersID <> 0 Then
                h = True
            End If
            ' Like the other loaders, a person id takes precedence over the status filter.
            If h = True Then
                Dim expr As String
                Dim obj As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                ' The person id and the literal 1 are spliced between looked-up pieces of the
                ' query text.
                expr = ResourceStrings.LookupString(540713) & intPersID & ResourceStrings.LookupString(541103) & 1
                obj.HoleDaten(expr, True, False)
                PagesGrid.DataSource = obj.Tabelle
            Else
                Dim obj_1 As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                ' Status 0 runs a fixed query, while any other value is appended to a different
                ' prefix.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    obj_1.HoleDaten(ResourceStrings.LookupString(541083), True, False)
                Else : obj_1.HoleDaten(ResourceStrings.LookupString(540953) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value), True, False)
                End If
                PagesGrid.DataSource = obj_1.Tabelle
            End If
            Call CopyColumnToRowTags(0)
            Call HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(12567)).Visible = True
                .Columns(ResourceStrings.LookupString(12567)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(16272)).HeaderText = ResourceStrings.LookupString(16272)
                ' The column generated by binding is removed and replaced with a checkbox column
                ' carrying the same name and DataPropertyName, so the same data shows as a
                ' checkbox.
                .Columns.Remove(ResourceStrings.LookupString(16272))
                Dim chckbx As New DataGridViewCheckBoxColumn
                chckbx.TrueValue = ResourceStrings.LookupString(23764)
                chckbx.FalseValue = ResourceStrings.LookupString(29313)
                ' Cells are checked when the bound value equals the looked-up TrueValue string.
                chckbx.DataPropertyName = ResourceStrings.LookupString(16272)
                chckbx.HeaderText = ResourceStrings.LookupString(16272)
                chckbx.Tag = ResourceStrings.LookupString(52099)
                chckbx.Name = ResourceStrings.LookupString(16272)
                chckbx.Visible = True
                chckbx.SortMode = DataGridViewColumnSortMode.Programmatic
                ' Inserting at index 3 puts the checkbox column at a fixed position regardless of
                ' where the generated column stood.
                .Columns.Insert(3, chckbx)

                .Columns(ResourceStrings.LookupString(81372)).HeaderText = ResourceStrings.LookupString(81372)
                ' The second generated column is replaced the same way and placed at index 4,
                ' right after the first checkbox column.
                .Columns.Remove(ResourceStrings.LookupString(81372))
                chckbx = New DataGridViewCheckBoxColumn
                chckbx.TrueValue = ResourceStrings.LookupString(23764)
                chckbx.FalseValue = ResourceStrings.LookupString(29313)
                chckbx.DataPropertyName = ResourceStrings.LookupString(81372)
                chckbx.HeaderText = ResourceStrings.LookupString(81372)
                chckbx.Tag = ResourceStrings.LookupString(52099)
                chckbx.Name = ResourceStrings.LookupString(81372)
                chckbx.SortMode = DataGridViewColumnSortMode.Programmatic
                chckbx.Visible = True
                .Columns.Insert(4, chckbx)
                If StatusComboBox.SelectedItem IsNot Nothing Then
                    ' Each status sets its own fill weights; a selected status other than 0 or 3
                    ' falls to the Else branch with 60 and 10 and 10.
                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                        .Columns(ResourceStrings.LookupString(551740)).Visible = True
                        .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                        .Columns(ResourceStrings.LookupString(12567)).FillWeight = 60
                        .Columns(ResourceStrings.LookupString(16272)).FillWeight = 12
                        .Columns(ResourceStrings.LookupString(81372)).FillWeight = 12
                        .Columns(ResourceStrings.LookupString(551740)).FillWeight = 9
                    ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        ' Status 3 shows two extra columns with tooltips and gives them large
                        ' weights, 45 and 40.
                        .Columns(ResourceStrings.LookupString(14400)).Visible = True
                        .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                        .Columns(ResourceStrings.LookupString(14400)).FillWeight = 45
                        .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)

                        .Columns(ResourceStrings.LookupString(14774)).Visible = True
                        .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                        .Columns(ResourceStrings.LookupString(14774)).FillWeight = 40
                        .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                    Else
                        .Columns(ResourceStrings.LookupString(12567)).FillWeight = 60
                        .Columns(ResourceStrings.LookupString(16272)).FillWeight = 10
                        .Columns(ResourceStrings.LookupString(81372)).FillWeight = 10
                    End If
                End If
            End With
        Catch ex As Exception
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub LoadCombinedGrid()
        Try
            Dim obj As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim s As String
            Dim h As Boolean
            ' A nonzero intPersID runs a person-specific query and skips the computed list column
            ' entirely.
            If intPersID <> 0 Then
                h = True
            End If
            If h = True Then
                ' The person id and the literal 1 are spliced between looked-up text pieces.
                s = ResourceStrings.LookupString(541021) & intPersID & ResourceStrings.LookupString(542413) & 1
                obj.HoleDaten(s, True, False)
                PagesGrid.DataSource = obj.Tabelle
            Else
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    obj.HoleDaten(ResourceStrings.LookupString(542247), True, False)
                Else
                    obj.HoleDaten(ResourceStrings.LookupString(542626) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value), True, False)
                End If

                Dim __objekteZU As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                ' The second table is loaded once and scanned in full for every main row, so the
                ' work grows with the product of the two row counts.
                __objekteZU.HoleDaten(ResourceStrings.LookupString(542692), False, False)
                Dim tsv As String
                Dim wx As Boolean = False
                ' This column is added only in the status branch, which is why every later use
                ' first checks that the table contains it.
                obj.Tabelle.Columns.Add(ResourceStrings.LookupString(153743))
                For Each line As DataRow In obj.Tabelle.Rows
                    ' tsv is reset for each main row so values never carry over from the previous
                    ' row.
                    tsv = ""
                    For Each obj_3 As DataRow In __objekteZU.Tabelle.Rows
                        If Not obj_3(ResourceStrings.LookupString(541836)) Is DBNull.Value Then
                            ' Rows are matched by converting the shared key column of both tables
                            ' to integers, so a non-numeric key raises an exception and ends the
                            ' load.
                            If CInt(line(ResourceStrings.LookupString(541943)).ToString) = CInt(obj_3(ResourceStrings.LookupString(541943)).ToString) Then
                                ' The first match sets the text directly, so the list does not
                                ' begin with a separator.
                                If String.Equals(tsv, "") Then
                                    If Not obj_3(ResourceStrings.LookupString(77981)) Is DBNull.Value Then tsv = obj_3(ResourceStrings.LookupString(77981)).ToString
                                Else
                                    ' Later matches are appended after a looked-up separator only
                                    ' when their text is not already contained in the list; the
                                    ' check is a substring test, so a value that occurs inside one
                                    ' already collected is skipped too.
                                    If Not obj_3(ResourceStrings.LookupString(541949)) Is DBNull.Value Then If Not (tsv.Contains(obj_3(ResourceStrings.LookupString(77981)).ToString)) Then tsv = tsv & ResourceStrings.LookupString(10201) & obj_3(ResourceStrings.LookupString(77981)).ToString
                                End If
                            End If
                        End If
                    Next
                    If wx And _accessLevel = 2 Then tsv = tsv & ResourceStrings.LookupString(78636)
                    ' Rows with no match get an empty string in the added column.
                    line(ResourceStrings.LookupString(153743)) = tsv
                Next

                ' The table is rebound after the derived column is filled, so the grid picks up
                ' the new column.
                PagesGrid.DataSource = obj.Tabelle
            End If
            Call CopyColumnToRowTags(0)
            Call HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(62182)).Visible = True
                .Columns(ResourceStrings.LookupString(62182)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(15127)).HeaderText = ResourceStrings.LookupString(81372)
                ' The generated column stays in the grid but hidden, and a checkbox column bound
                ' to the same data replaces it on screen.
                .Columns(ResourceStrings.LookupString(15127)).Visible = False
                Dim bm As New DataGridViewCheckBoxColumn
                ' Unlike the other loaders, this checkbox compares against Boolean True and False,
                ' so the bound values must be Booleans to show as checked.
                bm.TrueValue = True
                bm.FalseValue = False
                bm.DataPropertyName = ResourceStrings.LookupString(15127)
                bm.HeaderText = ResourceStrings.LookupString(81372)
                bm.Tag = ResourceStrings.LookupString(52099)
                bm.Name = ResourceStrings.LookupString(81372)
                bm.SortMode = DataGridViewColumnSortMode.Programmatic
                bm.Visible = True
                ' Inserting at index 4 fixes the checkbox column's position in the column
                ' collection.
                .Columns.Insert(4, bm)
                ' stz records whether a status item was selected, so the width settings below know
                ' whether status columns may exist.
                Dim stz As Boolean = False
                If StatusComboBox.SelectedItem IsNot Nothing Then
                    stz = True
                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                        .Columns(ResourceStrings.LookupString(551740)).Visible = True
                        .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                    ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        .Columns(ResourceStrings.LookupString(14400)).Visible = True
                        .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                        .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)

                        .Columns(ResourceStrings.LookupString(14774)).Visible = True
                        .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                        .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                    End If
                End If
                If obj.Tabelle.Columns.Contains(ResourceStrings.LookupString(153743)) Then
                    .Columns(ResourceStrings.LookupString(153743)).Visible = True
                    .Columns(ResourceStrings.LookupString(153743)).HeaderText = ResourceStrings.LookupString(541927)
                    ' The list column is placed at the display index returned by
                    ' GetNextDisplayIndex.
                    .Columns(ResourceStrings.LookupString(153743)).DisplayIndex = GetNextDisplayIndex()
                End If
                ' Relative widths depend on OverViewProcess and on whether a status was chosen;
                ' only the columns shown in each case receive a weight.
                If OverViewProcess Then
                    If stz Then
                        .Columns(ResourceStrings.LookupString(62182)).FillWeight = 40
                        .Columns(ResourceStrings.LookupString(81372)).FillWeight = 15
                        If obj.Tabelle.Columns.Contains(ResourceStrings.LookupString(153743)) Then .Columns(ResourceStrings.LookupString(153743)).FillWeight = 40
                        ' stz guarantees a selected item here, so this cast reads an existing
                        ' value.
                        If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                            .Columns(ResourceStrings.LookupString(551740)).FillWeight = 11
                            .Columns(ResourceStrings.LookupString(551740)).DisplayIndex = 9
                        ElseIf CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                            ' Status 3 lowers the name and list weights from 40 to 38 to fit the
                            ' two extra columns.
                            .Columns(ResourceStrings.LookupString(62182)).FillWeight = 38
                            If obj.Tabelle.Columns.Contains(ResourceStrings.LookupString(153743)) Then .Columns(ResourceStrings.LookupString(153743)).FillWeight = 38
                            .Columns(ResourceStrings.LookupString(14400)).FillWeight = 17
                            .Columns(ResourceStrings.LookupString(14774)).FillWeight = 13
                            ' The two status columns go one and two positions after the index
                            ' GetNextDisplayIndex returns.
                            .Columns(ResourceStrings.LookupString(14400)).DisplayIndex = GetNextDisplayIndex() + 1
                            .Columns(ResourceStrings.LookupString(14774)).DisplayIndex = GetNextDisplayIndex() + 2
                        End If
                    Else
                        ' Without a selected status, the name column gets 65 and the list column,
                        ' when present, 45.
                        .Columns(ResourceStrings.LookupString(62182)).FillWeight = 65
                        .Columns(ResourceStrings.LookupString(81372)).FillWeight = 15
                        If obj.Tabelle.Columns.Contains(ResourceStrings.LookupString(153743)) Then .Columns(ResourceStrings.LookupString(153743)).FillWeight = 45
                    End If
                Else
                    ' Outside the overview, only the name and checkbox columns receive weights,
                    ' 110 against 15.
                    .Columns(ResourceStrings.LookupString(62182)).FillWeight = 110
                    .Columns(ResourceStrings.LookupString(81372)).FillWeight = 15
                End If
            End With
        Catch ex As Exception
            ' Errors are reported through jvErr and not rethrown, so the grid can be left partly
            ' configured.
            Call lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
