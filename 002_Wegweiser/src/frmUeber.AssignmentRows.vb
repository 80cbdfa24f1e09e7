' Fills PagesGrid on this form with rows of several kinds, one loader method per kind. Each loader
' gets a DataTable from DBDaten.HoleDaten using a string from ResourceStrings. Most loaders then
' add computed columns, tag or drop rows by checking ids against DatabaseUpdater._primaryIds and
' _excludedIds together with access rights, and bind the table. Every loader then calls
' CopyColumnToRowTags(0) and HideAllColumns, in that order, after binding, and re-enables only the
' columns it wants with their header texts and fill weights. The loaders share form state
' (OverViewProcess, listForForms, bZuordnenausAllen, Mehrerewaehlen, ShowAllCheckBox,
' ExtendedCheckBox, SaveButton), and each reports any exception through clsJvErr.jvErr.
Imports lorreVel

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the assignment list. When OverViewProcess is set, each row gets linked text from
    ''' DatabaseMaintenance.GetLinkedText and a marker value. Otherwise the two added columns get
    ''' fixed values. After binding, grid rows are pruned by id and by marker, and rows with marker
    ''' 1 get a suffix.
    ''' </summary>
    Private Sub LoadAssignmentRows()

        Try
            Dim strUe As String = ""
            ' Grnd starts at 2 and goes to GetLinkedText for every row. The marker column then
            ' receives Grnd's value as it stands after that call.
            Dim Grnd As Integer = 2
            If OverViewProcess Then


                Dim adp As New DBDaten(AppGlobals.FDB)
                adp.HoleDaten(ResourceStrings.LookupString(544046), True, False)
                adp.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))
                adp.Tabelle.Columns.Add(ResourceStrings.LookupString(543821))
                Dim Guid As String
                For Each dr1 As DataRow In adp.Tabelle.Rows
                    ' The id column (78626) must hold text that CInt can parse, because the
                    ' integer is what GetLinkedText receives.
                    Guid = DatabaseMaintenance.GetLinkedText(CInt(dr1.Item(ResourceStrings.LookupString(78626)).ToString), Grnd)
                    dr1.Item(ResourceStrings.LookupString(136186)) = Guid
                    dr1.Item(ResourceStrings.LookupString(543821)) = Grnd.ToString
                Next

                PagesGrid.DataSource = adp.Tabelle
            Else
                ' In this branch every marker is set to "2" and the linked text to empty. So the
                ' marker checks below neither remove nor suffix any row here, and only the
                ' _excludedIds check can drop rows.
                Dim adp2 As New DBDaten(AppGlobals.FDB)
                Dim strW As String = ResourceStrings.LookupString(544119)
                adp2.HoleDaten(strW, True, False)
                adp2.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))
                adp2.Tabelle.Columns.Add(ResourceStrings.LookupString(543821))
                For Each dr1 As DataRow In adp2.Tabelle.Rows
                    dr1.Item(ResourceStrings.LookupString(136186)) = ""
                    dr1.Item(ResourceStrings.LookupString(543821)) = 2.ToString
                Next

                PagesGrid.DataSource = adp2.Tabelle
            End If

            ' The first grid cell of each row is read as an integer id. Rows whose id is in
            ' _excludedIds are only collected here, and they are removed after both scans.
            Dim listDrToDelete As New List(Of DataGridViewRow)
            For ir As Integer = 0 To PagesGrid.Rows.Count - 1
                If DatabaseUpdater._excludedIds.Contains(CInt(PagesGrid.Rows(ir).Cells(0).Value.ToString)) = True Then
                    listDrToDelete.Add(PagesGrid.Rows(ir))
                End If
            Next

            ' Removing rows while walking by index would shift later indexes, so this loop also
            ' only collects rows or edits cell values.
            For i As Integer = 0 To PagesGrid.Rows.Count - 1

                ' A marker of 0 queues the row for removal. The Contains check keeps a row that
                ' was already queued by the id check from being queued twice, so each row is
                ' removed once.
                If CInt(PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(543821)).Value.ToString) = 0 Then
                    If listDrToDelete.Contains(PagesGrid.Rows(i)) = False Then
                        listDrToDelete.Add(PagesGrid.Rows(i))
                    End If
                End If

                ' A marker of 1 appends lookup text 78636 to the linked text. For example, a row
                ' whose linked text is T ends up showing T followed by that suffix.
                If CInt(PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(543821)).Value.ToString) = 1 Then
                    PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(136186)).Value = PagesGrid.Rows(i).Cells(ResourceStrings.LookupString(136186)).Value.ToString + ResourceStrings.LookupString(78636)

                End If

            Next

            ' Removal happens here, after both index loops have finished, so no index in them went
            ' stale.
            For Each dgv As DataGridViewRow In listDrToDelete
                PagesGrid.Rows.Remove(dgv)
            Next

            ' Runs after pruning, so it sees only the rows that remain in the grid.
            CopyColumnToRowTags(0)


            ' Every column is hidden first. The branches below then show two or three columns,
            ' with fill weights of 50/50 or 33/33/33.
            HideAllColumns()

            With PagesGrid

                If OverViewProcess Then
                    .Columns(ResourceStrings.LookupString(43860)).Visible = True
                    .Columns(ResourceStrings.LookupString(43860)).HeaderText = ResourceStrings.LookupString(331258)
                    .Columns(ResourceStrings.LookupString(43860)).FillWeight = 33

                    .Columns(ResourceStrings.LookupString(43173)).Visible = True
                    .Columns(ResourceStrings.LookupString(43173)).HeaderText = ResourceStrings.LookupString(537240)
                    .Columns(ResourceStrings.LookupString(43173)).FillWeight = 33


                    .Columns(ResourceStrings.LookupString(136186)).Visible = True
                    .Columns(ResourceStrings.LookupString(136186)).FillWeight = 33
                    .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)

                Else

                    .Columns(ResourceStrings.LookupString(43860)).Visible = True
                    .Columns(ResourceStrings.LookupString(43860)).HeaderText = ResourceStrings.LookupString(537227)
                    .Columns(ResourceStrings.LookupString(43860)).FillWeight = 50
                    .Columns(ResourceStrings.LookupString(43173)).Visible = True
                    .Columns(ResourceStrings.LookupString(43173)).HeaderText = ResourceStrings.LookupString(537240)
                    .Columns(ResourceStrings.LookupString(43173)).FillWeight = 50
                End If
            End With
        Catch ex As Exception

            ' Any exception in loading, pruning or column setup ends the method here. Whatever was
            ' already bound stays in the grid.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Loads the selection list. It reads three access rights: grndPc applies to rows whose Pfad
    ''' (column 34072) is 0, Bedingung_PC to Pfad 1, and Grnd to Pfad 2. In overview or
    ''' bZuordnenausAllen mode, rows are labelled, tagged and filtered by these rights. Otherwise
    ''' one table is loaded according to the main tab. Afterwards, the row names may be suffixed
    ''' according to how the two rights compare.
    ''' </summary>
    Private Sub LoadSelectionRows()


        Try
            Dim strUe As String = ""
            Dim grndPc As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25388))

            Dim Bedingung_PC As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25396))
            Dim Grnd As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26747))

            ' Either flag selects the filtered path; the main tab index only matters in the Else
            ' branch.
            If OverViewProcess Or bZuordnenausAllen Then
                Dim adp As New DBDaten(AppGlobals.FDB)


                If listForForms = True Then
                    ' Stays 0 unless the current tab is the alternative one. The number is
                    ' appended directly to lookup string 75582, so on the alternative tab the
                    ' string ends in 1.
                    Dim i_SubProcesses As Integer
                    Select Case PrintHelpers.CurrentTab
                        Case AppGlobals.SelectedTabNames.SiGePlanClassic
                            i_SubProcesses = 0
                        Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                            i_SubProcesses = 1
                    End Select


                    adp.HoleDaten(ResourceStrings.LookupString(75582) & i_SubProcesses, True, False)

                Else
                    ' Outside the forms list, the current tab and ShowAllCheckBox together pick
                    ' one of four lookup strings.
                    Select Case PrintHelpers.CurrentTab

                        Case AppGlobals.SelectedTabNames.SiGePlanClassic

                            If ShowAllCheckBox.Checked = True Then
                                adp.HoleDaten(ResourceStrings.LookupString(537332), True, False)
                            Else
                                adp.HoleDaten(ResourceStrings.LookupString(393399), True, False)
                            End If

                        Case AppGlobals.SelectedTabNames.SiGePlanAlternative

                            If ShowAllCheckBox.Checked = True Then
                                adp.HoleDaten(ResourceStrings.LookupString(537288), True, False)
                            Else
                                adp.HoleDaten(ResourceStrings.LookupString(537100), True, False)
                            End If

                    End Select
                End If

                ' The save button is offered only when not listing for forms. Its text changes
                ' when the extended options panel is visible and checked, and multi-select follows
                ' Mehrerewaehlen.
                If listForForms = False Then

                    SaveButton.Visible() = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then
                        SaveButton.Text = ResourceStrings.LookupString(543239)
                    End If

                    If Mehrerewaehlen = False Then
                        PagesGrid.MultiSelect = False
                    Else
                        PagesGrid.MultiSelect = True
                    End If
                Else
                    SaveButton.Visible() = False

                End If

                adp.Tabelle.Columns.Add(ResourceStrings.LookupString(537170))
                adp.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))
                ' A single adp2 is reused for all rows: each row with an id reloads it with lookup
                ' 543686, then filters with lookup 269868 followed by the row's id. The first
                ' match supplies FK from column 1777.
                Dim adp2 As New DBDaten(AppGlobals.FDB)
                For Each dr1 As DataRow In adp.Tabelle.Rows
                    ' wahr records that this row has already been deleted, so the later checks
                    ' skip it.
                    Dim wahr As Boolean = False
                    Dim Pfad As Integer = CInt(dr1.Item(ResourceStrings.LookupString(34072)).ToString)
                    ' Pfad 0 and 1 get label texts 75525 and 219145 in column 537170. Any other
                    ' Pfad leaves that new column unset.
                    Select Case Pfad
                        Case 0
                            dr1.Item(ResourceStrings.LookupString(537170)) = ResourceStrings.LookupString(75525)
                        Case 1
                            dr1.Item(ResourceStrings.LookupString(537170)) = ResourceStrings.LookupString(219145)
                    End Select

                    ' A row without an id gets an empty status. It skips the FK lookup, the
                    ' suffixing and the _excludedIds check, but it is still subject to the
                    ' access-right checks below.
                    If dr1.Item(ResourceStrings.LookupString(78626)) Is DBNull.Value = True Then

                        dr1.Item(ResourceStrings.LookupString(136186)) = ""

                    Else
                        dr1.Item(ResourceStrings.LookupString(136186)) = DatabaseMaintenance.GetNodeStatus(CInt(dr1.Item(ResourceStrings.LookupString(78626)).ToString), 2)
                        Dim strcild As String = dr1.Item(ResourceStrings.LookupString(136186)).ToString

                        adp2.HoleDaten(ResourceStrings.LookupString(543686), True, False)
                        Dim drs() As DataRow = adp2.Tabelle.Select(ResourceStrings.LookupString(269868) & CInt(dr1.Item(ResourceStrings.LookupString(78626)).ToString))
                        Dim FK As Integer = CInt(drs(0).Item(ResourceStrings.LookupString(1777)).ToString)
                        ' The suffix needs two conditions: FK is in _primaryIds, and the right for
                        ' the row's Pfad equals 2. For example, Pfad 0 with grndPc 2 gets the
                        ' suffix, while Pfad 0 with grndPc 1 does not.
                        If CInt(dr1.Item(ResourceStrings.LookupString(34072)).ToString) = 0 Then
                            If DatabaseUpdater._primaryIds.Contains(FK) = True And grndPc = 2 Then

                                dr1.Item(ResourceStrings.LookupString(136186)) = dr1.Item(ResourceStrings.LookupString(136186)).ToString + ResourceStrings.LookupString(78636)

                            End If

                        End If

                        If CInt(dr1.Item(ResourceStrings.LookupString(34072)).ToString) = 1 Then
                            If DatabaseUpdater._primaryIds.Contains(FK) = True And Bedingung_PC = 2 Then

                                dr1.Item(ResourceStrings.LookupString(136186)) = dr1.Item(ResourceStrings.LookupString(136186)).ToString + ResourceStrings.LookupString(78636)

                            End If

                        End If
                        ' An excluded FK removes the row no matter which rights are set.
                        If DatabaseUpdater._excludedIds.Contains(FK) = True Then
                            adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()
                            wahr = True
                        End If


                    End If
                    If wahr = False Then

                        ' A right of 0 for the row's Pfad removes the row: Pfad 0 is checked
                        ' against grndPc, Pfad 1 against Bedingung_PC, and Pfad 2 against Grnd.
                        If CInt(dr1.Item(ResourceStrings.LookupString(34072)).ToString) = 0 And grndPc = 0 Then
                            adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()
                            wahr = True
                        End If
                    End If
                    If wahr = False Then
                        If CInt(dr1.Item(ResourceStrings.LookupString(34072)).ToString) = 1 And Bedingung_PC = 0 Then
                            adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()
                            wahr = True
                        End If
                    End If
                    If wahr = False Then
                        ' This deletion leaves wahr False, but the tab checks below need Pfad 0 or
                        ' 1, so they cannot match a Pfad 2 row.
                        If CInt(dr1.Item(ResourceStrings.LookupString(34072)).ToString) = 2 And Grnd = 0 Then
                            adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()

                        End If
                    End If

                    If wahr = False Then
                        ' When choosing from all rows, each tab keeps only its own Pfad: the
                        ' classic tab drops Pfad 1, and the alternative tab drops Pfad 0.
                        If (bZuordnenausAllen) Then
                            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic And Pfad = 1 Then
                                adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()
                            End If
                            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanAlternative And Pfad = 0 Then
                                adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()

                            End If
                        End If
                    End If

                Next

                ' The table's default view leaves out rows marked deleted, so they do not appear
                ' in PagesGrid.
                PagesGrid.DataSource = adp.Tabelle
            Else
                Dim adp As New DBDaten(AppGlobals.FDB)
                Dim strCol As String = ""

                ' Main tab index 0 or 1 picks the text appended to lookup 537520. Any other index
                ' appends an empty string.
                Select Case My.Forms.frmMain.MainTabControl.SelectedIndex

                    Case 0
                        strCol = ResourceStrings.LookupString(537178)
                    Case 1
                        strCol = ResourceStrings.LookupString(537165)
                End Select
                adp.HoleDaten(ResourceStrings.LookupString(537520) + strCol, True, False)
                PagesGrid.DataSource = adp.Tabelle


            End If
            ' Maxbed is the larger of grndPc and Bedingung_PC. The suffix pass runs only when one
            ' right is 2 and the other is lower. For example, with grndPc 1 and Bedingung_PC 2,
            ' every Pfad 0 row gets the 78636 suffix appended to column 58040. This pass runs on
            ' whichever table ended up bound.
            Dim Maxbed As Integer = grndPc
            If Maxbed < Bedingung_PC Then
                Maxbed = Bedingung_PC
            End If

            If Maxbed = 2 Then
                If grndPc < Maxbed Or Bedingung_PC < Maxbed Then
                    If grndPc = 1 Then

                        For Each dgv As DataGridViewRow In PagesGrid.Rows


                            If CInt(dgv.Cells(ResourceStrings.LookupString(34072)).Value.ToString) = 0 Then
                                dgv.Cells(ResourceStrings.LookupString(58040)).Value = dgv.Cells(ResourceStrings.LookupString(58040)).Value.ToString + ResourceStrings.LookupString(78636)
                            End If
                        Next
                    End If
                    If Bedingung_PC = 1 Then

                        For Each dgv As DataGridViewRow In PagesGrid.Rows
                            If CInt(dgv.Cells(ResourceStrings.LookupString(34072)).Value.ToString) = 1 Then
                                dgv.Cells(ResourceStrings.LookupString(58040)).Value = dgv.Cells(ResourceStrings.LookupString(58040)).Value.ToString + ResourceStrings.LookupString(78636)
                            End If
                        Next
                    End If
                End If
            End If

            ' Tags are copied and columns hidden only after all suffixing, so the tags come from
            ' the final grid.
            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid
                .Columns(ResourceStrings.LookupString(58040)).Visible = True
                .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(537487)

                ' The label column gets a new header here, but this method never makes it visible.
                If (OverViewProcess Or bZuordnenausAllen) And listForForms Then
                    .Columns(ResourceStrings.LookupString(537170)).HeaderText = ResourceStrings.LookupString(537596)
                End If

                If OverViewProcess Or bZuordnenausAllen Then

                    .Columns(ResourceStrings.LookupString(136186)).Visible = True
                    .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)
                End If
            End With

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Loads the schedule list. Rows may be tagged or dropped by id, and every remaining row gets a
    ''' date range text computed from clsSigePlanTools.SigeplanGesamtdauerholen.
    ''' </summary>
    Private Sub LoadScheduleRows()

        Try

            Dim i_SubProcesses As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(26747))

            Dim adp As New DBDaten(AppGlobals.FDB)
            ' ShowAllCheckBox is honoured only outside the forms list. With listForForms set,
            ' lookup 537379 is always used.
            If ShowAllCheckBox.Checked = True And listForForms = False Then
                adp.HoleDaten(ResourceStrings.LookupString(537583), True, False)


            Else

                Dim strDes As String = ResourceStrings.LookupString(537379)
                adp.HoleDaten(strDes, True, False)

            End If

            If listForForms = False Then

                SaveButton.Visible() = True
                SaveButton.Text = ResourceStrings.LookupString(384426)
                If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then
                    SaveButton.Text = ResourceStrings.LookupString(543239)
                End If

                If Mehrerewaehlen = False Then
                    PagesGrid.MultiSelect = False
                Else
                    PagesGrid.MultiSelect = True
                End If
            Else
                SaveButton.Visible() = False

            End If

            ' Three text columns are added. 136186 holds the display name, and 136136 holds the
            ' date range; nothing in this method fills 537170.
            adp.Tabelle.Columns.Add(ResourceStrings.LookupString(537170))
            adp.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))
            adp.Tabelle.Columns.Add(ResourceStrings.LookupString(136136))
            Dim adp2 As New DBDaten(AppGlobals.FDB)
            ' Only when not showing all: each row with an id copies its name from 58040 into
            ' 136186, adding the 78636 suffix when the id is in _primaryIds and _accessLevel is
            ' above 0. Rows with an id in _excludedIds are deleted.
            If Not ShowAllCheckBox.Checked Then
                For ir As Integer = 0 To adp.Tabelle.Rows.Count - 1
                    If adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(78626)) Is DBNull.Value = True Then
                    Else
                        If DatabaseUpdater._primaryIds.Contains(CInt(adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(78626)).ToString)) And _accessLevel > 0 Then
                            adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(136186)) = adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(58040)).ToString + ResourceStrings.LookupString(78636)
                        Else
                            adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(136186)) = adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(58040)).ToString

                        End If

                        If DatabaseUpdater._excludedIds.Contains(CInt(adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(78626)).ToString)) = True Then
                            adp.Tabelle.Rows(ir).Delete()
                        End If
                    End If

                Next
            End If
            For Each dr1 As DataRow In adp.Tabelle.Rows
                ' Reading fields of a row in the Deleted state throws
                ' DeletedRowInaccessibleException, so rows deleted above are skipped.
                If dr1.RowState <> DataRowState.Deleted Then


                    Dim m_von As Date
                    Dim m_bis As Date
                    ' The id from column 34115 goes in, and m_von and m_bis are read afterwards as
                    ' the overall start and end.
                    clsSigePlanTools.SigeplanGesamtdauerholen(
               CInt(dr1.Item(ResourceStrings.LookupString(34115)).ToString), True,
               m_von, m_bis)

                    Dim Von As Date
                    Dim bis As Date
                    Dim c As String
                    ' A start of Date.MaxValue is treated as having no range, and the row gets an
                    ' empty range text. Von and bis are set in both branches, but only c is
                    ' written to the row.
                    If m_von = Date.MaxValue Then


                        Von = Now.Date()
                        bis = Now.AddDays(100)
                        c = ""

                    Else

                        Von = m_von
                        bis = m_bis
                        ' The text is the start in TT_MM_JJJJ form, then lookup text 46737, then
                        ' the end in the same form.
                        c = clsSigePlanTools.DatumInTT_MM_JJJJ(Von) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(bis)

                    End If


                    dr1.Item(ResourceStrings.LookupString(136136)) = c
                End If
            Next

            PagesGrid.DataSource = adp.Tabelle




            CopyColumnToRowTags(0)
            HideAllColumns()
            ' The name column and, in overview or bZuordnenausAllen mode, the 136186 column are
            ' shown. These are the same visibility rules LoadSelectionRows uses.
            With PagesGrid
                .Columns(ResourceStrings.LookupString(58040)).Visible = True
                .Columns(ResourceStrings.LookupString(58040)).HeaderText = ResourceStrings.LookupString(537487)


                If (OverViewProcess Or bZuordnenausAllen) And listForForms Then
                    .Columns(ResourceStrings.LookupString(537170)).HeaderText = ResourceStrings.LookupString(537596)
                End If

                If OverViewProcess Or bZuordnenausAllen Then
                    .Columns(ResourceStrings.LookupString(136186)).Visible = True
                    .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)

                End If
            End With
        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Loads the task list. In overview mode it applies the same per-row FK lookup as
    ''' LoadSelectionRows, but with a single access right (81918) in place of one right per Pfad.
    ''' Outside overview, the table from lookup 536808 is bound unchanged.
    ''' </summary>
    Private Sub LoadTaskRows()

        Try
            Dim strUe As String = ""

            ' This right controls both the suffix (value 2) and whether any non-excluded row
            ' survives at all (value 0).
            Dim i_SubProcesses As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81918))

            If OverViewProcess Then


                Dim adp As New DBDaten(AppGlobals.FDB)
                ' The save button and multi-select are set up here as in the other loaders. The
                ' table itself is loaded just below.
                If listForForms = False Then

                    SaveButton.Visible() = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then
                        SaveButton.Text = ResourceStrings.LookupString(543239)
                    End If
                    If Not Mehrerewaehlen Then
                        PagesGrid.MultiSelect = False
                    Else
                        PagesGrid.MultiSelect = True
                    End If
                Else
                    SaveButton.Visible() = False
                End If



                If ShowAllCheckBox.Checked = True Then


                    adp.HoleDaten(
                    ResourceStrings.LookupString(536705), True, False)

                Else

                    adp.HoleDaten(
                     ResourceStrings.LookupString(136079), True, False)

                End If

                adp.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))
                Dim adp2 As New DBDaten(AppGlobals.FDB)
                For Each dr1 As DataRow In adp.Tabelle.Rows

                    Dim wahr As Boolean = False
                    If dr1.Item(ResourceStrings.LookupString(78626)) Is DBNull.Value = True Then


                        dr1.Item(ResourceStrings.LookupString(136186)) = ""

                    Else

                        dr1.Item(ResourceStrings.LookupString(136186)) = DatabaseMaintenance.GetNodeStatus(CInt(dr1.Item(ResourceStrings.LookupString(78626)).ToString), 2)
                        Dim strcild As String = dr1.Item(ResourceStrings.LookupString(136186)).ToString


                        ' adp2 is reloaded for each row, and the first row matching lookup 269868
                        ' plus the id supplies FK from column 1777.
                        adp2.HoleDaten(ResourceStrings.LookupString(543686), True, False)

                        Dim drs() As DataRow = adp2.Tabelle.Select(ResourceStrings.LookupString(269868) & CInt(dr1.Item(ResourceStrings.LookupString(78626)).ToString))
                        Dim FK As Integer = CInt(drs(0).Item(ResourceStrings.LookupString(1777)).ToString)
                        If DatabaseUpdater._primaryIds.Contains(FK) = True And i_SubProcesses = 2 Then

                            dr1.Item(ResourceStrings.LookupString(136186)) = dr1.Item(ResourceStrings.LookupString(136186)).ToString + ResourceStrings.LookupString(78636)

                        End If
                        If DatabaseUpdater._excludedIds.Contains(FK) = True Then
                            adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()
                            wahr = True
                        End If


                    End If
                    ' With the right at 0, every row not already deleted as excluded is deleted.
                    ' The wahr flag keeps a row from being deleted twice.
                    If wahr = False And i_SubProcesses = 0 Then
                        adp.Tabelle.Rows(adp.Tabelle.Rows.IndexOf(dr1)).Delete()


                    End If


                Next


                PagesGrid.DataSource = adp.Tabelle
            Else
                Dim adp As New DBDaten(AppGlobals.FDB)

                adp.HoleDaten(ResourceStrings.LookupString(536808), True, False)

                PagesGrid.DataSource = adp.Tabelle

            End If


            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid

                .Columns(ResourceStrings.LookupString(35555)).Visible = True
                .Columns(ResourceStrings.LookupString(35555)).HeaderText = ResourceStrings.LookupString(265378)

                ' The status column appears only in overview mode with extended options checked.
                ' Otherwise only the 35555 column is shown.
                If OverViewProcess And ExtendedCheckBox.Checked Then

                    .Columns(ResourceStrings.LookupString(136186)).Visible = True
                    .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)

                End If
            End With

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the resource list. In overview mode without ShowAll, it tags and drops rows by the id
    ''' in column 273717. It then drops every remaining row for which a per-row lookup returns no
    ''' rows.
    ''' </summary>
    Private Sub LoadResourceRows()
        Try
            Dim strUe As String = ""

            If OverViewProcess Then

                Dim adp As New DBDaten(AppGlobals.FDB)

                If listForForms = False Then
                    SaveButton.Visible() = True
                    SaveButton.Text = ResourceStrings.LookupString(384426)
                    If ExtendedOptionsPanel.Visible = True And ExtendedCheckBox.Checked = True Then
                        SaveButton.Text = ResourceStrings.LookupString(543239)
                    End If


                    ' MultiSelect is set to True when Mehrerewaehlen is set. Otherwise this method
                    ' leaves it at whatever value it already had.
                    If Mehrerewaehlen = False Then
                    Else
                        PagesGrid.MultiSelect = True
                    End If
                Else
                    SaveButton.Visible() = False
                End If


                Dim strDes As String

                ' Show-all uses lookup 536638. Otherwise lookup 536691 is extended by 537019
                ' before loading.
                If ShowAllCheckBox.Checked = True Then

                    strDes = ResourceStrings.LookupString(536638)


                Else
                    strDes = ResourceStrings.LookupString(536691)


                    strDes = strDes + ResourceStrings.LookupString(537019)
                End If

                adp.HoleDaten(strDes, True, False)

                Dim adpproc As New DBDaten(AppGlobals.FDB)
                If ShowAllCheckBox.Checked = False Then
                    For ir As Integer = 0 To adp.Tabelle.Rows.Count - 1
                        If adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(273717)) Is DBNull.Value = False Then


                            ' Here the suffix goes onto column 158905 and requires _accessLevel to
                            ' be exactly 2, whereas LoadScheduleRows accepts any level above 0.
                            If DatabaseUpdater._primaryIds.Contains(CInt(adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(273717)).ToString)) And _accessLevel = 2 Then
                                adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(158905)) = adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(158905)).ToString + ResourceStrings.LookupString(78636)

                            End If
                            If DatabaseUpdater._excludedIds.Contains(CInt(adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(273717)).ToString)) = True Then
                                adp.Tabelle.Rows(ir).Delete()
                            End If

                        End If

                    Next
                    ' Runs after the exclusion pass. Each surviving row triggers a load of lookup
                    ' 537053 followed by its 144166 value, and an empty result (AnzahlZeilen 0)
                    ' deletes the row.
                    For ir As Integer = 0 To adp.Tabelle.Rows.Count - 1

                        ' Rows deleted in the previous loop are skipped, because their fields can
                        ' no longer be read.
                        If adp.Tabelle.Rows(ir).RowState <> DataRowState.Deleted Then
                            adpproc.HoleDaten(
                                                                                ResourceStrings.LookupString(537053) + adp.Tabelle.Rows(ir).Item(ResourceStrings.LookupString(144166)).ToString, True, False)

                            If adpproc.AnzahlZeilen = 0 Then
                                adp.Tabelle.Rows(ir).Delete()
                            End If
                        End If
                    Next
                End If
                PagesGrid.DataSource = adp.Tabelle

            Else
                Dim adp As New DBDaten(AppGlobals.FDB)
                adp.HoleDaten(ResourceStrings.LookupString(536927), True, False)
                PagesGrid.DataSource = adp.Tabelle
            End If

            CopyColumnToRowTags(0)
            HideAllColumns()

            With PagesGrid

                ' Column 13887 gets the same lookup text as its header. Column 265975 is given a
                ' header and weight but stays hidden.
                .Columns(ResourceStrings.LookupString(13887)).Visible = True
                .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(13887)

                .Columns(ResourceStrings.LookupString(265975)).Visible = False
                .Columns(ResourceStrings.LookupString(265975)).HeaderText = ResourceStrings.LookupString(538259)

                ' Extended overview shows the 1783 column and splits the weights 39/44/17.
                ' Otherwise the weights are 40/40/20. Both splits total 100.
                If OverViewProcess And ExtendedCheckBox.Checked = True Then
                    .Columns(ResourceStrings.LookupString(1783)).Visible = True
                    .Columns(ResourceStrings.LookupString(1783)).HeaderText = ResourceStrings.LookupString(157162)
                    .Columns(ResourceStrings.LookupString(1783)).FillWeight = 39

                    .Columns(ResourceStrings.LookupString(13887)).FillWeight = 44

                    .Columns(ResourceStrings.LookupString(265975)).FillWeight = 17
                Else
                    .Columns(ResourceStrings.LookupString(13887)).FillWeight = 40


                    .Columns(ResourceStrings.LookupString(43822)).FillWeight = 40
                    .Columns(ResourceStrings.LookupString(265975)).FillWeight = 20
                End If
            End With

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub
    ''' <summary>
    ''' Loads a fixed single-select list with no save button. It shows two columns at equal weight.
    ''' </summary>
    Private Sub LoadDefaultGrid()

        Try

            Dim adp As New DBDaten(AppGlobals.FDB)
            Dim adp2 As New DBDaten(AppGlobals.FDB)
            With PagesGrid

                ' Set before loading, so this list never allows more than one selected row.
                .MultiSelect = False


                With SaveButton
                    .Visible() = False
                End With


                Dim strDes As String = ResourceStrings.LookupString(538252)
                adp.HoleDaten(strDes, True, False)

                PagesGrid.DataSource = adp.Tabelle

                CopyColumnToRowTags(0)

                HideAllColumns()

                With PagesGrid
                    .Columns(ResourceStrings.LookupString(59691)).Visible = True
                    .Columns(ResourceStrings.LookupString(59691)).HeaderText = ResourceStrings.LookupString(13887)
                    .Columns(ResourceStrings.LookupString(59691)).FillWeight = 50

                    .Columns(ResourceStrings.LookupString(538387)).Visible = True
                    .Columns(ResourceStrings.LookupString(538387)).HeaderText = ResourceStrings.LookupString(80238)
                    .Columns(ResourceStrings.LookupString(538387)).FillWeight = 50
                End With
            End With

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
