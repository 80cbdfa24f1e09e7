<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMAFunktionzuOE
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.AssignmentList = New System.Windows.Forms.CheckedListBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.UnitLabel.Location = New System.Drawing.Point(12, 12)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Size = New System.Drawing.Size(360, 20)
        Me.InfoLabel.Location = New System.Drawing.Point(12, 34)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(360, 20)
        Me.AssignmentList.CheckOnClick = True
        Me.AssignmentList.Location = New System.Drawing.Point(12, 58)
        Me.AssignmentList.Name = "AssignmentList"
        Me.AssignmentList.Size = New System.Drawing.Size(360, 212)
        Me.OkButton.Location = New System.Drawing.Point(196, 280)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 26)
        Me.OkButton.Text = "OK"
        Me.CancelDialogButton.Location = New System.Drawing.Point(287, 280)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(85, 26)
        Me.CancelDialogButton.Text = "Abbrechen"
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(384, 318)
        Me.Controls.Add(Me.UnitLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.AssignmentList)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMAFunktionzuOE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents AssignmentList As System.Windows.Forms.CheckedListBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

End Class
