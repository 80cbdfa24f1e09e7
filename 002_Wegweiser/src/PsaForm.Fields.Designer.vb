Partial Class PsaForm
    Inherits frmParGrand

    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents FirstInputBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondInputBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdInputBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ThirdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FourthInputBox As System.Windows.Forms.TextBox
    Friend WithEvents FourthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FifthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents MainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SixthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend WithEvents ThirdButton As System.Windows.Forms.Button
    Friend WithEvents EighthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FourthButton As System.Windows.Forms.Button
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NinthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents FifthButton As System.Windows.Forms.Button
    Friend WithEvents SixthButton As System.Windows.Forms.Button
    Friend WithEvents SeventhButton As System.Windows.Forms.Button
    Friend WithEvents EighthButton As System.Windows.Forms.Button
    Friend WithEvents ZweiButtonPanel As jvZweiButtons
    Friend WithEvents FirstRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ThirdRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents NinthButton As System.Windows.Forms.Button
    Friend WithEvents TenthButton As System.Windows.Forms.Button
    Friend WithEvents TenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents EleventhCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DatumHolder As lorreVel.jvDatum
    Friend WithEvents ThirdGrid As System.Windows.Forms.DataGridView
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents FifthInputBox As System.Windows.Forms.TextBox
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
End Class
