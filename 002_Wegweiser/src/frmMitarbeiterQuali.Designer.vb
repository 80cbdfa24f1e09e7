<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMitarbeiterQuali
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMitarbeiterQuali))
		Me.QualiLabel = New System.Windows.Forms.Label()
		Me.AcquiredCheck = New System.Windows.Forms.CheckBox()
		Me.AcquiredPicker = New System.Windows.Forms.DateTimePicker()
		Me.TrainingGroup = New System.Windows.Forms.GroupBox()
		Me.TrainingNote = New System.Windows.Forms.Label()
		Me.TrainingGrid = New System.Windows.Forms.DataGridView()
		Me.TitleLabel = New System.Windows.Forms.Label()
		Me.MonthsLabel = New System.Windows.Forms.Label()
		Me.ValidUntilPicker = New System.Windows.Forms.DateTimePicker()
		Me.ToggleLabel = New System.Windows.Forms.Label()
		Me.LeftPanel = New System.Windows.Forms.Panel()
		Me.RightPanel = New System.Windows.Forms.Panel()
		Me.ValidityGroup = New System.Windows.Forms.GroupBox()
		Me.StatusPicture = New System.Windows.Forms.PictureBox()
		Me.TooltipHelper = New System.Windows.Forms.ToolTip(Me.components)
		Me.picF1 = New System.Windows.Forms.PictureBox()
		Me.QualiNavigator = New Wegweiser.jvCboNavII()
		Me.ButtonBar = New Wegweiser.jvZweiButtons()
		Me.TrainingGroup.SuspendLayout()
		CType(Me.TrainingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ValidityGroup.SuspendLayout()
		CType(Me.StatusPicture, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'QualiLabel
		'
		Me.QualiLabel.AutoSize = True
		Me.QualiLabel.BackColor = System.Drawing.Color.Transparent
		Me.QualiLabel.ForeColor = System.Drawing.Color.Black
		Me.QualiLabel.Location = New System.Drawing.Point(14, 67)
		Me.QualiLabel.Name = "lblQuali"
		Me.QualiLabel.Size = New System.Drawing.Size(45, 15)
		Me.QualiLabel.TabIndex = 3
		Me.QualiLabel.Text = "Label2"
		'
		'AcquiredCheck
		'
		Me.AcquiredCheck.AutoSize = True
		Me.AcquiredCheck.BackColor = System.Drawing.Color.Transparent
		Me.AcquiredCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.AcquiredCheck.Location = New System.Drawing.Point(47, 26)
		Me.AcquiredCheck.Name = "chkErworben"
		Me.AcquiredCheck.Size = New System.Drawing.Size(100, 19)
		Me.AcquiredCheck.TabIndex = 0
		Me.AcquiredCheck.Text = "am erworben"
		Me.TooltipHelper.SetToolTip(Me.AcquiredCheck, "Haben Sie die Qualifikation erworben?")
		Me.AcquiredCheck.UseVisualStyleBackColor = False
		'
		'AcquiredPicker
		'
		Me.AcquiredPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.AcquiredPicker.Location = New System.Drawing.Point(166, 25)
		Me.AcquiredPicker.Name = "dtpErworben"
		Me.AcquiredPicker.Size = New System.Drawing.Size(108, 21)
		Me.AcquiredPicker.TabIndex = 0
		'
		'TrainingGroup
		'
		Me.TrainingGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.TrainingGroup.BackColor = System.Drawing.Color.Transparent
		Me.TrainingGroup.Controls.Add(Me.TrainingNote)
		Me.TrainingGroup.Controls.Add(Me.TrainingGrid)
		Me.TrainingGroup.Location = New System.Drawing.Point(12, 185)
		Me.TrainingGroup.Name = "grpSchulung"
		Me.TrainingGroup.Size = New System.Drawing.Size(548, 204)
		Me.TrainingGroup.TabIndex = 6
		Me.TrainingGroup.TabStop = False
		Me.TrainingGroup.Text = "Mögliche Schulungsträger / Termine"
		Me.TooltipHelper.SetToolTip(Me.TrainingGroup, "Qualifikation können Sie bei diesen Schulungsträger / zu diesem Termin erwerben")
		'
		'TrainingNote
		'
		Me.TrainingNote.AutoEllipsis = True
		Me.TrainingNote.AutoSize = True
		Me.TrainingNote.BackColor = System.Drawing.Color.Transparent
		Me.TrainingNote.Location = New System.Drawing.Point(45, 25)
		Me.TrainingNote.Name = "Label2"
		Me.TrainingNote.Size = New System.Drawing.Size(338, 33)
		Me.TrainingNote.TabIndex = 0
		Me.TrainingNote.Text = "Qualifikation können Sie bei diesen Schulungsträger / zu diesem Termin erwerben"
		Me.TrainingNote.UseCompatibleTextRendering = True
		'
		'TrainingGrid
		'
		Me.TrainingGrid.AllowUserToAddRows = False
		Me.TrainingGrid.AllowUserToDeleteRows = False
		Me.TrainingGrid.AllowUserToOrderColumns = True
		Me.TrainingGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.TrainingGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
		Me.TrainingGrid.BackgroundColor = System.Drawing.SystemColors.Window
		Me.TrainingGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TrainingGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.TrainingGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
		Me.TrainingGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
		Me.TrainingGrid.Location = New System.Drawing.Point(8, 66)
		Me.TrainingGrid.Name = "dgvSchulungen"
		Me.TrainingGrid.RowHeadersVisible = False
		Me.TrainingGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.TrainingGrid.Size = New System.Drawing.Size(530, 128)
		Me.TrainingGrid.TabIndex = 7
		'
		'TitleLabel
		'
		Me.TitleLabel.AutoSize = True
		Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
		Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
		Me.TitleLabel.Name = "lblTtl2"
		Me.TitleLabel.Size = New System.Drawing.Size(178, 19)
		Me.TitleLabel.TabIndex = 0
		Me.TitleLabel.Text = "Name des Mitarbeiters"
		'
		'MonthsLabel
		'
		Me.MonthsLabel.AutoSize = True
		Me.MonthsLabel.ForeColor = System.Drawing.Color.Black
		Me.MonthsLabel.Location = New System.Drawing.Point(47, 54)
		Me.MonthsLabel.Name = "lblMonate"
		Me.MonthsLabel.Size = New System.Drawing.Size(181, 15)
		Me.MonthsLabel.TabIndex = 7
		Me.MonthsLabel.Text = "Die Monate wurden noch ermittelt"
		'
		'ValidUntilPicker
		'
		Me.ValidUntilPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.ValidUntilPicker.Location = New System.Drawing.Point(362, 25)
		Me.ValidUntilPicker.Name = "dtpGiltBis"
		Me.ValidUntilPicker.Size = New System.Drawing.Size(109, 21)
		Me.ValidUntilPicker.TabIndex = 9
		'
		'ToggleLabel
		'
		Me.ToggleLabel.AutoSize = True
		Me.ToggleLabel.BackColor = System.Drawing.Color.Transparent
		Me.ToggleLabel.ForeColor = System.Drawing.Color.Black
		Me.ToggleLabel.Location = New System.Drawing.Point(305, 28)
		Me.ToggleLabel.Name = "lblGiltBis"
		Me.ToggleLabel.Size = New System.Drawing.Size(45, 15)
		Me.ToggleLabel.TabIndex = 10
		Me.ToggleLabel.Text = "gültig"
		'
		'LeftPanel
		'
		Me.LeftPanel.BackColor = System.Drawing.Color.Transparent
		Me.LeftPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
		Me.LeftPanel.Location = New System.Drawing.Point(450, 0)
		Me.LeftPanel.Name = "Panel1"
		Me.LeftPanel.Size = New System.Drawing.Size(50, 50)
		Me.LeftPanel.TabIndex = 1
		'
		'RightPanel
		'
		Me.RightPanel.BackColor = System.Drawing.Color.Transparent
		Me.RightPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
		Me.RightPanel.Location = New System.Drawing.Point(500, 0)
		Me.RightPanel.Name = "Panel2"
		Me.RightPanel.Size = New System.Drawing.Size(50, 50)
		Me.RightPanel.TabIndex = 2
		'
		'ValidityGroup
		'
		Me.ValidityGroup.BackColor = System.Drawing.Color.Transparent
		Me.ValidityGroup.Controls.Add(Me.StatusPicture)
		Me.ValidityGroup.Controls.Add(Me.MonthsLabel)
		Me.ValidityGroup.Controls.Add(Me.AcquiredCheck)
		Me.ValidityGroup.Controls.Add(Me.AcquiredPicker)
		Me.ValidityGroup.Controls.Add(Me.ValidUntilPicker)
		Me.ValidityGroup.Controls.Add(Me.ToggleLabel)
		Me.ValidityGroup.ForeColor = System.Drawing.Color.Black
		Me.ValidityGroup.Location = New System.Drawing.Point(12, 97)
		Me.ValidityGroup.Name = "grpGueltig"
		Me.ValidityGroup.Size = New System.Drawing.Size(548, 81)
		Me.ValidityGroup.TabIndex = 4
		Me.ValidityGroup.TabStop = False
		Me.ValidityGroup.Text = "Gültigkeit"
		Me.TooltipHelper.SetToolTip(Me.ValidityGroup, "Gültigkeitsdauer für die Qualifikation")
		'
		'StatusPicture
		'
		Me.StatusPicture.BackColor = System.Drawing.Color.Transparent
		Me.StatusPicture.Location = New System.Drawing.Point(14, 26)
		Me.StatusPicture.Name = "pbxStatus"
		Me.StatusPicture.Size = New System.Drawing.Size(21, 19)
		Me.StatusPicture.TabIndex = 89
		Me.StatusPicture.TabStop = False
		'
		'picF1
		'
		Me.picF1.BackColor = System.Drawing.Color.Transparent
		Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
		Me.picF1.Location = New System.Drawing.Point(367, 16)
		Me.picF1.Name = "picF1"
		Me.picF1.Size = New System.Drawing.Size(33, 24)
		Me.picF1.TabIndex = 65
		Me.picF1.TabStop = False
		Me.TooltipHelper.SetToolTip(Me.picF1, "F1-Hilfe")
		'
		'QualiNavigator
		'
		Me.QualiNavigator.AutoSize = True
		Me.QualiNavigator.BackColor = System.Drawing.Color.Transparent
		Me.QualiNavigator.Font = New System.Drawing.Font("Segoe UI", 8.25!)
		Me.QualiNavigator.Location = New System.Drawing.Point(12, 63)
		Me.QualiNavigator.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
		Me.QualiNavigator.Name = "JvCboNavII1"
		Me.QualiNavigator.Size = New System.Drawing.Size(350, 28)
		Me.QualiNavigator.TabIndex = 83
		'
		'ButtonBar
		'
		Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonBar.AutoSize = True
		Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
		Me.ButtonBar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ButtonBar.HasChanged = False
		Me.ButtonBar.Location = New System.Drawing.Point(207, 395)
		Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
		Me.ButtonBar.Name = "ctlDreiButtons"
		Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
		Me.ButtonBar.TabIndex = 9
		'
		'frmMitarbeiterQuali
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ClientSize = New System.Drawing.Size(570, 441)
		Me.Controls.Add(Me.QualiNavigator)
		Me.Controls.Add(Me.picF1)
		Me.Controls.Add(Me.ValidityGroup)
		Me.Controls.Add(Me.RightPanel)
		Me.Controls.Add(Me.LeftPanel)
		Me.Controls.Add(Me.TitleLabel)
		Me.Controls.Add(Me.ButtonBar)
		Me.Controls.Add(Me.TrainingGroup)
		Me.Controls.Add(Me.QualiLabel)
		Me.DataBindings.Add(New System.Windows.Forms.Binding("Tag", My.MySettings.Default, "frmMitarbeiterQuali", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.KeyPreview = True
		Me.Location = My.MySettings.Default.frmMitarbeiterQuali
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(586, 1024)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(586, 480)
		Me.Name = "frmMitarbeiterQuali"
		Me.Text = "Qualifikation für Mitarbeiter bearbeiten"
		Me.TrainingGroup.ResumeLayout(False)
		Me.TrainingGroup.PerformLayout()
		CType(Me.TrainingGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ValidityGroup.ResumeLayout(False)
		Me.ValidityGroup.PerformLayout()
		CType(Me.StatusPicture, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents QualiLabel As Label
    Friend WithEvents AcquiredCheck As CheckBox
    Friend WithEvents AcquiredPicker As DateTimePicker
    Friend WithEvents TrainingGroup As GroupBox
    Friend WithEvents TrainingNote As Label
    Friend WithEvents TitleLabel As Label
    Friend WithEvents TrainingGrid As DataGridView
    Friend WithEvents ValidUntilPicker As DateTimePicker
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents LeftPanel As Panel
    Friend WithEvents RightPanel As Panel
    Friend WithEvents ValidityGroup As GroupBox
    Friend WithEvents ToggleLabel As Label
    Friend WithEvents MonthsLabel As Label
    Friend WithEvents TooltipHelper As ToolTip
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents QualiNavigator As jvCboNavII
    Friend WithEvents StatusPicture As PictureBox
End Class
