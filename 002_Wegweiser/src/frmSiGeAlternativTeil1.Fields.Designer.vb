Partial Class frmSiGeAlternativTeil1
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrimaryLabel As System.Windows.Forms.Label
    Friend WithEvents PicturePreview As System.Windows.Forms.PictureBox
    Friend WithEvents PreviewContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuItemFour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuItemSix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuSeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuItemSeven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuItemEight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CaptionLabelOne As System.Windows.Forms.Label
    Friend WithEvents CaptionLabelTwo As System.Windows.Forms.Label
    Friend WithEvents CaptionLabelThree As System.Windows.Forms.Label
    Friend WithEvents CaptionLabelFour As System.Windows.Forms.Label
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HintLabelOne As System.Windows.Forms.Label
    Friend WithEvents HintLabelTwo As System.Windows.Forms.Label
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SelectionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ItemListBox As System.Windows.Forms.ListBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents FooterLabel As System.Windows.Forms.Label

End Class
