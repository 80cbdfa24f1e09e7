' Keyboard-style row navigation and selection upkeep for a C1FlexGrid in which each row carries a
' Clkeys object in UserData. The move routines sort rows into three kinds (negative Punktkey rows;
' positive Punktkey rows with MitGefInhalt; and positive ones without it, split by Koordspalte)
' and jump to the nearest row of the same kind. UpdateRowState runs on every selection change. It
' keeps the column inside the range that fits the row's kind and enables buttons by AccessLevel.
' It also enforces pending rows through _pendingRow, _lastRow and _pendingEditRow. The form-level
' flags CurrentEditMode, IsLocked and _isBusy decide which branch runs.
Imports C1.Win.C1FlexGrid
Imports Gefährdungsbeurteilungen
Imports lorreVel

Partial Public Class InspectionLogForm
    Inherits Form





    ''' <summary>
    ''' Moves the selection one step in the direction held by CurrentEditMode, skipping rows that
    ''' are not the same kind as the starting row AZeile.
    ''' </summary>
    Private Sub ApplyPendingRowMove()

        Try
            Dim AZeile As Integer
            AZeile = DataGrid.Row
SucheWeiter:
            ' Works as an If, not a loop: when the cursor is on the last row and that row has no
            ' MitGefInhalt, the method returns without moving.
            While DataGrid.Row = DataGrid.Rows.Count - 1 _
            And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt = False
                Exit Sub
            End While
            If DataGrid.Row < DataGrid.Rows.Count Then
                'ort
                If CType(DataGrid.Rows(AZeile).UserData, Clkeys).Punktkey < 0 Then
                    ' Negative Punktkey rows move only among other negative-key rows; for neu the
                    ' row stays where it is.
                    Select Case CurrentEditMode
                        Case EditMode.runterschieben
                            If DataGrid.Row + 1 < DataGrid.Rows.Count _
                    AndAlso CType(DataGrid.Rows(DataGrid.Row + 1).UserData, Clkeys).Punktkey < 0 Then
                                DataGrid.Row += 1

                            Else
                                ' The cursor first steps one row down, then scans from the row
                                ' after that for the next negative key. If none exists, the cursor
                                ' stays on the row it stepped to.
                                DataGrid.Row += 1
                                Dim i As Integer = DataGrid.Row + 1
                                Dim x As Boolean = False
                                While i < DataGrid.Rows.Count
                                    If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey < 0 Then
                                        x = True
                                        Exit While
                                    End If
                                    i += 1
                                End While
                                If x = True Then
                                    DataGrid.Row = i
                                    DataGrid.RowSel = DataGrid.Row
                                End If
                            End If
                        Case EditMode.raufschieben
                            ' Upward: take the previous row if it is negative. Otherwise fall back
                            ' to the next row if that one is negative, else simply go up one.
                            If CType(DataGrid.Rows(DataGrid.Row - 1).UserData, Clkeys).Punktkey < 0 Then
                                DataGrid.Row -= 1
                            ElseIf DataGrid.Row + 1 < DataGrid.Rows.Count _
                    AndAlso CType(DataGrid.Rows(DataGrid.Row + 1).UserData, Clkeys).Punktkey < 0 Then
                                DataGrid.Row += 1
                            Else
                                DataGrid.Row -= 1
                            End If
                        Case EditMode.neu
                            DataGrid.Row = DataGrid.Row


                    End Select
                    ' The mode is reset only in this branch; the positive-key branches below leave
                    ' CurrentEditMode as it is.
                    CurrentEditMode = 0
                    DataGrid.RowSel = DataGrid.Row
                    GoTo edr

                End If


                ' Rows without MitGefInhalt always search downward, whatever the mode. They look
                ' for the next positive-key row that also has no MitGefInhalt and has the same
                ' Koordspalte as the start row.
                If CType(DataGrid.Rows(AZeile).UserData, Clkeys).MitGefInhalt = False Then
                    Dim lkoord As Boolean = CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Koordspalte
                    Dim i As Integer = DataGrid.Row + 1
                    Dim x As Boolean = False
                    While i < DataGrid.Rows.Count
                        If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 And Not CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt Then
                            ' Both column cases apply the same test, so the active column does not
                            ' change which row matches.
                            If DataGrid.Col <= 2 Then
                                If CType(DataGrid.Rows(i).UserData, Clkeys).Koordspalte = lkoord Then

                                    x = True

                                    Exit While

                                End If
                            Else
                                If CType(DataGrid.Rows(i).UserData, Clkeys).Koordspalte = lkoord Then
                                    x = True
                                    Exit While

                                End If
                            End If
                        End If
                        If x = False Then i += 1


                    End While
                    If x = True Then
                        If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 _
                                And CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt = True Then
                            i -= 1
                        End If
                        DataGrid.Row = i
                        DataGrid.RowSel = DataGrid.Row
                        ' Clamps the column to the side of the grid that matches the row. For
                        ' example, Col 6 on a Koordspalte row becomes 2, and Col 6 on a
                        ' non-Koordspalte row becomes 4. Col 3 on a non-Koordspalte row stays 3.
                        If DataGrid.Col >= 2 And lkoord = True Then
                            DataGrid.Col = 2
                            DataGrid.ColSel = 2
                        End If
                        If DataGrid.Col >= 4 And lkoord = False Then
                            DataGrid.Col = 4
                            DataGrid.ColSel = 4
                        End If

                    End If

                End If

                ' Rows with MitGefInhalt jump only to other positive-key rows that also have
                ' MitGefInhalt.
                If CType(DataGrid.Rows(AZeile).UserData, Clkeys).MitGefInhalt = True Then
                    Select Case CurrentEditMode
                        Case EditMode.runterschieben
                            Dim i As Integer = DataGrid.Row + 1
                            Dim x As Boolean = False
                            While i < DataGrid.Rows.Count
                                If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt = True Then
                                    x = True

                                    Exit While

                                End If
                                i += 1
                            End While
                            If x = True Then
                                DataGrid.Row = i
                                DataGrid.RowSel = DataGrid.Row
                            End If
                            ' Runs even when no target was found, so the column is capped at 4
                            ' after any downward attempt. UpdateRowState later raises it back to 5
                            ' for such rows.
                            If DataGrid.Col >= 4 Then
                                DataGrid.Col = 4
                                DataGrid.ColSel = 4
                            End If
                        Case EditMode.raufschieben
                            Dim i As Integer = DataGrid.Row - 1
                            Dim x As Boolean = False
                            ' The scan stops before row 0, so row 0 is never a target.
                            While i > 0
                                If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt = True Then
                                    x = True

                                    Exit While

                                End If
                                i -= 1
                            End While
                            If x = True Then
                                DataGrid.Row = i
                                DataGrid.RowSel = DataGrid.Row
                            End If
                        Case EditMode.neu
                            DataGrid.Row = DataGrid.Row
                    End Select
                End If
                GoTo edr

            End If

