' Stand-in for the program's table of hidden strings (ResourceText.jl(n)). The strings are not decoded
' here: every number gives String.Empty.
Module ResourceText

    Public Function jl(ByVal n As Integer) As String
        Return String.Empty
    End Function

End Module
