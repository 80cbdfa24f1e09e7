Partial Class frmSgpClsVisu
    Inherits System.Windows.Forms.Form

    Friend WithEvents ConfirmButton As Button
    Friend WithEvents StatusLabel As Label
    Friend WithEvents OptionsGroup As GroupBox
    Friend WithEvents TitleLabel2 As Label
    Friend WithEvents DisplayGroup As GroupBox
    Friend WithEvents ModeRadioFirst As RadioButton
    Friend WithEvents ModeRadioSecond As RadioButton
    Friend WithEvents ModeRadioThird As RadioButton
    Friend WithEvents ValueLabel As Label
    Friend WithEvents UnitLabel As Label
    Friend WithEvents LevelTrackBar As TrackBar
    Friend WithEvents LevelGroup As GroupBox
    Friend WithEvents HelpButton As Button
    Friend WithEvents PreviewGroup As GroupBox
    Friend WithEvents ApplyButton As Button
    Friend WithEvents CancelButton As Button
    Friend WithEvents GridContextMenu As ContextMenuStrip
    Friend WithEvents OpenMenuItem As ToolStripMenuItem
    Friend WithEvents SaveMenuItem As ToolStripMenuItem
    Friend WithEvents ExportMenuItem As ToolStripMenuItem
    Friend WithEvents CloseMenuItem As ToolStripMenuItem
    Friend WithEvents FirstMenuSeparator As ToolStripSeparator
    Friend WithEvents PrintMenuItem As ToolStripMenuItem
    Friend WithEvents SecondMenuSeparator As ToolStripSeparator
    Friend WithEvents ResetMenuItem As ToolStripMenuItem
    Friend WithEvents RefreshMenuItem As ToolStripMenuItem
    Friend WithEvents ThirdMenuSeparator As ToolStripSeparator
    Friend WithEvents HelpMenuItem As ToolStripMenuItem
    Friend WithEvents FourthMenuSeparator As ToolStripSeparator
    Friend WithEvents AboutMenuItem As ToolStripMenuItem
    Friend WithEvents FifthMenuSeparator As ToolStripSeparator
    Friend WithEvents ColorPicker As ColorDialog
    Friend WithEvents HintTips As ToolTip
    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents ContentPanel As Panel
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents HeadingLabel As Label
    Friend WithEvents FooterLabel As Label
    Friend WithEvents ScrollablePanel As Panel
    Friend WithEvents NoteLabel As Label
    Friend WithEvents HintLabel As Label
    Friend WithEvents WarningLabel As Label
End Class
