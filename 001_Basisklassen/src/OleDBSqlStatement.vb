' Runs one SQL statement inside its own OleDb transaction, which the constructor begins on the
' supplied connection and binds to the command. Ausführen executes it as a non-query, fetches the
' new identity for a single-row insert, and commits. On failure it rolls back, except that known
' "already exists" or "does not exist" schema errors are treated as success. GeändertErmitteln
' instead reads a single scalar as a DateTime. Because the transaction is begun once per instance,
' each instance is meant to be executed once.
Option Explicit On 
Option Strict Off

Imports System.Data.Common
Imports System.Data.OleDb

Public Class OleDBSqlStatement
    Inherits SqlStatement

    ''' <summary>
    ''' Begun in the constructor and shared by the main command and the identity query, so both run
    ''' inside the same unit of work.
    ''' </summary>
    Private _Transaction As OleDbTransaction
    Private _OleDbSQLStatement As OleDbCommand

    Public Sub New(ByVal Statement As String, _
                   ByVal typ As SQLStatementTyp, _
                   ByVal _Connection As DbConnection, _
                   ByVal FehlerMeldungFallsNichtErfolgreich As Boolean)
        MyBase.New(Statement, typ, _Connection, FehlerMeldungFallsNichtErfolgreich)
        Try
            ' The transaction is started before the command is created so it can be attached to
            ' it, since OleDb rejects commands on a connection with a pending transaction unless
            ' they carry that transaction.
            _Transaction = DirectCast(_Connection.BeginTransaction(), OleDbTransaction)
            _OleDbSQLStatement = New OleDbCommand(Statement, _
                                                  DirectCast(_Connection, OleDbConnection))
            _OleDbSQLStatement.Transaction = _Transaction
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "OleDBSqlStatement", "New")
        End Try
    End Sub 'New

    Public Overrides Function Ausführen() As Boolean
        Try
            ' Befehl ausführen
            _Anzahl = _OleDbSQLStatement.ExecuteNonQuery()
            ' Only a single-row insert that reports exactly one affected row asks for @@IDENTITY,
            ' on the same connection and transaction, so the value is the key generated by this
            ' insert. A DBNull result leaves _Schlüsselwert unchanged.
            If _Typ = SQLStatementTyp.InsertEinzeldatensatz AndAlso _Anzahl = 1 Then
                Try
                    Dim SchlüsselWert As Object
                    Dim Befehl As OleDbCommand = New OleDbCommand("SELECT @@IDENTITY", DirectCast(_Connection, OleDbConnection))
                    Befehl.Transaction = _Transaction
                    SchlüsselWert = Befehl.ExecuteScalar()
                    If Not IsDBNull(SchlüsselWert) Then _Schlüsselwert = CStr(SchlüsselWert)
                Catch ex As Exception
                    Globales.Fehlermeldung(ex, "OleDBSqlStatement", "Ausführen - Identity-Ermittlung")
                End Try
            End If
            _Transaction.Commit()
            Return True
        Catch exc As Exception
            Try
                ' Failures of AlterTableResetIdSpalte, or of any statement when the message flag
                ' is off, skip all reporting and go straight to rollback and False.
                If _Typ <> SQLStatementTyp.AlterTableResetIdSpalte AndAlso _FehlerMeldungFallsNichtErfolgreich Then
                    If exc.Message = "Operation muss eine aktualisierbare Abfrage verwenden." Then
                        Globales.Fehlermeldung("Es besteht keine Schreibberechtigung auf die Datenbank." & vbCrLf & _
                                        "Bitte wenden Sie Sich an Ihren Administrator oder an den TorreVo.")
                        Protokoll.ZeileHinzufügen("### FEHLER : keine Schreibberechtigung auf die Datenbank. ###")
                    ElseIf _Typ = SQLStatementTyp.AlterTable Then
                        ' These messages mean the column or relation already exists, or the field
                        ' or dropped object is absent, so the schema change counts as already
                        ' done: roll back and report success.
                        If exc.Message.Contains("st bereits in der Tabelle") Or _
                                exc.Message.StartsWith("Es gibt bereits eine Beziehung mit dem Namen") Or _
                                exc.Message.StartsWith("Es gibt kein Feld") Or _
                                (_OleDbSQLStatement.CommandText.Contains("DROP") And exc.Message.Contains("nicht vorhanden")) Then
                            _Transaction.Rollback()
                            Return True
                        Else
                            Globales.Fehlermeldung(exc, "DBVerbindung", "ExecuteStatement", "Statement", _Statement)
                        End If
                    Else
                        If _Typ = SQLStatementTyp.CreateTable And exc.Message.Contains("ist bereits vorha") Then
                            _Transaction.Rollback()
                            Return True
                        ElseIf exc.Message.Contains("darf keine Zeichenfolge der Länge Null sein") AndAlso _
                                _OleDbSQLStatement.CommandText <> _Statement.Replace("""""", """ """) Then
                            _OleDbSQLStatement.CommandText = _Statement.Replace("""""", """ """)
                            Return Ausführen()
                        Else
                            Globales.Fehlermeldung(exc, "DBVerbindung", "ExecuteStatement", "Statement", _Statement)
                        End If
                    End If
                    Protokoll.ZeileHinzufügen("### FEHLER ###")
                End If
                _Transaction.Rollback()
                Return False
            Catch
                Return False
            End Try
        End Try
    End Function

    Public Overrides Function GeändertErmitteln() As DateTime
        Try
            Dim result As Object = _OleDbSQLStatement.ExecuteScalar()
            _Transaction.Commit()
            Try
                ' With Option Strict Off this comparison is late-bound. Any result that cannot be
                ' converted to DateTime falls into the inner Catch and yields MinValue.
                If result = Nothing Then
                    GeändertErmitteln = DateTime.MinValue
                Else
                    Dim dt As DateTime = CType(result, DateTime)
                    GeändertErmitteln = dt
                End If
            Catch
                GeändertErmitteln = DateTime.MinValue
            End Try
        Catch exc2 As Exception
            ' A missing-parameter error is swallowed silently, but it still rolls back and returns
            ' MinValue like any other failure.
            If exc2.Message.StartsWith("Für mindestens einen erforderlichen Parameter") Then
            Else
                Globales.Fehlermeldung(exc2, "OleDBSqlStatement", "GeändertErmitteln")
            End If
            Try
                _Transaction.Rollback()
            Catch
            End Try
            GeändertErmitteln = DateTime.MinValue
        End Try
    End Function
End Class
