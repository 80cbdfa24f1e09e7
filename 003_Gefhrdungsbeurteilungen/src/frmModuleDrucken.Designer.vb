<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModuleDrucken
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmModuleDrucken))
        Me.HeaderPicture = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.CategoryGroup = New System.Windows.Forms.GroupBox()
        Me.UserModuleList = New System.Windows.Forms.ListBox()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.StandardModuleList = New System.Windows.Forms.ListBox()
        Me.StandardLabel = New System.Windows.Forms.Label()
        Me.RiskRatingCheck = New System.Windows.Forms.CheckBox()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.WordButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ContentTree = New System.Windows.Forms.TreeView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.HeaderPicture, ComponentModel.ISupportInitialize).BeginInit()
        Me.CategoryGroup.SuspendLayout()
        CType(Me.PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderPicture
        '
        Me.HeaderPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPicture.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HeaderPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HeaderPicture.Location = New System.Drawing.Point(549, 24)
        Me.HeaderPicture.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.HeaderPicture.Name = "HeaderPicture"
        Me.HeaderPicture.Size = New System.Drawing.Size(29, 49)
        Me.HeaderPicture.TabIndex = 82
        Me.HeaderPicture.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.ForeColor = System.Drawing.Color.Navy
        Me.TitleLabel.Location = New System.Drawing.Point(17, 12)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(94, 15)
        Me.TitleLabel.TabIndex = 84
        Me.TitleLabel.Text = "lblTtl"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SubtitleLabel.Location = New System.Drawing.Point(17, 43)
        Me.SubtitleLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SubtitleLabel.Name = "SubtitleLabel"
        Me.SubtitleLabel.Size = New System.Drawing.Size(310, 15)
        Me.SubtitleLabel.TabIndex = 83
        Me.SubtitleLabel.Text = "Optionen für den Ausdruck von Gefährdungsbeurteilungen "
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CategoryGroup
        '
        Me.CategoryGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CategoryGroup.BackColor = System.Drawing.Color.Transparent
        Me.CategoryGroup.Controls.Add(Me.UserModuleList)
        Me.CategoryGroup.Controls.Add(Me.UserLabel)
        Me.CategoryGroup.Controls.Add(Me.StandardModuleList)
        Me.CategoryGroup.Controls.Add(Me.StandardLabel)
        Me.CategoryGroup.Location = New System.Drawing.Point(15, 77)
        Me.CategoryGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CategoryGroup.Name = "CategoryGroup"
        Me.CategoryGroup.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CategoryGroup.Size = New System.Drawing.Size(586, 417)
        Me.CategoryGroup.TabIndex = 85
        Me.CategoryGroup.TabStop = False
        '
        'UserModuleList
        '
        Me.UserModuleList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserModuleList.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.UserModuleList.FormattingEnabled = True
        Me.UserModuleList.ItemHeight = 15
        Me.UserModuleList.Location = New System.Drawing.Point(14, 258)
        Me.UserModuleList.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.UserModuleList.Name = "UserModuleList"
        Me.UserModuleList.Size = New System.Drawing.Size(550, 139)
        Me.UserModuleList.TabIndex = 3
        '
        'UserLabel
        '
        Me.UserLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UserLabel.AutoSize = True
        Me.UserLabel.Location = New System.Drawing.Point(10, 239)
        Me.UserLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.UserLabel.Name = "UserLabel"
        Me.UserLabel.Size = New System.Drawing.Size(135, 15)
        Me.UserLabel.TabIndex = 2
        Me.UserLabel.Text = "eigene Bausteine:"
        '
        'StandardModuleList
        '
        Me.StandardModuleList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StandardModuleList.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.StandardModuleList.FormattingEnabled = True
        Me.StandardModuleList.ItemHeight = 15
        Me.StandardModuleList.Location = New System.Drawing.Point(14, 36)
        Me.StandardModuleList.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.StandardModuleList.Name = "StandardModuleList"
        Me.StandardModuleList.Size = New System.Drawing.Size(550, 184)
        Me.StandardModuleList.TabIndex = 1
        '
        'StandardLabel
        '
        Me.StandardLabel.AutoSize = True
        Me.StandardLabel.Location = New System.Drawing.Point(10, 15)
        Me.StandardLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StandardLabel.Name = "StandardLabel"
        Me.StandardLabel.Size = New System.Drawing.Size(104, 15)
        Me.StandardLabel.TabIndex = 0
        Me.StandardLabel.Text = "Standardteile:"
        '
        'RiskRatingCheck
        '
        Me.RiskRatingCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RiskRatingCheck.AutoSize = True
        Me.RiskRatingCheck.BackColor = System.Drawing.Color.Transparent
        Me.RiskRatingCheck.Checked = True
        Me.RiskRatingCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RiskRatingCheck.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RiskRatingCheck.Location = New System.Drawing.Point(624, 165)
        Me.RiskRatingCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RiskRatingCheck.Name = "RiskRatingCheck"
        Me.RiskRatingCheck.Size = New System.Drawing.Size(139, 49)
        Me.RiskRatingCheck.TabIndex = 86
        Me.RiskRatingCheck.Text = "Risikobewertungsmatrix erstellen"
        Me.RiskRatingCheck.UseVisualStyleBackColor = False
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.BackColor = System.Drawing.Color.Transparent
        Me.ReportButton.Location = New System.Drawing.Point(605, 82)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.Size = New System.Drawing.Size(175, 32)
        Me.ReportButton.TabIndex = 87
        Me.ReportButton.Text = "Everest-Bericht erstellen"
        Me.ReportButton.UseVisualStyleBackColor = False
        '
        'WordButton
        '
        Me.WordButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WordButton.BackColor = System.Drawing.Color.Transparent
        Me.WordButton.Location = New System.Drawing.Point(605, 121)
        Me.WordButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WordButton.Name = "WordButton"
        Me.WordButton.Size = New System.Drawing.Size(175, 32)
        Me.WordButton.TabIndex = 88
        Me.WordButton.Text = "Gefährdungsbeurteilung erstellen"
        Me.WordButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.Color.Transparent
        Me.CancelButton.Location = New System.Drawing.Point(605, 461)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(175, 32)
        Me.CancelButton.TabIndex = 89
        Me.CancelButton.Text = "Abbruch"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ContentTree
        '
        Me.ContentTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentTree.Location = New System.Drawing.Point(646, 275)
        Me.ContentTree.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ContentTree.Name = "ContentTree"
        Me.ContentTree.Size = New System.Drawing.Size(117, 119)
        Me.ContentTree.TabIndex = 90
        Me.ContentTree.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.bdh
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(661, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 60)
        Me.PictureBox1.TabIndex = 1033
        Me.PictureBox1.TabStop = False
        '
        'frmModuleDrucken
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(786, 505)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ContentTree)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.WordButton)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.RiskRatingCheck)
        Me.Controls.Add(Me.CategoryGroup)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.HeaderPicture)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(756, 544)
        Me.Name = "frmModuleDrucken"
        Me.ShowInTaskbar = False
        Me.Text = "Module drucken - Optionen vor dem Drucken"
        CType(Me.HeaderPicture, ComponentModel.ISupportInitialize).EndInit()
        Me.CategoryGroup.ResumeLayout(False)
        Me.CategoryGroup.PerformLayout()
        CType(Me.PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Friend WithEvents HeaderPicture As PictureBox
    Friend WithEvents TitleLabel As Label
    Friend WithEvents SubtitleLabel As Label
    Friend WithEvents CategoryGroup As GroupBox
    Friend WithEvents RiskRatingCheck As CheckBox
    Friend WithEvents ReportButton As Button
    Friend WithEvents WordButton As Button
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents UserModuleList As ListBox
    Friend WithEvents UserLabel As Label
    Friend WithEvents StandardModuleList As ListBox
    Friend WithEvents StandardLabel As Label
    Friend WithEvents ContentTree As TreeView
    Public WithEvents PictureBox1 As PictureBox
End Class
