Partial Class TreeForm
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents AddEntryButton As System.Windows.Forms.Button
    Friend WithEvents FirstFilterOption As System.Windows.Forms.RadioButton
    Friend WithEvents SecondFilterOption As System.Windows.Forms.RadioButton
    Friend WithEvents JumpToElementButton As System.Windows.Forms.Button
    Friend WithEvents ExcelExportButton As System.Windows.Forms.Button
    Friend WithEvents TakeOverButton As System.Windows.Forms.Button
    Friend WithEvents ExtraHoverButton As System.Windows.Forms.Button
    Private Sub InitializeComponent()
    End Sub
End Class
