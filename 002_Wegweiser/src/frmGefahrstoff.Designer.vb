Partial Class frmGefahrstoff
    Inherits Wegweiser.frmParGrand

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGefahrstoff))
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.DropTargetButton = New System.Windows.Forms.Button()
        Me.ActionButtons = New Wegweiser.jvZweiButtons()
        Me.FirstCheckBox = New System.Windows.Forms.CheckBox()
        Me.SecondCheckBox = New System.Windows.Forms.CheckBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ThirdCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.SecondLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.FirstLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.PictureBoxOne = New System.Windows.Forms.PictureBox()
        Me.PictureBoxTwo = New System.Windows.Forms.PictureBox()
        Me.PictureBoxThree = New System.Windows.Forms.PictureBox()
        Me.PictureBoxFour = New System.Windows.Forms.PictureBox()
        Me.PictureBoxFive = New System.Windows.Forms.PictureBox()
        Me.PictureBoxSix = New System.Windows.Forms.PictureBox()
        Me.PictureBoxSeven = New System.Windows.Forms.PictureBox()
        Me.PictureBoxEight = New System.Windows.Forms.PictureBox()
        Me.PictureBoxNine = New System.Windows.Forms.PictureBox()
        Me.ButtonTwo = New System.Windows.Forms.Button()
        Me.ButtonThree = New System.Windows.Forms.Button()
        Me.ButtonFour = New System.Windows.Forms.Button()
        Me.TextBoxSeven = New System.Windows.Forms.TextBox()
        Me.ButtonFive = New System.Windows.Forms.Button()
        Me.TextBoxEight = New System.Windows.Forms.TextBox()
        Me.ButtonSix = New System.Windows.Forms.Button()
        Me.ButtonSeven = New System.Windows.Forms.Button()
        Me.BtnDelGbi = New System.Windows.Forms.Button()
        Me.TxtGisbauInformation = New System.Windows.Forms.TextBox()
        Me.BtnGiAnzeigen = New System.Windows.Forms.Button()
        Me.BtnGiVerknuepfen = New System.Windows.Forms.Button()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.DetailsGroupBox = New lorreVel.jvGroupBox()
        Me.ExtraTextBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.DetailsTabPage = New System.Windows.Forms.TabPage()
        Me.QuantityTextBox = New System.Windows.Forms.TextBox()
        Me.QuantityLabel = New System.Windows.Forms.Label()
        Me.UnitTextBox = New System.Windows.Forms.TextBox()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SupplierTextBox = New System.Windows.Forms.TextBox()
        Me.SupplierLabel = New System.Windows.Forms.Label()
        Me.HazardTextBox = New System.Windows.Forms.TextBox()
        Me.HazardLabel = New System.Windows.Forms.Label()
        Me.ClassTextBox = New System.Windows.Forms.TextBox()
        Me.ClassLabel = New System.Windows.Forms.Label()
        Me.TextBoxOne = New System.Windows.Forms.TextBox()
        Me.LabelOne = New System.Windows.Forms.Label()
        Me.TextBoxTwo = New System.Windows.Forms.TextBox()
        Me.LabelTwo = New System.Windows.Forms.Label()
        Me.TextBoxThree = New System.Windows.Forms.TextBox()
        Me.LabelThree = New System.Windows.Forms.Label()
        Me.LabelFour = New System.Windows.Forms.Label()
        Me.TextBoxFour = New System.Windows.Forms.TextBox()
        Me.TextBoxFive = New System.Windows.Forms.TextBox()
        Me.LabelFive = New System.Windows.Forms.Label()
        Me.GroupBoxOne = New System.Windows.Forms.GroupBox()
        Me.TextBoxSix = New System.Windows.Forms.TextBox()
        Me.TabPageOne = New System.Windows.Forms.TabPage()
        Me.LabelSeven = New System.Windows.Forms.Label()
        Me.LabelSix = New System.Windows.Forms.Label()
        Me.TabPageTwo = New System.Windows.Forms.TabPage()
        Me.JedDatumGisSeldario = New lorreVel.jvDatum()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtGiscode = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LblGbi = New System.Windows.Forms.Label()
        Me.DatumValue = New lorreVel.jvDatum()
        Me.LabelEight = New System.Windows.Forms.Label()
        Me.CheckBoxOne = New System.Windows.Forms.CheckBox()
        Me.LblSdb = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtSdbAblageort = New System.Windows.Forms.TextBox()
        Me.ButtonOne = New System.Windows.Forms.Button()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxOne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxThree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxFour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxFive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxSeven, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxEight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxNine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsGroupBox.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.DetailsTabPage.SuspendLayout()
        Me.GroupBoxOne.SuspendLayout()
        Me.TabPageOne.SuspendLayout()
        Me.TabPageTwo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject(ResourceStrings.LookupString(610)), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(611, 1)
        Me.Panel1.Size = New System.Drawing.Size(120, 60)
        Me.Panel1.TabIndex = 2
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Size = New System.Drawing.Size(101, 28)
        Me.JvLblTtl1.TabIndex = 0
        Me.JvLblTtl1.Visible = True
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(498, 17)
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(13, 19)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = ResourceStrings.LookupString(14989)
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 1
        '
        'HeadingLabel
        '
        Me.HeadingLabel.AutoSize = True
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeadingLabel.ForeColor = System.Drawing.Color.Tomato
        Me.HeadingLabel.Location = New System.Drawing.Point(547, 82)
        Me.HeadingLabel.Name = ResourceStrings.LookupString(50629)
        Me.HeadingLabel.Size = New System.Drawing.Size(163, 16)
        Me.HeadingLabel.TabIndex = 3
        Me.HeadingLabel.Text = ResourceStrings.LookupString(50638)
        Me.HeadingLabel.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(9, 56)
        Me.Label4.Name = ResourceStrings.LookupString(13586)
        Me.Label4.Size = New System.Drawing.Size(61, 15)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = ResourceStrings.LookupString(157308)
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(13, 74)
        Me.NameTextBox.Name = ResourceStrings.LookupString(238126)
        Me.NameTextBox.Size = New System.Drawing.Size(354, 21)
        Me.NameTextBox.TabIndex = 2
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(9, 153)
        Me.CodeTextBox.Name = ResourceStrings.LookupString(238096)
        Me.CodeTextBox.Size = New System.Drawing.Size(726, 21)
        Me.CodeTextBox.TabIndex = 7
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(9, 135)
        Me.DescriptionLabel.Name = ResourceStrings.LookupString(13878)
        Me.DescriptionLabel.Size = New System.Drawing.Size(81, 15)
        Me.DescriptionLabel.TabIndex = 6
        Me.DescriptionLabel.Text = ResourceStrings.LookupString(238087)
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpButton.Location = New System.Drawing.Point(187, 550)
        Me.HelpButton.Name = ResourceStrings.LookupString(53785)
        Me.HelpButton.Size = New System.Drawing.Size(175, 32)
        Me.HelpButton.TabIndex = 15
        Me.HelpButton.Text = ResourceStrings.LookupString(13488)
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'DropTargetButton
        '
        Me.DropTargetButton.AllowDrop = True
        Me.DropTargetButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DropTargetButton.BackColor = System.Drawing.SystemColors.Control
        Me.DropTargetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DropTargetButton.Location = New System.Drawing.Point(8, 550)
        Me.DropTargetButton.Name = ResourceStrings.LookupString(14301)
        Me.DropTargetButton.Size = New System.Drawing.Size(175, 32)
        Me.DropTargetButton.TabIndex = 14
        Me.DropTargetButton.Text = ResourceStrings.LookupString(14272)
        Me.DropTargetButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DropTargetButton.UseVisualStyleBackColor = True
        '
        'ActionButtons
        '
        Me.ActionButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ActionButtons.AutoSize = True
        Me.ActionButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActionButtons.BackColor = System.Drawing.Color.Transparent
        Me.ActionButtons.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButtons.HasChanged = False
        Me.ActionButtons.Location = New System.Drawing.Point(383, 550)
        Me.ActionButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.ActionButtons.Name = ResourceStrings.LookupString(15079)
        Me.ActionButtons.Size = New System.Drawing.Size(353, 32)
        Me.ActionButtons.TabIndex = 16
        '
        'FirstCheckBox
        '
        Me.FirstCheckBox.AutoCheck = False
        Me.FirstCheckBox.AutoSize = True
        Me.FirstCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.FirstCheckBox.Location = New System.Drawing.Point(8, 515)
        Me.FirstCheckBox.Name = ResourceStrings.LookupString(238091)
        Me.FirstCheckBox.Size = New System.Drawing.Size(187, 19)
        Me.FirstCheckBox.TabIndex = 9
        Me.FirstCheckBox.Text = ResourceStrings.LookupString(238195)
        Me.HintToolTip.SetToolTip(Me.FirstCheckBox, ResourceStrings.LookupString(238163))
        Me.FirstCheckBox.UseVisualStyleBackColor = False
        '
        'SecondCheckBox
        '
        Me.SecondCheckBox.AutoCheck = False
        Me.SecondCheckBox.AutoSize = True
        Me.SecondCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SecondCheckBox.Location = New System.Drawing.Point(271, 515)
        Me.SecondCheckBox.Name = ResourceStrings.LookupString(238483)
        Me.SecondCheckBox.Size = New System.Drawing.Size(178, 19)
        Me.SecondCheckBox.TabIndex = 11
        Me.SecondCheckBox.Text = ResourceStrings.LookupString(238492)
        Me.HintToolTip.SetToolTip(Me.SecondCheckBox, ResourceStrings.LookupString(238576))
        Me.SecondCheckBox.UseVisualStyleBackColor = False
        '
        'ThirdCheckBox
        '
        Me.ThirdCheckBox.AutoCheck = False
        Me.ThirdCheckBox.AutoSize = True
        Me.ThirdCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ThirdCheckBox.Location = New System.Drawing.Point(525, 515)
        Me.ThirdCheckBox.Name = ResourceStrings.LookupString(238388)
        Me.ThirdCheckBox.Size = New System.Drawing.Size(181, 19)
        Me.ThirdCheckBox.TabIndex = 12
        Me.ThirdCheckBox.Text = ResourceStrings.LookupString(238396)
        Me.HintToolTip.SetToolTip(Me.ThirdCheckBox, ResourceStrings.LookupString(238367))
        Me.ThirdCheckBox.UseVisualStyleBackColor = False
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroupBox.Location = New System.Drawing.Point(8, 82)
        Me.OptionsGroupBox.Name = ResourceStrings.LookupString(50424)
        Me.OptionsGroupBox.Size = New System.Drawing.Size(407, 49)
        Me.OptionsGroupBox.TabIndex = 5
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = ResourceStrings.LookupString(238418)
        Me.HintToolTip.SetToolTip(Me.OptionsGroupBox, ResourceStrings.LookupString(237736))
        Me.OptionsGroupBox.Visible = False
        '
        'SecondLinkLabel
        '
        Me.SecondLinkLabel.AutoSize = True
        Me.SecondLinkLabel.Location = New System.Drawing.Point(231, 22)
        Me.SecondLinkLabel.Name = ResourceStrings.LookupString(100213)
        Me.SecondLinkLabel.Size = New System.Drawing.Size(92, 15)
        Me.SecondLinkLabel.TabIndex = 1
        Me.SecondLinkLabel.TabStop = True
        Me.SecondLinkLabel.Text = ResourceStrings.LookupString(237619)
        Me.HintToolTip.SetToolTip(Me.SecondLinkLabel, ResourceStrings.LookupString(237604))
        '
        'FirstLinkLabel
        '
        Me.FirstLinkLabel.AutoSize = True
        Me.FirstLinkLabel.Location = New System.Drawing.Point(27, 22)
        Me.FirstLinkLabel.Name = ResourceStrings.LookupString(66832)
        Me.FirstLinkLabel.Size = New System.Drawing.Size(120, 15)
        Me.FirstLinkLabel.TabIndex = 0
        Me.FirstLinkLabel.TabStop = True
        Me.FirstLinkLabel.Text = ResourceStrings.LookupString(237689)
        Me.HintToolTip.SetToolTip(Me.FirstLinkLabel, ResourceStrings.LookupString(237604))
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClearButton.ForeColor = System.Drawing.Color.Blue
        Me.ClearButton.Location = New System.Drawing.Point(10, 536)
        Me.ClearButton.Name = ResourceStrings.LookupString(237650)
        Me.ClearButton.Size = New System.Drawing.Size(175, 24)
        Me.ClearButton.TabIndex = 10
        Me.ClearButton.Text = ResourceStrings.LookupString(237659)
        Me.HintToolTip.SetToolTip(Me.ClearButton, ResourceStrings.LookupString(237647))
        Me.ClearButton.UseVisualStyleBackColor = True
        Me.ClearButton.Visible = False
        '
        'ConfirmButton
        '
        Me.ConfirmButton.BackColor = System.Drawing.SystemColors.Control
        Me.ConfirmButton.ForeColor = System.Drawing.Color.Blue
        Me.ConfirmButton.Location = New System.Drawing.Point(545, 536)
        Me.ConfirmButton.Name = ResourceStrings.LookupString(238063)
        Me.ConfirmButton.Size = New System.Drawing.Size(175, 24)
        Me.ConfirmButton.TabIndex = 13
        Me.ConfirmButton.Text = ResourceStrings.LookupString(238047)
        Me.HintToolTip.SetToolTip(Me.ConfirmButton, ResourceStrings.LookupString(238017))
        Me.ConfirmButton.UseVisualStyleBackColor = True
        Me.ConfirmButton.Visible = False
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.BackgroundImage = Global.Wegweiser.My.Resources.Resources.vun
        Me.AddButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.AddButton.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.AddButton.Location = New System.Drawing.Point(211, 129)
        Me.AddButton.Name = ResourceStrings.LookupString(237842)
        Me.AddButton.Size = New System.Drawing.Size(26, 24)
        Me.AddButton.TabIndex = 5
        Me.AddButton.Text = ResourceStrings.LookupString(237838)
        Me.HintToolTip.SetToolTip(Me.AddButton, ResourceStrings.LookupString(237940))
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveButton.BackgroundImage = Global.Wegweiser.My.Resources.Resources.vun
        Me.RemoveButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RemoveButton.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.RemoveButton.Location = New System.Drawing.Point(683, 129)
        Me.RemoveButton.Name = ResourceStrings.LookupString(239345)
        Me.RemoveButton.Size = New System.Drawing.Size(26, 24)
        Me.RemoveButton.TabIndex = 8
        Me.RemoveButton.Text = ResourceStrings.LookupString(237838)
        Me.HintToolTip.SetToolTip(Me.RemoveButton, ResourceStrings.LookupString(239340))
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'PictureBoxOne
        '
        Me.PictureBoxOne.Image = Global.Wegweiser.My.Resources.Resources.vst
        Me.PictureBoxOne.Location = New System.Drawing.Point(9, 16)
        Me.PictureBoxOne.Name = ResourceStrings.LookupString(61283)
        Me.PictureBoxOne.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxOne.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxOne.TabIndex = 10
        Me.PictureBoxOne.TabStop = False
        Me.PictureBoxOne.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxOne, ResourceStrings.LookupString(239205))
        '
        'PictureBoxTwo
        '
        Me.PictureBoxTwo.Image = Global.Wegweiser.My.Resources.Resources.vtj
        Me.PictureBoxTwo.Location = New System.Drawing.Point(625, 16)
        Me.PictureBoxTwo.Name = ResourceStrings.LookupString(239536)
        Me.PictureBoxTwo.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxTwo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxTwo.TabIndex = 18
        Me.PictureBoxTwo.TabStop = False
        Me.PictureBoxTwo.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxTwo, ResourceStrings.LookupString(239524))
        '
        'PictureBoxThree
        '
        Me.PictureBoxThree.Image = Global.Wegweiser.My.Resources.Resources.vsv
        Me.PictureBoxThree.Location = New System.Drawing.Point(86, 16)
        Me.PictureBoxThree.Name = ResourceStrings.LookupString(156178)
        Me.PictureBoxThree.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxThree.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxThree.TabIndex = 11
        Me.PictureBoxThree.TabStop = False
        Me.PictureBoxThree.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxThree, ResourceStrings.LookupString(239488))
        '
        'PictureBoxFour
        '
        Me.PictureBoxFour.Image = Global.Wegweiser.My.Resources.Resources.vth
        Me.PictureBoxFour.Location = New System.Drawing.Point(548, 16)
        Me.PictureBoxFour.Name = ResourceStrings.LookupString(239564)
        Me.PictureBoxFour.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxFour.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxFour.TabIndex = 17
        Me.PictureBoxFour.TabStop = False
        Me.PictureBoxFour.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxFour, ResourceStrings.LookupString(239408))
        '
        'PictureBoxFive
        '
        Me.PictureBoxFive.Image = Global.Wegweiser.My.Resources.Resources.vsx
        Me.PictureBoxFive.Location = New System.Drawing.Point(163, 16)
        Me.PictureBoxFive.Name = ResourceStrings.LookupString(72012)
        Me.PictureBoxFive.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxFive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxFive.TabIndex = 12
        Me.PictureBoxFive.TabStop = False
        Me.PictureBoxFive.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxFive, ResourceStrings.LookupString(239373))
        '
        'PictureBoxSix
        '
        Me.PictureBoxSix.Image = Global.Wegweiser.My.Resources.Resources.vtf
        Me.PictureBoxSix.Location = New System.Drawing.Point(471, 16)
        Me.PictureBoxSix.Name = ResourceStrings.LookupString(239450)
        Me.PictureBoxSix.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxSix.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSix.TabIndex = 16
        Me.PictureBoxSix.TabStop = False
        Me.PictureBoxSix.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxSix, ResourceStrings.LookupString(239438))
        '
        'PictureBoxSeven
        '
        Me.PictureBoxSeven.Image = Global.Wegweiser.My.Resources.Resources.vsz
        Me.PictureBoxSeven.Location = New System.Drawing.Point(240, 16)
        Me.PictureBoxSeven.Name = ResourceStrings.LookupString(72168)
        Me.PictureBoxSeven.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxSeven.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSeven.TabIndex = 13
        Me.PictureBoxSeven.TabStop = False
        Me.PictureBoxSeven.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxSeven, ResourceStrings.LookupString(238749))
        '
        'PictureBoxEight
        '
        Me.PictureBoxEight.Image = Global.Wegweiser.My.Resources.Resources.vtd
        Me.PictureBoxEight.Location = New System.Drawing.Point(394, 16)
        Me.PictureBoxEight.Name = ResourceStrings.LookupString(238821)
        Me.PictureBoxEight.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxEight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxEight.TabIndex = 15
        Me.PictureBoxEight.TabStop = False
        Me.PictureBoxEight.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxEight, ResourceStrings.LookupString(238825))
        '
        'PictureBoxNine
        '
        Me.PictureBoxNine.Image = Global.Wegweiser.My.Resources.Resources.vtb
        Me.PictureBoxNine.Location = New System.Drawing.Point(317, 16)
        Me.PictureBoxNine.Name = ResourceStrings.LookupString(238634)
        Me.PictureBoxNine.Size = New System.Drawing.Size(72, 66)
        Me.PictureBoxNine.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxNine.TabIndex = 14
        Me.PictureBoxNine.TabStop = False
        Me.PictureBoxNine.Tag = ResourceStrings.LookupString(29313)
        Me.HintToolTip.SetToolTip(Me.PictureBoxNine, ResourceStrings.LookupString(238622))
        '
        'ButtonTwo
        '
        Me.ButtonTwo.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonTwo.FlatAppearance.BorderSize = 0
        Me.ButtonTwo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonTwo.Location = New System.Drawing.Point(343, 200)
        Me.ButtonTwo.Name = ResourceStrings.LookupString(238719)
        Me.ButtonTwo.Size = New System.Drawing.Size(21, 22)
        Me.ButtonTwo.TabIndex = 9
        Me.ButtonTwo.Text = ResourceStrings.LookupString(110784)
        Me.HintToolTip.SetToolTip(Me.ButtonTwo, ResourceStrings.LookupString(238694))
        Me.ButtonTwo.UseVisualStyleBackColor = False
        '
        'ButtonThree
        '
        Me.ButtonThree.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonThree.Location = New System.Drawing.Point(191, 224)
        Me.ButtonThree.Name = ResourceStrings.LookupString(238675)
        Me.ButtonThree.Size = New System.Drawing.Size(173, 24)
        Me.ButtonThree.TabIndex = 11
        Me.ButtonThree.Text = ResourceStrings.LookupString(237838)
        Me.HintToolTip.SetToolTip(Me.ButtonThree, ResourceStrings.LookupString(238661))
        Me.ButtonThree.UseVisualStyleBackColor = True
        '
        'ButtonFour
        '
        Me.ButtonFour.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFour.Location = New System.Drawing.Point(13, 224)
        Me.ButtonFour.Name = ResourceStrings.LookupString(239034)
        Me.ButtonFour.Size = New System.Drawing.Size(175, 24)
        Me.ButtonFour.TabIndex = 10
        Me.ButtonFour.Text = ResourceStrings.LookupString(238997)
        Me.HintToolTip.SetToolTip(Me.ButtonFour, ResourceStrings.LookupString(238982))
        Me.ButtonFour.UseVisualStyleBackColor = True
        Me.ButtonFour.Visible = False
        '
        'TextBoxSeven
        '
        Me.TextBoxSeven.Enabled = False
        Me.TextBoxSeven.Location = New System.Drawing.Point(13, 200)
        Me.TextBoxSeven.Name = ResourceStrings.LookupString(239084)
        Me.TextBoxSeven.ReadOnly = True
        Me.TextBoxSeven.Size = New System.Drawing.Size(328, 21)
        Me.TextBoxSeven.TabIndex = 8
        Me.HintToolTip.SetToolTip(Me.TextBoxSeven, ResourceStrings.LookupString(239046))
        '
        'ButtonFive
        '
        Me.ButtonFive.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFive.FlatAppearance.BorderSize = 0
        Me.ButtonFive.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.ButtonFive.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ButtonFive.Location = New System.Drawing.Point(335, 96)
        Me.ButtonFive.Name = ResourceStrings.LookupString(238884)
        Me.ButtonFive.Size = New System.Drawing.Size(21, 22)
        Me.ButtonFive.TabIndex = 8
        Me.ButtonFive.Text = ResourceStrings.LookupString(110784)
        Me.HintToolTip.SetToolTip(Me.ButtonFive, ResourceStrings.LookupString(238694))
        Me.ButtonFive.UseVisualStyleBackColor = False
        '
        'TextBoxEight
        '
        Me.TextBoxEight.Enabled = False
        Me.TextBoxEight.Location = New System.Drawing.Point(7, 96)
        Me.TextBoxEight.Name = ResourceStrings.LookupString(238890)
        Me.TextBoxEight.ReadOnly = True
        Me.TextBoxEight.Size = New System.Drawing.Size(327, 21)
        Me.TextBoxEight.TabIndex = 7
        Me.HintToolTip.SetToolTip(Me.TextBoxEight, ResourceStrings.LookupString(238848))
        '
        'ButtonSix
        '
        Me.ButtonSix.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonSix.Location = New System.Drawing.Point(183, 120)
        Me.ButtonSix.Name = ResourceStrings.LookupString(238940)
        Me.ButtonSix.Size = New System.Drawing.Size(173, 24)
        Me.ButtonSix.TabIndex = 10
        Me.ButtonSix.Text = ResourceStrings.LookupString(205738)
        Me.HintToolTip.SetToolTip(Me.ButtonSix, ResourceStrings.LookupString(238926))
        Me.ButtonSix.UseVisualStyleBackColor = True
        '
        'ButtonSeven
        '
        Me.ButtonSeven.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonSeven.Location = New System.Drawing.Point(7, 120)
        Me.ButtonSeven.Name = ResourceStrings.LookupString(240303)
        Me.ButtonSeven.Size = New System.Drawing.Size(173, 24)
        Me.ButtonSeven.TabIndex = 9
        Me.ButtonSeven.Text = ResourceStrings.LookupString(238997)
        Me.HintToolTip.SetToolTip(Me.ButtonSeven, ResourceStrings.LookupString(240286))
        Me.ButtonSeven.UseVisualStyleBackColor = True
        Me.ButtonSeven.Visible = False
        '
        'BtnDelGbi
        '
        Me.BtnDelGbi.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDelGbi.FlatAppearance.BorderSize = 0
        Me.BtnDelGbi.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.BtnDelGbi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDelGbi.Location = New System.Drawing.Point(689, 96)
        Me.BtnDelGbi.Name = ResourceStrings.LookupString(240352)
        Me.BtnDelGbi.Size = New System.Drawing.Size(21, 22)
        Me.BtnDelGbi.TabIndex = 18
        Me.BtnDelGbi.Text = ResourceStrings.LookupString(110784)
        Me.HintToolTip.SetToolTip(Me.BtnDelGbi, ResourceStrings.LookupString(238694))
        Me.BtnDelGbi.UseVisualStyleBackColor = False
        '
        'TxtGisbauInformation
        '
        Me.TxtGisbauInformation.Enabled = False
        Me.TxtGisbauInformation.Location = New System.Drawing.Point(360, 96)
        Me.TxtGisbauInformation.Name = ResourceStrings.LookupString(240342)
        Me.TxtGisbauInformation.ReadOnly = True
        Me.TxtGisbauInformation.Size = New System.Drawing.Size(327, 21)
        Me.TxtGisbauInformation.TabIndex = 17
        Me.HintToolTip.SetToolTip(Me.TxtGisbauInformation, ResourceStrings.LookupString(240320))
        '
        'BtnGiAnzeigen
        '
        Me.BtnGiAnzeigen.BackColor = System.Drawing.SystemColors.Control
        Me.BtnGiAnzeigen.Location = New System.Drawing.Point(538, 120)
        Me.BtnGiAnzeigen.Name = ResourceStrings.LookupString(240159)
        Me.BtnGiAnzeigen.Size = New System.Drawing.Size(173, 24)
        Me.BtnGiAnzeigen.TabIndex = 20
        Me.BtnGiAnzeigen.Text = ResourceStrings.LookupString(205738)
        Me.HintToolTip.SetToolTip(Me.BtnGiAnzeigen, ResourceStrings.LookupString(240129))
        Me.BtnGiAnzeigen.UseVisualStyleBackColor = True
        '
        'BtnGiVerknuepfen
        '
        Me.BtnGiVerknuepfen.BackColor = System.Drawing.SystemColors.Control
        Me.BtnGiVerknuepfen.Location = New System.Drawing.Point(359, 120)
        Me.BtnGiVerknuepfen.Name = ResourceStrings.LookupString(240229)
        Me.BtnGiVerknuepfen.Size = New System.Drawing.Size(173, 24)
        Me.BtnGiVerknuepfen.TabIndex = 19
        Me.BtnGiVerknuepfen.Text = ResourceStrings.LookupString(238997)
        Me.HintToolTip.SetToolTip(Me.BtnGiVerknuepfen, ResourceStrings.LookupString(240212))
        Me.BtnGiVerknuepfen.UseVisualStyleBackColor = True
        Me.BtnGiVerknuepfen.Visible = False
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(374, 74)
        Me.SearchTextBox.Name = ResourceStrings.LookupString(240569)
        Me.SearchTextBox.Size = New System.Drawing.Size(332, 21)
        Me.SearchTextBox.TabIndex = 4
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(373, 56)
        Me.StatusLabel.Name = ResourceStrings.LookupString(65572)
        Me.StatusLabel.Size = New System.Drawing.Size(53, 15)
        Me.StatusLabel.TabIndex = 3
        Me.StatusLabel.Text = ResourceStrings.LookupString(240557)
        '
        'DetailsGroupBox
        '
        Me.DetailsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.DetailsGroupBox.Controls.Add(Me.FirstLinkLabel)
        Me.DetailsGroupBox.Controls.Add(Me.SecondLinkLabel)
        Me.DetailsGroupBox.Location = New System.Drawing.Point(9, 76)
        Me.DetailsGroupBox.Name = ResourceStrings.LookupString(240532)
        Me.DetailsGroupBox.Size = New System.Drawing.Size(407, 49)
        Me.DetailsGroupBox.TabIndex = 4
        Me.DetailsGroupBox.TabStop = False
        Me.DetailsGroupBox.Text = ResourceStrings.LookupString(238418)
        '
        'ExtraTextBox
        '
        Me.ExtraTextBox.AcceptsReturn = True
        Me.ExtraTextBox.Location = New System.Drawing.Point(13, 126)
        Me.ExtraTextBox.Multiline = True
        Me.ExtraTextBox.Name = ResourceStrings.LookupString(240536)
        Me.ExtraTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ExtraTextBox.Size = New System.Drawing.Size(354, 47)
        Me.ExtraTextBox.TabIndex = 6
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(9, 107)
        Me.NoteLabel.Name = ResourceStrings.LookupString(161392)
        Me.NoteLabel.Size = New System.Drawing.Size(132, 15)
        Me.NoteLabel.TabIndex = 5
        Me.NoteLabel.Text = ResourceStrings.LookupString(240631)
        '
        'MainTabControl
        '
        Me.MainTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabControl.Controls.Add(Me.DetailsTabPage)
        Me.MainTabControl.Controls.Add(Me.TabPageOne)
        Me.MainTabControl.Controls.Add(Me.TabPageTwo)
        Me.MainTabControl.Location = New System.Drawing.Point(8, 181)
        Me.MainTabControl.Name = ResourceStrings.LookupString(143278)
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(730, 320)
        Me.MainTabControl.TabIndex = 8
        '
        'DetailsTabPage
        '
        Me.DetailsTabPage.Controls.Add(Me.AddButton)
        Me.DetailsTabPage.Controls.Add(Me.RemoveButton)
        Me.DetailsTabPage.Controls.Add(Me.QuantityTextBox)
        Me.DetailsTabPage.Controls.Add(Me.QuantityLabel)
        Me.DetailsTabPage.Controls.Add(Me.UnitTextBox)
        Me.DetailsTabPage.Controls.Add(Me.UnitLabel)
        Me.DetailsTabPage.Controls.Add(Me.CategoryComboBox)
        Me.DetailsTabPage.Controls.Add(Me.Label11)
        Me.DetailsTabPage.Controls.Add(Me.SupplierTextBox)
        Me.DetailsTabPage.Controls.Add(Me.SupplierLabel)
        Me.DetailsTabPage.Controls.Add(Me.HazardTextBox)
        Me.DetailsTabPage.Controls.Add(Me.HazardLabel)
        Me.DetailsTabPage.Controls.Add(Me.ClassTextBox)
        Me.DetailsTabPage.Controls.Add(Me.ClassLabel)
        Me.DetailsTabPage.Controls.Add(Me.TextBoxOne)
        Me.DetailsTabPage.Controls.Add(Me.LabelOne)
        Me.DetailsTabPage.Controls.Add(Me.TextBoxTwo)
        Me.DetailsTabPage.Controls.Add(Me.LabelTwo)
        Me.DetailsTabPage.Controls.Add(Me.TextBoxThree)
        Me.DetailsTabPage.Controls.Add(Me.LabelThree)
        Me.DetailsTabPage.Controls.Add(Me.LabelFour)
        Me.DetailsTabPage.Controls.Add(Me.TextBoxFour)
        Me.DetailsTabPage.Controls.Add(Me.TextBoxFive)
        Me.DetailsTabPage.Controls.Add(Me.LabelFive)
        Me.DetailsTabPage.Controls.Add(Me.GroupBoxOne)
        Me.DetailsTabPage.Location = New System.Drawing.Point(4, 24)
        Me.DetailsTabPage.Name = ResourceStrings.LookupString(240623)
        Me.DetailsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTabPage.Size = New System.Drawing.Size(722, 292)
        Me.DetailsTabPage.TabIndex = 0
        Me.DetailsTabPage.Text = ResourceStrings.LookupString(240598)
        Me.DetailsTabPage.UseVisualStyleBackColor = True
        '
        'QuantityTextBox
        '
        Me.QuantityTextBox.Location = New System.Drawing.Point(245, 130)
        Me.QuantityTextBox.Name = ResourceStrings.LookupString(240577)
        Me.QuantityTextBox.Size = New System.Drawing.Size(439, 21)
        Me.QuantityTextBox.TabIndex = 7
        '
        'QuantityLabel
        '
        Me.QuantityLabel.AutoSize = True
        Me.QuantityLabel.BackColor = System.Drawing.Color.Transparent
        Me.QuantityLabel.Location = New System.Drawing.Point(245, 111)
        Me.QuantityLabel.Name = ResourceStrings.LookupString(66514)
        Me.QuantityLabel.Size = New System.Drawing.Size(86, 15)
        Me.QuantityLabel.TabIndex = 6
        Me.QuantityLabel.Text = ResourceStrings.LookupString(240447)
        '
        'UnitTextBox
        '
        Me.UnitTextBox.Location = New System.Drawing.Point(121, 130)
        Me.UnitTextBox.Name = ResourceStrings.LookupString(240416)
        Me.UnitTextBox.Size = New System.Drawing.Size(91, 21)
        Me.UnitTextBox.TabIndex = 4
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnitLabel.Location = New System.Drawing.Point(121, 111)
        Me.UnitLabel.Name = ResourceStrings.LookupString(66304)
        Me.UnitLabel.Size = New System.Drawing.Size(92, 15)
        Me.UnitLabel.TabIndex = 3
        Me.UnitLabel.Text = ResourceStrings.LookupString(240415)
        '
        'CategoryComboBox
        '
        Me.CategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryComboBox.FormattingEnabled = True
        Me.CategoryComboBox.ItemHeight = 15
        Me.CategoryComboBox.Items.AddRange(New Object() {"", ResourceStrings.LookupString(29604), ResourceStrings.LookupString(65219)})
        Me.CategoryComboBox.Location = New System.Drawing.Point(8, 130)
        Me.CategoryComboBox.Name = ResourceStrings.LookupString(240385)
        Me.CategoryComboBox.Size = New System.Drawing.Size(105, 23)
        Me.CategoryComboBox.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(8, 111)
        Me.Label11.Name = ResourceStrings.LookupString(15774)
        Me.Label11.Size = New System.Drawing.Size(65, 15)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = ResourceStrings.LookupString(240499)
        '
        'SupplierTextBox
        '
        Me.SupplierTextBox.Location = New System.Drawing.Point(302, 217)
        Me.SupplierTextBox.Name = ResourceStrings.LookupString(240504)
        Me.SupplierTextBox.Size = New System.Drawing.Size(139, 21)
        Me.SupplierTextBox.TabIndex = 18
        '
        'SupplierLabel
        '
        Me.SupplierLabel.AutoSize = True
        Me.SupplierLabel.BackColor = System.Drawing.Color.Transparent
        Me.SupplierLabel.Location = New System.Drawing.Point(301, 199)
        Me.SupplierLabel.Name = ResourceStrings.LookupString(71503)
        Me.SupplierLabel.Size = New System.Drawing.Size(84, 15)
        Me.SupplierLabel.TabIndex = 17
        Me.SupplierLabel.Text = ResourceStrings.LookupString(240492)
        '
        'HazardTextBox
        '
        Me.HazardTextBox.Location = New System.Drawing.Point(302, 260)
        Me.HazardTextBox.Name = ResourceStrings.LookupString(240479)
        Me.HazardTextBox.Size = New System.Drawing.Size(139, 21)
        Me.HazardTextBox.TabIndex = 24
        '
        'HazardLabel
        '
        Me.HazardLabel.AutoSize = True
        Me.HazardLabel.BackColor = System.Drawing.Color.Transparent
        Me.HazardLabel.Location = New System.Drawing.Point(302, 242)
        Me.HazardLabel.Name = ResourceStrings.LookupString(71194)
        Me.HazardLabel.Size = New System.Drawing.Size(113, 15)
        Me.HazardLabel.TabIndex = 23
        Me.HazardLabel.Text = ResourceStrings.LookupString(240453)
        '
        'ClassTextBox
        '
        Me.ClassTextBox.Location = New System.Drawing.Point(8, 260)
        Me.ClassTextBox.Name = ResourceStrings.LookupString(239796)
        Me.ClassTextBox.Size = New System.Drawing.Size(139, 21)
        Me.ClassTextBox.TabIndex = 20
        '
        'ClassLabel
        '
        Me.ClassLabel.AutoSize = True
        Me.ClassLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClassLabel.Location = New System.Drawing.Point(8, 242)
        Me.ClassLabel.Name = ResourceStrings.LookupString(66277)
        Me.ClassLabel.Size = New System.Drawing.Size(120, 15)
        Me.ClassLabel.TabIndex = 19
        Me.ClassLabel.Text = ResourceStrings.LookupString(239800)
        '
        'TextBoxOne
        '
        Me.TextBoxOne.Location = New System.Drawing.Point(8, 217)
        Me.TextBoxOne.Name = ResourceStrings.LookupString(239763)
        Me.TextBoxOne.Size = New System.Drawing.Size(139, 21)
        Me.TextBoxOne.TabIndex = 14
        '
        'LabelOne
        '
        Me.LabelOne.AutoSize = True
        Me.LabelOne.BackColor = System.Drawing.Color.Transparent
        Me.LabelOne.Location = New System.Drawing.Point(8, 199)
        Me.LabelOne.Name = ResourceStrings.LookupString(64293)
        Me.LabelOne.Size = New System.Drawing.Size(35, 15)
        Me.LabelOne.TabIndex = 13
        Me.LabelOne.Text = ResourceStrings.LookupString(239748)
        '
        'TextBoxTwo
        '
        Me.TextBoxTwo.Location = New System.Drawing.Point(155, 217)
        Me.TextBoxTwo.Name = ResourceStrings.LookupString(239744)
        Me.TextBoxTwo.Size = New System.Drawing.Size(139, 21)
        Me.TextBoxTwo.TabIndex = 16
        '
        'LabelTwo
        '
        Me.LabelTwo.AutoSize = True
        Me.LabelTwo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTwo.Location = New System.Drawing.Point(155, 199)
        Me.LabelTwo.Name = ResourceStrings.LookupString(8883)
        Me.LabelTwo.Size = New System.Drawing.Size(76, 15)
        Me.LabelTwo.TabIndex = 15
        Me.LabelTwo.Text = ResourceStrings.LookupString(239861)
        '
        'TextBoxThree
        '
        Me.TextBoxThree.Location = New System.Drawing.Point(155, 260)
        Me.TextBoxThree.Name = ResourceStrings.LookupString(239865)
        Me.TextBoxThree.Size = New System.Drawing.Size(139, 21)
        Me.TextBoxThree.TabIndex = 22
        '
        'LabelThree
        '
        Me.LabelThree.AutoSize = True
        Me.LabelThree.BackColor = System.Drawing.Color.Transparent
        Me.LabelThree.Location = New System.Drawing.Point(154, 242)
        Me.LabelThree.Name = ResourceStrings.LookupString(13644)
        Me.LabelThree.Size = New System.Drawing.Size(98, 15)
        Me.LabelThree.TabIndex = 21
        Me.LabelThree.Text = ResourceStrings.LookupString(239853)
        '
        'LabelFour
        '
        Me.LabelFour.AutoSize = True
        Me.LabelFour.BackColor = System.Drawing.Color.Transparent
        Me.LabelFour.Location = New System.Drawing.Point(370, 156)
        Me.LabelFour.Name = ResourceStrings.LookupString(19975)
        Me.LabelFour.Size = New System.Drawing.Size(49, 15)
        Me.LabelFour.TabIndex = 11
        Me.LabelFour.Text = ResourceStrings.LookupString(239837)
        '
        'TextBoxFour
        '
        Me.TextBoxFour.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFour.Location = New System.Drawing.Point(369, 175)
        Me.TextBoxFour.Name = ResourceStrings.LookupString(239812)
        Me.TextBoxFour.Size = New System.Drawing.Size(340, 21)
        Me.TextBoxFour.TabIndex = 12
        '
        'TextBoxFive
        '
        Me.TextBoxFive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxFive.Location = New System.Drawing.Point(8, 175)
        Me.TextBoxFive.Name = ResourceStrings.LookupString(239817)
        Me.TextBoxFive.Size = New System.Drawing.Size(350, 21)
        Me.TextBoxFive.TabIndex = 10
        '
        'LabelFive
        '
        Me.LabelFive.AutoSize = True
        Me.LabelFive.BackColor = System.Drawing.Color.Transparent
        Me.LabelFive.Location = New System.Drawing.Point(8, 156)
        Me.LabelFive.Name = ResourceStrings.LookupString(15013)
        Me.LabelFive.Size = New System.Drawing.Size(50, 15)
        Me.LabelFive.TabIndex = 9
        Me.LabelFive.Text = ResourceStrings.LookupString(239678)
        '
        'GroupBoxOne
        '
        Me.GroupBoxOne.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxOne.Controls.Add(Me.TextBoxSix)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxOne)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxTwo)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxThree)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxFour)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxFive)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxSix)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxSeven)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxEight)
        Me.GroupBoxOne.Controls.Add(Me.PictureBoxNine)
        Me.GroupBoxOne.Location = New System.Drawing.Point(6, 13)
        Me.GroupBoxOne.Name = ResourceStrings.LookupString(62922)
        Me.GroupBoxOne.Size = New System.Drawing.Size(705, 91)
        Me.GroupBoxOne.TabIndex = 0
        Me.GroupBoxOne.TabStop = False
        Me.GroupBoxOne.Text = ResourceStrings.LookupString(239653)
        '
        'TextBoxSix
        '
        Me.TextBoxSix.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.TextBoxSix.Location = New System.Drawing.Point(604, 63)
        Me.TextBoxSix.Name = ResourceStrings.LookupString(239657)
        Me.TextBoxSix.Size = New System.Drawing.Size(117, 20)
        Me.TextBoxSix.TabIndex = 0
        Me.TextBoxSix.Visible = False
        '
        'TabPageOne
        '
        Me.TabPageOne.Controls.Add(Me.LabelSeven)
        Me.TabPageOne.Controls.Add(Me.ButtonTwo)
        Me.TabPageOne.Controls.Add(Me.ButtonThree)
        Me.TabPageOne.Controls.Add(Me.ButtonFour)
        Me.TabPageOne.Controls.Add(Me.TextBoxSeven)
        Me.TabPageOne.Controls.Add(Me.LabelSix)
        Me.TabPageOne.Controls.Add(Me.SearchTextBox)
        Me.TabPageOne.Controls.Add(Me.StatusLabel)
        Me.TabPageOne.Controls.Add(Me.Label4)
        Me.TabPageOne.Controls.Add(Me.NameTextBox)
        Me.TabPageOne.Controls.Add(Me.ExtraTextBox)
        Me.TabPageOne.Controls.Add(Me.NoteLabel)
        Me.TabPageOne.Location = New System.Drawing.Point(4, 24)
        Me.TabPageOne.Name = ResourceStrings.LookupString(239642)
        Me.TabPageOne.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageOne.Size = New System.Drawing.Size(722, 292)
        Me.TabPageOne.TabIndex = 1
        Me.TabPageOne.Text = ResourceStrings.LookupString(99806)
        Me.TabPageOne.UseVisualStyleBackColor = True
        '
        'LabelSeven
        '
        Me.LabelSeven.AutoSize = True
        Me.LabelSeven.BackColor = System.Drawing.Color.Transparent
        Me.LabelSeven.Location = New System.Drawing.Point(9, 181)
        Me.LabelSeven.Name = ResourceStrings.LookupString(239617)
        Me.LabelSeven.Size = New System.Drawing.Size(114, 15)
        Me.LabelSeven.TabIndex = 7
        Me.LabelSeven.Text = ResourceStrings.LookupString(50451)
        '
        'LabelSix
        '
        Me.LabelSix.AutoSize = True
        Me.LabelSix.BackColor = System.Drawing.Color.Transparent
        Me.LabelSix.Location = New System.Drawing.Point(7, 14)
        Me.LabelSix.Name = ResourceStrings.LookupString(147960)
        Me.LabelSix.Size = New System.Drawing.Size(499, 30)
        Me.LabelSix.TabIndex = 0
        Me.LabelSix.Text = ResourceStrings.LookupString(239627)
        '
        'TabPageTwo
        '
        Me.TabPageTwo.Controls.Add(Me.JedDatumGisSeldario)
        Me.TabPageTwo.Controls.Add(Me.BtnDelGbi)
        Me.TabPageTwo.Controls.Add(Me.TxtGisbauInformation)
        Me.TabPageTwo.Controls.Add(Me.BtnGiAnzeigen)
        Me.TabPageTwo.Controls.Add(Me.Label23)
        Me.TabPageTwo.Controls.Add(Me.TxtGiscode)
        Me.TabPageTwo.Controls.Add(Me.Label24)
        Me.TabPageTwo.Controls.Add(Me.LblGbi)
        Me.TabPageTwo.Controls.Add(Me.DatumValue)
        Me.TabPageTwo.Controls.Add(Me.ButtonFive)
        Me.TabPageTwo.Controls.Add(Me.TextBoxEight)
        Me.TabPageTwo.Controls.Add(Me.ButtonSix)
        Me.TabPageTwo.Controls.Add(Me.LabelEight)
        Me.TabPageTwo.Controls.Add(Me.CheckBoxOne)
        Me.TabPageTwo.Controls.Add(Me.LblSdb)
        Me.TabPageTwo.Controls.Add(Me.Label19)
        Me.TabPageTwo.Controls.Add(Me.TxtSdbAblageort)
        Me.TabPageTwo.Controls.Add(Me.BtnGiVerknuepfen)
        Me.TabPageTwo.Controls.Add(Me.ButtonSeven)
        Me.TabPageTwo.Location = New System.Drawing.Point(4, 24)
        Me.TabPageTwo.Name = ResourceStrings.LookupString(240115)
        Me.TabPageTwo.Size = New System.Drawing.Size(722, 292)
        Me.TabPageTwo.TabIndex = 2
        Me.TabPageTwo.Text = ResourceStrings.LookupString(240122)
        Me.TabPageTwo.UseVisualStyleBackColor = True
        '
        'JedDatumGisSeldario
        '
        Me.JedDatumGisSeldario.AnderesDatum = Nothing
        Me.JedDatumGisSeldario.AutoSize = True
        Me.JedDatumGisSeldario.BackColor = System.Drawing.Color.Transparent
        Me.JedDatumGisSeldario.Davor = False
        Me.JedDatumGisSeldario.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JedDatumGisSeldario.IstAufgeklappt = False
        Me.JedDatumGisSeldario.jvFormat = Nothing
        Me.JedDatumGisSeldario.Location = New System.Drawing.Point(416, 121)
        Me.JedDatumGisSeldario.Margin = New System.Windows.Forms.Padding(0)
        Me.JedDatumGisSeldario.Name = ResourceStrings.LookupString(240109)
        Me.JedDatumGisSeldario.Size = New System.Drawing.Size(112, 21)
        Me.JedDatumGisSeldario.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(357, 123)
        Me.Label23.Name = ResourceStrings.LookupString(72936)
        Me.Label23.Size = New System.Drawing.Size(39, 15)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = ResourceStrings.LookupString(216281)
        '
        'TxtGiscode
        '
        Me.TxtGiscode.Location = New System.Drawing.Point(359, 62)
        Me.TxtGiscode.Name = ResourceStrings.LookupString(240094)
        Me.TxtGiscode.Size = New System.Drawing.Size(345, 21)
        Me.TxtGiscode.TabIndex = 15
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(359, 44)
        Me.Label24.Name = ResourceStrings.LookupString(147906)
        Me.Label24.Size = New System.Drawing.Size(62, 15)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = ResourceStrings.LookupString(240067)
        '
        'LblGbi
        '
        Me.LblGbi.AutoSize = True
        Me.LblGbi.BackColor = System.Drawing.Color.Transparent
        Me.LblGbi.Location = New System.Drawing.Point(359, 19)
        Me.LblGbi.Name = ResourceStrings.LookupString(240075)
        Me.LblGbi.Size = New System.Drawing.Size(117, 15)
        Me.LblGbi.TabIndex = 11
        Me.LblGbi.Text = ResourceStrings.LookupString(50433)
        '
        'DatumValue
        '
        Me.DatumValue.AnderesDatum = Nothing
        Me.DatumValue.AutoSize = True
        Me.DatumValue.BackColor = System.Drawing.Color.Transparent
        Me.DatumValue.Davor = False
        Me.DatumValue.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatumValue.IstAufgeklappt = False
        Me.DatumValue.jvFormat = Nothing
        Me.DatumValue.Location = New System.Drawing.Point(64, 121)
        Me.DatumValue.Margin = New System.Windows.Forms.Padding(0)
        Me.DatumValue.Name = ResourceStrings.LookupString(239924)
        Me.DatumValue.Size = New System.Drawing.Size(112, 21)
        Me.DatumValue.TabIndex = 2
        '
        'LabelEight
        '
        Me.LabelEight.AutoSize = True
        Me.LabelEight.BackColor = System.Drawing.Color.Transparent
        Me.LabelEight.Location = New System.Drawing.Point(5, 123)
        Me.LabelEight.Name = ResourceStrings.LookupString(161400)
        Me.LabelEight.Size = New System.Drawing.Size(39, 15)
        Me.LabelEight.TabIndex = 1
        Me.LabelEight.Text = ResourceStrings.LookupString(216281)
        '
        'CheckBoxOne
        '
        Me.CheckBoxOne.AutoSize = True
        Me.CheckBoxOne.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxOne.Location = New System.Drawing.Point(231, 19)
        Me.CheckBoxOne.Name = ResourceStrings.LookupString(239905)
        Me.CheckBoxOne.Size = New System.Drawing.Size(72, 19)
        Me.CheckBoxOne.TabIndex = 3
        Me.CheckBoxOne.Text = ResourceStrings.LookupString(239890)
        Me.CheckBoxOne.UseVisualStyleBackColor = False
        '
        'LblSdb
        '
        Me.LblSdb.AutoSize = True
        Me.LblSdb.BackColor = System.Drawing.Color.Transparent
        Me.LblSdb.Location = New System.Drawing.Point(7, 19)
        Me.LblSdb.Name = ResourceStrings.LookupString(239896)
        Me.LblSdb.Size = New System.Drawing.Size(123, 15)
        Me.LblSdb.TabIndex = 0
        Me.LblSdb.Text = ResourceStrings.LookupString(50489)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(7, 44)
        Me.Label19.Name = ResourceStrings.LookupString(65690)
        Me.Label19.Size = New System.Drawing.Size(107, 15)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = ResourceStrings.LookupString(239873)
        '
        'TxtSdbAblageort
        '
        Me.TxtSdbAblageort.Location = New System.Drawing.Point(7, 62)
        Me.TxtSdbAblageort.Name = ResourceStrings.LookupString(239984)
        Me.TxtSdbAblageort.Size = New System.Drawing.Size(346, 21)
        Me.TxtSdbAblageort.TabIndex = 5
        '
        'ButtonOne
        '
        Me.ButtonOne.Location = New System.Drawing.Point(421, 47)
        Me.ButtonOne.Name = ResourceStrings.LookupString(239968)
        Me.ButtonOne.Size = New System.Drawing.Size(87, 25)
        Me.ButtonOne.TabIndex = 66
        Me.ButtonOne.Text = ResourceStrings.LookupString(62959)
        Me.ButtonOne.UseVisualStyleBackColor = True
        Me.ButtonOne.Visible = False
        '
        'frmGefahrstoff
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(745, 590)
        Me.Controls.Add(Me.ButtonOne)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.DetailsGroupBox)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.OptionsGroupBox)
        Me.Controls.Add(Me.ThirdCheckBox)
        Me.Controls.Add(Me.SecondCheckBox)
        Me.Controls.Add(Me.FirstCheckBox)
        Me.Controls.Add(Me.ActionButtons)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.DropTargetButton)
        Me.Controls.Add(Me.CodeTextBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(ResourceStrings.LookupString(982)), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(761, 629)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(761, 629)
        Me.Name = ResourceStrings.LookupString(31798)
        Me.ShowInTaskbar = False
        Me.Text = ResourceStrings.LookupString(31798)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.HeadingLabel, 0)
        Me.Controls.SetChildIndex(Me.DescriptionLabel, 0)
        Me.Controls.SetChildIndex(Me.CodeTextBox, 0)
        Me.Controls.SetChildIndex(Me.DropTargetButton, 0)
        Me.Controls.SetChildIndex(Me.HelpButton, 0)
        Me.Controls.SetChildIndex(Me.ActionButtons, 0)
        Me.Controls.SetChildIndex(Me.FirstCheckBox, 0)
        Me.Controls.SetChildIndex(Me.SecondCheckBox, 0)
        Me.Controls.SetChildIndex(Me.ThirdCheckBox, 0)
        Me.Controls.SetChildIndex(Me.OptionsGroupBox, 0)
        Me.Controls.SetChildIndex(Me.ConfirmButton, 0)
        Me.Controls.SetChildIndex(Me.ClearButton, 0)
        Me.Controls.SetChildIndex(Me.DetailsGroupBox, 0)
        Me.Controls.SetChildIndex(Me.MainTabControl, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ButtonOne, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxOne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxTwo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxThree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxFour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxFive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxSeven, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxEight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxNine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsGroupBox.ResumeLayout(False)
        Me.DetailsGroupBox.PerformLayout()
        Me.MainTabControl.ResumeLayout(False)
        Me.DetailsTabPage.ResumeLayout(False)
        Me.DetailsTabPage.PerformLayout()
        Me.GroupBoxOne.ResumeLayout(False)
        Me.GroupBoxOne.PerformLayout()
        Me.TabPageOne.ResumeLayout(False)
        Me.TabPageOne.PerformLayout()
        Me.TabPageTwo.ResumeLayout(False)
        Me.TabPageTwo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
