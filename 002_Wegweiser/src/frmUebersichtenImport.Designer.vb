<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUebersichtenImport
    Inherits frmParGrand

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUebersichtenImport))
        Me.UpdateCheckBox = New System.Windows.Forms.CheckBox()
        Me.DeleteGroupBox = New System.Windows.Forms.GroupBox()
        Me.DeletePictureBox = New System.Windows.Forms.PictureBox()
        Me.DeleteMessageLabel = New System.Windows.Forms.Label()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.DeleteCheckBox = New System.Windows.Forms.CheckBox()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.UpdateGroupBox = New System.Windows.Forms.GroupBox()
        Me.UpdatePictureBox = New System.Windows.Forms.PictureBox()
        Me.UpdateMessageLabel = New System.Windows.Forms.Label()
        Me.UserMessageLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.AddGroupBox = New System.Windows.Forms.GroupBox()
        Me.AddPictureBox = New System.Windows.Forms.PictureBox()
        Me.AddMessageLabel = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.AddCheckBox = New System.Windows.Forms.CheckBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.DismissButton = New System.Windows.Forms.Button()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DeleteGroupBox.SuspendLayout()
        CType(Me.DeletePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UpdateGroupBox.SuspendLayout()
        CType(Me.UpdatePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AddGroupBox.SuspendLayout()
        CType(Me.AddPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(428, 6)
        Me.Panel1.Size = New System.Drawing.Size(121, 62)
        Me.Panel1.TabIndex = 1
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 16)
        Me.JvLblTtl1.TabIndex = 0
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.Location = New System.Drawing.Point(402, 13)
        Me.picF1.Margin = New System.Windows.Forms.Padding(2)
        '
        'UpdateCheckBox
        '
        Me.UpdateCheckBox.AutoSize = True
        Me.UpdateCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.UpdateCheckBox.Name = "chkUpd"
        Me.UpdateCheckBox.Size = New System.Drawing.Size(300, 19)
        Me.UpdateCheckBox.TabIndex = 0
        Me.UpdateCheckBox.Text = "Vorhandene Datensätze in der Datenbank überschreiben"
        Me.UpdateCheckBox.UseVisualStyleBackColor = True
        '
        'DeleteGroupBox
        '
        Me.DeleteGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.DeleteGroupBox.Controls.Add(Me.DeletePictureBox)
        Me.DeleteGroupBox.Controls.Add(Me.DeleteMessageLabel)
        Me.DeleteGroupBox.Controls.Add(Me.DeleteButton)
        Me.DeleteGroupBox.Controls.Add(Me.DeleteCheckBox)
        Me.DeleteGroupBox.Location = New System.Drawing.Point(30, 244)
        Me.DeleteGroupBox.Name = "grpDel"
        Me.DeleteGroupBox.Size = New System.Drawing.Size(493, 69)
        Me.DeleteGroupBox.TabIndex = 5
        Me.DeleteGroupBox.TabStop = False
        Me.DeleteGroupBox.Text = "Löschen"
        '
        'DeletePictureBox
        '
        Me.DeletePictureBox.Image = CType(resources.GetObject("pboxDel.Image"), System.Drawing.Image)
        Me.DeletePictureBox.Location = New System.Drawing.Point(343, 41)
        Me.DeletePictureBox.Margin = New System.Windows.Forms.Padding(2)
        Me.DeletePictureBox.Name = "pboxDel"
        Me.DeletePictureBox.Size = New System.Drawing.Size(21, 19)
        Me.DeletePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DeletePictureBox.TabIndex = 79
        Me.DeletePictureBox.TabStop = False
        Me.DeletePictureBox.Visible = False
        '
        'DeleteMessageLabel
        '
        Me.DeleteMessageLabel.AutoSize = True
        Me.DeleteMessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.DeleteMessageLabel.Location = New System.Drawing.Point(38, 43)
        Me.DeleteMessageLabel.Name = "lblDelMsg"
        Me.DeleteMessageLabel.Size = New System.Drawing.Size(173, 15)
        Me.DeleteMessageLabel.TabIndex = 2
        Me.DeleteMessageLabel.Text = "Gelöschte Datensätze"
        Me.DeleteMessageLabel.Visible = False
        '
        'DeleteButton
        '
        Me.DeleteButton.BackColor = System.Drawing.Color.Red
        Me.DeleteButton.Location = New System.Drawing.Point(33, 38)
        Me.DeleteButton.Name = "btnDell"
        Me.DeleteButton.Size = New System.Drawing.Size(196, 25)
        Me.DeleteButton.TabIndex = 1
        Me.DeleteButton.Text = "Hinzugefügt"
        Me.DeleteButton.UseVisualStyleBackColor = False
        Me.DeleteButton.Visible = False
        '
        'DeleteCheckBox
        '
        Me.DeleteCheckBox.AutoSize = True
        Me.DeleteCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.DeleteCheckBox.Name = "chkDel"
        Me.DeleteCheckBox.Size = New System.Drawing.Size(414, 19)
        Me.DeleteCheckBox.TabIndex = 0
        Me.DeleteCheckBox.Text = "Nicht mehr vorhandene Datensätze aus der Datenbank löschen"
        Me.DeleteCheckBox.UseVisualStyleBackColor = True
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Location = New System.Drawing.Point(27, 374)
        Me.NoticeLabel.Name = "Label2"
        Me.NoticeLabel.Size = New System.Drawing.Size(638, 26)
        Me.NoticeLabel.TabIndex = 72
        Me.NoticeLabel.Text = resources.GetString("Label2.Text")
        Me.NoticeLabel.Visible = False
        '
        'UpdateGroupBox
        '
        Me.UpdateGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.UpdateGroupBox.Controls.Add(Me.UpdatePictureBox)
        Me.UpdateGroupBox.Controls.Add(Me.UpdateCheckBox)
        Me.UpdateGroupBox.Controls.Add(Me.UpdateMessageLabel)
        Me.UpdateGroupBox.Location = New System.Drawing.Point(30, 169)
        Me.UpdateGroupBox.Name = "grpUpd"
        Me.UpdateGroupBox.Size = New System.Drawing.Size(493, 69)
        Me.UpdateGroupBox.TabIndex = 4
        Me.UpdateGroupBox.TabStop = False
        Me.UpdateGroupBox.Text = "Überschreiben"
        '
        'UpdatePictureBox
        '
        Me.UpdatePictureBox.Image = My.Resources.Resources.vxs
        Me.UpdatePictureBox.Location = New System.Drawing.Point(343, 19)
        Me.UpdatePictureBox.Margin = New System.Windows.Forms.Padding(2)
        Me.UpdatePictureBox.Name = "pBoxUpd"
        Me.UpdatePictureBox.Size = New System.Drawing.Size(21, 19)
        Me.UpdatePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.UpdatePictureBox.TabIndex = 78
        Me.UpdatePictureBox.TabStop = False
        Me.UpdatePictureBox.Visible = False
        '
        'UpdateMessageLabel
        '
        Me.UpdateMessageLabel.AutoSize = True
        Me.UpdateMessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.UpdateMessageLabel.Location = New System.Drawing.Point(38, 42)
        Me.UpdateMessageLabel.Name = "lblUpdMsg"
        Me.UpdateMessageLabel.Size = New System.Drawing.Size(186, 15)
        Me.UpdateMessageLabel.TabIndex = 1
        Me.UpdateMessageLabel.Text = "Unveränderte Datensätze"
        Me.UpdateMessageLabel.Visible = False
        '
        'UserMessageLabel
        '
        Me.UserMessageLabel.AutoSize = True
        Me.UserMessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserMessageLabel.Location = New System.Drawing.Point(27, 68)
        Me.UserMessageLabel.Name = "lblUsrMsg"
        Me.UserMessageLabel.Size = New System.Drawing.Size(238, 15)
        Me.UserMessageLabel.TabIndex = 2
        Me.UserMessageLabel.Text = "Vorhandene Datensätze in der Datenbank"
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(27, 335)
        Me.HeaderLabel.Name = "Label3"
        Me.HeaderLabel.Size = New System.Drawing.Size(291, 14)
        Me.HeaderLabel.TabIndex = 6
        Me.HeaderLabel.Text = "Datensätze, die in der Datenbank bereits vorhanden sind:"
        Me.HeaderLabel.Visible = False
        '
        'AddGroupBox
        '
        Me.AddGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.AddGroupBox.Controls.Add(Me.AddPictureBox)
        Me.AddGroupBox.Controls.Add(Me.AddMessageLabel)
        Me.AddGroupBox.Controls.Add(Me.btnAdd)
        Me.AddGroupBox.Controls.Add(Me.AddCheckBox)
        Me.AddGroupBox.Location = New System.Drawing.Point(30, 93)
        Me.AddGroupBox.Name = "grpAdd"
        Me.AddGroupBox.Size = New System.Drawing.Size(493, 69)
        Me.AddGroupBox.TabIndex = 3
        Me.AddGroupBox.TabStop = False
        Me.AddGroupBox.Text = "Neu Anlegen"
        '
        'AddPictureBox
        '
        Me.AddPictureBox.Image = CType(resources.GetObject("pBoxAdd.Image"), System.Drawing.Image)
        Me.AddPictureBox.Location = New System.Drawing.Point(343, 41)
        Me.AddPictureBox.Margin = New System.Windows.Forms.Padding(2)
        Me.AddPictureBox.Name = "pBoxAdd"
        Me.AddPictureBox.Size = New System.Drawing.Size(21, 19)
        Me.AddPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.AddPictureBox.TabIndex = 79
        Me.AddPictureBox.TabStop = False
        Me.AddPictureBox.Visible = False
        '
        'AddMessageLabel
        '
        Me.AddMessageLabel.AutoSize = True
        Me.AddMessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.AddMessageLabel.Location = New System.Drawing.Point(38, 43)
        Me.AddMessageLabel.Name = "lblAddMsg"
        Me.AddMessageLabel.Size = New System.Drawing.Size(178, 15)
        Me.AddMessageLabel.TabIndex = 2
        Me.AddMessageLabel.Text = "Ergänzte Datensätze"
        Me.AddMessageLabel.Visible = False
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.Red
        Me.btnAdd.Location = New System.Drawing.Point(33, 38)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(202, 25)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Hinzugefügt"
        Me.btnAdd.UseVisualStyleBackColor = False
        Me.btnAdd.Visible = False
        '
        'AddCheckBox
        '
        Me.AddCheckBox.AutoSize = True
        Me.AddCheckBox.Location = New System.Drawing.Point(12, 20)
        Me.AddCheckBox.Name = "chkAdd"
        Me.AddCheckBox.Size = New System.Drawing.Size(374, 19)
        Me.AddCheckBox.TabIndex = 0
        Me.AddCheckBox.Text = "Neue Datensätze der Übersichtsliste hinzufügen"
        Me.AddCheckBox.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(259, 329)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(2)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(140, 26)
        Me.OkButton.TabIndex = 7
        Me.OkButton.Text = "Übernehmen"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'DismissButton
        '
        Me.DismissButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DismissButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DismissButton.Location = New System.Drawing.Point(405, 329)
        Me.DismissButton.Margin = New System.Windows.Forms.Padding(2)
        Me.DismissButton.Name = "btnCancel"
        Me.DismissButton.Size = New System.Drawing.Size(140, 26)
        Me.DismissButton.TabIndex = 8
        Me.DismissButton.Text = "Abbrechen"
        Me.DismissButton.UseVisualStyleBackColor = True
        '
        'frmUebersichtenImport
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.DismissButton
        Me.ClientSize = New System.Drawing.Size(555, 365)
        Me.Controls.Add(Me.DismissButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.AddGroupBox)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.UserMessageLabel)
        Me.Controls.Add(Me.UpdateGroupBox)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.DeleteGroupBox)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUebersichtenImport"
        Me.ShowInTaskbar = False
        Me.Text = "frmUebersichtenImport"
        Me.Controls.SetChildIndex(Me.DeleteGroupBox, 0)
        Me.Controls.SetChildIndex(Me.NoticeLabel, 0)
        Me.Controls.SetChildIndex(Me.UpdateGroupBox, 0)
        Me.Controls.SetChildIndex(Me.UserMessageLabel, 0)
        Me.Controls.SetChildIndex(Me.HeaderLabel, 0)
        Me.Controls.SetChildIndex(Me.AddGroupBox, 0)
        Me.Controls.SetChildIndex(Me.OkButton, 0)
        Me.Controls.SetChildIndex(Me.DismissButton, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DeleteGroupBox.ResumeLayout(False)
        Me.DeleteGroupBox.PerformLayout()
        CType(Me.DeletePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UpdateGroupBox.ResumeLayout(False)
        Me.UpdateGroupBox.PerformLayout()
        CType(Me.UpdatePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AddGroupBox.ResumeLayout(False)
        Me.AddGroupBox.PerformLayout()
        CType(Me.AddPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UpdateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents UserMessageLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteMessageLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateMessageLabel As System.Windows.Forms.Label
    Friend WithEvents AddGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AddMessageLabel As System.Windows.Forms.Label
    Friend WithEvents AddCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents DismissButton As System.Windows.Forms.Button
    Friend WithEvents UpdatePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DeletePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents AddPictureBox As System.Windows.Forms.PictureBox
End Class
