''' <summary>
''' Dialog that on load wires a three-button control: its SchliessenClick event closes the form with
''' DialogResult.OK and its AlteWerteSetzen event closes it with Cancel, while Enter and Escape are
''' routed to that control's close and cancel buttons.
''' </summary>
Public Class frmPWWieder

    Private Sub btnOk_Click(sender As Object, e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub frmPWWieder_Load(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles Me.Load
        AddHandler Me.ctlDreiButtons.SchliessenClick, AddressOf Schliessen
        AddHandler Me.ctlDreiButtons.AlteWerteSetzen, AddressOf Raus
        Me.AcceptButton = Me.ctlDreiButtons.btnClose
        Me.CancelButton = Me.ctlDreiButtons.btnCancel
    End Sub

    Private Sub Raus()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub Schliessen()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
