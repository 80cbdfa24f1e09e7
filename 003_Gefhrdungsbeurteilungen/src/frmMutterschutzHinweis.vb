' Notice dialog where OK returns DialogResult.OK, Escape closes without setting OK, F1 opens help
' looked up by the form's name, and ticking the checkbox clears the shared flag
' gMutterschutzHinweiszeigen.
Imports lorreVel

Public Class frmMutterschutzHinweis

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmMutterschutzHinweis_Load(sender As Object, e As EventArgs) Handles Me.Load
        With Me
            .Font = gFntStd
            ' KeyPreview lets the form's KeyUp handler catch F1 and Escape even while a child
            ' control has focus.
            .KeyPreview = True
        End With
        TitleLabel.Font = gFntTtl
        DontShowCheckBox.Font = gFntStdSmall
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, 0 * gScale, Me.Width / 3)
    End Sub

    Private Sub frmMutterschutzHinweis_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                Hilfe.pdfNamedDest(Me.Name, "")
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub DontShowCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DontShowCheckBox.CheckedChanged
        ' This only clears the flag, so unticking the box again does not set it back to True.
        If DontShowCheckBox.Checked Then gMutterschutzHinweiszeigen = False
    End Sub
End Class
