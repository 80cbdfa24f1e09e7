<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatumsFenster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MonthCalendar = New System.Windows.Forms.MonthCalendar
        Me.btnLöschen = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'MonthCalendar
        '
        Me.MonthCalendar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MonthCalendar.Location = New System.Drawing.Point(27, 7)
        Me.MonthCalendar.Margin = New System.Windows.Forms.Padding(0)
        Me.MonthCalendar.MaxSelectionCount = 1
        Me.MonthCalendar.Name = "MonthCalendar"
        Me.MonthCalendar.ShowWeekNumbers = True
        Me.MonthCalendar.TabIndex = 0
        Me.MonthCalendar.TitleBackColor = System.Drawing.Color.DarkBlue
        Me.MonthCalendar.TitleForeColor = System.Drawing.Color.Yellow
        '
        'btnLöschen
        '
        Me.btnLöschen.BackColor = System.Drawing.Color.Gainsboro
        Me.btnLöschen.FlatAppearance.BorderColor = System.Drawing.Color.Blue
        Me.btnLöschen.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnLöschen.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnLöschen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLöschen.Location = New System.Drawing.Point(63, 174)
        Me.btnLöschen.Name = "btnLöschen"
        Me.btnLöschen.Size = New System.Drawing.Size(75, 23)
        Me.btnLöschen.TabIndex = 1
        Me.btnLöschen.Text = "löschen"
        Me.ToolTip1.SetToolTip(Me.btnLöschen, "Feldwert löschen")
        Me.btnLöschen.UseVisualStyleBackColor = False
        '
        'DatumsFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.ClientSize = New System.Drawing.Size(221, 205)
        Me.Controls.Add(Me.btnLöschen)
        Me.Controls.Add(Me.MonthCalendar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatumsFenster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Datum angeben"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents MonthCalendar As System.Windows.Forms.MonthCalendar
    Public WithEvents btnLöschen As System.Windows.Forms.Button
End Class
