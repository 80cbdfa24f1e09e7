' Fills the form's tree-style C1FlexGrid (DataGrid) with one branch per entry of LIAuswahl, in two
' variants. Both start the same way: they reset the grid inside BeginUpdate, load SettingsData,
' and load AssignmentData once from command text built from the selected IDs and the license
' filter. They then add level 0 rows for the selections and level 1 rows for ModGefTeile rows that
' Hakensetzen accepts, with level 2 rows and detail rows below. BuildPlanGridCompact also prunes
' branches that end up with no detail rows. Both finish by setting the header labels, calling
' ApplyColumnLayout, expanding the nodes and styling header columns 4 to 12.
Imports lorreVel
Imports lorreVel.clsJvErr

Partial Public Class BeginProcessForm
    Inherits frmParGrand

    Private Sub BuildPlanGrid()

        ' Records whether BeginUpdate has run, so the Catch only calls EndUpdate when a matching
        ' BeginUpdate was issued.
        Dim updating As Boolean = False

        Try


            Dim s As String = ""

            With DataGrid
                ' Thirteen columns: columns 0 to 3 hold the tree text at increasing depth, and
                ' columns 4 to 12 are the ones whose header cells are styled at the end.
                .Cols.Count = 13
                .BeginUpdate()
                updating = True
                ' Keeping one row keeps only the fixed header row 0 and drops the previous build.
                ' The merged ranges are cleared because they refer to row indices that the new
                ' rows would reuse.
                .Rows.Count = 1
                .MergedRanges.Clear()

                ' These DBDaten instances are reused across every loop iteration. Each Tabelle is
                ' read right after the HoleDaten call on the same instance and before that
                ' instance's next call.
                Dim acc As New DBDaten(AppGlobals.SecondaryConnection)
                Dim gcl As New DBDaten(AppGlobals.SecondaryConnection)
                Dim ModGefTeile As New DBDaten(AppGlobals.FDB)
                Dim GefTeile As New DBDaten(AppGlobals.FDB)
                Dim t0 As New DBDaten(AppGlobals.FDB)
                Dim Sql As New DBDaten(AppGlobals.SecondaryConnection)
                Dim GefMass As New DBDaten(AppGlobals.FDB)

                .DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw

                ' Sql is loaded once here. It is then searched in memory with Select for each
                ' sub-assignment row, not fetched again per row.
                Sql.HoleDaten(ResourceStrings.LookupString(171356), True, False)

                SettingsData.HoleDaten(ResourceStrings.LookupString(164541), True, False)

                Dim t As String = ResourceStrings.LookupString(164481)

                ' Builds the ID list: each selected ID followed by the separator text. For IDs 4
                ' and 9 this gives prefix, 4, separator, 9, separator.
                For Each kvp As KeyValuePair(Of Integer, Moddaten) In LIAuswahl
                    t += kvp.Value.ID & ResourceStrings.LookupString(19217)
                Next
                ' Cuts the last character off t. If LIAuswahl is empty, this cut falls on the
                ' prefix text itself.
                t = t.Substring(0, t.Length - 1)
                t += ResourceStrings.LookupString(54824)

                Dim lic As String = GetLicenseFilter()
                ' The license filter is appended only when it is longer than five characters; a
                ' shorter result leaves t unchanged.
                If lic.Length > 5 Then
                    t += lic
                End If

                ' The two replacements run after the filter is appended, so they also apply to the
                ' filter text.
                t = t.Replace(ResourceStrings.LookupString(59723), ResourceStrings.LookupString(29325))
                t = t.Replace(ResourceStrings.LookupString(164545), ResourceStrings.LookupString(164553))

                ' AssignmentData is loaded once for all selections. The inner loops only search it
                ' with Select.
                AssignmentData.HoleDaten(t, True, False)

                Dim n As Integer
                Dim m As C1.Win.C1FlexGrid.CellRange
                Dim Info As String

                For Each kvp As KeyValuePair(Of Integer, Moddaten) In LIAuswahl

                    ' Level 0 row: UserData keeps the dictionary key and column 0 the name. The
                    ' merge across all 13 columns lets the name span the row.
                    Dim r As C1.Win.C1FlexGrid.Row = .Rows.Add()
                    If PermissionLevel < 2 Then r.AllowEditing = False

                    r.IsNode = True
                    r.Node.Level = 0
                    r.AllowEditing = False
                    r.Height = RowHeight

                    r.UserData = kvp.Key
                    r.Item(0) = kvp.Value.Modname

                    m = .GetCellRange(r.Index, 0, r.Index, .Cols.Count - 1)
                    m.Style = .Styles(ResourceStrings.LookupString(164405))
                    .MergedRanges.Add(m)

                    ' The rows below this selection are fetched with the selection's ID placed
                    ' between two resource texts.
                    ModGefTeile.HoleDaten(ResourceStrings.LookupString(45407) & kvp.Value.ID & ResourceStrings.LookupString(46759), True, False)

                    For Each dr0 As DataRow In ModGefTeile.Tabelle.Rows
                        ' The True branch is empty, so only ModGefTeile rows for which Hakensetzen
                        ' returns True get a level 1 row.
                        If clsSigePlanTools.Hakensetzen(dr0.Item(ResourceStrings.LookupString(44659)).ToString, ResourceStrings.LookupString(36576), dr0.Item(ResourceStrings.LookupString(132426)).ToString, HauptNr, 0) = False Then
                        Else

                            ' The numeric value selects the source: below 100000 the row is read
                            ' through acc, otherwise through GefTeile. For example, 99999 goes to
                            ' acc and 100000 to GefTeile. A non-numeric value makes CInt throw,
                            ' and the Catch then ends the whole build.
                            If CInt(dr0.Item(ResourceStrings.LookupString(57541)).ToString) < 100000 Then
                                acc.HoleDaten(ResourceStrings.LookupString(164410) & dr0.Item(ResourceStrings.LookupString(57541)).ToString, False, False)
                                ' Rows(0) must exist; an empty result throws and aborts the build.
                                ' The Boolean column decides whether an extra suffix is appended
                                ' to Info.
                                If CBool(acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(46099))) Then
                                    Info = acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(29327) & acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString & ResourceStrings.LookupString(164353)
                                Else
                                    Info = acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(29327) & acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString
                                End If

                            Else
                                GefTeile.HoleDaten(ResourceStrings.LookupString(164432) & dr0.Item(ResourceStrings.LookupString(57541)).ToString, False, False)
                                Info = GefTeile.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(29327) & GefTeile.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58310)).ToString
                            End If

                            ' Level 1 row: the text goes in column 1 and is merged from 1 to 12,
                            ' which leaves column 0 empty as indentation under the level 0 row.
                            r = .Rows.Add()
                            If PermissionLevel < 2 Then r.AllowEditing = False

                            r.IsNode = True
                            r.Node.Level = 1
                            r.AllowEditing = False
                            r.Height = RowHeight

                            r.UserData = dr0.Item(ResourceStrings.LookupString(57541))
                            r.Item(1) = Info

                            m = .GetCellRange(r.Index, 1, r.Index, .Cols.Count - 1)
                            .MergedRanges.Add(m)

                            m.Style = .Styles(ResourceStrings.LookupString(164775))

                            ' In this variant only values below 100000 get level 2 children.
                            ' Others stay as a level 1 row with nothing beneath it.
                            If CInt(dr0.Item(ResourceStrings.LookupString(57541)).ToString) < 100000 Then
                                gcl.HoleDaten(ResourceStrings.LookupString(164782) & dr0.Item(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(164613), False, False)

                                ' Hakensetzen filters the gcl rows as well, with a different
                                ' second argument than at the level 1 check.
                                For Each drgm As DataRow In gcl.Tabelle.Rows
                                    If clsSigePlanTools.Hakensetzen(dr0.Item(ResourceStrings.LookupString(44659)).ToString, ResourceStrings.LookupString(194335), drgm.Item(ResourceStrings.LookupString(45339)).ToString, HauptNr, 0) = False Then
                                    Else

                                        ' Level 2 row: UserData holds this gcl row's key, and the
                                        ' text is merged from column 2 onward.
                                        r = .Rows.Add()
                                        If PermissionLevel < 2 Then r.AllowEditing = False

                                        r.IsNode = True
                                        r.Node.Level = 2
                                        r.AllowEditing = False
                                        r.Height = RowHeight

                                        r.UserData = drgm.Item(ResourceStrings.LookupString(227))
                                        r.Item(2) = drgm.Item(ResourceStrings.LookupString(11752))

                                        m = .GetCellRange(r.Index, 2, r.Index, .Cols.Count - 1)

                                        .MergedRanges.Add(m)
                                        m.Style = .Styles(ResourceStrings.LookupString(164709))

                                        ' Only the first matching assignment row is used.
                                        ' AddDetailRows receives it together with the level 2
                                        ' text.
                                        Dim rm() As DataRow = AssignmentData.Tabelle.Select(ResourceStrings.LookupString(40516) & dr0.Item(ResourceStrings.LookupString(44659)).ToString & ResourceStrings.LookupString(164716) & drgm.Item(ResourceStrings.LookupString(227)).ToString & ResourceStrings.LookupString(164701))

                                        If rm.Count > 0 Then
                                            AddDetailRows(rm(0), drgm.Item(ResourceStrings.LookupString(11752)).ToString)
                                        End If

                                        ' SubAssignmentData is not loaded by this method. It must
                                        ' already hold data when BuildPlanGrid runs.
                                        Dim rM1() As DataRow = SubAssignmentData.Tabelle.Select(ResourceStrings.LookupString(40516) & dr0.Item(ResourceStrings.LookupString(44659)).ToString & ResourceStrings.LookupString(164716) & drgm.Item(ResourceStrings.LookupString(227)).ToString & ResourceStrings.LookupString(164022))

                                        For n = 0 To rM1.Count - 1

                                            ' Each sub-assignment adds one row that is not a node,
                                            ' placed right after the level 2 row and any rows
                                            ' AddDetailRows added.
                                            r = .Rows.Add()
                                            If PermissionLevel < 2 Then r.AllowEditing = False

                                            r.IsNode = False
                                            r.Node.Level = 2
                                            r.AllowEditing = False
                                            r.Height = RowHeight

                                            r.UserData = rM1(n).Item(ResourceStrings.LookupString(36843))

                                            Dim rM2() As DataRow = Sql.Tabelle.Select(ResourceStrings.LookupString(57556) & rM1(n).Item(ResourceStrings.LookupString(36843)).ToString & ResourceStrings.LookupString(164010))

                                            ' The column 3 text comes from the preloaded Sql
                                            ' table. When no row matches, a fixed resource text is
                                            ' shown instead.
                                            If rM2.Count > 0 Then
                                                r.Item(3) = rM2(0).Item(ResourceStrings.LookupString(11740)).ToString
                                            Else
                                                r.Item(3) = ResourceStrings.LookupString(163975)
                                            End If

                                            m = .GetCellRange(r.Index, 3, r.Index, .Cols.Count - 1)
                                            .MergedRanges.Add(m)
                                            m.Style = .Styles(ResourceStrings.LookupString(164709))

                                        Next
                                    End If
                                Next
                            End If

                        End If
                    Next



                Next

                ' The header labels are set only after every row exists, so an exception during
                ' the row loops leaves them unchanged.
                CaptionLabel.Text = ResourceStrings.LookupString(9775)
                DetailLabel.Text = ResourceStrings.LookupString(9759)
                ' Each build moves DetailLabel 5 pixels to the right, and the shift adds up over
                ' repeated calls. For example, X = 100 becomes 105 after the first build and 110
                ' after the second.
                Dim pt0 = DetailLabel.Location
                pt0.X += 5
                DetailLabel.Location = pt0
                CountLabel.Text = ResourceStrings.LookupString(9679)
                TotalLabel.Text = ResourceStrings.LookupString(9488)
                NoteLabel.Visible = False

                ' The column layout is applied after the rows are filled.
                ApplyColumnLayout()

                ' Columns 0 to 3 hold the tree text and are locked against editing.
                For i As Integer = 0 To 3
                    .Cols(i).AllowEditing = False
                Next


                ' Starts at 0 but skips the header through g > 0. Every visible node row is
                ' expanded so the whole tree shows. VB And evaluates both conditions.
                For g As Integer = 0 To .Rows.Count - 1
                    If g > 0 And .Rows(g).IsVisible = True Then
                        If .Rows(g).IsNode = True Then
                            .Rows(g).Node.Collapsed = False
                        End If
                    End If
                Next


                ' Styles only the header cells of columns 4 to 12, the columns not used by the
                ' tree text.
                For Col2 As Integer = 4 To 12
                    .SetCellStyle(0, Col2, .Styles(ResourceStrings.LookupString(163981)))
                Next

                ' This EndUpdate is the normal exit. On an exception, the Catch issues it instead.
                .EndUpdate()
            End With


        Catch ex As Exception
            If updating Then DataGrid.EndUpdate()
            ' jvErr reports the exception. The grid keeps whatever rows were added before the
            ' failure.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Same frame as BuildPlanGrid, but with different command texts and no sub-assignment rows.
    ''' Both value ranges get level 2 children, and each branch is kept only if detail rows were
    ''' added under it.
    ''' </summary>
    Private Sub BuildPlanGridCompact()

        Dim updating As Boolean = False

        Try


            Dim s As String = ""

            With DataGrid
                .Cols.Count = 13
                .BeginUpdate()
                updating = True
                .Rows.Count = 1
                .MergedRanges.Clear()

                Dim acc As New DBDaten(AppGlobals.SecondaryConnection)
                Dim gcl As New DBDaten(AppGlobals.SecondaryConnection)
                Dim ModGefTeile As New DBDaten(AppGlobals.FDB)
                Dim GefTeile As New DBDaten(AppGlobals.FDB)
                Dim t0 As New DBDaten(AppGlobals.FDB)
                Dim Sql As New DBDaten(AppGlobals.SecondaryConnection)
                Dim GefMass As New DBDaten(AppGlobals.FDB)

                ' Unlike BuildPlanGrid, Sql is not preloaded here. It is reloaded for each level 2
                ' row further down.
                SettingsData.HoleDaten(ResourceStrings.LookupString(164541), True, False)

                Dim t As String = ResourceStrings.LookupString(163976)

                For Each kvp As KeyValuePair(Of Integer, Moddaten) In LIAuswahl
                    t += kvp.Value.ID & ResourceStrings.LookupString(19217)
                Next
                ' Cuts the last character off t. With an empty LIAuswahl the cut falls on the
                ' prefix text.
                t = t.Substring(0, t.Length - 1)
                t += ResourceStrings.LookupString(54824)

                Dim lic As String = GetLicenseFilter()
                ' Appended only when longer than five characters, as in BuildPlanGrid.
                If lic.Length > 5 Then
                    t += lic
                End If

                t = t.Replace(ResourceStrings.LookupString(59723), ResourceStrings.LookupString(29325))
                t = t.Replace(ResourceStrings.LookupString(164545), ResourceStrings.LookupString(164553))

                ' Loaded once. Every pruning decision below depends on matches found in this
                ' table.
                AssignmentData.HoleDaten(t, True, False)

                Dim m As C1.Win.C1FlexGrid.CellRange
                Dim Info As String

                For Each kvp As KeyValuePair(Of Integer, Moddaten) In LIAuswahl

                    Dim r As C1.Win.C1FlexGrid.Row = .Rows.Add()
                    If PermissionLevel < 2 Then r.AllowEditing = False

                    r.IsNode = True
                    r.Node.Level = 0
                    r.AllowEditing = False
                    r.Height = RowHeight

                    r.UserData = kvp.Key
                    r.Item(0) = kvp.Value.Modname

                    m = .GetCellRange(r.Index, 0, r.Index, .Cols.Count - 1)
                    m.Style = .Styles(ResourceStrings.LookupString(164405))
                    .MergedRanges.Add(m)

                    ModGefTeile.HoleDaten(ResourceStrings.LookupString(45407) & kvp.Value.ID & ResourceStrings.LookupString(46759), True, False)

                    For Each dr0 As DataRow In ModGefTeile.Tabelle.Rows
                        If clsSigePlanTools.Hakensetzen(dr0.Item(ResourceStrings.LookupString(44659)).ToString, ResourceStrings.LookupString(36576), dr0.Item(ResourceStrings.LookupString(132426)).ToString, HauptNr, 0) = False Then
                        Else

                            ' The numeric value chooses the lookup: below 100000 the row is read
                            ' through acc, otherwise through GefTeile. For example, 99999 goes to
                            ' acc and 100000 to GefTeile.
                            If CInt(dr0.Item(ResourceStrings.LookupString(57541)).ToString) < 100000 Then
                                acc.HoleDaten(ResourceStrings.LookupString(86350) & dr0.Item(ResourceStrings.LookupString(57541)).ToString, False, False)
                                ' Rows(0) must exist. The Boolean column adds the suffix to Info
                                ' when it is True.
                                If CBool(acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(46099))) Then
                                    Info = acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(29327) & acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString & ResourceStrings.LookupString(164353)
                                Else
                                    Info = acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(29327) & acc.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString
                                End If

                            Else
                                GefTeile.HoleDaten(ResourceStrings.LookupString(164432) & dr0.Item(ResourceStrings.LookupString(57541)).ToString, False, False)
                                Info = GefTeile.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(29327) & GefTeile.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58310)).ToString
                            End If

                            ' This level 1 row is added before its children are known. It is
                            ' removed again further down if no level 2 row survives.
                            r = .Rows.Add()
                            If PermissionLevel < 2 Then r.AllowEditing = False

                            r.IsNode = True
                            r.Node.Level = 1
                            r.AllowEditing = False
                            r.Height = RowHeight

                            r.UserData = dr0.Item(ResourceStrings.LookupString(57541))
                            r.Item(1) = Info

                            m = .GetCellRange(r.Index, 1, r.Index, .Cols.Count - 1)
                            .MergedRanges.Add(m)

                            m.Style = .Styles(ResourceStrings.LookupString(164775))

                            ' Per level 1 row, records whether at least one level 2 row below it
                            ' was kept.
                            Dim [to] As Boolean = False

                            If CInt(dr0.Item(ResourceStrings.LookupString(57541)).ToString) < 100000 Then
                                gcl.HoleDaten(ResourceStrings.LookupString(164061) & dr0.Item(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(87673), False, False)

                                For Each drgm As DataRow In gcl.Tabelle.Rows
                                    ' Here the second argument and the gcl column name come from
                                    ' the same resource text.
                                    If clsSigePlanTools.Hakensetzen(dr0.Item(ResourceStrings.LookupString(44659)).ToString, ResourceStrings.LookupString(57578), drgm.Item(ResourceStrings.LookupString(57578)).ToString, HauptNr, 0) = False Then
                                    Else
                                        ' Level 2 row, kept only if the detail loop below finds an
                                        ' assignment.
                                        r = .Rows.Add()
                                        If PermissionLevel < 2 Then r.AllowEditing = False

                                        r.IsNode = True
                                        r.Node.Level = 2
                                        r.AllowEditing = False
                                        r.Height = RowHeight

                                        r.UserData = drgm.Item(ResourceStrings.LookupString(194335))
                                        r.Item(2) = drgm.Item(ResourceStrings.LookupString(9679))

                                        m = .GetCellRange(r.Index, 2, r.Index, .Cols.Count - 1)

                                        .MergedRanges.Add(m)
                                        m.Style = .Styles(ResourceStrings.LookupString(164709))

                                        ' Reloaded for each level 2 row, with this row's key
                                        ' placed between two resource texts.
                                        Sql.HoleDaten(ResourceStrings.LookupString(163873) & drgm.Item(ResourceStrings.LookupString(194335)).ToString & ResourceStrings.LookupString(163958), True, False)

                                        ' Per level 2 row, records whether AddDetailRows ran at
                                        ' least once beneath it.
                                        Dim trv As Boolean = False

                                        For Each drg As DataRow In Sql.Tabelle.Rows

                                            ' When AssignmentData has no rows, the Select is
                                            ' skipped. trv then stays False and the level 2 row is
                                            ' removed.
                                            If AssignmentData.AnzahlZeilen > 0 Then
                                                Dim rm() As DataRow = AssignmentData.Tabelle.Select(ResourceStrings.LookupString(40516) & dr0.Item(ResourceStrings.LookupString(44659)).ToString & ResourceStrings.LookupString(163941) & drg.Item(ResourceStrings.LookupString(37965)).ToString)

                                                If rm.Count > 0 Then
                                                    ' Each matching Sql row adds detail rows through
                                                    ' AddDetailRows, using only the first assignment
                                                    ' match.
                                                    AddDetailRows(rm(0), drg.Item(ResourceStrings.LookupString(9488)).ToString)
                                                    trv = True
                                                End If
                                            End If
                                        Next

                                        ' When trv is False, AddDetailRows did not run for this
                                        ' row, so the last grid row is the level 2 row just added,
                                        ' and that row is removed.
                                        If trv = False Then
                                            .Rows.Remove(.Rows.Count - 1)
                                        Else
                                            [to] = True
                                        End If
                                    End If
                                Next
                            Else
                                ' Values of 100000 and above get children here from t0, which the
                                ' full variant does not do.
                                t0.HoleDaten(ResourceStrings.LookupString(163924) & dr0.Item(ResourceStrings.LookupString(40747)).ToString & ResourceStrings.LookupString(132261), False, False)

                                For Each drgm As DataRow In t0.Tabelle.Rows
                                    ' Accepted t0 rows become level 2 rows, with this row's key as
                                    ' UserData and its text in column 2.
                                    If clsSigePlanTools.Hakensetzen(dr0.Item(ResourceStrings.LookupString(44659)).ToString, ResourceStrings.LookupString(57578), drgm.Item(ResourceStrings.LookupString(95363)).ToString, HauptNr, 0) = False Then
                                    Else
                                        r = .Rows.Add()
                                        If PermissionLevel < 2 Then r.AllowEditing = False

                                        r.IsNode = True
                                        r.Node.Level = 2
                                        r.AllowEditing = False
                                        r.Height = RowHeight

                                        r.UserData = drgm.Item(ResourceStrings.LookupString(95363))
                                        r.Item(2) = drgm.Item(ResourceStrings.LookupString(58316))

                                        m = .GetCellRange(r.Index, 2, r.Index, .Cols.Count - 1)

                                        .MergedRanges.Add(m)
                                        m.Style = .Styles(ResourceStrings.LookupString(164709))

                                        ' The GefMass rows for this t0 row feed the detail lookups
                                        ' below.
                                        GefMass.HoleDaten(ResourceStrings.LookupString(164259) & drgm.Item(ResourceStrings.LookupString(95363)).ToString & ResourceStrings.LookupString(134223), False, False)

                                        Dim trv As Boolean = False

                                        For Each drg As DataRow In GefMass.Tabelle.Rows
                                            ' The second argument to DataTable.Select is a sort
                                            ' expression, so rm(0) is the first match in that
                                            ' order.
                                            Dim rm() As DataRow = AssignmentData.Tabelle.Select(ResourceStrings.LookupString(40516) & dr0.Item(ResourceStrings.LookupString(44659)).ToString & ResourceStrings.LookupString(163941) & drg.Item(ResourceStrings.LookupString(59192)).ToString, ResourceStrings.LookupString(164343))
                                            If rm.Count > 0 Then
                                                AddDetailRows(rm(0), drg.Item(ResourceStrings.LookupString(164348)).ToString)
                                                trv = True
                                            End If
                                        Next

                                        ' The same pruning as above: with no detail rows, the
                                        ' level 2 row is still the last row and is removed.
                                        If trv = False Then
                                            .Rows.Remove(.Rows.Count - 1)
                                        Else
                                            [to] = True
                                        End If

                                    End If
                                Next
                            End If
                            ' With no surviving level 2 row, the last row is this level 1 row, and
                            ' it is removed. For example, if two level 2 rows both found no
                            ' assignment, both are removed, then the level 1 row. Level 0 rows are
                            ' never removed, even when left empty.
                            If [to] = False Then
                                .Rows.Remove(.Rows.Count - 1)
                            End If
                        End If
                    Next



                Next

                ' The labels are set after pruning, as in BuildPlanGrid.
                CaptionLabel.Text = ResourceStrings.LookupString(9775)
                DetailLabel.Text = ResourceStrings.LookupString(9759)
                Dim pt0 = DetailLabel.Location
                ' Each call moves DetailLabel 5 pixels further right, so repeated builds add up.
                pt0.X += 5
                DetailLabel.Location = pt0
                CountLabel.Text = ResourceStrings.LookupString(9679)
                TotalLabel.Text = ResourceStrings.LookupString(9488)
                NoteLabel.Visible = False

                ' The column layout is applied after pruning, so it works on the final row set.
                ApplyColumnLayout()

                ' Columns 0 to 3 hold the tree text and are locked against editing.
                For i As Integer = 0 To 3
                    .Cols(i).AllowEditing = False
                Next


                ' Expands every visible node row except header row 0 after pruning, so the
                ' remaining branches show fully.
                For g As Integer = 0 To .Rows.Count - 1
                    If g > 0 And .Rows(g).IsVisible = True Then
                        If .Rows(g).IsNode = True Then
                            .Rows(g).Node.Collapsed = False
                        End If
                    End If
                Next


                ' Styles only the header cells of columns 4 to 12.
                For Col2 As Integer = 4 To 12
                    .SetCellStyle(0, Col2, .Styles(ResourceStrings.LookupString(163981)))
                Next


                ' This EndUpdate is the normal exit. On an exception, the Catch issues it instead.
                .EndUpdate()
            End With


        Catch ex As Exception
            If updating Then DataGrid.EndUpdate()
            ' jvErr reports the exception. Rows added before the failure stay in the grid, and the
            ' pruning is not finished.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
