<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZeileEingeben
    Inherits ASBasisFenster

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZeileEingeben))
        Me.lblHinweistext = New System.Windows.Forms.Label
        Me.txtBeschreibung = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblHinweistext
        '
        Me.lblHinweistext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblHinweistext.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweistext.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblHinweistext.Location = New System.Drawing.Point(23, 9)
        Me.lblHinweistext.Name = "lblHinweistext"
        Me.lblHinweistext.Size = New System.Drawing.Size(417, 72)
        Me.lblHinweistext.TabIndex = 0
        Me.lblHinweistext.Text = "Hinweistext"
        Me.lblHinweistext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBeschreibung.BackColor = System.Drawing.Color.LightGray
        Me.txtBeschreibung.Location = New System.Drawing.Point(23, 102)
        Me.txtBeschreibung.Multiline = True
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBeschreibung.Size = New System.Drawing.Size(417, 59)
        Me.txtBeschreibung.TabIndex = 1
        '
        'ZeileEingeben
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 225)
        Me.Controls.Add(Me.txtBeschreibung)
        Me.Controls.Add(Me.lblHinweistext)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ZeileEingeben"
        Me.Text = "Text eingeben/ergänzen"
        Me.Controls.SetChildIndex(Me.lblHinweistext, 0)
        Me.Controls.SetChildIndex(Me.txtBeschreibung, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHinweistext As System.Windows.Forms.Label
    Public WithEvents txtBeschreibung As System.Windows.Forms.TextBox
End Class
