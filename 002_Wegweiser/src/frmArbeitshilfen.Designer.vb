<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArbeitshilfen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArbeitshilfen))
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.FirstOptionButton = New System.Windows.Forms.Button()
        Me.LaunchButton = New System.Windows.Forms.Button()
        Me.ContentGroup = New System.Windows.Forms.GroupBox()
        Me.LaunchGroup = New System.Windows.Forms.GroupBox()
        Me.LaunchIconPictureBox = New System.Windows.Forms.PictureBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FifthOptionButton = New System.Windows.Forms.Button()
        Me.FourthOptionButton = New System.Windows.Forms.Button()
        Me.ThirdOptionButton = New System.Windows.Forms.Button()
        Me.OptionIconPictureBox = New System.Windows.Forms.PictureBox()
        Me.SecondOptionButton = New System.Windows.Forms.Button()
        Me.HelpPictureBox = New System.Windows.Forms.PictureBox()
        Me.FilmPictureBox = New System.Windows.Forms.PictureBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContentGroup.SuspendLayout()
        Me.LaunchGroup.SuspendLayout()
        CType(Me.LaunchIconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.OptionIconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FilmPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 11)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(158, 16)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Logo nicht gefunden"
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(202, 367)
        Me.CloseButton.Name = "btnClose"
        Me.CloseButton.Size = New System.Drawing.Size(175, 32)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "&Schließen"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'LogoPanel
        '
        Me.LogoPanel.BackColor = System.Drawing.Color.Transparent
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPanel.Location = New System.Drawing.Point(294, 0)
        Me.LogoPanel.Name = "Panel2"
        Me.LogoPanel.Size = New System.Drawing.Size(80, 40)
        Me.LogoPanel.TabIndex = 1
        '
        'FirstOptionButton
        '
        Me.FirstOptionButton.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOptionButton.Location = New System.Drawing.Point(57, 20)
        Me.FirstOptionButton.Name = "Button1"
        Me.FirstOptionButton.Size = New System.Drawing.Size(251, 25)
        Me.FirstOptionButton.TabIndex = 0
        Me.FirstOptionButton.Text = "Hinweis zur korrekten Anwendung"
        Me.FirstOptionButton.UseVisualStyleBackColor = True
        '
        'LaunchButton
        '
        Me.LaunchButton.BackColor = System.Drawing.SystemColors.Control
        Me.LaunchButton.Location = New System.Drawing.Point(57, 20)
        Me.LaunchButton.Name = "Button6"
        Me.LaunchButton.Size = New System.Drawing.Size(251, 25)
        Me.LaunchButton.TabIndex = 0
        Me.LaunchButton.Text = "Alte TORNEVEX-Workshops"
        Me.LaunchButton.UseVisualStyleBackColor = True
        '
        'ContentGroup
        '
        Me.ContentGroup.BackColor = System.Drawing.Color.Transparent
        Me.ContentGroup.Controls.Add(Me.LaunchGroup)
        Me.ContentGroup.Controls.Add(Me.OptionsGroup)
        Me.ContentGroup.Location = New System.Drawing.Point(15, 59)
        Me.ContentGroup.Name = "GroupBox1"
        Me.ContentGroup.Size = New System.Drawing.Size(360, 299)
        Me.ContentGroup.TabIndex = 2
        Me.ContentGroup.TabStop = False
        '
        'LaunchGroup
        '
        Me.LaunchGroup.BackColor = System.Drawing.Color.Transparent
        Me.LaunchGroup.Controls.Add(Me.LaunchIconPictureBox)
        Me.LaunchGroup.Controls.Add(Me.LaunchButton)
        Me.LaunchGroup.Location = New System.Drawing.Point(15, 216)
        Me.LaunchGroup.Name = "GroupBox3"
        Me.LaunchGroup.Size = New System.Drawing.Size(327, 59)
        Me.LaunchGroup.TabIndex = 1
        Me.LaunchGroup.TabStop = False
        '
        'LaunchIconPictureBox
        '
        Me.LaunchIconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.LaunchIconPictureBox.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.LaunchIconPictureBox.Location = New System.Drawing.Point(10, 14)
        Me.LaunchIconPictureBox.Name = "PictureBox2"
        Me.LaunchIconPictureBox.Size = New System.Drawing.Size(38, 35)
        Me.LaunchIconPictureBox.TabIndex = 120
        Me.LaunchIconPictureBox.TabStop = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroup.Controls.Add(Me.FifthOptionButton)
        Me.OptionsGroup.Controls.Add(Me.FourthOptionButton)
        Me.OptionsGroup.Controls.Add(Me.ThirdOptionButton)
        Me.OptionsGroup.Controls.Add(Me.OptionIconPictureBox)
        Me.OptionsGroup.Controls.Add(Me.SecondOptionButton)
        Me.OptionsGroup.Controls.Add(Me.FirstOptionButton)
        Me.OptionsGroup.Location = New System.Drawing.Point(15, 24)
        Me.OptionsGroup.Name = "GroupBox2"
        Me.OptionsGroup.Size = New System.Drawing.Size(327, 186)
        Me.OptionsGroup.TabIndex = 0
        Me.OptionsGroup.TabStop = False
        '
        'FifthOptionButton
        '
        Me.FifthOptionButton.BackColor = System.Drawing.SystemColors.Control
        Me.FifthOptionButton.Location = New System.Drawing.Point(57, 145)
        Me.FifthOptionButton.Name = "Button2"
        Me.FifthOptionButton.Size = New System.Drawing.Size(251, 25)
        Me.FifthOptionButton.TabIndex = 4
        Me.FifthOptionButton.Text = "Gefährdungsbeurteilung"
        Me.FifthOptionButton.UseVisualStyleBackColor = True
        '
        'FourthOptionButton
        '
        Me.FourthOptionButton.BackColor = System.Drawing.SystemColors.Control
        Me.FourthOptionButton.Location = New System.Drawing.Point(57, 114)
        Me.FourthOptionButton.Name = "Button5"
        Me.FourthOptionButton.Size = New System.Drawing.Size(251, 25)
        Me.FourthOptionButton.TabIndex = 3
        Me.FourthOptionButton.Text = "Kurzunterweisungen Labor"
        Me.FourthOptionButton.UseVisualStyleBackColor = True
        '
        'ThirdOptionButton
        '
        Me.ThirdOptionButton.BackColor = System.Drawing.SystemColors.Control
        Me.ThirdOptionButton.Location = New System.Drawing.Point(57, 82)
        Me.ThirdOptionButton.Name = "Button7"
        Me.ThirdOptionButton.Size = New System.Drawing.Size(251, 25)
        Me.ThirdOptionButton.TabIndex = 2
        Me.ThirdOptionButton.Text = "Unterweisung Betriebsanweisungen"
        Me.ThirdOptionButton.UseVisualStyleBackColor = True
        '
        'OptionIconPictureBox
        '
        Me.OptionIconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.OptionIconPictureBox.Image = CType(resources.GetObject("BildRab10.Image"), System.Drawing.Image)
        Me.OptionIconPictureBox.Location = New System.Drawing.Point(12, 16)
        Me.OptionIconPictureBox.Name = "BildRab10"
        Me.OptionIconPictureBox.Size = New System.Drawing.Size(38, 35)
        Me.OptionIconPictureBox.TabIndex = 118
        Me.OptionIconPictureBox.TabStop = False
        '
        'SecondOptionButton
        '
        Me.SecondOptionButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondOptionButton.Location = New System.Drawing.Point(57, 51)
        Me.SecondOptionButton.Name = "Button3"
        Me.SecondOptionButton.Size = New System.Drawing.Size(251, 25)
        Me.SecondOptionButton.TabIndex = 1
        Me.SecondOptionButton.Text = "Unterweisung Gefahrstoffe"
        Me.SecondOptionButton.UseVisualStyleBackColor = True
        '
        'HelpPictureBox
        '
        Me.HelpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.HelpPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPictureBox.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPictureBox.Location = New System.Drawing.Point(229, 4)
        Me.HelpPictureBox.Name = "picF1"
        Me.HelpPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.HelpPictureBox.TabIndex = 90
        Me.HelpPictureBox.TabStop = False
        '
        'FilmPictureBox
        '
        Me.FilmPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.FilmPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FilmPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FilmPictureBox.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.FilmPictureBox.Location = New System.Drawing.Point(189, 4)
        Me.FilmPictureBox.Name = "picCam"
        Me.FilmPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.FilmPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.FilmPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.FilmPictureBox.TabIndex = 110
        Me.FilmPictureBox.TabStop = False
        Me.FilmPictureBox.Visible = False
        '
        'frmArbeitshilfen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(386, 413)
        Me.Controls.Add(Me.HelpPictureBox)
        Me.Controls.Add(Me.FilmPictureBox)
        Me.Controls.Add(Me.ContentGroup)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.Wegweiser.My.MySettings.Default, "frmArbeitshilfen", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmArbeitshilfen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArbeitshilfen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hier finden Sie weitere wichtige Infos"
        Me.HintToolTip.SetToolTip(Me, "Diese Seite kann im Wasserzeichen-/Logo-Modus ohne [Esc] verlassen werden.")
        Me.ContentGroup.ResumeLayout(False)
        Me.LaunchGroup.ResumeLayout(False)
        CType(Me.LaunchIconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        CType(Me.OptionIconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FilmPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
    Friend WithEvents FirstOptionButton As System.Windows.Forms.Button
    Friend WithEvents LaunchButton As System.Windows.Forms.Button
    Friend WithEvents ContentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LaunchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FifthOptionButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SecondOptionButton As System.Windows.Forms.Button
    Friend WithEvents OptionIconPictureBox As PictureBox
    Friend WithEvents LaunchIconPictureBox As PictureBox
    Friend WithEvents ThirdOptionButton As Button
    Friend WithEvents HelpPictureBox As PictureBox
    Friend WithEvents FourthOptionButton As Button
    Friend WithEvents FilmPictureBox As PictureBox
    Friend WithEvents HintToolTip As ToolTip
End Class
