Partial Class frmTermine
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTermine))
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.UnlimitedPicture = New System.Windows.Forms.PictureBox()
        Me.StartDate = New lorreVel.jvDatum()
        Me.EndDate = New lorreVel.jvDatum()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.ButtonLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.FilterButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.EntriesGrid = New System.Windows.Forms.DataGridView()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me._components)
        Me.RangeGroup = New System.Windows.Forms.GroupBox()
        Me.DayRadio = New System.Windows.Forms.RadioButton()
        Me.WeekRadio = New System.Windows.Forms.RadioButton()
        Me.SortGroup = New System.Windows.Forms.GroupBox()
        Me.DocumentationCheckBox = New System.Windows.Forms.CheckBox()
        Me.Classic20CheckBox = New System.Windows.Forms.CheckBox()
        Me.InstructionCheckBox = New System.Windows.Forms.CheckBox()
        Me.AptitudeCheckBox = New System.Windows.Forms.CheckBox()
        Me.WorkMedicalCheckBox = New System.Windows.Forms.CheckBox()
        Me.UnverifiedProofCheckBox = New System.Windows.Forms.CheckBox()
        Me.PsaCheckBox = New System.Windows.Forms.CheckBox()
        Me.ReminderCheck = New System.Windows.Forms.CheckBox()
        Me.AllDayCheck = New System.Windows.Forms.CheckBox()
        Me.RepeatCheck = New System.Windows.Forms.CheckBox()
        Me.ClassicCheckBox = New System.Windows.Forms.CheckBox()
        Me.PrivateCheck = New System.Windows.Forms.CheckBox()
        Me.DoneCheck = New System.Windows.Forms.CheckBox()
        Me.UrgentCheck = New System.Windows.Forms.CheckBox()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.ArchivedCheck = New System.Windows.Forms.CheckBox()
        Me.F1Picture = New System.Windows.Forms.PictureBox()
        Me.CatChangeButton = New System.Windows.Forms.Button()
        Me.CatAllButton = New System.Windows.Forms.Button()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ActionPanel = New System.Windows.Forms.Panel()
        Me.BottomFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.NoLabLabel = New System.Windows.Forms.Label()
        Me.TopFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.DetailPanel = New System.Windows.Forms.Panel()
        Me.StatusPanel = New System.Windows.Forms.Panel()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.CamPicture = New System.Windows.Forms.PictureBox()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.UnlimitedPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonLayout.SuspendLayout()
        CType(Me.EntriesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RangeGroup.SuspendLayout()
        Me.SortGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        CType(Me.F1Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainLayout.SuspendLayout()
        Me.BottomFlow.SuspendLayout()
        Me.TopFlow.SuspendLayout()
        Me.DetailPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        CType(Me.CamPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.FlatAppearance.BorderSize = 0
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveButton.Location = New System.Drawing.Point(6, 111)
        Me.SaveButton.Margin = New System.Windows.Forms.Padding(6, 16, 0, 0)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(175, 34)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.Text = "Punkt anfügen"
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTipHelp.SetToolTip(Me.SaveButton, "Dem Termin ein individuelles Protokoll anfügen")
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.UnlimitedPicture)
        Me.OptionsGroup.Controls.Add(Me.StartDate)
        Me.OptionsGroup.Controls.Add(Me.EndDate)
        Me.OptionsGroup.Controls.Add(Me.TitleLabel)
        Me.OptionsGroup.Controls.Add(Me.NewButton)
        Me.OptionsGroup.Controls.Add(Me.ButtonLayout)
        Me.OptionsGroup.Controls.Add(Me.EditButton)
        Me.OptionsGroup.Controls.Add(Me.DateLabel)
        Me.OptionsGroup.Location = New System.Drawing.Point(3, 197)
        Me.OptionsGroup.Margin = New System.Windows.Forms.Padding(7, 0, 0, 6)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Padding = New System.Windows.Forms.Padding(6, 0, 6, 5)
        Me.OptionsGroup.Size = New System.Drawing.Size(868, 86)
        Me.OptionsGroup.TabIndex = 5
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Zeit & Ort"
        Me.ToolTipHelp.SetToolTip(Me.OptionsGroup, resources.GetString("dkt.ToolTip"))
        '
        'UnlimitedPicture
        '
        Me.UnlimitedPicture.BackColor = System.Drawing.Color.Transparent
        Me.UnlimitedPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UnlimitedPicture.Image = My.Resources.Resources.vzi
        Me.UnlimitedPicture.Location = New System.Drawing.Point(86, 49)
        Me.UnlimitedPicture.Name = "UnlimitedPicture"
        Me.UnlimitedPicture.Size = New System.Drawing.Size(112, 24)
        Me.UnlimitedPicture.TabIndex = 96
        Me.UnlimitedPicture.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.UnlimitedPicture, "Eintrag löschen")
        Me.UnlimitedPicture.Visible = False
        '
        'StartDate
        '
        Me.StartDate.AnderesDatum = Nothing
        Me.StartDate.AutoSize = True
        Me.StartDate.BackColor = System.Drawing.Color.Transparent
        Me.StartDate.Davor = False
        Me.StartDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDate.IstAufgeklappt = False
        Me.StartDate.jvFormat = Nothing
        Me.StartDate.Location = New System.Drawing.Point(86, 21)
        Me.StartDate.Margin = New System.Windows.Forms.Padding(0)
        Me.StartDate.Name = "StartDate"
        Me.StartDate.Size = New System.Drawing.Size(112, 25)
        Me.StartDate.TabIndex = 1
        '
        'EndDate
        '
        Me.EndDate.AnderesDatum = Nothing
        Me.EndDate.AutoSize = True
        Me.EndDate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.EndDate.BackColor = System.Drawing.Color.Transparent
        Me.EndDate.BackgroundImage = CType(resources.GetObject("dko.BackgroundImage"), System.Drawing.Image)
        Me.EndDate.Davor = False
        Me.EndDate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDate.IstAufgeklappt = False
        Me.EndDate.jvFormat = Nothing
        Me.EndDate.Location = New System.Drawing.Point(86, 50)
        Me.EndDate.Margin = New System.Windows.Forms.Padding(0)
        Me.EndDate.Name = "EndDate"
        Me.EndDate.Size = New System.Drawing.Size(110, 21)
        Me.EndDate.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(15, 25)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(67, 15)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Besprochen"
        Me.ToolTipHelp.SetToolTip(Me.TitleLabel, "Datum der Besprechung")
        '
        'NewButton
        '
        Me.NewButton.BackColor = System.Drawing.SystemColors.Control
        Me.NewButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.NewButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.NewButton.ForeColor = System.Drawing.Color.Red
        Me.NewButton.Location = New System.Drawing.Point(227, 20)
        Me.NewButton.Margin = New System.Windows.Forms.Padding(0, 17, 3, 3)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(29, 52)
        Me.NewButton.TabIndex = 5
        Me.NewButton.Text = "-"
        Me.NewButton.UseVisualStyleBackColor = False
        '
        'ButtonLayout
        '
        Me.ButtonLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLayout.ColumnCount = 6
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ButtonLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ButtonLayout.Controls.Add(Me.ExportButton, 0, 0)
        Me.ButtonLayout.Controls.Add(Me.PrintButton, 5, 0)
        Me.ButtonLayout.Controls.Add(Me.FilterButton, 4, 0)
        Me.ButtonLayout.Controls.Add(Me.RefreshButton, 3, 0)
        Me.ButtonLayout.Controls.Add(Me.CloseButton, 2, 0)
        Me.ButtonLayout.Controls.Add(Me.HelpButton, 1, 0)
        Me.ButtonLayout.Location = New System.Drawing.Point(262, 13)
        Me.ButtonLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonLayout.Name = "ButtonLayout"
        Me.ButtonLayout.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.ButtonLayout.RowCount = 1
        Me.ButtonLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.ButtonLayout.Size = New System.Drawing.Size(598, 66)
        Me.ButtonLayout.TabIndex = 0
        '
        'ExportButton
        '
        Me.ExportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ExportButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExportButton.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.ExportButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ExportButton.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ExportButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ExportButton.Location = New System.Drawing.Point(0, 0)
        Me.ExportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(99, 66)
        Me.ExportButton.TabIndex = 0
        Me.ExportButton.Text = "Kontaktperson"
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipHelp.SetToolTip(Me.ExportButton, "Optionale Angabe des eigenen Ansprechpartners in der Besprechung")
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintButton.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.PrintButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.PrintButton.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.PrintButton.Location = New System.Drawing.Point(495, 0)
        Me.PrintButton.Margin = New System.Windows.Forms.Padding(0)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(102, 66)
        Me.PrintButton.TabIndex = 5
        Me.PrintButton.Text = "Bemerkungen"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipHelp.SetToolTip(Me.PrintButton, "Bemerkung zum Termin")
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'FilterButton
        '
        Me.FilterButton.BackColor = System.Drawing.SystemColors.Control
        Me.FilterButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterButton.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.FilterButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.FilterButton.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.FilterButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.FilterButton.Location = New System.Drawing.Point(396, 0)
        Me.FilterButton.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterButton.Name = "FilterButton"
        Me.FilterButton.Size = New System.Drawing.Size(99, 66)
        Me.FilterButton.TabIndex = 4
        Me.FilterButton.Text = "Ort - Raum"
        Me.FilterButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipHelp.SetToolTip(Me.FilterButton, "Ort der Besprechung")
        Me.FilterButton.UseVisualStyleBackColor = True
        '
        'RefreshButton
        '
        Me.RefreshButton.BackColor = System.Drawing.SystemColors.Control
        Me.RefreshButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.RefreshButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RefreshButton.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.RefreshButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.RefreshButton.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.RefreshButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.RefreshButton.Location = New System.Drawing.Point(297, 0)
        Me.RefreshButton.Margin = New System.Windows.Forms.Padding(0)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(99, 66)
        Me.RefreshButton.TabIndex = 3
        Me.RefreshButton.Text = "Startzeit"
        Me.RefreshButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipHelp.SetToolTip(Me.RefreshButton, "Zeitpunkt des Beginns der Besprechung")
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CloseButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CloseButton.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.CloseButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.CloseButton.Location = New System.Drawing.Point(198, 0)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(99, 66)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Bearbeiter"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipHelp.SetToolTip(Me.CloseButton, "Optionale Angabe des eigenen ausführenden Mitarbeiters")
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.HelpButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpButton.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.HelpButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HelpButton.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.HelpButton.Location = New System.Drawing.Point(99, 0)
        Me.HelpButton.Margin = New System.Windows.Forms.Padding(0)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(99, 66)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Text = "Firma | Verein | Behörde"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTipHelp.SetToolTip(Me.HelpButton, "Optionale Angabe des fremden Teilnehmers in der Besprechung")
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.BackColor = System.Drawing.SystemColors.Control
        Me.EditButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.EditButton.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.EditButton.ForeColor = System.Drawing.Color.Red
        Me.EditButton.Location = New System.Drawing.Point(199, 20)
        Me.EditButton.Margin = New System.Windows.Forms.Padding(1, 17, 0, 3)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(29, 52)
        Me.EditButton.TabIndex = 4
        Me.EditButton.Text = "+"
        Me.EditButton.UseVisualStyleBackColor = False
        '
        'DateLabel
        '
        Me.DateLabel.AutoSize = True
        Me.DateLabel.Location = New System.Drawing.Point(15, 54)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(64, 15)
        Me.DateLabel.TabIndex = 2
        Me.DateLabel.Text = "monatlich"
        Me.ToolTipHelp.SetToolTip(Me.DateLabel, "Der Termin wurde abgesagt")
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.CancelButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.Location = New System.Drawing.Point(6, 148)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(6, 3, 0, 0)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(175, 40)
        Me.CancelButton.TabIndex = 3
        Me.CancelButton.Text = "Anzeige löschen"
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTipHelp.SetToolTip(Me.CancelButton, "Diesen bereits durchgeführten Termin aus dem Chart entfernen")
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.BackColor = System.Drawing.SystemColors.Control
        Me.DeleteButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DeleteButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DeleteButton.Location = New System.Drawing.Point(6, 67)
        Me.DeleteButton.Margin = New System.Windows.Forms.Padding(6, 3, 0, 0)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(175, 34)
        Me.DeleteButton.TabIndex = 0
        Me.DeleteButton.Text = "OK"
        Me.DeleteButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DeleteButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTipHelp.SetToolTip(Me.DeleteButton, "Ohne Speichern weiter arbeiten")
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'EntriesGrid
        '
        Me.EntriesGrid.AllowUserToAddRows = False
        Me.EntriesGrid.AllowUserToDeleteRows = False
        Me.EntriesGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.EntriesGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.EntriesGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EntriesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EntriesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntriesGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.EntriesGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.EntriesGrid.Location = New System.Drawing.Point(9, 5)
        Me.EntriesGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.EntriesGrid.Name = "EntriesGrid"
        Me.EntriesGrid.ReadOnly = True
        Me.EntriesGrid.RowHeadersVisible = False
        Me.EntriesGrid.RowHeadersWidth = 5
        Me.EntriesGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.EntriesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.EntriesGrid.ShowEditingIcon = False
        Me.EntriesGrid.Size = New System.Drawing.Size(863, 337)
        Me.EntriesGrid.TabIndex = 0
        '
        'RangeGroup
        '
        Me.RangeGroup.Controls.Add(Me.DayRadio)
        Me.RangeGroup.Controls.Add(Me.WeekRadio)
        Me.RangeGroup.Location = New System.Drawing.Point(701, 77)
        Me.RangeGroup.Name = "RangeGroup"
        Me.RangeGroup.Size = New System.Drawing.Size(170, 69)
        Me.RangeGroup.TabIndex = 3
        Me.RangeGroup.TabStop = False
        Me.RangeGroup.Text = "Wiederholung"
        Me.ToolTipHelp.SetToolTip(Me.RangeGroup, "Der Termin wird sich wiederholen")
        '
        'DayRadio
        '
        Me.DayRadio.AutoSize = True
        Me.DayRadio.Location = New System.Drawing.Point(15, 42)
        Me.DayRadio.Name = "DayRadio"
        Me.DayRadio.Size = New System.Drawing.Size(82, 19)
        Me.DayRadio.TabIndex = 1
        Me.DayRadio.TabStop = True
        Me.DayRadio.Text = "monatlich"
        Me.ToolTipHelp.SetToolTip(Me.DayRadio, "Die Wiederholung des Termins geschieht monatlich")
        Me.DayRadio.UseVisualStyleBackColor = True
        '
        'WeekRadio
        '
        Me.WeekRadio.AutoSize = True
        Me.WeekRadio.Location = New System.Drawing.Point(15, 20)
        Me.WeekRadio.Name = "WeekRadio"
        Me.WeekRadio.Size = New System.Drawing.Size(105, 19)
        Me.WeekRadio.TabIndex = 0
        Me.WeekRadio.TabStop = True
        Me.WeekRadio.Text = "vierteljährig"
        Me.ToolTipHelp.SetToolTip(Me.WeekRadio, "Die Wiederholung des Termins geschieht alle 3 Monate")
        Me.WeekRadio.UseVisualStyleBackColor = True
        '
        'SortGroup
        '
        Me.SortGroup.Controls.Add(Me.DocumentationCheckBox)
        Me.SortGroup.Controls.Add(Me.Classic20CheckBox)
        Me.SortGroup.Controls.Add(Me.InstructionCheckBox)
        Me.SortGroup.Controls.Add(Me.AptitudeCheckBox)
        Me.SortGroup.Controls.Add(Me.WorkMedicalCheckBox)
        Me.SortGroup.Controls.Add(Me.UnverifiedProofCheckBox)
        Me.SortGroup.Controls.Add(Me.PsaCheckBox)
        Me.SortGroup.Controls.Add(Me.ReminderCheck)
        Me.SortGroup.Controls.Add(Me.AllDayCheck)
        Me.SortGroup.Controls.Add(Me.RepeatCheck)
        Me.SortGroup.Controls.Add(Me.ClassicCheckBox)
        Me.SortGroup.Controls.Add(Me.PrivateCheck)
        Me.SortGroup.Controls.Add(Me.DoneCheck)
        Me.SortGroup.Controls.Add(Me.UrgentCheck)
        Me.SortGroup.Location = New System.Drawing.Point(3, 77)
        Me.SortGroup.Name = "SortGroup"
        Me.SortGroup.Size = New System.Drawing.Size(691, 118)
        Me.SortGroup.TabIndex = 2
        Me.SortGroup.TabStop = False
        Me.SortGroup.Text = "Teilnehmer [mehrfach oder keine Auswahl möglich]"
        Me.ToolTipHelp.SetToolTip(Me.SortGroup, "Teilnehmerkreis")
        '
        'DocumentationCheckBox
        '
        Me.DocumentationCheckBox.AutoSize = True
        Me.DocumentationCheckBox.Location = New System.Drawing.Point(351, 65)
        Me.DocumentationCheckBox.Name = "DocumentationCheckBox"
        Me.DocumentationCheckBox.Size = New System.Drawing.Size(150, 19)
        Me.DocumentationCheckBox.TabIndex = 13
        Me.DocumentationCheckBox.Text = "Jahres-Gespräch AE"
        Me.DocumentationCheckBox.UseVisualStyleBackColor = True
        '
        'Classic20CheckBox
        '
        Me.Classic20CheckBox.AutoSize = True
        Me.Classic20CheckBox.Location = New System.Drawing.Point(188, 65)
        Me.Classic20CheckBox.Name = "Classic20CheckBox"
        Me.Classic20CheckBox.Size = New System.Drawing.Size(151, 19)
        Me.Classic20CheckBox.TabIndex = 12
        Me.Classic20CheckBox.Text = "Akquise | Besuchsinf."
        Me.ToolTipHelp.SetToolTip(Me.Classic20CheckBox, "Akquisetätigkeit")
        Me.Classic20CheckBox.UseVisualStyleBackColor = True
        '
        'InstructionCheckBox
        '
        Me.InstructionCheckBox.AutoSize = True
        Me.InstructionCheckBox.Location = New System.Drawing.Point(19, 65)
        Me.InstructionCheckBox.Name = "InstructionCheckBox"
        Me.InstructionCheckBox.Size = New System.Drawing.Size(117, 19)
        Me.InstructionCheckBox.TabIndex = 2
        Me.InstructionCheckBox.Text = "Verkaufsförderung"
        Me.ToolTipHelp.SetToolTip(Me.InstructionCheckBox, "Verkaufsförderungstätigkeit")
        Me.InstructionCheckBox.UseVisualStyleBackColor = True
        '
        'AptitudeCheckBox
        '
        Me.AptitudeCheckBox.AutoSize = True
        Me.AptitudeCheckBox.Location = New System.Drawing.Point(514, 44)
        Me.AptitudeCheckBox.Name = "AptitudeCheckBox"
        Me.AptitudeCheckBox.Size = New System.Drawing.Size(155, 19)
        Me.AptitudeCheckBox.TabIndex = 11
        Me.AptitudeCheckBox.Text = "Besonderer Vorgang"
        Me.ToolTipHelp.SetToolTip(Me.AptitudeCheckBox, "Vorgang, der besonderer Beachtung bedarf")
        Me.AptitudeCheckBox.UseVisualStyleBackColor = True
        '
        'WorkMedicalCheckBox
        '
        Me.WorkMedicalCheckBox.AutoSize = True
        Me.WorkMedicalCheckBox.Location = New System.Drawing.Point(514, 22)
        Me.WorkMedicalCheckBox.Name = "WorkMedicalCheckBox"
        Me.WorkMedicalCheckBox.Size = New System.Drawing.Size(131, 19)
        Me.WorkMedicalCheckBox.TabIndex = 10
        Me.WorkMedicalCheckBox.Text = "Unfallbegehung VU"
        Me.ToolTipHelp.SetToolTip(Me.WorkMedicalCheckBox, "Unfallbegehung durch VU")
        Me.WorkMedicalCheckBox.UseVisualStyleBackColor = True
        '
        'UnverifiedProofCheckBox
        '
        Me.UnverifiedProofCheckBox.AutoSize = True
        Me.UnverifiedProofCheckBox.Location = New System.Drawing.Point(19, 87)
        Me.UnverifiedProofCheckBox.Name = "UnverifiedProofCheckBox"
        Me.UnverifiedProofCheckBox.Size = New System.Drawing.Size(139, 19)
        Me.UnverifiedProofCheckBox.TabIndex = 3
        Me.UnverifiedProofCheckBox.Text = "Innendienstaktivität"
        Me.ToolTipHelp.SetToolTip(Me.UnverifiedProofCheckBox, "Tätigkeit im Innendienst")
        Me.UnverifiedProofCheckBox.UseVisualStyleBackColor = True
        '
        'PsaCheckBox
        '
        Me.PsaCheckBox.AutoSize = True
        Me.PsaCheckBox.Location = New System.Drawing.Point(351, 44)
        Me.PsaCheckBox.Name = "PsaCheckBox"
        Me.PsaCheckBox.Size = New System.Drawing.Size(63, 19)
        Me.PsaCheckBox.TabIndex = 9
        Me.PsaCheckBox.Text = "Hochmut"
        Me.ToolTipHelp.SetToolTip(Me.PsaCheckBox, "Akquise in übermütigen Anwandlungen")
        Me.PsaCheckBox.UseVisualStyleBackColor = True
        '
        'ReminderCheck
        '
        Me.ReminderCheck.AutoSize = True
        Me.ReminderCheck.Location = New System.Drawing.Point(188, 44)
        Me.ReminderCheck.Name = "ReminderCheck"
        Me.ReminderCheck.Size = New System.Drawing.Size(68, 19)
        Me.ReminderCheck.TabIndex = 5
        Me.ReminderCheck.Text = "Akquise"
        Me.ToolTipHelp.SetToolTip(Me.ReminderCheck, "Neukundenfang um jeden Preis")
        Me.ReminderCheck.UseVisualStyleBackColor = True
        '
        'AllDayCheck
        '
        Me.AllDayCheck.AutoSize = True
        Me.AllDayCheck.Location = New System.Drawing.Point(367, 106)
        Me.AllDayCheck.Name = "AllDayCheck"
        Me.AllDayCheck.Size = New System.Drawing.Size(145, 19)
        Me.AllDayCheck.TabIndex = 7
        Me.AllDayCheck.Text = "QM Begehung Bereich"
        Me.ToolTipHelp.SetToolTip(Me.AllDayCheck, "Qualitätsmanagementbegehung Gefährdungsbeurteilung - baust.Arbeitsmittel")
        Me.AllDayCheck.UseVisualStyleBackColor = True
        Me.AllDayCheck.Visible = False
        '
        'RepeatCheck
        '
        Me.RepeatCheck.AutoSize = True
        Me.RepeatCheck.Location = New System.Drawing.Point(19, 44)
        Me.RepeatCheck.Name = "RepeatCheck"
        Me.RepeatCheck.Size = New System.Drawing.Size(108, 19)
        Me.RepeatCheck.TabIndex = 1
        Me.RepeatCheck.Text = "Mitarbeitergespr."
        Me.ToolTipHelp.SetToolTip(Me.RepeatCheck, "Gespräch unter Kollegen")
        Me.RepeatCheck.UseVisualStyleBackColor = True
        '
        'ClassicCheckBox
        '
        Me.ClassicCheckBox.AutoSize = True
        Me.ClassicCheckBox.Location = New System.Drawing.Point(227, 106)
        Me.ClassicCheckBox.Name = "ClassicCheckBox"
        Me.ClassicCheckBox.Size = New System.Drawing.Size(131, 19)
        Me.ClassicCheckBox.TabIndex = 6
        Me.ClassicCheckBox.Text = "QM Begehung Firma"
        Me.ToolTipHelp.SetToolTip(Me.ClassicCheckBox, "Akquisetätigkeit")
        Me.ClassicCheckBox.UseVisualStyleBackColor = True
        Me.ClassicCheckBox.Visible = False
        '
        'PrivateCheck
        '
        Me.PrivateCheck.AutoSize = True
        Me.PrivateCheck.Location = New System.Drawing.Point(188, 22)
        Me.PrivateCheck.Name = "PrivateCheck"
        Me.PrivateCheck.Size = New System.Drawing.Size(85, 19)
        Me.PrivateCheck.TabIndex = 4
        Me.PrivateCheck.Text = "Beratung"
        Me.ToolTipHelp.SetToolTip(Me.PrivateCheck, "Beratung eines Kunden")
        Me.PrivateCheck.UseVisualStyleBackColor = True
        '
        'DoneCheck
        '
        Me.DoneCheck.AutoSize = True
        Me.DoneCheck.Location = New System.Drawing.Point(19, 22)
        Me.DoneCheck.Name = "DoneCheck"
        Me.DoneCheck.Size = New System.Drawing.Size(92, 19)
        Me.DoneCheck.TabIndex = 0
        Me.DoneCheck.Text = "Chefgespräch"
        Me.ToolTipHelp.SetToolTip(Me.DoneCheck, "Innendienstmitarbeitergespräch")
        Me.DoneCheck.UseVisualStyleBackColor = True
        '
        'UrgentCheck
        '
        Me.UrgentCheck.AutoSize = True
        Me.UrgentCheck.Location = New System.Drawing.Point(351, 22)
        Me.UrgentCheck.Name = "UrgentCheck"
        Me.UrgentCheck.Size = New System.Drawing.Size(94, 19)
        Me.UrgentCheck.TabIndex = 8
        Me.UrgentCheck.Text = "Fortbildung"
        Me.ToolTipHelp.SetToolTip(Me.UrgentCheck, "Fortbildender Vortrag | Übung etc...")
        Me.UrgentCheck.UseVisualStyleBackColor = True
        '
        'FilterGroup
        '
        Me.FilterGroup.Controls.Add(Me.ArchivedCheck)
        Me.FilterGroup.Location = New System.Drawing.Point(701, 152)
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.Size = New System.Drawing.Size(170, 43)
        Me.FilterGroup.TabIndex = 4
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = "Personal"
        Me.ToolTipHelp.SetToolTip(Me.FilterGroup, "Besprochen von Platzhalter Personal")
        '
        'ArchivedCheck
        '
        Me.ArchivedCheck.AutoSize = True
        Me.ArchivedCheck.Enabled = False
        Me.ArchivedCheck.Location = New System.Drawing.Point(13, 18)
        Me.ArchivedCheck.Name = "ArchivedCheck"
        Me.ArchivedCheck.Size = New System.Drawing.Size(128, 19)
        Me.ArchivedCheck.TabIndex = 0
        Me.ArchivedCheck.Text = "kaufmännisches PL"
        Me.ArchivedCheck.UseVisualStyleBackColor = True
        '
        'F1Picture
        '
        Me.F1Picture.BackColor = System.Drawing.Color.Transparent
        Me.F1Picture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F1Picture.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.F1Picture.Location = New System.Drawing.Point(826, 11)
        Me.F1Picture.Name = "F1Picture"
        Me.F1Picture.Size = New System.Drawing.Size(33, 24)
        Me.F1Picture.TabIndex = 62
        Me.F1Picture.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.F1Picture, "Eintrag löschen")
        '
        'CatChangeButton
        '
        Me.CatChangeButton.BackColor = System.Drawing.SystemColors.Control
        Me.CatChangeButton.FlatAppearance.BorderSize = 0
        Me.CatChangeButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CatChangeButton.Location = New System.Drawing.Point(6, 61)
        Me.CatChangeButton.Margin = New System.Windows.Forms.Padding(6, 3, 0, 0)
        Me.CatChangeButton.Name = "CatChangeButton"
        Me.CatChangeButton.Size = New System.Drawing.Size(175, 34)
        Me.CatChangeButton.TabIndex = 1
        Me.CatChangeButton.Text = "Anzeige ändern"
        Me.CatChangeButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CatChangeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTipHelp.SetToolTip(Me.CatChangeButton, "Zeitpunkt des Termins verschieben")
        Me.CatChangeButton.UseVisualStyleBackColor = True
        '
        'CatAllButton
        '
        Me.CatAllButton.BackColor = System.Drawing.SystemColors.Control
        Me.CatAllButton.FlatAppearance.BorderSize = 0
        Me.CatAllButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CatAllButton.Location = New System.Drawing.Point(6, 24)
        Me.CatAllButton.Margin = New System.Windows.Forms.Padding(6, 3, 0, 0)
        Me.CatAllButton.Name = "CatAllButton"
        Me.CatAllButton.Size = New System.Drawing.Size(175, 34)
        Me.CatAllButton.TabIndex = 0
        Me.CatAllButton.Text = "Vorschau der Agenda"
        Me.CatAllButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CatAllButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ToolTipHelp.SetToolTip(Me.CatAllButton, "Basis Ihre Eingaben auf eine Agenda-Vorschau")
        Me.CatAllButton.UseVisualStyleBackColor = True
        '
        'MainLayout
        '
        Me.MainLayout.BackColor = System.Drawing.Color.Transparent
        Me.MainLayout.ColumnCount = 2
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 181.0!))
        Me.MainLayout.Controls.Add(Me.ActionPanel, 1, 0)
        Me.MainLayout.Controls.Add(Me.BottomFlow, 1, 1)
        Me.MainLayout.Controls.Add(Me.TopFlow, 1, 3)
        Me.MainLayout.Controls.Add(Me.DetailPanel, 0, 2)
        Me.MainLayout.Controls.Add(Me.StatusPanel, 0, 0)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(0, 0)
        Me.MainLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.MainLayout.MaximumSize = New System.Drawing.Size(1073, 0)
        Me.MainLayout.MinimumSize = New System.Drawing.Size(1073, 0)
        Me.MainLayout.Name = "MainLayout"
        Me.MainLayout.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.MainLayout.RowCount = 3
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 194.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 67.5841!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 32.4159!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.MainLayout.Size = New System.Drawing.Size(1073, 656)
        Me.MainLayout.TabIndex = 0
        '
        'ActionPanel
        '
        Me.ActionPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ActionPanel.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.ActionPanel.Location = New System.Drawing.Point(890, 6)
        Me.ActionPanel.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ActionPanel.Name = "ActionPanel"
        Me.ActionPanel.Size = New System.Drawing.Size(176, 60)
        Me.ActionPanel.TabIndex = 1
        '
        'BottomFlow
        '
        Me.BottomFlow.Controls.Add(Me.ThirdLabel)
        Me.BottomFlow.Controls.Add(Me.CatAllButton)
        Me.BottomFlow.Controls.Add(Me.CatChangeButton)
        Me.BottomFlow.Controls.Add(Me.SaveButton)
        Me.BottomFlow.Controls.Add(Me.CancelButton)
        Me.BottomFlow.Controls.Add(Me.NoLabLabel)
        Me.BottomFlow.Dock = System.Windows.Forms.DockStyle.Top
        Me.BottomFlow.Location = New System.Drawing.Point(885, 105)
        Me.BottomFlow.Margin = New System.Windows.Forms.Padding(0)
        Me.BottomFlow.Name = "BottomFlow"
        Me.BottomFlow.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.MainLayout.SetRowSpan(Me.BottomFlow, 2)
        Me.BottomFlow.Size = New System.Drawing.Size(181, 418)
        Me.BottomFlow.TabIndex = 1
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ThirdLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdLabel.Location = New System.Drawing.Point(3, 3)
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Padding = New System.Windows.Forms.Padding(3)
        Me.ThirdLabel.Size = New System.Drawing.Size(127, 18)
        Me.ThirdLabel.TabIndex = 93
        Me.ThirdLabel.Text = "Aktivitätenfelder"
        '
        'NoLabLabel
        '
        Me.BottomFlow.SetFlowBreak(Me.NoLabLabel, True)
        Me.NoLabLabel.Location = New System.Drawing.Point(9, 197)
        Me.NoLabLabel.Margin = New System.Windows.Forms.Padding(9, 9, 9, 0)
        Me.NoLabLabel.Name = "NoLabLabel"
        Me.NoLabLabel.Size = New System.Drawing.Size(159, 212)
        Me.NoLabLabel.TabIndex = 2
        Me.NoLabLabel.Text = "ThirdLabel"
        '
        'TopFlow
        '
        Me.TopFlow.Controls.Add(Me.DeleteButton)
        Me.TopFlow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TopFlow.FlowDirection = System.Windows.Forms.FlowDirection.BottomUp
        Me.TopFlow.Location = New System.Drawing.Point(885, 544)
        Me.TopFlow.Margin = New System.Windows.Forms.Padding(0)
        Me.TopFlow.Name = "TopFlow"
        Me.TopFlow.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.TopFlow.Size = New System.Drawing.Size(181, 106)
        Me.TopFlow.TabIndex = 2
        '
        'DetailPanel
        '
        Me.DetailPanel.AutoSize = True
        Me.DetailPanel.Controls.Add(Me.EntriesGrid)
        Me.DetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailPanel.Location = New System.Drawing.Point(7, 299)
        Me.DetailPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.DetailPanel.Name = "DetailPanel"
        Me.DetailPanel.Padding = New System.Windows.Forms.Padding(9, 5, 6, 9)
        Me.MainLayout.SetRowSpan(Me.DetailPanel, 2)
        Me.DetailPanel.Size = New System.Drawing.Size(878, 351)
        Me.DetailPanel.TabIndex = 12
        '
        'StatusPanel
        '
        Me.StatusPanel.Controls.Add(Me.FourthLabel)
        Me.StatusPanel.Controls.Add(Me.CamPicture)
        Me.StatusPanel.Controls.Add(Me.F1Picture)
        Me.StatusPanel.Controls.Add(Me.FilterGroup)
        Me.StatusPanel.Controls.Add(Me.TimeLabel)
        Me.StatusPanel.Controls.Add(Me.OptionsGroup)
        Me.StatusPanel.Controls.Add(Me.NoteLabel)
        Me.StatusPanel.Controls.Add(Me.SearchButton)
        Me.StatusPanel.Controls.Add(Me.SortGroup)
        Me.StatusPanel.Controls.Add(Me.RangeGroup)
        Me.StatusPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusPanel.Location = New System.Drawing.Point(10, 9)
        Me.StatusPanel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.StatusPanel.Name = "StatusPanel"
        Me.MainLayout.SetRowSpan(Me.StatusPanel, 2)
        Me.StatusPanel.Size = New System.Drawing.Size(875, 287)
        Me.StatusPanel.TabIndex = 0
        '
        'FourthLabel
        '
        Me.FourthLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.BackColor = System.Drawing.Color.Transparent
        Me.FourthLabel.Location = New System.Drawing.Point(271, 42)
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Size = New System.Drawing.Size(477, 15)
        Me.FourthLabel.TabIndex = 95
        Me.FourthLabel.Text = "Am Erfolg Chart in Abstimmung - Personal Konstellation - Besprechung in Teamberei" &
    "chen vereinbart"
        '
        'CamPicture
        '
        Me.CamPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CamPicture.BackColor = System.Drawing.Color.Transparent
        Me.CamPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CamPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CamPicture.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.CamPicture.Location = New System.Drawing.Point(786, 11)
        Me.CamPicture.Name = "CamPicture"
        Me.CamPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CamPicture.Size = New System.Drawing.Size(33, 24)
        Me.CamPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CamPicture.TabIndex = 92
        Me.CamPicture.TabStop = False
        Me.CamPicture.Visible = False
        '
        'TimeLabel
        '
        Me.TimeLabel.AutoSize = True
        Me.TimeLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TimeLabel.Location = New System.Drawing.Point(5, 11)
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.Size = New System.Drawing.Size(70, 19)
        Me.TimeLabel.TabIndex = 0
        Me.TimeLabel.Text = "Agenda"
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(8, 40)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Padding = New System.Windows.Forms.Padding(3)
        Me.NoteLabel.Size = New System.Drawing.Size(204, 21)
        Me.NoteLabel.TabIndex = 1
        Me.NoteLabel.Text = "Protokoll - Aufzeichnung"
        '
        'SearchButton
        '
        Me.SearchButton.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.SearchButton.Location = New System.Drawing.Point(663, 13)
        Me.SearchButton.Margin = New System.Windows.Forms.Padding(6, 3, 0, 0)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Size = New System.Drawing.Size(21, 20)
        Me.SearchButton.TabIndex = 6
        Me.SearchButton.Text = "W"
        Me.SearchButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SearchButton.UseVisualStyleBackColor = True
        Me.SearchButton.Visible = False
        '
        'frmTermine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        MyBase.CancelButton = Me.DeleteButton
        Me.ClientSize = New System.Drawing.Size(1073, 656)
        Me.Controls.Add(Me.MainLayout)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmTermine", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmTermine
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1089, 960)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1089, 533)
        Me.Name = "frmTermine"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.Text = "Termine Zeiterfassung Tätigkeiten"
        Me.ToolTipHelp.SetToolTip(Me, "Zeiterfassung | Tätigkeitenbericht => Terminmanagement Unternehmen  - - - Chefseki" &
        "retärin Angabe Terminwunsch für Personal zur Erstellung eines Zeitplanes oder Mö" &
        "tabilient | Privatbereich eintragen")
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        CType(Me.UnlimitedPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonLayout.ResumeLayout(False)
        CType(Me.EntriesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RangeGroup.ResumeLayout(False)
        Me.RangeGroup.PerformLayout()
        Me.SortGroup.ResumeLayout(False)
        Me.SortGroup.PerformLayout()
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        CType(Me.F1Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainLayout.ResumeLayout(False)
        Me.MainLayout.PerformLayout()
        Me.BottomFlow.ResumeLayout(False)
        Me.TopFlow.ResumeLayout(False)
        Me.DetailPanel.ResumeLayout(False)
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        CType(Me.CamPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
