<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeDirKoordLoesch
    Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.HintLabel = New System.Windows.Forms.Label
    Me.SaveCheckBox = New System.Windows.Forms.CheckBox
    Me.YesButton = New System.Windows.Forms.Button
    Me.NoButton = New System.Windows.Forms.Button
    Me.CaptionLabel = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'HintLabel
    '
    Me.HintLabel.AutoSize = True
    Me.HintLabel.BackColor = System.Drawing.Color.Transparent
    Me.HintLabel.Location = New System.Drawing.Point(11, 19)
    Me.HintLabel.Name = "lblHinweis"
    Me.HintLabel.Size = New System.Drawing.Size(333, 60)
    Me.HintLabel.TabIndex = 25
    Me.HintLabel.Text = "Wussten Sie, dass man für die Unterweisungskoordination keine Zugangsdaten / URLm" & _
        "ehr braucht? Es genügt der Name des Unternehmens/Standortes, und eine kurze mün" & _
        "dliche Beschreibung der Art, wie das Unternehmen den Zugang zu den SELDELOR-Informati" & _
        "onen ermöglicht."
    '
    'SaveCheckBox
    '
    Me.SaveCheckBox.AutoSize = True
    Me.SaveCheckBox.BackColor = System.Drawing.Color.Transparent
    Me.SaveCheckBox.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.SaveCheckBox.Location = New System.Drawing.Point(14, 138)
    Me.SaveCheckBox.Name = "chkSave"
    Me.SaveCheckBox.Size = New System.Drawing.Size(313, 19)
    Me.SaveCheckBox.TabIndex = 23
    Me.SaveCheckBox.Text = "Sie wollen ein <User> zur Unterweisungskoordination anlegen...?"
    Me.SaveCheckBox.UseVisualStyleBackColor = False
    '
    'YesButton
    '
    Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.YesButton.Location = New System.Drawing.Point(150, 165)
    Me.YesButton.Name = "btnJa"
    Me.YesButton.Size = New System.Drawing.Size(93, 27)
    Me.YesButton.TabIndex = 26
    Me.YesButton.Text = "Ja"
    Me.YesButton.UseVisualStyleBackColor = True
    '
    'NoButton
    '
    Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.NoButton.Location = New System.Drawing.Point(251, 165)
    Me.NoButton.Name = "btnNein"
    Me.NoButton.Size = New System.Drawing.Size(93, 27)
    Me.NoButton.TabIndex = 27
    Me.NoButton.Text = "Nein"
    Me.NoButton.UseVisualStyleBackColor = True
    '
    'CaptionLabel
    '
    Me.CaptionLabel.AutoSize = True
    Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
    Me.CaptionLabel.Location = New System.Drawing.Point(12, 106)
    Me.CaptionLabel.Name = "Label1"
    Me.CaptionLabel.Size = New System.Drawing.Size(187, 15)
    Me.CaptionLabel.TabIndex = 28
    Me.CaptionLabel.Text = "Soll das Zugangsprofil beibehalten werden?"
    '
    'frmSigeDirKoordLoesch
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(357, 205)
    Me.Controls.Add(Me.CaptionLabel)
    Me.Controls.Add(Me.NoButton)
    Me.Controls.Add(Me.YesButton)
    Me.Controls.Add(Me.HintLabel)
    Me.Controls.Add(Me.SaveCheckBox)
    Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSigeDirKoordLoesch"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Unterweisungskoordination beibehalten"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents HintLabel As System.Windows.Forms.Label
  Friend WithEvents SaveCheckBox As System.Windows.Forms.CheckBox
  Friend WithEvents YesButton As System.Windows.Forms.Button
  Friend WithEvents NoButton As System.Windows.Forms.Button
  Friend WithEvents CaptionLabel As System.Windows.Forms.Label
End Class
