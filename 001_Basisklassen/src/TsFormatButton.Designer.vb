Partial Class TsFormatButton
    Inherits Basisklassen.TsButton

    'Wird von der Komponenten-Designer-Klasse benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Mit dem Komponenten-Designer kann sie verändert werden.
    'Verwenden Sie nicht den Code-Editor zur Bearbeitung.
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

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TsFormatButton))
        Me.KontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZeichenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FettToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KursivToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnterstrichenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AufzählungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KontextMenü.SuspendLayout()
        '
        'KontextMenü
        '
        Me.KontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeichenToolStripMenuItem, Me.FettToolStripMenuItem, Me.KursivToolStripMenuItem, Me.UnterstrichenToolStripMenuItem, Me.AufzählungToolStripMenuItem})
        Me.KontextMenü.Name = "KontextMenü"
        Me.KontextMenü.Size = New System.Drawing.Size(153, 136)
        '
        'ZeichenToolStripMenuItem
        '
        Me.ZeichenToolStripMenuItem.Image = CType(resources.GetObject("ZeichenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ZeichenToolStripMenuItem.Name = "ZeichenToolStripMenuItem"
        Me.ZeichenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ZeichenToolStripMenuItem.Text = "Zeichen ..."
        '
        'FettToolStripMenuItem
        '
        Me.FettToolStripMenuItem.Image = CType(resources.GetObject("FettToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FettToolStripMenuItem.Name = "FettToolStripMenuItem"
        Me.FettToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FettToolStripMenuItem.Text = "Fett"
        '
        'KursivToolStripMenuItem
        '
        Me.KursivToolStripMenuItem.Image = CType(resources.GetObject("KursivToolStripMenuItem.Image"), System.Drawing.Image)
        Me.KursivToolStripMenuItem.Name = "KursivToolStripMenuItem"
        Me.KursivToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.KursivToolStripMenuItem.Text = "Kursiv"
        '
        'UnterstrichenToolStripMenuItem
        '
        Me.UnterstrichenToolStripMenuItem.Image = CType(resources.GetObject("UnterstrichenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UnterstrichenToolStripMenuItem.Name = "UnterstrichenToolStripMenuItem"
        Me.UnterstrichenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UnterstrichenToolStripMenuItem.Text = "Unterstrichen"
        '
        'AufzählungToolStripMenuItem
        '
        Me.AufzählungToolStripMenuItem.Image = CType(resources.GetObject("AufzählungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AufzählungToolStripMenuItem.Name = "AufzählungToolStripMenuItem"
        Me.AufzählungToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AufzählungToolStripMenuItem.Text = "Aufzählung"
        Me.KontextMenü.ResumeLayout(False)

    End Sub
    Friend WithEvents KontextMenü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZeichenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FettToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KursivToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnterstrichenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AufzählungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
