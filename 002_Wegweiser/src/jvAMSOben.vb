''' <summary>
''' Wires the title label click and load events to handlers that do nothing.
''' </summary>
Public Class jvAMSOben

    Private Sub TitleLabel_Click(sender As Object, e As EventArgs) Handles TitleLabel.Click
    End Sub

    Private Sub jvAMSOben_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

End Class
