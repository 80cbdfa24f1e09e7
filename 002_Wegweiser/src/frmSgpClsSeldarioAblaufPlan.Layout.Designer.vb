Partial Class frmSgpClsSeldarioAblaufPlan
    ' The controls the schedule's pieces use (frmSgpClsSeldarioAblaufPlan.Designer.vb and .Load.vb),
    ' laid out plainly: scale, zoom and actions on top, the rows on the left, the time header
    ' and the bars on the right. The row, header and bar templates stay hidden; the pieces copy
    ' them. The context menu's items in the order of the older version's menu.
    ' Handled, but the menu has these actions already (CopyMenuItem deletes, MenuChangeColor
    ' colours) and the info button has no control: declared only.
    Friend WithEvents DeleteBarMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeColorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnInfo As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.BlinkTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FooterSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuSelectionPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuChangeColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.StepLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.DocButton = New System.Windows.Forms.Button()
        Me.InfoButton = New System.Windows.Forms.Button()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.RadioOne = New System.Windows.Forms.RadioButton()
        Me.RadioTwo = New System.Windows.Forms.RadioButton()
        Me.RadioThree = New System.Windows.Forms.RadioButton()
        Me.TrackGroupBox = New System.Windows.Forms.GroupBox()
        Me.ZoomTrackBar = New System.Windows.Forms.TrackBar()
        Me.SettingsGroup = New System.Windows.Forms.GroupBox()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ActionGroup = New System.Windows.Forms.GroupBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DurationLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.PrevButton = New System.Windows.Forms.Button()
        Me.ScrollPanel = New System.Windows.Forms.Panel()
        Me.lblDummyZeileNr = New System.Windows.Forms.Label()
        Me.cboDummyGewerk = New System.Windows.Forms.ComboBox()
        Me.btnDummyEntfernen = New System.Windows.Forms.Button()
        Me.btnDummyNachOben = New System.Windows.Forms.Button()
        Me.btnDummyNachUnten = New System.Windows.Forms.Button()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.ListPanel = New System.Windows.Forms.Panel()
        Me.lblDummyBalken = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'HelpToolTip
        '
        '
        'IconList
        '
        '
        'BlinkTimer
        '
        '
        'ColorPicker
        '
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.EditMenuItem.Text = "Zeit einfügen"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Text = "Zeit löschen"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = "PasteMenuItem"
        Me.PasteMenuItem.Text = "Zeit bearbeiten"
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = "MenuSeparator"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "SaveMenuItem"
        Me.SaveMenuItem.Text = "Zeit kopieren"
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "PrintMenuItem"
        Me.PrintMenuItem.Text = "Kopie einfügen"
        '
        'FooterSeparator
        '
        Me.FooterSeparator.Name = "FooterSeparator"
        '
        'MenuSelectionPath
        '
        Me.MenuSelectionPath.Name = "MenuSelectionPath"
        Me.MenuSelectionPath.Text = "Auswahl weg"
        '
        'MenuSeparator3
        '
        Me.MenuSeparator3.Name = "MenuSeparator3"
        '
        'MenuChangeColor
        '
        Me.MenuChangeColor.Name = "MenuChangeColor"
        Me.MenuChangeColor.Text = "Farbe ändern"
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Name = "RowContextMenu"
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.MenuSeparator, Me.SaveMenuItem, Me.PrintMenuItem, Me.FooterSeparator, Me.MenuSelectionPath, Me.MenuSeparator3, Me.MenuChangeColor})
        '
        'TitleLabel
        '
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Location = New System.Drawing.Point(10, 6)
        Me.TitleLabel.Size = New System.Drawing.Size(120, 22)
        '
        'StepLabel
        '
        Me.StepLabel.Name = "StepLabel"
        Me.StepLabel.Location = New System.Drawing.Point(130, 6)
        Me.StepLabel.Size = New System.Drawing.Size(330, 24)
        Me.StepLabel.Text = "Bauablaufplan"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Location = New System.Drawing.Point(470, 10)
        Me.StatusLabel.Size = New System.Drawing.Size(200, 20)
        '
        'HelpButton
        '
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Location = New System.Drawing.Point(780, 4)
        Me.HelpButton.Size = New System.Drawing.Size(100, 30)
        Me.HelpButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Text = "Excel"
        Me.HelpButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DocButton
        '
        Me.DocButton.Name = "DocButton"
        Me.DocButton.Location = New System.Drawing.Point(885, 4)
        Me.DocButton.Size = New System.Drawing.Size(100, 30)
        Me.DocButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DocButton.AllowDrop = True
        Me.DocButton.Text = "Doku"
        Me.DocButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DocButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoButton
        '
        Me.InfoButton.Name = "InfoButton"
        Me.InfoButton.Location = New System.Drawing.Point(990, 4)
        Me.InfoButton.Size = New System.Drawing.Size(100, 30)
        Me.InfoButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.InfoButton.Text = "Schließen"
        Me.InfoButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InfoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Location = New System.Drawing.Point(10, 34)
        Me.DetailsGroup.Size = New System.Drawing.Size(250, 46)
        Me.DetailsGroup.Text = "Maßstab"
        '
        'RadioOne
        '
        Me.RadioOne.Name = "RadioOne"
        Me.RadioOne.Location = New System.Drawing.Point(8, 18)
        Me.RadioOne.Size = New System.Drawing.Size(75, 22)
        Me.RadioOne.Text = "Stunden"
        Me.DetailsGroup.Controls.Add(Me.RadioOne)
        '
        'RadioTwo
        '
        Me.RadioTwo.Name = "RadioTwo"
        Me.RadioTwo.Location = New System.Drawing.Point(88, 18)
        Me.RadioTwo.Size = New System.Drawing.Size(70, 22)
        Me.RadioTwo.Text = "Tage"
        Me.DetailsGroup.Controls.Add(Me.RadioTwo)
        '
        'RadioThree
        '
        Me.RadioThree.Name = "RadioThree"
        Me.RadioThree.Location = New System.Drawing.Point(163, 18)
        Me.RadioThree.Size = New System.Drawing.Size(80, 22)
        Me.RadioThree.Text = "Wochen"
        Me.DetailsGroup.Controls.Add(Me.RadioThree)
        '
        'TrackGroupBox
        '
        Me.TrackGroupBox.Name = "TrackGroupBox"
        Me.TrackGroupBox.Location = New System.Drawing.Point(266, 34)
        Me.TrackGroupBox.Size = New System.Drawing.Size(250, 46)
        '
        'ZoomTrackBar
        '
        Me.ZoomTrackBar.Name = "ZoomTrackBar"
        Me.ZoomTrackBar.Location = New System.Drawing.Point(6, 14)
        Me.ZoomTrackBar.Size = New System.Drawing.Size(238, 28)
        Me.ZoomTrackBar.AutoSize = False
        Me.ZoomTrackBar.Minimum = -50
        Me.ZoomTrackBar.Maximum = 50
        Me.ZoomTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackGroupBox.Controls.Add(Me.ZoomTrackBar)
        '
        'SettingsGroup
        '
        Me.SettingsGroup.Name = "SettingsGroup"
        Me.SettingsGroup.Location = New System.Drawing.Point(522, 34)
        Me.SettingsGroup.Size = New System.Drawing.Size(250, 46)
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Location = New System.Drawing.Point(8, 18)
        Me.CaptionLabel.Size = New System.Drawing.Size(234, 20)
        Me.SettingsGroup.Controls.Add(Me.CaptionLabel)
        '
        'ActionGroup
        '
        Me.ActionGroup.Name = "ActionGroup"
        Me.ActionGroup.Location = New System.Drawing.Point(778, 34)
        Me.ActionGroup.Size = New System.Drawing.Size(312, 46)
        Me.ActionGroup.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'AddButton
        '
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Location = New System.Drawing.Point(8, 15)
        Me.AddButton.Size = New System.Drawing.Size(95, 26)
        Me.AddButton.Text = "Neu"
        Me.ActionGroup.Controls.Add(Me.AddButton)
        '
        'EditButton
        '
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Location = New System.Drawing.Point(108, 15)
        Me.EditButton.Size = New System.Drawing.Size(95, 26)
        Me.EditButton.Text = "Ändern"
        Me.ActionGroup.Controls.Add(Me.EditButton)
        '
        'DeleteButton
        '
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Location = New System.Drawing.Point(208, 15)
        Me.DeleteButton.Size = New System.Drawing.Size(95, 26)
        Me.DeleteButton.Text = "Löschen"
        Me.ActionGroup.Controls.Add(Me.DeleteButton)
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Location = New System.Drawing.Point(10, 84)
        Me.DescriptionLabel.Size = New System.Drawing.Size(500, 18)
        '
        'DurationLabel
        '
        Me.DurationLabel.Name = "DurationLabel"
        Me.DurationLabel.Location = New System.Drawing.Point(520, 84)
        Me.DurationLabel.Size = New System.Drawing.Size(570, 18)
        '
        'NameLabel
        '
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Location = New System.Drawing.Point(10, 104)
        Me.NameLabel.Size = New System.Drawing.Size(30, 18)
        Me.NameLabel.Text = "Nr."
        '
        'DateLabel
        '
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Location = New System.Drawing.Point(48, 104)
        Me.DateLabel.Size = New System.Drawing.Size(200, 18)
        Me.DateLabel.Text = "Gewerk"
        '
        'TimeLabel
        '
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.Location = New System.Drawing.Point(250, 104)
        Me.TimeLabel.Size = New System.Drawing.Size(90, 18)
        '
        'HintLabel
        '
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Location = New System.Drawing.Point(345, 104)
        Me.HintLabel.Size = New System.Drawing.Size(200, 18)
        '
        'PrevButton
        '
        Me.PrevButton.Name = "PrevButton"
        Me.PrevButton.Location = New System.Drawing.Point(10, 622)
        Me.PrevButton.Size = New System.Drawing.Size(150, 24)
        Me.PrevButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.PrevButton.Text = "Letzte Zeile"
        '
        'ScrollPanel
        '
        Me.ScrollPanel.Name = "ScrollPanel"
        Me.ScrollPanel.Location = New System.Drawing.Point(10, 124)
        Me.ScrollPanel.Size = New System.Drawing.Size(330, 494)
        Me.ScrollPanel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.ScrollPanel.AutoScroll = True
        Me.ScrollPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'lblDummyZeileNr
        '
        Me.lblDummyZeileNr.Name = "lblDummyZeileNr"
        Me.lblDummyZeileNr.Location = New System.Drawing.Point(2, 2)
        Me.lblDummyZeileNr.Size = New System.Drawing.Size(30, 21)
        Me.lblDummyZeileNr.Visible = False
        Me.lblDummyZeileNr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ScrollPanel.Controls.Add(Me.lblDummyZeileNr)
        '
        'cboDummyGewerk
        '
        Me.cboDummyGewerk.Name = "cboDummyGewerk"
        Me.cboDummyGewerk.Location = New System.Drawing.Point(40, 2)
        Me.cboDummyGewerk.Size = New System.Drawing.Size(200, 21)
        Me.cboDummyGewerk.Visible = False
        Me.ScrollPanel.Controls.Add(Me.cboDummyGewerk)
        '
        'btnDummyEntfernen
        '
        Me.btnDummyEntfernen.Name = "btnDummyEntfernen"
        Me.btnDummyEntfernen.Location = New System.Drawing.Point(242, 3)
        Me.btnDummyEntfernen.Size = New System.Drawing.Size(24, 21)
        Me.btnDummyEntfernen.Visible = False
        Me.btnDummyEntfernen.Text = "x"
        Me.ScrollPanel.Controls.Add(Me.btnDummyEntfernen)
        '
        'btnDummyNachOben
        '
        Me.btnDummyNachOben.Name = "btnDummyNachOben"
        Me.btnDummyNachOben.Location = New System.Drawing.Point(266, 3)
        Me.btnDummyNachOben.Size = New System.Drawing.Size(24, 21)
        Me.btnDummyNachOben.Visible = False
        Me.btnDummyNachOben.Text = "^"
        Me.ScrollPanel.Controls.Add(Me.btnDummyNachOben)
        '
        'btnDummyNachUnten
        '
        Me.btnDummyNachUnten.Name = "btnDummyNachUnten"
        Me.btnDummyNachUnten.Location = New System.Drawing.Point(290, 3)
        Me.btnDummyNachUnten.Size = New System.Drawing.Size(24, 21)
        Me.btnDummyNachUnten.Visible = False
        Me.btnDummyNachUnten.Text = "v"
        Me.ScrollPanel.Controls.Add(Me.btnDummyNachUnten)
        '
        'MainPanel
        '
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Location = New System.Drawing.Point(345, 84)
        Me.MainPanel.Size = New System.Drawing.Size(745, 40)
        Me.MainPanel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Location = New System.Drawing.Point(0, 0)
        Me.ErrorLabel.Size = New System.Drawing.Size(20, 13)
        Me.ErrorLabel.Visible = False
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MainPanel.Controls.Add(Me.ErrorLabel)
        '
        'WarningLabel
        '
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.Location = New System.Drawing.Point(0, 13)
        Me.WarningLabel.Size = New System.Drawing.Size(20, 13)
        Me.WarningLabel.Visible = False
        Me.WarningLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MainPanel.Controls.Add(Me.WarningLabel)
        '
        'ListPanel
        '
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.Location = New System.Drawing.Point(345, 124)
        Me.ListPanel.Size = New System.Drawing.Size(745, 494)
        Me.ListPanel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListPanel.AutoScroll = True
        Me.ListPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListPanel.ContextMenuStrip = Me.RowContextMenu
        '
        'lblDummyBalken
        '
        Me.lblDummyBalken.Name = "lblDummyBalken"
        Me.lblDummyBalken.Location = New System.Drawing.Point(0, 2)
        Me.lblDummyBalken.Size = New System.Drawing.Size(40, 17)
        Me.lblDummyBalken.Visible = False
        Me.lblDummyBalken.BackColor = System.Drawing.Color.Red
        Me.ListPanel.Controls.Add(Me.lblDummyBalken)
        '
        'ContentPanel
        '
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Location = New System.Drawing.Point(345, 622)
        Me.ContentPanel.Size = New System.Drawing.Size(745, 24)
        Me.ContentPanel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'frmSgpClsSeldarioAblaufPlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1100, 650)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.StepLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.DocButton)
        Me.Controls.Add(Me.InfoButton)
        Me.Controls.Add(Me.DetailsGroup)
        Me.Controls.Add(Me.TrackGroupBox)
        Me.Controls.Add(Me.SettingsGroup)
        Me.Controls.Add(Me.ActionGroup)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.DurationLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.TimeLabel)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.PrevButton)
        Me.Controls.Add(Me.ScrollPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSgpClsSeldarioAblaufPlan"
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1116, 689)
        Me.Text = "Bauablaufplan"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
