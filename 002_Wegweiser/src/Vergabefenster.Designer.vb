<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Vergabefenster
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ItemLabel = New System.Windows.Forms.Label()
        Me.ParticipantList = New System.Windows.Forms.CheckedListBox()
        Me.StartPicker = New System.Windows.Forms.DateTimePicker()
        Me.EndPicker = New System.Windows.Forms.DateTimePicker()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelDialogButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.ItemLabel.Location = New System.Drawing.Point(12, 12)
        Me.ItemLabel.Name = "ItemLabel"
        Me.ItemLabel.Size = New System.Drawing.Size(400, 30)
        Me.ParticipantList.CheckOnClick = True
        Me.ParticipantList.Location = New System.Drawing.Point(12, 48)
        Me.ParticipantList.Name = "ParticipantList"
        Me.ParticipantList.Size = New System.Drawing.Size(400, 184)
        Me.StartPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.StartPicker.Location = New System.Drawing.Point(12, 240)
        Me.StartPicker.Name = "StartPicker"
        Me.StartPicker.Size = New System.Drawing.Size(120, 21)
        Me.EndPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.EndPicker.Location = New System.Drawing.Point(140, 240)
        Me.EndPicker.Name = "EndPicker"
        Me.EndPicker.Size = New System.Drawing.Size(120, 21)
        Me.OkButton.Location = New System.Drawing.Point(236, 272)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(85, 26)
        Me.OkButton.Text = "OK"
        Me.CancelDialogButton.Location = New System.Drawing.Point(327, 272)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(85, 26)
        Me.CancelDialogButton.Text = "Abbrechen"
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(424, 310)
        Me.Controls.Add(Me.ItemLabel)
        Me.Controls.Add(Me.ParticipantList)
        Me.Controls.Add(Me.StartPicker)
        Me.Controls.Add(Me.EndPicker)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ItemLabel As System.Windows.Forms.Label
    Friend WithEvents ParticipantList As System.Windows.Forms.CheckedListBox
    Friend WithEvents StartPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

End Class
