' Loads one employee record into the form, fills the grids on its tabs and decides which controls
' the user may use. UpdateForm drives the work: it sets _isLoading, either clears the controls for
' a new record or copies the database row into them, and calls ReloadTabs to fill the grids. It
' then works out _accessLevel from several rights and the record state, and calls
' UpdateControlStates, which enables buttons from that level and from each grid's row count.
' LoadRecordGrid reads _isLoading to decide whether to keep the user's row selection.
' FocusPendingTab handles a one-shot focus request held in AppGlobals.Theme and resets it to idle
' afterwards.
Option Strict Off

Imports lorreVel
Imports lorreVel.modShared

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Quality grid on the second tab page. FocusPendingTab and UpdateControlStates both branch on
    ''' its row count, and GetSelectedRowId reads its selected row.
    ''' </summary>
    Protected WithEvents dgvQuali As System.Windows.Forms.DataGridView

#Region "Hilfsroutinen"
    ''' <summary>
    ''' Moves to the tab page and grid named by the pending AppGlobals.Theme kind. The first four
    ''' kinds open SecondTabPage and the last four open ThirdTabPage. An unrecognised kind leaves
    ''' the tab as it is, but the request is still cleared at the end.
    ''' </summary>
    Private Sub FocusPendingTab()
        If AppGlobals.Theme = DatabaseUpdater.GridColumnKind.TabQf Then
            MainTabControl.SelectedTab = SecondTabPage
            ' An empty quality grid gets no focus; FirstButton gets it instead.
            If dgvQuali.Rows.Count > 0 Then
                dgvQuali.Select()
            Else
                FirstButton.Select()
            End If
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.TabHeader Then
            MainTabControl.SelectedTab = SecondTabPage
            DetailGrid.Select()
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.TabTheke Then
            MainTabControl.SelectedTab = SecondTabPage
            SummaryGrid.Select()
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.tabnav Then
            MainTabControl.SelectedTab = SecondTabPage
            ReviewGrid.Select()
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.tabtag Then
            MainTabControl.SelectedTab = ThirdTabPage
            RosterGrid.Select()
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.tabdok Then
            MainTabControl.SelectedTab = ThirdTabPage
            dgvMbK.Select()
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.tabnotiz Then
            MainTabControl.SelectedTab = ThirdTabPage
            ArchiveGrid.Select()
        ElseIf AppGlobals.Theme = DatabaseUpdater.GridColumnKind.Tabvorsorge Then
            MainTabControl.SelectedTab = ThirdTabPage
            HistoryGrid.Select()
        End If

        ' Clearing the request to idle means a later call does nothing unless Theme has been set
        ' again.
        AppGlobals.Theme = DatabaseUpdater.GridColumnKind.idle
    End Sub

    ''' <summary>
    ''' Marks the employee as modified through TwoButtonsControl. UpdateForm sets the flag back to
    ''' False at the end of loading, so a freshly loaded record starts out unmodified.
    ''' </summary>
    Private Sub MarkHasChanged1()

        'mitarbeiter wurde geändert
        TwoButtonsControl.HasChanged = True
    End Sub


    ''' <summary>
    ''' Has the same effect as MarkHasChanged1.
    ''' </summary>
    Private Sub MarkHasChanged2()

        TwoButtonsControl.HasChanged = True
    End Sub

    ''' <summary>
    ''' Has the same effect as MarkHasChanged1.
    ''' </summary>
    Private Sub MarkHasChanged3()

        'Änderung registrieren
        TwoButtonsControl.HasChanged = True
    End Sub

    Private Sub CloseForm()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Paints the background from the stored _backRed, _backGreen and _backBlue values. A change to
    ''' those fields shows on the next repaint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, _backRed, _backGreen, _backBlue, 0)
    End Sub

#End Region


#Region "DBTransfer"
    ''' <summary>
    ''' Returns the selected row's key cell as text. Only the first selected row is read, and
    ''' Nothing is returned when no row is selected. A DBNull cell gives an empty string.
    ''' </summary>
    Private Function GetSelectedRowId() As String

        If dgvQuali.SelectedRows.Count >= 1 Then
            Return dgvQuali.SelectedRows(0).Cells(ResourceStrings.LookupString(12567)).Value.ToString
        End If
        Return Nothing
    End Function

