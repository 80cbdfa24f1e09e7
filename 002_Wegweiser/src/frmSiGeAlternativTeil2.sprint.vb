' Controls the window's code uses that neither of its designer files declares; their layout comes with the form's resources.
Partial Public Class frmSiGeAlternativTeil2

    Friend WithEvents ValueDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents TemplateList As System.Windows.Forms.ListBox
    Friend WithEvents FirstDetailControl As System.Windows.Forms.Control
    Friend WithEvents SecondDetailControl As System.Windows.Forms.Control

End Class
