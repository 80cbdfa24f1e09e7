' Manages a SQL Server connection. The constructor first runs SmoVerbinden, which uses SMO to
' execute a DDL script file against the database batch by batch. Verbinden later opens a SqlClient
' connection with either integrated security or a user name and password, and stores it in the
' inherited _Connection as well. The compact and foreign-key methods follow the same steps as the
' ADO connection class, through the shared Datenbank object and the ADOX catalog.
Imports ADOX
Imports JRO
Imports ADODB
Imports System.IO

Public Class DBVerbindungSqlServer
    Inherits DBVerbindung

#Region "Properties"

    Private _SmoConnection As SqlClient.SqlConnection

    ''' <summary>
    ''' Set as soon as the SMO Server and Database objects exist, before the script runs, so it can
    ''' be True even when executing the script fails.
    ''' </summary>
    Private _SmoVerbunden As Boolean

    Public ReadOnly Property IstSmoVerbunden As Boolean
        Get
            Return _SmoVerbunden
        End Get
    End Property

    Private _Katalog As Catalog

    Public ReadOnly Property Katalog As Catalog
        Get
            Return _Katalog
        End Get
    End Property

    ''' <summary>
    ''' After Verbinden this is the same object as _Connection; Trennen closes and clears only this
    ''' field.
    ''' </summary>
    Private _SQLServerConnection As SqlClient.SqlConnection
    Public ReadOnly Property IstVerbunden As Boolean
        Get
            Return _Verbunden
        End Get
    End Property

