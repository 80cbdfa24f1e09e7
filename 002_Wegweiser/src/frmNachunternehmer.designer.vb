<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNachunternehmer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNachunternehmer))
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.DesignationBox = New System.Windows.Forms.TextBox()
        Me.DesignationLabel = New System.Windows.Forms.Label()
        Me.CityBox = New System.Windows.Forms.TextBox()
        Me.ZipBox = New System.Windows.Forms.TextBox()
        Me.StreetBox = New System.Windows.Forms.TextBox()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.StreetLabel = New System.Windows.Forms.Label()
        Me.PhoneBox = New System.Windows.Forms.TextBox()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.TradesBox = New System.Windows.Forms.TextBox()
        Me.TradesLabel = New System.Windows.Forms.Label()
        Me.FaxBox = New System.Windows.Forms.TextBox()
        Me.EMailBox = New System.Windows.Forms.TextBox()
        Me.EMailLabel = New System.Windows.Forms.Label()
        Me.HomepageBox = New System.Windows.Forms.TextBox()
        Me.HomepageLabel = New System.Windows.Forms.Label()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.MasterDataButton = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.OrgListLabel = New System.Windows.Forms.Label()
        Me.OrgNameList = New System.Windows.Forms.ListBox()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.HelpPicture = New System.Windows.Forms.PictureBox()
        Me.ZipLabel = New System.Windows.Forms.Label()
        Me.FaxLabel = New System.Windows.Forms.Label()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.ButtonBar = New jvZweiButtons()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.TitleLabel = New TitleLabelControl()
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeadingLabel
        '
        Me.HeadingLabel.AutoSize = True
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HeadingLabel.Location = New System.Drawing.Point(15, 88)
        Me.HeadingLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HeadingLabel.Name = "Label2"
        Me.HeadingLabel.Size = New System.Drawing.Size(120, 19)
        Me.HeadingLabel.TabIndex = 3
        Me.HeadingLabel.Text = "Stammdaten"
        Me.HeadingLabel.Visible = False
        '
        'DesignationBox
        '
        Me.DesignationBox.Location = New System.Drawing.Point(15, 138)
        Me.DesignationBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DesignationBox.Name = "txtBezeichnung"
        Me.DesignationBox.Size = New System.Drawing.Size(442, 25)
        Me.DesignationBox.TabIndex = 5
        '
        'DesignationLabel
        '
        Me.DesignationLabel.AutoSize = True
        Me.DesignationLabel.BackColor = System.Drawing.Color.Transparent
        Me.DesignationLabel.Location = New System.Drawing.Point(15, 115)
        Me.DesignationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DesignationLabel.Name = "Label9"
        Me.DesignationLabel.Size = New System.Drawing.Size(91, 17)
        Me.DesignationLabel.TabIndex = 4
        Me.DesignationLabel.Text = "Firmenname"
        '
        'CityBox
        '
        Me.CityBox.Location = New System.Drawing.Point(146, 258)
        Me.CityBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CityBox.Name = "txtOrt"
        Me.CityBox.Size = New System.Drawing.Size(310, 25)
        Me.CityBox.TabIndex = 11
        '
        'ZipBox
        '
        Me.ZipBox.Location = New System.Drawing.Point(15, 258)
        Me.ZipBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ZipBox.Name = "txtPLZ"
        Me.ZipBox.Size = New System.Drawing.Size(120, 25)
        Me.ZipBox.TabIndex = 9
        '
        'StreetBox
        '
        Me.StreetBox.Location = New System.Drawing.Point(15, 199)
        Me.StreetBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.StreetBox.Name = "txtStrasse"
        Me.StreetBox.Size = New System.Drawing.Size(442, 25)
        Me.StreetBox.TabIndex = 7
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.BackColor = System.Drawing.Color.Transparent
        Me.CityLabel.Location = New System.Drawing.Point(141, 234)
        Me.CityLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.CityLabel.Name = "Label7"
        Me.CityLabel.Size = New System.Drawing.Size(29, 17)
        Me.CityLabel.TabIndex = 10
        Me.CityLabel.Text = "Ort"
        '
        'StreetLabel
        '
        Me.StreetLabel.AutoSize = True
        Me.StreetLabel.BackColor = System.Drawing.Color.Transparent
        Me.StreetLabel.Location = New System.Drawing.Point(15, 175)
        Me.StreetLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.StreetLabel.Name = "Label5"
        Me.StreetLabel.Size = New System.Drawing.Size(153, 17)
        Me.StreetLabel.TabIndex = 6
        Me.StreetLabel.Text = "Straße / Hausnummer"
        '
        'PhoneBox
        '
        Me.PhoneBox.Location = New System.Drawing.Point(15, 321)
        Me.PhoneBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PhoneBox.Name = "txtTelefon"
        Me.PhoneBox.Size = New System.Drawing.Size(442, 25)
        Me.PhoneBox.TabIndex = 13
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.BackColor = System.Drawing.Color.Transparent
        Me.PhoneLabel.Location = New System.Drawing.Point(15, 299)
        Me.PhoneLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PhoneLabel.Name = "Label3"
        Me.PhoneLabel.Size = New System.Drawing.Size(54, 17)
        Me.PhoneLabel.TabIndex = 12
        Me.PhoneLabel.Text = "Telefon"
        '
        'TradesBox
        '
        Me.TradesBox.AcceptsReturn = True
        Me.TradesBox.Location = New System.Drawing.Point(15, 381)
        Me.TradesBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TradesBox.Multiline = True
        Me.TradesBox.Name = "txtGewerke"
        Me.TradesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TradesBox.Size = New System.Drawing.Size(442, 53)
        Me.TradesBox.TabIndex = 15
        '
        'TradesLabel
        '
        Me.TradesLabel.AutoSize = True
        Me.TradesLabel.BackColor = System.Drawing.Color.Transparent
        Me.TradesLabel.Location = New System.Drawing.Point(15, 359)
        Me.TradesLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TradesLabel.Name = "Label4"
        Me.TradesLabel.Size = New System.Drawing.Size(76, 17)
        Me.TradesLabel.TabIndex = 14
        Me.TradesLabel.Text = "Handwerk"
        '
        'FaxBox
        '
        Me.FaxBox.Location = New System.Drawing.Point(480, 258)
        Me.FaxBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.FaxBox.Name = "txtFax"
        Me.FaxBox.Size = New System.Drawing.Size(442, 25)
        Me.FaxBox.TabIndex = 21
        '
        'EMailBox
        '
        Me.EMailBox.ForeColor = System.Drawing.Color.MediumBlue
        Me.EMailBox.Location = New System.Drawing.Point(480, 199)
        Me.EMailBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.EMailBox.Name = "txtEMail"
        Me.EMailBox.Size = New System.Drawing.Size(442, 25)
        Me.EMailBox.TabIndex = 19
        '
        'EMailLabel
        '
        Me.EMailLabel.AutoSize = True
        Me.EMailLabel.BackColor = System.Drawing.Color.Transparent
        Me.EMailLabel.Location = New System.Drawing.Point(480, 175)
        Me.EMailLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EMailLabel.Name = "Label10"
        Me.EMailLabel.Size = New System.Drawing.Size(48, 17)
        Me.EMailLabel.TabIndex = 18
        Me.EMailLabel.Text = "E-Mail"
        '
        'HomepageBox
        '
        Me.HomepageBox.ForeColor = System.Drawing.Color.MediumBlue
        Me.HomepageBox.Location = New System.Drawing.Point(480, 138)
        Me.HomepageBox.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HomepageBox.Name = "txtHomepage"
        Me.HomepageBox.Size = New System.Drawing.Size(442, 25)
        Me.HomepageBox.TabIndex = 17
        '
        'HomepageLabel
        '
        Me.HomepageLabel.AutoSize = True
        Me.HomepageLabel.BackColor = System.Drawing.Color.Transparent
        Me.HomepageLabel.Location = New System.Drawing.Point(480, 115)
        Me.HomepageLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HomepageLabel.Name = "Label11"
        Me.HomepageLabel.Size = New System.Drawing.Size(115, 17)
        Me.HomepageLabel.TabIndex = 16
        Me.HomepageLabel.Text = "URL Homepage"
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(15, 465)
        Me.DocumentsButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DocumentsButton.Name = "btnDokumente"
        Me.DocumentsButton.Size = New System.Drawing.Size(219, 40)
        Me.DocumentsButton.TabIndex = 24
        Me.DocumentsButton.Text = "&Dokumente"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTips.SetToolTip(Me.DocumentsButton, "Zur Bearbeitung Klicken | " & Global.Microsoft.VisualBasic.ChrW(9) & "Dokumente könn" &
        "en per Drag & Drop hier hinzugefügt werden")
        Me.DocumentsButton.UseVisualStyleBackColor = True
        '
        'MasterDataButton
        '
        Me.MasterDataButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MasterDataButton.Location = New System.Drawing.Point(242, 465)
        Me.MasterDataButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MasterDataButton.Name = "btnStammdaten"
        Me.MasterDataButton.Size = New System.Drawing.Size(219, 40)
        Me.MasterDataButton.TabIndex = 25
        Me.MasterDataButton.Text = "S&tammdaten"
        Me.MasterDataButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTips.SetToolTip(Me.MasterDataButton, "Öffnet die Masken" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zum Bearbeiten " &
        "der Stammdaten | " & Global.Microsoft.VisualBasic.ChrW(9) & "alt + t")
        Me.MasterDataButton.UseVisualStyleBackColor = True
        '
        'ReportButton
        '
        Me.ReportButton.Location = New System.Drawing.Point(480, 19)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ReportButton.Name = "btnReportNU"
        Me.ReportButton.Size = New System.Drawing.Size(188, 31)
        Me.ReportButton.TabIndex = 86
        Me.ReportButton.Text = "Spaltenauswahl"
        Me.ToolTips.SetToolTip(Me.ReportButton, "Ermöglicht die Einstellung der Ansicht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "von Berichten")
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'OrgListLabel
        '
        Me.OrgListLabel.AutoSize = True
        Me.OrgListLabel.BackColor = System.Drawing.Color.Transparent
        Me.OrgListLabel.Location = New System.Drawing.Point(480, 299)
        Me.OrgListLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OrgListLabel.Name = "Label12"
        Me.OrgListLabel.Size = New System.Drawing.Size(277, 17)
        Me.OrgListLabel.TabIndex = 22
        Me.OrgListLabel.Text = "Subunternehmer der ausgewählten Firma"
        '
        'OrgNameList
        '
        Me.OrgNameList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OrgNameList.FormattingEnabled = True
        Me.OrgNameList.ItemHeight = 17
        Me.OrgNameList.Location = New System.Drawing.Point(480, 321)
        Me.OrgNameList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OrgNameList.Name = "lstOrgnamen"
        Me.OrgNameList.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.OrgNameList.Size = New System.Drawing.Size(442, 106)
        Me.OrgNameList.TabIndex = 23
        '
        'DesignButton
        '
        Me.DesignButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.DesignButton.Location = New System.Drawing.Point(380, 70)
        Me.DesignButton.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DesignButton.Name = "btnDesign"
        Me.DesignButton.Size = New System.Drawing.Size(39, 31)
        Me.DesignButton.TabIndex = 1
        Me.DesignButton.Text = "Design"
        Me.DesignButton.UseVisualStyleBackColor = True
        Me.DesignButton.Visible = False
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TopPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TopPanel.Location = New System.Drawing.Point(769, 1)
        Me.TopPanel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TopPanel.Name = "Panel1"
        Me.TopPanel.Size = New System.Drawing.Size(150, 75)
        Me.TopPanel.TabIndex = 2
        '
        'HelpPicture
        '
        Me.HelpPicture.BackColor = System.Drawing.Color.Transparent
        Me.HelpPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPicture.Location = New System.Drawing.Point(722, 19)
        Me.HelpPicture.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HelpPicture.Name = "picF1"
        Me.HelpPicture.Size = New System.Drawing.Size(41, 30)
        Me.HelpPicture.TabIndex = 72
        Me.HelpPicture.TabStop = False
        '
        'ZipLabel
        '
        Me.ZipLabel.AutoSize = True
        Me.ZipLabel.BackColor = System.Drawing.Color.Transparent
        Me.ZipLabel.Location = New System.Drawing.Point(15, 234)
        Me.ZipLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ZipLabel.Name = "Label1"
        Me.ZipLabel.Size = New System.Drawing.Size(34, 17)
        Me.ZipLabel.TabIndex = 8
        Me.ZipLabel.Text = "PLZ"
        '
        'FaxLabel
        '
        Me.FaxLabel.AutoSize = True
        Me.FaxLabel.BackColor = System.Drawing.Color.Transparent
        Me.FaxLabel.Location = New System.Drawing.Point(480, 234)
        Me.FaxLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FaxLabel.Name = "Label13"
        Me.FaxLabel.Size = New System.Drawing.Size(32, 17)
        Me.FaxLabel.TabIndex = 20
        Me.FaxLabel.Text = "Fax"
        '
        'NoticeLabel
        '
        Me.NoticeLabel.AutoSize = True
        Me.NoticeLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoticeLabel.Location = New System.Drawing.Point(581, 359)
        Me.NoticeLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NoticeLabel.Name = "Label6"
        Me.NoticeLabel.Size = New System.Drawing.Size(211, 34)
        Me.NoticeLabel.TabIndex = 88
        Me.NoticeLabel.Text = "Hinweis: Subunternehmer müssen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Gefährdungsbeurteilungen zugeordnet we" &
    "rden."
        Me.NoticeLabel.Visible = False
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(482, 465)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(441, 40)
        Me.ButtonBar.TabIndex = 87
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(15, 20)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(437, 29)
        Me.JvCboNavII1.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(15, 20)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = "JvLblTtl1"
        Me.TitleLabel.Size = New System.Drawing.Size(82, 32)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Visible = False
        '
        'frmNachunternehmer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(936, 518)
        Me.Controls.Add(Me.HelpPicture)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.FaxLabel)
        Me.Controls.Add(Me.ZipLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.MasterDataButton)
        Me.Controls.Add(Me.OrgNameList)
        Me.Controls.Add(Me.OrgListLabel)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.HomepageBox)
        Me.Controls.Add(Me.HomepageLabel)
        Me.Controls.Add(Me.EMailBox)
        Me.Controls.Add(Me.EMailLabel)
        Me.Controls.Add(Me.FaxBox)
        Me.Controls.Add(Me.TradesBox)
        Me.Controls.Add(Me.TradesLabel)
        Me.Controls.Add(Me.PhoneBox)
        Me.Controls.Add(Me.PhoneLabel)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Controls.Add(Me.DesignationBox)
        Me.Controls.Add(Me.DesignationLabel)
        Me.Controls.Add(Me.CityBox)
        Me.Controls.Add(Me.ZipBox)
        Me.Controls.Add(Me.StreetBox)
        Me.Controls.Add(Me.CityLabel)
        Me.Controls.Add(Me.StreetLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmNachunternehmer", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmNachunternehmer
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNachunternehmer"
        Me.ShowInTaskbar = False
        Me.Text = "Nachunternehmer"
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeadingLabel As System.Windows.Forms.Label
    Friend WithEvents DesignationBox As System.Windows.Forms.TextBox
    Friend WithEvents DesignationLabel As System.Windows.Forms.Label
    Friend WithEvents CityBox As System.Windows.Forms.TextBox
    Friend WithEvents ZipBox As System.Windows.Forms.TextBox
    Friend WithEvents StreetBox As System.Windows.Forms.TextBox
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents StreetLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneBox As System.Windows.Forms.TextBox
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents TradesBox As System.Windows.Forms.TextBox
    Friend WithEvents TradesLabel As System.Windows.Forms.Label
    Friend WithEvents FaxBox As System.Windows.Forms.TextBox
    Friend WithEvents EMailBox As System.Windows.Forms.TextBox
    Friend WithEvents EMailLabel As System.Windows.Forms.Label
    Friend WithEvents HomepageBox As System.Windows.Forms.TextBox
    Friend WithEvents HomepageLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents DocumentsButton As System.Windows.Forms.Button
    Friend WithEvents OrgListLabel As System.Windows.Forms.Label
    Friend WithEvents OrgNameList As System.Windows.Forms.ListBox
    Friend WithEvents MasterDataButton As System.Windows.Forms.Button
    Friend WithEvents DesignButton As System.Windows.Forms.Button
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents ZipLabel As System.Windows.Forms.Label
    Friend WithEvents FaxLabel As System.Windows.Forms.Label
    Public WithEvents JvCboNavII1 As jvCboNavII
    Protected Friend WithEvents HelpPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
End Class
