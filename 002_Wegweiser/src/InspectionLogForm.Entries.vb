' Manages the entry rows of an inspection log grid. Users insert free-text entry rows beneath
' grouped point rows, choose which list feeds a combo column, and save the log. Every data row
' must carry a Clkeys object in UserData, because every method here branches on its Punktkey,
' MitGefInhalt and Koordspalte flags. InsertEntryRow and SaveChanges both call TryBeginEdit to
' block work while a row is still incomplete. They call ApplyRowStyles to rebuild node levels,
' cell styles and merged ranges after the row layout changes.
Imports System.Security.Cryptography
Imports combit.Reporting
Imports lorreVel.wwSystem
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Security.Policy
Imports C1.Win.C1FlexGrid

Partial Public Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds an empty entry row under the current point group and opens its text column for editing.
    ''' It runs only when AccessLevel is at least 2, and it rejects the insert if the group has no
    ''' column 6 content, an edit is pending, or a row is still incomplete.
    ''' </summary>
    Private Sub InsertEntryRow(sender As Object, e As EventArgs) Handles FourthButton.Click
        Try
            If AccessLevel < 2 Then
                Exit Sub
            End If

            ' Row 0 is the header, so fewer than two rows means there is no data row to insert
            ' under.
            If DataGrid.Rows.Count < 2 Then
                Exit Sub
            End If

            Dim msg As Boolean = False
            Dim x As Integer
            Dim xx As Integer
            Dim gef As Boolean
            Dim xok As Boolean = msg

            xx = DataGrid.Row
            ' With the header selected, the search starts at the first data row instead.
            If xx = 0 Then xx = 1
            gef = True
            ' A point row with MitGefInhalt False is a group header. Its content row sits one or
            ' two rows further down, depending on Koordspalte. For example, a Koordspalte header
            ' at row 4 resolves to row 6.
            If CType(DataGrid.Rows(xx).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(xx).UserData, Clkeys).MitGefInhalt = False Then
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Koordspalte Then
                    xx = xx + 2
                Else
                    xx = xx + 1
                End If

                xok = True
            Else
                ' Otherwise the loop walks upward until it finds a point row with MitGefInhalt
                ' set, or it reaches the header at 0.
                While xok = False
                    If xx = 0 Then xok = True
                    If xx <> 0 Then
                        If CType(DataGrid.Rows(xx).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(xx).UserData, Clkeys).MitGefInhalt Then
                            xok = True
                        Else
                            xx = xx - 1
                        End If
                    End If
                End While

            End If

            If xx = 0 Then
                MsgBox(ResourceStrings.LookupString(60192), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            If xok = True Then
                ' The group's column 6 must already hold a value before entries may be added to
                ' it.
                If DataGrid.Rows(xx).Item(6) Is Nothing OrElse DataGrid.Rows(xx).Item(6).ToString = "" Then
                    MsgBox(ResourceStrings.LookupString(60274), vbInformation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            End If


            If _pendingEditRow > 0 Then
                MsgBox(ResourceStrings.LookupString(58617), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            ' With force True, the check runs even while EntryTextBox is shown. A True result
            ' means a row still lacks content and its editor is already open, so no second row is
            ' added.
            If TryBeginEdit(DataGrid.Row, True) = True Then
                MsgBox(ResourceStrings.LookupString(60398), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            'insert row

            If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Punktkey > 0 And CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).MitGefInhalt = False Then
                If CType(DataGrid.Rows(DataGrid.Row).UserData, Clkeys).Koordspalte Then
                    DataGrid.Row = DataGrid.Row + 2
                Else
                    DataGrid.Row = DataGrid.Row + 1
                End If

            End If

            Dim rowinsert As Row

            rowinsert = DataGrid.Rows(DataGrid.Row) 'insert row
            x = rowinsert.Index

            ' Point rows are expanded before the insert so that the new child row is visible.
            If CType(rowinsert.UserData, Clkeys).Punktkey > 0 Then
                rowinsert.Node.Expanded = True
                DataGrid.Refresh()
            End If
            x = x + 1
            ' Inserting shifts the indexes of every later row, which would leave the existing
            ' merges on the wrong rows. They are cleared here, and ApplyRowStyles rebuilds them
            ' below.
            DataGrid.MergedRanges.Clear()
            rowinsert = DataGrid.Rows.Insert(x) ' row einfügen

            rowinsert.Item(7) = ResourceStrings.LookupString(60253)
            rowinsert.IsNode = False

            Dim ckeys As New Clkeys
            ' A negative Punktkey marks this as an entry row, so ApplyRowStyles and TryBeginEdit
            ' treat it as a free-text row and not as a point row.
            ckeys.Punktkey = -1
            ckeys.Masskey = 1
            ckeys.MitGefInhalt = False

            rowinsert.UserData = ckeys


            DataGrid.SetCellStyle(rowinsert.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65158)))

            DataGrid.SetCellStyle(rowinsert.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65158)))
            DataGrid.SetCellStyle(rowinsert.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65158)))

            DataGrid.SetCellStyle(rowinsert.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(60238)))
            DataGrid.Refresh()

            DataGrid.Row = rowinsert.Index
            DataGrid.Col = 7
            DataGrid.Col = 7
            ' Walks upward from the insert position to the nearest point row, or the header, and
            ' expands that node so the new entry is not hidden in a collapsed group.
            xok = False
            'find above punkt
            While xok = False

                x = x - 1
                If x = 0 Then xok = True
                If CType(DataGrid.Rows(x).UserData, Clkeys).Punktkey > 0 Then

                    xok = True

                End If

            End While

            If x > 0 Then

                DataGrid.Rows.Item(x).Node.Expanded = True
            End If

            ApplyRowStyles()

            DataGrid.Row = rowinsert.Index
            DataGrid.Col = 7
            ' IsProgrammaticEdit stays True only while StartEditing runs. This lets other handlers
            ' tell this edit apart from one the user opened.
            IsProgrammaticEdit = True
            DataGrid.StartEditing()
            Dim ccm As System.Windows.Forms.TextBox

            ccm = CType(DataGrid.Editor, System.Windows.Forms.TextBox)
            ' The cast assumes that column 7 uses a TextBox editor. A SelectionStart of 0 puts the
            ' caret at the start of the text.
            ccm.SelectionStart = 0

            IsProgrammaticEdit = False
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the combo list of the style that ApplyRowStyles puts on the merged column 6 range
    ''' of content rows. The source is the keys of ItemNames or ItemIds, depending on which radio
    ''' button is checked.
    ''' </summary>
    Private Sub RefreshComboList(sender As Object, e As EventArgs) Handles FirstRadioButton.CheckedChanged, SecondRadioButton.CheckedChanged
        Try

            ' Changes made while IsLocked is set leave the combo list unchanged.
            If IsLocked = True Then Exit Sub
            ' The list starts with the separator string. The first key is appended directly, and
            ' each later key gets a separator before it. For the keys A and B the result is
            ' separator, A, separator, B.
            ComboListText = ResourceStrings.LookupString(58150)

            If SecondRadioButton.Checked = True Then

                ' With no names available, the user is told and the selection is switched back to
                ' FirstRadioButton. Setting Checked raises this handler again.
                If ItemNames.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(57372), vbInformation, ResourceStrings.LookupString(29299))
                    FirstRadioButton.Checked = True

                End If
                For Each xkey As String In ItemNames.Keys
                    If ComboListText = ResourceStrings.LookupString(58150) Then
                        ComboListText = ComboListText & xkey
                    Else
                        ComboListText = ComboListText & ResourceStrings.LookupString(58150) & xkey
                    End If

                Next
            Else


                For Each xkey As String In ItemIds.Keys
                    If ComboListText = ResourceStrings.LookupString(58150) Then
                        ComboListText = ComboListText & xkey
                    Else
                        ComboListText = ComboListText & ResourceStrings.LookupString(58150) & xkey
                    End If

                Next

            End If
            DataGrid.Styles(ResourceStrings.LookupString(65219)).ComboList = ComboListText

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Marks the loaded protocol as completed with the current time and saves it. Then it writes
    ''' the upper and lower data, reloads both, and disables the editing buttons.
    ''' </summary>
    Private Sub SaveChanges(sender As Object, e As EventArgs) Handles FifthButton.Click
        Try
            If DataGrid.Rows.Count < 2 Then
                MsgBox(ResourceStrings.LookupString(60233), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            ' Any row for which TryBeginEdit returns True is still incomplete, so saving stops.
            ' TryBeginEdit has already moved the cursor to that row and opened its editor.
            For m As Integer = 0 To DataGrid.Rows.Count - 1
                If TryBeginEdit(m) = True Then
                    MsgBox(ResourceStrings.LookupString(58617), vbInformation, ResourceStrings.LookupString(29299))
                    DataGrid.Focus()
                    Exit Sub
                End If
            Next
            Dim emsg As String
            emsg = ResourceStrings.LookupString(59646)

            If MsgBox(emsg, vbYesNo, ResourceStrings.LookupString(15481)) = vbYes Then
                ' Loads the protocol record selected by PrintId. If no row comes back, nothing is
                ' marked or saved, and no message is shown.
                ProtocolData.HoleDaten(ResourceStrings.LookupString(63760) & PrintId, True, False)
                If ProtocolData.AnzahlZeilen > 0 Then
                    ProtocolData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(60046)) = True
                    Dim xdate As Date
                    xdate = Now
                    ProtocolData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59461)) = xdate
                    ProtocolData.Speichern()
                    ' Both halves are saved before they are read back, so the grid shows the
                    ' stored state afterwards.
                    Obenspeichern()
                    Untenspeichern()
                    obenlesen(Date.MinValue)
                    Untenlesen()
                    ' Resetting _pendingEditRow to 0 lifts the pending-edit block that
                    ' InsertEntryRow checks.
                    _pendingEditRow = 0
                    SecondButton.Enabled = False
                    EighthButton.Enabled = False
                    SeventhButton.Enabled = False

                End If

            End If


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Disables the listed buttons and the group box on every call, with no condition.
    ''' </summary>
    Private Sub UpdateButtonStates()
        Try
            FirstButton.Enabled = False
            SecondButton.Enabled = False
            FourthButton.Enabled = False

            FifthButton.Enabled = False
            SixthButton.Enabled = False

            FirstGroupBox.Enabled = False

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the row still lacks content, and in that case it opens the editor on
    ''' column 7 of that row. It returns False while EntryTextBox is visible unless force is set,
    ''' for the header row, when IsLocked is set, and after any exception.
    ''' </summary>
    Private Function TryBeginEdit(ByVal rowIndex As Integer, Optional ByVal force As Boolean = False) As Boolean
        TryBeginEdit = False
        Try

            If EntryTextBox.Visible = True And force = False Then
                Exit Function
            End If


            If rowIndex < 1 Or IsLocked = True Then Exit Function


            Dim s As String

            Dim xok As Boolean = False
            s = ResourceStrings.LookupString(60398)
            xok = True
            ' For an entry row, any text in column 7 makes it complete. A null or empty cell
            ' leaves xok True, so the row counts as incomplete.
            If CType(DataGrid.Rows(rowIndex).UserData, Clkeys).Punktkey < 1 Then
                If DataGrid.Rows(rowIndex).Item(7) Is Nothing = False Then
                    If DataGrid.Rows(rowIndex).Item(7).ToString.Length > 0 Then
                        xok = False
                    Else
                        xok = True

                    End If
                End If

            Else
                If CType(DataGrid.Rows(rowIndex).UserData, Clkeys).MitGefInhalt Then
                    ' A content row checks the header row directly above it instead. The
                    ' decremented index is also the row that gets selected later.
                    rowIndex = rowIndex - 1
                End If
                ' A Koordspalte header counts as incomplete when column 1, with four resource
                ' strings removed and then trimmed, is empty. For example, a cell that holds only
                ' those strings and spaces reduces to "", and the editor opens.
                If CType(DataGrid.Rows(rowIndex).UserData, Clkeys).Koordspalte Then
                    If DataGrid.Rows(rowIndex).Item(1) Is Nothing = False Then
                        Dim xapos As String = DataGrid.Rows(rowIndex).Item(1).ToString
                        xapos = xapos.Replace(ResourceStrings.LookupString(15598), "")
                        xapos = xapos.Replace(ResourceStrings.LookupString(29612), "")
                        xapos = xapos.Replace(ResourceStrings.LookupString(60291), "")
                        xapos = xapos.Replace(ResourceStrings.LookupString(60384), "")
                        xapos = xapos.Trim
                        If xapos.Length > 0 Then
                            xok = False
                        End If

                    End If
                Else
                    ' Point rows without Koordspalte never count as incomplete.
                    xok = False
                End If

            End If

            If xok = True Then

                DataGrid.Row = rowIndex
                DataGrid.Col = 7
                DataGrid.ColSel = 7
                DataGrid.StartEditing()
            End If

            TryBeginEdit = xok
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Opens the protocol tab for the current SigeplanID in the MDI parent.
    ''' </summary>
    Private Sub OpenProtocolTab(sender As Object, e As EventArgs) Handles SixthButton.Click
        PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Begehungsprotokoll, MdiParent, SigeplanID)
    End Sub

    ''' <summary>
    ''' Although the name says mouse-down, this handles BeforeDoubleClick. It cancels every
    ''' double-click except where the hit-test type is 11.
    ''' </summary>
    Private Sub OnGridBeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles DataGrid.BeforeDoubleClick
        Dim x As C1.Win.C1FlexGrid.HitTestInfo = DataGrid.HitTest()
        If x.Type = 11 Then Exit Sub
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Rebuilds node levels, cell styles and merged ranges for the whole grid from each row's
    ''' Clkeys. Call it after any change to the row layout.
    ''' </summary>
    Private Sub ApplyRowStyles()
        Try

            Dim m As Integer = 1
            ' Merges are rebuilt from scratch, so this method can be called again after inserts
            ' without stacking duplicate ranges.
            DataGrid.MergedRanges.Clear()
            For Each z As Row In DataGrid.Rows
                If z.Index = 0 Then Continue For

                If CType(z.UserData, Clkeys).Punktkey > 0 Then

                    ' Point rows get Masskey set to -1. New entry rows are created with Masskey 1.
                    CType(z.UserData, Clkeys).Masskey = -1
                    ' Content rows become level 1 nodes, and columns 6 to the last column merge
                    ' into one cell styled like the combo list.
                    If CType(z.UserData, Clkeys).MitGefInhalt = True Then
                        z.IsNode = True
                        z.Node.Level = 1

                        DataGrid.SetCellStyle(z.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65165)))

                        DataGrid.SetCellStyle(z.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65158)))

                        DataGrid.SetCellStyle(z.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                        DataGrid.SetCellStyle(z.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65244)))

                        DataGrid.SetCellStyle(z.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65219)))

                        Dim y As C1.Win.C1FlexGrid.CellRange
                        y = DataGrid.GetCellRange(z.Index, 6, z.Index, DataGrid.Cols.Count - 1)
                        DataGrid.MergedRanges.Add(y)
                        y.Style = DataGrid.Styles(ResourceStrings.LookupString(65219))

                    Else


                        ' Koordspalte headers become level 0 nodes with columns 2 to the last
                        ' column merged.
                        If CType(z.UserData, Clkeys).Koordspalte Then
                            DataGrid.SetCellStyle(z.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                            DataGrid.SetCellStyle(z.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(59465)))

                            DataGrid.SetCellStyle(z.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65270)))
                            DataGrid.SetCellStyle(z.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65264)))
                            DataGrid.SetCellStyle(z.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                            DataGrid.SetCellStyle(z.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                            Dim y As C1.Win.C1FlexGrid.CellRange
                            y = DataGrid.GetCellRange(z.Index, 2, z.Index, DataGrid.Cols.Count - 1)
                            DataGrid.MergedRanges.Add(y)
                            z.IsNode = True
                            z.Node.Level = 0
                            y.Style = DataGrid.Styles(ResourceStrings.LookupString(59827))
                        Else
                            ' Other point rows are leaves with columns 4 to the last column
                            ' merged. Column 3 is styled twice, and the later style is the one
                            ' that stays.
                            z.IsNode = False
                            DataGrid.SetCellStyle(z.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                            DataGrid.SetCellStyle(z.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                            DataGrid.SetCellStyle(z.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65158)))

                            DataGrid.SetCellStyle(z.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                            DataGrid.SetCellStyle(z.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65270)))

                            Dim y As C1.Win.C1FlexGrid.CellRange
                            y = DataGrid.GetCellRange(z.Index, 4, z.Index, DataGrid.Cols.Count - 1)
                            DataGrid.MergedRanges.Add(y)
                            y.Style = DataGrid.Styles(ResourceStrings.LookupString(65270))

                        End If


                    End If
                Else

                    ' Entry rows are leaves with no merge. Only their per-cell styles are set.
                    z.IsNode = False
                    DataGrid.SetCellStyle(z.Index, 7, DataGrid.Styles(ResourceStrings.LookupString(57412)))

                    DataGrid.SetCellStyle(z.Index, 5, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(z.Index, 1, DataGrid.Styles(ResourceStrings.LookupString(65158)))

                    DataGrid.SetCellStyle(z.Index, 2, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(z.Index, 6, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(z.Index, 0, DataGrid.Styles(ResourceStrings.LookupString(65158)))
                    DataGrid.SetCellStyle(z.Index, 3, DataGrid.Styles(ResourceStrings.LookupString(65244)))
                    DataGrid.SetCellStyle(z.Index, 4, DataGrid.Styles(ResourceStrings.LookupString(65244)))

                End If

            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