#End Region

    Public Sub New(ByVal SqlServerName As String,
                   ByVal DatenbankName As String,
                   Optional ByVal MitFehlermeldungFallsMisslungen As Boolean = True)

        MyBase.New(DatenbankTyp.SQLServer, SqlServerName, DatenbankName, MitFehlermeldungFallsMisslungen)

        ' Because SmoVerbinden runs during construction, creating this object already executes the
        ' DDL script; its exceptions are caught inside SmoVerbinden.
        SmoVerbinden()

    End Sub

    ''' <summary>
    ''' Reads the script file line by line and sends each block ended by a line reading exactly GO
    ''' as one ExecuteNonQuery call. Example: the lines CREATE TABLE T (Id int), GO, CREATE INDEX IX
    ''' ON T (Id), GO yield two calls.
    ''' </summary>
    Public Function SmoVerbinden(Optional ByVal MitFehlermeldungFallsMisslungen As Boolean = True) As Boolean
        Try
            Dim Server As Microsoft.SqlServer.Management.Smo.Server
            Dim Datenbank As Microsoft.SqlServer.Management.Smo.Database

            'SMO-Verbindung zum Server und Datenbank herstellen
            '#################################################

            Server = New Microsoft.SqlServer.Management.Smo.Server(_ServerName)
            Datenbank = New Microsoft.SqlServer.Management.Smo.Database(Server, _DBNameOhnePassword)

            _SmoVerbunden = True

            'DDL-Script (SQL-Create) ausführen
            '###############################################

            Dim DDL As New Aufzählung(" ")

            Const AktuellesSQLScript = "E:\Projekte\integrAS\Datenbank\integrAS 2.1.sql"

            ' The Database used for the script is created from _DBName and replaces the one built
            ' from _DBNameOhnePassword above.
            Datenbank = New Microsoft.SqlServer.Management.Smo.Database(Server, _DBName)
            Using File As StreamReader = IO.File.OpenText(AktuellesSQLScript)
                While Not File.EndOfStream
                    Dim Zeile = File.ReadLine
                    ' The test compares the whole line, so a GO with surrounding spaces or a
                    ' trailing comment is added to the batch as ordinary text.
                    If Zeile = "GO" Then
                        Datenbank.ExecuteNonQuery(DDL.Wert)
                        ' Clearing Wert starts the next batch empty, so each statement group is
                        ' sent only once.
                        DDL.Wert = ""
                    Else
                        DDL.Hinzufügen(Zeile)
                    End If

                End While
                File.Close()
            End Using

            Exit Function

        Catch ex As Exception

            Fehlermeldung(ex, "DBVerbindungSqlServer", "SmoVerbinden")

        End Try

    End Function

    ''' <summary>
    ''' Returns True only after Open succeeds; if anything fails, _Verbunden stays False and the
    ''' result keeps its default False.
    ''' </summary>
    Public Overrides Function Verbinden(Optional MitFehlermeldungFallsMisslungen As Boolean = True) As Boolean

        Try

            If _Verbunden = True Then
                Trennen()
            End If
            _SQLServerConnection = New SqlClient.SqlConnection

            ' Storing the same object in the inherited _Connection lets base-class code use the
            ' connection opened below.
            _Connection = _SQLServerConnection

            If _integrierteSicherheit = True Then

                ' Example with server SRV and database Lager: Persist Security
                ' Info=False;Integrated Security=SSPI;database=Lager;server=SRV;Connect
                ' Timeout=10, where the timeout is in seconds.
                _ConnectionString = "Persist Security Info=False;Integrated Security=SSPI;" _
                                & "database=" & _DBName & ";" _
                                & "server=" & _ServerName & ";" _
                                & "Connect Timeout=10"
            Else
                ' This branch uses SQL Server authentication and puts the user name and password
                ' into the connection string.
                Dim Benutzername = "<BENUTZER>"
                Dim myKennwort = "<PASSWORT>"

                _ConnectionString = "Password=" & myKennwort & ";" _
                                & "Persist Security Info=True;" _
                                & "database=" & _DBName & ";" _
                                & "server=" & _ServerName & ";" _
                                & "User ID=" & Benutzername & ";" _
                                & "Connect Timeout=10"
            End If

            _Connection.ConnectionString = _ConnectionString
            _Connection.Open()
            _Verbunden = True
            Return True

        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindungSqlServer", "Verbinden")
        End Try

    End Function

    ''' <summary>
    ''' Acts only while connected; _Connection is not cleared here and still refers to the closed
    ''' object until the next Verbinden assigns a new one.
    ''' </summary>
    Public Overrides Function Trennen() As Boolean

        Try
            If _Verbunden = True Then
                _SQLServerConnection.Close()
                _SQLServerConnection = Nothing
                _Verbunden = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & "Modul/Formular: DBVerbindung - DisConnect", MsgBoxStyle.Critical)

        End Try

    End Function

    ''' <summary>
    ''' Same sequence as the ADO version: close Datenbank and this connection, back up, compact into
    ''' DateinameNeu, rename and reconnect; here the old file is renamed to a fixed file name
    ''' instead of DateinameAlt.
    ''' </summary>
    Public Function KomprimierenUndReparieren() As Boolean
        Dim Fortschrittsfenster As New Fortschrittsfenster("Die Datenbank wird komprimiert", True)

        Try
            Dim JetEngine As New JetEngine

            Datenbank.Trennen()

            Me.Trennen()

            ' Compacting and renaming happen only when the backup succeeds; Datenbank.Verbinden
            ' below runs in every case.
            If DBTools.SicherungsKopieErstellen(Datenbank.DBNameOhnePassword) Then

                Dim DateinameAlt As String = Datenbank.DBNameOhnePassword.Replace(".mdb", "_Alt.mdb")
                Dim DateinameNeu As String = Datenbank.DBNameOhnePassword.Replace(".mdb", "_Komprimiert.mdb")

                Try
                    My.Computer.FileSystem.DeleteFile(DateinameAlt)
                Catch ex As FileNotFoundException
                End Try

                JetEngine.CompactDatabase(Datenbank.DBName, DateinameNeu)
                My.Computer.FileSystem.RenameFile(Datenbank.DBNameOhnePassword, "integrAS_Alt.mdb")
                My.Computer.FileSystem.RenameFile(DateinameNeu, Datenbank.DBNameOhnePassword)
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindungAdo", "KomprimierenUndReparieren")
        End Try

        Datenbank.Verbinden()

        Fortschrittsfenster.Schließen()

    End Function

    ''' <summary>
    ''' When _Katalog is Nothing, reading Tables throws, the error is reported and the empty string
    ''' is returned; otherwise the first key whose related table matches supplies the name.
    ''' </summary>
    Public Function ForeignKeyNameErmitteln(ByVal TabellenName As String, ByVal ReferenzierteTabelleName As String, ByVal KeyTyp As RuleEnum) As String

        Dim KeyName As String = ""
        Try
            Dim cmyTableName As String
            cmyTableName = TabellenName

            Dim myCatalog As Catalog
            myCatalog = _Katalog

            Dim Tables As Tables = myCatalog.Tables

            Dim myTable As Table = Tables(cmyTableName)


            For Each myKey As Key In myTable.Keys
                If myKey.RelatedTable = ReferenzierteTabelleName Then
                    KeyName = myKey.Name
                    ' Exit For keeps the first match when several keys reference the same table.
                    Exit For
                End If

            Next

        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindungAdo", "ForeignKeyTypSetzen")
        End Try

        Return KeyName

    End Function

End Class
