<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSigeAlternativeStart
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
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeAlternativeStart))
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FlowPlanMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Part2Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanNameBox = New System.Windows.Forms.TextBox()
        Me.PlanNameLabel = New System.Windows.Forms.Label()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DocButton = New System.Windows.Forms.Button()
        Me.CamPicture = New System.Windows.Forms.PictureBox()
        Me.MainMenu.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CamPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.AutoSize = False
        Me.MainMenu.BackColor = System.Drawing.SystemColors.Control
        Me.MainMenu.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FlowPlanMenu, Me.DocMenu, Me.Part2Menu})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "msMenu"
        Me.MainMenu.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MainMenu.Size = New System.Drawing.Size(964, 42)
        Me.MainMenu.TabIndex = 0
        Me.MainMenu.Text = "MenuStrip1"
        '
        'FlowPlanMenu
        '
        Me.FlowPlanMenu.BackColor = System.Drawing.SystemColors.Control
        Me.FlowPlanMenu.CheckOnClick = True
        Me.FlowPlanMenu.Name = "MenuAblaufplan"
        Me.FlowPlanMenu.Size = New System.Drawing.Size(88, 38)
        Me.FlowPlanMenu.Text = "&Bauplan"
        '
        'DocMenu
        '
        Me.DocMenu.CheckOnClick = True
        Me.DocMenu.Name = "MenuDoku"
        Me.DocMenu.Size = New System.Drawing.Size(89, 38)
        Me.DocMenu.Text = "&TOP'S / KP"
        '
        'Part2Menu
        '
        Me.Part2Menu.CheckOnClick = True
        Me.Part2Menu.Name = "MenuTeil2"
        Me.Part2Menu.Size = New System.Drawing.Size(62, 38)
        Me.Part2Menu.Text = "&rsp."
        '
        'PlanNameBox
        '
        Me.PlanNameBox.Location = New System.Drawing.Point(346, 11)
        Me.PlanNameBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PlanNameBox.MaxLength = 255
        Me.PlanNameBox.Name = "txtSigeplanname"
        Me.PlanNameBox.Size = New System.Drawing.Size(225, 20)
        Me.PlanNameBox.TabIndex = 2
        '
        'PlanNameLabel
        '
        Me.PlanNameLabel.AutoSize = True
        Me.PlanNameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.PlanNameLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlanNameLabel.Location = New System.Drawing.Point(305, 14)
        Me.PlanNameLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PlanNameLabel.Name = "Label1"
        Me.PlanNameLabel.Size = New System.Drawing.Size(37, 14)
        Me.PlanNameLabel.TabIndex = 1
        Me.PlanNameLabel.Text = "Name:"
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.SystemColors.Control
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(643, 9)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(28, 22)
        Me.picF1.TabIndex = 66
        Me.picF1.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.picF1, "Filmdatei aufrufen")
        '
        'DocButton
        '
        Me.DocButton.Location = New System.Drawing.Point(822, 6)
        Me.DocButton.Name = "btnDoku"
        Me.DocButton.Size = New System.Drawing.Size(130, 30)
        Me.DocButton.TabIndex = 68
        Me.DocButton.Text = "tTOPs/KP anzeigen"
        Me.DocButton.UseVisualStyleBackColor = True
        '
        'CamPicture
        '
        Me.CamPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CamPicture.BackColor = System.Drawing.SystemColors.Control
        Me.CamPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CamPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CamPicture.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CamPicture.Location = New System.Drawing.Point(609, 9)
        Me.CamPicture.Name = "picCam"
        Me.CamPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CamPicture.Size = New System.Drawing.Size(28, 22)
        Me.CamPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CamPicture.TabIndex = 92
        Me.CamPicture.TabStop = False
        Me.CamPicture.Visible = False
        '
        'frmSigeAlternativeStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(964, 642)
        Me.Controls.Add(Me.CamPicture)
        Me.Controls.Add(Me.DocButton)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.PlanNameLabel)
        Me.Controls.Add(Me.PlanNameBox)
        Me.Controls.Add(Me.MainMenu)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmSigeAlternativeStart", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmSigeAlternativeStart
        Me.MainMenuStrip = Me.MainMenu
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(980, 680)
        Me.Name = "frmSigeAlternativeStart"
        Me.ShowInTaskbar = False
        Me.Text = "Sige- und Bauplan Alternativ"
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CamPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MainMenu As MenuStrip
    Friend WithEvents FlowPlanMenu As ToolStripMenuItem
    Friend WithEvents DocMenu As ToolStripMenuItem
    Friend WithEvents Part2Menu As ToolStripMenuItem
    Friend WithEvents PlanNameBox As TextBox
    Friend WithEvents PlanNameLabel As Label
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents HelpToolTip As ToolTip
    Friend WithEvents DocButton As Button
    Friend WithEvents CamPicture As PictureBox
End Class
