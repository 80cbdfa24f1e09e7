<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUsrGrpMngr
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
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.RightsButton = New System.Windows.Forms.Button()
        Me.ButtonPanel = New Wegweiser.jvZweiButtons()
        Me.SuspendLayout()
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 8)
        Me.JvCboNavII1.Size = New System.Drawing.Size(400, 28)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 40)
        Me.TitleLabel.Size = New System.Drawing.Size(460, 22)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.TabIndex = 1
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(12, 70)
        Me.NameLabel.Text = "Bezeichnung*"
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.TabIndex = 2
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(12, 88)
        Me.NameBox.Size = New System.Drawing.Size(460, 23)
        Me.NameBox.Name = "txtname"
        Me.NameBox.TabIndex = 3
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 118)
        Me.DescriptionLabel.Text = "Beschreibung"
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.TabIndex = 4
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(12, 136)
        Me.DescriptionBox.Multiline = True
        Me.DescriptionBox.Size = New System.Drawing.Size(460, 70)
        Me.DescriptionBox.Name = "txtBeschreibung"
        Me.DescriptionBox.TabIndex = 5
        '
        'RightsButton
        '
        Me.RightsButton.Location = New System.Drawing.Point(12, 216)
        Me.RightsButton.Size = New System.Drawing.Size(130, 26)
        Me.RightsButton.Text = "&Rechte ..."
        Me.RightsButton.UseVisualStyleBackColor = True
        Me.RightsButton.Name = "RightsButton"
        Me.RightsButton.TabIndex = 6
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Location = New System.Drawing.Point(119, 256)
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.TabIndex = 7
        '
        'frmUsrGrpMngr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 300)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.DescriptionBox)
        Me.Controls.Add(Me.RightsButton)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmUsrGrpMngr"
        Me.Text = "Benutzergruppe"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents JvCboNavII1 As Wegweiser.jvCboNavII
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents RightsButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPanel As Wegweiser.jvZweiButtons

End Class
