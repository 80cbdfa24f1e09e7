' Keeps the attachment grid dgvUnterlagen of frmUnterlage in step with clicks, deletions and the
' catalog combo box. Clicks in the two column grids write a value into the selected grid row. The
' delete button clears a cell and the cells that depend on it, then compacts the grid by shifting
' lower values up and dropping blank rows. Linked database rows are moved along through DBDaten.
' Editing stops early when PermissionLevel or AccessLevel is below 2, and most handlers pass
' exceptions to clsJvErr.jvErr.
Imports lorreVel

Partial Public Class frmUnterlage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the value for the selected row of dgvUnterlagen from the sender, which is read
    ''' late-bound with CallByName and member names from ResourceStrings, so the clicked grid's own
    ''' row is not the target row.
    ''' </summary>
    Private Sub HandleCellClick(e As Object, g As DataGridViewCellEventArgs) _
           Handles CurrentColumnGrid.CellClick, NextColumnGrid.CellClick
        Try
            ' Reads a property of the sender, then a property of that result; a result of 0 means
            ' there is nothing to take, so the click ends here.
            Dim l As Boolean = CallByName(CallByName(e, ResourceStrings.LookupString(472079), CallType.Get),
                                          ResourceStrings.LookupString(472177), CallType.Get) = 0
            If l Then
                Exit Sub
            End If
            ' An empty grid gets a first row made current, so the value has a target; a filled
            ' grid with no selection ignores the click.
            If dgvUnterlagen.Rows.Count = 0 Then
                AddNewRow(ShiftRowNumbers(0))
                dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(dgvUnterlagen.Rows.Count() - 1).Cells(0)
            ElseIf dgvUnterlagen.SelectedCells.Count = 0 Then
                Exit Sub
            End If
            ' RowIndex -1 is the header row of the clicked grid, which carries no value.
            If g.RowIndex = -1 Then
                Exit Sub
            End If
            Dim i As Integer = dgvUnterlagen.SelectedCells(0).RowIndex
            Dim j As String = CallByName(CallByName(e, ResourceStrings.LookupString(472079), CallType.Get, 0),
                                         ResourceStrings.LookupString(44094), CallType.Get)
            Dim k As Integer
            Dim zeile As Object
            ' The permission check comes after the empty-grid row has been added, so that row is
            ' added at any permission level.
            If PermissionLevel < 2 Then Exit Sub
            zeile = CallByName(CallByName(e, ResourceStrings.LookupString(472187), CallType.Get,
                                          CallByName(CallByName(e, ResourceStrings.LookupString(472079), CallType.Get, 0),
                                                     ResourceStrings.LookupString(472163), CallType.Get)),
                               ResourceStrings.LookupString(472151), CallType.Get)
            ' The column index is looked up from a header value read from the sender, not taken
            ' from the clicked column.
            k = FindHeaderIndex(zeile)
            ' An empty value calls a method on the sender instead of writing into dgvUnterlagen.
            If j = "" Then
                CallByName(e, ResourceStrings.LookupString(472156), CallType.Method)
            Else
                CommitCellEdit(i, k, j)
            End If
            dgvUnterlagen.Focus()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Sets the button states first, then the delete button state.
    ''' </summary>
    Private Sub HandleFormLoad(e As Object, g As System.EventArgs)
        UpdateButtonStates()
        UpdateDeleteButtonState()
    End Sub



    ''' <summary>
    ''' Clears column g of row e and, through RefreshRowRange, the columns that depend on it; o is
    ''' the last row of the range. The AttachmentType value is used directly as the cell index.
    ''' Example: g = 3 refreshes types 4 and 5 over the range, then blanks Cells(3) of row e.
    ''' </summary>
    Private Sub FillColumn(e As Integer, g As frmUnterlage.AttachmentType, ByRef o As Integer)
        Try
            Select Case g
                Case 0
                    RefreshRowRange(e, 1, o)
                Case 1
                    RefreshRowRange(e, 2, o)
                    RefreshRowRange(e, 3, o)
                    RefreshRowRange(e, frmUnterlage.AttachmentType.Freitext, o)
                    RefreshRowRange(e, frmUnterlage.AttachmentType.Bilder, o)
                Case 3
                    RefreshRowRange(e, 4, o)
                    RefreshRowRange(e, 5, o)
                Case frmUnterlage.AttachmentType.Bilder
                    ' Only the Bilder type reaches the database, by running the row's query in
                    ' LoadRecord.
                    LoadRecord(e)
            End Select
            ' A Bilder cell whose row still has a value in column 1 gets a looked-up text instead
            ' of being blanked.
            If g = frmUnterlage.AttachmentType.Bilder AndAlso
                    Not String.IsNullOrEmpty(dgvUnterlagen.Rows(e).Cells(1).Value) Then
                dgvUnterlagen.Rows(e).Cells(g).Value = ResourceStrings.LookupString(29313)

            Else
                dgvUnterlagen.Rows(e).Cells(g).Value = ""
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Walks from row o down to row e and runs FillColumn for type g on each row, then recounts the
    ''' linked entries. A start row past the grid end does nothing, and when o is below e the loop
    ''' is empty and only the recount runs.
    ''' </summary>
    Private Sub RefreshRowRange(e As Integer, g As frmUnterlage.AttachmentType, o As Integer)
        Try
            If e > dgvUnterlagen.Rows.Count - 1 Then
                Exit Sub
            End If
            For k As Integer = o To e Step -1
                FillColumn(k, g, o)
            Next
            FillLinkedCounts()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shifts the values of e rows up by one, starting at the selected row, within the column group
    ''' of the selected column. Example: selected row 2, column 4, e = 2 gives row 2 the value from
    ''' row 3 and row 3 the value from row 4, and blanks row 4.
    ''' </summary>
    Private Sub MoveCellsUp(e As Integer)
        Try
            Dim i As Integer = dgvUnterlagen.SelectedCells(0).RowIndex
            Dim k As Integer = dgvUnterlagen.SelectedCells(0).ColumnIndex
            Dim j As Integer
            Dim g() As Integer
            Select Case k
                Case 1
                    g = {1, 2, 3, 4, 5, 6, 11}
                Case 2, 3
                    g = {2, 3, 4, 5}
                Case 4
                    g = {4}
                Case 5
                    g = {5}
            End Select
            For j = i To i + e - 1
                For k = 0 To g.Count - 1
                    ' Column 11 is not copied here; MoveRecordUp moves it and also repoints its
                    ' database rows.
                    If g(k) = 11 Then
                        MoveRecordUp(j)
                        Continue For
                    End If
                    dgvUnterlagen.Rows(j).Cells(g(k)).Value = dgvUnterlagen.Rows(j + 1).Cells(g(k)).Value
                    dgvUnterlagen.Rows(j + 1).Cells(g(k)).Value = ""
                Next
            Next
            ' Rows emptied by the shift are removed bottom-up, so the indices of the rows still to
            ' be checked do not move.
            For j = i + e - 1 To i Step -1
                If IsRowBlank(j + 1) Then
                    dgvUnterlagen.Rows.RemoveAt(j + 1)
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows below row e that belong to the same entry and pulls them up with
    ''' MoveCellsUp; callers pass the selected row. The count starts at 1 and grows for each
    ''' non-blank row whose column 0 is empty and whose parent column is empty. The last grid row is
    ''' never counted. Example: e = 5, rows 6 and 7 qualify, row 8 has a column 0 value, so
    ''' MoveCellsUp(3) copies rows 6, 7 and 8 into rows 5, 6 and 7.
    ''' </summary>
    Private Sub CollapseBlankRows(e As Integer)
        Try
            Dim j As Integer = dgvUnterlagen.SelectedCells(0).ColumnIndex
            If e >= dgvUnterlagen.Rows.Count - 1 Then
                Exit Sub
            End If
            Dim i As Integer = 1
            For k As Integer = e + 1 To dgvUnterlagen.Rows.Count - 2
                If IsRowBlank(k) OrElse
           Not String.IsNullOrEmpty(dgvUnterlagen.Rows(k).Cells(0).Value) Then
                    Exit For
                End If
                ' The parent test depends on the selected column. Columns 2 and 3 stop at a row
                ' where either of them is filled, and columns 4 and 5 stop at a value in column 3.
                Select Case j
                    Case 1
                        If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(k).Cells(j).Value) Then
                            Exit For
                        End If
                    Case 2, 3
                        If Not (String.IsNullOrEmpty(dgvUnterlagen.Rows(k).Cells(2).Value) AndAlso
                                String.IsNullOrEmpty(dgvUnterlagen.Rows(k).Cells(3).Value)) Then
                            Exit For
                        End If
                    Case 4, 5
                        If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(k).Cells(3).Value) Then
                            Exit For
                        End If
                End Select
                i += 1
            Next
            MoveCellsUp(i)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Moves the current cell up one row unless the selected row still holds a parent value at
    ''' level e. That is column 0 from level 1, column 1 from level 2 and column 3 from level 4. Row
    ''' 0 never moves.
    ''' </summary>
    Private Sub SelectPreviousRowIfEmpty(e As AttachmentType)
        Try
            If e >= 1 AndAlso Not String.IsNullOrEmpty(dgvUnterlagen.Rows(dgvUnterlagen.SelectedCells(0).RowIndex).Cells(0).Value) Then
                Exit Sub
            End If
            If e >= 2 AndAlso Not String.IsNullOrEmpty(dgvUnterlagen.Rows(dgvUnterlagen.SelectedCells(0).RowIndex).Cells(1).Value) Then
                Exit Sub
            End If
            If e >= 4 AndAlso Not String.IsNullOrEmpty(dgvUnterlagen.Rows(dgvUnterlagen.SelectedCells(0).RowIndex).Cells(3).Value) Then
                Exit Sub
            End If
            If dgvUnterlagen.SelectedCells(0).RowIndex > 0 Then
                dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(dgvUnterlagen.SelectedCells(0).RowIndex - 1).Cells(dgvUnterlagen.SelectedCells(0).ColumnIndex)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Deleting a cell clears the cell and the rows below it that hang under it, then removes
    ''' emptied rows and closes gaps. It needs PermissionLevel 2 or more and a selection.
    ''' </summary>
    Private Sub HandleDeleteClick(e As Object, g As System.EventArgs) _
             Handles DeleteRowButton.Click
        Try
            If PermissionLevel < 2 Then Exit Sub
            If dgvUnterlagen.SelectedCells.Count > 0 Then
                Dim l As Integer = dgvUnterlagen.SelectedCells(0).RowIndex
                Dim i As Integer = dgvUnterlagen.SelectedCells(0).ColumnIndex
                Dim j As Integer = l
                ' A row with nothing in it is removed at once, without asking.
                If IsRowBlank(l) Then
                    dgvUnterlagen.Rows.RemoveAt(l)
                    Exit Sub
                End If
                ' Only columns 0, 1, 3 and 11 ask for confirmation, and column 11 uses its own
                ' message.
                If {0, 1, 3}.Contains(i) Then
                    If MsgBox(ResourceStrings.LookupString(472141), vbYesNo, ResourceStrings.LookupString(15481)) =
                                 MsgBoxResult.No Then
                        Exit Sub
                    End If
                ElseIf i = 11 Then
                    If MsgBox(ResourceStrings.LookupString(472533), vbYesNo, ResourceStrings.LookupString(15481)) =
                                MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                ' Finds the last row j of the block. Rows after l belong to it while they are not
                ' blank and column i is empty. Example: l = 2, column 2, row 3 empty in column 2
                ' and row 4 filled gives j = 3.
                For k As Integer = l To dgvUnterlagen.Rows.Count - 1
                    If IsRowBlank(k) OrElse (k <> l AndAlso Not String.IsNullOrEmpty(dgvUnterlagen.Rows(k).Cells(i).Value)) Then
                        Exit For
                    Else
                        j = k
                    End If
                Next
                RefreshRowRange(l, i, j)
                ' Repaints the cleared values before rows are removed.
                dgvUnterlagen.Update()

                ' Walks bottom-up so that removing a row does not shift rows not yet checked. The
                ' current cell is moved up first when it sits on a row about to go.
                For k As Integer = j To l Step -1
                    If IsRowBlank(k) Then
                        If dgvUnterlagen.SelectedCells(0).RowIndex = k AndAlso dgvUnterlagen.SelectedCells(0).RowIndex >
                        0 Then
                            dgvUnterlagen.CurrentCell =
                         dgvUnterlagen.Rows(dgvUnterlagen.SelectedCells(0).RowIndex - 1).Cells(
                         dgvUnterlagen.SelectedCells(0).ColumnIndex)
                        End If
                        dgvUnterlagen.Rows.RemoveAt(k)
                    End If
                Next

                ' When the selected cell is now empty in a row that still has content, the lower
                ' rows are pulled up. For column 2 this needs columns 3 and 1 of row l to be
                ' empty, and for column 3 columns 2 and 1.
                If dgvUnterlagen.SelectedCells.Count > 0 Then
                    If String.IsNullOrEmpty(dgvUnterlagen.SelectedCells(0).Value) AndAlso
                 Not IsRowBlank(dgvUnterlagen.SelectedCells(0).RowIndex) Then
                        Select Case i
                            Case 1
                                CollapseBlankRows(dgvUnterlagen.SelectedCells(0).RowIndex)
                            Case 2
                                If String.IsNullOrEmpty(dgvUnterlagen.Rows(l).Cells(3).Value) AndAlso
                            String.IsNullOrEmpty(dgvUnterlagen.Rows(l).Cells(1).Value) Then
                                    CollapseBlankRows(dgvUnterlagen.SelectedCells(0).RowIndex)
                                End If
                            Case 3
                                If String.IsNullOrEmpty(dgvUnterlagen.Rows(l).Cells(2).Value) AndAlso
                            String.IsNullOrEmpty(dgvUnterlagen.Rows(l).Cells(1).Value) Then
                                    CollapseBlankRows(dgvUnterlagen.SelectedCells(0).RowIndex)
                                End If
                            Case 4, 5
                                CollapseBlankRows(dgvUnterlagen.SelectedCells(0).RowIndex)
                        End Select
                        If String.IsNullOrEmpty(dgvUnterlagen.Rows(dgvUnterlagen.SelectedCells(0).RowIndex).Cells(i).Value) Then
                            SelectPreviousRowIfEmpty(i)
                        End If
                    End If
                Else
                    ' With no selection left, the last row in column i becomes current, but only
                    ' while at least two rows remain.
                    If dgvUnterlagen.Rows.Count - 1 > 0 Then
                        dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(dgvUnterlagen.Rows.Count() - 1).Cells(i)

                    End If
                End If
                MoveToNextEditableCell(ResourceStrings.LookupString(472069))
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs a query built from the row's ID cell and ProjectName against AppGlobals.FDB.
    ''' </summary>
    Private Sub LoadRecord(e As Integer)
        Try
            Dim i As Integer = dgvUnterlagen.Rows(e).Cells(ResourceStrings.LookupString(478680)).Value
            Dim j As DBDaten
            j = New DBDaten(AppGlobals.FDB)
            j.HoleDaten(ResourceStrings.LookupString(472432) & i & ResourceStrings.LookupString(472401) & ProjectName & ResourceStrings.LookupString(22239), True, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Moves the linked records of row e + 1 to row e. It loads the rows for the lower row's ID,
    ''' writes the upper row's ID into their first column, saves them, and then moves the column 11
    ''' display text up.
    ''' </summary>
    Private Sub MoveRecordUp(e As Integer)
        Try
            Dim i As Integer = dgvUnterlagen.Rows(e).Cells(ResourceStrings.LookupString(478680)).Value
            Dim j As Integer = dgvUnterlagen.Rows(e + 1).Cells(ResourceStrings.LookupString(478680)).Value
            Dim k As DBDaten = New DBDaten(AppGlobals.FDB)
            k.HoleDaten(ResourceStrings.LookupString(472384) & j & ResourceStrings.LookupString(472401) & ProjectName & ResourceStrings.LookupString(22239), True, False)
            For m As Integer = 0 To k.Tabelle.Rows.Count() - 1
                k.Tabelle.Rows(m)(0) = i
            Next
            k.Speichern("", Nothing)
            dgvUnterlagen.Rows(e).Cells(11).Value = dgvUnterlagen.Rows(e + 1).Cells(11).Value
            dgvUnterlagen.Rows(e + 1).Cells(11).Value = ""
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Below the needed access or permission the buttons keep their current state. Otherwise the
    ''' underlay button follows whether rows exist, and delete needs exactly one selected cell.
    ''' </summary>
    Private Sub UpdateButtonStates()
        Try
            If AccessLevel < 2 Or PermissionLevel < 2 Then Exit Sub
            If dgvUnterlagen.Rows.Count > 0 Then
                UnderlayButton.Enabled = True
                If dgvUnterlagen.SelectedCells.Count = 1 Then
                    DeleteRowButton.Enabled = True
                Else
                    DeleteRowButton.Enabled = False
                End If
            Else
                UnderlayButton.Enabled = False
                DeleteRowButton.Enabled = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' F1 opens the help document at a destination named after the form.
    ''' </summary>
    Private Sub HandleHelpKey(e As Object, g As KeyEventArgs)
        If g.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Shows the help film named after the form.
    ''' </summary>
    Private Sub HandleFilmClick(e As Object, g As System.EventArgs) _
                                            Handles CameraPictureBox.Click
        Hilfe.showFilm(Me.Name.ToString())
    End Sub
    ''' <summary>
    ''' A false result from ButtonPanel.CloseNachricht cancels the close before any cleanup or
    ''' settings are written.
    ''' </summary>
    Private Sub HandleFormClosing(e As Object, g As FormClosingEventArgs)
        Dim p_Size As Size

        If Not ButtonPanel.CloseNachricht() Then
            g.Cancel = True
            Exit Sub
        End If
        ' A pending insert runs a query for ObjID; otherwise the record lock for ObjID is
        ' released.
        If HasPendingInsert Then
            Dim k As DBDaten = New DBDaten(AppGlobals.FDB)
            k.HoleDaten(ResourceStrings.LookupString(473748) & ObjID, True, False)
        Else
            DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(478336), ObjID)
        End If
        ' A maximized window is stored as size -1 by -1 instead of its screen size.
        If Me.WindowState = System.Windows.Forms.
                FormWindowState.Maximized Then
            p_Size.Width = -1
            p_Size.Height = -1


            My.Settings.frmUnterlageSize = p_Size

        Else
            My.Settings.frmUnterlageSize = Me.Size
        End If

        My.Settings.frmSgpClsStart = Me.Location


        ' Saves the settings, then processes pending window messages before the form goes.
        My.Settings.Save()
        Application.DoEvents()
    End Sub
    Private Sub CloseForm()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Saves only when ButtonPanel reports changes and closes with DialogResult OK only if IsSaved
    ''' is set, so an unsaved form stays open.
    ''' </summary>
    Public Sub Schliessen()
        If ButtonPanel.HasChanged Then
            Speichern()
        End If
        If IsSaved Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the document status from the selected combo text, then sets up the grid columns and
    ''' marks the form as changed.
    ''' </summary>
    Private Sub HandleSelectionChanged(e As Object, g As System.EventArgs) _
                Handles CatalogComboBox.SelectedIndexChanged

        Try
            Dim zt() As String

            ' The item text is a label, a separator and the status, as built in LoadLookupItems.
            ' Text without the separator makes zt(1) throw, which the Catch handles.
            zt = Split(CatalogComboBox.Text, ResourceStrings.LookupString(44738))
            Me.DocumentStatus = Trim(zt(1))
            ' With exactly four items and text without a looked-up marker, the list is reloaded.
            If CatalogComboBox.Items.Count() = 4 AndAlso Not CatalogComboBox.Text.Contains(ResourceStrings.LookupString(473843)) Then
                RebindLookup()
            End If
            If CatalogComboBox.SelectedIndex > -1 Then
                If AccessLevel >= 2 Then
                    Me.NewRowButton.Enabled = True
                End If
            End If
            ConfigureGridColumns(0)
            ButtonPanel.HasChanged = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Fills o with the rows of query e run on g. Entries starting with a looked-up prefix are kept
    ''' only while DocumentStatus is 4.
    ''' </summary>
    Private Sub LoadLookupItems(e As String, g As DBDaten, o As List(Of String))
        Try
            With o
                .Clear()

            End With
            g.HoleDaten(e, True, False)
            For Each i As DataRow In g.Tabelle().Rows
                Dim t As String =
                                i(ResourceStrings.LookupString(323739)).ToString

                If (Me.DocumentStatus <> 4 AndAlso t.StartsWith(ResourceStrings.LookupString(473831))) Then
                    Continue For
                End If
                ' The 100 spaces push the appended value far to the right of the label.
                ' HandleSelectionChanged splits on the same separator to read it back.
                o.Add(t & Space(100) & ResourceStrings.LookupString(44738) & i(ResourceStrings.LookupString(473826)).ToString)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the combo box list and reselects the current status. The handler is detached so that
    ''' setting DataSource and SelectedIndex does not re-enter HandleSelectionChanged, and Finally
    ''' reattaches it even after an error.
    ''' </summary>
    Private Sub RebindLookup()
        Try
            RemoveHandler CatalogComboBox.SelectedIndexChanged, AddressOf _
                    HandleSelectionChanged
            Dim j As String
            ' The loop runs once and always leaves through Exit While.
            While True
                Dim g As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
                j = ResourceStrings.LookupString(473815)
                ' Unbinds the list first, because _lookupItems is the same list that gets cleared
                ' and refilled.
                CatalogComboBox.DataSource = Nothing
                LoadLookupItems(j, g, _lookupItems)
                CatalogComboBox.DataBindings.Clear()
                If _lookupItems.Count = 0 Then
                    CatalogComboBox.Items.Add("")
                    CatalogComboBox.Items.Remove("")
                Else
                    CatalogComboBox.DataSource = _lookupItems
                End If
                ' The status counts from 1 and the index from 0, so status 4 selects index 3; a
                ' status out of range throws into the Catch.
                CatalogComboBox.SelectedIndex = DocumentStatus - 1
                CatalogComboBox.SelectedItem = DocumentStatus - 1
                Exit While
            End While
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            AddHandler CatalogComboBox.SelectedIndexChanged, AddressOf _
                    HandleSelectionChanged
        End Try
    End Sub
End Class
