''' <summary>
''' Sprint 2: names BeginProcessForm reads and nobody defines. The texts stand for hidden strings
''' (no text is at hand): they stay String.Empty where the code can take an empty value.
''' </summary>
Partial Public Class BeginProcessForm

    ''' <summary>Hidden text: caption for errors and the prefix of ullNr's count.</summary>
    Private ReadOnly Hinweis31 As String = String.Empty
    ''' <summary>Hidden text: the tables the documents of a new, an existing and a project record are filed under.</summary>
    Private ReadOnly DokuLok As String = String.Empty
    Private ReadOnly Doku As String = String.Empty
    Private ReadOnly Dokupro As String = String.Empty
    ''' <summary>Hidden text: the help/film key suffix of the overview.</summary>
    Private ReadOnly FilmBegProUebersicht As String = String.Empty

    ''' <summary>
    ''' The licence filter appended to the assignment queries: a licensed installation gets none,
    ''' an unlicensed one a condition no row meets, so it sees no licensed content.
    ''' </summary>
    Private Function GetLicenseFilter() As String
        If AppGlobals.IsLicensed Then Return String.Empty
        Return " AND 1 = 0"
    End Function

End Class
