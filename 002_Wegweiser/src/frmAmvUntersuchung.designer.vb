<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAmvUntersuchung
    Inherits Wegweiser.frmParGrand

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAmvUntersuchung))
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.HintProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.FeaturesBox = New System.Windows.Forms.TextBox()
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.OtherBox = New System.Windows.Forms.TextBox()
        Me.ShortDescriptionBox = New System.Windows.Forms.TextBox()
        Me.ReportConfigButton = New System.Windows.Forms.Button()
        Me.WorkMedicineLink = New System.Windows.Forms.LinkLabel()
        Me.FirstLink = New System.Windows.Forms.LinkLabel()
        Me.SecondLink = New System.Windows.Forms.LinkLabel()
        Me.OwnerGrid = New System.Windows.Forms.DataGridView()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.MonthsBox = New System.Windows.Forms.TextBox()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.AfterCompletionCheck = New System.Windows.Forms.CheckBox()
        Me.FollowUpCheck = New System.Windows.Forms.CheckBox()
        Me.InitialExamCheck = New System.Windows.Forms.CheckBox()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.MandatoryRadio = New System.Windows.Forms.RadioButton()
        Me.OfferRadio = New System.Windows.Forms.RadioButton()
        Me.WishRadio = New System.Windows.Forms.RadioButton()
        Me.FeaturesLabel = New System.Windows.Forms.Label()
        Me.SubsequentCheck = New System.Windows.Forms.CheckBox()
        Me.ActionButtonPanel = New Wegweiser.jvZweiButtons()
        Me.OtherLabel = New System.Windows.Forms.Label()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.Spellcheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.OwnerLabel = New System.Windows.Forms.Label()
        Me.StatusCombo = New System.Windows.Forms.ComboBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ExtraLabel = New System.Windows.Forms.Label()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenu.SuspendLayout()
        CType(Me.OwnerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(566, -3)
        Me.Panel1.Size = New System.Drawing.Size(175, 80)
        Me.Panel1.TabIndex = 2
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.JvLblTtl1.TabIndex = 0
        '
        'picF1
        '
        Me.picF1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picF1.Location = New System.Drawing.Point(583, 22)
        '
        'DetailLabel
        '
        Me.DetailLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Location = New System.Drawing.Point(12, 73)
        Me.DetailLabel.Name = "lblDetail"
        Me.DetailLabel.Size = New System.Drawing.Size(88, 15)
        Me.DetailLabel.TabIndex = 3
        Me.DetailLabel.Text = "Bezeichnung"
        '
        'HeadingLabel
        '
        Me.HeadingLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeadingLabel.AutoSize = True
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Location = New System.Drawing.Point(12, 99)
        Me.HeadingLabel.Name = "Label3"
        Me.HeadingLabel.Size = New System.Drawing.Size(78, 15)
        Me.HeadingLabel.TabIndex = 6
        Me.HeadingLabel.Text = "Durchführung"
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DescriptionBox.Location = New System.Drawing.Point(12, 117)
        Me.DescriptionBox.Name = "txtAMVBez"
        Me.DescriptionBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionBox.Size = New System.Drawing.Size(241, 21)
        Me.DescriptionBox.TabIndex = 7
        Me.HintProvider.SetToolTip(Me.DescriptionBox, "Bezeichnung der AMV Untersuchung")
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.DocumentsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(12, 523)
        Me.DocumentsButton.Name = "btnDokumente"
        Me.DocumentsButton.Size = New System.Drawing.Size(175, 32)
        Me.DocumentsButton.TabIndex = 27
        Me.DocumentsButton.Text = "Report erstellen"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintProvider.SetToolTip(Me.DocumentsButton, "Report erstellen")
        Me.DocumentsButton.UseVisualStyleBackColor = True
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ReportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportButton.Location = New System.Drawing.Point(191, 523)
        Me.ReportButton.Name = "btnBericht"
        Me.ReportButton.Size = New System.Drawing.Size(175, 32)
        Me.ReportButton.TabIndex = 29
        Me.ReportButton.Text = "Report konfigurieren"
        Me.ReportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintProvider.SetToolTip(Me.ReportButton, "Report erstellen")
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'FeaturesBox
        '
        Me.FeaturesBox.AcceptsReturn = True
        Me.FeaturesBox.ContextMenuStrip = Me.SpellContextMenu
        Me.FeaturesBox.Location = New System.Drawing.Point(12, 287)
        Me.FeaturesBox.Multiline = True
        Me.FeaturesBox.Name = "txtMerkmale"
        Me.FeaturesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FeaturesBox.Size = New System.Drawing.Size(354, 90)
        Me.Spellcheck.SetSpellChecking(Me.FeaturesBox, True)
        Me.FeaturesBox.TabIndex = 22
        Me.HintProvider.SetToolTip(Me.FeaturesBox, "Tragen Sie hier alle weiteren Informationen / Besonderheiten zur Untersuchung ein")
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoItem, Me.FirstSeparator, Me.CutItem, Me.CopyItem, Me.PasteItem, Me.SecondSeparator})
        Me.SpellContextMenu.Name = "SpellKontextMenü"
        Me.SpellContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'UndoItem
        '
        Me.UndoItem.Image = CType(resources.GetObject("Rückgängig.Image"), System.Drawing.Image)
        Me.UndoItem.Name = "Rückgängig"
        Me.UndoItem.Size = New System.Drawing.Size(148, 22)
        Me.UndoItem.Text = "Rückgängig"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator1"
        Me.FirstSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'CutItem
        '
        Me.CutItem.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
        Me.CutItem.Name = "Ausschneiden"
        Me.CutItem.Size = New System.Drawing.Size(148, 22)
        Me.CutItem.Text = "Ausschneiden"
        '
        'CopyItem
        '
        Me.CopyItem.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
        Me.CopyItem.Name = "Kopieren"
        Me.CopyItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyItem.Text = "Kopieren"
        '
        'PasteItem
        '
        Me.PasteItem.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
        Me.PasteItem.Name = "Einfügen"
        Me.PasteItem.Size = New System.Drawing.Size(148, 22)
        Me.PasteItem.Text = "Einfügen"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator2"
        Me.SecondSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'OtherBox
        '
        Me.OtherBox.AcceptsReturn = True
        Me.OtherBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.OtherBox.ContextMenuStrip = Me.SpellContextMenu
        Me.OtherBox.Location = New System.Drawing.Point(12, 410)
        Me.OtherBox.Multiline = True
        Me.OtherBox.Name = "txtSonstiges"
        Me.OtherBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OtherBox.Size = New System.Drawing.Size(354, 90)
        Me.Spellcheck.SetSpellChecking(Me.OtherBox, True)
        Me.OtherBox.TabIndex = 24
        Me.HintProvider.SetToolTip(Me.OtherBox, "Gefährdungen, die eine Tätigkeit / Arbeitsplatz ggf. bedingen. Alle Gefährdungen " &
        "unter Gefährdungsbeurteilung")
        '
        'ShortDescriptionBox
        '
        Me.ShortDescriptionBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ShortDescriptionBox.Location = New System.Drawing.Point(265, 117)
        Me.ShortDescriptionBox.Name = "txtKurzBez"
        Me.ShortDescriptionBox.Size = New System.Drawing.Size(67, 21)
        Me.ShortDescriptionBox.TabIndex = 9
        Me.HintProvider.SetToolTip(Me.ShortDescriptionBox, "Kürzel der Untersuchung (amtliche Abkürzung Beispiel G1.1)")
        '
        'ReportConfigButton
        '
        Me.ReportConfigButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ReportConfigButton.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ReportConfigButton.Location = New System.Drawing.Point(383, -3)
        Me.ReportConfigButton.Name = "btnReportConfig"
        Me.ReportConfigButton.Size = New System.Drawing.Size(175, 26)
        Me.ReportConfigButton.TabIndex = 28
        Me.ReportConfigButton.Text = "Layout"
        Me.HintProvider.SetToolTip(Me.ReportConfigButton, "Öffnet in der Entwurfsansicht")
        Me.ReportConfigButton.UseVisualStyleBackColor = False
        Me.ReportConfigButton.Visible = False
        '
        'WorkMedicineLink
        '
        Me.WorkMedicineLink.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.WorkMedicineLink.AutoSize = True
        Me.WorkMedicineLink.BackColor = System.Drawing.Color.Transparent
        Me.WorkMedicineLink.Location = New System.Drawing.Point(657, 221)
        Me.WorkMedicineLink.Name = "lnkArbMedVV"
        Me.WorkMedicineLink.Size = New System.Drawing.Size(62, 15)
        Me.WorkMedicineLink.TabIndex = 4
        Me.WorkMedicineLink.TabStop = True
        Me.WorkMedicineLink.Text = "Bis Wunsch"
        Me.HintProvider.SetToolTip(Me.WorkMedicineLink, "Übersicht zum Arbeitsmedizinischen Vorsorgeverzeichnis")
        '
        'FirstLink
        '
        Me.FirstLink.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FirstLink.AutoSize = True
        Me.FirstLink.BackColor = System.Drawing.Color.Transparent
        Me.FirstLink.Location = New System.Drawing.Point(376, 221)
        Me.FirstLink.Name = "LinkLabel1"
        Me.FirstLink.Size = New System.Drawing.Size(211, 15)
        Me.FirstLink.TabIndex = 5
        Me.FirstLink.TabStop = True
        Me.FirstLink.Text = "Angebotsvorsorge für Mitarbeiterinnen"
        Me.HintProvider.SetToolTip(Me.FirstLink, "Weiterführende Informationen zu AMV-Untersuchungen")
        '
        'SecondLink
        '
        Me.SecondLink.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SecondLink.AutoSize = True
        Me.SecondLink.BackColor = System.Drawing.Color.Transparent
        Me.SecondLink.Location = New System.Drawing.Point(376, 240)
        Me.SecondLink.Name = "LinkLabel2"
        Me.SecondLink.Size = New System.Drawing.Size(215, 15)
        Me.SecondLink.TabIndex = 66
        Me.SecondLink.TabStop = True
        Me.SecondLink.Text = "Pflichtvorsorge für Mitarbeiterinnen"
        Me.HintProvider.SetToolTip(Me.SecondLink, "Weiterführende Informationen zu AMV_Untersuchungen")
        '
        'OwnerGrid
        '
        Me.OwnerGrid.AllowUserToAddRows = False
        Me.OwnerGrid.AllowUserToDeleteRows = False
        Me.OwnerGrid.AllowUserToResizeColumns = False
        Me.OwnerGrid.AllowUserToResizeRows = False
        Me.OwnerGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.OwnerGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.OwnerGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OwnerGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.OwnerGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.OwnerGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.OwnerGrid.Location = New System.Drawing.Point(377, 287)
        Me.OwnerGrid.MultiSelect = False
        Me.OwnerGrid.Name = "dgvBesitzer"
        Me.OwnerGrid.ReadOnly = True
        Me.OwnerGrid.RowHeadersVisible = False
        Me.OwnerGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.OwnerGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OwnerGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.OwnerGrid.Size = New System.Drawing.Size(351, 196)
        Me.OwnerGrid.TabIndex = 26
        Me.HintProvider.SetToolTip(Me.OwnerGrid, "Dokument mit Doppelklick öffnen, Rechtsklick mit Optionen")
        '
        'DesignButton
        '
        Me.DesignButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DesignButton.Location = New System.Drawing.Point(454, 13)
        Me.DesignButton.Name = "btnDesign"
        Me.DesignButton.Size = New System.Drawing.Size(26, 25)
        Me.DesignButton.TabIndex = 1
        Me.DesignButton.Text = "btnDesign"
        Me.DesignButton.UseVisualStyleBackColor = True
        '
        'MonthsBox
        '
        Me.MonthsBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MonthsBox.Location = New System.Drawing.Point(635, 144)
        Me.MonthsBox.MaxLength = 3
        Me.MonthsBox.Name = "txtMonate"
        Me.MonthsBox.Size = New System.Drawing.Size(37, 21)
        Me.MonthsBox.TabIndex = 17
        Me.MonthsBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TypeLabel
        '
        Me.TypeLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TypeLabel.Location = New System.Drawing.Point(12, 146)
        Me.TypeLabel.Name = "lblTyp"
        Me.TypeLabel.Size = New System.Drawing.Size(25, 15)
        Me.TypeLabel.TabIndex = 10
        Me.TypeLabel.Text = "Typ"
        '
        'AfterCompletionCheck
        '
        Me.AfterCompletionCheck.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.AfterCompletionCheck.AutoSize = True
        Me.AfterCompletionCheck.BackColor = System.Drawing.Color.Transparent
        Me.AfterCompletionCheck.Location = New System.Drawing.Point(390, 170)
        Me.AfterCompletionCheck.Name = "chkNachAbschluss"
        Me.AfterCompletionCheck.Size = New System.Drawing.Size(261, 19)
        Me.AfterCompletionCheck.TabIndex = 18
        Me.AfterCompletionCheck.Text = "Nach Erstexposition oder Jahresuntersuchungen"
        Me.AfterCompletionCheck.UseVisualStyleBackColor = False
        '
        'FollowUpCheck
        '
        Me.FollowUpCheck.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FollowUpCheck.AutoSize = True
        Me.FollowUpCheck.BackColor = System.Drawing.Color.Transparent
        Me.FollowUpCheck.Location = New System.Drawing.Point(390, 145)
        Me.FollowUpCheck.Name = "chkNachuntersuchung"
        Me.FollowUpCheck.Size = New System.Drawing.Size(208, 19)
        Me.FollowUpCheck.TabIndex = 16
        Me.FollowUpCheck.Text = "Nachgehende Untersuchung  nach"
        Me.FollowUpCheck.UseVisualStyleBackColor = False
        '
        'InitialExamCheck
        '
        Me.InitialExamCheck.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.InitialExamCheck.AutoSize = True
        Me.InitialExamCheck.BackColor = System.Drawing.Color.Transparent
        Me.InitialExamCheck.Location = New System.Drawing.Point(390, 119)
        Me.InitialExamCheck.Name = "chkErstuntersuchung"
        Me.InitialExamCheck.Size = New System.Drawing.Size(96, 19)
        Me.InitialExamCheck.TabIndex = 15
        Me.InitialExamCheck.Text = "Nachsorge"
        Me.InitialExamCheck.UseVisualStyleBackColor = True
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SecondaryLabel.AutoSize = True
        Me.SecondaryLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondaryLabel.Location = New System.Drawing.Point(379, 99)
        Me.SecondaryLabel.Name = "Label5"
        Me.SecondaryLabel.Size = New System.Drawing.Size(70, 15)
        Me.SecondaryLabel.TabIndex = 14
        Me.SecondaryLabel.Text = "Verwendung"
        '
        'MandatoryRadio
        '
        Me.MandatoryRadio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.MandatoryRadio.AutoSize = True
        Me.MandatoryRadio.BackColor = System.Drawing.Color.Transparent
        Me.MandatoryRadio.Location = New System.Drawing.Point(23, 164)
        Me.MandatoryRadio.Name = "rbPflicht"
        Me.MandatoryRadio.Size = New System.Drawing.Size(106, 19)
        Me.MandatoryRadio.TabIndex = 11
        Me.MandatoryRadio.TabStop = True
        Me.MandatoryRadio.Text = "Pflichtvorsorge"
        Me.MandatoryRadio.UseVisualStyleBackColor = False
        '
        'OfferRadio
        '
        Me.OfferRadio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.OfferRadio.AutoSize = True
        Me.OfferRadio.BackColor = System.Drawing.Color.Transparent
        Me.OfferRadio.Location = New System.Drawing.Point(23, 189)
        Me.OfferRadio.Name = "rbAngebot"
        Me.OfferRadio.Size = New System.Drawing.Size(125, 19)
        Me.OfferRadio.TabIndex = 12
        Me.OfferRadio.TabStop = True
        Me.OfferRadio.Text = "Angebotsvorsorge"
        Me.OfferRadio.UseVisualStyleBackColor = False
        '
        'WishRadio
        '
        Me.WishRadio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.WishRadio.AutoSize = True
        Me.WishRadio.BackColor = System.Drawing.Color.Transparent
        Me.WishRadio.Location = New System.Drawing.Point(23, 213)
        Me.WishRadio.Name = "rbWunsch"
        Me.WishRadio.Size = New System.Drawing.Size(118, 19)
        Me.WishRadio.TabIndex = 13
        Me.WishRadio.TabStop = True
        Me.WishRadio.Text = "Wunschvorsorge"
        Me.WishRadio.UseVisualStyleBackColor = False
        '
        'FeaturesLabel
        '
        Me.FeaturesLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.FeaturesLabel.AutoSize = True
        Me.FeaturesLabel.BackColor = System.Drawing.Color.Transparent
        Me.FeaturesLabel.Location = New System.Drawing.Point(12, 269)
        Me.FeaturesLabel.Name = "lblMerkmale"
        Me.FeaturesLabel.Size = New System.Drawing.Size(106, 15)
        Me.FeaturesLabel.TabIndex = 21
        Me.FeaturesLabel.Text = "Inhalte/ Beschreibung"
        Me.FeaturesLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SubsequentCheck
        '
        Me.SubsequentCheck.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.SubsequentCheck.AutoSize = True
        Me.SubsequentCheck.BackColor = System.Drawing.Color.Transparent
        Me.SubsequentCheck.Location = New System.Drawing.Point(390, 196)
        Me.SubsequentCheck.Name = "chkNachgehend"
        Me.SubsequentCheck.Size = New System.Drawing.Size(156, 19)
        Me.SubsequentCheck.TabIndex = 19
        Me.SubsequentCheck.Text = "Untersuchung bis Wunsch"
        Me.SubsequentCheck.UseVisualStyleBackColor = False
        '
        'ActionButtonPanel
        '
        Me.ActionButtonPanel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ActionButtonPanel.AutoSize = True
        Me.ActionButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActionButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ActionButtonPanel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButtonPanel.HasChanged = False
        Me.ActionButtonPanel.Location = New System.Drawing.Point(377, 523)
        Me.ActionButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ActionButtonPanel.Name = "ctlDreiButtons"
        Me.ActionButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ActionButtonPanel.TabIndex = 32
        '
        'OtherLabel
        '
        Me.OtherLabel.AutoSize = True
        Me.OtherLabel.BackColor = System.Drawing.Color.Transparent
        Me.OtherLabel.Location = New System.Drawing.Point(12, 392)
        Me.OtherLabel.Name = "lblSonstiges"
        Me.OtherLabel.Size = New System.Drawing.Size(63, 15)
        Me.OtherLabel.TabIndex = 23
        Me.OtherLabel.Text = "Sonstiges"
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 17)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'Spellcheck
        '
        Me.Spellcheck.UserDictionary.FileName = ""
        '
        'OwnerLabel
        '
        Me.OwnerLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.OwnerLabel.AutoSize = True
        Me.OwnerLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerLabel.Location = New System.Drawing.Point(376, 269)
        Me.OwnerLabel.Name = "lblBesitzer"
        Me.OwnerLabel.Size = New System.Drawing.Size(124, 15)
        Me.OwnerLabel.TabIndex = 25
        Me.OwnerLabel.Text = "Tätigkeit ausgeübt von *"
        '
        'StatusCombo
        '
        Me.StatusCombo.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.StatusCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusCombo.FormattingEnabled = True
        Me.StatusCombo.Location = New System.Drawing.Point(603, 486)
        Me.StatusCombo.Name = "_cboStatus"
        Me.StatusCombo.Size = New System.Drawing.Size(124, 23)
        Me.StatusCombo.TabIndex = 31
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(373, 490)
        Me.StatusLabel.Name = "lblStatus"
        Me.StatusLabel.Size = New System.Drawing.Size(175, 15)
        Me.StatusLabel.TabIndex = 30
        Me.StatusLabel.Text = "Status des Arbeitsmittels/ Stoffs"
        '
        'ExtraLabel
        '
        Me.ExtraLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ExtraLabel.AutoSize = True
        Me.ExtraLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExtraLabel.Location = New System.Drawing.Point(261, 99)
        Me.ExtraLabel.Name = "Label6"
        Me.ExtraLabel.Size = New System.Drawing.Size(53, 15)
        Me.ExtraLabel.TabIndex = 8
        Me.ExtraLabel.Text = "Kürzel *"
        '
        'frmAmvUntersuchung
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(742, 564)
        Me.Controls.Add(Me.SecondLink)
        Me.Controls.Add(Me.ReportConfigButton)
        Me.Controls.Add(Me.ExtraLabel)
        Me.Controls.Add(Me.ShortDescriptionBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.StatusCombo)
        Me.Controls.Add(Me.FirstLink)
        Me.Controls.Add(Me.OwnerLabel)
        Me.Controls.Add(Me.OwnerGrid)
        Me.Controls.Add(Me.WorkMedicineLink)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.OtherLabel)
        Me.Controls.Add(Me.WishRadio)
        Me.Controls.Add(Me.OfferRadio)
        Me.Controls.Add(Me.MandatoryRadio)
        Me.Controls.Add(Me.SubsequentCheck)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.InitialExamCheck)
        Me.Controls.Add(Me.FeaturesLabel)
        Me.Controls.Add(Me.AfterCompletionCheck)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.DescriptionBox)
        Me.Controls.Add(Me.SecondaryLabel)
        Me.Controls.Add(Me.MonthsBox)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.FollowUpCheck)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.ActionButtonPanel)
        Me.Controls.Add(Me.OtherBox)
        Me.Controls.Add(Me.FeaturesBox)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "frmAmvUntersuchung", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(758, 854)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(758, 603)
        Me.Name = "frmAmvUntersuchung"
        Me.ShowInTaskbar = False
        Me.Text = "Arbeitsmedizinische Vorsorge"
        Me.Controls.SetChildIndex(Me.PicBox1, 0)
        Me.Controls.SetChildIndex(Me.FeaturesBox, 0)
        Me.Controls.SetChildIndex(Me.OtherBox, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.ActionButtonPanel, 0)
        Me.Controls.SetChildIndex(Me.ReportButton, 0)
        Me.Controls.SetChildIndex(Me.FollowUpCheck, 0)
        Me.Controls.SetChildIndex(Me.DocumentsButton, 0)
        Me.Controls.SetChildIndex(Me.HeadingLabel, 0)
        Me.Controls.SetChildIndex(Me.DetailLabel, 0)
        Me.Controls.SetChildIndex(Me.MonthsBox, 0)
        Me.Controls.SetChildIndex(Me.SecondaryLabel, 0)
        Me.Controls.SetChildIndex(Me.DescriptionBox, 0)
        Me.Controls.SetChildIndex(Me.DesignButton, 0)
        Me.Controls.SetChildIndex(Me.AfterCompletionCheck, 0)
        Me.Controls.SetChildIndex(Me.FeaturesLabel, 0)
        Me.Controls.SetChildIndex(Me.InitialExamCheck, 0)
        Me.Controls.SetChildIndex(Me.TypeLabel, 0)
        Me.Controls.SetChildIndex(Me.SubsequentCheck, 0)
        Me.Controls.SetChildIndex(Me.MandatoryRadio, 0)
        Me.Controls.SetChildIndex(Me.OfferRadio, 0)
        Me.Controls.SetChildIndex(Me.WishRadio, 0)
        Me.Controls.SetChildIndex(Me.OtherLabel, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.WorkMedicineLink, 0)
        Me.Controls.SetChildIndex(Me.OwnerGrid, 0)
        Me.Controls.SetChildIndex(Me.OwnerLabel, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.FirstLink, 0)
        Me.Controls.SetChildIndex(Me.StatusCombo, 0)
        Me.Controls.SetChildIndex(Me.StatusLabel, 0)
        Me.Controls.SetChildIndex(Me.ShortDescriptionBox, 0)
        Me.Controls.SetChildIndex(Me.ExtraLabel, 0)
        Me.Controls.SetChildIndex(Me.ReportConfigButton, 0)
        Me.Controls.SetChildIndex(Me.SecondLink, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenu.ResumeLayout(False)
        CType(Me.OwnerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DetailLabel As Label
    Friend WithEvents HeadingLabel As Label
    Friend WithEvents DescriptionBox As TextBox
    Friend WithEvents DocumentsButton As Button
    Friend WithEvents HintProvider As ToolTip
    Friend WithEvents ActionButtonPanel As jvZweiButtons
    Friend WithEvents ReportButton As Button
    Friend WithEvents DesignButton As Button
    Friend WithEvents MonthsBox As TextBox
    Friend WithEvents TypeLabel As Label
    Friend WithEvents AfterCompletionCheck As CheckBox
    Friend WithEvents FollowUpCheck As CheckBox
    Friend WithEvents InitialExamCheck As CheckBox
    Friend WithEvents SecondaryLabel As Label
    Friend WithEvents MandatoryRadio As RadioButton
    Friend WithEvents OfferRadio As RadioButton
    Friend WithEvents WishRadio As RadioButton
    Friend WithEvents FeaturesBox As TextBox
    Friend WithEvents FeaturesLabel As Label
    Friend WithEvents SubsequentCheck As CheckBox
    Friend WithEvents OtherBox As TextBox
    Friend WithEvents OtherLabel As Label
    Friend WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents WorkMedicineLink As LinkLabel
    Friend WithEvents FirstLink As LinkLabel
    Friend WithEvents SpellContextMenu As ContextMenuStrip
    Friend WithEvents UndoItem As ToolStripMenuItem
    Friend WithEvents FirstSeparator As ToolStripSeparator
    Friend WithEvents CutItem As ToolStripMenuItem
    Friend WithEvents CopyItem As ToolStripMenuItem
    Friend WithEvents PasteItem As ToolStripMenuItem
    Friend WithEvents SecondSeparator As ToolStripSeparator
    Friend WithEvents OwnerGrid As DataGridView
    Friend WithEvents OwnerLabel As Label
    Friend WithEvents StatusCombo As ComboBox
    Friend WithEvents StatusLabel As Label
    Friend WithEvents ExtraLabel As Label
    Friend WithEvents ShortDescriptionBox As TextBox
    Friend WithEvents ReportConfigButton As Button
    Private WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents SecondLink As LinkLabel
End Class
