' Loads one of four row sets into PagesGrid through DBDaten, building each query from looked-up
' resource text and the form's current state. That state is StatusComboBox, whose selected item is
' cast to AppGlobals.ComboItem and read as an integer Value, plus SelectionComboBox,
' ShowAllCheckBox, OverViewProcess, listForForms, intPersID and Tabname. Every loader binds a
' DataTable to PagesGrid, then calls CopyColumnToRowTags(0), then HideAllColumns, and only then
' shows and sizes the columns its mode needs. Reversing that order would hide the chosen columns
' again. Two loaders drop rows whose id is in DatabaseUpdater._excludedIds, and any failure is
' passed to clsJvErr.jvErr.
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports lorreVel

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the query from the area, group and selection boxes, adds the Bearbeiter, istDatum and
    ''' VH columns, then binds the grid and lays it out. In overview mode StatusComboBox must hold an
    ''' AppGlobals.ComboItem.
    ''' </summary>
    Private Sub LoadSearchGrid()
        Try
            Dim strText As String = ""
            'dbA As DBDaten
            Dim dbA As New DBDaten(AppGlobals.FDB)
            ' UND prefixes every appended condition. It starts as the text for key 541403 and is
            ' swapped for the key 541524 connector once the query already holds its filter
            ' keyword.
            Dim UND As String = ResourceStrings.LookupString(541403)
            ' The flag is read once here and picks between the extended branch, which adds the
            ' Bearbeiter, istDatum and VH columns, and the plain query in the Else branch.
            Dim blnOverView As Boolean = OverViewProcess
            Dim strSQL As String

            If blnOverView Then
                ' A nonzero status value narrows the base query by appending that value, so a
                ' value of 3 yields the key 542735 text followed by "3". A zero value uses the
                ' unfiltered key 542802 query instead.
                If CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 0 Then
                    strSQL = ResourceStrings.LookupString(542735) & CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
                Else
                    strSQL = ResourceStrings.LookupString(542802)
                End If

                If ShowAllCheckBox.Checked Then
                    ' The keyword test works on the upper-cased query, so it finds the keyword
                    ' whatever its case in the stored text.
                    If strSQL.ToUpper.Contains(ResourceStrings.LookupString(383199)) Then '"WHERE"
                        UND = ResourceStrings.LookupString(541524)     '" AND "
                    End If

                    strSQL = strSQL & UND & ResourceStrings.LookupString(543188)
                End If

                ' The check runs again because the ShowAll condition may have just introduced the
                ' keyword. This time it lower-cases the query and compares it against a separate
                ' key.
                If strSQL.ToLower.Contains(ResourceStrings.LookupString(541546)) Then '"where"
                    UND = ResourceStrings.LookupString(541524)    '" AND "
                End If

                ' Index 1 and index 2 each append one extra condition. Index 0 or any other index
                ' leaves the query unchanged.
                Select Case SelectionComboBox.SelectedIndex
                    Case 1
                        strSQL = strSQL & UND & ResourceStrings.LookupString(541535)
                    Case 2
                        strSQL = strSQL & UND & ResourceStrings.LookupString(540832)
                End Select
                ' HoleDaten fills dbA.Tabelle, and the loops below add computed columns to that
                ' same table before it is bound.
                dbA.HoleDaten(strSQL, True, False)

                ' Erstellende ergänzen
                dbA.Tabelle.Columns.Add(ResourceStrings.LookupString(135770))      ' "Bearbeiter"
                ' The lookup table is fetched once, and each row is then matched in memory with
                ' DataTable.Select instead of issuing one query per row.
                Dim dbBe As New DBDaten(AppGlobals.FDB)
                dbBe.HoleDaten(ResourceStrings.LookupString(142617), True, False)
                For Each z As DataRow In dbA.Tabelle.Rows
                    ' The cell is seeded with an empty string first, so a DBNull id or a failed
                    ' match shows as blank rather than DBNull.
                    z.Item(ResourceStrings.LookupString(135770)) = ""
                    If z.Item(ResourceStrings.LookupString(135765)) Is DBNull.Value Then     '"AuditorenID"
                    Else
                        ' The filter is the key 273696 prefix concatenated with the row's id as
                        ' text, so an id of 17 filters on that prefix followed by "17".
                        Dim foundRows As DataRow() = dbBe.Tabelle.Select(ResourceStrings.LookupString(273696) & z.Item(ResourceStrings.LookupString(135765)).ToString)
                        ' A name is written only when exactly one row matches. Zero matches or
                        ' several matches leave the cell empty.
                        If foundRows.Count = 1 Then
                            ' The matched id goes through ToString and CInt, so a non-numeric
                            ' value throws and ends the whole load in the handler.
                            z.Item(ResourceStrings.LookupString(135770)) = DatabaseMaintenance.FormatPersonName(CInt(foundRows(0).Item(ResourceStrings.LookupString(102503)).ToString), True)
                        End If
                    End If

                Next
                ' Istwert ergänzen
                dbA.Tabelle.Columns.Add(ResourceStrings.LookupString(12655))     '"istDatum"
                ' This is the same in-memory lookup pattern as the Bearbeiter column: one query,
                ' then one Select per row, keyed this time on the row's key 48163 value.
                dbBe = New DBDaten(AppGlobals.FDB)
                dbBe.HoleDaten(ResourceStrings.LookupString(53260), True, False)
                For Each z As DataRow In dbA.Tabelle.Rows
                    z.Item(ResourceStrings.LookupString(12655)) = ""
                    If z.Item(ResourceStrings.LookupString(48163)) Is DBNull.Value Then     '"Best"
                    Else
                        Dim foundRows As DataRow() = dbBe.Tabelle.Select(ResourceStrings.LookupString(543172) & z.Item(ResourceStrings.LookupString(48163)).ToString)
                        If foundRows.Count = 1 Then
                            ' The matched value is stored as a string, so the istDatum column
                            ' holds text rather than a typed date.
                            z.Item(ResourceStrings.LookupString(12655)) = foundRows(0).Item(ResourceStrings.LookupString(12669)).ToString
                        End If
                    End If
                Next
                ' vh ergänzen
                dbA.Tabelle.Columns.Add(ResourceStrings.LookupString(53167))      '"VH"
                ' Unlike the two columns above, the VH step runs one query per row with a non-null
                ' area id, reusing this single DBDaten object each time.
                dbBe = New DBDaten(AppGlobals.FDB)
                Dim ListforDel As New List(Of DataRow)

                For Each z As DataRow In dbA.Tabelle.Rows

                    If z.Item(ResourceStrings.LookupString(1777)) Is DBNull.Value Then      '"BereichID"
                        z.Item(ResourceStrings.LookupString(53167)) = ""
                    Else
                        ' Excluded rows still get their VH text filled in. They are only collected
                        ' here and removed after the loop ends.
                        If DatabaseUpdater._excludedIds.Contains(CInt(z.Item(ResourceStrings.LookupString(1777)).ToString)) Then
                            ListforDel.Add(z)
                        End If
                        ' The lookup is expected to return at least one row. An empty result makes
                        ' Rows(0) throw, and the exception goes to the handler before the grid is
                        ' rebound.
                        dbBe.HoleDaten(ResourceStrings.LookupString(171073) & z.Item(ResourceStrings.LookupString(1777)).ToString, True, False)
                        z.Item(ResourceStrings.LookupString(53167)) = dbBe.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783))       '"bezeichnung"

                        ' For ids listed in _primaryIds, the looked-up suffix is appended, so a
                        ' description "X" becomes "X" followed by the key 78636 text.
                        If DatabaseUpdater._primaryIds.Contains(CInt(z.Item(ResourceStrings.LookupString(1777)).ToString)) Then
                            z.Item(ResourceStrings.LookupString(53167)) = z.Item(ResourceStrings.LookupString(53167)).ToString & ResourceStrings.LookupString(78636)        '" -> ins 2. Level"
                        End If
                    End If
                Next
                ' Deletion is deferred to this second loop because deleting rows inside the For
                ' Each over Rows could change the collection being enumerated.
                For Each r As DataRow In ListforDel
                    ' Delete marks each row as deleted. The table's default view, which feeds the
                    ' bound grid, then leaves those rows out.
                    dbA.Tabelle.Rows(dbA.Tabelle.Rows.IndexOf(r)).Delete()
                Next
                ' The save button is set up only when the form is not listing for forms. In that
                ' case its existing visibility and caption are left untouched.
                If Not listForForms Then
                    SaveButton.Visible = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    ' The alternate caption needs both the panel to be visible and the extended
                    ' box to be checked.
                    If ExtendedOptionsPanel.Visible And ExtendedCheckBox.Checked Then
                        SaveButton.Text = ResourceStrings.LookupString(543239)
                    End If
                    ' Mehrerewaehlen decides whether several grid rows may be selected at once.
                    If Not Mehrerewaehlen Then
                        PagesGrid.MultiSelect = False
                    Else
                        PagesGrid.MultiSelect = True
                    End If
                End If

            Else
                'alt
                strSQL = ResourceStrings.LookupString(543027) & 1
                ' The non-overview query is the key 543027 text with "1" appended, followed by the
                ' key 542742 text.
                strSQL = strSQL & ResourceStrings.LookupString(542742)
                ' The same two selection conditions as the overview branch can be appended here,
                ' joined with the initial UND.
                Select Case SelectionComboBox.SelectedIndex
                    Case 1
                        strSQL = strSQL & UND & ResourceStrings.LookupString(541535)
                    Case 2
                        strSQL = strSQL & UND & ResourceStrings.LookupString(540832)
                    Case Else
                        If strSQL.ToLower.Contains(ResourceStrings.LookupString(541546)) Then '"where"
                            UND = ResourceStrings.LookupString(541524)    '" AND "
                        End If
                End Select
                dbA.HoleDaten(strSQL, True, False)
            End If
            ' Binding must come first: the column lookups by name below need the columns that the
            ' bound table generates.
            PagesGrid.DataSource = dbA.Tabelle
            CopyColumnToRowTags(0)
            HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(53036)).Visible = True      '"CodeGBU"
                ' FillWeight values are relative to one another when the grid sizes columns by
                ' fill, so 56 against 20 gives the code column roughly 56/76 of the width the two
                ' share.
                .Columns(ResourceStrings.LookupString(53036)).HeaderText = ResourceStrings.LookupString(15947)      'Code
                .Columns(ResourceStrings.LookupString(53036)).FillWeight = 56   'Tätigkeit
                .Columns(ResourceStrings.LookupString(81760)).Visible = True     '"Bezeichnung"
                .Columns(ResourceStrings.LookupString(81760)).HeaderText = ResourceStrings.LookupString(33352)      'BezeichnungTätigkeit
                .Columns(ResourceStrings.LookupString(81760)).FillWeight = 20

                ' The checkbox column is bound through DataPropertyName. TrueValue and FalseValue
                ' set which cell contents display as checked or unchecked.
                Dim cbc As System.Windows.Forms.DataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn    'Checkbox wiederfinden
                cbc.TrueValue = ResourceStrings.LookupString(23764)     'True
                cbc.FalseValue = ResourceStrings.LookupString(29313)   'False
                cbc.DataPropertyName = ResourceStrings.LookupString(81055)     'LO
                cbc.Name = ResourceStrings.LookupString(263522)    'CheckBoxColumn1
                cbc.HeaderText = ResourceStrings.LookupString(542982)
                cbc.Tag = ResourceStrings.LookupString(52099)     'LO
                cbc.Width = 10
                cbc.Visible = True
                ' Programmatic sort mode stops a header click from sorting this column
                ' automatically.
                cbc.SortMode = DataGridViewColumnSortMode.Programmatic
                ' Insert at index 8 requires the collection to already hold at least eight
                ' columns, otherwise it throws and the load ends in the handler.
                .Columns.Insert(8, cbc)
                .Columns(8).FillWeight = 13

                ' The second checkbox column is added only for selection index 0, and it sits
                ' directly after the first one at index 9.
                If SelectionComboBox.SelectedIndex = 0 Then           'Datenänderungsübersicht
                    Dim cbcx As New DataGridViewCheckBoxColumn
                    cbcx.TrueValue = ResourceStrings.LookupString(23764)     'True
                    cbcx.FalseValue = ResourceStrings.LookupString(29313)   'False
                    cbcx.DataPropertyName = ResourceStrings.LookupString(264464)      'Info
                    cbcx.Name = ResourceStrings.LookupString(543094)      'CheckBoxColumn2
                    cbcx.HeaderText = ResourceStrings.LookupString(264567)      'INfo
                    cbcx.Tag = ResourceStrings.LookupString(52099)     'LO
                    cbcx.Width = 10
                    cbcx.Visible = True
                    cbcx.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
                    .Columns.Insert(9, cbcx)
                    .Columns(9).FillWeight = 13
                End If

                ' The status-specific columns are configured only while StatusComboBox is visible.
                ' A value of 0 shows one area column, 3 shows two extra columns, and any other
                ' value adds none.
                If StatusComboBox.Visible Then
                    If CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then               'nach OrgGr auslesen
                        .Columns(ResourceStrings.LookupString(551740)).Visible = True     'Bereich
                        .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                        ' DisplayIndex changes only where the column appears on screen, not its
                        ' position in the Columns collection.
                        .Columns(ResourceStrings.LookupString(551740)).DisplayIndex = 17
                        .Columns(ResourceStrings.LookupString(551740)).FillWeight = 12

                    ElseIf CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                        .Columns(ResourceStrings.LookupString(14400)).Visible = True      '"Bereich3"
                        .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                        .Columns(ResourceStrings.LookupString(14400)).FillWeight = 25
                        .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)

                        .Columns(ResourceStrings.LookupString(14774)).Visible = True     '"MACH"
                        .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                        .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                        .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)

                    End If
                End If

                ' The VH column is shown only in overview mode when ShowAll is unchecked.
                If OverViewProcess And Not ShowAllCheckBox.Checked Then
                    .Columns(ResourceStrings.LookupString(53167)).Visible = True     '"VH"
                    .Columns(ResourceStrings.LookupString(53167)).FillWeight = 35     'VH
                    .Columns(ResourceStrings.LookupString(53167)).HeaderText = ResourceStrings.LookupString(157162)      'Herkunftsbesch.

                End If
            End With
        Catch ex As Exception
            ' Any exception in the load, including a failed cast of StatusComboBox.SelectedItem,
            ' ends up here. PagesGrid then keeps whatever was bound before the throw.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the category list for the selected area value. StatusComboBox.SelectedItem must be a
    ''' ComboItem, or the load ends in the error handler.
    ''' </summary>
    Private Sub LoadCategoryGrid()

        Try
            Dim strSQL As String = ""
            'dbU As DBDaten
            Dim dbU As New DBDaten(AppGlobals.FDB)
            'NurAktuelle As Boolean
            Dim NurAktuelle As Boolean = (CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 0)
            If NurAktuelle Then
                ' The status value is appended straight after the key 543097 text, so a value of 5
                ' queries that text followed by "5".
                dbU.HoleDaten(ResourceStrings.LookupString(543097) & CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value), True, False)
            Else
                strSQL = ResourceStrings.LookupString(543051)
                dbU.HoleDaten(strSQL, True, False)
            End If
            ' The same order applies as in the other loaders: bind, tag the rows, hide all
            ' columns, then show the four base columns.
            PagesGrid.DataSource = dbU.Tabelle
            CopyColumnToRowTags(0)
            HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(369722)).Visible = True      'MA
                .Columns(ResourceStrings.LookupString(369722)).HeaderText = ResourceStrings.LookupString(16170)

                .Columns(ResourceStrings.LookupString(365945)).Visible = True     'DatEins
                .Columns(ResourceStrings.LookupString(365945)).HeaderText = ResourceStrings.LookupString(544461)

                .Columns(ResourceStrings.LookupString(365694)).Visible = True     'VeranstaltNummer
                .Columns(ResourceStrings.LookupString(365694)).HeaderText = ResourceStrings.LookupString(43063)

                .Columns(ResourceStrings.LookupString(369711)).Visible = True      'Thema
                .Columns(ResourceStrings.LookupString(369711)).HeaderText = ResourceStrings.LookupString(59804)

                ' Fill weights depend on the status value. Value 0 gives 30, 30, 10, 20 and 10 for
                ' the area column. Value 3 gives 40, 30, 12, 25, 17 and 13. Any other value gives
                ' 35, 35, 10 and 20.
                If CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then        'Bereich
                    .Columns(ResourceStrings.LookupString(551740)).Visible = True       '"Bereich"
                    .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)

                    .Columns(ResourceStrings.LookupString(369722)).FillWeight = 30      'MA
                    .Columns(ResourceStrings.LookupString(365945)).FillWeight = 30      'DatEins
                    .Columns(ResourceStrings.LookupString(365694)).FillWeight = 10      'VeranstaltNummer
                    .Columns(ResourceStrings.LookupString(369711)).FillWeight = 20       'Thema
                    .Columns(ResourceStrings.LookupString(551740)).FillWeight = 10      'OrgEinheit

                ElseIf CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then    'MACH
                    .Columns(ResourceStrings.LookupString(369722)).FillWeight = 40      'MA
                    .Columns(ResourceStrings.LookupString(365945)).FillWeight = 30      'DatEins
                    .Columns(ResourceStrings.LookupString(365694)).FillWeight = 12      'VeranstaltNummer
                    .Columns(ResourceStrings.LookupString(369711)).FillWeight = 25      'Thema

                    .Columns(ResourceStrings.LookupString(14400)).Visible = True      '"Bereich3"
                    .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)       'Bereich 3
                    .Columns(ResourceStrings.LookupString(14400)).FillWeight = 17
                    .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)      'Wert 3. Ebene nach 2. Ebene

                    .Columns(ResourceStrings.LookupString(14774)).Visible = True     '"MACH"
                    .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                    .Columns(ResourceStrings.LookupString(14774)).FillWeight = 13
                    .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)       ' Maschinen, welche die Unterweisung erhalten sollen

                Else              'VH
                    .Columns(ResourceStrings.LookupString(369722)).FillWeight = 35      'MA
                    .Columns(ResourceStrings.LookupString(365945)).FillWeight = 35      'DatEins
                    .Columns(ResourceStrings.LookupString(365694)).FillWeight = 10      'VeranstaltNummer
                    .Columns(ResourceStrings.LookupString(369711)).FillWeight = 20      'Thema

                End If

            End With
        Catch ex As Exception
            ' A missing or non-ComboItem selection makes the cast or the Value read fail, and the
            ' load ends here.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Loads rows for one person when intPersID is nonzero, otherwise a status-filtered list. It
    ''' then shows a description and a date column, plus a further column on the AMV examination
    ''' tab.
    ''' </summary>
    Private Sub LoadPersonGrid2()

        Try
            Dim strSQL As String = ""
            'dbU As DBDaten
            Dim dbU As New DBDaten(AppGlobals.FDB)
            'AMV As Boolean
            If intPersID <> 0 Then
                ' In the person branch, a query runs only when Tabname equals one of two looked-up
                ' names. Otherwise strSQLAMV stays empty and dbU is never filled by HoleDaten.
                Dim strSQLAMV As String = ""
                Dim bez1 As String
                ' The trailing clause bez1 depends on the tab currently recorded in
                ' PrintHelpers.CurrentTab.
                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                    bez1 = ResourceStrings.LookupString(544309)
                Else
                    bez1 = ResourceStrings.LookupString(544298)
                End If

                If String.Equals(Tabname, ResourceStrings.LookupString(162720)) Then         '"tblAMVU"
                    ' The query joins the prefix, the person id, a middle part, "1" and bez1, so
                    ' person 42 gives key 544270 text, "42", key 544655 text, "1", bez1.
                    strSQLAMV = ResourceStrings.LookupString(544270) & intPersID & ResourceStrings.LookupString(544655) & 1 & bez1
                End If

                ' This check is independent of the one above. If both names matched, this query
                ' would overwrite the first.
                If String.Equals(Tabname, ResourceStrings.LookupString(106476)) Then          '"tblaueum"
                    strSQLAMV = ResourceStrings.LookupString(544763) & intPersID & ResourceStrings.LookupString(544655) & 1 & bez1
                End If

                If strSQLAMV <> "" Then
                    dbU.HoleDaten(strSQLAMV, True, False)
                End If

            Else 'Standard
                Dim bez1 As String
                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                    bez1 = ResourceStrings.LookupString(544627)
                Else
                    bez1 = ResourceStrings.LookupString(544602)
                End If
                ' The standard branch reads the status value without a Nothing check. An empty
                ' selection therefore throws here, and the load ends in the handler before the
                ' grid is bound.
                If CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 0 Then
                    dbU.HoleDaten(ResourceStrings.LookupString(543904) & CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) & bez1, True, False)

                Else
                    ' For status 0, part of bez1 is replaced, swapping the key 543999 text for the
                    ' key 541546 text, before bez1 is appended to the key 543995 query.
                    bez1 = bez1.Replace(ResourceStrings.LookupString(543999), ResourceStrings.LookupString(541546))
                    strSQL = ResourceStrings.LookupString(543995) & bez1
                    dbU.HoleDaten(strSQL, True, False)
                End If
            End If
            ' The table is bound before the columns are touched, because those columns come from
            ' the bound table.
            PagesGrid.DataSource = dbU.Tabelle
            CopyColumnToRowTags(0)
            HideAllColumns()
            With PagesGrid
                .Columns(ResourceStrings.LookupString(12633)).Visible = True    'Bezeichnung
                .Columns(ResourceStrings.LookupString(12633)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(12633)).FillWeight = 60
                ' The extra column is shown only when the current tab is the AMV examination tab.
                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                    .Columns(ResourceStrings.LookupString(34072)).Visible = True
                    .Columns(ResourceStrings.LookupString(34072)).HeaderText = ResourceStrings.LookupString(105079)
                    .Columns(ResourceStrings.LookupString(34072)).FillWeight = 20
                End If
                .Columns(ResourceStrings.LookupString(75749)).Visible = True    '"Datum"
                .Columns(ResourceStrings.LookupString(75749)).HeaderText = ResourceStrings.LookupString(543843)
                .Columns(ResourceStrings.LookupString(75749)).FillWeight = 20
                ' Leaving here skips only the status-dependent columns. This guard can be reached
                ' with no selection only through the person branch, since the standard branch
                ' already read the value.
                If StatusComboBox.SelectedItem Is Nothing Then Exit Sub
                ' Value 0 shows the area column. Value 3 shows two columns with tooltips. Any
                ' other value adds nothing.
                If CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    .Columns(ResourceStrings.LookupString(551740)).Visible = True  '"Bereich"
                    .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                    .Columns(ResourceStrings.LookupString(551740)).FillWeight = 12
                ElseIf CInt(DirectCast(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                    .Columns(ResourceStrings.LookupString(14400)).Visible = True     '"Bereich3"
                    .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(543826)
                    .Columns(ResourceStrings.LookupString(14400)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                    .Columns(ResourceStrings.LookupString(14774)).Visible = True  '"MACH"
                    .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(543814)
                    .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                    .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                End If
            End With
        Catch ex As Exception
            ' Any failure in the queries or the column setup is passed to the shared error
            ' handler.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Loads entries that carry two dates, derives a status text from those dates and today's date,
    ''' filters the rows already bound to the grid, and then lays out columns for overview or
    ''' non-overview mode.
    ''' </summary>
    Private Sub LoadOverviewGrid2()

        Try
            Dim strSQL As String = ""
            ' test starts at 2 and is handed to GetLinkedText for each row. Its value after that
            ' call is what the Text column stores.
            Dim test As Integer = 2
            ' The list branch runs when either OverViewProcess or listForForms is set.
            Dim blnListe As Boolean = OverViewProcess Or Me.listForForms
            If blnListe Then

                Dim dbRVA As New DBDaten(AppGlobals.FDB)
                dbRVA.HoleDaten(ResourceStrings.LookupString(505153), True, False)
                ' Three computed columns are added to the loaded table and filled per row below.
                dbRVA.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))      '"VA"
                dbRVA.Tabelle.Columns.Add(ResourceStrings.LookupString(543821))      '"Text"
                dbRVA.Tabelle.Columns.Add(ResourceStrings.LookupString(49628))     '"Status"
                For Each rvrow As DataRow In dbRVA.Tabelle.Rows
                    ' The row's ParentId is converted with CInt, so a DBNull or non-numeric value
                    ' throws into the handler.
                    Dim st As String = DatabaseMaintenance.GetLinkedText(CInt(rvrow.Item(ResourceStrings.LookupString(78626)).ToString), test)      'ParentId
                    rvrow.Item(ResourceStrings.LookupString(136186)) = st    'VA
                    rvrow.Item(ResourceStrings.LookupString(543821)) = test.ToString
                    ' A status is set only when both date cells are non-null. Otherwise the Status
                    ' cell stays DBNull, and its text is empty in the filter below.
                    If rvrow.Item(ResourceStrings.LookupString(33897)) Is DBNull.Value Then
                    Else
                        If rvrow.Item(ResourceStrings.LookupString(33862)) Is DBNull.Value Then
                        Else
                            ' When the first date is later than the second, a message box appears
                            ' for that row and the status becomes the key 507774 text. With
                            ' several such rows, one message appears per row.
                            If CDate(rvrow.Item(ResourceStrings.LookupString(33897))) > CDate(rvrow.Item(ResourceStrings.LookupString(33862))) Then
                                MsgBox(ResourceStrings.LookupString(544180))
                                rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(507774)
                            Else

                                ' Take the first date as day 5 and the second as day 20. Today on
                                ' day 3 gives key 556376, day 10 gives key 556368, and day 25
                                ' gives key 556352.
                                If Today() >= CDate(rvrow.Item(ResourceStrings.LookupString(33897))) Then
                                    If Today() > CDate(rvrow.Item(ResourceStrings.LookupString(33862))) Then
                                        rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(556352)
                                    Else
                                        rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(556368)
                                    End If
                                Else
                                    rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(556376)
                                End If
                            End If
                        End If
                    End If
                Next

                PagesGrid.DataSource = dbRVA.Tabelle
            Else
                ' The non-list branch uses a different query and fills VA with an empty string and
                ' Text with "2" for every row. The Text-based removal and suffix passes below
                ' therefore leave these rows alone.
                Dim dbRVA As New DBDaten(AppGlobals.FDB)
                strSQL = ResourceStrings.LookupString(544134)
                dbRVA.HoleDaten(strSQL, True, False)
                dbRVA.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))      '"VA"
                dbRVA.Tabelle.Columns.Add(ResourceStrings.LookupString(543821))     '"Text"
                dbRVA.Tabelle.Columns.Add(ResourceStrings.LookupString(49628))     '"Status"

                For Each rvrow As DataRow In dbRVA.Tabelle.Rows
                    rvrow.Item(ResourceStrings.LookupString(136186)) = ""
                    rvrow.Item(ResourceStrings.LookupString(543821)) = 2.ToString
                    If rvrow.Item(ResourceStrings.LookupString(33897)) Is DBNull.Value Then
                    Else
                        If rvrow.Item(ResourceStrings.LookupString(33862)) Is DBNull.Value Then
                        Else
                            ' The date-status rules here are identical to those in the list branch
                            ' above.
                            If CDate(rvrow.Item(ResourceStrings.LookupString(33897))) > CDate(rvrow.Item(ResourceStrings.LookupString(33862))) Then
                                MsgBox(ResourceStrings.LookupString(544180))
                                rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(507774)
                            Else

                                If Today() >= CDate(rvrow.Item(ResourceStrings.LookupString(33897))) Then
                                    If Today() > CDate(rvrow.Item(ResourceStrings.LookupString(33862))) Then
                                        rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(556352)
                                    Else
                                        rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(556368)
                                    End If
                                Else
                                    rvrow.Item(ResourceStrings.LookupString(49628)) = ResourceStrings.LookupString(556376)
                                End If
                            End If
                        End If
                    End If
                Next

                PagesGrid.DataSource = dbRVA.Tabelle

            End If

            ' Rows are collected across three passes and removed only at the end, so no row
            ' indexes shift while the passes are still walking the grid.
            Dim ListForDel As New List(Of DataGridViewRow)
            For i = 0 To PagesGrid.Rows.Count - 1
                ' Cell 0 is parsed with CInt. A row whose id is in _excludedIds is marked for
                ' removal.
                If DatabaseUpdater._excludedIds.Contains(CInt(PagesGrid.Rows(i).Cells(0).Value.ToString)) Then         'Level3ID
                    ListForDel.Add(PagesGrid.Rows(i))
                End If
            Next

            For i = 0 To PagesGrid.Rows.Count - 1
                ' A Text value of 0 marks the row for removal. The Contains check stops the same
                ' row from being added twice.
                If CInt(PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(543821)).Value.ToString) = 0 Then

                    If Not (ListForDel.Contains(PagesGrid.Rows(i))) Then
                        ListForDel.Add(PagesGrid.Rows(i))
                    End If
                End If
                ' A Text value of 1 appends the looked-up suffix to the VA cell text.
                If CInt(PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(543821)).Value.ToString) = 1 Then
                    PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(136186)).Value = PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(136186)).Value.ToString & ResourceStrings.LookupString(78636)        '" -> ins 2. Level"

                End If
            Next
            For i = 0 To PagesGrid.Rows.Count - 1
                ' When any status other than index 0 is selected, a row is dropped if its Status
                ' text differs from the selected item's text or if column 16 holds DBNull.
                If StatusComboBox.SelectedIndex <> 0 _
                      And (PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(49628)).Value.ToString <> StatusComboBox.SelectedItem.ToString OrElse PagesGrid.Rows(i).Cells(16).Value Is System.DBNull.Value) Then

                    If Not (ListForDel.Contains(PagesGrid.Rows(i))) Then
                        ListForDel.Add(PagesGrid.Rows(i))
                    End If
                End If
            Next
            ' Each collected row is removed from the grid individually after all three passes have
            ' finished.
            For Each r As DataGridViewRow In ListForDel
                PagesGrid.Rows.Remove(r)
            Next

            ' Row tags are copied and columns hidden only after removal, so these steps act on the
            ' remaining rows alone.
            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid

                ' Both modes show the same columns. Overview mode adds the VA column with its own
                ' header and uses smaller weights (25 and 11) than the other mode (38 and 12).
                If OverViewProcess Then
                    ' The Status column appears only for selection index 0. For any other index,
                    ' every remaining row already matches the selected status.
                    If StatusComboBox.SelectedIndex = 0 Then
                        .Columns(ResourceStrings.LookupString(49628)).Visible = True    '"Status"
                    End If
                    .Columns(ResourceStrings.LookupString(49628)).FillWeight = 11    'Status
                    .Columns(ResourceStrings.LookupString(49628)).HeaderText = ResourceStrings.LookupString(16143)
                    .Columns(ResourceStrings.LookupString(43860)).Visible = True    '"GfbBezeichnung"
                    .Columns(ResourceStrings.LookupString(43860)).FillWeight = 25    'Gefährdung
                    .Columns(ResourceStrings.LookupString(43173)).Visible = True
                    .Columns(ResourceStrings.LookupString(43173)).HeaderText = ResourceStrings.LookupString(64360)
                    .Columns(ResourceStrings.LookupString(43173)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(136186)).Visible = True     '"VA"
                    .Columns(ResourceStrings.LookupString(136186)).FillWeight = 25
                    .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)     'Herkunftsbesch.


                    .Columns(ResourceStrings.LookupString(33897)).Visible = True
                    .Columns(ResourceStrings.LookupString(33862)).Visible = True

                    .Columns(ResourceStrings.LookupString(33897)).FillWeight = 11
                    .Columns(ResourceStrings.LookupString(33862)).FillWeight = 11

                    .Columns(ResourceStrings.LookupString(33862)).HeaderText = ResourceStrings.LookupString(33713)     'gültig ab
                    .Columns(ResourceStrings.LookupString(33897)).HeaderText = ResourceStrings.LookupString(486180)     'gültig bis

                    ' Setting ValueType to DateTime treats these cells as dates for formatting and
                    ' parsing.
                    .Columns(ResourceStrings.LookupString(33862)).ValueType = GetType(DateTime)
                    .Columns(ResourceStrings.LookupString(33897)).ValueType = GetType(DateTime)

                Else

                    ' Without overview mode there is no VA column, so the width is shared among
                    ' Status, the two text columns and the two dates.
                    If StatusComboBox.SelectedIndex = 0 Then
                        .Columns(ResourceStrings.LookupString(49628)).Visible = True
                    End If
                    .Columns(ResourceStrings.LookupString(49628)).FillWeight = 11
                    .Columns(ResourceStrings.LookupString(49628)).HeaderText = ResourceStrings.LookupString(16143)

                    .Columns(ResourceStrings.LookupString(43860)).Visible = True    '"GfbBezeichnung"
                    .Columns(ResourceStrings.LookupString(43860)).HeaderText = ResourceStrings.LookupString(43860)
                    .Columns(ResourceStrings.LookupString(43860)).FillWeight = 38       'Gefahr
                    .Columns(ResourceStrings.LookupString(43173)).Visible = True
                    .Columns(ResourceStrings.LookupString(43173)).HeaderText = ResourceStrings.LookupString(64360)
                    .Columns(ResourceStrings.LookupString(43173)).FillWeight = 38

                    .Columns(ResourceStrings.LookupString(33897)).Visible = True
                    .Columns(ResourceStrings.LookupString(33862)).Visible = True

                    .Columns(ResourceStrings.LookupString(33897)).FillWeight = 12
                    .Columns(ResourceStrings.LookupString(33862)).FillWeight = 12

                    .Columns(ResourceStrings.LookupString(33862)).HeaderText = ResourceStrings.LookupString(33713)     'gültig ab
                    .Columns(ResourceStrings.LookupString(33897)).HeaderText = ResourceStrings.LookupString(486180)     'gültig bis

                    .Columns(ResourceStrings.LookupString(33862)).ValueType = GetType(DateTime)
                    .Columns(ResourceStrings.LookupString(33897)).ValueType = GetType(DateTime)

                End If

            End With

        Catch ex As Exception
            ' Failures such as a non-numeric id in cell 0 or a DBNull Text value end the load
            ' here, possibly after the grid has already been rebound.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
