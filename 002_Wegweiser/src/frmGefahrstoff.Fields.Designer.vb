Partial Class frmGefahrstoff
    Inherits frmParGrand

    Public WithEvents JvCboNavII1 As Wegweiser.jvCboNavII
    Friend WithEvents HeadingLabel As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents DropTargetButton As System.Windows.Forms.Button
    Friend WithEvents ActionButtons As Wegweiser.jvZweiButtons
    Friend WithEvents FirstCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SecondCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThirdCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FirstLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents SecondLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents DetailsGroupBox As lorreVel.jvGroupBox
    Friend WithEvents ExtraTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents QuantityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QuantityLabel As System.Windows.Forms.Label
    Friend WithEvents UnitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents CategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SupplierTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SupplierLabel As System.Windows.Forms.Label
    Friend WithEvents HazardTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HazardLabel As System.Windows.Forms.Label
    Friend WithEvents ClassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClassLabel As System.Windows.Forms.Label
End Class
