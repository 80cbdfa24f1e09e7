<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUnterlageTitel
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
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.Column1Label = New System.Windows.Forms.Label()
        Me.Column1Box = New System.Windows.Forms.TextBox()
        Me.Column2Label = New System.Windows.Forms.Label()
        Me.Column2Box = New System.Windows.Forms.TextBox()
        Me.Column3Label = New System.Windows.Forms.Label()
        Me.Column3Box = New System.Windows.Forms.TextBox()
        Me.Column4Label = New System.Windows.Forms.Label()
        Me.Column4Box = New System.Windows.Forms.TextBox()
        Me.Column5Label = New System.Windows.Forms.Label()
        Me.Column5Box = New System.Windows.Forms.TextBox()
        Me.Column6Label = New System.Windows.Forms.Label()
        Me.Column6Box = New System.Windows.Forms.TextBox()
        Me.Column7Label = New System.Windows.Forms.Label()
        Me.Column7Box = New System.Windows.Forms.TextBox()
        Me.About1Label = New System.Windows.Forms.Label()
        Me.About1Box = New System.Windows.Forms.TextBox()
        Me.FreeTextLabel = New System.Windows.Forms.Label()
        Me.FreeTextBox = New System.Windows.Forms.TextBox()
        Me.About2Label = New System.Windows.Forms.Label()
        Me.About2Box = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Me.NameLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.NameLabel.Location = New System.Drawing.Point(12, 10)
        Me.NameLabel.Size = New System.Drawing.Size(440, 22)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.TabIndex = 0
        '
        'Column1Label
        '
        Me.Column1Label.AutoSize = True
        Me.Column1Label.Location = New System.Drawing.Point(12, 45)
        Me.Column1Label.Text = "Spalte 1"
        Me.Column1Label.Name = "Column1Label"
        Me.Column1Label.TabIndex = 1
        '
        'Column1Box
        '
        Me.Column1Box.Location = New System.Drawing.Point(140, 42)
        Me.Column1Box.Size = New System.Drawing.Size(312, 23)
        Me.Column1Box.Name = "Column1Box"
        Me.Column1Box.TabIndex = 2
        '
        'Column2Label
        '
        Me.Column2Label.AutoSize = True
        Me.Column2Label.Location = New System.Drawing.Point(12, 75)
        Me.Column2Label.Text = "Spalte 2"
        Me.Column2Label.Name = "Column2Label"
        Me.Column2Label.TabIndex = 3
        '
        'Column2Box
        '
        Me.Column2Box.Location = New System.Drawing.Point(140, 72)
        Me.Column2Box.Size = New System.Drawing.Size(312, 23)
        Me.Column2Box.Name = "Column2Box"
        Me.Column2Box.TabIndex = 4
        '
        'Column3Label
        '
        Me.Column3Label.AutoSize = True
        Me.Column3Label.Location = New System.Drawing.Point(12, 105)
        Me.Column3Label.Text = "Spalte 3"
        Me.Column3Label.Name = "Column3Label"
        Me.Column3Label.TabIndex = 5
        '
        'Column3Box
        '
        Me.Column3Box.Location = New System.Drawing.Point(140, 102)
        Me.Column3Box.Size = New System.Drawing.Size(312, 23)
        Me.Column3Box.Name = "Column3Box"
        Me.Column3Box.TabIndex = 6
        '
        'Column4Label
        '
        Me.Column4Label.AutoSize = True
        Me.Column4Label.Location = New System.Drawing.Point(12, 135)
        Me.Column4Label.Text = "Spalte 4"
        Me.Column4Label.Name = "Column4Label"
        Me.Column4Label.TabIndex = 7
        '
        'Column4Box
        '
        Me.Column4Box.Location = New System.Drawing.Point(140, 132)
        Me.Column4Box.Size = New System.Drawing.Size(312, 23)
        Me.Column4Box.Name = "Column4Box"
        Me.Column4Box.TabIndex = 8
        '
        'Column5Label
        '
        Me.Column5Label.AutoSize = True
        Me.Column5Label.Location = New System.Drawing.Point(12, 165)
        Me.Column5Label.Text = "Spalte 5"
        Me.Column5Label.Name = "Column5Label"
        Me.Column5Label.TabIndex = 9
        '
        'Column5Box
        '
        Me.Column5Box.Location = New System.Drawing.Point(140, 162)
        Me.Column5Box.Size = New System.Drawing.Size(312, 23)
        Me.Column5Box.Name = "Column5Box"
        Me.Column5Box.TabIndex = 10
        '
        'Column6Label
        '
        Me.Column6Label.AutoSize = True
        Me.Column6Label.Location = New System.Drawing.Point(12, 195)
        Me.Column6Label.Text = "Spalte 6"
        Me.Column6Label.Name = "Column6Label"
        Me.Column6Label.TabIndex = 11
        '
        'Column6Box
        '
        Me.Column6Box.Location = New System.Drawing.Point(140, 192)
        Me.Column6Box.Size = New System.Drawing.Size(312, 23)
        Me.Column6Box.Name = "Column6Box"
        Me.Column6Box.TabIndex = 12
        '
        'Column7Label
        '
        Me.Column7Label.AutoSize = True
        Me.Column7Label.Location = New System.Drawing.Point(12, 225)
        Me.Column7Label.Text = "Spalte 7"
        Me.Column7Label.Name = "Column7Label"
        Me.Column7Label.TabIndex = 13
        '
        'Column7Box
        '
        Me.Column7Box.Location = New System.Drawing.Point(140, 222)
        Me.Column7Box.Size = New System.Drawing.Size(312, 23)
        Me.Column7Box.Name = "Column7Box"
        Me.Column7Box.TabIndex = 14
        '
        'About1Label
        '
        Me.About1Label.AutoSize = True
        Me.About1Label.Location = New System.Drawing.Point(12, 255)
        Me.About1Label.Text = "Überschrift oben"
        Me.About1Label.Name = "About1Label"
        Me.About1Label.TabIndex = 15
        '
        'About1Box
        '
        Me.About1Box.Location = New System.Drawing.Point(140, 252)
        Me.About1Box.Size = New System.Drawing.Size(312, 23)
        Me.About1Box.Name = "About1Box"
        Me.About1Box.TabIndex = 16
        '
        'FreeTextLabel
        '
        Me.FreeTextLabel.AutoSize = True
        Me.FreeTextLabel.Location = New System.Drawing.Point(12, 285)
        Me.FreeTextLabel.Text = "Freitext"
        Me.FreeTextLabel.Name = "FreeTextLabel"
        Me.FreeTextLabel.TabIndex = 17
        '
        'FreeTextBox
        '
        Me.FreeTextBox.Location = New System.Drawing.Point(140, 282)
        Me.FreeTextBox.Size = New System.Drawing.Size(312, 23)
        Me.FreeTextBox.Name = "FreeTextBox"
        Me.FreeTextBox.TabIndex = 18
        '
        'About2Label
        '
        Me.About2Label.AutoSize = True
        Me.About2Label.Location = New System.Drawing.Point(12, 315)
        Me.About2Label.Text = "Überschrift unten"
        Me.About2Label.Name = "About2Label"
        Me.About2Label.TabIndex = 19
        '
        'About2Box
        '
        Me.About2Box.Location = New System.Drawing.Point(140, 312)
        Me.About2Box.Size = New System.Drawing.Size(312, 23)
        Me.About2Box.Name = "About2Box"
        Me.About2Box.TabIndex = 20
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(226, 348)
        Me.OkButton.Size = New System.Drawing.Size(110, 26)
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        Me.OkButton.Name = "OkButton"
        Me.OkButton.TabIndex = 21
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(342, 348)
        Me.AbortButton.Size = New System.Drawing.Size(110, 26)
        Me.AbortButton.Text = "Abbrechen"
        Me.AbortButton.UseVisualStyleBackColor = True
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.TabIndex = 22
        '
        'frmUnterlageTitel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 386)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.Column1Label)
        Me.Controls.Add(Me.Column1Box)
        Me.Controls.Add(Me.Column2Label)
        Me.Controls.Add(Me.Column2Box)
        Me.Controls.Add(Me.Column3Label)
        Me.Controls.Add(Me.Column3Box)
        Me.Controls.Add(Me.Column4Label)
        Me.Controls.Add(Me.Column4Box)
        Me.Controls.Add(Me.Column5Label)
        Me.Controls.Add(Me.Column5Box)
        Me.Controls.Add(Me.Column6Label)
        Me.Controls.Add(Me.Column6Box)
        Me.Controls.Add(Me.Column7Label)
        Me.Controls.Add(Me.Column7Box)
        Me.Controls.Add(Me.About1Label)
        Me.Controls.Add(Me.About1Box)
        Me.Controls.Add(Me.FreeTextLabel)
        Me.Controls.Add(Me.FreeTextBox)
        Me.Controls.Add(Me.About2Label)
        Me.Controls.Add(Me.About2Box)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.AbortButton
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmUnterlageTitel"
        Me.Text = "Überschriften"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents Column1Label As System.Windows.Forms.Label
    Friend WithEvents Column1Box As System.Windows.Forms.TextBox
    Friend WithEvents Column2Label As System.Windows.Forms.Label
    Friend WithEvents Column2Box As System.Windows.Forms.TextBox
    Friend WithEvents Column3Label As System.Windows.Forms.Label
    Friend WithEvents Column3Box As System.Windows.Forms.TextBox
    Friend WithEvents Column4Label As System.Windows.Forms.Label
    Friend WithEvents Column4Box As System.Windows.Forms.TextBox
    Friend WithEvents Column5Label As System.Windows.Forms.Label
    Friend WithEvents Column5Box As System.Windows.Forms.TextBox
    Friend WithEvents Column6Label As System.Windows.Forms.Label
    Friend WithEvents Column6Box As System.Windows.Forms.TextBox
    Friend WithEvents Column7Label As System.Windows.Forms.Label
    Friend WithEvents Column7Box As System.Windows.Forms.TextBox
    Friend WithEvents About1Label As System.Windows.Forms.Label
    Friend WithEvents About1Box As System.Windows.Forms.TextBox
    Friend WithEvents FreeTextLabel As System.Windows.Forms.Label
    Friend WithEvents FreeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents About2Label As System.Windows.Forms.Label
    Friend WithEvents About2Box As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button

End Class
