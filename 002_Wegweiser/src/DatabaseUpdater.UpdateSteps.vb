' Applies a series of numbered database update steps to the database behind the shared
' AppGlobals.FDB connection, one Boolean function per step, each taking the same database,
' versionInfo and source parameters. Most steps open the connection on demand, then run SQL text
' or row edits taken from resource strings through DBDaten objects. Each step passes its Boolean
' result through a chain of "If result Then result = ..." calls, so the first False skips
' everything after it. A step that gets through its work calls QueryVersionRecord and hands the
' final outcome to LogUpdateResult. Most steps report exceptions through clsJvErr.jvErr and return
' False, so a caller can decide from the result whether to go on.
Imports lorreVel
Imports ResourceStrings

Partial Friend Module DatabaseUpdater


    ''' <summary>
    ''' Holds the table names that RunSqlForEachTable walks, running two statements per name.
    ''' Nothing in this module fills it, so it must hold the wanted names before that step runs. If
    ''' it is Nothing, the For Each throws and the step returns False.
    ''' </summary>
    Public TableNames As List(Of String)

#Region "Updates"

    ''' <summary>
    ''' Opens no connection of its own and changes no data, so the result is just what
    ''' QueryVersionRecord returns, followed by logging. Seeding the result with True is what lets
    ''' the chained If call QueryVersionRecord.
    ''' </summary>
    Private Function RunPlainStep(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$24 - 2024.06.25 _
        'CheckNotNroDAtum für Kapiteleinsichten wird nun erst mit Aufruf der BG-SELDARIO Übersicht ausgelöst
        RunPlainStep = True
        Try
            If RunPlainStep Then RunPlainStep = QueryVersionRecord(database, versionInfo, source)
            ' LogUpdateResult receives the outcome whether it is True or False. It is skipped only
            ' when an exception jumps to the Catch, where jvErr reports instead.
            LogUpdateResult(versionInfo, RunPlainStep, "")
        Catch ex As Exception
            ' Any exception lands here, including one thrown by QueryVersionRecord or
            ' LogUpdateResult. The step then returns False without a LogUpdateResult entry.
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunPlainStep = False
        End Try
    End Function


    ''' <summary>
    ''' Runs one resource-held SQL statement on the shared connection and records the version only
    ''' if that statement reported success.
    ''' </summary>
    Private Function RunOneSqlStatement(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$18 - 2023.04.03 _
        'Umnummerierung Einsicht EFV 4.11 auf 4.21 geliefert 2023.03.14
        RunOneSqlStatement = True
        Try
            ' Connects only when IstVerbunden is False, so a connection opened by an earlier step
            ' is reused as it is. The database argument therefore matters only for the first
            ' connect.
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            ' The DBDaten objects here are built on the shared AppGlobals.FDB connection rather
            ' than opening their own.
            Dim db As New DBDaten(AppGlobals.FDB)
            ' A False from pfcSqlCmd leaves the result False. QueryVersionRecord on the next line
            ' is then skipped, and LogUpdateResult logs a failure.
            If RunOneSqlStatement Then RunOneSqlStatement = db.pfcSqlCmd(LookupString(655001), False)

            If RunOneSqlStatement Then RunOneSqlStatement = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunOneSqlStatement, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunOneSqlStatement = False
        End Try
    End Function

    ''' <summary>
    ''' Runs two statements in fixed order, each gated on the one before. For example, if the first
    ''' returns False, the second statement and QueryVersionRecord never run and the step logs
    ''' False.
    ''' </summary>
    Private Function RunTwoSqlStatements(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$17 - 2023.02.04

        RunTwoSqlStatements = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            If RunTwoSqlStatements Then RunTwoSqlStatements = db.pfcSqlCmd(LookupString(658665), False)
            If RunTwoSqlStatements Then RunTwoSqlStatements = db.pfcSqlCmd(LookupString(658478), False)
            If RunTwoSqlStatements Then RunTwoSqlStatements = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunTwoSqlStatements, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunTwoSqlStatements = False
        End Try
    End Function

    ''' <summary>
    ''' Only makes sure the connection is open before recording the version. Unlike RunPlainStep, it
    ''' connects first.
    ''' </summary>
    Private Function RunConnectedStep(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$16 - 2022.09.27 _
        'Nummerierungs- und AT/Titelgrößenprobleme beseitigen
        RunConnectedStep = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)

            If RunConnectedStep Then RunConnectedStep = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunConnectedStep, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunConnectedStep = False
        End Try
    End Function

    ''' <summary>
    ''' For every entry of TableNames, builds statements as prefix, table name and suffix, using two
    ''' different suffixes per name.
    ''' </summary>
    Private Function RunSqlForEachTable(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$15 - 2022.06.08 _
        'Subnr und Nummer der Titel der Einsichten ins Verzeichnis aufnehmen
        RunSqlForEachTable = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)

            ' With names A and B, the order is A-first, A-second, B-first, B-second. After any
            ' False the loop keeps iterating but every later statement is skipped. An empty list
            ' leaves only the version record.
            For Each tableName As String In TableNames
                ' The table name is concatenated straight into the statement text, so each entry
                ' must be usable exactly as written there.
                If RunSqlForEachTable Then RunSqlForEachTable = db.pfcSqlCmd(LookupString(557688) & tableName & LookupString(658529), False)
                If RunSqlForEachTable Then RunSqlForEachTable = db.pfcSqlCmd(LookupString(557688) & tableName & LookupString(658497), False)
            Next

            If RunSqlForEachTable Then RunSqlForEachTable = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSqlForEachTable, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSqlForEachTable = False
        End Try
    End Function

    ''' <summary>
    ''' Same two-statement chain as RunTwoSqlStatements, using different resource keys.
    ''' </summary>
    Private Function RunSqlPairStep(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$14 - 2022.06.08 _
        'Versionsnummer neuer BG-SELDARIO Leistungsverzeichnisse aufnehmen
        RunSqlPairStep = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            If RunSqlPairStep Then RunSqlPairStep = db.pfcSqlCmd(LookupString(658863), False)
            If RunSqlPairStep Then RunSqlPairStep = db.pfcSqlCmd(LookupString(658915), False)
            If RunSqlPairStep Then RunSqlPairStep = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSqlPairStep, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSqlPairStep = False
        End Try
    End Function

    ''' <summary>
    ''' Runs three statements, each only if all before it returned True, and then records the
    ''' version.
    ''' </summary>
    Private Function RunThreeSqlStatements(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$13 - 2022.06.08 _
        'Versionsnummer neuer BG-SELDARIO Leistungsverzeichnisse aufnehmen
        RunThreeSqlStatements = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            If RunThreeSqlStatements Then RunThreeSqlStatements = db.pfcSqlCmd(LookupString(655183), False)
            If RunThreeSqlStatements Then RunThreeSqlStatements = db.pfcSqlCmd(LookupString(654581), False)
            If RunThreeSqlStatements Then RunThreeSqlStatements = db.pfcSqlCmd(LookupString(658747), False)
            If RunThreeSqlStatements Then RunThreeSqlStatements = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunThreeSqlStatements, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunThreeSqlStatements = False
        End Try
    End Function

    ''' <summary>
    ''' Calls DatabaseMaintenance.DeleteRowsByIds only for its effect; its return, if any, is not
    ''' used. The outcome therefore depends only on QueryVersionRecord and on whether an exception
    ''' is thrown.
    ''' </summary>
    Private Function ClearDataAndRun(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$12 - 2021.12.03
        ClearDataAndRun = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)

            DatabaseMaintenance.DeleteRowsByIds()
            If ClearDataAndRun Then ClearDataAndRun = QueryVersionRecord(database, versionInfo, source)
            ' This step and the next five pass the database name as the third argument of
            ' LogUpdateResult, where the other steps pass an empty string.
            LogUpdateResult(versionInfo, ClearDataAndRun, database)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ClearDataAndRun = False
        End Try
    End Function

    ''' <summary>
    ''' The first statement depends on the shape of a table; the second does not.
    ''' </summary>
    Private Function RunConditionalSql(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$11 - 2021.12.01 _
        'Wertpositionen 2 PrGru entfernen
        RunConditionalSql = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            ' HoleDaten loads a query result into db.Tabelle. Here it serves only to find out
            ' which columns exist.
            Call db.HoleDaten(LookupString(228619), True, False)
            ' When the column is absent, the first statement is skipped without touching the
            ' result, so the step still succeeds on databases that lack that column.
            If db.Tabelle.Columns.Contains(LookupString(654243)) Then
                If RunConditionalSql Then RunConditionalSql = db.pfcSqlCmd(LookupString(648452), False)
            End If
            If RunConditionalSql Then RunConditionalSql = db.pfcSqlCmd(LookupString(658793), False)
            If RunConditionalSql Then RunConditionalSql = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunConditionalSql, database)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunConditionalSql = False
        End Try
    End Function

    ''' <summary>
    ''' Hands the data work to clsSigePlanTools.vaterBezBereinigen and takes its Boolean as the step
    ''' result, replacing the initial True. A False there skips the version record.
    ''' </summary>
    Private Function CleanParentReferences(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$10 - 2021.11.29 _
        'Probleme mit bez, Stichwortverzeichnis
        CleanParentReferences = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)

            ' The Boolean from vaterBezBereinigen is assigned directly rather than chained, since
            ' nothing has run before it.
            CleanParentReferences = Wegweiser.clsSigePlanTools.vaterBezBereinigen()

            If CleanParentReferences Then CleanParentReferences = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, CleanParentReferences, database)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            CleanParentReferences = False
        End Try
    End Function

    ''' <summary>
    ''' Runs two statements in order, the second only if the first succeeded, and records the
    ''' version only if both did.
    ''' </summary>
    Private Function RunSqlPairWithPath(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$9 - 2021.11.23 _
        'pgr Spalte unique machen
        RunSqlPairWithPath = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            If RunSqlPairWithPath Then RunSqlPairWithPath = db.pfcSqlCmd(LookupString(717499), False)
            If RunSqlPairWithPath Then RunSqlPairWithPath = db.pfcSqlCmd(LookupString(717558), False)
            If RunSqlPairWithPath Then RunSqlPairWithPath = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSqlPairWithPath, database)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSqlPairWithPath = False
        End Try
    End Function

    ''' <summary>
    ''' Runs a single statement and records the version only if it reports success.
    ''' </summary>
    Private Function RunSingleSqlWithPath(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$8 - 2021.11.23 _
        'Lfnr bis 19.99
        RunSingleSqlWithPath = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            If RunSingleSqlWithPath Then RunSingleSqlWithPath = db.pfcSqlCmd(LookupString(717504), False)
            If RunSingleSqlWithPath Then RunSingleSqlWithPath = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSingleSqlWithPath, database)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSingleSqlWithPath = False
        End Try
    End Function

    ''' <summary>
    ''' Runs a two-statement chain like RunSqlPairWithPath, using different resource keys.
    ''' </summary>
    Private Function RunSqlPairTwo(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$7 - 2021.11.22 _
        'nur importieren wenn noch nicht vorhanden
        RunSqlPairTwo = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim db As New DBDaten(AppGlobals.FDB)
            If RunSqlPairTwo Then RunSqlPairTwo = db.pfcSqlCmd(LookupString(717330), False)
            If RunSqlPairTwo Then RunSqlPairTwo = db.pfcSqlCmd(LookupString(717416), False)
            If RunSqlPairTwo Then RunSqlPairTwo = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSqlPairTwo, database)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSqlPairTwo = False
        End Try
    End Function

    ''' <summary>
    ''' pfcSqlCmd is called with True as its second argument in this and most of the following
    ''' steps; the steps above pass False.
    ''' </summary>
    Private Function RunTransactionSql(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$6 - 2021.11.18 _
        'Tabellen Freigegeben leeren
        RunTransactionSql = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim SqlT As String
            Dim db As DBDaten
            db = New DBDaten(AppGlobals.FDB)
            SqlT = LookupString(717741)
            If RunTransactionSql Then RunTransactionSql = db.pfcSqlCmd(SqlT, True)
            If RunTransactionSql Then RunTransactionSql = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunTransactionSql, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunTransactionSql = False
        End Try
    End Function

    ''' <summary>
    ''' Runs four statements in order through the reused SqlT variable. The first False stops the
    ''' rest and the version record.
    ''' </summary>
    Private Function RunMultiSqlTransaction(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$5 - 2021.11.16 _
        'fest und Document entfernen
        RunMultiSqlTransaction = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim SqlT As String
            Dim db As DBDaten
            db = New DBDaten(AppGlobals.FDB)
            SqlT = LookupString(717605)
            If RunMultiSqlTransaction Then RunMultiSqlTransaction = db.pfcSqlCmd(SqlT, True)
            If RunMultiSqlTransaction Then
                SqlT = LookupString(717026)
                RunMultiSqlTransaction = db.pfcSqlCmd(SqlT, True)
            End If
            If RunMultiSqlTransaction Then
                SqlT = LookupString(716924)
                RunMultiSqlTransaction = db.pfcSqlCmd(SqlT, True)
            End If
            ' SqlT is assigned whatever the current result is, but the statement runs only if the
            ' three before it succeeded.
            SqlT = LookupString(717098)
            If RunMultiSqlTransaction Then RunMultiSqlTransaction = db.pfcSqlCmd(SqlT, True)
            If RunMultiSqlTransaction Then RunMultiSqlTransaction = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunMultiSqlTransaction, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunMultiSqlTransaction = False
        End Try
    End Function

    ''' <summary>
    ''' Makes one pass in two phases. Each phase walks a driving query, looks up matching rows for
    ''' every driving row, and reduces duplicates to one row carrying a fixed value.
    ''' </summary>
    Private Function ReconcileStatusRows(ByVal database As String, ByVal versionInfo As String() _
                                , ByVal source As String) As Boolean
        '$4 - 2021.10.20 _
        'alle Vorkomnisse einer leeren HBD und des zwischen der Nummer und der Bezeichnung befindlichen Durchstrichs aus allen FGH mit leerer HBD entfernen
        ReconcileStatusRows = True
        ' This Catch does not call jvErr: an exception just turns the result False. Because
        ' QueryVersionRecord and LogUpdateResult sit after End Try, the failure is still logged.
        Try
            ' db holds the driving query result and dbWork holds the rows fetched for each driving
            ' row. Both are built on AppGlobals.FDB before the connection check inside the loop.
            Dim dbWork As New DBDaten(AppGlobals.FDB)
            Dim db As New DBDaten(AppGlobals.FDB)
            ' All Debug.Print and MsgBox output below happens only while a debugger is attached,
            ' so normal runs show nothing.
            Dim debugMode As Boolean = Debugger.IsAttached
            ' The While never repeats, because every path through its body reaches an Exit While.
            ' It is a single pass in which Exit While acts as an early exit.
            While ReconcileStatusRows
                Dim SqlO As String
                Dim SqlN As String
                Dim SqlP As String
                If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
                ' Phase one: each row of this query drives one lookup built from two of its
                ' columns.
                db.HoleDaten(LookupString(652028), True, False)
                If db.Tabelle.Rows.Count > 0 Then
                    For Each row As DataRow In db.Tabelle.Rows
                        ' Single quotes in the row values are doubled before they are spliced into
                        ' the SQL text. A value such as it's becomes it''s and stays inside its
                        ' string literal.
                        SqlO = LookupString(158065) & row(LookupString(333542)).ToString.Replace("'", "''") & LookupString(717176) & row(LookupString(77981)).ToString.Replace("'", "''") & LookupString(717136)
                        dbWork.HoleDaten(SqlO, True, False)
                        Dim anz As Integer = dbWork.Tabelle.Rows.Count
                        ' Zero matches leave nothing to change. Exactly one match has its column
                        ' rewritten. More than one match are cut down to the first.
                        Select Case anz
                            Case 1
                                If debugMode Then Debug.Print(LookupString(717129) & dbWork.Tabelle.Rows(0).Item(LookupString(114733)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(114739)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(80282)).ToString)
                                ' The column gets a fixed resource value, and Speichern writes the
                                ' changed table back.
                                dbWork.Tabelle.Rows(0).Item(LookupString(114739)) = LookupString(155227)
                                dbWork.Speichern("", Nothing)
                            Case Is > 1
                                If debugMode Then Debug.Print("")
                                If debugMode Then Debug.Print(LookupString(718483))
                                ' Walks from the last index down to 1, so row 0 survives. For
                                ' example, with three matches, rows 2 and 1 are deleted and row 0
                                ' is kept and updated. A single Speichern call follows both the
                                ' deletes and the update.
                                For i As Integer = dbWork.Tabelle.Rows.Count - 1 To 1 Step -1
                                    If debugMode Then Debug.Print(LookupString(718476) & dbWork.Tabelle.Rows(i).Item(LookupString(114733)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(i).Item(LookupString(114739)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(i).Item(LookupString(80282)).ToString)
                                    dbWork.Tabelle.Rows(i).Delete()
                                Next
                                If debugMode Then Debug.Print(LookupString(717129) & dbWork.Tabelle.Rows(0).Item(LookupString(114733)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(114739)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(80282)).ToString)
                                dbWork.Tabelle.Rows(0).Item(LookupString(114739)) = LookupString(155227)
                                dbWork.Speichern("", Nothing)
                                If debugMode Then Debug.Print(LookupString(718548))
                                If debugMode Then Debug.Print("")
                        End Select
                    Next
                    ' One message follows phase one when its query returned rows and another when
                    ' it returned none. Neither stops phase two.
                    If debugMode Then MsgBox(LookupString(718543))
                Else
                    If debugMode Then MsgBox(LookupString(718345))
                End If

                ' Phase two repeats the same pattern with a different driving query and a
                ' different target value.
                db.HoleDaten(LookupString(718442), True, False)
                If db.Tabelle.Rows.Count > 0 Then
                    For Each row As DataRow In db.Tabelle.Rows
                        ' SqlP and SqlN hold the same two row values joined in both orders with
                        ' different separators, so the lookup can match either spelling.
                        SqlP = row(LookupString(12600)).ToString & LookupString(29325) & row(LookupString(12576)).ToString
                        SqlN = row(LookupString(12576)).ToString & LookupString(10201) & row(LookupString(12600)).ToString
                        ' All three spliced values are quoted by doubling single quotes, as in
                        ' phase one.
                        SqlO = LookupString(718779) & row(LookupString(81017)).ToString.Replace("'", "''") & LookupString(718829) & SqlP.Replace("'", "''") & LookupString(718788) & SqlN.Replace("'", "''") & LookupString(718650)
                        dbWork.HoleDaten(SqlO, True, False)
                        Dim anz As Integer = dbWork.Tabelle.Rows.Count
                        Select Case anz
                            Case 1
                                If debugMode Then Debug.Print(LookupString(718610) & dbWork.Tabelle.Rows(0).Item(LookupString(114733)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(114739)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(80282)).ToString)
                                ' Phase two writes a different resource value into the same column
                                ' that phase one sets.
                                dbWork.Tabelle.Rows(0).Item(LookupString(114739)) = LookupString(333685)
                                dbWork.Speichern("", Nothing)
                            Case Is > 1
                                If debugMode Then Debug.Print("")
                                If debugMode Then Debug.Print(LookupString(718483))
                                For i As Integer = dbWork.Tabelle.Rows.Count - 1 To 1 Step -1
                                    If debugMode Then Debug.Print(LookupString(718714) & dbWork.Tabelle.Rows(i).Item(LookupString(114733)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(i).Item(LookupString(114739)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(i).Item(LookupString(80282)).ToString)
                                    dbWork.Tabelle.Rows(i).Delete()
                                Next
                                If debugMode Then Debug.Print(LookupString(718610) & dbWork.Tabelle.Rows(0).Item(LookupString(114733)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(114739)).ToString & LookupString(10201) & dbWork.Tabelle.Rows(0).Item(LookupString(80282)).ToString)
                                dbWork.Tabelle.Rows(0).Item(LookupString(114739)) = LookupString(333685)
                                dbWork.Speichern("", Nothing)
                                If debugMode Then Debug.Print(LookupString(718548))
                                If debugMode Then Debug.Print("")
                        End Select
                    Next
                    If debugMode Then MsgBox(LookupString(718656))
                    ' When phase two found rows, the pass ends here and the closing debug message
                    ' below is not shown.
                    Exit While
                End If

                If debugMode Then
                    MsgBox(LookupString(717962))
                End If

                Exit While
            End While
        Catch ex As Exception
            ReconcileStatusRows = False
        End Try
        ' Runs even after an exception. In that case the result is already False, so only the
        ' failure is logged.
        If ReconcileStatusRows Then ReconcileStatusRows = QueryVersionRecord(database, versionInfo, source)
        LogUpdateResult(versionInfo, ReconcileStatusRows, "")
    End Function

    ''' <summary>
    ''' Clears and reloads rows from a delimited file stored under the application's startup folder,
    ''' with setup statements before the import and two further statements after it.
    ''' </summary>
    Private Function ImportCsvRows(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean
        '$3 - 2021.08.23 _
        'Abgleich der Basis der Kenstziffern aus System_Basis mit den produktiv genutzten aus der Datei
        ImportCsvRows = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim SqlT As String
            Dim dbWork As DBDaten
            dbWork = New DBDaten(AppGlobals.FDB)
            ' Any exception from this first statement is discarded and its return value ignored,
            ' so the step goes on whether or not it succeeded.
            Try
                Call dbWork.pfcSqlCmd(LookupString(654429), True)
            Catch ex As Exception
            End Try
            SqlT = LookupString(718059)
            ' This second statement must succeed before the file is read at all.
            If ImportCsvRows Then ImportCsvRows = dbWork.pfcSqlCmd(SqlT, True)

            If ImportCsvRows Then
                Dim Lesen As String
                Dim fld() As String
                Dim zeile As DataRow
                ' The path is the application's startup folder plus two resource parts. A missing
                ' file makes File.Open throw, which the outer Catch turns into False.
                Dim ApPath1 As String = System.Windows.Forms.Application.StartupPath & LookupString(579877)
                Dim destfv As String = ApPath1 & LookupString(647791)
                Dim destfp As String
                Dim reader As System.IO.StreamReader = Nothing
                Dim fs As System.IO.FileStream = Nothing

                ' Loading this query gives dbWork.Tabelle the columns that the new rows are added
                ' to.
                dbWork.HoleDaten(LookupString(647768), True, False)
                destfp = destfv.ToString
                Try
                ' The file is opened for reading only, and the StreamReader decodes it with
                ' Encoding.Default.
                fs = IO.File.Open(destfp, IO.FileMode.Open, IO.FileAccess.Read)
                reader = New IO.StreamReader(fs, System.Text.Encoding.Default)

                ' Adds one table row per text line; the row is added before its fields are parsed.
                Do While Not reader.EndOfStream
                    Lesen = reader.ReadLine
                    zeile = dbWork.Tabelle.Rows.Add()
                    ' Each line must split into at least six pieces; pieces beyond the sixth are
                    ' ignored. A line with fewer pieces, including a blank line that Split turns
                    ' into one empty piece, makes fld(...) throw IndexOutOfRangeException. That
                    ' aborts the step before Speichern saves anything.
                    fld = Split(Lesen, LookupString(19217))
                    zeile.Item(LookupString(110165)) = fld(0)
                    zeile.Item(LookupString(110503)) = fld(1)
                    zeile.Item(LookupString(110487)) = fld(2)
                    zeile.Item(LookupString(121164)) = fld(3)
                    zeile.Item(LookupString(110491)) = fld(4)
                    zeile.Item(LookupString(122547)) = fld(5)
                Loop
                ' Saves inside the Try, before the Finally closes the file. An empty file still
                ' leads to a Speichern call, with no new rows.
                dbWork.Speichern("", Nothing)
                Finally
                ' Closing in Finally releases the reader and the file even when a line throws.
                If reader IsNot Nothing Then
                    reader.Close()
                End If
                If fs IsNot Nothing Then
                    fs.Close()
                End If
                End Try
            End If

            ' These two closing statements run whatever the result is, and their return values are
            ' ignored, so they cannot change the outcome. The second is the same resource
            ' statement that RunSqlWithTransaction runs.
            SqlT = LookupString(717889)
            Call dbWork.pfcSqlCmd(SqlT, True)
            Dim db As New DBDaten(AppGlobals.FDB)
            Call db.pfcSqlCmd(LookupString(718238), True)
            If ImportCsvRows Then ImportCsvRows = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, ImportCsvRows, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ImportCsvRows = False
        End Try
    End Function

    ''' <summary>
    ''' Connects if needed and records the version, with no data work of its own.
    ''' </summary>
    Private Function RunPlainStepWithPath(ByVal database As String, ByVal versionInfo As String() _
                             , ByVal source As String) As Boolean
        '$2 - 2021.08.13 _
        'Ergänzung um eigene Kennziffern
        RunPlainStepWithPath = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)

            If RunPlainStepWithPath Then RunPlainStepWithPath = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunPlainStepWithPath, "")

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunPlainStepWithPath = False
        End Try
    End Function

    ''' <summary>
    ''' Runs a single statement with True as the second argument and records the version only when
    ''' it succeeds.
    ''' </summary>
    Private Function RunSqlWithTransaction(ByVal database As String, ByVal versionInfo As String() _
                             , ByVal source As String) As Boolean
        '$1 - 2021.07.19 _
        'Namen Gerüstvorgabenkatalog von BG SELDARIO in Kennziffern ändern

        RunSqlWithTransaction = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)

            Dim dbWork As New DBDaten(AppGlobals.FDB)
            RunSqlWithTransaction = dbWork.pfcSqlCmd(LookupString(718238), True)
            If RunSqlWithTransaction Then RunSqlWithTransaction = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSqlWithTransaction, "")

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSqlWithTransaction = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Makes three passes. In each, target rows are loaded, changed in memory and saved with
    ''' Speichern. A pass whose target query returns no rows is skipped entirely.
    ''' </summary>
    Private Function UpdateRowStatuses(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean

        UpdateRowStatuses = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim dbTarget As New DBDaten(AppGlobals.FDB)
            Dim dbWork As New DBDaten(AppGlobals.FDB)
            Dim newValue As String : newValue = ""
            Dim SqlT As String
            Dim FoundRows() As DataRow

            SqlT = LookupString(651966)
            dbTarget.HoleDaten(SqlT, True, False)
            If dbTarget.Tabelle.Rows.Count > 0 Then
                SqlT = LookupString(652028)
                dbWork.HoleDaten(SqlT, True, False)
                For Each row As DataRow In dbTarget.Tabelle.Rows
                    ' For each target row, finds the matching lookup row with DataTable.Select.
                    ' The filter is a resource prefix followed by the row's key value, appended
                    ' without quotes.
                    FoundRows = dbWork.Tabelle.Select(LookupString(268844) & row.Item(LookupString(114733)).ToString)
                    ' FoundRows(0) assumes at least one match. With none, an
                    ' IndexOutOfRangeException ends the step in the Catch with False. The current
                    ' pass is then not saved, while saves from earlier passes stand.
                    newValue = FoundRows(0).Item(LookupString(77981)).ToString
                    row.Item(LookupString(114739)) = newValue
                Next
                dbTarget.Speichern("", Nothing)
            End If

            ' The second pass uses a different target query and lookup table, but the same target
            ' column as the first pass.
            SqlT = LookupString(651988)
            dbTarget.HoleDaten(SqlT, True, False)
            If dbTarget.Tabelle.Rows.Count > 0 Then
                SqlT = LookupString(135846)
                dbWork.HoleDaten(SqlT, True, False)
                For Each row As DataRow In dbTarget.Tabelle.Rows
                    FoundRows = dbWork.Tabelle.Select(LookupString(273696) & row.Item(LookupString(114733)).ToString)
                    ' For example, lookup values X and Y are written to the target column as X,
                    ' then the resource separator, then Y.
                    newValue = FoundRows(0).Item(LookupString(12576)).ToString & LookupString(10201) & FoundRows(0).Item(LookupString(12600)).ToString
                    row.Item(LookupString(114739)) = newValue
                Next
                dbTarget.Speichern("", Nothing)
            End If

            ' The third pass does no lookups. It flips a status column based on a configuration
            ' entry.
            SqlT = LookupString(651795)
            dbTarget.HoleDaten(SqlT, True, False)
            If dbTarget.Tabelle.Rows.Count > 0 Then
                For Each row As DataRow In dbTarget.Tabelle.Rows
                    ' The column value is uppercased before comparing, so it can only match if the
                    ' resource value is itself uppercase.
                    If row.Item(LookupString(34775)).ToString.ToUpper = LookupString(651777) Then
                        ' IndexOf with OrdinalIgnoreCase finds the row's last sub-segment anywhere
                        ' in the config entry, so a partial match inside a longer entry also
                        ' counts. Only a result of -1 leaves the row unchanged.
                        If Not AppGlobals.ConfigEntries.Item(LookupString(51874)).IndexOf(AppGlobals.GetLastSubSegment(row.Item(LookupString(80282)).ToString), StringComparison.OrdinalIgnoreCase) = -1 Then
                            row.Item(LookupString(34775)) = LookupString(102165)
                        End If
                    End If
                Next
                dbTarget.Speichern("", Nothing)
            End If

            ' Records the version only after all three passes have saved without an exception.
            If UpdateRowStatuses Then UpdateRowStatuses = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, UpdateRowStatuses, "")

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            UpdateRowStatuses = False
        End Try
    End Function

    ''' <summary>
    ''' The statement's return value is ignored, so only QueryVersionRecord and any exception decide
    ''' the outcome.
    ''' </summary>
    Private Function RunSingleTransactionSql(ByVal database As String, ByVal versionInfo As String() _
                             , ByVal source As String) As Boolean

        '4 99.00.00.998=Freie Leistung einfügen
        RunSingleTransactionSql = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim SqlT As String
            Dim db As New DBDaten(AppGlobals.FDB)
            SqlT = LookupString(718314)
            Call db.pfcSqlCmd(SqlT, True)
            If RunSingleTransactionSql Then RunSingleTransactionSql = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, RunSingleTransactionSql, "")

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            RunSingleTransactionSql = False
        End Try
    End Function

    ''' <summary>
    ''' Performs the same import as ImportCsvRows, with two differences: Speichern runs after the
    ''' file is closed, and the two closing statements are not run.
    ''' </summary>
    Private Function ImportCsvRowsLenient(ByVal database As String, ByVal versionInfo As String() _
                            , ByVal source As String) As Boolean

        '3 Abgleich der Basis der Kenstziffern aus System_Basis mit den produktiv genutzten aus der Datei
        ImportCsvRowsLenient = True
        Try
            If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(database, LookupString(177854), False, True, False)
            Dim SqlT As String
            Dim dbWork As DBDaten
            dbWork = New DBDaten(AppGlobals.FDB)
            ' As in ImportCsvRows, failures of this first statement are swallowed and do not
            ' affect the result.
            Try
                Call dbWork.pfcSqlCmd(LookupString(654429), True)
            Catch ex As Exception
            End Try
            SqlT = LookupString(718059)
            If ImportCsvRowsLenient Then ImportCsvRowsLenient = dbWork.pfcSqlCmd(SqlT, True)

            If ImportCsvRowsLenient Then
                Dim Lesen As String
                Dim fld() As String
                Dim zeile As DataRow
                Dim ApPath1 As String = System.Windows.Forms.Application.StartupPath & LookupString(579877)
                Dim destfv As String = ApPath1 & LookupString(647791)
                Dim destfp As String
                Dim reader As System.IO.StreamReader = Nothing
                Dim fs As System.IO.FileStream = Nothing

                dbWork.HoleDaten(LookupString(647768), True, False)
                destfp = destfv.ToString
                Try
                fs = IO.File.Open(destfp, IO.FileMode.Open, IO.FileAccess.Read)
                reader = New IO.StreamReader(fs, System.Text.Encoding.Default)

                Do While Not reader.EndOfStream
                    Lesen = reader.ReadLine
                    zeile = dbWork.Tabelle.Rows.Add()
                    fld = Split(Lesen, LookupString(19217))
                    zeile.Item(LookupString(110165)) = fld(0)
                    zeile.Item(LookupString(110503)) = fld(1)
                    zeile.Item(LookupString(110487)) = fld(2)
                    zeile.Item(LookupString(121164)) = fld(3)
                    zeile.Item(LookupString(110491)) = fld(4)
                    zeile.Item(LookupString(122547)) = fld(5)
                Loop
                Finally
                If reader IsNot Nothing Then
                    reader.Close()
                End If
                If fs IsNot Nothing Then
                    fs.Close()
                End If
                End Try
                ' Saves only if the read loop finished. An exception from the file read leaves
                ' through the Finally and skips this line.
                dbWork.Speichern("", Nothing)
            End If
            If ImportCsvRowsLenient Then ImportCsvRowsLenient = QueryVersionRecord(database, versionInfo, source)
            LogUpdateResult(versionInfo, ImportCsvRowsLenient, "")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ImportCsvRowsLenient = False
        End Try
    End Function

End Module
