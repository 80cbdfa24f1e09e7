Partial Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MainLabel As System.Windows.Forms.Label
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents MainTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FirstOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents FirstActionButton As System.Windows.Forms.Button
    Friend WithEvents FirstCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SecondCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FourthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuFirstItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuFirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuSecondItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuThirdItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuFourthItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuSecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolFirstItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolSecondItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolThirdItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolFourthItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolSecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DatumControl As lorreVel.jvDatum
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents ThirdTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondActionButton As System.Windows.Forms.Button
    Friend WithEvents ThirdActionButton As System.Windows.Forms.Button
    Friend WithEvents FourthActionButton As System.Windows.Forms.Button
    Friend WithEvents FifthActionButton As System.Windows.Forms.Button
    Friend WithEvents SixthActionButton As System.Windows.Forms.Button
    Friend WithEvents SeventhActionButton As System.Windows.Forms.Button
    Friend WithEvents EighthActionButton As System.Windows.Forms.Button
End Class
