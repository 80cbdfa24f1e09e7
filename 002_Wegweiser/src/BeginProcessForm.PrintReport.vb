' Turns the rows shown in the form's hierarchical grid into four DataTables and a hashtable of
' single values, then passes them on either to SaveReportFile or to SchreibeBericht of
' clsBerichteKreieren. The Boolean argument chooses between the two. Node rows of levels 0 to 3
' are flattened so that each level-3 node yields one row of htb that repeats the values of its
' ancestor nodes. Non-node rows pair up into rows of tbx, each tied to the id of the last level-3
' node above it. Rows returned by a DBDaten query for each detail row fill a NameValueCollection,
' which is then laid out three entries wide in tboe and two wide in tboe2. Finally restores the
' cursor and the button on every exit path.
Imports lorreVel
Imports lorreVel.clsMeld
Imports lorreVel.clsJvErr
Imports C1.Win.C1FlexGrid

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    ''' <summary>
    ''' Walks DataGrid once, top to bottom, carrying the ids and captions of the latest node on each
    ''' level. Any exception from casts, substrings, date parsing or the data layer ends the run in
    ''' the Catch, without output.
    ''' </summary>
    Private Sub PrintReport(ByVal e As Boolean)


        ' Counts every grid row visited, including skipped ones; it is referenced again only in
        ' the Catch.
        Dim k As Integer = 0
        ' Single values keyed by looked-up strings; Hashtable.Add throws if two lookups return the
        ' same key, which would end in the Catch.
        Dim df As Hashtable

        Dim bDt As DBDaten
        ' strUeb, bz and strGef keep the latest heading text, category prefix and level-1 caption,
        ' because detail rows build NameList keys from them long after those rows were read.
        Dim strUeb As String
        Dim bz As String
        Dim strGef As String
        ' NameList keeps insertion order and is read back by index when tboe and tboe2 are filled.
        Dim NameList As Specialized.NameValueCollection

        Dim artUeBersch As String
        Dim nrAng As DataRow

        Try
            df = New Hashtable
            bDt = New DBDaten(AppGlobals.FDB)
            '' Gefährdungen
            strUeb = ""
            bz = ""
            strGef = ""
            NameList = New Specialized.NameValueCollection

            artUeBersch = ""

            Me.Cursor = Cursors.WaitCursor

            '' Währenddem ausschalten, falls doppelklick
            SeventhHoverButton.Enabled = False

            ' These hold the id of the most recent node on each level; zero means none has been
            ' seen yet, which is why each carry-forward check tests for non-zero before comparing
            ' ids.
            Dim idRS As Integer = 0
            Dim IDGefa As Integer = 0
            Dim idunter As Integer = 0
            Dim idmass As Integer = 0
            Dim strL0 As String = ""
            Dim strL1 As String = ""
            Dim gefahrenstufeUL0 As String = ""
            Dim gefahrenstufeMass As String = ""
            ' Stays -1 when no known cell style matched on the last level-2 node, and is copied
            ' into rows started on level 3.
            Dim idStufe As Integer = -1
            ' Running number of level-1 nodes within the current level-0 category, written into
            ' each htb row.
            Dim idGefaRef As Integer

            '' Daten Vorsortieren
            df.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(228950))
            df.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            df.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            ' Uses the current culture's short date format.
            df.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString)

            ' The path is plain string concatenation, so gStrBildPfad and the looked-up part must
            ' supply their own separators.
            df.Add(ResourceStrings.LookupString(229025), Application.StartupPath & Gefährdungsbeurteilungen.GefGlobales.gStrBildPfad & ResourceStrings.LookupString(228928))
            df.Add(ResourceStrings.LookupString(229015), Application.StartupPath & Gefährdungsbeurteilungen.GefGlobales.gStrBildPfad & ResourceStrings.LookupString(229302))

            df.Add(ResourceStrings.LookupString(162603), Application.StartupPath & ResourceStrings.LookupString(106155))
            df.Add(ResourceStrings.LookupString(162565), Application.StartupPath & ResourceStrings.LookupString(106209))

            df.Add(ResourceStrings.LookupString(59804), PathTextBox.Text)
            df.Add(ResourceStrings.LookupString(2076), DataItemValue.Datum.Text)
            df.Add(ResourceStrings.LookupString(59800), NameTextBox.Text)

            ' The radio button only decides which of two looked-up values is stored under the same
            ' key.
            If SecondRadioButton.Checked Then
                '' Nicht mehr nur limitiert: Gliederung wird gedruckt
                df.Add(ResourceStrings.LookupString(61176), ResourceStrings.LookupString(29313))
            Else
                ''Vereinfachte Version: Gliederung wird nicht mehr gedruckt
                df.Add(ResourceStrings.LookupString(61176), ResourceStrings.LookupString(23764))
            End If


            ' Reads the first row of _recordData.Tabelle; an empty table raises an exception that
            ' lands in the Catch.
            df.Add(ResourceStrings.LookupString(229049), _recordData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString)
            df.Add(ResourceStrings.LookupString(43860), _linkedName)


            ' One row is added per level-3 node, each carrying the captions and ids of its
            ' level-0, level-1 and level-2 ancestors.
            Dim htb As New DataTable(ResourceStrings.LookupString(229020))

            '' Begehung Gefährdungen
            htb.Columns.Add(ResourceStrings.LookupString(45336), Type.GetType(ResourceStrings.LookupString(16149)))
            htb.Columns.Add(ResourceStrings.LookupString(228997), Type.GetType(ResourceStrings.LookupString(61024)))
            htb.Columns.Add(ResourceStrings.LookupString(229005), Type.GetType(ResourceStrings.LookupString(16149)))
            htb.Columns.Add(ResourceStrings.LookupString(229118), Type.GetType(ResourceStrings.LookupString(61024)))
            '' 2022-05-30 Gefährdung group
            htb.Columns.Add(ResourceStrings.LookupString(229089), Type.GetType(ResourceStrings.LookupString(16149)))
            '' 2019-11-06 Gefährdung gruppe Typ
            htb.Columns.Add(ResourceStrings.LookupString(229078), Type.GetType(ResourceStrings.LookupString(61024)))

            '' 2022-05-30 Gefährdung group
            htb.Columns.Add(ResourceStrings.LookupString(229083), Type.GetType(ResourceStrings.LookupString(61024)))
            htb.Columns.Add(ResourceStrings.LookupString(229058), Type.GetType(ResourceStrings.LookupString(16149)))
            htb.Columns.Add(ResourceStrings.LookupString(228919), Type.GetType(ResourceStrings.LookupString(61024)))
            htb.Columns.Add(ResourceStrings.LookupString(228920), Type.GetType(ResourceStrings.LookupString(61024)))

            ' One row per pair of non-node grid rows: a heading row starts it and the following
            ' detail row completes and adds it.
            Dim tbx As New DataTable(ResourceStrings.LookupString(228906))

            '' Maßnahmen
            tbx.Columns.Add(ResourceStrings.LookupString(11740), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(228895), Type.GetType(ResourceStrings.LookupString(61024)))
            tbx.Columns.Add(ResourceStrings.LookupString(228869), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(65258), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(80182), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(36754), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(228988), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(36749), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(164199), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(227956), Type.GetType(ResourceStrings.LookupString(16149)))
            tbx.Columns.Add(ResourceStrings.LookupString(228963), Type.GetType(ResourceStrings.LookupString(61024)))

            ' Holds NameList entries three across; each triple is stored as two rows, values first
            ' and then cleaned keys.
            Dim tboe As New DataTable(ResourceStrings.LookupString(65165))
            tboe.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe.Columns.Add(ResourceStrings.LookupString(60943), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe.Columns.Add(ResourceStrings.LookupString(60937), Type.GetType(ResourceStrings.LookupString(16149)))


            ' Uses the same first four column names as tboe, but holds entries two across.
            Dim tboe2 As New DataTable(ResourceStrings.LookupString(61055))
            tboe2.Columns.Add(ResourceStrings.LookupString(59705), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe2.Columns.Add(ResourceStrings.LookupString(60947), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe2.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
            tboe2.Columns.Add(ResourceStrings.LookupString(60953), Type.GetType(ResourceStrings.LookupString(16149)))


            ' nr and nrm are reused: first for htb and tbx rows inside the grid loop, then for
            ' tboe and tboe2 rows afterwards.
            Dim nr As DataRow = Nothing
            Dim nrm As DataRow = Nothing
            Dim nrDat As DataRow = Nothing

            ' Id of the last level-3 node, stored in each tbx heading row so the detail rows below
            ' it point back to that htb row.
            Dim hdcF As Integer = 0


            Dim KeySort As Object

            ''Für Node-weise bearbeitung
            For Each flg As C1.Win.C1FlexGrid.Row In DataGrid.Rows
                ' k rises before the skip checks, so it also counts the first row and hidden rows.
                k += 1

                '' Erste Reihe
                If flg.Index = 0 Then
                    ' Row index 0 never carries data and is skipped.
                    Continue For
                End If

                '' Ausgeblendete nicht drucken
                If flg.Visible = False Then
                    ' Only rows the grid currently shows are collected.
                    Continue For
                End If

                '' Node-Data
                If flg.IsNode Then
                    ''Kategorie-Node
                    If flg.Node.Level = 0 Then
                        ' A level-0 node starts an htb row but does not add it; only a level-3
                        ' node below it adds the row.
                        nr = htb.NewRow
                        nr.Item(ResourceStrings.LookupString(45336)) = flg.Item(0)
                        ' The category prefix is the first 6 characters when the caption contains
                        ' the looked-up marker, otherwise the first 3, e.g. "ABCDEFG" without the
                        ' marker gives "ABC". A shorter caption throws in Substring.
                        If flg.Item(0).ToString.Contains(ResourceStrings.LookupString(46099)) Then
                            bz = flg.Item(0).ToString.Substring(0, 6)
                        Else
                            bz = flg.Item(0).ToString.Substring(0, 3)
                        End If

                        KeySort = flg.UserData

                        ' On level-0 nodes UserData must be a KeyValuePair(Of Integer, Moddaten);
                        ' any other type fails the cast.
                        nr.Item(ResourceStrings.LookupString(229286)) = CType(flg.UserData, KeyValuePair(Of Integer, Moddaten)).Key
                        strL0 = flg.Item(0).ToString
                        ''2019-12-12 für gesamt Berechnung
                        idGefaRef = 0
                        idRS = CInt(nr.Item(ResourceStrings.LookupString(229286)).ToString)
                        nr.Item(ResourceStrings.LookupString(228920)) = idGefaRef
                    End If
                    ''Gefährdungen
                    If flg.Node.Level = 1 Then

                        ' On level-1 nodes UserData is a DataRow whose first field is the node's
                        ' id.
                        nrDat = CType(flg.UserData, DataRow)

                        ' A new htb row is begun only when a previous level-1 id exists and
                        ' differs from this one; otherwise the row already in progress is filled
                        ' further.
                        If IDGefa <> 0 Then
                            '' Speichern nur wenn bereits mal Text eingetragen
                            If IDGefa <> CInt(nrDat(0)) Then
                                nr = htb.NewRow
                                idunter = 0
                                idmass = 0
                                nr.Item(ResourceStrings.LookupString(229286)) = idRS
                                nr.Item(ResourceStrings.LookupString(45336)) = strL0
                            End If
                        End If
                        ' Example: a category with three level-1 nodes writes 1, 2 and 3 into the
                        ' index column of their rows.
                        idGefaRef = idGefaRef + 1
                        IDGefa = CInt(nrDat(0))
                        strL1 = flg.Item(1).ToString

                        If nr IsNot Nothing Then
                            nr.Item(ResourceStrings.LookupString(229005)) = flg.Item(1)
                            strGef = flg.Item(1).ToString
                            nr.Item(ResourceStrings.LookupString(229118)) = nrDat(0)
                        End If
                        nr.Item(ResourceStrings.LookupString(228920)) = idGefaRef
                    End If

                    ''Maßnahme-Node
                    If flg.Node.Level = 2 Then


                        nrDat = CType(flg.UserData, DataRow)

                        ' Same carry-forward rule one level down; a fresh row gets the level-0 and
                        ' level-1 values copied in, and the level-3 memory is reset.
                        If idunter <> 0 Then
                            '' Speichern wenn bereits mal Text eingetragen
                            If idunter <> CInt(nrDat(0)) Then
                                nr = htb.NewRow
                                idmass = 0
                                nr.Item(ResourceStrings.LookupString(229286)) = idRS
                                nr.Item(ResourceStrings.LookupString(45336)) = strL0
                                nr.Item(ResourceStrings.LookupString(229005)) = strL1
                                nr.Item(ResourceStrings.LookupString(229118)) = IDGefa
                            End If
                        End If

                        nr.Item(ResourceStrings.LookupString(229089)) = flg.Item(3)
                        nr.Item(ResourceStrings.LookupString(228920)) = idGefaRef


                        ' The cell style name in column 2 maps to 1, 2, 3 or 0. If no name
                        ' matches, a fresh row keeps DBNull, while a carried-over row keeps its
                        ' earlier value.
                        If DataGrid.GetCellStyle(flg.Index, 2).Name = ResourceStrings.LookupString(164118) Then
                            nr.Item(ResourceStrings.LookupString(229078)) = 1
                        End If
                        If DataGrid.GetCellStyle(flg.Index, 2).Name = ResourceStrings.LookupString(226405) Then
                            nr.Item(ResourceStrings.LookupString(229078)) = 2
                        End If
                        If DataGrid.GetCellStyle(flg.Index, 2).Name = ResourceStrings.LookupString(164143) Then
                            nr.Item(ResourceStrings.LookupString(229078)) = 3
                        End If
                        If DataGrid.GetCellStyle(flg.Index, 2).Name = ResourceStrings.LookupString(226409) Then
                            nr.Item(ResourceStrings.LookupString(229078)) = 0
                        End If
                        ' DBNull becomes -1 so that rows started later on level 3 can still store
                        ' an integer.
                        If IsDBNull(nr.Item(ResourceStrings.LookupString(229078))) Then
                            idStufe = -1
                        Else
                            idStufe = CInt(nr.Item(ResourceStrings.LookupString(229078)))
                        End If

                        nr.Item(ResourceStrings.LookupString(229083)) = nrDat(0)
                        idunter = CInt(nrDat(0))

                        ' Kept as text for copying into rows that level-3 nodes start.
                        gefahrenstufeUL0 = flg.Item(3).ToString


                    End If

                    ''Umsetzung-Node
                    If flg.Node.Level = 3 Then
                        ' On level-3 nodes UserData is again a DataRow with the id in its first
                        ' field.
                        nrDat = CType(flg.UserData, DataRow)

                        ' A differing level-3 id starts a new row and restores every ancestor
                        ' column from the remembered values, so each htb row stands on its own.
                        If idmass <> 0 Then
                            '' Speichern wenn bereits mal Text eingetragen
                            If idmass <> CInt(nrDat(0)) Then
                                nr = htb.NewRow
                                nr.Item(ResourceStrings.LookupString(229286)) = idRS
                                nr.Item(ResourceStrings.LookupString(45336)) = strL0
                                nr.Item(ResourceStrings.LookupString(229005)) = strL1
                                nr.Item(ResourceStrings.LookupString(229118)) = IDGefa
                                nr.Item(ResourceStrings.LookupString(229089)) = gefahrenstufeUL0
                                nr.Item(ResourceStrings.LookupString(229078)) = idStufe
                                nr.Item(ResourceStrings.LookupString(229083)) = idunter
                            End If
                        End If

                        ''Index
                        nr.Item(ResourceStrings.LookupString(228920)) = idGefaRef

                        nr.Item(ResourceStrings.LookupString(229058)) = flg.Item(4)

                        nr.Item(ResourceStrings.LookupString(228919)) = nrDat(0)

                        ' The only place htb rows are added; level-0 to level-2 nodes only prepare
                        ' the row that this adds.
                        htb.Rows.Add(nr)

                        '' ID Gefährdungsmaßnahme
                        hdcF = CInt(nrDat(0).ToString)
                        idmass = CInt(nrDat(0))

                    End If
                Else
                    ''umsetzung details
                    If Not flg.Item(5) Is Nothing Then
                        '' Überschrift
                        nrm = CType(tbx.NewRow, DataRow)
                        ' A non-node row with a value in column 5 is a heading: it starts a tbx
                        ' row linked to hdcF, and the next row without that value completes and
                        ' adds it.
                        nrm.Item(ResourceStrings.LookupString(11740)) = flg.Item(5)
                        nrm.Item(ResourceStrings.LookupString(228963)) = hdcF
                        strUeb = nrm.Item(ResourceStrings.LookupString(11740)).ToString
                    Else
                        ''Zuständig

                        nrm.Item(ResourceStrings.LookupString(36749)) = flg.Item(9).ToString

                        ' Empty grid cells become empty strings instead of DBNull.
                        If IsNothing(flg.Item(10)) Then
                            nrm.Item(ResourceStrings.LookupString(65258)) = ""
                        Else
                            nrm.Item(ResourceStrings.LookupString(65258)) = flg.Item(10).ToString
                        End If

                        If IsNothing(flg.Item(11)) Then
                            nrm.Item(ResourceStrings.LookupString(80182)) = ""
                        Else
                            nrm.Item(ResourceStrings.LookupString(80182)) = flg.Item(11).ToString

                        End If

                        If IsNothing(flg.Item(12)) Then
                            nrm.Item(ResourceStrings.LookupString(228869)) = ""
                        Else
                            ' The cell text is parsed with CDate under the current culture; text
                            ' that does not parse as a date throws.
                            nrm.Item(ResourceStrings.LookupString(228869)) = CDate(flg.Item(12).ToString).ToShortDateString
                        End If

                        ' CBool turns an empty cell into False, which stores 0.
                        If CBool(flg.Item(7)) = True Then
                            nrm.Item(ResourceStrings.LookupString(36754)) = 1
                        Else
                            nrm.Item(ResourceStrings.LookupString(36754)) = 0
                        End If


                        '' Anhang Zählen!
                        nrm.Item(ResourceStrings.LookupString(228988)) = ""

                        ' Detail rows carry a DataRow in UserData; two of its fields go into the
                        ' query below.
                        nrAng = CType(flg.UserData, DataRow)

                        ' The query text is built by concatenating two field values; afterwards
                        ' bDt.Tabelle holds the result rows.
                        bDt.HoleDaten(ResourceStrings.LookupString(229294) & nrAng.Item(ResourceStrings.LookupString(166312)).ToString & ResourceStrings.LookupString(227961) & nrAng.Item(ResourceStrings.LookupString(229350)).ToString, True, False)

                        For Each nrAtt As DataRow In bDt.Tabelle.Rows
                            ' The key embeds NameList.Count as a running number, so each key is
                            ' unique and Add never merges several values under one key. The value
                            ' joins two columns of the result row.
                            NameList.Add(ResourceStrings.LookupString(102165) & NameList.Count & ResourceStrings.LookupString(44738) & bz & ResourceStrings.LookupString(65247) & strGef & ResourceStrings.LookupString(65247) & strUeb, nrAtt.Item(ResourceStrings.LookupString(59683)).ToString & nrAtt.Item(ResourceStrings.LookupString(59691)).ToString)
                        Next

                        ' Stores how many rows the query returned, even when NameList is cleared
                        ' later.
                        nrm.Item(ResourceStrings.LookupString(228988)) = bDt.AnzahlZeilen

                        ' A field value that equals one looked-up string is replaced by another;
                        ' any other value is copied as is.
                        If nrAng.Item(ResourceStrings.LookupString(167561)).ToString = ResourceStrings.LookupString(63221) Then
                            nrm.Item(ResourceStrings.LookupString(227956)) = ResourceStrings.LookupString(229358)
                        Else
                            nrm.Item(ResourceStrings.LookupString(227956)) = nrAng.Item(ResourceStrings.LookupString(167561)).ToString

                        End If


                        ' The cell style name in column 8 maps to 0, 2, 1 or 3; an unmatched style
                        ' leaves the default 0.
                        nrm.Item(ResourceStrings.LookupString(228895)) = 0
                        If DataGrid.GetCellStyle(flg.Index, 8).Name = ResourceStrings.LookupString(164148) Then
                            nrm.Item(ResourceStrings.LookupString(228895)) = 0
                        End If
                        If DataGrid.GetCellStyle(flg.Index, 8).Name = ResourceStrings.LookupString(164098) Then
                            nrm.Item(ResourceStrings.LookupString(228895)) = 2
                        End If
                        If DataGrid.GetCellStyle(flg.Index, 8).Name = ResourceStrings.LookupString(164127) Then
                            nrm.Item(ResourceStrings.LookupString(228895)) = 1
                        End If
                        If DataGrid.GetCellStyle(flg.Index, 8).Name = ResourceStrings.LookupString(164138) Then
                            nrm.Item(ResourceStrings.LookupString(228895)) = 3
                        End If

                        nrm.Item(ResourceStrings.LookupString(164199)) = flg.Item(15)

                        ' The row begun by the preceding heading row is added only here.
                        tbx.Rows.Add(nrm)
                    End If
                End If

            Next


            '' Aufzählung auslagern in eine Tabelle
            Dim obj As Object = Nothing
            ' With this option NameList is emptied, so tboe and tboe2 stay empty, while the counts
            ' already stored in tbx remain.
            If ThirdRadioButton.Checked Then
                NameList.Clear()
            End If

            ' Example with five entries: i=0 starts a pair of rows, i=1 fills the second columns,
            ' i=2 fills the third and adds both rows, i=3 starts a new pair, and i=4 fills its
            ' second columns; the check after the loop adds that incomplete pair.
            For i As Integer = 0 To NameList.Count - 1
                If i Mod 3 = 0 Then
                    nr = tboe.NewRow
                    nrm = tboe.NewRow
                    nr(ResourceStrings.LookupString(59705)) = NameList.Item(i)
                    nr(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(23764)
                    'Spaltenname bereinigen
                    Dim suc As Integer
                    ' Keeps only the text after the separator position, which drops the prefix and
                    ' running number the key was built with.
                    suc = NameList.Keys.Item(i).IndexOf(ResourceStrings.LookupString(44738))
                    If suc > -1 Then
                        'zBez bearbeiten (Ext-Id und Seite entfernen)
                        nrm.Item(ResourceStrings.LookupString(59705)) = NameList.Keys.Item(i).Substring(suc + 1, NameList.Keys.Item(i).Length - suc - 1)
                    Else
                        nrm.Item(ResourceStrings.LookupString(59705)) = NameList.Keys.Item(i)
                    End If

                    nrm.Item(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(29313)
                End If
                If i Mod 3 = 1 Then
                    nr(ResourceStrings.LookupString(59662)) = NameList.Item(i)
                    nr(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(23764)
                    'Spaltenname bereinigen
                    Dim suc As Integer
                    suc = NameList.Keys.Item(i).IndexOf(ResourceStrings.LookupString(44738))
                    If suc > -1 Then
                        'zBez bearbeiten (Ext-Id und Seite entfernen)
                        nrm.Item(ResourceStrings.LookupString(59662)) = NameList.Keys.Item(i).Substring(suc + 1, NameList.Keys.Item(i).Length - suc - 1)
                    Else
                        nrm.Item(ResourceStrings.LookupString(59662)) = NameList.Keys.Item(i)
                    End If

                    nrm.Item(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(29313)
                End If
                If i Mod 3 = 2 Then
                    nr(ResourceStrings.LookupString(60943)) = NameList.Item(i)
                    nr(ResourceStrings.LookupString(60937)) = ResourceStrings.LookupString(23764)
                    'Spaltenname bereinigen
                    Dim suc As Integer
                    suc = NameList.Keys.Item(i).IndexOf(ResourceStrings.LookupString(44738))
                    If suc > -1 Then
                        'zBez bearbeiten (Ext-Id und Seite entfernen)
                        nrm.Item(ResourceStrings.LookupString(60943)) = NameList.Keys.Item(i).Substring(suc + 1, NameList.Keys.Item(i).Length - suc - 1)
                    Else
                        nrm.Item(ResourceStrings.LookupString(60943)) = NameList.Keys.Item(i)
                    End If

                    nrm.Item(ResourceStrings.LookupString(60937)) = ResourceStrings.LookupString(29313)
                    ' The value row goes in before the row holding the cleaned keys.
                    tboe.Rows.Add(nr)
                    tboe.Rows.Add(nrm)
                End If
                obj = NameList.Keys.Item(i)
                obj = NameList.Item(i)
            Next

            ' Adds a pair left incomplete when the last index Mod 3 is 0 or 1, e.g. Count 4 gives
            ' index 3 and Mod 0. With Count 0, VB's Mod returns -1, so the Count check is what
            ' prevents adding rows.
            If ((NameList.Count - 1) Mod 3 < 2 And NameList.Count > 0) Then
                tboe.Rows.Add(nr)
                tboe.Rows.Add(nrm)
            End If

            '' Aufzählung auslagern in eine Tabelle
            For i As Integer = 0 To NameList.Count - 1
                ' Same layout as above, but two entries per pair of rows.
                If i Mod 2 = 0 Then
                    nr = tboe2.NewRow
                    nrm = tboe2.NewRow
                    nr(ResourceStrings.LookupString(59705)) = NameList.Item(i)
                    nr(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(23764)
                    'Spaltenname bereinigen
                    Dim suc As Integer
                    suc = NameList.Keys.Item(i).IndexOf(ResourceStrings.LookupString(44738))
                    If suc > -1 Then
                        'zBez bearbeiten (Ext-Id und Seite entfernen)
                        nrm.Item(ResourceStrings.LookupString(59705)) = NameList.Keys.Item(i).Substring(suc + 1, NameList.Keys.Item(i).Length - suc - 1)
                    Else
                        nrm.Item(ResourceStrings.LookupString(59705)) = NameList.Keys.Item(i)
                    End If

                    nrm.Item(ResourceStrings.LookupString(60947)) = ResourceStrings.LookupString(29313)
                End If
                If i Mod 2 = 1 Then
                    nr(ResourceStrings.LookupString(59662)) = NameList.Item(i)
                    nr(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(23764)
                    'Spaltenname bereinigen
                    Dim suc As Integer
                    suc = NameList.Keys.Item(i).IndexOf(ResourceStrings.LookupString(44738))
                    If suc > -1 Then
                        'zBez bearbeiten (Ext-Id und Seite entfernen)
                        nrm.Item(ResourceStrings.LookupString(59662)) = NameList.Keys.Item(i).Substring(suc + 1, NameList.Keys.Item(i).Length - suc - 1)
                    Else
                        nrm.Item(ResourceStrings.LookupString(59662)) = NameList.Keys.Item(i)
                    End If

                    nrm.Item(ResourceStrings.LookupString(60953)) = ResourceStrings.LookupString(29313)
                    tboe2.Rows.Add(nr)
                    tboe2.Rows.Add(nrm)
                End If
            Next

            ' An odd count leaves one half-filled pair, e.g. Count 5 gives index 4 and Mod 0; an
            ' even count has already added every pair inside the loop.
            If ((NameList.Count - 1) Mod 2 = 0 And NameList.Count > 0) Then
                tboe2.Rows.Add(nr)
                tboe2.Rows.Add(nrm)
            End If


            ' With no htb rows a message is shown and nothing is output; Finally still restores
            ' the cursor and the button.
            If htb.Rows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(229316), MsgBoxStyle.Information, ResourceStrings.LookupString(80238))
                Return
            End If


            Dim mac As New DataSet
            mac.Tables.Add(htb)
            mac.Tables.Add(tbx)
            mac.Tables.Add(tboe)
            mac.Tables.Add(tboe2)

            ' With the default constraints of DataRelationCollection.Add, the parent column's
            ' values must be unique and each child value must exist among them, otherwise the Add
            ' throws into the Catch.
            mac.Relations.Add(ResourceStrings.LookupString(61165), htb.Columns(ResourceStrings.LookupString(228919)), tbx.Columns(ResourceStrings.LookupString(229134)))

            Dim pc As New clsBerichteKreieren


            ' True passes the DataSet and df to SaveReportFile; False passes them to
            ' SchreibeBericht.
            If e = True Then
                '' Festverankerte
                SaveReportFile(mac, df)
            Else
                ''NEU
                pc.SchreibeBericht(mac, ResourceStrings.LookupString(229233), df, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
            End If

            ' The relation is removed once the tables have been passed on.
            mac.Relations.Clear()


        Catch ex As Exception
            k = k

            ' Every exception in the method ends here, so a failed run produces no output.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            Me.Cursor = Cursors.Default

            ' The button disabled at the start is enabled again only when PermissionLevel is 2; at
            ' any other level it stays disabled after this run.
            If PermissionLevel = 2 Then
                SeventhHoverButton.Enabled = True
            End If

        End Try
    End Sub

End Class
