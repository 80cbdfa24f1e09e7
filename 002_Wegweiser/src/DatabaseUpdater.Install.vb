' Prepares the application at startup and works out where the program and its data live.
' InitializeApplication fixes the application folder, folder-name table, data, report, backup and
' template paths in a set order. The install path comes from an INI file or the registry depending
' on AlreadyResolved, and is checked by counting files in a subfolder. ApplyUiScale derives icon
' and offset sizes from a display value and passes them to shared globals. The other routines keep
' user settings and registry values in step: a one-time settings upgrade, the tracking consent
' prompt, the registry start check and a test-database warning.
Imports System.IO
Imports lorreVel
Imports lorreVel.modShared

Partial Module DatabaseUpdater
#Region "Deklarationen"
    ''' <summary>
    ''' Set only by SetDebugBypass when a debugger is attached; when True, CheckRegistryKey skips
    ''' its registry lookup and InitTracking skips the consent prompt.
    ''' </summary>
    Public SkipRegistryCheck As Boolean
    Public BaseIconSize As Integer
    Public BaseOffsetY As Integer
    Public BaseOffsetX As Integer
    ''' <summary>
    ''' Never below 1 after ApplyUiScale, which also copies it to the shared scale globals.
    ''' </summary>
    Public UiScale As Single
    ''' <summary>
    ''' Base offsets multiplied by UiScale and rounded up by ApplyUiScale.
    ''' </summary>
    Public ScaledOffsetX As Short
    Public ScaledOffsetY As Short
    ''' <summary>
    ''' InitResourcePaths writes indexes 0 to 6, so the array must hold at least seven elements
    ''' first; ShowErrorLog reads index 6.
    ''' </summary>
    Public DataFolderNames() As String
    Public ConfigFileName, TestDbName As String
    ''' <summary>
    ''' Registry subkey path built from the program's major version; CheckRegistryKey,
    ''' EnsureRegistryValue and SaveRegistryValue all open or write this key.
    ''' </summary>
    Public ExecutablePath As String
    Public InstallPath As String
    Public TemplatesPath As String
    Public DataFolderPath As String
    Public ReportFolderPath As String
    Public BackupFolderPath As String
    Public UserReportName As String
    Public FolderWriteAllowed As Boolean
