<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUebermittlungErgebnisse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUebermittlungErgebnisse))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPruefungNr = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblError = New System.Windows.Forms.Label()
        Me.wbBrowser = New System.Windows.Forms.WebBrowser()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnUebermitteln = New System.Windows.Forms.Button()
        Me.bntLinkWeitergeben = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(540, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Bitte geben Sie die Nummer des Aufgabenheftes ein, zu welchem Sie die Prüfungs-Er" & _
            "gebnisse übermitteln wollen:"
        '
        'txtPruefungNr
        '
        Me.txtPruefungNr.Location = New System.Drawing.Point(558, 14)
        Me.txtPruefungNr.MaxLength = 11
        Me.txtPruefungNr.Name = "txtPruefungNr"
        Me.txtPruefungNr.Size = New System.Drawing.Size(52, 20)
        Me.txtPruefungNr.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtPruefungNr, "Tragen Sie hier die Nummer des Aufgabenheftes ein. Diese steht im Aufgabenheft rec" & _
                "hts oben.")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.bntLinkWeitergeben)
        Me.Panel1.Controls.Add(Me.lblError)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtPruefungNr)
        Me.Panel1.Controls.Add(Me.btnUebermitteln)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1055, 72)
        Me.Panel1.TabIndex = 8
        '
        'lblError
        '
        Me.lblError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(777, 14)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(266, 55)
        Me.lblError.TabIndex = 8
        Me.lblError.Text = "#lblError#"
        Me.lblError.Visible = False
        '
        'wbBrowser
        '
        Me.wbBrowser.AllowWebBrowserDrop = False
        Me.wbBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbBrowser.Location = New System.Drawing.Point(0, 72)
        Me.wbBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbBrowser.Name = "wbBrowser"
        Me.wbBrowser.Size = New System.Drawing.Size(1055, 622)
        Me.wbBrowser.TabIndex = 9
        '
        'btnUebermitteln
        '
        Me.btnUebermitteln.FlatAppearance.BorderSize = 0
        Me.btnUebermitteln.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUebermitteln.Image = My.Resources.Resources.ergebnisse_uebermitteln
        Me.btnUebermitteln.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUebermitteln.Location = New System.Drawing.Point(614, 10)
        Me.btnUebermitteln.Margin = New System.Windows.Forms.Padding(1)
        Me.btnUebermitteln.Name = "btnUebermitteln"
        Me.btnUebermitteln.Size = New System.Drawing.Size(149, 26)
        Me.btnUebermitteln.TabIndex = 4
        Me.btnUebermitteln.Text = "        Eingabeformular öffnen"
        Me.btnUebermitteln.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.btnUebermitteln, "Formular für das gewählte Aufgabenheft öffnen")
        Me.btnUebermitteln.UseVisualStyleBackColor = True
        '
        'bntLinkWeitergeben
        '
        Me.bntLinkWeitergeben.FlatAppearance.BorderSize = 0
        Me.bntLinkWeitergeben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bntLinkWeitergeben.Image = My.Resources.Resources.link_weitergeben2
        Me.bntLinkWeitergeben.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bntLinkWeitergeben.Location = New System.Drawing.Point(614, 42)
        Me.bntLinkWeitergeben.Margin = New System.Windows.Forms.Padding(1)
        Me.bntLinkWeitergeben.Name = "bntLinkWeitergeben"
        Me.bntLinkWeitergeben.Size = New System.Drawing.Size(149, 26)
        Me.bntLinkWeitergeben.TabIndex = 9
        Me.bntLinkWeitergeben.Text = "        Link weitergeben"
        Me.bntLinkWeitergeben.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.bntLinkWeitergeben, "Formular für das gewählte Aufgabenheft öffnen")
        Me.bntLinkWeitergeben.UseVisualStyleBackColor = True
        '
        'frmUebermittlungErgebnisse
        '
        Me.AcceptButton = Me.btnUebermitteln
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1055, 694)
        Me.Controls.Add(Me.wbBrowser)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUebermittlungErgebnisse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prüfungsergebnisse übermitteln"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUebermitteln As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPruefungNr As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents wbBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents bntLinkWeitergeben As System.Windows.Forms.Button
End Class
