<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParGrand
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.JvLblTtl1 = New Wegweiser.TitleLabelControl()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.PicBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.Location = New System.Drawing.Point(190, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(93, 54)
        Me.Panel1.TabIndex = 0
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.AutoSize = True
        Me.JvLblTtl1.BackColor = System.Drawing.Color.Transparent
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 10)
        Me.JvLblTtl1.Margin = New System.Windows.Forms.Padding(0)
        Me.JvLblTtl1.Name = "JvLblTtl1"
        Me.JvLblTtl1.Size = New System.Drawing.Size(41, 21)
        Me.JvLblTtl1.TabIndex = 1
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Location = New System.Drawing.Point(160, 12)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(24, 24)
        Me.picF1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picF1.TabIndex = 2
        Me.picF1.TabStop = False
        '
        'PicBox1
        '
        Me.PicBox1.BackColor = System.Drawing.Color.Transparent
        Me.PicBox1.Location = New System.Drawing.Point(130, 12)
        Me.PicBox1.Name = "PicBox1"
        Me.PicBox1.Size = New System.Drawing.Size(24, 24)
        Me.PicBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicBox1.TabIndex = 3
        Me.PicBox1.TabStop = False
        '
        'frmParGrand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.PicBox1)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.JvLblTtl1)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmParGrand"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents JvLblTtl1 As Wegweiser.TitleLabelControl
    Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBox1 As System.Windows.Forms.PictureBox

End Class
