' Runs a remote sync for the record held in _recordData. The sync button reads the record's stored
' status and then does one of three things: it exports and uploads a database copy, it probes
' remote folders and downloads, or it resets the status. CheckCustomerStatus, DetectFolderState
' and DownloadCustomerFile do the remote work through clsWeb and return strings. Callers test each
' string for the 603 marker prefix and go on to the next step only while that prefix holds. The
' fields Paths, _cloudSettings, _currentCustomerId and _remotePrefix are filled by earlier steps
' and read by later ones, so the cloud check and the status check must run before any upload or
' download. A progress dialog runs on its own thread and is coordinated with the UI thread through
' _progressLock and _progressHideRequested.
Imports System.IO
Imports lorreVel
Imports C1.Win.C1FlexGrid

Partial Public Class BeginProcessForm
    Inherits frmParGrand

#Region "Attribute"    'Attribute

#End Region


    ''' <summary>
    ''' Prepares the remote side for a first upload and returns a status string. Its side effects
    ''' are that Paths and _currentCustomerId get filled and a progress indicator may be started.
    ''' HandleSyncClick and HandleSyncSilent read all of these after the call returns.
    ''' </summary>
    Private Function CheckCustomerStatus() As String
        ' Rslt is overwritten only on a failure or by a remote call. So the first remote call runs
        ' only if this initial 223042 string itself starts with the 603 marker.
        Dim Rslt As String = ResourceStrings.LookupString(223042)
        Try
            ' CountDataRows returns 0 both for an empty result and when its query throws, so
            ' either case ends here before any remote call.
            If CountDataRows() = 0 Then Return ResourceStrings.LookupString(222395)

            Dim mblStat As String = GetMobileStatus(CInt(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144166))))
            ' The status must be exactly one character long. Any other length is reported with the
            ' 222591 string, and nothing remote is touched.
            If mblStat.Length = 1 Then
                ' Only the 29313 value goes on. Any other one-character status sets
                ' _forceErrorState, which makes HandleSyncClick and RefreshStatusDisplay treat the
                ' record as status 3.
                If mblStat = ResourceStrings.LookupString(29313) Then
                    ' Paths must hold exactly three entries. Index 0 is converted with CInt as a
                    ' key, index 1 is a remote folder segment, and index 2 is later passed to
                    ' clsJvSqLite. A first entry equal to the 221514 string is reported separately
                    ' from a wrong count.
                    Paths = GetCustomerPaths()
                    If Paths(0) = ResourceStrings.LookupString(221514) Then
                        Rslt = ResourceStrings.LookupString(222463)
                    ElseIf Not (Paths.Count = 3) Then
                        Rslt = ResourceStrings.LookupString(222428)
                    End If
                    If Rslt.StartsWith(ResourceStrings.LookupString(603)) Then
                        ' Paths(0) must be numeric here. A non-numeric value makes CInt throw, and
                        ' the catch then returns Rslt with the value it held at that point.
                        Rslt = clsWeb.mblChkCstIsPaired(AppGlobals.FDB, CInt(Paths(0)))
                        If Rslt.StartsWith(ResourceStrings.LookupString(603)) Then
                            Me.Cursor = Cursors.WaitCursor
                            ShowProgressIndicator()
                            ' CreateExportTransfer supplies the id that names the remote subfolder
                            ' and the uploaded file. An empty id stops the chain with the 222249
                            ' string. The wait cursor and progress indicator started just above
                            ' stay active until the caller hides them.
                            _currentCustomerId = CreateExportTransfer()
                            If _currentCustomerId = "" Then
                                Rslt = ResourceStrings.LookupString(222249)
                            End If
                        End If
                    End If
                Else
                    Rslt = ResourceStrings.LookupString(222329)
                    _forceErrorState = True
                    RefreshStatusDisplay()
                End If
            Else
                Rslt = ResourceStrings.LookupString(222591)
            End If

            If Rslt.StartsWith(ResourceStrings.LookupString(603)) Then
                ' Checks for the folder Paths(1) under the remote root _cloudSettings(1) and
                ' creates it when the HEAD result lacks the marker. The HEAD is repeated after
                ' MkDir, so Rslt reflects whether the folder exists now rather than what MkDir
                ' replied.
                Dim headResult As String = clsWeb.httpWebRqHead(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1) & Paths(1) & ResourceStrings.LookupString(58318))
                If Not headResult.StartsWith(ResourceStrings.LookupString(603)) Then
                    Rslt = clsWeb.httpWebRqMkDir(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1), Paths(1) & ResourceStrings.LookupString(58318), "")
                End If
                Rslt = clsWeb.httpWebRqHead(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1) & Paths(1) & ResourceStrings.LookupString(58318))
            End If
            If Rslt.StartsWith(ResourceStrings.LookupString(603)) Then
                ' Creates the per-id subfolder root/Paths(1)/id/. This is where both sync handlers
                ' later PUT the exported file.
                Rslt = clsWeb.httpWebRqMkDir(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1), Paths(1) & ResourceStrings.LookupString(58318) & _currentCustomerId.ToString & ResourceStrings.LookupString(58318), "")
            End If

        Catch ex As Exception
            ' Exceptions are reported through jvErr and the method still returns Rslt, so the
            ' caller sees the last status string set before the failure.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return Rslt
    End Function

#Region "Button1 Live"
    ''' <summary>
    ''' Click handler for the sync button. The record's status column (144341) picks the branch: 0
    ''' uploads a fresh export, 1 inspects the remote folder and offers choices, 2 downloads, and 3
    ''' resets. A DBNull status counts as 0, and _forceErrorState forces 3.
    ''' </summary>
    Private Sub HandleSyncClick(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles NinthButton.Click
        Dim RsltCloudConnection As String = ResourceStrings.LookupString(603)

        Me.Cursor = Cursors.WaitCursor
        Dim fileSuffix As String = ResourceStrings.LookupString(223920)
        ' Susi is the local download target, built as _basePath plus the record key (column
        ' 135791) plus the 223920 suffix. For example, key 42 gives _basePath & "42" & suffix.
        Dim Susi As String = _basePath & _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString & fileSuffix

        Dim iResult As Integer

        If IsDBNull(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341))) Then
            iResult = 0
        Else
            iResult = CInt(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341)))
        End If
        ' Forcing 3 here keeps the chosen branch in step with RefreshStatusDisplay, which applies
        ' the same override when it labels the button.
        If _forceErrorState Then iResult = 3

        Dim nameCheck As String = modShared.chkGbName(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString, AppGlobals.FDB, False)
        ' The name check must return exactly the 603 marker, since this is an equality test and
        ' not a prefix test. Any other text is shown to the user, and the handler stops before
        ' contacting the remote side.
        If nameCheck <> ResourceStrings.LookupString(603) Then
            MsgBox(nameCheck, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Me.Cursor = Cursors.Default
            Return
        End If

        ' _cloudSettings is reloaded on every click. Index 0 is the check result, index 1 is the
        ' remote root, and indexes 2 and 3 are the first two arguments of every clsWeb request. A
        ' failed check returns without any message.
        _cloudSettings = clsMbl.mblChkCloud(AppGlobals.FDB, False)
        If Not _cloudSettings(0).StartsWith(ResourceStrings.LookupString(603)) Then
            Me.Cursor = Cursors.Default
            Return
        End If

        Try
            Select Case iResult
                Case 0
                    ' CheckCustomerStatus must run first because it fills Paths and
                    ' _currentCustomerId, which the rest of this branch uses.
                    RsltCloudConnection = CheckCustomerStatus()
                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        clsWeb.ClearCstVrgDirs(AppGlobals.FDB, CInt(Paths(0)))
                        Me.Cursor = Cursors.WaitCursor

                        Dim MySaveSqlBackup As String = ExportDatabase()

                        If MySaveSqlBackup <> "" Then
                            ' The remote file name is root/Paths(1)/id/id plus the 222822 suffix.
                            ' DetectFolderState later probes the same id/id plus 222822 pattern
                            ' under _remotePrefix.
                            Dim rFile As String = _cloudSettings(1) & _
                                Paths(1) & ResourceStrings.LookupString(58318) & _
                                _currentCustomerId & ResourceStrings.LookupString(58318) & _
                                _currentCustomerId & ResourceStrings.LookupString(222822)

                            RsltCloudConnection = clsWeb.httpWebRqPut(_cloudSettings(2), _cloudSettings(3), _
                                                    rFile, MySaveSqlBackup, _currentCustomerId, "")
                            ' The local export is deleted whatever the PUT returned. Only
                            ' RsltCloudConnection decides whether the status is advanced.
                            If File.Exists(MySaveSqlBackup) Then
                                File.Delete(MySaveSqlBackup)
                            End If
                            Dim dbFile As String = MySaveSqlBackup
                            Dim sqLite As New clsJvSqLite(Paths(2))
                            Dim dbName As String = sqLite.slGetDBName()
                            ' The backup file name embeds the running version. For example,
                            ' version 3.2 gives the 223908 string & "3" & the 34798 string & "2" &
                            ' the 223124 string. Replacing that name in the backup path with the
                            ' database name read through Paths(2) gives the path of a second local
                            ' file, which is removed as well.
                            Dim backupName As String = ResourceStrings.LookupString(223908) & CStr(My.Application.Info.Version.Major) & _
                                ResourceStrings.LookupString(34798) & CStr(My.Application.Info.Version.Minor) & ResourceStrings.LookupString(223124)
                            dbFile = dbFile.Replace(backupName, dbName)
                            If File.Exists(dbFile) Then File.Delete(dbFile)
                        Else
                            ' An empty path from ExportDatabase means nothing was exported, and
                            ' this is reported with the 223905 string.
                            RsltCloudConnection = ResourceStrings.LookupString(223905)
                        End If
                    End If
                    ' Status 1 is written only when every step kept the marker. The result is then
                    ' replaced by the 223994 message for display.
                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        SetMobileStatus(1, _currentCustomerId)
                        RsltCloudConnection = ResourceStrings.LookupString(223994)
                    End If
                Case 1
                    ShowProgressIndicator()
                    _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                    ' The result of BuildDirectoryTree decides between the folder probe below and
                    ' the kind-3 selection dialog in the Else branch.
                    RsltCloudConnection = BuildDirectoryTree(_currentCustomerId)

                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        Dim myTblBL1 As New DBDaten(AppGlobals.FDB)
                        myTblBL1.HoleDaten(ResourceStrings.LookupString(144014) & _currentCustomerId & _
                                    ResourceStrings.LookupString(22239), True, False)
                        ' _remotePrefix comes from the first row of the 144014 query.
                        ' DetectFolderState builds every probe URL from it, so it must be set
                        ' before that call. An empty result makes Rows(0) throw, and control ends
                        ' in the catch.
                        _remotePrefix = myTblBL1.Tabelle.Rows(0)(ResourceStrings.LookupString(222952)).ToString

                        ' Paths and _cloudSettings are refreshed for this key because
                        ' DownloadCustomerFile reads Paths(1) and _cloudSettings.
                        Paths = clsMbl.mblFillLiCust(_currentCustomerId, AppGlobals.FDB)
                        _cloudSettings = clsMbl.mblChkCloud(AppGlobals.FDB, False)

                        ' DetectFolderState returns a value from 0 to 3. States 0 and 1 ask the
                        ' user, 2 downloads, and 3 reloads server data without asking.
                        Dim folderState As Integer = DetectFolderState(_currentCustomerId)
                        Select Case folderState
                            Case 0, 1
                                ' Only choices 1 and 2 are handled, so any other return from the
                                ' dialog leaves RsltCloudConnection as the BuildDirectoryTree
                                ' result. With choice 1, only folder state 1 writes status 2;
                                ' folder state 0 just sets a message.
                                Select Case ShowSelectionDialog(2)
                                    Case 1
                                        If folderState = 1 Then
                                            RsltCloudConnection = ResourceStrings.LookupString(223764)
                                            SetMobileStatus(2, _currentCustomerId)
                                        Else
                                            RsltCloudConnection = ResourceStrings.LookupString(223854)
                                        End If
                                    Case 2
                                        ' The status is written before LoadServerData here: 6 for
                                        ' folder state 0 and 61 for folder state 1. The silent
                                        ' variant writes 6 after loading, in both states.
                                        If folderState = 0 Then
                                            SetMobileStatus(6, _currentCustomerId)
                                        Else
                                            SetMobileStatus(61, _currentCustomerId)
                                        End If
                                        Me.Cursor = Cursors.WaitCursor
                                        _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                                        LoadServerData(True, "", False)
                                        RsltCloudConnection = ResourceStrings.LookupString(224160)
                                End Select
                            Case 2
                                ' Messages from DownloadCustomerFile are passed through unchanged
                                ' unless it returns the marker, which is swapped for the 224239
                                ' text.
                                RsltCloudConnection = DownloadCustomerFile(Susi)
                                If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                                    RsltCloudConnection = ResourceStrings.LookupString(224239)
                                End If
                            Case 3
                                _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                                LoadServerData(True, "", False)
                                SetMobileStatus(7, _currentCustomerId)
                                RsltCloudConnection = ResourceStrings.LookupString(224041)
                        End Select
                    Else
                        ' Reached when BuildDirectoryTree did not return the marker. Choice 2
                        ' loads server data and writes status 11, and choice 1 only sets a
                        ' message.
                        Select Case ShowSelectionDialog(3)
                            Case 1
                                RsltCloudConnection = ResourceStrings.LookupString(224065)
                            Case 2
                                Me.Cursor = Cursors.WaitCursor
                                _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                                LoadServerData(True, "", False)
                                SetMobileStatus(11, _currentCustomerId)
                                RsltCloudConnection = ResourceStrings.LookupString(224160)
                        End Select
                    End If
                Case 2
                    ' The status 2 branch builds the tree and downloads directly, with no folder
                    ' probe and no dialog.
                    ShowProgressIndicator()
                    _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                    RsltCloudConnection = BuildDirectoryTree(_currentCustomerId)
                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        RsltCloudConnection = DownloadCustomerFile(Susi)
                        If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                            RsltCloudConnection = ResourceStrings.LookupString(224239)
                        End If
                    End If
                Case 3
                    ' The 223369 result is the text that the message check below suppresses, so
                    ' this branch shows only the message box of ResetCustomerStatus when that
                    ' finds no unique row.
                    ResetCustomerStatus()
                    RsltCloudConnection = ResourceStrings.LookupString(223369)
            End Select
            HideProgressIndicator()
            ' Any result containing the 223369 text is not shown. Every other outcome, success or
            ' error, ends in a message box owned by this form.
            If Not RsltCloudConnection.Contains(ResourceStrings.LookupString(223369)) Then
                MessageBox.Show(Me, RsltCloudConnection,
                                ResourceStrings.LookupString(29299),
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' HideProgressIndicator may already have run above; a second call only sets the flag
            ' again and posts another Close. BringToFront gives the form back its place after the
            ' top-most progress dialog.
            Me.Cursor = Cursors.Default
            HideProgressIndicator()
            Me.BringToFront()
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as HandleSyncClick, but without the name check, the _forceErrorState override,
    ''' ClearCstVrgDirs, the status 3 reset branch and BringToFront. It uses MsgBox instead of an
    ''' owned MessageBox. A status outside 0 to 2 skips all work, and RsltCloudConnection still
    ''' holds the initial 603 marker string when the message check runs.
    ''' </summary>
    Private Sub HandleSyncSilent()
        Dim RsltCloudConnection As String = ResourceStrings.LookupString(603)

        Me.Cursor = Cursors.WaitCursor
        Dim fileSuffix As String = ResourceStrings.LookupString(223920)
        Dim Susi As String = _basePath & _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString & fileSuffix

        Dim iResult As Integer

        If IsDBNull(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341))) Then
            iResult = 0
        Else
            iResult = CInt(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341)))
        End If

        _cloudSettings = clsMbl.mblChkCloud(AppGlobals.FDB, False)
        If Not _cloudSettings(0).StartsWith(ResourceStrings.LookupString(603)) Then
            Me.Cursor = Cursors.Default
            Return
        End If

        Try
            Select Case iResult
                Case 0
                    RsltCloudConnection = CheckCustomerStatus()
                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        Me.Cursor = Cursors.WaitCursor

                        Dim mySaveSqlBackup As String = ExportDatabase()

                        If mySaveSqlBackup <> "" Then
                            Dim rFile As String = _cloudSettings(1) & _
                                Paths(1) & ResourceStrings.LookupString(58318) & _
                                _currentCustomerId & ResourceStrings.LookupString(58318) & _
                                _currentCustomerId & ResourceStrings.LookupString(222822)

                            RsltCloudConnection = clsWeb.httpWebRqPut(_cloudSettings(2), _cloudSettings(3), _
                                                    rFile, mySaveSqlBackup, _currentCustomerId, "")
                            If File.Exists(mySaveSqlBackup) Then
                                File.Delete(mySaveSqlBackup)
                            End If
                            Dim dbFile As String = mySaveSqlBackup
                            Dim sqLite As New clsJvSqLite(Paths(2))
                            Dim dbName As String = sqLite.slGetDBName()
                            Dim backupName As String = ResourceStrings.LookupString(223908) & CStr(My.Application.Info.Version.Major) & _
                                ResourceStrings.LookupString(34798) & CStr(My.Application.Info.Version.Minor) & ResourceStrings.LookupString(223124)
                            dbFile = dbFile.Replace(backupName, dbName)
                            If File.Exists(dbFile) Then File.Delete(dbFile)
                        Else
                            RsltCloudConnection = ResourceStrings.LookupString(223905)
                        End If
                    End If
                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        SetMobileStatus(1, _currentCustomerId)
                        RsltCloudConnection = ResourceStrings.LookupString(223994)
                    End If
                Case 1
                    ShowProgressIndicator()
                    _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                    RsltCloudConnection = BuildDirectoryTree(_currentCustomerId)

                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        Dim myTblBL1 As New DBDaten(AppGlobals.FDB)
                        myTblBL1.HoleDaten(ResourceStrings.LookupString(144014) & _currentCustomerId & _
                                    ResourceStrings.LookupString(22239), True, False)
                        _remotePrefix = myTblBL1.Tabelle.Rows(0)(ResourceStrings.LookupString(222952)).ToString

                        Paths = clsMbl.mblFillLiCust(_currentCustomerId, AppGlobals.FDB)
                        _cloudSettings = clsMbl.mblChkCloud(AppGlobals.FDB, False)

                        Dim folderState As Integer = DetectFolderState(_currentCustomerId)
                        Select Case folderState
                            Case 0, 1
                                Select Case ShowSelectionDialog(2)
                                    Case 1
                                        If folderState = 1 Then
                                            RsltCloudConnection = ResourceStrings.LookupString(223764)
                                            SetMobileStatus(2, _currentCustomerId)
                                        Else
                                            RsltCloudConnection = ResourceStrings.LookupString(223854)
                                        End If
                                    Case 2
                                        Me.Cursor = Cursors.WaitCursor
                                        _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                                        LoadServerData(True, "", False)
                                        ' Unlike the click handler, status 6 is written after
                                        ' LoadServerData, and it is 6 for both folder states 0 and
                                        ' 1.
                                        SetMobileStatus(6, _currentCustomerId)
                                        RsltCloudConnection = ResourceStrings.LookupString(224160)
                                End Select
                            Case 2
                                RsltCloudConnection = DownloadCustomerFile(Susi)
                                If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                                    RsltCloudConnection = ResourceStrings.LookupString(224239)
                                End If
                            Case 3
                                _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                                LoadServerData(True, "", False)
                                SetMobileStatus(7, _currentCustomerId)
                                ' This variant reports the 223482 text, where the click handler
                                ' uses 224041.
                                RsltCloudConnection = ResourceStrings.LookupString(223482)
                        End Select
                    Else
                        Select Case ShowSelectionDialog(3)
                            Case 1
                                RsltCloudConnection = ResourceStrings.LookupString(224065)
                            Case 2
                                Me.Cursor = Cursors.WaitCursor
                                _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                                LoadServerData(True, "", False)
                                SetMobileStatus(11, _currentCustomerId)
                                RsltCloudConnection = ResourceStrings.LookupString(224160)
                        End Select
                    End If
                Case 2
                    ShowProgressIndicator()
                    _currentCustomerId = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
                    RsltCloudConnection = BuildDirectoryTree(_currentCustomerId)
                    If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                        RsltCloudConnection = DownloadCustomerFile(Susi)
                        If RsltCloudConnection.StartsWith(ResourceStrings.LookupString(603)) Then
                            ' This variant reports the 223250 text, where the click handler uses
                            ' 224239.
                            RsltCloudConnection = ResourceStrings.LookupString(223250)
                        End If
                    End If
            End Select
            HideProgressIndicator()
            If Not RsltCloudConnection.Contains(ResourceStrings.LookupString(223369)) Then
                MsgBox(RsltCloudConnection, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            Me.Cursor = Cursors.Default
            HideProgressIndicator()
        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows returned by the 223309 query. An exception is reported through jvErr and
    ''' yields 0, which callers cannot tell apart from an empty table.
    ''' </summary>
    Private Function CountDataRows() As Integer
        Dim i As Integer = 0
        Try

            Dim myTbl As New DBDaten(AppGlobals.FDB)
            myTbl.HoleDaten(ResourceStrings.LookupString(223309), True, False)
            i = myTbl.Tabelle.Rows.Count

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return i

    End Function

    ''' <summary>
    ''' Probes three files named sDir/sDir plus a suffix under _remotePrefix with HEAD requests and
    ''' returns the first state that matches. It returns 1 if the 222822 probe lacks the 144357
    ''' text, else 2 if the 222843 probe starts with the marker, else 3 if the 223633 probe lacks
    ''' 144357, else 0. Each later probe runs only while iState is still 0. For example, if the
    ''' first reply contains 144357, the second lacks the marker and the third lacks 144357, the
    ''' result is 3. An exception returns the state reached so far.
    ''' </summary>
    Private Function DetectFolderState(ByVal sDir As String) As Integer
        Dim iState As Integer = 0
        Dim MblDbFile As String

        Try
            MblDbFile = clsWeb.httpWebRqHead(_cloudSettings(2), _
                            _cloudSettings(3), _
                            _remotePrefix & _
                            sDir & _
                            ResourceStrings.LookupString(58318) & _
                            sDir & _
                            ResourceStrings.LookupString(222822))

            If Not MblDbFile.Contains(ResourceStrings.LookupString(144357)) Then iState = 1
            If iState = 0 Then
                MblDbFile = clsWeb.httpWebRqHead(_cloudSettings(2), _
                            _cloudSettings(3), _
                            _remotePrefix & _
                            sDir & _
                            ResourceStrings.LookupString(58318) & _
                            sDir & _
                            ResourceStrings.LookupString(222843))
                If MblDbFile.StartsWith(ResourceStrings.LookupString(603)) Then iState = 2
            End If

            If iState = 0 Then
                MblDbFile = clsWeb.httpWebRqHead(_cloudSettings(2), _
                            _cloudSettings(3), _
                            _remotePrefix & _
                            sDir & _
                            ResourceStrings.LookupString(58318) & _
                            sDir & _
                            ResourceStrings.LookupString(223633))
                If Not MblDbFile.Contains(ResourceStrings.LookupString(144357)) Then iState = 3
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return iState
    End Function

    ''' <summary>
    ''' Shows frmAuswahl modally with buttons 2 and 3 (button 1 hidden) and returns iAuswahl, read
    ''' after the dialog closes. dialogKind only changes texts: kinds 1 and 2 set the label, and
    ''' kind 3 also changes the title and the button-2 tooltip. Other values keep the defaults. The
    ''' form is disposed only after the choice has been copied out.
    ''' </summary>
    Private Function ShowSelectionDialog(ByVal dialogKind As Integer) As Integer
        Dim frm As New frmAuswahl
        With frm
            .Text = ResourceStrings.LookupString(223641)
            .btn1.Visible = False
            .btn2.Visible = True
            .btn2.Text = ResourceStrings.LookupString(138682)
            .btn3.Visible = True
            .btn3.Text = ResourceStrings.LookupString(223740)
            .strTool2 = ResourceStrings.LookupString(223714)
            .strTool3 = ResourceStrings.LookupString(223497)
            ' Both buttons get the same thumbnail of the vug resource, square at
            ' DatabaseUpdater.ThumbnailSize.
            .btn2.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Tag = ResourceStrings.LookupString(29313)
            Select Case dialogKind
                Case 1
                    .lblAuswahl.Text = ResourceStrings.LookupString(224913)
                Case 2
                    .lblAuswahl.Text = ResourceStrings.LookupString(224852)
                Case 3
                    .Text = ResourceStrings.LookupString(225052)
                    .lblAuswahl.Text = ResourceStrings.LookupString(225135)
                    .strTool2 = ResourceStrings.LookupString(224305)
                    .strTool3 = ResourceStrings.LookupString(223497)
            End Select
            .ShowDialog()
        End With
        Dim choice As Integer = frm.iAuswahl
        frm.Dispose()
        Return choice
    End Function

    ''' <summary>
    ''' Downloads the remote file for _currentCustomerId into localFile, then takes one of two
    ''' paths. If CheckDatabaseVersion does not return the marker, server data is loaded from the
    ''' file without import, status 6 is written, and the version-check text is returned. Otherwise
    ''' the file is imported, status 3 is written, server data is loaded, and status 5 is written.
    ''' Any exception returns the 217824 string without reporting the error.
    ''' </summary>
    Private Function DownloadCustomerFile(ByVal localFile As String) As String
        Dim Rslt As String = ""
        Try
            Rslt = clsWeb.httpWebRqGetFile(Paths(1), _cloudSettings(2), _cloudSettings(3), _cloudSettings(1), _currentCustomerId, localFile)
            If Rslt.StartsWith(ResourceStrings.LookupString(603)) Then
                Rslt = CheckDatabaseVersion(localFile)
                If Not Rslt.StartsWith(ResourceStrings.LookupString(603)) Then
                    LoadServerData(False, localFile, True)
                    SetMobileStatus(6, _currentCustomerId)
                Else
                    If ImportExport(localFile) Then
                        SetMobileStatus(3, _currentCustomerId)
                        If LoadServerData(True, localFile, False) Then
                            SetMobileStatus(5, _currentCustomerId)
                            ' Marks PairButtons and the form as having pending changes after a
                            ' successful load. The tooltip on the first PairButtons control is
                            ' updated to match.
                            PairButtons.HasChanged = True
                            HelpTooltip.SetToolTip(PairButtons.Controls(0), ResourceStrings.LookupString(224335))
                            _hasPendingChanges = True
                            Rslt = ResourceStrings.LookupString(224656)
                        Else
                            ' The status stays at 3 when loading fails after a successful import.
                            MsgBox(ResourceStrings.LookupString(15202), MsgBoxStyle.OkOnly)
                            Rslt = ResourceStrings.LookupString(224567)
                        End If
                    Else
                        Rslt = ResourceStrings.LookupString(224610)
                    End If
                End If
            Else
                ' A failed download returns the 217768 string and writes no status.
                Rslt = ResourceStrings.LookupString(217768)
            End If
        Catch ex As Exception
            Rslt = ResourceStrings.LookupString(217824)
        End Try
        Return Rslt
    End Function

    Private Sub OnRefreshRequested(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        RefreshStatusDisplay()
    End Sub

    ''' <summary>
    ''' Applies the record's status to the caption, the sync button and the option groups. The
    ''' permission suffix and the disabling apply in every mode; the status styling applies only in
    ''' Veranstalterauswahl mode.
    ''' </summary>
    Private Sub RefreshStatusDisplay()
        Dim isMobile As Boolean = False
        Try
            If PermissionLevel < 2 Then
                ' The suffix is appended to the current caption, not set in its place.
                Text = Text & ResourceStrings.LookupString(217803)
                If Not _canEditExtras Then NinthButton.Enabled = False
            End If
            If _mode = DatabaseUpdater.HighlightKind.Veranstalterauswahl Then
                NinthButton.Visible = True
                Dim iState As Integer
                ' Uses the same DBNull-to-0 and _forceErrorState-to-3 rules as HandleSyncClick, so
                ' the label matches the branch a click will take.
                If IsDBNull(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341))) Then
                    iState = 0
                Else
                    iState = CInt(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341)))
                End If
                If _forceErrorState Then iState = 3
                ' Status 0 uses regular fonts and keeps the print options. Statuses 1, 2 and 3 use
                ' bold fonts and switch to MobileExpGroup. Values outside 0 to 3 change nothing
                ' here and leave isMobile False.
                Select Case iState
                    Case 0
                        FooterGroup.BackColor = Color.Transparent
                        NinthButton.Text = ResourceStrings.LookupString(171733)
                        HelpTooltip.SetToolTip(NinthButton, ResourceStrings.LookupString(217637))
                        NinthButton.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Regular)
                        FooterGroup.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Regular)
                        isMobile = False
                    Case 1
                        Text = Text & ResourceStrings.LookupString(218098)
                        NinthButton.Text = ResourceStrings.LookupString(218056)
                        NinthButton.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
                        FooterGroup.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
                        HelpTooltip.SetToolTip(NinthButton, ResourceStrings.LookupString(217916))
                        isMobile = True
                    Case 2
                        Text = Text & ResourceStrings.LookupString(217951)
                        NinthButton.Text = ResourceStrings.LookupString(218056)
                        NinthButton.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
                        FooterGroup.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
                        HelpTooltip.SetToolTip(NinthButton, ResourceStrings.LookupString(217252))
                        isMobile = True
                    Case 3
                        Text = Text & ResourceStrings.LookupString(217303)
                        NinthButton.Text = ResourceStrings.LookupString(151182)
                        NinthButton.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
                        FooterGroup.Font = New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Bold)
                        HelpTooltip.SetToolTip(NinthButton, ResourceStrings.LookupString(217146))
                        isMobile = True
                End Select
            End If
            ' Outside Veranstalterauswahl mode isMobile stays False, so the print and secondary
            ' groups are shown and MobileExpGroup is hidden.
            PrintOptionsGroup.Visible = Not isMobile
            SecondaryOptionsGroup.Visible = Not isMobile
            MobileExpGroup.Visible = isMobile
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnCustomerChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        ' Reloads the form for the key in column 135791 of the current record.
        LoadCustomer(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString)
    End Sub

    Private Sub OnProcessStateTwoChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs)

        ' Changes are saved only in Bearbeitung mode; in every other mode the event does nothing.
        If _mode = DatabaseUpdater.HighlightKind.Bearbeitung Then
            SaveChanges()
        End If
    End Sub
