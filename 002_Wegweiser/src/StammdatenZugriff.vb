''' <summary>
''' Parameterised reads and writes on the company database (AppGlobals.FDB) for the small record
''' windows of the staff area that exist only through their callers (frmAmvUngGrp, frmQualifikation,
''' frmSchulungsort, frmUnterwNachweis, frmAmvVorKartei and the assignment dialogs) and the document
''' windows (frmDokumente, frmDokuVerwaltung, frmUnterlageTitel), and frmMain's list of a unit's
''' hazard assessments; frmUsrGrpMngr hands in the rights database's connection. Without a database
''' the first call ends at the connection and the caller reports it.
''' </summary>
Friend Module StammdatenZugriff

    Friend Function Abfrage(ByVal sql As String, ByVal ParamArray werte() As Object) As DataTable
        Return Abfrage(AppGlobals.FDB.Verbindung, sql, werte)
    End Function

    Friend Function Abfrage(ByVal verbindung As Common.DbConnection, ByVal sql As String, ByVal ParamArray werte() As Object) As DataTable
        Dim tab As New DataTable
        Using cmd As Common.DbCommand = Kommando(verbindung, sql, werte)
            Using leser As Common.DbDataReader = cmd.ExecuteReader()
                tab.Load(leser)
            End Using
        End Using
        Return tab
    End Function

    Friend Sub Befehl(ByVal sql As String, ByVal ParamArray werte() As Object)
        Befehl(AppGlobals.FDB.Verbindung, sql, werte)
    End Sub

    Friend Sub Befehl(ByVal verbindung As Common.DbConnection, ByVal sql As String, ByVal ParamArray werte() As Object)
        Using cmd As Common.DbCommand = Kommando(verbindung, sql, werte)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Inserts a row and returns the id the database gave it.</summary>
    Friend Function NeuerDatensatz(ByVal sql As String, ByVal ParamArray werte() As Object) As String
        Befehl(sql, werte)
        Return Abfrage("SELECT @@IDENTITY").Rows(0)(0).ToString
    End Function

    Friend Function Kommando(ByVal sql As String, ByVal ParamArray werte() As Object) As Common.DbCommand
        Return Kommando(AppGlobals.FDB.Verbindung, sql, werte)
    End Function

    Private Function Kommando(ByVal verbindung As Common.DbConnection, ByVal sql As String, ByVal werte() As Object) As Common.DbCommand
        Dim cmd As Common.DbCommand = verbindung.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To werte.Length - 1
            Dim p As Common.DbParameter = cmd.CreateParameter()
            p.ParameterName = "@p" & i
            p.Value = If(werte(i), DBNull.Value)
            cmd.Parameters.Add(p)
        Next
        If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
        Return cmd
    End Function

End Module
