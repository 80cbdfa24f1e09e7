Partial Class frmSigeCL2Moduleditor
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeCL2Moduleditor))
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.ModuleTree = New System.Windows.Forms.TreeView()
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorFirst = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemSecond = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemThird = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorSecond = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemFourth = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFifth = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSixth = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorThird = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemSeventh = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorFourth = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemEighth = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.TenthButton = New System.Windows.Forms.Button()
        Me.EleventhButton = New System.Windows.Forms.Button()
        Me.ModuleComboBox = New System.Windows.Forms.ComboBox()
        Me.ModuleListBox = New System.Windows.Forms.ListBox()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.IconImageList2 = New System.Windows.Forms.ImageList(Me._components)
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.TwelfthButton = New System.Windows.Forms.Button()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.ThirteenthButton = New System.Windows.Forms.Button()
        Me.SecondComboBox = New System.Windows.Forms.ComboBox()
        Me.EighthLabel = New System.Windows.Forms.Label()
        Me.FourteenthButton = New System.Windows.Forms.Button()
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FirstPictureBox = New System.Windows.Forms.PictureBox()
        Me.FirstButton2 = New System.Windows.Forms.Button()
        Me.SecondButton2 = New System.Windows.Forms.Button()
        Me.BackgroundPanel = New System.Windows.Forms.Panel()
        Me.FirstGroupBox = New System.Windows.Forms.GroupBox()
        Me.ThirdLabel2 = New System.Windows.Forms.Label()
        Me.SecondListBox = New System.Windows.Forms.ListBox()
        Me.FirstLabel2 = New System.Windows.Forms.Label()
        Me.PrimaryListBox = New System.Windows.Forms.ListBox()
        Me.SecondGroupBox = New System.Windows.Forms.GroupBox()
        Me.SecondLabel2 = New System.Windows.Forms.Label()
        Me.ThirdGroupBox = New System.Windows.Forms.GroupBox()
        Me.SecondPictureBox = New System.Windows.Forms.PictureBox()
        Me.FourthLabel2 = New System.Windows.Forms.Label()
        Me.ThirdButton2 = New System.Windows.Forms.Button()
        Me.ItemContextMenu.SuspendLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FirstGroupBox.SuspendLayout()
        Me.SecondGroupBox.SuspendLayout()
        Me.ThirdGroupBox.SuspendLayout()
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstButton
        '
        Me.FirstButton.Location = New System.Drawing.Point(15, 7)
        Me.FirstButton.Name = "cmdMDOK"
        Me.FirstButton.Size = New System.Drawing.Size(111, 41)
        Me.FirstButton.TabIndex = 0
        Me.FirstButton.Text = "&OK"
        Me.HelpToolTip.SetToolTip(Me.FirstButton, "Änderungen übernehmen")
        Me.FirstButton.UseVisualStyleBackColor = True
        '
        'SecondButton
        '
        Me.SecondButton.Location = New System.Drawing.Point(132, 7)
        Me.SecondButton.Name = "cmdMDNeu"
        Me.SecondButton.Size = New System.Drawing.Size(111, 41)
        Me.SecondButton.TabIndex = 1
        Me.SecondButton.Text = "&Neu"
        Me.HelpToolTip.SetToolTip(Me.SecondButton, "F2 für neue Wirksamkeitskontrolle")
        Me.SecondButton.UseVisualStyleBackColor = True
        '
        'ThirdButton
        '
        Me.ThirdButton.Location = New System.Drawing.Point(248, 7)
        Me.ThirdButton.Name = "cmdMDKopieren"
        Me.ThirdButton.Size = New System.Drawing.Size(111, 41)
        Me.ThirdButton.TabIndex = 2
        Me.ThirdButton.Text = "K&opieren"
        Me.HelpToolTip.SetToolTip(Me.ThirdButton, "F3 für Kopie der aktuellen Wirksamkeitskontrolle")
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        'FourthButton
        '
        Me.FourthButton.Location = New System.Drawing.Point(365, 7)
        Me.FourthButton.Name = "cmdMDLoeschen"
        Me.FourthButton.Size = New System.Drawing.Size(111, 41)
        Me.FourthButton.TabIndex = 3
        Me.FourthButton.Text = "&Löschen"
        Me.HelpToolTip.SetToolTip(Me.FourthButton, "Strg + F2 für löschen der Wirksamkeitskontrolle")
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        'FifthButton
        '
        Me.FifthButton.Location = New System.Drawing.Point(482, 7)
        Me.FifthButton.Name = "cmdMDAnlageMassnahme"
        Me.FifthButton.Size = New System.Drawing.Size(111, 41)
        Me.FifthButton.TabIndex = 4
        Me.FifthButton.Text = "Anlage 1"
        Me.HelpToolTip.SetToolTip(Me.FifthButton, "Anlage 1 (Maßnahmen) anzeigen")
        Me.FifthButton.UseVisualStyleBackColor = True
        '
        'ModuleTree
        '
        Me.ModuleTree.AllowDrop = True
        Me.ModuleTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ModuleTree.ContextMenuStrip = Me.ItemContextMenu
        Me.ModuleTree.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.ModuleTree.HideSelection = False
        Me.ModuleTree.ImageIndex = 0
        Me.ModuleTree.ImageList = Me.IconImageList
        Me.ModuleTree.Location = New System.Drawing.Point(12, 163)
        Me.ModuleTree.Name = "cthWirksamkeitskontrollen"
        Me.ModuleTree.SelectedImageIndex = 0
        Me.ModuleTree.Size = New System.Drawing.Size(577, 445)
        Me.ModuleTree.TabIndex = 15
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.SecondMenuItem, Me.MenuItemFirst, Me.SeparatorFirst, Me.MenuItemSecond, Me.MenuItemThird, Me.SeparatorSecond, Me.MenuItemFourth, Me.MenuItemFifth, Me.MenuItemSixth, Me.SeparatorThird, Me.MenuItemSeventh, Me.SeparatorFourth, Me.MenuItemEighth})
        Me.ItemContextMenu.Name = "ctmBaumelementLoeschen"
        Me.ItemContextMenu.Size = New System.Drawing.Size(264, 248)
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = "mniNeueSecondaryWirkung"
        Me.FirstMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FirstMenuItem.Text = "Neue Secondary-Wirkung"
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Name = "mniNeueKopie"
        Me.SecondMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.SecondMenuItem.Text = "Neue Kopie"
        '
        'MenuItemFirst
        '
        Me.MenuItemFirst.Name = "mniNeuesModul"
        Me.MenuItemFirst.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemFirst.Text = "Neuer Maßnahmenbaustein"
        '
        'SeparatorFirst
        '
        Me.SeparatorFirst.Name = "mniTrennStrich"
        Me.SeparatorFirst.Size = New System.Drawing.Size(260, 6)
        '
        'MenuItemSecond
        '
        Me.MenuItemSecond.Name = "mniLoeschenSecondaryWirkung"
        Me.MenuItemSecond.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemSecond.Text = "Secondary-Wirkung löschen"
        '
        'MenuItemThird
        '
        Me.MenuItemThird.Name = "mniLoeschenKopie"
        Me.MenuItemThird.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemThird.Text = "Kopie löschen"
        '
        'SeparatorSecond
        '
        Me.SeparatorSecond.Name = "mniTrennStrichMassnahme"
        Me.SeparatorSecond.Size = New System.Drawing.Size(260, 6)
        '
        'MenuItemFourth
        '
        Me.MenuItemFourth.Name = "mniNeueZusatzMassnahme"
        Me.MenuItemFourth.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemFourth.Text = "Neue Maßnahme (frei)"
        '
        'MenuItemFifth
        '
        Me.MenuItemFifth.Name = "mniNeueHauptMassnahme"
        Me.MenuItemFifth.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemFifth.Text = "Neuer Baustein aus 'SELDELOR SELDARIO Kampagne'"
        '
        'MenuItemSixth
        '
        Me.MenuItemSixth.Name = "mniNeueInfo"
        Me.MenuItemSixth.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemSixth.Text = "Neue Info"
        '
        'SeparatorThird
        '
        Me.SeparatorThird.Name = "mniTrennStrichLoeschen"
        Me.SeparatorThird.Size = New System.Drawing.Size(260, 6)
        '
        'MenuItemSeventh
        '
        Me.MenuItemSeventh.Name = "mniLoeschen"
        Me.MenuItemSeventh.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemSeventh.Text = "Löschen"
        '
        'SeparatorFourth
        '
        Me.SeparatorFourth.Name = "mniTrennStrichInfo"
        Me.SeparatorFourth.Size = New System.Drawing.Size(260, 6)
        Me.SeparatorFourth.Visible = False
        '
        'MenuItemEighth
        '
        Me.MenuItemEighth.Name = "mniEditOut"
        Me.MenuItemEighth.Size = New System.Drawing.Size(263, 22)
        Me.MenuItemEighth.Text = "Extern bearbeiten"
        Me.MenuItemEighth.Visible = False
        '
        'IconImageList
        '
        Me.IconImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IconImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstLabel.Location = New System.Drawing.Point(12, 122)
        Me.FirstLabel.Name = "Label3"
        Me.FirstLabel.Size = New System.Drawing.Size(165, 15)
        Me.FirstLabel.TabIndex = 8
        Me.FirstLabel.Text = "Übersicht der Maßnahmen"
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondLabel.Location = New System.Drawing.Point(101, 146)
        Me.SecondLabel.Name = "lblBearbeitung"
        Me.SecondLabel.Size = New System.Drawing.Size(59, 15)
        Me.SecondLabel.TabIndex = 10
        Me.SecondLabel.Text = "Details für"
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdLabel.Location = New System.Drawing.Point(181, 146)
        Me.ThirdLabel.Name = "Label6"
        Me.ThirdLabel.Size = New System.Drawing.Size(22, 15)
        Me.ThirdLabel.TabIndex = 11
        Me.ThirdLabel.Text = """>>"""
        '
        'FourthLabel
        '
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FourthLabel.Location = New System.Drawing.Point(223, 146)
        Me.FourthLabel.Name = "Label7"
        Me.FourthLabel.Size = New System.Drawing.Size(72, 15)
        Me.FourthLabel.TabIndex = 12
        Me.FourthLabel.Text = "Hauptstation"
        '
        'FifthLabel
        '
        Me.FifthLabel.AutoSize = True
        Me.FifthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FifthLabel.Location = New System.Drawing.Point(314, 146)
        Me.FifthLabel.Name = "Label11"
        Me.FifthLabel.Size = New System.Drawing.Size(22, 15)
        Me.FifthLabel.TabIndex = 13
        Me.FifthLabel.Text = """>>"""
        '
        'SixthLabel
        '
        Me.SixthLabel.AutoSize = True
        Me.SixthLabel.BackColor = System.Drawing.Color.Transparent
        Me.SixthLabel.Location = New System.Drawing.Point(356, 146)
        Me.SixthLabel.Name = "Label10"
        Me.SixthLabel.Size = New System.Drawing.Size(70, 15)
        Me.SixthLabel.TabIndex = 14
        Me.SixthLabel.Text = "Unterstation"
        '
        'SeventhButton
        '
        Me.SeventhButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SeventhButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SeventhButton.Location = New System.Drawing.Point(877, 622)
        Me.SeventhButton.Name = ResourceStrings.LookupString(181402)
        Me.SeventhButton.Size = New System.Drawing.Size(175, 32)
        Me.SeventhButton.TabIndex = 20
        Me.SeventhButton.Text = ResourceStrings.LookupString(12539)
        Me.HelpToolTip.SetToolTip(Me.SeventhButton, ResourceStrings.LookupString(181388))
        Me.SeventhButton.UseVisualStyleBackColor = True
        '
        'EighthButton
        '
        Me.EighthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EighthButton.Location = New System.Drawing.Point(434, 610)
        Me.EighthButton.Name = ResourceStrings.LookupString(181462)
        Me.EighthButton.Size = New System.Drawing.Size(155, 25)
        Me.EighthButton.TabIndex = 17
        Me.EighthButton.Text = ResourceStrings.LookupString(181470)
        Me.HelpToolTip.SetToolTip(Me.EighthButton, "Extern bearbeiten")
        Me.EighthButton.UseVisualStyleBackColor = True
        Me.EighthButton.Visible = False
        '
        'NinthButton
        '
        Me.NinthButton.BackColor = System.Drawing.SystemColors.Control
        Me.NinthButton.Location = New System.Drawing.Point(239, 16)
        Me.NinthButton.Name = "cmdBaumrubrik1Neu"
        Me.NinthButton.Size = New System.Drawing.Size(111, 25)
        Me.NinthButton.TabIndex = 2
        Me.NinthButton.Text = "Neu"
        Me.HelpToolTip.SetToolTip(Me.NinthButton, ResourceStrings.LookupString(181453))
        Me.NinthButton.UseVisualStyleBackColor = True
        '
        'TenthButton
        '
        Me.TenthButton.BackColor = System.Drawing.SystemColors.Control
        Me.TenthButton.Location = New System.Drawing.Point(122, 16)
        Me.TenthButton.Name = "cmdBaumrubrik1Loeschen"
        Me.TenthButton.Size = New System.Drawing.Size(111, 25)
        Me.TenthButton.TabIndex = 1
        Me.TenthButton.Text = "Löschen"
        Me.HelpToolTip.SetToolTip(Me.TenthButton, "Neuer Baustein aus 'SELDELOR SELDARIO Kampagne'")
        Me.TenthButton.UseVisualStyleBackColor = True
        '
        'EleventhButton
        '
        Me.EleventhButton.BackColor = System.Drawing.SystemColors.Control
        Me.EleventhButton.Location = New System.Drawing.Point(6, 16)
        Me.EleventhButton.Name = "cmdBaumrubrik2Neu"
        Me.EleventhButton.Size = New System.Drawing.Size(111, 25)
        Me.EleventhButton.TabIndex = 0
        Me.EleventhButton.Text = "Neu"
        Me.HelpToolTip.SetToolTip(Me.EleventhButton, ResourceStrings.LookupString(181261))
        Me.EleventhButton.UseVisualStyleBackColor = True
        '
        'ModuleComboBox
        '
        Me.ModuleComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ModuleComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ModuleComboBox.Location = New System.Drawing.Point(20, 33)
        Me.ModuleComboBox.Name = "cmdBaumrubrik3Neu"
        Me.ModuleComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ModuleComboBox.Size = New System.Drawing.Size(369, 23)
        Me.ModuleComboBox.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.ModuleComboBox, "Hier Namen eingeben oder aus Liste übernehmen")
        '
        'ModuleListBox
        '
        Me.ModuleListBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ModuleListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModuleListBox.ForeColor = System.Drawing.Color.MediumBlue
        Me.ModuleListBox.FormattingEnabled = True
        Me.ModuleListBox.ItemHeight = 15
        Me.ModuleListBox.Location = New System.Drawing.Point(20, 57)
        Me.ModuleListBox.Name = "cmdBaumrubrik4Neu"
        Me.ModuleListBox.Size = New System.Drawing.Size(404, 109)
        Me.ModuleListBox.Sorted = True
        Me.ModuleListBox.TabIndex = 3
        Me.HelpToolTip.SetToolTip(Me.ModuleListBox, "Hier bestehende Einträge übernehmen")
        '
        'SixthButton
        '
        Me.SixthButton.BackColor = System.Drawing.SystemColors.Control
        Me.SixthButton.ImageIndex = 0
        Me.SixthButton.ImageList = Me.IconImageList2
        Me.SixthButton.Location = New System.Drawing.Point(390, 32)
        Me.SixthButton.Name = "cboBaumrubrik4"
        Me.SixthButton.Size = New System.Drawing.Size(35, 25)
        Me.SixthButton.TabIndex = 2
        Me.HelpToolTip.SetToolTip(Me.SixthButton, "Element in Übersichtstabelle übernehmen")
        Me.SixthButton.UseVisualStyleBackColor = True
        '
        'IconImageList2
        '
        Me.IconImageList2.ImageStream = CType(resources.GetObject("ilUebersicht.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.IconImageList2.Images.SetKeyName(0, "")
        Me.IconImageList2.Images.SetKeyName(1, "")
        Me.IconImageList2.Images.SetKeyName(2, "")
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPictureBox.Location = New System.Drawing.Point(734, 7)
        Me.PreviewPictureBox.Name = "pbxLogo"
        Me.PreviewPictureBox.Size = New System.Drawing.Size(73, 36)
        Me.PreviewPictureBox.TabIndex = 0
        Me.PreviewPictureBox.TabStop = False
        Me.PreviewPictureBox.Visible = False
        '
        'TwelfthButton
        '
        Me.TwelfthButton.BackColor = System.Drawing.SystemColors.Control
        Me.TwelfthButton.Location = New System.Drawing.Point(925, 17)
        Me.TwelfthButton.Name = "cmdBaumF7Bearbeitung"
        Me.TwelfthButton.Size = New System.Drawing.Size(104, 24)
        Me.TwelfthButton.TabIndex = 1
        Me.TwelfthButton.Text = "Übernehmen"
        Me.HelpToolTip.SetToolTip(Me.TwelfthButton, "Eingaben in die Übersicht übernehmen")
        Me.TwelfthButton.UseVisualStyleBackColor = True
        '
        'InputTextBox
        '
        Me.InputTextBox.AcceptsReturn = True
        Me.InputTextBox.AcceptsTab = True
        Me.InputTextBox.Location = New System.Drawing.Point(13, 18)
        Me.InputTextBox.Name = "tbxBearbeitung"
        Me.InputTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.InputTextBox.Size = New System.Drawing.Size(909, 21)
        Me.InputTextBox.TabIndex = 0
        '
        'SeventhLabel
        '
        Me.SeventhLabel.AutoSize = True
        Me.SeventhLabel.BackColor = System.Drawing.Color.Transparent
        Me.SeventhLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SeventhLabel.Location = New System.Drawing.Point(20, 15)
        Me.SeventhLabel.Name = "lblModulID"
        Me.SeventhLabel.Size = New System.Drawing.Size(92, 15)
        Me.SeventhLabel.TabIndex = 0
        Me.SeventhLabel.Text = "Wirkungs-ID:"
        '
        'ThirteenthButton
        '
        Me.ThirteenthButton.BackColor = System.Drawing.SystemColors.Control
        Me.ThirteenthButton.ImageIndex = 0
        Me.ThirteenthButton.ImageList = Me.IconImageList2
        Me.ThirteenthButton.Location = New System.Drawing.Point(390, 190)
        Me.ThirteenthButton.Name = "cmdModulLoeschen"
        Me.ThirteenthButton.Size = New System.Drawing.Size(35, 25)
        Me.ThirteenthButton.TabIndex = 6
        Me.HelpToolTip.SetToolTip(Me.ThirteenthButton, "Element aus Übersichtstabelle löschen")
        Me.ThirteenthButton.UseVisualStyleBackColor = True
        '
        'SecondComboBox
        '
        Me.SecondComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.SecondComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.SecondComboBox.Location = New System.Drawing.Point(20, 191)
        Me.SecondComboBox.Name = "cboBaumrubrik2"
        Me.SecondComboBox.Size = New System.Drawing.Size(369, 23)
        Me.SecondComboBox.TabIndex = 5
        Me.HelpToolTip.SetToolTip(Me.SecondComboBox, "Hier Namen eingeben oder aus Liste übernehmen")
        '
        'EighthLabel
        '
        Me.EighthLabel.AutoSize = True
        Me.EighthLabel.BackColor = System.Drawing.Color.Transparent
        Me.EighthLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.EighthLabel.Location = New System.Drawing.Point(143, 331)
        Me.EighthLabel.Name = "lblStatistik"
        Me.EighthLabel.Size = New System.Drawing.Size(75, 15)
        Me.EighthLabel.TabIndex = 10
        Me.EighthLabel.Text = "Statistiktext"
        Me.EighthLabel.Visible = False
        '
        'FourteenthButton
        '
        Me.FourteenthButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FourteenthButton.Location = New System.Drawing.Point(639, 7)
        Me.FourteenthButton.Name = "cmdHelp"
        Me.FourteenthButton.Size = New System.Drawing.Size(87, 35)
        Me.FourteenthButton.TabIndex = 5
        Me.FourteenthButton.Text = "&Hilfe"
        Me.FourteenthButton.UseVisualStyleBackColor = True
        Me.FourteenthButton.Visible = False
        '
        'FileOpenDialog
        '
        Me.FileOpenDialog.FileName = "openFileDialog1"
        '
        'FirstPictureBox
        '
        Me.FirstPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.FirstPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FirstPictureBox.Image = CType(resources.GetObject("logoZeiger.Image"), System.Drawing.Image)
        Me.FirstPictureBox.Location = New System.Drawing.Point(874, 15)
        Me.FirstPictureBox.Name = "logoZeiger"
        Me.FirstPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.FirstPictureBox.TabIndex = 81
        Me.FirstPictureBox.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.FirstPictureBox, "öffne ausführlichen Text als PDF-Dokument")
        '
        'FirstButton2
        '
        Me.FirstButton2.BackColor = System.Drawing.SystemColors.Control
        Me.FirstButton2.ImageIndex = 0
        Me.FirstButton2.Location = New System.Drawing.Point(19, 346)
        Me.FirstButton2.Name = "cmdMassnahmeLoeschen"
        Me.FirstButton2.Size = New System.Drawing.Size(217, 26)
        Me.FirstButton2.TabIndex = 11
        Me.FirstButton2.Text = "Verknüpfung löschen"
        Me.FirstButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.HelpToolTip.SetToolTip(Me.FirstButton2, "Diese Verknüpfung löschen")
        Me.FirstButton2.UseVisualStyleBackColor = True
        Me.FirstButton2.Visible = False
        '
        'SecondButton2
        '
        Me.SecondButton2.BackColor = System.Drawing.SystemColors.Control
        Me.SecondButton2.ImageIndex = 0
        Me.SecondButton2.ImageList = Me.IconImageList2
        Me.SecondButton2.Location = New System.Drawing.Point(236, 346)
        Me.SecondButton2.Name = "cmdMassnahmeHinzufuegen"
        Me.SecondButton2.Size = New System.Drawing.Size(35, 26)
        Me.SecondButton2.TabIndex = 12
        Me.HelpToolTip.SetToolTip(Me.SecondButton2, "Maßnahme in Übersicht übernehmen")
        Me.SecondButton2.UseVisualStyleBackColor = True
        Me.SecondButton2.Visible = False
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackgroundPanel.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BackgroundPanel.Location = New System.Drawing.Point(925, 1)
        Me.BackgroundPanel.Name = "gbxAuswahlBaumrubrik"
        Me.BackgroundPanel.Size = New System.Drawing.Size(120, 60)
        Me.BackgroundPanel.TabIndex = 6
        '
        'FirstGroupBox
        '
        Me.FirstGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.FirstGroupBox.Controls.Add(Me.SecondButton2)
        Me.FirstGroupBox.Controls.Add(Me.FirstButton2)
        Me.FirstGroupBox.Controls.Add(Me.ThirdLabel2)
        Me.FirstGroupBox.Controls.Add(Me.SecondListBox)
        Me.FirstGroupBox.Controls.Add(Me.SeventhLabel)
        Me.FirstGroupBox.Controls.Add(Me.EighthLabel)
        Me.FirstGroupBox.Controls.Add(Me.ModuleListBox)
        Me.FirstGroupBox.Controls.Add(Me.ModuleComboBox)
        Me.FirstGroupBox.Controls.Add(Me.SixthButton)
        Me.FirstGroupBox.Controls.Add(Me.FirstLabel2)
        Me.FirstGroupBox.Controls.Add(Me.SecondComboBox)
        Me.FirstGroupBox.Controls.Add(Me.PrimaryListBox)
        Me.FirstGroupBox.Controls.Add(Me.ThirteenthButton)
        Me.FirstGroupBox.Enabled = False
        Me.FirstGroupBox.Location = New System.Drawing.Point(607, 157)
        Me.FirstGroupBox.Name = "gbxBaumrubrik4"
        Me.FirstGroupBox.Size = New System.Drawing.Size(444, 452)
        Me.FirstGroupBox.TabIndex = 19
        Me.FirstGroupBox.TabStop = False
        '
        'ThirdLabel2
        '
        Me.ThirdLabel2.AutoSize = True
        Me.ThirdLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ThirdLabel2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ThirdLabel2.Location = New System.Drawing.Point(20, 172)
        Me.ThirdLabel2.Name = ResourceStrings.LookupString(13644)
        Me.ThirdLabel2.Size = New System.Drawing.Size(129, 15)
        Me.ThirdLabel2.TabIndex = 4
        Me.ThirdLabel2.Text = ResourceStrings.LookupString(182441)
        '
        'SecondListBox
        '
        Me.SecondListBox.FormattingEnabled = True
        Me.SecondListBox.ItemHeight = 15
        Me.SecondListBox.Location = New System.Drawing.Point(20, 372)
        Me.SecondListBox.Name = "lbxMassnahme"
        Me.SecondListBox.Size = New System.Drawing.Size(250, 64)
        Me.SecondListBox.TabIndex = 13
        Me.SecondListBox.Visible = False
        '
        'FirstLabel2
        '
        Me.FirstLabel2.AutoSize = True
        Me.FirstLabel2.BackColor = System.Drawing.Color.Transparent
        Me.FirstLabel2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FirstLabel2.Location = New System.Drawing.Point(20, 331)
        Me.FirstLabel2.Name = "Label9"
        Me.FirstLabel2.Size = New System.Drawing.Size(122, 15)
        Me.FirstLabel2.TabIndex = 9
        Me.FirstLabel2.Text = "Übergeordnete Maßnahme:"
        Me.FirstLabel2.Visible = False
        '
        'PrimaryListBox
        '
        Me.PrimaryListBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrimaryListBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline)
        Me.PrimaryListBox.ForeColor = System.Drawing.Color.MediumBlue
        Me.PrimaryListBox.FormattingEnabled = True
        Me.PrimaryListBox.ItemHeight = 15
        Me.PrimaryListBox.Location = New System.Drawing.Point(20, 215)
        Me.PrimaryListBox.Name = "lblBaumrubrik3"
        Me.PrimaryListBox.Size = New System.Drawing.Size(404, 109)
        Me.PrimaryListBox.TabIndex = 7
        '
        'SecondGroupBox
        '
        Me.SecondGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.SecondGroupBox.Controls.Add(Me.InputTextBox)
        Me.SecondGroupBox.Controls.Add(Me.TwelfthButton)
        Me.SecondGroupBox.Location = New System.Drawing.Point(12, 66)
        Me.SecondGroupBox.Name = "gbxBaumrubrik3"
        Me.SecondGroupBox.Size = New System.Drawing.Size(1039, 51)
        Me.SecondGroupBox.TabIndex = 7
        Me.SecondGroupBox.TabStop = False
        '
        'SecondLabel2
        '
        Me.SecondLabel2.AutoSize = True
        Me.SecondLabel2.BackColor = System.Drawing.Color.Transparent
        Me.SecondLabel2.Location = New System.Drawing.Point(15, 146)
        Me.SecondLabel2.Name = "Label8"
        Me.SecondLabel2.Size = New System.Drawing.Size(84, 15)
        Me.SecondLabel2.TabIndex = 9
        Me.SecondLabel2.Text = "Bearbeitung:"
        '
        'ThirdGroupBox
        '
        Me.ThirdGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThirdGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.ThirdGroupBox.Controls.Add(Me.NinthButton)
        Me.ThirdGroupBox.Controls.Add(Me.EleventhButton)
        Me.ThirdGroupBox.Controls.Add(Me.TenthButton)
        Me.ThirdGroupBox.Location = New System.Drawing.Point(12, 612)
        Me.ThirdGroupBox.Name = "gbxBaumrubirk2"
        Me.ThirdGroupBox.Size = New System.Drawing.Size(356, 47)
        Me.ThirdGroupBox.TabIndex = 16
        Me.ThirdGroupBox.TabStop = False
        Me.ThirdGroupBox.Text = " Baumelementanlage "
        '
        'SecondPictureBox
        '
        Me.SecondPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.SecondPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SecondPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SecondPictureBox.Image = CType(resources.GetObject("pbxleerBaumrubrik2.Image"), System.Drawing.Image)
        Me.SecondPictureBox.Location = New System.Drawing.Point(834, 15)
        Me.SecondPictureBox.Name = "pbxleerBaumrubrik2"
        Me.SecondPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.SecondPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.SecondPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.SecondPictureBox.TabIndex = 92
        Me.SecondPictureBox.TabStop = False
        Me.SecondPictureBox.Visible = False
        '
        'FourthLabel2
        '
        Me.FourthLabel2.AutoSize = True
        Me.FourthLabel2.BackColor = System.Drawing.Color.Transparent
        Me.FourthLabel2.Location = New System.Drawing.Point(610, 145)
        Me.FourthLabel2.Name = "lbl_BB_Kampagne_Info"
        Me.FourthLabel2.Size = New System.Drawing.Size(211, 15)
        Me.FourthLabel2.TabIndex = 18
        Me.FourthLabel2.Text = "Kein Element aus 'SELDELOR SELDARIO Kampagne'"
        '
        'ThirdButton2
        '
        Me.ThirdButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThirdButton2.Location = New System.Drawing.Point(607, 622)
        Me.ThirdButton2.Name = "cmdBaumrubrik2loeschen"
        Me.ThirdButton2.Size = New System.Drawing.Size(175, 32)
        Me.ThirdButton2.TabIndex = 93
        Me.ThirdButton2.Text = "Löschen"
        Me.ThirdButton2.UseVisualStyleBackColor = True
        Me.ThirdButton2.Visible = False
        '
        'frmSigeCL2Moduleditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.SeventhButton
        Me.ClientSize = New System.Drawing.Size(1066, 669)
        Me.Controls.Add(Me.ThirdButton2)
        Me.Controls.Add(Me.FourthLabel2)
        Me.Controls.Add(Me.SecondPictureBox)
        Me.Controls.Add(Me.FirstPictureBox)
        Me.Controls.Add(Me.SecondLabel2)
        Me.Controls.Add(Me.FirstGroupBox)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.SecondGroupBox)
        Me.Controls.Add(Me.FirstButton)
        Me.Controls.Add(Me.SeventhButton)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.BackgroundPanel)
        Me.Controls.Add(Me.FirstLabel)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.FourthLabel)
        Me.Controls.Add(Me.FourteenthButton)
        Me.Controls.Add(Me.FifthLabel)
        Me.Controls.Add(Me.SecondLabel)
        Me.Controls.Add(Me.ThirdLabel)
        Me.Controls.Add(Me.ModuleTree)
        Me.Controls.Add(Me.SixthLabel)
        Me.Controls.Add(Me.ThirdGroupBox)
        Me.Controls.Add(Me.EighthButton)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1082, 2217)
        Me.MinimumSize = New System.Drawing.Size(1082, 619)
        Me.Name = "frmSigeCL2Moduleditor"
        Me.ShowInTaskbar = False
        Me.Text = "Maßnahmenbaustein Editor"
        Me.ItemContextMenu.ResumeLayout(False)
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FirstGroupBox.ResumeLayout(False)
        Me.FirstGroupBox.PerformLayout()
        Me.SecondGroupBox.ResumeLayout(False)
        Me.SecondGroupBox.PerformLayout()
        Me.ThirdGroupBox.ResumeLayout(False)
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
