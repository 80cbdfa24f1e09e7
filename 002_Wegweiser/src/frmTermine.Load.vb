' Sets up the appointments form when it loads, restores its filters and time view from saved
' settings, and keeps the grid in the saved sort order. InitializeForm, the Load handler, runs the
' whole sequence: it loads button images, configures the two cross-linked date pickers, disables
' each filter whose access right is zero, restores checkbox and radio states, opens the saved time
' view and finally calls SortGrid. The date pickers' change events later route through
' OnStartDateChanged and OnEndDateChanged to resynchronize the display and reload appointments.
' _isBusy and _isLoading are toggled at fixed points of this sequence and shared with the rest of
' the class.
Imports lorreVel.clsJvErr
Imports lorreVel.modShared

Partial Public Class frmTermine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filter controls are declared WithEvents so handlers can be attached; InitializeForm decides
    ''' which are enabled and which start checked.
    ''' </summary>
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' StartDate and EndDate point at each other through AnderesDatum, and each one's change events
    ''' feed its own handler below.
    ''' </summary>
    Friend WithEvents StartDate As lorreVel.jvDatum
    Friend WithEvents EndDate As lorreVel.jvDatum
    Friend WithEvents PsaCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UnverifiedProofCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WorkMedicalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AptitudeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents InstructionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents F1Picture As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Filled with a lookup message when any access check in InitializeForm returns zero, otherwise
    ''' set to an empty string.
    ''' </summary>
    Friend WithEvents NoLabLabel As System.Windows.Forms.Label
    Friend WithEvents CamPicture As System.Windows.Forms.PictureBox
    Friend WithEvents CatAllButton As Button
    Friend WithEvents CatChangeButton As Button
    Friend WithEvents ThirdLabel As Label
    Friend WithEvents FourthLabel As Label
    Friend WithEvents Classic20CheckBox As CheckBox
    Friend WithEvents DocumentationCheckBox As CheckBox
    Friend WithEvents UnlimitedPicture As PictureBox
    Friend WithEvents ClassicCheckBox As CheckBox

