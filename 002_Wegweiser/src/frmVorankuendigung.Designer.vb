<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVorankuendigung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVorankuendigung))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lvwBundesländer = New System.Windows.Forms.ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbLandkreis = New System.Windows.Forms.RadioButton()
        Me.rbRegierung = New System.Windows.Forms.RadioButton()
        Me.lstAdresse = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTelefon = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtEMail = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdRTF = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdWord = New System.Windows.Forms.Button()
        Me.cboAktbaustelle = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lstFirmen = New System.Windows.Forms.ListBox()
        Me.cboBeteiligt = New System.Windows.Forms.ComboBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.SFDVoran = New System.Windows.Forms.SaveFileDialog()
        Me.lvwLandkreise = New System.Windows.Forms.ListView()
        Me.Col1 = New System.Windows.Forms.ColumnHeader()
        Me.lblTtl2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblStand = New System.Windows.Forms.Label()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(9, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Bundesländer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(332, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 14)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Landkreise"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnClose.Location = New System.Drawing.Point(489, 585)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 30)
        Me.btnClose.TabIndex = 29
        Me.btnClose.Text = "Schließen"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lvwBundesländer
        '
        Me.lvwBundesländer.AllowColumnReorder = True
        Me.lvwBundesländer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lvwBundesländer.FullRowSelect = True
        Me.lvwBundesländer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwBundesländer.LabelWrap = False
        Me.lvwBundesländer.Location = New System.Drawing.Point(12, 79)
        Me.lvwBundesländer.MultiSelect = False
        Me.lvwBundesländer.Name = "lvwBundesländer"
        Me.lvwBundesländer.Size = New System.Drawing.Size(304, 242)
        Me.lvwBundesländer.TabIndex = 4
        Me.lvwBundesländer.UseCompatibleStateImageBehavior = False
        Me.lvwBundesländer.View = System.Windows.Forms.View.List
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(9, 339)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 14)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "verantwortliche Stelle"
        '
        'rbLandkreis
        '
        Me.rbLandkreis.AutoSize = True
        Me.rbLandkreis.BackColor = System.Drawing.Color.Transparent
        Me.rbLandkreis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbLandkreis.Location = New System.Drawing.Point(186, 360)
        Me.rbLandkreis.Name = "rbLandkreis"
        Me.rbLandkreis.Size = New System.Drawing.Size(100, 18)
        Me.rbLandkreis.TabIndex = 9
        Me.rbLandkreis.TabStop = True
        Me.rbLandkreis.Text = "Landkreise"
        Me.rbLandkreis.UseVisualStyleBackColor = False
        '
        'rbRegierung
        '
        Me.rbRegierung.AutoSize = True
        Me.rbRegierung.BackColor = System.Drawing.Color.Transparent
        Me.rbRegierung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbRegierung.Location = New System.Drawing.Point(15, 360)
        Me.rbRegierung.Name = "rbRegierung"
        Me.rbRegierung.Size = New System.Drawing.Size(126, 18)
        Me.rbRegierung.TabIndex = 8
        Me.rbRegierung.TabStop = True
        Me.rbRegierung.Text = "Regierungen"
        Me.rbRegierung.UseVisualStyleBackColor = False
        '
        'lstAdresse
        '
        Me.lstAdresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lstAdresse.FormattingEnabled = True
        Me.lstAdresse.ItemHeight = 14
        Me.lstAdresse.Location = New System.Drawing.Point(12, 382)
        Me.lstAdresse.Name = "lstAdresse"
        Me.lstAdresse.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstAdresse.Size = New System.Drawing.Size(304, 74)
        Me.lstAdresse.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(15, 460)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 14)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Telefon:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(169, 460)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 14)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Fax:"
        '
        'txtTelefon
        '
        Me.txtTelefon.BackColor = System.Drawing.SystemColors.Window
        Me.txtTelefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtTelefon.Location = New System.Drawing.Point(12, 477)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.ReadOnly = True
        Me.txtTelefon.Size = New System.Drawing.Size(150, 20)
        Me.txtTelefon.TabIndex = 12
        '
        'txtFax
        '
        Me.txtFax.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtFax.Location = New System.Drawing.Point(166, 477)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.ReadOnly = True
        Me.txtFax.Size = New System.Drawing.Size(150, 20)
        Me.txtFax.TabIndex = 14
        '
        'txtEMail
        '
        Me.txtEMail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.txtEMail.Location = New System.Drawing.Point(12, 517)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.ReadOnly = True
        Me.txtEMail.Size = New System.Drawing.Size(304, 20)
        Me.txtEMail.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(15, 500)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 14)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "E-Mail:"
        '
        'cmdRTF
        '
        Me.cmdRTF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdRTF.Location = New System.Drawing.Point(166, 585)
        Me.cmdRTF.Name = "cmdRTF"
        Me.cmdRTF.Size = New System.Drawing.Size(150, 30)
        Me.cmdRTF.TabIndex = 28
        Me.cmdRTF.Text = "Speichern als RTF"
        Me.ToolTip2.SetToolTip(Me.cmdRTF, "Konvertierung des Formulars in eine RTF-Datei")
        Me.cmdRTF.UseVisualStyleBackColor = True
        Me.cmdRTF.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(332, 339)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(173, 14)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "beteiligte externe Leitungsträger"
        '
        'cmdWord
        '
        Me.cmdWord.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdWord.Location = New System.Drawing.Point(12, 585)
        Me.cmdWord.Name = "cmdWord"
        Me.cmdWord.Size = New System.Drawing.Size(150, 30)
        Me.cmdWord.TabIndex = 27
        Me.cmdWord.Text = "Speichern als RTF"
        Me.ToolTip2.SetToolTip(Me.cmdWord, "Konvertierung des Formulars in eine RTF-Datei")
        Me.cmdWord.UseVisualStyleBackColor = True
        '
        'cboAktbaustelle
        '
        Me.cboAktbaustelle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAktbaustelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cboAktbaustelle.FormattingEnabled = True
        Me.cboAktbaustelle.Location = New System.Drawing.Point(335, 517)
        Me.cboAktbaustelle.Name = "cboAktbaustelle"
        Me.cboAktbaustelle.Size = New System.Drawing.Size(304, 22)
        Me.cboAktbaustelle.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(333, 498)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(125, 14)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Arbeit ausführendes Bauunt"
        '
        'lstFirmen
        '
        Me.lstFirmen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lstFirmen.FormattingEnabled = True
        Me.lstFirmen.ItemHeight = 14
        Me.lstFirmen.Location = New System.Drawing.Point(335, 382)
        Me.lstFirmen.Name = "lstFirmen"
        Me.lstFirmen.Size = New System.Drawing.Size(304, 74)
        Me.lstFirmen.TabIndex = 23
        '
        'cboBeteiligt
        '
        Me.cboBeteiligt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBeteiligt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cboBeteiligt.FormattingEnabled = True
        Me.cboBeteiligt.ItemHeight = 14
        Me.cboBeteiligt.Location = New System.Drawing.Point(335, 358)
        Me.cboBeteiligt.Name = "cboBeteiligt"
        Me.cboBeteiligt.Size = New System.Drawing.Size(304, 22)
        Me.cboBeteiligt.TabIndex = 22
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnDelete.Location = New System.Drawing.Point(489, 463)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(150, 20)
        Me.btnDelete.TabIndex = 24
        Me.btnDelete.Text = "löschen"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'lvwLandkreise
        '
        Me.lvwLandkreise.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Col1})
        Me.lvwLandkreise.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lvwLandkreise.FullRowSelect = True
        Me.lvwLandkreise.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwLandkreise.LabelWrap = False
        Me.lvwLandkreise.Location = New System.Drawing.Point(335, 79)
        Me.lvwLandkreise.MultiSelect = False
        Me.lvwLandkreise.Name = "lvwLandkreise"
        Me.lvwLandkreise.Size = New System.Drawing.Size(304, 242)
        Me.lvwLandkreise.TabIndex = 6
        Me.lvwLandkreise.UseCompatibleStateImageBehavior = False
        Me.lvwLandkreise.View = System.Windows.Forms.View.List
        '
        'Col1
        '
        Me.Col1.Text = "Adressfeld"
        Me.Col1.Width = 145
        '
        'lblTtl2
        '
        Me.lblTtl2.AutoSize = True
        Me.lblTtl2.BackColor = System.Drawing.Color.Transparent
        Me.lblTtl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTtl2.Location = New System.Drawing.Point(10, 11)
        Me.lblTtl2.Name = "lblTtl2"
        Me.lblTtl2.Size = New System.Drawing.Size(137, 19)
        Me.lblTtl2.TabIndex = 0
        Me.lblTtl2.Text = "Vorankündigung"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Panel1.Location = New System.Drawing.Point(559, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(80, 40)
        Me.Panel1.TabIndex = 2
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(525, 12)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(28, 22)
        Me.picF1.TabIndex = 87
        Me.picF1.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(9, 555)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(130, 14)
        Me.LinkLabel1.TabIndex = 88
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Projektleiter des AG / AN"
        '
        'lblStand
        '
        Me.lblStand.AutoSize = True
        Me.lblStand.BackColor = System.Drawing.Color.Transparent
        Me.lblStand.Location = New System.Drawing.Point(169, 555)
        Me.lblStand.Name = "lblStand"
        Me.lblStand.Size = New System.Drawing.Size(41, 14)
        Me.lblStand.TabIndex = 89
        Me.lblStand.Text = "Stand: "
        '
        'frmVorankuendigung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(650, 626)
        Me.Controls.Add(Me.lblStand)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTtl2)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.cboBeteiligt)
        Me.Controls.Add(Me.lstFirmen)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cboAktbaustelle)
        Me.Controls.Add(Me.cmdWord)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmdRTF)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEMail)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.txtTelefon)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstAdresse)
        Me.Controls.Add(Me.rbRegierung)
        Me.Controls.Add(Me.rbLandkreis)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lvwLandkreise)
        Me.Controls.Add(Me.lvwBundesländer)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmVorankuendigung", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmVorankuendigung
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVorankuendigung"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lvwBundesländer As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbLandkreis As System.Windows.Forms.RadioButton
    Friend WithEvents rbRegierung As System.Windows.Forms.RadioButton
    Friend WithEvents lstAdresse As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTelefon As System.Windows.Forms.TextBox
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents txtEMail As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdRTF As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdWord As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboAktbaustelle As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lstFirmen As System.Windows.Forms.ListBox
    Friend WithEvents cboBeteiligt As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents SFDVoran As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lvwLandkreise As System.Windows.Forms.ListView
    Friend WithEvents Col1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblTtl2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblStand As System.Windows.Forms.Label
End Class
