Imports lorreVel

''' <summary>
''' The jobs other parts rely on: encryption of stored passwords, error reporting, ini reading, the QR
''' code of the mobile app, reading the SQL values from the exe.config, and the SQL Server connect.
''' </summary>
Public Class JobTests

    <Theory>
    <InlineData("geheim")>
    <InlineData("Grüße & Maß: 1 234,50 €")>
    Public Sub EncryptedTextDecryptsToTheSame(klartext As String)
        Dim verschluesselt As String = clsVerschl.TextVerschluesseln(klartext)
        Assert.NotEqual(klartext, verschluesselt)
        Assert.Equal(klartext, clsVerschl.TextEntschluesseln(verschluesselt))
    End Sub

    <Fact>
    Public Sub EmptyTextStaysEmpty()
        ' Callers decrypt database fields that may be empty.
        Assert.Equal("", clsVerschl.TextVerschluesseln(""))
        Assert.Equal("", clsVerschl.TextEntschluesseln(""))
    End Sub

    <Fact>
    Public Sub UndecryptableTextIsLoggedSilently()
        Using log As New Fehlerprotokoll, m As New Meldungen
            ' Not Base64: the failure goes to the log only, and the fallback text comes back.
            Assert.Equal(u.me(3), clsVerschl.TextEntschluesseln("kein Base64!"))
            Assert.Contains("FormatException", log.Inhalt)
            Assert.Empty(m.Texte)
        End Using
    End Sub

    ''' <summary>
    ''' bProtokoll decides the log entry, bSilent the message box; PROTOKOLL_ONLY never shows a box.
    ''' </summary>
    <Theory>
    <InlineData(True, False, True, True)>
    <InlineData(True, True, True, False)>
    <InlineData(False, False, False, True)>
    Public Sub JvErrLogsAndShowsAsAsked(bProtokoll As Boolean, bSilent As Boolean, erwarteEintrag As Boolean, erwarteBox As Boolean)
        Using log As New Fehlerprotokoll, m As New Meldungen
            clsJvErr.jvErr(New InvalidOperationException("Testfehler"), bProtokoll, "SELECT 1", "", bSilent, "Aufrufer")
            Assert.Equal(erwarteEintrag, log.Inhalt.Contains("Testfehler") AndAlso log.Inhalt.Contains("SELECT 1") AndAlso log.Inhalt.Contains("Aufrufer"))
            Assert.Equal(erwarteBox, m.Texte.Any(Function(t) t.Contains("Testfehler")))
        End Using
    End Sub

    <Fact>
    Public Sub ProtokollOnlyShowsNoBox()
        Using log As New Fehlerprotokoll, m As New Meldungen
            clsJvErr.jvErr(New InvalidOperationException("Nur Protokoll"), True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
            Assert.Contains("Nur Protokoll", log.Inhalt)
            Assert.Empty(m.Texte)
        End Using
    End Sub

    <Fact>
    Public Sub MissingIniFileGivesEmptyValue()
        ' A missing file is answered without the Windows ini API.
        Assert.Equal("", modShared.clsIni.getIniVal("Einst", "Kundnumm", IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".ini")))
    End Sub

    <Fact>
    Public Sub QrCodeReadsBackAsTheText()
        Const text As String = "https://example.invalid/job?id=1238"
        Using bmp As Bitmap = clsWeb.makeQrCode(text)
            Dim leser As New ZXing.BarcodeReader()
            Dim ergebnis = leser.Decode(bmp)
            Assert.NotNull(ergebnis)
            Assert.Equal(text, ergebnis.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExeConfigValuesComeInTheAskedOrder()
        Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".config")
        IO.File.WriteAllText(datei,
            "<configuration><applicationSettings><setting><App.Settings>" &
            "<setting name=""SqlInstDataPath""><value>C:\Data\</value></setting>" &
            "<!-- a comment among the entries is passed over -->" &
            "<setting name=""SqlInstServername""><value>SRV\SQL</value></setting>" &
            "</App.Settings></setting></applicationSettings></configuration>")
        Try
            Using m As New Meldungen
                Dim werte = clsExeConfig.getExCfgVal(New List(Of String) From {"SqlInstServername", "SqlInstDataPath"}, datei)
                Assert.Equal({"SRV\SQL", "C:\Data\"}, werte.ToArray)
            End Using
        Finally
            IO.File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub SqlServerConnectNamesTheLoginAndTheDatabase()
        SQLWerte.exCfgSqlInstServername = "localhost,1"
        SQLWerte.exCfgSqlInstAnmeldename = "wwNutzer"
        SQLWerte.exCfgSqlInstKennwort = "wwKennwort"
        Try
            Using log As New Fehlerprotokoll, m As New Meldungen
                Dim verbindung As New DatenbankVerbindung("SQLCLIENT")
                ' Nothing listens on port 1, so the connect fails and is logged; the string it used stays.
                Assert.False(verbindung.Verbinden("Firma", "", False, False))
                Assert.Equal("data source=localhost,1;user id=wwNutzer;password=wwKennwort;initial catalog=Firma", verbindung.Verbindungsname)
            End Using
        Finally
            SQLWerte.exCfgSqlInstServername = ""
            SQLWerte.exCfgSqlInstAnmeldename = ""
            SQLWerte.exCfgSqlInstKennwort = ""
        End Try
    End Sub

    ''' <summary>A cloud request that the server answers with an error other than 401 gives a status text
    ''' that names that error, with the hint that goes with it.</summary>
    <Fact>
    Public Sub WebRequestAnsweredWithAnErrorNamesTheError()
        Dim frei As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        frei.Start()
        Dim port As Integer = CType(frei.LocalEndpoint, Net.IPEndPoint).Port
        frei.Stop()
        Using server As New Net.HttpListener
            server.Prefixes.Add("http://localhost:" & port & "/")
            server.Start()
            Dim antwort = Threading.Tasks.Task.Run(Sub()
                                                       Dim anfrage = server.GetContext()
                                                       anfrage.Response.StatusCode = 404
                                                       anfrage.Response.Close()
                                                   End Sub)

            Dim status As String = clsWeb.httpWebRqHead("nutzer", "kennwort", "http://localhost:" & port & "/kunde.json")

            antwort.Wait(5000)
            Assert.Contains("(404)", status)
            Assert.Contains("Baustellenadresse", status)
        End Using
    End Sub

End Class
