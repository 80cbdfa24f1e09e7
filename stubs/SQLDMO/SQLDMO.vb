' Stand-in for SQL Distributed Management Objects (namespace SQLDMO), which can't be had here.
' A plain stand-in: only the members the parts call. It does its work through the SQL Server
' client of the framework (System.Data.SqlClient); without a reachable server, Connect ends with
' the client's error.

Imports System.Collections
Imports System.Data.SqlClient
Imports System.Linq

Namespace SQLDMO

    Public Class SQLServer
        Private _Verbindung As SqlConnection

        ''' <summary>True: log in with the Windows account (integrated security).</summary>
        Public Property LoginSecure As Boolean
        ''' <summary>Seconds to wait for the login.</summary>
        Public Property LoginTimeout As Integer = 15

        Public Sub Connect(Optional ServerName As Object = Nothing, Optional Login As Object = Nothing, Optional Password As Object = Nothing)
            Dim Builder As New SqlConnectionStringBuilder
            Builder.DataSource = If(ServerName Is Nothing, "(local)", CStr(ServerName))
            If LoginTimeout > 0 Then Builder.ConnectTimeout = LoginTimeout
            If LoginSecure Then
                Builder.IntegratedSecurity = True
            Else
                Builder.UserID = If(Login Is Nothing, "", CStr(Login))
                Builder.Password = If(Password Is Nothing, "", CStr(Password))
            End If
            Dim Verbindung As New SqlConnection(Builder.ConnectionString)
            Verbindung.Open()
            _Verbindung = Verbindung
        End Sub

        ''' <summary>The databases on the server.</summary>
        Public ReadOnly Property Databases As IEnumerable
            Get
                Dim Liste As New List(Of Database)
                For Each Name As String In Lesen(Nothing, "SELECT name FROM sys.databases ORDER BY name")
                    Liste.Add(New Database With {.Name = Name, .Server = Me})
                Next
                Return Liste
            End Get
        End Property

        ''' <summary>Reads the first column of a query's rows as text, in the given database.</summary>
        Friend Function Lesen(Datenbank As String, Abfrage As String) As List(Of String)
            Dim Ergebnis As New List(Of String)
            Using Befehl As SqlCommand = NeuerBefehl(Datenbank, Abfrage)
                Using Leser As SqlDataReader = Befehl.ExecuteReader()
                    While Leser.Read()
                        Ergebnis.Add(String.Join(vbTab, Enumerable.Range(0, Leser.FieldCount).Select(Function(i) CStr(Leser.GetValue(i)))))
                    End While
                End Using
            End Using
            Return Ergebnis
        End Function

        Friend Sub Ausführen(Datenbank As String, Anweisung As String)
            Using Befehl As SqlCommand = NeuerBefehl(Datenbank, Anweisung)
                Befehl.ExecuteNonQuery()
            End Using
        End Sub

        Private Function NeuerBefehl(Datenbank As String, Text As String) As SqlCommand
            If _Verbindung Is Nothing Then Throw New InvalidOperationException("Not connected to a server.")
            If Datenbank IsNot Nothing Then _Verbindung.ChangeDatabase(Datenbank)
            Return New SqlCommand(Text, _Verbindung)
        End Function
    End Class

    <Runtime.InteropServices.ProgId("SQLDMO.SQLServer")>
    Public Class SQLServerClass
        Inherits SQLServer
    End Class

    Public Class Database
        Public Property Name As String
        Friend Property Server As SQLServer

        ''' <summary>The tables of the database; empty for a database that belongs to no server.</summary>
        Public ReadOnly Property Tables As IEnumerable
            Get
                Dim Liste As New List(Of Table)
                If Server IsNot Nothing Then
                    For Each Zeile As String In Server.Lesen(Name, "SELECT SCHEMA_NAME(schema_id), name FROM sys.tables ORDER BY name")
                        Dim Teile() As String = Zeile.Split(CChar(vbTab))
                        Liste.Add(New Table(Me, Teile(0), Teile(1)))
                    Next
                End If
                Return Liste
            End Get
        End Property
    End Class

    <Runtime.InteropServices.ProgId("SQLDMO.Database")>
    Public Class DatabaseClass
        Inherits Database
    End Class

    Public Class Table
        Private ReadOnly _Columns As Columns

        Friend Sub New(Datenbank As Database, Owner As String, Name As String)
            Me.Owner = Owner
            Me.Name = Name
            _Columns = New Columns(Datenbank, Me)
        End Sub

        Public ReadOnly Property Owner As String
        Public ReadOnly Property Name As String

        Public ReadOnly Property Columns As Columns
            Get
                Return _Columns
            End Get
        End Property
    End Class

    Public Class Columns
        Private ReadOnly _Datenbank As Database
        Private ReadOnly _Tabelle As Table

        Friend Sub New(Datenbank As Database, Tabelle As Table)
            _Datenbank = Datenbank
            _Tabelle = Tabelle
        End Sub

        ''' <summary>Adds the column to the table on the server.</summary>
        Public Sub Add(Spalte As Column)
            _Datenbank.Server.Ausführen(_Datenbank.Name, "ALTER TABLE " & Klammern(_Tabelle.Owner) & "." & Klammern(_Tabelle.Name) &
                                        " ADD " & Klammern(Spalte.Name) & " " & Spalte.Datatype & If(Spalte.AllowNulls, " NULL", " NOT NULL"))
        End Sub

        Private Shared Function Klammern(Name As String) As String
            Return "[" & Name.Replace("]", "]]") & "]"
        End Function
    End Class

    Public Class Column
        Public Property Name As String
        Public Property Datatype As String
        Public Property AllowNulls As Boolean
    End Class

End Namespace
