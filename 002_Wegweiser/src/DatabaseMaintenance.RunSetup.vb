' Brings a database up to a fixed layout and fixed seed data in one long sequence, and reports
' success as a Boolean. It needs HazardAssessmentActions.SynchronizeDatabase to succeed first,
' then shows ProgressForm while it sends looked-up command texts through several lorreVel.DBDaten
' instances bound to FDB or AppGlobals.DataConnection. Between commands it reloads tables, copies
' values from column to column, inserts fixed rows and saves, so each step works on what the
' earlier steps left behind and the order has to be kept. Any exception stops the sequence, is
' passed to lorreVel.clsJvErr.jvErr and yields False, and the Finally block closes the progress
' form.
Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Returns True only when every step in the Try block finishes without an exception. The result
    ''' is set through the function name rather than Return, so Catch and Finally still run before
    ''' the value is handed back.
    ''' </summary>
    Public Function RunSetup() As Boolean

        ' Starting at False means any path that leaves through the Catch handler reports failure.
        RunSetup = False

        Try

            Dim Sql As String = ""

            ' A False result from synchronization is turned into an exception so it takes the same
            ' Catch path as any other failure: nothing below runs, the error goes to jvErr and
            ' RunSetup stays False.
            If HazardAssessmentActions.SynchronizeDatabase() = False Then Throw New Exception


            ' Dialog anzeigen
            '----------------
            ProgressForm = New Wegweiser.frmProgBar(ResourceStrings.LookupString(565718) + FDB.Verbindung.DataSource, ResourceStrings.LookupString(23764), ResourceStrings.LookupString(23764))
            ' The form is created before any schema work. Its first argument is a lookup string
            ' followed by FDB.Verbindung.DataSource. The Finally block is what closes it.
            ProgressForm.Show()

            Dim AD As lorreVel.DBDaten
            ' AD is bound to FDB and only sends the stand-alone commands of the first block; its
            ' Tabelle is never read in this method.
            AD = New lorreVel.DBDaten(FDB)

            '#################################################################
            ' Statistik-Zähler herausnehmen
            Sql = ResourceStrings.LookupString(608388)
            ' Each pfcSqlCmd call here passes False as its second argument and its outcome is not
            ' inspected, so the sequence moves on to the next command unless the call throws.
            AD.pfcSqlCmd(Sql, False)
            '#################################################################
            'gelöschte Frage herausnehmen
            Sql = ResourceStrings.LookupString(557144)
            AD.pfcSqlCmd(Sql, False)

            '#############################################
            ' Tabelle tFremdArbeitsplatz erweitern und erstellen
            Sql = ResourceStrings.LookupString(608464)
            ' Fragments are appended with no separator, so any spacing or statement breaks between
            ' them must already be part of the looked-up strings.
            Sql += ResourceStrings.LookupString(608259)
            Sql += ResourceStrings.LookupString(608371)
            Sql += ResourceStrings.LookupString(608343)
            Sql += ResourceStrings.LookupString(608332)
            Sql += ResourceStrings.LookupString(608677)
            Sql += ResourceStrings.LookupString(608667)
            Sql += ResourceStrings.LookupString(608720)
            ' The eight pieces go out as one command text in a single pfcSqlCmd call, not as eight
            ' calls.
            AD.pfcSqlCmd(Sql, False)


            Sql = ResourceStrings.LookupString(609983)
            Sql += ResourceStrings.LookupString(610030)
            Sql += ResourceStrings.LookupString(609984)
            Sql += ResourceStrings.LookupString(609799)
            ' A second batch of the same kind: four fragments joined and sent together.
            AD.pfcSqlCmd(Sql, False)

            ' Tabelle tFremdTechnik erweitern und erstellen
            Sql = ResourceStrings.LookupString(610297)
            Sql += ResourceStrings.LookupString(610087)
            Sql += ResourceStrings.LookupString(610064)
            Sql += ResourceStrings.LookupString(610165)

            Sql += ResourceStrings.LookupString(610157)
            Sql += ResourceStrings.LookupString(610118)
            Sql += ResourceStrings.LookupString(609470)
            Sql += ResourceStrings.LookupString(609439)
            Sql += ResourceStrings.LookupString(609520)
            Sql += ResourceStrings.LookupString(609482)
            ' Ten fragments this time, sent as one command; the blank line inside the sequence
            ' does not split it.
            AD.pfcSqlCmd(Sql, False)


            ' From here on each command is sent by its own call, in the order written.
            Sql = ResourceStrings.LookupString(609696)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(559069)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(609594)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602810)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(558928)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(558267)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602828)
            AD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(558513)
            AD.pfcSqlCmd(Sql, False)

            ' neue Einträge in tStammKrisenStab, tVerwaltung
            Dim SD As lorreVel.DBDaten
            ' SD is a second FDB-bound instance used for row inserts rather than raw commands: a
            ' query is loaded into Tabelle, new rows are added to that DataTable, and Speichern is
            ' called to write them.
            SD = New lorreVel.DBDaten(FDB)

            ' The rows appended below are built from the schema of the table this call loads.
            ' Every column name looked up below must exist in it, or the DataRow indexer throws
            ' and the method ends in Catch.
            SD.HoleDaten(ResourceStrings.LookupString(558469), False, False)

            Dim ZR As DataRow
            ' Each block below creates one row with two integer keys, a zero and two False flags.
            ' The first key runs from 1 to 11 and the second counts up from 1 within each first
            ' key, for 67 rows in total; for example, first key 3 gets second keys 1 to 11 and
            ' first key 9 gets 1 to 3. Nothing here checks whether a pair already exists in the
            ' table.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 1
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 1
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 2 starts here, with second keys 1 to 8.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 7
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 2
            ZR(ResourceStrings.LookupString(110487)) = 8
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 3 has the longest run, second keys 1 to 11.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 7
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 8
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 9
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 10
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 3
            ZR(ResourceStrings.LookupString(110487)) = 11
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 4, second keys 1 to 7.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 4
            ZR(ResourceStrings.LookupString(110487)) = 7
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 5, second keys 1 to 5.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 5
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 5
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 5
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 5
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 5
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 6, second keys 1 to 9.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 7
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 8
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 6
            ZR(ResourceStrings.LookupString(110487)) = 9
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 7, second keys 1 to 6.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 7
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 7
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 7
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 7
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 7
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 7
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 8, second keys 1 to 6.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 8
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 8
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 8
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 8
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 8
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 8
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 9, second keys 1 to 3.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 9
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 9
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 9
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 10, second keys 1 to 6.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 10
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 10
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 10
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 10
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 10
            ZR(ResourceStrings.LookupString(110487)) = 5
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 10
            ZR(ResourceStrings.LookupString(110487)) = 6
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' First key 11, second keys 1 to 4, which ends the fixed rows.
            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 11
            ZR(ResourceStrings.LookupString(110487)) = 1
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 11
            ZR(ResourceStrings.LookupString(110487)) = 2
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 11
            ZR(ResourceStrings.LookupString(110487)) = 3
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ZR = SD.Tabelle.NewRow()
            ZR(ResourceStrings.LookupString(110503)) = 11
            ZR(ResourceStrings.LookupString(110487)) = 4
            ZR(ResourceStrings.LookupString(121164)) = 0
            ZR(ResourceStrings.LookupString(110491)) = False
            ZR(ResourceStrings.LookupString(122547)) = False
            SD.Tabelle.Rows.Add(ZR)

            ' The two status columns are set only after all rows exist, in one pass over every row
            ' now in Tabelle. That pass covers any rows HoleDaten loaded as well as the 67 just
            ' added, so all of them get -1 in both columns.
            For Each ZR In SD.Tabelle.Rows
                ZR(ResourceStrings.LookupString(603054)) = -1 ' CONST_ABGLEICH_STATUS_UNBEARBEITET
                ZR(ResourceStrings.LookupString(603038)) = -1 ' CONST_ABGLEICH_STATUS_UNBEARBEITET
            Next

            ' A single Speichern call after the loop writes the new rows and the status values
            ' together, not row by row.
            SD.Speichern()

            ' The same SD object is reused for another query. The rows added next are built
            ' against Tabelle as it stands after this load, not the table just saved.
            SD.HoleDaten(ResourceStrings.LookupString(558575), False, False)
            ' Eleven rows are appended, and each sets only one column explicitly, to DBNull.Value.
            ' Every other column keeps the default the loaded DataTable gives new rows.
            For zl As Integer = 1 To 11
                ZR = SD.Tabelle.NewRow
                ZR(ResourceStrings.LookupString(67214)) = DBNull.Value
                SD.Tabelle.Rows.Add(ZR)
            Next
            ' The eleven rows are written in one call after the loop.
            SD.Speichern()

            '################################################
            ' Personen, Adressen, Ansprechpartner
            '------------------------------------------------


            ' Vorhandene Ansprechpartner merken
            '----------------------------------
            Dim VorhandeneAnsprechpartner As New Dictionary(Of String, Integer)

            Dim AN As lorreVel.DBDaten
            ' AN only reads a list whose values name columns; the copies driven by that list are
            ' done through BD.
            AN = New lorreVel.DBDaten(AppGlobals.FDB)

            Dim BD As lorreVel.DBDaten
            ' BD carries the whole contact-person section: commands, repeated reloads of the same
            ' query and the saves all go through this one instance.
            BD = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim BZ As DataRow

            Sql = ResourceStrings.LookupString(603022)
            ' This starts a pattern repeated through the section: a command, then HoleDaten on the
            ' same query with True as the first flag, then one column copied into another on every
            ' loaded row, then Speichern. The reload follows the command, so the copy works on the
            ' table as it stands after that command.
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                ' The copy assigns the source cell as it is, DBNull included. With no loaded rows
                ' the loop does nothing and Speichern has no changes to write.
                BZ(ResourceStrings.LookupString(59678)) = BZ(ResourceStrings.LookupString(148777))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(558342)
            ' Two commands run back to back before the next reload-and-copy cycle.
            BD.pfcSqlCmd(Sql, False)
            Sql = ResourceStrings.LookupString(603115)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                ' Second copy cycle on the same query. It reloads after the command just above, so
                ' it must stay behind that command.
                BZ(ResourceStrings.LookupString(23882)) = BZ(ResourceStrings.LookupString(148331))
            Next
            BD.Speichern()


            Sql = ResourceStrings.LookupString(558411)
            ' A stand-alone command between copy cycles. It is sent only after the previous
            ' Speichern call has returned.
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(603080)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                ' Same reload-copy-save cycle. The cycles that follow differ only in the command
                ' that precedes them and in which columns are source and target.
                BZ(ResourceStrings.LookupString(23764)) = BZ(ResourceStrings.LookupString(574227))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(559866)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602901)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                BZ(ResourceStrings.LookupString(24384)) = BZ(ResourceStrings.LookupString(148774))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(559661)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602994)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                BZ(ResourceStrings.LookupString(59648)) = BZ(ResourceStrings.LookupString(574236))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(559698)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602975)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                BZ(ResourceStrings.LookupString(59650)) = BZ(ResourceStrings.LookupString(276611))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(560000)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602300)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                BZ(ResourceStrings.LookupString(59656)) = BZ(ResourceStrings.LookupString(576363))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(559920)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(602265)
            BD.pfcSqlCmd(Sql, False)
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each BZ In BD.Tabelle.Rows
                ' The last copy cycle whose column names come from fixed lookup strings.
                BZ(ResourceStrings.LookupString(59699)) = BZ(ResourceStrings.LookupString(574208))
            Next
            BD.Speichern()

            Sql = ResourceStrings.LookupString(559982)
            ' After this command, the copies take their column names from data rows instead of
            ' lookup strings.
            BD.pfcSqlCmd(Sql, False)


            Dim StsnExist As Boolean = False

            ' AN loads the list once. Each of its rows supplies a target column name and a source
            ' column name for one more copy cycle on BD.
            AN.HoleDaten(ResourceStrings.LookupString(559280), True, False)
            For Each DR As DataRow In AN.Tabelle.Rows

                Dim DeltaField As String = DR(ResourceStrings.LookupString(559347)).ToString
                Dim Snr As String = DR(ResourceStrings.LookupString(227)).ToString
                ' The command text is a lookup prefix, the Snr value from the list row and a
                ' lookup suffix joined together, so the row's value ends up inside the command.
                Sql = ResourceStrings.LookupString(602342) & Snr & ResourceStrings.LookupString(391559)
                BD.pfcSqlCmd(Sql, False)
                BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
                For Each rd As DataRow In BD.Tabelle.Rows
                    ' Worked example: a list row with Snr "S1" and DeltaField "D1" makes every
                    ' reloaded BD row copy its D1 cell into its S1 cell. Both names must be
                    ' columns of the reloaded table, or the indexer throws and the method ends in
                    ' Catch.
                    rd(Snr) = rd(DeltaField)
                Next
                ' There is one save per list row, so N list rows mean N reloads and N saves of BD.
                BD.Speichern()

            Next ' Alle Ansprechpartner


            Dim ConstraintList As New List(Of String)
            ' The reload after all copy cycles lets the column scan see the table as those steps
            ' left it.
            BD.HoleDaten(ResourceStrings.LookupString(587705), True, False)
            For Each DC As DataColumn In BD.Tabelle.Columns
                ' This uses the default String.StartsWith overload, which is a case-sensitive,
                ' culture-sensitive prefix test.
                If DC.ColumnName.StartsWith(ResourceStrings.LookupString(391250)) = True Then
                    ' All names are gathered first and the commands are sent afterwards, so the
                    ' scan of Tabelle.Columns is finished before any command goes out.
                    ConstraintList.Add(DC.ColumnName)
                End If
            Next ' Alle Spalten von tStammAnsprechpartner

            For Each ConName As String In ConstraintList
                ' One command per collected name, formed by appending the column name to a
                ' looked-up prefix. An empty list sends nothing.
                Sql = ResourceStrings.LookupString(559320) & ConName
                BD.pfcSqlCmd(Sql, False)
            Next

            Sql = ResourceStrings.LookupString(559142)
            ' Four fixed commands follow, in order, after the per-column commands.
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(559219)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(559174)
            BD.pfcSqlCmd(Sql, False)

            Sql = ResourceStrings.LookupString(559531)
            BD.pfcSqlCmd(Sql, False)


            Dim ColExist31591 As Boolean = False
            ' This query is loaded only to inspect its column names; its rows are not used.
            BD.HoleDaten(ResourceStrings.LookupString(46420), True, False)
            For cnt As Integer = 0 To BD.Tabelle.Columns.Count - 1
                ' Prüfung auf Existenz der Spalte
                If BD.Tabelle.Columns(cnt).ColumnName.ToUpper = ResourceStrings.LookupString(559588) Then
                    ColExist31591 = True
                    Exit For
                End If
            Next

            If ColExist31591 = True Then
                'Alter Key kämpft mit den umsortierten Spalten
                BD.HoleDaten(ResourceStrings.LookupString(602331), True, False)
                ' Runs only when AnzahlZeilen is above zero. The command is a lookup prefix
                ' followed by the first cell of the first row as text, and any further rows are
                ' ignored. With zero rows this command is skipped, but the next one still runs.
                If BD.AnzahlZeilen > 0 Then BD.pfcSqlCmd(ResourceStrings.LookupString(606749) & BD.Tabelle.Rows(0)(0).ToString, False)
                Sql = ResourceStrings.LookupString(559592)
                BD.pfcSqlCmd(Sql, False)
            End If

            ' The flag is reset and reused for a second, independent column check. This time the
            ' name is lower-cased, so only a lower-case lookup string can match.
            ColExist31591 = False
            BD.HoleDaten(ResourceStrings.LookupString(228619), True, False)
            For cnt As Integer = 0 To BD.Tabelle.Columns.Count - 1
                ' Prüfung auf Existenz der Spalte
                If BD.Tabelle.Columns(cnt).ColumnName.ToLower = ResourceStrings.LookupString(559396) Then
                    ColExist31591 = True
                    Exit For
                End If
            Next

            If ColExist31591 = True Then
                ' Sent only when that column was found.
                BD.pfcSqlCmd(ResourceStrings.LookupString(559403), False)
            End If

            BD.HoleDaten(ResourceStrings.LookupString(602126), True, False)
            ' The command runs only when AnzahlZeilen is exactly 1; zero or several both skip it.
            ' The same test gates each of the blocks below.
            If BD.AnzahlZeilen = 1 Then
                BD.pfcSqlCmd(ResourceStrings.LookupString(559478), False)
            End If

            ' tStammAnsprechpartner - Ende
            '#########################################


            Dim ADSNR As New lorreVel.DBDaten(FDB)
            BD.HoleDaten(ResourceStrings.LookupString(602551), True, False)
            ' Gate for the next block: the detail query, its per-row commands and the two trailing
            ' commands run only when this check gives AnzahlZeilen of 1.
            If BD.AnzahlZeilen = 1 Then
                BD.HoleDaten(ResourceStrings.LookupString(602608), True, False)
                For cnt As Integer = 0 To (BD.AnzahlZeilen - 1)
                    Dim SnrParts() As String
                    ' Split cuts the cell text at the looked-up separator. SnrParts(0) is the text
                    ' before the first separator, so "a<sep>b" gives "a", or the whole value when
                    ' the separator does not occur.
                    SnrParts = Split(BD.Tabelle.Rows(cnt)(ResourceStrings.LookupString(16170)).ToString, ResourceStrings.LookupString(579770))
                    ' The command is built from the leading part, a middle lookup string and the
                    ' full original value. It is sent through ADSNR, so the loop reads only from
                    ' BD while the commands go out on a separate instance.
                    ADSNR.pfcSqlCmd(ResourceStrings.LookupString(602403) & SnrParts(0) & ResourceStrings.LookupString(602390) & BD.Tabelle.Rows(cnt)(ResourceStrings.LookupString(16170)).ToString, False)
                Next

                ' These two commands run once, after every row of the detail query has been
                ' handled.
                BD.pfcSqlCmd(ResourceStrings.LookupString(559452), False)
                BD.pfcSqlCmd(ResourceStrings.LookupString(559456), False)
            End If
            BD.HoleDaten(ResourceStrings.LookupString(602372), True, False)
            ' Each remaining check stands alone: a single-row result triggers its one command, and
            ' any other count does nothing.
            If BD.AnzahlZeilen = 1 Then
                BD.pfcSqlCmd(ResourceStrings.LookupString(560822), False)
            End If
            BD.HoleDaten(ResourceStrings.LookupString(602446), True, False)
            If BD.AnzahlZeilen = 1 Then
                'Aktuelle Daten updaten:
                BD.pfcSqlCmd(ResourceStrings.LookupString(560801), False)
            End If
            BD.HoleDaten(ResourceStrings.LookupString(603785), True, False)
            If BD.AnzahlZeilen = 1 Then
                'Aktuelle Daten updaten:
                BD.pfcSqlCmd(ResourceStrings.LookupString(603711), False)
            End If

            ' BAK ab VCN
            '------------------------------------------
            Dim ADvcn As New lorreVel.DBDaten(AppGlobals.DataConnection)
            Dim ADAdr As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim ADUp As New lorreVel.DBDaten(AppGlobals.DataConnection)

            ' ADUp's table is loaded first so that NewRow below has its columns. The rows added
            ' are written later in a single Speichern call.
            ADUp.HoleDaten(ResourceStrings.LookupString(603670), False, False)

            Dim DBName As String
            ' The current database name from FDB is spliced into the next query text.
            DBName = FDB.Verbindung.Database

            ADvcn.HoleDaten(ResourceStrings.LookupString(218508) & DBName & ResourceStrings.LookupString(22239), True, False)
            ' The first row's value is converted with CInt. If there are no rows, Rows(0) throws;
            ' if the value is not numeric, CInt throws. Either way the method ends in Catch with
            ' False.
            Dim WWMUser As Integer = CInt(ADvcn.Tabelle.Rows(0)(ResourceStrings.LookupString(241904)).ToString)

            ' The user number is spliced into this query, and each returned row is examined on its
            ' own.
            ADvcn.HoleDaten(ResourceStrings.LookupString(218430) & WWMUser.ToString & ResourceStrings.LookupString(603771), True, False)
            For Each drc As DataRow In ADvcn.Tabelle.Rows
                ' Only rows whose value in this column is below 2 produce new rows. The same value
                ' is copied unchanged into each new row.
                If CInt(drc(ResourceStrings.LookupString(218471)).ToString) < 2 Then

                    ' The address query is reloaded for every qualifying row, and each address row
                    ' yields one new ADUp row. For example, 3 qualifying rows and 4 address rows
                    ' give 12 new rows.
                    ADAdr.HoleDaten(ResourceStrings.LookupString(274060), True, False)
                    For Each dra As DataRow In ADAdr.Tabelle.Rows

                        Dim RN As DataRow
                        RN = ADUp.Tabelle.NewRow
                        RN(ResourceStrings.LookupString(218583)) = WWMUser

                        ' The test checks one column but copies from others. When that column is
                        ' DBNull, a second column's value goes into one target and the other
                        ' target is set to DBNull; otherwise the reverse happens. In both cases
                        ' one of the two targets is left DBNull.
                        If drc(ResourceStrings.LookupString(516176)) Is DBNull.Value = True Then
                            RN(ResourceStrings.LookupString(241915)) = drc(ResourceStrings.LookupString(244163))
                            RN(ResourceStrings.LookupString(511442)) = DBNull.Value
                        Else
                            RN(ResourceStrings.LookupString(511442)) = drc(ResourceStrings.LookupString(511442))
                            RN(ResourceStrings.LookupString(241915)) = DBNull.Value
                        End If

                        ' Each new row takes a value from the current address row, so the rows
                        ' built from one source row differ per address.
                        RN(ResourceStrings.LookupString(420800)) = dra(ResourceStrings.LookupString(81310))
                        RN(ResourceStrings.LookupString(218471)) = drc(ResourceStrings.LookupString(218471))
                        ADUp.Tabelle.Rows.Add(RN)

                    Next

                End If
            Next

            ' Speichern is skipped when no source row qualified.
            If ADUp.Tabelle.Rows.Count > 0 Then
                ADUp.Speichern()
            End If
            ' This closing command runs whether or not any rows were saved, keyed by the same user
            ' number.
            ADvcn.pfcSqlCmd(ResourceStrings.LookupString(603730) & WWMUser.ToString, False)


            '######################################################
            ' Serialisierung der Datenbank (Datenbankakte 6.3)
            '----------------------------------------------------

            Dim DACT As New lorreVel.DBDaten(FDB)
            Dim DAME As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim DNA As System.Reflection.AssemblyName = DAME.GetName
            Dim DV As System.Version = DNA.Version

            ' The first row of this query is edited in place. An empty result makes Rows(0) throw,
            ' and the method fails through Catch.
            DACT.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            Dim dr1117 As DataRow = DACT.Tabelle.Rows(0)
            ' One column's current value is copied into another before the next steps overwrite
            ' it, but only while that other column is still DBNull. A later run therefore keeps
            ' the value stored by the first run instead of replacing it.
            If dr1117(ResourceStrings.LookupString(356873)) Is DBNull.Value Then
                dr1117(ResourceStrings.LookupString(356873)) = dr1117(ResourceStrings.LookupString(21859))
            End If

            Dim versionn As String = DV.Major & ResourceStrings.LookupString(22237) & DV.Minor & ResourceStrings.LookupString(22237) & DV.MinorRevision

            ' The column is set to a fixed lookup string.
            DACT.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(604055)
            ' Today's date is stored as text in the current culture's short date format, so the
            ' stored text depends on the machine's regional settings.
            DACT.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now().ToShortDateString
            ' Both changes to the first row are written in one call.
            DACT.Speichern()

            ' DoEvents processes pending window messages, so the progress form can repaint before
            ' it is closed.
            Application.DoEvents()

            '##############################################################

            RunSetup = True

        Catch ex As Exception

            ' Every failure ends here, including the throw after a failed synchronization. Nothing
            ' in this method undoes commands already sent, so a second run starts from whatever
            ' state the database was left in.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            RunSetup = False

        Finally

            ' Dialog ausblenden
            '------------------
            If ProgressForm IsNot Nothing Then
                ' Runs after both success and failure; the Nothing check covers a ProgressForm
                ' that was never assigned.
                ProgressForm.Close()
            End If

        End Try

    End Function

End Module
