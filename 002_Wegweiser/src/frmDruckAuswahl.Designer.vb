<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDruckAuswahl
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
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.txtVerz = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(12, 12)
        Me.InfoLabel.Text = "Die Karteikarten werden in dieses Verzeichnis ausgegeben:"
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.TabIndex = 0
        '
        'txtVerz
        '
        Me.txtVerz.Location = New System.Drawing.Point(12, 34)
        Me.txtVerz.Size = New System.Drawing.Size(360, 23)
        Me.txtVerz.Name = "txtVerz"
        Me.txtVerz.TabIndex = 1
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(378, 33)
        Me.BrowseButton.Size = New System.Drawing.Size(34, 25)
        Me.BrowseButton.Text = "..."
        Me.BrowseButton.UseVisualStyleBackColor = True
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(186, 72)
        Me.OkButton.Size = New System.Drawing.Size(110, 26)
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        Me.OkButton.Name = "OkButton"
        Me.OkButton.TabIndex = 3
        '
        'AbortButton
        '
        Me.AbortButton.Location = New System.Drawing.Point(302, 72)
        Me.AbortButton.Size = New System.Drawing.Size(110, 26)
        Me.AbortButton.Text = "Abbrechen"
        Me.AbortButton.UseVisualStyleBackColor = True
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.TabIndex = 4
        '
        'FolderDialog
        '
        '
        'frmDruckAuswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 110)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.txtVerz)
        Me.Controls.Add(Me.BrowseButton)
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
        Me.Name = "frmDruckAuswahl"
        Me.Text = "Drucken"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents txtVerz As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog

End Class
