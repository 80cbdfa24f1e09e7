' Builds the measure tree in DataGrid for every module in LIAuswahl, with levels module, company,
' site, preparation and measure, from the DBDaten objects on FDB or SecondaryConnection.
' FillMeasureGrid first loads SettingsData, timeData, durationData and all measure rows into
' _dbBeginn, then walks each module's companies, sites and preparations, filtering _dbBeginn in
' memory for each preparation. When writeCommands is True, every row it adds also goes to
' QueueCommand, followed by one empty command at the end. A pass after the walk hides company and
' site rows that received no measure. It then sets column captions and widths, and expands the
' nodes that are still visible.
Imports C1.Win.C1FlexGrid

Partial Public Class BeginProcessForm
    Inherits Wegweiser.frmParGrand

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call, replacing all data rows and merged ranges;
    ''' writeCommands only adds the QueueCommand calls and does not change what appears in the grid.
    ''' </summary>
    Private Sub FillMeasureGrid(Optional writeCommands As Boolean = False)
        ' ===============================================
        ' Massnahmen füllen
        ' ===============================================

        Try
            ' _idMapping maps a site ID to its status for one module at a time; it is cleared
            ' again for each module further down, so companies and sites are always matched
            ' against the current module's sites only.
            _idMapping.Clear()
            ' moduleSites is reloaded for each module and kept, because site rows later read their
            ' UserData and command fields from its Tabelle.
            Dim moduleSites As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim measureSql As String = ""
            Dim preparationSql As String = ""

            Dim companyTable, subTable, preparationTable As DataTable
            ' Objects named edited* and conditionData query SecondaryConnection, the rest query
            ' FDB; each module's SoderA value decides which pair supplies its names, companies,
            ' sub rows and preparations.
            Dim companyMeasureData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim editedData As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim currentData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim editedPreparationData As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim currentPreparationData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim conditionData As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim measureRows() As DataRow
            Dim moduleName As String
            Dim found As Boolean
            Dim status As Integer
            Dim siteRows() As DataRow
            Dim timeData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim durationData As New lorreVel.DBDaten(AppGlobals.FDB)
            ' SortedDictionary enumerates in ascending key order, so measures under one
            ' preparation come out by sort key whatever order _dbBeginn returned them in; for keys
            ' 30, 10 and 20 the rows are emitted as 10, 20, 30.
            Dim sortedRows As New SortedDictionary(Of Integer, DataRow)
            Dim moduleCounter As Integer = 0
            Dim siteCounter As Integer = 0
            ' shownCompanies and shownSites collect the IDs that received at least one measure;
            ' the visibility pass after the walk hides every company or site row whose ID is
            ' missing here.
            Dim shownCompanies As New List(Of Integer)
            Dim shownSites As New List(Of Integer)
            Dim otherIds As New List(Of Integer)

            ' BeginUpdate suspends redrawing while thousands of cell changes are made; it is
            ' matched by EndUpdate after the layout work and again in the Catch, so the grid
            ' paints again even on failure.
            DataGrid.BeginUpdate()
            ' Setting Rows.Count to 1 keeps only the header row 0 and discards every data row of a
            ' previous fill.
            DataGrid.Rows.Count = 1
            ' Merged ranges are stored by row index, so ranges left over from a previous fill
            ' would merge cells of the new rows; they are cleared before any row is added.
            DataGrid.MergedRanges.Clear()
            ' SettingsData is loaded once here because each measure's detail row filters it to
            ' count matching entries for column 14.
            SettingsData.HoleDaten(ResourceStrings.LookupString(226961), True, False)
            ' timeData and durationData are lookup tables read by ID for columns 10 and 11 of the
            ' detail rows, so they must be loaded before the walk starts.
            timeData.HoleDaten(ResourceStrings.LookupString(142617), True, False)
            durationData.HoleDaten(ResourceStrings.LookupString(227045), True, False)
            ' Columns 0 to 5 carry the tree labels at increasing indentation (module, company,
            ' status marker, site, preparation, measure title); columns 6 to 15 hold the measure
            ' detail fields.
            DataGrid.Cols.Count = 16

            ' Filter is rebuilt alongside the two SQL strings from the same IDs and stays on the
            ' form after this method.
            Filter = ""
            measureSql = ResourceStrings.LookupString(227032)
            preparationSql = ResourceStrings.LookupString(226861)

            Dim companyId As Integer
            Dim gridRow As Row
            Dim moduleId As Integer
            Dim mergeRange As CellRange
            Dim rowId As Integer

            ' Each selected module's ID is appended to all three strings, each ID followed by the
            ' same separator text.
            For Each selection As KeyValuePair(Of Integer, Moddaten) In LIAuswahl
                measureSql &= selection.Value.ID & ResourceStrings.LookupString(19217)
                preparationSql &= selection.Value.ID & ResourceStrings.LookupString(19217)
                Filter &= selection.Value.ID & ResourceStrings.LookupString(19217)
            Next
            ' Substring drops the last character of the ID list built above; with IDs 4 and 9 and
            ' a one-character separator s, "4s9s" becomes "4s9" before the closing text is
            ' appended.
            measureSql = measureSql.Substring(0, measureSql.Length - 1)
            measureSql &= ResourceStrings.LookupString(54824)
            preparationSql = preparationSql.Substring(0, preparationSql.Length - 1)
            preparationSql &= ResourceStrings.LookupString(54824)
            Filter = Filter.Substring(0, Filter.Length - 1)

            ' A BedingungsString of five characters or fewer is ignored entirely; only longer ones
            ' extend the measure query.
            If BedingungsString.Length > 5 Then measureSql &= BedingungsString
            ' Both replacements run on the whole statement, so they also apply to text that came
            ' in through BedingungsString.
            measureSql = measureSql.Replace(ResourceStrings.LookupString(59723), ResourceStrings.LookupString(29325))
            measureSql = measureSql.Replace(ResourceStrings.LookupString(164545), ResourceStrings.LookupString(164553))

            ' One query fetches the measures of all selected modules; later each preparation
            ' filters this table with Select instead of querying the database again.
            _dbBeginn.HoleDaten(measureSql, True, False)
            ' The added column is the one the text lookups below write each measure's display text
            ' into, so title rows and commands can read it from the DataRow itself.
            _dbBeginn.Tabelle.Columns.Add(ResourceStrings.LookupString(13887))
            _attachmentData.HoleDaten(preparationSql, True, False)

            Dim measureText As String
            Dim sortKey As Integer
            Dim measureData As DataRow
            Dim measureCount, timeId, durationId As Integer
            Dim timeRows(), durationRows() As DataRow

            ' The dictionary key and Value.ID are used for different lookups: the key selects the
            ' module name, companies and command ID, while Value.ID selects the sites and filters
            ' the measure rows.
            For Each moduleEntry As KeyValuePair(Of Integer, Moddaten) In LIAuswahl
                moduleId = moduleEntry.Value.ID
                ' Resetting here means a site that belongs to an earlier module does not make a
                ' company of this module appear.
                _idMapping.Clear()

                ' Rows(0) is read without a check, so a module with no name row raises an
                ' exception and the Catch ends the whole fill.
                If moduleEntry.Value.SoderA = 0 Then
                    editedData.HoleDaten(ResourceStrings.LookupString(226928) & moduleEntry.Key, True, False)
                    moduleName = editedData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
                Else
                    currentData.HoleDaten(ResourceStrings.LookupString(226881) & moduleEntry.Key, True, False)
                    moduleName = currentData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
                End If

                gridRow = DataGrid.Rows.Add()
                gridRow.IsNode = True
                gridRow.AllowEditing = False
                gridRow.Height = RowHeight
                ' Module rows hold the KeyValuePair as UserData, unlike all deeper rows, which
                ' hold a DataRow; any code casting UserData to DataRow must skip module rows.
                gridRow.UserData = moduleEntry
                gridRow(0) = moduleName

                ' moduleCounter only advances when commands are written, giving each module a
                ' 1-based ordinal in the command output.
                If writeCommands Then
                    moduleCounter = moduleCounter + 1
                    QueueCommand(ResourceStrings.LookupString(227226) & moduleEntry.Key & ResourceStrings.LookupString(10201) & moduleCounter & ResourceStrings.LookupString(167896) & moduleName & ResourceStrings.LookupString(167876))
                End If

                ' The module label spans every column, so its text is not clipped by the narrow
                ' first column.
                mergeRange = DataGrid.GetCellRange(gridRow.Index, 0, gridRow.Index, DataGrid.Cols.Count - 1)
                mergeRange.Style = DataGrid.Styles(ResourceStrings.LookupString(164405))
                DataGrid.MergedRanges.Add(mergeRange)

                moduleSites.HoleDaten(ResourceStrings.LookupString(227292) & moduleEntry.Value.ID, True, False)
                ' A null status is stored as -1, which matches none of the four status styles
                ' applied to site rows, so such sites show column 2 unstyled; a repeated site ID
                ' makes Dictionary.Add throw.
                For Each siteRow As DataRow In moduleSites.Tabelle.Rows
                    If siteRow(ResourceStrings.LookupString(166390)) Is DBNull.Value Then
                        status = -1
                    Else
                        status = CInt(siteRow(ResourceStrings.LookupString(166390)).ToString)
                    End If
                    _idMapping.Add(CInt(siteRow(ResourceStrings.LookupString(166312)).ToString), status)
                Next

                ' Companies are fetched with the same query pair as the module name, chosen again
                ' by SoderA.
                If moduleEntry.Value.SoderA = 0 Then
                    editedData.HoleDaten(ResourceStrings.LookupString(227100) & moduleEntry.Key & ResourceStrings.LookupString(227156), True, False)
                    companyTable = editedData.Tabelle
                Else
                    currentData.HoleDaten(ResourceStrings.LookupString(227146) & moduleEntry.Key & ResourceStrings.LookupString(227156), True, False)
                    companyTable = currentData.Tabelle
                End If

                For Each companyRow As DataRow In companyTable.Rows

                    If moduleEntry.Value.SoderA = 0 Then
                        editedData.HoleDaten(ResourceStrings.LookupString(227100) & companyRow(ResourceStrings.LookupString(10198)).ToString & ResourceStrings.LookupString(226442), True, False)
                        subTable = editedData.Tabelle
                    Else
                        currentData.HoleDaten(ResourceStrings.LookupString(227146) & companyRow(ResourceStrings.LookupString(10198)).ToString & ResourceStrings.LookupString(226442), True, False)
                        subTable = currentData.Tabelle
                    End If

                    ' A company gets a row only if at least one of its sub rows has an ID present
                    ' in _idMapping; the scan stops at the first hit.
                    found = False
                    For Each subRow As DataRow In subTable.Rows
                        If _idMapping.ContainsKey(CInt(subRow(ResourceStrings.LookupString(10198)).ToString)) Then
                            found = True
                            Exit For
                        End If
                    Next

                    If found Then

                        ' Firma eintragen
                        gridRow = DataGrid.Rows.Add()
                        gridRow.IsNode = True
                        gridRow.Node.Collapsed = True
                        gridRow.Node.Level = 1
                        gridRow.AllowEditing = False
                        gridRow.Height = _gridHeight
                        gridRow.UserData = companyRow
                        companyId = CInt(companyRow(0).ToString)
                        gridRow(1) = companyRow(ResourceStrings.LookupString(13887))

                        mergeRange = DataGrid.GetCellRange(gridRow.Index, 1, gridRow.Index, DataGrid.Cols.Count - 1)
                        DataGrid.MergedRanges.Add(mergeRange)
                        ' The style applied here is what the visibility pass later looks for in
                        ' column 1 to recognize company rows, so changing it breaks the hiding of
                        ' empty companies.
                        mergeRange.Style = DataGrid.Styles(ResourceStrings.LookupString(164775))

                        If writeCommands Then
                            ' The same three command values sit one column further right in the
                            ' SoderA = 0 result than in the other, hence indices 3 to 5 versus 2
                            ' to 4.
                            If moduleEntry.Value.SoderA = 0 Then
                                QueueCommand(ResourceStrings.LookupString(226528) & companyId & ResourceStrings.LookupString(167896) & companyRow(1).ToString & ResourceStrings.LookupString(225553) & CInt(companyRow(3)) & ResourceStrings.LookupString(10201) & CInt(companyRow(4)) & ResourceStrings.LookupString(10201) & CInt(companyRow(5)) & ResourceStrings.LookupString(226423))
                            Else
                                QueueCommand(ResourceStrings.LookupString(226528) & companyId & ResourceStrings.LookupString(167896) & companyRow(1).ToString & ResourceStrings.LookupString(225553) & CInt(companyRow(2)) & ResourceStrings.LookupString(10201) & CInt(companyRow(3)) & ResourceStrings.LookupString(10201) & CInt(companyRow(4)) & ResourceStrings.LookupString(226423))
                            End If
                        End If

                        ' Only sub rows whose IDs are in _idMapping get a site row, but the
                        ' preparation lookup further down runs for every sub row.
                        For Each siteEntry As DataRow In subTable.Rows
                            If _idMapping.ContainsKey(CInt(siteEntry(ResourceStrings.LookupString(10198)).ToString)) Then

                                gridRow = DataGrid.Rows.Add()
                                gridRow.IsNode = True
                                gridRow.Node.Level = 2
                                gridRow.Node.Collapsed = True
                                gridRow.Height = _gridHeight

                                ' The site's moduleSites row is found by site ID and module ID;
                                ' siteRows(0) is read directly, so an empty result throws into the
                                ' Catch.
                                siteRows = moduleSites.Tabelle.Select(ResourceStrings.LookupString(166309) & siteEntry(ResourceStrings.LookupString(10198)).ToString & ResourceStrings.LookupString(226420) & moduleId)
                                gridRow.UserData = siteRows(0)
                                status = _idMapping(CInt(siteEntry(ResourceStrings.LookupString(10198)).ToString))

                                ' Statuses 0 to 3 each select a distinct style for column 2; any
                                ' other value, including the -1 stored for null, leaves the cell
                                ' unstyled.
                                If status = 1 Then DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(164118)))
                                If status = 2 Then DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(226405)))
                                If status = 3 Then DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(164143)))
                                If status = 0 Then DataGrid.SetCellStyle(gridRow.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(226409)))

                                gridRow(3) = siteEntry(ResourceStrings.LookupString(13887))

                                mergeRange = DataGrid.GetCellRange(gridRow.Index, 3, gridRow.Index, DataGrid.Cols.Count - 1)
                                DataGrid.MergedRanges.Add(mergeRange)
                                mergeRange.Style = DataGrid.Styles(ResourceStrings.LookupString(226394))

                                If writeCommands Then
                                    ' siteCounter is never reset between modules or companies, so
                                    ' it numbers sites consecutively across the whole fill.
                                    siteCounter = siteCounter + 1
                                    QueueCommand(ResourceStrings.LookupString(226369) & CInt(siteRows(0)(0)) & ResourceStrings.LookupString(10201) & siteCounter & ResourceStrings.LookupString(167896) & siteEntry(ResourceStrings.LookupString(13887)).ToString & ResourceStrings.LookupString(225553) & CInt(siteEntry(ResourceStrings.LookupString(226768))) & ResourceStrings.LookupString(167896) & CInt(siteRows(0)(1)) & ResourceStrings.LookupString(225553) & CInt(siteRows(0)(2)) & ResourceStrings.LookupString(10201) & status & ResourceStrings.LookupString(226423))
                                End If

                            End If

                            ' Preparations are read from the same source as the company and its
                            ' sub rows, again chosen by SoderA.
                            If moduleEntry.Value.SoderA = 0 Then
                                editedPreparationData.HoleDaten(ResourceStrings.LookupString(227100) & siteEntry(ResourceStrings.LookupString(10198)).ToString, True, False)
                                preparationTable = editedPreparationData.Tabelle
                            Else
                                currentPreparationData.HoleDaten(ResourceStrings.LookupString(227146) & siteEntry(ResourceStrings.LookupString(10198)).ToString, True, False)
                                preparationTable = currentPreparationData.Tabelle
                            End If

                            For Each preparationRow As DataRow In preparationTable.Rows

                                Dim preparationId As Integer = CInt(preparationRow(ResourceStrings.LookupString(10198)).ToString)

                                ' Measures for this preparation are filtered in memory from
                                ' _dbBeginn by preparation ID and module ID; the sort argument
                                ' does not decide the final order, which comes from sortedRows.
                                measureRows = _dbBeginn.Tabelle.Select(ResourceStrings.LookupString(226762) & preparationRow(ResourceStrings.LookupString(10198)).ToString & ResourceStrings.LookupString(226618) & moduleId, ResourceStrings.LookupString(226602))

                                ' Preparations without any measure get no row, which keeps empty
                                ' branches out of the tree.
                                If measureRows.Length > 0 Then

                                    gridRow = DataGrid.Rows.Add()
                                    gridRow.IsNode = True
                                    gridRow.Node.Expanded = False
                                    gridRow.Node.Level = 3

                                    gridRow.AllowEditing = False
                                    gridRow.Height = _gridHeight

                                    gridRow.UserData = preparationRow
                                    gridRow(4) = preparationRow(ResourceStrings.LookupString(13887))
                                    mergeRange = DataGrid.GetCellRange(gridRow.Index, 4, gridRow.Index, DataGrid.Cols.Count - 1)
                                    mergeRange.Style = DataGrid.Styles(ResourceStrings.LookupString(164709))
                                    DataGrid.MergedRanges.Add(mergeRange)

                                    ' As with companies, the command values shift one column left
                                    ' when SoderA is not 0.
                                    If writeCommands Then
                                        If moduleEntry.Value.SoderA = 0 Then
                                            QueueCommand(ResourceStrings.LookupString(226585) & CInt(preparationRow(0)) & ResourceStrings.LookupString(167896) & preparationRow(1).ToString & ResourceStrings.LookupString(225553) & CInt(preparationRow(3)) & ResourceStrings.LookupString(10201) & CInt(preparationRow(4)) & ResourceStrings.LookupString(10201) & CInt(preparationRow(5)) & ResourceStrings.LookupString(226423))
                                        Else
                                            QueueCommand(ResourceStrings.LookupString(226585) & CInt(preparationRow(0)) & ResourceStrings.LookupString(167896) & preparationRow(1).ToString & ResourceStrings.LookupString(225553) & CInt(preparationRow(2)) & ResourceStrings.LookupString(10201) & CInt(preparationRow(3)) & ResourceStrings.LookupString(10201) & CInt(preparationRow(4)) & ResourceStrings.LookupString(226423))
                                        End If
                                    End If

                                    ' This first pass only fixes each measure's text and sort key
                                    ' and notes which company and site are populated; grid rows
                                    ' are added in the second pass, once the order is known.
                                    measureText = ""
                                    sortedRows.Clear()
                                    For Each measureRow As DataRow In measureRows
                                        ' Companies are added once per measure without a duplicate
                                        ' check; the later test only calls Contains, so repeats do
                                        ' no harm.
                                        shownCompanies.Add(CInt(companyRow(0)))

                                        If Not shownSites.Contains(CInt(siteEntry(0))) Then shownSites.Add(CInt(siteEntry(0)))

                                        ' A flag of 0 takes the text and sort key from
                                        ' conditionData on SecondaryConnection and strips one
                                        ' fixed substring from it; any other flag takes them from
                                        ' currentPreparationData on FDB without stripping.
                                        If CInt(measureRow(ResourceStrings.LookupString(228004)).ToString) = 0 Then
                                            conditionData.HoleDaten(ResourceStrings.LookupString(228013) & measureRow(0).ToString, True, False)
                                            measureText = conditionData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
                                            measureText = measureText.Replace(ResourceStrings.LookupString(29612), "")
                                            measureRow(ResourceStrings.LookupString(13887)) = measureText
                                            sortKey = CInt(conditionData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(228094)).ToString)
                                        Else
                                            currentPreparationData.HoleDaten(ResourceStrings.LookupString(228078) & measureRow(0).ToString, True, False)
                                            measureText = currentPreparationData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
                                            measureRow(ResourceStrings.LookupString(13887)) = measureText
                                            sortKey = CInt(currentPreparationData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(228094)).ToString)
                                        End If

                                        ' A second measure with the same sort key makes
                                        ' SortedDictionary.Add throw.
                                        sortedRows.Add(sortKey, measureRow)
                                    Next

                                    ' Each measure produces two rows: a title row carrying the
                                    ' text in column 5, and an editable detail row carrying the
                                    ' fields in columns 6 to 15.
                                    For Each sortedEntry As KeyValuePair(Of Integer, DataRow) In sortedRows
                                        measureData = sortedEntry.Value

                                        gridRow = DataGrid.Rows.Add()
                                        gridRow.IsNode = False
                                        gridRow.Height = RowHeight

                                        gridRow.UserData = measureData

                                        ' The text is fetched again because measureText still
                                        ' holds the last row of the first pass; this refresh makes
                                        ' the command below use this measure's own text.
                                        If CInt(measureData(ResourceStrings.LookupString(228004)).ToString) = 0 Then
                                            conditionData.HoleDaten(ResourceStrings.LookupString(228013) & measureData(0).ToString, True, False)
                                            measureText = conditionData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
                                            measureText = measureText.Replace(ResourceStrings.LookupString(29612), "")
                                            measureData(ResourceStrings.LookupString(13887)) = measureText
                                        Else
                                            currentPreparationData.HoleDaten(ResourceStrings.LookupString(228078) & measureData(0).ToString, True, False)
                                            measureText = currentPreparationData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
                                            measureData(ResourceStrings.LookupString(13887)) = measureText
                                        End If

                                        gridRow(5) = measureData(ResourceStrings.LookupString(13887))

                                        ' Spalte 5
                                        mergeRange = DataGrid.GetCellRange(gridRow.Index, 5, gridRow.Index, DataGrid.Cols.Count - 1)
                                        mergeRange.Style = DataGrid.Styles(ResourceStrings.LookupString(164302))
                                        DataGrid.MergedRanges.Add(mergeRange)

                                        ' Zwei Zeilen mit unterschiedlciher Maske
                                        gridRow = DataGrid.Rows.Add()
                                        gridRow.IsNode = False
                                        For column As Integer = 0 To 5
                                            DataGrid.SetCellStyle(gridRow.Index,
                                                                  column,
                                                                  DataGrid.Styles(ResourceStrings.LookupString(227879)))
                                        Next

                                        ' Only PermissionLevel 2 makes detail rows editable; the
                                        ' loop after the walk also locks every row when the level
                                        ' is below 2.
                                        If PermissionLevel = 2 Then gridRow.AllowEditing = True
                                        gridRow.Height = RowHeight + 7
                                        gridRow.UserData = measureData
                                        ' Column 6 holds True for every detail row, but the column
                                        ' is set to width 0 and hidden further down.
                                        gridRow(6) = True
                                        DataGrid.SetCellStyle(gridRow.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(142630)))

                                        gridRow(10) = ""
                                        ' Column 10 shows two fields of the matching timeData row
                                        ' joined by a separator when a time ID is present;
                                        ' otherwise it falls back to a free value stored on the
                                        ' measure, or stays empty. timeRows(0) is read unchecked,
                                        ' so an unknown ID throws.
                                        If measureData(ResourceStrings.LookupString(166231)) IsNot DBNull.Value Then
                                            timeRows = timeData.Tabelle.Select(ResourceStrings.LookupString(227873) & measureData(ResourceStrings.LookupString(166231)).ToString)
                                            gridRow(10) = timeRows(0).Item(ResourceStrings.LookupString(12576)).ToString & ResourceStrings.LookupString(10201) & timeRows(0).Item(ResourceStrings.LookupString(12600)).ToString
                                        Else
                                            If measureData(ResourceStrings.LookupString(153059)) IsNot DBNull.Value Then
                                                gridRow(10) = measureData(ResourceStrings.LookupString(153059))
                                            End If
                                        End If
                                        DataGrid.SetCellStyle(gridRow.Index, 10, DataGrid.Styles(ResourceStrings.LookupString(153059)))

                                        ' Vorbereitung bis ausführung
                                        If measureData(ResourceStrings.LookupString(166214)) IsNot DBNull.Value Then
                                            durationRows = durationData.Tabelle.Select(ResourceStrings.LookupString(227863) & measureData(ResourceStrings.LookupString(166214)).ToString)
                                            gridRow(11) = durationRows(0).Item(ResourceStrings.LookupString(13887)).ToString
                                        Else
                                            If measureData(ResourceStrings.LookupString(167591)) IsNot DBNull.Value Then
                                                gridRow(11) = measureData(ResourceStrings.LookupString(227857))
                                            End If
                                        End If
                                        DataGrid.SetCellStyle(gridRow.Index, 11, DataGrid.Styles(ResourceStrings.LookupString(143231)))

                                        DataGrid.SetCellStyle(gridRow.Index, 12, DataGrid.Styles(ResourceStrings.LookupString(2076)))

                                        ' Column 12 is filled only with values longer than seven
                                        ' characters; a five-character value, for instance, leaves
                                        ' the cell unset.
                                        If measureData(ResourceStrings.LookupString(36853)) Is DBNull.Value Then
                                            gridRow(12) = Nothing
                                        Else
                                            If measureData(ResourceStrings.LookupString(36853)).ToString.Length > 7 Then
                                                gridRow(12) = measureData(ResourceStrings.LookupString(36853)).ToString
                                            End If
                                        End If

                                        ' A null value shows as an empty string; either way column
                                        ' 13 ends up with the same style.
                                        If measureData(ResourceStrings.LookupString(167561)) Is DBNull.Value Then
                                            gridRow(13) = ""
                                            DataGrid.SetCellStyle(gridRow.Index, 13, DataGrid.Styles(ResourceStrings.LookupString(227956)))
                                        Else
                                            gridRow(13) = measureData(ResourceStrings.LookupString(167561)).ToString
                                        End If
                                        DataGrid.SetCellStyle(gridRow.Index, 13, DataGrid.Styles(ResourceStrings.LookupString(227956)))

                                        ' _matchingRows is a class field, so once the fill ends it
                                        ' still holds the SettingsData matches of the last measure
                                        ' processed; the count of matches goes into column 14 and
                                        ' the command.
                                        _matchingRows = SettingsData.Tabelle.Select(ResourceStrings.LookupString(65194) & measureData(ResourceStrings.LookupString(166312)).ToString & ResourceStrings.LookupString(227961) & measureData(ResourceStrings.LookupString(227947)).ToString)

                                        gridRow(14) = _matchingRows.Length
                                        DataGrid.SetCellStyle(gridRow.Index, 14, DataGrid.Styles(ResourceStrings.LookupString(65165)))

                                        measureCount = _matchingRows.Length

                                        ' A null value in column 7 is shown as False, matching the
                                        ' False the command sends for it below.
                                        If measureData(ResourceStrings.LookupString(36754)) Is DBNull.Value Then
                                            gridRow(7) = False
                                        Else
                                            gridRow(7) = measureData(ResourceStrings.LookupString(36754))
                                        End If
                                        DataGrid.SetCellStyle(gridRow.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(36754)))

                                        ' DBNull.ToString yields an empty string, so a null value
                                        ' fails all four comparisons and only gets its style from
                                        ' the explicit null check; each listed value picks its own
                                        ' style for column 8.
                                        gridRow(8) = ""
                                        If measureData(ResourceStrings.LookupString(36761)) Is DBNull.Value Then DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(164148)))
                                        If String.Equals(measureData(ResourceStrings.LookupString(36761)).ToString, ResourceStrings.LookupString(164156)) Then DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(164148)))
                                        If String.Equals(measureData(ResourceStrings.LookupString(36761)).ToString, ResourceStrings.LookupString(164143)) Then DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(164138)))
                                        If String.Equals(measureData(ResourceStrings.LookupString(36761)).ToString, ResourceStrings.LookupString(164118)) Then DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(164127)))
                                        If String.Equals(measureData(ResourceStrings.LookupString(36761)).ToString, ResourceStrings.LookupString(164121)) Then DataGrid.SetCellStyle(gridRow.Index, 8, DataGrid.Styles(ResourceStrings.LookupString(164098)))

                                        If measureData(ResourceStrings.LookupString(36749)) Is DBNull.Value Then
                                            gridRow(9) = ""
                                        Else
                                            gridRow(9) = measureData(ResourceStrings.LookupString(36749))
                                        End If
                                        DataGrid.SetCellStyle(gridRow.Index, 9, DataGrid.Styles(ResourceStrings.LookupString(36749)))

                                        If measureData(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                                            gridRow(15) = ""
                                        Else
                                            gridRow(15) = measureData(ResourceStrings.LookupString(2688))
                                        End If
                                        DataGrid.SetCellStyle(gridRow.Index, 15, DataGrid.Styles(ResourceStrings.LookupString(164199)))

                                        ' timeId and durationId default to 0 for null so the
                                        ' command always carries an integer in those positions.
                                        If measureData(ResourceStrings.LookupString(166231)) Is DBNull.Value Then
                                            timeId = 0
                                        Else
                                            timeId = CInt(measureData(ResourceStrings.LookupString(166231)))
                                        End If

                                        If measureData(ResourceStrings.LookupString(227923)) Is DBNull.Value Then
                                            durationId = 0
                                        Else
                                            durationId = CInt(measureData(ResourceStrings.LookupString(227923)))
                                        End If

                                        If writeCommands Then
                                            ' The command packs the measure's IDs, its escaped
                                            ' text, all detail values, the SettingsData count and
                                            ' the sort key into one string; replacing the
                                            ' substring in the text keeps it from clashing with
                                            ' the command's own delimiters.
                                            QueueCommand(ResourceStrings.LookupString(228276) & CInt(measureData(ResourceStrings.LookupString(166312))) & ResourceStrings.LookupString(10201) & CInt(measureData(ResourceStrings.LookupString(166286))) & ResourceStrings.LookupString(10201) & CInt(measureData(ResourceStrings.LookupString(227512))) & ResourceStrings.LookupString(167896) & measureText.Replace(ResourceStrings.LookupString(22239), ResourceStrings.LookupString(45071)) & ResourceStrings.LookupString(225553) & If(measureData(ResourceStrings.LookupString(36754)) Is DBNull.Value, False, CBool(measureData(ResourceStrings.LookupString(36754)))) & ResourceStrings.LookupString(167896) & measureData(ResourceStrings.LookupString(36761)).ToString & ResourceStrings.LookupString(225558) & measureData(ResourceStrings.LookupString(36749)).ToString & ResourceStrings.LookupString(225553) & timeId & ResourceStrings.LookupString(167896) & measureData(ResourceStrings.LookupString(153059)).ToString & ResourceStrings.LookupString(225553) & durationId & ResourceStrings.LookupString(167896) & measureData(ResourceStrings.LookupString(227857)).ToString & ResourceStrings.LookupString(225558) & measureData(ResourceStrings.LookupString(36853)).ToString & ResourceStrings.LookupString(225558) & measureData(ResourceStrings.LookupString(167561)).ToString & ResourceStrings.LookupString(225553) & measureCount & ResourceStrings.LookupString(167896) & measureData(ResourceStrings.LookupString(2688)).ToString & ResourceStrings.LookupString(225553) & sortedEntry.Key & ResourceStrings.LookupString(226423))
                                        End If
                                    Next

                                End If

                            Next
                        Next

                    End If

                Next

            Next

            ' One empty command is queued after the last row's command whenever commands were
            ' written.
            If writeCommands Then QueueCommand("")

            Dim currentStyle As CellStyle
            Dim rowData As DataRow

            ' Row 0 and cells with no own style return Nothing from GetCellStyle, so the style
            ' checks only reach rows whose UserData was set to a DataRow above.
            For rowIndex As Integer = 0 To DataGrid.Rows.Count - 1

                gridRow = DataGrid.Rows(rowIndex)

                currentStyle = DataGrid.GetCellStyle(rowIndex, 6)
                If currentStyle IsNot Nothing Then
                    If currentStyle.Name = ResourceStrings.LookupString(227499) Then
                        rowData = CType(DataGrid.Rows(rowIndex).UserData, DataRow)
                        rowId = CInt(rowData(0))
                        If Not shownSites.Contains(rowId) Then
                            DataGrid.Rows(rowIndex).Visible = False
                        End If
                    End If
                End If

                ' A company row can exist without any measure, because it was added as soon as one
                ' of its sites matched; such rows are hidden here when shownCompanies lacks their
                ' ID.
                currentStyle = DataGrid.GetCellStyle(rowIndex, 1)
                If currentStyle IsNot Nothing Then
                    If currentStyle.Name = ResourceStrings.LookupString(164775) Then
                        rowData = CType(DataGrid.Rows(rowIndex).UserData, DataRow)
                        rowId = CInt(rowData(0))
                        If Not shownCompanies.Contains(rowId) Then
                            DataGrid.Rows(rowIndex).Visible = False
                        End If
                    End If
                End If

            Next

            ' All nodes are collapsed first so the pass below can open only the visible ones.
            For Each rowItem As Row In DataGrid.Rows
                If rowItem.IsNode Then rowItem.Node.Expanded = False
                If PermissionLevel < 2 Then rowItem.AllowEditing = False
            Next

            DataGrid.Cols(0).Caption = ""
            ' Widths scale with UiScale; with UiScale 1.25, column 0 becomes CInt(78.75) = 79
            ' pixels.
            DataGrid.Cols(0).Width = CInt(DatabaseUpdater.UiScale * 63)
            DataGrid.Cols(1).Caption = ""
            DataGrid.Cols(1).Width = CInt(DatabaseUpdater.UiScale * 5)
            DataGrid.Cols(2).Caption = ""
            DataGrid.Cols(2).Width = CInt(DatabaseUpdater.UiScale * 30)
            DataGrid.Cols(3).Caption = ""
            DataGrid.Cols(3).Width = CInt(DatabaseUpdater.UiScale * 15)
            DataGrid.Cols(4).Caption = ""
            DataGrid.Cols(4).Width = CInt(DatabaseUpdater.UiScale * 15)
            DataGrid.Cols(5).Caption = ""
            DataGrid.Cols(5).Width = CInt(DatabaseUpdater.UiScale * 5)

            DataGrid.Cols(6).Caption = ResourceStrings.LookupString(36779)
            DataGrid.Cols(6).Width = 0
            DataGrid.Cols(6).Visible = False

            DataGrid.Cols(7).Caption = ResourceStrings.LookupString(227474)
            DataGrid.Cols(7).Width = CInt(DatabaseUpdater.UiScale * _minColumnWidth)

            DataGrid.Cols(8).Caption = ResourceStrings.LookupString(164320)
            DataGrid.Cols(8).Width = CInt(DatabaseUpdater.UiScale * _minColumnWidth)

            DataGrid.Cols(9).Caption = ResourceStrings.LookupString(36749)
            ' The offset is subtracted after scaling and is itself not scaled; with UiScale 1.5
            ' and _maxColumnWidth 100 the result is 150 - 6 = 144.
            DataGrid.Cols(9).Width = CInt(DatabaseUpdater.UiScale * _maxColumnWidth - 6)

            DataGrid.Cols(10).Caption = ResourceStrings.LookupString(143157)
            ' Half of _minColumnWidth is added unscaled after scaling; with UiScale 1.5,
            ' _maxColumnWidth 100 and _minColumnWidth 40 the width is 150 - 10 + 20 = 160.
            DataGrid.Cols(10).Width = CInt(DatabaseUpdater.UiScale * _maxColumnWidth - 10 + CInt(_minColumnWidth / 2))

            DataGrid.Cols(11).Caption = ResourceStrings.LookupString(227459)
            DataGrid.Cols(11).Width = CInt(DatabaseUpdater.UiScale * _maxColumnWidth - 10 + CInt(_minColumnWidth / 2))

            DataGrid.Cols(12).Caption = ResourceStrings.LookupString(227570)
            DataGrid.Cols(12).Width = CInt(DatabaseUpdater.UiScale * _maxColumnWidth)

            DataGrid.Cols(14).Caption = ResourceStrings.LookupString(65165)
            DataGrid.Cols(14).Width = CInt(DatabaseUpdater.UiScale * _minColumnWidth - 5)

            DataGrid.Cols(15).Caption = ResourceStrings.LookupString(2688)
            DataGrid.Cols(15).Width = CInt(DatabaseUpdater.UiScale * _maxColumnWidth)

            DataGrid.Cols(13).Caption = ResourceStrings.LookupString(227555)
            DataGrid.Cols(13).Width = CInt(DatabaseUpdater.UiScale * _maxColumnWidth)

            ' The header row gets ten scaled pixels more than a data row to fit the captions.
            DataGrid.Rows(0).Height = RowHeight + CInt(DatabaseUpdater.UiScale * 10)

            ' Column 2, which only carries the site status style, is left out of this list.
            DataGrid.Cols(0).AllowEditing = False
            DataGrid.Cols(1).AllowEditing = False
            DataGrid.Cols(3).AllowEditing = False
            DataGrid.Cols(4).AllowEditing = False
            DataGrid.Cols(5).AllowEditing = False

            ' The pass runs top-down, so opening a node makes its children visible by the time the
            ' loop reaches them; hidden company and site rows stay collapsed.
            For visibleIndex As Integer = 0 To DataGrid.Rows.Count - 1
                If visibleIndex > 0 And DataGrid.Rows(visibleIndex).IsVisible = True Then
                    If DataGrid.Rows(visibleIndex).IsNode Then DataGrid.Rows(visibleIndex).Node.Collapsed = False
                End If
            Next

            ' EndUpdate comes before the header styling, so the grid redraws once with all rows
            ' before the header cells are restyled.
            DataGrid.EndUpdate()

            ' The header cells of all detail columns, 6 to 15, get one shared style; the tree
            ' columns 0 to 5 keep their default header style.
            DataGrid.SetCellStyle(0, 6, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 7, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 8, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 9, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 10, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 11, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 12, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 14, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 15, DataGrid.Styles(ResourceStrings.LookupString(163981)))
            DataGrid.SetCellStyle(0, 13, DataGrid.Styles(ResourceStrings.LookupString(163981)))

        Catch ex As Exception
            ' Any exception, including the empty-selection and duplicate-key cases, stops the
            ' fill here and is reported. Rows added before the failure remain in the grid, which
            ' leaves its update state so that it draws them again.
            DataGrid.EndUpdate()
            ' The exception goes to jvErr along with a lookup string, and nothing is rethrown, so
            ' the caller sees a normal return.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
