''' <summary>
''' Asks whether one employee leaves on the date chosen in DatumControl (also reached as zai). Yes
''' returns DialogResult.Yes, No returns No. NameLabel (also reached as zaj) names the employee for
''' the employee window; the overview's delete shows its own text in zag instead and hides zaj.
''' </summary>
Public Class frmMitarbeiterLoeschEinzeln

    Friend ReadOnly Property zaj As Label
        Get
            Return NameLabel
        End Get
    End Property

    Friend ReadOnly Property zai As lorreVel.jvDatum
        Get
            Return DatumControl
        End Get
    End Property

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        DialogResult = DialogResult.No
        Me.Close()
    End Sub

End Class
