<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeDirFeldwert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeDirFeldwert))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CtlDreiButtons = New jvZweiButtons()
        Me.RtfAktuell = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.BtnZeichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnFett = New System.Windows.Forms.ToolStripButton()
        Me.BtnKursiv = New System.Windows.Forms.ToolStripButton()
        Me.BtnUnterstrichen = New System.Windows.Forms.ToolStripButton()
        Me.BtnFarbe = New System.Windows.Forms.ToolStripButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Farbwahl = New System.Windows.Forms.ColorDialog()
        Me.PicF1 = New System.Windows.Forms.PictureBox()
        Me.C1CmbWerte = New C1.Win.C1List.C1Combo()
        Me.GrpAuswahl = New System.Windows.Forms.GroupBox()
        Me.RbStandard = New System.Windows.Forms.RadioButton()
        Me.RbFirma = New System.Windows.Forms.RadioButton()
        Me.RbPersonal = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CbMitarbeiter = New System.Windows.Forms.ComboBox()
        Me.RbMitarbZugeordnet = New System.Windows.Forms.RadioButton()
        Me.RbMitarbAlle = New System.Windows.Forms.RadioButton()
        Me.CbNachunternehmer = New System.Windows.Forms.ComboBox()
        Me.CbStandard = New System.Windows.Forms.ComboBox()
        Me.RbNachunternehmerZugeordnet = New System.Windows.Forms.RadioButton()
        Me.RbNachunternehmerAlle = New System.Windows.Forms.RadioButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.GrpStandard = New System.Windows.Forms.GroupBox()
        Me.GrpNachunternehmer = New System.Windows.Forms.GroupBox()
        Me.GrpMitarbeiter = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1CmbWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAuswahl.SuspendLayout()
        Me.GrpStandard.SuspendLayout()
        Me.GrpNachunternehmer.SuspendLayout()
        Me.GrpMitarbeiter.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Feldinhalt eingeben"
        '
        'ctlDreiButtons
        '
        Me.CtlDreiButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CtlDreiButtons.AutoSize = True
        Me.CtlDreiButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CtlDreiButtons.BackColor = System.Drawing.Color.Transparent
        Me.CtlDreiButtons.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlDreiButtons.HasChanged = False
        Me.CtlDreiButtons.Location = New System.Drawing.Point(100, 206)
        Me.CtlDreiButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.CtlDreiButtons.Name = "ctlDreiButtons"
        Me.CtlDreiButtons.Size = New System.Drawing.Size(353, 32)
        Me.CtlDreiButtons.TabIndex = 5
        '
        'RTFAktuell
        '
        Me.RtfAktuell.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RtfAktuell.Location = New System.Drawing.Point(10, 103)
        Me.RtfAktuell.Name = "RTFAktuell"
        Me.RtfAktuell.Size = New System.Drawing.Size(265, 95)
        Me.RtfAktuell.TabIndex = 2
        Me.RtfAktuell.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnZeichen, Me.BtnFett, Me.BtnKursiv, Me.BtnUnterstrichen, Me.BtnFarbe})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(283, 173)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(101, 23)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnZeichen
        '
        Me.BtnZeichen.AutoSize = False
        Me.BtnZeichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnZeichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnZeichen.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnZeichen.Image = CType(resources.GetObject("btnZeichen.Image"), System.Drawing.Image)
        Me.BtnZeichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnZeichen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnZeichen.Name = "btnZeichen"
        Me.BtnZeichen.Size = New System.Drawing.Size(20, 20)
        Me.BtnZeichen.Text = "A"
        Me.BtnZeichen.ToolTipText = "Schriftart wechseln"
        '
        'btnFett
        '
        Me.BtnFett.AutoSize = False
        Me.BtnFett.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnFett.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFett.Image = CType(resources.GetObject("btnFett.Image"), System.Drawing.Image)
        Me.BtnFett.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFett.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnFett.Name = "btnFett"
        Me.BtnFett.Size = New System.Drawing.Size(20, 20)
        Me.BtnFett.Text = "Fett"
        Me.BtnFett.ToolTipText = "Fett"
        '
        'btnKursiv
        '
        Me.BtnKursiv.AutoSize = False
        Me.BtnKursiv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnKursiv.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnKursiv.Image = CType(resources.GetObject("btnKursiv.Image"), System.Drawing.Image)
        Me.BtnKursiv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnKursiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnKursiv.Name = "btnKursiv"
        Me.BtnKursiv.Size = New System.Drawing.Size(20, 20)
        Me.BtnKursiv.Text = "Kursiv"
        Me.BtnKursiv.ToolTipText = "Kursiv"
        '
        'btnUnterstrichen
        '
        Me.BtnUnterstrichen.AutoSize = False
        Me.BtnUnterstrichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnUnterstrichen.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUnterstrichen.Image = CType(resources.GetObject("btnUnterstrichen.Image"), System.Drawing.Image)
        Me.BtnUnterstrichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUnterstrichen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnUnterstrichen.Name = "btnUnterstrichen"
        Me.BtnUnterstrichen.Size = New System.Drawing.Size(20, 20)
        Me.BtnUnterstrichen.Text = "Unterstrichen"
        Me.BtnUnterstrichen.ToolTipText = "Unterstrichen"
        '
        'btnFarbe
        '
        Me.BtnFarbe.AutoSize = False
        Me.BtnFarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnFarbe.Font = New System.Drawing.Font("Garamond", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtnFarbe.Image = CType(resources.GetObject("btnFarbe.Image"), System.Drawing.Image)
        Me.BtnFarbe.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnFarbe.Name = "btnFarbe"
        Me.BtnFarbe.Size = New System.Drawing.Size(20, 20)
        Me.BtnFarbe.Text = "o"
        Me.BtnFarbe.ToolTipText = "Farbe wählen"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(280, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(154, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Formatierung des Eintrags"
        '
        'picF1
        '
        Me.PicF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicF1.BackColor = System.Drawing.Color.Transparent
        Me.PicF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.PicF1.Location = New System.Drawing.Point(14, 210)
        Me.PicF1.Name = "picF1"
        Me.PicF1.Size = New System.Drawing.Size(33, 24)
        Me.PicF1.TabIndex = 79
        Me.PicF1.TabStop = False
        '
        'C1CmbWerte
        '
        Me.C1CmbWerte.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.C1CmbWerte.AllowColMove = False
        Me.C1CmbWerte.AllowColSelect = True
        Me.C1CmbWerte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1CmbWerte.AutoCompletion = True
        Me.C1CmbWerte.AutoDropDown = True
        Me.C1CmbWerte.AutoSelect = True
        Me.C1CmbWerte.Caption = ""
        Me.C1CmbWerte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.C1CmbWerte.ColumnHeaders = False
        Me.C1CmbWerte.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.C1CmbWerte.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.C1CmbWerte.EditorBackColor = System.Drawing.SystemColors.Window
        Me.C1CmbWerte.EditorFont = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1CmbWerte.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.C1CmbWerte.LimitToList = True
        Me.C1CmbWerte.Location = New System.Drawing.Point(14, 50)
        Me.C1CmbWerte.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.C1CmbWerte.MatchEntryTimeout = CType(1000, Long)
        Me.C1CmbWerte.MaxDropDownItems = CType(20, Short)
        Me.C1CmbWerte.MaxLength = 32767
        Me.C1CmbWerte.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.C1CmbWerte.Name = "C1CmbWerte"
        Me.C1CmbWerte.PropBag = resources.GetString("C1CmbWerte.PropBag")
        Me.C1CmbWerte.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.C1CmbWerte.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1CmbWerte.Size = New System.Drawing.Size(428, 21)
        Me.C1CmbWerte.SuperBack = True
        Me.C1CmbWerte.TabIndex = 0
        '
        'GrpAuswahl
        '
        Me.GrpAuswahl.BackColor = System.Drawing.Color.Transparent
        Me.GrpAuswahl.Controls.Add(Me.RbPersonal)
        Me.GrpAuswahl.Controls.Add(Me.RbFirma)
        Me.GrpAuswahl.Controls.Add(Me.RbStandard)
        Me.GrpAuswahl.Location = New System.Drawing.Point(14, 9)
        Me.GrpAuswahl.Name = "GrpAuswahl"
        Me.GrpAuswahl.Size = New System.Drawing.Size(428, 33)
        Me.GrpAuswahl.TabIndex = 6
        Me.GrpAuswahl.TabStop = False
        Me.GrpAuswahl.Visible = False
        '
        'rbStandard
        '
        Me.RbStandard.AutoSize = True
        Me.RbStandard.Location = New System.Drawing.Point(19, 11)
        Me.RbStandard.Name = "rbStandard"
        Me.RbStandard.Size = New System.Drawing.Size(75, 19)
        Me.RbStandard.TabIndex = 0
        Me.RbStandard.TabStop = True
        Me.RbStandard.Text = "Standard"
        Me.ToolTip1.SetToolTip(Me.RbStandard, "Unternehmen")
        Me.RbStandard.UseVisualStyleBackColor = True
        '
        'rbFirma
        '
        Me.RbFirma.AutoSize = True
        Me.RbFirma.Location = New System.Drawing.Point(146, 11)
        Me.RbFirma.Name = "rbFirma"
        Me.RbFirma.Size = New System.Drawing.Size(125, 19)
        Me.RbFirma.TabIndex = 1
        Me.RbFirma.TabStop = True
        Me.RbFirma.Text = "Nachunternehmer"
        Me.ToolTip1.SetToolTip(Me.RbFirma, "Gefahr mit Nachunternehmer verknüpfen")
        Me.RbFirma.UseVisualStyleBackColor = True
        '
        'rbPersonal
        '
        Me.RbPersonal.AutoSize = True
        Me.RbPersonal.Location = New System.Drawing.Point(313, 11)
        Me.RbPersonal.Name = "rbPersonal"
        Me.RbPersonal.Size = New System.Drawing.Size(82, 19)
        Me.RbPersonal.TabIndex = 2
        Me.RbPersonal.TabStop = True
        Me.RbPersonal.Text = "Mitarbeiter"
        Me.ToolTip1.SetToolTip(Me.RbPersonal, "Mitarbeiter verknüpfen")
        Me.RbPersonal.UseVisualStyleBackColor = True
        '
        'cbMitarbeiter
        '
        Me.CbMitarbeiter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CbMitarbeiter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbMitarbeiter.FormattingEnabled = True
        Me.CbMitarbeiter.Location = New System.Drawing.Point(7, 31)
        Me.CbMitarbeiter.Name = "cbMitarbeiter"
        Me.CbMitarbeiter.Size = New System.Drawing.Size(423, 23)
        Me.CbMitarbeiter.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.CbMitarbeiter, "Bitte Mitarbeiter auswählen")
        '
        'rbMitarbZugeordnet
        '
        Me.RbMitarbZugeordnet.AutoSize = True
        Me.RbMitarbZugeordnet.Location = New System.Drawing.Point(71, 12)
        Me.RbMitarbZugeordnet.Name = "rbMitarbZugeordnet"
        Me.RbMitarbZugeordnet.Size = New System.Drawing.Size(114, 19)
        Me.RbMitarbZugeordnet.TabIndex = 1
        Me.RbMitarbZugeordnet.Text = "Nur zugeordnete"
        Me.ToolTip1.SetToolTip(Me.RbMitarbZugeordnet, "Umfang der Auswahlliste festlegen")
        Me.RbMitarbZugeordnet.UseVisualStyleBackColor = True
        '
        'rbMitarbAlle
        '
        Me.RbMitarbAlle.AutoSize = True
        Me.RbMitarbAlle.Location = New System.Drawing.Point(10, 12)
        Me.RbMitarbAlle.Name = "rbMitarbAlle"
        Me.RbMitarbAlle.Size = New System.Drawing.Size(45, 19)
        Me.RbMitarbAlle.TabIndex = 0
        Me.RbMitarbAlle.Text = "Alle"
        Me.ToolTip1.SetToolTip(Me.RbMitarbAlle, "Umfang der Auswahlliste festlegen")
        Me.RbMitarbAlle.UseVisualStyleBackColor = True
        '
        'cbNachunternehmer
        '
        Me.CbNachunternehmer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CbNachunternehmer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbNachunternehmer.FormattingEnabled = True
        Me.CbNachunternehmer.Location = New System.Drawing.Point(7, 30)
        Me.CbNachunternehmer.Name = "cbNachunternehmer"
        Me.CbNachunternehmer.Size = New System.Drawing.Size(423, 23)
        Me.CbNachunternehmer.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.CbNachunternehmer, "Bitte Nachunternehmer auswählen")
        '
        'cbStandard
        '
        Me.CbStandard.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CbStandard.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CbStandard.FormattingEnabled = True
        Me.CbStandard.Location = New System.Drawing.Point(7, 18)
        Me.CbStandard.Name = "cbStandard"
        Me.CbStandard.Size = New System.Drawing.Size(423, 23)
        Me.CbStandard.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.CbStandard, "Bitte Firma auswählen")
        '
        'rbNachunternehmerZugeordnet
        '
        Me.RbNachunternehmerZugeordnet.AutoSize = True
        Me.RbNachunternehmerZugeordnet.Location = New System.Drawing.Point(71, 12)
        Me.RbNachunternehmerZugeordnet.Name = "rbNachunternehmerZugeordnet"
        Me.RbNachunternehmerZugeordnet.Size = New System.Drawing.Size(114, 19)
        Me.RbNachunternehmerZugeordnet.TabIndex = 1
        Me.RbNachunternehmerZugeordnet.Text = "Nur zugeordnete"
        Me.ToolTip1.SetToolTip(Me.RbNachunternehmerZugeordnet, "Umfang der Auswahlliste festlegen")
        Me.RbNachunternehmerZugeordnet.UseVisualStyleBackColor = True
        '
        'rbNachunternehmerAlle
        '
        Me.RbNachunternehmerAlle.AutoSize = True
        Me.RbNachunternehmerAlle.Location = New System.Drawing.Point(10, 12)
        Me.RbNachunternehmerAlle.Name = "rbNachunternehmerAlle"
        Me.RbNachunternehmerAlle.Size = New System.Drawing.Size(45, 19)
        Me.RbNachunternehmerAlle.TabIndex = 0
        Me.RbNachunternehmerAlle.Text = "Alle"
        Me.ToolTip1.SetToolTip(Me.RbNachunternehmerAlle, "Umfang der Auswahlliste festlegen")
        Me.RbNachunternehmerAlle.UseVisualStyleBackColor = True
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'grpStandard
        '
        Me.GrpStandard.BackColor = System.Drawing.Color.Transparent
        Me.GrpStandard.Controls.Add(Me.CbStandard)
        Me.GrpStandard.Location = New System.Drawing.Point(8, 133)
        Me.GrpStandard.Name = "grpStandard"
        Me.GrpStandard.Size = New System.Drawing.Size(437, 48)
        Me.GrpStandard.TabIndex = 95
        Me.GrpStandard.TabStop = False
        Me.GrpStandard.Text = "Standard"
        Me.GrpStandard.Visible = False
        '
        'grpNachunternehmer
        '
        Me.GrpNachunternehmer.BackColor = System.Drawing.Color.Transparent
        Me.GrpNachunternehmer.Controls.Add(Me.CbNachunternehmer)
        Me.GrpNachunternehmer.Controls.Add(Me.RbNachunternehmerZugeordnet)
        Me.GrpNachunternehmer.Controls.Add(Me.RbNachunternehmerAlle)
        Me.GrpNachunternehmer.Location = New System.Drawing.Point(8, 74)
        Me.GrpNachunternehmer.Name = "grpNachunternehmer"
        Me.GrpNachunternehmer.Size = New System.Drawing.Size(437, 58)
        Me.GrpNachunternehmer.TabIndex = 92
        Me.GrpNachunternehmer.TabStop = False
        Me.GrpNachunternehmer.Text = "Nachunternehmer"
        Me.GrpNachunternehmer.Visible = False
        '
        'grpMitarbeiter
        '
        Me.GrpMitarbeiter.BackColor = System.Drawing.Color.Transparent
        Me.GrpMitarbeiter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GrpMitarbeiter.Controls.Add(Me.RbMitarbZugeordnet)
        Me.GrpMitarbeiter.Controls.Add(Me.RbMitarbAlle)
        Me.GrpMitarbeiter.Controls.Add(Me.CbMitarbeiter)
        Me.GrpMitarbeiter.Location = New System.Drawing.Point(8, 14)
        Me.GrpMitarbeiter.Name = "grpMitarbeiter"
        Me.GrpMitarbeiter.Size = New System.Drawing.Size(437, 59)
        Me.GrpMitarbeiter.TabIndex = 89
        Me.GrpMitarbeiter.TabStop = False
        Me.GrpMitarbeiter.Text = "Mitarbeiter"
        Me.GrpMitarbeiter.Visible = False
        '
        'frmSigeDirFeldwert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(460, 249)
        Me.Controls.Add(Me.GrpMitarbeiter)
        Me.Controls.Add(Me.GrpNachunternehmer)
        Me.Controls.Add(Me.GrpStandard)
        Me.Controls.Add(Me.GrpAuswahl)
        Me.Controls.Add(Me.C1CmbWerte)
        Me.Controls.Add(Me.PicF1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.RtfAktuell)
        Me.Controls.Add(Me.CtlDreiButtons)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeDirFeldwert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmSigeDirFeldwert"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1CmbWerte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAuswahl.ResumeLayout(False)
        Me.GrpAuswahl.PerformLayout()
        Me.GrpStandard.ResumeLayout(False)
        Me.GrpNachunternehmer.ResumeLayout(False)
        Me.GrpNachunternehmer.PerformLayout()
        Me.GrpMitarbeiter.ResumeLayout(False)
        Me.GrpMitarbeiter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents CtlDreiButtons As jvZweiButtons
    Friend WithEvents RtfAktuell As Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip1 As Windows.Forms.ToolStrip
    Friend WithEvents BtnZeichen As Windows.Forms.ToolStripButton
    Friend WithEvents BtnFett As Windows.Forms.ToolStripButton
    Friend WithEvents BtnKursiv As Windows.Forms.ToolStripButton
    Friend WithEvents BtnUnterstrichen As Windows.Forms.ToolStripButton
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents BtnFarbe As Windows.Forms.ToolStripButton
    Friend WithEvents Farbwahl As Windows.Forms.ColorDialog
    Friend WithEvents PicF1 As Windows.Forms.PictureBox
    Friend WithEvents C1CmbWerte As C1.Win.C1List.C1Combo
    Friend WithEvents GrpAuswahl As Windows.Forms.GroupBox
    Friend WithEvents RbPersonal As Windows.Forms.RadioButton
    Friend WithEvents RbFirma As Windows.Forms.RadioButton
    Friend WithEvents RbStandard As Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As Windows.Forms.ToolTip
    Friend WithEvents ToolStripButton1 As Windows.Forms.ToolStripButton
    Friend WithEvents GrpStandard As Windows.Forms.GroupBox
    Friend WithEvents CbStandard As Windows.Forms.ComboBox
    Friend WithEvents GrpNachunternehmer As Windows.Forms.GroupBox
    Friend WithEvents CbNachunternehmer As Windows.Forms.ComboBox
    Friend WithEvents RbNachunternehmerZugeordnet As Windows.Forms.RadioButton
    Friend WithEvents RbNachunternehmerAlle As Windows.Forms.RadioButton
    Friend WithEvents GrpMitarbeiter As Windows.Forms.GroupBox
    Friend WithEvents RbMitarbZugeordnet As Windows.Forms.RadioButton
    Friend WithEvents RbMitarbAlle As Windows.Forms.RadioButton
    Friend WithEvents CbMitarbeiter As Windows.Forms.ComboBox
End Class
