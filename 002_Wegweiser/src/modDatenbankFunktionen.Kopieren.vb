' Duplicates single records inside the NeuDatenBank database. Each Kopiere routine loads one row
' by its key into a DBDaten table, adds a new row to that same DataTable, copies the source
' columns by position, gets a numbered name from BerechneKopierwert, and writes the new row back
' with Speichern. BerechneKopierwert searches the same table for names of the form base(n) and
' returns base(highest n + 1), cut to fit the column's MaxLength. KopiereEineUnterlage also copies
' the dependent tblUsaDaten rows, and KopiereEineGefBeurteilung hands the copy to DupliziereGefBU
' and only renames the result. ZuordnungzuEinheitVorhanden reports whether an organisation unit,
' or any of its descendants in the tree, still has records assigned to it.
Imports Gefährdungsbeurteilungen.GefGlobales
Imports lorreVel.clsJvErr
Imports lorreVel

Partial Module modDatenbankFunktionen

    ''' <summary>
    ''' Copies one Personal row. If no row has this Persid, nothing happens and no message is shown.
    ''' </summary>
    Public Sub KopiereEinenMitarbeiter(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Dim spaltenname As String
        Try
            tab = New DBDaten(NeuDatenBank)
            ' intNr is an Integer, so the text added to the query can only be digits and possibly
            ' a minus sign.
            tab.HoleDaten("select * from Personal where Persid = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("Nachname") = BerechneKopierwert(tab, "Nachname", quellRow("Nachname").ToString)
                ' Columns 0 and 1 are skipped. Every later column is copied by position into the
                ' new row.
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    spaltenname = tab.Tabelle.Columns(i).ColumnName
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                ' Speichern writes the added row back. Without this call the copy exists only in
                ' the in-memory DataTable.
                tab.Speichern()
            End If
        Catch ex As Exception
            ' Every error is reported through jvErr and then swallowed, so the caller cannot tell
            ' whether the copy succeeded.
            jvErr(ex)
        End Try

    End Sub
    Public Sub KopiereEinArbeitsmittel(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from ArbMittel where AMnr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                ' DataColumnCollection falls back to a case-insensitive name match, so "AmBez"
                ' still finds the column that is read as "AMBez".
                DestRow("AMBez") = BerechneKopierwert(tab, "AmBez", quellRow("AMBez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try
    End Sub
    Public Sub KopiereEinePersAusruestung(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from PersSicherArb where PSANr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("PSABez") = BerechneKopierwert(tab, "PSABez", quellRow("PSABez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    Public Sub KopiereEinenGefahrstoff(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Gefstoff where GSNr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("GSBez") = BerechneKopierwert(tab, "GSBez", quellRow("GSBez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    Public Sub KopiereEinDokument(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Dok where DokNr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("DokBez") = BerechneKopierwert(tab, "DokBez", quellRow("DokBez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the key of the new Baustellen row. It returns 0 when no source row exists or an
    ''' error is caught, because a VB function that is never assigned returns its default value.
    ''' neuname receives the computed copy name.
    ''' </summary>
    Public Function KopiereEineBaustelle(intNr As Integer, Optional ByRef neuname As String = "") As Integer
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try

            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Baustellen where BstId = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("Baustelle") = BerechneKopierwert(tab, "Baustelle", quellRow("Baustelle").ToString)
                ' neuname is taken straight after BerechneKopierwert, before the copy loop runs.
                neuname = DestRow("Baustelle").ToString
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
                ' Reads BstId from the last row of the table after Speichern. The new row was
                ' appended after the single source row, so it is the last one.
                KopiereEineBaustelle = Integer.Parse(tab.Tabelle.Rows(tab.Tabelle.Rows.Count - 1)("BstId").ToString)
            End If
        Catch ex As Exception
            jvErr(ex)

        End Try

    End Function


    Public Sub KopiereEineSchulung(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Schulung where SchulungNr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("Thema") = BerechneKopierwert(tab, "Thema", quellRow("Thema").ToString)
                ' Columns 0 and 4 are not taken from the source. Columns 1–3 and 5 onward are
                ' copied.
                For i As Integer = 1 To 3
                    DestRow(i) = quellRow(i)
                Next
                For i As Integer = 5 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    Public Sub KopiereEinenSchulOrt(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten

        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from SchulungsOrt where SchulOrtNr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("Schulname1") = BerechneKopierwert(tab, "Schulname1", quellRow("Schulname1").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub

    Public Sub KopiereEineQualifikation(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Qualifikation where QualifNr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("QualifBez") = BerechneKopierwert(tab, "QualifBez", quellRow("QualifBez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                ' A source row with Vorgegeben = 1 produces a copy with Vorgegeben = 0. If
                ' Vorgegeben is DBNull, ToString gives an empty string and Integer.Parse throws.
                ' The catch then reports the error and nothing is saved.
                If Integer.Parse(quellRow("Vorgegeben").ToString) = 1 Then
                    DestRow("Vorgegeben") = 0
                End If
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try
    End Sub

    Public Sub KopiereEineUnterweisung(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Unterweisung where UnterweisungsID = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("Thema") = BerechneKopierwert(tab, "Thema", quellRow("Thema").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    Public Sub KopiereEinenUnterwnachweis(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from UnterwNachweis where UnterwNachwNr = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("UnterNachwBez") = BerechneKopierwert(tab, "UnterNachwBez", quellRow("UnterNachwBez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try


    End Sub
    Public Sub KopiereEineVorUntersuchung(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from AMVUntersuchung where AMVID = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                DestRow("AMVBez") = BerechneKopierwert(tab, "AmvBez", quellRow("AmvBez").ToString)
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Copies one tblUsa row together with its tblUsaDaten detail rows. BstID is optional: any
    ''' value above -1 moves the copy to that FK_Baustelle, and the default -1 keeps the source's
    ''' value.
    ''' </summary>
    Public Sub KopiereEineUnterlage(intNr As Integer, Optional BstID As Integer = -1)
        Dim quellRow, DestRow, DestRow2 As DataRow
        Dim tab, tab2, tabDaten As DBDaten
        Dim NeueBestandsnr As Integer
        Try
            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from tblUsa where PK_Usa = " + intNr.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                ' The name is set after the copy loop, so the loop cannot overwrite it.
                DestRow("Unterlage_Name") = BerechneKopierwert(tab, "Unterlage_Name", quellRow("Unterlage_Name").ToString)
                If BstID > -1 Then
                    DestRow("FK_Baustelle") = BstID
                End If
                tab.Tabelle.Rows.Add(DestRow)

                tab.Speichern()
                ' The query by PK_Usa returned one row at index 0, and the added copy sits at
                ' index 1. Its PK_Usa becomes the foreign key for the copied detail rows.
                NeueBestandsnr = Integer.Parse(tab.Tabelle.Rows(1)("PK_Usa").ToString)
                'Bestand auch in anderer Tabelle eintragen
                tab2 = New DBDaten(NeuDatenBank)
                tabDaten = New DBDaten(NeuDatenBank)
                ' tabDaten is loaded with a query for PK = -1 and serves only as the target table
                ' that new detail rows are added to and saved from.
                tabDaten.HoleDaten("Select * from tblusaDaten where PK = -1", True)
                ' The detail rows of the source are read through a separate DBDaten, in ascending
                ' PK order, so the copies are added in the same order.
                tab2.HoleDaten("Select * from tblUsaDaten where FK_Usa = " & quellRow("PK_usa").ToString & " order by PK ASC")
                For Each quellRow2 As DataRow In tab2.Tabelle.Rows
                    DestRow2 = tabDaten.Tabelle.NewRow
                    ' Each copied detail row points to the new tblUsa row instead of the source
                    ' row.
                    DestRow2("FK_Usa") = NeueBestandsnr
                    For i As Integer = 2 To tab2.Tabelle.Columns.Count - 1
                        DestRow2(i) = quellRow2(i)
                    Next
                    tabDaten.Tabelle.Rows.Add(DestRow2)
                Next
                ' Only tabDaten is saved here. tab2 is only read from.
                tabDaten.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    Public Sub KopiereEineUntersuchungsgruppe(intNr As Integer)
        Dim quellRow, DestRow As DataRow
        Dim tab As DBDaten
        Try
            tab = New DBDaten(NeuDatenBank)
            ' Here intNr is joined with &, which turns the Integer into its digit text.
            tab.HoleDaten("Select * from Untersuchgruppe where UGID = " & intNr, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                DestRow = tab.Tabelle.NewRow
                For i As Integer = 2 To tab.Tabelle.Columns.Count - 1
                    DestRow(i) = quellRow(i)
                Next
                DestRow("UGBez") = BerechneKopierwert(tab, "UGBez", quellRow("UGBez").ToString)
                tab.Tabelle.Rows.Add(DestRow)
                tab.Speichern()
            End If
        Catch ex As Exception
            jvErr(ex)
        End Try

    End Sub
    ''' <summary>
    ''' The copy itself is made by DupliziereGefBU. This routine computes the new name first, then
    ''' renames the copied row.
    ''' </summary>
    Public Sub KopiereEineGefBeurteilung(intNr As Integer)
        Dim quellRow As DataRow
        Dim tab As DBDaten
        Dim Neuname As String = ""
        Dim neueNr As Integer
        Try

            tab = New DBDaten(NeuDatenBank)
            tab.HoleDaten("Select * from Gefährdungsbeurteilung where GefBUNr = " & intNr, True)
            If tab.AnzahlZeilen > 0 Then
                quellRow = tab.Tabelle.Rows(0)
                ' The name is computed from the source before duplicating. If no source row is
                ' found, Neuname stays "" but DupliziereGefBU is still called.
                Neuname = BerechneKopierwert(tab, "Bezeichnung", quellRow("Bezeichnung").ToString)
            End If
            DupliziereGefBU(NeuDatenBank, intNr, NeuDatenBank, neueNr)
            ' neueNr starts at 0, so this check fails unless DupliziereGefBU supplies a key of 1
            ' or more through it. In that case a notice is shown and the routine stops.
            If neueNr < 1 Then
                MsgBox("Das Kopieren der Gefährdungsbeurteilung endete mit einem Fehler", MsgBoxStyle.Information, "Hinweis")
                Exit Sub
            End If

            ' The DBDaten object is reused to load the new row. If the query returns no row,
            ' Rows(0) throws and jvErr reports it.
            tab.HoleDaten("Select * from Gefährdungsbeurteilung where GefBUnr = " & neueNr, True)
            tab.Tabelle.Rows(0)("Bezeichnung") = Neuname
            tab.Speichern()
            tab = Nothing
        Catch ex As Exception
            jvErr(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Builds a unique copy name "base(n)" for column strKey of tab's table. Example: column
    ''' MaxLength 50, strWert "Müller(3)", existing values "Müller(1)" and "Müller(3)" give
    ''' "Müller(4)". FuerSige limits the search to Typ = 0 when bClassic is set, otherwise to Typ =
    ''' 1. On an error the catch reports it and the function returns Nothing.
    ''' </summary>
    Public Function BerechneKopierwert(tab As DBDaten, strKey As String, strWert As String, Optional FuerSige As Boolean = False, Optional bClassic As Boolean = False) As String
        Dim zaehler As Integer = 0
        Dim zzz, wert, Restart As String
        Dim pos0, pos1, pos, ok As Integer
        Dim nummer As Integer = 0
        Dim tabx As DBDaten
        Dim strNewWert As String
        Dim komplettAustauschen As Boolean
        Try
            zzz = ""
            tabx = New DBDaten(NeuDatenBank)
            'Länge in der Tabelle ermitteln
            pos0 = tab.Tabelle.Columns(strKey).MaxLength
            ' Five characters are held back for the "(n)" suffix. DataColumn.MaxLength is -1 when
            ' no length is known; then Substring gets a negative length and throws.
            If strWert.Length > pos0 - 5 Then
                ' A value that is too long is cut for the search, but it is not stripped of a
                ' suffix. komplettAustauschen = False keeps the full original for the final
                ' truncation.
                strNewWert = strWert.Substring(0, pos0 - 5)
                komplettAustauschen = False
            Else
                komplettAustauschen = True
                strNewWert = strWert
                pos = strNewWert.LastIndexOf("(")
                ' The suffix is only examined when "(" is not the first character and a ")"
                ' follows it.
                If pos > 0 AndAlso strNewWert.LastIndexOf(")") > pos Then
                    pos1 = strNewWert.LastIndexOf(")")
                    zzz = strNewWert.Substring(pos + 1, pos1 - pos - 1)
                    Integer.TryParse(zzz, nummer)
                    ' The base name is only stripped when the part in parentheses parses to a
                    ' number above 0 and ")" is the last character. Example: "Müller(3)" gives the
                    ' base "Müller", while "Müller(3) neu" and "Müller(x)" are kept whole.
                    If nummer <= 0 OrElse pos1 < strNewWert.Length - 1 Then
                        strNewWert = strWert
                    Else
                        strNewWert = strNewWert.Substring(0, pos)
                    End If
                End If
            End If
            ' The LIKE pattern is the base, an opening parenthesis, then anything, for example
            ' Nachname like 'Müller(%'. Single quotes in the base are doubled so the SQL literal
            ' stays intact.
            Restart = strKey & " like '" & strNewWert.Replace("'", "''") & "(%'"
            If FuerSige Then
                Restart &= " and "
                If bClassic Then
                    Restart &= " Typ = 0"
                Else
                    Restart &= " Typ = 1"
                End If

            End If
            ' The search runs against the table that tab was loaded from, so each caller gets
            ' numbering within its own table.
            Restart = "Select * from " & tab.Tabelle.TableName & " where " & Restart
            tabx.HoleDaten(Restart, True)
            For Each xRow As DataRow In tabx.Tabelle.Rows
                wert = xRow(strKey).ToString
                pos = wert.LastIndexOf("(")
                pos1 = wert.LastIndexOf(")")
                ' The highest number found in the last parentheses of any matching value wins.
                ' Text that does not parse gives 0 and is ignored. If a match has no ")" after its
                ' last "(", Substring gets a negative length and throws.
                If pos > 0 Then
                    zzz = wert.Substring(pos + 1, pos1 - pos - 1)
                    Integer.TryParse(zzz, nummer)
                    If nummer > zaehler Then
                        zaehler = nummer
                    End If
                End If
            Next
            ' With no numbered matches zaehler is 0 here, so the first copy gets (1).
            zaehler += 1
            ' ok is the length of the suffix, the digits plus two parentheses. Example: zaehler 12
            ' gives 4.
            ok = zaehler.ToString.Length + 2
            If komplettAustauschen = True Then
                strWert = strNewWert
            End If

            ' The base is cut so that base plus suffix never exceeds MaxLength. Example: MaxLength
            ' 10 and "Abcdefghijkl" with suffix "(1)" give "Abcdefg(1)".
            If strWert.Length < pos0 - ok Then
                zzz = strWert & "(" & zaehler.ToString & ")"
            Else
                zzz = strWert.Substring(0, pos0 - ok) & "(" & zaehler.ToString & ")"
            End If


            BerechneKopierwert = zzz
        Catch ex As Exception
            jvErr(ex, , "Fehler in BerechneKopierwert")
        End Try

    End Function 'BerechneKopierwert


    ''' <summary>
    ''' tn.Tag must hold a UOrgNr. Returns True when the unit has persons, work equipment, hazardous
    ''' substances, documents, subcontractors, or site-related records assigned, or when any child
    ''' node does. If an error is caught, the function returns whatever value it had reached by
    ''' then.
    ''' </summary>
    Public Function ZuordnungzuEinheitVorhanden(tn As TreeNode) As Boolean
        Dim tab, tab2, tab3, tab4 As DBDaten
        Dim strVal As String
        Dim BstId As Integer

        Try
            strVal = ""
            tab = New DBDaten(NeuDatenBank)

            tab.HoleDaten("Select * from PersUOrg where UOrgNr = " & tn.Tag.ToString, True)
            ' The function name serves as the result variable. Each later check can only switch it
            ' to True.
            ZuordnungzuEinheitVorhanden = False
            If tab.AnzahlZeilen > 0 Then
                ZuordnungzuEinheitVorhanden = True
                strVal = tab.AnzahlZeilen & " Personen"
            End If

            tab.HoleDaten("Select * from AMUOrg  where UOrgNr = " & tn.Tag.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                ZuordnungzuEinheitVorhanden = True
                strVal = strVal & vbCrLf & tab.AnzahlZeilen & " Arbeitsmittel"
            End If

            tab.HoleDaten("Select * from GSUOrg  where UOrgNr = " & tn.Tag.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                ZuordnungzuEinheitVorhanden = True
                strVal = strVal & vbCrLf & tab.AnzahlZeilen & " Gefahrstoffe"
            End If

            ' Documents are linked by Tabelle = 'UOrg' and ExtNr = the unit number.
            tab.HoleDaten("Select * from Dok  where Tabelle = 'UOrg' and ExtNr = " & tn.Tag.ToString)
            If tab.AnzahlZeilen > 0 Then
                ZuordnungzuEinheitVorhanden = True
                strVal = strVal & vbCrLf & tab.AnzahlZeilen & " Dokumente"
            End If

            tab.HoleDaten("Select * from UOrg where UOrgNr = " & tn.Tag.ToString)
            ' Uses Or, which does not short-circuit, so both Integer.Parse calls run. A DBNull
            ' UTyp or a missing UOrg row throws into the catch. Only unit types 5 and 8 with a
            ' UBstNr are checked for documents filed under 'Baustellen'.
            If (Integer.Parse(tab.Tabelle.Rows(0)("UTyp").ToString) = 5 Or Integer.Parse(tab.Tabelle.Rows(0)("UTyp").ToString) = 8) AndAlso Not tab.Tabelle.Rows(0)("UBstNr") Is DBNull.Value Then
                BstId = Integer.Parse(tab.Tabelle.Rows(0)("UBstNr").ToString)
                tab2 = New DBDaten(NeuDatenBank)
                tab2.HoleDaten("Select * from Dok where Tabelle = 'Baustellen' and  ExtNr = " & BstId.ToString)
                If tab2.AnzahlZeilen > 0 Then
                    ZuordnungzuEinheitVorhanden = True
                    strVal = strVal & vbCrLf & tab2.AnzahlZeilen & " untergeordnete Organisationseinheiten"
                End If
            End If


            tab.HoleDaten("Select * from SubUntUOrg where UOrgNr = " & tn.Tag.ToString, True)
            If tab.AnzahlZeilen > 0 Then
                ZuordnungzuEinheitVorhanden = True
                strVal = strVal & vbCrLf & tab.AnzahlZeilen & " Subunternehmer"
            End If

            ' The UOrg row is loaded again because tab was reused for SubUntUOrg. The Unterlagen
            ' and Sigeplan checks below read UBstNr from this row.
            tab.HoleDaten("Select * from UOrg where UorgNr = " & tn.Tag.ToString)
            If Not tab.Tabelle.Rows(0)("UBstNr") Is DBNull.Value Then
                BstId = Integer.Parse(tab.Tabelle.Rows(0)("UBstNr").ToString)

                tab3 = New DBDaten(NeuDatenBank)
                tab3.HoleDaten("Select * from tblUsa where FK_Baustelle = " & BstId.ToString)
                If tab3.AnzahlZeilen > 0 Then
                    ZuordnungzuEinheitVorhanden = True
                    strVal = strVal & vbCrLf & tab3.AnzahlZeilen & " Unterlagen"
                End If
            End If

            If Not tab.Tabelle.Rows(0)("UBstNr") Is DBNull.Value Then
                BstId = Integer.Parse(tab.Tabelle.Rows(0)("UBstNr").ToString)
                'Nach Sigeplänen suchen
                tab4 = New DBDaten(NeuDatenBank)
                tab4.HoleDaten("Select * from Sigeplanliste where BstId=" & BstId.ToString)
                If tab4.AnzahlZeilen > 0 Then
                    ZuordnungzuEinheitVorhanden = True
                    strVal = strVal & vbCrLf & tab4.AnzahlZeilen & " Sigeplänen"
                End If

            End If

            ' BstOrg and the child nodes are only checked when nothing was found directly on this
            ' unit.
            If ZuordnungzuEinheitVorhanden = False Then
                If Not tab.Tabelle.Rows(0)("UBstNr") Is DBNull.Value Then
                    BstId = Integer.Parse(tab.Tabelle.Rows(0)("UBstNr").ToString)
                    Dim tabBst = New DBDaten(NeuDatenBank)
                    tabBst.HoleDaten("Select * from BstOrg where BstId = " & BstId.ToString)
                    If tabBst.AnzahlZeilen > 0 Then
                        ZuordnungzuEinheitVorhanden = True
                    End If
                End If

                If ZuordnungzuEinheitVorhanden = False Then
                    For Each tx As TreeNode In tn.Nodes
                        ' Recursive call for each child node. The loop stops at the first child
                        ' subtree that reports an assignment, so the depth of recursion follows
                        ' the depth of the tree.
                        ZuordnungzuEinheitVorhanden = ZuordnungzuEinheitVorhanden(tx)
                        If ZuordnungzuEinheitVorhanden = True Then
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            jvErr(ex, , "ZuordnungzuEinheitVorhanden")
        End Try

    End Function ' ZuordnungzuEinheitVorhanden

End Module
