''' <summary>
''' Texts the dialogs take by number. d_str(vbTasDSs1) is the title of the data protection notice;
''' d_str(vbTasDSs5) and d_str(vbTasEE1) go before and after the web address a link label shows.
''' </summary>
Module TasStrings

    Public Const vbTasDSs1 As Integer = 1
    Public Const vbTasDSs5 As Integer = 5
    Public Const vbTasEE1 As Integer = 11

    Public Function d_str(ByVal n As Integer) As String
        Select Case n
            Case vbTasDSs1
                Return "Datenschutzhinweis"
            Case vbTasDSs5
                Return "https://"
            Case vbTasEE1
                Return "/"
        End Select
        Return ""
    End Function

End Module
