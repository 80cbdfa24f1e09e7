Partial Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        _components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmUnterweisung))
        PrimaryButton = New Button()
        OptionCheckBox = New CheckBox()
        InputTextBox = New TextBox()
        SecondaryInputTextBox = New TextBox()
        InfoLabel = New Label()
        DetailLabel = New Label()
        HeadingLabel = New Label()
        StatusLabel = New Label()
        DragDropButton = New Button()
        SecondaryButton = New Button()
        TertiaryButton = New Button()
        lblZugeordnet = New Label()
        EntriesGrid = New DataGridView()
        HelpToolTip = New ToolTip(_components)
        ModeComboBox = New ComboBox()
        CloseButton = New Button()
        LogoPictureBox = New PictureBox()
        ApplyButton = New Button()
        CommentTextBox = New TextBox()
        ItemContextMenu = New ContextMenuStrip(_components)
        OpenMenuItem = New ToolStripMenuItem()
        FirstSeparator = New ToolStripSeparator()
        EditMenuItem = New ToolStripMenuItem()
        DeleteMenuItem = New ToolStripMenuItem()
        ExportMenuItem = New ToolStripMenuItem()
        SecondSeparator = New ToolStripSeparator()
        RefreshButton = New Button()
        HelpButton = New Button()
        OkButton = New Button()
        ApplyButton2 = New Button()
        NoteLabel = New Label()
        SummaryLabel = New Label()
        lblTeilnehmer = New Label()
        TitleLabel = New Label()
        ActiveCheckBox = New CheckBox()
        VisibleCheckBox = New CheckBox()
        StatusLabel2 = New Label()
        NameTextBox = New TextBox()
        CancelButton = New Button()
        FooterLabel = New Label()
        ContentPanel = New Panel()
        CategoryComboBox = New ComboBox()
        SpellChecker = New C1.Win.C1SpellChecker.C1SpellChecker(_components)
        OptionsGroupBox = New GroupBox()
        ParticipantCountLabel = New Label()
        MainTabControl = New TabControl()
        SettingsTab = New TabPage()
        RemarkLabel = New Label()
        TitleTextBox = New TextBox()
        ReviewTab = New TabPage()
        TargetLabel = New Label()
        TargetTextBox = New TextBox()
        AddButton = New Button()
        DateLabel = New Label()
        CodeLabel = New Label()
        AmountLabel = New Label()
        AmountTextBox = New TextBox()
        DateTextBox = New TextBox()
        CodeTextBox = New TextBox()
        RemarkTextBox = New TextBox()
        SearchTextBox = New TextBox()
        EntryGrid = New DataGridView()
        HintLabel = New Label()
        DescriptionLabel = New Label()
        NoteLabel2 = New Label()
        Label13 = New Label()
        ReadOnlyNotesCaptionLabel = New Label()
        ValueLabel = New Label()
        UnitLabel = New Label()
        OptionsGroup = New GroupBox()
        EnableCheckBox = New CheckBox()
        CaptionLabel = New Label()
        DialogButtons = New jvZweiButtons()
        StartDateTimePicker = New jvDatumZeit()
        EndDateTimePicker = New jvDatumZeit()
        JvCboNavII1 = New jvCboNavII()
        TitleLabel2 = New TitleLabelControl()
        CType(EntriesGrid, ComponentModel.ISupportInitialize).BeginInit()
        CType(LogoPictureBox, ComponentModel.ISupportInitialize).BeginInit()
        ItemContextMenu.SuspendLayout()
        CType(SpellChecker, ComponentModel.ISupportInitialize).BeginInit()
        OptionsGroupBox.SuspendLayout()
        MainTabControl.SuspendLayout()
        SettingsTab.SuspendLayout()
        ReviewTab.SuspendLayout()
        CType(EntryGrid, ComponentModel.ISupportInitialize).BeginInit()
        OptionsGroup.SuspendLayout()
        SuspendLayout()
        ' 
        ' PrimaryButton
        ' 
        PrimaryButton.BackColor = SystemColors.Control
        PrimaryButton.FlatStyle = FlatStyle.System
        PrimaryButton.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
        PrimaryButton.Location = New Drawing.Point(338, 366)
        PrimaryButton.Name = ResourceStrings.LookupString(474807)
        PrimaryButton.Size = New Drawing.Size(23, 25)
        PrimaryButton.TabIndex = 18
        PrimaryButton.Text = ResourceStrings.LookupString(63700)
        HelpToolTip.SetToolTip(PrimaryButton, ResourceStrings.LookupString(474789))
        PrimaryButton.UseVisualStyleBackColor = False
        PrimaryButton.Visible = False
        ' 
        ' OptionCheckBox
        ' 
        OptionCheckBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        OptionCheckBox.AutoSize = True
        OptionCheckBox.BackColor = Color.Transparent
        OptionCheckBox.Location = New Drawing.Point(10, 389)
        OptionCheckBox.Name = ResourceStrings.LookupString(474778)
        OptionCheckBox.Size = New Drawing.Size(175, 19)
        OptionCheckBox.TabIndex = 19
        OptionCheckBox.Text = ResourceStrings.LookupString(474761)
        HelpToolTip.SetToolTip(OptionCheckBox, resources.GetString(ResourceStrings.LookupString(474862)))
        OptionCheckBox.UseVisualStyleBackColor = False
        OptionCheckBox.Visible = False
        ' 
        ' InputTextBox
        ' 
        InputTextBox.Location = New Drawing.Point(7, 173)
        InputTextBox.Name = ResourceStrings.LookupString(376470)
        InputTextBox.Size = New Drawing.Size(354, 21)
        InputTextBox.TabIndex = 11
        ' 
        ' SecondaryInputTextBox
        ' 
        SecondaryInputTextBox.Location = New Drawing.Point(7, 125)
        SecondaryInputTextBox.Name = ResourceStrings.LookupString(376559)
        SecondaryInputTextBox.Size = New Drawing.Size(354, 21)
        SecondaryInputTextBox.TabIndex = 9
        ' 
        ' InfoLabel
        ' 
        InfoLabel.AutoSize = True
        InfoLabel.BackColor = Color.Transparent
        InfoLabel.Location = New Drawing.Point(7, 201)
        InfoLabel.Name = ResourceStrings.LookupString(66277)
        InfoLabel.Size = New Drawing.Size(84, 15)
        InfoLabel.TabIndex = 12
        InfoLabel.Text = ResourceStrings.LookupString(53)
        ' 
        ' DetailLabel
        ' 
        DetailLabel.AutoSize = True
        DetailLabel.BackColor = Color.Transparent
        DetailLabel.Location = New Drawing.Point(7, 349)
        DetailLabel.Name = ResourceStrings.LookupString(71503)
        DetailLabel.Size = New Drawing.Size(74, 15)
        DetailLabel.TabIndex = 16
        DetailLabel.Text = ResourceStrings.LookupString(345844)
        ' 
        ' HeadingLabel
        ' 
        HeadingLabel.AutoSize = True
        HeadingLabel.BackColor = Color.Transparent
        HeadingLabel.Location = New Drawing.Point(7, 154)
        HeadingLabel.Name = ResourceStrings.LookupString(13586)
        HeadingLabel.Size = New Drawing.Size(125, 15)
        HeadingLabel.TabIndex = 10
        HeadingLabel.Text = ResourceStrings.LookupString(376332)
        ' 
        ' StatusLabel
        ' 
        StatusLabel.AutoSize = True
        StatusLabel.BackColor = Color.Transparent
        StatusLabel.Location = New Drawing.Point(7, 107)
        StatusLabel.Name = ResourceStrings.LookupString(13878)
        StatusLabel.Size = New Drawing.Size(35, 15)
        StatusLabel.TabIndex = 8
        StatusLabel.Text = ResourceStrings.LookupString(376420)
        HelpToolTip.SetToolTip(StatusLabel, ResourceStrings.LookupString(376429))
        ' 
        ' DragDropButton
        ' 
        DragDropButton.AllowDrop = True
        DragDropButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        DragDropButton.BackColor = SystemColors.Control
        DragDropButton.ImageAlign = ContentAlignment.MiddleRight
        DragDropButton.Location = New Drawing.Point(12, 603)
        DragDropButton.Name = ResourceStrings.LookupString(14301)
        DragDropButton.Size = New Drawing.Size(204, 34)
        DragDropButton.TabIndex = 7
        DragDropButton.Text = ResourceStrings.LookupString(14272)
        DragDropButton.TextAlign = ContentAlignment.MiddleLeft
        HelpToolTip.SetToolTip(DragDropButton, ResourceStrings.LookupString(14119))
        DragDropButton.UseVisualStyleBackColor = True
        ' 
        ' SecondaryButton
        ' 
        SecondaryButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        SecondaryButton.BackColor = SystemColors.Control
        SecondaryButton.Location = New Drawing.Point(178, 18)
        SecondaryButton.Name = ResourceStrings.LookupString(386516)
        SecondaryButton.Size = New Drawing.Size(166, 24)
        SecondaryButton.TabIndex = 1
        SecondaryButton.Text = ResourceStrings.LookupString(110368)
        HelpToolTip.SetToolTip(SecondaryButton, ResourceStrings.LookupString(474821))
        SecondaryButton.UseVisualStyleBackColor = True
        SecondaryButton.Visible = False
        ' 
        ' TertiaryButton
        ' 
        TertiaryButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        TertiaryButton.BackColor = SystemColors.Control
        TertiaryButton.Location = New Drawing.Point(8, 18)
        TertiaryButton.Name = ResourceStrings.LookupString(376057)
        TertiaryButton.Size = New Drawing.Size(166, 24)
        TertiaryButton.TabIndex = 0
        TertiaryButton.Text = ResourceStrings.LookupString(110450)
        HelpToolTip.SetToolTip(TertiaryButton, ResourceStrings.LookupString(474672))
        TertiaryButton.UseVisualStyleBackColor = True
        TertiaryButton.Visible = False
        ' 
        ' lblZugeordnet
        ' 
        lblZugeordnet.AutoSize = True
        lblZugeordnet.BackColor = Color.Transparent
        lblZugeordnet.Location = New Drawing.Point(8, 72)
        lblZugeordnet.Name = ResourceStrings.LookupString(105015)
        lblZugeordnet.Size = New Drawing.Size(203, 15)
        lblZugeordnet.TabIndex = 4
        lblZugeordnet.Text = ResourceStrings.LookupString(474665)
        ' 
        ' EntriesGrid
        ' 
        EntriesGrid.AllowUserToAddRows = False
        EntriesGrid.AllowUserToDeleteRows = False
        EntriesGrid.AllowUserToResizeRows = False
        EntriesGrid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        EntriesGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        EntriesGrid.BackgroundColor = Color.White
        EntriesGrid.BorderStyle = BorderStyle.Fixed3D
        EntriesGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        EntriesGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        EntriesGrid.EditMode = DataGridViewEditMode.EditProgrammatically
        EntriesGrid.EnableHeadersVisualStyles = False
        EntriesGrid.GridColor = SystemColors.ActiveCaption
        EntriesGrid.Location = New Drawing.Point(372, 30)
        EntriesGrid.Name = ResourceStrings.LookupString(375897)
        EntriesGrid.RowHeadersVisible = False
        EntriesGrid.ScrollBars = ScrollBars.Vertical
        EntriesGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        EntriesGrid.Size = New Drawing.Size(355, 266)
        EntriesGrid.TabIndex = 22
        ' 
        ' ModeComboBox
        ' 
        ModeComboBox.AutoCompleteSource = AutoCompleteSource.ListItems
        ModeComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        ModeComboBox.FormattingEnabled = True
        ModeComboBox.Location = New Drawing.Point(7, 31)
        ModeComboBox.Name = ResourceStrings.LookupString(474742)
        ModeComboBox.Size = New Drawing.Size(329, 23)
        ModeComboBox.TabIndex = 2
        ModeComboBox.Tag = ResourceStrings.LookupString(254346)
        HelpToolTip.SetToolTip(ModeComboBox, ResourceStrings.LookupString(474724))
        ' 
        ' CloseButton
        ' 
        CloseButton.BackColor = SystemColors.Control
        CloseButton.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
        CloseButton.Location = New Drawing.Point(338, 30)
        CloseButton.Margin = New Padding(0)
        CloseButton.Name = ResourceStrings.LookupString(475038)
        CloseButton.Size = New Drawing.Size(23, 25)
        CloseButton.TabIndex = 3
        CloseButton.Text = ResourceStrings.LookupString(63700)
        HelpToolTip.SetToolTip(CloseButton, ResourceStrings.LookupString(475018))
        CloseButton.UseVisualStyleBackColor = True
        ' 
        ' LogoPictureBox
        ' 
        LogoPictureBox.BackColor = Color.Transparent
        LogoPictureBox.Cursor = Cursors.Hand
        LogoPictureBox.Image = CType(resources.GetObject(ResourceStrings.LookupString(13151)), Drawing.Image)
        LogoPictureBox.Location = New Drawing.Point(525, 16)
        LogoPictureBox.Name = ResourceStrings.LookupString(13123)
        LogoPictureBox.Size = New Drawing.Size(33, 24)
        LogoPictureBox.TabIndex = 80
        LogoPictureBox.TabStop = False
        HelpToolTip.SetToolTip(LogoPictureBox, ResourceStrings.LookupString(182869))
        ' 
        ' ApplyButton
        ' 
        ApplyButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ApplyButton.BackColor = SystemColors.Control
        ApplyButton.Location = New Drawing.Point(178, 47)
        ApplyButton.Name = ResourceStrings.LookupString(376231)
        ApplyButton.Size = New Drawing.Size(166, 24)
        ApplyButton.TabIndex = 3
        ApplyButton.Text = ResourceStrings.LookupString(376235)
        HelpToolTip.SetToolTip(ApplyButton, ResourceStrings.LookupString(376218))
        ApplyButton.UseVisualStyleBackColor = True
        ' 
        ' CommentTextBox
        ' 
        CommentTextBox.AcceptsReturn = True
        CommentTextBox.ContextMenuStrip = ItemContextMenu
        CommentTextBox.Location = New Drawing.Point(7, 220)
        CommentTextBox.Multiline = True
        CommentTextBox.Name = ResourceStrings.LookupString(376087)
        CommentTextBox.ScrollBars = ScrollBars.Vertical
        CommentTextBox.Size = New Drawing.Size(354, 76)
        SpellChecker.SetSpellChecking(CommentTextBox, True)
        CommentTextBox.TabIndex = 13
        HelpToolTip.SetToolTip(CommentTextBox, ResourceStrings.LookupString(475094))
        ' 
        ' ItemContextMenu
        ' 
        ItemContextMenu.ImageScalingSize = New Drawing.Size(20, 20)
        ItemContextMenu.Items.AddRange(New ToolStripItem() {OpenMenuItem, FirstSeparator, EditMenuItem, DeleteMenuItem, ExportMenuItem, SecondSeparator})
        ItemContextMenu.Name = ResourceStrings.LookupString(13345)
        ItemContextMenu.Size = New Drawing.Size(153, 120)
        ' 
        ' OpenMenuItem
        ' 
        OpenMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347813)), Drawing.Image)
        OpenMenuItem.Name = ResourceStrings.LookupString(13332)
        OpenMenuItem.Size = New Drawing.Size(152, 26)
        OpenMenuItem.Text = ResourceStrings.LookupString(13313)
        ' 
        ' FirstSeparator
        ' 
        FirstSeparator.Name = ResourceStrings.LookupString(13428)
        FirstSeparator.Size = New Drawing.Size(149, 6)
        ' 
        ' EditMenuItem
        ' 
        EditMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347804)), Drawing.Image)
        EditMenuItem.Name = ResourceStrings.LookupString(13408)
        EditMenuItem.Size = New Drawing.Size(152, 26)
        EditMenuItem.Text = ResourceStrings.LookupString(13405)
        ' 
        ' DeleteMenuItem
        ' 
        DeleteMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347891)), Drawing.Image)
        DeleteMenuItem.Name = ResourceStrings.LookupString(13376)
        DeleteMenuItem.Size = New Drawing.Size(152, 26)
        DeleteMenuItem.Text = ResourceStrings.LookupString(13757)
        ' 
        ' ExportMenuItem
        ' 
        ExportMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347882)), Drawing.Image)
        ExportMenuItem.Name = ResourceStrings.LookupString(13732)
        ExportMenuItem.Size = New Drawing.Size(152, 26)
        ExportMenuItem.Text = ResourceStrings.LookupString(13713)
        ' 
        ' SecondSeparator
        ' 
        SecondSeparator.Name = ResourceStrings.LookupString(13703)
        SecondSeparator.Size = New Drawing.Size(149, 6)
        ' 
        ' RefreshButton
        ' 
        RefreshButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        RefreshButton.BackColor = SystemColors.Control
        RefreshButton.Enabled = False
        RefreshButton.Location = New Drawing.Point(587, 5)
        RefreshButton.Name = ResourceStrings.LookupString(376189)
        RefreshButton.Size = New Drawing.Size(140, 24)
        RefreshButton.TabIndex = 21
        RefreshButton.Text = ResourceStrings.LookupString(376173)
        HelpToolTip.SetToolTip(RefreshButton, ResourceStrings.LookupString(376155))
        RefreshButton.UseVisualStyleBackColor = True
        ' 
        ' HelpButton
        ' 
        HelpButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        HelpButton.BackColor = SystemColors.Control
        HelpButton.Location = New Drawing.Point(8, 47)
        HelpButton.Name = ResourceStrings.LookupString(369596)
        HelpButton.Size = New Drawing.Size(166, 24)
        HelpButton.TabIndex = 2
        HelpButton.Text = ResourceStrings.LookupString(369583)
        HelpToolTip.SetToolTip(HelpButton, ResourceStrings.LookupString(369555))
        HelpButton.UseVisualStyleBackColor = True
        ' 
        ' OkButton
        ' 
        OkButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        OkButton.BackColor = SystemColors.Control
        OkButton.Enabled = False
        OkButton.Location = New Drawing.Point(10, 414)
        OkButton.Name = ResourceStrings.LookupString(369347)
        OkButton.Size = New Drawing.Size(168, 24)
        OkButton.TabIndex = 16
        OkButton.Text = ResourceStrings.LookupString(474930)
        HelpToolTip.SetToolTip(OkButton, ResourceStrings.LookupString(474921))
        OkButton.UseVisualStyleBackColor = True
        ' 
        ' ApplyButton2
        ' 
        ApplyButton2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ApplyButton2.BackColor = SystemColors.Control
        ApplyButton2.Location = New Drawing.Point(10, 30)
        ApplyButton2.Name = ResourceStrings.LookupString(376312)
        ApplyButton2.Size = New Drawing.Size(171, 24)
        ApplyButton2.TabIndex = 0
        ApplyButton2.Text = ResourceStrings.LookupString(376298)
        HelpToolTip.SetToolTip(ApplyButton2, ResourceStrings.LookupString(376257))
        ApplyButton2.UseVisualStyleBackColor = True
        ' 
        ' NoteLabel
        ' 
        NoteLabel.AutoSize = True
        NoteLabel.BackColor = Color.Transparent
        NoteLabel.Location = New Drawing.Point(7, 61)
        NoteLabel.Name = ResourceStrings.LookupString(8883)
        NoteLabel.Size = New Drawing.Size(92, 15)
        NoteLabel.TabIndex = 4
        NoteLabel.Text = ResourceStrings.LookupString(376346)
        HelpToolTip.SetToolTip(NoteLabel, ResourceStrings.LookupString(474962))
        ' 
        ' SummaryLabel
        ' 
        SummaryLabel.AutoSize = True
        SummaryLabel.BackColor = Color.Transparent
        SummaryLabel.Location = New Drawing.Point(173, 61)
        SummaryLabel.Name = ResourceStrings.LookupString(13644)
        SummaryLabel.Size = New Drawing.Size(69, 15)
        SummaryLabel.TabIndex = 6
        SummaryLabel.Text = ResourceStrings.LookupString(376527)
        HelpToolTip.SetToolTip(SummaryLabel, ResourceStrings.LookupString(474962))
        ' 
        ' lblTeilnehmer
        ' 
        lblTeilnehmer.AutoSize = True
        lblTeilnehmer.BackColor = Color.Transparent
        lblTeilnehmer.Location = New Drawing.Point(372, 12)
        lblTeilnehmer.Name = ResourceStrings.LookupString(368644)
        lblTeilnehmer.Size = New Drawing.Size(97, 15)
        lblTeilnehmer.TabIndex = 20
        lblTeilnehmer.Text = ResourceStrings.LookupString(368758)
        HelpToolTip.SetToolTip(lblTeilnehmer, ResourceStrings.LookupString(474275))
        ' 
        ' TitleLabel
        ' 
        TitleLabel.AutoSize = True
        TitleLabel.BackColor = Color.Transparent
        TitleLabel.Location = New Drawing.Point(7, 12)
        TitleLabel.Name = ResourceStrings.LookupString(64293)
        TitleLabel.Size = New Drawing.Size(149, 15)
        TitleLabel.TabIndex = 0
        TitleLabel.Text = ResourceStrings.LookupString(474147)
        HelpToolTip.SetToolTip(TitleLabel, ResourceStrings.LookupString(474140))
        ' 
        ' ActiveCheckBox
        ' 
        ActiveCheckBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ActiveCheckBox.AutoSize = True
        ActiveCheckBox.BackColor = Color.Transparent
        ActiveCheckBox.Location = New Drawing.Point(254, 7)
        ActiveCheckBox.Name = ResourceStrings.LookupString(350756)
        ActiveCheckBox.Size = New Drawing.Size(107, 19)
        ActiveCheckBox.TabIndex = 1
        ActiveCheckBox.Text = ResourceStrings.LookupString(350739)
        HelpToolTip.SetToolTip(ActiveCheckBox, ResourceStrings.LookupString(474535))
        ActiveCheckBox.UseVisualStyleBackColor = False
        ' 
        ' VisibleCheckBox
        ' 
        VisibleCheckBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        VisibleCheckBox.AutoSize = True
        VisibleCheckBox.BackColor = Color.Transparent
        VisibleCheckBox.Enabled = False
        VisibleCheckBox.Location = New Drawing.Point(254, 11)
        VisibleCheckBox.Name = ResourceStrings.LookupString(474430)
        VisibleCheckBox.Size = New Drawing.Size(107, 19)
        VisibleCheckBox.TabIndex = 23
        VisibleCheckBox.Text = ResourceStrings.LookupString(350739)
        HelpToolTip.SetToolTip(VisibleCheckBox, ResourceStrings.LookupString(474535))
        VisibleCheckBox.UseVisualStyleBackColor = False
        ' 
        ' StatusLabel2
        ' 
        StatusLabel2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        StatusLabel2.AutoSize = True
        StatusLabel2.BackColor = Color.Transparent
        StatusLabel2.Location = New Drawing.Point(197, 419)
        StatusLabel2.Name = ResourceStrings.LookupString(19975)
        StatusLabel2.Size = New Drawing.Size(112, 15)
        StatusLabel2.TabIndex = 17
        StatusLabel2.Text = ResourceStrings.LookupString(370366)
        ' 
        ' NameTextBox
        ' 
        NameTextBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        NameTextBox.Location = New Drawing.Point(335, 416)
        NameTextBox.Name = ResourceStrings.LookupString(369251)
        NameTextBox.Size = New Drawing.Size(26, 21)
        NameTextBox.TabIndex = 18
        ' 
        ' CancelButton
        ' 
        CancelButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        CancelButton.BackColor = SystemColors.Control
        CancelButton.Enabled = False
        CancelButton.Location = New Drawing.Point(559, 414)
        CancelButton.Name = ResourceStrings.LookupString(369145)
        CancelButton.Size = New Drawing.Size(168, 24)
        CancelButton.TabIndex = 24
        CancelButton.Text = ResourceStrings.LookupString(474390)
        CancelButton.UseVisualStyleBackColor = True
        ' 
        ' FooterLabel
        ' 
        FooterLabel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        FooterLabel.BackColor = Color.Red
        FooterLabel.Location = New Drawing.Point(558, 413)
        FooterLabel.Name = ResourceStrings.LookupString(474381)
        FooterLabel.Size = New Drawing.Size(170, 26)
        FooterLabel.TabIndex = 5
        FooterLabel.Text = ResourceStrings.LookupString(370394)
        ' 
        ' ContentPanel
        ' 
        ContentPanel.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ContentPanel.BackColor = Color.Transparent
        ContentPanel.BackgroundImageLayout = ImageLayout.Zoom
        ContentPanel.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 8.25F)
        ContentPanel.Location = New Drawing.Point(611, 0)
        ContentPanel.Margin = New Padding(0)
        ContentPanel.Name = ResourceStrings.LookupString(13655)
        ContentPanel.Size = New Drawing.Size(120, 60)
        ContentPanel.TabIndex = 3
        ' 
        ' CategoryComboBox
        ' 
        CategoryComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        CategoryComboBox.FormattingEnabled = True
        CategoryComboBox.Location = New Drawing.Point(7, 367)
        CategoryComboBox.Name = ResourceStrings.LookupString(474480)
        CategoryComboBox.Size = New Drawing.Size(329, 23)
        CategoryComboBox.TabIndex = 17
        CategoryComboBox.Tag = ResourceStrings.LookupString(376749)
        ' 
        ' SpellChecker
        ' 
        SpellChecker.UserDictionary.FileName = ""
        ' 
        ' OptionsGroupBox
        ' 
        OptionsGroupBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        OptionsGroupBox.BackColor = Color.Transparent
        OptionsGroupBox.Controls.Add(ApplyButton)
        OptionsGroupBox.Controls.Add(HelpButton)
        OptionsGroupBox.Controls.Add(TertiaryButton)
        OptionsGroupBox.Controls.Add(SecondaryButton)
        OptionsGroupBox.Location = New Drawing.Point(372, 314)
        OptionsGroupBox.Name = ResourceStrings.LookupString(370431)
        OptionsGroupBox.Size = New Drawing.Size(355, 78)
        OptionsGroupBox.TabIndex = 23
        OptionsGroupBox.TabStop = False
        OptionsGroupBox.Text = ResourceStrings.LookupString(59800)
        ' 
        ' ParticipantCountLabel
        ' 
        ParticipantCountLabel.AutoSize = True
        ParticipantCountLabel.BackColor = Color.Transparent
        ParticipantCountLabel.ForeColor = Color.Red
        ParticipantCountLabel.Location = New Drawing.Point(15, 35)
        ParticipantCountLabel.Name = ResourceStrings.LookupString(370221)
        ParticipantCountLabel.Size = New Drawing.Size(113, 15)
        ParticipantCountLabel.TabIndex = 2
        ParticipantCountLabel.Text = ResourceStrings.LookupString(474470)
        ParticipantCountLabel.Visible = False
        ' 
        ' MainTabControl
        ' 
        MainTabControl.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        MainTabControl.Controls.Add(SettingsTab)
        MainTabControl.Controls.Add(ReviewTab)
        MainTabControl.Location = New Drawing.Point(1, 105)
        MainTabControl.Name = ResourceStrings.LookupString(143278)
        MainTabControl.SelectedIndex = 0
        MainTabControl.Size = New Drawing.Size(745, 488)
        MainTabControl.TabIndex = 6
        ' 
        ' SettingsTab
        ' 
        SettingsTab.Controls.Add(ModeComboBox)
        SettingsTab.Controls.Add(CloseButton)
        SettingsTab.Controls.Add(ActiveCheckBox)
        SettingsTab.Controls.Add(RemarkLabel)
        SettingsTab.Controls.Add(TitleTextBox)
        SettingsTab.Controls.Add(CancelButton)
        SettingsTab.Controls.Add(FooterLabel)
        SettingsTab.Controls.Add(RefreshButton)
        SettingsTab.Controls.Add(TitleLabel)
        SettingsTab.Controls.Add(OptionCheckBox)
        SettingsTab.Controls.Add(StatusLabel)
        SettingsTab.Controls.Add(OptionsGroupBox)
        SettingsTab.Controls.Add(HeadingLabel)
        SettingsTab.Controls.Add(lblTeilnehmer)
        SettingsTab.Controls.Add(DetailLabel)
        SettingsTab.Controls.Add(InfoLabel)
        SettingsTab.Controls.Add(SecondaryInputTextBox)
        SettingsTab.Controls.Add(InputTextBox)
        SettingsTab.Controls.Add(PrimaryButton)
        SettingsTab.Controls.Add(CommentTextBox)
        SettingsTab.Controls.Add(EntriesGrid)
        SettingsTab.Controls.Add(SummaryLabel)
        SettingsTab.Controls.Add(NoteLabel)
        SettingsTab.Controls.Add(StartDateTimePicker)
        SettingsTab.Controls.Add(CategoryComboBox)
        SettingsTab.Controls.Add(EndDateTimePicker)
        SettingsTab.Location = New Drawing.Point(4, 24)
        SettingsTab.Name = ResourceStrings.LookupString(240623)
        SettingsTab.Padding = New Padding(3)
        SettingsTab.Size = New Drawing.Size(737, 460)
        SettingsTab.TabIndex = 0
        SettingsTab.Text = ResourceStrings.LookupString(370190)
        SettingsTab.UseVisualStyleBackColor = True
        ' 
        ' RemarkLabel
        ' 
        RemarkLabel.AutoSize = True
        RemarkLabel.BackColor = Color.Transparent
        RemarkLabel.Location = New Drawing.Point(7, 303)
        RemarkLabel.Name = ResourceStrings.LookupString(147546)
        RemarkLabel.Size = New Drawing.Size(124, 15)
        RemarkLabel.TabIndex = 14
        RemarkLabel.Text = ResourceStrings.LookupString(474452)
        ' 
        ' TitleTextBox
        ' 
        TitleTextBox.Location = New Drawing.Point(7, 321)
        TitleTextBox.Name = ResourceStrings.LookupString(474447)
        TitleTextBox.Size = New Drawing.Size(354, 21)
        TitleTextBox.TabIndex = 15
        ' 
        ' ReviewTab
        ' 
        ReviewTab.Controls.Add(VisibleCheckBox)
        ReviewTab.Controls.Add(TargetLabel)
        ReviewTab.Controls.Add(TargetTextBox)
        ReviewTab.Controls.Add(AddButton)
        ReviewTab.Controls.Add(DateLabel)
        ReviewTab.Controls.Add(CodeLabel)
        ReviewTab.Controls.Add(AmountLabel)
        ReviewTab.Controls.Add(AmountTextBox)
        ReviewTab.Controls.Add(DateTextBox)
        ReviewTab.Controls.Add(CodeTextBox)
        ReviewTab.Controls.Add(RemarkTextBox)
        ReviewTab.Controls.Add(SearchTextBox)
        ReviewTab.Controls.Add(EntryGrid)
        ReviewTab.Controls.Add(HintLabel)
        ReviewTab.Controls.Add(OkButton)
        ReviewTab.Controls.Add(StatusLabel2)
        ReviewTab.Controls.Add(DescriptionLabel)
        ReviewTab.Controls.Add(NameTextBox)
        ReviewTab.Controls.Add(NoteLabel2)
        ReviewTab.Controls.Add(Label13)
        ReviewTab.Controls.Add(ReadOnlyNotesCaptionLabel)
        ReviewTab.Controls.Add(ValueLabel)
        ReviewTab.Controls.Add(UnitLabel)
        ReviewTab.Controls.Add(OptionsGroup)
        ReviewTab.Location = New Drawing.Point(4, 24)
        ReviewTab.Name = ResourceStrings.LookupString(239642)
        ReviewTab.Padding = New Padding(3)
        ReviewTab.Size = New Drawing.Size(737, 460)
        ReviewTab.TabIndex = 1
        ReviewTab.Text = ResourceStrings.LookupString(200495)
        ReviewTab.UseVisualStyleBackColor = True
        ' 
        ' TargetLabel
        ' 
        TargetLabel.AutoSize = True
        TargetLabel.BackColor = Color.Transparent
        TargetLabel.Location = New Drawing.Point(7, 303)
        TargetLabel.Name = ResourceStrings.LookupString(65690)
        TargetLabel.Size = New Drawing.Size(124, 15)
        TargetLabel.TabIndex = 12
        TargetLabel.Text = ResourceStrings.LookupString(474452)
        ' 
        ' TargetTextBox
        ' 
        TargetTextBox.Location = New Drawing.Point(7, 321)
        TargetTextBox.Name = ResourceStrings.LookupString(467634)
        TargetTextBox.Size = New Drawing.Size(354, 21)
        TargetTextBox.TabIndex = 13
        ' 
        ' AddButton
        ' 
        AddButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        AddButton.BackColor = SystemColors.Control
        AddButton.Enabled = False
        AddButton.Location = New Drawing.Point(559, 414)
        AddButton.Name = ResourceStrings.LookupString(368802)
        AddButton.Size = New Drawing.Size(168, 24)
        AddButton.TabIndex = 22
        AddButton.Text = ResourceStrings.LookupString(467622)
        AddButton.UseVisualStyleBackColor = True
        ' 
        ' DateLabel
        ' 
        DateLabel.AutoSize = True
        DateLabel.BackColor = Color.Transparent
        DateLabel.Location = New Drawing.Point(172, 79)
        DateLabel.Name = ResourceStrings.LookupString(370264)
        DateLabel.Size = New Drawing.Size(36, 15)
        DateLabel.TabIndex = 5
        DateLabel.Text = ResourceStrings.LookupString(33713)
        ' 
        ' CodeLabel
        ' 
        CodeLabel.AutoSize = True
        CodeLabel.BackColor = Color.Transparent
        CodeLabel.Location = New Drawing.Point(7, 79)
        CodeLabel.Name = ResourceStrings.LookupString(370240)
        CodeLabel.Size = New Drawing.Size(46, 15)
        CodeLabel.TabIndex = 3
        CodeLabel.Text = ResourceStrings.LookupString(33352)
        ' 
        ' AmountLabel
        ' 
        AmountLabel.AutoSize = True
        AmountLabel.BackColor = Color.Transparent
        AmountLabel.Location = New Drawing.Point(7, 201)
        AmountLabel.Name = ResourceStrings.LookupString(161400)
        AmountLabel.Size = New Drawing.Size(84, 15)
        AmountLabel.TabIndex = 10
        AmountLabel.Text = ResourceStrings.LookupString(53)
        ' 
        ' AmountTextBox
        ' 
        AmountTextBox.Enabled = False
        AmountTextBox.Location = New Drawing.Point(7, 220)
        AmountTextBox.Multiline = True
        AmountTextBox.Name = ResourceStrings.LookupString(368693)
        AmountTextBox.Size = New Drawing.Size(354, 76)
        AmountTextBox.TabIndex = 11
        ' 
        ' DateTextBox
        ' 
        DateTextBox.Enabled = False
        DateTextBox.Location = New Drawing.Point(7, 367)
        DateTextBox.Name = ResourceStrings.LookupString(467602)
        DateTextBox.Size = New Drawing.Size(354, 21)
        DateTextBox.TabIndex = 15
        ' 
        ' CodeTextBox
        ' 
        CodeTextBox.Enabled = False
        CodeTextBox.Location = New Drawing.Point(7, 31)
        CodeTextBox.Name = ResourceStrings.LookupString(467586)
        CodeTextBox.Size = New Drawing.Size(354, 21)
        CodeTextBox.TabIndex = 1
        ' 
        ' RemarkTextBox
        ' 
        RemarkTextBox.Enabled = False
        RemarkTextBox.Location = New Drawing.Point(7, 173)
        RemarkTextBox.Name = ResourceStrings.LookupString(368835)
        RemarkTextBox.Size = New Drawing.Size(354, 21)
        RemarkTextBox.TabIndex = 9
        ' 
        ' SearchTextBox
        ' 
        SearchTextBox.Enabled = False
        SearchTextBox.Location = New Drawing.Point(7, 125)
        SearchTextBox.Name = ResourceStrings.LookupString(368861)
        SearchTextBox.Size = New Drawing.Size(354, 21)
        SearchTextBox.TabIndex = 7
        ' 
        ' EntryGrid
        ' 
        EntryGrid.AllowUserToAddRows = False
        EntryGrid.AllowUserToDeleteRows = False
        EntryGrid.AllowUserToResizeRows = False
        EntryGrid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        EntryGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        EntryGrid.BackgroundColor = Color.White
        EntryGrid.BorderStyle = BorderStyle.Fixed3D
        EntryGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        EntryGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        EntryGrid.EditMode = DataGridViewEditMode.EditProgrammatically
        EntryGrid.EnableHeadersVisualStyles = False
        EntryGrid.GridColor = SystemColors.ActiveCaption
        EntryGrid.Location = New Drawing.Point(372, 30)
        EntryGrid.Name = ResourceStrings.LookupString(368817)
        EntryGrid.ReadOnly = True
        EntryGrid.RowHeadersVisible = False
        EntryGrid.RowTemplate.ReadOnly = True
        EntryGrid.ScrollBars = ScrollBars.Vertical
        EntryGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        EntryGrid.Size = New Drawing.Size(355, 266)
        EntryGrid.TabIndex = 20
        ' 
        ' HintLabel
        ' 
        HintLabel.AutoSize = True
        HintLabel.BackColor = Color.Transparent
        HintLabel.Location = New Drawing.Point(7, 12)
        HintLabel.Name = ResourceStrings.LookupString(71194)
        HintLabel.Size = New Drawing.Size(144, 15)
        HintLabel.TabIndex = 0
        HintLabel.Text = ResourceStrings.LookupString(12655)
        ' 
        ' DescriptionLabel
        ' 
        DescriptionLabel.AutoSize = True
        DescriptionLabel.BackColor = Color.Transparent
        DescriptionLabel.Location = New Drawing.Point(7, 107)
        DescriptionLabel.Name = ResourceStrings.LookupString(15774)
        DescriptionLabel.Size = New Drawing.Size(35, 15)
        DescriptionLabel.TabIndex = 6
        DescriptionLabel.Text = ResourceStrings.LookupString(376420)
        ' 
        ' NoteLabel2
        ' 
        NoteLabel2.AutoSize = True
        NoteLabel2.BackColor = Color.Transparent
        NoteLabel2.Location = New Drawing.Point(7, 154)
        NoteLabel2.Name = ResourceStrings.LookupString(66514)
        NoteLabel2.Size = New Drawing.Size(125, 15)
        NoteLabel2.TabIndex = 8
        NoteLabel2.Text = ResourceStrings.LookupString(376332)
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.BackColor = Color.Transparent
        Label13.Location = New Drawing.Point(372, 12)
        Label13.Name = ResourceStrings.LookupString(66304)
        Label13.Size = New Drawing.Size(92, 15)
        Label13.TabIndex = 19
        Label13.Text = ResourceStrings.LookupString(370614)
        ' 
        ' ReadOnlyNotesCaptionLabel
        ' 
        ReadOnlyNotesCaptionLabel.AutoSize = True
        ReadOnlyNotesCaptionLabel.BackColor = Color.Transparent
        ReadOnlyNotesCaptionLabel.Location = New Drawing.Point(7, 349)
        ReadOnlyNotesCaptionLabel.Name = ResourceStrings.LookupString(65572)
        ReadOnlyNotesCaptionLabel.Size = New Drawing.Size(74, 15)
        ReadOnlyNotesCaptionLabel.TabIndex = 14
        ReadOnlyNotesCaptionLabel.Text = ResourceStrings.LookupString(345844)
        ' 
        ' ValueLabel
        ' 
        ValueLabel.AutoSize = True
        ValueLabel.BackColor = Color.Transparent
        ValueLabel.Location = New Drawing.Point(173, 61)
        ValueLabel.Name = ResourceStrings.LookupString(65982)
        ValueLabel.Size = New Drawing.Size(64, 15)
        ValueLabel.TabIndex = 4
        ValueLabel.Text = ResourceStrings.LookupString(150109)
        ' 
        ' UnitLabel
        ' 
        UnitLabel.AutoSize = True
        UnitLabel.BackColor = Color.Transparent
        UnitLabel.Location = New Drawing.Point(7, 61)
        UnitLabel.Name = ResourceStrings.LookupString(161392)
        UnitLabel.Size = New Drawing.Size(87, 15)
        UnitLabel.TabIndex = 2
        UnitLabel.Text = ResourceStrings.LookupString(150122)
        ' 
        ' OptionsGroup
        ' 
        OptionsGroup.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        OptionsGroup.BackColor = Color.Transparent
        OptionsGroup.Controls.Add(ApplyButton2)
        OptionsGroup.Controls.Add(EnableCheckBox)
        OptionsGroup.Location = New Drawing.Point(372, 314)
        OptionsGroup.Name = ResourceStrings.LookupString(370424)
        OptionsGroup.Size = New Drawing.Size(355, 76)
        OptionsGroup.TabIndex = 21
        OptionsGroup.TabStop = False
        OptionsGroup.Text = ResourceStrings.LookupString(370415)
        ' 
        ' EnableCheckBox
        ' 
        EnableCheckBox.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        EnableCheckBox.AutoSize = True
        EnableCheckBox.BackColor = Color.Transparent
        EnableCheckBox.Location = New Drawing.Point(189, 33)
        EnableCheckBox.Name = ResourceStrings.LookupString(467697)
        EnableCheckBox.Size = New Drawing.Size(139, 19)
        EnableCheckBox.TabIndex = 1
        EnableCheckBox.Text = ResourceStrings.LookupString(369626)
        EnableCheckBox.UseVisualStyleBackColor = False
        EnableCheckBox.Visible = False
        ' 
        ' CaptionLabel
        ' 
        CaptionLabel.AutoSize = True
        CaptionLabel.BackColor = Color.Transparent
        CaptionLabel.Location = New Drawing.Point(581, 72)
        CaptionLabel.Name = ResourceStrings.LookupString(99680)
        CaptionLabel.Size = New Drawing.Size(133, 15)
        CaptionLabel.TabIndex = 5
        CaptionLabel.Text = ResourceStrings.LookupString(370591)
        ' 
        ' DialogButtons
        ' 
        DialogButtons.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        DialogButtons.AutoSize = True
        DialogButtons.BackColor = Color.Transparent
        DialogButtons.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DialogButtons.HasChanged = False
        DialogButtons.Location = New Drawing.Point(383, 603)
        DialogButtons.Margin = New Padding(0)
        DialogButtons.Name = ResourceStrings.LookupString(15079)
        DialogButtons.Size = New Drawing.Size(353, 34)
        DialogButtons.TabIndex = 8
        ' 
        ' StartDateTimePicker
        ' 
        StartDateTimePicker.AnderesDatum = Nothing
        StartDateTimePicker.AutoSize = True
        StartDateTimePicker.BackColor = Color.Transparent
        StartDateTimePicker.Davor = False
        StartDateTimePicker.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        StartDateTimePicker.IstAufgeklappt = False
        StartDateTimePicker.jvFormat = Nothing
        StartDateTimePicker.Location = New Drawing.Point(172, 79)
        StartDateTimePicker.Margin = New Padding(0)
        StartDateTimePicker.Name = ResourceStrings.LookupString(467681)
        StartDateTimePicker.Size = New Drawing.Size(150, 25)
        StartDateTimePicker.TabIndex = 7
        ' 
        ' EndDateTimePicker
        ' 
        EndDateTimePicker.AnderesDatum = Nothing
        EndDateTimePicker.AutoSize = True
        EndDateTimePicker.BackColor = Color.Transparent
        EndDateTimePicker.Davor = False
        EndDateTimePicker.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        EndDateTimePicker.IstAufgeklappt = False
        EndDateTimePicker.jvFormat = Nothing
        EndDateTimePicker.Location = New Drawing.Point(7, 79)
        EndDateTimePicker.Margin = New Padding(0)
        EndDateTimePicker.Name = ResourceStrings.LookupString(467668)
        EndDateTimePicker.Size = New Drawing.Size(150, 25)
        EndDateTimePicker.TabIndex = 5
        ' 
        ' JvCboNavII1
        ' 
        JvCboNavII1.AutoSize = True
        JvCboNavII1.AutoSizeMode = AutoSizeMode.GrowAndShrink
        JvCboNavII1.BackColor = Color.Transparent
        JvCboNavII1.Font = New Drawing.Font(ResourceStrings.LookupString(19988), 8.25F)
        JvCboNavII1.Location = New Drawing.Point(12, 13)
        JvCboNavII1.Margin = New Padding(2, 3, 2, 3)
        JvCboNavII1.Name = ResourceStrings.LookupString(14989)
        JvCboNavII1.Size = New Drawing.Size(350, 26)
        JvCboNavII1.TabIndex = 0
        ' 
        ' TitleLabel2
        ' 
        TitleLabel2.AutoSize = True
        TitleLabel2.BackColor = Color.Transparent
        TitleLabel2.Location = New Drawing.Point(12, 16)
        TitleLabel2.Margin = New Padding(0)
        TitleLabel2.Name = ResourceStrings.LookupString(15089)
        TitleLabel2.Size = New Drawing.Size(68, 26)
        TitleLabel2.TabIndex = 1
        TitleLabel2.Visible = False
        ' 
        ' frmUnterweisung
        ' 
        AllowDrop = True
        AutoScaleDimensions = New Drawing.SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        BackColor = SystemColors.Control
        ClientSize = New Drawing.Size(748, 651)
        Controls.Add(DialogButtons)
        Controls.Add(CaptionLabel)
        Controls.Add(MainTabControl)
        Controls.Add(lblZugeordnet)
        Controls.Add(LogoPictureBox)
        Controls.Add(JvCboNavII1)
        Controls.Add(TitleLabel2)
        Controls.Add(DragDropButton)
        Controls.Add(ContentPanel)
        Controls.Add(ParticipantCountLabel)
        ' The binding's property and setting names are hidden strings (empty here, which Binding refuses); the window
        ' reads its position plainly below and stores it on closing (SaveFormOnClosing), so the binding is skipped.
        'DataBindings.Add(New Binding(ResourceStrings.LookupString(15080), My.MySettings.Default, ResourceStrings.LookupString(27241), True, DataSourceUpdateMode.OnPropertyChanged))
        DoubleBuffered = True
        Font = New Drawing.Font(ResourceStrings.LookupString(19988), 9F)
        KeyPreview = True
        Location = My.MySettings.Default.frmUnterweisung
        MaximizeBox = False
        MaximumSize = New Drawing.Size(764, 2115)
        MinimizeBox = False
        MinimumSize = New Drawing.Size(764, 690)
        Name = ResourceStrings.LookupString(27241)
        ShowInTaskbar = False
        Text = ResourceStrings.LookupString(80151)
        CType(EntriesGrid, ComponentModel.ISupportInitialize).EndInit()
        CType(LogoPictureBox, ComponentModel.ISupportInitialize).EndInit()
        ItemContextMenu.ResumeLayout(False)
        CType(SpellChecker, ComponentModel.ISupportInitialize).EndInit()
        OptionsGroupBox.ResumeLayout(False)
        MainTabControl.ResumeLayout(False)
        SettingsTab.ResumeLayout(False)
        SettingsTab.PerformLayout()
        ReviewTab.ResumeLayout(False)
        ReviewTab.PerformLayout()
        CType(EntryGrid, ComponentModel.ISupportInitialize).EndInit()
        OptionsGroup.ResumeLayout(False)
        OptionsGroup.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
