<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BasisFenster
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelBaum = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelBaum.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBaum
        '
        Me.PanelBaum.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBaum.Controls.Add(Me.btn6)
        Me.PanelBaum.Controls.Add(Me.btn5)
        Me.PanelBaum.Controls.Add(Me.btn4)
        Me.PanelBaum.Controls.Add(Me.btn3)
        Me.PanelBaum.Controls.Add(Me.btn2)
        Me.PanelBaum.Controls.Add(Me.btn1)
        Me.PanelBaum.Controls.Add(Me.PictureBox1)
        Me.PanelBaum.Location = New System.Drawing.Point(477, 0)
        Me.PanelBaum.Name = "PanelBaum"
        Me.PanelBaum.Size = New System.Drawing.Size(167, 538)
        Me.PanelBaum.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(25, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(117, 90)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btn1
        '
        Me.btn1.Location = New System.Drawing.Point(12, 110)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(143, 40)
        Me.btn1.TabIndex = 1
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.Location = New System.Drawing.Point(12, 156)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(143, 40)
        Me.btn2.TabIndex = 2
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Location = New System.Drawing.Point(12, 202)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(143, 40)
        Me.btn3.TabIndex = 3
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.Location = New System.Drawing.Point(12, 248)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(143, 40)
        Me.btn4.TabIndex = 4
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Location = New System.Drawing.Point(12, 294)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(143, 40)
        Me.btn5.TabIndex = 5
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.Location = New System.Drawing.Point(12, 340)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(143, 40)
        Me.btn6.TabIndex = 6
        Me.btn6.UseVisualStyleBackColor = True
        '
        'BasisFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(644, 538)
        Me.Controls.Add(Me.PanelBaum)
        Me.Name = "BasisFenster"
        Me.PanelBaum.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelBaum As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
