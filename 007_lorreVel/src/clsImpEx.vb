Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports lorreVel.clsJvErr

''' <summary>
''' Holds the import and export logic for one table at a time in Shared fields. impExSetParams fills
''' impFldLen, impFldNames and impKey for a SelectedTabNamesImp value, and the check, import, export
''' and rollback methods read those arrays afterwards. This is why the public entry points
''' (importChk, importMain, ExportMain, ImportRollback and the rollback queries) call impExSetParams
''' before anything else. Because the state is Shared, two operations on different tables that run
''' interleaved overwrite each other's field layout and connection.
''' </summary>
Public Class clsImpEx
#Region "File Import/Export"
    'Imexport Variablen für Funktionen imporUnterweisungen! 
    Private Shared impFldLen As Integer()
    ''' <summary>
    ''' Column names of the selected table, kept index-aligned with impFldLen and with the
    ''' separator-split columns of each data line in an import file. Position 0 holds the value
    ''' matched against the key column, and position 1 holds the second key value when impKey(3) is
    ''' set.
    ''' </summary>
    Private Shared impFldNames As String()
    ''' <summary>
    ''' A six-entry descriptor set by impExSetParams. (0) is the table name used in SQL, (1) the id
    ''' column, (2) the key column matched against the first file column, and (3) an optional second
    ''' key column that is empty for single-column keys. (4) is an active-column entry, empty when
    ''' the table has none, and (5) is the type text that is written into export headers and must
    ''' match in import headers.
    ''' </summary>
    Public Shared impKey() As String
    ''' <summary>
    ''' When True, importData inserts file lines whose key finds no row in the table, and logs each
    ''' insert as rollback action 1.
    ''' </summary>
    Public Shared bImpSncAdd As Boolean = False
    ''' <summary>
    ''' When True, importData also handles table rows whose key is absent from the file after all
    ''' lines are processed. Without an active column it runs a plain statement; with one it logs
    ''' rollback action 3 and runs an update.
    ''' </summary>
    Public Shared bImpSncDel As Boolean = False
    ''' <summary>
    ''' When True, importData writes the file values into rows whose key already exists, after
    ''' logging the old values as rollback action 2.
    ''' </summary>
    Public Shared bImpSncOvrwrght As Boolean = False
    Public Shared bImpSncQuitt As Boolean = False

    ''' <summary>
    ''' Placeholder that stands in for meErrTxt(13661) inside field values. ExportWriteData replaces
    ''' meErrTxt(13661) with it before writing, and importRowToArray and ImportChkToDos turn it
    ''' back, so that text survives the round trip without breaking lines or fields.
    ''' </summary>
    Private Shared impSepMask As String = meErrTxt(14674)

    ''' <summary>
    ''' Connection stored by each entry point that receives _FDB. Private helpers and the rollback
    ''' methods build their DBDaten objects from it, so one of those entry points must have run
    ''' first.
    ''' </summary>
    Private Shared impDb As DatenbankVerbindung
    ''' <summary>
    ''' Fallback folder prefix for temporary and error files, used when pfcChkFsRights reports the
    ''' import file's folder as not usable. It is placed in front of the file-name part cut from the
    ''' import path.
    ''' </summary>
    Private Shared impTmpPath As String = ""

    ''' <summary>
    ''' Table selection last passed to an entry point. It decides the rollback type value (1 for
    ''' Objekte, Eignungsuntersuchung and Eiguntersgruppe, otherwise 0).
    ''' </summary>
    Private Shared impSelTab As SelectedTabNamesImp
    ''' <summary>
    ''' Returns the export field names as one delimited string. The list is the 22 Mitarbeiter
    ''' column names from impExSetParams in the same order, with one extra name in front and two
    ''' more at the end, each followed by meErrTxt(14415).
    ''' </summary>
    Public Shared Function getImpExFldNms() As String
        Dim expString As String = ""
        Try
            Dim FieldNames = New String() {meErrTxt(14685), meErrTxt(14509, 0), meErrTxt(14514, 0), meErrTxt(14522), meErrTxt(14464), meErrTxt(14474), meErrTxt(14484), meErrTxt(14492), meErrTxt(15880), meErrTxt(14564, 0), meErrTxt(14573, 0), meErrTxt(14577), meErrTxt(14528, 0), meErrTxt(14556, 0), meErrTxt(14373), meErrTxt(14390, 0), meErrTxt(14397), meErrTxt(14338), meErrTxt(14345, 0), meErrTxt(14366), meErrTxt(14439, 0), meErrTxt(14446, 0), meErrTxt(14443, 0), meErrTxt(14451), meErrTxt(14457)}
            For Each fld As String In FieldNames
                expString = expString & fld & meErrTxt(14415)
            Next
            ' Cuts the last character to drop the separator appended after the final name; exactly
            ' one character is removed, whatever the separator's length.
            expString = expString.Substring(0, expString.Length - 1)
        Catch ex As Exception
            ' On failure the error goes through jvErr, and whatever was built so far (possibly the
            ' empty start value) is returned.
            Call jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return expString
    End Function
    'export Impex Spashgerechte Informationen -- Struktur
    Public Shared Function impExSpezAusgeben(ByVal seltab As SelectedTabNamesImp, ByVal impExPath As String) As String
        Dim _impKeyTot As String = ""
        ' Counts columns put into the meErrTxt(15219) category. If any exist, meErrTxt(14948) is
        ' added to the closing text.
        Dim impEx_FehlerCount As Integer = 0
        Dim impExText As String = _impKeyTot

        Try
            'Kopfinformationen erstellen
            impExText = meErrTxt(14413, 0) & getWwVer.Substring(0, 4) & meErrTxt(15268) & impKey.Last & meErrTxt(15254)
            'Alle Spalten durchlaufen
            For k As Integer = 0 To impFldLen.Count - 1
                ' Category text for the current column, chosen below from its length entry and its
                ' name.
                Dim _ArtName As String = ""
                ' Number of padding steps needed to make the name column 20 characters wide.
                Dim _FldLen As Integer
                ' Number of padding steps needed to make the length column 10 characters wide.
                Dim _FldText As Integer
                'Maximal Erlaubten text getrennt nach spalte ausgeben (Anzahl Zeichen)
                Select Case impFldLen(k)
                    Case Is > 1 ' Value in Spalte
                        _ArtName = meErrTxt(15118)
                    Case 1          ' Leerzeichen nötig
                        _ArtName = meErrTxt(15121)
                    Case 0      ' Long mixed und Lange Text
                        ' Among the unlimited columns, names containing any of three substrings
                        ' (compared in lower case) go into the meErrTxt(15219) category and raise
                        ' the error count. Names containing meErrTxt(15187) get one of three
                        ' texts, and all others get the long-text category.
                        If impFldNames(k).ToLower.Contains(meErrTxt(15204)) Or impFldNames(k).ToLower.Contains(meErrTxt(15200)) Or impFldNames(k).ToLower.Contains(meErrTxt(15210)) Then
                            _ArtName = meErrTxt(15219)
                            impEx_FehlerCount += 1
                        ElseIf impFldNames(k).ToLower.Contains(meErrTxt(15187)) Then
                            ' Inside the meErrTxt(15187) group, the table's type text impKey(5),
                            ' compared in lower case, takes priority over the column name's
                            ' substrings.
                            If impKey.Last.ToLower = meErrTxt(15192) Then
                                _ArtName = meErrTxt(15020)
                            ElseIf impFldNames(k).ToLower.Contains(meErrTxt(14995)) Or impFldNames(k).ToLower.Contains(meErrTxt(15001)) Or impFldNames(k).ToLower.Contains(meErrTxt(15072)) Then
                                _ArtName = meErrTxt(15093)
                            Else
                                _ArtName = meErrTxt(15102)
                            End If

                        Else
                            'lange Textspalte
                            _ArtName = meErrTxt(15068)
                        End If
                End Select
                ' Example: a 12-character name gives 20 - 12 = 8, and the loop from 0 to 8 appends
                ' nine copies of meErrTxt(14908). A name of 21 or more characters gives a negative
                ' count, so no padding is added.
                _FldLen = (20 - impFldNames(k).Length)
                ' Example: a length of 255 has three digits, so 10 - 3 = 7 and the loop adds eight
                ' fill pieces. The first category branch below reduces this by 6 because it writes
                ' a fixed text instead of the number.
                _FldText = (10 - impFldLen(k).ToString.Length)
                'spategerechte Ausgabe des Spaltennamens 
                impExText &= meErrTxt(14896) & impFldNames(k).ToString
                For j As Integer = 0 To _FldLen
                    impExText &= meErrTxt(14908)
                Next
                'Spalte der Art nach Ausgabe
                If _ArtName.Contains(meErrTxt(14906)) Then
                    ' The second column shows meErrTxt(14863), meErrTxt(14867), meErrTxt(14875)
                    ' or, for every other category, the numeric length. The match is on substrings
                    ' of the category text chosen above.
                    impExText &= meErrTxt(14863)
                    _FldText -= 6
                ElseIf _ArtName.Contains(meErrTxt(14859)) Or _ArtName.ToLower.Contains(meErrTxt(15187)) Then
                    impExText &= meErrTxt(14867)
                ElseIf _ArtName.ToLower.Contains(meErrTxt(14878)) Then
                    impExText &= meErrTxt(14875)
                Else
                    'Exportspaltenwert
                    impExText &= meErrTxt(14950) & impFldLen(k)
                End If

                ' Pads after the second column using the count from above; a negative count skips
                ' padding.
                For j As Integer = 0 To _FldText
                    impExText &= meErrTxt(14908)
                Next
                ' The category text closes each column entry, after the separator text
                ' meErrTxt(14950).
                impExText &= meErrTxt(14950) & _ArtName
            Next
            'Abschluss ergänzen
            If impEx_FehlerCount > 0 Then
                ' The extra note is added only when at least one column fell into the counted
                ' category.
                impExText &= meErrTxt(14948)
            End If
            impExText &= meErrTxt(14912)
            'Aktuelle Template Version ermitteln
            Dim strExpTpt() As String = impExGetTemplate.Split(CType(meErrTxt(13661), Char()))
            ' Starts at piece 14 and takes every second piece after that, so only part of the
            ' header is echoed. If there are fewer than 15 pieces, nothing is added.
            For c As Integer = 14 To strExpTpt.Length - 1 Step 2
                impExText &= meErrTxt(13656) & strExpTpt(c).ToString.Trim
            Next
            impExText &= meErrTxt(13478)

            'Datei erstellen und schreiben 
            Dim filenum As Integer = FreeFile()
            ' The file name is appended directly to impExPath, so the caller must pass a path
            ' ending in a folder separator or an intended name prefix.
            impExPath &= impKey.Last & meErrTxt(13565)
            ' Write failures are handled here: the file number is closed and no message is shown.
            ' The outer Catch only sees errors raised while the text is built.
            Try
                FileOpen(filenum, impExPath, OpenMode.Output)
                PrintLine(filenum, impExText)
                FileClose(filenum)
                ' OpenDoc runs only when the write actually produced the file.
                If File.Exists(impExPath) Then
                    OpenDoc(impExPath)
                End If
            Catch ex As Exception
                If filenum > 0 Then
                    FileClose(filenum)
                End If
            End Try
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        ' The text is returned even when writing the file failed.
        Return impExText
    End Function
    'Check Parameter Importarray
    Public Shared Function impExSetParams(ByVal selTab As SelectedTabNamesImp) As Boolean
        ' This flag is returned unchanged, so the result is True on every path; a setup failure
        ' shows only through jvErr.
        Dim _bDebug As Boolean = True
        Try
            impSelTab = selTab
            ' Several selections share a layout, and only their impKey differs. The pairs
            ' Baustellen/Objekte, AMVUntersuchung/Eignungsuntersuchung and
            ' Untersuchgruppe/Eiguntersgruppe have the same table name in impKey(0) and are kept
            ' apart by the rollback type value and the ImportChkToDos filter.
            Select Case impSelTab
                Case SelectedTabNamesImp.Mitarbeiter
                    ' 22 lengths for 22 Mitarbeiter columns; index 13 has length 1, and index 16
                    ' is limited to 10 characters.
                    impFldLen = New Integer() {255, 255, 255, 20, 255, 255, 0, 0, 0, 255, 255, 255, 0, 1, 0, 0, 10, 255, 0, 255, 255, 0}
                    impFldNames = New String() {meErrTxt(14509, 0), meErrTxt(14514, 0), meErrTxt(14522), meErrTxt(14464), meErrTxt(14474), meErrTxt(14484), meErrTxt(14492), meErrTxt(15880), meErrTxt(14564, 0), meErrTxt(14573, 0), meErrTxt(14577), meErrTxt(14528, 0), meErrTxt(14556, 0), meErrTxt(14373), meErrTxt(14390, 0), meErrTxt(14397), meErrTxt(14338), meErrTxt(14345, 0), meErrTxt(14366), meErrTxt(14439, 0), meErrTxt(14446, 0), meErrTxt(14443, 0)}
                    ' The key uses the first two field names as key columns, so import lines need
                    ' both of the first two columns filled. This table name is also the one
                    ' importData checks to add the second key to its lookup.
                    impKey = New String() {meErrTxt(13506, 0), meErrTxt(13515, 0), meErrTxt(14509, 0), meErrTxt(14514, 0), meErrTxt(14366), meErrTxt(13522, 0)}
                Case SelectedTabNamesImp.Nachunternehmer
                    ' Ten columns; impKey(3) is empty below, so matching uses the first column
                    ' only.
                    impFldLen = New Integer() {255, 50, 50, 50, 50, 100, 50, 50, 50, 0}
                    impFldNames = New String() {meErrTxt(13350, 0), meErrTxt(13354, 0), meErrTxt(13362, 0), meErrTxt(13374, 0), meErrTxt(13370, 0), meErrTxt(13314, 0), meErrTxt(13322, 0), meErrTxt(13334, 0), meErrTxt(13343, 0), meErrTxt(13337, 0)}
                    impKey = New String() {meErrTxt(13422, 0), meErrTxt(13425, 0), meErrTxt(13350, 0), "", meErrTxt(14366), meErrTxt(13436, 0)}
                Case SelectedTabNamesImp.Arbeitsmittel
                    ' Nine columns; index 5 allows 4 characters.
                    impFldLen = New Integer() {100, 50, 50, 100, 100, 4, 100, 255, 0}
                    impFldNames = New String() {meErrTxt(13388, 0), meErrTxt(13398, 0), meErrTxt(13404, 0), meErrTxt(14241, 0), meErrTxt(14258, 0), meErrTxt(14268, 0), meErrTxt(14210, 0), meErrTxt(14230, 0), meErrTxt(14225, 0)}
                    impKey = New String() {meErrTxt(14310, 0), meErrTxt(14316, 0), meErrTxt(13388, 0), "", meErrTxt(14366), meErrTxt(14313)}
                Case SelectedTabNamesImp.Arbeitsmittelpruefung
                    ' Six columns; the last one is the active column that importTestData checks
                    ' for an integer no higher than 3.
                    impFldLen = New Integer() {255, 8, 255, 0, 0, 0}
                    impFldNames = New String() {meErrTxt(14331, 0), meErrTxt(14286), meErrTxt(14294), meErrTxt(14300), meErrTxt(14124), meErrTxt(14366)}
                    impKey = New String() {meErrTxt(14129, 0), meErrTxt(14080), meErrTxt(14102), "", meErrTxt(14366), meErrTxt(14109)}
                Case SelectedTabNamesImp.Gefahrstoff
                    ' Twenty-two columns; two long columns allow 1064 characters each.
                    impFldLen = New Integer() {255, 255, 255, 0, 100, 0, 0, 255, 0, 255, 255, 255, 255, 255, 1064, 1064, 255, 255, 255, 255, 255, 255}
                    impFldNames = New String() {meErrTxt(14197, 0), meErrTxt(14207, 0), meErrTxt(14145, 0), meErrTxt(14164, 0), meErrTxt(14168, 0), meErrTxt(13984, 0), meErrTxt(14000, 0), meErrTxt(13956), meErrTxt(13337), meErrTxt(13961, 0), meErrTxt(13980, 0), meErrTxt(14053, 0), meErrTxt(14068, 0), meErrTxt(14022), meErrTxt(14026, 0), meErrTxt(14034, 0), meErrTxt(14042, 0), meErrTxt(13859, 0), meErrTxt(13879, 0), meErrTxt(13887, 0), meErrTxt(13828, 0), meErrTxt(13837, 0)}
                    impKey = New String() {meErrTxt(13844, 0), meErrTxt(13853, 0), meErrTxt(14197, 0), "", meErrTxt(14366), meErrTxt(13926, 0)}
                Case SelectedTabNamesImp.Unfaelle
                    ' Nineteen names. Here the names are assigned before the lengths; the order
                    ' does not matter, since both are set before any use.
                    impFldNames = New String() {meErrTxt(14509, 0), meErrTxt(14514, 0), meErrTxt(13931, 0), meErrTxt(13951, 0), meErrTxt(13890), meErrTxt(13899, 0), meErrTxt(13918, 0), meErrTxt(12706, 0), meErrTxt(12713), meErrTxt(12735), meErrTxt(12679, 0), meErrTxt(12682, 0), meErrTxt(14522), meErrTxt(14464), meErrTxt(14474), meErrTxt(14484), meErrTxt(14492), meErrTxt(14373), meErrTxt(12691, 0)}
                    ' Index 9 allows up to 100000 characters. impKey(4) is empty for this table,
                    ' so no active-column filter or deactivation applies.
                    impFldLen = New Integer() {255, 255, 0, 5, 0, 50, 50, 150, 150, 100000, 150, 50, 50, 20, 50, 50, 0, 20, 0}
                    impKey = New String() {meErrTxt(12774, 0), meErrTxt(12790, 0), meErrTxt(14509, 0), meErrTxt(14514, 0), "", meErrTxt(12799, 0)}
                Case SelectedTabNamesImp.PersSicherArb 'Personelle Sicherheitsarbeit Nachweis
                    ' Eight columns; impKey(4) here is a different text than for Mitarbeiter.
                    impFldLen = New Integer() {100, 100, 100, 100, 0, 255, 0, 0}
                    impFldNames = New String() {meErrTxt(12740, 0), meErrTxt(12751, 0), meErrTxt(12754, 0), meErrTxt(12580, 0), meErrTxt(12598, 0), meErrTxt(12603, 0), meErrTxt(12556, 0), meErrTxt(13337)}
                    impKey = New String() {meErrTxt(12573, 0), meErrTxt(12655, 0), meErrTxt(12740, 0), "", meErrTxt(12649, 0), meErrTxt(12670, 0)}
                Case SelectedTabNamesImp.Baustellen, SelectedTabNamesImp.Objekte
                    ' Thirteen columns shared by Baustellen and Objekte. Both keep impKey(4)
                    ' empty, so rows missing from the file are handled by a plain statement, not
                    ' deactivation.
                    impFldLen = New Integer() {50, 50, 50, 20, 50, 50, 50, 20, 50, 100, 0, 0, 0}
                    impFldNames = New String() {meErrTxt(12666, 0), meErrTxt(12608, 0), meErrTxt(12616), meErrTxt(12639, 0), meErrTxt(12454), meErrTxt(12449), meErrTxt(12469, 0), meErrTxt(12420, 0), meErrTxt(12427), meErrTxt(12446), meErrTxt(12514, 0), meErrTxt(12520), meErrTxt(12528)}
                    impKey = New String() {meErrTxt(12540, 0), meErrTxt(12483, 0), meErrTxt(12666, 0), "", "", meErrTxt(12540, 0)}
                    If impSelTab = SelectedTabNamesImp.Objekte Then
                        ' Objekte replaces only the type text in impKey(5), which keeps its header
                        ' check and ImportChkToDos filter separate from Baustellen.
                        impKey = New String() {meErrTxt(12540, 0), meErrTxt(12483, 0), meErrTxt(12666, 0), "", "", meErrTxt(12493)}
                    End If

                Case SelectedTabNamesImp.UnterwNachweis
                    ' Eight columns for UnterwNachweis; index 6 allows 8 characters.
                    impFldLen = New Integer() {255, 0, 0, 0, 255, 0, 8, 0}
                    impFldNames = New String() {meErrTxt(12501, 0), meErrTxt(12327, 0), meErrTxt(12330, 0), meErrTxt(12349, 0), meErrTxt(12301), meErrTxt(13337), meErrTxt(14286), meErrTxt(12307)}
                    impKey = New String() {meErrTxt(12389, 0), meErrTxt(12404, 0), meErrTxt(12358, 0), "", meErrTxt(12649, 0), meErrTxt(12360, 0)}
                Case SelectedTabNamesImp.Unterweisungen
                    ' Ten columns; most are unlimited, with 0 entries.
                    impFldLen = New Integer() {50, 50, 255, 0, 0, 0, 0, 0, 255, 0}
                    impFldNames = New String() {meErrTxt(13219, 0), meErrTxt(13229, 0), meErrTxt(13235, 0), meErrTxt(13188, 0), meErrTxt(13192, 0), meErrTxt(13214, 0), meErrTxt(13337), meErrTxt(13280, 0), meErrTxt(13302, 0), meErrTxt(12307)}
                    impKey = New String() {meErrTxt(13308, 0), meErrTxt(13249, 0), meErrTxt(13219, 0), "", meErrTxt(12649, 0), meErrTxt(13265, 0)}
                Case SelectedTabNamesImp.Qualifikationen
                    ' Seven columns; index 5 is the column importTestData checks as an active
                    ' value.
                    impFldLen = New Integer() {255, 0, 0, 0, 255, 0, 8}
                    impFldNames = New String() {meErrTxt(13088, 0), meErrTxt(12327, 0), meErrTxt(12330, 0), meErrTxt(12349, 0), meErrTxt(12301), meErrTxt(14366), meErrTxt(14286)}
                    impKey = New String() {meErrTxt(13110, 0), meErrTxt(13112, 0), meErrTxt(13088, 0), "", meErrTxt(12649, 0), meErrTxt(13057, 0)}
                Case SelectedTabNamesImp.Schulungen
                    ' Nine columns for Schulungen; the first three names are the same as for
                    ' Unterweisungen.
                    impFldLen = New Integer() {255, 50, 255, 255, 0, 0, 0, 0, 0}
                    impFldNames = New String() {meErrTxt(13219, 0), meErrTxt(13229, 0), meErrTxt(13235, 0), meErrTxt(14230, 0), meErrTxt(13073, 0), meErrTxt(13159, 0), meErrTxt(13167), meErrTxt(13337), meErrTxt(13280, 0)}
                    impKey = New String() {meErrTxt(13169, 0), meErrTxt(13126, 0), meErrTxt(13219, 0), "", meErrTxt(12649, 0), meErrTxt(13133, 0)}
                Case SelectedTabNamesImp.Schulungsorte
                    ' Nine columns; the last one is the column importData sets to 1 on insert.
                    impFldLen = New Integer() {50, 50, 50, 50, 50, 50, 50, 255, 0}
                    impFldNames = New String() {meErrTxt(13136, 0), meErrTxt(12967, 0), meErrTxt(12970, 0), meErrTxt(12977), meErrTxt(12934), meErrTxt(12943), meErrTxt(12948), meErrTxt(12301), meErrTxt(13337)}
                    impKey = New String() {meErrTxt(12954, 0), meErrTxt(13039, 0), meErrTxt(13136, 0), "", meErrTxt(12649, 0), meErrTxt(13042, 0)}
                Case SelectedTabNamesImp.AMVUntersuchung, SelectedTabNamesImp.Eignungsuntersuchung
                    ' Twelve columns shared by AMVUntersuchung and Eignungsuntersuchung.
                    impFldLen = New Integer() {100, 10, 0, 0, 0, 0, 0, 255, 255, 0, 0, 8}
                    impFldNames = New String() {meErrTxt(12996, 0), meErrTxt(12528, 0), meErrTxt(13007, 0), meErrTxt(13020, 0), meErrTxt(12845, 0), meErrTxt(12863, 0), meErrTxt(12802, 0), meErrTxt(12813, 0), meErrTxt(12301), meErrTxt(13337), meErrTxt(12818), meErrTxt(14286)}
                    impKey = New String() {meErrTxt(12902, 0), meErrTxt(12918, 0), meErrTxt(12912), "", meErrTxt(12649, 0), meErrTxt(12923, 0)}
                    If impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Then
                        ' Eignungsuntersuchung differs only in the type text.
                        impKey = New String() {meErrTxt(12902, 0), meErrTxt(12918, 0), meErrTxt(12912), "", meErrTxt(12649, 0), meErrTxt(12865, 0)}
                    End If
                Case SelectedTabNamesImp.Untersuchgruppe, SelectedTabNamesImp.Eiguntersgruppe
                    ' Five columns shared by both examination-group selections.
                    impFldLen = New Integer() {100, 100, 255, 0, 0}
                    impFldNames = New String() {meErrTxt(12888, 0), meErrTxt(11682, 0), meErrTxt(11701, 0), meErrTxt(13337), meErrTxt(12818)}
                    impKey = New String() {meErrTxt(11705, 0), meErrTxt(11657, 0), meErrTxt(12888, 0), "", meErrTxt(12649, 0), meErrTxt(11666, 0)}
                    If impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                        ' Same layout; only impKey(5) differs, plus the first two key entries are
                        ' read without the second argument to meErrTxt.
                        impKey = New String() {meErrTxt(11705), meErrTxt(11657), meErrTxt(12888, 0), "", meErrTxt(12649, 0), meErrTxt(11746, 0)}
                    End If
                Case SelectedTabNamesImp.Personaleinsatz
                    ' The same arrays and impKey as Untersuchgruppe, so ImportChkToDos applies the
                    ' same type filter to both.
                    impFldLen = New Integer() {100, 100, 255, 0, 0}
                    impFldNames = New String() {meErrTxt(12888, 0), meErrTxt(11682, 0), meErrTxt(11701, 0), meErrTxt(13337), meErrTxt(12818)}
                    impKey = New String() {meErrTxt(11705, 0), meErrTxt(11657, 0), meErrTxt(12888, 0), "", meErrTxt(12649, 0), meErrTxt(11666, 0)}
                ' These selections, and the enum values not listed at all, assign nothing. The
                ' arrays keep what the previous call loaded, and on the very first call they are
                ' still Nothing.
                Case SelectedTabNamesImp.DokumenteFirma
                Case SelectedTabNamesImp.Gefaehrdungsbeurteilung
                Case SelectedTabNamesImp.SiGePlanClassic
                Case SelectedTabNamesImp.SiGePlanAlternative
                Case SelectedTabNamesImp.Referenten
                Case SelectedTabNamesImp.MitarbeiterEinsatz
                Case SelectedTabNamesImp.Firmenstruktur
                Case SelectedTabNamesImp.Unterlagen
                Case SelectedTabNamesImp.SiGePlan
                Case SelectedTabNamesImp.Benutzer
                Case SelectedTabNamesImp.Benutzergruppe
                Case SelectedTabNamesImp.UnterlagenNeu
                Case SelectedTabNamesImp.SiGePlanDirekt
            End Select

        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return _bDebug
    End Function

    ''' <summary>
    ''' Counts the logged rollback rows for the current user, table and type, split into three
    ''' groups. It returns {adds, updates, deletes, impKey(5), impKey(4)} as strings, or Nothing if
    ''' anything throws.
    ''' </summary>
    Public Shared Function ImportRollbackChkToDos(ByVal _FDB As DatenbankVerbindung, ByVal selTab As SelectedTabNamesImp) As String()
        Dim result() As String = Nothing
        Dim iAdd As Integer = 0
        Dim iUpd As Integer = 0
        Dim iDel As Integer = 0
        Try
            Dim iType As Integer = 0
            impDb = _FDB
            Dim db As New DBDaten(impDb)
            impSelTab = selTab
            impExSetParams(selTab)
            ' Type 1 marks the second selection of each pair that shares a table (Objekte,
            ' Eignungsuntersuchung, Eiguntersgruppe), so the two selections' rollback rows do not
            ' mix.
            If selTab = SelectedTabNamesImp.Objekte Or selTab = SelectedTabNamesImp.Eignungsuntersuchung Or selTab = SelectedTabNamesImp.Eiguntersgruppe Then
                iType = 1
            End If
            ' The filter is built from the user name, table name and type by plain concatenation.
            Dim sql As String = meErrTxt(11719) & getUserName() & meErrTxt(11567) & impKey(0) & meErrTxt(11578) & iType
            db.HoleDaten(sql, True, False)
            If db.Tabelle.Rows.Count > 0 Then
                Dim tbl As DataTable = db.Tabelle
                ' Three DataTable.Select filters split the fetched rows into the three counts;
                ' each count stays 0 when no rows came back.
                iAdd = tbl.Select(meErrTxt(11533)).Count
                iUpd = tbl.Select(meErrTxt(11537)).Count
                iDel = tbl.Select(meErrTxt(11621)).Count
            End If
            ' The order matters to callers: add, update, delete counts first, then the type text
            ' and the active-column entry.
            result = New String() {iAdd.ToString, iUpd.ToString, iDel.ToString, impKey(5), impKey(4)}
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns True when at least one rollback row exists for this user, table and type. On any
    ''' error it returns False after reporting through jvErr.
    ''' </summary>
    Public Shared Function importRollbackBtnState(ByVal _FDB As DatenbankVerbindung, ByVal selTab As SelectedTabNamesImp) As Boolean
        Dim bResult As Boolean = False
        Try
            impDb = _FDB
            impSelTab = selTab
            impExSetParams(selTab)
            Dim iType As Integer = 0
            Dim db As New DBDaten(impDb)
            Dim sql As String = ""
            If selTab = SelectedTabNamesImp.Objekte Or selTab = SelectedTabNamesImp.Eignungsuntersuchung Or selTab = SelectedTabNamesImp.Eiguntersgruppe Then
                iType = 1
            End If
            sql = meErrTxt(11625) & getUserName() & meErrTxt(11601) & impKey(0) & meErrTxt(11578) & iType
            db.HoleDaten(sql, True, False)
            If db.Tabelle.Rows.Count > 0 Then
                bResult = True
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Runs one command filtered only by the user name, so it covers every table and type for that
    ''' user. There is no Try here, so database errors reach the caller.
    ''' </summary>
    Public Shared Sub ImportFlushRollbackTblByUser(ByVal _FDB As DatenbankVerbindung)
        Dim db As New DBDaten(_FDB)
        Dim sql As String = meErrTxt(11439) & getUserName() & meErrTxt(11401)
        db.pfcSqlCmd(sql, True)
    End Sub

    ''' <summary>
    ''' Uses the same command opening as ImportFlushRollbackTblByUser, narrowed to the current table
    ''' and type. importData calls it before reading data lines, so the log then holds only the
    ''' newest import of that table.
    ''' </summary>
    Private Shared Sub ImportFlushRollbackTbl()
        Dim db As New DBDaten(impDb)
        Dim iType As Integer = 0
        If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
            iType = 1
        End If
        Dim sql As String = meErrTxt(11439) & getUserName() & meErrTxt(11567) & impKey(0) & meErrTxt(11578) & iType
        db.pfcSqlCmd(sql, True)
    End Sub

    ''' <summary>
    ''' Undoes the chosen parts of the last import, always in the order inserts, updates, deletes.
    ''' Each selected step runs even when an earlier one failed, because its call is evaluated
    ''' before And combines the results. The result is True only if every selected step succeeded.
    ''' </summary>
    Public Shared Function ImportRollback(ByVal _FDB As DatenbankVerbindung, ByVal seltab As SelectedTabNamesImp, ByVal _add As Boolean, ByVal _upd As Boolean, ByVal _del As Boolean) As Boolean
        Dim bResult As Boolean = True
        Try
            impDb = _FDB
            impSelTab = seltab
            impExSetParams(seltab)
            If _add Then
                bResult = ImportRollbackNew()
            End If
            If _upd Then
                bResult = ImportRollbackUpd() And bResult
            End If
            If _del Then
                bResult = ImportRollbackDel() And bResult
            End If
        Catch ex As Exception
            ' Exceptions are not reported here; the caller gets only False.
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' For each logged insert of this user, table and type, it runs a statement on the id column
    ''' with the logged id and saves. Afterwards it runs a command filtered only by user name.
    ''' impDb, impSelTab and impKey must already be set, normally by ImportRollback.
    ''' </summary>
    Public Shared Function ImportRollbackNew() As Boolean
        Dim bResult As Boolean = True
        Dim sql As String
        Dim db As DBDaten
        Dim iType As Integer
        Try
            db = New DBDaten(impDb)
            iType = 0
            If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                iType = 1
            End If
            sql = meErrTxt(11415) & impKey(0) & meErrTxt(11466) & getUserName() & meErrTxt(11578) & iType
            db.HoleDaten(sql, True, False)
            For Each row As DataRow In db.Tabelle.Rows
                sql = meErrTxt(11482) & impKey(0) & meErrTxt(11311) & impKey(1) & meErrTxt(11319) & row(meErrTxt(11315)).ToString
                db.pfcSqlCmd(sql, False)
                db.Speichern("", Nothing)
            Next
            ' This closing command names neither table nor type, unlike the query above.
            sql = meErrTxt(11327) & getUserName() & meErrTxt(11401)
            db.pfcSqlCmd(sql, False)
            db.Speichern("", Nothing)
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Rebuilds one SQL statement per logged overwrite from the column values stored in the log and
    ''' runs it against the row with the logged id.
    ''' </summary>
    Public Shared Function ImportRollbackUpd() As Boolean
        Dim bResult As Boolean = True
        Try
            Dim sql As String
            Dim col As Integer
            ' Three connections are used: one for the log rows, one that runs the statements, and
            ' one used only for column types.
            Dim dbRb As New DBDaten(impDb)
            Dim dbUpd As New DBDaten(impDb)
            Dim dbStruct As New DBDaten(impDb)
            Dim iType As Integer = 0
            If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                iType = 1
            End If
            ' Loads the target table with the id condition meErrTxt(11384) just to read column
            ' data types for the quoting choice below.
            dbStruct.HoleDaten(meErrTxt(11369) & impKey(0) & meErrTxt(11311) & impKey(1) & meErrTxt(11384), True, False)
            sql = meErrTxt(11330) & impKey(0) & meErrTxt(11466) & getUserName() & meErrTxt(11578) & iType
            dbRb.HoleDaten(sql, True, False)
            dbUpd.HoleDaten(meErrTxt(11369) & impKey(0), True, False)
            For Each row As DataRow In dbRb.Tabelle.Rows
                ' Field values start at log column 6 because setRollbackRow writes field i into
                ' column i + 6; both methods must keep this offset in step. Example: the third
                ' Mitarbeiter field is read from column 8.
                col = 6
                sql = meErrTxt(12217) & impKey(0) & meErrTxt(12161)
                For Each fld As String In impFldNames
                    ' An empty logged value uses the meErrTxt(12271) form, regardless of the
                    ' column type.
                    If row(col).ToString <> "" Then
                        ' Two type names (the second is the one importTestData validates with
                        ' CDate) share one value form; all other types use the other form. A field
                        ' name missing from the table raises and ends the whole step with False.
                        Dim typName As String = dbStruct.Tabelle.Columns(fld).DataType.Name
                        Select Case typName
                            Case meErrTxt(12171)
                                sql = sql & fld & meErrTxt(12187) & row(col).ToString & meErrTxt(12260)
                            Case meErrTxt(12178)
                                sql = sql & fld & meErrTxt(12187) & row(col).ToString & meErrTxt(12260)
                            Case Else
                                sql = sql & fld & meErrTxt(11319) & row(col).ToString & meErrTxt(12256)
                        End Select
                    Else
                        sql = sql & fld & meErrTxt(12271)
                    End If
                    col += 1
                Next
                ' Drops the last two characters, the separator left after the final assignment.
                sql = sql.Substring(0, sql.Length - 2)
                ' The statement is limited to the logged id, with the same id-condition text used
                ' elsewhere for single-row statements.
                sql = sql & meErrTxt(11311) & impKey(1) & meErrTxt(11319) & row(meErrTxt(11315)).ToString & meErrTxt(12277)
                dbUpd.pfcSqlCmd(sql, False)
                dbUpd.Speichern("", Nothing)
            Next
            ' This closing command is filtered only by user name.
            sql = meErrTxt(12275) & getUserName() & meErrTxt(11401)
            dbRb.pfcSqlCmd(sql, False)
            dbRb.Speichern("", Nothing)
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' For each logged deletion of this user, table and type, it runs a statement that starts like
    ''' the update statements (meErrTxt(12217)) on the row with the logged id. The closing command
    ''' then uses user and type but not the table name.
    ''' </summary>
    Public Shared Function ImportRollbackDel() As Boolean
        Dim bResult As Boolean = True
        Dim sql As String
        Dim db As DBDaten
        Dim iType As Integer
        Try
            db = New DBDaten(impDb)
            iType = 0
            If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                iType = 1
            End If
            ' Reads the log rows with the meErrTxt(12077) query opening, filtered by table, user
            ' and type.
            sql = meErrTxt(12077) & impKey(0) & meErrTxt(11466) & getUserName() & meErrTxt(11578) & iType
            db.HoleDaten(sql, True, False)
            For Each row As DataRow In db.Tabelle.Rows
                sql = meErrTxt(12217) & impKey(0) & meErrTxt(12128) & impKey(1) & meErrTxt(11319) & row(meErrTxt(11315)).ToString
                db.pfcSqlCmd(sql, False)
                db.Speichern("", Nothing)
            Next
            sql = meErrTxt(12153) & getUserName() & meErrTxt(11578) & iType
            db.pfcSqlCmd(sql, False)
            db.Speichern("", Nothing)
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Validates an import file in two stages: first the header, structure and types through
    ''' importTestData, which may also rewrite the file to pad short lines. The duplicate check
    ''' importChkDbl runs only if that first stage passed.
    ''' </summary>
    Public Shared Function importChk(ByVal datei As String, ByRef Anzahl As Integer, ByVal _FDB As DatenbankVerbindung, ByVal selTab As SelectedTabNamesImp) As Boolean
        Dim bResult As Boolean = True
        Try
            impDb = _FDB
            impSelTab = selTab
            impExSetParams(selTab)
            bResult = importTestData(datei)
            If bResult Then
                bResult = importChkDbl(datei)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Runs the import without checking the file first; callers use importChk for that. importData
    ''' indexes line values by impFldNames positions, so a line with too few columns fails inside
    ''' its per-line Try and produces a message for that line only.
    ''' </summary>
    Public Shared Function importMain(ByVal datei As String, ByVal _FDB As DatenbankVerbindung, ByVal selTab As SelectedTabNamesImp) As Boolean
        Dim bResult As Boolean = True
        Try
            impDb = _FDB
            impSelTab = selTab
            impExSetParams(selTab)
            bResult = importData(datei)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Finds the position of the iNth occurrence by repeatedly searching one character past the
    ''' last hit. Example: with a separator S, "aSbSc" gives 1 for iNth = 1 and 3 for iNth = 2. If
    ''' the occurrences run out, the next search restarts at 0, and a text with none returns -1.
    ''' </summary>
    Public Shared Function nThIndexOf2(ByVal strText As String, ByVal strOfWhat As String, ByVal iNth As Integer) As Integer
        Dim result As Integer
        Try
            result = strText.IndexOf(strOfWhat)
            For i As Integer = 2 To iNth
                result = strText.IndexOf(strOfWhat, result + 1)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return result
    End Function

    Public Shared Function importChkDatDbl(ByVal arZeilen As List(Of String)) As Boolean
        Dim bResult As Boolean = True
        Try
            Dim lstDbl As New List(Of String)
            Dim lstRows As New List(Of String)
            Dim msg As String = ""
            Dim iNth As Integer
            Dim cmpText As String
            ' lstRows refers to the same list as arZeilen; no copy is made.
            lstRows = arZeilen
            If impKey(3) = "" Then
                iNth = 1
            Else
                iNth = 2
            End If
            For i As Integer = 0 To arZeilen.Count - 1
                lstDbl.Clear()
                ' A line without the needed separator makes nThIndexOf2 return -1, so Substring
                ' throws and the Catch returns False.
                lstDbl.Add(arZeilen(i).Substring(0, nThIndexOf2(arZeilen(i), meErrTxt(12277), iNth)) & meErrTxt(11955))
                For j As Integer = i + 1 To lstRows.Count - 1
                    cmpText = lstRows(j).Substring(0, nThIndexOf2(lstRows(j), meErrTxt(12277), iNth)) & meErrTxt(11955)
                    If cmpText = lstDbl(0) Then
                        lstDbl.Add(cmpText)
                    End If
                Next
                If lstDbl.Count > 1 Then
                    bResult = False
                    msg = meErrTxt(11967) & impKey(5) & meErrTxt(11986)
                    For Each dbl As String In lstDbl
                        msg = msg & dbl & meErrTxt(13661)
                    Next
                    MsgBox(msg, MsgBoxStyle.OkOnly, meErrTxt(14732))
                    bResult = False
                    Exit For
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Checks the database side of a file. It loads the table's key column or columns (only rows
    ''' passing the active filter meErrTxt(10652) when impKey(4) is set). For each file line it
    ''' reports keys that match more than one table row, since such a line could not pick a single
    ''' row to update. Only if none are found does it check the file for duplicate keys with
    ''' importChkDatDbl.
    ''' </summary>
    Public Shared Function importChkDbl(ByVal datei As String) As Boolean
        Dim bResult As Boolean = True
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Try
            Dim tbl As New DataTable
            Dim rows() As DataRow
            Dim line As String
            Dim arr() As String
            Dim lstRows As New List(Of String)
            Dim msg As String = ""
            Dim sql As String
            Dim db As New DBDaten(impDb)
            If impKey(3) = "" Then
                sql = meErrTxt(10637) & impKey(2) & meErrTxt(10645) & impKey(0)
            Else
                sql = meErrTxt(10637) & impKey(2) & meErrTxt(12256) & impKey(3) & meErrTxt(10645) & impKey(0)
            End If
            If impKey(4) <> "" Then
                sql &= meErrTxt(10652)
            End If
            db.HoleDaten(sql, True, False)
            tbl = db.Tabelle
            fs = File.Open(datei, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs, Encoding.Default)
            line = sr.ReadLine
            ' Skips the header up to the line starting with the marker meErrTxt(10728); data lines
            ' follow it. Without the marker, ReadLine eventually returns Nothing, and StartsWith
            ' throws into the Catch.
            While Not line.StartsWith(meErrTxt(10728))
                line = sr.ReadLine
            End While
            While Not sr.EndOfStream
                line = sr.ReadLine
                arr = Split(line, meErrTxt(12277))
                If impKey(3) = "" Then
                    ' Key values are placed directly into the DataTable.Select filter; a value
                    ' that breaks the filter syntax throws, and the file is rejected through the
                    ' Catch.
                    rows = tbl.Select(impFldNames(0) & meErrTxt(12187) & arr(0) & meErrTxt(11401))
                Else
                    rows = tbl.Select(impFldNames(0) & meErrTxt(12187) & arr(0) & meErrTxt(10736) & impFldNames(1) & meErrTxt(12187) & arr(1) & meErrTxt(11401))
                End If
                ' The Contains test keeps a count/key pair from being listed twice when the same
                ' key appears on several file lines.
                If rows.Count > 1 AndAlso Not msg.Contains(rows.Count & meErrTxt(10747) & arr(0)) Then
                    msg = msg & meErrTxt(13661) & rows.Count & meErrTxt(10747) & arr(0)
                End If
                ' Every data line is kept for the file-internal duplicate check.
                lstRows.Add(line)
            End While
            If msg <> "" Then
                bResult = False
                msg = meErrTxt(10695) & impKey(5) & meErrTxt(10606) & msg
                MsgBox(msg, MsgBoxStyle.OkOnly, meErrTxt(14732))
            ElseIf Not importChkDatDbl(lstRows) Then
                bResult = False
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Checks an import file line by line. It checks the header with importTestHdr, pads short
    ''' lines with ImportSpaltenAnhaengen (which may rewrite the file), and then checks each data
    ''' line: first key present, second key present when used, exact column count, active value, and
    ''' per-column types from the table schema. Messages build up with data-line numbers starting at
    ''' 1. Header errors appear in a message box; all other errors can be written to an error file.
    ''' </summary>
    Public Shared Function importTestData(ByVal datei As String) As Boolean
        Dim bResult As Boolean = True
        Dim line As String = Nothing
        Dim lineNo As Integer = 0
        Dim arr() As String
        Dim fileNum As Integer = FreeFile()
        Dim errFile As String
        Dim msg As String
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Try
            msg = importTestHdr(datei)
            ' importTestHdr returns meErrTxt(11058) on success, so any other text is a header
            ' error. On success that text stays at the start of msg, and line errors are appended
            ' after it.
            If msg <> meErrTxt(11058) Then
                bResult = False
            End If
            If bResult Then
                ' Padding runs before the checks so that short lines are not reported for their
                ' column count; lines that are too long are still reported.
                bResult = ImportSpaltenAnhaengen(datei, impFldLen.Length)
            End If
            If bResult Then
                fs = File.Open(datei, FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs, Encoding.Default)
                line = sr.ReadLine
                While Not line.StartsWith(meErrTxt(10728))
                    line = sr.ReadLine
                End While
                While Not sr.EndOfStream
                    line = sr.ReadLine
                    lineNo += 1
                    arr = Split(line, meErrTxt(12277))
                    ' In VB comparing a String to Nothing with = is also True for an empty string,
                    ' so an empty or blank first column is reported. After the first failing line,
                    ' bResult stays False, so only this first-column check keeps running for later
                    ' lines.
                    If arr(0) = Nothing Or String.Equals(Trim(arr(0)), "") Then
                        msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(11014)
                        bResult = False
                    End If
                    ' A second key value is required only for layouts with impKey(3) set, such as
                    ' Mitarbeiter and Unfaelle.
                    If bResult AndAlso impKey(3) <> "" AndAlso (arr(1) = Nothing Or String.Equals(arr(1), "")) Then
                        msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(11111)
                        bResult = False
                    End If
                    If bResult Then
                        ' The column count must match exactly. Example: Mitarbeiter expects 22, so
                        ' a line that still has 23 pieces after padding is reported.
                        If impFldLen.Length <> arr.Length Then
                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(11076) & impFldLen.Length.ToString & meErrTxt(11099) & arr.Length.ToString
                            bResult = False
                        Else
                            Dim dbStruct As DBDaten
                            ' Searches from the last column backwards for the column named
                            ' meErrTxt(14366) and checks only the first one found. The value must
                            ' parse as an integer no greater than 3; an empty value is reported
                            ' once, and negative numbers pass.
                            If impKey(4) <> "" Then
                                For i As Integer = impFldNames.Length - 1 To 0 Step -1
                                    If impFldNames(i) = meErrTxt(14366) Then
                                        If arr(i) = Nothing Then
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(10939)
                                            bResult = False
                                            Exit For
                                        End If
                                        Dim iAktiv As Integer
                                        ' When TryParse fails, iAktiv becomes 0, so the range
                                        ' check below adds no second message.
                                        If Not Integer.TryParse(arr(i), iAktiv) Then
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(10939)
                                            bResult = False
                                        End If
                                        If iAktiv > 3 Then
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(10939)
                                            bResult = False
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                            ' The schema query runs again for every data line, each time with a
                            ' new DBDaten.
                            dbStruct = New DBDaten(impDb)
                            dbStruct.HoleDaten(meErrTxt(11369) & impKey(0) & meErrTxt(11311) & impKey(1) & meErrTxt(11384), True, False)
                            For i As Integer = 0 To arr.Count - 1
                                ' A field name that is not a table column returns Nothing here, so
                                ' the line throws and the whole check ends in the outer Catch with
                                ' False.
                                Dim typName As String = dbStruct.Tabelle.Columns(impFldNames(i)).DataType.Name
                                Select Case typName
                                    Case meErrTxt(10994)
                                        Dim iTest As Integer
                                        ' Empty integer values are allowed; only non-empty text
                                        ' that fails Integer.TryParse is reported.
                                        If arr(i) <> Nothing AndAlso Not Integer.TryParse(arr(i), iTest) Then
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(11001)
                                            bResult = False
                                        End If
                                    Case meErrTxt(12171)
                                        ' Values longer than the configured length for this column
                                        ' are reported, not truncated; truncation happens only
                                        ' later, in importTrimDSLength during the import.
                                        If arr(i).Length > impFldLen(i) Then
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(10962)
                                            bResult = False
                                        End If
                                    Case meErrTxt(12178)
                                        ' CDate follows the current culture's date rules; an empty
                                        ' value is accepted.
                                        Try
                                            If arr(i) <> Nothing Then
                                                Dim dTest As Date = CDate(arr(i))
                                            End If
                                        Catch ex As Exception
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(10808)
                                            bResult = False
                                        End Try
                                    Case meErrTxt(11004)
                                        ' Besides empty, only the two texts meErrTxt(10825) and
                                        ' meErrTxt(14835, 0) are accepted for this column type.
                                        If arr(i) <> Nothing AndAlso Not (String.Equals(arr(i), meErrTxt(10825)) Or String.Equals(arr(i), meErrTxt(14835, 0))) Then
                                            msg = msg & meErrTxt(11057) & lineNo.ToString & meErrTxt(10933) & (i + 1).ToString & meErrTxt(10839)
                                            bResult = False
                                        End If
                                End Select
                            Next
                        End If
                    End If
                End While
            End If
            If Not bResult Then
                ' Messages that start with either header-error text are shown directly; anything
                ' else is offered as an error file.
                If msg.StartsWith(meErrTxt(9644)) Or msg.StartsWith(meErrTxt(9618)) Then
                    MsgBox(msg, MsgBoxStyle.OkOnly, meErrTxt(14732))
                Else
                    ' The error file goes next to the import file when that folder passes
                    ' pfcChkFsRights, otherwise under impTmpPath. In both cases the name is the
                    ' import file name cut before its last meErrTxt(9671), followed by
                    ' meErrTxt(9669).
                    If pfcChkFsRights(datei.Substring(0, datei.LastIndexOf(meErrTxt(16085)))) Then
                        errFile = datei.Substring(0, datei.LastIndexOf(meErrTxt(9671))) & meErrTxt(9669)
                    Else
                        errFile = impTmpPath & datei.Substring(datei.LastIndexOf(meErrTxt(16085)), datei.LastIndexOf(meErrTxt(9671)) - datei.LastIndexOf(meErrTxt(16085))) & meErrTxt(9669)
                    End If
                    ' OK writes and opens the error file; Cancel discards the messages.
                    If MsgBox(meErrTxt(9674) & errFile & meErrTxt(9484), MsgBoxStyle.OkCancel, meErrTxt(14732)) = MsgBoxResult.Ok Then
                        Try
                            FileOpen(fileNum, errFile, OpenMode.Output)
                            PrintLine(fileNum, msg)
                            FileClose(fileNum)
                            If File.Exists(errFile) Then
                                OpenDoc(errFile)
                            End If
                        Catch ex As Exception
                            If fileNum > 0 Then
                                FileClose(fileNum)
                            End If
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Returns meErrTxt(11058) when the header fits, otherwise an error text. Four marker texts
    ''' must each begin some line. The line containing meErrTxt(9597) must carry the running major
    ''' version as two digits at positions 10 and 11 and be at least 14 characters long. The next
    ''' non-empty line, from position 6 on, must start with impKey(5).
    ''' </summary>
    Public Shared Function importTestHdr(ByVal Dateiname As String) As String
        Dim iVer As Integer
        Dim bResult As Boolean = True
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Dim msg As String = meErrTxt(11058)
        Try
            fs = File.Open(Dateiname, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs, Encoding.Default)
            Dim line As String = sr.ReadLine
            Dim fileType As String
            Dim hdr(3) As String
            hdr(0) = meErrTxt(9582)
            hdr(1) = meErrTxt(9597)
            hdr(2) = meErrTxt(9536)
            hdr(3) = meErrTxt(10728)
            For i As Integer = 0 To hdr.Count - 1
                ' StreamReader buffers ahead, so resetting BaseStream.Position alone is not
                ' enough; DiscardBufferedData must follow, or the next ReadLine would return
                ' buffered text from the old position.
                sr.BaseStream.Position = 0
                sr.DiscardBufferedData()
                ' EndOfStream is tested right after each read, so a marker that stands on the very
                ' last line of the file is reported as missing.
                While Not line.StartsWith(hdr(i))
                    line = sr.ReadLine
                    If sr.EndOfStream Then
                        msg = meErrTxt(9618)
                        bResult = False
                        Exit For
                    End If
                End While
            Next
            If bResult Then
                sr.BaseStream.Position = 0
                sr.DiscardBufferedData()
                ' Finds the version line again from the top; And evaluates both conditions.
                While Not line.Contains(meErrTxt(9597)) And Not sr.EndOfStream
                    line = sr.ReadLine
                End While
                ' Example: a version line whose characters at indexes 10 and 11 read as the number
                ' 7 gives iVer = 7. A line of 10 characters or fewer leaves iVer at 0 with bResult
                ' still True, and the length test below then reports it.
                If line.Length > 10 Then
                    bResult = Integer.TryParse(line.Substring(10, 2), iVer)
                    If Not bResult Then
                        iVer = 0
                    End If
                End If
                ' Lines shorter than 14 characters get one message and a major-version mismatch
                ' gets another; both include the running major.minor version.
                If bResult AndAlso line.Length < 14 Then
                    msg = meErrTxt(9547) & My.Application.Info.Version.Major & meErrTxt(9671) & My.Application.Info.Version.Minor & meErrTxt(9344)
                    bResult = False
                End If
                If bResult AndAlso line.Length >= 14 AndAlso iVer <> My.Application.Info.Version.Major Then
                    msg = meErrTxt(9547) & My.Application.Info.Version.Major & meErrTxt(9671) & My.Application.Info.Version.Minor & meErrTxt(9371)
                    bResult = False
                End If
                If bResult Then
                    ' Moves past blank lines to the type line that follows the version line.
                    line = sr.ReadLine
                    While line = ""
                        line = sr.ReadLine
                    End While
                    ' At least 7 characters are needed so that Substring(6) yields a type text.
                    If line.Length < 7 Then
                        msg = meErrTxt(9459)
                        bResult = False
                    End If
                End If
            End If
            If bResult Then
                ' StartsWith lets the type line carry extra text after impKey(5).
                fileType = line.Substring(6, line.Length - 6)
                If Not fileType.StartsWith(impKey(5)) Then
                    bResult = False
                End If
                If Not bResult Then
                    msg = meErrTxt(9260) & fileType & meErrTxt(9232)
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            ' The exception text is not the success text, so callers treat the file as failed.
            msg = meErrTxt(9280)
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return msg
    End Function

    ''' <summary>
    ''' Records rollback rows for a file before any changes are made, using the sync flags to choose
    ''' action 1 (add), 2 (overwrite) or 3. Table, id, key and active columns come from the keys
    ''' parameter rather than impKey, but the copy loop below uses impFldNames.Count.
    ''' </summary>
    Public Shared Function importDataSetRollback(ByVal datei As String, ByVal fldLen() As Integer, ByVal colNames() As String, ByVal keys() As String) As Boolean
        Dim bResult As Boolean = True
        Dim dbLookup As New DBDaten(impDb)
        Dim dbRollback As New DBDaten(impDb)
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Dim row As DataRow
        Dim line As String
        Dim arr() As String
        Dim sql As String
        Dim tblName As String
        Dim idFld As String
        Dim keyFld As String
        Dim aktivFld As String
        Dim iAktion As Integer = 0
        tblName = keys(0)
        idFld = keys(1)
        keyFld = keys(2)
        aktivFld = keys(4)
        ' The file is opened before the Try, so an open failure reaches the caller directly.
        fs = File.Open(datei, FileMode.Open, FileAccess.Read)
        sr = New StreamReader(fs, Encoding.Default)
        Try
            line = sr.ReadLine
            While Not line.StartsWith(meErrTxt(10728))
                line = sr.ReadLine
            End While
            ' Loads the rollback table with meErrTxt(9304) to get a schema for new log rows.
            dbRollback.HoleDaten(meErrTxt(9304), True, False)
            While Not sr.EndOfStream
                line = sr.ReadLine
                arr = importRowToArray(fldLen, line)
                iAktion = 0
                If arr IsNot Nothing Then
                    With dbLookup
                        If aktivFld = "" Then
                            sql = meErrTxt(10114) & tblName & meErrTxt(11311) & keyFld & meErrTxt(12187) & arr(0) & meErrTxt(11401)
                        Else
                            sql = meErrTxt(10114) & tblName & meErrTxt(11311) & keys(2) & meErrTxt(12187) & arr(0) & meErrTxt(10736) & keys(3) & meErrTxt(12187) & arr(1) & meErrTxt(11401)
                        End If
                        If aktivFld <> "" Then
                            sql &= meErrTxt(10133)
                        End If
                        .HoleDaten(sql, True, False)
                        ' No match plus the add flag gives 1; a match plus the overwrite flag
                        ' gives 2. The delete check below can replace either with 3.
                        If .AnzahlZeilen = 0 Then
                            If bImpSncAdd Then
                                iAktion = 1
                            End If
                        ElseIf bImpSncOvrwrght Then
                            iAktion = 2
                        End If
                        ' With the delete flag and a match, a second query uses the first match's
                        ' key value; if it returns no rows, the action becomes 3.
                        If bImpSncDel AndAlso .AnzahlZeilen > 0 Then
                            sql = meErrTxt(11369) & tblName & meErrTxt(10211) & keyFld & meErrTxt(10216) & dbLookup.Tabelle.Rows(0)(keyFld).ToString & meErrTxt(11401)
                            .HoleDaten(sql, True, False)
                            If .AnzahlZeilen = 0 Then
                                iAktion = 3
                            End If
                        End If
                        ' Only lines with a chosen action create a log row, and each one is saved
                        ' at once.
                        If iAktion > 0 Then
                            row = dbRollback.Tabelle.NewRow
                            row(meErrTxt(10226)) = iAktion
                            row(meErrTxt(10234)) = getUserName()
                            row(meErrTxt(10180)) = tblName
                            row(meErrTxt(11315)) = dbLookup.Tabelle.Rows(0)(idFld)
                            For i As Integer = 1 To impFldNames.Count - 1
                                row(i + 3) = dbLookup.Tabelle.Rows(0)(colNames(i))
                            Next
                            dbRollback.Tabelle.Rows.Add(row)
                            dbRollback.Speichern("", Nothing)
                        End If
                    End With
                End If
            End While
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Appends one log row: the action (importData passes 1 for inserts and 2 for overwrites), the
    ''' user name, the table name from impKey(0), the type and the id. The values of impFldNames
    ''' follow from column 6 onward. Example: Mitarbeiter fills columns 6 to 27, so the log table
    ''' needs at least 6 + impFldNames.Count columns. ImportRollbackUpd reads the values back from
    ''' the same offset.
    ''' </summary>
    Public Shared Sub setRollbackRow(ByVal rw As DataRow, ByVal Aktion As Integer, ByVal id As Integer, Optional ByVal _Type As Integer = 0)
        Dim db As New DBDaten(impDb)
        Try
            ' meErrTxt(10189) loads the log table so NewRow gets its schema; the row is saved
            ' right away.
            db.HoleDaten(meErrTxt(10189), True, False)
            Dim row As DataRow = db.Tabelle.NewRow
            row(meErrTxt(10226)) = Aktion
            row(meErrTxt(10234)) = getUserName()
            row(meErrTxt(10180)) = impKey(0).ToString
            row(meErrTxt(10039)) = _Type
            row(meErrTxt(11315)) = id
            For i As Integer = 0 To impFldNames.Count - 1
                ' rw is read by column name, so it must be a row of the target table that has
                ' every name in impFldNames.
                row(i + 6) = rw(impFldNames(i))
            Next
            db.Tabelle.Rows.Add(row)
            db.Speichern("", Nothing)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
    End Sub

    ''' <summary>
    ''' Logs action 3 for every active row whose key fits sqlIn, the key list from importData. It
    ''' stores only id, user, table and type, with no field values. importData calls it before
    ''' running its deactivation statement so that the rows can still be found.
    ''' </summary>
    Public Shared Sub setRollbackRowDel(ByVal sqlIn As String)
        Dim dbRb As New DBDaten(impDb)
        Dim dbSel As New DBDaten(impDb)
        Dim row As DataRow
        Dim sql As String
        Dim iType As Integer = 0
        Try
            If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                iType = 1
            End If
            ' Selects the id column using the same key-list condition meErrTxt(10033) that
            ' importData uses for the statement that follows.
            sql = meErrTxt(10637) & impKey(1) & meErrTxt(10645) & impKey(0) & meErrTxt(11311) & impKey(2) & meErrTxt(10033) & sqlIn & meErrTxt(9991)
            If impKey(4) <> "" Then
                sql &= meErrTxt(10133)
            End If
            dbSel.HoleDaten(sql, True, False)
            If dbSel.Tabelle.Rows.Count > 0 Then
                dbRb.HoleDaten(meErrTxt(10189), True, False)
                For Each dr As DataRow In dbSel.Tabelle.Rows
                    row = dbRb.Tabelle.NewRow
                    ' Action 3 is the deletion code that ImportRollbackDel reads back.
                    row(meErrTxt(10226)) = 3
                    row(meErrTxt(10234)) = getUserName()
                    row(meErrTxt(10180)) = impKey(0).ToString
                    row(meErrTxt(10039)) = iType
                    ' The id is converted with CInt, so the id column must hold an integer value.
                    row(meErrTxt(11315)) = CInt(dr(impKey(1)))
                    dbRb.Tabelle.Rows.Add(row)
                    dbRb.Speichern("", Nothing)
                Next
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
    End Sub

    ''' <summary>
    ''' Applies an import file to the current table. It first clears this table's rollback log, then
    ''' handles each data line by its key: a match plus overwrite logs the old row and updates it,
    ''' and no match plus add inserts a row and logs it. Afterwards it optionally handles table rows
    ''' whose keys are absent from the file, then shows the summary. All choices depend on the
    ''' Shared sync flags and on the layout set by impExSetParams.
    ''' </summary>
    Public Shared Function importData(ByVal datei As String) As Boolean
        Dim iAdd As Integer
        Dim iUpd As Integer
        Dim iDel As Integer
        Dim keyList As String = Nothing
        Dim bResult As Boolean = True
        Dim db As New DBDaten(impDb)
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Dim row As DataRow
        Dim line As String
        Dim arr() As String
        Dim sql As String
        Dim tblName As String = impKey(0)
        Dim idFld As String = impKey(1)
        Dim keyFld As String = impKey(2)
        Dim aktivFld As String
        aktivFld = impKey(4)
        ' The file is opened before the Try, so an open failure reaches the caller.
        fs = File.Open(datei, FileMode.Open, FileAccess.Read)
        sr = New StreamReader(fs, Encoding.Default)
        Try
            line = sr.ReadLine
            While Not line.StartsWith(meErrTxt(10728))
                line = sr.ReadLine
            End While
            ' The log is cleared only after the header has been skipped successfully and before
            ' any row changes, so a rollback always refers to this run.
            ImportFlushRollbackTbl()
            While Not sr.EndOfStream
                line = sr.ReadLine
                arr = importRowToArray(impFldLen, line)
                If arr IsNot Nothing Then
                    Try
                        ' The key joins the list before its lookup, so keys of lines that later
                        ' fail still count as present for the deletion step.
                        keyList = keyList & meErrTxt(11401) & arr(0) & meErrTxt(9989)
                        With db
                            sql = meErrTxt(10114) & tblName & meErrTxt(11311) & keyFld & meErrTxt(12187) & arr(0) & meErrTxt(11401)
                            ' Only the table named by meErrTxt(13506, 0) (the Mitarbeiter table)
                            ' adds the second key column to the lookup here.
                            If tblName = meErrTxt(13506, 0) Then
                                sql = sql & meErrTxt(9984) & arr(1) & meErrTxt(11401)
                            End If
                            If aktivFld <> "" Then
                                sql &= meErrTxt(10133)
                            End If
                            .HoleDaten(sql, True, False)
                            If .AnzahlZeilen > 0 Then
                                If bImpSncOvrwrght Then
                                    ' The old values are logged before any column is changed; if
                                    ' the logging ran after the loop, the log would hold the new
                                    ' values and a rollback would change nothing.
                                    row = .Tabelle.Rows(0)
                                    If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                                        setRollbackRow(row, 2, CInt(.Tabelle.Rows(0)(0)), 1)
                                    Else
                                        setRollbackRow(row, 2, CInt(.Tabelle.Rows(0)(0)), 0)
                                    End If
                                    ' Starts at 1 because column 0 is the key, which already
                                    ' matches.
                                    For i As Integer = 1 To impFldNames.Length - 1
                                        ' Empty file values become 0 for the two numeric-type
                                        ' prefixes and leave date columns and all other columns
                                        ' unchanged, so an empty cell never clears text. Example:
                                        ' an empty cell in an integer column stores 0.
                                        If db.Tabelle.Rows(0).Table.Columns(impFldNames(i)).DataType.Name.StartsWith(meErrTxt(10001)) Then
                                            If arr(i) = "" Then
                                                .Tabelle.Rows(0)(impFldNames(i)) = 0
                                            Else
                                                .Tabelle.Rows(0)(impFldNames(i)) = arr(i)
                                            End If
                                        ElseIf db.Tabelle.Rows(0).Table.Columns(impFldNames(i)).DataType.Name.StartsWith(meErrTxt(11004)) Then
                                            If arr(i) = "" Then
                                                .Tabelle.Rows(0)(impFldNames(i)) = 0
                                            Else
                                                .Tabelle.Rows(0)(impFldNames(i)) = arr(i)
                                            End If
                                        ElseIf db.Tabelle.Rows(0).Table.Columns(impFldNames(i)).DataType.Name.StartsWith(meErrTxt(12178)) Then
                                            If arr(i) <> "" Then
                                                .Tabelle.Rows(0)(impFldNames(i)) = arr(i)
                                            End If
                                        ElseIf arr(i) <> "" Then
                                            .Tabelle.Rows(0)(impFldNames(i)) = arr(i)
                                        End If
                                    Next
                                    .Speichern("", Nothing)
                                    iUpd += 1
                                End If
                            ElseIf bImpSncAdd Then
                                ' Loads with the id condition meErrTxt(11384) just to get a table
                                ' to create the new row from.
                                sql = meErrTxt(11369) & tblName & meErrTxt(11311) & idFld & meErrTxt(11384)
                                .HoleDaten(sql, True, False)
                                row = .Tabelle.NewRow
                                ' Empty values are left out, so those columns keep their database
                                ' defaults.
                                For i As Integer = 0 To impFldNames.Length - 1
                                    If arr(i) <> "" Then
                                        row(impFldNames(i)) = arr(i)
                                    End If
                                Next
                                ' Tables with an active column always get meErrTxt(13337) set to
                                ' 1, overriding any file value.
                                If aktivFld <> "" Then
                                    row(meErrTxt(13337)) = 1
                                End If
                                .Tabelle.Rows.Add(row)
                                .Speichern("", Nothing)
                                ' The logged id is read from column 0 of the table's first row
                                ' after saving.
                                If impSelTab = SelectedTabNamesImp.Objekte Or impSelTab = SelectedTabNamesImp.Eignungsuntersuchung Or impSelTab = SelectedTabNamesImp.Eiguntersgruppe Then
                                    setRollbackRow(row, 1, CInt(.Tabelle.Rows(0)(0)), 1)
                                Else
                                    setRollbackRow(row, 1, CInt(.Tabelle.Rows(0)(0)), 0)
                                End If
                                iAdd += 1
                            End If
                        End With
                    Catch ex As Exception
                        ' A failing line shows its text in a message, and processing continues
                        ' with the next line.
                        MsgBox(meErrTxt(10013) & line & meErrTxt(10081), MsgBoxStyle.OkOnly)
                    End Try
                End If
            End While
            ' Runs only with the delete flag and at least one data line.
            If bImpSncDel AndAlso keyList IsNot Nothing Then
                ' Removes the final character, the one added after the last key.
                keyList = keyList.Substring(0, keyList.Length - 1)
                sql = meErrTxt(10637) & keyFld & meErrTxt(10645) & tblName & meErrTxt(10211) & keyFld & meErrTxt(10076) & keyList & meErrTxt(9991)
                If aktivFld <> "" Then
                    sql &= meErrTxt(10133)
                End If
                db.HoleDaten(sql, True, False)
                ' iDel is taken from a count query with meErrTxt(10076) before the change runs, so
                ' the summary shows the rows found, not the rows changed.
                iDel = db.Tabelle.Rows.Count
                ' Without an active column a direct statement runs and no rollback rows are
                ' logged. With one, the affected rows are logged first through setRollbackRowDel,
                ' then an update statement runs.
                If aktivFld = "" Then
                    sql = meErrTxt(11482) & tblName & meErrTxt(11311) & keyFld & meErrTxt(10033) & keyList & meErrTxt(9991)
                    db.pfcSqlCmd(sql, False)
                Else
                    setRollbackRowDel(keyList)
                    sql = meErrTxt(12217) & tblName & meErrTxt(9891) & keyFld & meErrTxt(10033) & keyList & meErrTxt(9991)
                    db.pfcSqlCmd(sql, False)
                End If
            End If
            ' The summary appears even when some lines failed.
            ImportFinalMsg(iUpd, iAdd, iDel)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Turns one data line into field values. It removes every meErrTxt(11401), restores masked
    ''' separators, splits on meErrTxt(12277) and truncates each value to its length. It returns
    ''' Nothing on failure, and the caller then skips the line.
    ''' </summary>
    Public Shared Function importRowToArray(ByVal fldLen() As Integer, ByVal txtRow As String) As String()
        Dim result() As String
        Try
            Dim sep As String = meErrTxt(12277)
            txtRow = Replace(txtRow, meErrTxt(11401), Nothing)
            ' Unmasking comes before the split because the masked text stands for meErrTxt(13661),
            ' not for the field separator.
            txtRow = Replace(txtRow, impSepMask, meErrTxt(13661))
            result = Split(txtRow, sep)
            result = importTrimDSLength(fldLen, result)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            result = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Prepares a preview of an import without changing anything. It reads the file's type text
    ''' from the header line starting with meErrTxt(9536), counts the data lines, collects their
    ''' keys and runs two count queries on the table with different key-list conditions. It returns
    ''' {count1, lines, count2, file type, active-column entry}, or Nothing on error. It uses impDb
    ''' and impKey without setting them, so an entry point must have prepared both.
    ''' </summary>
    Public Shared Function ImportChkToDos(ByVal datei As String) As String()
        Dim keyList As String = Nothing
        Dim lineCnt As Integer
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Dim result() As String
        Try
            Dim db As New DBDaten(impDb)
            Dim fileType As String = ""
            Dim sep As String = meErrTxt(12277)
            fs = File.Open(datei, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs, Encoding.Default)
            Dim line As String
            Dim arr() As String
            Dim sql1 As String
            Dim sql2 As String
            Dim iCnt1 As Integer
            Dim iCnt2 As Integer
            Dim tblName As String = impKey(0)
            Dim keyFld As String = impKey(2)
            Dim aktivFld As String = impKey(4)
            line = sr.ReadLine
            While Not line.StartsWith(meErrTxt(9536))
                line = sr.ReadLine
            End While
            ' The type text is the header line with the marker and every field separator removed.
            fileType = line.Replace(meErrTxt(9536), "")
            fileType = fileType.Replace(meErrTxt(12277), "")
            sr.BaseStream.Position = 0
            sr.DiscardBufferedData()
            While Not line.StartsWith(meErrTxt(10728))
                line = sr.ReadLine
            End While
            While Not sr.EndOfStream
                lineCnt += 1
                line = sr.ReadLine
                line = Replace(line, meErrTxt(11401), Nothing)
                arr = Split(line, sep)
                ' Only the key column is unmasked, since only the key is needed here.
                arr(0) = arr(0).Replace(impSepMask, meErrTxt(13661))
                ' Each key is wrapped in meErrTxt(11401) and followed by meErrTxt(12260); the last
                ' two characters are cut below.
                keyList = keyList & meErrTxt(11401) & arr(0) & meErrTxt(12260)
            End While
            sr.BaseStream.Position = 0
            sr.DiscardBufferedData()
            While Not line.StartsWith(meErrTxt(10728))
                line = sr.ReadLine
            End While
            keyList = keyList.Substring(0, keyList.Length - 2)
            sql1 = meErrTxt(10637) & keyFld & meErrTxt(10645) & tblName & meErrTxt(11311) & keyFld & meErrTxt(9912) & keyList & meErrTxt(9991)
            If aktivFld <> "" Then
                sql1 &= meErrTxt(10133)
            End If
            sql2 = meErrTxt(10637) & keyFld & meErrTxt(10645) & tblName & meErrTxt(11311) & keyFld & meErrTxt(10033) & keyList & meErrTxt(9991)
            If aktivFld <> "" Then
                sql2 &= meErrTxt(10133)
            End If
            ' Adds a type-specific filter for the selections that share a table. Baustellen and
            ' Objekte get different filters, AMVUntersuchung, Untersuchgruppe and Personaleinsatz
            ' share one, and Eignungsuntersuchung and Eiguntersgruppe share another.
            Select Case impKey(5)
                Case meErrTxt(12540)
                    sql1 &= meErrTxt(9858)
                    sql2 &= meErrTxt(9858)
                Case meErrTxt(12493)
                    sql1 &= meErrTxt(9879)
                    sql2 &= meErrTxt(9879)
                Case meErrTxt(12923), meErrTxt(11666)
                    sql1 &= meErrTxt(9880)
                    sql2 &= meErrTxt(9880)
                Case meErrTxt(12865), meErrTxt(11746)
                    sql1 &= meErrTxt(9970)
                    sql2 &= meErrTxt(9970)
            End Select
            db.HoleDaten(sql1, True, False)
            iCnt1 = db.Tabelle.Rows.Count
            db.HoleDaten(sql2, True, False)
            iCnt2 = db.Tabelle.Rows.Count
            ' The line count comes from the file, while both other counts come from the database.
            result = New String() {iCnt1.ToString, lineCnt.ToString, iCnt2.ToString, fileType, aktivFld}
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            result = Nothing
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds the summary in the order added, updated, deleted. A count of 1 uses the fixed single
    ''' text, and a count above 1 uses the number followed by the plural text. Example: iAdd = 3 and
    ''' iUpd = 1 give "3" &amp; meErrTxt(9802) &amp; meErrTxt(9935). All zeros show no box.
    ''' </summary>
    Public Shared Sub ImportFinalMsg(ByVal iUpd As Integer, ByVal iAdd As Integer, ByVal iDel As Integer)
        Dim msg As String = ""
        Dim msgUpd As String = meErrTxt(9935)
        Dim msgAdd As String = meErrTxt(9772)
        Dim msgDel As String = meErrTxt(9741)
        If iUpd > 1 Then
            msgUpd = iUpd & meErrTxt(9839)
        End If
        If iAdd > 1 Then
            msgAdd = iAdd & meErrTxt(9802)
        End If
        If iDel > 1 Then
            msgDel = iDel & meErrTxt(8617)
        End If
        If iAdd > 0 Then
            msg &= msgAdd
        End If
        If iUpd > 0 Then
            msg &= msgUpd
        End If
        If iDel > 0 Then
            msg &= msgDel
        End If
        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.OkOnly, meErrTxt(8585))
        End If
    End Sub

    ''' <summary>
    ''' Truncates values in place in the array passed in and returns that same array; a length of 0
    ''' or less means no limit. Example: length 5 and an 8-character value keep the first 5
    ''' characters. An array longer than fldLen throws, and the function then returns Nothing.
    ''' </summary>
    Public Shared Function importTrimDSLength(ByVal fldLen() As Integer, ByVal impArray() As String) As String()
        Dim result() As String
        Try
            For i As Integer = 0 To impArray.Count - 1
                If fldLen(i) > 0 Then
                    If Len(impArray(i)) > fldLen(i) Then
                        impArray(i) = impArray(i).Substring(0, fldLen(i))
                    End If
                End If
            Next
            result = impArray
        Catch ex As Exception
            result = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Makes sure every data line has at least AnzSpalten columns by appending field separators.
    ''' Example: with 22 expected and 20 pieces, two separators are added. The header is copied
    ''' unchanged into a temporary file, which replaces the original only if some line changed;
    ''' otherwise the temporary file is deleted.
    ''' </summary>
    Public Shared Function ImportSpaltenAnhaengen(ByVal dateiname As String, ByVal AnzSpalten As Integer) As Boolean
        Dim bResult As Boolean = True
        Dim fileNum As Integer
        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Try
            Dim arr() As String
            Dim tmpFile As String = ""
            Dim line As String = Nothing
            Dim sep As String = meErrTxt(12277)
            Dim bChanged As Boolean = False
            fileNum = FreeFile()
            ' The temporary file follows the same location rule as the error file, with
            ' meErrTxt(8673) as its suffix.
            If pfcChkFsRights(dateiname.Substring(0, dateiname.LastIndexOf(meErrTxt(16085)))) Then
                tmpFile = dateiname.Substring(0, dateiname.LastIndexOf(meErrTxt(9671))) & meErrTxt(8673)
            Else
                tmpFile = impTmpPath & dateiname.Substring(dateiname.LastIndexOf(meErrTxt(16085)), dateiname.LastIndexOf(meErrTxt(9671)) - dateiname.LastIndexOf(meErrTxt(16085))) & meErrTxt(8673)
            End If
            FileOpen(fileNum, tmpFile, OpenMode.Output)
            fs = File.Open(dateiname, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs, Encoding.Default)
            line = sr.ReadLine
            ' Here the marker must equal the whole line, whereas other methods use StartsWith. If
            ' no line is an exact match, the whole file is copied as header and nothing is padded.
            While Not String.Equals(line, meErrTxt(10728)) And Not sr.EndOfStream
                PrintLine(fileNum, line)
                line = sr.ReadLine
            End While
            ' Writes the marker line itself, which the loop stops on.
            PrintLine(fileNum, line)
            While Not sr.EndOfStream
                line = sr.ReadLine
                arr = Split(line, sep)
                If arr.Length < AnzSpalten Then
                    bChanged = True
                    For i As Integer = 0 To AnzSpalten - arr.Length - 1
                        line &= sep
                    Next
                End If
                PrintLine(fileNum, line)
            End While
            ' The reader and writer are closed before Delete and Move, because the original file
            ' is still open for reading.
            If bChanged Then
                If sr IsNot Nothing Then
                    sr.Close()
                End If
                If fs IsNot Nothing Then
                    fs.Close()
                End If
                FileClose(fileNum)
                File.Delete(dateiname)
                File.Move(tmpFile, dateiname)
            Else
                FileClose(fileNum)
                File.Delete(tmpFile)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
            If fileNum > 0 Then
                FileClose(fileNum)
            End If
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Checks the selected grid rows for text that would break the import format and writes the
    ''' export file only when none is found. It reports success or failure with the type text
    ''' impKey(5). On failure it waits 1500 ms before the message box.
    ''' </summary>
    Public Shared Function ExportMain(ByVal datei As String, ByRef dgv As DataGridView, ByVal selTab As SelectedTabNamesImp) As Boolean
        Dim bResult As Boolean = True
        Try
            impSelTab = selTab
            impExSetParams(selTab)
            bResult = ExportChkData(datei, impKey(5), dgv, True)
            If bResult Then
                ExportWriteData(datei, dgv)
            End If
            If bResult Then
                MsgBox(impKey(5) & meErrTxt(8694), MsgBoxStyle.Information, meErrTxt(8641))
            Else
                Threading.Thread.Sleep(1500)
                MsgBox(impKey(5) & meErrTxt(8648), MsgBoxStyle.Information, meErrTxt(8549))
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
            bResult = False
        End Try
        Return bResult
    End Function

    Private Shared Sub ExportWriteData(ByVal fileName As String, ByRef dgv As DataGridView)
        ' FileMode.Create replaces any existing file of that name.
        Dim fs As FileStream = File.Open(fileName, FileMode.Create)
        Dim sw As New StreamWriter(fs, Encoding.Default)
        Dim line As String
        Try
            ExportWriteHeader(sw)
            ' Each selected row becomes one line with the header's field order. Cells are read by
            ' the names in impFldNames, so the grid columns must carry those names. A cell whose
            ' Value is Nothing throws, which ends the loop in the Catch and leaves the lines
            ' written so far.
            For Each row As DataGridViewRow In dgv.SelectedRows
                line = row.Cells(impFldNames(0)).Value.ToString
                For i As Integer = 1 To impFldNames.Length - 1
                    ' Date values whose text contains meErrTxt(8566) are parsed and written as
                    ' short dates in the current culture; all other values use ToString.
                    If row.Cells(impFldNames(i)).Value.GetType.Name = meErrTxt(12178) Then
                        If row.Cells(impFldNames(i)).Value.ToString.Contains(meErrTxt(8566)) Then
                            line = line & meErrTxt(12277) & DateTime.Parse(row.Cells(impFldNames(i)).Value.ToString).ToShortDateString
                        Else
                            line = line & meErrTxt(12277) & row.Cells(impFldNames(i)).Value.ToString
                        End If
                    Else
                        line = line & meErrTxt(12277) & row.Cells(impFldNames(i)).Value.ToString
                    End If
                Next
                ' Masks meErrTxt(13661) with impSepMask, the reverse of the replacement in
                ' importRowToArray.
                line = line.Replace(meErrTxt(13661), impSepMask)
                line = line.Replace(meErrTxt(8575), meErrTxt(8575))
                sw.WriteLine(line)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Scans the selected rows for cell text containing the field separator, meErrTxt(8534) or
    ''' meErrTxt(11401). importRowToArray splits on the first and removes the last, so such values
    ''' would not import unchanged. The findings go into an error file named after the export file
    ''' with meErrTxt(9669).
    ''' </summary>
    Private Shared Function ExportChkData(ByVal fileName As String, ByVal tabName As String, ByVal dgv As DataGridView, Optional ByVal bShowMsg As Boolean = True) As Boolean
        Dim errCnt As Integer
        Dim bResult As Boolean = True
        ' With no meErrTxt(9671) in the name, dotPos is -1, so Substring throws and the result is
        ' False.
        Dim dotPos As Integer = fileName.LastIndexOf(meErrTxt(9671))
        Dim msg As String = ""
        Dim errFile As String = ""
        Dim sw As StreamWriter = Nothing
        Dim fs As FileStream = Nothing
        Dim rowNo As Integer = 0
        Try
            errFile = fileName.Substring(0, dotPos) & meErrTxt(9669)
            fs = File.Open(errFile, FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs, Encoding.Default)
            For Each row As DataGridViewRow In dgv.Rows
                If row.Selected Then
                    ' rowNo counts only selected rows, so it is the row's position within the
                    ' export, not within the grid.
                    rowNo += 1
                    For Each cell As DataGridViewCell In row.Cells
                        If cell.Value IsNot Nothing Then
                            If cell.Value.ToString.Contains(meErrTxt(12277)) Then
                                ' errCnt counts across all rows, so the row-number prefix is
                                ' written only before the first problem of the whole run.
                                If errCnt < 1 Then
                                    msg = msg & meErrTxt(11057) & rowNo & meErrTxt(9671)
                                End If
                                msg &= meErrTxt(8573) & dgv.Columns(cell.ColumnIndex).Name & meErrTxt(8522) & cell.Value.ToString
                                errCnt += 1
                            End If
                            If cell.Value.ToString.Contains(meErrTxt(8534)) Then
                                If errCnt < 1 Then
                                    msg = msg & meErrTxt(11057) & rowNo & meErrTxt(9671)
                                End If
                                msg &= meErrTxt(8532) & dgv.Columns(cell.ColumnIndex).Name & meErrTxt(8522) & cell.Value.ToString
                                errCnt += 1
                            End If
                            If cell.Value.ToString.Contains(meErrTxt(11401)) Then
                                If errCnt < 1 Then
                                    msg = msg & meErrTxt(11057) & rowNo & meErrTxt(9671)
                                End If
                                msg &= meErrTxt(8357) & dgv.Columns(cell.ColumnIndex).Name & meErrTxt(8522) & cell.Value.ToString
                                errCnt += 1
                            End If
                        End If
                    Next
                End If
            Next
            If errCnt > 0 Then
                msg = meErrTxt(8370) & tabName & meErrTxt(8332) & msg
                sw.WriteLine(msg)
            End If
        Catch ex As Exception
            bResult = False
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
        ' Runs after the streams are closed: with problems the error file is opened, otherwise the
        ' empty file is deleted.
        Try
            If errCnt > 0 Then
                bResult = False
                OpenDoc(errFile)
            Else
                File.Delete(errFile)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Writes the text from impExGetTemplate as the file header; impExSpezAusgeben splits the same
    ''' text to echo part of it.
    ''' </summary>
    Private Shared Sub ExportWriteHeader(ByVal sw As StreamWriter)
        Try
            sw.WriteLine(impExGetTemplate())
        Catch ex As Exception
            jvErr(ex, True, "", "", False, meErrTxt(14835, 0))
        End Try
    End Sub

    ''' <summary>
    ''' Embeds the running major and minor version and impKey(5), the values importTestHdr checks
    ''' when a file is read back. It depends on impKey, so impExSetParams must have run.
    ''' </summary>
    Private Shared Function impExGetTemplate() As String
        Return meErrTxt(8991) & My.Application.Info.Version.Major & meErrTxt(9671) & My.Application.Info.Version.Minor & meErrTxt(7608) & impKey(5) & meErrTxt(7553)
    End Function

    ''' <summary>
    ''' Numeric codes of the table selections. Only some of them load a layout in impExSetParams,
    ''' and None is -1.
    ''' </summary>
    Public Enum SelectedTabNamesImp As Integer
        Mitarbeiter = 1
        Arbeitsmittel = 2
        Gefahrstoff = 3
        DokumenteFirma = 4
        Schulungen = 5
        Qualifikationen = 6
        Unterweisungen = 7
        Gefaehrdungsbeurteilung = 8
        SiGePlanClassic = 9
        SiGePlanAlternative = 10
        Nachunternehmer = 11
        Referenten = 12
        Schulungsorte = 13
        MitarbeiterEinsatz = 14
        Baustellen = 15
        Objekte = 16
        Personaleinsatz = 17
        Firmenstruktur = 18
        Unterlagen = 19
        PersSicherArb = 20
        UnterwNachweis = 21
        AMVUntersuchung = 22
        Untersuchgruppe = 23
        SiGePlan = 24
        Benutzer = 25
        Benutzergruppe = 26
        Eignungsuntersuchung = 27
        Eiguntersgruppe = 28
        UnterlagenNeu = 29
        SiGePlanDirekt = 30
        Unfaelle = 31
        SiGePlanNeu = 32
        SiGePlanModuleNeu = 33
        Vorank = 34
        Aushang = 35
        MobileGeraete = 36
        MobileVorgaenge = 37
        Arbeitsmittelpruefung = 38
        Begehungsprotokoll = 39
        Arbeitsmittel2 = 40
        None = -1
    End Enum
#End Region
End Class
