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
        Me.lblErgebnis = New System.Windows.Forms.Label()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.lblWichtig = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblErgebnis
        '
        Me.lblErgebnis.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblErgebnis.Location = New System.Drawing.Point(12, 12)
        Me.lblErgebnis.Size = New System.Drawing.Size(400, 24)
        Me.lblErgebnis.Name = "lblErgebnis"
        Me.lblErgebnis.TabIndex = 0
        '
        'lblHinweis
        '
        Me.lblHinweis.Location = New System.Drawing.Point(12, 42)
        Me.lblHinweis.Size = New System.Drawing.Size(400, 22)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.TabIndex = 1
        '
        'lblWichtig
        '
        Me.lblWichtig.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWichtig.Location = New System.Drawing.Point(12, 68)
        Me.lblWichtig.Size = New System.Drawing.Size(400, 22)
        Me.lblWichtig.Name = "lblWichtig"
        Me.lblWichtig.TabIndex = 2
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
        Me.Controls.Add(Me.lblErgebnis)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.lblWichtig)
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

    Friend WithEvents lblErgebnis As System.Windows.Forms.Label
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents lblWichtig As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button

End Class
