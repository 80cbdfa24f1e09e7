Imports C1.Win.C1SpellChecker

Partial Public Class PsaForm
    Inherits Wegweiser.frmParGrand

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PsaForm))
        Me.HeaderLabel = New System.Windows.Forms.[Label]()
        Me.FirstInputBox = New System.Windows.Forms.[TextBox]()
        Me.SecondInputBox = New System.Windows.Forms.[TextBox]()
        Me.FirstCaptionLabel = New System.Windows.Forms.[Label]()
        Me.SecondCaptionLabel = New System.Windows.Forms.[Label]()
        Me.ThirdInputBox = New System.Windows.Forms.[TextBox]()
        Me.Label4 = New System.Windows.Forms.[Label]()
        Me.ThirdCaptionLabel = New System.Windows.Forms.[Label]()
        Me.FourthInputBox = New System.Windows.Forms.[TextBox]()
        Me.FourthCaptionLabel = New System.Windows.Forms.[Label]()
        Me.FifthCaptionLabel = New System.Windows.Forms.[Label]()
        Me.MainGrid = New System.Windows.Forms.DataGridView()
        Me.SixthCaptionLabel = New System.Windows.Forms.[Label]()
        Me.SeventhCaptionLabel = New System.Windows.Forms.[Label]()
        Me.SecondaryGrid = New System.Windows.Forms.DataGridView()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.EighthCaptionLabel = New System.Windows.Forms.[Label]()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.TenthButton = New System.Windows.Forms.Button()
        Me.DatumHolder = New lorreVel.jvDatum()
        Me.FifthInputBox = New System.Windows.Forms.[TextBox]()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ThirteenthButton = New System.Windows.Forms.Button()
        Me.FourteenthButton = New System.Windows.Forms.Button()
        Me.FifteenthButton = New System.Windows.Forms.Button()
        Me.SixteenthButton = New System.Windows.Forms.Button()
        Me.NinthCaptionLabel = New System.Windows.Forms.[Label]()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.ZweiButtonPanel = New Wegweiser.jvZweiButtons()
        Me.TenthCaptionLabel = New System.Windows.Forms.[Label]()
        Me.EleventhCaptionLabel = New System.Windows.Forms.[Label]()
        Me.ThirdGrid = New System.Windows.Forms.DataGridView()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.SpellChecker = New C1.Win.C1SpellChecker.C1SpellChecker(Me._components)
        Me.FirstComboBox = New System.Windows.Forms.ComboBox()
        Me.EleventhButton = New System.Windows.Forms.Button()
        Me.TwelfthButton = New System.Windows.Forms.Button()
        Me.FourthGrid = New System.Windows.Forms.DataGridView()
        Me.TwelfthCaptionLabel = New System.Windows.Forms.Label()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondaryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridContextMenu.SuspendLayout()
        CType(Me.ThirdGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpellChecker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FourthGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject(ResourceStrings.LookupString(610)), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(613, 5)
        Me.Panel1.Size = New System.Drawing.Size(120, 60)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Size = New System.Drawing.Size(73, 30)
        Me.JvLblTtl1.TabIndex = 0
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(546, 16)
        Me.picF1.Margin = New System.Windows.Forms.Padding(4)
        '
        'PicBox1
        '
        Me.PicBox1.Location = New System.Drawing.Point(318, 334)
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 70)
        Me.HeaderLabel.Name = ResourceStrings.LookupString(14046)
        Me.HeaderLabel.Size = New System.Drawing.Size(88, 15)
        Me.HeaderLabel.TabIndex = 4
        Me.HeaderLabel.Text = ResourceStrings.LookupString(14020)
        '
        'FirstInputBox
        '
        Me.FirstInputBox.Location = New System.Drawing.Point(493, 111)
        Me.FirstInputBox.Name = ResourceStrings.LookupString(386681)
        Me.FirstInputBox.Size = New System.Drawing.Size(240, 21)
        Me.FirstInputBox.TabIndex = 15
        Me.HintToolTip.SetToolTip(Me.FirstInputBox, ResourceStrings.LookupString(386664))
        '
        'SecondInputBox
        '
        Me.SecondInputBox.Location = New System.Drawing.Point(12, 111)
        Me.SecondInputBox.Name = ResourceStrings.LookupString(386999)
        Me.SecondInputBox.Size = New System.Drawing.Size(355, 21)
        Me.SecondInputBox.TabIndex = 6
        Me.HintToolTip.SetToolTip(Me.SecondInputBox, ResourceStrings.LookupString(387005))
        '
        'FirstCaptionLabel
        '
        Me.FirstCaptionLabel.AutoSize = True
        Me.FirstCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstCaptionLabel.Location = New System.Drawing.Point(377, 191)
        Me.FirstCaptionLabel.Name = ResourceStrings.LookupString(66277)
        Me.FirstCaptionLabel.Size = New System.Drawing.Size(63, 15)
        Me.FirstCaptionLabel.TabIndex = 20
        Me.FirstCaptionLabel.Text = ResourceStrings.LookupString(13638)
        '
        'SecondCaptionLabel
        '
        Me.SecondCaptionLabel.AutoSize = True
        Me.SecondCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondCaptionLabel.Location = New System.Drawing.Point(12, 94)
        Me.SecondCaptionLabel.Name = ResourceStrings.LookupString(13878)
        Me.SecondCaptionLabel.Size = New System.Drawing.Size(78, 15)
        Me.SecondCaptionLabel.TabIndex = 5
        Me.SecondCaptionLabel.Text = ResourceStrings.LookupString(13887)
        '
        'ThirdInputBox
        '
        Me.ThirdInputBox.Location = New System.Drawing.Point(377, 159)
        Me.ThirdInputBox.Name = ResourceStrings.LookupString(386965)
        Me.ThirdInputBox.Size = New System.Drawing.Size(177, 21)
        Me.ThirdInputBox.TabIndex = 17
        Me.HintToolTip.SetToolTip(Me.ThirdInputBox, ResourceStrings.LookupString(386951))
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(377, 94)
        Me.Label4.Name = ResourceStrings.LookupString(13586)
        Me.Label4.Size = New System.Drawing.Size(85, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = ResourceStrings.LookupString(387045)
        Me.HintToolTip.SetToolTip(Me.Label4, ResourceStrings.LookupString(387031))
        '
        'ThirdCaptionLabel
        '
        Me.ThirdCaptionLabel.AutoSize = True
        Me.ThirdCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdCaptionLabel.Location = New System.Drawing.Point(493, 94)
        Me.ThirdCaptionLabel.Name = ResourceStrings.LookupString(13644)
        Me.ThirdCaptionLabel.Size = New System.Drawing.Size(61, 15)
        Me.ThirdCaptionLabel.TabIndex = 13
        Me.ThirdCaptionLabel.Text = ResourceStrings.LookupString(157308)
        '
        'FourthInputBox
        '
        Me.FourthInputBox.Location = New System.Drawing.Point(562, 159)
        Me.FourthInputBox.Name = ResourceStrings.LookupString(387013)
        Me.FourthInputBox.Size = New System.Drawing.Size(171, 21)
        Me.FourthInputBox.TabIndex = 19
        Me.HintToolTip.SetToolTip(Me.FourthInputBox, ResourceStrings.LookupString(386868))
        '
        'FourthCaptionLabel
        '
        Me.FourthCaptionLabel.AutoSize = True
        Me.FourthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.FourthCaptionLabel.Location = New System.Drawing.Point(377, 141)
        Me.FourthCaptionLabel.Name = ResourceStrings.LookupString(64293)
        Me.FourthCaptionLabel.Size = New System.Drawing.Size(53, 15)
        Me.FourthCaptionLabel.TabIndex = 16
        Me.FourthCaptionLabel.Text = ResourceStrings.LookupString(157265)
        '
        'FifthCaptionLabel
        '
        Me.FifthCaptionLabel.AutoSize = True
        Me.FifthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.FifthCaptionLabel.Location = New System.Drawing.Point(569, 141)
        Me.FifthCaptionLabel.Name = ResourceStrings.LookupString(71503)
        Me.FifthCaptionLabel.Size = New System.Drawing.Size(69, 15)
        Me.FifthCaptionLabel.TabIndex = 18
        Me.FifthCaptionLabel.Text = ResourceStrings.LookupString(157255)
        '
        'MainGrid
        '
        Me.MainGrid.AllowUserToAddRows = False
        Me.MainGrid.AllowUserToDeleteRows = False
        Me.MainGrid.AllowUserToResizeRows = False
        Me.MainGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)), System.Windows.Forms.AnchorStyles)
        Me.MainGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.MainGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.MainGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MainGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.MainGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.MainGrid.Location = New System.Drawing.Point(12, 564)
        Me.MainGrid.Name = ResourceStrings.LookupString(157258)
        Me.MainGrid.RowHeadersVisible = False
        Me.MainGrid.RowHeadersWidth = 4
        Me.MainGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MainGrid.Size = New System.Drawing.Size(618, 101)
        Me.MainGrid.TabIndex = 39
        Me.MainGrid.TabStop = False
        '
        'SixthCaptionLabel
        '
        Me.SixthCaptionLabel.AutoSize = True
        Me.SixthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SixthCaptionLabel.Location = New System.Drawing.Point(12, 543)
        Me.SixthCaptionLabel.Name = ResourceStrings.LookupString(71194)
        Me.SixthCaptionLabel.Size = New System.Drawing.Size(181, 15)
        Me.SixthCaptionLabel.TabIndex = 34
        Me.SixthCaptionLabel.Text = ResourceStrings.LookupString(392427)
        '
        'SeventhCaptionLabel
        '
        Me.SeventhCaptionLabel.AutoSize = True
        Me.SeventhCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SeventhCaptionLabel.Location = New System.Drawing.Point(12, 409)
        Me.SeventhCaptionLabel.Name = ResourceStrings.LookupString(386857)
        Me.SeventhCaptionLabel.Size = New System.Drawing.Size(122, 15)
        Me.SeventhCaptionLabel.TabIndex = 28
        Me.SeventhCaptionLabel.Text = ResourceStrings.LookupString(385937)
        '
        'SecondaryGrid
        '
        Me.SecondaryGrid.AllowUserToAddRows = False
        Me.SecondaryGrid.AllowUserToDeleteRows = False
        Me.SecondaryGrid.AllowUserToResizeColumns = False
        Me.SecondaryGrid.AllowUserToResizeRows = False
        Me.SecondaryGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.SecondaryGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.SecondaryGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SecondaryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SecondaryGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.SecondaryGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.SecondaryGrid.Location = New System.Drawing.Point(12, 430)
        Me.SecondaryGrid.Name = ResourceStrings.LookupString(157681)
        Me.SecondaryGrid.RowHeadersVisible = False
        Me.SecondaryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SecondaryGrid.Size = New System.Drawing.Size(618, 105)
        Me.SecondaryGrid.TabIndex = 33
        Me.SecondaryGrid.TabStop = False
        '
        'FirstButton
        '
        Me.FirstButton.BackColor = System.Drawing.Color.Transparent
        Me.FirstButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FirstButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FirstButton.Location = New System.Drawing.Point(634, 562)
        Me.FirstButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FirstButton.Name = ResourceStrings.LookupString(157661)
        Me.FirstButton.Size = New System.Drawing.Size(100, 26)
        Me.FirstButton.TabIndex = 35
        Me.FirstButton.Text = ResourceStrings.LookupString(71421)
        Me.HintToolTip.SetToolTip(Me.FirstButton, ResourceStrings.LookupString(157647))
        Me.FirstButton.UseVisualStyleBackColor = False
        '
        'SecondButton
        '
        Me.SecondButton.BackColor = System.Drawing.Color.Transparent
        Me.SecondButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SecondButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SecondButton.Location = New System.Drawing.Point(634, 616)
        Me.SecondButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SecondButton.Name = ResourceStrings.LookupString(157498)
        Me.SecondButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondButton.TabIndex = 37
        Me.SecondButton.Text = ResourceStrings.LookupString(41164)
        Me.HintToolTip.SetToolTip(Me.SecondButton, ResourceStrings.LookupString(157484))
        Me.SecondButton.UseVisualStyleBackColor = False
        '
        'ThirdButton
        '
        Me.ThirdButton.BackColor = System.Drawing.Color.Transparent
        Me.ThirdButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.ThirdButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ThirdButton.Location = New System.Drawing.Point(634, 643)
        Me.ThirdButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.ThirdButton.Name = ResourceStrings.LookupString(386847)
        Me.ThirdButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirdButton.TabIndex = 38
        Me.ThirdButton.Text = ResourceStrings.LookupString(110390)
        Me.HintToolTip.SetToolTip(Me.ThirdButton, ResourceStrings.LookupString(157558))
        Me.ThirdButton.UseVisualStyleBackColor = False
        '
        'EighthCaptionLabel
        '
        Me.EighthCaptionLabel.AutoSize = True
        Me.EighthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.EighthCaptionLabel.Location = New System.Drawing.Point(12, 140)
        Me.EighthCaptionLabel.Name = ResourceStrings.LookupString(386817)
        Me.EighthCaptionLabel.Size = New System.Drawing.Size(60, 15)
        Me.EighthCaptionLabel.TabIndex = 7
        Me.EighthCaptionLabel.Text = ResourceStrings.LookupString(386932)
        '
        'FourthButton
        '
        Me.FourthButton.BackColor = System.Drawing.Color.Transparent
        Me.FourthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FourthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FourthButton.Location = New System.Drawing.Point(634, 589)
        Me.FourthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FourthButton.Name = ResourceStrings.LookupString(157518)
        Me.FourthButton.Size = New System.Drawing.Size(100, 26)
        Me.FourthButton.TabIndex = 36
        Me.FourthButton.Text = ResourceStrings.LookupString(68467)
        Me.HintToolTip.SetToolTip(Me.FourthButton, ResourceStrings.LookupString(156863))
        Me.FourthButton.UseVisualStyleBackColor = False
        '
        'FifthButton
        '
        Me.FifthButton.BackColor = System.Drawing.Color.Transparent
        Me.FifthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FifthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FifthButton.Location = New System.Drawing.Point(634, 484)
        Me.FifthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FifthButton.Name = ResourceStrings.LookupString(156843)
        Me.FifthButton.Size = New System.Drawing.Size(100, 26)
        Me.FifthButton.TabIndex = 31
        Me.FifthButton.Text = ResourceStrings.LookupString(41164)
        Me.HintToolTip.SetToolTip(Me.FifthButton, ResourceStrings.LookupString(157484))
        Me.FifthButton.UseVisualStyleBackColor = False
        '
        'SixthButton
        '
        Me.SixthButton.BackColor = System.Drawing.Color.Transparent
        Me.SixthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SixthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SixthButton.Location = New System.Drawing.Point(634, 430)
        Me.SixthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SixthButton.Name = ResourceStrings.LookupString(156830)
        Me.SixthButton.Size = New System.Drawing.Size(100, 26)
        Me.SixthButton.TabIndex = 29
        Me.SixthButton.Text = ResourceStrings.LookupString(71421)
        Me.HintToolTip.SetToolTip(Me.SixthButton, ResourceStrings.LookupString(157647))
        Me.SixthButton.UseVisualStyleBackColor = False
        '
        'SeventhButton
        '
        Me.SeventhButton.BackColor = System.Drawing.Color.Transparent
        Me.SeventhButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SeventhButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SeventhButton.Location = New System.Drawing.Point(634, 457)
        Me.SeventhButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SeventhButton.Name = ResourceStrings.LookupString(156801)
        Me.SeventhButton.Size = New System.Drawing.Size(100, 26)
        Me.SeventhButton.TabIndex = 30
        Me.SeventhButton.Text = ResourceStrings.LookupString(68467)
        Me.HintToolTip.SetToolTip(Me.SeventhButton, ResourceStrings.LookupString(156863))
        Me.SeventhButton.UseVisualStyleBackColor = False
        '
        'EighthButton
        '
        Me.EighthButton.BackColor = System.Drawing.Color.Transparent
        Me.EighthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.EighthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EighthButton.Location = New System.Drawing.Point(634, 510)
        Me.EighthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.EighthButton.Name = ResourceStrings.LookupString(386938)
        Me.EighthButton.Size = New System.Drawing.Size(100, 26)
        Me.EighthButton.TabIndex = 32
        Me.EighthButton.Text = ResourceStrings.LookupString(110390)
        Me.HintToolTip.SetToolTip(Me.EighthButton, ResourceStrings.LookupString(157558))
        Me.EighthButton.UseVisualStyleBackColor = False
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.FirstRadioButton.Location = New System.Drawing.Point(24, 160)
        Me.FirstRadioButton.Name = ResourceStrings.LookupString(386925)
        Me.FirstRadioButton.Size = New System.Drawing.Size(209, 34)
        Me.FirstRadioButton.TabIndex = 8
        Me.FirstRadioButton.TabStop = True
        Me.FirstRadioButton.Text = ResourceStrings.LookupString(386899)
        Me.HintToolTip.SetToolTip(Me.FirstRadioButton, resources.GetString(ResourceStrings.LookupString(386223)))
        Me.FirstRadioButton.UseVisualStyleBackColor = False
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.SecondRadioButton.Location = New System.Drawing.Point(24, 197)
        Me.SecondRadioButton.Name = ResourceStrings.LookupString(386205)
        Me.SecondRadioButton.Size = New System.Drawing.Size(239, 19)
        Me.SecondRadioButton.TabIndex = 9
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = ResourceStrings.LookupString(386180)
        Me.HintToolTip.SetToolTip(Me.SecondRadioButton, ResourceStrings.LookupString(386283))
        Me.SecondRadioButton.UseVisualStyleBackColor = False
        '
        'ThirdRadioButton
        '
        Me.ThirdRadioButton.AutoSize = True
        Me.ThirdRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.ThirdRadioButton.Location = New System.Drawing.Point(24, 221)
        Me.ThirdRadioButton.Name = ResourceStrings.LookupString(386138)
        Me.ThirdRadioButton.Size = New System.Drawing.Size(293, 34)
        Me.ThirdRadioButton.TabIndex = 10
        Me.ThirdRadioButton.TabStop = True
        Me.ThirdRadioButton.Text = ResourceStrings.LookupString(386113)
        Me.HintToolTip.SetToolTip(Me.ThirdRadioButton, resources.GetString(ResourceStrings.LookupString(386533)))
        Me.ThirdRadioButton.UseVisualStyleBackColor = False
        '
        'NinthButton
        '
        Me.NinthButton.BackColor = System.Drawing.Color.Transparent
        Me.NinthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.NinthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NinthButton.Location = New System.Drawing.Point(634, 314)
        Me.NinthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.NinthButton.Name = ResourceStrings.LookupString(386516)
        Me.NinthButton.Size = New System.Drawing.Size(100, 26)
        Me.NinthButton.TabIndex = 25
        Me.NinthButton.Text = ResourceStrings.LookupString(41164)
        Me.HintToolTip.SetToolTip(Me.NinthButton, ResourceStrings.LookupString(386499))
        Me.NinthButton.UseVisualStyleBackColor = False
        '
        'TenthButton
        '
        Me.TenthButton.BackColor = System.Drawing.Color.Transparent
        Me.TenthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.TenthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TenthButton.Location = New System.Drawing.Point(635, 285)
        Me.TenthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.TenthButton.Name = ResourceStrings.LookupString(386321)
        Me.TenthButton.Size = New System.Drawing.Size(100, 26)
        Me.TenthButton.TabIndex = 24
        Me.TenthButton.Text = ResourceStrings.LookupString(71421)
        Me.HintToolTip.SetToolTip(Me.TenthButton, ResourceStrings.LookupString(386308))
        Me.TenthButton.UseVisualStyleBackColor = False
        '
        'DatumHolder
        '
        Me.DatumHolder.AnderesDatum = Nothing
        Me.DatumHolder.AutoSize = True
        Me.DatumHolder.BackColor = System.Drawing.Color.Transparent
        Me.DatumHolder.Davor = False
        Me.DatumHolder.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatumHolder.IstAufgeklappt = False
        Me.DatumHolder.jvFormat = Nothing
        Me.DatumHolder.Location = New System.Drawing.Point(377, 111)
        Me.DatumHolder.Margin = New System.Windows.Forms.Padding(0)
        Me.DatumHolder.Name = ResourceStrings.LookupString(386403)
        Me.DatumHolder.Size = New System.Drawing.Size(166, 28)
        Me.DatumHolder.TabIndex = 14
        Me.HintToolTip.SetToolTip(Me.DatumHolder, ResourceStrings.LookupString(386399))
        '
        'FifthInputBox
        '
        Me.FifthInputBox.AcceptsReturn = True
        Me.FifthInputBox.ContextMenuStrip = Me.GridContextMenu
        Me.FifthInputBox.Location = New System.Drawing.Point(377, 208)
        Me.FifthInputBox.MaxLength = 400
        Me.FifthInputBox.Multiline = True
        Me.FifthInputBox.Name = ResourceStrings.LookupString(387761)
        Me.FifthInputBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FifthInputBox.Size = New System.Drawing.Size(357, 50)
        Me.SpellChecker.SetSpellChecking(Me.FifthInputBox, True)
        Me.FifthInputBox.TabIndex = 21
        Me.HintToolTip.SetToolTip(Me.FifthInputBox, ResourceStrings.LookupString(387745))
        '
        'GridContextMenu
        '
        Me.GridContextMenu.ImageScalingSize = New System.Drawing.Size(18, 18)
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.FirstMenuSeparator, Me.SecondMenuItem, Me.ThirdMenuItem, Me.FourthMenuItem, Me.SecondMenuSeparator})
        Me.GridContextMenu.Name = ResourceStrings.LookupString(13345)
        Me.GridContextMenu.Size = New System.Drawing.Size(151, 112)
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347813)), System.Drawing.Image)
        Me.FirstMenuItem.Name = ResourceStrings.LookupString(13332)
        Me.FirstMenuItem.Size = New System.Drawing.Size(150, 24)
        Me.FirstMenuItem.Text = ResourceStrings.LookupString(13313)
        '
        'FirstMenuSeparator
        '
        Me.FirstMenuSeparator.Name = ResourceStrings.LookupString(13428)
        Me.FirstMenuSeparator.Size = New System.Drawing.Size(147, 6)
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347804)), System.Drawing.Image)
        Me.SecondMenuItem.Name = ResourceStrings.LookupString(13408)
        Me.SecondMenuItem.Size = New System.Drawing.Size(150, 24)
        Me.SecondMenuItem.Text = ResourceStrings.LookupString(13405)
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347891)), System.Drawing.Image)
        Me.ThirdMenuItem.Name = ResourceStrings.LookupString(13376)
        Me.ThirdMenuItem.Size = New System.Drawing.Size(150, 24)
        Me.ThirdMenuItem.Text = ResourceStrings.LookupString(13757)
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Image = CType(resources.GetObject(ResourceStrings.LookupString(347882)), System.Drawing.Image)
        Me.FourthMenuItem.Name = ResourceStrings.LookupString(13732)
        Me.FourthMenuItem.Size = New System.Drawing.Size(150, 24)
        Me.FourthMenuItem.Text = ResourceStrings.LookupString(13713)
        '
        'SecondMenuSeparator
        '
        Me.SecondMenuSeparator.Name = ResourceStrings.LookupString(13703)
        Me.SecondMenuSeparator.Size = New System.Drawing.Size(147, 6)
        '
        'ThirteenthButton
        '
        Me.ThirteenthButton.BackColor = System.Drawing.Color.Transparent
        Me.ThirteenthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.ThirteenthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ThirteenthButton.Location = New System.Drawing.Point(634, 483)
        Me.ThirteenthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.ThirteenthButton.Name = ResourceStrings.LookupString(158245)
        Me.ThirteenthButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirteenthButton.TabIndex = 33
        Me.ThirteenthButton.Text = ResourceStrings.LookupString(41164)
        Me.HintToolTip.SetToolTip(Me.ThirteenthButton, ResourceStrings.LookupString(157484))
        Me.ThirteenthButton.UseVisualStyleBackColor = False
        '
        'FourteenthButton
        '
        Me.FourteenthButton.BackColor = System.Drawing.Color.Transparent
        Me.FourteenthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FourteenthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FourteenthButton.Location = New System.Drawing.Point(634, 429)
        Me.FourteenthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FourteenthButton.Name = ResourceStrings.LookupString(158257)
        Me.FourteenthButton.Size = New System.Drawing.Size(100, 26)
        Me.FourteenthButton.TabIndex = 31
        Me.FourteenthButton.Text = ResourceStrings.LookupString(71421)
        Me.HintToolTip.SetToolTip(Me.FourteenthButton, ResourceStrings.LookupString(157647))
        Me.FourteenthButton.UseVisualStyleBackColor = False
        '
        'FifteenthButton
        '
        Me.FifteenthButton.BackColor = System.Drawing.Color.Transparent
        Me.FifteenthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FifteenthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FifteenthButton.Location = New System.Drawing.Point(634, 456)
        Me.FifteenthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FifteenthButton.Name = ResourceStrings.LookupString(387719)
        Me.FifteenthButton.Size = New System.Drawing.Size(100, 26)
        Me.FifteenthButton.TabIndex = 32
        Me.FifteenthButton.Text = ResourceStrings.LookupString(68467)
        Me.HintToolTip.SetToolTip(Me.FifteenthButton, ResourceStrings.LookupString(156863))
        Me.FifteenthButton.UseVisualStyleBackColor = False
        '
        'SixteenthButton
        '
        Me.SixteenthButton.BackColor = System.Drawing.Color.Transparent
        Me.SixteenthButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SixteenthButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SixteenthButton.Location = New System.Drawing.Point(634, 510)
        Me.SixteenthButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SixteenthButton.Name = ResourceStrings.LookupString(387722)
        Me.SixteenthButton.Size = New System.Drawing.Size(100, 26)
        Me.SixteenthButton.TabIndex = 34
        Me.SixteenthButton.Text = ResourceStrings.LookupString(110390)
        Me.HintToolTip.SetToolTip(Me.SixteenthButton, ResourceStrings.LookupString(157558))
        Me.SixteenthButton.UseVisualStyleBackColor = False
        '
        'NinthCaptionLabel
        '
        Me.NinthCaptionLabel.AutoSize = True
        Me.NinthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.NinthCaptionLabel.Location = New System.Drawing.Point(12, 382)
        Me.NinthCaptionLabel.Name = ResourceStrings.LookupString(387836)
        Me.NinthCaptionLabel.Size = New System.Drawing.Size(115, 15)
        Me.NinthCaptionLabel.TabIndex = 27
        Me.NinthCaptionLabel.Text = ResourceStrings.LookupString(387809)
        '
        'ZweiButtonPanel
        '
        Me.ZweiButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ZweiButtonPanel.AutoSize = True
        Me.ZweiButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ZweiButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ZweiButtonPanel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZweiButtonPanel.HasChanged = False
        Me.ZweiButtonPanel.Location = New System.Drawing.Point(376, 685)
        Me.ZweiButtonPanel.Margin = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.ZweiButtonPanel.Name = ResourceStrings.LookupString(15079)
        Me.ZweiButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ZweiButtonPanel.TabIndex = 42
        '
        'TenthCaptionLabel
        '
        Me.TenthCaptionLabel.AutoSize = True
        Me.TenthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.TenthCaptionLabel.Location = New System.Drawing.Point(377, 268)
        Me.TenthCaptionLabel.Name = ResourceStrings.LookupString(19975)
        Me.TenthCaptionLabel.Size = New System.Drawing.Size(226, 15)
        Me.TenthCaptionLabel.TabIndex = 22
        Me.TenthCaptionLabel.Text = ResourceStrings.LookupString(387806)
        '
        'EleventhCaptionLabel
        '
        Me.EleventhCaptionLabel.AutoSize = True
        Me.EleventhCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.EleventhCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.EleventhCaptionLabel.Location = New System.Drawing.Point(21, 268)
        Me.EleventhCaptionLabel.Name = ResourceStrings.LookupString(8883)
        Me.EleventhCaptionLabel.Size = New System.Drawing.Size(303, 90)
        Me.EleventhCaptionLabel.TabIndex = 26
        Me.EleventhCaptionLabel.Text = resources.GetString(ResourceStrings.LookupString(387623))
        '
        'ThirdGrid
        '
        Me.ThirdGrid.AllowUserToAddRows = False
        Me.ThirdGrid.AllowUserToDeleteRows = False
        Me.ThirdGrid.AllowUserToResizeColumns = False
        Me.ThirdGrid.AllowUserToResizeRows = False
        Me.ThirdGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ThirdGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.ThirdGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ThirdGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ThirdGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.ThirdGrid.Location = New System.Drawing.Point(377, 286)
        Me.ThirdGrid.Name = ResourceStrings.LookupString(387627)
        Me.ThirdGrid.RowHeadersVisible = False
        Me.ThirdGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ThirdGrid.Size = New System.Drawing.Size(253, 114)
        Me.ThirdGrid.TabIndex = 23
        Me.ThirdGrid.TabStop = False
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 17)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = ResourceStrings.LookupString(14989)
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'SpellChecker
        '
        Me.SpellChecker.UserDictionary.FileName = ""
        '
        'FirstComboBox
        '
        Me.FirstComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FirstComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FirstComboBox.DropDownWidth = 180
        Me.FirstComboBox.FormattingEnabled = True
        Me.FirstComboBox.Location = New System.Drawing.Point(636, 286)
        Me.FirstComboBox.Name = ResourceStrings.LookupString(158677)
        Me.FirstComboBox.Size = New System.Drawing.Size(98, 23)
        Me.FirstComboBox.TabIndex = 24
        Me.FirstComboBox.Text = ResourceStrings.LookupString(158661)
        Me.FirstComboBox.Visible = False
        '
        'EleventhButton
        '
        Me.EleventhButton.AllowDrop = True
        Me.EleventhButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EleventhButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EleventhButton.Location = New System.Drawing.Point(12, 685)
        Me.EleventhButton.Name = ResourceStrings.LookupString(14301)
        Me.EleventhButton.Size = New System.Drawing.Size(175, 32)
        Me.EleventhButton.TabIndex = 90
        Me.EleventhButton.Text = ResourceStrings.LookupString(14272)
        Me.EleventhButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EleventhButton.UseVisualStyleBackColor = True
        '
        'TwelfthButton
        '
        Me.TwelfthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TwelfthButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TwelfthButton.Location = New System.Drawing.Point(192, 685)
        Me.TwelfthButton.Name = ResourceStrings.LookupString(53785)
        Me.TwelfthButton.Size = New System.Drawing.Size(175, 32)
        Me.TwelfthButton.TabIndex = 91
        Me.TwelfthButton.Text = ResourceStrings.LookupString(13488)
        Me.TwelfthButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TwelfthButton.UseVisualStyleBackColor = True
        '
        'FourthGrid
        '
        Me.FourthGrid.AllowUserToAddRows = False
        Me.FourthGrid.AllowUserToDeleteRows = False
        Me.FourthGrid.AllowUserToResizeColumns = False
        Me.FourthGrid.AllowUserToResizeRows = False
        Me.FourthGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top) _
                        Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FourthGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.FourthGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.FourthGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FourthGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FourthGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.FourthGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.FourthGrid.Location = New System.Drawing.Point(12, 431)
        Me.FourthGrid.Name = ResourceStrings.LookupString(158400)
        Me.FourthGrid.RowHeadersVisible = False
        Me.FourthGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FourthGrid.Size = New System.Drawing.Size(618, 242)
        Me.FourthGrid.TabIndex = 92
        Me.FourthGrid.TabStop = False
        '
        'TwelfthCaptionLabel
        '
        Me.TwelfthCaptionLabel.AutoSize = True
        Me.TwelfthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.TwelfthCaptionLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TwelfthCaptionLabel.ForeColor = System.Drawing.Color.Blue
        Me.TwelfthCaptionLabel.Location = New System.Drawing.Point(373, 72)
        Me.TwelfthCaptionLabel.Name = ResourceStrings.LookupString(65572)
        Me.TwelfthCaptionLabel.Size = New System.Drawing.Size(194, 15)
        Me.TwelfthCaptionLabel.TabIndex = 11
        Me.TwelfthCaptionLabel.Text = ResourceStrings.LookupString(387600)
        '
        'PsaForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(745, 728)
        Me.Controls.Add(Me.ThirteenthButton)
        Me.Controls.Add(Me.FourteenthButton)
        Me.Controls.Add(Me.FifteenthButton)
        Me.Controls.Add(Me.SixteenthButton)
        Me.Controls.Add(Me.FourthGrid)
        Me.Controls.Add(Me.FirstInputBox)
        Me.Controls.Add(Me.ThirdCaptionLabel)
        Me.Controls.Add(Me.TwelfthButton)
        Me.Controls.Add(Me.EleventhButton)
        Me.Controls.Add(Me.FirstComboBox)
        Me.Controls.Add(Me.FifthInputBox)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.TwelfthCaptionLabel)
        Me.Controls.Add(Me.ThirdGrid)
        Me.Controls.Add(Me.DatumHolder)
        Me.Controls.Add(Me.EleventhCaptionLabel)
        Me.Controls.Add(Me.NinthButton)
        Me.Controls.Add(Me.TenthButton)
        Me.Controls.Add(Me.TenthCaptionLabel)
        Me.Controls.Add(Me.ThirdRadioButton)
        Me.Controls.Add(Me.SecondRadioButton)
        Me.Controls.Add(Me.FirstRadioButton)
        Me.Controls.Add(Me.ZweiButtonPanel)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.SixthButton)
        Me.Controls.Add(Me.SeventhButton)
        Me.Controls.Add(Me.EighthButton)
        Me.Controls.Add(Me.SecondaryGrid)
        Me.Controls.Add(Me.SixthCaptionLabel)
        Me.Controls.Add(Me.SeventhCaptionLabel)
        Me.Controls.Add(Me.MainGrid)
        Me.Controls.Add(Me.NinthCaptionLabel)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.FifthCaptionLabel)
        Me.Controls.Add(Me.FirstCaptionLabel)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.FourthCaptionLabel)
        Me.Controls.Add(Me.SecondCaptionLabel)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.FourthInputBox)
        Me.Controls.Add(Me.FirstButton)
        Me.Controls.Add(Me.SecondInputBox)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.ThirdInputBox)
        Me.Controls.Add(Me.EighthCaptionLabel)
        Me.Controls.Add(Me.Label4)
        ' The binding's property and setting names are hidden strings (empty here, which Binding refuses); the window
        ' reads its position plainly below and stores it on closing, so the binding is skipped.
        'Me.DataBindings.Add(New System.Windows.Forms.Binding(ResourceStrings.LookupString(15080), Global.Wegweiser.My.MySettings.Default, ResourceStrings.LookupString(25064), True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Icon = CType(resources.GetObject(ResourceStrings.LookupString(982)), System.Drawing.Icon)
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmPsa
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(761, 1279)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(761, 767)
        Me.Name = ResourceStrings.LookupString(25064)
        Me.ShowInTaskbar = False
        Me.Text = ResourceStrings.LookupString(387696)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.EighthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.ThirdInputBox, 0)
        Me.Controls.SetChildIndex(Me.HeaderLabel, 0)
        Me.Controls.SetChildIndex(Me.SecondInputBox, 0)
        Me.Controls.SetChildIndex(Me.FirstButton, 0)
        Me.Controls.SetChildIndex(Me.FourthInputBox, 0)
        Me.Controls.SetChildIndex(Me.FourthButton, 0)
        Me.Controls.SetChildIndex(Me.SecondCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.FourthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.SecondButton, 0)
        Me.Controls.SetChildIndex(Me.FirstCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.FifthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.ThirdButton, 0)
        Me.Controls.SetChildIndex(Me.NinthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.MainGrid, 0)
        Me.Controls.SetChildIndex(Me.SeventhCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.SixthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.SecondaryGrid, 0)
        Me.Controls.SetChildIndex(Me.EighthButton, 0)
        Me.Controls.SetChildIndex(Me.SeventhButton, 0)
        Me.Controls.SetChildIndex(Me.SixthButton, 0)
        Me.Controls.SetChildIndex(Me.FifthButton, 0)
        Me.Controls.SetChildIndex(Me.ZweiButtonPanel, 0)
        Me.Controls.SetChildIndex(Me.FirstRadioButton, 0)
        Me.Controls.SetChildIndex(Me.SecondRadioButton, 0)
        Me.Controls.SetChildIndex(Me.ThirdRadioButton, 0)
        Me.Controls.SetChildIndex(Me.TenthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.TenthButton, 0)
        Me.Controls.SetChildIndex(Me.NinthButton, 0)
        Me.Controls.SetChildIndex(Me.EleventhCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.DatumHolder, 0)
        Me.Controls.SetChildIndex(Me.ThirdGrid, 0)
        Me.Controls.SetChildIndex(Me.TwelfthCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.FifthInputBox, 0)
        Me.Controls.SetChildIndex(Me.FirstComboBox, 0)
        Me.Controls.SetChildIndex(Me.EleventhButton, 0)
        Me.Controls.SetChildIndex(Me.TwelfthButton, 0)
        Me.Controls.SetChildIndex(Me.ThirdCaptionLabel, 0)
        Me.Controls.SetChildIndex(Me.FirstInputBox, 0)
        Me.Controls.SetChildIndex(Me.FourthGrid, 0)
        Me.Controls.SetChildIndex(Me.SixteenthButton, 0)
        Me.Controls.SetChildIndex(Me.FifteenthButton, 0)
        Me.Controls.SetChildIndex(Me.FourteenthButton, 0)
        Me.Controls.SetChildIndex(Me.ThirteenthButton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.PicBox1, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondaryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridContextMenu.ResumeLayout(False)
        CType(Me.ThirdGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpellChecker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FourthGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
