' Builds a printed hazard-assessment report and keeps the employee and subcontractor pickers in
' step after external edits. Ausgabe reads the options chosen in a filter dialog and queries the
' hazard rows of every child node under the tree's first root. It adds editor, person and
' description text to each row and collects one site record per distinct Baustelle_ID. The hazard
' table and the site table are joined by a DataSet relation and passed with a placeholder
' Hashtable to clsBerichteKreieren.SchreibeBericht. The two Finish…Edit methods raise an edit
' event, rebind the matching combo box and then restore either the typed text or a new entry
' handed over through GefGlobales.txtMaNuNeu, while three small subs each select rbStandard.
Imports Basisklassen
Imports lorreVel

Partial Public Class frmGefährdungsfenster
    Inherits Form

    ''' <summary>
    ''' Raised with no arguments by FinishMitarbeiterEdit; VB runs all handlers to completion before
    ''' the method goes on to refresh the list.
    ''' </summary>
    Public Event MitarbeiterBearbeiten As MitarbeiterBearbeitenEventHandler
    ''' <summary>
    ''' Raised with no arguments by FinishNachunternehmerEdit, with the same synchronous timing as
    ''' MitarbeiterBearbeiten.
    ''' </summary>
    Public Event NachunternehmerBearbeiten As NachunternehmerBearbeitenEventHandler


    ''' <summary>
    ''' Runs the whole report flow. It leaves without output if the dialog is not confirmed with OK
    ''' or if no hazard row is found, and any exception, including one from the parsing steps
    ''' further down, goes to clsJvErr.jvErr.
    ''' </summary>
    Private Sub Ausgabe()
        Try
            Dim frm As New frmAusgabeFilter
            With frm
                ' The dialog receives the current assessment number before it is shown, so its
                ' choices refer to the same assessment that the queries below use.
                .GefId = AktuelleGefBUNr
            End With
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim Wordüber As New ClWordUeber
                With frm
                    ' Sets the output mode: complete output with an empty filter, employee output
                    ' filtered by the employee combo text, or subcontractor output filtered by the
                    ' subcontractor combo text.
                    If .rbKomplett.Checked Then
                        Wordüber.Ausgabe = GefBuAusgabeTyp.Alle
                        Wordüber.Filter = ""
                        Wordüber.Ausgabe = GefBuAusgabeTyp.Komplett
                    Else
                        If .rbMitarbeiter.Checked Then
                            Wordüber.Ausgabe = GefBuAusgabeTyp.Mitarbeiter
                            Wordüber.Filter = .EmployeeComboBox.Text
                        Else
                            Wordüber.Ausgabe = GefBuAusgabeTyp.Subunternehmer
                            Wordüber.Filter = .SubcontractorComboBox.Text
                        End If
                    End If
                    ' These are three independent checks. If none of the buttons is checked,
                    ' Bestimm keeps the initial value it has in ClWordUeber. Bestimm later decides
                    ' whether HoleKommentarzurAusgabe is called for each row.
                    If .RgwNoneRadioButton.Checked Then
                        Wordüber.Bestimm = Bestimmungsart.Garnicht
                    End If
                    If .ShortRgwRadioButton.Checked Then
                        Wordüber.Bestimm = Bestimmungsart.Kurz
                    End If
                    If .RgwLongRadioButton.Checked Then
                        Wordüber.Bestimm = Bestimmungsart.Lang
                    End If
                    ' MitMatrix only chooses which cover image goes into the placeholders further
                    ' down.
                    Wordüber.MitMatrix = .RiskAssessmentCheckBox.Checked
                End With


                ' MasterDB and datSeldarioDB fetch the site record for each hazard, depending on
                ' the node's SoderA. GefDB serves the site and assessment lookups. DatbauCount
                ' remembers Baustelle_IDs already turned into site rows, so each site appears only
                ' once across all nodes.
                Dim datSeldarioZeile As DataRow
                Dim MasterDB As New DBDaten(GefVerbindung)
                Dim datSeldarioDB As New DBDaten(DATBAUNEU)
                Dim DatbauAnblickTabelle As DataTable
                Dim zusatzdatenDB As New DBDaten(GefVerbindung)
                Dim DatbauAnblickZeile As DataRow
                Dim GefDB As New DBDaten(GefVerbindung)
                Dim DatbauCount As New System.Collections.Generic.List(Of Integer)

                ' Maps placeholder names to the values passed to SchreibeBericht. Hashtable.Add
                ' throws on a duplicate key, so each key may be added only once; the three
                ' Filterliste1 branches exclude each other because Ausgabe holds a single value.
                Dim platzhalter As New Hashtable
                Dim Einheit As String = ""
                If Wordüber.Ausgabe = GefBuAusgabeTyp.Mitarbeiter Then
                    platzhalter.Add("Filterliste1", frm.EmployeeComboBox.Text)
                End If
                If Wordüber.Ausgabe = GefBuAusgabeTyp.Subunternehmer Then
                    platzhalter.Add("Filterliste1", frm.SubcontractorComboBox.Text)
                End If
                If Wordüber.Ausgabe = GefBuAusgabeTyp.Komplett Or Wordüber.Ausgabe = GefBuAusgabeTyp.Alle Then
                    platzhalter.Add("Filterliste1", "")
                End If
                ' The task list caption is ClEinstellungen.DefaultFehler when no determination is
                ' printed, and the fixed text otherwise.
                If Wordüber.Bestimm = Bestimmungsart.Garnicht Then
                    platzhalter.Add("Aufgabenliste", ClEinstellungen.DefaultFehler)
                Else
                    platzhalter.Add("Aufgabenliste", "weiteren Schutzmaßnahmen")
                End If
                ' The extra form data is loaded once, before the loops; each hazard row later
                ' picks its description from it with DataTable.Select on ID.
                zusatzdatenDB.HoleDaten("SELECT * FROM ZusatzdatenFormular", True, False)
                platzhalter.Add("Titel1", "Gefährdungsbeurteilung")
                platzhalter.Add("Filterart", Unternehmensnahme)
                platzhalter.Add("Unternehmensname", Unternehmensnahme)
                platzhalter.Add("NutzerArbeitsverantwortliche", HazardTree.Nodes(0).Text)
                platzhalter.Add("Sortieren", 1)

                platzhalter.Add("Ausgedruckt", Now.Date)
                platzhalter.Add("Einheit", Datenbankzugriffe.LieszugeordneteEinheit(GefVerbindung, Einheit))
                ' '<keine>' becomes empty. Any other non-empty value except 'Einheit' and
                ' ClEinstellungen.DefaultNeu is replaced by 'Mitarbeiter': for example 'Abteilung'
                ' turns into 'Mitarbeiter', while 'Einheit' stays as it is.
                If Einheit = "<keine>" Then Einheit = ""
                If Einheit.Length > 0 And Einheit <> "Einheit" And Einheit <> ClEinstellungen.DefaultNeu Then Einheit = "Mitarbeiter"
                platzhalter.Add("Zuordnungstitel", Einheit)

                ' DruckZeitpunkt gets the date as a short-date string, whereas Ausgedruckt above
                ' receives a Date value.
                Dim sAusgedruckt As String = Now.ToShortDateString
                platzhalter.Add("DruckZeitpunkt", sAusgedruckt)
                Dim strDeckPfad As String = Application.StartupPath & gStrBildPfad & "Deckblatt.jpg"
                ' With the matrix attachment the cover is Deckblatt.jpg, without it
                ' Deckblatt_Ohne_Anhang.jpg; both paths are built from Application.StartupPath
                ' plus gStrBildPfad.
                If Wordüber.MitMatrix Then
                    platzhalter.Add("Deckblatt", Application.StartupPath & gStrBildPfad & "Deckblatt.jpg")
                Else
                    platzhalter.Add("Deckblatt", Application.StartupPath & gStrBildPfad & "Deckblatt_Ohne_Anhang.jpg")
                End If

                Dim strMatrixPfad As String = Application.StartupPath & gStrBildPfad & "Matrix.jpg"
                platzhalter.Add("Matrix", Application.StartupPath & gStrBildPfad & "Matrix.jpg")

                Dim strStartPfad As String = Application.StartupPath & gStrBildPfad & "Startseite.jpg"
                platzhalter.Add("Startseite", Application.StartupPath & gStrBildPfad & "audit_0.jpg")

                'datSeldarioDaten
                Dim datBaudatenTabelle As New DataTable("datSeldarioUebersichtTabelle")
                ' Parent table of the report with one row per site. Its Bauleiter column is the
                ' parent side of the relation added before printing.
                datBaudatenTabelle.Columns.Add("ObjektNr", Type.GetType("System.Int32"))
                datBaudatenTabelle.Columns.Add("Baustelle", Type.GetType("System.String"))
                datBaudatenTabelle.Columns.Add("Nutzer", Type.GetType("System.Int32"))
                datBaudatenTabelle.Columns.Add("Anblick", Type.GetType("System.String"))
                datBaudatenTabelle.Columns.Add("Zuständige_Person_ID", Type.GetType("System.Int32"))
                datBaudatenTabelle.Columns.Add("Zuständige_Person", Type.GetType("System.String"))
                datBaudatenTabelle.Columns.Add("Kopie_Ausgedruckt", Type.GetType("System.String"))
                datBaudatenTabelle.Columns.Add("BauleiterID", Type.GetType("System.Int32"))
                datBaudatenTabelle.Columns.Add("Bauleiter", Type.GetType("System.String"))

                Dim AnblickTabelleTabelle As New DataTable("Gefährdungk")
                ' Child table with one row per hazard. Every column is a string, and
                ' Zuständige_Person_ID is the child side of the relation.
                AnblickTabelleTabelle.Columns.Add("ID", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Zusatzposition", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Kommentar", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("KommentarneuN", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Beschreibung", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Kopie_gedruckt", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Kopie_ausgedruckt", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Erledigt", Type.GetType("System.String"))
                AnblickTabelleTabelle.Columns.Add("Zuständige_Person_ID", Type.GetType("System.String"))

                Dim sOrt As String
                'Erstelle Tabelle alle Daten Abz = Anblick
                For Each TNBu As TreeNode In HazardTree.Nodes(0).Nodes

                    ' Each child node is one assessment unit: its Name is used as BU_ID and its
                    ' Tag must be a ClKnotenInhalt. When SoderA is 0, Anblick and Baustelle are
                    ' read through three-part names in the database named by DATBAUNEU's data
                    ' source; for any other value, the local Anblick table is used.
                    If CType(TNBu.Tag, ClKnotenInhalt).SoderA = 0 Then
                        sOrt = "SELECT * FROM Gefährdung, " & DATBAUNEU.Verbindung.DataSource & ".dbo.Anblick"
                        sOrt = sOrt & ", " & DATBAUNEU.Verbindung.DataSource & ".dbo.Baustelle WHERE Gefährdung.Anblick_ID = Anblick.ID"
                    Else
                        sOrt = "SELECT * FROM Gefährdung, Anblick"
                        sOrt = sOrt & " WHERE Gefährdung.Anblick_ID = Anblick.ID"
                    End If
                    ' The node name is appended unquoted, so it has to be numeric text for the SQL
                    ' to be valid.
                    sOrt = sOrt & " AND Gefährdung.BU_ID = " & TNBu.Name


                    Dim db As New DBDaten(GefVerbindung)
                    Dim DBType As String
                    Dim BuText As String
                    ' The name of the flag column depends on the backend: Entwurf for SQL,
                    ' geloescht otherwise. Only employee rows whose flag is 0 are considered.
                    If GefVerbindung.DBType.ToUpper = "SQL" Then
                        DBType = "Entwurf"
                    Else
                        DBType = "geloescht"
                    End If
                    ' Turns the chosen employee name into an ID: the first MitarbeiterBU row of
                    ' the current assessment whose Mitarbeiter text equals the filter supplies the
                    ' numeric ID. If no row matches, the filter text itself is compared as a
                    ' quoted literal with apostrophes doubled, so O'Neil becomes 'O''Neil'.
                    If Wordüber.Ausgabe = GefBuAusgabeTyp.Mitarbeiter Then
                        BuText = "SELECT * from MitarbeiterBU where " & DBType & " = 0"
                        BuText = BuText & " AND MitarbeiterBU.GBU_ID IS NOT NULL"
                        BuText = BuText & " AND MitarbeiterBU.GBU_ID = " & CStr(AktuelleGefBUNr) & " "
                        db.HoleDaten(BuText, True, False)
                        Dim MaID As Integer = -1
                        For Each ZeilE As DataRow In db.Tabelle.Rows
                            If Wordüber.Filter = ZeilE("Mitarbeiter").ToString Then
                                MaID = CInt(ZeilE("ID").ToString)
                                Exit For
                            End If
                        Next
                        If MaID = -1 Then
                            sOrt = sOrt & " AND Gefährdung.MitarbeiterBU_ID = '" & Replace(Wordüber.Filter, "'", "''") & "'"
                        Else
                            sOrt = sOrt & " AND Gefährdung.MitarbeiterBU_ID = " & CStr(MaID)
                        End If

                    End If
                    ' Same lookup for subcontractors, using the Unternehmen column and no deletion
                    ' flag.
                    If Wordüber.Ausgabe = GefBuAusgabeTyp.Subunternehmer Then
                        BuText = "SELECT * from SubunternehmerBU where SubunternehmerBU.GBU_ID = " & CStr(AktuelleGefBUNr) & " "
                        db.HoleDaten(BuText, True, False)
                        Dim SubID As Integer = -1
                        For Each ZeilE As DataRow In db.Tabelle.Rows
                            If Wordüber.Filter = ZeilE("Unternehmen").ToString Then
                                SubID = CInt(ZeilE("ID").ToString)
                                Exit For
                            End If
                        Next
                        If SubID = -1 Then
                            sOrt = sOrt & " AND Gefährdung.Subunternehmer_ID = '" & Replace(Wordüber.Filter, "'", "''") & "'"
                        Else
                            sOrt = sOrt & " AND Gefährdung.Subunternehmer_ID = " & CStr(SubID)
                        End If

                    End If
                    ' Rows come back sorted by Anblick.Sortieren, and the report lists them in
                    ' that order.
                    sOrt = sOrt & " ORDER BY Anblick.Sortieren ASC"

                    Dim DB1 As New DBDaten(GefVerbindung)

                    DB1.HoleDaten(sOrt, True, False)

                    If DB1.AnzahlZeilen > 0 Then
                        For Each ZeileG As DataRow In DB1.Tabelle.Rows
                            Dim AnblickZeile As DataRow = AnblickTabelleTabelle.NewRow
                            ' The child's ID column carries the Unternehmen text, with line feeds
                            ' turned into carriage returns.
                            Dim Anblicke As String = ZeileG("Unternehmen").ToString
                            Anblicke = Anblicke.Replace(Chr(10), Chr(13))
                            Dim Zusatzpos1 As Boolean = False
                            Dim Zusatzpos As Boolean = False
                            ' Text that starts with Zusatzposition is left unchanged. Otherwise
                            ' two flags are built. Zusatzpos1 comes from a '<Anblick>' prefix or a
                            ' true Allei or Allei1 column. Zusatzpos comes from a
                            ' 'Nachunternehmer' prefix or a true Nachun or Nachun1 column. DBNull
                            ' columns set neither flag.
                            If Not Anblicke.StartsWith("Zusatzposition") Then
                                If Anblicke.StartsWith("Nachunternehmer") Then
                                    Zusatzpos = True
                                End If
                                If Anblicke.StartsWith("<Anblick>") Then
                                    Zusatzpos1 = True
                                End If
                                If ZeileG("Allei") IsNot DBNull.Value Then
                                    If CBool(ZeileG("Allei")) Then
                                        Zusatzpos1 = True
                                    End If
                                End If
                                If ZeileG("Nachun") IsNot DBNull.Value Then
                                    If CBool(ZeileG("Nachun")) Then
                                        Zusatzpos = True
                                    End If
                                End If
                                If ZeileG("Allei1") IsNot DBNull.Value Then
                                    If CBool(ZeileG("Allei1")) Then
                                        Zusatzpos1 = True
                                    End If
                                End If
                                If ZeileG("Nachun1") IsNot DBNull.Value Then
                                    If CBool(ZeileG("Nachun1")) Then
                                        Zusatzpos = True
                                    End If
                                End If
                                ' Old markers and their helper phrases are removed before a new
                                ' marker is prefixed. Example: '<Anblick>Gerüst' with Nachun1 true
                                ' sets both flags, is stripped to 'Gerüst', and becomes
                                ' '<Allein.Nachunternehmer>Gerüst'.
                                If Anblicke.StartsWith("<Nachunternehmer>") Then
                                    Anblicke = Anblicke.Replace("<Nachunternehmer>", "")
                                    Anblicke = Anblicke.Replace("Mit Allein-Matrix-Zeile", "")
                                End If
                                If Anblicke.StartsWith("<Anblick>") Then
                                    Anblicke = Anblicke.Replace("<Anblick>", "")
                                    Anblicke = Anblicke.Replace("Mit Nachunternehmer-Matrix-Zeile", "")
                                End If
                                If Zusatzpos And Zusatzpos1 Then
                                    If Not Anblicke.StartsWith("Zusatzposition") Then
                                        Anblicke = "<Allein.Nachunternehmer>" & Anblicke
                                    End If
                                End If
                                If Not Zusatzpos And Zusatzpos1 Then
                                    If Not Anblicke.StartsWith("Nachunternehmer") Then
                                        Anblicke = "<Allein>" & Anblicke
                                    End If
                                End If
                                If Zusatzpos And Not Zusatzpos1 Then
                                    If Not Anblicke.StartsWith("<Anblick>") Then
                                        Anblicke = "<Nachunternehmer>" & Anblicke
                                    End If
                                End If
                            End If
                            AnblickZeile("ID") = Anblicke

                            ' Without a date, Kommentar holds only the user name. A date text
                            ' longer than nine characters is parsed with CDate and shown as a
                            ' short date followed by the name; shorter date text falls back to the
                            ' name alone.
                            If ZeileG("Datum") Is DBNull.Value Then
                                AnblickZeile("Kommentar") = ZeileG("BenutzerName").ToString
                            Else
                                Dim Bearbeiter As String = "unbekanntes Datum"
                                If ZeileG("Datum").ToString.Length > 9 Then
                                    Dim sDatum As Date = CDate(ZeileG("Datum").ToString)
                                    Bearbeiter = sDatum.ToShortDateString & " ,Name: " & ZeileG("BenutzerName").ToString
                                Else
                                    Bearbeiter = ZeileG("BenutzerName").ToString
                                End If
                                AnblickZeile("Kommentar") = Bearbeiter
                            End If
                            Dim bearbeiter10 As String = ""
                            Dim Quelle As String = ""
                            ' With no determination, the raw KommentarneuN is used and the
                            ' description starts empty. Otherwise HoleKommentarzurAusgabe builds
                            ' the text from the parsed Gefaehrdung_ID and MaNu and also receives
                            ' bearbeiter10, which is later used as the start of the description.
                            ' Integer.Parse throws on empty text, and that ends the whole output
                            ' through the Catch block.
                            If Wordüber.Bestimm = Bestimmungsart.Garnicht Then
                                bearbeiter10 = ""
                                Quelle = ZeileG("KommentarneuN").ToString
                            Else
                                Quelle = HoleKommentarzurAusgabe(Integer.Parse(ZeileG("Gefaehrdung_ID").ToString), Integer.Parse(ZeileG("MaNu").ToString), ZeileG("KommentarneuN").ToString, bearbeiter10, Wordüber.Bestimm)
                            End If
                            Quelle = Quelle.Replace(Chr(10), Chr(13))
                            AnblickZeile("KommentarneuN") = Quelle
                            Dim MitVorname As String = ""
                            Dim NachName As String = ""

                            ' The user name comes from Mitarbeiter through BenutzerID only when
                            ' exactly one row is found; without a BenutzerID the Benutzer column
                            ' is used. The db object is reused here, which replaces the table the
                            ' filter lookup read earlier.
                            If ZeileG("BenutzerID") IsNot DBNull.Value Then

                                db.HoleDaten("SELECT Vorname, Nachname from Mitarbeiter where Mitarbeiter.ID = " & ZeileG("BenutzerID").ToString, True, False)
                                If db.AnzahlZeilen = 1 Then
                                    NachName = db.Tabelle.Rows(0).Item("Vorname").ToString & " " & db.Tabelle.Rows(0).Item("Nachname").ToString
                                End If
                            Else

                                If ZeileG("Benutzer") IsNot DBNull.Value Then
                                    NachName = ZeileG("Benutzer").ToString
                                End If
                            End If

                            ' The employee name comes from MitarbeiterBU by ID when exactly one
                            ' row is found; without an ID it falls back to the Mitarbeiter column.
                            If ZeileG("MitarbeiterBU_ID") IsNot DBNull.Value Then
                                db.HoleDaten("SELECT * From MitarbeiterBU where MitarbeiterBU.ID = " & ZeileG("MitarbeiterBU_ID").ToString, True, False)
                                If db.AnzahlZeilen = 1 Then
                                    MitVorname = db.Tabelle.Rows(0).Item("Vorname").ToString & " " & db.Tabelle.Rows(0).Item("Nachname").ToString
                                End If
                            Else
                                If ZeileG("Mitarbeiter") IsNot DBNull.Value Then
                                    MitVorname = ZeileG("Mitarbeiter").ToString
                                End If

                            End If
                            ' Printed copy and Erledigt become 'X' marks for the report. Erledigt
                            ' is matched without regard to case, so only 'ja' gives an 'X'; 'nein'
                            ' and any other value stay empty.
                            AnblickZeile("Kopie_ausgedruckt") = ""
                            If ZeileG("Kopie_ausgedruckt") IsNot DBNull.Value Then
                                If CBool(ZeileG("Kopie_ausgedruckt")) Then
                                    AnblickZeile("Kopie_ausgedruckt") = "X"
                                End If
                            End If
                            AnblickZeile("Erledigt") = ""
                            If ZeileG("Erledigt") IsNot DBNull.Value Then
                                If ZeileG("Erledigt").ToString.ToLower = "ja" Then
                                    AnblickZeile("Erledigt") = "X"
                                End If
                                If ZeileG("Erledigt").ToString.ToLower = "nein" Then
                                    AnblickZeile("Erledigt") = ""
                                End If
                            End If
                            ' Both names present gives 'employee user', a single name is used
                            ' alone, and no names leave the field empty.
                            AnblickZeile("Zusatzposition") = ""
                            If MitVorname.Length > 0 And NachName.Length > 0 Then
                                AnblickZeile("Zusatzposition") = MitVorname & " " & NachName
                            End If
                            If MitVorname.Length = 0 And NachName.Length > 0 Then
                                AnblickZeile("Zusatzposition") = NachName
                            End If
                            If MitVorname.Length > 0 And NachName.Length = 0 Then
                                AnblickZeile("Zusatzposition") = MitVorname
                            End If
                            Dim subi As String = ""
                            ' zusatzdatenDB holds all records; the description is used only
                            ' when exactly one row matches.
                            Dim ggg As DataRow() = zusatzdatenDB.Tabelle.Select("ID = " & CStr(Integer.Parse(ZeileG("Gefaehrdung_ID").ToString)))
                            If ggg.Count = 1 Then
                                If ggg(0)("Beschreibung") IsNot DBNull.Value Then
                                    subi = ggg(0)("Beschreibung").ToString
                                End If
                            End If
                            ' The description is bearbeiter10 followed by the extra description,
                            ' joined by one space only when both are non-empty.
                            If subi.Length > 0 Then
                                If bearbeiter10.Length = 0 Then
                                    bearbeiter10 = bearbeiter10 & subi
                                Else
                                    bearbeiter10 = bearbeiter10 & " " & subi
                                End If
                            End If
                            bearbeiter10 = bearbeiter10.Replace(Chr(10), Chr(13))
                            AnblickZeile("Beschreibung") = bearbeiter10
                            AnblickZeile("Kopie_gedruckt") = ZeileG("Kopie_gedruckt")
                            ' The row is added before its link value is set further down. This
                            ' still works because AnblickZeile stays the same DataRow object
                            ' inside the table.
                            AnblickTabelleTabelle.Rows.Add(AnblickZeile)
                            ' Only the first matching record is used. SoderA 0 reads it
                            ' through datSeldarioDB, any other value through MasterDB.
                            If CType(TNBu.Tag, ClKnotenInhalt).SoderA = 0 Then
                                sOrt = "SELECT * FROM Baustellengefaehrdung"
                                sOrt = sOrt & " WHERE Baustellengefaehrdung.Anblick_ID = " & ZeileG("Gefaehrdung_ID").ToString & " "
                                datSeldarioDB.HoleDaten(sOrt, True, False)
                                DatbauAnblickTabelle = datSeldarioDB.Tabelle
                            Else
                                sOrt = "SELECT * FROM Gefaehrdung"
                                sOrt = sOrt & " WHERE Gefaehrdung.Anblick_ID = " & ZeileG("Gefaehrdung_ID").ToString & " "
                                MasterDB.HoleDaten(sOrt, True, False)
                                DatbauAnblickTabelle = MasterDB.Tabelle
                            End If
                            ' The first site row supplies the child's link value Baustelle_ID. If
                            ' no row is found, that column stays DBNull, and the hazard has no
                            ' matching parent row.
                            If DatbauAnblickTabelle.Rows.Count > 0 Then

                                DatbauAnblickZeile = DatbauAnblickTabelle.Rows(0)
                                AnblickZeile("Zuständige_Person_ID") = DatbauAnblickZeile("Baustelle_ID")
                                ' A site row is created only the first time its Baustelle_ID is
                                ' seen, across all nodes and hazards.
                                If Not DatbauCount.Contains(Integer.Parse(DatbauAnblickZeile("Baustelle_ID").ToString)) Then
                                    datSeldarioZeile = datBaudatenTabelle.NewRow
                                    datSeldarioZeile("ObjektNr") = DatbauAnblickZeile("ID")
                                    datSeldarioZeile("Baustelle") = DatbauAnblickZeile("Objekt")
                                    datSeldarioZeile("Nutzer") = DatbauAnblickZeile("Nutzer_ID")
                                    datSeldarioZeile("Anblick") = DatbauAnblickZeile("ID")
                                    datSeldarioZeile("Zuständige_Person_ID") = DatbauAnblickZeile("Baustelle_ID")
                                    datSeldarioZeile("Kopie_Ausgedruckt") = DatbauAnblickZeile("Kopie_Ausgedruckt")
                                    datSeldarioZeile("BauleiterID") = DatbauAnblickZeile("Bauleiter_ID")
                                    datSeldarioZeile("Bauleiter") = DatbauAnblickZeile("Baustelle_ID")

                                    GefDB.HoleDaten("Select * from Gefaehrdung  Where Gefaehrdung.Baustelle_ID= " & datSeldarioZeile("Kopie_Ausgedruckt").ToString & " and Gefaehrdung.BU_ID = " & TNBu.Name, True, False)
                                    ' Zuständige_Person defaults to 0 and takes Kopie_Ausgedruckt
                                    ' from GefDB only when exactly one row matches.
                                    datSeldarioZeile("Zuständige_Person") = 0
                                    If GefDB.AnzahlZeilen = 1 Then
                                        datSeldarioZeile("Zuständige_Person") = GefDB.Tabelle.Rows(0)("Kopie_Ausgedruckt")
                                    End If

                                    datBaudatenTabelle.Rows.Add(datSeldarioZeile)
                                    DatbauCount.Add(Integer.Parse(DatbauAnblickZeile("Baustelle_ID").ToString))
                                End If
                            End If

                        Next

                    End If

                Next
                ' If no node produced a hazard row, the user gets a message and no report is
                ' created.
                If AnblickTabelleTabelle.Rows.Count = 0 Then
                    MsgBox("Keine Daten gefunden.", MsgBoxStyle.Information, "Gefährdungsbeurteilung")
                    Exit Sub
                End If

                Dim nutzer As String = ""
                ' Reads Arbeitsbereich of the current assessment as the user text. Rows(0) throws
                ' if the assessment row is missing, and the Catch block handles that.
                GefDB.HoleDaten("Select * from GefaehrdungsBeurteilung where ID = " & CStr(AktuelleGefBUNr), True, False)
                If GefDB.Tabelle.Rows(0)("Arbeitsbereich") IsNot DBNull.Value Then
                    nutzer = GefDB.Tabelle.Rows(0)("Arbeitsbereich").ToString
                End If

                Dim ClWo As New clsBerichteKreieren(gRepDef, gUserDocpath)


                Dim dataSetDruck As New DataSet

                ' Both tables go into one DataSet. The relation named Gefährdungsbeurteilung links
                ' each site row's Bauleiter value to the hazard rows' Zuständige_Person_ID.
                dataSetDruck.Tables.Add(AnblickTabelleTabelle)
                dataSetDruck.Tables.Add(datBaudatenTabelle)

                dataSetDruck.Relations.Add("Gefährdungsbeurteilung", datBaudatenTabelle.Columns("Bauleiter"), AnblickTabelleTabelle.Columns("Zuständige_Person_ID"))
                ClWo.SchreibeBericht(dataSetDruck, "Bericht_datSeldario_Gefährdung", platzhalter, gStrMisc, gStrLlPfad, GefVerbindung, JVDB.HoleLogoAlsBild(GefVerbindung), False, Datenbankzugriffe.LiesBearbeiter(), GefGlobales.AmsIstScharf, GefGlobales.amsBild, nutzer, 0, False)
                ' The relation is removed once SchreibeBericht returns.
                dataSetDruck.Relations.Clear()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ClEinstellungen.DefaultFehler)
        End Try
    End Sub


    ''' <summary>
    ''' Saves the typed employee text and raises MitarbeiterBearbeiten, then refreshes and rebinds
    ''' the list. If a handler put a new name into GefGlobales.txtMaNuNeu, that name is selected and
    ''' the global is cleared so it is used only once; otherwise the saved text is restored.
    ''' </summary>
    Private Sub FinishMitarbeiterEdit(sender As Object, e As EventArgs)
        Try
            Dim txFeld As String = EmployeeComboBox.Text
            RaiseEvent MitarbeiterBearbeiten()
            txtSuchFeld()
            RefreshMitarbeiterList()
            If GefGlobales.txtMaNuNeu = "" Then
                EmployeeComboBox.Text = txFeld
            Else
                EmployeeComboBox.Text = GefGlobales.txtMaNuNeu
                GefGlobales.txtMaNuNeu = ""
            End If
            FarbeMitarbeiter()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ClEinstellungen.DefaultFehler)
        End Try
    End Sub

    ''' <summary>
    ''' Subcontractor version of FinishMitarbeiterEdit, with the same save, raise, rebind and
    ''' restore order and the same one-time use of GefGlobales.txtMaNuNeu.
    ''' </summary>
    Private Sub FinishNachunternehmerEdit(sender As Object, e As EventArgs)
        Try
            Dim txFeld As String = SubcontractorComboBox.Text
            RaiseEvent NachunternehmerBearbeiten()

            txtSuchFeld()
            RefreshNachunternehmerList()
            If GefGlobales.txtMaNuNeu = "" Then
                SubcontractorComboBox.Text = txFeld
            Else
                SubcontractorComboBox.Text = GefGlobales.txtMaNuNeu
                GefGlobales.txtMaNuNeu = ""
            End If
            FarbeSubunternehmer()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ClEinstellungen.DefaultFehler)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing DataSource first forces a fresh binding. The list is _mitarbeiterListe when
    ''' rbAmsAlle is checked and _mitarbeiterListeAlle otherwise. The text is saved and written back
    ''' because rebinding can change what the box shows.
    ''' </summary>
    Private Sub RefreshMitarbeiterList()
        Try
            Dim x As String = EmployeeComboBox.Text
            EmployeeComboBox.DataSource = Nothing
            If rbAmsAlle.Checked Then
                EmployeeComboBox.DataSource = _mitarbeiterListe
            Else
                EmployeeComboBox.DataSource = _mitarbeiterListeAlle
            End If
            EmployeeComboBox.DisplayMember = "Nachname_Vorname"
            EmployeeComboBox.Text = x
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ClEinstellungen.DefaultFehler)
        End Try
    End Sub

    ''' <summary>
    ''' The list is _codeList when rbNuAlle is checked and _labelList otherwise, and the text is
    ''' saved and restored around the rebinding.
    ''' </summary>
    Private Sub RefreshNachunternehmerList()
        Try
            Dim x As String = SubcontractorComboBox.Text
            SubcontractorComboBox.DataSource = Nothing
            If rbNuAlle.Checked Then
                SubcontractorComboBox.DataSource = _codeList
            Else
                SubcontractorComboBox.DataSource = _labelList
            End If
            SubcontractorComboBox.DisplayMember = "Unternehmen"
            SubcontractorComboBox.Text = x
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ClEinstellungen.DefaultFehler)
        End Try
    End Sub

    ''' <summary>
    ''' TextUpdate fires on user typing, not when code sets Text, so only manual edits of the
    ''' employee box switch back to the standard option.
    ''' </summary>
    Private Sub CheckDefaultOptionHandler(sender As Object, e As EventArgs) Handles EmployeeComboBox.TextUpdate
        rbStandard.Checked = True
    End Sub

    ''' <summary>
    ''' Lets code select the standard option without an event.
    ''' </summary>
    Private Sub CheckDefaultOption()
        rbStandard.Checked = True
    End Sub

    ''' <summary>
    ''' Has an event-handler signature but no Handles clause, so it runs only if it is attached
    ''' somewhere.
    ''' </summary>
    Private Sub OnDefaultOptionChanged(sender As Object, e As EventArgs)
        rbStandard.Checked = True
    End Sub
End Class
