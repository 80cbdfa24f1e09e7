Public Class GuiOptionPanel
    ''' <summary>
    ''' While True, both CheckedChanged handlers do nothing, so setting the radio buttons from saved
    ''' state does not also change the message box.
    ''' </summary>
    Public bLoad As Boolean = False
#Region " LIFE CYCLE - INITIALISIERUNG "
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub
#End Region


    Private Sub rbtOn_CheckedChanged(sender As Object, e As EventArgs) Handles OnRadioButton.CheckedChanged
        'Ein ist NUR wählbar, wenn Aus NICHT aktiviert ist
        'BEI EIN IMMER Kontrollkästchen verdecken
        If bLoad = False Then
            If OnRadioButton.Checked Then

                ' Choosing On always clears and locks the suppress box. Choosing Off checks and
                ' unlocks it.
                MsgOffCheckBox.Checked = False
                MsgOffCheckBox.Enabled = False
            End If
        End If
    End Sub

    Private Sub rbtOff_CheckedChanged(sender As Object, e As EventArgs) Handles OffRadioButton.CheckedChanged

        'Aus IMMER wählbar. BEI CHECKED Kontrollkästchen einblenden
        If bLoad = False Then
            If OffRadioButton.Checked Then
                MsgOffCheckBox.Checked = True
                MsgOffCheckBox.Enabled = True
            End If
        End If
    End Sub
End Class
