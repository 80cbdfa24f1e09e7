' Placeholder, not the project's code: the member of frmGefährdungsfenster that WordGefährdung uses,
' so that 003 builds while the window's files stay out (item group "OwnIssues" in the project).
' Delete this file when those files come into the build (their own issue).
Partial Public Class frmGefährdungsfenster

    Public Shared speicherpfad As String

End Class
