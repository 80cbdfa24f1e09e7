<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMailDatei
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.zbe = New System.Windows.Forms.Label()
        Me.zbd = New System.Windows.Forms.Label()
        Me.zbg = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'zbe
        '
        Me.zbe.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.zbe.Location = New System.Drawing.Point(12, 12)
        Me.zbe.Size = New System.Drawing.Size(400, 24)
        Me.zbe.Name = "zbe"
        Me.zbe.TabIndex = 0
        '
        'zbd
        '
        Me.zbd.Location = New System.Drawing.Point(12, 42)
        Me.zbd.Size = New System.Drawing.Size(400, 22)
        Me.zbd.Name = "zbd"
        Me.zbd.TabIndex = 1
        '
        'zbg
        '
        Me.zbg.ForeColor = System.Drawing.Color.DarkRed
        Me.zbg.Location = New System.Drawing.Point(12, 68)
        Me.zbg.Size = New System.Drawing.Size(400, 22)
        Me.zbg.Name = "zbg"
        Me.zbg.TabIndex = 2
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(186, 100)
        Me.SaveButton.Size = New System.Drawing.Size(110, 26)
        Me.SaveButton.Text = "&speichern"
        Me.SaveButton.UseVisualStyleBackColor = True
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.TabIndex = 3
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(302, 100)
        Me.CloseButton.Size = New System.Drawing.Size(110, 26)
        Me.CloseButton.Text = "S&chließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 4
        '
        'frmMailDatei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 138)
        Me.Controls.Add(Me.zbe)
        Me.Controls.Add(Me.zbd)
        Me.Controls.Add(Me.zbg)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Name = "frmMailDatei"
        Me.Text = "Mail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents zbe As System.Windows.Forms.Label
    Friend WithEvents zbd As System.Windows.Forms.Label
    Friend WithEvents zbg As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button

End Class
