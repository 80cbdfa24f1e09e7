' Handles the inspection grid's mouse clicks, its in-cell key handling, the inline coordinate text
' box's keys and two buttons that move a column-7 entry up or down. Each row's UserData holds a
' Clkeys object whose Punktkey sign, MitGefInhalt and Koordspalte flags decide which editor,
' dialog or column a click or key reaches. LastClickCell remembers the previous click, so most
' edits start only on a second click in the same row. On that click the cell's current text goes
' into CodeText, ContentText or CoordinateOne, and Escape later writes it back. Each handler with
' a Try block passes exceptions to lorreVel.clsJvErr.jvErr with resource text 29313 instead of
' letting them leave the event.
Imports System.Math
Imports System.ComponentModel
Imports System.Resources

Partial Public Class InspectionLogForm
    Inherits Form

#Region "Mouse"

    ''' <summary>
    ''' Runs the click-to-edit state machine: a click picks the cell, and a later click in the same
    ''' row at the same or a later column opens the editor or action that matches the row's Clkeys
    ''' flags.
    ''' </summary>
    Private Sub OnGridMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid.MouseDown

        Try
            Dim editStarted As Boolean = False
            Dim hitInfo As C1.Win.C1FlexGrid.HitTestInfo = DataGrid.HitTest()

            ' Other buttons only set SuppressMouseSelect and leave LastClickCell unchanged, so a
            ' right click between two left clicks does not break the second-click rule.
            If e.Button <> MouseButtons.Left Then
                SuppressMouseSelect = True
                Exit Sub
            End If
            ' Row 0 is the header and -1 lies outside the rows; in both cases a selection on
            ' column 6 is moved to column 7 and the click is otherwise ignored.
            If hitInfo.Row < 1 Then
                If DataGrid.Col = 6 Then
                    DataGrid.Col = 7
                    DataGrid.ColSel = 7
                End If
                Exit Sub
            End If
            ' While a row edit is pending, clicks neither start editors nor update LastClickCell.
            If _pendingEditRow > 0 Then Exit Sub

            ' With EntryTextBox or SixthTextBox open, no new editor starts, but LastClickCell is
            ' still updated below.
            If Not EntryTextBox.Visible And Not SixthTextBox.Visible Then
                If hitInfo.Type = C1.Win.C1FlexGrid.HitTestTypeEnum.Cell Then

                    ' Any running grid edit is committed first, so the next editor starts from the
                    ' stored cell value.
                    DataGrid.FinishEditing()
                    ' LastClickCell.X is a row index; if it now lies past the last row, all click
                    ' actions are skipped.
                    If LastClickCell.X <= DataGrid.Rows.Count - 1 Then
                        ' Example: a click at row 4 column 6 followed by one at row 4 column 7
                        ' passes, while the same second click after row 3 or after row 4 column 8
                        ' does not.
                        If LastClickCell.Y <= hitInfo.Column And LastClickCell.X = hitInfo.Row Then
                            ' On rows with a negative Punktkey, column 7 edits as text; the old
                            ' value is kept in CodeText for Escape, and only AccessLevel 2 opens
                            ' the editor.
                            If hitInfo.Column = 7 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey < 0 Then
                                If Not DataGrid.Rows(hitInfo.Row)(hitInfo.Column) Is Nothing Then CodeText = DataGrid.Rows(hitInfo.Row)(hitInfo.Column).ToString
                                If AccessLevel = 2 Then DataGrid.StartEditing()
                                If CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then editStarted = True
                            Else
                                ' Content cells (column 6 or 7) of rows with MitGefInhalt open
                                ' only if the previous click was also beyond column 5; the old
                                ' value goes into ContentText for Escape.
                                If hitInfo.Column > 5 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt And LastClickCell.Y > 5 Then
                                    HasPendingEdit = False
                                    If Not DataGrid.Rows(hitInfo.Row)(hitInfo.Column) Is Nothing Then ContentText = DataGrid.Rows(hitInfo.Row)(hitInfo.Column).ToString
                                    If AccessLevel = 2 Then DataGrid.StartEditing()
                                    If CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then editStarted = True
                                End If
                                If CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Koordspalte Then
                                    ' Column 1 of a coordinate row opens the inline editor, with
                                    ' CoordinateOne holding the value Escape restores in
                                    ' OnEditorKeyDown.
                                    If hitInfo.Column = 1 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And Not CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then
                                        CoordinateOne = DataGrid.Rows(hitInfo.Row)(1).ToString
                                        ShowInlineEditor(hitInfo.Row, True)
                                    End If
                                    ' Together with the outer test LastClickCell.Y <= column, this
                                    ' needs the previous click to be exactly this column, for
                                    ' example column 2 twice.
                                    If LastClickCell.Y >= hitInfo.Column And hitInfo.Column >= 2 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And Not CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then
                                        If CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Koordspalte Then
                                            CoordinateTwo = DataGrid.Rows(hitInfo.Row)(2).ToString
                                            ShowInlineEditor(hitInfo.Row, False)
                                        End If
                                    End If
                                End If
                                ' Column 5 of a content row opens the document list instead of an
                                ' editor.
                                If hitInfo.Column = 5 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then OpenDocuments()
                                ' Column 3 of a plain row (neither MitGefInhalt nor Koordspalte)
                                ' edits the date value.
                                If hitInfo.Column = 3 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And Not CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt And Not CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Koordspalte Then EditTerminValue()
                                If hitInfo.Column >= 4 And hitInfo.Row > 0 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And Not CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt And Not CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Koordspalte Then
                                    ' Column 4 reaches EditFieldValue only if the previous click
                                    ' was also in column 4, because the outer test already caps
                                    ' LastClickCell.Y at the clicked column.
                                    If Not LastClickCell.Y < 4 Then EditFieldValue()
                                End If

                            End If
                        End If
                    End If
                    If Not DataGrid.Rows(hitInfo.Row).UserData Is Nothing Then
                        ' On content rows, clicks left of column 5 move the selection to column 5.
                        If CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And hitInfo.Column < 5 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then
                            DataGrid.Col = 5
                            DataGrid.ColSel = 5
                        End If
                        ' Unless an editor was started, a click on column 6 of a content row moves
                        ' the selection to column 7.
                        If editStarted = False Then
                            If CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).Punktkey > 0 And hitInfo.Column = 6 And CType(DataGrid.Rows(hitInfo.Row).UserData, Clkeys).MitGefInhalt Then
                                DataGrid.Col = 7
                                DataGrid.ColSel = 7
                            End If
                        End If
                    End If
                End If
            End If
            ' Stored as row in X and column in Y; the next click compares against these values.
            LastClickCell.X = hitInfo.Row
            LastClickCell.Y = hitInfo.Column
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The grid's hint text is reset both when the pointer enters and when it leaves, so a hint
    ''' assigned in between does not carry over to the next visit.
    ''' </summary>
    Private Sub ClearToolTipOnEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.MouseEnter
        HintToolTip.SetToolTip(DataGrid, "")
    End Sub
    Private Sub ClearToolTipOnLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.MouseLeave
        HintToolTip.SetToolTip(DataGrid, "")
    End Sub

#End Region

#Region "eingabe"

    ''' <summary>
    ''' Filters keys while the grid's own editor is open: Tab and Enter commit only valid input,
    ''' Escape restores the value saved at the click, and some navigation keys are swallowed.
    ''' </summary>
    Private Sub OnGridKeyEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles DataGrid.KeyDownEdit
        Try
            CurrentEditMode = EditMode.Grid
            ' The editor is a TextBox on rows with a negative Punktkey and a ComboBox on content
            ' rows; the casts below depend on this.
            Dim isCommitKey As Boolean = e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter
            If isCommitKey Then
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey < 0 Then
                    ' Example: typing only spaces counts as blank after Trim, so the commit is
                    ' refused and the message below is shown.
                    If CType(DataGrid.Editor, TextBox).Text.ToString.Trim.Length > 0 Then
                        DataGrid.FinishEditing()
                        Keyuntenpassiv(e.KeyCode)
                        e.Handled = True
                        Exit Sub
                    End If
                    ' Setting Handled keeps the blank editor open, so the row cannot be left with
                    ' an empty entry.
                    MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    e.Handled = True

                    Exit Sub
                End If
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 Then
                    If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt Then
                        ' A blank combo text on a content row falls through without any message,
                        ' and the key goes on to the grid.
                        If CType(DataGrid.Editor, ComboBox).Text.ToString.Trim.Length > 0 Then
                            DataGrid.FinishEditing()
                            Keyuntenpassiv(e.KeyCode)
                            e.Handled = True
                            Exit Sub
                        End If
                    Else
                        ' Plain rows commit whatever was typed; coordinate rows and rows with
                        ' Punktkey 0 fall through unhandled.
                        If Not CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Koordspalte Then
                            DataGrid.FinishEditing()
                            Keyuntenpassiv(e.KeyCode)
                            e.Handled = True
                            Exit Sub
                        End If

                    End If

                End If
            End If
            If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey < 0 Then
                ' Arrow keys cannot leave a text-entry row while its editor is open.
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then e.Handled = True
            End If
            If e.KeyCode = Keys.F2 Then e.Handled = True
            If e.KeyCode = Keys.Escape Then
                ' IsEscaping stays True only while the Escape branch runs and is reset before the
                ' end of the branch.
                IsEscaping = True
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey < 0 Then
                    If DataGrid.Editor.Text.Length > 0 Then
                        ' The typed text is first committed and then overwritten in column 7 with
                        ' CodeText, so the cell ends up with the value it had when clicked.
                        DataGrid.FinishEditing()
                        If Not DataGrid.Rows(DataGrid.Row).UserData Is Nothing Then
                            If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Masskey > 0 And Not CodeText = "" Then
                                DataGrid.Rows(DataGrid.Row)(7) = CodeText
                                CodeText = ""
                            End If
                        End If
                    Else
                        If Not DataGrid.Rows(DataGrid.Row).UserData Is Nothing Then
                            If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Masskey > 0 And Not CodeText = "" Then
                                ' With an empty editor the saved text is put back into the editor,
                                ' caret at the start, and Handled keeps editing open.
                                DataGrid.Editor.Text = CodeText
                                CType(DataGrid.Editor, TextBox).SelectionStart = 0
                            End If
                            e.Handled = True
                        End If
                    End If
                Else
                    If CType(DataGrid.Editor, ComboBox).Text.ToString.Trim.Length > 0 Then

                        DataGrid.FinishEditing()
                        If Not DataGrid.Rows(DataGrid.Row).UserData Is Nothing Then
                            ' ContentText is written back to column 6, even if the click that
                            ' saved it was on column 7, and then cleared so it is used only once.
                            If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt And Not ContentText = "" Then
                                DataGrid.Rows(DataGrid.Row)(6) = ContentText
                                ContentText = ""
                            End If
                        End If
                    Else
                        If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt And Not ContentText = "" Then
                            ' With a blank combo the saved content goes back into the editor, and
                            ' editing stays open.
                            CType(DataGrid.Editor, ComboBox).Text = ContentText
                            CType(DataGrid.Editor, ComboBox).SelectionStart = 0
                        End If

                        e.Handled = True
                    End If

                End If
                IsEscaping = False
            End If

            If DataGrid.Editor Is Nothing Then Exit Sub
            If e.Col = 7 And e.Row > 0 Then
                ' In column 7 an editor showing exactly resource text 60253 is cleared, so typing
                ' starts in an empty field.
                If DataGrid.Editor.Text.ToString = ResourceStrings.LookupString(60253) Then
                    DataGrid.Editor.Text = ""
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Key handling for the inline coordinate text box, which OnGridMouseDown opens on column 1 of
    ''' coordinate rows.
    ''' </summary>
    Private Sub OnEditorKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EntryTextBox.KeyDown
        Try
            ' The Alt key is swallowed, so it never reaches the form's menu while the box has
            ' focus.
            If e.KeyCode = Keys.Menu Then
                e.Handled = True
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.Escape Then
                ' Escape restores the value saved on the click and hides the box; the following
                ' Enter checks do not match Escape.
                EntryTextBox.Text = CoordinateOne
                EntryTextBox.Visible = False
            End If
            If e.KeyCode = Keys.Enter And Not e.Control Then
                EntryTextBox.Visible = False
                Exit Sub
            End If
            If e.KeyCode = Keys.Enter And e.Control Then
                ' Ctrl+Enter inserts resource text 29612 at the caret instead of closing, then
                ' puts the caret one character after the insertion point and keeps the box visible
                ' and focused.
                iCursorPosition = EntryTextBox.SelectionStart
                EntryTextBox.Text = EntryTextBox.Text.Insert(iCursorPosition, ResourceStrings.LookupString(29612))
                EntryTextBox.SelectionStart = iCursorPosition + 1
                EntryTextBox.Focus()
                EntryTextBox.Visible = True
                EntryTextBox.Focus()
                e.Handled = True
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

#Region "sortieren"

    ''' <summary>
    ''' Swaps the column-7 text of the selected row with the row below, after every row has passed
    ''' TryBeginEdit.
    ''' </summary>
    Private Sub MoveEntryDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeventhButton.Click
        Try
            Dim anz As String
            Dim ziff As Integer = DataGrid.Rows.Count - 1
            Dim higi As Integer
            ' Rows are checked from index 0 upward; the first row that fails receives focus and an
            ' open column-7 editor, and nothing is swapped.
            For higi = 0 To ziff
                If Not TryBeginEdit(higi, False) Then
                    MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    DataGrid.Focus()
                    DataGrid.Row = higi
                    DataGrid.RowSel = higi
                    DataGrid.Col = 7
                    DataGrid.ColSel = 7
                    DataGrid.StartEditing()

                    Exit Sub
                End If
            Next
            Dim rowo As Integer
            ' On the last row this index is past the end, so nothing moves.
            rowo = DataGrid.Row + 1
            If rowo > DataGrid.Rows.Count - 1 Then Exit Sub
            ' Only column 7 moves; the other columns and each row's UserData stay with their rows,
            ' and the value moved up is stored as its string form.
            anz = DataGrid.Rows(rowo)(7).ToString
            DataGrid.Rows(rowo)(7) = DataGrid.Rows(DataGrid.Row)(7)
            DataGrid.Rows(DataGrid.Row)(7) = anz
            ' The selection follows the moved entry, so clicking again keeps moving it. Example:
            ' from row 3, rows 3 and 4 swap and row 4 becomes selected.
            DataGrid.Row = rowo
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of MoveEntryDown: checks every row the same way, then swaps column 7 with the row
    ''' above.
    ''' </summary>
    Private Sub MoveEntryUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighthButton.Click
        Try

            Dim anz As String
            Dim ziff As Integer = DataGrid.Rows.Count - 1
            Dim higi As Integer
            For higi = 0 To ziff
                If Not TryBeginEdit(higi, False) Then
                    MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    DataGrid.Focus()
                    DataGrid.Row = higi
                    DataGrid.RowSel = higi
                    DataGrid.Col = 7
                    DataGrid.ColSel = 7
                    DataGrid.StartEditing()
                    Exit Sub
                End If
            Next
            Dim rowo As Integer
            rowo = DataGrid.Row - 1
            ' Row 0 is the header, so an entry on row 1 stays put. Example: from row 4, rows 4 and
            ' 3 swap and row 3 becomes selected.
            If rowo < 1 Then Exit Sub
            anz = DataGrid.Rows(rowo)(7).ToString
            DataGrid.Rows(rowo)(7) = DataGrid.Rows(DataGrid.Row)(7)
            DataGrid.Rows(DataGrid.Row)(7) = anz
            DataGrid.Row = rowo
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

End Class
