Namespace Global

    ''' <summary>
    ''' Stand-in for the program's hidden string table (also called as StringResources and Res):
    ''' the texts are not available here, so every lookup returns an empty string.
    ''' </summary>
    Public Module ResourceStrings

        Public Function LookupString(ByVal id As Integer) As String
            Return String.Empty
        End Function

    End Module

End Namespace
