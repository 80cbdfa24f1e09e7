''' <summary>
''' Asks where the printed check-up cards go: the folder in txtVerz. OK only with a folder that exists;
''' the caller then prints each selected card into it.
''' </summary>
Public Class frmDruckAuswahl

    ''' <summary>What keeps the folder from being used; empty when it can be.</summary>
    Friend Shared Function VerzeichnisPruefen(ByVal verzeichnis As String) As String
        If verzeichnis.Trim = "" Then Return "Bitte ein Verzeichnis angeben."
        If Not IO.Directory.Exists(verzeichnis.Trim) Then Return "Das Verzeichnis '" & verzeichnis.Trim & "' gibt es nicht."
        Return ""
    End Function

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        If txtVerz.Text <> "" AndAlso IO.Directory.Exists(txtVerz.Text) Then FolderDialog.SelectedPath = txtVerz.Text
        If FolderDialog.ShowDialog(Me) = DialogResult.OK Then txtVerz.Text = FolderDialog.SelectedPath
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Dim fehler As String = VerzeichnisPruefen(txtVerz.Text)
        If fehler <> "" Then
            MsgBox(fehler, MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
