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
        Me.lblAktion = New System.Windows.Forms.Label()
        Me.chkZusatz = New System.Windows.Forms.CheckBox()
        Me.chkNichtMehrFragen = New System.Windows.Forms.CheckBox()
        Me.btnJa = New System.Windows.Forms.Button()
        Me.btnNein = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblAktion
        '
        Me.lblAktion.Location = New System.Drawing.Point(12, 12)
        Me.lblAktion.Name = "lblAktion"
        Me.lblAktion.Size = New System.Drawing.Size(360, 40)
        Me.lblAktion.TabIndex = 0
        '
        'chkZusatz
        '
        Me.chkZusatz.AutoSize = True
        Me.chkZusatz.Location = New System.Drawing.Point(15, 58)
        Me.chkZusatz.Name = "chkZusatz"
        Me.chkZusatz.TabIndex = 1
        Me.chkZusatz.UseVisualStyleBackColor = True
        '
        'chkNichtMehrFragen
        '
        Me.chkNichtMehrFragen.AutoSize = True
        Me.chkNichtMehrFragen.Location = New System.Drawing.Point(15, 84)
        Me.chkNichtMehrFragen.Name = "chkNichtMehrFragen"
        Me.chkNichtMehrFragen.TabIndex = 2
        Me.chkNichtMehrFragen.Text = "Nicht mehr fragen"
        Me.chkNichtMehrFragen.UseVisualStyleBackColor = True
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
        Me.Controls.Add(Me.lblAktion)
        Me.Controls.Add(Me.chkZusatz)
        Me.Controls.Add(Me.chkNichtMehrFragen)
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

    Friend WithEvents lblAktion As System.Windows.Forms.Label
    Friend WithEvents chkZusatz As System.Windows.Forms.CheckBox
    Friend WithEvents chkNichtMehrFragen As System.Windows.Forms.CheckBox
    Friend WithEvents btnJa As System.Windows.Forms.Button
    Friend WithEvents btnNein As System.Windows.Forms.Button
End Class
