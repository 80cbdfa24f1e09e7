<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Datenfenster
    Inherits Basisklassen.ASBasisFenster

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Datenfenster))
        Me.dgvDaten = New Basisklassen.Datenbox()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.bnNavigationsleiste = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.bnGesamt = New System.Windows.Forms.ToolStripLabel()
        Me.btnErsterDatensatz = New System.Windows.Forms.ToolStripButton()
        Me.btnVorherigerDatensatz = New System.Windows.Forms.ToolStripButton()
        Me.bnDatensatzNr = New System.Windows.Forms.ToolStripTextBox()
        Me.btnNächsterDatensatz = New System.Windows.Forms.ToolStripButton()
        Me.btnLetzterDatensatz = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Suchtext = New System.Windows.Forms.ToolStripTextBox()
        Me.btnSuchen = New System.Windows.Forms.ToolStripButton()
        Me.FilterText = New System.Windows.Forms.ToolStripTextBox()
        Me.btnFiltern = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFilternPlus = New System.Windows.Forms.ToolStripButton()
        Me.lblEingabeZeile = New System.Windows.Forms.Label()
        Me.txtEinfügeText = New System.Windows.Forms.TextBox()
        Me.btnHinzufügen = New System.Windows.Forms.Button()
        CType(Me.dgvDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.bnNavigationsleiste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bnNavigationsleiste.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvDaten
        '
        Me.dgvDaten.AccessibleName = ""
        Me.dgvDaten.AllowUserToAddRows = False
        Me.dgvDaten.AllowUserToDeleteRows = False
        Me.dgvDaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvDaten.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDaten.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvDaten.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.dgvDaten.bds = Nothing
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDaten.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDaten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDaten.DBDaten = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDaten.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDaten.Location = New System.Drawing.Point(0, 0)
        Me.dgvDaten.MultiSelect = False
        Me.dgvDaten.Name = "dgvDaten"
        Me.dgvDaten.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDaten.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDaten.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDaten.RowTemplate.Height = 30
        Me.dgvDaten.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDaten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDaten.Size = New System.Drawing.Size(1030, 200)
        Me.dgvDaten.TabIndex = 44
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.bnNavigationsleiste)
        Me.SplitContainer.Panel1.Controls.Add(Me.dgvDaten)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SplitContainer.Size = New System.Drawing.Size(1030, 569)
        Me.SplitContainer.SplitterDistance = 231
        Me.SplitContainer.TabIndex = 45
        '
        'bnNavigationsleiste
        '
        Me.bnNavigationsleiste.AddNewItem = Nothing
        Me.bnNavigationsleiste.AutoSize = False
        Me.bnNavigationsleiste.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bnNavigationsleiste.CountItem = Me.bnGesamt
        Me.bnNavigationsleiste.DeleteItem = Nothing
        Me.bnNavigationsleiste.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.bnNavigationsleiste.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnNavigationsleiste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnErsterDatensatz, Me.btnVorherigerDatensatz, Me.bnDatensatzNr, Me.bnGesamt, Me.btnNächsterDatensatz, Me.btnLetzterDatensatz, Me.ToolStripSeparator1, Me.Suchtext, Me.btnSuchen, Me.FilterText, Me.btnFiltern, Me.ToolStripSeparator3, Me.btnFilternPlus})
        Me.bnNavigationsleiste.Location = New System.Drawing.Point(0, 200)
        Me.bnNavigationsleiste.MoveFirstItem = Me.btnErsterDatensatz
        Me.bnNavigationsleiste.MoveLastItem = Me.btnLetzterDatensatz
        Me.bnNavigationsleiste.MoveNextItem = Me.btnNächsterDatensatz
        Me.bnNavigationsleiste.MovePreviousItem = Me.btnVorherigerDatensatz
        Me.bnNavigationsleiste.Name = "bnNavigationsleiste"
        Me.bnNavigationsleiste.Padding = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.bnNavigationsleiste.PositionItem = Me.bnDatensatzNr
        Me.bnNavigationsleiste.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bnNavigationsleiste.Size = New System.Drawing.Size(1030, 31)
        Me.bnNavigationsleiste.Stretch = True
        Me.bnNavigationsleiste.TabIndex = 43
        '
        'bnGesamt
        '
        Me.bnGesamt.BackColor = System.Drawing.Color.LightGray
        Me.bnGesamt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.bnGesamt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.bnGesamt.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnGesamt.ForeColor = System.Drawing.Color.DarkBlue
        Me.bnGesamt.Name = "bnGesamt"
        Me.bnGesamt.Size = New System.Drawing.Size(58, 22)
        Me.bnGesamt.Text = "von {0}"
        Me.bnGesamt.ToolTipText = "Die Gesamtanzahl der Elemente."
        '
        'btnErsterDatensatz
        '
        Me.btnErsterDatensatz.AutoSize = False
        Me.btnErsterDatensatz.BackColor = System.Drawing.Color.Silver
        Me.btnErsterDatensatz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnErsterDatensatz.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnErsterDatensatz.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnErsterDatensatz.Image = CType(resources.GetObject("btnErsterDatensatz.Image"), System.Drawing.Image)
        Me.btnErsterDatensatz.Margin = New System.Windows.Forms.Padding(30, 4, 0, 4)
        Me.btnErsterDatensatz.Name = "btnErsterDatensatz"
        Me.btnErsterDatensatz.RightToLeftAutoMirrorImage = True
        Me.btnErsterDatensatz.Size = New System.Drawing.Size(28, 25)
        Me.btnErsterDatensatz.Text = "<<"
        Me.btnErsterDatensatz.ToolTipText = "Erster Datensatz"
        '
        'btnVorherigerDatensatz
        '
        Me.btnVorherigerDatensatz.AutoSize = False
        Me.btnVorherigerDatensatz.BackColor = System.Drawing.Color.Silver
        Me.btnVorherigerDatensatz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnVorherigerDatensatz.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVorherigerDatensatz.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnVorherigerDatensatz.Image = CType(resources.GetObject("btnVorherigerDatensatz.Image"), System.Drawing.Image)
        Me.btnVorherigerDatensatz.Margin = New System.Windows.Forms.Padding(4)
        Me.btnVorherigerDatensatz.Name = "btnVorherigerDatensatz"
        Me.btnVorherigerDatensatz.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.btnVorherigerDatensatz.RightToLeftAutoMirrorImage = True
        Me.btnVorherigerDatensatz.Size = New System.Drawing.Size(28, 25)
        Me.btnVorherigerDatensatz.Text = "<"
        Me.btnVorherigerDatensatz.ToolTipText = "Vorheriger Datensatz"
        '
        'bnDatensatzNr
        '
        Me.bnDatensatzNr.AccessibleName = "Position"
        Me.bnDatensatzNr.AutoSize = False
        Me.bnDatensatzNr.BackColor = System.Drawing.Color.LightGray
        Me.bnDatensatzNr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.bnDatensatzNr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bnDatensatzNr.ForeColor = System.Drawing.Color.DarkBlue
        Me.bnDatensatzNr.Margin = New System.Windows.Forms.Padding(10, 0, 1, 0)
        Me.bnDatensatzNr.Name = "bnDatensatzNr"
        Me.bnDatensatzNr.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.bnDatensatzNr.Size = New System.Drawing.Size(42, 21)
        Me.bnDatensatzNr.Text = "0"
        Me.bnDatensatzNr.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.bnDatensatzNr.ToolTipText = "Aktuelle Position"
        '
        'btnNächsterDatensatz
        '
        Me.btnNächsterDatensatz.AutoSize = False
        Me.btnNächsterDatensatz.BackColor = System.Drawing.Color.Silver
        Me.btnNächsterDatensatz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnNächsterDatensatz.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNächsterDatensatz.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnNächsterDatensatz.Image = CType(resources.GetObject("btnNächsterDatensatz.Image"), System.Drawing.Image)
        Me.btnNächsterDatensatz.Margin = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.btnNächsterDatensatz.Name = "btnNächsterDatensatz"
        Me.btnNächsterDatensatz.RightToLeftAutoMirrorImage = True
        Me.btnNächsterDatensatz.Size = New System.Drawing.Size(23, 25)
        Me.btnNächsterDatensatz.Text = ">"
        Me.btnNächsterDatensatz.ToolTipText = "Nächster Datensatz"
        '
        'btnLetzterDatensatz
        '
        Me.btnLetzterDatensatz.AutoSize = False
        Me.btnLetzterDatensatz.BackColor = System.Drawing.Color.Silver
        Me.btnLetzterDatensatz.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnLetzterDatensatz.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLetzterDatensatz.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnLetzterDatensatz.Image = CType(resources.GetObject("btnLetzterDatensatz.Image"), System.Drawing.Image)
        Me.btnLetzterDatensatz.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnLetzterDatensatz.Name = "btnLetzterDatensatz"
        Me.btnLetzterDatensatz.RightToLeftAutoMirrorImage = True
        Me.btnLetzterDatensatz.Size = New System.Drawing.Size(28, 25)
        Me.btnLetzterDatensatz.Text = ">>"
        Me.btnLetzterDatensatz.ToolTipText = "letzter Datensatz"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(30, 0, 30, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Suchtext
        '
        Me.Suchtext.Name = "Suchtext"
        Me.Suchtext.Size = New System.Drawing.Size(100, 25)
        Me.Suchtext.ToolTipText = "Hier bitte den Text eingeben, nachdem in der ersten Spalte gesucht werden soll."
        '
        'btnSuchen
        '
        Me.btnSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSuchen.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnSuchen.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnSuchen.Image = CType(resources.GetObject("btnSuchen.Image"), System.Drawing.Image)
        Me.btnSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(58, 22)
        Me.btnSuchen.Text = "suchen"
        Me.btnSuchen.ToolTipText = "Suche starten"
        '
        'FilterText
        '
        Me.FilterText.Margin = New System.Windows.Forms.Padding(30, 0, 1, 0)
        Me.FilterText.Name = "FilterText"
        Me.FilterText.Size = New System.Drawing.Size(100, 25)
        Me.FilterText.ToolTipText = "Bitte geben Sie hier das Wort oder den Teil eines Wortes ein, nach dem gefiltert " & _
            "werden soll."
        '
        'btnFiltern
        '
        Me.btnFiltern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFiltern.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnFiltern.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnFiltern.Image = CType(resources.GetObject("btnFiltern.Image"), System.Drawing.Image)
        Me.btnFiltern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFiltern.Name = "btnFiltern"
        Me.btnFiltern.Size = New System.Drawing.Size(51, 22)
        Me.btnFiltern.Text = "filtern"
        Me.btnFiltern.ToolTipText = "Suche starten"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnFilternPlus
        '
        Me.btnFilternPlus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnFilternPlus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnFilternPlus.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnFilternPlus.Image = CType(resources.GetObject("btnFilternPlus.Image"), System.Drawing.Image)
        Me.btnFilternPlus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFilternPlus.Name = "btnFilternPlus"
        Me.btnFilternPlus.Size = New System.Drawing.Size(78, 22)
        Me.btnFilternPlus.Text = "FilternPlus"
        Me.btnFilternPlus.ToolTipText = "Suche starten"
        '
        'lblEingabeZeile
        '
        Me.lblEingabeZeile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEingabeZeile.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblEingabeZeile.Location = New System.Drawing.Point(1, 3)
        Me.lblEingabeZeile.Name = "lblEingabeZeile"
        Me.lblEingabeZeile.Size = New System.Drawing.Size(125, 45)
        Me.lblEingabeZeile.TabIndex = 1000
        Me.lblEingabeZeile.Text = "Neuer Wert:"
        Me.lblEingabeZeile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEinfügeText
        '
        Me.txtEinfügeText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEinfügeText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEinfügeText.Location = New System.Drawing.Point(132, 16)
        Me.txtEinfügeText.Name = "txtEinfügeText"
        Me.txtEinfügeText.Size = New System.Drawing.Size(797, 21)
        Me.txtEinfügeText.TabIndex = 1001
        '
        'btnHinzufügen
        '
        Me.btnHinzufügen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHinzufügen.BackgroundImage = CType(resources.GetObject("btnHinzufügen.BackgroundImage"), System.Drawing.Image)
        Me.btnHinzufügen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHinzufügen.Enabled = False
        Me.btnHinzufügen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnHinzufügen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHinzufügen.ForeColor = System.Drawing.Color.Yellow
        Me.btnHinzufügen.Location = New System.Drawing.Point(942, 14)
        Me.btnHinzufügen.Name = "btnHinzufügen"
        Me.btnHinzufügen.Size = New System.Drawing.Size(80, 23)
        Me.btnHinzufügen.TabIndex = 1007
        Me.btnHinzufügen.Text = "Hinzufügen"
        Me.btnHinzufügen.UseVisualStyleBackColor = True
        '
        'Datenfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1030, 614)
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.txtEinfügeText)
        Me.Controls.Add(Me.lblEingabeZeile)
        Me.Controls.Add(Me.btnHinzufügen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = True
        Me.Name = "Datenfenster"
        Me.Text = "Datenfenster"
        Me.Controls.SetChildIndex(Me.btnHinzufügen, 0)
        Me.Controls.SetChildIndex(Me.lblEingabeZeile, 0)
        Me.Controls.SetChildIndex(Me.txtEinfügeText, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer, 0)
        CType(Me.dgvDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.bnNavigationsleiste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bnNavigationsleiste.ResumeLayout(False)
        Me.bnNavigationsleiste.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents dgvDaten As Basisklassen.Datenbox
    Protected WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents btnErsterDatensatz As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnVorherigerDatensatz As System.Windows.Forms.ToolStripButton
    Friend WithEvents bnDatensatzNr As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents bnGesamt As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnNächsterDatensatz As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnLetzterDatensatz As System.Windows.Forms.ToolStripButton
    Friend WithEvents bnNavigationsleiste As System.Windows.Forms.BindingNavigator
    Protected Friend WithEvents btnFilternPlus As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents btnSuchen As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents FilterText As System.Windows.Forms.ToolStripTextBox
    Public WithEvents lblEingabeZeile As System.Windows.Forms.Label
    Friend WithEvents txtEinfügeText As System.Windows.Forms.TextBox
    Public WithEvents btnHinzufügen As System.Windows.Forms.Button
    Protected Friend WithEvents Suchtext As System.Windows.Forms.ToolStripTextBox
    Protected Friend WithEvents btnFiltern As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

End Class
