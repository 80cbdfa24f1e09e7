' Checks at startup whether the SQL Server connection is configured and usable, and reads and
' writes keyed entries in XML configuration files. CheckSqlServerSetup is the entry point. When
' the four shared SQLWerte connection fields are all filled, it connects and asks DBDaten for a
' server-info row. Otherwise it looks for a configuration file beside the executable, lets
' LoadSqlConfigFile test that file's values with a trial connection, and then passes the file to
' RunAdminUpdateDialog. SetXmlSetting, ReadXmlSetting and HasXmlSetting share one lookup that
' matches each element's first attribute against a key, while LoadMessageTable and LoadKeywordList
' fill shared AppGlobals collections. Most methods log caught exceptions through clsJvErr.jvErr
' and return a default result instead of rethrowing.
Imports System.Configuration
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Imports lorreVel

Partial Module DatabaseUpdater

    ''' <summary>
    ''' Returns True only in two cases: an open connection that also yields a server-info row, or a
    ''' configuration file that passes both LoadSqlConfigFile and RunAdminUpdateDialog.
    ''' </summary>
    Private Function CheckSqlServerSetup() As Boolean
        ' Assigning Nothing to a Boolean result yields False, so an exception caught below leaves
        ' the result False.
        CheckSqlServerSetup = Nothing

        Dim bOk As Boolean = False

        Try

            Dim bSqlServerOk = True
            ' A single empty field among the four sends control to the configuration-file branch
            ' instead of the connection attempt.
            If SQLWerte.exCfgSqlInstServername = "" Or SQLWerte.exCfgSqlInstDataPath = "" Or SQLWerte.exCfgSqlInstAnmeldename = "" Or SQLWerte.exCfgSqlInstKennwort = "" Then
                bSqlServerOk = False
            End If
            If bSqlServerOk Then
                ' Success is read afterwards from IstVerbunden, not from a return value.
                AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, False, True)
                If AppGlobals.DataConnection.IstVerbunden Then
                    bOk = True
                    If bOk Then
                        Dim aRow As DataRow
                        ' A missing server-info row counts as failure even though the connection
                        ' is open; the connection is not closed here in either case.
                        aRow = DBDaten.getWwServerInfo()
                        If IsNothing(aRow) Then
                            MsgBox(ResourceStrings.LookupString(657049))
                            bOk = False
                        End If
                    End If
                Else
                    ' The message naming the configured server appears only when My.Settings holds
                    ' a name; the result stays False either way.
                    If Not My.Settings.appSqlServerName = "" Then
                        MsgBox(ResourceStrings.LookupString(657125) & My.Settings.appSqlServerName & ResourceStrings.LookupString(657128), vbInformation, ResourceStrings.LookupString(29299))
                    End If
                End If
            Else
                ' The file name comes from a resource string appended to the startup path, so the
                ' file is looked up next to the executable.
                Dim fiRstSchnell As New FileInfo(Application.StartupPath & ResourceStrings.LookupString(425883))
                If fiRstSchnell.Exists Then
                    ' LoadSqlConfigFile returns False without showing a message, so a file whose
                    ' values fail the trial connection ends here silently with False.
                    If LoadSqlConfigFile(fiRstSchnell) Then
                        If Not RunAdminUpdateDialog(fiRstSchnell.FullName) Then
                            MsgBox(ResourceStrings.LookupString(656956), vbOKOnly)
                        Else
                            bOk = True
                        End If
                    End If
                Else
                    ' Without the file there is no other way to obtain connection values, so the
                    ' user is told and the result stays False.
                    MsgBox(ResourceStrings.LookupString(657012), vbOKOnly, ResourceStrings.LookupString(657296))
                End If
            End If
            CheckSqlServerSetup = bOk
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function


    ''' <summary>
    ''' The result is True only when the selection dialog closes with OK; Cancel or an exception
    ''' gives False.
    ''' </summary>
    Public Function ShowSqlServerSelection() As Boolean
        ShowSqlServerSelection = Nothing
        Dim bOk As Boolean = False
        Try

            Dim aForm As New frmSqlServerAuswahl
            If aForm.ShowDialog() = DialogResult.OK Then
                ' The tag is a resource prefix followed by the major version number; for example,
                ' major version 7 appends "7" to the prefix.
                AppGlobals.ReportTag = ResourceStrings.LookupString(18190) & My.Application.Info.Version.Major
                bOk = True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ShowSqlServerSelection = bOk
    End Function


    ''' <summary>
    ''' Has no Try block, so exceptions from HoleDaten or Speichern reach the caller. It acts only
    ''' on an existing, connected DataConnection and a user ID of zero or more.
    ''' </summary>
    Private Sub ResetActiveUserLogin()
        If Not AppGlobals.DataConnection Is Nothing Then
            If AppGlobals.DataConnection.IstVerbunden Then
                If JVDB.gSQLAktUserID > -1 Then
                    Dim aDa As New DBDaten(AppGlobals.DataConnection)
                    ' The query text is a resource string with the integer user ID appended.
                    aDa.HoleDaten(ResourceStrings.LookupString(296468) & JVDB.gSQLAktUserID, True, False)
                    ' Zero rows or several rows leave the data untouched; only a unique match is
                    ' changed and saved.
                    If aDa.AnzahlZeilen = 1 Then
                        aDa.Tabelle.Rows(0)(ResourceStrings.LookupString(249042)) = False
                        aDa.Speichern("", Nothing)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True even when no debugger is attached and nothing is written.
    ''' </summary>
    Public Function ApplyDebugSettings() As Boolean
        ApplyDebugSettings = Nothing


        Dim bOk As Boolean = False

        Try
            If System.Diagnostics.Debugger.IsAttached Then
                ' These four resource keys are the same ones that LoadSqlConfigFile and
                ' RunAdminUpdateDialog read from a configuration file.
                SetXmlSetting(ResourceStrings.LookupString(24903), strHlpSqlServerName, False)
                SetXmlSetting(ResourceStrings.LookupString(26275), strHlpSQLDBPfad, False)
                SetXmlSetting(ResourceStrings.LookupString(26294), "soll.nix.done", False)
                ' Only the last write passes True, so the settings are saved and reloaded once,
                ' after all four values are in the file.
                SetXmlSetting(ResourceStrings.LookupString(26300), "passwort.done", True)
            End If
            bOk = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ApplyDebugSettings = bOk
    End Function

    Private Function ValidateLicensePath(ByVal nLic As Integer) As Boolean
        ValidateLicensePath = Nothing

        Try
            Dim sDbPath As String = ResourceStrings.LookupString(24410)
            ' Under a debugger an extra resource suffix is appended to the checked path.
            If Debugger.IsAttached Then sDbPath &= ResourceStrings.LookupString(24401)
            Dim strHelp = clsLicense.chkPathAdmits(sDbPath.ToString, 2)
            If Not strHelp = ResourceStrings.LookupString(24384) Then
                ' The first three characters are treated as a prefix and the rest is message text.
                ' A string shorter than three characters throws, which is logged, and the result
                ' is False.
                Dim strMsg As String = strHelp.Substring(3)
                ' Select Case True runs the first case whose StartsWith test is True; a string
                ' matching none of the three prefixes leaves False.
                Select Case True
                    Case strHelp.StartsWith(ResourceStrings.LookupString(29313))
                        MsgBox(strMsg & ResourceStrings.LookupString(24398), vbExclamation, ResourceStrings.LookupString(23800))
                        ValidateLicensePath = False
                    Case strHelp.StartsWith(ResourceStrings.LookupString(23764))
                        ' When gUsrSqlStart is already set, the user is only informed and the
                        ' check passes.
                        If My.Settings.gUsrSqlStart Then
                            MsgBox(ResourceStrings.LookupString(23762) & strMsg & ResourceStrings.LookupString(23605), vbOKOnly, ResourceStrings.LookupString(29299))
                            ValidateLicensePath = True
                        Else
                            ' After Yes, the result is whatever gUsrSqlStart holds once the
                            ' restricted settings dialog closes, so closing it without turning the
                            ' setting on gives False.
                            If MsgBox(ResourceStrings.LookupString(24041) & strMsg & ResourceStrings.LookupString(24008), vbYesNo, ResourceStrings.LookupString(29299)) = vbYes Then
                                Dim aFrm As New frmWwEinstellungen
                                aFrm.bOnlygUsrSqlStart = True
                                aFrm.ShowDialog()
                                ValidateLicensePath = My.Settings.gUsrSqlStart
                            Else
                                ValidateLicensePath = False
                            End If
                        End If
                    Case strHelp.StartsWith(ResourceStrings.LookupString(23882))
                        MsgBox(ResourceStrings.LookupString(23880) & strMsg & ResourceStrings.LookupString(17083), vbOKOnly)
                        ValidateLicensePath = False
                End Select
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Adds 50 key/value pairs to AppGlobals.RequiredTables. An exception from any Add stops the
    ''' sequence at that pair, the pairs already added stay in the collection, and the result is
    ''' False.
    ''' </summary>
    Private Function LoadMessageTable() As Boolean
        LoadMessageTable = Nothing
        Dim bOk As Boolean = True
        Try
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25032), ResourceStrings.LookupString(657401))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25080), ResourceStrings.LookupString(52441))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(52270), ResourceStrings.LookupString(52252))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31840), ResourceStrings.LookupString(657387))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32602), ResourceStrings.LookupString(657363))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(26977), ResourceStrings.LookupString(52375))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25064), ResourceStrings.LookupString(657373))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(20501), ResourceStrings.LookupString(52379))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31798), ResourceStrings.LookupString(657351))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31783), ResourceStrings.LookupString(657356))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31977), ResourceStrings.LookupString(657201))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25197), ResourceStrings.LookupString(657210))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31934), ResourceStrings.LookupString(657185))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31837), ResourceStrings.LookupString(657195))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(24949), ResourceStrings.LookupString(52352))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(27241), ResourceStrings.LookupString(657173))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32161), ResourceStrings.LookupString(52454))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32231), ResourceStrings.LookupString(657158))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32233), ResourceStrings.LookupString(657163))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(24987), ResourceStrings.LookupString(52436))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25000), ResourceStrings.LookupString(657264))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(24968), ResourceStrings.LookupString(657254))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(52416), ResourceStrings.LookupString(52280))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(105347), ResourceStrings.LookupString(657257))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(109768), ResourceStrings.LookupString(657245))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32180), ResourceStrings.LookupString(52239))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(24861), ResourceStrings.LookupString(52468))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31860), ResourceStrings.LookupString(52462))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(81815), ResourceStrings.LookupString(657229))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(310), ResourceStrings.LookupString(656575))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(81918), ResourceStrings.LookupString(656545))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(26747), ResourceStrings.LookupString(656552))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(303896), ResourceStrings.LookupString(656540))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25388), ResourceStrings.LookupString(656514))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(303668), ResourceStrings.LookupString(656520))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25396), ResourceStrings.LookupString(656635))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32001), ResourceStrings.LookupString(656621))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25503), ResourceStrings.LookupString(656592))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(32585), ResourceStrings.LookupString(656583))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31964), ResourceStrings.LookupString(64200))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25804), ResourceStrings.LookupString(656589))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(25311), ResourceStrings.LookupString(656435))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(656441), ResourceStrings.LookupString(656407))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31995), ResourceStrings.LookupString(656412))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(31771), ResourceStrings.LookupString(656385))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(656394), ResourceStrings.LookupString(656486))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(656467), ResourceStrings.LookupString(656452))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(656822), ResourceStrings.LookupString(656803))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(139832), ResourceStrings.LookupString(656785))
            AppGlobals.RequiredTables.Add(ResourceStrings.LookupString(151234), ResourceStrings.LookupString(656793))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            bOk = False
        End Try
        LoadMessageTable = bOk
    End Function

    ''' <summary>
    ''' The guard adds the 25 names only while the collection holds fewer than 20 entries. After a
    ''' full first call the count is at least 25, so a repeated call adds nothing, while a
    ''' collection with 0 to 19 entries receives all 25 on top.
    ''' </summary>
    Private Function LoadKeywordList() As Boolean
        LoadKeywordList = Nothing
        Dim bOk As Boolean = True
        Try

            If AppGlobals.GrantedFormNames.Count < 20 Then
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(32386))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656769))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(32593))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656889))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(24622))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(25312))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656850))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(24745))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656844))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(25568))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(31763))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656690))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(250965))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(24931))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656696))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656661))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656640))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(32044))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(26304))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(21501))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656764))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656727))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(656708))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(658103))
                AppGlobals.GrantedFormNames.Add(ResourceStrings.LookupString(658080))
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            LoadKeywordList = False
            bOk = False
        End Try
        LoadKeywordList = bOk
    End Function


    ''' <summary>
    ''' Returns the full path when the file exists, an empty string when it is missing, and Nothing
    ''' after an outer exception. AppGlobals.FDB is disconnected in every case before returning.
    ''' </summary>
    Public Function GetVerifiedFilePath(Optional ByVal bSilent As Boolean = False) As String
        GetVerifiedFilePath = Nothing

        Dim strHlp = ""

        Dim strAufruf = strHlp
        Dim strDest As String = ""
        Try
            Dim fi As New FileInfo(Application.StartupPath & ResourceStrings.LookupString(360372) & ConfigFileName)
            ' With bSilent set, a missing file only produces the empty result, without a message.
            If Not fi.Exists Then
                If Not bSilent Then MsgBox(ResourceStrings.LookupString(360241) & fi.FullName & ResourceStrings.LookupString(658079), vbOKOnly, ResourceStrings.LookupString(29299))
            Else
                strDest = fi.FullName
                If Not Debugger.IsAttached Then
                    ' Outside a debugger and when not silent, the length must stay within 30 bytes
                    ' of this value.
                    Dim nChkOrgFileLen As Integer = 3289088
                    If Not bSilent Then
                        ' Both bounds are exclusive, so 3289058 to 3289118 bytes pass; for
                        ' example, 3289100 passes and 3289200 is reported. A mismatch is logged
                        ' and shown but does not change the returned path.
                        If fi.Length > nChkOrgFileLen + 30 Or fi.Length < nChkOrgFileLen - 30 Then
                            ' The exception object only carries the message into jvErr and is
                            ' never thrown.
                            Dim e As New NullReferenceException(ResourceStrings.LookupString(657997))
                            clsJvErr.jvErr(e, True, "", "", False, ResourceStrings.LookupString(29313))
                            MsgBox(fi.FullName & ResourceStrings.LookupString(658314) & fi.Length & ResourceStrings.LookupString(658431) & nChkOrgFileLen, vbOKOnly)
                        End If
                    End If
                End If
            End If
            ' The disconnect has its own Try, so a failure there is logged and the path found
            ' above is still returned.
            Try
                AppGlobals.FDB.Trennen()
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
            GetVerifiedFilePath = strDest

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function


    ''' <summary>
    ''' Swaps in a replacement file beside the verified path. Calling GetVerifiedFilePath(True) also
    ''' disconnects AppGlobals.FDB before any file is touched.
    ''' </summary>
    Public Sub ReplaceUpdateFile()

        Try
            Dim strDest As String = GetVerifiedFilePath(True)
            If Not strDest = "" Then
                Dim fi As New FileInfo(strDest)
                ' The last four characters of the path are dropped and a resource suffix is
                ' appended. For example, "C:\App\data.cfg" becomes "C:\App\data" followed by the
                ' suffix.
                Dim fix As New FileInfo(Left(strDest, Len(strDest) - 4) & ResourceStrings.LookupString(658402))
                If fi.Exists AndAlso fix.Exists Then
                    ' The existing file is removed first, but only when the replacement exists.
                    ' FileInfo.MoveTo on this framework throws when the target name is already
                    ' taken.
                    fi.Delete()
                End If
                Application.DoEvents()
                ' If the original could not be deleted because the replacement was missing, this
                ' test also fails and nothing moves. If only the replacement exists, it simply
                ' takes the target name.
                If fix.Exists Then
                    fix.MoveTo(strDest)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Edits the application's own configuration file as raw XML rather than through the
    ''' Configuration API. When bReload is set, My.Settings is then saved and reloaded.
    ''' </summary>
    Public Sub SetXmlSetting(ByVal strKey As String, ByVal strVal As String,
                    Optional ByVal bReload As Boolean = True)
        Dim xmlDoc = New XmlDocument
        Dim strAppConfigPath As String
        Dim node As XmlNode
        Try

            ' ConfigurationUserLevel.None selects the application-level configuration file, not a
            ' per-user file; only its FilePath is used.
            Dim config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            strAppConfigPath = config.FilePath

            xmlDoc.Load(strAppConfigPath)
            ' The target is the child list of the first child of the first element with this tag
            ' name. Nodes that are no elements, such as comments, are passed over; the first
            ' attribute of each element is compared with the key. A missing element or an
            ' attribute-less element raises, and the error is logged.
            For Each node In xmlDoc.GetElementsByTagName(ResourceStrings.LookupString(658408))(0).FirstChild.ChildNodes
                If node.NodeType <> XmlNodeType.Element Then Continue For
                Dim attribValue As String = node.Attributes(0).Value
                ' Only the first matching element is changed, and its first child's text is
                ' replaced; later elements with the same key are left as they are.
                If node.Attributes(0).Value = strKey Then
                    node.FirstChild.InnerText = strVal
                    Exit For
                End If
            Next
            ' The document is saved even when no key matched, so an unknown key leaves the file's
            ' content unchanged without any error.
            xmlDoc.Save(strAppConfigPath)
            If bReload Then
                My.Settings.Save()
                My.Settings.Reload()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Uses the same lookup as SetXmlSetting, but on any file path given by the caller. It returns
    ''' the first child's text of the first match, or an empty string when nothing matches or any
    ''' step throws.
    ''' </summary>
    Public Function ReadXmlSetting(ByVal strKey As String, ByVal derModConfig As String) As String
        ReadXmlSetting = Nothing
        Dim strHlp As String = ""
        Dim xmlDoc = New XmlDocument
        Try
            Dim node As XmlNode
            xmlDoc.Load(derModConfig)
            For Each node In xmlDoc.GetElementsByTagName(ResourceStrings.LookupString(658408))(0).FirstChild.ChildNodes
                If node.NodeType <> XmlNodeType.Element Then Continue For
                Dim attribValue As String = node.Attributes(0).Value
                If node.Attributes(0).Value = strKey Then
                    ' An element without child nodes throws here; that is logged and the empty
                    ' result is returned.
                    strHlp = node.FirstChild.InnerText
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ReadXmlSetting = strHlp
    End Function


    ''' <summary>
    ''' True only when an element with the key exists; its value is not read. Together with
    ''' ReadXmlSetting, this tells a missing key apart from a key whose value is empty.
    ''' </summary>
    Public Function HasXmlSetting(ByVal strKey As String, ByVal derModConfig As String) As Boolean
        HasXmlSetting = Nothing
        Dim bHlp As Boolean = False
        Dim xmlDoc = New XmlDocument
        Try
            Dim node As XmlNode
            xmlDoc.Load(derModConfig)
            For Each node In xmlDoc.GetElementsByTagName(ResourceStrings.LookupString(658408))(0).FirstChild.ChildNodes
                If node.NodeType <> XmlNodeType.Element Then Continue For
                Dim attribValue As String = node.Attributes(0).Value
                If node.Attributes(0).Value = strKey Then
                    bHlp = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        HasXmlSetting = bHlp
    End Function


    ''' <summary>
    ''' Schreibt Wert in appconfig, falls der Schlüssel noch fehlt
    ''' </summary>
    Public Sub SetAppSetting(ByVal key As String, ByVal value As String)
        ' An existing key keeps its value, and only a missing key is added. Save with Modified
        ' writes only changed parts, and RefreshSection makes the next AppSettings read come from
        ' disk. Only ConfigurationErrorsException is caught; other exceptions reach the caller.
        Try
            'load config document for current assembly 
            Dim xmlDoc = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
            Dim settings = xmlDoc.AppSettings.Settings
            If IsNothing(settings(key)) Then
                settings.Add(key, value)
            End If
            xmlDoc.Save(ConfigurationSaveMode.Modified)
            ConfigurationManager.RefreshSection(xmlDoc.AppSettings.SectionInformation.Name)
        Catch e As ConfigurationErrorsException
            clsJvErr.jvErr(e, True, ResourceStrings.LookupString(658372), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Fills the shared SQLWerte fields from the given file, with the last two values passed
    ''' through clsVerschl.TextEntschluesseln, and tries a connection. Finally always empties the
    ''' four fields, so they hold the file's values only during this call.
    ''' </summary>
    Private Function LoadSqlConfigFile(ByVal fiRstSchnell As System.IO.FileInfo) As Boolean
        LoadSqlConfigFile = Nothing
        Dim bOk As Boolean = False
        Try
            If fiRstSchnell.Exists Then
                SQLWerte.exCfgSqlInstServername = ReadXmlSetting(ResourceStrings.LookupString(24903), fiRstSchnell.FullName)
                SQLWerte.exCfgSqlInstDataPath = ReadXmlSetting(ResourceStrings.LookupString(26275), fiRstSchnell.FullName)
                SQLWerte.exCfgSqlInstAnmeldename = clsVerschl.TextEntschluesseln(ReadXmlSetting(ResourceStrings.LookupString(26294), fiRstSchnell.FullName))
                SQLWerte.exCfgSqlInstKennwort = clsVerschl.TextEntschluesseln(ReadXmlSetting(ResourceStrings.LookupString(26300), fiRstSchnell.FullName))
            End If
            ' When the file is missing, this test uses whatever the fields held on entry.
            If Not SQLWerte.exCfgSqlInstServername = "" And
                Not SQLWerte.exCfgSqlInstDataPath = "" And
                Not SQLWerte.exCfgSqlInstAnmeldename = "" And
                Not SQLWerte.exCfgSqlInstKennwort = "" Then
                bOk = True
            End If
            If bOk Then
                AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, False, True)
                If AppGlobals.DataConnection.IstVerbunden Then
                    ' The connection is closed at once, because it only serves to prove that the
                    ' values work.
                    AppGlobals.DataConnection.Trennen()
                    bOk = True
                Else
                    bOk = False
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(658236), "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Runs after success, failure and exceptions alike, so a following CheckSqlServerSetup
            ' call sees empty fields unless other code fills them again.
            SQLWerte.exCfgSqlInstServername = ""
            SQLWerte.exCfgSqlInstDataPath = ""
            SQLWerte.exCfgSqlInstAnmeldename = ""
            SQLWerte.exCfgSqlInstKennwort = ""
        End Try
        LoadSqlConfigFile = bOk
    End Function


    ''' <summary>
    ''' Works only for a user who passes checkUserIsAdmin(True). It shows the server dialog
    ''' prefilled from the file; on OK, the file is copied to a versioned name, the original is
    ''' deleted, and bInUpdate is cleared. A normal non-success path sets AbortOnFailure.
    ''' </summary>
    Private Function RunAdminUpdateDialog(ByVal strAppConfigPath As String) As Boolean
        RunAdminUpdateDialog = Nothing

        Dim bOk As Boolean = False
        Try
            If clsLicense.checkUserIsAdmin(True) Then
                Dim aForm As New frmSqlServerAuswahl
                Dim strFirma As String = ResourceStrings.LookupString(58661)
                Dim strCfgServer = ReadXmlSetting(ResourceStrings.LookupString(24903), strAppConfigPath)
                aForm.ServerTabPage.Text = ResourceStrings.LookupString(58661)
                RemoveTab(aForm.AuthTabPage)
                RemoveTab(aForm.DetailsTabPage)
                RemoveTab(aForm.TabPage4)

                aForm.ServerHintLabel.Text = ResourceStrings.LookupString(658273) & My.Application.Info.Version.Major & ResourceStrings.LookupString(658240)
                aForm.ServerLabel.Visible = False
                aForm.ConnectionGroup.Enabled = False
                ' The stored server value is split at the first occurrence of a resource
                ' separator. For a 12-character value with the separator at index 5, the server
                ' box gets characters 0 to 4 and the database box gets characters 6 to 11.
                aForm.ServerTextBox.Text = strCfgServer.Substring(0, strCfgServer.IndexOf(ResourceStrings.LookupString(22235)))
                ' Without a separator, IndexOf returns -1, so Substring(0, -1) on the line above
                ' throws ArgumentOutOfRangeException. That is logged and leaves False, and
                ' AbortOnFailure is skipped.
                aForm.DatabaseTextBox.Text = strCfgServer.Substring(strCfgServer.IndexOf(ResourceStrings.LookupString(22235)) + 1)
                aForm.UserNameTextBox.Text = clsVerschl.TextEntschluesseln(ReadXmlSetting(ResourceStrings.LookupString(26294), strAppConfigPath))
                aForm.PasswordTextBox.Text = clsVerschl.TextEntschluesseln(ReadXmlSetting(ResourceStrings.LookupString(26300), strAppConfigPath))
                aForm.ServerNameLabel.Text = strCfgServer
                aForm.CancelButton.Text = ResourceStrings.LookupString(546)
                aForm.OkButton.Text = strFirma
                aForm.ToolTipHelp.SetToolTip(aForm.OkButton, ResourceStrings.LookupString(658273) & My.Application.Info.Version.Major & ResourceStrings.LookupString(658240))
                aForm.OkButton.Select()
                ' This message is shown before the dialog opens, not after it closes.
                MsgBox(ResourceStrings.LookupString(657585) & My.Application.Info.Version.Major & ResourceStrings.LookupString(657581), vbOKOnly, ResourceStrings.LookupString(657663))
                If aForm.ShowDialog() = DialogResult.OK Then
                    Dim fiVerlauDB As New FileInfo(strAppConfigPath)
                    If fiVerlauDB.Exists Then
                        ' A file at a name built from a resource suffix plus ProductVersion is
                        ' removed if present. The copy target below is built the same way from its
                        ' own resource suffix.
                        If System.IO.File.Exists(fiVerlauDB.FullName & ResourceStrings.LookupString(657607) & Application.ProductVersion.ToString) Then
                            System.IO.File.Delete(fiVerlauDB.FullName & ResourceStrings.LookupString(657607) & Application.ProductVersion.ToString)
                        End If
                        fiVerlauDB.CopyTo(fiVerlauDB.FullName & ResourceStrings.LookupString(657600) & Application.ProductVersion)
                        ' The original is deleted only after CopyTo returns, and CopyTo throws
                        ' when it fails, so the original is never removed without a copy.
                        fiVerlauDB.Delete()
                        SQLWerte.bInUpdate = False

                        bOk = True
                    End If
                End If
            End If
            If Not bOk Then
                ' An exception jumps past this line to the Catch block, so only the normal failure
                ' paths set AbortOnFailure.
                AbortOnFailure = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        RunAdminUpdateDialog = bOk
    End Function


    ''' <summary>
    ''' Returns an empty string for a Nothing key, for a missing value and for any read error, since
    ''' the empty Catch discards the error. A missing value makes GetValue return Nothing, and
    ''' ToString on it throws.
    ''' </summary>
    Private Function ReadRegistryValue(ByVal akey As RegistryKey) As String
        ReadRegistryValue = Nothing
        Dim strHlp As String = ""
        Try
            If Not akey Is Nothing Then
                strHlp = akey.GetValue(ResourceStrings.LookupString(657610)).ToString
            End If
        Catch ex As Exception
        End Try
        ReadRegistryValue = strHlp
    End Function


End Module
