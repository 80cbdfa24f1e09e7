Partial Class TreeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents HoverActionButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents FilterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FirstRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ClassTree As System.Windows.Forms.TreeView
    Friend WithEvents TreeLabel As System.Windows.Forms.Label
    Friend WithEvents SmallImageList As System.Windows.Forms.ImageList
    Friend WithEvents LargeImageList As System.Windows.Forms.ImageList
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents FromLabel As System.Windows.Forms.Label
    Friend WithEvents ResultGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ThirdRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FourthRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToLabel As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents ItemsCheckedList As System.Windows.Forms.CheckedListBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents ExtraCheckedList As System.Windows.Forms.CheckedListBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents ResultsListBox As System.Windows.Forms.ListBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label

End Class
