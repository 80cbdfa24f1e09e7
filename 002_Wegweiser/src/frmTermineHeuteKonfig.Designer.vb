Partial Class frmTermineHeuteKonfig
    Inherits System.Windows.Forms.Form

    Friend WithEvents OkCancelButtons As jvZweiButtons
    Friend WithEvents PeriodGroup As GroupBox
    Friend WithEvents PeriodLabel As Label
    Friend WithEvents PeriodSelector As ComboBox
    Friend WithEvents ReminderGroup As GroupBox
    Friend WithEvents ReminderOptionOne As RadioButton
    Friend WithEvents ReminderOptionTwo As RadioButton
    Friend WithEvents ReminderEnabledBox As CheckBox
    Friend WithEvents ReminderLabel As Label
    Friend WithEvents ReminderUnitSelector As ComboBox
    Friend WithEvents HelpToolTip As ToolTip
    Friend WithEvents HintLabel As Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents DisplayGroup As GroupBox
    Friend WithEvents DisplayOptionOne As RadioButton
    Friend WithEvents DisplayOptionTwo As RadioButton
    Friend WithEvents DisplayEnabledBox As CheckBox
    Friend WithEvents DisplayLabel As Label
    Friend WithEvents DisplayIntervalSelector As ComboBox
    Friend WithEvents SortGroup As GroupBox
    Friend WithEvents SortOptionOne As RadioButton
    Friend WithEvents SortOptionTwo As RadioButton
    Friend WithEvents SortEnabledBox As CheckBox
    Friend WithEvents SortLabel As Label
    Friend WithEvents SortOrderSelector As ComboBox
    Friend WithEvents FilterGroup As GroupBox
    Friend WithEvents FilterOptionOne As RadioButton
    Friend WithEvents FilterOptionTwo As RadioButton
    Friend WithEvents FilterEnabledBox As CheckBox
    Friend WithEvents FilterLabel As Label
    Friend WithEvents FilterScopeSelector As ComboBox
    Friend WithEvents NotifyGroup As GroupBox
    Friend WithEvents NotifyEnabledBox As CheckBox
    Friend WithEvents NotifyLabel As Label
    Friend WithEvents NotifyChannelSelector As ComboBox
    Friend WithEvents ArchiveGroup As GroupBox
    Friend WithEvents ArchiveEnabledBox As CheckBox
    Friend WithEvents ArchiveLabel As Label
    Friend WithEvents ArchiveIntervalSelector As ComboBox
    Friend WithEvents ExportGroup As GroupBox
    Friend WithEvents ExportOptionOne As RadioButton
    Friend WithEvents ExportOptionTwo As RadioButton
    Friend WithEvents ExportEnabledBox As CheckBox
    Friend WithEvents ExportLabel As Label
End Class