#End Region

#Region "Mitarbeiter anzeigen"


    ''' <summary>
    ''' Reloads the whole form from ObjID. A Nothing ObjID means a new record. Errors raised while
    ''' reading the record are shown in a message box, and setup then goes on with the code after
    ''' the Try block, so rights and buttons are still applied.
    ''' </summary>
    Public Sub UpdateForm(Optional Ausnahme As String = Nothing)

        ' While this flag is True, LoadRecordGrid clears the grid selection instead of restoring
        ' it. The flag is set back to False only at the very end of this method.
        _isLoading = True
        Try


            'laden der ausbildungsdaten
            If ObjID = Nothing Then
                'neuerfassung
                _dbData.HoleDaten(ResourceStrings.LookupString(347954), True, False)
                ' For a new record the controls are emptied, and the state defaults to created (1)
                ' with the matching radio button checked.
                Me.Text = ResourceStrings.LookupString(347929)


                'Alle Steuerelemente löschen
                DatabaseUpdater.ClearControls(Me.Controls)

                Me.ThirdOptionRadioButton.Checked = True
                _currentState = DatabaseUpdater.Zustand.kreiert       '=1=kreiert, = 2=OE zugeordnet = 3  freigegeben
                ApplyStateColors()

            Else
                'mitarbeiter laden
                Dim MBStart As String
                Dim MBEnde As String
                Dim SVP_Sich As String
                Dim SCH_Pruef As String
                Dim M_Zustand As Integer
                Dim Check_Fa As String
                Dim Sortierung As String

                MBStart = ""
                MBEnde = ""
                SVP_Sich = ""
                SCH_Pruef = ""

                ' The query is built by appending the record ID to the looked-up statement text,
                ' and the row is read as Tabelle.Rows(0).
                _dbData.HoleDaten(ResourceStrings.LookupString(348021) & ObjID, True, True)

                If _dbData.AnzahlZeilen = 0 Then
                    ' With no matching row the tabs are reloaded and the field loading is left.
                    ' The access level, the buttons and _isLoading are still set below.
                    Call ReloadTabs()
                    Exit Try
                End If

                Me.Text = ResourceStrings.LookupString(307313)

                'Objektdaten in die Controls eintragen
                DatabaseUpdater.LoadControlsFromRow(_dbData.Tabelle.Rows(0), Me.Controls)

                ' A DBNull date leaves the picker in custom format showing the looked-up
                ' placeholder text. Its Value is not set in that case.
                If _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49623)) Is DBNull.Value Then
                    DatumControl.Datum.Format = DateTimePickerFormat.Custom
                    DatumControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                Else
                    DatumControl.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    DatumControl.Datum.Format = DateTimePickerFormat.[Short]
                    DatumControl.Datum.Value = CDate(_dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49623)).ToString)
                End If


                ' Both values are trimmed, so a value made only of spaces counts as empty in the
                ' date checks below and leaves the placeholder showing.
                MBStart = Trim(_dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49656)).ToString) 'Vorsorgeuntersuchung
                MBEnde = Trim(_dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49632)).ToString) 'Sicherheitsbeauftragter
                SVP_Sich = _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(16294)).ToString
                SCH_Pruef = _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49471)).ToString
                ' Integer.Parse throws on an empty or DBNull state column. The Catch below then
                ' reports it, and the rest of the field loading and ReloadTabs are skipped.
                M_Zustand = Integer.Parse(_dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14425)).ToString) 'MA Zustand
                Check_Fa = _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49610)).ToString
                Sortierung = _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49603)).ToString

                ' The column text is matched against three looked-up strings to pick combo index
                ' 0, 1 or 2. Any other text gives -1, which clears the selection.
                If _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then
                    ItemComboBox.SelectedIndex = 0
                ElseIf _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then
                    ItemComboBox.SelectedIndex = 1
                ElseIf _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(29327) Then
                    ItemComboBox.SelectedIndex = 2
                Else
                    ItemComboBox.SelectedIndex = -1
                End If

                ' The state values are 1=created, 2=OE assigned, 3=released. A value outside 1 to
                ' 3 leaves the radio buttons and _currentState as they were. Released also forces
                ' level 1 here, and the rights check further down does the same for a released
                ' record.
                If M_Zustand = 1 Then '1=kreiert
                    ThirdOptionRadioButton.Checked = True
                    _currentState = DatabaseUpdater.Zustand.kreiert
                    ApplyStateColors()
                ElseIf M_Zustand = 2 Then '2=OE zugeordnet
                    SecondOptionRadioButton.Checked = True
                    _currentState = DatabaseUpdater.Zustand.OEZugeordnet
                    ApplyStateColors()
                ElseIf M_Zustand = 3 Then ' 3=freigegeben
                    FirstOptionRadioButton.Checked = True
                    _currentState = DatabaseUpdater.Zustand.freigegeben
                    _accessLevel = 1
                    ApplyStateColors()

                End If

                If MBStart <> "" Then
                    FirstDatum.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    FirstDatum.Datum.Format = DateTimePickerFormat.[Short]
                    FirstDatum.Datum.Value = CDate(MBStart)
                Else
                    FirstDatum.Datum.Format = DateTimePickerFormat.Custom
                    FirstDatum.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                End If

                If MBEnde <> "" Then
                    SecondDatum.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    SecondDatum.Datum.Format = DateTimePickerFormat.[Short]
                    SecondDatum.Datum.Value = CDate(MBEnde)
                Else
                    SecondDatum.Datum.Format = DateTimePickerFormat.Custom
                    SecondDatum.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                End If

                ' Each of these checkboxes is checked only when its column equals the same
                ' looked-up text exactly, with no trimming. Any other value, including empty,
                ' leaves it unchecked.
                If SVP_Sich = ResourceStrings.LookupString(23764) Then
                    FirstCheckBox.Checked = True 'box setzen
                Else
                    FirstCheckBox.Checked = False 'box entfernen
                End If

                If SCH_Pruef = ResourceStrings.LookupString(23764) Then
                    SecondCheckBox.Checked = True 'box setzen
                Else
                    SecondCheckBox.Checked = False 'box entfernen
                End If


                If Check_Fa = ResourceStrings.LookupString(23764) Then
                    ThirdCheckBox.Checked = True 'box setzen
                Else
                    ThirdCheckBox.Checked = False 'box entfernen
                End If

                If Sortierung = ResourceStrings.LookupString(23764) Then
                    FourthCheckBox.Checked = True 'box setzen
                Else
                    FourthCheckBox.Checked = False 'box entfernen
                End If

                ' Zahnarztbesuch in den letzten 12 Monaten
                If _dbData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347970)).ToString = ResourceStrings.LookupString(23764) Then
                    chkZahnarztInLetzen12Monaten.Checked = True
                Else
                    chkZahnarztInLetzen12Monaten.Checked = False
                End If
            End If

            ' Runs after the fields are filled, so the tab grids and the button states that depend
            ' on their row counts belong to this record.
            Call ReloadTabs()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The lower list gets its own query. For a new record the looked-up fallback text takes
        ' the place of the ID.
        Dim DtUpdF As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim UpdId As String
        If ObjID = Nothing Then
            UpdId = ResourceStrings.LookupString(228545)
        Else
            UpdId = ObjID
        End If

        DtUpdF.HoleDaten(ResourceStrings.LookupString(347978) & UpdId, True, False)

        LeaveWatchedGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        LeaveWatchedGrid.DataSource = DtUpdF.Tabelle

        ' Every generated column is hidden first, so only the single column named below is shown;
        ' it fills the whole width.
        For Each DgvCol As DataGridViewColumn In LeaveWatchedGrid.Columns
            DgvCol.Visible = False
        Next

        LeaveWatchedGrid.Columns(ResourceStrings.LookupString(158905)).Visible = True
        LeaveWatchedGrid.Columns(ResourceStrings.LookupString(158905)).FillWeight = 100
        LeaveWatchedGrid.Columns(ResourceStrings.LookupString(158905)).HeaderText = ResourceStrings.LookupString(347348)

        ' Rows are deselected so nothing looks chosen after binding. Each cell's tooltip repeats
        ' its value so that text cut off by the column width can still be read.
        For icRow As Integer = 0 To LeaveWatchedGrid.Rows.Count - 1
            LeaveWatchedGrid.Rows(icRow).Selected = False
            LeaveWatchedGrid.Rows(icRow).Cells(ResourceStrings.LookupString(158905)).ToolTipText = LeaveWatchedGrid.Rows(icRow).Cells(ResourceStrings.LookupString(158905)).Value.ToString
        Next

        UpdateFieldColors()

        ApplyDocButtonText()

        ' The navigation combo is used only when it lists more than one record and an ID exists.
        ' It then selects the current ID, and _intValue3 keeps its index. Otherwise the combo is
        ' hidden and TitleLabel is shown in its place.
        If (JvCboNavII1.jvCboNavLst.Count > 1) And (ObjID <> Nothing) Then

            JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
            _intValue3 = JvCboNavII1.NavComboBox.SelectedIndex
            JvCboNavII1.bolInit = True
        Else
            JvCboNavII1.Visible = False
            TitleLabel.Visible = True
        End If

        HelpToolTip.SetToolTip(JvCboNavII1.NavComboBox, DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

        UpdateChangedState()

        ' For an existing record, the organisation right from ClassifyRowIds is first capped at
        ' OrgRecht. For example, 3 with OrgRecht = 2 becomes 2.
        If ObjID <> Nothing Then

            Dim DtOrgRch As New lorreVel.DBDaten(AppGlobals.FDB)

            DtOrgRch.HoleDaten(ResourceStrings.LookupString(299438) & ObjID, True, False)
            _intValue12 = DatabaseUpdater.ClassifyRowIds(DtOrgRch.Tabelle)

            If OrgRecht < _intValue12 Then _intValue12 = OrgRecht

            ' Level 1 results if any one right is below 2 or the record is released. Level 2 needs
            ' the capped right at 2 or more, _docRight and _accessCategory both exactly 2, and a
            ' state below released. With _docRight = 3, for example, neither line matches and
            ' _accessLevel keeps its earlier value.
            If _intValue12 < 2 Or _docRight < 2 Or _accessCategory < 2 Or _currentState = DatabaseUpdater.Zustand.freigegeben Then _accessLevel = 1
            If _intValue12 >= 2 And _docRight = 2 And _accessCategory = 2 And _currentState < DatabaseUpdater.Zustand.freigegeben Then _accessLevel = 2

        Else
            ' A new record has no organisation rights to check yet, so the level is simply
            ' _docRight.
            _accessLevel = _docRight
        End If


        ' Level 2 is the only level that switches the form's controls on. cbZuordnungKomplett is
        ' set explicitly as well as through the blanket call.
        If _accessLevel < 2 Then
            AppGlobals.SetControlsEnabled(Me.Controls, False)
            cbZuordnungKomplett.Enabled = False
        Else
            AppGlobals.SetControlsEnabled(Me.Controls, True)
            cbZuordnungKomplett.Enabled = True
        End If

        ' Must follow the blanket enable or disable. It then turns individual buttons back off or
        ' on from the grid row counts, and that would be overwritten if the order were reversed.
        Call UpdateControlStates()

        Call LoadPhoto()

        ' The grids are enabled again after a possible blanket disable, so they can still be
        ' browsed and focused at level 1.
        dgvQuali.Enabled = True
        DetailGrid.Enabled = True
        SummaryGrid.Enabled = True
        ReviewGrid.Enabled = True
        ArchiveGrid.Enabled = True
        HistoryGrid.Enabled = True
        RosterGrid.Enabled = True
        dgvMbK.Enabled = True

        ' FirstActionButton is visible only when the released radio button is checked. The change
        ' flag is cleared so the loaded values do not count as edits.
        If DatabaseUpdater.AlreadyResolved Then

            If FirstOptionRadioButton.Checked = True Then
                FirstActionButton.Visible = True
            Else
                FirstActionButton.Visible = False
            End If

            TwoButtonsControl.HasChanged = False

        Else

            If FirstOptionRadioButton.Checked = True Then
                FirstActionButton.Visible = True
            Else
                FirstActionButton.Visible = False

            End If

            TwoButtonsControl.HasChanged = False
        End If

        _isLoading = False
        ' Set last, after every enable step, so this date picker stays disabled whatever the
        ' access level.
        CType(DatumControl, Control).Enabled = False
    End Sub

    ''' <summary>
    ''' getDokBtnText returns two strings. Index 0 becomes the button caption and index 1 its
    ''' tooltip.
    ''' </summary>
    Private Sub ApplyDocButtonText()

        Dim cpt() As String = getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80338), CInt(ObjID))
        DragDropButton.Text = cpt(0)
        HelpToolTip.SetToolTip(DragDropButton, cpt(1))

    End Sub

    ''' <summary>
    ''' Refills every tab grid and then the deployment grid. Errors are reported through
    ''' clsJvErr.jvErr and are not passed on to UpdateForm.
    ''' </summary>
    Private Sub ReloadTabs()

        Try
            ' In read-only mode each group of grids is loaded while its tab index (1, then 2) is
            ' selected. The user's tab is restored afterwards from i.
            If _isReadOnly = True Then

                Dim i As Integer = MainTabControl.SelectedIndex

                MainTabControl.SelectedIndex = 1
                Call LoadQualiGrid()
                Call LoadUNachweisGrid()
                Call LoadGridData()
                Call LoadRecordGrid()
                MainTabControl.SelectedIndex = 2
                Call LoadSecondStatusGrid()
                Call LoadFirstStatusGrid()
                Call RefreshVorsorgeOverview()
                Call RefreshOverview()
                MainTabControl.SelectedIndex = i
            Else
                Call LoadQualiGrid()
                Call LoadUNachweisGrid()
                Call LoadGridData()
                Call LoadRecordGrid()
                Call LoadSecondStatusGrid()
                Call LoadFirstStatusGrid()
                Call RefreshVorsorgeOverview()
                Call RefreshOverview()
            End If

            Call LoadDeploymentGrid()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Sets each grid's buttons from two things: whether the grid has rows and whether _accessLevel
    ''' is 2. With rows, level 2 enables all buttons of the group and gives one button the caption
    ''' looked up by 215955. A lower level enables only two buttons and uses the caption looked up
    ''' by 347342. With no rows, only one button per group can be enabled, and only at level 2.
    ''' </summary>
    Private Sub UpdateControlStates()

        If dgvQuali.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                FirstButton.Enabled = True
                FourthButton.Enabled = True
                FourthButton.Text = ResourceStrings.LookupString(215955)
                SecondButton.Enabled = True
                ActionButton14.Enabled = True
            Else
                FirstButton.Enabled = False
                FourthButton.Enabled = True
                FourthButton.Text = ResourceStrings.LookupString(347342)
                SecondButton.Enabled = False
                ActionButton14.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                FirstButton.Enabled = True
                FourthButton.Enabled = False
                SecondButton.Enabled = False
                ActionButton14.Enabled = False
            Else
                FirstButton.Enabled = False
                FourthButton.Enabled = False
                SecondButton.Enabled = False
                ActionButton14.Enabled = False
            End If
        End If

        ' Same pattern for DetailGrid. SeventhButton is the one that stays enabled at level 2 when
        ' there are no rows.
        If DetailGrid.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                SeventhButton.Enabled = True
                FifthButton.Enabled = True
                FifthButton.Text = ResourceStrings.LookupString(215955)
                SixthButton.Enabled = True
                ActionButton15.Enabled = True
            Else
                SeventhButton.Enabled = False
                FifthButton.Enabled = True
                FifthButton.Text = ResourceStrings.LookupString(347342)
                SixthButton.Enabled = False
                ActionButton15.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                SeventhButton.Enabled = True
                FifthButton.Enabled = False
                SixthButton.Enabled = False
                ActionButton15.Enabled = False
            Else
                SeventhButton.Enabled = False
                FifthButton.Enabled = False
                SixthButton.Enabled = False
                ActionButton15.Enabled = False
            End If

        End If

        ' Same pattern for ArchiveGrid. ActionButton09 stays enabled at level 2 without rows.
        If ArchiveGrid.Rows.Count > 0 Then
            If _accessLevel = 2 Then
                ActionButton09.Enabled = True
                ActionButton07.Enabled = True
                ActionButton07.Text = ResourceStrings.LookupString(215955)
                ActionButton08.Enabled = True
                ActionButton03.Enabled = True
            Else
                ActionButton09.Enabled = False
                ActionButton07.Enabled = True
                ActionButton07.Text = ResourceStrings.LookupString(347342)
                ActionButton08.Enabled = False
                ActionButton03.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                ActionButton09.Enabled = True
                ActionButton07.Enabled = False
                ActionButton08.Enabled = False
                ActionButton03.Enabled = False
            Else
                ActionButton09.Enabled = False
                ActionButton07.Enabled = False
                ActionButton08.Enabled = False
                ActionButton03.Enabled = False
            End If

        End If

        ' Same pattern for HistoryGrid. ActionButton05 stays enabled at level 2 without rows.
        If HistoryGrid.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                ActionButton05.Enabled = True
                ActionButton04.Enabled = True
                ActionButton04.Text = ResourceStrings.LookupString(215955)
                ActionButton06.Enabled = True
                ActionButton02.Enabled = True
            Else
                ActionButton05.Enabled = False
                ActionButton04.Enabled = True
                ActionButton04.Text = ResourceStrings.LookupString(347342)
                ActionButton06.Enabled = False
                ActionButton02.Enabled = True

            End If
        Else
            If _accessLevel = 2 Then
                ActionButton05.Enabled = True
                ActionButton04.Enabled = False
                ActionButton06.Enabled = False
                ActionButton02.Enabled = False

            Else
                ActionButton05.Enabled = False
                ActionButton04.Enabled = False
                ActionButton06.Enabled = False
                ActionButton02.Enabled = False

            End If
        End If

        ' Same pattern for dgvMbK. ThirdActionButton stays enabled at level 2 without rows.
        If dgvMbK.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                ThirdActionButton.Enabled = True
                FourthActionButton.Enabled = True
                FourthActionButton.Text = ResourceStrings.LookupString(215955)
                SecondActionButton.Enabled = True
                ActionButton12.Enabled = True
            Else
                ThirdActionButton.Enabled = False
                FourthActionButton.Enabled = True
                FourthActionButton.Text = ResourceStrings.LookupString(347342)
                SecondActionButton.Enabled = False
                ActionButton12.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                ThirdActionButton.Enabled = True
                FourthActionButton.Enabled = False
                SecondActionButton.Enabled = False
                ActionButton12.Enabled = False
            Else
                ThirdActionButton.Enabled = False
                FourthActionButton.Enabled = False
                SecondActionButton.Enabled = False
                ActionButton12.Enabled = False
            End If
        End If

        ' Same pattern for RosterGrid. EighthActionButton stays enabled at level 2 without rows.
        If RosterGrid.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                EighthActionButton.Enabled = True
                SixthActionButton.Enabled = True
                SixthActionButton.Text = ResourceStrings.LookupString(215955)
                SeventhActionButton.Enabled = True
                FifthActionButton.Enabled = True
            Else
                EighthActionButton.Enabled = False
                SixthActionButton.Enabled = True
                SixthActionButton.Text = ResourceStrings.LookupString(347342)
                SeventhActionButton.Enabled = False
                FifthActionButton.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                EighthActionButton.Enabled = True
                SixthActionButton.Enabled = False
                SeventhActionButton.Enabled = False
                FifthActionButton.Enabled = False
            Else
                EighthActionButton.Enabled = False
                SixthActionButton.Enabled = False
                SeventhActionButton.Enabled = False
                FifthActionButton.Enabled = False
            End If
        End If

        ' SummaryGrid and ReviewGrid have only two buttons each. Both are enabled whenever rows
        ' exist, at any level, and the level changes only ActionButton10's caption.
        If SummaryGrid.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                ActionButton10.Enabled = True
                ActionButton10.Text = ResourceStrings.LookupString(215955)
                ActionButton17.Enabled = True
            Else
                ActionButton10.Enabled = True
                ActionButton10.Text = ResourceStrings.LookupString(347342)
                ActionButton17.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                ActionButton10.Enabled = False
                ActionButton17.Enabled = False
            Else
                ActionButton10.Enabled = False
                ActionButton17.Enabled = False
            End If
        End If

        If ReviewGrid.Rows.Count > 0 Then

            If _accessLevel = 2 Then
                ActionButton11.Enabled = True
                ActionButton11.Text = ResourceStrings.LookupString(215955)
                ActionButton16.Enabled = True
            Else
                ActionButton11.Enabled = True
                ActionButton11.Text = ResourceStrings.LookupString(347342)
                ActionButton16.Enabled = True
            End If
        Else
            If _accessLevel = 2 Then
                ActionButton11.Enabled = False
                ActionButton16.Enabled = False
            Else
                ActionButton11.Enabled = False
                ActionButton16.Enabled = False
            End If
        End If


        ' When this holds, the area rights can switch off some of the buttons just enabled.
        If DatabaseUpdater.AlreadyResolved Then
            Call DisableEmptyButtons()
        End If

    End Sub

    ''' <summary>
    ''' Acts only at level 2. Each area right below 1 disables the button whose caption
    ''' UpdateControlStates switches for that area. It never enables anything, so it is only
    ''' meaningful after UpdateControlStates.
    ''' </summary>
    Private Sub DisableEmptyButtons()

        If _accessLevel = 2 Then
            If QualiRight < 1 Then
                FourthButton.Enabled = False
            End If
            If UnterweisungRight < 1 Then
                FifthButton.Enabled = False
            End If

            If VorsorgeRight < 1 Then
                ActionButton07.Enabled = False
            End If

            If EignungRight < 1 Then
                ActionButton04.Enabled = False
            End If
            If ArbeitsmittelRight < 1 Then
                SixthActionButton.Enabled = False
            End If
            If PsaRight < 1 Then
                FourthActionButton.Enabled = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Fills ReviewGrid, working out a status text for each row in code. The row the user had
    ''' selected is kept across the reload, except while the form is loading.
    ''' </summary>
    Private Sub LoadRecordGrid()

        Dim MBRelev As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim lRelevNotiz As String = ""
        Dim lRelevNotizInfo As String = ""
        Dim DtQuali As DataRow
        Dim selectedRowIndex As Integer

        ' selectedRowIndex stays 0 when nothing was selected, so a reload outside loading then
        ' selects the first row.
        If Not _isLoading Then
            If ReviewGrid.SelectedRows.Count <> 0 Then
                selectedRowIndex = ReviewGrid.SelectedRows(0).Index
            End If
        End If


        Try

            Dim sql As String = ResourceStrings.LookupString(347187)

            ' Without an ID, the looked-up fallback text completes the query in place of the ID.
            If ObjID <> Nothing Then
                sql &= ObjID
            Else
                sql &= ResourceStrings.LookupString(340634)
            End If

            'Daten holen
            MBRelev.HoleDaten(sql, True, False)

            'neue spalte definieren
            MBRelev.Tabelle.Columns.Add(ResourceStrings.LookupString(340614))

            For Each DtQuali In MBRelev.Tabelle.Rows()

                'für alle zunächst entsprechender Stern
                If DtQuali.Item(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                    DtQuali.Item(ResourceStrings.LookupString(53036)) = ResourceStrings.LookupString(152202) & DtQuali.Item(ResourceStrings.LookupString(53036)).ToString
                End If

                DtQuali.Item(ResourceStrings.LookupString(340621)) = ""
                lRelevNotiz = ""
                ' Status rules. If the first checked column is DBNull, a date later than now gives
                ' the first text. A past date gives the first text when the flag column is DBNull,
                ' the second text when it is 1, and otherwise skips the row. If that date is also
                ' DBNull, the status stays empty. If the first checked column has a value, 1 leads
                ' to the same flag test, and any other number gives the first text.
                If DtQuali.Item(ResourceStrings.LookupString(340724)) Is DBNull.Value Then
                    'kein Ablauf-Datum
                    If Not DtQuali.Item(ResourceStrings.LookupString(340731)) Is DBNull.Value Then
                        If CDate(DtQuali.Item(ResourceStrings.LookupString(340731))) > Now Then
                            'erledigt mit Rest
                            lRelevNotiz = ResourceStrings.LookupString(340710)
                        Else
                            'erledigt ohne Rest
                            If DtQuali.Item(ResourceStrings.LookupString(340718)) Is DBNull.Value Then
                                lRelevNotiz = ResourceStrings.LookupString(340710)
                            Else
                                If Integer.Parse(DtQuali.Item(ResourceStrings.LookupString(340718)).ToString) = 1 Then
                                    lRelevNotiz = ResourceStrings.LookupString(340712)
                                Else
                                    ' A skipped row keeps the empty status written above, and its
                                    ' date is not cut to the day.
                                    Continue For
                                End If
                            End If
                        End If
                    End If

                Else
                    If Integer.Parse(DtQuali.Item(ResourceStrings.LookupString(340724)).ToString) = 1 Then
                        If DtQuali.Item(ResourceStrings.LookupString(340718)) Is DBNull.Value Then
                            lRelevNotiz = ResourceStrings.LookupString(340710)
                        Else
                            If Integer.Parse(DtQuali.Item(ResourceStrings.LookupString(340718)).ToString) = 1 Then
                                lRelevNotiz = ResourceStrings.LookupString(340712)
                            Else
                                Continue For
                            End If
                        End If
                    Else
                        lRelevNotiz = ResourceStrings.LookupString(340710)
                    End If
                End If
                DtQuali.Item(ResourceStrings.LookupString(340621)) = lRelevNotiz
                ' Keeps only the date part, so times are not shown in the date column.
                If Not DtQuali.Item(ResourceStrings.LookupString(340688)) Is DBNull.Value Then DtQuali.Item(ResourceStrings.LookupString(340688)) = CDate(DtQuali.Item(ResourceStrings.LookupString(340688))).Date
            Next

            ' Unbinding and removing every column makes the rebind generate columns afresh from
            ' the new table's schema.
            ReviewGrid.DataSource = Nothing

            While ReviewGrid.Columns.Count > 0
                ReviewGrid.Columns.RemoveAt(0)
            End While

            ' With chkNurPeriod checked, rows whose flag is not the looked-up text are marked
            ' deleted, and the bound view does not show deleted rows. These are exactly the rows
            ' that got the prefix, so no row still on show carries it.
            If chkNurPeriod.Checked Then

                For Each DtQuali In MBRelev.Tabelle.Rows
                    If DtQuali.Item(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                        DtQuali.Delete()
                    End If
                Next

            End If

            ReviewGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ReviewGrid.DataSource = MBRelev.Tabelle

            ' All columns are hidden, then three are shown in a fixed order.
            For i As Integer = 0 To ReviewGrid.ColumnCount - 1
                ReviewGrid.Columns(i).Visible = False
            Next

            ReviewGrid.Columns(ResourceStrings.LookupString(53036)).DisplayIndex = 0
            ReviewGrid.Columns(ResourceStrings.LookupString(340614)).DisplayIndex = 1
            ReviewGrid.Columns(ResourceStrings.LookupString(340688)).DisplayIndex = 2

            ReviewGrid.Columns(ResourceStrings.LookupString(53036)).Visible = True
            ReviewGrid.Columns(ResourceStrings.LookupString(340614)).Visible = True
            ReviewGrid.Columns(ResourceStrings.LookupString(340688)).Visible = True

            ReviewGrid.Columns(ResourceStrings.LookupString(53036)).FillWeight = 57
            ReviewGrid.Columns(ResourceStrings.LookupString(340614)).FillWeight = 23

            ' With a larger standard font the date column gets weight 30 instead of 23. The widths
            ' then go from about 55/22/22 percent (57:23:23) to about 52/21/27 percent (57:23:30).
            If gFntStd.Size > gFntStdSmall.Size Then
                ReviewGrid.Columns(ResourceStrings.LookupString(340688)).FillWeight = 30

            Else
                ReviewGrid.Columns(ResourceStrings.LookupString(340688)).FillWeight = 23

            End If

            ReviewGrid.Columns(ResourceStrings.LookupString(53036)).HeaderText = ResourceStrings.LookupString(254164)
            ReviewGrid.Columns(ResourceStrings.LookupString(340614)).HeaderText = ResourceStrings.LookupString(16143)
            ReviewGrid.Columns(ResourceStrings.LookupString(340688)).HeaderText = ResourceStrings.LookupString(33352)

            ' While loading, nothing is selected. Otherwise the remembered index is reselected,
            ' and if that index no longer exists, for example after the filter removed rows, the
            ' exception is ignored and nothing is selected.
            If _isLoading Then
                For i As Integer = 0 To ReviewGrid.Rows.Count - 1
                    ReviewGrid.Rows(i).Selected = False
                Next
            Else

                Try
                    ReviewGrid.Rows(selectedRowIndex).Selected = True
                Catch ex As Exception

                End Try

            End If


        Catch ex As Exception

            ' Errors in building the grid are reported through clsJvErr.jvErr, and ReviewGrid may
            ' then stay unbound or partly set up.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try


    End Sub

#End Region

End Class
