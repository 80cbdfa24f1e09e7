''' <summary>
''' Runs one SQL statement on an ADODB connection. For every type except CreateTable and AlterTable,
''' it wraps the statement in a transaction: the constructor opens it and Ausführen commits it on
''' success or rolls it back on failure.
''' </summary>
Public Class AdoDBSqlStatement
    Dim _Transaction As Integer
    Dim _Connection As ADODB.Connection
    Dim _Statement As String
    Dim _FehlerMeldungFallsNichtErfolgreich As Boolean
    Dim _typ As SQLStatementTyp
    Dim _Anzahl As Integer
    Friend ReadOnly Property Anzahl() As Integer
        Get
            Return _Anzahl
        End Get
    End Property
    Sub New(ByVal Statement As String, ByVal typ As SQLStatementTyp, ByVal Connection As ADODB.Connection, ByVal FehlerMeldungFallsNichtErfolgreich As Boolean)

        Try
            _Connection = Connection
            _typ = typ
            ' Every other type opens a transaction here, so Ausführen should follow once per
            ' instance to close it.
            If typ <> SQLStatementTyp.CreateTable And typ <> SQLStatementTyp.AlterTable Then
                _Transaction = Connection.BeginTrans()
            End If
            _Statement = Statement
            _FehlerMeldungFallsNichtErfolgreich = FehlerMeldungFallsNichtErfolgreich

        Catch ex As Exception
            Fehlermeldung(ex, "AdoDBSqlStatement", "New")
        End Try

    End Sub
    Function Ausführen() As Boolean

        Try
            ' Execute writes the affected-record count into _Anzahl through its RecordsAffected
            ' argument, and the Anzahl property exposes it.
            _Connection.Execute(_Statement, _Anzahl)
            If _typ <> SQLStatementTyp.CreateTable And _typ <> SQLStatementTyp.AlterTable Then _Connection.CommitTrans()

            Return True

        Catch ex As Exception
            If _typ <> SQLStatementTyp.CreateTable And _typ <> SQLStatementTyp.AlterTable Then
                ' Rollback errors are swallowed so the original exception still gets reported.
                Try
                    _Connection.RollbackTrans()
                Catch
                End Try
            End If
            ' Without the flag the failure is silent, and the function returns the default False.
            If _FehlerMeldungFallsNichtErfolgreich Then
                Fehlermeldung(ex, "DBVerbindung", "Ausführen", "Statement", _Statement)
            End If
        End Try

    End Function
End Class
