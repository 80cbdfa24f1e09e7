' Finishes converting an older company database into the current schema once its data has been
' taken over. NachUebernahme runs the repair steps in a fixed order: training end dates, the
' company record, documents, sites and work areas in the UOrg tree, levels, the encrypted
' password, splitting sites that belong to several units, document assignment, Sigeplan conversion
' and filling empty site names. All routines share the module-level connections Datenbank and
' NeuDatenBank. They also share the flags gLogoErr and gLogoFailure, which LogoWerteUebernehmen
' sets and NachUebernahme reports at the end. Each routine catches its own exceptions, reports
' them through jvErr and returns False or an empty result instead of throwing.
Imports Microsoft.VisualBasic.ApplicationServices
Imports lorreVel.clsStrings
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports Wegweiser.Gefaehrdungsbeurteilung
Imports WWDB
Imports Basisklassen
Imports Basisklassen.Globales
Imports System.Text
Partial Module modDatenbankFunktionen

    ''' <summary>
    ''' Set to True only by NachUebernahme, after every step whose result it checks has returned
    ''' True.
    ''' </summary>
    Public gbDatenbankKonvertiert As Boolean

#Region "Funktionen und Prozeduren, deren Scope Public"

#End Region

    Public Sub RgwASGefersetzen()
        Try

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "Fehler in RgwASGeferstezen", "", False, "0")
        End Try


    End Sub

    ''' <summary>
    ''' Reads Unternehmensdaten through NeuDatenBank and returns the Firma value of the first row.
    ''' It returns an empty string when the table has no rows or reading fails; a failure is
    ''' reported first.
    ''' </summary>
    Public Function liesFirmenname() As String
        Dim strFirmaName As String = ""
        Try

            Dim dbDaten As New lorreVel.DBDaten(NeuDatenBank)
            dbDaten.HoleDaten("Select * from Unternehmensdaten", True, False)
            If dbDaten.AnzahlZeilen > 0 Then
                Dim dbZeile As DataRow
                ' Only row 0 is used; any further company rows are ignored.
                dbZeile = dbDaten.Tabelle.Rows(0)
                strFirmaName = dbZeile.Item("Firma").ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "Fehler in LiesFirmenname", "", False, "0")
        End Try
        Return strFirmaName
    End Function
    ''' <summary>
    ''' Runs only while Datenbank is connected. It disconnects Datenbank, releases the OLE DB
    ''' connection pool, forces a garbage collection and pumps pending window messages so pooled
    ''' connections do not keep the Access file open. It then disconnects NeuDatenBank and opens
    ''' Datenbank again on dbName as an Access database.
    ''' </summary>
    Private Sub testDbCnc(Meldung As String, dbName As String)

        If Datenbank.IstVerbunden Then

            Datenbank.Trennen()
            OleDb.OleDbConnection.ReleaseObjectPool()
            GC.Collect()
            System.Windows.Forms.Application.DoEvents()
            NeuDatenBank.Trennen()
            Datenbank = New DBVerbindung(DatenbankTyp.AccessDb, dbName, False, True)
            If Datenbank.Status = DatenbankStatus.FehlerVorhanden Then
                MsgBox("Gotcha!!!")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each risk assessment in the new database still carries an old work area id in UOrgNr. This
    ''' function looks that id up in the old Arbeitsbereiche table and rewrites Bezeichnung, UOrgNr
    ''' and Geändert for the assessment. It returns True after all rows, or False on the first
    ''' exception, leaving rows that were already updated as changed.
    ''' </summary>
    Private Function Gefaehrdungenzuweisen(AltDB As DBVerbindung) As Boolean


        Try

            ' Spezialfall Baustelle mit zugeordneten Arbeitsbereichen

            Dim dbArb As DatenbankDaten = New DatenbankDaten("Arbeitsbereiche", AltDB, False)


            Dim dbUOrg As New DatenbankDaten("UOrg", AltDB, False)

            Dim dbBst As New DatenbankDaten("Baustellen", AltDB, False)

            Dim dbNeueUOrg As New DatenbankDaten("UOrg", Datenbank, False)

            Dim dbGefs As New DatenbankDaten("Gefährdungsbeurteilung", Datenbank, False)

            Dim sDbBezeichnung As DatenbankSpalte
            Dim sDbUOrgNr As DatenbankSpalte


            Dim DatZiel As DateTime
            Dim strZiel As String

            ' The two column objects are created once and reused for every update; only their Wert
            ' changes per row.
            sDbBezeichnung = New DatenbankSpalte("Bezeichnung", "", DbType.String, "")
            sDbUOrgNr = New DatenbankSpalte("UOrgNr", "", DbType.VarNumeric, "")


            For Each dr As DataRow In dbGefs.DatenZeilen
                ' Integer.Parse throws on a null or non-numeric GefBUNr or UOrgNr, which ends the
                ' whole loop through the catch.
                Dim altGefBuNr As Integer = Integer.Parse(dr.Item("GefBUNr").ToString)
                Dim dbneueUOrgNr As Integer = Integer.Parse(dr.Item("UOrgNr").ToString)
                Dim strAreaName As String
                Dim strBstName As String
                Dim altBstNr As Integer


                ' Liefert die Organisation
                dbArb.SetWhereBedingung("ArbId=" & dbneueUOrgNr, "")
                ' Item(0) throws when no old work area has this id, so every assessment must
                ' reference an existing work area.
                strAreaName = dbArb.DatenZeilen.Item(0).Item("Arbeitsbereich").ToString
                altBstNr = Integer.Parse(dbArb.DatenZeilen.Item(0).Item("BstId").ToString)


                ' Counts the old units of the work area's site whose UReihenfolge is zero or more;
                ' this count selects which naming rule applies below.
                dbUOrg.SetWhereBedingung("UBstNr=" & altBstNr & " and UReihenfolge >= 0", "")

                ' With one or more such units, the name becomes "site - area", for example "Halle"
                ' and "Lager" give "Halle - Lager", and the unit reference is cleared.
                If dbUOrg.DatenZeilen.Count > 0 Then
                    dbBst.SetWhereBedingung("BstId=" & altBstNr, "")
                    strBstName = dbBst.DatenZeilen.Item(0).Item("Baustelle").ToString

                    ' Beherrsche Speziallfall Arbeitsbereich zu Arbeitsbereich

                    strZiel = strBstName & " - " & strAreaName
                    sDbBezeichnung.Wert = strZiel
                    dbGefs.DatensätzeAktualisieren(sDbBezeichnung, "GefBuNr=" & altGefBuNr)
                    sDbUOrgNr.Wert = ""
                    dbGefs.DatensätzeAktualisieren(sDbUOrgNr, "GefBuNr=" & altGefBuNr)
                End If


                ' Both blocks run when the count is exactly 1, and this one wins: the name becomes
                ' just the area name, and UOrgNr becomes that of the first new unit for the site.
                ' With two or more units, the combined name and the empty UOrgNr from above
                ' remain.
                If dbUOrg.DatenZeilen.Count <= 1 Then
                    strZiel = strAreaName
                    dbNeueUOrg.SetWhereBedingung("UBstNr=" & altBstNr, "")
                    sDbBezeichnung.Wert = strZiel
                    dbGefs.DatensätzeAktualisieren(sDbBezeichnung, "GefBuNr=" & altGefBuNr)
                    ' Throws when the new UOrg table has no unit for this site.
                    sDbUOrgNr.Wert = dbNeueUOrg.DatenZeilen.Item(0).Item("UOrgNr").ToString
                    dbGefs.DatensätzeAktualisieren(sDbUOrgNr, "GefBuNr=" & altGefBuNr)
                End If


                Dim sDbGeaendert As DatenbankSpalte

                Dim strVal As String
                ' Geändert takes the work area's LetzteAenderung as a short date string in the
                ' current culture, or an empty string when the source is null.
                If dbArb.DatenZeilen.Item(0).Item("LetzteAenderung") Is DBNull.Value Then
                    strVal = ""
                Else
                    DatZiel = CDate(dbArb.DatenZeilen.Item(0).Item("LetzteAenderung"))
                    strVal = DatZiel.ToShortDateString
                End If


                sDbGeaendert = New DatenbankSpalte("Geändert", strVal, DbType.DateTime, "")
                dbGefs.DatensätzeAktualisieren(sDbGeaendert, "GefBuNr=" & altGefBuNr)

            Next

            Gefaehrdungenzuweisen = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            Gefaehrdungenzuweisen = False
        End Try

    End Function

    ''' <summary>
    ''' Runs the post-conversion steps in a fixed order and returns True only if it reaches the end.
    ''' A step that returns False stops the chain early; changes made by earlier steps stay in the
    ''' database.
    ''' </summary>
    Private Function NachUebernahme(ByVal StrPasswort As String, ByVal dbpath As String) As Boolean


        NachUebernahme = False


        Try


            ' Aktion ist in meinem HIN !!!

            RgwASGefersetzen()
            SchulungsEndesetzen()


            ' Wenn inKonvFirma nicht erfolgreich war, dann keine Rückkehr
            If Not InKonvFirmaInDatenbankAnlegen() Then Return False
            Unterlagenkonvertieren()
            'Baustellen und Arbeitsbereiche aus Unterorganisatipnen zu Baustellen machen
            BaustellenUndArbeitsbereicheInDerUOrgFixieren()
            Ebenenkorrigieren()


            'punkt 13: Update der Sys-info (Passwort, logo(fehlermeldung) und version)
            Dim dbdata As DatenbankDaten = New DatenbankDaten("SysInfo", Datenbank, False)
            Dim drSys As DataRow
            ' Assumes SysInfo holds at least one row; only the first row receives the password.
            drSys = dbdata.DatenZeilen.Item(0)


            ' The plain password passed in is replaced by its encrypted form before it is stored.
            StrPasswort = clsVerschl.TextVerschluesseln(StrPasswort)
            drSys.Item("Passwort") = StrPasswort

            ' Writes the changed SysInfo row back.
            dbdata.DatensatzAktualisieren(drSys, Nothing)


            '15.Die Baustellen, die in der alten DB in mehr als einer Organisationseinheit zugeordnet waren werden kopiert
            'Es entstehen dabei soviele neue Baustellen wie alte Zuordnungen vorhanden sind
            'Die kopierten Baustellen haben dabei den Namen mit der Zahl der Zuordnung am Schluss
            'Außerdem haben sie keine zugeordneten Gefährdungsbeurteilungen
            If Not MacheBaustellenEinzeln(dbpath) Then Return False

            '14. Alle Unterlagen in Dokubaum austragen
            If Not Unterlagenzuordnen() Then Return False

            '18. Bearbeitungen in der Sigeplanliste konvertieren
            If Not KonvertiereSigeplan() Then Return False

            'Aktionen, die die 2009er ändern können 
            Dim bstDaten As DatenbankDaten = New DatenbankDaten("Baustellen", Datenbank, False)
            ' Any site whose BstName is null or only whitespace gets a copy of Baustelle, and only
            ' those rows are written back.
            For Each drBst As DataRow In bstDaten.DatenZeilen

                If drBst.Item("BstName") Is DBNull.Value Then
                    drBst.Item("BstName") = drBst.Item("Baustelle")
                    bstDaten.DatensatzAktualisieren(drBst, Nothing)
                ElseIf Trim(drBst.Item("BstName").ToString).Length = 0 Then
                    drBst.Item("BstName") = drBst.Item("Baustelle")
                    bstDaten.DatensatzAktualisieren(drBst, Nothing)

                End If
            Next

            ' Fehlermeldung ab 2009R4 aufgehoben, weil Portrait und Landschaftogo variiert werden kann
            gbDatenbankKonvertiert = True

            ' The flags come from LogoWerteUebernehmen and are not reset here, so they reflect
            ' whatever that routine last set.
            If gLogoErr Then
                MsgBox("Das in der Quelldatenbank verwendete Firmenlogo konnte nicht konvertiert werden. Bitte geben Sie unter ""Bearbeiten/Firmendaten"" ein neues Logo an.")
            End If
            If gLogoFailure Then
                MsgBox("Wegen fehlender Bild-Informationen kann das gewählte Firmen-Logo in Berichten eventuell" &
                       " nicht angezeigt werden." & vbNewLine &
                       "Um mögliche Fehler auszuschließen, wird empfohlen ein anders Logo zu verwenden.", vbInformation, "Hinweis")
            End If


            ' Reached only when no step failed; an exception leaves the initial False as the
            ' result.
            NachUebernahme = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")

        End Try




    End Function

    ''' <summary>
    ''' Gives every carried-out training without an end date its start date as the end date. For
    ''' example, BeginnDat 03.05. with Durchgefuehrt 1 and no EndeDat gets EndeDat 03.05.; rows
    ''' missing BeginnDat or Durchgefuehrt stay untouched.
    ''' </summary>
    Private Sub SchulungsEndesetzen()
        Try
            Dim dbdatenigitt As DatenbankDaten = New DatenbankDaten("Schulung", Datenbank, False)

            Dim drSchulung As DataRow
            For Each drSchulung In dbdatenigitt.DatenZeilen
                If Not drSchulung.Item("BeginnDat") Is System.DBNull.Value And Not drSchulung.Item("Durchgefuehrt") Is System.DBNull.Value Then
                    ' AndAlso parses Durchgefuehrt only when EndeDat is empty. A value that does
                    ' not parse as an integer ends the loop through the catch, so later rows are
                    ' not processed.
                    If drSchulung.Item("EndeDat") Is System.DBNull.Value AndAlso Integer.Parse(drSchulung.Item("Durchgefuehrt").ToString) = 1 Then

                        drSchulung.Item("EndeDat") = drSchulung.Item("BeginnDat")
                        dbdatenigitt.DatensatzAktualisieren(drSchulung, Nothing)

                    End If
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")

        End Try
    End Sub

    ''' <summary>
    ''' Copies the company logo from the old connection into a new Logo row of Datenbank, with
    ''' LogoSkalieren set to 1. It returns True after the insert and False when the insert fails. It
    ''' also returns True when the image cannot be read, in which case no row is inserted. An empty
    ''' old Logo table leaves the function value unset, which yields False.
    ''' </summary>
    Private Function LogoWerteUebernehmen(strAltConn As System.Data.Common.DbConnection) As Boolean

        Dim dtLogo As DataTable = RohZugriff(strAltConn, "Select * from Logo", True)
        If dtLogo.Rows.Count > 0 Then
            Try
                Try
                    Dim cmdLogo As New OleDb.OleDbCommand
                    cmdLogo.CommandText = "INSERT INTO Logo (UntLogoMemo, LogoSkalieren) values (@Logo, @Skal)"
                    Dim parLogo As New OleDb.OleDbParameter
                    ' When the old logo is null, a row is still inserted, with a null logo.
                    If dtLogo.Rows(0).Item("UntLogoMemo") IsNot DBNull.Value Then
                        Dim strLogo As String = dtLogo.Rows(0).Item("UntLogoMemo").ToString
                        Try
                            Dim strPruef As String = strLogo.ToString
                            ' Text shorter than 100 characters, or starting with "LT" in any case,
                            ' is not converted. The logo is stored as null and gLogoErr is set,
                            ' but the row is still inserted.
                            If strPruef.Length < 100 Or strLogo.ToUpper.StartsWith("LT") Then
                                parLogo.Value = DBNull.Value
                                gLogoErr = True
                            Else
                                Dim bytLogo As Byte() = Funktionen.Convert_StringToByteArray(strLogo)
                                Dim imgConverter As New System.Drawing.ImageConverter
                                ' Loading the bytes as an Image checks that they hold a picture;
                                ' ConvertFrom throws for data it cannot read, which leads to the
                                ' inner catch.
                                Dim imgLogo As System.Drawing.Image = CType(imgConverter.ConvertFrom(bytLogo), System.Drawing.Image)
                                imgConverter = Nothing
                                parLogo.Value = Funktionen.Convert_ByteArrayToString_Base64(bytLogo)
                                ' The stored value is the Base64 text of the original bytes. A
                                ' pixel format whose name does not start with "Format", such as
                                ' Undefined, only sets gLogoFailure; the logo is still stored.
                                If Not imgLogo.PixelFormat.ToString.StartsWith("Format") Then gLogoFailure = True
                                imgLogo.Dispose()
                                parLogo.Value = Funktionen.Convert_ByteArrayToString_Base64(bytLogo)
                            End If
                        Catch exLogo As Exception
                            parLogo.Value = DBNull.Value
                            gLogoErr = True
                            MsgBox("Das Firmenlogo konnte nicht übernommen werden. Bitte wählen Sie nach der Konvertierung ein neues Firmenlogo.", MsgBoxStyle.Information, "Hinweis")
                            ' This Return skips the insert entirely; the outer Finally still
                            ' releases the source table.
                            Return True
                        End Try
                    Else
                        parLogo.Value = DBNull.Value
                    End If
                    parLogo.ParameterName = "@Logo"
                    Dim parSkal As New OleDb.OleDbParameter
                    parSkal.ParameterName = "@Skal"
                    parSkal.Value = 1
                    ' OLE DB binds parameters by position, not by name, so they must be added in
                    ' the order of the VALUES list: logo first, then scale.
                    cmdLogo.Parameters.Add(parLogo)
                    cmdLogo.Parameters.Add(parSkal)
                    ' The insert goes to the target database, while the source rows came from
                    ' strAltConn.
                    cmdLogo.Connection = CType(Datenbank.Connection, OleDb.OleDbConnection)
                    cmdLogo.ExecuteNonQuery()
                    LogoWerteUebernehmen = True
                Catch ex As Exception
                    gLogoErr = True
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
                    LogoWerteUebernehmen = False
                End Try
            Finally
                ' Runs on every path inside this block, including the early Return True.
                dtLogo.Clear()
                dtLogo.Dispose()
                dtLogo = Nothing
            End Try
        End If

    End Function

    ''' <summary>
    ''' Liefert die aktuelle Version
    ''' </summary>
    ''' <param name="DBName">DBName ist der Pfad der abzufragenden DB </param>
    ''' <returns>
    ''' Liefert die Versionsnummer der abzufragenden Datenbank
    ''' Über Fehler 99 wird keine Info zurückgegeben</returns>
    ''' <remarks></remarks>
    Public Function Versionabfragen(ByVal DBName As String) As Integer


        Try
            Dim rtnValue As Integer = 0

            ' -1 means the file does not exist or the query returned no table.
            If Not System.IO.File.Exists(DBName) Then Return -1

            Dim dt As New DataTable

            dt = RohZugriffmitDBName(DBName, "Select * from SysInfo", True)
            If dt Is Nothing Then Return -1
            ' Only the first two characters of Version count, so "12.3" gives 12. A value that is
            ' not numeric leaves rtnValue at 0. An empty SysInfo table, or a Version shorter than
            ' two characters, throws; the error is reported and the function then returns 0.
            Dim strVal As String = dt.Rows(0).Item("Version").ToString.Substring(0, 2)
            Integer.TryParse(strVal, rtnValue)

            Return rtnValue
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")


        End Try


    End Function
    ''' <summary>
    ''' Mehrfachzuordnungen von Baustellen müssen aufgelöst werden.
    ''' Gefährdungsbeurteilungen sind Baustellen abzukoppeln, werden aber nie als Duplikat mitkopiert
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MacheBaustellenEinzeln(strDbPath As String) As Boolean

        ' Speziallfall alle Baustellen (mit Unterstrukutr die mehr als einer Gruppe zugeordnet sind)
        ' Wird die Baustelle öfters als die Anzahk der Gruppen verwendet kopiert
        ' Die kopierten Baustellen haben dann den Namen der Baustelle mit natürlichen Zahlen
        ' am Schluss (0, 1, 2, ...)
        ' Sie werken von allen Zuordnungen mit dem gleichen Inhallt ausgestattet
        ' 
        ' Kopie ist mit  zugeordneten Gefaehrdungsbeurteilungen wird ohne (wo ist Doku ?) kopiert
        ' 
        '
        ' 25.11.2007 die neue Version


        Dim intNrBaustellen As Boolean = False
        ' AnzahlBst only tells the first assignment of a site from the later ones; intNrBaustellen
        ' is set but has no effect.
        Dim drUOrg As DataRow
        Dim tableGefsBst As DataTable
        Dim tableUOrg As DataTable
        Dim sWriter As StreamWriter = Nothing, Fs As FileStream = Nothing
        Dim AnzahlBst As Integer = 0
        Dim Bstname As String = ""
        Dim Bstnamen As New List(Of String)
        Dim dbBaust As DatenbankDaten

        Try

            Dim _dbName As String
            ' The log file is named after the database file, minus a four-character extension. For
            ' example, "Firma.mdb" gives DBL_Firma.txt in gUserDocPath. The strDbPath parameter is
            ' overwritten here.
            Dim dbname() As String = Split(Datenbank.DBNameOhnePassword, "\")
            _dbName = dbname(dbname.Length - 1)
            _dbName = _dbName.Substring(0, _dbName.Length - 4)
            strDbPath = gUserDocPath & "\" & "DBL_" & _dbName & ".txt"

            'Datei anlegen
            Fs = IO.File.Open(strDbPath, FileMode.Create, FileAccess.Write)
            ' Encoding.Default writes the log in the system's ANSI code page.
            sWriter = New StreamWriter(Fs, System.Text.Encoding.Default)

            sWriter.WriteLine("Bei der Konvertierung der Firmendatenbank wurden Baustellen, die in der Ausgangsdatenbank")
            sWriter.WriteLine("mehrfach zugeordnet waren, dupliziert.")
            sWriter.WriteLine("")
            sWriter.WriteLine("Grund: Bis zur Versionen 2009 war es möglich eine Baustelle mehreren Organisationseinheiten")
            sWriter.WriteLine("zuzuordnen. Dies ist ab der Version 2012 nicht mehr möglich.")
            sWriter.WriteLine("Um diese Zuordnungen bei der Konvertierung erhalten zu können, werden Baustellen, die in der")
            sWriter.WriteLine("Vorversion mehrfach zugeordnet waren, gemäß der Anzahl ihrer Zuordnungen in der Vorversion,")
            sWriter.WriteLine("vervielfältigt. Dabei sind alle erstellten Kopien inhaltlich gleich.")
            sWriter.WriteLine("Gefährdungsbeurteilungen, die der Baustelle vor der Konvertierung zugeordnet")
            sWriter.WriteLine("waren, werden von der Baustelle losgelöst, können aber manuell dupliziert und zugeordnet werden.")
            sWriter.WriteLine("")
            sWriter.WriteLine("Nähere Informationen erhalten Sie in der Hilfe unter 'Firmendatenbank konvertieren'.")
            sWriter.WriteLine("")

            ' Checken von !!! Baustellen
            tableUOrg = RohZugriff(Datenbank.Connection, "Select * from UOrg where UBstNr is not Null and UReihenfolge > 0", True)
            For Each drUOrg In tableUOrg.Rows

                'Baustellen mit zugeordneten Arbeitsbereichen 
                'Baustellen ohne zugeordneten Arbeitsbereich
                'Hiervon werde die ohne Arbeitsbereich gelöscht, weil ja in der Konvertierung die Arbeitsbereiche ohnehin als
                'die Baustelle deklariert werden
                Dim intBstnr As Integer = Integer.Parse(drUOrg.Item("UBstNr").ToString)


                ' More than one unit with a parent that references the same site means the site is
                ' assigned several times.
                tableGefsBst = RohZugriff(Datenbank.Connection, "Select * from UOrg where UBstNr = " & intBstnr.ToString & " and UParentNr > 0", True)

                If tableGefsBst.Rows.Count > 1 Then
                    intNrBaustellen = True
                    AnzahlBst = 0
                    Bstnamen.Clear()
                    For i As Integer = 0 To tableGefsBst.Rows.Count - 1
                        ' The first assignment keeps the original site, renamed with "(1)"
                        ' appended, and its unit gets the same name. Later assignments each
                        ' receive a copy. For example, a site "Halle" in three units becomes
                        ' "Halle(1)" plus two copies, and all three names are logged.
                        If AnzahlBst = 0 Then
                            AnzahlBst += 1
                            Dim drBst As DataRow

                            'Nummer der mehrfach vorkommenden Baustelle
                            Dim intBst As Integer = Integer.Parse(tableGefsBst.Rows(i).Item("UBstNr").ToString)
                            dbBaust = New DatenbankDaten("Baustellen", Datenbank, New KeyWerte(New DatenbankSpalte("BstId", intBst, DbType.VarNumeric)), "")
                            drBst = dbBaust.DatenZeilen.Item(0)
                            Bstname = drBst.Item("Baustelle").ToString
                            Dim _name = drBst.Item("Baustelle").ToString & "(" & "1" & ")"
                            drBst.Item("Baustelle") = _name
                            ' After this pass only the first unit still references the original
                            ' site number. When the outer loop reaches the site's other rows,
                            ' which still show the old number from the snapshot, the re-query
                            ' finds a single unit and skips them.
                            dbBaust.DatensatzAktualisieren(drBst, Nothing)

                            'Diese Arbeitsbereich für den der Fall bereits vorher beseitigt worden ist.
                            'Der Vorgänli wird hier noch als Baustelle geführt

                            'Daraus wird jetzt ein Unterorg

                            Dim dbuorg As DatenbankDaten = New DatenbankDaten("UOrg", Datenbank, New KeyWerte(New DatenbankSpalte("UOrgNr", tableGefsBst.Rows(i).Item("UOrgNr"), DbType.VarNumeric)), "")
                            Dim drZielUOrg As DataRow = dbuorg.DatenZeilen.Item(0)

                            drZielUOrg.Item("UName") = _name
                            dbuorg.DatensatzAktualisieren(drZielUOrg, Nothing)
                            Bstnamen.Add(_name)
                        Else
                            ' Jetzt kommen die Kopien
                            Dim _name As String = ""

                            ' KopiereEineBaustelle returns the new site number; the unit then
                            ' takes the value of _name as UName and points to the copy.
                            Dim iNewBstNr As Integer = KopiereEineBaustelle(Integer.Parse(tableGefsBst.Rows(i).Item("UBstNr").ToString), _name)

                            Dim intUorgnr As Integer = Integer.Parse(tableGefsBst.Rows(i).Item("UOrgNr").ToString)

                            Dim dbUorg As DatenbankDaten = New DatenbankDaten("UOrg", Datenbank, New KeyWerte(New DatenbankSpalte("UOrgNr", intUorgnr, DbType.VarNumeric)), "")
                            Dim drZielUOrg As DataRow = dbUorg.DatenZeilen.Item(0)
                            drZielUOrg.Item("UName") = _name
                            drZielUOrg.Item("UBstNr") = iNewBstNr
                            dbUorg.DatensatzAktualisieren(drZielUOrg, Nothing)

                            Bstnamen.Add(_name)

                        End If
                    Next
                    sWriter.WriteLine("Die Duplikate der Baustelle '" & Bstname & "' haben folgende Namen erhalten:")
                    For j As Integer = 0 To Bstnamen.Count - 1
                        sWriter.WriteLine("   -'" & Bstnamen(j) & "'")
                    Next
                End If
            Next

            'alle baustellen ohne Vater ausmustern
            If Not pfcSqlCmd(Datenbank.Connection, "Delete from Uorg where Utyp = 5 and UParentNr = 0") Then Throw New Exception("Fehler in Löschen der Baustellen ohne Vater bei Konvertierung")
            If intNrBaustellen = True Then

            End If


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            Return False


        Finally
            ' Closing in Finally flushes the log even when an error makes the function return
            ' False.
            If sWriter IsNot Nothing Then sWriter.Close()
            If Fs IsNot Nothing Then Fs.Close()

        End Try

        ' Reached only when no exception occurred.
        Return True


    End Function

    ''' <summary>
    ''' Löscht Baustellen, die zu löschen sind und setzt die Informationen
    ''' aus eventuell konvertirten Arbeitsbereichen so um, dass sie als 
    ''' Baustelle fungieren können. Im Allgemeinen werden die Arbeitsbereiche
    ''' der alten Versionen zu Baustellen, weil die Organisationseinheit im
    ''' Allfemeinen keinen Arbeitsbereich einer Baustelle hat
    ''' </summary>
    ''' <returns>True, wenn erfolgreich, ansonsten False</returns>
    ''' <remarks></remarks>
    Private Function BaustellenohneZuordnungimBaumlöschen() As Boolean
        ' Starts as True; a failed delete or an exception sets it to False.
        BaustellenohneZuordnungimBaumlöschen = True


        Dim intBstNr As Integer
        Try
            Dim listLöschkanditaten As New List(Of Integer)

            Dim dbUOrg As New DatenbankDaten("UOrg", Datenbank, False)
            Dim dbSLP As New DatenbankDaten("Sigeplanliste", Datenbank, False)

            Dim dbGefs As New DatenbankDaten("Gefährdungsbeurteilung", Datenbank, False)

            Dim dbPersZu As New DatenbankDaten("PersUOrg", Datenbank, False)
            Dim dbAenderung As New DatenbankDaten("AMUOrg", Datenbank, False)
            Dim dbGsUOrg As New DatenbankDaten("GSUOrg", Datenbank, False)
            Dim dbDoku As New DatenbankDaten("Dok", Datenbank, False)
            Dim dbChecklUnt As New DatenbankDaten("SubUntUOrg", Datenbank, False)

            Dim listUOrgNr As New List(Of Integer)

            For Each drUorg As DataRow In dbUOrg.DatenZeilen
                Dim bNochvorhanden As Boolean = True

                Dim iUorgNr As Integer = Integer.Parse(drUorg.Item("UOrgNr").ToString)

                If Not drUorg.Item("UBstNr") Is DBNull.Value Then
                    Dim bLeereinheit As Boolean = False
                    ' Prüfen ob Leere Einheit vorliegt
                    If drUorg.Item("UReihenfolge") Is DBNull.Value Then
                        bLeereinheit = True
                    Else
                        If Integer.Parse(drUorg.Item("UReihenfolge").ToString) = 0 Then
                            bLeereinheit = True
                        End If
                    End If

                    If bLeereinheit Then

                        intBstNr = Integer.Parse(drUorg.Item("UBstNr").ToString)

                        ' An empty unit is kept if an assessment references it, or if the
                        ' Sigeplanliste references its site.
                        dbGefs.SetWhereBedingung("UOrgNr=" & iUorgNr, "")
                        If dbGefs.AnzahlDatensätze > 0 Then bNochvorhanden = False
                        If bNochvorhanden Then
                            dbSLP.SetWhereBedingung("BstID=" & intBstNr, "")
                            If dbSLP.AnzahlDatensätze > 0 Then bNochvorhanden = False
                        End If

                        ' Prüfen ob Unterorganisationen vorhanden
                        If bNochvorhanden Then
                            ' It is also kept with more than one child, or with one child not
                            ' named "Keine weitere Unterteilung".
                            Dim dtUOrgSub As DataTable = RohZugriff(Datenbank.Connection, "Select * from UOrg where UParentNr = " & iUorgNr, True)
                            If dtUOrgSub.Rows.Count > 1 Then
                                bNochvorhanden = False
                            End If
                            If dtUOrgSub.Rows.Count = 1 Then
                                If Not Object.Equals(dtUOrgSub.Rows(0).Item("UName"), "Keine weitere Unterteilung") Then
                                    bNochvorhanden = False
                                End If

                            End If
                        End If

                        If bNochvorhanden Then
                            listLöschkanditaten.Add(iUorgNr)
                        End If


                    End If
                End If

                ' Wenn es am Ende noch ein Arbeitsbereich ist
                ' und alle Zuordnungen beseitig worden sind und

                If Integer.Parse(drUorg.Item("UTyp").ToString) = 6 Then

                    If Not String.Equals(drUorg.Item("Uname").ToString, "Keine weitere Unterteilung") Then bNochvorhanden = False

                    If bNochvorhanden Then
                        dbPersZu.SetWhereBedingung("UOrgNr=" & iUorgNr, "")
                        If dbPersZu.AnzahlDatensätze > 0 Then bNochvorhanden = False
                    End If

                    If bNochvorhanden Then
                        dbAenderung.SetWhereBedingung("UOrgNr=" & iUorgNr, "")
                        If dbAenderung.AnzahlDatensätze > 0 Then bNochvorhanden = False
                    End If


                    If bNochvorhanden Then
                        dbDoku.SetWhereBedingung(" Tabelle = 'UOrg' and ExtNr=" & iUorgNr, "")
                        If dbDoku.AnzahlDatensätze > 0 Then bNochvorhanden = False
                    End If

                    If bNochvorhanden Then
                        dbChecklUnt.SetWhereBedingung("UOrgNr=" & iUorgNr, "")
                        If dbChecklUnt.AnzahlDatensätze > 0 Then bNochvorhanden = False
                    End If

                    If bNochvorhanden Then
                        dbGsUOrg.SetWhereBedingung("UOrgNr=" & iUorgNr, "")
                        If dbGsUOrg.AnzahlDatensätze > 0 Then bNochvorhanden = False
                    End If

                    ' Prüfen ob weitere Unterorganisation vorhanden sind
                    ' Dann kann dieser Arbeitsbereich zwar verschoben werden aber auf keinen Fall gelöscht

                    Dim dtUOrgSub As DataTable = RohZugriff(Datenbank.Connection, "Select * from UOrg where UParentNr = " & iUorgNr, True)
                    If dtUOrgSub.Rows.Count > 1 Then
                        bNochvorhanden = False
                    End If
                    If dtUOrgSub.Rows.Count = 1 Then
                        If Not Object.Equals(dtUOrgSub.Rows(0).Item("UName"), "Keine weitere Unterteilung") Then
                            bNochvorhanden = False
                        End If

                    End If


                    ' Runs for every UTyp 6 row, whether it is deleted or not. UParentnr must
                    ' parse as an integer, or the exception ends the whole scan.
                    Gefnameändern(Integer.Parse(drUorg.Item("UParentnr").ToString), drUorg.Item("UName").ToString)

                    ' Hinzufügen bei der Löschkandidatenliste
                    If bNochvorhanden Then
                        ' A row can be added twice, once by each check; the second delete then
                        ' finds nothing to delete.
                        listLöschkanditaten.Add(iUorgNr)
                    End If
                End If
            Next


            ' Löschen der identifizierten Einheiten
            For Each iUorgNr As Integer In listLöschkanditaten
                ' A failed delete marks the result False but does not stop the remaining deletes.
                If Not pfcSqlCmd(Datenbank.Connection, "Delete  from UOrg where UOrgNr = " & iUorgNr) Then BaustellenohneZuordnungimBaumlöschen = False
            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            BaustellenohneZuordnungimBaumlöschen = False
        End Try

    End Function

    ''' <summary>
    ''' Renames the risk assessments of a parent unit whose Bezeichnung exactly matches the child's
    ''' name, case-sensitive, to the parent's UName. For example, under parent "Halle", an
    ''' assessment called "Lager" becomes "Halle" when Arbname is "Lager". Errors are reported and
    ''' not passed on.
    ''' </summary>
    Private Sub Gefnameändern(ParentNr As Integer, Arbname As String)

        Try
            Dim dbBst As New DatenbankDaten("Uorg", Datenbank, False)
            Dim dbGef As New DatenbankDaten("Gefährdungsbeurteilung", Datenbank, False)
            Dim sBez As DatenbankSpalte
            Dim Bezeichnung As String
            Dim BstName As String
            sBez = New DatenbankSpalte("Bezeichnung", "", DbType.String, "")

            dbBst.SetWhereBedingung("UOrgNr=" & ParentNr, "")
            ' A missing parent unit leaves all assessments unchanged.
            If dbBst.DatenZeilen.Count > 0 Then
                BstName = dbBst.DatenZeilen.Item(0).Item("UName").ToString
                dbGef.SetWhereBedingung("UOrgNr=" & ParentNr, "")

                For Each dr As DataRow In dbGef.DatenZeilen
                    Bezeichnung = dr.Item("Bezeichnung").ToString
                    If String.Equals(Bezeichnung, Arbname) Then
                        Bezeichnung = BstName
                        sBez.Wert = Bezeichnung
                        dbGef.DatensätzeAktualisieren(sBez, "GefBuNr=" & dr.Item("GefBUnr").ToString)
                    End If
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

End Module
