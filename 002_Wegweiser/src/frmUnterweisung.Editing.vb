' Handles the editing side of the instruction form. Clicks on the grid toggle a per-row flag,
' deletion hides rows and records their codes, and text and combo changes copy values into
' companion controls and mark the dialog changed unless _isDirty is set during loading. The two
' report buttons turn the visible grid rows and the field values into a DataTable and a parameter
' Hashtable for clsBerichteKreieren. Switching records through the navigation combo offers to save
' first, then locks the new record, releases the old one and reloads the form. The handlers share
' _isDirty, DialogButtons.HasChanged, ParentPrmSt, ObjID, _navIndex, _lockResult and
' _sortDirection.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1List
Imports System.Drawing.Color
Imports Wegweiser.clsDTnetW
Imports System.Globalization.CultureInfo
Imports lorreVel
Imports lorreVel.jvSprache
Imports lorreVel.userMitDfltArbStg
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Wegweiser.frmQMMngm
Imports System.Linq

Partial Public Class frmUnterweisung
    Inherits Form

    ''' <summary>
    ''' Holds the outcome of the last AcquireRecordLock call in OnIndexChanged; LeseSchutzZus drops
    ''' ParentPrmSt to 1, and SperrungAbgebrochen makes the switch roll back.
    ''' </summary>
    Private _lockResult As DatabaseMaintenance.LockResult
    ''' <summary>
    ''' Returns True as soon as one element of items is missing from existing. Otherwise it shows
    ''' message 469803 when messageType is 1, or 469855 for any other value, and returns False.
    ''' Example: items {1,2,3} and existing {2,3} give True with no message, while items {2} and
    ''' existing {2,3} give False and a message. An exception is reported through clsJvErr.jvErr and
    ''' leaves the result False.
    ''' </summary>
    Private Function HasItemsNotIn(ByVal items As List(Of Integer), ByVal existing As List(Of Integer), ByVal messageType As Integer) As Boolean
        HasItemsNotIn = False
        Try
            ' Except is evaluated lazily and drops duplicates, so the set difference is only
            ' computed inside the loop, where the Try still catches errors.
            Dim difference = items.Except(existing)

            For Each item In difference
                HasItemsNotIn = True
                If HasItemsNotIn Then
                    Exit For
                End If
            Next
            If HasItemsNotIn = False Then
                If messageType = 1 Then
                    MsgBox(ResourceStrings.LookupString(469803))
                Else
                    MsgBox(ResourceStrings.LookupString(469855))
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Sub OnDeleteButtonClick(sender As Object, e As EventArgs) Handles RemoveAssignmentButton.Click
        DeleteSelectedRows()
    End Sub
    ''' <summary>
    ''' Shared by the remove button and the Delete key. Selected rows are not deleted; they are
    ''' marked inactive and hidden, and their codes move from Participants to _removedIds.
    ''' </summary>
    Private Sub DeleteSelectedRows()                           ' Zeile(n) löschen
        ' Covers both an empty grid and a grid whose rows are all already hidden.
        Dim noRows As Boolean = CountVisibleRows() = 0

        If noRows Then

            MsgBox(ResourceStrings.LookupString(365176), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        Dim hasSelection As Boolean = EntriesGrid.SelectedRows.Count > 0

        If hasSelection Then
            If MsgBox(ResourceStrings.LookupString(365150), MsgBoxStyle.YesNo, ResourceStrings.LookupString(469134)) = MsgBoxResult.Yes Then
                Dim row As DataGridViewRow
                For Each row In EntriesGrid.SelectedRows

                    ' Cell 3 must hold a numeric code, because CInt on the text fails otherwise
                    ' and this method has no Try block.
                    Dim code = CInt(row.Cells.Item(3).Value.ToString)                ' Prüfkrit-Code
                    Participants.Remove(code)
                    _removedIds.Add(code)

                    ' The value -1 is distinct from the 0 and 2 states that ToggleCellValue uses,
                    ' and the row stays in the grid so it can still be saved.
                    row.Cells(2).Value = -1     ' nur deaktivieren - nicht löschen wg. nachweis 

                Next
                ' Hiding happens in a second pass so the SelectedRows collection is not changed
                ' while the first loop enumerates it.
                For Each gridRow As DataGridViewRow In EntriesGrid.Rows
                    If gridRow.Selected Then
                        gridRow.Selected = False
                        gridRow.Visible = False
                    End If
                Next
            End If
            ' Set whenever rows are selected, even if the user answered No to the confirmation.
            DialogButtons.HasChanged = True
        End If

        ' Controls are refreshed only when no visible row remains. Example: deleting the last two
        ' of five rows leaves three visible and exits here, while deleting all five falls through
        ' to RefreshControlStates.
        For i = 0 To EntriesGrid.RowCount - 1
            If EntriesGrid.Rows(i).Visible Then
                Exit Sub
            End If
        Next
        RefreshControlStates()
    End Sub
    ''' <summary>
    ''' Flips the flag in column 1 of the clicked row. A row whose state in cell 2 is non-zero is
    ''' marked with 2; a state of 0 is left untouched.
    ''' </summary>
    Private Sub ToggleCellValue(sender As Object, e As DataGridViewCellEventArgs) Handles EntriesGrid.CellClick

        ' Values below 2 mean the entry is open read-only, including ParentPrmSt 1 from a
        ' LeseSchutzZus lock. Clicks then change nothing.
        If ParentPrmSt < 2 Then
            Exit Sub
        End If

        ' While OptionCheckBox is checked, clicks leave the grid and the control states unchanged.
        If OptionCheckBox.Checked Then
            Exit Sub
        End If

        ' Toggling is refused with message 365369 when either date picker's CustomFormat equals
        ' resource 29325.
        If Not (StartDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325) Or EndDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325)) Then

            ' RowIndex is -1 for the header row, so header clicks are excluded; clicks on other
            ' columns still reach RefreshControlStates below.
            If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
                Dim newValue As Integer = CInt(EntriesGrid.Rows(e.RowIndex).Cells(1).Value.ToString)
                ' Any value other than 1, such as 0 or 2, becomes 1; only 1 becomes 0.
                If newValue = 1 Then
                    newValue = 0
                Else
                    newValue = 1
                End If

                With EntriesGrid.Rows(e.RowIndex)
                    .Cells(1).Value = newValue
                    If CInt(.Cells(2).Value.ToString) <> 0 Then
                        .Cells(2).Value = 2
                    End If

                End With

                DialogButtons.HasChanged = True

            End If

        Else

            MsgBox(ResourceStrings.LookupString(365369), , ResourceStrings.LookupString(29299))

        End If

        RefreshControlStates()
    End Sub
    ''' <summary>
    ''' Besides marking the change and validating, this copies the text into SearchTextBox. It
    ''' enables DragDropButton once the text is non-empty but never disables it again.
    ''' </summary>
    Private Sub SyncTitleFromText(sender As Object, e As EventArgs) Handles SecondaryInputTextBox.TextChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
        End If
        ValidateInputs()
        If SecondaryInputTextBox.Text.Length > 0 Then
            DragDropButton.Enabled = True
        End If

        SearchTextBox.Text = SecondaryInputTextBox.Text
    End Sub
    ''' <summary>
    ''' Copies the text into RemarkTextBox after validation.
    ''' </summary>
    Private Sub SyncSubtitleFromText(sender As Object, e As EventArgs) Handles InputTextBox.TextChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
        End If
        ValidateInputs()

        RemarkTextBox.Text = InputTextBox.Text
    End Sub
    ''' <summary>
    ''' Has no Handles clause here. It does the same as SyncPlaceFromText: marks the change unless
    ''' loading and copies CommentTextBox into AmountTextBox.
    ''' </summary>
    Private Sub SyncLocationFromText()

        If Not _isDirty Then

            DialogButtons.HasChanged = True

        End If

        AmountTextBox.Text = CommentTextBox.Text

    End Sub
    ''' <summary>
    ''' During loading (_isDirty True) neither the change flag nor the control refresh happens.
    ''' </summary>
    Private Sub MarkChangedOnEdit(sender As Object, e As EventArgs) Handles OptionCheckBox.CheckedChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
            RefreshControlStates()
        End If
    End Sub
    ''' <summary>
    ''' Typing in the category combo only marks the change; the value is copied into DateTextBox by
    ''' the SelectedIndexChanged handler below.
    ''' </summary>
    Private Sub MarkChangedIfDirty(sender As Object, e As EventArgs) Handles CategoryComboBox.TextChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
        End If
    End Sub
    Private Sub SyncDateFromText(sender As Object, e As EventArgs) Handles CategoryComboBox.SelectedIndexChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
        End If
        DateTextBox.Text = CategoryComboBox.Text
    End Sub
    Private Sub SyncPlaceFromText(sender As Object, e As EventArgs) Handles CommentTextBox.TextChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
        End If
        AmountTextBox.Text = CommentTextBox.Text
    End Sub
    ''' <summary>
    ''' Outside loading, this also refills the selection combo. The caption swap uses Replace in
    ''' both directions, so checking and then unchecking restores the original caption, provided it
    ''' contains the replaced text. VisibleCheckBox is kept equal to ActiveCheckBox.
    ''' </summary>
    Private Sub ToggleTitleLanguage(sender As Object, e As EventArgs) Handles ActiveCheckBox.CheckedChanged
        If Not _isDirty Then
            DialogButtons.HasChanged = True
            FillSelectionCombo()
        End If
        If ActiveCheckBox.Checked Then
            Me.Text = Me.Text.Replace(ResourceStrings.LookupString(466995), ResourceStrings.LookupString(466981))
            TitleLabel.Text = ResourceStrings.LookupString(469242)
            HintLabel.Text = ResourceStrings.LookupString(469205)
        Else
            Me.Text = Me.Text.Replace(ResourceStrings.LookupString(466981), ResourceStrings.LookupString(466995))
            TitleLabel.Text = ResourceStrings.LookupString(474147)
            HintLabel.Text = ResourceStrings.LookupString(12655)
        End If
        VisibleCheckBox.Checked = ActiveCheckBox.Checked
    End Sub

    ''' <summary>
    ''' Returns the number of pieces after splitting on resource 15598, so n separators give n+1
    ''' pieces and an empty string still counts as 1. It returns 0 only when the split throws.
    ''' </summary>
    Private Function CountParts(ByVal value As String) As Integer
        CountParts = 0
        Try
            Dim parts() As String = value.Split(ResourceStrings.LookupString(15598))
            CountParts = parts.Count
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Only warns when the comment has more than 16 pieces (e.g. 17); focus still leaves the field.
    ''' </summary>
    Private Sub CheckNameLength(sender As Object, e As EventArgs) Handles CommentTextBox.Leave

        If CountParts(CommentTextBox.Text) > 16 Then
            MsgBox(ResourceStrings.LookupString(469185), , ResourceStrings.LookupString(29299))
        End If

    End Sub
    ''' <summary>
    ''' Clearing first makes CodeTextBox raise TextChanged even when the combo text equals its
    ''' current content.
    ''' </summary>
    Private Sub SyncNoteField(sender As Object, e As EventArgs) Handles ModeComboBox.TextChanged
        CodeTextBox.Text = ""
        CodeTextBox.Text = ModeComboBox.Text
    End Sub
    ''' <summary>
    ''' Clears first, as SyncNoteField does, so TargetTextBox raises TextChanged even for an
    ''' identical title.
    ''' </summary>
    Private Sub CopyNameField(sender As Object, e As EventArgs) Handles TitleTextBox.TextChanged
        TargetTextBox.Text = ""
        TargetTextBox.Text = TitleTextBox.Text
        If Not _isDirty Then
            DialogButtons.HasChanged = True
        End If
    End Sub
    ''' <summary>
    ''' e.Cancel is never set by these Validating handlers, so focus can leave regardless of the
    ''' ValidateField result.
    ''' </summary>
    Private Sub ValidatePlaceField(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CommentTextBox.Validating
        DatabaseUpdater.ValidateField(CommentTextBox)
    End Sub
    Private Sub ValidateTitleField(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SecondaryInputTextBox.Validating
        DatabaseUpdater.ValidateField(SecondaryInputTextBox)
    End Sub
    Private Sub ValidateSubtitleField(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles InputTextBox.Validating
        DatabaseUpdater.ValidateField(InputTextBox)
    End Sub
    ''' <summary>
    ''' Has no Handles clause here. The window position is saved before CloseNachricht decides, so
    ''' it is stored even when the close is cancelled.
    ''' </summary>
    Private Sub SaveFormOnClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)

        My.Settings.frmUnterweisung = Location
        My.Settings.Save()
        If Not DialogButtons.CloseNachricht() Then
            e.Cancel = True
            Exit Sub
        Else
            e.Cancel = False
        End If
        ' ObjID is a string, and in VB a string compared with = Nothing is also equal when empty,
        ' so the lock is released only for a non-empty ID.
        If Not ObjID = Nothing Then
            DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), ObjID)
        End If
        DatabaseUpdater.ShowSelectionDialog(Name)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Builds parameters and rows for one of two report layouts chosen by byEmployee. The Finally
    ''' block fades back and restores the cursor even when an exception escapes, since there is no
    ''' Catch here.
    ''' </summary>
    Private Sub CreateReport(ByVal byEmployee As Boolean)
        Try

            Dim report As clsBerichteKreieren
            Dim reportData As System.Data.DataSet
            Dim reportTable As System.Data.DataTable = Nothing
            Dim parameters As New Hashtable
            With Me
                Dim fadeFlag As Boolean = False
                FadeEffect.BeginFadeIn(Me, fadeFlag)

                .Cursor = Cursors.WaitCursor

                If byEmployee = True Then
                    parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(366031))
                Else
                    parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(370614))
                End If

                parameters.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
                parameters.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString)
                parameters.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
                parameters.Add(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(15596))
                parameters.Add(ResourceStrings.LookupString(53036), .SecondaryInputTextBox.Text)

                ' An empty field is sent as resource 29325, the same value the date-picker checks
                ' below compare against.
                If String.Equals(.InputTextBox.Text, "") Then
                    parameters.Add(ResourceStrings.LookupString(365591), ResourceStrings.LookupString(29325))
                Else
                    parameters.Add(ResourceStrings.LookupString(365591), .InputTextBox.Text)
                End If


                If String.Equals(.EndDateTimePicker.Datum.Text, ResourceStrings.LookupString(29325)) Then
                    parameters.Add(ResourceStrings.LookupString(33352), ResourceStrings.LookupString(29325))
                Else
                    ' A value at exactly midnight is sent as a short date; any other time uses the
                    ' picker text. Example: 00:00 gives only the date, while 14:30 sends
                    ' Datum.Text.
                    If .EndDateTimePicker.Datum.Value.Hour = 0 And .EndDateTimePicker.Datum.Value.Minute = 0 Then
                        parameters.Add(ResourceStrings.LookupString(33352), .EndDateTimePicker.Datum.Value.ToShortDateString)
                    Else
                        parameters.Add(ResourceStrings.LookupString(33352), .EndDateTimePicker.Datum.Text)
                    End If

                End If

                If String.Equals(.StartDateTimePicker.Datum.Text, ResourceStrings.LookupString(29325)) Then
                    parameters.Add(ResourceStrings.LookupString(33713), ResourceStrings.LookupString(29325))
                Else
                    If .StartDateTimePicker.Datum.Value.Hour = 0 And .StartDateTimePicker.Datum.Value.Minute = 0 Then
                        parameters.Add(ResourceStrings.LookupString(33713), .StartDateTimePicker.Datum.Value.ToShortDateString)
                    Else
                        parameters.Add(ResourceStrings.LookupString(33713), .StartDateTimePicker.Datum.Text)
                    End If

                End If

                ' Unlike the other fields, an empty mode is sent as an empty string rather than
                ' resource 29325.
                If .ModeComboBox.Text.Length = 0 Then
                    parameters.Add(ResourceStrings.LookupString(12573), "")
                Else
                    parameters.Add(ResourceStrings.LookupString(12573), .ModeComboBox.Text)
                End If

                If Not .TargetTextBox.Text = "" Then
                    parameters.Add(ResourceStrings.LookupString(365597), .TargetTextBox.Text)
                Else
                    parameters.Add(ResourceStrings.LookupString(365597), ResourceStrings.LookupString(29325))
                End If
                parameters.Add(ResourceStrings.LookupString(365881), .TitleTextBox.Text)

                ' Replaces resource 29612 with resource 15598, the separator that CountParts
                ' splits on.
                parameters.Add(ResourceStrings.LookupString(53), .CommentTextBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598)))

                parameters.Add(ResourceStrings.LookupString(135770), .CategoryComboBox.Text)

                parameters.Add(ResourceStrings.LookupString(365570), ResourceStrings.LookupString(29325))

                parameters.Add(ResourceStrings.LookupString(365687), ResourceStrings.LookupString(29325))

                parameters.Add(ResourceStrings.LookupString(365694), ResourceStrings.LookupString(29325))

                parameters.Add(ResourceStrings.LookupString(365669), ResourceStrings.LookupString(29325))

                parameters.Add(ResourceStrings.LookupString(365986), 0)

                ' _sortDirection is captured by CaptureSortOrder before the grid re-sorts, so it
                ' reflects the glyph at the moment of the header click.
                If Me._sortDirection = SortOrder.Descending Then
                    parameters.Add(ResourceStrings.LookupString(365934), ResourceStrings.LookupString(365917))
                Else
                    parameters.Add(ResourceStrings.LookupString(365934), ResourceStrings.LookupString(365890))
                End If

                parameters.Add(ResourceStrings.LookupString(162603), Application.StartupPath & ResourceStrings.LookupString(106155))

                parameters.Add(ResourceStrings.LookupString(365676), Application.StartupPath & ResourceStrings.LookupString(106209))

                If .ActiveCheckBox.Checked Then
                    parameters.Add(ResourceStrings.LookupString(264464), ResourceStrings.LookupString(15575))
                Else
                    parameters.Add(ResourceStrings.LookupString(264464), ResourceStrings.LookupString(15596))
                End If

                ' BuildReportTable replaces the Nothing reference through ByRef with a fresh
                ' table, which must exist before rows are added.
                .BuildReportTable(reportTable)
                reportTable.Rows.Clear()

                Dim dataRow As System.Data.DataRow

                For Each gridRow As DataGridViewRow In .EntriesGrid.Rows

                    ' Hidden rows are the deleted ones. The employee report also skips rows whose
                    ' flag in cell 1 is false.
                    If Not gridRow.Visible Then
                        Continue For
                    End If


                    If byEmployee Then
                        If CBool(gridRow.Cells.Item(1).Value) = False Then      ' gibt es eine Selected Bedingung ?
                            Continue For
                        End If
                    End If

                    dataRow = reportTable.NewRow

                    ' Prüfkriterium - Code
                    Dim parts = gridRow.Cells(0).Value.ToString.Split(","c)
                    ' Only the first two comma-separated parts of cell 0 are used. Example: "A,B"
                    ' gives first column "A" and second column "B"; "A" alone gives resource 29325
                    ' in the second column. In employee mode, SplitString returns the text for
                    ' parts(1) and hands back a suffix through ByRef, which is appended to
                    ' parts(0).
                    Dim suffix, dueText As String
                    If byEmployee Then

                        suffix = ""
                        dueText = ""

                        If parts.Length > 1 Then
                            dueText = DatabaseUpdater.SplitString(parts(1), suffix)
                            dataRow.Item(ResourceStrings.LookupString(12600)) = dueText
                        Else
                            dataRow.Item(ResourceStrings.LookupString(12600)) = ResourceStrings.LookupString(29325)
                        End If

                        dataRow.Item(ResourceStrings.LookupString(12576)) = Replace(parts(0) & suffix, .WarningPrefix, "")
                    Else
                        If parts.Length > 1 Then
                            dataRow.Item(ResourceStrings.LookupString(12600)) = parts(1)          ' nur Text hier
                        Else
                            dataRow.Item(ResourceStrings.LookupString(12600)) = ResourceStrings.LookupString(29325)
                        End If

                        dataRow.Item(ResourceStrings.LookupString(12576)) = Replace(parts(0), .WarningPrefix, "")
                    End If


                    dataRow.Item(ResourceStrings.LookupString(369973)) = gridRow.Cells.Item(1).Value                 ' selected-flag
                    dataRow.Item(ResourceStrings.LookupString(370466)) = gridRow.Cells.Item(7).Value                 ' sort[order]
                    dataRow.Item(ResourceStrings.LookupString(53167)) = gridRow.Cells.Item(ResourceStrings.LookupString(53167)).Value         ' Prüfkriterium
                    ' Cell 3 is the same numeric code used for deletion. The employee column is
                    ' filled, with prefix 367286, only when a non-empty tag comes back.
                    Dim personTag As String = modShared.getPersGTag(AppGlobals.FDB, CInt(gridRow.Cells.Item(3).Value))
                    If personTag <> "" Then
                        dataRow.Item(ResourceStrings.LookupString(365600)) = ResourceStrings.LookupString(367286) & personTag
                    End If

                    reportTable.Rows.Add(dataRow)

                Next

                ' With no qualifying rows, a single placeholder row is added so the report still
                ' has one record.
                If reportTable.Rows.Count = 0 Then                      ' nicht genug Daten für Bericht
                    dataRow = reportTable.NewRow
                    dataRow.Item(ResourceStrings.LookupString(12576)) = ResourceStrings.LookupString(29325)
                    dataRow.Item(ResourceStrings.LookupString(12600)) = ResourceStrings.LookupString(29325)
                    dataRow.Item(ResourceStrings.LookupString(369973)) = ResourceStrings.LookupString(29325)     ' selected-flag
                    dataRow.Item(ResourceStrings.LookupString(53167)) = ResourceStrings.LookupString(29325)
                    reportTable.Rows.Add(dataRow)
                End If

                report = New clsBerichteKreieren
                reportData = New System.Data.DataSet
                reportData.Tables.Add(reportTable)

                If byEmployee Then

                    report.SchreibeBericht(reportData, ResourceStrings.LookupString(367271), parameters, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

                Else

                    ' Adds 1 to the parameters for Yes and 0 for No.
                    Dim fullReport As Integer = 0
                    If MsgBox(ResourceStrings.LookupString(365971), MsgBoxStyle.YesNo, ResourceStrings.LookupString(231468)) = MsgBoxResult.Yes Then
                        fullReport = 1
                    End If
                    parameters.Add(ResourceStrings.LookupString(366002), fullReport)

                    report.SchreibeBericht(reportData, ResourceStrings.LookupString(367261), parameters, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
                End If
            End With

        Finally
            With Me
                FadeEffect.BeginFadeOut(Me)
                .Cursor = Cursors.Default
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new six-column table and assigns it through ByRef. All columns use the type named
    ''' by resource 16149, and the column names match the keys CreateReport writes to.
    ''' </summary>
    Private Sub BuildReportTable(ByRef table As System.Data.DataTable)
        With Me
            table = New DataTable(ResourceStrings.LookupString(365616))    ' temp name

            Dim firstColumn = table.Columns.Add(ResourceStrings.LookupString(12576), System.Type.GetType(ResourceStrings.LookupString(16149)))
            Dim secondColumn = table.Columns.Add(ResourceStrings.LookupString(12600), System.Type.GetType(ResourceStrings.LookupString(16149)))
            table.Columns.Add(ResourceStrings.LookupString(369973), System.Type.GetType(ResourceStrings.LookupString(16149)))                 ' selected Flag
            table.Columns.Add(ResourceStrings.LookupString(370466), System.Type.GetType(ResourceStrings.LookupString(16149)))                 ' sort[order]
            table.Columns.Add(ResourceStrings.LookupString(53167), System.Type.GetType(ResourceStrings.LookupString(16149)))                 ' Prüfkriterium
            table.Columns.Add(ResourceStrings.LookupString(365600), System.Type.GetType(ResourceStrings.LookupString(16149)))                 ' Mitarbeiter

        End With
    End Sub
    Private Sub CaptureSortOrder(sender As Object, e As DataGridViewCellMouseEventArgs) Handles EntriesGrid.ColumnHeaderMouseClick
        ' Reads the glyph of column 0 only, whichever header was clicked.
        _sortDirection = EntriesGrid.Columns(0).HeaderCell.SortGlyphDirection                         ' has to be before sorting takes place
    End Sub
    Private Sub OnPreviewReportClick(sender As Object, e As EventArgs) Handles AssignButton.Click
        ' Unlike PrintReport there is no visible-row check; an empty result produces the
        ' placeholder row in CreateReport.
        CreateReport(True)      'Mitarbeiterweise
    End Sub
    Private Sub PrintReport(sender As Object, e As EventArgs) Handles EditAssignmentButton.Click
        If CountVisibleRows() = 0 Then
            MsgBox(ResourceStrings.LookupString(365176), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        CreateReport(False)        ' Merkmalsweise
    End Sub
    ''' <summary>
    ''' Has no Handles clause here; F1 opens help for a named destination equal to the form name.
    ''' </summary>
    Private Sub OnHelpKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub OnDeleteKeyDown(sender As Object, e As KeyEventArgs) Handles EntriesGrid.KeyUp

        If e.KeyCode = Keys.Delete Then
            Call DeleteSelectedRows()
        End If

    End Sub
    ''' <summary>
    ''' Attached with AddHandler to JvCboNavII1.indexChanged. It first offers to save pending
    ''' changes, then moves ObjID to the newly selected item, locking the new record before
    ''' releasing the old one.
    ''' </summary>
    Private Sub OnIndexChanged()
        Try
            With Me
                Dim changesPending As Boolean = .DialogButtons.HasChanged
                If changesPending Then

                    If .DialogButtons.btnOK.Enabled Then
                        If MsgBox(ResourceStrings.LookupString(15360), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                            Speichern()

                            If Not SaveSucceeded Then
                                ' The handler is detached while the combo is reset to _navIndex so
                                ' the rollback does not run this method again. SaveSucceeded is
                                ' reset to True for the next attempt.
                                RemoveHandler JvCboNavII1.indexChanged, AddressOf OnIndexChanged
                                JvCboNavII1.NavComboBox.SelectedIndex = _navIndex
                                AddHandler JvCboNavII1.indexChanged, AddressOf OnIndexChanged
                                SaveSucceeded = True

                                Exit Sub

                            Else

                                ' Updates the navigation entry so it shows the saved title.
                                .JvCboNavII1.UpdateItem(Integer.Parse(.ObjID), .SecondaryInputTextBox.Text)

                            End If

                        End If

                    End If

                End If
            End With

            Dim previousId As Integer = CInt(ObjID)        ' Save the old ID.

            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString

            ' Reselecting the same record does nothing further.
            If previousId <> CInt(ObjID) Then

                Dim lockFailed As Boolean

                ' A False result shows message 467653, but AcquireRecordLock is still called
                ' below; either failure rolls back.
                If Not DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), ObjID) Then
                    MsgBox(ResourceStrings.LookupString(467653), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    lockFailed = True
                End If

                _lockResult = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), CInt(ObjID), ResourceStrings.LookupString(467475), Mode, True)
                If _lockResult = DatabaseMaintenance.LockResult.SperrungAbgebrochen Then
                    lockFailed = True
                End If
                ' The rollback restores both ObjID and the combo index to the previous record.
                If lockFailed Then

                    ObjID = previousId.ToString
                    JvCboNavII1.NavComboBox.SelectedIndex = _navIndex

                Else
                    ' LeseSchutzZus opens the record read-only (ParentPrmSt 1), which makes
                    ' ToggleCellValue ignore clicks; otherwise Mode is used.
                    If _lockResult = DatabaseMaintenance.LockResult.LeseSchutzZus Then
                        ParentPrmSt = 1
                    Else
                        ParentPrmSt = Mode
                    End If

                    ' The old lock is released only after the new record was locked successfully.
                    DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), previousId.ToString)
                    ' _isDirty is True while UpdateForm fills the controls, so their change
                    ' handlers do not set HasChanged.
                    _isDirty = True

                    UpdateForm()
                    _isDirty = False
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' For a new record (ObjID Is Nothing, which unlike = Nothing does not match an empty string),
    ''' proposes a title from the selected item plus a date part. Example: item "X" with the end
    ''' picker in the resource 29325 format gives "X". An existing different title is overwritten
    ''' only after the user confirms.
    ''' </summary>
    Private Sub FillDefaultTitle(sender As Object, e As EventArgs) Handles ModeComboBox.SelectedIndexChanged
        If Not _isDirty Then
            RefreshControlStates()
            DialogButtons.HasChanged = True
        End If

        If ObjID Is Nothing Then           ' Neu

            Dim datePart As String
            Dim itemPart As String = ""
            If EndDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                datePart = ""
            Else
                datePart = ResourceStrings.LookupString(29327) & EndDateTimePicker.Datum.Value.ToString(ResourceStrings.LookupString(370475))
            End If
            If Not ModeComboBox.SelectedItem Is Nothing Then
                itemPart = ModeComboBox.SelectedItem.ToString
            End If

            If SecondaryInputTextBox.Text <> "" And SecondaryInputTextBox.Text <> itemPart & datePart Then
                If MsgBox(ResourceStrings.LookupString(370450) & itemPart & datePart & ResourceStrings.LookupString(370554), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            SecondaryInputTextBox.Text = itemPart & datePart
        End If

    End Sub
    Private Sub AddEvidenceItem(sender As Object, e As EventArgs) Handles CloseButton.Click
        Try
            Dim previousIndex As Integer = ModeComboBox.SelectedIndex

            ' Opens the evidence form in new mode with no ID. After it closes, an ObjID above 0
            ' means a new item exists; otherwise nothing is added.
            Using evidenceForm As New frmUnterwNachweis
            With evidenceForm
                .ObjAction = 1
                .ObjID = Nothing
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                If Not CInt(.ObjID) > 0 Then
                    Exit Sub
                End If
                Dim itemText As String = DatabaseMaintenance.GetSingleItemText(CInt(.ObjID))
                ModeComboBox.Items.Add(New AppGlobals.ComboItem(.ObjID, itemText))
                ' Selecting the new last item raises SelectedIndexChanged and TextChanged, so
                ' FillDefaultTitle and SyncNoteField run for it.
                ModeComboBox.SelectedIndex = ModeComboBox.Items.Count - 1

            End With
            End Using

            ModeComboBox.Update()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
