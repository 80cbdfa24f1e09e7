<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDokuVerwaltung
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
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblSchritt = New System.Windows.Forms.Label()
        Me.Gridview = New System.Windows.Forms.DataGridView()
        Me.grpBoxBA = New System.Windows.Forms.GroupBox()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.cboVorlage = New System.Windows.Forms.ComboBox()
        Me.btnAusVorlage = New System.Windows.Forms.Button()
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.btnOeffnen = New System.Windows.Forms.Button()
        Me.btnLoeschen = New System.Windows.Forms.Button()
        Me.btnSchliessen = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DateiDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.Gridview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxBA.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitel
        '
        Me.lblTitel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitel.Location = New System.Drawing.Point(12, 9)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(600, 40)
        Me.lblTitel.TabIndex = 0
        '
        'lblSchritt
        '
        Me.lblSchritt.AutoSize = True
        Me.lblSchritt.Location = New System.Drawing.Point(12, 52)
        Me.lblSchritt.Name = "lblSchritt"
        Me.lblSchritt.Size = New System.Drawing.Size(0, 15)
        Me.lblSchritt.TabIndex = 1
        '
        'Gridview
        '
        Me.Gridview.AllowUserToAddRows = False
        Me.Gridview.AllowUserToDeleteRows = False
        Me.Gridview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Gridview.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.Gridview.BackgroundColor = System.Drawing.Color.White
        Me.Gridview.Location = New System.Drawing.Point(12, 75)
        Me.Gridview.MultiSelect = False
        Me.Gridview.Name = "Gridview"
        Me.Gridview.ReadOnly = True
        Me.Gridview.RowHeadersVisible = False
        Me.Gridview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Gridview.Size = New System.Drawing.Size(600, 250)
        Me.Gridview.TabIndex = 2
        '
        'grpBoxBA
        '
        Me.grpBoxBA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpBoxBA.Controls.Add(Me.lblHinweis)
        Me.grpBoxBA.Location = New System.Drawing.Point(12, 331)
        Me.grpBoxBA.Name = "grpBoxBA"
        Me.grpBoxBA.Size = New System.Drawing.Size(600, 50)
        Me.grpBoxBA.TabIndex = 3
        Me.grpBoxBA.TabStop = False
        Me.grpBoxBA.Text = "Hinweis"
        Me.grpBoxBA.Visible = False
        '
        'lblHinweis
        '
        Me.lblHinweis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.TabIndex = 0
        '
        'cboVorlage
        '
        Me.cboVorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboVorlage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVorlage.Location = New System.Drawing.Point(12, 390)
        Me.cboVorlage.Name = "cboVorlage"
        Me.cboVorlage.Size = New System.Drawing.Size(300, 23)
        Me.cboVorlage.TabIndex = 4
        Me.cboVorlage.Visible = False
        '
        'btnAusVorlage
        '
        Me.btnAusVorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAusVorlage.Location = New System.Drawing.Point(318, 389)
        Me.btnAusVorlage.Name = "btnAusVorlage"
        Me.btnAusVorlage.Size = New System.Drawing.Size(140, 26)
        Me.btnAusVorlage.TabIndex = 5
        Me.btnAusVorlage.Text = "Aus &Vorlage"
        Me.btnAusVorlage.UseVisualStyleBackColor = True
        Me.btnAusVorlage.Visible = False
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Location = New System.Drawing.Point(12, 422)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(110, 26)
        Me.btnNeu.TabIndex = 6
        Me.btnNeu.Text = "&Hinzufügen"
        Me.btnNeu.UseVisualStyleBackColor = True
        '
        'btnOeffnen
        '
        Me.btnOeffnen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOeffnen.Location = New System.Drawing.Point(128, 422)
        Me.btnOeffnen.Name = "btnOeffnen"
        Me.btnOeffnen.Size = New System.Drawing.Size(110, 26)
        Me.btnOeffnen.TabIndex = 7
        Me.btnOeffnen.Text = "Ö&ffnen"
        Me.btnOeffnen.UseVisualStyleBackColor = True
        '
        'btnLoeschen
        '
        Me.btnLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLoeschen.Location = New System.Drawing.Point(244, 422)
        Me.btnLoeschen.Name = "btnLoeschen"
        Me.btnLoeschen.Size = New System.Drawing.Size(110, 26)
        Me.btnLoeschen.TabIndex = 8
        Me.btnLoeschen.Text = "&Entfernen"
        Me.btnLoeschen.UseVisualStyleBackColor = True
        '
        'btnSchliessen
        '
        Me.btnSchliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSchliessen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSchliessen.Location = New System.Drawing.Point(502, 422)
        Me.btnSchliessen.Name = "btnSchliessen"
        Me.btnSchliessen.Size = New System.Drawing.Size(110, 26)
        Me.btnSchliessen.TabIndex = 9
        Me.btnSchliessen.Text = "&Schließen"
        Me.btnSchliessen.UseVisualStyleBackColor = True
        '
        'frmDokuVerwaltung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnSchliessen
        Me.ClientSize = New System.Drawing.Size(624, 460)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.lblSchritt)
        Me.Controls.Add(Me.Gridview)
        Me.Controls.Add(Me.grpBoxBA)
        Me.Controls.Add(Me.cboVorlage)
        Me.Controls.Add(Me.btnAusVorlage)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnOeffnen)
        Me.Controls.Add(Me.btnLoeschen)
        Me.Controls.Add(Me.btnSchliessen)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(480, 360)
        Me.Name = "frmDokuVerwaltung"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dokumentenverwaltung"
        CType(Me.Gridview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxBA.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents lblSchritt As System.Windows.Forms.Label
    Friend WithEvents Gridview As System.Windows.Forms.DataGridView
    Friend WithEvents grpBoxBA As System.Windows.Forms.GroupBox
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents cboVorlage As System.Windows.Forms.ComboBox
    Friend WithEvents btnAusVorlage As System.Windows.Forms.Button
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents btnOeffnen As System.Windows.Forms.Button
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents btnSchliessen As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DateiDialog As System.Windows.Forms.OpenFileDialog

End Class
