<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AmsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.EigDokButton = New System.Windows.Forms.Button
        Me.AmsDokButton = New System.Windows.Forms.Button
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.DocumentCheckBox = New System.Windows.Forms.CheckBox
        Me.WegDokButton = New System.Windows.Forms.Button
        Me.StatusGroupBox = New System.Windows.Forms.GroupBox
        Me.WwCircle = New System.Windows.Forms.PictureBox
        Me.EigCircle = New System.Windows.Forms.PictureBox
        Me.AmsCircle = New System.Windows.Forms.PictureBox
        Me.WegCircle = New System.Windows.Forms.PictureBox
        Me.DividerLabel = New System.Windows.Forms.Label
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.RedRadioButton = New jvColoredRadioButton
        Me.HiddenGreenRadioButton = New jvColoredRadioButton
        Me.YellowRadioButton = New jvColoredRadioButton
        Me.GreenRadioButton = New jvColoredRadioButton
        Me.StatusGroupBox.SuspendLayout()
        CType(Me.WwCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EigCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmsCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WegCircle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EigDokButton
        '
        Me.EigDokButton.AllowDrop = True
        Me.EigDokButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EigDokButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EigDokButton.Location = New System.Drawing.Point(542, 4)
        Me.EigDokButton.Margin = New System.Windows.Forms.Padding(0)
        Me.EigDokButton.Name = "btnEigDok"
        Me.EigDokButton.Size = New System.Drawing.Size(82, 29)
        Me.EigDokButton.TabIndex = 2
        Me.EigDokButton.Text = "Öffnen"
        Me.EigDokButton.UseVisualStyleBackColor = True
        '
        'AmsDokButton
        '
        Me.AmsDokButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmsDokButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AmsDokButton.Location = New System.Drawing.Point(665, 4)
        Me.AmsDokButton.Margin = New System.Windows.Forms.Padding(0)
        Me.AmsDokButton.Name = "btnWegDok"
        Me.AmsDokButton.Size = New System.Drawing.Size(82, 29)
        Me.AmsDokButton.TabIndex = 3
        Me.AmsDokButton.Text = "Öffnen"
        Me.AmsDokButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoEllipsis = True
        Me.TitleLabel.Location = New System.Drawing.Point(-2, 4)
        Me.TitleLabel.Name = "lblUSchritt"
        Me.TitleLabel.Size = New System.Drawing.Size(408, 31)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TitleLabel.UseCompatibleTextRendering = True
        '
        'DocumentCheckBox
        '
        Me.DocumentCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentCheckBox.AutoSize = True
        Me.DocumentCheckBox.Enabled = False
        Me.DocumentCheckBox.Location = New System.Drawing.Point(980, 12)
        Me.DocumentCheckBox.Name = "chbxDok"
        Me.DocumentCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.DocumentCheckBox.TabIndex = 5
        Me.DocumentCheckBox.TabStop = False
        Me.DocumentCheckBox.UseVisualStyleBackColor = True
        '
        'WegDokButton
        '
        Me.WegDokButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WegDokButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.WegDokButton.Location = New System.Drawing.Point(420, 4)
        Me.WegDokButton.Margin = New System.Windows.Forms.Padding(0)
        Me.WegDokButton.Name = "btnAMSDok"
        Me.WegDokButton.Size = New System.Drawing.Size(82, 29)
        Me.WegDokButton.TabIndex = 1
        Me.WegDokButton.Text = "Öffnen"
        Me.WegDokButton.UseVisualStyleBackColor = True
        '
        'StatusGroupBox
        '
        Me.StatusGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusGroupBox.Controls.Add(Me.RedRadioButton)
        Me.StatusGroupBox.Controls.Add(Me.HiddenGreenRadioButton)
        Me.StatusGroupBox.Controls.Add(Me.YellowRadioButton)
        Me.StatusGroupBox.Controls.Add(Me.GreenRadioButton)
        Me.StatusGroupBox.Location = New System.Drawing.Point(778, 2)
        Me.StatusGroupBox.Name = "GroupBox1"
        Me.StatusGroupBox.Size = New System.Drawing.Size(175, 29)
        Me.StatusGroupBox.TabIndex = 0
        Me.StatusGroupBox.TabStop = False
        '
        'WwCircle
        '
        Me.WwCircle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WwCircle.Location = New System.Drawing.Point(747, 7)
        Me.WwCircle.Name = "picWwKreis"
        Me.WwCircle.Size = New System.Drawing.Size(23, 21)
        Me.WwCircle.TabIndex = 154
        Me.WwCircle.TabStop = False
        '
        'EigCircle
        '
        Me.EigCircle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EigCircle.Location = New System.Drawing.Point(625, 7)
        Me.EigCircle.Name = "picWegKreis"
        Me.EigCircle.Size = New System.Drawing.Size(23, 21)
        Me.EigCircle.TabIndex = 153
        Me.EigCircle.TabStop = False
        '
        'AmsCircle
        '
        Me.AmsCircle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmsCircle.Location = New System.Drawing.Point(502, 7)
        Me.AmsCircle.Name = "PicEigKreis"
        Me.AmsCircle.Size = New System.Drawing.Size(23, 21)
        Me.AmsCircle.TabIndex = 152
        Me.AmsCircle.TabStop = False
        '
        'WegCircle
        '
        Me.WegCircle.BackColor = System.Drawing.Color.DarkRed
        Me.WegCircle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WegCircle.Location = New System.Drawing.Point(366, 5)
        Me.WegCircle.Margin = New System.Windows.Forms.Padding(0)
        Me.WegCircle.Name = "PicAMSKreis"
        Me.WegCircle.Size = New System.Drawing.Size(15, 14)
        Me.WegCircle.TabIndex = 154
        Me.WegCircle.TabStop = False
        '
        'DividerLabel
        '
        Me.DividerLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DividerLabel.BackColor = System.Drawing.Color.White
        Me.DividerLabel.Font = New System.Drawing.Font("Arial", 2.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DividerLabel.Location = New System.Drawing.Point(2, 37)
        Me.DividerLabel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DividerLabel.Name = "Label9"
        Me.DividerLabel.Size = New System.Drawing.Size(1009, 3)
        Me.DividerLabel.TabIndex = 155
        Me.DividerLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'RedRadioButton
        '
        Me.RedRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.RedRadioButton.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RedRadioButton.Checked = True
        Me.RedRadioButton.Location = New System.Drawing.Point(17, 9)
        Me.RedRadioButton.Name = "jvRbVe"
        Me.RedRadioButton.OffColour = System.Drawing.Color.Empty
        Me.RedRadioButton.OnColour = System.Drawing.Color.Red
        Me.RedRadioButton.Size = New System.Drawing.Size(19, 18)
        Me.RedRadioButton.TabIndex = 0
        Me.RedRadioButton.TabStop = True
        Me.RedRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RedRadioButton.UseVisualStyleBackColor = True
        '
        'HiddenGreenRadioButton
        '
        Me.HiddenGreenRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.HiddenGreenRadioButton.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.HiddenGreenRadioButton.Location = New System.Drawing.Point(188, -1)
        Me.HiddenGreenRadioButton.Name = "jvRbEe"
        Me.HiddenGreenRadioButton.OffColour = System.Drawing.Color.Empty
        Me.HiddenGreenRadioButton.OnColour = System.Drawing.Color.Lime
        Me.HiddenGreenRadioButton.Size = New System.Drawing.Size(19, 18)
        Me.HiddenGreenRadioButton.TabIndex = 3
        Me.HiddenGreenRadioButton.UseVisualStyleBackColor = True
        Me.HiddenGreenRadioButton.Visible = False
        '
        'YellowRadioButton
        '
        Me.YellowRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.YellowRadioButton.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.YellowRadioButton.Location = New System.Drawing.Point(78, 9)
        Me.YellowRadioButton.Name = "jvRbNb"
        Me.YellowRadioButton.OffColour = System.Drawing.Color.Empty
        Me.YellowRadioButton.OnColour = System.Drawing.Color.Yellow
        Me.YellowRadioButton.Size = New System.Drawing.Size(19, 18)
        Me.YellowRadioButton.TabIndex = 1
        Me.YellowRadioButton.UseVisualStyleBackColor = True
        '
        'GreenRadioButton
        '
        Me.GreenRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.GreenRadioButton.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.GreenRadioButton.Location = New System.Drawing.Point(140, 9)
        Me.GreenRadioButton.Name = "jvRbIa"
        Me.GreenRadioButton.OffColour = System.Drawing.Color.Empty
        Me.GreenRadioButton.OnColour = System.Drawing.Color.Lime
        Me.GreenRadioButton.Size = New System.Drawing.Size(17, 18)
        Me.GreenRadioButton.TabIndex = 2
        Me.GreenRadioButton.UseVisualStyleBackColor = True
        '
        'AmsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DividerLabel)
        Me.Controls.Add(Me.StatusGroupBox)
        Me.Controls.Add(Me.WwCircle)
        Me.Controls.Add(Me.EigCircle)
        Me.Controls.Add(Me.AmsCircle)
        Me.Controls.Add(Me.WegDokButton)
        Me.Controls.Add(Me.DocumentCheckBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.EigDokButton)
        Me.Controls.Add(Me.AmsDokButton)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "jvAmsCtl"
        Me.Size = New System.Drawing.Size(1012, 40)
        Me.StatusGroupBox.ResumeLayout(False)
        CType(Me.WwCircle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EigCircle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmsCircle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WegCircle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GreenRadioButton As Wegweiser.jvColoredRadioButton
    Friend WithEvents RedRadioButton As Wegweiser.jvColoredRadioButton
    Friend WithEvents YellowRadioButton As Wegweiser.jvColoredRadioButton
    Friend WithEvents EigDokButton As System.Windows.Forms.Button
    Friend WithEvents AmsDokButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DocumentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WegDokButton As System.Windows.Forms.Button
    Friend WithEvents AmsCircle As System.Windows.Forms.PictureBox
    Friend WithEvents EigCircle As System.Windows.Forms.PictureBox
    Friend WithEvents WwCircle As System.Windows.Forms.PictureBox
    Friend WithEvents WegCircle As System.Windows.Forms.PictureBox
    Friend WithEvents StatusGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HiddenGreenRadioButton As Wegweiser.jvColoredRadioButton
    Friend WithEvents DividerLabel As System.Windows.Forms.Label
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
End Class
