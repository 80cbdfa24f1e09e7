''' <summary>
''' Holds the regular-expression MatchCollection passed to its constructor in a private field.
''' </summary>
Friend Class MatchCollectionHolder
    Private _matches As System.Text.RegularExpressions.MatchCollection
    Public Sub New(matches As System.Text.RegularExpressions.MatchCollection)
        _matches = matches
    End Sub
End Class
