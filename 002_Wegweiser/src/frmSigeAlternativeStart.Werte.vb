''' <summary>
''' Name the start window of the alternative plan uses and no file defines.
''' </summary>
Partial Public Class frmSigeAlternativeStart

    ' The alternative plans stand in dbSigeplan under their SigeplanNr like the other SiGe plans, so their
    ' documents are filed under the same table name as frmSgpClsStart's.
    Private Const MVerweis_DokuSigeAlter As String = "Sigeplan"

End Class

' Notice text for the delete dialog shown at start.
Partial Public Class frmSigeAlternativeStart

    ''' <summary>
    ''' Hinweistext des Lösch-Dialogs für die Planart sArt: for "ALT" (Alternative) that deleting in
    ''' the schedule can take the linked SiGe-Plan entries with it (frmSigeSeldarioAlternative asks
    ''' about them); any other kind gets the dialog's own notice (the classic plan's).
    ''' </summary>
    Private Function Fibu(sArt As String) As String
        Select Case sArt
            Case "ALT"
                Return "Beim Löschen von Datensätzen im alternativen Bauplan können auch die mit ihnen verknüpften Einträge des Sigeplans gelöscht werden."
            Case Else
                Using fHinweis As New frmSigeClsMassLoesch
                    Return fHinweis.NoticeLabel.Text
                End Using
        End Select
    End Function

End Class
