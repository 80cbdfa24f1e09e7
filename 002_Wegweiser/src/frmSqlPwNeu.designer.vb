<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSqlPwNeu
    Inherits Wegweiser.frmParGrand

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSqlPwNeu))
        Me.ButtonBar = New jvZweiButtons
        Me.OldPwLabel = New System.Windows.Forms.Label
        Me.OldPwBox = New System.Windows.Forms.TextBox
        Me.NewPwLabel1 = New System.Windows.Forms.Label
        Me.NewPwBox1 = New System.Windows.Forms.TextBox
        Me.NewPwLabel2 = New System.Windows.Forms.Label
        Me.NewPwBox2 = New System.Windows.Forms.TextBox
        Me.CapsLockIcon = New System.Windows.Forms.Button
        Me.CapsLockLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.ShowPwButton = New System.Windows.Forms.Button
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(297, 1)
        Me.Panel1.Size = New System.Drawing.Size(93, 54)
        Me.Panel1.TabIndex = 2
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(16, 10)
        Me.JvLblTtl1.Size = New System.Drawing.Size(66, 26)
        Me.JvLblTtl1.TabIndex = 1
        Me.JvLblTtl1.UseWaitCursor = True
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(283, 12)
        Me.picF1.Size = New System.Drawing.Size(38, 26)
        Me.picF1.Visible = False
        '
        'ButtonBar
        '
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(10, 185)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 11
        '
        'OldPwLabel
        '
        Me.OldPwLabel.AutoSize = True
        Me.OldPwLabel.BackColor = System.Drawing.Color.Transparent
        Me.OldPwLabel.Location = New System.Drawing.Point(7, 84)
        Me.OldPwLabel.Name = "LabAltPW"
        Me.OldPwLabel.Size = New System.Drawing.Size(92, 15)
        Me.OldPwLabel.TabIndex = 3
        Me.OldPwLabel.Text = "Altes Passwort:"
        '
        'OldPwBox
        '
        Me.OldPwBox.Location = New System.Drawing.Point(160, 80)
        Me.OldPwBox.MaxLength = 50
        Me.OldPwBox.Name = "txtPWalt"
        Me.OldPwBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.OldPwBox.Size = New System.Drawing.Size(152, 21)
        Me.OldPwBox.TabIndex = 4
        '
        'NewPwLabel1
        '
        Me.NewPwLabel1.AutoSize = True
        Me.NewPwLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NewPwLabel1.Location = New System.Drawing.Point(7, 111)
        Me.NewPwLabel1.Name = "labNeu1"
        Me.NewPwLabel1.Size = New System.Drawing.Size(102, 15)
        Me.NewPwLabel1.TabIndex = 5
        Me.NewPwLabel1.Text = "Neues Passwort:"
        '
        'NewPwBox1
        '
        Me.NewPwBox1.Location = New System.Drawing.Point(160, 108)
        Me.NewPwBox1.MaxLength = 50
        Me.NewPwBox1.Name = "txtNeu1"
        Me.NewPwBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewPwBox1.Size = New System.Drawing.Size(152, 21)
        Me.NewPwBox1.TabIndex = 6
        '
        'NewPwLabel2
        '
        Me.NewPwLabel2.AutoSize = True
        Me.NewPwLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NewPwLabel2.Location = New System.Drawing.Point(7, 139)
        Me.NewPwLabel2.Name = "labNeu2"
        Me.NewPwLabel2.Size = New System.Drawing.Size(137, 15)
        Me.NewPwLabel2.TabIndex = 7
        Me.NewPwLabel2.Text = "Passwort wiederholen:"
        '
        'NewPwBox2
        '
        Me.NewPwBox2.Location = New System.Drawing.Point(160, 136)
        Me.NewPwBox2.MaxLength = 50
        Me.NewPwBox2.Name = "txtNeu2"
        Me.NewPwBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NewPwBox2.Size = New System.Drawing.Size(152, 21)
        Me.NewPwBox2.TabIndex = 8
        '
        'CapsLockIcon
        '
        Me.CapsLockIcon.Image = My.Resources.Resources.vzc
        Me.CapsLockIcon.Location = New System.Drawing.Point(199, 161)
        Me.CapsLockIcon.Name = "btnCaps"
        Me.CapsLockIcon.Size = New System.Drawing.Size(17, 14)
        Me.CapsLockIcon.TabIndex = 9
        Me.CapsLockIcon.Text = ","
        Me.CapsLockIcon.UseVisualStyleBackColor = True
        Me.CapsLockIcon.Visible = False
        '
        'CapsLockLabel
        '
        Me.CapsLockLabel.AutoSize = True
        Me.CapsLockLabel.BackColor = System.Drawing.Color.Transparent
        Me.CapsLockLabel.Font = New System.Drawing.Font("Arial", 7.5!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CapsLockLabel.Location = New System.Drawing.Point(215, 161)
        Me.CapsLockLabel.Name = "lblCaps"
        Me.CapsLockLabel.Size = New System.Drawing.Size(146, 13)
        Me.CapsLockLabel.TabIndex = 10
        Me.CapsLockLabel.Text = "Feststell-Taste ist aktiviert!"
        Me.CapsLockLabel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(7, 16)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(38, 16)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "label:"
        '
        'ShowPwButton
        '
        Me.ShowPwButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ShowPwButton.Location = New System.Drawing.Point(312, 108)
        Me.ShowPwButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ShowPwButton.Name = "btnShowPw"
        Me.ShowPwButton.Size = New System.Drawing.Size(51, 22)
        Me.ShowPwButton.TabIndex = 65
        Me.ShowPwButton.Text = "zeigen"
        Me.ToolTip.SetToolTip(Me.ShowPwButton, "Passwort anzeigen")
        Me.ShowPwButton.UseVisualStyleBackColor = True
        '
        'frmSqlPwNeu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(379, 227)
        Me.Controls.Add(Me.ShowPwButton)
        Me.Controls.Add(Me.CapsLockIcon)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.CapsLockLabel)
        Me.Controls.Add(Me.OldPwBox)
        Me.Controls.Add(Me.OldPwLabel)
        Me.Controls.Add(Me.NewPwLabel2)
        Me.Controls.Add(Me.NewPwBox2)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.NewPwBox1)
        Me.Controls.Add(Me.NewPwLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSqlPwNeu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Passwort eingeben"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.NewPwLabel1, 0)
        Me.Controls.SetChildIndex(Me.NewPwBox1, 0)
        Me.Controls.SetChildIndex(Me.ButtonBar, 0)
        Me.Controls.SetChildIndex(Me.NewPwBox2, 0)
        Me.Controls.SetChildIndex(Me.NewPwLabel2, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.OldPwLabel, 0)
        Me.Controls.SetChildIndex(Me.OldPwBox, 0)
        Me.Controls.SetChildIndex(Me.CapsLockLabel, 0)
        Me.Controls.SetChildIndex(Me.TitleLabel, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.CapsLockIcon, 0)
        Me.Controls.SetChildIndex(Me.ShowPwButton, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents OldPwLabel As System.Windows.Forms.Label
    Friend WithEvents OldPwBox As System.Windows.Forms.TextBox
    Friend WithEvents NewPwLabel1 As System.Windows.Forms.Label
    Friend WithEvents NewPwBox1 As System.Windows.Forms.TextBox
    Friend WithEvents NewPwLabel2 As System.Windows.Forms.Label
    Friend WithEvents NewPwBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CapsLockIcon As System.Windows.Forms.Button
    Friend WithEvents CapsLockLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ShowPwButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
