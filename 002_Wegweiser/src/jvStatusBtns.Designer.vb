<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class jvStatusBtns
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.StatusGrid = New System.Windows.Forms.DataGridView()
        CType(Me.StatusGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusGrid
        '
        Me.StatusGrid.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.StatusGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StatusGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.StatusGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.StatusGrid.ColumnHeadersVisible = False
        Me.StatusGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusGrid.GridColor = System.Drawing.SystemColors.Control
        Me.StatusGrid.Location = New System.Drawing.Point(0, 0)
        Me.StatusGrid.Name = "dgv"
        Me.StatusGrid.RowHeadersVisible = False
        Me.StatusGrid.Size = New System.Drawing.Size(140, 25)
        Me.StatusGrid.TabIndex = 0
        '
        'jvStatusBtns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.Controls.Add(Me.StatusGrid)
        Me.MaximumSize = New System.Drawing.Size(140, 25)
        Me.MinimumSize = New System.Drawing.Size(140, 25)
        Me.Name = "jvStatusBtns"
        Me.Size = New System.Drawing.Size(140, 25)
        CType(Me.StatusGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StatusGrid As DataGridView
End Class
