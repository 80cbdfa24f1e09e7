'''<summary>
''' Mit Hilfe dieser Klasse kann eine Verbindung zu einer Datenbank hergestellt werden, hier werden noch
''' nicht alle Datentypen unterstützt. Momentan wird nur die Ole-Db-Schnittelle unterstützt.
''' </summary>
'''<remarks>Die Werte in der Klasse werden nur zur Laufzeit gespeichert und nicht in die MyLeistungen Datenbank übertragen.</remarks>
Public Class DBVerbindung
    ''' <summary>
    ''' Failure status of the last connect or disconnect attempt. Only Verbinden and Trennen assign
    ''' it, and the first constructor never sets it, so after a successful connect it keeps whatever
    ''' value it already held.
    ''' </summary>
    Protected _DatenbankStatus As DatenbankStatus
    '''<summary>Gibt an, inwieweit der Zugriff auf die Datenbank möglich ist.</summary>
    Public ReadOnly Property Status() As DatenbankStatus
        Get
            Return _DatenbankStatus
        End Get
    End Property
    '''<summary>Enthält bei mit Verbinden erstellten Verbindungen kann auf die Datenbank und die Klasse DbConnection zugegriffen werden </summary>
    Public ReadOnly Property Connection() As Data.Common.DbConnection
        Get
            ' Verbinden fills this with the OleDbConnection it opens. Trennen sets it to Nothing
            ' after closing, so callers must check IstVerbunden before using it.
            Return _Connection
        End Get
    End Property

    ''' <summary>
    ''' Time of the successful connect made in the first constructor. Until then, and for the SQL
    ''' Server constructor, it holds the default DateTime value.
    ''' </summary>
    Public ReadOnly Property ConnectTime() As DateTime
        Get
            Return _ConnectTime
        End Get
    End Property

    Public ReadOnly Property IstNetwerkVersion() As Boolean
        Get
            Return _IstNetwerkVersion
        End Get
    End Property

    ''' <summary>
    ''' Set by Verbinden and cleared by Trennen. Most DDL methods check it and refuse to run when it
    ''' is False.
    ''' </summary>
    Public ReadOnly Property IstVerbunden() As Boolean
        Get
            Return _Verbunden
        End Get
    End Property

    ''' <summary>
    ''' Key of the last row inserted through ExecuteStatement with type InsertEinzeldatensatz that
    ''' affected exactly one row. Any other statement leaves the previous value in place.
    ''' </summary>
    Public ReadOnly Property ZuletztEingefügteId() As String
        Get
            Return _Schlüsselwert
        End Get
    End Property

    ''' <summary>
    ''' Row count as a string, taken from the last immediately executed ExecuteStatement or from
    ''' UpdateDurchführen. Queued transaction statements do not update it.
    ''' </summary>
    Protected Friend ReadOnly Property AnzahlDatensätze() As String
        Get
            Return _AnzahlDatensätze
        End Get
    End Property

    ''' <summary>
    ''' While True, ExecuteStatement only queues statements until CommitTransaction or
    ''' CancelTransaction. BeginTransaction sets it, and both of those reset it.
    ''' </summary>
    Public Property TransaktionsOrientierteVerarbeitung() As Boolean
        Get
            Return _TransaktionsOrientierteVerarbeitung
        End Get
        Set(ByVal value As Boolean)
            _TransaktionsOrientierteVerarbeitung = value
        End Set
    End Property

    ''' <summary>
    ''' For a spreadsheet opened with ExcelTabelle this reports OleDb, because the constructor maps
    ''' that type onto the OleDb path and marks it with _Excel.
    ''' </summary>
    Public ReadOnly Property DBTyp() As DatenbankTyp
        Get
            Return _DBTyp
        End Get
    End Property

    ''' <summary>
    ''' The database name cut at the first semicolon. It is the file path checked on disk and the
    ''' text replaced in the connection string when the password retry runs.
    ''' </summary>
    Public ReadOnly Property DBNameOhnePassword() As String
        Get
            Return _DBNameOhnePassword
        End Get
    End Property

    ''' <summary>
    ''' The full name as passed in. The password retry in Verbinden may append further connection
    ''' properties to it.
    ''' </summary>
    Public ReadOnly Property DBName() As String
        Get
            Return _DBName
        End Get
    End Property

    ''' <summary>
    ''' Stays at the default DateTime value unless the first constructor connects successfully.
    ''' </summary>
    Private _ConnectTime As DateTime = New DateTime
    Protected _IstNetwerkVersion As Boolean = False
    ''' <summary>
    ''' Base-typed reference to the open connection. Every statement wrapper and data adapter in
    ''' this class is built on it.
    ''' </summary>
    Protected _Connection As Data.Common.DbConnection
    ''' <summary>
    ''' Concrete OleDb instance behind _Connection. It is assigned in the same step so both refer to
    ''' one object.
    ''' </summary>
    Private _OleDbConnection As Data.OleDb.OleDbConnection
    Protected _integrierteSicherheit As Boolean = True
    Protected _ConnectionString As String
    Protected _ServerName As String
    ''' <summary>
    ''' Adds the exclusive share mode to the Jet connection string when True.
    ''' </summary>
    Protected _Exklusiv As Boolean
    Protected _Verbunden As Boolean
    ''' <summary>
    ''' Backing field for ZuletztEingefügteId. It is written only in ExecuteStatement.
    ''' </summary>
    Private _Schlüsselwert As String
    ''' <summary>
    ''' Stored as String although the values assigned come from integer row counts and are converted
    ''' implicitly.
    ''' </summary>
    Private _AnzahlDatensätze As String
    Protected _TransaktionsOrientierteVerarbeitung As Boolean = False
    Protected _DBTyp As DatenbankTyp
    ''' <summary>
    ''' Marks a spreadsheet source so Verbinden adds the Extended Properties entry instead of the
    ''' OLE DB Services entry.
    ''' </summary>
    Private _Excel As Boolean
    '''<summary>Enthält den Server und den Datenbanknamen ohne Password, also das, was der User eingegeben hat. Besonders hilfreich bei Sql-Server</summary>
    Protected _DBNameOhnePassword As String
    '''<summary>Enthält Server- und Datenbankname mit Password, sofern es notwendig war, ein Password einzugeben. </summary>
    Protected _DBName As String
    ''' <summary>
    ''' Queue of statements collected while transaction mode is on. ExecuteStatements replays it in
    ''' order inside one database transaction, and CommitTransaction or CancelTransaction empties
    ''' it.
    ''' </summary>
    Private _SQLStatements As New List(Of sSQLStatement)
    ''' <summary>
    ''' One queued statement, with the flags ExecuteStatements needs to check row counts and to
    ''' switch IDENTITY_INSERT.
    ''' </summary>
    Private Structure sSQLStatement
        Dim Statement As String
        Dim Typ As SQLStatementTyp
        ''' <summary>
        ''' Carried from ExecuteStatement's MitAutoInkrementSpalten. Only the first queued entry's
        ''' value is evaluated for IDENTITY_INSERT.
        ''' </summary>
        Dim Autoinkrement As Boolean
    End Structure
    Private _Version As Version
    Public Property Version() As Version
        Get
            Return _Version
        End Get
        Set(ByVal value As Version)
            _Version = value
        End Set
    End Property

    '''<summary>Versucht, die gewünschte Datenbank (auch Excel) zu öffnen</summary>
    Public Sub New(ByVal Typ As DatenbankTyp, ByVal DatenbankName As String, Optional ByVal MitFehlermeldungFallsMisslungen As Boolean = True, Optional ByVal Exclusive As Boolean = False)
        ' Errors are reported through Fehlermeldung and not rethrown, so the object always exists
        ' afterwards; IstVerbunden tells whether opening worked.
        Try
            ' A spreadsheet is opened through the same Jet OLE DB path as a database file; only
            ' the _Excel flag differs.
            If Typ = DatenbankTyp.ExcelTabelle Then
                _DBTyp = DatenbankTyp.OleDb
                _Excel = True
            Else
                _DBTyp = Typ
            End If
            _DBName = DatenbankName
            _Exklusiv = Exclusive
            ' Everything after the first semicolon is treated as extra connection text. For
            ' "Test.mdb;X" the path part becomes "Test.mdb", which is what Verbinden checks for
            ' existence.
            If DatenbankName.Contains(";") Then
                _DBNameOhnePassword = DatenbankName.Substring(0, DatenbankName.IndexOf(";"))
            Else
                _DBNameOhnePassword = _DBName
            End If
            ' Verbinden also sets _Verbunden itself. Assigning its return value keeps the flag
            ' False when Verbinden returns early because the file is missing.
            _Verbunden = Verbinden(MitFehlermeldungFallsMisslungen)
            If _Verbunden Then
                _ConnectTime = Now
            End If
            ' A new connection always starts outside transaction mode.
            _TransaktionsOrientierteVerarbeitung = False
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "New")
        End Try
    End Sub

    ''' <summary>
    ''' This constructor always selects SQL Server and stores the server name separately. The name
    ''' is used without semicolon splitting, so the name with and without password are identical.
    ''' </summary>
    Public Sub New(ByVal Typ As DatenbankTyp, ByVal SQLServerName As String, ByVal DatenbankName As String, Optional ByVal MitFehlermeldungFallsMisslungen As Boolean = True)
        _DatenbankStatus = DatenbankStatus.Undefiniert
        _DBTyp = DatenbankTyp.SQLServer
        _DBName = DatenbankName
        _DBNameOhnePassword = DatenbankName
        _ServerName = SQLServerName
        ' ConnectTime is not set here, so it keeps its default value for this constructor.
        _Verbunden = Verbinden(MitFehlermeldungFallsMisslungen)
        _TransaktionsOrientierteVerarbeitung = False
    End Sub


    ''' <summary>
    ''' Opens the connection described by the fields set in the constructors. Calling it again first
    ''' closes any open connection through Trennen, so it also serves as a reconnect. Returns True
    ''' on success and False on every handled failure.
    ''' </summary>
    Public Overridable Function Verbinden(Optional ByVal MitFehlermeldungFallsMisslungen As Boolean = True) As Boolean
        If _Verbunden Then
            Trennen()
        End If
        If _DBTyp = DatenbankTyp.OleDb Then
            ' Only file-based OleDb sources are checked on disk, using the path before the first
            ' semicolon. A missing file sets DateiExistiertNicht and returns without any
            ' connection attempt.
            If Not My.Computer.FileSystem.FileExists(_DBNameOhnePassword) Then
                _DatenbankStatus = DatenbankStatus.DateiExistiertNicht
                If MitFehlermeldungFallsMisslungen Then Fehlermeldung("Die angegebene Datenbankdatei existiert nicht: " & _DBNameOhnePassword, "Verbinden", "DBVerbindung")
                Return False
            End If
        End If
        Try
            Select Case _DBTyp
                Case DatenbankTyp.OleDb

                    ' _DBName may carry extra properties after a semicolon, and these pass
                    ' straight into the connection string after Data Source.
                    _ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _DBName
                    If _Exklusiv Then _ConnectionString &= ";Mode=Share Exclusive"
                    ' A spreadsheet gets the Extended Properties setting; a database file gets the
                    ' OLE DB Services setting instead. The two are never combined.
                    If _Excel Then
                        _ConnectionString &= ";Extended Properties=Excel 8.0;"
                    Else
                        _ConnectionString &= ";OLE DB Services=-4"
                    End If
                    _OleDbConnection = New Data.OleDb.OleDbConnection
                    ' Both fields point to the same object, so closing _Connection in Trennen also
                    ' ends _OleDbConnection.
                    _Connection = _OleDbConnection
                    _Connection.ConnectionString = _ConnectionString
                    _Connection.Open()

                ' For ADO and SQL Server only a message is shown here; no connection object is
                ' created in these branches.
                Case DatenbankTyp.ADO
                    FehlermeldungIntern("Bitte zukünftig die Klasse AdodbVerbindung verwenden", "DBVerbindung", "")
                Case DatenbankTyp.SQLServer
                    FehlermeldungIntern("Bitte zukünftig die Klasse DbVerbindungSqlServer verwenden", "DBVerbindung", "")
            End Select
            _Verbunden = True
            Verbinden = True

        Catch ex As Exception
            ' The provider's invalid-password message is matched in German and English. A match
            ' triggers one retry with a database password appended, whatever
            ' MitFehlermeldungFallsMisslungen says.
            If ex.Message.StartsWith("Kein zulässiges Kennwort") Or ex.Message.StartsWith("Not a valid passw") Then
                ' Saved so a failed retry can restore the name and leave DBName as the caller
                ' passed it.
                Dim DBNameVorher As String = _DBName
                Try
                    _DBName &= ";Persist Security Info=False;Jet OLEDB:Database Password=<DB-PASSWORT>"
                    ' The plain path inside the connection string is swapped for path plus
                    ' password properties, so the Provider and mode parts built above are kept.
                    _ConnectionString = _ConnectionString.Replace(_DBNameOhnePassword, _DBName)
                    _Connection.ConnectionString = _ConnectionString
                    _Connection.Open()
                    _Verbunden = True
                    Verbinden = True
                Catch exp As Exception
                    ' On a failed retry the status becomes NichtGeöffnet and the error is always
                    ' shown.
                    _DBName = DBNameVorher
                    _DatenbankStatus = DatenbankStatus.NichtGeöffnet
                    Fehlermeldung(exp, "DBVerbindung", "Verbinden", "Versuch", "2")
                End Try
                ' The function ends after the retry either way. The result is True only if the
                ' retry opened the connection; otherwise the return value keeps its default False.
                Exit Function
            Else
                ' On any other error the caller's flag decides whether messages appear, and two
                ' messages are shown when it is True.
                If MitFehlermeldungFallsMisslungen Then Fehlermeldung(ex, "DBVerbindung", "Verbinden", "Versuch", "1")
            End If
            If MitFehlermeldungFallsMisslungen Then Fehlermeldung(ex, ToString(), "Verbinden", "DB-Connect", "Es konnte keine Verbindung zur Datenbank hergestellt werden.")

            ' A message ending in the German "file already in use" text marks the database as held
            ' exclusively by another instance, so callers can tell this apart from other failures.
            If ex.Message.EndsWith("Datei wird bereits verwendet.") Then
                _DatenbankStatus = DatenbankStatus.ExklusivDurchAndereInstanzGeöffnet
            Else
                _DatenbankStatus = DatenbankStatus.NichtGeöffnet
            End If
            Verbinden = False
        End Try
    End Function

    ''' <summary>
    ''' Closes and releases the connection. Returns True when nothing was open as well as after
    ''' closing, and False only when closing throws.
    ''' </summary>
    Public Overridable Function Trennen() As Boolean
        Try
            If _Verbunden Then
                ' An ADO-typed object holds no connection here, so only the flags are reset.
                If _DBTyp = DatenbankTyp.ADO Then
                    _Verbunden = False
                    _DatenbankStatus = DatenbankStatus.NichtGeöffnet
                ElseIf _Connection.State <> ConnectionState.Closed Then
                    _Connection.Close()
                    _Connection.Dispose()
                    _Connection = Nothing
                    _Verbunden = False
                    _DatenbankStatus = DatenbankStatus.NichtGeöffnet
                End If
            End If
            ' Assigned only after the If block completes, so an exception during Close or Dispose
            ' leaves the result at False.
            Trennen = True
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Modul/Formular: DBVerbindung - DisConnect", MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>Ausführen einer SQL/Jet-Anweisung</summary>
    ''' <param name="SelectStatement">SELECT-Anweisung ohne Semiklon am Ende</param>
    ''' <param name="dsDaten">Dataset für das Ergebnis</param>
    ''' <param name="DataTableName">Name der Datatable (hier nur bei der Version für Excel)</param>
    Friend Function DatenLesen(ByVal SelectStatement As String, ByVal dsDaten As DataSet, Optional ByVal DataTableName As String = "") As Boolean
        ' Fills dsDaten with the result of SelectStatement on the current connection. Returns True
        ' after a successful fill, False for ADO or on any exception, since the catch blocks have
        ' no explicit return.
        Try
            Dim irows As Integer
            Select Case _DBTyp
                Case DatenbankTyp.OleDb
                    ' Zuerst DataAdapter erzeugen
                    Dim DataAdapterTable As New Data.OleDb.OleDbDataAdapter(SelectStatement, _Connection)
                    ' AddWithKey also brings primary key information into the DataTable schema, so
                    ' later lookups and updates on the filled table can use the key.
                    DataAdapterTable.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    ' Dann Anzahl Datensätze abrufen
                    If Not DataTableName = "" Then
                        ' Without a table name the adapter uses its default table naming ("Table"
                        ' for the first result); with a name the rows go into that DataTable,
                        ' adding it if needed.
                        irows = DataAdapterTable.Fill(dsDaten, DataTableName)
                    Else
                        irows = DataAdapterTable.Fill(dsDaten)
                    End If
                ' Same fill as the OleDb branch, but with the SQL Server adapter on the shared
                ' connection.
                Case DatenbankTyp.SQLServer
                    ' Zuerst DataAdapter erzeugen
                    Dim DataAdapterTable As New Data.SqlClient.SqlDataAdapter(SelectStatement, _Connection)
                    DataAdapterTable.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    ' Dann Anzahl Datensätze abrufen
                    If Not DataTableName = "" Then
                        irows = DataAdapterTable.Fill(dsDaten, DataTableName)
                    Else
                        irows = DataAdapterTable.Fill(dsDaten)
                    End If
                Case DatenbankTyp.ADO
                    MsgBox("Bei ADO-DBVerbindung sind Datenzugriffe nicht vorgesehen.", MsgBoxStyle.Critical)
                    Return False
                Case Else
            End Select
            ' Reached for OleDb, SQL Server and any other type. Other types fill nothing yet still
            ' return True.
            Return True
        Catch sqlEx As System.Data.OleDb.OleDbException
            ' The provider's "no value given for a required parameter" message usually comes from
            ' an unknown column name in Jet, so a more specific message is shown in that case.
            If sqlEx.Message = "Für mindestens einen erforderlichen Parameter wurde kein Wert angegeben." Then
                ' The password token is masked with xxxxxx before the statement is shown.
                FehlermeldungVoreinstellungen("DBVerbindung", "DatenLesen", "Select-Statement/falscher Spaltenname." & vbCrLf, SelectStatement.Replace("<DB-PASSWORT>", "xxxxxx"))
            Else
                Fehlermeldung(sqlEx, "DBVerbindung", "DatenLesen", "Select-Statement", SelectStatement.Replace("<DB-PASSWORT>", "xxxxxx"))
            End If
            ' On the machine named WS21 the failing statement is also copied to the clipboard.
            If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(SelectStatement)
        Catch ex As Exception

            Fehlermeldung(ex, "DBVerbindung", "DatenLesen", "Select-Statement", SelectStatement)
        End Try
    End Function

    ''' <summary>
    ''' Runs DataAdapterTable.Update for dtDaten with UpdateStatement as the update command text.
    ''' The adapter must already have an UpdateCommand, or the call throws and the method returns
    ''' False through the catch.
    ''' </summary>
    Friend Function UpdateDurchführen(ByVal UpdateStatement As String, ByRef dtDaten As DataTable, ByVal DataAdapterTable As Data.OleDb.OleDbDataAdapter) As Boolean
        Try
            Select Case _DBTyp
                Case DatenbankTyp.OleDb
                    DataAdapterTable.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    DataAdapterTable.UpdateCommand.CommandText = UpdateStatement
                    ' Update returns the number of rows written; it is stored as a string for
                    ' AnzahlDatensätze.
                    _AnzahlDatensätze = DataAdapterTable.Update(dtDaten)
                Case DatenbankTyp.SQLServer
                    MsgBox("SQL-Server: noch nicht realisiert.", MsgBoxStyle.Critical)
                    Return False
                Case DatenbankTyp.ADO
                    MsgBox("Bei ADO-DBVerbindung sind Datenzugriffe nicht vorgesehen.", MsgBoxStyle.Critical)
                    Return False
                Case Else
            End Select
            ' As in DatenLesen, types other than OleDb fall through to True without doing any
            ' work.
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "DatenLesen", "Update-Statement", UpdateStatement)
            If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(UpdateStatement)
        End Try
    End Function

    '''<summary>Alle Datensätze einer Tabelle aus einer externen Datenbank kopieren, ggf. mit where-Klausel, Zieltabelle muß geöffnet sein</summary>
    Public Function TabelleImportieren(ByVal TabellenName As String, _
                                         ByVal ImportDatenbank As DBVerbindung, _
                                         ByVal ZieltabelleVorherLöschen As Boolean, _
                                         Optional ByVal WhereKlausel As String = "") As Boolean
        ' Declared outside the Try so the catch block can show the statement that was being built.
        Dim strSQL As String = ""
        Try
            Dim ok As Boolean = True
            ' When requested, every row of the target table is deleted first. The WHERE clause is
            ' not applied to this delete, only to the following import.
            If ZieltabelleVorherLöschen Then
                'Hier nicht - dafür ist der Parameter WhereKlausel vorgesehen.
                strSQL = "DELETE FROM " & TabellenName
                ' Like the insert below, this goes through ExecuteStatement, so in transaction
                ' mode both are only queued and run together at commit.
                ok = ExecuteStatement(strSQL, SQLStatementTyp.Delete, True)
            End If

            ' A non-empty clause gets the WHERE keyword prepended, so the caller passes only the
            ' condition, for example "Preis > 0".
            If WhereKlausel.Trim <> "" Then WhereKlausel = " WHERE " & WhereKlausel
            ' Different DBName and DBNameOhnePassword values mean the import database was opened
            ' with a password suffix, so the external reference must carry the password as well.
            If ImportDatenbank.DBName <> ImportDatenbank.DBNameOhnePassword Then
                ' Uses Jet's bracketed external database syntax. The source table must have the
                ' same name and a compatible column layout as the target, because SELECT * copies
                ' columns by position.
                strSQL = "INSERT INTO " & TabellenName & " SELECT * FROM [" & ImportDatenbank.DBNameOhnePassword & ";PWD=<DB-PASSWORT>]." & TabellenName & WhereKlausel
            Else
                ' Example: table Artikel from D:\Alt.mdb with condition Preis > 0 gives "INSERT
                ' INTO Artikel SELECT * FROM [D:\Alt.mdb].Artikel  WHERE Preis > 0".
                strSQL = "INSERT INTO " & TabellenName & " SELECT * FROM [" & ImportDatenbank.DBNameOhnePassword & "]." & TabellenName & " " & WhereKlausel
            End If
            ' The method's result is the result of the insert alone.
            TabelleImportieren = ExecuteStatement(strSQL, SQLStatementTyp.Insert, True)

        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "TabelleImportieren", "Select-Statement", Replace(strSQL, "<DB-PASSWORT>", "xxxxxx"))
        End Try
    End Function

    Friend Overridable Function ExecuteStatement(ByVal Statement As String, _
                                                 ByVal StatementTyp As SQLStatementTyp, _
                                                 Optional ByVal FehlerMeldungFallsNichtErfolgreich As Boolean = True, _
                                                 Optional ByVal MitAutoInkrementSpalten As Boolean = False _
                                                 ) As Boolean
        ' Stays Nothing in transaction mode, which the Finally block relies on to skip logging.
        Dim SqlStatement As SqlStatement = Nothing
        Try
            ' In transaction mode nothing is executed; the statement and its flags are queued for
            ' ExecuteStatements, and True is returned.
            If _TransaktionsOrientierteVerarbeitung Then
                With _SQLStatements
                    .Add(New sSQLStatement With {.Statement = Statement, .Typ = StatementTyp, .Autoinkrement = MitAutoInkrementSpalten})
                End With
                Return True
            Else
                ' Only OleDb and SQL Server get a statement object. For any other type
                ' SqlStatement stays Nothing, the call below throws, and the catch returns False.
                If _DBTyp = DatenbankTyp.OleDb Then
                    SqlStatement = New OleDBSqlStatement(Statement, StatementTyp, _Connection, FehlerMeldungFallsNichtErfolgreich)
                ElseIf DBTyp = DatenbankTyp.SQLServer Then
                    ' For SQL Server inserts into identity columns, IDENTITY_INSERT is switched on
                    ' for the target table before the insert and off again afterwards.
                    If (StatementTyp = SQLStatementTyp.Insert Or StatementTyp = SQLStatementTyp.InsertEinzeldatensatz) And MitAutoInkrementSpalten Then
                        ' The table name is taken as the third space-separated word, so the
                        ' statement must begin with exactly "INSERT INTO <table>" and single
                        ' spaces. Example: "INSERT INTO Kunden (Id) VALUES (5)" gives Kunden.
                        SqlStatement = New SqlServerSqlStatement("SET IDENTITY_INSERT " & Statement.Split(New Char() {" "c})(2) & " ON", SQLStatementTyp.AlterTableResetIdSpalte, _Connection, FehlerMeldungFallsNichtErfolgreich)
                        SqlStatement.Ausführen()
                    End If
                    SqlStatement = New SqlServerSqlStatement(Statement, StatementTyp, _Connection, FehlerMeldungFallsNichtErfolgreich)
                End If
                ' When execution fails the result stays at its default False.
                If SqlStatement.Ausführen() Then
                    ' The new key is taken over only when exactly one row was inserted.
                    If StatementTyp = SQLStatementTyp.InsertEinzeldatensatz AndAlso SqlStatement.Anzahl = 1 Then
                        _Schlüsselwert = SqlStatement.ZuletztEingefügteId
                    End If
                    ' Single-record statements get the extra checks of
                    ' PrüfungenBeiEinzeldatensatz, which receive the network flag; their result
                    ' becomes the return value. All other types count as success once executed.
                    If StatementTyp = SQLStatementTyp.InsertEinzeldatensatz Or StatementTyp = SQLStatementTyp.UpdateEinzeldatensatz Or StatementTyp = SQLStatementTyp.DeleteEinzeldatensatz Then
                        ExecuteStatement = SqlStatement.PrüfungenBeiEinzeldatensatz(_IstNetwerkVersion)
                    Else
                        ExecuteStatement = True
                    End If
                End If
                ' IDENTITY_INSERT wieder ausschalten
                If _DBTyp = DatenbankTyp.SQLServer AndAlso MitAutoInkrementSpalten And (StatementTyp = SQLStatementTyp.Insert Or StatementTyp = SQLStatementTyp.InsertEinzeldatensatz) Then
                    ' Runs whether or not the insert succeeded, so IDENTITY_INSERT does not stay
                    ' on for the table.
                    SqlStatement = New SqlServerSqlStatement("SET IDENTITY_INSERT " & Statement.Split(New Char() {" "c})(2) & " OFF", SQLStatementTyp.AlterTableResetIdSpalte, _Connection, FehlerMeldungFallsNichtErfolgreich)
                    SqlStatement.Ausführen()
                End If
            End If
            ' After the transaction-mode Return this point is not reached; it only handles
            ' immediately executed statements.
            If Not ExecuteStatement Then
                If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Statement)
            Else
                If Not _TransaktionsOrientierteVerarbeitung Then
                    ' The row count is recorded only for successful immediate execution.
                    _AnzahlDatensätze = SqlStatement.Anzahl
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged with the password token masked and a failure line is added to
            ' the protocol; the method then returns False.
            Fehlermeldung(ex, "DBVerbindung", "ExecuteStatement", "Statement", Replace(Statement, "<DB-PASSWORT>", "xxxxxx"))
            Protokoll.ZeileHinzufügen("### FEHLER : Statement nicht ausgeführt. ###")
            If My.Computer.Name = "WS21" Then My.Computer.Clipboard.SetText(Statement)
            Return False
        Finally
            ' Every immediately executed statement is logged in the Finally block, even after an
            ' exception, provided a statement object was created.
            If Not _TransaktionsOrientierteVerarbeitung AndAlso SqlStatement IsNot Nothing Then
                ' The log line holds time, row count and masked statement. The "###" format prints
                ' a count of 0 as an empty string.
                Protokoll.ZeileHinzufügen(Format(Now, "HH:mm") & " AnzSätze:" & Format(SqlStatement.Anzahl, "###") & " - " & Replace(Statement, "<DB-PASSWORT>", "xxxxxx"))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Replays the queued statements in order inside one database transaction and commits only if
    ''' all of them succeed. Returns True on commit, and also for types other than OleDb and SQL
    ''' Server, which run nothing.
    ''' </summary>
    Protected Overridable Function ExecuteStatements() As Boolean
        Try
            Dim RowsAffected As Integer
            Select Case _DBTyp
                Case DatenbankTyp.OleDb
                    ' The transaction is started on the shared open connection and passed to the
                    ' command, since the provider requires commands to be enlisted in the active
                    ' transaction.
                    Dim trans As OleDb.OleDbTransaction = DirectCast(_Connection.BeginTransaction(), System.Data.OleDb.OleDbTransaction)
                    ' One command object is reused; only its text changes for each queued
                    ' statement.
                    Dim Cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("", _Connection, trans)
                    For Each Statement As sSQLStatement In _SQLStatements
                        With Statement
                            Cmd.CommandText = .Statement
                            Try
                                RowsAffected = Cmd.ExecuteNonQuery()
                                ' A single-record statement must affect exactly one row. Zero or
                                ' several rows roll back the whole transaction, even though no
                                ' exception occurred.
                                If RowsAffected <> 1 And (.Typ = SQLStatementTyp.DeleteEinzeldatensatz Or .Typ = SQLStatementTyp.InsertEinzeldatensatz Or .Typ = SQLStatementTyp.UpdateEinzeldatensatz) Then
                                    MsgBox("Unerwarteter Fehler. Anzahl Datensätze relevanter Datensätze: " & RowsAffected & vbCrLf & vbCrLf & "SQL-Statement:  " & Cmd.CommandText, MsgBoxStyle.Exclamation)
                                    Try
                                        ' Exit Function leaves the result at its default False, so
                                        ' CommitTransaction reports failure after a rollback.
                                        trans.Rollback()
                                        MsgBox("Der Vorgang wurde zurückgesetzt, da die Transaktion nicht korrekt durchgeführt werden konnte.", MsgBoxStyle.Exclamation)
                                        Exit Function
                                    Catch exp As Exception
                                        Fehlermeldung(exp, ToString, "ExecuteStatements")
                                        MsgBox("Der Versuch, den Vorgang zurück zu setzen, war nicht erfolgreich. Ihre Datenbank ist möglichweise inkosistent.", MsgBoxStyle.Exclamation)
                                        Exit Function
                                    End Try
                                End If
                            Catch Ex As Exception
                                ' Any execution error also rolls back everything executed so far,
                                ' and the remaining statements are skipped.
                                Fehlermeldung(Ex, ToString, "ExecuteStatements", "SQL-Statement", Cmd.CommandText)
                                Try
                                    trans.Rollback()
                                    MsgBox("Der Vorgang wurde zurückgesetzt, da die Transaktion nicht vollständig durchgeführt werden konnte.", MsgBoxStyle.Exclamation)
                                Catch exp As Exception
                                    Fehlermeldung(exp, ToString, "ExecuteStatements")
                                    MsgBox("Der Versuch, den Vorgang zurück zu setzen, war nicht erfolgreich. Ihre Datenbank ist möglichweise inkosistent.", MsgBoxStyle.Exclamation)
                                End Try
                                Exit Function
                            End Try
                        End With
                    Next
                    Try
                        ' Commit happens only after every queued statement has passed the row
                        ' checks.
                        trans.Commit()
                        ExecuteStatements = True
                    Catch ex As Exception
                        Fehlermeldung(ex, ToString, "ExecuteStatements")
                        MsgBox("Der Vorgang konnte nicht vollständig abgeschlossen werden.", MsgBoxStyle.Exclamation)
                        Return False
                    End Try
                Case DatenbankTyp.SQLServer
                    Try
                        ' IDENTITY_INSERT is decided from the first queued statement only, and its
                        ' table name is taken as the third word. With an empty queue, Item(0)
                        ' throws and the empty catch ignores it.
                        If (_SQLStatements.Item(0).Typ = SQLStatementTyp.Insert Or _SQLStatements.Item(0).Typ = SQLStatementTyp.InsertEinzeldatensatz Or _SQLStatements.Item(0).Typ = SQLStatementTyp.UpdateEinzeldatensatz) And _SQLStatements.Item(0).Autoinkrement Then
                            Dim SqlStatement As New SqlServerSqlStatement("SET IDENTITY_INSERT " & _SQLStatements.Item(0).Statement.Split(New Char() {" "c})(2) & " ON", SQLStatementTyp.AlterTableResetIdSpalte, _Connection, True)
                            SqlStatement.Ausführen()
                        End If
                    Catch Exception As Exception
                    End Try
                    'Transaktionsverarbeitung für den SQL-Server
                    Dim trans As SqlClient.SqlTransaction = DirectCast(_Connection.BeginTransaction(), SqlClient.SqlTransaction)
                    ' As in the OleDb branch, one transaction covers the whole queue and the
                    ' command is bound to it.
                    Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("", _Connection, trans)
                    For Each Statement As sSQLStatement In _SQLStatements
                        With Statement
                            Cmd.CommandText = .Statement
                            Try
                                RowsAffected = Cmd.ExecuteNonQuery()
                                ' Same exactly-one-row rule for single-record statements as in the
                                ' OleDb branch.
                                If RowsAffected <> 1 And (.Typ = SQLStatementTyp.DeleteEinzeldatensatz Or .Typ = SQLStatementTyp.InsertEinzeldatensatz Or .Typ = SQLStatementTyp.UpdateEinzeldatensatz) Then
                                    MsgBox("Unerwarteter Fehler. Anzahl Datensätze relevanter Datensätze: " & RowsAffected & vbCrLf & vbCrLf & "SQL-Statement:  " & Cmd.CommandText, MsgBoxStyle.Exclamation)
                                    Try
                                        trans.Rollback()
                                        MsgBox("Der Vorgang wurde zurückgesetzt, da die Transaktion nicht korrekt durchgeführt werden konnte.", MsgBoxStyle.Exclamation)
                                        ' Every exit path after IDENTITY_INSERT may have been
                                        ' switched on calls IdentityInsertAusschalten, so the
                                        ' setting is reset on rollback as well as on commit.
                                        IdentityInsertAusschalten()
                                        Exit Function
                                    Catch exp As Exception
                                        Fehlermeldung(exp, ToString, "ExecuteStatements")
                                        MsgBox("Der Versuch, den Vorgang zurück zu setzen, war nicht erfolgreich. Ihre Datenbank ist möglichweise inkosistent.", MsgBoxStyle.Exclamation)
                                        IdentityInsertAusschalten()
                                        Exit Function
                                    End Try
                                End If
                            Catch Ex As Exception
                                Fehlermeldung(Ex, ToString, "ExecuteStatements", "SQL-Statement", Cmd.CommandText)
                                Try
                                    trans.Rollback()
                                    MsgBox("Der Vorgang wurde zurückgesetzt, da die Transaktion nicht vollständig durchgeführt werden konnte.", MsgBoxStyle.Exclamation)
                                Catch exp As Exception
                                    Fehlermeldung(exp, ToString, "ExecuteStatements")
                                    MsgBox("Der Versuch, den Vorgang zurück zu setzen, war nicht erfolgreich. Ihre Datenbank ist möglichweise inkosistent.", MsgBoxStyle.Exclamation)
                                End Try
                                IdentityInsertAusschalten()
                                Exit Function
                            End Try
                        End With
                    Next
                    Try
                        trans.Commit()
                        ExecuteStatements = True
                        ' Reset after a successful commit as well.
                        IdentityInsertAusschalten()
                    Catch ex As Exception
                        Fehlermeldung(ex, ToString, "ExecuteStatements")
                        MsgBox("Der Vorgang konnte nicht vollständig abgeschlossen werden.", MsgBoxStyle.Exclamation)
                        Return False
                    End Try
            End Select
            ' A failed commit returns False before this line; every rollback path has already left
            ' through Exit Function.
            Return True
        Catch ex As Exception
            ' Unexpected errors, for example from BeginTransaction on a connection that is not
            ' open, end here with False and no rollback attempt.
            Fehlermeldung(ex, ToString, "ExecuteStatements")
            Return False

        End Try
    End Function

    ''' <summary>Schaltet IDENTITY_INSERT für die Transaktionsverarbeitung wieder aus</summary>
    Private Sub IdentityInsertAusschalten()
        ' Repeats the first-statement test used when IDENTITY_INSERT was switched on, so it is
        ' switched off for the same table and under the same condition.
        Try
            If (_SQLStatements.Item(0).Typ = SQLStatementTyp.Insert Or _SQLStatements.Item(0).Typ = SQLStatementTyp.InsertEinzeldatensatz Or _SQLStatements.Item(0).Typ = SQLStatementTyp.UpdateEinzeldatensatz) And _SQLStatements.Item(0).Autoinkrement Then
                ' Uses the same third-word rule to find the table name as the statement that
                ' switched it on.
                Dim SqlStatement2 As New SqlServerSqlStatement("SET IDENTITY_INSERT " & _SQLStatements.Item(0).Statement.Split(New Char() {" "c})(2) & " OFF", SQLStatementTyp.AlterTableResetIdSpalte, _Connection, True)
                SqlStatement2.Ausführen()
            End If
        Catch Exception As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the flag. No database transaction starts until CommitTransaction; until then
    ''' ExecuteStatement merely queues statements.
    ''' </summary>
    Public Sub BeginTransaction()
        ' DDL methods that run their statements directly, such as NeueSpalte or SpalteLöschen,
        ' ignore this flag and execute at once.
        _TransaktionsOrientierteVerarbeitung = True
    End Sub

    Public Function CommitTransaction() As Boolean
        ' The queue runs only here, inside one database transaction.
        CommitTransaction = ExecuteStatements()
        ' The queue is cleared and transaction mode is left whether the commit succeeded or not,
        ' so a failed commit cannot be retried without queueing again.
        _SQLStatements.Clear()
        _TransaktionsOrientierteVerarbeitung = False
    End Function

    ''' <summary>
    ''' Drops all queued statements without touching the database, since nothing has been executed
    ''' yet.
    ''' </summary>
    Public Sub CancelTransaction()
        _SQLStatements.Clear()
        _TransaktionsOrientierteVerarbeitung = False
    End Sub

    ''' <summary>Selectiert das letzte Datum, an dem ein SelectStatement verändert wurde</summary>
    Friend Function DatensatzAktualität(ByVal Statement As String) As DateTime
        ' Returns the change date reported by GeändertErmitteln for Statement. On an exception it
        ' returns the default DateTime value.
        Try
            ' OleDb uses the OleDb wrapper; every other type, not only SQL Server, uses the SQL
            ' Server wrapper.
            If _DBTyp = DatenbankTyp.OleDb Then
                Dim oleDBSqlStatement1 As New OleDBSqlStatement(Statement, SQLStatementTyp.SelectGeändertSpalte, _Connection, True)
                Return oleDBSqlStatement1.GeändertErmitteln
            Else
                Dim oleDBSqlStatement1 As New SqlServerSqlStatement(Statement, SQLStatementTyp.SelectGeändertSpalte, _Connection, True)
                Return oleDBSqlStatement1.GeändertErmitteln
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "NetzwerkDBVerbindung", "DatensatzAktualität")
        End Try
    End Function

