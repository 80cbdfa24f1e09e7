Imports System.Data.Common
Imports System.Data.OleDb

''' <summary>
''' Plain database access beside DBDaten: a query on an Access database named by its file, and a
''' command on an open connection.
''' </summary>
Module DatabaseGateway

    ''' <summary>Reads the rows of strSelect over an open Access connection (JVDB.RohZugriff).</summary>
    Public Function RohZugriff(ByVal con As DbConnection, ByVal strSelect As String, Optional ByVal exMsg As Boolean = True) As DataTable
        Dim oleCon As OleDbConnection = DirectCast(con, OleDbConnection)
        Return lorreVel.JVDB.RohZugriff(oleCon, strSelect, exMsg)
    End Function

    ''' <summary>
    ''' Reads the rows of strSelect from the Access database file dbName (through JVDB.RohZugriff);
    ''' Nothing when the file can't be opened.
    ''' </summary>
    Public Function RohZugriffmitDBName(ByVal dbName As String, ByVal strSelect As String, Optional ByVal exMsg As Boolean = True) As DataTable
        Try
            Using con As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbName)
                Return DatabaseGateway.RohZugriff(con, strSelect, exMsg)
            End Using
        Catch ex As Exception
            If exMsg Then lorreVel.clsJvErr.jvErr(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>Runs strSql on the connection (opened for it when closed); True when it ran.</summary>
    Public Function pfcSqlCmd(ByVal con As DbConnection, ByVal strSql As String) As Boolean
        Dim wasClosed As Boolean = (con.State = ConnectionState.Closed)
        Try
            If wasClosed Then con.Open()
            Using cmd As DbCommand = con.CreateCommand()
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        Finally
            If wasClosed Then con.Close()
        End Try
    End Function

End Module
