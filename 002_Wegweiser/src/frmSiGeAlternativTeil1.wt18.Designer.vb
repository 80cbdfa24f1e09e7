' The window's InitializeComponent (no piece had one): the controls of the live set (.2.Designer.vb) and
' those the code names, laid out plainly.
Partial Class frmSiGeAlternativTeil1

    Friend WithEvents AlternativeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RemoveAlternativeButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents SearchGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RuleListBox As System.Windows.Forms.ListBox
    Friend WithEvents NodeActionButton As System.Windows.Forms.Button
    Friend WithEvents TradeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents QualificationListBox As System.Windows.Forms.ListBox
    Friend WithEvents DetailButton As System.Windows.Forms.Button
    Friend WithEvents ModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DepartmentButton As System.Windows.Forms.Button
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents CatalogListBox As System.Windows.Forms.ListBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ActiveOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InactiveOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents abar As System.Windows.Forms.Label
    Friend WithEvents abas As System.Windows.Forms.Label
    Friend WithEvents abat As System.Windows.Forms.Label
    Friend WithEvents abav As System.Windows.Forms.Label
    Friend WithEvents SourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ActionButtonOne As System.Windows.Forms.Button
    Friend WithEvents ActionButtonTwo As System.Windows.Forms.Button
    Friend WithEvents ActionButtonThree As System.Windows.Forms.Button
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents OverviewButton As System.Windows.Forms.Button
    Friend WithEvents ModeOption As System.Windows.Forms.RadioButton

    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If _components Is Nothing Then _components = New System.ComponentModel.Container()
        Me.PrimaryLabel = New System.Windows.Forms.Label()
        Me.PicturePreview = New System.Windows.Forms.PictureBox()
        Me.PreviewContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextMenuItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItemFour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemFive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItemSix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuSeparatorThree = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItemSeven = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemEight = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.CaptionLabelOne = New System.Windows.Forms.Label()
        Me.CaptionLabelTwo = New System.Windows.Forms.Label()
        Me.CaptionLabelThree = New System.Windows.Forms.Label()
        Me.CaptionLabelFour = New System.Windows.Forms.Label()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.HintLabelOne = New System.Windows.Forms.Label()
        Me.HintLabelTwo = New System.Windows.Forms.Label()
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.SecondaryComboBox = New System.Windows.Forms.ComboBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ItemListBox = New System.Windows.Forms.ListBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.NodeTreeView = New System.Windows.Forms.TreeView()
        Me.AlternativeComboBox = New System.Windows.Forms.ComboBox()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.RemoveAlternativeButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.SearchGroupBox = New System.Windows.Forms.GroupBox()
        Me.RuleListBox = New System.Windows.Forms.ListBox()
        Me.NodeActionButton = New System.Windows.Forms.Button()
        Me.TradeComboBox = New System.Windows.Forms.ComboBox()
        Me.QualificationListBox = New System.Windows.Forms.ListBox()
        Me.DetailButton = New System.Windows.Forms.Button()
        Me.ModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.DepartmentButton = New System.Windows.Forms.Button()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.CatalogListBox = New System.Windows.Forms.ListBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.ActiveOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.InactiveOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.abar = New System.Windows.Forms.Label()
        Me.abas = New System.Windows.Forms.Label()
        Me.abat = New System.Windows.Forms.Label()
        Me.abav = New System.Windows.Forms.Label()
        Me.SourceComboBox = New System.Windows.Forms.ComboBox()
        Me.ActionButtonOne = New System.Windows.Forms.Button()
        Me.ActionButtonTwo = New System.Windows.Forms.Button()
        Me.ActionButtonThree = New System.Windows.Forms.Button()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.OverviewButton = New System.Windows.Forms.Button()
        Me.ModeOption = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        Me.PrimaryLabel.Name = "PrimaryLabel"
        Me.PrimaryLabel.Text = "PrimaryLabel"
        Me.PrimaryLabel.Location = New System.Drawing.Point(10, 40)
        Me.PrimaryLabel.Size = New System.Drawing.Size(120, 20)
        Me.PicturePreview.Name = "PicturePreview"
        Me.PicturePreview.Location = New System.Drawing.Point(10, 66)
        Me.PicturePreview.Size = New System.Drawing.Size(32, 32)
        Me.PreviewContextMenu.Name = "PreviewContextMenu"
        Me.ContextMenuItemOne.Name = "ContextMenuItemOne"
        Me.ContextMenuItemOne.Text = "ContextMenuItemOne"
        Me.ContextMenuItemTwo.Name = "ContextMenuItemTwo"
        Me.ContextMenuItemTwo.Text = "ContextMenuItemTwo"
        Me.ContextMenuItemThree.Name = "ContextMenuItemThree"
        Me.ContextMenuItemThree.Text = "ContextMenuItemThree"
        Me.ContextMenuSeparatorOne.Name = "ContextMenuSeparatorOne"
        Me.ContextMenuItemFour.Name = "ContextMenuItemFour"
        Me.ContextMenuItemFour.Text = "ContextMenuItemFour"
        Me.ContextMenuItemFive.Name = "ContextMenuItemFive"
        Me.ContextMenuItemFive.Text = "ContextMenuItemFive"
        Me.ContextMenuSeparatorTwo.Name = "ContextMenuSeparatorTwo"
        Me.ContextMenuItemSix.Name = "ContextMenuItemSix"
        Me.ContextMenuItemSix.Text = "ContextMenuItemSix"
        Me.ContextMenuSeparatorThree.Name = "ContextMenuSeparatorThree"
        Me.ContextMenuItemSeven.Name = "ContextMenuItemSeven"
        Me.ContextMenuItemSeven.Text = "ContextMenuItemSeven"
        Me.ContextMenuItemEight.Name = "ContextMenuItemEight"
        Me.ContextMenuItemEight.Text = "ContextMenuItemEight"
        Me.SettingsGroupBox.Name = "SettingsGroupBox"
        Me.SettingsGroupBox.Text = "SettingsGroupBox"
        Me.SettingsGroupBox.Location = New System.Drawing.Point(10, 104)
        Me.SettingsGroupBox.Size = New System.Drawing.Size(300, 200)
        Me.CaptionLabelOne.Name = "CaptionLabelOne"
        Me.CaptionLabelOne.Text = "CaptionLabelOne"
        Me.CaptionLabelOne.Location = New System.Drawing.Point(10, 20)
        Me.CaptionLabelOne.Size = New System.Drawing.Size(120, 20)
        Me.CaptionLabelTwo.Name = "CaptionLabelTwo"
        Me.CaptionLabelTwo.Text = "CaptionLabelTwo"
        Me.CaptionLabelTwo.Location = New System.Drawing.Point(10, 46)
        Me.CaptionLabelTwo.Size = New System.Drawing.Size(120, 20)
        Me.CaptionLabelThree.Name = "CaptionLabelThree"
        Me.CaptionLabelThree.Text = "CaptionLabelThree"
        Me.CaptionLabelThree.Location = New System.Drawing.Point(10, 72)
        Me.CaptionLabelThree.Size = New System.Drawing.Size(120, 20)
        Me.CaptionLabelFour.Name = "CaptionLabelFour"
        Me.CaptionLabelFour.Text = "CaptionLabelFour"
        Me.CaptionLabelFour.Location = New System.Drawing.Point(10, 98)
        Me.CaptionLabelFour.Size = New System.Drawing.Size(120, 20)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Location = New System.Drawing.Point(10, 124)
        Me.InputTextBox.Size = New System.Drawing.Size(160, 22)
        Me.HintLabelOne.Name = "HintLabelOne"
        Me.HintLabelOne.Text = "HintLabelOne"
        Me.HintLabelOne.Location = New System.Drawing.Point(10, 152)
        Me.HintLabelOne.Size = New System.Drawing.Size(120, 20)
        Me.HintLabelTwo.Name = "HintLabelTwo"
        Me.HintLabelTwo.Text = "HintLabelTwo"
        Me.HintLabelTwo.Location = New System.Drawing.Point(10, 178)
        Me.HintLabelTwo.Size = New System.Drawing.Size(120, 20)
        Me.EnableCheckBox.Name = "EnableCheckBox"
        Me.EnableCheckBox.Text = "EnableCheckBox"
        Me.EnableCheckBox.Location = New System.Drawing.Point(10, 204)
        Me.EnableCheckBox.Size = New System.Drawing.Size(140, 22)
        Me.SelectionComboBox.Name = "SelectionComboBox"
        Me.SelectionComboBox.Location = New System.Drawing.Point(10, 310)
        Me.SelectionComboBox.Size = New System.Drawing.Size(160, 22)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Text = "ConfirmButton"
        Me.ConfirmButton.Location = New System.Drawing.Point(10, 338)
        Me.ConfirmButton.Size = New System.Drawing.Size(100, 26)
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Location = New System.Drawing.Point(10, 370)
        Me.SearchTextBox.Size = New System.Drawing.Size(160, 22)
        Me.SecondaryComboBox.Name = "SecondaryComboBox"
        Me.SecondaryComboBox.Location = New System.Drawing.Point(10, 398)
        Me.SecondaryComboBox.Size = New System.Drawing.Size(160, 22)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.Location = New System.Drawing.Point(10, 426)
        Me.CancelButton.Size = New System.Drawing.Size(100, 26)
        Me.ItemListBox.Name = "ItemListBox"
        Me.ItemListBox.Location = New System.Drawing.Point(10, 458)
        Me.ItemListBox.Size = New System.Drawing.Size(200, 100)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Text = "BrowseButton"
        Me.BrowseButton.Location = New System.Drawing.Point(320, 40)
        Me.BrowseButton.Size = New System.Drawing.Size(100, 26)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "ResetButton"
        Me.ResetButton.Location = New System.Drawing.Point(320, 72)
        Me.ResetButton.Size = New System.Drawing.Size(100, 26)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Text = "SaveButton"
        Me.SaveButton.Location = New System.Drawing.Point(320, 104)
        Me.SaveButton.Size = New System.Drawing.Size(100, 26)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Text = "CloseButton"
        Me.CloseButton.Location = New System.Drawing.Point(320, 136)
        Me.CloseButton.Size = New System.Drawing.Size(100, 26)
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Text = "FooterLabel"
        Me.FooterLabel.Location = New System.Drawing.Point(320, 168)
        Me.FooterLabel.Size = New System.Drawing.Size(120, 20)
        Me.NodeTreeView.Name = "NodeTreeView"
        Me.NodeTreeView.Location = New System.Drawing.Point(450, 40)
        Me.NodeTreeView.Size = New System.Drawing.Size(320, 520)
        Me.AlternativeComboBox.Name = "AlternativeComboBox"
        Me.AlternativeComboBox.Location = New System.Drawing.Point(780, 40)
        Me.AlternativeComboBox.Size = New System.Drawing.Size(160, 22)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Text = "BackButton"
        Me.BackButton.Location = New System.Drawing.Point(780, 68)
        Me.BackButton.Size = New System.Drawing.Size(100, 26)
        Me.NoteTextBox.Name = "NoteTextBox"
        Me.NoteTextBox.Location = New System.Drawing.Point(780, 100)
        Me.NoteTextBox.Size = New System.Drawing.Size(160, 22)
        Me.RemoveAlternativeButton.Name = "RemoveAlternativeButton"
        Me.RemoveAlternativeButton.Text = "RemoveAlternativeButton"
        Me.RemoveAlternativeButton.Location = New System.Drawing.Point(780, 128)
        Me.RemoveAlternativeButton.Size = New System.Drawing.Size(100, 26)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Text = "RemoveButton"
        Me.RemoveButton.Location = New System.Drawing.Point(780, 160)
        Me.RemoveButton.Size = New System.Drawing.Size(100, 26)
        Me.SearchGroupBox.Name = "SearchGroupBox"
        Me.SearchGroupBox.Text = "SearchGroupBox"
        Me.SearchGroupBox.Location = New System.Drawing.Point(780, 192)
        Me.SearchGroupBox.Size = New System.Drawing.Size(300, 80)
        Me.RuleListBox.Name = "RuleListBox"
        Me.RuleListBox.Location = New System.Drawing.Point(780, 278)
        Me.RuleListBox.Size = New System.Drawing.Size(200, 100)
        Me.NodeActionButton.Name = "NodeActionButton"
        Me.NodeActionButton.Text = "NodeActionButton"
        Me.NodeActionButton.Location = New System.Drawing.Point(780, 384)
        Me.NodeActionButton.Size = New System.Drawing.Size(100, 26)
        Me.TradeComboBox.Name = "TradeComboBox"
        Me.TradeComboBox.Location = New System.Drawing.Point(780, 416)
        Me.TradeComboBox.Size = New System.Drawing.Size(160, 22)
        Me.QualificationListBox.Name = "QualificationListBox"
        Me.QualificationListBox.Location = New System.Drawing.Point(780, 444)
        Me.QualificationListBox.Size = New System.Drawing.Size(200, 100)
        Me.DetailButton.Name = "DetailButton"
        Me.DetailButton.Text = "DetailButton"
        Me.DetailButton.Location = New System.Drawing.Point(1090, 40)
        Me.DetailButton.Size = New System.Drawing.Size(100, 26)
        Me.ModeCheckBox.Name = "ModeCheckBox"
        Me.ModeCheckBox.Text = "ModeCheckBox"
        Me.ModeCheckBox.Location = New System.Drawing.Point(1090, 72)
        Me.ModeCheckBox.Size = New System.Drawing.Size(140, 22)
        Me.DepartmentButton.Name = "DepartmentButton"
        Me.DepartmentButton.Text = "DepartmentButton"
        Me.DepartmentButton.Location = New System.Drawing.Point(1090, 100)
        Me.DepartmentButton.Size = New System.Drawing.Size(100, 26)
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Location = New System.Drawing.Point(1090, 132)
        Me.InfoPanel.Size = New System.Drawing.Size(200, 60)
        Me.CatalogListBox.Name = "CatalogListBox"
        Me.CatalogListBox.Location = New System.Drawing.Point(1090, 198)
        Me.CatalogListBox.Size = New System.Drawing.Size(200, 100)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Text = "ApplyButton"
        Me.ApplyButton.Location = New System.Drawing.Point(1090, 304)
        Me.ApplyButton.Size = New System.Drawing.Size(100, 26)
        Me.ActiveOptionRadioButton.Name = "ActiveOptionRadioButton"
        Me.ActiveOptionRadioButton.Text = "ActiveOptionRadioButton"
        Me.ActiveOptionRadioButton.Location = New System.Drawing.Point(1090, 336)
        Me.ActiveOptionRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.InactiveOptionRadioButton.Name = "InactiveOptionRadioButton"
        Me.InactiveOptionRadioButton.Text = "InactiveOptionRadioButton"
        Me.InactiveOptionRadioButton.Location = New System.Drawing.Point(1090, 364)
        Me.InactiveOptionRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.abar.Name = "abar"
        Me.abar.Text = "abar"
        Me.abar.Location = New System.Drawing.Point(1090, 392)
        Me.abar.Size = New System.Drawing.Size(120, 20)
        Me.abas.Name = "abas"
        Me.abas.Text = "abas"
        Me.abas.Location = New System.Drawing.Point(1090, 418)
        Me.abas.Size = New System.Drawing.Size(120, 20)
        Me.abat.Name = "abat"
        Me.abat.Text = "abat"
        Me.abat.Location = New System.Drawing.Point(1090, 444)
        Me.abat.Size = New System.Drawing.Size(120, 20)
        Me.abav.Name = "abav"
        Me.abav.Text = "abav"
        Me.abav.Location = New System.Drawing.Point(1090, 470)
        Me.abav.Size = New System.Drawing.Size(120, 20)
        Me.SourceComboBox.Name = "SourceComboBox"
        Me.SourceComboBox.Location = New System.Drawing.Point(1090, 496)
        Me.SourceComboBox.Size = New System.Drawing.Size(160, 22)
        Me.ActionButtonOne.Name = "ActionButtonOne"
        Me.ActionButtonOne.Text = "ActionButtonOne"
        Me.ActionButtonOne.Location = New System.Drawing.Point(1090, 524)
        Me.ActionButtonOne.Size = New System.Drawing.Size(100, 26)
        Me.ActionButtonTwo.Name = "ActionButtonTwo"
        Me.ActionButtonTwo.Text = "ActionButtonTwo"
        Me.ActionButtonTwo.Location = New System.Drawing.Point(1300, 40)
        Me.ActionButtonTwo.Size = New System.Drawing.Size(100, 26)
        Me.ActionButtonThree.Name = "ActionButtonThree"
        Me.ActionButtonThree.Text = "ActionButtonThree"
        Me.ActionButtonThree.Location = New System.Drawing.Point(1300, 72)
        Me.ActionButtonThree.Size = New System.Drawing.Size(100, 26)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Text = "SearchButton"
        Me.SearchButton.Location = New System.Drawing.Point(1300, 104)
        Me.SearchButton.Size = New System.Drawing.Size(100, 26)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Text = "PrintButton"
        Me.PrintButton.Location = New System.Drawing.Point(1300, 136)
        Me.PrintButton.Size = New System.Drawing.Size(100, 26)
        Me.OverviewButton.Name = "OverviewButton"
        Me.OverviewButton.Text = "OverviewButton"
        Me.OverviewButton.Location = New System.Drawing.Point(1300, 168)
        Me.OverviewButton.Size = New System.Drawing.Size(100, 26)
        Me.ModeOption.Name = "ModeOption"
        Me.ModeOption.Text = "ModeOption"
        Me.ModeOption.Location = New System.Drawing.Point(1300, 200)
        Me.ModeOption.Size = New System.Drawing.Size(140, 22)
        Me.Controls.Add(Me.PrimaryLabel)
        Me.Controls.Add(Me.PicturePreview)
        Me.Controls.Add(Me.SettingsGroupBox)
        Me.Controls.Add(Me.SelectionComboBox)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.SearchTextBox)
        Me.Controls.Add(Me.SecondaryComboBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ItemListBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.NodeTreeView)
        Me.Controls.Add(Me.AlternativeComboBox)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NoteTextBox)
        Me.Controls.Add(Me.RemoveAlternativeButton)
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.SearchGroupBox)
        Me.Controls.Add(Me.RuleListBox)
        Me.Controls.Add(Me.NodeActionButton)
        Me.Controls.Add(Me.TradeComboBox)
        Me.Controls.Add(Me.QualificationListBox)
        Me.Controls.Add(Me.DetailButton)
        Me.Controls.Add(Me.ModeCheckBox)
        Me.Controls.Add(Me.DepartmentButton)
        Me.Controls.Add(Me.InfoPanel)
        Me.Controls.Add(Me.CatalogListBox)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.ActiveOptionRadioButton)
        Me.Controls.Add(Me.InactiveOptionRadioButton)
        Me.Controls.Add(Me.abar)
        Me.Controls.Add(Me.abas)
        Me.Controls.Add(Me.abat)
        Me.Controls.Add(Me.abav)
        Me.Controls.Add(Me.SourceComboBox)
        Me.Controls.Add(Me.ActionButtonOne)
        Me.Controls.Add(Me.ActionButtonTwo)
        Me.Controls.Add(Me.ActionButtonThree)
        Me.Controls.Add(Me.SearchButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.OverviewButton)
        Me.Controls.Add(Me.ModeOption)
        Me.PreviewContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItemOne, Me.ContextMenuItemTwo, Me.ContextMenuItemThree, Me.ContextMenuSeparatorOne, Me.ContextMenuItemFour, Me.ContextMenuItemFive, Me.ContextMenuSeparatorTwo, Me.ContextMenuItemSix, Me.ContextMenuSeparatorThree, Me.ContextMenuItemSeven, Me.ContextMenuItemEight})
        Me.SettingsGroupBox.Controls.Add(Me.CaptionLabelOne)
        Me.SettingsGroupBox.Controls.Add(Me.CaptionLabelTwo)
        Me.SettingsGroupBox.Controls.Add(Me.CaptionLabelThree)
        Me.SettingsGroupBox.Controls.Add(Me.CaptionLabelFour)
        Me.SettingsGroupBox.Controls.Add(Me.InputTextBox)
        Me.SettingsGroupBox.Controls.Add(Me.HintLabelOne)
        Me.SettingsGroupBox.Controls.Add(Me.HintLabelTwo)
        Me.SettingsGroupBox.Controls.Add(Me.EnableCheckBox)
        Me.ClientSize = New System.Drawing.Size(1140, 660)
        Me.Name = "frmSiGeAlternativTeil1"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
