<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSigeDirFldKoo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeDirFldKoo))
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.TextEditor = New System.Windows.Forms.RichTextBox()
        Me.TextCaptionLabel = New System.Windows.Forms.Label()
        Me.ColorChooser = New System.Windows.Forms.ColorDialog()
        Me.CoordCombo = New C1.Win.C1List.C1Combo()
        Me.TradeCombo = New C1.Win.C1List.C1Combo()
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpLabel = New System.Windows.Forms.Label()
        Me.FormatToolStrip = New System.Windows.Forms.ToolStrip()
        Me.SymbolButton = New System.Windows.Forms.ToolStripButton()
        Me.BoldButton = New System.Windows.Forms.ToolStripButton()
        Me.ItalicButton = New System.Windows.Forms.ToolStripButton()
        Me.UnderlineButton = New System.Windows.Forms.ToolStripButton()
        Me.ColorButton = New System.Windows.Forms.ToolStripButton()
        Me.ButtonPanel = New jvZweiButtons()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CoordCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TradeCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormatToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(9, 15)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(77, 15)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Kategorie"
        Me.ToolTipHelper.SetToolTip(Me.TitleLabel, "Hier wählen Sie die Rubrik aus, in der eine neue Bildformel erstellt bzw. eine ""B" &
        "ildformel"" gewählt werden soll.")
        '
        'picF1
        '
        Me.PreviewPicture.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PreviewPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.PreviewPicture.Location = New System.Drawing.Point(13, 234)
        Me.PreviewPicture.Name = "picF1"
        Me.PreviewPicture.Size = New System.Drawing.Size(33, 26)
        Me.PreviewPicture.TabIndex = 80
        Me.PreviewPicture.TabStop = False
        '
        'Label2
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Location = New System.Drawing.Point(232, 15)
        Me.HintLabel.Name = "Label2"
        Me.HintLabel.Size = New System.Drawing.Size(92, 15)
        Me.HintLabel.TabIndex = 2
        Me.HintLabel.Text = "UG-Kategorie:"
        Me.ToolTipHelper.SetToolTip(Me.HintLabel, "Hier wählen Sie die Rubrik aus, in der eine neue Bildformel erstellt bzw. eine ""B" &
        "ildformel"" gewählt werden soll.")
        Me.HintLabel.Visible = False
        '
        'RTFAktuell
        '
        Me.TextEditor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextEditor.Location = New System.Drawing.Point(13, 96)
        Me.TextEditor.Name = "RTFAktuell"
        Me.TextEditor.Size = New System.Drawing.Size(262, 122)
        Me.TextEditor.TabIndex = 6
        Me.TextEditor.Text = ""
        '
        'Label4
        '
        Me.TextCaptionLabel.AutoSize = True
        Me.TextCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.TextCaptionLabel.Location = New System.Drawing.Point(9, 77)
        Me.TextCaptionLabel.Name = "Label4"
        Me.TextCaptionLabel.Size = New System.Drawing.Size(104, 15)
        Me.TextCaptionLabel.TabIndex = 5
        Me.TextCaptionLabel.Text = "aktueller Eintrag:"
        '
        'C1CmbKoord
        '
        Me.CoordCombo.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.CoordCombo.AllowColMove = False
        Me.CoordCombo.AllowColSelect = True
        Me.CoordCombo.AllowSort = False
        Me.CoordCombo.AutoCompletion = True
        Me.CoordCombo.AutoDropDown = True
        Me.CoordCombo.Caption = ""
        Me.CoordCombo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.CoordCombo.ColumnHeaders = False
        Me.CoordCombo.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.CoordCombo.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.CoordCombo.EditorBackColor = System.Drawing.SystemColors.Window
        Me.CoordCombo.EditorFont = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CoordCombo.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.CoordCombo.FetchRowStyles = True
        Me.CoordCombo.Images.Add(CType(resources.GetObject("C1CmbKoord.Images"), System.Drawing.Image))
        Me.CoordCombo.Location = New System.Drawing.Point(13, 33)
        Me.CoordCombo.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.CoordCombo.MatchEntryTimeout = CType(1000, Long)
        Me.CoordCombo.MaxDropDownItems = CType(10, Short)
        Me.CoordCombo.MaxLength = 32767
        Me.CoordCombo.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.CoordCombo.Name = "C1CmbKoord"
        Me.CoordCombo.PropBag = resources.GetString("C1CmbKoord.PropBag")
        Me.CoordCombo.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.CoordCombo.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.CoordCombo.Size = New System.Drawing.Size(216, 21)
        Me.CoordCombo.SuperBack = True
        Me.CoordCombo.TabIndex = 1
        Me.ToolTipHelper.SetToolTip(Me.CoordCombo, "Hier wählen Sie die Rubrik aus, in der eine neue Bildformel erstellt bzw. eine ""B" &
        "ildformel"" gewählt werden soll.")
        '
        'C1CmbGewerke
        '
        Me.TradeCombo.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.TradeCombo.AllowColMove = False
        Me.TradeCombo.AllowColSelect = True
        Me.TradeCombo.AllowSort = False
        Me.TradeCombo.AutoCompletion = True
        Me.TradeCombo.AutoDropDown = True
        Me.TradeCombo.Caption = ""
        Me.TradeCombo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.TradeCombo.ColumnHeaders = False
        Me.TradeCombo.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.TradeCombo.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.TradeCombo.EditorBackColor = System.Drawing.SystemColors.Window
        Me.TradeCombo.EditorFont = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TradeCombo.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.TradeCombo.Location = New System.Drawing.Point(236, 33)
        Me.TradeCombo.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.TradeCombo.MatchEntryTimeout = CType(1000, Long)
        Me.TradeCombo.MaxDropDownItems = CType(20, Short)
        Me.TradeCombo.MaxLength = 32767
        Me.TradeCombo.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.TradeCombo.Name = "C1CmbGewerke"
        Me.TradeCombo.PropBag = resources.GetString("C1CmbGewerke.PropBag")
        Me.TradeCombo.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.TradeCombo.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.TradeCombo.Size = New System.Drawing.Size(216, 21)
        Me.TradeCombo.SuperBack = True
        Me.TradeCombo.TabIndex = 3
        Me.ToolTipHelper.SetToolTip(Me.TradeCombo, "Hier wählen Sie die Rubrik aus, in der eine neue Bildformel erstellt bzw. eine ""B" &
        "ildformel"" gewählt werden soll.")
        Me.TradeCombo.Visible = False
        '
        'Label6
        '
        Me.HelpLabel.AutoSize = True
        Me.HelpLabel.BackColor = System.Drawing.Color.Transparent
        Me.HelpLabel.Location = New System.Drawing.Point(279, 177)
        Me.HelpLabel.Name = "Label6"
        Me.HelpLabel.Size = New System.Drawing.Size(154, 15)
        Me.HelpLabel.TabIndex = 7
        Me.HelpLabel.Text = "Text formatieren nach Wahl:"
        '
        'ToolStrip1
        '
        Me.FormatToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.FormatToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.FormatToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SymbolButton, Me.BoldButton, Me.ItalicButton, Me.UnderlineButton, Me.ColorButton})
        Me.FormatToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.FormatToolStrip.Location = New System.Drawing.Point(283, 194)
        Me.FormatToolStrip.Name = "ToolStrip1"
        Me.FormatToolStrip.Size = New System.Drawing.Size(101, 23)
        Me.FormatToolStrip.TabIndex = 8
        Me.FormatToolStrip.Text = "ToolStrip1"
        '
        'btnZeichen
        '
        Me.SymbolButton.AutoSize = False
        Me.SymbolButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SymbolButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SymbolButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SymbolButton.Image = CType(resources.GetObject("btnZeichen.Image"), System.Drawing.Image)
        Me.SymbolButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SymbolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SymbolButton.Name = "btnZeichen"
        Me.SymbolButton.Size = New System.Drawing.Size(20, 20)
        Me.SymbolButton.Text = "Zeichen"
        Me.SymbolButton.ToolTipText = "Zeichenauswahl Markierter Textabschnitt"
        '
        'btnFett
        '
        Me.BoldButton.AutoSize = False
        Me.BoldButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BoldButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BoldButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoldButton.Image = CType(resources.GetObject("btnFett.Image"), System.Drawing.Image)
        Me.BoldButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BoldButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BoldButton.Name = "btnFett"
        Me.BoldButton.Size = New System.Drawing.Size(20, 20)
        Me.BoldButton.Text = "Fett"
        Me.BoldButton.ToolTipText = "Fett"
        '
        'btnKursiv
        '
        Me.ItalicButton.AutoSize = False
        Me.ItalicButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ItalicButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ItalicButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItalicButton.Image = CType(resources.GetObject("btnKursiv.Image"), System.Drawing.Image)
        Me.ItalicButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItalicButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ItalicButton.Name = "btnKursiv"
        Me.ItalicButton.Size = New System.Drawing.Size(20, 20)
        Me.ItalicButton.Text = "Kursiv"
        Me.ItalicButton.ToolTipText = "Kursiv"
        '
        'btnUnterstrichen
        '
        Me.UnderlineButton.AutoSize = False
        Me.UnderlineButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UnderlineButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnderlineButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnderlineButton.Image = CType(resources.GetObject("btnUnterstrichen.Image"), System.Drawing.Image)
        Me.UnderlineButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UnderlineButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnderlineButton.Name = "btnUnterstrichen"
        Me.UnderlineButton.Size = New System.Drawing.Size(20, 20)
        Me.UnderlineButton.Text = "Unterstrichen"
        Me.UnderlineButton.ToolTipText = "Unterstrichen"
        '
        'btnFarbe
        '
        Me.ColorButton.AutoSize = False
        Me.ColorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColorButton.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ColorButton.Image = My.Resources.Resources.vtx
        Me.ColorButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ColorButton.Name = "btnFarbe"
        Me.ColorButton.Size = New System.Drawing.Size(20, 20)
        Me.ColorButton.Text = "A"
        Me.ColorButton.ToolTipText = "Textfarbe"
        '
        'ctlDreiButtons
        '
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(100, 227)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = "ctlDreiButtons"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 9
        '
        'frmSigeDirFldKoo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(460, 268)
        Me.Controls.Add(Me.HelpLabel)
        Me.Controls.Add(Me.FormatToolStrip)
        Me.Controls.Add(Me.TradeCombo)
        Me.Controls.Add(Me.CoordCombo)
        Me.Controls.Add(Me.TextCaptionLabel)
        Me.Controls.Add(Me.TextEditor)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.PreviewPicture)
        Me.Controls.Add(Me.TitleLabel)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeDirFldKoo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gefahrenquelle eingeben"
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CoordCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TradeCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FormatToolStrip.ResumeLayout(False)
        Me.FormatToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As Label
    Friend WithEvents PreviewPicture As PictureBox
    Friend WithEvents HintLabel As Label
    Friend WithEvents ButtonPanel As jvZweiButtons
    Friend WithEvents TextEditor As RichTextBox
    Friend WithEvents TextCaptionLabel As Label
    Friend WithEvents ColorChooser As ColorDialog
    Friend WithEvents CoordCombo As C1.Win.C1List.C1Combo
    Friend WithEvents TradeCombo As C1.Win.C1List.C1Combo
    Friend WithEvents ToolTipHelper As ToolTip
    Friend WithEvents HelpLabel As Label
    Friend WithEvents FormatToolStrip As ToolStrip
    Friend WithEvents SymbolButton As ToolStripButton
    Friend WithEvents BoldButton As ToolStripButton
    Friend WithEvents ItalicButton As ToolStripButton
    Friend WithEvents UnderlineButton As ToolStripButton
    Friend WithEvents ColorButton As ToolStripButton
End Class
