<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBRichTextbox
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBRichTextbox))
		Me.RichTextBox = New System.Windows.Forms.RichTextBox
		Me.KontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.Ausschneiden = New System.Windows.Forms.ToolStripMenuItem
		Me.Kopieren = New System.Windows.Forms.ToolStripMenuItem
		Me.Einfügen = New System.Windows.Forms.ToolStripMenuItem
		Me.KontextMenü.SuspendLayout()
		Me.SuspendLayout()
		'
		'RichTextBox
		'
		Me.RichTextBox.AcceptsTab = True
		Me.RichTextBox.ContextMenuStrip = Me.KontextMenü
		Me.RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
		Me.RichTextBox.Location = New System.Drawing.Point(0, 0)
		Me.RichTextBox.Name = "RichTextBox"
		Me.RichTextBox.Size = New System.Drawing.Size(471, 139)
		Me.RichTextBox.TabIndex = 0
		Me.RichTextBox.Text = ""
		'
		'KontextMenü
		'
		Me.KontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Ausschneiden, Me.Kopieren, Me.Einfügen})
		Me.KontextMenü.Name = "KontextMenü"
		Me.KontextMenü.Size = New System.Drawing.Size(152, 70)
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
		'DBRichTextbox
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.Controls.Add(Me.RichTextBox)
		Me.Name = "DBRichTextbox"
		Me.Size = New System.Drawing.Size(471, 139)
		Me.KontextMenü.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents RichTextBox As System.Windows.Forms.RichTextBox
	Friend WithEvents KontextMenü As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents Ausschneiden As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Kopieren As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Einfügen As System.Windows.Forms.ToolStripMenuItem

End Class
