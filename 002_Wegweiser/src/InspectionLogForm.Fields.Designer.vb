Partial Class InspectionLogForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents FirstTextBox As TextBox
    Friend WithEvents SecondTextBox As TextBox
    Friend WithEvents ThirdTextBox As TextBox
    Friend WithEvents FirstLabel As Label
    Friend WithEvents SecondLabel As Label
    Friend WithEvents FourthTextBox As TextBox
    Friend WithEvents FifthTextBox As TextBox
    Friend WithEvents ThirdLabel As Label
    Friend WithEvents FourthLabel As Label
    Friend WithEvents FifthLabel As Label
    Friend WithEvents MainPanel As Panel
    Private WithEvents DataGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FirstButton As Button
    Friend WithEvents SecondButton As Button
    Friend WithEvents EntryTextBox As TextBox
    Friend WithEvents ThirdButton As Button
    Friend WithEvents FourthButton As Button
    Friend WithEvents FirstRadioButton As RadioButton
    Friend WithEvents SecondRadioButton As RadioButton
    Friend WithEvents FifthButton As Button
    Friend WithEvents SixthLabel As Label
    Friend WithEvents FirstDatePicker As DateTimePicker
    Friend WithEvents SeventhLabel As Label
    Friend WithEvents SecondDatePicker As DateTimePicker
    Friend WithEvents SixthButton As Button
    Friend WithEvents FirstGroupBox As GroupBox
    Friend WithEvents HintToolTip As ToolTip
    Friend WithEvents SeventhButton As Button
    Friend WithEvents EighthButton As Button
    Friend WithEvents IconList As ImageList
    Friend WithEvents SixthTextBox As TextBox
    Friend WithEvents NinthButton As Button
    Friend WithEvents SecondGroupBox As GroupBox
    Friend WithEvents ThirdRadioButton As RadioButton
    Friend WithEvents FourthRadioButton As RadioButton
    Friend WithEvents FifthRadioButton As RadioButton
    Friend WithEvents TenthButton As Button
End Class
