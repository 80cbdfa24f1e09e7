<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbHinweis As Label
    Friend WithEvents lblDBName As Label
    Friend WithEvents lblxMandant As Label
    Friend WithEvents ComboMandant As ComboBox
    Friend WithEvents teUserName As TextBox
    Friend WithEvents teUserID As TextBox
    Friend WithEvents lblDBuserinitial As Label
    Friend WithEvents teDBuserinitial As TextBox
    Friend WithEvents teDBusername As TextBox
    Friend WithEvents lblPasswort As Label
    Friend WithEvents tePasswort As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents pbzMulticode As ToolTip

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lbHinweis = New Label With {.Location = New Point(12, 9), .Size = New Size(360, 40), .Name = "lbHinweis"}
        Me.lblDBName = New Label With {.Location = New Point(12, 52), .Size = New Size(360, 18), .Name = "lblDBName"}
        Me.lblxMandant = New Label With {.Location = New Point(12, 78), .Size = New Size(110, 18), .Text = "Mandant", .Name = "lblxMandant"}
        Me.ComboMandant = New ComboBox With {.Location = New Point(130, 75), .Size = New Size(242, 21), .DropDownStyle = ComboBoxStyle.DropDownList, .Name = "ComboMandant"}
        Me.teUserName = New TextBox With {.Location = New Point(130, 102), .Size = New Size(160, 20), .Name = "teUserName"}
        Me.teUserID = New TextBox With {.Location = New Point(296, 102), .Size = New Size(76, 20), .Name = "teUserID"}
        Me.lblDBuserinitial = New Label With {.Location = New Point(12, 131), .Size = New Size(110, 18), .Text = "Kürzel", .Name = "lblDBuserinitial"}
        Me.teDBuserinitial = New TextBox With {.Location = New Point(130, 128), .Size = New Size(76, 20), .Visible = False, .Name = "teDBuserinitial"}
        Me.teDBusername = New TextBox With {.Location = New Point(212, 128), .Size = New Size(160, 20), .UseSystemPasswordChar = True, .ReadOnly = True, .Name = "teDBusername"}
        Me.lblPasswort = New Label With {.Location = New Point(12, 157), .Size = New Size(110, 18), .Text = "Passwort", .Name = "lblPasswort"}
        Me.tePasswort = New TextBox With {.Location = New Point(130, 154), .Size = New Size(242, 20), .UseSystemPasswordChar = True, .Name = "tePasswort"}
        Me.btnOK = New Button With {.Location = New Point(216, 188), .Size = New Size(75, 25), .Text = "OK", .Name = "btnOK"}
        Me.btnCancel = New Button With {.Location = New Point(297, 188), .Size = New Size(75, 25), .Text = "Abbrechen", .Name = "btnCancel"}
        Me.pbzMulticode = New ToolTip(Me.components)
        Me.SuspendLayout()
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(384, 225)
        Me.Controls.AddRange(New Control() {lbHinweis, lblDBName, lblxMandant, ComboMandant, teUserName, teUserID, lblDBuserinitial, teDBuserinitial, teDBusername, lblPasswort, tePasswort, btnOK, btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.Text = "Passwort"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
