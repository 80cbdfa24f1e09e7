<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServicePacks
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing Then
                If (Not (components) Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServicePacks))
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.IntervalGroup = New System.Windows.Forms.GroupBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.NeverRadio = New System.Windows.Forms.RadioButton()
        Me.SixMonthsRadio = New System.Windows.Forms.RadioButton()
        Me.ThreeMonthsRadio = New System.Windows.Forms.RadioButton()
        Me.OneMonthRadio = New System.Windows.Forms.RadioButton()
        Me.InfoPicture = New System.Windows.Forms.PictureBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.CheckUpdateButton = New System.Windows.Forms.Button()
        Me.FirmaFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.ProgVerLabel = New System.Windows.Forms.Label()
        Me.SppLabel = New System.Windows.Forms.Label()
        Me.SpUpdateLabel = New System.Windows.Forms.Label()
        Me.LastDownloadLabel = New System.Windows.Forms.Label()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.AutoModeLabel = New System.Windows.Forms.Label()
        Me.LastDownloadValueLabel = New System.Windows.Forms.Label()
        Me.SpUpdateValueLabel = New System.Windows.Forms.Label()
        Me.SppValueLabel = New System.Windows.Forms.Label()
        Me.ProgVerValueLabel = New System.Windows.Forms.Label()
        Me.InfoGroup = New System.Windows.Forms.GroupBox()
        Me.PrivacyLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.IntervalGroup.SuspendLayout()
        CType(Me.InfoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InfoGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 11)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(296, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Aktualisierung und Support"
        '
        'IntervalGroup
        '
        Me.IntervalGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IntervalGroup.BackColor = System.Drawing.Color.Transparent
        Me.IntervalGroup.Controls.Add(Me.HintLabel)
        Me.IntervalGroup.Controls.Add(Me.NeverRadio)
        Me.IntervalGroup.Controls.Add(Me.SixMonthsRadio)
        Me.IntervalGroup.Controls.Add(Me.ThreeMonthsRadio)
        Me.IntervalGroup.Controls.Add(Me.OneMonthRadio)
        Me.IntervalGroup.Location = New System.Drawing.Point(11, 238)
        Me.IntervalGroup.Name = "GroupBox1"
        Me.IntervalGroup.Size = New System.Drawing.Size(609, 101)
        Me.IntervalGroup.TabIndex = 3
        Me.IntervalGroup.TabStop = False
        Me.IntervalGroup.Text = "Suche automatisch nach Updates:"
        Me.HelpToolTip.SetToolTip(Me.IntervalGroup, "Die Suche nach aktualisierten Programm- und Datendateien setzt das Vorhandensein " &
        "einer Internetverbindung voraus.")
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(20, 24)
        Me.HintLabel.Name = "Label2"
        Me.HintLabel.Size = New System.Drawing.Size(459, 30)
        Me.HintLabel.TabIndex = 0
        Me.HintLabel.Text = "Die Einstellung entscheidet, ob und wann das Programm selbständig, im Intervall v" &
        "on 1, 3 oder 6 Monaten, im Hintergrund nach einer aktuellen Datei suchen soll." &
        ""
        '
        'NeverRadio
        '
        Me.NeverRadio.AutoSize = True
        Me.NeverRadio.Checked = True
        Me.NeverRadio.Location = New System.Drawing.Point(496, 67)
        Me.NeverRadio.Name = "rbtnNever"
        Me.NeverRadio.Size = New System.Drawing.Size(72, 19)
        Me.NeverRadio.TabIndex = 4
        Me.NeverRadio.TabStop = True
        Me.NeverRadio.Text = "Niemals"
        Me.NeverRadio.UseVisualStyleBackColor = True
        '
        'SixMonthsRadio
        '
        Me.SixMonthsRadio.AutoSize = True
        Me.SixMonthsRadio.Checked = True
        Me.SixMonthsRadio.Location = New System.Drawing.Point(337, 67)
        Me.SixMonthsRadio.Name = "rbtn6Mnt"
        Me.SixMonthsRadio.Size = New System.Drawing.Size(75, 19)
        Me.SixMonthsRadio.TabIndex = 3
        Me.SixMonthsRadio.TabStop = True
        Me.SixMonthsRadio.Text = "6 Monate"
        Me.SixMonthsRadio.UseVisualStyleBackColor = True
        '
        'ThreeMonthsRadio
        '
        Me.ThreeMonthsRadio.AutoSize = True
        Me.ThreeMonthsRadio.Location = New System.Drawing.Point(180, 67)
        Me.ThreeMonthsRadio.Name = "rbtn3Mnt"
        Me.ThreeMonthsRadio.Size = New System.Drawing.Size(75, 19)
        Me.ThreeMonthsRadio.TabIndex = 2
        Me.ThreeMonthsRadio.Text = "3 Monate"
        Me.ThreeMonthsRadio.UseVisualStyleBackColor = True
        '
        'OneMonthRadio
        '
        Me.OneMonthRadio.AutoSize = True
        Me.OneMonthRadio.Location = New System.Drawing.Point(26, 67)
        Me.OneMonthRadio.Name = "rbtn1Mnt"
        Me.OneMonthRadio.Size = New System.Drawing.Size(68, 19)
        Me.OneMonthRadio.TabIndex = 1
        Me.OneMonthRadio.Text = "1 Monat"
        Me.OneMonthRadio.UseVisualStyleBackColor = True
        '
        'InfoPicture
        '
        Me.InfoPicture.BackColor = System.Drawing.Color.Transparent
        Me.InfoPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InfoPicture.Image = CType(resources.GetObject("BildRab10.Image"), System.Drawing.Image)
        Me.InfoPicture.Location = New System.Drawing.Point(491, 11)
        Me.InfoPicture.Name = "BildRab10"
        Me.InfoPicture.Size = New System.Drawing.Size(26, 26)
        Me.InfoPicture.TabIndex = 118
        Me.InfoPicture.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.InfoPicture, "Updates sind kostenfrei!")
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(445, 368)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(175, 32)
        Me.btnOK.TabIndex = 119
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.btnOK, "Dialog schließen")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'CheckUpdateButton
        '
        Me.CheckUpdateButton.BackColor = System.Drawing.SystemColors.Control
        Me.CheckUpdateButton.Location = New System.Drawing.Point(422, 112)
        Me.CheckUpdateButton.Name = "btnChkUpd"
        Me.CheckUpdateButton.Size = New System.Drawing.Size(175, 25)
        Me.CheckUpdateButton.TabIndex = 12
        Me.CheckUpdateButton.Text = "Updates suchen"
        Me.HelpToolTip.SetToolTip(Me.CheckUpdateButton, "Auf neue Updates überprüfen")
        Me.CheckUpdateButton.UseVisualStyleBackColor = True
        '
        'FirmaFileDialog
        '
        Me.FirmaFileDialog.FileName = "OpenFileDialog1"
        '
        'LogoPanel
        '
        Me.LogoPanel.BackColor = System.Drawing.Color.Transparent
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPanel.Location = New System.Drawing.Point(522, 0)
        Me.LogoPanel.Name = "Panel2"
        Me.LogoPanel.Size = New System.Drawing.Size(100, 50)
        Me.LogoPanel.TabIndex = 1
        '
        'ProgVerLabel
        '
        Me.ProgVerLabel.AutoSize = True
        Me.ProgVerLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProgVerLabel.Location = New System.Drawing.Point(21, 33)
        Me.ProgVerLabel.Name = "lblProgVer"
        Me.ProgVerLabel.Size = New System.Drawing.Size(109, 15)
        Me.ProgVerLabel.TabIndex = 0
        Me.ProgVerLabel.Text = "Programmversion:"
        '
        'SppLabel
        '
        Me.SppLabel.AutoSize = True
        Me.SppLabel.BackColor = System.Drawing.Color.Transparent
        Me.SppLabel.Location = New System.Drawing.Point(21, 61)
        Me.SppLabel.Name = "lblSpp"
        Me.SppLabel.Size = New System.Drawing.Size(143, 15)
        Me.SppLabel.TabIndex = 3
        Me.SppLabel.Text = "Support-Service-Pack:"
        '
        'SpUpdateLabel
        '
        Me.SpUpdateLabel.AutoSize = True
        Me.SpUpdateLabel.BackColor = System.Drawing.Color.Transparent
        Me.SpUpdateLabel.Location = New System.Drawing.Point(21, 89)
        Me.SpUpdateLabel.Name = "lblSpUpd"
        Me.SpUpdateLabel.Size = New System.Drawing.Size(139, 15)
        Me.SpUpdateLabel.TabIndex = 6
        Me.SpUpdateLabel.Text = "Datendatei aktualisiert:"
        '
        'LastDownloadLabel
        '
        Me.LastDownloadLabel.AutoSize = True
        Me.LastDownloadLabel.BackColor = System.Drawing.Color.Transparent
        Me.LastDownloadLabel.Location = New System.Drawing.Point(21, 117)
        Me.LastDownloadLabel.Name = "lblLastDwn"
        Me.LastDownloadLabel.Size = New System.Drawing.Size(149, 15)
        Me.LastDownloadLabel.TabIndex = 9
        Me.LastDownloadLabel.Text = "letzter Download am:"
        '
        'UpdateButton
        '
        Me.UpdateButton.Location = New System.Drawing.Point(34, 373)
        Me.UpdateButton.Name = "btnUpd"
        Me.UpdateButton.Size = New System.Drawing.Size(175, 25)
        Me.UpdateButton.TabIndex = 7
        Me.UpdateButton.Text = "Aktuelle Dateien laden"
        Me.UpdateButton.UseVisualStyleBackColor = True
        Me.UpdateButton.Visible = False
        '
        'AutoModeLabel
        '
        Me.AutoModeLabel.AutoSize = True
        Me.AutoModeLabel.BackColor = System.Drawing.Color.Transparent
        Me.AutoModeLabel.Location = New System.Drawing.Point(21, 342)
        Me.AutoModeLabel.Name = "lblAutomode"
        Me.AutoModeLabel.Size = New System.Drawing.Size(536, 30)
        Me.AutoModeLabel.TabIndex = 4
        Me.AutoModeLabel.Text = "Das Programm fordert Sie automatisch auf, wenn Updates (Datendateien oder Service" &
    "-Packs) verfügbar sind."
        '
        'LastDownloadValueLabel
        '
        Me.LastDownloadValueLabel.AutoSize = True
        Me.LastDownloadValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.LastDownloadValueLabel.Location = New System.Drawing.Point(187, 117)
        Me.LastDownloadValueLabel.Name = "lblLastDwnTxt"
        Me.LastDownloadValueLabel.Size = New System.Drawing.Size(137, 15)
        Me.LastDownloadValueLabel.TabIndex = 10
        Me.LastDownloadValueLabel.Text = "keine Angaben (neu)"
        '
        'SpUpdateValueLabel
        '
        Me.SpUpdateValueLabel.AutoSize = True
        Me.SpUpdateValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.SpUpdateValueLabel.Location = New System.Drawing.Point(187, 89)
        Me.SpUpdateValueLabel.Name = "lblSpUpdTxt"
        Me.SpUpdateValueLabel.Size = New System.Drawing.Size(104, 15)
        Me.SpUpdateValueLabel.TabIndex = 7
        Me.SpUpdateValueLabel.Text = "keine Datendatei"
        '
        'SppValueLabel
        '
        Me.SppValueLabel.AutoSize = True
        Me.SppValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.SppValueLabel.Location = New System.Drawing.Point(187, 61)
        Me.SppValueLabel.Name = "lblSppTxt"
        Me.SppValueLabel.Size = New System.Drawing.Size(104, 15)
        Me.SppValueLabel.TabIndex = 4
        Me.SppValueLabel.Text = "keine Datendatei"
        '
        'ProgVerValueLabel
        '
        Me.ProgVerValueLabel.AutoSize = True
        Me.ProgVerValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProgVerValueLabel.Location = New System.Drawing.Point(187, 33)
        Me.ProgVerValueLabel.Name = "lblProgVerTxt"
        Me.ProgVerValueLabel.Size = New System.Drawing.Size(109, 15)
        Me.ProgVerValueLabel.TabIndex = 1
        Me.ProgVerValueLabel.Text = "Programmversion:"
        '
        'InfoGroup
        '
        Me.InfoGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoGroup.BackColor = System.Drawing.Color.Transparent
        Me.InfoGroup.Controls.Add(Me.PrivacyLinkLabel)
        Me.InfoGroup.Controls.Add(Me.SpUpdateValueLabel)
        Me.InfoGroup.Controls.Add(Me.LastDownloadValueLabel)
        Me.InfoGroup.Controls.Add(Me.ProgVerLabel)
        Me.InfoGroup.Controls.Add(Me.SppLabel)
        Me.InfoGroup.Controls.Add(Me.SppValueLabel)
        Me.InfoGroup.Controls.Add(Me.SpUpdateLabel)
        Me.InfoGroup.Controls.Add(Me.ProgVerValueLabel)
        Me.InfoGroup.Controls.Add(Me.LastDownloadLabel)
        Me.InfoGroup.Controls.Add(Me.CheckUpdateButton)
        Me.InfoGroup.Location = New System.Drawing.Point(11, 69)
        Me.InfoGroup.Name = "GroupBox2"
        Me.InfoGroup.Size = New System.Drawing.Size(609, 153)
        Me.InfoGroup.TabIndex = 2
        Me.InfoGroup.TabStop = False
        Me.InfoGroup.Text = "Installierte Versionen"
        '
        'PrivacyLinkLabel
        '
        Me.PrivacyLinkLabel.AutoSize = True
        Me.PrivacyLinkLabel.Location = New System.Drawing.Point(447, 61)
        Me.PrivacyLinkLabel.Name = "LinkLabel1"
        Me.PrivacyLinkLabel.Size = New System.Drawing.Size(121, 15)
        Me.PrivacyLinkLabel.TabIndex = 14
        Me.PrivacyLinkLabel.TabStop = True
        Me.PrivacyLinkLabel.Text = "Systeminformationen"
        '
        'frmServicePacks
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(632, 413)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.InfoPicture)
        Me.Controls.Add(Me.InfoGroup)
        Me.Controls.Add(Me.AutoModeLabel)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.IntervalGroup)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmFirma", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmFirma
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServicePacks"
        Me.Text = "Updates"
        Me.IntervalGroup.ResumeLayout(False)
        Me.IntervalGroup.PerformLayout()
        CType(Me.InfoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InfoGroup.ResumeLayout(False)
        Me.InfoGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As Label
    Friend WithEvents HelpToolTip As ToolTip
    Friend WithEvents FirmaFileDialog As OpenFileDialog
    Friend WithEvents LogoPanel As Panel
    Friend WithEvents IntervalGroup As GroupBox
    Friend WithEvents SixMonthsRadio As RadioButton
    Friend WithEvents ThreeMonthsRadio As RadioButton
    Friend WithEvents OneMonthRadio As RadioButton
    Friend WithEvents ProgVerLabel As Label
    Friend WithEvents SppLabel As Label
    Friend WithEvents SpUpdateLabel As Label
    Friend WithEvents LastDownloadLabel As Label
    Friend WithEvents NeverRadio As RadioButton
    Friend WithEvents HintLabel As Label
    Friend WithEvents UpdateButton As Button
    Friend WithEvents CheckUpdateButton As Button
    Friend WithEvents InfoPicture As PictureBox
    Friend WithEvents AutoModeLabel As Label
    Friend WithEvents LastDownloadValueLabel As Label
    Friend WithEvents SpUpdateValueLabel As Label
    Friend WithEvents SppValueLabel As Label
    Friend WithEvents ProgVerValueLabel As Label
    Friend WithEvents InfoGroup As GroupBox
    Friend WithEvents PrivacyLinkLabel As LinkLabel
    Public WithEvents btnOK As Button
End Class
