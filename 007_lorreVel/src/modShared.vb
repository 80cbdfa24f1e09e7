' Collects helpers shared across the application: shared colours, brushes and fonts, wrappers
' around My.Settings, drive and file-system checks, starting an external program whose path is
' read from the registry, Office checks through COM interop, validation of names and SQL text,
' gradient background painting and button-image swapping. Most functions catch their own errors,
' report them through clsJvErr.jvErr and then return an empty or default value, so callers test
' the result rather than catching exceptions. Module-level state links the members: gWinGisId
' carries a process ID from one startWinGis call to the next, the pattern fields Sonderzeichen,
' gbNameSonderzeichen and Keyverboten drive the validators and replacers, and abortDelegat and
' gFntScaleFactor feed image sizing. The nested classes add INI-file access through kernel32 and
' hardware identifiers read through WMI.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Text.RegularExpressions
Imports System.Drawing.Drawing2D
Imports System.DirectoryServices
Imports System.Management
Imports System.Runtime.InteropServices

Public Module modShared

    ''' <summary>
    ''' Win32 GetDriveType through its ANSI entry point; it takes a drive root path and returns one
    ''' of the DRIVE_* codes listed in enmDrvTypes, which getDrivesByType compares against.
    ''' </summary>
    Private Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal lpRootPathName As String) As Integer

    ''' <summary>
    ''' Process ID returned by Shell in startWinGis; 0 means no launched process is tracked. The
    ''' next startWinGis call reads it to end the earlier process and then overwrites it.
    ''' </summary>
    Public gWinGisId As Integer

    Public gSolmevioId As Integer

    ''' <summary>
    ''' Regex pattern read by NamemitSonderzeichen for ordinary names; replaceSpecChars also slices
    ''' it, dropping its first and last characters, so it must be at least two characters long.
    ''' </summary>
    Public Sonderzeichen As String =
    u.me(20572) ' Werte in ()-Klammer werden nicht geprüft
    ''' <summary>
    ''' Regex pattern applied by chkGbName and quoted back to the user in its rejection message;
    ''' replaceSpecChars2 slices it the same way replaceSpecChars slices Sonderzeichen.
    ''' </summary>
    Public gbNameSonderzeichen As String =
    u.me(21423)
    ''' <summary>
    ''' Pattern that NamemitSonderzeichen uses instead of Sonderzeichen when bIstKey is True.
    ''' </summary>
    Public Keyverboten As String =
    u.me(11401)


    ''' <summary>
    ''' Gradient end colours for the thin lines (ltlCol to ltrCol) and the six-pixel bands (lblCol
    ''' to lbrCol) that sbBckCol draws below the header and along the bottom edge.
    ''' </summary>
    Public lbrCol As Color = Color.FromArgb(220, 230, 238)
    Public lblCol As Color = Color.White
    Public ltlCol As Color = Color.FromArgb(250, 170, 110)
    Public ltrCol As Color = Color.FromArgb(246, 118, 22)
    ''' <summary>
    ''' bCol and tcol are the colour pair sbBckCol uses when acStatus is 0; the pairs for status 1
    ''' and 2 follow below.
    ''' </summary>
    Public bCol As Color = Color.FromArgb(255, 255, 255)
    Public tcol As Color = Color.FromArgb(249, 249, 249)
    Public colMndFld As Color = Color.FromArgb(240, 220, 200)

    Public dgvCol1 As Color = Color.FromArgb(248, 245, 242)
    Public tCol1 As Color = Color.FromArgb(170, 202, 232)
    Public bCol1 As Color = Color.FromArgb(132, 172, 216)

    Public tCol2 As Color = Color.FromArgb(190, 200, 212)
    Public bCol2 As Color = Color.FromArgb(160, 173, 188)

    Public dgvCol2 As Color = Color.FromArgb(236, 236, 236)
    Public dgvCol3 As Color = Color.FromArgb(220, 220, 220)

    Public dgvColHlgt As Color = Color.FromArgb(0, 120, 215)
    Public dgvCol2ndHlgt As Color = Color.FromArgb(217, 217, 217)


    ''' <summary>
    ''' Brushes created once for the whole application and shared by reference; code that receives
    ''' them must not dispose them, or every later user would paint with a disposed brush.
    ''' </summary>
    Public tColBrush As Brush = New SolidBrush(tcol)
    Public bColBrush As Brush = New SolidBrush(bCol)


    ''' <summary>
    ''' Passed as the abort callback to every GetThumbnailImage call in this module; it stays
    ''' Nothing.
    ''' </summary>
    Public abortDelegat As System.Drawing.Image.GetThumbnailImageAbort = Nothing

    Public LLDebugModeOn As Boolean = False

    Private fntStdName As String = u.me(27583)

    ''' <summary>
    ''' All title and standard fonts use the family from fntStdName in point units; gFntStdSmall has
    ''' the same size and style as gFntStdBld.
    ''' </summary>
    Public gFntTtl As New Font(fntStdName, 15, FontStyle.Bold, GraphicsUnit.Point, 1)
    Public gFntTtl2 As New Font(fntStdName, 12, FontStyle.Bold, GraphicsUnit.Point, 1)
    Public gFntTtl3 As New Font(fntStdName, 10, FontStyle.Bold, GraphicsUnit.Point, 1)
    Public gFntStd As New Font(fntStdName, 8.25, FontStyle.Regular, GraphicsUnit.Point, 1)
    Public gFntStdBld As New Font(fntStdName, 8.25, FontStyle.Bold, GraphicsUnit.Point, 1)
    Public gFntStdSmall As New Font(fntStdName, 8.25, FontStyle.Bold, GraphicsUnit.Point, 1)
    Public gFntTst As New Font(u.me(21436), 9, FontStyle.Regular, GraphicsUnit.Point, 1)
    Public gFntScaleFactor As Single = 1 ' für Test schriftvergrößerung
    Public gUsrBoolShowAppAge As Boolean = True
    ''' <summary>
    ''' Reference date for getAppAgeLevel; it starts as the current date, and assigning another date
    ''' changes which age level chkAppAge reports.
    ''' </summary>
    Public gUsrDatAppAgeTest As Date = Today


    ''' <summary>
    ''' These setters change only the in-memory My.Settings value; the change reaches disk only when
    ''' a later My.Settings.Save runs, unlike setGlobCenterParent.
    ''' </summary>
    Public Sub setgGcnstJvDmoVrs(ByVal JvDmoVrs As Boolean)
        My.Settings.gCnstJvDmoVrs = JvDmoVrs
    End Sub

    Public Sub setSqlIniEraseValues(ByVal gSqlIniEraseValues As Boolean)
        My.Settings.gSqlIniEraseValues = gSqlIniEraseValues
    End Sub

    Public Sub setSqlExeConfigEraseValues(ByVal gSqlExeConfigEraseValues As Boolean)
        My.Settings.gSqlExeConfigEraseValues = gSqlExeConfigEraseValues
    End Sub

    Public Sub setGlobCenterParent(ByVal globCenterParent As Boolean)
        My.Settings.globCenterParent = globCenterParent
        ' Save writes the value at once, and Reload rereads the stored settings so
        ' getGlobCenterParent returns what was persisted.
        My.Settings.Save()
        My.Settings.Reload()
    End Sub
    Public Function getGlobCenterParent() As Boolean
        Return My.Settings.globCenterParent
    End Function
    ''' <summary>
    ''' Appends to the caller's list rather than replacing it, so drives must already be an instance
    ''' and earlier entries stay. Each added entry is the root path string as GetLogicalDrives
    ''' returns it. Pass an enmDrvTypes value as Integer, e.g. DRIVE_CDROM (5) for optical drives.
    ''' </summary>
    Public Sub getDrivesByType(ByVal driveType As Integer, ByRef drives As List(Of String))
        'returns a list of drives on the system based on a drive type
        'the list includes the drive letter only
        'http://msdn2.microsoft.com/en-us/library/aa364939.aspx
        For Each drive As String In System.Environment.GetLogicalDrives()
            If GetDriveType(drive) = driveType Then
                drives.Add(drive.ToString())
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns True only for a CD-ROM drive whose medium is ready; any other drive type, and a
    ''' CD-ROM drive without a ready medium, gives False. An invalid drive name makes the DriveInfo
    ''' constructor throw, and that exception reaches the caller.
    ''' </summary>
    Public Function checkCdDriveStatus(ByVal driveName As String) As Boolean

        Select Case New DriveInfo(driveName).DriveType

            Case Is = DriveType.CDRom

                If New DriveInfo(driveName).IsReady = True Then

                    Return True
                Else

                    Return False

                End If

        End Select

        Return False

    End Function
    ''' <summary>
    ''' Finds the executable path in the registry, ends the process started by the previous call,
    ''' then starts the program minimised with focus and stores the new process ID in gWinGisId. A
    ''' non-empty gefStoff is added to the command line between two fixed texts. Failures inside are
    ''' reported through clsJvErr.jvErr and the sub returns without starting anything.
    ''' </summary>
    Public Sub startWinGis(ByVal gefStoff As String)

        Dim WinGisPfad As String = ""
        Dim j As Integer = 0
        Dim winGisVerNumber As String = u.me(21376)
        Dim fExists As Boolean = False

        Try

            ' First lookup: a value under HKEY_LOCAL_MACHINE, to which the file name from
            ' u.me(21298) is appended; that path is used only if the file exists, and fExists then
            ' marks this source for the process-name logic further down.
            Dim iStr As String = clsRegistry.GetValue(Microsoft.Win32.RegistryHive.LocalMachine,
                                                      u.me(21391),
                                                      u.me(21282), True).ToString

            If iStr <> "" Then

                Dim WinGisExe As String = iStr & u.me(21298)
                WinGisPfad = WinGisExe

                fExists = System.IO.File.Exists(WinGisExe)

                If Not fExists Then

                    WinGisPfad = ""

                Else

                    fExists = True

                End If

            End If

            If WinGisPfad = "" Then

                ' Fallback scan of versioned registry keys: j runs 18, 17, down to 13 (six keys),
                ' the key name is built around j, and the first non-empty value wins, with j kept
                ' in winGisVerNumber for the process name. If all six are empty WinGisPfad stays
                ' empty.
                j = 18
                Do
                    WinGisPfad = clsRegistry.GetValue(Microsoft.Win32.RegistryHive.LocalMachine, u.me(21255) & j & u.me(21318), "", True).ToString
                    If WinGisPfad <> "" Then
                        winGisVerNumber = j
                        Exit Do
                    End If
                    j -= 1
                Loop Until j < 13
            End If


            ' No path found: which message appears depends on whether SQLWerte names a server
            ' instance while this machine is not that server.
            If WinGisPfad = "" Then

                If SQLWerte.exCfgSqlInstServername.ToString <> "" And Not SQLWerte.locMacIsWwServer Then
                    MsgBox(u.me(21315))
                Else
                    MsgBox(u.me(21131),
                           MsgBoxStyle.OkOnly,
                           u.me(14732))
                End If

                Exit Sub
            Else

                ' A path from the scan is tested here because the scan, unlike the first lookup,
                ' does not check that the file exists.
                If Not System.IO.File.Exists(WinGisPfad) Then
                    MsgBox(u.me(21229) & WinGisPfad & u.me(21037),
                           MsgBoxStyle.Information, u.me(14732))
                    Exit Sub
                End If


                Dim strProcessName As String = ""

                ' A stored ID means an earlier launch. Any error from GetProcessById, e.g. when
                ' that process has already exited, is swallowed by the inner handler.
                If gWinGisId <> 0 Then

                    Try

                        Try

                            If fExists Then

                                ' Process name from the fixed file name minus its last four
                                ' characters; in this branch no process is ended.
                                strProcessName = u.me(21298).Substring(0, Len(u.me(21298)) - 4)

                            Else

                                strProcessName = u.me(21006) & winGisVerNumber

                                ' The name is compared before Kill because the stored ID may by
                                ' now belong to an unrelated process; only a process with the
                                ' versioned name, e.g. the u.me(21006) text followed by 16, is
                                ' ended.
                                If System.Diagnostics.Process.GetProcessById(gWinGisId).ProcessName.ToString = strProcessName Then

                                    System.Diagnostics.Process.GetProcessById(gWinGisId).Kill()
                                    gWinGisId = 0

                                End If

                            End If

                        Catch ex As Exception

                        End Try

                    Finally

                        ' Reset in Finally so the old ID is cleared even when ending the process
                        ' failed or was skipped; the Shell call below stores the new one.
                        gWinGisId = 0

                    End Try

                End If

                ' Arguments follow the path in one command string, so Shell receives path and
                ' arguments together.
                If gefStoff <> "" Then
                    WinGisPfad = WinGisPfad & u.me(21013) & gefStoff & u.me(8575)
                End If

            End If

            ' Shell with Wait False returns at once with the new process ID; that ID is what the
            ' next call checks before ending the process.
            gWinGisId = Shell(WinGisPfad, AppWinStyle.MinimizedFocus, False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, WinGisPfad, "", False, u.me(14835))
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Tests whether the Office application named by offApp can be started through COM interop (""
    ''' and u.me(21019) mean Word, u.me(21092) Excel, u.me(21102) Outlook) and whether its version
    ''' starts with an accepted prefix. Returns 0 when usable, 1 otherwise. With msg False the
    ''' creation, DLL and version dialogs are skipped, but the missing-Application messages and the
    ''' error text of the last handler still appear. Three Try blocks run in order: create, probe,
    ''' read version.
    ''' </summary>
    Public Function pfcChkMsOffice(Optional ByVal offApp As String = "",
                                   Optional ByVal msg As Boolean = True) As Short
        ' überprüft ob Edv-Ausstattung ok ist

        Dim errXcp As Integer = 0
        Dim oWord As Microsoft.Office.Interop.Word.Application = Nothing
        Dim oXl As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim oOutlook As Microsoft.Office.Interop.Outlook.Application = Nothing
        Dim strVer As String = ""

        Dim bDispose As Boolean = True
        Try

            ' Step one creates a new instance; on failure errXcp becomes 1 and the variable stays
            ' Nothing.
            Select Case offApp.ToLower

                Case Is = "", u.me(21019)
                    oWord = New Microsoft.Office.Interop.Word.Application
                Case Is = u.me(21092)
                    oXl = New Microsoft.Office.Interop.Excel.Application
                Case Is = u.me(21102)
                    oOutlook = New Microsoft.Office.Interop.Outlook.Application
            End Select

        Catch ex As Exception

            If msg Then
                MsgBox(u.me(19865),
                       MsgBoxStyle.Information,
                       u.me(19961))
            End If

            errXcp = 1

        End Try

        ' Step two touches the Application property; after a failed creation the variable is
        ' Nothing, so this throws into the handler below, which also turns off the Quit calls in
        ' Finally.
        Try
            Select Case offApp.ToLower

                Case Is = "", u.me(21019)
                    If oWord.Application Is Nothing Then
                        MsgBox(u.me(19920))
                    End If

                Case Is = u.me(21092)
                    If oXl.Application Is Nothing Then
                        MsgBox(u.me(19934))
                    End If

                Case Is = u.me(21102)
                    If oOutlook.Application Is Nothing Then
                        MsgBox(u.me(19932))
                    End If
            End Select


        Catch ex As Exception
            ' Fehler transparans vom user ... drunter stehender code kommt wsl von beta test office

            If ex.Message.Contains(u.me(19930)) Then

                Dim invDllVer As String = ""
                ' Cuts from the first occurrence of u.me(19718) through the last occurrence of
                ' u.me(19716), both included: markers at indexes 40 and 55 give 16 characters
                ' starting at 40. The piece appears in the dialog title.
                invDllVer = ex.Message.Substring(ex.Message.IndexOf(u.me(19718)),
                                        ex.Message.LastIndexOf(u.me(19716)) - ex.Message.IndexOf(u.me(19718)) + 1)

                If msg Then
                    If MsgBox(u.me(19714), MsgBoxStyle.YesNo,
                                      u.me(19554) & invDllVer) = MsgBoxResult.Yes Then
                        Hilfe.pdfNamedDest(u.me(19576), "")
                    End If
                End If

            End If

            errXcp = 1
            bDispose = False ' dispose von oWord und oXL buggt irgendwie aus

        End Try

        Try

            ' Step three runs only when the earlier steps left errXcp at 0 and compares the
            ' reported Version with the accepted prefixes.
            If errXcp = 0 Then

                Select Case offApp.ToLower

                    Case Is = "", u.me(21019)
                        strVer = oWord.Version
                    Case Is = u.me(21092)
                        strVer = oXl.Version
                    Case Is = u.me(21102)
                        strVer = oOutlook.Version
                End Select

                If Not (strVer.StartsWith(u.me(19535)) Or
                    strVer.StartsWith(u.me(19530)) Or
                    strVer.StartsWith(u.me(19529)) Or
                    strVer.StartsWith(u.me(19540)) Or
                    strVer.StartsWith(u.me(19539))) Then


                    ' An unaccepted version counts as failure only when the user picks Cancel;
                    ' with msg False the dialog is skipped and errXcp stays 0.
                    If msg Then

                        If (MsgBox(u.me(19550),
                                   MsgBoxStyle.OkCancel,
                                    u.me(20332)) = MsgBoxResult.Cancel) Then
                            errXcp = 1
                        Else
                            errXcp = 0
                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            ' This Return still runs the Finally below before the caller receives 1.
            MsgBox(ex.Message)
            Return 1

        Finally
            ' Only instances that are not visible are quit, so a window the user can see stays
            ' open; the Outlook instance is not quit here.
            If bDispose Then
                If Not oWord Is Nothing Then
                    If Not (oWord.Visible) Then
                        Try
                            oWord.Quit(False)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                If Not oXl Is Nothing Then
                    If Not oXl.Visible Then
                        Try
                            oXl.Quit()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        End Try
        Return errXcp

    End Function
    ''' <summary>
    ''' offApp 1 reads Word, 2 reads Excel, any other value returns "". It first runs pfcChkMsOffice
    ''' with msg True, so a failed check has already shown its dialogs and yields "" here; after a
    ''' passed check it starts a second instance just to read name and build.
    ''' </summary>
    Public Function pfcGetOfficeVersion(ByVal offApp As Integer) As String

        Dim strResult As String = ""

        Dim bOkay As Boolean = True

        Select Case offApp

            Case Is = 1
                If pfcChkMsOffice(u.me(21019)) = 0 Then

                Else
                    bOkay = False
                End If


            Case Is = 2

                If pfcChkMsOffice(u.me(21092)) = 0 Then

                Else
                    strResult = ""
                    bOkay = False

                End If

            Case Else

        End Select

        Try

            If bOkay Then

                Select Case offApp

                    Case Is = 1
                        Dim oWord As New Word.Application

                        ' Word result: Name, u.me(14908), Build. The Excel branch below also puts
                        ' Version, joined by u.me(9671), between Name and Build.
                        strResult = oWord.Name & u.me(14908) & oWord.Build

                        Try
                            ' Quit errors are ignored because the result string is already built.
                            oWord.Quit(SaveChanges:=False)
                        Catch ex As Exception

                        End Try

                    Case Is = 2

                        Dim oXL As New Microsoft.Office.Interop.Excel.Application

                        strResult = oXL.Name & u.me(14908) & oXL.Version & u.me(9671) & oXL.Build

                        Try
                            oXL.Quit()
                        Catch ex As Exception

                        End Try

                End Select

            End If


        Catch ex As Exception
            ' strResult keeps whatever was assigned before the failure, usually "".
            clsJvErr.jvErr(ex, False, "", "", True, u.me(14835))
        End Try

        Return strResult

    End Function
    ''' <summary>
    ''' Checks before an export that Office can be used: 0 when pfcChkMsOffice accepts offApp (Word
    ''' when Nothing or ""), 2 when it does not, 9 when the check itself fails. msg shows the messages.
    ''' </summary>
    Public Function pfcChkOffVersion(ByVal offApp As String, Optional ByVal msg As Boolean = True) As Short
        Try
            If pfcChkMsOffice(If(offApp, ""), msg) = 0 Then Return 0
            Return 2
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", Not msg, u.me(14835))
            Return 9
        End Try
    End Function
    ''' <summary>
    ''' Returns the executing assembly's full version, then u.me(12256), the application title,
    ''' u.me(14908) and the major and minor numbers from My.Application.Info joined by u.me(9671).
    ''' If building the string throws, the result is what had been assigned so far, the full version
    ''' alone or "".
    ''' </summary>
    Public Function getWwVer() As String
        Dim verCur As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version

        Dim strVer As String = My.Application.Info.Version.Major & u.me(9671) & My.Application.Info.Version.Minor

        Dim strAssVer As String = ""
        Try
            strAssVer = verCur.ToString
            strAssVer = strAssVer & u.me(12256) & My.Application.Info.Title & u.me(14908) & strVer.ToString()

        Catch ex As Exception

        End Try

        Return strAssVer

    End Function
    ''' <summary>
    ''' Binds to the local machine through DirectoryServices, looks up a child entry by name and
    ''' schema class, invokes a method on it and walks the returned objects, comparing each one's
    ''' Name with Environment.UserName. Any failure returns False, so False means either not found
    ''' or not checkable.
    ''' </summary>
    Public Function IsUserAdmin() As Boolean

        Try
            Dim currentUserName As String = Environment.UserName
            Dim computerName As String = u.me(20319) & Environment.MachineName & u.me(20132)


            Dim ComputerEntry As New DirectoryEntry(computerName)


            ' Children.Find throws when no such child exists; the handler below turns that into
            ' False.
            For Each GroupEntry As Object In ComputerEntry.Children.Find(u.me(20138), u.me(20154)).Invoke(u.me(20100), Nothing)

                Dim ge = New DirectoryEntry(GroupEntry)

                If ge.Name = currentUserName Then

                    Return True

                End If

            Next
        Catch ex As Exception
        End Try

        Return False

    End Function
    ''' <summary>
    ''' Maps IsUserAdmin to one of two fixed role texts.
    ''' </summary>
    Public Function getUsrRole() As String
        Dim User_Rol As String = ""
        Try

            If IsUserAdmin() Then

                User_Rol = u.me(20108)

            Else

                User_Rol = u.me(20126)

            End If

        Catch ex As Exception
        End Try
        Return User_Rol
    End Function
    ''' <summary>
    ''' Strips everything up to and including the first u.me(16085) from My.User.Name, but only when
    ''' that separator sits at index 2 or later; a name without it, or with it at index 0 or 1, is
    ''' returned whole. E.g. the separator at index 6 returns the characters from index 7 on.
    ''' </summary>
    Public Function getUserName() As String
        Try

            Dim strName As String = ""

            Dim iPos As Integer = My.User.Name.IndexOf(u.me(16085))
            If iPos > 1 Then
                strName = My.User.Name.Substring(iPos + 1)
            Else
                strName = My.User.Name
            End If

            Return strName

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Tries to open the file for read-write with an exclusive lock; an open that fails counts as
    ''' in use. A missing file, or one that opens, reaches the end and returns the default False.
    ''' </summary>
    Public Function IsFileInUse(ByVal fullFilePath As String) As Boolean

        Dim iFreeFile As Integer = FreeFile()
        If System.IO.File.Exists(fullFilePath) Then

            Try
                ' LockReadWrite denies other openers, so this open fails while another process
                ' holds the file in a conflicting way.
                FileOpen(iFreeFile, fullFilePath, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)

            Catch
                Return True

            Finally
                ' The file number is released in Finally whether or not the open succeeded.
                FileClose(iFreeFile)

            End Try

        End If

    End Function
    ''' <summary>
    ''' Returns two texts for a document button: index 0 a counter label and index 1 a list of
    ''' names, both starting from fixed defaults. Row count and names come from one query on tabelle
    ''' filtered by ExtNr.
    ''' </summary>
    Public Function getDokBtnText(ByVal _fdb As DatenbankVerbindung, ByVal tabelle As String, ByVal ExtNr As Integer) As String()

        Dim sql As String = ""
        Dim zaehlerText As String = u.me(20213)
        Dim namenText As String = u.me(20170)

        Dim dbTy As New DBDaten(_fdb)
        Dim ret As String() = {zaehlerText, namenText}

        Try

            Dim bChk As Boolean = False

            ' Two particular tables take a query of a different shape; all others use the second
            ' template with ExtNr appended at its end.
            If tabelle = u.me(14310) Or tabelle = u.me(13506) Then bChk = True

            If bChk Then
                sql = u.me(20012) & tabelle & u.me(19976) &
                ExtNr & u.me(19995)

            Else

                sql = u.me(18871) & tabelle & u.me(18837) & ExtNr

            End If

            dbTy.HoleDaten(sql, True, False)

            Dim iAnzahl As Integer = dbTy.Tabelle.Rows.Count

            If iAnzahl > 0 Then

                ' The prefix depends on the digit count of the row count: 1 to 9 rows use one
                ' prefix, 10 or more the other, e.g. 12 rows has two digits.
                If iAnzahl.ToString.Length = 1 Then
                    zaehlerText = u.me(18918) & iAnzahl & u.me(9991)
                Else
                    zaehlerText = u.me(18942) & iAnzahl & u.me(9991)
                End If

            End If

            ' Each row's value from the named column is appended after u.me(18889), in the order
            ' the query returns the rows.
            For Each dr As DataRow In dbTy.Tabelle.Rows
                namenText &= u.me(18889) & dr(u.me(27737)).ToString
            Next

            If Not namenText.Contains(u.me(13661)) Then namenText &= u.me(18899)

            ' ret is replaced only after every step succeeded, so an error returns the two initial
            ' defaults rather than a partial result.
            ret = {zaehlerText, namenText}

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' Validates a proposed name and returns u.me(11058) when it passes, otherwise a message text;
    ''' that same value is the pass marker tested further down. Checks run in sequence and each
    ''' failing one overwrites exText, so the message of the last failing check wins. With bChkName
    ''' True a database lookup for entries with that name runs, but only when every local check
    ''' passed.
    ''' </summary>
    Public Function chkGbName(ByVal _gbName As String, ByVal _fdb As DatenbankVerbindung,
                              Optional ByVal bChkName As Boolean = False) As String

        ' bChkName Prüfe auf update Eintrag vorhanden True/False

        Dim exText As String = u.me(11058)

        Try

            ' Only spaces are trimmed, so a name of tabs or other whitespace passes this test.
            If _gbName.Trim(" "c).Length = 0 Then
                exText = u.me(18719)
            End If

            ' A name that begins or ends with u.me(14908) is rejected.
            If _gbName.EndsWith(u.me(14908)) Or
                _gbName.StartsWith(u.me(14908)) Then
                exText = u.me(18777)
            End If

            ' gbNameSonderzeichen is used as a regular expression; the first match is quoted back
            ' in the message together with the pattern itself.
            Dim startCheckSonderZ As Regex = New Regex(gbNameSonderzeichen)

            Dim ma As Match = startCheckSonderZ.Match(_gbName)
            Dim len As Integer = ma.Length

            If len > 0 Then
                exText = u.me(18451) & ma.ToString() & u.me(18526) & gbNameSonderzeichen & u.me(11401)
            End If

            If exText = u.me(11058) Then

                If bChkName Then

                    Dim db2 As New DBDaten(_fdb)

                    ' Single quotes are doubled before the name goes into the SQL text, so a name
                    ' containing ' stays one literal.
                    db2.HoleDaten(u.me(19260) & _gbName.Replace("'", "''") & u.me(11401), True, False)

                    ' 2 rows give the singular message, more than 2 report the count minus one,
                    ' e.g. 4 rows report 3, and any count above 1 also gets the suffix. 0 or 1 row
                    ' leaves exText at the pass value.
                    If db2.Tabelle.Rows.Count = 2 Then
                        exText = u.me(19312) & _gbName & u.me(19134)

                    ElseIf db2.Tabelle.Rows.Count > 2 Then
                        exText = u.me(19170) & db2.Tabelle.Rows.Count - 1 & u.me(19197) & _gbName &
                            u.me(19134)

                    End If

                    If db2.Tabelle.Rows.Count > 1 Then

                        exText &= u.me(18978)

                    End If

                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return exText

    End Function
    ''' <summary>
    ''' Returns False when Text matches an entry of the keyword list built below, True otherwise;
    ''' with Meldung True the first hit is named in a message. The list is rebuilt on every call.
    ''' After an error the failure is reported and the function ends without a Return, which yields
    ''' False.
    ''' </summary>
    Public Function testAufSqlStatement(ByVal Text As String,
                                        Optional ByVal Meldung As Boolean = False) As Boolean

        Try


            Dim ret As Boolean = True
            Dim saClause As New List(Of String)

            saClause.Add(u.me(19058))

            saClause.Add(u.me(19070))
            saClause.Add(u.me(19066))

            saClause.Add(u.me(19012)) : saClause.Add(u.me(19008))
            saClause.Add(u.me(1537))
            saClause.Add(u.me(19020)) : saClause.Add(u.me(19016))
            saClause.Add(u.me(19034))

            saClause.Add(u.me(17829))
            saClause.Add(u.me(17839))
            saClause.Add(u.me(17847))
            saClause.Add(u.me(17841))
            saClause.Add(u.me(17848))
            saClause.Add(u.me(17797))
            saClause.Add(u.me(17792))
            saClause.Add(u.me(17800))
            saClause.Add(u.me(17813))
            saClause.Add(u.me(17823))

            saClause.Add(u.me(17890))
            saClause.Add(u.me(17900))
            saClause.Add(u.me(17907))
            saClause.Add(u.me(17912))
            saClause.Add(u.me(17856))
            saClause.Add(u.me(17866))
            saClause.Add(u.me(17877))
            saClause.Add(u.me(17885))

            saClause.Add(u.me(17696))
            saClause.Add(u.me(17705))
            saClause.Add(u.me(17723))
            saClause.Add(u.me(17664))
            saClause.Add(u.me(17672))
            saClause.Add(u.me(17683))
            saClause.Add(u.me(17693))
            saClause.Add(u.me(17765))
            saClause.Add(u.me(17782))
            saClause.Add(u.me(17787))

            saClause.Add(u.me(17737))
            saClause.Add(u.me(17754))
            saClause.Add(u.me(17573))
            saClause.Add(u.me(17578))
            saClause.Add(u.me(17591))
            saClause.Add(u.me(17594))
            saClause.Add(u.me(17538))
            saClause.Add(u.me(595))
            saClause.Add(u.me(17546))
            saClause.Add(u.me(17559))

            saClause.Add(u.me(17552))
            saClause.Add(u.me(17565))
            saClause.Add(u.me(17634))
            saClause.Add(u.me(17654))
            saClause.Add(u.me(17649))
            saClause.Add(u.me(17658))
            saClause.Add(u.me(17607))
            saClause.Add(u.me(17600))
            saClause.Add(u.me(17612))
            saClause.Add(u.me(17623))

            saClause.Add(u.me(17630))
            saClause.Add(u.me(17625))
            saClause.Add(u.me(17442))
            saClause.Add(u.me(17450))
            saClause.Add(u.me(17461))
            saClause.Add(u.me(17470))
            saClause.Add(u.me(17415))
            saClause.Add(u.me(17409))
            saClause.Add(u.me(17418))
            saClause.Add(u.me(17425))

            saClause.Add(u.me(17437))
            saClause.Add(u.me(17509))
            saClause.Add(u.me(17514))
            saClause.Add(u.me(20899))
            saClause.Add(u.me(17532))
            saClause.Add(u.me(17529))
            saClause.Add(u.me(17486))
            saClause.Add(u.me(17483))
            saClause.Add(u.me(17493))
            saClause.Add(u.me(17503))

            saClause.Add(u.me(18342))
            saClause.Add(u.me(18351))
            saClause.Add(u.me(18356))
            saClause.Add(u.me(18360))
            saClause.Add(u.me(18312))
            saClause.Add(u.me(18327))
            saClause.Add(u.me(18322))
            saClause.Add(u.me(18332))
            saClause.Add(u.me(18406))
            saClause.Add(u.me(18401))

            saClause.Add(u.me(18423))
            saClause.Add(u.me(18416))
            saClause.Add(u.me(18431))
            saClause.Add(u.me(18424))
            saClause.Add(u.me(18372))
            saClause.Add(u.me(18369))
            saClause.Add(u.me(18378))
            saClause.Add(u.me(18391))
            saClause.Add(u.me(18398))
            saClause.Add(u.me(18395))

            saClause.Add(u.me(18213))
            saClause.Add(u.me(18218))
            saClause.Add(u.me(18226))
            saClause.Add(u.me(18183))
            saClause.Add(u.me(18179))
            saClause.Add(u.me(18188))
            saClause.Add(u.me(18199))
            saClause.Add(u.me(18194))
            saClause.Add(u.me(18206))
            saClause.Add(u.me(18278))

            saClause.Add(u.me(18277))
            saClause.Add(u.me(18286))
            saClause.Add(u.me(18289))
            saClause.Add(u.me(18247))
            saClause.Add(u.me(18250))
            saClause.Add(u.me(18258))
            saClause.Add(u.me(18269))
            saClause.Add(u.me(18264))

            saClause.Add(u.me(18082))
            saClause.Add(u.me(18092))
            saClause.Add(u.me(18089))
            saClause.Add(u.me(18097))
            saClause.Add(u.me(18107))
            saClause.Add(u.me(18052))
            saClause.Add(u.me(18058))
            saClause.Add(u.me(18066))
            saClause.Add(u.me(18076))
            saClause.Add(u.me(18073))

            saClause.Add(u.me(18159))
            saClause.Add(u.me(18166))
            saClause.Add(u.me(18172))
            saClause.Add(u.me(18169))
            saClause.Add(u.me(18126))
            saClause.Add(u.me(18130))

            saClause.Add(u.me(17958))
            saClause.Add(u.me(17966))
            saClause.Add(u.me(17975))
            saClause.Add(u.me(17982))
            saClause.Add(u.me(17977))
            saClause.Add(u.me(17920))
            saClause.Add(u.me(17930))
            saClause.Add(u.me(17939))
            saClause.Add(u.me(17944))

            saClause.Add(u.me(18031))
            saClause.Add(u.me(18024))
            saClause.Add(u.me(18037))
            saClause.Add(u.me(18044))
            saClause.Add(u.me(17998))
            saClause.Add(u.me(17993))


            saClause.Add(u.me(16800))
            saClause.Add(u.me(16771))
            saClause.Add(u.me(16795))
            saClause.Add(u.me(16876))
            saClause.Add(u.me(16872))
            saClause.Add(u.me(16880))
            saClause.Add(u.me(16889))
            saClause.Add(u.me(16834))
            saClause.Add(u.me(16841))
            saClause.Add(u.me(16861))

            saClause.Add(u.me(16679))
            saClause.Add(u.me(16683))
            saClause.Add(u.me(16688))
            saClause.Add(u.me(16701))
            saClause.Add(u.me(16696))
            saClause.Add(u.me(16644))
            saClause.Add(u.me(16641))
            saClause.Add(u.me(16661))
            saClause.Add(u.me(16669))
            saClause.Add(u.me(16738))

            saClause.Add(u.me(16758))
            saClause.Add(u.me(16766))
            saClause.Add(u.me(16760))
            saClause.Add(u.me(16707))
            saClause.Add(u.me(16715))
            saClause.Add(u.me(16722))
            saClause.Add(u.me(16729))

            'globale Datenbankrechte
            saClause.Add(u.me(16549))
            saClause.Add(u.me(16558))
            saClause.Add(u.me(16553))
            saClause.Add(u.me(16561))
            saClause.Add(u.me(16570))
            saClause.Add(u.me(16514))
            saClause.Add(u.me(16527))
            saClause.Add(u.me(16521))
            saClause.Add(u.me(16531))
            saClause.Add(u.me(16540))

            saClause.Add(u.me(16609))

            Dim len As Integer = saClause.Count - 1

            ' Text is upper-cased but the entries are not, so only entries stored in upper case
            ' can match. A hit is the whole text, or the entry bounded by u.me(14908) in the
            ' middle, at the end or at the start; an entry inside a longer word without that
            ' separator is no hit.
            For i As Integer = 0 To len
                ' all caps
                If Text.ToUpper = saClause(i).ToString _
                 Or Text.ToUpper.Contains(u.me(14908) & saClause(i) & u.me(14908)) _
             Or Text.ToUpper.EndsWith(u.me(14908) & saClause(i)) _
             Or Text.ToUpper.StartsWith(saClause(i) & u.me(14908)) Then
                    ret = False

                    If Meldung Then
                        MsgBox(u.me(16631) & saClause(i).ToString & u.me(16603),
                                           MsgBoxStyle.OkOnly, u.me(14732))
                    End If

                    ' Stops at the first hit, so at most one message appears.
                    Exit For

                End If
            Next

            Return ret

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

    End Function
    ''' <summary>
    ''' Returns True when the control's text is rejected, after a message and with focus moved back
    ''' to the control; False means accepted. DBName swaps one part of the Sonderzeichen pattern,
    ''' and bIstKey replaces the pattern entirely with Keyverboten, taking precedence over DBName.
    ''' </summary>
    Public Function NamemitSonderzeichen(ByVal eingabe As Control,
                                         Optional ByVal DBName As Boolean = False,
                                         Optional ByVal bIstKey As Boolean = False) As Boolean

        ' DBName - bezieht sich auf die Prüfung von Datenbanknamen
        ' bIstKey nur für sql Spalten anwenden

        Dim Sz As String = Sonderzeichen
        Dim msg As String

        If DBName Then Sz = Sonderzeichen.Replace(u.me(2683), u.me(16440))

        Dim bRet As Boolean

        '_______________________________________________
        ' Prüfung auf existierende Sonderzeichen Start

        If bIstKey Then Sz = Keyverboten

        ' Regex.Match finds only the first match, and a zero-length match counts as none.
        If Regex.Match(eingabe.Text, Sz).Length > 0 Then

            msg = u.me(16388) & eingabe.Text & u.me(16395)

            ' Sonderzeichen müssen einzeln eingegeben werden,
            '                     weil bei einer Kombination von Sonderzeichen aber nur eines gefunden wird!
            If Sz.Length = 1 Then
                msg &= u.me(16511) & Sz
            Else
                msg &= u.me(16450) & Sz
            End If

            MsgBox(msg, MsgBoxStyle.Information, u.me(14732))

            bRet = True

        Else
            bRet = False

        End If


        If Not bRet Then

            Dim idx1 As Integer = -1
            Dim idx2 As Integer = -1

            ' Second check, only when the pattern found nothing: two occurrences of u.me(21800)
            ' whose indexes differ by 9 to 19 reject the text. At 3 and 15 the gap is 12 and the
            ' text is rejected; at 3 and 8 the gap is 5 and it passes. Only the first two
            ' occurrences are compared.
            idx1 = eingabe.Text.IndexOf(u.me(21800))

            If idx1 > -1 Then
                idx2 = eingabe.Text.IndexOf(u.me(21800), idx1 + 1)
            End If

            If idx2 > -1 Then
                If (idx2 - idx1) < 20 And (idx2 - idx1) > 8 Then
                    ' bei column name 
                    msg = u.me(16471)
                    MsgBox(msg, MsgBoxStyle.Information, u.me(14732))

                    bRet = True
                End If

            End If

        End If ' Ende existierende Sonderzeichen

        '_______________________________________________


        If bRet Then eingabe.Focus()

        Return bRet

    End Function
    ''' <summary>
    ''' Builds a pattern from u.me(21848), Sonderzeichen without its first and last characters, and
    ''' u.me(17305). If it matches anywhere, every character of the pattern text itself, framing
    ''' characters included, is replaced by u.me(7489) throughout the input. Without a match the
    ''' input comes back unchanged.
    ''' </summary>
    Public Function replaceSpecChars(ByVal Eingabe As String) As String

        Dim sRet As String = Eingabe
        ' Built before the Try, so a Sonderzeichen shorter than two characters makes Substring
        ' throw to the caller.
        Dim [mE] As String = u.me(21848) & Sonderzeichen.Substring(1, Sonderzeichen.Length - 2) & u.me(17305)

        Try

            Dim mCount As Integer = Regex.Match(Eingabe, [mE]).Length

            ' The While body runs at most once because of Exit While, so it acts as an If on the
            ' match length.
            While mCount > 0
                For i As Integer = 0 To [mE].Length - 1

                    Eingabe = Eingabe.Replace([mE](i), u.me(7489))

                Next
                sRet = Eingabe
                Exit While

            End While

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return sRet

    End Function
    ''' <summary>
    ''' Same steps as replaceSpecChars, with gbNameSonderzeichen and the closing text u.me(17380).
    ''' </summary>
    Public Function replaceSpecChars2(ByVal Eingabe As String) As String

        Dim sRet As String = Eingabe
        Dim [mE] As String = u.me(21848) & gbNameSonderzeichen.Substring(1, gbNameSonderzeichen.Length - 2) & u.me(17380)

        Try

            Dim mCount As Integer = Regex.Match(Eingabe, [mE]).Length

            While mCount > 0
                For i As Integer = 0 To [mE].Length - 1

                    Eingabe = Eingabe.Replace([mE](i), u.me(7489))

                Next
                sRet = Eingabe
                Exit While

            End While

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return sRet

    End Function
    ''' <summary>
    ''' Runs the TextBox edit command whose caption equals Kontextmenütext; an unknown caption does
    ''' nothing. The return value is False in every case.
    ''' </summary>
    Public Function KontextmenüBehandlung(ByVal Box As TextBox, ByVal Kontextmenütext As String) As Boolean

        Select Case Kontextmenütext

            Case u.me(20659) 'Ausschneiden
                Box.Cut()
            Case u.me(20716) 'Einfügen
                Box.Paste()
            Case u.me(20631) 'Kopieren
                Box.Copy()
            Case u.me(20807) 'Rückgängig
                Box.Undo()
        End Select

        Return False

    End Function
    ''' <summary>
    ''' Paints a control background from its Paint handler: a horizontal gradient in the body, solid
    ''' side strips and, when offTop is not 0, a header area plus coloured lines and bands under the
    ''' header and at the bottom. acStatus 0, 1 or 2 picks the colour pair; any other value leaves
    ''' both at the default Color value.
    ''' </summary>
    Public Sub sbBckCol(ByVal elem As Control,
                        ByVal e As PaintEventArgs,
                        ByVal offTop As Integer,
                        ByVal offSide As Integer,
                        Optional ByVal acStatus As Integer = 0, Optional ByVal lht As Double = 0)
        Dim tC As Color
        Dim bC As Color

        Select Case acStatus
            Case Is = 0

                tC = tcol
                bC = bCol

            Case Is = 1

                tC = tCol2

                bC = bCol1

            Case Is = 2

                tC = tCol2 'lable haben dunkle Schrift ..haben gr héllen balken unten für ..2tes Feld

                bC = bCol2

        End Select

        Dim bb, cb As System.Drawing.Brush
        bb = Nothing : cb = Nothing
        Dim xV2 As LinearGradientBrush = Nothing
        Dim xV1 As LinearGradientBrush = Nothing
        Dim tLin As LinearGradientBrush = Nothing
        Dim pinLin As LinearGradientBrush = Nothing
        Dim blinLin As LinearGradientBrush = Nothing

        Try

            bb = New SolidBrush(tC)
            cb = New SolidBrush(bC)

            'Bildet mit dieser HIntergrundfarbe abschließen, Ränder ack unten + Mitte ex bezogen auf controls Anfang
            Dim Retarea As Rectangle = New Rectangle(offSide, offTop,
                                                     elem.Width - 2 * offSide,
                                                     elem.Height - offTop)
            ' With a 200 by 100 control, offTop 20 and offSide 10, the body gradient covers x 10
            ' to 190 and y 20 to 100.
            xV1 = New LinearGradientBrush(Retarea, tC, bC,
                LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(xV1, Retarea)

            ' The left strip is two pixels wider than offSide so it overlaps the gradient edge, x
            ' 0 to 12 in the example; the right strip uses the bottom colour, x 190 to 200.
            Dim Retarea1 As Rectangle = New Rectangle(0, offTop,
                                                      offSide + 2,
                                                      elem.Height - offTop)

            e.Graphics.FillRectangle(bb, Retarea1)
            Dim Retarea4 As Rectangle = New Rectangle(elem.Width - offSide,
                                                      offTop, offSide,
                                                      elem.Height - offTop)

            e.Graphics.FillRectangle(cb, Retarea4)

            ' Exit Sub here still runs Finally, so the brushes created so far are disposed.
            If offTop = 0 Then Exit Sub

            Dim os As Integer = 0
            ' The Integer assignment rounds, e.g. offSide 10 gives 12; the header gradient then
            ' spans x 12 to 188 from white to the top colour, with a white left corner two pixels
            ' wider and a top-colour right corner.
            os = offSide * 1.2
            Dim Retarea0 As Rectangle = New Rectangle(os, 0,
                                                      elem.Width - os * 2, offTop)


            xV2 = New LinearGradientBrush(Retarea0, Color.White, tC,
                LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(xV2, Retarea0)

            Dim Retarea2 As Rectangle = New Rectangle(0, 0,
                                                      os + 2, offTop)

            e.Graphics.FillRectangle(Brushes.White, Retarea2)
            Dim Retarea3 As Rectangle = New Rectangle(elem.Width - os,
                                                      0, os, offTop)

            e.Graphics.FillRectangle(bb, Retarea3)
            'Gradient ackground control
            Dim ld As Double = 1
            ' ld is the height of the thin lines (1 unless lht is positive) and pd the fixed band
            ' height of 6; both are Double and become Integer where passed to Rectangle.
            Dim pd As Double = 6

            If lht > 0 Then
                ld = lht
            End If

            ' In the example the thin line lies at y 20 and the band below it at y 21 to 27.
            Dim linRet As Rectangle = New Rectangle(0, offTop,
                                                    elem.Width, ld)
            tLin = New LinearGradientBrush(linRet,
                                           ltlCol, ltrCol,
                                           LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(tLin, linRet)


            Dim pinRet As Rectangle = New Rectangle(0, offTop + ld,
                                                    elem.Width, pd)
            pinLin = New LinearGradientBrush(pinRet,
                                        lblCol, lbrCol,
                                        LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(pinLin, pinRet)

            ' Bottom band and line are measured from DisplayRectangle.Height: with height 100 the
            ' band covers y 93 to 99 and the line y 99 to 100.
            Dim pinbRet As Rectangle = New Rectangle(0,
                                                     (elem.DisplayRectangle.Height - (ld + pd)),
                                                     elem.Width, pd)
            blinLin = New LinearGradientBrush(pinbRet,
                                        lblCol, lbrCol,
                                        LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(blinLin, pinbRet)


            Dim blinRet As Rectangle = New Rectangle(0,
                                                     elem.DisplayRectangle.Height - (ld),
                                                    elem.Width, ld)
            blinLin = New LinearGradientBrush(blinRet,
                                       ltlCol, ltrCol,
                                       LinearGradientMode.Horizontal)

            e.Graphics.FillRectangle(blinLin, blinRet)


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        Finally

            ' Finally disposes the brushes held in these variables, including after an exception
            ' or the early Exit Sub.
            If Not bb Is Nothing Then bb.Dispose()
            If Not cb Is Nothing Then cb.Dispose()

            If Not xV1 Is Nothing Then xV1.Dispose()
            If Not xV2 Is Nothing Then xV2.Dispose()
            If Not tLin Is Nothing Then tLin.Dispose()
            If Not pinLin Is Nothing Then pinLin.Dispose()
            If Not blinLin Is Nothing Then blinLin.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Same numeric codes as Win32 GetDriveType returns; getDrivesByType takes them as Integer.
    ''' </summary>
    Public Enum enmDrvTypes
        DRIVE_UNKNOWN = 0
        DRIVE_NO_ROOT_DIR = 1
        DRIVE_REMOVABLE = 2
        DRIVE_FIXED = 3
        DRIVE_REMOTE = 4
        DRIVE_CDROM = 5
        DRIVE_RAMDISK = 6
    End Enum
    ''' <summary>
    ''' Starts Filename through the shell with the verb from u.me(26418), so the associated program
    ''' opens it. Returns True when Start did not throw; otherwise shows the message, with extra
    ''' text when it contains u.me(17379), and returns False.
    ''' </summary>
    Public Function OpenDoc(ByVal Filename As String) As Boolean

        Try

            Dim proc As New System.Diagnostics.ProcessStartInfo()
            proc.FileName = Filename
            proc.Verb = u.me(26418)
            System.Diagnostics.Process.Start(proc)

        Catch ex As Exception

            If ex.Message.Contains(u.me(17379)) Then
                MsgBox(ex.Message & u.me(17350),
                       MsgBoxStyle.Information, u.me(14732))
            Else
                MsgBox(ex.Message,
                       MsgBoxStyle.Information, u.me(14732))
            End If

            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Returns the editor text for a database: for the DBType equal to u.me(15879) after
    ''' upper-casing two queries run, for any other type JVDB.HoleBearbeiter answers. Errors give
    ''' "".
    ''' </summary>
    Public Function HoleglobalenBearbeiter(ByVal Neudatenbank As DatenbankVerbindung) As String

        Dim GBearb As String = ""
        Try

            If String.Equals(Neudatenbank.DBType.ToUpper, u.me(15879)) Then
                Dim AbsId As Integer = -1
                Dim tabDB As New DBDaten(Neudatenbank)

                tabDB.HoleDaten(u.me(20885), True, False)

                Try
                    ' No row or an unparsable value gives -1, which is still appended to the
                    ' second query.
                    AbsId = Integer.Parse(tabDB.Tabelle.Rows(0)(u.me(20981)).ToString)
                Catch ex As Exception
                    AbsId = -1
                End Try

                Dim tabDB2 As New DBDaten(Neudatenbank)

                tabDB2.HoleDaten(u.me(17241) & AbsId, True, False)

                ' Exactly one row yields two column values joined with u.me(12256); zero or
                ' several rows give "".
                If tabDB2.AnzahlZeilen = 1 Then
                    GBearb = tabDB2.Tabelle.Rows(0)(u.me(14509)).ToString & u.me(12256) & tabDB2.Tabelle.Rows(0)(u.me(14514)).ToString

                Else
                    GBearb = ""

                End If
            Else


                GBearb = JVDB.HoleBearbeiter(Neudatenbank)

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
            GBearb = ""
        End Try

        Return GBearb

    End Function
    ''' <summary>
    ''' Checks write access by writing a test file named strPath followed by u.me(17024) and
    ''' deleting it again; True means the write succeeded. strPath is concatenated directly, so any
    ''' separator must already be in strPath or in that suffix.
    ''' </summary>
    Public Function pfcChkFsRights(ByVal strPath As String) As Boolean

        Dim dirInfo As New DirectoryInfo(strPath)
        Dim iReadOnly As Integer = dirInfo.Attributes And FileAttributes.ReadOnly

        Try
            System.IO.File.WriteAllText(strPath & u.me(17024), u.me(17041))
            Return True

        Catch ex As Exception
            Return False

        Finally
            ' The Finally runs even after Return True, so the test file is gone before the caller
            ' sees the result; a failed delete is ignored.
            If System.IO.File.Exists(strPath & u.me(17024)) Then
                Try
                    System.IO.File.Delete(strPath & u.me(17024))
                Catch ex As Exception
                End Try
            End If
        End Try

    End Function
    ''' <summary>
    ''' Counts records in a setting string where each record spans six fields: the number of split
    ''' parts divided by 6, rounded by CInt to even. 12 parts give 2, 15 give 2 (2.5 rounds down),
    ''' 21 give 4 (3.5 rounds up). Errors return 0.
    ''' </summary>
    Public Function countRepSettingCols(ByVal settingWert As String) As Integer

        Dim iCount As Integer

        Try
            iCount = CInt(settingWert.Split(u.me(12277)).Count() / 6)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return iCount

    End Function
    ''' <summary>
    ''' Reads the link timestamp from the PE header of the program file: bytes 60 to 63 hold the
    ''' offset of the PE signature, and 8 bytes further on lies the COFF TimeDateStamp in seconds
    ''' since the Unix epoch. Returns the default Date if reading fails.
    ''' </summary>
    Private Function getLinkerTime() As Date

        Dim dtRet As Date

        Try
            ' Only the first 2048 bytes are read, so the header offset plus 12 must fall inside
            ' that buffer.
            Dim b(2047) As Byte
            Dim s As Stream = Nothing
            Dim filePath As String = My.Application.Info.DirectoryPath & u.me(16085) & My.Application.Info.ProductName & u.me(17148)

            Try
                s = New FileStream(filePath, FileMode.Open, FileAccess.Read)
                s.Read(b, 0, 2048)
            Finally
                If s IsNot Nothing Then
                    s.Close()
                End If
            End Try

            Dim iHeaderOffset As Integer = BitConverter.ToInt32(b, 60)
            Dim secondsSince1970 As Integer = BitConverter.ToInt32(b, iHeaderOffset + 8)

            Dim dt As New DateTime(1970, 1, 1, 0, 0, 0)
            dt = dt.AddSeconds(secondsSince1970)
            ' Adds only the whole-hour part of the local UTC offset, e.g. an offset of 5 hours 30
            ' minutes adds 5 hours.
            dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours)

            dtRet = dt

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return dtRet

    End Function
    ''' <summary>
    ''' Returns 0, 1 or 2 by comparing gUsrDatAppAgeTest with the major version read as a year
    ''' through "20" &amp; Major, e.g. major 23 reads as 2023. Level 0 covers that year and earlier
    ''' and the first seven months of the next year, level 1 the rest of the next year, level 2 any
    ''' later year.
    ''' </summary>
    Private Function getAppAgeLevel() As Integer

        Dim iRet As Integer = 0

        Try
            Dim datTest As Date = gUsrDatAppAgeTest

            If (20 & My.Application.Info.Version.Major) < datTest.Year Then

                If (20 & (My.Application.Info.Version.Major + 1)) = datTest.Year Then
                    If datTest.Month > 7 Then
                        iRet = 1
                    End If
                Else
                    iRet = 2
                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

        Return iRet

    End Function
    ''' <summary>
    ''' Shows the age hint from getAppAgeLevel in a frmAuswahl dialog. Level 1 appears only while
    ''' gUsrBoolShowAppAge is True and may offer the opt-out box when bCanDeactivate is True; level
    ''' 2 always appears and never offers it. Level 0 shows nothing.
    ''' </summary>
    Public Sub chkAppAge(Optional ByVal txtMsg As String = "", Optional ByVal bCanDeactivate As Boolean = False)

        Try
            Dim iAge As Integer = getAppAgeLevel()
            Dim bShow As Boolean = False
            Dim strMsg As String = ""
            Dim strTitle As String = ""

            Select Case iAge
                Case 1
                    If gUsrBoolShowAppAge Then
                        bShow = True
                        ' The message names the current major and major plus two, e.g. 23 and 25.
                        strMsg = u.me(17145) & My.Application.Info.Version.Major & u.me(48616) & (My.Application.Info.Version.Major + 2) & u.me(48593)
                        strTitle = u.me(48431) & My.Application.Info.Version.Major & u.me(48384)
                    End If
                Case 2
                    bShow = True
                    bCanDeactivate = False
                    strMsg = u.me(48393)
                    strTitle = u.me(48231)
            End Select

            If bShow Then

                Dim frm As New frmAuswahl
                ' Image size and form growth scale with gFntScaleFactor: factor 1 gives a 22-pixel
                ' image, 75 extra form pixels and 100 extra label pixels.
                Dim iPicSize As Integer = CInt(22 * gFntScaleFactor)

                frm.lblShop.Visible = True
                frm.showChk = bCanDeactivate
                frm.strHelp = frm.Name & u.me(48207)
                frm.Text = strTitle
                frm.lblAuswahl.Text = strMsg
                frm.btn1.Visible = False
                frm.btn2.Visible = False
                frm.btn3.Text = u.me(11058)
                frm.strTool3 = ""
                frm.btn3.Image = My.Resources.Resources.qy.GetThumbnailImage(iPicSize, iPicSize, abortDelegat, IntPtr.Zero)
                frm.btn3.Tag = u.me(14835)
                frm.lblAuswahl.AutoSize = False
                frm.frmHeight = CInt(frm.Height + 75 * gFntScaleFactor)
                frm.lblAuswahl.Height = CInt(frm.lblAuswahl.Height + 100 * gFntScaleFactor)
                frm.lblAuswahl.Width = frm.Width - 40
                frm.showI = True

                frm.ShowDialog()

                ' Ticking the box suppresses later level-1 hints for this session, since the flag
                ' is a module field and is not saved here.
                If frm.chkHinweisAus.Checked Then
                    gUsrBoolShowAppAge = False
                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
        End Try

    End Sub
    ''' <summary>
    ''' Reads one person row by PersId and, when the column is non-empty, returns that value's
    ''' property named by u.me(49030) through late binding. No row, an empty value or any failure
    ''' gives "".
    ''' </summary>
    Public Function getPersGTag(ByVal _fdb As DatenbankVerbindung, ByVal PersId As Integer) As String

        Dim sRet As String = ""
        Dim dbPers As New DBDaten(_fdb)

        Try
            dbPers.HoleDaten(u.me(48213) & PersId, True, False)

            If dbPers.Tabelle.Rows.Count > 0 AndAlso dbPers.Tabelle.Rows(0)(u.me(14492)).ToString.Length <> 0 Then
                sRet = CStr(CallByName(dbPers.Tabelle.Rows(0)(u.me(14492)), u.me(49030), CallType.Get))
            End If

        Catch ex As Exception
        End Try

        Return sRet

    End Function
    ''' <summary>
    ''' Switches button images between an active and an inactive variant, using the image Tag to
    ''' tell which resource pair an image belongs to.
    ''' </summary>
    Public Class btnPics
        Public Shared Function getBtnPic(ByVal pic As System.Drawing.Image, ByVal gActiv As Boolean) As System.Drawing.Image

            Dim picR As Drawing.Image

            ' An image without Tag cannot be matched, so the default pair is used at 26 pixels
            ' times My.Settings.gScale, e.g. 39 pixels at scale 1.5.
            Select Case pic Is Nothing OrElse pic.Tag Is Nothing
                ' es kann sein das getBtnPic ohne Bild oder ohne Tag aufgerufen wird
                Case True
                    If gActiv Then
                        picR = (My.Resources.Resources.qz.GetThumbnailImage(CInt(26 * My.Settings.gScale), CInt(26 * My.Settings.gScale), abortDelegat, IntPtr.Zero))
                        picR.Tag = u.me(15592)
                    Else
                        picR = (My.Resources.Resources.qy.GetThumbnailImage(CInt(26 * My.Settings.gScale), CInt(26 * My.Settings.gScale), abortDelegat, IntPtr.Zero))
                        picR.Tag = u.me(15584)

                    End If

                    Return picR

                Case Else

                    ' A Tag ending in u.me(10825) marks the active variant; when the image already
                    ' has the requested state it is returned unchanged, without copying.
                    If Not gActiv = True And Not pic.Tag.ToString.EndsWith(u.me(10825)) Then

                        Return pic

                    ElseIf gActiv = True And pic.Tag.ToString.EndsWith(u.me(10825)) Then
                        Return pic
                    End If

                    ' w takes the height and h the width, and every call passes (h, w), so the new
                    ' thumbnail keeps the old width and height.
                    Dim w As Integer = pic.Height
                    Dim h As Integer = pic.Width

                    Try
                        ' Each Tag in this active block maps to a resource whose Tag the inactive
                        ' block maps back, e.g. u.me(15408) to u.me(15417) here and u.me(15417) to
                        ' u.me(15408) below, so switching twice restores the original Tag.
                        If gActiv Then

                            Select Case pic.Tag.ToString
                                Case u.me(15408)
                                    picR = (My.Resources.Resources.rh.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15417)

                                Case u.me(15712)
                                    picR = (My.Resources.Resources.qn.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15721)

                                Case u.me(15637)
                                    picR = (My.Resources.Resources.ql.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15642)

                                Case u.me(15509)
                                    picR = (My.Resources.Resources.qx.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15514)

                                Case u.me(15531)
                                    picR = (My.Resources.Resources.qt.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15536)
                                Case u.me(15494)
                                    picR = (My.Resources.Resources.qv.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15503)
                                Case u.me(15708)
                                    picR = (My.Resources.Resources.qr.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15525)
                                Case u.me(16296)
                                    picR = (My.Resources.Resources.rt.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(16305)

                                Case u.me(15584)
                                    picR = (My.Resources.Resources.qz.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15592)
                                Case u.me(15622)
                                    picR = (My.Resources.Resources.qj.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15631)
                                Case u.me(15375)
                                    picR = (My.Resources.Resources.rj.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15381)
                                Case u.me(15455)
                                    picR = (My.Resources.Resources.rr.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(16293)
                                Case u.me(15601)
                                    picR = (My.Resources.Resources.rb.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15559)
                                Case u.me(15399)
                                    picR = (My.Resources.Resources.rf.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15405)
                                Case u.me(15562)
                                    picR = (My.Resources.Resources.rd.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15568)
                                Case u.me(15384)
                                    picR = (My.Resources.Resources.rl.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15457)
                                ' An unknown Tag returns the passed image itself with its Tag
                                ' overwritten, so the caller's image is changed.
                                Case Else
                                    picR = pic
                                    picR.Tag = u.me(19934)
                            End Select

                        Else

                            Select Case pic.Tag.ToString
                                Case u.me(15417)
                                    picR = (My.Resources.Resources.rg.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15408)
                                Case u.me(15721)
                                    picR = (My.Resources.Resources.qm.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15712)
                                Case u.me(15642)
                                    picR = (My.Resources.Resources.qk.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15637)
                                Case u.me(15514)
                                    picR = (My.Resources.Resources.qw.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15509)
                                Case u.me(15536)
                                    picR = (My.Resources.Resources.qs.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15531)
                                Case u.me(15503)
                                    picR = (My.Resources.Resources.qu.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15494)
                                Case u.me(15525)
                                    picR = (My.Resources.Resources.qq.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15708)
                                Case u.me(16305)
                                    picR = (My.Resources.Resources.rs.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(16296)
                                Case u.me(15592)
                                    picR = (My.Resources.Resources.qy.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15584)
                                Case u.me(15631)
                                    picR = (My.Resources.Resources.qi.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15622)
                                Case u.me(15381)
                                    picR = (My.Resources.Resources.ri.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15375)
                                Case u.me(16293)
                                    picR = (My.Resources.Resources.rq.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15455)
                                Case u.me(15559)
                                    picR = (My.Resources.Resources.ra.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15601)
                                Case u.me(15405)
                                    picR = (My.Resources.Resources.re.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15399)
                                Case u.me(15568)
                                    picR = (My.Resources.Resources.rc.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15562)
                                Case u.me(15457)
                                    picR = (My.Resources.Resources.rk.GetThumbnailImage(h, w, abortDelegat, IntPtr.Zero))
                                    picR.Tag = u.me(15384)
                                Case Else
                                    picR = pic
                                    picR.Tag = u.me(19934)
                            End Select

                        End If

                    Catch ex As Exception
                        clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))

                    End Try
            End Select

            ' If a resource call throws, the error is reported and picR stays Nothing, which is
            ' then returned.
            Return picR

        End Function
    End Class
    ''' <summary>
    ''' Wraps the kernel32 private-profile functions for reading and writing INI files, plus a
    ''' lookup for an INI file in the folder above the application path.
    ''' </summary>
    Public Class clsIni


        ''' <summary>
        ''' Liefert einen Wert aus der angegebenen Ini-Datei
        ''' </summary>
        ''' <param name="Sektion">Name der Sektion (ohne eckige Klammern)</param>
        ''' <param name="Schluessel">Name des Schlüssel</param>
        ''' <param name="iniFullName">Dateiname der IniDatei z.B. "c:\windows\wm.ini"</param>
        ''' <returns>Stringwert des Schlüssels oder leerer String</returns>
        ''' <remarks></remarks>
        Public Shared Function getIniVal(ByVal Sektion As String, ByVal Schluessel As String,
                                         ByVal iniFullName As String) As String

            Dim ret As String = ""
            Try

                ' A missing file gives "" without calling the API.
                If File.Exists(iniFullName) = True Then

                    ' Values longer than the buffer are cut to fit, and a missing section or key
                    ' returns the empty default, so an empty value and a missing key look the
                    ' same.
                    Dim buffer As New Text.StringBuilder(500)

                    GetPrivateProfileString(Sektion, Schluessel,
                               "", buffer, buffer.Capacity, iniFullName)

                    ret = buffer.ToString
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
            End Try

            Return ret

        End Function
        ''' <summary>
        ''' Holt den Kompletten Appl. Pfad vom Aktuellen ini-Eintrag programmStarter
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getBraveRioIniPath() As String
            Dim fEx As String = ""

            Dim iniPfad As String = ""
            iniPfad = Application.StartupPath
            Dim il As Integer = 0
            Try

                ' Keeps StartupPath up to and including its last u.me(16085); with no occurrence
                ' il is 0 and the path becomes "". That prefix is returned when the file named by
                ' u.me(4644) exists under it, otherwise "".
                il = iniPfad.LastIndexOf(u.me(16085)) + 1
                iniPfad = iniPfad.Substring(0, il)

                If System.IO.File.Exists(Trim(iniPfad & u.me(4644))) Then

                    fEx = iniPfad

                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
            End Try

            Return fEx

        End Function
        ''' <summary>
        ''' Schreibt einen Wert in die angegebene Ini-Datei
        ''' </summary>
        ''' <param name="lpAppName">Name der Sektion (ohne eckige Klammern)</param>
        ''' <param name="lpKeyName">Schlüssel, wird er nicht angegeben, 
        ''' so wird die ganze Sektion gelöscht. Wird stattdessen Nothin angegeben,
        ''' wird die Ini-Datei gelöscht.</param>
        ''' <param name="lpString">Wert, wird Nothing angegeben, wird der Schlüssel gelöscht</param>
        ''' <param name="lpFileName">Dateiname der Inidatei</param>
        ''' <returns>True, wenn erfolgreich, False im Fehlerfall (z.B. wenn die Datei nicht existiert oder
        ''' nicht geschrieben werden kann)</returns>
        ''' <remarks></remarks>
        <DllImport("kernel32", EntryPoint:="WritePrivateProfileString", SetLastError:=True)>
        Public Shared Function WritePrivateProfileString(ByVal lpAppName As String,
            ByVal lpKeyName As String,
            ByVal lpString As String,
            ByVal lpFileName As String) As Boolean
        End Function

        ' Deklariert den Aufruf GetPrivateProfileString der Win32 Api
        ''' <summary>
        ''' Liest einen Stringwert aus der angegebenen Ini-Datei
        ''' </summary>
        ''' <param name="lpAppName">Name der Sektion (ohne eckige Klammern)</param>
        ''' <param name="lpKeyName">Name des Schlüssels</param>
        ''' <param name="lpDefault">Defaultwert, wird nichts angegeben,
        ''' so kann man über die Existenz des Schlüssels nichts aussagen, 
        ''' da aus diesem Grund also die Ini-Datei dauernd mit Defaultwerten gefüllt werden muss,
        ''' sollte man nur angeben, was nachweislich nicht auftreten kann, 
        ''' so kann man aus dem Rückgabewert Rückschlüsse ziehen, ob der Schlüssel existiert oder nicht</param>
        ''' <param name="lpReturnedString">Pufferbereich, nach Aufruf enthaltene Wert</param>
        ''' <param name="nSize">Kapazität des Puffers</param>
        ''' <param name="lpFileName">Dateiname der Inidatei</param>
        ''' <returns>Der Rückgabewert ist die Anzahl der geladenen Zeichen</returns>
        ''' <remarks></remarks>
        <DllImport("kernel32", EntryPoint:="GetPrivateProfileString", SetLastError:=True)>
        Public Shared Function GetPrivateProfileString(ByVal lpAppName As String,
            ByVal lpKeyName As String,
            ByVal lpDefault As String,
            ByVal lpReturnedString As Text.StringBuilder,
            ByVal nSize As Integer,
            ByVal lpFileName As String) As Integer
        End Function

    End Class
    ''' <summary>
    ''' Reads hardware identifiers through WMI with System.Management; each method takes its values
    ''' from the first suitable instance of a management class.
    ''' </summary>
    Public Class clsIds


        ''' <summary>
        '''  Collecting Network Ids
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getMacAddress() As String
            Dim macAddress As System.String = String.Empty
            ' No handler here, so WMI errors reach the caller.
            Dim mgntCls As New ManagementClass(u.me(49044))
            Dim objMOC As ManagementObjectCollection = mgntCls.GetInstances
            For Each objMO As ManagementObject In objMOC
                ' Only instances whose boolean property u.me(49138) is True qualify, and the first
                ' of them fixes the result; a property value of Nothing at that point throws to
                ' the caller.
                If (macAddress = String.Empty And CBool(objMO.Properties(u.me(49138)).Value) = True) Then
                    macAddress = objMO.Properties(u.me(49144)).Value.ToString()
                End If
            Next
            getMacAddress = macAddress

        End Function

        ''' <summary>
        ''' Get_ CPU Id -
        ''' Using System.Management
        ''' </summary>
        ''' <returns>a string of dashed separated short numbers</returns>
        ''' <remarks></remarks>
        Public Shared Function getCPU_ID() As String
            Dim sRet As String
            Try
                Dim cpuId As System.String = String.Empty
                Dim mgntCls As New ManagementClass(u.me(49103))
                Dim objMOC As ManagementObjectCollection = mgntCls.GetInstances
                ' No instances give u.me(14835); with several, the first fixes the result. After
                ' an error the function returns Nothing.
                If objMOC.Count > 0 Then
                    For Each objMO As ManagementObject In objMOC
                        If cpuId = String.Empty Then
                            cpuId = objMO.Properties(u.me(49119)).Value.ToString()

                        End If
                    Next
                Else
                    cpuId = u.me(14835)

                End If

                sRet = cpuId
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, u.me(14835))
            End Try
            Return sRet
        End Function
        ''' <summary>
        ''' Get_ Motherboard Serial number by System.Management
        ''' </summary>
        ''' <returns>serial a = ?</returns>
        ''' <remarks></remarks>
        Public Shared Function getFrom_BaseBoard() As String
            Dim BoardSerial As String = String.Empty
            Dim mgntCls As New ManagementClass(u.me(48931))
            Dim objMOC As ManagementObjectCollection = mgntCls.GetInstances
            For Each objMO As ManagementObject In objMOC
                ' The result is two properties of the first instance joined with u.me(1051);
                ' errors reach the caller.
                If (BoardSerial = String.Empty) Then
                    BoardSerial = objMO.Properties(u.me(48947)).Value.ToString()
                    BoardSerial += u.me(1051) & objMO.Properties(u.me(48955)).Value.ToString()
                End If
            Next

            Return BoardSerial

        End Function
        ''' <summary>
        ''' Get_ Motherboard Hardware by System.Management
        ''' </summary>
        ''' <returns>hardware device ?</returns>
        ''' <remarks></remarks>
        Public Shared Function getFrom_MotherboardDevice() As String
            Dim Manufacturer_ProductSize As String = String.Empty

            Dim mgntCls As New ManagementClass(u.me(48908))
            Dim objMOC As ManagementObjectCollection = mgntCls.GetInstances
            For Each objMO As ManagementObject In objMOC
                ' The loop writes only while the string is empty, so later instances are read only
                ' when the first gave an empty value; errors reach the caller.
                If (Manufacturer_ProductSize = String.Empty) Then
                    Manufacturer_ProductSize = objMO.Properties(u.me(48996)).Value.ToString()
                    Manufacturer_ProductSize = objMO.Properties(u.me(49004)).Value.ToString()
                    Manufacturer_ProductSize = objMO.Properties(u.me(49008)).Value.ToString()
                    Manufacturer_ProductSize = objMO.Properties(u.me(49017)).Value.ToString()
                End If
            Next

            Return Manufacturer_ProductSize

        End Function

    End Class
End Module
