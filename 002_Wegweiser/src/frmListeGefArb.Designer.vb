<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListeGefArb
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
        Me.SelectionGroup = New System.Windows.Forms.GroupBox()
        Me.HelpLink16 = New System.Windows.Forms.Label()
        Me.HelpLink17 = New System.Windows.Forms.Label()
        Me.HelpLink15 = New System.Windows.Forms.Label()
        Me.HelpLink12 = New System.Windows.Forms.Label()
        Me.HelpLink13 = New System.Windows.Forms.Label()
        Me.HelpLink14 = New System.Windows.Forms.Label()
        Me.HelpLink08 = New System.Windows.Forms.Label()
        Me.HelpLink09 = New System.Windows.Forms.Label()
        Me.HelpLink10 = New System.Windows.Forms.Label()
        Me.HelpLink11 = New System.Windows.Forms.Label()
        Me.HelpLink07 = New System.Windows.Forms.Label()
        Me.HelpLink06 = New System.Windows.Forms.Label()
        Me.HelpLink05 = New System.Windows.Forms.Label()
        Me.HelpLink04 = New System.Windows.Forms.Label()
        Me.HelpLink03 = New System.Windows.Forms.Label()
        Me.HelpLink02 = New System.Windows.Forms.Label()
        Me.HelpLink01 = New System.Windows.Forms.Label()
        Me.HelpLink00 = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.SelectionGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectionGroup
        '
        Me.SelectionGroup.BackColor = System.Drawing.Color.White
        Me.SelectionGroup.Controls.Add(Me.HelpLink16)
        Me.SelectionGroup.Controls.Add(Me.HelpLink17)
        Me.SelectionGroup.Controls.Add(Me.HelpLink15)
        Me.SelectionGroup.Controls.Add(Me.HelpLink12)
        Me.SelectionGroup.Controls.Add(Me.HelpLink13)
        Me.SelectionGroup.Controls.Add(Me.HelpLink14)
        Me.SelectionGroup.Controls.Add(Me.HelpLink08)
        Me.SelectionGroup.Controls.Add(Me.HelpLink09)
        Me.SelectionGroup.Controls.Add(Me.HelpLink10)
        Me.SelectionGroup.Controls.Add(Me.HelpLink11)
        Me.SelectionGroup.Controls.Add(Me.HelpLink07)
        Me.SelectionGroup.Controls.Add(Me.HelpLink06)
        Me.SelectionGroup.Controls.Add(Me.HelpLink05)
        Me.SelectionGroup.Controls.Add(Me.HelpLink04)
        Me.SelectionGroup.Controls.Add(Me.HelpLink03)
        Me.SelectionGroup.Controls.Add(Me.HelpLink02)
        Me.SelectionGroup.Controls.Add(Me.HelpLink01)
        Me.SelectionGroup.Controls.Add(Me.HelpLink00)
        Me.SelectionGroup.Location = New System.Drawing.Point(16, 87)
        Me.SelectionGroup.Name = "SelectionGroup"
        Me.SelectionGroup.Size = New System.Drawing.Size(563, 509)
        Me.SelectionGroup.TabIndex = 4
        Me.SelectionGroup.TabStop = False
        Me.SelectionGroup.Text = "Mögliche Freigaben:"
        '
        'HelpLink16
        '
        Me.HelpLink16.AutoSize = True
        Me.HelpLink16.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink16.Location = New System.Drawing.Point(22, 451)
        Me.HelpLink16.Name = "HelpLink16"
        Me.HelpLink16.Size = New System.Drawing.Size(152, 15)
        Me.HelpLink16.TabIndex = 16
        Me.HelpLink16.Text = "SigeKo-Dokumentation"
        '
        'HelpLink17
        '
        Me.HelpLink17.AutoSize = True
        Me.HelpLink17.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink17.Location = New System.Drawing.Point(22, 478)
        Me.HelpLink17.Name = "HelpLink17"
        Me.HelpLink17.Size = New System.Drawing.Size(393, 15)
        Me.HelpLink17.TabIndex = 17
        Me.HelpLink17.Text = "Dokumentation aller durchgeführten Prüfungen und Qualifizierungen"
        '
        'HelpLink15
        '
        Me.HelpLink15.AutoSize = True
        Me.HelpLink15.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink15.Location = New System.Drawing.Point(22, 423)
        Me.HelpLink15.Name = "HelpLink15"
        Me.HelpLink15.Size = New System.Drawing.Size(116, 15)
        Me.HelpLink15.TabIndex = 15
        Me.HelpLink15.Text = "Einsatz von PSA"
        '
        'HelpLink12
        '
        Me.HelpLink12.AutoSize = True
        Me.HelpLink12.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink12.Location = New System.Drawing.Point(22, 344)
        Me.HelpLink12.Name = "HelpLink12"
        Me.HelpLink12.Size = New System.Drawing.Size(372, 15)
        Me.HelpLink12.TabIndex = 12
        Me.HelpLink12.Text = "Gefährdungsbeurteilung Einsatz von PSA gegen Absturz"
        '
        'HelpLink13
        '
        Me.HelpLink13.AutoSize = True
        Me.HelpLink13.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink13.Location = New System.Drawing.Point(22, 372)
        Me.HelpLink13.Name = "HelpLink13"
        Me.HelpLink13.Size = New System.Drawing.Size(306, 15)
        Me.HelpLink13.TabIndex = 13
        Me.HelpLink13.Text = "Gefährdungsbeurteilung Einsatz von Leitern und Gerüsten"
        '
        'HelpLink14
        '
        Me.HelpLink14.AutoSize = True
        Me.HelpLink14.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink14.Location = New System.Drawing.Point(22, 397)
        Me.HelpLink14.Name = "HelpLink14"
        Me.HelpLink14.Size = New System.Drawing.Size(150, 15)
        Me.HelpLink14.TabIndex = 14
        Me.HelpLink14.Text = "Hände- / Hautschutzplan"
        '
        'HelpLink08
        '
        Me.HelpLink08.AutoSize = True
        Me.HelpLink08.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink08.Location = New System.Drawing.Point(22, 237)
        Me.HelpLink08.Name = "HelpLink08"
        Me.HelpLink08.Size = New System.Drawing.Size(184, 15)
        Me.HelpLink08.TabIndex = 8
        Me.HelpLink08.Text = "Erstellung von Notfallplänen"
        '
        'HelpLink09
        '
        Me.HelpLink09.AutoSize = True
        Me.HelpLink09.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink09.Location = New System.Drawing.Point(22, 264)
        Me.HelpLink09.Name = "HelpLink09"
        Me.HelpLink09.Size = New System.Drawing.Size(223, 15)
        Me.HelpLink09.TabIndex = 9
        Me.HelpLink09.Text = "Einsatz Flucht- und Rettungsgeräte"
        '
        'HelpLink10
        '
        Me.HelpLink10.AutoSize = True
        Me.HelpLink10.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink10.Location = New System.Drawing.Point(22, 290)
        Me.HelpLink10.Name = "HelpLink10"
        Me.HelpLink10.Size = New System.Drawing.Size(221, 15)
        Me.HelpLink10.TabIndex = 10
        Me.HelpLink10.Text = "Gefährdungsbeurteilung BaustellenVO"
        '
        'HelpLink11
        '
        Me.HelpLink11.AutoSize = True
        Me.HelpLink11.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink11.Location = New System.Drawing.Point(22, 317)
        Me.HelpLink11.Name = "HelpLink11"
        Me.HelpLink11.Size = New System.Drawing.Size(378, 15)
        Me.HelpLink11.TabIndex = 11
        Me.HelpLink11.Text = "Durchführung gesetzlich vorgeschriebener Prüfungen "
        '
        'HelpLink07
        '
        Me.HelpLink07.AutoSize = True
        Me.HelpLink07.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink07.Location = New System.Drawing.Point(22, 210)
        Me.HelpLink07.Name = "HelpLink07"
        Me.HelpLink07.Size = New System.Drawing.Size(270, 15)
        Me.HelpLink07.TabIndex = 7
        Me.HelpLink07.Text = "Durchführung von Unterweisungen"
        '
        'HelpLink06
        '
        Me.HelpLink06.AutoSize = True
        Me.HelpLink06.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink06.Location = New System.Drawing.Point(22, 183)
        Me.HelpLink06.Name = "HelpLink06"
        Me.HelpLink06.Size = New System.Drawing.Size(227, 15)
        Me.HelpLink06.TabIndex = 6
        Me.HelpLink06.Text = "Rechenprogramm zur Statik von "
        '
        'HelpLink05
        '
        Me.HelpLink05.AutoSize = True
        Me.HelpLink05.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink05.Location = New System.Drawing.Point(22, 156)
        Me.HelpLink05.Name = "HelpLink05"
        Me.HelpLink05.Size = New System.Drawing.Size(219, 15)
        Me.HelpLink05.TabIndex = 5
        Me.HelpLink05.Text = "Geotechnische Rechenprogramme"
        '
        'HelpLink04
        '
        Me.HelpLink04.AutoSize = True
        Me.HelpLink04.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink04.Location = New System.Drawing.Point(22, 130)
        Me.HelpLink04.Name = "HelpLink04"
        Me.HelpLink04.Size = New System.Drawing.Size(219, 15)
        Me.HelpLink04.TabIndex = 4
        Me.HelpLink04.Text = "Dokumentation FLL Baumkontrolle"
        '
        'HelpLink03
        '
        Me.HelpLink03.AutoSize = True
        Me.HelpLink03.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink03.Location = New System.Drawing.Point(22, 103)
        Me.HelpLink03.Name = "HelpLink03"
        Me.HelpLink03.Size = New System.Drawing.Size(247, 15)
        Me.HelpLink03.TabIndex = 3
        Me.HelpLink03.Text = "Videoüberwachung von Baugruben"
        '
        'HelpLink02
        '
        Me.HelpLink02.AutoSize = True
        Me.HelpLink02.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink02.Location = New System.Drawing.Point(22, 76)
        Me.HelpLink02.Name = "HelpLink02"
        Me.HelpLink02.Size = New System.Drawing.Size(346, 15)
        Me.HelpLink02.TabIndex = 2
        Me.HelpLink02.Text = "Dokumentation Einweisungen und Unterrichtungen"
        '
        'HelpLink01
        '
        Me.HelpLink01.AutoSize = True
        Me.HelpLink01.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink01.Location = New System.Drawing.Point(22, 48)
        Me.HelpLink01.Name = "HelpLink01"
        Me.HelpLink01.Size = New System.Drawing.Size(387, 15)
        Me.HelpLink01.TabIndex = 1
        Me.HelpLink01.Text = "Zeichnen und Bearbeiten von Lagepläne und Grundrissen"
        '
        'HelpLink00
        '
        Me.HelpLink00.AutoSize = True
        Me.HelpLink00.ForeColor = System.Drawing.Color.Blue
        Me.HelpLink00.Location = New System.Drawing.Point(22, 22)
        Me.HelpLink00.Name = "HelpLink00"
        Me.HelpLink00.Size = New System.Drawing.Size(221, 15)
        Me.HelpLink00.TabIndex = 0
        Me.HelpLink00.Text = "Digitaler Bautagesbericht"
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.ForeColor = System.Drawing.Color.Black
        Me.HintLabel.Location = New System.Drawing.Point(15, 59)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Size = New System.Drawing.Size(474, 15)
        Me.HintLabel.TabIndex = 3
        Me.HintLabel.Text = "Bitte wählen Sie zwischen folgenden Einsatzbereichen aus, die häufig benötigt wer" & _
    "den:"
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.Location = New System.Drawing.Point(405, 602)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(175, 32)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "OK"
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'DesignButton
        '
        Me.DesignButton.Location = New System.Drawing.Point(323, 13)
        Me.DesignButton.Name = "DesignButton"
        Me.DesignButton.Size = New System.Drawing.Size(27, 27)
        Me.DesignButton.TabIndex = 1
        Me.DesignButton.Text = "A"
        Me.DesignButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(294, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Häufig benötigte Einsatzbereiche"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.HeaderPanel.Location = New System.Drawing.Point(486, 7)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(93, 46)
        Me.HeaderPanel.TabIndex = 2
        '
        'frmListeGefArb
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(594, 643)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.SelectionGroup)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmReportDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListeGefArb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Häufig benötigte Gefährdungsbeurteilungen"
        Me.SelectionGroup.ResumeLayout(False)
        Me.SelectionGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SelectionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents DesignButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents HelpLink08 As System.Windows.Forms.Label
    Friend WithEvents HelpLink09 As System.Windows.Forms.Label
    Friend WithEvents HelpLink10 As System.Windows.Forms.Label
    Friend WithEvents HelpLink11 As System.Windows.Forms.Label
    Friend WithEvents HelpLink07 As System.Windows.Forms.Label
    Friend WithEvents HelpLink06 As System.Windows.Forms.Label
    Friend WithEvents HelpLink05 As System.Windows.Forms.Label
    Friend WithEvents HelpLink04 As System.Windows.Forms.Label
    Friend WithEvents HelpLink03 As System.Windows.Forms.Label
    Friend WithEvents HelpLink02 As System.Windows.Forms.Label
    Friend WithEvents HelpLink01 As System.Windows.Forms.Label
    Friend WithEvents HelpLink00 As System.Windows.Forms.Label
    Friend WithEvents HelpLink16 As System.Windows.Forms.Label
    Friend WithEvents HelpLink17 As System.Windows.Forms.Label
    Friend WithEvents HelpLink15 As System.Windows.Forms.Label
    Friend WithEvents HelpLink12 As System.Windows.Forms.Label
    Friend WithEvents HelpLink13 As System.Windows.Forms.Label
    Friend WithEvents HelpLink14 As System.Windows.Forms.Label
End Class
