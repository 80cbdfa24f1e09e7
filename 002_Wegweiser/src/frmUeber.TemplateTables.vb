' Copies rows of PagesGrid into DataTables held in fields of the form, with one Fill method per
' table layout. Each Fill method builds its table through a Build method when the field is still
' Nothing (FillReportTable rebuilds on every call) and clears the old rows. It then takes the
' selected grid rows, or every row when none is selected, and turns each into a new DataRow,
' replacing DBNull cells with empty or fixed text. The field is handed back through the ByRef
' parameter, so the caller gets the shared table itself, and a later Fill of the same kind clears
' rows the caller still holds. All column names come from ResourceStrings.LookupString.
Option Explicit On

Imports lorreVel
Imports System.Data.SqlClient
Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates ExportTable through BuildMeasureTable on first use and reuses it after that. Several
    ''' target columns take their value from a grid cell with a different looked-up name. A DBNull
    ''' cell becomes the fixed text LookupString(29325), not an empty string. There is no Try block,
    ''' so an exception reaches the caller and tq is left unchanged.
    ''' </summary>
    Private Sub FillExportTable(ByRef tq As DataTable)
        Dim neu As Boolean = ExportTable Is Nothing
        If neu Then
            BuildMeasureTable()
        End If

        ' The table object is reused across calls, so without this Clear the rows of the previous
        ' run would stay in front of the new ones.
        ExportTable.Rows.Clear()
        Dim liste As New List(Of DataGridViewRow)

        ' Every Fill method uses the same selection rule: no selection means all rows, otherwise
        ' only the selected ones. Looping over Rows rather than SelectedRows keeps the grid's row
        ' order, whatever order the user selected the rows in.
        If (PagesGrid.SelectedRows.Count = 0) Then
            'wenn keine Zeilen selektiert sind

            For Each item As DataGridViewRow In PagesGrid.Rows
                liste.Add(item)
            Next

        Else
            For Each item As DataGridViewRow In PagesGrid.Rows

                If item.Selected Then
                    liste.Add(item)
                End If
            Next

        End If

        For Each drv As DataGridViewRow In liste

            Dim neuDRV As DataRow
            neuDRV = ExportTable.NewRow

            ' This column is copied without a DBNull check, unlike the columns below it.
            neuDRV(ResourceStrings.LookupString(79998)) = drv.Cells(ResourceStrings.LookupString(79998)).Value.ToString

            If drv.Cells(ResourceStrings.LookupString(587374)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(528956)) = ResourceStrings.LookupString(29325)
            Else
                ' Replace swaps every occurrence of LookupString(29612) for LookupString(15598) in
                ' the cell text before storing it. FillStatusTable and FillDetailTable apply the
                ' same swap.
                neuDRV(ResourceStrings.LookupString(528956)) = drv.Cells(ResourceStrings.LookupString(587374)).Value.ToString.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
            End If

            If drv.Cells(ResourceStrings.LookupString(16143)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(29325)
            Else
                neuDRV(ResourceStrings.LookupString(16143)) = drv.Cells(ResourceStrings.LookupString(16143)).Value.ToString
            End If

            If drv.Cells(ResourceStrings.LookupString(545074)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(545051)) = ResourceStrings.LookupString(29325)
            Else
                neuDRV(ResourceStrings.LookupString(545051)) = drv.Cells(ResourceStrings.LookupString(545074)).Value.ToString
            End If

            ExportTable.Rows.Add(neuDRV)

        Next

        ' tq receives a reference to the ExportTable field, not a copy. A caller that stores it
        ' sees it emptied and refilled by the next call.
        tq = ExportTable

    End Sub

#Region "Vorladungen Templates"

    ''' <summary>
    ''' Same grid-to-table pattern as FillExportTable, for SummaryTable created by BuildCodeTable.
    ''' Here a DBNull cell becomes an empty string instead of LookupString(29325). There is no Try
    ''' block, so exceptions reach the caller.
    ''' </summary>
    Private Sub FillSummaryTable2(ByRef tq As DataTable)

        Dim neu As Boolean = SummaryTable Is Nothing
        If neu Then
            BuildCodeTable()
        End If

        SummaryTable.Rows.Clear()

        Dim liste As New List(Of DataGridViewRow)

        If (PagesGrid.SelectedRows.Count = 0) Then
            'wenn keine Zeilen selektiert sind

            For Each item As DataGridViewRow In PagesGrid.Rows
                liste.Add(item)
            Next

        Else
            For Each item As DataGridViewRow In PagesGrid.Rows

                If item.Selected Then
                    liste.Add(item)
                End If
            Next

        End If

        For Each drv As DataGridViewRow In liste

            Dim neuDRV As DataRow
            neuDRV = SummaryTable.NewRow

            If drv.Cells(ResourceStrings.LookupString(12793)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(12793)) = ""
            Else
                neuDRV(ResourceStrings.LookupString(12793)) = drv.Cells(ResourceStrings.LookupString(12793)).Value.ToString
            End If

            If drv.Cells(ResourceStrings.LookupString(14417)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(14417)) = ""
            Else
                neuDRV(ResourceStrings.LookupString(14417)) = drv.Cells(ResourceStrings.LookupString(14417)).Value.ToString
            End If

            ' Copied without a DBNull check, and from a grid cell with a different name than the
            ' target column.
            neuDRV(ResourceStrings.LookupString(529048)) = drv.Cells(ResourceStrings.LookupString(280226)).Value.ToString

            SummaryTable.Rows.Add(neuDRV)

        Next

        ' Returns the shared SummaryTable field itself.
        tq = SummaryTable

    End Sub

    ''' <summary>
    ''' Fills DateTable, created by BuildSectionTable, and shortens or reformats two of the
    ''' date-like columns. The whole run is inside Try. On an exception, tq keeps its previous value
    ''' and DateTable may hold only the rows added before the failure.
    ''' </summary>
    Private Sub FillDateTable(ByRef tq As DataTable)

        Try
            Dim neu As Boolean = DateTable Is Nothing
            If neu Then
                BuildSectionTable()
            End If

            DateTable.Rows.Clear()

            Dim liste As New List(Of DataGridViewRow)

            If (PagesGrid.SelectedRows.Count = 0) Then
                'wenn keine Zeilen selektiert sind

                For Each item As DataGridViewRow In PagesGrid.Rows
                    liste.Add(item)
                Next

            Else
                For Each item As DataGridViewRow In PagesGrid.Rows

                    If item.Selected Then
                        liste.Add(item)
                    End If
                Next

            End If

            For Each drv As DataGridViewRow In liste

                Dim neuDRV As DataRow
                neuDRV = DateTable.NewRow

                ' The source cell name differs from the target column name. Only the target name
                ' must exist in DateTable.
                If drv.Cells(ResourceStrings.LookupString(533754)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(529067)) = ""
                Else
                    neuDRV(ResourceStrings.LookupString(529067)) = drv.Cells(ResourceStrings.LookupString(533754)).Value.ToString
                End If

                If drv.Cells(ResourceStrings.LookupString(262419)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(262419)) = ""
                Else
                    neuDRV(ResourceStrings.LookupString(262419)) = drv.Cells(ResourceStrings.LookupString(262419)).Value.ToString
                End If

                If drv.Cells(ResourceStrings.LookupString(262604)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(262604)) = ""
                Else

                    Dim x As String
                    ' The text is cut to its first 16 characters, which requires at least 16. A
                    ' shorter value throws, and the Catch below handles it.
                    x = drv.Cells(ResourceStrings.LookupString(262604)).Value.ToString
                    x = x.Substring(0, 16)
                    ' When the 16-character prefix ends with LookupString(587350), only its first
                    ' 10 characters are kept. Otherwise all 16 stay.
                    If x.EndsWith(ResourceStrings.LookupString(587350)) Then
                        x = x.Substring(0, 10)
                    End If
                    neuDRV(ResourceStrings.LookupString(262604)) = x
                End If


                If drv.Cells(ResourceStrings.LookupString(262436)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(262436)) = ""
                Else
                    ' CDate parses the cell's text under the current culture, and
                    ' ToShortDateString formats it back the same way. The stored value is
                    ' therefore a culture-dependent date-only string.
                    neuDRV(ResourceStrings.LookupString(262436)) = CDate(drv.Cells(ResourceStrings.LookupString(262436)).Value.ToString).ToShortDateString
                End If

                ' Copied without a DBNull check.
                neuDRV(ResourceStrings.LookupString(262616)) = drv.Cells(ResourceStrings.LookupString(262616)).Value.ToString

                ' The value is read from cell LookupString(53167) but stored under
                ' LookupString(153743). FillReportTable matches column names against that same
                ' text.
                If drv.Cells(ResourceStrings.LookupString(53167)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(153743)) = ""
                Else
                    neuDRV(ResourceStrings.LookupString(153743)) = drv.Cells(ResourceStrings.LookupString(53167)).Value.ToString
                End If


                DateTable.Rows.Add(neuDRV)

            Next

            tq = DateTable

        Catch ex As Exception
            ' The exception goes to clsJvErr.jvErr together with the text LookupString(29313). The
            ' method then returns normally, so the caller cannot tell from the return that the
            ' fill failed.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Fills StatusTable, created by BuildShortTable. Besides copying cells, it turns a numeric
    ''' status code into text, depending on the entry selected in StatusComboBox. There is no Try
    ''' block.
    ''' </summary>
    Private Sub FillStatusTable(ByRef tq As DataTable)

        Dim neu As Boolean = StatusTable Is Nothing
        If neu Then
            BuildShortTable()
        End If

        StatusTable.Rows.Clear()

        Dim liste As New List(Of DataGridViewRow)

        If (PagesGrid.SelectedRows.Count = 0) Then
            'wenn keine Zeilen selektiert sind

            For Each item As DataGridViewRow In PagesGrid.Rows
                liste.Add(item)
            Next

        Else
            For Each item As DataGridViewRow In PagesGrid.Rows

                If item.Selected Then
                    liste.Add(item)
                End If
            Next

        End If

        For Each drv As DataGridViewRow In liste

            Dim neuDRV As DataRow
            neuDRV = StatusTable.NewRow

            ' The source cell and the target column have different names, and there is no DBNull
            ' check.
            neuDRV(ResourceStrings.LookupString(13887)) = drv.Cells(ResourceStrings.LookupString(106064)).Value.ToString

            If drv.Cells(ResourceStrings.LookupString(587359)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(53)) = ResourceStrings.LookupString(29325)
            Else
                ' The raw cell value is stored without ToString, so the DataType of the
                ' StatusTable column decides how it is converted.
                neuDRV(ResourceStrings.LookupString(53)) = drv.Cells(ResourceStrings.LookupString(587359)).Value
            End If

            If drv.Cells(ResourceStrings.LookupString(587328)).Value Is DBNull.Value Then
                neuDRV(ResourceStrings.LookupString(13638)) = ResourceStrings.LookupString(29325)
            Else
                neuDRV(ResourceStrings.LookupString(13638)) = drv.Cells(ResourceStrings.LookupString(587328)).Value.ToString.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
            End If

            ' SelectedItem must be an AppGlobals.ComboItem whose Value converts to an integer. The
            ' status text is filled in only when that Value is 0. Any other selection leaves the
            ' column empty.
            If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                ' Codes 1, 2 and 3 are mapped. Codes 2 and 3 give the same text,
                ' LookupString(49503). Any other code assigns nothing, so the column keeps the
                ' default of the new row.
                Select Case CInt(drv.Cells(ResourceStrings.LookupString(49628)).Value.ToString)
                    Case 1
                        neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49495)
                    Case 2
                        neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
                    Case 3
                        neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
                End Select
            Else
                neuDRV(ResourceStrings.LookupString(16143)) = ""
            End If

            StatusTable.Rows.Add(neuDRV)

        Next

        ' Returns the shared StatusTable field.
        tq = StatusTable

    End Sub

    ''' <summary>
    ''' Fills DetailTable, which BuildDetailTable creates only when the field is Nothing. Rows are
    ''' cleared only when the table already existed. It adds a date column, a code-to-text column
    ''' and the same combo-driven status column as FillStatusTable. Any exception goes to
    ''' clsJvErr.jvErr, and tq is left unchanged.
    ''' </summary>
    Private Sub FillDetailTable(ByRef tq As DataTable)

        Try
            Dim neu As Boolean = DetailTable Is Nothing
            If neu Then
                BuildDetailTable()
            Else
                DetailTable.Rows.Clear()
            End If

            Dim liste As New List(Of DataGridViewRow)

            If (PagesGrid.SelectedRows.Count = 0) Then
                'wenn keine Zeilen selektiert sind

                For Each item As DataGridViewRow In PagesGrid.Rows
                    liste.Add(item)
                Next

            Else
                For Each item As DataGridViewRow In PagesGrid.Rows

                    If item.Selected Then
                        liste.Add(item)
                    End If
                Next

            End If

            For Each drv As DataGridViewRow In liste

                Dim neuDRV As DataRow
                neuDRV = DetailTable.NewRow

                ' Copied unconditionally from a cell whose name differs from the target column.
                neuDRV(ResourceStrings.LookupString(13887)) = drv.Cells(ResourceStrings.LookupString(78865)).Value.ToString

                If drv.Cells(ResourceStrings.LookupString(387202)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(387045)) = ResourceStrings.LookupString(29325)
                Else
                    Dim x As String
                    ' CDate converts the cell value directly, not its text, and the result is
                    ' stored as a short date string in the current culture.
                    x = CDate(drv.Cells(ResourceStrings.LookupString(387202)).Value).ToShortDateString
                    neuDRV(ResourceStrings.LookupString(387045)) = x
                End If

                If drv.Cells(ResourceStrings.LookupString(388701)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(157308)) = ResourceStrings.LookupString(29325)
                Else
                    ' Raw values go in without ToString, so the DataTable column types decide the
                    ' conversion. The same holds for the next two assignments.
                    neuDRV(ResourceStrings.LookupString(157308)) = drv.Cells(ResourceStrings.LookupString(388701)).Value
                End If

                If drv.Cells(ResourceStrings.LookupString(386565)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(535897)) = ResourceStrings.LookupString(29325)
                Else
                    neuDRV(ResourceStrings.LookupString(535897)) = drv.Cells(ResourceStrings.LookupString(386565)).Value
                End If

                If drv.Cells(ResourceStrings.LookupString(80634)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(535873)) = ResourceStrings.LookupString(29325)
                Else
                    neuDRV(ResourceStrings.LookupString(535873)) = drv.Cells(ResourceStrings.LookupString(80634)).Value
                End If

                If drv.Cells(ResourceStrings.LookupString(388714)).Value Is DBNull.Value Then
                    neuDRV(ResourceStrings.LookupString(13638)) = ResourceStrings.LookupString(29325)
                Else
                    neuDRV(ResourceStrings.LookupString(13638)) = drv.Cells(ResourceStrings.LookupString(388714)).Value.ToString.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
                End If

                ' The code in this cell must convert to an integer, otherwise CInt throws and the
                ' Catch below ends the run. Codes 1, 2 and 3 each map to their own text. Other
                ' codes leave the column at its default.
                Select Case CInt(drv.Cells(ResourceStrings.LookupString(387313)).Value.ToString)
                    Case 1
                        neuDRV(ResourceStrings.LookupString(386932)) = ResourceStrings.LookupString(388687)
                    Case 2
                        neuDRV(ResourceStrings.LookupString(386932)) = ResourceStrings.LookupString(388685)
                    Case 3
                        neuDRV(ResourceStrings.LookupString(386932)) = ResourceStrings.LookupString(388682)
                End Select

                ' Same status mapping as in FillStatusTable. The combo value 0 enables it, and
                ' codes 2 and 3 share the text LookupString(49503).
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    Select Case CInt(drv.Cells(ResourceStrings.LookupString(49628)).Value.ToString)
                        Case 1
                            neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49495)
                        Case 2
                            neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
                        Case 3
                            neuDRV(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
                    End Select
                Else
                    neuDRV(ResourceStrings.LookupString(16143)) = ""
                End If


                DetailTable.Rows.Add(neuDRV)

            Next

            ' Returns the shared DetailTable field.
            tq = DetailTable

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Builds ReportTable from a column list. tists maps sort keys to Spaltenwert entries, and each
    ''' entry's Spaltenname picks a grid cell or a computed value. Output columns are filled by
    ''' position, not by name. Entries are processed in ascending key order, and a column index
    ''' advances only when an entry produced a value. Several entries trigger extra database reads
    ''' for each grid row.
    ''' </summary>
    Private Sub FillReportTable(ByRef tq As DataTable, tists As SortedDictionary(Of Integer, Spaltenwert))

        Dim neuDRV As DataRow
        Dim erg As Boolean
        Dim x As Integer
        Dim y As Integer
        Dim nr As Integer
        Dim bezeichnung As String = ""
        ' dbd is loaded once, before the row loop, and each row then filters it in memory with
        ' DataTable.Select instead of querying again.
        Dim dbd As New DBDaten(AppGlobals.FDB)
        Dim ergebnis As DataRow()

        Try

            dbd.HoleDaten(ResourceStrings.LookupString(587705), True, False)

            ' BuildNumberedTable is called on every run, unlike the Build calls in the other Fill
            ' methods. ReportTable therefore always gets a fresh column layout before its rows are
            ' cleared.
            BuildNumberedTable()
            ReportTable.Rows.Clear()

            Dim liste As New List(Of DataGridViewRow)

            If (PagesGrid.SelectedRows.Count = 0) Then
                'wenn keine Zeilen selektiert sind

                For Each item As DataGridViewRow In PagesGrid.Rows
                    liste.Add(item)
                Next

            Else
                For Each item As DataGridViewRow In PagesGrid.Rows

                    If item.Selected Then
                        liste.Add(item)
                    End If
                Next

            End If

            ' amanta is reused for every lookup inside the loop. Only Rows(0) of its latest result
            ' is read.
            Dim amanta As New DBDaten(AppGlobals.FDB)

            For Each drv As DataGridViewRow In liste

                neuDRV = ReportTable.NewRow

                Dim spalte As Integer = 0
                Dim nurLeer As Boolean = False

                ' nurLeer applies only when the grid has the status column and its value parses to
                ' Zustand.Betriebsarzt. In that case the two columns handled at the end of the
                ' Select Case below are written as empty strings.
                If PagesGrid.Columns.Contains(ResourceStrings.LookupString(49628)) Then
                    If Integer.TryParse(drv.Cells(ResourceStrings.LookupString(49628)).Value.ToString, x) Then
                        Dim zustand As DatabaseUpdater.Zustand = CType(x, DatabaseUpdater.Zustand)
                        If zustand = DatabaseUpdater.Zustand.Betriebsarzt Then
                            nurLeer = True
                        End If
                    End If
                End If

                ' A SortedDictionary returns its keys in ascending order, so key order decides the
                ' output column order.
                For Each key As Integer In tists.Keys

                    Dim gesetzt As Boolean = False

                    ' Direct copy: a Date value is formatted as a short date, anything else goes
                    ' through ToString. The special cases below may overwrite the same position.
                    If PagesGrid.Columns.Contains(tists(key).Spaltenname) Then
                        If TypeOf drv.Cells(tists(key).Spaltenname).Value Is Date Then
                            neuDRV(spalte) = CDate(drv.Cells(tists(key).Spaltenname).Value).ToShortDateString
                            gesetzt = True
                        Else
                            neuDRV(spalte) = drv.Cells(tists(key).Spaltenname).Value.ToString
                            gesetzt = True
                        End If
                    End If

                    ' Select Case True runs the first Case whose condition holds. Most Cases test
                    ' Contains, so a Spaltenname that includes several of the looked-up texts is
                    ' handled only by the earliest one.
                    Select Case True
                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(142706))
                            ' Joins the two cells with LookupString(10201) in between. For
                            ' example, "A" and "B" become "A", then the separator, then "B".
                            neuDRV(spalte) = drv.Cells(ResourceStrings.LookupString(12576)).Value.ToString & ResourceStrings.LookupString(10201) & drv.Cells(ResourceStrings.LookupString(12600)).Value.ToString
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(153743))
                            ' The row's identifier from cell LookupString(81017) must convert to
                            ' an integer. It is appended to the filter text LookupString(81218) to
                            ' select matching rows from dbd.
                            y = CInt(drv.Cells(ResourceStrings.LookupString(81017)).Value.ToString)
                            neuDRV(spalte) = ResourceStrings.LookupString(547293)
                            ergebnis = dbd.Tabelle.Select(ResourceStrings.LookupString(81218) & y.ToString)
                            bezeichnung = ""
                            If ergebnis.Count > 0 Then
                                ' For each match, the number in column LookupString(1777) is used
                                ' to load one record through amanta, and its LookupString(1783)
                                ' text is appended with the separator. For example, matches giving
                                ' X and Y produce X, the separator, then Y. With no matches the
                                ' cell becomes an empty string.
                                For i As Integer = 0 To ergebnis.Count - 1
                                    nr = Integer.Parse(ergebnis(i)(ResourceStrings.LookupString(1777)).ToString)
                                    amanta.HoleDaten(ResourceStrings.LookupString(324689) & nr.ToString, True, False)
                                    If i = 0 Then
                                        bezeichnung = amanta.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString
                                    Else
                                        bezeichnung = bezeichnung & ResourceStrings.LookupString(10201) & amanta.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString
                                    End If
                                Next
                            End If
                            neuDRV(spalte) = bezeichnung
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(550181))
                            ' Flag column: if the source cell parses to an integer above 0, the
                            ' cell gets the text LookupString(110784). The value 0, a negative
                            ' value or unparsable text leaves it empty. The next three Cases and
                            ' the one at LookupString(49603) follow the same rule with other
                            ' source cells.
                            erg = Integer.TryParse(drv.Cells(ResourceStrings.LookupString(425891)).Value.ToString, x)
                            neuDRV(spalte) = ""
                            If erg Then
                                If x > 0 Then
                                    neuDRV(spalte) = ResourceStrings.LookupString(110784)
                                End If
                            End If
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(49610))
                            erg = Integer.TryParse(drv.Cells(ResourceStrings.LookupString(49610)).Value.ToString, x)
                            neuDRV(spalte) = ""
                            If erg Then
                                If x > 0 Then
                                    neuDRV(spalte) = ResourceStrings.LookupString(110784)
                                End If
                            End If
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(16294))
                            erg = Integer.TryParse(drv.Cells(ResourceStrings.LookupString(16294)).Value.ToString, x)
                            neuDRV(spalte) = ""
                            If erg Then
                                If x > 0 Then
                                    neuDRV(spalte) = ResourceStrings.LookupString(110784)
                                End If
                            End If
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(347970))
                            erg = Integer.TryParse(drv.Cells(ResourceStrings.LookupString(347970)).Value.ToString, x)
                            neuDRV(spalte) = ""
                            If erg Then
                                If x > 0 Then
                                    neuDRV(spalte) = ResourceStrings.LookupString(110784)
                                End If
                            End If
                            gesetzt = True

                        ' Unlike the other Cases, this one compares the whole upper-cased
                        ' Spaltenname for equality instead of testing Contains.
                        Case tists(key).Spaltenname.ToString.ToUpper = ResourceStrings.LookupString(587666)
                            erg = Integer.TryParse(drv.Cells(ResourceStrings.LookupString(49628)).Value.ToString, x)
                            neuDRV(spalte) = ""
                            If erg Then
                                ' Only the three listed Zustand values produce text. Any other
                                ' parsed value, and any unparsable cell, leaves an empty string.
                                Select Case CType(x, DatabaseUpdater.Zustand)
                                    Case DatabaseUpdater.Zustand.Betriebsarzt
                                        neuDRV(spalte) = ResourceStrings.LookupString(587673)
                                    Case DatabaseUpdater.Zustand.Arbeitgeber
                                        neuDRV(spalte) = ResourceStrings.LookupString(587651)
                                    Case DatabaseUpdater.Zustand.Arbeitnehmervertretung
                                        neuDRV(spalte) = ResourceStrings.LookupString(587660)
                                End Select
                            End If
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(49603))
                            erg = Integer.TryParse(drv.Cells(ResourceStrings.LookupString(49603)).Value.ToString, x)
                            neuDRV(spalte) = ""
                            If erg Then
                                If x > 0 Then
                                    neuDRV(spalte) = ResourceStrings.LookupString(110784)
                                End If
                            End If
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(341072))
                            ' Each row creates its own DBDaten and queries LookupString(587774)
                            ' with the row's identifier appended. The first column of the first
                            ' result row becomes the cell text. An empty result makes Rows(0)
                            ' throw, which ends the whole run in the Catch.
                            y = CInt(drv.Cells(ResourceStrings.LookupString(81017)).Value.ToString)
                            Dim adressen As New DBDaten(AppGlobals.FDB)
                            adressen.HoleDaten(ResourceStrings.LookupString(587774) & y, True, False)
                            neuDRV(spalte) = adressen.Tabelle.Rows(0)(0).ToString
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(14774))
                            ' For a row whose status is Betriebsarzt, this column is emptied even
                            ' if the direct copy above already filled it.
                            If nurLeer Then
                                neuDRV(spalte) = ""
                            Else
                                neuDRV(spalte) = drv.Cells(ResourceStrings.LookupString(14774)).Value.ToString
                            End If
                            gesetzt = True

                        Case tists(key).Spaltenname.Contains(ResourceStrings.LookupString(14400))
                            If nurLeer Then
                                neuDRV(spalte) = ""
                            Else
                                Dim datum As Date
                                ' If the text does not parse as a date, nothing is assigned here.
                                ' The cell then keeps whatever the direct copy above stored, or
                                ' its default when the grid lacks that column.
                                erg = Date.TryParse(drv.Cells(ResourceStrings.LookupString(14400)).Value.ToString, datum)
                                If erg Then
                                    neuDRV(spalte) = datum.ToShortDateString
                                End If
                            End If
                            gesetzt = True
                    End Select

                    ' Example: for keys 1, 2 and 3, if key 2 matches no grid column and no Case,
                    ' key 3's value goes into column index 1. An entry that produces nothing uses
                    ' up no column.
                    If gesetzt Then
                        spalte += 1
                    End If

                Next

                ' The row is added even when fewer columns were filled than ReportTable has. The
                ' unfilled trailing columns keep their defaults.
                ReportTable.Rows.Add(neuDRV)

            Next

            tq = ReportTable

        Catch ex As Exception
            ' Any failure, including a failed database lookup or a bad cast, goes to
            ' clsJvErr.jvErr. tq is assigned only after the loop completes, so it keeps its
            ' previous value.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

End Class
