''' <summary>
''' Hinweis mit dem Kästchen "Diese Meldung nicht mehr anzeigen". ShowDialog gibt OK zurück, wenn das
''' Kästchen beim Schließen angekreuzt ist, sonst Cancel.
''' </summary>
Public Class HinweisMitNichtMehrAnzeigenKästchen

    Public Sub New(ByVal InfoText As String)
        InitializeComponent()
        Me.lblHinweis.Text = InfoText
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Me.chkNichtMehrAnzeigen.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

End Class
