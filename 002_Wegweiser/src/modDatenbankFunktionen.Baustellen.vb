' Rebuilds the construction-site (UOrg type 5) and work-area (UOrg type 6) nodes of the
' organisation tree from the Baustellen and Arbeitsbereiche tables, then repoints the rows that
' hang off those nodes. BaustellenUndArbeitsbereicheInDerUOrgFixieren first snapshots the AMUOrg,
' PersUOrg, GSUOrg and DokUOrg rows joined to type 6 nodes, inserts the missing nodes, and then
' copies each snapshot row onto the UOrg row it looks up by parent and work-area number.
' Dokumentenübernahme sets Tabelle, Extnr and DokTyp of each Dok row from its UOrg or
' hazardous-substance assignment, using an older database to find the original node type.
' GibArbeitsbereichenalteNummern reattaches UOrg rows whose parent number no longer exists, going
' through the old database's work-area number.
Imports lorreVel
Imports Basisklassen

Partial Module modDatenbankFunktionen

    ''' <summary>
    ''' Returns True when every step finishes and False on the first exception, without logging it;
    ''' the returned flag is the only signal of failure.
    ''' </summary>
    Private Function BaustellenUndArbeitsbereicheInDerUOrgFixieren() As Boolean


        Try
            ' These four snapshots are read before any node is inserted, so they hold only links
            ' to type 6 nodes that existed when the method started.
            Dim AltUorg As DataTable = WWDB.RohZugriff(Globales.Datenbank.Connection, _
                                                "SELECT * from AMUOrg INNER JOIN UOrg ON AMUOrg.UOrgNr = UOrg.UOrgNr where UTYp = 6", True)


            Dim AltPersUOrg As DataTable = WWDB.RohZugriff(Globales.Datenbank.Connection, _
                                                "SELECT * from PersUOrg INNER JOIN UOrg ON PersUOrg.UOrgNr = UOrg.UOrgNr where UTYp = 6", True)
            Dim AltGSUOrg As DataTable = WWDB.RohZugriff(Globales.Datenbank.Connection, _
                                                 "SELECT * from GSUOrg INNER JOIN UOrg ON GSUOrg.UOrgNr = UOrg.UOrgNr where UTYp = 6", True)
            Dim AltdokUorg As DataTable = WWDB.RohZugriff(Globales.Datenbank.Connection, _
                                                "SELECT * from DokUOrg INNER JOIN UOrg ON DokUOrg.UOrgNr = UOrg.UOrgNr where UTYp = 6", True)
            Dim DestUOrg As New DatenbankDaten("UOrg", Globales.Datenbank, False)
            Dim DestBST As New DatenbankDaten("Baustellen", Globales.Datenbank, False)
            Dim DestArb As New DatenbankDaten("Arbeitsbereiche", Globales.Datenbank, False)
            ' The empty condition is a placeholder; DestArb is refiltered for each site further
            ' down, always sorted by ArbNr.
            DestArb.SetWhereBedingung("", "ArbNr")
            Dim DestUOrg2 As New DatenbankDaten("UOrg", Globales.Datenbank, False)
            Dim DestUOrg3 As New DatenbankDaten("UOrg", Globales.Datenbank, False)
            ' Sites are handled in ascending BstId order, which is the order in which new site
            ' nodes are inserted.
            Dim BSTTAb As DataTable = WWDB.RohZugriff(Globales.Datenbank.Connection, "Select * from Baustellen order by BstId", True)
            Dim BSTZeile As DataRow
            Dim BSTId As String
            Dim ArbId As String
            Dim UParentid As Integer
            Dim UParentEbene As Integer
            Dim UParentReihenfolge As Integer
            Dim ArbRV As Integer
            Dim ArbEbene As Integer
            Dim ArbReihenfolge As Integer
            Dim AnzahlArbeitsbereiche As Integer
            Dim DestUorgzeile, UorgTaeZeile As DataRow
            Dim x As Integer
            Dim M As Integer
            Dim ArbTable As DataTable
            Dim cntr As Integer
            Dim UorgArbTable As DataTable
            For Each BSTZeile In BSTTAb.Rows
                BSTId = BSTZeile("BstId").ToString
                DestArb.SetWhereBedingung("BstId=" & BSTId, "Arbnr")
                ' Sites without any work area are skipped entirely, so they get no UOrg node here.
                If DestArb.DatenZeilen.Count > 0 Then
                    ' A site counts as already placed only if it has a node with UReihenfolge
                    ' above 0; this choice decides between adding children to existing nodes and
                    ' creating a new top-level node.
                    DestUOrg2.SetWhereBedingung("UBstNr=" & BSTId & " AND UReihenfolge > 0", "")
                    If DestUOrg2.DatenZeilen.Count > 0 Then
                        For Each ArbZeile As DataRow In DestArb.DatenZeilen
                            ArbId = ArbZeile("Arbeitsbereich").ToString
                            ' DestUOrg3 tells whether any node already refers to this work area;
                            ' if one does, nothing is inserted for it, so a second run adds no
                            ' duplicates.
                            DestUOrg3.SetWhereBedingung("UArbNr= " & ArbZeile("ArbNr").ToString, "")
                            AnzahlArbeitsbereiche = DestUOrg2.DatenViewZeilen.Count
                            If DestUOrg3.DatenViewZeilen.Count = 0 Then
                                ' One child is inserted under each matching site node, so a site
                                ' that appears under two parents gets the work area twice.
                                For x = 0 To DestUOrg2.DatenZeilen.Count - 1
                                    UParentid = Integer.Parse(DestUOrg2.DatenZeilen(x)("UOrgNr").ToString)
                                    UParentEbene = Integer.Parse(DestUOrg2.DatenZeilen(x)("UEbenenNr").ToString)
                                    UParentReihenfolge = Integer.Parse(DestUOrg2.DatenZeilen(x)("UReihenfolge").ToString)
                                    ArbId = ArbZeile("Arbeitsbereich").ToString
                                    ArbRV = Integer.Parse(ArbZeile("ArbNr").ToString)
                                    DestUorgzeile = DestUOrg2.NeuerDatensatz
                                    DestUorgzeile("UParentNr") = UParentid
                                    DestUorgzeile("UEbenenNr") = UParentEbene + 1
                                    ' Counting the parent's existing children puts the new node
                                    ' after its siblings: with parent UReihenfolge 3 and 2
                                    ' children already present, the new UReihenfolge is 3 + 1 + 2
                                    ' = 6.
                                    ArbTable = WWDB.RohZugriff(Globales.Datenbank.Connection, "Select COUNT(*) from UOrg where UParentNr = " & UParentid, True)
                                    cntr = Integer.Parse(ArbTable.Rows(0)(0).ToString)
                                    ArbReihenfolge = UParentReihenfolge + 1 + cntr
                                    DestUorgzeile("UReihenfolge") = ArbReihenfolge
                                    DestUorgzeile("UName") = ArbZeile("Arbeitsbereich")
                                    DestUorgzeile("UTyp") = 6
                                    ' Work-area nodes carry only UArbNr; the site link lives in
                                    ' UParentNr.
                                    DestUorgzeile("UBstNr") = DBNull.Value
                                    DestUorgzeile("UArbNr") = ArbZeile("ArbNr")
                                    DestUOrg2.DatensatzEinfügen(DestUorgzeile, Nothing, False)
                                Next
                            End If
                        Next
                    Else
                        ' The site has no placed node yet, so a type 5 node is created under node
                        ' 1 at level 1 with UReihenfolge 0.
                        UorgTaeZeile = DestUOrg2.NeuerDatensatz
                        UorgTaeZeile("UParentNr") = 1
                        UorgTaeZeile("UEbenenNr") = 1
                        UorgTaeZeile("UReihenfolge") = 0
                        ArbId = BSTZeile("Baustelle").ToString
                        UorgTaeZeile("UName") = BSTZeile("Baustelle")
                        UorgTaeZeile("UTyp") = 5
                        UorgTaeZeile("UBstNr") = BSTId
                        UorgTaeZeile("UArbNr") = DBNull.Value
                        DestUOrg2.DatensatzEinfügen(UorgTaeZeile, Nothing, False)
                        ' The filter is reloaded to read back the UOrgNr of the node just
                        ' inserted; the first row is taken as the parent of the work areas below.
                        DestUOrg2.SetWhereBedingung("UBstNr=" & BSTId & " and UParentNr > 0", "")
                        UParentid = Integer.Parse(DestUOrg2.DatenZeilen(0)("UOrgNr").ToString)
                        ArbEbene = 2
                        AnzahlArbeitsbereiche = DestArb.DatenZeilen.Count
                        For Each ArbZeile As DataRow In DestArb.DatenZeilen
                            ' The UParentNr > 0 condition limits the duplicate check to nodes that
                            ' already sit in the tree.
                            DestUOrg2.SetWhereBedingung(" UArbNr=" & ArbZeile("ArbNr").ToString & " and UParentNr > 0", "")
                            If DestUOrg2.DatenViewZeilen.Count = 0 Then
                                ArbId = ArbZeile("Arbeitsbereich").ToString
                                ArbRV = Integer.Parse(ArbZeile("ArbNr").ToString)
                                DestUorgzeile = DestUOrg2.NeuerDatensatz
                                DestUorgzeile("UParentNr") = UParentid
                                DestUorgzeile("UEbenenNr") = ArbEbene
                                DestUorgzeile("UName") = ArbZeile("Arbeitsbereich")
                                DestUorgzeile("UTyp") = 6
                                DestUorgzeile("UBstNr") = DBNull.Value
                                DestUorgzeile("UArbNr") = ArbZeile("ArbNr")
                                DestUOrg2.DatensatzEinfügen(DestUorgzeile, Nothing, False)
                            End If
                        Next

                    End If
                End If

            Next
            Dim AMNeu As New DatenbankDaten("AMUORG", Globales.Datenbank, False)
            ' Each snapshot link is copied to the UOrg row that has the same parent and work-area
            ' number; Rows(0) is the first match, and no match throws, which ends the method with
            ' False.
            For Each UorgTaeZeile In AltUorg.Rows
                DestUorgzeile = AMNeu.NeuerDatensatz
                UorgArbTable = WWDB.RohZugriff(Globales.Datenbank.Connection, "Select * From UOrg where UParentNr = " & UorgTaeZeile("UParentnr").ToString _
                                               & " and UArbNr = " & UorgTaeZeile("UArbNr").ToString, True)

                DestUorgzeile("UOrgNr") = UorgArbTable.Rows(0)("UOrgNr")
                DestUorgzeile("AMNr") = UorgTaeZeile("AMNr")
                DestUorgzeile("AMSort") = UorgTaeZeile("AMSort")
                AMNeu.DatensatzEinfügen(DestUorgzeile, Nothing, False)
            Next
            ' Same relinking as for AMUOrg, with the person's role flags carried over unchanged.
            Dim PersNeu As New DatenbankDaten("PersUOrg", Globales.Datenbank, False)
            For Each UorgTaeZeile In AltPersUOrg.Rows
                DestUorgzeile = PersNeu.NeuerDatensatz
                UorgArbTable = WWDB.RohZugriff(Globales.Datenbank.Connection, "Select * From UOrg where UParentNr = " & UorgTaeZeile("UParentnr").ToString _
                                               & " and UArbNr = " & UorgTaeZeile("UArbNr").ToString, True)

                DestUorgzeile("UOrgNr") = UorgArbTable.Rows(0)("UOrgNr")
                DestUorgzeile("PersId") = UorgTaeZeile("PersId")
                DestUorgzeile("MAUSort") = UorgTaeZeile("MAUSort")
                DestUorgzeile("SiBe") = UorgTaeZeile("SiBe")
                DestUorgzeile("Ersthelfer") = UorgTaeZeile("Ersthelfer")
                DestUorgzeile("ArbMed") = UorgTaeZeile("ArbMed")
                DestUorgzeile("SiFa") = UorgTaeZeile("SiFa")
                DestUorgzeile("Betriebsrat") = UorgTaeZeile("Betriebsrat")
                DestUorgzeile("Bauleiter") = UorgTaeZeile("Bauleiter")
                DestUorgzeile("MaschFuehrer") = UorgTaeZeile("MaschFuehrer")

                PersNeu.DatensatzEinfügen(DestUorgzeile, Nothing, False)
            Next
            ' Same relinking for hazardous-substance assignments, copying quantities, units,
            ' protection level and exposure flags.
            Dim GSNeu As New DatenbankDaten("GSUOrg", Globales.Datenbank, False)
            For Each UorgTaeZeile In AltGSUOrg.Rows
                DestUorgzeile = GSNeu.NeuerDatensatz
                UorgArbTable = WWDB.RohZugriff(Globales.Datenbank.Connection, "Select * From UOrg where UParentNr = " & UorgTaeZeile("UParentnr").ToString _
                                               & " and UArbNr = " & UorgTaeZeile("UArbNr").ToString, True)

                DestUorgzeile("UOrgNr") = UorgArbTable.Rows(0)("UOrgNr")
                DestUorgzeile("GSNr") = UorgTaeZeile("GSNr")
                DestUorgzeile("GSUSort") = UorgTaeZeile("GSUSort")
                DestUorgzeile("NachkommamengeAP") = UorgTaeZeile("NachkommaMengeAP")
                DestUorgzeile("EinheitArbeitsplatz") = UorgTaeZeile("EinheitArbeitsplatz")
                DestUorgzeile("NachkommaJahrVerb") = UorgTaeZeile("NachkommaJahrVerb")
                DestUorgzeile("EinheitJahrVerb") = UorgTaeZeile("EinheitJahrVerb")
                DestUorgzeile("SchutzstufeNr") = UorgTaeZeile("SchutzstufeNr")
                ' The join yields a Kommentar column from both tables, so the qualified name picks
                ' the one from GSUOrg.
                DestUorgzeile("Kommentar") = UorgTaeZeile("GSUOrg.Kommentar")
                DestUorgzeile("Inhalativ") = UorgTaeZeile("Inhalativ")
                DestUorgzeile("Dermal") = UorgTaeZeile("Dermal")
                DestUorgzeile("CMR") = UorgTaeZeile("CMR")
                DestUorgzeile("Menge") = UorgTaeZeile("Menge")
                DestUorgzeile("Jahresmenge") = UorgTaeZeile("Jahresmenge")
                DestUorgzeile("MengeArbeitsplatz") = UorgTaeZeile("MengeArbeitsplatz")
                DestUorgzeile("Jahresverbrauch") = UorgTaeZeile("Jahresverbrauch")

                GSNeu.DatensatzEinfügen(DestUorgzeile, Nothing, False)
            Next
            ' Documents are not copied; the existing Dok row is updated to point at the looked-up
            ' node.
            For Each UorgTaeZeile In AltdokUorg.Rows
                UorgArbTable = WWDB.RohZugriff(Globales.Datenbank.Connection, "Select * From UOrg where UParentNr = " & UorgTaeZeile("UParentnr").ToString _
                                               & " and UArbNr = " & UorgTaeZeile("UArbNr").ToString, True)
                M = Integer.Parse(UorgArbTable.Rows(0)("UOrgNr").ToString)
                Dim DOKTab As New DatenbankDaten("Dok", Globales.Datenbank, False)

                ' The qualified name reads the node number from the UOrg side of the join; a Dok
                ' row with that ExtNr must exist, otherwise DatenZeilen(0) throws.
                DOKTab.SetWhereBedingung("ExtNr=" & UorgTaeZeile("UOrg.UOrgNr").ToString, "")
                DestUorgzeile = DOKTab.DatenZeilen(0)
                DestUorgzeile("Extnr") = M

                DOKTab.DatensatzAktualisieren(DestUorgzeile, Nothing)

            Next
            BaustellenUndArbeitsbereicheInDerUOrgFixieren = True
        Catch ex As Exception
            BaustellenUndArbeitsbereicheInDerUOrgFixieren = False
        End Try

    End Function

    ''' <summary>
    ''' Returns False only if the first phase fails as a whole, and True once the DokGS phase
    ''' finishes; errors in single rows are logged and that row is skipped.
    ''' </summary>
    Public Function Dokumentenübernahme(ByVal AltDatenDB As Basisklassen.DBVerbindung) As Boolean
        Dim DokUorgTab As New DatenbankDaten("DokUOrg", Globales.Datenbank, False)
        Dim DokTab As New DatenbankDaten("Dok", Globales.Datenbank, False)
        Dim AltDokUOrgTAb As New DatenbankDaten("DokUOrg", AltDatenDB, False)
        Dim AltuorgTab As New DatenbankDaten("UOrg", AltDatenDB, False)
        Dim UorgTab As New DatenbankDaten("UOrg", Globales.Datenbank, False)
        Dim zeile As System.Data.DataRow
        Dim ziel As System.Data.DataRow
        Dim ext, t, Uart, bst As Integer
        Try
            ' Rows come from the current database's DokUOrg, but the node type is read from the
            ' old database, because the current UOrg numbers may have been rebuilt.
            For Each zeile In DokUorgTab.DatenZeilen
                Try
                    Dim x As Integer
                    ' Parsing makes a non-numeric DokNr throw into the per-row handler before any
                    ' filter is built.
                    x = Integer.Parse(zeile("DokNr").ToString)
                    DokTab.SetWhereBedingung("DokNr=" & zeile("DokNr").ToString, "")
                    If DokTab.DatenViewZeilen.Count > 0 Then
                        ziel = DokTab.DatenZeilen(0)
                        AltDokUOrgTAb.SetWhereBedingung("DokNr=" & zeile("DokNr").ToString, "")
                        ' Expects exactly the old assignment of this document; if the old DokUOrg
                        ' has no row for it, the row is logged and skipped.
                        t = Integer.Parse(AltDokUOrgTAb.DatenZeilen(0)("UOrgNr").ToString)
                        AltuorgTab.SetWhereBedingung("UOrgNr=" & t, "")
                        ext = Integer.Parse(AltuorgTab.DatenZeilen(0)("UTyp").ToString)
                        ziel("Tabelle") = "UOrg"
                        ' A document on an old site node is tied to the site number itself, but
                        ' only when exactly one current UOrg row has that site; otherwise Extnr is
                        ' cleared and Tabelle stays UOrg.
                        If ext = 5 Then
                            bst = Integer.Parse(AltuorgTab.DatenZeilen(0)("UBstNr").ToString)
                            UorgTab.SetWhereBedingung("UBstNr=" & bst, "")
                            If UorgTab.DatenZeilen.Count = 1 Then
                                ziel("Extnr") = bst
                                ziel("Tabelle") = "Baustellen"
                            Else
                                ziel("Extnr") = DBNull.Value
                            End If
                        Else
                            ziel("Extnr") = zeile("UOrgNr")
                        End If
                        ' For an old work-area node this overrides the Extnr set just above: it
                        ' uses the current node with that work-area number when there is exactly
                        ' one, otherwise null.
                        If ext = 6 Then
                            Uart = Integer.Parse(AltuorgTab.DatenZeilen(0)("UArbNr").ToString)
                            UorgTab.SetWhereBedingung("UArbNr=" & Uart, "")
                            If UorgTab.DatenZeilen.Count = 1 Then
                                Dim neuarb As Integer
                                neuarb = Integer.Parse(UorgTab.DatenZeilen(0)("UOrgNr").ToString)
                                ziel("Extnr") = UorgTab.DatenZeilen(0)("UOrgNr")
                            Else
                                ziel("Extnr") = DBNull.Value

                            End If

                        End If
                        ' All documents from UOrg assignments are set to type normal, whatever
                        ' type they had before.
                        ziel("DokTyp") = "normal"
                        DokTab.DatensatzAktualisieren(ziel, Nothing)


                    End If
                Catch ex As Exception
                    ' The error is logged and the loop moves on to the next assignment, so one bad
                    ' row does not stop the migration.
                    clsJvErr.jvErr(ex, True, "", "", False, "0")

                End Try
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")

            ' An error outside the per-row handler returns at once, so the DokGS phase below does
            ' not run.
            Return False
        End Try
        ' The variable is reused for the second phase, which reads the hazardous-substance links
        ' from DokGS.
        DokUorgTab = New DatenbankDaten("DokGS", Globales.Datenbank, False)
        Dim Dokumentenart As String = "normal"
        Try
            For Each zeile In DokUorgTab.DatenZeilen
                Try
                    DokTab.SetWhereBedingung("DokNr=" & zeile("DokNr").ToString, "")
                    If DokTab.DatenViewZeilen.Count > 0 Then
                        ziel = DokTab.DatenViewZeilen(0)
                        ziel("Tabelle") = "GefStoff"
                        ' Extnr receives the hazardous-substance number, and Tabelle marks which
                        ' table that number refers to.
                        ziel("Extnr") = zeile("GSNr")
                        Dokumentenart = zeile("DokTyp").ToString
                        ' Single-letter codes are expanded, so G becomes GBI and S becomes SDB;
                        ' any other code is written back unchanged.
                        Select Case Dokumentenart
                            Case CStr("G")
                                Dokumentenart = "GBI"
                            Case CStr("S")
                                Dokumentenart = "SDB"
                        End Select
                        ziel("DokTyp") = Dokumentenart
                        DokTab.DatensatzAktualisieren(ziel, Nothing)


                    End If
                Catch ex As Exception
                    clsJvErr.jvErr(ex, True, "", "", False, "0")

                End Try
            Next
            ' Reached once every DokGS row has been tried, even if some of them were logged as
            ' errors.
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Repairs UOrg rows whose UParentNr points to a number not present in the current UOrg.
    ''' Returns True unless an exception ends the loop, which is logged and gives False.
    ''' </summary>
    Private Function GibArbeitsbereichenalteNummern(ByVal AltDB As Basisklassen.DBVerbindung) As Boolean
        Try
            Dim neuArbtAB As New DatenbankDaten("UOrg", Globales.Datenbank, False)
            Dim altUorg As New DatenbankDaten("UOrg", AltDB, False)
            Dim neujeUOrg As New DatenbankDaten("UOrg", Globales.Datenbank, False)
            Dim zeile As DataRow

            Dim arbnr As Integer
            Dim UParent As Integer
            Dim neuUOrgnr As Integer
            Dim neuUorg As Object

            ' Preset to True so a loop that finishes without exception reports success.
            GibArbeitsbereichenalteNummern = True
            For Each zeile In neuArbtAB.DatenZeilen
                ' A row without a numeric UParentNr throws here and aborts the whole repair rather
                ' than only that row.
                UParent = Integer.Parse(zeile("UParentNr").ToString)
                neujeUOrg.SetWhereBedingung("UOrgNr=" & UParent, "")
                ' Only orphans are touched: rows whose parent still exists in the current UOrg are
                ' left as they are.
                If neujeUOrg.DatenZeilen.Count = 0 Then
                    altUorg.SetWhereBedingung("UOrgNr=" & UParent, "")
                    If altUorg.DatenZeilen.Count > 0 Then
                        ' Only parents that were work areas in the old database can be resolved;
                        ' other orphans stay unchanged.
                        If Integer.Parse(altUorg.DatenZeilen(0)("UTyp").ToString) = 6 Then
                            arbnr = Integer.Parse(altUorg.DatenZeilen(0)("UArbNr").ToString)
                            neujeUOrg.SetWhereBedingung("UArbNr=" & arbnr, "")
                            If neujeUOrg.DatenZeilen.Count > 0 Then
                                ' Example: the row's UParentNr is 40, old node 40 has UArbNr 7,
                                ' and the current node with UArbNr 7 has UOrgNr 112, so UParentNr
                                ' becomes 112; with several matches the first row is used.
                                neuUOrgnr = Integer.Parse(neujeUOrg.DatenZeilen(0)("UOrgNr").ToString)
                                zeile("UParentNr") = neuUOrgnr
                                neuUorg = zeile
                                neuArbtAB.DatensatzAktualisieren(neuUorg, Nothing)
                            End If
                        End If
                    End If
                End If

            Next

        Catch ex As Exception
            GibArbeitsbereichenalteNummern = False
            clsJvErr.jvErr(ex, True, "", "", False, "0")

        End Try
    End Function
End Module
