<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBRichTextboxMitFormatButtons
    Inherits DBSteuerelement

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager( _
			GetType(DBRichTextboxMitFormatButtons))
		Me.RichTextBox = New System.Windows.Forms.RichTextBox
		Me.CutCopynPaste = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.Ausschneiden = New System.Windows.Forms.ToolStripMenuItem
		Me.Kopieren = New System.Windows.Forms.ToolStripMenuItem
		Me.Einfügen = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
		Me.btnZeichen = New System.Windows.Forms.ToolStripButton
		Me.btnFett = New System.Windows.Forms.ToolStripButton
		Me.btnKursiv = New System.Windows.Forms.ToolStripButton
		Me.btnUnterstrichen = New System.Windows.Forms.ToolStripButton
		Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
		Me.btnAufzählung = New System.Windows.Forms.ToolStripButton
		Me.btnNumerierung = New System.Windows.Forms.ToolStripButton
		Me.CutCopynPaste.SuspendLayout()
		Me.ToolStrip1.SuspendLayout()
		Me.ToolStrip2.SuspendLayout()
		Me.SuspendLayout()
		'
		'RichTextBox
		'
		Me.RichTextBox.AcceptsTab = True
		Me.RichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RichTextBox.ContextMenuStrip = Me.CutCopynPaste
		Me.RichTextBox.Location = New System.Drawing.Point(3, 0)
		Me.RichTextBox.Name = "RichTextBox"
		Me.RichTextBox.Size = New System.Drawing.Size(485, 139)
		Me.RichTextBox.TabIndex = 0
		Me.RichTextBox.Text = ""
		'
		'CutCopynPaste
		'
		Me.CutCopynPaste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Ausschneiden, Me.Kopieren, Me.Einfügen})
		Me.CutCopynPaste.Name = "KontextMenü"
		Me.CutCopynPaste.Size = New System.Drawing.Size(152, 70)
		'
		'Ausschneiden
		'
		Me.Ausschneiden.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
		Me.Ausschneiden.Name = "Ausschneiden"
		Me.Ausschneiden.Size = New System.Drawing.Size(151, 22)
		Me.Ausschneiden.Text = "Ausschneiden"
		'
		'Kopieren
		'
		Me.Kopieren.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
		Me.Kopieren.Name = "Kopieren"
		Me.Kopieren.Size = New System.Drawing.Size(151, 22)
		Me.Kopieren.Text = "Kopieren"
		'
		'Einfügen
		'
		Me.Einfügen.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
		Me.Einfügen.Name = "Einfügen"
		Me.Einfügen.Size = New System.Drawing.Size(151, 22)
		Me.Einfügen.Text = "Einfügen"
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ToolStrip1.AutoSize = False
		Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnZeichen, Me.btnFett, Me.btnKursiv, Me.btnUnterstrichen})
		Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
		Me.ToolStrip1.Location = New System.Drawing.Point(498, 8)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(87, 22)
		Me.ToolStrip1.TabIndex = 2
		Me.ToolStrip1.Text = "ToolStrip1"
		'
		'btnZeichen
		'
		Me.btnZeichen.AutoSize = False
		Me.btnZeichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.btnZeichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnZeichen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnZeichen.Image = CType(resources.GetObject("btnZeichen.Image"), System.Drawing.Image)
		Me.btnZeichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnZeichen.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnZeichen.Name = "btnZeichen"
		Me.btnZeichen.Size = New System.Drawing.Size(20, 20)
		Me.btnZeichen.Text = "Zeichen..."
		Me.btnZeichen.ToolTipText = "Markierten Text Formatieren (Größe, Fett, Kursiv ...)"
		'
		'btnFett
		'
		Me.btnFett.AutoSize = False
		Me.btnFett.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.btnFett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnFett.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnFett.Image = CType(resources.GetObject("btnFett.Image"), System.Drawing.Image)
		Me.btnFett.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnFett.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnFett.Name = "btnFett"
		Me.btnFett.Size = New System.Drawing.Size(20, 20)
		Me.btnFett.Text = "Fett"
		Me.btnFett.ToolTipText = "Fett"
		'
		'btnKursiv
		'
		Me.btnKursiv.AutoSize = False
		Me.btnKursiv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.btnKursiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnKursiv.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnKursiv.Image = CType(resources.GetObject("btnKursiv.Image"), System.Drawing.Image)
		Me.btnKursiv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnKursiv.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnKursiv.Name = "btnKursiv"
		Me.btnKursiv.Size = New System.Drawing.Size(20, 20)
		Me.btnKursiv.Text = "Kursiv"
		Me.btnKursiv.ToolTipText = "Kursiv"
		'
		'btnUnterstrichen
		'
		Me.btnUnterstrichen.AutoSize = False
		Me.btnUnterstrichen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.btnUnterstrichen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnUnterstrichen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnUnterstrichen.Image = CType(resources.GetObject("btnUnterstrichen.Image"), System.Drawing.Image)
		Me.btnUnterstrichen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnUnterstrichen.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnUnterstrichen.Name = "btnUnterstrichen"
		Me.btnUnterstrichen.Size = New System.Drawing.Size(20, 20)
		Me.btnUnterstrichen.Text = "Unterstrichen"
		Me.btnUnterstrichen.ToolTipText = "Unterstrichen"
		'
		'ToolStrip2
		'
		Me.ToolStrip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ToolStrip2.AutoSize = False
		Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
		Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAufzählung, Me.btnNumerierung})
		Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
		Me.ToolStrip2.Location = New System.Drawing.Point(498, 31)
		Me.ToolStrip2.Name = "ToolStrip2"
		Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0)
		Me.ToolStrip2.Size = New System.Drawing.Size(87, 22)
		Me.ToolStrip2.TabIndex = 3
		Me.ToolStrip2.Text = "ToolStrip2"
		'
		'btnAufzählung
		'
		Me.btnAufzählung.AutoSize = False
		Me.btnAufzählung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.btnAufzählung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnAufzählung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAufzählung.Image = CType(resources.GetObject("btnAufzählung.Image"), System.Drawing.Image)
		Me.btnAufzählung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnAufzählung.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnAufzählung.Name = "btnAufzählung"
		Me.btnAufzählung.Size = New System.Drawing.Size(20, 20)
		Me.btnAufzählung.Text = "Aufzählung"
		Me.btnAufzählung.ToolTipText = "Aufzählung"
		'
		'btnNumerierung
		'
		Me.btnNumerierung.AutoSize = False
		Me.btnNumerierung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.btnNumerierung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnNumerierung.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnNumerierung.Image = CType(resources.GetObject("btnNumerierung.Image"), System.Drawing.Image)
		Me.btnNumerierung.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnNumerierung.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnNumerierung.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
		Me.btnNumerierung.Name = "btnNumerierung"
		Me.btnNumerierung.Size = New System.Drawing.Size(20, 20)
		Me.btnNumerierung.Text = "Numerierung"
		Me.btnNumerierung.ToolTipText = "Aufzählung"
		'
		'DBRichTextboxMitFormatButtons
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.BackColor = System.Drawing.Color.Gainsboro
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.RichTextBox)
		Me.Controls.Add(Me.ToolStrip2)
		Me.Name = "DBRichTextboxMitFormatButtons"
		Me.Size = New System.Drawing.Size(589, 139)
		Me.CutCopynPaste.ResumeLayout(False)
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ToolStrip2.ResumeLayout(False)
		Me.ToolStrip2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents RichTextBox As System.Windows.Forms.RichTextBox
	Friend WithEvents CutCopynPaste As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Ausschneiden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Kopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Einfügen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnUnterstrichen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnZeichen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFett As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnKursiv As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNumerierung As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnAufzählung As System.Windows.Forms.ToolStripButton
End Class
