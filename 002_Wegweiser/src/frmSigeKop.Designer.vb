Imports lorreVel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeKop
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeKop))
        Me.CopyButton = New System.Windows.Forms.Button
        Me.RadioGroup = New System.Windows.Forms.GroupBox
        Me.Trade20Radio = New System.Windows.Forms.RadioButton
        Me.ClassicRadio = New System.Windows.Forms.RadioButton
        Me.TradeRadio = New System.Windows.Forms.RadioButton
        Me.ClassicToClassicRadio = New System.Windows.Forms.RadioButton
        Me.OldToOldRadio = New System.Windows.Forms.RadioButton
        Me.ClassicToOldRadio = New System.Windows.Forms.RadioButton
        Me.TargetLabel = New System.Windows.Forms.Label
        Me.TargetComboBox = New System.Windows.Forms.ComboBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.LogoPanel = New System.Windows.Forms.Panel
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.TradeComboBox = New System.Windows.Forms.ComboBox
        Me.TradeLabel = New System.Windows.Forms.Label
        Me.SourceLabel = New System.Windows.Forms.Label
        Me.SourceComboBox = New System.Windows.Forms.ComboBox
        Me.SourceGroup = New System.Windows.Forms.GroupBox
        Me.TargetGroup = New System.Windows.Forms.GroupBox
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.TitleLabel = New Global.Wegweiser.TitleLabelControl
        Me.RadioGroup.SuspendLayout()
        Me.SourceGroup.SuspendLayout()
        Me.TargetGroup.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CopyButton
        '
        Me.CopyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CopyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CopyButton.Location = New System.Drawing.Point(10, 367)
        Me.CopyButton.Name = "btnKopieren"
        Me.CopyButton.Size = New System.Drawing.Size(175, 32)
        Me.CopyButton.TabIndex = 7
        Me.CopyButton.Text = "Kopieren"
        Me.CopyButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipHelper.SetToolTip(Me.CopyButton, "Wählen Sie nun Ihre gewünschte Option und bestätigen Sie Ihre ausgewählte Vergabe" & _
        "/Zuweisung mit Klick auf die Schaltfläche ""Kopieren"". ")
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'RadioGroup
        '
        Me.RadioGroup.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup.Controls.Add(Me.Trade20Radio)
        Me.RadioGroup.Controls.Add(Me.ClassicRadio)
        Me.RadioGroup.Controls.Add(Me.TradeRadio)
        Me.RadioGroup.Controls.Add(Me.ClassicToClassicRadio)
        Me.RadioGroup.Controls.Add(Me.OldToOldRadio)
        Me.RadioGroup.Controls.Add(Me.ClassicToOldRadio)
        Me.RadioGroup.Location = New System.Drawing.Point(10, 91)
        Me.RadioGroup.Name = "GroupBox1"
        Me.RadioGroup.Size = New System.Drawing.Size(607, 98)
        Me.RadioGroup.TabIndex = 3
        Me.RadioGroup.TabStop = False
        Me.RadioGroup.Text = "Ich möchte..."
        Me.ToolTipHelper.SetToolTip(Me.RadioGroup, "SiGe-Vorlagen exportieren und importieren oder Gewerke kopieren")
        '
        'Trade20Radio
        '
        Me.Trade20Radio.AutoSize = True
        Me.Trade20Radio.Location = New System.Drawing.Point(315, 18)
        Me.Trade20Radio.Name = "rbAlterzuAlter"
        Me.Trade20Radio.Size = New System.Drawing.Size(271, 19)
        Me.Trade20Radio.TabIndex = 5
        Me.Trade20Radio.TabStop = True
        Me.Trade20Radio.Text = "SiGe-Plan (Bestandsleistung) kopieren"
        Me.ToolTipHelper.SetToolTip(Me.Trade20Radio, "Kopieren von Gewerken in die gleiche GALDETRO-Baustelle (Allgemeiner oder spezielle" & _
                "r SiGe-Plan (Bestandsleistung))")
        Me.Trade20Radio.UseVisualStyleBackColor = True
        '
        'ClassicRadio
        '
        Me.ClassicRadio.AutoSize = True
        Me.ClassicRadio.Location = New System.Drawing.Point(19, 18)
        Me.ClassicRadio.Name = "rbClassiczuClassic"
        Me.ClassicRadio.Size = New System.Drawing.Size(170, 19)
        Me.ClassicRadio.TabIndex = 2
        Me.ClassicRadio.TabStop = True
        Me.ClassicRadio.Text = "SiGe-Vorlage importieren"
        Me.ToolTipHelper.SetToolTip(Me.ClassicRadio, "Laden einer zuvor exportierten Vorlage aus einer anderen Baustelle (bitte nur zum" & _
                " Import geeignete *.bgb-Dateien auswählen! Override-Dateien (*.saz) können hier " & _
                "nicht verarbeitet werden.)")
        Me.ClassicRadio.UseVisualStyleBackColor = True
        '
        'TradeRadio
        '
        Me.TradeRadio.AutoSize = True
        Me.TradeRadio.Location = New System.Drawing.Point(19, 72)
        Me.TradeRadio.Name = "rbGewerk"
        Me.TradeRadio.Size = New System.Drawing.Size(231, 19)
        Me.TradeRadio.TabIndex = 1
        Me.TradeRadio.TabStop = True
        Me.TradeRadio.Text = "Ein ausgewähltes Gewerk kopieren"
        Me.ToolTipHelper.SetToolTip(Me.TradeRadio, "Kopieren von Gewerken innerhalb der Baustelle. Sie können Gewerke plan- oder seldario" & _
                "werksübergreifend kopieren.")
        Me.TradeRadio.UseVisualStyleBackColor = True
        '
        'ClassicToClassicRadio
        '
        Me.ClassicToClassicRadio.AutoSize = True
        Me.ClassicToClassicRadio.Location = New System.Drawing.Point(19, 46)
        Me.ClassicToClassicRadio.Name = "rbClassiczuAlter"
        Me.ClassicToClassicRadio.Size = New System.Drawing.Size(127, 19)
        Me.ClassicToClassicRadio.TabIndex = 0
        Me.ClassicToClassicRadio.TabStop = True
        Me.ClassicToClassicRadio.Text = "SiGe-Vorlage retten"
        Me.ToolTipHelper.SetToolTip(Me.ClassicToClassicRadio, "Exportieren einer Vorlage in das (Dokumente)-Verzeichnis des Wegweisers")
        Me.ClassicToClassicRadio.UseVisualStyleBackColor = True
        '
        'OldToOldRadio
        '
        Me.OldToOldRadio.AutoSize = True
        Me.OldToOldRadio.Location = New System.Drawing.Point(315, 46)
        Me.OldToOldRadio.Name = "rbClassic2"
        Me.OldToOldRadio.Size = New System.Drawing.Size(154, 19)
        Me.OldToOldRadio.TabIndex = 3
        Me.OldToOldRadio.TabStop = True
        Me.OldToOldRadio.Text = "Zubehörteile kopieren"
        Me.ToolTipHelper.SetToolTip(Me.OldToOldRadio, "Zubehörteile-Einträge innerhalb des Wegweisers kopieren; entweder aus einer Quell" & _
                "baustelle in die andere Zielbaustelle kopieren oder nach Auswahl der Zubehörteil" & _
                "e innerhalb der Baustelle kopieren")
        Me.OldToOldRadio.UseVisualStyleBackColor = True
        '
        'ClassicToOldRadio
        '
        Me.ClassicToOldRadio.AutoSize = True
        Me.ClassicToOldRadio.Location = New System.Drawing.Point(315, 72)
        Me.ClassicToOldRadio.Name = ResourceStrings.LookupString(450452)
        Me.ClassicToOldRadio.Size = New System.Drawing.Size(140, 19)
        Me.ClassicToOldRadio.TabIndex = 4
        Me.ClassicToOldRadio.TabStop = True
        Me.ClassicToOldRadio.Text = ResourceStrings.LookupString(450435)
        Me.ToolTipHelper.SetToolTip(Me.ClassicToOldRadio, ResourceStrings.LookupString(450556))
        Me.ClassicToOldRadio.UseVisualStyleBackColor = True
        '
        'TargetLabel
        '
        Me.TargetLabel.AutoSize = True
        Me.TargetLabel.Location = New System.Drawing.Point(10, 72)
        Me.TargetLabel.Name = "Label2"
        Me.TargetLabel.Size = New System.Drawing.Size(55, 15)
        Me.TargetLabel.TabIndex = 2
        Me.TargetLabel.Text = "Gewerk:"
        '
        'TargetComboBox
        '
        Me.TargetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TargetComboBox.FormattingEnabled = True
        Me.TargetComboBox.Location = New System.Drawing.Point(10, 90)
        Me.TargetComboBox.Name = "cboSigeZiel"
        Me.TargetComboBox.Size = New System.Drawing.Size(268, 23)
        Me.TargetComboBox.TabIndex = 3
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(448, 367)
        Me.CloseButton.Name = "btnClose"
        Me.CloseButton.Size = New System.Drawing.Size(175, 32)
        Me.CloseButton.TabIndex = 8
        Me.CloseButton.Text = "Beenden"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipHelper.SetToolTip(Me.CloseButton, "Beenden")
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'LogoPanel
        '
        Me.LogoPanel.BackColor = System.Drawing.Color.Transparent
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPanel.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.LogoPanel.Location = New System.Drawing.Point(499, 0)
        Me.LogoPanel.Name = "Panel1"
        Me.LogoPanel.Size = New System.Drawing.Size(120, 60)
        Me.LogoPanel.TabIndex = 1
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 66)
        Me.HeaderLabel.Name = "Label4"
        Me.HeaderLabel.Size = New System.Drawing.Size(370, 15)
        Me.HeaderLabel.TabIndex = 2
        Me.HeaderLabel.Text = "Achtung! Sie können das Gewerk nicht in die gleiche Baustelle exportieren."
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.Location = New System.Drawing.Point(12, 201)
        Me.FooterLabel.Name = "Label5"
        Me.FooterLabel.Size = New System.Drawing.Size(374, 14)
        Me.FooterLabel.TabIndex = 4
        Me.FooterLabel.Text = "Die Option ""Kopieren"" ist nur dann anwählbar, wenn Sie oben eine obige Option ai" & _
            "sgewählt haben."
        '
        'TradeComboBox
        '
        Me.TradeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TradeComboBox.FormattingEnabled = True
        Me.TradeComboBox.Location = New System.Drawing.Point(10, 38)
        Me.TradeComboBox.Name = "cboGewerke"
        Me.TradeComboBox.Size = New System.Drawing.Size(268, 23)
        Me.TradeComboBox.TabIndex = 1
        '
        'TradeLabel
        '
        Me.TradeLabel.AutoSize = True
        Me.TradeLabel.Location = New System.Drawing.Point(10, 21)
        Me.TradeLabel.Name = "Label3"
        Me.TradeLabel.Size = New System.Drawing.Size(93, 15)
        Me.TradeLabel.TabIndex = 0
        Me.TradeLabel.Text = "Plan auswählen:"
        '
        'SourceLabel
        '
        Me.SourceLabel.AutoSize = True
        Me.SourceLabel.Location = New System.Drawing.Point(13, 21)
        Me.SourceLabel.Name = "Label1"
        Me.SourceLabel.Size = New System.Drawing.Size(76, 15)
        Me.SourceLabel.TabIndex = 0
        Me.SourceLabel.Text = ResourceStrings.LookupString(449782)
        '
        'SourceComboBox
        '
        Me.SourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceComboBox.FormattingEnabled = True
        Me.SourceComboBox.Location = New System.Drawing.Point(11, 38)
        Me.SourceComboBox.Name = "cboSigeQuelle"
        Me.SourceComboBox.Size = New System.Drawing.Size(268, 23)
        Me.SourceComboBox.TabIndex = 1
        Me.ToolTipHelper.SetToolTip(Me.SourceComboBox, "Bitte wählen Sie das gewünschte Gewerk auf der rechten Seite aus. Die Option in d" & _
                "en oberen Funktionen ist freigeschaltet, sobald Sie ein Gewerk auswählen.")
        '
        'SourceGroup
        '
        Me.SourceGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SourceGroup.BackColor = System.Drawing.Color.Transparent
        Me.SourceGroup.Controls.Add(Me.SourceComboBox)
        Me.SourceGroup.Controls.Add(Me.SourceLabel)
        Me.SourceGroup.Location = New System.Drawing.Point(10, 225)
        Me.SourceGroup.Name = "GroupBox2"
        Me.SourceGroup.Size = New System.Drawing.Size(292, 128)
        Me.SourceGroup.TabIndex = 5
        Me.SourceGroup.TabStop = False
        Me.SourceGroup.Text = "Quellbaustelle"
        Me.ToolTipHelper.SetToolTip(Me.SourceGroup, "Bitte wählen Sie das gewünschte Gewerk auf der rechten Seite aus. Die Option in d" & _
                "en oberen Funktionen ist freigeschaltet, sobald Sie ein Gewerk auswählen.")
        '
        'TargetGroup
        '
        Me.TargetGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetGroup.BackColor = System.Drawing.Color.Transparent
        Me.TargetGroup.Controls.Add(Me.TargetLabel)
        Me.TargetGroup.Controls.Add(Me.TargetComboBox)
        Me.TargetGroup.Controls.Add(Me.TradeLabel)
        Me.TargetGroup.Controls.Add(Me.TradeComboBox)
        Me.TargetGroup.Location = New System.Drawing.Point(325, 225)
        Me.TargetGroup.Name = "GroupBox3"
        Me.TargetGroup.Size = New System.Drawing.Size(292, 128)
        Me.TargetGroup.TabIndex = 6
        Me.TargetGroup.TabStop = False
        Me.TargetGroup.Text = "Zielbaustelle"
        Me.ToolTipHelper.SetToolTip(Me.TargetGroup, "Bitte wählen Sie Ihr gewünschtes Gewerk innerhalb Ihrer aktuellen Baustelle aus, " & _
                "in der Sie das Gewerk aus einer anderen Baustelle kopieren möchten. Hier müssen " & _
                "Sie keine Auswahl treffen, wenn Sie nur eine Sicherung als Vorlage exportieren " & _
                "möchten.")
        '
        'LogoPicture
        '
        Me.LogoPicture.BackColor = System.Drawing.Color.Transparent
        Me.LogoPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoPicture.Image = CType(resources.GetObject("BildQualiVergabe.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(463, 16)
        Me.LogoPicture.Name = "BildQualiVergabe"
        Me.LogoPicture.Size = New System.Drawing.Size(37, 38)
        Me.LogoPicture.TabIndex = 30
        Me.LogoPicture.TabStop = False
        Me.ToolTipHelper.SetToolTip(Me.LogoPicture, "Sie sind auf dem Weg zum erfolgreichen Abschluss. Bitte treffen Sie nur eine zulä" & _
                "ssige Auswahl.")
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = "JvLblTtl1"
        Me.TitleLabel.Size = New System.Drawing.Size(66, 28)
        Me.TitleLabel.TabIndex = 0
        '
        'frmSigeKop
        '
        Me.AcceptButton = Me.CopyButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(637, 410)
        Me.Controls.Add(Me.LogoPicture)
        Me.Controls.Add(Me.TargetGroup)
        Me.Controls.Add(Me.SourceGroup)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.RadioGroup)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.CopyButton)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "frmSigeKop"
        Me.Text = "SiGe-Vorlagen im Wegweiser wiederverwenden"
        Me.RadioGroup.ResumeLayout(False)
        Me.RadioGroup.PerformLayout()
        Me.SourceGroup.ResumeLayout(False)
        Me.SourceGroup.PerformLayout()
        Me.TargetGroup.ResumeLayout(False)
        Me.TargetGroup.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents OldToOldRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClassicToClassicRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TradeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClassicToOldRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TargetLabel As System.Windows.Forms.Label
    Friend WithEvents TargetComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents RadioGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel As Global.Wegweiser.TitleLabelControl
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents TradeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TradeLabel As System.Windows.Forms.Label
    Friend WithEvents SourceLabel As System.Windows.Forms.Label
    Friend WithEvents SourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SourceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TargetGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTipHelper As System.Windows.Forms.ToolTip
    Friend WithEvents ClassicRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Trade20Radio As System.Windows.Forms.RadioButton
End Class
