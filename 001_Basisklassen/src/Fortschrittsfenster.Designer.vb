<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fortschrittsfenster
    Inherits Basisklassen.ASBasisFenster

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbFortschritt = New System.Windows.Forms.ProgressBar()
        Me.lblInfotext = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pbFortschritt
        '
        Me.pbFortschritt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbFortschritt.Location = New System.Drawing.Point(22, 58)
        Me.pbFortschritt.Name = "pbFortschritt"
        Me.pbFortschritt.Size = New System.Drawing.Size(340, 23)
        Me.pbFortschritt.TabIndex = 0
        Me.pbFortschritt.UseWaitCursor = True
        '
        'lblInfotext
        '
        Me.lblInfotext.BackColor = System.Drawing.Color.Transparent
        Me.lblInfotext.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfotext.Location = New System.Drawing.Point(19, 111)
        Me.lblInfotext.Name = "lblInfotext"
        Me.lblInfotext.Size = New System.Drawing.Size(343, 45)
        Me.lblInfotext.TabIndex = 1000
        Me.lblInfotext.Text = "Infotext"
        Me.lblInfotext.UseWaitCursor = True
        '
        'Fortschrittsfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(390, 226)
        Me.Controls.Add(Me.pbFortschritt)
        Me.Controls.Add(Me.lblInfotext)
        Me.Name = "Fortschrittsfenster"
        Me.Text = "Fortschritt"
        Me.UseWaitCursor = True
        Me.Controls.SetChildIndex(Me.lblInfotext, 0)
        Me.Controls.SetChildIndex(Me.pbFortschritt, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfotext As System.Windows.Forms.Label
End Class
