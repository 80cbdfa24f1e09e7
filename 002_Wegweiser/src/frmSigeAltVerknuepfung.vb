''' <summary>
''' Abfrage bei einer Verknüpfung in der Alternativvorlage: übernehmen (ReportRowCount = 1) oder nur
''' anpassen (2); closing without a choice leaves 0. With the box ticked the answer is kept in
''' ReportColumnCount, so further links are not asked again.
''' </summary>
Public Class frmSigeAltVerknuepfung
    Inherits System.Windows.Forms.Form

    Friend QuestionLabel As New System.Windows.Forms.Label
    Friend HintLabel As New System.Windows.Forms.Label
    Friend NichtMehrFragenBox As New System.Windows.Forms.CheckBox
    Friend WithEvents UebernehmenButton As New System.Windows.Forms.Button
    Friend WithEvents AnpassenButton As New System.Windows.Forms.Button

    Public Sub New()
        Me.Text = "Verknüpfung"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New System.Drawing.Size(460, 120)
        QuestionLabel.SetBounds(12, 12, 436, 30)
        NichtMehrFragenBox.SetBounds(12, 50, 18, 18)
        HintLabel.SetBounds(32, 50, 416, 30)
        UebernehmenButton.SetBounds(252, 88, 95, 23)
        UebernehmenButton.Text = "&Übernehmen"
        AnpassenButton.SetBounds(353, 88, 95, 23)
        AnpassenButton.Text = "&Anpassen"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {QuestionLabel, NichtMehrFragenBox, HintLabel, UebernehmenButton, AnpassenButton})
    End Sub

    Private Sub Antworten(iAntwort As Integer)
        AppGlobals.TableNames.ReportRowCount = iAntwort
        If NichtMehrFragenBox.Checked Then AppGlobals.TableNames.ReportColumnCount = iAntwort
        Me.Close()
    End Sub

    Private Sub UebernehmenButton_Click(sender As Object, e As EventArgs) Handles UebernehmenButton.Click
        Antworten(1)
    End Sub

    Private Sub AnpassenButton_Click(sender As Object, e As EventArgs) Handles AnpassenButton.Click
        Antworten(2)
    End Sub

End Class
