' Steuerelemente des Gefährdungsfensters, die der Code liest und die frmGefährdungsfenster.Designer.vb
' nicht deklariert, und InitializeComponent für alle: oben die Werkzeugleiste, darunter die Kopfzeile,
' links der Baum, rechts die Maßnahmenfelder.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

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

    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNeuosichtiger As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bkiKettung As System.Windows.Forms.ToolStripButton
    Friend WithEvents bkiTBAnsehen As System.Windows.Forms.ToolStripButton
    Friend WithEvents bkiInformation As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OutputButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnBerichtEntwerfen As System.Windows.Forms.ToolStripButton
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlUnternehmensname As System.Windows.Forms.Panel
    Friend WithEvents lblUnternehmensname As System.Windows.Forms.Label
    Friend WithEvents liMANDANT As System.Windows.Forms.Label
    Friend WithEvents lblRubrik As System.Windows.Forms.Label
    Friend WithEvents lblÜberschrift As System.Windows.Forms.Label
    Friend WithEvents lblBeurteilung As System.Windows.Forms.Label
    Friend WithEvents bkiÜberprüftAm As System.Windows.Forms.DateTimePicker
    Friend WithEvents bkiÜberprüftBis As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbxUpdate As System.Windows.Forms.TextBox
    Friend WithEvents TreePanel As System.Windows.Forms.Panel
    Friend WithEvents MoveButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents btnNeues_Gruppieren_element As System.Windows.Forms.Button
    Friend WithEvents RedesignButton As System.Windows.Forms.Button
    Friend WithEvents RedesignHint As System.Windows.Forms.Label
    Friend WithEvents btnMehrfach As System.Windows.Forms.Button
    Friend WithEvents chkRisiko As System.Windows.Forms.CheckBox
    Friend WithEvents rbStandard As System.Windows.Forms.RadioButton
    Friend WithEvents rbAmsAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbNuAlle As System.Windows.Forms.RadioButton
    Friend WithEvents SubcontractorOptionPanel As System.Windows.Forms.Panel
    Friend WithEvents EmployeeComboBoxBorder As System.Windows.Forms.Panel
    Friend WithEvents SubcontractorComboBoxBorder As System.Windows.Forms.Panel
    Friend WithEvents SubcontractorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NachunternehmerLabel As System.Windows.Forms.Label
    Friend WithEvents RealisierungLabel As System.Windows.Forms.Label
    Friend WithEvents RegelmaessigkeitLabel As System.Windows.Forms.Label
    Friend WithEvents datRealisierung As lorreVel.jvDatum
    Friend WithEvents btnDatumListe As System.Windows.Forms.Button
    Friend WithEvents txtKommentar As System.Windows.Forms.TextBox
    Friend WithEvents btnListeTextbausteine As System.Windows.Forms.Button
    Friend WithEvents btnListeErgebnisse As System.Windows.Forms.Button
    Friend WithEvents chkUnterw As System.Windows.Forms.CheckBox
    Friend WithEvents chkBetriebsa As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaßnBeendet As System.Windows.Forms.CheckBox
    Friend WithEvents chkMassnahmeinBearbeitung As System.Windows.Forms.CheckBox
    Friend WithEvents btnMassnahmeBearbeitung As System.Windows.Forms.Button
    Friend WithEvents btnMassnahmeReset As System.Windows.Forms.Button
    Friend WithEvents btnAuswahl As System.Windows.Forms.Button
    Friend WithEvents MeasureDetailsPanel As System.Windows.Forms.Panel
    Friend WithEvents lstStandort As System.Windows.Forms.ListView
    Friend WithEvents lstDienstleister As System.Windows.Forms.ListView
    Friend WithEvents pnlAntwortauswahl As System.Windows.Forms.Panel
    Friend WithEvents bnRechts1 As System.Windows.Forms.Button
    Friend WithEvents bnRechts2 As System.Windows.Forms.Button
    Friend WithEvents bnRechts3 As System.Windows.Forms.Button
    Friend WithEvents lvwToolsLaby As System.Windows.Forms.ListView
    Friend WithEvents lvwMasns As System.Windows.Forms.ListView
    Friend WithEvents tupdate As System.Windows.Forms.Timer
    Friend WithEvents C1SpellChecker1 As C1.Win.C1SpellChecker.C1SpellChecker

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.btnNeuosichtiger = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.bkiKettung = New System.Windows.Forms.ToolStripButton()
        Me.bkiTBAnsehen = New System.Windows.Forms.ToolStripButton()
        Me.bkiInformation = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutputButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OutputMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HazardAssessmentWordItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HazardAssessmentReportItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatedTrainingTopicsItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatedOperatingInstructionsItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModulePrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnBerichtEntwerfen = New System.Windows.Forms.ToolStripButton()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.pnlUnternehmensname = New System.Windows.Forms.Panel()
        Me.lblUnternehmensname = New System.Windows.Forms.Label()
        Me.liMANDANT = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblRubrik = New System.Windows.Forms.Label()
        Me.lblÜberschrift = New System.Windows.Forms.Label()
        Me.lblBeurteilung = New System.Windows.Forms.Label()
        Me.CategoryLabel = New System.Windows.Forms.Label()
        Me.SectionLabel = New System.Windows.Forms.Label()
        Me.HazardLabel = New System.Windows.Forms.Label()
        Me.QuestionLabel = New System.Windows.Forms.Label()
        Me.MeasureLabel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.bkiÜberprüftAm = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.bkiÜberprüftBis = New System.Windows.Forms.DateTimePicker()
        Me.tbxUpdate = New System.Windows.Forms.TextBox()
        Me.TreePanel = New System.Windows.Forms.Panel()
        Me.HazardTree = New System.Windows.Forms.TreeView()
        Me.MoveButtonPanel = New System.Windows.Forms.Panel()
        Me.btnHöher = New System.Windows.Forms.Button()
        Me.btnTiefer = New System.Windows.Forms.Button()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.btnNeues_Gruppieren_element = New System.Windows.Forms.Button()
        Me.btnMehrfach = New System.Windows.Forms.Button()
        Me.chkRisiko = New System.Windows.Forms.CheckBox()
        Me.RedesignButton = New System.Windows.Forms.Button()
        Me.RedesignHint = New System.Windows.Forms.Label()
        Me.MeasureGroup = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.EmployeeComboBoxBorder = New System.Windows.Forms.Panel()
        Me.EmployeeComboBox = New System.Windows.Forms.ComboBox()
        Me.rbStandard = New System.Windows.Forms.RadioButton()
        Me.rbAmsAlle = New System.Windows.Forms.RadioButton()
        Me.SubcontractorComboBoxBorder = New System.Windows.Forms.Panel()
        Me.SubcontractorComboBox = New System.Windows.Forms.ComboBox()
        Me.NachunternehmerLabel = New System.Windows.Forms.Label()
        Me.RealisierungLabel = New System.Windows.Forms.Label()
        Me.RegelmaessigkeitLabel = New System.Windows.Forms.Label()
        Me.SubcontractorOptionPanel = New System.Windows.Forms.Panel()
        Me.rbNuAlle = New System.Windows.Forms.RadioButton()
        Me.datRealisierung = New lorreVel.jvDatum()
        Me.btnDatumListe = New System.Windows.Forms.Button()
        Me.cbRegelmäßigkeit = New System.Windows.Forms.ComboBox()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.txtKommentar = New System.Windows.Forms.TextBox()
        Me.BuildingBlocksLabel = New System.Windows.Forms.Label()
        Me.btnListeTextbausteine = New System.Windows.Forms.Button()
        Me.btnListeErgebnisse = New System.Windows.Forms.Button()
        Me.chkUnterw = New System.Windows.Forms.CheckBox()
        Me.chkBetriebsa = New System.Windows.Forms.CheckBox()
        Me.chkMaßnBeendet = New System.Windows.Forms.CheckBox()
        Me.chkMassnahmeinBearbeitung = New System.Windows.Forms.CheckBox()
        Me.btnMassnahmeBearbeitung = New System.Windows.Forms.Button()
        Me.btnMassnahmeReset = New System.Windows.Forms.Button()
        Me.btnAuswahl = New System.Windows.Forms.Button()
        Me.RegulationsLabel = New System.Windows.Forms.Label()
        Me.AdditionalRegulationsLabel = New System.Windows.Forms.Label()
        Me.AdditionalRegulationsTextBox = New System.Windows.Forms.TextBox()
        Me.MeasureDetailsPanel = New System.Windows.Forms.Panel()
        Me.lstStandort = New System.Windows.Forms.ListView()
        Me.lstDienstleister = New System.Windows.Forms.ListView()
        Me.pnlAntwortauswahl = New System.Windows.Forms.Panel()
        Me.bnRechts1 = New System.Windows.Forms.Button()
        Me.bnRechts2 = New System.Windows.Forms.Button()
        Me.bnRechts3 = New System.Windows.Forms.Button()
        Me.lvwToolsLaby = New System.Windows.Forms.ListView()
        Me.lvwMasns = New System.Windows.Forms.ListView()
        Me.PrintHazardButton = New System.Windows.Forms.Button()
        Me.PrintLessonButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tupdate = New System.Windows.Forms.Timer(Me.components)
        Me.C1SpellChecker1 = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me._symbolImages = New System.Windows.Forms.ImageList(Me.components)
        Me.MainToolStrip.SuspendLayout()
        Me.OutputMenu.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.pnlUnternehmensname.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreePanel.SuspendLayout()
        Me.MoveButtonPanel.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.MeasureGroup.SuspendLayout()
        Me.EmployeeComboBoxBorder.SuspendLayout()
        Me.SubcontractorComboBoxBorder.SuspendLayout()
        Me.SubcontractorOptionPanel.SuspendLayout()
        Me.MeasureDetailsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainToolStrip
        '
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNeuosichtiger, Me.ToolStripSeparator1, Me.bkiKettung, Me.bkiTBAnsehen, Me.bkiInformation, Me.ToolStripSeparator2, Me.OutputButton, Me.btnBerichtEntwerfen})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Size = New System.Drawing.Size(1184, 25)
        Me.MainToolStrip.TabIndex = 0
        '
        'btnNeuosichtiger
        '
        Me.btnNeuosichtiger.Name = "btnNeuosichtiger"
        Me.btnNeuosichtiger.Size = New System.Drawing.Size(80, 22)
        Me.btnNeuosichtiger.Text = "Baustein neu"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'bkiKettung
        '
        Me.bkiKettung.CheckOnClick = True
        Me.bkiKettung.Name = "bkiKettung"
        Me.bkiKettung.Size = New System.Drawing.Size(58, 22)
        Me.bkiKettung.Text = "Kettung"
        '
        'bkiTBAnsehen
        '
        Me.bkiTBAnsehen.CheckOnClick = True
        Me.bkiTBAnsehen.Name = "bkiTBAnsehen"
        Me.bkiTBAnsehen.Size = New System.Drawing.Size(96, 22)
        Me.bkiTBAnsehen.Text = "Textbausteine"
        '
        'bkiInformation
        '
        Me.bkiInformation.CheckOnClick = True
        Me.bkiInformation.Name = "bkiInformation"
        Me.bkiInformation.Size = New System.Drawing.Size(78, 22)
        Me.bkiInformation.Text = "Information"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'OutputButton
        '
        Me.OutputButton.DropDown = Me.OutputMenu
        Me.OutputButton.Name = "OutputButton"
        Me.OutputButton.Size = New System.Drawing.Size(64, 22)
        Me.OutputButton.Text = "Ausgabe"
        '
        'OutputMenu
        '
        Me.OutputMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HazardAssessmentWordItem, Me.HazardAssessmentReportItem, Me.RelatedTrainingTopicsItem, Me.RelatedOperatingInstructionsItem, Me.SeparatorItem1, Me.ModulePrintItem})
        Me.OutputMenu.Name = "OutputMenu"
        Me.OutputMenu.Size = New System.Drawing.Size(260, 120)
        '
        'HazardAssessmentWordItem
        '
        Me.HazardAssessmentWordItem.Name = "HazardAssessmentWordItem"
        Me.HazardAssessmentWordItem.Size = New System.Drawing.Size(259, 22)
        Me.HazardAssessmentWordItem.Text = "Gefährdungsbeurteilung (Word)"
        '
        'HazardAssessmentReportItem
        '
        Me.HazardAssessmentReportItem.Name = "HazardAssessmentReportItem"
        Me.HazardAssessmentReportItem.Size = New System.Drawing.Size(259, 22)
        Me.HazardAssessmentReportItem.Text = "Gefährdungsbeurteilung (Bericht)"
        '
        'RelatedTrainingTopicsItem
        '
        Me.RelatedTrainingTopicsItem.Name = "RelatedTrainingTopicsItem"
        Me.RelatedTrainingTopicsItem.Size = New System.Drawing.Size(259, 22)
        Me.RelatedTrainingTopicsItem.Text = "Zugehörige Unterweisungsthemen"
        '
        'RelatedOperatingInstructionsItem
        '
        Me.RelatedOperatingInstructionsItem.Name = "RelatedOperatingInstructionsItem"
        Me.RelatedOperatingInstructionsItem.Size = New System.Drawing.Size(259, 22)
        Me.RelatedOperatingInstructionsItem.Text = "Zugehörige Betriebsanweisungen"
        '
        'SeparatorItem1
        '
        Me.SeparatorItem1.Name = "SeparatorItem1"
        Me.SeparatorItem1.Size = New System.Drawing.Size(256, 6)
        '
        'ModulePrintItem
        '
        Me.ModulePrintItem.Name = "ModulePrintItem"
        Me.ModulePrintItem.Size = New System.Drawing.Size(259, 22)
        Me.ModulePrintItem.Text = "Module drucken"
        '
        'btnBerichtEntwerfen
        '
        Me.btnBerichtEntwerfen.Name = "btnBerichtEntwerfen"
        Me.btnBerichtEntwerfen.Size = New System.Drawing.Size(90, 22)
        Me.btnBerichtEntwerfen.Text = "Berichtsentwurf"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.pnlUnternehmensname)
        Me.HeaderPanel.Controls.Add(Me.liMANDANT)
        Me.HeaderPanel.Controls.Add(Me.Label2)
        Me.HeaderPanel.Controls.Add(Me.txtName)
        Me.HeaderPanel.Controls.Add(Me.PictureBox1)
        Me.HeaderPanel.Controls.Add(Me.lblRubrik)
        Me.HeaderPanel.Controls.Add(Me.lblÜberschrift)
        Me.HeaderPanel.Controls.Add(Me.lblBeurteilung)
        Me.HeaderPanel.Controls.Add(Me.CategoryLabel)
        Me.HeaderPanel.Controls.Add(Me.SectionLabel)
        Me.HeaderPanel.Controls.Add(Me.HazardLabel)
        Me.HeaderPanel.Controls.Add(Me.QuestionLabel)
        Me.HeaderPanel.Controls.Add(Me.MeasureLabel)
        Me.HeaderPanel.Controls.Add(Me.Label8)
        Me.HeaderPanel.Controls.Add(Me.bkiÜberprüftAm)
        Me.HeaderPanel.Controls.Add(Me.Label9)
        Me.HeaderPanel.Controls.Add(Me.bkiÜberprüftBis)
        Me.HeaderPanel.Controls.Add(Me.tbxUpdate)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 25)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1184, 92)
        Me.HeaderPanel.TabIndex = 1
        '
        'pnlUnternehmensname
        '
        Me.pnlUnternehmensname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUnternehmensname.Controls.Add(Me.lblUnternehmensname)
        Me.pnlUnternehmensname.Location = New System.Drawing.Point(7, 5)
        Me.pnlUnternehmensname.Name = "pnlUnternehmensname"
        Me.pnlUnternehmensname.Size = New System.Drawing.Size(402, 24)
        Me.pnlUnternehmensname.TabIndex = 0
        '
        'lblUnternehmensname
        '
        Me.lblUnternehmensname.Location = New System.Drawing.Point(8, 6)
        Me.lblUnternehmensname.Name = "lblUnternehmensname"
        Me.lblUnternehmensname.Size = New System.Drawing.Size(400, 22)
        Me.lblUnternehmensname.TabIndex = 0
        '
        'liMANDANT
        '
        Me.liMANDANT.AutoSize = True
        Me.liMANDANT.Location = New System.Drawing.Point(420, 10)
        Me.liMANDANT.Name = "liMANDANT"
        Me.liMANDANT.Size = New System.Drawing.Size(0, 15)
        Me.liMANDANT.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(60, 35)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(349, 23)
        Me.txtName.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(1120, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 56)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'lblRubrik
        '
        Me.lblRubrik.AutoSize = True
        Me.lblRubrik.Location = New System.Drawing.Point(420, 38)
        Me.lblRubrik.Name = "lblRubrik"
        Me.lblRubrik.Size = New System.Drawing.Size(0, 15)
        Me.lblRubrik.TabIndex = 5
        '
        'lblÜberschrift
        '
        Me.lblÜberschrift.AutoEllipsis = True
        Me.lblÜberschrift.Location = New System.Drawing.Point(560, 38)
        Me.lblÜberschrift.Name = "lblÜberschrift"
        Me.lblÜberschrift.Size = New System.Drawing.Size(540, 18)
        Me.lblÜberschrift.TabIndex = 6
        '
        'lblBeurteilung
        '
        Me.lblBeurteilung.AutoSize = True
        Me.lblBeurteilung.Location = New System.Drawing.Point(8, 68)
        Me.lblBeurteilung.Name = "lblBeurteilung"
        Me.lblBeurteilung.Size = New System.Drawing.Size(69, 15)
        Me.lblBeurteilung.TabIndex = 7
        Me.lblBeurteilung.Text = "Beurteilung"
        '
        'CategoryLabel
        '
        Me.CategoryLabel.AutoSize = True
        Me.CategoryLabel.Location = New System.Drawing.Point(90, 68)
        Me.CategoryLabel.Name = "CategoryLabel"
        Me.CategoryLabel.Size = New System.Drawing.Size(43, 15)
        Me.CategoryLabel.TabIndex = 8
        Me.CategoryLabel.Text = "Modul"
        '
        'SectionLabel
        '
        Me.SectionLabel.AutoSize = True
        Me.SectionLabel.Location = New System.Drawing.Point(150, 68)
        Me.SectionLabel.Name = "SectionLabel"
        Me.SectionLabel.Size = New System.Drawing.Size(104, 15)
        Me.SectionLabel.TabIndex = 9
        Me.SectionLabel.Text = "Gefährdungsfaktor"
        '
        'HazardLabel
        '
        Me.HazardLabel.AutoSize = True
        Me.HazardLabel.Location = New System.Drawing.Point(270, 68)
        Me.HazardLabel.Name = "HazardLabel"
        Me.HazardLabel.Size = New System.Drawing.Size(67, 15)
        Me.HazardLabel.TabIndex = 10
        Me.HazardLabel.Text = "Gefährdung"
        '
        'QuestionLabel
        '
        Me.QuestionLabel.AutoSize = True
        Me.QuestionLabel.Location = New System.Drawing.Point(350, 68)
        Me.QuestionLabel.Name = "QuestionLabel"
        Me.QuestionLabel.Size = New System.Drawing.Size(37, 15)
        Me.QuestionLabel.TabIndex = 11
        Me.QuestionLabel.Text = "Frage"
        '
        'MeasureLabel
        '
        Me.MeasureLabel.AutoSize = True
        Me.MeasureLabel.Location = New System.Drawing.Point(400, 68)
        Me.MeasureLabel.Name = "MeasureLabel"
        Me.MeasureLabel.Size = New System.Drawing.Size(59, 15)
        Me.MeasureLabel.TabIndex = 12
        Me.MeasureLabel.Text = "Maßnahme"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(560, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Überprüft am:"
        '
        'bkiÜberprüftAm
        '
        Me.bkiÜberprüftAm.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.bkiÜberprüftAm.Location = New System.Drawing.Point(650, 62)
        Me.bkiÜberprüftAm.Name = "bkiÜberprüftAm"
        Me.bkiÜberprüftAm.Size = New System.Drawing.Size(110, 23)
        Me.bkiÜberprüftAm.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(775, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(24, 15)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "bis:"
        '
        'bkiÜberprüftBis
        '
        Me.bkiÜberprüftBis.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.bkiÜberprüftBis.Location = New System.Drawing.Point(805, 62)
        Me.bkiÜberprüftBis.Name = "bkiÜberprüftBis"
        Me.bkiÜberprüftBis.Size = New System.Drawing.Size(110, 23)
        Me.bkiÜberprüftBis.TabIndex = 16
        '
        'tbxUpdate
        '
        Me.tbxUpdate.Location = New System.Drawing.Point(930, 62)
        Me.tbxUpdate.Name = "tbxUpdate"
        Me.tbxUpdate.ReadOnly = True
        Me.tbxUpdate.Size = New System.Drawing.Size(120, 23)
        Me.tbxUpdate.TabIndex = 17
        Me.tbxUpdate.Text = "gespeichert"
        Me.tbxUpdate.Visible = False
        '
        'TreePanel
        '
        Me.TreePanel.Controls.Add(Me.HazardTree)
        Me.TreePanel.Controls.Add(Me.MoveButtonPanel)
        Me.TreePanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.TreePanel.Location = New System.Drawing.Point(0, 117)
        Me.TreePanel.Name = "TreePanel"
        Me.TreePanel.Padding = New System.Windows.Forms.Padding(6, 0, 0, 6)
        Me.TreePanel.Size = New System.Drawing.Size(470, 644)
        Me.TreePanel.TabIndex = 2
        '
        'HazardTree
        '
        Me.HazardTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HazardTree.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.HazardTree.HideSelection = False
        Me.HazardTree.ImageList = Me._symbolImages
        Me.HazardTree.Location = New System.Drawing.Point(6, 0)
        Me.HazardTree.Name = "HazardTree"
        Me.HazardTree.Size = New System.Drawing.Size(428, 638)
        Me.HazardTree.TabIndex = 0
        '
        'MoveButtonPanel
        '
        Me.MoveButtonPanel.Controls.Add(Me.btnHöher)
        Me.MoveButtonPanel.Controls.Add(Me.btnTiefer)
        Me.MoveButtonPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.MoveButtonPanel.Location = New System.Drawing.Point(434, 0)
        Me.MoveButtonPanel.Name = "MoveButtonPanel"
        Me.MoveButtonPanel.Size = New System.Drawing.Size(36, 638)
        Me.MoveButtonPanel.TabIndex = 1
        '
        'btnHöher
        '
        Me.btnHöher.Enabled = False
        Me.btnHöher.Location = New System.Drawing.Point(4, 4)
        Me.btnHöher.Name = "btnHöher"
        Me.btnHöher.Size = New System.Drawing.Size(28, 28)
        Me.btnHöher.TabIndex = 0
        Me.btnHöher.UseVisualStyleBackColor = True
        '
        'btnTiefer
        '
        Me.btnTiefer.Enabled = False
        Me.btnTiefer.Location = New System.Drawing.Point(4, 36)
        Me.btnTiefer.Name = "btnTiefer"
        Me.btnTiefer.Size = New System.Drawing.Size(28, 28)
        Me.btnTiefer.TabIndex = 1
        Me.btnTiefer.UseVisualStyleBackColor = True
        '
        'DetailPanel
        '
        Me.DetailPanel.Controls.Add(Me.AddButton)
        Me.DetailPanel.Controls.Add(Me.DeleteButton)
        Me.DetailPanel.Controls.Add(Me.btnNeu)
        Me.DetailPanel.Controls.Add(Me.btnNeues_Gruppieren_element)
        Me.DetailPanel.Controls.Add(Me.btnMehrfach)
        Me.DetailPanel.Controls.Add(Me.chkRisiko)
        Me.DetailPanel.Controls.Add(Me.RedesignButton)
        Me.DetailPanel.Controls.Add(Me.RedesignHint)
        Me.DetailPanel.Controls.Add(Me.MeasureGroup)
        Me.DetailPanel.Controls.Add(Me.lvwToolsLaby)
        Me.DetailPanel.Controls.Add(Me.lvwMasns)
        Me.DetailPanel.Controls.Add(Me.PrintHazardButton)
        Me.DetailPanel.Controls.Add(Me.PrintLessonButton)
        Me.DetailPanel.Controls.Add(Me.CloseButton)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Location = New System.Drawing.Point(470, 117)
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Size = New System.Drawing.Size(714, 644)
        Me.DetailPanel.TabIndex = 3
        '
        'AddButton
        '
        Me.AddButton.Enabled = False
        Me.AddButton.Location = New System.Drawing.Point(8, 6)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(120, 28)
        Me.AddButton.TabIndex = 0
        Me.AddButton.Text = "Hinzufügen"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Location = New System.Drawing.Point(134, 6)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(120, 28)
        Me.DeleteButton.TabIndex = 1
        Me.DeleteButton.Text = "Löschen"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'btnNeu
        '
        Me.btnNeu.Location = New System.Drawing.Point(260, 6)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(34, 28)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.UseVisualStyleBackColor = True
        '
        'btnNeues_Gruppieren_element
        '
        Me.btnNeues_Gruppieren_element.Location = New System.Drawing.Point(298, 6)
        Me.btnNeues_Gruppieren_element.Name = "btnNeues_Gruppieren_element"
        Me.btnNeues_Gruppieren_element.Size = New System.Drawing.Size(34, 28)
        Me.btnNeues_Gruppieren_element.TabIndex = 3
        Me.btnNeues_Gruppieren_element.UseVisualStyleBackColor = True
        '
        'btnMehrfach
        '
        Me.btnMehrfach.Location = New System.Drawing.Point(338, 6)
        Me.btnMehrfach.Name = "btnMehrfach"
        Me.btnMehrfach.Size = New System.Drawing.Size(100, 28)
        Me.btnMehrfach.TabIndex = 4
        Me.btnMehrfach.Text = "Mehrfach"
        Me.btnMehrfach.UseVisualStyleBackColor = True
        '
        'chkRisiko
        '
        Me.chkRisiko.AutoSize = True
        Me.chkRisiko.Location = New System.Drawing.Point(446, 11)
        Me.chkRisiko.Name = "chkRisiko"
        Me.chkRisiko.Size = New System.Drawing.Size(58, 19)
        Me.chkRisiko.TabIndex = 5
        Me.chkRisiko.Text = "Risiko"
        Me.chkRisiko.UseVisualStyleBackColor = True
        '
        'RedesignButton
        '
        Me.RedesignButton.Location = New System.Drawing.Point(8, 40)
        Me.RedesignButton.Name = "RedesignButton"
        Me.RedesignButton.Size = New System.Drawing.Size(120, 28)
        Me.RedesignButton.TabIndex = 6
        Me.RedesignButton.Text = "Neukonzeption"
        Me.RedesignButton.UseVisualStyleBackColor = True
        Me.RedesignButton.Visible = False
        '
        'RedesignHint
        '
        Me.RedesignHint.AutoSize = True
        Me.RedesignHint.Location = New System.Drawing.Point(134, 47)
        Me.RedesignHint.Name = "RedesignHint"
        Me.RedesignHint.Size = New System.Drawing.Size(0, 15)
        Me.RedesignHint.TabIndex = 7
        Me.RedesignHint.Visible = False
        '
        'MeasureGroup
        '
        Me.MeasureGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MeasureGroup.Controls.Add(Me.Label6)
        Me.MeasureGroup.Controls.Add(Me.EmployeeComboBoxBorder)
        Me.MeasureGroup.Controls.Add(Me.rbStandard)
        Me.MeasureGroup.Controls.Add(Me.rbAmsAlle)
        Me.MeasureGroup.Controls.Add(Me.NachunternehmerLabel)
        Me.MeasureGroup.Controls.Add(Me.SubcontractorComboBoxBorder)
        Me.MeasureGroup.Controls.Add(Me.SubcontractorOptionPanel)
        Me.MeasureGroup.Controls.Add(Me.RealisierungLabel)
        Me.MeasureGroup.Controls.Add(Me.datRealisierung)
        Me.MeasureGroup.Controls.Add(Me.btnDatumListe)
        Me.MeasureGroup.Controls.Add(Me.RegelmaessigkeitLabel)
        Me.MeasureGroup.Controls.Add(Me.cbRegelmäßigkeit)
        Me.MeasureGroup.Controls.Add(Me.lblKommentar)
        Me.MeasureGroup.Controls.Add(Me.txtKommentar)
        Me.MeasureGroup.Controls.Add(Me.BuildingBlocksLabel)
        Me.MeasureGroup.Controls.Add(Me.btnListeTextbausteine)
        Me.MeasureGroup.Controls.Add(Me.btnListeErgebnisse)
        Me.MeasureGroup.Controls.Add(Me.chkUnterw)
        Me.MeasureGroup.Controls.Add(Me.chkBetriebsa)
        Me.MeasureGroup.Controls.Add(Me.chkMaßnBeendet)
        Me.MeasureGroup.Controls.Add(Me.chkMassnahmeinBearbeitung)
        Me.MeasureGroup.Controls.Add(Me.btnMassnahmeBearbeitung)
        Me.MeasureGroup.Controls.Add(Me.btnMassnahmeReset)
        Me.MeasureGroup.Controls.Add(Me.btnAuswahl)
        Me.MeasureGroup.Controls.Add(Me.RegulationsLabel)
        Me.MeasureGroup.Controls.Add(Me.AdditionalRegulationsLabel)
        Me.MeasureGroup.Controls.Add(Me.AdditionalRegulationsTextBox)
        Me.MeasureGroup.Controls.Add(Me.MeasureDetailsPanel)
        Me.MeasureGroup.Controls.Add(Me.pnlAntwortauswahl)
        Me.MeasureGroup.Controls.Add(Me.bnRechts1)
        Me.MeasureGroup.Controls.Add(Me.bnRechts2)
        Me.MeasureGroup.Controls.Add(Me.bnRechts3)
        Me.MeasureGroup.Location = New System.Drawing.Point(8, 74)
        Me.MeasureGroup.Name = "MeasureGroup"
        Me.MeasureGroup.Size = New System.Drawing.Size(470, 560)
        Me.MeasureGroup.TabIndex = 8
        Me.MeasureGroup.TabStop = False
        Me.MeasureGroup.Text = "Maßnahme"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Verantwortlich:"
        '
        'EmployeeComboBoxBorder
        '
        Me.EmployeeComboBoxBorder.Controls.Add(Me.EmployeeComboBox)
        Me.EmployeeComboBoxBorder.Location = New System.Drawing.Point(120, 19)
        Me.EmployeeComboBoxBorder.Name = "EmployeeComboBoxBorder"
        Me.EmployeeComboBoxBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.EmployeeComboBoxBorder.Size = New System.Drawing.Size(232, 25)
        Me.EmployeeComboBoxBorder.TabIndex = 1
        '
        'EmployeeComboBox
        '
        Me.EmployeeComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EmployeeComboBox.Location = New System.Drawing.Point(1, 1)
        Me.EmployeeComboBox.Name = "EmployeeComboBox"
        Me.EmployeeComboBox.Size = New System.Drawing.Size(230, 23)
        Me.EmployeeComboBox.TabIndex = 0
        '
        'rbStandard
        '
        Me.rbStandard.AutoSize = True
        Me.rbStandard.Location = New System.Drawing.Point(360, 22)
        Me.rbStandard.Name = "rbStandard"
        Me.rbStandard.Size = New System.Drawing.Size(72, 19)
        Me.rbStandard.TabIndex = 2
        Me.rbStandard.Text = "Standard"
        Me.rbStandard.UseVisualStyleBackColor = True
        '
        'rbAmsAlle
        '
        Me.rbAmsAlle.AutoSize = True
        Me.rbAmsAlle.Checked = True
        Me.rbAmsAlle.Location = New System.Drawing.Point(360, 44)
        Me.rbAmsAlle.Name = "rbAmsAlle"
        Me.rbAmsAlle.Size = New System.Drawing.Size(44, 19)
        Me.rbAmsAlle.TabIndex = 3
        Me.rbAmsAlle.TabStop = True
        Me.rbAmsAlle.Text = "Alle"
        Me.rbAmsAlle.UseVisualStyleBackColor = True
        '
        'NachunternehmerLabel
        '
        Me.NachunternehmerLabel.AutoSize = True
        Me.NachunternehmerLabel.Location = New System.Drawing.Point(10, 57)
        Me.NachunternehmerLabel.Name = "NachunternehmerLabel"
        Me.NachunternehmerLabel.Size = New System.Drawing.Size(104, 15)
        Me.NachunternehmerLabel.TabIndex = 31
        Me.NachunternehmerLabel.Text = "Nachunternehmer:"
        '
        'RealisierungLabel
        '
        Me.RealisierungLabel.AutoSize = True
        Me.RealisierungLabel.Location = New System.Drawing.Point(10, 92)
        Me.RealisierungLabel.Name = "RealisierungLabel"
        Me.RealisierungLabel.Size = New System.Drawing.Size(100, 15)
        Me.RealisierungLabel.TabIndex = 32
        Me.RealisierungLabel.Text = "Realisierung bis:"
        '
        'RegelmaessigkeitLabel
        '
        Me.RegelmaessigkeitLabel.AutoSize = True
        Me.RegelmaessigkeitLabel.Location = New System.Drawing.Point(10, 126)
        Me.RegelmaessigkeitLabel.Name = "RegelmaessigkeitLabel"
        Me.RegelmaessigkeitLabel.Size = New System.Drawing.Size(95, 15)
        Me.RegelmaessigkeitLabel.TabIndex = 33
        Me.RegelmaessigkeitLabel.Text = "Regelmäßigkeit:"
        '
        'SubcontractorComboBoxBorder
        '
        Me.SubcontractorComboBoxBorder.Controls.Add(Me.SubcontractorComboBox)
        Me.SubcontractorComboBoxBorder.Location = New System.Drawing.Point(120, 52)
        Me.SubcontractorComboBoxBorder.Name = "SubcontractorComboBoxBorder"
        Me.SubcontractorComboBoxBorder.Padding = New System.Windows.Forms.Padding(1)
        Me.SubcontractorComboBoxBorder.Size = New System.Drawing.Size(232, 25)
        Me.SubcontractorComboBoxBorder.TabIndex = 4
        '
        'SubcontractorComboBox
        '
        Me.SubcontractorComboBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubcontractorComboBox.Location = New System.Drawing.Point(1, 1)
        Me.SubcontractorComboBox.Name = "SubcontractorComboBox"
        Me.SubcontractorComboBox.Size = New System.Drawing.Size(230, 23)
        Me.SubcontractorComboBox.TabIndex = 0
        '
        'SubcontractorOptionPanel
        '
        Me.SubcontractorOptionPanel.Controls.Add(Me.rbNuAlle)
        Me.SubcontractorOptionPanel.Location = New System.Drawing.Point(356, 64)
        Me.SubcontractorOptionPanel.Name = "SubcontractorOptionPanel"
        Me.SubcontractorOptionPanel.Size = New System.Drawing.Size(108, 23)
        Me.SubcontractorOptionPanel.TabIndex = 5
        '
        'rbNuAlle
        '
        Me.rbNuAlle.AutoSize = True
        Me.rbNuAlle.Checked = True
        Me.rbNuAlle.Location = New System.Drawing.Point(4, 2)
        Me.rbNuAlle.Name = "rbNuAlle"
        Me.rbNuAlle.Size = New System.Drawing.Size(98, 19)
        Me.rbNuAlle.TabIndex = 0
        Me.rbNuAlle.TabStop = True
        Me.rbNuAlle.Text = "Alle Nachunt."
        Me.rbNuAlle.UseVisualStyleBackColor = True
        '
        'datRealisierung
        '
        Me.datRealisierung.Location = New System.Drawing.Point(120, 88)
        Me.datRealisierung.Name = "datRealisierung"
        Me.datRealisierung.Size = New System.Drawing.Size(150, 25)
        Me.datRealisierung.TabIndex = 6
        '
        'btnDatumListe
        '
        Me.btnDatumListe.Location = New System.Drawing.Point(276, 87)
        Me.btnDatumListe.Name = "btnDatumListe"
        Me.btnDatumListe.Size = New System.Drawing.Size(28, 26)
        Me.btnDatumListe.TabIndex = 7
        Me.btnDatumListe.Text = "..."
        Me.btnDatumListe.UseVisualStyleBackColor = True
        '
        'cbRegelmäßigkeit
        '
        Me.cbRegelmäßigkeit.Location = New System.Drawing.Point(120, 122)
        Me.cbRegelmäßigkeit.Name = "cbRegelmäßigkeit"
        Me.cbRegelmäßigkeit.Size = New System.Drawing.Size(232, 23)
        Me.cbRegelmäßigkeit.TabIndex = 8
        '
        'lblKommentar
        '
        Me.lblKommentar.AutoSize = True
        Me.lblKommentar.Location = New System.Drawing.Point(10, 156)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(71, 15)
        Me.lblKommentar.TabIndex = 9
        Me.lblKommentar.Text = "Kommentar:"
        '
        'txtKommentar
        '
        Me.txtKommentar.Location = New System.Drawing.Point(120, 153)
        Me.txtKommentar.Multiline = True
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtKommentar.Size = New System.Drawing.Size(338, 90)
        Me.txtKommentar.TabIndex = 10
        '
        'BuildingBlocksLabel
        '
        Me.BuildingBlocksLabel.AutoSize = True
        Me.BuildingBlocksLabel.Location = New System.Drawing.Point(10, 180)
        Me.BuildingBlocksLabel.Name = "BuildingBlocksLabel"
        Me.BuildingBlocksLabel.Size = New System.Drawing.Size(83, 15)
        Me.BuildingBlocksLabel.TabIndex = 11
        Me.BuildingBlocksLabel.Text = "Textbausteine:"
        '
        'btnListeTextbausteine
        '
        Me.btnListeTextbausteine.Location = New System.Drawing.Point(10, 198)
        Me.btnListeTextbausteine.Name = "btnListeTextbausteine"
        Me.btnListeTextbausteine.Size = New System.Drawing.Size(48, 24)
        Me.btnListeTextbausteine.TabIndex = 12
        Me.btnListeTextbausteine.Text = "..."
        Me.btnListeTextbausteine.UseVisualStyleBackColor = True
        '
        'btnListeErgebnisse
        '
        Me.btnListeErgebnisse.Location = New System.Drawing.Point(62, 198)
        Me.btnListeErgebnisse.Name = "btnListeErgebnisse"
        Me.btnListeErgebnisse.Size = New System.Drawing.Size(48, 24)
        Me.btnListeErgebnisse.TabIndex = 13
        Me.btnListeErgebnisse.Text = "Erg."
        Me.btnListeErgebnisse.UseVisualStyleBackColor = True
        '
        'chkUnterw
        '
        Me.chkUnterw.AutoSize = True
        Me.chkUnterw.Location = New System.Drawing.Point(120, 252)
        Me.chkUnterw.Name = "chkUnterw"
        Me.chkUnterw.Size = New System.Drawing.Size(93, 19)
        Me.chkUnterw.TabIndex = 14
        Me.chkUnterw.Text = "Unterweisung"
        Me.chkUnterw.UseVisualStyleBackColor = True
        '
        'chkBetriebsa
        '
        Me.chkBetriebsa.AutoSize = True
        Me.chkBetriebsa.Location = New System.Drawing.Point(260, 252)
        Me.chkBetriebsa.Name = "chkBetriebsa"
        Me.chkBetriebsa.Size = New System.Drawing.Size(125, 19)
        Me.chkBetriebsa.TabIndex = 15
        Me.chkBetriebsa.Text = "Betriebsanweisung"
        Me.chkBetriebsa.UseVisualStyleBackColor = True
        '
        'chkMaßnBeendet
        '
        Me.chkMaßnBeendet.AutoSize = True
        Me.chkMaßnBeendet.Location = New System.Drawing.Point(120, 276)
        Me.chkMaßnBeendet.Name = "chkMaßnBeendet"
        Me.chkMaßnBeendet.Size = New System.Drawing.Size(128, 19)
        Me.chkMaßnBeendet.TabIndex = 18
        Me.chkMaßnBeendet.Text = "Maßnahme beendet"
        Me.chkMaßnBeendet.UseVisualStyleBackColor = True
        '
        'chkMassnahmeinBearbeitung
        '
        Me.chkMassnahmeinBearbeitung.AutoSize = True
        Me.chkMassnahmeinBearbeitung.Location = New System.Drawing.Point(260, 276)
        Me.chkMassnahmeinBearbeitung.Name = "chkMassnahmeinBearbeitung"
        Me.chkMassnahmeinBearbeitung.Size = New System.Drawing.Size(103, 19)
        Me.chkMassnahmeinBearbeitung.TabIndex = 19
        Me.chkMassnahmeinBearbeitung.Text = "in Bearbeitung"
        Me.chkMassnahmeinBearbeitung.UseVisualStyleBackColor = True
        '
        'btnMassnahmeBearbeitung
        '
        Me.btnMassnahmeBearbeitung.Location = New System.Drawing.Point(120, 306)
        Me.btnMassnahmeBearbeitung.Name = "btnMassnahmeBearbeitung"
        Me.btnMassnahmeBearbeitung.Size = New System.Drawing.Size(130, 26)
        Me.btnMassnahmeBearbeitung.TabIndex = 20
        Me.btnMassnahmeBearbeitung.Text = "Bearbeitung beenden"
        Me.btnMassnahmeBearbeitung.UseVisualStyleBackColor = True
        '
        'btnMassnahmeReset
        '
        Me.btnMassnahmeReset.Location = New System.Drawing.Point(256, 306)
        Me.btnMassnahmeReset.Name = "btnMassnahmeReset"
        Me.btnMassnahmeReset.Size = New System.Drawing.Size(130, 26)
        Me.btnMassnahmeReset.TabIndex = 21
        Me.btnMassnahmeReset.Text = "Zurücksetzen"
        Me.btnMassnahmeReset.UseVisualStyleBackColor = True
        '
        'btnAuswahl
        '
        Me.btnAuswahl.Location = New System.Drawing.Point(392, 306)
        Me.btnAuswahl.Name = "btnAuswahl"
        Me.btnAuswahl.Size = New System.Drawing.Size(66, 26)
        Me.btnAuswahl.TabIndex = 22
        Me.btnAuswahl.Text = "Auswahl"
        Me.btnAuswahl.UseVisualStyleBackColor = True
        '
        'RegulationsLabel
        '
        Me.RegulationsLabel.AutoSize = True
        Me.RegulationsLabel.Location = New System.Drawing.Point(10, 362)
        Me.RegulationsLabel.Name = "RegulationsLabel"
        Me.RegulationsLabel.Size = New System.Drawing.Size(66, 15)
        Me.RegulationsLabel.TabIndex = 23
        Me.RegulationsLabel.Text = "Regelwerk:"
        '
        'AdditionalRegulationsLabel
        '
        Me.AdditionalRegulationsLabel.AutoSize = True
        Me.AdditionalRegulationsLabel.Location = New System.Drawing.Point(10, 462)
        Me.AdditionalRegulationsLabel.Name = "AdditionalRegulationsLabel"
        Me.AdditionalRegulationsLabel.Size = New System.Drawing.Size(103, 15)
        Me.AdditionalRegulationsLabel.TabIndex = 24
        Me.AdditionalRegulationsLabel.Text = "Weitere Vorschrift:"
        '
        'AdditionalRegulationsTextBox
        '
        Me.AdditionalRegulationsTextBox.Location = New System.Drawing.Point(120, 459)
        Me.AdditionalRegulationsTextBox.Multiline = True
        Me.AdditionalRegulationsTextBox.Name = "AdditionalRegulationsTextBox"
        Me.AdditionalRegulationsTextBox.ReadOnly = True
        Me.AdditionalRegulationsTextBox.Size = New System.Drawing.Size(338, 50)
        Me.AdditionalRegulationsTextBox.TabIndex = 25
        '
        'MeasureDetailsPanel
        '
        Me.MeasureDetailsPanel.Controls.Add(Me.lstStandort)
        Me.MeasureDetailsPanel.Controls.Add(Me.lstDienstleister)
        Me.MeasureDetailsPanel.Location = New System.Drawing.Point(120, 360)
        Me.MeasureDetailsPanel.Name = "MeasureDetailsPanel"
        Me.MeasureDetailsPanel.Size = New System.Drawing.Size(338, 94)
        Me.MeasureDetailsPanel.TabIndex = 26
        Me.MeasureDetailsPanel.Visible = False
        '
        'lstStandort
        '
        Me.lstStandort.HideSelection = False
        Me.lstStandort.Location = New System.Drawing.Point(0, 0)
        Me.lstStandort.Name = "lstStandort"
        Me.lstStandort.ShowItemToolTips = True
        Me.lstStandort.Size = New System.Drawing.Size(166, 94)
        Me.lstStandort.TabIndex = 0
        Me.lstStandort.View = System.Windows.Forms.View.List
        '
        'lstDienstleister
        '
        Me.lstDienstleister.HideSelection = False
        Me.lstDienstleister.Location = New System.Drawing.Point(172, 0)
        Me.lstDienstleister.Name = "lstDienstleister"
        Me.lstDienstleister.ShowItemToolTips = True
        Me.lstDienstleister.Size = New System.Drawing.Size(166, 94)
        Me.lstDienstleister.TabIndex = 1
        Me.lstDienstleister.View = System.Windows.Forms.View.List
        '
        'pnlAntwortauswahl
        '
        Me.pnlAntwortauswahl.Location = New System.Drawing.Point(10, 516)
        Me.pnlAntwortauswahl.Name = "pnlAntwortauswahl"
        Me.pnlAntwortauswahl.Size = New System.Drawing.Size(448, 34)
        Me.pnlAntwortauswahl.TabIndex = 27
        Me.pnlAntwortauswahl.Visible = False
        '
        'bnRechts1
        '
        Me.bnRechts1.Location = New System.Drawing.Point(10, 230)
        Me.bnRechts1.Name = "bnRechts1"
        Me.bnRechts1.Size = New System.Drawing.Size(100, 24)
        Me.bnRechts1.TabIndex = 28
        Me.bnRechts1.UseVisualStyleBackColor = True
        Me.bnRechts1.Visible = False
        '
        'bnRechts2
        '
        Me.bnRechts2.Location = New System.Drawing.Point(10, 258)
        Me.bnRechts2.Name = "bnRechts2"
        Me.bnRechts2.Size = New System.Drawing.Size(100, 24)
        Me.bnRechts2.TabIndex = 29
        Me.bnRechts2.UseVisualStyleBackColor = True
        Me.bnRechts2.Visible = False
        '
        'bnRechts3
        '
        Me.bnRechts3.Location = New System.Drawing.Point(10, 286)
        Me.bnRechts3.Name = "bnRechts3"
        Me.bnRechts3.Size = New System.Drawing.Size(100, 24)
        Me.bnRechts3.TabIndex = 30
        Me.bnRechts3.UseVisualStyleBackColor = True
        Me.bnRechts3.Visible = False
        '
        'lvwToolsLaby
        '
        Me.lvwToolsLaby.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvwToolsLaby.HideSelection = False
        Me.lvwToolsLaby.Location = New System.Drawing.Point(486, 80)
        Me.lvwToolsLaby.Name = "lvwToolsLaby"
        Me.lvwToolsLaby.Size = New System.Drawing.Size(220, 250)
        Me.lvwToolsLaby.TabIndex = 9
        Me.lvwToolsLaby.View = System.Windows.Forms.View.Details
        '
        'lvwMasns
        '
        Me.lvwMasns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvwMasns.HideSelection = False
        Me.lvwMasns.Location = New System.Drawing.Point(486, 336)
        Me.lvwMasns.Name = "lvwMasns"
        Me.lvwMasns.Size = New System.Drawing.Size(220, 258)
        Me.lvwMasns.TabIndex = 10
        Me.lvwMasns.View = System.Windows.Forms.View.Details
        '
        'PrintHazardButton
        '
        Me.PrintHazardButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintHazardButton.Location = New System.Drawing.Point(486, 604)
        Me.PrintHazardButton.Name = "PrintHazardButton"
        Me.PrintHazardButton.Size = New System.Drawing.Size(34, 30)
        Me.PrintHazardButton.TabIndex = 11
        Me.PrintHazardButton.Text = "G"
        Me.PrintHazardButton.UseVisualStyleBackColor = True
        Me.PrintHazardButton.Visible = False
        '
        'PrintLessonButton
        '
        Me.PrintLessonButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintLessonButton.Location = New System.Drawing.Point(524, 604)
        Me.PrintLessonButton.Name = "PrintLessonButton"
        Me.PrintLessonButton.Size = New System.Drawing.Size(34, 30)
        Me.PrintLessonButton.TabIndex = 12
        Me.PrintLessonButton.Text = "U"
        Me.PrintLessonButton.UseVisualStyleBackColor = True
        Me.PrintLessonButton.Visible = False
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.Location = New System.Drawing.Point(586, 604)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(120, 30)
        Me.CloseButton.TabIndex = 13
        Me.CloseButton.Text = "Schließen"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'tupdate
        '
        Me.tupdate.Interval = 2000
        '
        '_symbolImages
        '
        Me._symbolImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me._symbolImages.ImageSize = New System.Drawing.Size(16, 16)
        Me._symbolImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmGefährdungsfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 761)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.TreePanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.MinimumSize = New System.Drawing.Size(900, 600)
        Me.Name = "frmGefährdungsfenster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gefährdungsfenster"
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.OutputMenu.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.pnlUnternehmensname.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreePanel.ResumeLayout(False)
        Me.MoveButtonPanel.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.DetailPanel.PerformLayout()
        Me.MeasureGroup.ResumeLayout(False)
        Me.MeasureGroup.PerformLayout()
        Me.EmployeeComboBoxBorder.ResumeLayout(False)
        Me.SubcontractorComboBoxBorder.ResumeLayout(False)
        Me.SubcontractorOptionPanel.ResumeLayout(False)
        Me.SubcontractorOptionPanel.PerformLayout()
        Me.MeasureDetailsPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
