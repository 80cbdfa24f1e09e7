' Shows a notice dialog with a custom-painted background and a caption taken from d_str. Its OK
' button closes the dialog with an OK result. Its two link labels each open a URL built from that
' label's text.
Imports System.Windows.Forms

Namespace braveRioZen
Public Class frmWwDsHinweis

    Private mintL As Int16 = 0
    Private mintR As Int16 = CInt(Me.Width / 3)
    Private mintX As Byte = 0

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        TrialTracker.PaintGradientBackground(Me, e, mintL, mintR)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ' Setting DialogResult before Close lets a caller of ShowDialog read OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmWwDsHinweis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = d_str(vbTasDSs1)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles SecondWebLink.LinkClicked
        Try
            ' The URL is the first d_str string, then the label's text, then the second d_str
            ' string; if starting it fails, a message box shows the error instead.
            Dim strUrl As String = d_str(vbTasDSs5) & SecondWebLink.Text.ToString & d_str(vbTasEE1)
            System.Diagnostics.Process.Start(strUrl)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FirstWebLink.LinkClicked
        Try
            Dim strUrl As String = d_str(vbTasDSs5) & FirstWebLink.Text.ToString & d_str(vbTasEE1)
            System.Diagnostics.Process.Start(strUrl)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
End Namespace
