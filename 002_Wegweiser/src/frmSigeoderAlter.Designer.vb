<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeoderAlter
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ClassicButton = New System.Windows.Forms.Button()
        Me.AlternativeButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(10, 17)
        Me.InfoLabel.Name = "Label1"
        Me.InfoLabel.Size = New System.Drawing.Size(309, 42)
        Me.InfoLabel.TabIndex = 0
        Me.InfoLabel.Text = "Wenn Sie nicht wissen, wofür Sie sich entscheiden sollen, klicken Sie auf 'Ich we" &
    "iß es nicht', um sich das Gefährdungspotential anzusehen"
        '
        'ClassicButton
        '
        Me.ClassicButton.Location = New System.Drawing.Point(10, 75)
        Me.ClassicButton.Name = "btnClassic"
        Me.ClassicButton.Size = New System.Drawing.Size(99, 30)
        Me.ClassicButton.TabIndex = 1
        Me.ClassicButton.Text = "SIGEplus"
        Me.ClassicButton.UseVisualStyleBackColor = True
        '
        'AlternativeButton
        '
        Me.AlternativeButton.Location = New System.Drawing.Point(115, 75)
        Me.AlternativeButton.Name = "btnAlternative"
        Me.AlternativeButton.Size = New System.Drawing.Size(99, 30)
        Me.AlternativeButton.TabIndex = 2
        Me.AlternativeButton.Text = "ALTER"
        Me.AlternativeButton.UseVisualStyleBackColor = True
        '
        'AbortButton
        '
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AbortButton.Location = New System.Drawing.Point(220, 75)
        Me.AbortButton.Name = "btnAbbrechen"
        Me.AbortButton.Size = New System.Drawing.Size(99, 30)
        Me.AbortButton.TabIndex = 3
        Me.AbortButton.Text = "Ich weiß es nicht"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'frmSigeoderAlter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.AbortButton
        Me.ClientSize = New System.Drawing.Size(327, 114)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.AlternativeButton)
        Me.Controls.Add(Me.ClassicButton)
        Me.Controls.Add(Me.InfoLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmSigeoderAlter", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmSigeoderAlter
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeoderAlter"
        Me.Text = "Gefährdungsbeurteilung ALTER"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents ClassicButton As System.Windows.Forms.Button
    Friend WithEvents AlternativeButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button
End Class