' Both GoTo jumps land here, skipping the remaining branches once a move has been made.
edr:
        Catch ex As Exception
            ' Any exception is reported through clsJvErr.jvErr with resource text 29313 instead of
            ' propagating to the caller.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub
    ''' <summary>
    ''' Upward counterpart of ApplyPendingRowMove that ignores CurrentEditMode. It uses the same
    ''' three row kinds but picks the matching side by the active column instead of by the start
    ''' row.
    ''' </summary>
    Private Sub MoveRowUp()
        'rauf

        Try


            Dim AZeile As Integer = DataGrid.Row


SucheWeiter:

            ' Acts as a guard: rows 0 and 1 cannot move further up.
            While DataGrid.Row <= 1
                Exit Sub
                ' Verschiebung nach oben nicht möglich
            End While
            If DataGrid.Row > 1 Then


                'ort
                If CType(DataGrid.Rows(AZeile).UserData, Clkeys).Punktkey < 0 Then
                    ' A negative-key row takes the directly preceding negative row, else the
                    ' nearest negative row above it. It stays put if none exists above row 0.
                    If CType(DataGrid.Rows(DataGrid.Row - 1).UserData, Clkeys).Punktkey < 0 Then
                        DataGrid.Row -= 1
                    Else
                        Dim i As Integer = DataGrid.Row - 1
                        Dim x As Boolean = False
                        While i > 0
                            If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey < 0 Then
                                x = True
                                Exit While
                            End If
                            i -= 1
                        End While
                        If x = True Then
                            DataGrid.Row = i
                            DataGrid.RowSel = DataGrid.Row
                        End If
                    End If

                    DataGrid.RowSel = DataGrid.Row
                    GoTo edr

                End If

                ' The side is chosen by column: Col 1 or 2 looks for Koordspalte rows, and Col 3
                ' or higher looks for non-Koordspalte rows. No column clamp follows here, unlike
                ' the downward move.
                If CType(DataGrid.Rows(AZeile).UserData, Clkeys).MitGefInhalt = False Then
                    Dim i As Integer = DataGrid.Row - 1
                    Dim x As Boolean = False
                    While i > 0
                        'Beide Säulen unter Punkt 

                        If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 _
                        And CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt = False Then

                            ' Example: with Col 4 the scan passes over Koordspalte rows and stops
                            ' at the first positive, non-MitGefInhalt row whose Koordspalte is
                            ' False.
                            If (DataGrid.Col <= 2 And CType(DataGrid.Rows(i).UserData, Clkeys).Koordspalte = True) _
                            OrElse (DataGrid.Col > 2 And CType(DataGrid.Rows(i).UserData, Clkeys).Koordspalte = False) Then
                                x = True
                                Exit While
                            End If
                        End If
                        If x = False Then i -= 1
                    End While
                    If x = True Then
                        If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 _
                                And CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt = True Then
                            i -= 1
                        End If

                        DataGrid.Row = i
                        DataGrid.RowSel = DataGrid.Row

                    End If
                End If

                ' MitGefInhalt rows move up only to the nearest positive-key MitGefInhalt row
                ' above, never to row 0.
                If CType(DataGrid.Rows(AZeile).UserData, Clkeys).MitGefInhalt = True Then
                    Dim i As Integer = DataGrid.Row - 1
                    Dim x As Boolean = False
                    While i > 0

                        If CType(DataGrid.Rows(i).UserData, Clkeys).Punktkey > 0 _
                        And CType(DataGrid.Rows(i).UserData, Clkeys).MitGefInhalt = True Then
                            x = True
                            Exit While
                        End If
                        i -= 1
                    End While
                    If x = True Then
                        DataGrid.Row = i
                        DataGrid.RowSel = DataGrid.Row

                    End If

                End If

                GoTo edr

            End If

edr:
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Runs after every selection change, including those made by the move routines. It snaps the
    ''' column, refreshes button states and pulls the row back to a pending row when one is set.
    ''' </summary>
    Private Sub UpdateRowState(sender As Object, e As EventArgs) Handles DataGrid.SelChange
        Try
            ' Nothing is adjusted while the form is locked or before the grid has a current row or
            ' any rows.
            If DataGrid.Row < 0 Or IsLocked Then Exit Sub
            If DataGrid.Rows.Count < 1 Then Exit Sub

            Dim msel As CellRange = DataGrid.Selection
            If Not (CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys) Is Nothing) Then
                ' Rows with Masskey 1 are always worked on in column 7.
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Masskey = 1 Then
                    If Not DataGrid.Col = 7 Then DataGrid.Col = 7
                End If
            End If
            ' Both buttons start disabled. Each is enabled only when the neighbour above
            ' (EighthButton) or below (SeventhButton) is also a Masskey row and AccessLevel is 2.
            EighthButton.Enabled = False
            SeventhButton.Enabled = False
            If Not (CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys) Is Nothing) Then
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Masskey = 1 Then 'Maßnahme
                    If DataGrid.Row > 1 And CType(DataGrid.Rows(DataGrid.Row - 1).UserData, Clkeys).Masskey = 1 Then
                        If AccessLevel = 2 Then EighthButton.Enabled = True
                    End If
                    If DataGrid.Row < DataGrid.Rows.Count - 1 Then
                        If CType(DataGrid.Rows(DataGrid.Row + 1).UserData, Clkeys).Masskey = 1 Then
                            If AccessLevel = 2 Then SeventhButton.Enabled = True
                        End If
                    End If
                End If

            End If

            ' Minimum columns per row kind: MitGefInhalt rows start at column 5, Koordspalte rows
            ' at 1 and others at 3. Together with the move clamps, this keeps Koordspalte rows in
            ' columns 1–2 and the other side in 3–4.
            If Not (CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys) Is Nothing) Then
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 And DataGrid.Col < 5 _
                And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt = True Then ' Punkt 

                    DataGrid.Col = 5
                    DataGrid.ColSel = 5
                End If


                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 And DataGrid.Col < 1 _
                And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt = False _
                And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Koordspalte = True Then ' Punkt 

                    DataGrid.Col = 1
                    DataGrid.ColSel = 1
                End If

                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 And DataGrid.Col < 3 _
                And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt = False _
                And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Koordspalte = False Then ' Punkt 

                    DataGrid.Col = 3
                    DataGrid.ColSel = 3
                End If
            End If




            ' While busy, only the column snapping and Masskey buttons above are applied; the
            ' pending-row logic below is skipped.
            If _isBusy = True Then Exit Sub
            SecondButton.Enabled = False

            ' SecondButton needs a row past row 0 and AccessLevel 2.
            If DataGrid.Row > 0 And AccessLevel = 2 Then SecondButton.Enabled = True

            ' While the entry box is shown, the selection is forced back to _lastRow, so the user
            ' cannot leave the row being edited.
            If EntryTextBox.Visible Then
                _pendingRow = _lastRow
                DataGrid.Row = _pendingRow
                Exit Sub


            End If
            ' A pending edit row takes priority and pins the cursor to that row in column 7.
            If _pendingEditRow > 0 Then
                DataGrid.Row = _pendingEditRow
                DataGrid.Col = 7
                Exit Sub

            End If


            ' If _pendingRow is a valid row other than the current one, TryBeginEdit decides the
            ' outcome. On True the grid returns to _pendingRow; on False the current row is
            ' accepted as the new pending row.
            If _pendingRow > 0 And _pendingRow < DataGrid.Rows.Count Then
                If Not _pendingRow = DataGrid.Row Then
                    If TryBeginEdit(_pendingRow, False) = True Then
                        DataGrid.Row = _pendingRow
                    Else
                        _pendingRow = DataGrid.Row
                    End If
                End If

            End If
            If Not CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys) Is Nothing Then


                ' For positive-key rows, the text of column 6 is copied into ContentText, and the
                ' cursor is moved from column 6 to column 7 so that column 6 does not stay active.
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 Then
                    If Not DataGrid.Rows(DataGrid.Row)(6) Is Nothing Then

                        ContentText = DataGrid.Rows(DataGrid.Row)(6).ToString

                        If DataGrid.Col = 6 Then DataGrid.Col = 7
                    End If

                End If

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub
End Class
