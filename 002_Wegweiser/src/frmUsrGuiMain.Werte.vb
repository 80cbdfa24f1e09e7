''' <summary>
''' The tool tip frmUsrGuiMain gives the check boxes of the program parts.
''' </summary>
Partial Class frmUsrGuiMain

    Friend AahToolTip As New System.Windows.Forms.ToolTip

End Class
