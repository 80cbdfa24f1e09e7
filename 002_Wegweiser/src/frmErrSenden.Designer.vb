<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrSenden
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrSenden))
        Me.LabHinweis = New System.Windows.Forms.Label()
        Me.BtnSenden = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.LabelRecipient = New System.Windows.Forms.Label()
        Me.LabelDatabase = New System.Windows.Forms.Label()
        Me.TipProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpPicture = New System.Windows.Forms.PictureBox()
        Me.ContentInput = New System.Windows.Forms.TextBox()
        Me.CommentInput = New System.Windows.Forms.TextBox()
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.NameInput = New System.Windows.Forms.TextBox()
        Me.LabelFrom = New System.Windows.Forms.Label()
        Me.FromInput = New System.Windows.Forms.TextBox()
        Me.LabelPrefix = New System.Windows.Forms.Label()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.LabelBody = New System.Windows.Forms.Label()
        Me.LabelCustomerNo = New System.Windows.Forms.Label()
        Me.CustomerNoInput = New System.Windows.Forms.TextBox()
        Me.GroupMail = New System.Windows.Forms.GroupBox()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.LabelHeading = New System.Windows.Forms.Label()
        Me.SupportMailBox = New System.Windows.Forms.TextBox()
        Me.TitleInput = New System.Windows.Forms.TextBox()
        Me.SpellCheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenu.SuspendLayout()
        Me.GroupMail.SuspendLayout()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabHinweis
        '
        Me.LabHinweis.AutoSize = True
        Me.LabHinweis.BackColor = System.Drawing.Color.Transparent
        Me.LabHinweis.Location = New System.Drawing.Point(13, 46)
        Me.LabHinweis.Name = "LabHinweis"
        Me.LabHinweis.Size = New System.Drawing.Size(539, 30)
        Me.LabHinweis.TabIndex = 4
        Me.LabHinweis.Text = "An dieser Stelle können Sie uns eine Fehlerbeschreibung, Anfrage oder s.Ä. zukomm" &
    "en lassen."
        '
        'BtnSenden
        '
        Me.BtnSenden.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSenden.Location = New System.Drawing.Point(17, 330)
        Me.BtnSenden.Name = "btnSenden"
        Me.BtnSenden.Size = New System.Drawing.Size(175, 32)
        Me.BtnSenden.TabIndex = 10
        Me.BtnSenden.Text = "Senden"
        Me.BtnSenden.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSenden.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClose.Location = New System.Drawing.Point(443, 330)
        Me.BtnClose.Name = "btnClose"
        Me.BtnClose.Size = New System.Drawing.Size(175, 32)
        Me.BtnClose.TabIndex = 11
        Me.BtnClose.Text = "Abbrechen"
        Me.BtnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.BackColor = System.Drawing.Color.Transparent
        Me.LabelStatus.Location = New System.Drawing.Point(500, 28)
        Me.LabelStatus.Name = "Label5"
        Me.LabelStatus.Size = New System.Drawing.Size(78, 15)
        Me.LabelStatus.TabIndex = 4
        Me.LabelStatus.Text = "Ihr Mandant"
        '
        'LabelRecipient
        '
        Me.LabelRecipient.AutoSize = True
        Me.LabelRecipient.BackColor = System.Drawing.Color.Transparent
        Me.LabelRecipient.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRecipient.Location = New System.Drawing.Point(318, 57)
        Me.LabelRecipient.Name = "lblEmpfaenger"
        Me.LabelRecipient.Size = New System.Drawing.Size(64, 14)
        Me.LabelRecipient.TabIndex = 7
        Me.LabelRecipient.Text = "<Verteiler>"
        Me.LabelRecipient.Visible = False
        '
        'LabelDatabase
        '
        Me.LabelDatabase.AutoSize = True
        Me.LabelDatabase.BackColor = System.Drawing.Color.Transparent
        Me.LabelDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDatabase.Location = New System.Drawing.Point(127, 57)
        Me.LabelDatabase.Name = "lblDb"
        Me.LabelDatabase.Size = New System.Drawing.Size(120, 14)
        Me.LabelDatabase.TabIndex = 5
        Me.LabelDatabase.Text = "<Produktiv/Testdatenbank>"
        Me.LabelDatabase.Visible = False
        '
        'HelpPicture
        '
        Me.HelpPicture.BackColor = System.Drawing.Color.Transparent
        Me.HelpPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPicture.Image = CType(resources.GetObject("BildDauer.Image"), System.Drawing.Image)
        Me.HelpPicture.Location = New System.Drawing.Point(574, 7)
        Me.HelpPicture.Name = "BildDauer"
        Me.HelpPicture.Size = New System.Drawing.Size(26, 26)
        Me.HelpPicture.TabIndex = 77
        Me.HelpPicture.TabStop = False
        Me.TipProvider.SetToolTip(Me.HelpPicture, "Erläuterung der Steuer-Elemente anzeigen")
        '
        'ContentInput
        '
        Me.ContentInput.Location = New System.Drawing.Point(391, 7)
        Me.ContentInput.Multiline = True
        Me.ContentInput.Name = "txtInhalt"
        Me.ContentInput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ContentInput.Size = New System.Drawing.Size(69, 20)
        Me.ContentInput.TabIndex = 3
        Me.TipProvider.SetToolTip(Me.ContentInput, "Hier steht die Titel, mit dem wir gewöhnlich angesprochen werden. Sehr wichtig, d" &
        "amit wir wissen, wie wir Sie begrüßen sollen.")
        Me.ContentInput.Visible = False
        '
        'CommentInput
        '
        Me.CommentInput.AcceptsReturn = True
        Me.CommentInput.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentInput.ContextMenuStrip = Me.SpellContextMenu
        Me.CommentInput.Location = New System.Drawing.Point(10, 140)
        Me.CommentInput.MaxLength = 2000
        Me.CommentInput.Multiline = True
        Me.CommentInput.Name = "txtKomment"
        Me.CommentInput.Size = New System.Drawing.Size(580, 79)
        Me.SpellCheck.SetSpellChecking(Me.CommentInput, True)
        Me.CommentInput.TabIndex = 8
        Me.TipProvider.SetToolTip(Me.CommentInput, "Geben Sie hier Ihre Meldung, z.B. Irrtümlich gemeldete Warenpositionen aus welche" &
        "m Grund sie nicht berücksichtigt werden können bzw. sollen.")
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoItem, Me.FirstSeparator, Me.CutItem, Me.CopyItem, Me.PasteItem, Me.SecondSeparator})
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
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator1"
        Me.FirstSeparator.Size = New System.Drawing.Size(145, 6)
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
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator2"
        Me.SecondSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.BackColor = System.Drawing.Color.Transparent
        Me.LabelName.Location = New System.Drawing.Point(10, 29)
        Me.LabelName.Name = "Label1"
        Me.LabelName.Size = New System.Drawing.Size(86, 15)
        Me.LabelName.TabIndex = 0
        Me.LabelName.Text = "Ihr Name *"
        '
        'NameInput
        '
        Me.NameInput.Location = New System.Drawing.Point(10, 47)
        Me.NameInput.MaxLength = 100
        Me.NameInput.Name = "txtname"
        Me.NameInput.Size = New System.Drawing.Size(292, 21)
        Me.NameInput.TabIndex = 1
        '
        'LabelFrom
        '
        Me.LabelFrom.AutoSize = True
        Me.LabelFrom.BackColor = System.Drawing.Color.Transparent
        Me.LabelFrom.Location = New System.Drawing.Point(315, 29)
        Me.LabelFrom.Name = "Label2"
        Me.LabelFrom.Size = New System.Drawing.Size(92, 15)
        Me.LabelFrom.TabIndex = 2
        Me.LabelFrom.Text = "Ihre Firma"
        '
        'FromInput
        '
        Me.FromInput.Location = New System.Drawing.Point(315, 47)
        Me.FromInput.MaxLength = 100
        Me.FromInput.Name = "txtFrom"
        Me.FromInput.Size = New System.Drawing.Size(276, 21)
        Me.FromInput.TabIndex = 3
        '
        'LabelPrefix
        '
        Me.LabelPrefix.AutoSize = True
        Me.LabelPrefix.BackColor = System.Drawing.Color.Transparent
        Me.LabelPrefix.Location = New System.Drawing.Point(272, 56)
        Me.LabelPrefix.Name = "Label3"
        Me.LabelPrefix.Size = New System.Drawing.Size(50, 15)
        Me.LabelPrefix.TabIndex = 6
        Me.LabelPrefix.Text = "Konten"
        Me.LabelPrefix.Visible = False
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.BackColor = System.Drawing.Color.Transparent
        Me.LabelInfo.Location = New System.Drawing.Point(391, 56)
        Me.LabelInfo.Name = "Label4"
        Me.LabelInfo.Size = New System.Drawing.Size(67, 15)
        Me.LabelInfo.TabIndex = 8
        Me.LabelInfo.Text = "Mandant"
        Me.LabelInfo.Visible = False
        '
        'LabelBody
        '
        Me.LabelBody.AutoSize = True
        Me.LabelBody.BackColor = System.Drawing.Color.Transparent
        Me.LabelBody.Location = New System.Drawing.Point(10, 122)
        Me.LabelBody.Name = "Label6"
        Me.LabelBody.Size = New System.Drawing.Size(157, 15)
        Me.LabelBody.TabIndex = 7
        Me.LabelBody.Text = "Meldung / Anfrage *"
        '
        'LabelCustomerNo
        '
        Me.LabelCustomerNo.AutoSize = True
        Me.LabelCustomerNo.BackColor = System.Drawing.Color.Transparent
        Me.LabelCustomerNo.Location = New System.Drawing.Point(10, 74)
        Me.LabelCustomerNo.Name = "Label7"
        Me.LabelCustomerNo.Size = New System.Drawing.Size(97, 15)
        Me.LabelCustomerNo.TabIndex = 5
        Me.LabelCustomerNo.Text = "Ihre E-Mail *"
        '
        'CustomerNoInput
        '
        Me.CustomerNoInput.Location = New System.Drawing.Point(10, 92)
        Me.CustomerNoInput.MaxLength = 50
        Me.CustomerNoInput.Name = "txtKdNo"
        Me.CustomerNoInput.Size = New System.Drawing.Size(292, 21)
        Me.CustomerNoInput.TabIndex = 6
        '
        'GroupMail
        '
        Me.GroupMail.BackColor = System.Drawing.Color.Transparent
        Me.GroupMail.Controls.Add(Me.CommentInput)
        Me.GroupMail.Controls.Add(Me.CustomerNoInput)
        Me.GroupMail.Controls.Add(Me.LabelCustomerNo)
        Me.GroupMail.Controls.Add(Me.LabelStatus)
        Me.GroupMail.Controls.Add(Me.LabelBody)
        Me.GroupMail.Controls.Add(Me.FromInput)
        Me.GroupMail.Controls.Add(Me.NameInput)
        Me.GroupMail.Controls.Add(Me.LabelFrom)
        Me.GroupMail.Controls.Add(Me.LabelName)
        Me.GroupMail.Location = New System.Drawing.Point(17, 93)
        Me.GroupMail.Name = "grp1"
        Me.GroupMail.Size = New System.Drawing.Size(601, 230)
        Me.GroupMail.TabIndex = 9
        Me.GroupMail.TabStop = False
        Me.GroupMail.Text = "Meldung an uns senden"
        '
        'FileDialog
        '
        Me.FileDialog.FileName = "OpenFileDialog1"
        '
        'LabelHeading
        '
        Me.LabelHeading.AutoSize = True
        Me.LabelHeading.BackColor = System.Drawing.Color.Transparent
        Me.LabelHeading.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHeading.Location = New System.Drawing.Point(12, 11)
        Me.LabelHeading.Name = "Label8"
        Me.LabelHeading.Size = New System.Drawing.Size(183, 19)
        Me.LabelHeading.TabIndex = 0
        Me.LabelHeading.Text = "Fehler/Anfrage melden"
        '
        'SupportMailBox
        '
        Me.SupportMailBox.Enabled = False
        Me.SupportMailBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupportMailBox.Location = New System.Drawing.Point(302, 7)
        Me.SupportMailBox.Name = "tbxEmpfaenger"
        Me.SupportMailBox.Size = New System.Drawing.Size(46, 20)
        Me.SupportMailBox.TabIndex = 2
        Me.SupportMailBox.Visible = False
        '
        'TitleInput
        '
        Me.TitleInput.Location = New System.Drawing.Point(248, 7)
        Me.TitleInput.Name = "txtTitel"
        Me.TitleInput.Size = New System.Drawing.Size(46, 21)
        Me.TitleInput.TabIndex = 1
        Me.TitleInput.Visible = False
        '
        'SpellCheck
        '
        '
        'SpellCheck.UserDictionary
        '
        Me.SpellCheck.UserDictionary.FileName = ""
        '
        'frmErrSenden
        '
        Me.AcceptButton = Me.BtnSenden
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(631, 375)
        Me.Controls.Add(Me.SupportMailBox)
        Me.Controls.Add(Me.TitleInput)
        Me.Controls.Add(Me.LabelHeading)
        Me.Controls.Add(Me.ContentInput)
        Me.Controls.Add(Me.LabHinweis)
        Me.Controls.Add(Me.GroupMail)
        Me.Controls.Add(Me.HelpPicture)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnSenden)
        Me.Controls.Add(Me.LabelDatabase)
        Me.Controls.Add(Me.LabelPrefix)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.LabelRecipient)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrSenden"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DalviTro -  JobTrAS - Störung melden"
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenu.ResumeLayout(False)
        Me.GroupMail.ResumeLayout(False)
        Me.GroupMail.PerformLayout()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabHinweis As System.Windows.Forms.Label
    Friend WithEvents BtnSenden As System.Windows.Forms.Button
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents LabelRecipient As System.Windows.Forms.Label
    Friend WithEvents LabelDatabase As System.Windows.Forms.Label
    Friend WithEvents TipProvider As System.Windows.Forms.ToolTip
    Friend WithEvents HelpPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents NameInput As System.Windows.Forms.TextBox
    Friend WithEvents LabelFrom As System.Windows.Forms.Label
    Friend WithEvents FromInput As System.Windows.Forms.TextBox
    Friend WithEvents LabelPrefix As System.Windows.Forms.Label
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents LabelBody As System.Windows.Forms.Label
    Friend WithEvents LabelCustomerNo As System.Windows.Forms.Label
    Friend WithEvents CustomerNoInput As System.Windows.Forms.TextBox
    Friend WithEvents GroupMail As System.Windows.Forms.GroupBox
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LabelHeading As System.Windows.Forms.Label
    Friend WithEvents SupportMailBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleInput As System.Windows.Forms.TextBox
    Friend WithEvents ContentInput As System.Windows.Forms.TextBox
    Friend WithEvents CommentInput As System.Windows.Forms.TextBox
    Friend WithEvents SpellContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UndoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Public WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
End Class
