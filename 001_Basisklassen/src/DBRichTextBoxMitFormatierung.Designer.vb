<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBRichTextboxMitFormatierung
    Inherits Basisklassen.DBSteuerelement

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBRichTextboxMitFormatierung))
        Me.RichTextBox = New System.Windows.Forms.RichTextBox
        Me.CutCopynPaste = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Ausschneiden = New System.Windows.Forms.ToolStripMenuItem
        Me.Kopieren = New System.Windows.Forms.ToolStripMenuItem
        Me.Einfügen = New System.Windows.Forms.ToolStripMenuItem
        Me.Formatierung = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeichenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FettToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KursivToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnterstrichenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AufzählungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnFormat = New System.Windows.Forms.ToolStripButton
        Me.CutCopynPaste.SuspendLayout()
        Me.Formatierung.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RichTextBox
        '
        Me.RichTextBox.AcceptsTab = True
        Me.RichTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.RichTextBox.ContextMenuStrip = Me.CutCopynPaste
        Me.RichTextBox.Location = New System.Drawing.Point(3, 0)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(493, 139)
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
        'Formatierung
        '
        Me.Formatierung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeichenToolStripMenuItem, Me.FettToolStripMenuItem, Me.KursivToolStripMenuItem, Me.UnterstrichenToolStripMenuItem, Me.AufzählungToolStripMenuItem})
        Me.Formatierung.Name = "KontextMenü"
        Me.Formatierung.Size = New System.Drawing.Size(151, 114)
        '
        'ZeichenToolStripMenuItem
        '
        Me.ZeichenToolStripMenuItem.Image = CType(resources.GetObject("ZeichenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ZeichenToolStripMenuItem.Name = "ZeichenToolStripMenuItem"
        Me.ZeichenToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.ZeichenToolStripMenuItem.Text = "Zeichen ..."
        '
        'FettToolStripMenuItem
        '
        Me.FettToolStripMenuItem.Image = CType(resources.GetObject("FettToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FettToolStripMenuItem.Name = "FettToolStripMenuItem"
        Me.FettToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FettToolStripMenuItem.Text = "Fett"
        '
        'KursivToolStripMenuItem
        '
        Me.KursivToolStripMenuItem.Image = CType(resources.GetObject("KursivToolStripMenuItem.Image"), System.Drawing.Image)
        Me.KursivToolStripMenuItem.Name = "KursivToolStripMenuItem"
        Me.KursivToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.KursivToolStripMenuItem.Text = "Kursiv"
        '
        'UnterstrichenToolStripMenuItem
        '
        Me.UnterstrichenToolStripMenuItem.Image = CType(resources.GetObject("UnterstrichenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UnterstrichenToolStripMenuItem.Name = "UnterstrichenToolStripMenuItem"
        Me.UnterstrichenToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.UnterstrichenToolStripMenuItem.Text = "Unterstrichen"
        '
        'AufzählungToolStripMenuItem
        '
        Me.AufzählungToolStripMenuItem.Image = CType(resources.GetObject("AufzählungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AufzählungToolStripMenuItem.Name = "AufzählungToolStripMenuItem"
        Me.AufzählungToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.AufzählungToolStripMenuItem.Text = "Aufzählung"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnFormat})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ToolStrip1.Location = New System.Drawing.Point(502, 8)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(80, 24)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnFormat
        '
        Me.btnFormat.AutoSize = False
        Me.btnFormat.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnFormat.Image = CType(resources.GetObject("btnFormat.Image"), System.Drawing.Image)
        Me.btnFormat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFormat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFormat.Name = "btnFormat"
        Me.btnFormat.Size = New System.Drawing.Size(75, 20)
        Me.btnFormat.Text = "Format..."
        Me.btnFormat.ToolTipText = "Markierten Text Formatieren (Größe, Fett, Kursiv ...)"
        '
        'DBRichTextboxMitFormatierung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.RichTextBox)
        Me.Name = "DBRichTextboxMitFormatierung"
        Me.Size = New System.Drawing.Size(589, 139)
        Me.CutCopynPaste.ResumeLayout(False)
        Me.Formatierung.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents RichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents CutCopynPaste As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Ausschneiden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Kopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Einfügen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Formatierung As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZeichenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FettToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KursivToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnterstrichenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufzählungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnFormat As System.Windows.Forms.ToolStripButton

End Class
