<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSQLLogin
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblStatus As Label
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblPasswort As Label
    Friend WithEvents txtPasswort As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblStatus = New Label With {.Location = New Point(12, 9), .Size = New Size(330, 30), .Name = "lblStatus"}
        Me.lblName = New Label With {.Location = New Point(12, 48), .Size = New Size(100, 18), .Text = "Benutzer", .Name = "lblName"}
        Me.txtName = New TextBox With {.Location = New Point(120, 45), .Size = New Size(222, 20), .Name = "txtName"}
        Me.lblPasswort = New Label With {.Location = New Point(12, 76), .Size = New Size(100, 18), .Text = "Passwort", .Name = "lblPasswort"}
        Me.txtPasswort = New TextBox With {.Location = New Point(120, 73), .Size = New Size(222, 20), .UseSystemPasswordChar = True, .Name = "txtPasswort"}
        Me.btnOK = New Button With {.Location = New Point(186, 108), .Size = New Size(75, 25), .Text = "Anmelden", .Name = "btnOK"}
        Me.btnCancel = New Button With {.Location = New Point(267, 108), .Size = New Size(75, 25), .Text = "Abbrechen", .Name = "btnCancel"}
        Me.SuspendLayout()
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(354, 145)
        Me.Controls.AddRange(New Control() {lblStatus, lblName, txtName, lblPasswort, txtPasswort, btnOK, btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLLogin"
        Me.Text = "Anmeldung"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
