<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgbar1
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
        Me.components = New System.ComponentModel.Container()
        Me.MainProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'MainProgressBar2
        '
        Me.MainProgressBar2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainProgressBar2.Location = New System.Drawing.Point(0, 0)
        Me.MainProgressBar2.MarqueeAnimationSpeed = 30
        Me.MainProgressBar2.Name = "ProgressBar1"
        Me.MainProgressBar2.Size = New System.Drawing.Size(472, 20)
        Me.MainProgressBar2.Step = 1
        Me.MainProgressBar2.TabIndex = 0
        Me.HelpToolTip2.SetToolTip(Me.MainProgressBar2, "Ermittlung der Daten - dauert einen Moment ...")
        Me.MainProgressBar2.UseWaitCursor = True
        Me.HelpToolTip2.Tag = "Ermittlung der Daten - dauert einen Moment ..."
        '
        'RefreshTimer2
        '
        '
        'frmProgbar1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(472, 20)
        Me.Controls.Add(Me.MainProgressBar2)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProgbar1"
        Me.Text = "frmProgbar1"
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainProgressBar2 As ProgressBar
    Friend WithEvents RefreshTimer2 As Timer
    Friend WithEvents HelpToolTip2 As ToolTip
End Class
