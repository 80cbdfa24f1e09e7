<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArbeitsmittelpruefung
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
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.TestNameBox = New System.Windows.Forms.TextBox()
        Me.IntervalCheckBox = New System.Windows.Forms.CheckBox()
        Me.IntervalBox = New System.Windows.Forms.TextBox()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.NamesListView = New System.Windows.Forms.ListView()
        Me.NameColumn = New System.Windows.Forms.ColumnHeader()
        Me.TestDateColumn = New System.Windows.Forms.ColumnHeader()
        Me.UntilColumn = New System.Windows.Forms.ColumnHeader()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.CommentBox = New System.Windows.Forms.TextBox()
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SpellMenuFirstItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpellMenuSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.SpellMenuSecondItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpellMenuThirdItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpellMenuFourthItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpellMenuSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.NameBox = New System.Windows.Forms.TextBox()
        Me.ListCaptionLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.CommentCaptionLabel = New System.Windows.Forms.Label()
        Me.SpellCheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.ShortNameCaptionLabel = New System.Windows.Forms.Label()
        Me.IntervalCaptionLabel = New System.Windows.Forms.Label()
        Me.ButtonBar = New Wegweiser.jvZweiButtons()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.TitleLabel = New Wegweiser.TitleLabelControl()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenu.SuspendLayout()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.Location = New System.Drawing.Point(12, 70)
        Me.DescriptionLabel.Name = "lblDetail"
        Me.DescriptionLabel.Size = New System.Drawing.Size(88, 15)
        Me.DescriptionLabel.TabIndex = 3
        Me.DescriptionLabel.Text = "Bezeichnung:"
        '
        'NameLabel
        '
        Me.NameLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(12, 93)
        Me.NameLabel.Name = "Label3"
        Me.NameLabel.Size = New System.Drawing.Size(78, 15)
        Me.NameLabel.TabIndex = 4
        Me.NameLabel.Text = "AM-Prüfung:"
        '
        'TestNameBox
        '
        Me.TestNameBox.AcceptsReturn = True
        Me.TestNameBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TestNameBox.Location = New System.Drawing.Point(12, 111)
        Me.TestNameBox.Name = "txtAMPruefBez"
        Me.TestNameBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TestNameBox.Size = New System.Drawing.Size(240, 21)
        Me.TestNameBox.TabIndex = 5
        Me.ToolTipHelp.SetToolTip(Me.TestNameBox, "Bezeichnung angeben")
        '
        'IntervalCheckBox
        '
        Me.IntervalCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.IntervalCheckBox.AutoSize = True
        Me.IntervalCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.IntervalCheckBox.Location = New System.Drawing.Point(12, 326)
        Me.IntervalCheckBox.Name = "chkmitIntervallBol"
        Me.IntervalCheckBox.Size = New System.Drawing.Size(289, 19)
        Me.IntervalCheckBox.TabIndex = 10
        Me.IntervalCheckBox.Text = "Monate Prüfintervall"
        Me.ToolTipHelp.SetToolTip(Me.IntervalCheckBox, "Gibt es einen festen Prüfintervall? Wenn ja, bitte angeben.")
        Me.IntervalCheckBox.UseVisualStyleBackColor = False
        '
        'IntervalBox
        '
        Me.IntervalBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.IntervalBox.Location = New System.Drawing.Point(233, 352)
        Me.IntervalBox.MaxLength = 2
        Me.IntervalBox.Name = "txtIntervallInt"
        Me.IntervalBox.Size = New System.Drawing.Size(28, 21)
        Me.IntervalBox.TabIndex = 12
        Me.IntervalBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTipHelp.SetToolTip(Me.IntervalBox, "Intervall in Monaten angeben")
        '
        'DocumentsButton
        '
        Me.DocumentsButton.AllowDrop = True
        Me.DocumentsButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.DocumentsButton.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButton.Location = New System.Drawing.Point(12, 389)
        Me.DocumentsButton.Name = "btnDokumente"
        Me.DocumentsButton.Size = New System.Drawing.Size(175, 32)
        Me.DocumentsButton.TabIndex = 13
        Me.DocumentsButton.Text = "Dokumente"
        Me.DocumentsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipHelp.SetToolTip(Me.DocumentsButton, "Dokumente / Links zuordnen")
        Me.DocumentsButton.UseVisualStyleBackColor = True
        '
        'NamesListView
        '
        Me.NamesListView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.NamesListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.TestDateColumn, Me.UntilColumn})
        Me.NamesListView.FullRowSelect = True
        Me.NamesListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.NamesListView.HideSelection = False
        Me.NamesListView.Location = New System.Drawing.Point(380, 111)
        Me.NamesListView.MultiSelect = False
        Me.NamesListView.Name = "lvNamen"
        Me.NamesListView.Size = New System.Drawing.Size(349, 258)
        Me.NamesListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.NamesListView.TabIndex = 17
        Me.NamesListView.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.NamesListView, "Doppelklick öffnet Arbeitsmittel")
        Me.NamesListView.UseCompatibleStateImageBehavior = False
        Me.NamesListView.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Bezeichnung"
        Me.NameColumn.Width = 160
        '
        'TestDateColumn
        '
        Me.TestDateColumn.Text = "Prüfdatum"
        Me.TestDateColumn.Width = 70
        '
        'UntilColumn
        '
        Me.UntilColumn.Text = "Intervall"
        Me.UntilColumn.Width = 70
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ReportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportButton.Location = New System.Drawing.Point(194, 389)
        Me.ReportButton.Name = "btnBericht"
        Me.ReportButton.Size = New System.Drawing.Size(175, 32)
        Me.ReportButton.TabIndex = 14
        Me.ReportButton.Text = "Bericht"
        Me.ReportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipHelp.SetToolTip(Me.ReportButton, "Bericht kreieren")
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'picF1
        '
        Me.picF1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Location = New System.Drawing.Point(539, 18)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 65
        Me.picF1.TabStop = False
        Me.ToolTipHelp.SetToolTip(Me.picF1, "Hilfe")
        '
        'CommentBox
        '
        Me.CommentBox.AcceptsReturn = True
        Me.CommentBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.CommentBox.ContextMenuStrip = Me.SpellContextMenu
        Me.CommentBox.Location = New System.Drawing.Point(12, 155)
        Me.CommentBox.Multiline = True
        Me.CommentBox.Name = "txtKommentar"
        Me.CommentBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentBox.Size = New System.Drawing.Size(354, 161)
        Me.SpellCheck.SetSpellChecking(Me.CommentBox, True)
        Me.CommentBox.TabIndex = 9
        Me.ToolTipHelp.SetToolTip(Me.CommentBox, "Bemerkungen anfügen")
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SpellMenuFirstItem, Me.SpellMenuSeparatorOne, Me.SpellMenuSecondItem, Me.SpellMenuThirdItem, Me.SpellMenuFourthItem, Me.SpellMenuSeparatorTwo})
        Me.SpellContextMenu.Name = "SpellContextMenü"
        Me.SpellContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'SpellMenuFirstItem
        '
        Me.SpellMenuFirstItem.Name = "ToolStripMenuItem1"
        Me.SpellMenuFirstItem.Size = New System.Drawing.Size(148, 22)
        Me.SpellMenuFirstItem.Text = "Ersetzen durch:"
        '
        'SpellMenuSeparatorOne
        '
        Me.SpellMenuSeparatorOne.Name = "ToolStripSeparator3"
        Me.SpellMenuSeparatorOne.Size = New System.Drawing.Size(145, 6)
        '
        'SpellMenuSecondItem
        '
        Me.SpellMenuSecondItem.Name = "ToolStripMenuItem2"
        Me.SpellMenuSecondItem.Size = New System.Drawing.Size(148, 22)
        Me.SpellMenuSecondItem.Text = "Ignorieren"
        '
        'SpellMenuThirdItem
        '
        Me.SpellMenuThirdItem.Name = "ToolStripMenuItem3"
        Me.SpellMenuThirdItem.Size = New System.Drawing.Size(148, 22)
        Me.SpellMenuThirdItem.Text = "Alle ignorieren"
        '
        'SpellMenuFourthItem
        '
        Me.SpellMenuFourthItem.Name = "ToolStripMenuItem4"
        Me.SpellMenuFourthItem.Size = New System.Drawing.Size(148, 22)
        Me.SpellMenuFourthItem.Text = "Hinzufügen"
        '
        'SpellMenuSeparatorTwo
        '
        Me.SpellMenuSeparatorTwo.Name = "ToolStripSeparator4"
        Me.SpellMenuSeparatorTwo.Size = New System.Drawing.Size(145, 6)
        '
        'NameBox
        '
        Me.NameBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NameBox.Location = New System.Drawing.Point(262, 111)
        Me.NameBox.Name = "txtKurzBez"
        Me.NameBox.Size = New System.Drawing.Size(103, 21)
        Me.NameBox.TabIndex = 7
        Me.ToolTipHelp.SetToolTip(Me.NameBox, "Kurzbezeichnung angeben")
        '
        'ListCaptionLabel
        '
        Me.ListCaptionLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ListCaptionLabel.AutoSize = True
        Me.ListCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ListCaptionLabel.Location = New System.Drawing.Point(379, 92)
        Me.ListCaptionLabel.Name = "Label6"
        Me.ListCaptionLabel.Size = New System.Drawing.Size(311, 15)
        Me.ListCaptionLabel.TabIndex = 16
        Me.ListCaptionLabel.Text = "Prüfungsnamen hinzufügen und Prüfintervall festlegen"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.HeaderPanel.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.HeaderPanel.Location = New System.Drawing.Point(608, 0)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(120, 60)
        Me.HeaderPanel.TabIndex = 2
        '
        'DesignButton
        '
        Me.DesignButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DesignButton.Location = New System.Drawing.Point(437, 17)
        Me.DesignButton.Name = "btnDesign"
        Me.DesignButton.Size = New System.Drawing.Size(26, 25)
        Me.DesignButton.TabIndex = 1
        Me.DesignButton.Text = "btnDesign"
        Me.DesignButton.UseVisualStyleBackColor = True
        '
        'CommentCaptionLabel
        '
        Me.CommentCaptionLabel.AutoSize = True
        Me.CommentCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CommentCaptionLabel.Location = New System.Drawing.Point(12, 137)
        Me.CommentCaptionLabel.Name = "Label1"
        Me.CommentCaptionLabel.Size = New System.Drawing.Size(63, 15)
        Me.CommentCaptionLabel.TabIndex = 8
        Me.CommentCaptionLabel.Text = "Kommentar"
        '
        'SpellCheck
        '
        Me.SpellCheck.UserDictionary.FileName = ""
        '
        'ShortNameCaptionLabel
        '
        Me.ShortNameCaptionLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ShortNameCaptionLabel.AutoSize = True
        Me.ShortNameCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ShortNameCaptionLabel.Location = New System.Drawing.Point(259, 92)
        Me.ShortNameCaptionLabel.Name = "Label2"
        Me.ShortNameCaptionLabel.Size = New System.Drawing.Size(101, 15)
        Me.ShortNameCaptionLabel.TabIndex = 6
        Me.ShortNameCaptionLabel.Text = "Kurzbezeichnung:"
        '
        'IntervalCaptionLabel
        '
        Me.IntervalCaptionLabel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.IntervalCaptionLabel.AutoSize = True
        Me.IntervalCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.IntervalCaptionLabel.Location = New System.Drawing.Point(12, 355)
        Me.IntervalCaptionLabel.Name = "Label4"
        Me.IntervalCaptionLabel.Size = New System.Drawing.Size(187, 15)
        Me.IntervalCaptionLabel.TabIndex = 11
        Me.IntervalCaptionLabel.Text = "Prüfintervall bei Arbeitsmittel:"
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(377, 389)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 66
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 16)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = "JvLblTtl1"
        Me.TitleLabel.Size = New System.Drawing.Size(66, 26)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Visible = False
        '
        'frmArbeitsmittelpruefung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(743, 431)
        Me.Controls.Add(Me.ButtonBar)
        Me.Controls.Add(Me.IntervalBox)
        Me.Controls.Add(Me.ShortNameCaptionLabel)
        Me.Controls.Add(Me.NameBox)
        Me.Controls.Add(Me.CommentBox)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.CommentCaptionLabel)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.ListCaptionLabel)
        Me.Controls.Add(Me.NamesListView)
        Me.Controls.Add(Me.DocumentsButton)
        Me.Controls.Add(Me.IntervalCheckBox)
        Me.Controls.Add(Me.IntervalCaptionLabel)
        Me.Controls.Add(Me.TestNameBox)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Font", My.MySettings.Default, "lblFont", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmQualifikation
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(759, 854)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(759, 395)
        Me.Name = "frmArbeitsmittelpruefung"
        Me.ShowInTaskbar = False
        Me.Text = "Arbeitsmittelprüfung anlegen"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenu.ResumeLayout(False)
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DescriptionLabel As Label
    Friend WithEvents NameLabel As Label
    Friend WithEvents TestNameBox As TextBox
    Friend WithEvents IntervalCheckBox As CheckBox
    Friend WithEvents IntervalBox As TextBox
    Friend WithEvents DocumentsButton As Button
    Friend WithEvents ToolTipHelp As ToolTip
    Friend WithEvents NamesListView As ListView
    Friend WithEvents ListCaptionLabel As Label
    Friend WithEvents NameColumn As ColumnHeader
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents UntilColumn As ColumnHeader
    Friend WithEvents TestDateColumn As ColumnHeader
    Friend WithEvents ReportButton As Button
    Friend WithEvents DesignButton As Button
    Friend WithEvents CommentCaptionLabel As Label
    Public WithEvents JvCboNavII1 As jvCboNavII
    Protected Friend WithEvents picF1 As PictureBox
    Friend WithEvents CommentBox As TextBox
    Friend WithEvents SpellContextMenu As ContextMenuStrip
    Friend WithEvents SpellMenuFirstItem As ToolStripMenuItem
    Friend WithEvents SpellMenuSeparatorOne As ToolStripSeparator
    Friend WithEvents SpellMenuSecondItem As ToolStripMenuItem
    Friend WithEvents SpellMenuThirdItem As ToolStripMenuItem
    Friend WithEvents SpellMenuFourthItem As ToolStripMenuItem
    Friend WithEvents SpellMenuSeparatorTwo As ToolStripSeparator
    Friend WithEvents NameBox As TextBox
    Friend WithEvents ShortNameCaptionLabel As Label
    Private WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents IntervalCaptionLabel As Label
    Friend WithEvents ButtonBar As jvZweiButtons
End Class
