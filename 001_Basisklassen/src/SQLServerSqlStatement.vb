' Runs one SQL statement against SQL Server inside its own local transaction and records the
' affected row count and, for a single-row insert, the new identity value. The constructor begins
' the transaction and builds the command, so Ausführen must follow and ends that transaction with
' a commit or a rollback. Some expected errors from schema statements, such as objects that
' already exist, are rolled back and count as success. GeändertErmitteln runs the statement as a
' scalar query and reads its result as a date.
Imports System.Data.Common
Imports System.Data.SqlClient

Public Class SqlServerSqlStatement
    Inherits SqlStatement

    Private _Transaction As SqlTransaction
    Private _SQlServerStatement As SqlCommand

    Public Sub New(ByVal Statement As String, ByVal typ As SQLStatementTyp, ByVal _Connection As DbConnection, ByVal FehlerMeldungFallsNichtErfolgreich As Boolean)
        MyBase.New(Statement, typ, _Connection, FehlerMeldungFallsNichtErfolgreich)

        Try
            ' The transaction starts as soon as the object is built, so the connection must
            ' already be open here.
            _Transaction = CType(_Connection.BeginTransaction, SqlTransaction)
            _SQlServerStatement = New SqlCommand(Statement, CType(_Connection, SqlConnection))
        Catch ex As Exception
            Fehlermeldung(ex, "SqlServerSqlStatement", "New")
        End Try
    End Sub

    Public Overrides Function Ausführen() As Boolean
        Try
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command is bound to it.
            _SQlServerStatement.Transaction = _Transaction
            _Anzahl = _SQlServerStatement.ExecuteNonQuery
            ' The commit comes before the identity query, so that query runs with no pending
            ' transaction and needs no Transaction of its own.
            _Transaction.Commit()

            'Die Identity-Spalte ermitteln, wenn es sich um eine Insert-Anweisung handelt.
            If _Typ = SQLStatementTyp.InsertEinzeldatensatz AndAlso _Anzahl = 1 Then
                Try
                    Dim AktuellerIdWert As Object
                    ' @@IDENTITY returns the last identity value created in this session, read
                    ' right after an insert that changed exactly one row.
                    Dim IdWertLesen As SqlCommand = New SqlCommand("SELECT @@IDENTITY", CType(_Connection, SqlConnection))
                    AktuellerIdWert = IdWertLesen.ExecuteScalar

                    If Not IsDBNull(AktuellerIdWert) Then
                        _Schlüsselwert = CType(AktuellerIdWert, String)
                    End If
                Catch ex As Exception
                    Fehlermeldung(ex, "SqlServerSqlStatement", "Ausführen - Identity-Ermittlung")
                End Try
            End If

            Return True
        Catch ex As Exception
            Try
                ' When messages are off, or the statement resets the identity column, every
                ' failure goes straight to the rollback below and returns False.
                If _Typ <> SQLStatementTyp.AlterTableResetIdSpalte AndAlso _FehlerMeldungFallsNichtErfolgreich Then
                    If ex.Message = "Operation muss eine aktualisierbare Abfrage verwenden." Then
                        'Es besteht keine Schreibberechtigung auf die Datenbank.
                        Fehlermeldung("Es besteht keine Schreibberechtigung auf die Datenbank." & Chr(13) & Chr(10) & "Bitte wenden Sie Sich an Ihren Administrator oder an die Beispielsoft GmbH.")
                        Basisklassen.Protokoll.ZeileHinzufügen("### FEHLER : keine Schreibberechtigung auf die Datenbank. ###")
                    ElseIf _Typ = SQLStatementTyp.AlterTable Then
                        ' Schema changes that fail only because the object or relation already
                        ' exists, or because a DROP target is absent, are rolled back and count as
                        ' success.
                        If ex.Message.Contains("ist bereits ein Obje") Or ex.Message.StartsWith("Es gibt bereits eine Beziehung mit dem Namen") Or ex.Message.StartsWith("Spaltennamen müssen in jeder Tabelle eindeutig sein") _
                            Or (_SQlServerStatement.CommandText.Contains("DROP") And ex.Message.Contains("nicht vorhanden")) Then
                            _Transaction.Rollback()
                            Return True
                        Else
                            'Unerwartete Ausnahme informieren
                            Fehlermeldung(ex, "DBVerbindung", "ExecuteStatement", "Statement", _Statement)
                        End If

                    ElseIf _Typ = SQLStatementTyp.CreateTable And ex.Message.Contains("ist bereits ein Obje") Then
                        'Die Tabelle bereits vorhanden. Das Ausführen damit "erfolgreich". Betrifft die Konvertierung nicht versionierter Versionen.
                        _Transaction.Rollback()
                        Return True
                    ElseIf ex.Message.Contains("darf keine Zeichenfolge der Länge Null sein") AndAlso _SQlServerStatement.CommandText <> _Statement.Replace("""""", """ """) Then
                        _SQlServerStatement.CommandText = _Statement.Replace("""""", """ """)
                        Return Ausführen()
                    Else
                        'Unerwartete Ausnahme informieren
                        Fehlermeldung(ex, "DBVerbindung", "ExecuteStatement", "Statement", _Statement)
                    End If

                    Basisklassen.Protokoll.ZeileHinzufügen("### FEHLER ###")
                End If

                _Transaction.Rollback()
                Return False
            Catch exc As Exception
                Return False
            End Try
        End Try
    End Function

    Public Overrides Function GeändertErmitteln() As Date
        Try
            Dim AktuellerWert As Object
            Dim AktuellerWertLesen As SqlCommand = New SqlCommand(_Statement, CType(_Connection, SqlConnection))
            AktuellerWert = AktuellerWertLesen.ExecuteScalar

            Try
                ' A result that is not a date, including DBNull, yields the default DateTime value
                ' instead of an error.
                Dim Geändert As Date = CType(AktuellerWert, Date)
                Return Geändert
            Catch ex As Exception
                Return New DateTime
            End Try
        Catch ex As Exception
            Fehlermeldung(ex, "SqlServerSqlStatement", "GeändertErmitteln")
            Return New DateTime
        End Try
    End Function
End Class
