<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpeicherpfade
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpeicherpfade))
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.DbSelectButton = New System.Windows.Forms.Button()
        Me.DbPathGroup = New System.Windows.Forms.GroupBox()
        Me.DbLastUsedRadio = New System.Windows.Forms.RadioButton()
        Me.DbPathBox = New System.Windows.Forms.TextBox()
        Me.DbDefaultRadio = New System.Windows.Forms.RadioButton()
        Me.DbUserPathRadio = New System.Windows.Forms.RadioButton()
        Me.DbAppPathRadio = New System.Windows.Forms.RadioButton()
        Me.DocPathGroup = New System.Windows.Forms.GroupBox()
        Me.DocLastUsedRadio = New System.Windows.Forms.RadioButton()
        Me.DocPathBox = New System.Windows.Forms.TextBox()
        Me.DocSelectButton = New System.Windows.Forms.Button()
        Me.DocDefaultRadio = New System.Windows.Forms.RadioButton()
        Me.DocUserPathRadio = New System.Windows.Forms.RadioButton()
        Me.DocAppPathRadio = New System.Windows.Forms.RadioButton()
        Me.ImpExPathGroup = New System.Windows.Forms.GroupBox()
        Me.ImpExLastUsedRadio = New System.Windows.Forms.RadioButton()
        Me.ImpExPathBox = New System.Windows.Forms.TextBox()
        Me.ImpExSelectButton = New System.Windows.Forms.Button()
        Me.ImpExDefaultRadio = New System.Windows.Forms.RadioButton()
        Me.ImpExUserPathRadio = New System.Windows.Forms.RadioButton()
        Me.ImpExAppPathRadio = New System.Windows.Forms.RadioButton()
        Me.FirmaDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.HelpIcon = New System.Windows.Forms.PictureBox()
        Me.CameraIcon = New System.Windows.Forms.PictureBox()
        Me.ButtonBar = New jvZweiButtons()
        Me.DbPathGroup.SuspendLayout()
        Me.DocPathGroup.SuspendLayout()
        Me.ImpExPathGroup.SuspendLayout()
        CType(Me.HelpIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CameraIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 11)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(195, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "2Base-Dateien / Standard Pfade"
        '
        'DbSelectButton
        '
        Me.DbSelectButton.BackColor = System.Drawing.SystemColors.Control
        Me.DbSelectButton.Location = New System.Drawing.Point(157, 50)
        Me.DbSelectButton.Name = "btnSelPathDB"
        Me.DbSelectButton.Size = New System.Drawing.Size(175, 24)
        Me.DbSelectButton.TabIndex = 4
        Me.DbSelectButton.Text = "Benutzerdefinierter Pfad auswählen"
        Me.HelpTips.SetToolTip(Me.DbSelectButton, "Klicken Sie hier um einen eigenen Speicherpfad für die 2Base Datenbankdateien an" & "zugeben. ")
        Me.DbSelectButton.UseVisualStyleBackColor = True
        '
        'DbPathGroup
        '
        Me.DbPathGroup.BackColor = System.Drawing.Color.Transparent
        Me.DbPathGroup.Controls.Add(Me.DbLastUsedRadio)
        Me.DbPathGroup.Controls.Add(Me.DbPathBox)
        Me.DbPathGroup.Controls.Add(Me.DbSelectButton)
        Me.DbPathGroup.Controls.Add(Me.DbDefaultRadio)
        Me.DbPathGroup.Controls.Add(Me.DbUserPathRadio)
        Me.DbPathGroup.Controls.Add(Me.DbAppPathRadio)
        Me.DbPathGroup.Location = New System.Drawing.Point(10, 67)
        Me.DbPathGroup.Name = "GroupBox1"
        Me.DbPathGroup.Size = New System.Drawing.Size(695, 118)
        Me.DbPathGroup.TabIndex = 2
        Me.DbPathGroup.TabStop = False
        Me.DbPathGroup.Text = "2Base-Datenbank-Dateien"
        Me.HelpTips.SetToolTip(Me.DbPathGroup, "Hier kann der Speicherpfad für die 2Base Datenbankdateien ausgewählt werden. ")
        '
        'DbLastUsedRadio
        '
        Me.DbLastUsedRadio.AutoSize = True
        Me.DbLastUsedRadio.Location = New System.Drawing.Point(342, 27)
        Me.DbLastUsedRadio.Name = "rbtnLstUsdDB"
        Me.DbLastUsedRadio.Size = New System.Drawing.Size(117, 19)
        Me.DbLastUsedRadio.TabIndex = 2
        Me.DbLastUsedRadio.Text = "zuletzt benutzt"
        Me.HelpTips.SetToolTip(Me.DbLastUsedRadio, "Bei dieser Option wird der Pfad angezeigt, welcher beim letzten Öffnen einer 2Bas" &
        "e Datei verwendet wurde.")
        Me.DbLastUsedRadio.UseVisualStyleBackColor = True
        '
        'DbPathBox
        '
        Me.DbPathBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DbPathBox.Location = New System.Drawing.Point(14, 78)
        Me.DbPathBox.Name = "txtSpeicherpfadDB"
        Me.DbPathBox.Size = New System.Drawing.Size(667, 21)
        Me.DbPathBox.TabIndex = 5
        Me.DbPathBox.Text = "C:\"
        '
        'DbDefaultRadio
        '
        Me.DbDefaultRadio.AutoSize = True
        Me.DbDefaultRadio.Location = New System.Drawing.Point(14, 52)
        Me.DbDefaultRadio.Name = "rbtnUsrDefDB"
        Me.DbDefaultRadio.Size = New System.Drawing.Size(117, 19)
        Me.DbDefaultRadio.TabIndex = 3
        Me.DbDefaultRadio.Text = "benutzerdefiniert"
        Me.HelpTips.SetToolTip(Me.DbDefaultRadio, "Bei dieser Option können Sie einen eigenen Pfad angeben.")
        Me.DbDefaultRadio.UseVisualStyleBackColor = True
        '
        'DbUserPathRadio
        '
        Me.DbUserPathRadio.AutoSize = True
        Me.DbUserPathRadio.Location = New System.Drawing.Point(211, 27)
        Me.DbUserPathRadio.Name = "rbtnUsrPathDB"
        Me.DbUserPathRadio.Size = New System.Drawing.Size(110, 19)
        Me.DbUserPathRadio.TabIndex = 1
        Me.DbUserPathRadio.Text = "Benutzerpfad"
        Me.HelpTips.SetToolTip(Me.DbUserPathRadio, "Bei dieser Option wird Ihr Benutzerpfad verwendet.")
        Me.DbUserPathRadio.UseVisualStyleBackColor = True
        '
        'DbAppPathRadio
        '
        Me.DbAppPathRadio.AutoSize = True
        Me.DbAppPathRadio.Location = New System.Drawing.Point(14, 27)
        Me.DbAppPathRadio.Name = "rbtnAppPathDB"
        Me.DbAppPathRadio.Size = New System.Drawing.Size(158, 19)
        Me.DbAppPathRadio.TabIndex = 0
        Me.DbAppPathRadio.Text = "Programminstallationspfad"
        Me.HelpTips.SetToolTip(Me.DbAppPathRadio, "Bei dieser Option wird der Pfad der Programminstallation für den Speicherort verwen" &
        "det.")
        Me.DbAppPathRadio.UseVisualStyleBackColor = True
        '
        'DocPathGroup
        '
        Me.DocPathGroup.BackColor = System.Drawing.Color.Transparent
        Me.DocPathGroup.Controls.Add(Me.DocLastUsedRadio)
        Me.DocPathGroup.Controls.Add(Me.DocPathBox)
        Me.DocPathGroup.Controls.Add(Me.DocSelectButton)
        Me.DocPathGroup.Controls.Add(Me.DocDefaultRadio)
        Me.DocPathGroup.Controls.Add(Me.DocUserPathRadio)
        Me.DocPathGroup.Controls.Add(Me.DocAppPathRadio)
        Me.DocPathGroup.Location = New System.Drawing.Point(10, 192)
        Me.DocPathGroup.Name = "GroupBox2"
        Me.DocPathGroup.Size = New System.Drawing.Size(695, 118)
        Me.DocPathGroup.TabIndex = 3
        Me.DocPathGroup.TabStop = False
        Me.DocPathGroup.Text = "2Base-Dokumentationspfad"
        Me.HelpTips.SetToolTip(Me.DocPathGroup, "Hier kann ein Sammelpfad für 2Base Dokumentation erstellt werden.")
        '
        'DocLastUsedRadio
        '
        Me.DocLastUsedRadio.AutoSize = True
        Me.DocLastUsedRadio.Location = New System.Drawing.Point(342, 27)
        Me.DocLastUsedRadio.Name = "rbtnLstUsdDoc"
        Me.DocLastUsedRadio.Size = New System.Drawing.Size(117, 19)
        Me.DocLastUsedRadio.TabIndex = 2
        Me.DocLastUsedRadio.Text = "zuletzt benutzt"
        Me.HelpTips.SetToolTip(Me.DocLastUsedRadio, "Bei dieser Option wird der Pfad angezeigt, welcher beim letzten Öffnen einer 2Bas" &
        "e Datei verwendet wurde.")
        Me.DocLastUsedRadio.UseVisualStyleBackColor = True
        '
        'DocPathBox
        '
        Me.DocPathBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DocPathBox.Location = New System.Drawing.Point(14, 78)
        Me.DocPathBox.Name = "txtSpeicherpfadDoc"
        Me.DocPathBox.Size = New System.Drawing.Size(667, 21)
        Me.DocPathBox.TabIndex = 5
        Me.DocPathBox.Text = ""
        '
        'DocSelectButton
        '
        Me.DocSelectButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocSelectButton.Location = New System.Drawing.Point(163, 49)
        Me.DocSelectButton.Name = "btnSelPathDoc"
        Me.DocSelectButton.Size = New System.Drawing.Size(175, 24)
        Me.DocSelectButton.TabIndex = 4
        Me.DocSelectButton.Text = "Benutzerdefinierter Pfad auswählen"
        Me.HelpTips.SetToolTip(Me.DocSelectButton, "Klicken Sie hier um einen eigenen Speicherpfad für die automatischen Datensicherun" &
        "gen anzugeben.")
        Me.DocSelectButton.UseVisualStyleBackColor = True
        '
        'DocDefaultRadio
        '
        Me.DocDefaultRadio.AutoSize = True
        Me.DocDefaultRadio.Location = New System.Drawing.Point(14, 52)
        Me.DocDefaultRadio.Name = "rbtnUsrDefDoc"
        Me.DocDefaultRadio.Size = New System.Drawing.Size(117, 19)
        Me.DocDefaultRadio.TabIndex = 3
        Me.DocDefaultRadio.Text = "benutzerdefiniert"
        Me.HelpTips.SetToolTip(Me.DocDefaultRadio, "Bei dieser Option können Sie einen eigenen Pfad angeben.")
        Me.DocDefaultRadio.UseVisualStyleBackColor = True
        '
        'DocUserPathRadio
        '
        Me.DocUserPathRadio.AutoSize = True
        Me.DocUserPathRadio.Location = New System.Drawing.Point(211, 27)
        Me.DocUserPathRadio.Name = "rbtnUsrPathDoc"
        Me.DocUserPathRadio.Size = New System.Drawing.Size(110, 19)
        Me.DocUserPathRadio.TabIndex = 1
        Me.DocUserPathRadio.Text = "Benutzerpfad"
        Me.HelpTips.SetToolTip(Me.DocUserPathRadio, "Bei dieser Option wird Ihr Benutzerpfad verwendet.")
        Me.DocUserPathRadio.UseVisualStyleBackColor = True
        '
        'DocAppPathRadio
        '
        Me.DocAppPathRadio.AutoSize = True
        Me.DocAppPathRadio.Location = New System.Drawing.Point(14, 27)
        Me.DocAppPathRadio.Name = "rbtnAppPathDoc"
        Me.DocAppPathRadio.Size = New System.Drawing.Size(158, 19)
        Me.DocAppPathRadio.TabIndex = 0
        Me.DocAppPathRadio.Text = "Programminstallationspfad"
        Me.HelpTips.SetToolTip(Me.DocAppPathRadio, "Bei dieser Option wird der Pfad der Programminstallation für den Speicherort verwen" &
        "det.")
        Me.DocAppPathRadio.UseVisualStyleBackColor = True
        '
        'ImpExPathGroup
        '
        Me.ImpExPathGroup.BackColor = System.Drawing.Color.Transparent
        Me.ImpExPathGroup.Controls.Add(Me.ImpExLastUsedRadio)
        Me.ImpExPathGroup.Controls.Add(Me.ImpExPathBox)
        Me.ImpExPathGroup.Controls.Add(Me.ImpExSelectButton)
        Me.ImpExPathGroup.Controls.Add(Me.ImpExDefaultRadio)
        Me.ImpExPathGroup.Controls.Add(Me.ImpExUserPathRadio)
        Me.ImpExPathGroup.Controls.Add(Me.ImpExAppPathRadio)
        Me.ImpExPathGroup.Location = New System.Drawing.Point(10, 316)
        Me.ImpExPathGroup.Name = "GroupBox3"
        Me.ImpExPathGroup.Size = New System.Drawing.Size(695, 118)
        Me.ImpExPathGroup.TabIndex = 4
        Me.ImpExPathGroup.TabStop = False
        Me.ImpExPathGroup.Text = "Import- / Export-Pfad"
        Me.HelpTips.SetToolTip(Me.ImpExPathGroup, "Hier kann ein Sammelpfad für die Import- und Exportdateien erstellt werden. Dort k" &
        "önnten Quellbeziehungsweise Zieldateien abgelegt werden.")
        '
        'ImpExLastUsedRadio
        '
        Me.ImpExLastUsedRadio.AutoSize = True
        Me.ImpExLastUsedRadio.Location = New System.Drawing.Point(342, 27)
        Me.ImpExLastUsedRadio.Name = "rbtnLstUsdImpEx"
        Me.ImpExLastUsedRadio.Size = New System.Drawing.Size(117, 19)
        Me.ImpExLastUsedRadio.TabIndex = 2
        Me.ImpExLastUsedRadio.Text = "zuletzt benutzt"
        Me.HelpTips.SetToolTip(Me.ImpExLastUsedRadio, "Bei dieser Option wird der Pfad angezeigt, welcher beim letzten Öffnen einer 2Bas" &
        "e Datei verwendet wurde.")
        Me.ImpExLastUsedRadio.UseVisualStyleBackColor = True
        '
        'ImpExPathBox
        '
        Me.ImpExPathBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ImpExPathBox.Location = New System.Drawing.Point(14, 78)
        Me.ImpExPathBox.Name = "txtSpeicherpfadImpEx"
        Me.ImpExPathBox.Size = New System.Drawing.Size(667, 21)
        Me.ImpExPathBox.TabIndex = 5
        Me.ImpExPathBox.Text = ""
        '
        'ImpExSelectButton
        '
        Me.ImpExSelectButton.BackColor = System.Drawing.SystemColors.Control
        Me.ImpExSelectButton.Location = New System.Drawing.Point(163, 49)
        Me.ImpExSelectButton.Name = "btnSelPathImpEx"
        Me.ImpExSelectButton.Size = New System.Drawing.Size(175, 24)
        Me.ImpExSelectButton.TabIndex = 4
        Me.ImpExSelectButton.Text = "Benutzerdefinierter Pfad auswählen"
        Me.HelpTips.SetToolTip(Me.ImpExSelectButton, "Klicken Sie hier um einen eigenen Speicherpfad für die automatischen Datensicherun" &
        "gen anzugeben.")
        Me.ImpExSelectButton.UseVisualStyleBackColor = True
        '
        'ImpExDefaultRadio
        '
        Me.ImpExDefaultRadio.AutoSize = True
        Me.ImpExDefaultRadio.Location = New System.Drawing.Point(14, 52)
        Me.ImpExDefaultRadio.Name = "rbtnUsrDefImpEx"
        Me.ImpExDefaultRadio.Size = New System.Drawing.Size(117, 19)
        Me.ImpExDefaultRadio.TabIndex = 3
        Me.ImpExDefaultRadio.Text = "benutzerdefiniert"
        Me.HelpTips.SetToolTip(Me.ImpExDefaultRadio, "Bei dieser Option können Sie einen eigenen Pfad angeben.")
        Me.ImpExDefaultRadio.UseVisualStyleBackColor = True
        '
        'ImpExUserPathRadio
        '
        Me.ImpExUserPathRadio.AutoSize = True
        Me.ImpExUserPathRadio.Location = New System.Drawing.Point(211, 27)
        Me.ImpExUserPathRadio.Name = "rbtnUsrPathImpEx"
        Me.ImpExUserPathRadio.Size = New System.Drawing.Size(110, 19)
        Me.ImpExUserPathRadio.TabIndex = 1
        Me.ImpExUserPathRadio.Text = "Benutzerpfad"
        Me.HelpTips.SetToolTip(Me.ImpExUserPathRadio, "Bei dieser Option wird Ihr Benutzerpfad verwendet.")
        Me.ImpExUserPathRadio.UseVisualStyleBackColor = True
        '
        'ImpExAppPathRadio
        '
        Me.ImpExAppPathRadio.AutoSize = True
        Me.ImpExAppPathRadio.Location = New System.Drawing.Point(14, 27)
        Me.ImpExAppPathRadio.Name = "rbtnAppPathImpEx"
        Me.ImpExAppPathRadio.Size = New System.Drawing.Size(158, 19)
        Me.ImpExAppPathRadio.TabIndex = 0
        Me.ImpExAppPathRadio.Text = "Programminstallationspfad"
        Me.HelpTips.SetToolTip(Me.ImpExAppPathRadio, "Bei dieser Option wird der Pfad der Programminstallation für den Speicherort verwen" &
        "det.")
        Me.ImpExAppPathRadio.UseVisualStyleBackColor = True
        '
        'FirmaDialog
        '
        Me.FirmaDialog.FileName = ResourceStrings.LookupString(182885)
        '
        'ImagePanel
        '
        Me.ImagePanel.BackColor = System.Drawing.Color.Transparent
        Me.ImagePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ImagePanel.Location = New System.Drawing.Point(591, 0)
        Me.ImagePanel.Name = "Panel2"
        Me.ImagePanel.Size = New System.Drawing.Size(100, 50)
        Me.ImagePanel.TabIndex = 1
        '
        'HelpIcon
        '
        Me.HelpIcon.BackColor = System.Drawing.Color.Transparent
        Me.HelpIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpIcon.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpIcon.Location = New System.Drawing.Point(543, 13)
        Me.HelpIcon.Name = "picF1"
        Me.HelpIcon.Size = New System.Drawing.Size(33, 24)
        Me.HelpIcon.TabIndex = 90
        Me.HelpIcon.TabStop = False
        '
        'CameraIcon
        '
        Me.CameraIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CameraIcon.BackColor = System.Drawing.Color.Transparent
        Me.CameraIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraIcon.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraIcon.Location = New System.Drawing.Point(503, 13)
        Me.CameraIcon.Name = "picCam"
        Me.CameraIcon.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraIcon.Size = New System.Drawing.Size(33, 24)
        Me.CameraIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraIcon.TabIndex = 92
        Me.CameraIcon.TabStop = False
        Me.CameraIcon.Visible = False
        '
        'ButtonBar
        '
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(355, 445)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 6
        '
        'frmSpeicherpfade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(720, 491)
        Me.Controls.Add(Me.CameraIcon)
        Me.Controls.Add(Me.HelpIcon)
        Me.Controls.Add(Me.ImpExPathGroup)
        Me.Controls.Add(Me.DocPathGroup)
        Me.Controls.Add(Me.DbPathGroup)
        Me.Controls.Add(Me.ImagePanel)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.TitleLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.Wegweiser.My.MySettings.Default, "frmFirma", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmFirma
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpeicherpfade"
        Me.ShowInTaskbar = False
        Me.Text = "Speicherpfade ändern"
        Me.DbPathGroup.ResumeLayout(False)
        Me.DbPathGroup.PerformLayout()
        Me.DocPathGroup.ResumeLayout(False)
        Me.DocPathGroup.PerformLayout()
        Me.ImpExPathGroup.ResumeLayout(False)
        Me.ImpExPathGroup.PerformLayout()
        CType(Me.HelpIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CameraIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HelpTips As System.Windows.Forms.ToolTip
    Friend WithEvents FirmaDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents ImagePanel As System.Windows.Forms.Panel
    Friend WithEvents DbPathGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DbDefaultRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DbUserPathRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DbAppPathRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DbSelectButton As System.Windows.Forms.Button
    Friend WithEvents DbPathBox As System.Windows.Forms.TextBox
    Friend WithEvents DocPathGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DocPathBox As System.Windows.Forms.TextBox
    Friend WithEvents DocSelectButton As System.Windows.Forms.Button
    Friend WithEvents DocDefaultRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DocUserPathRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DocAppPathRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ImpExPathGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ImpExPathBox As System.Windows.Forms.TextBox
    Friend WithEvents ImpExSelectButton As System.Windows.Forms.Button
    Friend WithEvents ImpExDefaultRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ImpExUserPathRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ImpExAppPathRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DbLastUsedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DocLastUsedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ImpExLastUsedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents HelpIcon As System.Windows.Forms.PictureBox
    Friend WithEvents CameraIcon As System.Windows.Forms.PictureBox
End Class
