<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMutterschutzHinweis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMutterschutzHinweis))
        Me.OkButton = New System.Windows.Forms.Button()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.DontShowCheckBox = New System.Windows.Forms.CheckBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OkButton.BackColor = System.Drawing.Color.Transparent
        Me.OkButton.Location = New System.Drawing.Point(468, 418)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.OkButton.Name = "btnJa"
        Me.OkButton.Size = New System.Drawing.Size(140, 29)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "Ja"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'InfoLabel
        '
        Me.InfoLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel.BackColor = System.Drawing.SystemColors.Window
        Me.InfoLabel.Location = New System.Drawing.Point(13, 62)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.InfoLabel.Name = "Label1"
        Me.InfoLabel.Size = New System.Drawing.Size(594, 343)
        Me.InfoLabel.TabIndex = 1
        Me.InfoLabel.Text = resources.GetString("Label1.Text")
        '
        'DontShowCheckBox
        '
        Me.DontShowCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DontShowCheckBox.AutoSize = True
        Me.DontShowCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DontShowCheckBox.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DontShowCheckBox.Location = New System.Drawing.Point(16, 424)
        Me.DontShowCheckBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DontShowCheckBox.Name = "chkSave"
        Me.DontShowCheckBox.Size = New System.Drawing.Size(369, 19)
        Me.DontShowCheckBox.TabIndex = 24
        Me.DontShowCheckBox.Text = "Diesen Hinweis in Zukunft nicht mehr einblenden"
        Me.DontShowCheckBox.UseVisualStyleBackColor = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(14, 25)
        Me.TitleLabel.Name = "lblTtl"
        Me.TitleLabel.Size = New System.Drawing.Size(266, 15)
        Me.TitleLabel.TabIndex = 25
        Me.TitleLabel.Text = "Besonderer Kündigungsschutz für werdende Mütter"
        '
        'frmMutterschutzHinweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(632, 460)
        Me.Controls.Add(Me.DontShowCheckBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(648, 499)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(648, 499)
        Me.Name = "frmMutterschutzHinweis"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mutterschutz"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OkButton As Button
    Friend WithEvents InfoLabel As Label
    Friend WithEvents DontShowCheckBox As CheckBox
    Friend WithEvents TitleLabel As Label
End Class
