<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBComboBoxMailAn
    Inherits Basisklassen.DBCombobox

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
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(DBComboBoxMailAn))
        Me.btnMailAn = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ComboBox
        '
        Me.ComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox.Dock = System.Windows.Forms.DockStyle.None
        Me.ComboBox.Size = New System.Drawing.Size(241, 21)
        '
        'btnMailAn
        '
        Me.btnMailAn.BackColor = System.Drawing.Color.Transparent
        Me.btnMailAn.BackgroundImage = CType(resources.GetObject("btnMailAn.BackgroundImage"), System.Drawing.Image)
        Me.btnMailAn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnMailAn.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMailAn.Location = New System.Drawing.Point(241, 0)
        Me.btnMailAn.Name = "btnMailAn"
        Me.btnMailAn.Size = New System.Drawing.Size(25, 23)
        Me.btnMailAn.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnMailAn, "E-Mail schreiben")
        Me.btnMailAn.UseVisualStyleBackColor = False
        '
        'DBComboBoxMailAn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnMailAn)
        Me.Name = "DbComboBoxMailAn"
        Me.Size = New System.Drawing.Size(266, 23)
        Me.Controls.SetChildIndex(Me.btnMailAn, 0)
        Me.Controls.SetChildIndex(Me.ComboBox, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents btnMailAn As System.Windows.Forms.Button

End Class
