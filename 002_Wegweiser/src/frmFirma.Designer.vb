<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFirma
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.lblFirmenname = New System.Windows.Forms.Label()
        Me.txtFirmenname = New System.Windows.Forms.TextBox()
        Me.lblInhaber = New System.Windows.Forms.Label()
        Me.txtInhaber = New System.Windows.Forms.TextBox()
        Me.lblTBGNr = New System.Windows.Forms.Label()
        Me.txtTBGNr = New System.Windows.Forms.TextBox()
        Me.lblStrasse = New System.Windows.Forms.Label()
        Me.txtStrasse = New System.Windows.Forms.TextBox()
        Me.lblPLZ = New System.Windows.Forms.Label()
        Me.txtPLZ = New System.Windows.Forms.TextBox()
        Me.lblOrt = New System.Windows.Forms.Label()
        Me.txtOrt = New System.Windows.Forms.TextBox()
        Me.ButtonPanel = New Wegweiser.jvZweiButtons()
        Me.SuspendLayout()
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(12, 8)
        Me.InfoLabel.Size = New System.Drawing.Size(460, 36)
        Me.InfoLabel.Text = "Die Datenbank wurde neu angelegt. Bitte geben Sie die Daten Ihrer Firma ein."
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.TabIndex = 0
        '
        'lblFirmenname
        '
        Me.lblFirmenname.AutoSize = True
        Me.lblFirmenname.Location = New System.Drawing.Point(12, 50)
        Me.lblFirmenname.Text = "Firmenname*"
        Me.lblFirmenname.Name = "lblFirmenname"
        Me.lblFirmenname.TabIndex = 1
        '
        'txtFirmenname
        '
        Me.txtFirmenname.Location = New System.Drawing.Point(12, 68)
        Me.txtFirmenname.Size = New System.Drawing.Size(460, 23)
        Me.txtFirmenname.Name = "txtFirmenname"
        Me.txtFirmenname.TabIndex = 2
        '
        'lblInhaber
        '
        Me.lblInhaber.AutoSize = True
        Me.lblInhaber.Location = New System.Drawing.Point(12, 98)
        Me.lblInhaber.Text = "Inhaber"
        Me.lblInhaber.Name = "lblInhaber"
        Me.lblInhaber.TabIndex = 3
        '
        'txtInhaber
        '
        Me.txtInhaber.Location = New System.Drawing.Point(12, 116)
        Me.txtInhaber.Size = New System.Drawing.Size(460, 23)
        Me.txtInhaber.Name = "txtInhaber"
        Me.txtInhaber.TabIndex = 4
        '
        'lblTBGNr
        '
        Me.lblTBGNr.AutoSize = True
        Me.lblTBGNr.Location = New System.Drawing.Point(12, 146)
        Me.lblTBGNr.Text = "Mitgliedsnummer der Berufsgenossenschaft"
        Me.lblTBGNr.Name = "lblTBGNr"
        Me.lblTBGNr.TabIndex = 5
        '
        'txtTBGNr
        '
        Me.txtTBGNr.Location = New System.Drawing.Point(12, 164)
        Me.txtTBGNr.Size = New System.Drawing.Size(460, 23)
        Me.txtTBGNr.Name = "txtTBGNr"
        Me.txtTBGNr.TabIndex = 6
        '
        'lblStrasse
        '
        Me.lblStrasse.AutoSize = True
        Me.lblStrasse.Location = New System.Drawing.Point(12, 194)
        Me.lblStrasse.Text = "Straße"
        Me.lblStrasse.Name = "lblStrasse"
        Me.lblStrasse.TabIndex = 7
        '
        'txtStrasse
        '
        Me.txtStrasse.Location = New System.Drawing.Point(12, 212)
        Me.txtStrasse.Size = New System.Drawing.Size(460, 23)
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.TabIndex = 8
        '
        'lblPLZ
        '
        Me.lblPLZ.AutoSize = True
        Me.lblPLZ.Location = New System.Drawing.Point(12, 242)
        Me.lblPLZ.Text = "PLZ"
        Me.lblPLZ.Name = "lblPLZ"
        Me.lblPLZ.TabIndex = 9
        '
        'txtPLZ
        '
        Me.txtPLZ.Location = New System.Drawing.Point(12, 260)
        Me.txtPLZ.Size = New System.Drawing.Size(90, 23)
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.TabIndex = 10
        '
        'lblOrt
        '
        Me.lblOrt.AutoSize = True
        Me.lblOrt.Location = New System.Drawing.Point(110, 242)
        Me.lblOrt.Text = "Ort"
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.TabIndex = 11
        '
        'txtOrt
        '
        Me.txtOrt.Location = New System.Drawing.Point(110, 260)
        Me.txtOrt.Size = New System.Drawing.Size(362, 23)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.TabIndex = 12
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Location = New System.Drawing.Point(119, 298)
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.TabIndex = 13
        '
        'frmFirma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 342)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.lblFirmenname)
        Me.Controls.Add(Me.txtFirmenname)
        Me.Controls.Add(Me.lblInhaber)
        Me.Controls.Add(Me.txtInhaber)
        Me.Controls.Add(Me.lblTBGNr)
        Me.Controls.Add(Me.txtTBGNr)
        Me.Controls.Add(Me.lblStrasse)
        Me.Controls.Add(Me.txtStrasse)
        Me.Controls.Add(Me.lblPLZ)
        Me.Controls.Add(Me.txtPLZ)
        Me.Controls.Add(Me.lblOrt)
        Me.Controls.Add(Me.txtOrt)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmFirma"
        Me.Text = "Firmendaten"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents lblFirmenname As System.Windows.Forms.Label
    Friend WithEvents txtFirmenname As System.Windows.Forms.TextBox
    Friend WithEvents lblInhaber As System.Windows.Forms.Label
    Friend WithEvents txtInhaber As System.Windows.Forms.TextBox
    Friend WithEvents lblTBGNr As System.Windows.Forms.Label
    Friend WithEvents txtTBGNr As System.Windows.Forms.TextBox
    Friend WithEvents lblStrasse As System.Windows.Forms.Label
    Friend WithEvents txtStrasse As System.Windows.Forms.TextBox
    Friend WithEvents lblPLZ As System.Windows.Forms.Label
    Friend WithEvents txtPLZ As System.Windows.Forms.TextBox
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents ButtonPanel As Wegweiser.jvZweiButtons

End Class
