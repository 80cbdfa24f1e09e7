Partial Public Class frmSqlServerAuswahl

    ' Controls the code pieces name (Handles clauses and bodies) that no other piece declares.
    Friend WithEvents ActivateLicenseButton As Button
    Friend WithEvents CheckAmsButton As Button
    Friend WithEvents CheckConnectionButton As Button
    Friend WithEvents ChooseDataDirButton As Button
    Friend WithEvents ClearAmsButton As Button
    Friend WithEvents FilmHelpButton As Button
    Friend WithEvents HelpMenuItem As ToolStripMenuItem
    Friend WithEvents InfoButton As Button
    Friend WithEvents LicenseKeyButton As Button
    Friend WithEvents ReservedButton As Button
    Friend WithEvents ResetPathButton As Button
    Friend WithEvents ShowHelpButton As Button
    Friend WithEvents SupportMailButton As Button
    Friend WithEvents TakeOverButton As Button
    Friend WithEvents btnSqlVgb As Button
    Friend WithEvents btnWwDBErstellen As Button

    ' The designer code the constructor (frmSqlServerAuswahl.vb) calls, written with the live control set
    ' (frmSqlServerAuswahl.designer.vb, .Load.vb and the fields above); the older fields of frmSqlServerAuswahl.vb
    ' line up one to one with it and give the pages: server/connection, licences, AMS, SQL code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.ToolTipHelp = New ToolTip(Me._components)
        Me.HelpMenuItem = New ToolStripMenuItem With {.Text = "Hilfe", .Name = "HelpMenuItem"}
        Dim formMenu As New ContextMenuStrip(Me._components)
        formMenu.Items.Add(Me.HelpMenuItem)

        ' Page 1: SQL Server and database
        Me.ServerLabel = New Label With {.Location = New Point(10, 24), .Size = New Size(110, 18), .Text = "SQL-Server", .Name = "ServerLabel"}
        Me.ServerTextBox = New TextBox With {.Location = New Point(125, 21), .Size = New Size(220, 20), .Name = "ServerTextBox"}
        Me.DatabaseLabel = New Label With {.Location = New Point(10, 50), .Size = New Size(110, 18), .Text = "Instanz", .Name = "DatabaseLabel"}
        Me.DatabaseTextBox = New TextBox With {.Location = New Point(125, 47), .Size = New Size(220, 20), .Name = "DatabaseTextBox"}
        Me.TestButton = New Button With {.Location = New Point(125, 75), .Size = New Size(105, 25), .Text = "Anzeigen", .Name = "TestButton"}
        Me.btnSqlVgb = New Button With {.Location = New Point(240, 75), .Size = New Size(105, 25), .Text = "Server suchen", .Name = "btnSqlVgb"}
        Me.ConnectionGroup = New GroupBox With {.Location = New Point(8, 8), .Size = New Size(355, 110), .Text = "Server", .Name = "ConnectionGroup"}
        Me.ConnectionGroup.Controls.AddRange(New Control() {ServerLabel, ServerTextBox, DatabaseLabel, DatabaseTextBox, TestButton, btnSqlVgb})
        Me.UserNameLabel = New Label With {.Location = New Point(10, 24), .Size = New Size(110, 18), .Text = "Anmeldename", .Name = "UserNameLabel"}
        Me.UserNameTextBox = New TextBox With {.Location = New Point(125, 21), .Size = New Size(220, 20), .Name = "UserNameTextBox"}
        Me.PasswordLabel = New Label With {.Location = New Point(10, 50), .Size = New Size(110, 18), .Text = "Kennwort", .Name = "PasswordLabel"}
        Me.PasswordTextBox = New TextBox With {.Location = New Point(125, 47), .Size = New Size(220, 20), .UseSystemPasswordChar = True, .Name = "PasswordTextBox"}
        Me.RefreshButton = New Button With {.Location = New Point(125, 75), .Size = New Size(105, 25), .Text = "Testen", .Name = "RefreshButton"}
        Me.CheckConnectionButton = New Button With {.Location = New Point(240, 75), .Size = New Size(105, 25), .Text = "Verbindung", .Name = "CheckConnectionButton"}
        Me.AuthGroup = New GroupBox With {.Location = New Point(373, 8), .Size = New Size(355, 110), .Text = "Anmeldung", .Name = "AuthGroup"}
        Me.AuthGroup.Controls.AddRange(New Control() {UserNameLabel, UserNameTextBox, PasswordLabel, PasswordTextBox, RefreshButton, CheckConnectionButton})
        Me.DatabaseGrid = New DataGridView With {.Location = New Point(8, 126), .Size = New Size(720, 190), .AllowUserToAddRows = False, .ReadOnly = True, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .Name = "DatabaseGrid"}
        Me.InfoLabel = New Label With {.Location = New Point(8, 322), .Size = New Size(470, 18), .Name = "InfoLabel"}
        Me.UserLabel = New Label With {.Location = New Point(8, 342), .Size = New Size(470, 18), .Name = "UserLabel"}
        Me.ServerHintLabel = New Label With {.Location = New Point(8, 362), .Size = New Size(470, 30), .Name = "ServerHintLabel"}
        Me.TakeOverButton = New Button With {.Location = New Point(488, 322), .Size = New Size(115, 25), .Text = "Übernehmen", .Name = "TakeOverButton"}
        Me.BrowseButton = New Button With {.Location = New Point(613, 322), .Size = New Size(115, 25), .Text = "Durchsuchen", .Name = "BrowseButton"}
        Me.btnWwDBErstellen = New Button With {.Location = New Point(488, 352), .Size = New Size(240, 25), .Text = "Datenbank erstellen", .Name = "btnWwDBErstellen"}
        Me.ChooseDataDirButton = New Button With {.Location = New Point(488, 382), .Size = New Size(115, 25), .Text = "Datenordner", .Name = "ChooseDataDirButton"}
        Me.ResetPathButton = New Button With {.Location = New Point(613, 382), .Size = New Size(115, 25), .Text = "Pfad zurücksetzen", .Name = "ResetPathButton"}
        Me.ServerCountCaptionLabel = New Label With {.Location = New Point(10, 22), .Size = New Size(120, 18), .Text = "Server", .Name = "ServerCountCaptionLabel"}
        Me.ServerNameLabel = New Label With {.Location = New Point(135, 22), .Size = New Size(200, 18), .Name = "ServerNameLabel"}
        Me.ServerStatusButton = New Button With {.Location = New Point(340, 18), .Size = New Size(90, 25), .Text = "Status", .Name = "ServerStatusButton"}
        Me.ShowLogOutButton = New Button With {.Location = New Point(435, 18), .Size = New Size(90, 25), .Text = "Abmeldungen", .Name = "ShowLogOutButton"}
        Me.CameraPictureBox = New PictureBox With {.Location = New Point(530, 16), .Size = New Size(28, 28), .SizeMode = PictureBoxSizeMode.Zoom, .Name = "CameraPictureBox"}
        Me.MultiServerGroupBox = New GroupBox With {.Location = New Point(8, 396), .Size = New Size(470, 52), .Text = "Mehrere Server", .Visible = False, .Name = "MultiServerGroupBox"}
        Me.MultiServerGroupBox.Controls.AddRange(New Control() {ServerCountCaptionLabel, ServerNameLabel, ServerStatusButton, ShowLogOutButton, CameraPictureBox})
        Me.ServerTabPage = New TabPage With {.Text = "SQL-Server", .Name = "ServerTabPage"}
        Me.ServerTabPage.Controls.AddRange(New Control() {ConnectionGroup, AuthGroup, DatabaseGrid, InfoLabel, UserLabel, ServerHintLabel, TakeOverButton, BrowseButton, btnWwDBErstellen, ChooseDataDirButton, ResetPathButton, MultiServerGroupBox})

        ' Page 2: licences
        Me.ResultsGrid = New DataGridView With {.Location = New Point(8, 8), .Size = New Size(720, 250), .AllowUserToAddRows = False, .ReadOnly = True, .Name = "ResultsGrid"}
        Me.StatusLabel = New Label With {.Location = New Point(10, 24), .Size = New Size(300, 18), .Name = "StatusLabel"}
        Me.ClearButton = New Button With {.Location = New Point(320, 20), .Size = New Size(120, 25), .Text = "Schlüssel ändern", .Name = "ClearButton"}
        Me.LicenseKeyButton = New Button With {.Location = New Point(450, 20), .Size = New Size(120, 25), .Text = "Schlüssel prüfen", .Name = "LicenseKeyButton"}
        Me.ActivateLicenseButton = New Button With {.Location = New Point(580, 20), .Size = New Size(125, 25), .Text = "Freischalten", .Name = "ActivateLicenseButton"}
        Me.ResultsGroup = New GroupBox With {.Location = New Point(8, 266), .Size = New Size(720, 56), .Text = "Lizenzschlüssel", .Name = "ResultsGroup"}
        Me.ResultsGroup.Controls.AddRange(New Control() {StatusLabel, ClearButton, LicenseKeyButton, ActivateLicenseButton})
        Me.PortLabel = New Label With {.Location = New Point(8, 334), .Size = New Size(150, 18), .Text = "Lizenzen", .Name = "PortLabel"}
        Me.HostLabel = New Label With {.Location = New Point(160, 334), .Size = New Size(60, 18), .Name = "HostLabel"}
        Me.TimeoutLabel = New Label With {.Location = New Point(8, 358), .Size = New Size(150, 18), .Text = "Lizenzen (Server)", .Name = "TimeoutLabel"}
        Me.LicenseCountLabel = New Label With {.Location = New Point(160, 358), .Size = New Size(60, 18), .Name = "LicenseCountLabel"}
        Me.ChangeMaxLicensesButton = New Button With {.Location = New Point(230, 354), .Size = New Size(140, 25), .Text = "Schlüssel kopieren", .Name = "ChangeMaxLicensesButton"}
        Me.SupportMailButton = New Button With {.Location = New Point(588, 354), .Size = New Size(140, 25), .Text = "Support", .Name = "SupportMailButton"}
        Me.AuthTabPage = New TabPage With {.Text = "Lizenzen", .Name = "AuthTabPage"}
        Me.AuthTabPage.Controls.AddRange(New Control() {ResultsGrid, ResultsGroup, PortLabel, HostLabel, TimeoutLabel, LicenseCountLabel, ChangeMaxLicensesButton, SupportMailButton})

        ' Page 3: AMS number (five boxes) and AMS path
        Me.VersionLabel = New Label With {.Location = New Point(10, 22), .Size = New Size(700, 18), .Text = "AMS-Nummer", .Name = "VersionLabel"}
        Me.NameTextBox = New TextBox With {.Location = New Point(10, 46), .Size = New Size(60, 20), .MaxLength = 5, .Name = "NameTextBox"}
        Me.DatabaseNameLabel = New Label With {.Location = New Point(72, 49), .Size = New Size(12, 18), .Text = "-", .Name = "DatabaseNameLabel"}
        Me.HostTextBox = New TextBox With {.Location = New Point(86, 46), .Size = New Size(30, 20), .MaxLength = 2, .Name = "HostTextBox"}
        Me.FilterLabel = New Label With {.Location = New Point(118, 49), .Size = New Size(12, 18), .Text = ".", .Name = "FilterLabel"}
        Me.FilterTextBox = New TextBox With {.Location = New Point(132, 46), .Size = New Size(30, 20), .MaxLength = 2, .Name = "FilterTextBox"}
        Me.FooterLabel = New Label With {.Location = New Point(164, 49), .Size = New Size(12, 18), .Text = "-", .Name = "FooterLabel"}
        Me.TimeoutTextBox = New TextBox With {.Location = New Point(178, 46), .Size = New Size(60, 20), .MaxLength = 5, .Name = "TimeoutTextBox"}
        Me.DescriptionLabel = New Label With {.Location = New Point(240, 49), .Size = New Size(12, 18), .Text = "/", .Name = "DescriptionLabel"}
        Me.PortTextBox = New TextBox With {.Location = New Point(254, 46), .Size = New Size(30, 20), .MaxLength = 2, .Name = "PortTextBox"}
        Me.CheckAmsButton = New Button With {.Location = New Point(300, 44), .Size = New Size(90, 25), .Text = "Prüfen", .Name = "CheckAmsButton"}
        Me.ClearAmsButton = New Button With {.Location = New Point(395, 44), .Size = New Size(90, 25), .Text = "Leeren", .Name = "ClearAmsButton"}
        Me.HelpButton = New Button With {.Location = New Point(490, 44), .Size = New Size(90, 25), .Text = "Zurücksetzen", .Name = "HelpButton"}
        Me.ExitButton = New Button With {.Location = New Point(585, 44), .Size = New Size(90, 25), .Text = "Pfad prüfen", .Name = "ExitButton"}
        Me.NoteLabel = New Label With {.Location = New Point(10, 76), .Size = New Size(700, 30), .Name = "NoteLabel"}
        Me.DetailsGroup = New GroupBox With {.Location = New Point(8, 8), .Size = New Size(720, 112), .Text = "AMS", .Name = "DetailsGroup"}
        Me.DetailsGroup.Controls.AddRange(New Control() {VersionLabel, NameTextBox, DatabaseNameLabel, HostTextBox, FilterLabel, FilterTextBox, FooterLabel, TimeoutTextBox, DescriptionLabel, PortTextBox, CheckAmsButton, ClearAmsButton, HelpButton, ExitButton, NoteLabel})
        Me.AmsPathTextBox = New TextBox With {.Location = New Point(10, 24), .Size = New Size(480, 20), .ReadOnly = True, .Name = "AmsPathTextBox"}
        Me.SetAmsPathButton = New Button With {.Location = New Point(500, 21), .Size = New Size(100, 25), .Text = "Pfad wählen", .Name = "SetAmsPathButton"}
        Me.ResetAmsPathButton = New Button With {.Location = New Point(610, 21), .Size = New Size(100, 25), .Text = "Zurücksetzen", .Name = "ResetAmsPathButton"}
        Me.SecurityGroup = New GroupBox With {.Location = New Point(8, 128), .Size = New Size(720, 56), .Text = "AMS-Pfad", .Name = "SecurityGroup"}
        Me.SecurityGroup.Controls.AddRange(New Control() {AmsPathTextBox, SetAmsPathButton, ResetAmsPathButton})
        Me.DetailsTabPage = New TabPage With {.Text = "AMS", .Name = "DetailsTabPage"}
        Me.DetailsTabPage.Controls.AddRange(New Control() {DetailsGroup, SecurityGroup})

        ' Page 4: SQL code
        Me.Label15 = New Label With {.Location = New Point(8, 10), .Size = New Size(500, 18), .Name = "Label15"}
        Me.SqlCodeTextBox = New TextBox With {.Location = New Point(8, 32), .Size = New Size(720, 20), .Name = "SqlCodeTextBox"}
        Me.SqlCode2TextBox = New TextBox With {.Location = New Point(8, 58), .Size = New Size(720, 120), .Multiline = True, .ScrollBars = ScrollBars.Vertical, .ReadOnly = True, .Name = "SqlCode2TextBox"}
        Me.SilentRadioButton = New RadioButton With {.Location = New Point(8, 186), .Size = New Size(200, 20), .Text = "Still", .Visible = False, .Name = "SilentRadioButton"}
        Me.DbScopeRadioButton = New RadioButton With {.Location = New Point(215, 186), .Size = New Size(250, 20), .Visible = False, .Name = "DbScopeRadioButton"}
        Me.ScriptCaptionLabel = New Label With {.Location = New Point(8, 214), .Size = New Size(350, 18), .Name = "ScriptCaptionLabel"}
        Me.ScriptFunctionButton = New Button With {.Location = New Point(478, 210), .Size = New Size(120, 25), .Text = "Skript", .Name = "ScriptFunctionButton"}
        Me.DoSqlCodeButton = New Button With {.Location = New Point(608, 210), .Size = New Size(120, 25), .Text = "Ausführen", .Name = "DoSqlCodeButton"}
        Me.TabPage4 = New TabPage With {.Text = "SQL", .Name = "TabPage4"}
        Me.TabPage4.Controls.AddRange(New Control() {Label15, SqlCodeTextBox, SqlCode2TextBox, SilentRadioButton, DbScopeRadioButton, ScriptCaptionLabel, ScriptFunctionButton, DoSqlCodeButton})

        Me.OptionsTabs = New TabControl With {.Location = New Point(8, 8), .Size = New Size(748, 480), .Name = "OptionsTabs"}
        Me.OptionsTabs.TabPages.AddRange(New TabPage() {ServerTabPage, AuthTabPage, DetailsTabPage, TabPage4})

        ' Foot of the window
        Me.LogoPictureBox = New PictureBox With {.Location = New Point(8, 494), .Size = New Size(32, 32), .SizeMode = PictureBoxSizeMode.Zoom, .Name = "LogoPictureBox"}
        Me.ConfigStatusLabel = New Label With {.Location = New Point(46, 502), .Size = New Size(150, 18), .Visible = False, .Name = "ConfigStatusLabel"}
        Me.InfoButton = New Button With {.Location = New Point(200, 498), .Size = New Size(70, 25), .Text = "Info", .Name = "InfoButton"}
        Me.ShowHelpButton = New Button With {.Location = New Point(275, 498), .Size = New Size(70, 25), .Text = "Server", .Name = "ShowHelpButton"}
        Me.FilmHelpButton = New Button With {.Location = New Point(350, 498), .Size = New Size(70, 25), .Text = "Film", .Name = "FilmHelpButton"}
        Me.ReservedButton = New Button With {.Location = New Point(425, 498), .Size = New Size(70, 25), .Visible = False, .Name = "ReservedButton"}
        Me.OkButton = New Button With {.Location = New Point(576, 498), .Size = New Size(85, 25), .Text = "OK", .Name = "OkButton"}
        Me.CancelButton = New Button With {.Location = New Point(671, 498), .Size = New Size(85, 25), .Text = "Schließen", .DialogResult = DialogResult.Cancel, .Name = "CancelButton"}

        Me.SuspendLayout()
        Me.ClientSize = New Size(764, 534)
        Me.Controls.AddRange(New Control() {OptionsTabs, LogoPictureBox, ConfigStatusLabel, InfoButton, ShowHelpButton, FilmHelpButton, ReservedButton, OkButton, CancelButton})
        Me.ContextMenuStrip = formMenu
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Name = "frmSqlServerAuswahl"
        Me.Text = "SQL-Server"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
