Partial Class frmArbeitsmittel
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArbeitsmittel))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.FirstInputBox = New System.Windows.Forms.TextBox()
        Me.SecondInputBox = New System.Windows.Forms.TextBox()
        Me.ThirdInputBox = New System.Windows.Forms.TextBox()
        Me.FirstCaptionLabel = New System.Windows.Forms.Label()
        Me.SecondCaptionLabel = New System.Windows.Forms.Label()
        Me.FourthInputBox = New System.Windows.Forms.TextBox()
        Me.ThirdCaptionLabel = New System.Windows.Forms.Label()
        Me.FifthInputBox = New System.Windows.Forms.TextBox()
        Me.FourthCaptionLabel = New System.Windows.Forms.Label()
        Me.FifthCaptionLabel = New System.Windows.Forms.Label()
        Me.SixthInputBox = New System.Windows.Forms.TextBox()
        Me.SixthCaptionLabel = New System.Windows.Forms.Label()
        Me.SeventhCaptionLabel = New System.Windows.Forms.Label()
        Me.MainGrid = New System.Windows.Forms.DataGridView()
        Me.EighthCaptionLabel = New System.Windows.Forms.Label()
        Me.NinthCaptionLabel = New System.Windows.Forms.Label()
        Me.SecondaryGrid = New System.Windows.Forms.DataGridView()
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.SecondActionButton = New System.Windows.Forms.Button()
        Me.ThirdActionButton = New System.Windows.Forms.Button()
        Me.TenthCaptionLabel = New System.Windows.Forms.Label()
        Me.SeventhInputBox = New System.Windows.Forms.TextBox()
        Me.FourthActionButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SixthActionButton = New System.Windows.Forms.Button()
        Me.SeventhActionButton = New System.Windows.Forms.Button()
        Me.EighthActionButton = New System.Windows.Forms.Button()
        Me.NinthActionButton = New System.Windows.Forms.Button()
        Me.HoverActionButton = New System.Windows.Forms.Button()
        Me.Bildanzeigen = New System.Windows.Forms.PictureBox()
        Me.btnBeschreibungDel1 = New System.Windows.Forms.Button()
        Me.txtUnterseiten = New System.Windows.Forms.TextBox()
        Me.btnUnterseiten = New System.Windows.Forms.Button()
        Me.lblTaetigkeiten = New System.Windows.Forms.Label()
        Me.btnKopfAktion = New System.Windows.Forms.Button()
        Me.btnLinksUnten = New System.Windows.Forms.Button()
        Me.ctxPicture = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ItmPicSpeichernUnter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ItmPicEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItmPicKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItmLoeschenEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnBeschreibungDel2 = New System.Windows.Forms.Button()
        Me.btnBeschreibungDel3 = New System.Windows.Forms.Button()
        Me.dgv_Taetigkeiten = New System.Windows.Forms.DataGridView()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.FifthActionButton = New System.Windows.Forms.Button()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.TenthActionButton = New System.Windows.Forms.Button()
        Me.txtSchnellsuche = New System.Windows.Forms.TextBox()
        Me.C1SpellChecker1 = New C1.Win.C1SpellChecker.C1SpellChecker(Me._components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PicBild = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvBesonderheiten = New System.Windows.Forms.DataGridView()
        Me.Btn2Blaetter = New System.Windows.Forms.Button()
        Me.Btn3Blaetter = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.btnEinfHelpTextUntersw = New System.Windows.Forms.Button()
        Me.btnEinfuegenSonstHaftungAG = New System.Windows.Forms.Label()
        Me.cmbHistElektr = New System.Windows.Forms.ComboBox()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.TitleLabel = New Wegweiser.TitleLabelControl()
        Me.SecondaryButtonGroup = New Wegweiser.jvZweiButtons()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondaryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bildanzeigen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxPicture.SuspendLayout()
        CType(Me.dgv_Taetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SpellChecker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvBesonderheiten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(12, 70)
        Me.StatusLabel.Name = "Label1"
        Me.StatusLabel.Size = New System.Drawing.Size(88, 15)
        Me.StatusLabel.TabIndex = 7
        Me.StatusLabel.Text = "Bezeichnung"
        Me.StatusLabel.Visible = False
        '
        'FirstInputBox
        '
        Me.FirstInputBox.Location = New System.Drawing.Point(191, 155)
        Me.FirstInputBox.Name = "Txt_Beschreibung4"
        Me.FirstInputBox.Size = New System.Drawing.Size(174, 21)
        Me.FirstInputBox.TabIndex = 13
        '
        'SecondInputBox
        '
        Me.SecondInputBox.Location = New System.Drawing.Point(12, 242)
        Me.SecondInputBox.Name = "Txt_Beschreibung3"
        Me.SecondInputBox.Size = New System.Drawing.Size(116, 21)
        Me.SecondInputBox.TabIndex = 19
        '
        'ThirdInputBox
        '
        Me.ThirdInputBox.Location = New System.Drawing.Point(12, 112)
        Me.ThirdInputBox.Name = "txtBezeichnung"
        Me.ThirdInputBox.Size = New System.Drawing.Size(354, 21)
        Me.ThirdInputBox.TabIndex = 9
        '
        'FirstCaptionLabel
        '
        Me.FirstCaptionLabel.AutoSize = True
        Me.FirstCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstCaptionLabel.Location = New System.Drawing.Point(12, 267)
        Me.FirstCaptionLabel.Name = "Label4"
        Me.FirstCaptionLabel.Size = New System.Drawing.Size(63, 15)
        Me.FirstCaptionLabel.TabIndex = 22
        Me.FirstCaptionLabel.Text = "Vorschriften"
        '
        'SecondCaptionLabel
        '
        Me.SecondCaptionLabel.AutoSize = True
        Me.SecondCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondCaptionLabel.Location = New System.Drawing.Point(12, 94)
        Me.SecondCaptionLabel.Name = "Label3"
        Me.SecondCaptionLabel.Size = New System.Drawing.Size(78, 15)
        Me.SecondCaptionLabel.TabIndex = 8
        Me.SecondCaptionLabel.Text = "Beschreibung"
        '
        'FourthInputBox
        '
        Me.FourthInputBox.Location = New System.Drawing.Point(12, 198)
        Me.FourthInputBox.Name = "Txt_Vorschriften2"
        Me.FourthInputBox.Size = New System.Drawing.Size(174, 21)
        Me.FourthInputBox.TabIndex = 15
        '
        'ThirdCaptionLabel
        '
        Me.ThirdCaptionLabel.AutoSize = True
        Me.ThirdCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdCaptionLabel.Location = New System.Drawing.Point(12, 224)
        Me.ThirdCaptionLabel.Name = "Label5"
        Me.ThirdCaptionLabel.Size = New System.Drawing.Size(50, 15)
        Me.ThirdCaptionLabel.TabIndex = 18
        Me.ThirdCaptionLabel.Text = "Sonstige"
        '
        'FifthInputBox
        '
        Me.FifthInputBox.Location = New System.Drawing.Point(191, 242)
        Me.FifthInputBox.Name = "Txt_Beschreibung2"
        Me.FifthInputBox.Size = New System.Drawing.Size(174, 21)
        Me.FifthInputBox.TabIndex = 21
        '
        'FourthCaptionLabel
        '
        Me.FourthCaptionLabel.AutoSize = True
        Me.FourthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.FourthCaptionLabel.Location = New System.Drawing.Point(191, 224)
        Me.FourthCaptionLabel.Name = "Label6"
        Me.FourthCaptionLabel.Size = New System.Drawing.Size(25, 15)
        Me.FourthCaptionLabel.TabIndex = 20
        Me.FourthCaptionLabel.Text = "und"
        '
        'FifthCaptionLabel
        '
        Me.FifthCaptionLabel.AutoSize = True
        Me.FifthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.FifthCaptionLabel.Location = New System.Drawing.Point(191, 137)
        Me.FifthCaptionLabel.Name = "Label7"
        Me.FifthCaptionLabel.Size = New System.Drawing.Size(61, 15)
        Me.FifthCaptionLabel.TabIndex = 12
        Me.FifthCaptionLabel.Text = "Pflichten bei"
        '
        'SixthInputBox
        '
        Me.SixthInputBox.Location = New System.Drawing.Point(191, 198)
        Me.SixthInputBox.Name = "Txt_Vorschriften1"
        Me.SixthInputBox.Size = New System.Drawing.Size(174, 21)
        Me.SixthInputBox.TabIndex = 17
        '
        'SixthCaptionLabel
        '
        Me.SixthCaptionLabel.AutoSize = True
        Me.SixthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SixthCaptionLabel.Location = New System.Drawing.Point(12, 180)
        Me.SixthCaptionLabel.Name = "Label8"
        Me.SixthCaptionLabel.Size = New System.Drawing.Size(53, 15)
        Me.SixthCaptionLabel.TabIndex = 14
        Me.SixthCaptionLabel.Text = "Risiken:"
        '
        'SeventhCaptionLabel
        '
        Me.SeventhCaptionLabel.AutoSize = True
        Me.SeventhCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SeventhCaptionLabel.Location = New System.Drawing.Point(191, 180)
        Me.SeventhCaptionLabel.Name = "Label12"
        Me.SeventhCaptionLabel.Size = New System.Drawing.Size(69, 15)
        Me.SeventhCaptionLabel.TabIndex = 16
        Me.SeventhCaptionLabel.Text = "Maßnahmen"
        '
        'MainGrid
        '
        Me.MainGrid.AllowUserToAddRows = False
        Me.MainGrid.AllowUserToDeleteRows = False
        Me.MainGrid.AllowUserToResizeRows = False
        Me.MainGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MainGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.MainGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.MainGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MainGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.MainGrid.EnableHeadersVisualStyles = False
        Me.MainGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.MainGrid.Location = New System.Drawing.Point(12, 515)
        Me.MainGrid.Name = "dgv_Berufsgenossenschaft"
        Me.MainGrid.RowHeadersVisible = False
        Me.MainGrid.RowTemplate.Height = 24
        Me.MainGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MainGrid.Size = New System.Drawing.Size(616, 104)
        Me.MainGrid.TabIndex = 39
        Me.MainGrid.TabStop = False
        '
        'EighthCaptionLabel
        '
        Me.EighthCaptionLabel.AutoSize = True
        Me.EighthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.EighthCaptionLabel.Location = New System.Drawing.Point(12, 497)
        Me.EighthCaptionLabel.Name = "Label2"
        Me.EighthCaptionLabel.Size = New System.Drawing.Size(209, 15)
        Me.EighthCaptionLabel.TabIndex = 38
        Me.EighthCaptionLabel.Text = "Gefährdung gemäß Gefährdungskatalog"
        '
        'NinthCaptionLabel
        '
        Me.NinthCaptionLabel.AutoSize = True
        Me.NinthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.NinthCaptionLabel.Location = New System.Drawing.Point(12, 362)
        Me.NinthCaptionLabel.Name = "lblTitelUnterweisungen"
        Me.NinthCaptionLabel.Size = New System.Drawing.Size(136, 15)
        Me.NinthCaptionLabel.TabIndex = 36
        Me.NinthCaptionLabel.Text = "P32 Labor Einweisung:"
        '
        'SecondaryGrid
        '
        Me.SecondaryGrid.AllowUserToAddRows = False
        Me.SecondaryGrid.AllowUserToDeleteRows = False
        Me.SecondaryGrid.AllowUserToResizeRows = False
        Me.SecondaryGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.SecondaryGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.SecondaryGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SecondaryGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SecondaryGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.SecondaryGrid.EnableHeadersVisualStyles = False
        Me.SecondaryGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.SecondaryGrid.Location = New System.Drawing.Point(12, 380)
        Me.SecondaryGrid.Name = "dgv_Labore"
        Me.SecondaryGrid.RowHeadersVisible = False
        Me.SecondaryGrid.RowTemplate.Height = 24
        Me.SecondaryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SecondaryGrid.Size = New System.Drawing.Size(616, 105)
        Me.SecondaryGrid.TabIndex = 36
        Me.SecondaryGrid.TabStop = False
        '
        'EnableCheckBox
        '
        Me.EnableCheckBox.AutoSize = True
        Me.EnableCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.EnableCheckBox.Location = New System.Drawing.Point(378, 244)
        Me.EnableCheckBox.Name = "chkArbeitsmittel"
        Me.EnableCheckBox.Size = New System.Drawing.Size(105, 19)
        Me.EnableCheckBox.TabIndex = 26
        Me.EnableCheckBox.Text = "Arbeitsmittel"
        Me.EnableCheckBox.UseVisualStyleBackColor = False
        '
        'FirstActionButton
        '
        Me.FirstActionButton.BackColor = System.Drawing.Color.Transparent
        Me.FirstActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FirstActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FirstActionButton.Location = New System.Drawing.Point(637, 514)
        Me.FirstActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FirstActionButton.Name = "bnSpeichern"
        Me.FirstActionButton.Size = New System.Drawing.Size(100, 27)
        Me.FirstActionButton.TabIndex = 44
        Me.FirstActionButton.Text = "Speichern"
        Me.HelpToolTip.SetToolTip(Me.FirstActionButton, "Alle Änderungen werden gespeichert")
        Me.FirstActionButton.UseVisualStyleBackColor = False
        '
        'SecondActionButton
        '
        Me.SecondActionButton.BackColor = System.Drawing.Color.Transparent
        Me.SecondActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SecondActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SecondActionButton.Location = New System.Drawing.Point(637, 568)
        Me.SecondActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SecondActionButton.Name = "bnSchliessen"
        Me.SecondActionButton.Size = New System.Drawing.Size(100, 27)
        Me.SecondActionButton.TabIndex = 46
        Me.SecondActionButton.Text = "Beenden"
        Me.HelpToolTip.SetToolTip(Me.SecondActionButton, "Änderungen werden verworfen")
        Me.SecondActionButton.UseVisualStyleBackColor = False
        '
        'ThirdActionButton
        '
        Me.ThirdActionButton.BackColor = System.Drawing.Color.Transparent
        Me.ThirdActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.ThirdActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ThirdActionButton.Location = New System.Drawing.Point(637, 595)
        Me.ThirdActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.ThirdActionButton.Name = "btnBibliothek"
        Me.ThirdActionButton.Size = New System.Drawing.Size(100, 27)
        Me.ThirdActionButton.TabIndex = 47
        Me.ThirdActionButton.Text = "Neu"
        Me.HelpToolTip.SetToolTip(Me.ThirdActionButton, "Alle Änderungen werden verworfen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Neue Arbeitsmittel eintragen")
        Me.ThirdActionButton.UseVisualStyleBackColor = False
        '
        'TenthCaptionLabel
        '
        Me.TenthCaptionLabel.AutoSize = True
        Me.TenthCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.TenthCaptionLabel.Location = New System.Drawing.Point(12, 137)
        Me.TenthCaptionLabel.Name = "lblNummer"
        Me.TenthCaptionLabel.Size = New System.Drawing.Size(114, 15)
        Me.TenthCaptionLabel.TabIndex = 10
        Me.TenthCaptionLabel.Text = "Liste aller Nummern"
        '
        'SeventhInputBox
        '
        Me.SeventhInputBox.Location = New System.Drawing.Point(12, 155)
        Me.SeventhInputBox.Name = "txtBemerkung"
        Me.SeventhInputBox.Size = New System.Drawing.Size(174, 21)
        Me.SeventhInputBox.TabIndex = 11
        '
        'FourthActionButton
        '
        Me.FourthActionButton.BackColor = System.Drawing.Color.Transparent
        Me.FourthActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FourthActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FourthActionButton.Location = New System.Drawing.Point(637, 541)
        Me.FourthActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.FourthActionButton.Name = "btnBeschreibung1"
        Me.FourthActionButton.Size = New System.Drawing.Size(100, 27)
        Me.FourthActionButton.TabIndex = 45
        Me.FourthActionButton.Text = "Aktualisieren"
        Me.HelpToolTip.SetToolTip(Me.FourthActionButton, "Alle Änderungen verwerfen")
        Me.FourthActionButton.UseVisualStyleBackColor = False
        '
        'SixthActionButton
        '
        Me.SixthActionButton.BackColor = System.Drawing.Color.Transparent
        Me.SixthActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SixthActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SixthActionButton.Location = New System.Drawing.Point(637, 434)
        Me.SixthActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SixthActionButton.Name = "bnAbbrechen"
        Me.SixthActionButton.Size = New System.Drawing.Size(100, 27)
        Me.SixthActionButton.TabIndex = 39
        Me.SixthActionButton.Text = "Beenden"
        Me.HelpToolTip.SetToolTip(Me.SixthActionButton, "Änderungen werden verworfen")
        Me.SixthActionButton.UseVisualStyleBackColor = False
        '
        'SeventhActionButton
        '
        Me.SeventhActionButton.BackColor = System.Drawing.Color.Transparent
        Me.SeventhActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.SeventhActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SeventhActionButton.Location = New System.Drawing.Point(637, 379)
        Me.SeventhActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.SeventhActionButton.Name = "BtnAusdrucken"
        Me.SeventhActionButton.Size = New System.Drawing.Size(100, 27)
        Me.SeventhActionButton.TabIndex = 37
        Me.SeventhActionButton.Text = "Speichern"
        Me.HelpToolTip.SetToolTip(Me.SeventhActionButton, "Alle Änderungen werden gespeichert")
        Me.SeventhActionButton.UseVisualStyleBackColor = False
        '
        'EighthActionButton
        '
        Me.EighthActionButton.BackColor = System.Drawing.Color.Transparent
        Me.EighthActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.EighthActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EighthActionButton.Location = New System.Drawing.Point(637, 407)
        Me.EighthActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.EighthActionButton.Name = "bnErsterDS"
        Me.EighthActionButton.Size = New System.Drawing.Size(100, 27)
        Me.EighthActionButton.TabIndex = 38
        Me.EighthActionButton.Text = "Aktualisieren"
        Me.HelpToolTip.SetToolTip(Me.EighthActionButton, "Alle Änderungen verwerfen")
        Me.EighthActionButton.UseVisualStyleBackColor = False
        '
        'NinthActionButton
        '
        Me.NinthActionButton.BackColor = System.Drawing.Color.Transparent
        Me.NinthActionButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.NinthActionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NinthActionButton.Location = New System.Drawing.Point(637, 461)
        Me.NinthActionButton.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.NinthActionButton.Name = "bnLetzterDS"
        Me.NinthActionButton.Size = New System.Drawing.Size(100, 27)
        Me.NinthActionButton.TabIndex = 40
        Me.NinthActionButton.Text = "Neu"
        Me.HelpToolTip.SetToolTip(Me.NinthActionButton, "Alle Änderungen werden verworfen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Neue Arbeitsmittel eintragen")
        Me.NinthActionButton.UseVisualStyleBackColor = False
        '
        'HoverActionButton
        '
        Me.HoverActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HoverActionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HoverActionButton.Location = New System.Drawing.Point(191, 634)
        Me.HoverActionButton.Margin = New System.Windows.Forms.Padding(0)
        Me.HoverActionButton.Name = "bnNaechsterDS"
        Me.HoverActionButton.Size = New System.Drawing.Size(175, 32)
        Me.HoverActionButton.TabIndex = 49
        Me.HoverActionButton.Text = "IDEA"
        Me.HoverActionButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.HoverActionButton, "Alle Masken öffnen")
        Me.HoverActionButton.UseVisualStyleBackColor = True
        '
        'Bildanzeigen
        '
        Me.Bildanzeigen.BackColor = System.Drawing.Color.Transparent
        Me.Bildanzeigen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Bildanzeigen.Image = CType(resources.GetObject("Bildanzeigen.Image"), System.Drawing.Image)
        Me.Bildanzeigen.Location = New System.Drawing.Point(591, 16)
        Me.Bildanzeigen.Name = "Bildanzeigen"
        Me.Bildanzeigen.Size = New System.Drawing.Size(33, 24)
        Me.Bildanzeigen.TabIndex = 78
        Me.Bildanzeigen.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.Bildanzeigen, "Bild vergrößern")
        '
        'btnBeschreibungDel1
        '
        Me.btnBeschreibungDel1.BackColor = System.Drawing.SystemColors.Control
        Me.btnBeschreibungDel1.Location = New System.Drawing.Point(530, 308)
        Me.btnBeschreibungDel1.Name = "btnBeschreibungDel1"
        Me.btnBeschreibungDel1.Size = New System.Drawing.Size(100, 24)
        Me.btnBeschreibungDel1.TabIndex = 33
        Me.btnBeschreibungDel1.Text = "löschen"
        Me.HelpToolTip.SetToolTip(Me.btnBeschreibungDel1, "löschen Text in der Beschreibung")
        Me.btnBeschreibungDel1.UseVisualStyleBackColor = True
        '
        'txtUnterseiten
        '
        Me.txtUnterseiten.Location = New System.Drawing.Point(530, 285)
        Me.txtUnterseiten.Name = ResourceStrings.LookupString(156766)
        Me.txtUnterseiten.ReadOnly = True
        Me.txtUnterseiten.Size = New System.Drawing.Size(207, 21)
        Me.txtUnterseiten.TabIndex = 31
        Me.HelpToolTip.SetToolTip(Me.txtUnterseiten, ResourceStrings.LookupString(156737))
        '
        'btnUnterseiten
        '
        Me.btnUnterseiten.Location = New System.Drawing.Point(637, 308)
        Me.btnUnterseiten.Name = ResourceStrings.LookupString(157117)
        Me.btnUnterseiten.Size = New System.Drawing.Size(100, 24)
        Me.btnUnterseiten.TabIndex = 34
        Me.btnUnterseiten.Text = ResourceStrings.LookupString(157099)
        Me.HelpToolTip.SetToolTip(Me.btnUnterseiten, ResourceStrings.LookupString(157072))
        Me.btnUnterseiten.UseVisualStyleBackColor = True
        '
        'lblTaetigkeiten
        '
        Me.lblTaetigkeiten.AutoSize = True
        Me.lblTaetigkeiten.BackColor = System.Drawing.Color.Transparent
        Me.lblTaetigkeiten.Location = New System.Drawing.Point(374, 94)
        Me.lblTaetigkeiten.Name = ResourceStrings.LookupString(157152)
        Me.lblTaetigkeiten.Size = New System.Drawing.Size(85, 15)
        Me.lblTaetigkeiten.TabIndex = 24
        Me.lblTaetigkeiten.Text = ResourceStrings.LookupString(157162)
        Me.HelpToolTip.SetToolTip(Me.lblTaetigkeiten, ResourceStrings.LookupString(157148))
        '
        'btnKopfAktion
        '
        Me.btnKopfAktion.Location = New System.Drawing.Point(374, 15)
        Me.btnKopfAktion.Name = ResourceStrings.LookupString(156963)
        Me.btnKopfAktion.Size = New System.Drawing.Size(150, 25)
        Me.btnKopfAktion.TabIndex = 1
        Me.btnKopfAktion.Text = ResourceStrings.LookupString(54254)
        Me.HelpToolTip.SetToolTip(Me.btnKopfAktion, ResourceStrings.LookupString(156951))
        Me.btnKopfAktion.UseVisualStyleBackColor = True
        '
        'btnLinksUnten
        '
        Me.btnLinksUnten.AllowDrop = True
        Me.btnLinksUnten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLinksUnten.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLinksUnten.Location = New System.Drawing.Point(12, 634)
        Me.btnLinksUnten.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLinksUnten.Name = ResourceStrings.LookupString(14301)
        Me.btnLinksUnten.Size = New System.Drawing.Size(175, 32)
        Me.btnLinksUnten.TabIndex = 48
        Me.btnLinksUnten.Text = ResourceStrings.LookupString(14272)
        Me.btnLinksUnten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.btnLinksUnten, ResourceStrings.LookupString(103748))
        Me.btnLinksUnten.UseVisualStyleBackColor = True
        '
        'ctxPicture
        '
        Me.ctxPicture.ImageScalingSize = New System.Drawing.Size(18, 18)
        Me.ctxPicture.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ItmPicSpeichernUnter, Me.ToolStripSeparator1, Me.ItmPicEinfuegen, Me.ItmPicKopieren, Me.ItmLoeschenEinfuegen, Me.ToolStripSeparator2})
        Me.ctxPicture.Name = "ctxPicture"
        Me.ctxPicture.Size = New System.Drawing.Size(151, 112)
        '
        'ItmPicSpeichernUnter
        '
        Me.ItmPicSpeichernUnter.Image = CType(resources.GetObject(ResourceStrings.LookupString(103538)), System.Drawing.Image)
        Me.ItmPicSpeichernUnter.Name = ResourceStrings.LookupString(13313)
        Me.ItmPicSpeichernUnter.Size = New System.Drawing.Size(150, 24)
        Me.ItmPicSpeichernUnter.Text = ResourceStrings.LookupString(13313)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(147, 6)
        '
        'ItmPicEinfuegen
        '
        Me.ItmPicEinfuegen.Image = CType(resources.GetObject(ResourceStrings.LookupString(103515)), System.Drawing.Image)
        Me.ItmPicEinfuegen.Name = ResourceStrings.LookupString(13405)
        Me.ItmPicEinfuegen.Size = New System.Drawing.Size(150, 24)
        Me.ItmPicEinfuegen.Text = ResourceStrings.LookupString(13405)
        '
        'ItmPicKopieren
        '
        Me.ItmPicKopieren.Image = CType(resources.GetObject(ResourceStrings.LookupString(103496)), System.Drawing.Image)
        Me.ItmPicKopieren.Name = ResourceStrings.LookupString(13757)
        Me.ItmPicKopieren.Size = New System.Drawing.Size(150, 24)
        Me.ItmPicKopieren.Text = ResourceStrings.LookupString(13757)
        '
        'ItmLoeschenEinfuegen
        '
        Me.ItmLoeschenEinfuegen.Image = CType(resources.GetObject(ResourceStrings.LookupString(103865)), System.Drawing.Image)
        Me.ItmLoeschenEinfuegen.Name = ResourceStrings.LookupString(13713)
        Me.ItmLoeschenEinfuegen.Size = New System.Drawing.Size(150, 24)
        Me.ItmLoeschenEinfuegen.Text = ResourceStrings.LookupString(13713)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(147, 6)
        '
        'btnBeschreibungDel2
        '
        Me.btnBeschreibungDel2.BackColor = System.Drawing.SystemColors.Control
        Me.btnBeschreibungDel2.Location = New System.Drawing.Point(530, 238)
        Me.btnBeschreibungDel2.Name = "btnBeschreibungDel2"
        Me.btnBeschreibungDel2.Size = New System.Drawing.Size(100, 24)
        Me.btnBeschreibungDel2.TabIndex = 29
        Me.btnBeschreibungDel2.Text = ResourceStrings.LookupString(156996)
        Me.btnBeschreibungDel2.UseVisualStyleBackColor = True
        '
        'btnBeschreibungDel3
        '
        Me.btnBeschreibungDel3.BackColor = System.Drawing.SystemColors.Control
        Me.btnBeschreibungDel3.Location = New System.Drawing.Point(637, 238)
        Me.btnBeschreibungDel3.Name = "btnBeschreibungDel3"
        Me.btnBeschreibungDel3.Size = New System.Drawing.Size(100, 24)
        Me.btnBeschreibungDel3.TabIndex = 30
        Me.btnBeschreibungDel3.Text = "suchen"
        Me.btnBeschreibungDel3.UseVisualStyleBackColor = True
        '
        'dgv_Taetigkeiten
        '
        Me.dgv_Taetigkeiten.AllowUserToAddRows = False
        Me.dgv_Taetigkeiten.AllowUserToDeleteRows = False
        Me.dgv_Taetigkeiten.AllowUserToResizeColumns = False
        Me.dgv_Taetigkeiten.AllowUserToResizeRows = False
        Me.dgv_Taetigkeiten.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Taetigkeiten.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgv_Taetigkeiten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Taetigkeiten.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Taetigkeiten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Taetigkeiten.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Taetigkeiten.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Taetigkeiten.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Taetigkeiten.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgv_Taetigkeiten.Location = New System.Drawing.Point(374, 112)
        Me.dgv_Taetigkeiten.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.dgv_Taetigkeiten.MultiSelect = False
        Me.dgv_Taetigkeiten.Name = "dgv_Taetigkeiten"
        Me.dgv_Taetigkeiten.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Taetigkeiten.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Taetigkeiten.RowHeadersVisible = False
        Me.dgv_Taetigkeiten.RowHeadersWidth = 4
        Me.dgv_Taetigkeiten.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv_Taetigkeiten.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_Taetigkeiten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Taetigkeiten.Size = New System.Drawing.Size(147, 124)
        Me.dgv_Taetigkeiten.TabIndex = 25
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(12, 339)
        Me.NoteLabel.Name = "Label17"
        Me.NoteLabel.Size = New System.Drawing.Size(64, 15)
        Me.NoteLabel.TabIndex = 35
        Me.NoteLabel.Text = "Labor-Titel"
        Me.NoteLabel.Visible = False
        '
        'FifthActionButton
        '
        Me.FifthActionButton.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FifthActionButton.Location = New System.Drawing.Point(320, 42)
        Me.FifthActionButton.Name = "btnAuswahlHinzu"
        Me.FifthActionButton.Size = New System.Drawing.Size(19, 24)
        Me.FifthActionButton.TabIndex = 6
        Me.FifthActionButton.TabStop = False
        Me.FifthActionButton.Text = "+"
        Me.FifthActionButton.UseVisualStyleBackColor = True
        Me.FifthActionButton.Visible = False
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ContentPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ContentPanel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ContentPanel.Location = New System.Drawing.Point(621, -5)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ContentPanel.Name = "pnlSchnellsuche"
        Me.ContentPanel.Size = New System.Drawing.Size(130, 65)
        Me.ContentPanel.TabIndex = 2
        '
        'TenthActionButton
        '
        Me.TenthActionButton.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TenthActionButton.Location = New System.Drawing.Point(282, 42)
        Me.TenthActionButton.Name = "btnAuswahl"
        Me.TenthActionButton.Size = New System.Drawing.Size(19, 24)
        Me.TenthActionButton.TabIndex = 5
        Me.TenthActionButton.TabStop = False
        Me.TenthActionButton.Text = "+"
        Me.TenthActionButton.UseVisualStyleBackColor = True
        Me.TenthActionButton.Visible = False
        '
        'txtSchnellsuche
        '
        Me.txtSchnellsuche.AcceptsReturn = True
        Me.txtSchnellsuche.ContextMenuStrip = Me.ctxPicture
        Me.txtSchnellsuche.Location = New System.Drawing.Point(12, 285)
        Me.txtSchnellsuche.MaxLength = 400
        Me.txtSchnellsuche.Multiline = True
        Me.txtSchnellsuche.Name = "txtSchnellsuche"
        Me.txtSchnellsuche.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSchnellsuche.Size = New System.Drawing.Size(509, 69)
        Me.C1SpellChecker1.SetSpellChecking(Me.txtSchnellsuche, True)
        Me.txtSchnellsuche.TabIndex = 23
        Me.C1SpellChecker1.UserDictionary.FileName = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(530, 267)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(133, 15)
        Me.Label14.TabIndex = 31
        Me.Label14.Text = "untergeordnete Seiten"
        '
        'PicBild
        '
        Me.PicBild.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PicBild.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PicBild.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicBild.Location = New System.Drawing.Point(530, 112)
        Me.PicBild.Name = "PicBild"
        Me.PicBild.Size = New System.Drawing.Size(207, 126)
        Me.PicBild.TabIndex = 97
        Me.PicBild.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(530, 94)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(129, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Haftung der Arbeitgeber"
        '
        'dgvBesonderheiten
        '
        Me.dgvBesonderheiten.AllowUserToAddRows = False
        Me.dgvBesonderheiten.AllowUserToDeleteRows = False
        Me.dgvBesonderheiten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvBesonderheiten.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvBesonderheiten.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvBesonderheiten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvBesonderheiten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBesonderheiten.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvBesonderheiten.EnableHeadersVisualStyles = False
        Me.dgvBesonderheiten.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvBesonderheiten.Location = New System.Drawing.Point(12, 380)
        Me.dgvBesonderheiten.Name = "dgvBesonderheiten"
        Me.dgvBesonderheiten.RowHeadersVisible = False
        Me.dgvBesonderheiten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBesonderheiten.Size = New System.Drawing.Size(619, 241)
        Me.dgvBesonderheiten.TabIndex = 37
        '
        'Btn2Blaetter
        '
        Me.Btn2Blaetter.Location = New System.Drawing.Point(637, 380)
        Me.Btn2Blaetter.Name = "Btn2Blaetter"
        Me.Btn2Blaetter.Size = New System.Drawing.Size(100, 27)
        Me.Btn2Blaetter.TabIndex = 40
        Me.Btn2Blaetter.Text = "Speichern"
        Me.Btn2Blaetter.UseVisualStyleBackColor = True
        '
        'Btn3Blaetter
        '
        Me.Btn3Blaetter.Location = New System.Drawing.Point(637, 434)
        Me.Btn3Blaetter.Name = "Btn3Blaetter"
        Me.Btn3Blaetter.Size = New System.Drawing.Size(100, 27)
        Me.Btn3Blaetter.TabIndex = 42
        Me.Btn3Blaetter.Text = "Beenden"
        Me.Btn3Blaetter.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(637, 407)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 27)
        Me.Button1.TabIndex = 41
        Me.Button1.Text = "Aktualisieren"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(637, 461)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 27)
        Me.Button4.TabIndex = 43
        Me.Button4.Text = "Neu"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(205, 42)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(58, 25)
        Me.Button5.TabIndex = 4
        Me.Button5.TabStop = False
        Me.Button5.Text = "Tabulator"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'btnEinfHelpTextUntersw
        '
        Me.btnEinfHelpTextUntersw.Location = New System.Drawing.Point(12, 42)
        Me.btnEinfHelpTextUntersw.Name = "btnEinfHelpTextUntersw"
        Me.btnEinfHelpTextUntersw.Size = New System.Drawing.Size(175, 25)
        Me.btnEinfHelpTextUntersw.TabIndex = 3
        Me.btnEinfHelpTextUntersw.TabStop = False
        Me.btnEinfHelpTextUntersw.Text = "Ausnahmetext hinzufügen"
        Me.btnEinfHelpTextUntersw.UseVisualStyleBackColor = True
        '
        'btnEinfuegenSonstHaftungAG
        '
        Me.btnEinfuegenSonstHaftungAG.AllowDrop = True
        Me.btnEinfuegenSonstHaftungAG.BackColor = System.Drawing.Color.White
        Me.btnEinfuegenSonstHaftungAG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnEinfuegenSonstHaftungAG.Location = New System.Drawing.Point(533, 116)
        Me.btnEinfuegenSonstHaftungAG.Name = "btnEinfuegenSonstHaftungAG"
        Me.btnEinfuegenSonstHaftungAG.Size = New System.Drawing.Size(204, 123)
        Me.btnEinfuegenSonstHaftungAG.TabIndex = 28
        Me.btnEinfuegenSonstHaftungAG.Text = "Einfügen pdf Datei vom Datenträger"
        Me.btnEinfuegenSonstHaftungAG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEinfuegenSonstHaftungAG.Visible = False
        '
        'cmbHistElektr
        '
        Me.cmbHistElektr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbHistElektr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbHistElektr.FormattingEnabled = True
        Me.cmbHistElektr.Location = New System.Drawing.Point(530, 284)
        Me.cmbHistElektr.Name = ResourceStrings.LookupString(158677)
        Me.cmbHistElektr.Size = New System.Drawing.Size(207, 23)
        Me.cmbHistElektr.TabIndex = 32
        Me.cmbHistElektr.Text = ResourceStrings.LookupString(158661)
        Me.cmbHistElektr.Visible = False
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Verdana", 8.25!)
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
        Me.TitleLabel.Name = "lbl"
        Me.TitleLabel.Size = New System.Drawing.Size(73, 30)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Visible = False
        '
        'SecondaryButtonGroup
        '
        Me.SecondaryButtonGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondaryButtonGroup.AutoSize = True
        Me.SecondaryButtonGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SecondaryButtonGroup.BackColor = System.Drawing.Color.Transparent
        Me.SecondaryButtonGroup.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondaryButtonGroup.HasChanged = False
        Me.SecondaryButtonGroup.Location = New System.Drawing.Point(384, 634)
        Me.SecondaryButtonGroup.Margin = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.SecondaryButtonGroup.Name = "jvZweiButtons1"
        Me.SecondaryButtonGroup.Size = New System.Drawing.Size(353, 32)
        Me.SecondaryButtonGroup.TabIndex = 50
        '
        'frmArbeitsmittel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(749, 681)
        Me.Controls.Add(Me.cmbHistElektr)
        Me.Controls.Add(Me.dgvBesonderheiten)
        Me.Controls.Add(Me.txtSchnellsuche)
        Me.Controls.Add(Me.dgv_Taetigkeiten)
        Me.Controls.Add(Me.FifthInputBox)
        Me.Controls.Add(Me.SixthInputBox)
        Me.Controls.Add(Me.ThirdInputBox)
        Me.Controls.Add(Me.FourthInputBox)
        Me.Controls.Add(Me.SeventhInputBox)
        Me.Controls.Add(Me.FirstInputBox)
        Me.Controls.Add(Me.SecondInputBox)
        Me.Controls.Add(Me.Bildanzeigen)
        Me.Controls.Add(Me.btnLinksUnten)
        Me.Controls.Add(Me.btnKopfAktion)
        Me.Controls.Add(Me.btnEinfuegenSonstHaftungAG)
        Me.Controls.Add(Me.btnEinfHelpTextUntersw)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Btn3Blaetter)
        Me.Controls.Add(Me.Btn2Blaetter)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.PicBild)
        Me.Controls.Add(Me.btnBeschreibungDel2)
        Me.Controls.Add(Me.btnBeschreibungDel3)
        Me.Controls.Add(Me.txtUnterseiten)
        Me.Controls.Add(Me.lblTaetigkeiten)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TenthActionButton)
        Me.Controls.Add(Me.HoverActionButton)
        Me.Controls.Add(Me.SecondaryButtonGroup)
        Me.Controls.Add(Me.SixthActionButton)
        Me.Controls.Add(Me.SeventhActionButton)
        Me.Controls.Add(Me.EighthActionButton)
        Me.Controls.Add(Me.NinthActionButton)
        Me.Controls.Add(Me.SecondaryGrid)
        Me.Controls.Add(Me.EighthCaptionLabel)
        Me.Controls.Add(Me.NinthCaptionLabel)
        Me.Controls.Add(Me.MainGrid)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.ThirdActionButton)
        Me.Controls.Add(Me.SeventhCaptionLabel)
        Me.Controls.Add(Me.FirstCaptionLabel)
        Me.Controls.Add(Me.SecondActionButton)
        Me.Controls.Add(Me.FifthActionButton)
        Me.Controls.Add(Me.SixthCaptionLabel)
        Me.Controls.Add(Me.SecondCaptionLabel)
        Me.Controls.Add(Me.FourthActionButton)
        Me.Controls.Add(Me.FirstActionButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.EnableCheckBox)
        Me.Controls.Add(Me.FourthCaptionLabel)
        Me.Controls.Add(Me.TenthCaptionLabel)
        Me.Controls.Add(Me.ThirdCaptionLabel)
        Me.Controls.Add(Me.FifthCaptionLabel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnUnterseiten)
        Me.Controls.Add(Me.btnBeschreibungDel1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmArbeitsmittel", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmArbeitsmittel
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(765, 1281)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(765, 718)
        Me.Name = "frmArbeitsmittel"
        Me.ShowInTaskbar = False
        Me.Text = "Arbeitsmittel/Seldario- und Einrichtungsgegenstände"
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondaryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bildanzeigen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxPicture.ResumeLayout(False)
        CType(Me.dgv_Taetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SpellChecker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvBesonderheiten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
