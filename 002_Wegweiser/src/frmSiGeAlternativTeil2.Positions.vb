' Manages two sets of numbered rows of controls on the form: a list loaded for a parent id (text
' boxes, check boxes, option combos) and position rows (combo boxes, amount boxes, check boxes).
' Each row's record id sits in a control's Tag. Each edit fetches that one record through a new
' DBDaten, changes a column, calls Speichern and usually sets bRechtsAnders to True. Rows are
' numbered from 1 and stored at index rowNumber - 1. Event handlers recover the number by parsing
' the sender's Name, and code that sets text itself turns IsDirty off around the change so
' UpdatePosition does nothing. Every failure inside a Try is passed to clsJvErr.jvErr instead of
' being thrown.
Imports lorreVel

Partial Class frmSiGeAlternativTeil2
    Inherits System.Windows.Forms.Form
#Region "dcls"

#End Region

    ''' <summary>
    ''' Rebuilds the list for parentId by clearing all row controls and then adding one row per
    ''' returned DataRow. After each CreateRowControls call the new row is filled at FocusedIndex -
    ''' 1, so the code expects that call to move FocusedIndex to the new row's 1-based number.
    ''' </summary>
    Private Sub LoadRows(parentId As Integer)
        Try
            Dim rowCount As Integer
            Dim data As New DBDaten(AppGlobals.FDB)
            ' The looked-up text with parentId appended is handed to HoleDaten, and the result is
            ' then read only through AnzahlZeilen and Tabelle.
            Dim loaded = data.HoleDaten(ResourceStrings.LookupString(455900) & parentId.ToString, False, False)
            rowCount = data.AnzahlZeilen
            ' The message fires once rowCount reaches 100: 100 rows gives 101 > 100 and shows it,
            ' while 99 gives 100 and does not. All rows are still loaded either way.
            If rowCount + 1 > 100 Then MsgBox(ResourceStrings.LookupString(455719) & CStr(100) & ResourceStrings.LookupString(455680), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            ' Clearing first keeps a reload, such as the one after DeleteRow, from leaving old
            ' rows on screen.
            ClearRowControls()
            For Each row As DataRow In data.Tabelle.Rows
                CreateRowControls()
                _rowButtons(FocusedIndex - 1).Visible = True
                TextBoxes(FocusedIndex - 1).Text = row(ResourceStrings.LookupString(92523)).ToString
                ' The record id kept in Tag is what DeleteRow, SaveChecked and SaveTarget read
                ' back later.
                TextBoxes(FocusedIndex - 1).Tag = row(ResourceStrings.LookupString(456187))
                HelpToolTip.SetToolTip(TextBoxes(FocusedIndex - 1), row(ResourceStrings.LookupString(92523)).ToString)
                ' A DBNull and any stored number other than 1 both leave the box unchecked. A
                ' value that CInt cannot convert throws and ends the load through the Catch.
                If row(ResourceStrings.LookupString(92482)) Is DBNull.Value Then
                    _checkBoxes2(FocusedIndex - 1).Checked = False
                Else
                    If CInt(row(ResourceStrings.LookupString(92482)).ToString) = 1 Then
                        _checkBoxes2(FocusedIndex - 1).Checked = True
                    Else
                        _checkBoxes2(FocusedIndex - 1).Checked = False
                    End If
                End If
                ' Only EditMode 2 enables the box here; in other modes it keeps whatever state
                ' CreateRowControls gave it.
                If EditMode = 2 Then _checkBoxes2(FocusedIndex - 1).Enabled = True
                ' The handler is detached while Text is filled from data so that
                ' OnComboToolTipShown does not run for loaded values; it is attached again after
                ' the value is set.
                RemoveHandler OptionBoxes(FocusedIndex - 1).SelectedIndexChanged, AddressOf OnComboToolTipShown
                If row(ResourceStrings.LookupString(93873)) Is DBNull.Value Then
                    OptionBoxes(FocusedIndex - 1).Text = ""
                    HelpToolTip.SetToolTip(OptionBoxes(FocusedIndex - 1), "")
                Else
                    OptionBoxes(FocusedIndex - 1).Text = row(ResourceStrings.LookupString(93873)).ToString
                    HelpToolTip.SetToolTip(OptionBoxes(FocusedIndex - 1), row(ResourceStrings.LookupString(93873)).ToString)
                End If
                AddHandler OptionBoxes(FocusedIndex - 1).SelectedIndexChanged, AddressOf OnComboToolTipShown
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the listed record for rowNumber after a Yes answer, then reloads the list. Only a
    ''' Tag equal to the empty string stops it before the prompt.
    ''' </summary>
    Private Sub DeleteRow(rowNumber As Integer)
        Try
            Dim recordId As Integer
            If Object.Equals(TextBoxes(rowNumber - 1).Tag, "") Then Exit Sub
            ' If TryParse fails, recordId stays 0. In that case the prompt still appears but only
            ' the reload below runs, for example with a Tag of "x".
            Integer.TryParse(TextBoxes(rowNumber - 1).Tag.ToString, recordId)
            If MsgBox(ResourceStrings.LookupString(456161) & TextBoxes(rowNumber - 1).Text & ResourceStrings.LookupString(77678), MsgBoxStyle.YesNo, ResourceStrings.LookupString(406653)) <> MsgBoxResult.Yes Then Exit Sub
            If recordId > 0 Then
                Dim data As New DBDaten(AppGlobals.FDB)
                data.HoleDaten(ResourceStrings.LookupString(455991) & recordId.ToString, True, False)
                ' The fetch is expected to return at least one row; Rows(0) is marked deleted and
                ' Speichern writes the deletion.
                data.Tabelle.Rows(0).Delete()
                data.Speichern("", Nothing)
            End If
            ' Reloads with the parent id taken from _currentRow so the list reflects the deletion.
            LoadRows(CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Writes the row's check box state as 1 or 0 into the same column LoadRows reads when deciding
    ''' the check state. A Tag that Integer.Parse rejects throws and is reported by the Catch.
    ''' </summary>
    Private Sub SaveChecked(rowNumber As Integer)
        Try
            Dim recordId As Integer = Integer.Parse(TextBoxes(rowNumber - 1).Tag.ToString)
            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(455966) & CStr(recordId), True, False)
            If _checkBoxes2(rowNumber - 1).Checked Then
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(92482)) = 1
            Else
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(92482)) = 0
            End If
            data.Speichern("", Nothing)
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Stores the option combo's Text as it stands, so typed text that is not one of the items is
    ''' saved too.
    ''' </summary>
    Private Sub SaveTarget(rowNumber As Integer)
        Try
            Dim recordId As Integer = Integer.Parse(TextBoxes(rowNumber - 1).Tag.ToString)
            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(455966) & recordId.ToString, True, False)
            data.Tabelle.Rows(0)(ResourceStrings.LookupString(93873)) = OptionBoxes(rowNumber - 1).Text
            data.Speichern("", Nothing)
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Items are cleared before the fetch, so if it fails the combo stays empty. Each returned row
    ''' adds its raw column value as one item.
    ''' </summary>
    Private Sub FillComboItems(combo As ComboBox)
        Try
            combo.Items.Clear()
            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(456037) & CStr(1) & ResourceStrings.LookupString(457398), True, False)
            For Each row As DataRow In data.Tabelle.Rows
                combo.Items.Add(row(ResourceStrings.LookupString(13887)))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a new position record for rowNumber from the combo's text. Empty text inserts
    ''' nothing. With a selected item, the item's Value and its computed position are stored; with
    ''' typed text only, the link column is left null.
    ''' </summary>
    Private Sub CreatePosition(rowNumber As Integer)
        Dim text As String = ""
        Try
            text = ComboBoxes(rowNumber - 1).Text
            If String.Equals(text, "") Then Exit Sub
            Dim selIndex As Integer = ComboBoxes(rowNumber - 1).SelectedIndex
            Dim itemValue As Integer
            Dim position As Integer
            ' A SelectedIndex of -1 means the text was typed; itemValue and position then stay 0
            ' and are not written.
            If selIndex > -1 Then
                Dim item As AppGlobals.ComboItem = CType(ComboBoxes(rowNumber - 1).Items(selIndex), AppGlobals.ComboItem)
                itemValue = CInt(item.Value)
                position = clsSiGePlanAlter.PosInSeldarioAlter(itemValue, CurrentRecordId)
            End If
            Dim newRow As DataRow
            Dim newId As Integer
            Dim parentId As Integer
            If _currentRow(ResourceStrings.LookupString(92355)) Is DBNull.Value Then
                parentId = 0
            Else
                parentId = CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString)
            End If
            Dim data = New DBDaten(AppGlobals.FDB)
            ' Fetches through the fixed lookup text; NewRow takes its columns from the resulting
            ' table's schema.
            data.HoleDaten(ResourceStrings.LookupString(457376), True, False)
            newRow = data.Tabelle.NewRow
            newRow(ResourceStrings.LookupString(92355)) = _currentRow(ResourceStrings.LookupString(92355))
            newRow(ResourceStrings.LookupString(92180)) = text
            If selIndex < 0 Then
                newRow(ResourceStrings.LookupString(92189)) = DBNull.Value
            Else
                newRow(ResourceStrings.LookupString(37874)) = position
                newRow(ResourceStrings.LookupString(92189)) = itemValue
            End If
            data.Tabelle.Rows.Add(newRow)
            data.Speichern("", Nothing)
            ' The id is read from the first row of Tabelle after Speichern, so the code expects
            ' the added row to be at index 0 there.
            newId = CInt(data.Tabelle.Rows(0)(ResourceStrings.LookupString(456595)).ToString)
            ' A set Tag marks the row as saved. After this, UpdatePosition updates instead of
            ' inserting, and SavePositionText and TogglePosition no longer stop early.
            ComboBoxes(rowNumber - 1).Tag = newId
            ' When no position was set, the column is DBNull, which shows as empty text here.
            _amountBoxes(rowNumber - 1).Text = newRow(ResourceStrings.LookupString(37874)).ToString
            ' The check box mirrors whether the link column holds a value, so it is checked
            ' exactly when an item was selected.
            If newRow(ResourceStrings.LookupString(92189)) Is DBNull.Value Then
                _checkBoxes(rowNumber - 1).Checked = False
            Else
                _checkBoxes(rowNumber - 1).Checked = True
            End If
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Refills the combo with the alternatives for CurrentRecordId that the current parent does not
    ''' use yet. For each candidate, a second fetch combines the parent id and the candidate id, and
    ''' the candidate is added only when that fetch returns zero rows. Each item uses the id column
    ''' as Value and the text column as its display.
    ''' </summary>
    Private Sub FillAlternativeItems(combo As ComboBox)
        Try
            combo.Items.Clear()
            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(37026) & CStr(CurrentRecordId) & ResourceStrings.LookupString(457463), True, False)
            For Each row As DataRow In data.Tabelle.Rows
                Dim existing As New DBDaten(AppGlobals.FDB)
                Dim found = existing.HoleDaten(ResourceStrings.LookupString(456253) & _currentRow(ResourceStrings.LookupString(92355)).ToString & ResourceStrings.LookupString(457438) & row(ResourceStrings.LookupString(36908)).ToString, True, False)
                If existing.AnzahlZeilen = 0 Then combo.Items.Add(New AppGlobals.ComboItem(row(ResourceStrings.LookupString(36908)), row(ResourceStrings.LookupString(37072)).ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing while IsDirty is False, which is how callers set text without saving. A row
    ''' without a Tag is inserted through CreatePosition. A saved row is written only when its text
    ''' differs from LastText or its check box is unchecked.
    ''' </summary>
    Private Sub UpdatePosition(rowNumber As Integer)
        If IsDirty = False Then Exit Sub
        Try
            If ComboBoxes(rowNumber - 1).Tag Is Nothing Then
                CreatePosition(rowNumber)
            Else
                If Not String.Equals(LastText, ComboBoxes(rowNumber - 1).Text) Or Not _checkBoxes(rowNumber - 1).Checked Then
                    Dim text As String = ComboBoxes(rowNumber - 1).Text
                    Dim selIndex As Integer = ComboBoxes(rowNumber - 1).SelectedIndex
                    Dim position As Integer
                    Dim itemValue As Integer
                    Dim recordId As Integer = Integer.Parse(ComboBoxes(rowNumber - 1).Tag.ToString)
                    Dim data = New DBDaten(AppGlobals.FDB)
                    data.HoleDaten(ResourceStrings.LookupString(457419) & recordId.ToString, True, False)
                    ' Empty text is refused: the stored text is put back with IsDirty off, so this
                    ' change does not re-enter here, and nothing is saved.
                    If String.Equals(text, "") Then
                        MsgBox(ResourceStrings.LookupString(457236), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                        IsDirty = False
                        ComboBoxes(rowNumber - 1).Text = data.Tabelle.Rows(0)(ResourceStrings.LookupString(457696)).ToString
                        IsDirty = True
                        Exit Sub
                    End If
                    data.Tabelle.Rows(0)(ResourceStrings.LookupString(92180)) = text
                    ' For typed text on a record that is already linked, the new text is also
                    ' written into the linked alternative's record. The information message
                    ' appears only once, because _isWorkLoaded is set after it is shown.
                    If selIndex < 0 Then
                        If Not data.Tabelle.Rows(0)(ResourceStrings.LookupString(92189)) Is DBNull.Value Then
                            If Not _isWorkLoaded Then
                                MsgBox(ResourceStrings.LookupString(457705), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                _isWorkLoaded = True
                            End If
                            Dim alternative = New DBDaten(AppGlobals.FDB)
                            alternative.HoleDaten(ResourceStrings.LookupString(400086) & data.Tabelle.Rows(0)(ResourceStrings.LookupString(92189)).ToString, True, False)
                            alternative.Tabelle.Rows(0)(ResourceStrings.LookupString(37072)) = text
                            alternative.Speichern("", Nothing)
                        End If
                    Else
                        ' A chosen item replaces the link and position, shows the position in the
                        ' amount box and checks the box.
                        Dim item As AppGlobals.ComboItem = CType(ComboBoxes(rowNumber - 1).Items(ComboBoxes(rowNumber - 1).SelectedIndex), AppGlobals.ComboItem)
                        itemValue = CInt(item.Value)
                        position = clsSiGePlanAlter.PosInSeldarioAlter(itemValue, CurrentRecordId)
                        data.Tabelle.Rows(0)(ResourceStrings.LookupString(92189)) = itemValue
                        data.Tabelle.Rows(0)(ResourceStrings.LookupString(37874)) = position
                        _amountBoxes(rowNumber - 1).Text = position.ToString
                        _checkBoxes(rowNumber - 1).Checked = True
                    End If
                    ' Saves the position record. With typed text and no link, only the text column
                    ' changed.
                    data.Speichern("", Nothing)
                End If
            End If
            ' Tooltips are refreshed and bRechtsAnders is set even when the condition above
            ' skipped saving.
            HelpToolTip.SetToolTip(ComboBoxes(rowNumber - 1), ComboBoxes(rowNumber - 1).Text)
            HelpToolTip.SetToolTip(_amountBoxes(rowNumber - 1), ResourceStrings.LookupString(456589))
            HelpToolTip.SetToolTip(_checkBoxes(rowNumber - 1), ResourceStrings.LookupString(456475))
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' The first check returns when the Tag is empty and the text is not the one AddPosition gives
    ''' a new row. CStr of a Nothing Tag yields "", so an unset Tag counts as empty.
    ''' </summary>
    Private Sub DeletePosition(rowNumber As Integer)
        Try
            If String.Equals(CStr(ComboBoxes(rowNumber - 1).Tag), "") AndAlso Not String.Equals(ComboBoxes(rowNumber - 1).Text, ResourceStrings.LookupString(456714)) Then Exit Sub
            Dim recordId As Integer
            ' A row still showing the new-row text has no record, so reloading the rows discards
            ' it without touching the database.
            If String.Equals(ComboBoxes(rowNumber - 1).Text, ResourceStrings.LookupString(456714)) Then
                LoadPositionRows(CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString))
            Else
                ' Only a numeric Tag leads to the prompt. A Yes answer deletes the record and
                ' reloads the rows.
                If Integer.TryParse(CStr(ComboBoxes(rowNumber - 1).Tag), recordId) Then
                    If MsgBox(ResourceStrings.LookupString(456804) & ComboBoxes(rowNumber - 1).Text & ResourceStrings.LookupString(77678) & "", MsgBoxStyle.YesNo, ResourceStrings.LookupString(406653)) <> MsgBoxResult.Yes Then Exit Sub
                    Dim data As New DBDaten(AppGlobals.FDB)
                    data.HoleDaten(ResourceStrings.LookupString(457419) & CStr(recordId), True, False)
                    data.Tabelle.Rows(0).Delete()
                    data.Speichern("", Nothing)
                    LoadPositionRows(CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString))
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Handles edits in the amount box. For a checked row the box is reset to the stored value in
    ''' the 457021 column, and a message appears when the typed text differs from the position
    ''' column. For an unchecked row the typed text is saved to the 457021 column.
    ''' </summary>
    Private Sub SavePositionText(rowNumber As Integer)
        Try
            Dim data As New DBDaten(AppGlobals.FDB)
            Dim tagId As Integer = CInt(ComboBoxes(rowNumber - 1).Tag)
            Dim enteredText As String = _amountBoxes(rowNumber - 1).Text
            ' A row without a Tag has no record to update.
            If ComboBoxes(rowNumber - 1).Tag Is Nothing Then Exit Sub
            data.HoleDaten(ResourceStrings.LookupString(457146) & CStr(Integer.Parse(ComboBoxes(rowNumber - 1).Tag.ToString)), True, False)
            If _checkBoxes(rowNumber - 1).Checked Then
                If Not Object.Equals(_amountBoxes(rowNumber - 1).Text, data.Tabelle.Rows(0)(ResourceStrings.LookupString(37874))) Then MsgBox(ResourceStrings.LookupString(457093), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                _amountBoxes(rowNumber - 1).Text = data.Tabelle.Rows(0)(ResourceStrings.LookupString(457021)).ToString
            Else
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(457021)) = _amountBoxes(rowNumber - 1).Text
                data.Speichern("", Nothing)
                bRechtsAnders = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether a row's check box may stay checked, and clears the link when asked. The box
    ''' is unchecked with a message when the row is unsaved, when the lookup for CurrentRecordId
    ''' returns no rows, or when the record has no link. For a linked record, Yes clears both
    ''' columns and the amount box, and No keeps the box checked.
    ''' </summary>
    Private Sub TogglePosition(rowNumber As Integer)
        Try
            If ComboBoxes(rowNumber - 1).Tag Is Nothing Then
                _checkBoxes(rowNumber - 1).Checked = False
                MsgBox(ResourceStrings.LookupString(456993), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            Else
                Dim id As Integer = Integer.Parse(ComboBoxes(rowNumber - 1).Tag.ToString)
                Dim position = New DBDaten(AppGlobals.FDB)
                position.HoleDaten(ResourceStrings.LookupString(458276) & CStr(id), True, False)
                Dim alternatives = New DBDaten(AppGlobals.FDB)
                alternatives.HoleDaten(ResourceStrings.LookupString(37026) & CStr(CurrentRecordId) & ResourceStrings.LookupString(84051), True, False)
                If alternatives.AnzahlZeilen = 0 Then
                    _checkBoxes(rowNumber - 1).Checked = False
                    MsgBox(ResourceStrings.LookupString(458253), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                Else
                    If position.Tabelle.Rows(0)(ResourceStrings.LookupString(92189)) Is DBNull.Value Then
                        _checkBoxes(rowNumber - 1).Checked = False
                        MsgBox(ResourceStrings.LookupString(458694), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        _checkBoxes(rowNumber - 1).Checked = True
                        If MsgBox(ResourceStrings.LookupString(457947), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                            _checkBoxes(rowNumber - 1).Checked = False
                            _amountBoxes(rowNumber - 1).Text = ""
                            position.Tabelle.Rows(0)(ResourceStrings.LookupString(456260)) = DBNull.Value
                            position.Tabelle.Rows(0)(ResourceStrings.LookupString(37874)) = DBNull.Value
                            position.Speichern("", Nothing)
                        Else
                            _checkBoxes(rowNumber - 1).Checked = True
                        End If
                    End If
                End If
            End If
            ' Reached by every path except the early exits, including the branch that only shows
            ' the no-link message.
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' The TextBox Name holds the 1-based row number. It is parsed with Integer.Parse outside any
    ''' Try.
    ''' </summary>
    Private Sub OnPositionTextChanged(sender As Object, e As EventArgs)
        Dim rowNumber As Integer = Integer.Parse(CType(sender, TextBox).Name)
        SavePositionText(rowNumber)
    End Sub
    ''' <summary>
    ''' When each of the three input boxes loses focus, its text is saved through SaveFieldValue
    ''' with the box's Tag as the second argument.
    ''' </summary>
    Private Sub OnFirstLinkClicked(sender As Object, e As EventArgs) Handles ThirdInputBox.Leave
        SaveFieldValue(ThirdInputBox.Text, ThirdInputBox.Tag.ToString)
    End Sub
    Private Sub OnSecondLinkClicked(sender As Object, e As EventArgs) Handles SixthInputBox.Leave
        SaveFieldValue(SixthInputBox.Text, SixthInputBox.Tag.ToString)
    End Sub
    Private Sub OnThirdLinkClicked(sender As Object, e As EventArgs) Handles FourthInputBox.Leave
        SaveFieldValue(FourthInputBox.Text, FourthInputBox.Tag.ToString)
    End Sub

    ''' <summary>
    ''' Adds one new, unsaved position row. It refuses when the last combo still shows the new-row
    ''' text, so only one such row exists at a time.
    ''' </summary>
    Private Sub AddPosition(sender As Object, e As EventArgs)
        Try
            If ComboBoxes.Count > 0 Then
                If String.Equals(ComboBoxes(ComboBoxes.Count - 1).Text, ResourceStrings.LookupString(456714)) Then
                    MsgBox(ResourceStrings.LookupString(458183), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            End If
            ' AddPositionControls is expected to move _columnIndex to the new row's 1-based
            ' number, because the lines below use _columnIndex - 1.
            AddPositionControls()
            ' The new-row text is set with IsDirty off so UpdatePosition does not insert a record
            ' for it.
            IsDirty = False
            ComboBoxes(_columnIndex - 1).Text = ResourceStrings.LookupString(456714)
            IsDirty = True
            ComboBoxes(_columnIndex - 1).Focus()
            ' Scrolls only when the new combo lies below the panel's visible height.
            If ComboBoxes(_columnIndex - 1).Location.Y > HeaderPanel.Height Then
                HeaderPanel.AutoScrollPosition = ComboBoxes(_columnIndex - 1).Location
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' In these six handlers, the first argument of NavigateRecord is the left/right step (±1 or
    ''' ±10) and the second is 1 or 2 for the two down buttons; the other argument is always 0.
    ''' </summary>
    Private Sub OnStepDown(sender As Object, e As EventArgs) Handles StepDownButton.Click
        NavigateRecord(0, 1)
    End Sub
    Private Sub OnJumpLeft(sender As Object, e As EventArgs) Handles JumpLeftButton.Click
        NavigateRecord(-10, 0)
    End Sub
    Private Sub OnStepLeft(sender As Object, e As EventArgs) Handles StepLeftButton.Click
        NavigateRecord(-1, 0)
    End Sub
    Private Sub OnStepRight(sender As Object, e As EventArgs) Handles StepRightButton.Click
        NavigateRecord(1, 0)
    End Sub
    Private Sub OnJumpRight(sender As Object, e As EventArgs) Handles JumpRightButton.Click
        NavigateRecord(10, 0)
    End Sub
    Private Sub OnSkipDown(sender As Object, e As EventArgs) Handles SkipDownButton.Click
        NavigateRecord(0, 2)
    End Sub

    ''' <summary>
    ''' Text changes with a row-number Name go to UpdatePosition, except while the combo still shows
    ''' the new-row text, which only shows a message. A Name that is not a number is ignored.
    ''' </summary>
    Private Sub OnAlternativeChanged(sender As Object, e As EventArgs)
        Dim rowNumber As Integer
        If Integer.TryParse(CType(sender, ComboBox).Name, rowNumber) Then
            If String.Equals(CType(sender, ComboBox).Text, ResourceStrings.LookupString(456714)) Then
                MsgBox(ResourceStrings.LookupString(451251), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            UpdatePosition(rowNumber)
        End If
    End Sub


    ''' <summary>
    ''' A selection always goes to UpdatePosition, which checks IsDirty itself.
    ''' </summary>
    Private Sub OnAlternativeSelected(sender As Object, e As EventArgs)
        Dim rowNumber As Integer
        If Integer.TryParse(CType(sender, ComboBox).Name, rowNumber) Then
            UpdatePosition(rowNumber)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the list each time it drops down, with IsDirty off so clearing the items does not
    ''' save. When no alternatives remain, a further lookup for CurrentRecordId picks the message:
    ''' one when it returns no rows and another when it returns rows.
    ''' </summary>
    Private Sub OnAlternativeDropDown(sender As Object, e As EventArgs)
        Try
            Dim rowNumber As Integer
            If Integer.TryParse(CType(sender, ComboBox).Name, rowNumber) Then
                Dim previousText As String = ComboBoxes(rowNumber - 1).Text
                IsDirty = False
                FillAlternativeItems(ComboBoxes(rowNumber - 1))
                IsDirty = True
                If ComboBoxes(rowNumber - 1).Items.Count = 0 Then
                    Dim data As New DBDaten(AppGlobals.FDB)
                    data.HoleDaten(ResourceStrings.LookupString(37026) & CStr(CurrentRecordId) & ResourceStrings.LookupString(451120), True, False)
                    If data.AnzahlZeilen = 0 Then
                        MsgBox(ResourceStrings.LookupString(451116), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        MsgBox(ResourceStrings.LookupString(450807), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
