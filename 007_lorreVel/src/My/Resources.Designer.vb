Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The library's resources (My/Resources.resx): the button pictures (blank placeholders), the window icon
    ''' and the texts of the SQL management commands.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("lorreVel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property qi() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qi", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qj() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qj", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ql() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ql", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qm() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qm", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qn() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qn", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qr() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qr", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qs", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qt", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qv() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qv", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qw() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qw", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qx", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property qz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("qz", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ra() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ra", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rb() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rb", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rc() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rc", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property re() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("re", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rf() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rf", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ri() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ri", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rj() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rj", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rk", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rl", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rq", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rr() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rr", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rs", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rt() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rt", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property python() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("python", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        ''' <summary>Placeholder in the SQL scripts for the SQL Server data folder.</summary>
        Friend ReadOnly Property C1() As String
            Get
                Return ResourceManager.GetString("C1", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in DBKopieren.txt: the source database.</summary>
        Friend ReadOnly Property Cst0Kopieren() As String
            Get
                Return ResourceManager.GetString("Cst0Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in DBKopieren.txt: the source file name.</summary>
        Friend ReadOnly Property Cst1Kopieren() As String
            Get
                Return ResourceManager.GetString("Cst1Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in DBKopieren.txt: the new database.</summary>
        Friend ReadOnly Property Cst2Kopieren() As String
            Get
                Return ResourceManager.GetString("Cst2Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in DBKopieren.txt: the new data file.</summary>
        Friend ReadOnly Property Cst3Kopieren() As String
            Get
                Return ResourceManager.GetString("Cst3Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in DBKopieren.txt: the new log file.</summary>
        Friend ReadOnly Property Cst4Kopieren() As String
            Get
                Return ResourceManager.GetString("Cst4Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in DBKopieren.txt: the backup file.</summary>
        Friend ReadOnly Property Cst5Kopieren() As String
            Get
                Return ResourceManager.GetString("Cst5Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>Start of the version placeholder in DBKopieren.txt (the major version follows).</summary>
        Friend ReadOnly Property Cst0Version() As String
            Get
                Return ResourceManager.GetString("Cst0Version", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the first version placeholder.</summary>
        Friend ReadOnly Property Cst1Version() As String
            Get
                Return ResourceManager.GetString("Cst1Version", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the second version placeholder.</summary>
        Friend ReadOnly Property Cst1Version2() As String
            Get
                Return ResourceManager.GetString("Cst1Version2", resourceCulture)
            End Get
        End Property

        ''' <summary>Column that holds the revision.</summary>
        Friend ReadOnly Property Cst1() As String
            Get
                Return ResourceManager.GetString("Cst1", resourceCulture)
            End Get
        End Property

        ''' <summary>Name the log file is moved to before it is deleted.</summary>
        Friend ReadOnly Property CstIsdTxt() As String
            Get
                Return ResourceManager.GetString("CstIsdTxt", resourceCulture)
            End Get
        End Property

        ''' <summary>Ending of a database log file.</summary>
        Friend ReadOnly Property CstIsdTxt1() As String
            Get
                Return ResourceManager.GetString("CstIsdTxt1", resourceCulture)
            End Get
        End Property

        ''' <summary>Start of the command that deletes a backup file.</summary>
        Friend ReadOnly Property CstSQLBackupDrop() As String
            Get
                Return ResourceManager.GetString("CstSQLBackupDrop", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the command that deletes the backup of DBErstmachen.</summary>
        Friend ReadOnly Property CstSQLDropBackup() As String
            Get
                Return ResourceManager.GetString("CstSQLDropBackup", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the command that deletes the backup of DBErstmachenohne.</summary>
        Friend ReadOnly Property CstSQLDropBackup2() As String
            Get
                Return ResourceManager.GetString("CstSQLDropBackup2", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the command that deletes a database backup.</summary>
        Friend ReadOnly Property CstSQLDropBackup3() As String
            Get
                Return ResourceManager.GetString("CstSQLDropBackup3", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in the backup script: the database.</summary>
        Friend ReadOnly Property CstSQLBackupName() As String
            Get
                Return ResourceManager.GetString("CstSQLBackupName", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in the backup script: the backup file.</summary>
        Friend ReadOnly Property CstSQLBackupName2() As String
            Get
                Return ResourceManager.GetString("CstSQLBackupName2", resourceCulture)
            End Get
        End Property

        ''' <summary>Ending of the new log file.</summary>
        Friend ReadOnly Property CstSQLCreateDbL() As String
            Get
                Return ResourceManager.GetString("CstSQLCreateDbL", resourceCulture)
            End Get
        End Property

        ''' <summary>Ending of the new data file.</summary>
        Friend ReadOnly Property CstSQLCreateDbT() As String
            Get
                Return ResourceManager.GetString("CstSQLCreateDbT", resourceCulture)
            End Get
        End Property

        ''' <summary>Opens a database name.</summary>
        Friend ReadOnly Property CstSQLCreateDbname() As String
            Get
                Return ResourceManager.GetString("CstSQLCreateDbname", resourceCulture)
            End Get
        End Property

        ''' <summary>Closes a database name.</summary>
        Friend ReadOnly Property CstqutTxtKomma2() As String
            Get
                Return ResourceManager.GetString("CstqutTxtKomma2", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in the SQL scripts for the backup folder.</summary>
        Friend ReadOnly Property CstSQLDbPath() As String
            Get
                Return ResourceManager.GetString("CstSQLDbPath", resourceCulture)
            End Get
        End Property

        ''' <summary>Ending of the logical data file name.</summary>
        Friend ReadOnly Property CstSQLDbionameEnde() As String
            Get
                Return ResourceManager.GetString("CstSQLDbionameEnde", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in the SQL scripts: the database.</summary>
        Friend ReadOnly Property CstSQLDbname() As String
            Get
                Return ResourceManager.GetString("CstSQLDbname", resourceCulture)
            End Get
        End Property

        ''' <summary>Placeholder in the SQL scripts: the data file.</summary>
        Friend ReadOnly Property CstSQLDbname2() As String
            Get
                Return ResourceManager.GetString("CstSQLDbname2", resourceCulture)
            End Get
        End Property

        ''' <summary>The backup script below the program folder.</summary>
        Friend ReadOnly Property DbBackupBefehl() As String
            Get
                Return ResourceManager.GetString("DbBackupBefehl", resourceCulture)
            End Get
        End Property

        ''' <summary>Start of the message that a database lacks its version.</summary>
        Friend ReadOnly Property Error7() As String
            Get
                Return ResourceManager.GetString("Error7", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the message for release 1.</summary>
        Friend ReadOnly Property Error71() As String
            Get
                Return ResourceManager.GetString("Error71", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the message for release 2.</summary>
        Friend ReadOnly Property Error72() As String
            Get
                Return ResourceManager.GetString("Error72", resourceCulture)
            End Get
        End Property

        ''' <summary>Caption of the copy messages.</summary>
        Friend ReadOnly Property ProdInfo() As String
            Get
                Return ResourceManager.GetString("ProdInfo", resourceCulture)
            End Get
        End Property

        ''' <summary>Database the management commands run in.</summary>
        Friend ReadOnly Property ProjAuftragsSQLCaption() As String
            Get
                Return ResourceManager.GetString("ProjAuftragsSQLCaption", resourceCulture)
            End Get
        End Property

        ''' <summary>Connection type of the management commands.</summary>
        Friend ReadOnly Property ProjAuftragsSQLString() As String
            Get
                Return ResourceManager.GetString("ProjAuftragsSQLString", resourceCulture)
            End Get
        End Property

        ''' <summary>Start of the attach command.</summary>
        Friend ReadOnly Property SDODbSqlCommand1() As String
            Get
                Return ResourceManager.GetString("SDODbSqlCommand1", resourceCulture)
            End Get
        End Property

        ''' <summary>Middle of the attach command.</summary>
        Friend ReadOnly Property SDODbSqlCommand8() As String
            Get
                Return ResourceManager.GetString("SDODbSqlCommand8", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the attach command.</summary>
        Friend ReadOnly Property SDODbSqlCommand4() As String
            Get
                Return ResourceManager.GetString("SDODbSqlCommand4", resourceCulture)
            End Get
        End Property

        ''' <summary>Start of the connection string to the server.</summary>
        Friend ReadOnly Property SDODbSqlCommand6() As String
            Get
                Return ResourceManager.GetString("SDODbSqlCommand6", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the connection string to the server.</summary>
        Friend ReadOnly Property SDODbSqlCommand7() As String
            Get
                Return ResourceManager.GetString("SDODbSqlCommand7", resourceCulture)
            End Get
        End Property

        ''' <summary>Start of the version query.</summary>
        Friend ReadOnly Property SQLRel1Abfrage() As String
            Get
                Return ResourceManager.GetString("SQLRel1Abfrage", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the query for release 1.</summary>
        Friend ReadOnly Property SQLRel101Kopieren() As String
            Get
                Return ResourceManager.GetString("SQLRel101Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the query for release 2.</summary>
        Friend ReadOnly Property SQLRel2Kopieren() As String
            Get
                Return ResourceManager.GetString("SQLRel2Kopieren", resourceCulture)
            End Get
        End Property

        ''' <summary>End of the fallback query for release 2.</summary>
        Friend ReadOnly Property SQLRel2Kopieren99() As String
            Get
                Return ResourceManager.GetString("SQLRel2Kopieren99", resourceCulture)
            End Get
        End Property

        ''' <summary>Ending of a backup file.</summary>
        Friend ReadOnly Property SqlDbZusatz() As String
            Get
                Return ResourceManager.GetString("SqlDbZusatz", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
