Partial Class frmMassLoesch2
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.SaveChoiceBox = New System.Windows.Forms.CheckBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Location = New System.Drawing.Point(14, 55)
        Me.HintLabel.Name = "lblHinweis"
        Me.HintLabel.Size = New System.Drawing.Size(325, 30)
        Me.HintLabel.TabIndex = 25
        Me.HintLabel.Text = "Es werden nun die Gefährdungen aus anderen GBU´s eingesetzt."
        '
        'SaveChoiceBox
        '
        Me.SaveChoiceBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveChoiceBox.AutoSize = True
        Me.SaveChoiceBox.BackColor = System.Drawing.Color.Transparent
        Me.SaveChoiceBox.ForeColor = System.Drawing.Color.Black
        Me.SaveChoiceBox.Location = New System.Drawing.Point(14, 103)
        Me.SaveChoiceBox.Name = "chkSave"
        Me.SaveChoiceBox.Size = New System.Drawing.Size(313, 19)
        Me.SaveChoiceBox.TabIndex = 23
        Me.SaveChoiceBox.Text = "Die aktuellen Tabellen in archivierte Tabellen speichern."
        Me.SaveChoiceBox.UseVisualStyleBackColor = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(14, 14)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(125, 15)
        Me.TitleLabel.TabIndex = 24
        Me.TitleLabel.Text = "Massenbearbeitung"
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.Location = New System.Drawing.Point(167, 131)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(93, 27)
        Me.YesButton.TabIndex = 26
        Me.YesButton.Text = "Ja"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'NoButton
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.Location = New System.Drawing.Point(265, 131)
        Me.NoButton.Name = "btnNein"
        Me.NoButton.Size = New System.Drawing.Size(93, 27)
        Me.NoButton.TabIndex = 27
        Me.NoButton.Text = "Abbrechen"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'frmMassLoesch2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(369, 167)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.SaveChoiceBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMassLoesch2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bestätigung benötigt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HintLabel As Label
    Friend WithEvents SaveChoiceBox As CheckBox
    Friend WithEvents TitleLabel As Label
    Friend WithEvents YesButton As Button
    Friend WithEvents NoButton As Button
End Class
