<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Stammdatenfenster
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.TitleLabel = New TitleLabelControl()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.RemarkLabel = New System.Windows.Forms.Label()
        Me.RemarkBox = New System.Windows.Forms.TextBox()
        Me.ButtonPanel = New jvZweiButtons()
        Me.SuspendLayout()
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 12)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(12, 44)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(420, 26)
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(12, 82)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Text = "Bezeichnung"
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(12, 100)
        Me.NameBox.MaxLength = 100
        Me.NameBox.Name = "NameBox"
        Me.NameBox.Size = New System.Drawing.Size(420, 21)
        Me.NameBox.TabIndex = 0
        '
        'RemarkLabel
        '
        Me.RemarkLabel.AutoSize = True
        Me.RemarkLabel.Location = New System.Drawing.Point(12, 130)
        Me.RemarkLabel.Name = "RemarkLabel"
        Me.RemarkLabel.Text = "Sonstiges"
        '
        'RemarkBox
        '
        Me.RemarkBox.Location = New System.Drawing.Point(12, 148)
        Me.RemarkBox.MaxLength = 255
        Me.RemarkBox.Multiline = True
        Me.RemarkBox.Name = "RemarkBox"
        Me.RemarkBox.Size = New System.Drawing.Size(420, 70)
        Me.RemarkBox.TabIndex = 1
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Location = New System.Drawing.Point(82, 250)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 34)
        Me.ButtonPanel.TabIndex = 2
        '
        'Stammdatenfenster
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 300)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.RemarkBox)
        Me.Controls.Add(Me.RemarkLabel)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents RemarkLabel As System.Windows.Forms.Label
    Friend WithEvents RemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonPanel As jvZweiButtons

End Class