#End Region

    Private Sub ResolveInstallPath()
        Try
            ' When AlreadyResolved, the path comes from the INI file and is checked with
            ' IsInstallPathValid. Otherwise it comes from a LocalMachine registry value and only
            ' has to exist. Any failure leaves InstallPath empty.
            Select Case AlreadyResolved
                Case True
                    Dim s As String = clsIni.getIniVal(LookupString(22150), LookupString(424587), clsIni.getBraveRioIniPath() & LookupString(22152))
                    InstallPath = s
                    If Not Directory.Exists(InstallPath) Then
                        InstallPath = ""
                    End If
                    If InstallPath <> "" Then
                        If Not IsInstallPathValid() Then
                            InstallPath = ""
                            MsgBox(LookupString(660199))
                        End If
                    End If
                Case Else
                    Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(LookupString(660170), False)
                    If Not key Is Nothing Then
                        Dim o As Object = key.GetValue(LookupString(424587))
                        InstallPath = If(o Is Nothing, "", o.ToString)
                        If InstallPath <> "" Then
                            If Directory.Exists(InstallPath) Then
                                ' The suffix is appended only after the existence check, so the
                                ' check runs against the bare registry path.
                                InstallPath &= LookupString(660079)
                            Else
                                InstallPath = ""
                            End If
                        End If
                    Else
                        ' SKey kann auftreten, wenn noch nie gelaufen worden ist.
                        InstallPath = ""
                    End If
                    End Using
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    Function IsInstallPathValid() As Boolean
        Try
            ' Validity rests on the number of files in this subfolder, not on their byte size.
            Dim folder As New DirectoryInfo(InstallPath & LookupString(660049))
            Dim size As Long = GetFolderSize(folder)
            Dim b As Boolean = True
            ' Only a count of exactly 71 or 72 passes; for example 70 files shows the message and
            ' returns False.
            If size < 71 Or size > 72 Then
                'größe < 71 Package ist sehr wahrscheinlich nicht vollständig, größe > 72 Das Paket ist sehr wahrscheinlich falsch
                MsgBox(LookupString(660038) & InstallPath & LookupString(660369), MsgBoxStyle.Information, LookupString(29299))
                b = False
            End If
            IsInstallPathValid = b
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            IsInstallPathValid = False
        End Try

    End Function

    ''' <summary>
    ''' Returns a file count: one for each file directly in d plus the files directly inside each
    ''' immediate subfolder, so deeper levels are not counted. If an exception is reported, the
    ''' function returns 0.
    ''' </summary>
    Function GetFolderSize(d As DirectoryInfo) As Long
        Try
            Dim size As Long = 0
            Dim files() As FileInfo = d.GetFiles()
            For Each f As FileInfo In files
                size += 1
            Next
            Dim dirs() As DirectoryInfo = d.GetDirectories()
            For Each dir As DirectoryInfo In dirs
                size += GetLocalFilesSize(dir)
            Next
            Return size
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Counts only the files directly in d, without recursion; returns 0 after a reported
    ''' exception.
    ''' </summary>
    Function GetLocalFilesSize(d As DirectoryInfo) As Long
        Try
            Dim size As Long = 0
            Dim files() As FileInfo = d.GetFiles()
            For Each f As FileInfo In files
                size += 1
            Next

            Return size
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Function

    Sub ApplyUiScale(scaleValue As Integer)
        Try
            Dim scaleNeed As Single = 1
            ' Example: scaleValue 480 gives UiScale 1.2. sFit is True, so scaleNeed is 1.284, and
            ' a BaseIconSize of 32 gives ThumbnailSize Ceiling(41.088) = 42.
            UiScale = Math.Round(scaleValue / 400, 3)
            ' sFit is evaluated before the clamp below. A value such as 300 gives 0.75, which is
            ' raised to 1 while scaleNeed stays 1, so icons keep their base size.
            Dim sFit As Boolean = UiScale > 1
            If sFit Then
                scaleNeed = UiScale * 1.07
            End If
            If UiScale < 1 Then UiScale = 1
            ThumbnailSize = Math.Ceiling(BaseIconSize * scaleNeed)
            ' With UiScale 1.2 and BaseOffsetX 10, ScaledOffsetX becomes 12; the result must fit
            ' in a Short.
            ScaledOffsetX = Math.Ceiling(BaseOffsetX * UiScale)    '   Skalierung UserControl
            ScaledOffsetY = Math.Ceiling(BaseOffsetY * UiScale)    '   Skalierung Einzelobjekte - Glob
            Gefährdungsbeurteilungen.GefGlobales.gScale = UiScale
            Gefährdungsbeurteilungen.GefGlobales.gBtnSz = ThumbnailSize
            clsWwGlobeGlobales.jvGScale(UiScale)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    Private Sub InitRegistryConstants()
        Dim isBeta As Boolean = False
        clsWwGlobeGlobales.jvGCnstBeta(isBeta) ' JV Constant muss gesetzt werden
        clsWwGlobeGlobales.jvGCnstRegKey(ExecutablePath)
    End Sub

    ''' <summary>
    ''' Loads rows with one query, marks every row whose date column is today or earlier with status
    ''' 3, then writes all changes back in a single save.
    ''' </summary>
    Sub UpdateDateStatuses()
        Try
            Dim data As New DBDaten(AppGlobals.FDB)
            Dim sql As String = LookupString(660472)
            Call data.HoleDaten(sql, True, False)

            If data.Tabelle.Rows.Count > 0 Then
                For Each row As DataRow In data.Tabelle.Rows
                    ' CDate throws on a null or non-date value, and the catch then abandons the
                    ' remaining rows without saving.
                    Dim termin As Date = CDate(row(LookupString(49623)))
                    If termin <= Now.Date Then
                        row(LookupString(49628)) = 3
                    End If
                Next
                data.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The upgradeUserConfig flag is cleared and saved right after Upgrade, so carrying settings
    ''' over from the previous version happens only once per new version.
    ''' </summary>
    Private Sub UpgradeSettings()
        ' Wenn die Einstellungen aktualisiert werden müssen, dann 1 mal durchführen. 
        Try
            'Beim ersten Start/Update des Programmes
            If My.Settings.upgradeUserConfig Then
                If Debugger.IsAttached Then
                    MsgBox(LookupString(660231), MsgBoxStyle.Information, LookupString(660306))
                End If
                ' Must run before Upgrade, because Upgrade replaces current settings, including
                ' usrLstPrgVersion, with the previous version's values.
                If IsVersionOlder() Then
                    My.Settings.showNews = ""
                End If
                'beim Upgrade/Update der Seldario-Wegweiser-Software wird die vorherige Version abgerufen und intern upgedatet.
                Dim previousValue As Object = My.Settings.GetPreviousVersion(LookupString(26275))
                My.Settings.Upgrade()
                My.Settings.upgradeUserConfig = False
                Dim currentValue As Object = My.Settings(LookupString(26275))
                My.Settings.Save()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Compares the first two characters of the stored version with the running major version. For
    ''' example "12.4" against major 13 returns True. A string shorter than two characters throws,
    ''' and the catch leaves False.
    ''' </summary>
    Private Function IsVersionOlder() As Boolean
        ' wir kontrollieren , ob es sich um ein Update handelt. 
        Try
            IsVersionOlder = False
            If My.Settings.usrLstPrgVersion <> "" Then
                If CInt(My.Settings.usrLstPrgVersion.Substring(0, 2)) < My.Application.Info.Version.Major Then
                    IsVersionOlder = True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Function

    Sub ShowErrorLog()
        Try
            ' Needs InitAppFolder and InitResourcePaths to have run so that AppDirectory and
            ' DataFolderNames(6) are filled.
            clsJvErr.jvErrPth(AppDirectory & DataFolderNames(6))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    Sub CheckNewVersion()
        Try
            clsIpv.jvToGoVers(False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    Sub ApplyCenterParent()
        Try
            setGlobCenterParent(My.Settings.globCenterParent)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: AppDirectory is set first because LoadTemplatesPath builds on it. Settings
    ''' are reloaded before any step reads them, and the folder paths are set before data files are
    ''' installed.
    ''' </summary>
    Sub InitializeApplication()
        InitAppFolder()
        My.Settings.Reload()
        InitResourcePaths()
        EnsureDataFolder()
        EnsureReportFolder()
        InitBackupFolder()
        InstallDataFiles()

        LoadTemplatesPath()
    End Sub

    ''' <summary>
    ''' A user template folder is used only if it is set and still exists; otherwise the default
    ''' under AppDirectory is used.
    ''' </summary>
    Private Sub LoadTemplatesPath()
        Dim defaultPath As String = AppDirectory & LookupString(68193) ' definieren Default Vorlagendiretory im P-Pfad

        If My.Settings.usrAmsVorlagen <> "" Then
            If Directory.Exists(My.Settings.usrAmsVorlagen) Then
                TemplatesPath = My.Settings.usrAmsVorlagen
            Else
                ' Template Verzeichnis wurde gelöscht oder verschoben
                GoTo LblUseDefault
            End If
        Else
            GoTo LblUseDefault
        End If

        Exit Sub        ' Template Dir ist bereit gestetzt, weiter

LblUseDefault:          ' Or Use... Defauld Startup-Path AMS-Vorlagen Default

        TemplatesPath = defaultPath

    End Sub

    Private Sub LoadUserReportName()
        If My.Settings.globUserRepDef = "" Then
            UserReportName = LookupString(33141)
        Else
            UserReportName = My.Settings.globUserRepDef
        End If
    End Sub
    Private Sub UpdateDailyButton()
        If My.Settings.Tagesanzeige Then
            My.Forms.frmMain.btnTagesanzeige.Visible = True
        Else
            My.Forms.frmMain.btnTagesanzeige.Visible = False
        End If
    End Sub

    Private Sub LoadFolderWriteFlag() ' Fehlerbehoben 13.05.2021
        FolderWriteAllowed = My.Settings.globFldWrt ' Ordner werden bei Neuaufruf des Programms angelegt.
    End Sub

    ''' <summary>
    ''' Picks one of two key suffixes depending on whether the version setting contains the marker
    ''' string, with the major version between prefix and suffix.
    ''' </summary>
    Private Sub SetRegistryVersionKey()
        If My.Settings.appProgramVersion.Contains(LookupString(869)) Then
            ExecutablePath = LookupString(660293) & My.Application.Info.Version.Major & LookupString(659626)
        Else
            ExecutablePath = LookupString(660293) & My.Application.Info.Version.Major & LookupString(670018)
        End If
    End Sub

    Private Sub InitAppFolder()
        Try
            AppDirectory = System.Windows.Forms.Application.StartupPath & LookupString(659605)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    Private Sub InitResourcePaths()
        DataFolderNames(0) = LookupString(659605)
        DataFolderNames(1) = LookupString(659589)
        DataFolderNames(2) = LookupString(659594)
        DataFolderNames(3) = LookupString(659699)
        DataFolderNames(4) = LookupString(659708)
        DataFolderNames(5) = LookupString(659692)
        DataFolderNames(6) = LookupString(659667)
        ' Copies the settings value into the shared flag, so it reflects the settings after the
        ' reload in InitializeApplication.
        gUsrBoolShowAppAge = My.Settings.gUsrBoolShowAppAge
    End Sub

    Private Sub EnsureDataFolder()
        Try
            ' The folder is created only if missing; the path is stored even when creation fails.
            Dim folderPath As String = System.Windows.Forms.Application.StartupPath & LookupString(490331)
            DataFolderPath = folderPath
            Dim folder As New DirectoryInfo(DataFolderPath)
            If Not folder.Exists Then
                folder.Create()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, LookupString(659677), "", False, LookupString(29313))
        End Try
    End Sub


    Private Sub EnsureReportFolder()
        Try
            Dim folderPath As String = System.Windows.Forms.Application.StartupPath & LookupString(489616)
            ReportFolderPath = folderPath
            Dim folder As New DirectoryInfo(ReportFolderPath)
            If Not folder.Exists Then
                folder.Create()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, LookupString(659462), "", False, LookupString(29313))
        End Try
    End Sub

    Private Sub InitBackupFolder()
        Try
            ' Only the path is stored here; unlike the data and report folders, this folder is not
            ' created.
            BackupFolderPath = System.Windows.Forms.Application.StartupPath & LookupString(489693)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, LookupString(659527), "", False, LookupString(29313))
        End Try
    End Sub
    Sub SetDebugBypass()
        If Debugger.IsAttached Then
            SkipRegistryCheck = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True unless the LocalMachine key at ExecutablePath cannot be opened. That lookup
    ''' runs only when Test, SkipRegistryCheck and Beta are all False and the version setting lacks
    ''' the marker string.
    ''' </summary>
    Function CheckRegistryKey() As Boolean

        Dim Test As Boolean = True

        Dim Beta As Boolean = False


        CheckRegistryKey = True                                  ' Seldario-Wegweiser wird normal gestartet

        Try
            If Test Or SkipRegistryCheck Or Beta Then
            Else
                If Not My.Settings.appProgramVersion.Contains(LookupString(869)) Then
                    ' beta -programm wird nicht über die Registry geschalten.
                    Dim key As Microsoft.Win32.RegistryKey
                    key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(ExecutablePath, False)
                    If key Is Nothing Then
                        MsgBox(LookupString(659840), MsgBoxStyle.Critical, LookupString(659715))
                        CheckRegistryKey = False
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Function

    Sub InitTracking()
        Dim trackingOff As Boolean = True
        ' When skipping, tracking is forced off and saved, and DebugMode mirrors the saved value.
        Dim skipPrompt As Boolean = trackingOff Or SkipRegistryCheck
        If skipPrompt Then
            '  Standartmässig auf nicht Senden schalten
            Dim settings As My.MySettings = My.Settings
            settings.gTrack = False
            DebugMode = My.Settings.gTrack
            My.Settings.Save()
            Exit Sub
        End If
        '********************
        Dim askUser As Boolean = False
        Dim allowTracking As Boolean = False
        If AlreadyResolved Then
            ' For a resolved setup, only a server admin without a debugger attached can be asked;
            ' everyone else just takes the app-level tracking setting.
            If JVDB.gAktUserIsSrvAdm = False Or Debugger.IsAttached Then
                DebugMode = My.Settings.appGTrack
                Exit Sub
            Else
                askUser = Not My.Settings.appGTrackInit
            End If
        Else
            askUser = Not My.Settings.gTrackInit
        End If

        If askUser Then    ' gTrack wurde noch nie bearbeitet 
            Dim sAbfrage As String = LookupString(659810)
            If MsgBox(sAbfrage, MsgBoxStyle.YesNo, LookupString(492872)) = vbYes Then
                allowTracking = True
            End If
            If AlreadyResolved Then
                ' The resolved setup stores the answer through SetXmlSetting, while the other
                ' setup uses user settings; each marks its init flag so the question is asked only
                ' once.
                SetXmlSetting(LookupString(25974), allowTracking, False)
                SetXmlSetting(LookupString(25980), True, True)

            Else
                My.Settings.gTrack = allowTracking
                My.Settings.gTrackInit = True
            End If

            ' Save and Reload come before DebugMode is read below, so it reflects the value just
            ' persisted.
            My.Settings.Save()
            My.Settings.Reload()

            SaveRegistryValue(False)
        End If

        If AlreadyResolved Then
            DebugMode = My.Settings.appGTrack
        Else
            DebugMode = My.Settings.gTrack
        End If

    End Sub

    ''' <summary>
    ''' Sets ExecutablePath exactly as SetRegistryVersionKey does; the string it returns is left
    ''' empty.
    ''' </summary>
    Private Function BuildRegistryVersionKey() As String
        Dim result As String = ""

        Dim major As Integer = My.Application.Info.Version.Major
        If My.Settings.appProgramVersion.Contains(LookupString(869)) Then
            ExecutablePath = LookupString(660293) & major & LookupString(659626)
        Else
            ExecutablePath = LookupString(660293) & major & LookupString(670018)
        End If
        BuildRegistryVersionKey = result
    End Function

    Sub CheckTestDatabase(sDB As String)
        Dim warnEnabled As Boolean = False
        Dim isTestDb As Boolean = False
        Dim uCopy As String = ConfigFileName
        ' With AlreadyResolved, only an exact match with TestDbName counts, and the message then
        ' names that database; otherwise any name containing ConfigFileName counts.
        If AlreadyResolved Then
            If sDB = TestDbName Then isTestDb = True : uCopy = sDB
        Else
            isTestDb = sDB.Contains(ConfigFileName)
        End If
        If Not isTestDb Then Exit Sub
        Dim sMsg As String
        ' The dialog appears only when both the user setting and warnEnabled are True.
        Dim showWarning As Boolean = My.Settings.showTestDBWarning And warnEnabled

        If showWarning Then
            Dim aFrm As New frmAuswahl
            sMsg = LookupString(661291) & uCopy & LookupString(661253)
            aFrm.strHelp = LookupString(660761)
            aFrm.Text = LookupString(660751)
            aFrm.lblAuswahl.Text = sMsg
            aFrm.btn1.Visible = False
            aFrm.btn2.Visible = False
            aFrm.btn2.Text = LookupString(660861)
            aFrm.btn3.Text = LookupString(603)
            aFrm.strTool2 = LookupString(660841)
            aFrm.strTool3 = LookupString(662187)
            aFrm.btn3.Image = My.Resources.Close.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            aFrm.btn3.Image.Tag = LookupString(29917)
            aFrm.btn3.Tag = LookupString(29313)
            aFrm.showI = True
            aFrm.showChk = True
            ' Dialog height and extra width grow with UiScale, so a scale of 1.2 gives height 336
            ' and 120 extra pixels.
            aFrm.frmHeight = 280 * UiScale
            aFrm.Width += CInt(100 * UiScale)
            aFrm.bStart = True
            aFrm.ShowDialog()
            ' A choice of 1 turns the warning off for later starts.
            If aFrm.iAuswahl = 1 Then
                My.Settings.showTestDBWarning = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on the CurrentUser hive. If the key or value is missing, it is written and True is
    ''' returned. An existing value returns True only if it matches the expected string; otherwise
    ''' the function falls through to False.
    ''' </summary>
    Function EnsureRegistryValue() As Boolean
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        Try
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ExecutablePath, False)
            If key Is Nothing Then
                clsRegistry.setKeyAndVal(ExecutablePath, LookupString(662149), LookupString(23764), LookupString(19991))
                key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ExecutablePath, False)
            End If
            ' If the key still cannot be opened, this line throws and the catch leads to a False
            ' result.
            If key.GetValue(LookupString(662149)) Is Nothing Then
                clsRegistry.setKeyAndVal(ExecutablePath, LookupString(662149), LookupString(23764), LookupString(19991))
                Return True
            End If
            If key.GetValue(LookupString(662149)).ToString = LookupString(23764) Then ' Nochmal den Wert abfragen, falls der Registry-Wert anderweitig manipuliert wurde.
                Return True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))

        Finally
            ' Runs on every path, including the early returns, so the opened key is always
            ' released.
            If key IsNot Nothing Then key.Close()
        End Try
    End Function

    ''' <summary>
    ''' With the default False it writes a different value, the one InitTracking uses; only True
    ''' writes the value that EnsureRegistryValue accepts.
    ''' </summary>
    Function SaveRegistryValue(Optional newKeyValBool As Boolean = False) As Boolean
        Dim value As String = LookupString(29313)
        If newKeyValBool Then value = LookupString(23764)
        Try
            clsRegistry.setKeyAndVal(ExecutablePath, LookupString(662149), value, LookupString(19991))
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Return False
        End Try
    End Function


End Module
