<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeDirektstart
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeDirektstart))
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.PlanKopfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SigeDirKoordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SigeDirDokuMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BegehungMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.BegProButton = New System.Windows.Forms.Button()
        Me.BottomMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.DokumenteButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.MenuBar.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuBar
        '
        Me.MenuBar.AutoSize = False
        Me.MenuBar.BackColor = System.Drawing.SystemColors.Control
        Me.MenuBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlanKopfMenuItem, Me.SigeDirKoordMenuItem, Me.SigeDirDokuMenuItem, Me.BegehungMenuItem})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuBar"
        Me.MenuBar.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuBar.Size = New System.Drawing.Size(1136, 45)
        Me.MenuBar.TabIndex = 1
        Me.MenuBar.Text = "MenuBar"
        '
        'PlanKopfMenuItem
        '
        Me.PlanKopfMenuItem.CheckOnClick = True
        Me.PlanKopfMenuItem.Name = "PlanKopfMenuItem"
        Me.PlanKopfMenuItem.Size = New System.Drawing.Size(78, 41)
        Me.PlanKopfMenuItem.Text = "Objekt"
        '
        'SigeDirKoordMenuItem
        '
        Me.SigeDirKoordMenuItem.CheckOnClick = True
        Me.SigeDirKoordMenuItem.Name = "SigeDirKoordMenuItem"
        Me.SigeDirKoordMenuItem.Size = New System.Drawing.Size(143, 41)
        Me.SigeDirKoordMenuItem.Text = "Koordination"
        '
        'SigeDirDokuMenuItem
        '
        Me.SigeDirDokuMenuItem.CheckOnClick = True
        Me.SigeDirDokuMenuItem.Name = "SigeDirDokuMenuItem"
        Me.SigeDirDokuMenuItem.Size = New System.Drawing.Size(102, 41)
        Me.SigeDirDokuMenuItem.Text = "Planung"
        '
        'BegehungMenuItem
        '
        Me.BegehungMenuItem.Name = "BegehungMenuItem"
        Me.BegehungMenuItem.Size = New System.Drawing.Size(73, 41)
        Me.BegehungMenuItem.Text = "Planen"
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.NameLabel.Location = New System.Drawing.Point(466, 15)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(44, 15)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Name:"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(516, 12)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(357, 21)
        Me.NameTextBox.TabIndex = 3
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.BackColor = System.Drawing.SystemColors.Control
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(966, 9)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(42, 24)
        Me.picF1.TabIndex = 66
        Me.picF1.TabStop = False
        '
        'BegProButton
        '
        Me.BegProButton.AllowDrop = True
        Me.BegProButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BegProButton.BackColor = System.Drawing.Color.Transparent
        Me.BegProButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BegProButton.Location = New System.Drawing.Point(193, 649)
        Me.BegProButton.Name = "BegProButton"
        Me.BegProButton.Size = New System.Drawing.Size(175, 32)
        Me.BegProButton.TabIndex = 99
        Me.BegProButton.Text = "Besichtigung"
        Me.BegProButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.BegProButton, "Besichtigung bearbeiten ")
        Me.BegProButton.UseVisualStyleBackColor = True
        '
        'BottomMenuStrip
        '
        Me.BottomMenuStrip.AutoSize = False
        Me.BottomMenuStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomMenuStrip.Location = New System.Drawing.Point(0, 647)
        Me.BottomMenuStrip.Name = "BottomMenuStrip"
        Me.BottomMenuStrip.Size = New System.Drawing.Size(1136, 41)
        Me.BottomMenuStrip.TabIndex = 96
        Me.BottomMenuStrip.Text = "BottomMenuStrip"
        '
        'DokumenteButton
        '
        Me.DokumenteButton.AllowDrop = True
        Me.DokumenteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DokumenteButton.BackColor = System.Drawing.Color.Transparent
        Me.DokumenteButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DokumenteButton.Location = New System.Drawing.Point(12, 649)
        Me.DokumenteButton.Name = "DokumenteButton"
        Me.DokumenteButton.Size = New System.Drawing.Size(175, 32)
        Me.DokumenteButton.TabIndex = 97
        Me.DokumenteButton.Text = "Schließen"
        Me.DokumenteButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DokumenteButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.AllowDrop = True
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(949, 649)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(175, 32)
        Me.CloseButton.TabIndex = 98
        Me.CloseButton.Text = "Begehung"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'LogoPanel
        '
        Me.LogoPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPanel.BackColor = System.Drawing.SystemColors.Control
        Me.LogoPanel.BackgroundImage = My.Resources.Resources.vwt
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPanel.Location = New System.Drawing.Point(1023, -6)
        Me.LogoPanel.Name = "LogoPanel"
        Me.LogoPanel.Size = New System.Drawing.Size(100, 50)
        Me.LogoPanel.TabIndex = 101
        '
        'frmSigeDirektstart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1136, 688)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.BegProButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.DokumenteButton)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.MenuBar)
        Me.Controls.Add(Me.BottomMenuStrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuBar
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1152, 726)
        Me.Name = "frmSigeDirektstart"
        Me.ShowInTaskbar = False
        Me.Text = "Aufnahme"
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Friend WithEvents PlanKopfMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SigeDirKoordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SigeDirDokuMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents BegehungMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BottomMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents DokumenteButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents BegProButton As System.Windows.Forms.Button
    Friend WithEvents LogoPanel As System.Windows.Forms.Panel
End Class
