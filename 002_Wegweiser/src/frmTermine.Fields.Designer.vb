Partial Class frmTermine
    Inherits System.Windows.Forms.Form

#Region "Controls"
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents EntriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTipHelp As System.Windows.Forms.ToolTip
    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TopFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BottomFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents ButtonLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents FilterButton As System.Windows.Forms.Button
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents RangeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SortGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ArchivedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents WeekRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ReminderCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AllDayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents RepeatCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PrivateCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DoneCheck As System.Windows.Forms.CheckBox
    Friend WithEvents UrgentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ActionPanel As System.Windows.Forms.Panel
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
#End Region

End Class
