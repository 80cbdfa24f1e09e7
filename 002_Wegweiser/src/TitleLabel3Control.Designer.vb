<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TitleLabel3Control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TitleLabel3
        '
        Me.TitleLabel3.AutoSize = True
        Me.TitleLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel3.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel3.Name = "lblTtl3"
        Me.TitleLabel3.Size = New System.Drawing.Size(40, 14)
        Me.TitleLabel3.TabIndex = 0
        Me.TitleLabel3.Text = "lblTtl3"
        '
        'TitleLabel3Control
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TitleLabel3)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "jvLblTtl3"
        Me.Size = New System.Drawing.Size(41, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel3 As System.Windows.Forms.Label

End Class
