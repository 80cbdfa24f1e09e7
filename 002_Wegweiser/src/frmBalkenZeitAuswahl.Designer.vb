<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBalkenZeitauswahl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        StartDateLabel = New System.Windows.Forms.Label()
        EndDateLabel = New System.Windows.Forms.Label()
        OkButton = New System.Windows.Forms.Button()
        CancelButton = New System.Windows.Forms.Button()
        PeriodLabel = New System.Windows.Forms.Label()
        EndDatePicker = New lorreVel.jvDatum()
        StartDatePicker = New lorreVel.jvDatum()
        SuspendLayout()
        ' 
        ' StartDateLabel
        ' 
        StartDateLabel.AutoSize = True
        StartDateLabel.BackColor = System.Drawing.Color.Transparent
        StartDateLabel.Location = New System.Drawing.Point(12, 49)
        StartDateLabel.Name = "Label2"
        StartDateLabel.Size = New System.Drawing.Size(87, 15)
        StartDateLabel.TabIndex = 3
        StartDateLabel.Text = "Anfangsdatum"
        ' 
        ' EndDateLabel
        ' 
        EndDateLabel.AutoSize = True
        EndDateLabel.BackColor = System.Drawing.Color.Transparent
        EndDateLabel.Location = New System.Drawing.Point(181, 49)
        EndDateLabel.Name = "Label3"
        EndDateLabel.Size = New System.Drawing.Size(64, 15)
        EndDateLabel.TabIndex = 4
        EndDateLabel.Text = "Enddatum"
        ' 
        ' OkButton
        ' 
        OkButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        OkButton.Location = New System.Drawing.Point(14, 100)
        OkButton.Name = "btnOk"
        OkButton.Size = New System.Drawing.Size(163, 30)
        OkButton.TabIndex = 5
        OkButton.Text = "OK"
        OkButton.UseVisualStyleBackColor = True
        ' 
        ' CancelButton
        ' 
        CancelButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        CancelButton.Location = New System.Drawing.Point(184, 100)
        CancelButton.Name = "btnAbbrechen"
        CancelButton.Size = New System.Drawing.Size(163, 30)
        CancelButton.TabIndex = 6
        CancelButton.Text = "Abbrechen"
        CancelButton.UseVisualStyleBackColor = True
        ' 
        ' PeriodLabel
        ' 
        PeriodLabel.AutoSize = True
        PeriodLabel.BackColor = System.Drawing.Color.Transparent
        PeriodLabel.Location = New System.Drawing.Point(10, 13)
        PeriodLabel.Name = "Label1"
        PeriodLabel.Size = New System.Drawing.Size(199, 15)
        PeriodLabel.TabIndex = 0
        PeriodLabel.Text = "Zeitraum für Statistikauswertung"
        ' 
        ' EndDatePicker
        ' 
        EndDatePicker.AnderesDatum = Nothing
        EndDatePicker.AutoSize = True
        EndDatePicker.BackColor = System.Drawing.Color.Transparent
        EndDatePicker.Davor = False
        EndDatePicker.Font = New System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        EndDatePicker.IstAufgeklappt = False
        EndDatePicker.jvFormat = Nothing
        EndDatePicker.Location = New System.Drawing.Point(184, 66)
        EndDatePicker.Margin = New System.Windows.Forms.Padding(0)
        EndDatePicker.Name = "jvDatEnde"
        EndDatePicker.Size = New System.Drawing.Size(112, 22)
        EndDatePicker.TabIndex = 7
        ' 
        ' StartDatePicker
        ' 
        StartDatePicker.AnderesDatum = Nothing
        StartDatePicker.AutoSize = True
        StartDatePicker.BackColor = System.Drawing.Color.Transparent
        StartDatePicker.Davor = False
        StartDatePicker.Font = New System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        StartDatePicker.IstAufgeklappt = False
        StartDatePicker.jvFormat = Nothing
        StartDatePicker.Location = New System.Drawing.Point(14, 66)
        StartDatePicker.Margin = New System.Windows.Forms.Padding(0)
        StartDatePicker.Name = "JvDatAnfang"
        StartDatePicker.Size = New System.Drawing.Size(112, 22)
        StartDatePicker.TabIndex = 8
        ' 
        ' frmBalkenZeitauswahl
        ' 
        AcceptButton = OkButton
        AutoScaleDimensions = New System.Drawing.SizeF(96F, 96F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        MyBase.CancelButton = CancelButton
        ClientSize = New System.Drawing.Size(359, 142)
        Controls.Add(StartDatePicker)
        Controls.Add(EndDatePicker)
        Controls.Add(CancelButton)
        Controls.Add(OkButton)
        Controls.Add(EndDateLabel)
        Controls.Add(StartDateLabel)
        Controls.Add(PeriodLabel)
        Font = New System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmBalkenZeitauswahl"
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Zeitraum"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents StartDateLabel As Label
    Friend WithEvents EndDateLabel As Label
    Friend WithEvents OkButton As Button
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents PeriodLabel As Label
    Friend WithEvents EndDatePicker As lorreVel.jvDatum
    Friend WithEvents StartDatePicker As lorreVel.jvDatum
End Class
