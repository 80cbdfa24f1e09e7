' Maintains the program's databases: it removes a named entry after an access check and a
' confirmation, rebuilds a database file from two templates, migrates a source database into newly
' created server databases, and copies attached document files next to the result. Restore and
' migrate follow the same two-stage path, in which CopyTableData moves data from the source into a
' temporary database and ApplySchemaUpdates then fills the final target from it. FillColumnMap
' supplies the map both stages receive, and its entry count also sizes the shared ProgressForm.
' MigrateDatabase first calls ConfirmAndDeleteEntry, which uses DropDatabaseEntry, and ends with
' ExportAttachments. Files that may still be held open are polled with IsFileInUse in 200 ms steps
' while UI messages keep being pumped.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True when the caller may go on, either because no entry of that name exists or
    ''' because it was removed. Returns False when the user lacks the edit right, answers No, the
    ''' drop is refused, or any exception occurs. The name is matched without regard to case.
    ''' </summary>
    Public Function ConfirmAndDeleteEntry(Bezeichng As String) As Boolean
        Try
            ' Maps each lower-cased key to its stored spelling, so a name given in any case finds
            ' its entry, and HasEditRight and DropDatabaseEntry still receive the exact stored
            ' key. Two stored keys that differ only in case make Add throw, and the Catch then
            ' returns False.
            Dim alleKeys As SortedList(Of String, String) = New SortedList(Of String, String)
            For Each kvp As KeyValuePair(Of String, Integer) In AppGlobals.MenuAccessLevels
                alleKeys.Add(kvp.Key.ToLower, kvp.Key)
            Next
            If alleKeys.Keys.Contains(Bezeichng.ToLower) Then
                ' The access check comes before the confirmation, so a user without the right is
                ' never asked and nothing is changed.
                If Not HasEditRight(alleKeys(Bezeichng.ToLower)) Then
                    MsgBox(ResourceStrings.LookupString(646296), Microsoft.VisualBasic.MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Return False
                Else
                    ' The question wraps the stored spelling of the name between two resource
                    ' strings. Answering No returns False and leaves the entry untouched.
                    If MsgBox(ResourceStrings.LookupString(646588) & alleKeys(Bezeichng.ToLower) & ResourceStrings.LookupString(646557),
                                     Microsoft.VisualBasic.MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = vbNo Then
                        Return False
                    Else
                        ' The caller's result is exactly the drop result, so a refused or failed
                        ' drop also stops the caller.
                        If Not DropDatabaseEntry(alleKeys(Bezeichng.ToLower)) Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End If
            Else
                ' No entry of this name exists, so there is nothing to remove and the caller may
                ' continue.
                Return True
            End If
        Catch ex As Exception
            ' The error is reported through jvErr, and the False result stops the caller.
            ConfirmAndDeleteEntry = False
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Copies the document files referenced by the source database into a folder named after the
    ''' target, and repoints the target's stored paths to that folder. zielPfad serves both as the
    ''' target database name passed to Verbinden and as part of the folder and log file names. Copy
    ''' results and failures are written line by line to a log file.
    ''' </summary>
    Private Sub ExportAttachments(db As DatenbankVerbindung, zielPfad As String)
        Dim rs As DBDaten
        Dim fso As IO.FileStream = Nothing
        Dim streamwrit As IO.StreamWriter = Nothing
        Dim dbr As DatenbankVerbindung = Nothing
        Try
            rs = New DBDaten(db)
            Dim sPfad As String = ""
            ' Only the first row of this query is read. An empty result makes Rows(0) throw, and
            ' the outer Catch reports it without copying anything.
            Dim ok = rs.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            If rs.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)) IsNot DBNull.Value Then
                sPfad = rs.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)).ToString
            End If
            ' A null or empty stored path means there is no attachment location, so the whole
            ' export is skipped.
            If sPfad.Length > 0 Then
                Dim rs_ORName As DBDaten = New DBDaten(db)
                ' The new location is the application directory plus the fragment 112192 plus
                ' zielPfad, so each target gets its own folder.
                Dim pfadZiel As String = DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(112192) & zielPfad
                dbr = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
                dbr.Verbinden(zielPfad, "", False, True, True)
                Dim rs_Ziel As DBDaten = New DBDaten(dbr)
                Dim rs_ziel_cc As DBDaten = New DBDaten(dbr)
                rs_Ziel.HoleDaten(ResourceStrings.LookupString(218251), True, False)
                ' The target's copy of the same setting row now holds the new folder, so the
                ' target looks for documents there and not in the source's folder.
                rs_Ziel.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)) = pfadZiel
                rs_Ziel.Speichern("", Nothing)

                ' The two row counts are summed only to decide whether any folder or log is
                ' created. For example, 0 and 3 rows give 3, and the export runs.
                Dim num As Integer
                rs_ORName.HoleDaten(ResourceStrings.LookupString(110844), True, False)
                num = rs_ORName.Tabelle.Rows.Count
                rs_ORName.HoleDaten(ResourceStrings.LookupString(111090), True, False)
                num += rs_ORName.Tabelle.Rows.Count

                If num > 0 Then
                    If Not Directory.Exists(DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(68179)) Then
                        Directory.CreateDirectory(DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(68179))
                    End If
                    If Not Directory.Exists(pfadZiel) And pfadZiel.Length > 0 Then
                        Directory.CreateDirectory(pfadZiel)
                    End If
                    ' The log is opened in Append mode, so repeated exports to the same target add
                    ' to one log instead of overwriting it. Encoding.Default writes it in the
                    ' system's ANSI code page.
                    fso = IO.File.Open(pfadZiel & ResourceStrings.LookupString(22235) & zielPfad & ResourceStrings.LookupString(646432), FileMode.Append, FileAccess.Write)
                    streamwrit = New StreamWriter(fso, Encoding.Default)
                    streamwrit.WriteLine(ResourceStrings.LookupString(646403) & zielPfad & ResourceStrings.LookupString(639670))

                    ' First document section. Every source row returned here is matched against
                    ' the target rows loaded on the next lines.
                    rs_ORName.HoleDaten(ResourceStrings.LookupString(639636), True, False)
                    If rs_ORName.AnzahlZeilen > 0 Then
                        Dim DokuPfad As String = pfadZiel & ResourceStrings.LookupString(68099)
                        If Not Directory.Exists(DokuPfad) Then
                            Directory.CreateDirectory(DokuPfad)
                        End If
                        streamwrit.WriteLine(ResourceStrings.LookupString(639721))
                        ' The target rows are loaded once and then searched per source row with
                        ' DataTable.Select. Single quotes in the name are doubled because the name
                        ' sits inside a quoted filter literal.
                        rs_ziel_cc.HoleDaten(ResourceStrings.LookupString(639525), True, False)
                        For Each row As DataRow In rs_ORName.Tabelle.Rows
                            Dim arrZiel() As DataRow
                            ' A name without a matching target row is skipped, so the remaining
                            ' files are still copied and rs_ziel_cc is still saved.
                            arrZiel = rs_ziel_cc.Tabelle.Select(ResourceStrings.LookupString(639610) & row(ResourceStrings.LookupString(59691)).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239))
                            If arrZiel.Length = 0 Then Continue For
                            Dim idx As Integer
                            ' Select returns row objects, and IndexOf turns the first match into a
                            ' position so the following lines can address it through Rows. If a
                            ' name occurs more than once, only the first matching row is
                            ' repointed.
                            idx = rs_ziel_cc.Tabelle.Rows.IndexOf(arrZiel(0))
                            ' The folder column is set before ziel is built, so the copy lands in
                            ' the new subfolder.
                            rs_ziel_cc.Tabelle.Rows(idx)(ResourceStrings.LookupString(59683)) = pfadZiel & ResourceStrings.LookupString(68099)
                            Dim quelle As String
                            ' The source file is built from the source row's folder column and its
                            ' 80282 column. The target file is built from the name column 59691,
                            ' so the copy is named after that column.
                            quelle = row(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & row(ResourceStrings.LookupString(80282)).ToString
                            Dim ziel As String
                            ziel = rs_ziel_cc.Tabelle.Rows(idx)(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & rs_ziel_cc.Tabelle.Rows(idx)(ResourceStrings.LookupString(59691)).ToString
                            Try
                                ' File.Copy without an overwrite flag throws if the target file
                                ' already exists, and that case is handled in the Catch like any
                                ' other copy failure.
                                File.Copy(quelle, ziel)
                                streamwrit.WriteLine(ziel)
                            Catch ex As Exception
                                ' The failure is logged between two 29612 fragments, and the row
                                ' is marked deleted so the saved target has no entry for a file
                                ' that was never copied.
                                streamwrit.WriteLine(ResourceStrings.LookupString(29612) & ex.Message & ResourceStrings.LookupString(29612))
                                rs_ziel_cc.Tabelle.Rows(idx).Delete()
                            End Try
                        Next
                        ' A single save writes both the repointed paths and the deletions for this
                        ' section.
                        rs_ziel_cc.Speichern("", Nothing)
                    End If

                    ' Second document section. It repeats the first with other queries and the
                    ' 68213 subfolder, so a change to one loop normally needs the same change in
                    ' the other.
                    rs_ORName.HoleDaten(ResourceStrings.LookupString(639593), True, False)
                    If rs_ORName.AnzahlZeilen > 0 Then
                        Dim DokuPfad As String = pfadZiel & ResourceStrings.LookupString(68213)
                        If Not Directory.Exists(DokuPfad) Then
                            Directory.CreateDirectory(DokuPfad)
                        End If
                        streamwrit.WriteLine(ResourceStrings.LookupString(639918))
                        rs_ziel_cc.HoleDaten(ResourceStrings.LookupString(639972), True, False)
                        For Each row As DataRow In rs_ORName.Tabelle.Rows
                            Dim arrZiel() As DataRow
                            arrZiel = rs_ziel_cc.Tabelle.Select(ResourceStrings.LookupString(639610) & row(ResourceStrings.LookupString(59691)).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239))
                            If arrZiel.Length = 0 Then Continue For
                            Dim idx As Integer
                            idx = rs_ziel_cc.Tabelle.Rows.IndexOf(arrZiel(0))
                            rs_ziel_cc.Tabelle.Rows(idx)(ResourceStrings.LookupString(59683)) = pfadZiel & _
                                ResourceStrings.LookupString(68213)
                            Dim quelle As String
                            quelle = row(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & row(ResourceStrings.LookupString(80282)).ToString
                            Dim ziel As String
                            ziel = rs_ziel_cc.Tabelle.Rows(idx)(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & _
                                rs_ziel_cc.Tabelle.Rows(idx)(ResourceStrings.LookupString(59691)).ToString
                            Try
                                File.Copy(quelle, ziel)
                                streamwrit.WriteLine(ziel)
                            Catch ex As Exception
                                streamwrit.WriteLine(ResourceStrings.LookupString(29612) & ex.Message & ResourceStrings.LookupString(29612))
                                rs_ziel_cc.Tabelle.Rows(idx).Delete()
                            End Try
                        Next
                        rs_ziel_cc.Speichern("", Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The error is reported. Files already copied and rows already saved stay in place.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The writer and stream exist only once the log has been opened. Closing the writer
            ' flushes any buffered log lines before the underlying stream is disposed.
            If Not streamwrit Is Nothing Then
                streamwrit.Close()
                streamwrit.Dispose()
                streamwrit = Nothing
                fso.Dispose()
            End If
            ' The target connection is released on every path, including after an error.
            If dbr IsNot Nothing Then dbr.Trennen()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes two files whose names are pfad plus two fixed suffixes, and skips any file that does
    ''' not exist. Each file is awaited for at most 50 × 200 ms = 10 s and then deleted regardless.
    ''' If it is still locked, File.Delete throws, and with no handler here the exception reaches
    ''' the caller.
    ''' </summary>
    Private Sub DeleteFilesWhenFree(pfad As String)
        Dim Datei As String = pfad & ResourceStrings.LookupString(639801)
        If IO.File.Exists(Datei) Then
            For i As Integer = 1 To 50
                If IsFileInUse(Datei) Then
                    Thread.Sleep(200)
                    ' DoEvents keeps the window repainting and responsive during the wait.
                    Application.DoEvents()
                Else
                    Exit For
                End If
            Next
            IO.File.Delete(Datei)
        End If
        Datei = pfad & ResourceStrings.LookupString(639780)
        If IO.File.Exists(Datei) Then
            For i As Integer = 1 To 50
                If IsFileInUse(Datei) Then
                    Thread.Sleep(200)
                    Application.DoEvents()
                Else
                    Exit For
                End If
            Next
            IO.File.Delete(Datei)
        End If

    End Sub

    ''' <summary>
    ''' Removes a named database entry and its cached access levels. Returns False, after a message,
    ''' when the check query finds rows, and also returns False on any exception.
    ''' </summary>
    Public Function DropDatabaseEntry(Bezeichng As String) As Boolean
        Try
            ' The check query is built from three fragments, the name, and the current user ID.
            ' Any returned row blocks the delete.
            Dim sql As String = ResourceStrings.LookupString(639791)
            sql = sql & ResourceStrings.LookupString(639757)
            sql = sql & ResourceStrings.LookupString(639830) & Bezeichng & ResourceStrings.LookupString(639821) & CStr(JVDB.gSQLAktUserID)
            Dim rs As DBDaten = New DBDaten(AppGlobals.DataConnection)
            rs.HoleDaten(sql, True, False)
            If rs.AnzahlZeilen > 0 Then
                MsgBox(ResourceStrings.LookupString(639140), Microsoft.VisualBasic.MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Return False
            End If
            ' The first command inserts the name unescaped between the same two fragments that
            ' MigrateDatabase uses to remove its temporary databases. The second command doubles
            ' single quotes because the name sits inside a quoted literal there.
            rs.pfcSqlCmd(ResourceStrings.LookupString(639196) & Bezeichng & ResourceStrings.LookupString(14645), False)
            rs.pfcSqlCmd(ResourceStrings.LookupString(639180) & Bezeichng.Replace("'", "''") & ResourceStrings.LookupString(22239), False)
            ' After the caches are refreshed, the name is removed from both access dictionaries by
            ' exact key. For that reason ConfirmAndDeleteEntry passes the stored spelling and not
            ' the user's input.
            RefreshCachedKeys()
            If AppGlobals.MenuAccessLevels.ContainsKey(Bezeichng) Then AppGlobals.MenuAccessLevels.Remove(Bezeichng)
            If AppGlobals.FormAccessLevels.ContainsKey(Bezeichng) Then
                AppGlobals.FormAccessLevels.Remove(Bezeichng)
            End If
            Return True
        Catch ex As Exception
            DropDatabaseEntry = False
            ' jvErr receives the stack trace of the current point, not the exception's trace.
            jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds zielDatei in two stages. Data from db goes into a temporary copy of the transfer
    ''' template, then a fresh copy of the database template is filled from it and compacted.
    ''' Returns True only if every stage completes. A failed stage removes the files it created.
    ''' </summary>
    Public Function RestoreDatabase(db As DatenbankVerbindung, zielDatei As String) As Boolean
        Try
            ' The result starts as True, and each failure path either returns False or sets it to
            ' False.
            RestoreDatabase = True
            ' The temporary file sits next to the target, with a resource suffix appended to the
            ' target's full name.
            Dim tempDatei As String = zielDatei & ResourceStrings.LookupString(639016)
            Dim vorlage As String = Application.StartupPath & ResourceStrings.LookupString(22235) & DatabaseUpdater.TransferTemplate
            Dim startZeit, endZeit As DateTime
            ' The temporary file starts as a copy of the transfer template, so the tables
            ' CopyTableData fills already exist.
            FileCopy(vorlage, tempDatei)
            Dim dbTemp As DatenbankVerbindung = New DatenbankVerbindung(ResourceStrings.LookupString(36317))
            dbTemp.Verbinden(tempDatei, ResourceStrings.LookupString(177854), False, True, True)
            startZeit = Now
            Dim rsQuelle As DBDaten = New DBDaten(db)
            Dim rsTemp As DBDaten = New DBDaten(dbTemp)
            Dim spalten As Dictionary(Of String, String) = New Dictionary(Of String, String)
            FillColumnMap(spalten)
            ' The progress bar's maximum is spalten.Count, 120 with the current FillColumnMap, and
            ' the same count is also shown as text.
            ProgressForm = New Wegweiser.frmProgBar(ResourceStrings.LookupString(639007) & SQLWerte.exCfgSqlInstServername & ResourceStrings.LookupString(22235) & AppGlobals.FDB.Verbindung.Database, ResourceStrings.LookupString(23764), spalten.Count.ToString, spalten.Count)
            ProgressForm.Show()
            ProgressForm.Update()
            ' The temporary database is disconnected before its file is deleted, so its connection
            ' is closed first.
            If Not CopyTableData(rsQuelle, rsTemp, spalten, ProgressForm) Then
                dbTemp.Trennen()
                File.Delete(tempDatei)
                Return False
            End If
            ' The target starts as a copy of the database template and is opened with the same
            ' connection type and 177854 argument as the temporary file.
            FileCopy(Application.StartupPath & ResourceStrings.LookupString(22235) & DatabaseUpdater.DatabaseTemplate, zielDatei)
            Dim dbZiel As DatenbankVerbindung = New DatenbankVerbindung(ResourceStrings.LookupString(36317))
            dbZiel.Verbinden(zielDatei, ResourceStrings.LookupString(177854), False, True, True)
            ' The temporary database is disconnected before ApplySchemaUpdates reads it by file
            ' name. The loop then waits at most 50 × 200 ms = 10 s for its file to become free.
            dbTemp.Trennen()
            Dim rsZiel, rsZielCmd As DBDaten
            For i As Integer = 1 To 50
                If IsFileInUse(tempDatei) Then
                    Thread.Sleep(200)
                    Application.DoEvents()
                Else
                    Exit For
                End If
            Next
            rsZiel = New DBDaten(dbZiel)
            rsZielCmd = New DBDaten(dbZiel)
            ' The same bar is reused for the second stage with the same maximum.
            ProgressForm.reset(ResourceStrings.LookupString(23764), spalten.Count)
            ' On failure both files are deleted, so no half-built database remains. Exit Function
            ' returns the False set just before it.
            If Not ApplySchemaUpdates(rsZiel, rsZielCmd, tempDatei, spalten, ProgressForm) Then
                RestoreDatabase = False
                dbZiel.Trennen()
                File.Delete(tempDatei)
                File.Delete(zielDatei)
                ProgressForm.Close()
                Exit Function
            End If
            ' The target is compacted and disconnected before the waits: at most 35 × 200 ms = 7 s
            ' for the temporary file and 50 × 200 ms = 10 s for the target.
            CompactDatabase(dbZiel, False)
            dbZiel.Trennen()
            For i As Integer = 1 To 35
                If IsFileInUse(tempDatei) Then
                    Thread.Sleep(200)
                    Application.DoEvents()
                Else
                    Exit For
                End If
            Next
            For i As Integer = 1 To 50
                If IsFileInUse(zielDatei) Then
                    Thread.Sleep(200)
                    Application.DoEvents()
                Else
                    Exit For
                End If
            Next
            ' If the temporary file is still locked after the waits, Delete throws, and the Catch
            ' returns False even though the target was already built.
            File.Delete(tempDatei)
            RestoreDatabase = True
            endZeit = Now
            MsgBox(ResourceStrings.LookupString(638979))
        Catch ex As Exception
            jvErr(ex, True, "", "", False, Environment.StackTrace)
            RestoreDatabase = False
        Finally
            ' The Visible check skips a form already closed by the failure path above.
            If ProgressForm IsNot Nothing AndAlso ProgressForm.Visible Then ProgressForm.Close()
        End Try
    End Function

    ''' <summary>
    ''' Copies db into a new server database called Bezeichng, through a temporary database named
    ''' Bezeichng plus a suffix. Any existing entry of that name is removed first. Then the result
    ''' is registered and attachments are exported. Returns True only when every step, registration
    ''' included, succeeds.
    ''' </summary>
    Public Function MigrateDatabase(db As DatenbankVerbindung, Bezeichng As String) As Boolean
        ' erfolg becomes the result only at the end. Every Return or Exit Function above that
        ' point leaves earlier, so those paths return the default False.
        Dim erfolg As Boolean = True
        Dim dbTemp As DatenbankVerbindung = Nothing
        Dim dbZiel As DatenbankVerbindung = Nothing
        Dim tempName As String = ""
        Try
            ' A negative current user ID stops the migration before anything is changed.
            If JVDB.gSQLAktUserID < 0 Then
                Return False
            End If
            ' An existing entry of the same name is removed first, with the user's confirmation.
            ' Declining or a failed removal stops the migration.
            If Not ConfirmAndDeleteEntry(Bezeichng) Then
                Return False
            End If
            Dim startZeit, endZeit As DateTime
            ' DBEinfuegenOhne creates the temporary server database that dbTemp connects to by
            ' name.
            tempName = Bezeichng & ResourceStrings.LookupString(639016)
            If Not SQLManagZugriffe.DBEinfuegenOhne(tempName) Then
                Return False
            End If
            dbTemp = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
            dbTemp.Verbinden(tempName, "", False, True, True)
            startZeit = Now
            Dim rsCmd As DBDaten = New DBDaten(AppGlobals.DataConnection)
            Dim rsQuelle As DBDaten = New DBDaten(db)
            Dim rsTemp As DBDaten = New DBDaten(dbTemp)
            Dim spalten As Dictionary(Of String, String) = New Dictionary(Of String, String)
            FillColumnMap(spalten)
            ProgressForm = New Wegweiser.frmProgBar(ResourceStrings.LookupString(639415) & db.Verbindung.DataSource, ResourceStrings.LookupString(23764), spalten.Count.ToString, spalten.Count)
            ProgressForm.Show()
            ProgressForm.Update()
            ' On a copy failure the temporary database is disconnected and then dropped through
            ' the main connection, and the Finally closes the form.
            If Not CopyTableData(rsQuelle, rsTemp, spalten, ProgressForm) Then
                erfolg = False
                dbTemp.Trennen()
                rsCmd.pfcSqlCmd(ResourceStrings.LookupString(639196) & tempName & ResourceStrings.LookupString(14645), False)
                Exit Function
            End If
            ' If the target cannot be created, the temporary database is dropped and the function
            ' returns False.
            If Not SQLManagZugriffe.DBEinfuegen(Bezeichng) Then
                dbTemp.Trennen()
                rsCmd.pfcSqlCmd(ResourceStrings.LookupString(639196) & tempName & ResourceStrings.LookupString(14645), False)
                Exit Function
            End If
            dbZiel = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
            dbZiel.Verbinden(Bezeichng, "", False, True, True)
            Dim rsZiel As DBDaten = New DBDaten(dbZiel)
            Dim rsZielCmd As DBDaten = New DBDaten(dbZiel)
            ProgressForm.reset(ResourceStrings.LookupString(23764), spalten.Count)
            ' On failure both the temporary and the target databases are dropped, each after its
            ' own connection is closed.
            If Not ApplySchemaUpdates(rsZiel, rsZielCmd, tempName, spalten, ProgressForm) Then
                erfolg = False
                dbTemp.Trennen()
                rsCmd.pfcSqlCmd(ResourceStrings.LookupString(639196) & tempName & ResourceStrings.LookupString(14645), False)
                dbZiel.Trennen()
                rsCmd.pfcSqlCmd(ResourceStrings.LookupString(639196) & Bezeichng & ResourceStrings.LookupString(14645), False)
                ProgressForm.Close()
                Exit Function
            End If
            dbTemp.Trennen()
            dbZiel.Trennen()
            ' A registration failure only marks the result False. The temporary drop, the
            ' attachment export and the completion message still happen.
            If Not InsertAndRegister(Bezeichng) Then erfolg = False
            rsCmd.pfcSqlCmd(ResourceStrings.LookupString(639196) & tempName & ResourceStrings.LookupString(14645), False)
            ' Attachments come last, because ExportAttachments connects to the new target by name
            ' and repoints its stored paths.
            ExportAttachments(db, Bezeichng)
            endZeit = Now
            MsgBox(ResourceStrings.LookupString(639419))
        Catch ex As Exception
            jvErr(ex, True, "", "", False, Environment.StackTrace)
            erfolg = False
            ' Only connections still open are closed. The temporary database is dropped only if
            ' its connection was still open, and the target database is not dropped on this path.
            If dbZiel IsNot Nothing AndAlso dbZiel.IstVerbunden Then dbZiel.Trennen()
            If dbTemp IsNot Nothing AndAlso dbTemp.IstVerbunden Then
                dbTemp.Trennen()
                Dim rsDrop As DBDaten = New DBDaten(AppGlobals.DataConnection)
                rsDrop.pfcSqlCmd(ResourceStrings.LookupString(639196) & tempName & ResourceStrings.LookupString(14645), False)
            End If
        Finally
            ' The progress form is closed on every exit, including the early Exit Function paths.
            If ProgressForm IsNot Nothing Then ProgressForm.Close()
        End Try
        MigrateDatabase = erfolg
    End Function

    ''' <summary>
    ''' Fills spalten with 120 fixed pairs of resource strings. The map is handed to both
    ''' CopyTableData and ApplySchemaUpdates, and its count sets the progress range in
    ''' RestoreDatabase and MigrateDatabase, so each added pair affects both stages and both bars.
    ''' Keys must be unique, because Dictionary.Add throws on a duplicate, while values may repeat.
    ''' </summary>
    Private Sub FillColumnMap(ByRef spalten As Dictionary(Of String, String))
        ' Only under an attached debugger, and only when the assembly's major version is above 26,
        ' a debug line and a message box appear before filling. Normal runs go straight to the Add
        ' calls.
        If Debugger.IsAttached Then
            If My.Application.Info.Version.Major > 26 Then
                Debug.Print(ResourceStrings.LookupString(639477))
                MsgBox(ResourceStrings.LookupString(639274))
            End If
        End If
        spalten.Add(ResourceStrings.LookupString(78720), ResourceStrings.LookupString(93992))
        spalten.Add(ResourceStrings.LookupString(213664), ResourceStrings.LookupString(35154))
        spalten.Add(ResourceStrings.LookupString(576044), ResourceStrings.LookupString(576016))
        spalten.Add(ResourceStrings.LookupString(402732), ResourceStrings.LookupString(36908))
        spalten.Add(ResourceStrings.LookupString(576003), ResourceStrings.LookupString(36977))
        spalten.Add(ResourceStrings.LookupString(407353), ResourceStrings.LookupString(92148))
        spalten.Add(ResourceStrings.LookupString(407328), ResourceStrings.LookupString(92025))
        spalten.Add(ResourceStrings.LookupString(407312), ResourceStrings.LookupString(91357))
        spalten.Add(ResourceStrings.LookupString(576097), ResourceStrings.LookupString(85257))
        ' Three consecutive keys share the value 85257, so a value does not identify a single key.
        spalten.Add(ResourceStrings.LookupString(576094), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(576123), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(576119), ResourceStrings.LookupString(92355))
        spalten.Add(ResourceStrings.LookupString(92523), ResourceStrings.LookupString(456187))
        spalten.Add(ResourceStrings.LookupString(92180), ResourceStrings.LookupString(448497))
        spalten.Add(ResourceStrings.LookupString(576453), ResourceStrings.LookupString(44659))
        spalten.Add(ResourceStrings.LookupString(186345), ResourceStrings.LookupString(44974))
        spalten.Add(ResourceStrings.LookupString(576419), ResourceStrings.LookupString(37623))
        spalten.Add(ResourceStrings.LookupString(576477), ResourceStrings.LookupString(36576))
        spalten.Add(ResourceStrings.LookupString(639329), ResourceStrings.LookupString(60524))
        spalten.Add(ResourceStrings.LookupString(576486), ResourceStrings.LookupString(639336))
        spalten.Add(ResourceStrings.LookupString(576471), ResourceStrings.LookupString(639336))
        spalten.Add(ResourceStrings.LookupString(437311), ResourceStrings.LookupString(639336))
        spalten.Add(ResourceStrings.LookupString(187201), ResourceStrings.LookupString(70016))
        spalten.Add(ResourceStrings.LookupString(444645), ResourceStrings.LookupString(47103))
        spalten.Add(ResourceStrings.LookupString(444652), ResourceStrings.LookupString(95363))
        spalten.Add(ResourceStrings.LookupString(437468), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(444636), ResourceStrings.LookupString(59192))
        spalten.Add(ResourceStrings.LookupString(437448), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(576413), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(576388), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(639316), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(81541), ResourceStrings.LookupString(1777))
        spalten.Add(ResourceStrings.LookupString(80335), ResourceStrings.LookupString(241406))
        spalten.Add(ResourceStrings.LookupString(321369), ResourceStrings.LookupString(321346))
        spalten.Add(ResourceStrings.LookupString(213376), ResourceStrings.LookupString(52189))
        spalten.Add(ResourceStrings.LookupString(573683), ResourceStrings.LookupString(575555))
        spalten.Add(ResourceStrings.LookupString(639321), ResourceStrings.LookupString(575573))
        spalten.Add(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(14053))
        spalten.Add(ResourceStrings.LookupString(80345), ResourceStrings.LookupString(49221))
        spalten.Add(ResourceStrings.LookupString(321403), ResourceStrings.LookupString(321380))
        spalten.Add(ResourceStrings.LookupString(321396), ResourceStrings.LookupString(326212))
        spalten.Add(ResourceStrings.LookupString(12573), ResourceStrings.LookupString(54450))
        spalten.Add(ResourceStrings.LookupString(295181), ResourceStrings.LookupString(81014))
        spalten.Add(ResourceStrings.LookupString(390661), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(80154), ResourceStrings.LookupString(369892))
        spalten.Add(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(79908))
        spalten.Add(ResourceStrings.LookupString(576383), ResourceStrings.LookupString(369979))
        spalten.Add(ResourceStrings.LookupString(228875), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(581041), ResourceStrings.LookupString(575641))
        spalten.Add(ResourceStrings.LookupString(321353), ResourceStrings.LookupString(320702))
        spalten.Add(ResourceStrings.LookupString(476036), ResourceStrings.LookupString(325323))
        spalten.Add(ResourceStrings.LookupString(486697), ResourceStrings.LookupString(487012))
        spalten.Add(ResourceStrings.LookupString(149073), ResourceStrings.LookupString(149081))
        spalten.Add(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(325182))
        spalten.Add(ResourceStrings.LookupString(639297), ResourceStrings.LookupString(478680))
        spalten.Add(ResourceStrings.LookupString(80254), ResourceStrings.LookupString(105929))
        spalten.Add(ResourceStrings.LookupString(640693), ResourceStrings.LookupString(102616))
        spalten.Add(ResourceStrings.LookupString(106476), ResourceStrings.LookupString(640677))
        spalten.Add(ResourceStrings.LookupString(640686), ResourceStrings.LookupString(332773))
        spalten.Add(ResourceStrings.LookupString(162720), ResourceStrings.LookupString(14056))
        spalten.Add(ResourceStrings.LookupString(640657), ResourceStrings.LookupString(161066))
        spalten.Add(ResourceStrings.LookupString(640644), ResourceStrings.LookupString(10198))
        spalten.Add(ResourceStrings.LookupString(640753), ResourceStrings.LookupString(10198))
        spalten.Add(ResourceStrings.LookupString(640739), ResourceStrings.LookupString(10198))
        spalten.Add(ResourceStrings.LookupString(558064), ResourceStrings.LookupString(40357))
        spalten.Add(ResourceStrings.LookupString(80238), ResourceStrings.LookupString(640721))
        spalten.Add(ResourceStrings.LookupString(640729), ResourceStrings.LookupString(566592))
        spalten.Add(ResourceStrings.LookupString(640714), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(9679), ResourceStrings.LookupString(166312))
        spalten.Add(ResourceStrings.LookupString(11740), ResourceStrings.LookupString(166312))
        spalten.Add(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(49557))
        spalten.Add(ResourceStrings.LookupString(640574), ResourceStrings.LookupString(640550))
        spalten.Add(ResourceStrings.LookupString(152346), ResourceStrings.LookupString(1092))
        spalten.Add(ResourceStrings.LookupString(14894), ResourceStrings.LookupString(14864))
        spalten.Add(ResourceStrings.LookupString(152416), ResourceStrings.LookupString(151775))
        ' The value 227 recurs for many keys throughout the list.
        spalten.Add(ResourceStrings.LookupString(2860), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640545), ResourceStrings.LookupString(640533))
        spalten.Add(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071))
        spalten.Add(ResourceStrings.LookupString(321387), ResourceStrings.LookupString(321363))
        spalten.Add(ResourceStrings.LookupString(640536), ResourceStrings.LookupString(54418))
        spalten.Add(ResourceStrings.LookupString(640521), ResourceStrings.LookupString(81239))
        spalten.Add(ResourceStrings.LookupString(640614), ResourceStrings.LookupString(467012))
        spalten.Add(ResourceStrings.LookupString(640593), ResourceStrings.LookupString(640578))
        spalten.Add(ResourceStrings.LookupString(640947), ResourceStrings.LookupString(640938))
        spalten.Add(ResourceStrings.LookupString(640922), ResourceStrings.LookupString(641012))
        spalten.Add(ResourceStrings.LookupString(640996), ResourceStrings.LookupString(640989))
        spalten.Add(ResourceStrings.LookupString(199825), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640974), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640827), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640809), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640793), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(1138), ResourceStrings.LookupString(1092))
        spalten.Add(ResourceStrings.LookupString(1036), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640880), ResourceStrings.LookupString(640867))
        spalten.Add(ResourceStrings.LookupString(186332), ResourceStrings.LookupString(47103))
        spalten.Add(ResourceStrings.LookupString(186304), ResourceStrings.LookupString(95363))
        spalten.Add(ResourceStrings.LookupString(186173), ResourceStrings.LookupString(59192))
        spalten.Add(ResourceStrings.LookupString(640855), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(640860), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(640832), ResourceStrings.LookupString(85257))
        spalten.Add(ResourceStrings.LookupString(640179), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640165), ResourceStrings.LookupString(640160))
        spalten.Add(ResourceStrings.LookupString(640169), ResourceStrings.LookupString(110165))
        spalten.Add(ResourceStrings.LookupString(640146), ResourceStrings.LookupString(110165))
        spalten.Add(ResourceStrings.LookupString(640135), ResourceStrings.LookupString(640245))
        spalten.Add(ResourceStrings.LookupString(640252), ResourceStrings.LookupString(78675))
        spalten.Add(ResourceStrings.LookupString(640224), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(575812), ResourceStrings.LookupString(640212))
        spalten.Add(ResourceStrings.LookupString(640209), ResourceStrings.LookupString(640207))
        spalten.Add(ResourceStrings.LookupString(640052), ResourceStrings.LookupString(640032))
        spalten.Add(ResourceStrings.LookupString(640016), ResourceStrings.LookupString(640003))
        spalten.Add(ResourceStrings.LookupString(576289), ResourceStrings.LookupString(297812))
        spalten.Add(ResourceStrings.LookupString(151092), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640011), ResourceStrings.LookupString(65337))
        spalten.Add(ResourceStrings.LookupString(640113), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(573699), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640103), ResourceStrings.LookupString(65169))
        spalten.Add(ResourceStrings.LookupString(573705), ResourceStrings.LookupString(227))
        spalten.Add(ResourceStrings.LookupString(640106), ResourceStrings.LookupString(640090))
        ' Last pair. spalten now holds 120 entries, so both stages in both callers count to 120.
        spalten.Add(ResourceStrings.LookupString(640079), ResourceStrings.LookupString(85257))
    End Sub

End Module
