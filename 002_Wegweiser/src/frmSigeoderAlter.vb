' Shows a choice dialog that stores the user's pick as an integer code in a public field and then
' closes, so the caller reads the code afterwards. Loading sets the code to 2, the classic,
' alternative and abort buttons set 0, 1 and 3, and every close saves the window position to
' settings.
Imports lorreVel
Public Class frmSigeoderAlter

    ''' <summary>
    ''' The result code stays 2 if the window is closed without a button, for example from the title
    ''' bar.
    ''' </summary>
    Public iClassicoderALter As Integer
    Private iBckColStart As Short = 1
    ''' <summary>
    ''' This is computed once, when the instance is created, so later resizing does not change the
    ''' value passed to sbBckCol.
    ''' </summary>
    Private iBckColEnd As Short = Me.Width / 3

    Private Sub frmSigeoderAlter_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The form centres on its parent only when pfcCenterFrm returns False.
        If Not ModGlobal.pfcCenterFrm(Me, "") Then
            Me.CenterToParent()
        End If
        If DatabaseUpdater.DebugMode Then
            DatabaseUpdater.IncrementEntryCount(Me.Name)
        End If
        Me.Icon = My.Resources.QuestionMark
        Me.iClassicoderALter = 2
    End Sub

    Private Sub btnClassic_Click(sender As Object, e As EventArgs) Handles ClassicButton.Click

        iClassicoderALter = 0
        Me.Close()
    End Sub

    Private Sub btnAlternative_Click(sender As Object, e As EventArgs) Handles AlternativeButton.Click
        iClassicoderALter = 1
        Me.Close()
    End Sub
    Private Sub frmSigeoderAlter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmSigeoderAlter = Me.Location
        My.Settings.Save()
    End Sub

    Private Sub btnAbbrechen_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        iClassicoderALter = 3
        Me.Close()
    End Sub

    Private Sub Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, e, iBckColStart, iBckColEnd, 0, 0)
    End Sub


    Private Sub frmSigeoderAlter_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub

    Private Sub btnClassic_Click_1(sender As Object, e As EventArgs)
        iClassicoderALter = 2
        Me.Close()

    End Sub
End Class
