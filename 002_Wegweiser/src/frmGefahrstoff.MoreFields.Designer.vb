Partial Class frmGefahrstoff
    Inherits Wegweiser.frmParGrand

    Friend WithEvents TextBoxOne As TextBox
    Friend WithEvents LabelOne As Label
    Friend WithEvents TextBoxTwo As TextBox
    Friend WithEvents LabelTwo As Label
    Friend WithEvents TextBoxThree As TextBox
    Friend WithEvents LabelThree As Label
    Friend WithEvents LabelFour As Label
    Friend WithEvents TextBoxFour As TextBox
    Friend WithEvents TextBoxFive As TextBox
    Friend WithEvents LabelFive As Label
    Friend WithEvents GroupBoxOne As GroupBox
    Friend WithEvents TextBoxSix As TextBox
    Friend WithEvents PictureBoxOne As PictureBox
    Friend WithEvents PictureBoxTwo As PictureBox
    Friend WithEvents PictureBoxThree As PictureBox
    Friend WithEvents PictureBoxFour As PictureBox
    Friend WithEvents PictureBoxFive As PictureBox
    Friend WithEvents PictureBoxSix As PictureBox
    Friend WithEvents PictureBoxSeven As PictureBox
    Friend WithEvents PictureBoxEight As PictureBox
    Friend WithEvents PictureBoxNine As PictureBox
    Friend WithEvents TabPageOne As TabPage
    Friend WithEvents ButtonOne As Button
    Friend WithEvents LabelSix As Label
    Friend WithEvents LabelSeven As Label
    Friend WithEvents ButtonTwo As Button
    Friend WithEvents ButtonThree As Button
    Friend WithEvents ButtonFour As Button
    Friend WithEvents TextBoxSeven As TextBox
    Friend WithEvents TabPageTwo As TabPage
    Friend WithEvents DatumValue As lorreVel.jvDatum
    Friend WithEvents ButtonFive As Button
    Friend WithEvents TextBoxEight As TextBox
    Friend WithEvents ButtonSix As Button
    Friend WithEvents ButtonSeven As Button
    Friend WithEvents LabelEight As Label
    Friend WithEvents CheckBoxOne As CheckBox
End Class
