' Imports records from a text export into the tbl_gefstoffe table, along with linked document
' entries in the dateien table. WGisDoImport drives the flow. chkWxomwSyntax checks the file, and
' prepWxomw splits it into one string per record. The name helpers then compare record names with
' stored U_BEZ values, and askUsr lets the user cancel or choose whether stored names are imported
' again. wGisGsImport fills a new row by position from the attributes listed in wxomwAttListe,
' makes the name unique through BerechneKopierwert2 and passes the new id to wGisDocs. Most
' helpers that catch exceptions log them through clsJvErr and return an empty or default result
' instead of raising.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.IO

Public Class clsWINGIS

    ''' <summary>
    ''' Returns a status string instead of raising. It is "zu Datei" when the syntax check fails,
    ''' "Abbruch" when the user cancels, "fehler-" plus a record index when a record failed, and
    ''' "Import abgeschlossen" otherwise. No Try guards this function, so a read error reaches the
    ''' caller.
    ''' </summary>
    Public Shared Function WGisDoImport(ByVal DATVerb As DatenbankVerbindung, ByVal _impFile As String) As String
        WGisDoImport = "0"
        Dim strTrennzeichen As Integer
        Dim _iNames As Integer

        Dim _mfull As String = File.ReadAllText(_impFile.ToString)

        ' chkWxomwSyntax shows its own message boxes. A failure here skips the whole import and
        ' leaves the status at "zu Datei".
        If Not chkWxomwSyntax(_mfull) Then WGisDoImport = "zu Datei"

        If WGisDoImport = "0" Then
            '--------------------
            Dim strFiles() As String = prepWxomw(_mfull)
            Dim liIdents As New List(Of String)
            Dim liAlreadyInDB As New List(Of String)
            Dim liImportsExt As New List(Of GStoff)
            ApplyStoredCounts(ExtractGStoffe(strFiles), DATVerb)
            ' A record string without a "!...!" marker contributes no name, so this list can be
            ' shorter than strFiles.
            liIdents = ExtractNames(strFiles)
            liAlreadyInDB = FindStoredNames(liIdents, DATVerb)
            '--------------------
            _iNames = CompareStoredCount(liAlreadyInDB, liIdents)
            ' askUsr returns 0 for stop, 1 to import stored names again and 2 to skip them.
            strTrennzeichen = askUsr(_mfull, _iNames)
            If strTrennzeichen = 0 Then
                WGisDoImport = "Abbruch"
                Exit Function
            End If
            ' Any answer other than 1 or 2 keeps the default True, so stored names are imported
            ' again.
            Dim bWithDbl = True
            Select Case strTrennzeichen
                Case 1
                    bWithDbl = True
                Case 2
                    bWithDbl = False
            End Select
            '--------------------

            For i = 0 To strFiles.Count - 1
                ' Records are imported independently, so a failure does not stop the loop. A later
                ' failure overwrites the index of an earlier one in the status.
                If Not wGisGsImport(DATVerb, strFiles(i), liAlreadyInDB, bWithDbl) Then WGisDoImport = "fehler-" & i
            Next

            If WGisDoImport = "0" Then WGisDoImport = "Import abgeschlossen"
        End If
    End Function
    ''' <summary>
    ''' Takes the first "!...!" match in each record string. The pattern is greedy within one line,
    ''' so it runs from the first to the last exclamation mark on that line. All exclamation marks
    ''' are then removed and one more trailing character is cut, e.g. "!Aceton;!" becomes "Aceton;"
    ''' and then "Aceton". A bare "!!" leaves an empty string whose Substring throws; that is logged
    ''' and the names gathered so far are returned.
    ''' </summary>
    Private Shared Function ExtractNames(ByVal objContent() As String) As List(Of String)
        ExtractNames = New List(Of String)
        Try
            For i = 0 To objContent.Count - 1
                Dim reGsName As New Text.RegularExpressions.Regex("!.*!")
                Dim iCount As Integer = reGsName.Matches(objContent(i)).Count
                Dim j As Integer = 0
                If iCount > j Then
                    Dim strTemp As String = reGsName.Matches(objContent(i))(0).ToString
                    strTemp = strTemp.Replace("!", "")
                    strTemp = strTemp.Substring(0, strTemp.Length - 1)
                    ExtractNames.Add(strTemp)
                End If
            Next i
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same extraction as ExtractNames and makes one GStoff per name, starting as new, not stored,
    ''' count 0 and stat 3.
    ''' </summary>
    Private Shared Function ExtractGStoffe(ByVal objContent() As String) As List(Of GStoff)
        ExtractGStoffe = New List(Of GStoff)
        Dim clsGs As GStoff
        Try
            For i = 0 To objContent.Count - 1
                Dim reGsName As New Text.RegularExpressions.Regex("!.*!")
                Dim iCount As Integer = reGsName.Matches(objContent(i)).Count
                Dim j As Integer = 0
                If iCount > j Then
                    Dim strTemp As String = reGsName.Matches(objContent(i))(0).ToString
                    strTemp = strTemp.Replace("!", "")
                    ' Uses the same trimming as ExtractNames, so for the same input both lists
                    ' hold the same names in the same order.
                    strTemp = strTemp.Substring(0, strTemp.Length - 1)
                    clsGs = New GStoff
                    clsGs.Name = strTemp
                    clsGs.neu = True
                    clsGs.ext = False
                    clsGs.cnt = 0
                    clsGs.stat = 3
                    ExtractGStoffe.Add(clsGs)
                End If
            Next i
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
    End Function
    ''' <summary>
    ''' Returns each name from liIdents that equals at least one stored U_BEZ under a DataTable
    ''' filter. Single quotes are doubled for the filter, and an empty table gives an empty list.
    ''' </summary>
    Private Shared Function FindStoredNames(ByVal liIdents As List(Of String), ByVal DATVerb As DatenbankVerbindung) As List(Of String)
        FindStoredNames = New List(Of String)

        Dim objDbDaten As New DBDaten(DATVerb)


        Try
            ' The table is loaded once and then filtered in memory for each name, so every lookup
            ' is an exact DataTable expression comparison.
            Dim bOK = objDbDaten.HoleDaten("SELECT U_BEZ FROM tbl_gefstoffe;", True, False)
            Dim AnzahlZ As Integer = objDbDaten.Tabelle.Rows.Count
            If AnzahlZ <> 0 Then
                For i = 0 To liIdents.Count - 1
                    ' Doubling single quotes stops a name containing an apostrophe from ending the
                    ' filter literal early.
                    Dim liGsFound() As DataRow = objDbDaten.Tabelle.Select("U_BEZ = '" & liIdents(i).Replace("'", "''") & "'")
                    If liGsFound.Count > 0 Then
                        FindStoredNames.Add(liIdents(i))
                    End If
                Next i
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)

        End Try
    End Function
    ''' <summary>
    ''' For each GStoff whose Name equals at least one stored U_BEZ, sets ext to True and cnt to the
    ''' number of matching rows. It sets stat to their common ID_GEFSTOFF, or to -1 when the ids
    ''' differ. Objects without a match keep their values, and the same list is changed in place and
    ''' returned. Example: matching ids 7 and 7 give stat 7; ids 7 and 9 give -1.
    ''' </summary>
    Private Shared Function ApplyStoredCounts(ByVal objGsToffDifferent As List(Of GStoff), ByVal DATVerb As DatenbankVerbindung) As List(Of GStoff)
        Dim liFirstsFound As List(Of String) = New List(Of String)
        Dim objDbDaten As New DBDaten(DATVerb)
        Dim liAlreadyInDB As List(Of GStoff) = New List(Of GStoff)
        Try
            Dim bOK = objDbDaten.HoleDaten("SELECT ID_GEFSTOFF, U_BEZ FROM tbl_gefstoffe;", True, False)

            Dim AnzahlZ As Integer = objDbDaten.Tabelle.Rows.Count
            If AnzahlZ <> 0 Then

                For i = 0 To objGsToffDifferent.Count - 1
                    Dim liGsFound() As DataRow = objDbDaten.Tabelle.Select("U_BEZ = '" & objGsToffDifferent.Item(i).Name.Replace("'", "''") & "'")
                    If liGsFound.Count > 0 Then
                        objGsToffDifferent.Item(i).ext = True
                        objGsToffDifferent.Item(i).cnt = liGsFound.Count
                        Dim iFirst As Integer = CInt(liGsFound(0).Item("ID_GEFSTOFF"))
                        ' Stops at the first matching row whose id differs from the first one.
                        For iTs = 1 To liGsFound.Count - 1
                            If CInt(liGsFound(iTs).Item("ID_GEFSTOFF")) <> iFirst Then
                                iFirst = -1
                                Exit For
                            End If
                        Next
                        objGsToffDifferent.Item(i).stat = iFirst
                    End If
                Next i

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
        Return objGsToffDifferent
    End Function
    ''' <summary>
    ''' Counts the entries of liAlreadyInDB that occur in liGround. Returns 0 for an empty
    ''' liAlreadyInDB, -1 when the count equals liGround.Count, and otherwise the count. For
    ''' example, three names with one stored give 1, and with all three stored give -1. Exceptions
    ''' are swallowed, and the count reached so far is returned.
    ''' </summary>
    Private Shared Function CompareStoredCount(ByVal liAlreadyInDB As List(Of String), ByVal liGround As List(Of String)) As Integer

        Try

            Dim iCount = liAlreadyInDB.Count

            If iCount = 0 Then Return 0
            For i = 0 To liAlreadyInDB.Count - 1
                Dim isCnt As Boolean = liGround.Contains(liAlreadyInDB(i))
                If isCnt Then
                    CompareStoredCount += 1
                    Continue For
                End If
            Next i
            If CompareStoredCount = liGround.Count Then Return -1

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Writes one record string as a new tbl_gefstoffe row, then its document links through
    ''' wGisDocs. Returns True on success and also when the record is skipped as already stored.
    ''' Returns False only when an exception was caught and logged.
    ''' </summary>
    Public Shared Function wGisGsImport(ByVal DATVerb As DatenbankVerbindung, ByVal _gStoff As String, _liGsNamesExt As List(Of String), ByVal bWithDbl As Boolean) As Boolean
        wGisGsImport = True
        Try

            'Stofferstellung:
            Dim strKandidat As String = ""
            Dim i As Integer = 0
            Dim liAttribut As List(Of String) = New List(Of String)
            ' wxomwAttListe holds tab-separated attribute names, and each is looked up in the
            ' record as "#name:value#".
            Dim astrP() As String = Split(wxomwAttListe, vbTab)
            Dim bDouble As Boolean = False
            ' A record counts as already stored when its name, taken as ExtractNames takes it, equals a
            ' stored name.
            Dim liOwnName As List(Of String) = ExtractNames(New String() {_gStoff})
            For Each strExt In _liGsNamesExt
                If liOwnName.Contains(strExt) Then bDouble = True : Exit For
            Next
            ' When the user chose to skip stored names, a stored name ends the function here, with
            ' the result still True.
            If Not bWithDbl And bDouble Then Exit Function

            'Attribute erstellen
            For i = 0 To astrP.Count - 1
                ' The greedy pattern runs to the last "#" on the same line, and that "#" is cut
                ' after the prefix is removed. Values are appended only when found, so positions
                ' in liAttribut match wxomwAttListe only if every attribute is present. A missing
                ' one shifts later indices or raises an index error below, and the import then
                ' returns False.
                Dim regPs As New Text.RegularExpressions.Regex("#" & astrP(i) & ":.*#")
                If regPs.Matches(_gStoff).Count > 0 Then
                    Dim strT As String = regPs.Matches(_gStoff)(0).ToString
                    strT = strT.Replace("#" & astrP(i) & ":", "")
                    strT = strT.Substring(0, strT.Length - 1)
                    liAttribut.Add(strT)
                    strKandidat = strKandidat & strT & vbTab
                    strKandidat = strKandidat & chGS
                End If
            Next
            Dim LK_TYP As String
            Dim objDbDaten As New DBDaten(DATVerb)
            ' Loads the table so that NewRow carries its schema and BerechneKopierwert2 can read
            ' the name column's MaxLength.
            objDbDaten.HoleDaten("SELECT * FROM tbl_gefstoffe;", True, False)
            Dim DatZeile As DataRow = objDbDaten.Tabelle.NewRow
            Dim strAlonso As String = ""
            ' Builds nine slots joined by trennz, with no trailing separator. Each slot is c1 when
            ' "C_" plus the slot number occurs in the second attribute, and c2 otherwise. Example:
            ' "C_2 C_5" gives c2, c1, c2, c2, c1, c2, c2, c2, c2.
            For ktmp As Integer = 1 To 9
                If liAttribut(1).Contains("C_" & ktmp) Then
                    strAlonso = strAlonso & c1
                Else
                    strAlonso = strAlonso & c2
                End If
                If ktmp < 9 Then strAlonso = strAlonso & trennz
            Next
            ' Only these two exact texts map to lk1 and lk2; anything else leaves the link type
            ' empty.
            Select Case liAttribut(2)
                Case "sämtliche Grundwässer"
                    LK_TYP = lk1
                Case "ausgesuchte Grundwässer"
                    LK_TYP = lk2
                Case Else
                    LK_TYP = ""
            End Select
            ' The name goes through BerechneKopierwert2, which adds a "~N;" counter when counted
            ' variants of the name are already stored.
            DatZeile(feBEZ) = BerechneKopierwert2(objDbDaten, feBEZ, liAttribut(0), DATVerb)
            DatZeile(feNGW) = strAlonso
            DatZeile(feLKTYP) = LK_TYP
            DatZeile(feCAS) = liAttribut(3)
            DatZeile(feUN) = liAttribut(4)
            DatZeile(feADR) = liAttribut(5)
            DatZeile(feGRT) = liAttribut(6)
            DatZeile(feGRG) = liAttribut(7)
            DatZeile(feGRK) = liAttribut(8)
            DatZeile(feGRA) = liAttribut(9)
            DatZeile(feGRC) = liAttribut(10)
            ' Attribute index 11 is not written to any column.
            DatZeile(feGRN) = liAttribut(12)
            DatZeile(feGRP) = liAttribut(13)
            ' The last collected attribute decides GFL_RTF. For "#GFL.RTF:" the attribute before
            ' it is stored there; for any other value nothing is.
            Select Case liAttribut.Item(liAttribut.Count - 1)
                Case "r"
                Case "#GFL.RTF:"
                    DatZeile("GFL_RTF") = liAttribut(liAttribut.Count - 2)
            End Select
            DatZeile(feKOMP) = 1


            objDbDaten.Tabelle.Rows.Add(DatZeile)
            ' This return value is replaced by the query below.
            Dim iGStoffId = objDbDaten.Speichern("", Nothing)

            ' The new row's id is taken as the highest ID_GEFSTOFF after saving. It is read back
            ' under the column name that this query yields.
            objDbDaten.HoleDaten("SELECT MAX(ID_GEFSTOFF) FROM tbl_gefstoffe;", True, False)
            iGStoffId = objDbDaten.Tabelle.Rows(0).Item("MAX(ID_GEFSTOFF)")
            ' wGisDocs links its rows to that id, so it has to run after the save.
            wGisDocs(DATVerb, _gStoff, iGStoffId)
        Catch ex As Exception
            wGisGsImport = False
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)

        End Try

    End Function

    ''' <summary>
    ''' Returns strWert itself, or a base plus "~N;" where N is one above the highest counter stored
    ''' for that base, trimmed to the column's MaxLength. Example with MaxLength 50: "Aceton" with
    ''' no "Aceton~...;" rows gives "Aceton", and with "Aceton~1;" and "Aceton~3;" stored it gives
    ''' "Aceton~4;". A caught exception returns "".
    ''' </summary>
    Public Shared Function BerechneKopierwert2(ByVal tab As DBDaten, ByVal strKey As String, ByVal strWert As String, DATVerb As DatenbankVerbindung) As String
        BerechneKopierwert2 = ""


        Try
            Dim iHighest As Integer = 0
            Dim iTemp As Integer = 0
            Dim DbDat As New DBDaten(DATVerb)
            Dim iMaxLength As Integer = tab.Tabelle.Columns(strKey).MaxLength
            Dim strSql As String = strKey & " LIKE '" & strWert.Replace("'", "''") & "~%'"
            strSql = "SELECT * From " & tab.Tabelle.TableName & " WHERE " & strSql

            DbDat.HoleDaten(strSql, True, False)
            ' This sets the starting value. With no match for strWert plus "~" it starts at -1. If
            ' the second query then finds no counter either, the +1 below gives 0 and the base is
            ' returned unchanged. With matches it starts at 0, so the result carries at least
            ' "~1;".
            If DbDat.AnzahlZeilen = 0 Then iHighest = -1
            Dim bCompleteTryed As Boolean
            Dim strTilde As String
            ' Five characters are reserved. A longer strWert is searched by its first MaxLength-5
            ' characters, and an existing counter is not stripped.
            If strWert.Length > iMaxLength - 5 Then
                strTilde = strWert.Substring(0, iMaxLength - 5)
                bCompleteTryed = False
            Else
                bCompleteTryed = True
                strTilde = strWert
                ' For a value already ending in a counter, e.g. "Aceton~2;", the text between the
                ' last "~" and the last ";" is parsed. A positive number cuts the base back to
                ' "Aceton". Otherwise, including a TryParse failure that leaves 0, the base is
                ' kept up to and including that ";".
                Dim iFirst As Integer = strTilde.LastIndexOf("~")
                If iFirst > 0 Then
                    Dim iLast As Integer = strTilde.LastIndexOf(";")
                    BerechneKopierwert2 = strTilde.Substring(iFirst + 1, (iLast - iFirst - 1))
                    Integer.TryParse(BerechneKopierwert2, iTemp)

                    If iTemp <= 0 Then
                        strTilde = strTilde.Substring(0, iLast + 1)
                    Else
                        strTilde = strTilde.Substring(0, iFirst)
                    End If
                End If
            End If

            ' The second query fetches every stored value that starts with the base followed by
            ' "~".
            strSql = strKey & " LIKE '" & strTilde.Replace("'", "''") & "~%'"
            strSql = "SELECT * From " & tab.Tabelle.TableName & " WHERE " & strSql

            DbDat.HoleDaten(strSql, True, False)

            ' Each row's counter is read the same way, and non-numeric counters count as 0.
            For Each row As DataRow In DbDat.Tabelle.Rows
                Dim strTilde2 As String = row(strKey).ToString
                Dim iFist2 As Integer = strTilde2.LastIndexOf("~")
                Dim iLast2 As Integer = strTilde2.LastIndexOf(";")
                If iFist2 > 0 Then
                    BerechneKopierwert2 = strTilde2.Substring(iFist2 + 1, (iLast2 - iFist2 - 1))
                    Integer.TryParse(BerechneKopierwert2, iTemp)
                    If iTemp > iHighest Then
                        iHighest = iTemp
                    End If
                End If
            Next

            ' Example: a highest counter of 3 becomes 4; a start of -1 with no counters becomes 0.
            iHighest += 1

            If iHighest = 0 Then
                BerechneKopierwert2 = strTilde
                Exit Function
            End If
            ' This is the room needed for "~", the digits and ";": counter 4 needs 3 characters,
            ' counter 12 needs 4.
            Dim iToGo As Integer = (iHighest.ToString).Length + 2

            ' An unshortened value is replaced by its possibly counter-stripped base. A long value
            ' keeps its full text and is cut below.
            If bCompleteTryed Then
                strWert = strTilde
            End If

            ' Cuts the value so the value, "~", the digits and ";" fit within MaxLength. Example:
            ' MaxLength 10, "Acetonitril" and counter 1 give "Acetoni~1;".
            If strWert.Length < iMaxLength - iToGo Then
                BerechneKopierwert2 = strWert & "~" & iHighest.ToString & ";"
            Else
                BerechneKopierwert2 = strWert.Substring(0, iMaxLength - iToGo) & "~" & iHighest.ToString & ";"
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "tab.Tabelle.TableName", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
    End Function
    ''' <summary>
    ''' For each "#first...#first#" block in the record, where first is the first name in
    ''' wxomwDocListe, reads the matching occurrence of every document attribute. It then saves one
    ''' dateien row linked to _idGs in tbl_gefstoffe. An attribute with fewer matches than documents
    ''' throws here, which is logged and ends the loop; rows already saved are kept.
    ''' </summary>
    Public Shared Function wGisDocs(ByVal DATVerb As DatenbankVerbindung, ByVal _gStoff As String, ByVal _idGs As Integer) As Boolean
        'In diesem Abschnitt werden die Docs bestehender Datensätze abgeholt

        Try

            Dim strTemp As String = ""
            '-------------------------------------------
            Dim strKey As String
            Dim strTemp2 As String
            Dim astrP() As String = Split(wxomwDocListe, vbTab)
            Dim liAttribut As List(Of String) = New List(Of String)

            Dim regPs As New Text.RegularExpressions.Regex("#" & astrP(0) & ".*#" & astrP(0) & "#")
            Dim iCount As Integer = regPs.Matches(_gStoff).Count
            Dim i As Integer = 0
            If iCount > i Then

                strKey = strTemp & "#:"
                strTemp = strKey

                'Jedes vorhandene Dokument:
                For ii = 0 To regPs.Matches(_gStoff).Count - 1

                    'Jedes Attribut:
                    For iii = 0 To astrP.Count - 1
                        ' The ii-th match of each attribute is paired with the ii-th document, so
                        ' each document's attribute blocks must appear in the same order.
                        Dim regPsA As New Text.RegularExpressions.Regex("#" & astrP(iii) & ".*#" & astrP(iii) & "#")
                        strTemp2 = regPsA.Matches(_gStoff)(ii).ToString
                        ' Only the "#name:" and "~name:" markers are removed; the rest of the
                        ' match stays in the value.
                        strTemp2 = strTemp2.Replace("#" & astrP(iii) & ":", "")
                        strTemp2 = strTemp2.Replace("~" & astrP(iii) & ":", "")
                        strTemp = strTemp & strTemp2 & chGS
                        liAttribut.Add(strTemp2)
                    Next

                    'Speichern:
                    Dim objDbDaten As New DBDaten(DATVerb)
                    objDbDaten.HoleDaten("SELECT * FROM dateien;", True, False)
                    Dim DatZeile As DataRow = objDbDaten.Tabelle.NewRow
                    Dim LK_TYP As String = ""
                    ' The first attribute chooses the link type; unknown values give an empty
                    ' type.
                    Select Case liAttribut(0)
                        Case "PDF"
                            LK_TYP = "PDF"
                        Case "AP"
                            LK_TYP = "AZ_APSV"
                        Case "GS"
                            LK_TYP = "GS"
                        Case Else

                            LK_TYP = ""
                    End Select
                    If liAttribut(1).StartsWith("file:///") Then
                        DatZeile(feDATEISPEICHERUNG) = liAttribut(1)
                        DatZeile(feWINGISSEITE) = liAttribut(2)
                        DatZeile(feTEXTZUSATZ) = "Importiert aus wxomw-Datei"
                    Else
                        DatZeile(feDATEISPEICHERUNG) = GetFilepath(liAttribut(1))
                        DatZeile(feWINGISSEITE) = liAttribut(2)
                        DatZeile(feTEXTZUSATZ) = GetFilename(liAttribut(1)) & "." & GetFileExtension(liAttribut(1))
                    End If
                    DatZeile(feLINK_TYP) = LK_TYP
                    ' Records the host name of the machine running the import.
                    DatZeile("RECHNER_PC") = System.Net.Dns.GetHostName
                    DatZeile(feLINK_PK) = _idGs
                    DatZeile(feLINK_TAB) = "tbl_gefstoffe"
                    objDbDaten.Tabelle.Rows.Add(DatZeile)
                    objDbDaten.Speichern("", Nothing)

                    ' Cleared so that indices 0, 1 and 2 refer to the next document's attributes.
                    liAttribut.Clear()
                Next
            End If
            'Ende Anhang
            '-------------------------------------------
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
    End Function
    ''' <summary>
    ''' Returns the part after the last backslash, e.g. "C:\a\b.pdf" gives "b.pdf". In Visual Basic
    ''' an empty string compares equal to Nothing, so "" also returns Nothing.
    ''' </summary>
    Public Shared Function GetFilenameAndExtension(ByVal FullPath As String) As String
        Select Case FullPath
            Case Is = Nothing
                Return Nothing
            Case Else
                Dim TokenArray() As String
                TokenArray = Split(FullPath, "\")
                GetFilenameAndExtension = TokenArray(UBound(TokenArray))
        End Select
    End Function
    ''' <summary>
    ''' Drops the part after the last dot of the file name: "C:\a\b.tar.gz" gives "b.tar", and a
    ''' name with no dot gives "".
    ''' </summary>
    Public Shared Function GetFilename(ByVal FullPath As String) As String
        Select Case FullPath
            Case Is = Nothing
                Return Nothing
            Case Else
                Dim TokenArray() As String
                TokenArray = Split(FullPath, "\")
                Dim NameArray() As String = Split(TokenArray(UBound(TokenArray)), ".")
                NameArray(UBound(NameArray)) = Nothing
                ReDim Preserve NameArray(UBound(NameArray) - 1)
                GetFilename = Join(NameArray, ".")
        End Select
    End Function
    ''' <summary>
    ''' Returns everything before the last backslash: "C:\a\b.pdf" gives "C:\a", and a value without
    ''' a backslash gives "".
    ''' </summary>
    Public Shared Function GetFilepath(ByVal FullPath As String) As String
        Select Case FullPath
            Case Is = Nothing
                Return Nothing
            Case Else
                Dim TokenArray() As String
                TokenArray = Split(FullPath, "\")
                ReDim Preserve TokenArray(UBound(TokenArray) - 1)
                GetFilepath = Join(TokenArray, "\")
        End Select
    End Function
    ''' <summary>
    ''' Returns the text after the last dot of the file name, so "b.tar.gz" gives "gz". With no dot
    ''' the whole name comes back, so the note built in wGisDocs becomes ".readme" for "readme".
    ''' </summary>
    Public Shared Function GetFileExtension(ByVal FullPath As String) As String
        Select Case FullPath
            Case Is = Nothing
                Return Nothing
            Case Else
                Dim TokenArray() As String
                TokenArray = Split(FullPath, "\")
                Dim NameArray() As String = Split(TokenArray(UBound(TokenArray)), ".")
                GetFileExtension = NameArray(UBound(NameArray))
        End Select
    End Function

    ''' <summary>
    ''' Surrounding spaces are trimmed before the check.
    ''' </summary>
    Public Shared Function FileExists(ByVal FullPath As String) As Boolean
        FileExists = System.IO.File.Exists(Trim(FullPath))
    End Function
    Public Function FolderExists(ByVal FullPath As String) As Boolean
        FolderExists = System.IO.Directory.Exists(Trim(FullPath))
    End Function
    ''' <summary>
    ''' Picks the question by iStat as CompareStoredCount returns it and maps the answer to 0
    ''' (stop), 1 (import stored names again) or 2 (skip them). For -1 and 0 there is no skip
    ''' choice, so only 0 or 1 can come back. Any exception also yields 0.
    ''' </summary>
    Public Shared Function askUsr(ByVal _gsContent As String, ByVal iStat As Integer) As Integer
        askUsr = 0
        Try
            Dim reGsName As New Text.RegularExpressions.Regex("Objektname:.*\r")
            ' Group 0 is the whole match, so the text includes the "Objektname:" prefix and the
            ' carriage return. Only the first match in the file is used, and only in the question
            ' for iStat 0.
            Dim strGsName As String = reGsName.Match(_gsContent).Groups("0").ToString()
            If strGsName = "" Then strGsName = "Name nicht gefunden"

            Select Case iStat
                Case -1
                    'In Namen
                    If MsgBox("Der Stoffname ist in der Datenbank vorhanden. Fortfahren?", MsgBoxStyle.YesNo, "Dopplungsfrage") = MsgBoxResult.Yes Then
                        askUsr = 1
                    End If
                Case 0
                    'Nicht in Namen
                    If MsgBox("Der Stoffname '" & strGsName & "' ist in der Datenbank nicht vorhanden. Fortfahren?", MsgBoxStyle.OkCancel, "Dopplungsfrage") = MsgBoxResult.Ok Then
                        askUsr = 1
                    End If
                Case Else
                    'z.B. 1 für In Namen doppelt
                    Select Case MsgBox("Einige der zur Übertragung anstehenden Stoffnamen sind in der Datenbank vorhanden." & vbNewLine &
                                 "Doppelte Einträge überspringen?", MsgBoxStyle.YesNoCancel, "Dopplungsfrage")
                        Case MsgBoxResult.Yes
                            'Dopplungen überspringen:
                            askUsr = 2
                        Case MsgBoxResult.No
                            askUsr = 1
                        Case MsgBoxResult.Cancel
                            askUsr = 0
                    End Select

            End Select
        Catch ex As Exception
            askUsr = 0
        End Try
    End Function

    ''' <summary>
    ''' Both checks always run, so a file failing both shows two messages, and either failure
    ''' returns False. The content must contain a record marker and must start with "@" plus
    ''' currentVerNumSavefile or with bmpWxomwSave.
    ''' </summary>
    Public Shared Function chkWxomwSyntax(ByVal _content As String) As Boolean
        chkWxomwSyntax = True
        Try
            If Not _content.Contains("|gefStoffFreitext[") Then MsgBox("Enthält keine Gefahrstoffe", MsgBoxStyle.OkOnly) : chkWxomwSyntax = False
            If Not (_content.StartsWith("@" & currentVerNumSavefile) Or _content.StartsWith(bmpWxomwSave)) Then MsgBox("Versionsabweichung", MsgBoxStyle.OkOnly) : chkWxomwSyntax = False
        Catch ex As Exception
            chkWxomwSyntax = False
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
    End Function
    ''' <summary>
    ''' Needs at least 22 characters, because three characters at offset 19 are read outside the Try
    ''' and an error there reaches the caller. On a caught exception the result is Nothing.
    ''' </summary>
    Public Shared Function prepWxomw(ByVal _gsContent As String) As String()
        Dim strPlaceholder As String = _gsContent.Substring(19, 3)
        Try
            Dim iFirst As Integer = _gsContent.IndexOf("|gefStoffFreitext[")
            ' Starts 9 characters into the first marker, so the first element begins with
            ' "Freitext[". Splitting on the full marker below then gives one string per record.
            _gsContent = _gsContent.Substring((iFirst + 9), (_gsContent.Length - iFirst - 9))
            ' Turns the escape pairs \n and \t into real line breaks and tabs and \\ into one
            ' backslash. The regexes in this class do not match across line breaks, so these
            ' breaks bound each attribute value.
            _gsContent = _gsContent.Replace("\n", "" & vbNewLine & "")
            _gsContent = _gsContent.Replace("\t", "" & vbTab & "")
            _gsContent = _gsContent.Replace("\\", "\")

            ' Each "Datei:\" path gets bmpWxomwSave and the three characters read at offset 19
            ' inserted before its backslash.
            _gsContent = _gsContent.Replace("Datei:\", "Datei:" & bmpWxomwSave & strPlaceholder & "\")
            prepWxomw = Split(_gsContent, "|gefStoffFreitext[")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, clsJvErr.enmLogAction.PROTOKOLL_ONLY)
        End Try
    End Function

    ''' <summary>
    ''' Per-name state set by ExtractGStoffe and changed by ApplyStoredCounts.
    ''' </summary>
    Public Class GStoff
        Private _strName As String
        Private _neu As Boolean
        ''' <summary>
        ''' Becomes True once a stored row with this name is found.
        ''' </summary>
        Private _ext As Boolean
        ''' <summary>
        ''' Number of stored rows whose U_BEZ equals Name; 0 when none is found.
        ''' </summary>
        Private _iCnt As Integer
        ''' <summary>
        ''' The common ID_GEFSTOFF of those rows, or -1 when they differ.
        ''' </summary>
        Private _iStat As Integer
        Public Property Name() As String
            Get
                Return _strName
            End Get
            Set(ByVal value As String)
                _strName = value
            End Set
        End Property
        Public Property neu() As Boolean
            Get
                Return _neu
            End Get
            Set(ByVal value As Boolean)
                _neu = value
            End Set
        End Property
        Public Property ext() As Boolean
            Get
                Return _ext
            End Get
            Set(ByVal value As Boolean)
                _ext = value
            End Set
        End Property
        Public Property cnt() As Integer
            Get
                Return _iCnt
            End Get
            Set(ByVal value As Integer)
                _iCnt = value
            End Set
        End Property
        Public Property stat() As Integer
            Get
                Return _iStat
            End Get
            Set(ByVal value As Integer)
                _iStat = value
            End Set
        End Property
        Public Sub New()

        End Sub
        Public Sub New(ByVal Name As String, ByVal neu As Boolean, ByVal ext As Boolean, ByVal cnt As Integer, ByVal stat As Integer)

        End Sub
    End Class

End Class
