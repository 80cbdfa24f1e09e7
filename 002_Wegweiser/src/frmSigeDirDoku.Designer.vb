<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeDirDoku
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
        Me.AnzahlLabel = New System.Windows.Forms.Label()
        Me.DokuGrid = New System.Windows.Forms.DataGridView()
        CType(Me.DokuGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AnzahlLabel
        '
        Me.AnzahlLabel.AutoSize = True
        Me.AnzahlLabel.Location = New System.Drawing.Point(20, 20)
        Me.AnzahlLabel.Name = "AnzahlLabel"
        Me.AnzahlLabel.Size = New System.Drawing.Size(120, 13)
        Me.AnzahlLabel.Text = "Dokumentation:"
        '
        'DokuGrid
        '
        Me.DokuGrid.AllowUserToAddRows = False
        Me.DokuGrid.AllowUserToDeleteRows = False
        Me.DokuGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DokuGrid.Location = New System.Drawing.Point(20, 45)
        Me.DokuGrid.Name = "DokuGrid"
        Me.DokuGrid.ReadOnly = True
        Me.DokuGrid.Size = New System.Drawing.Size(1090, 590)
        '
        'frmSigeDirDoku
        '
        Me.ClientSize = New System.Drawing.Size(1132, 654)
        Me.Controls.Add(Me.DokuGrid)
        Me.Controls.Add(Me.AnzahlLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "frmSigeDirDoku"
        ' frmSigeDirektstart picks the view by the active child's TabIndex: 2 is documentation.
        Me.TabIndex = 2
        Me.Text = "Dokumentation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DokuGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents AnzahlLabel As System.Windows.Forms.Label
    Friend WithEvents DokuGrid As System.Windows.Forms.DataGridView
End Class
