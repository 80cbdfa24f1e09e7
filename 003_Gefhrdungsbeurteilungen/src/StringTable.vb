''' <summary>
''' Stand-in for the program's table of hidden texts (StringTable.aya(n), StringTable.GetString(n),
''' GefGlobales.gfPhrase(n)). The texts are not decoded here: every number gives String.Empty.
''' </summary>
Friend NotInheritable Class StringTable

    Private Sub New()
    End Sub

    Friend Shared Function aya(ByVal n As Integer) As String
        Return String.Empty
    End Function

    Friend Shared Function GetString(ByVal n As Integer) As String
        Return String.Empty
    End Function

End Class

Partial Public Class GefGlobales

    ''' <summary>Hidden text number n; see StringTable.</summary>
    Public Shared Function gfPhrase(ByVal n As Integer) As String
        Return String.Empty
    End Function

End Class
