Partial Class frmSgpClsVisu
	Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.DisplayGroup = New System.Windows.Forms.GroupBox()
        Me.ModeRadioFirst = New System.Windows.Forms.RadioButton()
        Me.ModeRadioSecond = New System.Windows.Forms.RadioButton()
        Me.ModeRadioThird = New System.Windows.Forms.RadioButton()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.LevelTrackBar = New System.Windows.Forms.TrackBar()
        Me.LevelGroup = New System.Windows.Forms.GroupBox()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.PreviewGroup = New System.Windows.Forms.GroupBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.HintTips = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ExpandButton2 = New System.Windows.Forms.Button()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.ScrollablePanel = New System.Windows.Forms.Panel()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.KoordinationPanel = New System.Windows.Forms.Panel()
        Me.KoordinationLabel = New System.Windows.Forms.Label()
        Me.TimelineHeaderPanel2 = New System.Windows.Forms.Panel()
        Me.ScaleLabel2 = New System.Windows.Forms.Label()
        Me.MonthLabel2 = New System.Windows.Forms.Label()
        Me.YearLabel2 = New System.Windows.Forms.Label()
        Me.PlanPanel2 = New System.Windows.Forms.Panel()
        Me.DummyBarLabel2 = New System.Windows.Forms.Label()
        Me.HorizontalScrollBar2 = New System.Windows.Forms.HScrollBar()
        Me.MoveLabel2 = New System.Windows.Forms.Label()
        Me.CurrentPeriodLabel2 = New System.Windows.Forms.Label()
        Me.CaptionLabel2 = New System.Windows.Forms.Label()
        Me.KoordinationTopPanel = New System.Windows.Forms.Panel()
        Me.ViewGroupBox = New System.Windows.Forms.GroupBox()
        Me.HintLabel2 = New System.Windows.Forms.Label()
        Me.TrackGroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DocumentationButton2 = New System.Windows.Forms.Button()
        Me.OptionsGroup.SuspendLayout()
        Me.DisplayGroup.SuspendLayout()
        CType(Me.LevelTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewGroup.SuspendLayout()
        Me.GridContextMenu.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ScrollablePanel.SuspendLayout()
        Me.TimelineHeaderPanel2.SuspendLayout()
        Me.PlanPanel2.SuspendLayout()
        Me.KoordinationTopPanel.SuspendLayout()
        Me.ViewGroupBox.SuspendLayout()
        Me.TrackGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfirmButton.BackColor = System.Drawing.SystemColors.Control
        Me.ConfirmButton.ForeColor = System.Drawing.Color.Black
        Me.ConfirmButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ConfirmButton.Location = New System.Drawing.Point(940, 612)
        Me.ConfirmButton.Name = "btnabbrechen"
        Me.ConfirmButton.Size = New System.Drawing.Size(175, 29)
        Me.ConfirmButton.TabIndex = 24
        Me.ConfirmButton.Text = "A&bbrechen"
        Me.ConfirmButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Black
        Me.StatusLabel.Location = New System.Drawing.Point(6, 19)
        Me.StatusLabel.Name = "lblKopfName"
        Me.StatusLabel.Size = New System.Drawing.Size(336, 19)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = "Chefstruktur: "
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.White
        Me.OptionsGroup.Controls.Add(Me.TitleLabel2)
        Me.OptionsGroup.ForeColor = System.Drawing.Color.Black
        Me.OptionsGroup.Location = New System.Drawing.Point(9, 54)
        Me.OptionsGroup.Name = "grpScale"
        Me.OptionsGroup.Size = New System.Drawing.Size(245, 52)
        Me.OptionsGroup.TabIndex = 2
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Diagrammdesign"
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.ForeColor = System.Drawing.Color.Black
        Me.TitleLabel2.Location = New System.Drawing.Point(23, 24)
        Me.TitleLabel2.Name = "lblZ1"
        Me.TitleLabel2.Size = New System.Drawing.Size(141, 15)
        Me.TitleLabel2.TabIndex = 0
        Me.TitleLabel2.Text = "Farbkombination wählen"
        '
        'DisplayGroup
        '
        Me.DisplayGroup.BackColor = System.Drawing.Color.White
        Me.DisplayGroup.Controls.Add(Me.ModeRadioFirst)
        Me.DisplayGroup.Controls.Add(Me.ModeRadioSecond)
        Me.DisplayGroup.Controls.Add(Me.ModeRadioThird)
        Me.DisplayGroup.ForeColor = System.Drawing.Color.Black
        Me.DisplayGroup.Location = New System.Drawing.Point(306, 54)
        Me.DisplayGroup.Name = "grpFarbe"
        Me.DisplayGroup.Size = New System.Drawing.Size(245, 52)
        Me.DisplayGroup.TabIndex = 3
        Me.DisplayGroup.TabStop = False
        Me.DisplayGroup.Text = "Farbe"
        '
        'ModeRadioFirst
        '
        Me.ModeRadioFirst.AutoSize = True
        Me.ModeRadioFirst.ForeColor = System.Drawing.Color.Black
        Me.ModeRadioFirst.Location = New System.Drawing.Point(106, 21)
        Me.ModeRadioFirst.Name = "rbnFarbeFlaeche"
        Me.ModeRadioFirst.Size = New System.Drawing.Size(44, 19)
        Me.ModeRadioFirst.TabIndex = 1
        Me.ModeRadioFirst.Text = "Fl."
        Me.ModeRadioFirst.UseVisualStyleBackColor = True
        '
        'ModeRadioSecond
        '
        Me.ModeRadioSecond.AutoSize = True
        Me.ModeRadioSecond.ForeColor = System.Drawing.Color.Black
        Me.ModeRadioSecond.Location = New System.Drawing.Point(17, 21)
        Me.ModeRadioSecond.Name = "rbnFarbeText"
        Me.ModeRadioSecond.Size = New System.Drawing.Size(65, 19)
        Me.ModeRadioSecond.TabIndex = 0
        Me.ModeRadioSecond.Text = "Text"
        Me.ModeRadioSecond.UseVisualStyleBackColor = True
        '
        'ModeRadioThird
        '
        Me.ModeRadioThird.AutoSize = True
        Me.ModeRadioThird.ForeColor = System.Drawing.Color.Black
        Me.ModeRadioThird.Location = New System.Drawing.Point(176, 21)
        Me.ModeRadioThird.Name = "rbnFarbeRahmen"
        Me.ModeRadioThird.Size = New System.Drawing.Size(52, 19)
        Me.ModeRadioThird.TabIndex = 2
        Me.ModeRadioThird.Text = "Rh."
        Me.ModeRadioThird.UseVisualStyleBackColor = True
        '
        'ValueLabel
        '
        Me.ValueLabel.AutoSize = True
        Me.ValueLabel.BackColor = System.Drawing.Color.Transparent
        Me.ValueLabel.Font = New System.Drawing.Font("Arial Narrow", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueLabel.Location = New System.Drawing.Point(19, 20)
        Me.ValueLabel.Name = "lblZ2"
        Me.ValueLabel.Size = New System.Drawing.Size(20, 26)
        Me.ValueLabel.TabIndex = 4
        Me.ValueLabel.Text = "-"
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnitLabel.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitLabel.Location = New System.Drawing.Point(214, 24)
        Me.UnitLabel.Name = "lblZ4"
        Me.UnitLabel.Size = New System.Drawing.Size(19, 20)
        Me.UnitLabel.TabIndex = 6
        Me.UnitLabel.Text = "+"
        '
        'LevelTrackBar
        '
        Me.LevelTrackBar.AutoSize = False
        Me.LevelTrackBar.BackColor = System.Drawing.Color.White
        Me.LevelTrackBar.LargeChange = 1
        Me.LevelTrackBar.Location = New System.Drawing.Point(42, 15)
        Me.LevelTrackBar.Maximum = 4
        Me.LevelTrackBar.Minimum = -4
        Me.LevelTrackBar.Name = "trbStufen"
        Me.LevelTrackBar.Size = New System.Drawing.Size(167, 30)
        Me.LevelTrackBar.TabIndex = 5
        Me.LevelTrackBar.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'LevelGroup
        '
        Me.LevelGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelGroup.BackColor = System.Drawing.Color.Transparent
        Me.LevelGroup.ForeColor = System.Drawing.Color.Black
        Me.LevelGroup.Location = New System.Drawing.Point(919, 54)
        Me.LevelGroup.Name = "grpInfo"
        Me.LevelGroup.Size = New System.Drawing.Size(191, 51)
        Me.LevelGroup.TabIndex = 0
        Me.LevelGroup.TabStop = False
        Me.LevelGroup.Text = "Info"
        Me.LevelGroup.Visible = False
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.ForeColor = System.Drawing.Color.Black
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HelpButton.Location = New System.Drawing.Point(939, 21)
        Me.HelpButton.Name = "btnAuswertung"
        Me.HelpButton.Size = New System.Drawing.Size(175, 29)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Text = "A&uswertung"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintTips.SetToolTip(Me.HelpButton, "Auswertung anzeigen")
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'PreviewGroup
        '
        Me.PreviewGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PreviewGroup.BackColor = System.Drawing.Color.Transparent
        Me.PreviewGroup.Controls.Add(Me.ApplyButton)
        Me.PreviewGroup.Controls.Add(Me.CancelButton)
        Me.PreviewGroup.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.PreviewGroup.ForeColor = System.Drawing.Color.Black
        Me.PreviewGroup.Location = New System.Drawing.Point(315, 592)
        Me.PreviewGroup.Name = "grpReport"
        Me.PreviewGroup.Size = New System.Drawing.Size(372, 51)
        Me.PreviewGroup.TabIndex = 23
        Me.PreviewGroup.TabStop = False
        Me.PreviewGroup.Text = "Report"
        Me.PreviewGroup.Visible = False
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.ApplyButton.ForeColor = System.Drawing.Color.Black
        Me.ApplyButton.Location = New System.Drawing.Point(188, 15)
        Me.ApplyButton.Name = "btnDrucken"
        Me.ApplyButton.Size = New System.Drawing.Size(175, 29)
        Me.ApplyButton.TabIndex = 1
        Me.ApplyButton.Text = "Drucken"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Font = New System.Drawing.Font("Arial Narrow", 8.25!)
        Me.CancelButton.ForeColor = System.Drawing.Color.Black
        Me.CancelButton.Location = New System.Drawing.Point(7, 15)
        Me.CancelButton.Name = "btnMassnahme"
        Me.CancelButton.Size = New System.Drawing.Size(175, 29)
        Me.CancelButton.TabIndex = 0
        Me.CancelButton.Text = "Maßnahmen"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'GridContextMenu
        '
        Me.GridContextMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.SaveMenuItem, Me.ExportMenuItem, Me.CloseMenuItem, Me.FirstMenuSeparator, Me.PrintMenuItem, Me.SecondMenuSeparator, Me.ResetMenuItem, Me.RefreshMenuItem, Me.ThirdMenuSeparator, Me.HelpMenuItem, Me.FourthMenuSeparator, Me.AboutMenuItem, Me.FifthMenuSeparator})
        Me.GridContextMenu.Name = "mnuAktion"
        Me.GridContextMenu.Size = New System.Drawing.Size(382, 232)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Name = "mnuNeu"
        Me.OpenMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.OpenMenuItem.Text = "Leere Vorlage anlegen"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "mnuKopieren"
        Me.SaveMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.SaveMenuItem.Text = "Vorlage kopieren"
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = "mnuUmbenennen"
        Me.ExportMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.ExportMenuItem.Text = "Vorlage umbenennen"
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = "mnuLoeschen"
        Me.CloseMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.CloseMenuItem.Text = "Vorlage löschen"
        '
        'FirstMenuSeparator
        '
        Me.FirstMenuSeparator.Name = "mnuSeparator1"
        Me.FirstMenuSeparator.Size = New System.Drawing.Size(378, 6)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "mnuZeigen"
        Me.PrintMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.PrintMenuItem.Text = "Vorlage hierhin schieben"
        '
        'SecondMenuSeparator
        '
        Me.SecondMenuSeparator.Name = "mnuSeparator"
        Me.SecondMenuSeparator.Size = New System.Drawing.Size(378, 6)
        '
        'ResetMenuItem
        '
        Me.ResetMenuItem.Name = "mnuBeschreibung"
        Me.ResetMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.ResetMenuItem.Text = "Vorlage an- / abmelden"
        '
        'RefreshMenuItem
        '
        Me.RefreshMenuItem.Name = "mnuAnfasser"
        Me.RefreshMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.RefreshMenuItem.Text = "Kategorie unterdrücken"
        '
        'ThirdMenuSeparator
        '
        Me.ThirdMenuSeparator.Name = "mnuSeparator2"
        Me.ThirdMenuSeparator.Size = New System.Drawing.Size(378, 6)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = ResourceStrings.LookupString(184612)
        Me.HelpMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.HelpMenuItem.Text = ResourceStrings.LookupString(76326)
        '
        'FourthMenuSeparator
        '
        Me.FourthMenuSeparator.Name = "mnuSeparator4"
        Me.FourthMenuSeparator.Size = New System.Drawing.Size(378, 6)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = ResourceStrings.LookupString(184592)
        Me.AboutMenuItem.Size = New System.Drawing.Size(381, 22)
        Me.AboutMenuItem.Text = ResourceStrings.LookupString(76309)
        '
        'FifthMenuSeparator
        '
        Me.FifthMenuSeparator.Name = ResourceStrings.LookupString(184591)
        Me.FifthMenuSeparator.Size = New System.Drawing.Size(378, 6)
        '
        'ExpandButton2
        '
        Me.ExpandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.ExpandButton2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.ExpandButton2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpandButton2.ForeColor = System.Drawing.Color.Red
        Me.ExpandButton2.Location = New System.Drawing.Point(1, 18)
        Me.ExpandButton2.Name = "btnZoomTxt"
        Me.ExpandButton2.Size = New System.Drawing.Size(19, 26)
        Me.ExpandButton2.TabIndex = 1
        Me.ExpandButton2.Text = "h"
        Me.HintTips.SetToolTip(Me.ExpandButton2, "Achtung - ohne ZEILENABSTAND anzeigen")
        Me.ExpandButton2.UseVisualStyleBackColor = False
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'ContentPanel
        '
        Me.ContentPanel.AutoSize = True
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Info
        Me.ContentPanel.Controls.Add(Me.CaptionLabel)
        Me.ContentPanel.Controls.Add(Me.HeadingLabel)
        Me.ContentPanel.Controls.Add(Me.FooterLabel)
        Me.ContentPanel.Location = New System.Drawing.Point(0, 130)
        Me.ContentPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ContentPanel.Name = "pnlHoch"
        Me.ContentPanel.Size = New System.Drawing.Size(316, 46)
        Me.ContentPanel.TabIndex = 8
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.Location = New System.Drawing.Point(3, 1)
        Me.CaptionLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.CaptionLabel.Name = "Label10"
        Me.CaptionLabel.Size = New System.Drawing.Size(115, 15)
        Me.CaptionLabel.TabIndex = 0
        Me.CaptionLabel.Text = "Anleitung Auswertung: "
        '
        'HeadingLabel
        '
        Me.HeadingLabel.AutoSize = True
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Font = New System.Drawing.Font("Arial Narrow", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeadingLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HeadingLabel.Location = New System.Drawing.Point(19, 15)
        Me.HeadingLabel.Name = "Label12"
        Me.HeadingLabel.Size = New System.Drawing.Size(170, 15)
        Me.HeadingLabel.TabIndex = 1
        Me.HeadingLabel.Text = "Maßnahmen zu Vorlage:"
        '
        'FooterLabel
        '
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FooterLabel.Location = New System.Drawing.Point(42, 29)
        Me.FooterLabel.Name = "Label11"
        Me.FooterLabel.Size = New System.Drawing.Size(136, 15)
        Me.FooterLabel.TabIndex = 2
        Me.FooterLabel.Text = "pos. und Dreieck ziehen"
        '
        'ScrollablePanel
        '
        Me.ScrollablePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ScrollablePanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ScrollablePanel.BackColor = System.Drawing.Color.White
        Me.ScrollablePanel.Controls.Add(Me.NoteLabel)
        Me.ScrollablePanel.Controls.Add(Me.HintLabel)
        Me.ScrollablePanel.Controls.Add(Me.WarningLabel)
        Me.ScrollablePanel.Location = New System.Drawing.Point(1, 176)
        Me.ScrollablePanel.Name = "pnlVorlagen"
        Me.ScrollablePanel.Size = New System.Drawing.Size(314, 397)
        Me.ScrollablePanel.TabIndex = 9
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoEllipsis = True
        Me.NoteLabel.BackColor = System.Drawing.Color.White
        Me.NoteLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NoteLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NoteLabel.Location = New System.Drawing.Point(42, 48)
        Me.NoteLabel.Name = "ZeigeVorlageNr"
        Me.NoteLabel.Size = New System.Drawing.Size(246, 17)
        Me.NoteLabel.TabIndex = 2
        Me.NoteLabel.Text = "99"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NoteLabel.Visible = False
        '
        'HintLabel
        '
        Me.HintLabel.AutoEllipsis = True
        Me.HintLabel.BackColor = System.Drawing.Color.White
        Me.HintLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HintLabel.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HintLabel.Location = New System.Drawing.Point(19, 29)
        Me.HintLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.HintLabel.Name = "ZeigeVorlageBez"
        Me.HintLabel.Size = New System.Drawing.Size(269, 17)
        Me.HintLabel.TabIndex = 1
        Me.HintLabel.Text = "Vorlage"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintLabel.Visible = False
        '
        'WarningLabel
        '
        Me.WarningLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WarningLabel.AutoEllipsis = True
        Me.WarningLabel.BackColor = System.Drawing.Color.White
        Me.WarningLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.WarningLabel.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WarningLabel.Location = New System.Drawing.Point(3, 9)
        Me.WarningLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.WarningLabel.Name = "ZeigeVorlageTit"
        Me.WarningLabel.Size = New System.Drawing.Size(304, 18)
        Me.WarningLabel.TabIndex = 0
        Me.WarningLabel.Text = "Vorlagen der Maßnahmen"
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.WarningLabel.Visible = False
        '
        'KoordinationPanel
        '
        Me.KoordinationPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.KoordinationPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.KoordinationPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.KoordinationPanel.Location = New System.Drawing.Point(316, 176)
        Me.KoordinationPanel.Name = "pnlZeilLinks"
        Me.KoordinationPanel.Size = New System.Drawing.Size(21, 375)
        Me.KoordinationPanel.TabIndex = 17
        '
        'KoordinationLabel
        '
        Me.KoordinationLabel.AutoSize = True
        Me.KoordinationLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.KoordinationLabel.Location = New System.Drawing.Point(3, 3)
        Me.KoordinationLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.KoordinationLabel.Name = "ZeilLinks"
        Me.KoordinationLabel.Size = New System.Drawing.Size(77, 15)
        Me.KoordinationLabel.TabIndex = 0
        Me.KoordinationLabel.Text = "ZeilenAbstand"
        Me.KoordinationLabel.Visible = False
        '
        'TimelineHeaderPanel2
        '
        Me.TimelineHeaderPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TimelineHeaderPanel2.BackColor = System.Drawing.SystemColors.Info
        Me.TimelineHeaderPanel2.Controls.Add(Me.ScaleLabel2)
        Me.TimelineHeaderPanel2.Controls.Add(Me.MonthLabel2)
        Me.TimelineHeaderPanel2.Controls.Add(Me.YearLabel2)
        Me.TimelineHeaderPanel2.Location = New System.Drawing.Point(335, 130)
        Me.TimelineHeaderPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TimelineHeaderPanel2.Name = "pnlSpaltChef"
        Me.TimelineHeaderPanel2.Size = New System.Drawing.Size(797, 46)
        Me.TimelineHeaderPanel2.TabIndex = 15
        '
        'ScaleLabel2
        '
        Me.ScaleLabel2.AutoSize = True
        Me.ScaleLabel2.BackColor = System.Drawing.Color.Transparent
        Me.ScaleLabel2.Font = New System.Drawing.Font("Arial Narrow", 7.25!)
        Me.ScaleLabel2.ForeColor = System.Drawing.Color.Black
        Me.ScaleLabel2.Location = New System.Drawing.Point(248, 12)
        Me.ScaleLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.ScaleLabel2.Name = "mrkSpaltSpeichern"
        Me.ScaleLabel2.Size = New System.Drawing.Size(15, 12)
        Me.ScaleLabel2.TabIndex = 2
        Me.ScaleLabel2.Text = "ist"
        Me.ScaleLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ScaleLabel2.Visible = False
        '
        'MonthLabel2
        '
        Me.MonthLabel2.AutoSize = True
        Me.MonthLabel2.BackColor = System.Drawing.Color.Transparent
        Me.MonthLabel2.Location = New System.Drawing.Point(147, 12)
        Me.MonthLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.MonthLabel2.Name = "Label28"
        Me.MonthLabel2.Size = New System.Drawing.Size(40, 15)
        Me.MonthLabel2.TabIndex = 1
        Me.MonthLabel2.Text = "Vorlage"
        Me.MonthLabel2.Visible = False
        '
        'YearLabel2
        '
        Me.YearLabel2.AutoSize = True
        Me.YearLabel2.BackColor = System.Drawing.Color.Transparent
        Me.YearLabel2.Location = New System.Drawing.Point(48, 12)
        Me.YearLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.YearLabel2.Name = "Label30"
        Me.YearLabel2.Size = New System.Drawing.Size(31, 15)
        Me.YearLabel2.TabIndex = 0
        Me.YearLabel2.Text = "diese"
        Me.YearLabel2.Visible = False
        '
        'PlanPanel2
        '
        Me.PlanPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlanPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PlanPanel2.BackColor = System.Drawing.Color.White
        Me.PlanPanel2.Controls.Add(Me.DummyBarLabel2)
        Me.PlanPanel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlanPanel2.Location = New System.Drawing.Point(335, 176)
        Me.PlanPanel2.Name = "pnlChefLeft"
        Me.PlanPanel2.Size = New System.Drawing.Size(797, 397)
        Me.PlanPanel2.TabIndex = 18
        '
        'DummyBarLabel2
        '
        Me.DummyBarLabel2.BackColor = System.Drawing.Color.Black
        Me.DummyBarLabel2.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DummyBarLabel2.Location = New System.Drawing.Point(51, 3)
        Me.DummyBarLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.DummyBarLabel2.Name = "TabBox"
        Me.DummyBarLabel2.Size = New System.Drawing.Size(36, 13)
        Me.DummyBarLabel2.TabIndex = 0
        Me.DummyBarLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DummyBarLabel2.Visible = False
        '
        'HorizontalScrollBar2
        '
        Me.HorizontalScrollBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HorizontalScrollBar2.LargeChange = 3
        Me.HorizontalScrollBar2.Location = New System.Drawing.Point(315, 532)
        Me.HorizontalScrollBar2.Maximum = 50
        Me.HorizontalScrollBar2.Name = "ScrollBar"
        Me.HorizontalScrollBar2.Size = New System.Drawing.Size(219, 17)
        Me.HorizontalScrollBar2.SmallChange = 3
        Me.HorizontalScrollBar2.TabIndex = 19
        '
        'MoveLabel2
        '
        Me.MoveLabel2.AutoSize = True
        Me.MoveLabel2.BackColor = System.Drawing.Color.Transparent
        Me.MoveLabel2.ForeColor = System.Drawing.Color.Black
        Me.MoveLabel2.Location = New System.Drawing.Point(238, 42)
        Me.MoveLabel2.Name = "Label32"
        Me.MoveLabel2.Size = New System.Drawing.Size(220, 15)
        Me.MoveLabel2.TabIndex = 7
        Me.MoveLabel2.Text = "Lage und Größe im Chart"
        Me.MoveLabel2.Visible = False
        '
        'CurrentPeriodLabel2
        '
        Me.CurrentPeriodLabel2.AutoSize = True
        Me.CurrentPeriodLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CurrentPeriodLabel2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CurrentPeriodLabel2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentPeriodLabel2.ForeColor = System.Drawing.Color.Blue
        Me.CurrentPeriodLabel2.Location = New System.Drawing.Point(434, 112)
        Me.CurrentPeriodLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.CurrentPeriodLabel2.Name = "mrkVorlageSpeichern"
        Me.CurrentPeriodLabel2.Size = New System.Drawing.Size(0, 13)
        Me.CurrentPeriodLabel2.TabIndex = 16
        '
        'CaptionLabel2
        '
        Me.CaptionLabel2.AutoSize = True
        Me.CaptionLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel2.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel2.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel2.Location = New System.Drawing.Point(308, 110)
        Me.CaptionLabel2.Name = "Label3"
        Me.CaptionLabel2.Size = New System.Drawing.Size(109, 15)
        Me.CaptionLabel2.TabIndex = 11
        Me.CaptionLabel2.Text = "Vorlagenverfügbar:"
        '
        'KoordinationTopPanel
        '
        Me.KoordinationTopPanel.BackColor = System.Drawing.SystemColors.Info
        Me.KoordinationTopPanel.Controls.Add(Me.ExpandButton2)
        Me.KoordinationTopPanel.Controls.Add(Me.KoordinationLabel)
        Me.KoordinationTopPanel.Location = New System.Drawing.Point(316, 130)
        Me.KoordinationTopPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.KoordinationTopPanel.Name = "lblAnleVerf"
        Me.KoordinationTopPanel.Size = New System.Drawing.Size(21, 46)
        Me.KoordinationTopPanel.TabIndex = 14
        '
        'ViewGroupBox
        '
        Me.ViewGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ViewGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.ViewGroupBox.Controls.Add(Me.HintLabel2)
        Me.ViewGroupBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ViewGroupBox.Location = New System.Drawing.Point(315, 592)
        Me.ViewGroupBox.Name = "pnlVariable"
        Me.ViewGroupBox.Size = New System.Drawing.Size(252, 48)
        Me.ViewGroupBox.TabIndex = 22
        Me.ViewGroupBox.TabStop = False
        Me.ViewGroupBox.Text = "Maßnahmen / Chart"
        '
        'HintLabel2
        '
        Me.HintLabel2.AutoSize = True
        Me.HintLabel2.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HintLabel2.Location = New System.Drawing.Point(26, 20)
        Me.HintLabel2.Name = "Label1"
        Me.HintLabel2.Size = New System.Drawing.Size(212, 15)
        Me.HintLabel2.TabIndex = 0
        Me.HintLabel2.Text = "nur im Wertebaum als Zeile/Spalte:"
        '
        'TrackGroupBox2
        '
        Me.TrackGroupBox2.BackColor = System.Drawing.Color.White
        Me.TrackGroupBox2.Controls.Add(Me.MoveLabel2)
        Me.TrackGroupBox2.Controls.Add(Me.LevelTrackBar)
        Me.TrackGroupBox2.Controls.Add(Me.UnitLabel)
        Me.TrackGroupBox2.Controls.Add(Me.ValueLabel)
        Me.TrackGroupBox2.Location = New System.Drawing.Point(600, 54)
        Me.TrackGroupBox2.Name = "grpLayout"
        Me.TrackGroupBox2.Size = New System.Drawing.Size(254, 52)
        Me.TrackGroupBox2.TabIndex = 25
        Me.TrackGroupBox2.TabStop = False
        Me.TrackGroupBox2.Text = "Lage und Größe im Chart"
        '
        'DocumentationButton2
        '
        Me.DocumentationButton2.AllowDrop = True
        Me.DocumentationButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentationButton2.BackColor = System.Drawing.Color.Transparent
        Me.DocumentationButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentationButton2.Location = New System.Drawing.Point(760, 612)
        Me.DocumentationButton2.Margin = New System.Windows.Forms.Padding(2)
        Me.DocumentationButton2.Name = "grpUebersicht"
        Me.DocumentationButton2.Size = New System.Drawing.Size(175, 29)
        Me.DocumentationButton2.TabIndex = 99
        Me.DocumentationButton2.Text = "&Übersicht Vorlagen"
        Me.DocumentationButton2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DocumentationButton2.UseVisualStyleBackColor = False
        '
        'frmSgpClsVisu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1132, 654)
        Me.ControlBox = False
        Me.Controls.Add(Me.DocumentationButton2)
        Me.Controls.Add(Me.TrackGroupBox2)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.ViewGroupBox)
        Me.Controls.Add(Me.KoordinationTopPanel)
        Me.Controls.Add(Me.CaptionLabel2)
        Me.Controls.Add(Me.CurrentPeriodLabel2)
        Me.Controls.Add(Me.HorizontalScrollBar2)
        Me.Controls.Add(Me.PlanPanel2)
        Me.Controls.Add(Me.TimelineHeaderPanel2)
        Me.Controls.Add(Me.KoordinationPanel)
        Me.Controls.Add(Me.ScrollablePanel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.PreviewGroup)
        Me.Controls.Add(Me.LevelGroup)
        Me.Controls.Add(Me.DisplayGroup)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.ConfirmButton)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSgpClsVisu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Chart der Zusammenhänge"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.DisplayGroup.ResumeLayout(False)
        Me.DisplayGroup.PerformLayout()
        CType(Me.LevelTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewGroup.ResumeLayout(False)
        Me.GridContextMenu.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        Me.ScrollablePanel.ResumeLayout(False)
        Me.TimelineHeaderPanel2.ResumeLayout(False)
        Me.TimelineHeaderPanel2.PerformLayout()
        Me.PlanPanel2.ResumeLayout(False)
        Me.KoordinationTopPanel.ResumeLayout(False)
        Me.KoordinationTopPanel.PerformLayout()
        Me.ViewGroupBox.ResumeLayout(False)
        Me.ViewGroupBox.PerformLayout()
        Me.TrackGroupBox2.ResumeLayout(False)
        Me.TrackGroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

	End Class
