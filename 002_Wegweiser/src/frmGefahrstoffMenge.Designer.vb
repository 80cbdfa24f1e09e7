<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGefahrstoffMenge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGefahrstoffMenge))
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.QuantityLabel = New System.Windows.Forms.Label()
        Me.QuantityBox = New System.Windows.Forms.TextBox()
        Me.SubstanceNameBox = New System.Windows.Forms.TextBox()
        Me.SubstanceCaptionLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.WorkplaceUnitBox = New System.Windows.Forms.TextBox()
        Me.WorkplaceUnitLabel = New System.Windows.Forms.Label()
        Me.YearlyUnitLabel = New System.Windows.Forms.Label()
        Me.YearlyUnitBox = New System.Windows.Forms.TextBox()
        Me.YearlyQuantityLabel = New System.Windows.Forms.Label()
        Me.YearlyQuantityBox = New System.Windows.Forms.TextBox()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.CommentBox = New System.Windows.Forms.TextBox()
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CutItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ThumbnailPanel = New System.Windows.Forms.Panel()
        Me.OpenSubstanceButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkGroup = New System.Windows.Forms.GroupBox()
        Me.SecondInfoLink = New System.Windows.Forms.LinkLabel()
        Me.FirstInfoLink = New System.Windows.Forms.LinkLabel()
        Me.SpellCheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.ButtonBar = New jvZweiButtons()
        Me.SpellContextMenu.SuspendLayout()
        Me.LinkGroup.SuspendLayout()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.CancelButton.Location = New System.Drawing.Point(253, 230)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(175, 32)
        Me.CancelButton.TabIndex = 16
        Me.CancelButton.Text = "&Abbrechen"
        Me.CancelButton.UseVisualStyleBackColor = True
        Me.CancelButton.Visible = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.SaveButton.Location = New System.Drawing.Point(73, 230)
        Me.SaveButton.Name = "btnSave"
        Me.SaveButton.Size = New System.Drawing.Size(175, 32)
        Me.SaveButton.TabIndex = 15
        Me.SaveButton.Text = "&Speichern + Neu"
        Me.SaveButton.UseVisualStyleBackColor = True
        Me.SaveButton.Visible = False
        '
        'QuantityLabel
        '
        Me.QuantityLabel.AutoSize = True
        Me.QuantityLabel.BackColor = System.Drawing.Color.Transparent
        Me.QuantityLabel.Location = New System.Drawing.Point(12, 92)
        Me.QuantityLabel.Name = "Label12"
        Me.QuantityLabel.Size = New System.Drawing.Size(130, 15)
        Me.QuantityLabel.TabIndex = 5
        Me.QuantityLabel.Text = "Produktbezeichnung"
        '
        'QuantityBox
        '
        Me.QuantityBox.Location = New System.Drawing.Point(12, 110)
        Me.QuantityBox.Name = "txtMenge"
        Me.QuantityBox.Size = New System.Drawing.Size(343, 21)
        Me.QuantityBox.TabIndex = 6
        '
        'SubstanceNameBox
        '
        Me.SubstanceNameBox.BackColor = System.Drawing.Color.White
        Me.SubstanceNameBox.Enabled = False
        Me.SubstanceNameBox.Location = New System.Drawing.Point(12, 60)
        Me.SubstanceNameBox.Name = "txtGSBez"
        Me.SubstanceNameBox.Size = New System.Drawing.Size(423, 21)
        Me.SubstanceNameBox.TabIndex = 4
        Me.SubstanceNameBox.Visible = False
        '
        'SubstanceCaptionLabel
        '
        Me.SubstanceCaptionLabel.AutoSize = True
        Me.SubstanceCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubstanceCaptionLabel.Location = New System.Drawing.Point(12, 42)
        Me.SubstanceCaptionLabel.Name = "Label3"
        Me.SubstanceCaptionLabel.Size = New System.Drawing.Size(78, 15)
        Me.SubstanceCaptionLabel.TabIndex = 2
        Me.SubstanceCaptionLabel.Text = "Bezeichnung"
        Me.SubstanceCaptionLabel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 11)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(203, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Produktbezeichnung"
        '
        'WorkplaceUnitBox
        '
        Me.WorkplaceUnitBox.Location = New System.Drawing.Point(363, 110)
        Me.WorkplaceUnitBox.Name = "txtEinheitArbeitsplatz"
        Me.WorkplaceUnitBox.Size = New System.Drawing.Size(73, 21)
        Me.WorkplaceUnitBox.TabIndex = 8
        '
        'WorkplaceUnitLabel
        '
        Me.WorkplaceUnitLabel.AutoSize = True
        Me.WorkplaceUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.WorkplaceUnitLabel.Location = New System.Drawing.Point(359, 92)
        Me.WorkplaceUnitLabel.Name = "Label2"
        Me.WorkplaceUnitLabel.Size = New System.Drawing.Size(68, 15)
        Me.WorkplaceUnitLabel.TabIndex = 7
        Me.WorkplaceUnitLabel.Text = "Einheiten ="
        '
        'YearlyUnitLabel
        '
        Me.YearlyUnitLabel.AutoSize = True
        Me.YearlyUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.YearlyUnitLabel.Location = New System.Drawing.Point(359, 137)
        Me.YearlyUnitLabel.Name = "Label4"
        Me.YearlyUnitLabel.Size = New System.Drawing.Size(68, 15)
        Me.YearlyUnitLabel.TabIndex = 11
        Me.YearlyUnitLabel.Text = "Einheiten ="
        '
        'YearlyUnitBox
        '
        Me.YearlyUnitBox.Location = New System.Drawing.Point(363, 155)
        Me.YearlyUnitBox.Name = "txtEinheitJahrVerb"
        Me.YearlyUnitBox.Size = New System.Drawing.Size(73, 21)
        Me.YearlyUnitBox.TabIndex = 12
        '
        'YearlyQuantityLabel
        '
        Me.YearlyQuantityLabel.AutoSize = True
        Me.YearlyQuantityLabel.BackColor = System.Drawing.Color.Transparent
        Me.YearlyQuantityLabel.Location = New System.Drawing.Point(12, 137)
        Me.YearlyQuantityLabel.Name = "Label5"
        Me.YearlyQuantityLabel.Size = New System.Drawing.Size(99, 15)
        Me.YearlyQuantityLabel.TabIndex = 9
        Me.YearlyQuantityLabel.Text = "Jahresverbrauch"
        '
        'YearlyQuantityBox
        '
        Me.YearlyQuantityBox.Location = New System.Drawing.Point(12, 155)
        Me.YearlyQuantityBox.Name = "txtJahresmenge"
        Me.YearlyQuantityBox.Size = New System.Drawing.Size(343, 21)
        Me.YearlyQuantityBox.TabIndex = 10
        '
        'CommentLabel
        '
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.BackColor = System.Drawing.Color.Transparent
        Me.CommentLabel.Location = New System.Drawing.Point(12, 182)
        Me.CommentLabel.Name = "Label6"
        Me.CommentLabel.Size = New System.Drawing.Size(72, 15)
        Me.CommentLabel.TabIndex = 13
        Me.CommentLabel.Text = "Kommentar"
        '
        'CommentBox
        '
        Me.CommentBox.AcceptsReturn = True
        Me.CommentBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CommentBox.ContextMenuStrip = Me.SpellContextMenu
        Me.CommentBox.Location = New System.Drawing.Point(12, 199)
        Me.CommentBox.Multiline = True
        Me.CommentBox.Name = "txtKommentar"
        Me.CommentBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentBox.Size = New System.Drawing.Size(423, 63)
        Me.SpellCheck.SetSpellChecking(Me.CommentBox, True)
        Me.CommentBox.TabIndex = 14
        Me.CommentBox.Text = "[Bezeichnung]_(Bemerkung) [Menge]_([Einheit]) [Temperatur]_(°C) [Druck]_(bar)"
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoItem, Me.FirstSeparator, Me.CutItem, Me.CopyItem, Me.PasteItem, Me.SecondSeparator})
        Me.SpellContextMenu.Name = "ContextMenuStrip1"
        Me.SpellContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'UndoItem
        '
        Me.UndoItem.Image = CType(resources.GetObject("Rückgängig.Image"), System.Drawing.Image)
        Me.UndoItem.Name = "Rückgängig"
        Me.UndoItem.Size = New System.Drawing.Size(148, 22)
        Me.UndoItem.Text = "Rückgängig"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator1"
        Me.FirstSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'CutItem
        '
        Me.CutItem.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
        Me.CutItem.Name = "Ausschneiden"
        Me.CutItem.Size = New System.Drawing.Size(148, 22)
        Me.CutItem.Text = "Ausschneiden"
        '
        'CopyItem
        '
        Me.CopyItem.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
        Me.CopyItem.Name = "Kopieren"
        Me.CopyItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyItem.Text = "Kopieren"
        '
        'PasteItem
        '
        Me.PasteItem.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
        Me.PasteItem.Name = "Einfügen"
        Me.PasteItem.Size = New System.Drawing.Size(148, 22)
        Me.PasteItem.Text = "Einfügen"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator2"
        Me.SecondSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'ThumbnailPanel
        '
        Me.ThumbnailPanel.BackColor = System.Drawing.Color.Transparent
        Me.ThumbnailPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ThumbnailPanel.Location = New System.Drawing.Point(342, 1)
        Me.ThumbnailPanel.Name = "Panel1"
        Me.ThumbnailPanel.Size = New System.Drawing.Size(93, 43)
        Me.ThumbnailPanel.TabIndex = 1
        '
        'OpenSubstanceButton
        '
        Me.OpenSubstanceButton.BackColor = System.Drawing.SystemColors.Control
        Me.OpenSubstanceButton.Location = New System.Drawing.Point(260, 274)
        Me.OpenSubstanceButton.Name = "btnOpenGefStoff"
        Me.OpenSubstanceButton.Size = New System.Drawing.Size(175, 32)
        Me.OpenSubstanceButton.TabIndex = 17
        Me.OpenSubstanceButton.Text = "Gefahrstoff &öffnen"
        Me.HelpToolTip.SetToolTip(Me.OpenSubstanceButton, "Öffnet den Gefahrstoff-Eintrag um Daten pflegen zu können...")
        Me.OpenSubstanceButton.UseVisualStyleBackColor = True
        '
        'LinkGroup
        '
        Me.LinkGroup.BackColor = System.Drawing.Color.Transparent
        Me.LinkGroup.Controls.Add(Me.SecondInfoLink)
        Me.LinkGroup.Controls.Add(Me.FirstInfoLink)
        Me.LinkGroup.Location = New System.Drawing.Point(12, 269)
        Me.LinkGroup.Name = "GroupBox1"
        Me.LinkGroup.Size = New System.Drawing.Size(237, 66)
        Me.LinkGroup.TabIndex = 21
        Me.LinkGroup.TabStop = False
        Me.LinkGroup.Text = "Wissensdatenbank"
        Me.HelpToolTip.SetToolTip(Me.LinkGroup, "Öffnet ein Dokument der Wissensdatenbank in Ihrem Internet-Browser...")
        '
        'SecondInfoLink
        '
        Me.SecondInfoLink.AutoSize = True
        Me.SecondInfoLink.Location = New System.Drawing.Point(9, 43)
        Me.SecondInfoLink.Name = "LinkLabel2"
        Me.SecondInfoLink.Size = New System.Drawing.Size(136, 15)
        Me.SecondInfoLink.TabIndex = 20
        Me.SecondInfoLink.TabStop = True
        Me.SecondInfoLink.Text = "Wissensdokument  >>"
        Me.HelpToolTip.SetToolTip(Me.SecondInfoLink, "Weitere Informationen im Internet")
        '
        'FirstInfoLink
        '
        Me.FirstInfoLink.AutoSize = True
        Me.FirstInfoLink.Location = New System.Drawing.Point(9, 18)
        Me.FirstInfoLink.Name = "LinkLabel1"
        Me.FirstInfoLink.Size = New System.Drawing.Size(125, 15)
        Me.FirstInfoLink.TabIndex = 19
        Me.FirstInfoLink.TabStop = True
        Me.FirstInfoLink.Text = "Infoportal  >>"
        Me.HelpToolTip.SetToolTip(Me.FirstInfoLink, "Weitere Informationen im Internet")
        '
        'SpellCheck
        '
        Me.SpellCheck.UserDictionary.FileName = ""
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 63)
        Me.DescriptionLabel.Name = "lblBez"
        Me.DescriptionLabel.Size = New System.Drawing.Size(40, 15)
        Me.DescriptionLabel.TabIndex = 22
        Me.DescriptionLabel.Text = "lblBez"
        Me.DescriptionLabel.Visible = False
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(82, 352)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "JvZweiButtons1"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 18
        '
        'frmGefahrstoffMenge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(446, 393)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.LinkGroup)
        Me.Controls.Add(Me.OpenSubstanceButton)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.ThumbnailPanel)
        Me.Controls.Add(Me.CommentBox)
        Me.Controls.Add(Me.CommentLabel)
        Me.Controls.Add(Me.YearlyUnitLabel)
        Me.Controls.Add(Me.YearlyUnitBox)
        Me.Controls.Add(Me.YearlyQuantityLabel)
        Me.Controls.Add(Me.YearlyQuantityBox)
        Me.Controls.Add(Me.WorkplaceUnitLabel)
        Me.Controls.Add(Me.WorkplaceUnitBox)
        Me.Controls.Add(Me.QuantityLabel)
        Me.Controls.Add(Me.QuantityBox)
        Me.Controls.Add(Me.SubstanceNameBox)
        Me.Controls.Add(Me.SubstanceCaptionLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmGefahrstoffMenge", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmGefahrstoffMenge
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGefahrstoffMenge"
        Me.ShowInTaskbar = False
        Me.Text = "Gefahrstoff-Mengeneingabe"
        Me.SpellContextMenu.ResumeLayout(False)
        Me.LinkGroup.ResumeLayout(False)
        Me.LinkGroup.PerformLayout()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents QuantityLabel As System.Windows.Forms.Label
    Friend WithEvents QuantityBox As System.Windows.Forms.TextBox
    Friend WithEvents SubstanceNameBox As System.Windows.Forms.TextBox
    Friend WithEvents SubstanceCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents WorkplaceUnitBox As System.Windows.Forms.TextBox
    Friend WithEvents WorkplaceUnitLabel As System.Windows.Forms.Label
    Friend WithEvents YearlyUnitLabel As System.Windows.Forms.Label
    Friend WithEvents YearlyUnitBox As System.Windows.Forms.TextBox
    Friend WithEvents YearlyQuantityLabel As System.Windows.Forms.Label
    Friend WithEvents YearlyQuantityBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentLabel As System.Windows.Forms.Label
    Friend WithEvents CommentBox As System.Windows.Forms.TextBox
    Friend WithEvents ThumbnailPanel As System.Windows.Forms.Panel
    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents OpenSubstanceButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SpellContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UndoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LinkGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirstInfoLink As System.Windows.Forms.LinkLabel
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondInfoLink As System.Windows.Forms.LinkLabel
    Private WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
End Class
