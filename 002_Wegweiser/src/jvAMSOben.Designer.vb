<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class jvAMSOben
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
        Me.components = New System.ComponentModel.Container()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SecondColumnLabel = New System.Windows.Forms.Label()
        Me.FirstColumnLabel = New System.Windows.Forms.Label()
        Me.ThirdColumnLabel = New System.Windows.Forms.Label()
        Me.GroupLabelFirst = New System.Windows.Forms.Label()
        Me.GroupLabelSecond = New System.Windows.Forms.Label()
        Me.GroupLabelThird = New System.Windows.Forms.Label()
        Me.LastColumnLabel = New System.Windows.Forms.Label()
        Me.GroupPanel = New System.Windows.Forms.GroupBox()
        Me.DividerLine = New System.Windows.Forms.Label()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(0, 19)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(85, 27)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Label1"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SecondColumnLabel
        '
        Me.SecondColumnLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondColumnLabel.Location = New System.Drawing.Point(647, 14)
        Me.SecondColumnLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SecondColumnLabel.Name = "Label2"
        Me.SecondColumnLabel.Size = New System.Drawing.Size(117, 32)
        Me.SecondColumnLabel.TabIndex = 1
        Me.SecondColumnLabel.Text = "Label2"
        Me.SecondColumnLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.SecondColumnLabel, "Mobiles Gerät")
        '
        'FirstColumnLabel
        '
        Me.FirstColumnLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstColumnLabel.Location = New System.Drawing.Point(401, 14)
        Me.FirstColumnLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.FirstColumnLabel.Name = "Label3"
        Me.FirstColumnLabel.Size = New System.Drawing.Size(117, 32)
        Me.FirstColumnLabel.TabIndex = 2
        Me.FirstColumnLabel.Text = "Label3"
        Me.FirstColumnLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.FirstColumnLabel, "Schutzstufe")
        '
        'ThirdColumnLabel
        '
        Me.ThirdColumnLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThirdColumnLabel.Location = New System.Drawing.Point(522, 14)
        Me.ThirdColumnLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ThirdColumnLabel.Name = "Label4"
        Me.ThirdColumnLabel.Size = New System.Drawing.Size(117, 32)
        Me.ThirdColumnLabel.TabIndex = 3
        Me.ThirdColumnLabel.Text = "Label4"
        Me.ThirdColumnLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.ThirdColumnLabel, "Maßnahme S7 oder Maßnahme")
        '
        'GroupLabelFirst
        '
        Me.GroupLabelFirst.AutoSize = True
        Me.GroupLabelFirst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupLabelFirst.Location = New System.Drawing.Point(9, 19)
        Me.GroupLabelFirst.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.GroupLabelFirst.Name = "Label6"
        Me.GroupLabelFirst.Size = New System.Drawing.Size(33, 14)
        Me.GroupLabelFirst.TabIndex = 5
        Me.GroupLabelFirst.Text = "Label6"
        Me.GroupLabelFirst.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupLabelSecond
        '
        Me.GroupLabelSecond.AutoSize = True
        Me.GroupLabelSecond.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupLabelSecond.Location = New System.Drawing.Point(59, 19)
        Me.GroupLabelSecond.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.GroupLabelSecond.Name = "Label7"
        Me.GroupLabelSecond.Size = New System.Drawing.Size(46, 14)
        Me.GroupLabelSecond.TabIndex = 6
        Me.GroupLabelSecond.Text = "Label7"
        Me.GroupLabelSecond.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'GroupLabelThird
        '
        Me.GroupLabelThird.AutoSize = True
        Me.GroupLabelThird.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupLabelThird.Location = New System.Drawing.Point(124, 19)
        Me.GroupLabelThird.Name = "Label8"
        Me.GroupLabelThird.Size = New System.Drawing.Size(42, 14)
        Me.GroupLabelThird.TabIndex = 7
        Me.GroupLabelThird.Text = "Label8"
        Me.GroupLabelThird.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'LastColumnLabel
        '
        Me.LastColumnLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastColumnLabel.Location = New System.Drawing.Point(957, 14)
        Me.LastColumnLabel.Name = "Label5"
        Me.LastColumnLabel.Size = New System.Drawing.Size(55, 32)
        Me.LastColumnLabel.TabIndex = 9
        Me.LastColumnLabel.Text = "Label5"
        Me.LastColumnLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.HelpToolTip.SetToolTip(Me.LastColumnLabel, "Gewaltandrohung")
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.GroupLabelFirst)
        Me.GroupPanel.Controls.Add(Me.GroupLabelSecond)
        Me.GroupPanel.Controls.Add(Me.GroupLabelThird)
        Me.GroupPanel.Location = New System.Drawing.Point(777, 6)
        Me.GroupPanel.Name = "GroupBox1"
        Me.GroupPanel.Size = New System.Drawing.Size(175, 39)
        Me.GroupPanel.TabIndex = 10
        Me.GroupPanel.TabStop = False
        Me.GroupPanel.Text = "Brandschutzhelfer"
        Me.HelpToolTip.SetToolTip(Me.GroupPanel, "Brandschutzhelfer")
        '
        'DividerLine
        '
        Me.DividerLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DividerLine.BackColor = System.Drawing.Color.Silver
        Me.DividerLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 2.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DividerLine.Location = New System.Drawing.Point(0, 49)
        Me.DividerLine.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DividerLine.Name = "Label9"
        Me.DividerLine.Size = New System.Drawing.Size(1019, 1)
        Me.DividerLine.TabIndex = 13
        Me.DividerLine.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'jvAMSOben
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Controls.Add(Me.DividerLine)
        Me.Controls.Add(Me.LastColumnLabel)
        Me.Controls.Add(Me.ThirdColumnLabel)
        Me.Controls.Add(Me.FirstColumnLabel)
        Me.Controls.Add(Me.SecondColumnLabel)
        Me.Controls.Add(Me.GroupPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Name = "jvAMSOben"
        Me.Size = New System.Drawing.Size(1020, 50)
        Me.GroupPanel.ResumeLayout(False)
        Me.GroupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TitleLabel As Label
    Friend WithEvents SecondColumnLabel As Label
    Friend WithEvents FirstColumnLabel As Label
    Friend WithEvents ThirdColumnLabel As Label
    Friend WithEvents GroupLabelFirst As Label
    Friend WithEvents GroupLabelSecond As Label
    Friend WithEvents GroupLabelThird As Label
    Friend WithEvents LastColumnLabel As Label
    Friend WithEvents GroupPanel As GroupBox
    Friend WithEvents DividerLine As Label
    Friend WithEvents HelpToolTip As ToolTip
End Class
