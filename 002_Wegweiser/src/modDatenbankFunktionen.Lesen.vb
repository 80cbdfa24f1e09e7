' Turns numeric keys into display names by querying the database, and also holds two conversion
' routines, two write helpers and the lookup of the current editor. Most lookups build a new
' DBDaten on NeuDatenBank, run a SELECT formed by appending the key to the text, and read only the
' first row. They return "" (or -1) when no row matches, and they also return it when
' clsJvErr.jvErr receives an exception. Unterlagenkonvertieren writes tblUsa rows whose
' FK_Baustelle holds an ArbId. Unterlagenzuordnen expects exactly that and replaces it with a
' Baustelle number, so the conversion must run first. Access rights come from tree node colours
' (LiesBaustellenName) and from the lists gLiOrgOhne and gLiOrgLesen (LiesZugeordnetenNamenzuDok).
#Region "Imports"
Imports lorreVel
Imports Basisklassen
#End Region

Partial Module modDatenbankFunktionen
#Region "Update-, Converioninen und Kopiefunktioiknen"
    'Kopiert die Unterlagen in das neue Format
    Private Sub Unterlagenkonvertieren()
        Try

            ' vorhanden holds the ArbIds that already have a tblUsa header row. drUsa stays the
            ' most recently created header, and every following BV_Unterlagen row becomes a
            ' tblUsaDaten child of it.
            Dim vorhanden As New List(Of Integer)
            Dim dbUsa As New DatenbankDaten("tblUsa", Globales.Datenbank)
            Dim dbUsaDaten As New DatenbankDaten("tblUsaDaten", Globales.Datenbank)
            Dim drUsa As System.Data.DataRow = Nothing
            Dim dbUnterlagen As New DatenbankDaten("BV_Unterlagen", Globales.Datenbank)
            ' Sorting by ArbId is required so that all rows of one Arbeitsbereich arrive together.
            ' Without it, a row for ArbId 5 that came after the header for ArbId 7 would find 5 in
            ' vorhanden and be attached to the header of 7.
            dbUnterlagen.SetWhereBedingung(, "ArbId, UntId Desc")

            Dim dbArb As New DatenbankDaten("Arbeitsbereiche", Globales.Datenbank)
            For Each drUnterlagen As System.Data.DataRow In dbUnterlagen.DatenZeilen
                Dim arbId As Integer = Integer.Parse(drUnterlagen("ArbId").ToString)
                If Not vorhanden.Contains(arbId) Then
                    ' The header temporarily stores the ArbId in FK_Baustelle. Unterlagenzuordnen
                    ' later reads it back as an ArbId.
                    drUsa = dbUsa.NeuerDatensatz
                    drUsa("FK_Baustelle") = arbId
                    drUsa("FK_Katalog") = 4
                    vorhanden.Add(arbId)
                    dbArb.SetWhereBedingung("ArbNr=" & arbId)
                    ' If no Arbeitsbereich matches, the index into DatenZeilen throws. The catch
                    ' then ends the whole loop, and the rows inserted so far remain.
                    Dim bstId As Integer = Integer.Parse(dbArb.DatenZeilen(0)("BstId").ToString)
                    Dim Recht As Integer = 2
                    ' The Baustelle name found through the Arbeitsbereich's BstId becomes the
                    ' header's Unterlage_Name.
                    Dim Name As String = LiesBaustellenName(bstId, Recht)


                    drUsa("Unterlage_Name") = Name
                    dbUsa.DatensatzEinfügen(CObj(drUsa), Nothing, False)
                End If

                Dim drUsaDaten As System.Data.DataRow = dbUsaDaten.NeuerDatensatz

                ' drUsa is Nothing only until the first header is created. Because the first row
                ' always creates one, every row gets a parent.
                If Not drUsa Is Nothing Then
                    drUsaDaten("FK_Usa") = drUsa("PK_Usa")
                    drUsaDaten("Katalog") = drUnterlagen("Katalog")
                    drUsaDaten("Anlage") = drUnterlagen("Anlage")
                    drUsaDaten("Taetigkeit") = drUnterlagen("Arbeitsart")
                    drUsaDaten("Haeufigkeit") = drUnterlagen("Häufigkeit")
                    drUsaDaten("Gefaehrdung") = drUnterlagen("Gefährdung")
                    drUsaDaten("SicTecEin") = drUnterlagen("ST_einrichtung")
                    drUsaDaten("MassNa") = DBNull.Value
                    ' Freitext joins PläneNr, PosLV and Bemerkungen with "/" and skips null parts.
                    ' For example, "P1", null and "x" give "P1/x". If all three are null, the
                    ' value stays empty and DBNull is stored.
                    Dim FT As String = ""
                    If Not drUnterlagen("PläneNr") Is DBNull.Value Then FT = drUnterlagen("PläneNr").ToString
                    If Not drUnterlagen("PosLV") Is DBNull.Value Then
                        If FT.Length > 0 Then
                            FT &= "/" & drUnterlagen("PosLV").ToString
                        Else
                            FT = drUnterlagen("PosLV").ToString
                        End If
                    End If
                    If Not drUnterlagen("Bemerkungen") Is DBNull.Value Then
                        If FT.Length > 0 Then
                            FT &= "/" & drUnterlagen("Bemerkungen").ToString
                        Else
                            FT = drUnterlagen("Bemerkungen").ToString
                        End If
                    End If
                    If FT.Length > 0 Then
                        drUsaDaten("Freitext") = FT
                    Else
                        drUsaDaten("Freitext") = DBNull.Value
                    End If
                    dbUsaDaten.DatensatzEinfügen(CObj(drUsaDaten), Nothing, False)
                End If
            Next
        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub
    'Verbindet die Bestehenden Baustellendokumente mit den Baustellen
    Private Function Unterlagenzuordnen() As Boolean
        Dim bOK As Boolean = True
        ' For each tblUsa row, FK_Baustelle is read as an ArbId. If exactly one UOrg row has that
        ' UArbNr, its parent unit's UBstNr becomes the new FK_Baustelle and the Arbeitsbereich
        ' name becomes Unterlage_Name. Zero or several matches clear FK_Baustelle instead. The
        ' result is False after any exception, and rows already updated stay updated.
        Try

            Dim dbUsa As New DatenbankDaten("tblUsa", Globales.Datenbank)
            Dim dbUorg As New DatenbankDaten("UOrg", Globales.Datenbank)
            Dim dbArbeitsbereiche As New DatenbankDaten("Arbeitsbereiche", Globales.Datenbank)

            For Each drUsa As System.Data.DataRow In dbUsa.DatenZeilen
                ' Every FK_Baustelle must hold a number. A null value makes Parse fail, which ends
                ' the loop and returns False.
                Dim ArbId As Integer = Integer.Parse(drUsa("FK_Baustelle").ToString)
                dbUorg.SetWhereBedingung("UArbNr=" & ArbId)
                If dbUorg.DatenZeilen.Count = 1 Then
                    Dim orgid As Integer = Integer.Parse(dbUorg.DatenZeilen(0)("UParentNr").ToString)
                    ' dbUorg is reused with a new condition. For example, ArbId 12 finds a UOrg
                    ' row with UParentNr 30, and UOrg 30's UBstNr is then stored.
                    dbUorg.SetWhereBedingung("UOrgNr=" & orgid)
                    drUsa("FK_Baustelle") = dbUorg.DatenZeilen(0)("UBstNr")
                    dbArbeitsbereiche.SetWhereBedingung("ArbNr=" & ArbId)
                    drUsa("Unterlage_Name") = dbArbeitsbereiche.DatenZeilen(0)("Arbeitsbereich")

                Else
                    ' An ambiguous or missing organisation match leaves the document without a
                    ' Baustelle rather than guessing one.
                    drUsa("FK_Baustelle") = DBNull.Value
                End If
                dbUsa.DatensatzAktualisieren(CObj(drUsa), Nothing)
            Next
        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
            bOK = False
        End Try
        Return bOK
    End Function

