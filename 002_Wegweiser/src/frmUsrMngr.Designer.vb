<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUsrMngr
    Inherits Wegweiser.frmParGrand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsrMngr))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.RightsButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.UserAdminCheck = New System.Windows.Forms.CheckBox()
        Me.ServerAdminCheck = New System.Windows.Forms.CheckBox()
        Me.DbRightsGroup = New System.Windows.Forms.GroupBox()
        Me.ServerRightsGroup = New System.Windows.Forms.GroupBox()
        Me.ServerAdminLabel = New System.Windows.Forms.Label()
        Me.UserAdminLabel = New System.Windows.Forms.Label()
        Me.FirmaFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.dgvBenutzer = New System.Windows.Forms.DataGridView()
        Me.ButtonPanel = New Global.Wegweiser.jvZweiButtons()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.UserNameBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.FullNameBox = New System.Windows.Forms.TextBox()
        Me.FullNameLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.AdminButton = New System.Windows.Forms.Button()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.JvCboNavII1 = New Global.Wegweiser.jvCboNavII()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.GridLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PasswordButton = New System.Windows.Forms.Button()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.Spellcheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.CutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.CameraPicture = New System.Windows.Forms.PictureBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DbRightsGroup.SuspendLayout()
        Me.ServerRightsGroup.SuspendLayout()
        CType(Me.dgvBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenu.SuspendLayout()
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(562, -13)
        Me.Panel1.Size = New System.Drawing.Size(204, 103)
        Me.Panel1.TabIndex = 2
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 13)
        Me.JvLblTtl1.Size = New System.Drawing.Size(79, 30)
        Me.JvLblTtl1.TabIndex = 9
        Me.JvLblTtl1.Visible = True
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(563, 15)
        Me.picF1.Size = New System.Drawing.Size(38, 26)
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Location = New System.Drawing.Point(558, 361)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(175, 25)
        Me.btnDelete.TabIndex = 19
        Me.btnDelete.Text = "Löschen"
        Me.HelpToolTip.SetToolTip(Me.btnDelete, "Markierte Benutzergruppen löschen")
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.Transparent
        Me.btnAdd.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAdd.Location = New System.Drawing.Point(378, 361)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(5, 2, 0, 0)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(175, 25)
        Me.btnAdd.TabIndex = 18
        Me.btnAdd.Text = "Hinzufügen..."
        Me.HelpToolTip.SetToolTip(Me.btnAdd, "Ausgewählte Benutzergruppen hinzufügen")
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'RightsButton
        '
        Me.RightsButton.BackColor = System.Drawing.SystemColors.Control
        Me.RightsButton.Location = New System.Drawing.Point(8, 34)
        Me.RightsButton.Name = "RightsButton"
        Me.RightsButton.Size = New System.Drawing.Size(135, 25)
        Me.RightsButton.TabIndex = 0
        Me.RightsButton.Text = "Service Management"
        Me.HelpToolTip.SetToolTip(Me.RightsButton, "Service Management öffnen")
        Me.RightsButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(12, 392)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(175, 32)
        Me.PrintButton.TabIndex = 20
        Me.PrintButton.Text = "Formulare zur Bearbeitung freigeben"
        Me.HelpToolTip.SetToolTip(Me.PrintButton, "Markierte Formulare freigeben")
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'UserAdminCheck
        '
        Me.UserAdminCheck.AutoSize = True
        Me.UserAdminCheck.BackColor = System.Drawing.Color.Transparent
        Me.UserAdminCheck.Enabled = False
        Me.UserAdminCheck.Location = New System.Drawing.Point(12, 56)
        Me.UserAdminCheck.Name = "UserAdminCheck"
        Me.UserAdminCheck.Size = New System.Drawing.Size(15, 14)
        Me.UserAdminCheck.TabIndex = 2
        Me.HelpToolTip.SetToolTip(Me.UserAdminCheck, "Benutzerverwaltung ist, soweit es geht, möglich")
        Me.UserAdminCheck.UseVisualStyleBackColor = False
        '
        'ServerAdminCheck
        '
        Me.ServerAdminCheck.AutoSize = True
        Me.ServerAdminCheck.BackColor = System.Drawing.Color.Transparent
        Me.ServerAdminCheck.Enabled = False
        Me.ServerAdminCheck.Location = New System.Drawing.Point(12, 25)
        Me.ServerAdminCheck.Name = "ServerAdminCheck"
        Me.ServerAdminCheck.Size = New System.Drawing.Size(15, 14)
        Me.ServerAdminCheck.TabIndex = 0
        Me.HelpToolTip.SetToolTip(Me.ServerAdminCheck, "Server verwalten ist Administratoren vorbehalten")
        Me.ServerAdminCheck.UseVisualStyleBackColor = False
        '
        'DbRightsGroup
        '
        Me.DbRightsGroup.BackColor = System.Drawing.Color.Transparent
        Me.DbRightsGroup.Controls.Add(Me.RightsButton)
        Me.DbRightsGroup.Location = New System.Drawing.Point(381, 90)
        Me.DbRightsGroup.Name = "DbRightsGroup"
        Me.DbRightsGroup.Size = New System.Drawing.Size(152, 88)
        Me.DbRightsGroup.TabIndex = 11
        Me.DbRightsGroup.TabStop = False
        Me.DbRightsGroup.Text = "Datenbankrechte"
        Me.HelpToolTip.SetToolTip(Me.DbRightsGroup, "Rechte für die gesamte Anwendung")
        '
        'ServerRightsGroup
        '
        Me.ServerRightsGroup.BackColor = System.Drawing.Color.Transparent
        Me.ServerRightsGroup.Controls.Add(Me.ServerAdminLabel)
        Me.ServerRightsGroup.Controls.Add(Me.UserAdminCheck)
        Me.ServerRightsGroup.Controls.Add(Me.UserAdminLabel)
        Me.ServerRightsGroup.Controls.Add(Me.ServerAdminCheck)
        Me.ServerRightsGroup.Location = New System.Drawing.Point(542, 90)
        Me.ServerRightsGroup.Name = "ServerRightsGroup"
        Me.ServerRightsGroup.Size = New System.Drawing.Size(188, 88)
        Me.ServerRightsGroup.TabIndex = 12
        Me.ServerRightsGroup.TabStop = False
        Me.ServerRightsGroup.Text = "Serverrechte"
        Me.HelpToolTip.SetToolTip(Me.ServerRightsGroup, "Rechte für den gesamten Server")
        '
        'ServerAdminLabel
        '
        Me.ServerAdminLabel.AutoSize = True
        Me.ServerAdminLabel.BackColor = System.Drawing.Color.Transparent
        Me.ServerAdminLabel.Location = New System.Drawing.Point(30, 25)
        Me.ServerAdminLabel.Name = "ServerAdminLabel"
        Me.ServerAdminLabel.Size = New System.Drawing.Size(131, 15)
        Me.ServerAdminLabel.TabIndex = 1
        Me.ServerAdminLabel.Text = "Administrator Server"
        '
        'UserAdminLabel
        '
        Me.UserAdminLabel.AutoSize = True
        Me.UserAdminLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserAdminLabel.Location = New System.Drawing.Point(30, 56)
        Me.UserAdminLabel.Name = "UserAdminLabel"
        Me.UserAdminLabel.Size = New System.Drawing.Size(144, 15)
        Me.UserAdminLabel.TabIndex = 3
        Me.UserAdminLabel.Text = "Administrator Anmeldung"
        '
        'FirmaFileDialog
        '
        Me.FirmaFileDialog.FileName = "Firmenlogo"
        '
        'dgvBenutzer
        '
        Me.dgvBenutzer.AllowUserToAddRows = False
        Me.dgvBenutzer.AllowUserToDeleteRows = False
        Me.dgvBenutzer.AllowUserToResizeRows = False
        Me.dgvBenutzer.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvBenutzer.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvBenutzer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvBenutzer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBenutzer.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvBenutzer.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvBenutzer.Location = New System.Drawing.Point(378, 224)
        Me.dgvBenutzer.Name = "dgvBenutzer"
        Me.dgvBenutzer.RowHeadersVisible = False
        Me.dgvBenutzer.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBenutzer.Size = New System.Drawing.Size(355, 136)
        Me.dgvBenutzer.TabIndex = 17
        Me.dgvBenutzer.TabStop = False
        '
        'ButtonPanel
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(379, 392)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(12, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 15)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Allgemeines:"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(12, 90)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(88, 15)
        Me.NameLabel.TabIndex = 4
        Me.NameLabel.Text = "Benutzername"
        '
        'UserNameBox
        '
        Me.UserNameBox.Location = New System.Drawing.Point(12, 109)
        Me.UserNameBox.Name = "UserNameBox"
        Me.UserNameBox.Size = New System.Drawing.Size(173, 21)
        Me.UserNameBox.TabIndex = 5
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.Location = New System.Drawing.Point(190, 90)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(59, 15)
        Me.PasswordLabel.TabIndex = 6
        Me.PasswordLabel.Text = "Passwort"
        '
        'FullNameBox
        '
        Me.FullNameBox.Location = New System.Drawing.Point(12, 156)
        Me.FullNameBox.Name = "FullNameBox"
        Me.FullNameBox.Size = New System.Drawing.Size(354, 21)
        Me.FullNameBox.TabIndex = 9
        '
        'FullNameLabel
        '
        Me.FullNameLabel.AutoSize = True
        Me.FullNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.FullNameLabel.Location = New System.Drawing.Point(12, 138)
        Me.FullNameLabel.Name = "FullNameLabel"
        Me.FullNameLabel.Size = New System.Drawing.Size(123, 15)
        Me.FullNameLabel.TabIndex = 8
        Me.FullNameLabel.Text = "Vollständiger Name"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 206)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(84, 15)
        Me.DescriptionLabel.TabIndex = 14
        Me.DescriptionLabel.Text = "Kommentar"
        '
        'AdminButton
        '
        Me.AdminButton.Location = New System.Drawing.Point(191, 392)
        Me.AdminButton.Name = "AdminButton"
        Me.AdminButton.Size = New System.Drawing.Size(175, 32)
        Me.AdminButton.TabIndex = 21
        Me.AdminButton.Text = "Formulare zur Bearbeitung abweisen"
        Me.AdminButton.UseVisualStyleBackColor = True
        Me.AdminButton.Visible = False
        '
        'GroupLabel
        '
        Me.GroupLabel.AutoSize = True
        Me.GroupLabel.BackColor = System.Drawing.Color.Transparent
        Me.GroupLabel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupLabel.Location = New System.Drawing.Point(378, 64)
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Size = New System.Drawing.Size(97, 15)
        Me.GroupLabel.TabIndex = 10
        Me.GroupLabel.Text = "Benutzergruppen:"
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 13)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'DesignButton
        '
        Me.DesignButton.Location = New System.Drawing.Point(453, 17)
        Me.DesignButton.Name = "DesignButton"
        Me.DesignButton.Size = New System.Drawing.Size(33, 24)
        Me.DesignButton.TabIndex = 1
        Me.DesignButton.Text = "<-->"
        Me.DesignButton.UseVisualStyleBackColor = True
        '
        'GridLabel
        '
        Me.GridLabel.AutoSize = True
        Me.GridLabel.BackColor = System.Drawing.Color.Transparent
        Me.GridLabel.Location = New System.Drawing.Point(378, 205)
        Me.GridLabel.Name = "GridLabel"
        Me.GridLabel.Size = New System.Drawing.Size(192, 15)
        Me.GridLabel.TabIndex = 16
        Me.GridLabel.Text = "Enthaltene Benutzergruppen"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(561, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 14)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Serverrechte"
        '
        'PasswordButton
        '
        Me.PasswordButton.Location = New System.Drawing.Point(192, 108)
        Me.PasswordButton.Name = "PasswordButton"
        Me.PasswordButton.Size = New System.Drawing.Size(175, 25)
        Me.PasswordButton.TabIndex = 7
        Me.PasswordButton.Text = "Passwort ändern"
        Me.PasswordButton.UseVisualStyleBackColor = True
        '
        'DescriptionBox
        '
        Me.DescriptionBox.AcceptsReturn = True
        Me.DescriptionBox.Location = New System.Drawing.Point(12, 224)
        Me.DescriptionBox.Multiline = True
        Me.DescriptionBox.Name = "DescriptionBox"
        Me.DescriptionBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionBox.Size = New System.Drawing.Size(354, 136)
        Me.Spellcheck.SetSpellChecking(Me.DescriptionBox, True)
        Me.DescriptionBox.TabIndex = 15
        '
        'Spellcheck
        '
        Me.Spellcheck.UserDictionary.FileName = ""
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoItem, Me.SeparatorOne, Me.CutItem, Me.CopyItem, Me.PasteItem, Me.SeparatorTwo})
        Me.SpellContextMenu.Name = "SpellContextMenu"
        Me.SpellContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'UndoItem
        '
        Me.UndoItem.Name = "UndoItem"
        Me.UndoItem.Size = New System.Drawing.Size(148, 22)
        Me.UndoItem.Text = "Rückgängig"
        '
        'SeparatorOne
        '
        Me.SeparatorOne.Name = "SeparatorOne"
        Me.SeparatorOne.Size = New System.Drawing.Size(145, 6)
        '
        'CutItem
        '
        Me.CutItem.Name = "CutItem"
        Me.CutItem.Size = New System.Drawing.Size(148, 22)
        Me.CutItem.Text = "Ausschneiden"
        '
        'CopyItem
        '
        Me.CopyItem.Name = "CopyItem"
        Me.CopyItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyItem.Text = "Kopieren"
        '
        'PasteItem
        '
        Me.PasteItem.Name = "PasteItem"
        Me.PasteItem.Size = New System.Drawing.Size(148, 22)
        Me.PasteItem.Text = "Einfügen"
        '
        'SeparatorTwo
        '
        Me.SeparatorTwo.Name = "SeparatorTwo"
        Me.SeparatorTwo.Size = New System.Drawing.Size(145, 6)
        '
        'CameraPicture
        '
        Me.CameraPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CameraPicture.BackColor = System.Drawing.Color.Transparent
        Me.CameraPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPicture.Image = CType(resources.GetObject("CameraPicture.Image"), System.Drawing.Image)
        Me.CameraPicture.Location = New System.Drawing.Point(524, 15)
        Me.CameraPicture.Name = "CameraPicture"
        Me.CameraPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPicture.Size = New System.Drawing.Size(33, 24)
        Me.CameraPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPicture.TabIndex = 129
        Me.CameraPicture.TabStop = False
        Me.CameraPicture.Visible = False
        '
        'frmUsrMngr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(744, 433)
        Me.Controls.Add(Me.CameraPicture)
        Me.Controls.Add(Me.DescriptionBox)
        Me.Controls.Add(Me.ServerRightsGroup)
        Me.Controls.Add(Me.DbRightsGroup)
        Me.Controls.Add(Me.PasswordButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GridLabel)
        Me.Controls.Add(Me.dgvBenutzer)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.AdminButton)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.GroupLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.FullNameBox)
        Me.Controls.Add(Me.FullNameLabel)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UserNameBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ButtonPanel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.Wegweiser.My.MySettings.Default, "frmUsrMngr", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmUsrMngr
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUsrMngr"
        Me.ShowInTaskbar = False
        Me.Text = "frmUsrMngr"
        Me.Controls.SetChildIndex(Me.PicBox1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ButtonPanel, 0)
        Me.Controls.SetChildIndex(Me.Label11, 0)
        Me.Controls.SetChildIndex(Me.NameLabel, 0)
        Me.Controls.SetChildIndex(Me.UserNameBox, 0)
        Me.Controls.SetChildIndex(Me.PasswordLabel, 0)
        Me.Controls.SetChildIndex(Me.FullNameLabel, 0)
        Me.Controls.SetChildIndex(Me.FullNameBox, 0)
        Me.Controls.SetChildIndex(Me.DescriptionLabel, 0)
        Me.Controls.SetChildIndex(Me.GroupLabel, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.DesignButton, 0)
        Me.Controls.SetChildIndex(Me.PrintButton, 0)
        Me.Controls.SetChildIndex(Me.btnDelete, 0)
        Me.Controls.SetChildIndex(Me.AdminButton, 0)
        Me.Controls.SetChildIndex(Me.btnAdd, 0)
        Me.Controls.SetChildIndex(Me.dgvBenutzer, 0)
        Me.Controls.SetChildIndex(Me.GridLabel, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.PasswordButton, 0)
        Me.Controls.SetChildIndex(Me.DbRightsGroup, 0)
        Me.Controls.SetChildIndex(Me.ServerRightsGroup, 0)
        Me.Controls.SetChildIndex(Me.DescriptionBox, 0)
        Me.Controls.SetChildIndex(Me.CameraPicture, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DbRightsGroup.ResumeLayout(False)
        Me.ServerRightsGroup.ResumeLayout(False)
        Me.ServerRightsGroup.PerformLayout()
        CType(Me.dgvBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenu.ResumeLayout(False)
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FirmaFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ButtonPanel As jvZweiButtons
    Protected Friend WithEvents dgvBenutzer As System.Windows.Forms.DataGridView
    Protected Friend WithEvents btnDelete As System.Windows.Forms.Button
    Protected Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents UserNameBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents FullNameBox As System.Windows.Forms.TextBox
    Friend WithEvents FullNameLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents RightsButton As System.Windows.Forms.Button
    Friend WithEvents AdminButton As System.Windows.Forms.Button
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Public WithEvents JvCboNavII1 As Global.Wegweiser.jvCboNavII
    Friend WithEvents UserAdminCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DesignButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents GridLabel As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PasswordButton As System.Windows.Forms.Button
    Friend WithEvents ServerAdminCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DbRightsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ServerRightsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents UserAdminLabel As System.Windows.Forms.Label
    Friend WithEvents ServerAdminLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents SpellContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UndoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CameraPicture As System.Windows.Forms.PictureBox
    Private WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
End Class
