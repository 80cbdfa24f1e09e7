' Upgrades an older database file, one version at a time, to the current format, and checks
' whether a file's stored version matches the running program. UpgradeDatabase chooses a target
' path, either generated or picked in a save dialog. It connects the shared AppGlobals.FDB
' connection to the source, reads the stored version and then runs a chain of version blocks. Each
' block hands its output path and the next version number to the block after it. Between steps,
' the helpers open and close the shared AppGlobals.FDB and Globales.Datenbank connections and
' raise the module-level DatabaseChanged flag. ReadVersionInfo parses the version row that
' CheckVersionCompatibility compares against the program version, and the remaining subs run SQL
' scripts and correct row levels.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports Basisklassen
Imports lorreVel
Imports lorreVel.clsJvErr

Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Nineteen public integer lists, each created empty when the module is first accessed.
    ''' </summary>
    Public PendingStepIds1 As New List(Of Integer)
    Public PendingStepIds2 As New List(Of Integer)
    Public PendingStepIds3 As New List(Of Integer)
    Public PendingStepIds4 As New List(Of Integer)
    Public PendingStepIds5 As New List(Of Integer)
    Public PendingStepIds6 As New List(Of Integer)
    Public PendingStepIds7 As New List(Of Integer)
    Public PendingStepIds8 As New List(Of Integer)
    Public PendingStepIds9 As New List(Of Integer)
    Public PendingStepIds10 As New List(Of Integer)
    Public PendingStepIds11 As New List(Of Integer)
    Public PendingStepIds12 As New List(Of Integer)
    Public PendingStepIds13 As New List(Of Integer)
    Public PendingStepIds14 As New List(Of Integer)
    Public PendingStepIds15 As New List(Of Integer)
    Public PendingStepIds16 As New List(Of Integer)
    Public PendingStepIds17 As New List(Of Integer)
    Public PendingStepIds18 As New List(Of Integer)
    Public PendingStepIds19 As New List(Of Integer)


    ''' <summary>
    ''' UpgradeDatabase resets this flag to False at its start. SwapDatabaseFile,
    ''' SwapDatabaseFileAlt and a fully successful UpgradeDatabase set it to True.
    ''' </summary>
    Public DatabaseChanged As Boolean
    Private WithEvents LegacyData As Altdaten
    Private _isUpdating As Boolean
    ''' <summary>
    ''' Evaluated once, when the module initialises, and not refreshed later.
    ''' </summary>
    Private HostName As String = Dns.GetHostName
    Private CurrentDataset As DatenbankDaten = Nothing
    Public ProgressForm As frmProgBar

    ''' <summary>
    ''' Reads the first row of the version table from the file at databasePath. It splits the
    ''' version text on a looked-up separator into up to three integers: the first goes to Id, the
    ''' second to Width and the third to Height. Caption comes from a second column. For example,
    ''' parts "5", "1" and "7" give Id 5, Width 1 and Height 7.
    ''' </summary>
    Public Function ReadVersionInfo(ByVal databasePath As String) As DocumentTools.PageRecord
        ReadVersionInfo = New DocumentTools.PageRecord
        Try
            Dim versionText As String
            Dim versionParts() As String
            Dim versionTable As New DataTable
            versionTable = DatabaseGateway.RohZugriffmitDBName(databasePath, ResourceStrings.LookupString(218251), True)
            versionText = versionTable.Rows(0).Item(ResourceStrings.LookupString(21859)).ToString
            ReadVersionInfo.Caption = versionTable.Rows(0).Item(ResourceStrings.LookupString(496959)).ToString
            ' The fields are zeroed before parsing, so parts missing from a short version text
            ' stay 0. A part that is present but not numeric also ends up 0, because
            ' Integer.TryParse writes 0 on failure.
            ReadVersionInfo.Id = 0
            ReadVersionInfo.Width = 0
            ReadVersionInfo.Height = 0
            versionParts = Split(versionText, ResourceStrings.LookupString(22237))
            ' The length checks guard the later indexes: Split returns at least one element, but
            ' not always three.
            If versionParts.Length > 0 Then
                Integer.TryParse(versionParts(0), ReadVersionInfo.Id)
            End If
            If versionParts.Length > 1 Then
                Integer.TryParse(versionParts(1), ReadVersionInfo.Width)
            End If
            If versionParts.Length > 2 Then
                Integer.TryParse(versionParts(2), ReadVersionInfo.Height)
            End If
        Catch ex As Exception
            ' Any failure resets the record to zeros and an empty caption, for example a missing
            ' file or an empty table that makes Rows(0) throw. CheckVersionCompatibility treats an
            ' Id of 0 as "no version".
            ReadVersionInfo.Id = 0
            ReadVersionInfo.Caption = ""
            ReadVersionInfo.Width = 0
            ReadVersionInfo.Height = 0
        End Try
    End Function


    ''' <summary>
    ''' Returns 0 on success, 1 on failure and 2 when the user cancels. databasePath is ByRef and is
    ''' reassigned after each step to the file that step produced. The incoming version is kept only
    ''' as startVersion: the value that drives the steps is read from the file itself.
    ''' </summary>
    Public Function UpgradeDatabase(ByRef databasePath As String, ByVal version As Integer, ByVal createNew As Boolean) As Integer
        Dim showDebugMessage As Boolean = False
        Dim folderPath As String = AppGlobals.DropLastSegment(databasePath)
        ' targetFileName is built from the source path and a looked-up extension string. The
        ' Replace calls further down insert a looked-up marker plus the program's major version
        ' just before that extension.
        Dim targetFileName As String = AppGlobals.DropLastSubSegment(databasePath) + ResourceStrings.LookupString(270590)
        Dim deletePath As String
        Dim password As String = ""
        Dim startVersion As String = version.ToString
        Dim versionFileName As String
        Dim targetPath As String = Nothing
        Dim success As Boolean = False
        Try

            Dim sourceInfo As New System.IO.FileInfo(databasePath)
            Dim baseName As String = sourceInfo.Name
            Dim newPath As String
            Dim saveResult As Integer = version
            versionFileName = Replace(targetFileName, ResourceStrings.LookupString(270590), ResourceStrings.LookupString(34798) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(270590))
            versionFileName = versionFileName.Replace(ResourceStrings.LookupString(579770), "")
            DatabaseChanged = False
            ' With createNew, no dialog is shown. The target sits in the source's folder with the
            ' major version inserted, the password stays empty, and success is True so the steps
            ' can run.
            If createNew Then
                targetFileName = folderPath + ResourceStrings.LookupString(22235) + targetFileName
                targetPath = Replace(targetFileName, ResourceStrings.LookupString(270590), ResourceStrings.LookupString(34798) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(270590))
                success = True
            Else
                ' Removing targetFileName from the full path leaves the folder, which becomes the
                ' dialog's start directory. ShowSaveDialog replaces it with the chosen file path
                ' when the user confirms.
                targetPath = Replace(databasePath, targetFileName, "")
                saveResult = ShowSaveDialog(targetFileName, targetPath)
                If saveResult = 2 Then
                    UpgradeDatabase = saveResult
                    Exit Function
                ElseIf saveResult = 0 Then
                    success = AppGlobals.ShowPasswordDialog(targetPath, password, My.Forms.frmMain)
                    If success = False Then
                        UpgradeDatabase = 2
                        Exit Function
                    End If
                End If
            End If
            ' The shared connection is pointed at the source file so that ReadStoredVersion reads
            ' the source's version. An existing connection is dropped first, with a message only
            ' when a debugger is attached.
            If AppGlobals.FDB.IstVerbunden = False Then
                AppGlobals.FDB.Verbinden(databasePath, "", False, True, False)
            Else
                If Debugger.IsAttached = True Or showDebugMessage = True Then
                    MsgBox(ResourceStrings.LookupString(579768))
                End If
                AppGlobals.FDB.Trennen()
                AppGlobals.FDB.Verbinden(databasePath, "", False, True, False)
            End If
            ' The stored version decides where the chain starts. Each block runs only when success
            ' holds and its version number matches, and then sets version to the next block's
            ' number. A file at 16 therefore runs 16, 17, 18 and onward in order, while a file at
            ' 12 runs 12 and then jumps to 14. A stored version that no block matches, such as 13,
            ' changes nothing, so a True success still reaches the success branch.
            version = ReadStoredVersion()
            If success And version = 11 Then
                ' Builds a separate file for this step from targetPath. In the last path segment,
                ' the major-version digits are replaced with a looked-up string; after rejoining,
                ' the marker plus major version is swapped for another looked-up string.
                ' RestoreDatabaseCopy fills that file from a template and the old data.
                Dim pathParts() As String = Split(targetPath, ResourceStrings.LookupString(22235))
                pathParts(pathParts.Count - 1) = pathParts(pathParts.Count - 1).Replace(My.Application.Info.Version.Major.ToString, ResourceStrings.LookupString(2666))
                newPath = pathParts(0)
                For partIndex As Integer = 1 To pathParts.Count - 1
                    newPath = newPath + ResourceStrings.LookupString(22235) + pathParts(partIndex)
                Next
                newPath = newPath.Replace(ResourceStrings.LookupString(34798) + My.Application.Info.Version.Major.ToString, ResourceStrings.LookupString(579722))
                success = RestoreDatabaseCopy(newPath, databasePath, password)
                databasePath = newPath
                ' RestoreDatabaseCopy leaves Globales.Datenbank open on the new file; it is
                ' disconnected here before the file-swap steps copy files.
                Globales.Datenbank.Trennen()
                version = 12
            End If
            If success And version = 12 Then
                ' Versions 12 and 14 each write to their own file, derived from targetPath with a
                ' different replacement for the marker plus major version. That file then becomes
                ' the source for the next step.
                newPath = targetPath.Replace(ResourceStrings.LookupString(34798) + My.Application.Info.Version.Major.ToString, ResourceStrings.LookupString(579830))
                success = SwapDatabaseFile(newPath, databasePath)
                databasePath = newPath
                version = 14
            End If
            If success And version = 14 Then
                newPath = targetPath.Replace(ResourceStrings.LookupString(34798) + My.Application.Info.Version.Major.ToString, ResourceStrings.LookupString(579826))
                success = SwapDatabaseFileAlt(newPath, databasePath)
                version = 16
                databasePath = newPath
            End If
            If success And version = 16 Then
                ' From here on, every step writes to targetPath. After this step databasePath
                ' equals targetPath, so later steps receive the same path as both source and
                ' target.
                success = CopyAndUpgradeDatabase(targetPath, databasePath, False)
                version = 17
                databasePath = targetPath
            End If
            If success And version = 17 Then
                success = CopyAndMigrateDatabase(targetPath, databasePath)
                databasePath = targetPath
                version = 18
            End If
            If success And version = 18 Then
                success = CopyAndMigrateLinks(targetPath, databasePath)
                databasePath = targetPath
                version = 19
            End If
            If success And version = 19 Then
                success = UpgradeFromBackupCopy(targetPath, databasePath)
                databasePath = targetPath
                version = 20
            End If
            If success And version = 20 Then
                success = UpgradeSchema(targetPath, databasePath)
                databasePath = targetPath
                version = 21
            End If
            If success And version = 21 Then
                success = UpgradeDatabaseFile(targetPath, databasePath)
                databasePath = targetPath
                version = 22
            End If
            If success And version = 22 Then
                ' For versions 22 to 25, DatabaseUpdater.CheckVersionAfterDelay is called with the
                ' current version and path before the step runs.
                DatabaseUpdater.CheckVersionAfterDelay(version, databasePath)
                success = StampDatabaseVersion(targetPath, databasePath)
                databasePath = targetPath
                version = 23
            End If
            If success And version = 23 Then
                DatabaseUpdater.CheckVersionAfterDelay(version, databasePath)
                success = PrepareLegacyDatabase(targetPath, databasePath)
                databasePath = targetPath
                version += 1
            End If
            If success And version = 24 Then
                DatabaseUpdater.CheckVersionAfterDelay(version, databasePath)
                success = ApplyDatabaseCopy(targetPath, databasePath)
                databasePath = targetPath
                version += 1
            End If
            If success And version = 25 Then
                DatabaseUpdater.CheckVersionAfterDelay(version, databasePath)
                success = RestoreFromBackup(targetPath, databasePath)
                databasePath = targetPath
                version += 1
            End If
            ' Cleanup runs whether or not the steps succeeded. baseName still comes from the
            ' original source file, captured before databasePath was reassigned, so the side files
            ' searched for are named after the source. They are looked for in the target's folder.
            Dim targetInfo As New System.IO.FileInfo(targetPath)
            ' This strips a four-character suffix, so "Seldario.abc" gives "Seldario". A name shorter than
            ' four characters throws and is caught below, returning 1.
            baseName = baseName.Substring(0, baseName.Length - 4)
            folderPath = targetInfo.DirectoryName + ResourceStrings.LookupString(22235) + baseName
            deletePath = folderPath + ResourceStrings.LookupString(579838)
            If System.IO.File.Exists(deletePath) Then
                System.IO.File.Delete(deletePath)
            End If
            deletePath = folderPath + ResourceStrings.LookupString(579814)
            If System.IO.File.Exists(deletePath) Then
                System.IO.File.Delete(deletePath)
            End If
            deletePath = folderPath + ResourceStrings.LookupString(579822)
            If System.IO.File.Exists(deletePath) Then
                System.IO.File.Delete(deletePath)
            End If
            ' On success, the password is encrypted and written into the first row of the version
            ' table on whatever database AppGlobals.FDB currently has open. An empty password from
            ' the createNew path is stored the same way.
            If success Then
                DatabaseChanged = True
                Dim versionData As New lorreVel.DBDaten(AppGlobals.FDB)
                versionData.HoleDaten(ResourceStrings.LookupString(218251), True, False)
                password = clsVerschl.TextVerschluesseln(password)
                versionData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(292414)) = password
                versionData.Speichern("", Nothing)
                databasePath = targetPath
                ' EnsureYearRows then runs, and the version the caller passed in is saved through
                ' SaveStringSetting.
                EnsureYearRows()
                SaveStringSetting(startVersion)
                UpgradeDatabase = 0
            Else
                UpgradeDatabase = 1
                ' The connection is dropped before the partly built target is deleted. A failed
                ' delete is only reported, so the result stays 1.
                AppGlobals.FDB.Trennen()
                If targetPath <> "" Then
                    If System.IO.File.Exists(targetPath) = True Then
                        Try
                            System.IO.File.Delete(targetPath)
                        Catch deleteError As Exception
                            jvErr(deleteError, True, "", "", False, ResourceStrings.LookupString(29313))
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception reaching this point is reported and the method returns 1. The
            ' failure-branch deletion of the target does not run on this path.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            UpgradeDatabase = 1
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Returns 0 when the user confirms a file (folderPath then holds the chosen path), 2 on
    ''' cancel, on choosing the source name or on declining to overwrite, and 1 on an exception. If
    ''' fileName exists, an OleDb connection to it is held open while the dialog is shown, after
    ''' decrypting the file first when IsUnencrypted is True.
    ''' </summary>
    Private Function ShowSaveDialog(ByVal fileName As String, ByRef folderPath As String) As Integer
        ShowSaveDialog = 0
        Try
            Dim saveDialog As System.Windows.Forms.SaveFileDialog = My.Forms.frmMain.SharedSaveFileDialog
            Dim connection As OleDbConnection = Nothing
            Dim connectionString As String

            If System.IO.File.Exists(fileName) Then
                connectionString = ResourceStrings.LookupString(579798) + fileName + ResourceStrings.LookupString(579623)
                If DatabaseUpdater.IsUnencrypted = True Then
                    clsVerschl.Entschlusseln(fileName, False)
                End If
                connection = New OleDbConnection(connectionString)
                connection.Open()
            End If

            saveDialog.InitialDirectory = folderPath
            saveDialog.CheckFileExists = False
            saveDialog.OverwritePrompt = False
            saveDialog.Title = ResourceStrings.LookupString(313582)
            ' The suggested name gets the marker and major version before the extension, the same
            ' transformation UpgradeDatabase uses for generated targets.
            saveDialog.FileName = Replace(fileName, ResourceStrings.LookupString(270590), ResourceStrings.LookupString(34798) + CStr(My.Application.Info.Version.Major) + ResourceStrings.LookupString(270590))
            saveDialog.Filter = ResourceStrings.LookupString(313947)
            Dim answer As System.Windows.Forms.DialogResult = DialogResult.No
            answer = saveDialog.ShowDialog
            If answer = DialogResult.Cancel Then
                ShowSaveDialog = 2
                Exit Function
            End If
            ' Choosing exactly the source file name is refused with a message and treated as a
            ' cancel, so the source is not used as its own upgrade target.
            If String.Equals(My.Forms.frmMain.SharedSaveFileDialog.FileName, fileName) Then
                Dim message As String = ResourceStrings.LookupString(579599)
                message = message & ResourceStrings.LookupString(580012)
                MsgBox(message, MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                answer = DialogResult.No
                ShowSaveDialog = 2
                Exit Function
            End If

            If connection IsNot Nothing Then
                connection.Close()
                connection.Dispose()
                connection = Nothing
                ' DoEvents lets pending window messages run after the connection is closed and
                ' before the overwrite check continues.
                Application.DoEvents()
            End If

            ' OverwritePrompt is off, so overwriting an existing file is confirmed here instead.
            ' Answering No returns 2.
            If answer = DialogResult.OK Then
                If System.IO.File.Exists(saveDialog.FileName) Then
                    If MsgBox(ResourceStrings.LookupString(314121) + saveDialog.FileName + ResourceStrings.LookupString(314197), MsgBoxStyle.YesNo, ResourceStrings.LookupString(358332)) = MsgBoxResult.No Then
                        answer = DialogResult.No
                        ShowSaveDialog = 2
                        Exit Function
                    End If
                End If
            End If
            saveDialog = Nothing
            If answer = DialogResult.OK Then
                ShowSaveDialog = 0
                folderPath = My.Forms.frmMain.SharedSaveFileDialog.FileName
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ShowSaveDialog = 1
        End Try
    End Function

    ''' <summary>
    ''' Copies a template file from a folder under the startup path to targetPath, opens
    ''' Globales.Datenbank on it as an Access database, and imports the old data from sourcePath
    ''' using the password. Each stage runs only if the previous one succeeded. A failed template
    ''' copy shows a message and returns False.
    ''' </summary>
    Private Function RestoreDatabaseCopy(ByVal targetPath As String, ByVal sourcePath As String, ByVal password As String) As Boolean
        Dim result As Boolean = False
        Try
            Dim templateName, templatePath As String
            templateName = ResourceStrings.LookupString(579891)
            templatePath = Windows.Forms.Application.StartupPath + ResourceStrings.LookupString(579877) + templateName
            FileCopy(templatePath, targetPath)

            result = True

        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(579861))
            result = False
        End Try
        If result Then
            Try
                Globales.Datenbank = New DBVerbindung(DatenbankTyp.Access, targetPath, False, False)
                result = True
                If Globales.Datenbank.IstVerbunden = False Then
                    result = False
                End If
            Catch ex As Exception
                result = False
            End Try
            ' If the import fails, or the connection is lost afterwards, the result is False.
            ' Errors inside ApplyDatabaseScripts or ApplyRowUpdates are reported there and do not
            ' change the result.
            If result Then
                Dim startTime As Date = Date.Now
                result = ImportLegacyDatabase(targetPath, password, sourcePath)
                Dim endTime As Date = Date.Now
                If result Then
                    If Globales.Datenbank.IstVerbunden = False Then
                        result = False
                    End If
                    If result Then
                        ApplyDatabaseScripts()
                        ApplyRowUpdates()
                    End If
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Copies sourcePath to targetPath when the two strings differ, runs UpdateDatabase on the
    ''' connected target and sets DatabaseChanged on success. The shared connection is closed before
    ''' the copy so the source file is not held open. A failed copy shows a message and returns
    ''' False at once.
    ''' </summary>
    Private Function SwapDatabaseFile(ByVal targetPath As String, ByVal sourcePath As String) As Boolean
        Dim result As Boolean = True
        Try
            Dim needsCopy As Boolean
            needsCopy = Not Equals(sourcePath, targetPath)
            If needsCopy = True Then
                If AppGlobals.FDB.IstVerbunden Then
                    AppGlobals.FDB.Trennen()
                End If
                FileCopy(sourcePath, targetPath)
            End If
            result = True
        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(17691) + sourcePath + ResourceStrings.LookupString(579931))
            result = False
            result = False
            Return result
        End Try
        Try
            ' When the paths are equal, the copy is skipped and a connection that is still open is
            ' reused without reconnecting.
            If AppGlobals.FDB.IstVerbunden = False Then
                AppGlobals.FDB.Verbinden(targetPath, ResourceStrings.LookupString(177854), False, True, False)
            End If
            If AppGlobals.FDB.IstVerbunden = False Then
                result = False
            End If
        Catch ex As Exception
            result = False
        End Try
        If result Then
            Dim dataSource As String = AppGlobals.FDB.Verbindung.DataSource
            result = UpdateDatabase()
            If result Then
                DatabaseChanged = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Follows the same copy-then-connect sequence as SwapDatabaseFile, but runs InitializeDatabase
    ''' on the target instead of UpdateDatabase.
    ''' </summary>
    Private Function SwapDatabaseFileAlt(ByVal targetPath As String, ByVal sourcePath As String) As Boolean
        Dim result As Boolean = True
        Try
            Dim needsCopy As Boolean
            needsCopy = Not Equals(sourcePath, targetPath)
            If needsCopy = True Then
                If AppGlobals.FDB.IstVerbunden Then
                    AppGlobals.FDB.Trennen()
                End If
                FileCopy(sourcePath, targetPath)
            End If
            result = True
        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(17691) + sourcePath + ResourceStrings.LookupString(579931))
            Return False
        End Try
        Try
            If AppGlobals.FDB.IstVerbunden = False Then
                AppGlobals.FDB.Verbinden(targetPath, ResourceStrings.LookupString(177854), False, True, False)
            End If
            If AppGlobals.FDB.IstVerbunden = False Then
                result = False
            End If
        Catch ex As Exception
            result = False
        End Try
        If result Then
            Dim dataSource As String = AppGlobals.FDB.Verbindung.DataSource
            result = InitializeDatabase()
            If result Then
                DatabaseChanged = True
            End If
        End If
        Return result
    End Function


    ''' <summary>
    ''' Only checks the file when DatabaseUpdater.IsUnencrypted is True; otherwise it returns True
    ''' without touching the file. The check opens the file for read and write, and any failure
    ''' (locked, read-only or missing file) shows a message and returns False.
    ''' </summary>
    Public Function IsFileWritable(ByVal databasePath As String) As Boolean
        If DatabaseUpdater.IsUnencrypted = True Then
            Dim stream As FileStream = Nothing
            Try
                Try
                    stream = File.Open(databasePath, FileMode.Open, FileAccess.ReadWrite)
                Catch
                    MsgBox(ResourceStrings.LookupString(17691) + databasePath + ResourceStrings.LookupString(581309), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                    Return False
                Finally
                    ' The stream is closed in Finally on both the success and failure paths, so
                    ' the check leaves no open handle on the file.
                    If stream IsNot Nothing Then
                        stream.Close()
                        stream.Dispose()
                        stream = Nothing
                    End If
                End Try
            Catch ex As Exception
                Return False
            End Try

            Return True
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs three looked-up SQL commands in a fixed order on Globales.Datenbank's connection,
    ''' fetching the connection again before each one. An exception is reported, and the commands
    ''' not yet run are skipped.
    ''' </summary>
    Private Sub ApplyDatabaseScripts()
        Try
            Dim connection As DbConnection = Globales.Datenbank.Connection
            DatabaseGateway.pfcSqlCmd(connection, ResourceStrings.LookupString(581338))
            connection = Globales.Datenbank.Connection
            DatabaseGateway.pfcSqlCmd(connection, ResourceStrings.LookupString(581137))

            connection = Globales.Datenbank.Connection
            DatabaseGateway.pfcSqlCmd(connection, ResourceStrings.LookupString(581225))
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Reads the rows of a looked-up table through AppGlobals.MainConnection, filtered by a
    ''' looked-up condition. For each row it builds one command from a prefix, one column value, a
    ''' middle string and a second column value, and runs it on Globales.Datenbank. The first
    ''' failing command stops the remaining rows.
    ''' </summary>
    Private Sub ApplyRowUpdates()
        Try
            Dim updates As DatenbankDaten = New DatenbankDaten(ResourceStrings.LookupString(581549), AppGlobals.MainConnection, False)
            updates.SetWhereBedingung(ResourceStrings.LookupString(581523), "")
            For rowIndex As Integer = 0 To updates.DatenZeilen().Count - 1
                Dim row As DataRow = updates.DatenZeilen()(rowIndex)
                Dim connection As DbConnection = Globales.Datenbank.Connection
                DatabaseGateway.pfcSqlCmd(connection, ResourceStrings.LookupString(581532) + row.Item(ResourceStrings.LookupString(581626)).ToString + ResourceStrings.LookupString(581604) + row.Item(ResourceStrings.LookupString(57541)).ToString)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#Region "Dateiversion"
    ''' <summary>
    ''' Returns True only when the first five characters of the program version string equal those
    ''' of the file version string, so only a leading prefix of each version is compared. The file
    ''' version is Id, Width and Height joined by the separator. The program version's third part is
    ''' Build for paths ending in one looked-up suffix and Revision for all others.
    ''' </summary>
    Public Function CheckVersionCompatibility(ByVal databasePath As String) As Boolean
        Dim fileKind As String = ""
        Dim hasNoVersion As Boolean
        Dim programVersion As String
        Dim fileVersion As String
        Dim appVersion As System.Version
        Try

            Dim versionInfo As DocumentTools.PageRecord = ReadVersionInfo(databasePath)
            hasNoVersion = versionInfo.Id = 0
            ' An Id of 0 means ReadVersionInfo failed or found no numeric first part. The method
            ' then returns False without showing a message.
            If hasNoVersion Then
                Return False
            End If
            appVersion = My.Application.Info.Version
            fileVersion = versionInfo.Id.ToString + ResourceStrings.LookupString(22237) + versionInfo.Width.ToString + ResourceStrings.LookupString(22237) + versionInfo.Height.ToString
            If databasePath.EndsWith(ResourceStrings.LookupString(581587)) Then
                programVersion = appVersion.Major.ToString + ResourceStrings.LookupString(22237) + appVersion.Minor.ToString + ResourceStrings.LookupString(22237) + appVersion.Build.ToString
                fileKind = ResourceStrings.LookupString(581599)
            Else
                programVersion = appVersion.Major.ToString + ResourceStrings.LookupString(22237) + appVersion.Minor.ToString + ResourceStrings.LookupString(22237) + appVersion.Revision.ToString
                fileKind = ResourceStrings.LookupString(581415)
            End If
            ' A string shorter than five characters makes Substring throw; the catch reports it
            ' and the method returns False.
            If programVersion.Substring(0, 5) <> fileVersion.Substring(0, 5) Then

                ' On a mismatch, the path, caption, both versions and file kind are shown and
                ' logged. Execution then falls through to the final Return False.
                MsgBox(ResourceStrings.LookupString(580853) + databasePath + ResourceStrings.LookupString(580820) + versionInfo.Caption + ResourceStrings.LookupString(580814) + programVersion + ResourceStrings.LookupString(580722) + fileVersion + ResourceStrings.LookupString(29612) + fileKind, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(16592))
                jvErr(New Exception(ResourceStrings.LookupString(580713) + databasePath + ResourceStrings.LookupString(580702) + programVersion + ResourceStrings.LookupString(580672) + fileVersion + ResourceStrings.LookupString(22237)), True, "", "", True, ResourceStrings.LookupString(29313))
            Else
                Return True
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sets each row's level to its parent's level plus one. For example, a row whose parent has
    ''' level 2 but which holds 5 is set to 3 and saved through DatensatzAktualisieren.
    ''' </summary>
    Private Sub RenumberRows()
        Dim parentRow As DataRow = Nothing
        Dim finished As Boolean = False
        Try
            Dim rows As DatenbankDaten = New DatenbankDaten(ResourceStrings.LookupString(81541), Globales.Datenbank, False)

            Do Until finished
                finished = True

                Dim level As Integer
                Dim parentId As Integer
                Dim ownValue As Integer
                Dim index As Integer


                For Each row As DataRow In rows.DatenZeilen()

                    level = Integer.Parse(row.Item(ResourceStrings.LookupString(1695)).ToString)
                    parentId = Integer.Parse(row.Item(ResourceStrings.LookupString(1786)).ToString)
                    ownValue = Integer.Parse(row.Item(ResourceStrings.LookupString(1669)).ToString)
                    ' A row with parent id 0 and a nonzero own value is skipped, so its level is
                    ' left unchanged.
                    If parentId = 0 And ownValue <> 0 Then
                        Continue For
                    End If
                    Dim parentFound As Boolean = False
                    ' Finds the parent with a linear scan over all rows, comparing the parent id
                    ' to a second id column. The first matching row wins.
                    For index = 0 To rows.DatenZeilen().Count - 1
                        parentRow = rows.DatenZeilen()(index)
                        If parentId = Integer.Parse(parentRow.Item(ResourceStrings.LookupString(1777)).ToString) Then
                            parentFound = True
                            Exit For
                        End If
                    Next
                    If parentFound Then
                        ' Only a row whose level differs from the expected value is written, so
                        ' rows that are already correct cause no database update.
                        If level <> Integer.Parse(parentRow.Item(ResourceStrings.LookupString(1695)).ToString) + 1 Then
                            row.Item(ResourceStrings.LookupString(1695)) = Integer.Parse(parentRow.Item(ResourceStrings.LookupString(1695)).ToString) + 1
                            Dim record As Object
                            record = row
                            rows.DatensatzAktualisieren(record)
                            finished = True
                        End If
                    End If
                Next
            Loop


        Catch ex As Exception
            ' Integer.Parse throws on empty or non-numeric cells. The rest of the scan then stops,
            ' while rows already saved keep their new levels.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region
End Module
