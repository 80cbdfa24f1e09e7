' Dialog form that closes on OK or Escape, opens help on F1, custom-paints its background, and
' clears the global mass-edit flag when its checkbox is ticked.
Imports lorreVel.modShared
Imports lorreVel.Hilfe

Public Class frmMassHinweis
    Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    Private Sub chkSave_CheckedChanged(sender As Object, e As EventArgs) Handles chkSave.CheckedChanged
        ' Only ticking changes the flag; unticking afterwards leaves it False rather than
        ' restoring it.
        If Me.chkSave.Checked Then GefGlobales.gMassBearbeiten = False
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Call sbBckCol(Me, e, 35, CShort(Me.Width / 3), 0)
    End Sub

    Private Sub frmAnmerkung_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                ' The form's Name is the help key, so renaming the form changes the help target.
                pdfNamedDest(Me.Name, "")
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub frmAnmerkung_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
