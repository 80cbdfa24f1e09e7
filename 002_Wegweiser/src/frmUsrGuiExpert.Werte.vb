''' <summary>
''' The tool tip frmUsrGuiExpert gives the option panels of its pages.
''' </summary>
Partial Class frmUsrGuiExpert

    Friend aahc As New System.Windows.Forms.ToolTip

End Class
