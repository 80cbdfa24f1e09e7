Partial Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    ' Buttons whose handlers the code has but the designer does not create: InitializeCodeControls
    ' creates them and sets them in a row above the tabs.
    Friend WithEvents AddAssignmentButton As System.Windows.Forms.Button
    Friend WithEvents RemoveAssignmentButton As System.Windows.Forms.Button
    Friend WithEvents AssignButton As System.Windows.Forms.Button
    Friend WithEvents EditAssignmentButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents AcknowledgeButton As System.Windows.Forms.Button

    Private Sub InitializeCodeControls()
        Me.AddAssignmentButton = New System.Windows.Forms.Button()
        Me.RemoveAssignmentButton = New System.Windows.Forms.Button()
        Me.AssignButton = New System.Windows.Forms.Button()
        Me.EditAssignmentButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.AcknowledgeButton = New System.Windows.Forms.Button()
        Dim x As Integer = 140
        For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {AddAssignmentButton, RemoveAssignmentButton, AssignButton, EditAssignmentButton, ExportButton, AcknowledgeButton}
            b.Location = New System.Drawing.Point(x, 44)
            b.Size = New System.Drawing.Size(72, 24)
            b.UseVisualStyleBackColor = True
            Me.Controls.Add(b)
            x += 75
        Next
        Me.AddAssignmentButton.Name = "AddAssignmentButton"
        Me.RemoveAssignmentButton.Name = "RemoveAssignmentButton"
        Me.AssignButton.Name = "AssignButton"
        Me.EditAssignmentButton.Name = "EditAssignmentButton"
        Me.ExportButton.Name = "ExportButton"
        Me.AcknowledgeButton.Name = "AcknowledgeButton"
    End Sub

End Class
