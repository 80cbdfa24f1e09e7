<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowNews
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents rtbNews As RichTextBox
    Friend WithEvents chkNichtMehr As CheckBox
    Friend WithEvents btn1 As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.rtbNews = New RichTextBox With {.Location = New Point(12, 12), .Size = New Size(560, 320), .ReadOnly = True, .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom, .Name = "rtbNews"}
        Me.chkNichtMehr = New CheckBox With {.Location = New Point(12, 344), .Size = New Size(400, 20), .Text = "Beim nächsten Start nicht mehr anzeigen", .Anchor = AnchorStyles.Left Or AnchorStyles.Bottom, .Name = "chkNichtMehr"}
        Me.btn1 = New Button With {.Location = New Point(497, 340), .Size = New Size(75, 25), .Text = "Schließen", .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom, .Name = "btn1"}
        Me.SuspendLayout()
        Me.AcceptButton = Me.btn1
        Me.CancelButton = Me.btn1
        Me.ClientSize = New Size(584, 377)
        Me.Controls.AddRange(New Control() {rtbNews, chkNichtMehr, btn1})
        Me.Name = "frmShowNews"
        Me.Text = "Neuigkeiten"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
