' Database maintenance helpers for the main data connection. Two methods walk a chain of parent
' rows until they reach a row of a given type. Several methods load an identifier from one row and
' pass it, with a second table, to BuildUniqueVersionName to produce display text. Other methods
' sort rows, upgrade the stored version record (calling EnsureYearRows partway through), rebuild
' the access-level cache and fill a name-to-id list. Most methods catch exceptions, report them
' through jvErr and return a default value such as -1, an empty string or False.
Option Explicit On
Option Strict On

Imports lorreVel
Imports lorreVel.clsJvErr
Imports ResourceStrings

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Follows parent links from row u_id until it reaches a row whose type field is 2 or 3, then
    ''' looks up a second table and returns its id column. Returns -1 if any lookup along the way
    ''' does not yield exactly one row, or if an exception is reported. The recursion ends only when
    ''' such a row is reached or a lookup fails.
    ''' </summary>
    Private Function GetEntityId(u_id As Integer) As Integer
        Dim agg_uid As Integer = -1
        Try
            Dim dr As System.Data.DataRow
            Dim uId As Integer
            Dim aggIdNr As Integer
            Dim u1 As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim u2 As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Builds the query by appending the numeric id to the looked-up command text, so u_id
            ' must be a plain integer value.
            u1.HoleDaten(LookupString(568006) & u_id.ToString, False, False)
            If u1.AnzahlZeilen = 1 Then
                dr = u1.Tabelle.Rows(0)
                If Integer.Parse(dr(LookupString(566592)).ToString) = 2 Or Integer.Parse(dr(LookupString(566592)).ToString) = 3 Then
                    Dim aId As Integer
                    ' When the preferred id column is null, the fallback column is used and aId
                    ' records which one was taken. For example, a null preferred column with 57 in
                    ' the fallback gives uId = 57 and aId = 0. A non-null preferred column gives
                    ' aId = 1.
                    If dr(LookupString(567984)) Is DBNull.Value Then
                        uId = Integer.Parse(dr(LookupString(10198)).ToString)
                        aId = 0
                    Else
                        uId = Integer.Parse(dr(LookupString(567984)).ToString)
                        aId = 1
                    End If
                    aggIdNr = Integer.Parse(dr(LookupString(575859)).ToString)
                    ' The second lookup matches on all three values, so the same uId can resolve
                    ' differently depending on aggIdNr and on which column supplied it.
                    u2.HoleDaten(LookupString(568894) & CStr(uId) & LookupString(644392) & aggIdNr.ToString & LookupString(644359) & CStr(aId), True, False)
                    ' Zero or several matches leave agg_uid at -1 instead of picking a row.
                    If u2.AnzahlZeilen = 1 Then agg_uid = Integer.Parse(u2.Tabelle.Rows(0)(LookupString(227)).ToString)
                Else
                    ' Rows of any other type delegate to their parent, and the parent's result is
                    ' returned unchanged.
                    agg_uid = GetEntityId(Integer.Parse(dr(LookupString(226768)).ToString))
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return agg_uid
    End Function

    ''' <summary>
    ''' Walks the same parent chain as GetEntityId but stops at type 4 or 5. It returns the row's
    ''' own id directly, with no second lookup: the preferred column if it is set, otherwise the
    ''' fallback column. For example, type 1 → parent type 4 with a null preferred column and 88 in
    ''' the fallback gives 88. Failure gives -1.
    ''' </summary>
    Private Function ResolveGroupId(u_id As Integer) As Integer
        Dim agg_uie As Integer = -1
        Try
            Dim dr As System.Data.DataRow
            Dim u1 As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim u2 As DBDaten = New DBDaten(AppGlobals.FDB)

            u1.HoleDaten(LookupString(568006) & u_id.ToString, False, False)
            If u1.AnzahlZeilen = 1 Then
                dr = u1.Tabelle.Rows(0)
                If Integer.Parse(dr(LookupString(566592)).ToString) = 4 Or Integer.Parse(dr(LookupString(566592)).ToString) = 5 Then
                    If dr(LookupString(567984)) Is DBNull.Value Then
                        agg_uie = CType(dr(LookupString(10198)).ToString, Integer)
                    Else
                        agg_uie = CType(dr(LookupString(567984)).ToString, Integer)
                    End If
                Else
                    agg_uie = ResolveGroupId(CType(dr(LookupString(226768)).ToString, Integer))
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return agg_uie
    End Function

    ''' <summary>
    ''' Maps both DBNull and an empty string to the same placeholder text. If o is Nothing,
    ''' o.ToString throws; that exception is reported and an empty string is returned.
    ''' </summary>
    Public Function ToDisplayText(o As Object) As String
        Dim s As String = ""
        Try
            If o Is DBNull.Value Then
                s = LookupString(29325)
            Else
                If String.Equals("", o.ToString) Then
                    s = LookupString(29325)
                Else
                    s = o.ToString
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Reads the identifier string from the row with key ID and hands it, with a freshly loaded
    ''' table, to BuildUniqueVersionName. Only this caller passes True and b_id, while the title,
    ''' description and lookup variants pass False and 0. If no row exists, the result is an empty
    ''' string.
    ''' </summary>
    Public Function BuildLabelText(ID As Integer, b_id As Integer) As String
        Dim s As String = ""
        Try
            Dim agg_id_nr As String
            Dim u2c As DBDaten = New DBDaten(AppGlobals.FDB)
            u2c.HoleDaten(LookupString(331109) & ID.ToString, False, False)
            If u2c.AnzahlZeilen > 0 Then
                ' Only the first row is used, even when the query returns more than one.
                agg_id_nr = u2c.Tabelle.Rows(0)(LookupString(43860)).ToString
                Dim single_agg As DBDaten = New DBDaten(AppGlobals.FDB)
                single_agg.HoleDaten(LookupString(34250), True, False)
                s = BuildUniqueVersionName(single_agg, LookupString(58040), agg_id_nr, True, b_id, True)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Uses the same pattern as BuildLabelText but with a different source table and column, and
    ''' without the b_id argument.
    ''' </summary>
    Public Function GetTitleText(agg_uid As Integer) As String
        Dim s As String = ""
        Try
            Dim agg_id_nr As String
            Dim u1 As DBDaten = New DBDaten(AppGlobals.FDB)
            u1.HoleDaten(LookupString(331109) & agg_uid.ToString, False, False)
            If u1.AnzahlZeilen > 0 Then
                agg_id_nr = u1.Tabelle.Rows(0)(LookupString(43860)).ToString
                Dim types As New DBDaten(AppGlobals.FDB)
                types.HoleDaten(LookupString(644360), True, False)
                s = BuildUniqueVersionName(types, LookupString(171438), agg_id_nr, False, 0, True)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Uses the same pattern as GetTitleText with yet another table and column, so the three text
    ''' builders differ only in the data they feed to BuildUniqueVersionName.
    ''' </summary>
    Public Function GetDescriptionText(agg_uid As Integer) As String
        Dim s As String = ""
        Try
            Dim agg_id_nr As String
            Dim u1 As DBDaten = New DBDaten(AppGlobals.FDB)
            u1.HoleDaten(LookupString(331109) & agg_uid.ToString, False, False)
            If u1.AnzahlZeilen > 0 Then
                agg_id_nr = u1.Tabelle.Rows(0)(LookupString(43860)).ToString
                Dim single_agg As DBDaten = New DBDaten(AppGlobals.FDB)
                single_agg.HoleDaten(LookupString(644436), True, False)
                s = BuildUniqueVersionName(single_agg, LookupString(323830), agg_id_nr, False, 0, True)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Skips the row lookup and passes cs straight through as the identifier.
    ''' </summary>
    Public Function BuildLookupText(cs As String) As String
        Dim s As String = ""
        Try
            Dim ds As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim new_u As DBDaten = New DBDaten(AppGlobals.FDB)
            new_u.HoleDaten(LookupString(645821), True, False)
            s = BuildUniqueVersionName(new_u, LookupString(13887), cs, False, 0, True)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Insertion sort that fills Liste_Rows with the rows of tbl_rws in ascending order, comparing
    ''' the fields in Liste_Felder left to right. A new row goes in front of the first existing row
    ''' that is strictly greater. Rows that compare equal therefore keep their input order. Empty
    ''' input leaves the list empty.
    ''' </summary>
    Public Sub InsertSortedRows(tbl_rws As System.Data.DataRowCollection, Liste_Rows As List(Of System.Data.DataRow), Liste_Felder As List(Of String))
        Liste_Rows.Clear()
        If tbl_rws.Count = 0 Then Exit Sub
        Try
            Liste_Rows.Add(tbl_rws(0))
            For a As Integer = 1 To tbl_rws.Count - 1 Step 1
                Dim Einfuegen As Boolean = False
                Dim index_A As Integer
                Dim sort_a As String
                Dim sort_b As String
                Dim aa As Integer
                Dim bb As Integer
                For b As Integer = 0 To Liste_Rows.Count - 1 Step 1
                    For bf As Integer = 0 To Liste_Felder.Count - 1 Step 1
                        Dim fld As String = Liste_Felder(bf)
                        ' Null field values are compared as empty strings.
                        If tbl_rws(a)(Liste_Felder(bf)) Is DBNull.Value Then sort_a = "" Else sort_a = tbl_rws(a)(Liste_Felder(bf)).ToString
                        If Liste_Rows(b)(Liste_Felder(bf)) Is DBNull.Value Then sort_b = "" Else sort_b = Liste_Rows(b)(Liste_Felder(bf)).ToString
                        ' Numeric comparison is used only when both values parse as Int32, so "9"
                        ' sorts before "10". If one side is empty or text, both are compared as
                        ' strings, so "10" would sort before "9a".
                        If Int32.TryParse(sort_a, aa) And Int32.TryParse(sort_b, bb) Then
                            If aa < bb Then
                                Einfuegen = True
                                ' Exit For here leaves only the field loop; the check on Einfuegen
                                ' below then leaves the row loop.
                                Exit For
                            ElseIf aa > bb Then
                                ' Once the new row is greater on this field, later fields are not
                                ' consulted and the scan moves on to the next existing row.
                                Exit For
                            End If
                        Else
                            If sort_a < sort_b Then
                                Einfuegen = True
                                Exit For
                            ElseIf sort_a > sort_b Then
                                Exit For
                            End If
                        End If
                    Next
                    If Einfuegen Then
                        index_A = b
                        Exit For
                    End If
                Next
                If Einfuegen Then
                    Liste_Rows.Insert(index_A, tbl_rws(a))
                Else
                    ' If no existing row is greater, the new row is appended at the end.
                    Liste_Rows.Add(tbl_rws(a))
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reads the stored version string from the settings row and splits it into three integer
    ''' parts, reusing the Id, Width and Height slots of a PageRecord. The upgrade runs only when
    ''' the third part is 22 or 23 and either the assembly MinorRevision is 24 or the application
    ''' major version is above 12. Any other state returns True without changes.
    ''' </summary>
    Public Function UpgradeDatabase() As Boolean
        Try
            Dim executingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim assemblyName As System.Reflection.AssemblyName = executingAssembly.GetName()
            Dim newVersion As Version = assemblyName.Version
            Dim ok As Boolean = False

            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(LookupString(218251), True, False)
            ' Requires at least one settings row; an empty table throws, and the method returns
            ' False.
            Dim version_flm As String = data.Tabelle.Rows(0)(LookupString(21859)).ToString
            Dim AkV As DocumentTools.PageRecord

            AkV.Caption = data.Tabelle.Rows(0)(LookupString(496959)).ToString
            AkV.Id = 0
            AkV.Width = 0
            AkV.Height = 0
            Dim vl() As String = Split(version_flm, LookupString(22237), -1)
            ' A missing or non-numeric part stays 0. For example, parts "12","0","22" give Id 12,
            ' Width 0 and Height 22.
            If vl.Length > 0 Then Integer.TryParse(vl(0), AkV.Id)
            If vl.Length > 1 Then Integer.TryParse(vl(1), AkV.Width)
            If vl.Length > 2 Then Integer.TryParse(vl(2), AkV.Height)
            ' And binds tighter than Or, so both alternatives require Height 22 or 23.
            If newVersion.MinorRevision = 24 And (AkV.Height = 22 Or AkV.Height = 23) Or My.Application.Info.Version.Major > 12 And (AkV.Height = 22 Or AkV.Height = 23) Then
                Dim vla() As String = Split(AppGlobals.FDB.Verbindung.DataSource.ToString, LookupString(22235))
                Dim vld As String = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & LookupString(22235) & vla(vla.Length - 1)
                Dim worked As Boolean
                Dim ValueOverrides_database As New DBDaten(AppGlobals.FDB)
                ' The five commands run in order and the method stops at the first failure.
                ' Commands that already ran are not undone here.
                worked = ValueOverrides_database.pfcSqlCmd(LookupString(645876), False)
                If worked = False Then Return False
                worked = ValueOverrides_database.pfcSqlCmd(LookupString(645832), False)
                If worked = False Then Return False
                worked = ValueOverrides_database.pfcSqlCmd(LookupString(645645), False)
                If worked = False Then Return False
                worked = ValueOverrides_database.pfcSqlCmd(LookupString(645710), False)
                If worked = False Then Return False
                worked = ValueOverrides_database.pfcSqlCmd(LookupString(646040), False)
                If worked = False Then Return False

                Dim z17 As New DBDaten(AppGlobals.FDB)
                Dim z21 As New DBDaten(AppGlobals.FDB)
                z17.HoleDaten(LookupString(228619), False, False)
                ' For each row whose type column holds the matching text, a replacement id is
                ' looked up by V_ID. If that row has a non-null value, the type and id are
                ' rewritten to it. All changes are saved together afterwards.
                For i As Integer = 0 To z17.AnzahlZeilen - 1
                    If Object.Equals(z17.Tabelle.Rows(i)(LookupString(80362)), LookupString(81541)) Then
                        Dim V_ID As Integer = CType(z17.Tabelle.Rows(i)(LookupString(114733)), Integer)
                        z21.HoleDaten(LookupString(171073) & V_ID.ToString, True, False)
                        If z21.AnzahlZeilen > 0 Then
                            Dim dr As System.Data.DataRow = z21.Tabelle.Rows(0)
                            If Not dr(LookupString(1747)) Is DBNull.Value Then
                                z17.Tabelle.Rows(i)(LookupString(80362)) = LookupString(78720)
                                z17.Tabelle.Rows(i)(LookupString(114733)) = dr(LookupString(1747))
                            End If
                        End If
                    End If
                Next
                z17.Speichern("", Nothing)

                Dim tmp As New DBDaten(AppGlobals.FDB)
                tmp.HoleDaten(LookupString(646099), True, False)
                If tmp.AnzahlZeilen > 0 Then
                    ' ok is set only when the first row of this query holds the expected text. It
                    ' decides whether the settings column is written further down.
                    If tmp.Tabelle.Rows(0)(LookupString(137751)).ToString = LookupString(645951) Then ok = True
                End If

                EnsureYearRows()
                Dim data231 As New DBDaten(AppGlobals.FDB)
                data231.HoleDaten(LookupString(218251), True, False)
                ' The extra command runs only while the table has fewer than 9 columns, so running
                ' the upgrade again skips it.
                If data231.Tabelle.Columns.Count < 9 Then
                    worked = data231.pfcSqlCmd(LookupString(645946), False)
                    If worked = False Then Return False
                End If
                Dim dataVSub As New DBDaten(AppGlobals.FDB)
                dataVSub.HoleDaten(LookupString(218251), True, False)
                ' The previous version string is copied into this column only if it is still null,
                ' so the earliest recorded value is kept across upgrades.
                If dataVSub.Tabelle.Rows(0)(LookupString(356873)) Is DBNull.Value Then dataVSub.Tabelle.Rows(0)(LookupString(356873)) = dataVSub.Tabelle.Rows(0)(LookupString(21859))
                If newVersion.Major <> 12 Then
                    dataVSub.Tabelle.Rows(0)(LookupString(21859)) = LookupString(645959)
                Else
                    ' For major version 12, the version is rebuilt as Major, Minor and
                    ' MinorRevision joined by the separator. For example, version 12.3 with
                    ' MinorRevision 24 gives parts 12, 3 and 24.
                    Dim newAcadVersion As String = newVersion.Major & LookupString(22237) & newVersion.Minor & LookupString(22237) & CInt(newVersion.MinorRevision)
                    dataVSub.Tabelle.Rows(0)(LookupString(21859)) = newAcadVersion
                End If
                ' Stores the parsed third part, which is 22 or 23 on this path.
                dataVSub.Tabelle.Rows(0)(LookupString(356985)) = AkV.Height
                dataVSub.Tabelle.Rows(0)(LookupString(645966)) = LookupString(23764)
                If ok = True Then dataVSub.Tabelle.Rows(0)(LookupString(356868)) = LookupString(645298)
                dataVSub.Speichern("", Nothing)
            End If
            Return True
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes sure ten consecutive year rows exist, from Major+1992 to Major+2001. For example,
    ''' Major 13 covers 2005 to 2014. Each missing row is inserted with three zero counters and
    ''' saved. The method then trims older rows from a second table.
    ''' </summary>
    Public Sub EnsureYearRows()
        Try
            Dim data As New DBDaten(AppGlobals.FDB)
            For i As Integer = My.Application.Info.Version.Major + 1992 To My.Application.Info.Version.Major + 2001
                ' The same DBDaten object is reused for each query, and a save follows each
                ' insert, so a failure partway keeps the years already added.
                data.HoleDaten(LookupString(645308) & i, True, False)
                If data.AnzahlZeilen = 0 Then
                    Dim dr As System.Data.DataRow = data.Tabelle.NewRow
                    dr(LookupString(137751)) = i
                    dr(LookupString(487021)) = 0
                    dr(LookupString(486988)) = 0
                    dr(LookupString(280727)) = 0
                    data.Tabelle.Rows.Add(dr)
                    data.Speichern("", Nothing)
                End If
            Next

            Dim c17 As New DBDaten(AppGlobals.FDB)
            Dim c17s As New DBDaten(AppGlobals.FDB)
            c17s.HoleDaten(LookupString(645278), True, False)
            ' Only runs when more than 10 rows exist, and it never reaches the last 10 rows. For
            ' example, 13 rows mean indices 0 to 2 are examined.
            If c17s.AnzahlZeilen > 10 Then
                For r As Integer = 0 To c17s.Tabelle.Rows.Count - 11
                    Dim row As System.Data.DataRow
                    row = c17s.Tabelle.Rows(r)
                    ' A row is deleted only when columns 2, 3 and 4 all equal the compared text.
                    ' The first row that does not match ends the whole method, so the deletion
                    ' affects only a leading run.
                    If row(2).ToString = LookupString(29313) And row(3).ToString = LookupString(29313) And row(4).ToString = LookupString(29313) Then
                        Dim del_cmd As String = LookupString(645370) & row(1).ToString
                        c17.pfcSqlCmd(del_cmd, False)
                    Else
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites one column of the first settings row and saves it; UpgradeDatabase may set this
    ''' same column.
    ''' </summary>
    Public Sub SaveStringSetting(v_subst As String)
        Try
            Dim ds As New DBDaten(AppGlobals.FDB)
            Dim ok As Boolean = ds.HoleDaten(LookupString(218251), True, False)
            ds.Tabelle.Rows(0)(LookupString(356868)) = v_subst
            ds.Speichern("", Nothing)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds AppGlobals.MenuAccessLevels from the login table on AppGlobals.DataConnection. Only
    ''' names that also appear in the user list read through a separate connection are kept. Logins
    ''' with no matching user are deleted from the table and saved. Because the cache is cleared
    ''' first, an exception leaves it partly filled.
    ''' </summary>
    Public Sub RefreshCachedKeys()
        Try
            AppGlobals.MenuAccessLevels.Clear()
            Dim vc_users As New List(Of String)
            Dim jvc As New lorreVel.DatenbankVerbindung(LookupString(33196))
            Dim joc As Boolean = jvc.Verbinden(LookupString(270585), "", False, True, True)
            Dim ds As New DBDaten(jvc)
            Dim ok As Boolean = ds.HoleDaten(LookupString(419621), True, False)
            For Each wrr As System.Data.DataRow In ds.Tabelle.Rows
                vc_users.Add(wrr(LookupString(312630)).ToString)
            Next
            Dim remove_vc_logins As New List(Of System.Data.DataRow)
            ' If DataConnection is not connected, the cache stays empty and nothing is deleted.
            If AppGlobals.DataConnection.IstVerbunden Then
                Dim ds2 As New DBDaten(AppGlobals.DataConnection)
                ds2.HoleDaten(LookupString(645340), True, False)
                For Each wrr As System.Data.DataRow In ds2.Tabelle.Rows
                    If vc_users.Contains(wrr(LookupString(414128)).ToString) Then
                        AppGlobals.MenuAccessLevels.Add(wrr(LookupString(414128)).ToString, CType(wrr(LookupString(218583)).ToString, Integer))
                    Else
                        remove_vc_logins.Add(wrr)
                    End If
                Next
                If remove_vc_logins.Count > 0 Then
                    ' Rows are collected during enumeration and deleted afterwards, so the row
                    ' collection is not changed while the loop is reading it.
                    For Each rRow As System.Data.DataRow In remove_vc_logins
                        ds2.Tabelle.Rows(ds2.Tabelle.Rows.IndexOf(rRow)).Delete()
                    Next
                End If
                ds2.Speichern("", Nothing)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Clears vcs and fills it with name-to-id pairs for project prj_id. In one case a single query
    ''' supplies everything. Otherwise several queries are merged, and the first source to add a
    ''' name wins. Entries for each major version from 16 up to the running one are then added.
    ''' </summary>
    Public Sub LoadCacheEntries(prj_id As Integer, use_db As String, vcs As System.Collections.Generic.SortedList(Of String, Integer))
        Try
            Dim cmd As String
            Dim data_ As New DBDaten(AppGlobals.DataConnection)
            vcs.Clear()
            Dim worked As Boolean = data_.HoleDaten(LookupString(645175) & prj_id, True, False)
            ' Needs the project row to exist; if it is missing, an exception is thrown and
            ' reported, and vcs is left empty.
            Dim useAllUsers As Boolean = CType(data_.Tabelle.Rows(0)(LookupString(362594)), Boolean)

            ' The all-users query uses plain Add without a ContainsKey check, so a duplicate name
            ' makes SortedList throw and stops the fill at that point.
            If String.Equals(use_db.ToUpper, LookupString(533993)) Or useAllUsers Then
                cmd = LookupString(312818)
                data_.HoleDaten(cmd, True, False)
                For Each wr As System.Data.DataRow In data_.Tabelle.Rows
                    vcs.Add(wr(LookupString(312630)).ToString, CType(wr(LookupString(227)).ToString, Integer))
                Next
            Else
                ' Runs one query per entry in DatabaseUpdater.vllCustomerTypes; the list is read
                ' here and can be extended at the end of this method.
                For Each CustomerType As String In DatabaseUpdater.vllCustomerTypes
                    cmd = LookupString(645150) & CustomerType & LookupString(463377)
                    data_.HoleDaten(cmd, True, False)
                    For Each wr As System.Data.DataRow In data_.Tabelle.Rows
                        If vcs.ContainsKey(wr(LookupString(312630)).ToString) = False Then vcs.Add(wr(LookupString(312630)).ToString, CType(wr(LookupString(227)).ToString, Integer))
                    Next
                Next

                cmd = LookupString(645185)
                cmd = cmd & LookupString(645408) & prj_id & LookupString(645382) & prj_id & LookupString(645454)
                data_.HoleDaten(cmd, True, False)
                Dim num As Integer = 0
                For Each wr As System.Data.DataRow In data_.Tabelle.Rows
                    Dim u_ As Boolean
                    Try
                        ' Rows whose checked column parses as an integer are skipped; only
                        ' non-numeric or empty values are added. For example, "42" is skipped,
                        ' while "abc" or a null value is added.
                        u_ = Integer.TryParse(wr(LookupString(646798)).ToString, num)
                    Catch ex As Exception
                        u_ = False
                    End Try
                    If u_ Then
                    Else
                        If vcs.ContainsKey(wr(LookupString(312630)).ToString) = False Then vcs.Add(wr(LookupString(312630)).ToString, CType(wr(LookupString(227)).ToString, Integer))
                    End If
                Next

                cmd = LookupString(646898) & prj_id
                data_.HoleDaten(cmd, True, False)
                For Each wr As System.Data.DataRow In data_.Tabelle.Rows
                    If vcs.ContainsKey(wr(LookupString(312630)).ToString) = False Then vcs.Add(wr(LookupString(312630)).ToString, CType(wr(LookupString(227)).ToString, Integer))
                Next

                cmd = LookupString(646693)
                cmd = cmd & LookupString(646761) & prj_id & LookupString(647081)
                data_.HoleDaten(cmd, True, False)
                For Each wr As System.Data.DataRow In data_.Tabelle.Rows
                    If vcs.ContainsKey(wr(LookupString(312630)).ToString) = False Then vcs.Add(wr(LookupString(312630)).ToString, CType(wr(LookupString(227)).ToString, Integer))
                Next

                cmd = LookupString(647041)
                cmd = cmd & LookupString(647116)
                cmd = cmd & LookupString(646923)
                cmd = cmd & LookupString(646995) & prj_id & LookupString(54824)
                data_.HoleDaten(cmd, True, False)
                For Each wr As System.Data.DataRow In data_.Tabelle.Rows
                    ' This source uses a different pair of key and value columns from the earlier
                    ' queries.
                    If vcs.ContainsKey(wr(LookupString(414128)).ToString) = False Then vcs.Add(wr(LookupString(414128)).ToString, CType(wr(LookupString(420829)).ToString, Integer))
                Next
            End If

            ' Runs only when the major version is 16 or more. A version row is used only when
            ' exactly one row matches, and new names are also appended to vllCustomerTypes.
            For x1 As Integer = 16 To My.Application.Info.Version.Major
                data_.HoleDaten(LookupString(646322) & x1.ToString & LookupString(22239), True, False)
                If data_.AnzahlZeilen = 1 Then
                    Dim wr As System.Data.DataRow = data_.Tabelle.Rows(0)
                    If vcs.ContainsKey(wr(LookupString(414128)).ToString) = False Then
                        vcs.Add(wr(LookupString(414128)).ToString, CType(wr(LookupString(218583)).ToString, Integer))
                        DatabaseUpdater.vllCustomerTypes.Add(wr(LookupString(414128)).ToString)
                    End If
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first separator-delimited part of the stored version as an integer; for example,
    ''' parts "12","0","22" give 12. Returns -1 when the main connection is not connected or on any
    ''' exception, and errors are not reported through jvErr here.
    ''' </summary>
    Public Function ReadStoredVersion() As Integer
        Try
            Dim release As Integer
            Dim main_rel As Integer = -1
            release = main_rel
            Dim connected As Boolean = AppGlobals.FDB.IstVerbunden
            If connected Then
                Dim data_databaseFormat As New DBDaten(AppGlobals.FDB)
                data_databaseFormat.HoleDaten(LookupString(112238), True, False)
                Dim vla() As String = Split(data_databaseFormat.Tabelle.Rows(0)(LookupString(21859)).ToString, LookupString(22237))
                release = CType(vla(0), Integer)
            End If
            Return release
        Catch ex As Exception
            Return -1
        End Try
    End Function

End Module
