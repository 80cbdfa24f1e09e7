<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.InfoTab = New System.Windows.Forms.TabPage()
        Me.SystemGroup = New System.Windows.Forms.GroupBox()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ComponentsGroup = New System.Windows.Forms.GroupBox()
        Me.ExcelVersionLabel = New System.Windows.Forms.Label()
        Me.WordVersionLabel = New System.Windows.Forms.Label()
        Me.ExcelCaptionLabel = New System.Windows.Forms.Label()
        Me.WordCaptionLabel = New System.Windows.Forms.Label()
        Me.FileGroup = New System.Windows.Forms.GroupBox()
        Me.BitLabel = New System.Windows.Forms.Label()
        Me.EditionValueLabel = New System.Windows.Forms.Label()
        Me.OfficeCaptionLabel = New System.Windows.Forms.Label()
        Me.OsNameLabel = New System.Windows.Forms.Label()
        Me.EditionLabel = New System.Windows.Forms.Label()
        Me.AdminLabel = New System.Windows.Forms.Label()
        Me.DateCaptionLabel = New System.Windows.Forms.Label()
        Me.VersionGroup = New System.Windows.Forms.GroupBox()
        Me.ComponentNoteLabel = New System.Windows.Forms.Label()
        Me.SettingsCaptionLabel = New System.Windows.Forms.Label()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.FileDateLabel = New System.Windows.Forms.Label()
        Me.FileSizeLabel = New System.Windows.Forms.Label()
        Me.OsGroup = New System.Windows.Forms.GroupBox()
        Me.PhoneLabel = New System.Windows.Forms.Label()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.CopyrightCaptionLabel = New System.Windows.Forms.Label()
        Me.CopyrightLabel = New System.Windows.Forms.Label()
        Me.OsEditionCaption = New System.Windows.Forms.Label()
        Me.VersionValueLabel = New System.Windows.Forms.Label()
        Me.VersionCaptionLabel = New System.Windows.Forms.Label()
        Me.OsHeaderLabel = New System.Windows.Forms.Label()
        Me.ComponentsTab = New System.Windows.Forms.TabPage()
        Me.ItemsGrid = New System.Windows.Forms.DataGridView()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ProductCaptionLabel = New System.Windows.Forms.Label()
        Me.SqlTab = New System.Windows.Forms.TabPage()
        Me.SilentRadio = New System.Windows.Forms.RadioButton()
        Me.DbScopeRadio = New System.Windows.Forms.RadioButton()
        Me.SqlCodeLabel = New System.Windows.Forms.Label()
        Me.SqlCodeBox2 = New System.Windows.Forms.TextBox()
        Me.ExecuteSqlButton = New System.Windows.Forms.Button()
        Me.SqlCodeBox = New System.Windows.Forms.TextBox()
        Me.SqlCaptionLabel = New System.Windows.Forms.Label()
        Me.InstallPathLabel = New System.Windows.Forms.Label()
        Me.InstallPathBox = New System.Windows.Forms.TextBox()
        Me.PathCaptionLabel = New System.Windows.Forms.Label()
        Me.MainTabs.SuspendLayout()
        Me.InfoTab.SuspendLayout()
        Me.SystemGroup.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ComponentsGroup.SuspendLayout()
        Me.FileGroup.SuspendLayout()
        Me.VersionGroup.SuspendLayout()
        Me.OsGroup.SuspendLayout()
        Me.ComponentsTab.SuspendLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SqlTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.CloseButton.Location = New System.Drawing.Point(540, 441)
        Me.CloseButton.Name = "btnSchliessen"
        Me.CloseButton.Size = New System.Drawing.Size(151, 31)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "&Schließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.InfoTab)
        Me.MainTabs.Controls.Add(Me.ComponentsTab)
        Me.MainTabs.Controls.Add(Me.SqlTab)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainTabs.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainTabs.ItemSize = New System.Drawing.Size(60, 18)
        Me.MainTabs.Location = New System.Drawing.Point(0, 0)
        Me.MainTabs.Name = "TabAnzeigen"
        Me.MainTabs.Padding = New System.Drawing.Point(113, 3)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(703, 435)
        Me.MainTabs.TabIndex = 0
        '
        'InfoTab
        '
        Me.InfoTab.BackColor = System.Drawing.SystemColors.Window
        Me.InfoTab.Controls.Add(Me.SystemGroup)
        Me.InfoTab.Location = New System.Drawing.Point(4, 22)
        Me.InfoTab.Name = "TabPage1"
        Me.InfoTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InfoTab.Size = New System.Drawing.Size(695, 409)
        Me.InfoTab.TabIndex = 0
        Me.InfoTab.Text = "Info"
        Me.InfoTab.UseVisualStyleBackColor = True
        '
        'SystemGroup
        '
        Me.SystemGroup.BackColor = System.Drawing.Color.Transparent
        Me.SystemGroup.Controls.Add(Me.LogoPicture)
        Me.SystemGroup.Controls.Add(Me.TitleLabel)
        Me.SystemGroup.Controls.Add(Me.ComponentsGroup)
        Me.SystemGroup.Controls.Add(Me.FileGroup)
        Me.SystemGroup.Controls.Add(Me.VersionGroup)
        Me.SystemGroup.Controls.Add(Me.OsGroup)
        Me.SystemGroup.Controls.Add(Me.OsHeaderLabel)
        Me.SystemGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SystemGroup.Location = New System.Drawing.Point(3, 3)
        Me.SystemGroup.Name = "GroupBox6"
        Me.SystemGroup.Size = New System.Drawing.Size(689, 403)
        Me.SystemGroup.TabIndex = 0
        Me.SystemGroup.TabStop = False
        '
        'LogoPicture
        '
        Me.LogoPicture.BackColor = System.Drawing.Color.Transparent
        Me.LogoPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LogoPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(655, 9)
        Me.LogoPicture.Name = "picF1"
        Me.LogoPicture.Size = New System.Drawing.Size(28, 23)
        Me.LogoPicture.TabIndex = 89
        Me.LogoPicture.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.TitleLabel.Location = New System.Drawing.Point(7, 252)
        Me.TitleLabel.Name = "Label3"
        Me.TitleLabel.Size = New System.Drawing.Size(189, 16)
        Me.TitleLabel.TabIndex = 3
        Me.TitleLabel.Text = "Rechnerinformation"
        '
        'ComponentsGroup
        '
        Me.ComponentsGroup.BackColor = System.Drawing.Color.Transparent
        Me.ComponentsGroup.Controls.Add(Me.ExcelVersionLabel)
        Me.ComponentsGroup.Controls.Add(Me.WordVersionLabel)
        Me.ComponentsGroup.Controls.Add(Me.ExcelCaptionLabel)
        Me.ComponentsGroup.Controls.Add(Me.WordCaptionLabel)
        Me.ComponentsGroup.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComponentsGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ComponentsGroup.Location = New System.Drawing.Point(388, 277)
        Me.ComponentsGroup.Name = "GroupBox7"
        Me.ComponentsGroup.Size = New System.Drawing.Size(289, 107)
        Me.ComponentsGroup.TabIndex = 4
        Me.ComponentsGroup.TabStop = False
        Me.ComponentsGroup.Text = "Microsoft Office"
        '
        'ExcelVersionLabel
        '
        Me.ExcelVersionLabel.AutoSize = True
        Me.ExcelVersionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ExcelVersionLabel.ForeColor = System.Drawing.Color.Black
        Me.ExcelVersionLabel.Location = New System.Drawing.Point(97, 53)
        Me.ExcelVersionLabel.Name = "lblExcelVersion"
        Me.ExcelVersionLabel.Size = New System.Drawing.Size(177, 15)
        Me.ExcelVersionLabel.TabIndex = 3
        Me.ExcelVersionLabel.Text = "set_Version(Word, Norm)"
        '
        'WordVersionLabel
        '
        Me.WordVersionLabel.AutoSize = True
        Me.WordVersionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.WordVersionLabel.ForeColor = System.Drawing.Color.Black
        Me.WordVersionLabel.Location = New System.Drawing.Point(97, 25)
        Me.WordVersionLabel.Name = "lblWordVersion"
        Me.WordVersionLabel.Size = New System.Drawing.Size(177, 15)
        Me.WordVersionLabel.TabIndex = 2
        Me.WordVersionLabel.Text = "set_Version(Word, Norm)"
        '
        'ExcelCaptionLabel
        '
        Me.ExcelCaptionLabel.AutoSize = True
        Me.ExcelCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ExcelCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.ExcelCaptionLabel.Location = New System.Drawing.Point(11, 53)
        Me.ExcelCaptionLabel.Name = "Label15"
        Me.ExcelCaptionLabel.Size = New System.Drawing.Size(84, 15)
        Me.ExcelCaptionLabel.TabIndex = 1
        Me.ExcelCaptionLabel.Text = "Schablone:"
        '
        'WordCaptionLabel
        '
        Me.WordCaptionLabel.AutoSize = True
        Me.WordCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.WordCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.WordCaptionLabel.Location = New System.Drawing.Point(11, 25)
        Me.WordCaptionLabel.Name = "Label14"
        Me.WordCaptionLabel.Size = New System.Drawing.Size(84, 15)
        Me.WordCaptionLabel.TabIndex = 0
        Me.WordCaptionLabel.Text = "anwendung:"
        '
        'FileGroup
        '
        Me.FileGroup.BackColor = System.Drawing.Color.Transparent
        Me.FileGroup.Controls.Add(Me.BitLabel)
        Me.FileGroup.Controls.Add(Me.EditionValueLabel)
        Me.FileGroup.Controls.Add(Me.OfficeCaptionLabel)
        Me.FileGroup.Controls.Add(Me.OsNameLabel)
        Me.FileGroup.Controls.Add(Me.EditionLabel)
        Me.FileGroup.Controls.Add(Me.AdminLabel)
        Me.FileGroup.Controls.Add(Me.DateCaptionLabel)
        Me.FileGroup.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.FileGroup.Location = New System.Drawing.Point(9, 275)
        Me.FileGroup.Name = "GroupBox8"
        Me.FileGroup.Size = New System.Drawing.Size(367, 109)
        Me.FileGroup.TabIndex = 3
        Me.FileGroup.TabStop = False
        Me.FileGroup.Text = "rung"
        '
        'BitLabel
        '
        Me.BitLabel.AutoSize = True
        Me.BitLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.BitLabel.ForeColor = System.Drawing.Color.Black
        Me.BitLabel.Location = New System.Drawing.Point(249, 52)
        Me.BitLabel.Name = "lblBit"
        Me.BitLabel.Size = New System.Drawing.Size(52, 15)
        Me.BitLabel.TabIndex = 6
        Me.BitLabel.Text = "Label17"
        Me.BitLabel.Visible = False
        '
        'EditionValueLabel
        '
        Me.EditionValueLabel.AutoSize = True
        Me.EditionValueLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.EditionValueLabel.ForeColor = System.Drawing.Color.Black
        Me.EditionValueLabel.Location = New System.Drawing.Point(113, 77)
        Me.EditionValueLabel.Name = "lblEdition"
        Me.EditionValueLabel.Size = New System.Drawing.Size(45, 15)
        Me.EditionValueLabel.TabIndex = 5
        Me.EditionValueLabel.Text = "Label1"
        '
        'OfficeCaptionLabel
        '
        Me.OfficeCaptionLabel.AutoSize = True
        Me.OfficeCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.OfficeCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.OfficeCaptionLabel.Location = New System.Drawing.Point(11, 77)
        Me.OfficeCaptionLabel.Name = "Label16"
        Me.OfficeCaptionLabel.Size = New System.Drawing.Size(48, 15)
        Me.OfficeCaptionLabel.TabIndex = 4
        Me.OfficeCaptionLabel.Text = "Nutzer:"
        '
        'OsNameLabel
        '
        Me.OsNameLabel.AutoSize = True
        Me.OsNameLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.OsNameLabel.ForeColor = System.Drawing.Color.Black
        Me.OsNameLabel.Location = New System.Drawing.Point(113, 52)
        Me.OsNameLabel.Name = "lblOS"
        Me.OsNameLabel.Size = New System.Drawing.Size(48, 15)
        Me.OsNameLabel.TabIndex = 3
        Me.OsNameLabel.Text = "Label8"
        '
        'EditionLabel
        '
        Me.EditionLabel.AutoSize = True
        Me.EditionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.EditionLabel.ForeColor = System.Drawing.Color.Black
        Me.EditionLabel.Location = New System.Drawing.Point(11, 52)
        Me.EditionLabel.Name = "Label8"
        Me.EditionLabel.Size = New System.Drawing.Size(96, 15)
        Me.EditionLabel.TabIndex = 2
        Me.EditionLabel.Text = "Administrator Berechtigungen:"
        '
        'AdminLabel
        '
        Me.AdminLabel.AutoSize = True
        Me.AdminLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.AdminLabel.ForeColor = System.Drawing.Color.Black
        Me.AdminLabel.Location = New System.Drawing.Point(113, 27)
        Me.AdminLabel.Name = "lblAdmin"
        Me.AdminLabel.Size = New System.Drawing.Size(80, 15)
        Me.AdminLabel.TabIndex = 1
        Me.AdminLabel.Text = "Betriebssystem:"
        '
        'DateCaptionLabel
        '
        Me.DateCaptionLabel.AutoSize = True
        Me.DateCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.DateCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.DateCaptionLabel.Location = New System.Drawing.Point(11, 27)
        Me.DateCaptionLabel.Name = "Label7"
        Me.DateCaptionLabel.Size = New System.Drawing.Size(92, 15)
        Me.DateCaptionLabel.TabIndex = 0
        Me.DateCaptionLabel.Text = "Copyright:"
        '
        'VersionGroup
        '
        Me.VersionGroup.BackColor = System.Drawing.Color.Transparent
        Me.VersionGroup.Controls.Add(Me.PathCaptionLabel)
        Me.VersionGroup.Controls.Add(Me.ComponentNoteLabel)
        Me.VersionGroup.Controls.Add(Me.SettingsCaptionLabel)
        Me.VersionGroup.Controls.Add(Me.FileNameLabel)
        Me.VersionGroup.Controls.Add(Me.FileDateLabel)
        Me.VersionGroup.Controls.Add(Me.FileSizeLabel)
        Me.VersionGroup.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.VersionGroup.Location = New System.Drawing.Point(388, 43)
        Me.VersionGroup.Name = "GroupBox9"
        Me.VersionGroup.Size = New System.Drawing.Size(289, 195)
        Me.VersionGroup.TabIndex = 2
        Me.VersionGroup.TabStop = False
        Me.VersionGroup.Text = "Benutzer"
        '
        'ComponentNoteLabel
        '
        Me.ComponentNoteLabel.AutoSize = True
        Me.ComponentNoteLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ComponentNoteLabel.ForeColor = System.Drawing.Color.Black
        Me.ComponentNoteLabel.Location = New System.Drawing.Point(11, 90)
        Me.ComponentNoteLabel.Name = "Label17"
        Me.ComponentNoteLabel.Size = New System.Drawing.Size(189, 15)
        Me.ComponentNoteLabel.TabIndex = 6
        Me.ComponentNoteLabel.Text = "Ausstattung: Ultimate Edition"
        '
        'SettingsCaptionLabel
        '
        Me.SettingsCaptionLabel.AutoSize = True
        Me.SettingsCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.SettingsCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.SettingsCaptionLabel.Location = New System.Drawing.Point(11, 138)
        Me.SettingsCaptionLabel.Name = "Label10"
        Me.SettingsCaptionLabel.Size = New System.Drawing.Size(121, 15)
        Me.SettingsCaptionLabel.TabIndex = 5
        Me.SettingsCaptionLabel.Text = "Nutzer:"
        '
        'FileNameLabel
        '
        Me.FileNameLabel.AutoSize = True
        Me.FileNameLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FileNameLabel.ForeColor = System.Drawing.Color.Black
        Me.FileNameLabel.Location = New System.Drawing.Point(11, 114)
        Me.FileNameLabel.Name = "Label13"
        Me.FileNameLabel.Size = New System.Drawing.Size(244, 15)
        Me.FileNameLabel.TabIndex = 4
        Me.FileNameLabel.Text = "Label1"
        '
        'FileDateLabel
        '
        Me.FileDateLabel.AutoSize = True
        Me.FileDateLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FileDateLabel.ForeColor = System.Drawing.Color.Black
        Me.FileDateLabel.Location = New System.Drawing.Point(11, 51)
        Me.FileDateLabel.Name = "Label11"
        Me.FileDateLabel.Size = New System.Drawing.Size(247, 30)
        Me.FileDateLabel.TabIndex = 2
        Me.FileDateLabel.Text = "Administrator Berechtigungen:"
        '
        'FileSizeLabel
        '
        Me.FileSizeLabel.AutoSize = True
        Me.FileSizeLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.FileSizeLabel.ForeColor = System.Drawing.Color.Black
        Me.FileSizeLabel.Location = New System.Drawing.Point(11, 27)
        Me.FileSizeLabel.Name = "Label9"
        Me.FileSizeLabel.Size = New System.Drawing.Size(130, 15)
        Me.FileSizeLabel.TabIndex = 0
        Me.FileSizeLabel.Text = "Betriebssystem:"
        '
        'OsGroup
        '
        Me.OsGroup.BackColor = System.Drawing.Color.Transparent
        Me.OsGroup.Controls.Add(Me.InstallPathBox)
        Me.OsGroup.Controls.Add(Me.InstallPathLabel)
        Me.OsGroup.Controls.Add(Me.PhoneLabel)
        Me.OsGroup.Controls.Add(Me.EmailLabel)
        Me.OsGroup.Controls.Add(Me.CopyrightCaptionLabel)
        Me.OsGroup.Controls.Add(Me.CopyrightLabel)
        Me.OsGroup.Controls.Add(Me.OsEditionCaption)
        Me.OsGroup.Controls.Add(Me.VersionValueLabel)
        Me.OsGroup.Controls.Add(Me.VersionCaptionLabel)
        Me.OsGroup.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OsGroup.ForeColor = System.Drawing.Color.MidnightBlue
        Me.OsGroup.Location = New System.Drawing.Point(9, 43)
        Me.OsGroup.Name = "GroupBox10"
        Me.OsGroup.Size = New System.Drawing.Size(367, 195)
        Me.OsGroup.TabIndex = 1
        Me.OsGroup.TabStop = False
        Me.OsGroup.Text = "Anwendung"
        '
        'PhoneLabel
        '
        Me.PhoneLabel.AutoSize = True
        Me.PhoneLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.PhoneLabel.ForeColor = System.Drawing.Color.Black
        Me.PhoneLabel.Location = New System.Drawing.Point(73, 162)
        Me.PhoneLabel.Name = "lblTel"
        Me.PhoneLabel.Size = New System.Drawing.Size(47, 15)
        Me.PhoneLabel.TabIndex = 7
        Me.PhoneLabel.Text = "Label1"
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.EmailLabel.ForeColor = System.Drawing.Color.Black
        Me.EmailLabel.Location = New System.Drawing.Point(73, 138)
        Me.EmailLabel.Name = "lblEmail"
        Me.EmailLabel.Size = New System.Drawing.Size(37, 15)
        Me.EmailLabel.TabIndex = 6
        Me.EmailLabel.Text = "Label"
        '
        'CopyrightCaptionLabel
        '
        Me.CopyrightCaptionLabel.AutoSize = True
        Me.CopyrightCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.CopyrightCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.CopyrightCaptionLabel.Location = New System.Drawing.Point(11, 138)
        Me.CopyrightCaptionLabel.Name = "Label6"
        Me.CopyrightCaptionLabel.Size = New System.Drawing.Size(53, 15)
        Me.CopyrightCaptionLabel.TabIndex = 5
        Me.CopyrightCaptionLabel.Text = "Server:"
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.AutoSize = True
        Me.CopyrightLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.CopyrightLabel.ForeColor = System.Drawing.Color.Black
        Me.CopyrightLabel.Location = New System.Drawing.Point(73, 114)
        Me.CopyrightLabel.Name = "lblCopy"
        Me.CopyrightLabel.Size = New System.Drawing.Size(35, 15)
        Me.CopyrightLabel.TabIndex = 4
        Me.CopyrightLabel.Text = "Copyright-Informationen"
        '
        'OsEditionCaption
        '
        Me.OsEditionCaption.AutoSize = True
        Me.OsEditionCaption.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.OsEditionCaption.ForeColor = System.Drawing.Color.Black
        Me.OsEditionCaption.Location = New System.Drawing.Point(11, 114)
        Me.OsEditionCaption.Name = "Label5"
        Me.OsEditionCaption.Size = New System.Drawing.Size(62, 15)
        Me.OsEditionCaption.TabIndex = 3
        Me.OsEditionCaption.Text = "Computer Name:"
        '
        'VersionValueLabel
        '
        Me.VersionValueLabel.AutoSize = True
        Me.VersionValueLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.VersionValueLabel.ForeColor = System.Drawing.Color.Black
        Me.VersionValueLabel.Location = New System.Drawing.Point(73, 27)
        Me.VersionValueLabel.Name = "lblVers"
        Me.VersionValueLabel.Size = New System.Drawing.Size(48, 15)
        Me.VersionValueLabel.TabIndex = 2
        Me.VersionValueLabel.Text = "?"
        '
        'VersionCaptionLabel
        '
        Me.VersionCaptionLabel.AutoSize = True
        Me.VersionCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.VersionCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.VersionCaptionLabel.Location = New System.Drawing.Point(11, 27)
        Me.VersionCaptionLabel.Name = "Label2"
        Me.VersionCaptionLabel.Size = New System.Drawing.Size(51, 15)
        Me.VersionCaptionLabel.TabIndex = 1
        Me.VersionCaptionLabel.Text = "Tel.: 01234 - "
        '
        'OsHeaderLabel
        '
        Me.OsHeaderLabel.AutoSize = True
        Me.OsHeaderLabel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OsHeaderLabel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.OsHeaderLabel.Location = New System.Drawing.Point(8, 20)
        Me.OsHeaderLabel.Name = "Label4"
        Me.OsHeaderLabel.Size = New System.Drawing.Size(177, 16)
        Me.OsHeaderLabel.TabIndex = 0
        Me.OsHeaderLabel.Text = "Programminformation:"
        '
        'ComponentsTab
        '
        Me.ComponentsTab.BackColor = System.Drawing.Color.Transparent
        Me.ComponentsTab.Controls.Add(Me.ItemsGrid)
        Me.ComponentsTab.Controls.Add(Me.ExportButton)
        Me.ComponentsTab.Controls.Add(Me.ProductCaptionLabel)
        Me.ComponentsTab.Location = New System.Drawing.Point(4, 22)
        Me.ComponentsTab.Name = "TabPage2"
        Me.ComponentsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ComponentsTab.Size = New System.Drawing.Size(695, 409)
        Me.ComponentsTab.TabIndex = 1
        Me.ComponentsTab.Text = "Komponenten"
        Me.ComponentsTab.UseVisualStyleBackColor = True
        '
        'ItemsGrid
        '
        Me.ItemsGrid.AllowUserToAddRows = False
        Me.ItemsGrid.AllowUserToDeleteRows = False
        Me.ItemsGrid.BackgroundColor = System.Drawing.SystemColors.Window
        Me.ItemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemsGrid.Enabled = False
        Me.ItemsGrid.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.ItemsGrid.Location = New System.Drawing.Point(11, 47)
        Me.ItemsGrid.Margin = New System.Windows.Forms.Padding(5)
        Me.ItemsGrid.MultiSelect = False
        Me.ItemsGrid.Name = "dgvKomponenten"
        Me.ItemsGrid.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemsGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.ItemsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ItemsGrid.Size = New System.Drawing.Size(675, 280)
        Me.ItemsGrid.TabIndex = 1
        '
        'ExportButton
        '
        Me.ExportButton.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ExportButton.Location = New System.Drawing.Point(536, 335)
        Me.ExportButton.Name = "btnText"
        Me.ExportButton.Size = New System.Drawing.Size(151, 31)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = "Kopie als Text"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'ProductCaptionLabel
        '
        Me.ProductCaptionLabel.AutoSize = True
        Me.ProductCaptionLabel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ProductCaptionLabel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.ProductCaptionLabel.Location = New System.Drawing.Point(8, 20)
        Me.ProductCaptionLabel.Name = "Label1"
        Me.ProductCaptionLabel.Size = New System.Drawing.Size(250, 16)
        Me.ProductCaptionLabel.TabIndex = 0
        Me.ProductCaptionLabel.Text = "PC 32-bit / 64-bit ~ verschiedene "
        '
        'SqlTab
        '
        Me.SqlTab.Controls.Add(Me.SilentRadio)
        Me.SqlTab.Controls.Add(Me.DbScopeRadio)
        Me.SqlTab.Controls.Add(Me.SqlCodeLabel)
        Me.SqlTab.Controls.Add(Me.SqlCodeBox2)
        Me.SqlTab.Controls.Add(Me.ExecuteSqlButton)
        Me.SqlTab.Controls.Add(Me.SqlCodeBox)
        Me.SqlTab.Controls.Add(Me.SqlCaptionLabel)
        Me.SqlTab.Location = New System.Drawing.Point(4, 22)
        Me.SqlTab.Name = "TabPage3"
        Me.SqlTab.Size = New System.Drawing.Size(695, 409)
        Me.SqlTab.TabIndex = 2
        Me.SqlTab.Text = "Aktionen"
        Me.SqlTab.UseVisualStyleBackColor = True
        '
        'SilentRadio
        '
        Me.SilentRadio.AutoCheck = False
        Me.SilentRadio.AutoSize = True
        Me.SilentRadio.CausesValidation = False
        Me.SilentRadio.Checked = True
        Me.SilentRadio.Enabled = False
        Me.SilentRadio.Location = New System.Drawing.Point(457, 196)
        Me.SilentRadio.Name = "rbSilent"
        Me.SilentRadio.Size = New System.Drawing.Size(57, 19)
        Me.SilentRadio.TabIndex = 8
        Me.SilentRadio.TabStop = True
        Me.SilentRadio.Text = "DBCC"
        Me.SilentRadio.UseVisualStyleBackColor = True
        Me.SilentRadio.Visible = False
        '
        'DbScopeRadio
        '
        Me.DbScopeRadio.AutoSize = True
        Me.DbScopeRadio.CausesValidation = False
        Me.DbScopeRadio.Checked = True
        Me.DbScopeRadio.Enabled = False
        Me.DbScopeRadio.Location = New System.Drawing.Point(536, 196)
        Me.DbScopeRadio.Name = "rbDbScope"
        Me.DbScopeRadio.Size = New System.Drawing.Size(129, 19)
        Me.DbScopeRadio.TabIndex = 7
        Me.DbScopeRadio.TabStop = True
        Me.DbScopeRadio.Text = "Silent (/s) - Install"
        Me.DbScopeRadio.UseVisualStyleBackColor = True
        Me.DbScopeRadio.Visible = False
        '
        'SqlCodeLabel
        '
        Me.SqlCodeLabel.AutoSize = True
        Me.SqlCodeLabel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SqlCodeLabel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SqlCodeLabel.Location = New System.Drawing.Point(8, 201)
        Me.SqlCodeLabel.Name = "Label19"
        Me.SqlCodeLabel.Size = New System.Drawing.Size(317, 16)
        Me.SqlCodeLabel.TabIndex = 6
        Me.SqlCodeLabel.Text = "Installationspfade für Standardanwendungen"
        '
        'SqlCodeBox2
        '
        Me.SqlCodeBox2.AcceptsReturn = True
        Me.SqlCodeBox2.Location = New System.Drawing.Point(11, 222)
        Me.SqlCodeBox2.Multiline = True
        Me.SqlCodeBox2.Name = "txtSqlCode2"
        Me.SqlCodeBox2.ReadOnly = True
        Me.SqlCodeBox2.Size = New System.Drawing.Size(675, 140)
        Me.SqlCodeBox2.TabIndex = 5
        '
        'ExecuteSqlButton
        '
        Me.ExecuteSqlButton.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ExecuteSqlButton.Location = New System.Drawing.Point(536, 367)
        Me.ExecuteSqlButton.Name = "btnDoSqlCode"
        Me.ExecuteSqlButton.Size = New System.Drawing.Size(151, 31)
        Me.ExecuteSqlButton.TabIndex = 4
        Me.ExecuteSqlButton.Text = "SQL-Code ausführen"
        Me.ExecuteSqlButton.UseVisualStyleBackColor = True
        '
        'SqlCodeBox
        '
        Me.SqlCodeBox.AcceptsReturn = True
        Me.SqlCodeBox.Location = New System.Drawing.Point(11, 39)
        Me.SqlCodeBox.Multiline = True
        Me.SqlCodeBox.Name = "txtSqlCode"
        Me.SqlCodeBox.Size = New System.Drawing.Size(675, 140)
        Me.SqlCodeBox.TabIndex = 3
        '
        'SqlCaptionLabel
        '
        Me.SqlCaptionLabel.AutoSize = True
        Me.SqlCaptionLabel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SqlCaptionLabel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.SqlCaptionLabel.Location = New System.Drawing.Point(8, 20)
        Me.SqlCaptionLabel.Name = "Label27"
        Me.SqlCaptionLabel.Size = New System.Drawing.Size(271, 16)
        Me.SqlCaptionLabel.TabIndex = 2
        Me.SqlCaptionLabel.Text = "SQL-Codierung für Datenbearbeitung"
        '
        'InstallPathLabel
        '
        Me.InstallPathLabel.AutoSize = True
        Me.InstallPathLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.InstallPathLabel.ForeColor = System.Drawing.Color.Black
        Me.InstallPathLabel.Location = New System.Drawing.Point(11, 53)
        Me.InstallPathLabel.Name = "lblInstPath"
        Me.InstallPathLabel.Size = New System.Drawing.Size(138, 15)
        Me.InstallPathLabel.TabIndex = 8
        Me.InstallPathLabel.Text = "Codierung für SQL:"
        '
        'InstallPathBox
        '
        Me.InstallPathBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.InstallPathBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InstallPathBox.Location = New System.Drawing.Point(14, 71)
        Me.InstallPathBox.Multiline = True
        Me.InstallPathBox.Name = "txtInstPath"
        Me.InstallPathBox.ReadOnly = True
        Me.InstallPathBox.Size = New System.Drawing.Size(340, 38)
        Me.InstallPathBox.TabIndex = 9
        '
        'PathCaptionLabel
        '
        Me.PathCaptionLabel.AutoSize = True
        Me.PathCaptionLabel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.PathCaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.PathCaptionLabel.Location = New System.Drawing.Point(11, 162)
        Me.PathCaptionLabel.Name = "Label12"
        Me.PathCaptionLabel.Size = New System.Drawing.Size(143, 15)
        Me.PathCaptionLabel.TabIndex = 7
        Me.PathCaptionLabel.Text = "Installationsverzeichnis:"
        '
        'frmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(703, 483)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.CloseButton)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmInfo", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmInfo
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.ShowInTaskbar = False
        Me.Text = "Info des Wegweiser-Programmes"
        Me.MainTabs.ResumeLayout(False)
        Me.InfoTab.ResumeLayout(False)
        Me.SystemGroup.ResumeLayout(False)
        Me.SystemGroup.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ComponentsGroup.ResumeLayout(False)
        Me.ComponentsGroup.PerformLayout()
        Me.FileGroup.ResumeLayout(False)
        Me.FileGroup.PerformLayout()
        Me.VersionGroup.ResumeLayout(False)
        Me.VersionGroup.PerformLayout()
        Me.OsGroup.ResumeLayout(False)
        Me.OsGroup.PerformLayout()
        Me.ComponentsTab.ResumeLayout(False)
        Me.ComponentsTab.PerformLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SqlTab.ResumeLayout(False)
        Me.SqlTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CloseButton As Button
    Friend WithEvents MainTabs As TabControl
    Friend WithEvents InfoTab As TabPage
    Friend WithEvents SystemGroup As GroupBox
    Friend WithEvents TitleLabel As Label
    Friend WithEvents ComponentsGroup As GroupBox
    Friend WithEvents FileGroup As GroupBox
    Friend WithEvents VersionGroup As GroupBox
    Friend WithEvents OsGroup As GroupBox
    Friend WithEvents OsHeaderLabel As Label
    Friend WithEvents ComponentsTab As TabPage
    Friend WithEvents OsEditionCaption As Label
    Friend WithEvents VersionValueLabel As Label
    Friend WithEvents VersionCaptionLabel As Label
    Friend WithEvents PhoneLabel As Label
    Friend WithEvents EmailLabel As Label
    Friend WithEvents CopyrightCaptionLabel As Label
    Friend WithEvents CopyrightLabel As Label
    Friend WithEvents DateCaptionLabel As Label
    Friend WithEvents OsNameLabel As Label
    Friend WithEvents EditionLabel As Label
    Friend WithEvents AdminLabel As Label
    Friend WithEvents FileNameLabel As Label
    Friend WithEvents FileDateLabel As Label
    Friend WithEvents FileSizeLabel As Label
    Friend WithEvents WordVersionLabel As Label
    Friend WithEvents ExcelCaptionLabel As Label
    Friend WithEvents WordCaptionLabel As Label
    Friend WithEvents ExcelVersionLabel As Label
    Friend WithEvents EditionValueLabel As Label
    Friend WithEvents OfficeCaptionLabel As Label
    Friend WithEvents ProductCaptionLabel As Label
    Friend WithEvents ExportButton As Button
    Friend WithEvents ItemsGrid As DataGridView
    Friend WithEvents BitLabel As Label
    Friend WithEvents LogoPicture As PictureBox
    Friend WithEvents SettingsCaptionLabel As Label
    Friend WithEvents ComponentNoteLabel As Label
    Friend WithEvents SqlTab As TabPage
    Friend WithEvents ExecuteSqlButton As Button
    Friend WithEvents SqlCodeBox As TextBox
    Friend WithEvents SqlCaptionLabel As Label
    Friend WithEvents SqlCodeLabel As Label
    Friend WithEvents SqlCodeBox2 As TextBox
    Friend WithEvents DbScopeRadio As RadioButton
    Friend WithEvents SilentRadio As RadioButton
    Friend WithEvents InstallPathBox As TextBox
    Friend WithEvents InstallPathLabel As Label
    Friend WithEvents PathCaptionLabel As Label
End Class
