Imports Word = Microsoft.Office.Interop.Word
Partial Public Class WordDokument
    ''' <summary>
    ''' Startet Word unsichtbar und legt ein neues Dokument nach der Vorlage an. Gelingt das nicht, wird
    ''' gemeldet und Dokument bleibt Nothing.
    ''' </summary>
    Public Sub New(ByVal Vorlage As String)
        Try
            _Word = New Word.Application
            _Word.Visible = False
            _WordDokument = _Word.Documents.Add(Vorlage)
        Catch ex As Exception
            _WordDokument = Nothing
            Basisklassen.Globales.Fehlermeldung(ex, MsWordInitNotOk, "WordDokument")
        End Try
    End Sub
    ''' <summary>
    ''' Zeigt Word mit dem Dokument dem Benutzer.
    ''' </summary>
    Public Function Anzeigen() As Boolean
        Try
            _Word.Visible = True
            Return True
        Catch ex As Exception
            Basisklassen.Globales.Fehlermeldung(ex, "", "")
            Return False
        End Try
    End Function
End Class
