<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBColor
  Inherits DBTextbox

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBColor))
    Me.btnColorDialog = New System.Windows.Forms.Button
    Me.ColorEingabe = New System.Windows.Forms.ColorDialog
    Me.lblFarbAnzeige = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'TextBox
    '
    Me.TextBox.Size = New System.Drawing.Size(165, 20)
    '
    'btnColorDialog
    '
    Me.btnColorDialog.Dock = System.Windows.Forms.DockStyle.Right
    Me.btnColorDialog.Image = CType(resources.GetObject("btnColorDialog.Image"), System.Drawing.Image)
    Me.btnColorDialog.Location = New System.Drawing.Point(137, 0)
    Me.btnColorDialog.Name = "btnColorDialog"
    Me.btnColorDialog.Size = New System.Drawing.Size(28, 23)
    Me.btnColorDialog.TabIndex = 1
    Me.btnColorDialog.UseVisualStyleBackColor = True
    '
    'ColorEingabe
    '
    Me.ColorEingabe.SolidColorOnly = True
    '
    'lblFarbAnzeige
    '
    Me.lblFarbAnzeige.BackColor = System.Drawing.Color.White
    Me.lblFarbAnzeige.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblFarbAnzeige.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblFarbAnzeige.Location = New System.Drawing.Point(0, 0)
    Me.lblFarbAnzeige.Name = "lblFarbAnzeige"
    Me.lblFarbAnzeige.Size = New System.Drawing.Size(137, 23)
    Me.lblFarbAnzeige.TabIndex = 2
    '
    'DBColor
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.Controls.Add(Me.lblFarbAnzeige)
    Me.Controls.Add(Me.btnColorDialog)
    Me.Name = "DBColor"
    Me.Size = New System.Drawing.Size(165, 23)
    Me.Controls.SetChildIndex(Me.TextBox, 0)
    Me.Controls.SetChildIndex(Me.btnColorDialog, 0)
    Me.Controls.SetChildIndex(Me.lblFarbAnzeige, 0)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnColorDialog As System.Windows.Forms.Button
  Friend WithEvents ColorEingabe As System.Windows.Forms.ColorDialog
  Friend WithEvents lblFarbAnzeige As System.Windows.Forms.Label

End Class
