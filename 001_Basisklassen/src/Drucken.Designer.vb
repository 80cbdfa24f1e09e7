<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Drucken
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
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkPdf = New System.Windows.Forms.CheckBox
        Me.chkDruckmenü = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chkPdf
        '
        Me.chkPdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPdf.AutoSize = True
        Me.chkPdf.BackColor = System.Drawing.Color.Transparent
        Me.chkPdf.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkPdf.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkPdf.Location = New System.Drawing.Point(38, 204)
        Me.chkPdf.Name = "chkPdf"
        Me.chkPdf.Size = New System.Drawing.Size(225, 22)
        Me.chkPdf.TabIndex = 1001
        Me.chkPdf.Text = "Ausgabe als pdf-Dokument"
        Me.chkPdf.UseVisualStyleBackColor = False
        '
        'chkDruckmenü
        '
        Me.chkDruckmenü.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkDruckmenü.AutoSize = True
        Me.chkDruckmenü.BackColor = System.Drawing.Color.Transparent
        Me.chkDruckmenü.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.chkDruckmenü.ForeColor = System.Drawing.Color.DarkBlue
        Me.chkDruckmenü.Location = New System.Drawing.Point(38, 238)
        Me.chkDruckmenü.Name = "chkDruckmenü"
        Me.chkDruckmenü.Size = New System.Drawing.Size(198, 22)
        Me.chkDruckmenü.TabIndex = 1002
        Me.chkDruckmenü.Text = "Druckermenü anzeigen"
        Me.chkDruckmenü.UseVisualStyleBackColor = False
        '
        'Drucken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(458, 331)
        Me.Controls.Add(Me.chkDruckmenü)
        Me.Controls.Add(Me.chkPdf)
        Me.Name = "Drucken"
        Me.Text = "Drucken"
        Me.Controls.SetChildIndex(Me.chkPdf, 0)
        Me.Controls.SetChildIndex(Me.chkDruckmenü, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkPdf As System.Windows.Forms.CheckBox
    Public WithEvents chkDruckmenü As System.Windows.Forms.CheckBox

End Class
