''' <summary>
''' Form that on load records the visit through ModGlobal.psbAppTracker when ModGlobal.gTrack is
''' set, and falls back to CenterToParent if ModGlobal.pfcCenterFrm returns False. F1 opens the help
''' PDF at a destination named after the form, the picF1 image calls ShowF1Info, and closing saves
''' the window position to My.Settings.
''' </summary>
Public Class frmQualiWiedervorlage

    Private Sub frmQualiWiedervorlage_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub frmQualiWiedervorlage_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If ModGlobal.gTrack = True Then ModGlobal.psbAppTracker(Me.Name)
        If Not ModGlobal.pfcCenterFrm(Me, "") Then
            Me.CenterToParent()
        End If
    End Sub

    Private Sub frmQualiWiedervorlage_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmQualiWiedervorlage = Me.Location
        My.Settings.Save()
        Application.DoEvents()
    End Sub

    Private Sub picF1_Click(sender As Object, e As System.EventArgs) Handles picF1.Click
        ShowF1Info(Me.Name)
    End Sub
End Class
