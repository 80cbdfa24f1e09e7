<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGefEdiLoeFrage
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
        Me.bez = New System.Windows.Forms.Label()
        Me.bfa = New System.Windows.Forms.CheckBox()
        Me.bfb = New System.Windows.Forms.CheckBox()
        Me.btnJa = New System.Windows.Forms.Button()
        Me.btnNein = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'bez
        '
        Me.bez.Location = New System.Drawing.Point(12, 12)
        Me.bez.Name = "bez"
        Me.bez.Size = New System.Drawing.Size(360, 40)
        Me.bez.TabIndex = 0
        '
        'bfa
        '
        Me.bfa.AutoSize = True
        Me.bfa.Location = New System.Drawing.Point(15, 58)
        Me.bfa.Name = "bfa"
        Me.bfa.TabIndex = 1
        Me.bfa.UseVisualStyleBackColor = True
        '
        'bfb
        '
        Me.bfb.AutoSize = True
        Me.bfb.Location = New System.Drawing.Point(15, 84)
        Me.bfb.Name = "bfb"
        Me.bfb.TabIndex = 2
        Me.bfb.Text = "Nicht mehr fragen"
        Me.bfb.UseVisualStyleBackColor = True
        '
        'btnJa
        '
        Me.btnJa.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnJa.Location = New System.Drawing.Point(156, 116)
        Me.btnJa.Name = "btnJa"
        Me.btnJa.Size = New System.Drawing.Size(105, 28)
        Me.btnJa.TabIndex = 3
        Me.btnJa.Text = "Ja"
        Me.btnJa.UseVisualStyleBackColor = True
        '
        'btnNein
        '
        Me.btnNein.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnNein.Location = New System.Drawing.Point(267, 116)
        Me.btnNein.Name = "btnNein"
        Me.btnNein.Size = New System.Drawing.Size(105, 28)
        Me.btnNein.TabIndex = 4
        Me.btnNein.Text = "Nein"
        Me.btnNein.UseVisualStyleBackColor = True
        '
        'frmGefEdiLoeFrage
        '
        Me.AcceptButton = Me.btnJa
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnNein
        Me.ClientSize = New System.Drawing.Size(384, 156)
        Me.Controls.Add(Me.bez)
        Me.Controls.Add(Me.bfa)
        Me.Controls.Add(Me.bfb)
        Me.Controls.Add(Me.btnJa)
        Me.Controls.Add(Me.btnNein)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGefEdiLoeFrage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bez As System.Windows.Forms.Label
    Friend WithEvents bfa As System.Windows.Forms.CheckBox
    Friend WithEvents bfb As System.Windows.Forms.CheckBox
    Friend WithEvents btnJa As System.Windows.Forms.Button
    Friend WithEvents btnNein As System.Windows.Forms.Button
End Class