#Region "Events"
    ''' <summary>
    ''' The background is drawn with _colorIndex and a third of the form width converted by CInt, so
    ''' a width of 900 passes 300 and 901 passes 300 too (300.33 rounds down).
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        sbBckCol(Me, e, _colorIndex, CInt(Me.Width / 3), 0, 0)
    End Sub
    ''' <summary>
    ''' If any step throws, the remaining steps are skipped and the exception goes to jvErr with the
    ''' lookup text shown in the Catch.
    ''' </summary>
    Private Sub InitializeForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim Arr As New List(Of String)
            Dim msg As String
            If DatabaseUpdater.DebugMode Then
                DatabaseUpdater.IncrementEntryCount(Me.Name)
            End If
            ' CenterToParent is only the fallback when pfcCenterFrm reports False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                CenterToParent()
            End If
            SearchButton.Visible = DatabaseUpdater.SkipRegistryCheck
            DatabaseUpdater.ControlHighlighter.InitializeGrid(EntriesGrid)
            CamPicture.Visible = DatabaseUpdater.show4WegweiserFilm
            ToolTipHelp.SetToolTip(CamPicture, ResourceStrings.LookupString(53087))
            ' _isBusy stays True for the whole load and is cleared only after sorting at the end;
            ' _isLoading is False while saved checkbox states are applied and True while the time
            ' view is activated.
            _isBusy = True
            LoadImages()
            _isLoading = False
            StartDate.Datum.Format = DateTimePickerFormat.Short
            StartDate.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            ' Both pickers open on today; Davor is True for the start picker and False for the end
            ' picker.
            StartDate.Datum.Value = Now()
            StartDate.Davor = True
            StartDate.AnderesDatum = EndDate
            StartDate.jvFormat = DatabaseUpdater.GetShortDatePattern()
            ' The upper date limit is parsed with a CultureInfo built from a lookup string, so
            ' parsing does not depend on the machine's current culture.
            StartDate.Datum.MaxDate = System.DateTime.Parse(ResourceStrings.LookupString(485326), New System.Globalization.CultureInfo(ResourceStrings.LookupString(196474)))
            ' Both aktualisiert and DatumSchliessen go to the same handler, so either event can
            ' trigger a refresh.
            AddHandler StartDate.aktualisiert, AddressOf OnStartDateChanged
            AddHandler StartDate.DatumSchliessen, AddressOf OnStartDateChanged
            EndDate.Datum.Format = DateTimePickerFormat.Short
            EndDate.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            EndDate.Datum.Value = Now()
            EndDate.Davor = False
            EndDate.AnderesDatum = StartDate
            EndDate.jvFormat = DatabaseUpdater.GetShortDatePattern()
            EndDate.Datum.MaxDate = System.DateTime.Parse(ResourceStrings.LookupString(485326), New System.Globalization.CultureInfo(ResourceStrings.LookupString(196474)))
            AddHandler EndDate.aktualisiert, AddressOf OnEndDateChanged
            AddHandler EndDate.DatumSchliessen, AddressOf OnEndDateChanged

            ' _accessLevel is overwritten by each check, so after this block it holds only the
            ' result of the last right checked; a zero result disables the matching control and
            ' adds an entry to Arr.
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32231))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(253968))
                DoneCheck.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32161))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(254346))
                RepeatCheck.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(27241))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(254164))
                InstructionCheckBox.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(24949))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(254041))
                UnverifiedProofCheckBox.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31934))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(78720))
                PrivateCheck.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31837))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(78810))
                ReminderCheck.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26747))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(485171))
                Classic20CheckBox.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32602))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(3309))
                UrgentCheck.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25064))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(302496))
                PsaCheckBox.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25080))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(485164))
                WorkMedicalCheckBox.Enabled = False
            End If
            _accessLevel = AppGlobals.GetAccessRight(ResourceStrings.LookupString(52270))
            If _accessLevel = 0 Then
                Arr.Add(ResourceStrings.LookupString(485146))
                AptitudeCheckBox.Enabled = False
            End If
            ' Only the count matters here: with two rights at zero, Arr.Count is 2 and the label
            ' shows the message; with none, the label is emptied.
            If Arr.Count > 0 Then
                msg = ResourceStrings.LookupString(485238)
                NoLabLabel.Text = msg
            Else
                NoLabLabel.Text = ""
            End If

            ' Ascending is the default before the grid columns are built; SortGrid may replace it
            ' from the stored configuration.
            _sortOrder = SortOrder.Ascending
            Call AddGridColumns()

            If SettingsStore.StartAppointment Then
                WeekRadio.Checked = True
            Else
                DayRadio.Checked = True
            End If
            ' Saved settings only ever turn checkboxes on; a False setting leaves the designer
            ' state, and a disabled checkbox can still be checked here.
            If SettingsStore.gTerminArbeitsmittel Then UrgentCheck.Checked = True
            If SettingsStore.PsaReminder Then PsaCheckBox.Checked = True
            If SettingsStore.UNachweisReminder Then UnverifiedProofCheckBox.Checked = True
            If SettingsStore.TrainingReminder Then DoneCheck.Checked = True
            If SettingsStore.InstructionReminder Then InstructionCheckBox.Checked = True
            If SettingsStore.SiteReminder Then PrivateCheck.Checked = True
            If SettingsStore.SigeClassicReminder Then Classic20CheckBox.Checked = True
            If SettingsStore.ObjectReminder Then ReminderCheck.Checked = True
            If SettingsStore.QualificationReminder Then RepeatCheck.Checked = True
            If SettingsStore.ArbmedReminder Then WorkMedicalCheckBox.Checked = True
            If SettingsStore.DocumentReminder Then DocumentationCheckBox.Checked = True
            If SettingsStore.SuitabilityReminder Then AptitudeCheckBox.Checked = True
            ' ArchivedCheck is enabled if at least one of these four settings is True; otherwise
            ' its designer state is kept.
            If SettingsStore.gTerminArbeitsmittel Or SettingsStore.QualificationReminder Or SettingsStore.PsaReminder Or SettingsStore.UNachweisReminder Then
                ArchivedCheck.Enabled = True
            End If
            _isLoading = True
            ' A TimeSpanValue matching none of these cases activates no view, and the grid is
            ' still sorted below.
            Select Case SettingsStore.TimeSpanValue
                Case SettingsStore.TimeSpanUnit.Day
                    Call ActivateDayView()
                Case SettingsStore.TimeSpanUnit.Week
                    Call ActivateWeekView()
                Case SettingsStore.TimeSpanUnit.Month
                    Call ActivateMonthView()
                Case SettingsStore.TimeSpanUnit.Year
                    Call ActivateYearView()
                Case SettingsStore.TimeSpanUnit.Custom
                    Call InitializeControls()
                Case SettingsStore.TimeSpanUnit.Unlimited
                    Call ActivateUnlimitedView()
            End Select
            Call SortGrid()
            TimeLabel.ForeColor = AppGlobals.HeaderColor
            TimeLabel.Font = gFntTtl
            _isBusy = False

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when IstAufgeklappt is False on both pickers, so a change while either one is
    ''' still open does not refresh.
    ''' </summary>
    Private Sub OnStartDateChanged()
        If StartDate.IstAufgeklappt = False And EndDate.IstAufgeklappt = False Then
            ' True tells SynchronizeDisplay the start date changed; OnEndDateChanged passes False,
            ' and both then reload through RefreshAppointments.
            Call SynchronizeDisplay(True)
            Call RefreshAppointments()
        End If
    End Sub

    Private Sub OnEndDateChanged()
        If StartDate.IstAufgeklappt = False And EndDate.IstAufgeklappt = False Then
            Call SynchronizeDisplay(False)
            Call RefreshAppointments()
        End If
    End Sub

#End Region

#Region "Subs & Functions"
    ''' <summary>
    ''' Save, Cancel and Delete get square thumbnails of ThumbnailSize, while the toolbar buttons
    ''' get ThumbnailSize + 15, so a size of 20 yields 20x20 and 35x35 images.
    ''' </summary>
    Private Sub LoadImages()
        Me.Icon = My.Resources.vzk
        ' The panel background is scaled to ScaledOffsetX by ScaledOffsetY instead of the button
        ' size.
        ActionPanel.BackgroundImage = My.Resources.vww.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        SaveButton.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)

        CancelButton.Image = My.Resources.vtz.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        DeleteButton.Image = My.Resources.vtt.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        ExportButton.Image = My.Resources.vva.GetThumbnailImage(DatabaseUpdater.ThumbnailSize + 15, DatabaseUpdater.ThumbnailSize + 15, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        HelpButton.Image = My.Resources.vvb.GetThumbnailImage(DatabaseUpdater.ThumbnailSize + 15, DatabaseUpdater.ThumbnailSize + 15, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        CloseButton.Image = My.Resources.vuy.GetThumbnailImage(DatabaseUpdater.ThumbnailSize + 15, DatabaseUpdater.ThumbnailSize + 15, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        RefreshButton.Image = My.Resources.vuz.GetThumbnailImage(DatabaseUpdater.ThumbnailSize + 15, DatabaseUpdater.ThumbnailSize + 15, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        FilterButton.Image = My.Resources.vux.GetThumbnailImage(DatabaseUpdater.ThumbnailSize + 15, DatabaseUpdater.ThumbnailSize + 15, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
        PrintButton.Image = My.Resources.vuw.GetThumbnailImage(DatabaseUpdater.ThumbnailSize + 15, DatabaseUpdater.ThumbnailSize + 15, AppGlobals.ThumbnailCallback,
                                               IntPtr.Zero)
    End Sub
    ''' <summary>
    ''' Restores the grid order from a stored ConfigEntry whose FilePath holds the sort key and
    ''' whose Offset holds the direction.
    ''' </summary>
    Private Sub SortGrid()
        Try
            Dim entry As SettingsStore.ConfigEntry = SettingsStore.ReadConfigEntry(ResourceStrings.LookupString(283446), ResourceStrings.LookupString(484520))
            ' With VB string comparison, = Nothing is also True for an empty FilePath, so an empty
            ' key or a negative Offset leaves the current order unchanged.
            If entry.FilePath = Nothing Or entry.Offset < 0 Then
                Exit Sub
            End If
            ' Two lookup keys select the custom comparer clsDatumsVergInGrid on column index 1 or
            ' 2, with Offset cast to SortOrder, so 1 means Ascending and 2 Descending.
            If String.Equals(entry.FilePath, ResourceStrings.LookupString(484501)) Then
                _sortOrder = CType(entry.Offset, SortOrder)
                EntriesGrid.Sort(New clsDatumsVergInGrid(_sortOrder, 1))
                ' The header glyph shows Ascending only when _sortOrder is Ascending; every other
                ' value shows Descending.
                If _sortOrder = SortOrder.Ascending Then
                    EntriesGrid.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    EntriesGrid.Columns(1).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If
            ElseIf String.Equals(entry.FilePath, ResourceStrings.LookupString(484505)) Then
                _sortOrder = CType(entry.Offset, SortOrder)
                EntriesGrid.Sort(New clsDatumsVergInGrid(_sortOrder, 2))
                If _sortOrder = SortOrder.Ascending Then
                    EntriesGrid.Columns(2).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    EntriesGrid.Columns(2).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If
            Else
                ' Any other key is used as a column name with the built-in sort: Offset 0 or 1
                ' sorts ascending, 2 descending, and a value such as 3 leaves the grid unsorted.
                If entry.Offset = 1 Or entry.Offset = 0 Then EntriesGrid.Sort(EntriesGrid.Columns(entry.FilePath), System.ComponentModel.ListSortDirection.Ascending)
                If entry.Offset = 2 Then EntriesGrid.Sort(EntriesGrid.Columns(entry.FilePath), System.ComponentModel.ListSortDirection.Descending)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

End Class
