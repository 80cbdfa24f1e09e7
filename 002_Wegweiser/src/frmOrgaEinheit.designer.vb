<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOrgaEinheit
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrgaEinheit))
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.TwoButtons = New Wegweiser.jvZweiButtons()
        Me.HelpPicture = New System.Windows.Forms.PictureBox()
        Me.SpellCheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.CommentBox = New System.Windows.Forms.TextBox()
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TitleLabel = New Wegweiser.TitleLabelControl()
        Me.CameraPicture = New System.Windows.Forms.PictureBox()
        Me.HelpToolTipControl = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenu.SuspendLayout()
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(12, 81)
        Me.NameBox.Name = "txtUName"
        Me.NameBox.Size = New System.Drawing.Size(536, 21)
        Me.NameBox.TabIndex = 3
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(12, 64)
        Me.NameLabel.Name = "Label3"
        Me.NameLabel.Size = New System.Drawing.Size(78, 15)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Bezeichnung*"
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(12, 216)
        Me.DocumentsButton.Name = "btnDokumente"
        Me.DocumentsButton.Size = New System.Drawing.Size(175, 32)
        Me.DocumentsButton.TabIndex = 6
        Me.DocumentsButton.Text = "&Dokumente"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DocumentsButton.UseVisualStyleBackColor = True
        '
        'CommentLabel
        '
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.BackColor = System.Drawing.Color.Transparent
        Me.CommentLabel.Location = New System.Drawing.Point(12, 109)
        Me.CommentLabel.Name = "labKommentar"
        Me.CommentLabel.Size = New System.Drawing.Size(72, 15)
        Me.CommentLabel.TabIndex = 4
        Me.CommentLabel.Text = "&Kommentar"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.HeaderPanel.Location = New System.Drawing.Point(455, 4)
        Me.HeaderPanel.Name = "Panel2"
        Me.HeaderPanel.Size = New System.Drawing.Size(80, 40)
        Me.HeaderPanel.TabIndex = 1
        '
        'TwoButtons
        '
        Me.TwoButtons.AutoSize = True
        Me.TwoButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TwoButtons.BackColor = System.Drawing.Color.Transparent
        Me.TwoButtons.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TwoButtons.HasChanged = False
        Me.TwoButtons.Location = New System.Drawing.Point(195, 216)
        Me.TwoButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.TwoButtons.Name = "JvZweiButtons1"
        Me.TwoButtons.Size = New System.Drawing.Size(353, 32)
        Me.TwoButtons.TabIndex = 7
        '
        'HelpPicture
        '
        Me.HelpPicture.BackColor = System.Drawing.Color.Transparent
        Me.HelpPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPicture.Location = New System.Drawing.Point(415, 13)
        Me.HelpPicture.Name = "picF1"
        Me.HelpPicture.Size = New System.Drawing.Size(33, 24)
        Me.HelpPicture.TabIndex = 67
        Me.HelpPicture.TabStop = False
        '
        'SpellCheck
        '
        Me.SpellCheck.UserDictionary.FileName = ""
        '
        'CommentBox
        '
        Me.CommentBox.AcceptsReturn = True
        Me.CommentBox.ContextMenuStrip = Me.SpellContextMenu
        Me.CommentBox.Location = New System.Drawing.Point(12, 126)
        Me.CommentBox.Multiline = True
        Me.CommentBox.Name = "txtKommentar"
        Me.CommentBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentBox.Size = New System.Drawing.Size(536, 68)
        Me.SpellCheck.SetSpellChecking(Me.CommentBox, True)
        Me.CommentBox.TabIndex = 5
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoItem, Me.Separator1, Me.CutItem, Me.CopyItem, Me.PasteItem, Me.Separator2})
        Me.SpellContextMenu.Name = "SpellKontextMenü"
        Me.SpellContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'UndoItem
        '
        Me.UndoItem.Image = CType(resources.GetObject("Rückgängig.Image"), System.Drawing.Image)
        Me.UndoItem.Name = "Rückgängig"
        Me.UndoItem.Size = New System.Drawing.Size(148, 22)
        Me.UndoItem.Text = "Rückgängig"
        '
        'Separator1
        '
        Me.Separator1.Name = "ToolStripSeparator1"
        Me.Separator1.Size = New System.Drawing.Size(145, 6)
        '
        'CutItem
        '
        Me.CutItem.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
        Me.CutItem.Name = "Ausschneiden"
        Me.CutItem.Size = New System.Drawing.Size(148, 22)
        Me.CutItem.Text = "Ausschneiden"
        '
        'CopyItem
        '
        Me.CopyItem.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
        Me.CopyItem.Name = "Kopieren"
        Me.CopyItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyItem.Text = "Kopieren"
        '
        'PasteItem
        '
        Me.PasteItem.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
        Me.PasteItem.Name = "Einfügen"
        Me.PasteItem.Size = New System.Drawing.Size(148, 22)
        Me.PasteItem.Text = "Einfügen"
        '
        'Separator2
        '
        Me.Separator2.Name = "ToolStripSeparator2"
        Me.Separator2.Size = New System.Drawing.Size(145, 6)
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(12, 12)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = "JvLblTtl1"
        Me.TitleLabel.Size = New System.Drawing.Size(66, 26)
        Me.TitleLabel.TabIndex = 68
        '
        'CameraPicture
        '
        Me.CameraPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CameraPicture.BackColor = System.Drawing.Color.Transparent
        Me.CameraPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPicture.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraPicture.Location = New System.Drawing.Point(376, 13)
        Me.CameraPicture.Name = "picCam"
        Me.CameraPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPicture.Size = New System.Drawing.Size(33, 24)
        Me.CameraPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPicture.TabIndex = 87
        Me.CameraPicture.TabStop = False
        Me.CameraPicture.Visible = False
        '
        'frmOrgaEinheit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(556, 256)
        Me.Controls.Add(Me.CameraPicture)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.CommentBox)
        Me.Controls.Add(Me.TwoButtons)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.HelpPicture)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.CommentLabel)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.NameLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmOrgaEinheit", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmOrgaEinheit
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOrgaEinheit"
        Me.ShowInTaskbar = False
        Me.Text = "OrgaEinheit bearbeiten"
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenu.ResumeLayout(False)
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NameBox As TextBox
    Friend WithEvents NameLabel As Label
    Friend WithEvents DocumentsButton As Button
    Friend WithEvents CommentLabel As Label
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents TwoButtons As jvZweiButtons
    Protected Friend WithEvents HelpPicture As PictureBox
    Friend WithEvents SpellContextMenu As ContextMenuStrip
    Friend WithEvents UndoItem As ToolStripMenuItem
    Friend WithEvents Separator1 As ToolStripSeparator
    Friend WithEvents CutItem As ToolStripMenuItem
    Friend WithEvents CopyItem As ToolStripMenuItem
    Friend WithEvents PasteItem As ToolStripMenuItem
    Friend WithEvents Separator2 As ToolStripSeparator
    Friend WithEvents CommentBox As TextBox
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents CameraPicture As PictureBox
    Friend WithEvents HelpToolTipControl As ToolTip
    Private WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
End Class
