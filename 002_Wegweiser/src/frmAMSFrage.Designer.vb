<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAMSFrage
    Inherits Wegweiser.frmParGrand

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not (components Is Nothing) Then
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAMSFrage))
        Me.ChoiceGroup = New System.Windows.Forms.GroupBox()
        Me.CopyOption = New System.Windows.Forms.RadioButton()
        Me.MoveOption = New System.Windows.Forms.RadioButton()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.YesButton = New System.Windows.Forms.Button()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ChoiceGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(532, 0)
        Me.Panel1.Size = New System.Drawing.Size(175, 96)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(14, 114)
        Me.JvLblTtl1.Size = New System.Drawing.Size(68, 28)
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(527, 17)
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        '
        'GroupBox1
        '
        Me.ChoiceGroup.BackColor = System.Drawing.Color.Transparent
        Me.ChoiceGroup.Controls.Add(Me.CopyOption)
        Me.ChoiceGroup.Controls.Add(Me.MoveOption)
        Me.ChoiceGroup.Location = New System.Drawing.Point(14, 13)
        Me.ChoiceGroup.Name = "GroupBox1"
        Me.ChoiceGroup.Size = New System.Drawing.Size(273, 90)
        Me.ChoiceGroup.TabIndex = 65
        Me.ChoiceGroup.TabStop = False
        Me.ChoiceGroup.Text = ResourceStrings.LookupString(110467)
        '
        'rbtCopy
        '
        Me.CopyOption.AutoSize = True
        Me.CopyOption.Location = New System.Drawing.Point(24, 54)
        Me.CopyOption.Name = "rbtCopy"
        Me.CopyOption.Size = New System.Drawing.Size(73, 19)
        Me.CopyOption.TabIndex = 1
        Me.CopyOption.TabStop = True
        Me.CopyOption.Text = ResourceStrings.LookupString(110564)
        Me.CopyOption.UseVisualStyleBackColor = True
        '
        'rbtMove
        '
        Me.MoveOption.AutoSize = True
        Me.MoveOption.Location = New System.Drawing.Point(24, 25)
        Me.MoveOption.Name = "rbtMove"
        Me.MoveOption.Size = New System.Drawing.Size(92, 19)
        Me.MoveOption.TabIndex = 0
        Me.MoveOption.TabStop = True
        Me.MoveOption.Text = ResourceStrings.LookupString(110547)
        Me.MoveOption.UseVisualStyleBackColor = True
        '
        'btnNein
        '
        Me.NoButton.BackColor = System.Drawing.Color.Transparent
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoButton.Location = New System.Drawing.Point(182, 114)
        Me.NoButton.Name = "btnNein"
        Me.NoButton.Size = New System.Drawing.Size(107, 27)
        Me.NoButton.TabIndex = 66
        Me.NoButton.Text = ResourceStrings.LookupString(13108)
        Me.NoButton.UseVisualStyleBackColor = False
        '
        'btnJa
        '
        Me.YesButton.BackColor = System.Drawing.Color.Transparent
        Me.YesButton.Location = New System.Drawing.Point(68, 114)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(107, 27)
        Me.YesButton.TabIndex = 67
        Me.YesButton.Text = ResourceStrings.LookupString(13248)
        Me.YesButton.UseVisualStyleBackColor = False
        '
        'frmAMSFrage
        '
        Me.AcceptButton = Me.YesButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.NoButton
        Me.ClientSize = New System.Drawing.Size(300, 148)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.ChoiceGroup)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAMSFrage"
        Me.Text = "Medien Modus"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ChoiceGroup, 0)
        Me.Controls.SetChildIndex(Me.NoButton, 0)
        Me.Controls.SetChildIndex(Me.YesButton, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ChoiceGroup.ResumeLayout(False)
        Me.ChoiceGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChoiceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents MoveOption As System.Windows.Forms.RadioButton
    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents CopyOption As System.Windows.Forms.RadioButton
End Class
