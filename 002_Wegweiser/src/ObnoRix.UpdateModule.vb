Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Runs the migration commands in groups, and each group starts only if ok is True. Inside a
    ''' group every result is assigned to ok, so only the last command's result decides whether the
    ''' next group runs; for example, the first command's result is overwritten by the second before
    ''' any check. After the commands, it stamps the first row of table 218251 and returns what
    ''' RunMaintenanceScript(False) reports.
    ''' </summary>
    Public Function ApplyMigrations() As Boolean

        Dim rc As Boolean = True
        Dim ok As Boolean
        Dim sqlText As String = ""
        Dim athz As String

        ok = rc

        ' One DBDaten wrapper over the shared FDB connection is reused for every command and for
        ' the final row edit.
        Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
        Try

            ok = db.pfcSqlCmd(ResourceStrings.LookupString(653602), False)

            ok = db.pfcSqlCmd(ResourceStrings.LookupString(653672), False)

            If ok = True Then ok = db.pfcSqlCmd(ResourceStrings.LookupString(655001), False)

            If ok = True Then
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(655049), False)
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(654856), False)
            End If

            If ok = True Then
                ' Runs two commands per table name, each built as a shared prefix, the table name
                ' and one of two suffixes. An empty TableNames leaves ok unchanged, and only the
                ' last table's second command decides whether the next group runs.
                For Each athz In DatabaseUpdater.TableNames
                    ok = db.pfcSqlCmd(ResourceStrings.LookupString(655285) & athz & ResourceStrings.LookupString(655265), False)
                    ok = db.pfcSqlCmd(ResourceStrings.LookupString(655285) & athz & ResourceStrings.LookupString(655242), False)
                Next
            End If
            If ok = True Then
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(655319), False)
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(655129), False)
            End If

            If ok = True Then
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(655183), False)
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(654581), False)
                ok = db.pfcSqlCmd(ResourceStrings.LookupString(654375), False)

            End If
            If ok = True Then
                ' Rows(0) is indexed without a count check, so an empty table throws here and the
                ' Catch turns the result into False. The row receives a fixed string, today's date
                ' in the current culture's short format, and an empty third field.
                db.HoleDaten(ResourceStrings.LookupString(218251), True, False)
                db.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(654421)
                db.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString
                db.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""
                db.Speichern("", Nothing)
            End If


            ' Exit Try jumps past End Try, so a failed migration returns False without running
            ' RunMaintenanceScript.
            If ok = False Then Exit Try

            ' The script's result replaces ok, so successful migration commands followed by a
            ' failing script still return False.
            ok = RunMaintenanceScript(False)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ok = False
        End Try

        Return (ok)

    End Function
    ''' <summary>
    ''' Recreates a target table by SQL and fills it from a delimited text file below the
    ''' application's startup folder, one row per line. rc holds the result of the second command.
    ''' An exception thrown later, such as from a short line, is logged but leaves rc as it was, so
    ''' the function can return True after a partial import.
    ''' </summary>
    Private Function ImportCsvRows() As Boolean

        Dim rc As Boolean = False

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sql As String

            ' Any exception from this first command is swallowed by the inner Try, so the import
            ' continues; only the second command's result gates the file read.
            Try
                db.pfcSqlCmd(ResourceStrings.LookupString(654429), True)
            Catch ex As Exception
            End Try

            sql = ResourceStrings.LookupString(654775)
            rc = db.pfcSqlCmd(sql, True)


            If rc = True Then
                Dim altStartPath As String = Application.StartupPath & ResourceStrings.LookupString(579877)
                Dim dirstr As String = altStartPath & ResourceStrings.LookupString(647791)
                Dim sr As System.IO.StreamReader = Nothing
                Dim fs As System.IO.FileStream = Nothing
                Dim zeile As String
                Dim dta() As String
                Dim dtr As System.Data.DataRow

                ' Loads the table whose DataTable receives the new rows; each line's row is added
                ' to db.Tabelle and then saved.
                db.HoleDaten(ResourceStrings.LookupString(647768), True, False)

                fs = System.IO.File.Open(dirstr.ToString, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' Encoding.Default depends on the runtime; on .NET Framework it is the system's
                ' ANSI code page, so non-ASCII text depends on the machine's settings.
                sr = New System.IO.StreamReader(fs, System.Text.Encoding.Default)
                Do Until sr.EndOfStream

                    zeile = sr.ReadLine

                    ' Field 0 of each split line is skipped and fields 1 to 5 fill five columns,
                    ' so every line needs at least six fields. A shorter line, including an empty
                    ' one, throws IndexOutOfRangeException and ends the import through the Catch.
                    dta = Split(zeile, ResourceStrings.LookupString(19217))

                    dtr = db.Tabelle.Rows.Add


                    dtr(ResourceStrings.LookupString(110503)) = dta(1)
                    dtr(ResourceStrings.LookupString(110487)) = dta(2)
                    dtr(ResourceStrings.LookupString(121164)) = dta(3)
                    dtr(ResourceStrings.LookupString(110491)) = dta(4)
                    dtr(ResourceStrings.LookupString(122547)) = dta(5)

                    ' Saving after every line means rows written before a failing line stay in the
                    ' table.
                    db.Speichern("", Nothing)

                Loop

            End If

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
        Return (rc)
    End Function
    ''' <summary>
    ''' Runs a fixed list of schema commands whose results are ignored, so a failing command does
    ''' not stop the ones after it; only an exception reaching this Try aborts the sequence. It then
    ''' adds a column to table 218251 when that column is missing. Next it sets an auto-increment
    ''' property through EnableAutoIncrementColumns and stamps the first row with a fixed string and
    ''' today's date.
    ''' </summary>
    Public Function RepairDatabaseSchema() As Boolean


        Try


            Dim strSQL As String
            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim s1 As New lorreVel.DBDaten(AppGlobals.FDB)

            db.pfcSqlCmd(ResourceStrings.LookupString(648127), False)

            db.pfcSqlCmd(ResourceStrings.LookupString(648180), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(648141), False)

            db.pfcSqlCmd(ResourceStrings.LookupString(647952), False)

            strSQL = ResourceStrings.LookupString(648035)
            db.pfcSqlCmd(strSQL, False)

            db.pfcSqlCmd(ResourceStrings.LookupString(647334), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(647420), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(647218), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(647173), False)
            db.pfcSqlCmd(ResourceStrings.LookupString(647249), False)

            ' This first load only inspects the column set. The second load, after the schema
            ' steps, gives a fresh DataTable that reflects them before row 0 is written.
            db.HoleDaten(ResourceStrings.LookupString(218251), True, False)

            If db.Tabelle.Columns.Contains(ResourceStrings.LookupString(601094)) = False Then

                db.pfcSqlCmd(ResourceStrings.LookupString(590913), False)
            End If


            ' Returns at once when DatabaseUpdater.AlreadyResolved is True. Failures inside its
            ' Try are logged there and do not stop the stamp that follows.
            EnableAutoIncrementColumns()

            db.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(647593)
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString
            db.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""

            db.Speichern("", Nothing)

            Return True

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Copies warnOrdner over datP when the two strings differ, makes sure FDB is connected, runs
    ''' the maintenance script and records the restore in the first row of table 218251.
    ''' Object.Equals compares the paths as exact, case-sensitive strings, so two spellings of one
    ''' path count as different. When the paths are equal and FDB is already connected, FDB stays on
    ''' whatever file it has open.
    ''' </summary>
    Public Function RestoreFromBackup(ByVal datP As String, ByVal warnOrdner As String) As Boolean

        Dim rc As Boolean = False

        Try

            If Not Object.Equals(warnOrdner, datP) Then

                ' FDB is disconnected first so the target file is not held open by it while
                ' FileCopy writes over it.
                If AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Trennen()
                FileCopy(warnOrdner, datP)

            End If

            If Not AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Verbinden(datP, ResourceStrings.LookupString(177854), False, True, False)

            ' RunMaintenanceScript's result is discarded; the function reports True as long as no
            ' exception reaches the Catch.
            Call RunMaintenanceScript(False)

            Dim sww As New lorreVel.DBDaten(AppGlobals.FDB)
            sww.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(647570)
            ' Order matters here: the current value of field 496959 is copied into 614602 before
            ' 496959 is overwritten with a fixed string. For example, a row holding a date in
            ' 496959 ends with that date in 614602.
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959))
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = ResourceStrings.LookupString(647579)
            sww.Speichern("", Nothing)

            rc = True

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return (rc)

    End Function
    ''' <summary>
    ''' Uses the same copy-and-connect sequence as RestoreFromBackup but without the maintenance
    ''' script. It only rewrites the first row of table 218251 with its own fixed strings, again
    ''' moving the earlier 496959 value into 614602 first.
    ''' </summary>
    Public Function ApplyDatabaseCopy(ByVal datP As String, ByVal warnOrdner As String) As Boolean

        Dim rc As Boolean = False

        Try

            If Not Object.Equals(warnOrdner, datP) Then

                If AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Trennen()
                FileCopy(warnOrdner, datP)

            End If

            If Not AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Verbinden(datP, ResourceStrings.LookupString(177854), False, True, False)


            Dim sww As New lorreVel.DBDaten(AppGlobals.FDB)
            sww.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(647552)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959))
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = ResourceStrings.LookupString(647561)
            sww.Speichern("", Nothing)


            rc = True

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return (rc)

    End Function
    ''' <summary>
    ''' After the usual copy and connect, runs two commands whose results are ignored, then stamps
    ''' the first row the same way as ApplyDatabaseCopy with a different pair of fixed strings.
    ''' </summary>
    Public Function PrepareLegacyDatabase(ByVal datP As String, ByVal warnOrdner As String) As Boolean

        Dim rc As Boolean = False

        Try

            If Not Object.Equals(warnOrdner, datP) Then

                If AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Trennen()
                FileCopy(warnOrdner, datP)

            End If

            If Not AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Verbinden(datP, ResourceStrings.LookupString(177854), False, True, False)
            Dim v As String = ""

            Dim sww As New lorreVel.DBDaten(AppGlobals.FDB)

            sww.pfcSqlCmd(ResourceStrings.LookupString(647678), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(647616), False)

            sww.Speichern("", Nothing)

            sww.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(647453)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959))
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = ResourceStrings.LookupString(647430)
            sww.Speichern("", Nothing)


            rc = True

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return (rc)

    End Function
    ''' <summary>
    ''' Runs no commands: after the copy and connect it only shifts field 496959 into 614602 and
    ''' writes new fixed values, so it records a state without changing structure.
    ''' </summary>
    Public Function StampDatabaseVersion(ByVal datP As String, ByVal warnOrdner As String) As Boolean

        Dim rc As Boolean = False

        Try

            If Not Object.Equals(warnOrdner, datP) Then

                If AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Trennen()
                FileCopy(warnOrdner, datP)

            End If

            If Not AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Verbinden(datP, ResourceStrings.LookupString(177854), False, True, False)
            Dim v As String = ""

            Dim sww As New lorreVel.DBDaten(AppGlobals.FDB)

            sww.HoleDaten(ResourceStrings.LookupString(218251), True, False)

            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(647435)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959))
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = ResourceStrings.LookupString(647540)
            sww.Speichern("", Nothing)


            rc = True

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

        Return (rc)

    End Function
    ''' <summary>
    ''' Performs copy and connect, then a fixed sequence of commands with ignored results, a
    ''' conditional column addition, the auto-increment step and a stamp with today's date. It
    ''' shares several command keys with RepairDatabaseSchema but adds the missing column with a
    ''' different command and stamps a different fixed string.
    ''' </summary>
    Public Function UpgradeDatabaseFile(ByVal datP As String, ByVal warnOrdner As String) As Boolean

        Dim rc As Boolean = False

        Try

            If Not Object.Equals(warnOrdner, datP) Then

                If AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Trennen()
                FileCopy(warnOrdner, datP)

            End If

            If Not AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Verbinden(datP, ResourceStrings.LookupString(177854), False, True, False)

            Dim swd As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sww As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sql As String

            sww.pfcSqlCmd(ResourceStrings.LookupString(647545), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(648894), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(648141), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(647952), False)
            sql = ResourceStrings.LookupString(648846)
            sww.pfcSqlCmd(sql, False)

            sww.pfcSqlCmd(ResourceStrings.LookupString(648921), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(648747), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(648807), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(647218), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(649139), False)
            sww.pfcSqlCmd(ResourceStrings.LookupString(649088), False)


            sww.HoleDaten(ResourceStrings.LookupString(218251), True, False)

            ' The test reads the freshly loaded table; when the column already exists no command
            ' runs, so repeating the upgrade does not try to add it twice.
            If sww.Tabelle.Columns.Contains(ResourceStrings.LookupString(601094)) = False Then sww.pfcSqlCmd(ResourceStrings.LookupString(601088), False)


            EnableAutoIncrementColumns()

            sww.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(649181)
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString
            sww.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""
            sww.Speichern("", Nothing)

            rc = True

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

            ' Returns False straight from the Catch; rc becomes True only after the stamp is
            ' saved.
            Return (False)

        End Try

        Return (rc)

    End Function
    ''' <summary>
    ''' Runs a long fixed series of data commands, a row-by-row update on one table, and two
    ''' commands that run only when a given column exists. It then stamps the first row of table
    ''' 218251, moving the previous 21859 value into 356868. The Do ... Exit Do wraps the body in a
    ''' block that runs exactly once. Command results are ignored, and only an exception returns
    ''' False.
    ''' </summary>
    Public Function NormalizeTableData() As Boolean

        Dim sql As String

        Try

            Dim rc As Boolean = False
            Dim s1 As New lorreVel.DBDaten(AppGlobals.FDB)

            sql = ResourceStrings.LookupString(649158)
            s1.pfcSqlCmd(sql, False)

            ' Runs after the first command and before the rest, so the later commands see the data
            ' as left by RemoveNonNumericEntries.
            RemoveNonNumericEntries()

            Do

                sql = ResourceStrings.LookupString(604134)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(604110)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(603920)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(604024)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(603982)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(603281)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(649005)
                s1.pfcSqlCmd(sql, False)
                sql = ResourceStrings.LookupString(649056)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(648353)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(648417)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(648225)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(648310)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(648265)
                s1.pfcSqlCmd(sql, False)

                s1.pfcSqlCmd(ResourceStrings.LookupString(648584), False)

                sql = ResourceStrings.LookupString(648644)
                s1.pfcSqlCmd(sql, False)

                Dim sw As New lorreVel.DBDaten(AppGlobals.FDB)
                Dim dtr As DataRow

                ' Uses its own wrapper sw while s1 keeps issuing commands. Rows whose field 80362
                ' text starts with a fixed prefix get field 34775 set to a fixed value, and all
                ' changes are written by the single Speichern after the loop.
                sw.HoleDaten(ResourceStrings.LookupString(228619), True, False)

                For Each dtr In sw.Tabelle.Rows
                    If dtr(ResourceStrings.LookupString(80362)).ToString.StartsWith(ResourceStrings.LookupString(604816)) Then
                        dtr(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(102165)
                    End If
                Next
                sw.Speichern("", Nothing)

                ' The column test reads sw's in-memory table as loaded above, not the schema after
                ' the commands that follow.
                If sw.Tabelle.Columns.Contains(ResourceStrings.LookupString(654243)) Then

                    sql = ResourceStrings.LookupString(648452)
                    s1.pfcSqlCmd(sql, False)

                End If

                s1.pfcSqlCmd(ResourceStrings.LookupString(648559), False)

                s1.pfcSqlCmd(ResourceStrings.LookupString(649910), False)

                s1.pfcSqlCmd(ResourceStrings.LookupString(649869), False)
                s1.pfcSqlCmd(ResourceStrings.LookupString(649947), False)

                s1.pfcSqlCmd(ResourceStrings.LookupString(649773), False)

                s1.pfcSqlCmd(ResourceStrings.LookupString(649815), False)

                s1.pfcSqlCmd(ResourceStrings.LookupString(605133), False)


                sql = ResourceStrings.LookupString(650156)
                s1.pfcSqlCmd(sql, False)
                sql = ResourceStrings.LookupString(649300)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(650788)
                s1.pfcSqlCmd(sql, False)
                sql = ResourceStrings.LookupString(650646)
                s1.pfcSqlCmd(sql, False)

                sql = ResourceStrings.LookupString(643662)
                s1.pfcSqlCmd(sql, False)
                sql = ResourceStrings.LookupString(643186)
                s1.pfcSqlCmd(sql, False)

                ' Each of these three commands is built from two lookup strings joined without a
                ' separator, so any needed space must already be inside one of the parts.
                sql = ResourceStrings.LookupString(644849)
                sql = sql & ResourceStrings.LookupString(644724)
                s1.pfcSqlCmd(sql, False)
                sql = ResourceStrings.LookupString(645042)
                sql = sql & ResourceStrings.LookupString(644902)
                s1.pfcSqlCmd(sql, False)
                sql = ResourceStrings.LookupString(644987)
                sql = sql & ResourceStrings.LookupString(644304)
                s1.pfcSqlCmd(sql, False)


                ' Loading into s1 replaces its current table; the column test on it then decides
                ' whether one more command runs.
                s1.HoleDaten(ResourceStrings.LookupString(46420), True, False)
                If s1.Tabelle.Columns.Contains(ResourceStrings.LookupString(534444)) = True Then

                    sql = ResourceStrings.LookupString(615710)
                    s1.pfcSqlCmd(sql, False)

                End If


                ' This last load into s1 is the table that the Speichern after the block writes
                ' back.
                s1.HoleDaten(ResourceStrings.LookupString(218251), True, False)
                ' Field 21859's current value is copied into 356868 before 21859 is overwritten,
                ' so the previous stamp survives one update. Field 496959 gets today's short date
                ' and 614602 is cleared.
                s1.Tabelle.Rows(0)(ResourceStrings.LookupString(356868)) = s1.Tabelle.Rows(0)(ResourceStrings.LookupString(21859))
                s1.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(644117)
                s1.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString
                s1.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""

                Exit Do
            Loop

            ' Writes the edited first row of table 218251; nothing earlier saves it, so an
            ' exception before this point leaves the row unchanged.
            s1.Speichern("", Nothing)

            rc = True

            Return (rc)

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

            Return (False)

        End Try

    End Function

    ''' <summary>
    ''' Does nothing when DatabaseUpdater.AlreadyResolved is True or datP is empty. Otherwise it
    ''' connects FDB if needed and opens a second ADODB connection from FDB's connection name. It
    ''' then sets an ADOX property on one column of table 80238 to True and closes that connection.
    ''' It ends by disconnecting FDB whenever FDB is connected, including when it was connected
    ''' before the call, so callers must reconnect before further DBDaten use.
    ''' </summary>
    Public Sub EnableColumnAutoIncrement(Optional datP As String = "")

        If DatabaseUpdater.AlreadyResolved Then Exit Sub

        Try

            If Not datP = "" Then


                Dim m_cnt As ADODB.Connection
                Dim m_cat As ADOX.Catalog = New ADOX.Catalog
                Dim versUAdr As String

                m_cnt = New ADODB.Connection

                If Not AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Verbinden(datP, ResourceStrings.LookupString(177854), False, True, False)

                versUAdr = AppGlobals.FDB.Verbindung.DataSource
                ' -1 is ADO's adConnectUnspecified option. User and password are passed empty, so
                ' credentials can only come from the connection string itself.
                m_cnt.Open(AppGlobals.FDB.Verbindungsname, "", "", -1)

                m_cat.ActiveConnection = m_cnt

                ' The table, column and property names all come from lookup strings; a missing
                ' table, column or property raises an exception that the Catch logs.
                m_cat.Tables(ResourceStrings.LookupString(80238)).Columns(ResourceStrings.LookupString(43822)).Properties(ResourceStrings.LookupString(644164)).Value = True

                m_cnt.Close()

                If AppGlobals.FDB.IstVerbunden = True Then AppGlobals.FDB.Trennen()

            End If

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Performs the same ADOX step as EnableColumnAutoIncrement for a different column of the same
    ''' table. It needs no path because it uses FDB's current connection name, and it leaves FDB
    ''' connected.
    ''' </summary>
    Public Sub EnableAutoIncrementColumns()
        ' This read happens before the AlreadyResolved check and outside the Try, so if
        ' FDB.Verbindung is Nothing the exception reaches the caller instead of being logged here.
        Dim pfad As String = AppGlobals.FDB.Verbindung.DataSource

        If DatabaseUpdater.AlreadyResolved Then Exit Sub

        Try

            Dim m_cnt As ADODB.Connection
            Dim m_cat As ADOX.Catalog = New ADOX.Catalog

            m_cnt = New ADODB.Connection

            m_cnt.Open(AppGlobals.FDB.Verbindungsname, "", "", -1)

            m_cat.ActiveConnection = m_cnt

            m_cat.Tables(ResourceStrings.LookupString(80238)).Columns(ResourceStrings.LookupString(13887)).Properties(ResourceStrings.LookupString(644164)).Value = True

            m_cnt.Close()


        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Creates one snn row for each sda row and saves them. It then builds a map from the added
    ''' Integer column's value to another column's value as read after the save, and uses that map
    ''' to rewrite matching reference fields in sfc and sva. A progress form advances one step per
    ''' row visited. Each stage is written by its own Speichern, and the Catch does not undo earlier
    ''' stages when a later one fails.
    ''' </summary>
    Public Function MigrateRowIds() As Boolean


        Try

            Dim rc As Boolean = False

            Dim snn As New lorreVel.DBDaten(AppGlobals.FDB)

            Dim dtrn As DataRow

            Dim sda As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sfc As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sva As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dd As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

            snn.pfcSqlCmd(ResourceStrings.LookupString(644536), False)

            snn.HoleDaten(ResourceStrings.LookupString(347954), True, False)

            ' The column is added to the loaded DataTable, not by SQL; the dictionary later reads
            ' its keys from this column.
            snn.Tabelle.Columns.Add(ResourceStrings.LookupString(644592), GetType(Integer))

            sda.HoleDaten(ResourceStrings.LookupString(644583), True, False)
            sfc.HoleDaten(ResourceStrings.LookupString(111159), True, False)
            sva.HoleDaten(ResourceStrings.LookupString(118235), True, False)

            ' Sets the progress maximum. Each sda row counts twice because it is visited once and
            ' then again as a new snn row in the second loop. Example: 10 sda, 3 existing snn, 20
            ' sfc and 5 sva rows give 10*2+3+20+5 = 48, matching the 10 + 13 + 20 + 5 steps taken,
            ' provided sva again holds 5 rows when reloaded.
            Dim maxVals As Integer = (sda.Tabelle.Rows.Count * 2) + snn.Tabelle.Rows.Count + sfc.Tabelle.Rows.Count + sva.Tabelle.Rows.Count
            ProgressForm.reset(ResourceStrings.LookupString(59650), maxVals)
            ProgressForm.ProgressBar.Value = 0
            ProgressForm.Update()

            For Each dta As DataRow In sda.Tabelle.Rows

                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                dtrn = snn.Tabelle.NewRow
                dtrn(ResourceStrings.LookupString(644560)) = dta(ResourceStrings.LookupString(135745))
                dtrn(ResourceStrings.LookupString(12576)) = dta(ResourceStrings.LookupString(576262))
                ' A DBNull source value becomes an empty string here, while the other source
                ' fields are copied as they are, DBNull included.
                If dta(ResourceStrings.LookupString(576266)) Is DBNull.Value Then
                    dtrn(ResourceStrings.LookupString(12600)) = ""
                Else
                    dtrn(ResourceStrings.LookupString(12600)) = dta(ResourceStrings.LookupString(576266))
                End If
                dtrn(ResourceStrings.LookupString(341067)) = dta(ResourceStrings.LookupString(50757))
                dtrn(ResourceStrings.LookupString(49610)) = 1
                dtrn(ResourceStrings.LookupString(49471)) = 1
                dtrn(ResourceStrings.LookupString(16294)) = 0

                Dim lookupId As Long = 0
                ' TryParse leaves lookupId at 0 when the source value is not a whole number, so
                ' the filter below then uses 0.
                Long.TryParse(dta(ResourceStrings.LookupString(135745)).ToString, lookupId)
                ' Reloading sva with a filtered query replaces sva.Tabelle, so the full set is
                ' loaded again before its references are rewritten.
                sva.HoleDaten(ResourceStrings.LookupString(644551) & lookupId.ToString, True, False)
                ' Records whether the filtered load found any row: 1 for one or more, 0 for none.
                If sva.AnzahlZeilen > 0 Then
                    dtrn(ResourceStrings.LookupString(49603)) = 1
                Else
                    dtrn(ResourceStrings.LookupString(49603)) = 0
                End If


                snn.Tabelle.Rows.Add(dtrn)
            Next
            snn.Speichern("", Nothing)

            For Each dtrn In snn.Tabelle.Rows

                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                ' Every snn row, old and new, must hold an integer in both columns, and the keys
                ' must be unique. Integer.Parse throws on DBNull or non-numeric text, and Add
                ' throws on a repeated key; either ends the migration through the Catch after the
                ' new snn rows are already saved.
                dd.Add(Integer.Parse(dtrn(ResourceStrings.LookupString(644592)).ToString), Integer.Parse(dtrn(ResourceStrings.LookupString(14053)).ToString))

            Next

            ' Rewrites field 135745 in sfc rows whose value is a key of dd; DBNull values and
            ' values without a key stay as they are. maxVals is reused here as a temporary for the
            ' mapped value.
            For Each dta As DataRow In sfc.Tabelle.Rows

                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                If Not dta(ResourceStrings.LookupString(135745)) Is DBNull.Value Then

                    If dd.ContainsKey(Integer.Parse(dta(ResourceStrings.LookupString(135745)).ToString)) Then

                        maxVals = dd(Integer.Parse(dta(ResourceStrings.LookupString(135745)).ToString))
                        dta(ResourceStrings.LookupString(135745)) = maxVals

                    End If

                End If

            Next
            sfc.Speichern("", Nothing)

            sva.HoleDaten(ResourceStrings.LookupString(118235), True, False)
            ' Applies the same rewrite to field 135765 in the fully reloaded sva table, which is
            ' the table saved below.
            For Each dta As DataRow In sva.Tabelle.Rows

                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                If Not dta(ResourceStrings.LookupString(135765)) Is DBNull.Value Then

                    If dd.ContainsKey(Integer.Parse(dta(ResourceStrings.LookupString(135765)).ToString)) Then

                        maxVals = dd(Integer.Parse(dta(ResourceStrings.LookupString(135765)).ToString))
                        dta(ResourceStrings.LookupString(135765)) = maxVals

                    End If

                End If

            Next
            sva.Speichern("", Nothing)

            ' One more command runs after all stages are saved, and its result is ignored.
            sva.pfcSqlCmd(ResourceStrings.LookupString(560801), False)

            Return (True)

        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

            Return (False)

        End Try

    End Function
End Module
