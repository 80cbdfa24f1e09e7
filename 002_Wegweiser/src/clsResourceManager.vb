''' <summary>
''' Stand-in for the program's hidden string table looked up by key (clsResourceManager.getMsg):
''' the texts are not available here, so every lookup returns an empty string.
''' </summary>
Public NotInheritable Class clsResourceManager

    Public Shared Function getMsg(ByVal key As String) As String
        Return String.Empty
    End Function

End Class
