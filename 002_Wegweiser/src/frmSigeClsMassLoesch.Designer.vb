<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeClsMassLoesch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeClsMassLoesch))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SaveCheckBox = New System.Windows.Forms.CheckBox()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Panel1.Location = New System.Drawing.Point(330, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(80, 40)
        Me.Panel1.TabIndex = 1
        '
        'chbSave
        '
        Me.SaveCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveCheckBox.AutoSize = True
        Me.SaveCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SaveCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveCheckBox.ForeColor = System.Drawing.Color.Black
        Me.SaveCheckBox.Location = New System.Drawing.Point(15, 135)
        Me.SaveCheckBox.Name = "chbSave"
        Me.SaveCheckBox.Size = New System.Drawing.Size(182, 30)
        Me.SaveCheckBox.TabIndex = 3
        Me.SaveCheckBox.Text = "Bisherige Gefährdungen erhalten"
        Me.SaveCheckBox.UseVisualStyleBackColor = False
        '
        'lblTtl2
        '
        Me.TitleLabel2.AutoSize = True
        Me.TitleLabel2.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel2.Location = New System.Drawing.Point(12, 10)
        Me.TitleLabel2.Name = "lblTtl2"
        Me.TitleLabel2.Size = New System.Drawing.Size(143, 18)
        Me.TitleLabel2.TabIndex = 0
        Me.TitleLabel2.Text = "Tätigkeit ändern"
        '
        'btnJa
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.BackColor = System.Drawing.SystemColors.Control
        Me.YesButton.Location = New System.Drawing.Point(221, 138)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(90, 25)
        Me.YesButton.TabIndex = 4
        Me.YesButton.Text = "&Ändern"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'bntNein
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.BackColor = System.Drawing.SystemColors.Control
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoButton.Location = New System.Drawing.Point(317, 138)
        Me.NoButton.Name = "bntNein"
        Me.NoButton.Size = New System.Drawing.Size(90, 25)
        Me.NoButton.TabIndex = 5
        Me.NoButton.Text = "&Abbrechen"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'lblHinweis
        '
        Me.NoticeLabel.AutoSize = True
        Me.NoticeLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoticeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoticeLabel.Location = New System.Drawing.Point(12, 47)
        Me.NoticeLabel.Name = "lblHinweis"
        Me.NoticeLabel.Size = New System.Drawing.Size(294, 70)
        Me.NoticeLabel.TabIndex = 2
        Me.NoticeLabel.Text = resources.GetString("lblHinweis.Text")
        '
        'frmSigeClsMassLoesch
        '
        Me.AcceptButton = Me.YesButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.NoButton
        Me.ClientSize = New System.Drawing.Size(419, 170)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.SaveCheckBox)
        Me.Controls.Add(Me.TitleLabel2)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmSigeClsMassLoesch", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmSigeClsMassLoesch
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeClsMassLoesch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Massnahmen / Overlay löschen?"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents SaveCheckBox As CheckBox
    Friend WithEvents TitleLabel2 As Label
    Friend WithEvents YesButton As Button
    Friend WithEvents NoButton As Button
    Friend WithEvents NoticeLabel As Label
End Class
