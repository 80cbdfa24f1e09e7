''' <summary>
''' 1000-Mann-Quote of the accident statistics: reportable accidents per 1000 full-time workers,
''' worked out from the two numbers entered.
''' </summary>
Public Class frmTMQ

    ''' <summary>
    ''' Accidents per 1000 workers, e.g. 3 accidents and 250 workers give 12. Nothing when the
    ''' numbers don't allow it (no workers, negative values).
    ''' </summary>
    Friend Shared Function Quote(ByVal unfaelle As Decimal, ByVal vollarbeiter As Decimal) As Decimal?
        If vollarbeiter <= 0 OrElse unfaelle < 0 Then Return Nothing
        Return Math.Round(unfaelle * 1000D / vollarbeiter, 2)
    End Function

    Private Sub Eingabe_ValueChanged(sender As Object, e As EventArgs) Handles AccidentsInput.ValueChanged, WorkersInput.ValueChanged
        Dim q As Decimal? = Quote(AccidentsInput.Value, WorkersInput.Value)
        ResultLabel.Text = If(q.HasValue, q.Value.ToString("0.00"), "-")
    End Sub

    Private Sub frmTMQ_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Eingabe_ValueChanged(Nothing, EventArgs.Empty)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
