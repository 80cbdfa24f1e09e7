<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeGewAuswahl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SelectionBox = New System.Windows.Forms.ComboBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.ToolTipProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(11, 11)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(217, 14)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Ändern des chemischen Stoffs:"
        '
        'SelectionBox
        '
        Me.SelectionBox.FormattingEnabled = True
        Me.SelectionBox.Location = New System.Drawing.Point(14, 58)
        Me.SelectionBox.Name = "cboAuswahl"
        Me.SelectionBox.Size = New System.Drawing.Size(560, 22)
        Me.SelectionBox.TabIndex = 1
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.ForeColor = System.Drawing.Color.Black
        Me.HintLabel.Location = New System.Drawing.Point(11, 40)
        Me.HintLabel.Name = "lblHinweis"
        Me.HintLabel.Size = New System.Drawing.Size(275, 14)
        Me.HintLabel.TabIndex = 2
        Me.HintLabel.Text = "Geben Sie einen Suchbegriff (mind. 2 Buchstaben)"
        '
        'AbortButton
        '
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AbortButton.Location = New System.Drawing.Point(503, 34)
        Me.AbortButton.Name = "btnAbbrechen"
        Me.AbortButton.Size = New System.Drawing.Size(70, 23)
        Me.AbortButton.TabIndex = 4
        Me.AbortButton.Text = "&Abbrechen"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(465, -2)
        Me.OkButton.Name = "btnAuswahl"
        Me.OkButton.Size = New System.Drawing.Size(100, 27)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "&Übernehmen"
        Me.OkButton.UseVisualStyleBackColor = True
        Me.OkButton.Visible = False
        '
        'frmSigeGewAuswahl
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.AbortButton
        Me.ClientSize = New System.Drawing.Size(584, 92)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.SelectionBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeGewAuswahl"
        Me.Text = "Auswahl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel As Label
    Friend WithEvents SelectionBox As ComboBox
    Friend WithEvents HintLabel As Label
    Friend WithEvents AbortButton As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents ToolTipProvider As ToolTip
End Class
