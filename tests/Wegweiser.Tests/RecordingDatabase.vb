Imports Microsoft.Data.Sqlite

''' <summary>
''' An in-memory SQLite database in the place of a database the program connects to (the company's,
''' the rights'), for windows that read and write through StammdatenZugriff: the test makes the tables
''' the window reads, and Written keeps each statement the window runs, its text and parameter values.
''' </summary>
Friend NotInheritable Class RecordingDatabase
    Inherits SqliteConnection

    Public ReadOnly Written As New List(Of KeyValuePair(Of String, Object()))

    Public Sub New(ParamArray tabellen() As String)
        MyBase.New("Data Source=:memory:")
        Open()
        For Each sql As String In tabellen
            Using cmd As SqliteCommand = MyBase.CreateCommand()
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>A DatenbankVerbindung whose connection is this database.</summary>
    Public Function Verbindung() As lorreVel.DatenbankVerbindung
        Dim db As New lorreVel.DatenbankVerbindung("SQLCLIENT")
        GetType(lorreVel.DatenbankVerbindung).GetField("ConnDB", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(db, Me)
        Return db
    End Function

    Public Overrides Function CreateCommand() As SqliteCommand
        Return New RecordedCommand(Me) With {.Connection = Me}
    End Function

    Private NotInheritable Class RecordedCommand
        Inherits SqliteCommand
        Private ReadOnly _db As RecordingDatabase
        Public Sub New(db As RecordingDatabase)
            _db = db
        End Sub
        Public Overrides Function ExecuteNonQuery() As Integer
            _db.Written.Add(New KeyValuePair(Of String, Object())(CommandText, Parameters.Cast(Of SqliteParameter).Select(Function(p) p.Value).ToArray()))
            Return MyBase.ExecuteNonQuery()
        End Function
    End Class

End Class
