<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAmvVorKarteiMaLoeschen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAmvVorKarteiMaLoeschen))
        Me.PrintCheckBox = New System.Windows.Forms.CheckBox()
        Me.DeleteCheckBox = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.Labname = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.HelpPictureBox = New System.Windows.Forms.PictureBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ArbMedLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.OptionsLabel = New System.Windows.Forms.Label()
        Me.PrintGroupBox = New System.Windows.Forms.GroupBox()
        Me.ChooseDirectoryButton = New System.Windows.Forms.Button()
        Me.DirectoryRadioButton = New System.Windows.Forms.RadioButton()
        Me.StandardRadioButton = New System.Windows.Forms.RadioButton()
        Me.DirectoryTextBox = New System.Windows.Forms.TextBox()
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.CameraPictureBox = New System.Windows.Forms.PictureBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroupBox.SuspendLayout()
        Me.PrintGroupBox.SuspendLayout()
        CType(Me.CameraPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintCheckBox
        '
        Me.PrintCheckBox.AutoSize = True
        Me.PrintCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PrintCheckBox.Checked = True
        Me.PrintCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrintCheckBox.Location = New System.Drawing.Point(21, 22)
        Me.PrintCheckBox.Name = "chkDrucken"
        Me.PrintCheckBox.Size = New System.Drawing.Size(72, 19)
        Me.PrintCheckBox.TabIndex = 0
        Me.PrintCheckBox.Text = "Drucken"
        Me.PrintCheckBox.UseVisualStyleBackColor = False
        '
        'DeleteCheckBox
        '
        Me.DeleteCheckBox.AutoSize = True
        Me.DeleteCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DeleteCheckBox.Checked = True
        Me.DeleteCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DeleteCheckBox.Location = New System.Drawing.Point(115, 22)
        Me.DeleteCheckBox.Name = "chkLoeschen"
        Me.DeleteCheckBox.Size = New System.Drawing.Size(74, 19)
        Me.DeleteCheckBox.TabIndex = 1
        Me.DeleteCheckBox.Text = "Löschen"
        Me.DeleteCheckBox.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.Location = New System.Drawing.Point(103, 404)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(175, 32)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "&OK"
        Me.OkButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(14, 46)
        Me.DescriptionLabel.Name = "Label2"
        Me.DescriptionLabel.Size = New System.Drawing.Size(349, 60)
        Me.DescriptionLabel.TabIndex = 5
        Me.DescriptionLabel.Text = resources.GetString("Label2.Text")
        '
        'Labname
        '
        Me.Labname.AutoSize = True
        Me.Labname.BackColor = System.Drawing.Color.Transparent
        Me.Labname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labname.Location = New System.Drawing.Point(14, 11)
        Me.Labname.Name = "Labname"
        Me.Labname.Size = New System.Drawing.Size(68, 16)
        Me.Labname.TabIndex = 7
        Me.Labname.Text = "Labname"
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Location = New System.Drawing.Point(14, 132)
        Me.HintLabel.Name = "Label1"
        Me.HintLabel.Size = New System.Drawing.Size(285, 15)
        Me.HintLabel.TabIndex = 8
        Me.HintLabel.Text = "Möchten Sie die Mitarbeiter wirklich aus der Kartei entfernen?"
        '
        'HelpPictureBox
        '
        Me.HelpPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.HelpPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPictureBox.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPictureBox.Location = New System.Drawing.Point(437, 5)
        Me.HelpPictureBox.Name = "picF1"
        Me.HelpPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.HelpPictureBox.TabIndex = 103
        Me.HelpPictureBox.TabStop = False
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelButton.Location = New System.Drawing.Point(285, 404)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(175, 32)
        Me.CancelButton.TabIndex = 104
        Me.CancelButton.Text = "&Abbruch"
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ArbMedLinkLabel
        '
        Me.ArbMedLinkLabel.AutoSize = True
        Me.ArbMedLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.ArbMedLinkLabel.Location = New System.Drawing.Point(252, 91)
        Me.ArbMedLinkLabel.Name = "lLblArbMedVV"
        Me.ArbMedLinkLabel.Size = New System.Drawing.Size(30, 15)
        Me.ArbMedLinkLabel.TabIndex = 106
        Me.ArbMedLinkLabel.TabStop = True
        Me.ArbMedLinkLabel.Text = "lhttp"
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroupBox.Controls.Add(Me.OptionsLabel)
        Me.OptionsGroupBox.Controls.Add(Me.PrintGroupBox)
        Me.OptionsGroupBox.Controls.Add(Me.PrintCheckBox)
        Me.OptionsGroupBox.Controls.Add(Me.DeleteCheckBox)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(12, 155)
        Me.OptionsGroupBox.Name = "GroupBox1"
        Me.OptionsGroupBox.Size = New System.Drawing.Size(444, 238)
        Me.OptionsGroupBox.TabIndex = 107
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = "Vorgehensweise"
        '
        'OptionsLabel
        '
        Me.OptionsLabel.AutoSize = True
        Me.OptionsLabel.Location = New System.Drawing.Point(17, 50)
        Me.OptionsLabel.Name = "Label3"
        Me.OptionsLabel.Size = New System.Drawing.Size(386, 60)
        Me.OptionsLabel.TabIndex = 3
        Me.OptionsLabel.Text = "Zum Löschen der Untersuchungsdaten erfolgt vorab ein Druck der Untersuchungsdaten," &
    " und es erfolgt ein Voverzeichnis versehenes löschen der Untersuchungsdaten."
        '
        'PrintGroupBox
        '
        Me.PrintGroupBox.Controls.Add(Me.ChooseDirectoryButton)
        Me.PrintGroupBox.Controls.Add(Me.DirectoryRadioButton)
        Me.PrintGroupBox.Controls.Add(Me.StandardRadioButton)
        Me.PrintGroupBox.Controls.Add(Me.DirectoryTextBox)
        Me.PrintGroupBox.Location = New System.Drawing.Point(13, 114)
        Me.PrintGroupBox.Name = "grpDruck"
        Me.PrintGroupBox.Size = New System.Drawing.Size(416, 108)
        Me.PrintGroupBox.TabIndex = 2
        Me.PrintGroupBox.TabStop = False
        Me.PrintGroupBox.Text = "Druckauswahl"
        '
        'ChooseDirectoryButton
        '
        Me.ChooseDirectoryButton.Location = New System.Drawing.Point(8, 71)
        Me.ChooseDirectoryButton.Name = "btnVerzWahl"
        Me.ChooseDirectoryButton.Size = New System.Drawing.Size(140, 25)
        Me.ChooseDirectoryButton.TabIndex = 5
        Me.ChooseDirectoryButton.Text = "Verzeichnis wählen"
        Me.ChooseDirectoryButton.UseVisualStyleBackColor = True
        '
        'DirectoryRadioButton
        '
        Me.DirectoryRadioButton.AutoSize = True
        Me.DirectoryRadioButton.Location = New System.Drawing.Point(8, 44)
        Me.DirectoryRadioButton.Name = "btnVerzeichnis"
        Me.DirectoryRadioButton.Size = New System.Drawing.Size(87, 19)
        Me.DirectoryRadioButton.TabIndex = 4
        Me.DirectoryRadioButton.TabStop = True
        Me.DirectoryRadioButton.Text = "Verzeichnis"
        Me.DirectoryRadioButton.UseVisualStyleBackColor = True
        '
        'StandardRadioButton
        '
        Me.StandardRadioButton.AutoSize = True
        Me.StandardRadioButton.Location = New System.Drawing.Point(8, 20)
        Me.StandardRadioButton.Name = "btnStandard"
        Me.StandardRadioButton.Size = New System.Drawing.Size(116, 19)
        Me.StandardRadioButton.TabIndex = 3
        Me.StandardRadioButton.TabStop = True
        Me.StandardRadioButton.Text = "Standard Windows"
        Me.StandardRadioButton.UseVisualStyleBackColor = True
        '
        'DirectoryTextBox
        '
        Me.DirectoryTextBox.Location = New System.Drawing.Point(112, 44)
        Me.DirectoryTextBox.Name = "txtVerz"
        Me.DirectoryTextBox.Size = New System.Drawing.Size(291, 21)
        Me.DirectoryTextBox.TabIndex = 2
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(14, 111)
        Me.NoteLabel.Name = "Label4"
        Me.NoteLabel.Size = New System.Drawing.Size(416, 15)
        Me.NoteLabel.TabIndex = 108
        Me.NoteLabel.Text = "Zur Sicherheit: Vor dem Löschen der Untersuchungsdaten kann ein Druck ausgeführt " &
    "werden."
        '
        'CameraPictureBox
        '
        Me.CameraPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.CameraPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPictureBox.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraPictureBox.Location = New System.Drawing.Point(398, 5)
        Me.CameraPictureBox.Name = "picCam"
        Me.CameraPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.CameraPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPictureBox.TabIndex = 109
        Me.CameraPictureBox.TabStop = False
        Me.HintToolTip.SetToolTip(Me.CameraPictureBox, "Filmchen des Moduls anschauen")
        Me.CameraPictureBox.Visible = False
        '
        'frmAmvVorKarteiMaLoeschen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(474, 446)
        Me.Controls.Add(Me.CameraPictureBox)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.ArbMedLinkLabel)
        Me.Controls.Add(Me.OptionsGroupBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.HelpPictureBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.Labname)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAmvVorKarteiMaLoeschen"
        Me.Text = "Bestätige Sie bitte"
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.OptionsGroupBox.PerformLayout()
        Me.PrintGroupBox.ResumeLayout(False)
        Me.PrintGroupBox.PerformLayout()
        CType(Me.CameraPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PrintCheckBox As CheckBox
    Friend WithEvents DeleteCheckBox As CheckBox
    Friend WithEvents OkButton As Button
    Friend WithEvents DescriptionLabel As Label
    Public WithEvents Labname As Label
    Friend WithEvents HintLabel As Label
    Friend WithEvents HelpPictureBox As PictureBox
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents ArbMedLinkLabel As LinkLabel
    Friend WithEvents OptionsGroupBox As GroupBox
    Friend WithEvents PrintGroupBox As GroupBox
    Friend WithEvents FolderDialog As FolderBrowserDialog
    Friend WithEvents DirectoryTextBox As TextBox
    Friend WithEvents OptionsLabel As Label
    Friend WithEvents DirectoryRadioButton As RadioButton
    Friend WithEvents StandardRadioButton As RadioButton
    Friend WithEvents ChooseDirectoryButton As Button
    Friend WithEvents NoteLabel As Label
    Friend WithEvents CameraPictureBox As PictureBox
    Friend WithEvents HintToolTip As ToolTip
End Class
