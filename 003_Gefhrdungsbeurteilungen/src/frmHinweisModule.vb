Imports lorreVel

''' <summary>
''' Hinweis beim Öffnen des Gefährdungsfensters, wenn noch eine ältere Programmversion installiert ist: die
''' Module haben sich seitdem geändert. Wie frmMutterschutzHinweis lässt er sich für die Zukunft abschalten
''' (My.Settings.gShowModChanged, das das Gefährdungsfenster vor dem Anzeigen liest).
''' </summary>
Public Class frmHinweisModule
    Inherits System.Windows.Forms.Form

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents DontShowCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.DontShowCheckBox = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(14, 18)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Geänderte Module"
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(14, 48)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(440, 60)
        Me.InfoLabel.TabIndex = 1
        Me.InfoLabel.Text = "Auf diesem Rechner ist noch eine ältere Programmversion installiert. Die Module der Gefährdungsbeurteilung haben sich seit dieser Version geändert."
        '
        'DontShowCheckBox
        '
        Me.DontShowCheckBox.AutoSize = True
        Me.DontShowCheckBox.Location = New System.Drawing.Point(16, 124)
        Me.DontShowCheckBox.Name = "DontShowCheckBox"
        Me.DontShowCheckBox.TabIndex = 2
        Me.DontShowCheckBox.Text = "Diesen Hinweis in Zukunft nicht mehr einblenden"
        Me.DontShowCheckBox.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(354, 118)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(100, 28)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'frmHinweisModule
        '
        Me.AcceptButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(470, 160)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.DontShowCheckBox)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHinweisModule"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Module"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DontShowCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DontShowCheckBox.CheckedChanged
        My.Settings.gShowModChanged = Not DontShowCheckBox.Checked
        My.Settings.Save()
    End Sub

End Class
