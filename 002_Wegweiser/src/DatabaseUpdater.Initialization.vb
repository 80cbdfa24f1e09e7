' Sets up and maintains the application's databases along with a few related settings. It runs
' setup commands on a connection, reads a stored version string to decide whether databases are
' rebuilt or installed on a SQL Server, and then rewires the shared connections in AppGlobals. A
' second strand normalises entry strings through a fixed chain of replacements, counts them in a
' table, and later merges those counts into a text file and empties the table. The settings
' functions read and write three fields in the first row of a settings query, and
' PrepareResolvedPath calls LoadSettings so that a custom path can replace the default one. Most
' methods report exceptions through clsJvErr.jvErr and return False or their default value instead
' of rethrowing.
Imports lorreVel

Partial Module DatabaseUpdater
    ''' <summary>
    ''' LoadSettings fills these three fields from the settings row and SaveSettings writes them
    ''' back. PrepareResolvedPath uses CustomPath only when both flags are True.
    ''' </summary>
    Public UseCustomDataPath As Boolean
    Public UseCustomPath As Boolean
    Public CustomPath As String
    ''' <summary>
    ''' Set by PrepareResolvedPath, either to the default path under AppDirectory or to CustomPath.
    ''' </summary>
    Public ResolvedPath As String

    ''' <summary>
    ''' Connects FDB and runs two commands through a DBDaten bound to it. The result stays True
    ''' unless the connect or either command throws.
    ''' </summary>
    Private Function InitializeDatabase() As Boolean
        Dim ok As Boolean = True
        Dim ergebnis As Boolean = ok
        Dim bef As String = ""

        Try
            Dim befst As String = ResourceStrings.LookupString(725424)
            bef = befst
            ' The connection name is a fixed prefix followed by ConnectionIndex as text, so index
            ' 3 appends "3".
            Call AppGlobals.FDB.Verbinden(ResourceStrings.LookupString(714455) & CStr(ConnectionIndex), "", False, True, True)
            Dim obefehl As New DBDaten(AppGlobals.FDB)
            ' The commands run in sequence, so the second one runs only if the first did not
            ' throw.
            obefehl.pfcSqlCmd(bef, False)
            bef = ResourceStrings.LookupString(725458)
            obefehl.pfcSqlCmd(bef, False)
        Catch ex As Exception
            ' A failure in the connect or in either command is reported here and makes the
            ' function return False.
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ergebnis = False
        End Try
        Return ergebnis
    End Function

    ''' <summary>
    ''' Reads the version string through ReportConnection and may run a command on three databases.
    ''' A normal run returns bol. An exception is reported and leaves the function's default False.
    ''' Either way, the Finally block resets the form's cursor.
    ''' </summary>
    Public Function CheckLegacyVersion(ByVal form As System.Windows.Forms.Form) As Boolean  ' für Update Treeview und so, falls neue Datenbank
        Try

            Dim daten As New DBDaten(AppGlobals.ReportConnection)
            Dim bol = True
            Dim anw As String
            Dim anzl() As String

