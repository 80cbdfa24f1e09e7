' Upgrades an existing database in stages. Each stage is a public function that runs a fixed list
' of SQL commands fetched through LookupString, then writes a stage-specific text and today's date
' into the first row of one table. Only the first two stages take a path: when the source path
' differs from the target, they drop the shared FDB connection, copy the source over the target
' and reconnect. The later stages expect FDB to be connected already. Many steps read a table
' first and pick commands by which columns it has. Each stage catches its own exceptions, reports
' them through clsJvErr.jvErr and returns False instead of throwing.
Imports lorreVel

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' pStrDBPath is the file to upgrade and beist is the file copied onto it; when both are equal,
    ''' the file at pStrDBPath is upgraded in place.
    ''' </summary>
    Public Function UpgradeFromBackupCopy(pStrDBPath As String, beist As String) As Boolean
        Try
            ' Object.Equals compares the two strings by value and also handles Nothing, so two
            ' equal path texts skip the copy and the disconnect.
            If Not Object.Equals(beist, pStrDBPath) Then

                ' The connection is closed first so it is not held on the file that FileCopy is
                ' about to overwrite.
                If FDB.IstVerbunden Then
                    FDB.Trennen()
                End If
                ' The VB runtime FileCopy overwrites the target; a missing source or a locked
                ' target throws, and the Catch below turns that into a False result.
                FileCopy(beist, pStrDBPath)
            End If

            ' After a copy the connection is always closed, so this reconnects to the new file; if
            ' no copy happened and FDB is still connected, that connection is reused as it is.
            If Not FDB.IstVerbunden Then
                FDB.Verbinden(pStrDBPath, LookupString(177854), False, True, False)
            End If

            ' One wrapper issues every plain command of this stage; the return value of pfcSqlCmd
            ' is never read here, so a command that returns instead of throwing does not stop the
            ' sequence.
            Dim DB As New DBDaten(FDB)
            Dim bstr As String

            ' These commands run strictly in the listed order.
            bstr = LookupString(604048)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(604134)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(604110)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603920)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(604024)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603982)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603281)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603365)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603198)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603254)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603213)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603524)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603603)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603437)
            DB.pfcSqlCmd(bstr, False)

            bstr = LookupString(603503)
            DB.pfcSqlCmd(bstr, False)

            ' A second wrapper holds a table in memory, so the row edits below are kept apart from
            ' the command wrapper and are written back by Speichern.
            Dim dbt As New DBDaten(FDB)
            dbt.HoleDaten(LookupString(604834), True, False)
            For Each z As DataRow In dbt.Tabelle.Rows
                ' ToString turns DBNull into an empty text, so null cells don't throw. StartsWith
                ' with one argument compares by the current culture and is case-sensitive.
                If z.Item(LookupString(80362)).ToString.StartsWith(LookupString(604816)) Then
                    z.Item(LookupString(34775)) = LookupString(102165)
                End If
            Next
            ' Speichern writes the rows changed in the loop back to the database; if no row
            ' matched, no row changed.
            dbt.Speichern("", Nothing)

            DB.pfcSqlCmd(LookupString(604828), False)
            DB.pfcSqlCmd(LookupString(604907), False)
            DB.pfcSqlCmd(LookupString(604732), False)
            DB.pfcSqlCmd(LookupString(604790), False)
            DB.pfcSqlCmd(LookupString(604738), False)
            DB.pfcSqlCmd(LookupString(605070), False)
            DB.pfcSqlCmd(LookupString(605133), False)
            bstr = LookupString(604956)
            DB.pfcSqlCmd(bstr, False)
            bstr = LookupString(604370)
            DB.pfcSqlCmd(bstr, False)
            bstr = LookupString(604579)
            DB.pfcSqlCmd(bstr, False)
            bstr = LookupString(605890)
            DB.pfcSqlCmd(bstr, False)
            bstr = LookupString(606071)
            DB.pfcSqlCmd(bstr, False)
            bstr = LookupString(605287)
            DB.pfcSqlCmd(bstr, False)
            DB.Speichern("", Nothing)

            ' Every row returned gets the same number 237686 in one column; a result with zero
            ' rows leaves nothing to change, and Speichern is still called.
            DB.HoleDaten(LookupString(605454), True, False)
            For Each dat As DataRow In DB.Tabelle.Rows
                dat.Item(LookupString(40063)) = 237686
            Next
            DB.Speichern("", Nothing)

            ' Same pattern as above, with a different query and column but the same value 237686.
            DB.HoleDaten(LookupString(605534), True, False)
            For Each dat As DataRow In DB.Tabelle.Rows
                dat.Item(LookupString(40357)) = 237686
            Next
            DB.Speichern("", Nothing)

            DB.HoleDaten(LookupString(46420), True, False)
            ' The two commands run only when the read table already has that column; otherwise
            ' both are skipped.
            If DB.Tabelle.Columns.Contains(LookupString(534444)) Then
                DB.pfcSqlCmd(LookupString(617780), False)
                bstr = LookupString(615710)
                DB.pfcSqlCmd(bstr, False)
            End If

            ' This call comes after all column commands, so it sees the table layout they
            ' produced.
            EnableColumnAutoIncrement("")

            DB.HoleDaten(LookupString(218251), True, False)
            ' Rows(0) needs at least one row in the table; if the table is empty, the exception is
            ' caught and the stage returns False.
            DB.Tabelle.Rows(0).Item(LookupString(21859)) = LookupString(598672)
            ' ToShortDateString uses the current culture's date format, so the stored text depends
            ' on the machine's settings.
            DB.Tabelle.Rows(0).Item(LookupString(496959)) = Now.ToShortDateString
            DB.Tabelle.Rows(0).Item(LookupString(614602)) = ""
            DB.Speichern("", Nothing)

            ' This line is reached only when no step threw an exception.
            UpgradeFromBackupCopy = True

        Catch ex As Exception
            UpgradeFromBackupCopy = False
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Exit Function
        End Try


    End Function

    ''' <summary>
    ''' Starts with the same copy-and-connect steps as UpgradeFromBackupCopy, then applies its own
    ''' list of commands.
    ''' </summary>
    Public Function UpgradeSchema(pStrDBPath As String, beist As String) As Boolean
        Try
            If Not Object.Equals(beist, pStrDBPath) Then

                If FDB.IstVerbunden Then
                    FDB.Trennen()
                End If
                FileCopy(beist, pStrDBPath)
            End If

            If Not FDB.IstVerbunden Then
                FDB.Verbinden(pStrDBPath, LookupString(177854), False, True, False)
            End If

            Dim DB As New DBDaten(FDB)
            ' The second wrapper runs the per-row commands further down, so the table held by the
            ' first wrapper is not replaced while the loop walks through its rows.
            Dim boby As New DBDaten(FDB)

            DB.HoleDaten(LookupString(598681), True, False)
            ' The three commands run only when the column is missing from the read table.
            If Not DB.Tabelle.Columns.Contains(LookupString(62182)) Then
                Dim bstr As String
                bstr = LookupString(598780)
                DB.pfcSqlCmd(bstr, False)
                bstr = LookupString(598954)
                DB.pfcSqlCmd(bstr, False)
                bstr = LookupString(598075)
                DB.pfcSqlCmd(bstr, False)
            End If

            Dim str As String

            str = LookupString(598309)
            DB.pfcSqlCmd(str, False)
            str = LookupString(599715)
            DB.pfcSqlCmd(str, False)
            str = LookupString(599646)
            DB.pfcSqlCmd(str, False)
            str = LookupString(599900)
            DB.pfcSqlCmd(str, False)
            str = LookupString(599086)
            DB.pfcSqlCmd(str, False)
            str = LookupString(599550)
            DB.pfcSqlCmd(str, False)
            DB.pfcSqlCmd(LookupString(600735), False)
            DB.pfcSqlCmd(LookupString(600809), False)
            DB.pfcSqlCmd(LookupString(600613), False)
            DB.pfcSqlCmd(LookupString(600699), False)
            DB.pfcSqlCmd(LookupString(601011), False)
            DB.pfcSqlCmd(LookupString(600973), False)
            DB.pfcSqlCmd(LookupString(601050), False)
            DB.pfcSqlCmd(LookupString(600855), False)
            DB.pfcSqlCmd(LookupString(600932), False)
            DB.pfcSqlCmd(LookupString(600253), False)
            DB.pfcSqlCmd(LookupString(600202), False)
            DB.pfcSqlCmd(LookupString(600262), False)
            DB.pfcSqlCmd(LookupString(600082), False)
            ' Runs after the fixed command list, so it sees the layout those commands produced.
            EnableColumnAutoIncrement("")

            DB.HoleDaten(LookupString(600160), True, False)
            ' Both checks use the same read; each one adds its command independently of the other.
            If Not DB.Tabelle.Columns.Contains(LookupString(60046)) Then
                DB.pfcSqlCmd(LookupString(600152), False)
            End If
            If Not DB.Tabelle.Columns.Contains(LookupString(600488)) Then
                DB.pfcSqlCmd(LookupString(600476), False)
            End If

            DB.HoleDaten(LookupString(600532), True, False)
            If Not DB.Tabelle.Columns.Contains(LookupString(64647)) Then
                DB.pfcSqlCmd(LookupString(600524), False)
            End If
            If Not DB.Tabelle.Columns.Contains(LookupString(64648)) Then
                DB.pfcSqlCmd(LookupString(600321), False)
            End If

            DB.HoleDaten(LookupString(600391), True, False)
            ' This check and the next one are separate: the first command depends only on its own
            ' column.
            If DB.Tabelle.Columns.Contains(LookupString(601788)) Then
                DB.pfcSqlCmd(LookupString(601765), False)
            End If
            ' When column 65273 exists, 601737 runs before 601820; otherwise only 601820 runs, so
            ' 601820 runs in both cases.
            If DB.Tabelle.Columns.Contains(LookupString(65273)) Then
                DB.pfcSqlCmd(LookupString(601737), False)
                DB.pfcSqlCmd(LookupString(601820), False)
            Else
                DB.pfcSqlCmd(LookupString(601820), False)
            End If

            DB.HoleDaten(LookupString(601623), True, False)
            If Not DB.Tabelle.Columns.Contains(LookupString(63804)) Then
                DB.pfcSqlCmd(LookupString(601615), False)
            End If

            DB.HoleDaten(LookupString(601693), True, False)
            ' The command 601989 on the next lines runs whatever this check finds.
            If DB.Tabelle.Columns.Contains(LookupString(63804)) Then
                DB.pfcSqlCmd(LookupString(602034), False)
            End If
            DB.pfcSqlCmd(LookupString(601989), False)

            Dim ber As String = LookupString(602059)
            DB.HoleDaten(ber, True, False)
            ' For each row, the command text is the looked-up prefix followed by that row's value
            ' from one column; a result with zero rows issues no command.
            If DB.Tabelle.Rows.Count > 0 Then
                For Each touch As DataRow In DB.Tabelle.Rows
                    boby.pfcSqlCmd(LookupString(601289) & touch.Item(LookupString(576491)).ToString, False)
                Next
            End If
            ' Runs after the per-row commands and before the final table is read.
            TestConnection(FDB)

            DB.HoleDaten(LookupString(218251), True, False)
            ' If the column is missing, it is added and the table is read again, so the first row
            ' is written from a fresh read.
            If Not DB.Tabelle.Columns.Contains(LookupString(601094)) Then
                DB.pfcSqlCmd(LookupString(601088), False)
                DB.HoleDaten(LookupString(218251), True, False)
            End If
            DB.Tabelle.Rows(0).Item(LookupString(21859)) = LookupString(601183)
            DB.Tabelle.Rows(0).Item(LookupString(496959)) = Now.ToShortDateString
            DB.Tabelle.Rows(0).Item(LookupString(614602)) = ""
            DB.Speichern("", Nothing)

            UpgradeSchema = True

        Catch ex As Exception
            UpgradeSchema = False
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Uses the FDB connection as it is: there is no copy or connect step, so the caller must have
    ''' connected first.
    ''' </summary>
    Public Function ApplyDataMigrations() As Boolean
        Try
            Dim str As String
            Dim DB As New DBDaten(FDB)
            DB.HoleDaten(LookupString(598681), True, False)

            Dim boby As New DBDaten(FDB)
            Dim columnExists As Boolean = True

            ' The flag is also False when the table has no rows, so the three commands below run
            ' for an empty table even when the column exists. Example: with zero rows they run;
            ' with one row that has the column they are skipped.
            If DB.AnzahlZeilen = 0 Then
                columnExists = False
            Else
                If Not DB.Tabelle.Columns.Contains(LookupString(62182)) Then
                    columnExists = False
                End If
            End If
            If Not columnExists Then
                str = LookupString(601176)
                DB.pfcSqlCmd(str, False)
                str = LookupString(594505)
                DB.pfcSqlCmd(str, False)
                str = LookupString(594002)
                DB.pfcSqlCmd(str, False)
            End If

            str = LookupString(595694)
            DB.pfcSqlCmd(str, False)
            str = LookupString(595813)
            DB.pfcSqlCmd(str, False)
            str = LookupString(595425)
            DB.pfcSqlCmd(str, False)
            str = LookupString(596927)
            DB.pfcSqlCmd(str, False)
            str = LookupString(596208)
            DB.pfcSqlCmd(str, False)
            str = LookupString(596268)
            DB.pfcSqlCmd(str, False)
            DB.pfcSqlCmd(LookupString(597903), False)
            DB.pfcSqlCmd(LookupString(597976), False)
            DB.pfcSqlCmd(LookupString(597778), False)
            DB.pfcSqlCmd(LookupString(597846), False)
            DB.pfcSqlCmd(LookupString(597166), False)
            DB.pfcSqlCmd(LookupString(597222), False)
            DB.pfcSqlCmd(LookupString(597041), False)
            DB.pfcSqlCmd(LookupString(597004), False)
            DB.pfcSqlCmd(LookupString(597063), False)
            DB.pfcSqlCmd(LookupString(597406), False)
            DB.pfcSqlCmd(LookupString(597481), False)
            DB.pfcSqlCmd(LookupString(597283), False)
            DB.pfcSqlCmd(LookupString(597373), False)

            ' Both checks use the same read; each missing column adds its own command.
            DB.HoleDaten(LookupString(600532), True, False)
            If Not DB.Tabelle.Columns.Contains(LookupString(60046)) Then
                DB.pfcSqlCmd(LookupString(597321), False)
            End If
            If Not DB.Tabelle.Columns.Contains(LookupString(600488)) Then
                DB.pfcSqlCmd(LookupString(590491), False)
            End If

            ' The same query is read again, so these checks see any change made by the commands
            ' just above.
            DB.HoleDaten(LookupString(600532), True, False)
            If Not DB.Tabelle.Columns.Contains(LookupString(64647)) Then
                DB.pfcSqlCmd(LookupString(590549), False)
            End If
            If Not DB.Tabelle.Columns.Contains(LookupString(64648)) Then
                DB.pfcSqlCmd(LookupString(590380), False)
            End If

            DB.HoleDaten(LookupString(600391), True, False)
            ' Same branching as in UpgradeSchema: 590436 runs in both cases, and 601737 runs
            ' before it only when the column exists.
            If DB.Tabelle.Columns.Contains(LookupString(65273)) Then
                DB.pfcSqlCmd(LookupString(601737), False)
                DB.pfcSqlCmd(LookupString(590436), False)
            Else
                DB.pfcSqlCmd(LookupString(590436), False)
            End If

            DB.HoleDaten(LookupString(601623), True, False)
            If Not DB.Tabelle.Columns.Contains(LookupString(63804)) Then
                DB.pfcSqlCmd(LookupString(590780), False)
            End If

            DB.HoleDaten(LookupString(601693), True, False)
            ' The command 601989 runs whatever this check finds.
            If DB.Tabelle.Columns.Contains(LookupString(63804)) Then
                DB.pfcSqlCmd(LookupString(602034), False)
            End If
            DB.pfcSqlCmd(LookupString(601989), False)

            str = LookupString(602059)
            DB.HoleDaten(str, True, False)
            ' Same per-row pattern as in UpgradeSchema: the extra wrapper runs one command per
            ' row, built from a prefix and that row's column value.
            If DB.Tabelle.Rows.Count > 0 Then
                For Each touch As DataRow In DB.Tabelle.Rows
                    boby.pfcSqlCmd(LookupString(601289) & touch.Item(LookupString(576491)).ToString, False)
                Next
            End If

            ' Each command is built from two looked-up parts; the last four share the same second
            ' part, 591782, and differ only in their first part.
            str = LookupString(590732)
            str &= LookupString(590706)
            DB.pfcSqlCmd(str, False)

            str = LookupString(590666)
            str &= LookupString(589886)
            DB.pfcSqlCmd(str, False)

            str = LookupString(589948)
            str &= LookupString(590318)
            DB.pfcSqlCmd(str, False)

            str = LookupString(590137)
            str &= LookupString(591488)
            DB.pfcSqlCmd(str, False)

            str = LookupString(591553)
            str &= LookupString(591782)
            DB.pfcSqlCmd(str, False)

            str = LookupString(591842)
            str &= LookupString(591782)
            DB.pfcSqlCmd(str, False)

            str = LookupString(591703)
            str &= LookupString(591782)
            DB.pfcSqlCmd(str, False)

            str = LookupString(591064)
            str &= LookupString(591782)
            DB.pfcSqlCmd(str, False)

            ' Runs after all commands of this stage and before the first row is written.
            EnsureDatabaseSchema(FDB)

            DB.HoleDaten(LookupString(218251), True, False)
            If Not DB.Tabelle.Columns.Contains(LookupString(601094)) Then
                DB.pfcSqlCmd(LookupString(590913), False)
                DB.HoleDaten(LookupString(218251), True, False)
            End If
            ' The current value of 21859 is copied into 356868 before it is overwritten; if these
            ' two lines were swapped, both columns would hold the new text.
            DB.Tabelle.Rows(0).Item(LookupString(356868)) = DB.Tabelle.Rows(0).Item(LookupString(21859))
            DB.Tabelle.Rows(0).Item(LookupString(21859)) = LookupString(601183)
            DB.Tabelle.Rows(0).Item(LookupString(496959)) = Now.ToShortDateString
            DB.Tabelle.Rows(0).Item(LookupString(614602)) = ""
            DB.Speichern("", Nothing)

            ApplyDataMigrations = True

        Catch ex As Exception
            ApplyDataMigrations = False
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' The result starts as True, and only an exception turns it to False; the result of each
    ''' pfcSqlCmd here is ignored.
    ''' </summary>
    Public Function RunStartupScripts() As Boolean
        RunStartupScripts = True
        Try
            Dim str As String
            Dim DB As New DBDaten(FDB)

            str = LookupString(591263)
            ' These calls pass True as the second argument, while the earlier stages pass False.
            DB.pfcSqlCmd(str, True)

            str = LookupString(591317)
            DB.pfcSqlCmd(str, True)

            str = LookupString(591147)
            DB.pfcSqlCmd(str, True)

            str = LookupString(591226)
            DB.pfcSqlCmd(str, True)

            str = LookupString(592729)
            DB.pfcSqlCmd(str, True)

            str = LookupString(592029)
            DB.pfcSqlCmd(str, True)

            str = LookupString(591923)
            DB.pfcSqlCmd(str, True)

            str = LookupString(591885)
            DB.pfcSqlCmd(str, True)

            str = LookupString(591978)
            DB.pfcSqlCmd(str, True)

            DB.pfcSqlCmd(LookupString(592924), True)

            ' The import result affects only the message boxes below; the function's result does
            ' not depend on it.
            Dim imported As Boolean = ImportCsvRows()
            ' The messages appear only while a debugger is attached; a normal run shows nothing.
            If Debugger.IsAttached Then
                If Not imported Then
                    MsgBox(LookupString(593001), MsgBoxStyle.OkOnly)
                Else
                    MsgBox(LookupString(592961), MsgBoxStyle.OkOnly)
                End If
            End If

            ' The first row is written even if the import failed.
            DB.HoleDaten(LookupString(218251), True, False)
            DB.Tabelle.Rows(0).Item(LookupString(21859)) = LookupString(593343)
            DB.Tabelle.Rows(0).Item(LookupString(496959)) = Now.ToShortDateString
            DB.Tabelle.Rows(0).Item(LookupString(614602)) = ""
            DB.Speichern("", Nothing)

        Catch ex As Exception
            RunStartupScripts = False
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Relies on FDB being connected. Its lookup fixes have their own inner Try, so a failure there
    ''' is reported and the first row is still written.
    ''' </summary>
    Public Function MigrateLinkedRecords() As Boolean
        MigrateLinkedRecords = True
        Try
            Dim str As String
            Dim DB As New DBDaten(FDB)

            str = LookupString(593336)
            DB.pfcSqlCmd(str, True)
            DB.Speichern("", Nothing)

            MigrateLinkedRecords = DB.pfcSqlCmd(LookupString(593393), True)
            MigrateLinkedRecords = DB.pfcSqlCmd(LookupString(593208), True)
            DB.Speichern("", Nothing)
            MigrateLinkedRecords = DB.pfcSqlCmd(LookupString(593263), True)

            Try
                Dim DBv As New DBDaten(FDB)
                Dim DBk As New DBDaten(FDB)
                Dim kname As String = ""
                Dim sql As String

                ' Each row of the first result looks up its partner in a second table held in
                ' memory, using DataTable.Select with a filter built from a prefix and the row's
                ' key text.
                sql = LookupString(651966)
                DBv.HoleDaten(sql, True, False)
                If DBv.Tabelle.Rows.Count > 0 Then
                    sql = LookupString(652028)
                    DBk.HoleDaten(sql, True, False)
                    Dim drv As DataRow()
                    For Each drr As DataRow In DBv.Tabelle.Rows
                        drv = DBk.Tabelle.Select(LookupString(268844) & drr.Item(LookupString(114733)).ToString)
                        ' drv(0) needs at least one match; with none, the exception jumps to the
                        ' inner Catch, and the rows changed so far are not saved.
                        kname = drv(0).Item(LookupString(77981)).ToString
                        drr.Item(LookupString(114739)) = kname
                    Next
                    DBv.Speichern("", Nothing)
                End If

                sql = LookupString(651988)
                DBv.HoleDaten(sql, True, False)
                If DBv.Tabelle.Rows.Count > 0 Then
                    sql = LookupString(135846)
                    DBk.HoleDaten(sql, True, False)
                    Dim drv As DataRow()
                    For Each drr As DataRow In DBv.Tabelle.Rows
                        drv = DBk.Tabelle.Select(LookupString(273696) & drr.Item(LookupString(114733)).ToString)
                        ' The name is made of two columns of the matched row, joined by the
                        ' looked-up separator text.
                        kname = drv(0).Item(LookupString(12576)).ToString & LookupString(10201) & drv(0).Item(LookupString(12600)).ToString
                        drr.Item(LookupString(114739)) = kname
                    Next
                    DBv.Speichern("", Nothing)
                End If

                sql = LookupString(651795)
                DBv.HoleDaten(sql, True, False)
                If DBv.Tabelle.Rows.Count > 0 Then
                    For Each drr As DataRow In DBv.Tabelle.Rows
                        ' A row is changed only if both tests pass: the upper-cased column equals
                        ' the looked-up text, and the config entry contains the last segment of
                        ' another column, ignoring case (IndexOf returns -1 when the text is
                        ' absent).
                        If drr.Item(LookupString(34775)).ToString.ToUpper = LookupString(651777) Then
                            If ConfigEntries.Item(LookupString(51874)).IndexOf(GetLastSubSegment(drr.Item(LookupString(80282)).ToString), StringComparison.OrdinalIgnoreCase) <> -1 Then
                                drr.Item(LookupString(34775)) = LookupString(102165)
                            End If
                        End If
                    Next
                    DBv.Speichern("", Nothing)
                End If
            Catch ex As Exception
                ' The error is reported and the result is set to False, but execution goes on to
                ' the write of the first row below.
                clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
                MigrateLinkedRecords = False
            End Try


            ' This runs even when the inner block failed, so the written text alone does not show
            ' that the lookup fixes succeeded.
            DB.HoleDaten(LookupString(218251), True, False)
            DB.Tabelle.Rows(0).Item(LookupString(21859)) = LookupString(651786)
            DB.Tabelle.Rows(0).Item(LookupString(496959)) = Now.ToShortDateString
            DB.Tabelle.Rows(0).Item(LookupString(614602)) = ""
            DB.Speichern("", Nothing)

        Catch ex As Exception
            ' Only errors outside the inner Try reach this Catch, and the first row is then left
            ' unwritten.
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each step runs only while the result is still True, so the first checked step that fails
    ''' skips every later step, including the final write. Commands whose result is not stored into
    ''' RunFullUpgrade cannot stop the chain.
    ''' </summary>
    Public Function RunFullUpgrade() As Boolean
        RunFullUpgrade = True
        Try
            Dim str As String
            Dim DB As New DBDaten(FDB)

            str = LookupString(651891)
            RunFullUpgrade = DB.pfcSqlCmd(str, True)
            If RunFullUpgrade Then
                str = LookupString(651370)
                RunFullUpgrade = DB.pfcSqlCmd(str, True)
            End If
            If RunFullUpgrade Then
                str = LookupString(653055)
                RunFullUpgrade = DB.pfcSqlCmd(str, True)
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(218251), True, False)
                ' Adds the column only when it is missing; when it is already present, the result
                ' stays True and the chain goes on.
                If Not DB.Tabelle.Columns.Contains(LookupString(652498)) Then
                    str = LookupString(652507)
                    RunFullUpgrade = DB.pfcSqlCmd(str, True)
                End If
            End If
            If RunFullUpgrade Then
                str = LookupString(652329)
                RunFullUpgrade = DB.pfcSqlCmd(str, True)
            End If
            If RunFullUpgrade Then
                RunFullUpgrade = DB.pfcSqlCmd(LookupString(654013), False)
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(142617), True, False)
                If Not DB.Tabelle.Columns.Contains(LookupString(347970)) Then
                    RunFullUpgrade = DB.pfcSqlCmd(LookupString(654048), False)
                    RunFullUpgrade = DB.pfcSqlCmd(LookupString(653881), False)
                End If
            End If
            If RunFullUpgrade Then
                RunFullUpgrade = DB.pfcSqlCmd(LookupString(653947), False)
            End If
            If RunFullUpgrade Then
                ' The cleanup routine's result joins the chain; if it returns False, no later step
                ' runs.
                RunFullUpgrade = Wegweiser.clsSigePlanTools.vaterBezBereinigen()
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(228619), True, False)
                ' These two commands run only when the column exists, and their results are
                ' ignored.
                If DB.Tabelle.Columns.Contains(LookupString(654243)) Then
                    str = LookupString(654250)
                    DB.pfcSqlCmd(str, False)
                    str = LookupString(654316)
                    DB.pfcSqlCmd(str, False)
                End If
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(135715), True, False)
                If DB.Tabelle.Columns.Contains(LookupString(16294)) Then
                    str = LookupString(654135)
                    DB.pfcSqlCmd(str, False)
                End If
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(618176), True, False)
                If DB.Tabelle.Columns.Contains(LookupString(654092)) Then
                    str = LookupString(654207)
                    DB.pfcSqlCmd(str, False)
                End If
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(218251), True, False)
                If DB.Tabelle.Columns.Contains(LookupString(654144)) Then
                    str = LookupString(653488)
                    DB.pfcSqlCmd(str, False)
                End If
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(218251), True, False)
                If DB.Tabelle.Columns.Contains(LookupString(603038)) Then
                    str = LookupString(653440)
                    DB.pfcSqlCmd(str, False)
                End If
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(600391), True, False)
                ' The outer column must exist for anything to run; the inner check then picks one
                ' of two commands by whether column 65273 exists.
                If DB.Tabelle.Columns.Contains(LookupString(653520)) Then
                    If DB.Tabelle.Columns.Contains(LookupString(65273)) Then
                        str = LookupString(653529)
                        DB.pfcSqlCmd(str, False)
                    Else
                        DB.pfcSqlCmd(LookupString(653357), False)
                    End If
                End If
            End If
            If RunFullUpgrade Then
                str = LookupString(653412)
                RunFullUpgrade = DB.pfcSqlCmd(str, True)
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(218251), True, False)
                If Not DB.Tabelle.Columns.Contains(LookupString(22172)) Then
                    RunFullUpgrade = DB.pfcSqlCmd(LookupString(653732), False)
                End If
            End If
            If RunFullUpgrade Then
                ' If the deletion routine returns False, the final write is skipped.
                RunFullUpgrade = DeleteRowsByIds()
            End If
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(46420), True, False)
                If Not DB.Tabelle.Columns.Contains(LookupString(84338)) Then
                    RunFullUpgrade = DB.pfcSqlCmd(LookupString(653820), False)
                End If
            End If
            ' The first row is written only when every checked step before it returned True.
            If RunFullUpgrade Then
                DB.HoleDaten(LookupString(218251), True, False)
                DB.Tabelle.Rows(0).Item(LookupString(21859)) = LookupString(653626)
                DB.Tabelle.Rows(0).Item(LookupString(496959)) = Now.ToShortDateString
                DB.Tabelle.Rows(0).Item(LookupString(614602)) = ""
                DB.Speichern("", Nothing)
            End If

        Catch ex As Exception
            ' The error is reported, and the result becomes False even if the earlier steps
            ' succeeded.
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunFullUpgrade = False
        End Try

    End Function

End Module
