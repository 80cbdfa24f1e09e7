' Loading prepares a settings dialog in which each schedule row has a checkbox, a combo box with a
' count from 0 to 52, and sometimes two radio buttons. InitializeForm sets up appearance and the
' OK/close wiring, adjusts two groups by case mode, fills the combos, disables each group whose
' access right is below 1, and then calls ApplyTodayOptions to copy the saved My.Settings values
' into the controls. ApplyTodayOptions passes each row to ApplyScheduleRow. FillDayComboBoxes must
' run before ApplyTodayOptions, because ApplyScheduleRow selects combo entries by index and needs
' the items to exist first.
Imports lorreVel

Partial Public Class frmTermineHeuteKonfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls make up the schedule rows that are not declared elsewhere in the partial
    ''' class: a checkbox, a label, a combo box and usually two radio buttons per row, grouped in a
    ''' GroupBox whose Text and Enabled state the access checks below can change.
    ''' </summary>
    Friend WithEvents FirstActionButton As System.Windows.Forms.Button
    Friend WithEvents SecondActionButton As System.Windows.Forms.Button
    Friend WithEvents PreviewPicture2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ItemGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DocumentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DocumentLabel As System.Windows.Forms.Label
    Friend WithEvents DocumentComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DocumentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Class20RadioFirst As System.Windows.Forms.RadioButton
    Friend WithEvents Class20RadioSecond As System.Windows.Forms.RadioButton
    Friend WithEvents Class20CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Class20Label As System.Windows.Forms.Label
    Friend WithEvents Class20ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Class20Group As System.Windows.Forms.GroupBox
    Friend WithEvents HandoverCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HandoverLabel As System.Windows.Forms.Label
    Friend WithEvents HandoverComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PreviewLabel As System.Windows.Forms.Label
    Friend WithEvents AbmRadioFirst As System.Windows.Forms.RadioButton
    Friend WithEvents AbmRadioSecond As System.Windows.Forms.RadioButton
    Friend WithEvents PsaRadioFirst As System.Windows.Forms.RadioButton
    Friend WithEvents PsaRadioSecond As System.Windows.Forms.RadioButton
    Friend WithEvents AbmGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AmsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AmsLabel As System.Windows.Forms.Label
    Friend WithEvents AmsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AmsRadioFirst As System.Windows.Forms.RadioButton
    Friend WithEvents AmsRadioSecond As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Background painting goes to modShared.sbBckCol. It receives the form's _filterMode and
    ''' _sortOrder fields, and zero for its two remaining arguments.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        modShared.sbBckCol(Me, e, _filterMode, _sortOrder, 0, 0)
    End Sub

    ''' <summary>
    ''' Runs on the form's Load event. Layout stays suspended while visibility, text and enabled
    ''' state change on many groups, and ApplyTodayOptions runs last so it sees the finished control
    ''' setup.
    ''' </summary>
    Private Sub InitializeForm(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.SuspendLayout()
            With Me
                ' The flag is set before any other step, so it is already True even if a later
                ' step throws.
                ._isInitialized = True
                If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
                ' When pfcCenterFrm returns False, the form falls back to centering on its parent.
                ' A second attempt further down falls back to centering on the screen instead.
                If Not ModGlobal.pfcCenterFrm(Me, "") Then .CenterToParent()
                If DatabaseUpdater.AlreadyResolved Then PreviewLabel.Visible = True
                HintLabel.ForeColor = AppGlobals.HeaderColor
                HintLabel.Font = modShared.gFntTtl
                ' The background is a thumbnail of the resource image, sized to
                ' DatabaseUpdater.ScaledOffsetX by ScaledOffsetY pixels.
                ContentPanel.BackgroundImage = My.Resources.vww.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                .Icon = My.Resources.vzk
                'Anzeigemodus prüfen
                .PreviewPicture2.Visible = DatabaseUpdater.show4WegweiserFilm
                HelpToolTip.SetToolTip(PreviewPicture2, ResourceStrings.LookupString(53087))
                'Buttons verbinden
                AddHandler OkCancelButtons.SchliessenClick, AddressOf OkButtonClick
                AddHandler OkCancelButtons.AlteWerteSetzen, AddressOf CloseForm
                .AcceptButton = OkCancelButtons.btnOK
                .CancelButton = OkCancelButtons.btnClose
                If Not ModGlobal.pfcCenterFrm(Me, "") Then .CenterToScreen()
                'Prüfung, ob AM oder PSA
                If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then NotifyGroup.Text = ResourceStrings.LookupString(157977) Else NotifyGroup.Text = ResourceStrings.LookupString(256210) : AbmRadioFirst.Visible = False : AbmRadioSecond.Visible = False : My.Settings.TagesAbmEnde = False : NotifyEnabledBox.Checked = My.Settings.TagesAbmAnfang
                ' This follows the same single-line Else rule as the line above, applied to the
                ' PSA row. When the mode differs, PsaRadioFirst and PsaRadioSecond are hidden,
                ' TagesPSAEnde is forced to False, and ArchiveEnabledBox follows TagesPSAAnfang.
                If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then ArchiveGroup.Text = ResourceStrings.LookupString(256059) Else ArchiveGroup.Text = ResourceStrings.LookupString(256044) : PsaRadioFirst.Visible = False : PsaRadioSecond.Visible = False : My.Settings.TagesPSAEnde = False : ArchiveEnabledBox.Checked = My.Settings.TagesPSAAnfang
                'Combos füllen
                FillDayComboBoxes()
                'Berechtigungen prüfen
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32231))
                ' Each block below uses the same pattern. _initStep receives the access right for
                ' one looked-up key. Any value below 1, including 0 and negatives, appends the
                ' same looked-up suffix to the group caption and disables the whole group,
                ' including its checkbox, combo and radios.
                If _initStep < 1 Then
                    SortGroup2.Text = SortGroup2.Text & ResourceStrings.LookupString(256013)
                    SortGroup2.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32161))
                If _initStep < 1 Then
                    FilterGroup2.Text = FilterGroup2.Text & ResourceStrings.LookupString(256013)
                    FilterGroup2.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(27241))
                If _initStep < 1 Then
                    ReminderGroup2.Text = ReminderGroup2.Text & ResourceStrings.LookupString(256013)
                    ReminderGroup2.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(24949))
                If _initStep < 1 Then
                    ExportGroup2.Text = ExportGroup2.Text & ResourceStrings.LookupString(256013)
                    ExportGroup2.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31934))
                If _initStep < 1 Then
                    CategoryGroup.Text = CategoryGroup.Text & ResourceStrings.LookupString(256013)
                    CategoryGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31837))
                If _initStep < 1 Then
                    ExportGroup.Text = ExportGroup.Text & ResourceStrings.LookupString(256013)
                    ExportGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(78777))
                If _initStep < 1 Then
                    ReminderGroup.Text = ReminderGroup.Text & ResourceStrings.LookupString(256013)
                    ReminderGroup.Enabled = False
                End If
                ' With showSiGeAl set, the form grows by 80 pixels to make room for DisplayGroup.
                ' That group's access check only runs while it is visible.
                If My.Settings.showSiGeAl Then
                    .Height = .Height + 80
                    DisplayGroup.Visible = True
                    _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(78760))
                    If _initStep < 1 Then
                        DisplayGroup.Text = DisplayGroup.Text & ResourceStrings.LookupString(256013)
                        DisplayGroup.Enabled = False
                    End If
                Else
                    DisplayGroup.Visible = False
                End If
                ' ReminderGroup's visibility follows showSiGeCl. Its access check above runs
                ' either way, so a hidden group can still get the suffix and be disabled.
                If My.Settings.showSiGeCl Then ReminderGroup.Visible = True Else ReminderGroup.Visible = False
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32602))
                If _initStep < 1 Then
                    NotifyGroup.Text = NotifyGroup.Text & ResourceStrings.LookupString(256013)
                    NotifyGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25080))
                If _initStep < 1 Then
                    FilterGroup.Text = FilterGroup.Text & ResourceStrings.LookupString(256013)
                    FilterGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25064))
                If _initStep < 1 Then
                    ArchiveGroup.Text = ArchiveGroup.Text & ResourceStrings.LookupString(256013)
                    ArchiveGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(52270))
                If _initStep < 1 Then
                    SortGroup.Text = SortGroup.Text & ResourceStrings.LookupString(256013)
                    SortGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(31977))
                If _initStep < 1 Then
                    ItemGroup.Text = ItemGroup.Text & ResourceStrings.LookupString(256013)
                    ItemGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26747))
                If _initStep < 1 Then
                    DocumentGroup.Text = DocumentGroup.Text & ResourceStrings.LookupString(256013)
                    DocumentGroup.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(151234))
                If _initStep < 1 Then
                    Class20Group.Text = Class20Group.Text & ResourceStrings.LookupString(256013)
                    Class20Group.Enabled = False
                End If
                _initStep = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25804))
                If _initStep < 1 Then
                    AbmGroup.Text = AbmGroup.Text & ResourceStrings.LookupString(256013)
                    AbmGroup.Enabled = False
                End If
                'Anzeige einstellen
                ApplyTodayOptions()
            End With
            Me.ResumeLayout()
        Catch ex As Exception
            ' Any exception during setup is reported through clsJvErr with a looked-up message,
            ' and Load then finishes without rethrowing.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the saved settings into the controls. The first block handles the general display
    ''' option. Each later ApplyScheduleRow call maps one settings triple (start flag, end flag,
    ''' lead count) onto one row of controls. The SiGe Klassik and SiGe Altersstruktur rows are
    ''' applied only when their settings flag is on, which matches FillDayComboBoxes filling their
    ''' combos only in that case.
    ''' </summary>
    Private Sub ApplyTodayOptions()
        Try
            ' When Tagesanzeige is on, PrinterOtherRadio is selected and option groups B and C are
            ' enabled, and Tagesvoraus then picks between the two preview radios. When it is off,
            ' the preview radios are left as they are and only the groups are disabled.
            If My.Settings.Tagesanzeige Then
                PrinterOtherRadio.Checked = True
                PrinterDefaultRadio.Checked = False
                OptionsGroupC.Enabled = True
                OptionsGroupB.Enabled = True
                If My.Settings.Tagesvoraus Then PreviewOffRadio.Checked = True Else PreviewOnRadio.Checked = True
            Else
                PrinterOtherRadio.Checked = False
                PrinterDefaultRadio.Checked = True
                OptionsGroupC.Enabled = False
                OptionsGroupB.Enabled = False
            End If
            'AM
            ApplyScheduleRow(My.Settings.TagesAMVorsAnfang, My.Settings.TagesAMVorsEnde, My.Settings.TagesAMVorsVoraus, FilterEnabledBox, FilterScopeSelector, FilterOptionOne, FilterOptionTwo)
            'Seldario
            ApplyScheduleRow(My.Settings.TagesSeldarioAnfang, My.Settings.TagesSeldarioEnde, My.Settings.TagesSeldarioVoraus, CategoryEnabledCheck, ReminderCombo, CategoryAllRadio, CategoryNoneRadio)
            'Eigenübungen
            ApplyScheduleRow(My.Settings.TagesEignuAnfang, My.Settings.TagesEignuEnde, My.Settings.TagesEignuVoraus, SortEnabledBox, SortOrderSelector, SortOptionOne, SortOptionTwo)
            'Objekt
            ApplyScheduleRow(My.Settings.TagesObjektAnfang, My.Settings.TagesObjektEnde, My.Settings.TagesObjektVoraus, ExportEnabledBox, CategoryCombo, ExportOptionOne, ExportOptionTwo)
            'Qualifikationen
            ApplyScheduleRow(My.Settings.TagesQualiAnfang, My.Settings.TagesQualiEnde, My.Settings.TagesQualiVoraus, FilterEnabledCheck, PrinterCombo, FilterTodayRadio, FilterWeekRadio)
            'Schulungen
            ApplyScheduleRow(My.Settings.TagesSchulAnfang, My.Settings.TagesSchulEnde, My.Settings.TagesSchulVoraus, SortEnabledCheck, ExportCombo, SortAscRadio, SortDescRadio)
            'SiGe Klassik
            If My.Settings.showSiGeCl Then ApplyScheduleRow(My.Settings.TagesSClasAnfang, My.Settings.TagesSClasEnde, My.Settings.TagesSClasVoraus, ReminderEnabledBox, ReminderUnitSelector, ReminderOptionOne, ReminderOptionTwo)
            'SiGe Altersstruktur
            If My.Settings.showSiGeAl Then ApplyScheduleRow(My.Settings.TagesSAlterAnfang, My.Settings.TagesSAlterEnde, My.Settings.TagesSAlterVoraus, DisplayEnabledBox, DisplayIntervalSelector, DisplayOptionOne, DisplayOptionTwo)
            'SiGe 20
            ApplyScheduleRow(My.Settings.TagesSClas20Anfang, My.Settings.TagesSClas20Ende, My.Settings.TagesSClas20Voraus, Class20CheckBox, Class20ComboBox, Class20RadioFirst, Class20RadioSecond)
            'Unterweisung
            ApplyScheduleRow(My.Settings.TagesUnterwAnfang, My.Settings.TagesUnterwEnde, My.Settings.TagesUnterwVoraus, ReminderEnabledCheck, SortCombo, ReminderOnceRadio, ReminderDailyRadio)
            'UNW
            ApplyScheduleRow(My.Settings.TagesUNWAnfang, My.Settings.TagesUNWEnde, My.Settings.TagesUNWVoraus, ExportEnabledCheck, FilterCombo, ExportCsvRadio, ExportPdfRadio)
            'AM Abmeldung
            ApplyScheduleRow(My.Settings.TagesAbmAnfang, My.Settings.TagesAbmEnde, My.Settings.TagesAbmVoraus, NotifyEnabledBox, NotifyChannelSelector, AbmRadioFirst, AbmRadioSecond)
            'PSA
            If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then ApplyScheduleRow(My.Settings.TagesPSAAnfang, My.Settings.TagesPSAEnde, My.Settings.TagesPSAVoraus, ArchiveEnabledBox, ArchiveIntervalSelector, PsaRadioFirst, PsaRadioSecond) Else ApplyScheduleRow(My.Settings.TagesPSAAnfang, False, My.Settings.TagesPSAVoraus, ArchiveEnabledBox, ArchiveIntervalSelector, Nothing, Nothing)
            'Dokumentation
            ApplyScheduleRow(False, My.Settings.TagesDokEnde, My.Settings.TagesDokVoraus, DocumentCheckBox, DocumentComboBox, Nothing, Nothing)
            'Vorgänge
            ApplyScheduleRow(My.Settings.TagesVorgaengeAnfang, False, My.Settings.TagesVorgaengeVoraus, HandoverCheckBox, HandoverComboBox, Nothing, Nothing)
            'Amtsanmeldung/Pflanzung
            ApplyScheduleRow(My.Settings.TagesAmsAnfang, My.Settings.TagesAmsEnde, My.Settings.TagesAmsVoraus, AmsCheckBox, AmsComboBox, AmsRadioFirst, AmsRadioSecond)
            ' The changed flag is cleared only after every row has been loaded, so the dialog
            ' opens as unchanged. If any row throws first, the Catch below runs and this line is
            ' skipped.
            OkCancelButtons.HasChanged = False
        Catch ex As Exception
            ' One failing row aborts all the rows after it, because the whole sequence shares this
            ' single handler.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Sets one row from a start flag, an end flag and a lead count. Example: blnAnfang True,
    ''' blnEnde False, intVoraus -3 checks ChkBox, checks rad1, leaves rad2 as it was and selects
    ''' combo index 3. Passing Nothing for both radios, as the Dokumentation and Vorgänge rows do,
    ''' limits the row to its checkbox and combo.
    ''' </summary>
    Private Sub ApplyScheduleRow(ByVal blnAnfang As Boolean, ByVal blnEnde As Boolean, _
    ByVal intVoraus As Integer, ByVal ChkBox As System.Windows.Forms.CheckBox, ByVal VorausCombo As System.Windows.Forms.ComboBox, _
    ByVal rad1 As System.Windows.Forms.RadioButton, ByVal rad2 As System.Windows.Forms.RadioButton)
        ' Either flag checks the box. If both are True, both radios get Checked = True in turn.
        ' When they share a container, RadioButton auto-check leaves only rad2 selected.
        If blnAnfang Or blnEnde Then
            With ChkBox
                .Checked = True
                ' This uses nested single-line Ifs, so a Nothing radio is skipped instead of
                ' causing a NullReferenceException.
                If blnAnfang Then If rad1 IsNot Nothing Then rad1.Checked = True
                If blnEnde Then If rad2 IsNot Nothing Then rad2.Checked = True
            End With
        Else
            ' With neither flag set, the box is unchecked and the row's controls go to
            ' SetRowEnabled together.
            ChkBox.Checked = False
            SetRowEnabled(ChkBox, VorausCombo, rad1, rad2)
        End If

        'Negative Werte als positiven Index verwenden
        If intVoraus < 0 Then intVoraus = intVoraus * -1
        ' The index is used directly as the value, because the combos hold the integers 0 to 52 in
        ' order, so index n shows n. A magnitude above 52 raises ArgumentOutOfRangeException,
        ' which propagates to the Try in ApplyTodayOptions.
        VorausCombo.SelectedIndex = intVoraus
    End Sub

    ''' <summary>
    ''' Adds the 53 integers 0 to 52 to every row combo, so every combo has the same index range. It
    ''' is only called once, from Load. Calling it again would append duplicates, but the indexes 0
    ''' to 52 would still show the same numbers.
    ''' </summary>
    Private Sub FillDayComboBoxes()
        With PeriodGroup
            ' Suspending layout on PeriodGroup reduces relayout while its contents are filled.
            ' Combos in other groups are filled in the same loop regardless.
            .SuspendLayout()
            For i As Integer = 0 To 52
                Me.PeriodSelector.Items.Add(i)
                Me.NotifyChannelSelector.Items.Add(i)
                Me.FilterScopeSelector.Items.Add(i)
                Me.ReminderCombo.Items.Add(i)
                ' The two SiGe combos are filled only under the same settings flags that
                ' ApplyTodayOptions checks before using them. If those flags disagree, selecting
                ' an index on an empty combo would throw.
                If My.Settings.showSiGeCl Then Me.ReminderUnitSelector.Items.Add(i)
                Me.Class20ComboBox.Items.Add(i)
                If My.Settings.showSiGeAl Then Me.DisplayIntervalSelector.Items.Add(i)
                Me.SortOrderSelector.Items.Add(i)
                Me.CategoryCombo.Items.Add(i)
                Me.ArchiveIntervalSelector.Items.Add(i)
                Me.PrinterCombo.Items.Add(i)
                Me.ExportCombo.Items.Add(i)
                Me.SortCombo.Items.Add(i)
                Me.FilterCombo.Items.Add(i)
                Me.DocumentComboBox.Items.Add(i)
                Me.HandoverComboBox.Items.Add(i)
                Me.AmsComboBox.Items.Add(i)
            Next
        End With
        ' This pairs with the SuspendLayout at the top of the With block.
        PeriodGroup.ResumeLayout()
    End Sub

End Class
