' Handles the document grid, the two sort grids, the name field and file drops on the documents
' button of this form. OpenDocumentDialog opens a modal document manager for the selected grid row
' and writes the returned document count back into that row. A header click on either sort grid
' flips that column's sort glyph and sorts that column in place, and BuildColumnKeys then stores
' the concatenated text of each of the four columns in _columnKeys. RebuildSortColumns compares
' fresh concatenations against those keys: a reordered column is re-sorted and a changed one has
' its glyph cleared. Dropped files go to the document form under the current ObjID, which the
' drag-enter handler requires to exist.
Partial Public Class frmUnterlage
    Inherits Form

    Private Sub OpenDocumentDialog()
        Try
            ' The row index is read before the access check and reused after the modal dialog
            ' closes, so the count is written back to the row that was selected when the dialog
            ' opened.
            Dim rowIndex As Integer = dgvUnterlagen.CurrentCell.RowIndex
            If AccessLevel < 2 Then Exit Sub
            Dim docId As Integer = -1
            ' The id comes from the cell in the column whose name is looked up, and a value of -1
            ' stops with a message before any dialog is built.
            docId = CInt(dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(478680)).Value)
            If docId = -1 Then
                MsgBox(ResourceStrings.LookupString(474057), MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim docForm As New frmDokuVerwaltung
            docForm.Tabelle = ResourceStrings.LookupString(477633)
            docForm.ExtNr = CStr(docId)
            docForm.ModID = CInt((0).ToString())
            docForm.bNurBilder = True
            docForm.Aufruftext = ResourceStrings.LookupString(473966) & dgvUnterlagen.Rows(rowIndex).Cells(1).Value.ToString()
            docForm.Text = ResourceStrings.LookupString(60403)
            docForm.PrmSt = AccessLevel
            ' The fade goes to the hosting parent form when this form is embedded, otherwise to
            ' this form; the fade-out after the dialog makes the same choice.
            If Me.ParentForm IsNot Nothing Then
                FadeEffect.BeginFadeIn(Me.ParentForm, False)
            Else
                FadeEffect.BeginFadeIn(Me, False)
            End If
            ' ShowDialog blocks until the manager closes, so anzahlDokumente read below includes
            ' the user's changes.
            docForm.ShowDialog()
            Dim row As DataGridViewRow = dgvUnterlagen.Rows(rowIndex)
            row.Cells(ResourceStrings.LookupString(65165)).Value = docForm.anzahlDokumente.ToString()
            ' This line can only enable the delete button, and only for AccessLevel exactly 2 with
            ' at least one document.
            If CInt(row.Cells(ResourceStrings.LookupString(65165)).Value.ToString()) > 0 And AccessLevel = 2 Then DeleteRowButton.Enabled = True
            If Me.ParentForm IsNot Nothing Then
                FadeEffect.BeginFadeOut(Me.ParentForm)
            Else
                FadeEffect.BeginFadeOut(Me)
            End If
        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub


#Region "Sortierung"

    ''' <summary>
    ''' Members carry explicit integer values; 8 to 10 are not assigned, so Bilder is 11.
    ''' </summary>
    Private Enum AttachmentType As Integer
        Unspecified = 0
        Documents = 1
        Links = 2
        Notes = 3
        Forms = 4
        Scans = 5
        Freitext = 6
        Templates = 7
        Bilder = 11
    End Enum

    ''' <summary>
    ''' Shared by both sort grids, with sender used late-bound as the grid. No glyph or a descending
    ''' one becomes ascending and an ascending one becomes descending, so the first click on a
    ''' column sorts ascending.
    ''' </summary>
    Private Sub ToggleColumnSort(sender As Object, e As DataGridViewCellMouseEventArgs) Handles NextColumnGrid.ColumnHeaderMouseClick, CurrentColumnGrid.ColumnHeaderMouseClick

        Try
            If sender.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.None OrElse sender.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                sender.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
            Else
                sender.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
            End If
            SortColumnValues(CType(sender, DataGridView), e.ColumnIndex)

            ' Keys are rebuilt after the sort so that a later RebuildSortColumns takes this order
            ' as its reference.
            BuildColumnKeys()

        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub

    ''' <summary>
    ''' Only the given column is rewritten, and the cells of the other column stay where they are,
    ''' so row pairs are not kept together. Example ascending on "b", "", "a", "&lt;neu&gt;": the
    ''' column becomes "a", "b", "", "&lt;neu&gt;".
    ''' </summary>
    Private Sub SortColumnValues(e As DataGridView, columnIndex As Integer)
        Try
            If (e.Rows.Count <= 0) Then Exit Sub
            Dim values As New System.Collections.Generic.List(Of String)()
            Dim emptyCount As Integer = 0
            For Each row As DataGridViewRow In e.Rows
                ' Empty cells and the "<neu>" entry are left out of the sort; empty cells are
                ' appended after the sorted values and "<neu>" once at the end.
                If Not String.IsNullOrEmpty(row.Cells(columnIndex).Value) _
                    AndAlso Not row.Cells(columnIndex).Value = "<neu>" Then
                    values.Add(row.Cells(columnIndex).Value)
                ElseIf String.IsNullOrEmpty(row.Cells(columnIndex).Value) Then
                    emptyCount += 1
                End If
            Next
            ' With SortOrder.None neither branch runs and the values keep their grid order;
            ' List.Sort uses the default culture-aware string comparison.
            If e.Columns(columnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                values.Sort()
            ElseIf e.Columns(columnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                values.Sort()
                values.Reverse()
            End If
            For j As Integer = 1 To emptyCount
                values.Add("")
            Next
            values.Add("<neu>")

            ' Rows are overwritten from the top, which fits the grid exactly when it holds one
            ' "<neu>" row, since exactly one is appended whatever number was read.
            For i As Integer = 0 To values.Count - 1
                e.Rows(i).Cells(columnIndex).Value = values(i).ToString()
            Next


        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub

    ''' <summary>
    ''' Concatenates each column's cells in row order into four strings laid out like _columnKeys,
    ''' with 0 and 1 from the current grid and 2 and 3 from the next grid, to detect changes since
    ''' the last BuildColumnKeys.
    ''' </summary>
    Private Sub RebuildSortColumns()
        Try
            Dim st0 As String = ""
            Dim st1 As String = ""
            Dim st2 As String = ""
            Dim st3 As String = ""
            For Each ro As Object In CurrentColumnGrid.Rows
                st0 += ro.Cells(0).Value.ToString()
                st1 += ro.Cells(1).Value.ToString()
            Next
            Dim rowCount As Integer = NextColumnGrid.Rows.Count
            For Each ro As Object In NextColumnGrid.Rows
                Dim firstValue As Object = ro.Cells(0).Value
                st2 += ro.Cells(0).Value.ToString()
                st3 += ro.Cells(1).Value.ToString()
            Next


            ApplyColumnSort(st0, 0)
            ApplyColumnSort(st1, 1)
            ApplyColumnSort(st2, 2)
            ApplyColumnSort(st3, 3)

            ' The current state becomes the reference for the next comparison.
            Call BuildColumnKeys()

        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub

    ''' <summary>
    ''' Equal char-code sums are taken as the same values in another order and are re-sorted by the
    ''' column's existing glyph, while different sums clear the glyph. Example: key "abc" (294)
    ''' against "cab" (294) re-sorts; "ad" and "bc" share the sum 197 and also take the re-sort
    ''' branch.
    ''' </summary>
    Private Sub ApplyColumnSort(sort As String, spalte As Integer)
        Try
            If Not SumCharCodes(sort) = SumCharCodes(_columnKeys(spalte)) Then
                ResetSortGlyph(spalte)
            Else
                If Not sort = _columnKeys(spalte) Then
                    If spalte < 2 Then
                        SortColumnValues(CurrentColumnGrid, spalte)
                    Else
                        ' Indexes 2 and 3 map to the next grid's columns 0 and 1 through Mod 2.
                        SortColumnValues(NextColumnGrid, spalte Mod 2)
                    End If
                End If
            End If
        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub

    ''' <summary>
    ''' Adds the Asc code of the leading character and removes that character until nothing is left.
    ''' "" gives 0, and so does Nothing, because VB string comparison treats Nothing as "". If an
    ''' exception is caught, the function ends without Return and yields 0.
    ''' </summary>
    Private Function SumCharCodes(sort As String) As Integer
        Try
            Dim total = 0 : Do While sort <> ""
                total += Asc(sort)
                sort = sort.Remove(0, 1)
            Loop
            Return total
        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Function

    Private Sub BuildColumnKeys()
        Try
            ' Starts again from four empty strings because the loops below append.
            _columnKeys = {"", "", "", ""}
            For Each row In CurrentColumnGrid.Rows
                _columnKeys(0) += row.Cells(0).Value.ToString()
                _columnKeys(1) += row.Cells(1).Value.ToString()
            Next
            For Each row In NextColumnGrid.Rows
                _columnKeys(2) += row.Cells(0).Value.ToString()
                _columnKeys(3) += row.Cells(1).Value.ToString()
            Next
            _columnKeys = _columnKeys
        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub

    Private Sub ResetSortGlyph(spalte As Integer)
        Try
            ' An index outside 0 to 3 matches no case and changes nothing.
            Select Case spalte
                Case 0 : CurrentColumnGrid.Columns(0).HeaderCell.SortGlyphDirection = SortOrder.None
                Case 1 : CurrentColumnGrid.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.None
                Case 2 : NextColumnGrid.Columns(0).HeaderCell.SortGlyphDirection = SortOrder.None
                Case 3 : NextColumnGrid.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.None
            End Select
        Catch ex As Exception : lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313)) : End Try
    End Sub

#End Region

    Private Sub ValidateRequiredText(sender As System.Object, e As System.EventArgs) Handles NameTextBox.Leave
        ' Nothing is checked while no previous title is known, since there would be nothing to
        ' restore.
        If LastTitle = "" Then Exit Sub
        ' Only spaces are trimmed, so text made of tabs passes. A blank name is replaced by the
        ' previous title and focus is put back.
        If NameTextBox.Text.Trim(" "c).Length = 0 Then
            MsgBox(ResourceStrings.LookupString(473279), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            NameTextBox.Text = LastTitle
            NameTextBox.Focus()
        End If
    End Sub

    Private Sub ApplySelectionStyle(sender As System.Object, e As System.EventArgs)
        ' Sets the grid's selection colours to the system highlight colours.
        dgvUnterlagen.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
        dgvUnterlagen.DefaultCellStyle.SelectionForeColor = SystemColors.HighlightText
    End Sub

    Private Sub HandleDragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DocumentsButton.DragEnter
        ' Returning without setting e.Effect leaves the drop refused, so DragDrop does not fire
        ' below level 2.
        If PermissionLevel < 2 Then Exit Sub
        ' A drop needs a saved record, so with no ObjID the user is asked to save. Declining the
        ' prompt, or a failed Speichern, refuses the drop.
        If ObjID = Nothing Then
            Dim result As MsgBoxResult = MsgBox(ResourceStrings.LookupString(473803), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If result = MsgBoxResult.Yes Then
                If Not Speichern() Then Exit Sub
            Else
                Exit Sub
            End If
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub HandleFileDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles DocumentsButton.DragDrop
        ' Each non-empty path opens the document form against the current ObjID, and the button is
        ' refreshed after every file so its count follows each addition.
        Dim files() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
        If files.Length > 0 Then
            For Each fileName In files
                If fileName.Length > 0 Then
                    DocumentTools.OpenDocumentForm(fileName, ResourceStrings.LookupString(80207), ObjID)
                    UpdateDocumentButton()
                End If
            Next
        End If
    End Sub

    Private Sub UpdateDocumentButton()
        ' The returned array holds the button caption in element 0 and the tooltip text in element
        ' 1.
        Dim colInfo() As String = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80207), CInt(ObjID))
        Me.DocumentsButton.Text = colInfo(0)
        Me.HelpToolTip.SetToolTip(Me.DocumentsButton, colInfo(1))
    End Sub

End Class
