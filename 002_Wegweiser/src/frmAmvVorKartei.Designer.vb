<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAmvVorKartei
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.TitleLabel = New TitleLabelControl()
        Me.EntryGrid = New System.Windows.Forms.DataGridView()
        Me.ButtonPanel = New jvZweiButtons()
        CType(Me.EntryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.JvCboNavII1.Location = New System.Drawing.Point(12, 12)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 44)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(520, 26)
        Me.EntryGrid.AllowUserToAddRows = False
        Me.EntryGrid.AllowUserToDeleteRows = False
        Me.EntryGrid.BackgroundColor = System.Drawing.Color.White
        Me.EntryGrid.Location = New System.Drawing.Point(12, 76)
        Me.EntryGrid.Name = "EntryGrid"
        Me.EntryGrid.ReadOnly = True
        Me.EntryGrid.RowHeadersVisible = False
        Me.EntryGrid.Size = New System.Drawing.Size(520, 220)
        Me.ButtonPanel.Location = New System.Drawing.Point(179, 304)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 34)
        Me.ClientSize = New System.Drawing.Size(544, 350)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.EntryGrid)
        Me.Controls.Add(Me.ButtonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAmvVorKartei"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.EntryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents EntryGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonPanel As jvZweiButtons

End Class
