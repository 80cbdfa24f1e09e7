Partial Class frmSigeCL2Moduleditor

    Friend WithEvents AddNodeToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditModuleToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShowDialogZeroMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDialogOneMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDialogTwoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddGroupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateLabelsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditModuleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnusedMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadDataButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteEntryButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteModulesButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReportErrorButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateLabelsContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessSelectionContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNodeContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnusedContextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilmPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents IflListBox As System.Windows.Forms.ListBox
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidateButton As System.Windows.Forms.Button

End Class
