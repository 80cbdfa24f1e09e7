<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWwEinstellungen
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainTabs As TabControl
    Friend WithEvents GeneralTab As TabPage
    Friend WithEvents ReportTab As TabPage
    Friend WithEvents chkSqlStart As CheckBox
    Friend WithEvents lblAmsNr As Label
    Friend WithEvents AmsPart1TextBox As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MainTabs = New TabControl With {.Location = New Point(12, 12), .Size = New Size(420, 160), .Name = "MainTabs"}
        Me.GeneralTab = New TabPage With {.Text = "Allgemein", .Name = "GeneralTab"}
        Me.ReportTab = New TabPage With {.Text = "Berichte", .Name = "ReportTab"}
        Me.chkSqlStart = New CheckBox With {.Location = New Point(12, 16), .Size = New Size(380, 20), .Text = "Mit dem SQL-Server starten", .Name = "chkSqlStart"}
        Me.lblAmsNr = New Label With {.Location = New Point(12, 19), .Size = New Size(100, 18), .Text = "AMS-Nummer", .Name = "lblAmsNr"}
        Me.AmsPart1TextBox = New TextBox With {.Location = New Point(120, 16), .Size = New Size(200, 20), .Name = "AmsPart1TextBox"}
        Me.btnOK = New Button With {.Location = New Point(276, 182), .Size = New Size(75, 25), .Text = "OK", .Name = "btnOK"}
        Me.btnCancel = New Button With {.Location = New Point(357, 182), .Size = New Size(75, 25), .Text = "Abbrechen", .Name = "btnCancel"}
        Me.SuspendLayout()
        Me.GeneralTab.Controls.Add(Me.chkSqlStart)
        Me.ReportTab.Controls.Add(Me.lblAmsNr)
        Me.ReportTab.Controls.Add(Me.AmsPart1TextBox)
        Me.MainTabs.TabPages.Add(Me.GeneralTab)
        Me.MainTabs.TabPages.Add(Me.ReportTab)
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(444, 219)
        Me.Controls.AddRange(New Control() {MainTabs, btnOK, btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWwEinstellungen"
        Me.Text = "Einstellungen"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
