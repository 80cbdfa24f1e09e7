<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDokumente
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
        Me.captionLabel = New System.Windows.Forms.Label()
        Me.titleLabel = New System.Windows.Forms.Label()
        Me.titleTextBox = New System.Windows.Forms.TextBox()
        Me.commentLabel = New System.Windows.Forms.Label()
        Me.commentTextBox = New System.Windows.Forms.TextBox()
        Me.folderLabel = New System.Windows.Forms.Label()
        Me.FolderTextBox = New System.Windows.Forms.TextBox()
        Me.fileNameLabel = New System.Windows.Forms.Label()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.hostLabel = New System.Windows.Forms.Label()
        Me.HostBox = New System.Windows.Forms.TextBox()
        Me.docTypeLabel = New System.Windows.Forms.Label()
        Me.docTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.loadImageButton = New System.Windows.Forms.Button()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.previewPanel = New System.Windows.Forms.Panel()
        Me.fileMissingLabel = New System.Windows.Forms.Label()
        Me.ctlDreiButtons = New Wegweiser.jvZweiButtons()
        Me.DateiDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 8)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(420, 28)
        Me.JvCboNavII1.TabIndex = 0
        Me.JvCboNavII1.Visible = False
        '
        'captionLabel
        '
        Me.captionLabel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.captionLabel.Location = New System.Drawing.Point(12, 40)
        Me.captionLabel.Name = "captionLabel"
        Me.captionLabel.Size = New System.Drawing.Size(620, 22)
        Me.captionLabel.TabIndex = 1
        '
        'titleLabel
        '
        Me.titleLabel.AutoSize = True
        Me.titleLabel.Location = New System.Drawing.Point(12, 70)
        Me.titleLabel.Name = "titleLabel"
        Me.titleLabel.TabIndex = 2
        Me.titleLabel.Text = "Bezeichnung*"
        '
        'titleTextBox
        '
        Me.titleTextBox.Location = New System.Drawing.Point(12, 88)
        Me.titleTextBox.Name = "txtDokBez"
        Me.titleTextBox.Size = New System.Drawing.Size(400, 23)
        Me.titleTextBox.TabIndex = 3
        '
        'commentLabel
        '
        Me.commentLabel.AutoSize = True
        Me.commentLabel.Location = New System.Drawing.Point(12, 116)
        Me.commentLabel.Name = "commentLabel"
        Me.commentLabel.TabIndex = 4
        Me.commentLabel.Text = "Bemerkung"
        '
        'commentTextBox
        '
        Me.commentTextBox.Location = New System.Drawing.Point(12, 134)
        Me.commentTextBox.Multiline = True
        Me.commentTextBox.Name = "txtDokBemerkung"
        Me.commentTextBox.Size = New System.Drawing.Size(400, 46)
        Me.commentTextBox.TabIndex = 5
        '
        'folderLabel
        '
        Me.folderLabel.AutoSize = True
        Me.folderLabel.Location = New System.Drawing.Point(12, 186)
        Me.folderLabel.Name = "folderLabel"
        Me.folderLabel.TabIndex = 6
        Me.folderLabel.Text = "Ordner"
        '
        'FolderTextBox
        '
        Me.FolderTextBox.Location = New System.Drawing.Point(12, 204)
        Me.FolderTextBox.Name = "txtDokPfad"
        Me.FolderTextBox.Size = New System.Drawing.Size(400, 23)
        Me.FolderTextBox.TabIndex = 7
        '
        'fileNameLabel
        '
        Me.fileNameLabel.AutoSize = True
        Me.fileNameLabel.Location = New System.Drawing.Point(12, 232)
        Me.fileNameLabel.Name = "fileNameLabel"
        Me.fileNameLabel.TabIndex = 8
        Me.fileNameLabel.Text = "Datei*"
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Location = New System.Drawing.Point(12, 250)
        Me.FileNameTextBox.Name = "txtDokDateiName"
        Me.FileNameTextBox.Size = New System.Drawing.Size(400, 23)
        Me.FileNameTextBox.TabIndex = 9
        '
        'hostLabel
        '
        Me.hostLabel.AutoSize = True
        Me.hostLabel.Location = New System.Drawing.Point(12, 278)
        Me.hostLabel.Name = "hostLabel"
        Me.hostLabel.TabIndex = 10
        Me.hostLabel.Text = "Rechner"
        '
        'HostBox
        '
        Me.HostBox.Location = New System.Drawing.Point(12, 296)
        Me.HostBox.Name = "txtDokRechnerName"
        Me.HostBox.ReadOnly = True
        Me.HostBox.Size = New System.Drawing.Size(200, 23)
        Me.HostBox.TabIndex = 11
        '
        'docTypeLabel
        '
        Me.docTypeLabel.AutoSize = True
        Me.docTypeLabel.Location = New System.Drawing.Point(220, 278)
        Me.docTypeLabel.Name = "docTypeLabel"
        Me.docTypeLabel.TabIndex = 12
        Me.docTypeLabel.Text = "Dokumententyp"
        '
        'docTypeComboBox
        '
        Me.docTypeComboBox.Location = New System.Drawing.Point(220, 296)
        Me.docTypeComboBox.Name = "cboDokTyp"
        Me.docTypeComboBox.Size = New System.Drawing.Size(192, 23)
        Me.docTypeComboBox.TabIndex = 13
        '
        'loadImageButton
        '
        Me.loadImageButton.Location = New System.Drawing.Point(12, 330)
        Me.loadImageButton.Name = "loadImageButton"
        Me.loadImageButton.Size = New System.Drawing.Size(130, 26)
        Me.loadImageButton.TabIndex = 14
        Me.loadImageButton.Text = "Datei &wählen ..."
        Me.loadImageButton.UseVisualStyleBackColor = True
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(148, 330)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(130, 26)
        Me.OpenButton.TabIndex = 15
        Me.OpenButton.Text = "Ö&ffnen"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'previewPanel
        '
        Me.previewPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.previewPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.previewPanel.Location = New System.Drawing.Point(424, 70)
        Me.previewPanel.Name = "previewPanel"
        Me.previewPanel.Size = New System.Drawing.Size(208, 250)
        Me.previewPanel.TabIndex = 16
        Me.previewPanel.Visible = False
        '
        'fileMissingLabel
        '
        Me.fileMissingLabel.Location = New System.Drawing.Point(424, 70)
        Me.fileMissingLabel.Name = "fileMissingLabel"
        Me.fileMissingLabel.Size = New System.Drawing.Size(208, 250)
        Me.fileMissingLabel.TabIndex = 17
        Me.fileMissingLabel.Text = "Kein Bild"
        Me.fileMissingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.fileMissingLabel.Visible = False
        '
        'ctlDreiButtons
        '
        Me.ctlDreiButtons.Location = New System.Drawing.Point(279, 370)
        Me.ctlDreiButtons.Name = "ctlDreiButtons"
        Me.ctlDreiButtons.Size = New System.Drawing.Size(353, 32)
        Me.ctlDreiButtons.TabIndex = 18
        '
        'frmDokumente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 414)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.captionLabel)
        Me.Controls.Add(Me.titleLabel)
        Me.Controls.Add(Me.titleTextBox)
        Me.Controls.Add(Me.commentLabel)
        Me.Controls.Add(Me.commentTextBox)
        Me.Controls.Add(Me.folderLabel)
        Me.Controls.Add(Me.FolderTextBox)
        Me.Controls.Add(Me.fileNameLabel)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.hostLabel)
        Me.Controls.Add(Me.HostBox)
        Me.Controls.Add(Me.docTypeLabel)
        Me.Controls.Add(Me.docTypeComboBox)
        Me.Controls.Add(Me.loadImageButton)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.previewPanel)
        Me.Controls.Add(Me.fileMissingLabel)
        Me.Controls.Add(Me.ctlDreiButtons)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDokumente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dokument"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents JvCboNavII1 As Wegweiser.jvCboNavII
    Friend WithEvents captionLabel As System.Windows.Forms.Label
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents titleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents commentLabel As System.Windows.Forms.Label
    Friend WithEvents commentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents folderLabel As System.Windows.Forms.Label
    Friend WithEvents FolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents fileNameLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents hostLabel As System.Windows.Forms.Label
    Friend WithEvents HostBox As System.Windows.Forms.TextBox
    Friend WithEvents docTypeLabel As System.Windows.Forms.Label
    Friend WithEvents docTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents loadImageButton As System.Windows.Forms.Button
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents previewPanel As System.Windows.Forms.Panel
    Friend WithEvents fileMissingLabel As System.Windows.Forms.Label
    Friend WithEvents ctlDreiButtons As Wegweiser.jvZweiButtons
    Friend WithEvents DateiDialog As System.Windows.Forms.OpenFileDialog

End Class
