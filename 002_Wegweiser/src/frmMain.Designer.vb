Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NinthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EleventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwelfthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThirteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FifteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SixteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventeenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents NineteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentiethMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstButton As System.Windows.Forms.Button
    Friend WithEvents TwentyFirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentySecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatumControl As lorreVel.jvDatum
    Friend WithEvents TwentyThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents TwentyFourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentyFifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentySixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentySeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
