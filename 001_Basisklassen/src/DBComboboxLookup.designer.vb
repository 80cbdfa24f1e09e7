<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBComboboxLookup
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
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(DBComboboxLookup))
        Me.btnLookup = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ComboBox
        '
        Me.ComboBox.Margin = New System.Windows.Forms.Padding(0)
        Me.ComboBox.Size = New System.Drawing.Size(190, 21)
        '
        'btnLookup
        '
        Me.btnLookup.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnLookup.Image = CType(resources.GetObject("btnLookup.Image"), System.Drawing.Image)
        Me.btnLookup.Location = New System.Drawing.Point(190, 0)
        Me.btnLookup.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(25, 22)
        Me.btnLookup.TabIndex = 1
        Me.btnLookup.UseVisualStyleBackColor = True
        '
        'DBComboboxLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnLookup)
        Me.Name = "DBComboboxLookup"
        Me.Size = New System.Drawing.Size(215, 22)
        Me.Controls.SetChildIndex(Me.btnLookup, 0)
        Me.Controls.SetChildIndex(Me.ComboBox, 0)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnLookup As System.Windows.Forms.Button
End Class
