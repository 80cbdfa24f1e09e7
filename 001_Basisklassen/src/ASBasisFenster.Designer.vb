Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ASBasisFenster
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ASBasisFenster))
        Me.Fußleiste = New System.Windows.Forms.ToolStrip()
        Me.SuspendLayout()
        '
        'Fußleiste
        '
        Me.Fußleiste.AutoSize = False
        Me.Fußleiste.BackColor = System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Fußleiste.BackgroundImage = CType(resources.GetObject("Fußleiste.BackgroundImage"), System.Drawing.Image)
        Me.Fußleiste.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Fußleiste.CanOverflow = False
        Me.Fußleiste.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Fußleiste.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Fußleiste.Location = New System.Drawing.Point(0, 210)
        Me.Fußleiste.Name = "Fußleiste"
        Me.Fußleiste.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.Fußleiste.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Fußleiste.Size = New System.Drawing.Size(292, 45)
        Me.Fußleiste.Stretch = True
        Me.Fußleiste.TabIndex = 999
        Me.Fußleiste.TabStop = True
        '
        'AsBasisFenster
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(292, 255)
        Me.Controls.Add(Me.Fußleiste)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "ASBasisFenster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Fußleiste As System.Windows.Forms.ToolStrip

End Class
