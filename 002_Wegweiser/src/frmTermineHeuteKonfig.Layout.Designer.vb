Partial Class frmTermineHeuteKonfig
    Inherits System.Windows.Forms.Form

    'The controls of the window as its code names them (the two designer files and
    'frmTermineHeuteKonfig.Load.vb declare them); frmTermineHeuteKonfig.vb declares another
    'version's names of the same controls.

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.OkCancelButtons = New Wegweiser.jvZweiButtons()
        Me.PeriodGroup = New System.Windows.Forms.GroupBox()
        Me.PeriodLabel = New System.Windows.Forms.Label()
        Me.PeriodSelector = New System.Windows.Forms.ComboBox()
        Me.ReminderGroup = New System.Windows.Forms.GroupBox()
        Me.ReminderOptionOne = New System.Windows.Forms.RadioButton()
        Me.ReminderOptionTwo = New System.Windows.Forms.RadioButton()
        Me.ReminderEnabledBox = New System.Windows.Forms.CheckBox()
        Me.ReminderLabel = New System.Windows.Forms.Label()
        Me.ReminderUnitSelector = New System.Windows.Forms.ComboBox()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DisplayGroup = New System.Windows.Forms.GroupBox()
        Me.DisplayOptionOne = New System.Windows.Forms.RadioButton()
        Me.DisplayOptionTwo = New System.Windows.Forms.RadioButton()
        Me.DisplayEnabledBox = New System.Windows.Forms.CheckBox()
        Me.DisplayLabel = New System.Windows.Forms.Label()
        Me.DisplayIntervalSelector = New System.Windows.Forms.ComboBox()
        Me.SortGroup = New System.Windows.Forms.GroupBox()
        Me.SortOptionOne = New System.Windows.Forms.RadioButton()
        Me.SortOptionTwo = New System.Windows.Forms.RadioButton()
        Me.SortEnabledBox = New System.Windows.Forms.CheckBox()
        Me.SortLabel = New System.Windows.Forms.Label()
        Me.SortOrderSelector = New System.Windows.Forms.ComboBox()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.FilterOptionOne = New System.Windows.Forms.RadioButton()
        Me.FilterOptionTwo = New System.Windows.Forms.RadioButton()
        Me.FilterEnabledBox = New System.Windows.Forms.CheckBox()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.FilterScopeSelector = New System.Windows.Forms.ComboBox()
        Me.NotifyGroup = New System.Windows.Forms.GroupBox()
        Me.NotifyEnabledBox = New System.Windows.Forms.CheckBox()
        Me.NotifyLabel = New System.Windows.Forms.Label()
        Me.NotifyChannelSelector = New System.Windows.Forms.ComboBox()
        Me.ArchiveGroup = New System.Windows.Forms.GroupBox()
        Me.ArchiveEnabledBox = New System.Windows.Forms.CheckBox()
        Me.ArchiveLabel = New System.Windows.Forms.Label()
        Me.ArchiveIntervalSelector = New System.Windows.Forms.ComboBox()
        Me.ExportGroup = New System.Windows.Forms.GroupBox()
        Me.ExportOptionOne = New System.Windows.Forms.RadioButton()
        Me.ExportOptionTwo = New System.Windows.Forms.RadioButton()
        Me.ExportEnabledBox = New System.Windows.Forms.CheckBox()
        Me.ExportLabel = New System.Windows.Forms.Label()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.CategoryGroup = New System.Windows.Forms.GroupBox()
        Me.CategoryAllRadio = New System.Windows.Forms.RadioButton()
        Me.CategoryNoneRadio = New System.Windows.Forms.RadioButton()
        Me.CategoryEnabledCheck = New System.Windows.Forms.CheckBox()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.ReminderCombo = New System.Windows.Forms.ComboBox()
        Me.ReminderGroup2 = New System.Windows.Forms.GroupBox()
        Me.ReminderOnceRadio = New System.Windows.Forms.RadioButton()
        Me.ReminderDailyRadio = New System.Windows.Forms.RadioButton()
        Me.ReminderEnabledCheck = New System.Windows.Forms.CheckBox()
        Me.ReminderLabel2 = New System.Windows.Forms.Label()
        Me.SortCombo = New System.Windows.Forms.ComboBox()
        Me.SortGroup2 = New System.Windows.Forms.GroupBox()
        Me.SortAscRadio = New System.Windows.Forms.RadioButton()
        Me.SortDescRadio = New System.Windows.Forms.RadioButton()
        Me.SortEnabledCheck = New System.Windows.Forms.CheckBox()
        Me.SortLabel2 = New System.Windows.Forms.Label()
        Me.ExportCombo = New System.Windows.Forms.ComboBox()
        Me.ExportGroup2 = New System.Windows.Forms.GroupBox()
        Me.ExportCsvRadio = New System.Windows.Forms.RadioButton()
        Me.ExportPdfRadio = New System.Windows.Forms.RadioButton()
        Me.ExportEnabledCheck = New System.Windows.Forms.CheckBox()
        Me.ExportLabel2 = New System.Windows.Forms.Label()
        Me.FilterCombo = New System.Windows.Forms.ComboBox()
        Me.FilterGroup2 = New System.Windows.Forms.GroupBox()
        Me.FilterTodayRadio = New System.Windows.Forms.RadioButton()
        Me.FilterWeekRadio = New System.Windows.Forms.RadioButton()
        Me.FilterEnabledCheck = New System.Windows.Forms.CheckBox()
        Me.FilterLabel2 = New System.Windows.Forms.Label()
        Me.PrinterCombo = New System.Windows.Forms.ComboBox()
        Me.PrinterDefaultRadio = New System.Windows.Forms.RadioButton()
        Me.PrinterOtherRadio = New System.Windows.Forms.RadioButton()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.PreviewOnRadio = New System.Windows.Forms.RadioButton()
        Me.PreviewOffRadio = New System.Windows.Forms.RadioButton()
        Me.OptionsGroupA = New System.Windows.Forms.GroupBox()
        Me.OptionsGroupB = New System.Windows.Forms.GroupBox()
        Me.OptionsGroupC = New System.Windows.Forms.GroupBox()
        Me.OptionsGroupD = New System.Windows.Forms.GroupBox()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.SecondActionButton = New System.Windows.Forms.Button()
        Me.PreviewPicture2 = New System.Windows.Forms.PictureBox()
        Me.GroupTitleLabel = New System.Windows.Forms.Label()
        Me.ItemGroup = New System.Windows.Forms.GroupBox()
        Me.DocumentCheckBox = New System.Windows.Forms.CheckBox()
        Me.DocumentLabel = New System.Windows.Forms.Label()
        Me.DocumentComboBox = New System.Windows.Forms.ComboBox()
        Me.DocumentGroup = New System.Windows.Forms.GroupBox()
        Me.Class20RadioFirst = New System.Windows.Forms.RadioButton()
        Me.Class20RadioSecond = New System.Windows.Forms.RadioButton()
        Me.Class20CheckBox = New System.Windows.Forms.CheckBox()
        Me.Class20Label = New System.Windows.Forms.Label()
        Me.Class20ComboBox = New System.Windows.Forms.ComboBox()
        Me.Class20Group = New System.Windows.Forms.GroupBox()
        Me.HandoverCheckBox = New System.Windows.Forms.CheckBox()
        Me.HandoverLabel = New System.Windows.Forms.Label()
        Me.HandoverComboBox = New System.Windows.Forms.ComboBox()
        Me.PreviewLabel = New System.Windows.Forms.Label()
        Me.AbmRadioFirst = New System.Windows.Forms.RadioButton()
        Me.AbmRadioSecond = New System.Windows.Forms.RadioButton()
        Me.PsaRadioFirst = New System.Windows.Forms.RadioButton()
        Me.PsaRadioSecond = New System.Windows.Forms.RadioButton()
        Me.AbmGroup = New System.Windows.Forms.GroupBox()
        Me.AmsCheckBox = New System.Windows.Forms.CheckBox()
        Me.AmsLabel = New System.Windows.Forms.Label()
        Me.AmsComboBox = New System.Windows.Forms.ComboBox()
        Me.AmsRadioFirst = New System.Windows.Forms.RadioButton()
        Me.AmsRadioSecond = New System.Windows.Forms.RadioButton()
        Dim Gruppen As New System.Windows.Forms.FlowLayoutPanel()
        Dim Knoepfe As New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        'ContentPanel
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Size = New System.Drawing.Size(700, 44)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.TabIndex = 0
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(8, 14)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.TabIndex = 1
        Me.ContentPanel.Controls.Add(Me.HintLabel)
        Me.GroupTitleLabel.AutoSize = True
        Me.GroupTitleLabel.Location = New System.Drawing.Point(208, 14)
        Me.GroupTitleLabel.Name = "GroupTitleLabel"
        Me.GroupTitleLabel.TabIndex = 2
        Me.ContentPanel.Controls.Add(Me.GroupTitleLabel)
        Me.PreviewPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPicture.Location = New System.Drawing.Point(626, 8)
        Me.PreviewPicture.Size = New System.Drawing.Size(28, 28)
        Me.PreviewPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PreviewPicture.Name = "PreviewPicture"
        Me.PreviewPicture.TabIndex = 3
        Me.ContentPanel.Controls.Add(Me.PreviewPicture)
        Me.PreviewPicture2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPicture2.Location = New System.Drawing.Point(662, 8)
        Me.PreviewPicture2.Size = New System.Drawing.Size(28, 28)
        Me.PreviewPicture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PreviewPicture2.Name = "PreviewPicture2"
        Me.PreviewPicture2.TabIndex = 4
        Me.ContentPanel.Controls.Add(Me.PreviewPicture2)
        Gruppen.Dock = System.Windows.Forms.DockStyle.Fill
        Gruppen.AutoScroll = True
        'PeriodGroup
        Me.PeriodGroup.Size = New System.Drawing.Size(330, 78)
        Me.PeriodGroup.Text = "Period"
        Me.PeriodGroup.Name = "PeriodGroup"
        Me.PeriodGroup.TabIndex = 5
        Me.PeriodLabel.Location = New System.Drawing.Point(34, 20)
        Me.PeriodLabel.Size = New System.Drawing.Size(150, 18)
        Me.PeriodLabel.Text = "Period"
        Me.PeriodLabel.Name = "PeriodLabel"
        Me.PeriodLabel.TabIndex = 6
        Me.PeriodGroup.Controls.Add(Me.PeriodLabel)
        Me.PeriodSelector.Location = New System.Drawing.Point(190, 16)
        Me.PeriodSelector.Size = New System.Drawing.Size(130, 23)
        Me.PeriodSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PeriodSelector.Name = "PeriodSelector"
        Me.PeriodSelector.TabIndex = 7
        Me.PeriodGroup.Controls.Add(Me.PeriodSelector)
        Gruppen.Controls.Add(Me.PeriodGroup)
        'ReminderGroup
        Me.ReminderGroup.Size = New System.Drawing.Size(330, 78)
        Me.ReminderGroup.Text = "Reminder"
        Me.ReminderGroup.Name = "ReminderGroup"
        Me.ReminderGroup.TabIndex = 8
        Me.ReminderOptionOne.Location = New System.Drawing.Point(10, 48)
        Me.ReminderOptionOne.Size = New System.Drawing.Size(76, 22)
        Me.ReminderOptionOne.Text = "OptionOne"
        Me.ReminderOptionOne.Name = "ReminderOptionOne"
        Me.ReminderOptionOne.TabIndex = 9
        Me.ReminderGroup.Controls.Add(Me.ReminderOptionOne)
        Me.ReminderOptionTwo.Location = New System.Drawing.Point(88, 48)
        Me.ReminderOptionTwo.Size = New System.Drawing.Size(76, 22)
        Me.ReminderOptionTwo.Text = "OptionTwo"
        Me.ReminderOptionTwo.Name = "ReminderOptionTwo"
        Me.ReminderOptionTwo.TabIndex = 10
        Me.ReminderGroup.Controls.Add(Me.ReminderOptionTwo)
        Me.ReminderEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.ReminderEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.ReminderEnabledBox.Name = "ReminderEnabledBox"
        Me.ReminderEnabledBox.TabIndex = 11
        Me.ReminderGroup.Controls.Add(Me.ReminderEnabledBox)
        Me.ReminderLabel.Location = New System.Drawing.Point(34, 20)
        Me.ReminderLabel.Size = New System.Drawing.Size(150, 18)
        Me.ReminderLabel.Text = "Reminder"
        Me.ReminderLabel.Name = "ReminderLabel"
        Me.ReminderLabel.TabIndex = 12
        Me.ReminderGroup.Controls.Add(Me.ReminderLabel)
        Me.ReminderUnitSelector.Location = New System.Drawing.Point(190, 16)
        Me.ReminderUnitSelector.Size = New System.Drawing.Size(130, 23)
        Me.ReminderUnitSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReminderUnitSelector.Name = "ReminderUnitSelector"
        Me.ReminderUnitSelector.TabIndex = 13
        Me.ReminderGroup.Controls.Add(Me.ReminderUnitSelector)
        Gruppen.Controls.Add(Me.ReminderGroup)
        'DisplayGroup
        Me.DisplayGroup.Size = New System.Drawing.Size(330, 78)
        Me.DisplayGroup.Text = "Display"
        Me.DisplayGroup.Name = "DisplayGroup"
        Me.DisplayGroup.TabIndex = 14
        Me.DisplayOptionOne.Location = New System.Drawing.Point(10, 48)
        Me.DisplayOptionOne.Size = New System.Drawing.Size(76, 22)
        Me.DisplayOptionOne.Text = "OptionOne"
        Me.DisplayOptionOne.Name = "DisplayOptionOne"
        Me.DisplayOptionOne.TabIndex = 15
        Me.DisplayGroup.Controls.Add(Me.DisplayOptionOne)
        Me.DisplayOptionTwo.Location = New System.Drawing.Point(88, 48)
        Me.DisplayOptionTwo.Size = New System.Drawing.Size(76, 22)
        Me.DisplayOptionTwo.Text = "OptionTwo"
        Me.DisplayOptionTwo.Name = "DisplayOptionTwo"
        Me.DisplayOptionTwo.TabIndex = 16
        Me.DisplayGroup.Controls.Add(Me.DisplayOptionTwo)
        Me.DisplayEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.DisplayEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.DisplayEnabledBox.Name = "DisplayEnabledBox"
        Me.DisplayEnabledBox.TabIndex = 17
        Me.DisplayGroup.Controls.Add(Me.DisplayEnabledBox)
        Me.DisplayLabel.Location = New System.Drawing.Point(34, 20)
        Me.DisplayLabel.Size = New System.Drawing.Size(150, 18)
        Me.DisplayLabel.Text = "Display"
        Me.DisplayLabel.Name = "DisplayLabel"
        Me.DisplayLabel.TabIndex = 18
        Me.DisplayGroup.Controls.Add(Me.DisplayLabel)
        Me.DisplayIntervalSelector.Location = New System.Drawing.Point(190, 16)
        Me.DisplayIntervalSelector.Size = New System.Drawing.Size(130, 23)
        Me.DisplayIntervalSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DisplayIntervalSelector.Name = "DisplayIntervalSelector"
        Me.DisplayIntervalSelector.TabIndex = 19
        Me.DisplayGroup.Controls.Add(Me.DisplayIntervalSelector)
        Gruppen.Controls.Add(Me.DisplayGroup)
        'SortGroup
        Me.SortGroup.Size = New System.Drawing.Size(330, 78)
        Me.SortGroup.Text = "Sort"
        Me.SortGroup.Name = "SortGroup"
        Me.SortGroup.TabIndex = 20
        Me.SortOptionOne.Location = New System.Drawing.Point(10, 48)
        Me.SortOptionOne.Size = New System.Drawing.Size(76, 22)
        Me.SortOptionOne.Text = "OptionOne"
        Me.SortOptionOne.Name = "SortOptionOne"
        Me.SortOptionOne.TabIndex = 21
        Me.SortGroup.Controls.Add(Me.SortOptionOne)
        Me.SortOptionTwo.Location = New System.Drawing.Point(88, 48)
        Me.SortOptionTwo.Size = New System.Drawing.Size(76, 22)
        Me.SortOptionTwo.Text = "OptionTwo"
        Me.SortOptionTwo.Name = "SortOptionTwo"
        Me.SortOptionTwo.TabIndex = 22
        Me.SortGroup.Controls.Add(Me.SortOptionTwo)
        Me.SortEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.SortEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.SortEnabledBox.Name = "SortEnabledBox"
        Me.SortEnabledBox.TabIndex = 23
        Me.SortGroup.Controls.Add(Me.SortEnabledBox)
        Me.SortLabel.Location = New System.Drawing.Point(34, 20)
        Me.SortLabel.Size = New System.Drawing.Size(150, 18)
        Me.SortLabel.Text = "Sort"
        Me.SortLabel.Name = "SortLabel"
        Me.SortLabel.TabIndex = 24
        Me.SortGroup.Controls.Add(Me.SortLabel)
        Me.SortOrderSelector.Location = New System.Drawing.Point(190, 16)
        Me.SortOrderSelector.Size = New System.Drawing.Size(130, 23)
        Me.SortOrderSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortOrderSelector.Name = "SortOrderSelector"
        Me.SortOrderSelector.TabIndex = 25
        Me.SortGroup.Controls.Add(Me.SortOrderSelector)
        Gruppen.Controls.Add(Me.SortGroup)
        'FilterGroup
        Me.FilterGroup.Size = New System.Drawing.Size(330, 78)
        Me.FilterGroup.Text = "Filter"
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.TabIndex = 26
        Me.FilterOptionOne.Location = New System.Drawing.Point(10, 48)
        Me.FilterOptionOne.Size = New System.Drawing.Size(76, 22)
        Me.FilterOptionOne.Text = "OptionOne"
        Me.FilterOptionOne.Name = "FilterOptionOne"
        Me.FilterOptionOne.TabIndex = 27
        Me.FilterGroup.Controls.Add(Me.FilterOptionOne)
        Me.FilterOptionTwo.Location = New System.Drawing.Point(88, 48)
        Me.FilterOptionTwo.Size = New System.Drawing.Size(76, 22)
        Me.FilterOptionTwo.Text = "OptionTwo"
        Me.FilterOptionTwo.Name = "FilterOptionTwo"
        Me.FilterOptionTwo.TabIndex = 28
        Me.FilterGroup.Controls.Add(Me.FilterOptionTwo)
        Me.FilterEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.FilterEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.FilterEnabledBox.Name = "FilterEnabledBox"
        Me.FilterEnabledBox.TabIndex = 29
        Me.FilterGroup.Controls.Add(Me.FilterEnabledBox)
        Me.FilterLabel.Location = New System.Drawing.Point(34, 20)
        Me.FilterLabel.Size = New System.Drawing.Size(150, 18)
        Me.FilterLabel.Text = "Filter"
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.TabIndex = 30
        Me.FilterGroup.Controls.Add(Me.FilterLabel)
        Me.FilterScopeSelector.Location = New System.Drawing.Point(190, 16)
        Me.FilterScopeSelector.Size = New System.Drawing.Size(130, 23)
        Me.FilterScopeSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterScopeSelector.Name = "FilterScopeSelector"
        Me.FilterScopeSelector.TabIndex = 31
        Me.FilterGroup.Controls.Add(Me.FilterScopeSelector)
        Gruppen.Controls.Add(Me.FilterGroup)
        'NotifyGroup
        Me.NotifyGroup.Size = New System.Drawing.Size(330, 78)
        Me.NotifyGroup.Text = "Notify"
        Me.NotifyGroup.Name = "NotifyGroup"
        Me.NotifyGroup.TabIndex = 32
        Me.NotifyEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.NotifyEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.NotifyEnabledBox.Name = "NotifyEnabledBox"
        Me.NotifyEnabledBox.TabIndex = 33
        Me.NotifyGroup.Controls.Add(Me.NotifyEnabledBox)
        Me.NotifyLabel.Location = New System.Drawing.Point(34, 20)
        Me.NotifyLabel.Size = New System.Drawing.Size(150, 18)
        Me.NotifyLabel.Text = "Notify"
        Me.NotifyLabel.Name = "NotifyLabel"
        Me.NotifyLabel.TabIndex = 34
        Me.NotifyGroup.Controls.Add(Me.NotifyLabel)
        Me.NotifyChannelSelector.Location = New System.Drawing.Point(190, 16)
        Me.NotifyChannelSelector.Size = New System.Drawing.Size(130, 23)
        Me.NotifyChannelSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NotifyChannelSelector.Name = "NotifyChannelSelector"
        Me.NotifyChannelSelector.TabIndex = 35
        Me.NotifyGroup.Controls.Add(Me.NotifyChannelSelector)
        Gruppen.Controls.Add(Me.NotifyGroup)
        'ArchiveGroup
        Me.ArchiveGroup.Size = New System.Drawing.Size(330, 78)
        Me.ArchiveGroup.Text = "Archive"
        Me.ArchiveGroup.Name = "ArchiveGroup"
        Me.ArchiveGroup.TabIndex = 36
        Me.ArchiveEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.ArchiveEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.ArchiveEnabledBox.Name = "ArchiveEnabledBox"
        Me.ArchiveEnabledBox.TabIndex = 37
        Me.ArchiveGroup.Controls.Add(Me.ArchiveEnabledBox)
        Me.ArchiveLabel.Location = New System.Drawing.Point(34, 20)
        Me.ArchiveLabel.Size = New System.Drawing.Size(150, 18)
        Me.ArchiveLabel.Text = "Archive"
        Me.ArchiveLabel.Name = "ArchiveLabel"
        Me.ArchiveLabel.TabIndex = 38
        Me.ArchiveGroup.Controls.Add(Me.ArchiveLabel)
        Me.ArchiveIntervalSelector.Location = New System.Drawing.Point(190, 16)
        Me.ArchiveIntervalSelector.Size = New System.Drawing.Size(130, 23)
        Me.ArchiveIntervalSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ArchiveIntervalSelector.Name = "ArchiveIntervalSelector"
        Me.ArchiveIntervalSelector.TabIndex = 39
        Me.ArchiveGroup.Controls.Add(Me.ArchiveIntervalSelector)
        Gruppen.Controls.Add(Me.ArchiveGroup)
        'ExportGroup
        Me.ExportGroup.Size = New System.Drawing.Size(330, 78)
        Me.ExportGroup.Text = "Export"
        Me.ExportGroup.Name = "ExportGroup"
        Me.ExportGroup.TabIndex = 40
        Me.ExportOptionOne.Location = New System.Drawing.Point(10, 48)
        Me.ExportOptionOne.Size = New System.Drawing.Size(76, 22)
        Me.ExportOptionOne.Text = "OptionOne"
        Me.ExportOptionOne.Name = "ExportOptionOne"
        Me.ExportOptionOne.TabIndex = 41
        Me.ExportGroup.Controls.Add(Me.ExportOptionOne)
        Me.ExportOptionTwo.Location = New System.Drawing.Point(88, 48)
        Me.ExportOptionTwo.Size = New System.Drawing.Size(76, 22)
        Me.ExportOptionTwo.Text = "OptionTwo"
        Me.ExportOptionTwo.Name = "ExportOptionTwo"
        Me.ExportOptionTwo.TabIndex = 42
        Me.ExportGroup.Controls.Add(Me.ExportOptionTwo)
        Me.ExportEnabledBox.Location = New System.Drawing.Point(10, 18)
        Me.ExportEnabledBox.Size = New System.Drawing.Size(20, 20)
        Me.ExportEnabledBox.Name = "ExportEnabledBox"
        Me.ExportEnabledBox.TabIndex = 43
        Me.ExportGroup.Controls.Add(Me.ExportEnabledBox)
        Me.ExportLabel.Location = New System.Drawing.Point(34, 20)
        Me.ExportLabel.Size = New System.Drawing.Size(150, 18)
        Me.ExportLabel.Text = "Export"
        Me.ExportLabel.Name = "ExportLabel"
        Me.ExportLabel.TabIndex = 44
        Me.ExportGroup.Controls.Add(Me.ExportLabel)
        Gruppen.Controls.Add(Me.ExportGroup)
        'CategoryGroup
        Me.CategoryGroup.Size = New System.Drawing.Size(330, 78)
        Me.CategoryGroup.Text = "Category"
        Me.CategoryGroup.Name = "CategoryGroup"
        Me.CategoryGroup.TabIndex = 45
        Me.CategoryCombo.Location = New System.Drawing.Point(190, 16)
        Me.CategoryCombo.Size = New System.Drawing.Size(130, 23)
        Me.CategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryCombo.Name = "CategoryCombo"
        Me.CategoryCombo.TabIndex = 46
        Me.CategoryGroup.Controls.Add(Me.CategoryCombo)
        Me.CategoryAllRadio.Location = New System.Drawing.Point(10, 48)
        Me.CategoryAllRadio.Size = New System.Drawing.Size(76, 22)
        Me.CategoryAllRadio.Text = "All"
        Me.CategoryAllRadio.Name = "CategoryAllRadio"
        Me.CategoryAllRadio.TabIndex = 47
        Me.CategoryGroup.Controls.Add(Me.CategoryAllRadio)
        Me.CategoryNoneRadio.Location = New System.Drawing.Point(88, 48)
        Me.CategoryNoneRadio.Size = New System.Drawing.Size(76, 22)
        Me.CategoryNoneRadio.Text = "None"
        Me.CategoryNoneRadio.Name = "CategoryNoneRadio"
        Me.CategoryNoneRadio.TabIndex = 48
        Me.CategoryGroup.Controls.Add(Me.CategoryNoneRadio)
        Me.CategoryEnabledCheck.Location = New System.Drawing.Point(10, 18)
        Me.CategoryEnabledCheck.Size = New System.Drawing.Size(20, 20)
        Me.CategoryEnabledCheck.Name = "CategoryEnabledCheck"
        Me.CategoryEnabledCheck.TabIndex = 49
        Me.CategoryGroup.Controls.Add(Me.CategoryEnabledCheck)
        Me.CategoryLabel.Location = New System.Drawing.Point(34, 20)
        Me.CategoryLabel.Size = New System.Drawing.Size(150, 18)
        Me.CategoryLabel.Text = "Category"
        Me.CategoryLabel.Name = "CategoryLabel"
        Me.CategoryLabel.TabIndex = 50
        Me.CategoryGroup.Controls.Add(Me.CategoryLabel)
        Gruppen.Controls.Add(Me.CategoryGroup)
        'ReminderGroup2
        Me.ReminderGroup2.Size = New System.Drawing.Size(330, 78)
        Me.ReminderGroup2.Text = "Reminder"
        Me.ReminderGroup2.Name = "ReminderGroup2"
        Me.ReminderGroup2.TabIndex = 51
        Me.ReminderCombo.Location = New System.Drawing.Point(190, 16)
        Me.ReminderCombo.Size = New System.Drawing.Size(130, 23)
        Me.ReminderCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReminderCombo.Name = "ReminderCombo"
        Me.ReminderCombo.TabIndex = 52
        Me.ReminderGroup2.Controls.Add(Me.ReminderCombo)
        Me.ReminderOnceRadio.Location = New System.Drawing.Point(10, 48)
        Me.ReminderOnceRadio.Size = New System.Drawing.Size(76, 22)
        Me.ReminderOnceRadio.Text = "Once"
        Me.ReminderOnceRadio.Name = "ReminderOnceRadio"
        Me.ReminderOnceRadio.TabIndex = 53
        Me.ReminderGroup2.Controls.Add(Me.ReminderOnceRadio)
        Me.ReminderDailyRadio.Location = New System.Drawing.Point(88, 48)
        Me.ReminderDailyRadio.Size = New System.Drawing.Size(76, 22)
        Me.ReminderDailyRadio.Text = "Daily"
        Me.ReminderDailyRadio.Name = "ReminderDailyRadio"
        Me.ReminderDailyRadio.TabIndex = 54
        Me.ReminderGroup2.Controls.Add(Me.ReminderDailyRadio)
        Me.ReminderEnabledCheck.Location = New System.Drawing.Point(10, 18)
        Me.ReminderEnabledCheck.Size = New System.Drawing.Size(20, 20)
        Me.ReminderEnabledCheck.Name = "ReminderEnabledCheck"
        Me.ReminderEnabledCheck.TabIndex = 55
        Me.ReminderGroup2.Controls.Add(Me.ReminderEnabledCheck)
        Me.ReminderLabel2.Location = New System.Drawing.Point(34, 20)
        Me.ReminderLabel2.Size = New System.Drawing.Size(150, 18)
        Me.ReminderLabel2.Text = "Reminder"
        Me.ReminderLabel2.Name = "ReminderLabel2"
        Me.ReminderLabel2.TabIndex = 56
        Me.ReminderGroup2.Controls.Add(Me.ReminderLabel2)
        Gruppen.Controls.Add(Me.ReminderGroup2)
        'SortGroup2
        Me.SortGroup2.Size = New System.Drawing.Size(330, 78)
        Me.SortGroup2.Text = "Sort"
        Me.SortGroup2.Name = "SortGroup2"
        Me.SortGroup2.TabIndex = 57
        Me.SortCombo.Location = New System.Drawing.Point(190, 16)
        Me.SortCombo.Size = New System.Drawing.Size(130, 23)
        Me.SortCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortCombo.Name = "SortCombo"
        Me.SortCombo.TabIndex = 58
        Me.SortGroup2.Controls.Add(Me.SortCombo)
        Me.SortAscRadio.Location = New System.Drawing.Point(10, 48)
        Me.SortAscRadio.Size = New System.Drawing.Size(76, 22)
        Me.SortAscRadio.Text = "Asc"
        Me.SortAscRadio.Name = "SortAscRadio"
        Me.SortAscRadio.TabIndex = 59
        Me.SortGroup2.Controls.Add(Me.SortAscRadio)
        Me.SortDescRadio.Location = New System.Drawing.Point(88, 48)
        Me.SortDescRadio.Size = New System.Drawing.Size(76, 22)
        Me.SortDescRadio.Text = "Desc"
        Me.SortDescRadio.Name = "SortDescRadio"
        Me.SortDescRadio.TabIndex = 60
        Me.SortGroup2.Controls.Add(Me.SortDescRadio)
        Me.SortEnabledCheck.Location = New System.Drawing.Point(10, 18)
        Me.SortEnabledCheck.Size = New System.Drawing.Size(20, 20)
        Me.SortEnabledCheck.Name = "SortEnabledCheck"
        Me.SortEnabledCheck.TabIndex = 61
        Me.SortGroup2.Controls.Add(Me.SortEnabledCheck)
        Me.SortLabel2.Location = New System.Drawing.Point(34, 20)
        Me.SortLabel2.Size = New System.Drawing.Size(150, 18)
        Me.SortLabel2.Text = "Sort"
        Me.SortLabel2.Name = "SortLabel2"
        Me.SortLabel2.TabIndex = 62
        Me.SortGroup2.Controls.Add(Me.SortLabel2)
        Gruppen.Controls.Add(Me.SortGroup2)
        'ExportGroup2
        Me.ExportGroup2.Size = New System.Drawing.Size(330, 78)
        Me.ExportGroup2.Text = "Export"
        Me.ExportGroup2.Name = "ExportGroup2"
        Me.ExportGroup2.TabIndex = 63
        Me.ExportCombo.Location = New System.Drawing.Point(190, 16)
        Me.ExportCombo.Size = New System.Drawing.Size(130, 23)
        Me.ExportCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExportCombo.Name = "ExportCombo"
        Me.ExportCombo.TabIndex = 64
        Me.ExportGroup2.Controls.Add(Me.ExportCombo)
        Me.ExportCsvRadio.Location = New System.Drawing.Point(10, 48)
        Me.ExportCsvRadio.Size = New System.Drawing.Size(76, 22)
        Me.ExportCsvRadio.Text = "Csv"
        Me.ExportCsvRadio.Name = "ExportCsvRadio"
        Me.ExportCsvRadio.TabIndex = 65
        Me.ExportGroup2.Controls.Add(Me.ExportCsvRadio)
        Me.ExportPdfRadio.Location = New System.Drawing.Point(88, 48)
        Me.ExportPdfRadio.Size = New System.Drawing.Size(76, 22)
        Me.ExportPdfRadio.Text = "Pdf"
        Me.ExportPdfRadio.Name = "ExportPdfRadio"
        Me.ExportPdfRadio.TabIndex = 66
        Me.ExportGroup2.Controls.Add(Me.ExportPdfRadio)
        Me.ExportEnabledCheck.Location = New System.Drawing.Point(10, 18)
        Me.ExportEnabledCheck.Size = New System.Drawing.Size(20, 20)
        Me.ExportEnabledCheck.Name = "ExportEnabledCheck"
        Me.ExportEnabledCheck.TabIndex = 67
        Me.ExportGroup2.Controls.Add(Me.ExportEnabledCheck)
        Me.ExportLabel2.Location = New System.Drawing.Point(34, 20)
        Me.ExportLabel2.Size = New System.Drawing.Size(150, 18)
        Me.ExportLabel2.Text = "Export"
        Me.ExportLabel2.Name = "ExportLabel2"
        Me.ExportLabel2.TabIndex = 68
        Me.ExportGroup2.Controls.Add(Me.ExportLabel2)
        Gruppen.Controls.Add(Me.ExportGroup2)
        'FilterGroup2
        Me.FilterGroup2.Size = New System.Drawing.Size(330, 78)
        Me.FilterGroup2.Text = "Filter"
        Me.FilterGroup2.Name = "FilterGroup2"
        Me.FilterGroup2.TabIndex = 69
        Me.FilterCombo.Location = New System.Drawing.Point(190, 16)
        Me.FilterCombo.Size = New System.Drawing.Size(130, 23)
        Me.FilterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterCombo.Name = "FilterCombo"
        Me.FilterCombo.TabIndex = 70
        Me.FilterGroup2.Controls.Add(Me.FilterCombo)
        Me.FilterTodayRadio.Location = New System.Drawing.Point(10, 48)
        Me.FilterTodayRadio.Size = New System.Drawing.Size(76, 22)
        Me.FilterTodayRadio.Text = "Today"
        Me.FilterTodayRadio.Name = "FilterTodayRadio"
        Me.FilterTodayRadio.TabIndex = 71
        Me.FilterGroup2.Controls.Add(Me.FilterTodayRadio)
        Me.FilterWeekRadio.Location = New System.Drawing.Point(88, 48)
        Me.FilterWeekRadio.Size = New System.Drawing.Size(76, 22)
        Me.FilterWeekRadio.Text = "Week"
        Me.FilterWeekRadio.Name = "FilterWeekRadio"
        Me.FilterWeekRadio.TabIndex = 72
        Me.FilterGroup2.Controls.Add(Me.FilterWeekRadio)
        Me.FilterEnabledCheck.Location = New System.Drawing.Point(10, 18)
        Me.FilterEnabledCheck.Size = New System.Drawing.Size(20, 20)
        Me.FilterEnabledCheck.Name = "FilterEnabledCheck"
        Me.FilterEnabledCheck.TabIndex = 73
        Me.FilterGroup2.Controls.Add(Me.FilterEnabledCheck)
        Me.FilterLabel2.Location = New System.Drawing.Point(34, 20)
        Me.FilterLabel2.Size = New System.Drawing.Size(150, 18)
        Me.FilterLabel2.Text = "Filter"
        Me.FilterLabel2.Name = "FilterLabel2"
        Me.FilterLabel2.TabIndex = 74
        Me.FilterGroup2.Controls.Add(Me.FilterLabel2)
        Gruppen.Controls.Add(Me.FilterGroup2)
        'OptionsGroupA
        Me.OptionsGroupA.Size = New System.Drawing.Size(330, 78)
        Me.OptionsGroupA.Text = "Printer"
        Me.OptionsGroupA.Name = "OptionsGroupA"
        Me.OptionsGroupA.TabIndex = 75
        Me.PrinterCombo.Location = New System.Drawing.Point(190, 16)
        Me.PrinterCombo.Size = New System.Drawing.Size(130, 23)
        Me.PrinterCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterCombo.Name = "PrinterCombo"
        Me.PrinterCombo.TabIndex = 76
        Me.OptionsGroupA.Controls.Add(Me.PrinterCombo)
        Me.PrinterDefaultRadio.Location = New System.Drawing.Point(10, 48)
        Me.PrinterDefaultRadio.Size = New System.Drawing.Size(76, 22)
        Me.PrinterDefaultRadio.Text = "Default"
        Me.PrinterDefaultRadio.Name = "PrinterDefaultRadio"
        Me.PrinterDefaultRadio.TabIndex = 77
        Me.OptionsGroupA.Controls.Add(Me.PrinterDefaultRadio)
        Me.PrinterOtherRadio.Location = New System.Drawing.Point(88, 48)
        Me.PrinterOtherRadio.Size = New System.Drawing.Size(76, 22)
        Me.PrinterOtherRadio.Text = "Other"
        Me.PrinterOtherRadio.Name = "PrinterOtherRadio"
        Me.PrinterOtherRadio.TabIndex = 78
        Me.OptionsGroupA.Controls.Add(Me.PrinterOtherRadio)
        Gruppen.Controls.Add(Me.OptionsGroupA)
        'OptionsGroupB
        Me.OptionsGroupB.Size = New System.Drawing.Size(330, 78)
        Me.OptionsGroupB.Text = "Preview"
        Me.OptionsGroupB.Name = "OptionsGroupB"
        Me.OptionsGroupB.TabIndex = 79
        Me.PreviewOnRadio.Location = New System.Drawing.Point(10, 48)
        Me.PreviewOnRadio.Size = New System.Drawing.Size(76, 22)
        Me.PreviewOnRadio.Text = "On"
        Me.PreviewOnRadio.Name = "PreviewOnRadio"
        Me.PreviewOnRadio.TabIndex = 80
        Me.OptionsGroupB.Controls.Add(Me.PreviewOnRadio)
        Me.PreviewOffRadio.Location = New System.Drawing.Point(88, 48)
        Me.PreviewOffRadio.Size = New System.Drawing.Size(76, 22)
        Me.PreviewOffRadio.Text = "Off"
        Me.PreviewOffRadio.Name = "PreviewOffRadio"
        Me.PreviewOffRadio.TabIndex = 81
        Me.OptionsGroupB.Controls.Add(Me.PreviewOffRadio)
        Me.PreviewLabel.Location = New System.Drawing.Point(34, 20)
        Me.PreviewLabel.Size = New System.Drawing.Size(150, 18)
        Me.PreviewLabel.Text = "Preview"
        Me.PreviewLabel.Name = "PreviewLabel"
        Me.PreviewLabel.TabIndex = 82
        Me.OptionsGroupB.Controls.Add(Me.PreviewLabel)
        Gruppen.Controls.Add(Me.OptionsGroupB)
        'OptionsGroupC
        Me.OptionsGroupC.Size = New System.Drawing.Size(330, 78)
        Me.OptionsGroupC.Text = "Handover"
        Me.OptionsGroupC.Name = "OptionsGroupC"
        Me.OptionsGroupC.TabIndex = 83
        Me.HandoverCheckBox.Location = New System.Drawing.Point(10, 18)
        Me.HandoverCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.HandoverCheckBox.Name = "HandoverCheckBox"
        Me.HandoverCheckBox.TabIndex = 84
        Me.OptionsGroupC.Controls.Add(Me.HandoverCheckBox)
        Me.HandoverLabel.Location = New System.Drawing.Point(34, 20)
        Me.HandoverLabel.Size = New System.Drawing.Size(150, 18)
        Me.HandoverLabel.Text = "Handover"
        Me.HandoverLabel.Name = "HandoverLabel"
        Me.HandoverLabel.TabIndex = 85
        Me.OptionsGroupC.Controls.Add(Me.HandoverLabel)
        Me.HandoverComboBox.Location = New System.Drawing.Point(190, 16)
        Me.HandoverComboBox.Size = New System.Drawing.Size(130, 23)
        Me.HandoverComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HandoverComboBox.Name = "HandoverComboBox"
        Me.HandoverComboBox.TabIndex = 86
        Me.OptionsGroupC.Controls.Add(Me.HandoverComboBox)
        Gruppen.Controls.Add(Me.OptionsGroupC)
        'OptionsGroupD
        Me.OptionsGroupD.Size = New System.Drawing.Size(330, 78)
        Me.OptionsGroupD.Text = "Ams"
        Me.OptionsGroupD.Name = "OptionsGroupD"
        Me.OptionsGroupD.TabIndex = 87
        Me.AmsCheckBox.Location = New System.Drawing.Point(10, 18)
        Me.AmsCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.AmsCheckBox.Name = "AmsCheckBox"
        Me.AmsCheckBox.TabIndex = 88
        Me.OptionsGroupD.Controls.Add(Me.AmsCheckBox)
        Me.AmsLabel.Location = New System.Drawing.Point(34, 20)
        Me.AmsLabel.Size = New System.Drawing.Size(150, 18)
        Me.AmsLabel.Text = "Ams"
        Me.AmsLabel.Name = "AmsLabel"
        Me.AmsLabel.TabIndex = 89
        Me.OptionsGroupD.Controls.Add(Me.AmsLabel)
        Me.AmsComboBox.Location = New System.Drawing.Point(190, 16)
        Me.AmsComboBox.Size = New System.Drawing.Size(130, 23)
        Me.AmsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AmsComboBox.Name = "AmsComboBox"
        Me.AmsComboBox.TabIndex = 90
        Me.OptionsGroupD.Controls.Add(Me.AmsComboBox)
        Me.AmsRadioFirst.Location = New System.Drawing.Point(10, 48)
        Me.AmsRadioFirst.Size = New System.Drawing.Size(76, 22)
        Me.AmsRadioFirst.Text = "AmsRadioFirst"
        Me.AmsRadioFirst.Name = "AmsRadioFirst"
        Me.AmsRadioFirst.TabIndex = 91
        Me.OptionsGroupD.Controls.Add(Me.AmsRadioFirst)
        Me.AmsRadioSecond.Location = New System.Drawing.Point(88, 48)
        Me.AmsRadioSecond.Size = New System.Drawing.Size(76, 22)
        Me.AmsRadioSecond.Text = "AmsRadioSecond"
        Me.AmsRadioSecond.Name = "AmsRadioSecond"
        Me.AmsRadioSecond.TabIndex = 92
        Me.OptionsGroupD.Controls.Add(Me.AmsRadioSecond)
        Gruppen.Controls.Add(Me.OptionsGroupD)
        'ItemGroup
        Me.ItemGroup.Size = New System.Drawing.Size(330, 78)
        Me.ItemGroup.Text = "Item"
        Me.ItemGroup.Name = "ItemGroup"
        Me.ItemGroup.TabIndex = 93
        Gruppen.Controls.Add(Me.ItemGroup)
        'DocumentGroup
        Me.DocumentGroup.Size = New System.Drawing.Size(330, 78)
        Me.DocumentGroup.Text = "Document"
        Me.DocumentGroup.Name = "DocumentGroup"
        Me.DocumentGroup.TabIndex = 94
        Me.DocumentCheckBox.Location = New System.Drawing.Point(10, 18)
        Me.DocumentCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.DocumentCheckBox.Name = "DocumentCheckBox"
        Me.DocumentCheckBox.TabIndex = 95
        Me.DocumentGroup.Controls.Add(Me.DocumentCheckBox)
        Me.DocumentLabel.Location = New System.Drawing.Point(34, 20)
        Me.DocumentLabel.Size = New System.Drawing.Size(150, 18)
        Me.DocumentLabel.Text = "Document"
        Me.DocumentLabel.Name = "DocumentLabel"
        Me.DocumentLabel.TabIndex = 96
        Me.DocumentGroup.Controls.Add(Me.DocumentLabel)
        Me.DocumentComboBox.Location = New System.Drawing.Point(190, 16)
        Me.DocumentComboBox.Size = New System.Drawing.Size(130, 23)
        Me.DocumentComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DocumentComboBox.Name = "DocumentComboBox"
        Me.DocumentComboBox.TabIndex = 97
        Me.DocumentGroup.Controls.Add(Me.DocumentComboBox)
        Gruppen.Controls.Add(Me.DocumentGroup)
        'Class20Group
        Me.Class20Group.Size = New System.Drawing.Size(330, 78)
        Me.Class20Group.Text = "Class20"
        Me.Class20Group.Name = "Class20Group"
        Me.Class20Group.TabIndex = 98
        Me.Class20RadioFirst.Location = New System.Drawing.Point(10, 48)
        Me.Class20RadioFirst.Size = New System.Drawing.Size(76, 22)
        Me.Class20RadioFirst.Text = "Class20RadioFirst"
        Me.Class20RadioFirst.Name = "Class20RadioFirst"
        Me.Class20RadioFirst.TabIndex = 99
        Me.Class20Group.Controls.Add(Me.Class20RadioFirst)
        Me.Class20RadioSecond.Location = New System.Drawing.Point(88, 48)
        Me.Class20RadioSecond.Size = New System.Drawing.Size(76, 22)
        Me.Class20RadioSecond.Text = "Class20RadioSecond"
        Me.Class20RadioSecond.Name = "Class20RadioSecond"
        Me.Class20RadioSecond.TabIndex = 100
        Me.Class20Group.Controls.Add(Me.Class20RadioSecond)
        Me.Class20CheckBox.Location = New System.Drawing.Point(10, 18)
        Me.Class20CheckBox.Size = New System.Drawing.Size(20, 20)
        Me.Class20CheckBox.Name = "Class20CheckBox"
        Me.Class20CheckBox.TabIndex = 101
        Me.Class20Group.Controls.Add(Me.Class20CheckBox)
        Me.Class20Label.Location = New System.Drawing.Point(34, 20)
        Me.Class20Label.Size = New System.Drawing.Size(150, 18)
        Me.Class20Label.Text = "Class20"
        Me.Class20Label.Name = "Class20Label"
        Me.Class20Label.TabIndex = 102
        Me.Class20Group.Controls.Add(Me.Class20Label)
        Me.Class20ComboBox.Location = New System.Drawing.Point(190, 16)
        Me.Class20ComboBox.Size = New System.Drawing.Size(130, 23)
        Me.Class20ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Class20ComboBox.Name = "Class20ComboBox"
        Me.Class20ComboBox.TabIndex = 103
        Me.Class20Group.Controls.Add(Me.Class20ComboBox)
        Gruppen.Controls.Add(Me.Class20Group)
        'AbmGroup
        Me.AbmGroup.Size = New System.Drawing.Size(330, 78)
        Me.AbmGroup.Text = "Abm"
        Me.AbmGroup.Name = "AbmGroup"
        Me.AbmGroup.TabIndex = 104
        Me.AbmRadioFirst.Location = New System.Drawing.Point(10, 48)
        Me.AbmRadioFirst.Size = New System.Drawing.Size(76, 22)
        Me.AbmRadioFirst.Text = "AbmRadioFirst"
        Me.AbmRadioFirst.Name = "AbmRadioFirst"
        Me.AbmRadioFirst.TabIndex = 105
        Me.AbmGroup.Controls.Add(Me.AbmRadioFirst)
        Me.AbmRadioSecond.Location = New System.Drawing.Point(88, 48)
        Me.AbmRadioSecond.Size = New System.Drawing.Size(76, 22)
        Me.AbmRadioSecond.Text = "AbmRadioSecond"
        Me.AbmRadioSecond.Name = "AbmRadioSecond"
        Me.AbmRadioSecond.TabIndex = 106
        Me.AbmGroup.Controls.Add(Me.AbmRadioSecond)
        Me.PsaRadioFirst.Location = New System.Drawing.Point(166, 48)
        Me.PsaRadioFirst.Size = New System.Drawing.Size(76, 22)
        Me.PsaRadioFirst.Text = "PsaRadioFirst"
        Me.PsaRadioFirst.Name = "PsaRadioFirst"
        Me.PsaRadioFirst.TabIndex = 107
        Me.AbmGroup.Controls.Add(Me.PsaRadioFirst)
        Me.PsaRadioSecond.Location = New System.Drawing.Point(244, 48)
        Me.PsaRadioSecond.Size = New System.Drawing.Size(76, 22)
        Me.PsaRadioSecond.Text = "PsaRadioSecond"
        Me.PsaRadioSecond.Name = "PsaRadioSecond"
        Me.PsaRadioSecond.TabIndex = 108
        Me.AbmGroup.Controls.Add(Me.PsaRadioSecond)
        Gruppen.Controls.Add(Me.AbmGroup)
        Knoepfe.Dock = System.Windows.Forms.DockStyle.Bottom
        Knoepfe.Height = 40
        Me.FirstActionButton.Size = New System.Drawing.Size(110, 28)
        Me.FirstActionButton.Text = "alle"
        Me.FirstActionButton.UseVisualStyleBackColor = True
        Me.FirstActionButton.Name = "FirstActionButton"
        Me.FirstActionButton.TabIndex = 109
        Knoepfe.Controls.Add(Me.FirstActionButton)
        Me.SecondActionButton.Size = New System.Drawing.Size(110, 28)
        Me.SecondActionButton.Text = "umschalten"
        Me.SecondActionButton.UseVisualStyleBackColor = True
        Me.SecondActionButton.Name = "SecondActionButton"
        Me.SecondActionButton.TabIndex = 110
        Knoepfe.Controls.Add(Me.SecondActionButton)
        Me.OkCancelButtons.Size = New System.Drawing.Size(353, 32)
        Me.OkCancelButtons.Name = "OkCancelButtons"
        Me.OkCancelButtons.TabIndex = 111
        Knoepfe.Controls.Add(Me.OkCancelButtons)
        'frmTermineHeuteKonfig
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 600)
        Me.Controls.Add(Gruppen)
        Me.Controls.Add(Knoepfe)
        Me.Controls.Add(Me.ContentPanel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(560, 420)
        Me.Name = "frmTermineHeuteKonfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tagestermine einstellen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
