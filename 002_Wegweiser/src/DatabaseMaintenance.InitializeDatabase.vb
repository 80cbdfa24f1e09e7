' Applies a fixed sequence of SQL commands and data edits to the database behind FDB while a
' progress window is shown. InitializeDatabase sends commands through several lorreVel.DBDaten
' instances that all share FDB. Along the way it rewrites the first row of one query, inserts
' blocks of preset rows into two loaded tables, and repeatedly copies one column into another
' across every row of a single query, reloading that query after each batch of commands. Every SQL
' text, query and column name comes from LookupString by numeric key, so what this code itself
' controls is the order of the steps and which values move where. Success is reported as a
' Boolean, and any exception is handed to lorreVel.clsJvErr.jvErr and turns the result into False.
Partial Module DatabaseMaintenance


    ''' <summary>
    ''' Returns True only when every step below ran without throwing. The first exception skips all
    ''' remaining steps, is reported through jvErr, and yields False. No transaction or rollback is
    ''' opened here, so steps that finished before a failure are not undone by this function.
    ''' </summary>
    Public Function InitializeDatabase() As Boolean
        ' Starts False so that only reaching the end of the Try block can make the result True.
        Dim bRet = False
        Try

            Dim Pfad = ReadVersionInfo(FDB.Verbindung.DataSource)
            ' The first caption argument is LookupString(565718) followed by the connection's
            ' DataSource, and the same looked-up string is passed for both remaining arguments.
            ' ProgressForm is not a local, which is what lets the Finally block close it however
            ' the Try block ends.
            ProgressForm = New Wegweiser.frmProgBar(LookupString(565718) & FDB.Verbindung.DataSource, LookupString(23764), LookupString(23764))
            ' Show is modeless, so this method keeps running on the same thread. The window only
            ' repaints when pending messages are processed, which happens at the DoEvents calls.
            ProgressForm.Show()


            ' DBKorr serves only as a command runner for the two correction regions. Each
            ' pfcSqlCmd call sends one complete text, always with False as the second argument.
            Dim DBKorr As New lorreVel.DBDaten(FDB)
            ' sLeer holds the empty string that is later written into one column of the first
            ' ADODB row.
            Dim sLeer As String = ""
            Dim s As String = ""

#Region "06.01.2026 - Paragraphen korrigieren"

            ' The commands run strictly one after another. If pfcSqlCmd throws, the Catch ends the
            ' whole method, so each later command in this list runs only after the earlier ones
            ' have returned.
            s = LookupString(557064)
            DBKorr.pfcSqlCmd(s, False)
            s = LookupString(557144)
            DBKorr.pfcSqlCmd(s, False)

            ' One command is assembled from seven looked-up pieces, appended in this fixed order,
            ' and sent once. Reordering the appends changes the resulting text, and sending any
            ' piece on its own would send only part of the assembled text.
            s = LookupString(557476)
            s &= LookupString(557552)
            s &= LookupString(557536)
            s &= LookupString(557532)
            s &= LookupString(557513)
            s &= LookupString(557350)
            s &= LookupString(557328)
            ' Sent only after all seven pieces are joined into s.
            DBKorr.pfcSqlCmd(s, False)

            ' Three pieces, again concatenated in order and sent as a single command.
            s = LookupString(557430)
            s &= LookupString(565057)
            s &= LookupString(557390)
            DBKorr.pfcSqlCmd(s, False)
#End Region

#Region "07.01.2026 - Überwachungstermine korrigieren"

            ' Same assembly pattern as above: seven pieces joined in order into one command text.
            s = LookupString(558758)
            s &= LookupString(558732)
            s &= LookupString(558842)
            s &= LookupString(558804)
            s &= LookupString(558785)
            s &= LookupString(558643)
            s &= LookupString(558628)

            DBKorr.pfcSqlCmd(s, False)

            ' From here to the end of the region, each key yields one complete command sent on its
            ' own, in the listed order.
            s = LookupString(558623)

            DBKorr.pfcSqlCmd(s, False)

            s = LookupString(559035)

            DBKorr.pfcSqlCmd(s, False)

            s = LookupString(559069)
            DBKorr.pfcSqlCmd(s, False)
            s = LookupString(558906)
            DBKorr.pfcSqlCmd(s, False)
            s = LookupString(558928)
            DBKorr.pfcSqlCmd(s, False)

            s = LookupString(558267)

            DBKorr.pfcSqlCmd(s, False)

            s = LookupString(558285)
            DBKorr.pfcSqlCmd(s, False)

            s = LookupString(558513)
            DBKorr.pfcSqlCmd(s, False)

#End Region

            ' ADODB is a separate DBDaten on the same FDB. It loads the query from
            ' LookupString(218251) and edits only its first row.
            Dim ADODB As New lorreVel.DBDaten(FDB)
            Dim Assembly As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim AssemblyName As System.Reflection.AssemblyName = Assembly.GetName()
            Dim Version As Version = AssemblyName.Version
            'Neues Updateprogramm zunächst einfügen:
            ADODB.HoleDaten(LookupString(218251), True, False)

            ' Rows(0) requires that query to return at least one row. On an empty result the
            ' indexer throws IndexOutOfRangeException, which lands in the Catch and makes the
            ' method return False.
            With ADODB.Tabelle.Rows(0)
                ' The backup column is filled only while it is still DBNull, so the earliest value
                ' survives repeated runs. Example: on a first run 356873 is DBNull and 21859 holds
                ' A, so 356873 becomes A. On a second run 356873 already holds A and keeps it,
                ' even though 21859 now holds the new value.
                If .Item(LookupString(356873)) Is System.DBNull.Value Then .Item(LookupString(356873)) = .Item(LookupString(21859))
                ' Written unconditionally and after the copy above, so the previous content is
                ' read before it is overwritten.
                .Item(LookupString(21859)) = LookupString(558493)
                ' Column 313826 is cleared to the empty string, not to DBNull.
                .Item(LookupString(313826)) = sLeer
            End With

            ' Persists the edited row through Speichern, using the same empty-string and Nothing
            ' arguments as every other save in this method.
            ADODB.Speichern("", Nothing)

            'Das neue Update einbauen :
            System.Windows.Forms.Application.DoEvents()
            ' A third DBDaten on FDB collects the inserted rows. It is loaded with False as its
            ' second HoleDaten argument, unlike the loads for ADODB and db.
            Dim DBStandardeinstellungen As New lorreVel.DBDaten(FDB)
            DBStandardeinstellungen.HoleDaten(LookupString(558469), False, False)

            ' neu is reused for every inserted row. Each NewRow call returns a fresh DataRow with
            ' the loaded table's columns, and only Rows.Add attaches that row to the table.
            Dim neu As DataRow

            'Für GefSub:
            '--------------------

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            ' Every inserted row sets the same five columns. 110503 takes the group value, 110487
            ' counts 1, 2, 3 and so on within each group value, 121164 is 0, and 110491 and 122547
            ' are False. Columns not set here keep the DataTable's column defaults.
            neu.Item(LookupString(110503)) = 1
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            ' Rows.Add applies any in-memory constraints the loaded table carries. If a unique
            ' constraint covers these columns, a duplicate would throw here rather than at
            ' Speichern.
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' The second row of group 1, which ends at 110487 equal to 2.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 1
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 2 runs 110487 from 1 to 8, eight rows.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 7
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 2
            neu.Item(LookupString(110487)) = 8
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            'Für Buß
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            ' Group 3 is the longest run, with 110487 going from 1 to 11.
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)


            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)


            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 7
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 8
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 9
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 10
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 3
            neu.Item(LookupString(110487)) = 11
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            'Für Itk
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            ' Group 4 runs 110487 from 1 to 7.
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 4
            neu.Item(LookupString(110487)) = 7
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            'Für L-Med:
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            ' Group 5 runs 110487 from 1 to 5.
            neu.Item(LookupString(110503)) = 5
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 5
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 5
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 5
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 5
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 6 starts here with no heading comment and runs 110487 from 1 to 9.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 7
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 8
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 6
            neu.Item(LookupString(110487)) = 9
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 7 runs 110487 from 1 to 6.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 7
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 7
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 7
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 7
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 7
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 7
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 8 runs 110487 from 1 to 6.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 8
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 8
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 8
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 8
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 8
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 8
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 9 runs 110487 from 1 to 3.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 9
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 9
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 9
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 10 runs 110487 from 1 to 6.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 10
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 10
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 10
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 10
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 10
            neu.Item(LookupString(110487)) = 5
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 10
            neu.Item(LookupString(110487)) = 6
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' Group 11 runs 110487 from 1 to 4. Counting every group, 2+8+11+7+5+9+6+6+3+6+4 gives
            ' 67 rows added before the save.
            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 11
            neu.Item(LookupString(110487)) = 1
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 11
            neu.Item(LookupString(110487)) = 2
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 11
            neu.Item(LookupString(110487)) = 3
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            neu = DBStandardeinstellungen.Tabelle.NewRow()
            neu.Item(LookupString(110503)) = 11
            neu.Item(LookupString(110487)) = 4
            neu.Item(LookupString(121164)) = 0
            neu.Item(LookupString(110491)) = False
            neu.Item(LookupString(122547)) = False
            DBStandardeinstellungen.Tabelle.Rows.Add(neu)

            ' All 67 rows reach Speichern in this one call. Before it they exist only in the
            ' in-memory table.
            DBStandardeinstellungen.Speichern("", Nothing)

            ' The same DBDaten object is reused for a different query, which is why the save above
            ' has to come first.
            DBStandardeinstellungen.HoleDaten(LookupString(558575), False, False)
            ' Adds eleven rows. The loop counter is never written into them.
            For i = 1 To 11
                neu = DBStandardeinstellungen.Tabelle.NewRow()
                ' Column 67214 is the only column set, and it is set explicitly to DBNull. Every
                ' other column keeps its DataTable default.
                neu.Item(LookupString(67214)) = System.DBNull.Value
                DBStandardeinstellungen.Tabelle.Rows.Add(neu)
            Next
            ' Saves the eleven new rows in one call.
            DBStandardeinstellungen.Speichern("", Nothing)

            '-----------------------------

            'Freiwilligkeit raus:
            Dim db As New lorreVel.DBDaten(FDB)
            Dim EntfernteSpalten As New Dictionary(Of String, Integer)
            ' NeuKeyDaten later supplies pairs of column names, read from each of its rows, that
            ' drive the generic copy loop further down.
            Dim NeuKeyDaten As New lorreVel.DBDaten(FDB)
            ' From here on one pattern repeats: run one or two commands, reload the query from
            ' LookupString(587705), copy one column into another for every row, then save.
            ' Reloading after the commands is what lets the row indexer see any column they add,
            ' since indexing a DataRow by a name absent from its table throws ArgumentException.
            Dim s18 = LookupString(558395)
            db.pfcSqlCmd(s18, False)
            db.HoleDaten(LookupString(587705), True, False)

            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Every loaded row gets 59678 set to the value of 148777. DBNull values are
                    ' copied as they are. On an empty result the loop does nothing, and the save
                    ' has no row changes to write.
                    row(LookupString(59678)) = row(LookupString(148777))
                Next
            End With
            ' The copy is saved before the next command runs, so that command sees the copied
            ' values.
            db.Speichern("", Nothing)

            ' Runs after the first copy has been saved.
            s = LookupString(558342)
            db.pfcSqlCmd(s, False)

            s = LookupString(558432)
            db.pfcSqlCmd(s, False)
            ' Reloaded after the command above so the next copy works on the table as that command
            ' left it.
            db.HoleDaten(LookupString(587705), True, False)

            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Second pair: 148331 is copied into 23882 on every row.
                    row(LookupString(23882)) = row(LookupString(148331))
                Next
            End With
            db.Speichern("", Nothing)
            s = LookupString(558411)
            db.pfcSqlCmd(s, False)
            s = LookupString(559775)
            db.pfcSqlCmd(s, False)

            ' Reload after two more commands.
            db.HoleDaten(LookupString(587705), True, False)
            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Third pair: 574227 into 23764.
                    row(LookupString(23764)) = row(LookupString(574227))
                Next
            End With
            db.Speichern("", Nothing)

            s = LookupString(559866)
            db.pfcSqlCmd(s, False)
            s = LookupString(559810)
            db.pfcSqlCmd(s, False)
            ' Reload after two commands, as before.
            db.HoleDaten(LookupString(587705), True, False)
            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Fourth pair: 148774 into 24384.
                    row(LookupString(24384)) = row(LookupString(148774))
                Next
            End With
            db.Speichern("", Nothing)

            s = LookupString(559661)
            db.pfcSqlCmd(s, False)
            s = LookupString(559735)
            db.pfcSqlCmd(s, False)
            ' Reload after two commands.
            db.HoleDaten(LookupString(587705), True, False)
            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Fifth pair: 574236 into 59648.
                    row(LookupString(59648)) = row(LookupString(574236))
                Next
            End With
            db.Speichern("", Nothing)


            s = LookupString(559698)
            db.pfcSqlCmd(s, False)
            s = LookupString(560037)
            db.pfcSqlCmd(s, False)

            ' Reload after two commands.
            db.HoleDaten(LookupString(587705), True, False)
            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Sixth pair: 276611 into 59650.
                    row(LookupString(59650)) = row(LookupString(276611))
                Next
            End With
            db.Speichern("", Nothing)
            s = LookupString(560000)
            db.pfcSqlCmd(s, False)
            s = LookupString(560085)
            db.pfcSqlCmd(s, False)
            ' Reload after two commands.
            db.HoleDaten(LookupString(587705), True, False)
            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Seventh pair: 576363 into 59656.
                    row(LookupString(59656)) = row(LookupString(576363))
                Next
            End With
            db.Speichern("", Nothing)


            s = LookupString(559920)
            db.pfcSqlCmd(s, False)
            s = LookupString(559875)
            db.pfcSqlCmd(s, False)

            ' Reload after two commands.
            db.HoleDaten(LookupString(587705), True, False)

            With db
                For Each row As DataRow In .Tabelle.Rows
                    ' Eighth and last fixed pair: 574208 into 59699.
                    row(LookupString(59699)) = row(LookupString(574208))
                Next
            End With
            db.Speichern("", Nothing)

            ' One further command, with no copy step after it.
            s = LookupString(559982)
            db.pfcSqlCmd(s, False)


            Dim AktTeilnehmer = False
            ' Each row of this query provides a source column name from field 559347 and a target
            ' column name from field 227. Both are taken with ToString, and one command, load,
            ' copy and save cycle runs per row.
            NeuKeyDaten.HoleDaten(LookupString(559280), True, False)
            For Each codr As DataRow In NeuKeyDaten.Tabelle.Rows
                Dim OldKey = codr.Item(LookupString(559347)).ToString
                Dim NewKey = codr.Item(LookupString(227)).ToString
                ' The target name is spliced between two looked-up fragments to form the command.
                ' Example: a row with source X and target Y sends LookupString(559332) & "Y" &
                ' LookupString(391612), then copies X into Y on every row of the reloaded table.
                s = LookupString(559332) & NewKey & LookupString(391612)
                db.pfcSqlCmd(s, False)
                ' Reloaded once per pair, so each copy sees the table as the preceding command
                ' left it.
                db.HoleDaten(LookupString(587705), True, False)
                With db
                    For Each row As DataRow In .Tabelle.Rows
                        ' The names are used directly as DataRow indexers, so a name missing from
                        ' the reloaded table throws ArgumentException and ends the method with
                        ' False.
                        row(NewKey) = row(OldKey)
                    Next
                End With
                ' Saved once per pair. With three pairs the cycle of command, load, copy and save
                ' simply repeats three times.
                db.Speichern("", Nothing)
            Next

            'Zu Beginn die Spaltennamen holen, die Spalten zuordnen die entfernt werden müssen, dann alle entfernen
            Dim cols As New List(Of String)()
            db.HoleDaten(LookupString(587705), True, False)
            ' Names are gathered from a single load into a list first. The per-name commands below
            ' then run without touching the Columns collection while it is being enumerated.
            For Each col As DataColumn In db.Tabelle.Columns
                ' StartsWith(String) compares case-sensitively under the current culture, so a
                ' name that differs from the prefix only in letter case is not collected.
                If col.ColumnName.StartsWith(LookupString(391250)) = True Then
                    cols.Add(col.ColumnName)
                End If
            Next

            ' One command is sent per collected name, in the order the columns appear in the
            ' loaded table. An empty list sends nothing.
            For Each col As String In cols
                ' The command is the looked-up prefix followed directly by the column name, with
                ' no separator added here.
                s = LookupString(559320) & col
                db.pfcSqlCmd(s, False)
            Next

            ' Four commands in a fixed order, none of them guarded by a check.
            s = LookupString(559142)
            db.pfcSqlCmd(s, False)
            s = LookupString(559219)
            db.pfcSqlCmd(s, False)
            s = LookupString(559174)
            db.pfcSqlCmd(s, False)
            s = LookupString(559531)
            db.pfcSqlCmd(s, False)

            Dim Gefunden As Boolean = False
            ' The query from LookupString(46420) is loaded here only so its column names can be
            ' inspected.
            db.HoleDaten(LookupString(46420), True, False)
            For Zähler1 = 0 To db.Tabelle.Columns.Count - 1
                ' Case is folded on the column side only: the name is upper-cased and compared
                ' with = to the looked-up string, so a match needs that string to be upper case.
                ' Example: a column named aBc becomes ABC and matches only a key that is exactly
                ' ABC. Exit For stops at the first hit.
                If db.Tabelle.Columns(Zähler1).ColumnName.ToUpper = LookupString(559588) Then
                    Gefunden = True
                    Exit For
                End If
            Next
            ' The command is sent only when the column was found, so on a database without that
            ' column this step is skipped rather than sent.
            If Gefunden = True Then
                s = LookupString(559592)
                db.pfcSqlCmd(s, False)
            End If


            ' Gefunden must be reset here, otherwise a hit in the first search would also trigger
            ' the second command.
            Gefunden = False
            ' The query from LookupString(228619) is loaded only to inspect its column names.
            db.HoleDaten(LookupString(228619), True, False)
            For Zähler1 = 0 To db.Tabelle.Columns.Count - 1
                ' Same search as above, but lower-casing the column name, so the key must be lower
                ' case to match.
                If db.Tabelle.Columns(Zähler1).ColumnName.ToLower = LookupString(559396) Then
                    Gefunden = True
                    Exit For
                End If
            Next
            ' Sent only if the lower-cased column name matched.
            If Gefunden = True Then
                db.pfcSqlCmd(LookupString(559403), False)
            End If

            ' These five commands pass True as the second argument, unlike every earlier pfcSqlCmd
            ' call in this method. They run unconditionally and last.
            db.pfcSqlCmd(LookupString(559478), True)
            db.pfcSqlCmd(LookupString(559456), True)
            db.pfcSqlCmd(LookupString(559452), True)
            db.pfcSqlCmd(LookupString(560822), True)
            db.pfcSqlCmd(LookupString(560801), True)

            ' Processes pending window messages once more before the Finally block closes the
            ' progress window.
            System.Windows.Forms.Application.DoEvents()

            ' Reached only after every command, load, copy and save above has returned without an
            ' exception.
            bRet = True

        Catch ex As Exception
            ' The exception goes to jvErr together with True, two empty strings, False and
            ' LookupString(29313). Nothing is rethrown, so callers see only the False result.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ' Re-sets False explicitly, although bRet can only still be False here because the
            ' True assignment is the last statement of the Try block.
            bRet = False
        Finally
            ' Runs on success and on failure alike, so the progress window opened at the start is
            ' closed either way.
            ProgressForm.Close()
        End Try
        ' True only if the Try block ran to its end. False after any exception.
        Return bRet
    End Function

End Module
