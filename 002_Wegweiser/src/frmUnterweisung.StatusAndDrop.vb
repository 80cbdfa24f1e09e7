' Builds and caches the list of participants who still need an instruction, and keeps the form's
' buttons, grids and document drop target in step with the form state. BuildInstructionTable reads
' the instruction chosen in ModeComboBox and the rows ticked in EntriesGrid. It asks
' CalculateEndDate for the validity end and then UpdateStatusDisplay recolours the buttons
' according to whether any rows came out. Tab switching mirrors row selection between EntryGrid
' and EntriesGrid by index. Files dropped on DragDropButton are opened against ObjID, after ObjID
' is first saved if unset.
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.JvString
Imports lorreVel.modShared
Imports Basisklassen
Imports combit.ListLabel26

Partial Public Class frmUnterweisung
    Inherits Form

    ''' <summary>
    ''' Returns one row per ticked, visible participant that needs a new or extended entry, and
    ''' stores it in _cachedInstructionTable. Nothing is added unless an instruction is selected and
    ''' OptionCheckBox is unchecked. Any exception is logged through jvErr, and the partly filled
    ''' table is still cached and returned.
    ''' </summary>
    Private Function BuildInstructionTable(updateStatus As Boolean) As DataTable
        Dim instructionId As Integer = 0
        Dim data As New DBDaten(FDB)

        Dim defaultFlag As Boolean = False
        ' Becomes True only when the first row of the instruction query holds the matching value.
        ' It decides below whether existing entries get their end date extended.
        Dim extendEndDate As Boolean = defaultFlag
        Dim table As DataTable = Nothing
        table = New DataTable
        Dim column As DataColumn
        column = table.Columns.Add(LookupString(384196), Type.GetType(LookupString(204519)))
        column = table.Columns.Add(LookupString(384812), Type.GetType(LookupString(16149)))
        column = table.Columns.Add(LookupString(462991), Type.GetType(LookupString(385527)))
        column = table.Columns.Add(LookupString(384771), Type.GetType(LookupString(385527)))
        column = table.Columns.Add(LookupString(384790), Type.GetType(LookupString(16149)))
        column = table.Columns.Add(LookupString(463092), Type.GetType(LookupString(16149)))

        Dim query As String = LookupString(463077)

        Dim endDate As DateTime
        Dim row As DataRow
        Try
            Dim selectedIndex As Integer = ModeComboBox.SelectedIndex
            If selectedIndex > -1 Then
                Dim item As ComboItem = ModeComboBox.Items(selectedIndex)
                instructionId = item.Value
            End If
            If instructionId > 0 And OptionCheckBox.Checked = False Then
                data.HoleDaten(query & instructionId, True, False)
                If data.Tabelle.Rows.Count > 0 Then
                    If data.Tabelle.Rows(0).Item(LookupString(81372)).ToString = LookupString(23764) Then extendEndDate = True
                End If
                endDate = CalculateEndDate(instructionId, StartDateTimePicker.Datum.Value)
                ' This second load replaces data.Tabelle, so from here on the table holds the
                ' existing entries that are filtered per person below.
                data.HoleDaten(LookupString(379535), True, False)
                Dim selectedIds As New List(Of Integer)
                Dim selectedItems As New List(Of ComboItem)
                For Each gridRow As DataGridViewRow In EntriesGrid.Rows
                    ' A row counts only if the named cell and the second cell both equal 1 and the
                    ' row is not hidden by a filter.
                    If CInt(gridRow.Cells(LookupString(16143)).Value) = 1 And CInt(gridRow.Cells(1).Value.ToString) = 1 And gridRow.Visible Then
                        selectedIds.Add(CInt(gridRow.Cells(LookupString(370489)).Value))
                        Dim add As New ComboItem(CInt(gridRow.Cells(LookupString(370489)).Value), gridRow.Cells(LookupString(59800)).Value.ToString)
                        selectedItems.Add(add)
                    End If
                Next
                If selectedItems.Count > 0 Then

                    For Each selected As ComboItem In selectedItems
                        Dim matches() As DataRow
                        Dim personId As String = selected.Value.ToString
                        Dim personName As String = selected.DisplayText
                        ' The filter is built by concatenation from the person id and instruction
                        ' id. Only the first match is used further down.
                        matches = data.Tabelle.Select(LookupString(81218) & personId & LookupString(462897) & instructionId)

                        ' No existing entry: the row gets the "new" marker, the picker date as
                        ' start and the calculated end date.
                        If matches.Count = 0 Then
                            row = table.NewRow
                            row.Item(LookupString(384790)) = LookupString(200946)
                            row.Item(LookupString(384196)) = personId.ToString
                            row.Item(LookupString(384812)) = personName
                            row.Item(LookupString(463092)) = instructionId.ToString
                            row.Item(LookupString(462991)) = StartDateTimePicker.Datum.Value.ToShortDateString
                            row.Item(LookupString(384771)) = endDate.ToShortDateString

                            table.Rows.Add(row)
                            Continue For
                        End If

                        Dim hasStartDate As Boolean = True
                        Dim hasEndDate As Boolean = True
                        If matches(0).Item(LookupString(81206)).ToString = "" Then hasStartDate = False
                        If matches(0).Item(LookupString(81025)).ToString = "" Then hasEndDate = False
                        row = table.NewRow
                        ' An existing entry gets a different marker value than new ones.
                        row.Item(LookupString(384790)) = LookupString(201582)

                        row.Item(LookupString(384196)) = personId.ToString

                        row.Item(LookupString(384812)) = personName
                        row.Item(LookupString(463092)) = instructionId.ToString


                        ' The start is taken from the existing entry when it has one, otherwise
                        ' from the picker.
                        If hasStartDate = False Then
                            row.Item(LookupString(462991)) = CDate(StartDateTimePicker.Datum.Value.ToShortDateString)
                        Else
                            row.Item(LookupString(462991)) = CDate(matches(0).Item(LookupString(81206))).ToShortDateString
                        End If
                        ' With extension on, a missing end gets the calculated one. An existing
                        ' end is replaced only if it lies before the calculated end, otherwise the
                        ' person is dropped. For example, with an existing end one month before
                        ' the calculated end, the row is kept with the calculated end.
                        If extendEndDate = True Then
                            If hasEndDate = False Then
                                row.Item(LookupString(384771)) = endDate.ToShortDateString
                            Else
                                row.Item(LookupString(384771)) = CDate(matches(0).Item(LookupString(81025))).ToShortDateString
                                If CDate(matches(0).Item(LookupString(81025))) < CDate(endDate.ToShortDateString) Then
                                    row.Item(LookupString(384771)) = endDate.ToShortDateString
                                Else
                                    Continue For
                                End If
                            End If
                        Else
                            ' Without extension the end column stays empty. The person is skipped
                            ' unless the picker start lies before the existing start.
                            If hasStartDate = True Then
                                If StartDateTimePicker.Datum.Value.ToShortDateString >= CDate(matches(0).Item(LookupString(81206))) Then Continue For
                            End If
                        End If

                        table.Rows.Add(row)

                    Next


                End If
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        ' A non-empty result switches the status display into its alarm form.
        If updateStatus = True Then
            If table.Rows.Count > 0 Then
                UpdateStatusDisplay(True)
            Else
                UpdateStatusDisplay()
            End If
        End If


        _cachedInstructionTable = table
        Return _cachedInstructionTable
    End Function
    ''' <summary>
    ''' Adds the instruction's stored years and months to startDate and subtracts one day. Empty
    ''' fields count as zero. For example, 1 year and 6 months gives 18 months, so a start on the
    ''' 1st of a month ends on the last day of the month 17 months later. With zero months, no rows,
    ''' or a parse error, startDate is returned unchanged. Only a found row updates
    ''' _calculatedEndDate.
    ''' </summary>
    Private Function CalculateEndDate(instructionId As Integer, startDate As DateTime) As DateTime
        Dim result As DateTime
        result = startDate

        Try
            Dim data As New DBDaten(FDB)
            data.HoleDaten(LookupString(469373) & instructionId, True, False)
            If data.Tabelle.Rows.Count > 0 Then
                Dim row As DataRow = data.Tabelle.Rows(0)
                Dim years, months As Integer
                If row.Item(LookupString(16382)) Is DBNull.Value Then
                    years = 0
                Else
                    years = Integer.Parse(row.Item(LookupString(16382)).ToString)
                End If
                If row.Item(LookupString(16367)) Is DBNull.Value Then
                    months = 0
                Else
                    months = Integer.Parse(row.Item(LookupString(16367)).ToString)
                End If

                months = years * 12 + months
                ' DateAdd clamps to the month end, so a start on the 31st plus one month lands on
                ' the last day of the shorter month before the day is subtracted.
                _calculatedEndDate = DateAdd(DateInterval.Month, months, startDate)
                If months > 0 Then _calculatedEndDate = _calculatedEndDate.AddDays(-1)
                result = _calculatedEndDate
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try


        Return result
    End Function
    ''' <summary>
    ''' Sets the same caption and tooltip on CancelButton and AddButton for the two OptionCheckBox
    ''' states. Only the unchecked state with alarm shows FooterLabel in WarningColor and gives
    ''' CancelButton a non-empty Tag. The other branches hide the label and clear the Tag.
    ''' </summary>
    Private Sub UpdateStatusDisplay(Optional alarm As Boolean = False)
        Dim caption As String = ""
        Dim toolTip As String = ""
        Dim isActive As Boolean = OptionCheckBox.Checked = False
        Select Case isActive
            Case True
                caption = LookupString(462894)
                If alarm = True Then
                    toolTip = LookupString(462878)
                    FooterLabel.BackColor = WarningColor
                    CancelButton.ForeColor = Color.DarkBlue
                    FooterLabel.Visible = True
                    CancelButton.Font = New Font(OkButton.Font, FontStyle.Regular)
                    CancelButton.Tag = LookupString(366170)
                Else
                    toolTip = LookupString(463282)
                    FooterLabel.Visible = False
                    CancelButton.BackColor = Nothing
                    CancelButton.ForeColor = Color.Black
                    CancelButton.Font = New Font(OkButton.Font, FontStyle.Regular)
                    CancelButton.Tag = ""
                End If
                CancelButton.Text = caption
                AddButton.Text = caption
                CaptionLabel.Text = LookupString(361266)

            Case False
                caption = LookupString(463298)
                toolTip = LookupString(463304)
                FooterLabel.Visible = False
                CancelButton.BackColor = Nothing
                CancelButton.ForeColor = Color.Black
                CancelButton.Font = New Font(OkButton.Font, FontStyle.Regular)
                CancelButton.Tag = ""
                CancelButton.Text = caption
                AddButton.Text = caption
                CaptionLabel.Text = LookupString(370591)
        End Select
        HelpToolTip.SetToolTip(CancelButton, toolTip)
        HelpToolTip.SetToolTip(AddButton, toolTip)
        FooterLabel.Refresh()

        ' FooterLabel is placed one pixel outside CancelButton on every side, so it shows as a
        ' coloured frame. A button at (100,50) sized 80x25 gives a label at (99,49) sized 82x27.
        Dim position As Point
        position.X = CancelButton.Location.X - 1
        position.Y = CancelButton.Location.Y - 1
        FooterLabel.Location = position
        FooterLabel.Width = CancelButton.Width + 2
        FooterLabel.Height = CancelButton.Height + 2

    End Sub


    Private Sub HandleNoOp(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Copies the row selection by index from the grid being left to the grid being shown. Before
    ''' EntriesGrid's selection is copied, CopyParticipantRows runs. Both grids must hold matching
    ''' rows in the same order; an index past the end throws and is logged through jvErr.
    ''' </summary>
    Private Sub SyncRowSelection(sender As Object, e As EventArgs) Handles MainTabControl.SelectedIndexChanged
        Try
            If MainTabControl.SelectedIndex = 0 Then
                For index As Integer = 0 To EntryGrid.Rows.Count - 1
                    If EntryGrid.Rows(index).Selected Then
                        EntriesGrid.Rows(index).Selected = True
                    Else
                        EntriesGrid.Rows(index).Selected = False
                    End If
                Next
            Else
                CopyParticipantRows()
                For index As Integer = 0 To EntriesGrid.Rows.Count - 1
                    If EntriesGrid.Rows(index).Selected Then
                        EntryGrid.Rows(index).Selected = True
                    Else
                        EntryGrid.Rows(index).Selected = False
                    End If
                Next

            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    Private Sub OnCellClick(ByVal sender As Object,
                        ByVal e As DataGridViewCellEventArgs) Handles EntryGrid.CellClick

        ' Hints are shown only while Mode is below 2 and only for clicks on the second column. The
        ' text depends on OptionCheckBox, and the checked case quotes CancelButton's current
        ' caption.
        Select Case Mode < 2
            Case True
                Select Case OptionCheckBox.Checked
                    Case True
                        If e.ColumnIndex = 1 Then _
            MsgBox(LookupString(361281) & CancelButton.Text & LookupString(360609),
                            MsgBoxStyle.Information, LookupString(463214))
                        Exit Select
                    Case False
                        If e.ColumnIndex = 1 Then
                            MsgBox(LookupString(464560), MsgBoxStyle.Information, LookupString(360493))
                        End If
                        Exit Select
                End Select
                Exit Select

            Case False
                Exit Select
        End Select

    End Sub

    Private Sub OnDragEnter(sender As Object, e As DragEventArgs) Handles DragDropButton.DragEnter

        ' Drops are accepted only while ParentPrmSt is below 2. If ObjID is unset, the user must
        ' agree to save and Speichern must succeed. Otherwise the sub leaves without setting an
        ' effect, so the drop is refused.
        Select Case ParentPrmSt < 2
            Case True
                Select Case ObjID = Nothing
                    Case True
                        Dim answer As MsgBoxResult
                        answer = MsgBox(LookupString(98607), MsgBoxStyle.YesNo, LookupString(15784))
                        If answer = MsgBoxResult.Yes Then
                            If Not Speichern() Then Exit Sub
                        Else
                            Exit Sub
                        End If
                End Select
                ' Only file-list data gets a drop effect; other dragged data is not accepted.
                If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    e.Effect = DragDropEffects.All
                End If
            Case False
                Exit Sub
        End Select
    End Sub

    Private Sub OnDragDrop(sender As Object, e As DragEventArgs) Handles DragDropButton.DragDrop
        'copy the files to this array  
        Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
        'loop through the array process each file   
        Select Case files.Length > 0
            ' Each non-empty path is opened against ObjID, and the button caption is refreshed
            ' after every file so it reflects the documents attached so far.
            Case True
                For Each file As String In files
                    If file.Length > 0 Then
                        DocumentTools.OpenDocumentForm(file, LookupString(80151), ObjID)
                        RefreshDocumentButton()
                    End If
                Next
            Case False
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' getDokBtnText must return at least two strings: the first becomes the button text, the
    ''' second its tooltip.
    ''' </summary>
    Private Sub RefreshDocumentButton()
        Dim buttonText() As String
        buttonText = getDokBtnText(FDB, LookupString(80151), ObjID)
        With DragDropButton
            .Text = buttonText(0)
        End With
        HelpToolTip.SetToolTip(DragDropButton, buttonText(1))

    End Sub
End Class
