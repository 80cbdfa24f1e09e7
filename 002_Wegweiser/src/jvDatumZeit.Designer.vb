<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class jvDatumZeit
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Datum = New System.Windows.Forms.DateTimePicker()
        Me.ToolTipHelper = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Datum
        '
        Me.Datum.CalendarFont = New System.Drawing.Font("Arial", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Datum.CustomFormat = "dd.MM.yyyy"
        Me.Datum.DropDownAlign = System.Windows.Forms.LeftRightAlignment.Right
        Me.Datum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Datum.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Datum.Location = New System.Drawing.Point(0, 0)
        Me.Datum.Margin = New System.Windows.Forms.Padding(0)
        Me.Datum.Name = "Datum"
        Me.Datum.Size = New System.Drawing.Size(135, 21)
        Me.Datum.TabIndex = 0
        Me.ToolTipHelper.SetToolTip(Me.Datum, "Datum wählen")
        '
        'jvDatumZeit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Datum)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "jvDatumZeit"
        Me.Size = New System.Drawing.Size(135, 21)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Datum As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolTipHelper As System.Windows.Forms.ToolTip

End Class
