' The window's InitializeComponent (BeginProcessForm.Designer.vb calls it, no piece had it): the controls
' of the live set (BeginProcessForm.Fields.Designer.vb, BeginProcessForm.vb) and those the code names, laid out plainly.
Partial Class BeginProcessForm

    Friend WithEvents ExtraMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents picFilm As System.Windows.Forms.PictureBox
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ShowProgressButton As System.Windows.Forms.Button
    Friend WithEvents HideProgressButton As System.Windows.Forms.Button
    Friend WithEvents DataInputA As System.Windows.Forms.TextBox
    Friend WithEvents DataInputB As System.Windows.Forms.TextBox
    Friend WithEvents pnlBegehungsbereiche As System.Windows.Forms.Panel
    Friend WithEvents lblBereichHeader As System.Windows.Forms.Label
    Friend WithEvents cbofSgpAuswahlVorbereitung As System.Windows.Forms.ComboBox
    Friend WithEvents pnlBereiche As System.Windows.Forms.Panel
    Friend WithEvents BereicheList As System.Windows.Forms.ListBox
    Friend WithEvents objBO_s As System.Windows.Forms.Label
    Friend WithEvents CreateReportItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkSelectedItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkTextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmSaveItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If _components Is Nothing Then _components = New System.ComponentModel.Container()
        Me.ExtraMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.PairButtons = New Wegweiser.jvZweiButtons()
        Me.PrimaryLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.DataItemValue = New lorreVel.jvDatum()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.ProcessLabel = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox()
        Me.picFilm = New System.Windows.Forms.PictureBox()
        Me.btnDokumente = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.HoverButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FirstButton2 = New System.Windows.Forms.Button()
        Me.SecondButton2 = New System.Windows.Forms.Button()
        Me.SecondaryOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SeventhHoverButton = New System.Windows.Forms.Button()
        Me.EighthHoverButton = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.PrintOptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.FooterGroup = New System.Windows.Forms.GroupBox()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.ShowProgressButton = New System.Windows.Forms.Button()
        Me.HideProgressButton = New System.Windows.Forms.Button()
        Me.MobileExpGroup = New System.Windows.Forms.GroupBox()
        Me.DataInputA = New System.Windows.Forms.TextBox()
        Me.DataInputB = New System.Windows.Forms.TextBox()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.DataGrid = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.pnlBegehungsbereiche = New System.Windows.Forms.Panel()
        Me.lblBereichHeader = New System.Windows.Forms.Label()
        Me.cbofSgpAuswahlVorbereitung = New System.Windows.Forms.ComboBox()
        Me.pnlBereiche = New System.Windows.Forms.Panel()
        Me.BereicheList = New System.Windows.Forms.ListBox()
        Me.objBO_s = New System.Windows.Forms.Label()
        Me.CreateReportItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkSelectedItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkTextItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfirmSaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me._components)
        Me.SpellChecker = New C1.Win.C1SpellChecker.C1SpellChecker()
        Me.SuspendLayout()
        Me.PairButtons.Name = "PairButtons"
        Me.PairButtons.Location = New System.Drawing.Point(10, 40)
        Me.PairButtons.Size = New System.Drawing.Size(330, 40)
        Me.PrimaryLabel.Name = "PrimaryLabel"
        Me.PrimaryLabel.Text = "PrimaryLabel"
        Me.PrimaryLabel.Location = New System.Drawing.Point(10, 86)
        Me.PrimaryLabel.Size = New System.Drawing.Size(120, 20)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Location = New System.Drawing.Point(10, 112)
        Me.NameTextBox.Size = New System.Drawing.Size(160, 22)
        Me.SecondaryLabel.Name = "SecondaryLabel"
        Me.SecondaryLabel.Text = "SecondaryLabel"
        Me.SecondaryLabel.Location = New System.Drawing.Point(10, 140)
        Me.SecondaryLabel.Size = New System.Drawing.Size(120, 20)
        Me.PathTextBox.Name = "PathTextBox"
        Me.PathTextBox.Location = New System.Drawing.Point(10, 166)
        Me.PathTextBox.Size = New System.Drawing.Size(160, 22)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Text = "StatusLabel"
        Me.StatusLabel.Location = New System.Drawing.Point(10, 194)
        Me.StatusLabel.Size = New System.Drawing.Size(120, 20)
        Me.DataItemValue.Name = "DataItemValue"
        Me.DataItemValue.Location = New System.Drawing.Point(10, 220)
        Me.DataItemValue.Size = New System.Drawing.Size(150, 22)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Text = "HintLabel"
        Me.HintLabel.Location = New System.Drawing.Point(10, 248)
        Me.HintLabel.Size = New System.Drawing.Size(120, 20)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Text = "CaptionLabel"
        Me.CaptionLabel.Location = New System.Drawing.Point(10, 274)
        Me.CaptionLabel.Size = New System.Drawing.Size(120, 20)
        Me.DetailLabel.Name = "DetailLabel"
        Me.DetailLabel.Text = "DetailLabel"
        Me.DetailLabel.Location = New System.Drawing.Point(10, 300)
        Me.DetailLabel.Size = New System.Drawing.Size(120, 20)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Text = "CountLabel"
        Me.CountLabel.Location = New System.Drawing.Point(10, 326)
        Me.CountLabel.Size = New System.Drawing.Size(120, 20)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Text = "TotalLabel"
        Me.TotalLabel.Location = New System.Drawing.Point(10, 352)
        Me.TotalLabel.Size = New System.Drawing.Size(120, 20)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Text = "NoteLabel"
        Me.NoteLabel.Location = New System.Drawing.Point(10, 378)
        Me.NoteLabel.Size = New System.Drawing.Size(120, 20)
        Me.ProcessLabel.Name = "ProcessLabel"
        Me.ProcessLabel.Text = "ProcessLabel"
        Me.ProcessLabel.Location = New System.Drawing.Point(10, 404)
        Me.ProcessLabel.Size = New System.Drawing.Size(120, 20)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Location = New System.Drawing.Point(10, 430)
        Me.ProgressBar.Size = New System.Drawing.Size(200, 20)
        Me.PreviewPictureBox.Name = "PreviewPictureBox"
        Me.PreviewPictureBox.Location = New System.Drawing.Point(10, 456)
        Me.PreviewPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.picFilm.Name = "picFilm"
        Me.picFilm.Location = New System.Drawing.Point(10, 494)
        Me.picFilm.Size = New System.Drawing.Size(32, 32)
        Me.btnDokumente.Name = "btnDokumente"
        Me.btnDokumente.Text = "xxd"
        Me.btnDokumente.Location = New System.Drawing.Point(10, 532)
        Me.btnDokumente.Size = New System.Drawing.Size(100, 26)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Text = "OptionsGroup"
        Me.OptionsGroup.Location = New System.Drawing.Point(350, 40)
        Me.OptionsGroup.Size = New System.Drawing.Size(300, 100)
        Me.FirstButton.Name = "FirstButton"
        Me.FirstButton.Text = "FirstButton"
        Me.FirstButton.Location = New System.Drawing.Point(10, 20)
        Me.FirstButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondButton.Name = "SecondButton"
        Me.SecondButton.Text = "SecondButton"
        Me.SecondButton.Location = New System.Drawing.Point(10, 52)
        Me.SecondButton.Size = New System.Drawing.Size(100, 26)
        Me.HoverButton.Name = "HoverButton"
        Me.HoverButton.Text = "HoverButton"
        Me.HoverButton.Location = New System.Drawing.Point(10, 84)
        Me.HoverButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirdButton.Name = "ThirdButton"
        Me.ThirdButton.Text = "ThirdButton"
        Me.ThirdButton.Location = New System.Drawing.Point(10, 116)
        Me.ThirdButton.Size = New System.Drawing.Size(100, 26)
        Me.FourthButton.Name = "FourthButton"
        Me.FourthButton.Text = "FourthButton"
        Me.FourthButton.Location = New System.Drawing.Point(10, 148)
        Me.FourthButton.Size = New System.Drawing.Size(100, 26)
        Me.FirstButton2.Name = "FirstButton2"
        Me.FirstButton2.Text = "FirstButton2"
        Me.FirstButton2.Location = New System.Drawing.Point(10, 180)
        Me.FirstButton2.Size = New System.Drawing.Size(100, 26)
        Me.SecondButton2.Name = "SecondButton2"
        Me.SecondButton2.Text = "SecondButton2"
        Me.SecondButton2.Location = New System.Drawing.Point(10, 212)
        Me.SecondButton2.Size = New System.Drawing.Size(100, 26)
        Me.SecondaryOptionsGroup.Name = "SecondaryOptionsGroup"
        Me.SecondaryOptionsGroup.Text = "SecondaryOptionsGroup"
        Me.SecondaryOptionsGroup.Location = New System.Drawing.Point(350, 146)
        Me.SecondaryOptionsGroup.Size = New System.Drawing.Size(300, 100)
        Me.FifthButton.Name = "FifthButton"
        Me.FifthButton.Text = "FifthButton"
        Me.FifthButton.Location = New System.Drawing.Point(10, 20)
        Me.FifthButton.Size = New System.Drawing.Size(100, 26)
        Me.SixthButton.Name = "SixthButton"
        Me.SixthButton.Text = "SixthButton"
        Me.SixthButton.Location = New System.Drawing.Point(10, 52)
        Me.SixthButton.Size = New System.Drawing.Size(100, 26)
        Me.SeventhHoverButton.Name = "SeventhHoverButton"
        Me.SeventhHoverButton.Text = "SeventhHoverButton"
        Me.SeventhHoverButton.Location = New System.Drawing.Point(10, 84)
        Me.SeventhHoverButton.Size = New System.Drawing.Size(100, 26)
        Me.EighthHoverButton.Name = "EighthHoverButton"
        Me.EighthHoverButton.Text = "EighthHoverButton"
        Me.EighthHoverButton.Location = New System.Drawing.Point(10, 116)
        Me.EighthHoverButton.Size = New System.Drawing.Size(100, 26)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Text = "ReportButton"
        Me.ReportButton.Location = New System.Drawing.Point(10, 148)
        Me.ReportButton.Size = New System.Drawing.Size(100, 26)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "ResetButton"
        Me.ResetButton.Location = New System.Drawing.Point(10, 180)
        Me.ResetButton.Size = New System.Drawing.Size(100, 26)
        Me.PrintOptionsGroup.Name = "PrintOptionsGroup"
        Me.PrintOptionsGroup.Text = "PrintOptionsGroup"
        Me.PrintOptionsGroup.Location = New System.Drawing.Point(350, 252)
        Me.PrintOptionsGroup.Size = New System.Drawing.Size(300, 100)
        Me.FirstRadioButton.Name = "FirstRadioButton"
        Me.FirstRadioButton.Text = "FirstRadioButton"
        Me.FirstRadioButton.Location = New System.Drawing.Point(10, 20)
        Me.FirstRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.SecondRadioButton.Name = "SecondRadioButton"
        Me.SecondRadioButton.Text = "SecondRadioButton"
        Me.SecondRadioButton.Location = New System.Drawing.Point(10, 48)
        Me.SecondRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.ThirdRadioButton.Name = "ThirdRadioButton"
        Me.ThirdRadioButton.Text = "ThirdRadioButton"
        Me.ThirdRadioButton.Location = New System.Drawing.Point(10, 76)
        Me.ThirdRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.FooterGroup.Name = "FooterGroup"
        Me.FooterGroup.Text = "FooterGroup"
        Me.FooterGroup.Location = New System.Drawing.Point(350, 358)
        Me.FooterGroup.Size = New System.Drawing.Size(300, 100)
        Me.NinthButton.Name = "NinthButton"
        Me.NinthButton.Text = "NinthButton"
        Me.NinthButton.Location = New System.Drawing.Point(10, 20)
        Me.NinthButton.Size = New System.Drawing.Size(100, 26)
        Me.ShowProgressButton.Name = "ShowProgressButton"
        Me.ShowProgressButton.Text = "ShowProgressButton"
        Me.ShowProgressButton.Location = New System.Drawing.Point(10, 52)
        Me.ShowProgressButton.Size = New System.Drawing.Size(100, 26)
        Me.HideProgressButton.Name = "HideProgressButton"
        Me.HideProgressButton.Text = "HideProgressButton"
        Me.HideProgressButton.Location = New System.Drawing.Point(10, 84)
        Me.HideProgressButton.Size = New System.Drawing.Size(100, 26)
        Me.MobileExpGroup.Name = "MobileExpGroup"
        Me.MobileExpGroup.Text = "MobileExpGroup"
        Me.MobileExpGroup.Location = New System.Drawing.Point(660, 40)
        Me.MobileExpGroup.Size = New System.Drawing.Size(300, 100)
        Me.DataInputA.Name = "DataInputA"
        Me.DataInputA.Location = New System.Drawing.Point(10, 20)
        Me.DataInputA.Size = New System.Drawing.Size(160, 22)
        Me.DataInputB.Name = "DataInputB"
        Me.DataInputB.Location = New System.Drawing.Point(10, 48)
        Me.DataInputB.Size = New System.Drawing.Size(160, 22)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Location = New System.Drawing.Point(970, 40)
        Me.ContentPanel.Size = New System.Drawing.Size(760, 560)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.Location = New System.Drawing.Point(10, 20)
        Me.DataGrid.Size = New System.Drawing.Size(740, 540)
        Me.pnlBegehungsbereiche.Name = "pnlBegehungsbereiche"
        Me.pnlBegehungsbereiche.Location = New System.Drawing.Point(1740, 40)
        Me.pnlBegehungsbereiche.Size = New System.Drawing.Size(300, 160)
        Me.lblBereichHeader.Name = "lblBereichHeader"
        Me.lblBereichHeader.Text = "lblBereichHeader"
        Me.lblBereichHeader.Location = New System.Drawing.Point(10, 20)
        Me.lblBereichHeader.Size = New System.Drawing.Size(120, 20)
        Me.cbofSgpAuswahlVorbereitung.Name = "cbofSgpAuswahlVorbereitung"
        Me.cbofSgpAuswahlVorbereitung.Location = New System.Drawing.Point(10, 46)
        Me.cbofSgpAuswahlVorbereitung.Size = New System.Drawing.Size(160, 22)
        Me.pnlBereiche.Name = "pnlBereiche"
        Me.pnlBereiche.Location = New System.Drawing.Point(10, 74)
        Me.pnlBereiche.Size = New System.Drawing.Size(280, 100)
        Me.BereicheList.Name = "BereicheList"
        Me.BereicheList.Location = New System.Drawing.Point(10, 20)
        Me.BereicheList.Size = New System.Drawing.Size(260, 80)
        Me.objBO_s.Name = "objBO_s"
        Me.objBO_s.Text = "objBO_s"
        Me.objBO_s.Location = New System.Drawing.Point(1740, 206)
        Me.objBO_s.Size = New System.Drawing.Size(300, 60)
        Me.CreateReportItem.Name = "CreateReportItem"
        Me.CreateReportItem.Text = "CreateReportItem"
        Me.MarkSelectedItem.Name = "MarkSelectedItem"
        Me.MarkSelectedItem.Text = "MarkSelectedItem"
        Me.MarkTextItem.Name = "MarkTextItem"
        Me.MarkTextItem.Text = "MarkTextItem"
        Me.ConfirmSaveItem.Name = "ConfirmSaveItem"
        Me.ConfirmSaveItem.Text = "ConfirmSaveItem"
        Me.ExtraMenuStrip.Name = "ExtraMenuStrip"
        Me.Controls.Add(Me.PairButtons)
        Me.Controls.Add(Me.PrimaryLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.SecondaryLabel)
        Me.Controls.Add(Me.PathTextBox)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.DataItemValue)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.TotalLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.ProcessLabel)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.PreviewPictureBox)
        Me.Controls.Add(Me.picFilm)
        Me.Controls.Add(Me.btnDokumente)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.SecondaryOptionsGroup)
        Me.Controls.Add(Me.PrintOptionsGroup)
        Me.Controls.Add(Me.FooterGroup)
        Me.Controls.Add(Me.MobileExpGroup)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.pnlBegehungsbereiche)
        Me.Controls.Add(Me.objBO_s)
        Me.Controls.Add(Me.ExtraMenuStrip)
        Me.OptionsGroup.Controls.Add(Me.FirstButton)
        Me.OptionsGroup.Controls.Add(Me.SecondButton)
        Me.OptionsGroup.Controls.Add(Me.HoverButton)
        Me.OptionsGroup.Controls.Add(Me.ThirdButton)
        Me.OptionsGroup.Controls.Add(Me.FourthButton)
        Me.OptionsGroup.Controls.Add(Me.FirstButton2)
        Me.OptionsGroup.Controls.Add(Me.SecondButton2)
        Me.SecondaryOptionsGroup.Controls.Add(Me.FifthButton)
        Me.SecondaryOptionsGroup.Controls.Add(Me.SixthButton)
        Me.SecondaryOptionsGroup.Controls.Add(Me.SeventhHoverButton)
        Me.SecondaryOptionsGroup.Controls.Add(Me.EighthHoverButton)
        Me.SecondaryOptionsGroup.Controls.Add(Me.ReportButton)
        Me.SecondaryOptionsGroup.Controls.Add(Me.ResetButton)
        Me.PrintOptionsGroup.Controls.Add(Me.FirstRadioButton)
        Me.PrintOptionsGroup.Controls.Add(Me.SecondRadioButton)
        Me.PrintOptionsGroup.Controls.Add(Me.ThirdRadioButton)
        Me.FooterGroup.Controls.Add(Me.NinthButton)
        Me.FooterGroup.Controls.Add(Me.ShowProgressButton)
        Me.FooterGroup.Controls.Add(Me.HideProgressButton)
        Me.MobileExpGroup.Controls.Add(Me.DataInputA)
        Me.MobileExpGroup.Controls.Add(Me.DataInputB)
        Me.ContentPanel.Controls.Add(Me.DataGrid)
        Me.pnlBegehungsbereiche.Controls.Add(Me.lblBereichHeader)
        Me.pnlBegehungsbereiche.Controls.Add(Me.cbofSgpAuswahlVorbereitung)
        Me.pnlBegehungsbereiche.Controls.Add(Me.pnlBereiche)
        Me.pnlBereiche.Controls.Add(Me.BereicheList)
        Me.ExtraMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateReportItem, Me.MarkSelectedItem, Me.MarkTextItem, Me.ConfirmSaveItem})
        Me.ClientSize = New System.Drawing.Size(1200, 720)
        ' frmSigeDirektstart picks the view by the active child's TabIndex: 3 is the inspections.
        Me.TabIndex = 3
        Me.Name = "BeginProcessForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
