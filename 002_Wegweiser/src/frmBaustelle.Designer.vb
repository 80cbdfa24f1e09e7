<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaustelle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaustelle))
        Me.SiteCityBox = New System.Windows.Forms.TextBox()
        Me.SitePostalCodeBox = New System.Windows.Forms.TextBox()
        Me.SiteStreetBox = New System.Windows.Forms.TextBox()
        Me.SiteNameBox = New System.Windows.Forms.TextBox()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.PostalCodeLabel = New System.Windows.Forms.Label()
        Me.StreetLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.OwnerLabel = New System.Windows.Forms.Label()
        Me.SiteDetailBox = New System.Windows.Forms.TextBox()
        Me.DurationLabel = New System.Windows.Forms.Label()
        Me.StartDateLabel = New System.Windows.Forms.Label()
        Me.OwnerNameLabel = New System.Windows.Forms.Label()
        Me.OwnerNameBox = New System.Windows.Forms.TextBox()
        Me.OwnerCityLabel = New System.Windows.Forms.Label()
        Me.OwnerStreetBox = New System.Windows.Forms.TextBox()
        Me.OwnerPostalCodeBox = New System.Windows.Forms.TextBox()
        Me.OwnerCityBox = New System.Windows.Forms.TextBox()
        Me.OwnerHouseNumberLabel = New System.Windows.Forms.Label()
        Me.OwnerPostalCodeLabel = New System.Windows.Forms.Label()
        Me.OwnerStreetLabel = New System.Windows.Forms.Label()
        Me.TermLabel = New System.Windows.Forms.Label()
        Me.EndLabel = New System.Windows.Forms.Label()
        Me.ToLabel = New System.Windows.Forms.Label()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.MapsButton = New System.Windows.Forms.Button()
        Me.TypeBox = New System.Windows.Forms.TextBox()
        Me.MasterDataButton = New System.Windows.Forms.Button()
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrontPhotoBox = New System.Windows.Forms.PictureBox()
        Me.CameraPhotoBox = New System.Windows.Forms.PictureBox()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.SiteComboBox = New System.Windows.Forms.ComboBox()
        Me.EndDatePicker = New lorreVel.jvDatum()
        Me.StartDatePicker = New lorreVel.jvDatum()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.TitleLabel = New TitleLabelControl()
        Me.ButtonPanelControl = New jvZweiButtons()
        DirectCast(Me.FrontPhotoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.CameraPhotoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SiteCityBox
        '
        Me.SiteCityBox.Location = New System.Drawing.Point(108, 290)
        Me.SiteCityBox.Name = "txtBstOrt"
        Me.SiteCityBox.Size = New System.Drawing.Size(257, 21)
        Me.SiteCityBox.TabIndex = 16
        '
        'SitePostalCodeBox
        '
        Me.SitePostalCodeBox.Location = New System.Drawing.Point(12, 290)
        Me.SitePostalCodeBox.Name = "txtBstPLZ"
        Me.SitePostalCodeBox.Size = New System.Drawing.Size(89, 21)
        Me.SitePostalCodeBox.TabIndex = 14
        '
        'SiteStreetBox
        '
        Me.SiteStreetBox.Location = New System.Drawing.Point(12, 244)
        Me.SiteStreetBox.Name = "txtBstStrasse"
        Me.SiteStreetBox.Size = New System.Drawing.Size(354, 21)
        Me.SiteStreetBox.TabIndex = 12
        '
        'SiteNameBox
        '
        Me.SiteNameBox.BackColor = System.Drawing.SystemColors.Window
        Me.SiteNameBox.Location = New System.Drawing.Point(12, 109)
        Me.SiteNameBox.Name = "txtBaustelle"
        Me.SiteNameBox.Size = New System.Drawing.Size(354, 21)
        Me.SiteNameBox.TabIndex = 7
        '
        'CityLabel
        '
        Me.CityLabel.AutoSize = True
        Me.CityLabel.BackColor = System.Drawing.Color.Transparent
        Me.CityLabel.Location = New System.Drawing.Point(108, 272)
        Me.CityLabel.Name = "Label7"
        Me.CityLabel.Size = New System.Drawing.Size(23, 15)
        Me.CityLabel.TabIndex = 15
        Me.CityLabel.Text = "Ort"
        '
        'PostalCodeLabel
        '
        Me.PostalCodeLabel.AutoSize = True
        Me.PostalCodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.PostalCodeLabel.Location = New System.Drawing.Point(12, 272)
        Me.PostalCodeLabel.Name = "Label6"
        Me.PostalCodeLabel.Size = New System.Drawing.Size(29, 15)
        Me.PostalCodeLabel.TabIndex = 13
        Me.PostalCodeLabel.Text = "PLZ"
        '
        'StreetLabel
        '
        Me.StreetLabel.AutoSize = True
        Me.StreetLabel.BackColor = System.Drawing.Color.Transparent
        Me.StreetLabel.Location = New System.Drawing.Point(12, 226)
        Me.StreetLabel.Name = "Label5"
        Me.StreetLabel.Size = New System.Drawing.Size(130, 15)
        Me.StreetLabel.TabIndex = 11
        Me.StreetLabel.Text = "Strasse, Hausnummer"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(12, 92)
        Me.NameLabel.Name = "Label3"
        Me.NameLabel.Size = New System.Drawing.Size(78, 15)
        Me.NameLabel.TabIndex = 6
        Me.NameLabel.Text = "Baustelle Bez."
        '
        'OwnerLabel
        '
        Me.OwnerLabel.AutoSize = True
        Me.OwnerLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerLabel.Location = New System.Drawing.Point(12, 160)
        Me.OwnerLabel.Name = "lblBaustelle"
        Me.OwnerLabel.Size = New System.Drawing.Size(109, 15)
        Me.OwnerLabel.TabIndex = 8
        Me.OwnerLabel.Text = "Baustelle Langtext"
        '
        'SiteDetailBox
        '
        Me.SiteDetailBox.Location = New System.Drawing.Point(12, 198)
        Me.SiteDetailBox.Name = "txtBstName"
        Me.SiteDetailBox.Size = New System.Drawing.Size(354, 21)
        Me.SiteDetailBox.TabIndex = 10
        '
        'DurationLabel
        '
        Me.DurationLabel.AutoSize = True
        Me.DurationLabel.BackColor = System.Drawing.Color.Transparent
        Me.DurationLabel.Location = New System.Drawing.Point(12, 181)
        Me.DurationLabel.Name = "Label9"
        Me.DurationLabel.Size = New System.Drawing.Size(41, 15)
        Me.DurationLabel.TabIndex = 9
        Me.DurationLabel.Text = "Name"
        '
        'StartDateLabel
        '
        Me.StartDateLabel.AutoSize = True
        Me.StartDateLabel.BackColor = System.Drawing.Color.Transparent
        Me.StartDateLabel.Location = New System.Drawing.Point(381, 92)
        Me.StartDateLabel.Name = "Label4"
        Me.StartDateLabel.Size = New System.Drawing.Size(128, 15)
        Me.StartDateLabel.TabIndex = 17
        Me.StartDateLabel.Text = "Baustellengeber Bez."
        '
        'OwnerNameLabel
        '
        Me.OwnerNameLabel.AutoSize = True
        Me.OwnerNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerNameLabel.Location = New System.Drawing.Point(381, 160)
        Me.OwnerNameLabel.Name = "lblBauherr"
        Me.OwnerNameLabel.Size = New System.Drawing.Size(101, 15)
        Me.OwnerNameLabel.TabIndex = 19
        Me.OwnerNameLabel.Text = "Baustellengeber"
        '
        'OwnerNameBox
        '
        Me.OwnerNameBox.Location = New System.Drawing.Point(381, 198)
        Me.OwnerNameBox.Name = "txtBauherrName"
        Me.OwnerNameBox.Size = New System.Drawing.Size(354, 21)
        Me.OwnerNameBox.TabIndex = 21
        '
        'OwnerCityLabel
        '
        Me.OwnerCityLabel.AutoSize = True
        Me.OwnerCityLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerCityLabel.Location = New System.Drawing.Point(381, 181)
        Me.OwnerCityLabel.Name = "Label10"
        Me.OwnerCityLabel.Size = New System.Drawing.Size(41, 15)
        Me.OwnerCityLabel.TabIndex = 20
        Me.OwnerCityLabel.Text = "Name"
        '
        'OwnerStreetBox
        '
        Me.OwnerStreetBox.Location = New System.Drawing.Point(478, 290)
        Me.OwnerStreetBox.Name = "txtBauherrOrt"
        Me.OwnerStreetBox.Size = New System.Drawing.Size(257, 21)
        Me.OwnerStreetBox.TabIndex = 27
        '
        'OwnerPostalCodeBox
        '
        Me.OwnerPostalCodeBox.Location = New System.Drawing.Point(381, 290)
        Me.OwnerPostalCodeBox.Name = "txtBauherrPLZ"
        Me.OwnerPostalCodeBox.Size = New System.Drawing.Size(89, 21)
        Me.OwnerPostalCodeBox.TabIndex = 25
        '
        'OwnerCityBox
        '
        Me.OwnerCityBox.Location = New System.Drawing.Point(381, 244)
        Me.OwnerCityBox.Name = "txtBauherrStrasse"
        Me.OwnerCityBox.Size = New System.Drawing.Size(354, 21)
        Me.OwnerCityBox.TabIndex = 23
        '
        'OwnerHouseNumberLabel
        '
        Me.OwnerHouseNumberLabel.AutoSize = True
        Me.OwnerHouseNumberLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerHouseNumberLabel.Location = New System.Drawing.Point(475, 272)
        Me.OwnerHouseNumberLabel.Name = "Label11"
        Me.OwnerHouseNumberLabel.Size = New System.Drawing.Size(23, 15)
        Me.OwnerHouseNumberLabel.TabIndex = 26
        Me.OwnerHouseNumberLabel.Text = "Ort"
        '
        'OwnerPostalCodeLabel
        '
        Me.OwnerPostalCodeLabel.AutoSize = True
        Me.OwnerPostalCodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerPostalCodeLabel.Location = New System.Drawing.Point(381, 272)
        Me.OwnerPostalCodeLabel.Name = "Label12"
        Me.OwnerPostalCodeLabel.Size = New System.Drawing.Size(29, 15)
        Me.OwnerPostalCodeLabel.TabIndex = 24
        Me.OwnerPostalCodeLabel.Text = "PLZ"
        '
        'OwnerStreetLabel
        '
        Me.OwnerStreetLabel.AutoSize = True
        Me.OwnerStreetLabel.BackColor = System.Drawing.Color.Transparent
        Me.OwnerStreetLabel.Location = New System.Drawing.Point(381, 226)
        Me.OwnerStreetLabel.Name = "Label13"
        Me.OwnerStreetLabel.Size = New System.Drawing.Size(130, 15)
        Me.OwnerStreetLabel.TabIndex = 22
        Me.OwnerStreetLabel.Text = "Strasse, Hausnummer"
        '
        'TermLabel
        '
        Me.TermLabel.AutoSize = True
        Me.TermLabel.BackColor = System.Drawing.Color.Transparent
        Me.TermLabel.Location = New System.Drawing.Point(12, 341)
        Me.TermLabel.Name = "lblDauer"
        Me.TermLabel.Size = New System.Drawing.Size(109, 15)
        Me.TermLabel.TabIndex = 28
        Me.TermLabel.Text = "Projekt Laufzeit vom"
        '
        'EndLabel
        '
        Me.EndLabel.AutoSize = True
        Me.EndLabel.BackColor = System.Drawing.Color.Transparent
        Me.EndLabel.Location = New System.Drawing.Point(12, 366)
        Me.EndLabel.Name = "Label15"
        Me.EndLabel.Size = New System.Drawing.Size(46, 15)
        Me.EndLabel.TabIndex = 29
        Me.EndLabel.Text = "Anfang"
        '
        'ToLabel
        '
        Me.ToLabel.AutoSize = True
        Me.ToLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToLabel.Location = New System.Drawing.Point(208, 366)
        Me.ToLabel.Name = "Label16"
        Me.ToLabel.Size = New System.Drawing.Size(36, 15)
        Me.ToLabel.TabIndex = 31
        Me.ToLabel.Text = "Ende"
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(12, 414)
        Me.DocumentsButton.Name = "btnDokumente"
        Me.DocumentsButton.Size = New System.Drawing.Size(175, 32)
        Me.DocumentsButton.TabIndex = 34
        Me.DocumentsButton.Text = "Dokumente zur Baustelle"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipHelper.SetToolTip(Me.DocumentsButton, "Datenzeilen die diesem Knoten zugeordnet sind." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Das Valider" &
        "ungs-Icon wird rechts angezeigt.")
        Me.DocumentsButton.UseVisualStyleBackColor = True
        '
        'MapsButton
        '
        Me.MapsButton.BackColor = System.Drawing.SystemColors.Control
        Me.MapsButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MapsButton.Location = New System.Drawing.Point(555, 357)
        Me.MapsButton.Name = "btnShowInGoogleMaps"
        Me.MapsButton.Size = New System.Drawing.Size(175, 32)
        Me.MapsButton.TabIndex = 33
        Me.MapsButton.Text = "Bu. in Google Maps anzeigen"
        Me.ToolTipHelper.SetToolTip(Me.MapsButton, "Ausgabe mittels Google für die Personen Auswahl")
        Me.MapsButton.UseVisualStyleBackColor = False
        '
        'TypeBox
        '
        Me.TypeBox.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.TypeBox.Location = New System.Drawing.Point(353, 12)
        Me.TypeBox.Name = "txtTyp"
        Me.TypeBox.Size = New System.Drawing.Size(68, 20)
        Me.TypeBox.TabIndex = 3
        Me.TypeBox.Text = "x"
        Me.TypeBox.Visible = False
        '
        'MasterDataButton
        '
        Me.MasterDataButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MasterDataButton.Location = New System.Drawing.Point(191, 414)
        Me.MasterDataButton.Name = "btnStammdaten"
        Me.MasterDataButton.Size = New System.Drawing.Size(175, 32)
        Me.MasterDataButton.TabIndex = 35
        Me.MasterDataButton.Text = "Baustellen Mitarbeiter"
        Me.MasterDataButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipHelper.SetToolTip(Me.MasterDataButton, "wählen Sie aus dem Personal Mitarbeiter aus, die auf diese Baustelle gehören.")
        Me.MasterDataButton.UseVisualStyleBackColor = True
        '
        'FrontPhotoBox
        '
        Me.FrontPhotoBox.BackColor = System.Drawing.Color.Transparent
        Me.FrontPhotoBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FrontPhotoBox.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.FrontPhotoBox.Location = New System.Drawing.Point(518, 18)
        Me.FrontPhotoBox.Name = "picF1"
        Me.FrontPhotoBox.Size = New System.Drawing.Size(33, 24)
        Me.FrontPhotoBox.TabIndex = 79
        Me.FrontPhotoBox.TabStop = False
        Me.ToolTipHelper.SetToolTip(Me.FrontPhotoBox, "Verknüpfte Filme anzeigen")
        '
        'CameraPhotoBox
        '
        Me.CameraPhotoBox.BackColor = System.Drawing.Color.Transparent
        Me.CameraPhotoBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPhotoBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPhotoBox.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraPhotoBox.Location = New System.Drawing.Point(478, 18)
        Me.CameraPhotoBox.Name = "picCam"
        Me.CameraPhotoBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPhotoBox.Size = New System.Drawing.Size(33, 24)
        Me.CameraPhotoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPhotoBox.TabIndex = 80
        Me.CameraPhotoBox.TabStop = False
        Me.ToolTipHelper.SetToolTip(Me.CameraPhotoBox, "Bild in diesen Datensatz ablegen")
        Me.CameraPhotoBox.Visible = False
        '
        'DesignButton
        '
        Me.DesignButton.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.DesignButton.Location = New System.Drawing.Point(268, 16)
        Me.DesignButton.Name = "bntDesign"
        Me.DesignButton.Size = New System.Drawing.Size(23, 25)
        Me.DesignButton.TabIndex = 2
        Me.DesignButton.Text = "D"
        Me.DesignButton.UseVisualStyleBackColor = True
        Me.DesignButton.Visible = False
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ContentPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ContentPanel.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.ContentPanel.Location = New System.Drawing.Point(609, 0)
        Me.ContentPanel.Name = "Panel1"
        Me.ContentPanel.Size = New System.Drawing.Size(120, 60)
        Me.ContentPanel.TabIndex = 4
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Location = New System.Drawing.Point(12, 70)
        Me.DetailLabel.Name = "lblDetail"
        Me.DetailLabel.Size = New System.Drawing.Size(88, 15)
        Me.DetailLabel.TabIndex = 5
        Me.DetailLabel.Text = "Baustelle Detail"
        '
        'SiteComboBox
        '
        Me.SiteComboBox.FormattingEnabled = True
        Me.SiteComboBox.Location = New System.Drawing.Point(381, 107)
        Me.SiteComboBox.Name = "cboBauvorhaben"
        Me.SiteComboBox.Size = New System.Drawing.Size(354, 23)
        Me.SiteComboBox.TabIndex = 18
        '
        'EndDatePicker
        '
        Me.EndDatePicker.AnderesDatum = Nothing
        Me.EndDatePicker.AutoSize = True
        Me.EndDatePicker.BackColor = System.Drawing.Color.Transparent
        Me.EndDatePicker.Davor = False
        Me.EndDatePicker.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDatePicker.IstAufgeklappt = False
        Me.EndDatePicker.jvFormat = Nothing
        Me.EndDatePicker.Location = New System.Drawing.Point(251, 363)
        Me.EndDatePicker.Margin = New System.Windows.Forms.Padding(0)
        Me.EndDatePicker.Name = "jedBstEnde"
        Me.EndDatePicker.Size = New System.Drawing.Size(112, 21)
        Me.EndDatePicker.TabIndex = 32
        '
        'StartDatePicker
        '
        Me.StartDatePicker.AnderesDatum = Nothing
        Me.StartDatePicker.AutoSize = True
        Me.StartDatePicker.BackColor = System.Drawing.Color.Transparent
        Me.StartDatePicker.Davor = False
        Me.StartDatePicker.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDatePicker.IstAufgeklappt = False
        Me.StartDatePicker.jvFormat = Nothing
        Me.StartDatePicker.Location = New System.Drawing.Point(66, 363)
        Me.StartDatePicker.Margin = New System.Windows.Forms.Padding(0)
        Me.StartDatePicker.Name = "jedbstBeginn"
        Me.StartDatePicker.Size = New System.Drawing.Size(112, 21)
        Me.StartDatePicker.TabIndex = 30
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Calibri", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 16)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = "JvLblTtl1"
        Me.TitleLabel.Size = New System.Drawing.Size(66, 26)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Visible = False
        '
        'ButtonPanelControl
        '
        Me.ButtonPanelControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanelControl.AutoSize = True
        Me.ButtonPanelControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanelControl.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanelControl.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanelControl.HasChanged = False
        Me.ButtonPanelControl.Location = New System.Drawing.Point(378, 414)
        Me.ButtonPanelControl.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanelControl.Name = "ctlDreiButtons"
        Me.ButtonPanelControl.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanelControl.TabIndex = 36
        '
        'frmBaustelle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(744, 455)
        Me.Controls.Add(Me.CameraPhotoBox)
        Me.Controls.Add(Me.StartDatePicker)
        Me.Controls.Add(Me.EndDatePicker)
        Me.Controls.Add(Me.FrontPhotoBox)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.SiteComboBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.MasterDataButton)
        Me.Controls.Add(Me.TypeBox)
        Me.Controls.Add(Me.ButtonPanelControl)
        Me.Controls.Add(Me.MapsButton)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.ToLabel)
        Me.Controls.Add(Me.EndLabel)
        Me.Controls.Add(Me.TermLabel)
        Me.Controls.Add(Me.OwnerNameLabel)
        Me.Controls.Add(Me.OwnerNameBox)
        Me.Controls.Add(Me.OwnerCityLabel)
        Me.Controls.Add(Me.OwnerStreetBox)
        Me.Controls.Add(Me.OwnerPostalCodeBox)
        Me.Controls.Add(Me.OwnerCityBox)
        Me.Controls.Add(Me.OwnerHouseNumberLabel)
        Me.Controls.Add(Me.OwnerPostalCodeLabel)
        Me.Controls.Add(Me.OwnerStreetLabel)
        Me.Controls.Add(Me.StartDateLabel)
        Me.Controls.Add(Me.OwnerLabel)
        Me.Controls.Add(Me.SiteDetailBox)
        Me.Controls.Add(Me.DurationLabel)
        Me.Controls.Add(Me.SiteCityBox)
        Me.Controls.Add(Me.SitePostalCodeBox)
        Me.Controls.Add(Me.SiteStreetBox)
        Me.Controls.Add(Me.SiteNameBox)
        Me.Controls.Add(Me.CityLabel)
        Me.Controls.Add(Me.PostalCodeLabel)
        Me.Controls.Add(Me.StreetLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.Wegweiser.My.MySettings.Default, "frmBaustelle", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmBaustelle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBaustelle"
        Me.ShowInTaskbar = False
        Me.Text = "frmBaustelle"
        DirectCast(Me.FrontPhotoBox, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.CameraPhotoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SiteCityBox As System.Windows.Forms.TextBox
    Friend WithEvents SitePostalCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents SiteStreetBox As System.Windows.Forms.TextBox
    Friend WithEvents SiteNameBox As System.Windows.Forms.TextBox
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents PostalCodeLabel As System.Windows.Forms.Label
    Friend WithEvents StreetLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerLabel As System.Windows.Forms.Label
    Friend WithEvents SiteDetailBox As System.Windows.Forms.TextBox
    Friend WithEvents DurationLabel As System.Windows.Forms.Label
    Friend WithEvents StartDateLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerNameLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerNameBox As System.Windows.Forms.TextBox
    Friend WithEvents OwnerCityLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerStreetBox As System.Windows.Forms.TextBox
    Friend WithEvents OwnerPostalCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents OwnerCityBox As System.Windows.Forms.TextBox
    Friend WithEvents OwnerHouseNumberLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerPostalCodeLabel As System.Windows.Forms.Label
    Friend WithEvents OwnerStreetLabel As System.Windows.Forms.Label
    Friend WithEvents TermLabel As System.Windows.Forms.Label
    Friend WithEvents EndLabel As System.Windows.Forms.Label
    Friend WithEvents ToLabel As System.Windows.Forms.Label
    Friend WithEvents DocumentsButton As System.Windows.Forms.Button
    Friend WithEvents MapsButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPanelControl As jvZweiButtons
    Friend WithEvents TypeBox As System.Windows.Forms.TextBox
    Friend WithEvents MasterDataButton As System.Windows.Forms.Button
    Friend WithEvents ToolTipHelper As System.Windows.Forms.ToolTip
    Friend WithEvents DesignButton As System.Windows.Forms.Button
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents SiteComboBox As System.Windows.Forms.ComboBox
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents FrontPhotoBox As System.Windows.Forms.PictureBox
    Friend WithEvents EndDatePicker As lorreVel.jvDatum
    Friend WithEvents StartDatePicker As lorreVel.jvDatum
    Friend WithEvents CameraPhotoBox As System.Windows.Forms.PictureBox
End Class
