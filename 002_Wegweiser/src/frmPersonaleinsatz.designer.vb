<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersonaleinsatz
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPersonaleinsatz))
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.FunctionTextBox = New System.Windows.Forms.TextBox()
        Me.ShortDescTextBox = New System.Windows.Forms.TextBox()
        Me.ShortDescLabel = New System.Windows.Forms.Label()
        Me.QualiNameComboBox = New System.Windows.Forms.ComboBox()
        Me.QualiLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.DeleteQualiButton = New System.Windows.Forms.Button()
        Me.DeleteProofButton = New System.Windows.Forms.Button()
        Me.ProofNameComboBox = New System.Windows.Forms.ComboBox()
        Me.DeleteCareButton = New System.Windows.Forms.Button()
        Me.CareNameComboBox = New System.Windows.Forms.ComboBox()
        Me.DeleteInvestButton = New System.Windows.Forms.Button()
        Me.InvestNameComboBox = New System.Windows.Forms.ComboBox()
        Me.QualificationsList = New System.Windows.Forms.ListView()
        Me.ProofsList = New System.Windows.Forms.ListView()
        Me.CareList = New System.Windows.Forms.ListView()
        Me.InvestigationsList = New System.Windows.Forms.ListView()
        Me.ShowAllCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProofsLabel = New System.Windows.Forms.Label()
        Me.CareLabel = New System.Windows.Forms.Label()
        Me.InvestigationLabel = New System.Windows.Forms.Label()
        Me.CameraPicture = New System.Windows.Forms.PictureBox()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.ButtonBar = New jvZweiButtons()
        Me.DocumentsLabel = New System.Windows.Forms.Label()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 75)
        Me.DescriptionLabel.Name = "Label10"
        Me.DescriptionLabel.Size = New System.Drawing.Size(78, 15)
        Me.DescriptionLabel.TabIndex = 2
        Me.DescriptionLabel.Text = "Bezeichnung"
        '
        'FunctionTextBox
        '
        Me.FunctionTextBox.Location = New System.Drawing.Point(12, 93)
        Me.FunctionTextBox.Name = "txtBez"
        Me.FunctionTextBox.Size = New System.Drawing.Size(236, 21)
        Me.FunctionTextBox.TabIndex = 3
        Me.ToolTipHelp.SetToolTip(Me.FunctionTextBox, "Name")
        '
        'ShortDescTextBox
        '
        Me.ShortDescTextBox.Location = New System.Drawing.Point(259, 93)
        Me.ShortDescTextBox.Name = "txtKurzBez"
        Me.ShortDescTextBox.Size = New System.Drawing.Size(107, 21)
        Me.ShortDescTextBox.TabIndex = 5
        Me.ToolTipHelp.SetToolTip(Me.ShortDescTextBox, "Kurz-Bezeichnung")
        '
        'ShortDescLabel
        '
        Me.ShortDescLabel.AutoSize = True
        Me.ShortDescLabel.BackColor = System.Drawing.Color.Transparent
        Me.ShortDescLabel.Location = New System.Drawing.Point(259, 75)
        Me.ShortDescLabel.Name = "Label14"
        Me.ShortDescLabel.Size = New System.Drawing.Size(101, 15)
        Me.ShortDescLabel.TabIndex = 4
        Me.ShortDescLabel.Text = "Kurz-Bezeichnung"
        '
        'QualiNameComboBox
        '
        Me.QualiNameComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.QualiNameComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.QualiNameComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.QualiNameComboBox.ItemHeight = 15
        Me.QualiNameComboBox.Location = New System.Drawing.Point(12, 148)
        Me.QualiNameComboBox.Name = "cmbQualiName"
        Me.QualiNameComboBox.Size = New System.Drawing.Size(328, 23)
        Me.QualiNameComboBox.TabIndex = 7
        Me.ToolTipHelp.SetToolTip(Me.QualiNameComboBox, resources.GetString("cmbQualiName.ToolTip"))
        '
        'QualiLabel
        '
        Me.QualiLabel.AutoSize = True
        Me.QualiLabel.BackColor = System.Drawing.Color.Transparent
        Me.QualiLabel.Location = New System.Drawing.Point(12, 130)
        Me.QualiLabel.Name = "Label16"
        Me.QualiLabel.Size = New System.Drawing.Size(170, 15)
        Me.QualiLabel.TabIndex = 6
        Me.QualiLabel.Text = "Qualifikationsbezeichnung"
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.SubtitleLabel.Location = New System.Drawing.Point(10, 12)
        Me.SubtitleLabel.Name = "lblTtl2"
        Me.SubtitleLabel.Size = New System.Drawing.Size(152, 19)
        Me.SubtitleLabel.TabIndex = 1
        Me.SubtitleLabel.Text = "Personal/-einsatz"
        '
        'TopPanel
        '
        Me.TopPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.TopPanel.Location = New System.Drawing.Point(615, 0)
        Me.TopPanel.Name = "Panel1"
        Me.TopPanel.Size = New System.Drawing.Size(120, 60)
        Me.TopPanel.TabIndex = 1
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(577, 13)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 66
        Me.picF1.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.picF1, "Hilfevideo Titelmaske")
        '
        'DeleteQualiButton
        '
        Me.DeleteQualiButton.Image = Global.Wegweiser.My.Resources.Resources.vyd
        Me.DeleteQualiButton.Location = New System.Drawing.Point(341, 147)
        Me.DeleteQualiButton.Name = "btnDelQuali"
        Me.DeleteQualiButton.Size = New System.Drawing.Size(26, 26)
        Me.DeleteQualiButton.TabIndex = 68
        Me.ToolTipHelp.SetToolTip(Me.DeleteQualiButton, "Eintrag hinzufügen")
        Me.DeleteQualiButton.UseVisualStyleBackColor = True
        '
        'DeleteProofButton
        '
        Me.DeleteProofButton.Image = Global.Wegweiser.My.Resources.Resources.vyd
        Me.DeleteProofButton.Location = New System.Drawing.Point(709, 147)
        Me.DeleteProofButton.Name = "btnDelUwNachw"
        Me.DeleteProofButton.Size = New System.Drawing.Size(26, 26)
        Me.DeleteProofButton.TabIndex = 72
        Me.ToolTipHelp.SetToolTip(Me.DeleteProofButton, "Eintrag hinzufügen")
        Me.DeleteProofButton.UseVisualStyleBackColor = True
        '
        'ProofNameComboBox
        '
        Me.ProofNameComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ProofNameComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ProofNameComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProofNameComboBox.ItemHeight = 15
        Me.ProofNameComboBox.Location = New System.Drawing.Point(380, 148)
        Me.ProofNameComboBox.Name = "cmbUwNachwName"
        Me.ProofNameComboBox.Size = New System.Drawing.Size(328, 23)
        Me.ProofNameComboBox.TabIndex = 70
        Me.ToolTipHelp.SetToolTip(Me.ProofNameComboBox, resources.GetString("cmbUwNachwName.ToolTip"))
        '
        'DeleteCareButton
        '
        Me.DeleteCareButton.Image = Global.Wegweiser.My.Resources.Resources.vyd
        Me.DeleteCareButton.Location = New System.Drawing.Point(341, 301)
        Me.DeleteCareButton.Name = "btnDelVors"
        Me.DeleteCareButton.Size = New System.Drawing.Size(26, 26)
        Me.DeleteCareButton.TabIndex = 76
        Me.ToolTipHelp.SetToolTip(Me.DeleteCareButton, "Eintrag hinzufügen")
        Me.DeleteCareButton.UseVisualStyleBackColor = True
        '
        'CareNameComboBox
        '
        Me.CareNameComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CareNameComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CareNameComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CareNameComboBox.ItemHeight = 15
        Me.CareNameComboBox.Location = New System.Drawing.Point(12, 302)
        Me.CareNameComboBox.Name = "cmbVorsorgename"
        Me.CareNameComboBox.Size = New System.Drawing.Size(328, 23)
        Me.CareNameComboBox.TabIndex = 74
        Me.ToolTipHelp.SetToolTip(Me.CareNameComboBox, resources.GetString("cmbVorsorgename.ToolTip"))
        '
        'DeleteInvestButton
        '
        Me.DeleteInvestButton.Image = Global.Wegweiser.My.Resources.Resources.vyd
        Me.DeleteInvestButton.Location = New System.Drawing.Point(709, 301)
        Me.DeleteInvestButton.Name = "btnDelEigUnt"
        Me.DeleteInvestButton.Size = New System.Drawing.Size(26, 26)
        Me.DeleteInvestButton.TabIndex = 80
        Me.ToolTipHelp.SetToolTip(Me.DeleteInvestButton, "Eintrag hinzufügen")
        Me.DeleteInvestButton.UseVisualStyleBackColor = True
        '
        'InvestNameComboBox
        '
        Me.InvestNameComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.InvestNameComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.InvestNameComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.InvestNameComboBox.ItemHeight = 15
        Me.InvestNameComboBox.Location = New System.Drawing.Point(380, 302)
        Me.InvestNameComboBox.Name = "cmbEigUntName"
        Me.InvestNameComboBox.Size = New System.Drawing.Size(328, 23)
        Me.InvestNameComboBox.TabIndex = 78
        Me.ToolTipHelp.SetToolTip(Me.InvestNameComboBox, resources.GetString("cmbEigUntName.ToolTip"))
        '
        'QualificationsList
        '
        Me.QualificationsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.QualificationsList.Location = New System.Drawing.Point(12, 173)
        Me.QualificationsList.MultiSelect = False
        Me.QualificationsList.Name = "lvQualifikationen"
        Me.QualificationsList.Size = New System.Drawing.Size(354, 96)
        Me.QualificationsList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.QualificationsList.TabIndex = 67
        Me.ToolTipHelp.SetToolTip(Me.QualificationsList, "Ausstattung")
        Me.QualificationsList.UseCompatibleStateImageBehavior = False
        Me.QualificationsList.View = System.Windows.Forms.View.Details
        '
        'ProofsList
        '
        Me.ProofsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ProofsList.Location = New System.Drawing.Point(380, 173)
        Me.ProofsList.MultiSelect = False
        Me.ProofsList.Name = "lvUwNachweise"
        Me.ProofsList.Size = New System.Drawing.Size(354, 96)
        Me.ProofsList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ProofsList.TabIndex = 71
        Me.ToolTipHelp.SetToolTip(Me.ProofsList, "Ausstattung")
        Me.ProofsList.UseCompatibleStateImageBehavior = False
        Me.ProofsList.View = System.Windows.Forms.View.Details
        '
        'CareList
        '
        Me.CareList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CareList.Location = New System.Drawing.Point(12, 327)
        Me.CareList.MultiSelect = False
        Me.CareList.Name = "lvVorsorgen"
        Me.CareList.Size = New System.Drawing.Size(354, 96)
        Me.CareList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.CareList.TabIndex = 75
        Me.ToolTipHelp.SetToolTip(Me.CareList, "Ausstattung")
        Me.CareList.UseCompatibleStateImageBehavior = False
        Me.CareList.View = System.Windows.Forms.View.Details
        '
        'InvestigationsList
        '
        Me.InvestigationsList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.InvestigationsList.Location = New System.Drawing.Point(380, 327)
        Me.InvestigationsList.MultiSelect = False
        Me.InvestigationsList.Name = "lvEigUntersuchungen"
        Me.InvestigationsList.Size = New System.Drawing.Size(354, 96)
        Me.InvestigationsList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.InvestigationsList.TabIndex = 79
        Me.ToolTipHelp.SetToolTip(Me.InvestigationsList, "Ausstattung")
        Me.InvestigationsList.UseCompatibleStateImageBehavior = False
        Me.InvestigationsList.View = System.Windows.Forms.View.Details
        '
        'ShowAllCheckBox
        '
        Me.ShowAllCheckBox.AutoSize = True
        Me.ShowAllCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.ShowAllCheckBox.Location = New System.Drawing.Point(15, 446)
        Me.ShowAllCheckBox.Name = "chkAnzeigen"
        Me.ShowAllCheckBox.Size = New System.Drawing.Size(231, 19)
        Me.ShowAllCheckBox.TabIndex = 8
        Me.ShowAllCheckBox.Text = "in den Terminübersichten anzeigen"
        Me.ShowAllCheckBox.UseVisualStyleBackColor = False
        Me.ShowAllCheckBox.Visible = False
        '
        'ProofsLabel
        '
        Me.ProofsLabel.AutoSize = True
        Me.ProofsLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProofsLabel.Location = New System.Drawing.Point(380, 130)
        Me.ProofsLabel.Name = "Label2"
        Me.ProofsLabel.Size = New System.Drawing.Size(232, 15)
        Me.ProofsLabel.TabIndex = 69
        Me.ProofsLabel.Text = "Untersuchungs-/-nachweisbezeichnung"
        '
        'CareLabel
        '
        Me.CareLabel.AutoSize = True
        Me.CareLabel.BackColor = System.Drawing.Color.Transparent
        Me.CareLabel.Location = New System.Drawing.Point(12, 284)
        Me.CareLabel.Name = "Label5"
        Me.CareLabel.Size = New System.Drawing.Size(136, 15)
        Me.CareLabel.TabIndex = 73
        Me.CareLabel.Text = "Vorsorgeuntersuchungen"
        '
        'InvestigationLabel
        '
        Me.InvestigationLabel.AutoSize = True
        Me.InvestigationLabel.BackColor = System.Drawing.Color.Transparent
        Me.InvestigationLabel.Location = New System.Drawing.Point(380, 284)
        Me.InvestigationLabel.Name = "Label6"
        Me.InvestigationLabel.Size = New System.Drawing.Size(223, 15)
        Me.InvestigationLabel.TabIndex = 77
        Me.InvestigationLabel.Text = "Eignungsuntersuchung/ärztl. Prüfung"
        '
        'CameraPicture
        '
        Me.CameraPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CameraPicture.BackColor = System.Drawing.Color.Transparent
        Me.CameraPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPicture.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraPicture.Location = New System.Drawing.Point(527, 12)
        Me.CameraPicture.Name = "picCam"
        Me.CameraPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPicture.Size = New System.Drawing.Size(33, 24)
        Me.CameraPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPicture.TabIndex = 88
        Me.CameraPicture.TabStop = False
        Me.CameraPicture.Visible = False
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 15)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'ButtonBar
        '
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(381, 437)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 10
        '
        'DocumentsLabel
        '
        Me.DocumentsLabel.AutoSize = True
        Me.DocumentsLabel.BackColor = System.Drawing.Color.Transparent
        Me.DocumentsLabel.Location = New System.Drawing.Point(380, 96)
        Me.DocumentsLabel.Name = "Label1"
        Me.DocumentsLabel.Size = New System.Drawing.Size(340, 15)
        Me.DocumentsLabel.TabIndex = 89
        Me.DocumentsLabel.Text = "Dokumente stehen im Arbeitssicherheitsordner im Unterordner Mitarbeiter"
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(12, 437)
        Me.DocumentsButton.Name = "btnDokumente"
        Me.DocumentsButton.Size = New System.Drawing.Size(175, 32)
        Me.DocumentsButton.TabIndex = 90
        Me.DocumentsButton.Text = "Dokumente"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DocumentsButton.UseVisualStyleBackColor = True
        '
        'frmPersonaleinsatz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(745, 479)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.DocumentsLabel)
        Me.Controls.Add(Me.CameraPicture)
        Me.Controls.Add(Me.DeleteInvestButton)
        Me.Controls.Add(Me.InvestigationsList)
        Me.Controls.Add(Me.InvestigationLabel)
        Me.Controls.Add(Me.InvestNameComboBox)
        Me.Controls.Add(Me.DeleteCareButton)
        Me.Controls.Add(Me.CareList)
        Me.Controls.Add(Me.CareLabel)
        Me.Controls.Add(Me.CareNameComboBox)
        Me.Controls.Add(Me.DeleteProofButton)
        Me.Controls.Add(Me.ProofsList)
        Me.Controls.Add(Me.ProofsLabel)
        Me.Controls.Add(Me.ProofNameComboBox)
        Me.Controls.Add(Me.DeleteQualiButton)
        Me.Controls.Add(Me.QualificationsList)
        Me.Controls.Add(Me.ShowAllCheckBox)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.QualiLabel)
        Me.Controls.Add(Me.QualiNameComboBox)
        Me.Controls.Add(Me.ShortDescLabel)
        Me.Controls.Add(Me.ShortDescTextBox)
        Me.Controls.Add(Me.FunctionTextBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.ButtonBar)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.Wegweiser.My.MySettings.Default, "frmPersonaleinsatz", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmPersonaleinsatz
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPersonaleinsatz"
        Me.Text = "Personal/-einsatz"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents DescriptionLabel As Label
    Friend WithEvents FunctionTextBox As TextBox
    Friend WithEvents ShortDescTextBox As TextBox
    Friend WithEvents ShortDescLabel As Label
    Friend WithEvents QualiNameComboBox As ComboBox
    Friend WithEvents QualiLabel As Label
    Friend WithEvents SubtitleLabel As Label
    Friend WithEvents TopPanel As Panel
    Friend WithEvents ToolTipHelp As ToolTip
    Public WithEvents JvCboNavII1 As jvCboNavII
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents ShowAllCheckBox As CheckBox
    Friend WithEvents QualificationsList As ListView
    Friend WithEvents DeleteQualiButton As Button
    Friend WithEvents DeleteProofButton As Button
    Friend WithEvents ProofsList As ListView
    Friend WithEvents ProofsLabel As Label
    Friend WithEvents ProofNameComboBox As ComboBox
    Friend WithEvents DeleteCareButton As Button
    Friend WithEvents CareList As ListView
    Friend WithEvents CareLabel As Label
    Friend WithEvents CareNameComboBox As ComboBox
    Friend WithEvents DeleteInvestButton As Button
    Friend WithEvents InvestigationsList As ListView
    Friend WithEvents InvestigationLabel As Label
    Friend WithEvents InvestNameComboBox As ComboBox
    Friend WithEvents CameraPicture As PictureBox
    Friend WithEvents DocumentsLabel As Label
    Friend WithEvents DocumentsButton As Button
End Class
