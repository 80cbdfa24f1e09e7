<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class jvDatum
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
        Me.components = New System.ComponentModel.Container()
        Me.Datum = New System.Windows.Forms.DateTimePicker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Datum
        '
        Me.Datum.CalendarFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Datum.CustomFormat = "  .  .    "
        Me.Datum.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Datum.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Datum.Location = New System.Drawing.Point(0, 0)
        Me.Datum.Margin = New System.Windows.Forms.Padding(0)
        Me.Datum.MinDate = New Date(1891, 6, 1, 0, 0, 0, 0)
        Me.Datum.Name = "Datum"
        Me.Datum.Size = New System.Drawing.Size(110, 21)
        Me.Datum.TabIndex = 0
        Me.Datum.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Datum, "Datums Auswahl und Eingabe")
        Me.Datum.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'jvDatum
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Datum)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "jvDatum"
        Me.Size = New System.Drawing.Size(120, 21)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As ToolTip
    Public WithEvents Datum As DateTimePicker
End Class
