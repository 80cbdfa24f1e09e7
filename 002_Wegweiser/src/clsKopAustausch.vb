Imports lorreVel

''' <summary>
''' Copies plans and their parts between two database connections, or within one, through DBDaten
''' objects. HoleDaten loads a table, new rows are added to it, and Speichern writes them; generated
''' keys are read back after each save so child rows can point at their parents. KopiereSigeClassic
''' first calls ASModVergleichhoeherId, which fills the module lists with equal target modules or
''' newly numbered copies, and then translates module, hazard and measure numbers through those
''' lists while it walks the trades. SGPAltTeil1KopierenAbbruch and ClassiczuAlter record each new
''' trade key in LISGPAlt, which SGPAltTeil2KopierenAbbruch and the period step of ClassiczuAlter
''' read on the same instance. Linked texts are copied by one of several routes, chosen from
''' isDBQuellDBZiel_un_gleich and the two connection types. Every public method reports errors
''' through clsJvErr.jvErr instead of rethrowing, and rows saved before an error stay in the target.
''' </summary>
Public Class clsKopAustausch

    ''' <summary>
    ''' Source modules mapped to an equal module already in the target.
    ''' </summary>
    Public LIASModUmsetzen As New List(Of ClASModule)
    ''' <summary>
    ''' Hazard and measure pairs found while testing candidates. Only pairs from accepted
    ''' candidates move to LIASModUmsetzenDetailsOK.
    ''' </summary>
    Public LIASModUmsetzenDetailsVorlaeufig As New List(Of ClASModulDetails)
    ''' <summary>
    ''' Receives, at the end of ASModVergleichhoeherId, each preliminary entry whose target module
    ''' ended up in LIASModUmsetzen. KopiereSigeClassic searches it by source module number and
    ''' source measure number for hazards of mapped modules, and takes the target hazard number and
    ''' target measure number from the hit.
    ''' </summary>
    Public LIASModUmsetzenDetailsOK As New List(Of ClASModulDetails)
    ''' <summary>
    ''' Source modules that get a new number in the target; ASModulNrZiel -1 marks a repeat.
    ''' </summary>
    Public LIASModKopieren As New List(Of ClASModule)
    ''' <summary>
    ''' Gets one entry for each measure written while the hazards of a copied module are created in
    ''' the target. Each entry holds the new hazard number and the new measure number.
    ''' KopiereSigeClassic reads it for hazards whose measure was not mapped to an existing module.
    ''' </summary>
    Public LIASModKopierenDetails As New List(Of ClASModulDetails)
    ''' <summary>
    ''' Filled for each copied period and paired with LIGegefZiel after all trades are copied.
    ''' </summary>
    Public LIGeGefQuelle As New List(Of ItemMapping)
    ''' <summary>
    ''' Entries are added per copied period with the item number and the new period key, and Text
    ''' stays empty on this side. The pairing step after the trade loop matches them to
    ''' LIGeGefQuelle by OldItemNumber, so both lists must be complete before it runs.
    ''' </summary>
    Public LIGegefZiel As New List(Of ItemMapping)
    ''' <summary>
    ''' Module names already in the target plus names assigned during this run.
    ''' </summary>
    Public LIGleicheBez As New List(Of String)
    ''' <summary>
    ''' Appended on each module comparison; its count feeds the module message.
    ''' </summary>
    Private LIUmsetzenText As New List(Of String)
    ''' <summary>
    ''' Holds one line for each copied module that received a number: source name and content
    ''' followed by target name and content. ASModVergleichhoeherId resets and rebuilds it on each
    ''' call before it shows the module message, so text from an earlier call never leaks in.
    ''' </summary>
    Private strKopierenText As String
    ''' <summary>
    ''' Only ever appended to. Lookups take the first entry with a matching source number.
    ''' </summary>
    Private LISGPAlt As New List(Of LegacyStructureMapping)

    ''' <summary>
    ''' Creates an empty plan row of type 1 in AppGlobals.FDB. It returns the new key in
    ''' SigeZiel and the final name in nameneu. If the save fails, nameneu already holds the new
    ''' name while SigeZiel keeps its incoming value.
    ''' </summary>
    Public Sub NeuerSigeAlter(ByVal nameclassic As String, ByRef SigeZiel As Integer, ByRef nameneu As String, ByVal bVonAndererDB As Boolean)
        ' Every step runs inside this Try, so a failed query, conversion or save ends the method
        ' with a jvErr report, and no exception reaches the caller.
        Try

            ' dbs supplies the table the new row is built from, and it is also handed to
            ' BuildUniqueVersionName. The name check there therefore works on the rows this query
            ' loaded.
            Dim dbs As New DBDaten(AppGlobals.FDB)
            Dim bDaten As Boolean = dbs.HoleDaten(ResourceStrings.LookupString(34250), True, False)
            Dim drh As System.Data.DataRow
            With dbs.Tabelle
                .TableName = ResourceStrings.LookupString(61237)
                drh = dbs.Tabelle.NewRow
            End With
            ' KopiereSigeClassic writes its Sigetyp argument into this same column. This method
            ' always writes 1, and it passes the same 1 on to BuildUniqueVersionName further down.
            drh(ResourceStrings.LookupString(34072)) = 1

            ' A second reader on the same database runs the name query. This leaves dbs holding
            ' the table that the new row is later added to.
            Dim dbz As New DBDaten(AppGlobals.FDB)
            ' Doubling single quotes keeps a name with an apostrophe inside the quoted
            ' literal.
            dbz.HoleDaten(ResourceStrings.LookupString(34052) & nameclassic.Replace("'", "''") & ResourceStrings.LookupString(34118), True, False)

            ' A value of 0 lets a plan from another database keep its name. Any other value,
            ' or a copy within one database, takes a name from BuildUniqueVersionName.
            Dim zeile As Integer = CInt(dbz.Tabelle.Rows(0).Item(0).ToString)

            If bVonAndererDB And zeile = 0 Then
                ' The name is kept unchanged only on this path, so nameneu then returns exactly
                ' the name the caller passed in.
                drh(ResourceStrings.LookupString(58040)) = nameclassic
            Else
                ' The generated name is built from the table held by dbs, the name column 58040
                ' and the wanted name. The argument 1 matches the type written into column 34072
                ' above.
                drh(ResourceStrings.LookupString(58040)) = DatabaseMaintenance.BuildUniqueVersionName(dbs, ResourceStrings.LookupString(58040), nameclassic, True, 1, True)
            End If
            ' The name is read back from the row, so nameneu reflects whichever branch filled the
            ' column.
            nameneu = drh(ResourceStrings.LookupString(58040)).ToString
            ' The row joins the table only after its name is settled, so the save below writes the
            ' final name in the same pass.
            dbs.Tabelle.Rows.Add(drh)

            ' If the save throws, control jumps to the Catch before SigeZiel is assigned. That is
            ' why the caller still sees its incoming value on failure.
            dbs.Speichern("", Nothing)
            ' The key is read from the added row itself, so it does not depend on what the
            ' query at 26 loaded.
            SigeZiel = CInt(drh.Item(ResourceStrings.LookupString(34115)).ToString)
        Catch ex As Exception
            ' Nothing is rethrown. A caller can tell a failure only by comparing SigeZiel with the
            ' value it passed in.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Copies one plan row with its tree nodes, periods, hazards and measures from QuellDB into
    ''' ZielDB. ZielSigeID returns the new plan's key.
    ''' </summary>
    Public Sub KopiereSigeDirekt(ByVal QuellSigeID As Integer, ByVal name As String,
                                   ByVal QuellDB As DatenbankVerbindung, ByVal ZielDB As DatenbankVerbindung,
                                   ByVal bMitImport As Boolean, ByVal bVonAndererDB As Boolean,
                                   ByRef ZielSigeID As Integer)
        ' All steps share this one Try. An error after a save leaves the plan, tree nodes, periods
        ' and hazards written so far in ZielDB, and ZielSigeID keeps whatever was already
        ' assigned.
        Try
            Dim name_alt As String
            ' dbz and dbs read the target and dbq reads the source, matching the two connection
            ' arguments. dbz is the table the new plan row goes into.
            Dim dbz As New DBDaten(ZielDB)
            Dim dbq As New DBDaten(QuellDB)
            ' dbz holds the target table that receives the new plan row. BuildUniqueVersionName
            ' checks names against the rows of this same load.
            Dim bDaten As Boolean = dbz.HoleDaten(ResourceStrings.LookupString(34120), True, False)

            Dim drh, row As DataRow

            ' The row is created before the name check, so both branches below can fill its name
            ' column directly.
            drh = dbz.Tabelle.NewRow

            Dim dbs As New DBDaten(ZielDB)

            ' This follows the same name-check pattern as NeuerSigeAlter, but runs against ZielDB
            ' with lookup 35477. Apostrophes in the name are doubled so the name stays inside its
            ' quoted literal.
            dbs.HoleDaten(ResourceStrings.LookupString(35477) & name.Replace("'", "''") & ResourceStrings.LookupString(34118), True, False)
            ' Rows(0) must exist. An empty result throws here, before anything is written, and the
            ' Catch reports it.
            Dim zeile As Integer = CInt(dbs.Tabelle.Rows(0).Item(0).ToString)
            If bVonAndererDB And zeile = 0 Then
                drh(ResourceStrings.LookupString(35555)) = name
            Else
                ' This method fills the name through column 35555 and passes False and -1.
                ' NeuerSigeAlter and KopiereSigeClassic use column 58040 with True and a plan type
                ' instead.
                drh(ResourceStrings.LookupString(35555)) = DatabaseMaintenance.BuildUniqueVersionName(dbz, ResourceStrings.LookupString(35555), name, False, -1, True)
            End If

            ' The source plan row is loaded by QuellSigeID. Rows(0) below throws if the id has no
            ' row, and nothing has been saved at that point.
            dbq.HoleDaten(ResourceStrings.LookupString(35563) & QuellSigeID, True, False)
            row = dbq.Tabelle.Rows(0)

            ' Columns are matched by position from index 3 on, so both queries must return the
            ' same columns in the same order.
            For i As Integer = 3 To dbq.Tabelle.Columns.Count - 1
                name_alt = row(i).ToString
                ' Values are copied as objects, so a DBNull in a source column stays DBNull in the
                ' target column.
                drh(i) = row(i)
            Next

            ' The new row is added only after the name and all copied columns are set, so a single
            ' save writes the complete plan row.
            dbz.Tabelle.Rows.Add(drh)
            dbz.Speichern("", Nothing)
            ' Rows(0) is the row just added only while the query at 62 returns no rows. The
            ' same holds wherever a new key is read from Rows(0) after Speichern in this
            ' class.
            ZielSigeID = CInt(dbz.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227)).ToString)

            ' Each table gets one target reader and one source reader. They are created once and
            ' reloaded by HoleDaten inside the loops, so each holds only the rows of its latest
            ' query.
            Dim dbBaum As New DBDaten(ZielDB)
            Dim dbBaumQuell As New DBDaten(QuellDB)

            Dim dbZeitraum As New DBDaten(ZielDB)
            Dim dbZeitraumQuell As New DBDaten(QuellDB)

            Dim dbGefahr As New DBDaten(ZielDB)
            Dim dbGefahrQuell As New DBDaten(QuellDB)

            Dim dbMass As New DBDaten(ZielDB)
            Dim dbMassQuell As New DBDaten(QuellDB)

            ' Each source tree node of the plan yields one target node, then its periods with
            ' their hazards, then the node's measures, in that order.
            dbBaumQuell.HoleDaten(ResourceStrings.LookupString(35530) & QuellSigeID, True, False)
            For Each rowBaum As DataRow In dbBaumQuell.Tabelle.Rows
                ' The target node table is reloaded before every node. This keeps the Rows(0) key
                ' read after the save tied to a fresh load.
                dbBaum.HoleDaten(ResourceStrings.LookupString(35334), True, False)
                Dim drhBaum As DataRow = dbBaum.Tabelle.NewRow
                ' The new node points at the new plan. Only columns 35421 and 35766 are taken from
                ' the source node.
                drhBaum(ResourceStrings.LookupString(35415)) = ZielSigeID
                drhBaum(ResourceStrings.LookupString(35421)) = rowBaum(ResourceStrings.LookupString(35421))
                drhBaum(ResourceStrings.LookupString(35766)) = rowBaum(ResourceStrings.LookupString(35766))
                dbBaum.Tabelle.Rows.Add(drhBaum)
                dbBaum.Speichern("", Nothing)
                ' BaumZielID becomes the parent key for this node's periods and its measures
                ' further down.
                Dim BaumZielID As Integer = CInt(dbBaum.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227)).ToString)
                'Jetzt die zugehörigen Zeiträume lesen
                dbZeitraumQuell.HoleDaten(ResourceStrings.LookupString(35775) & rowBaum(ResourceStrings.LookupString(227)).ToString, True, False)
                ' Measures are copied inside this check, so a tree node without periods gets
                ' none of its measures in the target.
                If dbZeitraumQuell.AnzahlZeilen > 0 Then
                    For Each rowZeitraum As DataRow In dbZeitraumQuell.Tabelle.Rows
                        ' The period table is reloaded for each period, for the same reason as the
                        ' node table.
                        dbZeitraum.HoleDaten(ResourceStrings.LookupString(35824), True, False)
                        Dim drhZeitraum As DataRow = dbZeitraum.Tabelle.NewRow
                        ' The new period hangs under the new node, not under the source node it
                        ' came from.
                        drhZeitraum(ResourceStrings.LookupString(35647)) = BaumZielID
                        drhZeitraum(ResourceStrings.LookupString(11752)) = rowZeitraum(ResourceStrings.LookupString(11752))
                        ' The source value of column 35766 goes into target column 35625. The
                        ' other copied columns keep the same name on both sides.
                        drhZeitraum(ResourceStrings.LookupString(35625)) = rowZeitraum(ResourceStrings.LookupString(35766))
                        drhZeitraum(ResourceStrings.LookupString(49628)) = rowZeitraum(ResourceStrings.LookupString(49628))

                        dbZeitraum.Tabelle.Rows.Add(drhZeitraum)
                        dbZeitraum.Speichern("", Nothing)
                        ' idzeit is the parent key that every hazard copied next is attached to.
                        Dim idzeit As Integer = CInt(dbZeitraum.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227)).ToString)
                        '-------------------------------------------------------------
                        ' Jetzt Gefährdungen kopieren
                        '-------------------------------------------------------------
                        dbGefahr.HoleDaten(ResourceStrings.LookupString(35602), False, False)
                        ' Source hazards are selected by the source period's key in column 227. In
                        ' the target, idzeit takes the place of that key.
                        dbGefahrQuell.HoleDaten(ResourceStrings.LookupString(35686) & rowZeitraum(ResourceStrings.LookupString(227)).ToString, True, False)

                        For Each drw As DataRow In dbGefahrQuell.Tabelle.Rows
                            ' Hazard rows are added to the table loaded for this period and stay
                            ' unsaved until the loop over its hazards ends.
                            Dim drh1 As DataRow = dbGefahr.Tabelle.NewRow
                            ' The period key is set first, and the positional copy that follows
                            ' writes only columns from index 2 on.
                            drh1(ResourceStrings.LookupString(35002)) = idzeit
                            ' Columns are copied by position from index 2 on, using the
                            ' target's column count. The source query must return at least
                            ' that many columns in the same order.
                            For j As Integer = 2 To dbGefahr.Tabelle.Columns.Count - 1
                                name_alt = drw(j).ToString
                                drh1(j) = drw(j)
                            Next
                            dbGefahr.Tabelle.Rows.Add(drh1)
                        Next
                        ' One save per period covers all of that period's hazards.
                        dbGefahr.Speichern("", Nothing)
                    Next

                    '-------------------------------------------------------------
                    ' Jetzt Maßnahmen kopieren
                    '-------------------------------------------------------------
                    dbMassQuell.HoleDaten(ResourceStrings.LookupString(34965) & rowBaum(ResourceStrings.LookupString(227)).ToString, True, False)
                    ' The measure table is loaded once per node, after all of that node's periods
                    ' and hazards are saved.
                    dbMass.HoleDaten(ResourceStrings.LookupString(35036), False, False)
                    ' Measures belong to the node, not to a period. They are selected by the
                    ' source node's key in column 227.
                    For Each drwMass As DataRow In dbMassQuell.Tabelle.Rows
                        Dim drhMassneu As DataRow = dbMass.Tabelle.NewRow
                        ' Only column 40357 and the parent key are written. Every other column
                        ' keeps what NewRow gives it.
                        drhMassneu(ResourceStrings.LookupString(40357)) = drwMass(ResourceStrings.LookupString(40357))
                        drhMassneu(ResourceStrings.LookupString(34839)) = BaumZielID
                        dbMass.Tabelle.Rows.Add(drhMassneu)
                    Next
                    ' One save writes all measures of this node together.
                    dbMass.Speichern("", Nothing)
                End If
            Next

        Catch ex As Exception
            ' This is the same reporting as in NeuerSigeAlter. If the error came after the plan
            ' row was saved, ZielSigeID keeps the key already set.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Copies a plan into the newer format. It creates the target plan and, on import, maps or
    ''' copies the custom modules. For each trade it copies the measures, hazards, linked rows
    ''' and texts, then the periods. Last, it links period items and corrects hazard references.
    ''' ZielSigeID returns the new plan's key. Errors are reported through jvErr, and rows saved
    ''' before an error stay in the target.
    ''' </summary>
    Public Sub KopiereSigeClassic(ByVal QuellSigeID As Integer, ByVal name As String, ByVal QuellDB As DatenbankVerbindung, ByVal ZielDB As DatenbankVerbindung, ByVal bMitImport As Boolean, ByVal bVonAndererDB As Boolean, ByRef ZielSigeID As Integer, ByVal Sigetyp As Integer)

        My.Forms.frmMain.Cursor = Cursors.WaitCursor

        ' iKorr is declared outside the Try and counts trades in the main loop. The correction
        ' pass resets it, so its debug lines number the hazard rows from 1.
        Dim iKorr As Integer = 0
        Try
            ' hinw stays empty unless a measure without hazards is met. It is appended unchanged
            ' at the end of the final message.
            Dim hinw As String = ""
            Dim steu As Integer = 0
            Dim bUmgesetzt As Boolean
            ' anzGewerke counts the trades written and goes into the final message.
            Dim anzGewerke As Integer = 0
            Dim sigebaumQuell As String = ""
            Dim idSiGeFaGewGef_erster As Integer = 0
            Dim dr As DataRow
            ' dbzielSige receives the new plan row. dr keeps a reference to that row, so the final
            ' message can read the name that was actually chosen.
            Dim dbzielSige As New DBDaten(ZielDB)
            ' bHinweis turns True once any copied hazard has a row for lookup 36735. It then adds
            ' lookup 94589 to the final message.
            Dim bHinweis As Boolean = False
            Dim dbQSigeBaum As New DBDaten(QuellDB)
            ' Keys and values are the text of column 60524 for source and target hazards. The
            ' correction pass therefore looks values up by their string form.
            Dim Mmfehlt As New Dictionary(Of String, String)
            ' dbs is used only for the name check, so the plan table in dbzielSige is not replaced
            ' by that query.
            Dim dbs As New DBDaten(ZielDB)

            ' Loads the source plan's tree rows. Here they serve only to test whether the plan has
            ' any content at all.
            dbQSigeBaum.HoleDaten(ResourceStrings.LookupString(34830) & QuellSigeID, True, False)

            ' The method stops before a target plan is created, so an empty source leaves the
            ' target unchanged.
            If dbQSigeBaum.Tabelle.Rows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(34911))
                Exit Sub
            End If
            '----------------------------------------
            'Nimmt die Id der Kopierten Sige
            '----------------------------------------
            dbzielSige.HoleDaten(ResourceStrings.LookupString(34250), True, False)

            ' The plan row is built with the type given by the caller rather than a fixed value.
            dr = dbzielSige.Tabelle.NewRow
            ' The same Sigetyp is passed on to BuildUniqueVersionName below, together with the
            ' name column 58040.
            dr(ResourceStrings.LookupString(34072)) = Sigetyp

            ' The name query runs on its own reader, so dbzielSige keeps the plan table.
            ' Apostrophes in the name are doubled to keep it inside its literal.
            dbs.HoleDaten(ResourceStrings.LookupString(34052) & name.Replace("'", "''") & ResourceStrings.LookupString(34118), True, False)
            ' Rows(0) must exist. An empty result throws into the outer Catch before the plan row
            ' is saved, and the target stays unchanged.
            Dim zeile As Integer = CInt(dbs.Tabelle.Rows(0).Item(0).ToString)

            If bVonAndererDB And zeile = 0 Then
                dr(ResourceStrings.LookupString(58040)) = name
            Else
                dr(ResourceStrings.LookupString(58040)) = DatabaseMaintenance.BuildUniqueVersionName(dbzielSige, ResourceStrings.LookupString(58040), name, True, Sigetyp, True)
            End If

            dbzielSige.Tabelle.Rows.Add(dr)
            ' After this save the plan exists in ZielDB. Any later error leaves it there together
            ' with whatever was copied before the error.
            dbzielSige.Speichern("", Nothing)
            ' Rows(0) is the new plan only while the query at 194 loads no rows.
            ZielSigeID = CInt(dbzielSige.Tabelle.Rows(0).Item(ResourceStrings.LookupString(34115)).ToString)

            ' These lists are fields, so without clearing, entries from an earlier call on
            ' this instance would take part in the number lookups below.
            LIASModUmsetzen.Clear()
            LIASModUmsetzenDetailsVorlaeufig.Clear()
            LIASModUmsetzenDetailsOK.Clear()
            LIASModKopieren.Clear()
            LIASModKopierenDetails.Clear()
            LIGeGefQuelle.Clear()
            LIGegefZiel.Clear()
            LIGleicheBez.Clear()
            LIUmsetzenText.Clear()

            ' This must run before the trade loop. The measures and hazards copied there look
            ' up their target module, hazard and measure numbers in the lists it fills, and it
            ' also creates the new modules in the target.
            If bMitImport Then
                ' ASModVergleichhoeherId catches its own errors and returns normally. The trade
                ' loop then still runs with whatever the module lists hold at that point.
                ASModVergleichhoeherId(QuellDB, ZielDB, QuellSigeID)
            End If

            If bMitImport Then
                ' sigebaumQuell is used only in the final message.
                sigebaumQuell = ResourceStrings.LookupString(35207)
            Else
                sigebaumQuell = ResourceStrings.LookupString(35200)
            End If

            Dim dbQindize As New DBDaten(QuellDB)
            ' Each row of this trade list produces one target trade, then its measures and
            ' hazards, then its periods. The period items are linked only after the whole list is
            ' done.
            dbQindize.HoleDaten(ResourceStrings.LookupString(35314) & QuellSigeID & ResourceStrings.LookupString(35266), True, False)

            Dim dbQmass As New DBDaten(QuellDB)
            Dim dbZmass As New DBDaten(ZielDB)
            ' dbZmass and dbZFaGew are loaded once before the loop and collect every new measure
            ' and trade row of the run. Each row is saved right after it is added.
            dbZmass.HoleDaten(ResourceStrings.LookupString(35135), True, False)

            Dim drZielFaGew As DataRow
            Dim dbZFaGew As New DBDaten(ZielDB)
            dbZFaGew.HoleDaten(ResourceStrings.LookupString(35074), True, False)

            ' dbQGef only tests whether hazards exist and dbQGef1 loads them for copying. dbZGef
            ' is reloaded per hazard and later reused for the correction pass.
            Dim dbQGef As New DBDaten(QuellDB)
            Dim dbQGef1 As New DBDaten(QuellDB)
            Dim dbZGef As New DBDaten(ZielDB)
            ' dbQZeit is reused for the item rows of every period of every trade.
            Dim dbQZeit As New DBDaten(QuellDB)

            iKorr = 0
            For Each drSigeBaum As DataRow In dbQindize.Tabelle.Rows
                iKorr = iKorr + 1

                ' The new trade points at the new plan. It keeps the source values of columns
                ' 45162, 9775, 40857 and 53149.
                drZielFaGew = dbZFaGew.Tabelle.NewRow
                drZielFaGew(ResourceStrings.LookupString(35154)) = ZielSigeID
                drZielFaGew(ResourceStrings.LookupString(45162)) = drSigeBaum(ResourceStrings.LookupString(45162))
                drZielFaGew(ResourceStrings.LookupString(9775)) = drSigeBaum(ResourceStrings.LookupString(9775))
                drZielFaGew(ResourceStrings.LookupString(40857)) = drSigeBaum(ResourceStrings.LookupString(40857))
                drZielFaGew(ResourceStrings.LookupString(53149)) = drSigeBaum(ResourceStrings.LookupString(53149))
                dbZFaGew.Tabelle.Rows.Add(drZielFaGew)
                ' The trade is saved at once so its generated key can be read from drZielFaGew by
                ' this trade's measures, hazards and periods.
                dbZFaGew.Speichern("", Nothing)

                ' The source measures are selected by the source trade's column 44659, built into
                ' the query between lookups 35143 and 36512.
                dbQmass.HoleDaten(ResourceStrings.LookupString(35143) & drSigeBaum(ResourceStrings.LookupString(44659)).ToString & ResourceStrings.LookupString(36512), True, False)

                For Each drQMass As DataRow In dbQmass.Tabelle.Rows
                    dbQGef.HoleDaten(ResourceStrings.LookupString(36506) & drQMass(ResourceStrings.LookupString(36576)).ToString, True, False)
                    ' A measure without hazards is not copied. hinw then adds one note to the
                    ' final message, however many measures are skipped.
                    If dbQGef.AnzahlZeilen = 0 Then
                        hinw = ResourceStrings.LookupString(36564)
                    Else
                        ' bUmgesetzt records whether the measure's module was mapped to an
                        ' existing module. The hazard step uses it to pick which details list to
                        ' search.
                        bUmgesetzt = False
                        Dim drZielMass As DataRow = dbZmass.Tabelle.NewRow
                        ' Uses the key of the new trade row, which must be filled into
                        ' drZFaGew by the save above.
                        drZielMass(ResourceStrings.LookupString(44659)) = drZielFaGew(ResourceStrings.LookupString(37166))
                        If bMitImport Then
                            ' Module numbers above 100000 must be translated: first to an
                            ' equal module already in the target, otherwise to the number
                            ' given to the copy. A measure on module 100003 whose copy got
                            ' 100007 is written with 100007. Numbers up to 100000 are kept. If
                            ' neither list holds the measure, the module column stays unset.
                            If CInt(drQMass(ResourceStrings.LookupString(36467)).ToString) > 100000 Then
                                For i As Integer = 0 To LIASModUmsetzen.Count - 1
                                    ' The module lists are keyed by the source measure row in
                                    ' column 36576, not by module number, because
                                    ' ASModVergleichhoeherId records one entry per measure.
                                    If LIASModUmsetzen(i).BstGewModNrQuelle = CLng(drQMass(ResourceStrings.LookupString(36576)).ToString) Then
                                        drZielMass(ResourceStrings.LookupString(40747)) = LIASModUmsetzen(i).ASModulNrZiel
                                        bUmgesetzt = True
                                        Exit For
                                    End If
                                Next
                                ' Only measures not found among the mapped modules are looked up
                                ' among the copied modules.
                                If Not bUmgesetzt Then
                                    For j As Integer = 0 To LIASModKopieren.Count - 1
                                        If LIASModKopieren(j).BstGewModNrQuelle = CInt(drQMass(ResourceStrings.LookupString(36576)).ToString) Then
                                            drZielMass(ResourceStrings.LookupString(40747)) = LIASModKopieren(j).ASModulNrZiel
                                            Exit For
                                        End If
                                    Next
                                End If
                            Else
                                drZielMass(ResourceStrings.LookupString(40747)) = drQMass(ResourceStrings.LookupString(40747))
                            End If
                        Else
                            ' Without import no number is translated. Column 36467 of the source
                            ' goes to 40747 as it is, even when it is above 100000.
                            drZielMass(ResourceStrings.LookupString(40747)) = drQMass(ResourceStrings.LookupString(36467))
                        End If
                        ' Columns 46883 and 40857 are copied unchanged, whichever branch set the
                        ' module number.
                        drZielMass(ResourceStrings.LookupString(46883)) = drQMass(ResourceStrings.LookupString(46883))
                        drZielMass(ResourceStrings.LookupString(40857)) = drQMass(ResourceStrings.LookupString(40857))
                        dbZmass.Tabelle.Rows.Add(drZielMass)
                        ' This save must come before the hazard loop, which reads the new
                        ' measure's key from drZielMass column 36576.
                        dbZmass.Speichern("", Nothing)

                        ' The query at 263 only tests whether hazards exist; this one loads
                        ' the hazards to copy.
                        dbQGef1.HoleDaten(ResourceStrings.LookupString(36506) & drQMass(ResourceStrings.LookupString(36576)).ToString & ResourceStrings.LookupString(36477), True, False)
                        ' These two readers are created per measure and reused for each hazard of
                        ' that measure.
                        Dim dbQGefGae As New DBDaten(QuellDB)
                        Dim dbZGefGae As New DBDaten(ZielDB)

                        For Each drQGef As DataRow In dbQGef1.Tabelle.Rows
                            ' The hazard table is reloaded for every hazard. This also keeps the
                            ' Rows(0) key read after the save tied to this load.
                            dbZGef.HoleDaten(ResourceStrings.LookupString(36461), True, False)
                            Dim drZGef As DataRow = dbZGef.Tabelle.NewRow
                            ' The new hazard points at the new measure, the new trade and the new
                            ' plan. It takes column 45162 from the new trade row.
                            drZGef(ResourceStrings.LookupString(36576)) = drZielMass(ResourceStrings.LookupString(36576))
                            drZGef(ResourceStrings.LookupString(44659)) = drZielFaGew(ResourceStrings.LookupString(44659))
                            drZGef(ResourceStrings.LookupString(35154)) = ZielSigeID
                            drZGef(ResourceStrings.LookupString(45162)) = drZielFaGew(ResourceStrings.LookupString(45162))
                            ' The hazard takes the measure's translated module number, so this
                            ' must come after the branch that sets it.
                            drZGef(ResourceStrings.LookupString(36467)) = drZielMass(ResourceStrings.LookupString(40747))
                            If bMitImport Then
                                If CInt(drQMass(ResourceStrings.LookupString(40747)).ToString) > 100000 Then
                                    ' The choice of details list follows the measure branch:
                                    ' mapped modules use LIASModUmsetzenDetailsOK, and copied
                                    ' modules use LIASModKopierenDetails.
                                    If bUmgesetzt Then
                                        ' These loops do not stop at a hit, so with several
                                        ' matching entries the last one sets the values. With
                                        ' no hit, both columns stay unset.
                                        For k As Integer = 0 To LIASModUmsetzenDetailsOK.Count - 1
                                            ' A hit needs the hazard's module number in column
                                            ' 36467 and its measure number in column 37965 to
                                            ' equal the recorded source values. The target hazard
                                            ' number then goes to column 57578.
                                            If LIASModUmsetzenDetailsOK(k).ASModulNrQuelle = CLng(drQGef(ResourceStrings.LookupString(36467)).ToString) And LIASModUmsetzenDetailsOK(k).ASMassNrQuelle = CInt(drQGef(ResourceStrings.LookupString(37965)).ToString) Then
                                                drZGef(ResourceStrings.LookupString(57578)) = LIASModUmsetzenDetailsOK(k).TargetItemNumber
                                                drZGef(ResourceStrings.LookupString(37965)) = LIASModUmsetzenDetailsOK(k).ASMassNrZiel
                                            End If
                                        Next
                                    Else
                                        ' Entries of LIASModKopierenDetails are written once per
                                        ' measure of a copied module, so a hit supplies both the
                                        ' new hazard number and the new measure number.
                                        For k As Integer = 0 To LIASModKopierenDetails.Count - 1
                                            If LIASModKopierenDetails(k).ASModulNrQuelle = CLng(drQGef(ResourceStrings.LookupString(40747)).ToString) And LIASModKopierenDetails(k).ASMassNrQuelle = CLng(drQGef(ResourceStrings.LookupString(36789)).ToString) Then
                                                drZGef(ResourceStrings.LookupString(57578)) = LIASModKopierenDetails(k).TargetItemNumber
                                                drZGef(ResourceStrings.LookupString(37965)) = LIASModKopierenDetails(k).ASMassNrZiel
                                            End If
                                        Next
                                    End If
                                Else
                                    ' Module numbers up to 100000 need no translation. The hazard
                                    ' number is taken from source column 36796 and the measure
                                    ' number from 37965.
                                    drZGef(ResourceStrings.LookupString(57578)) = drQGef(ResourceStrings.LookupString(36796))
                                    drZGef(ResourceStrings.LookupString(37965)) = drQGef(ResourceStrings.LookupString(37965))
                                End If
                            Else
                                Dim gefNrAlt As Object = drQGef(ResourceStrings.LookupString(36796))
                                ' Without import, the hazard and measure numbers are copied from
                                ' the source columns of the same names.
                                drZGef(ResourceStrings.LookupString(57578)) = drQGef(ResourceStrings.LookupString(57578))
                                drZGef(ResourceStrings.LookupString(37965)) = drQGef(ResourceStrings.LookupString(37965))
                            End If
                            ' The remaining columns are copied unchanged in every branch.
                            drZGef(ResourceStrings.LookupString(37999)) = drQGef(ResourceStrings.LookupString(37999))
                            drZGef(ResourceStrings.LookupString(37973)) = drQGef(ResourceStrings.LookupString(37973))
                            drZGef(ResourceStrings.LookupString(37978)) = drQGef(ResourceStrings.LookupString(37978))
                            drZGef(ResourceStrings.LookupString(36774)) = drQGef(ResourceStrings.LookupString(36774))
                            drZGef(ResourceStrings.LookupString(36779)) = drQGef(ResourceStrings.LookupString(36779))
                            drZGef(ResourceStrings.LookupString(36754)) = drQGef(ResourceStrings.LookupString(36754))
                            drZGef(ResourceStrings.LookupString(36761)) = drQGef(ResourceStrings.LookupString(36761))
                            drZGef(ResourceStrings.LookupString(36749)) = drQGef(ResourceStrings.LookupString(36749))
                            drZGef(ResourceStrings.LookupString(36853)) = drQGef(ResourceStrings.LookupString(36853))
                            drZGef(ResourceStrings.LookupString(2688)) = drQGef(ResourceStrings.LookupString(2688))
                            drZGef(ResourceStrings.LookupString(40836)) = drQGef(ResourceStrings.LookupString(40836))
                            ' Column 40940 gets the source's 36836 value. The correction pass
                            ' after the loop only touches rows whose 40940 is filled.
                            drZGef(ResourceStrings.LookupString(40940)) = drQGef(ResourceStrings.LookupString(36836))
                            dbZGef.Tabelle.Rows.Add(drZGef)
                            ' Each hazard is saved on its own, because its key is needed for
                            ' Mmfehlt, the linked rows and the text statements below.
                            dbZGef.Speichern("", Nothing)

                            ' Mmfehlt maps a source hazard id to its new id, but only for
                            ' hazards where both columns are empty. Add throws on a repeated
                            ' key, which ends the whole copy in the outer Catch.
                            If drQGef(ResourceStrings.LookupString(36843)) Is DBNull.Value And drQGef(ResourceStrings.LookupString(36836)) Is DBNull.Value Then
                                Mmfehlt.Add(drQGef(ResourceStrings.LookupString(60524)).ToString, drZGef(ResourceStrings.LookupString(60524)).ToString)
                            End If

                            ' Rows(0) is the new hazard only while the query at 303 loads no
                            ' rows.
                            Dim idSiGeFaGewGef As Integer = CInt(dbZGef.Tabelle.Rows(0).Item(ResourceStrings.LookupString(60524)).ToString)

                            ' The first hazard id written in this run anchors the correction
                            ' query further down. It stays 0 when no hazard was copied.
                            If idSiGeFaGewGef_erster = 0 Then
                                idSiGeFaGewGef_erster = idSiGeFaGewGef
                            End If

                            ' Linked rows of the source hazard are selected by its key in column
                            ' 60524, built into the query between lookups 36818 and 36657.
                            dbQGefGae.HoleDaten(ResourceStrings.LookupString(36818) & drQGef(ResourceStrings.LookupString(60524)).ToString & ResourceStrings.LookupString(36657), True, False)
                            If dbQGefGae.AnzahlZeilen > 0 Then
                                ' The target table is loaded only when there is something to copy.
                                ' One save then writes all linked rows of this hazard.
                                dbZGefGae.HoleDaten(ResourceStrings.LookupString(36648), False, False)
                                For Each drQGefGae As DataRow In dbQGefGae.Tabelle.Rows
                                    Dim drZGefGae As DataRow = dbZGefGae.Tabelle.NewRow
                                    ' Columns are copied by position from column 1; column 0
                                    ' is left to the target. Column 36725 is then pointed at
                                    ' the new hazard.
                                    For n As Integer = 1 To dbZGefGae.Tabelle.Columns.Count - 1
                                        drZGefGae(n) = drQGefGae(n)
                                    Next
                                    ' Without this assignment the copied rows would still carry
                                    ' the source hazard's value in column 36725.
                                    drZGefGae(ResourceStrings.LookupString(36725)) = idSiGeFaGewGef
                                    dbZGefGae.Tabelle.Rows.Add(drZGefGae)
                                Next
                                dbZGefGae.Speichern("", Nothing)
                            End If

                            ' The check is recomputed for each hazard. Its result depends only on
                            ' the two connections, not on the hazard.
                            Dim bAndereDB As Boolean = isDBQuellDBZiel_un_gleich(QuellDB, ZielDB)
                            If Not bHinweis Then
                                ' dbQSigeBaum is reused here, since its plan-tree rows were
                                ' only needed for the emptiness check. Once one hazard has a
                                ' matching row, the check stops and the final message gets the
                                ' extra note.
                                dbQSigeBaum.HoleDaten(ResourceStrings.LookupString(36735) & drQGef(ResourceStrings.LookupString(37955)).ToString, True, False)
                                If dbQSigeBaum.AnzahlZeilen > 0 Then bHinweis = True
                            End If

                            ' Linked texts are copied in one of four ways. Within one
                            ' database, statements run in the target. Two type-33196
                            ' connections use statements naming the source server and
                            ' database. One connection of each type copies row by row through
                            ' two DataTables. Two type-36317 connections read the source and
                            ' write each row with its own statement. Any other pairing of
                            ' types copies nothing here.
                            If bAndereDB Then
                                If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                                    ' These three statements start with lookups 36696, 35873 and
                                    ' 36278, the same three as in the same-database branch. Here
                                    ' the source server and database are named between the new and
                                    ' old 37955 values.
                                    dbZGef.pfcSqlCmd(ResourceStrings.LookupString(36696) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(35981) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(36039) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                                    dbZGef.pfcSqlCmd(ResourceStrings.LookupString(35873) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(35954) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(35945) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                                    dbZGef.pfcSqlCmd(ResourceStrings.LookupString(36278) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(36248) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(36350) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                                End If
                                If (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317)) Or (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196)) Then
                                    ' The source query carries the new hazard's 37955 value, so
                                    ' the returned rows can be written to the target without
                                    ' changing their keys.
                                    Dim dbQTemp As New DBDaten(QuellDB)
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36313) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(36289) & drQGef(ResourceStrings.LookupString(37955)).ToString, False, False)
                                    Dim dbZTemp As New DBDaten(ZielDB)
                                    dbZTemp.HoleDaten(ResourceStrings.LookupString(36212), False, False)
                                    Dim drZTemp As DataRow
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        drZTemp = dbZTemp.Tabelle.NewRow
                                        ' Column 60524 is copied from the read row, and it is the
                                        ' only key the target row gets.
                                        drZTemp(ResourceStrings.LookupString(60524)) = drQTemp(ResourceStrings.LookupString(60524))
                                        drZTemp(ResourceStrings.LookupString(40437)) = drQTemp(ResourceStrings.LookupString(40437))
                                        drZTemp(ResourceStrings.LookupString(40442)) = drQTemp(ResourceStrings.LookupString(40442))
                                        drZTemp(ResourceStrings.LookupString(40417)) = drQTemp(ResourceStrings.LookupString(40417))
                                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                                    Next
                                    ' Each of the three tables is saved before the next query
                                    ' reloads dbQTemp and dbZTemp.
                                    dbZTemp.Speichern("", Nothing)
                                    ' This is the second of three tables, with lookup 36170 in the
                                    ' source query and lookup 94873 for the target.
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(36170) & drQGef(ResourceStrings.LookupString(37955)).ToString, False, False)
                                    dbZTemp.HoleDaten(ResourceStrings.LookupString(94873), False, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        drZTemp = dbZTemp.Tabelle.NewRow
                                        drZTemp(ResourceStrings.LookupString(60524)) = drQTemp(ResourceStrings.LookupString(60524))
                                        drZTemp(ResourceStrings.LookupString(40063)) = drQTemp(ResourceStrings.LookupString(40063))
                                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                                    Next
                                    dbZTemp.Speichern("", Nothing)
                                    ' This is the third table, built the same way with lookup
                                    ' 94945 in the query and lookup 94769 for the target.
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(94945) & drQGef(ResourceStrings.LookupString(37955)).ToString, False, False)
                                    dbZTemp.HoleDaten(ResourceStrings.LookupString(94769), False, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        drZTemp = dbZTemp.Tabelle.NewRow
                                        drZTemp(ResourceStrings.LookupString(60524)) = drQTemp(ResourceStrings.LookupString(60524))
                                        drZTemp(ResourceStrings.LookupString(94746)) = drQTemp(ResourceStrings.LookupString(94746))
                                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                                    Next
                                    dbZTemp.Speichern("", Nothing)
                                End If
                                If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                                    Dim dbQText As New DBDaten(QuellDB)
                                    ' Each read row carries in column 0 the value the statement
                                    ' writes first, followed by three values in text form.
                                    dbQText.HoleDaten(ResourceStrings.LookupString(36162) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(94723) & drQGef(ResourceStrings.LookupString(37955)).ToString, True, False)
                                    For Each drQText As DataRow In dbQText.Tabelle.Rows
                                        Dim strWert1, strWert2, strWert3 As String
                                        If drQText(1) Is DBNull.Value Then
                                            strWert1 = ResourceStrings.LookupString(95157)
                                        Else
                                            ' Only the first 10 characters of the text form are
                                            ' kept. A shorter non-null value throws
                                            ' ArgumentOutOfRangeException and ends the copy in
                                            ' the outer Catch.
                                            strWert1 = ResourceStrings.LookupString(22239) & drQText(1).ToString.Substring(0, 10) & ResourceStrings.LookupString(22239)
                                        End If
                                        If drQText(2) Is DBNull.Value Then
                                            strWert2 = ResourceStrings.LookupString(95157)
                                        Else
                                            strWert2 = ResourceStrings.LookupString(22239) & drQText(2).ToString.Substring(0, 10) & ResourceStrings.LookupString(22239)
                                        End If
                                        If drQText(3) Is DBNull.Value Then
                                            strWert3 = ResourceStrings.LookupString(95157)
                                        Else
                                            ' Doubling single quotes keeps the text inside its
                                            ' quoted literal.
                                            strWert3 = ResourceStrings.LookupString(22239) & drQText(3).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                                        End If
                                        ' Values are joined with lookup 19217 and closed with
                                        ' lookup 54824. A null value becomes lookup 95157 without
                                        ' quotes.
                                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(95152) & drQText(0).ToString & ResourceStrings.LookupString(19217) & strWert1 & ResourceStrings.LookupString(19217) & strWert2 & ResourceStrings.LookupString(19217) & strWert3 & ResourceStrings.LookupString(54824), False)
                                    Next
                                    ' The second and third tables are written with two columns per
                                    ' row and one statement per row.
                                    dbQText.HoleDaten(ResourceStrings.LookupString(36162) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(95204) & drQGef(ResourceStrings.LookupString(37955)).ToString, True, False)
                                    For Each drQText As DataRow In dbQText.Tabelle.Rows
                                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(95026) & drQText(0).ToString & ResourceStrings.LookupString(19217) & drQText(1).ToString & ResourceStrings.LookupString(54824), False)
                                    Next
                                    dbQText.HoleDaten(ResourceStrings.LookupString(36162) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(94978) & drQGef(ResourceStrings.LookupString(37955)).ToString, True, False)
                                    For Each drQText As DataRow In dbQText.Tabelle.Rows
                                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(95057) & drQText(0).ToString & ResourceStrings.LookupString(19217) & drQText(1).ToString & ResourceStrings.LookupString(54824), False)
                                    Next
                                End If
                            Else
                                ' Within one database, the three statements run once in the target
                                ' connection and copy the texts from the old 37955 value to the
                                ' new one.
                                dbZGef.pfcSqlCmd(ResourceStrings.LookupString(36696) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(94723) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                                dbZGef.pfcSqlCmd(ResourceStrings.LookupString(35873) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(95204) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                                dbZGef.pfcSqlCmd(ResourceStrings.LookupString(36278) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(94370) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                            End If
                            ' steu counts copied hazards for the final message.
                            steu = steu + 1
                        Next
                    End If
                Next

                '-----------------------------------------------------------------------------
                'Nimmt die Zeiträume
                '-----------------------------------------------------------------------------
                Dim dbQZeit2 As New DBDaten(QuellDB)
                Dim dbZZeit2 As New DBDaten(ZielDB)
                ' Periods are selected by the source trade's column 44659, the same key used for
                ' the measures.
                dbQZeit2.HoleDaten(ResourceStrings.LookupString(37337) & drSigeBaum(ResourceStrings.LookupString(44659)).ToString, True, False)
                ' The period table is loaded once per trade, and each added period is saved on its
                ' own below.
                dbZZeit2.HoleDaten(ResourceStrings.LookupString(94449), True, False)

                For Each drQZeit As DataRow In dbQZeit2.Tabelle.Rows
                    Dim drZZeit As DataRow = dbZZeit2.Tabelle.NewRow
                    ' The period points at the new trade through column 37166, filled from the
                    ' trade's column 44659.
                    drZZeit(ResourceStrings.LookupString(37166)) = drZielFaGew(ResourceStrings.LookupString(44659))
                    drZZeit(ResourceStrings.LookupString(44623)) = drQZeit(ResourceStrings.LookupString(44623))
                    drZZeit(ResourceStrings.LookupString(44981)) = drQZeit(ResourceStrings.LookupString(44981))
                    ' Source column 94401 feeds target column 44967. The other two columns keep
                    ' their names.
                    drZZeit(ResourceStrings.LookupString(44967)) = drQZeit(ResourceStrings.LookupString(94401))
                    dbZZeit2.Tabelle.Rows.Add(drZZeit)
                    ' Each period is saved on its own because its new key is needed just below
                    ' for the mappings.
                    dbZZeit2.Speichern("", Nothing)

                    ' The items of this source period are selected by its column 44974.
                    dbQZeit.HoleDaten(ResourceStrings.LookupString(94408) & drQZeit(ResourceStrings.LookupString(44974)).ToString, True, False)
                    For Each drGeGefQ As DataRow In dbQZeit.Tabelle.Rows
                        Dim GeGefQ As New ItemMapping
                        ' OldItemNumber comes from column 37623. It is the value the pairing step
                        ' matches on.
                        GeGefQ.OldItemNumber = CInt(drGeGefQ(ResourceStrings.LookupString(37623)).ToString)
                        ' NewTimeNumber holds the new target period key, read back after the
                        ' save.
                        GeGefQ.NewTimeNumber = CInt(drZZeit(ResourceStrings.LookupString(44974)).ToString)
                        ' Text is taken only on this side, so every link row gets its text from
                        ' the LIGeGefQuelle entry.
                        GeGefQ.Text = drGeGefQ(ResourceStrings.LookupString(94215)).ToString
                        LIGeGefQuelle.Add(GeGefQ)
                    Next

                    Dim dbQGeGefZ As New DBDaten(QuellDB)
                    ' A second query for the same period fills LIGegefZiel with the same kind of
                    ' pairs, but without text.
                    dbQGeGefZ.HoleDaten(ResourceStrings.LookupString(37615) & drQZeit(ResourceStrings.LookupString(44974)).ToString, True, False)
                    For Each drGeGefZ As DataRow In dbQGeGefZ.Tabelle.Rows
                        Dim GeGefZ As New ItemMapping
                        GeGefZ.OldItemNumber = CInt(drGeGefZ(ResourceStrings.LookupString(37623)).ToString)
                        GeGefZ.NewTimeNumber = CInt(drZZeit(ResourceStrings.LookupString(44974)).ToString)
                        LIGegefZiel.Add(GeGefZ)
                    Next
                Next
                ' The counter goes up once per trade row, whether or not that trade had any
                ' measures.
                anzGewerke = anzGewerke + 1
            Next

            Dim dbZGeGef As New DBDaten(ZielDB)
            ' The link table is loaded once. All pairs are added to it and saved together.
            dbZGeGef.HoleDaten(ResourceStrings.LookupString(94218), False, False)

            ' Pairing runs only after every trade is copied, because both lists collect
            ' entries from all trades. Each LIGeGefQuelle entry links to the first LIGegefZiel
            ' entry with the same OldItemNumber; an entry with no match writes nothing.
            ' Example: (item 7, period 12, text) and (item 7, period 15) give one row linking
            ' periods 12 and 15 with that text.
            For i As Integer = 0 To LIGeGefQuelle.Count - 1
                For j As Integer = 0 To LIGegefZiel.Count - 1
                    If LIGeGefQuelle.Item(i).OldItemNumber = LIGegefZiel.Item(j).OldItemNumber Then
                        Dim drX1 As DataRow = dbZGeGef.Tabelle.NewRow
                        ' The first period key comes from the LIGeGefQuelle entry, and the second
                        ' from the matching LIGegefZiel entry.
                        drX1(ResourceStrings.LookupString(94298)) = LIGeGefQuelle(i).NewTimeNumber
                        drX1(ResourceStrings.LookupString(37628)) = LIGeGefQuelle(i).Text
                        drX1(ResourceStrings.LookupString(94282)) = LIGegefZiel(j).NewTimeNumber
                        dbZGeGef.Tabelle.Rows.Add(drX1)
                        Exit For
                    End If
                Next
            Next
            ' A single save writes every link row of the run.
            dbZGeGef.Speichern("", Nothing)

            ' This correction pass runs after all hazards exist, so Mmfehlt holds every
            ' recorded id. A value with no entry raises KeyNotFoundException, which is only
            ' printed to the debug output. That row keeps its value and the other rows are
            ' still saved.
            dbZGef.HoleDaten(ResourceStrings.LookupString(94652) & idSiGeFaGewGef_erster, False, False)
            iKorr = 0
            ' Rows are visited in load order, and iKorr numbers them for the debug text.
            For Each drZGefKorr As DataRow In dbZGef.Tabelle.Rows
                iKorr = iKorr + 1
                ' Rows with an empty column 40940 are left exactly as they are.
                If Not (drZGefKorr(ResourceStrings.LookupString(40940)) Is DBNull.Value) Then
                    Try
                        ' Example: a row whose column 36836 holds 512, where Mmfehlt maps "512" to
                        ' "9034", gets 9034. A row holding 777 with no key "777" keeps 777.
                        drZGefKorr(ResourceStrings.LookupString(36836)) = Mmfehlt(drZGefKorr(ResourceStrings.LookupString(36836)).ToString)
                    Catch exFehlt As Exception
                        Debug.Print(ResourceStrings.LookupString(94596) & iKorr & ResourceStrings.LookupString(94719) & drZGefKorr(ResourceStrings.LookupString(36836)).ToString & ResourceStrings.LookupString(94715))
                    End Try
                End If
            Next
            ' One save writes all corrected rows, including the rows that come after a failed
            ' lookup.
            dbZGef.Speichern("", Nothing)

            ' The message names the source kind, the final plan name read back from dr, the hazard
            ' count steu, the trade count and hinw.
            Dim ergeb As String = ResourceStrings.LookupString(94674) & sigebaumQuell & ResourceStrings.LookupString(94685) & dr(ResourceStrings.LookupString(58040)).ToString & ResourceStrings.LookupString(94668) & steu & ResourceStrings.LookupString(94504) & anzGewerke & ResourceStrings.LookupString(94471) & hinw
            If bHinweis Then
                ergeb &= ResourceStrings.LookupString(94589)
            End If

            ' This is reached only when everything above ran without an error reaching the outer
            ' Catch.
            MsgBox(ergeb, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

        Catch ex As Exception
            ' The error is reported without a rethrow. ZielSigeID keeps the key already set if the
            ' plan row had been saved.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Finally also runs after the Exit Sub at 189 and after errors handled above, so
            ' the cursor is restored on those paths too.
            My.Forms.frmMain.Cursor = Cursors.Default
        End Try

    End Sub

#Region "private Methoden"

    ''' <summary>
    ''' Returns True when source and target are different databases. Only the source's type
    ''' decides what is compared: DataSource for type 36317, the database name for any other
    ''' type. String.Equals compares ordinally, so names that differ only in case count as
    ''' different.
    ''' </summary>
    Private Function isDBQuellDBZiel_un_gleich(ByVal DBQuell As DatenbankVerbindung, ByVal DBZiel As DatenbankVerbindung) As Boolean
        ' The result starts as False and is set only when the compared property differs.
        Dim _isDBQuellDBZiel_un_gleich As Boolean = False

        If (DBQuell.DBType.ToUpper = ResourceStrings.LookupString(36317)) Then
            If (Not String.Equals(DBQuell.Verbindung.DataSource, DBZiel.Verbindung.DataSource)) Then
                _isDBQuellDBZiel_un_gleich = True
            End If
        Else
            If (Not String.Equals(DBQuell.Verbindung.Database, DBZiel.Verbindung.Database)) Then
                _isDBQuellDBZiel_un_gleich = True
            End If
        End If

        ' A True result sends the callers into their cross-database branches. False makes them run
        ' the text statements once in the target connection.
        Return _isDBQuellDBZiel_un_gleich
    End Function


    ''' <summary>
    ''' Decides, for each custom module used by the source plan, whether an equal module already
    ''' exists in the target (LIASModUmsetzen, with per-hazard details) or must be copied
    ''' (LIASModKopieren). A candidate counts as equal only if every source hazard finds a
    ''' target hazard with the same text and matching measure lists. It then numbers, names and
    ''' creates the copies in the target, records their hazard and measure numbers, and tells
    ''' the user.
    ''' </summary>
    Private Sub ASModVergleichhoeherId(ByVal QuellDB As DatenbankVerbindung, ByVal ZielDB As DatenbankVerbindung, ByVal QuellSigeID As Integer)
        Try
            ' gefunden holds the result of the current comparison: per source hazard inside the
            ' loops, and per candidate module after them.
            Dim gefunden As Boolean
            ' The five flags are reset for each text match, and any one set to True rejects that
            ' target hazard.
            Dim gefUngleich As Boolean = False
            Dim bezUngleich As Boolean = False
            Dim massUngleich As Boolean = False
            Dim maUngleich As Boolean = False
            Dim textUngleich As Boolean = False
            ' vorhanden is recomputed before each new details entry is written.
            Dim vorhanden As Boolean = False

            Dim dbQMassList As New DBDaten(QuellDB)
            ' Each row of this list is one measure of the source plan. Its column 40747 names the
            ' module, and column 36576 identifies the row.
            dbQMassList.HoleDaten(ResourceStrings.LookupString(95928) & QuellSigeID & ResourceStrings.LookupString(95977), True, False)

            For Each drQMass As DataRow In dbQMassList.Tabelle.Rows
                ' gefunden is reset per measure, so the result for one measure never carries over
                ' to the next.
                gefunden = False
                Dim dbQModul As New DBDaten(QuellDB)
                ' The source module is read by the measure's module number.
                dbQModul.HoleDaten(ResourceStrings.LookupString(95948) & drQMass(ResourceStrings.LookupString(40747)).ToString, True, False)
                Dim anzModul As Integer = dbQModul.AnzahlZeilen
                ' A measure whose module number has no row in the source module table is added
                ' to neither list.
                If anzModul <> 0 Then
                    ' Only the first module row is used, even if the query returns more.
                    Dim drQModul As DataRow = dbQModul.Tabelle.Rows(0)
                    Dim dbZModul As New DBDaten(ZielDB)
                    ' Candidates are target modules whose content matches the source module's
                    ' column 58310 value, so modules with other content are never compared.
                    dbZModul.HoleDaten(ResourceStrings.LookupString(95762) & drQModul(ResourceStrings.LookupString(58310)).ToString & ResourceStrings.LookupString(95865), True, False)

                    For Each drZModul As DataRow In dbZModul.Tabelle.Rows
                        Dim dbQModGef As New DBDaten(QuellDB)
                        ' The source hazards are reloaded for every candidate, and the result is
                        ' the same each time.
                        dbQModGef.HoleDaten(ResourceStrings.LookupString(95827) & drQModul(ResourceStrings.LookupString(47103)).ToString, True, False)

                        ' Each candidate target module is compared hazard by hazard. If the
                        ' source module has no hazards, gefunden stays False from above and
                        ' the module is always copied, never mapped.
                        For Each drQModGef As DataRow In dbQModGef.Tabelle.Rows
                            ' gefunden is reset per source hazard. It turns True only when some
                            ' target hazard passes all tests.
                            gefunden = False
                            Dim dbZModGef As New DBDaten(ZielDB)
                            ' Loads the target hazards of the candidate module, which are searched
                            ' for a partner.
                            dbZModGef.HoleDaten(ResourceStrings.LookupString(95827) & drZModul(ResourceStrings.LookupString(47103)).ToString, True, False)

                            For Each drZModGef As DataRow In dbZModGef.Tabelle.Rows
                                ' Hazards pair up only on equal text, compared ordinally and
                                ' case-sensitively.
                                If String.Equals(drQModGef(ResourceStrings.LookupString(58316)).ToString, drZModGef(ResourceStrings.LookupString(58316)).ToString) Then
                                    gefUngleich = False
                                    bezUngleich = False
                                    massUngleich = False
                                    maUngleich = False
                                    textUngleich = False
                                    Dim dbQGefMass As New DBDaten(QuellDB)
                                    ' Measure lists are loaded for both hazards by their numbers
                                    ' in column 95363.
                                    dbQGefMass.HoleDaten(ResourceStrings.LookupString(95419) & drQModGef(ResourceStrings.LookupString(95363)).ToString & ResourceStrings.LookupString(95371), True, False)
                                    Dim dbZGefMass As New DBDaten(ZielDB)
                                    dbZGefMass.HoleDaten(ResourceStrings.LookupString(95481) & drZModGef(ResourceStrings.LookupString(95363)).ToString & ResourceStrings.LookupString(95427), True, False)
                                    ' The two lists are compared row by row, so both queries
                                    ' must return rows in the same order. The same values in a
                                    ' different order, or a different row count, mark the
                                    ' hazard as unequal.
                                    If dbQGefMass.AnzahlZeilen = dbZGefMass.AnzahlZeilen Then
                                        For i As Integer = 0 To dbQGefMass.AnzahlZeilen - 1
                                            ' Rows are compared on column 95280 as integers, and
                                            ' one difference is enough to stop.
                                            If Not (CInt(dbQGefMass.Tabelle.Rows(i)(ResourceStrings.LookupString(95280)).ToString) = CInt(dbZGefMass.Tabelle.Rows(i)(ResourceStrings.LookupString(95280)).ToString)) Then
                                                gefUngleich = True
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        gefUngleich = True
                                    End If

                                    ' When column 58912 or 95288 differs, this block is skipped
                                    ' and the acceptance test inside it never runs, so the target
                                    ' hazard is rejected.
                                    If drQModGef(ResourceStrings.LookupString(58912)).ToString = drZModGef(ResourceStrings.LookupString(58912)).ToString And drQModGef(ResourceStrings.LookupString(95288)).ToString = drZModGef(ResourceStrings.LookupString(95288)).ToString Then
                                        Dim dbQMassTeil As New DBDaten(QuellDB)
                                        ' Further lists are loaded by the hazard's measure number
                                        ' in column 59192. They are compared the same way: row
                                        ' count first, then row by row.
                                        dbQMassTeil.HoleDaten(ResourceStrings.LookupString(95274) & drQModGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(95347), True, False)
                                        Dim dbZMassTeil As New DBDaten(ZielDB)
                                        dbZMassTeil.HoleDaten(ResourceStrings.LookupString(95274) & drZModGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(95347), True, False)
                                        If dbQMassTeil.AnzahlZeilen = dbZMassTeil.AnzahlZeilen Then
                                            For i As Integer = 0 To dbQMassTeil.Tabelle.Rows.Count - 1
                                                ' This loop does not stop at a difference, and the
                                                ' flag stays True once it is set.
                                                If Not (CInt(dbQMassTeil.Tabelle.Rows(i)(ResourceStrings.LookupString(95330)).ToString) = CInt(dbZMassTeil.Tabelle.Rows(i)(ResourceStrings.LookupString(95330)).ToString)) Then massUngleich = True
                                            Next
                                        Else
                                            massUngleich = True
                                        End If

                                        Dim dbQMa As New DBDaten(QuellDB)
                                        dbQMa.HoleDaten(ResourceStrings.LookupString(95339) & drQModGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(95347), True, False)
                                        Dim dbZMa As New DBDaten(ZielDB)
                                        dbZMa.HoleDaten(ResourceStrings.LookupString(95339) & drZModGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(95347), True, False)
                                        If dbQMa.AnzahlZeilen = dbZMa.AnzahlZeilen Then
                                            For i As Integer = 0 To dbQMa.Tabelle.Rows.Count - 1
                                                If Not (CInt(dbQMa.Tabelle.Rows(i)(ResourceStrings.LookupString(40357)).ToString) = CInt(dbZMa.Tabelle.Rows(i)(ResourceStrings.LookupString(40357)))) Then maUngleich = True
                                            Next
                                        Else
                                            maUngleich = True
                                        End If

                                        Dim dbQText As New DBDaten(QuellDB)
                                        dbQText.HoleDaten(ResourceStrings.LookupString(95668) & drQModGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(95643), True, False)
                                        Dim dbZText As New DBDaten(ZielDB)
                                        dbZText.HoleDaten(ResourceStrings.LookupString(95668) & drZModGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(95733), True, False)
                                        If dbQText.AnzahlZeilen = dbZText.AnzahlZeilen Then
                                            For i As Integer = 0 To dbQText.Tabelle.Rows.Count - 1
                                                ' Texts are compared ordinally, source column 95727
                                                ' against target column 95699.
                                                If Not String.Equals(dbQText.Tabelle.Rows(i)(ResourceStrings.LookupString(95727)).ToString, dbZText.Tabelle.Rows(i)(ResourceStrings.LookupString(95699)).ToString) Then textUngleich = True
                                            Next
                                        Else
                                            textUngleich = True
                                        End If

                                        ' vorhanden keeps the same pair of target measure and
                                        ' source module row from being recorded twice. If the
                                        ' pair is already recorded, gefunden stays False and
                                        ' the search goes on with the next target hazard.
                                        If Not gefUngleich And Not bezUngleich And Not massUngleich And Not maUngleich And Not textUngleich Then
                                            vorhanden = False
                                            For i As Integer = 0 To LIASModUmsetzenDetailsVorlaeufig.Count - 1
                                                ' Example: if an earlier source hazard of this
                                                ' measure already claimed target measure 100005, a
                                                ' second hazard whose partner is also 100005 is
                                                ' refused. The search then tries the next target
                                                ' hazard.
                                                If LIASModUmsetzenDetailsVorlaeufig(i).ASMassNrZiel = CInt(drZModGef(ResourceStrings.LookupString(59192)).ToString) And LIASModUmsetzenDetailsVorlaeufig(i).BstGewModNrQuelle = CInt(drQMass(ResourceStrings.LookupString(36576)).ToString) Then vorhanden = True
                                            Next
                                            If Not vorhanden Then
                                                Dim details As New ClASModulDetails
                                                ' The entry records the source measure row, the
                                                ' source and target module, the source and target
                                                ' hazard number, and the source and target measure
                                                ' number.
                                                details.BstGewModNrQuelle = CLng(drQMass(ResourceStrings.LookupString(36576)).ToString)
                                                details.ASModulNrQuelle = CLng(drQMass(ResourceStrings.LookupString(40747)).ToString)
                                                details.ASModulNrZiel = CLng(drZModul(ResourceStrings.LookupString(47103)).ToString)
                                                details.ASGefNrQuelle = CLng(drQModGef(ResourceStrings.LookupString(95363)).ToString)
                                                details.TargetItemNumber = CLng(drZModGef(ResourceStrings.LookupString(95363)).ToString)
                                                details.ASMassNrQuelle = CLng(drQModGef(ResourceStrings.LookupString(59192)).ToString)
                                                details.ASMassNrZiel = CLng(drZModGef(ResourceStrings.LookupString(59192)).ToString)
                                                LIASModUmsetzenDetailsVorlaeufig.Add(details)
                                                gefunden = True
                                                ' The first acceptable partner ends the search for
                                                ' this source hazard.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next

                            If Not gefunden Then
                                Exit For
                            End If
                        Next

                        ' gefunden is True here only if every source hazard found a partner,
                        ' because the loop above stops at the first hazard without one. The
                        ' first candidate that passes wins, and later target modules with the
                        ' same content are not checked.
                        If gefunden Then
                            Dim modulUmsetzen As New ClASModule
                            ' The entry is keyed by the source measure row, the same key that
                            ' KopiereSigeClassic looks up.
                            modulUmsetzen.BstGewModNrQuelle = CLng(drQMass(ResourceStrings.LookupString(36576)).ToString)
                            modulUmsetzen.ASModulNrQuelle = CLng(drQModul(ResourceStrings.LookupString(47103)).ToString)
                            modulUmsetzen.ASModulInhaltQuelle = drQModul(ResourceStrings.LookupString(58310)).ToString
                            modulUmsetzen.ASModulNrZiel = CLng(drZModul(ResourceStrings.LookupString(47103)).ToString)
                            modulUmsetzen.ASModulBezZiel = drZModul(ResourceStrings.LookupString(57376)).ToString
                            modulUmsetzen.ASModulInhaltZiel = drZModul(ResourceStrings.LookupString(58310)).ToString
                            LIASModUmsetzen.Add(modulUmsetzen)
                            Exit For
                        End If
                    Next

                    ' With no candidate rows, gefunden is still False from the reset at the top of
                    ' the measure loop, so the module goes to the copy list.
                    If Not gefunden Then
                        Dim modulKopieren As New ClASModule
                        modulKopieren.BstGewModNrQuelle = CLng(drQMass(ResourceStrings.LookupString(36576)).ToString)
                        modulKopieren.ASModulNrQuelle = CLng(drQModul(ResourceStrings.LookupString(47103)).ToString)
                        modulKopieren.ASModulBezQuelle = drQModul(ResourceStrings.LookupString(57376)).ToString
                        modulKopieren.ASModulInhaltQuelle = drQModul(ResourceStrings.LookupString(58310)).ToString
                        ' The copy keeps the source content as its target content; only its name
                        ' and number may change.
                        modulKopieren.ASModulInhaltZiel = drQModul(ResourceStrings.LookupString(58310)).ToString
                        LIASModKopieren.Add(modulKopieren)
                    End If
                End If
            Next

            ' Only preliminary details whose target module ended up in LIASModUmsetzen are
            ' kept. Details recorded for a candidate that later failed on another hazard are
            ' dropped here. The inner loop does not stop at a hit, so a target module listed
            ' twice in LIASModUmsetzen copies its details twice.
            For i As Integer = 0 To LIASModUmsetzenDetailsVorlaeufig.Count - 1
                For j As Integer = 0 To LIASModUmsetzen.Count - 1
                    ' Entries are kept by target module number alone, not by source measure.
                    If LIASModUmsetzenDetailsVorlaeufig(i).ASModulNrZiel = LIASModUmsetzen(j).ASModulNrZiel Then
                        Dim detailsOK As New ClASModulDetails
                        detailsOK.BstGewModNrQuelle = LIASModUmsetzenDetailsVorlaeufig(i).BstGewModNrQuelle
                        detailsOK.ASModulNrQuelle = LIASModUmsetzenDetailsVorlaeufig(i).ASModulNrQuelle
                        detailsOK.ASModulNrZiel = LIASModUmsetzenDetailsVorlaeufig(i).ASModulNrZiel
                        detailsOK.ASGefNrQuelle = LIASModUmsetzenDetailsVorlaeufig(i).ASGefNrQuelle
                        detailsOK.TargetItemNumber = LIASModUmsetzenDetailsVorlaeufig(i).TargetItemNumber
                        detailsOK.ASMassNrQuelle = LIASModUmsetzenDetailsVorlaeufig(i).ASMassNrQuelle
                        detailsOK.ASMassNrZiel = LIASModUmsetzenDetailsVorlaeufig(i).ASMassNrZiel
                        LIASModUmsetzenDetailsOK.Add(detailsOK)
                    End If
                Next
            Next

            For i As Integer = 0 To LIASModUmsetzen.Count - 1
                ' Each line pairs source name and content with target name and content. Only the
                ' count of these lines is used later.
                LIUmsetzenText.Add(LIASModUmsetzen(i).ASModulBezQuelle & ResourceStrings.LookupString(29325) & LIASModUmsetzen(i).ASModulInhaltQuelle & ResourceStrings.LookupString(95687) & LIASModUmsetzen(i).ASModulBezZiel & ResourceStrings.LookupString(29325) & LIASModUmsetzen(i).ASModulInhaltZiel)
            Next

            Dim dbZModule As New DBDaten(ZielDB)
            ' The number of modules already in the target is read before any copy is written.
            dbZModule.HoleDaten(ResourceStrings.LookupString(95682), True, False)
            ' This check runs before any module is written. It counts the modules already in
            ' the target plus every entry in LIASModKopieren, repeats included. With 18
            ' modules present, 3 entries and a limit of 20, the total of 21 is over the limit
            ' and nothing is created. Exit Sub only ends this method: the caller goes on
            ' copying, and every entry in LIASModKopieren still has ASModulNrZiel 0.
            If dbZModule.AnzahlZeilen + LIASModKopieren.Count > clsAModule.GetMaxSGPModule() Then
                ' The message shows the limit from GetMaxSGPModule between lookups 95511 and
                ' 95494.
                MsgBox(ResourceStrings.LookupString(95511) & clsAModule.GetMaxSGPModule() & ResourceStrings.LookupString(95494), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim dbZBez As New DBDaten(ZielDB)
            ' The target's module names fill LIGleicheBez, so the naming step below can avoid
            ' them.
            dbZBez.HoleDaten(ResourceStrings.LookupString(96898), True, False)
            For Each drZBez As DataRow In dbZBez.Tabelle.Rows
                LIGleicheBez.Add(drZBez(ResourceStrings.LookupString(57376)).ToString)
            Next

            Dim strBez As String = ""
            ' A copied module keeps its source name unless the target already uses it. In that
            ' case it takes the first name from DescribeLongModule(1 to limit) that is not yet
            ' in LIGleicheBez, and adds that name so no later module gets it. Names kept
            ' unchanged are not added to the list. If every generated name is taken,
            ' ASModulBezZiel stays Nothing.
            For Each modul As ClASModule In LIASModKopieren
                If Not LIGleicheBez.Contains(modul.ASModulBezQuelle) Then
                    modul.ASModulBezZiel = modul.ASModulBezQuelle
                Else
                    ' Example: with the generated names for 1 and 2 taken, a module gets the name
                    ' for 3. The next clashing module starts again at 1 and gets the name for 4.
                    For n As Long = 1 To clsAModule.GetMaxSGPModule()
                        strBez = clsAModule.DescribeLongModule(n)
                        If Not LIGleicheBez.Contains(strBez) Then
                            modul.ASModulBezZiel = strBez
                            LIGleicheBez.Add(strBez)
                            Exit For
                        End If
                    Next
                End If
            Next

            ' New module numbers start at 100001, above the range KopiereSigeClassic keeps
            ' unchanged (up to 100000). The scan expects the existing numbers in ascending
            ' order and takes the first gap. With 100001, 100002 and 100004 present, the first
            ' copied module gets 100003.
            Dim dbZModNr As New DBDaten(ZielDB)
            dbZModNr.HoleDaten(ResourceStrings.LookupString(96994), True, False)
            ' neueNr keeps its value across modules. With 100001, 100002 and 100004 present, the
            ' first module gets 100003. The next scan then steps past 100004 to 100005, which the
            ' second module gets.
            Dim neueNr As Integer = 100001
            Dim LIKopiert As New List(Of Integer)
            For i As Integer = 0 To LIASModKopieren.Count - 1
                ' A module used by several source measures appears once per measure in
                ' LIASModKopieren. Only its first entry gets a number. Later entries get -1
                ' and are skipped when the module rows and the message text are built.
                If Not LIKopiert.Contains(CInt(LIASModKopieren(i).ASModulNrQuelle.ToString)) Then
                    For Each drZModNr As DataRow In dbZModNr.Tabelle.Rows
                        If neueNr = CInt(drZModNr(ResourceStrings.LookupString(58347)).ToString) Then
                            neueNr = neueNr + 1
                        ElseIf CInt(drZModNr(ResourceStrings.LookupString(58347)).ToString) > neueNr Then
                            Exit For
                        End If
                    Next
                    LIASModKopieren(i).ASModulNrZiel = neueNr
                    neueNr = neueNr + 1
                    ' The source module number is recorded, so later entries for the same module
                    ' get -1.
                    LIKopiert.Add(CInt(LIASModKopieren(i).ASModulNrQuelle.ToString))
                Else
                    LIASModKopieren(i).ASModulNrZiel = -1
                End If
            Next

            ' The text is rebuilt from scratch on each call.
            strKopierenText = ""
            For i As Integer = 0 To LIASModKopieren.Count - 1
                If LIASModKopieren(i).ASModulNrZiel > -1 Then
                    ' Each line ends with lookup 29612, and entries marked -1 add nothing.
                    strKopierenText = strKopierenText & LIASModKopieren(i).ASModulBezQuelle & ResourceStrings.LookupString(29325) & LIASModKopieren(i).ASModulInhaltQuelle & ResourceStrings.LookupString(96968) & LIASModKopieren(i).ASModulBezZiel & ResourceStrings.LookupString(29325) & LIASModKopieren(i).ASModulInhaltZiel & ResourceStrings.LookupString(29612)
                End If
            Next

            ' LIUmsetzenText holds one line per mapped measure, so two measures on the same module
            ' count twice. anzKopiert counts distinct source modules.
            Dim anzUmsetzen As Integer = LIUmsetzenText.Count
            Dim anzKopiert As Integer = LIKopiert.Count
            Dim strMeldung As String = ""
            ' The message appears only when at least one module is copied; mapped modules
            ' alone show nothing. The counts choose singular or plural wording: 2 copied plus
            ' 1 mapped gives a total of 3 and the plural text.
            If anzKopiert > 1 Then strMeldung = ResourceStrings.LookupString(96818) & anzKopiert & ResourceStrings.LookupString(96830)
            If anzKopiert = 1 Then strMeldung = ResourceStrings.LookupString(96818) & anzKopiert & ResourceStrings.LookupString(97201)
            ' A length above 1 means one of the two texts above was set, which happens only when
            ' anzKopiert is at least 1.
            If strMeldung.Length > 1 Then
                If anzKopiert + anzUmsetzen > 1 Then strMeldung = ResourceStrings.LookupString(97224) & (anzUmsetzen + anzKopiert) & ResourceStrings.LookupString(97037) & strMeldung
                If anzKopiert + anzUmsetzen = 1 Then strMeldung = ResourceStrings.LookupString(96372) & (anzUmsetzen + anzKopiert) & ResourceStrings.LookupString(96331) & strMeldung
                ' The module list follows the counts, after a separator from lookup 29612.
                strMeldung = strMeldung & ResourceStrings.LookupString(29612) & strKopierenText
                MsgBox(strMeldung, MsgBoxStyle.Information, ResourceStrings.LookupString(97939))
            End If

            ' neueMassNr is declared outside the loop and reset before each hazard's measures.
            Dim neueMassNr As Integer = 100001
            Dim dbZNeuModul As New DBDaten(ZielDB)
            For m As Integer = 0 To LIASModKopieren.Count - 1
                ' Repeated entries need no row of their own, because their module was created for
                ' their first entry.
                If LIASModKopieren(m).ASModulNrZiel = -1 Then Continue For

                ' The module table is reloaded per module, and the new row keeps the number
                ' assigned in the numbering step.
                dbZNeuModul.HoleDaten(ResourceStrings.LookupString(98040), True, False)
                Dim drNeuModul As DataRow = dbZNeuModul.Tabelle.NewRow
                drNeuModul(ResourceStrings.LookupString(47103)) = LIASModKopieren(m).ASModulNrZiel
                drNeuModul(ResourceStrings.LookupString(57376)) = LIASModKopieren(m).ASModulBezZiel
                drNeuModul(ResourceStrings.LookupString(58310)) = LIASModKopieren(m).ASModulInhaltZiel
                dbZNeuModul.Tabelle.Rows.Add(drNeuModul)
                dbZNeuModul.Speichern("", Nothing)
                Dim neueModulNr As Integer = CInt(drNeuModul(ResourceStrings.LookupString(47103)).ToString)

                Dim dbQGef As New DBDaten(QuellDB)
                Dim dbZGef As New DBDaten(ZielDB)
                Dim dbZMaxGef As New DBDaten(ZielDB)
                Dim dbQMassGef As New DBDaten(QuellDB)
                Dim dbZMassGef As New DBDaten(ZielDB)
                ' Hazard numbers restart at 100001 for each module. After that, each hazard
                ' takes one above the value the first query row returns. Each hazard is saved
                ' before the next query runs, so a returned 100010 gives 100011, then 100012.
                ' A null value, or one not above 0, leaves the number from the previous pass.
                Dim neueGefNr As Integer = 100001
                ' The source module's hazards are selected by its source module number.
                dbQGef.HoleDaten(ResourceStrings.LookupString(97996) & LIASModKopieren(m).ASModulNrQuelle, True, False)

                For Each drQGef As DataRow In dbQGef.Tabelle.Rows
                    ' The number query runs again for every hazard, after the previous hazard was
                    ' saved.
                    dbZMaxGef.HoleDaten(ResourceStrings.LookupString(97821), True, False)
                    If dbZMaxGef.AnzahlZeilen > 0 Then
                        If Not (dbZMaxGef.Tabelle.Rows(0)(0) Is DBNull.Value) Then
                            If CInt(dbZMaxGef.Tabelle.Rows(0)(0).ToString) > 0 Then neueGefNr = CInt(dbZMaxGef.Tabelle.Rows(0)(0).ToString) + 1
                        End If
                    End If
                    dbZGef.HoleDaten(ResourceStrings.LookupString(97892), False, False)
                    Dim drZGef As DataRow = dbZGef.Tabelle.NewRow
                    ' The hazard gets the computed number and the copied module's new number.
                    ' Columns 58316 and 98227 are copied from the source.
                    drZGef(ResourceStrings.LookupString(95363)) = neueGefNr
                    drZGef(ResourceStrings.LookupString(47103)) = LIASModKopieren(m).ASModulNrZiel
                    drZGef(ResourceStrings.LookupString(58316)) = drQGef(ResourceStrings.LookupString(58316))
                    drZGef(ResourceStrings.LookupString(98227)) = drQGef(ResourceStrings.LookupString(98227))
                    dbZGef.Tabelle.Rows.Add(drZGef)
                    ' The hazard is saved before the text copy and the measures, which both refer
                    ' to neueGefNr.
                    dbZGef.Speichern("", Nothing)

                    Dim dbZCmd As New DBDaten(ZielDB)
                    Dim bAndereDB As Boolean = isDBQuellDBZiel_un_gleich(QuellDB, ZielDB)
                    If bAndereDB Then
                        If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                            ' A single statement copies from the source database, named through
                            ' Servername and Database.
                            dbZCmd.pfcSqlCmd(ResourceStrings.LookupString(98235) & neueGefNr & ResourceStrings.LookupString(98187) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(98286) & drQGef(ResourceStrings.LookupString(95363)).ToString, False)
                        End If
                        If (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317)) Or (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196)) Then
                            Dim dbQTemp As New DBDaten(QuellDB)
                            dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & neueGefNr & ResourceStrings.LookupString(98252) & drQGef(ResourceStrings.LookupString(95363)).ToString, True, False)
                            Dim dbZTemp As New DBDaten(ZielDB)
                            dbZTemp.HoleDaten(ResourceStrings.LookupString(98055), False, False)
                            For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                Dim drZTemp As DataRow = dbZTemp.Tabelle.NewRow
                                ' Each read row is written with neueGefNr in column 58174 and its
                                ' own column 95280 value.
                                drZTemp(ResourceStrings.LookupString(58174)) = neueGefNr
                                drZTemp(ResourceStrings.LookupString(95280)) = drQTemp(ResourceStrings.LookupString(95280))
                                dbZTemp.Tabelle.Rows.Add(drZTemp)
                            Next
                            dbZTemp.Speichern("", Nothing)
                        End If
                        If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                            ' The source DataSource is wrapped in lookups 98146 and 98134 and put
                            ' into the query, which runs on the source connection.
                            Dim strQuellPfad As String = ResourceStrings.LookupString(98146) & QuellDB.Verbindung.DataSource & ResourceStrings.LookupString(98134)
                            Dim dbQTemp As New DBDaten(QuellDB)
                            dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & neueGefNr & ResourceStrings.LookupString(97444) & strQuellPfad & ResourceStrings.LookupString(97433) & drQGef(ResourceStrings.LookupString(95363)).ToString, True, False)
                            For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                ' Each returned row becomes one statement built from its first two
                                ' columns.
                                dbZCmd.pfcSqlCmd(ResourceStrings.LookupString(97535) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & drQTemp(1).ToString & ResourceStrings.LookupString(54824), False)
                            Next
                        End If
                    Else
                        ' Within one database, the statement names QuellDB.Verbindung.DataSource
                        ' between lookups 97486 and 97302.
                        dbZCmd.pfcSqlCmd(ResourceStrings.LookupString(98235) & drZGef(ResourceStrings.LookupString(95363)).ToString & ResourceStrings.LookupString(97486) & QuellDB.Verbindung.DataSource & ResourceStrings.LookupString(97302) & drQGef(ResourceStrings.LookupString(95363)).ToString, False)
                    End If

                    ' Measures of the source hazard are selected by its number in column 95363.
                    dbQMassGef.HoleDaten(ResourceStrings.LookupString(97283) & drQGef(ResourceStrings.LookupString(95363)).ToString, True, False)
                    Dim dbZMaxMass As New DBDaten(ZielDB)
                    ' Measure numbers follow the same rule as hazard numbers but restart at
                    ' 100001 for each hazard.
                    neueMassNr = 100001
                    If dbQMassGef.AnzahlZeilen > 0 Then
                        For Each drQMassGef As DataRow In dbQMassGef.Tabelle.Rows
                            dbZMaxMass.HoleDaten(ResourceStrings.LookupString(97385), True, False)
                            If dbZMaxMass.AnzahlZeilen > 0 Then
                                If Not (dbZMaxMass.Tabelle.Rows(0)(0) Is DBNull.Value) Then
                                    If CInt(dbZMaxMass.Tabelle.Rows(0)(0).ToString) > 0 Then neueMassNr = CInt(dbZMaxMass.Tabelle.Rows(0)(0).ToString) + 1
                                End If
                            End If
                            dbZMassGef.HoleDaten(ResourceStrings.LookupString(97714), False, False)
                            Dim drZMassGef As DataRow = dbZMassGef.Tabelle.NewRow
                            ' The measure gets the computed number and the new hazard number.
                            ' Source column 95288 feeds target column 97667.
                            drZMassGef(ResourceStrings.LookupString(59192)) = neueMassNr
                            drZMassGef(ResourceStrings.LookupString(95363)) = neueGefNr
                            drZMassGef(ResourceStrings.LookupString(58912)) = drQMassGef(ResourceStrings.LookupString(58912))
                            drZMassGef(ResourceStrings.LookupString(97667)) = drQMassGef(ResourceStrings.LookupString(95288))
                            drZMassGef(ResourceStrings.LookupString(97781)) = drQMassGef(ResourceStrings.LookupString(97781))
                            drZMassGef(ResourceStrings.LookupString(97785)) = drQMassGef(ResourceStrings.LookupString(97785))
                            dbZMassGef.Tabelle.Rows.Add(drZMassGef)
                            ' The measure is saved before the text copies, which use the new
                            ' measure number.
                            dbZMassGef.Speichern("", Nothing)

                            If bAndereDB Then
                                If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                                    ' Three statements on the target name the source server and
                                    ' database. The first two use the value read back from
                                    ' drZMassGef and the third uses neueMassNr; these hold the
                                    ' same number.
                                    dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(97761) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(97585) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(97556) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False)
                                    dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(97649) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(97601) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(90788) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False)
                                    dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90753) & neueMassNr & ResourceStrings.LookupString(90675) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(90634) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False)
                                End If
                                If (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317)) Or (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196)) Then
                                    Dim dbQTemp As New DBDaten(QuellDB)
                                    Dim dbZTemp As New DBDaten(ZielDB)
                                    ' Three tables are copied row by row. The first two get the
                                    ' new measure number, and the third copies column 59192 from
                                    ' rows whose query was built with neueMassNr.
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(90709) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False, False)
                                    dbZTemp.HoleDaten(ResourceStrings.LookupString(91055), False, False)
                                    Dim drZTemp As DataRow
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        drZTemp = dbZTemp.Tabelle.NewRow
                                        drZTemp(ResourceStrings.LookupString(59192)) = drZMassGef(ResourceStrings.LookupString(59192))
                                        drZTemp(ResourceStrings.LookupString(40357)) = drQTemp(ResourceStrings.LookupString(40357))
                                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                                    Next
                                    dbZTemp.Speichern("", Nothing)
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(91018) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, True, False)
                                    dbZTemp.HoleDaten(ResourceStrings.LookupString(91076), False, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        drZTemp = dbZTemp.Tabelle.NewRow
                                        drZTemp(ResourceStrings.LookupString(59192)) = drZMassGef(ResourceStrings.LookupString(59192))
                                        drZTemp(ResourceStrings.LookupString(40357)) = drQTemp(ResourceStrings.LookupString(40357))
                                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                                    Next
                                    dbZTemp.Speichern("", Nothing)
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & neueMassNr & ResourceStrings.LookupString(90927) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, True, False)
                                    dbZTemp.HoleDaten(ResourceStrings.LookupString(90971), False, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        drZTemp = dbZTemp.Tabelle.NewRow
                                        drZTemp(ResourceStrings.LookupString(59192)) = drQTemp(ResourceStrings.LookupString(59192))
                                        drZTemp(ResourceStrings.LookupString(95699)) = drQTemp(ResourceStrings.LookupString(95699))
                                        drZTemp(ResourceStrings.LookupString(90275)) = drQTemp(ResourceStrings.LookupString(90275))
                                        drZTemp(ResourceStrings.LookupString(90280)) = drQTemp(ResourceStrings.LookupString(90280))
                                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                                    Next
                                    dbZTemp.Speichern("", Nothing)
                                End If
                                If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                                    Dim dbQTemp As New DBDaten(QuellDB)
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(90270) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, True, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90345) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & drQTemp(1).ToString & ResourceStrings.LookupString(54824), False)
                                    Next
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(90168) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, True, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90225) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & drQTemp(1).ToString & ResourceStrings.LookupString(54824), False)
                                    Next
                                    ' The three value columns of the third table are quoted with
                                    ' apostrophes doubled, or replaced by lookup 95157 when null.
                                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & neueMassNr & ResourceStrings.LookupString(90176) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, True, False)
                                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                        Dim strWert1 As String
                                        If drQTemp(1) Is DBNull.Value Then
                                            strWert1 = ResourceStrings.LookupString(95157)
                                        Else
                                            strWert1 = ResourceStrings.LookupString(22239) & drQTemp(1).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                                        End If
                                        Dim strWert2 As String
                                        If drQTemp(2) Is DBNull.Value Then
                                            strWert2 = ResourceStrings.LookupString(95157)
                                        Else
                                            strWert2 = ResourceStrings.LookupString(22239) & drQTemp(2).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                                        End If
                                        Dim strWert3 As String
                                        If drQTemp(3) Is DBNull.Value Then
                                            strWert3 = ResourceStrings.LookupString(95157)
                                        Else
                                            strWert3 = ResourceStrings.LookupString(22239) & drQTemp(3).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                                        End If
                                        dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90621) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & strWert1 & ResourceStrings.LookupString(19217) & strWert2 & ResourceStrings.LookupString(19217) & strWert3 & ResourceStrings.LookupString(54824), False)
                                    Next
                                End If
                            Else
                                ' Within one database, the same three copies run as target
                                ' statements from the old measure number to the new one.
                                dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90414) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(90270) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False)
                                dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90494) & drZMassGef(ResourceStrings.LookupString(59192)).ToString & ResourceStrings.LookupString(91018) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False)
                                dbZMassGef.pfcSqlCmd(ResourceStrings.LookupString(90753) & neueMassNr & ResourceStrings.LookupString(90176) & drQMassGef(ResourceStrings.LookupString(59192)).ToString, False)
                            End If

                            ' KopiereSigeClassic matches hazards of copied modules by source
                            ' module and source measure number. It then takes TargetItemNumber
                            ' and ASMassNrZiel from these entries.
                            Dim detailsKopieren As New ClASModulDetails
                            detailsKopieren.ASModulNrQuelle = LIASModKopieren(m).ASModulNrQuelle
                            detailsKopieren.ASMassNrZiel = LIASModKopieren(m).ASModulNrZiel
                            detailsKopieren.ASGefNrQuelle = CLng(drQGef(ResourceStrings.LookupString(95363)).ToString)
                            ' TargetItemNumber and ASMassNrZiel take the numbers just written.
                            ' KopiereSigeClassic puts them into hazard columns 57578 and 37965.
                            detailsKopieren.TargetItemNumber = neueGefNr
                            detailsKopieren.ASMassNrQuelle = CLng(drQMassGef(ResourceStrings.LookupString(59192)).ToString)
                            detailsKopieren.ASMassNrZiel = neueMassNr
                            LIASModKopierenDetails.Add(detailsKopieren)
                        Next
                    End If
                Next
            Next
            dbZNeuModul.Speichern("", Nothing)

        Catch ex As Exception
            ' The error is reported and the module step ends. Module rows already written stay in
            ' the target.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Copies the trades of an old-format plan with their periods, modules, hazards, measures
    ''' and texts. Each trade's source number and new key go into LISGPAlt for
    ''' SGPAltTeil2KopierenAbbruch, so that part must run afterwards on the same instance.
    ''' Returns False after an error; rows saved before the error stay in the target.
    ''' </summary>
    Public Function SGPAltTeil1KopierenAbbruch(ByVal SigeQuelle As Integer, ByVal SigeZiel As Integer, ByVal QuellDB As DatenbankVerbindung, ByVal ZielDB As DatenbankVerbindung, ByVal bImport As Boolean) As Boolean
        ' bOK starts as False, is set to True at the top of the Try, and goes back to False only
        ' in the Catch.
        Dim bOK As Boolean
        Try
            bOK = True
            ' strZusatz is the suffix appended to imported module names.
            Dim strZusatz As String = ResourceStrings.LookupString(90446)

            Dim dbQFaGew As New DBDaten(QuellDB)
            ' Source trades are selected by plan number. With none, the function returns True
            ' without writing anything.
            dbQFaGew.HoleDaten(ResourceStrings.LookupString(91839) & SigeQuelle, True, False)
            Dim dbZFaGew As New DBDaten(ZielDB)

            If dbQFaGew.AnzahlZeilen > 0 Then
                For Each drQFaGew As DataRow In dbQFaGew.Tabelle.Rows
                    ' The trade table is reloaded per trade before the new row is built from it.
                    dbZFaGew.HoleDaten(ResourceStrings.LookupString(91779), True, False)
                    Dim drZFaGew As DataRow = dbZFaGew.Tabelle.NewRow
                    ' The new trade points at SigeZiel and copies six source columns unchanged.
                    drZFaGew(ResourceStrings.LookupString(35154)) = SigeZiel
                    drZFaGew(ResourceStrings.LookupString(37072)) = drQFaGew(ResourceStrings.LookupString(37072))
                    drZFaGew(ResourceStrings.LookupString(91862)) = drQFaGew(ResourceStrings.LookupString(91862))
                    drZFaGew(ResourceStrings.LookupString(45162)) = drQFaGew(ResourceStrings.LookupString(45162))
                    drZFaGew(ResourceStrings.LookupString(53149)) = drQFaGew(ResourceStrings.LookupString(53149))
                    drZFaGew(ResourceStrings.LookupString(91868)) = drQFaGew(ResourceStrings.LookupString(91868))
                    drZFaGew(ResourceStrings.LookupString(91846)) = drQFaGew(ResourceStrings.LookupString(91846))
                    dbZFaGew.Tabelle.Rows.Add(drZFaGew)
                    ' Each trade is saved on its own so its new key can be read from drZFaGew
                    ' for LISGPAlt and the child rows.
                    dbZFaGew.Speichern("", Nothing)

                    Dim SGPAlt As New LegacyStructureMapping
                    ' The source and target numbers both come from column 36908 of their trade
                    ' rows.
                    SGPAlt.TSFaGewNrQuelle = CLng(drQFaGew(ResourceStrings.LookupString(36908)).ToString)
                    SGPAlt.TSFaGewNrZiel = CLng(drZFaGew(ResourceStrings.LookupString(36908)).ToString)
                    LISGPAlt.Add(SGPAlt)

                    Dim dbQZeit As New DBDaten(QuellDB)
                    ' Periods of this trade are selected by the source trade number.
                    dbQZeit.HoleDaten(ResourceStrings.LookupString(37063) & drQFaGew(ResourceStrings.LookupString(36908)).ToString, True, False)
                    Dim dbZZeit As New DBDaten(ZielDB)
                    For Each drQZeit As DataRow In dbQZeit.Tabelle.Rows
                        dbZZeit.HoleDaten(ResourceStrings.LookupString(91850), True, False)
                        Dim drZZeit As DataRow = dbZZeit.Tabelle.NewRow
                        ' Each period points at the new trade number.
                        drZZeit(ResourceStrings.LookupString(36908)) = drZFaGew(ResourceStrings.LookupString(36908))
                        drZZeit(ResourceStrings.LookupString(36882)) = drQZeit(ResourceStrings.LookupString(36882))
                        drZZeit(ResourceStrings.LookupString(36870)) = drQZeit(ResourceStrings.LookupString(36870))
                        drZZeit(ResourceStrings.LookupString(36876)) = drQZeit(ResourceStrings.LookupString(36876))
                        dbZZeit.Tabelle.Rows.Add(drZZeit)
                        ' Each period is saved on its own, and nothing later reads its key.
                        dbZZeit.Speichern("", Nothing)
                    Next

                    Dim dbQMod As New DBDaten(QuellDB)
                    ' Modules of the trade are selected by the same source trade number.
                    dbQMod.HoleDaten(ResourceStrings.LookupString(91673) & drQFaGew(ResourceStrings.LookupString(36908)).ToString, True, False)
                    Dim dbZMod As New DBDaten(ZielDB)
                    For Each drQMod As DataRow In dbQMod.Tabelle.Rows
                        dbZMod.HoleDaten(ResourceStrings.LookupString(91745), True, False)
                        Dim drZMod As DataRow = dbZMod.Tabelle.NewRow
                        drZMod(ResourceStrings.LookupString(36908)) = drZFaGew(ResourceStrings.LookupString(36908))
                        Dim strBez As String = drQMod(ResourceStrings.LookupString(92085)).ToString
                        ' On import, a name whose first character equals lookup 47873 gets
                        ' strZusatz appended once. A name already ending with strZusatz is
                        ' kept as it is, so repeated imports do not stack the suffix. And
                        ' evaluates both sides, so an empty name throws here even without
                        ' import, and the function then returns False.
                        If String.Equals(strBez.Substring(0, 1), ResourceStrings.LookupString(47873)) And bImport Then
                            If Not String.Equals(Right(strBez, strZusatz.Length), strZusatz) Then
                                drZMod(ResourceStrings.LookupString(92085)) = strBez & strZusatz
                            Else
                                drZMod(ResourceStrings.LookupString(92085)) = strBez
                            End If
                        Else
                            drZMod(ResourceStrings.LookupString(92085)) = strBez
                        End If
                        ' Columns 92091 and 40747 are copied unchanged.
                        drZMod(ResourceStrings.LookupString(92091)) = drQMod(ResourceStrings.LookupString(92091))
                        drZMod(ResourceStrings.LookupString(40747)) = drQMod(ResourceStrings.LookupString(40747))
                        dbZMod.Tabelle.Rows.Add(drZMod)
                        ' The module is saved before its hazards, which take the module key from
                        ' drZMod column 92148.
                        dbZMod.Speichern("", Nothing)

                        Dim dbQGef As New DBDaten(QuellDB)
                        ' Hazards are selected by the source module's key in column 92148.
                        dbQGef.HoleDaten(ResourceStrings.LookupString(92067) & drQMod(ResourceStrings.LookupString(92148)).ToString & ResourceStrings.LookupString(92154), True, False)
                        Dim dbZGef As New DBDaten(ZielDB)
                        For Each drQGef As DataRow In dbQGef.Tabelle.Rows
                            dbZGef.HoleDaten(ResourceStrings.LookupString(92118), True, False)
                            Dim drZGef As DataRow = dbZGef.Tabelle.NewRow
                            drZGef(ResourceStrings.LookupString(92148)) = drZMod(ResourceStrings.LookupString(92148))
                            drZGef(ResourceStrings.LookupString(91939)) = drQGef(ResourceStrings.LookupString(91939))
                            ' Columns 91939 and 57578 are copied unchanged.
                            drZGef(ResourceStrings.LookupString(57578)) = drQGef(ResourceStrings.LookupString(57578))
                            dbZGef.Tabelle.Rows.Add(drZGef)
                            ' Each hazard is saved so its key in column 92025 is available to its
                            ' measures.
                            dbZGef.Speichern("", Nothing)

                            Dim dbQMass As New DBDaten(QuellDB)
                            ' Measures of the source hazard are selected by column 92025.
                            dbQMass.HoleDaten(ResourceStrings.LookupString(91925) & drQGef(ResourceStrings.LookupString(92025)).ToString & ResourceStrings.LookupString(92015), True, False)
                            Dim dbZMass As New DBDaten(ZielDB)
                            ' The measure table is loaded once per hazard, and each measure is
                            ' saved right after it is added.
                            dbZMass.HoleDaten(ResourceStrings.LookupString(91994), True, False)
                            For Each drQMass As DataRow In dbQMass.Tabelle.Rows
                                Dim drZMass As DataRow = dbZMass.Tabelle.NewRow
                                drZMass(ResourceStrings.LookupString(92025)) = drZGef(ResourceStrings.LookupString(92025))
                                drZMass(ResourceStrings.LookupString(91305)) = drQMass(ResourceStrings.LookupString(91305))
                                drZMass(ResourceStrings.LookupString(91293)) = drQMass(ResourceStrings.LookupString(91293))
                                ' Source column 37965 feeds target column 36789.
                                drZMass(ResourceStrings.LookupString(36789)) = drQMass(ResourceStrings.LookupString(37965))
                                dbZMass.Tabelle.Rows.Add(drZMass)
                                dbZMass.Speichern("", Nothing)

                                ' The check is computed per measure, but its result depends only
                                ' on the connections.
                                Dim bAndereDB As Boolean = isDBQuellDBZiel_un_gleich(QuellDB, ZielDB)
                                If bAndereDB Then
                                    If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                                        ' Three statements copy texts keyed by column 91357 of the
                                        ' new and old measure.
                                        dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91265) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(91330) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(91170) & drQMass(ResourceStrings.LookupString(91357)).ToString, False)
                                        dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91147) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(91206) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(91556) & drQMass(ResourceStrings.LookupString(91357)).ToString, False)
                                        dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91535) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(91613) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(91454) & drQMass(ResourceStrings.LookupString(91357)).ToString, False)
                                    End If
                                    If (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317)) Or (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196)) Then
                                        Dim dbQTemp As New DBDaten(QuellDB)
                                        Dim dbZTemp As New DBDaten(ZielDB)
                                        ' Three tables are copied row by row, each saved before
                                        ' the next one is loaded.
                                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(91416) & drQMass(ResourceStrings.LookupString(91357)).ToString, True, False)
                                        dbZTemp.HoleDaten(ResourceStrings.LookupString(91485), False, False)
                                        Dim drZTemp As DataRow
                                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                            drZTemp = dbZTemp.Tabelle.NewRow
                                            drZTemp(ResourceStrings.LookupString(91357)) = drQTemp(ResourceStrings.LookupString(91357))
                                            drZTemp(ResourceStrings.LookupString(92839)) = drQTemp(ResourceStrings.LookupString(92839))
                                            dbZTemp.Tabelle.Rows.Add(drZTemp)
                                        Next
                                        dbZTemp.Speichern("", Nothing)
                                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(92847) & drQMass(ResourceStrings.LookupString(91357)).ToString, True, False)
                                        dbZTemp.HoleDaten(ResourceStrings.LookupString(92899), False, False)
                                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                            drZTemp = dbZTemp.Tabelle.NewRow
                                            drZTemp(ResourceStrings.LookupString(91357)) = drQTemp(ResourceStrings.LookupString(91357))
                                            drZTemp(ResourceStrings.LookupString(92878)) = drQTemp(ResourceStrings.LookupString(92878))
                                            dbZTemp.Tabelle.Rows.Add(drZTemp)
                                        Next
                                        dbZTemp.Speichern("", Nothing)
                                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(92724) & drQMass(ResourceStrings.LookupString(91357)).ToString, True, False)
                                        dbZTemp.HoleDaten(ResourceStrings.LookupString(92683), False, False)
                                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                            drZTemp = dbZTemp.Tabelle.NewRow
                                            drZTemp(ResourceStrings.LookupString(91357)) = drQTemp(ResourceStrings.LookupString(91357))
                                            drZTemp(ResourceStrings.LookupString(40357)) = drQTemp(ResourceStrings.LookupString(40357))
                                            dbZTemp.Tabelle.Rows.Add(drZTemp)
                                        Next
                                        dbZTemp.Speichern("", Nothing)
                                    End If
                                    If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                                        Dim dbQTemp As New DBDaten(QuellDB)
                                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(91416) & drQMass(ResourceStrings.LookupString(91357)).ToString, True, False)
                                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                            dbZMass.pfcSqlCmd(ResourceStrings.LookupString(92758) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & drQTemp(1).ToString & ResourceStrings.LookupString(54824), False)
                                        Next
                                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(92847) & drQMass(ResourceStrings.LookupString(91357)).ToString, True, False)
                                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                            Dim strWert As String
                                            If drQTemp(1) Is DBNull.Value Then
                                                strWert = ResourceStrings.LookupString(95157)
                                            Else
                                                ' The value is quoted with apostrophes doubled, or
                                                ' replaced by lookup 95157 when null.
                                                strWert = ResourceStrings.LookupString(22239) & drQTemp(1).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                                            End If
                                            dbZMass.pfcSqlCmd(ResourceStrings.LookupString(93089) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & strWert & ResourceStrings.LookupString(54824), False)
                                        Next
                                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(92724) & drQMass(ResourceStrings.LookupString(91357)).ToString, True, False)
                                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                                            dbZMass.pfcSqlCmd(ResourceStrings.LookupString(93179) & drQTemp(0).ToString & ResourceStrings.LookupString(19217) & drQTemp(1).ToString & ResourceStrings.LookupString(54824), False)
                                        Next
                                    End If
                                Else
                                    ' These are the same three copies as in the first
                                    ' cross-database branch, run inside the target.
                                    dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91265) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(93128) & drQMass(ResourceStrings.LookupString(91357)).ToString, False)
                                    dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91147) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(92847) & drQMass(ResourceStrings.LookupString(91357)).ToString, False)
                                    dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91535) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(92724) & drQMass(ResourceStrings.LookupString(91357)).ToString, False)
                                End If
                            Next
                        Next
                    Next
                Next
            End If
        Catch ex As Exception
            bOK = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return bOK
    End Function

    ''' <summary>
    ''' Copies the plan-level periods of an old-format plan with their hazards and texts. Hazard
    ''' trade references are translated through LISGPAlt, which SGPAltTeil1KopierenAbbruch must
    ''' have filled on this instance. Returns False after an error.
    ''' </summary>
    Public Function SGPAltTeil2KopierenAbbruch(ByVal SigeQuelle As Integer, ByVal SigeZiel As Integer, ByVal QuellDB As DatenbankVerbindung, ByVal ZielDB As DatenbankVerbindung, ByVal bImport As Boolean) As Boolean
        ' bOK stays True unless the Catch runs.
        Dim bOK As Boolean = True
        Try
            Dim dbQTemp As New DBDaten(QuellDB)
            Dim dbZTemp As New DBDaten(ZielDB)
            Dim drZTemp As DataRow
            ' strHerkunft picks the source wording for the final message.
            Dim strHerkunft As String
            ' Computed once; it decides the copy path for every period and for the plan-level
            ' texts.
            Dim bAndereDB As Boolean = isDBQuellDBZiel_un_gleich(QuellDB, ZielDB)
            If bImport Then
                strHerkunft = ResourceStrings.LookupString(35207)
            Else
                strHerkunft = ResourceStrings.LookupString(35200)
            End If

            Dim dbQZeit As New DBDaten(QuellDB)
            ' Periods are taken at plan level and selected by the source plan number.
            dbQZeit.HoleDaten(ResourceStrings.LookupString(93041) & SigeQuelle, True, False)
            Dim dbZZeit As New DBDaten(ZielDB)

            For Each drQZeit As DataRow In dbQZeit.Tabelle.Rows
                ' The period table is reloaded per period, so the new period's key in column 92355
                ' can be read from drZZeit after the save.
                dbZZeit.HoleDaten(ResourceStrings.LookupString(92995), True, False)
                Dim drZZeit As DataRow = dbZZeit.Tabelle.NewRow
                drZZeit(ResourceStrings.LookupString(35154)) = SigeZiel
                ' Source column 92328 feeds target column 37827, and 37869 feeds 37862. The other
                ' columns keep their names.
                drZZeit(ResourceStrings.LookupString(37844)) = drQZeit(ResourceStrings.LookupString(37844))
                drZZeit(ResourceStrings.LookupString(37827)) = drQZeit(ResourceStrings.LookupString(92328))
                drZZeit(ResourceStrings.LookupString(37358)) = drQZeit(ResourceStrings.LookupString(37358))
                drZZeit(ResourceStrings.LookupString(92316)) = drQZeit(ResourceStrings.LookupString(92316))
                drZZeit(ResourceStrings.LookupString(37862)) = drQZeit(ResourceStrings.LookupString(37869))
                drZZeit(ResourceStrings.LookupString(92289)) = drQZeit(ResourceStrings.LookupString(92289))
                drZZeit(ResourceStrings.LookupString(92296)) = drQZeit(ResourceStrings.LookupString(92296))
                drZZeit(ResourceStrings.LookupString(92412)) = drQZeit(ResourceStrings.LookupString(92412))
                dbZZeit.Tabelle.Rows.Add(drZZeit)
                ' The period is saved before its hazards, which take the period key from drZZeit.
                dbZZeit.Speichern("", Nothing)

                Dim dbQGef As New DBDaten(QuellDB)
                ' Hazards of the source period are selected by its column 92355 key.
                dbQGef.HoleDaten(ResourceStrings.LookupString(92389) & drQZeit(ResourceStrings.LookupString(92355)).ToString, True, False)
                Dim dbZGef As New DBDaten(ZielDB)
                ' The hazard table is loaded once per period, and one save writes all of that
                ' period's hazards.
                dbZGef.HoleDaten(ResourceStrings.LookupString(92365), False, False)
                For Each drQGef As DataRow In dbQGef.Tabelle.Rows
                    Dim drZGef As DataRow = dbZGef.Tabelle.NewRow
                    drZGef(ResourceStrings.LookupString(92355)) = drZZeit(ResourceStrings.LookupString(92355))
                    ' Columns 37874 and 92180 are copied unchanged.
                    drZGef(ResourceStrings.LookupString(37874)) = drQGef(ResourceStrings.LookupString(37874))
                    drZGef(ResourceStrings.LookupString(92180)) = drQGef(ResourceStrings.LookupString(92180))
                    ' A null trade reference is compared as 0. A reference with no entry in
                    ' LISGPAlt leaves the target column unset.
                    For i As Integer = 0 To LISGPAlt.Count - 1
                        Dim iFaGewNr As Integer
                        If drQGef(ResourceStrings.LookupString(92189)) Is DBNull.Value Then
                            iFaGewNr = 0
                        Else
                            iFaGewNr = CInt(drQGef(ResourceStrings.LookupString(92189)).ToString)
                        End If
                        ' Example: a hazard naming source trade 42, with a LISGPAlt entry mapping
                        ' 42 to 9031, is written with 9031.
                        If LISGPAlt(i).TSFaGewNrQuelle = iFaGewNr Then
                            drZGef(ResourceStrings.LookupString(92189)) = LISGPAlt(i).TSFaGewNrZiel
                            Exit For
                        End If
                    Next
                    dbZGef.Tabelle.Rows.Add(drZGef)
                Next
                dbZGef.Speichern("", Nothing)

                If bAndereDB Then
                    If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                        ' One statement copies the period's texts from the source named by
                        ' Servername and Database.
                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(92160) & drZZeit(ResourceStrings.LookupString(92355)).ToString & ResourceStrings.LookupString(92594) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(92663) & drQZeit(ResourceStrings.LookupString(92355)).ToString, False)
                    End If
                    If (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317)) Or (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196)) Then
                        ' dbQTemp and dbZTemp are shared by all periods and the plan-level step,
                        ' and are reloaded before each use.
                        dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & drZZeit(ResourceStrings.LookupString(92355)).ToString & ResourceStrings.LookupString(92631) & drQZeit(ResourceStrings.LookupString(92355)).ToString, True, False)
                        dbZTemp.HoleDaten(ResourceStrings.LookupString(92422), False, False)
                        For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                            drZTemp = dbZTemp.Tabelle.NewRow
                            drZTemp(ResourceStrings.LookupString(92355)) = drQTemp(ResourceStrings.LookupString(92355))
                            drZTemp(ResourceStrings.LookupString(92523)) = drQTemp(ResourceStrings.LookupString(92523))
                            ' Source column 92482 feeds target column 92499.
                            drZTemp(ResourceStrings.LookupString(92499)) = drQTemp(ResourceStrings.LookupString(92482))
                            drZTemp(ResourceStrings.LookupString(93873)) = drQTemp(ResourceStrings.LookupString(93873))
                            dbZTemp.Tabelle.Rows.Add(drZTemp)
                        Next
                        dbZTemp.Speichern("", Nothing)
                    End If
                    If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                        Dim dbQText As New DBDaten(QuellDB)
                        dbQText.HoleDaten(ResourceStrings.LookupString(36162) & drZZeit(ResourceStrings.LookupString(92355)).ToString & ResourceStrings.LookupString(93859) & drQZeit(ResourceStrings.LookupString(92355)).ToString, True, False)
                        For Each drQText As DataRow In dbQText.Tabelle.Rows
                            Dim strWert1, strWert2, strWert3 As String
                            If drQText(1) Is DBNull.Value Then
                                strWert1 = ResourceStrings.LookupString(95157)
                            Else
                                strWert1 = ResourceStrings.LookupString(22239) & drQText(1).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                            End If
                            If drQText(2) Is DBNull.Value Then
                                strWert2 = ResourceStrings.LookupString(95157)
                            Else
                                strWert2 = ResourceStrings.LookupString(22239) & drQText(2).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                            End If
                            If drQText(3) Is DBNull.Value Then
                                strWert3 = ResourceStrings.LookupString(95157)
                            Else
                                strWert3 = ResourceStrings.LookupString(22239) & drQText(3).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                            End If
                            ' Each row becomes one statement built from column 0 and three
                            ' prepared values.
                            dbZGef.pfcSqlCmd(ResourceStrings.LookupString(93907) & drQText(0).ToString & ResourceStrings.LookupString(19217) & strWert1 & ResourceStrings.LookupString(19217) & strWert2 & ResourceStrings.LookupString(19217) & strWert3 & ResourceStrings.LookupString(54824), False)
                        Next
                    End If
                Else
                    ' Within one database, one statement per period copies from the old period key
                    ' to the new one.
                    dbZGef.pfcSqlCmd(ResourceStrings.LookupString(92160) & drZZeit(ResourceStrings.LookupString(92355)).ToString & ResourceStrings.LookupString(93859) & drQZeit(ResourceStrings.LookupString(92355)).ToString, False)
                End If
            Next

            ' Plan-level texts are copied once, after all periods.
            If bAndereDB Then
                If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                    ' Plan-level texts are copied by plan number, from old to new.
                    dbZZeit.pfcSqlCmd(ResourceStrings.LookupString(93700) & SigeZiel & ResourceStrings.LookupString(93787) & QuellDB.Servername & ResourceStrings.LookupString(36059) & QuellDB.Verbindung.Database & ResourceStrings.LookupString(94141) & SigeQuelle, False)
                End If
                If (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(33196) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317)) Or (ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(33196)) Then
                    dbQTemp.HoleDaten(ResourceStrings.LookupString(36162) & SigeZiel & ResourceStrings.LookupString(94085) & SigeQuelle, True, False)
                    dbZTemp.HoleDaten(ResourceStrings.LookupString(94170), False, False)
                    For Each drQTemp As DataRow In dbQTemp.Tabelle.Rows
                        drZTemp = dbZTemp.Tabelle.NewRow
                        ' The target row's column 34115 gets the source's column 93992 value.
                        drZTemp(ResourceStrings.LookupString(34115)) = drQTemp(ResourceStrings.LookupString(93992))
                        drZTemp(ResourceStrings.LookupString(93970)) = drQTemp(ResourceStrings.LookupString(93970))
                        dbZTemp.Tabelle.Rows.Add(drZTemp)
                    Next
                    dbZTemp.Speichern("", Nothing)
                End If
                If ZielDB.DBType.ToUpper = ResourceStrings.LookupString(36317) And QuellDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                    Dim dbQText As New DBDaten(QuellDB)
                    dbQText.HoleDaten(ResourceStrings.LookupString(36162) & SigeZiel & ResourceStrings.LookupString(94085) & SigeQuelle, True, False)
                    For Each drQText As DataRow In dbQText.Tabelle.Rows
                        Dim strWert As String
                        If drQText(1) Is DBNull.Value Then
                            strWert = ResourceStrings.LookupString(95157)
                        Else
                            strWert = ResourceStrings.LookupString(22239) & drQText(1).ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                        End If
                        ' Each row is written with column 0 and the prepared value.
                        dbZZeit.pfcSqlCmd(ResourceStrings.LookupString(93959) & drQText(0).ToString & ResourceStrings.LookupString(19217) & strWert & ResourceStrings.LookupString(54824), False)
                    Next
                End If
            Else
                dbZZeit.pfcSqlCmd(ResourceStrings.LookupString(93700) & SigeZiel & ResourceStrings.LookupString(94045) & SigeQuelle, False)
            End If

            ' Shown only when no error occurred.
            MsgBox(ResourceStrings.LookupString(94674) & strHerkunft & ResourceStrings.LookupString(93329), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' bOK is set after reporting, and the function still returns normally.
            bOK = False
        End Try
        Return bOK
    End Function

    ''' <summary>
    ''' Fills the existing old-format plan SigeZiel from a newer-format plan, after
    ''' confirmation. It copies trades, modules, hazards and measures, then builds periods from
    ''' the period-item links. Cancelling either question leaves the target untouched.
    ''' </summary>
    Public Sub ClassiczuAlter(ByVal SigeQuelle As Integer, ByVal SigeZiel As Integer, ByVal NameAlt As String, ByVal NameNeu As String, ByVal QuellDB As DatenbankVerbindung, ByVal ZielDB As DatenbankVerbindung, ByVal bHinweisAnzeigen As Boolean)
        Try
            ' anzGewerke, anzMass and anzZeitraeume are counted for the final message.
            Dim anzGewerke As Integer = 0
            Dim anzMass As Integer = 0
            Dim bHinweis As Boolean = False
            ' dbHinweis is reused for every hint query.
            Dim dbHinweis As New DBDaten(QuellDB)

            ' Cancelling here returns before any query runs on the target.
            If MsgBox(ResourceStrings.LookupString(93400) & NameAlt & ResourceStrings.LookupString(93187) & NameNeu & ResourceStrings.LookupString(93279), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then Exit Sub

            Dim dbZFaGew As New DBDaten(ZielDB)
            ' The trade query that SGPAltTeil1KopierenAbbruch uses for its source serves here to
            ' see whether the target plan already holds trades.
            dbZFaGew.HoleDaten(ResourceStrings.LookupString(91839) & SigeZiel, True, False)
            Dim dbZMod As New DBDaten(ZielDB)
            dbZMod.HoleDaten(ResourceStrings.LookupString(86844) & SigeZiel, True, False)
            ' The second question appears only when the target plan already has trades or
            ' modules.
            If dbZFaGew.AnzahlZeilen > 0 Or dbZMod.AnzahlZeilen > 0 Then
                If Not (MsgBox(ResourceStrings.LookupString(86798), MsgBoxStyle.YesNo, ResourceStrings.LookupString(86241)) = MsgBoxResult.Yes) Then Exit Sub
            End If
            ' These statements run only after both confirmations and before anything is
            ' copied.
            dbZFaGew.pfcSqlCmd(ResourceStrings.LookupString(86238) & SigeZiel, False)
            dbZFaGew.pfcSqlCmd(ResourceStrings.LookupString(86052) & SigeZiel, False)
            dbZFaGew.pfcSqlCmd(ResourceStrings.LookupString(86024) & SigeZiel, False)

            Dim dbQGew As New DBDaten(QuellDB)
            ' Source trades are read with lookup 35314 followed directly by the plan number,
            ' without the suffix KopiereSigeClassic adds.
            dbQGew.HoleDaten(ResourceStrings.LookupString(35314) & SigeQuelle, True, False)

            For Each drQGew As DataRow In dbQGew.Tabelle.Rows
                ' The trade table is reloaded per trade, so the new trade row's key can be read
                ' after the save.
                dbZFaGew.HoleDaten(ResourceStrings.LookupString(86108), True, False)
                anzGewerke = anzGewerke + 1
                Dim drZFaGew As DataRow = dbZFaGew.Tabelle.NewRow
                drZFaGew(ResourceStrings.LookupString(35154)) = SigeZiel
                ' Columns map from the newer format: 9775 to 37072, 40857 to 91862, and 45162 to
                ' 86447. Columns 91868 and 91846 are set to 1 instead of copied.
                drZFaGew(ResourceStrings.LookupString(37072)) = drQGew(ResourceStrings.LookupString(9775))
                drZFaGew(ResourceStrings.LookupString(91862)) = drQGew(ResourceStrings.LookupString(40857))
                drZFaGew(ResourceStrings.LookupString(86447)) = drQGew(ResourceStrings.LookupString(45162))
                drZFaGew(ResourceStrings.LookupString(53149)) = drQGew(ResourceStrings.LookupString(53149))
                drZFaGew(ResourceStrings.LookupString(91868)) = 1
                drZFaGew(ResourceStrings.LookupString(91846)) = 1
                dbZFaGew.Tabelle.Rows.Add(drZFaGew)
                ' The trade is saved before its periods and modules, which take the new trade key
                ' from drZFaGew column 36908.
                dbZFaGew.Speichern("", Nothing)

                Dim dbQZeit As New DBDaten(QuellDB)
                ' Periods of the source trade are selected with the same lookup KopiereSigeClassic
                ' uses.
                dbQZeit.HoleDaten(ResourceStrings.LookupString(37337) & drQGew(ResourceStrings.LookupString(44659)).ToString, True, False)
                Dim dbZZeit As New DBDaten(ZielDB)
                ' The period table is loaded once per trade, and one save then writes all of that
                ' trade's periods.
                dbZZeit.HoleDaten(ResourceStrings.LookupString(91850), False, False)
                For Each drQZeit As DataRow In dbQZeit.Tabelle.Rows
                    Dim drZZeit As DataRow = dbZZeit.Tabelle.NewRow
                    drZZeit(ResourceStrings.LookupString(36908)) = drZFaGew(ResourceStrings.LookupString(36908))
                    ' Source columns 44623, 44981 and 44967 feed target columns 36882, 36870 and
                    ' 36876.
                    drZZeit(ResourceStrings.LookupString(36882)) = drQZeit(ResourceStrings.LookupString(44623))
                    drZZeit(ResourceStrings.LookupString(36870)) = drQZeit(ResourceStrings.LookupString(44981))
                    drZZeit(ResourceStrings.LookupString(36876)) = drQZeit(ResourceStrings.LookupString(44967))
                    dbZZeit.Tabelle.Rows.Add(drZZeit)
                Next
                dbZZeit.Speichern("", Nothing)

                Dim SGPAlt As New LegacyStructureMapping
                ' The source side of the mapping is column 45162 of the trade. The period hazards
                ' are matched on this value in the last step.
                SGPAlt.TSFaGewNrQuelle = CLng(drQGew(ResourceStrings.LookupString(45162)).ToString)
                SGPAlt.TSFaGewNrZiel = CLng(drZFaGew(ResourceStrings.LookupString(36908)).ToString)
                LISGPAlt.Add(SGPAlt)

                Dim dbQMod As New DBDaten(QuellDB)
                ' Modules of the source trade are selected by column 38464.
                dbQMod.HoleDaten(ResourceStrings.LookupString(86441) & drQGew(ResourceStrings.LookupString(38464)).ToString & ResourceStrings.LookupString(86293), True, False)
                ' This object is created without a connection. Each use sets one, because the
                ' two module ranges are read from different connections.
                Dim dbModInfo As New DBDaten()
                ' dtGef receives the hazard table from whichever branch runs.
                Dim dtGef As New DataTable()

                For Each drQMod As DataRow In dbQMod.Tabelle.Rows
                    ' The module table is reloaded per module, so the new module's key can be read
                    ' after the save.
                    dbZMod.HoleDaten(ResourceStrings.LookupString(86394), True, False)
                    Dim drZMod As DataRow = dbZMod.Tabelle.NewRow
                    If QuellDB.Servername.ToUpper = ResourceStrings.LookupString(33196) Then
                        drZMod(ResourceStrings.LookupString(40747)) = drQMod(ResourceStrings.LookupString(40747))
                    Else
                        drZMod(ResourceStrings.LookupString(40747)) = drQMod(ResourceStrings.LookupString(40747))
                    End If
                    ' Numbers below 100000 are read from AppGlobals.SecondaryConnection; all
                    ' others from ZielDB. Rows(0) must exist, otherwise the outer Catch ends
                    ' the conversion.
                    If CInt(drQMod(ResourceStrings.LookupString(40747)).ToString) < 100000 Then
                        dbModInfo.Verbindung = AppGlobals.SecondaryConnection
                        dbModInfo.HoleDaten(ResourceStrings.LookupString(86350) & drQMod(ResourceStrings.LookupString(40747)).ToString, True, False)
                        ' Standard modules take name and content from columns 9759 and 57551. Own
                        ' modules take them from 57376 and 58310.
                        drZMod(ResourceStrings.LookupString(92085)) = dbModInfo.Tabelle.Rows(0)(ResourceStrings.LookupString(9759))
                        drZMod(ResourceStrings.LookupString(92091)) = dbModInfo.Tabelle.Rows(0)(ResourceStrings.LookupString(57551))
                    Else
                        dbModInfo.Verbindung = ZielDB
                        dbModInfo.HoleDaten(ResourceStrings.LookupString(87721) & drQMod(ResourceStrings.LookupString(40747)).ToString, True, False)
                        drZMod(ResourceStrings.LookupString(92085)) = dbModInfo.Tabelle.Rows(0)(ResourceStrings.LookupString(57376))
                        drZMod(ResourceStrings.LookupString(92091)) = dbModInfo.Tabelle.Rows(0)(ResourceStrings.LookupString(58310))
                    End If
                    ' The module points at the new trade.
                    drZMod(ResourceStrings.LookupString(87793)) = drZFaGew(ResourceStrings.LookupString(36908))
                    dbZMod.Tabelle.Rows.Add(drZMod)
                    ' The module is saved before its hazards, which take the module key from
                    ' drZMod column 92148.
                    dbZMod.Speichern("", Nothing)

                    If CInt(drQMod(ResourceStrings.LookupString(40747)).ToString) < 100000 Then
                        Dim dbQGefStamm As New DBDaten(AppGlobals.SecondaryConnection)
                        Dim dbAuswahl As New DBDaten(AppGlobals.FDB)
                        ' The selection rows come from AppGlobals.FDB and are keyed by the source
                        ' module row's column 36576.
                        dbAuswahl.HoleDaten(ResourceStrings.LookupString(87783) & drQMod(ResourceStrings.LookupString(36576)).ToString, True, False)
                        ' With no selection rows, all hazards of the standard module are
                        ' taken; otherwise only the selected ones. The list puts lookup 19217
                        ' between values and lookup 54824 after the last. For three selected
                        ' ids, the loop adds the first two with separators and the third is
                        ' appended after it.
                        If dbAuswahl.AnzahlZeilen = 0 Then
                            dbQGefStamm.HoleDaten(ResourceStrings.LookupString(87607) & drQMod(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(87577), True, False)
                        Else
                            Dim strSql As String = ResourceStrings.LookupString(87607) & drQMod(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(87561)
                            Dim anzAuswahl As Integer = dbAuswahl.AnzahlZeilen
                            ' With one selected id the loop body never runs, and the only id is
                            ' appended with lookup 54824.
                            For i As Integer = 0 To anzAuswahl - 2
                                strSql = strSql & dbAuswahl.Tabelle.Rows(i)(ResourceStrings.LookupString(40922)).ToString & ResourceStrings.LookupString(19217)
                            Next
                            strSql = strSql & dbAuswahl.Tabelle.Rows(anzAuswahl - 1)(ResourceStrings.LookupString(40922)).ToString & ResourceStrings.LookupString(54824)
                            ' Lookup 87673 closes the query after the list.
                            strSql &= ResourceStrings.LookupString(87673)
                            dbQGefStamm.HoleDaten(strSql, True, False)
                        End If
                        dtGef = dbQGefStamm.Tabelle
                    Else
                        Dim dbQGefEigen As New DBDaten(QuellDB)
                        ' Hazards of own modules come from QuellDB, filtered by module number and
                        ' module row.
                        dbQGefEigen.HoleDaten(ResourceStrings.LookupString(87657) & drQMod(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(87992) & drQMod(ResourceStrings.LookupString(36576)).ToString & ResourceStrings.LookupString(88039), True, False)
                        dtGef = dbQGefEigen.Tabelle
                    End If

                    Dim dbZGef As New DBDaten(ZielDB)
                    For Each drQGef As DataRow In dtGef.Rows
                        ' The hazard table is reloaded per hazard, so its key can be read after
                        ' the save.
                        dbZGef.HoleDaten(ResourceStrings.LookupString(88020), True, False)
                        Dim drZGef As DataRow = dbZGef.Tabelle.NewRow
                        drZGef(ResourceStrings.LookupString(92148)) = drZMod(ResourceStrings.LookupString(92148))
                        If CInt(drQMod(ResourceStrings.LookupString(40747)).ToString) < 100000 Then
                            ' Standard hazards map columns 9679 and 57578, while own hazards map
                            ' 58316 and 95363.
                            drZGef(ResourceStrings.LookupString(91939)) = drQGef(ResourceStrings.LookupString(9679))
                            drZGef(ResourceStrings.LookupString(57578)) = drQGef(ResourceStrings.LookupString(57578))
                        Else
                            drZGef(ResourceStrings.LookupString(91939)) = drQGef(ResourceStrings.LookupString(58316))
                            drZGef(ResourceStrings.LookupString(57578)) = drQGef(ResourceStrings.LookupString(95363))
                        End If
                        dbZGef.Tabelle.Rows.Add(drZGef)
                        ' The hazard is saved before its measures, which take the hazard key from
                        ' drZGef column 92025.
                        dbZGef.Speichern("", Nothing)

                        Dim dtMass As DataTable
                        If CInt(drQMod(ResourceStrings.LookupString(40747)).ToString) < 100000 Then
                            Dim dbQMassStamm As New DBDaten(AppGlobals.SecondaryConnection)
                            Dim dbMassAuswahl As New DBDaten(AppGlobals.FDB)
                            ' The measure selection is keyed like the hazard selection, but read
                            ' with lookup 87841.
                            dbMassAuswahl.HoleDaten(ResourceStrings.LookupString(87841) & drQMod(ResourceStrings.LookupString(36576)).ToString, True, False)
                            If dbMassAuswahl.AnzahlZeilen = 0 Then
                                ' Without a selection, all measures of the standard hazard number
                                ' in column 57578 are read.
                                dbQMassStamm.HoleDaten(ResourceStrings.LookupString(87933) & drQGef(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(87874), True, False)
                            Else
                                Dim anzMassAuswahl As Integer = dbMassAuswahl.AnzahlZeilen
                                Dim strSqlMass As String = ResourceStrings.LookupString(87933) & drQGef(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(87219)
                                ' This list is built the same way as the hazard selection
                                ' above.
                                For i As Integer = 0 To anzMassAuswahl - 2
                                    strSqlMass = strSqlMass & dbMassAuswahl.Tabelle.Rows(i)(ResourceStrings.LookupString(36843)).ToString & ResourceStrings.LookupString(19217)
                                Next
                                strSqlMass = strSqlMass & dbMassAuswahl.Tabelle.Rows(anzMassAuswahl - 1)(ResourceStrings.LookupString(36843)).ToString & ResourceStrings.LookupString(54824)
                                strSqlMass &= ResourceStrings.LookupString(87874)
                                dbQMassStamm.HoleDaten(strSqlMass, True, False)
                            End If
                            dtMass = dbQMassStamm.Tabelle
                        Else
                            Dim dbQMassEigen As New DBDaten(AppGlobals.FDB)
                            ' Measures of own modules are read from AppGlobals.FDB, filtered by
                            ' hazard number and module row.
                            dbQMassEigen.HoleDaten(ResourceStrings.LookupString(87200) & drQGef(ResourceStrings.LookupString(95363)).ToString & ResourceStrings.LookupString(87284) & drQMod(ResourceStrings.LookupString(36576)).ToString & ResourceStrings.LookupString(87103), True, False)
                            dtMass = dbQMassEigen.Tabelle
                        End If

                        Dim dbZMass As New DBDaten(ZielDB)
                        ' The measure table is loaded once per hazard, and each measure is saved
                        ' right after it is added.
                        dbZMass.HoleDaten(ResourceStrings.LookupString(91994), True, False)
                        For Each drQMass As DataRow In dtMass.Rows
                            ' anzMass counts every measure row written.
                            anzMass = anzMass + 1
                            Dim drZMass As DataRow = dbZMass.Tabelle.NewRow
                            drZMass(ResourceStrings.LookupString(92025)) = drZGef(ResourceStrings.LookupString(92025))
                            If CInt(drQMod(ResourceStrings.LookupString(40747)).ToString) < 100000 Then
                                ' Standard measures map columns 9488, 2688 and 37965, while own
                                ' measures map 58912, 97781 and 59192.
                                drZMass(ResourceStrings.LookupString(91305)) = drQMass(ResourceStrings.LookupString(9488))
                                drZMass(ResourceStrings.LookupString(91293)) = drQMass(ResourceStrings.LookupString(2688))
                                drZMass(ResourceStrings.LookupString(37965)) = drQMass(ResourceStrings.LookupString(37965))
                            Else
                                drZMass(ResourceStrings.LookupString(91305)) = drQMass(ResourceStrings.LookupString(58912))
                                drZMass(ResourceStrings.LookupString(91293)) = drQMass(ResourceStrings.LookupString(97781))
                                drZMass(ResourceStrings.LookupString(37965)) = drQMass(ResourceStrings.LookupString(59192))
                            End If
                            dbZMass.Tabelle.Rows.Add(drZMass)
                            ' The measure is saved before the lookup below, which uses its column
                            ' 37965 and, for the texts, its column 91357.
                            dbZMass.Speichern("", Nothing)

                            Dim dbZAlt As New DBDaten(ZielDB)
                            ' The old row is found by the source module row and the new measure
                            ' number.
                            dbZAlt.HoleDaten(ResourceStrings.LookupString(87084) & drQMod(ResourceStrings.LookupString(36576)).ToString & ResourceStrings.LookupString(87154) & drZMass(ResourceStrings.LookupString(37965)).ToString, True, False)
                            ' More than one matching row stops the conversion with a message.
                            ' The statements at 1310 to 1312 and every row saved so far stay
                            ' in place.
                            If dbZAlt.AnzahlZeilen > 1 Then
                                MsgBox(ResourceStrings.LookupString(87139), MsgBoxStyle.Critical, ResourceStrings.LookupString(87110))
                                Exit Sub
                            End If
                            If dbZAlt.AnzahlZeilen = 1 Then
                                If Not bHinweis Then
                                    ' The hint query uses the 37955 value of the row just found.
                                    dbHinweis.HoleDaten(ResourceStrings.LookupString(36735) & dbZAlt.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString, True, False)
                                    If dbHinweis.AnzahlZeilen > 0 Then bHinweis = True
                                End If
                                ' Each text statement must succeed. A failure throws with its
                                ' own message, and the outer Catch reports it.
                                Dim bErfolg As Boolean = dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91265) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(87443) & dbZAlt.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString, False)
                                If Not bErfolg Then Throw New Exception(ResourceStrings.LookupString(87533))
                                bErfolg = dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91147) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(87502) & dbZAlt.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString, False)
                                If Not bErfolg Then Throw New Exception(ResourceStrings.LookupString(87320))
                                bErfolg = dbZMass.pfcSqlCmd(ResourceStrings.LookupString(91535) & drZMass(ResourceStrings.LookupString(91357)).ToString & ResourceStrings.LookupString(87418) & dbZAlt.Tabelle.Rows(0)(ResourceStrings.LookupString(37955)).ToString, False)
                                If Not bErfolg Then Throw New Exception(ResourceStrings.LookupString(88757))
                            End If
                        Next
                    Next
                Next
            Next

            Dim anzZeitraeume As Integer = 0
            Dim sortNr As Integer = 0
            Dim dbZZeit2 As New DBDaten(ZielDB)
            ' Target periods are loaded once, and new rows are added and saved one at a time.
            dbZZeit2.HoleDaten(ResourceStrings.LookupString(92995), True, False)
            Dim dbZGeGef As New DBDaten(ZielDB)
            ' The link rows carry the two period keys and the text that KopiereSigeClassic writes
            ' in its pairing step, in columns 94298, 94282 and 37628.
            dbZGeGef.HoleDaten(ResourceStrings.LookupString(88727), True, False)
            Dim dbZGefVerweis As New DBDaten(ZielDB)
            ' A link row becomes a period only if the source plan has hazards that refer to
            ' it. sortNr grows only for those rows, so the periods are numbered 1, 2, 3
            ' without gaps.
            For Each drGeGef As DataRow In dbZGeGef.Tabelle.Rows
                ' Source hazards are selected by the plan and the two period keys of the link row.
                dbZGefVerweis.HoleDaten(ResourceStrings.LookupString(88716) & SigeQuelle & ResourceStrings.LookupString(88651) & drGeGef(ResourceStrings.LookupString(94298)).ToString & ResourceStrings.LookupString(89003) & drGeGef(ResourceStrings.LookupString(94282)).ToString & ResourceStrings.LookupString(54824), True, False)
                If dbZGefVerweis.AnzahlZeilen > 0 Then
                    anzZeitraeume = anzZeitraeume + 1
                    sortNr = sortNr + 1
                    Dim drZZeit2 As DataRow = dbZZeit2.Tabelle.NewRow
                    drZZeit2(ResourceStrings.LookupString(35154)) = SigeZiel
                    ' Column 37844 gets the fixed value of lookup 37831.
                    drZZeit2(ResourceStrings.LookupString(37844)) = ResourceStrings.LookupString(37831)
                    drZZeit2(ResourceStrings.LookupString(37827)) = sortNr
                    ' The period text is lookup 88973 followed by the link row's text.
                    drZZeit2(ResourceStrings.LookupString(37369)) = ResourceStrings.LookupString(88973) & drGeGef(ResourceStrings.LookupString(37628)).ToString
                    dbZZeit2.Tabelle.Rows.Add(drZZeit2)
                    ' The period is saved before its hazards, which take the period key from
                    ' drZZeit2 column 92355.
                    dbZZeit2.Speichern("", Nothing)

                    Dim dbZZeitGef As New DBDaten(ZielDB)
                    ' The hazard table is loaded once per period, and one save writes all of that
                    ' period's hazards.
                    dbZZeitGef.HoleDaten(ResourceStrings.LookupString(88883), True, False)
                    For Each drGefVerweis As DataRow In dbZGefVerweis.Tabelle.Rows
                        Dim drZZeitGef As DataRow = dbZZeitGef.Tabelle.NewRow
                        drZZeitGef(ResourceStrings.LookupString(92355)) = drZZeit2(ResourceStrings.LookupString(92355))
                        ' The hazard text comes from column 9775 of the source hazard row.
                        drZZeitGef(ResourceStrings.LookupString(92180)) = drGefVerweis(ResourceStrings.LookupString(9775))
                        For i As Integer = 0 To LISGPAlt.Count - 1
                            ' A hazard whose trade has no entry in LISGPAlt gets neither a
                            ' trade reference nor a position.
                            If LISGPAlt(i).TSFaGewNrQuelle = CLng(drGefVerweis(ResourceStrings.LookupString(45162)).ToString) Then
                                drZZeitGef(ResourceStrings.LookupString(92189)) = LISGPAlt(i).TSFaGewNrZiel
                                ' The position is computed from the new trade key and the target
                                ' plan.
                                drZZeitGef(ResourceStrings.LookupString(88858)) = clsSiGePlanAlter.PosInSeldarioAlter(LISGPAlt(i).TSFaGewNrZiel, SigeZiel)
                                Exit For
                            End If
                        Next
                        dbZZeitGef.Tabelle.Rows.Add(drZZeitGef)
                    Next
                    dbZZeitGef.Speichern("", Nothing)
                End If
            Next

            ' The message lists the trades, measures and periods written.
            Dim strMeldung As String = ResourceStrings.LookupString(88846) & anzGewerke & ResourceStrings.LookupString(88204) & anzMass & ResourceStrings.LookupString(88304) & anzZeitraeume & ResourceStrings.LookupString(88289)
            If bHinweis Then
                strMeldung &= ResourceStrings.LookupString(94589)
            End If
            MsgBox(strMeldung, MsgBoxStyle.Information, ResourceStrings.LookupString(88260))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Copies one trade within AppGlobals.FDB into plan SigeplanZiel with its modules, hazards,
    ''' texts and periods. Either naming question can cancel the copy before anything is
    ''' written.
    ''' </summary>
    Public Sub Gewerkkopieren(ByVal GewQuelle As Integer, ByVal SigeplanZiel As Integer, ByVal SigeZielname As String)
        Try
            Dim hinw As String = ""
            Dim anzMass As Integer = 0
            Dim neuerName As String = ""
            Dim dbId As New DBDaten(AppGlobals.FDB)
            Dim dbQGew As New DBDaten(AppGlobals.FDB)
            ' The source trade is read from AppGlobals.FDB, and the target is the same database.
            dbQGew.HoleDaten(ResourceStrings.LookupString(88111) & GewQuelle, True, False)
            Dim bHinweis As Boolean = False
            Dim dbHinweis As New DBDaten(AppGlobals.FDB)
            ' An unknown trade id returns without any message.
            If dbQGew.AnzahlZeilen = 0 Then Exit Sub

            Dim drQGew As DataRow = dbQGew.Tabelle.Rows(0)
            ' The name starts from the source trade name and may get up to two suffixes.
            neuerName = drQGew(ResourceStrings.LookupString(9775)).ToString
            ' Copying a trade into its own plan needs confirmation and adds the suffix 88528
            ' to the name.
            If CInt(drQGew(ResourceStrings.LookupString(35154)).ToString) = SigeplanZiel Then
                If MsgBox(ResourceStrings.LookupString(88179), MsgBoxStyle.YesNo, ResourceStrings.LookupString(88555)) = MsgBoxResult.Yes Then
                    neuerName &= ResourceStrings.LookupString(88528)
                Else
                    Exit Sub
                End If
            End If

            Dim dbPruef As New DBDaten(AppGlobals.FDB)
            ' The name check runs after the own-plan suffix, so both suffixes can be added in
            ' turn.
            dbPruef.HoleDaten(ResourceStrings.LookupString(88519) & SigeplanZiel & ResourceStrings.LookupString(88361) & neuerName.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
            Dim anzGleich As Integer = dbPruef.AnzahlZeilen
            ' When trades with this name already exist, their count goes into the suffix built
            ' from lookups 60405 and 54824. With 2 equal names, the suffix holds 2.
            If anzGleich > 0 Then
                If MsgBox(ResourceStrings.LookupString(88346) & neuerName & ResourceStrings.LookupString(88447) & anzGleich & ResourceStrings.LookupString(89842), MsgBoxStyle.YesNo, ResourceStrings.LookupString(88555)) = MsgBoxResult.Yes Then
                    neuerName = neuerName & ResourceStrings.LookupString(60405) & anzGleich.ToString & ResourceStrings.LookupString(54824)
                Else
                    Exit Sub
                End If
            End If

            ' dbPruef is reused to find the highest sort value in the target plan.
            dbPruef.HoleDaten(ResourceStrings.LookupString(89854) & SigeplanZiel, True, False)
            Dim maxSort As Integer
            ' No rows or a null value count as 0, so the copy sorts after the last trade: a
            ' maximum of 7 gives 8, and an empty plan gives 1.
            If dbPruef.AnzahlZeilen = 0 Then
                maxSort = 0
            Else
                If dbPruef.Tabelle.Rows(0)(0) Is DBNull.Value Then
                    maxSort = 0
                Else
                    maxSort = CInt(dbPruef.Tabelle.Rows(0)(0).ToString)
                End If
            End If

            Dim dbZGew As New DBDaten(AppGlobals.FDB)
            dbZGew.HoleDaten(ResourceStrings.LookupString(89659), True, False)
            Dim drZGew As DataRow = dbZGew.Tabelle.NewRow
            drZGew(ResourceStrings.LookupString(35154)) = SigeplanZiel
            ' Column 45162 gets a fresh number from FreieGewIdErmitteln.
            drZGew(ResourceStrings.LookupString(45162)) = clsSigePlanTools.FreieGewIdErmitteln()
            drZGew(ResourceStrings.LookupString(9775)) = neuerName
            drZGew(ResourceStrings.LookupString(40857)) = maxSort + 1
            ' Source column 89611 feeds target column 53149.
            drZGew(ResourceStrings.LookupString(53149)) = drQGew(ResourceStrings.LookupString(89611))
            dbZGew.Tabelle.Rows.Add(drZGew)
            ' The trade is saved before the modules, hazards and periods, which read the new key
            ' from drZGew.
            dbZGew.Speichern("", Nothing)
            ' The generated key is copied from Rows(0) into drZGew, where the child rows read
            ' it. Rows(0) must be the new row.
            drZGew(ResourceStrings.LookupString(57365)) = dbZGew.Tabelle.Rows(0)(ResourceStrings.LookupString(57365))

            Dim dbQMod As New DBDaten(AppGlobals.FDB)
            ' Modules of the source trade are selected by its column 37166.
            dbQMod.HoleDaten(ResourceStrings.LookupString(89719) & drQGew(ResourceStrings.LookupString(37166)).ToString, True, False)
            Dim dbZMod As New DBDaten(AppGlobals.FDB)
            Dim dbQGefTest As New DBDaten(AppGlobals.FDB)
            Dim dbQGef As New DBDaten(AppGlobals.FDB)
            Dim dbZGef As New DBDaten(AppGlobals.FDB)
            ' The target hazard table is loaded once, and each hazard is saved right after it is
            ' added.
            dbZGef.HoleDaten(ResourceStrings.LookupString(89681), True, False)

            For Each drQMod As DataRow In dbQMod.Tabelle.Rows
                ' The module table is reloaded per module, so the Rows(0) read after the save is
                ' the new module.
                dbZMod.HoleDaten(ResourceStrings.LookupString(90041), True, False)
                dbQGefTest.HoleDaten(ResourceStrings.LookupString(89996) & drQMod(ResourceStrings.LookupString(36576)).ToString, True, False)
                ' Modules without hazards are skipped, and hinw adds one note to the final
                ' message.
                If dbQGefTest.AnzahlZeilen = 0 Then
                    hinw = ResourceStrings.LookupString(90066)
                Else
                    Dim drZMod As DataRow = dbZMod.Tabelle.NewRow
                    drZMod(ResourceStrings.LookupString(44659)) = drZGew(ResourceStrings.LookupString(44659))
                    ' Source column 40747 feeds target column 57541.
                    drZMod(ResourceStrings.LookupString(57541)) = drQMod(ResourceStrings.LookupString(40747))
                    drZMod(ResourceStrings.LookupString(46883)) = drQMod(ResourceStrings.LookupString(46883))
                    drZMod(ResourceStrings.LookupString(40857)) = drQMod(ResourceStrings.LookupString(40857))
                    dbZMod.Tabelle.Rows.Add(drZMod)
                    dbZMod.Speichern("", Nothing)
                    ' Rows(0) must be the module row just saved.
                    drZMod(ResourceStrings.LookupString(36576)) = dbZMod.Tabelle.Rows(0)(ResourceStrings.LookupString(89867))

                    ' The test query is run again, this time to load the hazards to copy.
                    dbQGef.HoleDaten(ResourceStrings.LookupString(89996) & drQMod(ResourceStrings.LookupString(36576)).ToString, True, False)
                    For Each drQGef As DataRow In dbQGef.Tabelle.Rows
                        Dim drZGef As DataRow = dbZGef.Tabelle.NewRow
                        ' The hazard points at the new module, the new trade and SigeplanZiel.
                        drZGef(ResourceStrings.LookupString(36576)) = drZMod(ResourceStrings.LookupString(36576))
                        drZGef(ResourceStrings.LookupString(44659)) = drZGew(ResourceStrings.LookupString(37166))
                        drZGef(ResourceStrings.LookupString(35154)) = SigeplanZiel
                        drZGef(ResourceStrings.LookupString(45162)) = drZGew(ResourceStrings.LookupString(45162))
                        drZGef(ResourceStrings.LookupString(40747)) = drZMod(ResourceStrings.LookupString(40747))
                        drZGef(ResourceStrings.LookupString(57578)) = drQGef(ResourceStrings.LookupString(57578))
                        drZGef(ResourceStrings.LookupString(37965)) = drQGef(ResourceStrings.LookupString(37965))
                        drZGef(ResourceStrings.LookupString(37999)) = drQGef(ResourceStrings.LookupString(37999))
                        drZGef(ResourceStrings.LookupString(37973)) = drQGef(ResourceStrings.LookupString(37973))
                        drZGef(ResourceStrings.LookupString(37978)) = drQGef(ResourceStrings.LookupString(37978))
                        drZGef(ResourceStrings.LookupString(36774)) = drQGef(ResourceStrings.LookupString(36774))
                        drZGef(ResourceStrings.LookupString(36754)) = drQGef(ResourceStrings.LookupString(36754))
                        drZGef(ResourceStrings.LookupString(36779)) = drQGef(ResourceStrings.LookupString(36779))
                        drZGef(ResourceStrings.LookupString(36761)) = drQGef(ResourceStrings.LookupString(36761))
                        drZGef(ResourceStrings.LookupString(36749)) = drQGef(ResourceStrings.LookupString(36749))
                        drZGef(ResourceStrings.LookupString(36853)) = drQGef(ResourceStrings.LookupString(36853))
                        drZGef(ResourceStrings.LookupString(2688)) = drQGef(ResourceStrings.LookupString(2688))
                        ' This column is left empty in the copy instead of being taken from
                        ' the source.
                        drZGef(ResourceStrings.LookupString(89983)) = DBNull.Value
                        drZGef(ResourceStrings.LookupString(40944)) = drQGef(ResourceStrings.LookupString(40944))
                        dbZGef.Tabelle.Rows.Add(drZGef)
                        dbZGef.Speichern("", Nothing)
                        ' The new hazard's key comes from a separate query run right after the
                        ' save. It is stored in the row before the text statements below use
                        ' it.
                        dbId.HoleDaten(ResourceStrings.LookupString(89958), True, False)
                        drZGef(ResourceStrings.LookupString(60524)) = dbId.Tabelle.Rows(0)(0)

                        ' Four statements copy linked texts from the old 37955 value to the new
                        ' one. The hint check sits between the first and the second statement.
                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(36696) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(36289) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                        If Not bHinweis Then
                            dbHinweis.HoleDaten(ResourceStrings.LookupString(36735) & drQGef(ResourceStrings.LookupString(37955)).ToString, True, False)
                            If dbHinweis.AnzahlZeilen > 0 Then bHinweis = True
                        End If
                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(35873) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(36170) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(89926) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(89239) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                        dbZGef.pfcSqlCmd(ResourceStrings.LookupString(36278) & drZGef(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(94945) & drQGef(ResourceStrings.LookupString(37955)).ToString, False)
                        ' anzMass goes up once per copied hazard row.
                        anzMass = anzMass + 1
                    Next
                End If
            Next

            Dim dbQZeit As New DBDaten(AppGlobals.FDB)
            ' Periods of the source trade are selected by its column 57365.
            dbQZeit.HoleDaten(ResourceStrings.LookupString(37337) & drQGew(ResourceStrings.LookupString(57365)).ToString, True, False)
            Dim dbZZeit As New DBDaten(AppGlobals.FDB)
            ' The period table is loaded once, and one save writes all periods.
            dbZZeit.HoleDaten(ResourceStrings.LookupString(89318), True, False)
            For Each drQZeit As DataRow In dbQZeit.Tabelle.Rows
                Dim drZZeit As DataRow = dbZZeit.Tabelle.NewRow
                ' Each period points at the new trade through column 44659.
                drZZeit(ResourceStrings.LookupString(44659)) = drZGew(ResourceStrings.LookupString(37166))
                drZZeit(ResourceStrings.LookupString(44623)) = drQZeit(ResourceStrings.LookupString(44623))
                drZZeit(ResourceStrings.LookupString(44981)) = drQZeit(ResourceStrings.LookupString(44981))
                drZZeit(ResourceStrings.LookupString(44967)) = drQZeit(ResourceStrings.LookupString(44967))
                dbZZeit.Tabelle.Rows.Add(drZZeit)
            Next
            dbZZeit.Speichern("", Nothing)

            ' The message names the source trade, the target plan, the count and hinw.
            Dim strMeldung As String = ResourceStrings.LookupString(89142) & drQGew(ResourceStrings.LookupString(9775)).ToString & ResourceStrings.LookupString(89130) & SigeZielname & ResourceStrings.LookupString(89112) & anzMass & ResourceStrings.LookupString(89192) & hinw
            If bHinweis Then
                strMeldung &= ResourceStrings.LookupString(94589)
            End If
            MsgBox(strMeldung, MsgBoxStyle.Information, ResourceStrings.LookupString(88260))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Links an item number from a source period to the key of the new target period. Text is
    ''' filled only for entries in LIGeGefQuelle.
    ''' </summary>
    Public Class ItemMapping
        Public OldItemNumber As Integer
        Public NewTimeNumber As Integer
        Public Text As String
    End Class

    ''' <summary>
    ''' Maps one source hazard and measure of a custom module to their numbers in the target.
    ''' </summary>
    Public Class ClASModulDetails
        ''' <summary>
        ''' This is set only for mapped details; copied details leave it at 0.
        ''' </summary>
        Public BstGewModNrQuelle As Long
        Public ASModulNrQuelle As Long
        ''' <summary>
        ''' The preliminary entries are filtered into LIASModUmsetzenDetailsOK on this value.
        ''' </summary>
        Public ASModulNrZiel As Long
        Public ASGefNrQuelle As Long
        ''' <summary>
        ''' This is the target hazard number written to hazard column 57578.
        ''' </summary>
        Public TargetItemNumber As Long
        Public ASMassNrQuelle As Long
        ''' <summary>
        ''' This is the target measure number written to hazard column 37965.
        ''' </summary>
        Public ASMassNrZiel As Long
    End Class

    ''' <summary>
    ''' One custom-module reference of the source plan and where it goes in the target.
    ''' ASModulNrZiel is 0 until numbered, and -1 for a repeated source module that is not
    ''' copied again.
    ''' </summary>
    Public Class ClASModule
        ''' <summary>
        ''' This is the key of the source measure row from column 36576, which KopiereSigeClassic
        ''' matches measures on.
        ''' </summary>
        Public BstGewModNrQuelle As Long
        Public ASModulNrQuelle As Long
        ''' <summary>
        ''' This is set only for copied modules; mapped modules leave it unset.
        ''' </summary>
        Public ASModulBezQuelle As String
        Public ASModulInhaltQuelle As String
        Public ASModulNrZiel As Long
        Public ASModulBezZiel As String
        Public ASModulInhaltZiel As String
    End Class

    Public Class CLAModule
        Public ArbModIdQuelle As Long
        Public AModulNrQuelle As Long
        Public AModulBezQuelle As String
        Public AModulInhaltQuelle As String
        Public AModulNrZiel As Long
        Public AModulBezZiel As String
        Public AModulInhaltZiel As String
    End Class

    Public Class CLAModulDetails
        Public KatIdQuelle As Long
        Public KatIdZiel As Long
        Public FakIdQuelle As Long
        Public FakIdZiel As Long
        Public TgfIdQuelle As Long
        Public TgfIdZiel As Long
        Public FraIdQuelle As Long
        Public FraIdZiel As Long
        Public SchutzIdQuelle As Long
        Public SchutzIdZiel As Long
    End Class

    ''' <summary>
    ''' Pairs a source trade number with the key of the trade created for it in the target.
    ''' </summary>
    Public Class LegacyStructureMapping
        Public TSFaGewNrQuelle As Long
        ''' <summary>
        ''' This is read back from the saved target trade row.
        ''' </summary>
        Public TSFaGewNrZiel As Long
    End Class

End Class
