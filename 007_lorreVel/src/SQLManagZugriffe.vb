Imports System.IO
Imports System.Windows.Forms

Public Class SQLManagZugriffe


    ''' <summary>
    ''' Creates a new database from the script template "DBErstmachen.txt" by filling in its
    ''' resource-defined placeholders with the new name and configured paths. The script runs
    ''' between two calls that drop the backup. Returns True once the create script has run. Any
    ''' exception goes to clsJvErr.jvErr and the function returns False.
    ''' </summary>
    Public Shared Function DBEinfuegen(Neuname As String) As Boolean
        DBEinfuegen = False
        Try
            Dim Path = SQLWerte.sqlInstBackupPath
            Dim HoleSQLBefehl = File.ReadAllText(Application.StartupPath & "\SQL\DBErstmachen.txt")
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbname, My.Resources.CstSQLCreateDbname & Neuname & My.Resources.CstqutTxtKomma2)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbname2, My.Resources.C1 & Neuname)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.C1, SQLWerte.exCfgSqlInstDataPath)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbPath, SQLWerte.sqlInstBackupPath)

            Dim sql As New DatenbankVerbindung(My.Resources.ProjAuftragsSQLString)
            sql.Verbinden(My.Resources.ProjAuftragsSQLCaption, "", False, True, True)
            Dim SD As New DBDaten(sql)
            'Backup entfernen , falls vorhanden
            Dim DropBackup = My.Resources.CstSQLBackupDrop & Path & My.Resources.CstSQLDropBackup
            ' The drop runs before creation so that a leftover backup from an earlier run is out
            ' of the way. Both drop calls pass True, while the create call passes False.
            SD.pfcSqlCmd(DropBackup, True)
            'Datenbank anlegen
            SD.pfcSqlCmd(HoleSQLBefehl, False)
            ' The result is set before the second drop. If that cleanup call throws, the exception
            ' is reported but the function still returns True, because the database was already
            ' created.
            DBEinfuegen = True
            'Backup entfernen 
            SD.pfcSqlCmd(DropBackup, True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Same sequence as DBEinfuegen, but it uses the template "DBErstmachenohne.txt". Its drop
    ''' statement also ends with CstSQLDropBackup2 instead of CstSQLDropBackup.
    ''' </summary>
    Public Shared Function DBEinfuegenOhne(Neuname As String) As Boolean
        DBEinfuegenOhne = False
        Try
            Dim HoleSQLBefehl = File.ReadAllText(Application.StartupPath & "\SQL\DBErstmachenohne.txt")
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbname, My.Resources.CstSQLCreateDbname & Neuname & My.Resources.CstqutTxtKomma2)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbname2, My.Resources.C1 & Neuname)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.C1, SQLWerte.exCfgSqlInstDataPath)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbPath, SQLWerte.sqlInstBackupPath)
            Dim sql As New DatenbankVerbindung(My.Resources.ProjAuftragsSQLString)
            sql.Verbinden(My.Resources.ProjAuftragsSQLCaption, "", False, True, True)
            Dim sd As New DBDaten(sql)
            'Backup entfernen , falls vorhanden
            Dim Path = SQLWerte.sqlInstBackupPath
            Dim DropBackup = My.Resources.CstSQLBackupDrop & Path & My.Resources.CstSQLDropBackup2
            sd.pfcSqlCmd(DropBackup, True)
            'Datenbank anlegen
            sd.pfcSqlCmd(HoleSQLBefehl, False)
            ' As in DBEinfuegen, success is recorded before the final drop, so a failing cleanup
            ' still returns True.
            DBEinfuegenOhne = True
            'Backup entfernen 
            sd.pfcSqlCmd(DropBackup, True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try


    End Function

    ''' <summary>
    ''' Backs up DBName. It fills the template named by the resource DbBackupBefehl with the
    ''' database name and with Backupname plus the SqlDbZusatz suffix, then runs it on the project
    ''' connection. Unlike the create methods, no drop statements are issued. Returns False only
    ''' when an exception is reported.
    ''' </summary>
    Public Shared Function Backupmachen(DBName As String, Backupname As String) As Boolean
        Backupmachen = False
        Try
            Dim BackupSqlBefehl = File.ReadAllText(Application.StartupPath & My.Resources.DbBackupBefehl)
            BackupSqlBefehl = BackupSqlBefehl.Replace(My.Resources.CstSQLBackupName, My.Resources.CstSQLCreateDbname & DBName & My.Resources.CstqutTxtKomma2)
            BackupSqlBefehl = BackupSqlBefehl.Replace(My.Resources.CstSQLBackupName2, Backupname & My.Resources.SqlDbZusatz)
            Dim sql As New DatenbankVerbindung(My.Resources.ProjAuftragsSQLString)
            sql.Verbinden(My.Resources.ProjAuftragsSQLCaption, "", False, True, True)
            Dim sd As New DBDaten(sql)

            sd.pfcSqlCmd(BackupSqlBefehl, False)
            Backupmachen = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try


    End Function

    ''' <summary>
    ''' Creates Neuname as a copy of Altname. It fills the template "DBKopieren.txt" with names,
    ''' paths and two revision values read from Altname, then runs it between two backup drops. When
    ''' either revision lookup does not return exactly one row, it shows a message and returns False
    ''' before any statement has been executed.
    ''' </summary>
    Public Shared Function DBKopieren(Neuname As String, Altname As String) As Boolean
        DBKopieren = False
        Try
            Dim HoleSQLBefehl = File.ReadAllText(Application.StartupPath & "\SQL\DBKopieren.txt")
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst0Kopieren, My.Resources.CstSQLCreateDbname & Altname & My.Resources.CstqutTxtKomma2)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst1Kopieren, Altname & My.Resources.CstSQLDbionameEnde)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst2Kopieren, My.Resources.CstSQLCreateDbname & Neuname & My.Resources.CstqutTxtKomma2)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst3Kopieren, My.Resources.C1 & Neuname & My.Resources.CstSQLCreateDbT)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst4Kopieren, My.Resources.C1 & Neuname & My.Resources.CstSQLCreateDbL)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst5Kopieren, Altname & My.Resources.SqlDbZusatz)

            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.C1, SQLWerte.exCfgSqlInstDataPath)
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.CstSQLDbPath, SQLWerte.sqlInstBackupPath)

            Dim sql As New DatenbankVerbindung(My.Resources.ProjAuftragsSQLString)
            sql.Verbinden(My.Resources.ProjAuftragsSQLCaption, "", False, True, True)

            Dim SD As New DBDaten(sql)
            SD.HoleDaten(My.Resources.SQLRel1Abfrage & Altname & My.Resources.SQLRel101Kopieren, True, False)
            ' Zero rows or more than one row both mean the revision is not unambiguous, so the
            ' copy is abandoned.
            If SD.Tabelle.Rows.Count <> 1 Then
                MsgBox(My.Resources.Error7 & Altname & My.Resources.Error71, vbInformation, My.Resources.ProdInfo)
                DBKopieren = False
                Exit Function
            End If
            Dim Revision As String = SD.Tabelle.Rows(0).Item(My.Resources.Cst1).ToString

            ' The placeholder is built from the running application's major version. With major
            ' version 3, the text searched for is Cst0Version, then "3", then Cst1Version.
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst0Version & My.Application.Info.Version.Major & My.Resources.Cst1Version, Revision)

            SD.HoleDaten(My.Resources.SQLRel1Abfrage & Altname & My.Resources.SQLRel2Kopieren, True, False)
            ' If the first query for the second revision does not give exactly one row, the
            ' alternative query SQLRel2Kopieren99 is tried. Only its result is checked below.
            If SD.Tabelle.Rows.Count <> 1 Then
                SD.HoleDaten(My.Resources.SQLRel1Abfrage & Altname & My.Resources.SQLRel2Kopieren99, True, False)
            End If
            If SD.Tabelle.Rows.Count <> 1 Then
                MsgBox(My.Resources.Error7 & Altname & My.Resources.Error72, vbInformation, My.Resources.ProdInfo)
                DBKopieren = False
                Exit Function
            End If
            Revision = SD.Tabelle.Rows(0).Item(My.Resources.Cst1).ToString
            HoleSQLBefehl = HoleSQLBefehl.Replace(My.Resources.Cst0Version & My.Application.Info.Version.Major & My.Resources.Cst1Version2, Revision)
            Dim Dlding As New DBDaten(sql)
            ' The drop statement here includes Altname in the backup path, unlike the drops in the
            ' create methods.
            Dlding.pfcSqlCmd(My.Resources.CstSQLBackupDrop & SQLWerte.sqlInstBackupPath & Altname & My.Resources.CstSQLDropBackup3, True)
            Dlding.pfcSqlCmd(HoleSQLBefehl, False)
            ' As in the create methods, True is set before the final drop, so an exception there
            ' still yields True.
            DBKopieren = True
            Dlding.pfcSqlCmd(My.Resources.CstSQLBackupDrop & SQLWerte.sqlInstBackupPath & Altname & My.Resources.CstSQLDropBackup3, True)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
        End Try


    End Function

    ''' <summary>
    ''' Attaches dbname on the configured server using a plain SqlConnection instead of
    ''' DatenbankVerbindung. The command joins dbname with the configured data path, so the database
    ''' files are expected under that path. Failures are reported and return False. The Finally
    ''' block disposes the command and connection in every case.
    ''' </summary>
    Public Shared Function DBAttach(dbname As String) As Boolean
        Dim sqlConnection1 As New SqlClient.SqlConnection(My.Resources.SDODbSqlCommand6 & SQLWerte.exCfgSqlInstServername & My.Resources.SDODbSqlCommand7)
        Dim cmd As New SqlClient.SqlCommand("", sqlConnection1)
        Try
            cmd.CommandText = My.Resources.SDODbSqlCommand1 & dbname & My.Resources.SDODbSqlCommand8 &
                              SQLWerte.exCfgSqlInstDataPath & dbname & My.Resources.SDODbSqlCommand4
            sqlConnection1.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
            Return False
        Finally
            cmd.Dispose()
            sqlConnection1.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Detaches dbname through the SQL Server management objects (SMO) Server class. Afterwards it
    ''' removes a file in the data path whose name is dbname followed by CstIsdTxt1, if that file
    ''' exists. Returns True on success and False after reporting an exception.
    ''' </summary>
    Public Shared Function DBDettach(dbname As String) As Boolean
        Dim sqlConnection1 As New SqlClient.SqlConnection(My.Resources.SDODbSqlCommand6 & SQLWerte.exCfgSqlInstServername & My.Resources.SDODbSqlCommand7)
        Dim cmd As New SqlClient.SqlCommand("", sqlConnection1)
        Try

            DBDettach = False
            Dim sc As New Microsoft.SqlServer.Management.Smo.Server(SQLWerte.exCfgSqlInstServername)

            ' SMO's DetachDatabase is called with updateStatistics and removeFulltextIndexFile
            ' both set to False.
            sc.DetachDatabase(DBName, False, False)

            Dim Dateri = SQLWerte.exCfgSqlInstDataPath & dbname & My.Resources.CstIsdTxt1
            If Not File.Exists(Dateri) Then
            Else
                ' The file is first renamed to the fixed name CstIsdTxt and then deleted. When the
                ' file does not exist, the empty branch is taken and nothing is moved or deleted.
                File.Move(Dateri, SQLWerte.exCfgSqlInstDataPath & My.Resources.CstIsdTxt)
                'Datei loeschen 
                File.Delete(SQLWerte.exCfgSqlInstDataPath & My.Resources.CstIsdTxt)
            End If

            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)
            Return False
        Finally
            cmd.Dispose()
            sqlConnection1.Dispose()
        End Try
    End Function

End Class
