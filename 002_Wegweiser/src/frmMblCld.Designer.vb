<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMblCld
    Inherits Wegweiser.frmParGrand

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMblCld))
        Me.ButtonBar = New jvZweiButtons()
        Me.UrlLabel = New System.Windows.Forms.Label()
        Me.UrlTextBox = New System.Windows.Forms.TextBox()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.CheckConnectionButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LatencyTextBox = New System.Windows.Forms.TextBox()
        Me.ShowPasswordButton = New System.Windows.Forms.Button()
        Me.StatusIdTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.CloudNameLabel = New System.Windows.Forms.Label()
        Me.CloudNameTextBox = New System.Windows.Forms.TextBox()
        Me.CloudPictureBox = New System.Windows.Forms.PictureBox()
        Me.StatusIdLabel = New System.Windows.Forms.Label()
        Me.DebugButton = New System.Windows.Forms.Button()
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CloudPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(855, 0)
        Me.Panel1.Size = New System.Drawing.Size(175, 96)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 17)
        Me.JvLblTtl1.Size = New System.Drawing.Size(82, 31)
        Me.JvLblTtl1.TabIndex = 1
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(479, 17)
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(250, 358)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 16
        '
        'UrlLabel
        '
        Me.UrlLabel.AutoSize = True
        Me.UrlLabel.BackColor = System.Drawing.Color.Transparent
        Me.UrlLabel.Location = New System.Drawing.Point(14, 204)
        Me.UrlLabel.Name = "Label3"
        Me.UrlLabel.Size = New System.Drawing.Size(32, 15)
        Me.UrlLabel.TabIndex = 5
        Me.UrlLabel.Text = "URL"
        '
        'UrlTextBox
        '
        Me.UrlTextBox.Location = New System.Drawing.Point(14, 224)
        Me.UrlTextBox.Name = "txtUrl"
        Me.UrlTextBox.Size = New System.Drawing.Size(588, 21)
        Me.UrlTextBox.TabIndex = 6
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserNameLabel.Location = New System.Drawing.Point(14, 250)
        Me.UserNameLabel.Name = "Label1"
        Me.UserNameLabel.Size = New System.Drawing.Size(180, 15)
        Me.UserNameLabel.TabIndex = 7
        Me.UserNameLabel.Text = "Kennung (Login-Benutzername):"
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.Location = New System.Drawing.Point(14, 270)
        Me.UserNameTextBox.Name = "txtUserName"
        Me.UserNameTextBox.Size = New System.Drawing.Size(255, 21)
        Me.UserNameTextBox.TabIndex = 8
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.BackColor = System.Drawing.Color.Transparent
        Me.PasswordLabel.Location = New System.Drawing.Point(14, 296)
        Me.PasswordLabel.Name = "Label2"
        Me.PasswordLabel.Size = New System.Drawing.Size(59, 15)
        Me.PasswordLabel.TabIndex = 9
        Me.PasswordLabel.Text = "Passwort:"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(14, 316)
        Me.PasswordTextBox.Name = "txtUserPw"
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(209, 21)
        Me.PasswordTextBox.TabIndex = 10
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 16)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 28)
        Me.JvCboNavII1.TabIndex = 0
        Me.JvCboNavII1.Visible = False
        '
        'CheckConnectionButton
        '
        Me.CheckConnectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckConnectionButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckConnectionButton.Location = New System.Drawing.Point(14, 358)
        Me.CheckConnectionButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CheckConnectionButton.Name = "btnChkCon"
        Me.CheckConnectionButton.Size = New System.Drawing.Size(175, 32)
        Me.CheckConnectionButton.TabIndex = 14
        Me.CheckConnectionButton.Text = "Verbindung testen"
        Me.CheckConnectionButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(14, 342)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(207, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Latenzzeit der Verbindung von 1 bis 7:"
        Me.Label4.Visible = False
        '
        'LatencyTextBox
        '
        Me.LatencyTextBox.Location = New System.Drawing.Point(14, 362)
        Me.LatencyTextBox.Name = "_txtLatenz"
        Me.LatencyTextBox.Size = New System.Drawing.Size(62, 21)
        Me.LatencyTextBox.TabIndex = 13
        Me.LatencyTextBox.Visible = False
        '
        'ShowPasswordButton
        '
        Me.ShowPasswordButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ShowPasswordButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ShowPasswordButton.Location = New System.Drawing.Point(225, 316)
        Me.ShowPasswordButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ShowPasswordButton.Name = "btnShowPw"
        Me.ShowPasswordButton.Size = New System.Drawing.Size(44, 21)
        Me.ShowPasswordButton.TabIndex = 11
        Me.ShowPasswordButton.Text = "Zeige"
        Me.ShowPasswordButton.UseVisualStyleBackColor = True
        '
        'StatusIdTextBox
        '
        Me.StatusIdTextBox.Enabled = False
        Me.StatusIdTextBox.Location = New System.Drawing.Point(549, 178)
        Me.StatusIdTextBox.Name = "txtStatusId"
        Me.StatusIdTextBox.Size = New System.Drawing.Size(49, 21)
        Me.StatusIdTextBox.TabIndex = 15
        Me.StatusIdTextBox.Visible = False
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(14, 79)
        Me.DescriptionLabel.Name = "Label5"
        Me.DescriptionLabel.Size = New System.Drawing.Size(460, 60)
        Me.DescriptionLabel.TabIndex = 2
        Me.DescriptionLabel.Text = "Geben Sie einen Cloud-Namen ein. -- Einrichten des Zugangs."
        '
        'CloudNameLabel
        '
        Me.CloudNameLabel.AutoSize = True
        Me.CloudNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.CloudNameLabel.Location = New System.Drawing.Point(14, 160)
        Me.CloudNameLabel.Name = "Label6"
        Me.CloudNameLabel.Size = New System.Drawing.Size(98, 15)
        Me.CloudNameLabel.TabIndex = 3
        Me.CloudNameLabel.Text = "Cloud-Name:"
        '
        'CloudNameTextBox
        '
        Me.CloudNameTextBox.Location = New System.Drawing.Point(14, 178)
        Me.CloudNameTextBox.Name = "txtCldName"
        Me.CloudNameTextBox.Size = New System.Drawing.Size(254, 21)
        Me.CloudNameTextBox.TabIndex = 4
        '
        'CloudPictureBox
        '
        Me.CloudPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.CloudPictureBox.Location = New System.Drawing.Point(524, 4)
        Me.CloudPictureBox.Margin = New System.Windows.Forms.Padding(2)
        Me.CloudPictureBox.Name = "picBxCld"
        Me.CloudPictureBox.Size = New System.Drawing.Size(93, 54)
        Me.CloudPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CloudPictureBox.TabIndex = 68
        Me.CloudPictureBox.TabStop = False
        '
        'StatusIdLabel
        '
        Me.StatusIdLabel.AutoSize = True
        Me.StatusIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusIdLabel.Location = New System.Drawing.Point(555, 157)
        Me.StatusIdLabel.Name = "lblStatusId"
        Me.StatusIdLabel.Size = New System.Drawing.Size(42, 15)
        Me.StatusIdLabel.TabIndex = 69
        Me.StatusIdLabel.Text = "Label7"
        Me.StatusIdLabel.Visible = False
        '
        'DebugButton
        '
        Me.DebugButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DebugButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DebugButton.Location = New System.Drawing.Point(401, 268)
        Me.DebugButton.Margin = New System.Windows.Forms.Padding(0)
        Me.DebugButton.Name = "Button1"
        Me.DebugButton.Size = New System.Drawing.Size(175, 32)
        Me.DebugButton.TabIndex = 70
        Me.DebugButton.Text = "HTTP-WebRq"
        Me.DebugButton.UseVisualStyleBackColor = True
        '
        'frmMblCld
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(623, 405)
        Me.Controls.Add(Me.DebugButton)
        Me.Controls.Add(Me.StatusIdLabel)
        Me.Controls.Add(Me.CloudPictureBox)
        Me.Controls.Add(Me.CloudNameLabel)
        Me.Controls.Add(Me.CloudNameTextBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.StatusIdTextBox)
        Me.Controls.Add(Me.ShowPasswordButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LatencyTextBox)
        Me.Controls.Add(Me.CheckConnectionButton)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.UserNameLabel)
        Me.Controls.Add(Me.UserNameTextBox)
        Me.Controls.Add(Me.UrlLabel)
        Me.Controls.Add(Me.UrlTextBox)
        Me.Controls.Add(Me.ButtonBar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMblCld"
        Me.Text = "Gerätedaten einer Betriebsstättedatenbanken"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ButtonBar, 0)
        Me.Controls.SetChildIndex(Me.UrlTextBox, 0)
        Me.Controls.SetChildIndex(Me.UrlLabel, 0)
        Me.Controls.SetChildIndex(Me.UserNameTextBox, 0)
        Me.Controls.SetChildIndex(Me.UserNameLabel, 0)
        Me.Controls.SetChildIndex(Me.PasswordTextBox, 0)
        Me.Controls.SetChildIndex(Me.PasswordLabel, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.CheckConnectionButton, 0)
        Me.Controls.SetChildIndex(Me.LatencyTextBox, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.ShowPasswordButton, 0)
        Me.Controls.SetChildIndex(Me.StatusIdTextBox, 0)
        Me.Controls.SetChildIndex(Me.DescriptionLabel, 0)
        Me.Controls.SetChildIndex(Me.CloudNameTextBox, 0)
        Me.Controls.SetChildIndex(Me.CloudNameLabel, 0)
        Me.Controls.SetChildIndex(Me.CloudPictureBox, 0)
        Me.Controls.SetChildIndex(Me.StatusIdLabel, 0)
        Me.Controls.SetChildIndex(Me.DebugButton, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CloudPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents UrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents UserNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents CheckConnectionButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LatencyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ShowPasswordButton As System.Windows.Forms.Button
    Friend WithEvents StatusIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents CloudNameLabel As System.Windows.Forms.Label
    Friend WithEvents CloudNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CloudPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents StatusIdLabel As System.Windows.Forms.Label
    Friend WithEvents DebugButton As System.Windows.Forms.Button
    Friend WithEvents ToolTipHelper As System.Windows.Forms.ToolTip
End Class
