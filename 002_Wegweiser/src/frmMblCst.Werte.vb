Partial Class frmMblCst

    ''' <summary>The tooltips the code sets on the buttons and picture boxes; no designer piece declares one.</summary>
    Friend ToolTip1 As New ToolTip

    ''' <summary>The data file whose access right (".dbf") opens the window: the table it locks and edits.</summary>
    Private Const mndFile As String = "tblTempMainId"

End Class
