<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FEchazoBG
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Exp_MC = New System.Windows.Forms.Label()
        Me.Exp_OC = New System.Windows.Forms.Label()
        Me.Exp_RC = New System.Windows.Forms.Label()
        Me.Exp_Po = New System.Windows.Forms.Label()
        Me.Exp_BA = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Exp_MC
        '
        Me.Exp_MC.AutoSize = True
        Me.Exp_MC.Location = New System.Drawing.Point(12, 12)
        Me.Exp_MC.Name = "Exp_MC"
        Me.Exp_MC.TabIndex = 0
        Me.Exp_MC.Text = "Exp_MC"
        '
        'Exp_OC
        '
        Me.Exp_OC.AutoSize = True
        Me.Exp_OC.Location = New System.Drawing.Point(12, 36)
        Me.Exp_OC.Name = "Exp_OC"
        Me.Exp_OC.TabIndex = 1
        Me.Exp_OC.Text = "Exp_OC"
        '
        'Exp_RC
        '
        Me.Exp_RC.AutoSize = True
        Me.Exp_RC.Location = New System.Drawing.Point(12, 60)
        Me.Exp_RC.Name = "Exp_RC"
        Me.Exp_RC.TabIndex = 2
        Me.Exp_RC.Text = "Exp_RC"
        '
        'Exp_Po
        '
        Me.Exp_Po.AutoSize = True
        Me.Exp_Po.Location = New System.Drawing.Point(12, 84)
        Me.Exp_Po.Name = "Exp_Po"
        Me.Exp_Po.TabIndex = 3
        Me.Exp_Po.Text = "Exp_Po"
        '
        'Exp_BA
        '
        Me.Exp_BA.AutoSize = True
        Me.Exp_BA.Location = New System.Drawing.Point(12, 108)
        Me.Exp_BA.Name = "Exp_BA"
        Me.Exp_BA.TabIndex = 4
        Me.Exp_BA.Text = "Exp_BA"
        '
        'FEchazoBG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 141)
        Me.Controls.Add(Me.Exp_MC)
        Me.Controls.Add(Me.Exp_OC)
        Me.Controls.Add(Me.Exp_RC)
        Me.Controls.Add(Me.Exp_Po)
        Me.Controls.Add(Me.Exp_BA)
        Me.Name = "FEchazoBG"
        Me.Text = "FEchazoBG"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Exp_MC As System.Windows.Forms.Label
    Friend WithEvents Exp_OC As System.Windows.Forms.Label
    Friend WithEvents Exp_RC As System.Windows.Forms.Label
    Friend WithEvents Exp_Po As System.Windows.Forms.Label
    Friend WithEvents Exp_BA As System.Windows.Forms.Label
End Class
