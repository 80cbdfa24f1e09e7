' Holds schema maintenance and record-lock routines that send resource-stored SQL through
' lorreVel.DBDaten instances. Each instance fills Tabelle via HoleDaten, runs statements via
' pfcSqlCmd, and calls Speichern after rows in Tabelle are edited. The schema routines
' (EnsureDatabaseSchema, UpdateForeignKeyNames, RemoveNonNumericEntries) read schema data or a
' single gate row, and run a batch of statements only when the expected state is not found. The
' lock routines share one convention: a record's lock column holds the user ID taken from
' lorreVel.JVDB.gSQLAktUserID. AcquireRecordLock claims a free lock, GetLockOwnerName reports
' another holder, and ClearRecordLock writes -1 back. Each routine reports exceptions through
' clsJvErr.jvErr instead of rethrowing, so callers receive default results.
Imports System.Data.OleDb
Imports System.IO

Partial Friend Module DatabaseMaintenance

    ''' <summary>
    ''' Prüft ob alle Fremdschlüssel sowie die Primärschlüssel gesetzt wurden und legt fehlende an
    ''' </summary>
    ''' <param name="DBV"></param>
    Private Sub EnsureDatabaseSchema(DBV As lorreVel.DatenbankVerbindung)
        Try
            ' Runs six checks in three pairs, and each pair shares one schema table. When a check
            ' finds no matching row, it fetches a row set, runs one command per fetched row, and
            ' then runs one closing statement. The whole sequence sits in one Try, so an exception
            ' in any check skips every check after it.
            Dim DB As New lorreVel.DBDaten(DBV)
            Dim restr() As String = New String() {Nothing, Nothing, ResourceStrings.LookupString(640996), Nothing}
            ' Only the third restriction slot is filled; the Nothing slots leave the other
            ' restrictions open.
            Dim tbl As DataTable = DBV.Verbindung.GetSchema(ResourceStrings.LookupString(635981), restr)
            Dim _gefunden As Boolean = False

            ' A schema row matches when column 2 contains one resource value and column 6 equals
            ' another. The first match sets the flag and leaves both loops.
            For Each row As DataRow In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(2).ToString.Contains(ResourceStrings.LookupString(390661)) And row(6).ToString = ResourceStrings.LookupString(636337) Then
                        _gefunden = True
                        Exit For
                    End If
                Next
                If _gefunden Then
                    Exit For
                End If
            Next
            If Not _gefunden Then
                ' Each per-row command is a fixed prefix followed by one column value of the
                ' fetched row. The separate DBF instance issues these commands while DB's rows are
                ' being enumerated. If the fetch returns no rows, only the closing statement on DB
                ' runs.
                DB.HoleDaten(ResourceStrings.LookupString(636325), True, False)
                Dim DBF As New lorreVel.DBDaten(DBV)
                For Each row As DataRow In DB.Tabelle.Rows
                    DBF.pfcSqlCmd(ResourceStrings.LookupString(636355) & row(ResourceStrings.LookupString(636184)).ToString, False)
                Next
                DB.pfcSqlCmd(ResourceStrings.LookupString(636169), False)
            End If

            '***************

            _gefunden = False
            ' Reuses the schema table read before the first check, with no new GetSchema call. Any
            ' change made by the previous block's statements is therefore not visible here.
            For Each row As DataRow In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(2).ToString.Contains(ResourceStrings.LookupString(637574)) And row(6).ToString = ResourceStrings.LookupString(636337) Then
                        _gefunden = True
                        Exit For
                    End If
                Next
                If _gefunden Then
                    Exit For
                End If
            Next
            If Not _gefunden Then
                DB.HoleDaten(ResourceStrings.LookupString(637686), True, False)
                Dim DBF As New lorreVel.DBDaten(DBV)
                For Each row As DataRow In DB.Tabelle.Rows
                    DBF.pfcSqlCmd(ResourceStrings.LookupString(636355) & row(ResourceStrings.LookupString(636184)).ToString, False)
                Next
                DB.pfcSqlCmd(ResourceStrings.LookupString(637481), False)
            End If

            '***************

            _gefunden = False
            ' Reads the schema again with a new restriction value. The resulting table serves this
            ' check and the next one.
            restr = New String() {Nothing, Nothing, ResourceStrings.LookupString(640947), Nothing}
            tbl = DBV.Verbindung.GetSchema(ResourceStrings.LookupString(635981), restr)
            For Each row As DataRow In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(2).ToString.Contains(ResourceStrings.LookupString(390661)) And row(6).ToString = ResourceStrings.LookupString(636337) Then
                        _gefunden = True
                        Exit For
                    End If
                Next
                If _gefunden Then
                    Exit For
                End If
            Next
            If Not _gefunden Then
                DB.HoleDaten(ResourceStrings.LookupString(637883), True, False)
                Dim DBF As New lorreVel.DBDaten(DBV)
                For Each row As DataRow In DB.Tabelle.Rows
                    DBF.pfcSqlCmd(ResourceStrings.LookupString(637895) & row(ResourceStrings.LookupString(637721)).ToString, False)
                Next
                DB.pfcSqlCmd(ResourceStrings.LookupString(637705), False)
            End If

            '***************

            _gefunden = False
            ' Tests the same table as the previous check, now against a different contained value.
            For Each row As DataRow In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(2).ToString.Contains(ResourceStrings.LookupString(12573)) And row(6).ToString = ResourceStrings.LookupString(636337) Then
                        _gefunden = True
                        Exit For
                    End If
                Next
                If _gefunden Then
                    Exit For
                End If
            Next
            If Not _gefunden Then
                DB.HoleDaten(ResourceStrings.LookupString(637060), True, False)
                Dim DBF As New lorreVel.DBDaten(DBV)
                For Each row As DataRow In DB.Tabelle.Rows
                    DBF.pfcSqlCmd(ResourceStrings.LookupString(637895) & row(ResourceStrings.LookupString(637721)).ToString, False)
                Next
                DB.pfcSqlCmd(ResourceStrings.LookupString(636961), False)
            End If

            '***************

            _gefunden = False
            ' Third schema read, shared by the last two checks.
            restr = New String() {Nothing, Nothing, ResourceStrings.LookupString(640922), Nothing}
            tbl = DBV.Verbindung.GetSchema(ResourceStrings.LookupString(635981), restr)
            For Each row As DataRow In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(2).ToString.Contains(ResourceStrings.LookupString(390661)) And row(6).ToString = ResourceStrings.LookupString(636337) Then
                        _gefunden = True
                        Exit For
                    End If
                Next
                If _gefunden Then
                    Exit For
                End If
            Next
            If Not _gefunden Then
                DB.HoleDaten(ResourceStrings.LookupString(637373), True, False)
                Dim DBF As New lorreVel.DBDaten(DBV)
                For Each row As DataRow In DB.Tabelle.Rows
                    DBF.pfcSqlCmd(ResourceStrings.LookupString(637404) & row(ResourceStrings.LookupString(641012)).ToString, False)
                Next
                DB.pfcSqlCmd(ResourceStrings.LookupString(637201), False)
            End If

            '***************

            _gefunden = False
            For Each row As DataRow In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(2).ToString.Contains(ResourceStrings.LookupString(80141)) And row(6).ToString = ResourceStrings.LookupString(636337) Then
                        _gefunden = True
                        Exit For
                    End If
                Next
                If _gefunden Then
                    Exit For
                End If
            Next
            If Not _gefunden Then
                DB.HoleDaten(ResourceStrings.LookupString(638639), True, False)
                Dim DBF As New lorreVel.DBDaten(DBV)
                For Each row As DataRow In DB.Tabelle.Rows
                    DBF.pfcSqlCmd(ResourceStrings.LookupString(637404) & row(ResourceStrings.LookupString(641012)).ToString, False)
                Next
                DB.pfcSqlCmd(ResourceStrings.LookupString(638667), False)
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub UpdateForeignKeyNames(dbPath As String)
        Try
            ' DB and DBF are created on AppGlobals.FDB before the connect step. The connect step
            ' runs only when FDB is not yet connected, and it uses dbPath. It must precede the
            ' copy of FDB's connection string into the separate OleDbConnection used for the
            ' schema reads.
            Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim fkName As String = ""
            Dim tbl As DataTable
            Dim restr() As String
            Dim row As DataRow
            Dim DBF As New lorreVel.DBDaten(AppGlobals.FDB)

            If Not AppGlobals.FDB.IstVerbunden Then
                AppGlobals.FDB.Verbinden(dbPath, ResourceStrings.LookupString(177854), False, True, False)
            End If

            Dim conn As New OleDbConnection(AppGlobals.FDB.Verbindung.ConnectionString)
            DB.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            ' Gate on the first row of the shared single-row query that RemoveNonNumericEntries
            ' also reads. If the column exists and holds the expected value, the command runs and
            ' is saved, and the method returns before conn opens and before FDB is disconnected.
            ' If the value differs, the same command and save run and processing continues. If the
            ' column is absent, nothing runs here. An empty result makes Rows(0) throw, and the
            ' handler catches it.
            If DB.Tabelle.Columns.Contains(ResourceStrings.LookupString(638534)) Then
                If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(638534)).ToString = ResourceStrings.LookupString(23764) Then
                    DB.pfcSqlCmd(ResourceStrings.LookupString(638539), False)
                    DB.Speichern("", Nothing)
                    Return
                End If
                DB.pfcSqlCmd(ResourceStrings.LookupString(638539), False)
                DB.Speichern("", Nothing)
            End If

            conn.Open()
            restr = New String() {Nothing, Nothing, ResourceStrings.LookupString(61237), Nothing}
            ' For OleDbSchemaGuid.Foreign_Keys, the third restriction is PK_TABLE_NAME. The result
            ' is therefore limited to keys whose primary table matches the resource value.
            tbl = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Foreign_Keys, restr)
            ' Any column whose lowercased text equals the resource value selects column 16 of that
            ' row, which is FK_NAME in the OLE DB foreign-keys rowset. Exit For leaves only the
            ' inner loop, so a later matching row overwrites fkName and the last match wins.
            For Each row In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(c).ToString.ToLower = ResourceStrings.LookupString(638855) Then
                        fkName = row(16).ToString
                        Exit For
                    End If
                Next
            Next
            ' The statement built from the key name runs only when a scan found one.
            If fkName <> "" Then
                DBF.pfcSqlCmd(ResourceStrings.LookupString(638861) & fkName, False)
            End If

            ' DBF's earlier table is replaced by this fetch. DBD issues one command per fetched
            ' row, and DBF then issues the closing statement.
            DBF.HoleDaten(ResourceStrings.LookupString(638934), True, False)
            Dim DBD As New lorreVel.DBDaten(AppGlobals.FDB)
            For Each row In DBF.Tabelle.Rows
                DBD.pfcSqlCmd(ResourceStrings.LookupString(638721) & row(ResourceStrings.LookupString(65337)).ToString, False)
            Next
            DBF.pfcSqlCmd(ResourceStrings.LookupString(638826), False)

            fkName = ""
            ' fkName is cleared first, so a name from the first scan cannot leak into the second
            ' statement. The second scan runs on conn while it is still open.
            restr = New String() {Nothing, Nothing, ResourceStrings.LookupString(640103), Nothing}
            tbl = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Foreign_Keys, restr)
            For Each row In tbl.Rows
                For c As Integer = 0 To tbl.Columns.Count - 1
                    If row(c).ToString.ToLower = ResourceStrings.LookupString(638194) Then
                        fkName = row(16).ToString
                        Exit For
                    End If
                Next
            Next
            ' conn is closed before the remaining statements, which all run through FDB.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            If fkName <> "" Then
                DBF.pfcSqlCmd(ResourceStrings.LookupString(638178) & fkName, False)
            End If
            ' Runs whether or not the second scan found a key.
            DBF.pfcSqlCmd(ResourceStrings.LookupString(638005), False)

            ' Disconnects FDB even if it was already connected when the method was called.
            If AppGlobals.FDB.IstVerbunden Then
                AppGlobals.FDB.Trennen()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub RemoveNonNumericEntries()
        Try
            Dim DBL As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim DBT As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim _numbers As New List(Of String)
            DBL.HoleDaten(ResourceStrings.LookupString(218251), True, False)

            ' When the gate column is missing, one of two statements runs, chosen by comparing the
            ' upper-cased DBType with a resource value. A common follow-up statement runs after
            ' it. The refetch below then reads the row again.
            If Not DBL.Tabelle.Columns.Contains(ResourceStrings.LookupString(638019)) Then
                If AppGlobals.FDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                    DBL.pfcSqlCmd(ResourceStrings.LookupString(638399), False)
                Else
                    DBL.pfcSqlCmd(ResourceStrings.LookupString(638451), False)
                End If
                DBL.pfcSqlCmd(ResourceStrings.LookupString(638414), False)
            End If

            ' Spalte abfragen
            DBL.HoleDaten(ResourceStrings.LookupString(218251), True, False)

            ' Work happens only for a gate value below 1, for example 0 or -3. A DBNull value
            ' becomes "", and CInt("") throws into the handler. Rows(0) requires the query to
            ' return a row.
            If CInt(DBL.Tabelle.Rows(0)(ResourceStrings.LookupString(638019)).ToString) < 1 Then
                DBT.HoleDaten(ResourceStrings.LookupString(638227), True, False)

                ' Keeps the first column's text only when Integer.TryParse accepts it. For
                ' example, "12" is kept, while "1.5", "abc" and "3000000000" (overflow) are
                ' skipped. TryParse tolerates surrounding spaces, so " 7" is kept, and the
                ' original string, not iLN, is stored.
                For Each zeile As DataRow In DBT.Tabelle.Rows
                    Dim ListNr As Boolean = False
                    Dim iLN As Integer
                    ListNr = Integer.TryParse(zeile(0).ToString, iLN)
                    If ListNr Then
                        _numbers.Add(zeile(0).ToString)
                    End If
                Next

                ' The list is complete before any command runs through DBT. Each command is a
                ' prefix plus one collected value, followed by one closing statement on DBL.
                For Each number As String In _numbers
                    DBT.pfcSqlCmd(ResourceStrings.LookupString(631549) & number, False)
                Next

                DBL.pfcSqlCmd(ResourceStrings.LookupString(631322), False)
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub ReleaseRecordLock(lockKey As String)
        Try
            Dim DB As New lorreVel.DBDaten(AppGlobals.DataConnection)
            ' Single quotes are doubled so the key stays inside a SQL string literal; for example,
            ' O'Brien becomes O''Brien. This lookup uses AppGlobals.DataConnection, not FDB.
            DB.HoleDaten(ResourceStrings.LookupString(631382) & lockKey.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
            ' Acts only on exactly one match; zero or several matches do nothing. The three
            ' statements run in order, each ending with the same ID.
            If DB.AnzahlZeilen = 1 Then
                Dim id As Integer
                id = CInt(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(420829)).ToString)
                DB.pfcSqlCmd(ResourceStrings.LookupString(631728) & CStr(id), False)
                DB.pfcSqlCmd(ResourceStrings.LookupString(575288) & CStr(id), False)
                DB.pfcSqlCmd(ResourceStrings.LookupString(631709) & CStr(id), False)
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Function AcquireRecordLock(tableName As String, keyField As String, recordId As Integer, caption As String, accessLevel As Integer, Optional askUser As Boolean = True) As LockResult
        ' result stays Editable when the lookup returns zero or several rows. It also stays
        ' Editable on any exception, because each branch assigns result only after its last call
        ' that can throw.
        Dim result As LockResult = LockResult.Editable
        ' Until DatabaseUpdater.AlreadyResolved is true, no lock is read or written. An
        ' accessLevel below 2, such as 0 or 1, gives ViewOnly without touching the lock.
        If Not DatabaseUpdater.AlreadyResolved Then
            Return LockResult.Editable
        End If
        If accessLevel < 2 Then
            Return LockResult.ViewOnly
        End If

        Try
            Dim lockOwner As String
            Dim lockUserId As Integer
            Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
            ' tableName and keyField are inserted into the SQL as given, and recordId is appended
            ' as text.
            Dim sql As String = ResourceStrings.LookupString(186556) & tableName & ResourceStrings.LookupString(77895) & keyField & ResourceStrings.LookupString(631804) & CStr(recordId)
            DB.HoleDaten(sql, True, False)
            If DB.AnzahlZeilen = 1 Then
                ' If the row carries the column tested here and a second column is not 1, the
                ' method returns Editable without touching the lock column. A DBNull in that
                ' second column makes CInt throw, and the method returns Editable.
                If DB.Tabelle.Columns.Contains(ResourceStrings.LookupString(14425)) Then
                    If Not CInt(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(49628))) = 1 Then
                        Return LockResult.Editable
                    End If
                End If

                ' Null, a value of 0 or less (such as the -1 written by ClearRecordLock), or the
                ' current user's own ID all lead to a claim. Only a positive ID of another user
                ' blocks the claim and triggers the owner lookup.
                If Not DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) Is DBNull.Value Then
                    lockUserId = CInt(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)).ToString)
                    If lockUserId > 0 And Not lockUserId = lorreVel.JVDB.gSQLAktUserID Then
                        Dim DBU As New lorreVel.DBDaten(AppGlobals.DataConnection)
                        ' The display name comes from one column of the user row and falls back to
                        ' a second column when the first is null. A missing user row makes Rows(0)
                        ' throw, and the method returns Editable.
                        DBU.HoleDaten(ResourceStrings.LookupString(84325) & CStr(lockUserId), True, False)
                        If DBU.Tabelle.Rows(0)(ResourceStrings.LookupString(84290)) Is DBNull.Value Then
                            lockOwner = DBU.Tabelle.Rows(0)(ResourceStrings.LookupString(85685)).ToString
                        Else
                            lockOwner = DBU.Tabelle.Rows(0)(ResourceStrings.LookupString(84290)).ToString
                        End If
                        ' Answering No gives Cancelled and Yes gives ViewOnly. Without asking, the
                        ' result is ViewOnly. In none of these cases is the lock column changed.
                        If askUser Then
                            Dim message As String = ResourceStrings.LookupString(631801) & caption & ResourceStrings.LookupString(631790) & lockOwner & ResourceStrings.LookupString(631753)
                            If MsgBox(message, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                                result = LockResult.Cancelled
                            Else
                                result = LockResult.ViewOnly
                            End If
                        Else
                            result = LockResult.ViewOnly
                        End If
                    Else
                        ' Writes the current user's ID into the lock column; Speichern follows the
                        ' edit.
                        DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = lorreVel.JVDB.gSQLAktUserID
                        DB.Speichern("", Nothing)
                    End If
                Else
                    DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = lorreVel.JVDB.gSQLAktUserID
                    DB.Speichern("", Nothing)
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    Public Function GetLockOwnerName(tableName As String, keyField As String, recordId As Integer) As String
        Dim ownerName As String = ""
        Try
            ' Works only when the upper-cased DBType equals a resource value; otherwise it returns
            ' "". Runs the same query as AcquireRecordLock but never writes.
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then
                Dim lockUserId As Integer
                Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
                DB.HoleDaten(ResourceStrings.LookupString(186556) & tableName & ResourceStrings.LookupString(77895) & keyField & ResourceStrings.LookupString(631804) & CStr(recordId), True, False)
                If DB.AnzahlZeilen = 1 Then
                    If Not DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) Is DBNull.Value Then
                        ' Returns a name only for a positive ID belonging to another user. Null, 0
                        ' or less, or the caller's own ID give "". The name uses the same column
                        ' fallback as AcquireRecordLock.
                        If CInt(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338))) > 0 Then
                            lockUserId = CInt(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)).ToString)
                            If lockUserId > 0 And Not lockUserId = lorreVel.JVDB.gSQLAktUserID Then
                                Dim DBU As New lorreVel.DBDaten(AppGlobals.DataConnection)
                                DBU.HoleDaten(ResourceStrings.LookupString(84325) & CStr(lockUserId), True, False)
                                If DBU.Tabelle.Rows(0)(ResourceStrings.LookupString(84290)) Is DBNull.Value Then
                                    ownerName = DBU.Tabelle.Rows(0)(ResourceStrings.LookupString(85685)).ToString
                                Else
                                    ownerName = DBU.Tabelle.Rows(0)(ResourceStrings.LookupString(84290)).ToString
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return ownerName
    End Function

    Public Sub ClearRecordLock(tableName As String, keyField As String, keyValue As String)
        Try
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then
                Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
                ' keyValue is appended as text after a different fragment from the one
                ' AcquireRecordLock uses with its numeric recordId.
                DB.HoleDaten(ResourceStrings.LookupString(186556) & tableName & ResourceStrings.LookupString(77895) & keyField & ResourceStrings.LookupString(11567) & keyValue, True, False)
                If DB.AnzahlZeilen = 1 Then
                    ' Null or the caller's own ID becomes -1, which AcquireRecordLock treats as
                    ' free because it is not positive. Another user's lock is left as it is.
                    ' Speichern runs in every single-row case, including when nothing changed.
                    If DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) Is DBNull.Value Then
                        DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = -1
                    Else
                        If lorreVel.JVDB.gSQLAktUserID = CInt(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338))) Then
                            DB.Tabelle.Rows(0)(ResourceStrings.LookupString(84338)) = -1
                        End If
                    End If
                    DB.Speichern("", Nothing)
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Function HasExistingLock(tableName As String, keyField As String, keyValue As String) As Boolean
        Try
            Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
            ' Returns True only for exactly one row. Zero rows, several rows, or an exception give
            ' False.
            DB.HoleDaten(ResourceStrings.LookupString(631679) & tableName & ResourceStrings.LookupString(77895) & keyField & ResourceStrings.LookupString(11567) & keyValue, True, False)
            If DB.AnzahlZeilen = 1 Then
                HasExistingLock = True
            Else
                HasExistingLock = False
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            HasExistingLock = False
        End Try
    End Function

    Public Function HasEditRight(menuKey As String) As Boolean
        Try
            ' Three checks follow, and each one can only grant the right. RefreshCachedKeys runs
            ' before AppGlobals.MenuAccessLevels is indexed by menuKey, because that entry's value
            ' goes into the first two queries.
            HasEditRight = False
            Dim DB As New lorreVel.DBDaten(AppGlobals.DataConnection)
            RefreshCachedKeys()
            DB.HoleDaten(ResourceStrings.LookupString(631648) & CStr(AppGlobals.MenuAccessLevels(menuKey)), True, False)
            If DB.AnzahlZeilen = 1 Then
                ' First check: a single row whose column equals the current user ID. A non-numeric
                ' value makes Integer.Parse throw, and the method then returns False.
                If Not DB.Tabelle.Rows(0)(ResourceStrings.LookupString(218578)) Is DBNull.Value Then
                    If Integer.Parse(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(218578)).ToString) = lorreVel.JVDB.gSQLAktUserID Then
                        HasEditRight = True
                    End If
                End If
            End If
            ' Second check: runs only when the first one failed, and grants on any returned row.
            If Not HasEditRight Then
                DB.HoleDaten(ResourceStrings.LookupString(631630) & CStr(AppGlobals.MenuAccessLevels(menuKey)) & ResourceStrings.LookupString(218392) & CStr(lorreVel.JVDB.gSQLAktUserID) & ResourceStrings.LookupString(630953), True, False)
                If DB.AnzahlZeilen > 0 Then
                    HasEditRight = True
                End If
            End If
            ' Third check: always runs, even after a grant, and grants when the user row's column
            ' is true. If the fetch returns no row or the value is DBNull, the code throws. The
            ' caught exception then leaves the earlier result as the return value.
            DB.HoleDaten(ResourceStrings.LookupString(630920) & CStr(lorreVel.JVDB.gSQLAktUserID), True, False)
            If CBool(DB.Tabelle.Rows(0)(ResourceStrings.LookupString(362594))) Then
                HasEditRight = True
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Public Function CountMatchingDirectories(dirName As String) As Integer
        Dim count As Integer = 0
        Try
            ' Only immediate subdirectories of the folder under AppDirectory are counted; nested
            ' folders are not. A missing folder gives 0. Names are compared with = and without
            ' trimming. An exception returns the count reached so far.
            If Directory.Exists(DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(68179)) Then
                Dim dirInfo As New DirectoryInfo(DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(68179))
                For Each subDir As DirectoryInfo In dirInfo.GetDirectories()
                    If subDir.Name = dirName Then
                        count += 1
                    End If
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return count
    End Function

End Module
