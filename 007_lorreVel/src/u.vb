' Stand-in for the library's table of hidden strings (u.me(n), My.u.me(n)). The strings are not decoded
' here: every number gives String.Empty.
Public NotInheritable Class u

    Public Shared Function [me](ByVal n As Integer) As String
        Return String.Empty
    End Function

End Class

Namespace My

    ''' <summary>
    ''' My.u is the same table as u.
    ''' </summary>
    Friend NotInheritable Class u

        Public Shared Function [me](ByVal n As Integer) As String
            Return Global.lorreVel.u.me(n)
        End Function

    End Class

End Namespace
