Partial Class frmMblVorgang

    ''' <summary>The tooltips the code sets; no designer piece declares one.</summary>
    Friend ToolTip1 As New ToolTip

End Class
