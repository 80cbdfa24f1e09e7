<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWordFortschritt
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
        Me.ModulLabel = New System.Windows.Forms.Label()
        Me.ModulTextBox = New System.Windows.Forms.TextBox()
        Me.StartLabel = New System.Windows.Forms.Label()
        Me.StartTextBox = New System.Windows.Forms.TextBox()
        Me.GefLabel = New System.Windows.Forms.Label()
        Me.GefTextBox = New System.Windows.Forms.TextBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.GefBuTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ModulLabel
        '
        Me.ModulLabel.AutoSize = True
        Me.ModulLabel.BackColor = System.Drawing.Color.Transparent
        Me.ModulLabel.Location = New System.Drawing.Point(12, 47)
        Me.ModulLabel.Name = "Label2"
        Me.ModulLabel.Size = New System.Drawing.Size(43, 15)
        Me.ModulLabel.TabIndex = 2
        Me.ModulLabel.Text = "Modul"
        '
        'ModulTextBox
        '
        Me.ModulTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModulTextBox.Enabled = False
        Me.ModulTextBox.Location = New System.Drawing.Point(164, 44)
        Me.ModulTextBox.Name = "txtModul"
        Me.ModulTextBox.Size = New System.Drawing.Size(317, 21)
        Me.ModulTextBox.TabIndex = 3
        '
        'StartLabel
        '
        Me.StartLabel.AutoSize = True
        Me.StartLabel.BackColor = System.Drawing.Color.Transparent
        Me.StartLabel.Location = New System.Drawing.Point(12, 116)
        Me.StartLabel.Name = "Label3"
        Me.StartLabel.Size = New System.Drawing.Size(35, 15)
        Me.StartLabel.TabIndex = 4
        Me.StartLabel.Text = "Start"
        '
        'StartTextBox
        '
        Me.StartTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartTextBox.Enabled = False
        Me.StartTextBox.Location = New System.Drawing.Point(164, 112)
        Me.StartTextBox.Name = "txtStart"
        Me.StartTextBox.Size = New System.Drawing.Size(317, 21)
        Me.StartTextBox.TabIndex = 5
        '
        'GefLabel
        '
        Me.GefLabel.AutoSize = True
        Me.GefLabel.BackColor = System.Drawing.Color.Transparent
        Me.GefLabel.Location = New System.Drawing.Point(12, 81)
        Me.GefLabel.Name = "Label1"
        Me.GefLabel.Size = New System.Drawing.Size(75, 15)
        Me.GefLabel.TabIndex = 6
        Me.GefLabel.Text = "Gefährdung"
        '
        'GefTextBox
        '
        Me.GefTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GefTextBox.Enabled = False
        Me.GefTextBox.Location = New System.Drawing.Point(164, 78)
        Me.GefTextBox.Name = "txtGef"
        Me.GefTextBox.Size = New System.Drawing.Size(317, 21)
        Me.GefTextBox.TabIndex = 7
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(365, 156)
        Me.CancelButton.Name = "btnCancel"
        Me.CancelButton.Size = New System.Drawing.Size(117, 32)
        Me.CancelButton.TabIndex = 8
        Me.CancelButton.Text = "Abbrechen"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(12, 156)
        Me.StatusLabel.Name = "Label4"
        Me.StatusLabel.Size = New System.Drawing.Size(301, 30)
        Me.StatusLabel.TabIndex = 9
        Me.StatusLabel.Text = "Durch ESC wird der aktuelle Ablauf abgebrochen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Andere Schaltflächen funktionie" &
    "ren nicht."
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Location = New System.Drawing.Point(12, 13)
        Me.HeaderLabel.Name = "Label5"
        Me.HeaderLabel.Size = New System.Drawing.Size(144, 15)
        Me.HeaderLabel.TabIndex = 10
        Me.HeaderLabel.Text = "Gefährdungsbeurteilung"
        '
        'GefBuTextBox
        '
        Me.GefBuTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GefBuTextBox.Enabled = False
        Me.GefBuTextBox.Location = New System.Drawing.Point(164, 10)
        Me.GefBuTextBox.Name = "txtGefBU"
        Me.GefBuTextBox.Size = New System.Drawing.Size(317, 21)
        Me.GefBuTextBox.TabIndex = 11
        '
        'frmWordFortschritt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(492, 199)
        Me.ControlBox = False
        Me.Controls.Add(Me.GefBuTextBox)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.GefTextBox)
        Me.Controls.Add(Me.GefLabel)
        Me.Controls.Add(Me.StartTextBox)
        Me.Controls.Add(Me.StartLabel)
        Me.Controls.Add(Me.ModulTextBox)
        Me.Controls.Add(Me.ModulLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(800, 750)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWordFortschritt"
        Me.ShowInTaskbar = False
        Me.Text = "Fortschritt Modul"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ModulLabel As Label
    Friend WithEvents ModulTextBox As TextBox
    Friend WithEvents StartLabel As Label
    Friend WithEvents StartTextBox As TextBox
    Friend WithEvents GefLabel As Label
    Friend WithEvents GefTextBox As TextBox
    Friend WithEvents CancelButton As Button
    Friend WithEvents StatusLabel As Label
    Friend WithEvents HeaderLabel As Label
    Friend WithEvents GefBuTextBox As TextBox
End Class