#Region "DDL-Befehle"
    '''<summary>Anlegen einer neuen Tabelle mit einer einspaltigen Primärschlüssel-Spalte</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="PrimärSchlüssel"></param>
    Public Function NeueTabelle(TabelleName As String, PrimärSchlüssel As DDLSpalte) As Boolean
        ' Wraps the single key column in a list and delegates to the list overload, which builds
        ' the CREATE TABLE statement.
        Try
            Dim Liste As New List(Of DDLSpalte)
            Liste.Add(PrimärSchlüssel)
            Return NeueTabelle(TabelleName, Liste)
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueTabelle")
            Return False
        End Try
    End Function
    '''<summary>Anlegen einer neuen Tabelle mit einer Autowert-Primärschlüssel-Spalte</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="AutoWertPrimärSchlüssel">Name der neuen Spalte AutoWertPrimärSchlüssel (Typ: Counter)</param>
    Public Function NeueTabelle(TabelleName As String, AutoWertPrimärSchlüssel As String) As Boolean
        Try
            Dim Liste As New List(Of DDLSpalte)
            ' The key column gets type Counter, which SpaltenTyp maps to COUNTER for Jet and INT
            ' IDENTITY for SQL Server.
            Liste.Add(New DDLSpalte(AutoWertPrimärSchlüssel, DBSpaltenTyp.Counter))
            Return NeueTabelle(TabelleName, Liste)
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueTabelle")
            Return False
        End Try
    End Function

    '''<summary>Anlegen einer neuen Tabelle</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="PrimärSchlüssel"></param>
    Public Function NeueTabelle(TabelleName As String, PrimärSchlüssel As List(Of DDLSpalte)) As Boolean
        Try
            ' Two lists are built with ", " as separator: one for the column definitions and one
            ' for the key constraint.
            Dim Felder As New Aufzählung(", ")
            Dim Schlüssel As New Aufzählung(", ")
            ' Every column passed here becomes part of the primary key, so several columns produce
            ' a composite key.
            For Each Spalte As DDLSpalte In PrimärSchlüssel
                Schlüssel.Hinzufügen(Spalte.Name)
                ' The width is fixed at 50 for text columns here. For column Id of type Counter on
                ' a Jet connection the definition is "Id COUNTER ".
                Felder.Hinzufügen(Spalte.Name & SpaltenTyp(Spalte.Typ, 50))
            Next
            ' The constraint is always named after the table with suffix _PK, for example
            ' Kunden_PK.
            Dim Sql = "CREATE TABLE " & TabelleName & "(" & Felder.Wert & ",   CONSTRAINT " & TabelleName & "_PK primary key (" & Schlüssel.Wert & ") );"
            ' Runs immediately through SqlDoit and ignores transaction mode.
            Dim ret As Boolean = SqlDoit(Sql, SQLStatementTyp.CreateTable)
            NeueTabelle = ret
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueTabelle")
            Return False
        End Try
    End Function

    '''<summary>Anlegen einer neuen Tabelle mit Primärschlüssel und weiteren Spalten</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="PrimärSchlüssel">Primärschlüssel-Spalte</param>
    ''' <param name="WeitereSpalten">Weitere Spalten der Tabelle</param>
    Public Function NeueTabelle(TabelleName As String, PrimärSchlüssel As DDLSpalte, WeitereSpalten As List(Of DDLSpalte)) As Boolean
        Try
            ' The table is created first; each further column is then added with its own ALTER
            ' TABLE.
            If NeueTabelle(TabelleName, PrimärSchlüssel) Then
                ' Adding stops at the first failing column. The table and the columns already
                ' added stay in place, because DDL here runs without a transaction.
                For Each Spalte As DDLSpalte In WeitereSpalten
                    If Not NeueSpalte(TabelleName, Spalte) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueTabelle")
            Return False
        End Try
    End Function
    '''<summary>Anlegen einer neuen Tabelle mit mehrspaltigem Primärschlüssel und weiteren Spalten</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="PrimärSchlüssel">Spalten des Primärschlüssels</param>
    ''' <param name="WeitereSpalten">Weitere Spalten der Tabelle</param>
    Public Function NeueTabelle(TabelleName As String, PrimärSchlüssel As List(Of DDLSpalte), WeitereSpalten As List(Of DDLSpalte)) As Boolean
        Try
            ' Same sequence as the overload above, but with a composite key built from all key
            ' columns.
            If NeueTabelle(TabelleName, PrimärSchlüssel) Then
                For Each Spalte As DDLSpalte In WeitereSpalten
                    If Not NeueSpalte(TabelleName, Spalte) Then
                        Return False
                    End If
                Next
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueTabelle")
            Return False
        End Try
    End Function

    ''' <summary>Füge eine neue Spalte in eine Tabelle ein</summary>
    Public Function NeueSpalte(TabelleName As String, Spalte As DDLSpalte) As Boolean
        ' Adds Spalte by building a Jet ALTER TABLE statement and running it directly. Returns
        ' False for ADO, SQL Server, when not connected, or on error.
        Try
            ' String zusammenbauen
            Dim strAlter As String = "ALTER TABLE " & TabelleName & " ADD COLUMN " & Spalte.Name
            ' When not connected only a message is shown, and the function returns its default
            ' False.
            If _Verbunden Then
                Select Case _DBTyp
                    Case DatenbankTyp.OleDb
                        ' This mapping is separate from SpaltenTyp and handles fewer types. A
                        ' Counter or any other unlisted type adds the column name with no type
                        ' text.
                        Select Case Spalte.Typ
                            Case DBSpaltenTyp.Zeichen
                                ' Text columns from this overload also allow empty strings; the
                                ' string-based overload does not add this option.
                                strAlter &= " TEXT (" & Spalte.StringLänge & ") AllowZeroLength=TRUE "
                            Case DBSpaltenTyp.Guid
                                strAlter &= " GUID"
                            Case DBSpaltenTyp.Memo
                                strAlter &= " MEMO"
                            Case DBSpaltenTyp.Zahl
                                strAlter &= " LONG"
                            Case DBSpaltenTyp.Boolsch
                                strAlter &= " BIT"
                            Case DBSpaltenTyp.DateTime
                                strAlter &= " DateTime"
                        End Select
                        ' Executed at once, bypassing ExecuteStatement and transaction mode.
                        Dim Anweisung As New OleDBSqlStatement(strAlter, SQLStatementTyp.AlterTable, _Connection, True)
                        Return Anweisung.Ausführen
                    Case DatenbankTyp.ADO
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "NeueSpalte")
                        Return False
                    Case DatenbankTyp.SQLServer
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "NeueSpalte")
                        Return False
                End Select
            Else
                ' No Return here, so the function ends with its default False.
                Fehlermeldung("Die Datenbank ist nicht geöffnet. Die Spalte kann nicht hinzugefügt werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueSpalte")
            Return False
        End Try
    End Function

    '''<summary>Anlegen einer weiteren Spalte in einer Tabelle</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="SpaltenName">Name der neuen Spalte</param>
    ''' <param name="Typ">Datentyp der Spalte (Teilweise)</param>
    ''' <param name="StringLänge">Länge bei Zeichenspalten</param>
    ''' <param name="DefaultWert">Wert, der eingetragen ist, wenn keine weitere Angabe erfolgt.</param>
    Public Function NeueSpalte(TabelleName As String, SpaltenName As String, Optional ByVal Typ As DBSpaltenTyp = DBSpaltenTyp.Zeichen, Optional ByVal StringLänge As Int32 = 50, Optional ByVal DefaultWert As String = "") As Boolean
        ' Adds one column described by name, type, length and optional default. The statement is
        ' built by SpaltenTyp and run by SqlDoit.
        Try
            ' String zusammenbauen
            Dim strAlter As String = "ALTER TABLE " & TabelleName
            ' Jet needs ADD COLUMN; the other types use plain ADD as SQL Server does.
            If _DBTyp = DatenbankTyp.OleDb Then
                strAlter &= " ADD COLUMN " & SpaltenName
            Else
                strAlter &= " ADD " & SpaltenName
            End If
            ' SpaltenTyp returns an empty string when not connected, so the statement then has no
            ' type and SqlDoit reports the failure.
            strAlter &= SpaltenTyp(Typ, StringLänge, DefaultWert)
            ' Example: Jet, column Name, Zeichen, length 30, no default gives "ALTER TABLE Kunden
            ' ADD COLUMN Name TEXT (30) ".
            Dim ok As Boolean = SqlDoit(strAlter, SQLStatementTyp.AlterTable)
            NeueSpalte = ok
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "NeueSpalte")
            Return False
        End Try
    End Function
    '''<summary>Löschen einer Spalte</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="SpaltenName">Name der zu löschenden Spalte</param>
    Public Function SpalteLöschen(TabelleName As String, SpaltenName As String) As Boolean
        ' Drops one column with the same ALTER TABLE ... DROP COLUMN text for Jet and SQL Server,
        ' executed at once.
        Try
            ' String zusammenbauen
            Dim strAlter As String = "ALTER TABLE " & TabelleName & " DROP COLUMN " & SpaltenName
            ' Without a connection only a message is shown and the default False is returned.
            If _Verbunden Then
                Select Case _DBTyp
                    Case DatenbankTyp.OleDb
                        Dim SqlStatement As New OleDBSqlStatement(strAlter, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                    Case DatenbankTyp.ADO
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "SpalteLöschen")
                        Return False
                    Case DatenbankTyp.SQLServer
                        ' SQL Server accepts the same DROP COLUMN syntax, so the same statement is
                        ' used.
                        Dim SqlStatement As New SqlServerSqlStatement(strAlter, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                End Select
            Else
                Fehlermeldung("Die Datenbank ist nicht geöffnet. Die Spalte kann nicht gelöscht werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "SpalteLöschen")
            Return False
        End Try
    End Function
    '''<summary>Ändern der Spaltenbreite</summary>
    ''' <param name="TabelleName">Name der Tabelle </param>
    ''' <param name="SpaltenName">Name der Spalte</param>
    ''' <param name="StringLänge">Neue Spaltenbreite</param>
    Public Function SpaltenbreiteVergrößern(TabelleName As String, SpaltenName As String, ByVal StringLänge As Int32) As Boolean
        ' Sets a text column to the given width. Nothing checks the current width; the length
        ' passed in is applied as given.
        Dim strÄndern As String
        Try
            If _Verbunden Then
                Select Case _DBTyp
                    Case DatenbankTyp.OleDb
                        ' Jet uses TEXT (n), for example "ALTER TABLE Kunden ALTER COLUMN Name
                        ' TEXT (80)".
                        strÄndern = "ALTER TABLE " & TabelleName & " ALTER COLUMN " & SpaltenName & " TEXT (" & StringLänge & ")"
                        Dim SqlStatement As New OleDBSqlStatement(strÄndern, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                    Case DatenbankTyp.ADO
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "SpaltenbreiteVergrößern")
                        Return False
                    Case DatenbankTyp.SQLServer
                        ' SQL Server uses VARCHAR (n) for the same change.
                        strÄndern = "ALTER TABLE " & TabelleName & " ALTER COLUMN " & SpaltenName & " VARCHAR (" & StringLänge & ")"
                        Dim SqlStatement As New SqlServerSqlStatement(strÄndern, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                End Select
            Else
                Fehlermeldung("Die Datenbank ist nicht geöffnet. Die Spalte kann nicht geändert werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "SpaltenbreiteVergrößern")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes a named constraint from a table. Only Jet is executed; the other types show a
    ''' message and return False.
    ''' </summary>
    Public Function ForeignKeyLöschen(TabellenName As String, ForeignKeyName As String) As Boolean
        Try
            ' String zusammenbauen
            Dim Statement As String = "ALTER TABLE [" & TabellenName & "] DROP CONSTRAINT " & ForeignKeyName
            If _Verbunden Then
                Select Case _DBTyp
                    Case DatenbankTyp.OleDb
                        Dim SqlStatement As New OleDBSqlStatement(Statement, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                    Case DatenbankTyp.ADO
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "ForeignKeyLöschen")
                        Return False
                    Case DatenbankTyp.SQLServer
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "ForeignKeyLöschen")
                        Return False
                End Select
            Else
                Fehlermeldung("Die Datenbank ist nicht geöffnet. Der ForeignKey kann nicht gelöscht werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "ForeignKeyLöschen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Short form for a single column that has the same name in both tables. The relation is named
    ''' table_referencedtable, for example Auftrag_Kunde for Auftrag and Kunde.
    ''' </summary>
    Public Function ForeignKeyHinzufügen(TabellenName As String, Spalte As String, ReferenzierteTabelle As String, Optional ByVal OnDeleteCascade As Boolean = True) As Boolean
        ' Example: ("Auftrag", "KundeId", "Kunde") gives "ALTER TABLE Auftrag ADD CONSTRAINT
        ' Auftrag_Kunde FOREIGN KEY (KundeId) REFERENCES Kunde(KundeId) ON DELETE CASCADE".
        Return ForeignKeyHinzufügen(TabellenName, Spalte, ReferenzierteTabelle, Spalte, TabellenName & "_" & ReferenzierteTabelle, OnDeleteCascade)
    End Function
    ''' <summary>
    ''' Column lists are passed as comma-separated text and inserted unchanged. Both lists must have
    ''' the same number of columns in matching order.
    ''' </summary>
    Public Function ForeignKeyHinzufügen(TabelleName As String, SpaltenListe As String, ReferenzierteTabelle As String, ReferenzierteSpalten As String, Optional ByVal BeziehungsName As String = "ForeignKeyX", Optional ByVal OnDeleteCascade As Boolean = True) As Boolean
        Try
            ' Without a name the constraint is called ForeignKeyX, so a second call with the
            ' default name on the same database would reuse that name.
            Dim Statement As String = "ALTER TABLE " & TabelleName & " ADD CONSTRAINT " & BeziehungsName & " FOREIGN KEY (" & SpaltenListe & ") REFERENCES " & ReferenzierteTabelle & "(" & ReferenzierteSpalten & ") "
            ' Cascading delete is the default, so deleting a referenced row also deletes the rows
            ' that point to it.
            If OnDeleteCascade Then
                Statement &= "ON DELETE CASCADE"
            End If
            If _Verbunden Then
                Select Case _DBTyp
                    Case DatenbankTyp.OleDb
                        Dim SqlStatement As New OleDBSqlStatement(Statement, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                    Case DatenbankTyp.ADO
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "NeueSpalte")
                        Return False
                    Case DatenbankTyp.SQLServer
                        Dim SqlStatement As New SqlServerSqlStatement(Statement, SQLStatementTyp.AlterTable, _Connection, True)
                        Return SqlStatement.Ausführen
                End Select
            Else
                Fehlermeldung("Die Datenbank ist nicht geöffnet. Die Spalte kann nicht hinzugefügt werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueSpalte")
            Return False
        End Try
    End Function
    ''' <summary>Ändern eines ForeignKeys</summary>
    ''' <param name="TabellenName">Name der Tabelle </param>
    ''' <param name="ForeignkeyName">Name des ForeignKeys</param>
    ''' <param name="Änderung">Änderung alter und neue bedingung für den Foreignkey</param>
    Public Function ForeignKeyÄndern(TabellenName As String, ForeignkeyName As String, Änderung As String) As Boolean
        ' Unlike the other DDL methods this goes through ExecuteStatement, so it is queued in
        ' transaction mode and logged otherwise.
        Try
            ' Änderung is appended unchanged after the constraint name and must hold the complete
            ' change clause.
            Dim Statement As String = "ALTER TABLE [" & TabellenName & "] ALTER CONSTRAINT " & ForeignkeyName & " " & Änderung
            Dim ok As Boolean = ExecuteStatement(Statement, SQLStatementTyp.AlterTable)
            Return ok
        Catch ex As Exception
            Fehlermeldung(ex, "ClassName", "NeueSpalte")
            Return False
        End Try
    End Function

    ''' <summary>Liefert den Spaltentyp für DDL-Abfragen</summary>
    Private Function SpaltenTyp(ByVal typ As DBSpaltenTyp, Optional ByVal StringLänge As Int32 = 50, Optional ByVal DefaultWert As String = "") As String
        ' Starts empty, so an unlisted type, a missing connection or an error gives "".
        SpaltenTyp = ""
        Try
            ' The type text depends on the connected database type, so the method is only
            ' meaningful while connected.
            If _Verbunden Then
                Select Case _DBTyp
                    Case DatenbankTyp.OleDb
                        ' Jet type names. Each keeps a trailing space, so a default appended below
                        ' follows after two spaces.
                        Select Case typ
                            Case DBSpaltenTyp.Zeichen
                                SpaltenTyp = " TEXT (" & StringLänge & ") "
                            Case DBSpaltenTyp.Guid
                                SpaltenTyp = " GUID "
                            Case DBSpaltenTyp.Memo
                                SpaltenTyp = " MEMO "
                            Case DBSpaltenTyp.Zahl
                                SpaltenTyp = " LONG "
                            Case DBSpaltenTyp.Boolsch
                                SpaltenTyp = " BIT "
                            Case DBSpaltenTyp.DateTime
                                SpaltenTyp = " DateTime "
                            Case DBSpaltenTyp.Counter
                                SpaltenTyp = " COUNTER "
                        End Select
                        ' With a default, Zeichen length 30 and default 'x' gives " TEXT (30)
                        ' DEFAULT 'x'". The caller must supply quotes for text defaults.
                        If DefaultWert = "" Then Exit Function
                        SpaltenTyp &= " DEFAULT " & DefaultWert
                    ' SQL Server type names; Counter becomes an INT IDENTITY column.
                    Case DatenbankTyp.SQLServer
                        Select Case typ
                            Case DBSpaltenTyp.Zeichen
                                SpaltenTyp = " VARCHAR (" & StringLänge & ")"
                            Case DBSpaltenTyp.Memo
                                SpaltenTyp = " VARCHAR "
                            Case DBSpaltenTyp.Zahl
                                SpaltenTyp = " INT"
                            Case DBSpaltenTyp.Boolsch
                                SpaltenTyp = " BIT"
                            Case DBSpaltenTyp.Counter
                                SpaltenTyp = " INT IDENTITY"
                            Case DBSpaltenTyp.DateTime
                                SpaltenTyp = " DateTime "
                            Case DBSpaltenTyp.Guid
                                SpaltenTyp = " uniqueidentifier "
                        End Select
                        If DefaultWert = "" Then Exit Function
                        ' For SQL Server boolean defaults, "yes" in any letter case gives TRUE and
                        ' every other value gives FALSE.
                        If typ = DBSpaltenTyp.Boolsch Then
                            If DefaultWert.ToLower = "yes" Then
                                SpaltenTyp = " BIT DEFAULT 'TRUE' "
                            Else
                                SpaltenTyp = " BIT DEFAULT 'FALSE' "
                            End If
                        Else
                            SpaltenTyp &= " DEFAULT " & DefaultWert
                        End If

                    ' ADO shows a message; Oracle and ODBC return "" without any message.
                    Case DatenbankTyp.ADO
                        Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "NeueSpalte")
                    Case DatenbankTyp.Oracle
                    Case DatenbankTyp.ODBC
                End Select
            Else
                Fehlermeldung("Die Datenbank ist nicht geöffnet. Die Spalte kann nicht hinzugefügt werden.")
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "SpaltenTyp")
        End Try
    End Function

    ''' <summary>Führt ein SQL-Statement aus</summary>
    Private Function SqlDoit(SqlStatement As String, StatementTyp As StatementType) As Boolean
        ' Runs one statement directly through the wrapper for the current type, bypassing
        ' ExecuteStatement's queue and protocol. Returns False for other types and on errors.
        Try
            Dim ok As Boolean
            Select Case _DBTyp
                Case DatenbankTyp.OleDb
                    ' The statement type is cast to SQLStatementTyp for the wrapper, so the
                    ' callers' SQLStatementTyp values pass through unchanged.
                    Dim OleDbAnweisung As New OleDBSqlStatement(SqlStatement, CType(StatementTyp, SQLStatementTyp), _Connection, True)
                    ok = OleDbAnweisung.Ausführen
                Case DatenbankTyp.SQLServer
                    Dim SqlServerAnweisung As New SqlServerSqlStatement(SqlStatement, CType(StatementTyp, SQLStatementTyp), _Connection, True)
                    ok = SqlServerAnweisung.Ausführen
                Case DatenbankTyp.ADO
                    Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "SqlDoit")
                Case DatenbankTyp.Oracle
                    Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "SqlDoit")
                Case Else
                    Fehlermeldung("Zweig noch nicht implementiert", "DBVerbindung", "SqlDoit")
            End Select
            ' For ADO, Oracle and other types ok stays False after the message.
            Return ok
        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindung", "NeueSpalte")
            Return False
        End Try
    End Function
#End Region

End Class
