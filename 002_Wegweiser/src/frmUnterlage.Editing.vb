' Edits one record: a name and free-text header plus a grid, dgvUnterlagen, of block rows whose
' column 0 starts a new block. The grid's own cell editor is always cancelled. CellBeginEdit
' instead shows RemarksTextBox over the cell (ShowCellEditor), and CommitCellEdit writes the text
' back to the saved coordinates when the box loses focus. Clicks and navigation keys go through
' RefreshCellRange, which calls MoveToNextEditableCell to move the selection onto a filled cell
' and then repaints the grid from that row down. The handlers share
' _editRowIndex/_editColumnIndex, _editBoxText (the value Escape restores) and the
' ButtonPanel.HasChanged dirty flag. ProcessCmdKey and HandleEditKeyDown take turns removing and
' restoring the form's Accept and Cancel buttons, so Enter and Escape reach the edit boxes first.
Partial Public Class frmUnterlage
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Decides whether the edited cell counts as empty in its row's context; if it does not, it asks
   ''' the grid to re-read that column in every row from the edited one down. Values shown further
   ''' down can depend on rows above. If the edited row is the last one, nothing is refreshed.
   ''' </summary>
   Private Sub UpdateDependentCells(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
      Try
         Dim IstspalteLeer As Boolean
         Dim ersterZeilenLoeschcheck As Boolean
         ' The cell value is an Object, so String.IsNullOrEmpty relies on late-bound conversion; a
         ' Nothing value counts as empty.
         ersterZeilenLoeschcheck = String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

         If ersterZeilenLoeschcheck Then
            IstspalteLeer = True
         End If

         ' Row 0 skips the context checks below. The upper bound always holds for a valid row
         ' index, so in practice only e.RowIndex > 0 filters.
         If e.RowIndex > 0 And e.RowIndex <= dgvUnterlagen.Rows.Count - 1 Then
            ' The context checks apply only when at least one of columns 0, 1 or 3 holds text.
            If Not String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(0).Value) _
            Or Not String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(1).Value) _
            Or Not String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(3).Value) Then
               'Es ist mindestens ein Wert in der Zeile vorhanden

               If e.ColumnIndex = 0 And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(0).Value) Then
                  IstspalteLeer = True
               End If

               ' The edited column counts as empty when it lies at or left of column 2 and both
               ' columns 0 and 1 are empty; the next check extends the same rule to column 3.
               If e.ColumnIndex <= 2 And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(1).Value) And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(0).Value) Then
                  IstspalteLeer = True
               End If

               If e.ColumnIndex <= 3 And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(3).Value) And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(1).Value) And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(0).Value) Then
                  IstspalteLeer = True
               End If

               'Kontrolle in der letzten Spalte
               If e.RowIndex > 1 Then
                  'nur ab zweiter Zeile nach einer Zwischenüberschrift
                  If e.ColumnIndex = 6 And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex - 1).Cells(1).Value) Then
                     ' Column 6 counts as empty when column 1 is empty either in the row above or
                     ' in this row. Example: editing row 3, column 6 while row 2, column 1 is
                     ' blank stops the refresh.
                     IstspalteLeer = True
                  End If

                  If e.ColumnIndex = 6 And String.IsNullOrEmpty(dgvUnterlagen.Rows(e.RowIndex).Cells(1).Value) Then
                     IstspalteLeer = True
                  End If

               End If
            End If
         End If

         If Not IstspalteLeer Then
            ' The loop starts at the edited row itself, so that row is refreshed too.
            If e.RowIndex + 1 < dgvUnterlagen.Rows.Count Then
               For ii As Integer = e.RowIndex To dgvUnterlagen.Rows.Count - 1
                  dgvUnterlagen.UpdateCellValue(e.ColumnIndex, ii)
               Next
            End If
         End If

      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Opens the title dialog for this record and then reloads the record so the grid column headers
   ''' match the new titles.
   ''' </summary>
   Private Sub EditTitle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustButton.Click
      Try

         Using dlg As New frmUnterlageTitel
         ' A record with no id yet must be saved first. If the user declines, or saving fails,
         ' Exit Sub leaves the Using block and the dialog is disposed without being shown.
         If CInt(ObjID) < 1 Then
            If MsgBox(ResourceStrings.LookupString(473803), vbYesNo + vbDefaultButton1, ResourceStrings.LookupString(29299)) = vbNo Then Exit Sub
            Speichern()
            If Not IsSaved Then Exit Sub
         End If
         dlg.usaKey = RecordId
         dlg.strName = NameTextBox.Text
         dlg.ShowDialog()
         End Using

         Dim DBDaten As New lorreVel.DBDaten(AppGlobals.FDB)
         ' The query text is built as a resource prefix followed by RecordId. ApplyColumnHeaders
         ' reads only the first returned row.
         DBDaten.HoleDaten(ResourceStrings.LookupString(318731) & RecordId.ToString, True, False)
         If DBDaten.AnzahlZeilen > 0 Then
            Dim DR As System.Data.DataRow : DR = DBDaten.Tabelle.Rows(0)
            ApplyColumnHeaders(DR)
         End If

      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' A name change marks the form dirty and revalidates the title field at once.
   ''' </summary>
   Private Sub MarkChangedAndRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameTextBox.TextChanged
      With ButtonPanel
         .HasChanged = True
         ValidateTitleField()
      End With
   End Sub
   Private Sub MarkChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreeTextBox.TextChanged
      ButtonPanel.HasChanged = True
   End Sub

   ''' <summary>
   ''' Runs after a cell value changes. It may undo the change, then marks the form dirty and
   ''' repaints the affected rows. _filterText holds the value that gets written back whenever the
   ''' change is rejected.
   ''' </summary>
   Private Sub ValidateCellValue(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
      Try

         Dim AnzahlVorhandenerZeilen As Boolean

         AnzahlVorhandenerZeilen = False

         If e.ColumnIndex = 0 Then
            ' Only changes in column 0, the block heading column, are checked against the
            ' database.
            If dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> _filterText Then
               'Gab es eine Veränderung, dann prüfe ob andere untergeordnete Unterlagen vorhanden sind
               'wenn ja und überschrieben wird, dann setze Meldung
               Dim DBDatenN As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

               ' Single quotes are doubled so the value can be placed inside the SQL string. The
               ' first count is taken for the new cell text.
               DBDatenN.HoleDaten(ResourceStrings.LookupString(473638) & Convert.ToString(dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value).Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)

               Dim anzAltObj As Integer, anzNeuObj As Integer

               anzAltObj = DBDatenN.AnzahlZeilen

               ' The second count is taken for the value in _filterText. In spite of their names,
               ' anzAltObj belongs to the new text and anzNeuObj to the _filterText value.
               DBDatenN.HoleDaten(ResourceStrings.LookupString(473638) & If(_filterText, "").Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)

               anzNeuObj = DBDatenN.AnzahlZeilen

               ' The user is warned only when the _filterText value has related rows and the new
               ' text has none. Answering No restores the cell and exits before the form is marked
               ' dirty.
               If anzNeuObj > 0 And anzAltObj = 0 Then
                  If MsgBox(ResourceStrings.LookupString(473610), vbYesNo + vbDefaultButton1, ResourceStrings.LookupString(15481)) = vbNo Then
                     'Zellwert wird rückgängig gemacht
                     dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _filterText
                     Exit Sub
                  End If
               End If
            End If
         End If

         ButtonPanel.HasChanged = True

         'Prüfung, ob Zeilen gelöscht werden
         If dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then
            If dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString.Trim = "" Then
               AnzahlVorhandenerZeilen = True
               dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _filterText
            End If
         Else
            AnzahlVorhandenerZeilen = True
            dgvUnterlagen.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = _filterText
         End If

         ' Editing column 0 or 1 below the first row repaints columns 0 to 6 from the row above
         ' down to the end, because block and heading display depends on neighbouring rows.
         If e.RowIndex < dgvUnterlagen.Rows.Count And e.RowIndex > 0 And e.ColumnIndex <= 1 Then
            For jj As Integer = e.RowIndex - 1 To dgvUnterlagen.Rows.Count - 1
               For ii As Integer = 0 To 6
                  dgvUnterlagen.InvalidateCell(dgvUnterlagen.Rows(jj).Cells(ii))
               Next
            Next
         End If

         If AnzahlVorhandenerZeilen Then
            MsgBox(ResourceStrings.LookupString(474012), vbInformation, ResourceStrings.LookupString(29299))
            Exit Sub
         End If

      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Keeps ConstructionSiteLabel 4 pixels to the right of AboutLabel1 on the same line. For
   ''' example, an AboutLabel1 at X 10 with width 80 puts it at X 94.
   ''' </summary>
   Private Sub PositionEditBox()
      Dim aktPos As System.Drawing.Point
      aktPos.X = AboutLabel1.Location.X + AboutLabel1.Width + 4
      aktPos.Y = ConstructionSiteLabel.Location.Y
      ConstructionSiteLabel.Location = aktPos
   End Sub

   ''' <summary>
   ''' Re-runs the placement whenever AboutLabel1 changes size, such as after its text changes.
   ''' </summary>
   Private Sub HandleResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutLabel1.SizeChanged
      PositionEditBox()
   End Sub

   ''' <summary>
   ''' Opens the help PDF at the named destination equal to this form's Name.
   ''' </summary>
   Private Sub RecordFormOpened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpPictureBox.Click
      lorreVel.Hilfe.pdfNamedDest(Me.Name)
   End Sub

   ''' <summary>
   ''' Divides the free text box height by the UI scale. For example, height 100 with a scale of
   ''' 1.25 gives 80. Each call divides again.
   ''' </summary>
   Private Sub ResizeHeight(ByVal sender As Object, ByVal e As System.EventArgs)
      NameTextBox.Focus()
      FreeTextBox.Height = CInt(FreeTextBox.Height / DatabaseUpdater.UiScale)
   End Sub

   ''' <summary>
   ''' Central refresh after a click or navigation key. It first moves the selection to a suitable
   ''' cell, then optionally starts editing, then repaints every row from zeilenindex to the end and
   ''' paints them at once.
   ''' </summary>
   Private Sub RefreshCellRange(ByVal zeilenindex As Integer, ByVal spaltenIndex As Integer, Optional ByVal Editcellle As Boolean = False, Optional ByVal navigation As String = "sonst")
      Dim row, aktCol, aktRowFix As Integer

      Try

         ' A negative index means the header row was hit, so nothing is done.
         If zeilenindex < 0 Then
            Exit Sub
         End If

         MoveToNextEditableCell(navigation)

         ' Editing starts only when the selection is still exactly the requested cell, that is,
         ' when MoveToNextEditableCell did not move it. BeginEdit then raises CellBeginEdit, which
         ' shows the overlay editor.
         If Editcellle Then 'Soll Zelle editiert werden (dann true)
            'gegebenenfalls prüfen ob die Zelle bereits editiert wird
            If dgvUnterlagen.SelectedCells.Count = 1 AndAlso dgvUnterlagen.SelectedCells(0).ColumnIndex = spaltenIndex AndAlso dgvUnterlagen.SelectedCells(0).RowIndex = zeilenindex Then
               dgvUnterlagen.BeginEdit(True)
            End If
         End If

         aktRowFix = zeilenindex
         For row = aktRowFix To dgvUnterlagen.Rows.Count - 1
            For aktCol = 0 To dgvUnterlagen.ColumnCount - 1
               dgvUnterlagen.InvalidateCell(dgvUnterlagen.Rows(row).Cells(aktCol))
            Next
         Next

         ' Update forces the invalidated cells to repaint right away instead of waiting for the
         ' next paint message.
         dgvUnterlagen.Update()

      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Moves the current cell to a filled cell based on the navigation mode, then works out
   ''' SelectedItemId from the block heading. With no selection, it selects the first cell and
   ''' stops.
   ''' </summary>
   Private Sub MoveToNextEditableCell(Optional ByVal navigation As String = "sonst")
      If dgvUnterlagen.SelectedCells.Count = 0 Then
         ConfigureGridColumns(0)
         If dgvUnterlagen.Rows.Count > 0 Then
            dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(0).Cells(0)
         End If
         Exit Sub
      End If

      Try
         Dim aktZeile As Integer
         Dim aktSpalte As Integer
         Dim SpalID As Integer
         Dim ZeilID As Integer
         Dim rowfound As Boolean : rowfound = False

         aktZeile = dgvUnterlagen.SelectedCells(0).RowIndex
         aktSpalte = dgvUnterlagen.SelectedCells(0).ColumnIndex

         ZeilID = aktZeile
         SpalID = aktSpalte

         ' In a blank row the cursor simply goes to column 0.
         If Not IsRowBlank(ZeilID) Then
            ' Down mode: from an empty cell it keeps the column and moves down until it finds a
            ' filled cell or a blank row. At the last row it takes the first filled column from 0
            ' to 5, or column 5 if none is filled.
            If navigation = ResourceStrings.LookupString(474052) Then
               Do While Not rowfound
                  If String.IsNullOrEmpty(dgvUnterlagen.Rows(ZeilID).Cells(SpalID).Value) Then
                     If IsRowBlank(ZeilID) Then
                        SpalID = 0
                        rowfound = True
                     ElseIf Not ZeilID + 1 > dgvUnterlagen.Rows.Count - 1 Then
                        ZeilID = ZeilID + 1
                     Else
                        ZeilID = dgvUnterlagen.Rows.Count - 1
                        SpalID = 0
                        Do While String.IsNullOrEmpty(dgvUnterlagen.Rows(ZeilID).Cells(SpalID).Value) And SpalID <= 4
                           SpalID = SpalID + 1
                        Loop
                        rowfound = True
                     End If
                  Else
                     rowfound = True
                  End If
               Loop
            Else
               ' Right mode: scans right to the first filled column, up to column 5. If none is
               ' filled, it restores the original column and falls through to the general search
               ' below.
               If navigation = ResourceStrings.LookupString(474063) Then
                  Do While String.IsNullOrEmpty(dgvUnterlagen.Rows(ZeilID).Cells(SpalID).Value) And SpalID <= 4
                     SpalID = SpalID + 1
                  Loop
                  If String.IsNullOrEmpty(dgvUnterlagen.Rows(ZeilID).Cells(SpalID).Value) Then
                     SpalID = aktSpalte
                  Else
                     rowfound = True
                  End If
               End If

               ' General search, moving left and up. From an empty column 6 or 9 it jumps to
               ' column 1, from any other column above 3 to column 3, and otherwise one column
               ' left. At column 0 it moves up a row and restarts from the mapped original column,
               ' stopping at row 0, column 0. Example: row 4, column 5 empty with column 3 filled
               ' ends at row 4, column 3.
               Do While Not rowfound
                  If String.IsNullOrEmpty(dgvUnterlagen.Rows(ZeilID).Cells(SpalID).Value) Then
                     If SpalID = 6 Or SpalID = 9 Then
                        SpalID = 1
                     ElseIf SpalID > 3 Then
                        SpalID = 3
                     ElseIf SpalID > 0 Then
                        SpalID = SpalID - 1
                     Else
                        If aktSpalte = 6 Or aktSpalte = 9 Then
                           SpalID = 1
                        ElseIf aktSpalte > 3 Then
                           SpalID = 3
                        Else
                           SpalID = aktSpalte
                        End If
                        If ZeilID > 0 Then
                           ZeilID = ZeilID - 1
                        Else
                           SpalID = 0
                           rowfound = True
                        End If
                     End If
                  Else
                     ' When the start was column 6 or 9 and a filled cell is found, the cursor
                     ' returns to the original column if that row has column 1 filled; otherwise
                     ' it goes to column 0.
                     If aktSpalte = 6 Or aktSpalte = 9 Then
                        If String.IsNullOrEmpty(dgvUnterlagen.Rows(ZeilID).Cells(1).Value) Then
                           SpalID = 0
                        Else
                           SpalID = aktSpalte
                        End If
                     End If
                     rowfound = True
                  End If
               Loop
            End If
         Else
            SpalID = 0
         End If

         ' CurrentCell is set only when the target differs, and moving clears the stored overlay
         ' cell and caret selection.
         If Not SpalID = aktSpalte Or Not ZeilID = aktZeile Then
            dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(ZeilID).Cells(SpalID)
            ResetCellEditState()
         End If

         If Not String.IsNullOrEmpty(dgvUnterlagen.CurrentCell.Value) Then
            Dim DBDatenZ As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim kopfZeile As Integer = ZeilID
            ' Walks up to the nearest row with column 0 filled, which is the block's heading row;
            ' row 0 is used if none is found. That heading text selects the id that is stored in
            ' SelectedItemId.
            Do While String.IsNullOrEmpty(dgvUnterlagen.Rows(kopfZeile).Cells(0).Value)
               If kopfZeile = 0 Then Exit Do
               kopfZeile = kopfZeile - 1
            Loop
            DBDatenZ.HoleDaten(ResourceStrings.LookupString(471796) & dgvUnterlagen.Rows(kopfZeile).Cells(0).Value.ToString.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
            If DBDatenZ.AnzahlZeilen > 0 Then
               SelectedItemId = CInt(DBDatenZ.Tabelle.Rows(0)(ResourceStrings.LookupString(471769)).ToString)
            End If
         Else
            ' An empty current cell resets SelectedItemId to the integer form of that resource
            ' value.
            SelectedItemId = CInt(ResourceStrings.LookupString(29313))
         End If

         ' Column setup and sort columns are rebuilt for the final column, even when the cursor
         ' did not move.
         ConfigureGridColumns(SpalID)
         RebuildSortColumns()

      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' After loading, a click marks the form dirty unless the current column is the document column.
   ''' That column only opens a dialog (see CellBeginEdit).
   ''' </summary>
   Private Sub MarkChangedOnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
      Try
         If dgvUnterlagen.Rows.Count > 0 Then
            If IsLoaded AndAlso Not dgvUnterlagen.CurrentCell.ColumnIndex = dgvUnterlagen.Columns(ResourceStrings.LookupString(65165)).Index Then
               ButtonPanel.HasChanged = True
            End If
         End If
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Places RemarksTextBox over the selected cell and loads it with the cell text. The row and
   ''' column are saved so the text can be written back later even if the current cell changes.
   ''' </summary>
   Private Sub ShowCellEditor()
      Dim aktPos As System.Drawing.Point
      Try
         If dgvUnterlagen.SelectedCells.Count = 0 Then Exit Sub

         Dim aktZeile As Integer
         Dim aktSpalte As Integer
         aktZeile = dgvUnterlagen.SelectedCells(0).RowIndex
         aktSpalte = dgvUnterlagen.SelectedCells(0).ColumnIndex

         If aktZeile > -1 Then
            Dim breite As Integer = 0
            Dim sichtbareZeilen As Integer
            ' X is the grid's left edge plus the widths of all columns before the current one.
            For ii As Integer = 0 To aktSpalte - 1
               breite = breite + dgvUnterlagen.Columns(ii).Width
            Next
            aktPos.X = dgvUnterlagen.Location.X + breite

            If aktZeile > dgvUnterlagen.FirstDisplayedScrollingRowIndex Then
               sichtbareZeilen = aktZeile - dgvUnterlagen.FirstDisplayedScrollingRowIndex
            Else
               sichtbareZeilen = 0
            End If

            If sichtbareZeilen > 0 Then
               ' Y is the grid's top, plus the row 0 height, plus the row 1 height times the
               ' number of rows below the first displayed row, plus 12. Example: first displayed
               ' row 0, current row 3 and 22-pixel rows give top + 100. Rows(1) exists here
               ' because aktZeile is at least 1.
               aktPos.Y = dgvUnterlagen.Location.Y + dgvUnterlagen.Rows(1).Height * sichtbareZeilen + dgvUnterlagen.Rows(0).Height + 12
            Else
               aktPos.Y = dgvUnterlagen.Location.Y + dgvUnterlagen.Rows(0).Height + 12
            End If

            ' The box is as tall as the grid, but never more than 300 pixels.
            If dgvUnterlagen.Height < 300 Then
               RemarksTextBox.Height = dgvUnterlagen.Height
            Else
               RemarksTextBox.Height = 300
            End If

            RemarksTextBox.Width = dgvUnterlagen.Columns(aktSpalte).Width
            RemarksTextBox.Location = aktPos
            RemarksTextBox.Visible = True
            _editRowIndex = aktZeile
            _editColumnIndex = aktSpalte
            RemarksTextBox.Text = Convert.ToString(dgvUnterlagen.Rows(_editRowIndex).Cells(_editColumnIndex).Value)
            ' The original text is kept so Escape in HandleEditKeyDown can restore it.
            _editBoxText = RemarksTextBox.Text
            RemarksTextBox.Focus()
         End If
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Leaving the overlay writes its text into the saved cell and keeps the caret selection. It
   ''' then hides the box and marks the form dirty, even if the text did not change.
   ''' </summary>
   Private Sub CommitCellEdit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemarksTextBox.Leave
      Try
         If RemarksTextBox.Visible Then
            _activeCell = dgvUnterlagen.CurrentCell
            _cellEditSelection(0) = RemarksTextBox.SelectionStart
            _cellEditSelection(1) = RemarksTextBox.SelectionLength
            dgvUnterlagen.Rows(_editRowIndex).Cells(_editColumnIndex).Value = RemarksTextBox.Text
         End If
         ' -1 marks that no overlay edit is active.
         _editRowIndex = -1
         _editColumnIndex = -1
         RemarksTextBox.Visible = False
         ConfigureGridColumns(dgvUnterlagen.CurrentCell.ColumnIndex)

         ButtonPanel.HasChanged = True
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Remembers the box's current value, read through a late-bound property, so Escape can restore
   ''' it. It also greys the grid's selection colours while a header box has focus.
   ''' </summary>
   Private Sub SetEditText(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreeTextBox.Enter, NameTextBox.Enter
      _editBoxText = CStr(CallByName(sender, ResourceStrings.LookupString(44523), CallType.Get))
      dgvUnterlagen.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.LightGray
      dgvUnterlagen.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
   End Sub

   Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
      ' The check is on type, so any active control of the same type as RemarksTextBox qualifies.
      ' Clearing CancelButton or AcceptButton before the base call keeps the form from taking
      ' Escape or Enter as a dialog button, so the box's KeyDown receives them.
      If Me.ActiveControl.GetType Is RemarksTextBox.GetType Then
         If keyData = System.Windows.Forms.Keys.Escape Then
            CancelButton = Nothing
         End If
         If keyData = System.Windows.Forms.Keys.Return Then
            AcceptButton = Nothing
         End If
      End If
      Return MyBase.ProcessCmdKey(msg, keyData)
   End Function

   Private Sub HandleEditKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FreeTextBox.KeyDown, NameTextBox.KeyDown, RemarksTextBox.KeyDown
      Try
         Dim zielControl As System.Windows.Forms.Control
         ' Header boxes hand focus to HeaderGroup; the overlay hands it to the grid, which raises
         ' Leave and commits the text.
         zielControl = HeaderGroup
         If sender Is RemarksTextBox Then
            zielControl = dgvUnterlagen
         End If

         ' Escape first puts back the remembered text, so moving the focus commits the original
         ' value. It then restores the form's Cancel button.
         If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            CallByName(sender, ResourceStrings.LookupString(44523), CallType.Let, _editBoxText)
            zielControl.Focus()
            CancelButton = ButtonPanel.btnCancel
            e.Handled = True
         End If

         ' Enter moves the focus away unless Ctrl is held, then restores the form's OK button.
         ' e.Handled keeps the key from going on to the box.
         If e.KeyCode = System.Windows.Forms.Keys.Return Then
            If e.KeyCode = System.Windows.Forms.Keys.Return And Not e.Control Then zielControl.Focus()
            AcceptButton = ButtonPanel.btnOK
            e.Handled = True
         End If
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Clears the remembered overlay cell and caret selection.
   ''' </summary>
   Private Sub ResetCellEditState()
      _activeCell = Nothing
      _cellEditSelection(0) = 0
      _cellEditSelection(1) = 0
   End Sub

   ''' <summary>
   ''' Replaces the grid's own editor. The document column opens a dialog, and any other visible
   ''' column opens the overlay; both cancel the built-in edit. A hidden column keeps the grid's
   ''' default editor.
   ''' </summary>
   Private Sub CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvUnterlagen.CellBeginEdit
      Try
         If dgvUnterlagen.Columns(dgvUnterlagen.CurrentCell.ColumnIndex).Name = ResourceStrings.LookupString(65165) Then
            OpenDocumentDialog()
            e.Cancel = True
         ElseIf dgvUnterlagen.Columns(dgvUnterlagen.CurrentCell.ColumnIndex).Visible Then
            ' Column 6 allows up to 5000 characters; the other columns use the stored original
            ' limit.
            If dgvUnterlagen.CurrentCell.ColumnIndex = 6 Then
               RemarksTextBox.MaxLength = 5000
            Else
               RemarksTextBox.MaxLength = CInt(OriginalMaxLength)
            End If
            ShowCellEditor()
            e.Cancel = True
         End If
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' A single click re-snaps the selection in the default mode without editing.
   ''' </summary>
   Private Sub HandleCellClick2(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
      Try
         If e.RowIndex < 0 Then Exit Sub
         RefreshCellRange(e.RowIndex, e.ColumnIndex, False, ResourceStrings.LookupString(472069))
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' A double click does the same and also asks RefreshCellRange to start editing.
   ''' </summary>
   Private Sub HandleCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
      Try
         If e.RowIndex < 0 Then Exit Sub
         RefreshCellRange(e.RowIndex, e.ColumnIndex, True, ResourceStrings.LookupString(472069))
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   Private Sub HandleGridKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
      Try
         If dgvUnterlagen.CurrentCell Is Nothing Then Exit Sub
         If dgvUnterlagen.CurrentCell.RowIndex < 0 Then Exit Sub

         ' Delete goes to the delete handler. Enter is swallowed so the grid does not move down a
         ' row. Escape restores the form's Cancel button.
         Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Delete
               HandleDeleteClick(sender, e)
            Case System.Windows.Forms.Keys.Return
               e.Handled = True
            Case System.Windows.Forms.Keys.Escape
               CancelButton = ButtonPanel.btnCancel
               e.Handled = True
         End Select
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Tab and the arrow keys re-snap the selection. Down and Right use their own search modes, and
   ''' every other key in this set uses the default mode.
   ''' </summary>
   Private Sub HandleGridKeyNavigation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
      Try
         If dgvUnterlagen.Rows.Count < 1 OrElse dgvUnterlagen.CurrentCell.RowIndex < 0 Then Exit Sub

         Dim navigation As String = ResourceStrings.LookupString(472069)
         If e.KeyCode = System.Windows.Forms.Keys.Tab Or e.KeyCode = System.Windows.Forms.Keys.Right Or e.KeyCode = System.Windows.Forms.Keys.Left Or e.KeyCode = System.Windows.Forms.Keys.Up Or e.KeyCode = System.Windows.Forms.Keys.Down Then
            If e.KeyCode = System.Windows.Forms.Keys.Down Then navigation = ResourceStrings.LookupString(474052)
            If e.KeyCode = System.Windows.Forms.Keys.Right Then navigation = ResourceStrings.LookupString(474063)
            RefreshCellRange(dgvUnterlagen.CurrentCell.RowIndex, dgvUnterlagen.CurrentCell.ColumnIndex, False, navigation)
         End If
      Catch ex As Exception
         lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Moves focus back to the header group.
   ''' </summary>
   Private Sub FocusGroupBox(ByVal sender As System.Object, ByVal e As System.EventArgs)
      HeaderGroup.Focus()
   End Sub

End Class
