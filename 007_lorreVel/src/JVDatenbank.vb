''' <summary>
''' Wraps ADO.NET provider factories so callers can open and close either SQL Server (SqlClient) or
''' Access-style OleDb connections through one interface. DatenbankVerbindung is the entry point: it
''' gets the shared JVAlleDatenbanken instance, which keeps one JVDatenbankklasse per database type
''' string and forwards each call to it. JVDatenbankklasse builds the connection string, opens the
''' connection, and on close clears the provider's pool. For OleDb, Trennen then polls until the
''' database file is released. BeendenClasse raises a shared stop event that every
''' DatenbankVerbindung forwards as Programmstoppen.
''' </summary>
Public Class BeendenClasse
    Public Shared Event ProgStop()
    Public Sub Stoppen()
        RaiseEvent ProgStop()
    End Sub
End Class
Public Class JVDatenbankklasse
    Dim DBFactory As Data.Common.DbProviderFactory = Nothing
    Dim sConndbString As String
    Dim sDateienDBString As String
    Dim _FactoryProvider As String


    Public ReadOnly Property FactoryArt As String
        Get
            ' Maps the provider name to "OLEDB", "SQLCLIENT" or an empty string, and conndb
            ' branches on that result.
            If _FactoryProvider.ToUpper.Contains("OLEDB") Then Return "OLEDB" Else If _FactoryProvider.ToUpper.Contains("SQLCLIENT") Then Return "SQLCLIENT" Else Return ""
        End Get
    End Property

    ''' <summary>
    ''' Opens a connection for the database named by dbname and returns it, or Nothing on failure.
    ''' The connection string actually used is written back through usedString, and the error text
    ''' through Errormsg.
    ''' </summary>
    Friend Function conndb(ByVal dbname As String,
                           ByRef usedString As String,
                           Optional ByVal DateienDB As String = "",
                           Optional ByRef Errormsg As String = "",
                           Optional ByVal PrüfeExklusiv As Boolean = True,
                           Optional ByVal mitMeldung As Boolean = True) As Data.Common.DbConnection
        Dim _connDB As System.Data.Common.DbConnection = Nothing
        Try
            _connDB = DBFactory.CreateConnection()
            If FactoryArt = "SQLCLIENT" Then
                ' Swaps whatever follows "initial catalog=" up to the next semicolon for dbname.
                ' For example, "...;initial catalog=Alt;x" with dbname "Neu" becomes "...;initial
                ' catalog=Neu;x". After VerbAnfangneusetzen the catalog part is empty, so dbname
                ' is simply appended.
                Dim Start = sConndbString.IndexOf("initial catalog=", StringComparison.OrdinalIgnoreCase) + "initial catalog=".Length
                Dim Ende = sConndbString.IndexOf(";", Start)
                If Ende = -1 Then Ende = sConndbString.Length
                Dim toReplace As String = sConndbString.Substring(Start, Ende - Start)
                sConndbString = sConndbString.Remove(Start, toReplace.Length).Insert(Start, dbname)

                usedString = sConndbString
                _connDB.ConnectionString = (sConndbString)
            Else
                ' Uses the sa login when the exclusivity check is off or the file ends in
                ' ".ACCDE", and the Admin login otherwise. DateienDB is the password in both
                ' cases.
                If Not PrüfeExklusiv Then
                    sDateienDBString = ";persist security info=True;User ID=sa;Password=" & DateienDB & ";"
                Else
                    If dbname.ToUpper.EndsWith(".ACCDE") Then
                        sDateienDBString = ";persist security info=True;User ID=sa;Password=" & DateienDB & ";"
                    Else
                        sDateienDBString = ";persist security info=True;User ID=Admin;Password=" & DateienDB & ";"
                    End If
                End If

                ' For OleDb, dbname is the file path placed after "Data Source=", followed by the
                ' login suffix chosen above.
                _connDB.ConnectionString = (sConndbString & dbname & _
                                    sDateienDBString)
                usedString = (sConndbString & dbname & _
                                    sDateienDBString)
            End If
            _connDB.Open()

            conndb = _connDB
        Catch ex As Exception

            ' Masks the password in the logged connection string, so the text passed to jvErr and
            ' returned in Errormsg shows "***" in its place.
            Dim logString As String = usedString
            If Not String.IsNullOrEmpty(DateienDB) AndAlso Not String.IsNullOrEmpty(logString) Then logString = logString.Replace(DateienDB, "***")
            Errormsg = ex.Message & " from :" & logString
            Dim exut As New Exception(Errormsg)
            If mitMeldung Then jvErr(exut, True) Else jvErr(exut, True, "", "", True)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Closes, un-pools and disposes a connection that is not already closed, and sets the caller's
    ''' variable to Nothing through ByRef. It returns True only on that path. An already closed
    ''' connection leaves the function result at its default of False.
    ''' </summary>
    Friend Function conndbclose(ByRef conneDB As System.Data.Common.DbConnection) As Boolean
        Try


            Dim Status = conneDB.State

            If Status <> ConnectionState.Closed Then
                conneDB.Close()

                ' Pauses 400 ms and pumps the message loop before releasing the provider pool, and
                ' pauses another 100 ms afterwards.
                Dim t As Integer = 400
                Threading.Thread.Sleep(t)
                Application.DoEvents()
                If _FactoryProvider.ToUpper.Contains("SQLCLIENT") Then System.Data.SqlClient.SqlConnection.ClearPool(conneDB)
                If _FactoryProvider.ToUpper.Contains("OLEDB") Then System.Data.OleDb.OleDbConnection.ReleaseObjectPool()
                conneDB.Dispose()
                conneDB = Nothing
                GC.Collect()

                conndbclose = True
                Threading.Thread.Sleep(100)
                Application.DoEvents()
            End If
        Catch ex As Exception
            jvErr(ex, True)
            Return False
        End Try
    End Function
    Friend Function reDA() As System.Data.Common.DbDataAdapter
        reDA = DBFactory.CreateDataAdapter
    End Function

    Friend Function reBuilder() As System.Data.Common.DbCommandBuilder
        reBuilder = DBFactory.CreateCommandBuilder
    End Function
    Friend Function reCommand() As System.Data.Common.DbCommand
        Dim mycommand As System.Data.Common.DbCommand
        mycommand = DBFactory.CreateCommand
        mycommand = DBFactory.CreateCommand
        reCommand = mycommand


    End Function
    ''' <summary>
    ''' Rebuilds the SqlClient base string from the current SQLWerte server settings. It uses
    ''' integrated security when no login name is set, and otherwise user id and password. It always
    ''' ends with an empty "initial catalog=".
    ''' </summary>
    Public Sub VerbAnfangneusetzen()
        If SQLWerte.exCfgSqlInstAnmeldename = "" Then
            sConndbString = "data source=" & SQLWerte.exCfgSqlInstServername & ";integrated security=SSPI;initial catalog="
        Else
            sConndbString = "data source=" & SQLWerte.exCfgSqlInstServername & ";user id=" & SQLWerte.exCfgSqlInstAnmeldename & ";password=" & SQLWerte.exCfgSqlInstKennwort & ";initial catalog="
        End If
    End Sub
    ''' <summary>
    ''' Picks the provider factory and base connection string for "SQLCLIENT" or "OLEDB", compared
    ''' case-insensitively.
    ''' </summary>
    Public Sub New(ByVal dbtype As String)
        Try
            Select Case UCase(dbtype)

                Case "SQLCLIENT"
                    _FactoryProvider = "System.Data.SqlClient"

                    sConndbString = "data source=" & SQLWerte.exCfgSqlInstServername & ";integrated security=SSPI;initial catalog="
                    sDateienDBString = ""
                Case "OLEDB"
                    _FactoryProvider = "System.Data.OleDb"

                    sConndbString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source="
                    sDateienDBString = ""
                ' For any other type the message box is shown and DBFactory stays Nothing, so
                ' later calls to conndb, reDA and the others raise exceptions.
                Case Else
                    MsgBox("Only OleDb or SqlClient allowed")
                    Exit Sub
            End Select
            DBFactory = Data.Common.DbProviderFactories.GetFactory(_FactoryProvider)

        Catch ex As Exception
            jvErr(ex, True)

        End Try

    End Sub

    Private Sub changeTablename(ByVal anyTableName As String)
        Try


            sConndbString = sConndbString.Replace("mytable", anyTableName)
        Catch ex As Exception
            jvErr(ex, True)
        End Try
    End Sub