#End Region  'Button1 Live

    ''' <summary>
    ''' Shows ProcessLabel and starts a new thread that hosts the progress dialog. The hide flag is
    ''' cleared under the lock before the thread starts, so a later hide request is acted on either
    ''' by OnProgressFormShown or by the Close posted in HideProgressIndicator.
    ''' </summary>
    Private Sub ShowProgressIndicator()
        With ProcessLabel
            .Visible = True
            SyncLock _progressLock
                _progressHideRequested = False
            End SyncLock
            Dim myThreadDelegate As New Threading.ThreadStart(AddressOf RunProgressThread)
            _printThread = New Threading.Thread(myThreadDelegate)
            _printThread.Start()
        End With
    End Sub

    ''' <summary>
    ''' Set by HideProgressIndicator and cleared by ShowProgressIndicator. OnProgressFormShown reads
    ''' it under _progressLock to close a dialog whose hide was requested before it appeared.
    ''' </summary>
    Private _progressHideRequested As Boolean
    Private ReadOnly _progressLock As New Object

    ''' <summary>
    ''' Raised on the progress thread when the dialog first becomes visible. Closing here covers a
    ''' hide request that came before the form had a handle, when HideProgressIndicator could not
    ''' post Close.
    ''' </summary>
    Private Sub OnProgressFormShown(ByVal sender As Object, ByVal e As EventArgs)
        SyncLock _progressLock
            If _progressHideRequested Then CType(sender, Form).Close()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Thread body. The dialog is created and shown modally on this thread, so ShowDialog runs its
    ''' own message loop and the thread ends when the dialog closes. The bar is placed 10 pixels in
    ''' from this form's left edge and 35 pixels below offTop, and it is 20 pixels narrower than the
    ''' form.
    ''' </summary>
    Private Sub RunProgressThread()
        Dim progressPos As Point
        _progressForm = New frmProgbar1
        AddHandler _progressForm.Shown, AddressOf OnProgressFormShown

        With _progressForm
            ._widht = Me.Width - 20
            ' The height is 4 × UiScale; for example, a UiScale of 2 gives 8.
            ._height = CInt(DatabaseUpdater.UiScale * 4)
            .TopMost = True

        End With

        progressPos.X = Me.Location.X + 10
        progressPos.Y = Me.Location.Y + Me.offTop + 35
        _progressForm._pos = progressPos
        _progressForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' May be called from the UI thread at any time, including when no dialog is open. The form
    ''' reference is read under the same lock that sets the flag. Close is posted with BeginInvoke,
    ''' so it runs on the progress thread that owns the form.
    ''' </summary>
    Private Sub HideProgressIndicator()
        Dim frm As Form
        SyncLock _progressLock
            _progressHideRequested = True
            frm = _progressForm
        End SyncLock
        If frm IsNot Nothing AndAlso frm.IsHandleCreated Then
            Try
                ' An InvalidOperationException is ignored. It covers a handle that goes away
                ' between the IsHandleCreated check and BeginInvoke, and the flag still handles a
                ' form that has not been shown yet.
                frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
            Catch ex As InvalidOperationException
            End Try
        End If
        ProcessLabel.Visible = False
    End Sub

    Private Sub OnShowProgressEvent(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles ShowProgressButton.Click

        ShowProgressIndicator()
    End Sub

    Private Sub OnHideProgressEvent(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles HideProgressButton.Click

        HideProgressIndicator()
    End Sub

    ''' <summary>
    ''' Looks up rows matching this record's 144166 value with the 222817/217381 query, and exactly
    ''' one row is required. Its 150743 value goes to frmMblVorgang.mblStatSetback, and on the
    ''' marker _forceErrorState is cleared and the display refreshed. Zero or several rows show the
    ''' 217360 message, and nothing is reset.
    ''' </summary>
    Private Sub ResetCustomerStatus()
        ' This initial value from column 135791 is replaced before use when exactly one row
        ' matches, and it is not used otherwise.
        Dim pk_bl As String = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString

        Dim myTblBL1 As New DBDaten(AppGlobals.FDB)
        myTblBL1.HoleDaten(ResourceStrings.LookupString(222817) & _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144166)).ToString _
                & ResourceStrings.LookupString(217381), True, False)

        If myTblBL1.Tabelle.Rows.Count = 1 Then
            pk_bl = myTblBL1.Tabelle.Rows(0)(ResourceStrings.LookupString(150743)).ToString

            Me.Cursor = Cursors.WaitCursor
            Dim res As String = frmMblVorgang.mblStatSetback(pk_bl, False)
            If res.StartsWith(ResourceStrings.LookupString(603)) Then
                _forceErrorState = False
                RefreshStatusDisplay()
            End If
            Me.Cursor = Cursors.Default
        Else
            MsgBox(ResourceStrings.LookupString(217360), MsgBoxStyle.Information, ResourceStrings.LookupString(217443))
        End If

    End Sub

#Region "Validation"
#Region "Scroll"
    Private Sub OnGridScroll(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ScrollEventArgs) Handles ContentPanel.Scroll

        ' Copies the new vertical position into ContentPanel; horizontal scroll events are not
        ' touched.
        If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then
            ContentPanel.VerticalScroll.Value = e.NewValue
        End If
    End Sub
#End Region  'Scroll

#Region "ToolTip"
    ''' <summary>
    ''' In Veranstalterauswahl mode, entering a cell of header row 0 sets the grid tooltip for
    ''' columns 7 to 15. Any other header column sets an empty string, which clears the previous
    ''' tooltip. Data rows leave the tooltip unchanged.
    ''' </summary>
    Private Sub OnGridRowTooltip(ByVal sender As System.Object, _
    ByVal e As RowColEventArgs) Handles DataGrid.MouseEnterCell

        If _mode = DatabaseUpdater.HighlightKind.Veranstalterauswahl Then

            Dim ToolMsg As String = ""

            If e.Row = 0 Then
                Select Case e.Col
                    Case 7
                        ToolMsg = ResourceStrings.LookupString(217182)
                    Case 8
                        ToolMsg = ResourceStrings.LookupString(217161)
                    Case 9
                        ToolMsg = ResourceStrings.LookupString(217519)
                    Case 10
                        ToolMsg = ResourceStrings.LookupString(217477)
                    Case 11
                        ToolMsg = ResourceStrings.LookupString(217596)
                    Case 12
                        ToolMsg = ResourceStrings.LookupString(227570)
                    Case 13
                        ToolMsg = ResourceStrings.LookupString(227555)
                    Case 14
                        ToolMsg = ResourceStrings.LookupString(217567)
                    Case 15
                        ToolMsg = ResourceStrings.LookupString(217548)
                End Select
                HelpTooltip.SetToolTip(DataGrid, ToolMsg)
            End If
        End If
    End Sub
#End Region  'ToolTip

#Region "direktEdit"
    ''' <summary>
    ''' Runs before a double-click on the grid. In Veranstalterauswahl mode, columns 10 and 11 open
    ''' only when the current cell is empty, meaning Nothing or zero-length text; a filled cell
    ''' cancels the double-click. The check uses DataGrid.Row and DataGrid.Col, not a position from
    ''' e.
    ''' </summary>
    Private Sub OnGridBeforeMouseDown(ByVal sender As System.Object, _
    ByVal e As BeforeMouseDownEventArgs) Handles DataGrid.BeforeDoubleClick

        If _mode = DatabaseUpdater.HighlightKind.Veranstalterauswahl Then
            If (DataGrid.Col = 10 Or DataGrid.Col = 11) Then
                Dim ok As Boolean = False

                If DataGrid.Rows(DataGrid.Row)(DataGrid.Col) Is Nothing Then
                    ok = True
                Else

                    If DataGrid.Rows(DataGrid.Row)(DataGrid.Col).ToString.Length = 0 Then ok = True
                End If

                If Not ok Then e.Cancel = True
            End If
        End If
    End Sub

#End Region  'direktEdit

#End Region  'Validation

End Class
