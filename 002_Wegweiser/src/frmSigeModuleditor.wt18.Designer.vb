Partial Class frmSigeModuleditor

    Friend WithEvents AddEntryButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents EditModuleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DialogLevel0MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialogLevel1MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DialogLevel2MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddSecondaryEntryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEntryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateLabelsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessSelectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNodeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditModuleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReloadTreeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunQueryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItemButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteFromListButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteEntriesButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UpdateLabelsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProcessSelectionButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteNodeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReloadTreeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents abid As System.Windows.Forms.TextBox
    Friend WithEvents abik As System.Windows.Forms.TextBox
    Friend WithEvents rbtnSicht As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEdit As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAdmin As System.Windows.Forms.RadioButton
    Friend WithEvents abkj As System.Windows.Forms.Button
    Friend WithEvents VideoHelpButton As System.Windows.Forms.PictureBox
    Friend WithEvents ReadOnlyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HelpButton As System.Windows.Forms.PictureBox

End Class
