Partial Public Class frmSigeModuleditor
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist nur mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeModuleditor))
        Me.PrimaryButton = New System.Windows.Forms.Button()
        Me.SecondaryButton = New System.Windows.Forms.Button()
        Me.TertiaryButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.ModuleTree = New System.Windows.Forms.TreeView()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconList = New System.Windows.Forms.ImageList(Me.Components)
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.AuthorLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.RenameButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.ItemListBox = New System.Windows.Forms.ListBox()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.IconList2 = New System.Windows.Forms.ImageList(Me.Components)
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.RunButton = New System.Windows.Forms.Button()
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SourceComboBox = New System.Windows.Forms.ComboBox()
        Me.SourceLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.ItemComboBox = New System.Windows.Forms.ComboBox()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me.Components)
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        Me.SettingsGroup = New System.Windows.Forms.GroupBox()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.ItemListBox2 = New System.Windows.Forms.ListBox()
        Me.StatusLabel2 = New System.Windows.Forms.Label()
        Me.SourceListBox = New System.Windows.Forms.ListBox()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.HintLabel2 = New System.Windows.Forms.Label()
        Me.ListGroup = New System.Windows.Forms.GroupBox()
        Me.ThumbnailPictureBox = New System.Windows.Forms.PictureBox()
        Me.ContextMenu.SuspendLayout()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.ListGroup.SuspendLayout()
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrimaryButton
        '
        Me.PrimaryButton.Location = New System.Drawing.Point(10, 7)
        Me.PrimaryButton.Name = "cmdOK"
        Me.PrimaryButton.Size = New System.Drawing.Size(111, 41)
        Me.PrimaryButton.TabIndex = 0
        Me.PrimaryButton.Text = "besteht"
        Me.HelpTooltip.SetToolTip(Me.PrimaryButton, "Erforderlich")
        Me.PrimaryButton.UseVisualStyleBackColor = True
        '
        'SecondaryButton
        '
        Me.SecondaryButton.Location = New System.Drawing.Point(128, 7)
        Me.SecondaryButton.Name = "cmdErgaenzen"
        Me.SecondaryButton.Size = New System.Drawing.Size(111, 41)
        Me.SecondaryButton.TabIndex = 1
        Me.SecondaryButton.Text = "Bedarf"
        Me.HelpTooltip.SetToolTip(Me.SecondaryButton, "undefiniert")
        Me.SecondaryButton.UseVisualStyleBackColor = True
        '
        'TertiaryButton
        '
        Me.TertiaryButton.Location = New System.Drawing.Point(245, 7)
        Me.TertiaryButton.Name = "cmdRote"
        Me.TertiaryButton.Size = New System.Drawing.Size(111, 41)
        Me.TertiaryButton.TabIndex = 2
        Me.TertiaryButton.Text = "besteht nicht und"
        Me.HelpTooltip.SetToolTip(Me.TertiaryButton, "Erforderlich")
        Me.TertiaryButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(362, 7)
        Me.AddButton.Name = "cmdGelbe"
        Me.AddButton.Size = New System.Drawing.Size(111, 41)
        Me.AddButton.TabIndex = 3
        Me.AddButton.Text = "Gefährdung"
        Me.HelpTooltip.SetToolTip(Me.AddButton, "Erforderlich")
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(478, 7)
        Me.RemoveButton.Name = "cmdGruene"
        Me.RemoveButton.Size = New System.Drawing.Size(111, 41)
        Me.RemoveButton.TabIndex = 4
        Me.RemoveButton.Text = "Ist-Zustand"
        Me.HelpTooltip.SetToolTip(Me.RemoveButton, "Erforderlich")
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'ModuleTree
        '
        Me.ModuleTree.AllowDrop = True
        Me.ModuleTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ModuleTree.ContextMenuStrip = Me.ContextMenu
        Me.ModuleTree.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.ModuleTree.HideSelection = False
        Me.ModuleTree.ImageIndex = 0
        Me.ModuleTree.ImageList = Me.IconList
        Me.ModuleTree.Location = New System.Drawing.Point(12, 163)
        Me.ModuleTree.Name = "lstGefaehrdungen"
        Me.ModuleTree.SelectedImageIndex = 0
        Me.ModuleTree.Size = New System.Drawing.Size(577, 496)
        Me.ModuleTree.TabIndex = 15
        '
        'ContextMenu
        '
        Me.ContextMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.SaveMenuItem, Me.PrintMenuItem, Me.FirstSeparator, Me.EditMenuItem, Me.DeleteMenuItem, Me.SecondSeparator, Me.ExportMenuItem, Me.ImportMenuItem, Me.RefreshMenuItem, Me.ThirdSeparator, Me.HelpMenuItem, Me.FourthSeparator, Me.ExitMenuItem})
        Me.ContextMenu.Name = "ContextMenuStrip1"
        Me.ContextMenu.Size = New System.Drawing.Size(264, 248)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Name = "ErstellenToolStripMenuItem1"
        Me.OpenMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.OpenMenuItem.Text = "Erstellen/Bearbeiten über Dialog"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "ZuweisenToolStripMenuItem"
        Me.SaveMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.SaveMenuItem.Text = "Zuweisen"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "AusblendenToolStripMenuItem1"
        Me.PrintMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.PrintMenuItem.Text = "Titel hinzufügen..."
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator3"
        Me.FirstSeparator.Size = New System.Drawing.Size(260, 6)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "AusschneidenToolStripMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.EditMenuItem.Text = "Ausschneiden"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "KopierenToolStripMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.DeleteMenuItem.Text = "Kopieren"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator1"
        Me.SecondSeparator.Size = New System.Drawing.Size(260, 6)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "EinfügenToolStripMenuItem"
        Me.ExportMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ExportMenuItem.Text = "Einfügen"
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.Name = "EinfügenToolStripMenuItem1"
        Me.ImportMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ImportMenuItem.Text = "Kopieren"
        '
        'RefreshMenuItem
        '
        Me.RefreshMenuItem.Name = "EinfügenToolStripMenuItem2"
        Me.RefreshMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.RefreshMenuItem.Text = "Verschieben"
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "ToolStripSeparator2"
        Me.ThirdSeparator.Size = New System.Drawing.Size(260, 6)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "LöschenToolStripMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.HelpMenuItem.Text = "Löschen"
        '
        'FourthSeparator
        '
        Me.FourthSeparator.Name = "ToolStripSeparator4"
        Me.FourthSeparator.Size = New System.Drawing.Size(260, 6)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ToolStripMenuItem1"
        Me.ExitMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ExitMenuItem.Text = "Ausblenden"
        '
        'IconList
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IconList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 122)
        Me.TitleLabel.Name = "lblFarbeRot"
        Me.TitleLabel.Size = New System.Drawing.Size(162, 14)
        Me.TitleLabel.TabIndex = 8
        Me.TitleLabel.Text = "Materielle Anforderung:"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(97, 145)
        Me.DescriptionLabel.Name = "lblFarbeGruen"
        Me.DescriptionLabel.Size = New System.Drawing.Size(59, 15)
        Me.DescriptionLabel.TabIndex = 10
        Me.DescriptionLabel.Text = "undefiniert"
        '
        'PathLabel
        '
        Me.PathLabel.AutoSize = True
        Me.PathLabel.BackColor = System.Drawing.Color.Transparent
        Me.PathLabel.Location = New System.Drawing.Point(180, 145)
        Me.PathLabel.Name = "lblFarbeGelb"
        Me.PathLabel.Size = New System.Drawing.Size(22, 15)
        Me.PathLabel.TabIndex = 11
        Me.PathLabel.Text = "und"
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Location = New System.Drawing.Point(223, 145)
        Me.VersionLabel.Name = "lblBGBeurteilt"
        Me.VersionLabel.Size = New System.Drawing.Size(72, 15)
        Me.VersionLabel.TabIndex = 12
        Me.VersionLabel.Text = "nicht beurteilt"
        '
        'AuthorLabel
        '
        Me.AuthorLabel.AutoSize = True
        Me.AuthorLabel.BackColor = System.Drawing.Color.Transparent
        Me.AuthorLabel.Location = New System.Drawing.Point(314, 145)
        Me.AuthorLabel.Name = "lblBGNichtBeurteilt"
        Me.AuthorLabel.Size = New System.Drawing.Size(22, 15)
        Me.AuthorLabel.TabIndex = 13
        Me.AuthorLabel.Text = "und"
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(356, 145)
        Me.StatusLabel.Name = "lblsgh"
        Me.StatusLabel.Size = New System.Drawing.Size(70, 15)
        Me.StatusLabel.TabIndex = 14
        Me.StatusLabel.Text = "gefährdend"
        '
        'HintLabel
        '
        Me.HintLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HintLabel.Location = New System.Drawing.Point(285, 45)
        Me.HintLabel.Name = "lblWirksamkeit"
        Me.HintLabel.Size = New System.Drawing.Size(144, 60)
        Me.HintLabel.TabIndex = 5
        Me.HintLabel.Text = "Maßnahmenwirksamkeit:"
        '
        'ImportButton
        '
        Me.ImportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ImportButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ImportButton.Location = New System.Drawing.Point(880, 684)
        Me.ImportButton.Name = "cmdBescheinigung"
        Me.ImportButton.Size = New System.Drawing.Size(175, 32)
        Me.ImportButton.TabIndex = 20
        Me.ImportButton.Text = "Schließen"
        Me.HelpTooltip.SetToolTip(Me.ImportButton, "Bescheinigung erstellen und ausdrucken")
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EditButton.Location = New System.Drawing.Point(434, 660)
        Me.EditButton.Name = "cmdProtokoll"
        Me.EditButton.Size = New System.Drawing.Size(155, 25)
        Me.EditButton.TabIndex = 17
        Me.EditButton.Text = "Protokollmodus"
        Me.HelpTooltip.SetToolTip(Me.EditButton, "Ausblenden")
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.BackColor = System.Drawing.SystemColors.Control
        Me.DeleteButton.Location = New System.Drawing.Point(237, 14)
        Me.DeleteButton.Name = "cmdSchliessen"
        Me.DeleteButton.Size = New System.Drawing.Size(111, 41)
        Me.DeleteButton.TabIndex = 2
        Me.DeleteButton.Text = "speichern und schliessen"
        Me.HelpTooltip.SetToolTip(Me.DeleteButton, "Sie verlassen die Ansicht. Die Änderungen werden gespeichert")
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'RenameButton
        '
        Me.RenameButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RenameButton.BackColor = System.Drawing.SystemColors.Control
        Me.RenameButton.Location = New System.Drawing.Point(120, 14)
        Me.RenameButton.Name = "cmdTraeger"
        Me.RenameButton.Size = New System.Drawing.Size(111, 41)
        Me.RenameButton.TabIndex = 1
        Me.RenameButton.Text = "restore zu letzte Speicherung"
        Me.HelpTooltip.SetToolTip(Me.RenameButton, "Zurücksetzen auf die letzte Speicherung")
        Me.RenameButton.UseVisualStyleBackColor = True
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.BackColor = System.Drawing.SystemColors.Control
        Me.RefreshButton.Location = New System.Drawing.Point(3, 14)
        Me.RefreshButton.Name = "cmdMassnahmengruppe"
        Me.RefreshButton.Size = New System.Drawing.Size(111, 41)
        Me.RefreshButton.TabIndex = 0
        Me.RefreshButton.Text = "Abbruch"
        Me.HelpTooltip.SetToolTip(Me.RefreshButton, "Abbruch. Änderungen werden verworfen")
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TypeComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.TypeComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(16, 34)
        Me.TypeComboBox.Name = "cmdAnfordergruppe"
        Me.TypeComboBox.Size = New System.Drawing.Size(378, 23)
        Me.TypeComboBox.TabIndex = 1
        Me.HelpTooltip.SetToolTip(Me.TypeComboBox, "Maßnahmengruppe wählen")
        '
        'ItemListBox
        '
        Me.ItemListBox.AllowDrop = True
        Me.ItemListBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ItemListBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ItemListBox.FormattingEnabled = True
        Me.ItemListBox.ItemHeight = 14
        Me.ItemListBox.Location = New System.Drawing.Point(16, 59)
        Me.ItemListBox.Name = "lstFilterbegriffe"
        Me.ItemListBox.Size = New System.Drawing.Size(413, 74)
        Me.ItemListBox.Sorted = True
        Me.ItemListBox.TabIndex = 3
        Me.HelpTooltip.SetToolTip(Me.ItemListBox, "Filterbegriff wählen und mit * ausschliessen")
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ExportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportButton.ImageIndex = 0
        Me.ExportButton.ImageList = Me.IconList2
        Me.ExportButton.Location = New System.Drawing.Point(395, 33)
        Me.ExportButton.Name = "cmdDruckenXXX"
        Me.ExportButton.Size = New System.Drawing.Size(35, 25)
        Me.ExportButton.TabIndex = 2
        Me.HelpTooltip.SetToolTip(Me.ExportButton, "Bestehende Filterbegriff zuweisen")
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'IconList2
        '
        Me.IconList2.ImageStream = CType(resources.GetObject("imgImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconList2.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList2.Images.SetKeyName(0, "arrow_left.png")
        Me.IconList2.Images.SetKeyName(1, "filtersuchen.bmp")
        Me.IconList2.Images.SetKeyName(2, "filter.bmp")
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPictureBox.Location = New System.Drawing.Point(734, 7)
        Me.PreviewPictureBox.Name = "imgSprechblase"
        Me.PreviewPictureBox.Size = New System.Drawing.Size(73, 36)
        Me.PreviewPictureBox.TabIndex = 0
        Me.PreviewPictureBox.TabStop = False
        Me.PreviewPictureBox.Visible = False
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseButton.Location = New System.Drawing.Point(926, 18)
        Me.BrowseButton.Name = "cmdHinzufuegen2"
        Me.BrowseButton.Size = New System.Drawing.Size(104, 24)
        Me.BrowseButton.TabIndex = 1
        Me.BrowseButton.Text = "Hinzufügen"
        Me.HelpTooltip.SetToolTip(Me.BrowseButton, "Suchwort in die Datenbank eintragen")
        Me.BrowseButton.UseVisualStyleBackColor = True
        Me.BrowseButton.Visible = False
        '
        'NameTextBox
        '
        Me.NameTextBox.AcceptsReturn = True
        Me.NameTextBox.AcceptsTab = True
        Me.NameTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameTextBox.Location = New System.Drawing.Point(14, 20)
        Me.NameTextBox.Name = "txtSuchwort"
        Me.NameTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NameTextBox.Size = New System.Drawing.Size(905, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ErrorLabel.Location = New System.Drawing.Point(6, 17)
        Me.ErrorLabel.Name = "Label3"
        Me.ErrorLabel.Size = New System.Drawing.Size(92, 15)
        Me.ErrorLabel.TabIndex = 0
        Me.ErrorLabel.Text = "Beurteilungsstatus:"
        '
        'RunButton
        '
        Me.RunButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.RunButton.BackColor = System.Drawing.SystemColors.Control
        Me.RunButton.ImageIndex = 0
        Me.RunButton.ImageList = Me.IconList2
        Me.RunButton.Location = New System.Drawing.Point(241, 34)
        Me.RunButton.Name = "btnSuchwort"
        Me.RunButton.Size = New System.Drawing.Size(35, 25)
        Me.RunButton.TabIndex = 3
        Me.HelpTooltip.SetToolTip(Me.RunButton, "Bestehende Suchworte")
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'CategoryComboBox
        '
        Me.CategoryComboBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CategoryComboBox.Location = New System.Drawing.Point(16, 35)
        Me.CategoryComboBox.Name = "cboSuchFilterbegriff"
        Me.CategoryComboBox.Size = New System.Drawing.Size(224, 23)
        Me.CategoryComboBox.TabIndex = 2
        Me.HelpTooltip.SetToolTip(Me.CategoryComboBox, "Suchkriterium auswählen und anzeigen")
        '
        'CategoryLabel
        '
        Me.CategoryLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CategoryLabel.AutoSize = True
        Me.CategoryLabel.BackColor = System.Drawing.Color.Transparent
        Me.CategoryLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryLabel.Location = New System.Drawing.Point(205, 18)
        Me.CategoryLabel.Name = "Label2"
        Me.CategoryLabel.Size = New System.Drawing.Size(54, 13)
        Me.CategoryLabel.TabIndex = 1
        Me.CategoryLabel.Text = "Filtergruppe"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.ImageIndex = 0
        Me.CloseButton.ImageList = Me.IconList2
        Me.CloseButton.Location = New System.Drawing.Point(241, 165)
        Me.CloseButton.Name = "btnSuchFilterbegriff"
        Me.CloseButton.Size = New System.Drawing.Size(35, 25)
        Me.CloseButton.TabIndex = 10
        Me.HelpTooltip.SetToolTip(Me.CloseButton, "Suchbegriffe")
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'SourceComboBox
        '
        Me.SourceComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.SourceComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.SourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceComboBox.FormattingEnabled = True
        Me.SourceComboBox.Location = New System.Drawing.Point(21, 169)
        Me.SourceComboBox.Name = "cboSuchGefaehrdung"
        Me.SourceComboBox.Size = New System.Drawing.Size(159, 23)
        Me.SourceComboBox.TabIndex = 9
        Me.HelpTooltip.SetToolTip(Me.SourceComboBox, "Weitere Begriffe zuweisen")
        Me.SourceComboBox.Visible = False
        '
        'SourceLabel
        '
        Me.SourceLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SourceLabel.AutoSize = True
        Me.SourceLabel.BackColor = System.Drawing.Color.Transparent
        Me.SourceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SourceLabel.Location = New System.Drawing.Point(138, 149)
        Me.SourceLabel.Name = "Label4"
        Me.SourceLabel.Size = New System.Drawing.Size(66, 13)
        Me.SourceLabel.TabIndex = 7
        Me.SourceLabel.Text = "Filterbegriffe"
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.NoteLabel.Location = New System.Drawing.Point(6, 279)
        Me.NoteLabel.Name = "lblAnpassen"
        Me.NoteLabel.Size = New System.Drawing.Size(266, 15)
        Me.NoteLabel.TabIndex = 12
        Me.NoteLabel.Text = "Filterbegriffe rechter Hand zuordnen"
        '
        'ItemComboBox
        '
        Me.ItemComboBox.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ItemComboBox.DisplayMember = "Anzeigename"
        Me.ItemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemComboBox.FormattingEnabled = True
        Me.ItemComboBox.Location = New System.Drawing.Point(16, 296)
        Me.ItemComboBox.Name = "cmdSuchAnfordergruppe"
        Me.ItemComboBox.Size = New System.Drawing.Size(413, 23)
        Me.ItemComboBox.TabIndex = 13
        Me.HelpTooltip.SetToolTip(Me.ItemComboBox, "Anzeigename")
        Me.ItemComboBox.ValueMember = "Anzeigename"
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(639, 7)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(87, 35)
        Me.ActionButton.TabIndex = 5
        Me.ActionButton.Text = ""
        Me.ActionButton.UseVisualStyleBackColor = True
        Me.ActionButton.Visible = False
        '
        'FileDialog
        '
        Me.FileDialog.FileName = "OpenFileDialog1"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(874, 15)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.LogoPictureBox.TabIndex = 81
        Me.LogoPictureBox.TabStop = False
        Me.HelpTooltip.SetToolTip(Me.LogoPictureBox, "Drucken")
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.ImageIndex = 0
        Me.ApplyButton.Location = New System.Drawing.Point(15, 165)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(226, 26)
        Me.ApplyButton.TabIndex = 8
        Me.ApplyButton.Text = ""
        Me.ApplyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.HelpTooltip.SetToolTip(Me.ApplyButton, "")
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'PreviewPanel
        '
        Me.PreviewPanel.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPanel.Location = New System.Drawing.Point(930, 4)
        Me.PreviewPanel.Name = "PreviewPanel"
        Me.PreviewPanel.Size = New System.Drawing.Size(124, 64)
        Me.PreviewPanel.TabIndex = 6
        '
        'SettingsGroup
        '
        Me.SettingsGroup.BackColor = System.Drawing.Color.Transparent
        Me.SettingsGroup.Controls.Add(Me.ErrorLabel)
        Me.SettingsGroup.Controls.Add(Me.ItemListBox)
        Me.SettingsGroup.Controls.Add(Me.TypeComboBox)
        Me.SettingsGroup.Controls.Add(Me.ExportButton)
        Me.SettingsGroup.Enabled = False
        Me.SettingsGroup.Location = New System.Drawing.Point(611, 156)
        Me.SettingsGroup.Name = "fraSuchgruppe"
        Me.SettingsGroup.Size = New System.Drawing.Size(447, 163)
        Me.SettingsGroup.TabIndex = 18
        Me.SettingsGroup.TabStop = False
        Me.SettingsGroup.Text = "Suchfilter"
        '
        'FilterGroup
        '
        Me.FilterGroup.BackColor = System.Drawing.Color.Transparent
        Me.FilterGroup.Controls.Add(Me.ApplyButton)
        Me.FilterGroup.Controls.Add(Me.ItemListBox2)
        Me.FilterGroup.Controls.Add(Me.SourceLabel)
        Me.FilterGroup.Controls.Add(Me.CloseButton)
        Me.FilterGroup.Controls.Add(Me.SourceComboBox)
        Me.FilterGroup.Controls.Add(Me.StatusLabel2)
        Me.FilterGroup.Controls.Add(Me.SourceListBox)
        Me.FilterGroup.Controls.Add(Me.TitleLabel2)
        Me.FilterGroup.Controls.Add(Me.NoteLabel)
        Me.FilterGroup.Controls.Add(Me.HintLabel)
        Me.FilterGroup.Controls.Add(Me.CategoryLabel)
        Me.FilterGroup.Controls.Add(Me.CategoryComboBox)
        Me.FilterGroup.Controls.Add(Me.RunButton)
        Me.FilterGroup.Controls.Add(Me.ItemComboBox)
        Me.FilterGroup.Enabled = False
        Me.FilterGroup.Location = New System.Drawing.Point(611, 328)
        Me.FilterGroup.Name = "fraFilterbegriff"
        Me.FilterGroup.Size = New System.Drawing.Size(447, 331)
        Me.FilterGroup.TabIndex = 19
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = "Filterbegriff"
        '
        'ItemListBox2
        '
        Me.ItemListBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ItemListBox2.FormattingEnabled = True
        Me.ItemListBox2.ItemHeight = 15
        Me.ItemListBox2.Location = New System.Drawing.Point(16, 191)
        Me.ItemListBox2.Name = "lstGefaehrdung_FiltergruppeVorhanden"
        Me.ItemListBox2.Size = New System.Drawing.Size(259, 64)
        Me.ItemListBox2.TabIndex = 11
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.StatusLabel2.AutoSize = True
        Me.StatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.StatusLabel2.Location = New System.Drawing.Point(6, 149)
        Me.StatusLabel2.Name = "lblBeurteilungsstatus"
        Me.StatusLabel2.Size = New System.Drawing.Size(122, 15)
        Me.StatusLabel2.TabIndex = 6
        Me.StatusLabel2.Text = "Filterbegriff zuweisen:"
        '
        'SourceListBox
        '
        Me.SourceListBox.FormattingEnabled = True
        Me.SourceListBox.ItemHeight = 15
        Me.SourceListBox.Location = New System.Drawing.Point(16, 60)
        Me.SourceListBox.Name = "lstGefaehrdung_FiltergruppeNichtVorhanden"
        Me.SourceListBox.Size = New System.Drawing.Size(259, 64)
        Me.SourceListBox.TabIndex = 4
        '
        'TitleLabel2
        '
        Me.TitleLabel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.TitleLabel2.Location = New System.Drawing.Point(6, 18)
        Me.TitleLabel2.Name = "lblGefaehrdungsfilterbegriffe"
        Me.TitleLabel2.Size = New System.Drawing.Size(59, 15)
        Me.TitleLabel2.TabIndex = 0
        Me.TitleLabel2.Text = "Zugewiesen"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroup.Controls.Add(Me.NameTextBox)
        Me.OptionsGroup.Controls.Add(Me.BrowseButton)
        Me.OptionsGroup.Location = New System.Drawing.Point(10, 64)
        Me.OptionsGroup.Name = "fraSprechblase"
        Me.OptionsGroup.Size = New System.Drawing.Size(1046, 55)
        Me.OptionsGroup.TabIndex = 7
        Me.OptionsGroup.TabStop = False
        '
        'HintLabel2
        '
        Me.HintLabel2.AutoSize = True
        Me.HintLabel2.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel2.Location = New System.Drawing.Point(10, 145)
        Me.HintLabel2.Name = "lblSprechblase"
        Me.HintLabel2.Size = New System.Drawing.Size(84, 15)
        Me.HintLabel2.TabIndex = 9
        Me.HintLabel2.Text = "Materielle Aktion"
        '
        'ListGroup
        '
        Me.ListGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListGroup.BackColor = System.Drawing.Color.Transparent
        Me.ListGroup.Controls.Add(Me.DeleteButton)
        Me.ListGroup.Controls.Add(Me.RefreshButton)
        Me.ListGroup.Controls.Add(Me.RenameButton)
        Me.ListGroup.Location = New System.Drawing.Point(12, 660)
        Me.ListGroup.Name = "fraMaterielleAnforderungen"
        Me.ListGroup.Size = New System.Drawing.Size(356, 60)
        Me.ListGroup.TabIndex = 16
        Me.ListGroup.TabStop = False
        Me.ListGroup.Text = "Modulbearbeitung:"
        '
        'ThumbnailPictureBox
        '
        Me.ThumbnailPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThumbnailPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.ThumbnailPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ThumbnailPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ThumbnailPictureBox.Image = CType(resources.GetObject("pbImportieren.Image"), System.Drawing.Image)
        Me.ThumbnailPictureBox.Location = New System.Drawing.Point(834, 15)
        Me.ThumbnailPictureBox.Name = "pbImportieren"
        Me.ThumbnailPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.ThumbnailPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.ThumbnailPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ThumbnailPictureBox.TabIndex = 92
        Me.ThumbnailPictureBox.TabStop = False
        Me.ThumbnailPictureBox.Visible = False
        '
        'frmSigeModuleditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ImportButton
        Me.ClientSize = New System.Drawing.Size(1066, 725)
        Me.Controls.Add(Me.ThumbnailPictureBox)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.HintLabel2)
        Me.Controls.Add(Me.SettingsGroup)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.FilterGroup)
        Me.Controls.Add(Me.PrimaryButton)
        Me.Controls.Add(Me.ImportButton)
        Me.Controls.Add(Me.SecondaryButton)
        Me.Controls.Add(Me.PreviewPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TertiaryButton)
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.AuthorLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.PathLabel)
        Me.Controls.Add(Me.ModuleTree)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ListGroup)
        Me.Controls.Add(Me.EditButton)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(1082, 1146)
        Me.MinimumSize = New System.Drawing.Size(1082, 762)
        Me.Name = "frmSigeModuleditor"
        Me.ShowInTaskbar = False
        Me.Text = "Gefährdunsbeurteilung"
        Me.ContextMenu.ResumeLayout(False)
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsGroup.ResumeLayout(False)
        Me.SettingsGroup.PerformLayout()
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ListGroup.ResumeLayout(False)
        CType(Me.ThumbnailPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
