Partial Class frmUebersichtenImport

    ''' <summary>The tooltips the code sets on the import choices; no designer piece declares one.</summary>
    Friend ToolTip1 As New ToolTip

End Class
