''' <date>18.02.2010 | 14.05.2009</date> 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScopeHeaderControl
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
        Me.ScopeLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ScopeLabel
        '
        Me.ScopeLabel.BackColor = System.Drawing.Color.Transparent
        Me.ScopeLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScopeLabel.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ScopeLabel.Location = New System.Drawing.Point(0, 0)
        Me.ScopeLabel.Name = "lblScope"
        Me.ScopeLabel.Size = New System.Drawing.Size(520, 23)
        Me.ScopeLabel.TabIndex = 0
        Me.ScopeLabel.Text = ""
        '
        'ScopeHeaderControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ScopeLabel)
        Me.Name = "XUCTitelScope"
        Me.Size = New System.Drawing.Size(520, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ScopeLabel As System.Windows.Forms.Label

End Class
