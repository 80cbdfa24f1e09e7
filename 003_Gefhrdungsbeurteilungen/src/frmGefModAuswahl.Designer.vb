<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGefModAuswahl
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
        Me.lblTtl2 = New System.Windows.Forms.Label()
        Me.cboAuswahl = New System.Windows.Forms.ComboBox()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.btnAbbrechen = New System.Windows.Forms.Button()
        Me.btnAuswahl = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTtl2
        '
        Me.lblTtl2.AutoSize = True
        Me.lblTtl2.BackColor = System.Drawing.Color.Transparent
        Me.lblTtl2.Font = New System.Drawing.Font(Global.Gefährdungsbeurteilungen.My.Resources.Resources.strFontName, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTtl2.ForeColor = System.Drawing.Color.Navy
        Me.lblTtl2.Location = New System.Drawing.Point(11, 11)
        Me.lblTtl2.Name = "lblTtl2"
        Me.lblTtl2.Size = New System.Drawing.Size(175, 14)
        Me.lblTtl2.TabIndex = 0
        Me.lblTtl2.Text = "modular aufgebautet Auswahlmenü"
        '
        'cboAuswahl
        '
        Me.cboAuswahl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAuswahl.FormattingEnabled = True
        Me.cboAuswahl.Location = New System.Drawing.Point(16, 60)
        Me.cboAuswahl.Name = "cboAuswahl"
        Me.cboAuswahl.Size = New System.Drawing.Size(557, 22)
        Me.cboAuswahl.TabIndex = 1
        '
        'lblHinweis
        '
        Me.lblHinweis.AutoSize = True
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblHinweis.Location = New System.Drawing.Point(13, 40)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(245, 14)
        Me.lblHinweis.TabIndex = 2
        Me.lblHinweis.Text = "Wählen Sie bitte eines der Module aus oder"
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(465, 0)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(70, 23)
        Me.btnAbbrechen.TabIndex = 3
        Me.btnAbbrechen.Text = "Abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        Me.btnAbbrechen.Visible = False
        '
        'btnAuswahl
        '
        Me.btnAuswahl.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAuswahl.Location = New System.Drawing.Point(359, -2)
        Me.btnAuswahl.Name = "btnAuswahl"
        Me.btnAuswahl.Size = New System.Drawing.Size(100, 27)
        Me.btnAuswahl.TabIndex = 4
        Me.btnAuswahl.Text = "Auswahl"
        Me.btnAuswahl.UseVisualStyleBackColor = True
        Me.btnAuswahl.Visible = False
        '
        'btnNeu
        '
        Me.btnNeu.Location = New System.Drawing.Point(422, 34)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(150, 23)
        Me.btnNeu.TabIndex = 5
        Me.btnNeu.Text = "neues Modul anlegen"
        Me.ToolTip1.SetToolTip(Me.btnNeu, "Hier können Sie ein neues Gefährdungsbeurteilungs-Modul anlegen.")
        Me.btnNeu.UseVisualStyleBackColor = True
        '
        'frmGefModAuswahl
        '
        Me.AcceptButton = Me.btnAuswahl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(584, 92)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnAuswahl)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.cboAuswahl)
        Me.Controls.Add(Me.lblTtl2)
        Me.Font = New System.Drawing.Font(Global.Gefährdungsbeurteilungen.My.Resources.Resources.strFontName, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGefModAuswahl"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "bitte Modul auswählen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTtl2 As System.Windows.Forms.Label
    Friend WithEvents cboAuswahl As System.Windows.Forms.ComboBox
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
    Friend WithEvents btnAuswahl As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnNeu As System.Windows.Forms.Button
End Class
