' Controls the window's code uses that neither of its designer files declares; their layout comes with the form's resources.
Partial Public Class frmSiGeAlternativTeil1

    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents lblGefahren As System.Windows.Forms.Label
    Friend WithEvents lblRechtsgrundlagen As System.Windows.Forms.Label
    Friend WithEvents lblSchutzmassnahmen As System.Windows.Forms.Label
    Friend WithEvents RuleListBox As System.Windows.Forms.ListBox
    Friend WithEvents QualificationListBox As System.Windows.Forms.ListBox
    Friend WithEvents CatalogListBox As System.Windows.Forms.ListBox
    Friend WithEvents SourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents NodeActionButton As System.Windows.Forms.Button
    Friend WithEvents DepartmentButton As System.Windows.Forms.Button
    Friend WithEvents DetailButton As System.Windows.Forms.Button
    Friend WithEvents OverviewButton As System.Windows.Forms.Button
    Friend WithEvents ActionButtonOne As System.Windows.Forms.Button
    Friend WithEvents ActionButtonTwo As System.Windows.Forms.Button
    Friend WithEvents ActionButtonThree As System.Windows.Forms.Button
    Friend WithEvents ModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ModeOption As System.Windows.Forms.RadioButton
    Friend WithEvents ActiveOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InactiveOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel

End Class

' Constructor the start window uses: plan number and effective right, as for the other parts.
Partial Public Class frmSiGeAlternativTeil1

    Public Sub New(ObjID As Integer, Berecht As Integer)
        InitializeComponent()
        CurrentRecordId = ObjID
        AccessLevel = Berecht
    End Sub

End Class
