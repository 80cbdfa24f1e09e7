''' <summary>
''' The SiGePlan classic dialogs: each opens
''' as the plan tree opens it and shows its controls; then the rule it rests on.
''' </summary>
Public Class SiGePlanClassicDialogsTests

    ''' <summary>
    ''' TreeForm asks with this notice before it copies the trade times into the activities, and
    ''' goes on only when the answer is not Cancel; "nicht wieder anzeigen" switches the notice off.
    ''' </summary>
    <Theory>
    <InlineData(False, DialogResult.OK, True)>
    <InlineData(True, DialogResult.OK, False)>
    <InlineData(True, DialogResult.Cancel, False)>
    Public Sub ZeitUebernahmeHinweis_answers_and_switches_itself_off(tick As Boolean, answer As DialogResult, stillOn As Boolean)
        Dim before As Boolean = Gefährdungsbeurteilungen.GefGlobales.gZeiten
        Try
            Gefährdungsbeurteilungen.GefGlobales.gZeiten = True
            Dim shown As Boolean
            Using answering As New DialogAnswer(
                    Sub(frm)
                        Dim dlg = DirectCast(frm, Wegweiser.frmSgpCl2ZeitUebernahmeHinweis)
                        shown = dlg.MessageLabel.Visible And dlg.DontShowAgainCheckBox.Visible
                        dlg.DontShowAgainCheckBox.Checked = tick
                        If answer = DialogResult.OK Then dlg.OkButton.PerformClick() Else dlg.CancelButton.PerformClick()
                    End Sub),
                  dlgZeit As New Wegweiser.frmSgpCl2ZeitUebernahmeHinweis With {.ShowInTaskbar = False}
                Assert.Equal(answer, dlgZeit.ShowDialog())
            End Using
            Assert.True(shown)
            Assert.Equal(stillOn, Gefährdungsbeurteilungen.GefGlobales.gZeiten)
        Finally
            Gefährdungsbeurteilungen.GefGlobales.gZeiten = before
        End Try
    End Sub

End Class
