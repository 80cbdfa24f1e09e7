<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GuiOptionPanel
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
        Me.GuiGroup = New System.Windows.Forms.GroupBox()
        Me.MsgOffCheckBox = New System.Windows.Forms.CheckBox()
        Me.OffRadioButton = New System.Windows.Forms.RadioButton()
        Me.OnRadioButton = New System.Windows.Forms.RadioButton()
        Me.GuiLabel = New System.Windows.Forms.Label()
        Me.GuiGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'GuiGroup
        '
        Me.GuiGroup.BackColor = System.Drawing.Color.Transparent
        Me.GuiGroup.Controls.Add(Me.MsgOffCheckBox)
        Me.GuiGroup.Controls.Add(Me.OffRadioButton)
        Me.GuiGroup.Controls.Add(Me.OnRadioButton)
        Me.GuiGroup.Controls.Add(Me.GuiLabel)
        Me.GuiGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GuiGroup.Location = New System.Drawing.Point(0, 0)
        Me.GuiGroup.Margin = New System.Windows.Forms.Padding(0)
        Me.GuiGroup.Name = "grpGuiCtl"
        Me.GuiGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.GuiGroup.Size = New System.Drawing.Size(555, 30)
        Me.GuiGroup.TabIndex = 2
        Me.GuiGroup.TabStop = False
        '
        'MsgOffCheckBox
        '
        Me.MsgOffCheckBox.AutoSize = True
        Me.MsgOffCheckBox.Location = New System.Drawing.Point(521, 12)
        Me.MsgOffCheckBox.Name = "chkMsgOff"
        Me.MsgOffCheckBox.Size = New System.Drawing.Size(15, 14)
        Me.MsgOffCheckBox.TabIndex = 3
        Me.MsgOffCheckBox.UseVisualStyleBackColor = True
        '
        'OffRadioButton
        '
        Me.OffRadioButton.AutoSize = True
        Me.OffRadioButton.Location = New System.Drawing.Point(443, 12)
        Me.OffRadioButton.Name = "rbtOff"
        Me.OffRadioButton.Size = New System.Drawing.Size(14, 13)
        Me.OffRadioButton.TabIndex = 2
        Me.OffRadioButton.UseVisualStyleBackColor = True
        '
        'OnRadioButton
        '
        Me.OnRadioButton.AutoSize = True
        Me.OnRadioButton.Checked = True
        Me.OnRadioButton.Location = New System.Drawing.Point(362, 12)
        Me.OnRadioButton.Name = "rbtOn"
        Me.OnRadioButton.Size = New System.Drawing.Size(14, 13)
        Me.OnRadioButton.TabIndex = 1
        Me.OnRadioButton.TabStop = True
        Me.OnRadioButton.UseVisualStyleBackColor = True
        '
        'GuiLabel
        '
        Me.GuiLabel.AutoSize = True
        Me.GuiLabel.Location = New System.Drawing.Point(3, 11)
        Me.GuiLabel.Name = "lblGuiCtl"
        Me.GuiLabel.Size = New System.Drawing.Size(52, 15)
        Me.GuiLabel.TabIndex = 0
        Me.GuiLabel.Text = "GUIctl"
        '
        'GuiOptionPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.GuiGroup)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "jvGuiCtl"
        Me.Size = New System.Drawing.Size(555, 30)
        Me.GuiGroup.ResumeLayout(False)
        Me.GuiGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GuiGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MsgOffCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OffRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents OnRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GuiLabel As System.Windows.Forms.Label
End Class
