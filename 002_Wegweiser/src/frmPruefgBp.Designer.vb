<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPruefgBp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPruefgBp))
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.LabelExaminer = New System.Windows.Forms.Label()
        Me.LabelContent = New System.Windows.Forms.Label()
        Me.LabelComment = New System.Windows.Forms.Label()
        Me.ExaminerTextBox = New System.Windows.Forms.TextBox()
        Me.ExecutedCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExaminerButton = New System.Windows.Forms.Button()
        Me.LabelDevice = New System.Windows.Forms.Label()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.ContentTextBox = New System.Windows.Forms.TextBox()
        Me.IntervalTextBox = New System.Windows.Forms.TextBox()
        Me.FollowUpButton = New System.Windows.Forms.Button()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ThumbnailPanel = New System.Windows.Forms.Panel()
        Me.ArbButton = New System.Windows.Forms.Button()
        Me.DatePicker = New lorreVel.jvDatum()
        Me.Spellcheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.TextContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelIntervalHint = New System.Windows.Forms.Label()
        Me.ButtonPanel = New jvZweiButtons()
        Me.CamPictureBox = New System.Windows.Forms.PictureBox()
        Me.LabelIntervalUnit = New System.Windows.Forms.Label()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TextContextMenu.SuspendLayout()
        CType(Me.CamPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelDate
        '
        Me.LabelDate.AutoSize = True
        Me.LabelDate.BackColor = System.Drawing.Color.Transparent
        Me.LabelDate.Location = New System.Drawing.Point(13, 273)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(64, 15)
        Me.LabelDate.TabIndex = 11
        Me.LabelDate.Text = "Datum:"
        '
        'LabelExaminer
        '
        Me.LabelExaminer.AutoSize = True
        Me.LabelExaminer.BackColor = System.Drawing.Color.Transparent
        Me.LabelExaminer.Location = New System.Drawing.Point(12, 90)
        Me.LabelExaminer.Name = "LabelExaminer"
        Me.LabelExaminer.Size = New System.Drawing.Size(40, 15)
        Me.LabelExaminer.TabIndex = 4
        Me.LabelExaminer.Text = "Name"
        '
        'LabelContent
        '
        Me.LabelContent.AutoSize = True
        Me.LabelContent.BackColor = System.Drawing.Color.Transparent
        Me.LabelContent.Location = New System.Drawing.Point(12, 137)
        Me.LabelContent.Name = "LabelContent"
        Me.LabelContent.Size = New System.Drawing.Size(142, 15)
        Me.LabelContent.TabIndex = 7
        Me.LabelContent.Text = "Prüfungsinhalt / Umfang"
        '
        'LabelComment
        '
        Me.LabelComment.AutoSize = True
        Me.LabelComment.BackColor = System.Drawing.Color.Transparent
        Me.LabelComment.Location = New System.Drawing.Point(12, 185)
        Me.LabelComment.Margin = New System.Windows.Forms.Padding(3, 12, 3, 0)
        Me.LabelComment.Name = "LabelComment"
        Me.LabelComment.Size = New System.Drawing.Size(85, 15)
        Me.LabelComment.TabIndex = 9
        Me.LabelComment.Text = "Prüfbemerkung"
        '
        'ExaminerTextBox
        '
        Me.ExaminerTextBox.Location = New System.Drawing.Point(12, 108)
        Me.ExaminerTextBox.Name = "ExaminerTextBox"
        Me.ExaminerTextBox.Size = New System.Drawing.Size(341, 21)
        Me.ExaminerTextBox.TabIndex = 5
        Me.ToolTipHelp.SetToolTip(Me.ExaminerTextBox, "bauliche Veränderung, Reparatur etc. näher erläutern")
        '
        'ExecutedCheckBox
        '
        Me.ExecutedCheckBox.AutoSize = True
        Me.ExecutedCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ExecutedCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExecutedCheckBox.Location = New System.Drawing.Point(223, 272)
        Me.ExecutedCheckBox.Name = "ExecutedCheckBox"
        Me.ExecutedCheckBox.Size = New System.Drawing.Size(106, 19)
        Me.ExecutedCheckBox.TabIndex = 13
        Me.ExecutedCheckBox.Text = "Folgeprüfung?"
        Me.ExecutedCheckBox.UseVisualStyleBackColor = False
        '
        'ExaminerButton
        '
        Me.ExaminerButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExaminerButton.Location = New System.Drawing.Point(359, 107)
        Me.ExaminerButton.Margin = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.ExaminerButton.Name = "ExaminerButton"
        Me.ExaminerButton.Size = New System.Drawing.Size(132, 23)
        Me.ExaminerButton.TabIndex = 6
        Me.ExaminerButton.Text = "Prüfer auswählen"
        Me.ExaminerButton.UseVisualStyleBackColor = True
        '
        'LabelDevice
        '
        Me.LabelDevice.AutoSize = True
        Me.LabelDevice.BackColor = System.Drawing.Color.Transparent
        Me.LabelDevice.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelDevice.Location = New System.Drawing.Point(12, 58)
        Me.LabelDevice.Margin = New System.Windows.Forms.Padding(3, 12, 0, 3)
        Me.LabelDevice.Name = "LabelDevice"
        Me.LabelDevice.Size = New System.Drawing.Size(83, 15)
        Me.LabelDevice.TabIndex = 2
        Me.LabelDevice.Text = "für Mangel von"
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(387, 16)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 66
        Me.picF1.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.picF1, "Klicken Sie hier, um weitere Formular-spezifische Hinweise zu den Eingabemöglichk" &
        "eiten abzurufen.")
        '
        'ContentTextBox
        '
        Me.ContentTextBox.Location = New System.Drawing.Point(12, 155)
        Me.ContentTextBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.ContentTextBox.Name = "ContentTextBox"
        Me.ContentTextBox.Size = New System.Drawing.Size(479, 21)
        Me.ContentTextBox.TabIndex = 8
        Me.ToolTipHelp.SetToolTip(Me.ContentTextBox, "z.B. Vorschriften, GUV-V")
        '
        'IntervalTextBox
        '
        Me.IntervalTextBox.Location = New System.Drawing.Point(88, 303)
        Me.IntervalTextBox.Name = "IntervalTextBox"
        Me.IntervalTextBox.Size = New System.Drawing.Size(39, 21)
        Me.IntervalTextBox.TabIndex = 15
        Me.ToolTipHelp.SetToolTip(Me.IntervalTextBox, "in Monaten")
        '
        'FollowUpButton
        '
        Me.FollowUpButton.BackColor = System.Drawing.SystemColors.Control
        Me.FollowUpButton.Location = New System.Drawing.Point(223, 302)
        Me.FollowUpButton.Margin = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.FollowUpButton.Name = "FollowUpButton"
        Me.FollowUpButton.Size = New System.Drawing.Size(114, 23)
        Me.FollowUpButton.TabIndex = 16
        Me.FollowUpButton.Text = "Folgeprüfung"
        Me.ToolTipHelp.SetToolTip(Me.FollowUpButton, "Über diese Schaltfläche können Sie für das Formular Ihrer Einstellung nach eine F" &
        "olgeprüfung anlegen. ")
        Me.FollowUpButton.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(254, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Formular zur Prüfung durchführen"
        '
        'ThumbnailPanel
        '
        Me.ThumbnailPanel.BackColor = System.Drawing.Color.Transparent
        Me.ThumbnailPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ThumbnailPanel.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ThumbnailPanel.Location = New System.Drawing.Point(398, 11)
        Me.ThumbnailPanel.Name = "ThumbnailPanel"
        Me.ThumbnailPanel.Size = New System.Drawing.Size(93, 46)
        Me.ThumbnailPanel.TabIndex = 1
        '
        'ArbButton
        '
        Me.ArbButton.AutoSize = True
        Me.ArbButton.Location = New System.Drawing.Point(359, 58)
        Me.ArbButton.Name = "ArbButton"
        Me.ArbButton.Size = New System.Drawing.Size(132, 26)
        Me.ArbButton.TabIndex = 3
        Me.ArbButton.Text = "wechseln in Termin"
        Me.ArbButton.UseVisualStyleBackColor = True
        '
        'DatePicker
        '
        Me.DatePicker.AnderesDatum = Nothing
        Me.DatePicker.AutoSize = True
        Me.DatePicker.BackColor = System.Drawing.Color.Transparent
        Me.DatePicker.Davor = False
        Me.DatePicker.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatePicker.IstAufgeklappt = False
        Me.DatePicker.jvFormat = Nothing
        Me.DatePicker.Location = New System.Drawing.Point(91, 270)
        Me.DatePicker.Margin = New System.Windows.Forms.Padding(0)
        Me.DatePicker.Name = "DatePicker"
        Me.DatePicker.Size = New System.Drawing.Size(112, 21)
        Me.DatePicker.TabIndex = 12
        '
        'Spellcheck
        '
        Me.Spellcheck.MainDictionary.FileName = "SpellCheckMain.xml"
        Me.Spellcheck.UserDictionary.FileName = "SpellCheckUser.xml"
        '
        'CommentTextBox
        '
        Me.CommentTextBox.AcceptsReturn = True
        Me.CommentTextBox.ContextMenuStrip = Me.TextContextMenu
        Me.CommentTextBox.Location = New System.Drawing.Point(12, 204)
        Me.CommentTextBox.Multiline = True
        Me.CommentTextBox.Name = "CommentTextBox"
        Me.CommentTextBox.Size = New System.Drawing.Size(479, 55)
        Me.Spellcheck.SetSpellChecking(Me.CommentTextBox, True)
        Me.CommentTextBox.TabIndex = 10
        '
        'TextContextMenu
        '
        Me.TextContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoMenuItem, Me.ContextSeparatorOne, Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.ContextSeparatorTwo})
        Me.TextContextMenu.Name = "TextContextMenu"
        Me.TextContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Image = CType(resources.GetObject("aaja.Image"), System.Drawing.Image)
        Me.UndoMenuItem.Name = "Rückgängig"
        Me.UndoMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.UndoMenuItem.Text = "Rückgängig"
        '
        'ContextSeparatorOne
        '
        Me.ContextSeparatorOne.Name = "ContextSeparatorOne"
        Me.ContextSeparatorOne.Size = New System.Drawing.Size(145, 6)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Image = CType(resources.GetObject("aajc.Image"), System.Drawing.Image)
        Me.CutMenuItem.Name = "Ausschneiden"
        Me.CutMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CutMenuItem.Text = "Ausschneiden"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Image = CType(resources.GetObject("aajd.Image"), System.Drawing.Image)
        Me.CopyMenuItem.Name = "Kopieren"
        Me.CopyMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyMenuItem.Text = "Kopieren"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Image = CType(resources.GetObject("aaje.Image"), System.Drawing.Image)
        Me.PasteMenuItem.Name = "Einfügen"
        Me.PasteMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.PasteMenuItem.Text = "Einfügen"
        '
        'ContextSeparatorTwo
        '
        Me.ContextSeparatorTwo.Name = "ContextSeparatorTwo"
        Me.ContextSeparatorTwo.Size = New System.Drawing.Size(145, 6)
        '
        'LabelIntervalHint
        '
        Me.LabelIntervalHint.AutoSize = True
        Me.LabelIntervalHint.BackColor = System.Drawing.Color.Transparent
        Me.LabelIntervalHint.Location = New System.Drawing.Point(13, 306)
        Me.LabelIntervalHint.Name = "LabelIntervalHint"
        Me.LabelIntervalHint.Size = New System.Drawing.Size(71, 15)
        Me.LabelIntervalHint.TabIndex = 14
        Me.LabelIntervalHint.Text = "Intervall ="
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(138, 347)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 17
        '
        'CamPictureBox
        '
        Me.CamPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CamPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.CamPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CamPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CamPictureBox.Image = CType(resources.GetObject("aajl.Image"), System.Drawing.Image)
        Me.CamPictureBox.Location = New System.Drawing.Point(348, 16)
        Me.CamPictureBox.Name = "CamPictureBox"
        Me.CamPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CamPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.CamPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CamPictureBox.TabIndex = 89
        Me.CamPictureBox.TabStop = False
        Me.CamPictureBox.Visible = False
        '
        'LabelIntervalUnit
        '
        Me.LabelIntervalUnit.AutoSize = True
        Me.LabelIntervalUnit.BackColor = System.Drawing.Color.Transparent
        Me.LabelIntervalUnit.Location = New System.Drawing.Point(133, 306)
        Me.LabelIntervalUnit.Name = "LabelIntervalUnit"
        Me.LabelIntervalUnit.Size = New System.Drawing.Size(47, 15)
        Me.LabelIntervalUnit.TabIndex = 90
        Me.LabelIntervalUnit.Text = "Monate"
        '
        'frmPruefgBp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(502, 389)
        Me.Controls.Add(Me.LabelIntervalUnit)
        Me.Controls.Add(Me.CamPictureBox)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.FollowUpButton)
        Me.Controls.Add(Me.IntervalTextBox)
        Me.Controls.Add(Me.LabelIntervalHint)
        Me.Controls.Add(Me.ContentTextBox)
        Me.Controls.Add(Me.CommentTextBox)
        Me.Controls.Add(Me.DatePicker)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ArbButton)
        Me.Controls.Add(Me.ThumbnailPanel)
        Me.Controls.Add(Me.LabelDate)
        Me.Controls.Add(Me.ExecutedCheckBox)
        Me.Controls.Add(Me.ExaminerTextBox)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.ExaminerButton)
        Me.Controls.Add(Me.LabelExaminer)
        Me.Controls.Add(Me.LabelContent)
        Me.Controls.Add(Me.LabelDevice)
        Me.Controls.Add(Me.LabelComment)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmPruefgBp", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmPruefgBp
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPruefgBp"
        Me.ShowInTaskbar = False
        Me.Text = "Formular zur Prüfung durchführen"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TextContextMenu.ResumeLayout(False)
        CType(Me.CamPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelDate As Label
    Friend WithEvents LabelExaminer As Label
    Friend WithEvents LabelContent As Label
    Friend WithEvents LabelComment As Label
    Friend WithEvents ExaminerTextBox As TextBox
    Friend WithEvents ExecutedCheckBox As CheckBox
    Friend WithEvents ExaminerButton As Button
    Friend WithEvents ToolTipHelp As ToolTip
    Friend WithEvents ButtonPanel As jvZweiButtons
    Friend WithEvents LabelDevice As Label
    Friend WithEvents TitleLabel As Label
    Friend WithEvents ThumbnailPanel As Panel
    Friend WithEvents ArbButton As Button
    Friend WithEvents DatePicker As lorreVel.jvDatum
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents TextContextMenu As ContextMenuStrip
    Friend WithEvents UndoMenuItem As ToolStripMenuItem
    Friend WithEvents ContextSeparatorOne As ToolStripSeparator
    Friend WithEvents CutMenuItem As ToolStripMenuItem
    Friend WithEvents CopyMenuItem As ToolStripMenuItem
    Friend WithEvents PasteMenuItem As ToolStripMenuItem
    Friend WithEvents ContextSeparatorTwo As ToolStripSeparator
    Friend WithEvents CommentTextBox As TextBox
    Friend WithEvents ContentTextBox As TextBox
    Friend WithEvents IntervalTextBox As TextBox
    Friend WithEvents LabelIntervalHint As Label
    Friend WithEvents FollowUpButton As Button
    Friend WithEvents CamPictureBox As PictureBox
    Friend WithEvents LabelIntervalUnit As Label
    Private WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
End Class
