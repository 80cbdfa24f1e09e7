' Shows the F1 help hint dialog, lets the user turn it off for good through a saved setting,
' paints a custom background and stores the window position whenever the dialog closes.
Imports lorreVel.modShared

Public Class frmF1Hinweis

  Private giTrans1 As Short = 35
  ''' <summary>
  ''' Worked out once when the instance is created, so later resizing does not change it.
  ''' </summary>
  Private giTrans2 As Short = CType(Me.Width / 3, Short)
  Private giMode As Byte = 0

  Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
    ' An unchecked box leaves any earlier True setting in place.
    If DontShowAgainCheckBox.Checked Then
      My.Settings.gDontShowF1Hint = True
      My.Settings.Save()
    End If
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub frmF1Hinweis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Me.Text = My.Application.Info.Title

    ' Falls back to screen centering when the shared helper reports failure.
    If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToScreen()
    Me.Font = gFntStd

    HelpLabel.Font = gFntStdBld
  End Sub

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    '--- Background of Dialog
    sbBckCol(Me, e, giTrans1, giTrans2, giMode, 0)
  End Sub

  Private Sub frmF1Hinweis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    My.Settings.frmF1Hinweis = Me.Location
    My.Settings.Save()
  End Sub

End Class
