' The schedule's InitializeComponent (no piece had one): the controls of the live set
' (frmSigeSeldarioAlternative.Designer.vb) and those the code names, laid out plainly.
Partial Class frmSigeSeldarioAlternative

    Friend WithEvents planPanel As System.Windows.Forms.Panel
    Friend WithEvents templateLabel As System.Windows.Forms.Label
    Friend WithEvents DateRangeText As System.Windows.Forms.Label
    Friend WithEvents txtOhM As System.Windows.Forms.Label
    Friend WithEvents cboGewerk As System.Windows.Forms.ComboBox
    Friend WithEvents abee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abeg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfo As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If Components Is Nothing Then Components = New System.ComponentModel.Container()
        Me.OptionsPanel = New System.Windows.Forms.Panel()
        Me.PagesGroup = New System.Windows.Forms.GroupBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.SettingsGroup = New System.Windows.Forms.GroupBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.EnableCheck = New System.Windows.Forms.CheckBox()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.VolumeTrack = New System.Windows.Forms.TrackBar()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.ProfileCombo = New System.Windows.Forms.ComboBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.IconList = New System.Windows.Forms.ImageList(Me.Components)
        Me.ShowHiddenCheck = New System.Windows.Forms.CheckBox()
        Me.CompressCheck = New System.Windows.Forms.CheckBox()
        Me.VerticalScroll = New System.Windows.Forms.VScrollBar()
        Me.HorizontalScroll = New System.Windows.Forms.HScrollBar()
        Me.HintTip = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ItemMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CaptionOneLabel = New System.Windows.Forms.Label()
        Me.CaptionTwoLabel = New System.Windows.Forms.Label()
        Me.CaptionThreeLabel = New System.Windows.Forms.Label()
        Me.CaptionFourLabel = New System.Windows.Forms.Label()
        Me.CaptionFiveLabel = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.planPanel = New System.Windows.Forms.Panel()
        Me.templateLabel = New System.Windows.Forms.Label()
        Me.DateRangeText = New System.Windows.Forms.Label()
        Me.txtOhM = New System.Windows.Forms.Label()
        Me.cboGewerk = New System.Windows.Forms.ComboBox()
        Me.abee = New System.Windows.Forms.ToolStripMenuItem()
        Me.abef = New System.Windows.Forms.ToolStripMenuItem()
        Me.abeg = New System.Windows.Forms.ToolStripMenuItem()
        Me.abei = New System.Windows.Forms.ToolStripMenuItem()
        Me.abfk = New System.Windows.Forms.ToolStripMenuItem()
        Me.abfl = New System.Windows.Forms.ToolStripMenuItem()
        Me.abfm = New System.Windows.Forms.ToolStripMenuItem()
        Me.abfn = New System.Windows.Forms.ToolStripMenuItem()
        Me.abfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspendLayout()
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Location = New System.Drawing.Point(10, 40)
        Me.OptionsPanel.Size = New System.Drawing.Size(300, 120)
        Me.PagesGroup.Name = "PagesGroup"
        Me.PagesGroup.Text = "PagesGroup"
        Me.PagesGroup.Location = New System.Drawing.Point(10, 166)
        Me.PagesGroup.Size = New System.Drawing.Size(300, 80)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Text = "ConfirmButton"
        Me.ConfirmButton.Location = New System.Drawing.Point(10, 252)
        Me.ConfirmButton.Size = New System.Drawing.Size(100, 26)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.Location = New System.Drawing.Point(10, 284)
        Me.CancelButton.Size = New System.Drawing.Size(100, 26)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Text = "ApplyButton"
        Me.ApplyButton.Location = New System.Drawing.Point(10, 316)
        Me.ApplyButton.Size = New System.Drawing.Size(100, 26)
        Me.SettingsGroup.Name = "SettingsGroup"
        Me.SettingsGroup.Text = "SettingsGroup"
        Me.SettingsGroup.Location = New System.Drawing.Point(10, 348)
        Me.SettingsGroup.Size = New System.Drawing.Size(300, 80)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Text = "BrowseButton"
        Me.BrowseButton.Location = New System.Drawing.Point(10, 434)
        Me.BrowseButton.Size = New System.Drawing.Size(100, 26)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Text = "TitleLabel"
        Me.TitleLabel.Location = New System.Drawing.Point(10, 466)
        Me.TitleLabel.Size = New System.Drawing.Size(120, 20)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Text = "DescriptionLabel"
        Me.DescriptionLabel.Location = New System.Drawing.Point(10, 492)
        Me.DescriptionLabel.Size = New System.Drawing.Size(120, 20)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "StatusLabel"
        Me.StatusLabel.Location = New System.Drawing.Point(10, 518)
        Me.StatusLabel.Size = New System.Drawing.Size(120, 20)
        Me.EnableCheck.Name = "EnableCheck"
        Me.EnableCheck.Text = "EnableCheck"
        Me.EnableCheck.Location = New System.Drawing.Point(320, 40)
        Me.EnableCheck.Size = New System.Drawing.Size(140, 22)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Location = New System.Drawing.Point(320, 68)
        Me.ContentPanel.Size = New System.Drawing.Size(300, 420)
        Me.VolumeTrack.Name = "VolumeTrack"
        Me.VolumeTrack.Location = New System.Drawing.Point(320, 494)
        Me.VolumeTrack.Size = New System.Drawing.Size(150, 45)
        Me.ValueLabel.Name = "ValueLabel"
        Me.ValueLabel.Text = "ValueLabel"
        Me.ValueLabel.Location = New System.Drawing.Point(10, 20)
        Me.ValueLabel.Size = New System.Drawing.Size(120, 20)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "ResetButton"
        Me.ResetButton.Location = New System.Drawing.Point(10, 46)
        Me.ResetButton.Size = New System.Drawing.Size(100, 26)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Text = "HelpButton"
        Me.HelpButton.Location = New System.Drawing.Point(10, 78)
        Me.HelpButton.Size = New System.Drawing.Size(100, 26)
        Me.ProfileCombo.Name = "ProfileCombo"
        Me.ProfileCombo.Location = New System.Drawing.Point(10, 110)
        Me.ProfileCombo.Size = New System.Drawing.Size(160, 22)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Location = New System.Drawing.Point(630, 40)
        Me.HeaderPanel.Size = New System.Drawing.Size(900, 60)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Location = New System.Drawing.Point(630, 106)
        Me.FooterPanel.Size = New System.Drawing.Size(900, 40)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Text = "NameLabel"
        Me.NameLabel.Location = New System.Drawing.Point(630, 152)
        Me.NameLabel.Size = New System.Drawing.Size(120, 20)
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Text = "PathLabel"
        Me.PathLabel.Location = New System.Drawing.Point(630, 178)
        Me.PathLabel.Size = New System.Drawing.Size(120, 20)
        Me.SizeLabel.Name = "SizeLabel"
        Me.SizeLabel.Text = "SizeLabel"
        Me.SizeLabel.Location = New System.Drawing.Point(630, 204)
        Me.SizeLabel.Size = New System.Drawing.Size(120, 20)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Text = "DateLabel"
        Me.DateLabel.Location = New System.Drawing.Point(630, 230)
        Me.DateLabel.Size = New System.Drawing.Size(120, 20)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Text = "TypeLabel"
        Me.TypeLabel.Location = New System.Drawing.Point(630, 256)
        Me.TypeLabel.Size = New System.Drawing.Size(120, 20)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Text = "ClearButton"
        Me.ClearButton.Location = New System.Drawing.Point(10, 138)
        Me.ClearButton.Size = New System.Drawing.Size(100, 26)
        Me.ShowHiddenCheck.Name = "ShowHiddenCheck"
        Me.ShowHiddenCheck.Text = "ShowHiddenCheck"
        Me.ShowHiddenCheck.Location = New System.Drawing.Point(10, 170)
        Me.ShowHiddenCheck.Size = New System.Drawing.Size(140, 22)
        Me.CompressCheck.Name = "CompressCheck"
        Me.CompressCheck.Text = "CompressCheck"
        Me.CompressCheck.Location = New System.Drawing.Point(10, 198)
        Me.CompressCheck.Size = New System.Drawing.Size(140, 22)
        Me.VerticalScroll.Name = "VerticalScroll"
        Me.VerticalScroll.Location = New System.Drawing.Point(1540, 40)
        Me.VerticalScroll.Size = New System.Drawing.Size(17, 420)
        Me.HorizontalScroll.Name = "HorizontalScroll"
        Me.HorizontalScroll.Location = New System.Drawing.Point(1540, 466)
        Me.HorizontalScroll.Size = New System.Drawing.Size(900, 17)
        Me.ItemMenu.Name = "ItemMenu"
        Me.OpenMenuItem.Name = "OpenMenuItem"
        Me.OpenMenuItem.Text = "OpenMenuItem"
        Me.SaveMenuItem.Name = "SaveMenuItem"
        Me.SaveMenuItem.Text = "SaveMenuItem"
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Text = "ExitMenuItem"
        Me.UndoMenuItem.Name = "UndoMenuItem"
        Me.UndoMenuItem.Text = "UndoMenuItem"
        Me.RedoMenuItem.Name = "RedoMenuItem"
        Me.RedoMenuItem.Text = "RedoMenuItem"
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Text = "CopyMenuItem"
        Me.PasteMenuItem.Name = "PasteMenuItem"
        Me.PasteMenuItem.Text = "PasteMenuItem"
        Me.CaptionOneLabel.Name = "CaptionOneLabel"
        Me.CaptionOneLabel.Text = "CaptionOneLabel"
        Me.CaptionOneLabel.Location = New System.Drawing.Point(10, 226)
        Me.CaptionOneLabel.Size = New System.Drawing.Size(120, 20)
        Me.CaptionTwoLabel.Name = "CaptionTwoLabel"
        Me.CaptionTwoLabel.Text = "CaptionTwoLabel"
        Me.CaptionTwoLabel.Location = New System.Drawing.Point(10, 252)
        Me.CaptionTwoLabel.Size = New System.Drawing.Size(120, 20)
        Me.CaptionThreeLabel.Name = "CaptionThreeLabel"
        Me.CaptionThreeLabel.Text = "CaptionThreeLabel"
        Me.CaptionThreeLabel.Location = New System.Drawing.Point(1540, 489)
        Me.CaptionThreeLabel.Size = New System.Drawing.Size(120, 20)
        Me.CaptionFourLabel.Name = "CaptionFourLabel"
        Me.CaptionFourLabel.Text = "CaptionFourLabel"
        Me.CaptionFourLabel.Location = New System.Drawing.Point(1540, 515)
        Me.CaptionFourLabel.Size = New System.Drawing.Size(120, 20)
        Me.CaptionFiveLabel.Name = "CaptionFiveLabel"
        Me.CaptionFiveLabel.Text = "CaptionFiveLabel"
        Me.CaptionFiveLabel.Location = New System.Drawing.Point(2450, 40)
        Me.CaptionFiveLabel.Size = New System.Drawing.Size(120, 20)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Text = "NoteLabel"
        Me.NoteLabel.Location = New System.Drawing.Point(2450, 66)
        Me.NoteLabel.Size = New System.Drawing.Size(120, 20)
        Me.planPanel.Name = "planPanel"
        Me.planPanel.Location = New System.Drawing.Point(2450, 92)
        Me.planPanel.Size = New System.Drawing.Size(900, 420)
        Me.templateLabel.Name = "templateLabel"
        Me.templateLabel.Text = "templateLabel"
        Me.templateLabel.Location = New System.Drawing.Point(10, 20)
        Me.templateLabel.Size = New System.Drawing.Size(120, 20)
        Me.DateRangeText.Name = "DateRangeText"
        Me.DateRangeText.Text = "DateRangeText"
        Me.DateRangeText.Location = New System.Drawing.Point(2450, 518)
        Me.DateRangeText.Size = New System.Drawing.Size(200, 20)
        Me.txtOhM.Name = "txtOhM"
        Me.txtOhM.Text = "txtOhM"
        Me.txtOhM.Location = New System.Drawing.Point(3360, 40)
        Me.txtOhM.Size = New System.Drawing.Size(200, 20)
        Me.cboGewerk.Name = "cboGewerk"
        Me.cboGewerk.Location = New System.Drawing.Point(3360, 66)
        Me.cboGewerk.Size = New System.Drawing.Size(160, 22)
        Me.abee.Name = "abee"
        Me.abee.Text = "abee"
        Me.abef.Name = "abef"
        Me.abef.Text = "abef"
        Me.abeg.Name = "abeg"
        Me.abeg.Text = "abeg"
        Me.abei.Name = "abei"
        Me.abei.Text = "abei"
        Me.abfk.Name = "abfk"
        Me.abfk.Text = "abfk"
        Me.abfl.Name = "abfl"
        Me.abfl.Text = "abfl"
        Me.abfm.Name = "abfm"
        Me.abfm.Text = "abfm"
        Me.abfn.Name = "abfn"
        Me.abfn.Text = "abfn"
        Me.abfo.Name = "abfo"
        Me.abfo.Text = "abfo"
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.PagesGroup)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.SettingsGroup)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.EnableCheck)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.VolumeTrack)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.PathLabel)
        Me.Controls.Add(Me.SizeLabel)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.VerticalScroll)
        Me.Controls.Add(Me.HorizontalScroll)
        Me.Controls.Add(Me.CaptionThreeLabel)
        Me.Controls.Add(Me.CaptionFourLabel)
        Me.Controls.Add(Me.CaptionFiveLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.planPanel)
        Me.Controls.Add(Me.DateRangeText)
        Me.Controls.Add(Me.txtOhM)
        Me.Controls.Add(Me.cboGewerk)
        Me.ContentPanel.Controls.Add(Me.ValueLabel)
        Me.ContentPanel.Controls.Add(Me.ResetButton)
        Me.ContentPanel.Controls.Add(Me.HelpButton)
        Me.ContentPanel.Controls.Add(Me.ProfileCombo)
        Me.ContentPanel.Controls.Add(Me.ClearButton)
        Me.ContentPanel.Controls.Add(Me.ShowHiddenCheck)
        Me.ContentPanel.Controls.Add(Me.CompressCheck)
        Me.ContentPanel.Controls.Add(Me.CaptionOneLabel)
        Me.ContentPanel.Controls.Add(Me.CaptionTwoLabel)
        Me.ItemMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.SaveMenuItem, Me.ExitMenuItem, Me.UndoMenuItem, Me.RedoMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.abee, Me.abef, Me.abeg, Me.abei, Me.abfk, Me.abfl, Me.abfm, Me.abfn, Me.abfo})
        Me.planPanel.Controls.Add(Me.templateLabel)
        Me.ClientSize = New System.Drawing.Size(1200, 700)
        Me.Name = "frmSigeSeldarioAlternative"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
