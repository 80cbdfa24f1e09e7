<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBedarf
    Inherits frmParGrand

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBedarf))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ReferenceDate = New lorreVel.jvDatum()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.HiddenGrid = New System.Windows.Forms.DataGridView()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.TableTextLabel = New System.Windows.Forms.Label()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ReportConfigButton = New System.Windows.Forms.Button()
        Me.MainGrid = New System.Windows.Forms.DataGridView()
        Me.HideDeletedCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HiddenGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(629, 2)
        Me.Panel1.Size = New System.Drawing.Size(100, 50)
        Me.Panel1.TabIndex = 2
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 16)
        Me.JvLblTtl1.TabIndex = 0
        Me.JvLblTtl1.Visible = True
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.Location = New System.Drawing.Point(590, 20)
        Me.picF1.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        '
        'ReferenceDate
        '
        Me.ReferenceDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReferenceDate.AnderesDatum = Nothing
        Me.ReferenceDate.AutoSize = True
        Me.ReferenceDate.BackColor = System.Drawing.Color.Transparent
        Me.ReferenceDate.Davor = False
        Me.ReferenceDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReferenceDate.IstAufgeklappt = False
        Me.ReferenceDate.jvFormat = Nothing
        Me.ReferenceDate.Location = New System.Drawing.Point(624, 99)
        Me.ReferenceDate.Margin = New System.Windows.Forms.Padding(0)
        Me.ReferenceDate.Name = "jedReferenzdatum"
        Me.ReferenceDate.Size = New System.Drawing.Size(115, 21)
        Me.ReferenceDate.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(623, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Bezugsdatum"
        '
        'HiddenGrid
        '
        Me.HiddenGrid.AllowUserToAddRows = False
        Me.HiddenGrid.AllowUserToDeleteRows = False
        Me.HiddenGrid.AllowUserToResizeRows = False
        Me.HiddenGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HiddenGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.HiddenGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.HiddenGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HiddenGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.HiddenGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.HiddenGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HiddenGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.HiddenGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.HiddenGrid.Location = New System.Drawing.Point(12, 259)
        Me.HiddenGrid.MultiSelect = False
        Me.HiddenGrid.Name = "dgvBedarf"
        Me.HiddenGrid.RowHeadersVisible = False
        Me.HiddenGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HiddenGrid.Size = New System.Drawing.Size(726, 128)
        Me.HiddenGrid.TabIndex = 8
        Me.HiddenGrid.TabStop = False
        Me.HiddenGrid.Visible = False
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportButton.Location = New System.Drawing.Point(188, 395)
        Me.ReportButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportButton.Name = "btnStammdaten"
        Me.ReportButton.Size = New System.Drawing.Size(175, 32)
        Me.ReportButton.TabIndex = 10
        Me.ReportButton.Text = "Stammdaten aktualisieren"
        Me.ReportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.ReportButton, "Die Schnittterminierung wird erneut durchgef" & Global.Microsoft.VisualBasic.ChrW(252) & "hrt.")
        Me.ReportButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(563, 395)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CloseButton.Name = "btnBeenden"
        Me.CloseButton.Size = New System.Drawing.Size(175, 32)
        Me.CloseButton.TabIndex = 12
        Me.CloseButton.Text = "Beenden"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'TableTextLabel
        '
        Me.TableTextLabel.AutoSize = True
        Me.TableTextLabel.BackColor = System.Drawing.Color.Transparent
        Me.TableTextLabel.Location = New System.Drawing.Point(14, 69)
        Me.TableTextLabel.Name = "lblTabellentext"
        Me.TableTextLabel.Size = New System.Drawing.Size(541, 45)
        Me.TableTextLabel.TabIndex = 3
        Me.TableTextLabel.Text = resources.GetString("lblTabellentext.Text")
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(408, 7)
        Me.PrintButton.Name = "btnDruck"
        Me.PrintButton.Size = New System.Drawing.Size(40, 25)
        Me.PrintButton.TabIndex = 1
        Me.PrintButton.Text = "Drucken"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExportButton.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.ExportButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.ExportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ExportButton.Location = New System.Drawing.Point(385, 395)
        Me.ExportButton.Name = "btnReportConfig"
        Me.ExportButton.Size = New System.Drawing.Size(175, 32)
        Me.ExportButton.TabIndex = 11
        Me.ExportButton.Text = "Spaltenauswahl"
        Me.ExportButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.ExportButton, "Spaltenauswahl für Listenansicht ändern")
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'ReportConfigButton
        '
        Me.ReportConfigButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReportConfigButton.Location = New System.Drawing.Point(10, 395)
        Me.ReportConfigButton.Name = "btnExport"
        Me.ReportConfigButton.Size = New System.Drawing.Size(175, 32)
        Me.ReportConfigButton.TabIndex = 9
        Me.ReportConfigButton.Text = "Daten exportieren"
        Me.ReportConfigButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpToolTip.SetToolTip(Me.ReportConfigButton, "Daten als csv-Datei exportieren")
        Me.ReportConfigButton.UseVisualStyleBackColor = True
        '
        'MainGrid
        '
        Me.MainGrid.AllowUserToAddRows = False
        Me.MainGrid.AllowUserToDeleteRows = False
        Me.MainGrid.AllowUserToResizeRows = False
        Me.MainGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.MainGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.MainGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MainGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.MainGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MainGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.MainGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.MainGrid.Location = New System.Drawing.Point(12, 125)
        Me.MainGrid.MultiSelect = False
        Me.MainGrid.Name = "dgvBedarf2"
        Me.MainGrid.RowHeadersVisible = False
        Me.MainGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MainGrid.Size = New System.Drawing.Size(726, 266)
        Me.MainGrid.TabIndex = 7
        Me.MainGrid.TabStop = False
        '
        'HideDeletedCheckBox
        '
        Me.HideDeletedCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HideDeletedCheckBox.AutoSize = True
        Me.HideDeletedCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.HideDeletedCheckBox.Checked = True
        Me.HideDeletedCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HideDeletedCheckBox.Location = New System.Drawing.Point(589, 59)
        Me.HideDeletedCheckBox.Name = "_chkHideDeleted"
        Me.HideDeletedCheckBox.Size = New System.Drawing.Size(151, 19)
        Me.HideDeletedCheckBox.TabIndex = 4
        Me.HideDeletedCheckBox.Text = "ausgesonderte verbergen"
        Me.HideDeletedCheckBox.UseVisualStyleBackColor = False
        '
        'frmBedarf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(750, 438)
        Me.Controls.Add(Me.HideDeletedCheckBox)
        Me.Controls.Add(Me.MainGrid)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.ReportConfigButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.TableTextLabel)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.HiddenGrid)
        Me.Controls.Add(Me.ReferenceDate)
        Me.Controls.Add(Me.Label4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1793, 1034)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(766, 477)
        Me.Name = "frmBedarf"
        Me.ShowInTaskbar = False
        Me.Text = "frmBedarf"
        Me.Controls.SetChildIndex(Me.PicBox1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.ReferenceDate, 0)
        Me.Controls.SetChildIndex(Me.HiddenGrid, 0)
        Me.Controls.SetChildIndex(Me.CloseButton, 0)
        Me.Controls.SetChildIndex(Me.ReportButton, 0)
        Me.Controls.SetChildIndex(Me.TableTextLabel, 0)
        Me.Controls.SetChildIndex(Me.PrintButton, 0)
        Me.Controls.SetChildIndex(Me.ReportConfigButton, 0)
        Me.Controls.SetChildIndex(Me.ExportButton, 0)
        Me.Controls.SetChildIndex(Me.MainGrid, 0)
        Me.Controls.SetChildIndex(Me.HideDeletedCheckBox, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HiddenGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ReferenceDate As lorreVel.jvDatum
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents HiddenGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents TableTextLabel As System.Windows.Forms.Label
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ReportConfigButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents MainGrid As System.Windows.Forms.DataGridView
    Friend WithEvents HideDeletedCheckBox As System.Windows.Forms.CheckBox

End Class
