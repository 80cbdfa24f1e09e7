Partial Class frmSiGeAlternativTeil1

    Friend WithEvents AlternativeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RemoveAlternativeButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents SearchGroupBox As System.Windows.Forms.GroupBox

End Class

' Part 1's InitializeComponent (no piece had one; the constructor calls it): the controls its code uses,
' laid out plainly. The pieces call the plan tree _structureTreeView and NodeTreeView: one tree.
Partial Class frmSiGeAlternativTeil1


    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If _components Is Nothing Then _components = New System.ComponentModel.Container()
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.RulesListBox = New System.Windows.Forms.ListBox()
        Me.AlternativesTabPage = New System.Windows.Forms.TabPage()
        Me.AlternativeComboBox = New System.Windows.Forms.ComboBox()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.NoteTextBox = New System.Windows.Forms.TextBox()
        Me.RemoveAlternativeButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.SearchGroupBox = New System.Windows.Forms.GroupBox()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblGefahren = New System.Windows.Forms.Label()
        Me.lblRechtsgrundlagen = New System.Windows.Forms.Label()
        Me.lblSchutzmassnahmen = New System.Windows.Forms.Label()
        Me.RuleListBox = New System.Windows.Forms.ListBox()
        Me.QualificationListBox = New System.Windows.Forms.ListBox()
        Me.CatalogListBox = New System.Windows.Forms.ListBox()
        Me.SourceComboBox = New System.Windows.Forms.ComboBox()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.NodeActionButton = New System.Windows.Forms.Button()
        Me.DepartmentButton = New System.Windows.Forms.Button()
        Me.DetailButton = New System.Windows.Forms.Button()
        Me.OverviewButton = New System.Windows.Forms.Button()
        Me.ActionButtonOne = New System.Windows.Forms.Button()
        Me.ActionButtonTwo = New System.Windows.Forms.Button()
        Me.ActionButtonThree = New System.Windows.Forms.Button()
        Me.ModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ModeOption = New System.Windows.Forms.RadioButton()
        Me.ActiveOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.InactiveOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me._tradeComboBox = New System.Windows.Forms.ComboBox()
        Me._structureTreeView = New System.Windows.Forms.TreeView()
        Me.PreviewContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ContextMenuItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemFour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemFive = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemSix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemSeven = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItemEight = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.SecondaryComboBox = New System.Windows.Forms.ComboBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ItemListBox = New System.Windows.Forms.ListBox()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.CategoryComboBox.Name = "CategoryComboBox"
        Me.CategoryComboBox.Location = New System.Drawing.Point(10, 40)
        Me.CategoryComboBox.Size = New System.Drawing.Size(160, 22)
        Me.RulesListBox.Name = "RulesListBox"
        Me.RulesListBox.Location = New System.Drawing.Point(10, 68)
        Me.RulesListBox.Size = New System.Drawing.Size(200, 100)
        Me.AlternativesTabPage.Name = "AlternativesTabPage"
        Me.AlternativesTabPage.Text = "AlternativesTabPage"
        Me.AlternativesTabPage.Location = New System.Drawing.Point(10, 174)
        Me.AlternativesTabPage.Size = New System.Drawing.Size(120, 24)
        Me.AlternativeComboBox.Name = "AlternativeComboBox"
        Me.AlternativeComboBox.Location = New System.Drawing.Point(10, 204)
        Me.AlternativeComboBox.Size = New System.Drawing.Size(160, 22)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Text = "BackButton"
        Me.BackButton.Location = New System.Drawing.Point(10, 232)
        Me.BackButton.Size = New System.Drawing.Size(100, 26)
        Me.NoteTextBox.Name = "NoteTextBox"
        Me.NoteTextBox.Location = New System.Drawing.Point(10, 264)
        Me.NoteTextBox.Size = New System.Drawing.Size(160, 22)
        Me.RemoveAlternativeButton.Name = "RemoveAlternativeButton"
        Me.RemoveAlternativeButton.Text = "RemoveAlternativeButton"
        Me.RemoveAlternativeButton.Location = New System.Drawing.Point(10, 292)
        Me.RemoveAlternativeButton.Size = New System.Drawing.Size(100, 26)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Text = "RemoveButton"
        Me.RemoveButton.Location = New System.Drawing.Point(10, 324)
        Me.RemoveButton.Size = New System.Drawing.Size(100, 26)
        Me.SearchGroupBox.Name = "SearchGroupBox"
        Me.SearchGroupBox.Text = "SearchGroupBox"
        Me.SearchGroupBox.Location = New System.Drawing.Point(10, 356)
        Me.SearchGroupBox.Size = New System.Drawing.Size(300, 120)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Text = "abar"
        Me.lblTitel.Location = New System.Drawing.Point(10, 482)
        Me.lblTitel.Size = New System.Drawing.Size(120, 20)
        Me.lblGefahren.Name = "lblGefahren"
        Me.lblGefahren.Text = "abas"
        Me.lblGefahren.Location = New System.Drawing.Point(10, 508)
        Me.lblGefahren.Size = New System.Drawing.Size(120, 20)
        Me.lblRechtsgrundlagen.Name = "lblRechtsgrundlagen"
        Me.lblRechtsgrundlagen.Text = "abat"
        Me.lblRechtsgrundlagen.Location = New System.Drawing.Point(10, 534)
        Me.lblRechtsgrundlagen.Size = New System.Drawing.Size(120, 20)
        Me.lblSchutzmassnahmen.Name = "lblSchutzmassnahmen"
        Me.lblSchutzmassnahmen.Text = "abav"
        Me.lblSchutzmassnahmen.Location = New System.Drawing.Point(320, 40)
        Me.lblSchutzmassnahmen.Size = New System.Drawing.Size(120, 20)
        Me.RuleListBox.Name = "RuleListBox"
        Me.RuleListBox.Location = New System.Drawing.Point(320, 66)
        Me.RuleListBox.Size = New System.Drawing.Size(200, 100)
        Me.QualificationListBox.Name = "QualificationListBox"
        Me.QualificationListBox.Location = New System.Drawing.Point(320, 172)
        Me.QualificationListBox.Size = New System.Drawing.Size(200, 100)
        Me.CatalogListBox.Name = "CatalogListBox"
        Me.CatalogListBox.Location = New System.Drawing.Point(320, 278)
        Me.CatalogListBox.Size = New System.Drawing.Size(200, 100)
        Me.SourceComboBox.Name = "SourceComboBox"
        Me.SourceComboBox.Location = New System.Drawing.Point(320, 384)
        Me.SourceComboBox.Size = New System.Drawing.Size(160, 22)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Text = "PrintButton"
        Me.PrintButton.Location = New System.Drawing.Point(320, 412)
        Me.PrintButton.Size = New System.Drawing.Size(100, 26)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Text = "ApplyButton"
        Me.ApplyButton.Location = New System.Drawing.Point(320, 444)
        Me.ApplyButton.Size = New System.Drawing.Size(100, 26)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Text = "SearchButton"
        Me.SearchButton.Location = New System.Drawing.Point(320, 476)
        Me.SearchButton.Size = New System.Drawing.Size(100, 26)
        Me.NodeActionButton.Name = "NodeActionButton"
        Me.NodeActionButton.Text = "NodeActionButton"
        Me.NodeActionButton.Location = New System.Drawing.Point(320, 508)
        Me.NodeActionButton.Size = New System.Drawing.Size(100, 26)
        Me.DepartmentButton.Name = "DepartmentButton"
        Me.DepartmentButton.Text = "DepartmentButton"
        Me.DepartmentButton.Location = New System.Drawing.Point(530, 40)
        Me.DepartmentButton.Size = New System.Drawing.Size(100, 26)
        Me.DetailButton.Name = "DetailButton"
        Me.DetailButton.Text = "DetailButton"
        Me.DetailButton.Location = New System.Drawing.Point(530, 72)
        Me.DetailButton.Size = New System.Drawing.Size(100, 26)
        Me.OverviewButton.Name = "OverviewButton"
        Me.OverviewButton.Text = "OverviewButton"
        Me.OverviewButton.Location = New System.Drawing.Point(530, 104)
        Me.OverviewButton.Size = New System.Drawing.Size(100, 26)
        Me.ActionButtonOne.Name = "ActionButtonOne"
        Me.ActionButtonOne.Text = "ActionButtonOne"
        Me.ActionButtonOne.Location = New System.Drawing.Point(530, 136)
        Me.ActionButtonOne.Size = New System.Drawing.Size(100, 26)
        Me.ActionButtonTwo.Name = "ActionButtonTwo"
        Me.ActionButtonTwo.Text = "ActionButtonTwo"
        Me.ActionButtonTwo.Location = New System.Drawing.Point(530, 168)
        Me.ActionButtonTwo.Size = New System.Drawing.Size(100, 26)
        Me.ActionButtonThree.Name = "ActionButtonThree"
        Me.ActionButtonThree.Text = "ActionButtonThree"
        Me.ActionButtonThree.Location = New System.Drawing.Point(530, 200)
        Me.ActionButtonThree.Size = New System.Drawing.Size(100, 26)
        Me.ModeCheckBox.Name = "ModeCheckBox"
        Me.ModeCheckBox.Text = "ModeCheckBox"
        Me.ModeCheckBox.Location = New System.Drawing.Point(530, 232)
        Me.ModeCheckBox.Size = New System.Drawing.Size(140, 22)
        Me.ModeOption.Name = "ModeOption"
        Me.ModeOption.Text = "ModeOption"
        Me.ModeOption.Location = New System.Drawing.Point(530, 260)
        Me.ModeOption.Size = New System.Drawing.Size(140, 22)
        Me.ActiveOptionRadioButton.Name = "ActiveOptionRadioButton"
        Me.ActiveOptionRadioButton.Text = "ActiveOptionRadioButton"
        Me.ActiveOptionRadioButton.Location = New System.Drawing.Point(530, 288)
        Me.ActiveOptionRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.InactiveOptionRadioButton.Name = "InactiveOptionRadioButton"
        Me.InactiveOptionRadioButton.Text = "InactiveOptionRadioButton"
        Me.InactiveOptionRadioButton.Location = New System.Drawing.Point(530, 316)
        Me.InactiveOptionRadioButton.Size = New System.Drawing.Size(140, 22)
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Location = New System.Drawing.Point(530, 344)
        Me.InfoPanel.Size = New System.Drawing.Size(300, 120)
        Me._tradeComboBox.Name = "_tradeComboBox"
        Me._tradeComboBox.Location = New System.Drawing.Point(530, 470)
        Me._tradeComboBox.Size = New System.Drawing.Size(160, 22)
        Me._structureTreeView.Name = "_structureTreeView"
        Me._structureTreeView.Location = New System.Drawing.Point(10, 40)
        Me._structureTreeView.Size = New System.Drawing.Size(320, 520)
        Me.PreviewContextMenu.Name = "PreviewContextMenu"
        Me.ContextMenuItemOne.Name = "ContextMenuItemOne"
        Me.ContextMenuItemOne.Text = "ContextMenuItemOne"
        Me.ContextMenuItemTwo.Name = "ContextMenuItemTwo"
        Me.ContextMenuItemTwo.Text = "ContextMenuItemTwo"
        Me.ContextMenuItemThree.Name = "ContextMenuItemThree"
        Me.ContextMenuItemThree.Text = "ContextMenuItemThree"
        Me.ContextMenuItemFour.Name = "ContextMenuItemFour"
        Me.ContextMenuItemFour.Text = "ContextMenuItemFour"
        Me.ContextMenuItemFive.Name = "ContextMenuItemFive"
        Me.ContextMenuItemFive.Text = "ContextMenuItemFive"
        Me.ContextMenuItemSix.Name = "ContextMenuItemSix"
        Me.ContextMenuItemSix.Text = "ContextMenuItemSix"
        Me.ContextMenuItemSeven.Name = "ContextMenuItemSeven"
        Me.ContextMenuItemSeven.Text = "ContextMenuItemSeven"
        Me.ContextMenuItemEight.Name = "ContextMenuItemEight"
        Me.ContextMenuItemEight.Text = "ContextMenuItemEight"
        Me.SettingsGroupBox.Name = "SettingsGroupBox"
        Me.SettingsGroupBox.Text = "SettingsGroupBox"
        Me.SettingsGroupBox.Location = New System.Drawing.Point(840, 40)
        Me.SettingsGroupBox.Size = New System.Drawing.Size(300, 120)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Location = New System.Drawing.Point(840, 166)
        Me.InputTextBox.Size = New System.Drawing.Size(160, 22)
        Me.EnableCheckBox.Name = "EnableCheckBox"
        Me.EnableCheckBox.Text = "EnableCheckBox"
        Me.EnableCheckBox.Location = New System.Drawing.Point(840, 194)
        Me.EnableCheckBox.Size = New System.Drawing.Size(140, 22)
        Me.SelectionComboBox.Name = "SelectionComboBox"
        Me.SelectionComboBox.Location = New System.Drawing.Point(840, 222)
        Me.SelectionComboBox.Size = New System.Drawing.Size(160, 22)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Text = "ConfirmButton"
        Me.ConfirmButton.Location = New System.Drawing.Point(840, 250)
        Me.ConfirmButton.Size = New System.Drawing.Size(100, 26)
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Location = New System.Drawing.Point(840, 282)
        Me.SearchTextBox.Size = New System.Drawing.Size(160, 22)
        Me.SecondaryComboBox.Name = "SecondaryComboBox"
        Me.SecondaryComboBox.Location = New System.Drawing.Point(840, 310)
        Me.SecondaryComboBox.Size = New System.Drawing.Size(160, 22)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Text = "CancelButton"
        Me.CancelButton.Location = New System.Drawing.Point(840, 338)
        Me.CancelButton.Size = New System.Drawing.Size(100, 26)
        Me.ItemListBox.Name = "ItemListBox"
        Me.ItemListBox.Location = New System.Drawing.Point(840, 370)
        Me.ItemListBox.Size = New System.Drawing.Size(200, 100)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Text = "ResetButton"
        Me.ResetButton.Location = New System.Drawing.Point(840, 476)
        Me.ResetButton.Size = New System.Drawing.Size(100, 26)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Text = "SaveButton"
        Me.SaveButton.Location = New System.Drawing.Point(840, 508)
        Me.SaveButton.Size = New System.Drawing.Size(100, 26)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Text = "CloseButton"
        Me.CloseButton.Location = New System.Drawing.Point(1150, 40)
        Me.CloseButton.Size = New System.Drawing.Size(100, 26)
        Me.Controls.Add(Me.CategoryComboBox)
        Me.Controls.Add(Me.RulesListBox)
        Me.Controls.Add(Me.AlternativesTabPage)
        Me.Controls.Add(Me.AlternativeComboBox)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.NoteTextBox)
        Me.Controls.Add(Me.RemoveAlternativeButton)
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.SearchGroupBox)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.lblGefahren)
        Me.Controls.Add(Me.lblRechtsgrundlagen)
        Me.Controls.Add(Me.lblSchutzmassnahmen)
        Me.Controls.Add(Me.RuleListBox)
        Me.Controls.Add(Me.QualificationListBox)
        Me.Controls.Add(Me.CatalogListBox)
        Me.Controls.Add(Me.SourceComboBox)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.SearchButton)
        Me.Controls.Add(Me.NodeActionButton)
        Me.Controls.Add(Me.DepartmentButton)
        Me.Controls.Add(Me.DetailButton)
        Me.Controls.Add(Me.OverviewButton)
        Me.Controls.Add(Me.ActionButtonOne)
        Me.Controls.Add(Me.ActionButtonTwo)
        Me.Controls.Add(Me.ActionButtonThree)
        Me.Controls.Add(Me.ModeCheckBox)
        Me.Controls.Add(Me.ModeOption)
        Me.Controls.Add(Me.ActiveOptionRadioButton)
        Me.Controls.Add(Me.InactiveOptionRadioButton)
        Me.Controls.Add(Me.InfoPanel)
        Me.Controls.Add(Me._tradeComboBox)
        Me.Controls.Add(Me._structureTreeView)
        Me.Controls.Add(Me.SettingsGroupBox)
        Me.Controls.Add(Me.InputTextBox)
        Me.Controls.Add(Me.EnableCheckBox)
        Me.Controls.Add(Me.SelectionComboBox)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.SearchTextBox)
        Me.Controls.Add(Me.SecondaryComboBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ItemListBox)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CloseButton)
        Me.PreviewContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItemOne, Me.ContextMenuItemTwo, Me.ContextMenuItemThree, Me.ContextMenuItemFour, Me.ContextMenuItemFive, Me.ContextMenuItemSix, Me.ContextMenuItemSeven, Me.ContextMenuItemEight})
        Me.ClientSize = New System.Drawing.Size(1140, 660)
        Me.Name = "frmSiGeAlternativTeil1"
        Me.NodeTreeView = Me._structureTreeView
        Me._structureTreeView.ContextMenuStrip = Me.PreviewContextMenu
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
