' Notice text for the delete dialog shown at start.
Partial Public Class frmSigeAlternativeStart

    ''' <summary>
    ''' Hinweistext des Lösch-Dialogs für die Planart sArt ("ALT" = Alternative). The project keeps
    ''' this text only as the dialog's own notice, so that text is returned for every kind.
    ''' </summary>
    Private Function Fibu(sArt As String) As String
        Using fHinweis As New frmSigeClsMassLoesch
            Return fHinweis.NoticeLabel.Text
        End Using
    End Function

End Class
