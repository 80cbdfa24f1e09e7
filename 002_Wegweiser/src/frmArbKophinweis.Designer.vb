<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmArbKophinweis
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArbKophinweis))
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.DontShowAgainCheckBox = New System.Windows.Forms.CheckBox()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Location = New System.Drawing.Point(16, 47)
        Me.MessageLabel.Name = "Label1"
        Me.MessageLabel.Size = New System.Drawing.Size(323, 45)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = "Die Befragung findet als Arbeitsschutzausschusssitzung statt."
        '
        'DontShowAgainCheckBox
        '
        Me.DontShowAgainCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DontShowAgainCheckBox.AutoSize = True
        Me.DontShowAgainCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DontShowAgainCheckBox.ForeColor = System.Drawing.Color.Black
        Me.DontShowAgainCheckBox.Location = New System.Drawing.Point(20, 109)
        Me.DontShowAgainCheckBox.Name = "chkHinweisAus"
        Me.DontShowAgainCheckBox.Size = New System.Drawing.Size(326, 19)
        Me.DontShowAgainCheckBox.TabIndex = 4
        Me.DontShowAgainCheckBox.Text = "Diesen Hinweis in Zukunft nicht mehr anzeigen"
        Me.DontShowAgainCheckBox.UseVisualStyleBackColor = False
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.YesButton.BackColor = System.Drawing.SystemColors.Control
        Me.YesButton.Location = New System.Drawing.Point(384, 102)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(136, 31)
        Me.YesButton.TabIndex = 5
        Me.YesButton.Text = "OK"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.IconPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.IconPictureBox.Location = New System.Drawing.Point(463, 11)
        Me.IconPictureBox.Name = "PictureBox1"
        Me.IconPictureBox.Size = New System.Drawing.Size(34, 64)
        Me.IconPictureBox.TabIndex = 117
        Me.IconPictureBox.TabStop = False
        Me.IconPictureBox.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(16, 13)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(126, 15)
        Me.TitleLabel.TabIndex = 118
        Me.TitleLabel.Text = "Information der GStfin"
        '
        'frmArbKophinweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(537, 147)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.IconPictureBox)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.DontShowAgainCheckBox)
        Me.Controls.Add(Me.MessageLabel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArbKophinweis"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Information"
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MessageLabel As Label
    Friend WithEvents DontShowAgainCheckBox As CheckBox
    Friend WithEvents YesButton As Button
    Friend WithEvents IconPictureBox As PictureBox
    Friend WithEvents TitleLabel As Label
End Class
