' Shows a header caption in the shared header colour and title font, and shortens long text with a
' trailing "..".
Imports lorreVel

Public Class TitleLabelControl


    Private Sub jvLblTtl_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        TitleLabel.ForeColor = AppGlobals.HeaderColor
        TitleLabel.Font = modShared.gFntTtl
    End Sub

    Private Sub lblTtl_Click(sender As Object, e As System.EventArgs) Handles TitleLabel.Click

    End Sub

    ''' <summary>
    ''' Soft hyphens are stripped before measuring. Text longer than len keeps len-2 characters plus
    ''' "..", so with len 40 a 45-character text shows 38 characters plus "..". len must be at least
    ''' 2.
    ''' </summary>
    Public Sub setText(text As String, Optional len As Integer = 40)
        text = text.Replace(Chr(&HAD), String.Empty)
        If text.Length > len Then
            TitleLabel.Text = text.Substring(0, len - 2) & ".."
            Exit Sub
        End If
        TitleLabel.Text = text
    End Sub

End Class
