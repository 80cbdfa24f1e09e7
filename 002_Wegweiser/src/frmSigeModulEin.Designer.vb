<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeModulEin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeModulEin))
        Me.FreeModule1Label = New System.Windows.Forms.Label()
        Me.FreeModule2Label = New System.Windows.Forms.Label()
        Me.FreeModuleComboBox = New System.Windows.Forms.ComboBox()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.Selection1Label = New System.Windows.Forms.Label()
        Me.Selection2Label = New System.Windows.Forms.Label()
        Me.ExistingModuleComboBox = New System.Windows.Forms.ComboBox()
        Me.Step1Label = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HelpPictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FreeModule1Label
        '
        Me.FreeModule1Label.AutoSize = True
        Me.FreeModule1Label.BackColor = System.Drawing.Color.Transparent
        Me.FreeModule1Label.Location = New System.Drawing.Point(14, 50)
        Me.FreeModule1Label.Name = "lblFrei1"
        Me.FreeModule1Label.Size = New System.Drawing.Size(312, 45)
        Me.FreeModule1Label.TabIndex = 0
        Me.FreeModule1Label.Text = "Wählen Sie ein noch nicht verwendetes Modul aus. Es kann später frei bezeichnet w" &
    "erden."
        '
        'FreeModule2Label
        '
        Me.FreeModule2Label.AutoSize = True
        Me.FreeModule2Label.BackColor = System.Drawing.Color.Transparent
        Me.FreeModule2Label.Location = New System.Drawing.Point(365, 48)
        Me.FreeModule2Label.Name = "lblFrei2"
        Me.FreeModule2Label.Size = New System.Drawing.Size(140, 15)
        Me.FreeModule2Label.TabIndex = 1
        Me.FreeModule2Label.Text = "Freie verfügbare Module"
        '
        'FreeModuleComboBox
        '
        Me.FreeModuleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FreeModuleComboBox.FormattingEnabled = True
        Me.FreeModuleComboBox.Location = New System.Drawing.Point(369, 65)
        Me.FreeModuleComboBox.Name = "cboFreieModule"
        Me.FreeModuleComboBox.Size = New System.Drawing.Size(240, 23)
        Me.FreeModuleComboBox.TabIndex = 0
        '
        'AbortButton
        '
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AbortButton.Location = New System.Drawing.Point(520, 157)
        Me.AbortButton.Name = "btnAbbrechen"
        Me.AbortButton.Size = New System.Drawing.Size(149, 30)
        Me.AbortButton.TabIndex = 3
        Me.AbortButton.Text = "Abbrechen"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(369, 157)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(149, 30)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'Selection1Label
        '
        Me.Selection1Label.AutoSize = True
        Me.Selection1Label.BackColor = System.Drawing.Color.Transparent
        Me.Selection1Label.Location = New System.Drawing.Point(14, 109)
        Me.Selection1Label.Name = "lblAuswahl1"
        Me.Selection1Label.Size = New System.Drawing.Size(314, 30)
        Me.Selection1Label.TabIndex = 5
        Me.Selection1Label.Text = "- oder -  Wählen Sie ein vorhandenes Modul aus, welches überarbeitet werden soll."
        Me.Selection1Label.Visible = False
        '
        'Selection2Label
        '
        Me.Selection2Label.AutoSize = True
        Me.Selection2Label.BackColor = System.Drawing.Color.Transparent
        Me.Selection2Label.Location = New System.Drawing.Point(365, 106)
        Me.Selection2Label.Name = "lblAuswahl2"
        Me.Selection2Label.Size = New System.Drawing.Size(109, 15)
        Me.Selection2Label.TabIndex = 6
        Me.Selection2Label.Text = "Module Wegweiser"
        Me.Selection2Label.Visible = False
        '
        'ExistingModuleComboBox
        '
        Me.ExistingModuleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExistingModuleComboBox.FormattingEnabled = True
        Me.ExistingModuleComboBox.Location = New System.Drawing.Point(369, 123)
        Me.ExistingModuleComboBox.Name = "cboVorhandeneModule"
        Me.ExistingModuleComboBox.Size = New System.Drawing.Size(240, 23)
        Me.ExistingModuleComboBox.TabIndex = 1
        Me.ExistingModuleComboBox.Visible = False
        '
        'Step1Label
        '
        Me.Step1Label.AutoSize = True
        Me.Step1Label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Step1Label.Location = New System.Drawing.Point(612, 69)
        Me.Step1Label.Name = "lblSchritt1"
        Me.Step1Label.Size = New System.Drawing.Size(54, 15)
        Me.Step1Label.TabIndex = 8
        Me.Step1Label.Text = "Schritt 1"
        Me.Step1Label.Visible = False
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.NoteLabel.Location = New System.Drawing.Point(612, 126)
        Me.NoteLabel.Name = "Label1"
        Me.NoteLabel.Size = New System.Drawing.Size(54, 15)
        Me.NoteLabel.TabIndex = 9
        Me.NoteLabel.Text = "Schritt 2"
        Me.NoteLabel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(14, 13)
        Me.TitleLabel.Name = "lblTitel"
        Me.TitleLabel.Size = New System.Drawing.Size(187, 15)
        Me.TitleLabel.TabIndex = 10
        Me.TitleLabel.Text = "Erstellung einer Sicherheitsgespräch"
        '
        'HelpPictureBox
        '
        Me.HelpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.HelpPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPictureBox.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPictureBox.Location = New System.Drawing.Point(576, 6)
        Me.HelpPictureBox.Name = "picF1"
        Me.HelpPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.HelpPictureBox.TabIndex = 81
        Me.HelpPictureBox.TabStop = False
        '
        'frmSigeModulEin
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.AbortButton
        Me.ClientSize = New System.Drawing.Size(680, 197)
        Me.Controls.Add(Me.HelpPictureBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.Step1Label)
        Me.Controls.Add(Me.ExistingModuleComboBox)
        Me.Controls.Add(Me.Selection2Label)
        Me.Controls.Add(Me.Selection1Label)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.FreeModuleComboBox)
        Me.Controls.Add(Me.FreeModule2Label)
        Me.Controls.Add(Me.FreeModule1Label)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeModulEin"
        Me.Text = "Sicherheitsgespräch Modulzuordnung"
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FreeModule1Label As Label
    Friend WithEvents FreeModule2Label As Label
    Friend WithEvents FreeModuleComboBox As ComboBox
    Friend WithEvents AbortButton As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents Selection1Label As Label
    Friend WithEvents Selection2Label As Label
    Friend WithEvents ExistingModuleComboBox As ComboBox
    Friend WithEvents Step1Label As Label
    Friend WithEvents NoteLabel As Label
    Friend WithEvents TitleLabel As Label
    Friend WithEvents HelpPictureBox As PictureBox
End Class
