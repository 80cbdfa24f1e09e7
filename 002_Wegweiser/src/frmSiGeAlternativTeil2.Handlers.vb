' Event handlers for a form that shows dynamically created rows (combo box, option list, check
' box, text box and button per row) for the record held in _currentRow, plus a start and end date
' picker. Each row control carries its 1-based row number as its Name. Handlers parse that number
' and either pass it to row helpers (SaveTarget, SaveChecked, TogglePosition, DeletePosition,
' DeleteRow) or subtract one to index the row lists. Changes go straight to the database through
' DBDaten: HoleDaten loads, the Tabelle rows are edited, Speichern writes, and bRechtsAnders is
' then set. The shared flags IsDirty, IsValidating and SuppressMessage let one handler quiet the
' reactions of another while text is set by code.
Imports lorreVel

Partial Public Class frmSiGeAlternativTeil2
    Inherits System.Windows.Forms.Form

    'Liste mit den Comboboxen
    'Liste mit den Buttons
    'Liste mit den Textboxen für die Kurzbeschreibung
    'sperrt die Meldung

    Private Sub OnComboTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' If the sender's Name is not a number, nothing happens; otherwise the row list is indexed
        ' with the number minus one.
        If Integer.TryParse(CType(sender, ComboBox).Name, index) Then
            ' The typed text is kept because FillAlternativeItems rebuilds the item list, and it
            ' is written back afterwards; IsDirty stays False during the refill and becomes True
            ' at the end, so the edit is marked as pending.
            Dim currentText As String = ComboBoxes.Item(index - 1).Text
            LastText = currentText
            IsDirty = False
            FillAlternativeItems(ComboBoxes.Item(index - 1))
            ComboBoxes.Item(index - 1).Text = currentText
            IsDirty = True
        End If
    End Sub

    Private Sub OnButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' The row number goes to DeletePosition unchanged, still 1-based.
        If Integer.TryParse(CType(sender, Button).Name, index) Then
            DeletePosition(index)
        End If
    End Sub

    Private Sub OnNavigateFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavigateFirstButton.Click
        ' The three navigation buttons differ only in the second argument (0, 1, 2); the first is
        ' always 0.
        NavigateRecord(0, 0)
    End Sub

    Private Sub OnNavigateSecond(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavigateSecondButton.Click
        NavigateRecord(0, 1)
    End Sub

    Private Sub OnNavigateThird(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavigateThirdButton.Click
        NavigateRecord(0, 2)
    End Sub

    Private Sub OnPositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectionBox.SelectedIndexChanged
        ' Turns the list's zero-based index into a position shifted by BaseIndex, e.g.
        ' SelectedIndex 2 with BaseIndex 1 gives 2 + 1 - 1 = 2.
        SelectedPosition = SelectionBox.SelectedIndex + 1 - BaseIndex
        NavigateRecord(SelectedPosition, 0)
    End Sub

    Public Sub DatuminDB()
        Try
            Dim data As DBDaten = New DBDaten(AppGlobals.FDB)
            ' A picker counts as empty when its displayed text is shorter than two characters; if
            ' only one side is filled, the empty one gets the format and value of the other, so a
            ' single date becomes both start and end.
            If jedStart.Datum.Text.Length > 2 And jedEnde.Datum.Text.Length < 2 Then
                jedEnde.Datum.Format = DateTimePickerFormat.Short
                jedEnde.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                jedEnde.Datum.Value = jedStart.Datum.Value
            End If
            If jedStart.Datum.Text.Length < 2 And jedEnde.Datum.Text.Length > 2 Then
                jedStart.Datum.Format = DateTimePickerFormat.Short
                jedStart.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                jedStart.Datum.Value = jedEnde.Datum.Value
            End If
            ' Without a current row the pickers are adjusted but nothing is stored; Exit Try jumps
            ' past the save and the bRechtsAnders flag.
            If Me._currentRow Is Nothing Then Exit Try

            ' The record is reloaded by the current row's key, and both the loaded row and the
            ' in-memory _currentRow get the same values so the form and the database stay in step.
            data.HoleDaten(ResourceStrings.LookupString(450966) & _currentRow(ResourceStrings.LookupString(92355)).ToString, True, False)
            ' An empty picker is stored as DBNull rather than its leftover Value.
            If jedStart.Datum.Text.Length < 2 Then
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(37862)) = DBNull.Value
                _currentRow(ResourceStrings.LookupString(37862)) = DBNull.Value
            Else
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(37862)) = jedStart.Datum.Value
                _currentRow(ResourceStrings.LookupString(37862)) = jedStart.Datum.Value
            End If
            If jedEnde.Datum.Text.Length < 2 Then
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(37334)) = DBNull.Value
                _currentRow(ResourceStrings.LookupString(37334)) = DBNull.Value
            Else
                data.Tabelle.Rows(0)(ResourceStrings.LookupString(37334)) = jedEnde.Datum.Value
                _currentRow(ResourceStrings.LookupString(37334)) = jedEnde.Datum.Value
            End If
            ' bRechtsAnders is set only after Speichern returns without an exception.
            data.Speichern("", Nothing)
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnFormLoaded(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The row controls must exist before the TextBoxes list is indexed just below.
            CreateRowControls()
            ' IsValidating is off while the placeholder text is written, so that code-driven
            ' change is not treated as user input.
            IsValidating = False
            TextBoxes.Item(Me.FocusedIndex - 1).Text = ResourceStrings.LookupString(451069)
            IsValidating = True

            Dim diagnosisId As Integer
            Dim data As DBDaten
            ' CInt throws if the key text is not numeric; the Catch below reports it.
            diagnosisId = CInt(Me._currentRow(ResourceStrings.LookupString(92355)).ToString)
            data = New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(455900) & diagnosisId.ToString, True, False)
            ' When the query returns 100 rows or more, an informational message with the number
            ' 100 is shown; loading continues either way.
            If data.AnzahlZeilen >= 100 Then
                MsgBox(ResourceStrings.LookupString(455719) & (100).ToString & ResourceStrings.LookupString(455680), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
            'Focus setzen
            TextBoxes(Me.FocusedIndex - 1).Focus()
            ' If the focused box lies below the visible height of FooterPanel, the panel scrolls
            ' to the box's location.
            If TextBoxes(Me.FocusedIndex - 1).Location.Y > Me.FooterPanel.Height Then
                FooterPanel.AutoScrollPosition = TextBoxes(Me.FocusedIndex - 1).Location
            End If
            bRechtsAnders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnComboToolTipShown(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' Saves the row's target, then uses the combo's current text as its tooltip so text wider
        ' than the box can be read in full.
        If Integer.TryParse(CType(sender, ComboBox).Name, index) Then
            SaveTarget(index)

            HelpToolTip.SetToolTip(CType(sender, ComboBox), CType(sender, ComboBox).Text.ToString)
        End If
    End Sub

    Private Sub OnComboHoverTip(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' Same steps as OnComboToolTipShown, for the hover event.
        If Integer.TryParse(CType(sender, ComboBox).Name, index) Then
            SaveTarget(index)

            HelpToolTip.SetToolTip(CType(sender, ComboBox), CType(sender, ComboBox).Text.ToString)
        End If
    End Sub

    Private Sub OnComboSelectionCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        If Integer.TryParse(CType(sender, ComboBox).Name, index) Then
            ' Nothing is saved while the row's option list has no selection (-1).
            If OptionBoxes.Item(index - 1).SelectedIndex = -1 Then Exit Sub

            SaveTarget(index)
        End If
    End Sub

    Private Sub OnFieldLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Leaving towards a date picker suppresses the empty-text message once and disables
            ' both pickers; they are enabled again below only when EditMode is 2.
            If jedStart.Datum.Focused Or jedEnde.Datum.Focused Then
                SuppressMessage = True
                jedStart.Datum.Enabled = False
                jedEnde.Datum.Enabled = False
            End If

            Dim index As Integer
            ' If the Name is not a number, index stays 0 and the list access below throws, which
            ' the Catch reports.
            Integer.TryParse(CType(sender, TextBox).Name, index)
            Dim found() As Control
            found = Me.ParentForm.Controls.Find(ResourceStrings.LookupString(12532), True)
            ' When focus has moved to this control or to the row's own button, the text is neither
            ' checked nor saved.
            If found(0).Focused Then
                Exit Sub
            End If
            If _rowButtons.Item(index - 1).Focused Then
                Exit Sub
            End If
            found = Me.ParentForm.Controls.Find(ResourceStrings.LookupString(451023), True)
            If found.Length > 0 Then
                Dim menu As MenuStrip = CType(found(0), MenuStrip)
                For Each menuItem As ToolStripMenuItem In menu.Items
                    ' Any menu item other than the named one whose back color differs from the
                    ' system Control color stops the check and the save.
                    If String.Equals(menuItem.Name, ResourceStrings.LookupString(412280)) = False And menuItem.BackColor <> Color.FromKnownColor(KnownColor.Control) Then
                        Exit Sub
                    End If
                Next menuItem
            End If
            'Wenn Textbox leer
            If String.Equals(TextBoxes.Item(index - 1).Text, "") Then
                ' An empty box gets a message unless suppressed, then focus is returned so the row
                ' cannot be left empty; SuppressMessage is reset so it skips only one message.
                If SuppressMessage = False Then
                    MsgBox(ResourceStrings.LookupString(451018), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
                SuppressMessage = False
                CType(sender, TextBox).Focus()
                Exit Sub
            End If
            ' Text still equal to the placeholder written at load is refused the same way.
            If String.Equals(TextBoxes.Item(index - 1).Text, ResourceStrings.LookupString(451069)) Then
                MsgBox(ResourceStrings.LookupString(450822), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                SuppressMessage = False
                CType(sender, TextBox).Focus()
                Exit Sub
            End If
            Dim data As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Tag holds the stored record's id; 0 means the text has not been stored yet, so a new
            ' row with the text and the current record's key is inserted.
            If Integer.Parse(TextBoxes.Item(index - 1).Tag.ToString) = 0 Then
                data.HoleDaten(ResourceStrings.LookupString(452280), True, False)
                Dim newRow As DataRow = data.Tabelle.NewRow
                newRow(ResourceStrings.LookupString(92523)) = TextBoxes.Item(index - 1).Text
                newRow(ResourceStrings.LookupString(92355)) = _currentRow(ResourceStrings.LookupString(92355))
                data.Tabelle.Rows.Add(newRow)
                data.Speichern("", Nothing)
                ' After saving, the Tag takes the id column of the table's first row, so the next
                ' leave updates instead of inserting.
                TextBoxes.Item(index - 1).Tag = data.Tabelle.Rows(0)(ResourceStrings.LookupString(456187))
            Else
                ' An existing entry is reloaded by its id and only its text column is overwritten.
                Dim recordId As Integer = Integer.Parse(TextBoxes.Item(index - 1).Tag.ToString)
                data.HoleDaten(ResourceStrings.LookupString(455966) & recordId.ToString, True, False)
                If String.Equals(TextBoxes.Item(index - 1).Text, "") Then
                    MsgBox(ResourceStrings.LookupString(452237), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    TextBoxes.Item(index - 1).Text = data.Tabelle.Rows(0)(ResourceStrings.LookupString(92523)).ToString
                    Exit Sub
                End If

                data.Tabelle.Rows(0)(ResourceStrings.LookupString(92523)) = TextBoxes.Item(index - 1).Text
                data.Speichern("", Nothing)
            End If
            bRechtsAnders = True

            ' Pickers disabled at the start of this handler become usable again only in EditMode
            ' 2.
            If Not jedEnde.Datum.Enabled Or Not jedStart.Datum.Enabled Then
                If EditMode = 2 Then
                    jedEnde.Datum.Enabled = True
                    jedStart.Datum.Enabled = True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnCheckBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        If Integer.TryParse(CType(sender, CheckBox).Name, index) Then
            ' The 1-based row number goes to SaveChecked.
            SaveChecked(index)
        End If
    End Sub

    Private Sub OnButtonEnableClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        If Integer.TryParse(CType(sender, Button).Name, index) Then
            ' After the row is removed, both date pickers are enabled again, since OnFieldLeave
            ' may have disabled them.
            DeleteRow(index)
            jedStart.Datum.Enabled = True
            jedEnde.Datum.Enabled = True
        End If
    End Sub

    Private Sub OnCopyClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' With no template selected (-1) nothing is copied; otherwise the chosen text is saved
            ' under the field named by the box's Tag.
            If TemplateList.SelectedIndex > -1 Then
                FourthInputBox.Text = TemplateList.Items(TemplateList.SelectedIndex).ToString
                SaveFieldValue(FourthInputBox.Text, FourthInputBox.Tag.ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnDeleteClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Try
            ' Only an explicit Yes continues.
            If MsgBox(ResourceStrings.LookupString(452203), MsgBoxStyle.YesNo, ResourceStrings.LookupString(406653)) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            Dim data As DBDaten
            data = New DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(452515) & _currentRow(ResourceStrings.LookupString(92355)).ToString, True, False)
            data.Tabelle.Rows(0).Delete()
            data.Speichern("", Nothing)
            ' After the delete, CountQuery counts the remaining records; with none left the form
            ' is disabled and cleared and _currentRow dropped, else NavigateRecord(-1, 0) moves
            ' on.
            CountQuery.HoleDaten(ResourceStrings.LookupString(452490) & CurrentRecordId & ResourceStrings.LookupString(455452), True, False)
            If CountQuery.AnzahlZeilen = 0 Then
                SetControlsEnabled(False)
                ClearFields()
                _currentRow = Nothing
            Else
                NavigateRecord(-1, 0)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnTextTooLong(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Works with OnComboKeyUp: text over 255 characters is reset to LastComboText, the
            ' last text seen at exactly 255, so a 256th character is undone; IsDirty is set in
            ' every case.
            If CType(sender, ComboBox).Text.Length > 255 Then
                MsgBox(ResourceStrings.LookupString(452574), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                CType(sender, ComboBox).Text = LastComboText
            End If
            IsDirty = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnComboKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            ' Stores the text only when it is exactly 255 characters, which is what OnTextTooLong
            ' falls back to.
            If CType(sender, ComboBox).Text.Length = 255 Then
                LastComboText = CType(sender, ComboBox).Text
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnComboKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' no reaction to navigation and modifier keys
        Dim typedText As String = ""
        Dim itemText As String
        ' Navigation, deletion, Enter and modifier keys end the handler without an autocomplete
        ' step; Exit Sub and Return act alike here.
        Select Case e.KeyValue
            Case Keys.Back, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Delete
                Exit Sub
            Case Keys.Enter
                Return
            Case Keys.ShiftKey, Keys.ControlKey, Keys.Menu
                Exit Sub
        End Select
        typedText = CType(sender, ComboBox).Text
        ' Completion runs only when the combo text is exactly one character.
        If typedText = "" Or typedText.Length > 1 Then Return
        Dim foundIndex As Integer = -1
        ' Finds the first item whose first letter matches, ignoring case, e.g. text "b" with items
        ' "Alpha", "Beta" gives index 1.
        For i As Integer = 0 To CType(sender, ComboBox).Items.Count - 1
            itemText = CType(sender, ComboBox).Items(i).ToString
            If String.Equals(itemText.Substring(0, 1).ToUpper, typedText.ToUpper) Then
                foundIndex = i
                Exit For
            End If
        Next
        If foundIndex = -1 Then Exit Sub
        CType(sender, ComboBox).SelectedIndex = foundIndex
        ' Selects everything after the first character, e.g. "Beta" selects 3 characters from
        ' position 1, so the next keystroke replaces the suggested rest.
        CType(sender, ComboBox).SelectionStart = 1
        CType(sender, ComboBox).SelectionLength = CType(sender, ComboBox).Text.ToString.Length - 1
    End Sub

    Private Sub OnCheckBoxMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim index As Integer
        If Integer.TryParse(CType(sender, CheckBox).Name, index) Then
            ' A mouse press toggles the row's position via TogglePosition.
            TogglePosition(index)
        End If
    End Sub

    Private Sub OnCheckBoxKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim index As Integer
        If Integer.TryParse(CType(sender, CheckBox).Name, index) Then
            ' Tab should not alter its state
            If e.KeyCode = Keys.Tab Then Exit Sub
            TogglePosition(index)
        End If
    End Sub
End Class
