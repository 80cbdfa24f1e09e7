<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWwDsHinweis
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWwDsHinweis))
        Me.OkButton = New System.Windows.Forms.Button()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.HeadingLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.SubheadingLabel = New System.Windows.Forms.Label()
        Me.FirstLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.SectionLabel = New System.Windows.Forms.Label()
        Me.SecondLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.IntroLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(565, 513)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(87, 27)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'LogoPicture
        '
        Me.LogoPicture.BackColor = System.Drawing.Color.Transparent
        Me.LogoPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoPicture.Image = CType(resources.GetObject("BildRab10.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(603, 13)
        Me.LogoPicture.Name = "BildRab10"
        Me.LogoPicture.Size = New System.Drawing.Size(38, 37)
        Me.LogoPicture.TabIndex = 119
        Me.LogoPicture.TabStop = False
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(14, 395)
        Me.DescriptionLabel.Name = "Label5"
        Me.DescriptionLabel.Size = New System.Drawing.Size(587, 120)
        Me.DescriptionLabel.TabIndex = 124
        Me.DescriptionLabel.Text = resources.GetString("Label5.Text")
        '
        'HeadingLabel
        '
        Me.HeadingLabel.AutoSize = True
        Me.HeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingLabel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.HeadingLabel.Location = New System.Drawing.Point(14, 376)
        Me.HeadingLabel.Name = "Label6"
        Me.HeadingLabel.Size = New System.Drawing.Size(366, 18)
        Me.HeadingLabel.TabIndex = 123
        Me.HeadingLabel.Text = "Wegweiser-Modul im Gesundheitsschutz-Portal (als Add-On)"
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(14, 325)
        Me.NoteLabel.Name = "Label11"
        Me.NoteLabel.Size = New System.Drawing.Size(532, 30)
        Me.NoteLabel.TabIndex = 130
        Me.NoteLabel.Text = "Seit den 2010-er Jahren arbeitet die GALDETRO mit uns an Kosten- und Ressourcen-spa" & _
            "renden Modulen, die wir als Add-On direkt im jeweiligen Gesundheitsschutz-Portal" & _
            " der GALDETRO zur Verfügung stellen."
        '
        'SubheadingLabel
        '
        Me.SubheadingLabel.AutoSize = True
        Me.SubheadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubheadingLabel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.SubheadingLabel.Location = New System.Drawing.Point(14, 305)
        Me.SubheadingLabel.Name = "Label12"
        Me.SubheadingLabel.Size = New System.Drawing.Size(86, 18)
        Me.SubheadingLabel.TabIndex = 129
        Me.SubheadingLabel.Text = "Hintergrund"
        '
        'FirstLinkLabel
        '
        Me.FirstLinkLabel.AutoSize = True
        Me.FirstLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstLinkLabel.Location = New System.Drawing.Point(14, 270)
        Me.FirstLinkLabel.Name = "LinkLabel1"
        Me.FirstLinkLabel.Size = New System.Drawing.Size(165, 15)
        Me.FirstLinkLabel.TabIndex = 131
        Me.FirstLinkLabel.TabStop = True
        Me.FirstLinkLabel.Text = "https://www.partner-info.example/"
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Location = New System.Drawing.Point(14, 237)
        Me.DetailLabel.Name = "Label9"
        Me.DetailLabel.Size = New System.Drawing.Size(576, 30)
        Me.DetailLabel.TabIndex = 128
        Me.DetailLabel.Text = resources.GetString("Label9.Text")
        '
        'SectionLabel
        '
        Me.SectionLabel.AutoSize = True
        Me.SectionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SectionLabel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.SectionLabel.Location = New System.Drawing.Point(14, 217)
        Me.SectionLabel.Name = "Label10"
        Me.SectionLabel.Size = New System.Drawing.Size(177, 18)
        Me.SectionLabel.TabIndex = 127
        Me.SectionLabel.Text = "Informationen der GALDETRO"
        '
        'SecondLinkLabel
        '
        Me.SecondLinkLabel.AutoSize = True
        Me.SecondLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondLinkLabel.Location = New System.Drawing.Point(14, 182)
        Me.SecondLinkLabel.Name = "LinkLabel2"
        Me.SecondLinkLabel.Size = New System.Drawing.Size(116, 15)
        Me.SecondLinkLabel.TabIndex = 132
        Me.SecondLinkLabel.TabStop = True
        Me.SecondLinkLabel.Text = "www.partner-site.example"
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Location = New System.Drawing.Point(14, 104)
        Me.InfoLabel.Name = "Label7"
        Me.InfoLabel.Size = New System.Drawing.Size(162, 75)
        Me.InfoLabel.TabIndex = 126
        Me.InfoLabel.Text = "Die Software kann sowohl im Stand-Alone, also auf Ihrem PC, als auch im Portal d" & _
            "er GALDETRO (partner-site.example) in der Gefährdungsbeurteilung und in der Unfallerk" & _
            "lärung eingesetzt werden."
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.TitleLabel.Location = New System.Drawing.Point(14, 85)
        Me.TitleLabel.Name = "Label8"
        Me.TitleLabel.Size = New System.Drawing.Size(157, 18)
        Me.TitleLabel.TabIndex = 125
        Me.TitleLabel.Text = "Wegweiser-Herausgabe"
        '
        'IntroLabel
        '
        Me.IntroLabel.AutoSize = True
        Me.IntroLabel.BackColor = System.Drawing.Color.Transparent
        Me.IntroLabel.Location = New System.Drawing.Point(14, 39)
        Me.IntroLabel.Name = "Label4"
        Me.IntroLabel.Size = New System.Drawing.Size(562, 30)
        Me.IntroLabel.TabIndex = 122
        Me.IntroLabel.Text = "Daher wurde auch der GALDETRO der Wegweiser angeboten. Weil wir mit unserer Arbeit " & _
            "auf die Vorschläge und Wünsche der GALDETRO eingehen, wurde folgende Lösung verein" & _
            "bart."
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.HeaderLabel.Location = New System.Drawing.Point(14, 19)
        Me.HeaderLabel.Name = "Label2"
        Me.HeaderLabel.Size = New System.Drawing.Size(157, 18)
        Me.HeaderLabel.TabIndex = 3
        Me.HeaderLabel.Text = "Kooperation GALDETRO"
        '
        'frmWwDsHinweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(671, 553)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.SecondLinkLabel)
        Me.Controls.Add(Me.FirstLinkLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.SubheadingLabel)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.SectionLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.HeadingLabel)
        Me.Controls.Add(Me.IntroLabel)
        Me.Controls.Add(Me.LogoPicture)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWwDsHinweis"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Was ist ein Wegweiser ?"
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents HeadingLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents SubheadingLabel As System.Windows.Forms.Label
    Friend WithEvents FirstLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents SectionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents IntroLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
End Class
