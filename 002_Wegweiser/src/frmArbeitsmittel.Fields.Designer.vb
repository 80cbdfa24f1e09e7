Partial Class frmArbeitsmittel
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents FirstInputBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondInputBox As System.Windows.Forms.TextBox
    Friend WithEvents ThirdInputBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FourthInputBox As System.Windows.Forms.TextBox
    Friend WithEvents ThirdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FifthInputBox As System.Windows.Forms.TextBox
    Friend WithEvents FourthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FifthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SixthInputBox As System.Windows.Forms.TextBox
    Friend WithEvents SixthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents MainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents EighthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents NinthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FirstActionButton As System.Windows.Forms.Button
    Friend WithEvents SecondActionButton As System.Windows.Forms.Button
    Friend WithEvents ThirdActionButton As System.Windows.Forms.Button
    Friend WithEvents TenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhInputBox As System.Windows.Forms.TextBox
    Friend WithEvents FourthActionButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents FifthActionButton As System.Windows.Forms.Button
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents SixthActionButton As System.Windows.Forms.Button
    Friend WithEvents SeventhActionButton As System.Windows.Forms.Button
    Friend WithEvents EighthActionButton As System.Windows.Forms.Button
    Friend WithEvents NinthActionButton As System.Windows.Forms.Button
    Friend WithEvents SecondaryButtonGroup As jvZweiButtons
    Friend WithEvents HoverActionButton As System.Windows.Forms.Button
    Friend WithEvents TenthActionButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As TitleLabelControl

End Class
