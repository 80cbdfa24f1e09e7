' Placeholder, not the project's code: Helper.EnableDoubleBuffering of GefBUAnwenderEditor.5.vb, which
' frmGefährdungsfenster calls at load, so that 003 builds while GefBUAnwenderEditor*.vb stay out (item
' group "OwnIssues" in the project). Here the tree keeps its drawing as it is. Delete this file when those
' files come into the build (their own issue).
Public Class Helper

    Public Shared Sub EnableDoubleBuffering(ByVal control As Control)
    End Sub

End Class
