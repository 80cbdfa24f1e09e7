' Implements the main form's database menu: switching to another server database, creating a new
' database file from a template, and saving the open database under a new name together with its
' document folders. A set of further handlers each open one tab form and then rebuild the main
' table. The file-based operations share state through AppGlobals: BackupSourcePath holds the
' current database, RestoredDatabasePath holds the chosen target, and FDB is the live connection.
' Each of them disconnects FDB with Trennen, copies files while disconnected, reconnects through
' fdbVerbinden, and only then tests any password that the prompt returned.
Imports System.IO
Imports lorreVel
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Menü OPN"
    ''' <summary>
    ''' Returns True only when a database was chosen and fdbVerbinden(False) succeeded. A cancelled
    ''' login or a rejected selection returns False explicitly, and every other exit falls through
    ''' with the Boolean default False: an empty list, a cancelled selection dialog, a failed
    ''' reconnect or a caught exception.
    ''' </summary>
    Private Function fdbwählSQL() As Boolean
        Try
            ' A user ID below zero means nobody is logged in yet, so the login dialog appears only
            ' in that case, and anything other than OK aborts.
            If lorreVel.JVDB.gSQLAktUserID < 0 Then
                Dim SQLAnmeldung As New frmSQLLogin
                If SQLAnmeldung.ShowDialog <> DialogResult.OK Then
                    Return False
                End If
            End If

            DatabaseMaintenance.LoadCacheEntries(lorreVel.JVDB.gSQLAktUserID, lorreVel.JVDB.gSQLAktName, AppGlobals.FormAccessLevels)

            Dim meldung = ResourceStrings.LookupString(312818)
            Dim Db = New DBDaten(AppGlobals.DataConnection)
            Db.HoleDaten(meldung, True, False)

            ' The SortedList puts the database names in sorted order before they reach the combo
            ' box. A duplicate name makes Add throw, and a non-numeric second column makes CInt
            ' throw; both end in the Catch below.
            Dim Dbs = New SortedList(Of String, Integer)
            For Each DR As DataRow In Db.Tabelle.Rows
                Dbs.Add(DR.Item(ResourceStrings.LookupString(312630)).ToString, CInt(DR.Item(ResourceStrings.LookupString(227)).ToString))
            Next

            ' With no rows the user gets an information box and the function exits with False.
            If Dbs.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(312625), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Function
            End If
            Dim frmSQLAuswahl = New lorreVel.frmSQLAuswahl
            For Each kvp In Dbs
                ' Names present in FormAccessLevels are added unchanged. Every other name has
                ' resource string 312703 appended, so what the user sees differs from the raw
                ' name.
                If AppGlobals.FormAccessLevels.Keys.Contains(kvp.Key) Then
                    frmSQLAuswahl.cboDBAuswahl.Items.Add(kvp.Key)
                Else
                    frmSQLAuswahl.cboDBAuswahl.Items.Add(kvp.Key & ResourceStrings.LookupString(312703))
                End If
            Next

            If frmSQLAuswahl.ShowDialog = DialogResult.OK Then
                Dim unterstrich = frmSQLAuswahl.SQLGewaehlt
                ' A selection containing resource string 312681 is refused. The status label is
                ' rebuilt from the server instance, the current database name and the user name,
                ' and the login text box is moved to 5 pixels right of the label's new right edge
                ' so the two do not overlap.
                If unterstrich.Contains(ResourceStrings.LookupString(312681)) Then
                    MsgBox(ResourceStrings.LookupString(312646))
                    fmb_lbl_DBname.Text = ResourceStrings.LookupString(271599) & lorreVel.SQLWerte.exCfgSqlInstServername & ResourceStrings.LookupString(22235) & AppGlobals.FDB.AnwenderDBName & ResourceStrings.LookupString(271572) & lorreVel.JVDB.gSQLAktName
                    fmb_txt_Login.Left = fmb_lbl_DBname.Left + fmb_lbl_DBname.Width + 5
                    Return False
                Else
                    ' The current database becomes the backup source and the selection becomes the
                    ' target before the connection is closed and fdbVerbinden(False) reconnects.
                    AppGlobals.BackupSourcePath = AppGlobals.FDB.AnwenderDBName
                    AppGlobals.RestoredDatabasePath = unterstrich
                    AppGlobals.FDB.Trennen()
                    If fdbVerbinden(False) Then
                        Return True
                    End If
                End If
            End If

        Catch ex As Exception
            ' The exception is reported, and control then leaves the function with the default
            ' False.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Delegates the plain backup command to BackupMe.
    ''' </summary>
    Private Sub miAkteSichern_Click(sender As Object, e As EventArgs) Handles miAkteSichern.Click
        BackupMe()
    End Sub
    ''' <summary>
    ''' Creates a new database file by copying a template, despite the handler's name. When
    ''' DatabaseUpdater.AlreadyResolved is set, the work goes to BackupResolved instead. A True
    ''' result from ShowCompletionNotice aborts, and read-only mode reports an error without
    ''' touching any file.
    ''' </summary>
    Private Sub miAkteSichernDialog_Click(sender As Object, e As EventArgs) Handles tsmiNeueFirmendatenbank.Click
        If DatabaseUpdater.AlreadyResolved Then
            BackupResolved()
            Exit Sub
        End If
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        If AppGlobals.IsReadOnlyMode Then
            clsJvErr.jvErr(New Exception(ResourceStrings.LookupString(314094)), True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End If
        Try
            Dim backupFile = ""
            ' OverwritePrompt is off because the loop below asks its own overwrite question.
            ' CheckFileExists is off because the file is about to be created.
            With sfdBackup
                .InitialDirectory = DatabaseUpdater.DataFolderPath
                .CheckFileExists = False
                .OverwritePrompt = False
                .Title = ResourceStrings.LookupString(313980)
                ' The suggested name puts the application's major version between two resource
                ' strings; with version 4.2 it becomes string 313962 & "4" & string 270590.
                .FileName =
                    ResourceStrings.LookupString(313962) &
                    My.Application.Info.Version.Major & ResourceStrings.LookupString(270590)
                .Filter =
                    ResourceStrings.LookupString(313947)

                ' The dialog repeats until a name is accepted, and Cancel leaves the whole sub.
                ' Each rejecting branch strips string 270590 from the name, splits the rest on
                ' string 22235, and reopens the dialog with the last segment as FileName and the
                ' text before it as InitialDirectory. For example, segments a, b, c give
                ' InitialDirectory "a<sep>b<sep>" and FileName "c".
                Do
2:                  If .ShowDialog <> DialogResult.OK Then Exit Sub
                    ' Any name containing resource string 22239 is rejected with a message.
                    If .FileName.Contains(ResourceStrings.LookupString(22239)) Then
                        MsgBox(ResourceStrings.LookupString(312837),
                                   MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Dim fx = .FileName.Replace(ResourceStrings.LookupString(270590), "")
                        Dim Splits() = Split(fx, ResourceStrings.LookupString(22235), -1, CompareMethod.Binary)
                        .InitialDirectory = fx.Replace(Splits.Last, "")
                        .FileName = Splits.Last
                    Else
                        ' Unless the data path is fixed, the remembered data folder follows the
                        ' chosen directory. This happens before the same-file check, so it changes
                        ' even when the name is then rejected.
                        If Not DatabaseUpdater.FixedDataPath Then DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(.FileName)
                        ' The database currently in use cannot be the target of the new file.
                        If .FileName = AppGlobals.BackupSourcePath Then
                            MsgBox(ResourceStrings.LookupString(314297),
                                       MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Dim fx = .FileName.Replace(ResourceStrings.LookupString(270590), "")
                            Dim Splits() = Split(fx, ResourceStrings.LookupString(22235), -1, CompareMethod.Binary)
                            .InitialDirectory = fx.Replace(Splits.Last, "")
                            .FileName = Splits.Last
                        Else
                            ' For an existing file, Yes accepts it and FileCopy later overwrites
                            ' it with the template; No reopens the dialog.
                            If AppGlobals.FileExists(.FileName) Then
                                If MsgBox(ResourceStrings.LookupString(314121) & .FileName & ResourceStrings.LookupString(314197), MsgBoxStyle.YesNo,
                                              ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                                    Dim fx = .FileName.Replace(ResourceStrings.LookupString(270590), "")
                                    Dim Splits() = Split(fx, ResourceStrings.LookupString(22235), -1, CompareMethod.Binary)
                                    .InitialDirectory = fx.Replace(Splits.Last, "")
                                    .FileName = Splits.Last
                                Else
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        End If
                    End If
                Loop

                ' A result equal to resource string 462 aborts before any file or connection is
                ' touched. Any other non-empty result is kept for the password test after
                ' reconnecting.
                backupFile = AppGlobals.PromptForPassword("", .FileName)
                If backupFile = ResourceStrings.LookupString(462) Then Exit Sub
                AppGlobals.RestoredDatabasePath = .FileName
                .Dispose()
            End With

            ' Order matters: the current connection is closed, FDB is switched to
            ' ImportConnection, the template is copied from the startup folder to the target, and
            ' only then does fdbVerbinden(True) connect.
            AppGlobals.FDB.Trennen()
            AppGlobals.FDB = AppGlobals.ImportConnection
            FileCopy(System.Windows.Forms.Application.StartupPath & ResourceStrings.LookupString(22235) & DatabaseUpdater.DatabaseTemplate, AppGlobals.RestoredDatabasePath)

            fdbVerbinden(True)

            ' An empty result from the password prompt skips the connection test.
            If Not backupFile = "" Then
                AppGlobals.TestPasswordConnection(backupFile)
            End If

        Catch ex As Exception
            ' On failure the target path is reset to Nothing before the error is reported.
            AppGlobals.RestoredDatabasePath = Nothing
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Saves the open database under a new name. It compacts, closes and copies the file,
    ''' reconnects, moves the document folder, and copies three per-database subfolders, rewriting
    ''' their stored paths.
    ''' </summary>
    Private Sub BackupAs()
        Dim fileToRestore = ""
        If DocumentTools.ShowCompletionNotice() Then Exit Sub

        If AppGlobals.IsReadOnlyMode Then
            clsJvErr.jvErr(New Exception(ResourceStrings.LookupString(314094)), True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End If

        ' Without an open connection there is nothing to copy, so the user is warned and the sub
        ' ends.
        If AppGlobals.FDB.Verbindung Is Nothing Then
            MsgBox(ResourceStrings.LookupString(313481),
                       MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29604))
            Exit Sub
        End If

        ' Uses the same re-prompt loop as the new-file dialog, with one difference: an existing
        ' target is only checked after the loop, and answering No there cancels the whole
        ' operation instead of reopening the dialog.
        With sfdBackupCopy 'SaveFileDialog
            .InitialDirectory = DatabaseUpdater.DataFolderPath
            .Title = ResourceStrings.LookupString(313582)
            .FileName = ""
            .Filter =
                ResourceStrings.LookupString(312983)
            .OverwritePrompt = False
            Do
