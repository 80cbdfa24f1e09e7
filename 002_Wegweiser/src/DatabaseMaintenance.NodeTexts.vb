' Builds text summaries and single values from the database for entries in the main form's
' navigation tree, and compacts the database file. Each read function creates its own DBDaten on
' AppGlobals.FDB and runs a query made of a looked-up prefix joined with an id. It then reads
' AnzahlZeilen and Tabelle from that same object, so every read depends on the most recent
' HoleDaten call. CollectNodeSummaries walks a tree node and its descendants, adding count lines
' to a list owned by the caller, while JoinNodeNames and GetLinkedText also report a state taken
' from the colour of the matching tree node. CompactDatabase copies, compacts and swaps the
' database file through JRO and reconnects the caller's connection afterwards. Failures are handed
' to clsJvErr.jvErr, and the function then returns whatever result it held at that point.
Imports lorreVel

Partial Friend Module DatabaseMaintenance

    ''' <summary>
    ''' Appends to summaries a block of lines for node and then for each descendant, depth first:
    ''' the node's label line followed by one count line per query that found rows. summaries is
    ''' shared across the recursion and is itself the list returned. The header line goes in only
    ''' once, when the list is still empty at the moment a block is added.
    ''' </summary>
    Public Function CollectNodeSummaries(node As TreeNode, summaries As List(Of String)) As List(Of String)
        Dim lines As New List(Of String)
        ' The header is only used if this node or a later one actually adds a block.
        Dim header As String = ResourceStrings.LookupString(572374)
        ' lines(0) is the node's label line; the Replace step below may rewrite it once the node's
        ' own row has been read.
        lines.Add(ResourceStrings.LookupString(572211) & node.Text)

        Try
            Dim dbs As New DBDaten(AppGlobals.FDB)
            Dim hierwas As String = ""

            ' The node's Tag supplies the key appended to each query, so a node whose Tag is
            ' Nothing throws here. After logging, that node and all its children are skipped.
            dbs.HoleDaten(ResourceStrings.LookupString(572202) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(572275)
            ' Count line pattern used throughout: prefix, row count, then the singular suffix, or
            ' the plural one when more than one row came back. For example, 3 rows give prefix &
            ' "3" & plural suffix; 0 rows add nothing.
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(572283)
                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            ' This query has only one suffix, so there is no singular/plural switch.
            dbs.HoleDaten(ResourceStrings.LookupString(572257) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(572232)
            If dbs.AnzahlZeilen > 0 Then
                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571576) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(158497)
            If dbs.AnzahlZeilen > 0 Then
                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571523) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(571629)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571597)
                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571435) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(571510)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571513)
                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            ' This query and the later site-based ones pass False as the second HoleDaten
            ' argument, where most earlier ones pass True; the remaining arguments are the same.
            dbs.HoleDaten(ResourceStrings.LookupString(571499) & node.Tag.ToString, False, False)
            hierwas = ResourceStrings.LookupString(571813)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571819)

                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571792) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(571874)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571882)

                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571856) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(571685)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571671)

                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571655) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(571744)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571734)

                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
            End If

            dbs.HoleDaten(ResourceStrings.LookupString(571738) & node.Tag.ToString, True, False)
            hierwas = ResourceStrings.LookupString(573076)
            If dbs.AnzahlZeilen > 0 Then
                If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(573067)
                lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)

                ' Sums the row counts of a follow-up query run once per row of the previous
                ' result, keyed by that row's value in the looked-up column. For example, rows
                ' yielding 2, 0 and 5 give documentCount 7 and one line with the plural suffix.
                Dim documentCount As Integer = 0
                For Each row As DataRow In dbs.Tabelle.Rows
                    dbs.HoleDaten(ResourceStrings.LookupString(573152) & row(ResourceStrings.LookupString(144166)).ToString, False, False)
                    ' A row whose follow-up query finds nothing adds nothing to the total.
                    If dbs.AnzahlZeilen > 0 Then documentCount = documentCount + dbs.AnzahlZeilen

                Next
                If documentCount > 0 Then
                    hierwas = ResourceStrings.LookupString(572950)
                    If documentCount > 1 Then hierwas = ResourceStrings.LookupString(572931)

                    ' This line uses its own prefix and a trailing text, unlike the other count
                    ' lines.
                    lines.Add(ResourceStrings.LookupString(573054) & documentCount & hierwas & ResourceStrings.LookupString(54824))
                End If
            End If

            ' Fetches the node's own row. Rows(0) is read without checking AnzahlZeilen, so an
            ' empty result throws into the catch, which also skips the block and the children.
            dbs.HoleDaten(ResourceStrings.LookupString(379778) & node.Tag.ToString, False, False)
            ' A null value in this column skips the label rewrite and all site-based counts below.
            If Not dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is System.DBNull.Value Then
                ' siteId, not node.Tag, keys the remaining six queries.
                Dim siteId As Integer = Integer.Parse(dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)).ToString)
                ' This column decides which replacement text goes into the label line: the value 5
                ' selects one text, any other value selects the other.
                If CInt(dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(1669))) = 5 Then
                    lines(0) = lines(0).Replace(ResourceStrings.LookupString(342831), ResourceStrings.LookupString(43860))
                Else
                    lines(0) = lines(0).Replace(ResourceStrings.LookupString(342831), ResourceStrings.LookupString(331258))
                End If


                ' The site-based counts follow the same prefix/count/suffix pattern. This first
                ' one reuses the singular and plural suffixes of the earlier node query that
                ' passed False.
                dbs.HoleDaten(ResourceStrings.LookupString(573030) & siteId.ToString, False, False)

                hierwas = ResourceStrings.LookupString(571813)
                If dbs.AnzahlZeilen > 0 Then
                    If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(571819)
                    lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
                End If

                dbs.HoleDaten(ResourceStrings.LookupString(573369) & siteId.ToString, False, False)

                hierwas = ResourceStrings.LookupString(573326)
                If dbs.AnzahlZeilen > 0 Then
                    If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(573420)
                    lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
                End If

                dbs.HoleDaten(ResourceStrings.LookupString(573385) & siteId.ToString, False, False)

                hierwas = ResourceStrings.LookupString(573200)
                If dbs.AnzahlZeilen > 0 Then
                    If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(573198)
                    lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
                End If

                dbs.HoleDaten(ResourceStrings.LookupString(573306) & siteId.ToString, False, False)

                hierwas = ResourceStrings.LookupString(573272)
                If dbs.AnzahlZeilen > 0 Then
                    If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(572599)
                    lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
                End If

                dbs.HoleDaten(ResourceStrings.LookupString(572580) & siteId.ToString, False, False)

                hierwas = ResourceStrings.LookupString(572667)
                If dbs.AnzahlZeilen > 0 Then
                    If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(572650)
                    lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
                End If

                dbs.HoleDaten(ResourceStrings.LookupString(572615) & siteId.ToString, False, False)
                hierwas = ResourceStrings.LookupString(572449)
                If dbs.AnzahlZeilen > 0 Then
                    If dbs.AnzahlZeilen > 1 Then hierwas = ResourceStrings.LookupString(572456)
                    lines.Add(ResourceStrings.LookupString(37345) & dbs.AnzahlZeilen & hierwas)
                End If
            End If
            ' A block is added only when at least one count line exists beyond the label line, so
            ' nodes with no related rows leave nothing in the list.
            If lines.Count > 1 Then
                If summaries.Count = 0 Then summaries.Add(header)
                For Each line As String In lines
                    summaries.Add(line)
                Next
            End If
            ' Each child call receives the same list, so its return value is not needed.
            For Each child As TreeNode In node.Nodes
                CollectNodeSummaries(child, summaries)
            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(572445), "", False, ResourceStrings.LookupString(29313))
        End Try
        ' This is the same list object the caller passed in, now extended with any new blocks.
        Return summaries
    End Function

    ''' <summary>
    ''' Returns one column from every row of the query for id, joined by the looked-up separator. It
    ''' also sets state from the tree node named in the first row's key column: 1 for
    ''' ReadOnlyNodeColor, 0 for LockedNodeColor, otherwise 2.
    ''' </summary>
    Public Function JoinNodeNames(id As Integer, ByRef state As Integer) As String
        Dim result As String = ""
        Try
            Dim sql As String = ResourceStrings.LookupString(572422) & id.ToString
            ' state is set before the query, so it stays 2 when the query fails, returns no rows
            ' or finds no unique node.
            state = 2
            Dim nodes As TreeNode()

            Dim dbs As New DBDaten(AppGlobals.FDB)
            dbs.HoleDaten(sql, True, False)
            If dbs.AnzahlZeilen > 0 Then
                ' Nodes.Find matches by node Name key and, with True, searches every level. Zero
                ' or several matches leave state at 2.
                nodes = My.Forms.frmMain.NavigationTree.Nodes.Find(dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(273717)).ToString, True)
                If nodes.Length = 1 Then
                    If nodes(0).ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then state = 1
                    ' This is tested after the read-only colour, so if both colours were equal, 0
                    ' would win.
                    If nodes(0).ForeColor = DatabaseUpdater.LockedNodeColor Then state = 0
                End If
                If dbs.AnzahlZeilen > 0 Then
                    result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(324715)).ToString
                    ' For example, rows holding A, B and C give A, separator, B, separator, C,
                    ' while a single row gives just A.
                    For i As Integer = 1 To dbs.AnzahlZeilen - 1
                        result = result & ResourceStrings.LookupString(10201) & dbs.Tabelle.Rows(i)(ResourceStrings.LookupString(324715)).ToString
                    Next
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(572865), "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns two columns of the first row joined by the looked-up separator. It returns an empty
    ''' string when no row is found or the read fails.
    ''' </summary>
    Public Function GetRecordPair(id As Integer) As String
        Dim result As String = ""
        Try
            Dim sql As String = ResourceStrings.LookupString(572714) & id.ToString
            Dim dbs As New DBDaten(AppGlobals.FDB)
            dbs.HoleDaten(sql, True, False)
            If dbs.AnzahlZeilen > 0 Then result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(565940), "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' A two-step lookup: the first query for id yields a tree node key and a linked id, and the
    ''' second query by that linked id yields the returned text. state follows the same 2/1/0 colour
    ''' rule as JoinNodeNames.
    ''' </summary>
    Public Function GetLinkedText(id As Integer, ByRef state As Integer) As String
        Dim result As String = ""
        Try

            state = 2
            Dim linkedId As Integer
            Dim dbs As New DBDaten(AppGlobals.FDB)
            dbs.HoleDaten(ResourceStrings.LookupString(353152) & id.ToString, False, False)
            If dbs.AnzahlZeilen > 0 Then
                Dim nodes As TreeNode() = My.Forms.frmMain.NavigationTree.Nodes.Find(dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)).ToString, True)
                If nodes.Length = 1 Then
                    If nodes(0).ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then state = 1
                    If nodes(0).ForeColor = DatabaseUpdater.LockedNodeColor Then state = 0
                End If
                ' Integer.Parse throws on a null or non-numeric value. The catch then logs it, the
                ' result stays empty and state keeps whatever the colour check already set.
                linkedId = Integer.Parse(dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(1786)).ToString)

                dbs.HoleDaten(ResourceStrings.LookupString(171073) & linkedId.ToString, False, False)
                ' If the second query finds no row, the result stays empty.
                If dbs.AnzahlZeilen > 0 Then result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString


            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(577507), "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns one column of the first row for id, or an empty string when there are no rows or an
    ''' error occurs. GetEntryCode, GetEntryTitle and GetEntryNote follow the same pattern with
    ''' other query prefixes and columns.
    ''' </summary>
    Public Function GetEntryName(id As Integer) As String
        Dim result As String = ""
        Try

            Dim dbs As New DBDaten(AppGlobals.FDB)

            dbs.HoleDaten(ResourceStrings.LookupString(349467) & id.ToString, False, False)
            If dbs.AnzahlZeilen > 0 Then
                result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(12567)).ToString

            End If
        Catch ex As Exception
            ' This passes empty strings where the functions above pass a looked-up text.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result

    End Function
    Public Function GetEntryCode(id As Integer) As String
        Dim result As String = ""
        Try

            Dim dbs As New DBDaten(AppGlobals.FDB)

            dbs.HoleDaten(ResourceStrings.LookupString(565919) & id.ToString, False, False)
            If dbs.AnzahlZeilen > 0 Then
                result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(62182)).ToString

            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result

    End Function
    Public Function GetEntryTitle(id As Integer) As String
        Dim result As String = ""
        Try

            Dim dbs As New DBDaten(AppGlobals.FDB)

            dbs.HoleDaten(ResourceStrings.LookupString(162347) & id.ToString, False, False)
            If dbs.AnzahlZeilen > 0 Then
                result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(12633)).ToString

            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function
    Public Function GetEntryNote(id As Integer) As String
        Dim result As String = ""
        Try

            Dim dbs As New DBDaten(AppGlobals.FDB)

            dbs.HoleDaten(ResourceStrings.LookupString(571916) & id.ToString, False, False)
            If dbs.AnzahlZeilen > 0 Then

                result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(106064)).ToString

            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Unlike the functions above, this one needs exactly one row; zero rows and several rows both
    ''' give an empty string.
    ''' </summary>
    Public Function GetSingleItemText(id As Integer) As String
        Dim result As String = ""
        Try
            Dim dbs As New DBDaten(AppGlobals.FDB)
            ' id is joined as an Integer, which VB converts to its decimal string form.
            dbs.HoleDaten(ResourceStrings.LookupString(565999) & id, True, False)
            If dbs.AnzahlZeilen = 1 Then
                result = dbs.Tabelle.Rows(0)(ResourceStrings.LookupString(12669)).ToString
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Counts via a query built from category and refText and returns that count. It shows a
    ''' critical message box when the count is below expectedCount.
    ''' </summary>
    Public Function CheckMinimumVersion(category As String, refText As String, expectedCount As Integer) As Integer
        Dim result As Integer
        Try
            Dim dbs As New DBDaten(AppGlobals.FDB)
            Dim count As Integer
            ' Single quotes in both arguments are doubled before insertion into the query text, so
            ' it's becomes it''s. refText appears four times and category twice.
            dbs.HoleDaten(ResourceStrings.LookupString(565819) & Replace(refText, "'", "''") & ResourceStrings.LookupString(565805) & Replace(category, "'", "''") & ResourceStrings.LookupString(565767) & Replace(refText, "'", "''") & ResourceStrings.LookupString(565774) & Replace(refText, "'", "''") & ResourceStrings.LookupString(565881) & Replace(category, "'", "''") & ResourceStrings.LookupString(565858) & Replace(refText, "'", "''"), True, False)
            ' No row is treated as meeting the expectation: count becomes expectedCount and no
            ' warning appears.
            If dbs.AnzahlZeilen = 0 Then
                count = expectedCount
            Else
                ' The first column of the first row must parse as an integer, or the catch logs
                ' the error and 0 is returned. For example, expectedCount 3 with a value of 2
                ' shows the warning and returns 2.
                count = Integer.Parse(dbs.Tabelle.Rows(0)(0).ToString)
            End If
            If count < expectedCount Then
                MsgBox(ResourceStrings.LookupString(565845), MsgBoxStyle.Critical, ResourceStrings.LookupString(565834))
            End If
            dbs.Tabelle.Clear()
            dbs.Tabelle.Dispose()
            result = count
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' result is still 0 if an exception occurred before it was assigned.
        Return result
    End Function
    ''' <summary>
    ''' Compacts the database behind connection with JRO.JetEngine. It copies the file to a temp
    ''' file in a working folder, compacts that copy into a target file, deletes the original and
    ''' moves the target into its place, then reconnects if the connection had been open. Each
    ''' failing file step logs, may show a message and returns False.
    ''' </summary>
    Public Function CompactDatabase(ByRef connection As DatenbankVerbindung, Optional showMessages As Boolean = False) As Boolean

        Dim result As Boolean = False
        Dim tempFile As String = ""
        Dim targetFile As String = ""
        Dim sourceFile As String = ""
        Try
            Try
                Dim wasConnected As Boolean = False

                ' The path is captured up front because the swap and the reconnect need it after
                ' the connection has been closed.
                Dim dataSource As String = connection.Verbindung.DataSource
                Dim fileInfo As New System.IO.FileInfo(connection.Verbindung.DataSource)
                ' The working folder is entry 6 of DataFolderNames appended to AppDirectory.
                Dim folder As String = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6)
                If Not System.IO.Directory.Exists(folder) Then
                    If showMessages = True Then MsgBox(ResourceStrings.LookupString(566164) & folder & ResourceStrings.LookupString(566232), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    ' Exit Try leaves the inner block before any file is touched, so the function
                    ' returns False.
                    Exit Try
                End If
                Dim engine As JRO.JetEngine
                engine = New JRO.JetEngine()

                tempFile = folder & ResourceStrings.LookupString(566034)
                targetFile = folder & ResourceStrings.LookupString(566040)
                sourceFile = connection.Verbindung.DataSource

                ' Disconnecting comes first so the file can be copied; wasConnected records
                ' whether to reconnect at the end.
                If connection.IstVerbunden Then
                    connection.Trennen()
                    wasConnected = True
                End If


                If System.IO.File.Exists(tempFile) Then
                    Try
                        ' Waiting pattern used throughout: up to 35 checks 200 ms apart, about 7
                        ' seconds, with DoEvents keeping the UI responsive. After the limit the
                        ' step is tried anyway, and a file that is still locked throws into the
                        ' local catch.
                        For intZ = 1 To 35
                            If lorreVel.modShared.IsFileInUse(tempFile) Then
                                Threading.Thread.Sleep(200)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                Exit For
                            End If
                        Next
                        System.IO.File.Delete(tempFile)
                    Catch ex As Exception
                        If showMessages = True Then MsgBox(ResourceStrings.LookupString(42800) & tempFile & ResourceStrings.LookupString(17918), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                        lorreVel.clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
                        Return result
                    End Try
                End If
                Try
                    For intZ = 1 To 35
                        ' The copy waits until both the source and the temp file are free.
                        If lorreVel.modShared.IsFileInUse(sourceFile) Or lorreVel.modShared.IsFileInUse(tempFile) Then
                            Threading.Thread.Sleep(200)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            Exit For
                        End If
                    Next
                    ' File.Copy without overwrite throws if tempFile exists, which the deletion
                    ' above prevents.
                    System.IO.File.Copy(sourceFile, tempFile)
                Catch ex As Exception
                    If showMessages = True Then MsgBox(ResourceStrings.LookupString(42800) & sourceFile & ResourceStrings.LookupString(566029), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
                    Return result
                End Try

                ' A leftover target from an earlier run is removed before compacting writes to
                ' that path.
                If System.IO.File.Exists(targetFile) Then
                    Try
                        For intZ = 1 To 35
                            If lorreVel.modShared.IsFileInUse(targetFile) Then

                                Threading.Thread.Sleep(200)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                Exit For
                            End If
                        Next
                        System.IO.File.Delete(targetFile)
                    Catch ex As Exception
                        If showMessages = True Then MsgBox(ResourceStrings.LookupString(42800) & targetFile & ResourceStrings.LookupString(566112), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                        lorreVel.clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
                        Return result
                    End Try
                End If

                ' Both arguments are connection strings built from looked-up text around the file
                ' paths. The compacted copy of tempFile goes to targetFile, and the original stays
                ' untouched until the swap.
                Dim cmtSource As String = ResourceStrings.LookupString(579798) & tempFile & ResourceStrings.LookupString(579623)
                Dim cmtTarget As String = ResourceStrings.LookupString(579798) & targetFile & ResourceStrings.LookupString(566080)

                ' A failure here has no local catch, so it reaches the outer catch, the function
                ' returns False and the original file remains in place.
                engine.CompactDatabase(cmtSource, cmtTarget)
                Try
                    ' Closing any open connection, releasing the OleDb pool and running GC is
                    ' meant to free handles on the files before the swap.
                    If connection.IstVerbunden Then
                        connection.Verbindung.Close()
                        System.Data.OleDb.OleDbConnection.ReleaseObjectPool()
                    End If
                    GC.Collect()
                    System.Windows.Forms.Application.DoEvents()
                    For intZ = 1 To 35
                        If lorreVel.modShared.IsFileInUse(tempFile) Then

                            Threading.Thread.Sleep(200)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            Exit For
                        End If
                    Next

                    ' The original is deleted first because the two-argument File.Move throws when
                    ' the destination exists. Between the delete and the move, the compacted data
                    ' exists only in targetFile.
                    System.IO.File.Delete(dataSource)
                    System.IO.File.Move(targetFile, dataSource)

                Catch ex As Exception
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
                    Return result
                End Try

                If wasConnected = True Then
                    For intZ = 1 To 35
                        If lorreVel.modShared.IsFileInUse(cmtSource) Or lorreVel.modShared.IsFileInUse(cmtTarget) Then
                            Threading.Thread.Sleep(200)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            Exit For
                        End If
                    Next
                    ' Reconnects to the same path with looked-up arguments, and only when the
                    ' connection was open at the start.
                    connection.Verbinden(dataSource, ResourceStrings.LookupString(177854), False, True, True)
                End If
                ' result is set before cleanup, so an exception during cleanup is logged by the
                ' outer catch and True is still returned.
                result = True

                ' tempFile is deleted only if it is free after the wait; otherwise it remains and
                ' is removed at the start of the next run.
                If tempFile.Length > 0 Then
                    If System.IO.File.Exists(tempFile) Then
                        For intZ = 1 To 35
                            If lorreVel.modShared.IsFileInUse(tempFile) Then
                                Threading.Thread.Sleep(200)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                Exit For
                            End If
                        Next

                        If lorreVel.modShared.IsFileInUse(tempFile) = False Then System.IO.File.Delete(tempFile)

                    End If
                End If
                ' The same wait-then-delete rule applies to targetFile if it still exists after
                ' the move.
                If targetFile.Length > 0 Then
                    If System.IO.File.Exists(targetFile) Then
                        For intZ = 1 To 35
                            If lorreVel.modShared.IsFileInUse(targetFile) Then
                                Threading.Thread.Sleep(200)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                Exit For
                            End If
                        Next

                        If lorreVel.modShared.IsFileInUse(targetFile) = False Then System.IO.File.Delete(targetFile)

                    End If
                End If

            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        Finally
        End Try
        ' Returns False unless every step up to and including the reconnect completed.
        Return result
    End Function
End Module
