<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBCheckbox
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
    Me.CheckBox = New System.Windows.Forms.CheckBox
    Me.txtCheckboxWert = New System.Windows.Forms.TextBox
    Me.SuspendLayout()
    '
    'CheckBox
    '
    Me.CheckBox.AutoSize = True
    Me.CheckBox.Dock = System.Windows.Forms.DockStyle.Fill
    Me.CheckBox.Location = New System.Drawing.Point(0, 0)
    Me.CheckBox.Name = "CheckBox"
    Me.CheckBox.Size = New System.Drawing.Size(127, 22)
    Me.CheckBox.TabIndex = 0
    Me.CheckBox.UseVisualStyleBackColor = True
    '
    'txtCheckboxWert
    '
    Me.txtCheckboxWert.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtCheckboxWert.Location = New System.Drawing.Point(21, 3)
    Me.txtCheckboxWert.Name = "txtCheckboxWert"
    Me.txtCheckboxWert.Size = New System.Drawing.Size(32, 21)
    Me.txtCheckboxWert.TabIndex = 1
    Me.txtCheckboxWert.Visible = False
    '
    'DBCheckbox
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.Controls.Add(Me.txtCheckboxWert)
    Me.Controls.Add(Me.CheckBox)
    Me.Name = "DBCheckbox"
    Me.Size = New System.Drawing.Size(127, 22)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Public WithEvents CheckBox As System.Windows.Forms.CheckBox
  Friend WithEvents txtCheckboxWert As System.Windows.Forms.TextBox

End Class