nochmal:
            anw = ResourceStrings.LookupString(725361)
            daten.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            ' The version text is split on a separator. Part 0 is compared with the application's
            ' major version and part 1 is tested for being negative. With major version 5, the
            ' parts 5 and -1 lead to the rebuild branch, while 5 and 2 skip it. A value without a
            ' second part throws at anzl(1) and is reported by the catch.
            anzl = Split(daten.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)).ToString, ResourceStrings.LookupString(22237))
            Dim path As String = Application.StartupPath & ResourceStrings.LookupString(417940)
            ' And does not short-circuit, so both CInt conversions run and either one can throw.
            If CInt(anzl(1)) < 0 And (CInt(anzl(0)) = My.Application.Info.Version.Major) Then
                Call MsgBox(ResourceStrings.LookupString(726551), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                If bol Then    'Datenbanken neu aufbauen
                    'Datenbank vorher schließen
                    Dim bef As String = ResourceStrings.LookupString(726940)
                    ' The same command text bef runs three times: first on ReportConnection
                    ' through daten, then on FDB after each of two reconnects to different
                    ' databases.
                    daten.pfcSqlCmd(bef, False)
                    AppGlobals.FDB.Verbinden(ResourceStrings.LookupString(726987), "", False, True, True)
                    Dim usa As New DBDaten(AppGlobals.FDB)
                    usa.pfcSqlCmd(bef, False)
                    AppGlobals.FDB.Verbinden(ResourceStrings.LookupString(726846), "", False, True, True)
                    Dim use As New DBDaten(AppGlobals.FDB)
                    use.pfcSqlCmd(bef, False)
                    ' FDB is left disconnected after this, so later users of FDB have to connect
                    ' it again.
                    AppGlobals.FDB.Trennen()
                    Call MsgBox(ResourceStrings.LookupString(726825), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    Call MsgBox(anw, MsgBoxStyle.Exclamation, ResourceStrings.LookupString(15202))
                End If

            End If

            CheckLegacyVersion = bol
            Exit Function
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Finally also runs after Exit Function and after the catch, so the cursor is reset on
            ' every path.
            form.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Reads the version string the same way as CheckLegacyVersion. A major part of 17 or more does
    ''' nothing and returns True. Below 17, it runs setup commands, walks four install steps on the
    ''' server and rewires the AppGlobals connections. It returns False if Testallesda reports a
    ''' missing database or if any exception occurs.
    ''' </summary>
    Public Function InstallSqlServerDatabases() As Boolean

        Try
            Dim versionDaten As New DBDaten(AppGlobals.ReportConnection)
            Dim versionTeile() As String
            Dim bol = True
            Dim anw As String
            'Prüfung Datenbanken

nochmal:
            anw = ResourceStrings.LookupString(726861)
            versionDaten.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            versionTeile = Split(versionDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)).ToString, ResourceStrings.LookupString(22237))
            Dim path As String = Application.StartupPath & ResourceStrings.LookupString(417940)
            ' Only part 0 is tested: a value starting with 16 takes the install branch, while one
            ' starting with 17 goes straight to the True result.
            If CInt(versionTeile(0)) < 17 Then
                'nix, dann gibts keine Vorlagen und alles muss neu aufgebaut werden
                Dim rsdb As New DBDaten(AppGlobals.DataConnection)
                'nur wenn verbunden vorher trennen
                If AppGlobals.ReportConnection.IstVerbunden Then AppGlobals.ReportConnection.Trennen()
                ' ReportConnection has just been disconnected if it was connected. The three
                ' commands then run in sequence on DataConnection.
                rsdb.pfcSqlCmd(ResourceStrings.LookupString(726141), False)
                rsdb.pfcSqlCmd(ResourceStrings.LookupString(726102), False)
                rsdb.pfcSqlCmd(ResourceStrings.LookupString(726091), False)

                'Datenbank in SQL Server laden und neuen Server suchen...bzw. neuer Pfad
                Dim pbinfo As New clsPbText
                Dim sqlVerbindung As New DatenbankVerbindung(ResourceStrings.LookupString(33196))
                Dim sqlDaten As New DBDaten(sqlVerbindung)
                path = Application.StartupPath & ResourceStrings.LookupString(417940)
                sqlVerbindung.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)
                sqlDaten.HoleDaten(ResourceStrings.LookupString(419621), True, False)
                ' The server's data path comes from the first row of the query on the new
                ' sqlVerbindung.
                Dim servdatapath As String = sqlDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(419610)).ToString
                Dim letzt As Integer = servdatapath.LastIndexOf(ResourceStrings.LookupString(22235))
                ' Keeps everything up to and including the last separator. For A<s>B<s>C<s>file
                ' the result is A<s>B<s>C<s>. If there is no separator, LastIndexOf gives -1 and
                ' the result is empty.
                servdatapath = servdatapath.Substring(0, letzt + 1)
                SQLWerte.exCfgSqlInstDataPath = servdatapath
                ' Because servdatapath ends with the separator, the split yields a final empty
                ' part. For A<s>B<s>C<s> the parts are A, B, C and "" (length 4), so the loop runs
                ' ii = 1 only and builds A<s>B, dropping the last folder before the suffix is
                ' appended.
                Dim pfadTeile() As String = Split(servdatapath, ResourceStrings.LookupString(22235))
                Dim basisPfad As String = pfadTeile(0)
                For ii As Integer = 1 To pfadTeile.Length - 3
                    basisPfad &= ResourceStrings.LookupString(22235) & pfadTeile(ii)
                Next
                basisPfad &= ResourceStrings.LookupString(417762)
                pbinfo.txtText = ResourceStrings.LookupString(726440)
                ' Each install step receives the same connection, progress-text object and startup
                ' path. pbinfo.txtText is updated before most steps, and every step except the
                ' last is followed by a one-second Sleep that blocks the calling thread.
                frmSqlServerAuswahl.Datbauinstall(sqlVerbindung, pbinfo, path)
                Threading.Thread.Sleep(1000)
                frmSqlServerAuswahl.Testinstall(sqlVerbindung, pbinfo, path)
                Threading.Thread.Sleep(1000)
                pbinfo.txtText = ResourceStrings.LookupString(726405)
                frmSqlServerAuswahl.Templateinstall(sqlVerbindung, pbinfo, path)
                Threading.Thread.Sleep(1000)
                pbinfo.txtText = ResourceStrings.LookupString(726512)
                frmSqlServerAuswahl.TemplateOhneInstall(sqlVerbindung, pbinfo, path)
                ' sqlVerbindung was created only for this install run, so it is disconnected here
                ' before the shared connections are rewired.
                If sqlVerbindung.IstVerbunden Then sqlVerbindung.Trennen()

                'DatenSchließen, Letzte Neue DAtenbank, alle schließen
                pbinfo.txtText = ResourceStrings.LookupString(726512)
                'schaun ob alles da
                Dim fehlendeDb As String = ""
                ' All three shared connections are closed before being reassigned, but only when
                ' FDB exists.
                If Not IsNothing(AppGlobals.FDB) Then
                    If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
                    If AppGlobals.SecondaryConnection.IstVerbunden Then AppGlobals.SecondaryConnection.Trennen()
                    If AppGlobals.DataConnection.IstVerbunden Then AppGlobals.DataConnection.Trennen()
                End If
                ' Connects to a name made of a prefix and the major version, so major version 5
                ' appends "5".
                AppGlobals.ReportConnection.Verbinden(ResourceStrings.LookupString(273275) & CStr(My.Application.Info.Version.Major), "", False, True, True)
                ' SecondaryConnection now refers to the same object as ReportConnection, so
                ' disconnecting either one affects both.
                AppGlobals.SecondaryConnection = AppGlobals.ReportConnection

                AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)

                ' From here on FDB is ExportConnection, so the Trennen call in the Else branch
                ' acts on ExportConnection.
                AppGlobals.FDB = AppGlobals.ExportConnection

                ' When Testallesda returns False, fehlendeDb decides the argument to
                ' Datenbankenlöschen and is also placed in the user message. The value matching
                ' the DataConnection database name passes True.
                If Not frmSqlServerAuswahl.Testallesda(fehlendeDb) Then
                    'Datenbanken löschen
                    If fehlendeDb = ResourceStrings.LookupString(21508) Then
                        frmSqlServerAuswahl.Datenbankenlöschen(True)
                    Else
                        frmSqlServerAuswahl.Datenbankenlöschen(False)
                    End If

                    Dim meldung As String = ResourceStrings.LookupString(726487) & fehlendeDb & ResourceStrings.LookupString(726326)
                    meldung &= ResourceStrings.LookupString(726308)
                    Call MsgBox(meldung, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    ' This path returns False, as does an exception.
                    InstallSqlServerDatabases = False
                    Exit Function

                Else
                    AppGlobals.FDB.Trennen()
                    ' DataConnection is reconnected only if it is not already connected, before
                    ' the success message names the server.
                    If Not AppGlobals.DataConnection.IstVerbunden Then
                        AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)
                    End If
                    Call MsgBox(ResourceStrings.LookupString(726376) & SQLWerte.exCfgSqlInstServername & ResourceStrings.LookupString(727698), MsgBoxStyle.Information, ResourceStrings.LookupString(422770))
                End If
            End If

            InstallSqlServerDatabases = True
            Exit Function
        Catch ex As Exception

            ' Exceptions here produce False without a jvErr report, unlike the other methods in
            ' this module.
            InstallSqlServerDatabases = False
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' Returns the width of the first direct child whose exact type is VScrollBar, or 0. Subclasses
    ''' and nested children are not examined. The loop stops at the first match even if that scroll
    ''' bar is hidden, which gives 0.
    ''' </summary>
    Public Function GetVerticalScrollBarWidth(ByVal ctrl As System.Windows.Forms.Control) As Integer
        Dim unterCtrl As Control

        GetVerticalScrollBarWidth = 0
        Try

            For Each unterCtrl In ctrl.Controls
                If unterCtrl.GetType Is GetType(VScrollBar) Then
                    If unterCtrl.Visible Then
                        GetVerticalScrollBarWidth = unterCtrl.Width
                    End If
                    Exit For
                End If
            Next

            Exit Function
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Public Sub IncrementEntryCount(ByVal eintrag As String)
        Dim daten As DBDaten
        Dim neueZeile As DataRow
        Dim gefunden As Boolean

        ' Counting happens only when no debugger is attached and DebugMode is True, and only when
        ' FDB and its open connection exist.
        If Debugger.IsAttached Then Exit Sub

        If Not DebugMode Then Exit Sub

        If IsNothing(AppGlobals.FDB) Then Exit Sub
        If AppGlobals.FDB.Verbindung Is Nothing Then Exit Sub

        daten = New DBDaten(AppGlobals.FDB)
        gefunden = False

        Try
            If AppGlobals.FDB.Verbindung.State = ConnectionState.Closed Then Exit Sub

            ' Exit Try skips the save, so entries shorter than 3 characters, such as "ab", are
            ' never counted.
            If Len(eintrag) < 3 Then Exit Try

            If SkipRegistryCheck Then
                ' The probe query runs only when SkipRegistryCheck is set. A False result from it
                ' triggers the follow-up command.
                If Not daten.pfcSqlCmd(ResourceStrings.LookupString(727746), True) Then
                    'Tabelle fehlt
                    Dim befehl As String = ResourceStrings.LookupString(564338)
                    daten.pfcSqlCmd(befehl, False)
                End If
            End If


            ' The replacements run in a fixed order, and each one works on the output of the ones
            ' before, so reordering them can change the stored key. Several different search
            ' strings share one replacement (for example at 226/227, 254/255 and 263/264), which
            ' merges those variants into a single counted entry.
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727589), "")
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727585), ResourceStrings.LookupString(727593))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727573), ResourceStrings.LookupString(727593))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(219145), ResourceStrings.LookupString(727569))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727581), ResourceStrings.LookupString(727554))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(3309), ResourceStrings.LookupString(257697))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(231468), ResourceStrings.LookupString(727566))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727562), ResourceStrings.LookupString(727672))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(58353), ResourceStrings.LookupString(727652))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(75525), ResourceStrings.LookupString(727648))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(220146), ResourceStrings.LookupString(727660))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(80269), ResourceStrings.LookupString(727656))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(250615), ResourceStrings.LookupString(727636))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(235468), ResourceStrings.LookupString(727632))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(400530), ResourceStrings.LookupString(727644))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727640), ResourceStrings.LookupString(727616))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(274373), ResourceStrings.LookupString(727628))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(248210), ResourceStrings.LookupString(727624))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(12793), ResourceStrings.LookupString(727988))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(289740), ResourceStrings.LookupString(727984))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(244654), ResourceStrings.LookupString(727996))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727992), ResourceStrings.LookupString(727969))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(334785), ResourceStrings.LookupString(727981))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(143157), ResourceStrings.LookupString(727977))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(143231), ResourceStrings.LookupString(727957))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727953), ResourceStrings.LookupString(727960))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(390661), ResourceStrings.LookupString(727940))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727936), ResourceStrings.LookupString(728050))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(728062), ResourceStrings.LookupString(728043))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(12573), ResourceStrings.LookupString(728023))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(143176), ResourceStrings.LookupString(728023))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(728019), ResourceStrings.LookupString(728006))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(80083), ResourceStrings.LookupString(728002))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(728014), ResourceStrings.LookupString(727857))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(283042), ResourceStrings.LookupString(727869))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(280727), ResourceStrings.LookupString(727865))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727845), ResourceStrings.LookupString(727848))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727828), ResourceStrings.LookupString(727808))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(639329), ResourceStrings.LookupString(487627))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(42053), ResourceStrings.LookupString(487627))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727820), ResourceStrings.LookupString(727934))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(485819), ResourceStrings.LookupString(727930))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(283446), ResourceStrings.LookupString(727910))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727906), ResourceStrings.LookupString(727893))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(80167), ResourceStrings.LookupString(727889))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(196403), ResourceStrings.LookupString(727901))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(80151), ResourceStrings.LookupString(727897))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727877), ResourceStrings.LookupString(727882))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(727222), ResourceStrings.LookupString(727206))
            eintrag = Replace(eintrag, ResourceStrings.LookupString(153743), ResourceStrings.LookupString(727202))

            ' Single quotes are doubled only for the query text. The row created below stores the
            ' normalised entry with its original quotes.
            daten.HoleDaten(ResourceStrings.LookupString(727214) & Replace(eintrag, "'", "''") & ResourceStrings.LookupString(144001), True, False)
            ' No match means a new row with count 1. Exactly one match increments the count.
            ' Several matches leave the table unchanged and are reported.
            If daten.AnzahlZeilen = 0 Then
                neueZeile = daten.Tabelle.Rows.Add
                neueZeile(ResourceStrings.LookupString(74759)) = eintrag
                neueZeile(ResourceStrings.LookupString(235477)) = 1
            Else
                If daten.AnzahlZeilen = 1 Then
                    ' The count is read as text and converted, so a stored 4 becomes 5.
                    daten.Tabelle.Rows(0)(ResourceStrings.LookupString(235477)) = CInt(daten.Tabelle.Rows(0)(ResourceStrings.LookupString(235477)).ToString) + 1
                Else
                    Try
                        ' Raises a runtime error on purpose so that the case of several matching
                        ' rows is reported through jvErr with extra text.
                        Error 1

                    Catch ex As Exception
                        Call clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(727281), "", True, ResourceStrings.LookupString(29313))
                    End Try
                End If
            End If
            ' Speichern runs after all three branches, persisting either the added row or the
            ' incremented count.
            daten.Speichern("", Nothing)

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' Moves the accumulated counts from the database table into a text file. Entries already in
    ''' the file are merged by adding counts, new ones are appended, and the file is rewritten in
    ''' full. Afterwards every table row is deleted and saved. It does nothing unless DebugMode is
    ''' True and AlreadyResolved is False, or when the table is empty.
    ''' </summary>
    Public Sub SyncCountsToFile()
        Dim dateiPfad As String
        Dim daten As DBDaten
        Dim zeile As DataRow
        Dim dbZeile As DataRow
        Dim treffer() As DataRow
        Dim neueZeile As DataRow
        Dim gefunden As Boolean
        Dim zusammenfuehren As Boolean
        Dim schreiber As IO.StreamWriter = Nothing
        Dim i As Integer
        Dim tabelle As DataTable

        If Not DebugMode Then Exit Sub
        If AlreadyResolved Then Exit Sub

        dateiPfad = AppDirectory & DataFolderNames(6) & ResourceStrings.LookupString(252085)
        daten = New DBDaten(AppGlobals.FDB)
        gefunden = False
        zusammenfuehren = True

        ' This in-memory table holds the file's contents in the same two columns as the database
        ' rows, so both can be matched by entry text.
        tabelle = New DataTable(ResourceStrings.LookupString(727278))
        tabelle.Columns.Add(ResourceStrings.LookupString(74759), GetType(String))
        tabelle.Columns.Add(ResourceStrings.LookupString(235477), GetType(Integer))
        Try
            If AppGlobals.FDB.Verbindung.State = ConnectionState.Closed Then Exit Sub

            If SkipRegistryCheck Then
                If Not daten.pfcSqlCmd(ResourceStrings.LookupString(727746), True) Then
                    'Tabelle fehlt
                    Dim befehl As String = ResourceStrings.LookupString(564338)
                    daten.pfcSqlCmd(befehl, False)
                End If
            End If


            daten.HoleDaten(ResourceStrings.LookupString(727746), True, False)

            ' An empty table ends the method before the file is touched.
            If daten.AnzahlZeilen = 0 Then Exit Sub

            If Not IO.File.Exists(dateiPfad) Then
                ' A missing file is created empty, and zusammenfuehren becomes False, so the
                ' database rows are written out unchanged.
                IO.File.Open(dateiPfad, IO.FileMode.CreateNew).Close()
                zusammenfuehren = False
            Else
                Dim leser As IO.StreamReader = Nothing
                Dim stream As IO.FileStream = Nothing
                Dim pfad As String
                Dim zeileText As String
                Dim trenner As String
                Dim teile() As String

                pfad = dateiPfad
                trenner = ResourceStrings.LookupString(29325)
                Try
                    stream = IO.File.Open(pfad, IO.FileMode.Open, IO.FileAccess.Read)
                    leser = New IO.StreamReader(stream, System.Text.Encoding.Default)
                    Do While Not leser.EndOfStream
                        zeileText = leser.ReadLine
                        ' Lines of 3 characters or fewer are skipped. Each remaining line supplies
                        ' the entry from part 0 and the count from part 1. A line without the
                        ' separator throws at teile(1) and ends in the catch below.
                        If zeileText.Length > 3 Then
                            teile = Split(zeileText, trenner)
                            neueZeile = tabelle.Rows.Add
                            neueZeile(ResourceStrings.LookupString(74759)) = teile(0)
                            neueZeile(ResourceStrings.LookupString(235477)) = teile(1)
                        End If
                    Loop

                Catch ex As Exception

                    ' A read failure shows the message and leaves the method. The file and the
                    ' table stay as they were, and the Finally block still closes the stream.
                    MsgBox(ex.Message)
                    Exit Sub
                Finally
                    stream.Close()
                    stream = Nothing
                End Try

            End If

            ' Passing False overwrites the file, so the full merged content is written again
            ' instead of being appended.
            schreiber = New IO.StreamWriter(dateiPfad, False)

            If zusammenfuehren Then

                For Each dbZeile In daten.Tabelle.Rows

                    ' The filter wraps the entry, with its quotes doubled, in a prefix and a
                    ' suffix. Exactly one match adds the counts, for example 7 from the file plus
                    ' 3 from the table gives 10. No match or several matches append a new row.
                    treffer = tabelle.Select(ResourceStrings.LookupString(727255) & Replace(dbZeile(ResourceStrings.LookupString(74759)).ToString, "'", "''") & ResourceStrings.LookupString(22239))
                    If treffer.Length = 1 Then
                        treffer(0)(ResourceStrings.LookupString(235477)) = CInt(treffer(0)(ResourceStrings.LookupString(235477)).ToString) + CInt(dbZeile(ResourceStrings.LookupString(235477)).ToString)
                    Else
                        zeile = tabelle.Rows.Add
                        zeile(ResourceStrings.LookupString(74759)) = dbZeile(ResourceStrings.LookupString(74759))
                        zeile(ResourceStrings.LookupString(235477)) = dbZeile(ResourceStrings.LookupString(235477))
                    End If
                Next

                For Each zeile In tabelle.Rows
                    ' Each row is written as the entry, the separator, the count and then the
                    ' line-end string, which is the same layout the reader above splits.
                    schreiber.Write(zeile(ResourceStrings.LookupString(74759)).ToString & ResourceStrings.LookupString(29325) & zeile(ResourceStrings.LookupString(235477)).ToString)
                    schreiber.Write(ResourceStrings.LookupString(29612))
                Next

            Else
                'einfach anhängen
                For Each dbZeile In daten.Tabelle.Rows
                    schreiber.Write(dbZeile(ResourceStrings.LookupString(74759)).ToString & ResourceStrings.LookupString(29325) & dbZeile(ResourceStrings.LookupString(235477)).ToString)
                    schreiber.Write(ResourceStrings.LookupString(29612))
                Next
            End If

            ' The file is closed before the table rows are deleted, so the counts reach the file
            ' before they are removed from the database. The Close in Finally covers the exception
            ' path.
            schreiber.Close()
            'Datenbank löschen
            For i = 0 To daten.Tabelle.Rows.Count - 1
                ' Delete only marks each row; the Speichern call that follows persists the
                ' deletions.
                daten.Tabelle.Rows(i).Delete()
            Next
            daten.Speichern("", Nothing)

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            If schreiber IsNot Nothing Then schreiber.Close()
        End Try
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns True at once when AlreadyResolved, without recomputing. Otherwise it builds
    ''' ResolvedPath from AppDirectory, a folder part and the file-name part of BackupSourcePath,
    ''' then loads the settings. It returns False only when an exception occurs.
    ''' </summary>
    Public Function PrepareResolvedPath() As Boolean
        'globvars zusammensetzen

        PrepareResolvedPath = False
        If AlreadyResolved Then Return (True)

        Try
            ResolvedPath = AppDirectory & ResourceStrings.LookupString(329453) & DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False)
            ' The return value of LoadSettings is not checked. If LoadSettings fails, the three
            ' setting fields keep their earlier values.
            Call LoadSettings()
            If UseCustomDataPath Then
                If UseCustomPath Then
                    ' Only when both flags are True does CustomPath replace the default, even if
                    ' CustomPath is empty.
                    ResolvedPath = CustomPath
                End If
            End If
            PrepareResolvedPath = True
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Reads the first row of the settings query into the module fields, mapping DBNull to False or
    ''' to an empty string. With no rows the fields keep their values, and the function still
    ''' returns True.
    ''' </summary>
    Public Function LoadSettings() As Boolean
        Dim daten As DBDaten

        LoadSettings = False
        Try
            daten = New DBDaten(AppGlobals.FDB)
            daten.HoleDaten(ResourceStrings.LookupString(22178), True, False)
            If daten.Tabelle.Rows.Count > 0 Then
                If daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419181)) Is DBNull.Value Then
                    UseCustomDataPath = False
                Else
                    UseCustomDataPath = CType(daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419181)), Boolean)
                End If
                If daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419155)) Is DBNull.Value Then
                    CustomPath = ""
                Else
                    CustomPath = daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419155)).ToString
                End If

                If daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419160)) Is DBNull.Value Then
                    UseCustomPath = False
                Else
                    UseCustomPath = CType(daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419160)), Boolean)
                End If
            End If
            LoadSettings = True
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Writes the three fields into the first settings row and saves. With no row, nothing is
    ''' changed, yet Speichern runs and the function returns True. The DataTable is disposed only
    ''' after the save.
    ''' </summary>
    Public Function SaveSettings() As Boolean
        Dim daten As DBDaten

        SaveSettings = False
        Try
            daten = New DBDaten(AppGlobals.FDB)
            daten.HoleDaten(ResourceStrings.LookupString(22178), True, False)
            If daten.Tabelle.Rows.Count > 0 Then
                daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419181)) = UseCustomDataPath
                daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419155)) = CustomPath
                daten.Tabelle.Rows(0)(ResourceStrings.LookupString(419160)) = UseCustomPath
            End If
            daten.Speichern("", Nothing)
            daten.Tabelle.Dispose()
            SaveSettings = True
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

End Module
