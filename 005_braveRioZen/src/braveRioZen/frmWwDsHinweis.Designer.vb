Namespace braveRioZen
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
        Me.BodyLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.SectionHeadingLabel = New System.Windows.Forms.Label()
        Me.FirstWebLink = New System.Windows.Forms.LinkLabel()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.SectionHeadingTwoLabel = New System.Windows.Forms.Label()
        Me.SecondWebLink = New System.Windows.Forms.LinkLabel()
        Me.ListLabel = New System.Windows.Forms.Label()
        Me.SectionHeadingThreeLabel = New System.Windows.Forms.Label()
        Me.IntroLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(484, 479)
        Me.OkButton.Name = "btnOK"
        Me.OkButton.Size = New System.Drawing.Size(75, 25)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "&OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.BodyLabel.AutoSize = True
        Me.BodyLabel.BackColor = System.Drawing.Color.Transparent
        Me.BodyLabel.Location = New System.Drawing.Point(12, 369)
        Me.BodyLabel.Name = "Label5"
        Me.BodyLabel.Size = New System.Drawing.Size(512, 112)
        Me.BodyLabel.TabIndex = 124
        Me.BodyLabel.Text = resources.GetString("Label5.Text")
        '
        'Label6
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 351)
        Me.TitleLabel.Name = "Label6"
        Me.TitleLabel.Size = New System.Drawing.Size(366, 18)
        Me.TitleLabel.TabIndex = 123
        Me.TitleLabel.Text = "Erläuterung und Lizenzbestimmungen"
        '
        'Label11
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(12, 303)
        Me.NoteLabel.Name = "Label11"
        Me.NoteLabel.Size = New System.Drawing.Size(471, 28)
        Me.NoteLabel.TabIndex = 130
        Me.NoteLabel.Text = "Die neue Version kann jederzeit bei uns kostenlos bezogen werden."
        '
        'Label12
        '
        Me.SectionHeadingLabel.AutoSize = True
        Me.SectionHeadingLabel.BackColor = System.Drawing.Color.Transparent
        Me.SectionHeadingLabel.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.SectionHeadingLabel.Location = New System.Drawing.Point(12, 285)
        Me.SectionHeadingLabel.Name = "Label12"
        Me.SectionHeadingLabel.Size = New System.Drawing.Size(86, 18)
        Me.SectionHeadingLabel.TabIndex = 129
        Me.SectionHeadingLabel.Text = "Aktualisierung"
        '
        'LinkLabel1
        '
        Me.FirstWebLink.AutoSize = True
        Me.FirstWebLink.BackColor = System.Drawing.Color.Transparent
        Me.FirstWebLink.Location = New System.Drawing.Point(12, 252)
        Me.FirstWebLink.Name = "LinkLabel1"
        Me.FirstWebLink.Size = New System.Drawing.Size(146, 14)
        Me.FirstWebLink.TabIndex = 131
        Me.FirstWebLink.TabStop = True
        Me.FirstWebLink.Text = "www.anbieter-portal.example/produkt"
        '
        'Label9
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Location = New System.Drawing.Point(12, 221)
        Me.DetailLabel.Name = "Label9"
        Me.DetailLabel.Size = New System.Drawing.Size(507, 28)
        Me.DetailLabel.TabIndex = 128
        Me.DetailLabel.Text = "Die aktuelle Version kann auf unserer Homepage kostenlos bezogen werden."
        '
        'Label10
        '
        Me.SectionHeadingTwoLabel.AutoSize = True
        Me.SectionHeadingTwoLabel.BackColor = System.Drawing.Color.Transparent
        Me.SectionHeadingTwoLabel.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.SectionHeadingTwoLabel.Location = New System.Drawing.Point(12, 203)
        Me.SectionHeadingTwoLabel.Name = "Label10"
        Me.SectionHeadingTwoLabel.Size = New System.Drawing.Size(177, 18)
        Me.SectionHeadingTwoLabel.TabIndex = 127
        Me.SectionHeadingTwoLabel.Text = "Lizenzbestimmungen"
        '
        'LinkLabel2
        '
        Me.SecondWebLink.AutoSize = True
        Me.SecondWebLink.BackColor = System.Drawing.Color.Transparent
        Me.SecondWebLink.Location = New System.Drawing.Point(12, 170)
        Me.SecondWebLink.Name = "LinkLabel2"
        Me.SecondWebLink.Size = New System.Drawing.Size(101, 14)
        Me.SecondWebLink.TabIndex = 132
        Me.SecondWebLink.TabStop = True
        Me.SecondWebLink.Text = "www.produkt-info.example"
        '
        'Label7
        '
        Me.ListLabel.AutoSize = True
        Me.ListLabel.BackColor = System.Drawing.Color.Transparent
        Me.ListLabel.Location = New System.Drawing.Point(12, 97)
        Me.ListLabel.Name = "Label7"
        Me.ListLabel.Size = New System.Drawing.Size(144, 70)
        Me.ListLabel.TabIndex = 126
        Me.ListLabel.Text = "zusätzlich kann dort der aktuelle Support für aktuelle Versionen bezogen werden."
        '
        'Label8
        '
        Me.SectionHeadingThreeLabel.AutoSize = True
        Me.SectionHeadingThreeLabel.BackColor = System.Drawing.Color.Transparent
        Me.SectionHeadingThreeLabel.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.SectionHeadingThreeLabel.Location = New System.Drawing.Point(12, 79)
        Me.SectionHeadingThreeLabel.Name = "Label8"
        Me.SectionHeadingThreeLabel.Size = New System.Drawing.Size(157, 18)
        Me.SectionHeadingThreeLabel.TabIndex = 125
        Me.SectionHeadingThreeLabel.Text = "Weitere Informationen"
        '
        'Label4
        '
        Me.IntroLabel.AutoSize = True
        Me.IntroLabel.BackColor = System.Drawing.Color.Transparent
        Me.IntroLabel.Location = New System.Drawing.Point(12, 36)
        Me.IntroLabel.Name = "Label4"
        Me.IntroLabel.Size = New System.Drawing.Size(501, 28)
        Me.IntroLabel.TabIndex = 122
        Me.IntroLabel.Text = "Sie benutzen einen braveRio-Arbeitsablauf bei dem ein neuere Version erforderlich i" & _
    "st."
        '
        'Label2
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 18)
        Me.HeaderLabel.Name = "Label2"
        Me.HeaderLabel.Size = New System.Drawing.Size(157, 18)
        Me.HeaderLabel.TabIndex = 3
        Me.HeaderLabel.Text = "Versionsinformation"
        '
        'frmWwDsHinweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(575, 516)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.SecondWebLink)
        Me.Controls.Add(Me.FirstWebLink)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.SectionHeadingLabel)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.SectionHeadingTwoLabel)
        Me.Controls.Add(Me.ListLabel)
        Me.Controls.Add(Me.SectionHeadingThreeLabel)
        Me.Controls.Add(Me.BodyLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.IntroLabel)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWwDsHinweis"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ausstehende Updates"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents BodyLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents SectionHeadingLabel As System.Windows.Forms.Label
    Friend WithEvents FirstWebLink As System.Windows.Forms.LinkLabel
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents SectionHeadingTwoLabel As System.Windows.Forms.Label
    Friend WithEvents SecondWebLink As System.Windows.Forms.LinkLabel
    Friend WithEvents ListLabel As System.Windows.Forms.Label
    Friend WithEvents SectionHeadingThreeLabel As System.Windows.Forms.Label
    Friend WithEvents IntroLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
End Class
End Namespace
