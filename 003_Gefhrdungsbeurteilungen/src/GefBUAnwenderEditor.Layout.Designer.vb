Partial Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents LabelEight As System.Windows.Forms.Label
    Friend WithEvents QuestionLabel As System.Windows.Forms.Label
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents SectionLabel As System.Windows.Forms.Label
    Friend WithEvents HazardLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ButtonTwo As System.Windows.Forms.Button
    Friend WithEvents ButtonThree As System.Windows.Forms.Button
    Friend WithEvents ButtonFour As System.Windows.Forms.Button
    Public WithEvents btnHöher As System.Windows.Forms.Button
    Public WithEvents btnTiefer As System.Windows.Forms.Button
    Friend WithEvents MeasureLabel As System.Windows.Forms.Label
    Friend WithEvents BottomGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents PasteButton As System.Windows.Forms.Button
    Friend WithEvents MarkingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EntryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModuleNameButton As System.Windows.Forms.Button
    Friend WithEvents NodeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewModuleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardModuleCopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserModuleImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewSectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewHazardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewQuestionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMeasureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem

    'Wird vom Windows Form-Designer benötigt.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.GefBaum = New System.Windows.Forms.TreeView()
        Me.NodeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.NewModuleMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandardModuleCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserModuleImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.NewSectionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewHazardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewQuestionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMeasureMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.LabelTwo = New System.Windows.Forms.Label()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.SectionLabel = New System.Windows.Forms.Label()
        Me.HazardLabel = New System.Windows.Forms.Label()
        Me.QuestionLabel = New System.Windows.Forms.Label()
        Me.MeasureLabel = New System.Windows.Forms.Label()
        Me.btnHöher = New System.Windows.Forms.Button()
        Me.btnTiefer = New System.Windows.Forms.Button()
        Me.MarkingGroupBox = New System.Windows.Forms.GroupBox()
        Me.EntryTextBox = New System.Windows.Forms.TextBox()
        Me.EntryCombo = New System.Windows.Forms.ComboBox()
        Me.MassEntryCombo = New System.Windows.Forms.ComboBox()
        Me.ModuleNameButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.ButtonTwo = New System.Windows.Forms.Button()
        Me.ButtonThree = New System.Windows.Forms.Button()
        Me.ButtonFour = New System.Windows.Forms.Button()
        Me.BottomGroupBox = New System.Windows.Forms.GroupBox()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.PasteButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.BestGroup = New System.Windows.Forms.GroupBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.RgwCombo = New System.Windows.Forms.ComboBox()
        Me.RgwDeleteButton = New System.Windows.Forms.Button()
        Me.RgwList = New System.Windows.Forms.ListBox()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.YellowFolderCombo = New System.Windows.Forms.ComboBox()
        Me.MassDeleteButton = New System.Windows.Forms.Button()
        Me.YellowFolderList = New System.Windows.Forms.ListBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.InfoTextBox = New System.Windows.Forms.TextBox()
        Me.InstructionCheck = New System.Windows.Forms.CheckBox()
        Me.OperatorCheck = New System.Windows.Forms.CheckBox()
        Me.LabelSeven = New System.Windows.Forms.Label()
        Me.LabelEight = New System.Windows.Forms.Label()
        Me.LabelNine = New System.Windows.Forms.Label()
        Me.RgwShortCheck = New System.Windows.Forms.CheckBox()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ModifyPrintButton = New System.Windows.Forms.Button()
        Me.DebugButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.HintProvider = New System.Windows.Forms.ToolTip(Me._components)
        Me.NodeContextMenu.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MarkingGroupBox.SuspendLayout()
        Me.BottomGroupBox.SuspendLayout()
        Me.BestGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'GefBaum
        '
        Me.GefBaum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GefBaum.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.GefBaum.HideSelection = False
        Me.GefBaum.Location = New System.Drawing.Point(12, 60)
        Me.GefBaum.Name = "GefBaum"
        Me.GefBaum.Size = New System.Drawing.Size(430, 540)
        Me.GefBaum.TabIndex = 0
        '
        'NodeContextMenu
        '
        Me.NodeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewModuleMenuItem, Me.StandardModuleCopyMenuItem, Me.UserModuleImportMenuItem, Me.MenuSeparator, Me.NewSectionMenuItem, Me.NewHazardMenuItem, Me.NewQuestionMenuItem, Me.NewMeasureMenuItem, Me.FirstSeparator, Me.CopyMenuItem, Me.PasteMenuItem, Me.SecondSeparator, Me.DeleteMenuItem})
        Me.NodeContextMenu.Name = "NodeContextMenu"
        Me.NodeContextMenu.Size = New System.Drawing.Size(230, 242)
        '
        'NewModuleMenuItem
        '
        Me.NewModuleMenuItem.Name = "NewModuleMenuItem"
        Me.NewModuleMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.NewModuleMenuItem.Text = "Neues Modul"
        '
        'StandardModuleCopyMenuItem
        '
        Me.StandardModuleCopyMenuItem.Name = "StandardModuleCopyMenuItem"
        Me.StandardModuleCopyMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.StandardModuleCopyMenuItem.Text = "Standardmodul kopieren"
        '
        'UserModuleImportMenuItem
        '
        Me.UserModuleImportMenuItem.Name = "UserModuleImportMenuItem"
        Me.UserModuleImportMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.UserModuleImportMenuItem.Text = "Anwendermodul importieren"
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = "MenuSeparator"
        Me.MenuSeparator.Size = New System.Drawing.Size(226, 6)
        '
        'NewSectionMenuItem
        '
        Me.NewSectionMenuItem.Name = "NewSectionMenuItem"
        Me.NewSectionMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.NewSectionMenuItem.Text = "Neuer Gefährdungsfaktor"
        '
        'NewHazardMenuItem
        '
        Me.NewHazardMenuItem.Name = "NewHazardMenuItem"
        Me.NewHazardMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.NewHazardMenuItem.Text = "Neue Gefährdung"
        '
        'NewQuestionMenuItem
        '
        Me.NewQuestionMenuItem.Name = "NewQuestionMenuItem"
        Me.NewQuestionMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.NewQuestionMenuItem.Text = "Neue Frage"
        '
        'NewMeasureMenuItem
        '
        Me.NewMeasureMenuItem.Name = "NewMeasureMenuItem"
        Me.NewMeasureMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.NewMeasureMenuItem.Text = "Neue Maßnahme"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "FirstSeparator"
        Me.FirstSeparator.Size = New System.Drawing.Size(226, 6)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.CopyMenuItem.Text = "Kopieren"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "PasteMenuItem"
        Me.PasteMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.PasteMenuItem.Text = "Einfügen"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "SecondSeparator"
        Me.SecondSeparator.Size = New System.Drawing.Size(226, 6)
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.DeleteMenuItem.Text = "Löschen"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(12, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(44, 44)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Location = New System.Drawing.Point(876, 12)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(32, 32)
        Me.picF1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picF1.TabIndex = 31
        Me.picF1.TabStop = False
        '
        'LabelTwo
        '
        Me.LabelTwo.AutoSize = True
        Me.LabelTwo.BackColor = System.Drawing.Color.Transparent
        Me.LabelTwo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTwo.ForeColor = System.Drawing.Color.Navy
        Me.LabelTwo.Location = New System.Drawing.Point(64, 22)
        Me.LabelTwo.Name = "LabelTwo"
        Me.LabelTwo.Size = New System.Drawing.Size(200, 16)
        Me.LabelTwo.TabIndex = 32
        Me.LabelTwo.Text = "Module bearbeiten"
        '
        'CategoryLabel
        '
        Me.CategoryLabel.BackColor = System.Drawing.Color.Transparent
        Me.CategoryLabel.Location = New System.Drawing.Point(490, 60)
        Me.CategoryLabel.Name = "CategoryLabel"
        Me.CategoryLabel.Size = New System.Drawing.Size(200, 20)
        Me.CategoryLabel.TabIndex = 33
        Me.CategoryLabel.Text = "Kategorie"
        Me.CategoryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SectionLabel
        '
        Me.SectionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SectionLabel.Location = New System.Drawing.Point(510, 82)
        Me.SectionLabel.Name = "SectionLabel"
        Me.SectionLabel.Size = New System.Drawing.Size(200, 20)
        Me.SectionLabel.TabIndex = 34
        Me.SectionLabel.Text = "Gefährdungsfaktor"
        Me.SectionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HazardLabel
        '
        Me.HazardLabel.BackColor = System.Drawing.Color.Transparent
        Me.HazardLabel.Location = New System.Drawing.Point(530, 104)
        Me.HazardLabel.Name = "HazardLabel"
        Me.HazardLabel.Size = New System.Drawing.Size(200, 20)
        Me.HazardLabel.TabIndex = 35
        Me.HazardLabel.Text = "Gefährdung"
        Me.HazardLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'QuestionLabel
        '
        Me.QuestionLabel.BackColor = System.Drawing.Color.Transparent
        Me.QuestionLabel.Location = New System.Drawing.Point(550, 126)
        Me.QuestionLabel.Name = "QuestionLabel"
        Me.QuestionLabel.Size = New System.Drawing.Size(200, 20)
        Me.QuestionLabel.TabIndex = 36
        Me.QuestionLabel.Text = "Frage"
        Me.QuestionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MeasureLabel
        '
        Me.MeasureLabel.BackColor = System.Drawing.Color.Transparent
        Me.MeasureLabel.Location = New System.Drawing.Point(570, 148)
        Me.MeasureLabel.Name = "MeasureLabel"
        Me.MeasureLabel.Size = New System.Drawing.Size(200, 20)
        Me.MeasureLabel.TabIndex = 37
        Me.MeasureLabel.Text = "Maßnahme"
        Me.MeasureLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHöher
        '
        Me.btnHöher.Location = New System.Drawing.Point(448, 260)
        Me.btnHöher.Name = "btnHöher"
        Me.btnHöher.Size = New System.Drawing.Size(30, 30)
        Me.btnHöher.TabIndex = 1
        Me.btnHöher.UseVisualStyleBackColor = True
        '
        'btnTiefer
        '
        Me.btnTiefer.Location = New System.Drawing.Point(448, 296)
        Me.btnTiefer.Name = "btnTiefer"
        Me.btnTiefer.Size = New System.Drawing.Size(30, 30)
        Me.btnTiefer.TabIndex = 2
        Me.btnTiefer.UseVisualStyleBackColor = True
        '
        'MarkingGroupBox
        '
        Me.MarkingGroupBox.Controls.Add(Me.EntryTextBox)
        Me.MarkingGroupBox.Controls.Add(Me.EntryCombo)
        Me.MarkingGroupBox.Controls.Add(Me.MassEntryCombo)
        Me.MarkingGroupBox.Controls.Add(Me.ModuleNameButton)
        Me.MarkingGroupBox.Location = New System.Drawing.Point(488, 176)
        Me.MarkingGroupBox.Name = "MarkingGroupBox"
        Me.MarkingGroupBox.Size = New System.Drawing.Size(420, 60)
        Me.MarkingGroupBox.TabIndex = 3
        Me.MarkingGroupBox.TabStop = False
        '
        'EntryTextBox
        '
        Me.EntryTextBox.Location = New System.Drawing.Point(10, 24)
        Me.EntryTextBox.Name = "EntryTextBox"
        Me.EntryTextBox.Size = New System.Drawing.Size(290, 20)
        Me.EntryTextBox.TabIndex = 0
        '
        'EntryCombo
        '
        Me.EntryCombo.FormattingEnabled = True
        Me.EntryCombo.Location = New System.Drawing.Point(10, 24)
        Me.EntryCombo.Name = "EntryCombo"
        Me.EntryCombo.Size = New System.Drawing.Size(290, 21)
        Me.EntryCombo.TabIndex = 1
        Me.EntryCombo.Visible = False
        '
        'MassEntryCombo
        '
        Me.MassEntryCombo.FormattingEnabled = True
        Me.MassEntryCombo.Location = New System.Drawing.Point(10, 24)
        Me.MassEntryCombo.Name = "MassEntryCombo"
        Me.MassEntryCombo.Size = New System.Drawing.Size(290, 21)
        Me.MassEntryCombo.TabIndex = 2
        Me.MassEntryCombo.Visible = False
        '
        'ModuleNameButton
        '
        Me.ModuleNameButton.Location = New System.Drawing.Point(308, 22)
        Me.ModuleNameButton.Name = "ModuleNameButton"
        Me.ModuleNameButton.Size = New System.Drawing.Size(102, 24)
        Me.ModuleNameButton.TabIndex = 3
        Me.ModuleNameButton.Text = "Modulname"
        Me.ModuleNameButton.UseVisualStyleBackColor = True
        Me.ModuleNameButton.Visible = False
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(488, 244)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(102, 28)
        Me.NewButton.TabIndex = 4
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'ButtonTwo
        '
        Me.ButtonTwo.Location = New System.Drawing.Point(594, 244)
        Me.ButtonTwo.Name = "ButtonTwo"
        Me.ButtonTwo.Size = New System.Drawing.Size(102, 28)
        Me.ButtonTwo.TabIndex = 5
        Me.ButtonTwo.UseVisualStyleBackColor = True
        '
        'ButtonThree
        '
        Me.ButtonThree.Location = New System.Drawing.Point(700, 244)
        Me.ButtonThree.Name = "ButtonThree"
        Me.ButtonThree.Size = New System.Drawing.Size(102, 28)
        Me.ButtonThree.TabIndex = 6
        Me.ButtonThree.UseVisualStyleBackColor = True
        '
        'ButtonFour
        '
        Me.ButtonFour.Location = New System.Drawing.Point(806, 244)
        Me.ButtonFour.Name = "ButtonFour"
        Me.ButtonFour.Size = New System.Drawing.Size(102, 28)
        Me.ButtonFour.TabIndex = 7
        Me.ButtonFour.UseVisualStyleBackColor = True
        '
        'BottomGroupBox
        '
        Me.BottomGroupBox.Controls.Add(Me.CopyButton)
        Me.BottomGroupBox.Controls.Add(Me.PasteButton)
        Me.BottomGroupBox.Controls.Add(Me.DeleteButton)
        Me.BottomGroupBox.Location = New System.Drawing.Point(488, 278)
        Me.BottomGroupBox.Name = "BottomGroupBox"
        Me.BottomGroupBox.Size = New System.Drawing.Size(420, 56)
        Me.BottomGroupBox.TabIndex = 8
        Me.BottomGroupBox.TabStop = False
        '
        'CopyButton
        '
        Me.CopyButton.Location = New System.Drawing.Point(10, 20)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(96, 26)
        Me.CopyButton.TabIndex = 0
        Me.CopyButton.Text = "Kopieren"
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'PasteButton
        '
        Me.PasteButton.Enabled = False
        Me.PasteButton.Location = New System.Drawing.Point(112, 20)
        Me.PasteButton.Name = "PasteButton"
        Me.PasteButton.Size = New System.Drawing.Size(96, 26)
        Me.PasteButton.TabIndex = 1
        Me.PasteButton.Text = "Einfügen"
        Me.PasteButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(314, 20)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 26)
        Me.DeleteButton.TabIndex = 2
        Me.DeleteButton.Text = "Löschen"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'BestGroup
        '
        Me.BestGroup.Controls.Add(Me.ThirdLabel)
        Me.BestGroup.Controls.Add(Me.RgwCombo)
        Me.BestGroup.Controls.Add(Me.RgwDeleteButton)
        Me.BestGroup.Controls.Add(Me.RgwList)
        Me.BestGroup.Controls.Add(Me.FourthLabel)
        Me.BestGroup.Controls.Add(Me.YellowFolderCombo)
        Me.BestGroup.Controls.Add(Me.MassDeleteButton)
        Me.BestGroup.Controls.Add(Me.YellowFolderList)
        Me.BestGroup.Controls.Add(Me.FifthLabel)
        Me.BestGroup.Controls.Add(Me.InfoTextBox)
        Me.BestGroup.Controls.Add(Me.InstructionCheck)
        Me.BestGroup.Controls.Add(Me.OperatorCheck)
        Me.BestGroup.Enabled = False
        Me.BestGroup.Location = New System.Drawing.Point(488, 340)
        Me.BestGroup.Name = "BestGroup"
        Me.BestGroup.Size = New System.Drawing.Size(420, 260)
        Me.BestGroup.TabIndex = 9
        Me.BestGroup.TabStop = False
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.Location = New System.Drawing.Point(8, 18)
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Size = New System.Drawing.Size(70, 13)
        Me.ThirdLabel.TabIndex = 0
        Me.ThirdLabel.Text = "Regelwerke"
        '
        'RgwCombo
        '
        Me.RgwCombo.FormattingEnabled = True
        Me.RgwCombo.Location = New System.Drawing.Point(10, 34)
        Me.RgwCombo.Name = "RgwCombo"
        Me.RgwCombo.Size = New System.Drawing.Size(368, 21)
        Me.RgwCombo.TabIndex = 1
        '
        'RgwDeleteButton
        '
        Me.RgwDeleteButton.Location = New System.Drawing.Point(382, 33)
        Me.RgwDeleteButton.Name = "RgwDeleteButton"
        Me.RgwDeleteButton.Size = New System.Drawing.Size(28, 23)
        Me.RgwDeleteButton.TabIndex = 2
        Me.RgwDeleteButton.Text = "X"
        Me.RgwDeleteButton.UseVisualStyleBackColor = True
        '
        'RgwList
        '
        Me.RgwList.FormattingEnabled = True
        Me.RgwList.Location = New System.Drawing.Point(10, 60)
        Me.RgwList.Name = "RgwList"
        Me.RgwList.Size = New System.Drawing.Size(400, 56)
        Me.RgwList.TabIndex = 3
        '
        'FourthLabel
        '
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.Location = New System.Drawing.Point(8, 120)
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Size = New System.Drawing.Size(70, 13)
        Me.FourthLabel.TabIndex = 4
        Me.FourthLabel.Text = "Ordner"
        '
        'YellowFolderCombo
        '
        Me.YellowFolderCombo.FormattingEnabled = True
        Me.YellowFolderCombo.Location = New System.Drawing.Point(10, 136)
        Me.YellowFolderCombo.Name = "YellowFolderCombo"
        Me.YellowFolderCombo.Size = New System.Drawing.Size(368, 21)
        Me.YellowFolderCombo.TabIndex = 5
        '
        'MassDeleteButton
        '
        Me.MassDeleteButton.Location = New System.Drawing.Point(382, 135)
        Me.MassDeleteButton.Name = "MassDeleteButton"
        Me.MassDeleteButton.Size = New System.Drawing.Size(28, 23)
        Me.MassDeleteButton.TabIndex = 6
        Me.MassDeleteButton.Text = "X"
        Me.MassDeleteButton.UseVisualStyleBackColor = True
        '
        'YellowFolderList
        '
        Me.YellowFolderList.FormattingEnabled = True
        Me.YellowFolderList.Location = New System.Drawing.Point(10, 162)
        Me.YellowFolderList.Name = "YellowFolderList"
        Me.YellowFolderList.Size = New System.Drawing.Size(400, 43)
        Me.YellowFolderList.TabIndex = 7
        '
        'FifthLabel
        '
        Me.FifthLabel.AutoSize = True
        Me.FifthLabel.Location = New System.Drawing.Point(8, 212)
        Me.FifthLabel.Name = "FifthLabel"
        Me.FifthLabel.Size = New System.Drawing.Size(50, 13)
        Me.FifthLabel.TabIndex = 8
        Me.FifthLabel.Text = "Angabe"
        '
        'InfoTextBox
        '
        Me.InfoTextBox.Location = New System.Drawing.Point(10, 228)
        Me.InfoTextBox.Name = "InfoTextBox"
        Me.InfoTextBox.Size = New System.Drawing.Size(220, 20)
        Me.InfoTextBox.TabIndex = 9
        '
        'InstructionCheck
        '
        Me.InstructionCheck.AutoSize = True
        Me.InstructionCheck.Location = New System.Drawing.Point(240, 230)
        Me.InstructionCheck.Name = "InstructionCheck"
        Me.InstructionCheck.Size = New System.Drawing.Size(80, 17)
        Me.InstructionCheck.TabIndex = 10
        Me.InstructionCheck.Text = "Unterweisung"
        Me.InstructionCheck.UseVisualStyleBackColor = True
        '
        'OperatorCheck
        '
        Me.OperatorCheck.AutoSize = True
        Me.OperatorCheck.Location = New System.Drawing.Point(330, 230)
        Me.OperatorCheck.Name = "OperatorCheck"
        Me.OperatorCheck.Size = New System.Drawing.Size(80, 17)
        Me.OperatorCheck.TabIndex = 11
        Me.OperatorCheck.Text = "Betriebsanw."
        Me.OperatorCheck.UseVisualStyleBackColor = True
        '
        'LabelSeven
        '
        Me.LabelSeven.AutoSize = True
        Me.LabelSeven.BackColor = System.Drawing.Color.Transparent
        Me.LabelSeven.Location = New System.Drawing.Point(448, 62)
        Me.LabelSeven.Name = "LabelSeven"
        Me.LabelSeven.Size = New System.Drawing.Size(36, 13)
        Me.LabelSeven.TabIndex = 38
        '
        'LabelEight
        '
        Me.LabelEight.AutoSize = True
        Me.LabelEight.BackColor = System.Drawing.Color.Transparent
        Me.LabelEight.Location = New System.Drawing.Point(448, 106)
        Me.LabelEight.Name = "LabelEight"
        Me.LabelEight.Size = New System.Drawing.Size(36, 13)
        Me.LabelEight.TabIndex = 39
        '
        'LabelNine
        '
        Me.LabelNine.AutoSize = True
        Me.LabelNine.BackColor = System.Drawing.Color.Transparent
        Me.LabelNine.Location = New System.Drawing.Point(448, 150)
        Me.LabelNine.Name = "LabelNine"
        Me.LabelNine.Size = New System.Drawing.Size(36, 13)
        Me.LabelNine.TabIndex = 40
        '
        'RgwShortCheck
        '
        Me.RgwShortCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RgwShortCheck.AutoSize = True
        Me.RgwShortCheck.BackColor = System.Drawing.Color.Transparent
        Me.RgwShortCheck.Location = New System.Drawing.Point(12, 614)
        Me.RgwShortCheck.Name = "RgwShortCheck"
        Me.RgwShortCheck.Size = New System.Drawing.Size(150, 17)
        Me.RgwShortCheck.TabIndex = 10
        Me.RgwShortCheck.Text = "Regelwerke kurz"
        Me.RgwShortCheck.UseVisualStyleBackColor = False
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.Enabled = False
        Me.PrintButton.Location = New System.Drawing.Point(180, 608)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(96, 28)
        Me.PrintButton.TabIndex = 11
        Me.PrintButton.Text = "Drucken"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'ModifyPrintButton
        '
        Me.ModifyPrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ModifyPrintButton.Location = New System.Drawing.Point(282, 608)
        Me.ModifyPrintButton.Name = "ModifyPrintButton"
        Me.ModifyPrintButton.Size = New System.Drawing.Size(96, 28)
        Me.ModifyPrintButton.TabIndex = 12
        Me.ModifyPrintButton.Text = "Druck ändern"
        Me.ModifyPrintButton.UseVisualStyleBackColor = True
        '
        'DebugButton
        '
        Me.DebugButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DebugButton.Location = New System.Drawing.Point(384, 608)
        Me.DebugButton.Name = "DebugButton"
        Me.DebugButton.Size = New System.Drawing.Size(60, 28)
        Me.DebugButton.TabIndex = 13
        Me.DebugButton.Text = "Debug"
        Me.DebugButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(812, 608)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(96, 28)
        Me.CloseButton.TabIndex = 14
        Me.CloseButton.Text = "Schließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'GefBUAnwenderEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 646)
        Me.Controls.Add(Me.GefBaum)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.LabelTwo)
        Me.Controls.Add(Me.LabelSeven)
        Me.Controls.Add(Me.LabelEight)
        Me.Controls.Add(Me.LabelNine)
        Me.Controls.Add(Me.CategoryLabel)
        Me.Controls.Add(Me.SectionLabel)
        Me.Controls.Add(Me.HazardLabel)
        Me.Controls.Add(Me.QuestionLabel)
        Me.Controls.Add(Me.MeasureLabel)
        Me.Controls.Add(Me.btnHöher)
        Me.Controls.Add(Me.btnTiefer)
        Me.Controls.Add(Me.MarkingGroupBox)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.ButtonTwo)
        Me.Controls.Add(Me.ButtonThree)
        Me.Controls.Add(Me.ButtonFour)
        Me.Controls.Add(Me.BottomGroupBox)
        Me.Controls.Add(Me.BestGroup)
        Me.Controls.Add(Me.RgwShortCheck)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ModifyPrintButton)
        Me.Controls.Add(Me.DebugButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "GefBUAnwenderEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Module bearbeiten"
        Me.NodeContextMenu.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MarkingGroupBox.ResumeLayout(False)
        Me.MarkingGroupBox.PerformLayout()
        Me.BottomGroupBox.ResumeLayout(False)
        Me.BestGroup.ResumeLayout(False)
        Me.BestGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
