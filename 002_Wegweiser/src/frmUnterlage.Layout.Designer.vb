Partial Class frmUnterlage
    Inherits System.Windows.Forms.Form

    'The controls of the window as the code names them (frmUnterlage.vb); the designer file
    'declares another version's names of the same controls.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New Wegweiser.TitleLabelControl()
        Me.CameraPictureBox = New System.Windows.Forms.PictureBox()
        Me.HelpPictureBox = New System.Windows.Forms.PictureBox()
        Me.HeaderGroup = New System.Windows.Forms.GroupBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.AboutLabel1 = New System.Windows.Forms.Label()
        Me.ConstructionSiteLabel = New System.Windows.Forms.Label()
        Me.CatalogGroup = New System.Windows.Forms.GroupBox()
        Me.CatalogComboBox = New System.Windows.Forms.ComboBox()
        Me.CatalogListBox = New System.Windows.Forms.ListBox()
        Me.CurrentColumnGrid = New System.Windows.Forms.DataGridView()
        Me.FirstColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SecondColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NextColumnGrid = New System.Windows.Forms.DataGridView()
        Me.ThirdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FourthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.dgvUnterlagen = New System.Windows.Forms.DataGridView()
        Me.RemarksTextBox = New System.Windows.Forms.TextBox()
        Me.NewRowButton = New System.Windows.Forms.Button()
        Me.DeleteRowButton = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.FreeTextGroup = New System.Windows.Forms.GroupBox()
        Me.FreeTextLabel = New System.Windows.Forms.Label()
        Me.FreeTextBox = New System.Windows.Forms.TextBox()
        Me.AboutLabel2 = New System.Windows.Forms.Label()
        Me.UnderlayButton = New System.Windows.Forms.Button()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.AdjustButton = New System.Windows.Forms.Button()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.ButtonPanel = New Wegweiser.jvZweiButtons()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SuspendLayout()
        '
        'ContentPanel
        '
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContentPanel.Size = New System.Drawing.Size(894, 56)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(12, 10)
        Me.TitleLabel.Size = New System.Drawing.Size(700, 36)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.TabIndex = 1
        '
        'CameraPictureBox
        '
        Me.CameraPictureBox.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CameraPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPictureBox.Location = New System.Drawing.Point(812, 14)
        Me.CameraPictureBox.Size = New System.Drawing.Size(28, 28)
        Me.CameraPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.CameraPictureBox.Name = "CameraPictureBox"
        Me.CameraPictureBox.TabIndex = 2
        '
        'HelpPictureBox
        '
        Me.HelpPictureBox.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HelpPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPictureBox.Location = New System.Drawing.Point(850, 14)
        Me.HelpPictureBox.Size = New System.Drawing.Size(28, 28)
        Me.HelpPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.HelpPictureBox.Name = "HelpPictureBox"
        Me.HelpPictureBox.TabIndex = 3
        '
        'HeaderGroup
        '
        Me.HeaderGroup.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HeaderGroup.Location = New System.Drawing.Point(12, 62)
        Me.HeaderGroup.Size = New System.Drawing.Size(870, 78)
        Me.HeaderGroup.Text = "Unterlage"
        Me.HeaderGroup.Name = "HeaderGroup"
        Me.HeaderGroup.TabIndex = 4
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(10, 22)
        Me.NameLabel.Text = "Bezeichnung*"
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.TabIndex = 5
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(120, 19)
        Me.NameTextBox.Size = New System.Drawing.Size(600, 23)
        Me.NameTextBox.Name = "txtUnterlage_Name"
        Me.NameTextBox.TabIndex = 6
        '
        'AboutLabel1
        '
        Me.AboutLabel1.AutoSize = True
        Me.AboutLabel1.Location = New System.Drawing.Point(10, 50)
        Me.AboutLabel1.Text = "Baustelle:"
        Me.AboutLabel1.Name = "AboutLabel1"
        Me.AboutLabel1.TabIndex = 7
        '
        'ConstructionSiteLabel
        '
        Me.ConstructionSiteLabel.AutoSize = True
        Me.ConstructionSiteLabel.Location = New System.Drawing.Point(80, 50)
        Me.ConstructionSiteLabel.Name = "ConstructionSiteLabel"
        Me.ConstructionSiteLabel.TabIndex = 8
        '
        'CatalogGroup
        '
        Me.CatalogGroup.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.CatalogGroup.Location = New System.Drawing.Point(12, 146)
        Me.CatalogGroup.Size = New System.Drawing.Size(280, 340)
        Me.CatalogGroup.Text = "Katalog"
        Me.CatalogGroup.Name = "CatalogGroup"
        Me.CatalogGroup.TabIndex = 9
        '
        'CatalogComboBox
        '
        Me.CatalogComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CatalogComboBox.Location = New System.Drawing.Point(10, 20)
        Me.CatalogComboBox.Size = New System.Drawing.Size(260, 23)
        Me.CatalogComboBox.Name = "CatalogComboBox"
        Me.CatalogComboBox.TabIndex = 10
        '
        'CatalogListBox
        '
        Me.CatalogListBox.Location = New System.Drawing.Point(10, 48)
        Me.CatalogListBox.Size = New System.Drawing.Size(260, 64)
        Me.CatalogListBox.Visible = False
        Me.CatalogListBox.Name = "CatalogListBox"
        Me.CatalogListBox.TabIndex = 11
        '
        'CurrentColumnGrid
        '
        Me.CurrentColumnGrid.AllowUserToAddRows = False
        Me.CurrentColumnGrid.AllowUserToDeleteRows = False
        Me.CurrentColumnGrid.Location = New System.Drawing.Point(10, 116)
        Me.CurrentColumnGrid.ReadOnly = True
        Me.CurrentColumnGrid.RowHeadersVisible = False
        Me.CurrentColumnGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CurrentColumnGrid.Size = New System.Drawing.Size(260, 105)
        Me.CurrentColumnGrid.Name = "CurrentColumnGrid"
        Me.CurrentColumnGrid.TabIndex = 12
        '
        'FirstColumn
        '
        Me.FirstColumn.Name = "FirstColumn"
        '
        'SecondColumn
        '
        Me.SecondColumn.Name = "SecondColumn"
        '
        'NextColumnGrid
        '
        Me.NextColumnGrid.AllowUserToAddRows = False
        Me.NextColumnGrid.AllowUserToDeleteRows = False
        Me.NextColumnGrid.Location = New System.Drawing.Point(10, 226)
        Me.NextColumnGrid.ReadOnly = True
        Me.NextColumnGrid.RowHeadersVisible = False
        Me.NextColumnGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.NextColumnGrid.Size = New System.Drawing.Size(260, 105)
        Me.NextColumnGrid.Name = "NextColumnGrid"
        Me.NextColumnGrid.TabIndex = 13
        '
        'ThirdColumn
        '
        Me.ThirdColumn.Name = "ThirdColumn"
        '
        'FourthColumn
        '
        Me.FourthColumn.Name = "FourthColumn"
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Location = New System.Drawing.Point(300, 146)
        Me.DetailsGroup.Size = New System.Drawing.Size(582, 340)
        Me.DetailsGroup.Text = "Inhalt"
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.TabIndex = 14
        '
        'dgvUnterlagen
        '
        Me.dgvUnterlagen.AllowUserToAddRows = False
        Me.dgvUnterlagen.AllowUserToDeleteRows = False
        Me.dgvUnterlagen.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvUnterlagen.Location = New System.Drawing.Point(10, 20)
        Me.dgvUnterlagen.Name = "dgv"
        Me.dgvUnterlagen.Size = New System.Drawing.Size(562, 276)
        Me.dgvUnterlagen.TabIndex = 15
        '
        'RemarksTextBox
        '
        Me.RemarksTextBox.Location = New System.Drawing.Point(10, 20)
        Me.RemarksTextBox.Multiline = True
        Me.RemarksTextBox.Size = New System.Drawing.Size(100, 40)
        Me.RemarksTextBox.Visible = False
        Me.RemarksTextBox.Name = "TxtBem"
        Me.RemarksTextBox.TabIndex = 16
        '
        'NewRowButton
        '
        Me.NewRowButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.NewRowButton.Enabled = False
        Me.NewRowButton.Location = New System.Drawing.Point(10, 304)
        Me.NewRowButton.Size = New System.Drawing.Size(130, 26)
        Me.NewRowButton.Text = "&Neue Zeile"
        Me.NewRowButton.UseVisualStyleBackColor = True
        Me.NewRowButton.Name = "NewRowButton"
        Me.NewRowButton.TabIndex = 17
        '
        'DeleteRowButton
        '
        Me.DeleteRowButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.DeleteRowButton.Enabled = False
        Me.DeleteRowButton.Location = New System.Drawing.Point(146, 304)
        Me.DeleteRowButton.Size = New System.Drawing.Size(130, 26)
        Me.DeleteRowButton.Text = "Zeile &löschen"
        Me.DeleteRowButton.UseVisualStyleBackColor = True
        Me.DeleteRowButton.Name = "DeleteRowButton"
        Me.DeleteRowButton.TabIndex = 18
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CaptionLabel.Location = New System.Drawing.Point(284, 308)
        Me.CaptionLabel.Size = New System.Drawing.Size(288, 20)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.TabIndex = 19
        '
        'FreeTextGroup
        '
        Me.FreeTextGroup.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FreeTextGroup.Location = New System.Drawing.Point(12, 492)
        Me.FreeTextGroup.Size = New System.Drawing.Size(870, 84)
        Me.FreeTextGroup.Text = "Freitext"
        Me.FreeTextGroup.Name = "FreeTextGroup"
        Me.FreeTextGroup.TabIndex = 20
        '
        'FreeTextLabel
        '
        Me.FreeTextLabel.AutoSize = True
        Me.FreeTextLabel.Location = New System.Drawing.Point(10, 18)
        Me.FreeTextLabel.Name = "FreeTextLabel"
        Me.FreeTextLabel.TabIndex = 21
        '
        'FreeTextBox
        '
        Me.FreeTextBox.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FreeTextBox.Location = New System.Drawing.Point(10, 36)
        Me.FreeTextBox.Multiline = True
        Me.FreeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FreeTextBox.Size = New System.Drawing.Size(850, 40)
        Me.FreeTextBox.Name = "txtFreitext"
        Me.FreeTextBox.TabIndex = 22
        '
        'AboutLabel2
        '
        Me.AboutLabel2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.AboutLabel2.AutoSize = True
        Me.AboutLabel2.Location = New System.Drawing.Point(12, 582)
        Me.AboutLabel2.Name = "AboutLabel2"
        Me.AboutLabel2.TabIndex = 23
        '
        'UnderlayButton
        '
        Me.UnderlayButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.UnderlayButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UnderlayButton.Location = New System.Drawing.Point(12, 604)
        Me.UnderlayButton.Size = New System.Drawing.Size(150, 32)
        Me.UnderlayButton.Text = "&Excel"
        Me.UnderlayButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UnderlayButton.UseVisualStyleBackColor = True
        Me.UnderlayButton.Name = "UnderlayButton"
        Me.UnderlayButton.TabIndex = 24
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(168, 604)
        Me.DocumentsButton.Size = New System.Drawing.Size(150, 32)
        Me.DocumentsButton.Text = "&Dokumente"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DocumentsButton.UseVisualStyleBackColor = True
        Me.DocumentsButton.Name = "DocumentsButton"
        Me.DocumentsButton.TabIndex = 25
        '
        'AdjustButton
        '
        Me.AdjustButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.AdjustButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AdjustButton.Location = New System.Drawing.Point(324, 604)
        Me.AdjustButton.Size = New System.Drawing.Size(150, 32)
        Me.AdjustButton.Text = "&Überschriften"
        Me.AdjustButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AdjustButton.UseVisualStyleBackColor = True
        Me.AdjustButton.Name = "AdjustButton"
        Me.AdjustButton.TabIndex = 26
        '
        'DesignButton
        '
        Me.DesignButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.DesignButton.Location = New System.Drawing.Point(480, 604)
        Me.DesignButton.Size = New System.Drawing.Size(50, 32)
        Me.DesignButton.Text = "Design"
        Me.DesignButton.UseVisualStyleBackColor = True
        Me.DesignButton.Visible = False
        Me.DesignButton.Name = "DesignButton"
        Me.DesignButton.TabIndex = 27
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.Location = New System.Drawing.Point(529, 604)
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.Name = "ctlDreiButtons"
        Me.ButtonPanel.TabIndex = 28
        '
        'HelpToolTip
        '
        Me.ContentPanel.Controls.Add(Me.TitleLabel)
        Me.ContentPanel.Controls.Add(Me.CameraPictureBox)
        Me.ContentPanel.Controls.Add(Me.HelpPictureBox)
        Me.HeaderGroup.Controls.Add(Me.NameLabel)
        Me.HeaderGroup.Controls.Add(Me.NameTextBox)
        Me.HeaderGroup.Controls.Add(Me.AboutLabel1)
        Me.HeaderGroup.Controls.Add(Me.ConstructionSiteLabel)
        Me.CatalogGroup.Controls.Add(Me.CatalogComboBox)
        Me.CatalogGroup.Controls.Add(Me.CatalogListBox)
        Me.CatalogGroup.Controls.Add(Me.CurrentColumnGrid)
        Me.CurrentColumnGrid.Columns.Add(Me.FirstColumn)
        Me.CurrentColumnGrid.Columns.Add(Me.SecondColumn)
        Me.CatalogGroup.Controls.Add(Me.NextColumnGrid)
        Me.NextColumnGrid.Columns.Add(Me.ThirdColumn)
        Me.NextColumnGrid.Columns.Add(Me.FourthColumn)
        Me.DetailsGroup.Controls.Add(Me.dgvUnterlagen)
        Me.DetailsGroup.Controls.Add(Me.RemarksTextBox)
        Me.DetailsGroup.Controls.Add(Me.NewRowButton)
        Me.DetailsGroup.Controls.Add(Me.DeleteRowButton)
        Me.DetailsGroup.Controls.Add(Me.CaptionLabel)
        Me.FreeTextGroup.Controls.Add(Me.FreeTextLabel)
        Me.FreeTextGroup.Controls.Add(Me.FreeTextBox)
        '
        'frmUnterlage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 648)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.HeaderGroup)
        Me.Controls.Add(Me.CatalogGroup)
        Me.Controls.Add(Me.DetailsGroup)
        Me.Controls.Add(Me.FreeTextGroup)
        Me.Controls.Add(Me.AboutLabel2)
        Me.Controls.Add(Me.UnderlayButton)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.AdjustButton)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(760, 560)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmUnterlage"
        Me.Text = "Unterlage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgvUnterlagen As System.Windows.Forms.DataGridView

End Class
