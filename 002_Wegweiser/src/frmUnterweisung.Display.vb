' Loads one record from the database into the form and keeps the derived texts in step with user
' edits. UpdateForm does the load: it fills the selection combo and reads the main row, or
' prepares an empty form when ObjID is Nothing. It then maps status and flag columns to view mode
' and titles, makes sure the stored category and selection values are listed and selected, and
' builds one EntriesGrid row per linked participant, with schedule warnings. _isDirty is True
' while a record loads and is reset in Finally, so UpdateDateTexts and ConfirmPendingValue can
' tell loading apart from editing. ParentPrmSt ends as the lowest permission found and decides
' whether the controls stay enabled.
Imports lorreVel

Partial Public Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, ConfirmPendingValue overwrites SecondaryInputTextBox with the selection text plus
    ''' the end-date suffix. In this file it is only cleared, when the user answers No to the
    ''' overwrite prompt.
    ''' </summary>
    Private _autoFillTitle As Boolean


    ''' <summary>
    ''' Marks the dialog as changed only outside a record load (_isDirty False), then writes the end
    ''' date to CodeLabel and the start date to DateLabel, each followed by the same looked-up
    ''' suffix.
    ''' </summary>
    Private Sub UpdateDateTexts()
        If _isDirty = False Then
            DialogButtons.HasChanged = True
        End If
        ' The default ToString text of the date loses its last three characters before the suffix
        ' is appended. For example, if that text is 19 characters long, the first 16 are kept.
        CodeLabel.Text = EndDateTimePicker.Datum.Value.ToString.Substring(0, EndDateTimePicker.Datum.Value.ToString.Length - 3) & ResourceStrings.LookupString(108887)
        DateLabel.Text = StartDateTimePicker.Datum.Value.ToString.Substring(0, StartDateTimePicker.Datum.Value.ToString.Length - 3) & ResourceStrings.LookupString(108887)
    End Sub

    ''' <summary>
    ''' Runs in two independent steps. In Mode 2 and outside a load it refreshes the control states.
    ''' Then, if auto-fill is on, it rebuilds the title text from the selected combo item and the
    ''' end date.
    ''' </summary>
    Private Sub ConfirmPendingValue()
        If _isDirty = False And Mode = 2 Then
            RefreshControlStates()
        End If
        If _autoFillTitle = True Then
            Dim auswahl As String = ""
            Dim adresse As String = ""
            ' The date part stays empty while the end picker uses the custom format looked up
            ' here. Otherwise it is a prefix followed by the end date in the looked-up format.
            If EndDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                adresse = ""
            Else
                adresse = ResourceStrings.LookupString(29327) & EndDateTimePicker.Datum.Value.ToString(ResourceStrings.LookupString(370475))
            End If

            If ModeComboBox.SelectedItem IsNot Nothing Then
                auswahl = ModeComboBox.SelectedItem.ToString
            End If
            ' The prompt appears only when the box holds text that differs from every value
            ' auto-fill could have produced: the selection alone, the selection with the date, the
            ' date alone, or the bare prefix. Text written earlier by this method is therefore
            ' replaced silently. Answering No turns auto-fill off and leaves the text as it is;
            ' Yes, or no prompt, overwrites it.
            If SecondaryInputTextBox.Text <> "" And SecondaryInputTextBox.Text <> auswahl And SecondaryInputTextBox.Text <> auswahl & adresse And SecondaryInputTextBox.Text <> adresse And SecondaryInputTextBox.Text <> ResourceStrings.LookupString(29327) Then
                If MsgBox(ResourceStrings.LookupString(370450) & auswahl & adresse & ResourceStrings.LookupString(370554), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                    _autoFillTitle = False
                    Exit Sub
                End If
            End If
            SecondaryInputTextBox.Text = auswahl & adresse
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds CategoryComboBox from one query. Each item's value is the id column and its text is
    ''' the value column, plus a separator and the second column when that column is set. An empty
    ''' result leaves the combo empty, and any error is reported through clsJvErr instead of being
    ''' thrown.
    ''' </summary>
    Private Sub FillObjectCombo()
        Try
            CategoryComboBox.Items.Clear()
            Dim tb As New DBDaten(AppGlobals.FDB)
            tb.HoleDaten(ResourceStrings.LookupString(467458) & 1 & ResourceStrings.LookupString(367230), True, False)
            Dim cb_wert As String = Nothing
            Dim cb_id As String = Nothing
            If tb.AnzahlZeilen = 0 Then Exit Sub
            For Each dr As DataRow In tb.Tabelle.Rows
                cb_wert = dr(ResourceStrings.LookupString(12576)).ToString
                ' Reset for each row, so a value from the previous row cannot be carried into a
                ' row whose column is null.
                cb_id = Nothing
                If Not TypeOf (dr(ResourceStrings.LookupString(12600))) Is System.DBNull Then cb_id = dr(ResourceStrings.LookupString(12600)).ToString
                ' In VB a string compared with Nothing is compared with "", so an empty column
                ' text also gives an item without the suffix.
                If cb_id <> Nothing Then
                    CategoryComboBox.Items.Add(New AppGlobals.ComboItem(dr(ResourceStrings.LookupString(14053)), cb_wert & ResourceStrings.LookupString(10201) & cb_id))
                Else
                    CategoryComboBox.Items.Add(New AppGlobals.ComboItem(dr(ResourceStrings.LookupString(14053)), cb_wert))
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub FillSelectionCombo()
        ModeComboBox.Items.Clear()
        Dim tb As DBDaten = New DBDaten(AppGlobals.FDB)

        If ActiveCheckBox.Checked = True Then
            tb.HoleDaten(ResourceStrings.LookupString(467544), True, False)
        Else
            tb.HoleDaten(ResourceStrings.LookupString(467963), True, False)
        End If

        Dim txx As String
        For i As Integer = 0 To tb.AnzahlZeilen - 1
            txx = tb.Tabelle.Rows(i)(ResourceStrings.LookupString(12669)).ToString
            ModeComboBox.Items.Add(New AppGlobals.ComboItem(tb.Tabelle.Rows(i)(ResourceStrings.LookupString(54418)), txx))
        Next

    End Sub

    Public Sub UpdateForm()
        Dim dntLst As Boolean = True
        Try
            ' Both grids stay suspended while rows are added and formatted, and are resumed near
            ' the end of the Try block.
            EntriesGrid.SuspendLayout()
            EntryGrid.SuspendLayout()

            RefreshButton.Text = ResourceStrings.LookupString(376173)

            ' Refilled with each grid row's participant id as the entries are built below.
            Participants.Clear()

            TertiaryButton.Visible = True
            SecondaryButton.Visible = True
            PrimaryButton.Visible = True
            DetailLabel.Visible = True
            FillSelectionCombo()
            ' With no ObjID the form is prepared for a new record: MainData gets a query without
            ' an id, the controls are cleared and view mode 2 is set.
            If ObjID = Nothing Then
                Call MainData.HoleDaten(ResourceStrings.LookupString(467826), True, False)
                Me.Text = ResourceStrings.LookupString(467788)
                OptionCheckBox.Checked = False
                Call DatabaseUpdater.ClearControls(Controls)
                AppGlobals.SetViewMode(2, Me)
            Else
                ' Set before any control is filled, so the change handlers do not mark the dialog
                ' as changed during the load; Finally sets it back to False.
                _isDirty = True
                Call MainData.HoleDaten(ResourceStrings.LookupString(467095) & ObjID, True, True)
                ' Reads Rows(0), so the query must return a row for this id.
                Call DatabaseUpdater.LoadControlsFromRow(MainData.Tabelle.Rows(0), Controls)

                Me.Text = ResourceStrings.LookupString(467172)
                TertiaryButton.Enabled = True


                Select Case CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(15313)))

                    Case 1

                        AppGlobals.SetViewMode(2, Me)
                        Me.Text = ResourceStrings.LookupString(467172)
                    Case 3

                        AppGlobals.SetViewMode(0, Me)
                        Me.Text = ResourceStrings.LookupString(467164)
                        ParentPrmSt = 1

                End Select


                ' When the flag column equals the looked-up value, ActiveCheckBox is checked, a
                ' fragment of the title is replaced and TitleLabel gets the other text.
                If MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(264464)).ToString = ResourceStrings.LookupString(23764) Then
                    ActiveCheckBox.Checked = True
                    Me.Text = Me.Text.Replace(ResourceStrings.LookupString(466995), ResourceStrings.LookupString(466981))
                    TitleLabel.Text = ResourceStrings.LookupString(466985)
                Else
                    ActiveCheckBox.Checked = False
                    TitleLabel.Text = ResourceStrings.LookupString(474147)
                End If

                Dim txx1 As String = MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(81055)).ToString
                If txx1 = ResourceStrings.LookupString(23764) Then
                    OptionCheckBox.Checked = True
                Else
                    OptionCheckBox.Checked = False
                End If


                ' A stored category is looked up on its own. If exactly one row comes back and its
                ' column 14425 is not 1, the item is added when it is not yet listed, so a value
                ' the fill query would exclude can still be shown. For example, a stored id of 17
                ' missing from the combo is added and then selected by the second loop.
                If Not TypeOf (MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(135765))) Is System.DBNull Then

                    Dim tb As New DBDaten(AppGlobals.FDB)

                    Dim id As Integer = CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(135765)).ToString)


                    tb.HoleDaten(ResourceStrings.LookupString(33831) & MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(135765)).ToString, True, False)
                    If tb.AnzahlZeilen = 1 Then
                        If CInt(tb.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)).ToString) <> 1 Then
                            With tb.Tabelle.Rows(0)
                                Dim cb_wert As String = .Item(ResourceStrings.LookupString(12576)).ToString
                                Dim cb_id As String = Nothing
                                If Not TypeOf (.Item(ResourceStrings.LookupString(12600))) Is System.DBNull Then cb_id = .Item(ResourceStrings.LookupString(12600)).ToString
                                Dim cb As New AppGlobals.ComboItem(.Item(ResourceStrings.LookupString(14053)), "")
                                If cb_id <> Nothing Then
                                    cb.DisplayText = cb_wert & ResourceStrings.LookupString(10201) & cb_id
                                Else
                                    cb.DisplayText = cb_wert
                                End If

                                Dim vorh As Boolean = False
                                For i_1 As Integer = 0 To CategoryComboBox.Items.Count - 1
                                    Dim tcv As AppGlobals.ComboItem = DirectCast(CategoryComboBox.Items.Item(i_1), AppGlobals.ComboItem)
                                    ' Items are matched by converting Value through ToString to
                                    ' Integer, so every item value must be numeric.
                                    If CType(tcv.Value.ToString(), Integer) = CInt(id) Then vorh = True
                                Next
                                If vorh = False Then
                                    CategoryComboBox.Items.Add(cb)
                                End If
                            End With

                        End If
                    End If

                    ' If no item matches, the current selection is left unchanged.
                    For i_1 As Integer = 0 To CategoryComboBox.Items.Count - 1
                        Dim tcv As AppGlobals.ComboItem = DirectCast(CategoryComboBox.Items.Item(i_1), AppGlobals.ComboItem)
                        If CType(tcv.Value.ToString(), Integer) = CInt(id) Then
                            CategoryComboBox.SelectedIndex = i_1
                            Exit For
                        End If
                    Next
                End If

                If Not TypeOf (MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(48163))) Is System.DBNull Then
                    Dim txx As String = DatabaseMaintenance.GetSingleItemText(CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(48163)).ToString))
                    Dim zw As AppGlobals.ComboItem = New AppGlobals.ComboItem(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(48163)), txx)
                    Dim vorh As Boolean = False
                    Dim i As Integer = CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(48163)).ToString)

                    For i_2 As Integer = 0 To ModeComboBox.Items.Count - 1
                        Dim tcv As AppGlobals.ComboItem = DirectCast(ModeComboBox.Items.Item(i_2), AppGlobals.ComboItem)
                        If CType(tcv.Value.ToString(), Integer) = CInt(i) Then
                            vorh = True
                            Exit For
                        End If
                    Next i_2


                    If vorh = False Then ModeComboBox.Items.Add(zw)
                    For i_3 As Integer = 0 To ModeComboBox.Items.Count - 1
                        Dim tcv As AppGlobals.ComboItem = DirectCast(ModeComboBox.Items.Item(i_3), AppGlobals.ComboItem)
                        If CType(tcv.Value.ToString(), Integer) = CInt(i) Then
                            ModeComboBox.SelectedIndex = i_3
                            Exit For
                        End If
                    Next

                Else
                    ModeComboBox.SelectedIndex = -1
                End If
                ' NameTextBox must be "" for a null column, because the copy path below reads it
                ' as a month offset.
                If MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)) Is System.DBNull.Value Then
                    NameTextBox.Text = ""
                Else
                    NameTextBox.Text = MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)).ToString
                End If

                Dim lD As New DBDaten(AppGlobals.FDB)
                Dim lW As New DBDaten(AppGlobals.FDB)

                Dim intSth As Integer
                Dim strPge As String
                Dim aktPgeVrsch As String
                Dim teilnehmerId As String

                ' lD holds the participant rows linked to this record; each becomes one grid row.
                lD.HoleDaten(ResourceStrings.LookupString(466944) & ObjID, True, False)
                EntriesGrid.Rows.Clear()

                Schedules.Clear()
                ' Schedules are loaded only when neither picker uses the looked-up custom format.
                ' Otherwise the list stays empty and no row gets conflict text.
                If Not EndDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325) And Not StartDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                    Dim objID2 As String = ObjID
                    Dim von As Date = EndDateTimePicker.Datum.Value
                    Dim bis As Date = StartDateTimePicker.Datum.Value
                    ' When copying, the schedule query uses the looked-up id instead of ObjID.
                    ' AddMonths clamps the day, so 31 January shifted by 1 gives the last day of
                    ' February.
                    If doCopy = True Then
                        objID2 = ResourceStrings.LookupString(29313)
                        ' The month offset comes from NameTextBox. Empty text leaves the dates
                        ' unshifted; non-numeric text makes CInt throw, which ends the whole load
                        ' in the outer handler. NameTextBox is set to "" when its column is null.
                        If Not IsDBNull(von) And NameTextBox.Text <> "" Then von = von.AddMonths(CInt(NameTextBox.Text))
                        If Not IsDBNull(bis) And NameTextBox.Text <> "" Then bis = bis.AddMonths(CInt(NameTextBox.Text))
                    End If
                    Schedules = DocumentTools.LoadDocumentEntries(ResourceStrings.LookupString(80151), CInt(objID2), von, bis)
                End If

                Try
                    ' A failure in any row stops the remaining rows and shows the exception
                    ' message, but the rest of UpdateForm still runs.
                    For i As Integer = 0 To lD.AnzahlZeilen - 1
                        intSth = 1
                        With lD.Tabelle.Rows(i)
                            EntriesGrid.Rows.Add(1)
                            teilnehmerId = .Item(ResourceStrings.LookupString(81017)).ToString

                            ' Details are reloaded for each participant and read from Rows(0), so
                            ' a participant without a row throws into the catch below.
                            lW.HoleDaten(ResourceStrings.LookupString(369786) & teilnehmerId, True, False)

                            Dim sVtl As String = ""
                            ' sVtl is non-empty only when schedules exist and the builder returns
                            ' text. It is used only by the Case Else branch below.
                            If Schedules.Count > 0 Then sVtl = DocumentTools.BuildEntryListWithPeriod(CInt(teilnehmerId), Schedules, EndDateTimePicker.Datum.Value, StartDateTimePicker.Datum.Value)

                            intSth = CInt(lW.Tabelle.Rows(0)(ResourceStrings.LookupString(49628)))
                            strPge = lW.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                            aktPgeVrsch = lW.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString
                            ' The cell shows the name, plus a separator and the second column when
                            ' that column is non-empty.
                            If aktPgeVrsch <> Nothing Then
                                If aktPgeVrsch <> Nothing Then
                                    EntriesGrid.Rows(i).Cells(0).Value = strPge & ResourceStrings.LookupString(10201) & aktPgeVrsch
                                Else
                                    EntriesGrid.Rows(i).Cells(0).Value = strPge
                                End If
                            Else
                                EntriesGrid.Rows(i).Cells(0).Value = strPge
                            End If

                            ' Statuses 2 and 3 append a marker and set a tooltip. Any other status
                            ' with conflict text gets WarningPrefix in front, dark red text even
                            ' when selected, and the conflict text as tooltip.
                            Select Case intSth
                                Case 2
                                    EntriesGrid.Rows(i).Cells(0).Value = EntriesGrid.Rows(i).Cells(0).Value.ToString & ResourceStrings.LookupString(369733)
                                    EntriesGrid.Rows(i).Cells(0).ToolTipText = ResourceStrings.LookupString(369739)
                                Case 3
                                    EntriesGrid.Rows(i).Cells(0).Value = EntriesGrid.Rows(i).Cells(0).Value.ToString & ResourceStrings.LookupString(370072)
                                    EntriesGrid.Rows(i).Cells(0).ToolTipText = ResourceStrings.LookupString(370059)
                                Case Else
                                    If sVtl <> "" Then
                                        EntriesGrid.Rows(i).Cells(0).Value = WarningPrefix & EntriesGrid.Rows(i).Cells(0).Value.ToString
                                        EntriesGrid.Rows(i).DefaultCellStyle.ForeColor = Color.DarkRed
                                        EntriesGrid.Rows(i).DefaultCellStyle.SelectionForeColor = Color.DarkRed
                                        EntriesGrid.Rows(i).Cells(0).ToolTipText = sVtl
                                    End If
                            End Select

                            ' Cell 7 gets one of two looked-up texts when the column matches; any
                            ' other value or null leaves it empty.
                            EntriesGrid.Rows(i).Cells(7).Value = ""
                            If lW.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)) Is DBNull.Value Then
                                EntriesGrid.Rows(i).Cells(7).Value = ""
                            Else

                                If lW.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then EntriesGrid.Rows(i).Cells(7).Value = ResourceStrings.LookupString(370113)
                                If lW.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then EntriesGrid.Rows(i).Cells(7).Value = ResourceStrings.LookupString(370123)
                            End If
                            ' Cell 1 is 1 only when column 369973 is 1 and the record is not being
                            ' copied. A value that CInt cannot convert, such as the empty text of
                            ' a null, falls back to 0.
                            Try
                                If CInt(lD.Tabelle.Rows(i)(ResourceStrings.LookupString(369973)).ToString) = 1 Then
                                    If doCopy = True Then
                                        EntriesGrid.Rows(i).Cells(1).Value = 0
                                    Else
                                        EntriesGrid.Rows(i).Cells(1).Value = 1
                                    End If

                                Else
                                    EntriesGrid.Rows(i).Cells(1).Value = 0
                                End If
                            Catch ex As Exception
                                EntriesGrid.Rows(i).Cells(1).Value = 0
                            End Try

                            EntriesGrid.Rows(i).Cells(2).Value = ResourceStrings.LookupString(23764)
                            EntriesGrid.Rows(i).Cells(3).Value = teilnehmerId
                            Participants.Add(CInt(teilnehmerId))
                            EntriesGrid.Rows(i).Cells(4).Value = lD.Tabelle.Rows(i)(ResourceStrings.LookupString(467012))

                            EntriesGrid.Rows(i).Cells(ResourceStrings.LookupString(16143)).Value = lW.Tabelle.Rows(0)(ResourceStrings.LookupString(49628))


                        End With
                    Next

                    ' lA is loaded once. For each grid row, the texts of all matching lA rows are
                    ' joined with the separator and null texts are skipped. For example, matches
                    ' with texts A and B give A, separator, B.
                    Dim lA As DBDaten = New DBDaten(AppGlobals.FDB)
                    lA.HoleDaten(ResourceStrings.LookupString(369967), True, False)

                    For Each r As DataGridViewRow In EntriesGrid.Rows

                        Dim objZG As String
                        objZG = ""
                        For Each zeile As DataRow In lA.Tabelle.Rows
                            If CInt(r.Cells(ResourceStrings.LookupString(45339)).Value.ToString) = CInt(zeile(ResourceStrings.LookupString(81017)).ToString) Then
                                ' While objZG is still empty, the next non-null text starts the
                                ' list without a leading separator.
                                If String.Equals(objZG, "") = True Then
                                    If Not TypeOf (zeile(ResourceStrings.LookupString(1783))) Is System.DBNull Then objZG = zeile(ResourceStrings.LookupString(1783)).ToString
                                Else
                                    If Not TypeOf (zeile(ResourceStrings.LookupString(1783))) Is System.DBNull Then objZG = objZG & ResourceStrings.LookupString(10201) & zeile(ResourceStrings.LookupString(1783)).ToString
                                End If
                            End If
                        Next
                        r.Cells(ResourceStrings.LookupString(53167)).Value = objZG
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If

            ' Rows are sorted by the first column, and the glyph direction that results is kept in
            ' _sortDirection.
            If EntriesGrid.Rows.Count > 0 Then
                EntriesGrid.Sort(EntriesGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                _sortDirection = EntriesGrid.Columns(0).HeaderCell.SortGlyphDirection
            End If

            ' The navigator is used only for an existing record when it lists more than one entry.
            ' It is positioned on ObjID, bolInit is set and the index is kept in _navIndex.
            ' Otherwise it is hidden and TitleLabel2 is shown.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                _navIndex = JvCboNavII1.NavComboBox.SelectedIndex
            Else
                JvCboNavII1.Visible = False
                TitleLabel2.Visible = True
            End If

            HelpToolTip.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)
            ValidateInputs()
            RefreshDocumentButton()

            ' For a new record the assigned text comes from OrgId when positive and also prefills
            ' TitleTextBox. For an existing record it comes from column 1777 and only the label is
            ' set.
            Dim vzg = ""
            lblZugeordnet.Visible = False
            If ObjID = Nothing Then
                If OrgId > 0 Then
                    vzg = LoadAssignedText(OrgId)
                    If vzg <> "" Then
                        lblZugeordnet.Text = ResourceStrings.LookupString(371439) & vzg & ResourceStrings.LookupString(14645)
                        lblZugeordnet.Visible = True
                        TitleTextBox.Text = vzg
                    End If
                End If
            Else

                If Not TypeOf MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)) Is DBNull Then
                    vzg = LoadAssignedText(CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(1777))))
                    If vzg.Length > 0 Then
                        lblZugeordnet.Text = ResourceStrings.LookupString(371439) & vzg & ResourceStrings.LookupString(14645)
                        lblZugeordnet.Visible = True
                    End If
                End If
            End If

            ' vgo starts at 2, becomes 0 for excluded ids and 1 for primary ids. The primary check
            ' runs second, so an id in both lists gives 1. For example, ParentPrmSt 2 with an
            ' excluded id ends at 0.
            If ObjID <> Nothing Then
                Dim vgo = 2
                If Not TypeOf MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)) Is DBNull Then
                    If DatabaseUpdater._excludedIds.Contains(CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)).ToString)) Then vgo = 0
                    If DatabaseUpdater._primaryIds.Contains(CInt(MainData.Tabelle.Rows(0)(ResourceStrings.LookupString(81310)).ToString)) Then vgo = 1
                End If
                ' ParentPrmSt is only lowered here and at the status check. Switching records in
                ' the navigator sets it back to Mode before the next record is shown.
                If vgo < ParentPrmSt Then ParentPrmSt = vgo
            End If

            ' Everything is enabled first, then states are refreshed and participant rows copied.
            ' Below permission 2 all controls are disabled again, except ApplyButton2 when
            ' OptionCheckBox is checked; dntLst stays True throughout this method.
            AppGlobals.SetControlsEnabled(Controls, True)

            RefreshControlStates()
            CopyParticipantRows()
            UpdateEnabledState(False)

            If ParentPrmSt < 2 Then
                AppGlobals.SetControlsEnabled(Controls, False)
                If OptionCheckBox.Checked = True And dntLst = True Then ApplyButton2.Enabled = True
            End If

            EntriesGrid.ClearSelection()
            EntryGrid.ClearSelection()

            EntriesGrid.ResumeLayout()
            EntryGrid.ResumeLayout()

            ' These inputs are disabled whatever the permission, and HasChanged is cleared so the
            ' load itself does not count as a change.
            SearchTextBox.Enabled = False
            RemarkTextBox.Enabled = False
            AmountTextBox.Enabled = False
            CodeTextBox.Enabled = False
            TargetTextBox.Enabled = False
            DateTextBox.Enabled = False
            VisibleCheckBox.Enabled = False
            DialogButtons.HasChanged = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Runs even after an error, so edits made after the load are tracked again.
            _isDirty = False
        End Try


    End Sub

    ''' <summary>
    ''' Reads column 1783 from the first row of a query keyed by e and cuts it to 36 characters; a
    ''' 50-character text keeps its first 36. Any failure, including an empty result, is reported
    ''' and gives "", and callers then leave the label hidden.
    ''' </summary>
    Private Function LoadAssignedText(e As Integer) As String
        Dim ogz = ""
        Try

            Dim t As DBDaten = New DBDaten(AppGlobals.FDB)
            t.HoleDaten(ResourceStrings.LookupString(371330) & e, True, False)

            Dim obez As String = t.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString

            If obez.Length > 36 Then obez = obez.Substring(0, 36)

            ogz = obez

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return ogz
    End Function

End Class
