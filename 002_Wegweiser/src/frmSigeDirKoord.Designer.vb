<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeDirKoord
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KoordinatorLabel = New System.Windows.Forms.Label()
        Me.KoordinatorList = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'KoordinatorLabel
        '
        Me.KoordinatorLabel.AutoSize = True
        Me.KoordinatorLabel.Location = New System.Drawing.Point(20, 20)
        Me.KoordinatorLabel.Name = "KoordinatorLabel"
        Me.KoordinatorLabel.Size = New System.Drawing.Size(120, 13)
        Me.KoordinatorLabel.Text = "SiGe-Koordinator:"
        '
        'KoordinatorList
        '
        Me.KoordinatorList.Location = New System.Drawing.Point(20, 45)
        Me.KoordinatorList.Name = "KoordinatorList"
        Me.KoordinatorList.Size = New System.Drawing.Size(420, 300)
        '
        'frmSigeDirKoord
        '
        Me.ClientSize = New System.Drawing.Size(1132, 654)
        Me.Controls.Add(Me.KoordinatorList)
        Me.Controls.Add(Me.KoordinatorLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmSigeDirKoord"
        ' frmSigeDirektstart picks the view by the active child's TabIndex: 1 is coordination.
        Me.TabIndex = 1
        Me.Text = "Koordination"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents KoordinatorLabel As System.Windows.Forms.Label
    Friend WithEvents KoordinatorList As System.Windows.Forms.ListBox
End Class
