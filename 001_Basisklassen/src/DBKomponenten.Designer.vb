<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBTextboxFileName
    Inherits Basisklassen.DBTextbox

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBTextboxFileName))
        Me.btnDateiDialog = New System.Windows.Forms.Button()
        Me.btnZuordnungLöschen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Size = New System.Drawing.Size(241, 21)
        '
        'btnDateiDialog
        '
        Me.btnDateiDialog.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDateiDialog.Image = CType(resources.GetObject("btnDateiDialog.Image"), System.Drawing.Image)
        Me.btnDateiDialog.Location = New System.Drawing.Point(213, 0)
        Me.btnDateiDialog.Name = "btnDateiDialog"
        Me.btnDateiDialog.Size = New System.Drawing.Size(28, 23)
        Me.btnDateiDialog.TabIndex = 1
        Me.btnDateiDialog.UseVisualStyleBackColor = True
        '
        'btnZuordnungLöschen
        '
        Me.btnZuordnungLöschen.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnZuordnungLöschen.Image = CType(resources.GetObject("btnZuordnungLöschen.Image"), System.Drawing.Image)
        Me.btnZuordnungLöschen.Location = New System.Drawing.Point(185, 0)
        Me.btnZuordnungLöschen.Name = "btnZuordnungLöschen"
        Me.btnZuordnungLöschen.Size = New System.Drawing.Size(28, 23)
        Me.btnZuordnungLöschen.TabIndex = 234
        Me.btnZuordnungLöschen.UseVisualStyleBackColor = True
        '
        'DBTextboxFileName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnZuordnungLöschen)
        Me.Controls.Add(Me.btnDateiDialog)
        Me.Name = "DBTextboxFileName"
        Me.Size = New System.Drawing.Size(241, 23)
        Me.Controls.SetChildIndex(Me.TextBox, 0)
        Me.Controls.SetChildIndex(Me.btnDateiDialog, 0)
        Me.Controls.SetChildIndex(Me.btnZuordnungLöschen, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDateiDialog As System.Windows.Forms.Button
    Friend WithEvents btnZuordnungLöschen As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DBTextboxMailAn
    Inherits Basisklassen.DBTextbox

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

    'Der Windows Form-Designer benötigt die folgende Prozedur
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBTextboxMailAn))
        Me.btnMailAn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox
        '
        Me.TextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox.Dock = System.Windows.Forms.DockStyle.None
        Me.TextBox.Size = New System.Drawing.Size(259, 20)
        '
        'btnMailAn
        '
        Me.btnMailAn.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnMailAn.Image = CType(resources.GetObject("btnMailAn.Image"), System.Drawing.Image)
        Me.btnMailAn.Location = New System.Drawing.Point(261, 0)
        Me.btnMailAn.Name = "btnMailAn"
        Me.btnMailAn.Size = New System.Drawing.Size(25, 20)
        Me.btnMailAn.TabIndex = 1
        Me.btnMailAn.UseVisualStyleBackColor = True
        '
        'DBTextboxMailAn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnMailAn)
        Me.Name = "DBTextboxMailAn"
        Me.Size = New System.Drawing.Size(286, 20)
        Me.Controls.SetChildIndex(Me.btnMailAn, 0)
        Me.Controls.SetChildIndex(Me.TextBox, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnMailAn As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DBTextboxUhrzeit
    Inherits Basisklassen.DBTextbox

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'DBTextboxUhrzeit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "DBTextboxUhrzeit"
        Me.Size = New System.Drawing.Size(286, 18)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
