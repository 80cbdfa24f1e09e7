Partial Class frmSchulungen
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchulungen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TitleTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.LocationLabel = New System.Windows.Forms.Label()
        Me.TrainerLabel = New System.Windows.Forms.Label()
        Me.CourseComboBox = New System.Windows.Forms.ComboBox()
        Me.TrainerComboBox = New System.Windows.Forms.ComboBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.RoomComboBox = New System.Windows.Forms.ComboBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.DragTargetButton = New System.Windows.Forms.Button()
        Me.SessionGrid = New System.Windows.Forms.DataGridView()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.btnzuHist = New System.Windows.Forms.Button()
        Me.btnAbbrechen = New System.Windows.Forms.Button()
        Me.txtMaximal = New System.Windows.Forms.TextBox()
        Me.btnEditTrainer = New System.Windows.Forms.Button()
        Me.chkDeleteTerm = New System.Windows.Forms.CheckBox()
        Me.btnEditTermin = New System.Windows.Forms.Button()
        Me.dgTermine = New System.Windows.Forms.DataGridView()
        Me.btnWeitereTeilnehmer = New System.Windows.Forms.Button()
        Me.btnEditParticipant = New System.Windows.Forms.TextBox()
        Me.txtKosten = New System.Windows.Forms.TextBox()
        Me.btnKillParticipant = New System.Windows.Forms.TextBox()
        Me.txtDauer = New System.Windows.Forms.TextBox()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.btnNewTermin = New System.Windows.Forms.TextBox()
        Me.lblBasisInfo = New System.Windows.Forms.Label()
        Me.btnBasisZusatz = New System.Windows.Forms.Button()
        Me.lblBasisKopf = New System.Windows.Forms.Label()
        Me.lblMaximal = New System.Windows.Forms.Label()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.InfoButton = New System.Windows.Forms.Button()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.SpellChecker1 = New C1.Win.C1SpellChecker.C1SpellChecker(Me._components)
        Me.gbTrainer = New System.Windows.Forms.GroupBox()
        Me.gbTermine = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tbBasis = New System.Windows.Forms.TabPage()
        Me.txtBasisDatum = New System.Windows.Forms.Label()
        Me.StartDateTime = New jvDatumZeit()
        Me.EndDateTime = New jvDatumZeit()
        Me.tbTermine = New System.Windows.Forms.TabPage()
        Me.lblSkd = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtSkd = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.HeaderLabel = New TitleLabelControl()
        Me.ButtonBar = New jvZweiButtons()
        CType(Me.SessionGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemContextMenu.SuspendLayout()
        CType(Me.dgTermine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpellChecker1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTrainer.SuspendLayout()
        Me.gbTermine.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbBasis.SuspendLayout()
        Me.tbTermine.SuspendLayout()
        Me.SuspendLayout()
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ActiveCheckBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ActiveCheckBox.Enabled = False
        Me.ActiveCheckBox.Location = New System.Drawing.Point(10, 414)
        Me.ActiveCheckBox.Name = "chkMelden"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(153, 19)
        Me.ActiveCheckBox.TabIndex = 19
        Me.ActiveCheckBox.Text = "&Fälligkeitsmeldungn"
        Me.HelpToolTip.SetToolTip(Me.ActiveCheckBox, resources.GetString("chkMelden.ToolTip"))
        Me.ActiveCheckBox.UseVisualStyleBackColor = False
        Me.ActiveCheckBox.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(7, 303)
        Me.StatusLabel.Name = "Label32"
        Me.StatusLabel.Size = New System.Drawing.Size(80, 15)
        Me.StatusLabel.TabIndex = 13
        Me.StatusLabel.Text = "Schulungsart"
        '
        'TitleTextBox
        '
        Me.TitleTextBox.Location = New System.Drawing.Point(7, 173)
        Me.TitleTextBox.Name = "txtTrainer"
        Me.TitleTextBox.Size = New System.Drawing.Size(354, 21)
        Me.TitleTextBox.TabIndex = 10
        Me.HelpToolTip.SetToolTip(Me.TitleTextBox, "In dieses Feld bitte die Firma eintragen, die die Schulung anbietet")
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(7, 125)
        Me.DescriptionTextBox.Name = "txtInhalt"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(354, 21)
        Me.DescriptionTextBox.TabIndex = 8
        Me.HelpToolTip.SetToolTip(Me.DescriptionTextBox, "Inhaltswiedergabe/Erläuterung, supp lementär zur Schulungsart")
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(7, 201)
        Me.TitleLabel.Name = "Label33"
        Me.TitleLabel.Size = New System.Drawing.Size(84, 15)
        Me.TitleLabel.TabIndex = 11
        Me.TitleLabel.Text = "Bemerkungen"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(7, 349)
        Me.DescriptionLabel.Name = "Label38"
        Me.DescriptionLabel.Size = New System.Drawing.Size(54, 15)
        Me.DescriptionLabel.TabIndex = 16
        Me.DescriptionLabel.Text = "Teilnehme"
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateLabel.Location = New System.Drawing.Point(172, 61)
        Me.DateLabel.Name = "Label63"
        Me.DateLabel.Size = New System.Drawing.Size(69, 15)
        Me.DateLabel.TabIndex = 5
        Me.DateLabel.Text = "Schulungsort"
        Me.HelpToolTip.SetToolTip(Me.DateLabel, "In dieses Feld bitte den Ort eintragen, an dem die Schulung stattfinden wird")
        '
        'TimeLabel
        '
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TimeLabel.Location = New System.Drawing.Point(7, 61)
        Me.TimeLabel.Name = "Label30"
        Me.TimeLabel.Size = New System.Drawing.Size(92, 15)
        Me.TimeLabel.TabIndex = 3
        Me.TimeLabel.Text = "Kurzbeschr.(3)"
        Me.HelpToolTip.SetToolTip(Me.TimeLabel, "In dieses Feld bitte den Ort eintragen, an dem die Schulung stattfinden wird")
        '
        'LocationLabel
        '
        Me.LocationLabel.AutoSize = True
        Me.LocationLabel.BackColor = System.Drawing.Color.Transparent
        Me.LocationLabel.Location = New System.Drawing.Point(7, 154)
        Me.LocationLabel.Name = "Label36"
        Me.LocationLabel.Size = New System.Drawing.Size(125, 15)
        Me.LocationLabel.TabIndex = 9
        Me.LocationLabel.Text = "Schulungsinhalt (+)"
        '
        'TrainerLabel
        '
        Me.TrainerLabel.AutoSize = True
        Me.TrainerLabel.BackColor = System.Drawing.Color.Transparent
        Me.TrainerLabel.Location = New System.Drawing.Point(7, 107)
        Me.TrainerLabel.Name = "Label29"
        Me.TrainerLabel.Size = New System.Drawing.Size(35, 15)
        Me.TrainerLabel.TabIndex = 7
        Me.TrainerLabel.Text = "Inhalt"
        Me.HelpToolTip.SetToolTip(Me.TrainerLabel, "In dieses Feld bitte den Inhalt eintragen, in den Sie einweisen/schulen wollen z." & _
        "B. Brandschutz")
        '
        'CourseComboBox
        '
        Me.CourseComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CourseComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CourseComboBox.FormattingEnabled = True
        Me.CourseComboBox.Location = New System.Drawing.Point(7, 321)
        Me.CourseComboBox.Name = "cmbSchulungsart"
        Me.CourseComboBox.Size = New System.Drawing.Size(330, 23)
        Me.CourseComboBox.TabIndex = 14
        Me.CourseComboBox.Tag = "†Geben Sie bitte hier die Art der Schulung ein"
        Me.HelpToolTip.SetToolTip(Me.CourseComboBox, "Bitte geben Sie hier die Art der Schulung ein und legen Sie auch fest wie häufig " & _
        "diese Art der Schulung stattfinden soll")
        '
        'TrainerComboBox
        '
        Me.TrainerComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TrainerComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TrainerComboBox.FormattingEnabled = True
        Me.TrainerComboBox.IntegralHeight = False
        Me.TrainerComboBox.Location = New System.Drawing.Point(7, 367)
        Me.TrainerComboBox.Name = "cmbOrt"
        Me.TrainerComboBox.Size = New System.Drawing.Size(330, 23)
        Me.TrainerComboBox.TabIndex = 17
        Me.TrainerComboBox.Tag = "†Bitte hier den Namen eintragen"
        Me.HelpToolTip.SetToolTip(Me.TrainerComboBox, "In dieses Feld bitte den Ort eintragen oder aus der Liste wählen, an dem die Schu" & _
        "lung stattfinden wird")
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.SaveButton.Location = New System.Drawing.Point(338, 320)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SaveButton.Name = "btnNeueSchulungsart"
        Me.SaveButton.Size = New System.Drawing.Size(23, 26)
        Me.SaveButton.TabIndex = 15
        Me.SaveButton.Text = "+"
        Me.HelpToolTip.SetToolTip(Me.SaveButton, "Tragen Sie die Art der Schulung hier manuell in die Liste ein (der Eintrag bleibt" & _
        "  für eine Neuauswahl erhalten)")
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.Location = New System.Drawing.Point(338, 366)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CancelButton.Name = "btnNeuerOrt"
        Me.CancelButton.Size = New System.Drawing.Size(23, 26)
        Me.CancelButton.TabIndex = 18
        Me.CancelButton.Text = "+"
        Me.HelpToolTip.SetToolTip(Me.CancelButton, "Tragen sie einen neuen Ort hier manuell in die Liste ein. (Die Eingabe bleibt für" & _
        " eine Neubenutzung erhalten)")
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PrintButton.Location = New System.Drawing.Point(338, 30)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(0)
        Me.PrintButton.Name = "btnNeuerTrainer"
        Me.PrintButton.Size = New System.Drawing.Size(23, 26)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = "+"
        Me.HelpToolTip.SetToolTip(Me.PrintButton, "Tragen Sie hier manuell einen neuen Trainer in die Liste ein (bleibt für eine Neu" & _
        "benutzung erhalten)")
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'RoomComboBox
        '
        Me.RoomComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.RoomComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RoomComboBox.FormattingEnabled = True
        Me.RoomComboBox.Location = New System.Drawing.Point(7, 31)
        Me.RoomComboBox.Name = "cmbTrainer"
        Me.RoomComboBox.Size = New System.Drawing.Size(330, 23)
        Me.RoomComboBox.TabIndex = 1
        Me.RoomComboBox.Tag = "†Bitte hier den Namen eintragen"
        Me.HelpToolTip.SetToolTip(Me.RoomComboBox, "In dieses Feld bitte den Namen des Trainers eintragen oder aus der Liste wählen (" & _
        "die Liste wird erst Stück für Stück\par gefüllt)t")
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DeleteButton.BackColor = System.Drawing.Color.Transparent
        Me.DeleteButton.Location = New System.Drawing.Point(8, 18)
        Me.DeleteButton.Name = "btnWeitererTerminAufnehmen"
        Me.DeleteButton.Size = New System.Drawing.Size(166, 24)
        Me.DeleteButton.TabIndex = 0
        Me.DeleteButton.Text = "weiteren Termin aufnehmen"
        Me.HelpToolTip.SetToolTip(Me.DeleteButton, "Weitere Termine eintragen, wenn die Schulung wiederholt wird, gleiche Bedingungen" & _
        " und Teilnehmer aber andere Termine")
        Me.DeleteButton.UseVisualStyleBackColor = False
        Me.DeleteButton.Visible = False
        '
        'NewButton
        '
        Me.NewButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NewButton.BackColor = System.Drawing.Color.Transparent
        Me.NewButton.Location = New System.Drawing.Point(178, 18)
        Me.NewButton.Name = "btnWeitererTrainerAufnehmen"
        Me.NewButton.Size = New System.Drawing.Size(166, 24)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = "weiteren Trainer aufnehmen"
        Me.HelpToolTip.SetToolTip(Me.NewButton, "bitte Trainer ersetzen wenn Schulungen vor externen Personen durchgeführt werden " & _
        "ov. Firma wechselt")
        Me.NewButton.UseVisualStyleBackColor = False
        Me.NewButton.Visible = False
        '
        'DragTargetButton
        '
        Me.DragTargetButton.AllowDrop = True
        Me.DragTargetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DragTargetButton.BackColor = System.Drawing.SystemColors.Control
        Me.DragTargetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DragTargetButton.Location = New System.Drawing.Point(12, 603)
        Me.DragTargetButton.Name = ResourceStrings.LookupString(14301)
        Me.DragTargetButton.Size = New System.Drawing.Size(175, 32)
        Me.DragTargetButton.TabIndex = 12
        Me.DragTargetButton.Text = ResourceStrings.LookupString(14272)
        Me.DragTargetButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.DragTargetButton, ResourceStrings.LookupString(375925))
        Me.DragTargetButton.UseVisualStyleBackColor = True
        '
        'SessionGrid
        '
        Me.SessionGrid.AllowUserToAddRows = False
        Me.SessionGrid.AllowUserToDeleteRows = False
        Me.SessionGrid.AllowUserToResizeRows = False
        Me.SessionGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SessionGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.SessionGrid.BackgroundColor = System.Drawing.Color.White
        Me.SessionGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SessionGrid.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.SessionGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SessionGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.SessionGrid.EnableHeadersVisualStyles = False
        Me.SessionGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.SessionGrid.Location = New System.Drawing.Point(372, 30)
        Me.SessionGrid.Name = "dgTrainer"
        Me.SessionGrid.RowHeadersVisible = False
        Me.SessionGrid.RowTemplate.ReadOnly = True
        Me.SessionGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SessionGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SessionGrid.Size = New System.Drawing.Size(355, 264)
        Me.SessionGrid.TabIndex = 22
        Me.HelpToolTip.SetToolTip(Me.SessionGrid, ResourceStrings.LookupString(375883))
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ExportButton.BackColor = System.Drawing.Color.Transparent
        Me.ExportButton.Location = New System.Drawing.Point(178, 47)
        Me.ExportButton.Name = "btnFreigeben"
        Me.ExportButton.Size = New System.Drawing.Size(166, 24)
        Me.ExportButton.TabIndex = 3
        Me.ExportButton.Text = "Schulung freigeben"
        Me.HelpToolTip.SetToolTip(Me.ExportButton, "Die Freigabe protokolliert Ihre Teilnahme an der Risikoberatung")
        Me.ExportButton.UseVisualStyleBackColor = False
        '
        'ImportButton
        '
        Me.ImportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ImportButton.Location = New System.Drawing.Point(9, 30)
        Me.ImportButton.Name = "btnSpeichern"
        Me.ImportButton.Size = New System.Drawing.Size(171, 24)
        Me.ImportButton.TabIndex = 0
        Me.ImportButton.Text = "speichern (Daten gesichert)"
        Me.HelpToolTip.SetToolTip(Me.ImportButton, "Speichern Sie Ihre Eingaben bitte in regelmäßigen Abständen!!")
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'NotesTextBox
        '
        Me.NotesTextBox.AcceptsReturn = True
        Me.NotesTextBox.ContextMenuStrip = Me.ItemContextMenu
        Me.NotesTextBox.Location = New System.Drawing.Point(7, 220)
        Me.NotesTextBox.MaxLength = 600
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "txtBemerkung"
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(354, 76)
        Me.SpellChecker1.SetSpellChecking(Me.NotesTextBox, True)
        Me.NotesTextBox.TabIndex = 12
        Me.HelpToolTip.SetToolTip(Me.NotesTextBox, "Bitte angeben, \par\fs24 Falls ein Mitarbeiter jünger als 18 Jahre ist unbedingt a" & _
        "ngeben bei welchen Tätigkeiten eine (Jugendarbeitsschutzuntersuchung) stattgefun" & _
        " hat!\par ")
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.FileSeparator, Me.EditMenuItem, Me.ViewMenuItem, Me.HelpMenuItem, Me.HelpSeparator})
        Me.ItemContextMenu.Name = "cmsBemerkung"
        Me.ItemContextMenu.Size = New System.Drawing.Size(153, 120)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Image = CType(resources.GetObject("cmsBM_Cut.Image"), System.Drawing.Image)
        Me.FileMenuItem.Name = "cmsBM_Cut"
        Me.FileMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.FileMenuItem.Text = "Ausschneiden"
        '
        'FileSeparator
        '
        Me.FileSeparator.Name = "ToolStripSeparator1"
        Me.FileSeparator.Size = New System.Drawing.Size(149, 6)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Image = CType(resources.GetObject("cmsBM_Copy.Image"), System.Drawing.Image)
        Me.EditMenuItem.Name = "cmsBM_Copy"
        Me.EditMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.EditMenuItem.Text = "Kopieren"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Image = CType(resources.GetObject("cmsBM_Paste.Image"), System.Drawing.Image)
        Me.ViewMenuItem.Name = "cmsBM_Paste"
        Me.ViewMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.ViewMenuItem.Text = "Einfügen"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Image = CType(resources.GetObject("cmsBM_SelectAll.Image"), System.Drawing.Image)
        Me.HelpMenuItem.Name = "cmsBM_SelectAll"
        Me.HelpMenuItem.Size = New System.Drawing.Size(152, 26)
        Me.HelpMenuItem.Text = "Alles markieren"
        '
        'HelpSeparator
        '
        Me.HelpSeparator.Name = "ToolStripSeparator2"
        Me.HelpSeparator.Size = New System.Drawing.Size(149, 6)
        '
        'btnzuHist
        '
        Me.btnzuHist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnzuHist.BackColor = System.Drawing.Color.Transparent
        Me.btnzuHist.Enabled = False
        Me.btnzuHist.Location = New System.Drawing.Point(587, 5)
        Me.btnzuHist.Name = "btnzuHist"
        Me.btnzuHist.Size = New System.Drawing.Size(140, 24)
        Me.btnzuHist.TabIndex = 21
        Me.btnzuHist.Text = "zur Ereignishistorie "
        Me.HelpToolTip.SetToolTip(Me.btnzuHist, "In der Ereignishistorie sind sämtliche Tätigkeiten/Protokollierungen zusammengef" & _
        "aßt")
        Me.btnzuHist.UseVisualStyleBackColor = False
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAbbrechen.BackColor = System.Drawing.SystemColors.Control
        Me.btnAbbrechen.Enabled = False
        Me.btnAbbrechen.Location = New System.Drawing.Point(10, 414)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(166, 24)
        Me.btnAbbrechen.TabIndex = 16
        Me.btnAbbrechen.Text = "zurück"
        Me.HelpToolTip.SetToolTip(Me.btnAbbrechen, "löschen Sie die letzte Eingabe, Hochladen der jetzigen abgebrochen")
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'txtMaximal
        '
        Me.txtMaximal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtMaximal.Location = New System.Drawing.Point(320, 416)
        Me.txtMaximal.Name = "txtMaximal"
        Me.txtMaximal.Size = New System.Drawing.Size(26, 21)
        Me.txtMaximal.TabIndex = 18
        Me.HelpToolTip.SetToolTip(Me.txtMaximal, "Begrenzen Sie die Anzahl der Teilnehmer, um die Servicequalität zu gewährleisten " & _
        "und eine effektive Schulung zu ermöglichen")
        '
        'btnEditTrainer
        '
        Me.btnEditTrainer.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnEditTrainer.Location = New System.Drawing.Point(8, 47)
        Me.btnEditTrainer.Name = "btnEditTrainer"
        Me.btnEditTrainer.Size = New System.Drawing.Size(166, 24)
        Me.btnEditTrainer.TabIndex = 2
        Me.btnEditTrainer.Text = "Trainer bearbeiten/löschen"
        Me.HelpToolTip.SetToolTip(Me.btnEditTrainer, "Aktualisieren: Suchen Sie einfach in der Liste über die Tab-Taste an den Anfang " & _
        "der Daten und/oder ändern Sie einfach die Eingaben in der Masken" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnEditTrainer.UseVisualStyleBackColor = True
        '
        'chkDeleteTerm
        '
        Me.chkDeleteTerm.AutoSize = True
        Me.chkDeleteTerm.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteTerm.Location = New System.Drawing.Point(189, 33)
        Me.chkDeleteTerm.Name = "chkDeleteTerm"
        Me.chkDeleteTerm.Size = New System.Drawing.Size(139, 19)
        Me.chkDeleteTerm.TabIndex = 1
        Me.chkDeleteTerm.Text = "Termin übertragen"
        Me.HelpToolTip.SetToolTip(Me.chkDeleteTerm, "Wählen Sie einen Termin aus der Liste und setzen dann das Häckchen, um den Termi" & _
        "n in verände\par rter Form einzutragen. (Status bleibt erhalten)")
        Me.chkDeleteTerm.UseVisualStyleBackColor = False
        Me.chkDeleteTerm.Visible = False
        '
        'btnEditTermin
        '
        Me.btnEditTermin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditTermin.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditTermin.Enabled = False
        Me.btnEditTermin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEditTermin.Location = New System.Drawing.Point(413, 414)
        Me.btnEditTermin.Name = "btnEditTermin"
        Me.btnEditTermin.Size = New System.Drawing.Size(166, 24)
        Me.btnEditTermin.TabIndex = 22
        Me.btnEditTermin.Text = "Termin entfernen"
        Me.HelpToolTip.SetToolTip(Me.btnEditTermin, "Hier können Sie nur als Erst-Planer einen gewählten Termin wieder aus der Liste e" & _
        "ntfernen")
        Me.btnEditTermin.UseVisualStyleBackColor = True
        Me.btnEditTermin.Visible = False
        '
        'dgTermine
        '
        Me.dgTermine.AllowUserToAddRows = False
        Me.dgTermine.AllowUserToDeleteRows = False
        Me.dgTermine.AllowUserToResizeRows = False
        Me.dgTermine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgTermine.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgTermine.BackgroundColor = System.Drawing.Color.White
        Me.dgTermine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgTermine.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgTermine.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTermine.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgTermine.EnableHeadersVisualStyles = False
        Me.dgTermine.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgTermine.Location = New System.Drawing.Point(372, 30)
        Me.dgTermine.Name = "dgTermine"
        Me.dgTermine.ReadOnly = True
        Me.dgTermine.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgTermine.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTermine.RowTemplate.ReadOnly = True
        Me.dgTermine.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgTermine.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTermine.Size = New System.Drawing.Size(355, 268)
        Me.dgTermine.TabIndex = 20
        Me.HelpToolTip.SetToolTip(Me.dgTermine, ResourceStrings.LookupString(375883))
        '
        'btnWeitereTeilnehmer
        '
        Me.btnWeitereTeilnehmer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWeitereTeilnehmer.BackColor = System.Drawing.SystemColors.Control
        Me.btnWeitereTeilnehmer.Enabled = False
        Me.btnWeitereTeilnehmer.Location = New System.Drawing.Point(557, 414)
        Me.btnWeitereTeilnehmer.Name = "btnWeitereTeilnehmer"
        Me.btnWeitereTeilnehmer.Size = New System.Drawing.Size(166, 24)
        Me.btnWeitereTeilnehmer.TabIndex = 23
        Me.btnWeitereTeilnehmer.Text = "Teilnehmer hinzufügen"
        Me.HelpToolTip.SetToolTip(Me.btnWeitereTeilnehmer, "Geben Sie hier die Namen der bereits geschulten Teilnehmer ein und fügen Sie Teil" & _
        "nehmer hinzu, die kurzfristig nachgemeldet wurden!!")
        Me.btnWeitereTeilnehmer.UseVisualStyleBackColor = True
        '
        'btnEditParticipant
        '
        Me.btnEditParticipant.Enabled = False
        Me.btnEditParticipant.Location = New System.Drawing.Point(7, 125)
        Me.btnEditParticipant.Name = "btnEditParticipant"
        Me.btnEditParticipant.Size = New System.Drawing.Size(354, 21)
        Me.btnEditParticipant.TabIndex = 7
        Me.HelpToolTip.SetToolTip(Me.btnEditParticipant, "Inhaltswiedergabe/Erläuterung, supp lementär zur Schulungsart")
        '
        'txtKosten
        '
        Me.txtKosten.Enabled = False
        Me.txtKosten.Location = New System.Drawing.Point(7, 172)
        Me.txtKosten.Name = "txtKosten"
        Me.txtKosten.Size = New System.Drawing.Size(354, 21)
        Me.txtKosten.TabIndex = 9
        Me.HelpToolTip.SetToolTip(Me.txtKosten, "Inhaltswiedergabe/Erläuterung, supp lementär zur Schulungsart")
        '
        'btnKillParticipant
        '
        Me.btnKillParticipant.ContextMenuStrip = Me.ItemContextMenu
        Me.btnKillParticipant.Enabled = False
        Me.btnKillParticipant.Location = New System.Drawing.Point(7, 220)
        Me.btnKillParticipant.Multiline = True
        Me.btnKillParticipant.Name = "btnKillParticipant"
        Me.btnKillParticipant.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.btnKillParticipant.Size = New System.Drawing.Size(354, 76)
        Me.SpellChecker1.SetSpellChecking(Me.btnKillParticipant, True)
        Me.btnKillParticipant.TabIndex = 11
        Me.HelpToolTip.SetToolTip(Me.btnKillParticipant, "Bitte angeben, \par\fs24 Falls ein Mitarbeiter jünger als 18 Jahre ist unbedingt a" & _
        "ngeben bei welchen Tätigkeiten eine (Jugendarbeitsschutzuntersuchung) stattgefun" & _
        " hat!\par ")
        '
        'txtDauer
        '
        Me.txtDauer.Enabled = False
        Me.txtDauer.Location = New System.Drawing.Point(7, 31)
        Me.txtDauer.Name = "txtDauer"
        Me.txtDauer.Size = New System.Drawing.Size(354, 21)
        Me.txtDauer.TabIndex = 1
        Me.HelpToolTip.SetToolTip(Me.txtDauer, "Inhaltswiedergabe/Erläuterung, supp lementär zur Schulungsart")
        '
        'txtLocation
        '
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(7, 367)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(354, 21)
        Me.txtLocation.TabIndex = 15
        Me.HelpToolTip.SetToolTip(Me.txtLocation, "Inhaltswiedergabe/Erläuterung, supp lementär zur Schulungsart")
        '
        'btnNewTermin
        '
        Me.btnNewTermin.Enabled = False
        Me.btnNewTermin.Location = New System.Drawing.Point(7, 321)
        Me.btnNewTermin.Name = "btnNewTermin"
        Me.btnNewTermin.Size = New System.Drawing.Size(354, 21)
        Me.btnNewTermin.TabIndex = 13
        Me.HelpToolTip.SetToolTip(Me.btnNewTermin, "Inhaltswiedergabe/Erläuterung, supp lementär zur Schulungsart")
        '
        'lblBasisInfo
        '
        Me.lblBasisInfo.AutoSize = True
        Me.lblBasisInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblBasisInfo.Location = New System.Drawing.Point(372, 12)
        Me.lblBasisInfo.Name = ResourceStrings.LookupString(368644)
        Me.lblBasisInfo.Size = New System.Drawing.Size(97, 15)
        Me.lblBasisInfo.TabIndex = 20
        Me.lblBasisInfo.Text = ResourceStrings.LookupString(368758)
        Me.HelpToolTip.SetToolTip(Me.lblBasisInfo, ResourceStrings.LookupString(368741))
        '
        'btnBasisZusatz
        '
        Me.btnBasisZusatz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBasisZusatz.BackColor = System.Drawing.SystemColors.Control
        Me.btnBasisZusatz.Enabled = False
        Me.btnBasisZusatz.Location = New System.Drawing.Point(557, 405)
        Me.btnBasisZusatz.Name = ResourceStrings.LookupString(369145)
        Me.btnBasisZusatz.Size = New System.Drawing.Size(166, 24)
        Me.btnBasisZusatz.TabIndex = 24
        Me.btnBasisZusatz.Text = ResourceStrings.LookupString(369135)
        Me.HelpToolTip.SetToolTip(Me.btnBasisZusatz, ResourceStrings.LookupString(369094))
        Me.btnBasisZusatz.UseVisualStyleBackColor = True
        '
        'lblBasisKopf
        '
        Me.lblBasisKopf.AutoSize = True
        Me.lblBasisKopf.BackColor = System.Drawing.Color.Transparent
        Me.lblBasisKopf.Location = New System.Drawing.Point(7, 13)
        Me.lblBasisKopf.Name = "Datum"
        Me.lblBasisKopf.Size = New System.Drawing.Size(80, 15)
        Me.lblBasisKopf.TabIndex = 0
        Me.lblBasisKopf.Text = ResourceStrings.LookupString(368942)
        Me.HelpToolTip.SetToolTip(Me.lblBasisKopf, ResourceStrings.LookupString(368927))
        '
        'lblMaximal
        '
        Me.lblMaximal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMaximal.AutoSize = True
        Me.lblMaximal.BackColor = System.Drawing.Color.Transparent
        Me.lblMaximal.Location = New System.Drawing.Point(201, 419)
        Me.lblMaximal.Name = ResourceStrings.LookupString(19975)
        Me.lblMaximal.Size = New System.Drawing.Size(112, 15)
        Me.lblMaximal.TabIndex = 17
        Me.lblMaximal.Text = ResourceStrings.LookupString(370366)
        '
        'RefreshButton
        '
        Me.RefreshButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.RefreshButton.Location = New System.Drawing.Point(421, 13)
        Me.RefreshButton.Name = ResourceStrings.LookupString(13648)
        Me.RefreshButton.Size = New System.Drawing.Size(48, 29)
        Me.RefreshButton.TabIndex = 2
        Me.RefreshButton.Text = ResourceStrings.LookupString(370345)
        Me.RefreshButton.UseVisualStyleBackColor = True
        Me.RefreshButton.Visible = False
        '
        'InfoButton
        '
        Me.InfoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InfoButton.BackColor = System.Drawing.SystemColors.Control
        Me.InfoButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.InfoButton.Location = New System.Drawing.Point(191, 603)
        Me.InfoButton.Name = ResourceStrings.LookupString(370331)
        Me.InfoButton.Size = New System.Drawing.Size(175, 32)
        Me.InfoButton.TabIndex = 13
        Me.InfoButton.Text = ResourceStrings.LookupString(370306)
        Me.InfoButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InfoButton.UseVisualStyleBackColor = True
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoScroll = True
        Me.DetailPanel.BackColor = System.Drawing.Color.Transparent
        Me.DetailPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DetailPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.DetailPanel.Location = New System.Drawing.Point(612, 0)
        Me.DetailPanel.Name = "Panel1"
        Me.DetailPanel.Size = New System.Drawing.Size(120, 60)
        Me.DetailPanel.TabIndex = 3
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picFaelligkeit.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(525, 16)
        Me.picF1.Name = "picFaelligkeit"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 65
        Me.picF1.TabStop = False
        '
        'SpellChecker1
        '
        Me.SpellChecker1.UserDictionary.FileName = ""
        '
        'gbTrainer
        '
        Me.gbTrainer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTrainer.BackColor = System.Drawing.Color.Transparent
        Me.gbTrainer.Controls.Add(Me.ExportButton)
        Me.gbTrainer.Controls.Add(Me.DeleteButton)
        Me.gbTrainer.Controls.Add(Me.btnEditTrainer)
        Me.gbTrainer.Controls.Add(Me.NewButton)
        Me.gbTrainer.Location = New System.Drawing.Point(372, 306)
        Me.gbTrainer.Name = "gbTrainer"
        Me.gbTrainer.Size = New System.Drawing.Size(355, 78)
        Me.gbTrainer.TabIndex = 23
        Me.gbTrainer.TabStop = False
        Me.gbTrainer.Text = "Trainer"
        '
        'gbTermine
        '
        Me.gbTermine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbTermine.BackColor = System.Drawing.Color.Transparent
        Me.gbTermine.Controls.Add(Me.ImportButton)
        Me.gbTermine.Controls.Add(Me.chkDeleteTerm)
        Me.gbTermine.Location = New System.Drawing.Point(372, 312)
        Me.gbTermine.Name = "gbTermine"
        Me.gbTermine.Size = New System.Drawing.Size(355, 76)
        Me.gbTermine.TabIndex = 21
        Me.gbTermine.TabStop = False
        Me.gbTermine.Text = "Schulung"
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label40.BackColor = System.Drawing.Color.Red
        Me.Label40.Location = New System.Drawing.Point(412, 413)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(168, 26)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "Label40"
        Me.Label40.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(8, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(206, 15)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "Änderungen können wenn überhaupt, das "
        Me.Label28.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.ForeColor = System.Drawing.Color.Red
        Me.Label39.Location = New System.Drawing.Point(15, 35)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(89, 15)
        Me.Label39.TabIndex = 4
        Me.Label39.Text = "Vorsicht,Risiko!"
        Me.Label39.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tbBasis)
        Me.TabControl1.Controls.Add(Me.tbTermine)
        Me.TabControl1.Location = New System.Drawing.Point(1, 104)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(745, 484)
        Me.TabControl1.TabIndex = 9
        '
        'tbBasis
        '
        Me.tbBasis.Controls.Add(Me.ActiveCheckBox)
        Me.tbBasis.Controls.Add(Me.lblBasisKopf)
        Me.tbBasis.Controls.Add(Me.RoomComboBox)
        Me.tbBasis.Controls.Add(Me.PrintButton)
        Me.tbBasis.Controls.Add(Me.btnzuHist)
        Me.tbBasis.Controls.Add(Me.btnBasisZusatz)
        Me.tbBasis.Controls.Add(Me.txtBasisDatum)
        Me.tbBasis.Controls.Add(Me.gbTrainer)
        Me.tbBasis.Controls.Add(Me.lblBasisInfo)
        Me.tbBasis.Controls.Add(Me.DescriptionTextBox)
        Me.tbBasis.Controls.Add(Me.NotesTextBox)
        Me.tbBasis.Controls.Add(Me.StatusLabel)
        Me.tbBasis.Controls.Add(Me.DescriptionLabel)
        Me.tbBasis.Controls.Add(Me.StartDateTime)
        Me.tbBasis.Controls.Add(Me.TitleLabel)
        Me.tbBasis.Controls.Add(Me.SessionGrid)
        Me.tbBasis.Controls.Add(Me.EndDateTime)
        Me.tbBasis.Controls.Add(Me.CourseComboBox)
        Me.tbBasis.Controls.Add(Me.SaveButton)
        Me.tbBasis.Controls.Add(Me.TitleTextBox)
        Me.tbBasis.Controls.Add(Me.DateLabel)
        Me.tbBasis.Controls.Add(Me.LocationLabel)
        Me.tbBasis.Controls.Add(Me.TrainerComboBox)
        Me.tbBasis.Controls.Add(Me.TimeLabel)
        Me.tbBasis.Controls.Add(Me.CancelButton)
        Me.tbBasis.Controls.Add(Me.TrainerLabel)
        Me.tbBasis.Location = New System.Drawing.Point(4, 24)
        Me.tbBasis.Name = "tbBasis"
        Me.tbBasis.Padding = New System.Windows.Forms.Padding(3)
        Me.tbBasis.Size = New System.Drawing.Size(737, 456)
        Me.tbBasis.TabIndex = 0
        Me.tbBasis.Text = "Basis"
        Me.tbBasis.UseVisualStyleBackColor = True
        '
        'txtBasisDatum
        '
        Me.txtBasisDatum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBasisDatum.BackColor = System.Drawing.Color.Red
        Me.txtBasisDatum.Location = New System.Drawing.Point(556, 404)
        Me.txtBasisDatum.Name = "txtBasisDatum"
        Me.txtBasisDatum.Size = New System.Drawing.Size(168, 26)
        Me.txtBasisDatum.TabIndex = 93
        Me.txtBasisDatum.Text = "Datum"
        Me.txtBasisDatum.Visible = False
        '
        'StartDateTime
        '
        Me.StartDateTime.AnderesDatum = Nothing
        Me.StartDateTime.AutoSize = True
        Me.StartDateTime.BackColor = System.Drawing.Color.Transparent
        Me.StartDateTime.Davor = False
        Me.StartDateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDateTime.IstAufgeklappt = False
        Me.StartDateTime.jvFormat = Nothing
        Me.StartDateTime.Location = New System.Drawing.Point(173, 79)
        Me.StartDateTime.Margin = New System.Windows.Forms.Padding(0)
        Me.StartDateTime.Name = "cntBasisEndDatum"
        Me.StartDateTime.Size = New System.Drawing.Size(150, 25)
        Me.StartDateTime.TabIndex = 6
        '
        'EndDateTime
        '
        Me.EndDateTime.AnderesDatum = Nothing
        Me.EndDateTime.AutoSize = True
        Me.EndDateTime.BackColor = System.Drawing.Color.Transparent
        Me.EndDateTime.Davor = False
        Me.EndDateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDateTime.IstAufgeklappt = False
        Me.EndDateTime.jvFormat = Nothing
        Me.EndDateTime.Location = New System.Drawing.Point(8, 79)
        Me.EndDateTime.Margin = New System.Windows.Forms.Padding(0)
        Me.EndDateTime.Name = "cntBasisBeginDatum"
        Me.EndDateTime.Size = New System.Drawing.Size(150, 25)
        Me.EndDateTime.TabIndex = 4
        '
        'tbTermine
        '
        Me.tbTermine.Controls.Add(Me.btnNewTermin)
        Me.tbTermine.Controls.Add(Me.txtLocation)
        Me.tbTermine.Controls.Add(Me.txtDauer)
        Me.tbTermine.Controls.Add(Me.btnKillParticipant)
        Me.tbTermine.Controls.Add(Me.txtKosten)
        Me.tbTermine.Controls.Add(Me.btnEditParticipant)
        Me.tbTermine.Controls.Add(Me.btnWeitereTeilnehmer)
        Me.tbTermine.Controls.Add(Me.btnAbbrechen)
        Me.tbTermine.Controls.Add(Me.lblMaximal)
        Me.tbTermine.Controls.Add(Me.txtMaximal)
        Me.tbTermine.Controls.Add(Me.lblSkd)
        Me.tbTermine.Controls.Add(Me.btnEditTermin)
        Me.tbTermine.Controls.Add(Me.Label40)
        Me.tbTermine.Controls.Add(Me.Label7)
        Me.tbTermine.Controls.Add(Me.Label15)
        Me.tbTermine.Controls.Add(Me.Label17)
        Me.tbTermine.Controls.Add(Me.Label18)
        Me.tbTermine.Controls.Add(Me.Label19)
        Me.tbTermine.Controls.Add(Me.Label21)
        Me.tbTermine.Controls.Add(Me.Label22)
        Me.tbTermine.Controls.Add(Me.Label23)
        Me.tbTermine.Controls.Add(Me.Label24)
        Me.tbTermine.Controls.Add(Me.Label25)
        Me.tbTermine.Controls.Add(Me.dgTermine)
        Me.tbTermine.Controls.Add(Me.gbTermine)
        Me.tbTermine.Location = New System.Drawing.Point(4, 24)
        Me.tbTermine.Name = "tbTermine"
        Me.tbTermine.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTermine.Size = New System.Drawing.Size(737, 456)
        Me.tbTermine.TabIndex = 1
        Me.tbTermine.Text = "Schulungstermin"
        Me.tbTermine.UseVisualStyleBackColor = True
        '
        'lblSkd
        '
        Me.lblSkd.AutoSize = True
        Me.lblSkd.BackColor = System.Drawing.Color.Transparent
        Me.lblSkd.Location = New System.Drawing.Point(7, 13)
        Me.lblSkd.Name = "lblSkd"
        Me.lblSkd.Size = New System.Drawing.Size(75, 15)
        Me.lblSkd.TabIndex = 0
        Me.lblSkd.Text = "Schulungsnr:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(7, 303)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Schulungsart"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(172, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 15)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "20:00"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(7, 79)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 15)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "14.975"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(7, 349)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 15)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Teilnehme"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(7, 201)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 15)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Bemerkungen"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(172, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 15)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "01.07.2019"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(7, 154)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(125, 15)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Schulungsinhalt (+)"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(7, 61)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(87, 15)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "01.01.2019 -"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(7, 107)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(30, 15)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "Inhalt"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(372, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(92, 15)
        Me.Label25.TabIndex = 19
        Me.Label25.Text = "Terminübersicht"
        '
        'txtSkd
        '
        Me.txtSkd.Location = New System.Drawing.Point(294, 104)
        Me.txtSkd.Name = "txtSkd"
        Me.txtSkd.Size = New System.Drawing.Size(354, 21)
        Me.txtSkd.TabIndex = 10
        Me.txtSkd.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(294, 86)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(92, 15)
        Me.Label31.TabIndex = 6
        Me.Label31.Text = "Datumssuche"
        Me.Label31.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label34.Location = New System.Drawing.Point(380, 105)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(93, 14)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "Datumssuche"
        Me.Label34.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(422, 86)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(92, 15)
        Me.Label37.TabIndex = 7
        Me.Label37.Text = "Datumssuche"
        Me.Label37.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(581, 72)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(133, 15)
        Me.Label41.TabIndex = 8
        Me.Label41.Text = "alle Datumssuche (+)"
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 13)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 16)
        Me.HeaderLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeaderLabel.Name = "jvLblTtl1"
        Me.HeaderLabel.Size = New System.Drawing.Size(68, 26)
        Me.HeaderLabel.TabIndex = 1
        Me.HeaderLabel.Visible = False
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(383, 603)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "chkVerschieben"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 14
        '
        'frmSchulungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(748, 651)
        Me.Controls.Add(Me.txtSkd)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.DetailPanel)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.InfoButton)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.DragTargetButton)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label39)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmSchulungen", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmSchulungen
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(764, 2115)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(764, 690)
        Me.Name = "frmSchulungen"
        Me.ShowInTaskbar = False
        Me.Text = "Schulungsliste"
        CType(Me.SessionGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemContextMenu.ResumeLayout(False)
        CType(Me.dgTermine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpellChecker1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTrainer.ResumeLayout(False)
        Me.gbTermine.ResumeLayout(False)
        Me.gbTermine.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tbBasis.ResumeLayout(False)
        Me.tbBasis.PerformLayout()
        Me.tbTermine.ResumeLayout(False)
        Me.tbTermine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
