<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMitarbeiterLoeschEinzeln
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.lblLoeschText = New System.Windows.Forms.Label()
        Me.DatumControl = New lorreVel.jvDatum()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.NameLabel.Location = New System.Drawing.Point(12, 12)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(360, 40)
        Me.lblLoeschText.Location = New System.Drawing.Point(12, 12)
        Me.lblLoeschText.Name = "lblLoeschText"
        Me.lblLoeschText.Size = New System.Drawing.Size(360, 40)
        Me.lblLoeschText.Visible = False
        Me.DatumControl.Location = New System.Drawing.Point(12, 58)
        Me.DatumControl.Name = "DatumControl"
        Me.DatumControl.Size = New System.Drawing.Size(150, 25)
        Me.YesButton.Location = New System.Drawing.Point(196, 96)
        Me.YesButton.Name = "YesButton"
        Me.YesButton.Size = New System.Drawing.Size(85, 26)
        Me.YesButton.Text = "Ja"
        Me.NoButton.Location = New System.Drawing.Point(287, 96)
        Me.NoButton.Name = "NoButton"
        Me.NoButton.Size = New System.Drawing.Size(85, 26)
        Me.NoButton.Text = "Nein"
        Me.AcceptButton = Me.YesButton
        Me.CancelButton = Me.NoButton
        Me.ClientSize = New System.Drawing.Size(384, 134)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.lblLoeschText)
        Me.Controls.Add(Me.DatumControl)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.NoButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMitarbeiterLoeschEinzeln"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents lblLoeschText As System.Windows.Forms.Label
    Friend WithEvents DatumControl As lorreVel.jvDatum
    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents NoButton As System.Windows.Forms.Button

End Class
