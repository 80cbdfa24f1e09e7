''' <summary>
''' Asks whether one employee leaves on the date chosen in DatumControl. Yes
''' returns DialogResult.Yes, No returns No. NameLabel names the employee for
''' the employee window; the overview's delete shows its own text in lblLoeschText instead and hides NameLabel.
''' </summary>
Public Class frmMitarbeiterLoeschEinzeln

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        DialogResult = DialogResult.No
        Me.Close()
    End Sub

End Class
