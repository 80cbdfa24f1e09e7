' Shows a dialog with a thumbnail image and a gradient background, and closes with one of two
' dialog results depending on which button is pressed. F1, a click on the picture and the info
' link each call pdfNamedDest with the form's Name, while the privacy link opens a separate modal
' notice form.
Imports lorreVel.Hilfe
Imports lorreVel.modShared

Public Class frmMblQrCode
    ''' <summary>
    ''' The width is scaled by the UI factor, so at scale 1.5 it becomes CInt(60) = 60.
    ''' </summary>
    Dim gradientWidth As Integer = CInt(40 * DatabaseUpdater.UiScale)


    Private Sub frmMblQrCode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opens of this form are counted only in debug mode.
        If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

        ThumbnailPanel.BackgroundImage = My.Resources.imgMetaUsb.GetThumbnailImage(115, 60, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        Me.CenterToParent()

        Me.Icon = My.Resources.imgIco
    End Sub

    Private Sub frmMblQrCode_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient is redrawn on every paint over the first third of the width, so a Width of
        ' 600 gives 200.
        sbBckCol(Me, e, gradientWidth, CInt(Me.Width / 3), 0, 0)
    End Sub


    Private Sub frmMblQrCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub QrPicture_Click(sender As Object, e As EventArgs) Handles QrPicture.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub InfoLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles InfoLink.LinkClicked
        pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub ConfirmButton_Click(sender As Object, e As EventArgs) Handles ConfirmButton.Click
        ' ConfirmButton reports Cancel and DismissButton reports OK, and callers branch on this
        ' value.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub PrivacyLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles PrivacyLink.LinkClicked
        ' Using disposes the notice form once its modal dialog closes.
        Using frmHinweis As New Wegweiser.frmWwDsHinweis()
            frmHinweis.ShowDialog()
        End Using
    End Sub

    Private Sub DismissButton_Click(sender As Object, e As EventArgs) Handles DismissButton.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
