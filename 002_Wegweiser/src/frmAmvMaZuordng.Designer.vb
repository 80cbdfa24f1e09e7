<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAmvMaZuordng
    Inherits frmParGrand

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAmvMaZuordng))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.ViewTitleLabel = New System.Windows.Forms.Label()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.NamesGrid = New System.Windows.Forms.DataGridView()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PhotoBox = New System.Windows.Forms.PictureBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NamesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(465, 0)
        Me.Panel1.Size = New System.Drawing.Size(120, 60)
        Me.Panel1.TabIndex = 0
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(8, 17)
        Me.JvLblTtl1.Size = New System.Drawing.Size(84, 32)
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportButton.Location = New System.Drawing.Point(12, 462)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(175, 32)
        Me.ReportButton.TabIndex = 8
        Me.ReportButton.Text = "drucken"
        Me.ReportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip.SetToolTip(Me.ReportButton, "Drucken Zuordnungsliste")
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.BackColor = System.Drawing.Color.Transparent
        Me.DeleteButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.DeleteButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DeleteButton.Location = New System.Drawing.Point(167, 422)
        Me.DeleteButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(150, 25)
        Me.DeleteButton.TabIndex = 6
        Me.DeleteButton.Text = "alle löschen"
        Me.ToolTip.SetToolTip(Me.DeleteButton, "Ausgewählte Mitarbeiter aus der Zuordnungsliste löschen")
        Me.DeleteButton.UseVisualStyleBackColor = False
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddButton.BackColor = System.Drawing.Color.Transparent
        Me.AddButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.AddButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AddButton.Location = New System.Drawing.Point(12, 422)
        Me.AddButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(150, 25)
        Me.AddButton.TabIndex = 5
        Me.AddButton.Text = "Auswahl löschen"
        Me.ToolTip.SetToolTip(Me.AddButton, "Ausgewählte Mitarbeiter aus der Zuordnungsliste löschen")
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'DocumentsButton
        '
        Me.DocumentsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButton.Location = New System.Drawing.Point(407, 422)
        Me.DocumentsButton.Name = "DocumentsButton"
        Me.DocumentsButton.Size = New System.Drawing.Size(175, 25)
        Me.DocumentsButton.TabIndex = 7
        Me.DocumentsButton.Text = "Zuordnung suchen"
        Me.ToolTip.SetToolTip(Me.DocumentsButton, "vergleichbare Maßnahmen anderer Verantwortungsbereiche suchen")
        Me.DocumentsButton.UseVisualStyleBackColor = True
        Me.DocumentsButton.Visible = False
        '
        'ViewTitleLabel
        '
        Me.ViewTitleLabel.AutoSize = True
        Me.ViewTitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.ViewTitleLabel.Location = New System.Drawing.Point(10, 87)
        Me.ViewTitleLabel.Name = "ViewTitleLabel"
        Me.ViewTitleLabel.Size = New System.Drawing.Size(301, 15)
        Me.ViewTitleLabel.TabIndex = 3
        Me.ViewTitleLabel.Text = "Diese Maßnahme gilt für folgende Mitarbeiter:"
        '
        'DesignButton
        '
        Me.DesignButton.Location = New System.Drawing.Point(367, 52)
        Me.DesignButton.Name = "DesignButton"
        Me.DesignButton.Size = New System.Drawing.Size(26, 25)
        Me.DesignButton.TabIndex = 2
        Me.DesignButton.TabStop = False
        Me.DesignButton.Text = "DesignButton"
        Me.DesignButton.UseVisualStyleBackColor = True
        '
        'NamesGrid
        '
        Me.NamesGrid.AllowUserToAddRows = False
        Me.NamesGrid.AllowUserToDeleteRows = False
        Me.NamesGrid.AllowUserToResizeColumns = False
        Me.NamesGrid.AllowUserToResizeRows = False
        Me.NamesGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.NamesGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.NamesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.NamesGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.NamesGrid.Location = New System.Drawing.Point(13, 105)
        Me.NamesGrid.Name = "NamesGrid"
        Me.NamesGrid.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.NamesGrid.RowHeadersVisible = False
        Me.NamesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.NamesGrid.Size = New System.Drawing.Size(569, 315)
        Me.NamesGrid.TabIndex = 4
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(10, 15)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(407, 462)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(175, 32)
        Me.CloseButton.TabIndex = 9
        Me.CloseButton.Text = "schließen"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'PhotoBox
        '
        Me.PhotoBox.BackColor = System.Drawing.Color.Transparent
        Me.PhotoBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PhotoBox.Image = CType(resources.GetObject("PhotoBox.Image"), System.Drawing.Image)
        Me.PhotoBox.Location = New System.Drawing.Point(438, 12)
        Me.PhotoBox.Name = "PhotoBox"
        Me.PhotoBox.Size = New System.Drawing.Size(33, 24)
        Me.PhotoBox.TabIndex = 91
        Me.PhotoBox.TabStop = False
        '
        'frmAmvMaZuordng
        '
        Me.AcceptButton = Me.CloseButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(594, 507)
        Me.Controls.Add(Me.PhotoBox)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.NamesGrid)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.ViewTitleLabel)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.ReportButton)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAmvMaZuordng"
        Me.ShowInTaskbar = False
        Me.Text = "Maßnahmen >> Mitarbeiter"
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ReportButton, 0)
        Me.Controls.SetChildIndex(Me.DocumentsButton, 0)
        Me.Controls.SetChildIndex(Me.DesignButton, 0)
        Me.Controls.SetChildIndex(Me.ViewTitleLabel, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.AddButton, 0)
        Me.Controls.SetChildIndex(Me.NamesGrid, 0)
        Me.Controls.SetChildIndex(Me.CloseButton, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.DeleteButton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.PhotoBox, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NamesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ViewTitleLabel As System.Windows.Forms.Label
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents DesignButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents DocumentsButton As System.Windows.Forms.Button
    Friend WithEvents NamesGrid As System.Windows.Forms.DataGridView
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents PhotoBox As System.Windows.Forms.PictureBox
End Class
