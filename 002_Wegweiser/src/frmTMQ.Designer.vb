<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTMQ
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
        Me.AccidentsLabel = New System.Windows.Forms.Label()
        Me.AccidentsInput = New System.Windows.Forms.NumericUpDown()
        Me.WorkersLabel = New System.Windows.Forms.Label()
        Me.WorkersInput = New System.Windows.Forms.NumericUpDown()
        Me.QuoteLabel = New System.Windows.Forms.Label()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AccidentsLabel
        '
        Me.AccidentsLabel.AutoSize = True
        Me.AccidentsLabel.Location = New System.Drawing.Point(12, 16)
        Me.AccidentsLabel.Text = "Meldepflichtige Arbeitsunfälle"
        Me.AccidentsLabel.Name = "AccidentsLabel"
        Me.AccidentsLabel.TabIndex = 0
        '
        'AccidentsInput
        '
        Me.AccidentsInput.Location = New System.Drawing.Point(240, 14)
        Me.AccidentsInput.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.AccidentsInput.Size = New System.Drawing.Size(100, 23)
        Me.AccidentsInput.Name = "AccidentsInput"
        Me.AccidentsInput.TabIndex = 1
        '
        'WorkersLabel
        '
        Me.WorkersLabel.AutoSize = True
        Me.WorkersLabel.Location = New System.Drawing.Point(12, 48)
        Me.WorkersLabel.Text = "Vollarbeiter (Beschäftigte)"
        Me.WorkersLabel.Name = "WorkersLabel"
        Me.WorkersLabel.TabIndex = 2
        '
        'WorkersInput
        '
        Me.WorkersInput.Location = New System.Drawing.Point(240, 46)
        Me.WorkersInput.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.WorkersInput.Size = New System.Drawing.Size(100, 23)
        Me.WorkersInput.Name = "WorkersInput"
        Me.WorkersInput.TabIndex = 3
        '
        'QuoteLabel
        '
        Me.QuoteLabel.AutoSize = True
        Me.QuoteLabel.Location = New System.Drawing.Point(12, 84)
        Me.QuoteLabel.Text = "1000-Mann-Quote"
        Me.QuoteLabel.Name = "QuoteLabel"
        Me.QuoteLabel.TabIndex = 4
        '
        'ResultLabel
        '
        Me.ResultLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ResultLabel.Location = New System.Drawing.Point(240, 82)
        Me.ResultLabel.Size = New System.Drawing.Size(100, 22)
        Me.ResultLabel.Text = "-"
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.TabIndex = 5
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(230, 116)
        Me.CloseButton.Size = New System.Drawing.Size(110, 26)
        Me.CloseButton.Text = "&Schließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 6
        '
        'frmTMQ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(352, 154)
        Me.Controls.Add(Me.AccidentsLabel)
        Me.Controls.Add(Me.AccidentsInput)
        Me.Controls.Add(Me.WorkersLabel)
        Me.Controls.Add(Me.WorkersInput)
        Me.Controls.Add(Me.QuoteLabel)
        Me.Controls.Add(Me.ResultLabel)
        Me.Controls.Add(Me.CloseButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CancelButton = Me.CloseButton
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmTMQ"
        Me.Text = "1000-Mann-Quote"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AccidentsLabel As System.Windows.Forms.Label
    Friend WithEvents AccidentsInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents WorkersLabel As System.Windows.Forms.Label
    Friend WithEvents WorkersInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents QuoteLabel As System.Windows.Forms.Label
    Friend WithEvents ResultLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button

End Class
