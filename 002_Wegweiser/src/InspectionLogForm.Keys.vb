' Handles keyboard navigation, cell editing and closing for a grid-based log form. HandleKeyDown
' filters key presses by AccessLevel and row, then passes them to Keyuntenpassiv. Keyuntenpassiv
' routes F2 to a per-column editor action and moves the cursor for arrow and Tab keys according to
' each row's Clkeys UserData (Punktkey sign, MitGefInhalt, Koordspalte). CommitCellEdit writes
' EntryTextBox's text into column 1 of the row held in _lastRow and then clears that field, so it
' acts only after something has set _lastRow. CloseWhenComplete checks every row with TryBeginEdit
' before closing.
Imports lorreVel

Partial Public Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when EntryTextBox loses focus, and a _lastRow of -1 means no pending entry. Rejected
    ''' input returns early with the box still visible and focused and _lastRow unchanged, so the
    ''' next Leave retries the same row.
    ''' </summary>
    Private Sub CommitCellEdit(sender As Object, e As EventArgs) Handles EntryTextBox.Leave
        Dim s As String
        Try
            If _lastRow = -1 Then Exit Sub

            s = EntryTextBox.Text

            'Keine Zeichen die Letter File Probleme machen

            s = s.Replace(vbNewLine, "")
            s = s.Replace(Chr(13), "")
            s = s.Replace(Chr(10), "")
            s = s.Replace(ResourceStrings.LookupString(60384), "")
            s = s.Trim

            ' Input that is empty after cleaning counts as missing: the user is prompted and
            ' nothing is written to the cell.
            If s.Length = 0 Then
                Dim txt As String
                txt = "Bitte Text eingeben"
                MsgBox(txt, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                EntryTextBox.Visible = True
                EntryTextBox.Focus()
                Exit Sub
            End If


            Dim MouseRow As Integer
            ' MouseRow is read before the cell is written; only a value above 0 triggers
            ' TryBeginEdit on the current grid row after the commit.
            MouseRow = DataGrid.MouseRow
            If EntryTextBox.Visible = True Then
                ' The cell is written only while the box is visible; otherwise column 1 keeps its
                ' old value, but the button check below still runs on it.
                DataGrid.Rows(_lastRow)(1) = s
            End If

            ' And evaluates both sides, so the cell text is read even when AccessLevel is not 2;
            ' the buttons are only ever enabled here, never disabled.
            If DataGrid.Rows(_lastRow)(1).ToString.Length > 0 And AccessLevel = 2 Then
                FirstButton.Enabled = True
                SecondButton.Enabled = True
            End If

            If MouseRow > 0 Then
                TryBeginEdit(DataGrid.Row, True)
            End If

            ' The reset comes last, so an exception in the steps above leaves _lastRow set and the
            ' box as it was.
            _lastRow = -1
            EntryTextBox.Visible = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Closing is refused while TryBeginEdit returns True for any row. The loop starts at row 0 and
    ''' stops at the first such row, passing False as the second argument, unlike the commit path.
    ''' </summary>
    Private Sub CloseWhenComplete(sender As Object, e As EventArgs) Handles ThirdButton.Click

        For i1 As Integer = 0 To DataGrid.Rows.Count - 1
            If TryBeginEdit(i1, False) Then
                MsgBox(ResourceStrings.LookupString(58617), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                DataGrid.Focus()
                Exit Sub
            End If
        Next

        ' A borderless form is treated as hosted in a frmSgpClsStart MDI parent and asks it to
        ' close through sgClose. The DirectCast throws for a parent of another type, and a missing
        ' parent fails on the sgClose call.
        If Me.FormBorderStyle = FormBorderStyle.None Then
            DirectCast((Me.MdiParent), frmSgpClsStart).sgClose()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets CurrentEditMode on every key and ignores keys when AccessLevel is below 2 or the
    ''' current row is 0. It drives Keyuntenpassiv only when no cell editor is open; while an editor
    ''' is open, the key is left unhandled.
    ''' </summary>
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.KeyDown
        Try
            With Me
                .CurrentEditMode = EditMode.None

                Dim AllowbearbeitungStatus As Boolean
                AllowbearbeitungStatus = AccessLevel < 2
                If AllowbearbeitungStatus Then Exit Sub
                Dim row As Integer = DataGrid.Row
                If row < 1 Then Exit Sub

                If DataGrid.Editor Is Nothing Then
                    ' HandlingKeyInput brackets the Keyuntenpassiv call; Keyuntenpassiv catches
                    ' its own exceptions, so the flag is reset afterwards.
                    HandlingKeyInput = True

                    Keyuntenpassiv(e.KeyCode)

                    e.Handled = True
                    ' Marking the key handled, and suppressing Enter, keeps the grid's default key
                    ' processing from acting after Keyuntenpassiv has positioned the cursor.
                    If e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
                    HandlingKeyInput = False
                    Exit Sub
                End If

                If (DataGrid.Editor IsNot Nothing) Then
                    If DataGrid.Col = 7 And row > 0 And DirectCast(DataGrid.Rows(row).UserData, Clkeys).Punktkey < 0 Then
                    End If
                End If

                ' This is only reached with an editor open: a positive _pendingEditRow pulls the
                ' cursor back to that row.
                If _pendingEditRow > 0 Then
                    DataGrid.Row = _pendingEditRow
                End If

            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Every row reached here must carry a Clkeys in UserData. Since And evaluates every operand,
    ''' the casts in each condition run even when the column test fails, and a row without Clkeys
    ''' ends in the catch.
    ''' </summary>
    Public Sub Keyuntenpassiv(ByVal taste As Keys)
        Try

            Dim rowa As Integer
            rowa = DataGrid.Row

            ' Enter only applies the pending row move; none of the column logic below follows.
            If taste = Keys.Enter Then
                ApplyPendingRowMove()
                Exit Sub
            End If

            If taste = Keys.Tab Then
                taste = Keys.Right
            End If

            ' An open combo editor is closed before the key acts, so the cursor moves from a
            ' committed cell.
            If DataGrid.ComboBoxEditor IsNot Nothing Then
                DataGrid.FinishEditing()
            End If

            Select Case taste
                Case Keys.Delete
                    ApplyRowAction()

                Case Keys.F2

                    ' F2 is ignored while _pendingEditRow is positive. The tests below are checked
                    ' in order and the first match wins; rows with Punktkey 0 match none.
                    If _pendingEditRow > 0 Then Exit Sub

                    ' Negative-Punktkey rows edit column 7 in place, only at AccessLevel 2, with
                    ' the current text saved in CodeText first.
                    If DataGrid.Col = 7 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey < 0 And AccessLevel = 2 Then
                        CodeText = DataGrid.Rows(rowa)(7).ToString

                        DataGrid.StartEditing()
                        Exit Sub
                    End If
                    ' On MitGefInhalt rows, both column 6 and column 7 edit column 6's text, which
                    ' is saved in ContentText.
                    If DataGrid.Col > 5 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).MitGefInhalt And AccessLevel = 2 Then
                        ContentText = DataGrid.Rows(rowa)(6).ToString

                        DataGrid.StartEditing()
                        Exit Sub
                    End If

                    ' Column 5 of MitGefInhalt rows opens documents instead of an editor, with no
                    ' AccessLevel test.
                    If DataGrid.Col = 5 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).MitGefInhalt Then
                        OpenDocuments()
                        Exit Sub
                    End If
                    ' Columns 4 and 3 go to EditFieldValue and EditTerminValue only on rows with
                    ' neither MitGefInhalt nor Koordspalte.
                    If DataGrid.Col = 4 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).MitGefInhalt = False And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Koordspalte = False Then

                        EditFieldValue()
                        Exit Sub
                    End If

                    If DataGrid.Col = 3 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).MitGefInhalt = False And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Koordspalte = False Then
                        EditTerminValue()
                        Exit Sub
                    End If

                    If DataGrid.Col = 1 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Koordspalte Then
                        ' The value is read both before and after ShowInlineEditor, so
                        ' CoordinateOne ends with whatever the cell holds once the editor returns.
                        CoordinateOne = DataGrid.Rows(rowa)(1).ToString
                        ShowInlineEditor(rowa, True)
                        CoordinateOne = DataGrid.Rows(rowa)(1).ToString
                        Exit Sub
                    End If

                    ' The column 3 and 4 tests exclude Koordspalte rows, so F2 in any column from
                    ' 2 to 7 of a Koordspalte row without MitGefInhalt reaches this branch.
                    If DataGrid.Col >= 2 And rowa > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).MitGefInhalt = False And DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Koordspalte Then
                        CoordinateTwo = DataGrid.Rows(rowa)(2).ToString
                        ShowInlineEditor(rowa, False)
                        CoordinateTwo = DataGrid.Rows(rowa)(2).ToString
                        Exit Sub
                    End If

                Case Keys.Down

                    ' Down and Up delegate the row change to ApplyPendingRowMove and MoveRowUp,
                    ' then end any open edit.
                    ApplyPendingRowMove()
                    DataGrid.FinishEditing()

                Case Keys.Up
                    MoveRowUp()

                    DataGrid.FinishEditing()
                Case Keys.Left

                    ' Left from a negative-Punktkey row moves up one row, never above row 1. It
                    ' lands on column 7 if that row is negative, 2 if it is a plain positive row,
                    ' and 5 if it is a MitGefInhalt row, followed by a Right step.
                    If DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey < 0 Then

                        If DataGrid.Row = 1 Then Exit Sub
                        DataGrid.Row = DataGrid.Row - 1
                        If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey < 0 Then
                            DataGrid.Col = 7
                        End If

                        If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 Then
                            If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt Then
                                HasPendingEdit = True
                                DataGrid.Col = 5
                            Else
                                DataGrid.Col = 2
                            End If
                        End If
                        DataGrid.RowSel = DataGrid.Row
                        DataGrid.ColSel = DataGrid.Col
                        DataGrid.FinishEditing()
                        ' HasPendingEdit triggers one recursive Right. From column 5 of a
                        ' MitGefInhalt row Right goes to column 7, so Left from row 4 into
                        ' MitGefInhalt row 3 ends on row 3, column 7.
                        If HasPendingEdit Then Keyuntenpassiv(Keys.Right) : HasPendingEdit = False
                        Exit Select
                    End If

                    If DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).Punktkey > 0 Then

                        If DirectCast(DataGrid.Rows(rowa).UserData, Clkeys).MitGefInhalt Then

                            ' MitGefInhalt rows alternate between columns 5 and 7: Left from 6 or
                            ' 7 goes to 5, and from 5 or lower it goes to column 4 of the previous
                            ' row, whatever that row's kind.
                            If DataGrid.Col >= 6 Then
                                DataGrid.Col = 5
                            Else
                                If DataGrid.Row = 1 Then Exit Sub
                                DataGrid.Row = DataGrid.Row - 1
                                DataGrid.Col = 4
                            End If

                        Else
                            ' Plain rows use the column pairs 1-2 and 3-4. Left from 4 or 2 steps
                            ' back one column; from any other column it goes up a row and picks
                            ' the column as for negative rows.
                            If DataGrid.Col = 4 Or DataGrid.Col = 2 Then
                                DataGrid.Col = DataGrid.Col - 1
                            Else
                                If DataGrid.Row = 1 Then Exit Sub

                                DataGrid.Row = DataGrid.Row - 1
                                If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey < 0 Then
                                    DataGrid.Col = 7
                                End If

                                If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 Then
                                    If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt Then
                                        HasPendingEdit = True
                                        DataGrid.Col = 5
                                    Else
                                        DataGrid.Col = 2
                                    End If
                                End If
                                DataGrid.RowSel = DataGrid.Row
                                DataGrid.FinishEditing()
                            End If
                        End If
                        DataGrid.ColSel = DataGrid.Col
                    End If

                    If HasPendingEdit Then Keyuntenpassiv(Keys.Right) : HasPendingEdit = False
                    DataGrid.FinishEditing()

                Case Keys.Right

                    ' Right from column 6 or 7 moves down a row unless on the last. It goes to
                    ' column 5 on MitGefInhalt rows, column 1 on plain positive rows, and column 7
                    ' otherwise, including Punktkey 0.
                    If DataGrid.Row < DataGrid.Rows.Count - 1 And DataGrid.Col > 5 Then
                        DataGrid.Row = DataGrid.Row + 1
                        If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 Then
                            If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt Then
                                DataGrid.Col = 5
                            Else
                                DataGrid.Col = 1
                            End If
                        Else
                            DataGrid.Col = 7
                        End If
                    Else
                        ' Otherwise only positive rows move. A MitGefInhalt row goes from column 5
                        ' to 7, and from any other column to column 1, except on the last row.
                        If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 Then
                            If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt Then
                                If DataGrid.Col = 5 Then
                                    DataGrid.Col = DataGrid.Col + 2
                                    DataGrid.ColSel = DataGrid.Col
                                    DataGrid.FinishEditing()
                                Else
                                    If DataGrid.Row <> DataGrid.Rows.Count - 1 Then
                                        DataGrid.Col = 1
                                    End If
                                End If
                            End If
                            If DirectCast(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt = False Then
                                ' Plain rows step within the pairs, 1 to 2 and 3 to 4. From column
                                ' 4 Right goes to column 5 of the next row, and from any other
                                ' column to column 3; on the last row it stops.
                                If DataGrid.Col = 3 Or DataGrid.Col = 1 Then
                                    If DataGrid.Col = 3 Then
                                        DataGrid.Col = 4
                                        DataGrid.ColSel = 4
                                    End If

                                    If DataGrid.Col = 1 Then
                                        DataGrid.Col = 2
                                        DataGrid.ColSel = 2
                                    End If
                                Else
                                    If DataGrid.Row = DataGrid.Rows.Count - 1 Then Exit Sub
                                    DataGrid.Row = DataGrid.Row + 1

                                    If DataGrid.Col = 4 Then
                                        DataGrid.Col = 5
                                    Else
                                        DataGrid.Col = 3
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Every Right path except the last-row exit ends any open edit here.
                    DataGrid.FinishEditing()

                Case Else
            End Select


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
End Class
