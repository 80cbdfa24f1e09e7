Partial Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelTwo As System.Windows.Forms.Label
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents LabelEight As System.Windows.Forms.Label
    Friend WithEvents QuestionLabel As System.Windows.Forms.Label
    Friend WithEvents LabelSeven As System.Windows.Forms.Label
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents SectionLabel As System.Windows.Forms.Label
    Friend WithEvents HazardLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ButtonTwo As System.Windows.Forms.Button
    Friend WithEvents ButtonThree As System.Windows.Forms.Button
    Friend WithEvents ButtonFour As System.Windows.Forms.Button
    Public WithEvents btnHöher As System.Windows.Forms.Button
    Public WithEvents btnTiefer As System.Windows.Forms.Button
    Friend WithEvents MeasureLabel As System.Windows.Forms.Label
    Friend WithEvents BottomGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents PasteButton As System.Windows.Forms.Button
    Friend WithEvents MarkingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EntryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModuleNameButton As System.Windows.Forms.Button
    Friend WithEvents NodeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewModuleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardModuleCopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserModuleImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewSectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewHazardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewQuestionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMeasureMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
