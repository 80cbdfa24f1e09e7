''' <summary>
''' Asks what a drag of several selected records onto the tree does. lblWarning .. lblWarning3 tell
''' what will happen, btnAdd carries the action (copy or move). intErg: 1 = all selected records,
''' 3 = only the record dragged (RadioButton4), 2 = nothing (Abbrechen or the window closed).
''' </summary>
Public Class frmMultiselectAbfrage

    Public intErg As Integer = 2            'Antwort: 1 = alle, 2 = nichts, 3 = nur der gezogene Eintrag

    ''' <summary>The answer for the choice made: all records, or only the one dragged.</summary>
    Friend Shared Function Antwort(ByVal nurEiner As Boolean) As Integer
        Return If(nurEiner, 3, 1)
    End Function

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        intErg = Antwort(RadioButton4.Checked)
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        intErg = 2
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
