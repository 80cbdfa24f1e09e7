<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HilfeFenster
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtbHilfe = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'rtbHilfe
        '
        Me.rtbHilfe.BackColor = System.Drawing.Color.White
        Me.rtbHilfe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbHilfe.Name = "rtbHilfe"
        Me.rtbHilfe.ReadOnly = True
        Me.rtbHilfe.TabIndex = 0
        '
        'HilfeFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 500)
        Me.Controls.Add(Me.rtbHilfe)
        Me.Name = "HilfeFenster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hilfe"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbHilfe As System.Windows.Forms.RichTextBox
End Class
