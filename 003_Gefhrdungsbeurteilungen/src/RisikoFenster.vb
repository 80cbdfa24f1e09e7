''' <summary>
''' Abfrage des Risikos einer Gefährdung: gering, mittel, hoch oder keine Angabe. Nach OK steht die Wahl in
''' Risiko.
''' </summary>
Public Class RisikoFenster

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>Das gewählte Risiko; KeineAngabe, solange nichts anderes gewählt ist.</summary>
    Public ReadOnly Property Risiko As Risiko
        Get
            If rbGering.Checked Then Return Gefährdungsbeurteilungen.Risiko.Gering
            If rbMittel.Checked Then Return Gefährdungsbeurteilungen.Risiko.Mittel
            If rbHoch.Checked Then Return Gefährdungsbeurteilungen.Risiko.Hoch
            Return Gefährdungsbeurteilungen.Risiko.KeineAngabe
        End Get
    End Property

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnAbbrechen_Click(sender As Object, e As EventArgs) Handles btnAbbrechen.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
