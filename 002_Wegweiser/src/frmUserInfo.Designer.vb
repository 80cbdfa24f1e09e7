<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUserInfo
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
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ThemeLabel = New System.Windows.Forms.Label()
        Me.HelpLink = New System.Windows.Forms.LinkLabel()
        Me.DontShowCheck = New System.Windows.Forms.CheckBox()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(12, 10)
        Me.TitleLabel.Text = "Hinweis zum gewählten Bereich:"
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.TabIndex = 0
        '
        'ThemeLabel
        '
        Me.ThemeLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ThemeLabel.Location = New System.Drawing.Point(12, 32)
        Me.ThemeLabel.Size = New System.Drawing.Size(400, 40)
        Me.ThemeLabel.Name = "ThemeLabel"
        Me.ThemeLabel.TabIndex = 1
        '
        'HelpLink
        '
        Me.HelpLink.AutoSize = True
        Me.HelpLink.Location = New System.Drawing.Point(12, 80)
        Me.HelpLink.Text = "Beschreibung in der Hilfe öffnen"
        Me.HelpLink.Name = "HelpLink"
        Me.HelpLink.TabIndex = 2
        '
        'DontShowCheck
        '
        Me.DontShowCheck.AutoSize = True
        Me.DontShowCheck.Location = New System.Drawing.Point(12, 110)
        Me.DontShowCheck.Text = "Diesen Hinweis nicht mehr anzeigen"
        Me.DontShowCheck.Name = "DontShowCheck"
        Me.DontShowCheck.TabIndex = 3
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(302, 140)
        Me.CloseButton.Size = New System.Drawing.Size(110, 26)
        Me.CloseButton.Text = "&Schließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 4
        '
        'frmUserInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 178)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ThemeLabel)
        Me.Controls.Add(Me.HelpLink)
        Me.Controls.Add(Me.DontShowCheck)
        Me.Controls.Add(Me.CloseButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Name = "frmUserInfo"
        Me.Text = "Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ThemeLabel As System.Windows.Forms.Label
    Friend WithEvents HelpLink As System.Windows.Forms.LinkLabel
    Friend WithEvents DontShowCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button

End Class
