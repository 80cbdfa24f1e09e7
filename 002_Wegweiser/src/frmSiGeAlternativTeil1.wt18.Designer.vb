Partial Class frmSiGeAlternativTeil1

    Friend WithEvents AlternativeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RemoveAlternativeButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents SearchGroupBox As System.Windows.Forms.GroupBox

End Class
