<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeAltVerknuepfung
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
        Me.QuestionLabel = New System.Windows.Forms.Label()
        Me.RememberCheckBox = New System.Windows.Forms.CheckBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.TakeOverButton = New System.Windows.Forms.Button()
        Me.AdaptButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'QuestionLabel
        '
        Me.QuestionLabel.Location = New System.Drawing.Point(20, 40)
        Me.QuestionLabel.Name = "QuestionLabel"
        Me.QuestionLabel.Size = New System.Drawing.Size(420, 40)
        Me.QuestionLabel.Text = "Soll diese Verknüpfung nur angepasst oder übernommen werden?"
        '
        'RememberCheckBox
        '
        Me.RememberCheckBox.Location = New System.Drawing.Point(20, 92)
        Me.RememberCheckBox.Name = "RememberCheckBox"
        Me.RememberCheckBox.Size = New System.Drawing.Size(20, 20)
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(44, 94)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Size = New System.Drawing.Size(396, 34)
        Me.HintLabel.Text = "Weitere Verknüpfungen nicht abfragen (bis Programmende)"
        '
        'TakeOverButton
        '
        Me.TakeOverButton.Location = New System.Drawing.Point(120, 140)
        Me.TakeOverButton.Name = "TakeOverButton"
        Me.TakeOverButton.Size = New System.Drawing.Size(100, 26)
        Me.TakeOverButton.Text = "Übernehmen"
        '
        'AdaptButton
        '
        Me.AdaptButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AdaptButton.Location = New System.Drawing.Point(240, 140)
        Me.AdaptButton.Name = "AdaptButton"
        Me.AdaptButton.Size = New System.Drawing.Size(100, 26)
        Me.AdaptButton.Text = "Nur anpassen"
        '
        'frmSigeAltVerknuepfung
        '
        Me.AcceptButton = Me.TakeOverButton
        Me.ClientSize = New System.Drawing.Size(460, 184)
        Me.Controls.Add(Me.QuestionLabel)
        Me.Controls.Add(Me.RememberCheckBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.TakeOverButton)
        Me.Controls.Add(Me.AdaptButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeAltVerknuepfung"
        Me.ShowInTaskbar = False
        Me.Text = "Verknüpfung"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents QuestionLabel As System.Windows.Forms.Label
    Friend WithEvents RememberCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents TakeOverButton As System.Windows.Forms.Button
    Friend WithEvents AdaptButton As System.Windows.Forms.Button
End Class
