' A yes/no confirmation dialog that reports its answer through DialogResult. Yes and a checked
' save box return OK, and No returns Cancel. Checking the box also clears the shared export flag
' in AppGlobals before closing.
Imports lorreVel

Public Class frmSigeDirKoordLoesch
  Private components As System.ComponentModel.IContainer

  Public Sub New()
    InitializeComponent()
    ' With no AcceptButton, pressing Enter does not answer the dialog.
    AcceptButton = Nothing
  End Sub

  Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
    DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private Sub SaveCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles SaveCheckBox.CheckedChanged
    ' Only checking the box has an effect, and the form then closes at once. Unchecking does
    ' nothing.
    If SaveCheckBox.Checked Then
      AppGlobals.TableNames.IsExportEnabled = False
      DialogResult = Windows.Forms.DialogResult.OK
      Close()
    End If
  End Sub

  Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
    DialogResult = Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub frmSigeDirKoordLoesch_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    If e.KeyCode = Keys.F1 Then
      lorreVel.Hilfe.pdfNamedDest(Name, "")
    ElseIf e.KeyCode = Keys.Escape Then
      ' Escape closes without setting DialogResult, so a modal ShowDialog call reports Cancel.
      Close()
    End If
  End Sub

  Protected Overrides Sub OnPaint(e As PaintEventArgs)
    Call lorreVel.modShared.sbBckCol(
      Me, e,
      CInt(2 * Gefährdungsbeurteilungen.GefGlobales.gScale),
      CShort(Me.Width / 3), 0, 0)
  End Sub

  Private Sub frmSigeDirKoordLoesch_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.Icon = My.Resources.vzk
  End Sub
End Class
