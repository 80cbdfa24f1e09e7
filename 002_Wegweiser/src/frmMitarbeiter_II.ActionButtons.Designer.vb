Partial Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    Friend WithEvents ActionButton01 As System.Windows.Forms.Button
    Friend WithEvents ActionButton02 As System.Windows.Forms.Button
    Friend WithEvents ActionButton03 As System.Windows.Forms.Button
    Friend WithEvents ActionButton04 As System.Windows.Forms.Button
    Friend WithEvents ActionButton05 As System.Windows.Forms.Button
    Friend WithEvents ActionButton06 As System.Windows.Forms.Button
    Friend WithEvents ActionButton07 As System.Windows.Forms.Button
    Friend WithEvents ActionButton08 As System.Windows.Forms.Button
    Friend WithEvents ActionButton09 As System.Windows.Forms.Button
    Friend WithEvents ActionButton10 As System.Windows.Forms.Button
    Friend WithEvents ActionButton11 As System.Windows.Forms.Button
    Friend WithEvents ActionButton12 As System.Windows.Forms.Button
    Friend WithEvents ActionButton13 As System.Windows.Forms.Button
    Friend WithEvents ActionButton14 As System.Windows.Forms.Button
    Friend WithEvents ActionButton15 As System.Windows.Forms.Button
    Friend WithEvents ActionButton16 As System.Windows.Forms.Button
    Friend WithEvents ActionButton17 As System.Windows.Forms.Button
    Friend WithEvents LeaveWatchedGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DetailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SummaryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ReviewGrid As System.Windows.Forms.DataGridView
    Friend WithEvents HistoryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ArchiveGrid As System.Windows.Forms.DataGridView
    Friend WithEvents RosterGrid As System.Windows.Forms.DataGridView

End Class
