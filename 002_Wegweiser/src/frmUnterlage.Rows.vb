' Manages the rows of the dgvUnterlagen grid and the two helper grids, CurrentColumnGrid and
' NextColumnGrid, which offer values for the selected column. ConfigureGridColumns sets up the
' helper grids' columns for one grid column and fills them through LoadOptionsGrid, which reads
' option lists from the database or from a fixed list. New rows go into the DataTable behind
' DataBindingSource: ShiftRowNumbers raises the number column of a row and every row below it, and
' AddNewRow adds a row carrying the freed number, then re-sorts the grid on its current sort
' column. CommitCellEdit writes a chosen value into the cell being edited or into the next fitting
' row, and inserts a row through FindNextEmptyRow when needed. Most methods catch errors, pass
' them to jvErr and do not rethrow, so callers carry on with default results.
Option Explicit On

Partial Public Class frmUnterlage
    Inherits Form

    ''' <summary>
    ''' Returns True when columns 0 to 6 and the column named by resource 65165 are all empty, and
    ''' an empty grid also counts as blank. If an exception is caught, the function ends without a
    ''' Return and yields False, the Boolean default.
    ''' </summary>
    Private Function IsRowBlank(ByVal rowIndex As Int32) As Boolean
        Try
            Dim isBlank As Boolean = True
            If (dgvUnterlagen.Rows.Count > 0) Then
                ' Stops at the first filled cell, because one filled cell is enough to make the
                ' row non-blank.
                For col As Int32 = 0 To 6 Step 1
                    If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(rowIndex).Cells(col).Value) Then
                        isBlank = False
                        Exit For
                    End If
                Next
                ' This named column is checked on top of columns 0 to 6, so a row holding only a
                ' value here, such as the count that CommitCellEdit writes for column 1, is not
                ' blank.
                If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(65165)).Value) Then
                    isBlank = False
                End If
            End If

            Return isBlank

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Returns True when columns 0 to columnCount - 1 are all empty, scanning from the highest
    ''' column down; for example, columnCount 4 checks columns 3, 2, 1 and 0. Unlike IsRowBlank, an
    ''' empty grid gives False, and columnCount 0 gives True because the loop does not run.
    ''' </summary>
    Private Function IsRowEmptyUpTo(ByVal rowIndex As Int32, ByVal columnCount As Int32) As Boolean
        Try
            If (dgvUnterlagen.Rows.Count > 0) Then
                Dim allEmpty As Boolean = True
                For col As Int32 = columnCount - 1 To 0 Step -1
                    If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(rowIndex).Cells(col).Value) Then
                        allEmpty = False
                    End If
                Next

                Return allEmpty
            Else
                Return False
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Fills targetGrid with option rows for one grid column: cell 0 takes a personNames entry and
    ''' cell 1 the advisorNames entry at the same index, so the two arrays are kept the same length.
    ''' Rows are appended, so the caller clears targetGrid first. valueFound is ByRef: once True it
    ''' stays True, and otherwise it is set when the current row's cell in columnIndex matches an
    ''' entry in either list.
    ''' </summary>
    Private Sub LoadOptionsGrid(ByVal columnIndex As Int32, ByRef targetGrid As DataGridView, ByRef valueFound As Boolean)
        Try
            Dim personNames() As String
            Dim advisorNames() As String
            Dim rs1 As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            ' Column indexes outside 0 to 5 leave both arrays Nothing, so no rows are added and
            ' valueFound is untouched.
            Select Case columnIndex
                Case 0
                    ' Column 0 options come from a query built around DocumentStatus, while
                    ' columns 1, 3, 4 and 5 build their queries from SelectedItemId.
                    rs1.HoleDaten(ResourceStrings.LookupString(471393) & DocumentStatus & ResourceStrings.LookupString(472754), True, False)
                    ' With zero result rows the upper bounds are -1, which gives empty arrays, so
                    ' the grid gets no rows.
                    Dim arrPers(rs1.Tabelle.Rows.Count - 1) As String
                    Dim arrBerater(rs1.Tabelle.Rows.Count - 1) As String
                    For i As Int32 = 0 To rs1.Tabelle.Rows.Count - 1
                        arrPers(i) = rs1.Tabelle.Rows(i)(ResourceStrings.LookupString(471225)).ToString
                        arrBerater(i) = ""
                    Next
                    personNames = arrPers
                    advisorNames = arrBerater
                Case 1
                    rs1.HoleDaten(ResourceStrings.LookupString(472746) & SelectedItemId.ToString() & ResourceStrings.LookupString(472826), True, False)
                    Dim arrPers(rs1.Tabelle.Rows.Count - 1) As String
                    Dim arrBerater(rs1.Tabelle.Rows.Count - 1) As String
                    For i As Int32 = 0 To rs1.Tabelle.Rows.Count - 1
                        arrPers(i) = rs1.Tabelle.Rows(i)(ResourceStrings.LookupString(471297)).ToString
                        arrBerater(i) = ""
                    Next
                    personNames = arrPers
                    advisorNames = arrBerater
                Case 2
                    ' Column 2 offers a fixed list of eight resource strings with no database
                    ' call; its last entry is the same string ConfigureGridColumns uses as a
                    ' placeholder.
                    Dim arrPers() As String = {ResourceStrings.LookupString(472798), ResourceStrings.LookupString(472772), ResourceStrings.LookupString(472779), ResourceStrings.LookupString(472626), ResourceStrings.LookupString(472633), ResourceStrings.LookupString(472620), ResourceStrings.LookupString(472607), ResourceStrings.LookupString(472579)}
                    Dim arrBerater(arrPers.Count - 1) As String
                    For i As Int32 = 0 To arrBerater.Count - 1
                        arrBerater(i) = ""
                    Next
                    personNames = arrPers
                    advisorNames = arrBerater

                Case 3
                    rs1.HoleDaten(ResourceStrings.LookupString(472695) & SelectedItemId.ToString() & ResourceStrings.LookupString(472646), True, False)
                    Dim arrPers(rs1.Tabelle.Rows.Count - 1) As String
                    Dim arrBerater(rs1.Tabelle.Rows.Count - 1) As String
                    For i As Int32 = 0 To rs1.Tabelle.Rows.Count - 1
                        arrPers(i) = rs1.Tabelle.Rows(i)(ResourceStrings.LookupString(11752)).ToString
                        arrBerater(i) = ""
                    Next
                    personNames = arrPers
                    advisorNames = arrBerater
                ' Columns 4 and 5 share two queries: rs1 fills personNames and rs2 fills
                ' advisorNames, and each pair is shown side by side in one grid row.
                Case 4, 5
                    Dim rs2 As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                    rs1.HoleDaten(ResourceStrings.LookupString(473017) & SelectedItemId.ToString() & ResourceStrings.LookupString(472970), True, False)
                    rs2.HoleDaten(ResourceStrings.LookupString(473071) & SelectedItemId.ToString() & ResourceStrings.LookupString(472883), True, False)
                    ' Both arrays get the larger row count, and the shorter one is padded with
                    ' empty strings; for example, 3 rs1 rows and 5 rs2 rows give MaxRows 5, with
                    ' arrPers(3) and arrPers(4) set to empty.
                    Dim MaxRows As Int32 = Math.Max(rs1.Tabelle.Rows.Count, rs2.Tabelle.Rows.Count)
                    Dim arrPers(MaxRows - 1) As String
                    Dim arrBerater(MaxRows - 1) As String
                    For i As Int32 = 0 To rs1.Tabelle.Rows.Count - 1
                        arrPers(i) = rs1.Tabelle.Rows(i)(ResourceStrings.LookupString(472875)).ToString
                    Next
                    For j As Int32 = 0 To rs2.Tabelle.Rows.Count - 1
                        arrBerater(j) = rs2.Tabelle.Rows(j)(ResourceStrings.LookupString(11740)).ToString
                    Next
                    ' When the two counts are equal, the Else branch runs over an empty range, so
                    ' nothing is padded.
                    If MaxRows - rs1.Tabelle.Rows.Count > 0 Then
                        For ii As Int32 = rs1.Tabelle.Rows.Count To MaxRows - 1
                            arrPers(ii) = ""
                        Next
                    Else
                        For jj As Int32 = rs2.Tabelle.Rows.Count To MaxRows - 1
                            arrBerater(jj) = ""
                        Next
                    End If

                    personNames = arrPers
                    advisorNames = arrBerater
            End Select

            If (valueFound = False) Then
                If personNames IsNot Nothing AndAlso advisorNames IsNot Nothing Then
                    If (dgvUnterlagen.RowCount > 0) Then
                        ' Compares the current row's cell text against both lists;
                        ' ConfigureGridColumns reads this flag to decide whether the next column's
                        ' options load.
                        If (personNames.Contains(dgvUnterlagen.Rows(dgvUnterlagen.CurrentRow.Index).Cells(columnIndex).Value.ToString) OrElse advisorNames.Contains(dgvUnterlagen.Rows(dgvUnterlagen.CurrentRow.Index).Cells(columnIndex).Value.ToString)) Then
                            valueFound = True
                        End If
                    End If
                End If
            End If

            Dim newrow As Int32 = 0
            If personNames Is Nothing Then Exit Sub
            For i As Int32 = 0 To personNames.GetLength(0) - 1
                ' Each entry adds one row, so the grid gains exactly as many rows as the array has
                ' entries.
                newrow = targetGrid.Rows.Add()
                targetGrid.Rows(newrow).Cells(0).Value = personNames(i)
                targetGrid.Rows(newrow).Cells(1).Value = advisorNames(i)
            Next i

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Prepares CurrentColumnGrid and NextColumnGrid for grid column columnIndex: column 0 of
    ''' CurrentColumnGrid shows that column's header, and NextColumnGrid previews the column that
    ''' follows. For columns 3 to 5, NextColumnGrid shows columns 4 and 5 side by side. Column
    ''' indexes not listed, such as 10, keep the previous visibility settings.
    ''' </summary>
    Private Sub ConfigureGridColumns(ByVal columnIndex As Int32)
        Try
            Dim rs1 As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim absehen As Boolean = False

            ' Fill mode, with column 1 at fill weight 100 and at least 120 pixels wide, shares the
            ' width between the visible columns.
            CurrentColumnGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            NextColumnGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            CurrentColumnGrid.Columns(1).FillWeight = 100
            CurrentColumnGrid.Columns(1).MinimumWidth = 120
            NextColumnGrid.Columns(1).FillWeight = 100
            NextColumnGrid.Columns(1).MinimumWidth = 120
            Select Case columnIndex
                Case 0, 1, 2
                    CurrentColumnGrid.Columns(0).Visible = True
                    ' This branch reads ColumnHeaders at columnIndex + 1, so ColumnHeaders needs
                    ' an entry there.
                    CurrentColumnGrid.Columns(0).HeaderText = ColumnHeaders(columnIndex)
                    CurrentColumnGrid.Columns(1).Visible = False
                    CurrentColumnGrid.Enabled = True
                    NextColumnGrid.Columns(0).Visible = True
                    NextColumnGrid.Columns(0).HeaderText = ColumnHeaders(columnIndex + 1)
                    NextColumnGrid.Columns(1).Visible = False
                Case 3
                    CurrentColumnGrid.Columns(0).Visible = True
                    CurrentColumnGrid.Columns(0).HeaderText = ColumnHeaders(columnIndex)
                    CurrentColumnGrid.Columns(1).Visible = False
                    CurrentColumnGrid.Enabled = True
                    NextColumnGrid.Columns(0).Visible = True
                    NextColumnGrid.Columns(0).HeaderText = ColumnHeaders(4)
                    NextColumnGrid.Columns(1).Visible = True
                    NextColumnGrid.Columns(1).HeaderText = ColumnHeaders(5)
                ' CurrentColumnGrid is disabled and titled with column 3's header, while the
                ' paired choices appear in NextColumnGrid.
                Case 4, 5
                    CurrentColumnGrid.Columns(0).Visible = True
                    CurrentColumnGrid.Columns(0).HeaderText = ColumnHeaders(3)
                    CurrentColumnGrid.Columns(1).Visible = False
                    CurrentColumnGrid.Enabled = False
                    NextColumnGrid.Columns(0).Visible = True
                    NextColumnGrid.Columns(0).HeaderText = ColumnHeaders(4)
                    NextColumnGrid.Columns(1).Visible = True
                    NextColumnGrid.Columns(1).HeaderText = ColumnHeaders(5)
                ' These columns hide every helper column, and LoadOptionsGrid has no list for
                ' them.
                Case 6, 7, 8, 9, 11
                    CurrentColumnGrid.Columns(0).Visible = False
                    CurrentColumnGrid.Columns(1).Visible = False
                    CurrentColumnGrid.Enabled = True
                    NextColumnGrid.Columns(0).Visible = False
                    NextColumnGrid.Columns(1).Visible = False
            End Select
            Dim absehen2 As Boolean
            ' Columns 4 and 5 are treated as column 3 from here on, and absehen2 records this so
            ' the current grid is emptied at the end. Example: columnIndex 5 loads column 3's list
            ' into CurrentColumnGrid and, when valueFound is set, the paired 4/5 lists into
            ' NextColumnGrid, after which CurrentColumnGrid is cleared.
            If columnIndex = 4 OrElse columnIndex = 5 Then
                columnIndex = 3
                absehen2 = True
            End If
            ' If this column of the main grid is hidden, the helper grids keep their previous
            ' rows.
            If Not (dgvUnterlagen.Columns(columnIndex).Visible) Then Exit Sub
            Dim valueFound As Boolean = False
            CurrentColumnGrid.Rows.Clear()
            NextColumnGrid.Rows.Clear()
            LoadOptionsGrid(columnIndex, CurrentColumnGrid, valueFound)
            ' With no rows or a blank selected row, this exits before the next column loads and
            ' before the placeholders and the absehen2 clearing.
            If dgvUnterlagen.Rows.Count = 0 OrElse IsRowBlank(dgvUnterlagen.SelectedCells(0).RowIndex) Then Exit Sub

            ' The next column's options load only when column 1 is selected, or when the current
            ' cell matched a listed value, the current grid has rows, and SelectedItemId differs
            ' from resource 29313.
            If columnIndex = 1 OrElse (valueFound = True AndAlso CurrentColumnGrid.Rows.Count <> 0 AndAlso SelectedItemId.ToString <> ResourceStrings.LookupString(29313) AndAlso Not columnIndex = 4) Then
                LoadOptionsGrid(columnIndex + 1, NextColumnGrid, valueFound)
            End If

            ' An empty helper grid gets one placeholder row with the same resource string in both
            ' cells; column 11 is excluded.
            If CurrentColumnGrid.Rows.Count = 0 AndAlso Not (columnIndex = 11) Then
                CurrentColumnGrid.Rows.Add()
                CurrentColumnGrid.Rows(0).Cells(0).Value = ResourceStrings.LookupString(472579)
                CurrentColumnGrid.Rows(0).Cells(1).Value = ResourceStrings.LookupString(472579)
            End If
            If NextColumnGrid.Rows.Count = 0 AndAlso Not (columnIndex = 11) Then
                NextColumnGrid.Rows.Add()
                NextColumnGrid.Rows(0).Cells(0).Value = ResourceStrings.LookupString(472579)
                NextColumnGrid.Rows(0).Cells(1).Value = ResourceStrings.LookupString(472579)
            End If

            ' For columns 4 and 5 this also removes any placeholder row added above.
            If absehen2 = True Then CurrentColumnGrid.Rows.Clear()

            CurrentColumnGrid.Update()
            NextColumnGrid.Update()
            ' Unselects the first selected cell, so neither helper grid starts with a highlighted
            ' option.
            If CurrentColumnGrid.SelectedCells.Count > 0 Then
                CurrentColumnGrid.SelectedCells(0).Selected = False
            End If
            If NextColumnGrid.SelectedCells.Count > 0 Then
                NextColumnGrid.SelectedCells(0).Selected = False
            End If

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of a newly added row. The scan from startRow stops at the first row that
    ''' is blank, already has a value in columnIndex, or, for columnIndex above 0, has anything in
    ''' the columns before it; a row is inserted at that position, and otherwise one is appended at
    ''' the end. The current cell then moves to that row in the caller's column.
    ''' </summary>
    Private Function FindNextEmptyRow(ByVal startRow As Int32, ByVal columnIndex As Int32) As Int32
        Dim foundRow As Int32 = -1
        Try
            ' colSpalte keeps the caller's column for the final CurrentCell, because column 5 is
            ' scanned as column 4.
            Dim colSpalte As Int32 = columnIndex
            If (columnIndex = 5) Then columnIndex = 4

            For i As Int32 = startRow To dgvUnterlagen.Rows.Count - 1
                If (IsRowBlank(i) OrElse Not String.IsNullOrEmpty(dgvUnterlagen.Rows(i).Cells(columnIndex).Value)) Then
                    foundRow = i
                    Exit For
                Else
                    ' For column 0, a non-blank row whose column 0 is empty is passed over, since
                    ' there are no earlier columns to check.
                    If columnIndex <> 0 AndAlso Not (IsRowEmptyUpTo(i, columnIndex)) Then
                        foundRow = i
                        Exit For
                    End If
                End If
            Next

            If foundRow = -1 Then
                ' When no stopping row is found, a row is appended with the last row's number plus
                ' one, and the last index is used. An empty grid makes the Rows lookup throw,
                ' which is caught, and -1 is returned.
                AddNewRow(CInt(dgvUnterlagen.Rows(dgvUnterlagen.Rows.Count - 1).Cells(ResourceStrings.LookupString(1733)).Value) + 1)
                foundRow = dgvUnterlagen.Rows.Count - 1
            Else
                ' The numbers of foundRow and the rows below it rise by one, and the new row takes
                ' foundRow's old number; for example, if foundRow holds 7, the rows from it get 8,
                ' 9 and so on, and the new row gets 7.
                Dim AutoNumID As Int32 = ShiftRowNumbers(foundRow)
                AddNewRow(AutoNumID)

            End If

            dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(foundRow).Cells(colSpalte)
            Return foundRow
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' Returns -1 if the failure came before a row was found.
            Return foundRow
        End Try
    End Function

    ''' <summary>
    ''' Appends a row to the DataTable behind DataBindingSource with columns 0 to 7 set to empty
    ''' strings, the ObjID field and the number autoNumber. It then sorts the grid ascending on its
    ''' current sort column, so the row moves to its place in that order.
    ''' </summary>
    Private Sub AddNewRow(ByVal autoNumber As Int32)
        Try
            ' DataSource is expected to be a DataTable; any other type makes this assignment
            ' throw, and the exception is caught.
            Dim table As DataTable = DataBindingSource.DataSource
            Dim newRow As DataRow = table.NewRow()
            For col As Int32 = 0 To 7
                newRow(col) = ""
            Next
            newRow(ResourceStrings.LookupString(478661)) = ObjID
            newRow(ResourceStrings.LookupString(1733)) = autoNumber
            table.Rows.Add(newRow)
            DataBindingSource.DataSource = table
            dgvUnterlagen.Sort(dgvUnterlagen.SortedColumn, System.ComponentModel.ListSortDirection.Ascending)
            dgvUnterlagen.Update()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Raises the number column by one in rowIndex and every row below it, and returns rowIndex's
    ''' old number so AddNewRow can fill the gap. Example: numbers 1, 2, 3 with rowIndex 1 become 1,
    ''' 3, 4, and 2 is returned. An empty grid returns 0 with nothing changed.
    ''' </summary>
    Private Function ShiftRowNumbers(ByVal rowIndex As Int32) As Int32
        If dgvUnterlagen.RowCount = 0 Then
            Return 0
        End If
        ' This read sits outside the Try, so an out-of-range rowIndex throws to the caller.
        Dim Nummer As Int32 = dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(1733)).Value

        Try
            For i As Int32 = dgvUnterlagen.RowCount - 1 To rowIndex Step -1
                dgvUnterlagen.Rows(i).Cells(ResourceStrings.LookupString(1733)).Value = CInt(dgvUnterlagen.Rows(i).Cells(ResourceStrings.LookupString(1733)).Value) + 1
            Next
            Return Nummer
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return Nummer
        End Try
    End Function

    ''' <summary>
    ''' Searches upward from rowIndex for the nearest row whose column 0 is empty or which is blank,
    ''' defaulting to row 0. It then inserts a numbered row at that position, refreshes the linked
    ''' counts and focuses column 1 of that row index.
    ''' </summary>
    Private Sub InsertRowBelow(ByVal rowIndex As Int32, ByVal columnIndex As Int32)
        Try
            Dim targetRow As Int32 = 0
            For i As Int32 = rowIndex To 0 Step -1
                If String.IsNullOrEmpty(dgvUnterlagen.Rows(i).Cells(0).Value) OrElse IsRowBlank(i) Then
                    targetRow = i
                    Exit For
                End If
            Next
            Dim AutoNumID As Int32 = ShiftRowNumbers(targetRow)
            AddNewRow(AutoNumID)
            FillLinkedCounts()
            dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(targetRow).Cells(1)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Empties columns 0 to 7 of a row, the same columns AddNewRow sets to empty strings.
    ''' </summary>
    Private Sub ClearRowCells(ByVal rowIndex As Int32)
        Try
            For col As Int32 = 0 To 7
                With dgvUnterlagen.Rows(rowIndex).Cells(col)
                    .Value = ""
                End With
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Handles NewRowButton: when rows exist, a selection dialog offers where to add the row;
    ''' otherwise the first row is created directly. Either way, the cursor then moves on through
    ''' MoveToNextEditableCell.
    ''' </summary>
    Private Sub OnSelectionDialogClick(ByVal sender As Object, ByVal e As EventArgs) Handles NewRowButton.Click
        Try
            If (dgvUnterlagen.Rows.Count > 0) Then
                Dim key As Int32
                Dim s1 As New lorreVel.frmAuswahl
                With s1
                    .Text = ResourceStrings.LookupString(472847)
                    .lblAuswahl.Text = ResourceStrings.LookupString(472953)
                    .btn1.Text = ResourceStrings.LookupString(472204)
                    .btn2.Text = ResourceStrings.LookupString(472306)
                    .btn3.Text = ResourceStrings.LookupString(546)
                    .strTool1 = ResourceStrings.LookupString(472313)
                    .strTool2 = ResourceStrings.LookupString(472124)
                    .strTool3 = ResourceStrings.LookupString(546)
                    .strHelp = Me.Name
                    .btn1.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    .btn2.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    .btn3.Image = My.Resources.vtt.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    ' ShowDialog is modal, so iAuswahl is read only after the dialog closes.
                    .ShowDialog()
                    key = .iAuswahl
                End With
                s1.Dispose()
                ' Choice 0 inserts relative to the current cell's row, choice 1 appends after the
                ' last row, and any other choice returns without moving the cursor.
                If key = 0 Then
                    InsertRowBelow(dgvUnterlagen.CurrentCell.RowIndex, 0)
                Else
                    If key = 1 Then
                        ' The new number is the last displayed row's number plus one.
                        Dim AutoNumID As Int32 = dgvUnterlagen.Rows(dgvUnterlagen.Rows.Count - 1).Cells(ResourceStrings.LookupString(1733)).Value
                        AddNewRow(AutoNumID + 1)
                        dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(dgvUnterlagen.Rows.Count - 1).Cells(0)
                    Else
                        Exit Sub
                    End If
                End If
            Else
                ' With no rows, ShiftRowNumbers returns 0, so the first row gets number 0, and
                ' CatalogComboBox is disabled.
                Dim AutoNumID As Int32 = ShiftRowNumbers(0)
                AddNewRow(AutoNumID)
                dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(dgvUnterlagen.Rows.Count - 1).Cells(0)
                CatalogComboBox.Enabled = False
            End If
            MoveToNextEditableCell(ResourceStrings.LookupString(472069))
            dgvUnterlagen.Update()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first index in ColumnHeaders whose text equals headerText. No match gives 0, the
    ''' same result as a match on the first header, and a caught exception also yields 0.
    ''' </summary>
    Private Function FindHeaderIndex(ByVal headerText As String) As Int32
        Try
            For i As Int32 = 0 To ColumnHeaders.Count - 1
                If (ColumnHeaders(i) = headerText) Then
                    Return i
                End If
            Next
            Return 0
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Walks down from rowIndex through rows that are not blank, have columns 0 to 3 empty and have
    ''' a value in columnIndex, and returns the first such row that lacks that value. Reaching a row
    ''' with something in columns 0 to 3, or a blank row, returns the row above it. The result is
    ''' clamped to the last row index.
    ''' </summary>
    Private Function FindNextRowWithValue(ByVal rowIndex As Int32, ByVal columnIndex As Int32) As Int32
        Try
            ' The loop counter only bounds the number of iterations; rowIndex itself moves and
            ' stays equal to i.
            For i As Int32 = rowIndex To dgvUnterlagen.Rows.Count - 1
                ' Example: starting at 5, where rows 5 and 6 fill only column 4 and row 7 leaves
                ' it empty, returns 7; if row 7 instead had column 3 filled, it returns 6.
                If (Not IsRowEmptyUpTo(rowIndex, 4) OrElse IsRowBlank(rowIndex)) Then
                    rowIndex = rowIndex - 1
                    Exit For
                Else
                    If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(rowIndex).Cells(columnIndex).Value) Then
                        rowIndex = rowIndex + 1
                        Continue For
                    Else
                        Exit For
                    End If
                End If
            Next
            ' Running past the end leaves rowIndex equal to Rows.Count, and this brings it back to
            ' the last row.
            If (rowIndex > dgvUnterlagen.Rows.Count - 1) Then
                rowIndex = dgvUnterlagen.Rows.Count - 1
            End If
            Return rowIndex

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Puts value into the main grid. If a cell is being edited in the same column, value is
    ''' spliced into its text at the saved selection and value returns that combined text. Otherwise
    ''' value goes into the target row, or into a newly inserted row when that cell is taken, and
    ''' rowIndex returns the row written to.
    ''' </summary>
    Private Sub CommitCellEdit(ByRef rowIndex As Int32, ByRef columnIndex As Int32, ByRef value As String)
        Try
            With _activeCell
                ' Only the column of _activeCell is compared, not its row.
                Dim isSameCell As Boolean = (_activeCell IsNot Nothing AndAlso .ColumnIndex = columnIndex)
                If (isSameCell = True) Then

                    Dim text As String = _activeCell.Value.ToString
                    ' _cellEditSelection holds a start and a length: with text abcdef and
                    ' selection (2, 3), cde is removed to give abf, and inserting X at 2 gives
                    ' abXf.
                    If (_cellEditSelection(1) > 0) Then
                        text = text.Remove(_cellEditSelection(0), _cellEditSelection(1))
                    End If
                    value = text.Insert(_cellEditSelection(0), value)
                    _activeCell.Value = value
                Else

                    ' For columns 4 and 5, the target is tied to the nearest row at or above
                    ' rowIndex that has column 3 filled.
                    If columnIndex = 4 OrElse columnIndex = 5 Then
                        Dim markerRow As Int32
                        For markerRow = rowIndex To 0 Step -1
                            If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(markerRow).Cells(3).Value) Then
                                Exit For
                            End If
                        Next
                        ' If no such row exists, the For loop leaves markerRow at -1, and rowIndex
                        ' is kept.
                        If (markerRow <> -1) Then
                            ' When the marker row already has this column filled, the search
                            ' continues in the rows under it through FindNextRowWithValue.
                            If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(markerRow).Cells(columnIndex).Value) Then
                                rowIndex = FindNextRowWithValue(markerRow + 1, columnIndex)
                            Else
                                rowIndex = markerRow
                            End If
                        End If
                    End If
                    If String.IsNullOrEmpty(dgvUnterlagen.Rows(rowIndex).Cells(columnIndex).Value) Then
                        ' With at most one row in the grid, writing a value disables
                        ' CatalogComboBox.
                        If dgvUnterlagen.Rows.Count <= 1 Then
                            CatalogComboBox.Enabled = False
                        End If
                        dgvUnterlagen.Rows(rowIndex).Cells(columnIndex).Value = value
                        If (columnIndex = 1) Then
                            ' Writing column 1 also fills the resource 65165 column with
                            ' LookupCountByProject for the value in the resource 478680 column,
                            ' which makes the row count as not blank in IsRowBlank.
                            dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(65165)).Value = LookupCountByProject(dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(478680)).Value).ToString
                        End If

                        dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(rowIndex).Cells(columnIndex)
                    Else
                        ' When the target cell is occupied, FindNextEmptyRow inserts a new row at
                        ' the next suitable position from rowIndex + 1, and the value goes there.
                        rowIndex = FindNextEmptyRow(rowIndex + 1, columnIndex)
                        dgvUnterlagen.Rows(rowIndex).Cells(columnIndex).Value = value
                        If (columnIndex = 1) Then
                            dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(65165)).Value = LookupCountByProject(dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(478680)).Value).ToString
                        End If
                    End If
                    ' In the comment column, a row whose resource 65165 column is empty gets
                    ' resource 29313 written to column 8.
                    If columnIndex = _commentColumn AndAlso String.IsNullOrEmpty(dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(65165)).Value) Then
                        dgvUnterlagen.Rows(rowIndex).Cells(8).Value = ResourceStrings.LookupString(29313)
                    End If
                End If
                ' Both branches finish by advancing the cursor and resetting the edit state.
                MoveToNextEditableCell(ResourceStrings.LookupString(472069))
                ResetCellEditState()
            End With
            dgvUnterlagen.Update()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reads properties of the clicked NextColumnGrid late-bound through CallByName, using property
    ''' names from resource strings, and returns early when the first lookup chain yields 0.
    ''' </summary>
    Private Sub OnCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles NextColumnGrid.CellMouseDown
        If (CallByName(CallByName(sender, ResourceStrings.LookupString(472079), CallType.Get), ResourceStrings.LookupString(472177), CallType.Get) = 0) Then
            Exit Sub
        End If
        Dim selectedValue As String = CStr(CallByName(CallByName(sender, ResourceStrings.LookupString(472079), CallType.Get, 0), ResourceStrings.LookupString(44094), CallType.Get))
    End Sub

End Class
