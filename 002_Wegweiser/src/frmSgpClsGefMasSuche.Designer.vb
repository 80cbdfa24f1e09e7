<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSgpClsGefMasSuche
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSgpClsGefMasSuche))
        Me.GefMasGroupBox = New System.Windows.Forms.GroupBox()
        Me.GefRadioButton = New System.Windows.Forms.RadioButton()
        Me.MasRadioButton = New System.Windows.Forms.RadioButton()
        Me.SearchGroupBox = New System.Windows.Forms.GroupBox()
        Me.ListRadioButton = New System.Windows.Forms.RadioButton()
        Me.FreitextRadioButton = New System.Windows.Forms.RadioButton()
        Me.SourceComboBox = New System.Windows.Forms.ComboBox()
        Me.CaptionLabel1 = New System.Windows.Forms.Label()
        Me.ScreenButton = New System.Windows.Forms.Button()
        Me.CaptionLabel2 = New System.Windows.Forms.Label()
        Me.ValueGrid = New System.Windows.Forms.DataGridView()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ReopenButton = New System.Windows.Forms.Button()
        Me.JumpButton = New System.Windows.Forms.Button()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.HintProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.DeactivatedRadioButton = New System.Windows.Forms.RadioButton()
        Me.ActivatedRadioButton = New System.Windows.Forms.RadioButton()
        Me.GoodsButton = New System.Windows.Forms.Button()
        Me.FreitextTextBox = New System.Windows.Forms.TextBox()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CaptionLabel3 = New System.Windows.Forms.Label()
        Me.CaptionLabel4 = New System.Windows.Forms.Label()
        Me.GefMasGroupBox.SuspendLayout
        Me.SearchGroupBox.SuspendLayout
        CType(Me.ValueGrid,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.picF1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'GefMasGroupBox
        '
        Me.GefMasGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.GefMasGroupBox.Controls.Add(Me.GefRadioButton)
        Me.GefMasGroupBox.Controls.Add(Me.MasRadioButton)
        Me.GefMasGroupBox.Location = New System.Drawing.Point(14, 10)
        Me.GefMasGroupBox.Name = "GefMasGroupBox"
        Me.GefMasGroupBox.Size = New System.Drawing.Size(222, 40)
        Me.GefMasGroupBox.TabIndex = 0
        Me.GefMasGroupBox.TabStop = false
        Me.GefMasGroupBox.Text = "Nummernkreis verwenden"
        Me.HintProvider.SetToolTip(Me.GefMasGroupBox, "Suche Bezeichnungen aus Gefährdungsbeurteilung mit entsprechenden Massnahmen?")
        '
        'GefRadioButton
        '
        Me.GefRadioButton.AutoSize = true
        Me.GefRadioButton.Checked = true
        Me.GefRadioButton.Location = New System.Drawing.Point(14, 14)
        Me.GefRadioButton.Name = "GefRadioButton"
        Me.GefRadioButton.Size = New System.Drawing.Size(90, 19)
        Me.GefRadioButton.TabIndex = 0
        Me.GefRadioButton.TabStop = true
        Me.GefRadioButton.Text = "Gefährdung"
        Me.HintProvider.SetToolTip(Me.GefRadioButton, "Such nach Gefährdungen")
        Me.GefRadioButton.UseVisualStyleBackColor = true
        '
        'MasRadioButton
        '
        Me.MasRadioButton.AutoSize = true
        Me.MasRadioButton.Location = New System.Drawing.Point(115, 14)
        Me.MasRadioButton.Name = "MasRadioButton"
        Me.MasRadioButton.Size = New System.Drawing.Size(88, 19)
        Me.MasRadioButton.TabIndex = 1
        Me.MasRadioButton.Text = "Massnahme"
        Me.HintProvider.SetToolTip(Me.MasRadioButton, "Suche nach Massnahmten")
        Me.MasRadioButton.UseVisualStyleBackColor = true
        '
        'SearchGroupBox
        '
        Me.SearchGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.SearchGroupBox.Controls.Add(Me.ListRadioButton)
        Me.SearchGroupBox.Controls.Add(Me.FreitextRadioButton)
        Me.SearchGroupBox.Location = New System.Drawing.Point(243, 10)
        Me.SearchGroupBox.Name = "SearchGroupBox"
        Me.SearchGroupBox.Size = New System.Drawing.Size(222, 40)
        Me.SearchGroupBox.TabIndex = 1
        Me.SearchGroupBox.TabStop = false
        Me.SearchGroupBox.Text = "Auswahl anzeigen :"
        Me.HintProvider.SetToolTip(Me.SearchGroupBox, "Wählen sie die Art der Suche: Bei der Liste sehen Sie nur die Bezeichnung aus de"& _ 
        "r entsprechenden Liste. Bei der Freitextsuche können Sie auch ganze Wörter in d"& _ 
        "er ausgew. Tabelle suchen.")
        '
        'ListRadioButton
        '
        Me.ListRadioButton.AutoSize = true
        Me.ListRadioButton.Checked = true
        Me.ListRadioButton.Location = New System.Drawing.Point(14, 14)
        Me.ListRadioButton.Name = "ListRadioButton"
        Me.ListRadioButton.Size = New System.Drawing.Size(97, 19)
        Me.ListRadioButton.TabIndex = 0
        Me.ListRadioButton.TabStop = true
        Me.ListRadioButton.Text = "Gefährdung"
        Me.HintProvider.SetToolTip(Me.ListRadioButton, "Such nach Gefährdungen")
        Me.ListRadioButton.UseVisualStyleBackColor = true
        '
        'FreitextRadioButton
        '
        Me.FreitextRadioButton.AutoSize = true
        Me.FreitextRadioButton.Location = New System.Drawing.Point(128, 14)
        Me.FreitextRadioButton.Name = "FreitextRadioButton"
        Me.FreitextRadioButton.Size = New System.Drawing.Size(64, 19)
        Me.FreitextRadioButton.TabIndex = 1
        Me.FreitextRadioButton.Text = "Freitext"
        Me.HintProvider.SetToolTip(Me.FreitextRadioButton, "Such nach barauch Massnahmten")
        Me.FreitextRadioButton.UseVisualStyleBackColor = true
        '
        'SourceComboBox
        '
        Me.SourceComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.SourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceComboBox.FormattingEnabled = true
        Me.SourceComboBox.Location = New System.Drawing.Point(98, 77)
        Me.SourceComboBox.Name = "SourceComboBox"
        Me.SourceComboBox.Size = New System.Drawing.Size(643, 23)
        Me.SourceComboBox.TabIndex = 5
        '
        'CaptionLabel1
        '
        Me.CaptionLabel1.AutoSize = true
        Me.CaptionLabel1.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel1.Location = New System.Drawing.Point(11, 80)
        Me.CaptionLabel1.Name = "CaptionLabel1"
        Me.CaptionLabel1.Size = New System.Drawing.Size(72, 15)
        Me.CaptionLabel1.TabIndex = 2
        Me.CaptionLabel1.Text = "Suchbegriff :"
        '
        'ScreenButton
        '
        Me.ScreenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ScreenButton.BackColor = System.Drawing.SystemColors.Control
        Me.ScreenButton.Location = New System.Drawing.Point(603, 102)
        Me.ScreenButton.Name = "ScreenButton"
        Me.ScreenButton.Size = New System.Drawing.Size(140, 24)
        Me.ScreenButton.TabIndex = 7
        Me.ScreenButton.Text = "Begriff suchen"
        Me.HintProvider.SetToolTip(Me.ScreenButton, "Suche nach Begriff aus der Freitext Suche")
        Me.ScreenButton.UseVisualStyleBackColor = true
        Me.ScreenButton.Visible = false
        '
        'CaptionLabel2
        '
        Me.CaptionLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CaptionLabel2.AutoSize = true
        Me.CaptionLabel2.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel2.Location = New System.Drawing.Point(600, 403)
        Me.CaptionLabel2.Name = "CaptionLabel2"
        Me.CaptionLabel2.Size = New System.Drawing.Size(87, 15)
        Me.CaptionLabel2.TabIndex = 14
        Me.CaptionLabel2.Text = "Treffer In Liste:"
        '
        'ValueGrid
        '
        Me.ValueGrid.AllowUserToAddRows = false
        Me.ValueGrid.AllowUserToDeleteRows = false
        Me.ValueGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ValueGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ValueGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.ValueGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ValueGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ValueGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.ValueGrid.Location = New System.Drawing.Point(12, 137)
        Me.ValueGrid.MultiSelect = false
        Me.ValueGrid.Name = "ValueGrid"
        Me.ValueGrid.RowHeadersVisible = false
        Me.ValueGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ValueGrid.Size = New System.Drawing.Size(730, 263)
        Me.ValueGrid.TabIndex = 16
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(597, 423)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(146, 29)
        Me.CloseButton.TabIndex = 15
        Me.CloseButton.Text = "&Schliessen"
        Me.HintProvider.SetToolTip(Me.CloseButton, "Dialog schliessen")
        Me.CloseButton.UseVisualStyleBackColor = true
        '
        'ReopenButton
        '
        Me.ReopenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ReopenButton.Enabled = false
        Me.ReopenButton.Location = New System.Drawing.Point(446, 421)
        Me.ReopenButton.Name = "ReopenButton"
        Me.ReopenButton.Size = New System.Drawing.Size(146, 29)
        Me.ReopenButton.TabIndex = 13
        Me.ReopenButton.Text = "Verknüpfung entfernen"
        Me.HintProvider.SetToolTip(Me.ReopenButton, "Verknüpfung zwischen Massnahme und Gefährdung löschen.")
        Me.ReopenButton.UseVisualStyleBackColor = true
        Me.ReopenButton.Visible = false
        '
        'JumpButton
        '
        Me.JumpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.JumpButton.Enabled = false
        Me.JumpButton.Location = New System.Drawing.Point(446, 423)
        Me.JumpButton.Name = "JumpButton"
        Me.JumpButton.Size = New System.Drawing.Size(146, 29)
        Me.JumpButton.TabIndex = 12
        Me.JumpButton.Text = "Gefährdung bearbeiten"
        Me.HintProvider.SetToolTip(Me.JumpButton, "Öffnet die Auswahl aus den Stammdaten und ermöglicht es eine neue Gefährdung schn"& _ 
        "ell zu erfassen.")
        Me.JumpButton.UseVisualStyleBackColor = true
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"),System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(710, 20)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(35, 43)
        Me.picF1.TabIndex = 81
        Me.picF1.TabStop = false
        '
        'DeactivatedRadioButton
        '
        Me.DeactivatedRadioButton.AutoSize = true
        Me.DeactivatedRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.DeactivatedRadioButton.Location = New System.Drawing.Point(483, 109)
        Me.DeactivatedRadioButton.Name = "DeactivatedRadioButton"
        Me.DeactivatedRadioButton.Size = New System.Drawing.Size(82, 19)
        Me.DeactivatedRadioButton.TabIndex = 6
        Me.DeactivatedRadioButton.Text = "RadioButton3"
        Me.HintProvider.SetToolTip(Me.DeactivatedRadioButton, "Such nach Gefährdungen")
        Me.DeactivatedRadioButton.UseVisualStyleBackColor = false
        Me.DeactivatedRadioButton.Visible = false
        '
        'ActivatedRadioButton
        '
        Me.ActivatedRadioButton.AutoSize = true
        Me.ActivatedRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.ActivatedRadioButton.Location = New System.Drawing.Point(401, 109)
        Me.ActivatedRadioButton.Name = "ActivatedRadioButton"
        Me.ActivatedRadioButton.Size = New System.Drawing.Size(66, 19)
        Me.ActivatedRadioButton.TabIndex = 5
        Me.ActivatedRadioButton.Text = "Massnahme"
        Me.HintProvider.SetToolTip(Me.ActivatedRadioButton, "Such nach Gefährdungen")
        Me.ActivatedRadioButton.UseVisualStyleBackColor = false
        Me.ActivatedRadioButton.Visible = false
        '
        'GoodsButton
        '
        Me.GoodsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GoodsButton.Enabled = false
        Me.GoodsButton.Location = New System.Drawing.Point(289, 423)
        Me.GoodsButton.Name = "GoodsButton"
        Me.GoodsButton.Size = New System.Drawing.Size(146, 29)
        Me.GoodsButton.TabIndex = 10
        Me.GoodsButton.Text = "Massnahme bearbeiten"
        Me.HintProvider.SetToolTip(Me.GoodsButton, "Öffnet die Eintragung der Massnahme in die Stammdaten .")
        Me.GoodsButton.UseVisualStyleBackColor = true
        '
        'FreitextTextBox
        '
        Me.FreitextTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.FreitextTextBox.Location = New System.Drawing.Point(98, 78)
        Me.FreitextTextBox.Name = "FreitextTextBox"
        Me.FreitextTextBox.Size = New System.Drawing.Size(643, 21)
        Me.FreitextTextBox.TabIndex = 3
        Me.FreitextTextBox.Visible = false
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'CaptionLabel3
        '
        Me.CaptionLabel3.AutoSize = true
        Me.CaptionLabel3.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel3.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CaptionLabel3.Location = New System.Drawing.Point(11, 119)
        Me.CaptionLabel3.Name = "CaptionLabel3"
        Me.CaptionLabel3.Size = New System.Drawing.Size(69, 15)
        Me.CaptionLabel3.TabIndex = 4
        Me.CaptionLabel3.Text = "Suchergebnis"
        '
        'CaptionLabel4
        '
        Me.CaptionLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.CaptionLabel4.AutoSize = true
        Me.CaptionLabel4.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel4.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.CaptionLabel4.ForeColor = System.Drawing.Color.MediumBlue
        Me.CaptionLabel4.Location = New System.Drawing.Point(11, 403)
        Me.CaptionLabel4.Name = "CaptionLabel4"
        Me.CaptionLabel4.Size = New System.Drawing.Size(54, 15)
        Me.CaptionLabel4.TabIndex = 9
        Me.CaptionLabel4.Text = "Hilfe(F1)"
        '
        'frmSgpClsGefMasSuche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(757, 463)
        Me.Controls.Add(Me.GoodsButton)
        Me.Controls.Add(Me.CaptionLabel4)
        Me.Controls.Add(Me.CaptionLabel3)
        Me.Controls.Add(Me.ActivatedRadioButton)
        Me.Controls.Add(Me.DeactivatedRadioButton)
        Me.Controls.Add(Me.FreitextTextBox)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.JumpButton)
        Me.Controls.Add(Me.ReopenButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ValueGrid)
        Me.Controls.Add(Me.CaptionLabel2)
        Me.Controls.Add(Me.ScreenButton)
        Me.Controls.Add(Me.CaptionLabel1)
        Me.Controls.Add(Me.SourceComboBox)
        Me.Controls.Add(Me.SearchGroupBox)
        Me.Controls.Add(Me.GefMasGroupBox)
        Me.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KeyPreview = true
        Me.MinimizeBox = false
        Me.MinimumSize = New System.Drawing.Size(773, 479)
        Me.Name = "frmSgpClsGefMasSuche"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gefährdungen/Massnahmen suchen"
        Me.GefMasGroupBox.ResumeLayout(false)
        Me.GefMasGroupBox.PerformLayout
        Me.SearchGroupBox.ResumeLayout(false)
        Me.SearchGroupBox.PerformLayout
        CType(Me.ValueGrid,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.picF1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents GefMasGroupBox As GroupBox
    Friend WithEvents GefRadioButton As RadioButton
    Friend WithEvents MasRadioButton As RadioButton
    Friend WithEvents SearchGroupBox As GroupBox
    Friend WithEvents ListRadioButton As RadioButton
    Friend WithEvents FreitextRadioButton As RadioButton
    Friend WithEvents SourceComboBox As ComboBox
    Friend WithEvents CaptionLabel1 As Label
    Friend WithEvents ScreenButton As Button
    Friend WithEvents CaptionLabel2 As Label
    Friend WithEvents ValueGrid As DataGridView
    Friend WithEvents CloseButton As Button
    Friend WithEvents ReopenButton As Button
    Friend WithEvents JumpButton As Button
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents HintProvider As ToolTip
    Friend WithEvents FreitextTextBox As TextBox
    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents DeactivatedRadioButton As RadioButton
    Friend WithEvents ActivatedRadioButton As RadioButton
    Friend WithEvents CaptionLabel3 As Label
    Friend WithEvents CaptionLabel4 As Label
    Friend WithEvents GoodsButton As Button
End Class
