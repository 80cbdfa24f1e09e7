Partial Class BeginProcessForm
    Inherits frmParGrand

#Region " " 'frmparGrand Control-Deklarationen
    Friend WithEvents PairButtons As jvZweiButtons
    Friend WithEvents PrimaryLabel As System.Windows.Forms.Label
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents DataItemValue As lorreVel.jvDatum
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend WithEvents HoverButton As System.Windows.Forms.Button
    Friend WithEvents ThirdButton As System.Windows.Forms.Button
    Friend WithEvents FourthButton As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents HelpTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents SecondaryOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FifthButton As System.Windows.Forms.Button
    Friend WithEvents SixthButton As System.Windows.Forms.Button
    Friend WithEvents SeventhHoverButton As System.Windows.Forms.Button
    Friend WithEvents EighthHoverButton As System.Windows.Forms.Button
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirstRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PreviewPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ThirdRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents NinthButton As System.Windows.Forms.Button
    Friend WithEvents FooterGroup As System.Windows.Forms.GroupBox
    Private WithEvents DataGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Private WithEvents SpellChecker As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressTimer As System.Windows.Forms.Timer
#End Region
End Class