2:              If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                If .FileName.Contains(ResourceStrings.LookupString(22239)) Then
                    MsgBox(ResourceStrings.LookupString(312837),
                               MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Dim fx = .FileName.Replace(ResourceStrings.LookupString(270590), "")
                    Dim Splits() = Split(fx, ResourceStrings.LookupString(22235), -1, CompareMethod.Binary)
                    .InitialDirectory = fx.Replace(Splits.Last, "")
                    .FileName = Splits.Last
                Else
                    If Not DatabaseUpdater.FixedDataPath Then DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(.FileName)
                    If .FileName = AppGlobals.BackupSourcePath Then
                        MsgBox(ResourceStrings.LookupString(313540),
                                   MsgBoxStyle.Information, ResourceStrings.LookupString(313435))
                        Dim fx = .FileName.Replace(ResourceStrings.LookupString(270590), "")
                        Dim Splits() = Split(fx, ResourceStrings.LookupString(22235), -1, CompareMethod.Binary)
                        .InitialDirectory = fx.Replace(Splits.Last, "")
                        .FileName = Splits.Last
                    Else
                        Exit Do
                    End If
                End If
            Loop
            If System.IO.File.Exists(.FileName) Then
                Select Case MsgBox(ResourceStrings.LookupString(314121) & .FileName & ResourceStrings.LookupString(313416), MsgBoxStyle.YesNo,
                                       ResourceStrings.LookupString(29299))
                    Case MsgBoxResult.No
                        Exit Sub
                End Select
            End If
            fileToRestore = AppGlobals.PromptForPassword("", .FileName)
            If fileToRestore = ResourceStrings.LookupString(462) Then Exit Sub

            ' The second assignment overwrites the first, so the stored target is the trimmed file
            ' name.
            AppGlobals.RestoredDatabasePath = .FileName
            AppGlobals.RestoredDatabasePath = Trim(.FileName)
            .Dispose()
        End With

        'Quell- und Zieldatei kopieren
        Try
            Dim relativeAmsPath = ""
            Dim amsPath = ""
            ' These FileInfo objects are used only for their Name and Extension, which give the
            ' database's base name when folder paths are built below.
            Dim quelleIfi As New FileInfo(AppGlobals.BackupSourcePath)
            Dim zielIfi As New FileInfo(AppGlobals.RestoredDatabasePath)

            ' The database is compacted while still connected, then disconnected so that FileCopy
            ' can read a closed file, and then reconnected through fdbVerbinden(False).
            DatabaseMaintenance.CompactDatabase(AppGlobals.FDB, False)
            AppGlobals.FDB.Trennen()
            FileCopy(AppGlobals.BackupSourcePath, AppGlobals.RestoredDatabasePath)

            fdbVerbinden(False)

            If Not fileToRestore = "" Then
                AppGlobals.TestPasswordConnection(fileToRestore)
            End If
            Dim AnderAppAmsPfadDBD As New DBDaten(AppGlobals.FDB)
            ' Rows(0) requires the query to return at least one row; an empty result throws into
            ' the Catch. The document folder is handled only if the stored path is not null,
            ' exists, and has at least one subdirectory.
            AnderAppAmsPfadDBD.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            If AnderAppAmsPfadDBD.Tabelle.Rows(0).Item(ResourceStrings.LookupString(313826)) IsNot DBNull.Value Then
                If IO.Directory.Exists(AnderAppAmsPfadDBD.Tabelle.Rows(0).Item(ResourceStrings.LookupString(313826)).ToString) Then
                    Dim DirInfo = New DirectoryInfo(AnderAppAmsPfadDBD.Tabelle.Rows(0).Item(ResourceStrings.LookupString(313826)).ToString)
                    If DirInfo.GetDirectories.Count > 0 Then
                        Dim newWin = DatabaseMaintenance.EnsureDocumentFolder(AppGlobals.FDB.Verbindung.DataSource)
                        Dim frmx = New AmsConstructionForm
                        frmx.amsDocsCopMov(newWin, AnderAppAmsPfadDBD.Tabelle.Rows(0).Item(ResourceStrings.LookupString(313826)).ToString, False, False)
                        AnderAppAmsPfadDBD.Tabelle.Rows(0).Item(ResourceStrings.LookupString(313826)) = newWin
                    End If
                End If
            End If


            'Ordner kopieren
            Dim ziel = New DBDaten(AppGlobals.FDB)
            ' Each entry splits on resource string 19217: part 0 is the folder prefix and part 1
            ' completes the SQL update. The source folder is AppDirectory & part 0 & the source
            ' base name; a source file named Alt.db gives AppDirectory & part 0 & "Alt".
            Dim Unterverzeichnis As New List(Of String)
            Unterverzeichnis.Add(ResourceStrings.LookupString(313834))
            Unterverzeichnis.Add(ResourceStrings.LookupString(313800))
            Unterverzeichnis.Add(ResourceStrings.LookupString(313641))
            For i As Integer = 0 To Unterverzeichnis.Count - 1
                Dim tabname = Split(Unterverzeichnis(i), ResourceStrings.LookupString(19217), -1, CompareMethod.Binary)
                amsPath = DatabaseUpdater.AppDirectory & tabname(0) & quelleIfi.Name.Replace(quelleIfi.Extension, "")
                ' Only an existing source folder is copied, with overwrite set to True, into a
                ' folder named after the target's base name. The update then stores that new path.
                If Directory.Exists(amsPath) Then
                    relativeAmsPath = DatabaseUpdater.AppDirectory & tabname(0) & zielIfi.Name.Replace(zielIfi.Extension, "")
                    Directory.CreateDirectory(relativeAmsPath)
                    My.Computer.FileSystem.CopyDirectory(amsPath, relativeAmsPath, True)
                    ziel.pfcSqlCmd(ResourceStrings.LookupString(313612) & relativeAmsPath & ResourceStrings.LookupString(313697) & tabname(1), False)
                End If
                ' Speichern runs on every pass, including passes where no source folder existed.
                ziel.Speichern("", Nothing)
            Next
            AnderAppAmsPfadDBD.Speichern("", Nothing)

            ' Refreshes the form only after every copy step has succeeded.
            FormUpdate(False, True)
        Catch ex As Exception
            ' On failure the target path is cleared, and the error is reported with resource
            ' string 313694 as extra context.
            AppGlobals.RestoredDatabasePath = Nothing
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(313694), "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' In resolved mode, users without full rights get a message, and everyone else is sent to
    ''' BackupAsResolved. Otherwise BackupAs runs only after the database connections exist, and the
    ''' click does nothing silently when they do not.
    ''' </summary>
    Private Sub miAkteKopie_Click(sender As Object, e As EventArgs) Handles tsmiFirmendatenbankSpeichernUnter.Click

        If DatabaseUpdater.AlreadyResolved Then
            If Not lorreVel.JVDB.gAktUserHasFullRights Then
                MsgBox(ResourceStrings.LookupString(311586),
                           MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            BackupAsResolved()
            Exit Sub
        End If

        If DatabaseUpdater.DatabaseConnectionsCreated Then
            BackupAs()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The tab handlers share one pattern: a SelectedTabNames member is turned into an Integer
    ''' constant, passed to PrintHelpers.OpenTabForm with this form and 0, and then BuildTable
    ''' refreshes the main table.
    ''' </summary>
    Private Sub miBetrieb_Click(sender As Object, e As EventArgs)
        Const colBetrieb = CInt(AppGlobals.SelectedTabNames.Betrieb)
        PrintHelpers.OpenTabForm(colBetrieb, Me, 0)
        BuildTable()
    End Sub

    Private Sub miAkte_Click(sender As Object, e As EventArgs) Handles miAkte.Click
        Const colAkte = CInt(AppGlobals.SelectedTabNames.Akte)
        PrintHelpers.OpenTabForm(colAkte, Me, 0)
        BuildTable()
    End Sub

    Private Sub miDokument_Click(sender As Object, e As EventArgs)
        Const colDokument = CInt(AppGlobals.SelectedTabNames.Dokument)
        PrintHelpers.OpenTabForm(colDokument, Me, 0)
        BuildTable()
        ' The document combo is refilled only when it already holds items. The query puts the
        ' literal 1 between two resource strings, and each row is wrapped in a ComboItem whose
        ' text comes from column 13887.
        If cboDokumente.Items.Count > 0 Then
            cboDokumente.Items.Clear()
            Dim daten As New DBDaten(AppGlobals.FDB)
            daten.HoleDaten(ResourceStrings.LookupString(196535) & 1 & ResourceStrings.LookupString(198638), True, False)
            For Each DR As DataRow In daten.Tabelle.Rows
                Dim bezeichnung = DR.Item(ResourceStrings.LookupString(13887)).ToString
                cboDokumente.Items.Add(New AppGlobals.ComboItem(DR, bezeichnung))
            Next
        End If
    End Sub

    Private Sub miAbteilung_Click(sender As Object, e As EventArgs)
        Const colAbteilung = CInt(AppGlobals.SelectedTabNames.Abteilung)
        PrintHelpers.OpenTabForm(colAbteilung, Me, 0)
        BuildTable()
    End Sub

    Private Sub miVorsorge_Click(sender As Object, e As EventArgs) Handles miVorsorge.Click
        Const colVorsorge = CInt(AppGlobals.SelectedTabNames.Vorsorge)
        PrintHelpers.OpenTabForm(colVorsorge, Me, 0)
        BuildTable()
    End Sub

    Private Sub miArbeitsplatz_Click(sender As Object, e As EventArgs)
        Const colArbeitsplatz = CInt(AppGlobals.SelectedTabNames.Arbeitsplatz)
        PrintHelpers.OpenTabForm(colArbeitsplatz, Me, 0)
        BuildTable()
    End Sub

    Private Sub miArbeitsmittel_Click(sender As Object, e As EventArgs) Handles TsmiArbeitsmittel.Click
        Const colArbeitsmittel = CInt(AppGlobals.SelectedTabNames.Arbeitsmittel)
        PrintHelpers.OpenTabForm(colArbeitsmittel, Me, 0)
        BuildTable()
    End Sub

    ''' <summary>
    ''' Opens the Gefaehrdung tab, the same tab that serangeselad opens.
    ''' </summary>
    Private Sub seBewFB(sender As Object, e As EventArgs) Handles miGefaehrdung.Click


        Const losl = CInt(AppGlobals.SelectedTabNames.Gefaehrdung)
        PrintHelpers.OpenTabForm(losl, Me, 0)
        BuildTable()

    End Sub

    Private Sub miPruefung_Click(sender As Object, e As EventArgs)
        Const colPruefung = CInt(AppGlobals.SelectedTabNames.Pruefung)
        PrintHelpers.OpenTabForm(colPruefung, Me, 0)
        BuildTable()
    End Sub

    Private Sub miWartung_Click(sender As Object, e As EventArgs)
        Const colWartung = CInt(AppGlobals.SelectedTabNames.Wartung)
        PrintHelpers.OpenTabForm(colWartung, Me, 0)
        BuildTable()
    End Sub

    Private Sub sekutliste(sender As Object, e As EventArgs) Handles miKoopliste.Click

        Const koli = CInt(AppGlobals.SelectedTabNames.Koopliste)
        PrintHelpers.OpenTabForm(koli, Me, 0)

        BuildTable()
    End Sub

    Private Sub serangeslb(sender As Object, e As EventArgs) Handles miGefaehrdungsbeurteilung.Click


        Const colBew = CInt(AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung)
        PrintHelpers.OpenTabForm(colBew, Me, 0)
        BuildTable()

    End Sub

    Private Sub miMitarbeiter_Click(sender As Object, e As EventArgs) Handles tsmiMitarbeiter_II.Click
        Const colMitarbeiter = CInt(AppGlobals.SelectedTabNames.Mitarbeiter)
        PrintHelpers.OpenTabForm(colMitarbeiter, Me, 0)
        BuildTable()
    End Sub

    Private Sub miAntw_Click(sender As Object, e As EventArgs) Handles miAntw.Click
        Const colAntwort = CInt(AppGlobals.SelectedTabNames.Antwort)
        PrintHelpers.OpenTabForm(colAntwort, Me, 0)
        BuildTable()
    End Sub

    Private Sub miUnterweisung_Click(sender As Object, e As EventArgs) Handles miUnterweisung.Click
        Const colUnterweisung = CInt(AppGlobals.SelectedTabNames.Unterweisung)
        PrintHelpers.OpenTabForm(colUnterweisung, Me, 0)
        BuildTable()
    End Sub

    Private Sub miGefahrstoff_Click(sender As Object, e As EventArgs) Handles TsmiGefahrstoff.Click
        Const colGefahrstoff = CInt(AppGlobals.SelectedTabNames.Gefahrstoff)
        PrintHelpers.OpenTabForm(colGefahrstoff, Me, 0)
        BuildTable()
    End Sub

    Private Sub miLoadAttachments_Click(sender As Object, e As EventArgs) Handles miLoadAttachments.Click
        Const colAnlage = CInt(AppGlobals.SelectedTabNames.Anlage)
        PrintHelpers.OpenTabForm(colAnlage, Me, 0)
        BuildTable()
    End Sub

    Private Sub serangeselv(sender As Object, e As EventArgs) Handles miSitzung.Click

        Const colOne = CInt(AppGlobals.SelectedTabNames.Sitzung)
        PrintHelpers.OpenTabForm(colOne, Me, 0)
        BuildTable()

    End Sub

    ''' <summary>
    ''' Opens the measures tab without calling BuildTable. It then enables FifthMenuItem2 only when
    ''' the first cell of the count query is above zero: "3" enables it, and "0" disables it. An
    ''' empty result or a non-numeric cell throws, and no handler here catches it.
    ''' </summary>
    Private Sub setatzu(sender As Object, e As EventArgs) Handles miGefaehrdungMassnahme.Click

        Const place = CInt(AppGlobals.SelectedTabNames.GefaehrdungMassnahme)
        PrintHelpers.OpenTabForm(place, Me, 0)
        Dim fro As New DBDaten(AppGlobals.FDB)
        Dim meldung = ResourceStrings.LookupString(315055)
        fro.HoleDaten(meldung, True, False)
        Dim dist As Boolean = 0 < Integer.Parse(fro.Tabelle.Rows(0).Item(0).ToString)

        If dist Then
            FifthMenuItem2.Enabled = True
        Else
            FifthMenuItem2.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Fills the assignment dialog's navigation list with ID and text pairs from query 315088.
    ''' Integer.Parse throws on a non-numeric ID. The flag bVorsorge is set to True, the dialog is
    ''' shown modally between the fade calls, and the table is rebuilt after it closes.
    ''' </summary>
    Private Sub bezdlg()
        Dim drc As New frmAmvMaZuordng
        Dim ziel = New DBDaten(AppGlobals.FDB)
        Dim ablegen = ziel.HoleDaten(ResourceStrings.LookupString(315088), True, False)
        For Each DR As DataRow In ziel.Tabelle.Rows
            drc.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(
                                            Integer.Parse(DR.Item(ResourceStrings.LookupString(110020)).ToString),
                                            DR.Item(ResourceStrings.LookupString(106064)).ToString))
        Next
        drc.bVorsorge = True
        FadeEffect.BeginFadeIn(Me, False)
        drc.ShowDialog()
        BuildTable()
        FadeEffect.BeginFadeOut(Me)
    End Sub

    ''' <summary>
    ''' Opens the Team tab with the shared open-and-rebuild pattern.
    ''' </summary>
    Private Sub serangeseltm(sender As Object, e As EventArgs)
        Const coltmone = CInt(AppGlobals.SelectedTabNames.Team)
        PrintHelpers.OpenTabForm(coltmone, Me, 0)
        BuildTable()

    End Sub

    ''' <summary>
    ''' A second handler that opens the Gefaehrdung tab and rebuilds the table, just like seBewFB.
    ''' </summary>
    Private Sub serangeselad(sender As Object, e As EventArgs)


        Const colGef = CInt(AppGlobals.SelectedTabNames.Gefaehrdung)
        PrintHelpers.OpenTabForm(colGef, Me, 0)
        BuildTable()

    End Sub

    ''' <summary>
    ''' Works like setatzu, but for the FachRisikoBewertung tab, and controls SixthMenuItem2 from
    ''' the count returned by query 314904.
    ''' </summary>
    Private Sub setatf(sender As Object, e As EventArgs)
        Const colfb = CInt(AppGlobals.SelectedTabNames.FachRisikoBewertung)
        PrintHelpers.OpenTabForm(colfb, Me, 0)

        Dim fro As New DBDaten(AppGlobals.FDB)
        Dim meldung = ResourceStrings.LookupString(314904)
        fro.HoleDaten(meldung, True, False)
        Dim dist As Boolean = 0 < Integer.Parse(fro.Tabelle.Rows(0).Item(0).ToString)

        If dist Then
            SixthMenuItem2.Enabled = True
        Else
            SixthMenuItem2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Works like bezdlg, but uses query 314952 and sets bVorsorge to False, so the same dialog
    ''' opens in its other mode.
    ''' </summary>
    Private Sub bezdlgfb()

        Dim drc As New frmAmvMaZuordng
        Dim ziel = New DBDaten(AppGlobals.FDB)
        Dim ablegen = ziel.HoleDaten(ResourceStrings.LookupString(314952), True, False)
        For Each DR As DataRow In ziel.Tabelle.Rows
            drc.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(
                                            Integer.Parse(DR.Item(ResourceStrings.LookupString(110020)).ToString),
                                            DR.Item(ResourceStrings.LookupString(106064)).ToString))
        Next
        drc.bVorsorge = False
        FadeEffect.BeginFadeIn(Me, False)
        drc.ShowDialog()
        BuildTable()
        FadeEffect.BeginFadeOut(Me)

    End Sub
    Private Sub fbtest(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the Status tab and then rebuilds the table.
    ''' </summary>
    Private Sub serangeselji(sender As Object, e As EventArgs) Handles miStatus.Click


        Const colStatus = CInt(AppGlobals.SelectedTabNames.Status)
        PrintHelpers.OpenTabForm(colStatus, Me, 0)

        BuildTable()
    End Sub

    Private Sub miMassnahme_Click(sender As Object, e As EventArgs) Handles miMassnahme.Click
        Const colMassnahme = CInt(AppGlobals.SelectedTabNames.Massnahme)
        PrintHelpers.OpenTabForm(colMassnahme, Me, 0)
        BuildTable()
    End Sub

    Private Sub miBericht_Click(sender As Object, e As EventArgs)
        Const colBericht = CInt(AppGlobals.SelectedTabNames.Bericht)
        PrintHelpers.OpenTabForm(colBericht, Me, 0)
        BuildTable()
    End Sub

    Private Sub miTermin_Click(sender As Object, e As EventArgs)
        Const colTermin = CInt(AppGlobals.SelectedTabNames.Termin)
        PrintHelpers.OpenTabForm(colTermin, Me, 0)
        BuildTable()
    End Sub

    ''' <summary>
    ''' Opens the buBewert tab with the shared pattern.
    ''' </summary>
    Private Sub serangeseljo(sender As Object, e As EventArgs) Handles miBuBewert.Click


        Const colEvaSour = CInt(AppGlobals.SelectedTabNames.buBewert)
        PrintHelpers.OpenTabForm(colEvaSour, Me, 0)
        BuildTable()

    End Sub
    ''' <summary>
    ''' Opens the EvaKontrollen tab and refreshes the table afterwards.
    ''' </summary>
    Private Sub setatv(sender As Object, e As EventArgs) Handles miEvaKontrollen.Click

        Const lofg = CInt(AppGlobals.SelectedTabNames.EvaKontrollen)
        PrintHelpers.OpenTabForm(lofg, Me, 0)
        BuildTable()
    End Sub

    Private Sub miSchulung_Click(sender As Object, e As EventArgs)
        Const colSchulung = CInt(AppGlobals.SelectedTabNames.Schulung)
        PrintHelpers.OpenTabForm(colSchulung, Me, 0)
        BuildTable()
    End Sub

    ''' <summary>
    ''' Opens the Taetigkeit tab, which is the last of the tab handlers, and rebuilds the table.
    ''' </summary>
    Private Sub serangeselt(sender As Object, e As EventArgs) Handles miTaetigkeit.Click

        Const colOne = CInt(AppGlobals.SelectedTabNames.Taetigkeit)
        PrintHelpers.OpenTabForm(colOne, Me, 0)
        BuildTable()

    End Sub
End Class
