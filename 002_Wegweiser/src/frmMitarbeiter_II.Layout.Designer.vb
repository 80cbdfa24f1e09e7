' The layout of the employee window: no designer file of the window has it, so the controls the
' window's code names are created here, laid out plainly on three tabs (master data; qualifications
' and instruction proofs; check-ups, PPE, equipment and deployment).
Partial Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ' Controls the code names that no other piece of the window declares.
    Friend WithEvents btnTodayVorsorge As System.Windows.Forms.Button
    Friend WithEvents btnOpenVorsorge As System.Windows.Forms.Button
    Friend WithEvents btnOpenUnterweisung As System.Windows.Forms.Button
    Friend WithEvents btnOpenEignung As System.Windows.Forms.Button
    Friend WithEvents btnTodayEignung As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents PrintFirstListButton As System.Windows.Forms.Button
    Friend WithEvents PrintSecondListButton As System.Windows.Forms.Button
    Friend WithEvents EditEquipmentButton As System.Windows.Forms.Button
    Friend WithEvents DeleteQualiButton As System.Windows.Forms.Button
    Friend WithEvents MenuAction3Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAction4Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAction5Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAction6Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenSchulungMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintQualiMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintUnterweisungMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddQualiButton As System.Windows.Forms.Button
    Friend WithEvents AddVerificationButton As System.Windows.Forms.Button
    Friend WithEvents DeleteVerificationButton As System.Windows.Forms.Button
    Friend WithEvents QuestionnaireButton As System.Windows.Forms.Button
    Friend WithEvents PrintStaffReportButton As System.Windows.Forms.Button
    Friend WithEvents PrintDetailedReportButton As System.Windows.Forms.Button
    Friend WithEvents FullReportButton As System.Windows.Forms.Button
    Friend WithEvents AddCourseButton As System.Windows.Forms.Button
    Friend WithEvents AddEquipmentButton As System.Windows.Forms.Button
    Friend WithEvents EditPsaButton As System.Windows.Forms.Button
    Friend WithEvents DeletePsaButton As System.Windows.Forms.Button
    Friend WithEvents EditUNachweisButton As System.Windows.Forms.Button
    Friend WithEvents EditQualiButton As System.Windows.Forms.Button
    Friend WithEvents SaveTasksButton As System.Windows.Forms.Button
    Friend WithEvents DeploymentStatusGrid As System.Windows.Forms.DataGridView
    Friend WithEvents dgvMbK As System.Windows.Forms.DataGridView
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NinthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TenthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPanel As System.Windows.Forms.Panel
    Friend WithEvents PhotoBox As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoButton As System.Windows.Forms.Button
    Friend WithEvents PhotoPathButton As System.Windows.Forms.Button
    Friend WithEvents PhotoInfoLabel As System.Windows.Forms.Label
    Friend WithEvents pnlAnchor As System.Windows.Forms.Panel
    Friend WithEvents pnlOverlay As System.Windows.Forms.Panel
    Friend WithEvents ShowDeletedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents chkZahnarztInLetzen12Monaten As System.Windows.Forms.CheckBox
    Friend WithEvents cbZuordnungKomplett As System.Windows.Forms.CheckBox
    Friend WithEvents ActiveOnlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FilterCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents chkNurPeriod As System.Windows.Forms.CheckBox
    Friend WithEvents FifthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.TitleLabel = New TitleLabelControl()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.DragDropButton = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TwoButtonsControl = New jvZweiButtons()
        Me.MainTabPage = New System.Windows.Forms.TabPage()
        Me.SecondTabPage = New System.Windows.Forms.TabPage()
        Me.ThirdTabPage = New System.Windows.Forms.TabPage()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.FirstTextBox = New System.Windows.Forms.TextBox()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.SecondTextBox = New System.Windows.Forms.TextBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.ThirdTextBox = New System.Windows.Forms.TextBox()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.FourthTextBox = New System.Windows.Forms.TextBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.FifthTextBox = New System.Windows.Forms.TextBox()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.SixthTextBox = New System.Windows.Forms.TextBox()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.SeventhTextBox = New System.Windows.Forms.TextBox()
        Me.EighthLabel = New System.Windows.Forms.Label()
        Me.EighthTextBox = New System.Windows.Forms.TextBox()
        Me.NinthLabel = New System.Windows.Forms.Label()
        Me.NinthTextBox = New System.Windows.Forms.TextBox()
        Me.TenthLabel = New System.Windows.Forms.Label()
        Me.TenthTextBox = New System.Windows.Forms.TextBox()
        Me.EleventhLabel = New System.Windows.Forms.Label()
        Me.ItemComboBox = New System.Windows.Forms.ComboBox()
        Me.MainLabel = New System.Windows.Forms.Label()
        Me.MainTextBox = New System.Windows.Forms.TextBox()
        Me.EmailTextBox = New System.Windows.Forms.TextBox()
        Me.KeyNavigationTextBox = New System.Windows.Forms.TextBox()
        Me.FirstDatum = New lorreVel.jvDatum()
        Me.SecondDatum = New lorreVel.jvDatum()
        Me.DatumControl = New lorreVel.jvDatum()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.FirstOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.ThirdOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.FirstCheckBox = New System.Windows.Forms.CheckBox()
        Me.SecondCheckBox = New System.Windows.Forms.CheckBox()
        Me.ThirdCheckBox = New System.Windows.Forms.CheckBox()
        Me.FourthCheckBox = New System.Windows.Forms.CheckBox()
        Me.FifthCheckBox = New System.Windows.Forms.CheckBox()
        Me.chkZahnarztInLetzen12Monaten = New System.Windows.Forms.CheckBox()
        Me.cbZuordnungKomplett = New System.Windows.Forms.CheckBox()
        Me.ShowDeletedCheckBox = New System.Windows.Forms.CheckBox()
        Me.pnlAnchor = New System.Windows.Forms.Panel()
        Me.PhotoPanel = New System.Windows.Forms.Panel()
        Me.pnlOverlay = New System.Windows.Forms.Panel()
        Me.PhotoBox = New System.Windows.Forms.PictureBox()
        Me.PhotoButton = New System.Windows.Forms.Button()
        Me.PhotoPathButton = New System.Windows.Forms.Button()
        Me.PhotoInfoLabel = New System.Windows.Forms.Label()
        Me.LeaveWatchedGrid = New System.Windows.Forms.DataGridView()
        Me.QuestionnaireButton = New System.Windows.Forms.Button()
        Me.PrintStaffReportButton = New System.Windows.Forms.Button()
        Me.PrintDetailedReportButton = New System.Windows.Forms.Button()
        Me.FullReportButton = New System.Windows.Forms.Button()
        Me.dgvQuali = New System.Windows.Forms.DataGridView()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.ActionButton14 = New System.Windows.Forms.Button()
        Me.AddQualiButton = New System.Windows.Forms.Button()
        Me.DeleteQualiButton = New System.Windows.Forms.Button()
        Me.EditQualiButton = New System.Windows.Forms.Button()
        Me.FilterCheckBox = New System.Windows.Forms.CheckBox()
        Me.DetailGrid = New System.Windows.Forms.DataGridView()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.ActionButton15 = New System.Windows.Forms.Button()
        Me.AddVerificationButton = New System.Windows.Forms.Button()
        Me.DeleteVerificationButton = New System.Windows.Forms.Button()
        Me.EditUNachweisButton = New System.Windows.Forms.Button()
        Me.SummaryGrid = New System.Windows.Forms.DataGridView()
        Me.ActionButton10 = New System.Windows.Forms.Button()
        Me.ActionButton17 = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.HoverButton = New System.Windows.Forms.Button()
        Me.ReviewGrid = New System.Windows.Forms.DataGridView()
        Me.ActionButton11 = New System.Windows.Forms.Button()
        Me.ActionButton16 = New System.Windows.Forms.Button()
        Me.btnOpenUnterweisung = New System.Windows.Forms.Button()
        Me.SaveTasksButton = New System.Windows.Forms.Button()
        Me.ActionButton13 = New System.Windows.Forms.Button()
        Me.chkNurPeriod = New System.Windows.Forms.CheckBox()
        Me.ArchiveGrid = New System.Windows.Forms.DataGridView()
        Me.ActionButton09 = New System.Windows.Forms.Button()
        Me.ActionButton07 = New System.Windows.Forms.Button()
        Me.ActionButton08 = New System.Windows.Forms.Button()
        Me.ActionButton03 = New System.Windows.Forms.Button()
        Me.btnOpenVorsorge = New System.Windows.Forms.Button()
        Me.btnTodayVorsorge = New System.Windows.Forms.Button()
        Me.PrintFirstListButton = New System.Windows.Forms.Button()
        Me.chkFilter = New System.Windows.Forms.CheckBox()
        Me.HistoryGrid = New System.Windows.Forms.DataGridView()
        Me.ActionButton05 = New System.Windows.Forms.Button()
        Me.ActionButton04 = New System.Windows.Forms.Button()
        Me.ActionButton06 = New System.Windows.Forms.Button()
        Me.ActionButton02 = New System.Windows.Forms.Button()
        Me.btnOpenEignung = New System.Windows.Forms.Button()
        Me.btnTodayEignung = New System.Windows.Forms.Button()
        Me.PrintSecondListButton = New System.Windows.Forms.Button()
        Me.ActionButton01 = New System.Windows.Forms.Button()
        Me.dgvMbK = New System.Windows.Forms.DataGridView()
        Me.ThirdActionButton = New System.Windows.Forms.Button()
        Me.FourthActionButton = New System.Windows.Forms.Button()
        Me.SecondActionButton = New System.Windows.Forms.Button()
        Me.ActionButton12 = New System.Windows.Forms.Button()
        Me.EditPsaButton = New System.Windows.Forms.Button()
        Me.DeletePsaButton = New System.Windows.Forms.Button()
        Me.RosterGrid = New System.Windows.Forms.DataGridView()
        Me.EighthActionButton = New System.Windows.Forms.Button()
        Me.SixthActionButton = New System.Windows.Forms.Button()
        Me.SeventhActionButton = New System.Windows.Forms.Button()
        Me.FifthActionButton = New System.Windows.Forms.Button()
        Me.AddEquipmentButton = New System.Windows.Forms.Button()
        Me.EditEquipmentButton = New System.Windows.Forms.Button()
        Me.ActiveOnlyCheckBox = New System.Windows.Forms.CheckBox()
        Me.DeploymentStatusGrid = New System.Windows.Forms.DataGridView()
        Me.AddCourseButton = New System.Windows.Forms.Button()
        Me.dgvPersEinsatz = New System.Windows.Forms.DataGridView()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextMenuFirstItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuFirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuSecondItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuThirdItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuFourthItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuSecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolFirstItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolFirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSecondItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolThirdItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolFourthItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolSecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.OpenSchulungMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintQualiMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintUnterweisungMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAction3Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAction4Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAction5Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuAction6Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainTabControl.SuspendLayout()
        Me.SuspendLayout()
        Me.ContextMenu.Name = "ContextMenu"
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuFirstItem, Me.ContextMenuFirstSeparator, Me.ContextMenuSecondItem, Me.ContextMenuThirdItem, Me.ContextMenuFourthItem, Me.ContextMenuSecondSeparator})
        Me.ContextMenuFirstItem.Name = "ContextMenuFirstItem"
        Me.ContextMenuFirstSeparator.Name = "ContextMenuFirstSeparator"
        Me.ContextMenuSecondItem.Name = "ContextMenuSecondItem"
        Me.ContextMenuThirdItem.Name = "ContextMenuThirdItem"
        Me.ContextMenuFourthItem.Name = "ContextMenuFourthItem"
        Me.ContextMenuSecondSeparator.Name = "ContextMenuSecondSeparator"
        Me.ToolContextMenu.Name = "ToolContextMenu"
        Me.ToolContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolFirstItem, Me.ToolFirstSeparator, Me.ToolSecondItem, Me.ToolThirdItem, Me.ToolFourthItem, Me.ToolSecondSeparator})
        Me.ToolFirstItem.Name = "ToolFirstItem"
        Me.ToolFirstSeparator.Name = "ToolFirstSeparator"
        Me.ToolSecondItem.Name = "ToolSecondItem"
        Me.ToolThirdItem.Name = "ToolThirdItem"
        Me.ToolFourthItem.Name = "ToolFourthItem"
        Me.ToolSecondSeparator.Name = "ToolSecondSeparator"
        Me.GridContextMenu.Name = "GridContextMenu"
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenSchulungMenuItem, Me.PrintQualiMenuItem, Me.PrintUnterweisungMenuItem, Me.MenuAction3Item, Me.MenuAction4Item, Me.MenuAction5Item, Me.MenuAction6Item})
        Me.OpenSchulungMenuItem.Name = "OpenSchulungMenuItem"
        Me.PrintQualiMenuItem.Name = "PrintQualiMenuItem"
        Me.PrintUnterweisungMenuItem.Name = "PrintUnterweisungMenuItem"
        Me.MenuAction3Item.Name = "MenuAction3Item"
        Me.MenuAction4Item.Name = "MenuAction4Item"
        Me.MenuAction5Item.Name = "MenuAction5Item"
        Me.MenuAction6Item.Name = "MenuAction6Item"
        '
        ' JvCboNavII1
        '
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 12)
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        '
        ' TitleLabel
        '
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Location = New System.Drawing.Point(12, 14)
        Me.TitleLabel.Size = New System.Drawing.Size(350, 26)
        Me.TitleLabel.Visible = False
        '
        ' TitleLabel2
        '
        Me.TitleLabel2.Name = "TitleLabel2"
        Me.TitleLabel2.Location = New System.Drawing.Point(380, 18)
        Me.TitleLabel2.Size = New System.Drawing.Size(300, 15)
        Me.TitleLabel2.BackColor = System.Drawing.Color.Transparent
        '
        ' LogoPictureBox
        '
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Location = New System.Drawing.Point(860, 12)
        Me.LogoPictureBox.Size = New System.Drawing.Size(24, 24)
        Me.LogoPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        '
        ' MainTabControl
        '
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.Location = New System.Drawing.Point(8, 48)
        Me.MainTabControl.Size = New System.Drawing.Size(884, 522)
        '
        ' DragDropButton
        '
        Me.DragDropButton.Name = "DragDropButton"
        Me.DragDropButton.Location = New System.Drawing.Point(12, 580)
        Me.DragDropButton.Size = New System.Drawing.Size(180, 34)
        Me.DragDropButton.UseVisualStyleBackColor = True
        Me.DragDropButton.AllowDrop = True
        '
        ' btnHelp
        '
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Location = New System.Drawing.Point(200, 580)
        Me.btnHelp.Size = New System.Drawing.Size(90, 34)
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        ' btnClose
        '
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Location = New System.Drawing.Point(296, 580)
        Me.btnClose.Size = New System.Drawing.Size(90, 34)
        Me.btnClose.UseVisualStyleBackColor = True
        '
        ' TwoButtonsControl
        '
        Me.TwoButtonsControl.Name = "TwoButtonsControl"
        Me.TwoButtonsControl.Location = New System.Drawing.Point(540, 578)
        Me.TwoButtonsControl.Size = New System.Drawing.Size(350, 36)
        '
        ' MainTabPage
        '
        Me.MainTabPage.Name = "MainTabPage"
        Me.MainTabPage.Size = New System.Drawing.Size(876, 494)
        Me.MainTabPage.UseVisualStyleBackColor = True
        '
        ' SecondTabPage
        '
        Me.SecondTabPage.Name = "SecondTabPage"
        Me.SecondTabPage.Size = New System.Drawing.Size(876, 494)
        Me.SecondTabPage.UseVisualStyleBackColor = True
        '
        ' ThirdTabPage
        '
        Me.ThirdTabPage.Name = "ThirdTabPage"
        Me.ThirdTabPage.Size = New System.Drawing.Size(876, 494)
        Me.ThirdTabPage.UseVisualStyleBackColor = True
        '
        ' FirstLabel
        '
        Me.FirstLabel.Name = "FirstLabel"
        Me.FirstLabel.Location = New System.Drawing.Point(8, 10)
        Me.FirstLabel.Size = New System.Drawing.Size(250, 15)
        Me.FirstLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' FirstTextBox
        '
        Me.FirstTextBox.Name = "FirstTextBox"
        Me.FirstTextBox.Location = New System.Drawing.Point(8, 26)
        Me.FirstTextBox.Size = New System.Drawing.Size(250, 21)
        Me.FirstTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' SecondLabel
        '
        Me.SecondLabel.Name = "SecondLabel"
        Me.SecondLabel.Location = New System.Drawing.Point(8, 54)
        Me.SecondLabel.Size = New System.Drawing.Size(250, 15)
        Me.SecondLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' SecondTextBox
        '
        Me.SecondTextBox.Name = "SecondTextBox"
        Me.SecondTextBox.Location = New System.Drawing.Point(8, 70)
        Me.SecondTextBox.Size = New System.Drawing.Size(250, 21)
        Me.SecondTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' ThirdLabel
        '
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Location = New System.Drawing.Point(8, 98)
        Me.ThirdLabel.Size = New System.Drawing.Size(250, 15)
        Me.ThirdLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' ThirdTextBox
        '
        Me.ThirdTextBox.Name = "ThirdTextBox"
        Me.ThirdTextBox.Location = New System.Drawing.Point(8, 114)
        Me.ThirdTextBox.Size = New System.Drawing.Size(250, 21)
        Me.ThirdTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' FourthLabel
        '
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Location = New System.Drawing.Point(8, 142)
        Me.FourthLabel.Size = New System.Drawing.Size(250, 15)
        Me.FourthLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' FourthTextBox
        '
        Me.FourthTextBox.Name = "FourthTextBox"
        Me.FourthTextBox.Location = New System.Drawing.Point(8, 158)
        Me.FourthTextBox.Size = New System.Drawing.Size(250, 21)
        Me.FourthTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' FifthLabel
        '
        Me.FifthLabel.Name = "FifthLabel"
        Me.FifthLabel.Location = New System.Drawing.Point(8, 186)
        Me.FifthLabel.Size = New System.Drawing.Size(250, 15)
        Me.FifthLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' FifthTextBox
        '
        Me.FifthTextBox.Name = "FifthTextBox"
        Me.FifthTextBox.Location = New System.Drawing.Point(8, 202)
        Me.FifthTextBox.Size = New System.Drawing.Size(250, 21)
        Me.FifthTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' SixthLabel
        '
        Me.SixthLabel.Name = "SixthLabel"
        Me.SixthLabel.Location = New System.Drawing.Point(8, 230)
        Me.SixthLabel.Size = New System.Drawing.Size(250, 15)
        Me.SixthLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' SixthTextBox
        '
        Me.SixthTextBox.Name = "SixthTextBox"
        Me.SixthTextBox.Location = New System.Drawing.Point(8, 246)
        Me.SixthTextBox.Size = New System.Drawing.Size(250, 21)
        Me.SixthTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' SeventhLabel
        '
        Me.SeventhLabel.Name = "SeventhLabel"
        Me.SeventhLabel.Location = New System.Drawing.Point(300, 10)
        Me.SeventhLabel.Size = New System.Drawing.Size(250, 15)
        Me.SeventhLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' SeventhTextBox
        '
        Me.SeventhTextBox.Name = "SeventhTextBox"
        Me.SeventhTextBox.Location = New System.Drawing.Point(300, 26)
        Me.SeventhTextBox.Size = New System.Drawing.Size(250, 21)
        Me.SeventhTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' EighthLabel
        '
        Me.EighthLabel.Name = "EighthLabel"
        Me.EighthLabel.Location = New System.Drawing.Point(300, 54)
        Me.EighthLabel.Size = New System.Drawing.Size(250, 15)
        Me.EighthLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' EighthTextBox
        '
        Me.EighthTextBox.Name = "EighthTextBox"
        Me.EighthTextBox.Location = New System.Drawing.Point(300, 70)
        Me.EighthTextBox.Size = New System.Drawing.Size(250, 21)
        Me.EighthTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' NinthLabel
        '
        Me.NinthLabel.Name = "NinthLabel"
        Me.NinthLabel.Location = New System.Drawing.Point(300, 98)
        Me.NinthLabel.Size = New System.Drawing.Size(250, 15)
        Me.NinthLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' NinthTextBox
        '
        Me.NinthTextBox.Name = "NinthTextBox"
        Me.NinthTextBox.Location = New System.Drawing.Point(300, 114)
        Me.NinthTextBox.Size = New System.Drawing.Size(250, 21)
        Me.NinthTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' TenthLabel
        '
        Me.TenthLabel.Name = "TenthLabel"
        Me.TenthLabel.Location = New System.Drawing.Point(300, 142)
        Me.TenthLabel.Size = New System.Drawing.Size(250, 15)
        Me.TenthLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' TenthTextBox
        '
        Me.TenthTextBox.Name = "TenthTextBox"
        Me.TenthTextBox.Location = New System.Drawing.Point(300, 158)
        Me.TenthTextBox.Size = New System.Drawing.Size(250, 21)
        Me.TenthTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' EleventhLabel
        '
        Me.EleventhLabel.Name = "EleventhLabel"
        Me.EleventhLabel.Location = New System.Drawing.Point(300, 186)
        Me.EleventhLabel.Size = New System.Drawing.Size(250, 15)
        Me.EleventhLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' ItemComboBox
        '
        Me.ItemComboBox.Name = "ItemComboBox"
        Me.ItemComboBox.Location = New System.Drawing.Point(300, 202)
        Me.ItemComboBox.Size = New System.Drawing.Size(250, 21)
        Me.ItemComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ItemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemComboBox.Items.AddRange(New Object() {ResourceStrings.LookupString(108893), ResourceStrings.LookupString(347764), ResourceStrings.LookupString(29327)})
        '
        ' MainLabel
        '
        Me.MainLabel.Name = "MainLabel"
        Me.MainLabel.Location = New System.Drawing.Point(300, 230)
        Me.MainLabel.Size = New System.Drawing.Size(250, 15)
        Me.MainLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' MainTextBox
        '
        Me.MainTextBox.Name = "MainTextBox"
        Me.MainTextBox.Location = New System.Drawing.Point(300, 246)
        Me.MainTextBox.Size = New System.Drawing.Size(250, 21)
        Me.MainTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' EmailTextBox
        '
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Location = New System.Drawing.Point(300, 274)
        Me.EmailTextBox.Size = New System.Drawing.Size(250, 21)
        Me.EmailTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' KeyNavigationTextBox
        '
        Me.KeyNavigationTextBox.Name = "KeyNavigationTextBox"
        Me.KeyNavigationTextBox.Location = New System.Drawing.Point(8, 274)
        Me.KeyNavigationTextBox.Size = New System.Drawing.Size(250, 111)
        Me.KeyNavigationTextBox.Multiline = True
        Me.KeyNavigationTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.KeyNavigationTextBox.AcceptsReturn = True
        Me.KeyNavigationTextBox.ContextMenuStrip = Me.ContextMenu
        '
        ' FirstDatum
        '
        Me.FirstDatum.Name = "FirstDatum"
        Me.FirstDatum.Location = New System.Drawing.Point(8, 392)
        Me.FirstDatum.Size = New System.Drawing.Size(150, 25)
        '
        ' SecondDatum
        '
        Me.SecondDatum.Name = "SecondDatum"
        Me.SecondDatum.Location = New System.Drawing.Point(164, 392)
        Me.SecondDatum.Size = New System.Drawing.Size(150, 25)
        '
        ' DatumControl
        '
        Me.DatumControl.Name = "DatumControl"
        Me.DatumControl.Location = New System.Drawing.Point(320, 392)
        Me.DatumControl.Size = New System.Drawing.Size(150, 25)
        '
        ' ContentPanel
        '
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Location = New System.Drawing.Point(560, 10)
        Me.ContentPanel.Size = New System.Drawing.Size(300, 100)
        '
        ' FirstOptionRadioButton
        '
        Me.FirstOptionRadioButton.Name = "FirstOptionRadioButton"
        Me.FirstOptionRadioButton.Location = New System.Drawing.Point(6, 6)
        Me.FirstOptionRadioButton.Size = New System.Drawing.Size(140, 20)
        Me.FirstOptionRadioButton.BackColor = System.Drawing.Color.Transparent
        '
        ' SecondOptionRadioButton
        '
        Me.SecondOptionRadioButton.Name = "SecondOptionRadioButton"
        Me.SecondOptionRadioButton.Location = New System.Drawing.Point(6, 30)
        Me.SecondOptionRadioButton.Size = New System.Drawing.Size(140, 20)
        Me.SecondOptionRadioButton.BackColor = System.Drawing.Color.Transparent
        '
        ' ThirdOptionRadioButton
        '
        Me.ThirdOptionRadioButton.Name = "ThirdOptionRadioButton"
        Me.ThirdOptionRadioButton.Location = New System.Drawing.Point(6, 54)
        Me.ThirdOptionRadioButton.Size = New System.Drawing.Size(140, 20)
        Me.ThirdOptionRadioButton.BackColor = System.Drawing.Color.Transparent
        '
        ' FirstActionButton
        '
        Me.FirstActionButton.Name = "FirstActionButton"
        Me.FirstActionButton.Location = New System.Drawing.Point(150, 6)
        Me.FirstActionButton.Size = New System.Drawing.Size(140, 24)
        Me.FirstActionButton.UseVisualStyleBackColor = True
        '
        ' NoteLabel
        '
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Location = New System.Drawing.Point(560, 116)
        Me.NoteLabel.Size = New System.Drawing.Size(300, 15)
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' FirstCheckBox
        '
        Me.FirstCheckBox.Name = "FirstCheckBox"
        Me.FirstCheckBox.Location = New System.Drawing.Point(560, 136)
        Me.FirstCheckBox.Size = New System.Drawing.Size(145, 19)
        Me.FirstCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' SecondCheckBox
        '
        Me.SecondCheckBox.Name = "SecondCheckBox"
        Me.SecondCheckBox.Location = New System.Drawing.Point(710, 136)
        Me.SecondCheckBox.Size = New System.Drawing.Size(145, 19)
        Me.SecondCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' ThirdCheckBox
        '
        Me.ThirdCheckBox.Name = "ThirdCheckBox"
        Me.ThirdCheckBox.Location = New System.Drawing.Point(560, 158)
        Me.ThirdCheckBox.Size = New System.Drawing.Size(145, 19)
        Me.ThirdCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' FourthCheckBox
        '
        Me.FourthCheckBox.Name = "FourthCheckBox"
        Me.FourthCheckBox.Location = New System.Drawing.Point(710, 158)
        Me.FourthCheckBox.Size = New System.Drawing.Size(145, 19)
        Me.FourthCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' FifthCheckBox
        '
        Me.FifthCheckBox.Name = "FifthCheckBox"
        Me.FifthCheckBox.Location = New System.Drawing.Point(560, 180)
        Me.FifthCheckBox.Size = New System.Drawing.Size(145, 19)
        Me.FifthCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' chkZahnarztInLetzen12Monaten
        '
        Me.chkZahnarztInLetzen12Monaten.Name = "chkZahnarztInLetzen12Monaten"
        Me.chkZahnarztInLetzen12Monaten.Location = New System.Drawing.Point(710, 180)
        Me.chkZahnarztInLetzen12Monaten.Size = New System.Drawing.Size(145, 19)
        Me.chkZahnarztInLetzen12Monaten.BackColor = System.Drawing.Color.Transparent
        '
        ' cbZuordnungKomplett
        '
        Me.cbZuordnungKomplett.Name = "cbZuordnungKomplett"
        Me.cbZuordnungKomplett.Location = New System.Drawing.Point(560, 202)
        Me.cbZuordnungKomplett.Size = New System.Drawing.Size(145, 19)
        Me.cbZuordnungKomplett.BackColor = System.Drawing.Color.Transparent
        '
        ' ShowDeletedCheckBox
        '
        Me.ShowDeletedCheckBox.Name = "ShowDeletedCheckBox"
        Me.ShowDeletedCheckBox.Location = New System.Drawing.Point(710, 202)
        Me.ShowDeletedCheckBox.Size = New System.Drawing.Size(145, 19)
        Me.ShowDeletedCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' pnlAnchor
        '
        Me.pnlAnchor.Name = "pnlAnchor"
        Me.pnlAnchor.Location = New System.Drawing.Point(560, 230)
        Me.pnlAnchor.Size = New System.Drawing.Size(140, 150)
        '
        ' PhotoPanel
        '
        Me.PhotoPanel.Name = "PhotoPanel"
        Me.PhotoPanel.Location = New System.Drawing.Point(560, 230)
        Me.PhotoPanel.Size = New System.Drawing.Size(140, 150)
        '
        ' pnlOverlay
        '
        Me.pnlOverlay.Name = "pnlOverlay"
        Me.pnlOverlay.Location = New System.Drawing.Point(560, 230)
        Me.pnlOverlay.Size = New System.Drawing.Size(139, 149)
        '
        ' PhotoBox
        '
        Me.PhotoBox.Name = "PhotoBox"
        Me.PhotoBox.Location = New System.Drawing.Point(0, 0)
        Me.PhotoBox.Size = New System.Drawing.Size(140, 150)
        Me.PhotoBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        '
        ' PhotoButton
        '
        Me.PhotoButton.Name = "PhotoButton"
        Me.PhotoButton.Location = New System.Drawing.Point(710, 230)
        Me.PhotoButton.Size = New System.Drawing.Size(150, 24)
        Me.PhotoButton.UseVisualStyleBackColor = True
        '
        ' PhotoPathButton
        '
        Me.PhotoPathButton.Name = "PhotoPathButton"
        Me.PhotoPathButton.Location = New System.Drawing.Point(710, 258)
        Me.PhotoPathButton.Size = New System.Drawing.Size(150, 24)
        Me.PhotoPathButton.UseVisualStyleBackColor = True
        '
        ' PhotoInfoLabel
        '
        Me.PhotoInfoLabel.Name = "PhotoInfoLabel"
        Me.PhotoInfoLabel.Location = New System.Drawing.Point(710, 286)
        Me.PhotoInfoLabel.Size = New System.Drawing.Size(150, 30)
        Me.PhotoInfoLabel.BackColor = System.Drawing.Color.Transparent
        '
        ' LeaveWatchedGrid
        '
        Me.LeaveWatchedGrid.Name = "LeaveWatchedGrid"
        Me.LeaveWatchedGrid.Location = New System.Drawing.Point(480, 392)
        Me.LeaveWatchedGrid.Size = New System.Drawing.Size(380, 60)
        Me.LeaveWatchedGrid.AllowUserToAddRows = False
        Me.LeaveWatchedGrid.AllowUserToDeleteRows = False
        Me.LeaveWatchedGrid.ReadOnly = True
        Me.LeaveWatchedGrid.RowHeadersVisible = False
        Me.LeaveWatchedGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LeaveWatchedGrid.BackgroundColor = System.Drawing.Color.White
        '
        ' QuestionnaireButton
        '
        Me.QuestionnaireButton.Name = "QuestionnaireButton"
        Me.QuestionnaireButton.Location = New System.Drawing.Point(8, 460)
        Me.QuestionnaireButton.Size = New System.Drawing.Size(112, 24)
        Me.QuestionnaireButton.UseVisualStyleBackColor = True
        '
        ' PrintStaffReportButton
        '
        Me.PrintStaffReportButton.Name = "PrintStaffReportButton"
        Me.PrintStaffReportButton.Location = New System.Drawing.Point(126, 460)
        Me.PrintStaffReportButton.Size = New System.Drawing.Size(112, 24)
        Me.PrintStaffReportButton.UseVisualStyleBackColor = True
        '
        ' PrintDetailedReportButton
        '
        Me.PrintDetailedReportButton.Name = "PrintDetailedReportButton"
        Me.PrintDetailedReportButton.Location = New System.Drawing.Point(244, 460)
        Me.PrintDetailedReportButton.Size = New System.Drawing.Size(112, 24)
        Me.PrintDetailedReportButton.UseVisualStyleBackColor = True
        '
        ' FullReportButton
        '
        Me.FullReportButton.Name = "FullReportButton"
        Me.FullReportButton.Location = New System.Drawing.Point(362, 460)
        Me.FullReportButton.Size = New System.Drawing.Size(112, 24)
        Me.FullReportButton.UseVisualStyleBackColor = True
        '
        ' dgvQuali
        '
        Me.dgvQuali.Name = "dgvQuali"
        Me.dgvQuali.Location = New System.Drawing.Point(8, 24)
        Me.dgvQuali.Size = New System.Drawing.Size(425, 170)
        Me.dgvQuali.AllowUserToAddRows = False
        Me.dgvQuali.AllowUserToDeleteRows = False
        Me.dgvQuali.ReadOnly = True
        Me.dgvQuali.RowHeadersVisible = False
        Me.dgvQuali.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvQuali.BackgroundColor = System.Drawing.Color.White
        Me.dgvQuali.ContextMenuStrip = Me.GridContextMenu
        '
        ' FirstButton
        '
        Me.FirstButton.Name = "FirstButton"
        Me.FirstButton.Location = New System.Drawing.Point(8, 198)
        Me.FirstButton.Size = New System.Drawing.Size(82, 24)
        Me.FirstButton.UseVisualStyleBackColor = True
        '
        ' SecondButton
        '
        Me.SecondButton.Name = "SecondButton"
        Me.SecondButton.Location = New System.Drawing.Point(93, 198)
        Me.SecondButton.Size = New System.Drawing.Size(82, 24)
        Me.SecondButton.UseVisualStyleBackColor = True
        '
        ' FourthButton
        '
        Me.FourthButton.Name = "FourthButton"
        Me.FourthButton.Location = New System.Drawing.Point(178, 198)
        Me.FourthButton.Size = New System.Drawing.Size(82, 24)
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        ' ActionButton14
        '
        Me.ActionButton14.Name = "ActionButton14"
        Me.ActionButton14.Location = New System.Drawing.Point(263, 198)
        Me.ActionButton14.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton14.UseVisualStyleBackColor = True
        '
        ' AddQualiButton
        '
        Me.AddQualiButton.Name = "AddQualiButton"
        Me.AddQualiButton.Location = New System.Drawing.Point(348, 198)
        Me.AddQualiButton.Size = New System.Drawing.Size(82, 24)
        Me.AddQualiButton.UseVisualStyleBackColor = True
        '
        ' DeleteQualiButton
        '
        Me.DeleteQualiButton.Name = "DeleteQualiButton"
        Me.DeleteQualiButton.Location = New System.Drawing.Point(8, 224)
        Me.DeleteQualiButton.Size = New System.Drawing.Size(82, 24)
        Me.DeleteQualiButton.UseVisualStyleBackColor = True
        '
        ' EditQualiButton
        '
        Me.EditQualiButton.Name = "EditQualiButton"
        Me.EditQualiButton.Location = New System.Drawing.Point(93, 224)
        Me.EditQualiButton.Size = New System.Drawing.Size(82, 24)
        Me.EditQualiButton.UseVisualStyleBackColor = True
        '
        ' FilterCheckBox
        '
        Me.FilterCheckBox.Name = "FilterCheckBox"
        Me.FilterCheckBox.Location = New System.Drawing.Point(308, 4)
        Me.FilterCheckBox.Size = New System.Drawing.Size(120, 19)
        Me.FilterCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' DetailGrid
        '
        Me.DetailGrid.Name = "DetailGrid"
        Me.DetailGrid.Location = New System.Drawing.Point(442, 24)
        Me.DetailGrid.Size = New System.Drawing.Size(425, 170)
        Me.DetailGrid.AllowUserToAddRows = False
        Me.DetailGrid.AllowUserToDeleteRows = False
        Me.DetailGrid.ReadOnly = True
        Me.DetailGrid.RowHeadersVisible = False
        Me.DetailGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DetailGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailGrid.ContextMenuStrip = Me.GridContextMenu
        '
        ' SeventhButton
        '
        Me.SeventhButton.Name = "SeventhButton"
        Me.SeventhButton.Location = New System.Drawing.Point(442, 198)
        Me.SeventhButton.Size = New System.Drawing.Size(82, 24)
        Me.SeventhButton.UseVisualStyleBackColor = True
        '
        ' FifthButton
        '
        Me.FifthButton.Name = "FifthButton"
        Me.FifthButton.Location = New System.Drawing.Point(527, 198)
        Me.FifthButton.Size = New System.Drawing.Size(82, 24)
        Me.FifthButton.UseVisualStyleBackColor = True
        '
        ' SixthButton
        '
        Me.SixthButton.Name = "SixthButton"
        Me.SixthButton.Location = New System.Drawing.Point(612, 198)
        Me.SixthButton.Size = New System.Drawing.Size(82, 24)
        Me.SixthButton.UseVisualStyleBackColor = True
        '
        ' ActionButton15
        '
        Me.ActionButton15.Name = "ActionButton15"
        Me.ActionButton15.Location = New System.Drawing.Point(697, 198)
        Me.ActionButton15.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton15.UseVisualStyleBackColor = True
        '
        ' AddVerificationButton
        '
        Me.AddVerificationButton.Name = "AddVerificationButton"
        Me.AddVerificationButton.Location = New System.Drawing.Point(782, 198)
        Me.AddVerificationButton.Size = New System.Drawing.Size(82, 24)
        Me.AddVerificationButton.UseVisualStyleBackColor = True
        '
        ' DeleteVerificationButton
        '
        Me.DeleteVerificationButton.Name = "DeleteVerificationButton"
        Me.DeleteVerificationButton.Location = New System.Drawing.Point(442, 224)
        Me.DeleteVerificationButton.Size = New System.Drawing.Size(82, 24)
        Me.DeleteVerificationButton.UseVisualStyleBackColor = True
        '
        ' EditUNachweisButton
        '
        Me.EditUNachweisButton.Name = "EditUNachweisButton"
        Me.EditUNachweisButton.Location = New System.Drawing.Point(527, 224)
        Me.EditUNachweisButton.Size = New System.Drawing.Size(82, 24)
        Me.EditUNachweisButton.UseVisualStyleBackColor = True
        '
        ' SummaryGrid
        '
        Me.SummaryGrid.Name = "SummaryGrid"
        Me.SummaryGrid.Location = New System.Drawing.Point(8, 264)
        Me.SummaryGrid.Size = New System.Drawing.Size(425, 170)
        Me.SummaryGrid.AllowUserToAddRows = False
        Me.SummaryGrid.AllowUserToDeleteRows = False
        Me.SummaryGrid.ReadOnly = True
        Me.SummaryGrid.RowHeadersVisible = False
        Me.SummaryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SummaryGrid.BackgroundColor = System.Drawing.Color.White
        Me.SummaryGrid.ContextMenuStrip = Me.GridContextMenu
        '
        ' ActionButton10
        '
        Me.ActionButton10.Name = "ActionButton10"
        Me.ActionButton10.Location = New System.Drawing.Point(8, 438)
        Me.ActionButton10.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton10.UseVisualStyleBackColor = True
        '
        ' ActionButton17
        '
        Me.ActionButton17.Name = "ActionButton17"
        Me.ActionButton17.Location = New System.Drawing.Point(93, 438)
        Me.ActionButton17.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton17.UseVisualStyleBackColor = True
        '
        ' ThirdButton
        '
        Me.ThirdButton.Name = "ThirdButton"
        Me.ThirdButton.Location = New System.Drawing.Point(178, 438)
        Me.ThirdButton.Size = New System.Drawing.Size(82, 24)
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        ' HoverButton
        '
        Me.HoverButton.Name = "HoverButton"
        Me.HoverButton.Location = New System.Drawing.Point(263, 438)
        Me.HoverButton.Size = New System.Drawing.Size(82, 24)
        Me.HoverButton.UseVisualStyleBackColor = True
        '
        ' ReviewGrid
        '
        Me.ReviewGrid.Name = "ReviewGrid"
        Me.ReviewGrid.Location = New System.Drawing.Point(442, 264)
        Me.ReviewGrid.Size = New System.Drawing.Size(425, 170)
        Me.ReviewGrid.AllowUserToAddRows = False
        Me.ReviewGrid.AllowUserToDeleteRows = False
        Me.ReviewGrid.ReadOnly = True
        Me.ReviewGrid.RowHeadersVisible = False
        Me.ReviewGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ReviewGrid.BackgroundColor = System.Drawing.Color.White
        Me.ReviewGrid.ContextMenuStrip = Me.GridContextMenu
        '
        ' ActionButton11
        '
        Me.ActionButton11.Name = "ActionButton11"
        Me.ActionButton11.Location = New System.Drawing.Point(442, 438)
        Me.ActionButton11.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton11.UseVisualStyleBackColor = True
        '
        ' ActionButton16
        '
        Me.ActionButton16.Name = "ActionButton16"
        Me.ActionButton16.Location = New System.Drawing.Point(527, 438)
        Me.ActionButton16.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton16.UseVisualStyleBackColor = True
        '
        ' btnOpenUnterweisung
        '
        Me.btnOpenUnterweisung.Name = "btnOpenUnterweisung"
        Me.btnOpenUnterweisung.Location = New System.Drawing.Point(612, 438)
        Me.btnOpenUnterweisung.Size = New System.Drawing.Size(82, 24)
        Me.btnOpenUnterweisung.UseVisualStyleBackColor = True
        '
        ' SaveTasksButton
        '
        Me.SaveTasksButton.Name = "SaveTasksButton"
        Me.SaveTasksButton.Location = New System.Drawing.Point(697, 438)
        Me.SaveTasksButton.Size = New System.Drawing.Size(82, 24)
        Me.SaveTasksButton.UseVisualStyleBackColor = True
        '
        ' ActionButton13
        '
        Me.ActionButton13.Name = "ActionButton13"
        Me.ActionButton13.Location = New System.Drawing.Point(782, 438)
        Me.ActionButton13.Size = New System.Drawing.Size(82, 24)
        Me.ActionButton13.UseVisualStyleBackColor = True
        '
        ' chkNurPeriod
        '
        Me.chkNurPeriod.Name = "chkNurPeriod"
        Me.chkNurPeriod.Location = New System.Drawing.Point(742, 244)
        Me.chkNurPeriod.Size = New System.Drawing.Size(120, 19)
        Me.chkNurPeriod.BackColor = System.Drawing.Color.Transparent
        '
        ' ArchiveGrid
        '
        Me.ArchiveGrid.Name = "ArchiveGrid"
        Me.ArchiveGrid.Location = New System.Drawing.Point(6, 24)
        Me.ArchiveGrid.Size = New System.Drawing.Size(285, 120)
        Me.ArchiveGrid.AllowUserToAddRows = False
        Me.ArchiveGrid.AllowUserToDeleteRows = False
        Me.ArchiveGrid.ReadOnly = True
        Me.ArchiveGrid.RowHeadersVisible = False
        Me.ArchiveGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ArchiveGrid.BackgroundColor = System.Drawing.Color.White
        '
        ' ActionButton09
        '
        Me.ActionButton09.Name = "ActionButton09"
        Me.ActionButton09.Location = New System.Drawing.Point(6, 147)
        Me.ActionButton09.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton09.UseVisualStyleBackColor = True
        '
        ' ActionButton07
        '
        Me.ActionButton07.Name = "ActionButton07"
        Me.ActionButton07.Location = New System.Drawing.Point(77, 147)
        Me.ActionButton07.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton07.UseVisualStyleBackColor = True
        '
        ' ActionButton08
        '
        Me.ActionButton08.Name = "ActionButton08"
        Me.ActionButton08.Location = New System.Drawing.Point(148, 147)
        Me.ActionButton08.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton08.UseVisualStyleBackColor = True
        '
        ' ActionButton03
        '
        Me.ActionButton03.Name = "ActionButton03"
        Me.ActionButton03.Location = New System.Drawing.Point(219, 147)
        Me.ActionButton03.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton03.UseVisualStyleBackColor = True
        '
        ' btnOpenVorsorge
        '
        Me.btnOpenVorsorge.Name = "btnOpenVorsorge"
        Me.btnOpenVorsorge.Location = New System.Drawing.Point(6, 172)
        Me.btnOpenVorsorge.Size = New System.Drawing.Size(69, 23)
        Me.btnOpenVorsorge.UseVisualStyleBackColor = True
        '
        ' btnTodayVorsorge
        '
        Me.btnTodayVorsorge.Name = "btnTodayVorsorge"
        Me.btnTodayVorsorge.Location = New System.Drawing.Point(77, 172)
        Me.btnTodayVorsorge.Size = New System.Drawing.Size(69, 23)
        Me.btnTodayVorsorge.UseVisualStyleBackColor = True
        '
        ' PrintFirstListButton
        '
        Me.PrintFirstListButton.Name = "PrintFirstListButton"
        Me.PrintFirstListButton.Location = New System.Drawing.Point(148, 172)
        Me.PrintFirstListButton.Size = New System.Drawing.Size(69, 23)
        Me.PrintFirstListButton.UseVisualStyleBackColor = True
        '
        ' chkFilter
        '
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Location = New System.Drawing.Point(166, 4)
        Me.chkFilter.Size = New System.Drawing.Size(120, 19)
        Me.chkFilter.BackColor = System.Drawing.Color.Transparent
        '
        ' HistoryGrid
        '
        Me.HistoryGrid.Name = "HistoryGrid"
        Me.HistoryGrid.Location = New System.Drawing.Point(296, 24)
        Me.HistoryGrid.Size = New System.Drawing.Size(285, 120)
        Me.HistoryGrid.AllowUserToAddRows = False
        Me.HistoryGrid.AllowUserToDeleteRows = False
        Me.HistoryGrid.ReadOnly = True
        Me.HistoryGrid.RowHeadersVisible = False
        Me.HistoryGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HistoryGrid.BackgroundColor = System.Drawing.Color.White
        '
        ' ActionButton05
        '
        Me.ActionButton05.Name = "ActionButton05"
        Me.ActionButton05.Location = New System.Drawing.Point(296, 147)
        Me.ActionButton05.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton05.UseVisualStyleBackColor = True
        '
        ' ActionButton04
        '
        Me.ActionButton04.Name = "ActionButton04"
        Me.ActionButton04.Location = New System.Drawing.Point(367, 147)
        Me.ActionButton04.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton04.UseVisualStyleBackColor = True
        '
        ' ActionButton06
        '
        Me.ActionButton06.Name = "ActionButton06"
        Me.ActionButton06.Location = New System.Drawing.Point(438, 147)
        Me.ActionButton06.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton06.UseVisualStyleBackColor = True
        '
        ' ActionButton02
        '
        Me.ActionButton02.Name = "ActionButton02"
        Me.ActionButton02.Location = New System.Drawing.Point(509, 147)
        Me.ActionButton02.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton02.UseVisualStyleBackColor = True
        '
        ' btnOpenEignung
        '
        Me.btnOpenEignung.Name = "btnOpenEignung"
        Me.btnOpenEignung.Location = New System.Drawing.Point(296, 172)
        Me.btnOpenEignung.Size = New System.Drawing.Size(69, 23)
        Me.btnOpenEignung.UseVisualStyleBackColor = True
        '
        ' btnTodayEignung
        '
        Me.btnTodayEignung.Name = "btnTodayEignung"
        Me.btnTodayEignung.Location = New System.Drawing.Point(367, 172)
        Me.btnTodayEignung.Size = New System.Drawing.Size(69, 23)
        Me.btnTodayEignung.UseVisualStyleBackColor = True
        '
        ' PrintSecondListButton
        '
        Me.PrintSecondListButton.Name = "PrintSecondListButton"
        Me.PrintSecondListButton.Location = New System.Drawing.Point(438, 172)
        Me.PrintSecondListButton.Size = New System.Drawing.Size(69, 23)
        Me.PrintSecondListButton.UseVisualStyleBackColor = True
        '
        ' ActionButton01
        '
        Me.ActionButton01.Name = "ActionButton01"
        Me.ActionButton01.Location = New System.Drawing.Point(509, 172)
        Me.ActionButton01.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton01.UseVisualStyleBackColor = True
        '
        ' dgvMbK
        '
        Me.dgvMbK.Name = "dgvMbK"
        Me.dgvMbK.Location = New System.Drawing.Point(586, 24)
        Me.dgvMbK.Size = New System.Drawing.Size(285, 120)
        Me.dgvMbK.AllowUserToAddRows = False
        Me.dgvMbK.AllowUserToDeleteRows = False
        Me.dgvMbK.ReadOnly = True
        Me.dgvMbK.RowHeadersVisible = False
        Me.dgvMbK.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMbK.BackgroundColor = System.Drawing.Color.White
        '
        ' ThirdActionButton
        '
        Me.ThirdActionButton.Name = "ThirdActionButton"
        Me.ThirdActionButton.Location = New System.Drawing.Point(586, 147)
        Me.ThirdActionButton.Size = New System.Drawing.Size(69, 23)
        Me.ThirdActionButton.UseVisualStyleBackColor = True
        '
        ' FourthActionButton
        '
        Me.FourthActionButton.Name = "FourthActionButton"
        Me.FourthActionButton.Location = New System.Drawing.Point(657, 147)
        Me.FourthActionButton.Size = New System.Drawing.Size(69, 23)
        Me.FourthActionButton.UseVisualStyleBackColor = True
        '
        ' SecondActionButton
        '
        Me.SecondActionButton.Name = "SecondActionButton"
        Me.SecondActionButton.Location = New System.Drawing.Point(728, 147)
        Me.SecondActionButton.Size = New System.Drawing.Size(69, 23)
        Me.SecondActionButton.UseVisualStyleBackColor = True
        '
        ' ActionButton12
        '
        Me.ActionButton12.Name = "ActionButton12"
        Me.ActionButton12.Location = New System.Drawing.Point(799, 147)
        Me.ActionButton12.Size = New System.Drawing.Size(69, 23)
        Me.ActionButton12.UseVisualStyleBackColor = True
        '
        ' EditPsaButton
        '
        Me.EditPsaButton.Name = "EditPsaButton"
        Me.EditPsaButton.Location = New System.Drawing.Point(586, 172)
        Me.EditPsaButton.Size = New System.Drawing.Size(69, 23)
        Me.EditPsaButton.UseVisualStyleBackColor = True
        '
        ' DeletePsaButton
        '
        Me.DeletePsaButton.Name = "DeletePsaButton"
        Me.DeletePsaButton.Location = New System.Drawing.Point(657, 172)
        Me.DeletePsaButton.Size = New System.Drawing.Size(69, 23)
        Me.DeletePsaButton.UseVisualStyleBackColor = True
        '
        ' RosterGrid
        '
        Me.RosterGrid.Name = "RosterGrid"
        Me.RosterGrid.Location = New System.Drawing.Point(6, 268)
        Me.RosterGrid.Size = New System.Drawing.Size(285, 120)
        Me.RosterGrid.AllowUserToAddRows = False
        Me.RosterGrid.AllowUserToDeleteRows = False
        Me.RosterGrid.ReadOnly = True
        Me.RosterGrid.RowHeadersVisible = False
        Me.RosterGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RosterGrid.BackgroundColor = System.Drawing.Color.White
        '
        ' EighthActionButton
        '
        Me.EighthActionButton.Name = "EighthActionButton"
        Me.EighthActionButton.Location = New System.Drawing.Point(6, 391)
        Me.EighthActionButton.Size = New System.Drawing.Size(69, 23)
        Me.EighthActionButton.UseVisualStyleBackColor = True
        '
        ' SixthActionButton
        '
        Me.SixthActionButton.Name = "SixthActionButton"
        Me.SixthActionButton.Location = New System.Drawing.Point(77, 391)
        Me.SixthActionButton.Size = New System.Drawing.Size(69, 23)
        Me.SixthActionButton.UseVisualStyleBackColor = True
        '
        ' SeventhActionButton
        '
        Me.SeventhActionButton.Name = "SeventhActionButton"
        Me.SeventhActionButton.Location = New System.Drawing.Point(148, 391)
        Me.SeventhActionButton.Size = New System.Drawing.Size(69, 23)
        Me.SeventhActionButton.UseVisualStyleBackColor = True
        '
        ' FifthActionButton
        '
        Me.FifthActionButton.Name = "FifthActionButton"
        Me.FifthActionButton.Location = New System.Drawing.Point(219, 391)
        Me.FifthActionButton.Size = New System.Drawing.Size(69, 23)
        Me.FifthActionButton.UseVisualStyleBackColor = True
        '
        ' AddEquipmentButton
        '
        Me.AddEquipmentButton.Name = "AddEquipmentButton"
        Me.AddEquipmentButton.Location = New System.Drawing.Point(6, 416)
        Me.AddEquipmentButton.Size = New System.Drawing.Size(69, 23)
        Me.AddEquipmentButton.UseVisualStyleBackColor = True
        '
        ' EditEquipmentButton
        '
        Me.EditEquipmentButton.Name = "EditEquipmentButton"
        Me.EditEquipmentButton.Location = New System.Drawing.Point(77, 416)
        Me.EditEquipmentButton.Size = New System.Drawing.Size(69, 23)
        Me.EditEquipmentButton.UseVisualStyleBackColor = True
        '
        ' ActiveOnlyCheckBox
        '
        Me.ActiveOnlyCheckBox.Name = "ActiveOnlyCheckBox"
        Me.ActiveOnlyCheckBox.Location = New System.Drawing.Point(166, 248)
        Me.ActiveOnlyCheckBox.Size = New System.Drawing.Size(120, 19)
        Me.ActiveOnlyCheckBox.BackColor = System.Drawing.Color.Transparent
        '
        ' DeploymentStatusGrid
        '
        Me.DeploymentStatusGrid.Name = "DeploymentStatusGrid"
        Me.DeploymentStatusGrid.Location = New System.Drawing.Point(296, 268)
        Me.DeploymentStatusGrid.Size = New System.Drawing.Size(285, 120)
        Me.DeploymentStatusGrid.AllowUserToAddRows = False
        Me.DeploymentStatusGrid.AllowUserToDeleteRows = False
        Me.DeploymentStatusGrid.ReadOnly = True
        Me.DeploymentStatusGrid.RowHeadersVisible = False
        Me.DeploymentStatusGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DeploymentStatusGrid.BackgroundColor = System.Drawing.Color.White
        '
        ' AddCourseButton
        '
        Me.AddCourseButton.Name = "AddCourseButton"
        Me.AddCourseButton.Location = New System.Drawing.Point(296, 391)
        Me.AddCourseButton.Size = New System.Drawing.Size(69, 23)
        Me.AddCourseButton.UseVisualStyleBackColor = True
        '
        ' dgvPersEinsatz
        '
        Me.dgvPersEinsatz.Name = "dgvPersEinsatz"
        Me.dgvPersEinsatz.Location = New System.Drawing.Point(586, 268)
        Me.dgvPersEinsatz.Size = New System.Drawing.Size(285, 120)
        Me.dgvPersEinsatz.AllowUserToAddRows = False
        Me.dgvPersEinsatz.AllowUserToDeleteRows = False
        Me.dgvPersEinsatz.ReadOnly = True
        Me.dgvPersEinsatz.RowHeadersVisible = False
        Me.dgvPersEinsatz.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPersEinsatz.BackgroundColor = System.Drawing.Color.White
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TitleLabel2)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.DragDropButton)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.TwoButtonsControl)
        Me.MainTabControl.Controls.Add(Me.MainTabPage)
        Me.MainTabControl.Controls.Add(Me.SecondTabPage)
        Me.MainTabControl.Controls.Add(Me.ThirdTabPage)
        Me.MainTabPage.Controls.Add(Me.FirstLabel)
        Me.MainTabPage.Controls.Add(Me.FirstTextBox)
        Me.MainTabPage.Controls.Add(Me.SecondLabel)
        Me.MainTabPage.Controls.Add(Me.SecondTextBox)
        Me.MainTabPage.Controls.Add(Me.ThirdLabel)
        Me.MainTabPage.Controls.Add(Me.ThirdTextBox)
        Me.MainTabPage.Controls.Add(Me.FourthLabel)
        Me.MainTabPage.Controls.Add(Me.FourthTextBox)
        Me.MainTabPage.Controls.Add(Me.FifthLabel)
        Me.MainTabPage.Controls.Add(Me.FifthTextBox)
        Me.MainTabPage.Controls.Add(Me.SixthLabel)
        Me.MainTabPage.Controls.Add(Me.SixthTextBox)
        Me.MainTabPage.Controls.Add(Me.SeventhLabel)
        Me.MainTabPage.Controls.Add(Me.SeventhTextBox)
        Me.MainTabPage.Controls.Add(Me.EighthLabel)
        Me.MainTabPage.Controls.Add(Me.EighthTextBox)
        Me.MainTabPage.Controls.Add(Me.NinthLabel)
        Me.MainTabPage.Controls.Add(Me.NinthTextBox)
        Me.MainTabPage.Controls.Add(Me.TenthLabel)
        Me.MainTabPage.Controls.Add(Me.TenthTextBox)
        Me.MainTabPage.Controls.Add(Me.EleventhLabel)
        Me.MainTabPage.Controls.Add(Me.ItemComboBox)
        Me.MainTabPage.Controls.Add(Me.MainLabel)
        Me.MainTabPage.Controls.Add(Me.MainTextBox)
        Me.MainTabPage.Controls.Add(Me.EmailTextBox)
        Me.MainTabPage.Controls.Add(Me.KeyNavigationTextBox)
        Me.MainTabPage.Controls.Add(Me.FirstDatum)
        Me.MainTabPage.Controls.Add(Me.SecondDatum)
        Me.MainTabPage.Controls.Add(Me.DatumControl)
        Me.MainTabPage.Controls.Add(Me.ContentPanel)
        Me.MainTabPage.Controls.Add(Me.NoteLabel)
        Me.MainTabPage.Controls.Add(Me.FirstCheckBox)
        Me.MainTabPage.Controls.Add(Me.SecondCheckBox)
        Me.MainTabPage.Controls.Add(Me.ThirdCheckBox)
        Me.MainTabPage.Controls.Add(Me.FourthCheckBox)
        Me.MainTabPage.Controls.Add(Me.FifthCheckBox)
        Me.MainTabPage.Controls.Add(Me.chkZahnarztInLetzen12Monaten)
        Me.MainTabPage.Controls.Add(Me.cbZuordnungKomplett)
        Me.MainTabPage.Controls.Add(Me.ShowDeletedCheckBox)
        Me.MainTabPage.Controls.Add(Me.pnlAnchor)
        Me.MainTabPage.Controls.Add(Me.PhotoPanel)
        Me.MainTabPage.Controls.Add(Me.pnlOverlay)
        Me.MainTabPage.Controls.Add(Me.PhotoButton)
        Me.MainTabPage.Controls.Add(Me.PhotoPathButton)
        Me.MainTabPage.Controls.Add(Me.PhotoInfoLabel)
        Me.MainTabPage.Controls.Add(Me.LeaveWatchedGrid)
        Me.MainTabPage.Controls.Add(Me.QuestionnaireButton)
        Me.MainTabPage.Controls.Add(Me.PrintStaffReportButton)
        Me.MainTabPage.Controls.Add(Me.PrintDetailedReportButton)
        Me.MainTabPage.Controls.Add(Me.FullReportButton)
        Me.ContentPanel.Controls.Add(Me.FirstOptionRadioButton)
        Me.ContentPanel.Controls.Add(Me.SecondOptionRadioButton)
        Me.ContentPanel.Controls.Add(Me.ThirdOptionRadioButton)
        Me.ContentPanel.Controls.Add(Me.FirstActionButton)
        Me.PhotoPanel.Controls.Add(Me.PhotoBox)
        Me.SecondTabPage.Controls.Add(Me.dgvQuali)
        Me.SecondTabPage.Controls.Add(Me.FirstButton)
        Me.SecondTabPage.Controls.Add(Me.SecondButton)
        Me.SecondTabPage.Controls.Add(Me.FourthButton)
        Me.SecondTabPage.Controls.Add(Me.ActionButton14)
        Me.SecondTabPage.Controls.Add(Me.AddQualiButton)
        Me.SecondTabPage.Controls.Add(Me.DeleteQualiButton)
        Me.SecondTabPage.Controls.Add(Me.EditQualiButton)
        Me.SecondTabPage.Controls.Add(Me.FilterCheckBox)
        Me.SecondTabPage.Controls.Add(Me.DetailGrid)
        Me.SecondTabPage.Controls.Add(Me.SeventhButton)
        Me.SecondTabPage.Controls.Add(Me.FifthButton)
        Me.SecondTabPage.Controls.Add(Me.SixthButton)
        Me.SecondTabPage.Controls.Add(Me.ActionButton15)
        Me.SecondTabPage.Controls.Add(Me.AddVerificationButton)
        Me.SecondTabPage.Controls.Add(Me.DeleteVerificationButton)
        Me.SecondTabPage.Controls.Add(Me.EditUNachweisButton)
        Me.SecondTabPage.Controls.Add(Me.SummaryGrid)
        Me.SecondTabPage.Controls.Add(Me.ActionButton10)
        Me.SecondTabPage.Controls.Add(Me.ActionButton17)
        Me.SecondTabPage.Controls.Add(Me.ThirdButton)
        Me.SecondTabPage.Controls.Add(Me.HoverButton)
        Me.SecondTabPage.Controls.Add(Me.ReviewGrid)
        Me.SecondTabPage.Controls.Add(Me.ActionButton11)
        Me.SecondTabPage.Controls.Add(Me.ActionButton16)
        Me.SecondTabPage.Controls.Add(Me.btnOpenUnterweisung)
        Me.SecondTabPage.Controls.Add(Me.SaveTasksButton)
        Me.SecondTabPage.Controls.Add(Me.ActionButton13)
        Me.SecondTabPage.Controls.Add(Me.chkNurPeriod)
        Me.ThirdTabPage.Controls.Add(Me.ArchiveGrid)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton09)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton07)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton08)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton03)
        Me.ThirdTabPage.Controls.Add(Me.btnOpenVorsorge)
        Me.ThirdTabPage.Controls.Add(Me.btnTodayVorsorge)
        Me.ThirdTabPage.Controls.Add(Me.PrintFirstListButton)
        Me.ThirdTabPage.Controls.Add(Me.chkFilter)
        Me.ThirdTabPage.Controls.Add(Me.HistoryGrid)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton05)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton04)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton06)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton02)
        Me.ThirdTabPage.Controls.Add(Me.btnOpenEignung)
        Me.ThirdTabPage.Controls.Add(Me.btnTodayEignung)
        Me.ThirdTabPage.Controls.Add(Me.PrintSecondListButton)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton01)
        Me.ThirdTabPage.Controls.Add(Me.dgvMbK)
        Me.ThirdTabPage.Controls.Add(Me.ThirdActionButton)
        Me.ThirdTabPage.Controls.Add(Me.FourthActionButton)
        Me.ThirdTabPage.Controls.Add(Me.SecondActionButton)
        Me.ThirdTabPage.Controls.Add(Me.ActionButton12)
        Me.ThirdTabPage.Controls.Add(Me.EditPsaButton)
        Me.ThirdTabPage.Controls.Add(Me.DeletePsaButton)
        Me.ThirdTabPage.Controls.Add(Me.RosterGrid)
        Me.ThirdTabPage.Controls.Add(Me.EighthActionButton)
        Me.ThirdTabPage.Controls.Add(Me.SixthActionButton)
        Me.ThirdTabPage.Controls.Add(Me.SeventhActionButton)
        Me.ThirdTabPage.Controls.Add(Me.FifthActionButton)
        Me.ThirdTabPage.Controls.Add(Me.AddEquipmentButton)
        Me.ThirdTabPage.Controls.Add(Me.EditEquipmentButton)
        Me.ThirdTabPage.Controls.Add(Me.ActiveOnlyCheckBox)
        Me.ThirdTabPage.Controls.Add(Me.DeploymentStatusGrid)
        Me.ThirdTabPage.Controls.Add(Me.AddCourseButton)
        Me.ThirdTabPage.Controls.Add(Me.dgvPersEinsatz)
        '
        ' frmMitarbeiter_II
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 624)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.Name = "frmMitarbeiter_II"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
