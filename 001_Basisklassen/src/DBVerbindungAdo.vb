' Opens and closes an ADO connection to a Jet database file and exposes an ADOX catalog over it
' for schema lookups such as foreign-key names. Verbinden builds the connection string from
' _DBName, opens the connection and only then binds the catalog to it. If opening fails with a
' password error, it retries once with a password appended. KomprimierenUndReparieren closes both
' the shared Datenbank connection and this one, compacts the file into a new one, swaps it in and
' reconnects Datenbank.
Imports ADOX
Imports JRO
Imports ADODB
Imports System.IO

Public Class DBVerbindungAdo
    Inherits DBVerbindung

#Region "Properties"

    ''' <summary>
    ''' Live ADODB connection; Verbinden creates a new one on every call and Trennen sets it to
    ''' Nothing.
    ''' </summary>
    Private _ADODbConnection As Connection

    Private _Katalog As Catalog

    Public ReadOnly Property Katalog As Catalog
        Get
            Return _Katalog
        End Get
    End Property

    Public ReadOnly Property IstVerbunden As Boolean
        Get
            Return _Verbunden
        End Get
    End Property
#End Region


    Public Sub New(ByVal DatenbankName As String,
                   Optional ByVal MitFehlermeldungFallsMisslungen As Boolean = True)

        MyBase.New(DatenbankTyp.ADO, DatenbankName, MitFehlermeldungFallsMisslungen)

    End Sub

    ''' <summary>
    ''' Returns True only when a connection was opened, either on the first attempt or on the
    ''' password retry; on every other path the Boolean result stays at its default False.
    ''' </summary>
    Public Overrides Function Verbinden(Optional MitFehlermeldungFallsMisslungen As Boolean = True) As Boolean

        Try
            ' Closing an existing connection first keeps a reconnect from leaving the previous
            ' connection open.
            If _Verbunden = True Then
                Trennen()
            End If

            _ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _DBName


            ' ADODB verwenden

            _ADODbConnection = New ConnectionClass
            _ADODbConnection.ConnectionString = _ConnectionString
            _ADODbConnection.Open()

            ' The catalog is created only after Open succeeds and is bound to the connection just
            ' opened.
            _Katalog = New CatalogClass
            _Katalog.ActiveConnection = _ADODbConnection

            _Verbunden = True
            Verbinden = True

        Catch ex As Exception

            'ADO DB: Kennwort wird automatisch entfernt. Hier deshalb entfernen!
            If ex.Message.StartsWith("Kein zulässiges Kennwort") Or ex.Message.StartsWith("Not a valid passw") Then

                ' Only an error message starting with the German or English password text leads
                ' here; the same connection object is reopened with the password suffix added to
                ' its string.
                _ConnectionString &= ";Persist Security Info=False;Jet OLEDB:Database Password=<DB-KENNWORT>"
                _ADODbConnection.ConnectionString = _ConnectionString
                Try
                    _ADODbConnection.Open()

                    ' After a successful retry, _DBName also gets the password suffix, so code
                    ' that later builds connections from that name passes the password too.
                    _Verbunden = True

                    'Merkliste muss auch geöffnet werden
                    '###################################
                    _DBName &= ";Persist Security Info=False;Jet OLEDB:Database Password=<DB-KENNWORT>"
                    Verbinden = True


                    _Katalog = New CatalogClass
                    _Katalog.ActiveConnection = _ADODbConnection
                    Exit Function
                Catch ex2 As Exception
                    ' If the retry also fails, the first exception ex is reported, not ex2.
                    Fehlermeldung(ex, "DBVerbindungAdo", "Verbinden")
                    Exit Function
                End Try
            End If

            Fehlermeldung(ex, "DBVerbindungAdo", "Verbinden")

        End Try

    End Function

    ''' <summary>
    ''' Does nothing when not connected; only the connection field is cleared, and the catalog keeps
    ''' its reference.
    ''' </summary>
    Public Overrides Function Trennen() As Boolean

        Try
            If _Verbunden = True Then
                _ADODbConnection.Close()
                _ADODbConnection = Nothing
                _Verbunden = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & "Modul/Formular: DBVerbindung - DisConnect", MsgBoxStyle.Critical)

        End Try

    End Function

    ''' <summary>
    ''' Example: DBNameOhnePassword C:\d\daten.mdb gives DateinameAlt C:\d\daten_Alt.mdb and
    ''' DateinameNeu C:\d\daten_Komprimiert.mdb.
    ''' </summary>
    Public Function KomprimierenUndReparieren() As Boolean
        Dim Fortschrittsfenster As New Fortschrittsfenster("Die Datenbank wird komprimiert", True)

        Try
            Dim JetEngine As New JetEngine

            ' Both connections are closed first, so no connection from this program holds the file
            ' while it is compacted and renamed.
            Datenbank.Trennen()

            Me.Trennen()

            ' Nothing is compacted or renamed unless the backup copy could be made.
            If DBTools.SicherungsKopieErstellen(Datenbank.DBNameOhnePassword) Then

                Dim DateinameAlt As String = Datenbank.DBNameOhnePassword.Replace(".mdb", "_Alt.mdb")
                Dim DateinameNeu As String = Datenbank.DBNameOhnePassword.Replace(".mdb", "_Komprimiert.mdb")

                Try
                    ' A leftover _Alt file from an earlier run is removed so the rename below does
                    ' not collide with it; a missing file is ignored.
                    My.Computer.FileSystem.DeleteFile(DateinameAlt)
                Catch ex As FileNotFoundException
                End Try

                ' The source is opened by DBName, while the renames use the name without password;
                ' RenameFile takes only a file name as the new name, hence Path.GetFileName.
                JetEngine.CompactDatabase(Datenbank.DBName, DateinameNeu)
                My.Computer.FileSystem.RenameFile(Datenbank.DBNameOhnePassword, Path.GetFileName(DateinameAlt))
                My.Computer.FileSystem.RenameFile(DateinameNeu, Datenbank.DBNameOhnePassword)
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindungAdo", "KomprimierenUndReparieren")
        End Try

        ' This runs after the Try block, so Datenbank is reopened whether or not compacting
        ' succeeded.
        Datenbank.Verbinden()

        Fortschrittsfenster.Schließen()

    End Function

    ''' <summary>
    ''' Returns the name of the first key of TabellenName whose related table equals
    ''' ReferenzierteTabelleName, or the empty string when nothing matches or any step throws, for
    ''' example an unknown table.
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
                    Exit For
                End If

            Next

        Catch ex As Exception
            Fehlermeldung(ex, "DBVerbindungAdo", "ForeignKeyTypSetzen")
        End Try

        Return KeyName

    End Function


End Class
