<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatenAustausch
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatenAustausch))
        Me.DbSourceBox = New System.Windows.Forms.GroupBox()
        Me.SourcePathBox = New System.Windows.Forms.TextBox()
        Me.SourceCaption = New System.Windows.Forms.Label()
        Me.BrowseDatabaseButton = New System.Windows.Forms.Button()
        Me.ProgramPartBox = New System.Windows.Forms.GroupBox()
        Me.NoRightsLabel = New System.Windows.Forms.Label()
        Me.ProgTypeCombo = New System.Windows.Forms.ComboBox()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ItemsBox = New System.Windows.Forms.GroupBox()
        Me.ItemsCaption = New System.Windows.Forms.Label()
        Me.ListHintLabel = New System.Windows.Forms.Label()
        Me.ItemsListView = New System.Windows.Forms.ListView()
        Me.ItemHeader = New System.Windows.Forms.ColumnHeader()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ImportBox = New System.Windows.Forms.GroupBox()
        Me.HeaderTitle = New System.Windows.Forms.Label()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.CameraIcon = New System.Windows.Forms.PictureBox()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.DbSourceBox.SuspendLayout()
        Me.ProgramPartBox.SuspendLayout()
        Me.ItemsBox.SuspendLayout()
        Me.ImportBox.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CameraIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DbSourceBox
        '
        Me.DbSourceBox.BackColor = System.Drawing.Color.Transparent
        Me.DbSourceBox.Controls.Add(Me.SourcePathBox)
        Me.DbSourceBox.Controls.Add(Me.SourceCaption)
        Me.DbSourceBox.Controls.Add(Me.BrowseDatabaseButton)
        Me.DbSourceBox.Location = New System.Drawing.Point(12, 64)
        Me.DbSourceBox.Name = ResourceStrings.LookupString(62922)
        Me.DbSourceBox.Size = New System.Drawing.Size(398, 130)
        Me.DbSourceBox.TabIndex = 2
        Me.DbSourceBox.TabStop = False
        Me.DbSourceBox.Text = ResourceStrings.LookupString(217413)
        '
        'SourcePathBox
        '
        Me.SourcePathBox.Location = New System.Drawing.Point(21, 89)
        Me.SourcePathBox.Name = ResourceStrings.LookupString(218785)
        Me.SourcePathBox.ReadOnly = True
        Me.SourcePathBox.Size = New System.Drawing.Size(354, 21)
        Me.SourcePathBox.TabIndex = 3
        '
        'SourceCaption
        '
        Me.SourceCaption.AutoSize = True
        Me.SourceCaption.Location = New System.Drawing.Point(26, 70)
        Me.SourceCaption.Name = ResourceStrings.LookupString(15013)
        Me.SourceCaption.Size = New System.Drawing.Size(77, 15)
        Me.SourceCaption.TabIndex = 2
        Me.SourceCaption.Text = ResourceStrings.LookupString(218770)
        '
        'BrowseDatabaseButton
        '
        Me.BrowseDatabaseButton.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseDatabaseButton.Location = New System.Drawing.Point(22, 36)
        Me.BrowseDatabaseButton.Name = ResourceStrings.LookupString(218757)
        Me.BrowseDatabaseButton.Size = New System.Drawing.Size(355, 27)
        Me.BrowseDatabaseButton.TabIndex = 0
        Me.BrowseDatabaseButton.Text = ResourceStrings.LookupString(218760)
        Me.BrowseDatabaseButton.UseVisualStyleBackColor = True
        '
        'ProgramPartBox
        '
        Me.ProgramPartBox.BackColor = System.Drawing.Color.Transparent
        Me.ProgramPartBox.Controls.Add(Me.NoRightsLabel)
        Me.ProgramPartBox.Controls.Add(Me.ProgTypeCombo)
        Me.ProgramPartBox.Enabled = False
        Me.ProgramPartBox.Location = New System.Drawing.Point(424, 64)
        Me.ProgramPartBox.Name = ResourceStrings.LookupString(218835)
        Me.ProgramPartBox.Size = New System.Drawing.Size(398, 130)
        Me.ProgramPartBox.TabIndex = 3
        Me.ProgramPartBox.TabStop = False
        Me.ProgramPartBox.Text = ResourceStrings.LookupString(218819)
        '
        'NoRightsLabel
        '
        Me.NoRightsLabel.AutoSize = True
        Me.NoRightsLabel.Location = New System.Drawing.Point(18, 70)
        Me.NoRightsLabel.Name = ResourceStrings.LookupString(218680)
        Me.NoRightsLabel.Size = New System.Drawing.Size(368, 15)
        Me.NoRightsLabel.TabIndex = 1
        Me.NoRightsLabel.Text = ResourceStrings.LookupString(218671)
        '
        'ProgTypeCombo
        '
        Me.ProgTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProgTypeCombo.FormattingEnabled = True
        Me.ProgTypeCombo.Location = New System.Drawing.Point(22, 37)
        Me.ProgTypeCombo.Name = ResourceStrings.LookupString(218735)
        Me.ProgTypeCombo.Size = New System.Drawing.Size(354, 23)
        Me.ProgTypeCombo.TabIndex = 0
        '
        'ImportButton
        '
        Me.ImportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ImportButton.Enabled = False
        Me.ImportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ImportButton.Location = New System.Drawing.Point(117, 82)
        Me.ImportButton.Name = ResourceStrings.LookupString(180483)
        Me.ImportButton.Size = New System.Drawing.Size(175, 32)
        Me.ImportButton.TabIndex = 0
        Me.ImportButton.Text = ResourceStrings.LookupString(218707)
        Me.ImportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(647, 417)
        Me.CloseButton.Name = ResourceStrings.LookupString(12532)
        Me.CloseButton.Size = New System.Drawing.Size(175, 32)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = ResourceStrings.LookupString(63237)
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ItemsBox
        '
        Me.ItemsBox.BackColor = System.Drawing.Color.Transparent
        Me.ItemsBox.Controls.Add(Me.ItemsCaption)
        Me.ItemsBox.Controls.Add(Me.ListHintLabel)
        Me.ItemsBox.Controls.Add(Me.ItemsListView)
        Me.ItemsBox.Enabled = False
        Me.ItemsBox.Location = New System.Drawing.Point(12, 206)
        Me.ItemsBox.Name = ResourceStrings.LookupString(218688)
        Me.ItemsBox.Size = New System.Drawing.Size(398, 243)
        Me.ItemsBox.TabIndex = 4
        Me.ItemsBox.TabStop = False
        Me.ItemsBox.Text = ResourceStrings.LookupString(219062)
        '
        'ItemsCaption
        '
        Me.ItemsCaption.AutoSize = True
        Me.ItemsCaption.Location = New System.Drawing.Point(26, 216)
        Me.ItemsCaption.Name = ResourceStrings.LookupString(13586)
        Me.ItemsCaption.Size = New System.Drawing.Size(232, 15)
        Me.ItemsCaption.TabIndex = 2
        Me.ItemsCaption.Text = ResourceStrings.LookupString(219043)
        '
        'ListHintLabel
        '
        Me.ListHintLabel.AutoSize = True
        Me.ListHintLabel.Location = New System.Drawing.Point(26, 28)
        Me.ListHintLabel.Name = ResourceStrings.LookupString(219020)
        Me.ListHintLabel.Size = New System.Drawing.Size(98, 15)
        Me.ListHintLabel.TabIndex = 1
        Me.ListHintLabel.Text = ResourceStrings.LookupString(219122)
        Me.ListHintLabel.Visible = False
        '
        'ItemsListView
        '
        Me.ItemsListView.CheckBoxes = True
        Me.ItemsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemHeader})
        Me.ItemsListView.FullRowSelect = True
        Me.ItemsListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemsListView.HideSelection = False
        Me.ItemsListView.Location = New System.Drawing.Point(23, 28)
        Me.ItemsListView.MultiSelect = False
        Me.ItemsListView.Name = ResourceStrings.LookupString(219119)
        Me.ItemsListView.OwnerDraw = True
        Me.ItemsListView.Size = New System.Drawing.Size(354, 187)
        Me.ItemsListView.TabIndex = 0
        Me.ItemsListView.UseCompatibleStateImageBehavior = False
        Me.ItemsListView.View = System.Windows.Forms.View.Details
        '
        'ItemHeader
        '
        Me.ItemHeader.Text = ""
        Me.ItemHeader.Width = 0
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = ResourceStrings.LookupString(182885)
        '
        'ImportBox
        '
        Me.ImportBox.BackColor = System.Drawing.Color.Transparent
        Me.ImportBox.Controls.Add(Me.ImportButton)
        Me.ImportBox.Enabled = False
        Me.ImportBox.Location = New System.Drawing.Point(424, 206)
        Me.ImportBox.Name = ResourceStrings.LookupString(219101)
        Me.ImportBox.Size = New System.Drawing.Size(398, 195)
        Me.ImportBox.TabIndex = 5
        Me.ImportBox.TabStop = False
        Me.ImportBox.Text = ResourceStrings.LookupString(219086)
        '
        'HeaderTitle
        '
        Me.HeaderTitle.AutoSize = True
        Me.HeaderTitle.BackColor = System.Drawing.Color.Transparent
        Me.HeaderTitle.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderTitle.Location = New System.Drawing.Point(12, 16)
        Me.HeaderTitle.Name = ResourceStrings.LookupString(13133)
        Me.HeaderTitle.Size = New System.Drawing.Size(134, 19)
        Me.HeaderTitle.TabIndex = 0
        Me.HeaderTitle.Text = ResourceStrings.LookupString(218919)
        '
        'LogoPanel
        '
        Me.LogoPanel.BackColor = System.Drawing.Color.Transparent
        Me.LogoPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.LogoPanel.Location = New System.Drawing.Point(699, 0)
        Me.LogoPanel.Name = ResourceStrings.LookupString(13142)
        Me.LogoPanel.Size = New System.Drawing.Size(120, 60)
        Me.LogoPanel.TabIndex = 1
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject(ResourceStrings.LookupString(13151)), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(656, 13)
        Me.picF1.Name = ResourceStrings.LookupString(13123)
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 110
        Me.picF1.TabStop = False
        '
        'CameraIcon
        '
        Me.CameraIcon.BackColor = System.Drawing.Color.Transparent
        Me.CameraIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraIcon.Image = CType(resources.GetObject(ResourceStrings.LookupString(53145)), System.Drawing.Image)
        Me.CameraIcon.Location = New System.Drawing.Point(616, 13)
        Me.CameraIcon.Name = ResourceStrings.LookupString(53132)
        Me.CameraIcon.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraIcon.Size = New System.Drawing.Size(33, 24)
        Me.CameraIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraIcon.TabIndex = 111
        Me.CameraIcon.TabStop = False
        Me.ToolTips.SetToolTip(Me.CameraIcon, ResourceStrings.LookupString(73457))
        Me.CameraIcon.Visible = False
        '
        'frmDatenAustausch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(835, 460)
        Me.Controls.Add(Me.CameraIcon)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.LogoPanel)
        Me.Controls.Add(Me.HeaderTitle)
        Me.Controls.Add(Me.ImportBox)
        Me.Controls.Add(Me.ItemsBox)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ProgramPartBox)
        Me.Controls.Add(Me.DbSourceBox)
        Me.DataBindings.Add(New System.Windows.Forms.Binding(ResourceStrings.LookupString(15080), My.Settings, ResourceStrings.LookupString(31885), True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.Settings.frmDatenAustausch
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ResourceStrings.LookupString(31885)
        Me.Text = ResourceStrings.LookupString(218920)
        Me.DbSourceBox.ResumeLayout(False)
        Me.DbSourceBox.PerformLayout()
        Me.ProgramPartBox.ResumeLayout(False)
        Me.ProgramPartBox.PerformLayout()
        Me.ItemsBox.ResumeLayout(False)
        Me.ItemsBox.PerformLayout()
        Me.ImportBox.ResumeLayout(False)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CameraIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DbSourceBox As GroupBox
    Friend WithEvents ProgramPartBox As GroupBox
    Friend WithEvents ImportButton As Button
    Friend WithEvents CloseButton As Button
    Friend WithEvents ItemsBox As GroupBox
    Friend WithEvents SourcePathBox As TextBox
    Friend WithEvents SourceCaption As Label
    Friend WithEvents BrowseDatabaseButton As Button
    Friend WithEvents OpenDialog As OpenFileDialog
    Friend WithEvents ListHintLabel As Label
    Friend WithEvents ItemsListView As ListView
    Friend WithEvents ItemHeader As ColumnHeader
    Friend WithEvents ProgTypeCombo As ComboBox
    Friend WithEvents ImportBox As GroupBox
    Friend WithEvents HeaderTitle As Label
    Friend WithEvents LogoPanel As Panel
    Friend WithEvents NoRightsLabel As Label
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents CameraIcon As PictureBox
    Friend WithEvents ToolTips As ToolTip
    Friend WithEvents ItemsCaption As Label
End Class
