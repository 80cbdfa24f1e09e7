''' <summary>
''' Formular zum Auswählen eines vorhandenen oder Musterdokumentes
''' </summary>
Public Class frmAMSAuswahl

    ''' <summary>
    ''' True while the existing-documents handler clears the sample list, so the sample handler
    ''' skips clearing this list in return.
    ''' </summary>
    Private bVorhandech As Boolean
    ''' <summary>
    ''' The mirror flag, set while the sample handler clears the existing-documents list.
    ''' </summary>
    Private bMusterch As Boolean

    Private Sub frmAMSAuswahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bVorhandech = False
        bMusterch = False

        ' Top offset scaled by the UI factor, e.g. a scale of 1.5 gives 75.
        offTop = CShort(50 * DatabaseUpdater.UiScale)
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK is refused only when neither list has a selection.
        If LiVorhanden.SelectedIndex = -1 And LiMuster.SelectedIndex = -1 Then
            MsgBox("Bitte wählen Sie ein vorhandenes Dokument oder ein Musterdokument aus", _
                   MsgBoxStyle.Information, "Hinweis")
            Exit Sub
        End If

        DialogResult = Windows.Forms.DialogResult.OK

        Close()
    End Sub

    ''' <summary>
    '''     Ablehnen der Auswahl und schließen des Formulars
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel

        Close()
    End Sub

    ''' <summary>
    ''' Ereignis beim Auswählen eines Dokumentes
    ''' </summary>
    Private Sub LiVorhanden_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LiVorhanden.SelectedIndexChanged
        If bMusterch = False Then
            bVorhandech = True

            ' Clearing may raise the sample list's SelectedIndexChanged; the flag set above makes
            ' that handler skip, so this list's new selection survives.
            LiMuster.SelectedItems.Clear()

            bVorhandech = False
        End If
    End Sub

    ''' <summary>
    ''' Ereignis beim Auswählen einen Mustendokumentes
    ''' </summary>
    Private Sub LiMuster_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LiMuster.SelectedIndexChanged
        If bVorhandech = False Then
            bMusterch = True

            ' The same guard in reverse keeps the other handler from clearing this selection.
            LiVorhanden.SelectedItems.Clear()

            bMusterch = False
        End If
    End Sub

End Class
