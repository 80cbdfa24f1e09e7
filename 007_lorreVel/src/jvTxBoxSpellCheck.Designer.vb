<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class jvTxBoxSpellCheck
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(jvTxBoxSpellCheck))
        Me.TxtSpell = New System.Windows.Forms.TextBox()
        Me.SpellKontextMenü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Rückgängig = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.Kopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.Einfügen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Spellcheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        Me.SpellKontextMenü.SuspendLayout()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtSpell
        '
        Me.TxtSpell.ContextMenuStrip = Me.SpellKontextMenü
        Me.TxtSpell.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtSpell.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSpell.HideSelection = False
        Me.TxtSpell.Location = New System.Drawing.Point(0, 0)
        Me.TxtSpell.Margin = New System.Windows.Forms.Padding(0)
        Me.TxtSpell.Name = "TxtSpell"
        Me.TxtSpell.Size = New System.Drawing.Size(130, 20)
        Me.Spellcheck.SetSpellChecking(Me.TxtSpell, True)
        Me.TxtSpell.TabIndex = 0
        '
        'SpellKontextMenü
        '
        Me.SpellKontextMenü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rückgängig, Me.ToolStripSeparator1, Me.Ausschneiden, Me.Kopieren, Me.Einfügen, Me.ToolStripSeparator2})
        Me.SpellKontextMenü.Name = "SpellKontextMenü"
        Me.SpellKontextMenü.Size = New System.Drawing.Size(149, 104)
        '
        'Rückgängig
        '
        Me.Rückgängig.Image = CType(resources.GetObject("Rückgängig.Image"), System.Drawing.Image)
        Me.Rückgängig.Name = "Rückgängig"
        Me.Rückgängig.Size = New System.Drawing.Size(148, 22)
        Me.Rückgängig.Text = "Rückgängig"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'Ausschneiden
        '
        Me.Ausschneiden.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
        Me.Ausschneiden.Name = "Ausschneiden"
        Me.Ausschneiden.Size = New System.Drawing.Size(148, 22)
        Me.Ausschneiden.Text = "Ausschneiden"
        '
        'Kopieren
        '
        Me.Kopieren.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
        Me.Kopieren.Name = "Kopieren"
        Me.Kopieren.Size = New System.Drawing.Size(148, 22)
        Me.Kopieren.Text = "Kopieren"
        '
        'Einfügen
        '
        Me.Einfügen.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
        Me.Einfügen.Name = "Einfügen"
        Me.Einfügen.Size = New System.Drawing.Size(148, 22)
        Me.Einfügen.Text = "Einfügen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(145, 6)
        '
        'Spellcheck
        '
        Me.Spellcheck.MainDictionary.FileName = ""
        Me.Spellcheck.UserDictionary.FileName = ""
        '
        'jvTxBoxSpellCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TxtSpell)
        Me.Name = "jvTxBoxSpellCheck"
        Me.Size = New System.Drawing.Size(130, 18)
        Me.SpellKontextMenü.ResumeLayout(False)
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SpellKontextMenü As ContextMenuStrip
    Friend WithEvents Rückgängig As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Ausschneiden As ToolStripMenuItem
    Friend WithEvents Kopieren As ToolStripMenuItem
    Friend WithEvents Einfügen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Public WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
    Public WithEvents TxtSpell As TextBox
End Class
