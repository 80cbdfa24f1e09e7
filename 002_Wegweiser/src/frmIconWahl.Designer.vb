<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIconWahl
      Inherits System.Windows.Forms.Form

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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIconWahl))
            Me.TitleLabel = New System.Windows.Forms.Label()
            Me.PreviewPicture = New System.Windows.Forms.PictureBox()
            Me.IconGrid = New System.Windows.Forms.DataGridView()
            Me.LogoPanel = New System.Windows.Forms.Panel()
            Me.FreeButton = New System.Windows.Forms.Button()
            Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
            Me.StandardButton = New System.Windows.Forms.Button()
            Me.IconsGroupBox = New System.Windows.Forms.GroupBox()
            Me.OriginalLabel = New System.Windows.Forms.Label()
            Me.picF1 = New System.Windows.Forms.PictureBox()
            Me.ButtonPanel = New Wegweiser.jvZweiButtons()
            CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.IconGrid, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.IconsGroupBox.SuspendLayout()
            CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'TitleLabel
            '
            Me.TitleLabel.AutoSize = True
            Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
            Me.TitleLabel.Location = New System.Drawing.Point(39, 69)
            Me.TitleLabel.Name = "Label1"
            Me.TitleLabel.Size = New System.Drawing.Size(81, 15)
            Me.TitleLabel.TabIndex = 13
            Me.TitleLabel.Text = "Aktuelles Bild:"
            '
            'PreviewPicture
            '
            Me.PreviewPicture.BackColor = System.Drawing.SystemColors.Window
            Me.PreviewPicture.Location = New System.Drawing.Point(23, 87)
            Me.PreviewPicture.Name = "AktBild"
            Me.PreviewPicture.Size = New System.Drawing.Size(174, 133)
            Me.PreviewPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
            Me.PreviewPicture.TabIndex = 12
            Me.PreviewPicture.TabStop = False
            '
            'IconGrid
            '
            Me.IconGrid.AllowUserToAddRows = False
            Me.IconGrid.AllowUserToDeleteRows = False
            Me.IconGrid.AllowUserToResizeColumns = False
            Me.IconGrid.AllowUserToResizeRows = False
            Me.IconGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
            Me.IconGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
            Me.IconGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            Me.IconGrid.ColumnHeadersVisible = False
            Me.IconGrid.Dock = System.Windows.Forms.DockStyle.Fill
            Me.IconGrid.Location = New System.Drawing.Point(3, 17)
            Me.IconGrid.MultiSelect = False
            Me.IconGrid.Name = "dgvIcons"
            Me.IconGrid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            Me.IconGrid.RowHeadersVisible = False
            Me.IconGrid.RowTemplate.Height = 50
            Me.IconGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.IconGrid.Size = New System.Drawing.Size(132, 226)
            Me.IconGrid.TabIndex = 15
            '
            'LogoPanel
            '
            Me.LogoPanel.BackColor = System.Drawing.Color.Transparent
            Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
            Me.LogoPanel.Location = New System.Drawing.Point(298, 0)
            Me.LogoPanel.Name = "Panel2"
            Me.LogoPanel.Size = New System.Drawing.Size(108, 52)
            Me.LogoPanel.TabIndex = 17
            '
            'FreeButton
            '
            Me.FreeButton.Location = New System.Drawing.Point(23, 277)
            Me.FreeButton.Name = "btnfrei"
            Me.FreeButton.Size = New System.Drawing.Size(174, 34)
            Me.FreeButton.TabIndex = 19
            Me.FreeButton.Text = "Keinen Icon verwenden"
            Me.FreeButton.UseVisualStyleBackColor = True
            '
            'FileDialog
            '
            Me.FileDialog.FileName = "OpenFileDialog1"
            '
            'StandardButton
            '
            Me.StandardButton.Location = New System.Drawing.Point(23, 240)
            Me.StandardButton.Name = "btnStandard"
            Me.StandardButton.Size = New System.Drawing.Size(174, 34)
            Me.StandardButton.TabIndex = 20
            Me.StandardButton.Text = "Standardicon verwenden"
            Me.StandardButton.UseVisualStyleBackColor = True
            '
            'IconsGroupBox
            '
            Me.IconsGroupBox.BackColor = System.Drawing.Color.Transparent
            Me.IconsGroupBox.Controls.Add(Me.IconGrid)
            Me.IconsGroupBox.Location = New System.Drawing.Point(247, 69)
            Me.IconsGroupBox.Name = "GroupBox1"
            Me.IconsGroupBox.Size = New System.Drawing.Size(138, 246)
            Me.IconsGroupBox.TabIndex = 38
            Me.IconsGroupBox.TabStop = False
            Me.IconsGroupBox.Text = "Icon aus Ordner wählen:"
            '
            'OriginalLabel
            '
            Me.OriginalLabel.AutoEllipsis = True
            Me.OriginalLabel.AutoSize = True
            Me.OriginalLabel.BackColor = System.Drawing.Color.Transparent
            Me.OriginalLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.OriginalLabel.Location = New System.Drawing.Point(7, 10)
            Me.OriginalLabel.MaximumSize = New System.Drawing.Size(265, 16)
            Me.OriginalLabel.Name = "lblOrgEh"
            Me.OriginalLabel.Size = New System.Drawing.Size(64, 14)
            Me.OriginalLabel.TabIndex = 39
            Me.OriginalLabel.Text = "Katalogname"
            '
            'picF1
            '
            Me.picF1.BackColor = System.Drawing.Color.Transparent
            Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
            Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
            Me.picF1.Location = New System.Drawing.Point(251, 6)
            Me.picF1.Name = "picF1"
            Me.picF1.Size = New System.Drawing.Size(44, 30)
            Me.picF1.TabIndex = 111
            Me.picF1.TabStop = False
            '
            'ButtonPanel
            '
            Me.ButtonPanel.AutoSize = True
            Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
            Me.ButtonPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ButtonPanel.HasChanged = False
            Me.ButtonPanel.Location = New System.Drawing.Point(49, 326)
            Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
            Me.ButtonPanel.Name = "ctlDreiButtons"
            Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
            Me.ButtonPanel.TabIndex = 37
            '
            'frmIconWahl
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.ClientSize = New System.Drawing.Size(409, 365)
            Me.Controls.Add(Me.picF1)
            Me.Controls.Add(Me.OriginalLabel)
            Me.Controls.Add(Me.IconsGroupBox)
            Me.Controls.Add(Me.ButtonPanel)
            Me.Controls.Add(Me.StandardButton)
            Me.Controls.Add(Me.FreeButton)
            Me.Controls.Add(Me.LogoPanel)
            Me.Controls.Add(Me.TitleLabel)
            Me.Controls.Add(Me.PreviewPicture)
            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmIconWahl"
            Me.Text = "Pfad/Icon bearbeiten"
            CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.IconGrid, System.ComponentModel.ISupportInitialize).EndInit()
            Me.IconsGroupBox.ResumeLayout(False)
            CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents IconGrid As System.Windows.Forms.DataGridView
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents FreeButton As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StandardButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPanel As jvZweiButtons
    Friend WithEvents IconsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OriginalLabel As System.Windows.Forms.Label
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
End Class
