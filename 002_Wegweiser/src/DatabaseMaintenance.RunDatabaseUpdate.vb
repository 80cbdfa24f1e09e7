' Runs a fixed sequence of schema and data migration steps against the database named by
' AppGlobals.FDB, with every command text and column name taken from ResourceStrings by numeric
' key. Most steps go through the single DBDaten instance meSQL, either as direct commands via
' pfcSqlCmd or as a HoleDaten load, in-memory row edits on Tabelle, and a closing Speichern. Extra
' DBDaten instances are opened where one table must be read while another is filled, as in the
' copy loops and the cross-product loops. The final step rewrites the first row of one table, and
' the Boolean result reports whether the whole run reached the end.
Imports lorreVel

''' <summary>
''' Migrationstool für Datenbank Ressourcen und weiterer Anwendung
''' </summary>
Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Returns True only after every step, including the final row update, has completed; any
    ''' exception ends the run early and yields False.
    ''' </summary>
    Public Function RunDatabaseUpdate() As Boolean

        ' A failure in any step skips all later steps, but nothing in this method rolls back the
        ' commands or saves that already ran.
        Try
            ' dbpfad serves as a reusable buffer in which long command texts are assembled from
            ' several resource pieces before they are executed.
            Dim dbpfad As String

            Dim meSQL As DBDaten
            meSQL = New DBDaten(AppGlobals.FDB)

            ' These three commands run before the first load, so the rows read afterwards already
            ' reflect them.
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(612242), False)
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(612344), False)
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(612157), False)

            ' Each row's target column is derived from another column of the same row, and the
            ' edited rows go to Speichern in a single call after the loop.
            meSQL.HoleDaten(ResourceStrings.LookupString(53439), False, False)
            Dim dr As DataRow
            For Each dr In meSQL.Tabelle.Rows
                ' Strings.Left takes at most three characters, so a shorter text is kept whole and
                ' a DBNull value, which becomes an empty string, stays empty.
                dr(ResourceStrings.LookupString(14417)) = Strings.Left(dr(ResourceStrings.LookupString(12567)).ToString, 3)
            Next
            meSQL.Speichern()
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(612214), False)

            ' Applies the same three-character derivation to a second table, this time reading
            ' column 12669 into the same target column key 14417.
            meSQL.HoleDaten(ResourceStrings.LookupString(53260), False, False)
            For Each dr In meSQL.Tabelle.Rows
                dr(ResourceStrings.LookupString(14417)) = Strings.Left(dr(ResourceStrings.LookupString(12669)).ToString, 3)
            Next
            meSQL.Speichern()
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(612174), False)


            ' The five pieces only form a command once joined; the pieces 613286 and 611330 are
            ' reused in other assemblies further down.
            dbpfad = ResourceStrings.LookupString(611470)
            dbpfad += ResourceStrings.LookupString(611363)
            dbpfad += ResourceStrings.LookupString(611330)
            dbpfad += ResourceStrings.LookupString(611452)
            dbpfad += ResourceStrings.LookupString(611772)
            meSQL.pfcSqlCmd(dbpfad, False)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(611590), False)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(611665), False)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(616354), True)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(613027), False)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(616426), True)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(613104), False)

            meSQL.pfcSqlCmd(ResourceStrings.LookupString(613067), False)

            dbpfad = ResourceStrings.LookupString(612870)
            dbpfad += ResourceStrings.LookupString(613286)
            dbpfad += ResourceStrings.LookupString(613273)
            dbpfad += ResourceStrings.LookupString(613366)
            dbpfad += ResourceStrings.LookupString(613174)
            meSQL.pfcSqlCmd(dbpfad, False)

            ' Two separate instances hold the source and destination tables at the same time, so
            ' rows can be read from one while they are added to the other.
            Dim meDBsourceMit As New DBDaten(AppGlobals.FDB)
            Dim meDBdestMit As New DBDaten(AppGlobals.FDB)
            meDBsourceMit.HoleDaten(ResourceStrings.LookupString(615868), True, False)
            ' If the source query returns no rows, the destination is never loaded or saved.
            If meDBsourceMit.AnzahlZeilen > 0 Then
                meDBdestMit.HoleDaten(ResourceStrings.LookupString(615924), False, False)
                Dim drd As DataRow
                ' Copies one to one, so five source rows give five new destination rows, each
                ' carrying two mapped columns.
                For Each drs As DataRow In meDBsourceMit.Tabelle.Rows
                    drd = meDBdestMit.Tabelle.NewRow
                    drd(ResourceStrings.LookupString(295331)) = drs(ResourceStrings.LookupString(227))
                    drd(ResourceStrings.LookupString(54450)) = drs(ResourceStrings.LookupString(534444))
                    meDBdestMit.Tabelle.Rows.Add(drd)
                Next
                meDBdestMit.Speichern()

            End If
            Dim meDBs, meDBd As DBDaten

            dbpfad = ResourceStrings.LookupString(612496)
            dbpfad += ResourceStrings.LookupString(613286)
            dbpfad += ResourceStrings.LookupString(612404)
            dbpfad += ResourceStrings.LookupString(612398)
            dbpfad += ResourceStrings.LookupString(612462)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(612808)
            dbpfad += ResourceStrings.LookupString(613286)
            dbpfad += ResourceStrings.LookupString(610824)
            dbpfad += ResourceStrings.LookupString(612716)
            dbpfad += ResourceStrings.LookupString(614060)
            meSQL.pfcSqlCmd(dbpfad, False)


            ' meSQL is loaded here only so that its Tabelle can receive the rows built by the
            ' nested loop below.
            meSQL.HoleDaten(ResourceStrings.LookupString(617468), False, False)


            meDBs = New DBDaten(AppGlobals.FDB)
            meDBd = New DBDaten(AppGlobals.FDB)
            meDBs.HoleDaten(ResourceStrings.LookupString(617279), False, False)
            meDBd.HoleDaten(ResourceStrings.LookupString(580244), False, False)
            Dim dr2a As DataRow
            ' Builds the cross product of both tables; for example, 3 rows in meDBs and 4 in meDBd
            ' add 3 × 4 = 12 rows, each pairing one value from each side.
            For Each dr3210 As DataRow In meDBs.Tabelle.Rows
                For Each dr In meDBd.Tabelle.Rows
                    dr2a = meSQL.Tabelle.NewRow
                    dr2a(ResourceStrings.LookupString(1777)) = dr3210(ResourceStrings.LookupString(81310))
                    dr2a(ResourceStrings.LookupString(41624)) = dr(ResourceStrings.LookupString(227))
                    meSQL.Tabelle.Rows.Add(dr2a)
                Next
            Next
            meSQL.Speichern()

            dbpfad = ResourceStrings.LookupString(614007)
            dbpfad += ResourceStrings.LookupString(614307)
            dbpfad += ResourceStrings.LookupString(611330)
            dbpfad += ResourceStrings.LookupString(614299)
            dbpfad += ResourceStrings.LookupString(614367)
            meSQL.pfcSqlCmd(dbpfad, False)


            ' meDBd is recreated for the new query, while meDBs is loaded again with the same
            ' query 617279 and keeps supplying the outer rows.
            meDBd = New DBDaten(AppGlobals.FDB)
            meDBs.HoleDaten(ResourceStrings.LookupString(617279), False, False)
            meDBd.HoleDaten(ResourceStrings.LookupString(616673), False, False)
            meSQL.HoleDaten(ResourceStrings.LookupString(616654), False, False)

            ' Same cross-product pattern as above, but the inner side's value goes into a column
            ' of the same name, key 54450.
            For Each dr3210 As DataRow In meDBs.Tabelle.Rows
                For Each dr In meDBd.Tabelle.Rows
                    dr2a = meSQL.Tabelle.NewRow
                    dr2a(ResourceStrings.LookupString(1777)) = dr3210(ResourceStrings.LookupString(81310))
                    dr2a(ResourceStrings.LookupString(54450)) = dr(ResourceStrings.LookupString(54450))
                    meSQL.Tabelle.Rows.Add(dr2a)
                Next
            Next
            meSQL.Speichern()

            dbpfad = ResourceStrings.LookupString(613566)
            dbpfad += ResourceStrings.LookupString(613610)
            dbpfad += ResourceStrings.LookupString(611330)
            dbpfad += ResourceStrings.LookupString(613581)
            dbpfad += ResourceStrings.LookupString(613389)
            meSQL.pfcSqlCmd(dbpfad, False)

            ' This is the third pass of the cross-product pattern, now pairing every outer row
            ' with each row of query 616917 through column key 54418.
            meDBd = New DBDaten(AppGlobals.FDB)
            meDBs.HoleDaten(ResourceStrings.LookupString(617279), False, False)
            meDBd.HoleDaten(ResourceStrings.LookupString(616917), False, False)
            meSQL.HoleDaten(ResourceStrings.LookupString(41778), False, False)

            For Each dr3210 As DataRow In meDBs.Tabelle.Rows
                For Each dr In meDBd.Tabelle.Rows
                    dr2a = meSQL.Tabelle.NewRow
                    dr2a(ResourceStrings.LookupString(1777)) = dr3210(ResourceStrings.LookupString(81310))
                    dr2a(ResourceStrings.LookupString(54418)) = dr(ResourceStrings.LookupString(54418))
                    meSQL.Tabelle.Rows.Add(dr2a)
                Next
            Next
            meSQL.Speichern()


            meSQL.pfcSqlCmd(ResourceStrings.LookupString(613864), False)

            Dim meDB1, meDB2 As DBDaten
            meDB1 = New DBDaten(AppGlobals.FDB)
            meDB2 = New DBDaten(AppGlobals.FDB)
            meDB2.HoleDaten(ResourceStrings.LookupString(118265), True, False)
            Dim h, m As Integer
            Dim zeit As Date
            ' Splits one stored date-time column into a text time column and a date-only value.
            For Each drStd As DataRow In meDB2.Tabelle.Rows
                If drStd(ResourceStrings.LookupString(262604)) Is DBNull.Value Then
                    drStd(ResourceStrings.LookupString(374412)) = DBNull.Value
                Else
                    Dim sh, sm As String
                    Dim ss As String
                    ' The column value is converted implicitly to Date; a value that cannot be
                    ' converted throws and ends the whole run through the Catch.
                    zeit = drStd(ResourceStrings.LookupString(262604))
                    h = zeit.Hour
                    m = zeit.Minute
                    ' An exact midnight (h = 0, m = 0) counts as no time and is nulled like a
                    ' missing value. For 7:05, both h = 7 and m = 5 are below 10 and each gets the
                    ' 29313 prefix; for 14:30 neither does. Seconds are dropped.
                    If h > 0 Or m > 0 Then
                        If h < 10 Then sh = ResourceStrings.LookupString(29313) & h.ToString Else sh = h.ToString
                        If m < 10 Then sm = ResourceStrings.LookupString(29313) & m.ToString Else sm = m.ToString

                        ss = sh & ResourceStrings.LookupString(44738) & sm
                        drStd(ResourceStrings.LookupString(616818)) = ss
                    Else
                        drStd(ResourceStrings.LookupString(374412)) = DBNull.Value
                    End If
                    ' Runs whenever the column is not null, so 14:30 on a given day becomes
                    ' midnight of that same day, whether or not a time text was written.
                    zeit = zeit.Date
                    drStd(ResourceStrings.LookupString(262604)) = zeit
                End If
            Next
            meDB2.Speichern()


            meSQL.pfcSqlCmd(ResourceStrings.LookupString(616807), True)
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(616798), True)
            meSQL.pfcSqlCmd(ResourceStrings.LookupString(616778), True)

            ' Runs one command per returned row, built from a fixed prefix and that row's first
            ' column.
            meSQL.HoleDaten(ResourceStrings.LookupString(613677), True, False)
            If meSQL.AnzahlZeilen > 0 Then
                Dim meDBupd As New DBDaten(AppGlobals.FDB)

                For Each dr In meSQL.Tabelle.Rows
                    ' A single meDBupd instance serves all rows here, whereas the loops below open
                    ' a new instance for every row.
                    meDBupd.pfcSqlCmd(ResourceStrings.LookupString(613723) & dr(0).ToString, False)
                Next
            End If

            meSQL.HoleDaten(ResourceStrings.LookupString(606887), True, False)
            If meSQL.AnzahlZeilen > 0 Then
                Dim meDBupd As DBDaten
                For Each dr In meSQL.Tabelle.Rows
                    meDBupd = New DBDaten(AppGlobals.FDB)
                    ' The row value is placed between a fixed prefix and suffix as plain text, so
                    ' it appears literally in the command.
                    meDBupd.pfcSqlCmd(ResourceStrings.LookupString(606971) & dr(ResourceStrings.LookupString(312630)).ToString & ResourceStrings.LookupString(606959), False)
                Next
            End If

            dbpfad = ResourceStrings.LookupString(618115)
            meSQL.pfcSqlCmd(dbpfad, False)

            meSQL.HoleDaten(ResourceStrings.LookupString(606932), True, False)
            If meSQL.AnzahlZeilen > 0 Then
                Dim meDBupd As DBDaten

                For Each dr In meSQL.Tabelle.Rows
                    meDBupd = New DBDaten(AppGlobals.FDB)
                    ' This loop uses the same prefix-and-value pattern with key 606749, but passes
                    ' True as the second argument.
                    meDBupd.pfcSqlCmd(ResourceStrings.LookupString(606749) & dr(ResourceStrings.LookupString(312630)).ToString, True)
                Next
            End If

            meSQL.HoleDaten(ResourceStrings.LookupString(606816), True, False)
            If meSQL.AnzahlZeilen > 0 Then
                Dim meDBupd As DBDaten
                For Each dr In meSQL.Tabelle.Rows
                    meDBupd = New DBDaten(AppGlobals.FDB)
                    ' Same prefix as the loop at 208 but with suffix 607136, and with True passed
                    ' as the second argument.
                    meDBupd.pfcSqlCmd(ResourceStrings.LookupString(606971) & dr(ResourceStrings.LookupString(312630)).ToString & ResourceStrings.LookupString(607136), True)
                Next
            End If
            dbpfad = ResourceStrings.LookupString(607132)
            meSQL.pfcSqlCmd(dbpfad, False)


            ' Each following pair of pieces forms one command; suffixes 606397, 607874 and 608806
            ' are shared across several of these pairs.
            dbpfad = ResourceStrings.LookupString(607212)
            dbpfad += ResourceStrings.LookupString(606397)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(606449)
            dbpfad += ResourceStrings.LookupString(615247)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(606299)
            dbpfad += ResourceStrings.LookupString(606397)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(606520)
            dbpfad += ResourceStrings.LookupString(607874)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(607938)
            dbpfad += ResourceStrings.LookupString(606397)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(608165)
            dbpfad += ResourceStrings.LookupString(608031)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(608089)
            dbpfad += ResourceStrings.LookupString(606397)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(607292)
            dbpfad += ResourceStrings.LookupString(607639)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(607720)
            dbpfad += ResourceStrings.LookupString(607874)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(607566)
            dbpfad += ResourceStrings.LookupString(608806)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(608881)
            dbpfad += ResourceStrings.LookupString(609261)
            meSQL.pfcSqlCmd(dbpfad, False)

            dbpfad = ResourceStrings.LookupString(609047)
            dbpfad += ResourceStrings.LookupString(608806)
            meSQL.pfcSqlCmd(dbpfad, False)


            ' Rows(0) requires at least one row; an empty result throws here, and the Catch then
            ' returns False after all earlier steps have already run.
            meSQL.HoleDaten(ResourceStrings.LookupString(218251), True, False)
            ' The old value is copied into column 356868 before column 21859 is overwritten, so
            ' this order must be kept.
            meSQL.Tabelle.Rows(0)(ResourceStrings.LookupString(356868)) = meSQL.Tabelle.Rows(0)(ResourceStrings.LookupString(21859))
            meSQL.Tabelle.Rows(0)(ResourceStrings.LookupString(21859)) = ResourceStrings.LookupString(608411)
            ' ToShortDateString uses the current culture, so the stored text format depends on the
            ' machine's settings.
            meSQL.Tabelle.Rows(0)(ResourceStrings.LookupString(496959)) = Now.ToShortDateString()
            meSQL.Tabelle.Rows(0)(ResourceStrings.LookupString(614602)) = ""
            meSQL.Speichern()

            Return True

        Catch ex As Exception
            ' The error is passed to clsJvErr.jvErr together with the exception, before the method
            ' reports failure.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function
End Module
