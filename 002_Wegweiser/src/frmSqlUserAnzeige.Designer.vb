<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSqlUserAnzeige
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents dgvUser As DataGridView
    Friend WithEvents lblStatus As Label
    Friend WithEvents btnClose As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvUser = New DataGridView With {.Location = New Point(12, 12), .Size = New Size(560, 300), .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, .Name = "dgvUser"}
        Me.lblStatus = New Label With {.Location = New Point(12, 324), .Size = New Size(400, 20), .Anchor = AnchorStyles.Left Or AnchorStyles.Bottom, .Name = "lblStatus"}
        Me.btnClose = New Button With {.Location = New Point(497, 320), .Size = New Size(75, 25), .Text = "Schließen", .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom, .Name = "btnClose"}
        Me.SuspendLayout()
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New Size(584, 357)
        Me.Controls.AddRange(New Control() {dgvUser, lblStatus, btnClose})
        Me.Name = "frmSqlUserAnzeige"
        Me.Text = "Benutzer"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
