Partial Class frmUeber
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUeber))
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ListFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.TopFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.DetailsButton = New System.Windows.Forms.Button()
        Me.ExtraButton = New System.Windows.Forms.Button()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.PagesGrid = New System.Windows.Forms.DataGridView()
        Me.ButtonFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.SidePanel = New System.Windows.Forms.Panel()
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox()
        Me.pbHi = New System.Windows.Forms.PictureBox()
        Me.StatusComboBox = New System.Windows.Forms.ComboBox()
        Me.SecondaryComboBox = New System.Windows.Forms.ComboBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CopyrightLabel = New System.Windows.Forms.Label()
        Me.RowInfoLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FileSaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.AutoUpdateTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me._components)
        Me.spe = New C1.Win.C1SpellChecker.C1SpellChecker(Me._components)
        Me.MainLayout.SuspendLayout()
        Me.ListFlowPanel.SuspendLayout()
        Me.TopFlowPanel.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.PagesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonFlowPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SidePanel.SuspendLayout()
        CType(Me.pbHi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemContextMenu.SuspendLayout()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.BackColor = System.Drawing.Color.Transparent
        Me.MainLayout.ColumnCount = 2
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 187.0!))
        Me.MainLayout.Controls.Add(Me.ListFlowPanel, 1, 3)
        Me.MainLayout.Controls.Add(Me.TopFlowPanel, 1, 2)
        Me.MainLayout.Controls.Add(Me.HeaderPanel, 0, 1)
        Me.MainLayout.Controls.Add(Me.ButtonFlowPanel, 1, 1)
        Me.MainLayout.Controls.Add(Me.FooterPanel, 1, 0)
        Me.MainLayout.Controls.Add(Me.SidePanel, 0, 0)
        Me.MainLayout.Controls.Add(Me.Label5, 0, 4)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.MainLayout.Name = "tlpf"
        Me.MainLayout.Padding = New System.Windows.Forms.Padding(7, 0, 7, 6)
        Me.MainLayout.RowCount = 5
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 93.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.61251!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 52.17351!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.21398!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.MainLayout.Size = New System.Drawing.Size(926, 541)
        Me.MainLayout.TabIndex = 0
        '
        'ListFlowPanel
        '
        Me.ListFlowPanel.Controls.Add(Me.HelpButton)
        Me.ListFlowPanel.Controls.Add(Me.SaveButton)
        Me.ListFlowPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListFlowPanel.FlowDirection = System.Windows.Forms.FlowDirection.BottomUp
        Me.ListFlowPanel.Location = New System.Drawing.Point(732, 432)
        Me.ListFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ListFlowPanel.Name = "flp"
        Me.ListFlowPanel.Size = New System.Drawing.Size(187, 86)
        Me.ListFlowPanel.TabIndex = 5
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.HelpButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpButton.FlatAppearance.BorderSize = 0
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpButton.Location = New System.Drawing.Point(6, 54)
        Me.HelpButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.HelpButton.Name = "btApp"
        Me.HelpButton.Size = New System.Drawing.Size(175, 32)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Tag = "Cancel"
        Me.HelpButton.Text = "Aktualisieren"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.HelpButton, "Wegweiser neu laden")
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SaveButton.FlatAppearance.BorderSize = 0
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveButton.Location = New System.Drawing.Point(6, 20)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.SaveButton.Name = "btPa"
        Me.SaveButton.Size = New System.Drawing.Size(175, 32)
        Me.SaveButton.TabIndex = 0
        Me.SaveButton.Tag = "System"
        Me.SaveButton.Text = "Übergeordneten wählen"
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.SaveButton, "Gehe auf übergeordnet Element")
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'TopFlowPanel
        '
        Me.TopFlowPanel.Controls.Add(Me.ExitButton)
        Me.TopFlowPanel.Controls.Add(Me.CopyButton)
        Me.TopFlowPanel.Controls.Add(Me.BackButton)
        Me.TopFlowPanel.Controls.Add(Me.PrintButton)
        Me.TopFlowPanel.Controls.Add(Me.DetailsButton)
        Me.TopFlowPanel.Controls.Add(Me.ExtraButton)
        Me.TopFlowPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopFlowPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.TopFlowPanel.Location = New System.Drawing.Point(732, 210)
        Me.TopFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.TopFlowPanel.Name = "flg"
        Me.TopFlowPanel.Size = New System.Drawing.Size(187, 222)
        Me.TopFlowPanel.TabIndex = 4
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ExitButton.FlatAppearance.BorderSize = 0
        Me.ExitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExitButton.Location = New System.Drawing.Point(6, 2)
        Me.ExitButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.ExitButton.Name = "btEr"
        Me.ExitButton.Size = New System.Drawing.Size(175, 32)
        Me.ExitButton.TabIndex = 0
        Me.ExitButton.Tag = "UpDown"
        Me.ExitButton.Text = "erstes Element"
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExitButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.ExitButton, "zum obersten Element")
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.BackColor = System.Drawing.SystemColors.Control
        Me.CopyButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CopyButton.Enabled = False
        Me.CopyButton.FlatAppearance.BorderSize = 0
        Me.CopyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CopyButton.Location = New System.Drawing.Point(6, 36)
        Me.CopyButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.CopyButton.Name = "btNa"
        Me.CopyButton.Size = New System.Drawing.Size(175, 32)
        Me.CopyButton.TabIndex = 1
        Me.CopyButton.Tag = "Down"
        Me.CopyButton.Text = "vorheriges Element"
        Me.CopyButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CopyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.CopyButton, "zum vorherigen Element")
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'BackButton
        '
        Me.BackButton.BackColor = System.Drawing.SystemColors.Control
        Me.BackButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BackButton.Location = New System.Drawing.Point(6, 70)
        Me.BackButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.BackButton.Name = "btMi"
        Me.BackButton.Size = New System.Drawing.Size(175, 32)
        Me.BackButton.TabIndex = 2
        Me.BackButton.Tag = ""
        Me.BackButton.Text = "vorheriger Wegweiser"
        Me.BackButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.BackButton, "zum vorherigen Wegweiser")
        Me.BackButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PrintButton.FlatAppearance.BorderSize = 0
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.Location = New System.Drawing.Point(6, 104)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.PrintButton.Name = "btEigen"
        Me.PrintButton.Size = New System.Drawing.Size(175, 32)
        Me.PrintButton.TabIndex = 3
        Me.PrintButton.Tag = "arctsgen"
        Me.PrintButton.Text = "Eigenschaften"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.PrintButton, "zur Eigenschaften des Wegweisers")
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'DetailsButton
        '
        Me.DetailsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DetailsButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.DetailsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DetailsButton.Location = New System.Drawing.Point(6, 138)
        Me.DetailsButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.DetailsButton.Name = "btGru"
        Me.DetailsButton.Size = New System.Drawing.Size(175, 32)
        Me.DetailsButton.TabIndex = 4
        Me.DetailsButton.Text = "Hilfe"
        Me.DetailsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DetailsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.DetailsButton, "Hilfe zu diesem Thema anzeigen")
        Me.DetailsButton.UseVisualStyleBackColor = True
        '
        'btUp
        '
        Me.ExtraButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExtraButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ExtraButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExtraButton.Location = New System.Drawing.Point(6, 172)
        Me.ExtraButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.ExtraButton.Name = "btUp"
        Me.ExtraButton.Size = New System.Drawing.Size(175, 32)
        Me.ExtraButton.TabIndex = 5
        Me.ExtraButton.Text = "Wo bin ich?"
        Me.ExtraButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExtraButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.ExtraButton, "zeige, wo du gerade bist")
        Me.ExtraButton.UseVisualStyleBackColor = True
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.PagesGrid)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(7, 93)
        Me.HeaderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderPanel.Name = "plGv"
        Me.HeaderPanel.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.MainLayout.SetRowSpan(Me.HeaderPanel, 3)
        Me.HeaderPanel.Size = New System.Drawing.Size(725, 425)
        Me.HeaderPanel.TabIndex = 2
        '
        'PagesGrid
        '
        Me.PagesGrid.AllowUserToAddRows = False
        Me.PagesGrid.AllowUserToDeleteRows = False
        Me.PagesGrid.AllowUserToResizeRows = False
        Me.PagesGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.PagesGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.PagesGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PagesGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.PagesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PagesGrid.DefaultCellStyle = DataGridViewCellStyle9
        Me.PagesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PagesGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.PagesGrid.EnableHeadersVisualStyles = False
        Me.PagesGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.PagesGrid.Location = New System.Drawing.Point(0, 3)
        Me.PagesGrid.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.PagesGrid.Name = "dgt"
        Me.PagesGrid.RowHeadersVisible = False
        Me.PagesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PagesGrid.Size = New System.Drawing.Size(725, 422)
        Me.PagesGrid.TabIndex = 0
        Me.PagesGrid.Tag = "Tabelle"
        '
        'ButtonFlowPanel
        '
        Me.ButtonFlowPanel.Controls.Add(Me.GroupBox1)
        Me.ButtonFlowPanel.Controls.Add(Me.ApplyButton)
        Me.ButtonFlowPanel.Controls.Add(Me.OkButton)
        Me.ButtonFlowPanel.Controls.Add(Me.CancelButton)
        Me.ButtonFlowPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonFlowPanel.Location = New System.Drawing.Point(732, 93)
        Me.ButtonFlowPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonFlowPanel.Name = "FlowLayoutPanel1"
        Me.ButtonFlowPanel.Size = New System.Drawing.Size(187, 117)
        Me.ButtonFlowPanel.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(8, 0, 3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(171, 65)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(14, 39)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(111, 19)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "RadioButton2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(14, 14)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(111, 19)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ApplyButton
        '
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ApplyButton.FlatAppearance.BorderSize = 0
        Me.ApplyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ApplyButton.Location = New System.Drawing.Point(6, 70)
        Me.ApplyButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.ApplyButton.Name = "btBe"
        Me.ApplyButton.Size = New System.Drawing.Size(175, 32)
        Me.ApplyButton.TabIndex = 0
        Me.ApplyButton.Tag = "oFktBearb"
        Me.ApplyButton.Text = "Funktionen"
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ApplyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.ApplyButton, "Wegweiser bearbeiten")
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.OkButton.FlatAppearance.BorderSize = 0
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.Location = New System.Drawing.Point(6, 104)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.OkButton.Name = "btRe"
        Me.OkButton.Size = New System.Drawing.Size(175, 32)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Tag = "FKT_Hilfe"
        Me.OkButton.Text = "Rechte"
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.OkButton, "Zugriffsrechte auf Wegweiser festlegen")
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CancelButton.FlatAppearance.BorderSize = 0
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.Location = New System.Drawing.Point(6, 138)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(6, 2, 0, 0)
        Me.CancelButton.Name = "btAs"
        Me.CancelButton.Size = New System.Drawing.Size(175, 32)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Tag = "nn"
        Me.CancelButton.Text = "abstimmen"
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HintToolTip.SetToolTip(Me.CancelButton, "der Einrichtung mitteilen")
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'FooterPanel
        '
        Me.FooterPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterPanel.BackColor = System.Drawing.Color.Transparent
        Me.FooterPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.FooterPanel.Location = New System.Drawing.Point(742, 0)
        Me.FooterPanel.Margin = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.FooterPanel.Name = "Pana"
        Me.FooterPanel.Size = New System.Drawing.Size(175, 75)
        Me.FooterPanel.TabIndex = 1
        '
        'SidePanel
        '
        Me.SidePanel.Controls.Add(Me.SelectionComboBox)
        Me.SidePanel.Controls.Add(Me.pbHi)
        Me.SidePanel.Controls.Add(Me.StatusComboBox)
        Me.SidePanel.Controls.Add(Me.SecondaryComboBox)
        Me.SidePanel.Controls.Add(Me.StatusLabel)
        Me.SidePanel.Controls.Add(Me.TitleLabel)
        Me.SidePanel.Controls.Add(Me.CopyrightLabel)
        Me.SidePanel.Controls.Add(Me.RowInfoLabel)
        Me.SidePanel.Controls.Add(Me.DescriptionLabel)
        Me.SidePanel.Controls.Add(Me.VersionLabel)
        Me.SidePanel.Controls.Add(Me.NextButton)
        Me.SidePanel.Controls.Add(Me.SearchTextBox)
        Me.SidePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SidePanel.Location = New System.Drawing.Point(7, 6)
        Me.SidePanel.Margin = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.SidePanel.Name = "flp0"
        Me.SidePanel.Size = New System.Drawing.Size(725, 87)
        Me.SidePanel.TabIndex = 0
        '
        'SelectionComboBox
        '
        Me.SelectionComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectionComboBox.FormattingEnabled = True
        Me.SelectionComboBox.Location = New System.Drawing.Point(550, 64)
        Me.SelectionComboBox.Name = "cbsu"
        Me.SelectionComboBox.Size = New System.Drawing.Size(173, 23)
        Me.SelectionComboBox.TabIndex = 8
        Me.SelectionComboBox.TabStop = False
        '
        'pbHi
        '
        Me.pbHi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHi.BackColor = System.Drawing.Color.Transparent
        Me.pbHi.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHi.Image = CType(resources.GetObject("pbHi.Image"), System.Drawing.Image)
        Me.pbHi.Location = New System.Drawing.Point(692, 21)
        Me.pbHi.Name = "pbHi"
        Me.pbHi.Size = New System.Drawing.Size(33, 24)
        Me.pbHi.TabIndex = 80
        Me.pbHi.TabStop = False
        Me.HintToolTip.SetToolTip(Me.pbHi, "Wie lese ich?")
        '
        'cbtyp
        '
        Me.StatusComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusComboBox.FormattingEnabled = True
        Me.StatusComboBox.Location = New System.Drawing.Point(134, 64)
        Me.StatusComboBox.Name = "cbtyp"
        Me.StatusComboBox.Size = New System.Drawing.Size(124, 23)
        Me.StatusComboBox.TabIndex = 6
        Me.StatusComboBox.TabStop = False
        '
        'cbpr
        '
        Me.SecondaryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondaryComboBox.FormattingEnabled = True
        Me.SecondaryComboBox.Location = New System.Drawing.Point(134, 64)
        Me.SecondaryComboBox.Name = "cbpr"
        Me.SecondaryComboBox.Size = New System.Drawing.Size(124, 23)
        Me.SecondaryComboBox.TabIndex = 6
        Me.SecondaryComboBox.TabStop = False
        '
        'lbt
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(3, 69)
        Me.StatusLabel.Name = "lbt"
        Me.StatusLabel.Size = New System.Drawing.Size(128, 15)
        Me.StatusLabel.TabIndex = 5
        Me.StatusLabel.Text = "Übergeordneter Ast"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(370, 69)
        Me.TitleLabel.Name = "lbti"
        Me.TitleLabel.Size = New System.Drawing.Size(177, 15)
        Me.TitleLabel.TabIndex = 7
        Me.TitleLabel.Text = "vorhergehender Wegweiser"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyrightLabel.BackColor = System.Drawing.Color.Transparent
        Me.CopyrightLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CopyrightLabel.Location = New System.Drawing.Point(3, 5)
        Me.CopyrightLabel.Name = "lbka"
        Me.CopyrightLabel.Padding = New System.Windows.Forms.Padding(3)
        Me.CopyrightLabel.Size = New System.Drawing.Size(68, 24)
        Me.CopyrightLabel.TabIndex = 0
        Me.CopyrightLabel.Text = "lbka"
        '
        'lbka2
        '
        Me.RowInfoLabel.AutoSize = True
        Me.RowInfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.RowInfoLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.RowInfoLabel.ForeColor = System.Drawing.Color.Tomato
        Me.RowInfoLabel.Location = New System.Drawing.Point(7, 68)
        Me.RowInfoLabel.Name = "lbka2"
        Me.RowInfoLabel.Size = New System.Drawing.Size(163, 16)
        Me.RowInfoLabel.TabIndex = 93
        Me.RowInfoLabel.Text = "Charakter muss geändert werden!"
        Me.RowInfoLabel.Visible = False
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 20)
        Me.DescriptionLabel.Name = "lbname"
        Me.DescriptionLabel.Size = New System.Drawing.Size(55, 16)
        Me.DescriptionLabel.TabIndex = 1
        Me.DescriptionLabel.Text = "lbname"
        Me.DescriptionLabel.Visible = False
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.VersionLabel.Location = New System.Drawing.Point(435, 11)
        Me.VersionLabel.Name = "lblza"
        Me.VersionLabel.Size = New System.Drawing.Size(33, 14)
        Me.VersionLabel.TabIndex = 2
        Me.VersionLabel.Text = "lblzaw"
        Me.VersionLabel.Visible = False
        '
        'NextButton
        '
        Me.NextButton.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.NextButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NextButton.Location = New System.Drawing.Point(288, 64)
        Me.NextButton.Name = "Button15"
        Me.NextButton.Size = New System.Drawing.Size(22, 24)
        Me.NextButton.TabIndex = 4
        Me.NextButton.TabStop = False
        Me.NextButton.Text = ".."
        Me.NextButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NextButton.UseVisualStyleBackColor = True
        Me.NextButton.Visible = False
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.SearchTextBox.Location = New System.Drawing.Point(481, 7)
        Me.SearchTextBox.Name = "txPe"
        Me.SearchTextBox.Size = New System.Drawing.Size(65, 20)
        Me.SearchTextBox.TabIndex = 3
        Me.SearchTextBox.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(625, 520)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "© Musterfirma 2023"
        '
        'FileOpenDialog
        '
        Me.FileOpenDialog.FileName = "_WW"
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EditMenuItem, Me.HelpMenuItem})
        Me.ItemContextMenu.Name = "Cms"
        Me.ItemContextMenu.Size = New System.Drawing.Size(179, 70)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "tmi"
        Me.FileMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.FileMenuItem.Text = "Ausschneiden"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "ttmi"
        Me.EditMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.EditMenuItem.Text = "Text einfügen"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "rtmi"
        Me.HelpMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.HelpMenuItem.Text = "alle markieren"
        '
        'frmUeber
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        MyBase.CancelButton = Me.HelpButton
        Me.ClientSize = New System.Drawing.Size(926, 541)
        Me.Controls.Add(Me.MainLayout)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmUeber", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmUeber
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(830, 530)
        Me.Name = "frmUeber"
        Me.ShowInTaskbar = False
        Me.Text = "Wiki-Waldemar - Wegweiser Information"
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.ListFlowPanel.ResumeLayout(False)
        Me.TopFlowPanel.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        CType(Me.PagesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonFlowPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SidePanel.ResumeLayout(False)
        Me.SidePanel.PerformLayout()
        CType(Me.pbHi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemContextMenu.ResumeLayout(False)
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
