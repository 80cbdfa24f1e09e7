<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoPanelControl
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
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.InfoLabel.Location = New System.Drawing.Point(0, 19)
        Me.InfoLabel.Name = "lblText"
        Me.InfoLabel.Size = New System.Drawing.Size(536, 36)
        Me.InfoLabel.TabIndex = 126
        Me.InfoLabel.Text = "Beschreibungstext"
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ActionButton.Location = New System.Drawing.Point(542, 3)
        Me.ActionButton.Name = "btnSprung"
        Me.ActionButton.Size = New System.Drawing.Size(140, 25)
        Me.ActionButton.TabIndex = 125
        Me.ActionButton.Text = "Button"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "lblTitel"
        Me.TitleLabel.Size = New System.Drawing.Size(158, 16)
        Me.TitleLabel.TabIndex = 124
        Me.TitleLabel.Text = "Beschreibungstitel"
        '
        'InfoPanelControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(103.0!, 103.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Name = "jvStepDetail"
        Me.Size = New System.Drawing.Size(685, 56)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label

End Class
