' Progress window that sets its icon and standard font when it loads and paints its background
' through sbBckCol, with F1 opening help looked up by the form's name and Escape closing it.
Imports lorreVel

Public Class frmWordFortschritt

    Private Sub frmWordFortschritt_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                Hilfe.pdfNamedDest(Me.Name, "")
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, 0, Me.Width / 3)
    End Sub

    Private Sub frmWordFortschritt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.bdr
        With Me
            .Font = gFntStd
        End With
    End Sub
End Class
