<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDruckbaum
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DocTree = New System.Windows.Forms.TreeView()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'DocTree
        '
        Me.DocTree.CheckBoxes = True
        Me.DocTree.Location = New System.Drawing.Point(12, 12)
        Me.DocTree.Size = New System.Drawing.Size(400, 300)
        Me.DocTree.Name = "DocTree"
        Me.DocTree.TabIndex = 0
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(186, 322)
        Me.PrintButton.Size = New System.Drawing.Size(110, 26)
        Me.PrintButton.Text = "&Drucken"
        Me.PrintButton.UseVisualStyleBackColor = True
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(302, 322)
        Me.CloseButton.Size = New System.Drawing.Size(110, 26)
        Me.CloseButton.Text = "&Schließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 2
        '
        'frmDruckbaum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 360)
        Me.Controls.Add(Me.DocTree)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CancelButton = Me.CloseButton
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmDruckbaum"
        Me.Text = "Dokumente drucken"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DocTree As System.Windows.Forms.TreeView
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button

End Class
