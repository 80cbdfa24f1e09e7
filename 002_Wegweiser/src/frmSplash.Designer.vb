<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.ProductLabel = New System.Windows.Forms.Label()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.ForeColor = System.Drawing.Color.MediumBlue
        Me.TitleLabel.Location = New System.Drawing.Point(64, 130)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(476, 37)
        Me.TitleLabel.TabIndex = 93
        Me.TitleLabel.Text = "Wegweiser - BGMW APP"
        '
        'LogoPanel
        '
        Me.LogoPanel.BackColor = System.Drawing.Color.Transparent
        Me.LogoPanel.BackgroundImage = My.Resources.Resources.vwz
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPanel.Location = New System.Drawing.Point(535, 19)
        Me.LogoPanel.Name = "LogoPanel"
        Me.LogoPanel.Size = New System.Drawing.Size(92, 46)
        Me.LogoPanel.TabIndex = 103
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SubtitleLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.SubtitleLabel.Location = New System.Drawing.Point(346, 299)
        Me.SubtitleLabel.Name = "SubtitleLabel"
        Me.SubtitleLabel.Size = New System.Drawing.Size(232, 19)
        Me.SubtitleLabel.TabIndex = 108
        Me.SubtitleLabel.Text = "Die Gefährdungsdatenbank"
        '
        'ProductLabel
        '
        Me.ProductLabel.AutoSize = True
        Me.ProductLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProductLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ProductLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ProductLabel.Location = New System.Drawing.Point(19, 22)
        Me.ProductLabel.Name = "ProductLabel"
        Me.ProductLabel.Size = New System.Drawing.Size(161, 19)
        Me.ProductLabel.TabIndex = 109
        Me.ProductLabel.Text = "Einfach und effizient"
        '
        'FooterPanel
        '
        Me.FooterPanel.BackColor = System.Drawing.Color.Transparent
        Me.FooterPanel.BackgroundImage = My.Resources.Resources.vwz
        Me.FooterPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.FooterPanel.Location = New System.Drawing.Point(-28, 205)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(253, 133)
        Me.FooterPanel.TabIndex = 104
        '
        'ScaleLabel
        '
        Me.ScaleLabel.Location = New System.Drawing.Point(206, 62)
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.Size = New System.Drawing.Size(212, 62)
        Me.ScaleLabel.TabIndex = 110
        Me.ScaleLabel.Text = "%UPDATE%"
        Me.ScaleLabel.Visible = False
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(646, 361)
        Me.Controls.Add(Me.ScaleLabel)
        Me.Controls.Add(Me.ProductLabel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.FooterPanel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = My.MySettings.Default.frmAushang
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About Wegweiser - BGMW App"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents ProductLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents ScaleLabel As System.Windows.Forms.Label

End Class
