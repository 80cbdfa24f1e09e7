<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public MustInherit Class DBSymbol
    Inherits Basisklassen.DBTextbox

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents pbSymbol As System.Windows.Forms.PictureBox

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pbSymbol = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pbSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox.Location = New System.Drawing.Point(0, 149)
        Me.TextBox.ReadOnly = True
        Me.TextBox.Size = New System.Drawing.Size(150, 20)
        '
        'pbSymbol
        '
        Me.pbSymbol.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbSymbol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbSymbol.Location = New System.Drawing.Point(0, 0)
        Me.pbSymbol.Name = "pbSymbol"
        Me.pbSymbol.Size = New System.Drawing.Size(150, 150)
        Me.pbSymbol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbSymbol.TabIndex = 1
        Me.pbSymbol.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'DBSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.pbSymbol)
        Me.Name = "DBSymbol"
        Me.Size = New System.Drawing.Size(150, 169)
        Me.Controls.SetChildIndex(Me.pbSymbol, 0)
        Me.Controls.SetChildIndex(Me.TextBox, 0)
        CType(Me.pbSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
