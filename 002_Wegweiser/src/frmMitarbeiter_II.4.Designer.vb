Partial Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnTodayVorsorge As System.Windows.Forms.Button
    Friend WithEvents btnOpenVorsorge As System.Windows.Forms.Button
    Friend WithEvents btnOpenUnterweisung As System.Windows.Forms.Button
    Friend WithEvents btnOpenEignung As System.Windows.Forms.Button
    Friend WithEvents btnTodayEignung As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents PrintFirstListButton As System.Windows.Forms.Button
    Friend WithEvents PrintSecondListButton As System.Windows.Forms.Button
    Friend WithEvents TextContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NavigationKeyControl As lorreVel.jvDatum
    Friend WithEvents EditEquipmentButton As System.Windows.Forms.Button
    Friend WithEvents DeleteQualiButton As System.Windows.Forms.Button
    Friend WithEvents MenuAction3Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAction4Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAction5Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAction6Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchulungGrid As System.Windows.Forms.DataGridView
    Friend WithEvents OpenSchulungMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnterweisungGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PrintQualiMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintUnterweisungMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentDropTarget As System.Windows.Forms.Button
    Friend WithEvents AddQualiButton As System.Windows.Forms.Button
    Friend WithEvents AddVerificationButton As System.Windows.Forms.Button
    Friend WithEvents DeleteVerificationButton As System.Windows.Forms.Button
    Friend WithEvents QuestionnaireButton As System.Windows.Forms.Button
    Friend WithEvents PrintStaffReportButton As System.Windows.Forms.Button
    Friend WithEvents PrintDetailedReportButton As System.Windows.Forms.Button
    Friend WithEvents FullReportButton As System.Windows.Forms.Button
    Friend WithEvents OpenDocumentsButton As System.Windows.Forms.Button
    Friend WithEvents AddCourseButton As System.Windows.Forms.Button
    Friend WithEvents AddEquipmentButton As System.Windows.Forms.Button
    Friend WithEvents EditPsaButton As System.Windows.Forms.Button
    Friend WithEvents DeletePsaButton As System.Windows.Forms.Button
    Friend WithEvents EditUNachweisButton As System.Windows.Forms.Button
    Friend WithEvents EditQualiButton As System.Windows.Forms.Button
    Friend WithEvents SaveTasksButton As System.Windows.Forms.Button

End Class
