Partial Class frmSigePlanClassic
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrimaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MainTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TertiaryButton As System.Windows.Forms.Button
    Friend WithEvents QuaternaryButton As System.Windows.Forms.Button
    Friend WithEvents QuinaryButton As System.Windows.Forms.Button
    Friend WithEvents PrimaryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrimaryRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondaryRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondaryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TertiaryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SixthButton As System.Windows.Forms.Button
    Friend WithEvents SeventhButton As System.Windows.Forms.Button
    Friend WithEvents QuaternaryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PrimaryLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentDatum As lorreVel.jvDatum
    Friend WithEvents SecondaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PrimaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrimarySeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SecondaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TertiaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuaternaryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondarySeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TertiaryLabel As System.Windows.Forms.Label
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents PrimaryDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents SecondaryDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EighthButton As System.Windows.Forms.Button
    Friend WithEvents QuaternaryLabel As System.Windows.Forms.Label
    Friend WithEvents QuinaryLabel As System.Windows.Forms.Label
    Friend WithEvents NinthButton As System.Windows.Forms.Button
    Friend WithEvents TenthButton As System.Windows.Forms.Button
    Friend WithEvents QuinaryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EleventhButton As System.Windows.Forms.Button
    Private WithEvents SpellChecker As C1.Win.C1SpellChecker.C1SpellChecker
End Class
