' Shows a small form whose size and position come from public fields, and loops its progress bar
' on a timer. The timer runs from load until the form closes.
Imports lorreVel.Formate


Public Class frmProgbar1

    ''' <summary>
    ''' Callers must set these fields before the form is shown, because Load reads them only once to
    ''' size and place the form.
    ''' </summary>
    Public _widht As Integer = 250
    Public _height As Integer = 15
    Public _pos As Point

    Private Sub frmProgbar1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = _widht
        Me.Height = _height
        Me.Location = _pos
        RefreshTimer2.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles RefreshTimer2.Tick
        Dim _intervall As Integer = 20
        Me.MainProgressBar2.Maximum = 1000
        ' Steps of 20 run 0, 20, … 980, and at 980 the value resets to 0, so the bar cycles
        ' without reaching 1000.
        If Me.MainProgressBar2.Value = Me.MainProgressBar2.Maximum - _intervall Then Me.MainProgressBar2.Value = 0 Else Me.MainProgressBar2.Value += _intervall

        Try
            If Me.MainProgressBar2 IsNot Nothing Then
                Me.MainProgressBar2.Refresh()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmProgbar1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RefreshTimer2.Stop()
    End Sub
End Class
