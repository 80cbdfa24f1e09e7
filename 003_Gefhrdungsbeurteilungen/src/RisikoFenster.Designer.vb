<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RisikoFenster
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
        Me.grpRisiko = New System.Windows.Forms.GroupBox()
        Me.rbKeineAngabe = New System.Windows.Forms.RadioButton()
        Me.rbHoch = New System.Windows.Forms.RadioButton()
        Me.rbMittel = New System.Windows.Forms.RadioButton()
        Me.rbGering = New System.Windows.Forms.RadioButton()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAbbrechen = New System.Windows.Forms.Button()
        Me.grpRisiko.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRisiko
        '
        Me.grpRisiko.Controls.Add(Me.rbGering)
        Me.grpRisiko.Controls.Add(Me.rbMittel)
        Me.grpRisiko.Controls.Add(Me.rbHoch)
        Me.grpRisiko.Controls.Add(Me.rbKeineAngabe)
        Me.grpRisiko.Location = New System.Drawing.Point(12, 12)
        Me.grpRisiko.Name = "grpRisiko"
        Me.grpRisiko.Size = New System.Drawing.Size(220, 130)
        Me.grpRisiko.TabIndex = 0
        Me.grpRisiko.TabStop = False
        Me.grpRisiko.Text = "Risiko"
        '
        'rbGering
        '
        Me.rbGering.AutoSize = True
        Me.rbGering.Location = New System.Drawing.Point(15, 22)
        Me.rbGering.Name = "rbGering"
        Me.rbGering.TabIndex = 0
        Me.rbGering.Text = "gering"
        '
        'rbMittel
        '
        Me.rbMittel.AutoSize = True
        Me.rbMittel.Location = New System.Drawing.Point(15, 48)
        Me.rbMittel.Name = "rbMittel"
        Me.rbMittel.TabIndex = 1
        Me.rbMittel.Text = "mittel"
        '
        'rbHoch
        '
        Me.rbHoch.AutoSize = True
        Me.rbHoch.Location = New System.Drawing.Point(15, 74)
        Me.rbHoch.Name = "rbHoch"
        Me.rbHoch.TabIndex = 2
        Me.rbHoch.Text = "hoch"
        '
        'rbKeineAngabe
        '
        Me.rbKeineAngabe.AutoSize = True
        Me.rbKeineAngabe.Checked = True
        Me.rbKeineAngabe.Location = New System.Drawing.Point(15, 100)
        Me.rbKeineAngabe.Name = "rbKeineAngabe"
        Me.rbKeineAngabe.TabIndex = 3
        Me.rbKeineAngabe.TabStop = True
        Me.rbKeineAngabe.Text = "keine Angabe"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(12, 152)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(105, 28)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(127, 152)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(105, 28)
        Me.btnAbbrechen.TabIndex = 2
        Me.btnAbbrechen.Text = "Abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'RisikoFenster
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(244, 192)
        Me.Controls.Add(Me.grpRisiko)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RisikoFenster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Risiko bewerten"
        Me.grpRisiko.ResumeLayout(False)
        Me.grpRisiko.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpRisiko As System.Windows.Forms.GroupBox
    Friend WithEvents rbGering As System.Windows.Forms.RadioButton
    Friend WithEvents rbMittel As System.Windows.Forms.RadioButton
    Friend WithEvents rbHoch As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeineAngabe As System.Windows.Forms.RadioButton
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
End Class
