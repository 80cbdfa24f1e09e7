<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class jvCboNavII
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
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.NavComboBox = New System.Windows.Forms.ComboBox()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.PreviousButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'NavComboBox
        '
        Me.NavComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NavComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NavComboBox.ItemHeight = 15
        Me.NavComboBox.Location = New System.Drawing.Point(0, 0)
        Me.NavComboBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.NavComboBox.Name = "_cboBxPrs"
        Me.NavComboBox.Size = New System.Drawing.Size(301, 23)
        Me.NavComboBox.TabIndex = 0
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.SystemColors.Control
        Me.NextButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NextButton.ForeColor = System.Drawing.Color.DimGray
        Me.NextButton.Location = New System.Drawing.Point(324, -1)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(0, 16, 2, 3)
        Me.NextButton.Name = "btnNxt"
        Me.NextButton.Size = New System.Drawing.Size(24, 26)
        Me.NextButton.TabIndex = 2
        Me.NextButton.Text = "+"
        Me.NextButton.UseVisualStyleBackColor = False
        '
        'PreviousButton
        '
        Me.PreviousButton.BackColor = System.Drawing.SystemColors.Control
        Me.PreviousButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PreviousButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PreviousButton.ForeColor = System.Drawing.Color.DimGray
        Me.PreviousButton.Location = New System.Drawing.Point(301, -1)
        Me.PreviousButton.Margin = New System.Windows.Forms.Padding(2, 16, 0, 3)
        Me.PreviousButton.Name = "btnPrv"
        Me.PreviousButton.Size = New System.Drawing.Size(24, 26)
        Me.PreviousButton.TabIndex = 1
        Me.PreviousButton.Text = "-"
        Me.PreviousButton.UseVisualStyleBackColor = False
        '
        'jvCboNavII
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.NavComboBox)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.PreviousButton)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Name = "jvCboNavII"
        Me.Size = New System.Drawing.Size(351, 28)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NavComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents PreviousButton As System.Windows.Forms.Button

End Class
