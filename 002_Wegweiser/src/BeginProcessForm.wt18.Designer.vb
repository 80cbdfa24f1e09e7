Partial Class BeginProcessForm

    Friend WithEvents CreateReportItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkSelectedItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkTextItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmSaveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataInputA As System.Windows.Forms.TextBox
    Friend WithEvents DataInputB As System.Windows.Forms.TextBox
    Friend WithEvents ShowProgressButton As System.Windows.Forms.Button
    Friend WithEvents HideProgressButton As System.Windows.Forms.Button
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents xxd As System.Windows.Forms.Button
    Friend WithEvents xxi As System.Windows.Forms.PictureBox

End Class
