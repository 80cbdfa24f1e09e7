' Extends DBTextbox to store a color as the text of its ARGB integer. Confirming the color dialog
' writes ToArgb into the TextBox, for example -65536 for opaque red, then raises
' FarbeWurdeAusgewählt with Nothing as the key arguments. Each text change repaints the preview
' label. ColorDialogÖffnen runs the same path by code.
Partial Public Class DBColor
  Inherits Basisklassen.DBTextbox

  Public Event FarbeWurdeAusgewählt(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

  Private Sub btnDateiDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColorDialog.Click
    Try
      If ColorEingabe.ShowDialog = System.Windows.Forms.DialogResult.OK Then
        TextBox.Text = ColorEingabe.Color.ToArgb

        Dim ex As System.Windows.Forms.KeyPressEventArgs = Nothing

        RaiseEvent FarbeWurdeAusgewählt(sender, ex)
      End If
    Catch ex As Exception
      Fehlermeldung(ex, "DBColor", "btnDateiDialog_Click")
    End Try
  End Sub

  Public Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged
    Try
      lblFarbAnzeige.BackColor = Color.FromArgb(TextBox.Text)
    Catch ex As Exception
    End Try
  End Sub

  Public Sub ColorDialogÖffnen()
    btnColorDialog.PerformClick()
  End Sub

End Class
