' Partial form code that edits one record of a list loaded into CountQuery and writes each change
' straight back to the database. NavigateRecord picks the current row into _currentRow, and
' LoadCurrentRecord copies its columns into the input boxes and rebuilds the selection list and
' the position rows. Edits go through SaveFieldValue, which updates both the database row and
' _currentRow and sets bRechtsAnders. Gefahrenquelle appends text from a chosen category to two
' text fields. CreateRowControls, RemoveRowControls and ClearRowControls keep five parallel
' control lists, counted by FocusedIndex, in step with the controls shown on FooterPanel.
Imports C1.Win.C1FlexGrid
Imports lorreVel

Partial Public Class frmSiGeAlternativTeil2
    Inherits Form


#Region "Gefahrenquellen"

    ''' <summary>
    ''' Adds the text of the category picked in CategoryBox to FifthInputBox, then adds a second
    ''' text of that category to SixthInputBox, saving each field that changed.
    ''' </summary>
    Private Sub Gefahrenquelle()

        Try

            Dim art As Boolean
            ' With no category selected there is nothing to look up, so the method leaves without
            ' touching any field.
            art = CategoryBox.SelectedIndex = -1
            If art Then Exit Sub

            Dim dgv As AppGlobals.ComboItem
            dgv = CategoryBox.Items(CategoryBox.SelectedIndex)

            Dim ID As Integer
            With dgv
                ID = .Value
            End With

            Dim dbThema As DBDaten
            dbThema = New DBDaten(AppGlobals.SecondaryConnection)
            ' The query reads the secondary connection, not AppGlobals.FDB, and Rows(0) below
            ' assumes it returns at least one row; an empty result raises an error that the Catch
            ' reports.
            dbThema.HoleDaten(ResourceStrings.LookupString(454911) & ID.ToString, True, False)

            Dim Beschreibung As String
            Beschreibung = dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(455446)).ToString

            ' The text is added only if it is not already in the field, so picking the same
            ' category twice leaves the field unchanged. Example: field "A", category text "B"
            ' gives "A", then the separator string, then "B".
            If FifthInputBox.Text.IndexOf(Beschreibung) = -1 Then
                Dim Text As String

                Text = FifthInputBox.Text
                If String.Equals(Text, "") Then
                    Text = dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(455446)).ToString
                Else
                    Text = Text & ResourceStrings.LookupString(29612) & dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(455446)).ToString
                End If

                Dim vText As String = FifthInputBox.Text
                FifthInputBox.Text = Text
                ' A result longer than 255 characters shows a message and is cut to its first 254
                ' characters before it is saved.
                If Text.Length > 255 Then
                    Dim h As String
                    h = ResourceStrings.LookupString(454853)
                    h = h & ResourceStrings.LookupString(454755)
                    MsgBox(h, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    FifthInputBox.Text = Text.Substring(0, 254)
                Else
                    FifthInputBox.Text = Text
                End If

                'ZugehoerigeDaten eintragen/aktualisieren
                If Not String.Equals(vText, FifthInputBox.Text) Then
                    SaveFieldValue(FifthInputBox.Text, FifthInputBox.Tag.ToString)

                    'Beschreibung updaten
                    Text = SixthInputBox.Text
                    ' This is the same column key that LoadCurrentRecord loads into SixthInputBox.
                    ' A null value leaves the field text as it was, though it is still
                    ' length-checked and possibly saved.
                    If Not dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(394344)) Is DBNull.Value Then
                        If String.Equals(Text, "") Then
                            Text = dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(394344)).ToString
                        Else
                            If Not Text.Contains(dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(394344)).ToString) Then
                                Text = Text & ResourceStrings.LookupString(29612) & dbThema.Tabelle.Rows(0)(ResourceStrings.LookupString(394344)).ToString
                            End If
                        End If
                    End If

                    vText = SixthInputBox.Text
                    If Text.Length > 255 Then
                        MsgBox(ResourceStrings.LookupString(455084), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        SixthInputBox.Text = Text.Substring(0, 254)
                    Else
                        SixthInputBox.Text = Text
                    End If

                    'ZuGehoerigeDaten eintragen/aktualisieren
                    If Not String.Equals(vText, SixthInputBox.Text) Then
                        ' The Tag of each input box holds the column name that SaveFieldValue
                        ' writes to.
                        SaveFieldValue(SixthInputBox.Text, SixthInputBox.Tag.ToString)
                    End If
                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Checks the number typed in SearchBox and, if no other record with the same ThirdLabel text
    ''' already uses it, stores it on the current record and in its SelectionBox entry.
    ''' </summary>
    Private Sub SaveRecordNumber()

        ' Set when the input is rejected, either because it is not a whole number or because it
        ' duplicates another record. It decides whether SearchBox is cleared or the number is
        ' saved.
        Dim ent As Boolean

        Try

            Dim best As Boolean
            ' An empty SearchBox is ignored rather than rejected.
            best = String.Equals(SearchBox.Text, "")
            If best Then Exit Sub

            Dim j As Integer
            Dim tryInt As Boolean
            tryInt = Integer.TryParse(SearchBox.Text, j)
            Dim nichtOK As Boolean
            nichtOK = Not tryInt
            If nichtOK Then
                MsgBox(ResourceStrings.LookupString(454970), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                ent = True
            Else

                Dim IDBaum As Integer
                IDBaum = CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString)

                Dim dbExist As DBDaten
                dbExist = New DBDaten(AppGlobals.FDB)
                ' Single quotes in ThirdLabel.Text are doubled so the label can sit inside a
                ' quoted SQL literal; the lookup is also narrowed by j and by CurrentRecordId.
                dbExist.HoleDaten(ResourceStrings.LookupString(455030) & ThirdLabel.Text.Replace("'", "''") & ResourceStrings.LookupString(455002) & CStr(j) & ResourceStrings.LookupString(456374) & CStr(CurrentRecordId), True, False)

                Dim zeii As DataRow
                For Each zeii In dbExist.Tabelle.Rows
                    Dim IDDB As Integer
                    IDDB = CInt(zeii(ResourceStrings.LookupString(92355)).ToString)
                    ' A row whose ID matches the current row is the record itself and is not a
                    ' clash. The first row with another ID shows its label and number and stops
                    ' the check.
                    If Not IDDB = IDBaum Then
                        MsgBox(ResourceStrings.LookupString(456357) & zeii(ResourceStrings.LookupString(37844)).ToString & ResourceStrings.LookupString(29325) & zeii(ResourceStrings.LookupString(37827)).ToString & ResourceStrings.LookupString(456339), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                        ent = True
                        Exit For
                    End If
                Next

                If ent Then
                    ' On rejection the box is emptied and focused so a new number can be typed.
                    SearchBox.Text = ""
                    SearchBox.Focus()
                Else

                    ' The SelectionBox entry is replaced so its display text, label plus separator
                    ' plus number, matches the new number.
                    SelectionBox.Items(SelectionBox.SelectedIndex) = New AppGlobals.ComboItem(_currentRow(ResourceStrings.LookupString(92355)), ThirdLabel.Text & ResourceStrings.LookupString(29325) & CStr(j))
                    _currentRow(ResourceStrings.LookupString(37827)) = j
                    Dim dbExistP As DBDaten = New DBDaten(AppGlobals.FDB)
                    dbExistP.HoleDaten(ResourceStrings.LookupString(456406) & _currentRow(ResourceStrings.LookupString(92355)).ToString, True, False)
                    ' The new number is stored in both the in-memory _currentRow and a freshly
                    ' loaded database row, keeping the two in step.
                    dbExistP.Tabelle.Rows(0)(ResourceStrings.LookupString(37827)) = j
                    dbExistP.Speichern("", Nothing)

                    bRechtsAnders = True

                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    'ohne ObjectSave
    Private Sub SetControlsEnabled(ByVal best As Boolean)

        Try
            ' Below EditMode 2 the method changes nothing, so controls keep whatever enabled state
            ' they had.
            If EditMode < 2 Then Exit Sub

            'Kopfdaten
                SelectionBox.Enabled = best
                SearchBox.Enabled = best

            'Reitkarte Verknüpfung
                ThirdInputBox.Enabled = best
                SixthInputBox.Enabled = best
                FifthInputBox.Enabled = best
                ValueDropDown.Enabled = best
                FourthInputBox.Enabled = best
                jedStart.Enabled = best
                jedEnde.Enabled = best
            'Reitkarte Detailinfo
                SecondDetailControl.Enabled = best
                HeaderPanel.Enabled = best
                FooterPanel.Enabled = best
            'andere Reitkarten
                CategoryBox.Enabled = best

                SetRadioButtonsEnabled(best)
                TwelfthButton.Enabled = best
                InputBox.Enabled = best
                SecondInputBox.Enabled = best
                SecondButton.Enabled = best
                ThirdButton.Enabled = best
                FourthButton.Enabled = best
                FifthButton.Enabled = best
                SixthButton.Enabled = best

            FirstDetailControl.Enabled = best
            SecondDetailControl.Enabled = best

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Only EighthButton and OptionsGroup follow best; OptionRadio and SecondOptionRadio are set
    ''' enabled in both cases.
    ''' </summary>
    Private Sub SetRadioButtonsEnabled(ByVal best As Boolean)

        'Reitkarte
        EighthButton.Enabled = best
        OptionRadio.Enabled = True
        SecondOptionRadio.Enabled = True
        If best Then
            OptionsGroup.Enabled = True
        Else
            OptionsGroup.Enabled = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Moves to a row of the current record's list. Mode 0 moves by offset, mode 1 goes to the
    ''' first row and mode 2 to the last. BaseIndex is 1-based.
    ''' </summary>
    Private Sub NavigateRecord(ByVal offset As Integer, ByVal mode As Integer)

        Try

            ' With no current row the form is emptied and locked, and BaseIndex 0 means no
            ' position.
            If _currentRow Is Nothing Then
                SetControlsEnabled(False)
                ClearFields()
                BaseIndex = 0
            Else
                ' The list is reloaded on every move, so the clamping below uses the current row
                ' count.
                CountQuery.HoleDaten(ResourceStrings.LookupString(86844) & CStr(CurrentRecordId) & ResourceStrings.LookupString(455452), True, False)
                SetControlsEnabled(True)
                Select Case mode
                    Case 0
                        ' Relative moves are clamped to 1..row count. Example with 4 rows and
                        ' BaseIndex 3: offset -5 gives -2, raised to 1; offset +5 gives 8, lowered
                        ' to 4.
                        BaseIndex = BaseIndex + offset
                        If Not BaseIndex > 0 Then BaseIndex = 1
                        If Not BaseIndex < CountQuery.AnzahlZeilen Then BaseIndex = CountQuery.AnzahlZeilen
                    Case 1
                        BaseIndex = 1
                    Case 2
                        BaseIndex = CountQuery.AnzahlZeilen
                End Select
                ' BaseIndex is 1-based and the DataTable is 0-based, hence the -1.
                _currentRow = CountQuery.Tabelle.Rows(BaseIndex - 1)
                LoadCurrentRecord()
            End If

            InputBox.Text = BaseIndex.ToString
            SecondInputBox.Text = CountQuery.AnzahlZeilen.ToString
            If BaseIndex > 0 Then
                ' The handler is detached while the index is set from code, so OnPositionChanged
                ' is not raised by this change, and it is attached again afterwards.
                RemoveHandler SelectionBox.SelectedIndexChanged, AddressOf OnPositionChanged
                SelectionBox.SelectedIndex = BaseIndex - 1
                AddHandler SelectionBox.SelectedIndexChanged, AddressOf OnPositionChanged
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Copies the columns of _currentRow into the input boxes, rebuilds SelectionBox from all rows
    ''' of CountQuery, and reloads the category list, position rows and other rows for the record's
    ''' ID.
    ''' </summary>
    Private Sub LoadCurrentRecord()

        Try

            If CountQuery.AnzahlZeilen = 0 Then Exit Sub

            ' Each column is checked for DBNull so a missing value shows as an empty box instead
            ' of a literal text.
            If _currentRow(ResourceStrings.LookupString(37827)) Is DBNull.Value Then
                SearchBox.Text = ""
            Else
                SearchBox.Text = _currentRow(ResourceStrings.LookupString(37827)).ToString
            End If

            If _currentRow(ResourceStrings.LookupString(37369)) Is DBNull.Value Then
                ThirdInputBox.Text = ""
            Else
                ThirdInputBox.Text = _currentRow(ResourceStrings.LookupString(37369)).ToString
            End If

            If _currentRow(ResourceStrings.LookupString(93970)) Is DBNull.Value Then
                FourthInputBox.Text = ""
            Else
                FourthInputBox.Text = _currentRow(ResourceStrings.LookupString(93970)).ToString
            End If

            If _currentRow(ResourceStrings.LookupString(92296)) Is DBNull.Value Then
                FifthInputBox.Text = ""
            Else
                FifthInputBox.Text = _currentRow(ResourceStrings.LookupString(92296)).ToString
            End If

            If _currentRow(ResourceStrings.LookupString(394344)) Is DBNull.Value Then
                SixthInputBox.Text = ""
            Else
                SixthInputBox.Text = _currentRow(ResourceStrings.LookupString(394344)).ToString
            End If

            If _currentRow(ResourceStrings.LookupString(37844)) Is DBNull.Value Then
                ThirdLabel.Text = ""
            Else
                ThirdLabel.Text = _currentRow(ResourceStrings.LookupString(37844)).ToString
            End If

            ' A missing date switches the picker to a custom format taken from a resource string
            ' and sets its value to Now; a stored date uses the short date format.
            If _currentRow(ResourceStrings.LookupString(37862)) Is DBNull.Value Then
                jedStart.Datum.Format = DateTimePickerFormat.Custom
                jedStart.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                jedStart.Datum.Value = Now
            Else
                jedStart.Datum.Format = DateTimePickerFormat.Short
                jedStart.Datum.Value = CDate(_currentRow(ResourceStrings.LookupString(37862)))
            End If

            If _currentRow(ResourceStrings.LookupString(37334)) Is DBNull.Value Then
                jedEnde.Datum.Format = DateTimePickerFormat.Custom
                jedEnde.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                jedEnde.Datum.Value = Now
            Else
                jedEnde.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                jedEnde.Datum.Format = DateTimePickerFormat.Short
                jedEnde.Datum.Value = CDate(_currentRow(ResourceStrings.LookupString(37334)))
            End If

            ' Each entry's value is the row ID and its text is label, separator and number, the
            ' same form SaveRecordNumber writes when it replaces an entry.
            SelectionBox.Items.Clear()
            For Each zeile As DataRow In CountQuery.Tabelle.Rows
                SelectionBox.Items.Add(New AppGlobals.ComboItem(zeile(ResourceStrings.LookupString(92355)), zeile(ResourceStrings.LookupString(37844)).ToString & ResourceStrings.LookupString(29325) & zeile(ResourceStrings.LookupString(37827)).ToString))
            Next

            FillCategoryBox()
            ' No category is left selected after loading, so Gefahrenquelle does nothing until one
            ' is chosen.
            CategoryBox.SelectedIndex = -1
            LoadPositionRows(CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString))

            LoadRows(CInt(_currentRow(ResourceStrings.LookupString(92355)).ToString))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Empties the form for when there is no current row; passing 0 to LoadPositionRows and
    ''' LoadRows loads them for ID 0.
    ''' </summary>
    Private Sub ClearFields()

        SearchBox.Text = ""
        ThirdInputBox.Text = ""
        FourthInputBox.Text = ""
        FifthInputBox.Text = ""
        SixthInputBox.Text = ""
        ThirdLabel.Text = ResourceStrings.LookupString(46883)
        LoadPositionRows(0)
        LoadRows(0)
        jedStart.Datum.Format = DateTimePickerFormat.Custom
        jedStart.Datum.CustomFormat = ResourceStrings.LookupString(29325)
        jedEnde.Datum.Format = DateTimePickerFormat.Custom
        jedEnde.Datum.CustomFormat = ResourceStrings.LookupString(29325)

    End Sub

    ''' <summary>
    ''' For the record with recordId, first recalculates and saves two columns of each of its
    ''' position rows, then rebuilds the position controls from a fresh query.
    ''' </summary>
    Private Sub LoadPositionRows(ByVal recordId As Integer)

        Try

            ' The row offset starts again from 0 for each load.
            Me._rowOffset = 0

            Dim detailQuery As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim rowsQuery As DBDaten = New DBDaten(AppGlobals.FDB)
            rowsQuery.HoleDaten(ResourceStrings.LookupString(456253) & CStr(recordId) & ResourceStrings.LookupString(456219), True, False)

            For i As Integer = 0 To rowsQuery.AnzahlZeilen - 1
                detailQuery.HoleDaten(ResourceStrings.LookupString(456317) & rowsQuery.Tabelle.Rows(i)(ResourceStrings.LookupString(456260)).ToString, False, False)
                ' The value comes from clsSiGePlanAlter.PosInSeldarioAlter, fed with a number from
                ' the detail row and CurrentRecordId; a second column is copied from the same
                ' detail row, and Speichern writes all changed rows back together.
                rowsQuery.Tabelle.Rows(i)(ResourceStrings.LookupString(37874)) = clsSiGePlanAlter.PosInSeldarioAlter(CLng(detailQuery.Tabelle.Rows(0)(ResourceStrings.LookupString(36908)).ToString), CurrentRecordId)
                rowsQuery.Tabelle.Rows(i)(ResourceStrings.LookupString(92180)) = detailQuery.Tabelle.Rows(0)(ResourceStrings.LookupString(37072))
            Next
            rowsQuery.Speichern("", Nothing)

            Dim listQuery As DBDaten = New DBDaten(AppGlobals.FDB)
            listQuery.HoleDaten(ResourceStrings.LookupString(456631) & CStr(recordId), True, False)

            ' Old detail rows are cleared first, so each row of listQuery adds one set of controls
            ' and earlier loads do not pile up.
            ClearDetailRows()

            For Each zeile As DataRow In listQuery.Tabelle.Rows
                AddPositionControls()
                ' Controls are filled at index _columnIndex - 1, the slot the code treats as the
                ' row just added by AddPositionControls.
                _detailButtons(_columnIndex - 1).Visible = True
                ' IsDirty is False only while the combo text is set and is True again afterwards.
                IsDirty = False
                ComboBoxes(_columnIndex - 1).Text = zeile(ResourceStrings.LookupString(92180)).ToString
                IsDirty = True
                ComboBoxes(_columnIndex - 1).Tag = zeile(ResourceStrings.LookupString(456595))
                HelpToolTip.SetToolTip(ComboBoxes(_columnIndex - 1), zeile(ResourceStrings.LookupString(92180)).ToString)
                ComboBoxes(_columnIndex - 1).Visible = True

                Dim wert As String
                If zeile(ResourceStrings.LookupString(37874)) Is DBNull.Value Then
                    wert = ""
                Else
                    wert = zeile(ResourceStrings.LookupString(37874)).ToString
                End If
                _amountBoxes(_columnIndex - 1).Text = wert
                _amountBoxes(_columnIndex - 1).Visible = True

                ' The checkbox is ticked whenever the column holds any value, not just a true one.
                If zeile(ResourceStrings.LookupString(456602)) Is DBNull.Value Then
                    _checkBoxes(_columnIndex - 1).Checked = False
                Else
                    _checkBoxes(_columnIndex - 1).Checked = True
                End If
                _checkBoxes(_columnIndex - 1).Visible = True

                HelpToolTip.SetToolTip(ComboBoxes(_columnIndex - 1), ComboBoxes(_columnIndex - 1).Text)
                HelpToolTip.SetToolTip(_amountBoxes(_columnIndex - 1), ResourceStrings.LookupString(456589))
                HelpToolTip.SetToolTip(_checkBoxes(_columnIndex - 1), ResourceStrings.LookupString(456475))
            Next

            ' Loading and saving the position rows marks the form with bRechtsAnders, as other
            ' changes do.
            bRechtsAnders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub ApplyDropDownSelection()

        Try
            ' With nothing selected the index is -1, the item lookup raises, and the Catch reports
            ' it; nothing is saved in that case.
            FourthInputBox.Text = ValueDropDown.Items(ValueDropDown.SelectedIndex).ToString
            SaveFieldValue(FourthInputBox.Text, FourthInputBox.Tag.ToString)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Writes wert into column feld of the record keyed by _currentRow, both in the database and in
    ''' _currentRow. An empty string is stored as DBNull so cleared fields become null, not empty
    ''' text.
    ''' </summary>
    Private Sub SaveFieldValue(ByVal wert As String, ByVal feld As String)

        Try

            Dim query As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Without a current row nothing is saved and bRechtsAnders stays as it was.
            If _currentRow IsNot Nothing Then
                query.HoleDaten(ResourceStrings.LookupString(455819) & _currentRow(ResourceStrings.LookupString(455890)).ToString, True, False)

                If String.Equals(wert, "") Then
                    query.Tabelle.Rows(0)(feld) = DBNull.Value
                    _currentRow(feld) = DBNull.Value
                Else
                    query.Tabelle.Rows(0)(feld) = wert
                    _currentRow(feld) = wert
                End If
                query.Speichern("", Nothing)

                bRechtsAnders = True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Appends one row of five controls to FooterPanel and to the parallel lists, using
    ''' FocusedIndex as the new 1-based row number. Each control's Name holds that number.
    ''' </summary>
    Private Sub CreateRowControls()

        Try

            Dim btn As New Button
            Dim combo As New ComboBox
            Dim txt As New TextBox
            Dim chk As New CheckBox
            Dim lbl As New Label

            Dim abstand As Short = 1
            Dim breiteCheck As Short = 43
            Dim oben As Short = 3
            Dim breiteButton As Short = 25
            Dim breite As Short = 400

            ' FocusedIndex is raised first, so FocusedIndex - 1 is the new row's list index and
            ' FocusedIndex - 2 the row above it.
            FocusedIndex = FocusedIndex + 1

            _rowButtons.Add(btn)
            FooterPanel.Controls.Add(_rowButtons(FocusedIndex - 1))
            _rowButtons(FocusedIndex - 1).Image = My.Resources.vyd.GetThumbnailImage(16, 16, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            If FocusedIndex > 1 Then
                ' Each row sits 25 pixels below the one above; the first button sits at top 3.
                _rowButtons(FocusedIndex - 1).Top = _rowButtons(FocusedIndex - 2).Top + 25
            Else
                _rowButtons(FocusedIndex - 1).Top = oben
            End If
            _rowButtons(FocusedIndex - 1).Left = 0
            _rowButtons(FocusedIndex - 1).Height = 23
            _rowButtons(FocusedIndex - 1).Width = breiteButton
            _rowButtons(FocusedIndex - 1).Name = FocusedIndex.ToString
            AddHandler _rowButtons(FocusedIndex - 1).Click, AddressOf OnButtonEnableClicked

            txt.MaxLength = 255
            TextBoxes.Add(txt)
            FooterPanel.Controls.Add(TextBoxes(FocusedIndex - 1))
            If FocusedIndex > 1 Then
                TextBoxes(FocusedIndex - 1).Top = TextBoxes(FocusedIndex - 2).Top + 25
            Else
                TextBoxes(FocusedIndex - 1).Top = oben
            End If
            TextBoxes(FocusedIndex - 1).Tag = 0
            ' Horizontal layout: the button takes x 0 to 25, the text box starts at 26 and is 400
            ' wide.
            TextBoxes(FocusedIndex - 1).Left = breiteButton + abstand
            TextBoxes(FocusedIndex - 1).Height = 20
            TextBoxes(FocusedIndex - 1).Width = breite
            TextBoxes(FocusedIndex - 1).Name = FocusedIndex.ToString
            AddHandler TextBoxes(FocusedIndex - 1).Leave, AddressOf OnFieldLeave

            _checkBoxes2.Add(chk)
            FooterPanel.Controls.Add(_checkBoxes2(FocusedIndex - 1))
            If FocusedIndex > 1 Then
                ' The checkbox top is taken from the previous combo box, not the previous
                ' checkbox. Row 1 is at 8; row 2, with combo 1 at 3, is at 31.
                _checkBoxes2(FocusedIndex - 1).Top = OptionBoxes(FocusedIndex - 2).Top + 28
            Else
                _checkBoxes2(FocusedIndex - 1).Top = 8
            End If
            ' 25 + 400 + 43 + 2 = 470.
            _checkBoxes2(FocusedIndex - 1).Left = breiteButton + breite + breiteCheck + 2 * abstand
            _checkBoxes2(FocusedIndex - 1).Height = 14
            _checkBoxes2(FocusedIndex - 1).Width = 15
            _checkBoxes2(FocusedIndex - 1).Name = FocusedIndex.ToString
            AddHandler _checkBoxes2(FocusedIndex - 1).CheckedChanged, AddressOf OnCheckBoxChanged

            OptionBoxes.Add(combo)
            FooterPanel.Controls.Add(OptionBoxes(FocusedIndex - 1))
            If FocusedIndex > 1 Then
                OptionBoxes(FocusedIndex - 1).Top = OptionBoxes(FocusedIndex - 2).Top + 25
            Else
                OptionBoxes(FocusedIndex - 1).Top = oben
            End If
            ' 25 + 400 + 86 + 15 + 2 = 528, so the combo box sits to the right of the checkbox and
            ' is also 400 wide.
            OptionBoxes(FocusedIndex - 1).Left = breiteButton + breite + 2 * breiteCheck + 15 + 2 * abstand
            OptionBoxes(FocusedIndex - 1).Height = 21
            OptionBoxes(FocusedIndex - 1).Width = breite
            OptionBoxes(FocusedIndex - 1).Name = FocusedIndex.ToString
            FillComboItems(OptionBoxes(FocusedIndex - 1))
            AddHandler OptionBoxes(FocusedIndex - 1).SelectedIndexChanged, AddressOf OnComboToolTipShown
            AddHandler OptionBoxes(FocusedIndex - 1).Leave, AddressOf OnComboHoverTip
            AddHandler OptionBoxes(FocusedIndex - 1).KeyUp, AddressOf OnComboKeyDown
            AddHandler OptionBoxes(FocusedIndex - 1).TextChanged, AddressOf OnTextTooLong

            _separatorLabels.Add(lbl)
            FooterPanel.Controls.Add(_separatorLabels(FocusedIndex - 1))
            ' The separator is a 1-pixel-high bordered label 925 wide, placed 23 pixels below the
            ' previous combo box top, at 2 for the first row.
            If FocusedIndex > 1 Then
                _separatorLabels(FocusedIndex - 1).Top = OptionBoxes(FocusedIndex - 2).Top + 23
            Else
                _separatorLabels(FocusedIndex - 1).Top = 2
            End If
            _separatorLabels(FocusedIndex - 1).Left = 0
            _separatorLabels(FocusedIndex - 1).Height = 1
            _separatorLabels(FocusedIndex - 1).Width = 925
            _separatorLabels(FocusedIndex - 1).BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub ClearRowControls()

        Try

            If FocusedIndex > 0 Then
                ' Rows are removed from last to first so RemoveAt on lower indexes never shifts an
                ' item that is still to be removed.
                For i As Integer = FocusedIndex To 1 Step -1
                    RemoveRowControls(i)
                Next
                ' RemoveRowControls does not change FocusedIndex, so the count is reset here after
                ' the loop.
                FocusedIndex = 0
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Takes the row with 1-based index off FooterPanel and out of all five lists. Rows below it
    ''' keep their Top and Name, and the caller must keep FocusedIndex in step.
    ''' </summary>
    Private Sub RemoveRowControls(ByVal index As Integer)

        Try

            FooterPanel.Controls.Remove(_rowButtons(index - 1))
            FooterPanel.Controls.Remove(OptionBoxes(index - 1))
            FooterPanel.Controls.Remove(TextBoxes(index - 1))
            FooterPanel.Controls.Remove(_checkBoxes2(index - 1))
            FooterPanel.Controls.Remove(_separatorLabels(index - 1))
            _rowButtons.RemoveAt(index - 1)
            OptionBoxes.RemoveAt(index - 1)
            TextBoxes.RemoveAt(index - 1)
            _checkBoxes2.RemoveAt(index - 1)
            _separatorLabels.RemoveAt(index - 1)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
