''' <summary>
''' The four view buttons of the accident record: the statistic table, its graphic, the
''' 1000-Mann-Quote and the accident form in Word.
''' </summary>
Partial Public Class frmUnfallstatistik

    ''' <summary>
    ''' Shows view index (0 statistic, 1 graphic, 2 1000-Mann-Quote, 3 the accident form); each
    ''' view saves pending changes first.
    ''' </summary>
    Private Sub SelectView(ByVal index As Integer)
        Select Case index
            Case 0
                SaveAndShowStatistik(Me, EventArgs.Empty)
            Case 1
                SaveAndShowGrafik(Me, EventArgs.Empty)
            Case 2
                SaveAndShowTmq(Me, EventArgs.Empty)
            Case 3
                If ButtonPanel.HasChanged Then
                    If TrySaveRecord() = False Then Exit Sub
                    ButtonPanel.HasChanged = False
                End If
                Dim formular As New clsFormularausgabe
                formular.Formularoeffnen(index + 1)
        End Select
    End Sub

End Class
