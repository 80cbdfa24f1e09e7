Partial Class frmSigeSeldarioAlternative

    Friend WithEvents abee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abeg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents abfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboGewerk As System.Windows.Forms.ComboBox

End Class
