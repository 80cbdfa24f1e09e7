Partial Class frmTermineHeuteKonfig
    Inherits System.Windows.Forms.Form

    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CategoryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CategoryAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CategoryNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CategoryEnabledCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CategoryLabel As System.Windows.Forms.Label
    Friend WithEvents ReminderCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ReminderGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents ReminderOnceRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ReminderDailyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ReminderEnabledCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ReminderLabel2 As System.Windows.Forms.Label
    Friend WithEvents SortCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SortGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents SortAscRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SortDescRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SortEnabledCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SortLabel2 As System.Windows.Forms.Label
    Friend WithEvents ExportCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ExportGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents ExportCsvRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ExportPdfRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ExportEnabledCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ExportLabel2 As System.Windows.Forms.Label
    Friend WithEvents FilterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FilterGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents FilterTodayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FilterWeekRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FilterEnabledCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FilterLabel2 As System.Windows.Forms.Label
    Friend WithEvents PrinterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PrinterDefaultRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PrinterOtherRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PreviewOnRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PreviewOffRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OptionsGroupA As System.Windows.Forms.GroupBox
    Friend WithEvents OptionsGroupB As System.Windows.Forms.GroupBox
    Friend WithEvents OptionsGroupC As System.Windows.Forms.GroupBox
    Friend WithEvents OptionsGroupD As System.Windows.Forms.GroupBox
End Class
