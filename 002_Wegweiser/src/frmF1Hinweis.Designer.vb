<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmF1Hinweis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmF1Hinweis))
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.DontShowAgainCheckBox = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.HelpLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Location = New System.Drawing.Point(12, 45)
        Me.HintLabel.Name = "Label1"
        Me.HintLabel.Size = New System.Drawing.Size(337, 30)
        Me.HintLabel.TabIndex = 0
        Me.HintLabel.Text = "Dieser Hinweis kann im Einstellungsdialog durch Betätigung in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "der ESCAPE Taste deaktiviert werden."
        '
        'DontShowAgainCheckBox
        '
        Me.DontShowAgainCheckBox.AutoSize = True
        Me.DontShowAgainCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DontShowAgainCheckBox.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DontShowAgainCheckBox.Location = New System.Drawing.Point(12, 97)
        Me.DontShowAgainCheckBox.Name = "chkDontShowF1Hint"
        Me.DontShowAgainCheckBox.Size = New System.Drawing.Size(272, 19)
        Me.DontShowAgainCheckBox.TabIndex = 1
        Me.DontShowAgainCheckBox.Text = "Diesen Hinweis nicht mehr anzeigen."
        Me.DontShowAgainCheckBox.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(310, 93)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(85, 25)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "Schließen"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'HelpLabel
        '
        Me.HelpLabel.AutoSize = True
        Me.HelpLabel.BackColor = System.Drawing.Color.Transparent
        Me.HelpLabel.Location = New System.Drawing.Point(12, 9)
        Me.HelpLabel.Name = "lblHilfe"
        Me.HelpLabel.Size = New System.Drawing.Size(87, 15)
        Me.HelpLabel.TabIndex = 3
        Me.HelpLabel.Text = "Hilfe unterwegs."
        '
        'frmF1Hinweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(407, 130)
        Me.Controls.Add(Me.HelpLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.DontShowAgainCheckBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmF1Hinweis"
        Me.ShowInTaskbar = False
        Me.Text = "frmF1Hinweis"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents DontShowAgainCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents HelpLabel As System.Windows.Forms.Label
End Class
