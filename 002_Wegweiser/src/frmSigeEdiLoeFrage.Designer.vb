<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeEdiLoeFrage
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFrageLoeschenEigenHinweisLang = New System.Windows.Forms.Label()
        Me.lblBedUnterweis = New System.Windows.Forms.Label()
        Me.SaveCheckBox = New System.Windows.Forms.CheckBox()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFrageLoeschenEigenHinweisLang
        '
        Me.lblFrageLoeschenEigenHinweisLang.BackColor = System.Drawing.Color.Transparent
        Me.lblFrageLoeschenEigenHinweisLang.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrageLoeschenEigenHinweisLang.Location = New System.Drawing.Point(12, 9)
        Me.lblFrageLoeschenEigenHinweisLang.Name = "lblFrageLoeschenEigenHinweisLang"
        Me.lblFrageLoeschenEigenHinweisLang.Size = New System.Drawing.Size(395, 38)
        Me.lblFrageLoeschenEigenHinweisLang.TabIndex = 1
        '
        'lblBedUnterweis
        '
        Me.lblBedUnterweis.BackColor = System.Drawing.Color.Transparent
        Me.lblBedUnterweis.Location = New System.Drawing.Point(12, 50)
        Me.lblBedUnterweis.Name = "lblBedUnterweis"
        Me.lblBedUnterweis.Size = New System.Drawing.Size(395, 44)
        Me.lblBedUnterweis.TabIndex = 2
        '
        'SaveCheckBox
        '
        Me.SaveCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.SaveCheckBox.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveCheckBox.Location = New System.Drawing.Point(15, 100)
        Me.SaveCheckBox.Name = "chbSave"
        Me.SaveCheckBox.Size = New System.Drawing.Size(200, 30)
        Me.SaveCheckBox.TabIndex = 3
        Me.SaveCheckBox.Text = "Diese Meldung nicht mehr anzeigen."
        Me.SaveCheckBox.UseVisualStyleBackColor = False
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.Location = New System.Drawing.Point(221, 103)
        Me.YesButton.Name = "btnJa"
        Me.YesButton.Size = New System.Drawing.Size(90, 27)
        Me.YesButton.TabIndex = 4
        Me.YesButton.Text = "Ja"
        Me.YesButton.UseVisualStyleBackColor = True
        '
        'NoButton
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.Location = New System.Drawing.Point(317, 103)
        Me.NoButton.Name = "btnNein"
        Me.NoButton.Size = New System.Drawing.Size(90, 27)
        Me.NoButton.TabIndex = 5
        Me.NoButton.Text = "Nein"
        Me.NoButton.UseVisualStyleBackColor = True
        '
        'frmSigeEdiLoeFrage
        '
        Me.AcceptButton = Me.YesButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(419, 137)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.SaveCheckBox)
        Me.Controls.Add(Me.lblBedUnterweis)
        Me.Controls.Add(Me.lblFrageLoeschenEigenHinweisLang)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeEdiLoeFrage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bestätigung"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFrageLoeschenEigenHinweisLang As Label
    Friend WithEvents lblBedUnterweis As Label
    Friend WithEvents SaveCheckBox As CheckBox
    Friend WithEvents YesButton As Button
    Friend WithEvents NoButton As Button
End Class
