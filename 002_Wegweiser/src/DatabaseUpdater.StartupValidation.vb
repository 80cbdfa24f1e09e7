' Runs the application's startup checks and a few one-off setup tasks as members of the
' DatabaseUpdater module, which share the public flags declared below. RunStartupValidation is the
' main path. It loads SQL settings through lorreVel.SQLWerte and then checks, in order, the ini
' file, the drive, rights, the license key, machine identity, SQL server setup, the server name
' and the client license, returning False at the first failure. It also sets AlreadyResolved,
' which TryCopyProgramFile reads afterwards. ValidateLicenseKey gives it a True result when the
' stored key needs registration. The other routines derive news settings from older registry
' entries, put data files in place and export matching grid cells to a text file.
Imports lorreVel.DBDaten
Imports lorreVel.clsJvErr

Imports System.IO
Imports System.Text
Imports System.Xml.XPath

Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.ApplicationServices

Partial Module DatabaseUpdater

    ''' <summary>
    ''' Handed to setSqlExeConfigEraseValues by RunStartupValidation just before holeSqlWerte loads
    ''' the SQL values, so it must be set before validation runs.
    ''' </summary>
    Public EraseExeConfigValues As Boolean
    ''' <summary>
    ''' Handed to setSqlIniEraseValues at the same point in RunStartupValidation.
    ''' </summary>
    Public EraseIniValues As Boolean
    ''' <summary>
    ''' When True, RunStartupValidation opens the registration dialog for a key that
    ''' ValidateLicenseKey rejects even without admin rights; checkUserIsAdmin is still called,
    ''' because the test uses Or rather than OrElse.
    ''' </summary>
    Public SkipAdminCheck As Boolean

    ''' <summary>
    ''' Set only by CreateDatabaseConnections, and only when appProgramVersion contains that
    ''' method's marker string; otherwise it keeps its prior value.
    ''' </summary>
    Public DatabaseConnectionsCreated As Boolean

    ''' <summary>
    ''' Holds the Documents-folder file path chosen by InstallDataFiles; it is assigned only after
    ''' that method's copying succeeded, so after a failure it keeps its earlier value.
    ''' </summary>
    Public ResultFilePath As String
    ''' <summary>
    ''' Read after CheckSqlServerSetup fails: when True, validation stops at once instead of
    ''' offering server selection to an admin.
    ''' </summary>
    Private AbortOnFailure As Boolean

    ''' <summary>
    ''' Fills the news settings once, while showNews is still empty, by probing the current user's
    ''' registry for keys of the three previous major versions. If one exists, showNews gets one
    ''' looked-up value and the four info flags are turned off; if none exists, it gets another.
    ''' Once a non-empty showNews is saved, later calls do nothing.
    ''' </summary>
    Public Sub ResetNewsSettings()
        Dim checkDebug As Boolean = False

        If My.Settings.showNews = "" Then
            Try
                Dim cnter As Integer = 1
                Dim checkAppVersion As Integer = My.Application.Info.Version.Major
                ' Keeps ExecutablePath up to and including the last occurrence of looked-up string
                ' 22235 and appends another looked-up string; the result is the start of each
                ' probed registry subkey path.
                Dim strPath3 As String = ExecutablePath.Remove(ExecutablePath.LastIndexOf(ResourceStrings.LookupString(22235)) + 1, Len(ExecutablePath) - ExecutablePath.LastIndexOf(ResourceStrings.LookupString(22235)) - 1) & ResourceStrings.LookupString(667617)
                Dim strRegAppInstDir As String = ResourceStrings.LookupString(670018)
                Dim bRegSuccess As Boolean = False
                ' The same appProgramVersion marker that RunStartupValidation uses to decide
                ' whether to run license checks selects the alternate subkey suffix here.
                If My.Settings.appProgramVersion.Contains(ResourceStrings.LookupString(869)) Then
                    strRegAppInstDir = ResourceStrings.LookupString(659626)
                End If
                ' Probes from the nearest older version downward: with Major 12 the subkeys tried
                ' use 11, 10 and then 9, and the first one that opens ends the loop through Exit
                ' For.
                For cnter = 1 To 3
                    ' Opened read-only and closed at once; only whether the key exists matters.
                    Dim regApp As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strPath3 & (checkAppVersion - cnter).ToString & strRegAppInstDir, False)
                    If Not IsNothing(regApp) Then
                        regApp.Close()
                        My.Settings.showNews = ResourceStrings.LookupString(23764)
                        My.Settings.showOrgInfo = False
                        My.Settings.showAsoInfo = False
                        My.Settings.showGbuInfo = False
                        My.Settings.showSgpInfo = False
                        My.Settings.Save()
                        bRegSuccess = True
                        If Debugger.IsAttached Or checkDebug Then
                            MsgBox(ResourceStrings.LookupString(662157) & (checkAppVersion - cnter) & ResourceStrings.LookupString(662271))
                        End If
                        Exit For
                    End If
                Next
                ' Reached when none of the three older-version keys exists.
                If Not bRegSuccess Then
                    My.Settings.showNews = ResourceStrings.LookupString(29313)
                    My.Settings.Save()
                    If Debugger.IsAttached Or checkDebug Then
                        MsgBox(ResourceStrings.LookupString(662215))
                    End If
                End If

            Catch ex As Exception
                ' Errors go to jvErr. If the failure happens before showNews is set, it stays
                ' empty and the probe repeats on the next call.
                jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Shows the news form modally and disposes it; exceptions from creating or showing it are
    ''' swallowed, so nothing reaches the caller.
    ''' </summary>
    Public Sub ShowNewsDialog()
        Try
            Dim dlg As New Wegweiser.frmShowNews
            dlg.ShowDialog()
            dlg.Dispose()
        Catch Exp As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Creates data subfolders 5 and 6 of DataFolderNames under AppDirectory and copies every file
    ''' from a startup subfolder into subfolder 5, overwriting existing copies. It then makes sure a
    ''' file exists in a folder under the user's Documents. Returns True and sets ResultFilePath on
    ''' success; any exception returns False.
    ''' </summary>
    Public Function InstallDataFiles() As Boolean
        Try
            Dim dirInfoTpl As New System.IO.DirectoryInfo(AppDirectory)
            For cnt As Integer = 5 To 6
                Dim dirSubFolder As New System.IO.DirectoryInfo(dirInfoTpl.FullName & DataFolderNames(cnt))
                If Not dirSubFolder.Exists Then
                    System.IO.Directory.CreateDirectory(dirSubFolder.FullName)
                End If
            Next
            Dim dirInfo As New System.IO.DirectoryInfo(dirInfoTpl.FullName & DataFolderNames(5))
            Dim dirInfoStartup As New System.IO.DirectoryInfo(Application.StartupPath & ResourceStrings.LookupString(579877))
            ' GetFiles lists only the top level of the source folder, so its subdirectories are
            ' not copied; a missing source folder throws and makes the method return False.
            For Each file As System.IO.FileInfo In dirInfoStartup.GetFiles
                file.CopyTo(dirInfo.FullName & ResourceStrings.LookupString(22235) & file.Name, True)
            Next
            ' Environment.SpecialFolder.Personal is the user's Documents folder; the target file
            ' goes in a subfolder of it.
            Dim dirInfoTplAu As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & ResourceStrings.LookupString(662109)

            If Not System.IO.Directory.Exists(dirInfoTplAu) Then
                System.IO.Directory.CreateDirectory(dirInfoTplAu)
            End If
            Dim TplAuNew As String = AppDirectory & ResourceStrings.LookupString(662455)
            Dim TplAuCp As String = dirInfoTplAu & ResourceStrings.LookupString(662438)

            ' An existing file in Documents is never replaced. Otherwise a copy left in
            ' AppDirectory is moved there, which removes it from AppDirectory, and only when that
            ' copy is absent is the file copied from the startup folder.
            If Not System.IO.File.Exists(TplAuCp) Then
                If System.IO.File.Exists(TplAuNew) Then
                    System.IO.File.Move(TplAuNew, TplAuCp)
                Else
                    System.IO.File.Copy(Application.StartupPath & ResourceStrings.LookupString(662443), TplAuCp)
                End If
            End If
            ' Set only on the success path, after the file is known to exist or has just been
            ' placed.
            ResultFilePath = TplAuCp
            Return True
        Catch Exp As Exception

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces a file under the startup folder with a copy from another startup subfolder, but
    ''' only when AlreadyResolved is False, which RunStartupValidation sets when it skips license
    ''' checks; call it after that method. Returns True only when the copy succeeded. Unless it
    ''' exits on the framework check, it then sets the main form's title and swaps SetupControl for
    ''' MainControl, even when nothing was copied.
    ''' </summary>
    Public Function TryCopyProgramFile() As Boolean
        Dim bRet As Boolean = False
        Try
            If Not AlreadyResolved Then
                If Not AppGlobals.HasFrameworkVersion() Then
                    MsgBox(ResourceStrings.LookupString(662414))
                    Return False
                End If

                ' The old target is deleted first because FileInfo.CopyTo without an overwrite
                ' flag throws when the destination exists.
                Dim fiAuCp As New FileInfo(Application.StartupPath & ResourceStrings.LookupString(360372) & ConfigFileName)
                If fiAuCp.Exists Then
                    fiAuCp.Delete()
                End If
                Dim fiAuMdb As New FileInfo(Application.StartupPath & ResourceStrings.LookupString(42530) & ConfigFileName)
                If fiAuMdb.Exists Then
                    ' A failed copy is ignored here: bRet stays False and ReportTag is not set,
                    ' but the main form is still switched below.
                    Try
                        fiAuMdb.CopyTo(Application.StartupPath & ResourceStrings.LookupString(360372) & ConfigFileName)
                        AppGlobals.ReportTag = Application.StartupPath & ResourceStrings.LookupString(360372) & ConfigFileName
                        bRet = True
                    Catch ex As Exception
                    End Try
                End If
            End If
            My.Forms.frmMain.Text = ResourceStrings.LookupString(661745) & AppGlobals.VersionString & ResourceStrings.LookupString(661716)
            My.Forms.frmMain.SetupControl.Visible = False
            My.Forms.frmMain.MainControl.Visible = True

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Writes the selected rows of dgvList that contain matching cell values to a text file next to
    ''' glob_f1 and opens it; if no row qualifies, the file is deleted. Returns True when nothing
    ''' was written and False when the file was written and opened, so False means there are
    ''' results, not that an error occurred. glob_f3 picks the title and, when non-empty, names the
    ''' column whose value labels each row.
    ''' </summary>
    Public Function ExportSelectedRows(glob_f1 As String, ByVal glob_f3 As String, ByVal dgvList As DataGridView, Optional ByVal bSingleSatz As Boolean = True) As Boolean
        Dim bRet As Boolean = True
        Dim strNameOne As String = ""
        Dim strFileName As String = ""
        Dim strTitle As String = ""
        Dim ft As Boolean = True
        Dim pos1 As Integer
        Dim objWriter As System.IO.StreamWriter = Nothing
        Dim fsText As FileStream = Nothing
        Dim cntRows As Integer = 0
        Try
            ' The file name is glob_f1 cut before its last occurrence of looked-up string 22237,
            ' plus a looked-up ending; if that string is absent, Substring gets -1 and throws, and
            ' jvErr reports it.
            pos1 = glob_f1.LastIndexOf(ResourceStrings.LookupString(22237))
            strFileName = glob_f1.Substring(0, pos1) & ResourceStrings.LookupString(476644)
            ' FileMode.Create truncates an existing file of that name, so each call starts a fresh
            ' report.
            fsText = System.IO.File.Open(strFileName, IO.FileMode.Create, System.IO.FileAccess.Write)
            objWriter = New System.IO.StreamWriter(fsText, System.Text.Encoding.Default)

            ' glob_f3 is compared with looked-up keys; when none matches, strTitle stays empty.
            ' Two keys choose between titles, one by bSingleSatz and the other by whether
            ' PrintHelpers.CurrentTab is the AMVUntersuchung tab.
            Select Case glob_f3
                Case ResourceStrings.LookupString(12576) : strTitle = ResourceStrings.LookupString(143157)
                Case ResourceStrings.LookupString(77981) : strTitle = ResourceStrings.LookupString(3309)
                Case ResourceStrings.LookupString(240820) : strTitle = ResourceStrings.LookupString(661696)
                Case ResourceStrings.LookupString(79908) : strTitle = ResourceStrings.LookupString(253968)
                Case ResourceStrings.LookupString(81071) : strTitle = ResourceStrings.LookupString(254164)
                Case ResourceStrings.LookupString(85257) : strTitle = ResourceStrings.LookupString(80182)
                Case ResourceStrings.LookupString(93992) : If bSingleSatz Then strTitle = ResourceStrings.LookupString(78720) Else strTitle = ResourceStrings.LookupString(78810)
                Case ResourceStrings.LookupString(54450) : strTitle = ResourceStrings.LookupString(254346)
                Case ResourceStrings.LookupString(135745) : strTitle = ResourceStrings.LookupString(376749)
                Case ResourceStrings.LookupString(325323) : strTitle = ResourceStrings.LookupString(661554)
                Case ResourceStrings.LookupString(12633) : If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then strTitle = ResourceStrings.LookupString(661560) Else strTitle = ResourceStrings.LookupString(255522)
            End Select
            ' The header text is built once and is written only with the first output row, because
            ' ft turns False after that write and later rows start from an empty string.
            strNameOne = ResourceStrings.LookupString(661525) & strTitle & ResourceStrings.LookupString(661519)
            strNameOne &= ResourceStrings.LookupString(661580)
            strNameOne &= ResourceStrings.LookupString(661989)
            strNameOne &= ResourceStrings.LookupString(476421)
            strNameOne &= ResourceStrings.LookupString(477877)
            strNameOne &= ResourceStrings.LookupString(29612)
            Dim counter As Integer
            ' Rows are visited in grid order, not selection order. Unselected rows are skipped
            ' before cntRows is incremented, so cntRows counts selected rows only, whether or not
            ' they produce output.
            For Each rowGrid As DataGridViewRow In dgvList.Rows
                If Not rowGrid.Selected Then Continue For
                If Not ft Then strNameOne = ""
                ' counter counts matches in this row; the first match also writes the row label,
                ' and later matches add only the cell entry.
                counter = 0
                cntRows += 1
                For Each cell As DataGridViewCell In rowGrid.Cells
                    Dim value = cell.Value
                    ' Each of the three checks skips null cells. The same cell is tested against
                    ' all three search strings, so a value that contains two of them adds two
                    ' entries to the row.
                    If cell.Value Is Nothing Then
                    ElseIf cell.Value.ToString.Contains(ResourceStrings.LookupString(22790)) Then
                        If counter < 1 Then
                            ' Without a key column the label uses cntRows: if only the first and
                            ' third grid rows are selected and only the third matches, its label
                            ' shows 2. With glob_f3 the label shows that column's value, and a
                            ' null value there throws on ToString.
                            If glob_f3 = "" Then
                                strNameOne &= ResourceStrings.LookupString(661779) & cntRows.ToString & ResourceStrings.LookupString(661789)
                            Else
                                strNameOne &= ResourceStrings.LookupString(661779) & strTitle & ResourceStrings.LookupString(661882) & rowGrid.Cells(glob_f3).Value.ToString & ResourceStrings.LookupString(661870)
                            End If
                            strNameOne &= ResourceStrings.LookupString(661831) & dgvList.Columns(cell.ColumnIndex).Name & ResourceStrings.LookupString(663219) & cell.Value.ToString & ResourceStrings.LookupString(14645)
                        Else
                            strNameOne &= ResourceStrings.LookupString(663206) & dgvList.Columns(cell.ColumnIndex).Name & ResourceStrings.LookupString(663219) & cell.Value.ToString & ResourceStrings.LookupString(14645)
                        End If
                        counter += 1
                    End If

                    ' Second search string; its entries use a different pair of separators from
                    ' the first check and end without the trailing string 14645 that the first
                    ' check appends.
                    If cell.Value Is Nothing Then
                    ElseIf cell.Value.ToString.Contains(ResourceStrings.LookupString(60384)) Then
                        If counter < 1 Then
                            If glob_f3 = "" Then
                                strNameOne &= ResourceStrings.LookupString(661779) & cntRows.ToString & ResourceStrings.LookupString(661789)
                            Else
                                strNameOne &= ResourceStrings.LookupString(661779) & strTitle & ResourceStrings.LookupString(661882) & rowGrid.Cells(glob_f3).Value.ToString & ResourceStrings.LookupString(661870)
                            End If
                            strNameOne &= ResourceStrings.LookupString(663184) & dgvList.Columns(cell.ColumnIndex).Name & ResourceStrings.LookupString(663182) & cell.Value.ToString
                        Else
                            strNameOne &= ResourceStrings.LookupString(663282) & dgvList.Columns(cell.ColumnIndex).Name & ResourceStrings.LookupString(663182) & cell.Value.ToString
                        End If
                        counter += 1
                    End If

                    ' Third search string, formatted like the second but with its own lead-in
                    ' strings.
                    If cell.Value Is Nothing Then
                    ElseIf cell.Value.ToString.Contains(ResourceStrings.LookupString(22239)) Then
                        If counter < 1 Then
                            If glob_f3 = "" Then
                                strNameOne &= ResourceStrings.LookupString(661779) & cntRows.ToString & ResourceStrings.LookupString(661789)
                            Else
                                strNameOne &= ResourceStrings.LookupString(661779) & strTitle & ResourceStrings.LookupString(661882) & rowGrid.Cells(glob_f3).Value.ToString & ResourceStrings.LookupString(661870)
                            End If
                            strNameOne &= ResourceStrings.LookupString(663278) & dgvList.Columns(cell.ColumnIndex).Name & ResourceStrings.LookupString(663182) & cell.Value.ToString
                        Else
                            strNameOne &= ResourceStrings.LookupString(663260) & dgvList.Columns(cell.ColumnIndex).Name & ResourceStrings.LookupString(663182) & cell.Value.ToString
                        End If
                        counter += 1
                    End If
                Next cell

                ' Only rows with at least one match are written; the first such write also clears
                ' bRet, which marks that the file has content.
                If counter > 0 Then
                    bRet = False
                    objWriter.WriteLine(strNameOne)
                    ft = False
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Writer and stream are closed even after an exception, so the file can be deleted or
            ' opened below.
            If Not objWriter Is Nothing Then
                objWriter.Close()
            End If
            If Not fsText Is Nothing Then
                fsText.Close()
            End If
        End Try
        Try
            ' An empty report is removed rather than left behind; otherwise OpenDoc shows it.
            If bRet Then
                System.IO.File.Delete(strFileName)
            Else
                lorreVel.modShared.OpenDoc(strFileName)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return bRet

    End Function
    ''' <summary>
    ''' Creates the import and backup connections with the same looked-up argument and sets
    ''' DatabaseConnectionsCreated, but only when appProgramVersion contains looked-up marker 29323;
    ''' otherwise it does nothing.
    ''' </summary>
    Private Sub CreateDatabaseConnections()
        If My.Settings.appProgramVersion.Contains(ResourceStrings.LookupString(29323)) Then
            DatabaseConnectionsCreated = True
            AppGlobals.ImportConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(36317))
            AppGlobals.BackupConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(36317))
        End If
    End Sub
    ''' <summary>
    ''' Returns True at once, with AlreadyResolved False, when appProgramVersion lacks the marker.
    ''' Otherwise it runs the checks in order and returns False at the first one that fails, usually
    ''' after a message box. Any exception is reported through jvErr and also yields False.
    ''' LoadKeywordList and LoadMessageTable run only on the path where every check passed.
    ''' </summary>
    Public Function RunStartupValidation() As Boolean
        Try
            Dim bSkipLicCheck As Boolean = Not My.Settings.appProgramVersion.Contains(ResourceStrings.LookupString(869))
            If bSkipLicCheck Then
                AlreadyResolved = False
                Return True
            End If

            ' Setting AlreadyResolved to True is what makes TryCopyProgramFile skip its copy.
            AlreadyResolved = True
            lorreVel.clsJvErr.jvErrAppEdt(ResourceStrings.LookupString(21867))
            If Debugger.IsAttached Then
                My.Forms.frmMain.DebugControl.Visible = True
            End If
            ' The last character of ExecutablePath must be the digit 2; a non-digit makes CInt
            ' throw, and the outer Catch turns that into False.
            If CInt(ExecutablePath.Substring(ExecutablePath.Length - 1)) <> 2 Then
                MsgBox(ResourceStrings.LookupString(663240))
                Return False
            End If
            ' The erase flags are handed over before holeSqlWerte so they are in place when the
            ' SQL values are loaded.
            lorreVel.modShared.setSqlIniEraseValues(EraseIniValues)
            lorreVel.modShared.setSqlExeConfigEraseValues(EraseExeConfigValues)

            clsLicense.setLocMacType()

            ' Loads the values read below (locMacIsWwServer, iniPath, iniExt, iniWrtbl, iniKD and
            ' the license fields), so it must run before any of those checks.
            lorreVel.SQLWerte.holeSqlWerte()
            ' The drive check applies only to non-server machines whose iniPath does not start
            ' with looked-up prefix 23079. iniPath passes when it starts with any entry that
            ' getDrivesByType lists for type 4, and a failing path blocks startup only when the
            ' appCheckServer setting is on.
            If Not lorreVel.SQLWerte.locMacIsWwServer Then
                If Not lorreVel.SQLWerte.iniPath.StartsWith(ResourceStrings.LookupString(23079)) Then
                    Dim drives As New List(Of String)
                    Dim bCheckCurDriveOk As Boolean = False
                    lorreVel.modShared.getDrivesByType(4, drives)
                    For Each val As String In drives
                        ' Each listed entry is compared with the prefix of iniPath that has the
                        ' same length.
                        If val.ToString = lorreVel.SQLWerte.iniPath.Substring(0, val.ToString.Length) Then
                            bCheckCurDriveOk = True
                        End If
                    Next
                    If Not bCheckCurDriveOk Then
                        If My.Settings.appCheckServer Then
                            MsgBox(ResourceStrings.LookupString(17097))
                            Return False
                        End If
                    End If
                End If
            End If
            ' A missing or unwritable ini file stops startup with a message that names the path
            ' from getBraveRioIniPath.
            If Not lorreVel.SQLWerte.iniExt Then
                MsgBox(ResourceStrings.LookupString(663065) & lorreVel.modShared.clsIni.getBraveRioIniPath & ResourceStrings.LookupString(663041), MsgBoxStyle.Information, ResourceStrings.LookupString(108788))
                Return False
            End If

            If Not lorreVel.SQLWerte.iniWrtbl Then
                MsgBox(ResourceStrings.LookupString(663483) & lorreVel.modShared.clsIni.getBraveRioIniPath & ResourceStrings.LookupString(663444), MsgBoxStyle.Information, ResourceStrings.LookupString(663516))
                Return False
            End If
            ' When gibRechteMeldung returns False, startup continues only if the upper-cased
            ' startup path contains the current major version wrapped in two looked-up strings.
            If Not lorreVel.SQLWerte.gibRechteMeldung() Then
                If Not Application.StartupPath.ToUpper.Contains(ResourceStrings.LookupString(663497) & My.Application.Info.Version.Major & ResourceStrings.LookupString(663353)) Then
                    Return False
                End If
            End If

            ' The data, export and report connections are all built with the same looked-up
            ' argument before the license and server checks that follow.
            AppGlobals.DataConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))

            AppGlobals.ExportConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
            AppGlobals.ReportConnection = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))

            ' A True result means the stored key needs registration. Admins, or any user when
            ' SkipAdminCheck is set, get the registration dialog with bWriteReg, and answering No
            ' logs the user out and aborts. A non-admin gets the same message and startup aborts.
            ' A valid key skips this block.
            If ValidateLicenseKey() Then
                If (SkipAdminCheck = True) Or clsLicense.checkUserIsAdmin(True) Then
                    Dim dlg7 As New Wegweiser.frmSqlAppRegistrierung
                    dlg7.bWriteReg = True
                    If (dlg7.ShowDialog() = Windows.Forms.DialogResult.No) Then
                        MsgBox(ResourceStrings.LookupString(663329), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))

                        ResetActiveUserLogin()
                        Return False
                    End If
                Else
                    MsgBox(ResourceStrings.LookupString(663329), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Return False
                End If
            End If

            ' Machine name, CPU id, MAC address and ini path are stored in LicenseInfo for the
            ' later license calls; a CPU id equal to looked-up value 29313 aborts startup.
            AppGlobals.LicenseInfo.myName = My.Computer.Name

            AppGlobals.LicenseInfo.cpuId = lorreVel.modShared.clsIds.getCPU_ID()
            If AppGlobals.LicenseInfo.cpuId = ResourceStrings.LookupString(29313) Then
                MsgBox(ResourceStrings.LookupString(663369), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Dim dlgs As Boolean = True
                Return False
            End If

            AppGlobals.LicenseInfo.mac = lorreVel.modShared.clsIds.getMacAddress()
            AppGlobals.LicenseInfo.myIniPath = lorreVel.SQLWerte.iniPath
            ' When the SQL server setup check fails, AbortOnFailure stops startup at once;
            ' otherwise an admin may pick a server through ShowSqlServerSelection. A non-admin or
            ' a cancelled selection resets the login and aborts.
            If Not CheckSqlServerSetup() Then
                If AbortOnFailure Then
                    ResetActiveUserLogin()
                    Return False
                End If
                If Not clsLicense.checkUserIsAdmin(True) Then
                    ResetActiveUserLogin()
                    Return False
                End If
                If Not ShowSqlServerSelection() Then
                    ResetActiveUserLogin()
                    Return False
                End If
            End If
            If Not clsLicense.chkDbIntgrty() Then
                Return False
            End If
            ' A non-empty message from checkServerName is shown with exCfgSqlInstServername in a
            ' Yes/No prompt. Yes runs setServerName and aborts only if that call fails; No aborts.
            Dim strMsg As String = lorreVel.DBDaten.checkServerName()
            If strMsg <> "" Then
                Dim newServerNameDlg = ResourceStrings.LookupString(662748)
                Dim result As MsgBoxResult = MsgBox(ResourceStrings.LookupString(662591) & strMsg & ResourceStrings.LookupString(662643) & lorreVel.SQLWerte.exCfgSqlInstServername & ResourceStrings.LookupString(662638), MsgBoxStyle.YesNo, newServerNameDlg)
                If result = MsgBoxResult.Yes Then
                    If Not lorreVel.DBDaten.setServerName() Then
                        MsgBox(ResourceStrings.LookupString(662990), MsgBoxStyle.OkOnly, newServerNameDlg)
                        Return False
                    End If
                Else
                    MsgBox(ResourceStrings.LookupString(662875), MsgBoxStyle.OkOnly, newServerNameDlg)
                    Return False
                End If
            End If
            lorreVel.SQLWerte.sqlInstBackupPath = lorreVel.SQLWerte.getSqlBcpDirFromSysInfo()
            ' checkClientLic result 4 aborts, 1 continues without a prompt, and any other value
            ' opens a three-button choice. Choice 0 sets a client license, refused when the result
            ' was 3 or when chkLicSignsUsed is True. Choice 1 lets an admin pick a SQL server, and
            ' a non-admin simply continues. Choice 2 starts the test version unless
            ' chkLicSignsUsed is True. Choice 3, or any other value, aborts.
            Dim iCheckClientLic As Integer = clsLicense.checkClientLic(False)
            If iCheckClientLic = 4 Then
                Return False
            ElseIf iCheckClientLic = 1 Then
            Else
                Dim iAuswahl As Integer
                Dim dlg As New lorreVel.frmAuswahl
                With dlg
                    .showI = True
                    .Text = ResourceStrings.LookupString(655908)
                    .lblAuswahl.Text = ResourceStrings.LookupString(655902)
                    .btn1.Text = ResourceStrings.LookupString(656267)
                    .btn2.Text = ResourceStrings.LookupString(656382)
                    .btn3.Text = ResourceStrings.LookupString(422074)
                    .strTool1 = ResourceStrings.LookupString(656367)
                    .strTool2 = ResourceStrings.LookupString(656249)
                    .strTool3 = ResourceStrings.LookupString(655604)
                    .strHelp = ResourceStrings.LookupString(655386)
                    ' All three buttons get the same resource image, scaled to a square of
                    ' ThumbnailSize.
                    .btn1.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    .btn2.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    .btn3.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    .btn3.Tag = ResourceStrings.LookupString(29313)
                    .ShowDialog()
                    ' iAuswahl is read from the form after ShowDialog returns and before Dispose.
                    iAuswahl = .iAuswahl
                End With
                dlg.Dispose()
                Select Case iAuswahl
                    Case 0
                        ' Result 3 from checkClientLic blocks only choice 0; choices 1 and 2 are
                        ' still allowed.
                        If iCheckClientLic = 3 Then
                            MsgBox(ResourceStrings.LookupString(655372), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Return False
                        End If

                        If clsLicense.chkLicSignsUsed() Then
                            MsgBox(ResourceStrings.LookupString(655779), MsgBoxStyle.Information, ResourceStrings.LookupString(655837))
                            Return False
                        End If

                        If clsLicense.SetClientLic(False) = False Then
                            Return False
                        End If
                    Case 1
                        If clsLicense.checkUserIsAdmin(True) Then
                            If Not ShowSqlServerSelection() Then
                                ResetActiveUserLogin()
                                MsgBox(ResourceStrings.LookupString(655673), MsgBoxStyle.Information, ResourceStrings.LookupString(656382))
                                Return False
                            End If
                        End If
                    Case 2
                        If clsLicense.chkLicSignsUsed() Then
                            MsgBox(ResourceStrings.LookupString(655703), MsgBoxStyle.Information, ResourceStrings.LookupString(655837))
                            Return False
                        End If
                        If Not clsLicense.runTestVersion() Then
                            Return False
                        End If
                    Case 3 : Return False
                    Case Else : Return False
                End Select
            End If
            LoadKeywordList()
            LoadMessageTable()
            Return True
        Catch Exp As Exception
            jvErr(Exp, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the stored license data fails any check, so True means the key needs
    ''' registration. iniKD must be 6 numeric characters and iniLcKey 16 numeric characters, the
    ''' first two characters of iniLcKeyVer must equal the major version, and iniLcKeyKD must equal
    ''' iniKD. An exception, such as an iniLcKeyVer shorter than two characters, is reported, and
    ''' bRes is returned as set so far.
    ''' </summary>
    Private Function ValidateLicenseKey() As Boolean
        Dim bRes As Boolean = False

        Try
            If lorreVel.SQLWerte.iniKD = "" Then
                bRes = True
            End If
            If lorreVel.SQLWerte.iniKD.Length <> 6 Or Not IsNumeric(lorreVel.SQLWerte.iniKD) Then
                bRes = True
            End If
            If lorreVel.SQLWerte.iniLcKey = "" Then
                bRes = True
            End If
            If lorreVel.SQLWerte.iniLcKey.Length <> 16 Or Not IsNumeric(lorreVel.SQLWerte.iniLcKey) Then
                bRes = True
            End If
            ' Example with Major 12: a key version starting with 11 sets bRes here and bInUpdate
            ' on the next check, while one starting with 13 sets only bRes.
            If CInt(lorreVel.SQLWerte.iniLcKeyVer.Substring(0, 2)) <> My.Application.Info.Version.Major Then
                bRes = True
            End If
            If CInt(lorreVel.SQLWerte.iniLcKeyVer.Substring(0, 2)) < My.Application.Info.Version.Major Then
                lorreVel.SQLWerte.bInUpdate = True
            End If
            If lorreVel.SQLWerte.iniLcKeyKD <> lorreVel.SQLWerte.iniKD Then
                bRes = True
            End If
        Catch Exp As Exception
            jvErr(Exp, True, "", "", True, ResourceStrings.LookupString(29313))
        End Try
        Return bRes
    End Function

End Module
