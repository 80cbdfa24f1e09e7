' Builds two report datasets and a report-design dataset for the hazard window. Each builder walks
' the child nodes of the root of HazardTree and runs two queries per node. It looks up each result
' row's group text and inserts a heading row whenever that text changes, then a detail row, before
' handing the table to clsBerichteKreieren.SchreibeBericht. The heading list and AktAbteilung are
' shared across both queries of a node, so a node/group heading is written at most once. The
' design handler builds the same kind of empty, related tables so a layout can be edited.
Imports lorreVel

Partial Public Class frmGefährdungsfenster
    Inherits Form

    ''' <summary>
    ''' Fills a five-column measures table (text, executor, date, comment, heading flag) for every
    ''' node under the tree root and prints it; any exception, including from Integer.Parse or CDate
    ''' on bad row data, ends in the outer Catch and no report is written.
    ''' </summary>
    Private Sub BuildHazardReport()
        Try

            ' Report parameters keyed by fixed names; the design handler's criteria list contains
            ' the same key names, so both must change together.
            Dim Parameter As New Hashtable
            Dim dtMassnahmen As DataTable
            Dim dr As DataRow
            Dim AktAbteilung As String
            Dim DatumHeute As String
            Dim ssql As String

            ' DatenB and DatenAK use the assessment connection while DatenRep reads the DATBAUNEU
            ' source, so group lookups in the first query and the second query hit different
            ' databases.
            Dim DatenB As New DBDaten(GefGlobales.GefVerbindung)
            Dim DatenRep As New DBDaten(GefGlobales.DATBAUNEU)
            Dim DatenAK As New DBDaten(GefGlobales.GefVerbindung)
            ''Parameter Füllen
            Parameter.Add(StringTable.aya(11593), StringTable.aya(55983))
            Parameter.Add(StringTable.aya(6734), GefGlobales.Unternehmensnahme)
            Parameter.Add(StringTable.aya(11645), GefGlobales.Unternehmensnahme)
            ' The root node's text is the report's title value, so HazardTree must have at least
            ' one root node or Nodes(0) throws.
            Parameter.Add(StringTable.aya(11627), HazardTree.Nodes(0).Text)
            Parameter.Add(StringTable.aya(56019), "")


            ' DatumHeute is added as a parameter first and later reused as scratch for row dates;
            ' the Hashtable keeps the string already stored, so later assignments don't change the
            ' printed date.
            DatumHeute = Now.ToShortDateString
            Parameter.Add(StringTable.aya(11666), DatumHeute)

            dtMassnahmen = New DataTable(StringTable.aya(6315))

            ' Column types are resolved by name at run time through Type.GetType; the last column
            ' holds the flag that is set on heading rows and cleared on detail rows.
            dtMassnahmen.Columns.Add(StringTable.aya(55996), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(11394), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(11454), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(13649), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(55990), Type.GetType(StringTable.aya(14540)))


            '' Selected Node muss ein Element der Rootnode sein
            '' node als Bestimmungsart verwenden.
            AktAbteilung = ""

            ' The same kind of determination is passed to every comment lookup in this method.
            Dim artDerBestimmung As Bestimmungsart = Bestimmungsart.Lang

            ' Keys have the form node text, separator, group text; the list lives across all nodes
            ' and both queries, which is what keeps a heading from repeating.
            Dim Listeistüberschrift As New List(Of String)
            For Each Eintrag As TreeNode In HazardTree.Nodes(0).Nodes


                ' The query reaches the repository database differently per connection type: for
                ' the matching type through its data source, otherwise through its server name
                ' combined with this application's major version number.
                If String.Equals(DatenB.Verbindung.DBType.ToUpper, StringTable.aya(4737)) Then
                    ssql = StringTable.aya(56015) & GefGlobales.DATBAUNEU.Verbindung.DataSource & StringTable.aya(54554)
                Else
                    ssql = StringTable.aya(56015) & GefGlobales.DATBAUNEU.Servername & StringTable.aya(54575) & CStr(My.Application.Info.Version.Major) & StringTable.aya(54565)
                End If
                ' The node's Name is concatenated straight into the SQL, so each child node's Name
                ' must be the key the query expects.
                ssql = ssql & StringTable.aya(54624) & Eintrag.Name

                ssql = ssql & StringTable.aya(54677)

                ' Reset per node so the first row of every node starts a new heading even if its
                ' group equals the last group of the previous node.
                AktAbteilung = ""
                DatenB.HoleDaten(ssql, True, False)
                If DatenB.AnzahlZeilen > 0 Then


                    For Each DatZeile As DataRow In DatenB.Tabelle.Rows

                        ' Looks up the row's id in the repository source to get the group text
                        ' used for headings.
                        DatenRep.HoleDaten(StringTable.aya(6346) & DatZeile.Item(StringTable.aya(45801)).ToString, True, False)
                        If DatenRep.Tabelle.Rows.Count = 0 Then
                            Try
                                ' Raising error 1 inside the Try produces an exception object for
                                ' jvErr, which reports the row's id and text; Continue For then
                                ' drops this row without a heading or detail line.
                                Error 1
                            Catch ex As Exception
                                clsJvErr.jvErr(ex, True, StringTable.aya(55160) & DatZeile(StringTable.aya(45801)).ToString & StringTable.aya(55182) & DatZeile(StringTable.aya(6286)).ToString, "", True, StringTable.aya(6526))
                                Continue For
                            End Try
                        End If

                        ' A heading is emitted only when the group text differs from the previous
                        ' row's, so rows of one group must arrive together; for groups A, A, B the
                        ' result is heading A, detail, detail, heading B, detail.
                        If Not String.Equals(AktAbteilung, DatenRep.Tabelle.Rows(0)(StringTable.aya(6286)).ToString) Then
                            AktAbteilung = DatenRep.Tabelle.Rows(0)(StringTable.aya(6286)).ToString
                            ' In this first query a group that already has a heading skips the
                            ' whole row, detail included: for groups A, B, A the third row is not
                            ' printed because A's key is already listed and Continue For leaves
                            ' the loop body.
                            If Listeistüberschrift.Contains(Eintrag.Text & StringTable.aya(6003) & AktAbteilung) Then

                                Continue For
                            End If
                            dr = dtMassnahmen.NewRow
                            dr(StringTable.aya(55996)) = Eintrag.Text & StringTable.aya(6003) & AktAbteilung
                            Listeistüberschrift.Add(Eintrag.Text & StringTable.aya(6003) & AktAbteilung)
                            dr(StringTable.aya(11394)) = ""
                            dr(StringTable.aya(11454)) = ""
                            Dim kommentar As String = ""
                            ' The comment text comes from GefGlobales.HoleKommentarzurAusgabe
                            ' using two integer columns, a text column and the fixed determination
                            ' kind; Integer.Parse throws if either column is empty or not numeric.
                            kommentar = GefGlobales.HoleKommentarzurAusgabe(Integer.Parse(DatZeile(StringTable.aya(6900)).ToString), Integer.Parse(DatZeile(StringTable.aya(46404)).ToString), DatZeile(StringTable.aya(6578)).ToString, kommentar, artDerBestimmung)

                            If kommentar.StartsWith(StringTable.aya(54773)) Then
                                kommentar = kommentar.Replace(StringTable.aya(54753), "")
                            End If
                            dr(StringTable.aya(13649)) = kommentar
                            dr(StringTable.aya(13649)) = ""
                            ' The flag set to True marks this as a heading row; heading rows carry
                            ' the node and group text only.
                            dr(StringTable.aya(55990)) = True
                            dtMassnahmen.Rows.Add(dr)
                        End If

                        ' Second lookup, this time by the measure's own id, to fetch the measure
                        ' text for the detail row; if the lookup finds zero or several rows, the
                        ' text cell is left empty.
                        DatenRep.HoleDaten(StringTable.aya(6346) & DatZeile(StringTable.aya(5507)).ToString, True, False)
                        dr = dtMassnahmen.NewRow
                        If DatenRep.AnzahlZeilen = 1 Then
                            Dim massnahmetext As String = DatenRep.Tabelle.Rows(0)(StringTable.aya(6286)).ToString
                            ' Text that doesn't already start with the expected marker gets a
                            ' prefix, then one substring is replaced everywhere in it, not only at
                            ' the start.
                            If Not massnahmetext.StartsWith(StringTable.aya(6315)) Then
                                massnahmetext = StringTable.aya(54301) & massnahmetext
                            End If
                            massnahmetext = massnahmetext.Replace(StringTable.aya(10836), StringTable.aya(10827))
                            dr(StringTable.aya(55996)) = massnahmetext
                        Else
                            dr(StringTable.aya(55996)) = ""
                        End If

                        Dim ausführer As String = ""
                        ' A new DBDaten is created per row for the person lookup.
                        Dim personDaten As New DBDaten(GefGlobales.GefVerbindung)
                        ' With a person id the executor is that person's two name columns joined
                        ' by a separator, but only when exactly one person row matches; a set id
                        ' with no match leaves the executor empty and does not fall back to the
                        ' free-text column in the ElseIf.
                        If DatZeile(StringTable.aya(27098)) IsNot DBNull.Value Then
                            personDaten.HoleDaten(StringTable.aya(6638) & DatZeile(StringTable.aya(27098)).ToString, True, False)
                            If personDaten.AnzahlZeilen = 1 Then
                                ausführer = personDaten.Tabelle.Rows(0)(StringTable.aya(6145)).ToString & StringTable.aya(6206) & personDaten.Tabelle.Rows(0)(StringTable.aya(6205)).ToString
                            End If


                        ElseIf DatZeile(StringTable.aya(6655)) IsNot DBNull.Value Then
                            ausführer = DatZeile(StringTable.aya(6655)).ToString()

                        End If

                        dr(StringTable.aya(11394)) = ausführer


                        ' DBNull and strings of length 0 or 1 print as an empty date; anything
                        ' longer goes through CDate and is printed in the current culture's short
                        ' date format, and an unparsable value throws to the outer Catch.
                        If DatZeile(StringTable.aya(6568)) Is DBNull.Value Then
                            dr(StringTable.aya(11454)) = ""
                        Else
                            DatumHeute = DatZeile(StringTable.aya(6568)).ToString
                            If DatumHeute.Length > 1 Then
                                Dim dtdatumsformat As DateTime = CDate(DatumHeute)
                                dtdatumsformat = dtdatumsformat.Date
                                DatumHeute = CDate(DatZeile(StringTable.aya(6568)).ToString).ToShortDateString
                                dr(StringTable.aya(11454)) = DatumHeute
                            Else
                                dr(StringTable.aya(11454)) = ""

                            End If
                        End If
                        Dim kommmentar1 As String = ""
                        ' The detail row gets its own comment lookup with the same arguments as
                        ' the heading's; the prefix test and Replace remove every occurrence of
                        ' that string, not just a leading one.
                        kommmentar1 = GefGlobales.HoleKommentarzurAusgabe(Integer.Parse(DatZeile(StringTable.aya(6900)).ToString), Integer.Parse(DatZeile(StringTable.aya(46404)).ToString), DatZeile(StringTable.aya(6578)).ToString, kommmentar1, artDerBestimmung)

                        If kommmentar1.StartsWith(StringTable.aya(54773)) Then
                            kommmentar1 = kommmentar1.Replace(StringTable.aya(54773), "")
                        End If
                        dr(StringTable.aya(13649)) = kommmentar1
                        ' False marks a detail row, so the report can tell it apart from the
                        ' heading rows inserted above.
                        dr(StringTable.aya(55990)) = False
                        dtMassnahmen.Rows.Add(dr)

                    Next
                End If

                ' Second query for the same node, built from fixed text and the node Name only;
                ' AktAbteilung is not reset here, so a first row whose group matches the last
                ' group of the first query gets no new heading.
                ssql = StringTable.aya(54275)
                ssql = ssql & StringTable.aya(54304)
                ssql = ssql & StringTable.aya(54450)
                ssql = ssql & StringTable.aya(54515) & Eintrag.Name & StringTable.aya(54500)

                DatenB.HoleDaten(ssql, True, False)

                If DatenB.AnzahlZeilen > 0 Then


                    For Each DatZeile As DataRow In DatenB.Tabelle.Rows

                        ' Group lookup for this query goes through the assessment connection
                        ' rather than the repository source used above.
                        DatenAK.HoleDaten(StringTable.aya(6373) & DatZeile(StringTable.aya(45801)).ToString, True, False)
                        If DatenAK.Tabelle.Rows.Count = 0 Then
                            Try
                                Error 1
                            Catch ex As Exception
                                clsJvErr.jvErr(ex, True, StringTable.aya(55160) & DatZeile(StringTable.aya(45801)).ToString & StringTable.aya(55182) & DatZeile(StringTable.aya(6286)).ToString, "", True, StringTable.aya(6526))
                                Continue For
                            End Try
                        End If
                        ' Unlike the first query, an already-listed heading here only suppresses
                        ' the heading row; the detail row below is still added.
                        If Not String.Equals(AktAbteilung, DatenAK.Tabelle.Rows(0)(StringTable.aya(6286)).ToString) Then
                            ''Maßnahme hinzufügen

                            AktAbteilung = DatenAK.Tabelle.Rows(0)(StringTable.aya(6286)).ToString
                            If Not Listeistüberschrift.Contains(Eintrag.Text & StringTable.aya(6003) & AktAbteilung) Then
                            dr = dtMassnahmen.NewRow
                            dr(StringTable.aya(55996)) = Eintrag.Text & StringTable.aya(6003) & AktAbteilung

                            Listeistüberschrift.Add(Eintrag.Text & StringTable.aya(6003) & AktAbteilung)

                            ' Heading rows from this query also carry the executor and date of the
                            ' row that opened the group, following the same person and date rules
                            ' as detail rows.
                            Dim ausführer As String = ""
                            Dim personDaten As New DBDaten(GefGlobales.GefVerbindung)
                            If DatZeile(StringTable.aya(27098)) IsNot DBNull.Value Then
                                personDaten.HoleDaten(StringTable.aya(6638) & DatZeile(StringTable.aya(27098)).ToString, True, False)
                                If personDaten.AnzahlZeilen = 1 Then
                                    ausführer = personDaten.Tabelle.Rows(0)(StringTable.aya(6145)).ToString & StringTable.aya(6206) & personDaten.Tabelle.Rows(0)(StringTable.aya(6205)).ToString
                                End If
                            ElseIf DatZeile(StringTable.aya(6655)) IsNot DBNull.Value Then
                                ausführer = DatZeile(StringTable.aya(6655)).ToString()
                            End If

                            dr(StringTable.aya(11394)) = ausführer

                            If DatZeile(StringTable.aya(6568)) Is DBNull.Value Then
                                dr(StringTable.aya(11454)) = ""
                            Else
                                DatumHeute = DatZeile(StringTable.aya(6568)).ToString
                                If DatumHeute.Length > 1 Then
                                    Dim dtdatumsformat As DateTime = CDate(DatumHeute)
                                    dtdatumsformat = dtdatumsformat.Date
                                    DatumHeute = CDate(DatZeile(StringTable.aya(6568)).ToString).ToShortDateString
                                    dr(StringTable.aya(11454)) = DatumHeute
                                Else
                                    dr(StringTable.aya(11454)) = ""
                                End If
                            End If

                            ' Heading rows in this query always get an empty comment.
                            dr(StringTable.aya(13649)) = ""
                            dr(StringTable.aya(55990)) = True
                            dtMassnahmen.Rows.Add(dr)
                            End If

                        End If

                        dr = dtMassnahmen.NewRow

                        ' Here the measure text comes straight from the query row, so no second
                        ' lookup by measure id is needed.
                        Dim tempär As String = DatZeile(StringTable.aya(6286)).ToString

                        If Not tempär.StartsWith(StringTable.aya(6315)) Then
                            tempär = StringTable.aya(54301) & tempär
                        End If

                        tempär = tempär.Replace(StringTable.aya(10836), StringTable.aya(10827))
                        dr(StringTable.aya(55996)) = tempär
                        ' The executor is copied from the free-text column only, without the
                        ' person lookup used for the first query; a DBNull there is stored as
                        ' DBNull.
                        dr(StringTable.aya(11394)) = DatZeile(StringTable.aya(6655))

                        If DatZeile(StringTable.aya(6568)) Is DBNull.Value Then
                            dr(StringTable.aya(11454)) = ""
                        Else
                            DatumHeute = DatZeile(StringTable.aya(6568)).ToString
                            ' Same date rule as above: length above 1 is parsed and shortened,
                            ' otherwise empty.
                            If DatumHeute.Length > 1 Then
                                DatumHeute = CDate(DatZeile(StringTable.aya(6568)).ToString).ToShortDateString
                                dr(StringTable.aya(11454)) = DatumHeute
                            Else
                                dr(StringTable.aya(11454)) = ""

                            End If
                        End If


                        Dim lkommentar1 As String = ""
                        ' Comment lookup and prefix removal mirror the first query's detail rows.
                        lkommentar1 = GefGlobales.HoleKommentarzurAusgabe(Integer.Parse(DatZeile(StringTable.aya(6900)).ToString), Integer.Parse(DatZeile(StringTable.aya(46404)).ToString), DatZeile(StringTable.aya(6578)).ToString, lkommentar1, artDerBestimmung)
                        If lkommentar1.StartsWith(StringTable.aya(54773)) Then
                            lkommentar1 = lkommentar1.Replace(StringTable.aya(54773), "")
                        End If
                        dr(StringTable.aya(13649)) = lkommentar1
                        dr(StringTable.aya(55990)) = False
                        dtMassnahmen.Rows.Add(dr)
                    Next
                End If

            Next

            ' With no rows at all, a message box is shown and nothing is printed.
            If dtMassnahmen.Rows.Count = 0 Then
                MsgBox(StringTable.aya(55222), MsgBoxStyle.Information, StringTable.aya(7934))
                Exit Sub
            End If

            ' The report creator is given the report definition path and the user's document path
            ' from GefGlobales.
            Dim c1d As clsBerichteKreieren = New clsBerichteKreieren(GefGlobales.gRepDef, GefGlobales.gUserDocpath)


            Dim Adddatenset As DataSet
            Adddatenset = New DataSet
            Adddatenset.Tables.Add(dtMassnahmen)
            Dim strzugehörigesdokument As String = ""
            Dim DatenDokument As New DBDaten(GefGlobales.GefVerbindung)
            ' Reads the associated document for the current assessment number; Rows(0) is read
            ' without a row-count check, so an empty result throws into the outer Catch.
            DatenDokument.HoleDaten(StringTable.aya(4787) & CStr(GefGlobales.AktuelleGefBUNr), True, False)
            'Zugehoerigesdokument
            If DatenDokument.Tabelle.Rows(0).Item(StringTable.aya(4858)) IsNot DBNull.Value Then
                strzugehörigesdokument = DatenDokument.Tabelle.Rows(0).Item(StringTable.aya(4858)).ToString
            End If

            ' Hands the one-table dataset, the report name, the parameters, paths, connection,
            ' logo, the current editor and the associated document to the report writer.
            c1d.SchreibeBericht(Adddatenset, StringTable.aya(54798), Parameter, GefGlobales.gStrMisc, GefGlobales.gStrLlPfad, GefGlobales.GefVerbindung, JVDB.HoleLogoAlsBild(GefGlobales.GefVerbindung), True, Datenbankzugriffe.LiesBearbeiter(), GefGlobales.AmsIstScharf, GefGlobales.amsBild, strzugehörigesdokument, 0, False)


        Catch ex As Exception
            ' Every failure in building or printing ends here and is passed to jvErr with no extra
            ' message.
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    ''' <summary>
    ''' Same two-query walk as BuildHazardReport, but produces a four-column table without a comment
    ''' column, under a different title and report name.
    ''' </summary>
    Private Sub BuildHazardOverviewReport()
        Try

            Dim Parameter As New Hashtable
            Dim dtMassnahmen As DataTable
            Dim dr As DataRow
            Dim AktAbteilung As String
            Dim DatumHeute As String
            Dim ssql As String

            Dim DatenB As New DBDaten(GefGlobales.GefVerbindung)
            Dim DatenRep As New DBDaten(GefGlobales.DATBAUNEU)

            Dim DatenAK As New DBDaten(GefGlobales.GefVerbindung)

            ''Parameter Füllen
            Parameter.Add(StringTable.aya(11593), StringTable.aya(54832))
            Parameter.Add(StringTable.aya(6734), GefGlobales.Unternehmensnahme)
            Parameter.Add(StringTable.aya(11645), GefGlobales.Unternehmensnahme)
            ' Root node text again supplies the title value; this report adds no empty-value
            ' parameter.
            Parameter.Add(StringTable.aya(11627), HazardTree.Nodes(0).Text)


            DatumHeute = Now.ToShortDateString
            Parameter.Add(StringTable.aya(11666), DatumHeute)

            ' The same table name and column names as the detailed report, minus the comment
            ' column.
            dtMassnahmen = New DataTable(StringTable.aya(6315))

            dtMassnahmen.Columns.Add(StringTable.aya(55996), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(11394), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(11454), Type.GetType(StringTable.aya(11273)))
            dtMassnahmen.Columns.Add(StringTable.aya(55990), Type.GetType(StringTable.aya(14540)))


            '' Selected Node muss ein Element der Rootnode sein
            '' node als Bestimmungsart verwenden.
            AktAbteilung = ""

            ' The shared heading list works as in the detailed report: one heading per node/group
            ' key across both queries.
            Dim Listeistüberschrift As New List(Of String)
            For Each Eintrag As TreeNode In HazardTree.Nodes(0).Nodes


                ' AktAbteilung is reset per node but carried over from the first query into the
                ' second.
                AktAbteilung = ""

                If String.Equals(DatenB.Verbindung.DBType.ToUpper, StringTable.aya(4737)) Then
                    ssql = StringTable.aya(56015) & GefGlobales.DATBAUNEU.Verbindung.DataSource & StringTable.aya(54554)
                Else
                    ssql = StringTable.aya(56015) & GefGlobales.DATBAUNEU.Servername & StringTable.aya(54575) & CStr(My.Application.Info.Version.Major) & StringTable.aya(54565)
                End If
                ssql = ssql & StringTable.aya(54624) & Eintrag.Name

                ' Only the closing part of the query differs from the detailed report's first
                ' query.
                ssql = ssql & StringTable.aya(54820)

                DatenB.HoleDaten(ssql, True, False)

                If DatenB.AnzahlZeilen > 0 Then


                    For Each DatZeile As DataRow In DatenB.Tabelle.Rows

                        ' Rows whose id has no match in the repository source are reported through
                        ' jvErr and skipped.
                        DatenRep.HoleDaten(StringTable.aya(6346) & DatZeile(StringTable.aya(45801)).ToString, True, False)
                        If DatenRep.Tabelle.Rows.Count = 0 Then
                            Try
                                Error 1
                            Catch ex As Exception
                                clsJvErr.jvErr(ex, True, StringTable.aya(55160) & DatZeile(StringTable.aya(45801)).ToString & StringTable.aya(55182) & DatZeile(StringTable.aya(6286)).ToString, "", True, StringTable.aya(6526))
                                Continue For
                            End Try
                        End If

                        If Not String.Equals(AktAbteilung, DatenRep.Tabelle.Rows(0).Item(StringTable.aya(6286)).ToString) Then

                            AktAbteilung = DatenRep.Tabelle.Rows(0).Item(StringTable.aya(6286)).ToString
                            ' In this report an already-listed heading skips the detail row too,
                            ' in both queries.
                            If Listeistüberschrift.Contains(Eintrag.Text & StringTable.aya(6003) & AktAbteilung) Then
                                Continue For
                            End If

                            dr = dtMassnahmen.NewRow
                            dr(StringTable.aya(55996)) = Eintrag.Text & StringTable.aya(6003) & AktAbteilung

                            ' This check always passes, because the same key was just tested; the
                            ' Add therefore always runs here.
                            If Not Listeistüberschrift.Contains(dr(StringTable.aya(55996)).ToString) Then
                                Listeistüberschrift.Add(dr(StringTable.aya(55996)).ToString)
                            End If

                            dr(StringTable.aya(11394)) = ""
                            dr(StringTable.aya(11454)) = ""
                            dr(StringTable.aya(55990)) = True
                            dtMassnahmen.Rows.Add(dr)
                        End If

                        ' Measure text is fetched by the measure id; without exactly one match the
                        ' text cell stays empty.
                        DatenRep.HoleDaten(StringTable.aya(6346) & DatZeile(StringTable.aya(5507)).ToString, True, False)


                        dr = dtMassnahmen.NewRow
                        If DatenRep.AnzahlZeilen = 1 Then
                            Dim tempär As String = DatenRep.Tabelle.Rows(0)(StringTable.aya(6286)).ToString
                            ' The marker tested and the prefix added differ from those in the
                            ' detailed report, though the replacement afterward is the same.
                            If Not tempär.StartsWith(StringTable.aya(6308)) Then
                                tempär = StringTable.aya(54960) & tempär
                            End If

                            tempär = tempär.Replace(StringTable.aya(10836), StringTable.aya(10827))
                            dr(StringTable.aya(55996)) = tempär
                        Else
                            dr(StringTable.aya(55996)) = ""
                        End If

                        Dim ausführer As String = ""
                        Dim personDaten As New DBDaten(GefGlobales.GefVerbindung)
                        ' Executor rules match the detailed report: exactly one person match gives
                        ' the joined name, a set id with no match gives empty, otherwise the
                        ' free-text column.
                        If DatZeile(StringTable.aya(27098)) IsNot DBNull.Value Then
                            personDaten.HoleDaten(StringTable.aya(6638) & DatZeile(StringTable.aya(27098)).ToString, True, False)
                            If personDaten.AnzahlZeilen = 1 Then
                                ausführer = personDaten.Tabelle.Rows(0)(StringTable.aya(6145)).ToString & StringTable.aya(6206) & personDaten.Tabelle.Rows(0)(StringTable.aya(6205)).ToString
                            End If
                        ElseIf DatZeile(StringTable.aya(6655)) IsNot DBNull.Value Then
                            ausführer = DatZeile(StringTable.aya(6655)).ToString()
                        End If

                        dr(StringTable.aya(11394)) = ausführer
                        ' ToString turns DBNull into an empty string, so a missing date and a
                        ' one-character value both print empty without a separate DBNull test.
                        If DatZeile(StringTable.aya(6568)).ToString.Length > 1 Then
                            DatumHeute = CDate(DatZeile(StringTable.aya(6568)).ToString).ToShortDateString
                            dr(StringTable.aya(11454)) = DatumHeute
                        Else
                            dr(StringTable.aya(11454)) = ""
                        End If

                        dr(StringTable.aya(55990)) = False
                        dtMassnahmen.Rows.Add(dr)
                    Next
                End If

                ' Second query for the node, with the node Name inserted in three places.
                ssql = StringTable.aya(55003) & Eintrag.Name & StringTable.aya(53639) & Eintrag.Name & StringTable.aya(53699) & Eintrag.Name & StringTable.aya(53738)

                DatenB.HoleDaten(ssql, True, False)

                If DatenB.AnzahlZeilen > 0 Then

                    For Each DatZeile As DataRow In DatenB.Tabelle.Rows

                        ' Group text for this query is read through the assessment connection.
                        DatenAK.HoleDaten(StringTable.aya(6373) & DatZeile(StringTable.aya(45801)).ToString, True, False)
                        If DatenAK.Tabelle.Rows.Count = 0 Then
                            Try
                                Error 1
                            Catch ex As Exception
                                clsJvErr.jvErr(ex, True, StringTable.aya(55160) & DatZeile(StringTable.aya(45801)).ToString & StringTable.aya(55182) & DatZeile(StringTable.aya(6286)).ToString, "", True, StringTable.aya(6526))
                                Continue For
                            End Try
                        End If
                        If Not String.Equals(AktAbteilung, DatenAK.Tabelle.Rows(0)(StringTable.aya(6286)).ToString) Then

                            AktAbteilung = DatenAK.Tabelle.Rows(0)(StringTable.aya(6286)).ToString

                            ' Here an already-listed key skips the detail row as well, unlike the
                            ' second query of the detailed report.
                            If Listeistüberschrift.Contains(Eintrag.Text & StringTable.aya(6003) & AktAbteilung) Then
                                Continue For
                            End If
                            dr = dtMassnahmen.NewRow
                            dr(StringTable.aya(55996)) = Eintrag.Text & StringTable.aya(6003) & AktAbteilung


                            If Not Listeistüberschrift.Contains(dr(StringTable.aya(55996)).ToString) Then
                                Listeistüberschrift.Add(dr(StringTable.aya(55996)).ToString)
                            End If

                            dr(StringTable.aya(11394)) = ""
                            dr(StringTable.aya(11454)) = ""
                            dr(StringTable.aya(55990)) = True
                            dtMassnahmen.Rows.Add(dr)

                        End If

                        ' Measure text is taken from the query row itself, then given the same
                        ' prefix and replacement as above.
                        Dim tempär2 As String = DatZeile(StringTable.aya(6286)).ToString
                        dr = dtMassnahmen.NewRow
                        If Not tempär2.StartsWith(StringTable.aya(6308)) Then
                            tempär2 = StringTable.aya(54960) & tempär2
                        End If

                        tempär2 = tempär2.Replace(StringTable.aya(10836), StringTable.aya(10827))

                        dr(StringTable.aya(55996)) = tempär2

                        Dim ausführer As String = ""
                        ' Each detail row gets its executor through the same person lookup, unlike
                        ' the detailed report's second query, which uses only the free-text
                        ' column.
                        Dim personDaten As New DBDaten(GefGlobales.GefVerbindung)
                        If DatZeile(StringTable.aya(27098)) IsNot DBNull.Value Then
                            personDaten.HoleDaten(StringTable.aya(6638) & DatZeile(StringTable.aya(27098)).ToString, True, False)
                            If personDaten.AnzahlZeilen = 1 Then
                                ausführer = personDaten.Tabelle.Rows(0)(StringTable.aya(6145)).ToString & StringTable.aya(6206) & personDaten.Tabelle.Rows(0)(StringTable.aya(6205)).ToString
                            End If
                        ElseIf DatZeile(StringTable.aya(6655)) IsNot DBNull.Value Then
                            ausführer = DatZeile(StringTable.aya(6655)).ToString()
                        End If

                        dr(StringTable.aya(11394)) = ausführer
                        ' Same date rule: longer than one character is parsed with CDate,
                        ' otherwise empty.
                        If DatZeile(StringTable.aya(6568)).ToString.Length > 1 Then
                            DatumHeute = CDate(DatZeile(StringTable.aya(6568)).ToString).ToShortDateString
                            dr(StringTable.aya(11454)) = DatumHeute
                        Else
                            dr(StringTable.aya(11454)) = ""
                        End If

                        dr(StringTable.aya(55990)) = False
                        dtMassnahmen.Rows.Add(dr)
                    Next
                End If

            Next

            ' No rows means an information message and no report.
            If dtMassnahmen.Rows.Count = 0 Then
                MsgBox(StringTable.aya(53324), MsgBoxStyle.Information, StringTable.aya(7934))
                Exit Sub
            End If

            Dim c1d As clsBerichteKreieren = New clsBerichteKreieren(GefGlobales.gRepDef, GefGlobales.gUserDocpath)


            Dim Adddatenset As DataSet
            Adddatenset = New DataSet
            Adddatenset.Tables.Add(dtMassnahmen)
            Dim strzugehörigesdokument As String = ""
            Dim DatenDokument As New DBDaten(GefGlobales.GefVerbindung)
            ' Rows(0) is read directly, so a missing assessment record throws into the outer
            ' Catch.
            DatenDokument.HoleDaten(StringTable.aya(4787) & CStr(GefGlobales.AktuelleGefBUNr), True, False)
            'Zugehoerigesdokument
            If DatenDokument.Tabelle.Rows(0).Item(StringTable.aya(4858)) IsNot DBNull.Value Then
                strzugehörigesdokument = DatenDokument.Tabelle.Rows(0).Item(StringTable.aya(4858)).ToString
            End If

            ' Prints with the overview report's name; everything else is passed as in the detailed
            ' report.
            c1d.SchreibeBericht(Adddatenset, StringTable.aya(53465), Parameter, GefGlobales.gStrMisc, GefGlobales.gStrLlPfad, GefGlobales.GefVerbindung, JVDB.HoleLogoAlsBild(GefGlobales.GefVerbindung), True, Datenbankzugriffe.LiesBearbeiter(), GefGlobales.AmsIstScharf, GefGlobales.amsBild, strzugehörigesdokument, 0, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub
    ''' <summary>
    ''' Opens the report designer with an empty dataset that has the expected schema, so layouts can
    ''' be edited without loading real data.
    ''' </summary>
    Private Sub OnDesignReportClick(sender As Object, e As EventArgs) Handles btnBerichtEntwerfen.Click
        ' The criteria are the parameter names the designer offers; several of them are the keys
        ' filled by the two report builders.
        Dim criteria As List(Of String) = New List(Of String)()

        Try


            Dim datatables As New List(Of DataTable)
            Dim c1d As clsBerichteKreieren = New clsBerichteKreieren(GefGlobales.gRepDef, GefGlobales.gUserDocpath)

            criteria.Add(StringTable.aya(11593))
            criteria.Add(StringTable.aya(6734))
            criteria.Add(StringTable.aya(11645))
            criteria.Add(StringTable.aya(11666))
            criteria.Add(StringTable.aya(55937))
            criteria.Add(StringTable.aya(11627))
            criteria.Add(StringTable.aya(11693))
            criteria.Add(StringTable.aya(11730))
            criteria.Add(StringTable.aya(11768))
            criteria.Add(StringTable.aya(11606))
            criteria.Add(StringTable.aya(6805))
            criteria.Add(StringTable.aya(11672))
            criteria.Add(StringTable.aya(11747))
            criteria.Add(StringTable.aya(53452))

            ' The headings table gets nine columns whose types are resolved by name, alternating
            ' between two type names.
            Dim dtÜberschriften2 As New DataTable(StringTable.aya(6008))

            dtÜberschriften2.Columns.Add(StringTable.aya(11283), Type.GetType(StringTable.aya(11273)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11323), Type.GetType(StringTable.aya(11315)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11298), Type.GetType(StringTable.aya(11273)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11357), Type.GetType(StringTable.aya(11315)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11342), Type.GetType(StringTable.aya(11273)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11333), Type.GetType(StringTable.aya(11315)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11376), Type.GetType(StringTable.aya(11315)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11369), Type.GetType(StringTable.aya(11273)))
            dtÜberschriften2.Columns.Add(StringTable.aya(11364), Type.GetType(StringTable.aya(11315)))
            ' The datatables list is filled but not passed on; only the DataSet below reaches the
            ' designer.
            datatables.Add(dtÜberschriften2)

            ' The measures table for the designer has eight columns and a different table name
            ' from the one the builders print.
            Dim dtMaßnahmen2 As New DataTable(StringTable.aya(11415))

            dtMaßnahmen2.Columns.Add(StringTable.aya(15866), Type.GetType(StringTable.aya(11273)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(11394), Type.GetType(StringTable.aya(11273)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(11454), Type.GetType(StringTable.aya(11273)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(6578), Type.GetType(StringTable.aya(11273)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(6073), Type.GetType(StringTable.aya(11273)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(11441), Type.GetType(StringTable.aya(11315)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(6322), Type.GetType(StringTable.aya(11273)))
            dtMaßnahmen2.Columns.Add(StringTable.aya(6330), Type.GetType(StringTable.aya(11273)))

            datatables.Add(dtMaßnahmen2)


            Dim MaßnahmeZwei As DataSet
            MaßnahmeZwei = New DataSet


            MaßnahmeZwei.Tables.Add(dtÜberschriften2)
            MaßnahmeZwei.Tables.Add(dtMaßnahmen2)


            ''See here for linking the Datasets on Datarelation
            ''https://www.c-sharpcorner.com/UploadFile/mahesh/linking-two-datatable-with-relation-in-dataset/

            MaßnahmeZwei.Relations.Add(StringTable.aya(8204), dtÜberschriften2.Columns(StringTable.aya(11364)), dtMaßnahmen2.Columns(StringTable.aya(45820)))



            ' Passes the empty, related dataset and the criteria list to the designer together
            ' with the misc path.
            c1d.DesignMitDataset(MaßnahmeZwei, criteria, GefGlobales.gStrMisc)
        Catch ex As Exception
            ' Any failure while building the schema or opening the designer is reported through
            ' jvErr.
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))

        End Try
    End Sub


End Class
