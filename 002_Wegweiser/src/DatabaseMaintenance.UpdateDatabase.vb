' Rebuilds and migrates the connected database in one long, strictly ordered run. It first calls
' UpgradeDatabase, seeds settings rows and runs a batch of structural commands. It then copies
' user-derived rows into two target tables through OleDbDataAdapter and command-builder pairs,
' runs many further commands, calls MigrateRowIds, and finally remaps option and lookup values
' against a second connection. Every statement, table and column text comes from ResourceStrings
' by number. The window stored in ProgressForm is both the progress display and the cancel switch,
' and the Finally block closes it; checked steps that report failure, and any exception, end the
' run with False.
Imports System.Data.OleDb

Partial Module DatabaseMaintenance

    ' Wegweiser: Anpassungen Strukturen f³r 5.01
    Private Function UpdateDatabase() As Boolean

        ' rec becomes the function's result on the success path. Its last assignment is the
        ' command batch built in str, and every False assignment before that returns early, so a
        ' run that reaches the end holds True here.
        Dim rec As Boolean = False

        ' The select text given to this adapter decides the columns of tblMn, which is filled from
        ' it and later written back with massnAdapter.Update. The adapter is created before the
        ' Try, so an exception here is not handled by the Catch and Finally below.
        Dim massnAdapter As New OleDbDataAdapter(ResourceStrings.LookupString(565662),
                                          CType(AppGlobals.FDB.Verbindung, OleDbConnection))
        ' Constructing an OleDbCommandBuilder on the adapter is what gives massnAdapter.Update its
        ' generated insert, update and delete commands. The builder is not called directly; it
        ' only has to exist for the adapter.
        Dim Schlüssel As New OleDbCommandBuilder(massnAdapter)

        ' The select text used here is also loaded into DsBeschMsg further down. tblZuordnung is
        ' filled from this adapter and written back through it.
        Dim zuordAdapter As New OleDbDataAdapter(ResourceStrings.LookupString(565745),
                                          CType(AppGlobals.FDB.Verbindung, OleDbConnection))

        ' Gives zuordAdapter its generated commands for the Update call after the assignment loop.
        Dim patch As New OleDbCommandBuilder(zuordAdapter)

        Try
            Dim _Assembly As System.Reflection.Assembly
            _Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim assemblyName As System.Reflection.AssemblyName = _Assembly.GetName

            ' ---- Assembly-Version bereitstellen
            Dim _Version As Version = assemblyName.Version
            Dim dataSource As String = AppGlobals.FDB.Verbindung.DataSource

            Dim Fehler As Boolean = False
            ' The progress window is created before any work, so every later Visible test has an
            ' object to check. Its caption includes the data source of the connection being
            ' updated.
            ProgressForm = New Wegweiser.frmProgBar(ResourceStrings.LookupString(565718) _
                                           & AppGlobals.FDB.Verbindung.DataSource,
                                   ResourceStrings.LookupString(23764), ResourceStrings.LookupString(59650))
            ' Show is non-modal, so the code keeps running. The window only reacts to the user
            ' because the code calls Application.DoEvents at intervals.
            ProgressForm.Show()

            ' startTime is reset after each timed phase, so each debug print below reports the
            ' duration of one phase, not of the whole run.
            Dim startTime As DateTime = DateTime.Now

            ' UpgradeDatabase must succeed before any data step runs. On False the function
            ' returns False at once, with no message, and Finally still closes the progress
            ' window.
            If Not UpgradeDatabase() Then
                UpdateDatabase = False
                Exit Function
            End If


            'grundeinstellungen updaten
            Dim settingsDb As New lorreVel.DBDaten(AppGlobals.FDB)
            ' One command runs on the settings data before three rows are inserted, and its result
            ' is not checked.
            settingsDb.pfcSqlCmd(ResourceStrings.LookupString(565703), False)
            ' Each of the three inserts reloads the table first, so every Speichern call writes
            ' one newly added row on top of freshly loaded data.
            settingsDb.HoleDaten(ResourceStrings.LookupString(565604), True, False)
            Dim newRow As DataRow = settingsDb.Tabelle.NewRow

            ' The first settings row pairs the text of resource 101314 with that of 49495, in the
            ' two columns named by 57551 and 551740.
            newRow.Item(ResourceStrings.LookupString(57551)) = ResourceStrings.LookupString(101314)
            newRow.Item(ResourceStrings.LookupString(551740)) = ResourceStrings.LookupString(49495)
            settingsDb.Tabelle.Rows.Add(newRow)
            settingsDb.Speichern("", Nothing)

            settingsDb.HoleDaten(ResourceStrings.LookupString(565604), True, False)
            newRow = settingsDb.Tabelle.NewRow

            ' The second and third rows both use resource 49503 in the second column and differ
            ' only in the first.
            newRow.Item(ResourceStrings.LookupString(57551)) = ResourceStrings.LookupString(101324)
            newRow.Item(ResourceStrings.LookupString(551740)) = ResourceStrings.LookupString(49503)
            settingsDb.Tabelle.Rows.Add(newRow)
            settingsDb.Speichern("", Nothing)

            settingsDb.HoleDaten(ResourceStrings.LookupString(565604), True, False)
            newRow = settingsDb.Tabelle.NewRow

            newRow.Item(ResourceStrings.LookupString(57551)) = ResourceStrings.LookupString(565580)
            newRow.Item(ResourceStrings.LookupString(551740)) = ResourceStrings.LookupString(49503)
            settingsDb.Tabelle.Rows.Add(newRow)
            settingsDb.Speichern("", Nothing)

            '' vorhandene replikations-db l÷schen

            rec = settingsDb.pfcSqlCmd(ResourceStrings.LookupString(566964), False)
            ' Unlike the settings command above, these two results are checked. A False result
            ' from either aborts the migration before the structure is built.
            If Not rec Then
                UpdateDatabase = False
                Exit Function
            End If


            rec = settingsDb.pfcSqlCmd(ResourceStrings.LookupString(566895), False)
            If Not rec Then
                UpdateDatabase = False
                Exit Function
            End If

            '' Local-DB aufbauen

            Dim str As String

            ' str joins fourteen resource fragments in a fixed order into one command text, which
            ' is sent as a single call. Changing the order of the appends changes the statement.
            str = ResourceStrings.LookupString(567064)

            str = str & ResourceStrings.LookupString(567146)
            str = str & ResourceStrings.LookupString(567129)
            str = str & ResourceStrings.LookupString(566451)
            str = str & ResourceStrings.LookupString(566438)
            str = str & ResourceStrings.LookupString(566407)

            str = str & ResourceStrings.LookupString(566519)

            str = str & ResourceStrings.LookupString(566495)
            str = str & ResourceStrings.LookupString(566308)

            str = str & ResourceStrings.LookupString(566298)

            str = str & ResourceStrings.LookupString(566397)
            str = str & ResourceStrings.LookupString(566366)
            str = str & ResourceStrings.LookupString(566344)

            str = str & ResourceStrings.LookupString(566696)
            '' ProgLabAnzahl im neu erstellten DB l÷schen

            rec = settingsDb.pfcSqlCmd(str, False)
            ' This is the last assignment to rec, so its value here is the one returned at the end
            ' if the user has not closed the window.
            If Not rec Then
                UpdateDatabase = False
                Exit Function
            End If

            ' DoEvents lets the progress window handle a close click. A hidden window counts as
            ' cancellation and is answered with a message and False. The same check recurs between
            ' the phases below.
            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If
            Application.DoEvents()

            ' Timing output is written only when DatabaseUpdater.SkipRegistryCheck is set. The
            ' printed figures are the Minutes and Seconds components of the elapsed TimeSpan, so
            ' 125 seconds prints as 2 and 5, and any whole hours are not shown.
            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(566731) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If

            '' Benutzer³bertragung

            Dim userDb As New lorreVel.DBDaten(AppGlobals.FDB)
            ' userDb holds the rows read by the first copy loop. It is reused later as a per-row
            ' lookup in the second loop.
            userDb.HoleDaten(ResourceStrings.LookupString(566559), False, False)

            '' Massnahmen³bertragung

            Dim Massn As New lorreVel.DBDaten(AppGlobals.FDB)
            ' New rows for Massn are built from its Tabelle and saved together after the loop. The
            ' rows loaded here are left as they are.
            Massn.HoleDaten(ResourceStrings.LookupString(566634), False, False)

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            ' The bar is reset with the user row count because the loop advances it once per user
            ' row, including rows that produce no target row.
            ProgressForm.reset(ResourceStrings.LookupString(23764), userDb.Tabelle.Rows.Count)
            ProgressForm.Refresh()

            Application.DoEvents()
            ProgressForm.BringToFront()

            For Each Row As DataRow In userDb.Tabelle.Rows
                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                ' Only rows whose type column parses to 2 or 3 are copied. Because Or does not
                ' short-circuit, the column is parsed twice. A value that is not integer text
                ' throws in Int32.Parse and ends the whole run in the outer Catch.
                If Int32.Parse(Row.Item(ResourceStrings.LookupString(566592)).ToString) = 2 _
                    Or Int32.Parse(Row.Item(ResourceStrings.LookupString(566592)).ToString) = 3 Then

                    Dim rowdest As DataRow = Massn.Tabelle.NewRow

                    ' The key column of the new row is copied unchanged from the user row.
                    rowdest.Item(ResourceStrings.LookupString(566602)) = Row.Item(ResourceStrings.LookupString(575859))

                    ' The value column takes the first source column when it has a value and
                    ' records 0 in the flag column. When that column is DBNull, it falls back to
                    ' the other source column and records 1, so the flag tells which source
                    ' supplied the value.
                    If Not Row.Item(ResourceStrings.LookupString(10198)) Is DBNull.Value Then
                        rowdest.Item(ResourceStrings.LookupString(210075)) = Row.Item(ResourceStrings.LookupString(10198))
                        rowdest.Item(ResourceStrings.LookupString(228004)) = 0
                    Else
                        rowdest.Item(ResourceStrings.LookupString(210075)) = Row.Item(ResourceStrings.LookupString(567984))
                        rowdest.Item(ResourceStrings.LookupString(228004)) = 1
                    End If

                    ' The stored number is the source value minus one, so 5 is written as 4 and 1
                    ' becomes 0. The source is parsed from its text, so a non-numeric value
                    ' throws.
                    rowdest.Item(ResourceStrings.LookupString(210059)) = Int32.Parse(Row.Item(ResourceStrings.LookupString(567979)).ToString) - 1
                    Massn.Tabelle.Rows.Add(rowdest)

                End If

                Application.DoEvents()
                ' The cancel check runs inside the loop too, so closing the window stops the copy
                ' within one row. Rows added so far are not saved, because Speichern comes after
                ' the loop.
                If ProgressForm.Visible = False Then
                    MsgBox(ResourceStrings.LookupString(566741))
                    UpdateDatabase = False
                    Exit Function
                End If

            Next

            ' All target rows built in the loop are written here in one save.
            Massn.Speichern("", Nothing)

            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(567963) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If
            Application.DoEvents()

            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            '' - Zielstruktur: Dataset

            Dim mnDataSet As New DataSet

            Dim mnSourceDb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim tblMn As DataTable

            ' tblMn is filled through massnAdapter, so its rows and columns come from the
            ' adapter's select text. Fill leaves the loaded rows unchanged, so the later Update
            ' sends only the rows added in the loop.
            tblMn = mnDataSet.Tables.Add(ResourceStrings.LookupString(568063))
            massnAdapter.Fill(tblMn)

            ' These are the source rows for the second copy loop, and the progress bar is reset to
            ' their count.
            mnSourceDb.HoleDaten(ResourceStrings.LookupString(568032), False, False)

            ProgressForm.reset(ResourceStrings.LookupString(24384), mnSourceDb.Tabelle.Rows.Count)
            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            For Each Row As DataRow In mnSourceDb.Tabelle.Rows

                Application.DoEvents()
                If ProgressForm.Visible = False Then
                    MsgBox(ResourceStrings.LookupString(566741))
                    UpdateDatabase = False
                    Exit Function
                End If

                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                ' For each source row, the user record is fetched by appending the row's key to
                ' the query text. A source row without a matching user record is skipped; when
                ' several records match, only the first is used.
                userDb.HoleDaten(ResourceStrings.LookupString(568006) & Row.Item(ResourceStrings.LookupString(210059)).ToString, False, False)

                If userDb.AnzahlZeilen = 0 Then Continue For

                Dim userRow As DataRow = userDb.Tabelle.Rows(0)

                Dim rowdest As DataRow = tblMn.NewRow

                ' Which destination column is filled depends on the source. When the column tested
                ' here is DBNull, the other user column goes into one target column; otherwise the
                ' tested column goes into a different target column, so each new row fills exactly
                ' one of the two.
                If userRow.Item(ResourceStrings.LookupString(567984)) Is DBNull.Value Then
                    rowdest.Item(ResourceStrings.LookupString(166312)) = userRow.Item(ResourceStrings.LookupString(10198))
                Else
                    rowdest.Item(ResourceStrings.LookupString(567852)) =
                    userRow.Item(ResourceStrings.LookupString(567984))
                End If
                ' The column named by resource 166390 is copied under the same name, so source and
                ' target must both have it.
                rowdest.Item(ResourceStrings.LookupString(166390)) = Row.Item(ResourceStrings.LookupString(166390))

                ' The stored reference is whatever GetEntityId returns for the user's parsed
                ' number. A non-numeric value throws before the call.
                rowdest.Item(ResourceStrings.LookupString(227947)) =
                    GetEntityId(Int32.Parse(userRow.Item(ResourceStrings.LookupString(226768)).ToString))


                ' The flag is 1 when the first tested column equals 7 or the type column is 12 or
                ' more, else 0. Type 12 gives 1 whatever the other value is, while type 3 with the
                ' other value 5 gives 0.
                If Int32.Parse(userRow.Item(ResourceStrings.LookupString(567826)).ToString) = 7 _
                    Or Int32.Parse(userRow.Item(ResourceStrings.LookupString(566592)).ToString) >= 12 Then
                    rowdest.Item(ResourceStrings.LookupString(567836)) = 1
                Else
                    rowdest.Item(ResourceStrings.LookupString(567836)) = 0
                End If

                ' Rows are only collected here; nothing reaches the database until
                ' massnAdapter.Update below.
                tblMn.Rows.Add(rowdest)

            Next

            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(567823) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If
            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            ' Update processes the table by row state. Only the rows added in the loop are in the
            ' Added state, and each is sent with the insert command the builder generated from the
            ' select text.
            massnAdapter.Update(tblMn)

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If
            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(567914) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            '' zuordnungen ³bertragen

            '' - quellstruktur

            'Quelle 1 hier (dient auch als Ziel 1), Ziel 1 als Quelle2

            Dim DsBeschUmf As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim DsBeschMsg As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim DsUmfBesch As New DataSet

            ' DsBeschMsg is loaded with the same select text that zuordAdapter was built with.
            DsBeschMsg.HoleDaten(ResourceStrings.LookupString(565745), True, False)

            '' Quelle: alle Massnahmen

            DsBeschUmf.HoleDaten(ResourceStrings.LookupString(568246), False, False)

            ' tblZuordnung receives the existing assignment rows from zuordAdapter. New rows are
            ' appended in the loop and inserted by zuordAdapter.Update afterwards.
            Dim tblZuordnung As DataTable = DsUmfBesch.Tables.Add(ResourceStrings.LookupString(568238))
            zuordAdapter.Fill(tblZuordnung)

            ' counter counts the assignment rows actually added. The option loops further down
            ' reuse the same variable as their index, which resets it.
            Dim counter As Integer = 0

            ' The bar's maximum follows the number of source rows, and its value is set to 0
            ' explicitly before the loop advances it once per row.
            ProgressForm.reset(ResourceStrings.LookupString(23882), DsBeschUmf.Tabelle.Rows.Count)
            ProgressForm.ProgressBar.Value = 0
            ProgressForm.Update()

            ' baseQuery is the fixed front of the per-row query. Each iteration appends the row's
            ' key, a fixed piece and the number 19, so only the key differs between rows.
            Dim baseQuery As String = ResourceStrings.LookupString(568209)

            baseQuery = baseQuery & ResourceStrings.LookupString(567504)
            baseQuery = baseQuery & ResourceStrings.LookupString(567676)

            ' Both helpers are created once and reused for every row; each row issues new
            ' HoleDaten calls on them.
            Dim measureDb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim lookupDb As New lorreVel.DBDaten(AppGlobals.FDB)

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            For Each Row As DataRow In DsBeschUmf.Tabelle.Rows

                Application.DoEvents()
                If ProgressForm.Visible = False Then
                    MsgBox(ResourceStrings.LookupString(566741))
                    UpdateDatabase = False
                    Exit Function
                End If

                ProgressForm.ProgressBar.Value += 1
                ProgressForm.Update()

                ' A new assignment row is created for every source row, but it is added only when
                ' the lookup finds a match. Otherwise it stays detached and is dropped.
                Dim zuoRow As DataRow = tblZuordnung.NewRow

                Dim query As String = baseQuery & Row.Item(ResourceStrings.LookupString(210059)).ToString &
                    ResourceStrings.LookupString(550723)
                ' The & operator turns the integer 19 into its text, so the query ends with the
                ' digits 19.
                query = query & ResourceStrings.LookupString(567645) & 19

                ''' ************************************  ACHTUNG HIER WIRD DIE REFNR
                '''   in Massnahmen erwartet!!!!

                measureDb.HoleDaten(query, True, False)

                ' No matching row means no assignment for this source row; the empty Then branch
                ' moves on to the next row.
                If measureDb.AnzahlZeilen = 0 Then
                Else

                    ' Only the first matching row is used, even if the query returns several.
                    Dim measureRow As DataRow = measureDb.Tabelle.Rows(0)

                    ' istNeu records which of two columns supplied the value: 0 when the column
                    ' tested here is DBNull, 1 otherwise. The same number goes into the flag
                    ' column and into the key lookup below, so the two stay consistent.
                    Dim istNeu As Int32

                    If measureRow.Item(ResourceStrings.LookupString(569012)) Is DBNull.Value Then
                        zuoRow.Item(ResourceStrings.LookupString(166312)) = measureRow.Item(ResourceStrings.LookupString(568980))
                        zuoRow.Item(ResourceStrings.LookupString(228004)) = 0
                        istNeu = 0


                    Else
                        zuoRow.Item(ResourceStrings.LookupString(166312)) = measureRow.Item(ResourceStrings.LookupString(568972))
                        zuoRow.Item(ResourceStrings.LookupString(228004)) = 1
                        istNeu = 1
                    End If

                    ' Seven columns are copied unchanged from the source row, so the source and
                    ' assignment tables must both have columns under these names.
                    zuoRow.Item(ResourceStrings.LookupString(36853)) = Row.Item(ResourceStrings.LookupString(36853))
                    zuoRow.Item(ResourceStrings.LookupString(2688)) = Row.Item(ResourceStrings.LookupString(2688))
                    zuoRow.Item(ResourceStrings.LookupString(153059)) = Row.Item(ResourceStrings.LookupString(153059))
                    zuoRow.Item(ResourceStrings.LookupString(166231)) = Row.Item(ResourceStrings.LookupString(166231))
                    zuoRow.Item(ResourceStrings.LookupString(167591)) = Row.Item(ResourceStrings.LookupString(167591))
                    zuoRow.Item(ResourceStrings.LookupString(166214)) = Row.Item(ResourceStrings.LookupString(166214))
                    zuoRow.Item(ResourceStrings.LookupString(167561)) = Row.Item(ResourceStrings.LookupString(167561))

                    Dim StNr As Integer

                    ' StNr prefers the column tested first and falls back to the other when it is
                    ' DBNull. A value that is not an integer throws, is logged through jvErr and
                    ' makes the function return False.
                    Try
                        If measureRow.Item(ResourceStrings.LookupString(569068)) Is DBNull.Value Then
                            StNr = Int32.Parse(measureRow.Item(ResourceStrings.LookupString(569025)).ToString)
                        Else
                            StNr = Int32.Parse(measureRow.Item(ResourceStrings.LookupString(569068)).ToString)
                        End If
                        ' The lookup combines StNr, the row's key and istNeu. Exactly one match
                        ' supplies the stored reference; zero or several matches store StNr
                        ' itself, so StNr 42 with two matches stores 42.
                        lookupDb.HoleDaten(ResourceStrings.LookupString(568894) & StNr &
                                             ResourceStrings.LookupString(568837) & measureRow.Item(ResourceStrings.LookupString(575859)).ToString & ResourceStrings.LookupString(568948) & istNeu, True, False)

                        If lookupDb.AnzahlZeilen = 1 Then
                            zuoRow.Item(ResourceStrings.LookupString(227947)) =
                                lookupDb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227))
                        Else
                            zuoRow.Item(ResourceStrings.LookupString(227947)) = StNr
                        End If
                    Catch ex As Exception
                        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                        UpdateDatabase = False
                        Exit Function
                    End Try


                    ' LfNr follows the same fallback, with the column tested first winning unless
                    ' it is DBNull. Unlike StNr, it is written directly without a lookup.
                    Dim LfNr As Int32
                    Try
                        If measureRow.Item(ResourceStrings.LookupString(568933)) Is DBNull.Value Then
                            LfNr = Int32.Parse(measureRow.Item(ResourceStrings.LookupString(568902)).ToString)
                        Else
                            LfNr = Int32.Parse(measureRow.Item(ResourceStrings.LookupString(568933)).ToString)
                        End If

                        zuoRow.Item(ResourceStrings.LookupString(569279)) = LfNr
                    Catch ex As Exception
                        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                        UpdateDatabase = False
                        Exit Function
                    End Try

                    ' The same preference rule applies here: the column tested wins, and the other
                    ' fills in when it is DBNull.
                    If measureRow.Item(ResourceStrings.LookupString(569250)) Is DBNull.Value Then
                        zuoRow.Item(ResourceStrings.LookupString(227512)) = measureRow.Item(ResourceStrings.LookupString(569223))
                    Else
                        zuoRow.Item(ResourceStrings.LookupString(227512)) = measureRow.Item(ResourceStrings.LookupString(569250))
                    End If

                    ' If the table rejects the row, the failure is logged and the run aborts. The
                    ' assignment rows collected so far are then left unsaved.
                    Try
                        tblZuordnung.Rows.Add(zuoRow)
                    Catch ex As Exception
                        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                        UpdateDatabase = False
                        Exit Function
                    End Try

                    counter += 1
                End If
            Next

            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(569332) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            ' All collected assignment rows are inserted in one Update call. Its return value, the
            ' number of rows written, is not checked.
            zuordAdapter.Update(tblZuordnung)
            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(569303) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            ' A fixed list of commands now runs in order on localDb. Each of the fourteen checked
            ' ones stops the run at the first failure, so later commands run only after earlier
            ' ones reported success.
            Dim localDb As New lorreVel.DBDaten(AppGlobals.FDB)
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(569143), False) Then
                UpdateDatabase = False
                Exit Function
            End If

            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(569120), False) Then
                UpdateDatabase = False
                Exit Function
            End If

            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(569112), False) Then
                UpdateDatabase = False
                Exit Function
            End If

            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(569202), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(569195), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(569158), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568496), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568450), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568519), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            Application.DoEvents()
            ' After the ninth command the thread pauses for half a second, with DoEvents just
            ' before so pending window messages are handled first. The tenth command runs only
            ' after that pause.
            System.Threading.Thread.Sleep(500)

            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568440), False) Then
                UpdateDatabase = False
                Exit Function
            End If

            Application.DoEvents()
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568398), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568709), False) Then
                UpdateDatabase = False
                Exit Function
            End If

            Application.DoEvents()
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568632), False) Then
                UpdateDatabase = False
                Exit Function
            End If
            If Not localDb.pfcSqlCmd(ResourceStrings.LookupString(568606), False) Then
                UpdateDatabase = False
                Exit Function
            End If

            Application.DoEvents()

            ' MigrateRowIds runs only after all fourteen checked commands succeeded, and a False
            ' result ends the run.
            If Not MigrateRowIds() Then
                UpdateDatabase = False
                Exit Function
            End If


            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If


            ' From here on, the results of pfcSqlCmd are ignored: a failing command does not stop
            ' the later ones, and the function can still return True. Where & 1 is appended, the
            ' integer becomes the text 1 at the end of the command.
            localDb.pfcSqlCmd(ResourceStrings.LookupString(568694), False)
            '' - Berufsgenossenschaft
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561828) & _
            1, False)

            '' - Beurteilungen
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561797), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561903), False)


            ''- erstmals vorhanden, fehlt im replik. 4.4.3.
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561711), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561774), False)

            ''- erstmals vorhanden, fehlt im replik. 4.4.3.
            localDb.pfcSqlCmd(ResourceStrings.LookupString(562093), False)

            '' - Beurteilungen Bilder
            localDb.pfcSqlCmd(ResourceStrings.LookupString(562163) &
                      1, False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(562131), False)

            '' - Massnahmen
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561957) &
                      1, False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561921), False)

            '' - Umf³lleStoff
            localDb.pfcSqlCmd(ResourceStrings.LookupString(562007) &
                      1, False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561335), False)


            '' - Umf³lleStoffsubstanzen
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561305) &
                      1, False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561381), False)


            ''- Betriebsmittel
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561205) &
                      1, False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561183), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561261), False)

            '' grundlage (mainversion, mitgliedschaft)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561598) &
                      1, False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561561), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(561633), False)

            '' Massnahmen - FirstSteps
            localDb.pfcSqlCmd(ResourceStrings.LookupString(562916), False)

            '' erstmals vorhanden, fehlt im replik. 4.4.3.

            localDb.pfcSqlCmd(ResourceStrings.LookupString(562712), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(563092), False)

            '' ProgramLab.anzahl - aktuelle nomenklatur verstÑndlich

            Dim Sqlbef As String = ResourceStrings.LookupString(562978)

            ' Sqlbef is rebuilt from resource fragments for each statement and sent once complete.
            ' Several fragments appear in more than one statement, so changing a shared resource
            ' changes all of them.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563064)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(563038)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(563017)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(562340)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(562331)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562417)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562411)


            Sqlbef = Sqlbef & ResourceStrings.LookupString(562392)
            ' The first assembled statement has nine fragments and is sent with its result
            ' ignored.
            localDb.pfcSqlCmd(Sqlbef, False)

            ' The second statement starts again from its own first fragment instead of appending
            ' to the previous text.
            Sqlbef = ResourceStrings.LookupString(562235)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(562278)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562261)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562253)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(562599)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562579)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(562676)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562655)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562549)


            localDb.pfcSqlCmd(Sqlbef, False)

            '' gaestebuch
            localDb.pfcSqlCmd(ResourceStrings.LookupString(563903), False)

            ''z³sammenbr³ter
            Sqlbef = ResourceStrings.LookupString(563910)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(563731)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563712)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563825)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563816)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563791)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564153)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564118)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564100)

            ' Fragments 564183 and 564163 appear in this statement and in the next one, in the
            ' same order.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564222)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564183)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564163)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564016)

            localDb.pfcSqlCmd(Sqlbef, False)

            Sqlbef = ResourceStrings.LookupString(564010)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564088)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564054)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564043)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564183)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564163)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(563363)
            localDb.pfcSqlCmd(Sqlbef, False)

            ' The first two statements built from here share fragment 563419 and the closing
            ' fragment 563306; each is sent separately.
            Sqlbef = ResourceStrings.LookupString(563358)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(563435)

            '' New erstmals vorhanden, fehlt im replik. 4.4.3.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563419)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563404)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563237)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563306)
            localDb.pfcSqlCmd(Sqlbef, False)

            Sqlbef = ResourceStrings.LookupString(563601)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563694)

            '' New erstmals vorhanden, fehlt im replik. 4.4.3.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563419)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563677)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563508)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563306)
            localDb.pfcSqlCmd(Sqlbef, False)

            ' This is the longest statement. It reuses fragments 563694 and 563435 from the two
            ' before it, 562417 from the first statement, and 563508.
            Sqlbef = ResourceStrings.LookupString(563582)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563694)

            '' New erstmals vorhanden, fehlt im replik. 4.4.3.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563435)

            '' bausteinfunktionen
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564915)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564907)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564879)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564985)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564947)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564939)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564783)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564761)

            Sqlbef = Sqlbef & ResourceStrings.LookupString(564851)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564843)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564815)

            ''New erstmals vorhanden, fehlt im replik. 4.4.3.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(565177)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(562417)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(565139)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(563508)

            ''New erstmals vorhanden, fehlt im replik. 4.4.3.
            Sqlbef = Sqlbef & ResourceStrings.LookupString(565129)
            localDb.pfcSqlCmd(Sqlbef, False)

            '' beurteilungstafeln
            Sqlbef = ResourceStrings.LookupString(565054)


            Sqlbef = Sqlbef & ResourceStrings.LookupString(565110)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(565090)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(565072)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(565057)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564411)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564371)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564354)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564455)
            Sqlbef = Sqlbef & ResourceStrings.LookupString(564441)

            localDb.pfcSqlCmd(Sqlbef, False)

            '' displayausgabemodus
            Sqlbef = ResourceStrings.LookupString(564338)
            ' Each following single-fragment statement is assigned to Sqlbef only to be sent, and
            ' none of their results is checked.
            localDb.pfcSqlCmd(Sqlbef, False)


            '' taetigkeiten
            Sqlbef = ResourceStrings.LookupString(564624)
            localDb.pfcSqlCmd(Sqlbef, False)

            '' berufsgenossenschaftsitem
            Sqlbef = ResourceStrings.LookupString(564714)
            localDb.pfcSqlCmd(Sqlbef, False)

            '' beurteilungsbilder
            Sqlbef = ResourceStrings.LookupString(564521)
            localDb.pfcSqlCmd(Sqlbef, False)

            '' beurteilungsitem
            Sqlbef = ResourceStrings.LookupString(564578)
            localDb.pfcSqlCmd(Sqlbef, False)

            Sqlbef = ResourceStrings.LookupString(557730)
            localDb.pfcSqlCmd(Sqlbef, False)

            Sqlbef = ResourceStrings.LookupString(557817)

            localDb.pfcSqlCmd(Sqlbef, False)

            '' optionen ³bertragen
            Dim masterDb As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            ' masterDb reads through AppGlobals.SecondaryConnection, while optionDb and the other
            ' helpers use AppGlobals.FDB. The option values are therefore looked up in the second
            ' database and written into the first.
            Dim optionDb As New lorreVel.DBDaten(AppGlobals.FDB)


            ' ha_master(3, 5) holds four entries of six texts each. Per entry, 0 is appended to
            ' the load and command texts, 1 is the column read from each loaded row, 2 and 3 are
            ' pieces of the master lookup, 4 is a marker searched in each cell, and 5 is the
            ' default written when the lookup finds nothing. Text 5 must convert with CInt.
            Dim ha_master(3, 5) As String

            ha_master(0, 0) = ResourceStrings.LookupString(437448)
            ha_master(0, 1) = ResourceStrings.LookupString(576407)
            ha_master(0, 2) = ResourceStrings.LookupString(557618)
            ha_master(0, 3) = ResourceStrings.LookupString(557604)

            ha_master(0, 4) = ResourceStrings.LookupString(557612)

            ha_master(0, 5) = ResourceStrings.LookupString(557594)

            ha_master(1, 0) = ResourceStrings.LookupString(437311)
            ha_master(1, 1) = ResourceStrings.LookupString(412201)

            ha_master(1, 2) = ResourceStrings.LookupString(557618)
            ha_master(1, 3) = ResourceStrings.LookupString(557604)
            ha_master(1, 4) = ResourceStrings.LookupString(557612)
            ha_master(1, 5) = ResourceStrings.LookupString(557594)


            ha_master(2, 0) = ResourceStrings.LookupString(576097)
            ha_master(2, 1) = ResourceStrings.LookupString(576104)
            ha_master(2, 2) = ResourceStrings.LookupString(557618)
            ha_master(2, 3) = ResourceStrings.LookupString(557604)

            ha_master(2, 4) = ResourceStrings.LookupString(557612)

            ha_master(2, 5) = ResourceStrings.LookupString(557594)

            ' The last entry differs from the first three only in its marker and default; texts 2
            ' and 3 are the same for all four entries.
            ha_master(3, 0) = ResourceStrings.LookupString(576388)
            ha_master(3, 1) = ResourceStrings.LookupString(576395)

            ha_master(3, 2) = ResourceStrings.LookupString(557618)
            ha_master(3, 3) = ResourceStrings.LookupString(557604)
            ha_master(3, 4) = ResourceStrings.LookupString(557571)
            ha_master(3, 5) = ResourceStrings.LookupString(557695)


            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            ' GetUpperBound(0) is 3, so the loop below sets the bar to 0, 1, 2 and 3 in turn.
            ProgressForm.reset(ResourceStrings.LookupString(59678), ha_master.GetUpperBound(0))
            ProgressForm.ProgressBar.Value = 0
            ProgressForm.Update()


            For counter = 0 To ha_master.GetUpperBound(0)

                If ProgressForm.Visible = False Then
                    MsgBox(ResourceStrings.LookupString(566741))
                    UpdateDatabase = False
                    Exit Function
                End If

                ProgressForm.ProgressBar.Value = counter
                ProgressForm.Update()

                ' A command built from the entry's text 0 runs on optionDb before its rows are
                ' loaded. Each loaded row is then mapped to a value from the second database.
                optionDb.pfcSqlCmd(ResourceStrings.LookupString(557688) & ha_master(counter, 0) _
                                  & ResourceStrings.LookupString(557675), False)

                optionDb.HoleDaten(ResourceStrings.LookupString(2933) & ha_master(counter, 0), True, False)

                For Each optRow As DataRow In optionDb.Tabelle.Rows
                    Dim cellText As String = optRow.Item(ha_master(counter, 1)).ToString
                    ' When the cell contains the marker, the marker and the text of resource 54824
                    ' are removed, the rest is trimmed, and the remainder is used in the lookup.
                    ' CompareMethod.Binary makes these replacements case-sensitive. Otherwise the
                    ' untrimmed cell text goes into a differently built lookup.
                    If cellText.Contains(ha_master(counter, 4)) Then
                        Dim somestring As String
                        somestring = Replace(optRow.Item(ha_master(counter, 1)).ToString, ha_master(counter, 4), "", 1, -1, CompareMethod.Binary)
                        somestring = Replace(somestring, ResourceStrings.LookupString(54824), "", 1, -1, CompareMethod.Binary)
                        somestring = somestring.Trim

                        masterDb.HoleDaten(ResourceStrings.LookupString(557639) & ha_master(counter, 2) & ResourceStrings.LookupString(565767) & ha_master(counter, 3) &
                            ResourceStrings.LookupString(165353) & somestring & ResourceStrings.LookupString(558003), True, False)

                        ' With no master match, the entry's default converted by CInt is written.
                        ' A match writes the first row's value from column 557985. Both branches
                        ' write the same target column.
                        If masterDb.Tabelle.Rows.Count = 0 Then
                            optRow.Item(ResourceStrings.LookupString(94746)) = CInt(ha_master(counter, 5))
                        Else

                            optRow.Item(ResourceStrings.LookupString(94746)) = masterDb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(557985))
                        End If
                    Else
                        masterDb.HoleDaten(ResourceStrings.LookupString(557995) & ha_master(counter, 2) &
                                         ResourceStrings.LookupString(2922) & ha_master(counter, 3) &
                                         ResourceStrings.LookupString(165353) & optRow.Item(ha_master(counter, 1)).ToString &
                                         ResourceStrings.LookupString(144001), True, False)

                        If masterDb.Tabelle.Rows.Count = 0 Then
                            optRow.Item(ResourceStrings.LookupString(94746)) = CInt(ha_master(counter, 5))
                        Else
                            optRow.Item(ResourceStrings.LookupString(94746)) = masterDb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(557985))

                        End If
                    End If

                Next
                ' Only entries 0 and 3 get this extra command, built from their texts 1 and 0.
                If counter = 0 Or counter = 3 Then
                    optionDb.pfcSqlCmd(ResourceStrings.LookupString(557976) &
                                      ha_master(counter, 1) & ResourceStrings.LookupString(557964) &
                                      ha_master(counter, 0) & ResourceStrings.LookupString(22790), False)
                End If

                ' These commands are sent before Speichern, which writes the values mapped in the
                ' row loop back afterwards. Moving the save above them would change that order.
                optionDb.pfcSqlCmd(ResourceStrings.LookupString(557688) & ha_master(counter, 0) &
                                  ResourceStrings.LookupString(558071) & ha_master(counter, 1) & ResourceStrings.LookupString(22790), False)

                optionDb.Speichern("", Nothing)

            Next


            '' zweitbefullung: Beurteilungstafeln

            Dim ha_second(3, 2) As String
            Dim tableDb As New lorreVel.DBDaten(AppGlobals.FDB)


            ' ha_second is declared with three columns, but only columns 0 and 1 are filled and
            ' read. Text 0 is used like a table text, and text 1 is the column that is both
            ' matched and overwritten.
            ha_second(0, 0) = ResourceStrings.LookupString(437468)
            ha_second(0, 1) = ResourceStrings.LookupString(95280)

            ha_second(1, 0) = ResourceStrings.LookupString(558064)
            ha_second(1, 1) = ResourceStrings.LookupString(40357)

            ha_second(2, 0) = ResourceStrings.LookupString(576486)
            ha_second(2, 1) = ResourceStrings.LookupString(195993)

            ha_second(3, 0) = ResourceStrings.LookupString(558039)
            ha_second(3, 1) = ResourceStrings.LookupString(92839)

            '' lookup bef³llen
            masterDb.HoleDaten(ResourceStrings.LookupString(558045), True, False)

            ' As with the options, the bar is reset with the upper bound 3 and stepped from 0 to
            ' 3.
            ProgressForm.reset(ResourceStrings.LookupString(59648), ha_second.GetUpperBound(0))
            ProgressForm.ProgressBar.Value = 0
            ProgressForm.Update()

            Dim keyDb As New lorreVel.DBDaten(AppGlobals.FDB)

            For counter = 0 To ha_second.GetUpperBound(0)

                If ProgressForm.Visible = False Then
                    MsgBox(ResourceStrings.LookupString(566741))
                    UpdateDatabase = False
                    Exit Function
                End If

                ProgressForm.ProgressBar.Value = counter
                ProgressForm.Update()

                Dim keyQuery As String

                ' keyQuery combines text 1 and text 0 of the entry, and the first column of each
                ' returned row is collected below.
                keyQuery = ResourceStrings.LookupString(36162) & ha_second(counter, 1) &
                    ResourceStrings.LookupString(565881) & ha_second(counter, 0)

                keyDb.HoleDaten(keyQuery, True, False)

                ' An empty key result leaves this entry untouched; the empty Then branch skips to
                ' the next entry.
                If keyDb.AnzahlZeilen = 0 Then
                Else
                    ' bigsel is the prefix, the first key, then a separator and key for each
                    ' further key, then the closing text of resource 54824. Keys 4, 9 and 11 give
                    ' prefix, 4, separator, 9, separator, 11, closing. The loop starts at 1
                    ' because the first key has no separator.
                    Dim bigsel As String = ResourceStrings.LookupString(557880)

                    bigsel = bigsel & keyDb.Tabelle.Rows(0).Item(0).ToString

                    For i = 1 To keyDb.Tabelle.Rows.Count - 1
                        bigsel = bigsel & ResourceStrings.LookupString(19217) & keyDb.Tabelle.Rows(i).Item(0).ToString
                    Next
                    bigsel = bigsel & ResourceStrings.LookupString(54824)

                    ' The assembled query runs through the second connection, and masterDb's rows
                    ' drive the update loop below.
                    masterDb.HoleDaten(bigsel, True, False)

                    For Each lookupRow As DataRow In masterDb.Tabelle.Rows

                        ' For each lookup row, the target rows whose column matches the lookup key
                        ' from column 557911 are loaded. That same column is then overwritten with
                        ' the value from column 40357.
                        Dim tableQuery As String = ResourceStrings.LookupString(2933) & ha_second(counter, 0) &
                            ResourceStrings.LookupString(2922) & ha_second(counter, 1) &
                            ResourceStrings.LookupString(11567) & lookupRow.Item(ResourceStrings.LookupString(557911)).ToString & ResourceStrings.LookupString(22790)

                        tableDb.HoleDaten(tableQuery, True, False)


                        For Each targetRow As DataRow In tableDb.Tabelle.Rows
                            targetRow.Item(ha_second(counter, 1)) = lookupRow.Item(ResourceStrings.LookupString(40357))
                        Next

                        ' Each lookup row's changes are saved before the next load into tableDb,
                        ' so there is one save per lookup row.
                        tableDb.Speichern("", Nothing)

                    Next
                End If
            Next

            '' finished: umf³llestoffe und beurteilungs_tafeln
            ''' change 4.5.8  abweichung aufgrund fehlerhaftem Replikation

            localDb.pfcSqlCmd(ResourceStrings.LookupString(557917), False)
            ' These fixed commands run in this order, with their results ignored.
            localDb.pfcSqlCmd(ResourceStrings.LookupString(557238), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(557219), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(557215), False)

            localDb.pfcSqlCmd(ResourceStrings.LookupString(557196), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(557282), False)

            localDb.pfcSqlCmd(ResourceStrings.LookupString(557277), False)
            localDb.pfcSqlCmd(ResourceStrings.LookupString(557118), False)

            Dim addressDb As New lorreVel.DBDaten(AppGlobals.FDB)

            addressDb.HoleDaten(ResourceStrings.LookupString(218251), True, False)

            ' Rows(0) requires the load to return at least one row. With none, indexing throws and
            ' the outer Catch returns False.
            Dim addressRow As DataRow = addressDb.Tabelle.Rows(0)

            ' The old value of column 21859 is copied into column 356873 only when that column is
            ' still DBNull, and before 21859 is overwritten. Reversing the two steps would copy
            ' the new fixed text instead of the old value.
            If addressRow.Item(ResourceStrings.LookupString(356873)) Is DBNull.Value Then
                addressRow.Item(ResourceStrings.LookupString(356873)) = addressRow.Item(ResourceStrings.LookupString(21859))
            End If
            addressRow.Item(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(557085)

            ' Only the first row was changed, so only its edits are saved.
            addressDb.Speichern("", Nothing)

            Application.DoEvents()
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
                Exit Function
            End If

            Application.DoEvents()

            Dim finishTime As DateTime = DateTime.Now

            If DatabaseUpdater.SkipRegistryCheck Then
                Dim endTime As DateTime = DateTime.Now
                Debug.Print(ResourceStrings.LookupString(557062) & (endTime.Subtract(startTime)).Minutes _
                            & ResourceStrings.LookupString(197497) & (endTime.Subtract(startTime)).Seconds &
                            ResourceStrings.LookupString(566569))
                startTime = DateTime.Now
            End If

            ' A last visibility check decides the result. A closed window gives False with a
            ' message even though every step has run; otherwise the result is rec, which is True
            ' here.
            If ProgressForm.Visible = False Then
                MsgBox(ResourceStrings.LookupString(566741))
                UpdateDatabase = False
            Else
                UpdateDatabase = rec
            End If

        Catch ex As Exception

            ' Any exception not handled by an inner Try ends up here; it is logged through jvErr
            ' and the result is False.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            UpdateDatabase = False

        Finally

            ' The adapters and builders lose their references here. Finally runs on every Exit
            ' Function inside the Try, so the progress window is closed after success,
            ' cancellation and error alike.
            If Not massnAdapter Is Nothing Then massnAdapter = Nothing
            If Not Schlüssel Is Nothing Then Schlüssel = Nothing
            If Not zuordAdapter Is Nothing Then zuordAdapter = Nothing
            If Not patch Is Nothing Then patch = Nothing

            ProgressForm.Close()
        End Try

    End Function

End Module
