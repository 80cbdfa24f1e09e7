Partial Class frmSgpClsSeldarioAblaufPlan
    Friend WithEvents DeleteBarMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeColorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xjc As System.Windows.Forms.Button
    Private Sub InitializeComponent()
    End Sub
End Class
