' Builds text summaries and working tables for the hazard window from database lookups keyed by
' the rows of a DataTable passed in by the caller. The Build…Text functions each load a reference
' table through DBDaten, match it against the caller's rows and join formatted fragments into one
' string, which stays empty when nothing matched. CreateAssessmentTable loads the rows for
' GefGlobales.AktuelleGefBUNr and appends twelve empty columns. FillDetailColumns fills those
' columns row by row through the Lookup helpers, and BuildGroupedTable then sorts, filters and
' collapses that table into one row per group. Exceptions caught inside the Try blocks are
' reported through clsJvErr.jvErr rather than rethrown, and the method returns whatever result it
' had at that point.
Imports lorreVel

Partial Public Class frmGefährdungsfenster

    ''' <summary>
    ''' Lists each loaded row whose id occurs exactly once in e. Rows with no match or with several
    ''' matches in e are skipped. Rows are visited in the order the query returns them.
    ''' </summary>
    Private Function BuildHazardSummary(ByVal e As DataTable) As String
        Dim Ergebnis As String = ""
        Dim dbErsatzstoffe As New lorreVel.DBDaten(DATBAUNEU)
        Dim SqlSelect As String = ""
        Try
            SqlSelect = StringTable.aya(34667)
            dbErsatzstoffe.HoleDaten(SqlSelect, True, False)

            Dim StoffEinstufungen As String = ""
            For Each Zeile As DataRow In dbErsatzstoffe.Tabelle.Rows
                ' The filter is the row's id appended to a fixed prefix. Because the test is Count
                ' = 1, duplicate ids in e exclude the row entirely.
                If e.Select(StringTable.aya(6535) & Zeile(StringTable.aya(33662)).ToString).Count = 1 Then
                    ' Values shorter than three characters are taken whole. Any exception
                    ' discards the whole summary, because Ergebnis is only set after the
                    ' loop.
                    StoffEinstufungen &= Microsoft.VisualBasic.Left(Zeile(StringTable.aya(33648)).ToString, 3) & StringTable.aya(33643) & Zeile(StringTable.aya(33645)).ToString & StringTable.aya(33636) & Microsoft.VisualBasic.Left(Zeile(StringTable.aya(33682)).ToString, 3) & StringTable.aya(33686) & Zeile(StringTable.aya(33685)).ToString & StringTable.aya(36306)
                    ' Four specific ids get a second fragment after the common one. 550058 and
                    ' 550138 share the same suffix, while 550276 and 550289 each have their own. A
                    ' row whose id cannot be converted to Integer throws here.
                    If CType(Zeile(StringTable.aya(33662)), Integer) = 550058 Then
                        StoffEinstufungen &= Microsoft.VisualBasic.Left(Zeile(StringTable.aya(33648)).ToString, 3) & StringTable.aya(33643) & Zeile(StringTable.aya(33645)).ToString & StringTable.aya(33673)
                    End If
                    If CType(Zeile(StringTable.aya(33662)), Integer) = 550138 Then
                        StoffEinstufungen &= Microsoft.VisualBasic.Left(Zeile(StringTable.aya(33648)).ToString, 3) & StringTable.aya(33643) & Zeile(StringTable.aya(33645)).ToString & StringTable.aya(33673)
                    End If
                    If CType(Zeile(StringTable.aya(33662)), Integer) = 550276 Then
                        StoffEinstufungen &= Microsoft.VisualBasic.Left(Zeile(StringTable.aya(33648)).ToString, 3) & StringTable.aya(33643) & Zeile(StringTable.aya(33645)).ToString & StringTable.aya(33753)
                    End If
                    If CType(Zeile(StringTable.aya(33662)), Integer) = 550289 Then
                        StoffEinstufungen &= Microsoft.VisualBasic.Left(Zeile(StringTable.aya(33648)).ToString, 3) & StringTable.aya(33643) & Zeile(StringTable.aya(33645)).ToString & StringTable.aya(33323)
                    End If
                End If
            Next
            ' With no matching row the text stays empty and so does the result. Otherwise its last
            ' three characters are cut off before the heading prefix is added.
            If StoffEinstufungen <> "" Then
                StoffEinstufungen = StoffEinstufungen.Substring(0, StoffEinstufungen.Length - 3)
                Ergebnis = StringTable.aya(33365) & StoffEinstufungen
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis

    End Function
    ''' <summary>
    ''' Lists each loaded row whose id occurs at least once in e, so duplicates do not exclude it as
    ''' they do in BuildHazardSummary. Each entry carries the department text looked up by the same
    ''' id in a second table.
    ''' </summary>
    Private Function BuildLinkedHazardText(ByVal e As DataTable) As String
        Dim Ergebnis As String = ""
        Dim db As New lorreVel.DBDaten(DATBAUNEU)
        Dim dbAbteilung As New lorreVel.DBDaten(DATBAUNEU)
        Dim SqlSelect As String = ""
        Try

            SqlSelect = StringTable.aya(33439)
            Dim geladen As Boolean = db.HoleDaten(SqlSelect, True, False)
            ' Both tables are fully loaded before the loop, so each match costs an in-memory
            ' Select on dbAbteilung instead of another query.
            SqlSelect = StringTable.aya(48315)
            dbAbteilung.HoleDaten(SqlSelect, True, False)
            Dim addAbteilung As String = ""
            For Each Zeile As DataRow In db.Tabelle.Rows
                If e.Select(StringTable.aya(49068) & Zeile(StringTable.aya(49118)).ToString).Count > 0 Then
                    ' The first matching row is used. With no match, the department is left
                    ' empty.
                    Dim AbtTreffer As DataRow() = dbAbteilung.Tabelle.Select(StringTable.aya(49106) & Zeile(StringTable.aya(49118)).ToString)
                    Dim Abteilung As String = If(AbtTreffer.Length > 0, AbtTreffer(0)(StringTable.aya(49098)).ToString, "")
                    addAbteilung &= Zeile(StringTable.aya(49103)).ToString & StringTable.aya(49088) & Zeile(StringTable.aya(49098)).ToString & StringTable.aya(49093) & Abteilung & StringTable.aya(36306)
                End If

            Next
            ' Trimmed the same way as in BuildHazardSummary: the last three characters are dropped
            ' and then the heading is prefixed.
            If addAbteilung <> "" Then
                addAbteilung = addAbteilung.Substring(0, addAbteilung.Length - 3)
                Ergebnis = StringTable.aya(48699) & addAbteilung

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))

        End Try
        Return Ergebnis
    End Function
    ''' <summary>
    ''' Splits the rows selected from e into two sections by their group key, using the filter and
    ''' sort order passed to e.Select. Loading the lookup table and the Select both run outside the
    ''' Try, so failures there reach the caller.
    ''' </summary>
    Private Function BuildMeasureText(ByVal e As DataTable) As String
        Dim Ergebnis As String = ""
        Dim selrows As DataRow()
        Dim db As New lorreVel.DBDaten(DATBAUNEU)
        Dim akt As Integer = 0
        Dim Addkap As String = ""
        Dim addhead As String = ""

        db.HoleDaten(StringTable.aya(48705), True, False)
        selrows = e.Select(StringTable.aya(48825), StringTable.aya(48860))
        If selrows.Count > 0 Then
            ' akt starts as the key of the first sorted row. For keys 5, 5, 7, 7, the two 5 rows
            ' go to Addkap. The first 7 row goes to addhead and moves akt to 7, and the second 7
            ' row goes to Addkap again.
            akt = CInt(selrows(0)(StringTable.aya(48845)))
            Try
                For Each Zeile As DataRow In selrows
                    If akt = CInt(Zeile(StringTable.aya(48845))) Then
                        Dim kapAdd1 As String = ""
                        ' stelleinzufuegen(0) needs the lookup to find a row. An empty result
                        ' throws IndexOutOfRangeException, which is caught and leaves Ergebnis
                        ' empty, because Ergebnis is only assigned after the loop.
                        Dim stelleinzufuegen As DataRow() = db.Tabelle.Select(StringTable.aya(48894) & Zeile(StringTable.aya(48845)).ToString)
                        kapAdd1 &= StringTable.aya(10836) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString

                        stelleinzufuegen = db.Tabelle.Select(StringTable.aya(48894) & Zeile(StringTable.aya(6900)).ToString)
                        ' With a debugger attached the row's own id is appended as well, so the
                        ' text differs between debugging and normal runs.
                        If Not System.Diagnostics.Debugger.IsAttached Then
                            Addkap &= kapAdd1 & StringTable.aya(48872) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString
                        Else
                            Addkap &= kapAdd1 & StringTable.aya(48872) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString & StringTable.aya(48866) & Zeile(StringTable.aya(6900)).ToString & StringTable.aya(3122)
                        End If

                    Else
                        Dim stelleinzufuegen As DataRow() = db.Tabelle.Select(StringTable.aya(48894) & Zeile(StringTable.aya(48845)).ToString)
                        akt = CInt(Zeile(StringTable.aya(48845)))
                        addhead &= StringTable.aya(10836) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString
                    End If
                Next

                ' The Addkap section always comes before the addhead section, and each gets its
                ' heading only when it has content.
                If Addkap <> "" Then
                    Addkap = StringTable.aya(47386) &
                    Addkap

                    Ergebnis += Addkap
                End If
                If addhead <> "" Then
                    addhead = StringTable.aya(47418) & addhead

                    Ergebnis += addhead
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))

            End Try
        End If
        Return Ergebnis
    End Function
    ''' <summary>
    ''' Works like BuildMeasureText, but every selected row goes into the first section. The second
    ''' section is built from all rows of e, not only the selected ones.
    ''' </summary>
    Private Function BuildMeasureTextWithRest(ByVal e As DataTable) As String
        Dim Ergebnis As String = ""
        Dim selrows As DataRow()
        Dim db As New lorreVel.DBDaten(DATBAUNEU)
        Dim akt As Integer = 0
        Dim Addkap As String = ""
        Dim addhead As String = ""

        db.HoleDaten(StringTable.aya(47450), True, False)
        selrows = e.Select(StringTable.aya(48825), StringTable.aya(48860))
        If selrows.Count > 0 Then
            Try
                Dim ersterEintrag As Boolean
                For Each Zeile As DataRow In selrows
                    Dim kapAdd1 As String = ""
                    Dim stelleinzufuegen As DataRow() = db.Tabelle.Select(StringTable.aya(48894) & Zeile(StringTable.aya(48845)).ToString)
                    kapAdd1 &= StringTable.aya(10836) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString

                    stelleinzufuegen = db.Tabelle.Select(StringTable.aya(48894) & Zeile(StringTable.aya(6900)).ToString)
                    If Not System.Diagnostics.Debugger.IsAttached Then
                        Addkap &= kapAdd1 & StringTable.aya(48872) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString
                    Else
                        Addkap &= kapAdd1 & StringTable.aya(48872) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString & StringTable.aya(48866) & Zeile(StringTable.aya(6900)).ToString & StringTable.aya(3122)
                    End If
                Next

                akt = CInt(selrows(0)(StringTable.aya(48845)))
                ersterEintrag = True
                ' Walks e.Rows in table order, not in the selected sort order. It acts only on the
                ' first row and on rows whose key differs from the previous row's. For keys 3, 3,
                ' 4, 3 the first, third and fourth rows are handled, so a key that reappears later
                ' is looked up again.
                For Each Zeile As DataRow In e.Rows
                    If Not (akt = CInt(Zeile(StringTable.aya(48845)))) Or ersterEintrag Then
                        Dim stelleinzufuegen As DataRow() = db.Tabelle.Select(StringTable.aya(47491) & Zeile(StringTable.aya(48845)).ToString)
                        ' A heading is added only when the first lookup finds nothing. The
                        ' fallback lookup must then find a row, or indexing with (0) throws and
                        ' the whole result is lost.
                        If stelleinzufuegen.Count = 0 Then
                            stelleinzufuegen = db.Tabelle.Select(StringTable.aya(48894) & Zeile(StringTable.aya(48845)).ToString)
                            addhead &= StringTable.aya(10836) & stelleinzufuegen(0)(StringTable.aya(6286)).ToString
                        End If
                        ersterEintrag = False
                        akt = CInt(Zeile(StringTable.aya(48845)))
                    End If
                Next

                If Addkap <> "" Then
                    Addkap = StringTable.aya(47386) &
                    Addkap

                    Ergebnis += Addkap
                End If
                If addhead <> "" Then
                    addhead = StringTable.aya(47418) & addhead

                    Ergebnis += addhead
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))

            End Try
        End If

        Return Ergebnis
    End Function

    ''' <summary>
    ''' Builds the working table for the current assessment number. The ids of assignment rows whose
    ''' code is contained in e are joined with a separator and inserted into a single query.
    ''' </summary>
    Private Function CreateAssessmentTable(ByVal e As List(Of String)) As DataTable
        Dim dbZuordnung As New lorreVel.DBDaten(GefVerbindung)
        Dim Ergebnis As New DataTable
        Dim dbDaten As New lorreVel.DBDaten(GefVerbindung)
        Dim IdListe As String = ""
        Try
            dbZuordnung.HoleDaten(StringTable.aya(47536) & GefGlobales.AktuelleGefBUNr, True, False)
            If dbZuordnung.Tabelle.Rows.Count > 0 Then
                For Each Zeile As DataRow In dbZuordnung.Tabelle.Rows
                    ' List.Contains compares whole strings, so the code must match an entry of e
                    ' exactly, including case.
                    If e.Contains(Zeile(StringTable.aya(36138)).ToString) Then
                        If IdListe <> "" Then
                            IdListe &= StringTable.aya(14463)
                        End If
                        IdListe &= Zeile(StringTable.aya(14456)).ToString
                    End If
                Next
            End If
            ' If no code matched, IdListe is empty, and the query is still run with nothing
            ' between its two parts.
            dbDaten.HoleDaten(StringTable.aya(47565) & IdListe & StringTable.aya(3122), True, False)
            ' Ergebnis is the same DataTable object as dbDaten.Tabelle, so the columns below are
            ' added to the loaded table itself. They start as DBNull in every row;
            ' FillDetailColumns fills them and BuildGroupedTable reads them.
            Ergebnis = dbDaten.Tabelle
            Ergebnis.Columns.Add(StringTable.aya(47128), GetType(Integer))
            Ergebnis.Columns.Add(StringTable.aya(47114), GetType(Integer))
            Ergebnis.Columns.Add(StringTable.aya(47105), GetType(Integer))
            Ergebnis.Columns.Add(StringTable.aya(47153), GetType(Integer))
            Ergebnis.Columns.Add(StringTable.aya(47137), GetType(Integer))
            Ergebnis.Columns.Add(StringTable.aya(47191), GetType(Integer))
            Ergebnis.Columns.Add(StringTable.aya(47169), GetType(String))
            Ergebnis.Columns.Add(StringTable.aya(47230), GetType(String))
            Ergebnis.Columns.Add(StringTable.aya(47223), GetType(String))
            Ergebnis.Columns.Add(StringTable.aya(47215), GetType(String))
            Ergebnis.Columns.Add(StringTable.aya(47205), GetType(String))
            Ergebnis.Columns.Add(StringTable.aya(47261), GetType(String))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Returns up to three distinct codes found for the ids in e, in the order they are first seen.
    ''' </summary>
    Private Function CollectDistinctCodes(ByVal e As DataTable) As List(Of String)
        Dim Ergebnis As New List(Of String)
        Dim Code As String = ""
        Dim Treffer As DataRow()
        Dim SqlSelect As String
        Dim db As lorreVel.DBDaten
        Try
            SqlSelect = StringTable.aya(47241)
            db = New lorreVel.DBDaten(DATBAUNEU)
            db.HoleDaten(SqlSelect, True, False)
            For Each Zeile As DataRow In e.Rows
                ' Code is not reset for each row. A row without exactly one match therefore
                ' repeats the previous code, which the Contains check then ignores.
                Treffer = db.Tabelle.Select(StringTable.aya(47862) & Zeile(StringTable.aya(6900)).ToString)
                If Treffer.Count = 1 Then
                    Code = Treffer(0)(StringTable.aya(47843)).ToString
                End If
                If Code <> "" AndAlso Not Ergebnis.Contains(Code) Then
                    Ergebnis.Add(Code)
                    ' The loop stops as soon as a third code is added. For codes A, none, B, A, C,
                    ' D the result is A, B, C, and D is never reached.
                    If Ergebnis.Count > 2 Then
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Appends one row per entry for the current assessment number, numbering the new rows after
    ''' the ones that already exist.
    ''' </summary>
    Private Function SaveNewEntries(ByVal e As List(Of String)) As List(Of String)
        Dim Ergebnis As New List(Of String)
        Dim db As lorreVel.DBDaten
        Dim Reihenfolge As Integer
        Try
            db = New lorreVel.DBDaten(GefVerbindung)
            Dim dbVorhanden As New lorreVel.DBDaten(GefVerbindung)
            db.HoleDaten(StringTable.aya(47845), True, False)
            dbVorhanden.HoleDaten(StringTable.aya(46397) & GefGlobales.AktuelleGefBUNr, True, False)
            ' Order numbers continue from the count of existing rows: with 4 existing rows and
            ' entries X and Y, X gets 4 and Y gets 5. Only the count is used, not the numbers
            ' already stored.
            Reihenfolge = dbVorhanden.Tabelle.Rows.Count
            For Each Eintrag As String In e
                Dim neueZeile As DataRow = db.Tabelle.NewRow
                neueZeile(StringTable.aya(46414)) = GefGlobales.AktuelleGefBUNr
                neueZeile(StringTable.aya(46404)) = 0
                neueZeile(StringTable.aya(36138)) = Eintrag
                neueZeile(StringTable.aya(4352)) = Reihenfolge
                db.Tabelle.Rows.Add(neueZeile)
                ' Each added row is saved on its own. An exception midway leaves the earlier
                ' entries stored and skips the rest.
                db.Speichern("", Nothing)
                Reihenfolge += 1
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Fills the extra columns of e in place, row by row, and returns the same table. When filtern
    ''' is set, rows whose ninth value differs from vergleichsNr get a marker text rather than being
    ''' removed.
    ''' </summary>
    Private Function FillDetailColumns(ByVal e As DataTable, ByVal filtern As Boolean, ByVal vergleichsNr As Integer) As DataTable
        Try
            For Each Zeile As DataRow In e.Rows
                Dim Code As Integer = LookupCodeValue(CInt(Zeile(StringTable.aya(6900))))
                Dim Stufe As Integer = 0
                Dim Rang As Integer = 0
                ' A code of 0 means LookupCodeValue found no single row or failed. The row then
                ' gets only the marker, and no other column is written.
                If Code = 0 Then
                    Zeile(StringTable.aya(47261)) = StringTable.aya(46513)
                    Continue For
                End If
                Dim Werte As New List(Of String)
                Werte = LiesKapitelWerte(CInt(Zeile(StringTable.aya(6900))))
                ' Exactly nine values are required, and Werte(8) is only compared, never stored. A
                ' non-numeric Werte(8) makes CInt throw, which stops processing of all remaining
                ' rows; rows already handled keep their values.
                If Werte.Count = 9 Then
                    Zeile(StringTable.aya(47128)) = Code
                    Zeile(StringTable.aya(46463)) = Werte(0)
                    Zeile(StringTable.aya(47105)) = Werte(1)
                    Zeile(StringTable.aya(47153)) = Werte(2)
                    Zeile(StringTable.aya(47169)) = Werte(3)
                    Zeile(StringTable.aya(47230)) = Werte(4)
                    Zeile(StringTable.aya(47223)) = Werte(5)
                    Zeile(StringTable.aya(47215)) = Werte(6)
                    Zeile(StringTable.aya(47205)) = Werte(7)
                    If filtern AndAlso CInt(Werte(8)) <> vergleichsNr Then
                        Zeile(StringTable.aya(47261)) = StringTable.aya(46442)
                    End If
                    Dim Gewicht As Integer = LookupWeightValue(CInt(Zeile(StringTable.aya(6900))))
                    Stufe = LookupLevelValue(Gewicht, CInt(Zeile(StringTable.aya(46487))))
                    ' 10 is what LookupLevelValue returns when it finds no single row, so the
                    ' column is left unset in that case. A 0 from a null cell is written. The
                    ' message boxes in this block appear only with a debugger attached.
                    If Stufe <> 10 Then
                        Zeile(StringTable.aya(47137)) = Stufe
                    ElseIf System.Diagnostics.Debugger.IsAttached Then
                        MsgBox(StringTable.aya(46479))
                    End If
                    Rang = LookupWeightValue(Code)
                    ' LookupWeightValue returns 0 both for a missing row and for a null value, so
                    ' either case leaves this column unset.
                    If Rang <> 0 Then
                        Zeile(StringTable.aya(47191)) = Rang
                    ElseIf System.Diagnostics.Debugger.IsAttached Then
                        MsgBox(StringTable.aya(46479))
                    End If
                Else
                    If System.Diagnostics.Debugger.IsAttached Then
                        MsgBox(StringTable.aya(46479))
                    End If
                    ' If Werte is empty, only the marker text is stored.
                    Zeile(StringTable.aya(47261)) = StringTable.aya(46464) & If(Werte.Count > 0, Werte(0).ToString, "")
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return e
    End Function

    ''' <summary>
    ''' Collapses the sorted and filtered rows of e into one output row per run of equal values in
    ''' the column that FillDetailColumns fills with Rang. Each output row keeps the highest Stufe
    ''' of its run.
    ''' </summary>
    Private Function BuildGroupedTable(ByVal e As DataTable, ByVal filtern As Boolean, ByVal vergleichsNr As Integer) As DataTable
        Dim newTB As New DataTable

        Dim Ersatzwertid As New DataView
        Dim stmuster As String = ""

        Try

            newTB.Columns.Add(StringTable.aya(6900), GetType(Integer))
            newTB.Columns.Add(StringTable.aya(46487), GetType(Integer))
            newTB.Columns.Add(StringTable.aya(46404), GetType(Integer))
            newTB.Columns.Add(StringTable.aya(5456), GetType(Integer))
            newTB.Columns.Add(StringTable.aya(46497), GetType(Integer))
            ' Sort and RowFilter are set on e.DefaultView itself, so they stay in effect for
            ' anything else that uses that view. ToTable then copies the visible rows in sorted
            ' order.
            Dim Dv As DataView = e.DefaultView
            Dv.Sort = StringTable.aya(46546)
            Dv.RowFilter = StringTable.aya(46528)
            Dim TBView As New DataTable
            TBView = Dv.ToTable
            If TBView.Rows.Count > 0 Then
                stmuster = TBView.Rows(0)(StringTable.aya(6900)).ToString
                Dim kap As Integer = CInt(TBView.Rows(0)(StringTable.aya(47137)))
                Dim stoffid As Integer = CInt(TBView.Rows(0)(StringTable.aya(47191)))
                Dim gruppe As Integer = CInt(TBView.Rows(0)(StringTable.aya(47114)))
                Dim ersterKap As Integer = CInt(TBView.Rows(0)(StringTable.aya(47137)))
                Dim zeilenNr As Integer = 0
                ' A run ends when the value changes between consecutive rows. For (Rang 7, Stufe
                ' 2), (7, 5), (9, 1), the third row emits 7 with 5, and the last-row check emits 9
                ' with 1. A table with a single row is emitted only by the last-row check.
                For Each Zeile As DataRow In TBView.Rows
                    zeilenNr += 1
                    ' CInt on a DBNull cell throws, for example when FillDetailColumns left Stufe
                    ' or Rang unset. The catch then returns the table with only the rows added so
                    ' far.
                    If CInt(Zeile(StringTable.aya(47191))) = stoffid Then
                        If CInt(Zeile(StringTable.aya(47137))) > kap Then
                            kap = CInt(Zeile(StringTable.aya(47137)))
                        End If
                    Else
                        Dim newrow As DataRow = newTB.NewRow
                        newrow(StringTable.aya(6900)) = stoffid
                        newrow(StringTable.aya(46487)) = gruppe
                        newrow(StringTable.aya(46404)) = 0
                        newrow(StringTable.aya(5456)) = kap
                        newrow(StringTable.aya(46497)) = 1
                        ' With filtern set, a group is kept only when LookupRankValue of its id
                        ' equals vergleichsNr, and each check is a separate query.
                        If filtern Then
                            If LookupRankValue(stoffid) = vergleichsNr Then
                                newTB.Rows.Add(newrow)
                            End If
                        Else
                            newTB.Rows.Add(newrow)
                        End If

                        stoffid = CInt(Zeile(StringTable.aya(47191)))
                        gruppe = CInt(Zeile(StringTable.aya(47114)))
                        kap = CInt(Zeile(StringTable.aya(47137)))
                    End If

                    If zeilenNr = TBView.Rows.Count Then
                        Dim newrow As DataRow = newTB.NewRow
                        newrow(StringTable.aya(6900)) = stoffid
                        newrow(StringTable.aya(46487)) = gruppe
                        newrow(StringTable.aya(46404)) = 0
                        newrow(StringTable.aya(5456)) = kap
                        newrow(StringTable.aya(46497)) = 1
                        If filtern Then
                            If LookupRankValue(stoffid) = vergleichsNr Then
                                newTB.Rows.Add(newrow)
                            End If
                        Else
                            newTB.Rows.Add(newrow)
                        End If

                    End If
                Next
            Else
                ' When no rows remain after filtering, a message is shown and the table is
                ' returned with its five columns and no rows.
                MsgBox(StringTable.aya(46574), , StringTable.aya(13649))

            End If

        Catch ex As Exception
            ' stmuster, the id of the first sorted row, is passed to the error report as context.
            clsJvErr.jvErr(ex, True, stmuster, "", False, StringTable.aya(6526))
        End Try

        Return newTB


    End Function

    ''' <summary>
    ''' Returns the looked-up value only when the query yields exactly one row. No row, several
    ''' rows, a null cell or any error all give 0.
    ''' </summary>
    Private Function LookupCodeValue(ByVal id As Integer) As Integer
        Dim Ergebnis As Integer = 0
        Dim db As New lorreVel.DBDaten(DATBAUNEU)
        Try
            db.HoleDaten(StringTable.aya(46130) & id, True, False)
            If db.Tabelle.Rows.Count = 1 Then
                Ergebnis = CInt(db.Tabelle.Rows(0)(StringTable.aya(5507)))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Returns 10 when no single row is found and 0 for a null cell, so callers can tell a missing
    ''' row from an empty value. FillDetailColumns relies on this difference.
    ''' </summary>
    Private Function LookupLevelValue(ByVal gewicht As Integer, ByVal stufe As Integer) As Integer
        Dim Ergebnis As Integer = 10
        Dim db As New lorreVel.DBDaten(GefVerbindung)
        Try
            Dim SqlSelect As String = StringTable.aya(46206) & gewicht & StringTable.aya(46222) & stufe & StringTable.aya(46264)
            db.HoleDaten(SqlSelect, True, False)
            If db.Tabelle.Rows.Count = 1 Then
                If db.Tabelle.Rows(0)(StringTable.aya(5456)) IsNot DBNull.Value Then
                    Ergebnis = CInt(db.Tabelle.Rows(0)(StringTable.aya(5456)))
                Else
                    Ergebnis = 0
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Unlike LookupLevelValue, this returns 0 both for a missing row and for a null cell.
    ''' </summary>
    Private Function LookupWeightValue(ByVal id As Integer) As Integer
        Dim Ergebnis As Integer = 0
        Dim db As New lorreVel.DBDaten(DATBAUNEU)
        Try
            Dim SqlSelect As String = StringTable.aya(46270) & id & StringTable.aya(46264)
            db.HoleDaten(SqlSelect, True, False)
            If db.Tabelle.Rows.Count = 1 Then
                If db.Tabelle.Rows(0)(StringTable.aya(47054)) IsNot DBNull.Value Then
                    Ergebnis = CInt(db.Tabelle.Rows(0)(StringTable.aya(47054)))
                Else
                    Ergebnis = 0
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Which column is read depends on the DBType of GefVerbindung, compared in upper case,
    ''' although the query runs on the DATBAUNEU connection. A null cell makes CInt throw, and the
    ''' result ends as 0.
    ''' </summary>
    Private Function LookupRankValue(ByVal id As Integer) As Integer
        Dim Ergebnis As Integer = 0
        Try
            Dim db As New lorreVel.DBDaten(DATBAUNEU)
            Dim SqlSelect As String = StringTable.aya(47042) & id & StringTable.aya(46756)
            db.HoleDaten(SqlSelect, True, False)
            If db.Tabelle.Rows.Count = 1 Then
                If String.Equals(GefVerbindung.DBType.ToUpper(), StringTable.aya(20140)) Then
                    Ergebnis = CInt(db.Tabelle.Rows(0)(StringTable.aya(5507)))
                Else
                    Ergebnis = CInt(db.Tabelle.Rows(0)(StringTable.aya(46808)))
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        Return Ergebnis
    End Function


End Class
