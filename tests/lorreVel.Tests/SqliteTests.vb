Imports lorreVel

' The tests share clsJvErr's log folder, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' clsJvSqLite on a temporary file: the native SQLite library loads under Mono and runs the
''' statements it is given.
''' </summary>
Public Class SqliteTests

    <Fact>
    Public Sub ConnStringInitialisesTheNativeLibrary()
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".sqlite")
        Using m As New Meldungen
            ' A failing Batteries_V2.Init would give "" and a message box.
            Assert.Equal("Data Source=" & datei & ";Password=<db-password>;", New clsJvSqLite().sqLiteGetConnString(datei))
            Assert.Empty(m.Texte)
        End Using
    End Sub

    <Fact>
    Public Sub CommandsRunOnATemporaryFile()
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".sqlite")
        Try
            Dim sl As New clsJvSqLite()
            sl.sqLiteGetConnString(datei)
            Using log As New Fehlerprotokoll, m As New Meldungen
                sl.sqliteCommandExec(New List(Of String) From {"CREATE TABLE t (a INTEGER)"}, "Data Source=" & datei)
                ' The file exists, so SQLite opened it. Before the list, every call runs the bare table
                ' name MV_DB_VER as a statement, which SQLite's parser rejects; the error is reported.
                Assert.True(IO.File.Exists(datei))
                Assert.Contains("MV_DB_VER", log.Inhalt)
                Assert.Contains("syntax error", log.Inhalt)
                Assert.Single(m.Texte)
                ' The reading functions report the same error and give their fallback values.
                Assert.Equal(2, sl.sqliteGetCondition("Data Source=" & datei))
                Assert.Equal(0, sl.sqliteGetAppVerMajor("Data Source=" & datei))
                Assert.Equal(0, sl.sqLiteGetTable("Data Source=" & datei, "SELECT 1").Rows.Count)
            End Using
        Finally
            Microsoft.Data.Sqlite.SqliteConnection.ClearAllPools()
            IO.File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub DbNamesFollowTheVersion()
        Dim sl As New clsJvSqLite()
        Dim v As Version = GetType(clsJvSqLite).Assembly.GetName().Version
        Dim name As String = v.Major & "-" & v.Minor & ".sqlite"
        Assert.Equal(name, sl.slGetDBName())
        ' typ 1 is the GLO folder; an unknown typ leaves the folder segment empty.
        Assert.EndsWith("\MAXTRADEfirma\GLO\x\" & name, sl.slGetFullDBName("x", "firma", 1))
        Assert.EndsWith("\MAXTRADEfirma\\x\" & name, sl.slGetFullDBName("x", "firma", 7))
    End Sub

End Class
