Partial Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit den Tools des Windows Form-Designers möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private _components As System.ComponentModel.IContainer


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InspectionLogForm))
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.DokuButton = New System.Windows.Forms.Button()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SecondGroupBox = New System.Windows.Forms.GroupBox()
        Me.ThirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.FourthRadioButton = New System.Windows.Forms.RadioButton()
        Me.FifthRadioButton = New System.Windows.Forms.RadioButton()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.FirstGroupBox = New System.Windows.Forms.GroupBox()
        Me.LevelGroup = New System.Windows.Forms.GroupBox()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.FirstDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.SecondDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.FourthTextBox = New System.Windows.Forms.TextBox()
        Me.FifthTextBox = New System.Windows.Forms.TextBox()
        Me.ThirdTextBox = New System.Windows.Forms.TextBox()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.FirstTextBox = New System.Windows.Forms.TextBox()
        Me.SecondTextBox = New System.Windows.Forms.TextBox()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.Level3Button = New System.Windows.Forms.Button()
        Me.Level2Button = New System.Windows.Forms.Button()
        Me.TenthButton = New System.Windows.Forms.Button()
        Me.SixthTextBox = New System.Windows.Forms.TextBox()
        Me.EntryTextBox = New System.Windows.Forms.TextBox()
        Me.DataGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.BottomPanel.SuspendLayout()
        Me.SecondGroupBox.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.FirstGroupBox.SuspendLayout()
        Me.LevelGroup.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.DokuButton)
        Me.BottomPanel.Controls.Add(Me.SeventhButton)
        Me.BottomPanel.Controls.Add(Me.EighthButton)
        Me.BottomPanel.Controls.Add(Me.SixthButton)
        Me.BottomPanel.Controls.Add(Me.ThirdButton)
        Me.BottomPanel.Controls.Add(Me.FifthButton)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 597)
        Me.BottomPanel.Name = ResourceStrings.LookupString(62999)
        Me.BottomPanel.Size = New System.Drawing.Size(1132, 57)
        Me.BottomPanel.TabIndex = 1
        '
        'DokuButton
        '
        Me.DokuButton.AllowDrop = True
        Me.DokuButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DokuButton.BackColor = System.Drawing.Color.Transparent
        Me.DokuButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DokuButton.Location = New System.Drawing.Point(760, 15)
        Me.DokuButton.Margin = New System.Windows.Forms.Padding(2)
        Me.DokuButton.Name = ResourceStrings.LookupString(63004)
        Me.DokuButton.Size = New System.Drawing.Size(175, 29)
        Me.DokuButton.TabIndex = 99
        Me.DokuButton.Text = ResourceStrings.LookupString(62980)
        Me.DokuButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DokuButton.UseVisualStyleBackColor = False
        '
        'SeventhButton
        '
        Me.SeventhButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SeventhButton.BackColor = System.Drawing.SystemColors.Control
        Me.SeventhButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SeventhButton.ImageIndex = 2
        Me.SeventhButton.ImageList = Me.IconList
        Me.SeventhButton.Location = New System.Drawing.Point(76, 1)
        Me.SeventhButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SeventhButton.Name = ResourceStrings.LookupString(63101)
        Me.SeventhButton.Size = New System.Drawing.Size(69, 23)
        Me.SeventhButton.TabIndex = 1
        Me.SeventhButton.Text = ResourceStrings.LookupString(63072)
        Me.SeventhButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.SeventhButton, ResourceStrings.LookupString(63081))
        Me.SeventhButton.UseVisualStyleBackColor = True
        '
        'IconList
        '
        Me.IconList.ImageStream = CType(resources.GetObject(ResourceStrings.LookupString(63423)), System.Windows.Forms.ImageListStreamer)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        ' The icon list's stream is read under a hidden resource name (empty in this build), so the
        ' list is empty here and has no images 0 to 2 to name (Load gives it placeholders):
        ' Me.IconList.Images.SetKeyName(0, ResourceStrings.LookupString(63401))
        ' Me.IconList.Images.SetKeyName(1, ResourceStrings.LookupString(63388))
        ' Me.IconList.Images.SetKeyName(2, ResourceStrings.LookupString(63365))
        '
        'EighthButton
        '
        Me.EighthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EighthButton.BackColor = System.Drawing.SystemColors.Control
        Me.EighthButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EighthButton.ImageIndex = 1
        Me.EighthButton.ImageList = Me.IconList
        Me.EighthButton.Location = New System.Drawing.Point(7, 1)
        Me.EighthButton.Margin = New System.Windows.Forms.Padding(0)
        Me.EighthButton.Name = ResourceStrings.LookupString(63372)
        Me.EighthButton.Size = New System.Drawing.Size(69, 23)
        Me.EighthButton.TabIndex = 0
        Me.EighthButton.Text = ResourceStrings.LookupString(63472)
        Me.EighthButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.EighthButton, ResourceStrings.LookupString(63481))
        Me.EighthButton.UseVisualStyleBackColor = True
        '
        'SixthButton
        '
        Me.SixthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SixthButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SixthButton.Location = New System.Drawing.Point(456, 15)
        Me.SixthButton.Name = ResourceStrings.LookupString(63424)
        Me.SixthButton.Size = New System.Drawing.Size(175, 29)
        Me.SixthButton.TabIndex = 3
        Me.SixthButton.Text = ResourceStrings.LookupString(63286)
        Me.SixthButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.SixthButton, ResourceStrings.LookupString(63271))
        Me.SixthButton.UseVisualStyleBackColor = True
        '
        'ThirdButton
        '
        Me.ThirdButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThirdButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ThirdButton.Location = New System.Drawing.Point(940, 15)
        Me.ThirdButton.Name = ResourceStrings.LookupString(12532)
        Me.ThirdButton.Size = New System.Drawing.Size(175, 29)
        Me.ThirdButton.TabIndex = 4
        Me.ThirdButton.Text = ResourceStrings.LookupString(63237)
        Me.ThirdButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        'FifthButton
        '
        Me.FifthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FifthButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.FifthButton.Location = New System.Drawing.Point(275, 15)
        Me.FifthButton.Name = ResourceStrings.LookupString(63241)
        Me.FifthButton.Size = New System.Drawing.Size(175, 29)
        Me.FifthButton.TabIndex = 2
        Me.FifthButton.Text = ResourceStrings.LookupString(63358)
        Me.FifthButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.FifthButton, ResourceStrings.LookupString(63318))
        Me.FifthButton.UseVisualStyleBackColor = True
        '
        'SecondGroupBox
        '
        Me.SecondGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.SecondGroupBox.Controls.Add(Me.ThirdRadioButton)
        Me.SecondGroupBox.Controls.Add(Me.FourthRadioButton)
        Me.SecondGroupBox.Controls.Add(Me.FifthRadioButton)
        Me.SecondGroupBox.Location = New System.Drawing.Point(939, 56)
        Me.SecondGroupBox.Name = ResourceStrings.LookupString(62614)
        Me.SecondGroupBox.Size = New System.Drawing.Size(175, 37)
        Me.SecondGroupBox.TabIndex = 4
        Me.SecondGroupBox.TabStop = False
        Me.SecondGroupBox.Text = ResourceStrings.LookupString(62620)
        Me.HintToolTip.SetToolTip(Me.SecondGroupBox, ResourceStrings.LookupString(62604))
        '
        'ThirdRadioButton
        '
        Me.ThirdRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThirdRadioButton.AutoSize = True
        Me.ThirdRadioButton.Location = New System.Drawing.Point(98, 15)
        Me.ThirdRadioButton.Name = ResourceStrings.LookupString(62512)
        Me.ThirdRadioButton.Size = New System.Drawing.Size(49, 19)
        Me.ThirdRadioButton.TabIndex = 0
        Me.ThirdRadioButton.Text = ResourceStrings.LookupString(62521)
        Me.HintToolTip.SetToolTip(Me.ThirdRadioButton, ResourceStrings.LookupString(62500))
        Me.ThirdRadioButton.UseVisualStyleBackColor = True
        '
        'FourthRadioButton
        '
        Me.FourthRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FourthRadioButton.AutoSize = True
        Me.FourthRadioButton.Location = New System.Drawing.Point(142, 13)
        Me.FourthRadioButton.Name = ResourceStrings.LookupString(62586)
        Me.FourthRadioButton.Size = New System.Drawing.Size(51, 19)
        Me.FourthRadioButton.TabIndex = 2
        Me.FourthRadioButton.TabStop = True
        Me.FourthRadioButton.Text = ResourceStrings.LookupString(62562)
        Me.FourthRadioButton.UseVisualStyleBackColor = True
        Me.FourthRadioButton.Visible = False
        '
        'FifthRadioButton
        '
        Me.FifthRadioButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FifthRadioButton.AutoSize = True
        Me.FifthRadioButton.Location = New System.Drawing.Point(14, 15)
        Me.FifthRadioButton.Name = ResourceStrings.LookupString(62572)
        Me.FifthRadioButton.Size = New System.Drawing.Size(35, 19)
        Me.FifthRadioButton.TabIndex = 1
        Me.FifthRadioButton.Text = ResourceStrings.LookupString(2092)
        Me.HintToolTip.SetToolTip(Me.FifthRadioButton, ResourceStrings.LookupString(62548))
        Me.FifthRadioButton.UseVisualStyleBackColor = True
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportButton.Location = New System.Drawing.Point(939, 21)
        Me.ReportButton.Name = ResourceStrings.LookupString(14155)
        Me.ReportButton.Size = New System.Drawing.Size(175, 29)
        Me.ReportButton.TabIndex = 7
        Me.ReportButton.Text = ResourceStrings.LookupString(62880)
        Me.ReportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.ReportButton, ResourceStrings.LookupString(62870))
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'TopPanel
        '
        Me.TopPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.Controls.Add(Me.NinthButton)
        Me.TopPanel.Controls.Add(Me.SecondGroupBox)
        Me.TopPanel.Controls.Add(Me.FirstGroupBox)
        Me.TopPanel.Controls.Add(Me.SixthLabel)
        Me.TopPanel.Controls.Add(Me.FirstDatePicker)
        Me.TopPanel.Controls.Add(Me.ReportButton)
        Me.TopPanel.Controls.Add(Me.SeventhLabel)
        Me.TopPanel.Controls.Add(Me.SecondDatePicker)
        Me.TopPanel.Controls.Add(Me.ThirdLabel)
        Me.TopPanel.Controls.Add(Me.FourthLabel)
        Me.TopPanel.Controls.Add(Me.FifthLabel)
        Me.TopPanel.Controls.Add(Me.FourthTextBox)
        Me.TopPanel.Controls.Add(Me.FifthTextBox)
        Me.TopPanel.Controls.Add(Me.ThirdTextBox)
        Me.TopPanel.Controls.Add(Me.FirstLabel)
        Me.TopPanel.Controls.Add(Me.SecondLabel)
        Me.TopPanel.Controls.Add(Me.FirstTextBox)
        Me.TopPanel.Controls.Add(Me.SecondTextBox)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = ResourceStrings.LookupString(62963)
        Me.TopPanel.Size = New System.Drawing.Size(1132, 166)
        Me.TopPanel.TabIndex = 0
        '
        'NinthButton
        '
        Me.NinthButton.Location = New System.Drawing.Point(847, 27)
        Me.NinthButton.Name = ResourceStrings.LookupString(62969)
        Me.NinthButton.Size = New System.Drawing.Size(87, 25)
        Me.NinthButton.TabIndex = 6
        Me.NinthButton.Text = ResourceStrings.LookupString(62959)
        Me.NinthButton.UseVisualStyleBackColor = True
        Me.NinthButton.Visible = False
        '
        'FirstGroupBox
        '
        Me.FirstGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstGroupBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FirstGroupBox.Controls.Add(Me.LevelGroup)
        Me.FirstGroupBox.Controls.Add(Me.SecondButton)
        Me.FirstGroupBox.Controls.Add(Me.FirstButton)
        Me.FirstGroupBox.Controls.Add(Me.FourthButton)
        Me.FirstGroupBox.Location = New System.Drawing.Point(7, 97)
        Me.FirstGroupBox.Name = ResourceStrings.LookupString(62935)
        Me.FirstGroupBox.Size = New System.Drawing.Size(1117, 62)
        Me.FirstGroupBox.TabIndex = 17
        Me.FirstGroupBox.TabStop = False
        Me.FirstGroupBox.Text = ResourceStrings.LookupString(62943)
        '
        'LevelGroup
        '
        Me.LevelGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelGroup.BackColor = System.Drawing.Color.Transparent
        Me.LevelGroup.Controls.Add(Me.FirstRadioButton)
        Me.LevelGroup.Controls.Add(Me.SecondRadioButton)
        Me.LevelGroup.Location = New System.Drawing.Point(932, 15)
        Me.LevelGroup.Name = ResourceStrings.LookupString(62922)
        Me.LevelGroup.Size = New System.Drawing.Size(175, 37)
        Me.LevelGroup.TabIndex = 3
        Me.LevelGroup.TabStop = False
        Me.LevelGroup.Text = ResourceStrings.LookupString(62768)
        Me.HintToolTip.SetToolTip(Me.LevelGroup, ResourceStrings.LookupString(62760))
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.AutoSize = True
        Me.FirstRadioButton.Location = New System.Drawing.Point(14, 14)
        Me.FirstRadioButton.Name = ResourceStrings.LookupString(64128)
        Me.FirstRadioButton.Size = New System.Drawing.Size(76, 19)
        Me.FirstRadioButton.TabIndex = 0
        Me.FirstRadioButton.Text = ResourceStrings.LookupString(64137)
        Me.HintToolTip.SetToolTip(Me.FirstRadioButton, ResourceStrings.LookupString(64255))
        Me.FirstRadioButton.UseVisualStyleBackColor = True
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.AutoSize = True
        Me.SecondRadioButton.Checked = True
        Me.SecondRadioButton.Location = New System.Drawing.Point(98, 14)
        Me.SecondRadioButton.Name = ResourceStrings.LookupString(64200)
        Me.SecondRadioButton.Size = New System.Drawing.Size(74, 19)
        Me.SecondRadioButton.TabIndex = 1
        Me.SecondRadioButton.TabStop = True
        Me.SecondRadioButton.Text = ResourceStrings.LookupString(64048)
        Me.HintToolTip.SetToolTip(Me.SecondRadioButton, ResourceStrings.LookupString(64056))
        Me.SecondRadioButton.UseVisualStyleBackColor = True
        '
        'SecondButton
        '
        Me.SecondButton.Location = New System.Drawing.Point(443, 25)
        Me.SecondButton.Name = ResourceStrings.LookupString(64108)
        Me.SecondButton.Size = New System.Drawing.Size(181, 27)
        Me.SecondButton.TabIndex = 2
        Me.SecondButton.Text = ResourceStrings.LookupString(64085)
        Me.HintToolTip.SetToolTip(Me.SecondButton, ResourceStrings.LookupString(64069))
        Me.SecondButton.UseVisualStyleBackColor = True
        '
        'FirstButton
        '
        Me.FirstButton.Location = New System.Drawing.Point(10, 25)
        Me.FirstButton.Name = ResourceStrings.LookupString(64416)
        Me.FirstButton.Size = New System.Drawing.Size(181, 27)
        Me.FirstButton.TabIndex = 0
        Me.FirstButton.Text = ResourceStrings.LookupString(64425)
        Me.HintToolTip.SetToolTip(Me.FirstButton, ResourceStrings.LookupString(64398))
        Me.FirstButton.UseVisualStyleBackColor = True
        '
        'FourthButton
        '
        Me.FourthButton.Location = New System.Drawing.Point(197, 25)
        Me.FourthButton.Name = ResourceStrings.LookupString(64490)
        Me.FourthButton.Size = New System.Drawing.Size(181, 27)
        Me.FourthButton.TabIndex = 1
        Me.FourthButton.Text = ResourceStrings.LookupString(64478)
        Me.HintToolTip.SetToolTip(Me.FourthButton, ResourceStrings.LookupString(64462))
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        'SixthLabel
        '
        Me.SixthLabel.AutoSize = True
        Me.SixthLabel.Location = New System.Drawing.Point(738, 52)
        Me.SixthLabel.Name = ResourceStrings.LookupString(64293)
        Me.SixthLabel.Size = New System.Drawing.Size(45, 15)
        Me.SixthLabel.TabIndex = 14
        Me.SixthLabel.Text = ResourceStrings.LookupString(64302)
        '
        'FirstDatePicker
        '
        Me.FirstDatePicker.CustomFormat = ""
        Me.FirstDatePicker.Location = New System.Drawing.Point(742, 71)
        Me.FirstDatePicker.Name = ResourceStrings.LookupString(64278)
        Me.FirstDatePicker.ShowUpDown = True
        Me.FirstDatePicker.Size = New System.Drawing.Size(93, 21)
        Me.FirstDatePicker.TabIndex = 15
        '
        'SeventhLabel
        '
        Me.SeventhLabel.AutoSize = True
        Me.SeventhLabel.Location = New System.Drawing.Point(638, 52)
        Me.SeventhLabel.Name = ResourceStrings.LookupString(13644)
        Me.SeventhLabel.Size = New System.Drawing.Size(44, 15)
        Me.SeventhLabel.TabIndex = 12
        Me.SeventhLabel.Text = ResourceStrings.LookupString(2076)
        '
        'SecondDatePicker
        '
        Me.SecondDatePicker.Location = New System.Drawing.Point(642, 71)
        Me.SecondDatePicker.Name = ResourceStrings.LookupString(64287)
        Me.SecondDatePicker.Size = New System.Drawing.Size(93, 21)
        Me.SecondDatePicker.TabIndex = 13
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdLabel.Location = New System.Drawing.Point(638, 10)
        Me.ThirdLabel.Name = ResourceStrings.LookupString(8883)
        Me.ThirdLabel.Size = New System.Drawing.Size(134, 15)
        Me.ThirdLabel.TabIndex = 4
        Me.ThirdLabel.Text = ResourceStrings.LookupString(64263)
        '
        'FourthLabel
        '
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FourthLabel.Location = New System.Drawing.Point(324, 52)
        Me.FourthLabel.Name = ResourceStrings.LookupString(13586)
        Me.FourthLabel.Size = New System.Drawing.Size(150, 15)
        Me.FourthLabel.TabIndex = 10
        Me.FourthLabel.Text = ResourceStrings.LookupString(64368)
        '
        'FifthLabel
        '
        Me.FifthLabel.AutoSize = True
        Me.FifthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FifthLabel.Location = New System.Drawing.Point(10, 52)
        Me.FifthLabel.Name = ResourceStrings.LookupString(13878)
        Me.FifthLabel.Size = New System.Drawing.Size(51, 15)
        Me.FifthLabel.TabIndex = 8
        Me.FifthLabel.Text = ResourceStrings.LookupString(64360)
        '
        'FourthTextBox
        '
        Me.FourthTextBox.Location = New System.Drawing.Point(642, 28)
        Me.FourthTextBox.Name = ResourceStrings.LookupString(64336)
        Me.FourthTextBox.Size = New System.Drawing.Size(193, 21)
        Me.FourthTextBox.TabIndex = 5
        '
        'FifthTextBox
        '
        Me.FifthTextBox.Location = New System.Drawing.Point(328, 71)
        Me.FifthTextBox.Name = ResourceStrings.LookupString(64321)
        Me.FifthTextBox.Size = New System.Drawing.Size(303, 21)
        Me.FifthTextBox.TabIndex = 11
        '
        'ThirdTextBox
        '
        Me.ThirdTextBox.Location = New System.Drawing.Point(14, 71)
        Me.ThirdTextBox.Name = ResourceStrings.LookupString(63665)
        Me.ThirdTextBox.Size = New System.Drawing.Size(303, 21)
        Me.ThirdTextBox.TabIndex = 9
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstLabel.Location = New System.Drawing.Point(324, 10)
        Me.FirstLabel.Name = ResourceStrings.LookupString(15013)
        Me.FirstLabel.Size = New System.Drawing.Size(99, 15)
        Me.FirstLabel.TabIndex = 2
        Me.FirstLabel.Text = ResourceStrings.LookupString(63651)
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondLabel.Location = New System.Drawing.Point(10, 10)
        Me.SecondLabel.Name = ResourceStrings.LookupString(19975)
        Me.SecondLabel.Size = New System.Drawing.Size(117, 15)
        Me.SecondLabel.TabIndex = 0
        Me.SecondLabel.Text = ResourceStrings.LookupString(63633)
        '
        'FirstTextBox
        '
        Me.FirstTextBox.Location = New System.Drawing.Point(328, 28)
        Me.FirstTextBox.Name = ResourceStrings.LookupString(63630)
        Me.FirstTextBox.Size = New System.Drawing.Size(303, 21)
        Me.FirstTextBox.TabIndex = 3
        '
        'SecondTextBox
        '
        Me.SecondTextBox.Location = New System.Drawing.Point(14, 28)
        Me.SecondTextBox.Name = ResourceStrings.LookupString(63732)
        Me.SecondTextBox.Size = New System.Drawing.Size(303, 21)
        Me.SecondTextBox.TabIndex = 1
        '
        'MainPanel
        '
        Me.MainPanel.BackColor = System.Drawing.Color.Transparent
        Me.MainPanel.Controls.Add(Me.Level3Button)
        Me.MainPanel.Controls.Add(Me.Level2Button)
        Me.MainPanel.Controls.Add(Me.TenthButton)
        Me.MainPanel.Controls.Add(Me.SixthTextBox)
        Me.MainPanel.Controls.Add(Me.EntryTextBox)
        Me.MainPanel.Controls.Add(Me.DataGrid)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 166)
        Me.MainPanel.Name = ResourceStrings.LookupString(63737)
        Me.MainPanel.Size = New System.Drawing.Size(1132, 431)
        Me.MainPanel.TabIndex = 2
        '
        'Level3Button
        '
        Me.Level3Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Level3Button.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 10.0!, System.Drawing.FontStyle.Bold)
        Me.Level3Button.Location = New System.Drawing.Point(48, 2)
        Me.Level3Button.Name = ResourceStrings.LookupString(63726)
        Me.Level3Button.Size = New System.Drawing.Size(24, 39)
        Me.Level3Button.TabIndex = 0
        Me.Level3Button.TabStop = False
        Me.Level3Button.Text = ResourceStrings.LookupString(63700)
        Me.HintToolTip.SetToolTip(Me.Level3Button, ResourceStrings.LookupString(63698))
        Me.Level3Button.UseVisualStyleBackColor = False
        '
        'Level2Button
        '
        Me.Level2Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Level2Button.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 10.0!, System.Drawing.FontStyle.Bold)
        Me.Level2Button.Location = New System.Drawing.Point(25, 2)
        Me.Level2Button.Name = ResourceStrings.LookupString(63694)
        Me.Level2Button.Size = New System.Drawing.Size(24, 39)
        Me.Level2Button.TabIndex = 0
        Me.Level2Button.TabStop = False
        Me.Level2Button.Text = ResourceStrings.LookupString(63540)
        Me.HintToolTip.SetToolTip(Me.Level2Button, ResourceStrings.LookupString(63551))
        Me.Level2Button.UseVisualStyleBackColor = False
        '
        'TenthButton
        '
        Me.TenthButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TenthButton.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 10.0!, System.Drawing.FontStyle.Bold)
        Me.TenthButton.Location = New System.Drawing.Point(2, 2)
        Me.TenthButton.Name = ResourceStrings.LookupString(63512)
        Me.TenthButton.Size = New System.Drawing.Size(24, 39)
        Me.TenthButton.TabIndex = 0
        Me.TenthButton.TabStop = False
        Me.TenthButton.Text = ResourceStrings.LookupString(29327)
        Me.HintToolTip.SetToolTip(Me.TenthButton, ResourceStrings.LookupString(63502))
        Me.TenthButton.UseVisualStyleBackColor = False
        '
        'SixthTextBox
        '
        Me.SixthTextBox.Location = New System.Drawing.Point(209, 156)
        Me.SixthTextBox.Multiline = True
        Me.SixthTextBox.Name = ResourceStrings.LookupString(63591)
        Me.SixthTextBox.Size = New System.Drawing.Size(116, 21)
        Me.SixthTextBox.TabIndex = 0
        Me.SixthTextBox.TabStop = False
        Me.SixthTextBox.Visible = False
        '
        'EntryTextBox
        '
        Me.EntryTextBox.Location = New System.Drawing.Point(635, 144)
        Me.EntryTextBox.MaxLength = 255
        Me.EntryTextBox.Multiline = True
        Me.EntryTextBox.Name = ResourceStrings.LookupString(63599)
        Me.EntryTextBox.Size = New System.Drawing.Size(116, 21)
        Me.EntryTextBox.TabIndex = 0
        Me.EntryTextBox.TabStop = False
        Me.EntryTextBox.Visible = False
        '
        'DataGrid
        '
        Me.DataGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.DataGrid.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.FixedOnly
        Me.DataGrid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.DataGrid.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.DataGrid.ColumnInfo = resources.GetString(ResourceStrings.LookupString(63592))
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.EditOptions = C1.Win.C1FlexGrid.EditFlags.None
        Me.DataGrid.ExtendLastCol = True
        Me.DataGrid.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.DataGrid.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!)
        Me.DataGrid.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.Name = ResourceStrings.LookupString(63556)
        Me.DataGrid.Rows.DefaultSize = 20
        Me.DataGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.DataGrid.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.DataGrid.ShowCursor = True
        Me.DataGrid.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.DataGrid.Size = New System.Drawing.Size(1132, 431)
        Me.DataGrid.StyleInfo = resources.GetString(ResourceStrings.LookupString(63563))
        Me.DataGrid.TabIndex = 0
        Me.DataGrid.Tree.Column = 0
        Me.DataGrid.Tree.Indent = 20
        Me.DataGrid.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.Complete
        '
        'InspectionLogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1132, 654)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStrings.LookupString(28188)
        Me.ShowInTaskbar = False
        Me.Text = ResourceStrings.LookupString(28188)
        Me.BottomPanel.ResumeLayout(False)
        Me.SecondGroupBox.ResumeLayout(False)
        Me.SecondGroupBox.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.FirstGroupBox.ResumeLayout(False)
        Me.LevelGroup.ResumeLayout(False)
        Me.LevelGroup.PerformLayout()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents ReportButton As System.Windows.Forms.Button

End Class