#End Region
#Region "Lesen-Funktionen"
    'Function zum lesen des Namen der Organisationseinheit aus der Datenbank
    Public Function liesOrgNamedesMitarbeitersmitTyp(ByVal intPersID As Integer, Optional ByRef intTyp As Integer = 0) As String
        ' The query filters UOrg by UOrgnr using the value of intPersID, not Personal. It returns
        ' UName and writes UTyp back through the ByRef intTyp. When no row matches, the result is
        ' "" and intTyp keeps the caller's value.
        Dim rWert As String = ""
        Try
            Dim DB as new  lorreVel.DBDaten(NeuDatenBank)

            db.HoleDaten("Select * from UOrg where UOrgnr = " & intPersID.ToString)
            If db.AnzahlZeilen > 0 Then
                rWert = DB.Tabelle.Rows(0).Item("UName").ToString
                ' If UTyp is null, CInt throws. The catch logs the exception and the function
                ' still returns the name already held in rWert, while intTyp stays unchanged.
                intTyp = CInt(db.Tabelle.Rows(0)("UTyp"))
            End If
            Return rWert
        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in LiesOrgnamedesMitarbeiters")
        End Try
        Return rWert
    End Function
    'Function zum lesen des Namen des Mitarbeiters aus der Datenbank
    Public Function liesNamedesMitarbeiters(ByVal id As Integer) As String
        ' Builds "Nachname, Vorname", or Nachname alone when Vorname is null or empty. For
        ' example, N and V give "N, V", while N and an empty Vorname give "N". Returns "" when no
        ' person matches or on error.
        liesNamedesMitarbeiters = ""
        Try
            Dim db as new  lorreVel.DBDaten(NeuDatenBank)
            Dim dbd As System.Data.DataRow
            db.HoleDaten("Select * from Personal where PersId =" & CStr(id))
            If db.AnzahlZeilen > 0 Then
                dbd = db.Tabelle.Rows(0)
                Dim Vor As String = ""
                If Not dbd.Item("Vorname") Is DBNull.Value Then Vor = dbd.Item("Vorname").ToString
                If Vor.Length > 0 Then
                    liesNamedesMitarbeiters = dbd.Item("Nachname").ToString & ", " & Vor
                Else
                    liesNamedesMitarbeiters = dbd.Item("Nachname").ToString

                End If
            End If
            Return liesNamedesMitarbeiters
        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in RgwASGeferstezen")
        End Try
    End Function
    'Funktion zum Lesen des Status des Mitarbeiters aus der Datenbank
    Public Function liesStatusdesMitarbeiters(ByVal id As Integer) As String
        liesStatusdesMitarbeiters = ""
        Try
            Dim db as new  lorreVel.DBDaten(NeuDatenBank)
            ' A status text is returned only when the join yields exactly one row. Zero or several
            ' rows give "".
            db.HoleDaten("SELECT Statustexte.Inhalt FROM Statustexte INNER JOIN Personal ON (Statustexte.ID = Personal.Statusid) AND (Statustexte.ID = Personal.Statusid) where Persid = " & CStr(id), True)
            If db.AnzahlZeilen = 1 Then
                liesStatusdesMitarbeiters = db.Tabelle.Rows(0).Item("Inhalt").ToString

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in liesStatusdesMitarbeiters")
        End Try
    End Function
    'Funktion zum Lesen des Namens des Referenten aus der Datenbank
    Public Function liesreferentderSchulung(ByVal id As Integer) As String
        ' Unlike liesNamedesMitarbeiters, only a null Vorname is tested here. An empty-string
        ' Vorname therefore gives "N, " with a trailing separator.
        liesreferentderSchulung = ""
        Try
            Dim db as new  lorreVel.DBDaten(NeuDatenBank)

            db.HoleDaten("Select * from Personal where Persid = " & id.ToString)
            If db.AnzahlZeilen > 0 Then
                Dim dbd As System.Data.DataRow = db.Tabelle.Rows(0)


                If Not dbd.Item("Vorname") Is DBNull.Value Then
                    liesreferentderSchulung = dbd.Item("Nachname").ToString & ", " & dbd.Item("Vorname").ToString
                Else
                    liesreferentderSchulung = dbd.Item("Nachname").ToString
                End If
            End If
            Return liesreferentderSchulung
        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in LiesReferentdersSchulung")
        End Try
    End Function

    'Funktion zum Lesen der Bezeichnung eines Datensatzes zu Tabelle und Schlüssel für ein Dokument
    Public Function liesNameAllgemeinfuerDOK(ByVal keyNr As Integer, ByVal strDatei As String) As String
        ' strDatei names the table and keyNr its key value. gTabKeys supplies the key column, and
        ' gTabnamen supplies a comma-separated list of columns whose values are joined by spaces.
        liesNameAllgemeinfuerDOK = ""
        Dim strpraefix As String = ""
        Dim strSuffix As String = ""
        Dim strSuchfeld As String = ""
        Dim strSuchwert As String = ""

        Try
            ' Any name starting with "AMS" returns the fixed text "AMS" without querying the
            ' database.
            If strDatei.StartsWith("AMS") Then
                Return "AMS"
            End If
            Dim db as new  lorreVel.DBDaten(NeuDatenBank)
            ' The two status pseudo-names map to real tables and wrap the result in a prefix and
            ' quotes. For example, "Gef-Stand" with value A B gives: Wirksamk. für Gefährdungsb.
            ' "A B".
            If strDatei = "Gef-Stand" Then
                strpraefix = "Wirksamk. für Gefährdungsb. """
                strDatei = "Gefährdungsbeurteilung"
                strSuffix = """"
            End If
            If strDatei = "Sig-Stand" Then
                strpraefix = "Wirksamk. für Sigeplan """
                strDatei = "Sigeplanliste"
                strSuffix = """"
            End If


            ' gTabnamen must also contain every table that gTabKeys contains, or the lookup in the
            ' loop throws. If the table is unknown or no row matches, the result is just prefix
            ' plus suffix, which is "" for ordinary tables.
            If gTabKeys.ContainsKey(strDatei) Then
                db.HoleDaten("Select * from " & strDatei & " where " & gTabKeys(strDatei) & " = " & keyNr.ToString)
                strSuchfeld = gTabKeys(strDatei)
                If db.AnzahlZeilen > 0 Then
                    Dim strTabellen As String() = Split(gTabnamen(strDatei), ",")
                    ' With gTabnamen "Name,Ort" and values "A" and "B", the first column sets the
                    ' result and each later column adds " " plus its value, giving "A B".
                    For i As Integer = 0 To strTabellen.Length - 1
                        strSuchwert = db.Tabelle.Rows(0).Item(strTabellen(i)).ToString

                        If i = 0 Then
                            liesNameAllgemeinfuerDOK = strSuchwert
                        Else
                            liesNameAllgemeinfuerDOK = liesNameAllgemeinfuerDOK & " " & strSuchwert
                        End If
                    Next
                End If
            End If
            liesNameAllgemeinfuerDOK = strpraefix & liesNameAllgemeinfuerDOK & strSuffix

            Return liesNameAllgemeinfuerDOK
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Function
    'Funktion zum Lesen des Namen des Subunternehmers zu einer gegebenen Key Nr aus der Datenbank
    Public Function LiesSubunternehmerName(ByVal Key As Integer) As String
        ' Returns the Bezeichnung of the Subunternehmer with Nr = Key, or "" when none matches or
        ' on error.
        LiesSubunternehmerName = ""
        Try
            Dim db as new  lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Subunternehmer where Nr = " & Key.ToString)

            If db.AnzahlZeilen > 0 Then
                LiesSubunternehmerName = db.Tabelle.Rows(0).Item("Bezeichnung").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Function
    'Funktion zum Lesen des Baustellennamens; Recht wird auf das Recht für die Baustelle gesetzt
    Public Function LiesBaustellenName(ByVal Key As Integer, Optional ByRef Recht As Integer = 2) As String
        ' Recht is passed ByRef and stays at the caller's value when no Baustelle matches. When a
        ' Baustelle is found, Recht is reset to 2 before the tree check.
        LiesBaustellenName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from baustellen where BstID = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesBaustellenName = db.Tabelle.Rows(0).Item("Baustelle").ToString
                Recht = 2
                Dim Knoten As TreeNode()
                Dim dbOrg As New lorreVel.DBDaten(NeuDatenBank)
                ' The Baustelle's organisation unit is found through UBstNr. Rights are refined
                ' only if exactly one unit matches.
                dbOrg.HoleDaten("Select * from UOrg where UBstNr = " & db.Tabelle.Rows(0).Item("BstId").ToString, True, False)
                If dbOrg.AnzahlZeilen = 1 Then
                    ' Nodes.Find with True searches all levels of frmMain's tree for nodes whose
                    ' Name equals the UOrgNr text. This requires the form and its tree to be
                    ' loaded.
                    Knoten = My.Forms.frmMain.Tree.Nodes.Find(dbOrg.Tabelle.Rows(0).Item("UOrgNr").ToString, True)
                    If Knoten.Length = 1 Then
                        ' A node coloured Farbelesen lowers the right to 1 and one coloured
                        ' FarbeOhne lowers it to 0. Any other colour keeps 2.
                        If Knoten(0).ForeColor = ModGlobal.Farbelesen Then Recht = 1
                        If Knoten(0).ForeColor = ModGlobal.FarbeOhne Then Recht = 0
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen des Themas einer Schulung
    Public Function LiesSchulungsTehma(ByVal Key As Integer) As String
        ' Same single-row pattern: returns the Thema of the Schulung with that SchulungNr, or "".
        LiesSchulungsTehma = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Schulung where SchulungNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesSchulungsTehma = db.Tabelle.Rows(0).Item("Thema").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen des Namens eines Schulungsorts
    Public Function LiesSchulOrt(ByVal Key As Integer) As String
        ' Returns SchulName1 of the matching SchulungsOrt, or "" when none matches or on error.
        LiesSchulOrt = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from SchulungsOrt where SchulOrtNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesSchulOrt = db.Tabelle.Rows(0).Item("SchulName1").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen der Bezeichnung eines Arbeitsmittels
    Public Function LiesArbeitsmittelName(ByVal Key As Integer) As String
        ' Returns AMBez of the Arbmittel row whose AMNr equals Key, or "".
        LiesArbeitsmittelName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Arbmittel where AMNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesArbeitsmittelName = db.Tabelle.Rows(0).Item("AMBez").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen der Bezeichnung einer persönlichen Schutzausrüstung
    Public Function LiesPSAName(ByVal Key As Integer) As String
        ' Returns PSABez of the matching PersSicherArb row, or "".
        LiesPSAName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from PersSicherArb where PSANr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesPSAName = db.Tabelle.Rows(0).Item("PSABez").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen der Bezeichnung eines Dokuments
    Public Function LiesDokumentName(ByVal Key As Integer) As String
        ' Returns DokBez of the Dok row with that DokNr, or "".
        LiesDokumentName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Dok where DokNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesDokumentName = db.Tabelle.Rows(0).Item("DokBez").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen der Bezeichnung eines Gefahrstoffs
    Public Function LiesGefahrstoffName(ByVal Key As Integer) As String
        ' Returns GsBez of the Gefstoff row whose GsNr equals Key, or "".
        LiesGefahrstoffName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Gefstoff where GsNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesGefahrstoffName = db.Tabelle.Rows(0).Item("GsBez").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen des Themas einer Unterweisung
    Public Function LiesUnterweisungsName(ByVal Key As Integer) As String
        ' Returns the Thema of the Unterweisung whose UnterweisungsId equals Key, or "".
        LiesUnterweisungsName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Unterweisung where UnterweisungsId = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesUnterweisungsName = db.Tabelle.Rows(0).Item("Thema").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Funktion zum Lesen des Namens einer Organisationseinheit
    Public Function LiesOrganisationsName(ByVal Key As Integer) As String
        ' Returns UName of the UOrg row with that UOrgNr, or "". LiesZugeordnetenNamenzuDok uses
        ' it for documents attached to organisation units.
        LiesOrganisationsName = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("select * from UOrg where UOrgNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesOrganisationsName = db.Tabelle.Rows(0).Item("UName").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
#End Region

#Region "Werte lesen"

   Public Sub NameinUorgAendern(ByVal Nr As Integer, ByVal strName As String)
        Try
            Dim db As New DBDaten(NeuDatenBank)
            ' Loads the unit's row, overwrites UName with strName and writes it back through
            ' Speichern. When no unit matches, nothing is changed.
            db.HoleDaten("Select * from UOrg where UOrgNr = " & Nr.ToString, True)
            If db.AnzahlZeilen > 0 Then
                Dim dbD As System.Data.DataRow = db.Tabelle.Rows(0)
                dbD.Item("UName") = strName
                db.Speichern()

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try

    End Sub
    Public Function holeAktuellenBearbeiterID() As Integer
        ' With a SQL database, the ID comes from JVDB.gSQLAktUserID. Otherwise it is the
        ' aktBearbeiter value of the first Unternehmensdaten row. A missing row or a null value
        ' keeps -1.
        holeAktuellenBearbeiterID = -1
        Try
            ' ToUpper makes the DBType comparison ignore case, so "sql" and "SQL" take the same
            ' branch.
            If NeuDatenBank.DBType.ToUpper = "SQL" Then
                Return JVDB.gSQLAktUserID
            Else
                Dim db As New DBDaten(NeuDatenBank)
                db.HoleDaten("Select * from Unternehmensdaten", True)
                If db.AnzahlZeilen > 0 Then
                    If Not db.Tabelle.Rows(0).Item("aktBearbeiter") Is DBNull.Value Then
                        holeAktuellenBearbeiterID = Integer.Parse(db.Tabelle.Rows(0).Item("aktBearbeiter").ToString)
                    End If
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Function


    'hole den Namen des Aktuellen Bearbeiters aus der Tabelle unternehmensdaten
    Public Function holeAktuellenBearbeiter() As String
        holeAktuellenBearbeiter = ""
        Dim Wert As Integer = -1
        Dim Name As String = ""
        Try
            ' This branch tests for "OLE", whereas holeAktuellenBearbeiterID tests for "SQL".
            ' Every DBType other than OLE therefore reads from tblUsr in dbVbRights.
            If NeuDatenBank.DBType.ToUpper = "OLE" Then
                Dim db As New DBDaten(NeuDatenBank)
                db.HoleDaten("Select * from Unternehmensdaten", True)
                If db.AnzahlZeilen > 0 Then
                    If Not db.Tabelle.Rows(0).Item("aktBearbeiter") Is DBNull.Value Then
                        Wert = Integer.Parse(db.Tabelle.Rows(0).Item("aktBearbeiter").ToString)
                    Else
                        Wert = -1
                    End If
                End If
                ' Only positive IDs are looked up, so 0, -1 and a null aktBearbeiter all give "".
                ' The name is formatted with the Vorname first.
                If Wert > 0 Then
                    Name = HoleNameAusPersonal(Wert)
                Else
                    Name = ""
                End If
            Else
                Dim db As New DBDaten(dbVbRights)
                ' A user ID of -1 means no SQL user is set, and the result is "". Exactly one
                ' tblUsr row must match, and its Namekomplett is preferred over usrname.
                If JVDB.gSQLAktUserID > -1 Then
                    db.HoleDaten("Select * from tblUsr where idUsr =" & JVDB.gSQLAktUserID, True)
                    If db.AnzahlZeilen = 1 Then
                        If Not db.Tabelle.Rows(0).Item("Namekomplett") Is DBNull.Value Then
                            Name = db.Tabelle.Rows(0).Item("Namekomplett").ToString
                        Else
                            Name = db.Tabelle.Rows(0).Item("usrname").ToString
                        End If
                    End If
                End If
            End If
            Return Name
        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in RgwASGeferstezen")
        End Try
    End Function
    'Funktion zum Lesen des Namens eines Mitarbeiters aus der Tabelle Personal
    Public Function HoleNameAusPersonal(ByVal id As Integer, Optional ByVal bVornamezuerst As Boolean = True) As String
        ' bVornamezuerst True gives "V N" and False gives "N , V", with a space before the comma.
        ' Because null values turn into "", a missing Vorname gives " N" with a leading space in
        ' the first format.
        Dim rwert As String = ""
        Try
            Dim Nachname As String
            Dim Vorname As String
            Dim db As New DBDaten(NeuDatenBank)

            db.HoleDaten("Select * from Personal where Persid = " & id.ToString, True)
            If db.AnzahlZeilen > 0 Then
                Dim dbd As System.Data.DataRow = db.Tabelle.Rows(0)
                Nachname = Nothing
                Vorname = Nothing
                Nachname = dbd.Item("Nachname").ToString
                Vorname = dbd.Item("Vorname").ToString

                If bVornamezuerst Then
                    rwert = Vorname & " " & Nachname
                Else
                    rwert = Nachname & " , " & Vorname
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in RgwASGeferstezen")
        End Try
        Return rwert
    End Function
    'Name des zugeordneten Baustellenverantwortlichen zu Dokumentnummer lesen
    Public Function LiesZugeordnetenNamenzuDok(ByVal Doknr As Integer) As String
        ' The Dok row's Tabelle column selects how Extnr is read: as an organisation unit number
        ' for "UOrg" or as a Baustelle number for "Baustellen". Any other value returns "".
        LiesZugeordnetenNamenzuDok = ""
        Try
            Dim db As New DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Dok where DokNr = " & Doknr.ToString)
            If db.AnzahlZeilen > 0 Then
                'Fall 1 Organisationseinheiit
                If Object.Equals(db.Tabelle.Rows(0).Item("Tabelle"), "UOrg") Then
                    ' Units in gLiOrgOhne are hidden behind "kein Zugriff". Units in gLiOrgLesen
                    ' get "(nur lesend)" appended to their name.
                    If gLiOrgOhne.Contains(CInt(db.Tabelle.Rows(0).Item("Extnr").ToString)) Then
                        LiesZugeordnetenNamenzuDok = "kein Zugriff"
                    Else
                        LiesZugeordnetenNamenzuDok = LiesOrganisationsName(Integer.Parse(db.Tabelle.Rows(0).Item("Extnr").ToString))
                        If gLiOrgLesen.Contains(CInt(db.Tabelle.Rows(0).Item("Extnr").ToString)) Then
                            LiesZugeordnetenNamenzuDok = LiesZugeordnetenNamenzuDok & "(nur lesend)"
                        End If

                    End If
                ElseIf Object.Equals(db.Tabelle.Rows(0).Item("Tabelle"), "Baustellen") Then
                    Dim dbBst As New DBDaten(NeuDatenBank)
                    Dim orgNr As Integer = -1
                    ' The rights lists hold organisation unit numbers, so the Baustelle is first
                    ' mapped to its unit. orgNr stays -1 unless exactly one unit matches, and in
                    ' that case no rights check is applied.
                    dbBst.HoleDaten("Select * from Uorg where UBstNr = " & db.Tabelle.Rows(0).Item("Extnr").ToString, True)
                    If dbBst.AnzahlZeilen = 1 Then
                        orgNr = CInt(dbBst.Tabelle.Rows(0).Item("UOrgNr").ToString)
                    End If
                    If orgNr > -1 Then
                        If gLiOrgOhne.Contains(orgNr) Then
                            LiesZugeordnetenNamenzuDok = "kein Zugriff"
                        End If
                    End If
                    ' The result is still "" here unless "kein Zugriff" was set above. Only then
                    ' is the Baustelle name looked up.
                    If LiesZugeordnetenNamenzuDok = "" Then
                        Dim Recht As Integer = 2
                        LiesZugeordnetenNamenzuDok = LiesBaustellenName(Integer.Parse(db.Tabelle.Rows(0).Item("Extnr").ToString), Recht)

                        If orgNr > -1 Then
                            If gLiOrgLesen.Contains(orgNr) Then
                                LiesZugeordnetenNamenzuDok = LiesZugeordnetenNamenzuDok & "(nur lesend)"
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex,, "Fehler in RgwASGeferstezen")
        End Try
    End Function
    'Funktion zum Lesen der Baustellennummer zur als Parameter gegebenen Organisationseinheitsnummer
    Public Function LiesBaustellenNr(ByVal Key As Integer) As Integer
        ' Returns the UBstNr of the unit, or -1 when the unit is missing or has no Baustelle.
        LiesBaustellenNr = -1
        Try
            Dim db as new  lorreVel.DBDaten(NeuDatenBank)

            db.HoleDaten("Select * from UOrg where UOrgNr = " & Key.ToString)
            If db.AnzahlZeilen > 0 Then
                If Not db.Tabelle.Rows(0).Item("UBstNr") Is DBNull.Value Then
                    LiesBaustellenNr = CInt(db.Tabelle.Rows(0).Item("UBstNr"))
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Function
    'Funktion zum Lesen des Typs der Organisationseinheit
    Public Function LiesTypderEinheit(ByVal Key As Integer) As String
        ' Returns UTyp as text, or "" when the unit is missing or on error.
        LiesTypderEinheit = ""
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from UOrg where UOrgNr = " & Key.ToString, False, False)
            If db.AnzahlZeilen > 0 Then
                LiesTypderEinheit = db.Tabelle.Rows(0).Item("UTyp").ToString
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Function
    'Kopiert einen Nachunternehmer als neuen Datensatz
    Public Sub KopiereEinenNachunternehmer(ByVal intNr As Integer)
        Try
            Dim db As New lorreVel.DBDaten(NeuDatenBank)
            db.HoleDaten("Select * from Subunternehmer where Nr = " & intNr, True, False)
            If db.AnzahlZeilen > 0 Then
                Dim drAlt As System.Data.DataRow = db.Tabelle.Rows(0)
                Dim drNeu As System.Data.DataRow = db.Tabelle.NewRow
                ' The Bezeichnung is shortened to 8 characters less than the column's MaxLength
                ' before BerechneKopierwert builds the copy's value. For example, MaxLength 50 and
                ' a 45-character name give 42 characters.
                Dim maxLaenge As Integer = db.Tabelle.Columns("Bezeichnung").MaxLength
                Dim strBez As String = drAlt("Bezeichnung").ToString
                If strBez.Length > maxLaenge - 8 Then strBez = strBez.Substring(0, maxLaenge - 8)
                drNeu("Bezeichnung") = BerechneKopierwert(db, "Bezeichnung", strBez, False, False)
                ' Columns 0 and 1 are not copied from the original, because the loop starts at
                ' index 2. Bezeichnung was already set above.
                For i As Integer = 2 To db.Tabelle.Columns.Count - 1
                    drNeu(i) = drAlt(i)
                Next
                ' The new row is added to the loaded table, and Speichern writes it to
                ' Subunternehmer.
                db.Tabelle.Rows.Add(drNeu)
                db.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

#End Region
End Module
