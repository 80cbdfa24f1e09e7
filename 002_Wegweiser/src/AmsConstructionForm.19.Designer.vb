Partial Public Class AmsConstructionForm

    ' Controls the code pieces name (Handles clauses and bodies) that no other piece declares.
    Friend WithEvents Grid1 As DataGridView
    Friend WithEvents Grid2 As DataGridView
    Friend WithEvents Grid3 As DataGridView
    Friend WithEvents Grid4 As DataGridView
    Friend WithEvents Grid5 As DataGridView
    Friend WithEvents wrb As DataGridView
    Friend WithEvents wrc As DataGridView
    Friend WithEvents wrd As DataGridView
    Friend WithEvents wre As DataGridView
    Friend WithEvents wrf As DataGridView
    Friend WithEvents wrw As Button
    Friend WithEvents VqmbLinkLabel As LinkLabel
    Friend WithEvents AmsLinkLabel As LinkLabel
    Friend WithEvents HelpLinkLabel As LinkLabel
    Friend WithEvents CopyDocumentsButton As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents SettingsButton As Button

End Class
