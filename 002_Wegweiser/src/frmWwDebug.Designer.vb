Partial Class frmWwDebug
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWwDebug))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.SecondActionButton = New System.Windows.Forms.Button
        Me.FifthActionButton = New System.Windows.Forms.Button
        Me.SixthActionButton = New System.Windows.Forms.Button
        Me.NinthActionButton = New System.Windows.Forms.Button
        Me.DebugGroup03 = New System.Windows.Forms.GroupBox
        Me.DebugButton06 = New System.Windows.Forms.Button
        Me.DebugGroup05 = New System.Windows.Forms.GroupBox
        Me.DebugButton10 = New System.Windows.Forms.Button
        Me.DebugButton05 = New System.Windows.Forms.Button
        Me.DebugButton11 = New System.Windows.Forms.Button
        Me.DebugButton22 = New System.Windows.Forms.Button
        Me.DebugButton23 = New System.Windows.Forms.Button
        Me.DebugButton24 = New System.Windows.Forms.Button
        Me.DebugButton25 = New System.Windows.Forms.Button
        Me.ToolbarButton1 = New System.Windows.Forms.Button
        Me.ToolbarButton2 = New System.Windows.Forms.Button
        Me.ToolbarButton3 = New System.Windows.Forms.Button
        Me.ToolbarButton5 = New System.Windows.Forms.Button
        Me.ToolbarButton6 = New System.Windows.Forms.Button
        Me.ToolbarButton7 = New System.Windows.Forms.Button
        Me.ToolbarButton9 = New System.Windows.Forms.Button
        Me.ActionButton1 = New System.Windows.Forms.Button
        Me.ActionButton3 = New System.Windows.Forms.Button
        Me.ActionButton4 = New System.Windows.Forms.Button
        Me.ActionButton6 = New System.Windows.Forms.Button
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog
        Me.ClickArea = New System.Windows.Forms.Panel
        Me.FirstActionButton = New System.Windows.Forms.Button
        Me.ThirdActionButton = New System.Windows.Forms.Button
        Me.FourthActionButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SubtitleLabel = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.ListGroup = New System.Windows.Forms.GroupBox
        Me.SeventhActionButton = New System.Windows.Forms.Button
        Me.EighthActionButton = New System.Windows.Forms.Button
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.TenthActionButton = New System.Windows.Forms.Button
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.PathTextBox = New System.Windows.Forms.TextBox
        Me.ValueTextBox = New System.Windows.Forms.TextBox
        Me.NoteTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.PathLabel = New System.Windows.Forms.Label
        Me.ValueLabel = New System.Windows.Forms.Label
        Me.CommentTextBox = New System.Windows.Forms.TextBox
        Me.TagTextBox = New System.Windows.Forms.TextBox
        Me.FirstFilterGroup = New System.Windows.Forms.GroupBox
        Me.SecondFilterGroup = New System.Windows.Forms.GroupBox
        Me.EleventhActionButton = New System.Windows.Forms.Button
        Me.TwelfthActionButton = New System.Windows.Forms.Button
        Me.ThirteenthActionButton = New System.Windows.Forms.Button
        Me.ThirdFilterGroup = New System.Windows.Forms.GroupBox
        Me.FourteenthActionButton = New System.Windows.Forms.Button
        Me.FifteenthActionButton = New System.Windows.Forms.Button
        Me.SixteenthActionButton = New System.Windows.Forms.Button
        Me.SeventeenthActionButton = New System.Windows.Forms.Button
        Me.FourthFilterGroup = New System.Windows.Forms.GroupBox
        Me.FifthFilterGroup = New System.Windows.Forms.GroupBox
        Me.EighteenthActionButton = New System.Windows.Forms.Button
        Me.SixthFilterGroup = New System.Windows.Forms.GroupBox
        Me.ToolbarButton8 = New System.Windows.Forms.Button
        Me.DebugButton01 = New System.Windows.Forms.Button
        Me.DebugButton02 = New System.Windows.Forms.Button
        Me.DebugGroup01 = New System.Windows.Forms.GroupBox
        Me.DebugButton03 = New System.Windows.Forms.Button
        Me.DebugButton04 = New System.Windows.Forms.Button
        Me.DebugGroup02 = New System.Windows.Forms.GroupBox
        Me.DebugGroup04 = New System.Windows.Forms.GroupBox
        Me.DebugButton07 = New System.Windows.Forms.Button
        Me.DebugButton08 = New System.Windows.Forms.Button
        Me.DebugButton09 = New System.Windows.Forms.Button
        Me.DebugGroup06 = New System.Windows.Forms.GroupBox
        Me.DebugButton12 = New System.Windows.Forms.Button
        Me.DebugButton13 = New System.Windows.Forms.Button
        Me.DebugButton14 = New System.Windows.Forms.Button
        Me.DebugButton15 = New System.Windows.Forms.Button
        Me.DebugGroup07 = New System.Windows.Forms.GroupBox
        Me.DebugGroup08 = New System.Windows.Forms.GroupBox
        Me.DebugGroup09 = New System.Windows.Forms.GroupBox
        Me.DebugButton16 = New System.Windows.Forms.Button
        Me.DebugGroup10 = New System.Windows.Forms.GroupBox
        Me.DebugButton19 = New System.Windows.Forms.Button
        Me.DebugButton17 = New System.Windows.Forms.Button
        Me.DebugGroup11 = New System.Windows.Forms.GroupBox
        Me.DebugButton18 = New System.Windows.Forms.Button
        Me.DebugGroup12 = New System.Windows.Forms.GroupBox
        Me.DebugButton20 = New System.Windows.Forms.Button
        Me.DebugButton21 = New System.Windows.Forms.Button
        Me.ToolbarButton4 = New System.Windows.Forms.Button
        Me.PrintPreview = New System.Windows.Forms.PrintPreviewDialog
        Me.ComputerIdBox = New System.Windows.Forms.TextBox
        Me.MacAddressBox = New System.Windows.Forms.TextBox
        Me.StatusLabel1 = New System.Windows.Forms.Label
        Me.StatusLabel2 = New System.Windows.Forms.Label
        Me.OptionCheck1 = New System.Windows.Forms.CheckBox
        Me.OptionCheck2 = New System.Windows.Forms.CheckBox
        Me.ActionButton2 = New System.Windows.Forms.Button
        Me.ActionButton5 = New System.Windows.Forms.Button
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.DataGrid = New System.Windows.Forms.DataGridView
        Me.ChoicePanel = New jvZweiButtons
        Me.FocusButton = New System.Windows.Forms.Button
        Me.ActionButton7 = New System.Windows.Forms.Button
        Me.OptionsGroup.SuspendLayout()
        Me.DebugGroup03.SuspendLayout()
        Me.DebugGroup05.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.ListGroup.SuspendLayout()
        Me.FirstFilterGroup.SuspendLayout()
        Me.SecondFilterGroup.SuspendLayout()
        Me.ThirdFilterGroup.SuspendLayout()
        Me.FourthFilterGroup.SuspendLayout()
        Me.FifthFilterGroup.SuspendLayout()
        Me.SixthFilterGroup.SuspendLayout()
        Me.DebugGroup01.SuspendLayout()
        Me.DebugGroup02.SuspendLayout()
        Me.DebugGroup04.SuspendLayout()
        Me.DebugGroup06.SuspendLayout()
        Me.DebugGroup07.SuspendLayout()
        Me.DebugGroup08.SuspendLayout()
        Me.DebugGroup09.SuspendLayout()
        Me.DebugGroup10.SuspendLayout()
        Me.DebugGroup11.SuspendLayout()
        Me.DebugGroup12.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroup.Controls.Add(Me.SecondActionButton)
        Me.OptionsGroup.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.OptionsGroup.Location = New System.Drawing.Point(11, 601)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Name = ResourceStrings.LookupString(184463)
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.OptionsGroup.Size = New System.Drawing.Size(264, 49)
        Me.OptionsGroup.TabIndex = 6
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = ResourceStrings.LookupString(507700)
        Me.HelpToolTip.SetToolTip(Me.OptionsGroup, ResourceStrings.LookupString(507682))
        '
        'SecondActionButton
        '
        Me.SecondActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondActionButton.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 8.25!)
        Me.SecondActionButton.Location = New System.Drawing.Point(151, 16)
        Me.SecondActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondActionButton.Name = ResourceStrings.LookupString(507679)
        Me.SecondActionButton.Size = New System.Drawing.Size(105, 30)
        Me.SecondActionButton.TabIndex = 5
        Me.SecondActionButton.Text = ResourceStrings.LookupString(507648)
        Me.SecondActionButton.UseVisualStyleBackColor = True
        '
        'FifthActionButton
        '
        Me.FifthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.FifthActionButton.Location = New System.Drawing.Point(92, 23)
        Me.FifthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FifthActionButton.Name = ResourceStrings.LookupString(156661)
        Me.FifthActionButton.Size = New System.Drawing.Size(71, 30)
        Me.FifthActionButton.TabIndex = 16
        Me.FifthActionButton.Text = ResourceStrings.LookupString(507766)
        Me.HelpToolTip.SetToolTip(Me.FifthActionButton, ResourceStrings.LookupString(229854))
        Me.FifthActionButton.UseVisualStyleBackColor = True
        '
        'SixthActionButton
        '
        Me.SixthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.SixthActionButton.Location = New System.Drawing.Point(11, 23)
        Me.SixthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SixthActionButton.Name = ResourceStrings.LookupString(62959)
        Me.SixthActionButton.Size = New System.Drawing.Size(71, 30)
        Me.SixthActionButton.TabIndex = 15
        Me.SixthActionButton.Text = ResourceStrings.LookupString(507774)
        Me.HelpToolTip.SetToolTip(Me.SixthActionButton, ResourceStrings.LookupString(507768))
        Me.SixthActionButton.UseVisualStyleBackColor = True
        '
        'NinthActionButton
        '
        Me.NinthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.NinthActionButton.Location = New System.Drawing.Point(171, 23)
        Me.NinthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.NinthActionButton.Name = ResourceStrings.LookupString(507735)
        Me.NinthActionButton.Size = New System.Drawing.Size(71, 30)
        Me.NinthActionButton.TabIndex = 17
        Me.NinthActionButton.Text = ResourceStrings.LookupString(507739)
        Me.HelpToolTip.SetToolTip(Me.NinthActionButton, ResourceStrings.LookupString(507714))
        Me.NinthActionButton.UseVisualStyleBackColor = True
        '
        'DebugGroup03
        '
        Me.DebugGroup03.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup03.Controls.Add(Me.DebugButton06)
        Me.DebugGroup03.Location = New System.Drawing.Point(426, 257)
        Me.DebugGroup03.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup03.Name = ResourceStrings.LookupString(507058)
        Me.DebugGroup03.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup03.Size = New System.Drawing.Size(201, 69)
        Me.DebugGroup03.TabIndex = 23
        Me.DebugGroup03.TabStop = False
        Me.DebugGroup03.Text = ResourceStrings.LookupString(507065)
        Me.HelpToolTip.SetToolTip(Me.DebugGroup03, ResourceStrings.LookupString(507039))
        '
        'DebugButton06
        '
        Me.DebugButton06.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton06.Location = New System.Drawing.Point(31, 23)
        Me.DebugButton06.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton06.Name = ResourceStrings.LookupString(506980)
        Me.DebugButton06.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton06.TabIndex = 16
        Me.DebugButton06.Text = ResourceStrings.LookupString(506986)
        Me.DebugButton06.UseVisualStyleBackColor = True
        '
        'DebugGroup05
        '
        Me.DebugGroup05.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup05.Controls.Add(Me.DebugButton10)
        Me.DebugGroup05.Location = New System.Drawing.Point(635, 257)
        Me.DebugGroup05.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup05.Name = ResourceStrings.LookupString(522180)
        Me.DebugGroup05.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup05.Size = New System.Drawing.Size(184, 69)
        Me.DebugGroup05.TabIndex = 24
        Me.DebugGroup05.TabStop = False
        Me.DebugGroup05.Text = ResourceStrings.LookupString(506974)
        Me.HelpToolTip.SetToolTip(Me.DebugGroup05, ResourceStrings.LookupString(506957))
        '
        'DebugButton10
        '
        Me.DebugButton10.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton10.Location = New System.Drawing.Point(31, 23)
        Me.DebugButton10.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton10.Name = ResourceStrings.LookupString(507283)
        Me.DebugButton10.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton10.TabIndex = 16
        Me.DebugButton10.Text = ResourceStrings.LookupString(507290)
        Me.DebugButton10.UseVisualStyleBackColor = True
        '
        'DebugButton05
        '
        Me.DebugButton05.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton05.Location = New System.Drawing.Point(705, 366)
        Me.DebugButton05.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton05.Name = ResourceStrings.LookupString(507267)
        Me.DebugButton05.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton05.TabIndex = 16
        Me.DebugButton05.Text = ResourceStrings.LookupString(507273)
        Me.HelpToolTip.SetToolTip(Me.DebugButton05, ResourceStrings.LookupString(507377))
        Me.DebugButton05.UseVisualStyleBackColor = True
        '
        'DebugButton11
        '
        Me.DebugButton11.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton11.Location = New System.Drawing.Point(702, 403)
        Me.DebugButton11.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton11.Name = ResourceStrings.LookupString(507359)
        Me.DebugButton11.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton11.TabIndex = 42
        Me.DebugButton11.Text = ResourceStrings.LookupString(507332)
        Me.HelpToolTip.SetToolTip(Me.DebugButton11, ResourceStrings.LookupString(507377))
        Me.DebugButton11.UseVisualStyleBackColor = True
        '
        'DebugButton22
        '
        Me.DebugButton22.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton22.Location = New System.Drawing.Point(590, 172)
        Me.DebugButton22.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton22.Name = ResourceStrings.LookupString(507339)
        Me.DebugButton22.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton22.TabIndex = 44
        Me.DebugButton22.Text = ResourceStrings.LookupString(507185)
        Me.HelpToolTip.SetToolTip(Me.DebugButton22, ResourceStrings.LookupString(507377))
        Me.DebugButton22.UseVisualStyleBackColor = True
        '
        'DebugButton23
        '
        Me.DebugButton23.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton23.Location = New System.Drawing.Point(702, 172)
        Me.DebugButton23.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton23.Name = ResourceStrings.LookupString(507173)
        Me.DebugButton23.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton23.TabIndex = 45
        Me.DebugButton23.Text = ResourceStrings.LookupString(507178)
        Me.HelpToolTip.SetToolTip(Me.DebugButton23, ResourceStrings.LookupString(507377))
        Me.DebugButton23.UseVisualStyleBackColor = True
        '
        'DebugButton24
        '
        Me.DebugButton24.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton24.Location = New System.Drawing.Point(590, 130)
        Me.DebugButton24.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton24.Name = ResourceStrings.LookupString(507166)
        Me.DebugButton24.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton24.TabIndex = 46
        Me.DebugButton24.Text = ResourceStrings.LookupString(422343)
        Me.HelpToolTip.SetToolTip(Me.DebugButton24, ResourceStrings.LookupString(507377))
        Me.DebugButton24.UseVisualStyleBackColor = True
        '
        'DebugButton25
        '
        Me.DebugButton25.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton25.Location = New System.Drawing.Point(705, 130)
        Me.DebugButton25.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton25.Name = ResourceStrings.LookupString(507141)
        Me.DebugButton25.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton25.TabIndex = 47
        Me.DebugButton25.Text = ResourceStrings.LookupString(507148)
        Me.HelpToolTip.SetToolTip(Me.DebugButton25, ResourceStrings.LookupString(507377))
        Me.DebugButton25.UseVisualStyleBackColor = True
        '
        'ToolbarButton1
        '
        Me.ToolbarButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton1.Location = New System.Drawing.Point(478, 132)
        Me.ToolbarButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton1.Name = ResourceStrings.LookupString(507254)
        Me.ToolbarButton1.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton1.TabIndex = 48
        Me.ToolbarButton1.Text = ResourceStrings.LookupString(507261)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton1, ResourceStrings.LookupString(507377))
        Me.ToolbarButton1.UseVisualStyleBackColor = True
        '
        'ToolbarButton2
        '
        Me.ToolbarButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton2.Location = New System.Drawing.Point(478, 172)
        Me.ToolbarButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton2.Name = ResourceStrings.LookupString(507237)
        Me.ToolbarButton2.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton2.TabIndex = 49
        Me.ToolbarButton2.Text = ResourceStrings.LookupString(507244)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton2, ResourceStrings.LookupString(507377))
        Me.ToolbarButton2.UseVisualStyleBackColor = True
        '
        'ToolbarButton3
        '
        Me.ToolbarButton3.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton3.Location = New System.Drawing.Point(478, 90)
        Me.ToolbarButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton3.Name = ResourceStrings.LookupString(507230)
        Me.ToolbarButton3.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton3.TabIndex = 50
        Me.ToolbarButton3.Text = ResourceStrings.LookupString(507202)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton3, ResourceStrings.LookupString(500407))
        Me.ToolbarButton3.UseVisualStyleBackColor = True
        '
        'ToolbarButton5
        '
        Me.ToolbarButton5.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton5.Location = New System.Drawing.Point(594, 90)
        Me.ToolbarButton5.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton5.Name = ResourceStrings.LookupString(500369)
        Me.ToolbarButton5.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton5.TabIndex = 51
        Me.ToolbarButton5.Text = ResourceStrings.LookupString(500376)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton5, ResourceStrings.LookupString(507377))
        Me.ToolbarButton5.UseVisualStyleBackColor = True
        '
        'ToolbarButton6
        '
        Me.ToolbarButton6.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton6.Location = New System.Drawing.Point(706, 90)
        Me.ToolbarButton6.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton6.Name = ResourceStrings.LookupString(500366)
        Me.ToolbarButton6.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton6.TabIndex = 52
        Me.ToolbarButton6.Text = ResourceStrings.LookupString(500469)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton6, ResourceStrings.LookupString(507377))
        Me.ToolbarButton6.UseVisualStyleBackColor = True
        '
        'ToolbarButton7
        '
        Me.ToolbarButton7.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton7.Location = New System.Drawing.Point(478, 44)
        Me.ToolbarButton7.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton7.Name = ResourceStrings.LookupString(500450)
        Me.ToolbarButton7.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton7.TabIndex = 53
        Me.ToolbarButton7.Text = ResourceStrings.LookupString(500456)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton7, ResourceStrings.LookupString(500407))
        Me.ToolbarButton7.UseVisualStyleBackColor = True
        '
        'ToolbarButton9
        '
        Me.ToolbarButton9.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton9.Location = New System.Drawing.Point(478, 210)
        Me.ToolbarButton9.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton9.Name = ResourceStrings.LookupString(500445)
        Me.ToolbarButton9.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton9.TabIndex = 54
        Me.ToolbarButton9.Text = ResourceStrings.LookupString(500420)
        Me.HelpToolTip.SetToolTip(Me.ToolbarButton9, ResourceStrings.LookupString(500278))
        Me.ToolbarButton9.UseVisualStyleBackColor = True
        '
        'ActionButton1
        '
        Me.ActionButton1.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton1.Location = New System.Drawing.Point(1185, 443)
        Me.ActionButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton1.Name = ResourceStrings.LookupString(500267)
        Me.ActionButton1.Size = New System.Drawing.Size(105, 30)
        Me.ActionButton1.TabIndex = 57
        Me.ActionButton1.Text = ResourceStrings.LookupString(500240)
        Me.HelpToolTip.SetToolTip(Me.ActionButton1, ResourceStrings.LookupString(500231))
        Me.ActionButton1.UseVisualStyleBackColor = True
        '
        'ActionButton3
        '
        Me.ActionButton3.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton3.Location = New System.Drawing.Point(435, 839)
        Me.ActionButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton3.Name = ResourceStrings.LookupString(500689)
        Me.ActionButton3.Size = New System.Drawing.Size(105, 30)
        Me.ActionButton3.TabIndex = 64
        Me.ActionButton3.Text = ResourceStrings.LookupString(500672)
        Me.HelpToolTip.SetToolTip(Me.ActionButton3, ResourceStrings.LookupString(500529))
        Me.ActionButton3.UseVisualStyleBackColor = True
        '
        'ActionButton4
        '
        Me.ActionButton4.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton4.Location = New System.Drawing.Point(590, 210)
        Me.ActionButton4.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton4.Name = ResourceStrings.LookupString(500508)
        Me.ActionButton4.Size = New System.Drawing.Size(105, 30)
        Me.ActionButton4.TabIndex = 65
        Me.ActionButton4.Text = ResourceStrings.LookupString(500482)
        Me.HelpToolTip.SetToolTip(Me.ActionButton4, ResourceStrings.LookupString(500596))
        Me.ActionButton4.UseVisualStyleBackColor = True
        '
        'ActionButton6
        '
        Me.ActionButton6.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton6.Location = New System.Drawing.Point(1185, 731)
        Me.ActionButton6.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton6.Name = ResourceStrings.LookupString(500578)
        Me.ActionButton6.Size = New System.Drawing.Size(105, 30)
        Me.ActionButton6.TabIndex = 68
        Me.ActionButton6.Text = ResourceStrings.LookupString(15784)
        Me.HelpToolTip.SetToolTip(Me.ActionButton6, ResourceStrings.LookupString(500563))
        Me.ActionButton6.UseVisualStyleBackColor = True
        '
        'FileOpenDialog
        '
        Me.FileOpenDialog.FileName = ResourceStrings.LookupString(182885)
        '
        'ClickArea
        '
        Me.ClickArea.BackColor = System.Drawing.Color.Transparent
        Me.ClickArea.Location = New System.Drawing.Point(714, 16)
        Me.ClickArea.Margin = New System.Windows.Forms.Padding(4)
        Me.ClickArea.Name = ResourceStrings.LookupString(13142)
        Me.ClickArea.Size = New System.Drawing.Size(99, 57)
        Me.ClickArea.TabIndex = 1
        '
        'FirstActionButton
        '
        Me.FirstActionButton.Location = New System.Drawing.Point(19, 201)
        Me.FirstActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstActionButton.Name = ResourceStrings.LookupString(500547)
        Me.FirstActionButton.Size = New System.Drawing.Size(94, 31)
        Me.FirstActionButton.TabIndex = 4
        Me.FirstActionButton.Text = ResourceStrings.LookupString(499892)
        Me.FirstActionButton.UseVisualStyleBackColor = True
        '
        'ThirdActionButton
        '
        Me.ThirdActionButton.Location = New System.Drawing.Point(19, 257)
        Me.ThirdActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirdActionButton.Name = ResourceStrings.LookupString(499878)
        Me.ThirdActionButton.Size = New System.Drawing.Size(94, 31)
        Me.ThirdActionButton.TabIndex = 7
        Me.ThirdActionButton.Text = ResourceStrings.LookupString(499863)
        Me.ThirdActionButton.UseVisualStyleBackColor = True
        '
        'FourthActionButton
        '
        Me.FourthActionButton.Location = New System.Drawing.Point(19, 143)
        Me.FourthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FourthActionButton.Name = ResourceStrings.LookupString(499870)
        Me.FourthActionButton.Size = New System.Drawing.Size(94, 31)
        Me.FourthActionButton.TabIndex = 8
        Me.FourthActionButton.Text = ResourceStrings.LookupString(499845)
        Me.FourthActionButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(19, 235)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TitleLabel.Name = ResourceStrings.LookupString(19975)
        Me.TitleLabel.Size = New System.Drawing.Size(346, 15)
        Me.TitleLabel.TabIndex = 10
        Me.TitleLabel.Text = ResourceStrings.LookupString(499853)
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Location = New System.Drawing.Point(19, 121)
        Me.SubtitleLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SubtitleLabel.Name = ResourceStrings.LookupString(15013)
        Me.SubtitleLabel.Size = New System.Drawing.Size(403, 15)
        Me.SubtitleLabel.TabIndex = 11
        Me.SubtitleLabel.Text = ResourceStrings.LookupString(499919)
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(19, 178)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel.Name = ResourceStrings.LookupString(13644)
        Me.StatusLabel.Size = New System.Drawing.Size(371, 15)
        Me.StatusLabel.TabIndex = 12
        Me.StatusLabel.Text = ResourceStrings.LookupString(499831)
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.DetailLabel.Location = New System.Drawing.Point(14, 17)
        Me.DetailLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DetailLabel.Name = ResourceStrings.LookupString(64293)
        Me.DetailLabel.Size = New System.Drawing.Size(292, 15)
        Me.DetailLabel.TabIndex = 13
        Me.DetailLabel.Text = ResourceStrings.LookupString(500149)
        '
        'DetailsGroup
        '
        Me.DetailsGroup.BackColor = System.Drawing.Color.Transparent
        Me.DetailsGroup.Controls.Add(Me.NinthActionButton)
        Me.DetailsGroup.Controls.Add(Me.SixthActionButton)
        Me.DetailsGroup.Controls.Add(Me.FifthActionButton)
        Me.DetailsGroup.Location = New System.Drawing.Point(11, 366)
        Me.DetailsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.DetailsGroup.Name = ResourceStrings.LookupString(500099)
        Me.DetailsGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.DetailsGroup.Size = New System.Drawing.Size(264, 66)
        Me.DetailsGroup.TabIndex = 17
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = ResourceStrings.LookupString(500106)
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Location = New System.Drawing.Point(19, 90)
        Me.HeaderLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HeaderLabel.Name = ResourceStrings.LookupString(500209)
        Me.HeaderLabel.Size = New System.Drawing.Size(79, 15)
        Me.HeaderLabel.TabIndex = 18
        Me.HeaderLabel.Text = ResourceStrings.LookupString(500194)
        '
        'ListGroup
        '
        Me.ListGroup.BackColor = System.Drawing.Color.Transparent
        Me.ListGroup.Controls.Add(Me.SeventhActionButton)
        Me.ListGroup.Controls.Add(Me.EighthActionButton)
        Me.ListGroup.Location = New System.Drawing.Point(559, 440)
        Me.ListGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ListGroup.Name = ResourceStrings.LookupString(62922)
        Me.ListGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.ListGroup.Size = New System.Drawing.Size(260, 69)
        Me.ListGroup.TabIndex = 18
        Me.ListGroup.TabStop = False
        Me.ListGroup.Text = ResourceStrings.LookupString(500182)
        '
        'SeventhActionButton
        '
        Me.SeventhActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.SeventhActionButton.Location = New System.Drawing.Point(31, 23)
        Me.SeventhActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SeventhActionButton.Name = ResourceStrings.LookupString(500187)
        Me.SeventhActionButton.Size = New System.Drawing.Size(105, 30)
        Me.SeventhActionButton.TabIndex = 15
        Me.SeventhActionButton.Text = ResourceStrings.LookupString(500163)
        Me.SeventhActionButton.UseVisualStyleBackColor = True
        '
        'EighthActionButton
        '
        Me.EighthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.EighthActionButton.Location = New System.Drawing.Point(146, 23)
        Me.EighthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.EighthActionButton.Name = ResourceStrings.LookupString(500171)
        Me.EighthActionButton.Size = New System.Drawing.Size(105, 30)
        Me.EighthActionButton.TabIndex = 16
        Me.EighthActionButton.Text = ResourceStrings.LookupString(500019)
        Me.EighthActionButton.UseVisualStyleBackColor = True
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.Location = New System.Drawing.Point(19, 292)
        Me.FooterLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FooterLabel.Name = ResourceStrings.LookupString(13878)
        Me.FooterLabel.Size = New System.Drawing.Size(349, 15)
        Me.FooterLabel.TabIndex = 21
        Me.FooterLabel.Text = ResourceStrings.LookupString(500027)
        '
        'TenthActionButton
        '
        Me.TenthActionButton.Location = New System.Drawing.Point(19, 314)
        Me.TenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.TenthActionButton.Name = ResourceStrings.LookupString(500081)
        Me.TenthActionButton.Size = New System.Drawing.Size(94, 31)
        Me.TenthActionButton.TabIndex = 20
        Me.TenthActionButton.Text = ResourceStrings.LookupString(500071)
        Me.TenthActionButton.UseVisualStyleBackColor = True
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(262, 21)
        Me.NameTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NameTextBox.Name = ResourceStrings.LookupString(500064)
        Me.NameTextBox.Size = New System.Drawing.Size(265, 21)
        Me.NameTextBox.TabIndex = 22
        '
        'PathTextBox
        '
        Me.PathTextBox.Location = New System.Drawing.Point(112, 63)
        Me.PathTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.PathTextBox.Name = ResourceStrings.LookupString(500072)
        Me.PathTextBox.Size = New System.Drawing.Size(142, 21)
        Me.PathTextBox.TabIndex = 23
        '
        'ValueTextBox
        '
        Me.ValueTextBox.Location = New System.Drawing.Point(112, 21)
        Me.ValueTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ValueTextBox.Name = ResourceStrings.LookupString(500048)
        Me.ValueTextBox.Size = New System.Drawing.Size(142, 21)
        Me.ValueTextBox.TabIndex = 24
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(262, 63)
        Me.NoteTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NoteTextBox.Name = ResourceStrings.LookupString(500056)
        Me.NoteTextBox.Size = New System.Drawing.Size(265, 21)
        Me.NoteTextBox.TabIndex = 25
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(8, 26)
        Me.NameLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NameLabel.Name = ResourceStrings.LookupString(13586)
        Me.NameLabel.Size = New System.Drawing.Size(88, 15)
        Me.NameLabel.TabIndex = 26
        Me.NameLabel.Text = ResourceStrings.LookupString(500032)
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = True
        Me.PathLabel.BackColor = System.Drawing.Color.Transparent
        Me.PathLabel.Location = New System.Drawing.Point(8, 66)
        Me.PathLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PathLabel.Name = ResourceStrings.LookupString(71503)
        Me.PathLabel.Size = New System.Drawing.Size(82, 15)
        Me.PathLabel.TabIndex = 27
        Me.PathLabel.Text = ResourceStrings.LookupString(501439)
        '
        'ValueLabel
        '
        Me.ValueLabel.AutoSize = True
        Me.ValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.ValueLabel.Location = New System.Drawing.Point(8, 107)
        Me.ValueLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ValueLabel.Name = ResourceStrings.LookupString(71194)
        Me.ValueLabel.Size = New System.Drawing.Size(75, 15)
        Me.ValueLabel.TabIndex = 30
        Me.ValueLabel.Text = ResourceStrings.LookupString(501408)
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(262, 104)
        Me.CommentTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CommentTextBox.Name = ResourceStrings.LookupString(501394)
        Me.CommentTextBox.Size = New System.Drawing.Size(265, 21)
        Me.CommentTextBox.TabIndex = 29
        '
        'TagTextBox
        '
        Me.TagTextBox.Location = New System.Drawing.Point(112, 104)
        Me.TagTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TagTextBox.Name = ResourceStrings.LookupString(501403)
        Me.TagTextBox.Size = New System.Drawing.Size(142, 21)
        Me.TagTextBox.TabIndex = 28
        '
        'FirstFilterGroup
        '
        Me.FirstFilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.FirstFilterGroup.Controls.Add(Me.NoteTextBox)
        Me.FirstFilterGroup.Controls.Add(Me.ValueLabel)
        Me.FirstFilterGroup.Controls.Add(Me.NameTextBox)
        Me.FirstFilterGroup.Controls.Add(Me.CommentTextBox)
        Me.FirstFilterGroup.Controls.Add(Me.PathTextBox)
        Me.FirstFilterGroup.Controls.Add(Me.ValueTextBox)
        Me.FirstFilterGroup.Controls.Add(Me.TagTextBox)
        Me.FirstFilterGroup.Controls.Add(Me.NameLabel)
        Me.FirstFilterGroup.Controls.Add(Me.PathLabel)
        Me.FirstFilterGroup.Location = New System.Drawing.Point(11, 440)
        Me.FirstFilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstFilterGroup.Name = ResourceStrings.LookupString(1450)
        Me.FirstFilterGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.FirstFilterGroup.Size = New System.Drawing.Size(540, 147)
        Me.FirstFilterGroup.TabIndex = 31
        Me.FirstFilterGroup.TabStop = False
        Me.FirstFilterGroup.Text = ResourceStrings.LookupString(1450)
        '
        'SecondFilterGroup
        '
        Me.SecondFilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.SecondFilterGroup.Controls.Add(Me.EleventhActionButton)
        Me.SecondFilterGroup.Controls.Add(Me.TwelfthActionButton)
        Me.SecondFilterGroup.Location = New System.Drawing.Point(559, 516)
        Me.SecondFilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.SecondFilterGroup.Name = ResourceStrings.LookupString(138195)
        Me.SecondFilterGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.SecondFilterGroup.Size = New System.Drawing.Size(260, 69)
        Me.SecondFilterGroup.TabIndex = 19
        Me.SecondFilterGroup.TabStop = False
        Me.SecondFilterGroup.Text = ResourceStrings.LookupString(501380)
        '
        'EleventhActionButton
        '
        Me.EleventhActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.EleventhActionButton.Location = New System.Drawing.Point(31, 26)
        Me.EleventhActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.EleventhActionButton.Name = ResourceStrings.LookupString(501494)
        Me.EleventhActionButton.Size = New System.Drawing.Size(105, 30)
        Me.EleventhActionButton.TabIndex = 15
        Me.EleventhActionButton.Text = ResourceStrings.LookupString(500163)
        Me.EleventhActionButton.UseVisualStyleBackColor = True
        '
        'TwelfthActionButton
        '
        Me.TwelfthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.TwelfthActionButton.Location = New System.Drawing.Point(146, 23)
        Me.TwelfthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.TwelfthActionButton.Name = ResourceStrings.LookupString(501501)
        Me.TwelfthActionButton.Size = New System.Drawing.Size(105, 30)
        Me.TwelfthActionButton.TabIndex = 16
        Me.TwelfthActionButton.Text = ResourceStrings.LookupString(500019)
        Me.TwelfthActionButton.UseVisualStyleBackColor = True
        '
        'ThirteenthActionButton
        '
        Me.ThirteenthActionButton.Location = New System.Drawing.Point(124, 314)
        Me.ThirteenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirteenthActionButton.Name = ResourceStrings.LookupString(501476)
        Me.ThirteenthActionButton.Size = New System.Drawing.Size(94, 31)
        Me.ThirteenthActionButton.TabIndex = 32
        Me.ThirteenthActionButton.Text = ResourceStrings.LookupString(501480)
        Me.ThirteenthActionButton.UseVisualStyleBackColor = True
        '
        'ThirdFilterGroup
        '
        Me.ThirdFilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.ThirdFilterGroup.Controls.Add(Me.FourteenthActionButton)
        Me.ThirdFilterGroup.Location = New System.Drawing.Point(291, 366)
        Me.ThirdFilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ThirdFilterGroup.Name = ResourceStrings.LookupString(229929)
        Me.ThirdFilterGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.ThirdFilterGroup.Size = New System.Drawing.Size(125, 69)
        Me.ThirdFilterGroup.TabIndex = 34
        Me.ThirdFilterGroup.TabStop = False
        Me.ThirdFilterGroup.Text = ResourceStrings.LookupString(501470)
        '
        'FourteenthActionButton
        '
        Me.FourteenthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.FourteenthActionButton.Location = New System.Drawing.Point(20, 26)
        Me.FourteenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FourteenthActionButton.Name = ResourceStrings.LookupString(276802)
        Me.FourteenthActionButton.Size = New System.Drawing.Size(71, 30)
        Me.FourteenthActionButton.TabIndex = 15
        Me.FourteenthActionButton.Text = ResourceStrings.LookupString(501454)
        Me.FourteenthActionButton.UseVisualStyleBackColor = True
        '
        'FifteenthActionButton
        '
        Me.FifteenthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.FifteenthActionButton.Location = New System.Drawing.Point(355, 1)
        Me.FifteenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FifteenthActionButton.Name = ResourceStrings.LookupString(156166)
        Me.FifteenthActionButton.Size = New System.Drawing.Size(71, 30)
        Me.FifteenthActionButton.TabIndex = 16
        Me.FifteenthActionButton.Text = ResourceStrings.LookupString(501451)
        Me.FifteenthActionButton.UseVisualStyleBackColor = True
        '
        'SixteenthActionButton
        '
        Me.SixteenthActionButton.Location = New System.Drawing.Point(225, 314)
        Me.SixteenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SixteenthActionButton.Name = ResourceStrings.LookupString(156269)
        Me.SixteenthActionButton.Size = New System.Drawing.Size(136, 31)
        Me.SixteenthActionButton.TabIndex = 35
        Me.SixteenthActionButton.Text = ResourceStrings.LookupString(501302)
        Me.SixteenthActionButton.UseVisualStyleBackColor = True
        '
        'SeventeenthActionButton
        '
        Me.SeventeenthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.SeventeenthActionButton.Location = New System.Drawing.Point(20, 26)
        Me.SeventeenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SeventeenthActionButton.Name = ResourceStrings.LookupString(156598)
        Me.SeventeenthActionButton.Size = New System.Drawing.Size(71, 30)
        Me.SeventeenthActionButton.TabIndex = 17
        Me.SeventeenthActionButton.Text = ResourceStrings.LookupString(501454)
        Me.SeventeenthActionButton.UseVisualStyleBackColor = True
        '
        'FourthFilterGroup
        '
        Me.FourthFilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.FourthFilterGroup.Controls.Add(Me.SeventeenthActionButton)
        Me.FourthFilterGroup.Location = New System.Drawing.Point(426, 366)
        Me.FourthFilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FourthFilterGroup.Name = ResourceStrings.LookupString(230307)
        Me.FourthFilterGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.FourthFilterGroup.Size = New System.Drawing.Size(125, 69)
        Me.FourthFilterGroup.TabIndex = 35
        Me.FourthFilterGroup.TabStop = False
        Me.FourthFilterGroup.Text = ResourceStrings.LookupString(501287)
        '
        'FifthFilterGroup
        '
        Me.FifthFilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.FifthFilterGroup.Controls.Add(Me.EighteenthActionButton)
        Me.FifthFilterGroup.Location = New System.Drawing.Point(291, 601)
        Me.FifthFilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.FifthFilterGroup.Name = ResourceStrings.LookupString(229430)
        Me.FifthFilterGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.FifthFilterGroup.Size = New System.Drawing.Size(258, 49)
        Me.FifthFilterGroup.TabIndex = 20
        Me.FifthFilterGroup.TabStop = False
        Me.FifthFilterGroup.Text = ResourceStrings.LookupString(501291)
        '
        'EighteenthActionButton
        '
        Me.EighteenthActionButton.BackColor = System.Drawing.SystemColors.Control
        Me.EighteenthActionButton.Location = New System.Drawing.Point(144, 15)
        Me.EighteenthActionButton.Margin = New System.Windows.Forms.Padding(4)
        Me.EighteenthActionButton.Name = ResourceStrings.LookupString(274879)
        Me.EighteenthActionButton.Size = New System.Drawing.Size(105, 30)
        Me.EighteenthActionButton.TabIndex = 15
        Me.EighteenthActionButton.Text = ResourceStrings.LookupString(501454)
        Me.EighteenthActionButton.UseVisualStyleBackColor = True
        '
        'SixthFilterGroup
        '
        Me.SixthFilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.SixthFilterGroup.Controls.Add(Me.ToolbarButton8)
        Me.SixthFilterGroup.Controls.Add(Me.DebugButton01)
        Me.SixthFilterGroup.Controls.Add(Me.DebugButton02)
        Me.SixthFilterGroup.Location = New System.Drawing.Point(11, 659)
        Me.SixthFilterGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.SixthFilterGroup.Name = ResourceStrings.LookupString(521827)
        Me.SixthFilterGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.SixthFilterGroup.Size = New System.Drawing.Size(260, 49)
        Me.SixthFilterGroup.TabIndex = 21
        Me.SixthFilterGroup.TabStop = False
        Me.SixthFilterGroup.Text = ResourceStrings.LookupString(501279)
        '
        'ToolbarButton8
        '
        Me.ToolbarButton8.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton8.Location = New System.Drawing.Point(185, 16)
        Me.ToolbarButton8.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton8.Name = ResourceStrings.LookupString(501263)
        Me.ToolbarButton8.Size = New System.Drawing.Size(66, 30)
        Me.ToolbarButton8.TabIndex = 17
        Me.ToolbarButton8.Text = ResourceStrings.LookupString(501366)
        Me.ToolbarButton8.UseVisualStyleBackColor = True
        '
        'DebugButton01
        '
        Me.DebugButton01.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton01.Location = New System.Drawing.Point(81, 16)
        Me.DebugButton01.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton01.Name = ResourceStrings.LookupString(275192)
        Me.DebugButton01.Size = New System.Drawing.Size(100, 30)
        Me.DebugButton01.TabIndex = 16
        Me.DebugButton01.Text = ResourceStrings.LookupString(501362)
        Me.DebugButton01.UseVisualStyleBackColor = True
        '
        'DebugButton02
        '
        Me.DebugButton02.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton02.Location = New System.Drawing.Point(10, 16)
        Me.DebugButton02.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton02.Name = ResourceStrings.LookupString(275183)
        Me.DebugButton02.Size = New System.Drawing.Size(66, 30)
        Me.DebugButton02.TabIndex = 15
        Me.DebugButton02.Text = ResourceStrings.LookupString(501346)
        Me.DebugButton02.UseVisualStyleBackColor = True
        '
        'DebugGroup01
        '
        Me.DebugGroup01.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup01.Controls.Add(Me.DebugButton03)
        Me.DebugGroup01.Location = New System.Drawing.Point(291, 659)
        Me.DebugGroup01.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup01.Name = ResourceStrings.LookupString(522174)
        Me.DebugGroup01.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup01.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup01.TabIndex = 21
        Me.DebugGroup01.TabStop = False
        Me.DebugGroup01.Text = ResourceStrings.LookupString(501354)
        '
        'DebugButton03
        '
        Me.DebugButton03.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton03.Location = New System.Drawing.Point(144, 15)
        Me.DebugButton03.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton03.Name = ResourceStrings.LookupString(275185)
        Me.DebugButton03.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton03.TabIndex = 15
        Me.DebugButton03.Text = ResourceStrings.LookupString(501331)
        Me.DebugButton03.UseVisualStyleBackColor = True
        '
        'DebugButton04
        '
        Me.DebugButton04.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton04.Location = New System.Drawing.Point(148, 15)
        Me.DebugButton04.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton04.Name = ResourceStrings.LookupString(501336)
        Me.DebugButton04.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton04.TabIndex = 16
        Me.DebugButton04.Text = ResourceStrings.LookupString(501327)
        Me.DebugButton04.UseVisualStyleBackColor = True
        '
        'DebugGroup02
        '
        Me.DebugGroup02.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup02.Controls.Add(Me.DebugButton04)
        Me.DebugGroup02.Location = New System.Drawing.Point(11, 716)
        Me.DebugGroup02.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup02.Name = ResourceStrings.LookupString(522121)
        Me.DebugGroup02.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup02.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup02.TabIndex = 22
        Me.DebugGroup02.TabStop = False
        Me.DebugGroup02.Text = ResourceStrings.LookupString(501684)
        '
        'DebugGroup04
        '
        Me.DebugGroup04.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup04.Controls.Add(Me.DebugButton07)
        Me.DebugGroup04.Controls.Add(Me.DebugButton08)
        Me.DebugGroup04.Location = New System.Drawing.Point(559, 601)
        Me.DebugGroup04.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup04.Name = ResourceStrings.LookupString(501671)
        Me.DebugGroup04.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup04.Size = New System.Drawing.Size(260, 69)
        Me.DebugGroup04.TabIndex = 20
        Me.DebugGroup04.TabStop = False
        Me.DebugGroup04.Text = ResourceStrings.LookupString(501664)
        '
        'DebugButton07
        '
        Me.DebugButton07.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton07.Location = New System.Drawing.Point(144, 26)
        Me.DebugButton07.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton07.Name = ResourceStrings.LookupString(275088)
        Me.DebugButton07.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton07.TabIndex = 17
        Me.DebugButton07.Text = ResourceStrings.LookupString(501655)
        Me.DebugButton07.UseVisualStyleBackColor = True
        '
        'DebugButton08
        '
        Me.DebugButton08.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton08.Location = New System.Drawing.Point(31, 26)
        Me.DebugButton08.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton08.Name = ResourceStrings.LookupString(501658)
        Me.DebugButton08.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton08.TabIndex = 40
        Me.DebugButton08.Text = ResourceStrings.LookupString(501646)
        Me.DebugButton08.UseVisualStyleBackColor = True
        '
        'DebugButton09
        '
        Me.DebugButton09.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton09.Location = New System.Drawing.Point(144, 15)
        Me.DebugButton09.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton09.Name = ResourceStrings.LookupString(501749)
        Me.DebugButton09.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton09.TabIndex = 41
        Me.DebugButton09.Text = ResourceStrings.LookupString(501756)
        Me.DebugButton09.UseVisualStyleBackColor = True
        '
        'DebugGroup06
        '
        Me.DebugGroup06.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup06.Controls.Add(Me.DebugButton12)
        Me.DebugGroup06.Controls.Add(Me.DebugButton13)
        Me.DebugGroup06.Location = New System.Drawing.Point(11, 774)
        Me.DebugGroup06.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup06.Name = ResourceStrings.LookupString(522104)
        Me.DebugGroup06.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup06.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup06.TabIndex = 23
        Me.DebugGroup06.TabStop = False
        Me.DebugGroup06.Text = ResourceStrings.LookupString(501740)
        '
        'DebugButton12
        '
        Me.DebugButton12.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton12.Location = New System.Drawing.Point(148, 16)
        Me.DebugButton12.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton12.Name = ResourceStrings.LookupString(501716)
        Me.DebugButton12.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton12.TabIndex = 17
        Me.DebugButton12.Text = ResourceStrings.LookupString(501723)
        Me.DebugButton12.UseVisualStyleBackColor = True
        '
        'DebugButton13
        '
        Me.DebugButton13.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton13.Location = New System.Drawing.Point(20, 16)
        Me.DebugButton13.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton13.Name = ResourceStrings.LookupString(156353)
        Me.DebugButton13.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton13.TabIndex = 16
        Me.DebugButton13.Text = ResourceStrings.LookupString(501696)
        Me.DebugButton13.UseVisualStyleBackColor = True
        '
        'DebugButton14
        '
        Me.DebugButton14.Location = New System.Drawing.Point(31, 16)
        Me.DebugButton14.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton14.Name = ResourceStrings.LookupString(501557)
        Me.DebugButton14.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton14.TabIndex = 43
        Me.DebugButton14.Text = ResourceStrings.LookupString(501564)
        Me.DebugButton14.UseVisualStyleBackColor = True
        '
        'DebugButton15
        '
        Me.DebugButton15.Location = New System.Drawing.Point(144, 16)
        Me.DebugButton15.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton15.Name = ResourceStrings.LookupString(501543)
        Me.DebugButton15.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton15.TabIndex = 44
        Me.DebugButton15.Text = ResourceStrings.LookupString(501550)
        Me.DebugButton15.UseVisualStyleBackColor = True
        '
        'DebugGroup07
        '
        Me.DebugGroup07.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup07.Controls.Add(Me.DebugButton14)
        Me.DebugGroup07.Controls.Add(Me.DebugButton15)
        Me.DebugGroup07.Location = New System.Drawing.Point(291, 774)
        Me.DebugGroup07.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup07.Name = ResourceStrings.LookupString(50424)
        Me.DebugGroup07.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup07.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup07.TabIndex = 41
        Me.DebugGroup07.TabStop = False
        Me.DebugGroup07.Text = ResourceStrings.LookupString(501524)
        '
        'DebugGroup08
        '
        Me.DebugGroup08.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup08.Controls.Add(Me.DebugButton09)
        Me.DebugGroup08.Location = New System.Drawing.Point(291, 716)
        Me.DebugGroup08.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup08.Name = ResourceStrings.LookupString(2761)
        Me.DebugGroup08.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup08.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup08.TabIndex = 22
        Me.DebugGroup08.TabStop = False
        Me.DebugGroup08.Text = ResourceStrings.LookupString(501530)
        '
        'DebugGroup09
        '
        Me.DebugGroup09.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup09.Controls.Add(Me.DebugButton16)
        Me.DebugGroup09.Location = New System.Drawing.Point(11, 830)
        Me.DebugGroup09.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup09.Name = ResourceStrings.LookupString(423764)
        Me.DebugGroup09.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup09.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup09.TabIndex = 22
        Me.DebugGroup09.TabStop = False
        Me.DebugGroup09.Text = ResourceStrings.LookupString(29307)
        '
        'DebugButton16
        '
        Me.DebugButton16.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton16.Location = New System.Drawing.Point(148, 12)
        Me.DebugButton16.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton16.Name = ResourceStrings.LookupString(275082)
        Me.DebugButton16.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton16.TabIndex = 16
        Me.DebugButton16.Text = ResourceStrings.LookupString(500163)
        Me.DebugButton16.UseVisualStyleBackColor = True
        '
        'DebugGroup10
        '
        Me.DebugGroup10.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup10.Controls.Add(Me.DebugButton19)
        Me.DebugGroup10.Controls.Add(Me.DebugButton17)
        Me.DebugGroup10.Location = New System.Drawing.Point(559, 675)
        Me.DebugGroup10.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup10.Name = ResourceStrings.LookupString(230179)
        Me.DebugGroup10.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup10.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup10.TabIndex = 23
        Me.DebugGroup10.TabStop = False
        Me.DebugGroup10.Text = ResourceStrings.LookupString(29307)
        '
        'DebugButton19
        '
        Me.DebugButton19.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton19.Location = New System.Drawing.Point(35, 12)
        Me.DebugButton19.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton19.Name = ResourceStrings.LookupString(501519)
        Me.DebugButton19.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton19.TabIndex = 17
        Me.DebugButton19.Text = ResourceStrings.LookupString(501622)
        Me.DebugButton19.UseVisualStyleBackColor = True
        '
        'DebugButton17
        '
        Me.DebugButton17.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton17.Location = New System.Drawing.Point(148, 12)
        Me.DebugButton17.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton17.Name = ResourceStrings.LookupString(501630)
        Me.DebugButton17.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton17.TabIndex = 16
        Me.DebugButton17.Text = ResourceStrings.LookupString(506134)
        Me.DebugButton17.UseVisualStyleBackColor = True
        '
        'DebugGroup11
        '
        Me.DebugGroup11.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup11.Controls.Add(Me.DebugButton18)
        Me.DebugGroup11.Location = New System.Drawing.Point(559, 731)
        Me.DebugGroup11.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup11.Name = ResourceStrings.LookupString(521369)
        Me.DebugGroup11.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup11.Size = New System.Drawing.Size(260, 49)
        Me.DebugGroup11.TabIndex = 43
        Me.DebugGroup11.TabStop = False
        Me.DebugGroup11.Text = ResourceStrings.LookupString(29307)
        '
        'DebugButton18
        '
        Me.DebugButton18.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton18.Location = New System.Drawing.Point(148, 12)
        Me.DebugButton18.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton18.Name = ResourceStrings.LookupString(501605)
        Me.DebugButton18.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton18.TabIndex = 16
        Me.DebugButton18.Text = ResourceStrings.LookupString(501612)
        Me.DebugButton18.UseVisualStyleBackColor = True
        '
        'DebugGroup12
        '
        Me.DebugGroup12.BackColor = System.Drawing.Color.Transparent
        Me.DebugGroup12.Controls.Add(Me.DebugButton20)
        Me.DebugGroup12.Location = New System.Drawing.Point(559, 366)
        Me.DebugGroup12.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugGroup12.Name = ResourceStrings.LookupString(521428)
        Me.DebugGroup12.Padding = New System.Windows.Forms.Padding(4)
        Me.DebugGroup12.Size = New System.Drawing.Size(125, 69)
        Me.DebugGroup12.TabIndex = 36
        Me.DebugGroup12.TabStop = False
        Me.DebugGroup12.Text = ResourceStrings.LookupString(501588)
        '
        'DebugButton20
        '
        Me.DebugButton20.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton20.Location = New System.Drawing.Point(20, 26)
        Me.DebugButton20.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton20.Name = ResourceStrings.LookupString(501593)
        Me.DebugButton20.Size = New System.Drawing.Size(71, 30)
        Me.DebugButton20.TabIndex = 17
        Me.DebugButton20.Text = ResourceStrings.LookupString(501454)
        Me.DebugButton20.UseVisualStyleBackColor = True
        '
        'DebugButton21
        '
        Me.DebugButton21.BackColor = System.Drawing.SystemColors.Control
        Me.DebugButton21.Location = New System.Drawing.Point(702, 787)
        Me.DebugButton21.Margin = New System.Windows.Forms.Padding(4)
        Me.DebugButton21.Name = ResourceStrings.LookupString(501571)
        Me.DebugButton21.Size = New System.Drawing.Size(105, 30)
        Me.DebugButton21.TabIndex = 17
        Me.DebugButton21.Text = ResourceStrings.LookupString(501612)
        Me.DebugButton21.UseVisualStyleBackColor = True
        '
        'ToolbarButton4
        '
        Me.ToolbarButton4.BackColor = System.Drawing.SystemColors.Control
        Me.ToolbarButton4.Location = New System.Drawing.Point(322, 839)
        Me.ToolbarButton4.Margin = New System.Windows.Forms.Padding(4)
        Me.ToolbarButton4.Name = ResourceStrings.LookupString(501578)
        Me.ToolbarButton4.Size = New System.Drawing.Size(105, 30)
        Me.ToolbarButton4.TabIndex = 17
        Me.ToolbarButton4.Text = ResourceStrings.LookupString(500925)
        Me.ToolbarButton4.UseVisualStyleBackColor = True
        '
        'PrintPreview
        '
        Me.PrintPreview.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreview.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreview.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreview.Enabled = True
        Me.PrintPreview.Icon = CType(resources.GetObject(ResourceStrings.LookupString(500899)), System.Drawing.Icon)
        Me.PrintPreview.Name = ResourceStrings.LookupString(500890)
        Me.PrintPreview.Visible = False
        '
        'ComputerIdBox
        '
        Me.ComputerIdBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComputerIdBox.Location = New System.Drawing.Point(844, 112)
        Me.ComputerIdBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ComputerIdBox.Multiline = True
        Me.ComputerIdBox.Name = ResourceStrings.LookupString(500982)
        Me.ComputerIdBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ComputerIdBox.Size = New System.Drawing.Size(215, 323)
        Me.ComputerIdBox.TabIndex = 55
        '
        'MacAddressBox
        '
        Me.MacAddressBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MacAddressBox.Location = New System.Drawing.Point(1075, 112)
        Me.MacAddressBox.Margin = New System.Windows.Forms.Padding(4)
        Me.MacAddressBox.Multiline = True
        Me.MacAddressBox.Name = ResourceStrings.LookupString(500989)
        Me.MacAddressBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MacAddressBox.Size = New System.Drawing.Size(215, 323)
        Me.MacAddressBox.TabIndex = 56
        '
        'StatusLabel1
        '
        Me.StatusLabel1.AutoSize = True
        Me.StatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel1.Location = New System.Drawing.Point(841, 90)
        Me.StatusLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel1.Name = ResourceStrings.LookupString(66277)
        Me.StatusLabel1.Size = New System.Drawing.Size(220, 15)
        Me.StatusLabel1.TabIndex = 59
        Me.StatusLabel1.Text = ResourceStrings.LookupString(500963)
        '
        'StatusLabel2
        '
        Me.StatusLabel2.AutoSize = True
        Me.StatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel2.Location = New System.Drawing.Point(1232, 90)
        Me.StatusLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StatusLabel2.Name = ResourceStrings.LookupString(15774)
        Me.StatusLabel2.Size = New System.Drawing.Size(49, 15)
        Me.StatusLabel2.TabIndex = 60
        Me.StatusLabel2.Text = ResourceStrings.LookupString(500938)
        '
        'OptionCheck1
        '
        Me.OptionCheck1.AutoSize = True
        Me.OptionCheck1.Location = New System.Drawing.Point(955, 449)
        Me.OptionCheck1.Name = ResourceStrings.LookupString(500785)
        Me.OptionCheck1.Size = New System.Drawing.Size(58, 19)
        Me.OptionCheck1.TabIndex = 61
        Me.OptionCheck1.Text = ResourceStrings.LookupString(500794)
        Me.OptionCheck1.UseVisualStyleBackColor = True
        '
        'OptionCheck2
        '
        Me.OptionCheck2.AutoSize = True
        Me.OptionCheck2.Checked = True
        Me.OptionCheck2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionCheck2.Location = New System.Drawing.Point(844, 449)
        Me.OptionCheck2.Name = ResourceStrings.LookupString(500771)
        Me.OptionCheck2.Size = New System.Drawing.Size(56, 19)
        Me.OptionCheck2.TabIndex = 62
        Me.OptionCheck2.Text = ResourceStrings.LookupString(500780)
        Me.OptionCheck2.UseVisualStyleBackColor = True
        '
        'ActionButton2
        '
        Me.ActionButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton2.Location = New System.Drawing.Point(345, 82)
        Me.ActionButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton2.Name = ResourceStrings.LookupString(500757)
        Me.ActionButton2.Size = New System.Drawing.Size(71, 30)
        Me.ActionButton2.TabIndex = 63
        Me.ActionButton2.Text = ResourceStrings.LookupString(500760)
        Me.ActionButton2.UseVisualStyleBackColor = True
        '
        'ActionButton5
        '
        Me.ActionButton5.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton5.Location = New System.Drawing.Point(579, 793)
        Me.ActionButton5.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton5.Name = ResourceStrings.LookupString(500751)
        Me.ActionButton5.Size = New System.Drawing.Size(105, 30)
        Me.ActionButton5.TabIndex = 66
        Me.ActionButton5.Text = ResourceStrings.LookupString(500852)
        Me.ActionButton5.UseVisualStyleBackColor = True
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 1000
        '
        'DataGrid
        '
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.Location = New System.Drawing.Point(844, 516)
        Me.DataGrid.Name = ResourceStrings.LookupString(500839)
        Me.DataGrid.Size = New System.Drawing.Size(446, 208)
        Me.DataGrid.TabIndex = 67
        '
        'ChoicePanel
        '
        Me.ChoicePanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChoicePanel.AutoSize = True
        Me.ChoicePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ChoicePanel.BackColor = System.Drawing.Color.Transparent
        Me.ChoicePanel.Font = New System.Drawing.Font(ResourceStrings.LookupString(500833), 8.25!)
        Me.ChoicePanel.HasChanged = False
        Me.ChoicePanel.Location = New System.Drawing.Point(946, 840)
        Me.ChoicePanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ChoicePanel.Name = ResourceStrings.LookupString(15079)
        Me.ChoicePanel.Size = New System.Drawing.Size(353, 32)
        Me.ChoicePanel.TabIndex = 6
        '
        'FocusButton
        '
        Me.FocusButton.BackColor = System.Drawing.SystemColors.Control
        Me.FocusButton.Location = New System.Drawing.Point(844, 731)
        Me.FocusButton.Margin = New System.Windows.Forms.Padding(4)
        Me.FocusButton.Name = ResourceStrings.LookupString(500841)
        Me.FocusButton.Size = New System.Drawing.Size(105, 30)
        Me.FocusButton.TabIndex = 69
        Me.FocusButton.Text = ResourceStrings.LookupString(500827)
        Me.FocusButton.UseVisualStyleBackColor = True
        '
        'ActionButton7
        '
        Me.ActionButton7.BackColor = System.Drawing.SystemColors.Control
        Me.ActionButton7.Location = New System.Drawing.Point(579, 840)
        Me.ActionButton7.Margin = New System.Windows.Forms.Padding(4)
        Me.ActionButton7.Name = ResourceStrings.LookupString(500800)
        Me.ActionButton7.Size = New System.Drawing.Size(105, 30)
        Me.ActionButton7.TabIndex = 70
        Me.ActionButton7.Text = ResourceStrings.LookupString(501169)
        Me.HelpToolTip.SetToolTip(Me.ActionButton7, ResourceStrings.LookupString(500529))
        Me.ActionButton7.UseVisualStyleBackColor = True
        '
        'frmWwDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1311, 891)
        Me.Controls.Add(Me.ActionButton7)
        Me.Controls.Add(Me.FocusButton)
        Me.Controls.Add(Me.ActionButton6)
        Me.Controls.Add(Me.DataGrid)
        Me.Controls.Add(Me.ActionButton5)
        Me.Controls.Add(Me.ActionButton4)
        Me.Controls.Add(Me.ActionButton3)
        Me.Controls.Add(Me.ActionButton2)
        Me.Controls.Add(Me.OptionCheck2)
        Me.Controls.Add(Me.OptionCheck1)
        Me.Controls.Add(Me.StatusLabel2)
        Me.Controls.Add(Me.StatusLabel1)
        Me.Controls.Add(Me.ActionButton1)
        Me.Controls.Add(Me.MacAddressBox)
        Me.Controls.Add(Me.ComputerIdBox)
        Me.Controls.Add(Me.ToolbarButton9)
        Me.Controls.Add(Me.ToolbarButton7)
        Me.Controls.Add(Me.ToolbarButton6)
        Me.Controls.Add(Me.ToolbarButton5)
        Me.Controls.Add(Me.ToolbarButton4)
        Me.Controls.Add(Me.ToolbarButton3)
        Me.Controls.Add(Me.ToolbarButton2)
        Me.Controls.Add(Me.ToolbarButton1)
        Me.Controls.Add(Me.DebugButton25)
        Me.Controls.Add(Me.DebugButton24)
        Me.Controls.Add(Me.DebugButton23)
        Me.Controls.Add(Me.DebugButton22)
        Me.Controls.Add(Me.DebugButton21)
        Me.Controls.Add(Me.DebugGroup12)
        Me.Controls.Add(Me.DebugGroup11)
        Me.Controls.Add(Me.DebugGroup10)
        Me.Controls.Add(Me.DebugGroup08)
        Me.Controls.Add(Me.DebugGroup09)
        Me.Controls.Add(Me.DebugGroup07)
        Me.Controls.Add(Me.DebugGroup06)
        Me.Controls.Add(Me.DebugButton11)
        Me.Controls.Add(Me.DebugGroup05)
        Me.Controls.Add(Me.DebugGroup04)
        Me.Controls.Add(Me.DebugGroup03)
        Me.Controls.Add(Me.DebugButton05)
        Me.Controls.Add(Me.DebugGroup02)
        Me.Controls.Add(Me.DebugGroup01)
        Me.Controls.Add(Me.SixthFilterGroup)
        Me.Controls.Add(Me.FifthFilterGroup)
        Me.Controls.Add(Me.FourthFilterGroup)
        Me.Controls.Add(Me.SixteenthActionButton)
        Me.Controls.Add(Me.FifteenthActionButton)
        Me.Controls.Add(Me.ThirdFilterGroup)
        Me.Controls.Add(Me.ThirteenthActionButton)
        Me.Controls.Add(Me.SecondFilterGroup)
        Me.Controls.Add(Me.FirstFilterGroup)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.TenthActionButton)
        Me.Controls.Add(Me.ListGroup)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.DetailsGroup)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.FourthActionButton)
        Me.Controls.Add(Me.ThirdActionButton)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.FirstActionButton)
        Me.Controls.Add(Me.ChoicePanel)
        Me.Controls.Add(Me.ClickArea)
        Me.DataBindings.Add(New System.Windows.Forms.Binding(ResourceStrings.LookupString(15080), My.MySettings.Default, ResourceStrings.LookupString(31964), True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmFirma
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStrings.LookupString(25946)
        Me.ShowInTaskbar = False
        Me.Text = ResourceStrings.LookupString(501157)
        Me.OptionsGroup.ResumeLayout(False)
        Me.DebugGroup03.ResumeLayout(False)
        Me.DebugGroup05.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.ListGroup.ResumeLayout(False)
        Me.FirstFilterGroup.ResumeLayout(False)
        Me.FirstFilterGroup.PerformLayout()
        Me.SecondFilterGroup.ResumeLayout(False)
        Me.ThirdFilterGroup.ResumeLayout(False)
        Me.FourthFilterGroup.ResumeLayout(False)
        Me.FifthFilterGroup.ResumeLayout(False)
        Me.SixthFilterGroup.ResumeLayout(False)
        Me.DebugGroup01.ResumeLayout(False)
        Me.DebugGroup02.ResumeLayout(False)
        Me.DebugGroup04.ResumeLayout(False)
        Me.DebugGroup06.ResumeLayout(False)
        Me.DebugGroup07.ResumeLayout(False)
        Me.DebugGroup08.ResumeLayout(False)
        Me.DebugGroup09.ResumeLayout(False)
        Me.DebugGroup10.ResumeLayout(False)
        Me.DebugGroup11.ResumeLayout(False)
        Me.DebugGroup12.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
