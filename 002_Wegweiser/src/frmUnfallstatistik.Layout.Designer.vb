Partial Class frmUnfallstatistik
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnfallstatistik))
        Me.IconImages = New System.Windows.Forms.ImageList(Me._components)
        Me.YearTextBox = New System.Windows.Forms.TextBox()
        Me.MonthTextBox = New System.Windows.Forms.TextBox()
        Me.YearLabel = New System.Windows.Forms.Label()
        Me.MonthLabel = New System.Windows.Forms.Label()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.CountTextBox = New System.Windows.Forms.TextBox()
        Me.RateTextBox = New System.Windows.Forms.TextBox()
        Me.TotalTextBox = New System.Windows.Forms.TextBox()
        Me.AverageTextBox = New System.Windows.Forms.TextBox()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.RateLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.AverageLabel = New System.Windows.Forms.Label()
        Me.MinimumLabel = New System.Windows.Forms.Label()
        Me.MaximumLabel = New System.Windows.Forms.Label()
        Me.TrendLabel = New System.Windows.Forms.Label()
        Me.ShareLabel = New System.Windows.Forms.Label()
        Me.ShareTextBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.RegionTextBox = New System.Windows.Forms.TextBox()
        Me.ItemMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.DistrictTextBox = New System.Windows.Forms.TextBox()
        Me.CityTextBox = New System.Windows.Forms.TextBox()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.DistrictLabel = New System.Windows.Forms.Label()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.StreetTextBox = New System.Windows.Forms.TextBox()
        Me.PostalCodeTextBox = New System.Windows.Forms.TextBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.CommandButton = New System.Windows.Forms.Button()
        Me.OptionCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReportDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.ImageButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.SearchLabel = New System.Windows.Forms.Label()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.SecondCheckBox = New System.Windows.Forms.CheckBox()
        Me.StreetLabel = New System.Windows.Forms.Label()
        Me.PostalCodeLabel = New System.Windows.Forms.Label()
        Me.ExportLabel = New System.Windows.Forms.Label()
        Me.PeriodComboBox = New System.Windows.Forms.ComboBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.BackgroundPanel = New System.Windows.Forms.Panel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.SpellChecker = New C1.Win.C1SpellChecker.C1SpellChecker(Me._components)
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.NoteLabel2 = New System.Windows.Forms.Label()
        Me.HintLabel2 = New System.Windows.Forms.Label()
        Me.ThumbnailPicture = New System.Windows.Forms.PictureBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.FilterGroupBox = New System.Windows.Forms.GroupBox()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.LeadingDate = New lorreVel.jvDatum()
        Me.FollowingDate = New lorreVel.jvDatum()
        Me.SingleDate = New lorreVel.jvDatum()
        Me.TitleLabel = New Wegweiser.TitleLabelControl()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.ButtonPanel = New Wegweiser.jvZweiButtons()
        Me.ItemMenu.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpellChecker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThumbnailPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'IconImages
        '
        ' The list's images and their keys come from the hidden string table, which is not here; nothing
        ' shows the list, so it stays empty.
        Me.IconImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'YearTextBox
        '
        Me.YearTextBox.Location = New System.Drawing.Point(96, 103)
        Me.YearTextBox.Name = ResourceStrings.LookupString(351479)
        Me.YearTextBox.Size = New System.Drawing.Size(178, 21)
        Me.YearTextBox.TabIndex = 7
        Me.HelpToolTip.SetToolTip(Me.YearTextBox, ResourceStrings.LookupString(156737))
        '
        'MonthTextBox
        '
        Me.MonthTextBox.Location = New System.Drawing.Point(96, 131)
        Me.MonthTextBox.Name = ResourceStrings.LookupString(351453)
        Me.MonthTextBox.Size = New System.Drawing.Size(178, 21)
        Me.MonthTextBox.TabIndex = 10
        Me.HelpToolTip.SetToolTip(Me.MonthTextBox, ResourceStrings.LookupString(481389))
        '
        'YearLabel
        '
        Me.YearLabel.AutoSize = True
        Me.YearLabel.BackColor = System.Drawing.Color.Transparent
        Me.YearLabel.Location = New System.Drawing.Point(16, 106)
        Me.YearLabel.Name = ResourceStrings.LookupString(15013)
        Me.YearLabel.Size = New System.Drawing.Size(68, 15)
        Me.YearLabel.TabIndex = 6
        Me.YearLabel.Text = ResourceStrings.LookupString(12576)
        '
        'MonthLabel
        '
        Me.MonthLabel.AutoSize = True
        Me.MonthLabel.BackColor = System.Drawing.Color.Transparent
        Me.MonthLabel.Location = New System.Drawing.Point(16, 134)
        Me.MonthLabel.Name = ResourceStrings.LookupString(13878)
        Me.MonthLabel.Size = New System.Drawing.Size(56, 15)
        Me.MonthLabel.TabIndex = 9
        Me.MonthLabel.Text = ResourceStrings.LookupString(12600)
        '
        'SearchButton
        '
        Me.SearchButton.BackColor = System.Drawing.SystemColors.Control
        Me.SearchButton.Location = New System.Drawing.Point(280, 102)
        Me.SearchButton.Name = ResourceStrings.LookupString(156721)
        Me.SearchButton.Size = New System.Drawing.Size(91, 25)
        Me.SearchButton.TabIndex = 8
        Me.SearchButton.Text = ResourceStrings.LookupString(481370)
        Me.HelpToolTip.SetToolTip(Me.SearchButton, ResourceStrings.LookupString(481356))
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'CountTextBox
        '
        Me.CountTextBox.Location = New System.Drawing.Point(96, 159)
        Me.CountTextBox.Name = ResourceStrings.LookupString(351344)
        Me.CountTextBox.Size = New System.Drawing.Size(275, 21)
        Me.CountTextBox.TabIndex = 12
        Me.HelpToolTip.SetToolTip(Me.CountTextBox, ResourceStrings.LookupString(276518))
        '
        'RateTextBox
        '
        Me.RateTextBox.Location = New System.Drawing.Point(474, 103)
        Me.RateTextBox.Name = ResourceStrings.LookupString(351671)
        Me.RateTextBox.Size = New System.Drawing.Size(112, 21)
        Me.RateTextBox.TabIndex = 14
        Me.HelpToolTip.SetToolTip(Me.RateTextBox, ResourceStrings.LookupString(481783))
        '
        'TotalTextBox
        '
        Me.TotalTextBox.Location = New System.Drawing.Point(623, 103)
        Me.TotalTextBox.Name = ResourceStrings.LookupString(351644)
        Me.TotalTextBox.Size = New System.Drawing.Size(122, 21)
        Me.TotalTextBox.TabIndex = 16
        Me.HelpToolTip.SetToolTip(Me.TotalTextBox, ResourceStrings.LookupString(481746))
        '
        'AverageTextBox
        '
        Me.AverageTextBox.Location = New System.Drawing.Point(474, 159)
        Me.AverageTextBox.Name = ResourceStrings.LookupString(351269)
        Me.AverageTextBox.Size = New System.Drawing.Size(112, 21)
        Me.AverageTextBox.TabIndex = 22
        Me.HelpToolTip.SetToolTip(Me.AverageTextBox, ResourceStrings.LookupString(481743))
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Location = New System.Drawing.Point(16, 162)
        Me.CountLabel.Name = ResourceStrings.LookupString(13586)
        Me.CountLabel.Size = New System.Drawing.Size(44, 15)
        Me.CountLabel.TabIndex = 11
        Me.CountLabel.Text = ResourceStrings.LookupString(266377)
        '
        'RateLabel
        '
        Me.RateLabel.AutoSize = True
        Me.RateLabel.BackColor = System.Drawing.Color.Transparent
        Me.RateLabel.Location = New System.Drawing.Point(391, 106)
        Me.RateLabel.Name = ResourceStrings.LookupString(8883)
        Me.RateLabel.Size = New System.Drawing.Size(29, 15)
        Me.RateLabel.TabIndex = 13
        Me.RateLabel.Text = ResourceStrings.LookupString(43063)
        '
        'TotalLabel
        '
        Me.TotalLabel.AutoSize = True
        Me.TotalLabel.BackColor = System.Drawing.Color.Transparent
        Me.TotalLabel.Location = New System.Drawing.Point(591, 106)
        Me.TotalLabel.Name = ResourceStrings.LookupString(13644)
        Me.TotalLabel.Size = New System.Drawing.Size(23, 15)
        Me.TotalLabel.TabIndex = 15
        Me.TotalLabel.Text = ResourceStrings.LookupString(59804)
        '
        'AverageLabel
        '
        Me.AverageLabel.AutoSize = True
        Me.AverageLabel.BackColor = System.Drawing.Color.Transparent
        Me.AverageLabel.Location = New System.Drawing.Point(391, 162)
        Me.AverageLabel.Name = ResourceStrings.LookupString(64293)
        Me.AverageLabel.Size = New System.Drawing.Size(69, 15)
        Me.AverageLabel.TabIndex = 21
        Me.AverageLabel.Text = ResourceStrings.LookupString(481583)
        '
        'MinimumLabel
        '
        Me.MinimumLabel.AutoSize = True
        Me.MinimumLabel.BackColor = System.Drawing.Color.Transparent
        Me.MinimumLabel.Location = New System.Drawing.Point(391, 126)
        Me.MinimumLabel.Name = ResourceStrings.LookupString(71503)
        Me.MinimumLabel.Size = New System.Drawing.Size(55, 30)
        Me.MinimumLabel.TabIndex = 17
        Me.MinimumLabel.Text = ResourceStrings.LookupString(481553)
        '
        'MaximumLabel
        '
        Me.MaximumLabel.AutoSize = True
        Me.MaximumLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaximumLabel.Location = New System.Drawing.Point(16, 230)
        Me.MaximumLabel.Name = ResourceStrings.LookupString(66514)
        Me.MaximumLabel.Size = New System.Drawing.Size(44, 15)
        Me.MaximumLabel.TabIndex = 28
        Me.MaximumLabel.Text = ResourceStrings.LookupString(2076)
        '
        'TrendLabel
        '
        Me.TrendLabel.AutoSize = True
        Me.TrendLabel.BackColor = System.Drawing.Color.Transparent
        Me.TrendLabel.Location = New System.Drawing.Point(16, 258)
        Me.TrendLabel.Name = ResourceStrings.LookupString(66304)
        Me.TrendLabel.Size = New System.Drawing.Size(59, 15)
        Me.TrendLabel.TabIndex = 31
        Me.TrendLabel.Text = ResourceStrings.LookupString(481537)
        '
        'ShareLabel
        '
        Me.ShareLabel.AutoSize = True
        Me.ShareLabel.BackColor = System.Drawing.Color.Transparent
        Me.ShareLabel.Location = New System.Drawing.Point(391, 344)
        Me.ShareLabel.Name = ResourceStrings.LookupString(65572)
        Me.ShareLabel.Size = New System.Drawing.Size(60, 15)
        Me.ShareLabel.TabIndex = 41
        Me.ShareLabel.Text = ResourceStrings.LookupString(481655)
        '
        'ShareTextBox
        '
        Me.ShareTextBox.Location = New System.Drawing.Point(467, 341)
        Me.ShareTextBox.Name = ResourceStrings.LookupString(481659)
        Me.ShareTextBox.Size = New System.Drawing.Size(278, 21)
        Me.SpellChecker.SetSpellChecking(Me.ShareTextBox, True)
        Me.ShareTextBox.TabIndex = 42
        Me.HelpToolTip.SetToolTip(Me.ShareTextBox, ResourceStrings.LookupString(481644))
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(16, 366)
        Me.NoteLabel.Name = ResourceStrings.LookupString(65982)
        Me.NoteLabel.Size = New System.Drawing.Size(105, 15)
        Me.NoteLabel.TabIndex = 43
        Me.NoteLabel.Text = ResourceStrings.LookupString(483000)
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Location = New System.Drawing.Point(16, 439)
        Me.HintLabel.Name = ResourceStrings.LookupString(161392)
        Me.HintLabel.Size = New System.Drawing.Size(116, 15)
        Me.HintLabel.TabIndex = 47
        Me.HintLabel.Text = ResourceStrings.LookupString(482967)
        '
        'RegionTextBox
        '
        Me.RegionTextBox.AcceptsReturn = True
        Me.RegionTextBox.ContextMenuStrip = Me.ItemMenu
        Me.RegionTextBox.Location = New System.Drawing.Point(16, 457)
        Me.RegionTextBox.Multiline = True
        Me.RegionTextBox.Name = ResourceStrings.LookupString(482951)
        Me.RegionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RegionTextBox.Size = New System.Drawing.Size(354, 50)
        Me.SpellChecker.SetSpellChecking(Me.RegionTextBox, True)
        Me.RegionTextBox.TabIndex = 48
        Me.HelpToolTip.SetToolTip(Me.RegionTextBox, ResourceStrings.LookupString(482953))
        '
        'ItemMenu
        '
        Me.ItemMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.MenuSeparatorOne, Me.MenuItemOne, Me.MenuItemTwo, Me.MenuItemThree, Me.MenuSeparatorTwo})
        Me.ItemMenu.Name = ResourceStrings.LookupString(13345)
        Me.ItemMenu.Size = New System.Drawing.Size(149, 104)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(103538)), System.Drawing.Image)
        Me.FileMenuItem.Name = ResourceStrings.LookupString(13313)
        Me.FileMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.FileMenuItem.Text = ResourceStrings.LookupString(13313)
        '
        'MenuSeparatorOne
        '
        Me.MenuSeparatorOne.Name = ResourceStrings.LookupString(103535)
        Me.MenuSeparatorOne.Size = New System.Drawing.Size(145, 6)
        '
        'MenuItemOne
        '
        Me.MenuItemOne.Image = CType(resources.GetObject(ResourceStrings.LookupString(103515)), System.Drawing.Image)
        Me.MenuItemOne.Name = ResourceStrings.LookupString(13405)
        Me.MenuItemOne.Size = New System.Drawing.Size(148, 22)
        Me.MenuItemOne.Text = ResourceStrings.LookupString(13405)
        '
        'MenuItemTwo
        '
        Me.MenuItemTwo.Image = CType(resources.GetObject(ResourceStrings.LookupString(103496)), System.Drawing.Image)
        Me.MenuItemTwo.Name = ResourceStrings.LookupString(13757)
        Me.MenuItemTwo.Size = New System.Drawing.Size(148, 22)
        Me.MenuItemTwo.Text = ResourceStrings.LookupString(13757)
        '
        'MenuItemThree
        '
        Me.MenuItemThree.Image = CType(resources.GetObject(ResourceStrings.LookupString(103865)), System.Drawing.Image)
        Me.MenuItemThree.Name = ResourceStrings.LookupString(13713)
        Me.MenuItemThree.Size = New System.Drawing.Size(148, 22)
        Me.MenuItemThree.Text = ResourceStrings.LookupString(13713)
        '
        'MenuSeparatorTwo
        '
        Me.MenuSeparatorTwo.Name = ResourceStrings.LookupString(103849)
        Me.MenuSeparatorTwo.Size = New System.Drawing.Size(145, 6)
        '
        'DistrictTextBox
        '
        Me.DistrictTextBox.AcceptsReturn = True
        Me.DistrictTextBox.ContextMenuStrip = Me.ItemMenu
        Me.DistrictTextBox.Location = New System.Drawing.Point(391, 385)
        Me.DistrictTextBox.Multiline = True
        Me.DistrictTextBox.Name = ResourceStrings.LookupString(483050)
        Me.DistrictTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DistrictTextBox.Size = New System.Drawing.Size(354, 50)
        Me.SpellChecker.SetSpellChecking(Me.DistrictTextBox, True)
        Me.DistrictTextBox.TabIndex = 46
        Me.HelpToolTip.SetToolTip(Me.DistrictTextBox, ResourceStrings.LookupString(483037))
        '
        'CityTextBox
        '
        Me.CityTextBox.AcceptsReturn = True
        Me.CityTextBox.ContextMenuStrip = Me.ItemMenu
        Me.CityTextBox.Location = New System.Drawing.Point(391, 457)
        Me.CityTextBox.Multiline = True
        Me.CityTextBox.Name = ResourceStrings.LookupString(483021)
        Me.CityTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CityTextBox.Size = New System.Drawing.Size(354, 50)
        Me.SpellChecker.SetSpellChecking(Me.CityTextBox, True)
        Me.CityTextBox.TabIndex = 50
        Me.HelpToolTip.SetToolTip(Me.CityTextBox, ResourceStrings.LookupString(482866))
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.BackColor = System.Drawing.Color.Transparent
        Me.CityLabel.Location = New System.Drawing.Point(391, 366)
        Me.CityLabel.Name = ResourceStrings.LookupString(161400)
        Me.CityLabel.Size = New System.Drawing.Size(108, 15)
        Me.CityLabel.TabIndex = 45
        Me.CityLabel.Text = ResourceStrings.LookupString(482852)
        '
        'DistrictLabel
        '
        Me.DistrictLabel.AutoSize = True
        Me.DistrictLabel.BackColor = System.Drawing.Color.Transparent
        Me.DistrictLabel.Location = New System.Drawing.Point(16, 294)
        Me.DistrictLabel.Name = ResourceStrings.LookupString(65690)
        Me.DistrictLabel.Size = New System.Drawing.Size(101, 15)
        Me.DistrictLabel.TabIndex = 37
        Me.DistrictLabel.Text = ResourceStrings.LookupString(482832)
        '
        'StreetTextBox
        '
        Me.StreetTextBox.AcceptsReturn = True
        Me.StreetTextBox.ContextMenuStrip = Me.ItemMenu
        Me.StreetTextBox.Location = New System.Drawing.Point(16, 385)
        Me.StreetTextBox.Multiline = True
        Me.StreetTextBox.Name = ResourceStrings.LookupString(482829)
        Me.StreetTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.StreetTextBox.Size = New System.Drawing.Size(354, 50)
        Me.SpellChecker.SetSpellChecking(Me.StreetTextBox, True)
        Me.StreetTextBox.TabIndex = 44
        Me.HelpToolTip.SetToolTip(Me.StreetTextBox, ResourceStrings.LookupString(482943))
        '
        'PostalCodeTextBox
        '
        Me.PostalCodeTextBox.AcceptsReturn = True
        Me.PostalCodeTextBox.ContextMenuStrip = Me.ItemMenu
        Me.PostalCodeTextBox.Location = New System.Drawing.Point(16, 312)
        Me.PostalCodeTextBox.Multiline = True
        Me.PostalCodeTextBox.Name = ResourceStrings.LookupString(482891)
        Me.PostalCodeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.PostalCodeTextBox.Size = New System.Drawing.Size(354, 50)
        Me.SpellChecker.SetSpellChecking(Me.PostalCodeTextBox, True)
        Me.PostalCodeTextBox.TabIndex = 38
        Me.HelpToolTip.SetToolTip(Me.PostalCodeTextBox, ResourceStrings.LookupString(482832))
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Location = New System.Drawing.Point(467, 313)
        Me.NotesTextBox.Name = ResourceStrings.LookupString(483261)
        Me.NotesTextBox.Size = New System.Drawing.Size(278, 21)
        Me.NotesTextBox.TabIndex = 40
        Me.HelpToolTip.SetToolTip(Me.NotesTextBox, ResourceStrings.LookupString(483233))
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ExportButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.ExportButton.Location = New System.Drawing.Point(12, 18)
        Me.ExportButton.Name = ResourceStrings.LookupString(483223)
        Me.ExportButton.Size = New System.Drawing.Size(169, 27)
        Me.ExportButton.TabIndex = 0
        Me.ExportButton.Text = ResourceStrings.LookupString(483206)
        Me.HelpToolTip.SetToolTip(Me.ExportButton, ResourceStrings.LookupString(483208))
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.PrintButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.PrintButton.Location = New System.Drawing.Point(191, 18)
        Me.PrintButton.Name = ResourceStrings.LookupString(483293)
        Me.PrintButton.Size = New System.Drawing.Size(169, 27)
        Me.PrintButton.TabIndex = 1
        Me.PrintButton.Text = ResourceStrings.LookupString(483276)
        Me.HelpToolTip.SetToolTip(Me.PrintButton, ResourceStrings.LookupString(483134))
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CloseButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.CloseButton.Location = New System.Drawing.Point(371, 18)
        Me.CloseButton.Name = ResourceStrings.LookupString(483075)
        Me.CloseButton.Size = New System.Drawing.Size(169, 27)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = ResourceStrings.LookupString(483186)
        Me.HelpToolTip.SetToolTip(Me.CloseButton, ResourceStrings.LookupString(483180))
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'CommandButton
        '
        Me.CommandButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CommandButton.FlatAppearance.CheckedBackColor = System.Drawing.Color.Gray
        Me.CommandButton.Location = New System.Drawing.Point(551, 18)
        Me.CommandButton.Name = ResourceStrings.LookupString(482449)
        Me.CommandButton.Size = New System.Drawing.Size(169, 27)
        Me.CommandButton.TabIndex = 3
        Me.CommandButton.Text = ResourceStrings.LookupString(482434)
        Me.HelpToolTip.SetToolTip(Me.CommandButton, ResourceStrings.LookupString(482557))
        Me.CommandButton.UseVisualStyleBackColor = True
        '
        'OptionCheckBox
        '
        Me.OptionCheckBox.AutoSize = True
        Me.OptionCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.OptionCheckBox.Location = New System.Drawing.Point(504, 258)
        Me.OptionCheckBox.Name = ResourceStrings.LookupString(482504)
        Me.OptionCheckBox.Size = New System.Drawing.Size(154, 19)
        Me.OptionCheckBox.TabIndex = 36
        Me.OptionCheckBox.Text = ResourceStrings.LookupString(482364)
        Me.HelpToolTip.SetToolTip(Me.OptionCheckBox, resources.GetString(ResourceStrings.LookupString(482322)))
        Me.OptionCheckBox.UseVisualStyleBackColor = False
        '
        'ReportDatePicker
        '
        Me.ReportDatePicker.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ReportDatePicker.CustomFormat = ResourceStrings.LookupString(482318)
        Me.ReportDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.ReportDatePicker.Location = New System.Drawing.Point(292, 227)
        Me.ReportDatePicker.Name = ResourceStrings.LookupString(482312)
        Me.ReportDatePicker.Size = New System.Drawing.Size(67, 21)
        Me.ReportDatePicker.TabIndex = 28
        Me.ReportDatePicker.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.ReportDatePicker, ResourceStrings.LookupString(482417))
        Me.ReportDatePicker.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'ImageButton
        '
        Me.ImageButton.AllowDrop = True
        Me.ImageButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ImageButton.BackColor = System.Drawing.SystemColors.Control
        Me.ImageButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ImageButton.Location = New System.Drawing.Point(16, 583)
        Me.ImageButton.Name = ResourceStrings.LookupString(14301)
        Me.ImageButton.Size = New System.Drawing.Size(175, 32)
        Me.ImageButton.TabIndex = 52
        Me.ImageButton.Text = ResourceStrings.LookupString(14272)
        Me.ImageButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ImageButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HelpToolTip.SetToolTip(Me.ImageButton, ResourceStrings.LookupString(344780))
        Me.ImageButton.UseVisualStyleBackColor = True
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(391, 200)
        Me.DescriptionLabel.Name = ResourceStrings.LookupString(147922)
        Me.DescriptionLabel.Size = New System.Drawing.Size(88, 15)
        Me.DescriptionLabel.TabIndex = 25
        Me.DescriptionLabel.Text = ResourceStrings.LookupString(482706)
        Me.HelpToolTip.SetToolTip(Me.DescriptionLabel, ResourceStrings.LookupString(482691))
        '
        'SearchLabel
        '
        Me.SearchLabel.AutoSize = True
        Me.SearchLabel.BackColor = System.Drawing.Color.Transparent
        Me.SearchLabel.Location = New System.Drawing.Point(475, 200)
        Me.SearchLabel.Name = ResourceStrings.LookupString(482613)
        Me.SearchLabel.Size = New System.Drawing.Size(24, 15)
        Me.SearchLabel.TabIndex = 26
        Me.SearchLabel.Text = ResourceStrings.LookupString(136186)
        Me.HelpToolTip.SetToolTip(Me.SearchLabel, ResourceStrings.LookupString(482691))
        '
        'InputTextBox
        '
        Me.InputTextBox.Location = New System.Drawing.Point(292, 254)
        Me.InputTextBox.Name = ResourceStrings.LookupString(482623)
        Me.InputTextBox.ReadOnly = True
        Me.InputTextBox.Size = New System.Drawing.Size(67, 21)
        Me.InputTextBox.TabIndex = 34
        Me.HelpToolTip.SetToolTip(Me.InputTextBox, resources.GetString(ResourceStrings.LookupString(482599)))
        '
        'SecondCheckBox
        '
        Me.SecondCheckBox.AutoSize = True
        Me.SecondCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SecondCheckBox.Location = New System.Drawing.Point(391, 258)
        Me.SecondCheckBox.Name = ResourceStrings.LookupString(482583)
        Me.SecondCheckBox.Size = New System.Drawing.Size(88, 19)
        Me.SecondCheckBox.TabIndex = 35
        Me.SecondCheckBox.Text = ResourceStrings.LookupString(482590)
        Me.HelpToolTip.SetToolTip(Me.SecondCheckBox, ResourceStrings.LookupString(482563))
        Me.SecondCheckBox.UseVisualStyleBackColor = False
        '
        'StreetLabel
        '
        Me.StreetLabel.AutoSize = True
        Me.StreetLabel.BackColor = System.Drawing.Color.Transparent
        Me.StreetLabel.Location = New System.Drawing.Point(391, 439)
        Me.StreetLabel.Name = ResourceStrings.LookupString(147546)
        Me.StreetLabel.Size = New System.Drawing.Size(84, 15)
        Me.StreetLabel.TabIndex = 49
        Me.StreetLabel.Text = ResourceStrings.LookupString(482866)
        '
        'PostalCodeLabel
        '
        Me.PostalCodeLabel.AutoSize = True
        Me.PostalCodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.PostalCodeLabel.Location = New System.Drawing.Point(391, 316)
        Me.PostalCodeLabel.Name = ResourceStrings.LookupString(147960)
        Me.PostalCodeLabel.Size = New System.Drawing.Size(50, 15)
        Me.PostalCodeLabel.TabIndex = 39
        Me.PostalCodeLabel.Text = ResourceStrings.LookupString(475897)
        '
        'ExportLabel
        '
        Me.ExportLabel.AutoSize = True
        Me.ExportLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExportLabel.Location = New System.Drawing.Point(591, 134)
        Me.ExportLabel.Name = ResourceStrings.LookupString(19975)
        Me.ExportLabel.Size = New System.Drawing.Size(69, 15)
        Me.ExportLabel.TabIndex = 19
        Me.ExportLabel.Text = ResourceStrings.LookupString(346323)
        '
        'PeriodComboBox
        '
        Me.PeriodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PeriodComboBox.FormattingEnabled = True
        Me.PeriodComboBox.ItemHeight = 15
        Me.PeriodComboBox.Location = New System.Drawing.Point(678, 131)
        Me.PeriodComboBox.Name = ResourceStrings.LookupString(475872)
        Me.PeriodComboBox.Size = New System.Drawing.Size(67, 23)
        Me.PeriodComboBox.TabIndex = 20
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.ConfirmButton.Location = New System.Drawing.Point(435, 10)
        Me.ConfirmButton.Name = ResourceStrings.LookupString(13648)
        Me.ConfirmButton.Size = New System.Drawing.Size(24, 26)
        Me.ConfirmButton.TabIndex = 1
        Me.ConfirmButton.TabStop = False
        Me.ConfirmButton.Text = ResourceStrings.LookupString(475856)
        Me.ConfirmButton.UseVisualStyleBackColor = True
        Me.ConfirmButton.Visible = False
        '
        'CancelButton
        '
        Me.CancelButton.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.CancelButton.Location = New System.Drawing.Point(461, 10)
        Me.CancelButton.Name = ResourceStrings.LookupString(475840)
        Me.CancelButton.Size = New System.Drawing.Size(21, 26)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.TabStop = False
        Me.CancelButton.Text = ResourceStrings.LookupString(475696)
        Me.CancelButton.UseVisualStyleBackColor = True
        Me.CancelButton.Visible = False
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BackgroundPanel.Location = New System.Drawing.Point(629, 0)
        Me.BackgroundPanel.Name = ResourceStrings.LookupString(13142)
        Me.BackgroundPanel.Size = New System.Drawing.Size(120, 60)
        Me.BackgroundPanel.TabIndex = 4
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.InfoLabel.Location = New System.Drawing.Point(437, 39)
        Me.InfoLabel.Name = ResourceStrings.LookupString(140954)
        Me.InfoLabel.Size = New System.Drawing.Size(13, 14)
        Me.InfoLabel.TabIndex = 3
        Me.InfoLabel.Text = ResourceStrings.LookupString(29313)
        Me.InfoLabel.Visible = False
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject(ResourceStrings.LookupString(13151)), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(544, 15)
        Me.picF1.Name = ResourceStrings.LookupString(13123)
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 109
        Me.picF1.TabStop = False
        '
        'SpellChecker
        '
        Me.SpellChecker.UserDictionary.FileName = ""
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Bold)
        Me.CaptionLabel.Location = New System.Drawing.Point(16, 77)
        Me.CaptionLabel.Name = ResourceStrings.LookupString(475683)
        Me.CaptionLabel.Size = New System.Drawing.Size(120, 14)
        Me.CaptionLabel.TabIndex = 5
        Me.CaptionLabel.Text = ResourceStrings.LookupString(475689)
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Bold)
        Me.HeaderLabel.Location = New System.Drawing.Point(16, 201)
        Me.HeaderLabel.Name = ResourceStrings.LookupString(475654)
        Me.HeaderLabel.Size = New System.Drawing.Size(116, 14)
        Me.HeaderLabel.TabIndex = 23
        Me.HeaderLabel.Text = ResourceStrings.LookupString(475660)
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Location = New System.Drawing.Point(16, 526)
        Me.SubtitleLabel.Name = ResourceStrings.LookupString(15774)
        Me.SubtitleLabel.Size = New System.Drawing.Size(64, 15)
        Me.SubtitleLabel.TabIndex = 43
        Me.SubtitleLabel.Text = ResourceStrings.LookupString(248210)
        '
        'NoteLabel2
        '
        Me.NoteLabel2.AutoSize = True
        Me.NoteLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel2.Location = New System.Drawing.Point(216, 258)
        Me.NoteLabel2.Name = ResourceStrings.LookupString(475769)
        Me.NoteLabel2.Size = New System.Drawing.Size(68, 15)
        Me.NoteLabel2.TabIndex = 33
        Me.NoteLabel2.Text = ResourceStrings.LookupString(262616)
        '
        'HintLabel2
        '
        Me.HintLabel2.AutoSize = True
        Me.HintLabel2.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel2.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Bold)
        Me.HintLabel2.Location = New System.Drawing.Point(152, 201)
        Me.HintLabel2.Name = ResourceStrings.LookupString(475754)
        Me.HintLabel2.Size = New System.Drawing.Size(58, 14)
        Me.HintLabel2.TabIndex = 24
        Me.HintLabel2.Text = ResourceStrings.LookupString(475742)
        Me.HintLabel2.Visible = False
        '
        'ThumbnailPicture
        '
        Me.ThumbnailPicture.BackColor = System.Drawing.Color.Transparent
        Me.ThumbnailPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ThumbnailPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThumbnailPicture.Image = CType(resources.GetObject(ResourceStrings.LookupString(53145)), System.Drawing.Image)
        Me.ThumbnailPicture.Location = New System.Drawing.Point(504, 15)
        Me.ThumbnailPicture.Name = ResourceStrings.LookupString(53132)
        Me.ThumbnailPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.ThumbnailPicture.Size = New System.Drawing.Size(33, 24)
        Me.ThumbnailPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ThumbnailPicture.TabIndex = 114
        Me.ThumbnailPicture.TabStop = False
        Me.ThumbnailPicture.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(216, 230)
        Me.StatusLabel.Name = ResourceStrings.LookupString(147946)
        Me.StatusLabel.Size = New System.Drawing.Size(27, 15)
        Me.StatusLabel.TabIndex = 30
        Me.StatusLabel.Text = ResourceStrings.LookupString(395305)
        '
        'FilterGroupBox
        '
        Me.FilterGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.FilterGroupBox.Controls.Add(Me.ExportButton)
        Me.FilterGroupBox.Controls.Add(Me.CloseButton)
        Me.FilterGroupBox.Controls.Add(Me.PrintButton)
        Me.FilterGroupBox.Controls.Add(Me.CommandButton)
        Me.FilterGroupBox.Location = New System.Drawing.Point(16, 521)
        Me.FilterGroupBox.Name = ResourceStrings.LookupString(370424)
        Me.FilterGroupBox.Size = New System.Drawing.Size(730, 55)
        Me.FilterGroupBox.TabIndex = 51
        Me.FilterGroupBox.TabStop = False
        Me.FilterGroupBox.Text = ResourceStrings.LookupString(475718)
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroupBox.Location = New System.Drawing.Point(673, 181)
        Me.OptionsGroupBox.Name = ResourceStrings.LookupString(475725)
        Me.OptionsGroupBox.Size = New System.Drawing.Size(72, 35)
        Me.OptionsGroupBox.TabIndex = 27
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Visible = False
        '
        'LeadingDate
        '
        Me.LeadingDate.AnderesDatum = Nothing
        Me.LeadingDate.AutoSize = True
        Me.LeadingDate.BackColor = System.Drawing.Color.Transparent
        Me.LeadingDate.Davor = False
        Me.LeadingDate.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LeadingDate.IstAufgeklappt = False
        Me.LeadingDate.jvFormat = Nothing
        Me.LeadingDate.Location = New System.Drawing.Point(87, 227)
        Me.LeadingDate.Margin = New System.Windows.Forms.Padding(0)
        Me.LeadingDate.Name = ResourceStrings.LookupString(476093)
        Me.LeadingDate.Size = New System.Drawing.Size(112, 21)
        Me.LeadingDate.TabIndex = 29
        '
        'FollowingDate
        '
        Me.FollowingDate.AnderesDatum = Nothing
        Me.FollowingDate.AutoSize = True
        Me.FollowingDate.BackColor = System.Drawing.Color.Transparent
        Me.FollowingDate.Davor = False
        Me.FollowingDate.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FollowingDate.IstAufgeklappt = False
        Me.FollowingDate.jvFormat = Nothing
        Me.FollowingDate.Location = New System.Drawing.Point(87, 255)
        Me.FollowingDate.Margin = New System.Windows.Forms.Padding(0)
        Me.FollowingDate.Name = ResourceStrings.LookupString(476067)
        Me.FollowingDate.Size = New System.Drawing.Size(112, 21)
        Me.FollowingDate.TabIndex = 32
        '
        'SingleDate
        '
        Me.SingleDate.AnderesDatum = Nothing
        Me.SingleDate.AutoSize = True
        Me.SingleDate.BackColor = System.Drawing.Color.Transparent
        Me.SingleDate.Davor = False
        Me.SingleDate.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SingleDate.IstAufgeklappt = False
        Me.SingleDate.jvFormat = Nothing
        Me.SingleDate.Location = New System.Drawing.Point(474, 131)
        Me.SingleDate.Margin = New System.Windows.Forms.Padding(0)
        Me.SingleDate.Name = ResourceStrings.LookupString(476074)
        Me.SingleDate.Size = New System.Drawing.Size(113, 22)
        Me.SingleDate.TabIndex = 18
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(12, 13)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = ResourceStrings.LookupString(476062)
        Me.TitleLabel.Size = New System.Drawing.Size(66, 26)
        Me.TitleLabel.TabIndex = 0
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 12)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = ResourceStrings.LookupString(14989)
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'ButtonPanel
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(392, 583)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = ResourceStrings.LookupString(15079)
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 53
        '
        'frmUnfallstatistik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(763, 628)
        Me.Controls.Add(Me.SecondCheckBox)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.SearchLabel)
        Me.Controls.Add(Me.OptionCheckBox)
        Me.Controls.Add(Me.ImageButton)
        Me.Controls.Add(Me.OptionsGroupBox)
        Me.Controls.Add(Me.FilterGroupBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.LeadingDate)
        Me.Controls.Add(Me.ReportDatePicker)
        Me.Controls.Add(Me.ThumbnailPicture)
        Me.Controls.Add(Me.HintLabel2)
        Me.Controls.Add(Me.NoteLabel2)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.DistrictTextBox)
        Me.Controls.Add(Me.PeriodComboBox)
        Me.Controls.Add(Me.FollowingDate)
        Me.Controls.Add(Me.SearchButton)
        Me.Controls.Add(Me.CityLabel)
        Me.Controls.Add(Me.ExportLabel)
        Me.Controls.Add(Me.DistrictLabel)
        Me.Controls.Add(Me.MonthTextBox)
        Me.Controls.Add(Me.TrendLabel)
        Me.Controls.Add(Me.CountTextBox)
        Me.Controls.Add(Me.MaximumLabel)
        Me.Controls.Add(Me.SingleDate)
        Me.Controls.Add(Me.ShareLabel)
        Me.Controls.Add(Me.YearTextBox)
        Me.Controls.Add(Me.ShareTextBox)
        Me.Controls.Add(Me.AverageLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.RateTextBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.RegionTextBox)
        Me.Controls.Add(Me.NotesTextBox)
        Me.Controls.Add(Me.TotalTextBox)
        Me.Controls.Add(Me.CityTextBox)
        Me.Controls.Add(Me.YearLabel)
        Me.Controls.Add(Me.PostalCodeLabel)
        Me.Controls.Add(Me.AverageTextBox)
        Me.Controls.Add(Me.StreetTextBox)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.PostalCodeTextBox)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.StreetLabel)
        Me.Controls.Add(Me.MonthLabel)
        Me.Controls.Add(Me.RateLabel)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.TotalLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.MinimumLabel)
        Me.Controls.Add(Me.BackgroundPanel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.DescriptionLabel)
        ' The binding's property and setting names are hidden strings (empty here, which Binding refuses); the window
        ' reads its position plainly below and stores it on closing, so the binding is skipped.
        'Me.DataBindings.Add(New System.Windows.Forms.Binding(ResourceStrings.LookupString(15080), My.MySettings.Default, ResourceStrings.LookupString(25197), True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmUnfallstatistik
        Me.MinimizeBox = False
        Me.Name = ResourceStrings.LookupString(25197)
        Me.ShowInTaskbar = False
        Me.Text = ResourceStrings.LookupString(80167)
        Me.ItemMenu.ResumeLayout(False)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpellChecker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThumbnailPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
