Imports System.IO
Imports Basisklassen
Imports System.Threading
Imports AppGlobals2
Partial Public Class frmSqlServerAuswahl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks for every script file below the startup path. The first missing file shows its full
    ''' path and returns False. After an exception the function returns False, the Boolean default.
    ''' </summary>
    Private Function ValidateInstallFiles() As Boolean
        Try
            Dim Startpfad As String = Application.StartupPath & StringResources.LookupString(417940)
            Dim Wegweiserpfad As String = ""
            ' Six numbered files with suffixes 1 to 6.
            For Wegweisersuffix As Integer = 1 To 6
                Wegweiserpfad = Startpfad & StringResources.LookupString(417921) & Wegweisersuffix.ToString & StringResources.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(StringResources.LookupString(418033) & Wegweiserpfad & StringResources.LookupString(418018), vbInformation, StringResources.LookupString(417853))
                    Return False
                End If
            Next

            ' File names carry the major version. For major 5 and i = 2, the path is the prefix,
            ' then 5, then the middle part, then 2 and the extension.
            Dim aktMajorversion As Integer = My.Application.Info.Version.Major
            Dim i As Integer
            For i = 1 To 2
                Wegweiserpfad = Startpfad & StringResources.LookupString(18190) & aktMajorversion & StringResources.LookupString(417798) & i.ToString & StringResources.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(StringResources.LookupString(418033) & Wegweiserpfad & StringResources.LookupString(418018), vbInformation, StringResources.LookupString(417853))
                    Return False
                End If
            Next

            For i = 1 To 2
                Wegweiserpfad = Startpfad & StringResources.LookupString(271639) & aktMajorversion & StringResources.LookupString(417793) & i.ToString & StringResources.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(StringResources.LookupString(418033) & Wegweiserpfad & StringResources.LookupString(418018), vbInformation, StringResources.LookupString(417853))
                    Return False
                End If
            Next

            For i = 1 To 2
                Wegweiserpfad = Startpfad & StringResources.LookupString(271639) & aktMajorversion & StringResources.LookupString(417908) & i.ToString & StringResources.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(StringResources.LookupString(418033) & Wegweiserpfad & StringResources.LookupString(418018), vbInformation, StringResources.LookupString(417853))
                    Return False
                End If
            Next

            ' From here on the missing-file message uses a different pair of texts.
            For i = 1 To 2
                Wegweiserpfad = Startpfad & StringResources.LookupString(417903) & i.ToString & StringResources.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(StringResources.LookupString(417874) & Wegweiserpfad & StringResources.LookupString(417862), vbInformation, StringResources.LookupString(417853))
                    Return False
                End If
            Next

            Wegweiserpfad = Startpfad & StringResources.LookupString(418195)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(StringResources.LookupString(417874) & Wegweiserpfad & StringResources.LookupString(417862), vbInformation, StringResources.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & StringResources.LookupString(418182)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(StringResources.LookupString(417874) & Wegweiserpfad & StringResources.LookupString(417862), vbInformation, StringResources.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & StringResources.LookupString(418293)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(StringResources.LookupString(417874) & Wegweiserpfad & StringResources.LookupString(417862), vbInformation, StringResources.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & StringResources.LookupString(418274)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(StringResources.LookupString(417874) & Wegweiserpfad & StringResources.LookupString(417862), vbInformation, StringResources.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & StringResources.LookupString(418258)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(StringResources.LookupString(417874) & Wegweiserpfad & StringResources.LookupString(417862), vbInformation, StringResources.LookupString(417853))
                Return False
            End If


            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Validates input, files and connection, then creates or upgrades the databases. It then moves
    ''' license data, saves the settings and opens the login dialog.
    ''' </summary>
    Private Sub RunInstallation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWwDBErstellen.Click

        ' Created before the Try so that Finally can test and close it.
        Dim ds As New DatenbankVerbindung(StringResources.LookupString(33196))

        ' The value is used further down. Version 3 triggers ResolveDatabaseState, and any value
        ' above 1 connects DataConnection when the version check fails.
        Dim version As Integer = ShowConfigState()
        If Not ValidateInput() Then
            Exit Sub
        End If

        If Not ValidateInstallFiles() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If Not TestConnection(False) Then
            MsgBox(StringResources.LookupString(425010), vbInformation + vbOKOnly, StringResources.LookupString(146846))
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        ' All three connections are replaced with fresh objects before any database check.
        ConnectionSettings.DataConnection = New DatenbankVerbindung(StringResources.LookupString(33196))
        ConnectionSettings.ExportConnection = New DatenbankVerbindung(StringResources.LookupString(33196))
        ConnectionSettings.ReportConnection = New DatenbankVerbindung(StringResources.LookupString(33196))

        If version = 3 Then
            ' Only a vbAbort result stops the run.
            If ResolveDatabaseState() = vbAbort Then
                Exit Sub
            End If
        End If

        If IsVersionCompatible() Then
            If MsgBox(StringResources.LookupString(418254) & My.Application.Info.Version.Major & StringResources.LookupString(418164), vbYesNo, StringResources.LookupString(419548)) = MsgBoxResult.No Then
                Exit Sub
            End If

            SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text
            SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text

            ' The stored server name is the server alone, or server, separator and instance when
            ' an instance is entered.
            If DatabaseTextBox.Text.Length > 0 Then
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & StringResources.LookupString(22235) & DatabaseTextBox.Text
            Else
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
            End If
            Datenbankenlöschen(False)

        Else
            If version > 1 Then
                ConnectionSettings.DataConnection.Verbinden(StringResources.LookupString(21508), "", False, True, True)
            End If


        End If

        If Not ConnectionSettings.DataConnection Is Nothing Then
            If ConnectionSettings.DataConnection.IstVerbunden Then
                If SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & StringResources.LookupString(22235) & DatabaseTextBox.Text Then
                    ' Asks for confirmation only when the target matches the currently stored
                    ' instance.
                    If MsgBox(StringResources.LookupString(419388), vbYesNo, StringResources.LookupString(15481)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                Dim ig As DBDaten = New DBDaten(ConnectionSettings.DataConnection)
                ig.HoleDaten(StringResources.LookupString(419417) & DatabaseSession.gSQLAktName & StringResources.LookupString(144001), True, False)

                ' More than one matching row stops the run. Zero or one row continues.
                If ig.AnzahlZeilen > 1 Then
                    MsgBox(StringResources.LookupString(419741))
                    Exit Sub
                End If

                ' Both connections are closed here. Later steps reconnect when they need them.
                ConnectionSettings.DataConnection.Trennen()
                If Not ConnectionSettings.FDB Is Nothing Then
                    If ConnectionSettings.FDB.IstVerbunden Then
                        ConnectionSettings.FDB.Trennen()
                    End If
                End If
            End If
        End If


        Try
            Me.Cursor = Cursors.WaitCursor
            SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text
            SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text

            If DatabaseTextBox.Text.Length > 0 Then
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & StringResources.LookupString(22235) & DatabaseTextBox.Text
            Else
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
            End If

            ' ds opens a different database from DataConnection and carries all four install
            ' steps.
            ds.Verbinden(StringResources.LookupString(270585), "", False, True, True)

            Dim SqlServerStartpfad As String = Application.StartupPath & StringResources.LookupString(417940)

            'Datenpfad herausfinden:
            Dim ig As DBDaten = New DBDaten(ds)
            Dim SqlCmd As String
            ig.HoleDaten(StringResources.LookupString(419621), True, False)
            ' Rows(0) throws when the query returns no rows. The outer Catch then reports it and
            ' cancels the dialog.
            Dim Pfad As String = ig.Tabelle.Rows(0).Item(StringResources.LookupString(419610)).ToString

            'nur Pfad, ohne Datei ausschneiden:
            Dim lPos As Integer = Pfad.LastIndexOf(StringResources.LookupString(22235))
            ' The separator is kept. With the separator at index 7, the first 8 characters remain.
            ' With no separator, LastIndexOf gives -1 and the path becomes empty.
            Pfad = Pfad.Substring(0, lPos + 1)
            SQLWerte.exCfgSqlInstDataPath = Pfad

            Dim pbText As New clsPbText
            pbText.txtTitle = StringResources.LookupString(419585)
            pbText.txtText = StringResources.LookupString(419658)
            pbText.txtFrom = StringResources.LookupString(23764)
            pbText.txtTo = StringResources.LookupString(59648)

            ig.HoleDaten(StringResources.LookupString(418990), True, False)
            ' Any count other than exactly one, including zero or duplicates, runs the creation
            ' scripts.
            If ig.AnzahlZeilen <> 1 Then  'Wenn es bereits eine lizenzfreie Datenbank gibt, keine neue anlegen:

                ' The progress window runs on its own thread and receives pbText as its start
                ' parameter.
                Dim plv6 As New Thread(AddressOf ProgressBarWorker.RunProgress)


                Try

                    plv6.Start(pbText)
                    SqlCmd = ""
                    SqlCmd = System.IO.File.ReadAllText(SqlServerStartpfad & StringResources.LookupString(419068), System.Text.Encoding.UTF8)
                    ' The placeholder is replaced with the data path, which ends with the
                    ' separator kept above.
                    SqlCmd = SqlCmd.Replace(StringResources.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                    ' Each script is wrapped separately. A failure is logged without stopping the
                    ' run, and the next script still executes.
                    Try
                        ig.pfcSqlCmd(SqlCmd, False)
                    Catch ex As Exception
                        clsJvErr.jvErr(ex, False, "", "", False, StringResources.LookupString(29313))
                    End Try

                    SqlCmd = ""
                    SqlCmd = System.IO.File.ReadAllText(SqlServerStartpfad & StringResources.LookupString(419025), System.Text.Encoding.UTF8)
                    SqlCmd = SqlCmd.Replace(StringResources.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                    Try
                        ig.pfcSqlCmd(SqlCmd, False)
                    Catch ex As Exception
                        clsJvErr.jvErr(ex, False, "", "", False, StringResources.LookupString(29313))
                    End Try

                Catch ex As Exception

                Finally
                    ' Thread.Abort is available on .NET Framework 4.7.2. The loop polls every 100
                    ' ms until the progress thread has ended, so the progress window is gone
                    ' before the next step starts.
                    plv6.Abort()
                    While plv6.IsAlive
                        Thread.Sleep(100)
                    End While
                End Try

                Try
                    ' Failures here are ignored on purpose by the empty Catch.
                    DBDaten.setWwServerInfo(clsLicense.getIniPath(True), SQLWerte.locMacIsWwServer)
                Catch ex As Exception
                End Try


            Else

                If Not ConnectionSettings.DataConnection.IstVerbunden Then ConnectionSettings.DataConnection.Verbinden(StringResources.LookupString(21508), "", False, True, True)

                Dim dbDa As New DBDaten(ConnectionSettings.DataConnection)
                Dim oldDB = False
                ' The Boolean result of this call decides between creating the table and upgrading
                ' its columns.
                oldDB = dbDa.pfcSqlCmd(StringResources.LookupString(19425), False)

                If Not oldDB Then
                    oldDB = dbDa.pfcSqlCmd(StringResources.LookupString(419023), False)
                    Try
                        DBDaten.setWwServerInfo(clsLicense.getIniPath(True), SQLWerte.locMacIsWwServer)
                    Catch ex As Exception
                    End Try
                Else

                    dbDa.HoleDaten(StringResources.LookupString(19425), True, False)

                    If Not dbDa.Tabelle.Columns.Contains(StringResources.LookupString(419239)) Then
                        dbDa.pfcSqlCmd(StringResources.LookupString(419242), False)
                        SQLWerte.getSqlBcpDir()
                    End If

                    If Not dbDa.Tabelle.Columns.Contains(StringResources.LookupString(19416)) Then
                        dbDa.pfcSqlCmd(StringResources.LookupString(419281), False)

                    Else
                        ' Widens the column when it holds fewer than 255 characters.
                        If dbDa.Tabelle.Columns(StringResources.LookupString(19416)).MaxLength < 255 Then
                            dbDa.pfcSqlCmd(StringResources.LookupString(419115), True)
                        End If
                    End If

                    ' Reloaded so the column checks below see the columns changed above.
                    dbDa.HoleDaten(StringResources.LookupString(19425), True, False)
                    Dim liste As New List(Of String)

                    liste.Add(StringResources.LookupString(419181))
                    liste.Add(StringResources.LookupString(419155))
                    liste.Add(StringResources.LookupString(419160))

                    ' Only columns that still exist are dropped, so a repeated run skips those
                    ' already removed.
                    For alt As Integer = 0 To liste.Count - 1
                        If dbDa.Tabelle.Columns.Contains(liste(alt)) Then
                            dbDa.pfcSqlCmd(StringResources.LookupString(419144) & liste(alt) & StringResources.LookupString(22790), False)
                        End If
                    Next

                    ' Uses this machine's name when it is the server. Otherwise the name is taken
                    ' from the startup path.
                    Dim srvNme As String = My.Computer.Name
                    If Not SQLWerte.locMacIsWwServer Then
                        srvNme = clsLic.getSrvNmeFrmStrtpPth(Application.StartupPath)
                    End If


                    dbDa.pfcSqlCmd(StringResources.LookupString(420500), False)
                    dbDa.pfcSqlCmd(StringResources.LookupString(19425), False)

                    If dbDa.Tabelle.Rows.Count > 0 Then
                        ' srvNme is concatenated into the SQL text.
                        dbDa.pfcSqlCmd(StringResources.LookupString(420588) & srvNme & StringResources.LookupString(22239), False)
                    Else
                        dbDa.pfcSqlCmd(StringResources.LookupString(420552) & srvNme & StringResources.LookupString(45065), False)
                    End If

                    dbDa.Speichern("", Nothing)


                End If
                ' Runs only on the path where the table already existed.
                SQLWerte.sqlInstBackupPath = SQLWerte.getSqlBcpDirFromSysInfo()




                If ConnectionSettings.DataConnection.IstVerbunden Then
                    ConnectionSettings.DataConnection.Trennen()
                End If

            End If

            ' Fixed order, with one-second pauses between the steps.
            Datbauinstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)
            Testinstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)
            Templateinstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)

            TemplateOhneInstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)
            If Not ConnectionSettings.DataConnection.IstVerbunden Then ConnectionSettings.DataConnection.Verbinden(StringResources.LookupString(21508), "", False, True, True)

            Dim li As New DBDaten(ConnectionSettings.DataConnection)
            Dim lic As New DBDaten(ConnectionSettings.DataConnection)


            li.pfcSqlCmd(StringResources.LookupString(420379), False)
            'Lizenzinformation in lz übertragen:
            Dim mac As New DBDaten(ConnectionSettings.DataConnection)
            mac.HoleDaten(StringResources.LookupString(420438), True, False)
            Dim listeLizenzfrei As New List(Of String)
            ' For each client row, each license is checked against the license server. Found ones
            ' are collected and missing ones are marked.
            For Each rowCli As DataRow In mac.Tabelle.Rows


                li.HoleDaten(StringResources.LookupString(420417) & rowCli.Item(StringResources.LookupString(241915)).ToString & StringResources.LookupString(420778), True, False)

                For Each lz As DataRow In li.Tabelle.Rows
                    'Prüfen ob Lizenz bereits im Lizenzserver:
                    lic.HoleDaten(StringResources.LookupString(420417) & rowCli.Item(StringResources.LookupString(241915)).ToString & StringResources.LookupString(420745) & lz.Item(StringResources.LookupString(420829)).ToString, True, False)
                    If lic.AnzahlZeilen > 0 Then
                        listeLizenzfrei.Add(lz.Item(StringResources.LookupString(420824)).ToString)
                    Else
                        'Lizenz ist gelöscht:
                        lz.Item(StringResources.LookupString(420800)) = StringResources.LookupString(31798)
                    End If
                Next
                ' Saves the deletion marks before the statements for the collected IDs run.
                li.Speichern("", Nothing)


                For alt As Integer = 0 To listeLizenzfrei.Count - 1
                    ' The ID is concatenated into the SQL text.
                    li.pfcSqlCmd(StringResources.LookupString(420808) & listeLizenzfrei(alt), False)
                Next
                ' Cleared per client row, so IDs from one client are never sent again for the
                ' next.
                listeLizenzfrei.Clear()

            Next

            li.HoleDaten(StringResources.LookupString(420626), True, False)
            If li.Tabelle.Rows.Count > 0 Then
                li.pfcSqlCmd(StringResources.LookupString(420688), False)
            End If


            ' SecondaryConnection and DataConnection are closed here only when FDB is set.
            If Not ConnectionSettings.FDB Is Nothing Then
                If ConnectionSettings.FDB.IstVerbunden Then
                    ConnectionSettings.FDB.Trennen()
                End If
                If Not ConnectionSettings.SecondaryConnection Is Nothing Then
                    If ConnectionSettings.SecondaryConnection.IstVerbunden Then
                        ConnectionSettings.SecondaryConnection.Trennen()
                    End If
                End If
                If ConnectionSettings.DataConnection.IstVerbunden Then
                    ConnectionSettings.DataConnection.Trennen()
                End If

            End If


            ' The database name has the major version appended.
            ConnectionSettings.ReportConnection.Verbinden(StringResources.LookupString(273275) & My.Application.Info.Version.Major, "", False, True, True)

            ' These are reference assignments. SecondaryConnection and FDB become the same objects
            ' as ReportConnection and ExportConnection.
            ConnectionSettings.SecondaryConnection = ConnectionSettings.ReportConnection

            ConnectionSettings.DataConnection.Verbinden(StringResources.LookupString(21508), "", False, True, True)
            ConnectionSettings.FDB = ConnectionSettings.ExportConnection

            Dim msg As String = ""

            If Not Testallesda(msg) Then

                Dim msgText As String = msg & StringResources.LookupString(419978)

                MsgBox(msgText, MsgBoxStyle.Information, StringResources.LookupString(29299))

                ' When msg names the main database, Datenbankenlöschen gets True. Otherwise it
                ' gets False.
                If msg = StringResources.LookupString(21508) Then
                    Datenbankenlöschen(True)
                Else
                    Datenbankenlöschen(False)
                End If
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                ConnectionSettings.FDB.Trennen()

                SaveSqlServerSettings()

                Dim structPath As String = Application.StartupPath
                ' structPath becomes the parent folder of the startup path, ending with the
                ' separator.
                lPos = structPath.LastIndexOf(StringResources.LookupString(22235)) + 1
                structPath = structPath.Substring(0, lPos)
                AppContext2.advInsert(StringResources.LookupString(419901), StringResources.LookupString(419875), Application.StartupPath, structPath & StringResources.LookupString(22152))

                If Not ConnectionSettings.DataConnection.IstVerbunden Then
                    ConnectionSettings.DataConnection.Verbinden(StringResources.LookupString(21508), "", False, True, True)
                End If


                UpgradeSchema()
                Dim anzTabPages As Integer = Me.OptionsTabs.TabPages.Count
                ' Only with a single tab page is the update message shown and bInUpdate reset.
                If anzTabPages <> 1 Then
                    MsgBox(StringResources.LookupString(420238) & SQLWerte.exCfgSqlInstServername & StringResources.LookupString(420317), vbInformation, StringResources.LookupString(422770))
                Else
                    MsgBox(StringResources.LookupString(419883) & My.Application.Info.Version.Major & StringResources.LookupString(419941), vbInformation, StringResources.LookupString(420261))
                    SQLWerte.bInUpdate = False
                End If
            End If

            ResetDatabaseSession()
            Dim aform As New Wegweiser.frmSQLLogin
            ' The login dialog's result becomes this form's result.
            Me.DialogResult = aform.ShowDialog()
            Me.Close()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Finally
            ' This also runs after the Exit Sub inside the Try, so ds is disconnected and the
            ' cursor restored on every path.
            If ds.IstVerbunden Then ds.Trennen() 'DB
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Disconnects FDB when it has the matching type and clears the login flag of the current user.
    ''' It then blanks all session values and refreshes the main form. A missing FDB throws and is
    ''' reported by the Catch.
    ''' </summary>
    Private Sub ResetDatabaseSession()
        Try
            If ConnectionSettings.FDB.DBType.ToUpper() = StringResources.LookupString(33196) Then
                ConnectionSettings.FDB.Trennen()
                ConnectionSettings.BackupSourcePath = ""
            End If

            Dim da As New DBDaten(ConnectionSettings.DataConnection)
            da.HoleDaten(StringResources.LookupString(359443) & DatabaseSession.gSQLAktUserID, True, False)
            ' The flag is written only when exactly one row matches.
            If da.AnzahlZeilen = 1 Then
                da.Tabelle.Rows(0).Item(StringResources.LookupString(249042)) = False
                da.Speichern("", Nothing)
            End If

            If DatabaseSession.gSQLAktName <> "" Then
                ' Edited only when the label ends with the name, but Replace then removes every
                ' occurrence.
                If My.Forms.frmMain.lblStatus.Text.EndsWith(DatabaseSession.gSQLAktName) Then
                    My.Forms.frmMain.lblStatus.Text = My.Forms.frmMain.lblStatus.Text.Replace(DatabaseSession.gSQLAktName, "")
                End If
            End If

            ' -1 marks that no user is logged in.
            DatabaseSession.gSQLAktUserID = -1
            DatabaseSession.gSQLAktName = ""
            DatabaseSession.gSQLKomplettName = ""
            DatabaseSession.gAktUserIsSrvAdm = False
            DatabaseSession.gAktUserIsUsrAdm = False

            My.Forms.frmMain.dbVerbundenAnsicht()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
        End Try

    End Sub


End Class
