<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMitarbeiterUNachweis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMitarbeiterUNachweis))
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.ErworbenCheck = New System.Windows.Forms.CheckBox()
        Me.ErworbenPicker = New System.Windows.Forms.DateTimePicker()
        Me.UnterwgGroup = New System.Windows.Forms.GroupBox()
        Me.UnterwgHintLabel = New System.Windows.Forms.Label()
        Me.UnterweisungenGrid = New System.Windows.Forms.DataGridView()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.GiltBisPicker = New System.Windows.Forms.DateTimePicker()
        Me.MonateLabel = New System.Windows.Forms.Label()
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.GueltigGroup = New System.Windows.Forms.GroupBox()
        Me.StatusPicture = New System.Windows.Forms.PictureBox()
        Me.ToggleLabel = New System.Windows.Forms.Label()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.ButtonBar = New Wegweiser.jvZweiButtons()
        Me.NavCombo = New Wegweiser.jvCboNavII()
        Me.ExplainCheck = New System.Windows.Forms.CheckBox()
        Me.UnterwgGroup.SuspendLayout()
        CType(Me.UnterweisungenGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GueltigGroup.SuspendLayout()
        CType(Me.StatusPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.ForeColor = System.Drawing.Color.Black
        Me.InfoLabel.Location = New System.Drawing.Point(14, 67)
        Me.InfoLabel.Name = "lblQuali"
        Me.InfoLabel.Size = New System.Drawing.Size(45, 15)
        Me.InfoLabel.TabIndex = 3
        Me.InfoLabel.Text = "Label2"
        '
        'ErworbenCheck
        '
        Me.ErworbenCheck.AutoSize = True
        Me.ErworbenCheck.BackColor = System.Drawing.Color.Transparent
        Me.ErworbenCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ErworbenCheck.Location = New System.Drawing.Point(47, 26)
        Me.ErworbenCheck.Name = "chkErworben"
        Me.ErworbenCheck.Size = New System.Drawing.Size(100, 19)
        Me.ErworbenCheck.TabIndex = 0
        Me.ErworbenCheck.Text = "Zuschreiben"
        Me.ToolTips.SetToolTip(Me.ErworbenCheck, "nachweis kann zu einem Stichtag nachgewiesen werden (neu nach 1929 möglich)")
        Me.ErworbenCheck.UseVisualStyleBackColor = False
        '
        'ErworbenPicker
        '
        Me.ErworbenPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ErworbenPicker.Location = New System.Drawing.Point(166, 25)
        Me.ErworbenPicker.Name = "dtpErworben"
        Me.ErworbenPicker.Size = New System.Drawing.Size(108, 21)
        Me.ErworbenPicker.TabIndex = 0
        '
        'UnterwgGroup
        '
        Me.UnterwgGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnterwgGroup.BackColor = System.Drawing.Color.Transparent
        Me.UnterwgGroup.Controls.Add(Me.UnterwgHintLabel)
        Me.UnterwgGroup.Controls.Add(Me.UnterweisungenGrid)
        Me.UnterwgGroup.Location = New System.Drawing.Point(12, 185)
        Me.UnterwgGroup.Name = "grpUnterwg"
        Me.UnterwgGroup.Size = New System.Drawing.Size(548, 204)
        Me.UnterwgGroup.TabIndex = 6
        Me.UnterwgGroup.TabStop = False
        Me.UnterwgGroup.Text = "Unterweisungsname"
        Me.ToolTips.SetToolTip(Me.UnterwgGroup, "Bitte geben Sie zu den hier eingetragenen Namen weitere Daten ein.")
        '
        'UnterwgHintLabel
        '
        Me.UnterwgHintLabel.AutoEllipsis = True
        Me.UnterwgHintLabel.AutoSize = True
        Me.UnterwgHintLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnterwgHintLabel.Location = New System.Drawing.Point(45, 25)
        Me.UnterwgHintLabel.Name = "Label2"
        Me.UnterwgHintLabel.Size = New System.Drawing.Size(362, 33)
        Me.UnterwgHintLabel.TabIndex = 0
        Me.UnterwgHintLabel.Text = "AAA"
        Me.UnterwgHintLabel.UseCompatibleTextRendering = True
        '
        'UnterweisungenGrid
        '
        Me.UnterweisungenGrid.AllowUserToAddRows = False
        Me.UnterweisungenGrid.AllowUserToDeleteRows = False
        Me.UnterweisungenGrid.AllowUserToOrderColumns = True
        Me.UnterweisungenGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UnterweisungenGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.UnterweisungenGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.UnterweisungenGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.UnterweisungenGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.UnterweisungenGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.UnterweisungenGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.UnterweisungenGrid.Location = New System.Drawing.Point(9, 71)
        Me.UnterweisungenGrid.Name = "dgvUnterweisungen"
        Me.UnterweisungenGrid.RowHeadersVisible = False
        Me.UnterweisungenGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.UnterweisungenGrid.Size = New System.Drawing.Size(530, 123)
        Me.UnterweisungenGrid.TabIndex = 7
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(178, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Name des Mitarbeiters"
        '
        'GiltBisPicker
        '
        Me.GiltBisPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.GiltBisPicker.Location = New System.Drawing.Point(384, 25)
        Me.GiltBisPicker.Name = "dtpGiltBis"
        Me.GiltBisPicker.Size = New System.Drawing.Size(109, 21)
        Me.GiltBisPicker.TabIndex = 9
        '
        'MonateLabel
        '
        Me.MonateLabel.AutoSize = True
        Me.MonateLabel.ForeColor = System.Drawing.Color.Black
        Me.MonateLabel.Location = New System.Drawing.Point(47, 54)
        Me.MonateLabel.Name = "lblGiltBis"
        Me.MonateLabel.Size = New System.Drawing.Size(181, 15)
        Me.MonateLabel.TabIndex = 6
        Me.MonateLabel.Text = "Unterweisung noch gültig bis:"
        '
        'PanelLeft
        '
        Me.PanelLeft.BackColor = System.Drawing.Color.Transparent
        Me.PanelLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PanelLeft.Location = New System.Drawing.Point(450, 0)
        Me.PanelLeft.Name = "Panel1"
        Me.PanelLeft.Size = New System.Drawing.Size(50, 50)
        Me.PanelLeft.TabIndex = 1
        '
        'PanelRight
        '
        Me.PanelRight.BackColor = System.Drawing.Color.Transparent
        Me.PanelRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PanelRight.Location = New System.Drawing.Point(500, 0)
        Me.PanelRight.Name = "Panel2"
        Me.PanelRight.Size = New System.Drawing.Size(50, 50)
        Me.PanelRight.TabIndex = 2
        '
        'GueltigGroup
        '
        Me.GueltigGroup.BackColor = System.Drawing.Color.Transparent
        Me.GueltigGroup.Controls.Add(Me.StatusPicture)
        Me.GueltigGroup.Controls.Add(Me.MonateLabel)
        Me.GueltigGroup.Controls.Add(Me.ToggleLabel)
        Me.GueltigGroup.Controls.Add(Me.GiltBisPicker)
        Me.GueltigGroup.Controls.Add(Me.ErworbenCheck)
        Me.GueltigGroup.Controls.Add(Me.ErworbenPicker)
        Me.GueltigGroup.ForeColor = System.Drawing.Color.Black
        Me.GueltigGroup.Location = New System.Drawing.Point(12, 97)
        Me.GueltigGroup.Name = "grpGueltig"
        Me.GueltigGroup.Size = New System.Drawing.Size(548, 81)
        Me.GueltigGroup.TabIndex = 4
        Me.GueltigGroup.TabStop = False
        Me.GueltigGroup.Text = "Gültigkeit"
        Me.ToolTips.SetToolTip(Me.GueltigGroup, "Bitte geben Sie zum ausgewähltem Unterweisungsnamen an, ob dieser schon unterwies" &
                "en wurde")
        '
        'StatusPicture
        '
        Me.StatusPicture.BackColor = System.Drawing.Color.Transparent
        Me.StatusPicture.Location = New System.Drawing.Point(14, 26)
        Me.StatusPicture.Name = "pbxStatus"
        Me.StatusPicture.Size = New System.Drawing.Size(21, 19)
        Me.StatusPicture.TabIndex = 90
        Me.StatusPicture.TabStop = False
        '
        'ToggleLabel
        '
        Me.ToggleLabel.AutoSize = True
        Me.ToggleLabel.ForeColor = System.Drawing.Color.Black
        Me.ToggleLabel.Location = New System.Drawing.Point(327, 28)
        Me.ToggleLabel.Name = "lblMonate"
        Me.ToggleLabel.Size = New System.Drawing.Size(45, 15)
        Me.ToggleLabel.TabIndex = 8
        Me.ToggleLabel.Text = "Monate"
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(376, 16)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 67
        Me.picF1.TabStop = False
        Me.ToolTips.SetToolTip(Me.picF1, "News")
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(207, 395)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 9
        '
        'NavCombo
        '
        Me.NavCombo.AutoSize = True
        Me.NavCombo.BackColor = System.Drawing.Color.Transparent
        Me.NavCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.NavCombo.Location = New System.Drawing.Point(12, 63)
        Me.NavCombo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.NavCombo.Name = "JvCboNavII1"
        Me.NavCombo.Size = New System.Drawing.Size(350, 28)
        Me.NavCombo.TabIndex = 84
        '
        'ExplainCheck
        '
        Me.ExplainCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExplainCheck.AutoSize = True
        Me.ExplainCheck.BackColor = System.Drawing.Color.Transparent
        Me.ExplainCheck.Location = New System.Drawing.Point(396, 66)
        Me.ExplainCheck.Name = "chkistEinweisung"
        Me.ExplainCheck.Size = New System.Drawing.Size(107, 19)
        Me.ExplainCheck.TabIndex = 92
        Me.ExplainCheck.Text = "Einweisungs-"
        Me.ToolTips.SetToolTip(Me.ExplainCheck, "Kapitel im Nachweis: Einweisungsnachweis")
        Me.ExplainCheck.UseVisualStyleBackColor = False
        '
        'frmMitarbeiterUNachweis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(570, 441)
        Me.Controls.Add(Me.ExplainCheck)
        Me.Controls.Add(Me.NavCombo)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.GueltigGroup)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.UnterwgGroup)
        Me.Controls.Add(Me.InfoLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmMitarbeiterQuali", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmMitarbeiterQuali
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(586, 1024)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(586, 480)
        Me.Name = "frmMitarbeiterUNachweis"
        Me.Text = "Unterweisungen"
        Me.UnterwgGroup.ResumeLayout(False)
        Me.UnterwgGroup.PerformLayout()
        CType(Me.UnterweisungenGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GueltigGroup.ResumeLayout(False)
        Me.GueltigGroup.PerformLayout()
        CType(Me.StatusPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InfoLabel As Label
    Friend WithEvents ErworbenCheck As CheckBox
    Friend WithEvents ErworbenPicker As DateTimePicker
    Friend WithEvents UnterwgGroup As GroupBox
    Friend WithEvents UnterwgHintLabel As Label
    Friend WithEvents TitleLabel As Label
    Friend WithEvents UnterweisungenGrid As DataGridView
    Friend WithEvents GiltBisPicker As DateTimePicker
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents PanelLeft As Panel
    Friend WithEvents PanelRight As Panel
    Friend WithEvents GueltigGroup As GroupBox
    Friend WithEvents MonateLabel As Label
    Friend WithEvents ToolTips As ToolTip
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents ToggleLabel As Label
    Friend WithEvents NavCombo As jvCboNavII
    Friend WithEvents StatusPicture As PictureBox
    Friend WithEvents ExplainCheck As CheckBox
End Class
