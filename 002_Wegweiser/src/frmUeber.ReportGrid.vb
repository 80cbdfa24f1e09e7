' Fills the form's PagesGrid from database queries, in one of two layouts. BuildReportGrid builds
' its query text from the form's state: the overview flag, OrgUnit, SelectionComboBox, OhneListe,
' OhneSpalte and StatusComboBox. It then loads the rows, sorts each one against a second table
' using the id sets held by DatabaseUpdater, and drops rows that find no counted match. Next it
' fills computed columns in one of two modes chosen by DatabaseUpdater.CaseModeAm, and finally
' binds and lays out the grid. BuildExclusionGrid runs a shorter status and id filter. RefreshGrid
' picks which builder runs, and every SQL text and column name comes from
' ResourceStrings.LookupString.
Imports Basisklassen
Imports lorreVel
Imports combit.ListLabel26
Imports C1.Win.C1FlexGrid
Imports Gefährdungsbeurteilungen
Imports jvLicense
Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form
    Private Sub BuildReportGrid()
        Try
            Dim processData As New DBDaten(AppGlobals.FDB)
            Dim queryText As String = ""
            If OverViewProcess Then
                Dim selectedTypeIndex As Integer = SelectionComboBox.SelectedIndex
                Dim typeData As New DBDaten(AppGlobals.FDB)
                ' Numbering starts at 1 because value 0 belongs to the fixed first entry added
                ' below. Rows with an empty type text are skipped and do not use up a number.
                Dim itemValue As Integer = 1
                ' The list is rebuilt on every call, so the earlier selection is saved first as an
                ' index and restored afterwards.
                SelectionComboBox.Items.Clear()
                typeData.HoleDaten(ResourceStrings.LookupString(556060), True, False)
                SelectionComboBox.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(556464)))
                For Each typeRow As DataRow In typeData.Tabelle.Rows
                    If typeRow(ResourceStrings.LookupString(268270)).ToString <> "" Then
                        SelectionComboBox.Items.Add(New AppGlobals.ComboItem(itemValue, typeRow(ResourceStrings.LookupString(268270)).ToString))
                        itemValue += 1
                    End If
                Next
                ' _expandedFlag is True only while the saved index is put back, so a handler fired
                ' by that change can tell it comes from this rebuild. If the rebuilt list is
                ' shorter than the saved index, the assignment throws and the Catch at the end
                ' takes over.
                _expandedFlag = True
                SelectionComboBox.SelectedIndex = selectedTypeIndex
                _expandedFlag = False
                queryText = ResourceStrings.LookupString(551716)
            ElseIf OrgUnit <> Nothing Then
                ' Single quotes are doubled so the text stays inside its SQL string literal. VB
                ' compares Nothing and an empty string as equal, so an empty OrgUnit also goes to
                ' the Else branch.
                queryText = ResourceStrings.LookupString(551706) & OrgUnit.Replace("'", "''") & ResourceStrings.LookupString(54886)
            Else
                queryText = ResourceStrings.LookupString(551716)
            End If
            ' Index 0 is the fixed first entry, so only a real type choice adds a filter. Index
            ' -1, meaning nothing is selected, adds none either.
            If SelectionComboBox.SelectedIndex > 0 Then
                ' Each filter is joined with one of two fragments, depending on whether the
                ' upper-cased query already contains the marker text. The same test is repeated
                ' before every later filter.
                If Not queryText.ToUpper.Contains(ResourceStrings.LookupString(383199)) Then
                    queryText &= ResourceStrings.LookupString(551073) & SelectionComboBox.SelectedItem.ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                Else
                    queryText &= ResourceStrings.LookupString(551071) & SelectionComboBox.SelectedItem.ToString.Replace("'", "''") & ResourceStrings.LookupString(22239)
                End If
            End If
            If OhneListe IsNot Nothing Then
                If OhneListe.Count > 0 Then
                    If Not queryText.ToUpper.Contains(ResourceStrings.LookupString(383199)) Then
                        queryText &= ResourceStrings.LookupString(551055)
                    Else
                        queryText &= ResourceStrings.LookupString(551160)
                    End If
                    For Each ohl As Integer In OhneListe
                        queryText &= ohl & ResourceStrings.LookupString(19217)
                    Next
                    ' Every id is followed by the separator, so the last character is cut off
                    ' before the closing text is added. For example, ids 4 and 7 give 4,
                    ' separator, 7, and the final trailing character is then dropped.
                    queryText = queryText.Substring(0, queryText.Length - 1) & ResourceStrings.LookupString(54824)
                End If
            End If
            ' In VB a Nothing string also equals "", so no column filter is added in either case.
            If OhneSpalte <> "" Then
                If Not queryText.ToUpper.Contains(ResourceStrings.LookupString(383199)) Then
                    queryText &= ResourceStrings.LookupString(551124) & OhneSpalte & ResourceStrings.LookupString(551130)
                Else
                    queryText &= ResourceStrings.LookupString(551105) & OhneSpalte & ResourceStrings.LookupString(551130)
                End If
            End If
            Dim beschriftung As Boolean = False
            If OverViewProcess Then
                ' If no status item is selected, the cast yields Nothing and reading Value throws
                ' into the Catch. A status value of 0 adds no filter and instead turns on the
                ' extra column shown later.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 0 Then
                    If Not queryText.ToUpper.Contains(ResourceStrings.LookupString(383199)) Then
                        queryText &= ResourceStrings.LookupString(551113) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
                    Else
                        queryText &= ResourceStrings.LookupString(550948) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
                    End If
                Else
                    beschriftung = True
                End If
            Else
                queryText &= ResourceStrings.LookupString(550929)
            End If
            queryText &= ResourceStrings.LookupString(550925)
            processData.HoleDaten(queryText, True, False)

            ' These two columns do not come from the query. They are added empty and filled row by
            ' row in the loop below.
            processData.Tabelle.Columns.Add(ResourceStrings.LookupString(136186))
            processData.Tabelle.Columns.Add(ResourceStrings.LookupString(16143))
            Dim AIASta As New DBDaten(AppGlobals.FDB)
            ' The comparison table is loaded once and searched in memory with Select for each row,
            ' rather than queried once per row.
            AIASta.HoleDaten(ResourceStrings.LookupString(551037), False, False)
            Dim OhneAIAKES As New List(Of DataRow)
            For Each processRow As DataRow In processData.Tabelle.Rows
                Dim OhneAIA As Integer = 0
                Dim OhneAIAKey As String = ""
                ' CInt throws if the row's id text is not numeric, which ends the whole build
                ' through the Catch.
                Dim matchingRows() As DataRow = AIASta.Tabelle.Select(ResourceStrings.LookupString(551387) & CInt(processRow(ResourceStrings.LookupString(49221)).ToString))
                ' OhneAIA ends as 0 when there are no matches, or when every matched id is in
                ' _excludedIds. It ends as 2 when any match has a null id, or an id that is
                ' neither primary nor excluded. It ends as 1 when at least one id is primary and
                ' the rest are excluded. A 2 is never lowered back to 1.
                If matchingRows.Count > 0 Then
                    For Each matchRow As DataRow In matchingRows
                        If Not matchRow(ResourceStrings.LookupString(1777)) Is System.DBNull.Value Then
                            If DatabaseUpdater._primaryIds.Contains(CInt(matchRow(ResourceStrings.LookupString(1777)).ToString)) Then
                                If OhneAIA = 0 Then
                                    OhneAIA = 1
                                End If
                                If Not matchRow(ResourceStrings.LookupString(1783)) Is System.DBNull.Value Then OhneAIAKey &= matchRow(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(10201)
                            Else
                                If Not DatabaseUpdater._excludedIds.Contains(CInt(matchRow(ResourceStrings.LookupString(1777)).ToString)) Then
                                    OhneAIA = 2
                                    If Not matchRow(ResourceStrings.LookupString(1783)) Is System.DBNull.Value Then OhneAIAKey &= matchRow(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(10201)
                                End If
                            End If
                        Else
                            OhneAIA = 2
                        End If
                    Next
                End If
                ' The last two characters are cut, which removes the separator appended after each
                ' key.
                If OhneAIAKey.EndsWith(ResourceStrings.LookupString(10201)) Then OhneAIAKey = OhneAIAKey.Substring(0, OhneAIAKey.Length - 2)
                Select Case OhneAIA
                    Case 0
                        ' Rows are only collected here, because removing them from Rows inside
                        ' this For Each would break the enumeration.
                        OhneAIAKES.Add(processRow)
                    Case 1
                        processRow(ResourceStrings.LookupString(136186)) = OhneAIAKey & ResourceStrings.LookupString(78636)
                    Case 2
                        processRow(ResourceStrings.LookupString(136186)) = OhneAIAKey
                End Select


                ' The status column gets one of two lookup texts, depending on whether the source
                ' field's text equals the comparison text.
                If processRow(ResourceStrings.LookupString(54457)).ToString = ResourceStrings.LookupString(23764) Then
                    processRow(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49495)
                Else
                    processRow(ResourceStrings.LookupString(16143)) = ResourceStrings.LookupString(49503)
                End If
            Next
            ' Removal happens after the loop so the collection is not changed while it is being
            ' enumerated.
            For Each r As DataRow In OhneAIAKES
                processData.Tabelle.Rows.Remove(r)
            Next
            processData.Tabelle.Columns.Add(ResourceStrings.LookupString(153059))
            Dim labelData As New DBDaten(AppGlobals.FDB)
            For Each labelRow As DataRow In processData.Tabelle.Rows
                If labelRow.RowState <> DataRowState.Deleted Then
                    If Not labelRow(ResourceStrings.LookupString(14053)) Is System.DBNull.Value Then
                        ' A null source id gives an empty label instead of calling
                        ' GetDisplayLabel.
                        labelRow(ResourceStrings.LookupString(153059)) = DatabaseMaintenance.GetDisplayLabel(CInt(labelRow(ResourceStrings.LookupString(14053)).ToString))
                    Else
                        labelRow(ResourceStrings.LookupString(153059)) = ""
                    End If
                End If
            Next
            ' One DBDaten object is reused for each row's queries. Its Tabelle is read right after
            ' each HoleDaten call, so every read refers to the latest query.
            Dim adsdAlle As New DBDaten(AppGlobals.FDB)
            processData.Tabelle.Columns.Add(ResourceStrings.LookupString(154698))
            processData.Tabelle.Columns.Add(ResourceStrings.LookupString(135918))
            ' The third added column's name depends on the mode. The two branches of the row loop
            ' below write to different column names.
            If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(29313) Then
                processData.Tabelle.Columns.Add(ResourceStrings.LookupString(551362))
            Else
                processData.Tabelle.Columns.Add(ResourceStrings.LookupString(75740))
            End If
            For Each dataRow As DataRow In processData.Tabelle.Rows
                If dataRow.RowState = DataRowState.Deleted Then Continue For
                ' In this mode each row gets the highest step status, that status's text, and a
                ' date drawn from its step rows.
                If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then
                    Dim lastDate As Date = Nothing
                    Dim statusText As String = ""
                    Dim detailText As String = ""
                    Dim detailQuery As String = ""
                    Dim stepData As New DBDaten(AppGlobals.FDB)
                    Dim processId As Integer = CInt(dataRow(ResourceStrings.LookupString(49221)).ToString)
                    ' stepData is reloaded with the same fixed query for each row and passed to
                    ' GetRecordStatus together with the step rows.
                    stepData.HoleDaten(ResourceStrings.LookupString(53492), True, False)
                    lastDate = Nothing
                    Dim rowStatus As DatabaseMaintenance.ReportSection
                    Dim maxStatus As DatabaseMaintenance.ReportSection
                    Dim maxStatusText As String
                    detailQuery = ResourceStrings.LookupString(551219) & dataRow(ResourceStrings.LookupString(49221)).ToString
                    adsdAlle.HoleDaten(detailQuery, True, False)
                    If adsdAlle.Tabelle.Rows.Count = 0 Then
                        rowStatus = 0
                        maxStatus = 0
                        maxStatusText = ""
                    Else
                        maxStatus = 0
                        maxStatusText = ""
                        ' Step rows with a null key are skipped. maxStatus only rises, and
                        ' maxStatusText is taken from statusText as it stands right after the call
                        ' that raised it.
                        For stepIndex As Integer = 0 To adsdAlle.Tabelle.Rows.Count - 1
                            If adsdAlle.Tabelle.Rows(stepIndex)(ResourceStrings.LookupString(1092)) Is System.DBNull.Value Then
                                rowStatus = 0
                                statusText = ""
                                Continue For
                            End If
                            Dim stepKey As String = adsdAlle.Tabelle.Rows(stepIndex)(ResourceStrings.LookupString(1092)).ToString
                            rowStatus = DatabaseMaintenance.GetRecordStatus(dataRow(ResourceStrings.LookupString(49221)).ToString, stepKey, statusText, detailText, AppGlobals.SelectedTabNames.Arbeitsmittel2, adsdAlle.Tabelle, stepData.Tabelle, Nothing, "")
                            If CInt(rowStatus) > CInt(maxStatus) Then maxStatus = rowStatus : maxStatusText = statusText
                            ' A date only counts from rows whose status is not below the running
                            ' maximum when they are read. lastDate is not reset when the maximum
                            ' later rises.
                            If CInt(rowStatus) < CInt(maxStatus) Then Continue For
                            If Not adsdAlle.Tabelle.Rows(stepIndex)(ResourceStrings.LookupString(15960)) Is System.DBNull.Value Then
                                If CDate(adsdAlle.Tabelle.Rows(stepIndex)(ResourceStrings.LookupString(15960))) > lastDate Then lastDate = CDate(adsdAlle.Tabelle.Rows(stepIndex)(ResourceStrings.LookupString(15960)))
                            End If
                        Next
                    End If
                    ' Nothing is the Date default value, which any real date exceeds, so it still
                    ' means no date was found.
                    If lastDate = Nothing Then
                        dataRow(ResourceStrings.LookupString(154698)) = ""
                    Else
                        dataRow(ResourceStrings.LookupString(154698)) = lastDate.ToShortDateString
                    End If
                    dataRow(ResourceStrings.LookupString(135918)) = CInt(maxStatus)
                    dataRow(ResourceStrings.LookupString(75740)) = maxStatusText
                Else
                    Dim responsibleText As String = ""
                    Dim periodDate As String = ""
                    Dim periodStatus As String = ""
                    ' The first query uses the current date formatted by DocumentTools.FormatDate.
                    ' Only its first returned row is used.
                    Dim pastQuery As String = ResourceStrings.LookupString(552492) & dataRow(ResourceStrings.LookupString(49221)).ToString & ResourceStrings.LookupString(552959) & DocumentTools.FormatDate(Now) & ResourceStrings.LookupString(267806)
                    adsdAlle.HoleDaten(pastQuery, True, False)
                    If adsdAlle.AnzahlZeilen > 0 Then
                        ' The field goes through its text form before CDate, so it is parsed with
                        ' the current culture.
                        periodDate = CDate(adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(65249)).ToString).ToShortDateString
                        periodStatus = adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(267877)).ToString
                        ' A database null is not Nothing, so this test passes for any present
                        ' column; a null field simply becomes empty text through ToString.
                        If Not adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)) Is Nothing Then responsibleText = adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)).ToString
                        If periodStatus = ResourceStrings.LookupString(23764) Then
                            periodStatus = ResourceStrings.LookupString(24384)
                        End If
                    End If
                    ' The second query repeats the current date twice. Its first row replaces the
                    ' date and status only when the status from the first query ended up as the
                    ' replacement text.
                    Dim futureQuery As String = ResourceStrings.LookupString(552924) & dataRow(ResourceStrings.LookupString(49221)).ToString & ResourceStrings.LookupString(552110) & DocumentTools.FormatDate(Now) & ResourceStrings.LookupString(552074) & DocumentTools.FormatDate(Now) & ResourceStrings.LookupString(268201)
                    adsdAlle.HoleDaten(futureQuery, True, False)
                    If adsdAlle.AnzahlZeilen > 0 Then
                        If periodStatus = ResourceStrings.LookupString(24384) Then
                            periodDate = CDate(adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(65249)).ToString).ToShortDateString
                            If adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(267877)).ToString = ResourceStrings.LookupString(23764) Then
                                periodStatus = ResourceStrings.LookupString(24384)
                            Else
                                periodStatus = ResourceStrings.LookupString(23764)
                            End If
                        End If
                        ' Whenever the second query returns a row, its responsible text replaces
                        ' the one taken from the first query.
                        If Not adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)) Is Nothing Then responsibleText = adsdAlle.Tabelle.Rows(0)(ResourceStrings.LookupString(152260)).ToString
                    End If
                    dataRow(ResourceStrings.LookupString(551362)) = responsibleText
                    dataRow(ResourceStrings.LookupString(154698)) = periodDate
                    dataRow(ResourceStrings.LookupString(135918)) = periodStatus
                End If
            Next
            PagesGrid.DataSource = processData.Tabelle
            ' Every column is hidden first, and only the columns configured below are shown again.
            HideAllColumns()
            With PagesGrid
                ' The query result may or may not contain this column. When it does, it is shown
                ' first, and the other columns keep the same display positions in both branches.
                If PagesGrid.Columns.Contains(ResourceStrings.LookupString(1733)) Then
                    .Columns(ResourceStrings.LookupString(1733)).HeaderText = ResourceStrings.LookupString(227)
                    .Columns(ResourceStrings.LookupString(1733)).Visible = True
                    .Columns(ResourceStrings.LookupString(1733)).FillWeight = 6
                    .Columns(ResourceStrings.LookupString(1733)).DisplayIndex = 0
                    .Columns(ResourceStrings.LookupString(77981)).DisplayIndex = 2
                    .Columns(ResourceStrings.LookupString(151831)).DisplayIndex = 3
                    .Columns(ResourceStrings.LookupString(153059)).DisplayIndex = 4
                    .Columns(ResourceStrings.LookupString(154698)).DisplayIndex = 5
                Else
                    .Columns(ResourceStrings.LookupString(77981)).DisplayIndex = 2
                    .Columns(ResourceStrings.LookupString(151831)).DisplayIndex = 3
                    .Columns(ResourceStrings.LookupString(153059)).DisplayIndex = 4
                    .Columns(ResourceStrings.LookupString(154698)).DisplayIndex = 5
                End If
                .Columns(ResourceStrings.LookupString(77981)).Visible = True
                .Columns(ResourceStrings.LookupString(77981)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(77981)).FillWeight = 25
                If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(29313) Then
                    .Columns(ResourceStrings.LookupString(154698)).Visible = True
                    .Columns(ResourceStrings.LookupString(154698)).HeaderText = ResourceStrings.LookupString(268247)
                    .Columns(ResourceStrings.LookupString(154698)).FillWeight = 18
                End If
                .Columns(ResourceStrings.LookupString(268270)).Visible = False
                .Columns(ResourceStrings.LookupString(151831)).Visible = True
                .Columns(ResourceStrings.LookupString(151831)).HeaderText = ResourceStrings.LookupString(552170)
                .Columns(ResourceStrings.LookupString(151831)).FillWeight = 12
                .Columns(ResourceStrings.LookupString(153059)).HeaderText = ResourceStrings.LookupString(153059)
                .Columns(ResourceStrings.LookupString(153059)).Visible = True
                .Columns(ResourceStrings.LookupString(153059)).FillWeight = 18
                Dim PZahl As Integer = CountVisibleColumns()
                .Columns(ResourceStrings.LookupString(136186)).Visible = True
                .Columns(ResourceStrings.LookupString(136186)).HeaderText = ResourceStrings.LookupString(157162)
                .Columns(ResourceStrings.LookupString(136186)).FillWeight = 35
                ' This column is moved to the end of the columns that are visible at this point.
                .Columns(ResourceStrings.LookupString(136186)).DisplayIndex = CountVisibleColumns() + 1
                If beschriftung Then
                    .Columns(ResourceStrings.LookupString(16143)).FillWeight = 10
                    .Columns(ResourceStrings.LookupString(16143)).Visible = True
                End If
                ' Status value 3 shows two extra columns with their own headers and tooltips.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 3 Then
                    .Columns(ResourceStrings.LookupString(14400)).Visible = True
                    .Columns(ResourceStrings.LookupString(14400)).HeaderText = ResourceStrings.LookupString(273763)
                    .Columns(ResourceStrings.LookupString(14400)).FillWeight = 18
                    .Columns(ResourceStrings.LookupString(14400)).ToolTipText = ResourceStrings.LookupString(273749)
                    .Columns(ResourceStrings.LookupString(14774)).Visible = True
                    .Columns(ResourceStrings.LookupString(14774)).HeaderText = ResourceStrings.LookupString(161938)
                    .Columns(ResourceStrings.LookupString(14774)).FillWeight = 12
                    .Columns(ResourceStrings.LookupString(14774)).ToolTipText = ResourceStrings.LookupString(266917)
                End If
                ' The image column is removed before it is added again, so repeated rebuilds do
                ' not stack duplicate image columns.
                If .Columns.Contains(ResourceStrings.LookupString(102165)) Then .Columns.Remove(ResourceStrings.LookupString(102165))
                Dim SL As New DataGridViewImageColumn
                .Columns.Add(SL)
                SL.Name = ResourceStrings.LookupString(102165)
                SL.ImageLayout = DataGridViewImageCellLayout.Normal
                ' A NullValue of Nothing makes empty image cells draw nothing, instead of the
                ' grid's default placeholder image.
                SL.DefaultCellStyle.NullValue = Nothing
                ' With programmatic sorting, clicking the header does not sort the column. The
                ' ascending glyph is only drawn on the header.
                SL.SortMode = DataGridViewColumnSortMode.Programmatic
                SL.HeaderCell.SortGlyphDirection = SortOrder.Ascending
                SL.HeaderText = ResourceStrings.LookupString(29325)
                SL.DisplayIndex = 1
                SL.FillWeight = 5
                .Columns(ResourceStrings.LookupString(102165)).Visible = True
            End With
        Catch ex As Exception
            ' Any failure during the build goes to clsJvErr.jvErr, and the grid keeps whatever
            ' setup was reached before the error.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Private Sub BuildExclusionGrid()
        Try
            Dim queryText As String = ""
            Dim exclusionData As New DBDaten(AppGlobals.FDB)
            ' Status value 0 uses the base query without a status filter. Any other value is
            ' appended to the second query as a number.
            If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                queryText = ResourceStrings.LookupString(552156)
            Else
                queryText = ResourceStrings.LookupString(552026) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
            End If
            If OhneListe IsNot Nothing AndAlso OhneListe.Count > 0 Then
                Dim idList As String = ""
                For Each id As Integer In OhneListe
                    idList &= id & ResourceStrings.LookupString(19217)
                Next
                ' The trailing separator character is cut before the id list is wrapped in its
                ' opening and closing fragments.
                idList = idList.Substring(0, idList.Length - 1)
                idList = ResourceStrings.LookupString(552350) & idList & ResourceStrings.LookupString(54824)
                queryText &= idList
            End If
            exclusionData.HoleDaten(queryText, True, False)

            PagesGrid.DataSource = exclusionData.Tabelle
            ' The new DataSource is bound before CopyColumnToRowTags runs, so it works on the
            ' freshly loaded rows, and before the columns are hidden.
            CopyColumnToRowTags(0)
            HideAllColumns()
            With PagesGrid
                Dim Statusst As Boolean = False
                If Not StatusComboBox.SelectedItem Is Nothing Then
                    If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then Statusst = True
                End If
                .Columns(ResourceStrings.LookupString(78865)).Visible = True
                .Columns(ResourceStrings.LookupString(78865)).HeaderText = ResourceStrings.LookupString(13887)
                .Columns(ResourceStrings.LookupString(386565)).Visible = True
                .Columns(ResourceStrings.LookupString(386565)).HeaderText = ResourceStrings.LookupString(157265)
                ' With status 0 a third column is shown, and the fill weights 70/15/15 split the
                ' width. Otherwise two columns share it 80/20.
                If Statusst Then
                    .Columns(ResourceStrings.LookupString(551740)).Visible = True
                    .Columns(ResourceStrings.LookupString(551740)).HeaderText = ResourceStrings.LookupString(16143)
                    .Columns(ResourceStrings.LookupString(78865)).FillWeight = 70
                    .Columns(ResourceStrings.LookupString(386565)).FillWeight = 15
                    .Columns(ResourceStrings.LookupString(551740)).FillWeight = 15
                Else
                    .Columns(ResourceStrings.LookupString(78865)).FillWeight = 80
                    .Columns(ResourceStrings.LookupString(386565)).FillWeight = 20
                End If
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' DatabaseUpdater.CaseModePsa alone decides between the exclusion list and the overview grid.
    ''' </summary>
    Private Sub RefreshGrid()
        With Me
            ' Select Case compares strings here, so any value other than that single lookup text,
            ' an empty one included, goes to Case Else.
            Select Case DatabaseUpdater.CaseModePsa
                Case ResourceStrings.LookupString(29313)
                    BuildExclusionGrid()
                Case Else
                    BuildOverviewGrid()
            End Select
        End With
    End Sub
End Class
