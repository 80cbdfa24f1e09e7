' Fills and repairs database tables during maintenance. It inserts default rows into empty tables,
' builds parent and child rows from the results of raw queries, copies detail rows into other
' tables, and rewrites reference and status columns in one table from values found elsewhere.
' Every table name, column name, filter and status text comes from ResourceStrings.LookupString,
' so the code itself fixes only the shape of each row and the numbers it writes. Most work goes
' through DatenbankDaten objects on the module's Datenbank connection: they are narrowed with
' SetWhereBedingung and written with DatensatzEinfügen or DatensatzAktualisieren.
' SeedTablesAndRecords instead uses one lorreVel.DBDaten on AppGlobals.FDB. Errors inside the Try
' blocks end as a False result, in some methods after being passed to lorreVel.clsJvErr.jvErr.
Imports Basisklassen
Imports Basisklassen.Globales

Partial Module DatabaseMaintenance


    '''<summary>
    ''' Stellt sicher, dass zwei Tabellen jeweils einen Standarddatensatz enthalten
    '''</summary>
    Public Function SeedDefaultRecord() As Boolean
        ' The first table is handled on its own. If anything here fails, the method returns False
        ' at once and the second table is not seeded.
        Try
            ' The data is loaded with a KeyWerte on a VarNumeric column set to 0, and the new row
            ' below also gets 0 in that column.
            Dim daten As New DatenbankDaten(ResourceStrings.LookupString(81541), Datenbank, New KeyWerte(New DatenbankSpalte(ResourceStrings.LookupString(1669), 0, DbType.VarNumeric)), "")

            ' A row is written only when the view is empty, so repeated calls add no duplicates.
            If daten.DatenViewZeilen.Count = 0 Then
                ' Neue Zeile
                Dim d = daten.NeuerDatensatz()
                ' Writes 0, 0, a text, 1 and 0. These are the same columns and numbers as the
                ' first of the two rows SeedTablesAndRecords adds after reloading its first table,
                ' but the text column here gets a different lookup string.
                d(ResourceStrings.LookupString(1786)) = 0
                d(ResourceStrings.LookupString(1695)) = 0
                d(ResourceStrings.LookupString(1783)) = ResourceStrings.LookupString(275669)
                d(ResourceStrings.LookupString(1760)) = 1
                d(ResourceStrings.LookupString(1669)) = 0
                ' The row is passed as Object; Nothing and False are the remaining arguments
                ' DatensatzEinfügen expects.
                daten.DatensatzEinfügen(CObj(d), Nothing, False)
            End If
        Catch ex As Exception
            Return False
        End Try

        ' Reached only when the first part succeeded. This table is checked and seeded
        ' independently of the first one.
        Try
            Dim daten = New DatenbankDaten(ResourceStrings.LookupString(581041), Datenbank, False)
            If daten.DatenZeilen.Count = 0 Then
                Dim r = daten.NeuerDatensatz
                ' Uses the same eight columns as the row SeedTablesAndRecords writes into an empty
                ' table: one text, five empty strings and two zeros. Only the lookup for the first
                ' text differs.
                r(ResourceStrings.LookupString(16309)) = ResourceStrings.LookupString(275669)
                r(ResourceStrings.LookupString(34212)) = ""
                r(ResourceStrings.LookupString(34288)) = ""
                r(ResourceStrings.LookupString(43215)) = ""
                r(ResourceStrings.LookupString(43063)) = ""
                r(ResourceStrings.LookupString(59804)) = ""
                r(ResourceStrings.LookupString(34668)) = 0
                r(ResourceStrings.LookupString(314517)) = 0
                daten.DatensatzEinfügen(CObj(r), Nothing, False)
            End If
            ' True means both tables already had rows or have just received their default row.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Seeds a set of related rows once, and only when the table loaded first is empty. It returns
    ''' True only in that case, so False means either nothing was needed or an error occurred. One
    ''' DBDaten object is reused throughout: each HoleDaten call replaces what Tabelle holds, so
    ''' every NewRow has to follow the HoleDaten of the table it belongs to.
    ''' </summary>
    Public Function SeedTablesAndRecords() As Boolean
        ' Created outside the Try, so a failure in the constructor is not caught here.
        Dim dben = New lorreVel.DBDaten(AppGlobals.FDB)
        ' Stays False when the first table already has rows.
        Dim hatText = False
        Try
            ' The row count of this table is the only guard for the whole seeding block.
            dben.HoleDaten(ResourceStrings.LookupString(274060), True, False)
            If dben.AnzahlZeilen = 0 Then
                Dim Katname = ResourceStrings.LookupString(581039)
                Dim gewKatname = ResourceStrings.LookupString(247893)
                ' If this table already holds rows, a message box is shown instead of inserting,
                ' and seeding continues with the remaining tables.
                dben.HoleDaten(ResourceStrings.LookupString(43247), True, False)
                If dben.AnzahlZeilen = 0 Then
                    Dim nt = dben.Tabelle.NewRow
                    nt(ResourceStrings.LookupString(16309)) = gewKatname
                    nt(ResourceStrings.LookupString(34212)) = ""
                    nt(ResourceStrings.LookupString(34288)) = ""
                    nt(ResourceStrings.LookupString(43215)) = ""
                    nt(ResourceStrings.LookupString(43063)) = ""
                    nt(ResourceStrings.LookupString(59804)) = ""
                    nt(ResourceStrings.LookupString(34668)) = 0
                    nt(ResourceStrings.LookupString(314517)) = 0
                    dben.Tabelle.Rows.Add(nt)
                    ' Saving right after Rows.Add writes the row before the next HoleDaten swaps
                    ' the loaded table.
                    dben.Speichern("", Nothing)
                Else
                    MsgBox(ResourceStrings.LookupString(580993))
                End If
                ' Adds one row holding Katname and 1 to this table without checking whether it is
                ' empty.
                dben.HoleDaten(ResourceStrings.LookupString(135839), True, False)
                Dim nt2 = dben.Tabelle.NewRow
                nt2(ResourceStrings.LookupString(43860)) = Katname
                nt2(ResourceStrings.LookupString(34072)) = 1
                dben.Tabelle.Rows.Add(nt2)
                dben.Speichern("", Nothing)
                ' Reloads the first table and adds two rows. The first gets 0, 0, gewKatname, 1,
                ' 0. The second gets 1, 1, Katname, 2, 5 and also sets the column from lookup 1747
                ' to 1.
                dben.HoleDaten(ResourceStrings.LookupString(274060), True, False)
                nt2 = dben.Tabelle.NewRow
                nt2(ResourceStrings.LookupString(1786)) = 0
                nt2(ResourceStrings.LookupString(1695)) = 0
                nt2(ResourceStrings.LookupString(1783)) = gewKatname
                nt2(ResourceStrings.LookupString(1760)) = 1
                nt2(ResourceStrings.LookupString(1669)) = 0
                dben.Tabelle.Rows.Add(nt2)
                dben.Speichern("", Nothing)
                ' No reload is needed, because Tabelle still holds the first table after
                ' Speichern.
                nt2 = dben.Tabelle.NewRow
                nt2(ResourceStrings.LookupString(1786)) = 1
                nt2(ResourceStrings.LookupString(1695)) = 1
                nt2(ResourceStrings.LookupString(1783)) = Katname
                nt2(ResourceStrings.LookupString(1760)) = 2
                nt2(ResourceStrings.LookupString(1669)) = 5
                nt2(ResourceStrings.LookupString(1747)) = 1
                dben.Tabelle.Rows.Add(nt2)
                dben.Speichern("", Nothing)


                ' The only place where a completed seeding is reported.
                hatText = True
            End If



        Catch ex As Exception
            ' The error is handed to jvErr with the text from lookup 29313, then the method
            ' reports False.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
        Return hatText
    End Function

    ''' <summary>
    ''' Reads four raw result sets first. For each row of a fifth raw query, it adds parent and
    ''' child rows to the table behind adresse2. Then it copies the rows of three of the first
    ''' result sets into three other tables and updates rows of a fourth table. Each source row's
    ''' key is resolved through a raw lookup query. Any exception anywhere ends the method with
    ''' False.
    ''' </summary>
    Private Function RebuildHierarchy() As Boolean
        Try
            ' Each raw query gets its connection afresh from Datenbank.Connection, and cn is
            ' reassigned before every RohZugriff call.
            Dim cn As Common.DbConnection = Datenbank.Connection
            ' ndgl, nk, ka and verweise are read before any insert, so they reflect the state
            ' before this method writes.
            Dim ndgl = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(581115), True)
            cn = Datenbank.Connection
            Dim nk = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(580904), True)
            cn = Datenbank.Connection
            Dim ka = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(580929), True)
            cn = Datenbank.Connection
            Dim verweise = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(574206), True)
            Dim daringe = New DatenbankDaten(ResourceStrings.LookupString(81541), Datenbank, False)
            Dim konsum1 = New DatenbankDaten(ResourceStrings.LookupString(78720), Datenbank, False)
            ' The empty first argument leaves only the second part of the condition; inside the
            ' loop both parts are replaced for each tour.
            Dim k1suche = New DatenbankDaten(ResourceStrings.LookupString(573993), Datenbank, False)
            k1suche.SetWhereBedingung("", ResourceStrings.LookupString(573977))
            ' adresse2 and adresse3 are separate objects on the same table, so their filters do
            ' not disturb each other. adresse2 holds the rows of the current group, and adresse3
            ' checks whether a given key already has a row.
            Dim adresse2 = New DatenbankDaten(ResourceStrings.LookupString(81541), Datenbank, False)
            Dim adresse3 = New DatenbankDaten(ResourceStrings.LookupString(81541), Datenbank, False)

            cn = Datenbank.Connection
            Dim tgv = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(573955), True)
            ' For each tgv row, vbi ties the filters together. Nothing is written when k1suche
            ' finds no rows for that vbi.
            For Each tour As DataRow In tgv.Rows
                Dim vbi = tour(ResourceStrings.LookupString(78626)).ToString
                k1suche.SetWhereBedingung(ResourceStrings.LookupString(574059) & vbi, ResourceStrings.LookupString(574036))
                If k1suche.DatenZeilen.Count > 0 Then
                    adresse2.SetWhereBedingung(ResourceStrings.LookupString(574046) & vbi & ResourceStrings.LookupString(574022), "")
                    ' If rows for vbi already exist, a child row is added per existing row.
                    ' Otherwise a new parent row is created first.
                    If adresse2.DatenZeilen.Count > 0 Then

                        For Each dbd As DataRow In k1suche.DatenZeilen
                            Dim dbn = dbd(ResourceStrings.LookupString(240447)).ToString
                            adresse3.SetWhereBedingung(ResourceStrings.LookupString(574384) & dbd(ResourceStrings.LookupString(573977)).ToString, "")
                            Dim vn = adresse2.DatenViewZeilen.Count
                            ' A k1suche row is skipped when a row with its key already exists,
                            ' which keeps reruns from adding duplicates.
                            If adresse3.DatenViewZeilen.Count = 0 Then


                                ' Die Datensätze
                                For i As Integer = 0 To adresse2.DatenZeilen.Count - 1

                                    ' The For bound is evaluated once, so rows inserted into
                                    ' adresse2 during this loop are not visited again.
                                    Dim bid As Integer = Integer.Parse(adresse2.DatenZeilen(i)(ResourceStrings.LookupString(1777)).ToString)
                                    Dim lid As Integer = Integer.Parse(adresse2.DatenZeilen(i)(ResourceStrings.LookupString(1695)).ToString)
                                    Dim srid As Integer = Integer.Parse(adresse2.DatenZeilen(i)(ResourceStrings.LookupString(1760)).ToString)
                                    dbn = dbd(ResourceStrings.LookupString(240447)).ToString
                                    Dim nadr As Integer = Integer.Parse(dbd(ResourceStrings.LookupString(573977)).ToString)

                                    Dim nd = adresse2.NeuerDatensatz
                                    nd(ResourceStrings.LookupString(1786)) = bid
                                    ' The new row sits one level below the row it is derived from.
                                    nd(ResourceStrings.LookupString(1695)) = lid + 1
                                    cn = Datenbank.Connection
                                    ' kp is the first value of a raw query on bid. The sort value
                                    ' becomes old value + 1 + kp; for example, srid 3 and kp 2
                                    ' give 6. srid is re-read from row i each time, so it does not
                                    ' accumulate across iterations.
                                    Dim famadr = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(574375) & bid, True)
                                    Dim kp As Integer = Integer.Parse(famadr.Rows(0)(0).ToString)
                                    srid = srid + 1 + kp
                                    nd(ResourceStrings.LookupString(1760)) = srid
                                    nd(ResourceStrings.LookupString(1783)) = dbd(ResourceStrings.LookupString(240447))
                                    ' Type 6 rows leave the column from lookup 1747 null and keep
                                    ' the key from dbd in the column from lookup 1756. The type 5
                                    ' parent built below does the reverse, and UpdateRecordStates
                                    ' reads exactly these two columns depending on the type.
                                    nd(ResourceStrings.LookupString(1669)) = 6
                                    nd(ResourceStrings.LookupString(1747)) = DBNull.Value
                                    nd(ResourceStrings.LookupString(1756)) = dbd(ResourceStrings.LookupString(573977))

                                    Dim ddm As Object = nd
                                    adresse2.DatensatzEinfügen(ddm, Nothing, False)


                                Next

                            End If
                        Next


                    Else
                        ' No row exists for vbi yet, so a parent is created with 1, 1 and 0, the
                        ' text from tour, type 5 and vbi.
                        Dim nd = adresse2.NeuerDatensatz

                        nd(ResourceStrings.LookupString(1786)) = 1
                        nd(ResourceStrings.LookupString(1695)) = 1
                        nd(ResourceStrings.LookupString(1760)) = 0
                        Dim dbn = tour(ResourceStrings.LookupString(43860)).ToString
                        nd(ResourceStrings.LookupString(1783)) = tour(ResourceStrings.LookupString(43860))
                        nd(ResourceStrings.LookupString(1669)) = 5
                        nd(ResourceStrings.LookupString(1747)) = vbi
                        nd(ResourceStrings.LookupString(1756)) = DBNull.Value
                        Dim ddm As Object = nd
                        adresse2.DatensatzEinfügen(ddm, Nothing, False)
                        ' Refilters by vbi with a different suffix to find the row just inserted
                        ' and read its 1777 value. If the insert is not visible, DatenZeilen()(0)
                        ' throws and the method returns False.
                        adresse2.SetWhereBedingung(ResourceStrings.LookupString(574046) & vbi & ResourceStrings.LookupString(574346), "")
                        ' Die Datensätze

                        Dim bid As Integer = Integer.Parse(adresse2.DatenZeilen()(0)(ResourceStrings.LookupString(1777)).ToString)
                        ' The children get level 2, one below the parent's level 1.
                        Dim lid As Integer = 2
                        Dim vn = k1suche.DatenZeilen.Count

                        For Each dbd As DataRow In k1suche.DatenZeilen
                            ' Refiltering here replaces the vbi filter; only keys without an
                            ' existing row get a child.
                            adresse2.SetWhereBedingung(ResourceStrings.LookupString(574439) & dbd(ResourceStrings.LookupString(573977)).ToString & ResourceStrings.LookupString(574346), "")
                            If adresse2.DatenViewZeilen.Count = 0 Then
                                dbn = dbd(ResourceStrings.LookupString(240447)).ToString
                                Dim nadr As Integer = Integer.Parse(dbd(ResourceStrings.LookupString(573977)).ToString)

                                Dim nd2 = adresse2.NeuerDatensatz
                                nd2(ResourceStrings.LookupString(1786)) = bid
                                nd2(ResourceStrings.LookupString(1695)) = lid
                                nd2(ResourceStrings.LookupString(1783)) = dbd(ResourceStrings.LookupString(240447))
                                nd2(ResourceStrings.LookupString(1669)) = 6
                                nd2(ResourceStrings.LookupString(1747)) = DBNull.Value
                                nd2(ResourceStrings.LookupString(1756)) = dbd(ResourceStrings.LookupString(573977))

                                ' Reuses the ddm variable declared for the parent row.
                                ddm = nd2
                                adresse2.DatensatzEinfügen(ddm, Nothing, False)

                            End If
                        Next

                    End If
                End If
            Next
            ' Second phase: each ndgl row is copied into this table with its key resolved.
            Dim der = New DatenbankDaten(ResourceStrings.LookupString(574446), Datenbank, False)

            For Each knd As DataRow In ndgl.Rows
                Dim nt = der.NeuerDatensatz
                cn = Datenbank.Connection
                ' The raw query is built by appending two column values of knd to the lookup
                ' texts. The 1777 value of its first row becomes the new row's 1777 value. An
                ' empty result makes Rows(0) throw and ends the method with False. The three loops
                ' below follow the same pattern.
                Dim detDt = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(574423) & knd(ResourceStrings.LookupString(274399)).ToString() & ResourceStrings.LookupString(574257) & knd(ResourceStrings.LookupString(1756)).ToString(), True)
                nt(ResourceStrings.LookupString(1777)) = detDt.Rows(0)(ResourceStrings.LookupString(1777))
                nt(ResourceStrings.LookupString(49221)) = knd(ResourceStrings.LookupString(49221))
                nt(ResourceStrings.LookupString(574242)) = knd(ResourceStrings.LookupString(574242))

                der.DatensatzEinfügen(CObj(nt), Nothing, False)
            Next
            Dim konsum2 = New DatenbankDaten(ResourceStrings.LookupString(321396), Datenbank, False)

            ' nk rows go to konsum2: nine columns are copied unchanged, plus the resolved key.
            For Each knd As DataRow In nk.Rows
                Dim nt = konsum2.NeuerDatensatz
                cn = Datenbank.Connection
                Dim detDt = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(574423) & knd(ResourceStrings.LookupString(274399)).ToString() & ResourceStrings.LookupString(574257) & knd(ResourceStrings.LookupString(1756)).ToString(), True)
                nt(ResourceStrings.LookupString(1777)) = detDt.Rows(0)(ResourceStrings.LookupString(1777))
                nt(ResourceStrings.LookupString(81017)) = knd(ResourceStrings.LookupString(81017))
                nt(ResourceStrings.LookupString(574251)) = knd(ResourceStrings.LookupString(574251))
                nt(ResourceStrings.LookupString(148777)) = knd(ResourceStrings.LookupString(148777))
                nt(ResourceStrings.LookupString(148331)) = knd(ResourceStrings.LookupString(148331))
                nt(ResourceStrings.LookupString(574227)) = knd(ResourceStrings.LookupString(574227))
                nt(ResourceStrings.LookupString(148774)) = knd(ResourceStrings.LookupString(148774))
                nt(ResourceStrings.LookupString(574236)) = knd(ResourceStrings.LookupString(574236))
                nt(ResourceStrings.LookupString(276611)) = knd(ResourceStrings.LookupString(276611))
                nt(ResourceStrings.LookupString(574208)) = knd(ResourceStrings.LookupString(574208))

                konsum2.DatensatzEinfügen(CObj(nt), Nothing, False)
            Next

            Dim dgl2 = New DatenbankDaten(ResourceStrings.LookupString(321369), Datenbank, False)

            ' ka rows go to dgl2. Two columns change name on the way: 577637 is written to 574331,
            ' and 574296 is written to 2688.
            For Each knd As DataRow In ka.Rows
                Dim nt = dgl2.NeuerDatensatz
                cn = Datenbank.Connection
                Dim detDt = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(574423) & knd(ResourceStrings.LookupString(274399)).ToString() & ResourceStrings.LookupString(574257) & knd(ResourceStrings.LookupString(1756)).ToString(), True)
                nt(ResourceStrings.LookupString(1777)) = detDt.Rows(0)(ResourceStrings.LookupString(1777))
                nt(ResourceStrings.LookupString(241406)) = knd(ResourceStrings.LookupString(241406))
                nt(ResourceStrings.LookupString(574323)) = knd(ResourceStrings.LookupString(574323))
                nt(ResourceStrings.LookupString(574331)) = knd(ResourceStrings.LookupString(577637))
                nt(ResourceStrings.LookupString(240895)) = knd(ResourceStrings.LookupString(240895))
                nt(ResourceStrings.LookupString(574314)) = knd(ResourceStrings.LookupString(574314))
                nt(ResourceStrings.LookupString(240863)) = knd(ResourceStrings.LookupString(240863))
                nt(ResourceStrings.LookupString(577602)) = knd(ResourceStrings.LookupString(577602))
                nt(ResourceStrings.LookupString(2688)) = knd(ResourceStrings.LookupString(574296))
                nt(ResourceStrings.LookupString(577972)) = knd(ResourceStrings.LookupString(577972))
                nt(ResourceStrings.LookupString(577978)) = knd(ResourceStrings.LookupString(577978))
                nt(ResourceStrings.LookupString(577955)) = knd(ResourceStrings.LookupString(577955))
                nt(ResourceStrings.LookupString(240885)) = knd(ResourceStrings.LookupString(240885))
                nt(ResourceStrings.LookupString(240875)) = knd(ResourceStrings.LookupString(240875))
                nt(ResourceStrings.LookupString(573623)) = knd(ResourceStrings.LookupString(573623))
                nt(ResourceStrings.LookupString(235303)) = knd(ResourceStrings.LookupString(235303))

                dgl2.DatensatzEinfügen(CObj(nt), Nothing, False)
            Next

            ' verweise rows add nothing. Each one updates an existing row, found by its 573614
            ' value, by setting the column from lookup 114733 to the resolved key.
            For Each rna As DataRow In verweise.Rows
                cn = Datenbank.Connection
                Dim detDt = DatabaseGateway.RohZugriff(cn, ResourceStrings.LookupString(574423) & rna(ResourceStrings.LookupString(274399)).ToString() & ResourceStrings.LookupString(574257) & rna(ResourceStrings.LookupString(1756)).ToString(), True)
                ' Integer.Parse requires the resolved key to be integer text; anything else
                ' throws.
                Dim rp = Integer.Parse(detDt.Rows(0)(ResourceStrings.LookupString(1777)).ToString)
                Dim rna2 = New DatenbankDaten(ResourceStrings.LookupString(213376), Datenbank, False)
                rna2.SetWhereBedingung(ResourceStrings.LookupString(573605) & rna(ResourceStrings.LookupString(573614)).ToString(), "")
                ' Only the first matching row is updated. With no match, the index throws and the
                ' method returns False.
                Dim rn2 = rna2.DatenZeilen()(0)
                rn2(ResourceStrings.LookupString(114733)) = rp
                rna2.DatensatzAktualisieren(CObj(rn2))

            Next




            ' True only when every phase ran without an exception.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Walks the rows of one table and updates the matching row of another with a reference and
    ''' type text, chosen by the type found through connection e. It then walks a third table and
    ''' overwrites the same columns with values taken from it. kl2 and kl1 read through e, while
    ''' dbt, k1suche and kln read through Datenbank. A key found through e is therefore resolved
    ''' against Datenbank.
    ''' </summary>
    Public Function UpdateRecordStates(e As DBVerbindung) As Boolean
        ' These constructors run outside the Try, so a failure here is not caught.
        Dim dbt = New DatenbankDaten(ResourceStrings.LookupString(573586), Datenbank, False)
        Dim k1suche = New DatenbankDaten(ResourceStrings.LookupString(213376), Datenbank, False)
        Dim kl2 = New DatenbankDaten(ResourceStrings.LookupString(573586), e, False)
        Dim kl1 = New DatenbankDaten(ResourceStrings.LookupString(81541), e, False)
        Dim kln = New DatenbankDaten(ResourceStrings.LookupString(81541), Datenbank, False)
        Try

            For Each er As DataRow In dbt.DatenZeilen
                ' Per-row Try: a failing row is reported through jvErr and the loop goes on.
                Try
                    ' Parsing makes any row whose 52189 value is not an integer fail and be
                    ' skipped.
                    Dim vg = Integer.Parse(er(ResourceStrings.LookupString(52189)).ToString)


                    k1suche.SetWhereBedingung(ResourceStrings.LookupString(573594) & er(ResourceStrings.LookupString(52189)).ToString(), "")
                    ' Rows with no match are skipped silently.
                    If k1suche.DatenViewZeilen.Count > 0 Then
                        Dim k1er = k1suche.DatenZeilen(0)

                        kl2.SetWhereBedingung(ResourceStrings.LookupString(573594) & er(ResourceStrings.LookupString(52189)).ToString(), "")
                        ' The 1777 value of the row read through e selects the kl1 row, and its
                        ' 1669 value decides the case below.
                        Dim k1 = Integer.Parse(kl2.DatenZeilen(0)(ResourceStrings.LookupString(1777)).ToString)
                        kl1.SetWhereBedingung(ResourceStrings.LookupString(573571) & k1, "")
                        Dim ance = Integer.Parse(kl1.DatenZeilen(0)(ResourceStrings.LookupString(1669)).ToString)
                        ' A default type text is set before the branches. It is replaced only when
                        ' the type 5 case finds exactly one match.
                        k1er(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(81541)

                        ' Type 5: the 1747 value is looked up in kln. Exactly one match sets the
                        ' reference and a different type text; zero or several matches set null.
                        If ance = 5 Then
                            Dim ele = Integer.Parse(kl1.DatenZeilen(0)(ResourceStrings.LookupString(1747)).ToString)
                            kln.SetWhereBedingung(ResourceStrings.LookupString(574046) & ele, "")
                            If kln.DatenZeilen.Count = 1 Then
                                k1er(ResourceStrings.LookupString(114733)) = ele
                                k1er(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(78720)
                            Else
                                k1er(ResourceStrings.LookupString(114733)) = DBNull.Value
                            End If
                        Else
                            ' Any other type first gets er's 1777 value. For type 6 this is then
                            ' overwritten below.
                            k1er(ResourceStrings.LookupString(114733)) = er(ResourceStrings.LookupString(1777))
                        End If


                        ' Type 6: the 1756 key is looked up in kln, and a single match's 1777
                        ' value is written.
                        If ance = 6 Then
                            Dim anc = Integer.Parse(kl1.DatenZeilen(0)(ResourceStrings.LookupString(1756)).ToString)
                            kln.SetWhereBedingung(ResourceStrings.LookupString(573579) & anc, "")
                            If kln.DatenZeilen.Count = 1 Then
                                Dim ele = Integer.Parse(kln.DatenZeilen(0)(ResourceStrings.LookupString(1777)).ToString)
                                k1er(ResourceStrings.LookupString(114733)) = kln.DatenZeilen(0)(ResourceStrings.LookupString(1777))
                            Else
                                k1er(ResourceStrings.LookupString(114733)) = DBNull.Value
                            End If
                        End If


                        ' Every row updated in this loop gets the same status text, the one vpda
                        ' also starts with.
                        k1er(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(228729)
                        Dim ddm As Object = k1er
                        k1suche.DatensatzAktualisieren(ddm)
                    End If

                Catch ex As Exception
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try
            Next
        Catch ex As Exception
            ' Reached only by errors outside the per-row Try. It returns False and skips the
            ' second phase.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try

        ' Runs after the first phase, so its values win for rows that appear in both.
        Dim vvv = New DatenbankDaten(ResourceStrings.LookupString(573683), Datenbank, False)
        Dim vpda = ResourceStrings.LookupString(228729)
        Try
            For Each vdin As DataRow In vvv.DatenZeilen
                Try
                    k1suche.SetWhereBedingung(ResourceStrings.LookupString(573594) & vdin(ResourceStrings.LookupString(52189)).ToString(), "")
                    If k1suche.DatenViewZeilen.Count > 0 Then
                        Dim k1zl = k1suche.DatenViewZeilen(0)
                        ' Sets the type text to lookup 80335 and takes the reference from column
                        ' 241406.
                        k1zl(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(80335)
                        k1zl(ResourceStrings.LookupString(114733)) = vdin(ResourceStrings.LookupString(241406))
                        vpda = vdin(ResourceStrings.LookupString(34775)).ToString
                        ' Two specific status texts are mapped to others; any other text is
                        ' written unchanged. For example, a value equal to lookup 7962 is written
                        ' as lookup 213321.
                        Select Case vpda
                            Case ResourceStrings.LookupString(7962)
                                vpda = ResourceStrings.LookupString(213321)

                            Case ResourceStrings.LookupString(177329)
                                vpda = ResourceStrings.LookupString(213325)

                        End Select
                        k1zl(ResourceStrings.LookupString(34775)) = vpda
                        Dim ddm As Object = k1zl
                        k1suche.DatensatzAktualisieren(ddm)
                    End If
                Catch ex As Exception
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try
            Next
            ' True even if single rows failed, since those were already reported row by row.
            Return True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        ' Reached only when the outer Try of the second phase caught an exception.
        Return False

    End Function

End Module
