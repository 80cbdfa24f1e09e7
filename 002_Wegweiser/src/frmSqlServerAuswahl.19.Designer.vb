Partial Public Class frmSqlServerAuswahl

    ' Controls the code pieces name (Handles clauses and bodies) that no other piece declares.
    Friend WithEvents ActivateLicenseButton As Button
    Friend WithEvents CheckAmsButton As Button
    Friend WithEvents CheckConnectionButton As Button
    Friend WithEvents ChooseDataDirButton As Button
    Friend WithEvents ClearAmsButton As Button
    Friend WithEvents FilmHelpButton As Button
    Friend WithEvents HelpMenuItem As ToolStripMenuItem
    Friend WithEvents InfoButton As Button
    Friend WithEvents LicenseKeyButton As Button
    Friend WithEvents ReservedButton As Button
    Friend WithEvents ResetPathButton As Button
    Friend WithEvents ShowHelpButton As Button
    Friend WithEvents SupportMailButton As Button
    Friend WithEvents TakeOverButton As Button
    Friend WithEvents btnSqlVgb As Button
    Friend WithEvents btnWwDBErstellen As Button

End Class
