' Checks the version stored in a database against a target version and, when the stored one is
' older, brings the database forward one update step at a time. ValidateVersion reads the stored
' id, minor and build through DatabaseMaintenance.ReadVersionInfo and compares them with the
' target or with the running application's version. It then either shows a message and returns
' False, or loops on IsVersionLower, calling RunUpdateStep for each intermediate version.
' RunUpdateStep picks a step function from the three version parts, and the step functions in this
' module end by calling QueryVersionRecord. CheckVersionAfterDelay waits, then validates against a
' fixed minor of 4, and BuildTimestamp formats the assembly file's write time.
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports lorreVel

Partial Module DatabaseUpdater

    Public Function ReadRegistryValue() As String
        ' Left keeps the characters up to and including the last match of the looked-up separator
        ' (index plus one). If the separator is absent, LastIndexOf gives -1, so Left takes 0
        ' characters and the folder is empty.
        Dim installFolder As String = Left(ExecutablePath, ExecutablePath.LastIndexOf(ResourceStrings.LookupString(22235)) + 1)
        Dim oKey As RegistryKey
        ' The key is opened read-only (False) and closed at once; OpenSubKey returns Nothing for a
        ' missing key, which is why Close is guarded.
        oKey = Registry.LocalMachine.OpenSubKey(ExecutablePath, False)
        If oKey IsNot Nothing Then oKey.Close()
        Dim result As String = ""
        Dim keyName As String = ""
        Dim keyValue As String = ""
        Dim [iN] As Integer
        Dim entryName As String = ""
        Dim tFil As System.IO.FileInfo
        Dim Path As String = ResourceStrings.LookupString(23764)

        ReadRegistryValue = result
    End Function


    Public Sub ReleaseRegistryKey()
        Dim oKey As RegistryKey
    End Sub

    ''' <summary>
    ''' Uses the last write time of the executing assembly's file, not a stamp embedded in the
    ''' assembly, so copying or touching the file changes the result. Date and time use the current
    ''' culture's short formats, joined by a looked-up separator.
    ''' </summary>
    Public ReadOnly Property BuildTimestamp() As String
        Get
            Dim myfile As FileInfo = New FileInfo(Assembly.GetExecutingAssembly().Location.ToString)
            BuildTimestamp = myfile.LastWriteTime.ToShortDateString & ResourceStrings.LookupString(29325) _
                   & myfile.LastWriteTime.ToShortTimeString
        End Get
    End Property


    ''' <summary>
    ''' Builds a target of Row = majorVersion, Column = 4, Page = 0 and hands it to ValidateVersion.
    ''' Because Row is set, ValidateVersion keeps this target instead of the application's version,
    ''' unless majorVersion is 0, in which case all three parts are replaced.
    ''' </summary>
    Public Function CheckVersionAfterDelay(ByVal majorVersion As Integer, ByVal databasePath As String) As Boolean
        Dim result As Boolean = False
        Try

            Dim target As New DocumentTools.GridCell
            target.Row = majorVersion
            ' With Page 0, a database already at minor 4 and any build above 0 fails the build
            ' check in ValidateVersion (error level 3), while one at minor 3 is patched up to 4.0.
            target.Column = 4
            target.Page = 0
            Debug.Print(databasePath & ResourceStrings.LookupString(29325) & target.Row.ToString _
                        & ResourceStrings.LookupString(22237) & target.Column.ToString)
            ' Blocks the calling thread for one second before the version is read; on a UI thread
            ' the window stops responding for that time.
            Threading.Thread.Sleep(1000)
            result = ValidateVersion(databasePath, target)
        Catch ex As Exception
            ' Any exception is passed to the shared error handler and the function returns its
            ' initial False.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        CheckVersionAfterDelay = result
    End Function

    ''' <summary>
    ''' Returns True when the database matches the target or was patched up to it, and False after a
    ''' mismatch message, a failed update step or an exception. Error levels: 4 means no version
    ''' record (Id 0), 1 a different major, 2 a newer stored minor, 3 a newer stored build at the
    ''' same minor. Patch levels 2 and 3 mark an older minor or build, and lead into the update
    ''' loop.
    ''' </summary>
    Public Function ValidateVersion(ByVal databasePath As String, Optional ByVal target As DocumentTools.GridCell = Nothing) As Boolean
        ValidateVersion = True
        Try
            Dim versionRecord As DocumentTools.PageRecord
            Dim appVersion As Version
            versionRecord = Nothing
            Dim message As String = ""
            Dim caption As String = ResourceStrings.LookupString(16592)
            ' Keeps only the part after the last separator for the messages; without a separator,
            ' LastIndexOf gives -1, so the whole path is used.
            Dim fileName As String = databasePath.Substring(databasePath.LastIndexOf(ResourceStrings.LookupString(22235)) + 1)
            Dim patchLevel As Integer = 0
            Dim errorLevel As Integer = 0
            ' Highest build that is run within a minor before moving on to the next minor; builds
            ' above 25 in an older minor are never run.
            Dim lastBuild As Integer = 25

            versionRecord = DatabaseMaintenance.ReadVersionInfo(databasePath)

            ' An Id of 0 is taken as "no version record", and all later comparisons are skipped.
            If versionRecord.Id = 0 Then
                errorLevel = 4
            End If

            appVersion = My.Application.Info.Version

            ' A target whose Row is 0 is filled from the application's assembly version: major,
            ' minor and build map to Row, Column and Page.
            If target.Row = 0 Then
                target.Row = appVersion.Major
                target.Column = appVersion.Minor
                target.Page = appVersion.Build
            End If

            Debug.Print(versionRecord.Id & ResourceStrings.LookupString(29325) & target.Row)
            If errorLevel = 0 Then

                ' The major part has to match exactly; there is no patch path between majors, only
                ' the error message.
                If versionRecord.Id <> target.Row Then
                    errorLevel = 1
                End If

                If errorLevel = 0 Then
                    ' Minor is compared before build. A newer stored minor is an error, while an
                    ' older one marks patching and skips the build check below, so an older minor
                    ' with a higher build still patches.
                    If versionRecord.Width > target.Column Then
                        errorLevel = 2
                    ElseIf versionRecord.Width < target.Column Then
                        patchLevel = 2
                    End If
                End If

                If errorLevel = 0 And patchLevel = 0 Then
                    ' This compares against the target's build, just as the minor check above uses
                    ' target.Column.
                    If versionRecord.Height > target.Page Then
                        errorLevel = 3
                    ElseIf versionRecord.Height < target.Page Then
                        patchLevel = 3
                    End If
                End If

            End If

            ' Every error level shows a modal message and returns False; no update step runs in
            ' that case.
            If errorLevel > 0 Then

                Dim text As String = ""
                ' The same looked-up suffix ends every message text.
                Dim suffix As String = ResourceStrings.LookupString(657457)
                Select Case errorLevel
                    Case 1
                        text = ResourceStrings.LookupString(657408) & fileName & ResourceStrings.LookupString(657530) _
                        & versionRecord.Id & ResourceStrings.LookupString(657494) & target.Row & suffix

                    Case 2, 3
                        text = ResourceStrings.LookupString(657408) & fileName & ResourceStrings.LookupString(657476) _
                        & versionRecord.Id & ResourceStrings.LookupString(22237) _
                        & versionRecord.Width & ResourceStrings.LookupString(22237) & versionRecord.Height & ResourceStrings.LookupString(657847) _
                        & suffix

                    ' Level 4 also replaces the caption, because there is no version to show in
                    ' the text.
                    Case 4
                        text = ResourceStrings.LookupString(657721) & suffix
                        caption = ResourceStrings.LookupString(657721)
                End Select

                MsgBox(text, vbInformation, caption)
                ValidateVersion = False

            ElseIf patchLevel > 0 Then
                ' ruft die Funktion für den Patch auf
                Dim minorRaised As Boolean = False
                ' Repeats until IsVersionLower reports the stored minor and build have reached the
                ' target. Worked example: stored 5.1.23, target 5.2.12. The first pass runs 5.1.24
                ' and 5.1.25, raises Width to 2, runs 5.2.0, then 5.2.1 to 5.2.12 and sets Height
                ' to 12. The next check compares 1212 with 1212 and the loop ends. Any step
                ' returning False leaves the loop, and that False is the function's result.
                Do While IsVersionLower(versionRecord, target)
                    ' versionRecord is a local copy that the loop advances in memory; the
                    ' database's own record changes only through the step functions.
                    If versionRecord.Width < target.Column Then
                        minorRaised = True
                        ' Runs every remaining build of the current minor up to lastBuild. Exit Do
                        ' here leaves the whole loop, not just the For.
                        For buildNo As Integer = versionRecord.Height + 1 To lastBuild
                            ValidateVersion = RunUpdateStep(databasePath, Split(versionRecord.Id.ToString & ResourceStrings.LookupString(29325) _
                                    & versionRecord.Width.ToString _
                                    & ResourceStrings.LookupString(29325) & buildNo, ResourceStrings.LookupString(29325)))
                            If Not ValidateVersion Then
                                Exit Do
                            End If
                        Next buildNo
                        ' Moves to the next minor only after all its remaining builds succeeded.
                        versionRecord.Width = versionRecord.Width + 1
                    End If

                    ' minorRaised stays True for the rest of the loop, so every later pass also
                    ' resets Height to 0 and runs the ".0" step of the new minor.
                    If minorRaised Then
                        versionRecord.Height = 0
                        ValidateVersion = RunUpdateStep(databasePath, Split(versionRecord.Id.ToString & ResourceStrings.LookupString(29325) _
                                & versionRecord.Width.ToString _
                                & ResourceStrings.LookupString(29325) & versionRecord.Height, ResourceStrings.LookupString(29325)))
                        If Not ValidateVersion Then
                            Exit Do
                        End If
                    End If

                    ' Reached in the same pass once Width has caught up with the target, or
                    ' directly when only the build was older (patch level 3).
                    If versionRecord.Width = target.Column Then
                        ' Runs builds Height+1 through the target build. When Height already
                        ' equals the target build the range is empty and nothing runs.
                        For buildNo As Integer = versionRecord.Height + 1 To target.Page
                            ValidateVersion = RunUpdateStep(databasePath, Split(versionRecord.Id.ToString & ResourceStrings.LookupString(29325) _
                                    & versionRecord.Width.ToString _
                                    & ResourceStrings.LookupString(29325) & buildNo, ResourceStrings.LookupString(29325)))
                            If Not ValidateVersion Then
                                Exit For
                            End If
                        Next buildNo
                        If Not ValidateVersion Then
                            Exit Do
                        End If
                        ' Setting Height to the target build makes the next IsVersionLower call
                        ' return False, which ends the loop.
                        versionRecord.Height = target.Page

                    End If
                Loop

            End If

        Catch ex As Exception
            ' An exception anywhere, including in an update step, is logged and turns the result
            ' into False.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ValidateVersion = False
        End Try
    End Function

    ''' <summary>
    ''' Compares only minor and build; the major (Id) is not part of the comparison, because
    ''' ValidateVersion has already required it to match.
    ''' </summary>
    Private Function IsVersionLower(ByVal record As DocumentTools.PageRecord, ByVal target As DocumentTools.GridCell) As Boolean
        Dim result As Boolean
        Try
            Dim targetBuild As String = target.Page.ToString
            Dim recordBuild As String = record.Height.ToString
            ' While a build text is one character long, the looked-up string is put in front of
            ' it, so single-digit builds are lengthened before joining.
            Do While targetBuild.Length = 1
                targetBuild = ResourceStrings.LookupString(29313) & targetBuild
            Loop
            Do While recordBuild.Length = 1
                recordBuild = ResourceStrings.LookupString(29313) & recordBuild
            Loop
            ' Joins "1", the minor and the build text and converts the result with CInt. Example:
            ' minor 2, build 12 gives 1212, and minor 3, build 10 gives 1310, so 2.12 counts as
            ' lower than 3.10.
            Dim recordValue As Integer = CInt(1 & record.Width & recordBuild)
            Dim targetValue As Integer = CInt(1 & target.Column & targetBuild)
            ' A result too large for Integer makes CInt throw, and the catch leaves result at
            ' False, which ends the patch loop in ValidateVersion.
            result = recordValue < targetValue
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        IsVersionLower = result
    End Function

    ''' <summary>
    ''' version must hold three text parts (major, minor, build); fewer raise an exception and
    ''' return False. Parts are compared as text against looked-up strings, so the text must match
    ''' exactly. A version that matches no case, or an empty case, leaves the result True, so the
    ''' patch loop treats it as done and moves on.
    ''' </summary>
    Private Function RunUpdateStep(ByVal databasePath As String, ByVal version() As String) As Boolean
        ' Function zum Update einer Wegweiserversion auf die nächst höhere
        RunUpdateStep = True
        Try
            Dim installPath As String = ""

            ' Reads the path value from the first row of a query on the secondary connection. This
            ' runs on every call, and when no row is found the step fails, which stops
            ' ValidateVersion's loop.
            Dim data As New DBDaten(AppGlobals.SecondaryConnection)
            data.HoleDaten(ResourceStrings.LookupString(657691), True, False)
            If data.Tabelle.Rows.Count > 0 Then
                installPath = data.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)).ToString
            Else
                MsgBox(ResourceStrings.LookupString(657781))
                Return False
            End If

            ' Outer level selects the major, the next the minor, the innermost the build.
            ' Depending on the case, the third argument is either a looked-up string or the
            ' install path read above.
            Select Case version(0)
                Case ResourceStrings.LookupString(657758)
                    Select Case version(1)
                        Case ResourceStrings.LookupString(29313)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(23764)
                                    RunUpdateStep = ExecuteFinalSqlSequence(databasePath, version, ResourceStrings.LookupString(657743))
                                Case ResourceStrings.LookupString(24384)
                                    RunUpdateStep = ExecuteCleanupSql(databasePath, version, ResourceStrings.LookupString(659124))
                                Case ResourceStrings.LookupString(23882)
                                    RunUpdateStep = RunPlainStepE(databasePath, version, ResourceStrings.LookupString(659129))
                            End Select
                        Case ResourceStrings.LookupString(23764)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                                    RunUpdateStep = CheckColumnLengthsAndMigrate(databasePath, version, ResourceStrings.LookupString(659118))
                                Case ResourceStrings.LookupString(23764)
                            End Select
                        Case ResourceStrings.LookupString(24384)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                            End Select
                        Case ResourceStrings.LookupString(23882)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                                    SyncTableRowsFromData(databasePath, version, ResourceStrings.LookupString(659091))
                            End Select
                    End Select
                Case ResourceStrings.LookupString(657755)
                    Select Case version(1)
                        Case ResourceStrings.LookupString(29313)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(23764)
                                    RunUpdateStep = ExecuteSingleSqlNoTransaction(databasePath, version, ResourceStrings.LookupString(659096))
                                Case ResourceStrings.LookupString(24384)
                                    RunUpdateStep = ExecuteLongSqlBatch(databasePath, version, ResourceStrings.LookupString(659085))
                                Case ResourceStrings.LookupString(23882)
                                    RunUpdateStep = ExecuteTwoSqlCommands(databasePath, version, ResourceStrings.LookupString(659186))
                                Case ResourceStrings.LookupString(59678)
                                    RunUpdateStep = ExecuteSqlVariantD(databasePath, version, ResourceStrings.LookupString(659175))
                                Case ResourceStrings.LookupString(59648)
                                    RunUpdateStep = ExecuteThreeSqlCommands(databasePath, version, ResourceStrings.LookupString(659180))
                                Case ResourceStrings.LookupString(59650)
                                    RunUpdateStep = ExecuteSqlVariantC(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59656)
                                    RunUpdateStep = RunWithTodayDate(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59699)
                                    RunUpdateStep = RunConnectedStep2(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(21510)
                                    RunUpdateStep = ExecuteStartupSqlB(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(136821)
                                    RunUpdateStep = ExecuteStartupSqlA(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(315836)
                                    RunUpdateStep = ImportCsvRowsLenient(databasePath, version, installPath)
                            End Select
                        Case ResourceStrings.LookupString(23764)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                                    RunUpdateStep = RunSingleTransactionSql(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(23764)
                            End Select
                        Case ResourceStrings.LookupString(24384)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                            End Select
                    End Select
                Case ResourceStrings.LookupString(657752)
                    Select Case version(1)
                        Case ResourceStrings.LookupString(29313)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(23764)
                                Case ResourceStrings.LookupString(59678)
                                    RunUpdateStep = UpdateRowStatuses(databasePath, version, ResourceStrings.LookupString(659163))
                                Case ResourceStrings.LookupString(659153)
                                    RunUpdateStep = RunSqlWithTransaction(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(659166)
                                    RunUpdateStep = RunPlainStepWithPath(databasePath, version, installPath)
                            End Select
                        Case ResourceStrings.LookupString(23764)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                                    RunUpdateStep = ImportCsvRows(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(23764)
                            End Select
                        Case ResourceStrings.LookupString(24384)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                                    RunUpdateStep = ReconcileStatusRows(databasePath, version, installPath)
                            End Select
                    End Select
                Case ResourceStrings.LookupString(657733)
                    Select Case version(1)
                        Case ResourceStrings.LookupString(29313)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(23764)
                                    RunUpdateStep = RunMultiSqlTransaction(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(23882)
                                    RunUpdateStep = ReconcileStatusRows(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59648)
                                    RunUpdateStep = RunTransactionSql(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59656)
                                    RunUpdateStep = RunSqlPairTwo(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59699)
                                    RunUpdateStep = RunSingleSqlWithPath(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(21510)
                                    RunUpdateStep = RunSqlPairWithPath(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(315836)
                                    RunUpdateStep = CleanParentReferences(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(659136)
                                    RunConditionalSql(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(659149)
                                    RunUpdateStep = ClearDataAndRun(databasePath, version, installPath)
                            End Select
                        Case ResourceStrings.LookupString(23764)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                                Case ResourceStrings.LookupString(23764)
                            End Select
                        Case ResourceStrings.LookupString(24384)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                            End Select
                    End Select
                Case ResourceStrings.LookupString(657730)
                    Select Case version(1)
                        Case ResourceStrings.LookupString(29313)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(23764)
                                    RunUpdateStep = RunThreeSqlStatements(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(24384)
                                    RunUpdateStep = RunSqlPairStep(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(23882)
                                    RunUpdateStep = RunSqlForEachTable(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59678)
                                    RunUpdateStep = RunConnectedStep(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59648)
                                    RunUpdateStep = RunTwoSqlStatements(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59656)
                                    RunUpdateStep = RunOneSqlStatement(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(59699)
                                    RunUpdateStep = RunPlainStep(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(21510)
                                    RunUpdateStep = CompleteUpdateStep(databasePath, version, installPath)
                                ' Several build values share FinalizeUpdateStep, which runs no
                                ' commands of its own and only calls QueryVersionRecord with the
                                ' install path as the value.
                                Case ResourceStrings.LookupString(136821), ResourceStrings.LookupString(250651), _
                                     ResourceStrings.LookupString(2666), ResourceStrings.LookupString(315836)
                                    RunUpdateStep = FinalizeUpdateStep(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(659146)
                                    RunUpdateStep = ApplyDatabaseScriptsWithConnect(databasePath, version, installPath)
                                Case ResourceStrings.LookupString(658999), ResourceStrings.LookupString(659153), _
                                     ResourceStrings.LookupString(658996), ResourceStrings.LookupString(659166), _
                                     ResourceStrings.LookupString(658993)
                                    RunUpdateStep = FinalizeUpdateStep(databasePath, version, installPath)
                            End Select
                        Case ResourceStrings.LookupString(23764)
                            Select Case version(2)
                                Case ResourceStrings.LookupString(29313)
                            End Select
                    End Select
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            RunUpdateStep = False
        End Try
    End Function

    ''' <summary>
    ''' Joins the three version parts with a looked-up separator and puts them, together with value,
    ''' into one SQL text run against the database at databasePath. A Nothing result table or an
    ''' exception returns False; any other table counts as success.
    ''' </summary>
    Private Function QueryVersionRecord(ByVal databasePath As String, ByVal version() As String, ByVal value As String) As Boolean
        QueryVersionRecord = True
        Try
            Dim versionText As String = version(0) & ResourceStrings.LookupString(22237) & version(1) & ResourceStrings.LookupString(22237) & version(2)
            Dim sql As String = ResourceStrings.LookupString(659006) & versionText & ResourceStrings.LookupString(658975) & value & ResourceStrings.LookupString(22239)

            ' The third argument, False, is passed through unchanged; only a Nothing result is
            ' checked here.
            Dim table As DataTable = DatabaseGateway.RohZugriffmitDBName(databasePath, sql, False)
            If table Is Nothing Then
                QueryVersionRecord = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            QueryVersionRecord = False
        End Try
    End Function

    Private Sub LogUpdateResult(ByVal version As String(), ByVal success As Boolean, Optional ByVal text As String = "")
        Dim logged As Boolean = False
    End Sub


    ''' <summary>
    ''' The commands run on the shared FDB connection, while QueryVersionRecord works through
    ''' databasePath. The two can point to different databases if FDB was connected elsewhere.
    ''' </summary>
    Private Function ApplyDatabaseScripts(ByVal databasePath As String, ByVal version() As String, ByVal value As String) As Boolean
        ApplyDatabaseScripts = True
        Try
            Dim data As New DBDaten(AppGlobals.FDB)
            ' Every command must succeed for the version to be recorded. A failing earlier
            ' command does not stop the later ones.
            ApplyDatabaseScripts = data.pfcSqlCmd(ResourceStrings.LookupString(658954), False)
            ApplyDatabaseScripts = ApplyDatabaseScripts And data.pfcSqlCmd(ResourceStrings.LookupString(659014), False)
            ApplyDatabaseScripts = ApplyDatabaseScripts And data.pfcSqlCmd(ResourceStrings.LookupString(659359), False)
            ApplyDatabaseScripts = ApplyDatabaseScripts And data.pfcSqlCmd(ResourceStrings.LookupString(659424), False)
            ApplyDatabaseScripts = ApplyDatabaseScripts And data.pfcSqlCmd(ResourceStrings.LookupString(659259), False)
            ApplyDatabaseScripts = ApplyDatabaseScripts And data.pfcSqlCmd(ResourceStrings.LookupString(659211), False)

            ' QueryVersionRecord runs only after all six commands succeeded, so a failed command
            ' leaves it out and returns False.
            If ApplyDatabaseScripts Then
                ApplyDatabaseScripts = QueryVersionRecord(databasePath, version, value)
            End If
            LogUpdateResult(version, ApplyDatabaseScripts, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ApplyDatabaseScripts = False
        End Try
    End Function

    ''' <summary>
    ''' Connects the shared FDB to databasePath only when it is not connected yet; an existing
    ''' connection to another database is kept and used as-is.
    ''' </summary>
    Private Function ApplyDatabaseScriptsWithConnect(ByVal databasePath As String, ByVal version() As String, ByVal value As String) As Boolean
        ApplyDatabaseScriptsWithConnect = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then
                AppGlobals.FDB.Verbinden(databasePath, ResourceStrings.LookupString(177854), False, True, False)
            End If
            Dim data As New DBDaten(AppGlobals.FDB)
            ApplyDatabaseScriptsWithConnect = data.pfcSqlCmd(ResourceStrings.LookupString(659294), False)
            ApplyDatabaseScriptsWithConnect = ApplyDatabaseScriptsWithConnect And data.pfcSqlCmd(ResourceStrings.LookupString(658582), False)
            ' Both commands must succeed before QueryVersionRecord runs; the second still runs
            ' after a failed first, because And does not short-circuit.
            If ApplyDatabaseScriptsWithConnect Then
                ApplyDatabaseScriptsWithConnect = QueryVersionRecord(databasePath, version, value)
            End If
            LogUpdateResult(version, ApplyDatabaseScriptsWithConnect, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ApplyDatabaseScriptsWithConnect = False
        End Try
    End Function

    ''' <summary>
    ''' The flag is still True when checked, so this always goes straight to QueryVersionRecord and
    ''' returns its result, with value being the install path passed in by RunUpdateStep.
    ''' </summary>
    Private Function FinalizeUpdateStep(ByVal databasePath As String, ByVal version() As String, ByVal value As String) As Boolean
        FinalizeUpdateStep = True
        Try

            If FinalizeUpdateStep Then
                FinalizeUpdateStep = QueryVersionRecord(databasePath, version, value)
            End If
            LogUpdateResult(version, FinalizeUpdateStep, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            FinalizeUpdateStep = False
        End Try
    End Function

    ''' <summary>
    ''' Behaves the same as FinalizeUpdateStep: no commands of its own, only QueryVersionRecord with
    ''' the given value, and False on an exception.
    ''' </summary>
    Private Function CompleteUpdateStep(ByVal databasePath As String, ByVal version() As String, ByVal value As String) As Boolean
        CompleteUpdateStep = True
        Try
            If CompleteUpdateStep Then
                CompleteUpdateStep = QueryVersionRecord(databasePath, version, value)
            End If
            LogUpdateResult(version, CompleteUpdateStep, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CompleteUpdateStep = False
        End Try
    End Function

End Module
