Partial Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MeasureLabel As System.Windows.Forms.Label
    Friend WithEvents QuestionLabel As System.Windows.Forms.Label
    Friend WithEvents HazardLabel As System.Windows.Forms.Label
    Friend WithEvents SectionLabel As System.Windows.Forms.Label
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Public WithEvents btnTiefer As System.Windows.Forms.Button
    Public WithEvents btnHöher As System.Windows.Forms.Button
    Friend WithEvents HazardTree As System.Windows.Forms.TreeView
    Friend WithEvents OutputMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HazardAssessmentWordItem As ToolStripMenuItem
    Friend WithEvents HazardAssessmentReportItem As ToolStripMenuItem
    Friend WithEvents RelatedTrainingTopicsItem As ToolStripMenuItem
    Friend WithEvents RelatedOperatingInstructionsItem As ToolStripMenuItem
    Friend WithEvents SeparatorItem1 As ToolStripSeparator
    Friend WithEvents ModulePrintItem As ToolStripMenuItem
    Friend WithEvents HelpTooltip As ToolTip
    Public WithEvents PictureBox1 As PictureBox
    Friend WithEvents CloseButton As Button
    Friend WithEvents AddButton As Button
    Friend WithEvents DeleteButton As Button
    Friend WithEvents PrintLessonButton As Button
    Friend WithEvents PrintHazardButton As Button
    Friend WithEvents MeasureGroup As GroupBox
    Friend WithEvents RegulationsLabel As Label
    Friend WithEvents AdditionalRegulationsTextBox As TextBox
    Friend WithEvents BuildingBlocksLabel As Label
    Friend WithEvents AdditionalRegulationsLabel As Label
    Public WithEvents cbRegelmäßigkeit As ComboBox
    Public WithEvents Label6 As Label
    Public WithEvents lblKommentar As Label
    Friend WithEvents EmployeeComboBox As ComboBox
End Class
