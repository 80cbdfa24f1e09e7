Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQualiZuweisen
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQualiZuweisen))
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.SaveCheckBox = New System.Windows.Forms.CheckBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.HelpPictureBox = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.InfoPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoPanel.BackColor = System.Drawing.Color.Transparent
        Me.InfoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.InfoPanel.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.InfoPanel.Location = New System.Drawing.Point(335, -1)
        Me.InfoPanel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.InfoPanel.Name = "Panel1"
        Me.InfoPanel.Size = New System.Drawing.Size(70, 46)
        Me.InfoPanel.TabIndex = 1
        '
        'chkSave
        '
        Me.SaveCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveCheckBox.AutoSize = True
        Me.SaveCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SaveCheckBox.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveCheckBox.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SaveCheckBox.Location = New System.Drawing.Point(11, 150)
        Me.SaveCheckBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SaveCheckBox.Name = "chkSave"
        Me.SaveCheckBox.Size = New System.Drawing.Size(257, 18)
        Me.SaveCheckBox.TabIndex = 3
        Me.SaveCheckBox.Text = "Diese Abfrage nicht mehr anzeigen"
        Me.HintToolTip.SetToolTip(Me.SaveCheckBox, "Wenn diese Einstellung aktiviert ist, wird bei Zuweisung der Maßnahme zur Beschaf" &
                "fung keine Eingabeaufforderung mehr angezeigt.")
        Me.SaveCheckBox.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.Location = New System.Drawing.Point(15, 63)
        Me.DescriptionLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DescriptionLabel.Name = "Label1"
        Me.DescriptionLabel.Size = New System.Drawing.Size(390, 31)
        Me.DescriptionLabel.TabIndex = 2
        Me.DescriptionLabel.Text = "Diese Abfrage öffnet den Dialog zur Zuweisung des Qualifizierungsangebotes zur Be" &
    "schaffung."
        '
        'btnNein
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.BackColor = System.Drawing.SystemColors.Control
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoButton.Location = New System.Drawing.Point(146, 119)
        Me.NoButton.Margin = New System.Windows.Forms.Padding(0)
        Me.NoButton.Name = "btnNein"
        Me.NoButton.Size = New System.Drawing.Size(129, 28)
        Me.NoButton.TabIndex = 5
        Me.NoButton.Text = "Keine Beschaffung"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'btnJa
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.BackColor = System.Drawing.SystemColors.Control
        Me.YesButton.Location = New System.Drawing.Point(10, 119)
        Me.YesButton.Margin = New System.Windows.Forms.Padding(0)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(129, 28)
        Me.YesButton.TabIndex = 4
        Me.YesButton.Text = "Zur Beschaffung"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'picF1
        '
        Me.HelpPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.HelpPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPictureBox.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPictureBox.Location = New System.Drawing.Point(293, 13)
        Me.HelpPictureBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.HelpPictureBox.Name = "picF1"
        Me.HelpPictureBox.Size = New System.Drawing.Size(35, 35)
        Me.HelpPictureBox.TabIndex = 30
        Me.HelpPictureBox.TabStop = False
        '
        'lblTtl
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(14, 10)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = "lblTtl"
        Me.TitleLabel.Size = New System.Drawing.Size(86, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Beschaffung"
        '
        'btnAbbrechen
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(282, 119)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CancelButton.Name = "btnAbbrechen"
        Me.CancelButton.Size = New System.Drawing.Size(129, 28)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "&Abbrechen"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'frmQualiZuweisen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(419, 172)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.HelpPictureBox)
        Me.Controls.Add(Me.InfoPanel)
        Me.Controls.Add(Me.SaveCheckBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(435, 211)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(435, 211)
        Me.Name = "frmQualiZuweisen"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Qualifizierungsangebot zuweisen"
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoPanel As Panel
    Friend WithEvents SaveCheckBox As CheckBox
    Friend WithEvents DescriptionLabel As Label
    Friend WithEvents NoButton As Button
    Friend WithEvents YesButton As Button
    Friend WithEvents HelpPictureBox As PictureBox
    Friend WithEvents TitleLabel As Label
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents HintToolTip As ToolTip
End Class
