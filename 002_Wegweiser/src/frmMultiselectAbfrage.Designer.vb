<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMultiselectAbfrage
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
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.lblWarning2 = New System.Windows.Forms.Label()
        Me.lblWarning3 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblWarning
        '
        Me.lblWarning.Location = New System.Drawing.Point(12, 12)
        Me.lblWarning.Size = New System.Drawing.Size(420, 36)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.TabIndex = 0
        '
        'lblWarning2
        '
        Me.lblWarning2.Location = New System.Drawing.Point(12, 50)
        Me.lblWarning2.Size = New System.Drawing.Size(420, 36)
        Me.lblWarning2.Name = "lblWarning2"
        Me.lblWarning2.TabIndex = 1
        '
        'lblWarning3
        '
        Me.lblWarning3.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWarning3.Location = New System.Drawing.Point(12, 88)
        Me.lblWarning3.Size = New System.Drawing.Size(420, 22)
        Me.lblWarning3.Name = "lblWarning3"
        Me.lblWarning3.TabIndex = 2
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 116)
        Me.RadioButton1.Text = "alle markierten Einträge"
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 3
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(12, 140)
        Me.RadioButton4.Text = "nur den gezogenen Eintrag"
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 4
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(206, 172)
        Me.btnAdd.Size = New System.Drawing.Size(110, 26)
        Me.btnAdd.Text = "OK"
        Me.btnAdd.UseVisualStyleBackColor = True
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(322, 172)
        Me.btnCancel.Size = New System.Drawing.Size(110, 26)
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 6
        '
        'frmMultiselectAbfrage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 210)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblWarning2)
        Me.Controls.Add(Me.lblWarning3)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.AcceptButton = Me.btnAdd
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmMultiselectAbfrage"
        Me.Text = "Mehrfachauswahl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblWarning2 As System.Windows.Forms.Label
    Friend WithEvents lblWarning3 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class
