<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMblCst
    Inherits Wegweiser.frmParGrand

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMblCst))
        Me.ButtonBar2 = New Wegweiser.jvZweiButtons()
        Me.NameLabel2 = New System.Windows.Forms.Label()
        Me.CstNameBox2 = New System.Windows.Forms.TextBox()
        Me.CryptKeyLabel2 = New System.Windows.Forms.Label()
        Me.CryptKeyBox2 = New System.Windows.Forms.TextBox()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.ShakeHandsButton2 = New System.Windows.Forms.Button()
        Me.CldUrlBox2 = New System.Windows.Forms.TextBox()
        Me.CheckStatusButton2 = New System.Windows.Forms.Button()
        Me.UrlLabel2 = New System.Windows.Forms.Label()
        Me.CstConPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CldPictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CstStatusLabel2 = New System.Windows.Forms.Label()
        Me.ConnectionGroup2 = New System.Windows.Forms.GroupBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CstConPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CldPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnectionGroup2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(751, 0)
        Me.Panel1.Size = New System.Drawing.Size(175, 96)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 17)
        Me.JvLblTtl1.Size = New System.Drawing.Size(82, 29)
        Me.JvLblTtl1.TabIndex = 10
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(427, 17)
        Me.picF1.Margin = New System.Windows.Forms.Padding(2)
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        '
        'ButtonBar2
        '
        Me.ButtonBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar2.AutoSize = True
        Me.ButtonBar2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar2.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar2.HasChanged = False
        Me.ButtonBar2.Location = New System.Drawing.Point(194, 307)
        Me.ButtonBar2.Margin = New System.Windows.Forms.Padding(2, 2, 7, 2)
        Me.ButtonBar2.Name = "ctlDreiButtons"
        Me.ButtonBar2.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar2.TabIndex = 9
        '
        'NameLabel2
        '
        Me.NameLabel2.AutoSize = True
        Me.NameLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel2.Location = New System.Drawing.Point(13, 75)
        Me.NameLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NameLabel2.Name = "Label3"
        Me.NameLabel2.Size = New System.Drawing.Size(41, 15)
        Me.NameLabel2.TabIndex = 1
        Me.NameLabel2.Text = "Name"
        '
        'CstNameBox2
        '
        Me.CstNameBox2.Location = New System.Drawing.Point(13, 91)
        Me.CstNameBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.CstNameBox2.Name = "txtCstName"
        Me.CstNameBox2.Size = New System.Drawing.Size(284, 21)
        Me.CstNameBox2.TabIndex = 2
        '
        'CryptKeyLabel2
        '
        Me.CryptKeyLabel2.AutoSize = True
        Me.CryptKeyLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CryptKeyLabel2.Location = New System.Drawing.Point(13, 115)
        Me.CryptKeyLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CryptKeyLabel2.Name = "Label1"
        Me.CryptKeyLabel2.Size = New System.Drawing.Size(123, 15)
        Me.CryptKeyLabel2.TabIndex = 3
        Me.CryptKeyLabel2.Text = "Verschlüsselungskey"
        '
        'CryptKeyBox2
        '
        Me.CryptKeyBox2.Location = New System.Drawing.Point(13, 131)
        Me.CryptKeyBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.CryptKeyBox2.Name = "txtCstCryptKey"
        Me.CryptKeyBox2.Size = New System.Drawing.Size(284, 21)
        Me.CryptKeyBox2.TabIndex = 4
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Location = New System.Drawing.Point(13, 12)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 28)
        Me.JvCboNavII1.TabIndex = 0
        Me.JvCboNavII1.Visible = False
        '
        'ShakeHandsButton2
        '
        Me.ShakeHandsButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ShakeHandsButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ShakeHandsButton2.Location = New System.Drawing.Point(213, 17)
        Me.ShakeHandsButton2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShakeHandsButton2.Name = "btnShakeHands"
        Me.ShakeHandsButton2.Size = New System.Drawing.Size(136, 27)
        Me.ShakeHandsButton2.TabIndex = 1
        Me.ShakeHandsButton2.Text = "Schlüssel austauschen"
        Me.ShakeHandsButton2.UseVisualStyleBackColor = True
        '
        'CldUrlBox2
        '
        Me.CldUrlBox2.Enabled = False
        Me.CldUrlBox2.Location = New System.Drawing.Point(13, 170)
        Me.CldUrlBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.CldUrlBox2.Name = "txtCldUrl"
        Me.CldUrlBox2.Size = New System.Drawing.Size(536, 21)
        Me.CldUrlBox2.TabIndex = 6
        Me.CldUrlBox2.Visible = False
        '
        'CheckStatusButton2
        '
        Me.CheckStatusButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckStatusButton2.Enabled = False
        Me.CheckStatusButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckStatusButton2.Location = New System.Drawing.Point(213, 44)
        Me.CheckStatusButton2.Margin = New System.Windows.Forms.Padding(0)
        Me.CheckStatusButton2.Name = "btnChkStat"
        Me.CheckStatusButton2.Size = New System.Drawing.Size(136, 27)
        Me.CheckStatusButton2.TabIndex = 67
        Me.CheckStatusButton2.Text = "Status prüfen"
        Me.CheckStatusButton2.UseVisualStyleBackColor = True
        '
        'UrlLabel2
        '
        Me.UrlLabel2.AutoSize = True
        Me.UrlLabel2.BackColor = System.Drawing.Color.Transparent
        Me.UrlLabel2.Location = New System.Drawing.Point(13, 154)
        Me.UrlLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.UrlLabel2.Name = "lblUrl"
        Me.UrlLabel2.Size = New System.Drawing.Size(89, 15)
        Me.UrlLabel2.TabIndex = 5
        Me.UrlLabel2.Text = "Cloud-Adresse"
        Me.UrlLabel2.Visible = False
        '
        'CstConPictureBox2
        '
        Me.CstConPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.CstConPictureBox2.Location = New System.Drawing.Point(113, 17)
        Me.CstConPictureBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.CstConPictureBox2.Name = "picBxCstCon"
        Me.CstConPictureBox2.Size = New System.Drawing.Size(93, 54)
        Me.CstConPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CstConPictureBox2.TabIndex = 66
        Me.CstConPictureBox2.TabStop = False
        '
        'CldPictureBox2
        '
        Me.CldPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.CldPictureBox2.Location = New System.Drawing.Point(468, 2)
        Me.CldPictureBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.CldPictureBox2.Name = "picBxCld"
        Me.CldPictureBox2.Size = New System.Drawing.Size(93, 54)
        Me.CldPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CldPictureBox2.TabIndex = 67
        Me.CldPictureBox2.TabStop = False
        '
        'CstStatusLabel2
        '
        Me.CstStatusLabel2.AutoSize = True
        Me.CstStatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CstStatusLabel2.Location = New System.Drawing.Point(9, 29)
        Me.CstStatusLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CstStatusLabel2.Name = "lblCstStat"
        Me.CstStatusLabel2.Size = New System.Drawing.Size(90, 30)
        Me.CstStatusLabel2.TabIndex = 0
        Me.CstStatusLabel2.Text = "Verbindungsstatus"
        '
        'ConnectionGroup2
        '
        Me.ConnectionGroup2.BackColor = System.Drawing.Color.Transparent
        Me.ConnectionGroup2.Controls.Add(Me.CheckStatusButton2)
        Me.ConnectionGroup2.Controls.Add(Me.CstConPictureBox2)
        Me.ConnectionGroup2.Controls.Add(Me.CstStatusLabel2)
        Me.ConnectionGroup2.Controls.Add(Me.ShakeHandsButton2)
        Me.ConnectionGroup2.Location = New System.Drawing.Point(12, 210)
        Me.ConnectionGroup2.Name = "GroupBox1"
        Me.ConnectionGroup2.Size = New System.Drawing.Size(362, 79)
        Me.ConnectionGroup2.TabIndex = 8
        Me.ConnectionGroup2.TabStop = False
        Me.ConnectionGroup2.Text = "Verbindung"
        '
        'frmMblCst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(565, 350)
        Me.Controls.Add(Me.ConnectionGroup2)
        Me.Controls.Add(Me.CldPictureBox2)
        Me.Controls.Add(Me.UrlLabel2)
        Me.Controls.Add(Me.CldUrlBox2)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.CryptKeyLabel2)
        Me.Controls.Add(Me.CryptKeyBox2)
        Me.Controls.Add(Me.NameLabel2)
        Me.Controls.Add(Me.CstNameBox2)
        Me.Controls.Add(Me.ButtonBar2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMblCst"
        Me.Text = "Mobile Daten: Kunde / [Name]"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ButtonBar2, 0)
        Me.Controls.SetChildIndex(Me.CstNameBox2, 0)
        Me.Controls.SetChildIndex(Me.NameLabel2, 0)
        Me.Controls.SetChildIndex(Me.CryptKeyBox2, 0)
        Me.Controls.SetChildIndex(Me.CryptKeyLabel2, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.CldUrlBox2, 0)
        Me.Controls.SetChildIndex(Me.UrlLabel2, 0)
        Me.Controls.SetChildIndex(Me.CldPictureBox2, 0)
        Me.Controls.SetChildIndex(Me.ConnectionGroup2, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CstConPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CldPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnectionGroup2.ResumeLayout(False)
        Me.ConnectionGroup2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonBar2 As jvZweiButtons
    Friend WithEvents NameLabel2 As Label
    Friend WithEvents CstNameBox2 As TextBox
    Friend WithEvents CryptKeyLabel2 As Label
    Friend WithEvents CryptKeyBox2 As TextBox
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents ShakeHandsButton2 As Button
    Friend WithEvents UrlLabel2 As Label
    Friend WithEvents CldUrlBox2 As TextBox
    Friend WithEvents CstConPictureBox2 As PictureBox
    Friend WithEvents CldPictureBox2 As PictureBox
    Friend WithEvents CstStatusLabel2 As Label
    Friend WithEvents ConnectionGroup2 As GroupBox
    Friend WithEvents CheckStatusButton2 As Button
End Class
