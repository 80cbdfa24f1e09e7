' Checks that the installation script files exist, then creates or updates the databases on the
' chosen SQL Server and carries existing rows over into them. RunInstallation handles the button
' click. It validates input and files, tests the connection, and sets up the three shared
' AppGlobals connections. It then either creates the base database from two scripts or adjusts an
' existing one, and runs the four install steps in a fixed order with one-second pauses. Finally
' it reconnects, checks the result with Testallesda and saves the settings. ResetDatabaseSession
' then ends the session, and the login dialog decides the form's result.
Imports System.IO
Imports Basisklassen
Imports System.Threading
Imports lorreVel
Partial Public Class frmSqlServerAuswahl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops at the first missing file, shows its full path and returns False. It checks 19 paths
    ''' under Startpfad: six numbered 1 to 6, three pairs that contain the running major version,
    ''' one further numbered pair, and five fixed names. For example, suffix 3 in the first loop
    ''' gives Startpfad, the looked-up prefix, "3", then the looked-up ending.
    ''' </summary>
    Private Function ValidateInstallFiles() As Boolean
        Try
            Dim Startpfad As String = Application.StartupPath & ResourceStrings.LookupString(417940)
            Dim Wegweiserpfad As String = ""
            For Wegweisersuffix As Integer = 1 To 6
                Wegweiserpfad = Startpfad & ResourceStrings.LookupString(417921) & Wegweisersuffix.ToString & ResourceStrings.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(ResourceStrings.LookupString(418033) & Wegweiserpfad & ResourceStrings.LookupString(418018), vbInformation, ResourceStrings.LookupString(417853))
                    Return False
                End If
            Next

            ' From here each name also embeds the application's major version, so the files must
            ' match the running build.
            Dim aktMajorversion As Integer = My.Application.Info.Version.Major
            Dim i As Integer
            For i = 1 To 2
                Wegweiserpfad = Startpfad & ResourceStrings.LookupString(18190) & aktMajorversion & ResourceStrings.LookupString(417798) & i.ToString & ResourceStrings.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(ResourceStrings.LookupString(418033) & Wegweiserpfad & ResourceStrings.LookupString(418018), vbInformation, ResourceStrings.LookupString(417853))
                    Return False
                End If
            Next

            For i = 1 To 2
                Wegweiserpfad = Startpfad & ResourceStrings.LookupString(271639) & aktMajorversion & ResourceStrings.LookupString(417793) & i.ToString & ResourceStrings.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(ResourceStrings.LookupString(418033) & Wegweiserpfad & ResourceStrings.LookupString(418018), vbInformation, ResourceStrings.LookupString(417853))
                    Return False
                End If
            Next

            For i = 1 To 2
                Wegweiserpfad = Startpfad & ResourceStrings.LookupString(271639) & aktMajorversion & ResourceStrings.LookupString(417908) & i.ToString & ResourceStrings.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(ResourceStrings.LookupString(418033) & Wegweiserpfad & ResourceStrings.LookupString(418018), vbInformation, ResourceStrings.LookupString(417853))
                    Return False
                End If
            Next

            ' The remaining checks use a different message pair from the loops above, but the same
            ' title.
            For i = 1 To 2
                Wegweiserpfad = Startpfad & ResourceStrings.LookupString(417903) & i.ToString & ResourceStrings.LookupString(418038)
                If Not File.Exists(Wegweiserpfad) Then
                    MsgBox(ResourceStrings.LookupString(417874) & Wegweiserpfad & ResourceStrings.LookupString(417862), vbInformation, ResourceStrings.LookupString(417853))
                    Return False
                End If
            Next

            Wegweiserpfad = Startpfad & ResourceStrings.LookupString(418195)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(ResourceStrings.LookupString(417874) & Wegweiserpfad & ResourceStrings.LookupString(417862), vbInformation, ResourceStrings.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & ResourceStrings.LookupString(418182)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(ResourceStrings.LookupString(417874) & Wegweiserpfad & ResourceStrings.LookupString(417862), vbInformation, ResourceStrings.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & ResourceStrings.LookupString(418293)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(ResourceStrings.LookupString(417874) & Wegweiserpfad & ResourceStrings.LookupString(417862), vbInformation, ResourceStrings.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & ResourceStrings.LookupString(418274)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(ResourceStrings.LookupString(417874) & Wegweiserpfad & ResourceStrings.LookupString(417862), vbInformation, ResourceStrings.LookupString(417853))
                Return False
            End If

            Wegweiserpfad = Startpfad & ResourceStrings.LookupString(418258)
            If Not File.Exists(Wegweiserpfad) Then
                MsgBox(ResourceStrings.LookupString(417874) & Wegweiserpfad & ResourceStrings.LookupString(417862), vbInformation, ResourceStrings.LookupString(417853))
                Return False
            End If


            Return True
        Catch ex As Exception
            ' No Return follows the error report, so the function ends with the Boolean default
            ' False and the caller treats an exception like a missing file.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Sub RunInstallation(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWwDBErstellen.Click

        ' This connection is built up front but only opened later. The Finally at the end closes
        ' it only if it was opened.
        Dim ds As New DatenbankVerbindung(ResourceStrings.LookupString(33196))

        ' The value is kept before the input is validated. Later it decides whether
        ' ResolveDatabaseState runs (exactly 3) and whether DataConnection is opened (greater than
        ' 1).
        Dim version As Integer = ShowConfigState()
        If Not ValidateInput() Then
            Exit Sub
        End If

        If Not ValidateInstallFiles() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If Not TestConnection(False) Then
            MsgBox(ResourceStrings.LookupString(425010), vbInformation + vbOKOnly, ResourceStrings.LookupString(146846))
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        ' Three separate connection objects of the same type are created. Later ExportConnection
        ' becomes FDB and ReportConnection is shared as SecondaryConnection.
        AppGlobals.DataConnection = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
        AppGlobals.ExportConnection = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
        AppGlobals.ReportConnection = New DatenbankVerbindung(ResourceStrings.LookupString(33196))

        If version = 3 Then
            ' The whole installation is cancelled only when the result equals the Abort
            ' message-box value.
            If ResolveDatabaseState() = vbAbort Then
                Exit Sub
            End If
        End If

        ' If the user confirms, the credentials and server name are stored and Datenbankenlöschen
        ' runs with False before the shared checks below.
        If IsVersionCompatible() Then
            If MsgBox(ResourceStrings.LookupString(418254) & My.Application.Info.Version.Major & ResourceStrings.LookupString(418164), vbYesNo, ResourceStrings.LookupString(419548)) = MsgBoxResult.No Then
                Exit Sub
            End If

            SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text
            SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text

            ' The server name gets the looked-up separator and the database name only when a
            ' database name was typed.
            If DatabaseTextBox.Text.Length > 0 Then
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text
            Else
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
            End If
            Datenbankenlöschen(False)

        Else
            ' In the other case, only a version value above 1 opens DataConnection, so the check
            ' below is skipped when it stays closed.
            If version > 1 Then
                AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)
            End If


        End If

        If Not AppGlobals.DataConnection Is Nothing Then
            If AppGlobals.DataConnection.IstVerbunden Then
                ' This compares the stored name with the server-plus-database form, so the extra
                ' confirmation appears only when that combined form was stored.
                If SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text Then
                    If MsgBox(ResourceStrings.LookupString(419388), vbYesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                Dim ig As DBDaten = New DBDaten(AppGlobals.DataConnection)
                ' The current user's name is spliced into the query text. More than one returned
                ' row stops the installation after a message.
                ig.HoleDaten(ResourceStrings.LookupString(419417) & JVDB.gSQLAktName & ResourceStrings.LookupString(144001), True, False)

                If ig.AnzahlZeilen > 1 Then
                    MsgBox(ResourceStrings.LookupString(419741))
                    Exit Sub
                End If

                ' DataConnection and FDB are closed before the install work, which runs through ds
                ' and reconnects them afterwards.
                AppGlobals.DataConnection.Trennen()
                If Not AppGlobals.FDB Is Nothing Then
                    If AppGlobals.FDB.IstVerbunden Then
                        AppGlobals.FDB.Trennen()
                    End If
                End If
            End If
        End If


        Try
            Me.Cursor = Cursors.WaitCursor
            ' The credentials and server name are set again because the branch above sets them
            ' only when IsVersionCompatible is true.
            SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text
            SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text

            If DatabaseTextBox.Text.Length > 0 Then
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text
            Else
                SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
            End If

            ds.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)

            Dim SqlServerStartpfad As String = Application.StartupPath & ResourceStrings.LookupString(417940)

            'Datenpfad herausfinden:
            Dim ig As DBDaten = New DBDaten(ds)
            Dim SqlCmd As String
            ig.HoleDaten(ResourceStrings.LookupString(419621), True, False)
            ' Rows(0) is read without a row-count check. An empty result throws, and the outer
            ' Catch reports it and cancels the dialog.
            Dim Pfad As String = ig.Tabelle.Rows(0).Item(ResourceStrings.LookupString(419610)).ToString

            'nur Pfad, ohne Datei ausschneiden:
            Dim lPos As Integer = Pfad.LastIndexOf(ResourceStrings.LookupString(22235))
            ' The value is cut after the last separator and keeps that separator, so the file name
            ' is dropped. If no separator is present, lPos is -1 and Substring(0, 0) gives an
            ' empty path.
            Pfad = Pfad.Substring(0, lPos + 1)
            SQLWerte.exCfgSqlInstDataPath = Pfad

            ' One progress text object is reused by the progress thread below and by each of the
            ' four install steps.
            Dim pbText As New clsPbText
            pbText.txtTitle = ResourceStrings.LookupString(419585)
            pbText.txtText = ResourceStrings.LookupString(419658)
            pbText.txtFrom = ResourceStrings.LookupString(23764)
            pbText.txtTo = ResourceStrings.LookupString(59648)

            ig.HoleDaten(ResourceStrings.LookupString(418990), True, False)
            If ig.AnzahlZeilen <> 1 Then  'Wenn es bereits eine lizenzfreie Datenbank gibt, keine neue anlegen:

                ' The progress display runs on its own thread so it can update while the scripts
                ' block this thread.
                Dim plv6 As New Thread(AddressOf ProgressBarWorker.RunProgress)


                Try

                    plv6.Start(pbText)
                    SqlCmd = ""
                    ' Both scripts are read as UTF-8 and the looked-up placeholder is replaced
                    ' with the data path found above. They run in this order, and a failure in
                    ' either is reported without stopping the other.
                    SqlCmd = System.IO.File.ReadAllText(SqlServerStartpfad & ResourceStrings.LookupString(419068), System.Text.Encoding.UTF8)
                    SqlCmd = SqlCmd.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                    Try
                        ig.pfcSqlCmd(SqlCmd, False)
                    Catch ex As Exception
                        clsJvErr.jvErr(ex, False, "", "", False, ResourceStrings.LookupString(29313))
                    End Try

                    SqlCmd = ""
                    SqlCmd = System.IO.File.ReadAllText(SqlServerStartpfad & ResourceStrings.LookupString(419025), System.Text.Encoding.UTF8)
                    SqlCmd = SqlCmd.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                    Try
                        ig.pfcSqlCmd(SqlCmd, False)
                    Catch ex As Exception
                        clsJvErr.jvErr(ex, False, "", "", False, ResourceStrings.LookupString(29313))
                    End Try

                Catch ex As Exception

                Finally
                    ' An abort is requested in Finally, so the progress thread ends on every path.
                    ' The loop polls every 100 ms until the thread has ended before work
                    ' continues.
                    plv6.Abort()
                    While plv6.IsAlive
                        Thread.Sleep(100)
                    End While
                End Try

                Try
                    ' A failure to write the server info is ignored so that it cannot stop the
                    ' installation.
                    DBDaten.setWwServerInfo(clsLicense.getIniPath(True), SQLWerte.locMacIsWwServer)
                Catch ex As Exception
                End Try


            Else

                ' This branch runs when the query above returned exactly one row. The existing
                ' database is adjusted instead of being created.
                If Not AppGlobals.DataConnection.IstVerbunden Then AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)

                Dim dbDa As New DBDaten(AppGlobals.DataConnection)
                Dim oldDB = False
                ' The Boolean returned by pfcSqlCmd serves as the success flag. When the first
                ' command does not succeed, a different command runs and the server info is
                ' written.
                oldDB = dbDa.pfcSqlCmd(ResourceStrings.LookupString(19425), False)

                If Not oldDB Then
                    oldDB = dbDa.pfcSqlCmd(ResourceStrings.LookupString(419023), False)
                    Try
                        DBDaten.setWwServerInfo(clsLicense.getIniPath(True), SQLWerte.locMacIsWwServer)
                    Catch ex As Exception
                    End Try
                Else

                    dbDa.HoleDaten(ResourceStrings.LookupString(19425), True, False)

                    ' A missing column is added, and the backup directory is looked up again
                    ' through SQLWerte.
                    If Not dbDa.Tabelle.Columns.Contains(ResourceStrings.LookupString(419239)) Then
                        dbDa.pfcSqlCmd(ResourceStrings.LookupString(419242), False)
                        SQLWerte.getSqlBcpDir()
                    End If

                    If Not dbDa.Tabelle.Columns.Contains(ResourceStrings.LookupString(19416)) Then
                        dbDa.pfcSqlCmd(ResourceStrings.LookupString(419281), False)

                    Else
                        ' A column shorter than 255 characters is widened. DataColumn.MaxLength is
                        ' -1 when no length is known, which also passes this test.
                        If dbDa.Tabelle.Columns(ResourceStrings.LookupString(19416)).MaxLength < 255 Then
                            dbDa.pfcSqlCmd(ResourceStrings.LookupString(419115), True)
                        End If
                    End If

                    ' The table is fetched again so the column checks below see any columns added
                    ' above.
                    dbDa.HoleDaten(ResourceStrings.LookupString(19425), True, False)
                    Dim liste As New List(Of String)

                    liste.Add(ResourceStrings.LookupString(419181))
                    liste.Add(ResourceStrings.LookupString(419155))
                    liste.Add(ResourceStrings.LookupString(419160))

                    ' Each of the three listed columns is handled by a command built from its
                    ' name, and only when that column exists.
                    For alt As Integer = 0 To liste.Count - 1
                        If dbDa.Tabelle.Columns.Contains(liste(alt)) Then
                            dbDa.pfcSqlCmd(ResourceStrings.LookupString(419144) & liste(alt) & ResourceStrings.LookupString(22790), False)
                        End If
                    Next

                    ' The local computer name is used when this machine is the server. Otherwise
                    ' the name is derived from the startup path.
                    Dim srvNme As String = My.Computer.Name
                    If Not SQLWerte.locMacIsWwServer Then
                        srvNme = clsLic.getSrvNmeFrmStrtpPth(Application.StartupPath)
                    End If


                    dbDa.pfcSqlCmd(ResourceStrings.LookupString(420500), False)
                    dbDa.pfcSqlCmd(ResourceStrings.LookupString(19425), False)

                    ' The branch depends on whether dbDa.Tabelle holds rows. Both statements embed
                    ' srvNme, with different surrounding text.
                    If dbDa.Tabelle.Rows.Count > 0 Then
                        dbDa.pfcSqlCmd(ResourceStrings.LookupString(420588) & srvNme & ResourceStrings.LookupString(22239), False)
                    Else
                        dbDa.pfcSqlCmd(ResourceStrings.LookupString(420552) & srvNme & ResourceStrings.LookupString(45065), False)
                    End If

                    ' The table changes made through dbDa are written back before the connection
                    ' is closed below.
                    dbDa.Speichern("", Nothing)


                End If
                SQLWerte.sqlInstBackupPath = SQLWerte.getSqlBcpDirFromSysInfo()




                If AppGlobals.DataConnection.IstVerbunden Then
                    AppGlobals.DataConnection.Trennen()
                End If

            End If

            ' The four install steps share ds, the progress text and the startup path, and they
            ' run in this fixed order. Each is followed by a one-second pause.
            Datbauinstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)
            Testinstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)
            Templateinstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)

            TemplateOhneInstall(ds, pbText, SqlServerStartpfad)
            Thread.Sleep(1000)
            ' DataConnection may have been closed above, so it is reopened before the rows are
            ' carried over.
            If Not AppGlobals.DataConnection.IstVerbunden Then AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)

            Dim li As New DBDaten(AppGlobals.DataConnection)
            Dim lic As New DBDaten(AppGlobals.DataConnection)


            li.pfcSqlCmd(ResourceStrings.LookupString(420379), False)
            'Lizenzinformation in lz übertragen:
            Dim mac As New DBDaten(AppGlobals.DataConnection)
            mac.HoleDaten(ResourceStrings.LookupString(420438), True, False)
            Dim listeLizenzfrei As New List(Of String)
            ' For each row in mac, the matching li rows are loaded. Each li row is checked against
            ' lic. If lic finds it, one field value is queued. If not, another field is set to a
            ' looked-up value.
            For Each rowCli As DataRow In mac.Tabelle.Rows


                li.HoleDaten(ResourceStrings.LookupString(420417) & rowCli.Item(ResourceStrings.LookupString(241915)).ToString & ResourceStrings.LookupString(420778), True, False)

                For Each lz As DataRow In li.Tabelle.Rows
                    'Prüfen ob Lizenz bereits im Lizenzserver:
                    lic.HoleDaten(ResourceStrings.LookupString(420417) & rowCli.Item(ResourceStrings.LookupString(241915)).ToString & ResourceStrings.LookupString(420745) & lz.Item(ResourceStrings.LookupString(420829)).ToString, True, False)
                    If lic.AnzahlZeilen > 0 Then
                        listeLizenzfrei.Add(lz.Item(ResourceStrings.LookupString(420824)).ToString)
                    Else
                        'Lizenz ist gelöscht:
                        lz.Item(ResourceStrings.LookupString(420800)) = ResourceStrings.LookupString(31798)
                    End If
                Next
                ' The li changes are saved before the queued commands run. The list is cleared
                ' after each mac row, so values are never issued twice.
                li.Speichern("", Nothing)


                For alt As Integer = 0 To listeLizenzfrei.Count - 1
                    li.pfcSqlCmd(ResourceStrings.LookupString(420808) & listeLizenzfrei(alt), False)
                Next
                listeLizenzfrei.Clear()

            Next

            ' The follow-up command runs only when this query returns at least one row.
            li.HoleDaten(ResourceStrings.LookupString(420626), True, False)
            If li.Tabelle.Rows.Count > 0 Then
                li.pfcSqlCmd(ResourceStrings.LookupString(420688), False)
            End If


            ' Every open connection is closed only when FDB exists. DataConnection stays as it is
            ' if FDB is Nothing.
            If Not AppGlobals.FDB Is Nothing Then
                If AppGlobals.FDB.IstVerbunden Then
                    AppGlobals.FDB.Trennen()
                End If
                If Not AppGlobals.SecondaryConnection Is Nothing Then
                    If AppGlobals.SecondaryConnection.IstVerbunden Then
                        AppGlobals.SecondaryConnection.Trennen()
                    End If
                End If
                If AppGlobals.DataConnection.IstVerbunden Then
                    AppGlobals.DataConnection.Trennen()
                End If

            End If


            ' The name of the database to connect to is the looked-up prefix plus the running
            ' major version.
            AppGlobals.ReportConnection.Verbinden(ResourceStrings.LookupString(273275) & My.Application.Info.Version.Major, "", False, True, True)

            ' Both names now refer to the same connection object, so closing either one closes
            ' both.
            AppGlobals.SecondaryConnection = AppGlobals.ReportConnection

            AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)
            AppGlobals.FDB = AppGlobals.ExportConnection

            Dim msg As String = ""

            ' Testallesda puts into msg the name of what is missing. When that name equals the one
            ' DataConnection connects with, Datenbankenlöschen gets True, otherwise False.
            If Not Testallesda(msg) Then

                Dim msgText As String = msg & ResourceStrings.LookupString(419978)

                MsgBox(msgText, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                If msg = ResourceStrings.LookupString(21508) Then
                    Datenbankenlöschen(True)
                Else
                    Datenbankenlöschen(False)
                End If
                Me.Cursor = Cursors.Default
                ' Exit Sub inside Try still runs the Finally below, so ds is closed and the cursor
                ' restored there as well.
                Exit Sub
            Else
                AppGlobals.FDB.Trennen()

                SaveSqlServerSettings()

                Dim structPath As String = Application.StartupPath
                ' The parent folder of the startup path is taken, ending with the separator. The
                ' startup path is then written as a value into the INI file named there.
                lPos = structPath.LastIndexOf(ResourceStrings.LookupString(22235)) + 1
                structPath = structPath.Substring(0, lPos)
                modMain.WritePrivateProfileString(ResourceStrings.LookupString(419901), ResourceStrings.LookupString(419875), Application.StartupPath, structPath & ResourceStrings.LookupString(22152))

                If Not AppGlobals.DataConnection.IstVerbunden Then
                    AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)
                End If


                ' The final message depends on the tab count. Only exactly one tab page shows the
                ' version text and clears bInUpdate.
                UpgradeSchema()
                Dim anzTabPages As Integer = Me.OptionsTabs.TabPages.Count
                If anzTabPages <> 1 Then
                    MsgBox(ResourceStrings.LookupString(420238) & SQLWerte.exCfgSqlInstServername & ResourceStrings.LookupString(420317), vbInformation, ResourceStrings.LookupString(422770))
                Else
                    MsgBox(ResourceStrings.LookupString(419883) & My.Application.Info.Version.Major & ResourceStrings.LookupString(419941), vbInformation, ResourceStrings.LookupString(420261))
                    SQLWerte.bInUpdate = False
                End If
            End If

            ' The session is reset before the login dialog opens, and the dialog's result becomes
            ' this form's DialogResult.
            ResetDatabaseSession()
            Dim aform As New Wegweiser.frmSQLLogin
            Me.DialogResult = aform.ShowDialog()
            Me.Close()

        Catch ex As Exception
            ' Any exception escaping the steps above is reported and the dialog is cancelled. The
            ' Finally still closes ds.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Finally
            If ds.IstVerbunden Then ds.Trennen() 'DB
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Disconnects FDB when it has the matching type and clears the login flag of the current user.
    ''' It then blanks all session values and refreshes the main form. A missing FDB throws and is
    ''' reported by the Catch. The main window's Abmelden button ends the session through it too.
    ''' </summary>
    Friend Shared Sub ResetDatabaseSession()
        Try
            ' Only an FDB whose type, in upper case, matches the looked-up value is closed, and
            ' only then is BackupSourcePath cleared.
            If AppGlobals.FDB.DBType.ToUpper() = ResourceStrings.LookupString(33196) Then
                AppGlobals.FDB.Trennen()
                AppGlobals.BackupSourcePath = ""
            End If

            Dim da As New DBDaten(AppGlobals.DataConnection)
            da.HoleDaten(ResourceStrings.LookupString(359443) & JVDB.gSQLAktUserID, True, False)
            ' The flag is cleared and saved only when exactly one row matches the user ID. With
            ' zero or several rows, nothing is written.
            If da.AnzahlZeilen = 1 Then
                da.Tabelle.Rows(0).Item(ResourceStrings.LookupString(249042)) = False
                da.Speichern("", Nothing)
            End If

            If JVDB.gSQLAktName <> "" Then
                ' The name is removed only when the status text ends with it. Replace then removes
                ' every occurrence of the name in the text.
                If My.Forms.frmMain.lblStatus.Text.EndsWith(JVDB.gSQLAktName) Then
                    My.Forms.frmMain.lblStatus.Text = My.Forms.frmMain.lblStatus.Text.Replace(JVDB.gSQLAktName, "")
                End If
            End If

            ' -1 marks that no user is logged in, and the name and admin flags are reset along
            ' with it.
            JVDB.gSQLAktUserID = -1
            JVDB.gSQLAktName = ""
            JVDB.gSQLKomplettName = ""
            JVDB.gAktUserIsSrvAdm = False
            JVDB.gAktUserIsUsrAdm = False

            My.Forms.frmMain.dbVerbundenAnsicht()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


End Class
