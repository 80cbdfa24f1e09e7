<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDruckende
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(12, 12)
        Me.StatusLabel.Size = New System.Drawing.Size(300, 40)
        Me.StatusLabel.Text = "Drucken ..."
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.TabIndex = 0
        '
        'StopButton
        '
        Me.StopButton.Location = New System.Drawing.Point(202, 58)
        Me.StopButton.Size = New System.Drawing.Size(110, 26)
        Me.StopButton.Text = "&Abbrechen"
        Me.StopButton.UseVisualStyleBackColor = True
        Me.StopButton.Name = "StopButton"
        Me.StopButton.TabIndex = 1
        '
        'frmDruckende
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 96)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.StopButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.Name = "frmDruckende"
        Me.Text = "Drucken"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents StopButton As System.Windows.Forms.Button

End Class
