<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TitleLabel2Control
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
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TitleLabel2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel2.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel2.Name = "lblTtl2"
        Me.TitleLabel2.Size = New System.Drawing.Size(40, 14)
        Me.TitleLabel2.TabIndex = 0
        Me.TitleLabel2.Text = "lblTtl2"
        '
        'TitleLabel2Control
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TitleLabel2)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "jvLblTtl2"
        Me.Size = New System.Drawing.Size(41, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label

End Class
