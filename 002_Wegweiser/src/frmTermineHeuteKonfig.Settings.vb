' Edits and saves a set of per-row day-display settings. Each row pairs an enable checkbox with a
' combo box and up to two radio buttons, and the row handlers keep those controls enabled, cleared
' or preselected through SetRowEnabled. Every edit sets OkCancelButtons.HasChanged. On OK, when
' PrinterOtherRadio is chosen, at least one row must be on; SaveTodaySettings then copies every
' row into My.Settings, signing each lead value by PreviewOffRadio, and saves, and only on success
' does the form close with DialogResult.OK. Rows tied to showSiGeCl, showSiGeAl or a LightGray
' group box are skipped by the bulk check and invert actions.
Partial Public Class frmTermineHeuteKonfig
    Inherits Form


    ''' <summary>
    ''' Stores the form position and saves settings on every close attempt, including one that ends
    ''' up cancelled; the close itself goes ahead only when OkCancelButtons.CloseNachricht is True.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs)
        My.Settings.frmTermineHeuteKonfig = Me.Location
        My.Settings.Save()
        If OkCancelButtons.CloseNachricht = False Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub


    'Abbrechen
    Private Sub CloseForm()
        ' Close raises the FormClosing event, so a handler of that event can still keep the form
        ' open after this call.
        Me.Close()
    End Sub

    'OK
    Private Sub OkButtonClick()


        ' With PrinterOtherRadio chosen, at least one row must be on. The loop body leaves the
        ' method on its first pass, so it works as a single check that shows the message and keeps
        ' the dialog open.
        If PrinterOtherRadio.Checked = True Then
            While AnySelectionChecked() = False
                MsgBox(ResourceStrings.LookupString(256124),
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Information,
                   ResourceStrings.LookupString(29299))
                Exit Sub
            End While
        End If

        ' A failed save leaves DialogResult unset and the form open; the error has already been
        ' reported inside SaveTodaySettings.
        If SaveTodaySettings() = False Then Exit Sub
        ' DialogResult is set before Close so the caller that opened the dialog sees OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when any row checkbox is on. ReminderEnabledBox and DisplayEnabledBox count
    ''' only while their showSiGeCl or showSiGeAl setting is on, and are otherwise ignored. Example:
    ''' with only AmsCheckBox checked, the early returns all fail and rc ends True; with nothing
    ''' checked the result is False.
    ''' </summary>
    Private Function AnySelectionChecked() As Boolean
        Dim rc = False

        If NotifyEnabledBox.Checked = True Then Return True
        If FilterEnabledBox.Checked = True Then Return True
        If CategoryEnabledCheck.Checked = True Then Return True
        ' These feature switches gate the same two rows here, in SaveTodaySettings and in the bulk
        ' check and invert actions.
        If My.Settings.showSiGeCl Then
            If ReminderEnabledBox.Checked = True Then Return True
        End If
        If Class20CheckBox.Checked = True Then Return True
        If My.Settings.showSiGeAl Then
            If DisplayEnabledBox.Checked = True Then Return True
        End If
        If SortEnabledBox.Checked = True Then Return True
        If ExportEnabledBox.Checked = True Then Return True
        If ArchiveEnabledBox.Checked = True Then Return True
        If FilterEnabledCheck.Checked = True Then Return True
        If SortEnabledCheck.Checked = True Then Return True
        If ReminderEnabledCheck.Checked = True Then Return True
        If ExportEnabledCheck.Checked = True Then Return True
        ' These last three rows set rc instead of returning early. The result is the same: True if
        ' any of them is checked.
        If DocumentCheckBox.Checked = True Then rc = True
        If HandoverCheckBox.Checked = True Then rc = True
        If AmsCheckBox.Checked = True Then rc = True

        Return rc
    End Function

    'Einstellungen sichern
    Private Function SaveTodaySettings() As Boolean
        ' Any exception in the assignments or in Save is reported through clsJvErr.jvErr and turns
        ' into False. Values assigned before the failure stay in My.Settings in memory and would
        ' be written by any later Save call.
        Try
            ' Tagesanzeige records which printer radio is chosen, with True for PrinterOtherRadio.
            If PrinterOtherRadio.Checked Then
                My.Settings.Tagesanzeige = True
            Else
                My.Settings.Tagesanzeige = False
            End If
            ' When CaseModeAm matches the looked-up resource string, the row's two radios give
            ' separate begin and end flags. Otherwise the begin flag follows the row checkbox and
            ' the end flag is forced to False.
            If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then
                My.Settings.TagesAbmAnfang = AbmRadioFirst.Checked 'Checked/Unchecked
                My.Settings.TagesAbmEnde = AbmRadioSecond.Checked 'Checked/Unchecked
            Else
                My.Settings.TagesAbmAnfang = NotifyEnabledBox.Checked 'Checked/Unchecked
                My.Settings.TagesAbmEnde = False
            End If

            ' Each row's lead value is its combo's SelectedIndex, stored positive when
            ' PreviewOffRadio is checked and negated otherwise. Example: index 3 is saved as 3 or
            ' -3. Index 0 is 0 either way, and no selection (-1) becomes -1 or 1, so the sign
            ' alone cannot tell the mode; Tagesvoraus, written near the end, stores the mode
            ' itself.
            If PreviewOffRadio.Checked Then
                My.Settings.TagesAbmVoraus = CShort(NotifyChannelSelector.SelectedIndex)
            Else
                My.Settings.TagesAbmVoraus = CShort(-1 * NotifyChannelSelector.SelectedIndex)
            End If

            ' Same split as the first row, keyed on CaseModePsa and falling back to
            ' ArchiveEnabledBox for the begin flag.
            If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
                My.Settings.TagesPSAAnfang = PsaRadioFirst.Checked 'Checked/Unchecked
                My.Settings.TagesPSAEnde = PsaRadioSecond.Checked 'Checked/Unchecked
            Else
                My.Settings.TagesPSAAnfang = ArchiveEnabledBox.Checked 'Checked/Unchecked
                My.Settings.TagesPSAEnde = False
            End If

            ' Every row reads PreviewOffRadio again, so all lead values saved in one pass share
            ' the same sign rule.
            If PreviewOffRadio.Checked Then
                My.Settings.TagesPSAVoraus = CShort(ArchiveIntervalSelector.SelectedIndex)
            Else
                My.Settings.TagesPSAVoraus = CShort(-1 * ArchiveIntervalSelector.SelectedIndex)
            End If

            'Amianttag Voranzeige
            If FilterOptionOne.Checked Then
                My.Settings.TagesAMVorsAnfang = True
            Else
                My.Settings.TagesAMVorsAnfang = False
            End If
            If FilterOptionTwo.Checked Then
                My.Settings.TagesAMVorsEnde = True
            Else
                My.Settings.TagesAMVorsEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesAMVorsVoraus = CShort(FilterScopeSelector.SelectedIndex)
            Else
                My.Settings.TagesAMVorsVoraus = CShort(-1 * FilterScopeSelector.SelectedIndex)
            End If


            ' From here on, each row stores its first radio as the begin flag and its second as
            ' the end flag directly, with no case-mode check. Clearing a row's checkbox makes
            ' SetRowEnabled uncheck both radios, so both flags then save as False.
            If CategoryAllRadio.Checked Then
                My.Settings.TagesSeldarioAnfang = True
            Else
                My.Settings.TagesSeldarioAnfang = False
            End If
            If CategoryNoneRadio.Checked Then
                My.Settings.TagesSeldarioEnde = True
            Else
                My.Settings.TagesSeldarioEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesSeldarioVoraus = CShort(ReminderCombo.SelectedIndex)
            Else
                My.Settings.TagesSeldarioVoraus = CShort(-1 * ReminderCombo.SelectedIndex)
            End If

            'Dokumente
            If DocumentCheckBox.Checked Then
                ' The document row has no radios, so its checkbox alone drives the end flag and no
                ' begin flag is written for it.
                My.Settings.TagesDokEnde = True
            Else
                My.Settings.TagesDokEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesDokVoraus = CShort(DocumentComboBox.SelectedIndex)
            Else
                My.Settings.TagesDokVoraus = CShort(-1 * DocumentComboBox.SelectedIndex)
            End If

            'Amianttag SiGePlA
            If AmsRadioFirst.Checked Then
                My.Settings.TagesAmsAnfang = True
            Else
                My.Settings.TagesAmsAnfang = False
            End If
            If AmsRadioSecond.Checked Then
                My.Settings.TagesAmsEnde = True
            Else
                My.Settings.TagesAmsEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesAmsVoraus = CShort(AmsComboBox.SelectedIndex)
            Else
                My.Settings.TagesAmsVoraus = CShort(-1 * AmsComboBox.SelectedIndex)
            End If

            'siged Class
            If My.Settings.showSiGeCl Then
                ' Written only while showSiGeCl is on; otherwise the stored TagesSClas values are
                ' left as they were.
                If ReminderOptionOne.Checked Then
                    My.Settings.TagesSClasAnfang = True
                Else
                    My.Settings.TagesSClasAnfang = False
                End If
                If ReminderOptionTwo.Checked Then
                    My.Settings.TagesSClasEnde = True
                Else
                    My.Settings.TagesSClasEnde = False
                End If
                If PreviewOffRadio.Checked Then
                    My.Settings.TagesSClasVoraus = CShort(ReminderUnitSelector.SelectedIndex)
                Else
                    My.Settings.TagesSClasVoraus = CShort(-1 * ReminderUnitSelector.SelectedIndex)
                End If
            End If
            'siged Class
            If Class20RadioFirst.Checked Then
                ' Unlike the two feature-gated rows, this row is always written.
                My.Settings.TagesSClas20Anfang = True
            Else
                My.Settings.TagesSClas20Anfang = False
            End If
            If Class20RadioSecond.Checked Then
                My.Settings.TagesSClas20Ende = True
            Else
                My.Settings.TagesSClas20Ende = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesSClas20Voraus = CShort(Class20ComboBox.SelectedIndex)
            Else
                My.Settings.TagesSClas20Voraus = CShort(-1 * Class20ComboBox.SelectedIndex)
            End If


            'siged Alter
            If My.Settings.showSiGeAl Then
                ' Gated by showSiGeAl like the row above; the TagesSAlter values stay untouched
                ' while it is off.
                If DisplayOptionOne.Checked Then
                    My.Settings.TagesSAlterAnfang = True
                Else
                    My.Settings.TagesSAlterAnfang = False
                End If
                If DisplayOptionTwo.Checked Then
                    My.Settings.TagesSAlterEnde = True
                Else
                    My.Settings.TagesSAlterEnde = False
                End If
                If PreviewOffRadio.Checked Then
                    My.Settings.TagesSAlterVoraus = CShort(DisplayIntervalSelector.SelectedIndex)
                Else
                    My.Settings.TagesSAlterVoraus = CShort(-1 * DisplayIntervalSelector.SelectedIndex)
                End If
            End If

            'Mietbestand Eignung und Übergabe
            If SortOptionOne.Checked Then
                My.Settings.TagesEignuAnfang = True
            Else
                My.Settings.TagesEignuAnfang = False
            End If
            If SortOptionTwo.Checked Then
                My.Settings.TagesEignuEnde = True
            Else
                My.Settings.TagesEignuEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesEignuVoraus = CShort(SortOrderSelector.SelectedIndex)
            Else
                My.Settings.TagesEignuVoraus = CShort(-1 * SortOrderSelector.SelectedIndex)
            End If

            'Objekt
            If ExportOptionOne.Checked Then
                My.Settings.TagesObjektAnfang = True
            Else
                My.Settings.TagesObjektAnfang = False
            End If
            If ExportOptionTwo.Checked Then
                My.Settings.TagesObjektEnde = True
            Else
                My.Settings.TagesObjektEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesObjektVoraus = CShort(CategoryCombo.SelectedIndex)
            Else
                My.Settings.TagesObjektVoraus = CShort(-1 * CategoryCombo.SelectedIndex)
            End If

            'Qualifikationen
            If FilterTodayRadio.Checked Then
                My.Settings.TagesQualiAnfang = True
            Else
                My.Settings.TagesQualiAnfang = False
            End If
            If FilterWeekRadio.Checked Then
                My.Settings.TagesQualiEnde = True
            Else
                My.Settings.TagesQualiEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesQualiVoraus = CShort(PrinterCombo.SelectedIndex)
            Else
                My.Settings.TagesQualiVoraus = CShort(-1 * PrinterCombo.SelectedIndex)
            End If

            'Schulungen
            If SortAscRadio.Checked Then
                My.Settings.TagesSchulAnfang = True
            Else
                My.Settings.TagesSchulAnfang = False
            End If
            If SortDescRadio.Checked Then
                My.Settings.TagesSchulEnde = True
            Else
                My.Settings.TagesSchulEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesSchulVoraus = CShort(ExportCombo.SelectedIndex)
            Else
                My.Settings.TagesSchulVoraus = CShort(-1 * ExportCombo.SelectedIndex)
            End If


            'Unterw. (normal)
            If ReminderOnceRadio.Checked Then
                My.Settings.TagesUnterwAnfang = True
            Else
                My.Settings.TagesUnterwAnfang = False
            End If
            If ReminderDailyRadio.Checked Then
                My.Settings.TagesUnterwEnde = True
            Else
                My.Settings.TagesUnterwEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesUnterwVoraus = CShort(SortCombo.SelectedIndex)
            Else
                My.Settings.TagesUnterwVoraus = CShort(-1 * SortCombo.SelectedIndex)
            End If

            'Unterw. (neu)
            If ExportCsvRadio.Checked Then
                My.Settings.TagesUNWAnfang = True
            Else
                My.Settings.TagesUNWAnfang = False
            End If
            If ExportPdfRadio.Checked Then
                My.Settings.TagesUNWEnde = True
            Else
                My.Settings.TagesUNWEnde = False
            End If
            If PreviewOffRadio.Checked Then
                My.Settings.TagesUNWVoraus = CShort(FilterCombo.SelectedIndex)
            Else
                My.Settings.TagesUNWVoraus = CShort(-1 * FilterCombo.SelectedIndex)
            End If

            'Vorgänge
            If PreviewOffRadio.Checked Then
                ' Tagesvoraus holds the preview mode itself. The processes lead value below is the
                ' only one saved unsigned, and its begin flag is the checkbox state.
                My.Settings.Tagesvoraus = True
            Else
                My.Settings.Tagesvoraus = False
            End If
            My.Settings.TagesVorgaengeVoraus = CShort(HandoverComboBox.SelectedIndex)
            My.Settings.TagesVorgaengeAnfang = HandoverCheckBox.Checked

            ' Save runs only after every assignment has succeeded.
            My.Settings.Save()

            Return True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' Assigning to the function name sets the return value, so the method returns False
            ' once the error has been reported.
            SaveTodaySettings = False
        End Try
    End Function


    ''' <summary>
    ''' Brings a row's combo box and optional radio pair in line with its checkbox. Unchecking
    ''' disables the combo and clears and disables both radios. Checking enables them and preselects
    ''' a default: the second radio when the checkbox name contains any of six looked-up resource
    ''' strings, otherwise the first. Either radio may be Nothing, as for the document and processes
    ''' rows. The combo's selection is never changed here.
    ''' </summary>
    Private Sub SetRowEnabled(checkboxgruppe As CheckBox,
                                combox As ComboBox,
                              rbPasstZuFolgevorgaeng As RadioButton,
                              rbxGrundSatz As RadioButton)

        If checkboxgruppe.Checked = False Then
            combox.Enabled = False
            If rbPasstZuFolgevorgaeng Is Nothing = False Then
                rbPasstZuFolgevorgaeng.Checked = False
                rbPasstZuFolgevorgaeng.Enabled = False
            End If
            If rbxGrundSatz Is Nothing = False Then
                rbxGrundSatz.Checked = False
                rbxGrundSatz.Enabled = False
            End If
        Else
            combox.Enabled = True
            If rbPasstZuFolgevorgaeng Is Nothing = False Then rbPasstZuFolgevorgaeng.Enabled = True
            If rbxGrundSatz Is Nothing = False Then rbxGrundSatz.Enabled = True
            ' The match is a substring test on the control name, so renaming a row checkbox in the
            ' designer can change which radio gets preselected.
            If checkboxgruppe.Name.Contains(ResourceStrings.LookupString(257714)) _
                Or checkboxgruppe.Name.Contains(ResourceStrings.LookupString(257725)) _
                Or checkboxgruppe.Name.Contains(ResourceStrings.LookupString(257720)) _
                Or checkboxgruppe.Name.Contains(ResourceStrings.LookupString(257697)) _
                Or checkboxgruppe.Name.Contains(ResourceStrings.LookupString(45770)) _
                Or checkboxgruppe.Name.Contains(ResourceStrings.LookupString(14166)) Then
                If rbxGrundSatz Is Nothing = False Then rbxGrundSatz.Checked = True
            Else
                If rbPasstZuFolgevorgaeng Is Nothing = False Then rbPasstZuFolgevorgaeng.Checked = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Every row handler follows this pattern: mark the dialog changed, then pass the row's
    ''' checkbox, combo and radios to SetRowEnabled. These pairings decide which controls follow
    ''' which checkbox, so they must match the rows that SaveTodaySettings reads.
    ''' </summary>
    Private Sub SchoolRowChanged(sender As Object, e As EventArgs) Handles SortEnabledCheck.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(SortEnabledCheck, ExportCombo, SortAscRadio, SortDescRadio)
    End Sub


    Private Sub QualiRowChanged(sender As Object, e As EventArgs) Handles FilterEnabledCheck.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(FilterEnabledCheck, PrinterCombo, FilterTodayRadio, FilterWeekRadio)
    End Sub

    Private Sub ConstructionRowChanged(sender As Object, e As EventArgs) Handles CategoryEnabledCheck.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(CategoryEnabledCheck, ReminderCombo, CategoryAllRadio, CategoryNoneRadio)
    End Sub

    Private Sub AbmRowChanged(sender As Object, e As EventArgs) Handles NotifyEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(NotifyEnabledBox, NotifyChannelSelector, AbmRadioFirst, AbmRadioSecond)
    End Sub

    Private Sub AmVorsRowChanged(sender As Object, e As EventArgs) Handles FilterEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(FilterEnabledBox, FilterScopeSelector, FilterOptionOne, FilterOptionTwo)
    End Sub

    Private Sub SClassRowChanged(sender As Object, e As EventArgs) Handles ReminderEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(ReminderEnabledBox, ReminderUnitSelector, ReminderOptionOne, ReminderOptionTwo)
    End Sub

    Private Sub SClass20RowChanged(sender As Object, e As EventArgs) Handles Class20CheckBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(Class20CheckBox, Class20ComboBox, Class20RadioFirst, Class20RadioSecond)
    End Sub

    Private Sub UnterwRowChanged(sender As Object, e As EventArgs) Handles ReminderEnabledCheck.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(ReminderEnabledCheck, SortCombo, ReminderOnceRadio, ReminderDailyRadio)
    End Sub

    Private Sub UnwRowChanged(sender As Object, e As EventArgs) Handles ExportEnabledCheck.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(ExportEnabledCheck, FilterCombo, ExportCsvRadio, ExportPdfRadio)
    End Sub

    Private Sub ObjektRowChanged(sender As Object, e As EventArgs) Handles ExportEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(ExportEnabledBox, CategoryCombo, ExportOptionOne, ExportOptionTwo)
    End Sub

    Private Sub PsaRowChanged(sender As Object, e As EventArgs) Handles ArchiveEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(ArchiveEnabledBox, ArchiveIntervalSelector, PsaRadioFirst, PsaRadioSecond)
    End Sub

    Private Sub EignuRowChanged(sender As Object, e As EventArgs) Handles SortEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(SortEnabledBox, SortOrderSelector, SortOptionOne, SortOptionTwo)
    End Sub

    Private Sub SAlterRowChanged(sender As Object, e As EventArgs) Handles DisplayEnabledBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(DisplayEnabledBox, DisplayIntervalSelector, DisplayOptionOne, DisplayOptionTwo)
    End Sub

    Private Sub AmsRowChanged(sender As Object, e As EventArgs) Handles AmsCheckBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(AmsCheckBox, AmsComboBox, AmsRadioFirst, AmsRadioSecond)
    End Sub

    Private Sub DokRowChanged(sender As Object, e As EventArgs) Handles DocumentCheckBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        ' This row has no radios, so Nothing is passed and SetRowEnabled only toggles the combo.
        SetRowEnabled(DocumentCheckBox, DocumentComboBox, Nothing, Nothing)
    End Sub

    Private Sub VorgaengeRowChanged(sender As Object, e As EventArgs) Handles HandoverCheckBox.CheckedChanged
        OkCancelButtons.HasChanged = True
        SetRowEnabled(HandoverCheckBox, HandoverComboBox, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Copies the PeriodSelector index into every row's combo through SyncRowControls. It does not
    ''' set HasChanged itself; a combo whose SelectedIndexChanged is handled below marks the change
    ''' when its index actually moves.
    ''' </summary>
    Private Sub RefreshRowStates(sender As Object, e As EventArgs) Handles PeriodSelector.SelectedIndexChanged
        SyncRowControls(SortEnabledCheck, ExportCombo, PeriodSelector.SelectedIndex, SortGroup2)
        SyncRowControls(FilterEnabledCheck, PrinterCombo, PeriodSelector.SelectedIndex, FilterGroup2)
        SyncRowControls(CategoryEnabledCheck, ReminderCombo, PeriodSelector.SelectedIndex, CategoryGroup)
        SyncRowControls(NotifyEnabledBox, NotifyChannelSelector, PeriodSelector.SelectedIndex, NotifyGroup)
        SyncRowControls(FilterEnabledBox, FilterScopeSelector, PeriodSelector.SelectedIndex, OptionsGroupC)
        SyncRowControls(ReminderEnabledBox, ReminderUnitSelector, PeriodSelector.SelectedIndex, ReminderGroup)
        SyncRowControls(Class20CheckBox, Class20ComboBox, PeriodSelector.SelectedIndex, DocumentGroup)
        SyncRowControls(DisplayEnabledBox, DisplayIntervalSelector, PeriodSelector.SelectedIndex, DisplayGroup)
        SyncRowControls(ReminderEnabledCheck, SortCombo, PeriodSelector.SelectedIndex, ReminderGroup2)
        SyncRowControls(ExportEnabledCheck, FilterCombo, PeriodSelector.SelectedIndex, ExportGroup2)
        SyncRowControls(ExportEnabledBox, CategoryCombo, PeriodSelector.SelectedIndex, ExportGroup)
        SyncRowControls(ArchiveEnabledBox, ArchiveIntervalSelector, PeriodSelector.SelectedIndex, ArchiveGroup)
        SyncRowControls(SortEnabledBox, SortOrderSelector, PeriodSelector.SelectedIndex, SortGroup)
        SyncRowControls(DocumentCheckBox, DocumentComboBox, PeriodSelector.SelectedIndex, ItemGroup)
        SyncRowControls(HandoverCheckBox, HandoverComboBox, PeriodSelector.SelectedIndex, Class20Group)
        SyncRowControls(AmsCheckBox, AmsComboBox, PeriodSelector.SelectedIndex, AbmGroup)
    End Sub

    ''' <summary>
    ''' Applies the shared index to one row, skipping a row whose group box is LightGray and a row
    ''' whose checkbox is off. Example: with PeriodSelector at 2, a checked row in a normal group
    ''' gets combo index 2 and is enabled, while an unchecked row keeps its own index. An index past
    ''' a combo's item count makes ComboBox throw ArgumentOutOfRangeException, and -1 clears the
    ''' selection.
    ''' </summary>
    Private Sub SyncRowControls(checkboxgruppe As CheckBox,
                                combox As ComboBox,
                                index As Integer,
                                gruppe As GroupBox)
        If gruppe.BackColor <> Color.LightGray Then
            If checkboxgruppe.Checked Then
                combox.Enabled = True
                combox.SelectedIndex = index
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns every row on. Each real change raises CheckedChanged, so the row handlers run
    ''' SetRowEnabled and set HasChanged; a box that is already checked raises nothing. Rows gated
    ''' by showSiGeCl or showSiGeAl are left alone.
    ''' </summary>
    Private Sub CheckAllItems(sender As Object, e As EventArgs) Handles FirstActionButton.Click
        NotifyEnabledBox.Checked = True
        FilterEnabledBox.Checked = True
        If My.Settings.showSiGeCl Then
            ReminderEnabledBox.Checked = True
        End If
        Class20CheckBox.Checked = True
        If My.Settings.showSiGeAl Then
            DisplayEnabledBox.Checked = True
        End If
        SortEnabledBox.Checked = True
        ExportEnabledBox.Checked = True
        ArchiveEnabledBox.Checked = True
        FilterEnabledCheck.Checked = True
        SortEnabledCheck.Checked = True
        ExportEnabledCheck.Checked = True
        ReminderEnabledCheck.Checked = True
        DocumentCheckBox.Checked = True
        HandoverCheckBox.Checked = True
        ' A LightGray CategoryGroup marks the category row as out of use, so it is not switched
        ' on.
        If CategoryGroup.BackColor <> Color.LightGray Then CategoryEnabledCheck.Checked = True
        AmsCheckBox.Checked = True
    End Sub

    ''' <summary>
    ''' Flips each row's checkbox, gated the same way as CheckAllItems, so feature-gated rows and a
    ''' LightGray category row keep their state. Each flip runs the row's CheckedChanged handler, so
    ''' radios are cleared or preselected just as a manual click would do.
    ''' </summary>
    Private Sub InvertCheckItems(sender As Object, e As EventArgs) Handles SecondActionButton.Click
        If NotifyEnabledBox.Checked = True Then
            NotifyEnabledBox.Checked = False
        Else
            NotifyEnabledBox.Checked = True
        End If
        If FilterEnabledBox.Checked = True Then
            FilterEnabledBox.Checked = False
        Else
            FilterEnabledBox.Checked = True
        End If
        If CategoryGroup.BackColor <> Color.LightGray Then
            If CategoryEnabledCheck.Checked = True Then
                CategoryEnabledCheck.Checked = False
            Else
                CategoryEnabledCheck.Checked = True
            End If
        End If
        If My.Settings.showSiGeCl Then
            If ReminderEnabledBox.Checked = True Then
                ReminderEnabledBox.Checked = False
            Else
                ReminderEnabledBox.Checked = True
            End If
        End If
        If Class20CheckBox.Checked = True Then
            Class20CheckBox.Checked = False
        Else
            Class20CheckBox.Checked = True
        End If
        If My.Settings.showSiGeAl Then
            If DisplayEnabledBox.Checked = True Then
                DisplayEnabledBox.Checked = False
            Else
                DisplayEnabledBox.Checked = True
            End If
        End If
        If SortEnabledBox.Checked = True Then
            SortEnabledBox.Checked = False
        Else
            SortEnabledBox.Checked = True
        End If
        If ExportEnabledBox.Checked = True Then
            ExportEnabledBox.Checked = False
        Else
            ExportEnabledBox.Checked = True
        End If
        If ArchiveEnabledBox.Checked = True Then
            ArchiveEnabledBox.Checked = False
        Else
            ArchiveEnabledBox.Checked = True
        End If
        If FilterEnabledCheck.Checked = True Then
            FilterEnabledCheck.Checked = False
        Else
            FilterEnabledCheck.Checked = True
        End If
        If SortEnabledCheck.Checked = True Then
            SortEnabledCheck.Checked = False
        Else
            SortEnabledCheck.Checked = True
        End If
        If ExportEnabledCheck.Checked = True Then
            ExportEnabledCheck.Checked = False
        Else
            ExportEnabledCheck.Checked = True
        End If
        If ReminderEnabledCheck.Checked = True Then
            ReminderEnabledCheck.Checked = False
        Else
            ReminderEnabledCheck.Checked = True
        End If
        If DocumentCheckBox.Checked = True Then
            DocumentCheckBox.Checked = False
        Else
            DocumentCheckBox.Checked = True
        End If
        If HandoverCheckBox.Checked = True Then
            HandoverCheckBox.Checked = False
        Else
            HandoverCheckBox.Checked = True
        End If
        If AmsCheckBox.Checked = True Then
            AmsCheckBox.Checked = False
        Else
            AmsCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the help document at the destination named after this form.
    ''' </summary>
    Private Sub OpenFormDetails(sender As Object, e As EventArgs) Handles PreviewPicture.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub


    ''' <summary>
    ''' Shows the help film keyed by the form name.
    ''' </summary>
    Private Sub ShowFilmHelp(sender As Object, e As EventArgs) Handles PreviewPicture2.Click
        lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub

    ''' <summary>
    ''' Neither this handler nor DisableExtraOptions reads Checked, so each one also runs when its
    ''' radio is cleared; the enabled state of the three groups is set by whichever of the two runs
    ''' last.
    ''' </summary>
    Private Sub EnableExtraOptions(sender As Object, e As EventArgs) Handles PrinterOtherRadio.CheckedChanged
        OkCancelButtons.HasChanged = True
        PeriodGroup.Enabled = True
        OptionsGroupC.Enabled = True
        OptionsGroupB.Enabled = True
    End Sub

    ''' <summary>
    ''' Disabling the groups keeps the values of their controls; SaveTodaySettings still writes
    ''' every row.
    ''' </summary>
    Private Sub DisableExtraOptions(sender As Object, e As EventArgs) Handles PrinterDefaultRadio.CheckedChanged
        OkCancelButtons.HasChanged = True
        PeriodGroup.Enabled = False
        OptionsGroupC.Enabled = False
        OptionsGroupB.Enabled = False
    End Sub

    ''' <summary>
    ''' F1 opens the same help destination as the picture link, passing an empty second argument.
    ''' </summary>
    Private Sub HandleHelpKey(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    ''' <summary>
    ''' HasChanged is set on both checking and clearing, but the fourteen row labels change only
    ''' when this radio becomes checked. SetDefaultTextFields handles the other mode with a
    ''' different resource string.
    ''' </summary>
    Private Sub ResetTextFields(sender As Object, e As EventArgs) Handles PreviewOffRadio.CheckedChanged
        OkCancelButtons.HasChanged = True
        If PreviewOffRadio.Checked = True Then
            ReminderLabel2.Text = ResourceStrings.LookupString(257709)
            SortLabel2.Text = ResourceStrings.LookupString(257709)
            CategoryLabel.Text = ResourceStrings.LookupString(257709)
            ExportLabel2.Text = ResourceStrings.LookupString(257709)
            FilterLabel2.Text = ResourceStrings.LookupString(257709)
            ExportLabel.Text = ResourceStrings.LookupString(257709)
            ArchiveLabel.Text = ResourceStrings.LookupString(257709)
            NotifyLabel.Text = ResourceStrings.LookupString(257709)
            FilterLabel.Text = ResourceStrings.LookupString(257709)
            SortLabel.Text = ResourceStrings.LookupString(257709)
            ReminderLabel.Text = ResourceStrings.LookupString(257709)
            DisplayLabel.Text = ResourceStrings.LookupString(257709)
            DocumentLabel.Text = ResourceStrings.LookupString(257709)
            AmsLabel.Text = ResourceStrings.LookupString(257709)
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of ResetTextFields for PreviewOnRadio. Both lists must name the same labels, so
    ''' that switching modes leaves no label with the other mode's text.
    ''' </summary>
    Private Sub SetDefaultTextFields(sender As Object, e As EventArgs) Handles PreviewOnRadio.CheckedChanged
        OkCancelButtons.HasChanged = True
        If PreviewOnRadio.Checked = True Then
            ReminderLabel2.Text = ResourceStrings.LookupString(257690)
            SortLabel2.Text = ResourceStrings.LookupString(257690)
            CategoryLabel.Text = ResourceStrings.LookupString(257690)
            ExportLabel2.Text = ResourceStrings.LookupString(257690)
            FilterLabel2.Text = ResourceStrings.LookupString(257690)
            ExportLabel.Text = ResourceStrings.LookupString(257690)
            ArchiveLabel.Text = ResourceStrings.LookupString(257690)
            NotifyLabel.Text = ResourceStrings.LookupString(257690)
            FilterLabel.Text = ResourceStrings.LookupString(257690)
            SortLabel.Text = ResourceStrings.LookupString(257690)
            ReminderLabel.Text = ResourceStrings.LookupString(257690)
            DisplayLabel.Text = ResourceStrings.LookupString(257690)
            DocumentLabel.Text = ResourceStrings.LookupString(257690)
            AmsLabel.Text = ResourceStrings.LookupString(257690)
        End If
    End Sub

    ''' <summary>
    ''' Only marks the dialog as edited; the new index is read back from each combo when
    ''' SaveTodaySettings runs.
    ''' </summary>
    Private Sub MarkFirstChanged(sender As Object, e As EventArgs) Handles ReminderUnitSelector.SelectedIndexChanged, DisplayIntervalSelector.SelectedIndexChanged, SortOrderSelector.SelectedIndexChanged, FilterScopeSelector.SelectedIndexChanged, NotifyChannelSelector.SelectedIndexChanged, ArchiveIntervalSelector.SelectedIndexChanged, CategoryCombo.SelectedIndexChanged, ReminderCombo.SelectedIndexChanged, SortCombo.SelectedIndexChanged, ExportCombo.SelectedIndexChanged, FilterCombo.SelectedIndexChanged, PrinterCombo.SelectedIndexChanged
        OkCancelButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' Sets the same flag, for the Class20 row's combo alone.
    ''' </summary>
    Private Sub MarkSecondChanged(sender As Object, e As EventArgs) Handles Class20ComboBox.SelectedIndexChanged
        OkCancelButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' Wired to the first radio of each pair; it only marks the dialog edited, and both radios'
    ''' states are read when saving.
    ''' </summary>
    Private Sub MarkThirdChanged(sender As Object, e As EventArgs) Handles ReminderOptionOne.CheckedChanged, DisplayOptionOne.CheckedChanged, SortOptionOne.CheckedChanged, FilterOptionOne.CheckedChanged, ExportOptionOne.CheckedChanged, CategoryAllRadio.CheckedChanged, ReminderOnceRadio.CheckedChanged, SortAscRadio.CheckedChanged, ExportCsvRadio.CheckedChanged, FilterTodayRadio.CheckedChanged, Class20RadioFirst.CheckedChanged, AmsRadioFirst.CheckedChanged
        OkCancelButtons.HasChanged = True
    End Sub

End Class
