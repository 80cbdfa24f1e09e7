<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPSApruefung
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
        Me.DetailLabelProperty = New System.Windows.Forms.Label()
        Me.CaptionLabelProperty = New System.Windows.Forms.Label()
        Me.NameTextBoxProperty = New System.Windows.Forms.TextBox()
        Me.IntervalCheckBoxProperty = New System.Windows.Forms.CheckBox()
        Me.IntervalTextBoxProperty = New System.Windows.Forms.TextBox()
        Me.DocumentsButtonProperty = New System.Windows.Forms.Button()
        Me.ToolTipProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.NamesListViewProperty = New System.Windows.Forms.ListView()
        Me.NameColumnProperty = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateColumnProperty = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.BisColumnProperty = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ReportButtonProperty = New System.Windows.Forms.Button()
        Me.HelpPictureBox = New System.Windows.Forms.PictureBox()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.SpellContextMenuProperty = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutMenuItemProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparatorProperty = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyMenuItemProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItemProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItemProperty = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparatorProperty = New System.Windows.Forms.ToolStripSeparator()
        Me.ShortNameTextBoxProperty = New System.Windows.Forms.TextBox()
        Me.NamesListLabelProperty = New System.Windows.Forms.Label()
        Me.BackPanelProperty = New System.Windows.Forms.Panel()
        Me.DesignButtonProperty = New System.Windows.Forms.Button()
        Me.HeaderLabelProperty = New System.Windows.Forms.Label()
        Me.SpellCheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.ShortNameLabelProperty = New System.Windows.Forms.Label()
        Me.IntervalLabelProperty = New System.Windows.Forms.Label()
        Me.JvCboNavII1 = New Wegweiser.jvCboNavII()
        Me.TitleLabelProperty = New Wegweiser.TitleLabelControl()
        Me.ButtonsControlProperty = New Wegweiser.jvZweiButtons()
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenuProperty.SuspendLayout()
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DetailLabelProperty
        '
        Me.DetailLabelProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DetailLabelProperty.AutoSize = True
        Me.DetailLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabelProperty.Location = New System.Drawing.Point(12, 70)
        Me.DetailLabelProperty.Name = "lblDetail"
        Me.DetailLabelProperty.Size = New System.Drawing.Size(88, 15)
        Me.DetailLabelProperty.TabIndex = 3
        Me.DetailLabelProperty.Text = "P.S.A. Bezeichnung"
        '
        'CaptionLabelProperty
        '
        Me.CaptionLabelProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CaptionLabelProperty.AutoSize = True
        Me.CaptionLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabelProperty.Location = New System.Drawing.Point(12, 93)
        Me.CaptionLabelProperty.Name = "Label3"
        Me.CaptionLabelProperty.Size = New System.Drawing.Size(78, 15)
        Me.CaptionLabelProperty.TabIndex = 4
        Me.CaptionLabelProperty.Text = "Kurz Bezeichnung"
        '
        'NameTextBoxProperty
        '
        Me.NameTextBoxProperty.AcceptsReturn = True
        Me.NameTextBoxProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NameTextBoxProperty.Location = New System.Drawing.Point(12, 111)
        Me.NameTextBoxProperty.Name = "txtPSAPruefBez"
        Me.NameTextBoxProperty.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NameTextBoxProperty.Size = New System.Drawing.Size(240, 21)
        Me.NameTextBoxProperty.TabIndex = 5
        Me.ToolTipProperty.SetToolTip(Me.NameTextBoxProperty, "Eine Prüfungsbezeichnung ist erforderlich!")
        '
        'IntervalCheckBoxProperty
        '
        Me.IntervalCheckBoxProperty.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.IntervalCheckBoxProperty.AutoSize = True
        Me.IntervalCheckBoxProperty.BackColor = System.Drawing.Color.Transparent
        Me.IntervalCheckBoxProperty.Location = New System.Drawing.Point(12, 326)
        Me.IntervalCheckBoxProperty.Name = "chkmitIntervallBol"
        Me.IntervalCheckBoxProperty.Size = New System.Drawing.Size(250, 19)
        Me.IntervalCheckBoxProperty.TabIndex = 10
        Me.IntervalCheckBoxProperty.Text = "mit Intervall, Prüfung in verschiedenen Zeiträumen"
        Me.ToolTipProperty.SetToolTip(Me.IntervalCheckBoxProperty, "Wird die Prüfung innerhalb eines bestimmten Zeitraums wiederholt?")
        Me.IntervalCheckBoxProperty.UseVisualStyleBackColor = False
        '
        'IntervalTextBoxProperty
        '
        Me.IntervalTextBoxProperty.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.IntervalTextBoxProperty.Location = New System.Drawing.Point(233, 352)
        Me.IntervalTextBoxProperty.MaxLength = 2
        Me.IntervalTextBoxProperty.Name = "txtIntervallInt"
        Me.IntervalTextBoxProperty.Size = New System.Drawing.Size(28, 21)
        Me.IntervalTextBoxProperty.TabIndex = 12
        Me.IntervalTextBoxProperty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTipProperty.SetToolTip(Me.IntervalTextBoxProperty, "Tage Monate Jahre")
        '
        'DocumentsButtonProperty
        '
        Me.DocumentsButtonProperty.AllowDrop = True
        Me.DocumentsButtonProperty.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.DocumentsButtonProperty.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentsButtonProperty.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentsButtonProperty.Location = New System.Drawing.Point(12, 389)
        Me.DocumentsButtonProperty.Name = "btnDokumente"
        Me.DocumentsButtonProperty.Size = New System.Drawing.Size(175, 32)
        Me.DocumentsButtonProperty.TabIndex = 13
        Me.DocumentsButtonProperty.Text = "      Dokumente"
        Me.DocumentsButtonProperty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipProperty.SetToolTip(Me.DocumentsButtonProperty, "Einfügen eines Dokumentes durch Drag und Drop oder Ablage ansehen.")
        Me.DocumentsButtonProperty.UseVisualStyleBackColor = True
        '
        'NamesListViewProperty
        '
        Me.NamesListViewProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.NamesListViewProperty.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumnProperty, Me.DateColumnProperty, Me.BisColumnProperty})
        Me.NamesListViewProperty.FullRowSelect = True
        Me.NamesListViewProperty.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.NamesListViewProperty.HideSelection = False
        Me.NamesListViewProperty.Location = New System.Drawing.Point(380, 111)
        Me.NamesListViewProperty.MultiSelect = False
        Me.NamesListViewProperty.Name = "lvNamen"
        Me.NamesListViewProperty.Size = New System.Drawing.Size(349, 258)
        Me.NamesListViewProperty.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.NamesListViewProperty.TabIndex = 17
        Me.NamesListViewProperty.TabStop = False
        Me.ToolTipProperty.SetToolTip(Me.NamesListViewProperty, "In welchen Arbeitsbereichen oder Arbeitsplätzen kommt die P.S.A. zum Einsatz?")
        Me.NamesListViewProperty.UseCompatibleStateImageBehavior = False
        Me.NamesListViewProperty.View = System.Windows.Forms.View.Details
        '
        'NameColumnProperty
        '
        Me.NameColumnProperty.Text = "Arbeitsplatz"
        Me.NameColumnProperty.Width = 160
        '
        'DateColumnProperty
        '
        Me.DateColumnProperty.Text = "letzte Prüfung"
        Me.DateColumnProperty.Width = 70
        '
        'BisColumnProperty
        '
        Me.BisColumnProperty.Text = "Bis"
        Me.BisColumnProperty.Width = 70
        '
        'ReportButtonProperty
        '
        Me.ReportButtonProperty.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ReportButtonProperty.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportButtonProperty.Location = New System.Drawing.Point(194, 389)
        Me.ReportButtonProperty.Name = "btnBericht"
        Me.ReportButtonProperty.Size = New System.Drawing.Size(175, 32)
        Me.ReportButtonProperty.TabIndex = 14
        Me.ReportButtonProperty.Text = "Bericht"
        Me.ReportButtonProperty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipProperty.SetToolTip(Me.ReportButtonProperty, "Druck Bericht der P.S.A.")
        Me.ReportButtonProperty.UseVisualStyleBackColor = True
        '
        'HelpPictureBox
        '
        Me.HelpPictureBox.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.HelpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.HelpPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPictureBox.Location = New System.Drawing.Point(539, 18)
        Me.HelpPictureBox.Name = "picF1"
        Me.HelpPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.HelpPictureBox.TabIndex = 65
        Me.HelpPictureBox.TabStop = False
        Me.ToolTipProperty.SetToolTip(Me.HelpPictureBox, "Mosik-Hilfe")
        '
        'CommentTextBox
        '
        Me.CommentTextBox.AcceptsReturn = True
        Me.CommentTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.CommentTextBox.ContextMenuStrip = Me.SpellContextMenuProperty
        Me.CommentTextBox.Location = New System.Drawing.Point(12, 155)
        Me.CommentTextBox.Multiline = True
        Me.CommentTextBox.Name = "txtKommentar"
        Me.CommentTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentTextBox.Size = New System.Drawing.Size(354, 161)
        Me.SpellCheck.SetSpellChecking(Me.CommentTextBox, True)
        Me.CommentTextBox.TabIndex = 9
        Me.ToolTipProperty.SetToolTip(Me.CommentTextBox, "Hier können Sie Details zur P.S.A. eingeben!")
        '
        'SpellContextMenuProperty
        '
        Me.SpellContextMenuProperty.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItemProperty, Me.FirstSeparatorProperty, Me.CopyMenuItemProperty, Me.PasteMenuItemProperty, Me.DeleteMenuItemProperty, Me.SecondSeparatorProperty})
        Me.SpellContextMenuProperty.Name = "ContextMenuStrip1"
        Me.SpellContextMenuProperty.Size = New System.Drawing.Size(149, 104)
        '
        'CutMenuItemProperty
        '
        Me.CutMenuItemProperty.Name = "ToolStripMenuItem1"
        Me.CutMenuItemProperty.Size = New System.Drawing.Size(148, 22)
        Me.CutMenuItemProperty.Text = "Rückgängig"
        '
        'FirstSeparatorProperty
        '
        Me.FirstSeparatorProperty.Name = "ToolStripSeparator3"
        Me.FirstSeparatorProperty.Size = New System.Drawing.Size(145, 6)
        '
        'CopyMenuItemProperty
        '
        Me.CopyMenuItemProperty.Name = "ToolStripMenuItem2"
        Me.CopyMenuItemProperty.Size = New System.Drawing.Size(148, 22)
        Me.CopyMenuItemProperty.Text = "Ausschneiden"
        '
        'PasteMenuItemProperty
        '
        Me.PasteMenuItemProperty.Name = "ToolStripMenuItem3"
        Me.PasteMenuItemProperty.Size = New System.Drawing.Size(148, 22)
        Me.PasteMenuItemProperty.Text = "Kopieren"
        '
        'DeleteMenuItemProperty
        '
        Me.DeleteMenuItemProperty.Name = "ToolStripMenuItem4"
        Me.DeleteMenuItemProperty.Size = New System.Drawing.Size(148, 22)
        Me.DeleteMenuItemProperty.Text = "Einfügen"
        '
        'SecondSeparatorProperty
        '
        Me.SecondSeparatorProperty.Name = "ToolStripSeparator4"
        Me.SecondSeparatorProperty.Size = New System.Drawing.Size(145, 6)
        '
        'ShortNameTextBoxProperty
        '
        Me.ShortNameTextBoxProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ShortNameTextBoxProperty.Location = New System.Drawing.Point(262, 111)
        Me.ShortNameTextBoxProperty.Name = "txtKurzBez"
        Me.ShortNameTextBoxProperty.Size = New System.Drawing.Size(103, 21)
        Me.ShortNameTextBoxProperty.TabIndex = 7
        Me.ToolTipProperty.SetToolTip(Me.ShortNameTextBoxProperty, "Kurzbezeichnung für Adresslisten")
        '
        'NamesListLabelProperty
        '
        Me.NamesListLabelProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.NamesListLabelProperty.AutoSize = True
        Me.NamesListLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.NamesListLabelProperty.Location = New System.Drawing.Point(379, 92)
        Me.NamesListLabelProperty.Name = "Label4"
        Me.NamesListLabelProperty.Size = New System.Drawing.Size(280, 15)
        Me.NamesListLabelProperty.TabIndex = 16
        Me.NamesListLabelProperty.Text = "P.S.A. eingestellt für welche Arbeitsbereiche bei :"
        '
        'BackPanelProperty
        '
        Me.BackPanelProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BackPanelProperty.BackColor = System.Drawing.Color.Transparent
        Me.BackPanelProperty.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BackPanelProperty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.BackPanelProperty.Location = New System.Drawing.Point(608, 0)
        Me.BackPanelProperty.Name = "Panel1"
        Me.BackPanelProperty.Size = New System.Drawing.Size(120, 60)
        Me.BackPanelProperty.TabIndex = 2
        '
        'DesignButtonProperty
        '
        Me.DesignButtonProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DesignButtonProperty.Location = New System.Drawing.Point(437, 17)
        Me.DesignButtonProperty.Name = "btnDesign"
        Me.DesignButtonProperty.Size = New System.Drawing.Size(26, 25)
        Me.DesignButtonProperty.TabIndex = 1
        Me.DesignButtonProperty.Text = "btnDesign"
        Me.DesignButtonProperty.UseVisualStyleBackColor = True
        '
        'HeaderLabelProperty
        '
        Me.HeaderLabelProperty.AutoSize = True
        Me.HeaderLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabelProperty.Location = New System.Drawing.Point(12, 137)
        Me.HeaderLabelProperty.Name = "Label1"
        Me.HeaderLabelProperty.Size = New System.Drawing.Size(63, 15)
        Me.HeaderLabelProperty.TabIndex = 8
        Me.HeaderLabelProperty.Text = "Kommentar"
        '
        'SpellCheck
        '
        Me.SpellCheck.UserDictionary.FileName = ""
        '
        'ShortNameLabelProperty
        '
        Me.ShortNameLabelProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ShortNameLabelProperty.AutoSize = True
        Me.ShortNameLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.ShortNameLabelProperty.Location = New System.Drawing.Point(259, 92)
        Me.ShortNameLabelProperty.Name = "Label6"
        Me.ShortNameLabelProperty.Size = New System.Drawing.Size(101, 15)
        Me.ShortNameLabelProperty.TabIndex = 6
        Me.ShortNameLabelProperty.Text = "Gil als Kurzbez."
        '
        'IntervalLabelProperty
        '
        Me.IntervalLabelProperty.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.IntervalLabelProperty.AutoSize = True
        Me.IntervalLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.IntervalLabelProperty.Location = New System.Drawing.Point(12, 355)
        Me.IntervalLabelProperty.Name = "Label2"
        Me.IntervalLabelProperty.Size = New System.Drawing.Size(187, 15)
        Me.IntervalLabelProperty.TabIndex = 11
        Me.IntervalLabelProperty.Text = "Tage, Monate ,Jahre bis zur Prüfung :"
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 16)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1.TabIndex = 0
        '
        'TitleLabelProperty
        '
        Me.TitleLabelProperty.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TitleLabelProperty.AutoSize = True
        Me.TitleLabelProperty.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabelProperty.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabelProperty.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabelProperty.Name = "JvLblTtl1"
        Me.TitleLabelProperty.Size = New System.Drawing.Size(66, 26)
        Me.TitleLabelProperty.TabIndex = 1
        Me.TitleLabelProperty.Visible = False
        '
        'ButtonsControlProperty
        '
        Me.ButtonsControlProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonsControlProperty.AutoSize = True
        Me.ButtonsControlProperty.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonsControlProperty.BackColor = System.Drawing.Color.Transparent
        Me.ButtonsControlProperty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonsControlProperty.HasChanged = False
        Me.ButtonsControlProperty.Location = New System.Drawing.Point(377, 389)
        Me.ButtonsControlProperty.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonsControlProperty.Name = "ctlDreiButtons"
        Me.ButtonsControlProperty.Size = New System.Drawing.Size(353, 32)
        Me.ButtonsControlProperty.TabIndex = 66
        '
        'frmPSApruefung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(743, 431)
        Me.Controls.Add(Me.ButtonsControlProperty)
        Me.Controls.Add(Me.IntervalTextBoxProperty)
        Me.Controls.Add(Me.ShortNameLabelProperty)
        Me.Controls.Add(Me.ShortNameTextBoxProperty)
        Me.Controls.Add(Me.CommentTextBox)
        Me.Controls.Add(Me.HelpPictureBox)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.HeaderLabelProperty)
        Me.Controls.Add(Me.DesignButtonProperty)
        Me.Controls.Add(Me.ReportButtonProperty)
        Me.Controls.Add(Me.TitleLabelProperty)
        Me.Controls.Add(Me.BackPanelProperty)
        Me.Controls.Add(Me.NamesListLabelProperty)
        Me.Controls.Add(Me.NamesListViewProperty)
        Me.Controls.Add(Me.DocumentsButtonProperty)
        Me.Controls.Add(Me.IntervalCheckBoxProperty)
        Me.Controls.Add(Me.IntervalLabelProperty)
        Me.Controls.Add(Me.NameTextBoxProperty)
        Me.Controls.Add(Me.DetailLabelProperty)
        Me.Controls.Add(Me.CaptionLabelProperty)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", Global.Wegweiser.My.MySettings.Default, "frmPSApruefung", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = Global.Wegweiser.My.MySettings.Default.frmPSApruefung
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(759, 854)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(759, 395)
        Me.Name = "frmPSApruefung"
        Me.ShowInTaskbar = False
        Me.Text = "Details - Prüfung"
        CType(Me.HelpPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenuProperty.ResumeLayout(False)
        CType(Me.SpellCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DetailLabelProperty As System.Windows.Forms.Label
    Friend WithEvents CaptionLabelProperty As System.Windows.Forms.Label
    Friend WithEvents NameTextBoxProperty As System.Windows.Forms.TextBox
    Friend WithEvents IntervalCheckBoxProperty As System.Windows.Forms.CheckBox
    Friend WithEvents IntervalTextBoxProperty As System.Windows.Forms.TextBox
    Friend WithEvents DocumentsButtonProperty As System.Windows.Forms.Button
    Friend WithEvents ToolTipProperty As System.Windows.Forms.ToolTip
    Friend WithEvents NamesListViewProperty As System.Windows.Forms.ListView
    Friend WithEvents NamesListLabelProperty As System.Windows.Forms.Label
    Friend WithEvents NameColumnProperty As System.Windows.Forms.ColumnHeader
    Friend WithEvents BackPanelProperty As System.Windows.Forms.Panel
    Friend WithEvents TitleLabelProperty As Wegweiser.TitleLabelControl
    Friend WithEvents BisColumnProperty As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateColumnProperty As System.Windows.Forms.ColumnHeader
    Friend WithEvents ReportButtonProperty As System.Windows.Forms.Button
    Friend WithEvents DesignButtonProperty As System.Windows.Forms.Button
    Friend WithEvents HeaderLabelProperty As System.Windows.Forms.Label
    Public WithEvents JvCboNavII1 As Wegweiser.jvCboNavII
    Protected Friend WithEvents HelpPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpellContextMenuProperty As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutMenuItemProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparatorProperty As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyMenuItemProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItemProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItemProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparatorProperty As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShortNameTextBoxProperty As System.Windows.Forms.TextBox
    Friend WithEvents ShortNameLabelProperty As System.Windows.Forms.Label
    Private WithEvents SpellCheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents IntervalLabelProperty As System.Windows.Forms.Label
    Friend WithEvents ButtonsControlProperty As jvZweiButtons
End Class
