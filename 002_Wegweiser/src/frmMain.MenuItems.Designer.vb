Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents FirstMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FirstLabel2 As System.Windows.Forms.Label
    Friend WithEvents FourthMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventhMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighthMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstButton2 As System.Windows.Forms.Button
    Friend WithEvents SecondLabel3 As System.Windows.Forms.Label
    Friend WithEvents ThirdLabel2 As System.Windows.Forms.Label
    Friend WithEvents NinthMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainPanel2 As System.Windows.Forms.Panel
    Friend WithEvents FourthLabel2 As System.Windows.Forms.Label
    Friend WithEvents FifthLabel2 As System.Windows.Forms.Label
    Friend WithEvents SecondButton As System.Windows.Forms.Button
    Friend WithEvents SixthLabel2 As System.Windows.Forms.Label
    Friend WithEvents ThirdButton As System.Windows.Forms.Button
    Friend WithEvents FourthButton As System.Windows.Forms.Button
    Friend WithEvents FifthButton As System.Windows.Forms.Button
    Friend WithEvents SixthButton As System.Windows.Forms.Button
    Friend WithEvents SeventhLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhButton As System.Windows.Forms.Button
    Friend WithEvents EighthButton As System.Windows.Forms.Button
    Friend WithEvents NinthButton As System.Windows.Forms.Button
    Friend WithEvents TenthButton As System.Windows.Forms.Button
    Friend WithEvents EighthLabel As System.Windows.Forms.Label
    Friend WithEvents EleventhButton As System.Windows.Forms.Button
    Friend WithEvents TwelfthButton As System.Windows.Forms.Button
    Friend WithEvents ThirteenthButton As System.Windows.Forms.Button
    Friend WithEvents FourteenthButton As System.Windows.Forms.Button
    Friend WithEvents NinthLabel As System.Windows.Forms.Label
    Friend WithEvents FifteenthButton As System.Windows.Forms.Button
End Class
