' Batch routines that walk record rows read from AppGlobals.FDB, check that each row's file is on
' disk, and then rename files or rewrite columns using lookup tables read through
' AppGlobals.SecondaryConnection. VerifyRecordFile is the shared gate. RenameRecordFiles,
' AssignCallerIds and ResetFlaggedRows call it for each row and skip any row whose file is
' missing, after VerifyRecordFile has marked that row. Each write goes through a fresh DBDaten
' query for a single row, found by id or by file name, which is changed in its Tabelle and stored
' with Speichern before the next row is read. BuildFileLabel turns looked-up rows into a code,
' separator and label string. Its fourteen-entry number-to-label table is repeated in
' AssignCallerIds, so the two must be changed together. Errors go to clsJvErr.jvErr, and then
' every routine except VerifyRecordFile returns False, or an empty string in the case of
' BuildFileLabel.
Imports lorreVel

Partial Public Class AmsConstructionForm
    Inherits frmParGrand

    Partial Private Class FileRenamer
        ''' <summary>
        ''' Builds the path from the same two columns that RenameRecordFiles joins into orgP and
        ''' checks it on disk. If the file is missing, the row's LookupString(80362) column gets a
        ''' fixed prefix, the row is saved and the result is False, so callers skip the row; the
        ''' prefix is added on every such call, so repeated runs stack it. If no row matches, only a
        ''' message is shown and the result is True. An exception is reported and the result also
        ''' stays True, so in both cases the caller goes on with the row.
        ''' </summary>
        Private Shared Function VerifyRecordFile(recordId As Integer) As Boolean
            Dim ergeb = True
            Try
                Dim odb As New DBDaten(AppGlobals.FDB)
                Dim orgP As String = ""
                odb.HoleDaten(ResourceStrings.LookupString(108587) & recordId, True)
                If odb.Tabelle.Rows.Count > 0 Then
                    ' The path is the first column's text followed directly by the file-name
                    ' column, with nothing inserted between them.
                    orgP = odb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString & odb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80282)).ToString
                    Dim f As New IO.FileInfo(orgP)
                    If f.Exists = False Then
                        odb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(108554) & odb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80362)).ToString
                        odb.Speichern("")
                        ergeb = False
                    End If
                Else
                    MsgBox(ResourceStrings.LookupString(11561))
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
            End Try
            Return ergeb
        End Function

        ''' <summary>
        ''' For each row whose file exists, derives a prefix dstP and an external code extNr and
        ''' renames the file on disk to dstP, separator, old name. It then writes the new name, a
        ''' prefixed LookupString(114739) value, extNr and a status scrP back to the row. Rows that
        ''' carry one of four fixed name prefixes, or that are flagged, take fixed values from the
        ''' Select Case; the others derive theirs through a chain of lookups in the secondary
        ''' tables. Any exception outside the rename itself ends the whole loop, is reported with
        ''' the current orgP, and makes the function show a message and return False.
        ''' </summary>
        Private Shared Function RenameRecordFiles() As Boolean
            Dim ergeb As Boolean = True
            Dim fehlerStatus As Integer = 0
            Dim orgP As String = ""
            ' schalter marks a flagged row; every path that ends a row after setting it also
            ' resets it, so it is False whenever the next row is checked.
            Dim schalter As Boolean = False
            Dim dstP As String
            Dim extNr As String
            Try
                Dim odb As New DBDaten(AppGlobals.FDB)
                odb.HoleDaten(ResourceStrings.LookupString(109329), True)
                If odb.Tabelle.Rows.Count > 0 Then
                    Dim teilP As String
                    ' scrP is the status written to column LookupString(80362). The fixed-prefix
                    ' branch overwrites it for its own row, and the end of each written row sets
                    ' it again for the next one.
                    Dim scrP As String = ResourceStrings.LookupString(67670)
                    For Each r As DataRow In odb.Tabelle.Rows
                        If VerifyRecordFile(r.Item(ResourceStrings.LookupString(52189))) = False Then
                            Continue For
                        End If
                        orgP = r.Item(ResourceStrings.LookupString(59683)).ToString & r.Item(ResourceStrings.LookupString(80282)).ToString
                        teilP = r.Item(ResourceStrings.LookupString(80282)).ToString
                        ' Cuts teilP just before the third separator. With the separator shown as
                        ' S, a name aSbScSd.ext gives aSbSc; a name with fewer than three
                        ' separators leaves teilP as the whole name.
                        Dim cc As Integer = 0
                        For i = 0 To r.Item(ResourceStrings.LookupString(80282)).ToString.Length - 1
                            If teilP.Substring(i, 1) = ResourceStrings.LookupString(34798) Then
                                cc = cc + 1
                                If cc = 3 Then
                                    teilP = r.Item(ResourceStrings.LookupString(80282)).ToString.Substring(0, i)
                                    Exit For
                                End If
                            End If
                        Next
                        ' A row is flagged when column LookupString(114739), not the file name,
                        ' contains the LookupString(108660) text; a flagged row always goes to the
                        ' fixed-prefix branch, whatever teilP is.
                        If r.Item(ResourceStrings.LookupString(114739)).ToString.Contains(ResourceStrings.LookupString(108660)) Then
                            schalter = True
                        End If
                        ' An unflagged row whose prefix is none of the four fixed ones is resolved
                        ' through the secondary tables. Because the And chain sends only unflagged
                        ' rows with one of those four prefixes to the Else branch, Case Else is
                        ' reached only by flagged rows.
                        If teilP <> ResourceStrings.LookupString(108666) And teilP <> ResourceStrings.LookupString(108642) And teilP <> ResourceStrings.LookupString(108650) And teilP <> ResourceStrings.LookupString(108626) And Not schalter Then
                            ' Both tables are loaded whole for each such row and then filtered in
                            ' memory with DataTable.Select, whose filter expressions need single
                            ' quotes doubled, as done for teilP.
                            Dim odbVC As New DBDaten(AppGlobals.SecondaryConnection)
                            Dim odbVariables As New DBDaten(AppGlobals.SecondaryConnection)
                            odbVC.HoleDaten(ResourceStrings.LookupString(108633), True)
                            odbVariables.HoleDaten(ResourceStrings.LookupString(68372), True)
                            Dim rowsVC() As DataRow
                            Dim rowsVariables() As DataRow
                            ' The chain runs as follows: the prefix row gives an id, and that id
                            ' gives a variables row. That row supplies a value that is looked up
                            ' again as a key, and the row found there supplies the value kept as
                            ' dstP. The row for dstP gives its id, and that id gives the final
                            ' variables rows. If any Select finds nothing, the (0) index throws,
                            ' which ends the whole loop through the outer Catch.
                            rowsVC = odbVC.Tabelle.Select(ResourceStrings.LookupString(108976) & teilP.Replace("'", "''") & ResourceStrings.LookupString(22239))
                            rowsVariables = odbVariables.Tabelle.Select(ResourceStrings.LookupString(108984) & rowsVC(0).Item(ResourceStrings.LookupString(108960)).ToString)
                            dstP = rowsVariables(0).Item(ResourceStrings.LookupString(108969)).ToString
                            rowsVC = odbVC.Tabelle.Select(ResourceStrings.LookupString(108948) & dstP & ResourceStrings.LookupString(22239))
                            dstP = rowsVC(0).Item(ResourceStrings.LookupString(108940)).ToString
                            rowsVC = odbVC.Tabelle.Select(ResourceStrings.LookupString(108976) & dstP & ResourceStrings.LookupString(22239))
                            Dim vonId As Integer = rowsVC(0).Item(ResourceStrings.LookupString(108960))
                            rowsVariables = odbVariables.Tabelle.Select(ResourceStrings.LookupString(108936) & vonId & ResourceStrings.LookupString(22239))
                            ' BuildFileLabel returns an empty string on its own error, and that
                            ' string is passed to ComposeExtCode unchanged.
                            Dim s1 As String = BuildFileLabel(rowsVC, rowsVariables)
                            extNr = AmsConstructionForm.ComposeExtCode(s1)
                        Else
                            ' This status applies to every fixed-prefix row unless the first arm
                            ' replaces it.
                            scrP = ResourceStrings.LookupString(109055)
                            Select Case teilP
                                Case ResourceStrings.LookupString(109031)
                                    extNr = AmsConstructionForm.ComposeExtCode(ResourceStrings.LookupString(117277))
                                    dstP = ResourceStrings.LookupString(69265)
                                    scrP = ResourceStrings.LookupString(109039)
                                Case ResourceStrings.LookupString(108666)
                                    extNr = AmsConstructionForm.ComposeExtCode(ResourceStrings.LookupString(109013))
                                    dstP = ResourceStrings.LookupString(109009)
                                Case ResourceStrings.LookupString(108642)
                                    extNr = AmsConstructionForm.ComposeExtCode(ResourceStrings.LookupString(109019))
                                    dstP = ResourceStrings.LookupString(128586)
                                Case ResourceStrings.LookupString(108650)
                                    extNr = AmsConstructionForm.ComposeExtCode(ResourceStrings.LookupString(108999))
                                    dstP = ResourceStrings.LookupString(128319)
                                Case ResourceStrings.LookupString(108626)
                                    extNr = AmsConstructionForm.ComposeExtCode(ResourceStrings.LookupString(108995))
                                    dstP = ResourceStrings.LookupString(123694)
                                Case Else
                                    ' A flagged row with none of the fixed prefixes has no
                                    ' prefix to take, so it is left as it is.
                                    schalter = False
                                    Continue For
                            End Select
                        End If
                        ' A failed rename leaves the row as it is, so the record keeps naming the
                        ' file that is there.
                        Try
                            ' RenameFile takes a bare new name, so the file stays in its folder
                            ' and gets dstP and the separator in front of its old name. The same
                            ' prefixed name is written to column LookupString(80282) below. If the
                            ' rename throws, nothing for this row is written.
                            My.Computer.FileSystem.RenameFile(orgP, dstP & ResourceStrings.LookupString(34798) & r.Item(ResourceStrings.LookupString(80282)).ToString)
                        Catch ex As Exception
                            schalter = False
                            Continue For
                        End Try
                        ' The row is written through a fresh query by its id rather than through
                        ' r, which belongs to the result being iterated.
                        Dim odbW As New DBDaten(AppGlobals.FDB)
                        Dim fgnr As Integer = r.Item(ResourceStrings.LookupString(52189))
                        odbW.HoleDaten(ResourceStrings.LookupString(108587) & fgnr, True)
                        ' Flagged rows get the LookupString(109006) joiner in front of their
                        ' LookupString(114739) value, and others get the usual separator; either
                        ' way schalter ends False here.
                        If schalter Then
                            odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(114739)) = dstP & ResourceStrings.LookupString(109006) & r.Item(ResourceStrings.LookupString(114739)).ToString
                            schalter = False
                        Else
                            odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(114739)) = dstP & ResourceStrings.LookupString(34798) & r.Item(ResourceStrings.LookupString(114739)).ToString
                        End If
                        odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80282)) = dstP & ResourceStrings.LookupString(34798) & r.Item(ResourceStrings.LookupString(80282)).ToString
                        odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(114733)) = extNr
                        odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(80362)) = scrP
                        odbW.Speichern("")
                        ' Sets the status for the next row, so a later row in the lookup branch
                        ' writes this value instead of the one set before the loop.
                        scrP = ResourceStrings.LookupString(109039)
                    Next
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(109002) & orgP, , , ResourceStrings.LookupString(29313))
                fehlerStatus = 2
            End Try

            ' fehlerStatus is only ever 0 or 2, so these two arms cover every outcome.
            Select Case fehlerStatus
                Case 0
                    ergeb = True
                Case 2
                    MsgBox(ResourceStrings.LookupString(108850))
                    ergeb = False
            End Select
            Return ergeb
        End Function

        ''' <summary>
        ''' For each row whose file exists, reads its external code from column LookupString(114733)
        ''' and turns it back into a code-and-label name. It looks that pair up in the secondary
        ''' database to find a target label number, then stores the external code composed from the
        ''' same code and the target label. Any failure ends the loop and returns False: a name
        ''' without the separator, a label missing from the table, or an empty lookup result. Rows
        ''' stored before the failure are not revisited.
        ''' </summary>
        Private Shared Function AssignCallerIds() As Boolean
            Dim ergeb As Boolean = True
            Try
                Dim odb As New DBDaten(AppGlobals.FDB)
                odb.HoleDaten(ResourceStrings.LookupString(108829), True)
                If odb.Tabelle.Rows.Count > 0 Then
                    Dim cs01 As String
                    Dim cs02 As String
                    Dim codeKS As String
                    Dim strNr As String
                    Dim tmp As String
                    Dim beid As String
                    Dim tieber As String
                    Dim vnr As String
                    Dim vnrNEU As String
                    ' These are two inverse tables over the same fourteen labels: label to number
                    ' for reading the current name, and number to label for writing the new one.
                    ' Dictionary.Add throws on a duplicate key, so the labels must stay distinct
                    ' and the two lists must stay in step with each other and with BuildFileLabel.
                    Dim intDicBezeichnungWeg As New Dictionary(Of String, Short)
                    Dim dicBezeichnungExt As New Dictionary(Of Short, String)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(21530), 1)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108897), 2)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108911), 3)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108909), 4)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108907), 5)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(21528), 6)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108905), 7)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108887), 8)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108885), 9)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108883), 10)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108881), 11)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108895), 12)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(108893), 13)
                    intDicBezeichnungWeg.Add(ResourceStrings.LookupString(42874), 14)

                    dicBezeichnungExt.Add(1, ResourceStrings.LookupString(21530))
                    dicBezeichnungExt.Add(2, ResourceStrings.LookupString(108897))
                    dicBezeichnungExt.Add(3, ResourceStrings.LookupString(108911))
                    dicBezeichnungExt.Add(4, ResourceStrings.LookupString(108909))
                    dicBezeichnungExt.Add(5, ResourceStrings.LookupString(108907))
                    dicBezeichnungExt.Add(6, ResourceStrings.LookupString(21528))
                    dicBezeichnungExt.Add(7, ResourceStrings.LookupString(108905))
                    dicBezeichnungExt.Add(8, ResourceStrings.LookupString(108887))
                    dicBezeichnungExt.Add(9, ResourceStrings.LookupString(108885))
                    dicBezeichnungExt.Add(10, ResourceStrings.LookupString(108883))
                    dicBezeichnungExt.Add(11, ResourceStrings.LookupString(108881))
                    dicBezeichnungExt.Add(12, ResourceStrings.LookupString(108895))
                    dicBezeichnungExt.Add(13, ResourceStrings.LookupString(108893))
                    dicBezeichnungExt.Add(14, ResourceStrings.LookupString(42874))


                    ' Debug.Print calls are compiled only into debug builds, so this trace of old
                    ' and new names and codes is absent from release builds.
                    Debug.Print(ResourceStrings.LookupString(108891))
                    Debug.Print(ResourceStrings.LookupString(108869))
                    For Each r As DataRow In odb.Tabelle.Rows
                        If VerifyRecordFile(r.Item(ResourceStrings.LookupString(52189))) = False Then
                            Continue For
                        End If
                        strNr = r.Item(ResourceStrings.LookupString(114733)).ToString
                        cs01 = AmsConstructionForm.getCltNameFromExtNr(strNr)
                        ' Splits at the first separator: with the separator shown as S, a name KSL
                        ' gives codeKS K and tmp L, and the +1 skips one character. A name without
                        ' the separator makes IndexOf return -1, and Substring then throws.
                        codeKS = cs01.Substring(0, cs01.IndexOf(ResourceStrings.LookupString(22237)))
                        tmp = cs01.Substring(cs01.IndexOf(ResourceStrings.LookupString(22237)) + 1)
                        beid = intDicBezeichnungWeg(tmp).ToString
                        Dim odb2 As New DBDaten(AppGlobals.SecondaryConnection)
                        ' The secondary row for this code and label number supplies the target
                        ' label number in column LookupString(110334). If label number 3 is stored
                        ' there as 5, for example, cs02 becomes K, S and the label kept under 5.
                        odb2.HoleDaten(ResourceStrings.LookupString(110256) & codeKS & ResourceStrings.LookupString(110208) & beid, True)
                        vnr = odb2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(108969)).ToString
                        tieber = odb2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(110334)).ToString
                        tieber = dicBezeichnungExt(CShort(tieber))
                        cs02 = codeKS & ResourceStrings.LookupString(22237) & tieber
                        ' Three specific combined names are swapped for fixed texts before the
                        ' code is composed; any other cs02 is used as built.
                        Select Case cs02
                            Case ResourceStrings.LookupString(110308)
                                cs02 = ResourceStrings.LookupString(109019)
                            Case ResourceStrings.LookupString(110304)
                                cs02 = ResourceStrings.LookupString(110312)
                            Case ResourceStrings.LookupString(110316)
                                cs02 = ResourceStrings.LookupString(108999)
                        End Select
                        vnrNEU = AmsConstructionForm.ComposeExtCode(cs02)
                        Dim odb2b As New DBDaten(AppGlobals.FDB)
                        Dim fgnr As Integer = r.Item(ResourceStrings.LookupString(52189))
                        odb2b.HoleDaten(ResourceStrings.LookupString(108587) & fgnr, True)
                        odb2b.Tabelle.Rows(0).Item(ResourceStrings.LookupString(114733)) = vnrNEU
                        odb2b.Speichern("")
                        Debug.Print(ResourceStrings.LookupString(108891))
                        Debug.Print(cs01 & ResourceStrings.LookupString(110292) & cs02)
                        Debug.Print(strNr & ResourceStrings.LookupString(110292) & vnrNEU)
                    Next
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
                Return False
            End Try
            Return ergeb
        End Function

        ''' <summary>
        ''' For each row whose file exists, finds the row again by its file name and sets column
        ''' LookupString(114733) to the fixed value 39102. ergeb starts as False and becomes True
        ''' only when a row is written or when the query returns no rows. So a non-empty result in
        ''' which every file is missing returns False, and so does an exception, after it is
        ''' reported.
        ''' </summary>
        Private Shared Function ResetFlaggedRows() As Boolean
            Dim ergeb As Boolean
            Try
                Dim odb As New DBDaten(AppGlobals.FDB)
                odb.HoleDaten(ResourceStrings.LookupString(110303), True)
                If odb.Tabelle.Rows.Count > 0 Then
                    For Each r As DataRow In odb.Tabelle.Rows
                        If VerifyRecordFile(r.Item(ResourceStrings.LookupString(52189))) = False Then
                            Continue For
                        End If
                        Dim odb2 As New DBDaten(AppGlobals.FDB)
                        Dim ser As String = r.Item(ResourceStrings.LookupString(80282)).ToString
                        ' The match is by file name alone, with quotes doubled for the quoted
                        ' literal; if several rows share the name, only the first one returned is
                        ' changed.
                        odb2.HoleDaten(ResourceStrings.LookupString(110115) & ser.Replace("'", "''") & ResourceStrings.LookupString(22239), True)
                        odb2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(114733)) = 39102
                        odb2.Speichern("")
                        ergeb = True
                    Next
                Else
                    ergeb = True
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
                ergeb = False
            End Try
            Return ergeb
        End Function

        ''' <summary>
        ''' Joins column LookupString(110090) of r2's first row, the separator LookupString(22237)
        ''' and the label for the number in r2's column LookupString(110196). The result has the
        ''' code, separator and label shape that AssignCallerIds splits. For example, V and 6 give
        ''' V, the separator and the label stored under 6. An empty array, a non-numeric number or a
        ''' number outside 1 to 14 is reported and yields an empty string.
        ''' </summary>
        Private Shared Function BuildFileLabel(r1() As DataRow, r2() As DataRow) As String
            Dim ergeb = ""
            Try
                Dim dicBezeichnungExt As New Dictionary(Of Short, String)
                Dim vnr As Integer
                Dim vnrF As String
                Dim vId As String
                vnr = r1(0).Item(ResourceStrings.LookupString(108960))
                vnrF = r2(0).Item(ResourceStrings.LookupString(110090)).ToString
                vId = r2(0).Item(ResourceStrings.LookupString(110196)).ToString
                dicBezeichnungExt.Add(1, ResourceStrings.LookupString(21530))
                dicBezeichnungExt.Add(2, ResourceStrings.LookupString(108897))
                dicBezeichnungExt.Add(3, ResourceStrings.LookupString(108911))
                dicBezeichnungExt.Add(4, ResourceStrings.LookupString(108909))
                dicBezeichnungExt.Add(5, ResourceStrings.LookupString(108907))
                dicBezeichnungExt.Add(6, ResourceStrings.LookupString(21528))
                dicBezeichnungExt.Add(7, ResourceStrings.LookupString(108905))
                dicBezeichnungExt.Add(8, ResourceStrings.LookupString(108887))
                dicBezeichnungExt.Add(9, ResourceStrings.LookupString(108885))
                dicBezeichnungExt.Add(10, ResourceStrings.LookupString(108883))
                dicBezeichnungExt.Add(11, ResourceStrings.LookupString(108881))
                dicBezeichnungExt.Add(12, ResourceStrings.LookupString(108895))
                dicBezeichnungExt.Add(13, ResourceStrings.LookupString(108893))
                dicBezeichnungExt.Add(14, ResourceStrings.LookupString(42874))

                vId = dicBezeichnungExt(CShort(vId))
                ergeb = vnrF.ToString & ResourceStrings.LookupString(22237) & vId
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
                ergeb = ""
            End Try
            Return ergeb
        End Function

        ''' <summary>
        ''' For each row of the LookupString(110202) query, finds a variables row in the secondary
        ''' table and takes its column LookupString(108969) as the id of a target row in FDB. It
        ''' then copies five values from the source row into that target: LookupString(110511) goes
        ''' into LookupString(110503), and the other four keep their column names. The variables
        ''' table is loaded once and filtered in memory for each row. An empty filter result or a
        ''' missing target row throws, which ends the loop and returns False after the error is
        ''' reported.
        ''' </summary>
        Private Shared Function CopyRecordValues() As Boolean
            Dim ergeb = True
            Try
                Dim odb1 As DBDaten
                Dim odbW As DBDaten
                Dim odbVariables As DBDaten
                Dim rowsVariables() As DataRow
                Dim wegId As Integer
                Dim wegIdDest As Integer
                Dim c As Integer

                odb1 = New DBDaten(AppGlobals.FDB)
                odbW = New DBDaten(AppGlobals.FDB)
                odbVariables = New DBDaten(AppGlobals.SecondaryConnection)

                odb1.HoleDaten(ResourceStrings.LookupString(110202), True)
                odbVariables.HoleDaten(ResourceStrings.LookupString(68372), True)

                For Each r1 As DataRow In odb1.Tabelle.Rows
                    c = c + 1
                    wegId = r1.Item(ResourceStrings.LookupString(110165))
                    wegId = c
                    rowsVariables = odbVariables.Tabelle.Select(ResourceStrings.LookupString(108984) & wegId.ToString)
                    ' The column value is converted to Integer here, so a non-numeric entry also
                    ' throws.
                    wegIdDest = rowsVariables(0).Item(ResourceStrings.LookupString(108969))
                    ' odbW is reused for every row; each HoleDaten call fetches the target row
                    ' that the next lines change as Rows(0).
                    odbW.HoleDaten(ResourceStrings.LookupString(110175) & wegIdDest, True)
                    odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(110503)) = r1.Item(ResourceStrings.LookupString(110511))
                    odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(110487)) = r1.Item(ResourceStrings.LookupString(110487))
                    odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(121164)) = r1.Item(ResourceStrings.LookupString(121164))
                    odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(110491)) = r1.Item(ResourceStrings.LookupString(110491))
                    odbW.Tabelle.Rows(0).Item(ResourceStrings.LookupString(122547)) = r1.Item(ResourceStrings.LookupString(122547))
                    odbW.Speichern("")
                Next
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
                Return False
            End Try
            Return ergeb
        End Function

    End Class
End Class
