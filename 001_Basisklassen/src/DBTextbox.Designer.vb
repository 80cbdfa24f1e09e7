<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBTextbox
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBTextbox))
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.KontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.Einfügen = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rückgängig = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.KontextMenü.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.ContextMenuStrip = Me.KontextMenü
        Me.TextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox.Location = New System.Drawing.Point(0, 0)
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(286, 21)
        Me.TextBox.TabIndex = 0
        '
        'KontextMenü
        '
        Me.KontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rückgängig, Me.ToolStripSeparator1, Me.Ausschneiden, Me.Kopieren, Me.Einfügen})
        Me.KontextMenü.Name = "KontextMenü"
        Me.KontextMenü.Size = New System.Drawing.Size(152, 98)
        '
        'Ausschneiden
        '
        Me.Ausschneiden.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
        Me.Ausschneiden.Name = "Ausschneiden"
        Me.Ausschneiden.Size = New System.Drawing.Size(152, 22)
        Me.Ausschneiden.Text = "Ausschneiden"
        '
        'Kopieren
        '
        Me.Kopieren.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
        Me.Kopieren.Name = "Kopieren"
        Me.Kopieren.Size = New System.Drawing.Size(152, 22)
        Me.Kopieren.Text = "Kopieren"
        '
        'Einfügen
        '
        Me.Einfügen.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
        Me.Einfügen.Name = "Einfügen"
        Me.Einfügen.Size = New System.Drawing.Size(152, 22)
        Me.Einfügen.Text = "Einfügen"
        '
        'Rückgängig
        '
        Me.Rückgängig.Image = CType(resources.GetObject("Rückgängig.Image"), System.Drawing.Image)
        Me.Rückgängig.Name = "Rückgängig"
        Me.Rückgängig.Size = New System.Drawing.Size(151, 22)
        Me.Rückgängig.Text = "Rückgängig"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'DBTextbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TextBox)
        Me.Name = "DBTextbox"
        Me.Size = New System.Drawing.Size(286, 21)
        Me.KontextMenü.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents KontextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Ausschneiden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Kopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Einfügen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rückgängig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
