Partial Class frmSigeSeldarioAlternative

    Friend WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFarbeUebernehmen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLetzteZeile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinfuegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBalkenAuswaehlen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAuswahlAufheben As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFarbeWaehlen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboGewerk As System.Windows.Forms.ComboBox

End Class

' The schedule's InitializeComponent (no piece had one; the constructor calls it): the controls its
' code uses, the row and bar templates in the rows' and the plan's panels, laid out plainly.
Partial Class frmSigeSeldarioAlternative


    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If Components Is Nothing Then Components = New System.ComponentModel.Container()
        Me.txtOhM = New System.Windows.Forms.TextBox()
        Me.EnableCheck = New System.Windows.Forms.CheckBox()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.VolumeTrack = New System.Windows.Forms.TrackBar()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.ProfileCombo = New System.Windows.Forms.ComboBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.ShowHiddenCheck = New System.Windows.Forms.CheckBox()
        Me.CompressCheck = New System.Windows.Forms.CheckBox()
        Me.VerticalScroll = New System.Windows.Forms.VScrollBar()
        Me.HorizontalScroll = New System.Windows.Forms.HScrollBar()
        Me.HintTip = New System.Windows.Forms.ToolTip(Me.Components)
        Me.ItemMenu = New System.Windows.Forms.ContextMenuStrip(Me.Components)
        Me.CaptionOneLabel = New System.Windows.Forms.Label()
        Me.CaptionTwoLabel = New System.Windows.Forms.Label()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFarbeUebernehmen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLetzteZeile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBalkenAuswaehlen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAuswahlAufheben = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFarbeWaehlen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboGewerk = New System.Windows.Forms.ComboBox()
        Me.PanelTimeline = New System.Windows.Forms.Panel()
        Me.LabelCurrentRange = New System.Windows.Forms.Label()
        Me.LabelDummyBar = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.txtOhM.Name = "txtOhM"
        Me.txtOhM.Location = New System.Drawing.Point(300, 4)
        Me.txtOhM.Size = New System.Drawing.Size(200, 22)
        Me.EnableCheck.Name = "EnableCheck"
        Me.EnableCheck.Text = "EnableCheck"
        Me.EnableCheck.Location = New System.Drawing.Point(10, 4)
        Me.EnableCheck.Size = New System.Drawing.Size(120, 22)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Location = New System.Drawing.Point(10, 100)
        Me.ContentPanel.Size = New System.Drawing.Size(300, 480)
        Me.VolumeTrack.Name = "VolumeTrack"
        Me.VolumeTrack.Location = New System.Drawing.Point(140, 0)
        Me.VolumeTrack.Size = New System.Drawing.Size(150, 28)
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
        Me.HeaderPanel.Location = New System.Drawing.Point(310, 30)
        Me.HeaderPanel.Size = New System.Drawing.Size(860, 60)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Text = "NameLabel"
        Me.NameLabel.Location = New System.Drawing.Point(10, 20)
        Me.NameLabel.Size = New System.Drawing.Size(120, 20)
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Text = "PathLabel"
        Me.PathLabel.Location = New System.Drawing.Point(10, 46)
        Me.PathLabel.Size = New System.Drawing.Size(120, 20)
        Me.SizeLabel.Name = "SizeLabel"
        Me.SizeLabel.Text = "SizeLabel"
        Me.SizeLabel.Location = New System.Drawing.Point(10, 72)
        Me.SizeLabel.Size = New System.Drawing.Size(120, 20)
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
        Me.VerticalScroll.Location = New System.Drawing.Point(1172, 100)
        Me.VerticalScroll.Size = New System.Drawing.Size(17, 480)
        Me.HorizontalScroll.Name = "HorizontalScroll"
        Me.HorizontalScroll.Location = New System.Drawing.Point(310, 582)
        Me.HorizontalScroll.Size = New System.Drawing.Size(860, 17)
        Me.ItemMenu.Name = "ItemMenu"
        Me.CaptionOneLabel.Name = "CaptionOneLabel"
        Me.CaptionOneLabel.Text = "CaptionOneLabel"
        Me.CaptionOneLabel.Location = New System.Drawing.Point(10, 226)
        Me.CaptionOneLabel.Size = New System.Drawing.Size(120, 20)
        Me.CaptionTwoLabel.Name = "CaptionTwoLabel"
        Me.CaptionTwoLabel.Text = "CaptionTwoLabel"
        Me.CaptionTwoLabel.Location = New System.Drawing.Point(10, 252)
        Me.CaptionTwoLabel.Size = New System.Drawing.Size(120, 20)
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Text = "abee"
        Me.mnuLoeschen.Name = "mnuLoeschen"
        Me.mnuLoeschen.Text = "abef"
        Me.mnuFarbeUebernehmen.Name = "mnuFarbeUebernehmen"
        Me.mnuFarbeUebernehmen.Text = "abeg"
        Me.mnuLetzteZeile.Name = "mnuLetzteZeile"
        Me.mnuLetzteZeile.Text = "abei"
        Me.mnuKopieren.Name = "mnuKopieren"
        Me.mnuKopieren.Text = "abfk"
        Me.mnuEinfuegen.Name = "mnuEinfuegen"
        Me.mnuEinfuegen.Text = "abfl"
        Me.mnuBalkenAuswaehlen.Name = "mnuBalkenAuswaehlen"
        Me.mnuBalkenAuswaehlen.Text = "abfm"
        Me.mnuAuswahlAufheben.Name = "mnuAuswahlAufheben"
        Me.mnuAuswahlAufheben.Text = "abfn"
        Me.mnuFarbeWaehlen.Name = "mnuFarbeWaehlen"
        Me.mnuFarbeWaehlen.Text = "abfo"
        Me.cboGewerk.Name = "cboGewerk"
        Me.cboGewerk.Location = New System.Drawing.Point(720, 4)
        Me.cboGewerk.Size = New System.Drawing.Size(160, 22)
        Me.PanelTimeline.Name = "PanelTimeline"
        Me.PanelTimeline.Location = New System.Drawing.Point(310, 100)
        Me.PanelTimeline.Size = New System.Drawing.Size(860, 480)
        Me.LabelCurrentRange.Name = "LabelCurrentRange"
        Me.LabelCurrentRange.Text = "LabelCurrentRange"
        Me.LabelCurrentRange.Location = New System.Drawing.Point(510, 4)
        Me.LabelCurrentRange.Size = New System.Drawing.Size(200, 22)
        Me.LabelDummyBar.Name = "LabelDummyBar"
        Me.LabelDummyBar.Text = "LabelDummyBar"
        Me.LabelDummyBar.Location = New System.Drawing.Point(10, 20)
        Me.LabelDummyBar.Size = New System.Drawing.Size(120, 20)
        Me.Controls.Add(Me.txtOhM)
        Me.Controls.Add(Me.EnableCheck)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.VolumeTrack)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.VerticalScroll)
        Me.Controls.Add(Me.HorizontalScroll)
        Me.Controls.Add(Me.cboGewerk)
        Me.Controls.Add(Me.PanelTimeline)
        Me.Controls.Add(Me.LabelCurrentRange)
        Me.ContentPanel.Controls.Add(Me.ValueLabel)
        Me.ContentPanel.Controls.Add(Me.ResetButton)
        Me.ContentPanel.Controls.Add(Me.HelpButton)
        Me.ContentPanel.Controls.Add(Me.ProfileCombo)
        Me.ContentPanel.Controls.Add(Me.ClearButton)
        Me.ContentPanel.Controls.Add(Me.ShowHiddenCheck)
        Me.ContentPanel.Controls.Add(Me.CompressCheck)
        Me.ContentPanel.Controls.Add(Me.CaptionOneLabel)
        Me.ContentPanel.Controls.Add(Me.CaptionTwoLabel)
        Me.HeaderPanel.Controls.Add(Me.NameLabel)
        Me.HeaderPanel.Controls.Add(Me.PathLabel)
        Me.HeaderPanel.Controls.Add(Me.SizeLabel)
        Me.ItemMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInfo, Me.mnuLoeschen, Me.mnuFarbeUebernehmen, Me.mnuLetzteZeile, Me.mnuKopieren, Me.mnuEinfuegen, Me.mnuBalkenAuswaehlen, Me.mnuAuswahlAufheben, Me.mnuFarbeWaehlen})
        Me.PanelTimeline.Controls.Add(Me.LabelDummyBar)
        Me.ClientSize = New System.Drawing.Size(1200, 700)
        Me.Name = "frmSigeSeldarioAlternative"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
