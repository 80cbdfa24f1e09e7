''' <summary>
''' The combo box of the booklet editor, one for the learning goals and one for the questions of each
''' row.
''' </summary>
Public Class TELRIRIXComboBox : Inherits ComboBox

End Class
