<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProgBar
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgBar))
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblStps = New System.Windows.Forms.Label()
        Me.SlashLabel = New System.Windows.Forms.Label()
        Me.lblStp = New System.Windows.Forms.Label()
        Me.lblAktion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar.Location = New System.Drawing.Point(0, 21)
        Me.ProgressBar.MarqueeAnimationSpeed = 10
        Me.ProgressBar.Maximum = 116
        Me.ProgressBar.Name = "jvProgBar"
        Me.ProgressBar.Size = New System.Drawing.Size(583, 19)
        Me.ProgressBar.Step = 1
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 0
        '
        'lblStps
        '
        Me.lblStps.AutoSize = True
        Me.lblStps.BackColor = System.Drawing.Color.Transparent
        Me.lblStps.Location = New System.Drawing.Point(544, -1)
        Me.lblStps.Name = "lblStps"
        Me.lblStps.Size = New System.Drawing.Size(14, 15)
        Me.lblStps.TabIndex = 1
        Me.lblStps.Text = "16"
        '
        'SlashLabel
        '
        Me.SlashLabel.AutoSize = True
        Me.SlashLabel.BackColor = System.Drawing.Color.Transparent
        Me.SlashLabel.Location = New System.Drawing.Point(528, -1)
        Me.SlashLabel.Name = "lblSlash"
        Me.SlashLabel.Size = New System.Drawing.Size(10, 15)
        Me.SlashLabel.TabIndex = 2
        Me.SlashLabel.Text = "/"
        '
        'lblStp
        '
        Me.lblStp.AutoSize = True
        Me.lblStp.BackColor = System.Drawing.Color.Transparent
        Me.lblStp.Location = New System.Drawing.Point(509, -1)
        Me.lblStp.Name = "lblStp"
        Me.lblStp.Size = New System.Drawing.Size(14, 15)
        Me.lblStp.TabIndex = 3
        Me.lblStp.Text = "16"
        Me.lblStp.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAktion
        '
        Me.lblAktion.AutoSize = True
        Me.lblAktion.BackColor = System.Drawing.Color.Transparent
        Me.lblAktion.Location = New System.Drawing.Point(0, 0)
        Me.lblAktion.Name = "lblAktion"
        Me.lblAktion.Size = New System.Drawing.Size(53, 15)
        Me.lblAktion.TabIndex = 4
        Me.lblAktion.Text = "lblAktion"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(442, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Schritt:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmProgBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(583, 40)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblStp)
        Me.Controls.Add(Me.lblStps)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SlashLabel)
        Me.Controls.Add(Me.lblAktion)
        Me.Controls.Add(Me.ProgressBar)
        Me.DoubleBuffered = True
        Me.Enabled = False
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgBar"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Prozesse"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents SlashLabel As Label
    Public WithEvents lblStps As Label
    Public WithEvents lblStp As Label
    Public WithEvents lblAktion As Label
    Public WithEvents Label1 As Label
End Class
