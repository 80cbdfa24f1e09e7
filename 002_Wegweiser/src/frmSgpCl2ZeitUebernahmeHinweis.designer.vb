<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSgpCl2ZeitUebernahmeHinweis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSgpCl2ZeitUebernahmeHinweis))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.DontShowAgainCheckBox = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(538, 14)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(29, 64)
        Me.LogoPictureBox.TabIndex = 118
        Me.LogoPictureBox.TabStop = False
        Me.LogoPictureBox.Visible = False
        '
        'DontShowAgainCheckBox
        '
        Me.DontShowAgainCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DontShowAgainCheckBox.AutoSize = True
        Me.DontShowAgainCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DontShowAgainCheckBox.ForeColor = System.Drawing.Color.Black
        Me.DontShowAgainCheckBox.Location = New System.Drawing.Point(16, 147)
        Me.DontShowAgainCheckBox.Name = "chkHinweisAus"
        Me.DontShowAgainCheckBox.Size = New System.Drawing.Size(209, 34)
        Me.DontShowAgainCheckBox.TabIndex = 121
        Me.DontShowAgainCheckBox.Text = "Nachricht beim Start des 'Tool: Excel -> SGP-Klausur II' nicht wieder anzeigen"
        Me.DontShowAgainCheckBox.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(327, 150)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(117, 31)
        Me.OkButton.TabIndex = 122
        Me.OkButton.Text = "Ok"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 14)
        Me.TitleLabel.Name = "lblTitel"
        Me.TitleLabel.Size = New System.Drawing.Size(229, 19)
        Me.TitleLabel.TabIndex = 123
        Me.TitleLabel.Text = "SGP-Klausur II hat geöffnet "
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Location = New System.Drawing.Point(12, 55)
        Me.MessageLabel.Name = "Label2"
        Me.MessageLabel.Size = New System.Drawing.Size(460, 75)
        Me.MessageLabel.TabIndex = 124
        Me.MessageLabel.Text = resources.GetString("Label2.Text")
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(450, 150)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(117, 31)
        Me.CancelButton.TabIndex = 125
        Me.CancelButton.Text = "Abbrechen"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'frmSgpCl2ZeitUebernahmeHinweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(581, 195)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.DontShowAgainCheckBox)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSgpCl2ZeitUebernahmeHinweis"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hinweis !"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LogoPictureBox As PictureBox
    Friend WithEvents DontShowAgainCheckBox As CheckBox
    Friend WithEvents OkButton As Button
    Friend WithEvents TitleLabel As Label
    Friend WithEvents MessageLabel As Label
    Friend Shadows WithEvents CancelButton As Button
End Class