End Class
''' <summary>
''' Holds one shared registry of JVDatenbankklasse objects, created on demand through CreateInstance
''' because the constructor is private.
''' </summary>
Public Class JVAlleDatenbanken
    Private Shared JVMDB As JVAlleDatenbanken

    ''' <summary>
    ''' Keyed by the dbtype string exactly as callers pass it, so "OleDb" and "OLEDB" would create
    ''' two separate entries.
    ''' </summary>
    Private Shared selList As Generic.Dictionary(Of String, JVDatenbankklasse)

    ''' <summary>
    ''' Table names read once from an OleDb database. Since JVMDB is a single instance, every
    ''' DatenbankVerbindung sees the same list.
    ''' </summary>
    Friend mereadstringList As List(Of String)


    'Private Constructor 

    Private Sub New()
        selList = New Generic.Dictionary(Of String, JVDatenbankklasse)
        mereadstringList = New List(Of String)

    End Sub

    ''' <summary>
    ''' Creates the singleton on first use, then registers a JVDatenbankklasse for dbtype if none
    ''' exists yet. Repeated calls return the same object.
    ''' </summary>
    Public Shared Function CreateInstance(ByVal dbtype As String) As JVAlleDatenbanken

        If JVMDB Is Nothing Then JVMDB = New JVAlleDatenbanken

        If selList.ContainsKey(dbtype) = False Then

            Dim JVMSQL As JVDatenbankklasse = New JVDatenbankklasse(dbtype)
            selList.Add(dbtype, JVMSQL)
        End If

        Return JVMDB
    End Function
    ''' <summary>
    ''' These forwarders return Nothing when dbtype was never registered through CreateInstance.
    ''' </summary>
    Friend Function reCommand(ByVal dbtype As String) As System.Data.Common.DbCommand


        If selList.ContainsKey(dbtype) Then Return selList(dbtype).reCommand Else Return Nothing

    End Function

    Friend Function reDA(ByVal dbtype As String) As System.Data.Common.DbDataAdapter

        If selList.ContainsKey(dbtype) Then Return selList(dbtype).reDA Else Return Nothing

    End Function
    Friend Function reBuilder(ByVal dbtype As String) As System.Data.Common.DbCommandBuilder

        If selList.ContainsKey(dbtype) Then Return selList(dbtype).reBuilder Else Return Nothing

    End Function
    Friend Function conndb(ByVal Servername As String,
                           ByVal dbtype As String,
                           ByRef usedString As String,
                           Optional ByVal DateienDB As String = "",
                           Optional ByRef FehlerMeldung As String = "",
                           Optional ByVal PrüfeExklusiv As Boolean = True,
                           Optional ByVal mitMeldung As Boolean = True) As System.Data.Common.DbConnection

        If selList.ContainsKey(dbtype) Then
            If selList.ContainsKey("SQLCLIENT") Then
                ' Refreshes the SqlClient base string before each SqlClient connect, so changed
                ' server or login settings in SQLWerte take effect.
                If dbtype = "SQLCLIENT" Then selList("SQLCLIENT").VerbAnfangneusetzen()
            End If
            Return selList(dbtype).conndb(Servername, usedString, DateienDB, FehlerMeldung, PrüfeExklusiv, mitMeldung)
        Else
            Return Nothing
        End If
    End Function
    Friend Function conndbclose(ByRef conneDB As System.Data.Common.DbConnection, ByVal dbtype As String) As Boolean

        ' Unlike the other forwarders, this one indexes the dictionary directly, so an
        ' unregistered dbtype raises KeyNotFoundException.
        Return selList(dbtype).conndbclose(conneDB)


    End Function

End Class

''' <summary>
''' Represents one database connection with its state. Callers construct it with a type, call
''' Verbinden, and later call Trennen.
''' </summary>
Public Class DatenbankVerbindung
    Dim ConnDB As Data.Common.DbConnection
    Friend sqlFac As JVAlleDatenbanken
    Dim ist_Verbunden As Boolean
    Dim DBTyp As String
    Public AnwenderDBName As String
    Public Verbindungsname As String = ""
    ''' <summary>
    ''' ProgStop is shared, so Stoppen on any BeendenClasse instance triggers Beenden1 in each
    ''' DatenbankVerbindung.
    ''' </summary>
    WithEvents EClass As BeendenClasse = New BeendenClasse

    Public Event DbGetrennt(DBNAme As String)
    Public Event Programmstoppen()

    Public Sub Beenden1() Handles EClass.ProgStop
        RaiseEvent Programmstoppen()
    End Sub

    Public ReadOnly Property IstVerbunden As Boolean
        Get

            Return ist_Verbunden

        End Get
    End Property
    Public ReadOnly Property Verbindung As Data.Common.DbConnection
        Get

            Return ConnDB

        End Get
    End Property
    Public ReadOnly Property DBType As String
        Get

            Return DBTyp

        End Get
    End Property
    ''' <summary>
    ''' Gibt den Servernamen zurück
    ''' </summary>
    Public ReadOnly Property Servername As String
        Get
            'Ermittelt den aktuellen Servernamen
            Return SQLWerte.exCfgSqlInstServername
        End Get
    End Property

    Public Sub New(ByVal dbtype As String)
        Try
            Dim sqlf As JVAlleDatenbanken

            'DbFactory-objekt anlegen
            sqlf = JVAlleDatenbanken.CreateInstance(dbtype)
            ConnDB = Nothing
            ist_Verbunden = False
            sqlFac = sqlf
            DBTyp = dbtype


        Catch ex As Exception
            jvErr(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True only when a connection was opened. Every early exit returns b, which starts as
    ''' False.
    ''' </summary>
    Public Function Verbinden(ByVal Pfad As String, Optional ByVal PW As String = "", Optional ByVal AnwenderDB As Boolean = False, Optional ByVal MitMeldung As Boolean = True, Optional ByVal Exklusiv As Boolean = True) As Boolean
        Try
            Dim b As Boolean = Nothing
            ist_Verbunden = False
            'Prüfe ob DB gebaut werden soll
            If Pfad.ToUpper.Contains("::CREATE::") Then
                ' A path containing "::CREATE::" overrides the supplied password with a fixed
                ' value.
                PW = "<db-password>"
            End If

            ' Without a configured server name, no SqlClient attempt is made.
            If DBTyp.ToUpper = "SQLCLIENT" AndAlso SQLWerte.exCfgSqlInstServername = "" Then
                'Server not connected --> no connection possible

                GoTo EndeFunction
            End If
            If Not (sqlFac Is Nothing) And Pfad.Length > 0 And ist_Verbunden = False Then

                Dim abo = ""

                ' Verbindungsname is passed as usedString, so after the call it holds the full
                ' connection string used.
                ConnDB = sqlFac.conndb(Pfad, DBTyp, Verbindungsname, PW, abo, Exklusiv, MitMeldung)

                If ConnDB Is Nothing Then
                    ist_Verbunden = False
                    GoTo EndeFunction

                Else
                    ist_Verbunden = True
                    b = True
                End If
                If DBTyp.ToLower = "oledb" Then
                    If AnwenderDB = True Then
                        AnwenderDBName = Pfad

                    End If


                    'Anwenderdatenbankname nötig um Zugriff und script auszuführen
                    'Der niemals vorcompiliert wird
                    If sqlFac.mereadstringList.Count = 0 And Pfad.ToUpper.StartsWith("NORDANWENDER") Then
                        ' Fills the shared table list only once: when it is still empty and the
                        ' path starts with "NORDANWENDER", compared case-insensitively.
                        Dim dt As DataTable = ConnDB.GetSchema("Tables", New String() {Nothing, Nothing, Nothing, "TABLE"})


                        For Each Zeile As DataRow In dt.Rows
                            sqlFac.mereadstringList.Add(Zeile("TABLE_NAME").ToString)
                        Next


                    End If

                End If

            End If


EndeFunction:

            Return b


        Catch ex As Exception
            ist_Verbunden = False
            jvErr(ex, True)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Closes the connection and, for OleDb, waits until the database file is no longer in use.
    ''' </summary>
    Public Function Trennen() As Boolean
        Try

            Dim bo As Boolean = Nothing
            Dim DBNAME As String = ""

            If Not sqlFac Is Nothing Then
                If ConnDB Is Nothing OrElse ConnDB.State = 0 Then
                Else
                    ' Captures the name before closing, because conndbclose disposes the
                    ' connection and sets ConnDB to Nothing. SqlClient uses the catalog name, and
                    ' OleDb uses the data source, which is the file path.
                    If DBTyp = "SQLCLIENT" Then DBNAME = ConnDB.Database Else DBNAME = ConnDB.DataSource
                    bo = sqlFac.conndbclose(ConnDB, DBTyp)
                    If bo = True Then
                        ist_Verbunden = False
                    End If
                End If
            End If

            ' SqlClient returns right after raising DbGetrennt. For OleDb, a False from
            ' conndbclose, including for an already closed connection, returns False with no file
            ' wait.
            If DBTyp = "SQLCLIENT" Then
                RaiseEvent DbGetrennt(DBNAME)
                Return bo
            Else
                If bo = False Then Return False

            End If


            If Not IsFileInUse(DBNAME) Then GoTo o
            Dim i = 60
            ' Each loop pass takes about one second, and the passes run for a from 0 to i. So the
            ' wait is about 61 s normally, or about 4 s with a debugger attached or the beta flag
            ' set.
            If (Debugger.IsAttached = True) Or rv.gCnstBeta = True Then i = 3
            Dim a As Integer
            a = 0


            While a <= i
                Threading.Thread.Sleep(100)
                If Not IsFileInUse(DBNAME) Then GoTo o
                Threading.Thread.Sleep(900)
                Application.DoEvents()
                System.Data.OleDb.OleDbConnection.ReleaseObjectPool()
                ' On the last pass, Error 1 raises an exception only so that jvErr logs the
                ' database name. The loop then ends and Trennen still returns True.
                If a = i Then
                    Try
                        Error 1
                    Catch ex As Exception
                        jvErr(ex, True, "Datenbank: " & DBNAME, "", True)
                    End Try
                End If
                a += 1
            End While

' Reached once the file is free or the wait has run out. The OleDb pool is released again before
' returning True.
o:
            System.Data.OleDb.OleDbConnection.ReleaseObjectPool()

            GC.Collect()
            Application.DoEvents()
            Return True
        Catch ex As Exception
            jvErr(ex, True)
            Return False
        End Try
    End Function

End Class
