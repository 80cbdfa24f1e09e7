<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeClsGefLoesch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeClsGefLoesch))
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ImagePanel = New System.Windows.Forms.Panel()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.SaveCheckBox = New System.Windows.Forms.CheckBox()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 11)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(146, 18)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Grundgefährdung löschen?"
        '
        'ImagePanel
        '
        Me.ImagePanel.BackColor = System.Drawing.Color.Transparent
        Me.ImagePanel.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ImagePanel.Location = New System.Drawing.Point(330, 2)
        Me.ImagePanel.Name = "Panel1"
        Me.ImagePanel.Size = New System.Drawing.Size(80, 43)
        Me.ImagePanel.TabIndex = 2
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.BackColor = System.Drawing.Color.Transparent
        Me.HintLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.Location = New System.Drawing.Point(12, 51)
        Me.HintLabel.Name = "lblHinweis"
        Me.HintLabel.Size = New System.Drawing.Size(360, 70)
        Me.HintLabel.TabIndex = 3
        Me.HintLabel.Text = resources.GetString("lblHinweis.Text")
        '
        'SaveCheckBox
        '
        Me.SaveCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SaveCheckBox.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveCheckBox.ForeColor = System.Drawing.Color.Black
        Me.SaveCheckBox.Location = New System.Drawing.Point(15, 141)
        Me.SaveCheckBox.Name = "chbSave"
        Me.SaveCheckBox.Size = New System.Drawing.Size(200, 37)
        Me.SaveCheckBox.TabIndex = 4
        Me.SaveCheckBox.Text = "Diese Meldung nicht mehr anzeigen."
        Me.SaveCheckBox.UseVisualStyleBackColor = False
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.BackColor = System.Drawing.SystemColors.Control
        Me.YesButton.Location = New System.Drawing.Point(221, 149)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(90, 27)
        Me.YesButton.TabIndex = 5
        Me.YesButton.Text = "Ja"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'NoButton
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.BackColor = System.Drawing.SystemColors.Control
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoButton.Location = New System.Drawing.Point(317, 149)
        Me.NoButton.Name = "bntNein"
        Me.NoButton.Size = New System.Drawing.Size(90, 27)
        Me.NoButton.TabIndex = 6
        Me.NoButton.Text = "Nein"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'frmSigeClsGefLoesch
        '
        Me.AcceptButton = Me.YesButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.NoButton
        Me.ClientSize = New System.Drawing.Size(419, 183)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.SaveCheckBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.ImagePanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeClsGefLoesch"
        Me.ShowInTaskbar = False
        Me.Text = "Bestätigung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As Label
    Friend WithEvents ImagePanel As Panel
    Friend WithEvents HintLabel As Label
    Friend WithEvents SaveCheckBox As CheckBox
    Friend WithEvents YesButton As Button
    Friend WithEvents NoButton As Button
End Class
