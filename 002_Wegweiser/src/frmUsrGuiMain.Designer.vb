<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsrGuiMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsrGuiMain))
        Me.AllVisibleBox = New System.Windows.Forms.GroupBox()
        Me.AllVisibleLabel = New System.Windows.Forms.Label()
        Me.AllVisibleButton = New System.Windows.Forms.Button()
        Me.StdBox = New System.Windows.Forms.GroupBox()
        Me.StdCheck = New System.Windows.Forms.CheckBox()
        Me.StdLabel = New System.Windows.Forms.Label()
        Me.AsmBox = New System.Windows.Forms.GroupBox()
        Me.AsmCheck = New System.Windows.Forms.CheckBox()
        Me.AsmLabel = New System.Windows.Forms.Label()
        Me.GbuBox = New System.Windows.Forms.GroupBox()
        Me.GbuCheck = New System.Windows.Forms.CheckBox()
        Me.GbuLabel = New System.Windows.Forms.Label()
        Me.SnsBox = New System.Windows.Forms.GroupBox()
        Me.SnsCheck = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ExpertBox = New System.Windows.Forms.GroupBox()
        Me.ExpertLabel = New System.Windows.Forms.Label()
        Me.ExpertButton = New System.Windows.Forms.Button()
        Me.ButtonPanel = New jvZweiButtons()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.WarningLabel = New System.Windows.Forms.Label()
        Me.SgpBox = New System.Windows.Forms.GroupBox()
        Me.SgpCheck = New System.Windows.Forms.CheckBox()
        Me.SgpLabel = New System.Windows.Forms.Label()
        CType(Me.PicF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AllVisibleBox.SuspendLayout()
        Me.StdBox.SuspendLayout()
        Me.AsmBox.SuspendLayout()
        Me.GbuBox.SuspendLayout()
        Me.SnsBox.SuspendLayout()
        Me.ExpertBox.SuspendLayout()
        Me.SgpBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(476, 0)
        Me.Panel1.Size = New System.Drawing.Size(120, 60)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(14, 18)
        Me.JvLblTtl1.Size = New System.Drawing.Size(73, 28)
        '
        'PicF1
        '
        Me.PicF1.Location = New System.Drawing.Point(384, 21)
        Me.PicF1.Size = New System.Drawing.Size(38, 26)
        '
        'AllVisibleBox
        '
        Me.AllVisibleBox.BackColor = System.Drawing.Color.Transparent
        Me.AllVisibleBox.Controls.Add(Me.AllVisibleLabel)
        Me.AllVisibleBox.Controls.Add(Me.AllVisibleButton)
        Me.AllVisibleBox.Location = New System.Drawing.Point(14, 171)
        Me.AllVisibleBox.Name = "GroupBox10"
        Me.AllVisibleBox.Size = New System.Drawing.Size(591, 42)
        Me.AllVisibleBox.TabIndex = 65
        Me.AllVisibleBox.TabStop = False
        Me.AllVisibleBox.Text = "Alle:"
        '
        'AllVisibleLabel
        '
        Me.AllVisibleLabel.AutoSize = True
        Me.AllVisibleLabel.BackColor = System.Drawing.Color.Transparent
        Me.AllVisibleLabel.Location = New System.Drawing.Point(20, 19)
        Me.AllVisibleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.AllVisibleLabel.Name = "Label65"
        Me.AllVisibleLabel.Size = New System.Drawing.Size(267, 15)
        Me.AllVisibleLabel.TabIndex = 67
        Me.AllVisibleLabel.Text = "Alle   Wegweiser   einzeln anzeigen /ausblenden"
        '
        'AllVisibleButton
        '
        Me.AllVisibleButton.BackColor = System.Drawing.SystemColors.Control
        Me.AllVisibleButton.Location = New System.Drawing.Point(505, 15)
        Me.AllVisibleButton.Name = "btnAlleSichtbar"
        Me.AllVisibleButton.Size = New System.Drawing.Size(29, 18)
        Me.AllVisibleButton.TabIndex = 18
        Me.AllVisibleButton.UseVisualStyleBackColor = True
        '
        'StdBox
        '
        Me.StdBox.BackColor = System.Drawing.Color.Transparent
        Me.StdBox.Controls.Add(Me.StdCheck)
        Me.StdBox.Controls.Add(Me.StdLabel)
        Me.StdBox.Location = New System.Drawing.Point(14, 220)
        Me.StdBox.Name = "GroupBox1"
        Me.StdBox.Size = New System.Drawing.Size(591, 42)
        Me.StdBox.TabIndex = 68
        Me.StdBox.TabStop = False
        Me.StdBox.Text = "Sicherheitsdaten- blätter:"
        '
        'StdCheck
        '
        Me.StdCheck.AutoSize = True
        Me.StdCheck.ForeColor = System.Drawing.Color.Transparent
        Me.StdCheck.Location = New System.Drawing.Point(512, 19)
        Me.StdCheck.Name = "chkStd"
        Me.StdCheck.Size = New System.Drawing.Size(15, 14)
        Me.StdCheck.TabIndex = 68
        Me.StdCheck.Tag = ResourceStrings.LookupString(29313)
        Me.StdCheck.ThreeState = True
        Me.StdCheck.UseVisualStyleBackColor = True
        '
        'StdLabel
        '
        Me.StdLabel.AutoSize = True
        Me.StdLabel.BackColor = System.Drawing.Color.Transparent
        Me.StdLabel.Location = New System.Drawing.Point(20, 18)
        Me.StdLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StdLabel.Name = "Label1"
        Me.StdLabel.Size = New System.Drawing.Size(227, 15)
        Me.StdLabel.TabIndex = 67
        Me.StdLabel.Text = ResourceStrings.LookupString(516614)
        '
        'AsmBox
        '
        Me.AsmBox.BackColor = System.Drawing.Color.Transparent
        Me.AsmBox.Controls.Add(Me.AsmCheck)
        Me.AsmBox.Controls.Add(Me.AsmLabel)
        Me.AsmBox.Location = New System.Drawing.Point(14, 268)
        Me.AsmBox.Name = "GroupBox2"
        Me.AsmBox.Size = New System.Drawing.Size(591, 42)
        Me.AsmBox.TabIndex = 68
        Me.AsmBox.TabStop = False
        Me.AsmBox.Text = "Gefährdungsbeurteilungen:"
        '
        'AsmCheck
        '
        Me.AsmCheck.AutoSize = True
        Me.AsmCheck.ForeColor = System.Drawing.Color.Transparent
        Me.AsmCheck.Location = New System.Drawing.Point(512, 18)
        Me.AsmCheck.Name = "chkAsm"
        Me.AsmCheck.Size = New System.Drawing.Size(15, 14)
        Me.AsmCheck.TabIndex = 69
        Me.AsmCheck.Tag = ResourceStrings.LookupString(23764)
        Me.AsmCheck.ThreeState = True
        Me.AsmCheck.UseVisualStyleBackColor = True
        '
        'AsmLabel
        '
        Me.AsmLabel.AutoSize = True
        Me.AsmLabel.BackColor = System.Drawing.Color.Transparent
        Me.AsmLabel.Location = New System.Drawing.Point(20, 18)
        Me.AsmLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.AsmLabel.Name = "Label2"
        Me.AsmLabel.Size = New System.Drawing.Size(227, 15)
        Me.AsmLabel.TabIndex = 68
        Me.AsmLabel.Text = ResourceStrings.LookupString(516614)
        '
        'GbuBox
        '
        Me.GbuBox.BackColor = System.Drawing.Color.Transparent
        Me.GbuBox.Controls.Add(Me.GbuCheck)
        Me.GbuBox.Controls.Add(Me.GbuLabel)
        Me.GbuBox.Location = New System.Drawing.Point(14, 316)
        Me.GbuBox.Name = "GroupBox3"
        Me.GbuBox.Size = New System.Drawing.Size(591, 42)
        Me.GbuBox.TabIndex = 68
        Me.GbuBox.TabStop = False
        Me.GbuBox.Text = "Arbeits- schutzmappe:"
        '
        'GbuCheck
        '
        Me.GbuCheck.AutoSize = True
        Me.GbuCheck.ForeColor = System.Drawing.Color.Transparent
        Me.GbuCheck.Location = New System.Drawing.Point(512, 17)
        Me.GbuCheck.Name = "chkGbu"
        Me.GbuCheck.Size = New System.Drawing.Size(15, 14)
        Me.GbuCheck.TabIndex = 69
        Me.GbuCheck.Tag = ResourceStrings.LookupString(24384)
        Me.GbuCheck.ThreeState = True
        Me.GbuCheck.UseVisualStyleBackColor = True
        '
        'GbuLabel
        '
        Me.GbuLabel.AutoSize = True
        Me.GbuLabel.BackColor = System.Drawing.Color.Transparent
        Me.GbuLabel.Location = New System.Drawing.Point(20, 18)
        Me.GbuLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.GbuLabel.Name = "Label3"
        Me.GbuLabel.Size = New System.Drawing.Size(227, 15)
        Me.GbuLabel.TabIndex = 68
        Me.GbuLabel.Text = ResourceStrings.LookupString(516614)
        '
        'SnsBox
        '
        Me.SnsBox.BackColor = System.Drawing.Color.Transparent
        Me.SnsBox.Controls.Add(Me.SnsCheck)
        Me.SnsBox.Controls.Add(Me.Label4)
        Me.SnsBox.Location = New System.Drawing.Point(14, 412)
        Me.SnsBox.Name = "GroupBox4"
        Me.SnsBox.Size = New System.Drawing.Size(591, 42)
        Me.SnsBox.TabIndex = 68
        Me.SnsBox.TabStop = False
        Me.SnsBox.Text = ResourceStrings.LookupString(517016)
        '
        'SnsCheck
        '
        Me.SnsCheck.AutoSize = True
        Me.SnsCheck.ForeColor = System.Drawing.Color.Transparent
        Me.SnsCheck.Location = New System.Drawing.Point(512, 17)
        Me.SnsCheck.Name = "chkSns"
        Me.SnsCheck.Size = New System.Drawing.Size(15, 14)
        Me.SnsCheck.TabIndex = 69
        Me.SnsCheck.Tag = ResourceStrings.LookupString(59678)
        Me.SnsCheck.ThreeState = True
        Me.SnsCheck.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(20, 18)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(227, 15)
        Me.Label4.TabIndex = 68
        Me.Label4.Text = ResourceStrings.LookupString(516614)
        '
        'ExpertBox
        '
        Me.ExpertBox.BackColor = System.Drawing.Color.Transparent
        Me.ExpertBox.Controls.Add(Me.ExpertLabel)
        Me.ExpertBox.Controls.Add(Me.ExpertButton)
        Me.ExpertBox.Location = New System.Drawing.Point(14, 461)
        Me.ExpertBox.Name = "GroupBox5"
        Me.ExpertBox.Size = New System.Drawing.Size(591, 42)
        Me.ExpertBox.TabIndex = 68
        Me.ExpertBox.TabStop = False
        Me.ExpertBox.Text = "Experten- einstellungen:"
        '
        'ExpertLabel
        '
        Me.ExpertLabel.AutoSize = True
        Me.ExpertLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExpertLabel.Location = New System.Drawing.Point(20, 18)
        Me.ExpertLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ExpertLabel.Name = "Label5"
        Me.ExpertLabel.Size = New System.Drawing.Size(225, 15)
        Me.ExpertLabel.TabIndex = 67
        Me.ExpertLabel.Text = "Expertenmodus: Wegweiser einzeln anzeigen "
        '
        'ExpertButton
        '
        Me.ExpertButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExpertButton.Location = New System.Drawing.Point(460, 13)
        Me.ExpertButton.Name = "btnExpert"
        Me.ExpertButton.Size = New System.Drawing.Size(117, 24)
        Me.ExpertButton.TabIndex = 18
        Me.ExpertButton.Text = "Expertenmodus"
        Me.ExpertButton.UseVisualStyleBackColor = True
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(252, 516)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = "ctlDreiButtons"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 69
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(13, 82)
        Me.NoteLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NoteLabel.Name = "Label56"
        Me.NoteLabel.Size = New System.Drawing.Size(475, 75)
        Me.NoteLabel.TabIndex = 71
        Me.NoteLabel.Text = resources.GetString("Label56.Text")
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Bold)
        Me.WarningLabel.Location = New System.Drawing.Point(13, 54)
        Me.WarningLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.WarningLabel.Name = "Label64"
        Me.WarningLabel.Size = New System.Drawing.Size(474, 20)
        Me.WarningLabel.TabIndex = 70
        Me.WarningLabel.Text = "Wegweiserhandbuch"
        Me.WarningLabel.Visible = False
        '
        'SgpBox
        '
        Me.SgpBox.BackColor = System.Drawing.Color.Transparent
        Me.SgpBox.Controls.Add(Me.SgpCheck)
        Me.SgpBox.Controls.Add(Me.SgpLabel)
        Me.SgpBox.Location = New System.Drawing.Point(14, 364)
        Me.SgpBox.Name = "GroupBox6"
        Me.SgpBox.Size = New System.Drawing.Size(591, 42)
        Me.SgpBox.TabIndex = 70
        Me.SgpBox.TabStop = False
        Me.SgpBox.Text = "Sicherheitsgrund- programm:"
        '
        'SgpCheck
        '
        Me.SgpCheck.AutoSize = True
        Me.SgpCheck.ForeColor = System.Drawing.Color.Transparent
        Me.SgpCheck.Location = New System.Drawing.Point(512, 17)
        Me.SgpCheck.Name = "chkSgp"
        Me.SgpCheck.Size = New System.Drawing.Size(15, 14)
        Me.SgpCheck.TabIndex = 69
        Me.SgpCheck.Tag = ResourceStrings.LookupString(23882)
        Me.SgpCheck.ThreeState = True
        Me.SgpCheck.UseVisualStyleBackColor = True
        '
        'SgpLabel
        '
        Me.SgpLabel.AutoSize = True
        Me.SgpLabel.BackColor = System.Drawing.Color.Transparent
        Me.SgpLabel.Location = New System.Drawing.Point(20, 18)
        Me.SgpLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SgpLabel.Name = "Label6"
        Me.SgpLabel.Size = New System.Drawing.Size(227, 15)
        Me.SgpLabel.TabIndex = 68
        Me.SgpLabel.Text = ResourceStrings.LookupString(516614)
        '
        'frmUsrGuiMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(616, 557)
        Me.Controls.Add(Me.SgpBox)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.WarningLabel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.ExpertBox)
        Me.Controls.Add(Me.SnsBox)
        Me.Controls.Add(Me.GbuBox)
        Me.Controls.Add(Me.AsmBox)
        Me.Controls.Add(Me.StdBox)
        Me.Controls.Add(Me.AllVisibleBox)
        Me.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUsrGuiMain"
        Me.ShowInTaskbar = False
        Me.Text = "Benutzeroberfläche konfigurieren"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.PicF1, 0)
        Me.Controls.SetChildIndex(Me.AllVisibleBox, 0)
        Me.Controls.SetChildIndex(Me.StdBox, 0)
        Me.Controls.SetChildIndex(Me.AsmBox, 0)
        Me.Controls.SetChildIndex(Me.GbuBox, 0)
        Me.Controls.SetChildIndex(Me.SnsBox, 0)
        Me.Controls.SetChildIndex(Me.ExpertBox, 0)
        Me.Controls.SetChildIndex(Me.ButtonPanel, 0)
        Me.Controls.SetChildIndex(Me.WarningLabel, 0)
        Me.Controls.SetChildIndex(Me.NoteLabel, 0)
        Me.Controls.SetChildIndex(Me.SgpBox, 0)
        CType(Me.PicF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AllVisibleBox.ResumeLayout(False)
        Me.AllVisibleBox.PerformLayout()
        Me.StdBox.ResumeLayout(False)
        Me.StdBox.PerformLayout()
        Me.AsmBox.ResumeLayout(False)
        Me.AsmBox.PerformLayout()
        Me.GbuBox.ResumeLayout(False)
        Me.GbuBox.PerformLayout()
        Me.SnsBox.ResumeLayout(False)
        Me.SnsBox.PerformLayout()
        Me.ExpertBox.ResumeLayout(False)
        Me.ExpertBox.PerformLayout()
        Me.SgpBox.ResumeLayout(False)
        Me.SgpBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AllVisibleBox As GroupBox
    Friend WithEvents AllVisibleLabel As Label
    Friend WithEvents AllVisibleButton As Button
    Friend WithEvents StdBox As GroupBox
    Friend WithEvents StdLabel As Label
    Friend WithEvents AsmBox As GroupBox
    Friend WithEvents GbuBox As GroupBox
    Friend WithEvents SnsBox As GroupBox
    Friend WithEvents ExpertBox As GroupBox
    Friend WithEvents ExpertLabel As Label
    Friend WithEvents ExpertButton As Button
    Friend WithEvents ButtonPanel As jvZweiButtons
    Friend WithEvents AsmLabel As Label
    Friend WithEvents GbuLabel As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents AsmCheck As CheckBox
    Friend WithEvents GbuCheck As CheckBox
    Friend WithEvents SnsCheck As CheckBox
    Friend WithEvents StdCheck As CheckBox
    Friend WithEvents NoteLabel As Label
    Friend WithEvents WarningLabel As Label
    Friend WithEvents SgpBox As GroupBox
    Friend WithEvents SgpCheck As CheckBox
    Friend WithEvents SgpLabel As Label
End Class
