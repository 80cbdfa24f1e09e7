' Loads records for the current object into three grids and turns the same data into a printed
' report. SqlObjID reduces ObjID to a parsed integer before it is joined into any query text.
' LoadToolList computes a status for each record through DatabaseMaintenance.GetRecordStatus, can
' filter the records against a second ID list, binds the result to lowerGrid and then calls
' ApplyRowStatus to set icons and colours. LoadToolOverview and LoadReminderGrid fill MainGrid and
' SecondaryGrid. CreateReport reloads data, reads lowerGrid's current rows and the
' SortColumn/SortDirection state left by whichever loader ran last, and passes a DataSet plus a
' parameter Hashtable to clsBerichteKreieren.
Partial Public Class frmArbeitsmittel
    Inherits Form

    ''' <summary>
    ''' Returns ObjID as a canonical integer string, or "0" when it does not parse. For example,
    ''' "42" gives "42", " 7" gives "7" because the default integer style allows surrounding white
    ''' space, and "abc", "" or Nothing give "0". Only these digit strings are ever joined into the
    ''' query text.
    ''' </summary>
    Private Function SqlObjID() As String
        Dim id As Long
        If Long.TryParse(ObjID, id) Then Return id.ToString()
        Return "0"
    End Function

    Private Sub LoadToolList()
        Try
            Dim w As String = ""
            Dim ldatum As String = ""
            ' One hundredth of the grid width, so the width multipliers below act as percentages.
            ' CInt rounds halves to even: a width of 850 gives CInt(8.5) = 8, and 950 gives 10.
            Dim cellwidth As Integer = CInt(lowerGrid.Width / 100)
            Dim tDTerminV As String
            Dim strfachbuchTermin As String = ""
            ' This lookup table is loaded once and then passed into every GetRecordStatus call in
            ' the loop below.
            Dim pruefDTerminuebersicht As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The grid is unbound while _dbLoaded is refilled and given extra columns, and it is
            ' only rebound after every row has its status.
            lowerGrid.DataSource = Nothing
            pruefDTerminuebersicht.HoleDaten(ResourceStrings.LookupString(53492), True, False)
            Dim UInts As New List(Of Integer)
            Dim maxRow As Integer
            ' With history enabled, the IDs from a first query are copied into UInts before
            ' _dbLoaded is queried again for the main record list. CInt fails on a DBNull ID,
            ' which sends the method into the Catch.
            If _includeHistory Then
                Dim strAuftrag As String = ResourceStrings.LookupString(158849) & SqlObjID() & ResourceStrings.LookupString(22790)
                _dbLoaded.HoleDaten(strAuftrag, True, False)
                If _dbLoaded.Tabelle.Rows.Count > 0 Then
                    For Each rw As DataRow In _dbLoaded.Tabelle.Rows
                        UInts.Add(CInt(rw(ResourceStrings.LookupString(158785))))
                    Next
                End If
            End If

            strfachbuchTermin = ResourceStrings.LookupString(158792) & SqlObjID()
            _dbLoaded.HoleDaten(strfachbuchTermin, True, False)
            _dbLoaded.Tabelle.TableName = ResourceStrings.LookupString(1138)
            ' These two columns exist only in the local table. They hold the numeric status
            ' (Short) and the text that is written from w for each row.
            _dbLoaded.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Short))
            _dbLoaded.Tabelle.Columns.Add(ResourceStrings.LookupString(152195), GetType(String))

            Dim status As DatabaseMaintenance.ReportSection
            ' w and ldatum are declared once outside the loop and are passed to GetRecordStatus on
            ' each row. The text column receives whatever w holds after that call.
            For Each row As DataRow In _dbLoaded.Tabelle.Rows
                tDTerminV = row(ResourceStrings.LookupString(1092)).ToString()
                status = DatabaseMaintenance.GetRecordStatus(ObjID, tDTerminV, w, ldatum, CType(38, AppGlobals.SelectedTabNames), _dbLoaded.Tabelle, pruefDTerminuebersicht.Tabelle, DateTime.MinValue, "")
                row(ResourceStrings.LookupString(152219)) = status
                row(ResourceStrings.LookupString(152195)) = w
                ' When this column holds 3, a resource-string prefix is put in front of the
                ' existing text in column 13887. That prefixed text is what CreateReport later
                ' copies into its report table.
                If CInt(row(ResourceStrings.LookupString(49628))) = 3 Then row(ResourceStrings.LookupString(13887)) = ResourceStrings.LookupString(152202) & row(ResourceStrings.LookupString(13887)).ToString()
                ' With _includeHistory, rows whose ID is not in UInts are deleted; without it every
                ' row stays. For a loaded (Unchanged) row, Delete only marks it Deleted, so this
                ' For Each keeps running, and the grid's default view hides the marked rows.
                If _includeHistory AndAlso Not UInts.Contains(CInt(row(ResourceStrings.LookupString(227)))) Then row.Delete()
            Next

            ' This sort state is form-level. CreateReport reads it when it builds its query.
            ' LoadToolOverview overwrites it as well, so the loader that ran last decides the
            ' report's sort.
            SortDirection = SortOrder.Descending
            SortColumn = ResourceStrings.LookupString(15960)
            lowerGrid.DataSource = _dbLoaded.Tabelle
            maxRow = lowerGrid.Rows.Count

            With lowerGrid
                ' Every bound column is hidden first, and the chosen ones are shown again below.
                ' Any extra column the query returns therefore stays out of view without needing
                ' code changes.
                For Each spalte As DataGridViewColumn In lowerGrid.Columns
                    spalte.Visible = False
                Next
                .Columns(ResourceStrings.LookupString(2069)).HeaderText = ResourceStrings.LookupString(2076)
                .Columns(ResourceStrings.LookupString(2069)).ToolTipText = ResourceStrings.LookupString(2054)
                .Columns(ResourceStrings.LookupString(152195)).HeaderText = ResourceStrings.LookupString(2140)
                .Columns(ResourceStrings.LookupString(152195)).ToolTipText = ResourceStrings.LookupString(152314)
                .Columns(ResourceStrings.LookupString(152260)).HeaderText = ResourceStrings.LookupString(152266)
                .Columns(ResourceStrings.LookupString(152260)).ToolTipText = ResourceStrings.LookupString(152114)
                .Columns(ResourceStrings.LookupString(2192)).HeaderText = ResourceStrings.LookupString(2800)
                .Columns(ResourceStrings.LookupString(13887)).HeaderText = ResourceStrings.LookupString(152110)
                ' The image column is unbound and stays on the grid after DataSource is reset. The
                ' Contains check keeps repeated loads from adding a second one.
                If Not (.Columns.Contains(ResourceStrings.LookupString(102165))) Then
                    Dim img As New DataGridViewImageColumn
                    .Columns.Add(img)
                    img.Name = ResourceStrings.LookupString(102165)
                    img.ImageLayout = DataGridViewImageCellLayout.Normal
                    img.DefaultCellStyle.NullValue = Nothing
                    img.HeaderText = ResourceStrings.LookupString(29325)
                    .Columns(ResourceStrings.LookupString(102165)).Visible = True
                End If
                .Columns(ResourceStrings.LookupString(102165)).Visible = True
                .Columns(ResourceStrings.LookupString(2069)).Visible = True
                .Columns(ResourceStrings.LookupString(152195)).Visible = True
                .Columns(ResourceStrings.LookupString(13887)).Visible = True
                .Columns(ResourceStrings.LookupString(152260)).Visible = True
                .Columns(ResourceStrings.LookupString(2192)).Visible = True
                .Columns(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152070)
                ' The image column is forced to the far left, and the five data columns follow in
                ' the fixed order 1 to 5.
                .Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
                .Columns(ResourceStrings.LookupString(2069)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(152195)).DisplayIndex = 2
                .Columns(ResourceStrings.LookupString(152260)).DisplayIndex = 3
                .Columns(ResourceStrings.LookupString(13887)).DisplayIndex = 4
                .Columns(ResourceStrings.LookupString(2192)).DisplayIndex = 5
                ' The multipliers 5, 12, 12, 8, 28 and 35 add up to 100 hundredths of the grid
                ' width. Only the two 12-share columns are also scaled by the global font factor,
                ' so with a large font these rows can be wider than the grid.
                .Columns(ResourceStrings.LookupString(102165)).Width = cellwidth * 5
                .Columns(ResourceStrings.LookupString(2069)).Width = CInt(cellwidth * 12 * lorreVel.modShared.gFntScaleFactor)
                .Columns(ResourceStrings.LookupString(2131)).Width = CInt(cellwidth * 12 * lorreVel.modShared.gFntScaleFactor)
                .Columns(ResourceStrings.LookupString(152260)).Width = cellwidth * 8
                .Columns(ResourceStrings.LookupString(2192)).Width = cellwidth * 28
                .Columns(ResourceStrings.LookupString(13887)).Width = cellwidth * 35
            End With
            ' Runs after binding because it writes into grid cells, including the unbound image
            ' column. The data table has no field for these values, so they would be lost if the
            ' grid were rebound afterwards.
            ApplyRowStatus(lowerGrid)
            maxRow = lowerGrid.Rows.Count
            lowerGrid.Refresh()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Sets each row's icon from the numeric status and colours the text column by a date column.
    ''' Status 0 and 2 share a tooltip but not an icon. A status outside 0 to 3 leaves the icon cell
    ''' empty, because the image column's NullValue is Nothing.
    ''' </summary>
    Private Sub ApplyRowStatus(ByVal e As DataGridView)
        Try
            For Each row As DataGridViewRow In e.Rows
                Dim v As Integer = CInt(row.Cells(ResourceStrings.LookupString(152219)).Value)
                Select Case v
                    Case 0
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152178)
                    Case 1
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(2308)
                    Case 3
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(2401)
                    Case 2
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxz
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152178)
                End Select
                ' A DBNull cell turns into "" through ToString, so rows with no date take the Else
                ' branch.
                If row.Cells(ResourceStrings.LookupString(2131)).Value.ToString() <> "" Then
                    ' A date before Today turns the text red and sets an overdue tooltip. A date
                    ' equal to Today is not less than Today and stays black. Either way, the text
                    ' column is then overwritten with the date, replacing the w value stored by
                    ' LoadToolList.
                    Dim termin As Date = CDate(row.Cells(ResourceStrings.LookupString(2131)).Value)
                    If termin < Today Then
                        row.Cells(ResourceStrings.LookupString(152195)).Style.ForeColor = Color.Red
                        row.Cells(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152164)
                    Else
                        row.Cells(ResourceStrings.LookupString(152195)).Style.ForeColor = Color.Black
                    End If
                    row.Cells(ResourceStrings.LookupString(152195)).Value = row.Cells(ResourceStrings.LookupString(2131)).Value
                Else
                    ' For rows without a date, the tooltip depends on whether the status cell's
                    ' text equals a resource string.
                    If row.Cells(ResourceStrings.LookupString(152219)).Value.ToString() = ResourceStrings.LookupString(24384) Then
                        row.Cells(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152134)
                    Else
                        row.Cells(ResourceStrings.LookupString(2131)).ToolTipText = ResourceStrings.LookupString(152478)
                    End If
                End If
            Next
            ' Update repaints the areas invalidated by the style and value changes made in the
            ' loop above.
            e.Update()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Binds the object's records to MainGrid, hides internal columns and picks an icon for each
    ''' row. The icon comes from a marker column first and from a date second.
    ''' </summary>
    Private Sub LoadToolOverview()
        Try
            ' This width unit works as in LoadToolList. The data columns get 13, 7, 30 and 40
            ' hundredths, and the icon column is a fixed 20 pixels.
            Dim eintragBekommen As Integer = CInt(MainGrid.Width / 100)
            MainGrid.DataSource = Nothing
            SecondaryData.HoleDaten(ResourceStrings.LookupString(152543) & SqlObjID() & ResourceStrings.LookupString(152357), True, False)
            SecondaryData.Tabelle.TableName = ResourceStrings.LookupString(152346)
            ' Overwrites the sort state that LoadToolList set, so a later CreateReport sorts by
            ' this column.
            SortDirection = SortOrder.Descending
            SortColumn = ResourceStrings.LookupString(152332)
            MainGrid.DataSource = SecondaryData.Tabelle

            With MainGrid
                .Columns(ResourceStrings.LookupString(1092)).Visible = False
                .Columns(ResourceStrings.LookupString(49221)).Visible = False
                .Columns(ResourceStrings.LookupString(49557)).Visible = False
                .Columns(ResourceStrings.LookupString(79443)).Visible = False
                .Columns(ResourceStrings.LookupString(152433)).Visible = False
                .Columns(ResourceStrings.LookupString(79491)).Visible = False
                .Columns(ResourceStrings.LookupString(77992)).HeaderText = ResourceStrings.LookupString(2076)
                .Columns(ResourceStrings.LookupString(152416)).HeaderText = ResourceStrings.LookupString(152404)
                .Columns(ResourceStrings.LookupString(79364)).HeaderText = ResourceStrings.LookupString(2800)
                .Columns(ResourceStrings.LookupString(79486)).HeaderText = ResourceStrings.LookupString(152110)
                If Not (.Columns.Contains(ResourceStrings.LookupString(102165))) Then
                    Dim img As New DataGridViewImageColumn
                    .Columns.Add(img)
                    img.Name = ResourceStrings.LookupString(102165)
                    img.ImageLayout = DataGridViewImageCellLayout.Normal
                    img.DefaultCellStyle.NullValue = Nothing
                    img.HeaderText = ResourceStrings.LookupString(29325)
                    .Columns(ResourceStrings.LookupString(102165)).Visible = True
                End If

                ' The branch order is: a marker value in column 79443 wins; otherwise a date after
                ' Today gives vxs, today or earlier gives vxx, and DBNull gives vxu. CreateReport
                ' repeats this exact order with file paths, so both places must change together.
                For Each row As DataGridViewRow In .Rows
                    If row.Cells(ResourceStrings.LookupString(79443)).Value.ToString() = ResourceStrings.LookupString(23764) Then
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152413)
                    Else
                        If Not row.Cells(ResourceStrings.LookupString(77992)).Value Is DBNull.Value Then
                            If CDate(row.Cells(ResourceStrings.LookupString(77992)).Value) > Today Then
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152396)
                            Else
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151715)
                            End If
                        Else
                            row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                            row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151708)
                        End If
                    End If
                Next

                .Columns(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152070)
                .Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
                .Columns(ResourceStrings.LookupString(77992)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(79486)).DisplayIndex = 2
                .Columns(ResourceStrings.LookupString(152416)).DisplayIndex = 3
                .Columns(ResourceStrings.LookupString(79364)).DisplayIndex = 4
                .Columns(ResourceStrings.LookupString(79443)).DisplayIndex = 5
                .Columns(ResourceStrings.LookupString(102165)).Width = 20
                .Columns(ResourceStrings.LookupString(77992)).Width = eintragBekommen * 13
                .Columns(ResourceStrings.LookupString(152416)).Width = eintragBekommen * 7
                .Columns(ResourceStrings.LookupString(79364)).Width = eintragBekommen * 30
                .Columns(ResourceStrings.LookupString(79486)).Width = eintragBekommen * 40
            End With

            MainGrid.Refresh()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Binds the reminder list for the object to SecondaryGrid. Unlike the other loaders it has no
    ''' Try block, so a query or column-name failure propagates to the caller.
    ''' </summary>
    Private Sub LoadReminderGrid()
        SecondaryGrid.DataSource = Nothing
        ListData.HoleDaten(ResourceStrings.LookupString(151799) & SqlObjID(), True, False)
        ListData.Tabelle.TableName = ResourceStrings.LookupString(152416)
        SecondaryGrid.DataSource = ListData.Tabelle
        Dim eintragBekommen As Integer = CInt(SecondaryGrid.Width / 100)

        With SecondaryGrid
            .Columns(ResourceStrings.LookupString(151775)).Visible = False
            .Columns(ResourceStrings.LookupString(49557)).Visible = False
            .Columns(ResourceStrings.LookupString(49221)).Visible = False
            .Columns(ResourceStrings.LookupString(151745)).HeaderText = ResourceStrings.LookupString(152260)
            ' The widths 20, 35 and 45 fill 100 hundredths. DisplayIndex 1, 3 and 2 put the third
            ' column before the second and leave position 0 for the first visible bound column.
            .Columns(ResourceStrings.LookupString(151745)).Width = eintragBekommen * 20
            .Columns(ResourceStrings.LookupString(151745)).DisplayIndex = 1
            .Columns(ResourceStrings.LookupString(151600)).HeaderText = ResourceStrings.LookupString(2800)
            .Columns(ResourceStrings.LookupString(151600)).Width = eintragBekommen * 35
            .Columns(ResourceStrings.LookupString(151600)).DisplayIndex = 3
            .Columns(ResourceStrings.LookupString(151589)).HeaderText = ResourceStrings.LookupString(152110)
            .Columns(ResourceStrings.LookupString(151589)).Width = eintragBekommen * 45
            .Columns(ResourceStrings.LookupString(151589)).DisplayIndex = 2
        End With
        SecondaryGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the caller's dictionary from a setting string made of six-field groups: header, width,
    ''' key, title, subtitle and landscape flag. An empty or too-short setting leaves the dictionary
    ''' unchanged.
    ''' </summary>
    Private Sub ParseToolEntries(ByRef eintraege As Dictionary(Of Integer, PrintOptions))
        Dim summeBreite As Integer
        Dim einstellung As String = ""
        einstellung = My.Settings.frmStammdatenArbeitsmittel
        ' A setting shorter than five characters is replaced by a value read from the first row of
        ' a database query. If that query returns no rows, Rows(0) throws, and nothing here
        ' catches it.
        If einstellung.Length < 5 Then
            Dim daten As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            daten.HoleDaten(ResourceStrings.LookupString(151574), True, False)
            einstellung = daten.Tabelle.Rows(0)(ResourceStrings.LookupString(49285)).ToString()
        End If
        einstellung = einstellung.Trim()
        ' The value is trimmed and checked again, so a fallback that is only blanks also ends here
        ' with a message.
        If einstellung.Length < 5 Then
            MsgBox(ResourceStrings.LookupString(49288), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Return
        End If
        Dim teile As String() = Split(einstellung, ResourceStrings.LookupString(22790))
        Dim pos As Integer = 0
        ' The group count is the number of parts divided by six, minus one, rounded by CInt. For
        ' example, 12 parts give 1, so i runs 0 to 1 and two entries are read. 13 parts give
        ' CInt(1.17) = 1, and the extra part is ignored.
        For i As Integer = 0 To CInt(teile.Count() / 6 - 1)
            Dim eintrag As New PrintOptions
            eintrag.Header = teile(pos)
            pos += 1
            eintrag.Width = CInt(teile(pos))
            pos += 1
            Dim schluessel As Integer = CInt(teile(pos))
            pos += 1
            eintrag.Titel = teile(pos)
            pos += 1
            eintrag.Subtitle = teile(pos)
            pos += 1
            eintrag.Landscape = CBool(teile(pos))
            pos += 1
            ' Only landscape entries keep a width, with 0 raised to 1. Non-landscape entries are
            ' forced to width 0.
            If eintrag.Landscape Then
                If eintrag.Width = 0 Then eintrag.Width = 1
                summeBreite += eintrag.Width
            Else
                eintrag.Width = 0
            End If
            ' Key -1 is resolved from the header to 19 or 20. Any other header with key -1 is
            ' skipped. Dictionary.Add throws on a duplicate key, and that exception is not caught
            ' here.
            If schluessel = -1 Then
                Select Case eintrag.Header
                    Case ResourceStrings.LookupString(151629)
                        schluessel = 19
                    Case ResourceStrings.LookupString(151984)
                        schluessel = 20
                    Case Else
                        Continue For
                End Select
            End If
            eintraege.Add(schluessel, eintrag)
        Next
    End Sub

    ''' <summary>
    ''' A read-only form goes to GenerateReport. Otherwise CreateReport runs, so inside CreateReport
    ''' _isReadOnly is False when it is reached through this button.
    ''' </summary>
    Private Sub OnReportClicked(sender As Object, e As EventArgs) Handles applyButton.Click
        If _isReadOnly Then
            GenerateReport()
        Else
            CreateReport()
        End If
    End Sub

    ''' <summary>
    ''' Builds the report from freshly queried tables plus a table copied from lowerGrid's current
    ''' rows. lowerGrid therefore has to be loaded first.
    ''' </summary>
    Private Sub CreateReport()
        Dim anzahl As Integer
        ' The = comparison with vbNullString treats Nothing and "" the same. An unsaved object is
        ' saved first, and the method stops if the user says No or SaveData returns False.
        If ObjID = vbNullString Then
            Dim antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(151993), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If antwort = MsgBoxResult.No Then Return
            If Not SaveData() Then Return
        End If

        Try
            ' Hashtable.Add throws on a repeated key. ThirdInputBox.Text is added under three
            ' different keys below, and those keys must stay distinct.
            Dim parameters As New Hashtable
            parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(152006))
            parameters.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Dim vkDate As String = Now.ToShortDateString
            parameters.Add(ResourceStrings.LookupString(16319), vkDate)
            parameters.Add(ResourceStrings.LookupString(151869), SecondInputBox.Text)
            ' One resource substring in the notes is replaced by another before the text is handed
            ' to the report.
            parameters.Add(ResourceStrings.LookupString(151843), notesTextBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598)))
            parameters.Add(ResourceStrings.LookupString(151831), SixthInputBox.Text)
            parameters.Add(ResourceStrings.LookupString(151834), FourthInputBox.Text)
            parameters.Add(ResourceStrings.LookupString(151808), FirstInputBox.Text)
            parameters.Add(ResourceStrings.LookupString(151923), FifthInputBox.Text)
            parameters.Add(ResourceStrings.LookupString(77981), ThirdInputBox.Text)
            parameters.Add(ResourceStrings.LookupString(151933), ThirdInputBox.Text)
            parameters.Add(ResourceStrings.LookupString(157548), SeventhInputBox.Text)

            ' The flag parameter carries either its own key string or "", rather than a Boolean.
            If EnableCheckBox.Checked Then
                parameters.Add(ResourceStrings.LookupString(157674), ResourceStrings.LookupString(157674))
            Else
                parameters.Add(ResourceStrings.LookupString(157674), "")
            End If
            parameters.Add(ResourceStrings.LookupString(15608), ThirdInputBox.Text)
            ' CInt(ObjID) throws for a non-numeric ID, which ends in the Catch. An empty name list
            ' is replaced by a fallback resource string.
            Dim strB As String = DatabaseMaintenance.JoinNodeNames(CInt(ObjID), anzahl)
            If Len(strB) < 1 Then strB = ResourceStrings.LookupString(151907)
            parameters.Add(ResourceStrings.LookupString(153241), strB)
            parameters.Add(ResourceStrings.LookupString(153230), readOnlyTextBox.Text)

            Dim Keys As New List(Of DataTable)
            Dim Queries As New List(Of String)

            Dim bc As New clsBerichteKreieren
            ' Uses the same query prefix as LoadToolOverview, but appends sort text built from the
            ' SortColumn/SortDirection state. Descending is used for any direction other than
            ' Ascending.
            Dim strSQL As String = ResourceStrings.LookupString(152543) & SqlObjID()
            If SortColumn.Length > 0 Then
                strSQL = strSQL & ResourceStrings.LookupString(153331)
                If SortDirection = SortOrder.Ascending Then
                    strSQL = strSQL & ResourceStrings.LookupString(153326)
                Else
                    strSQL = strSQL & ResourceStrings.LookupString(153321)
                End If
            End If
            SecondaryData.HoleDaten(strSQL, True, False)
            ListData.HoleDaten(ResourceStrings.LookupString(151799) & SqlObjID(), True, False)

            ' Icon files are addressed by path: the start folder, PictureFolder and the image name
            ' are joined as they stand.
            Dim PruefaufTsRef As String = Application.StartupPath & AppGlobals.PictureFolder
            Dim rotAlt As String = ResourceStrings.LookupString(153299)
            Dim rotNeu As String = ResourceStrings.LookupString(153280)
            Dim gelb As String = ResourceStrings.LookupString(153148)
            Dim gruen As String = ResourceStrings.LookupString(153130)

            ' Adds a string-path column whose type is resolved by name from a resource string. The
            ' loop below fills it for each row.
            SecondaryData.Tabelle.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))

            Dim obWasP As String = ""
            Dim intAnzahlSpalten As Integer = ListData.Tabelle.Columns.Count - 1
            Dim int As Integer
            For int = 0 To intAnzahlSpalten
                obWasP = SecondaryData.Tabelle.Columns(int).ColumnName
            Next

            ' Follows LoadToolOverview's icon rule branch for branch, but stores full file paths
            ' for the report. PruefaufTsRef already has the start folder and PictureFolder joined.
            For Each Row As DataRow In SecondaryData.Tabelle.Rows
                If Row(ResourceStrings.LookupString(79443)).ToString() = ResourceStrings.LookupString(23764) Then
                    Row(ResourceStrings.LookupString(59662)) = PruefaufTsRef & rotAlt
                Else
                    If Not Row(ResourceStrings.LookupString(77992)) Is DBNull.Value Then
                        If CDate(Row(ResourceStrings.LookupString(77992))) > Today Then
                            Row(ResourceStrings.LookupString(59662)) = PruefaufTsRef & gruen
                        Else
                            Row(ResourceStrings.LookupString(59662)) = PruefaufTsRef & rotNeu
                        End If
                    Else
                        Row(ResourceStrings.LookupString(59662)) = PruefaufTsRef & gelb
                    End If
                End If
            Next

            ' The comment is empty unless the first row exists and its first field is non-empty.
            ' In that case it is that field, a separator and a second field.
            Dim strcomment As String = ""
            DocumentData2.HoleDaten(ResourceStrings.LookupString(153112) & SqlObjID(), True, False)
            If DocumentData2.AnzahlZeilen > 0 Then
                If DocumentData2.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString() <> "" Then
                    strcomment = DocumentData2.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString() & ResourceStrings.LookupString(22235) & DocumentData2.Tabelle.Rows(0)(ResourceStrings.LookupString(59691)).ToString()
                End If
            End If

            ' Every column in tabX is a string column, so dates are stored as short-date text and
            ' image cells as file paths.
            Dim tabX As New DataTable(ResourceStrings.LookupString(153161))
            tabX.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
            tabX.Columns.Add(ResourceStrings.LookupString(2076), Type.GetType(ResourceStrings.LookupString(16149)))
            tabX.Columns.Add(ResourceStrings.LookupString(153521), Type.GetType(ResourceStrings.LookupString(16149)))
            tabX.Columns.Add(ResourceStrings.LookupString(152260), Type.GetType(ResourceStrings.LookupString(16149)))
            tabX.Columns.Add(ResourceStrings.LookupString(2192), Type.GetType(ResourceStrings.LookupString(16149)))
            Dim intCount As Integer = lowerGrid.Rows.Count - 1

            Dim Rows As DataRow

            ' Rows marked Deleted by LoadToolList's history filter are hidden from the grid, so
            ' they are not copied here. Status 0 and 2 map to the same image, 3 uses the same
            ' resource as rotNeu, and other values leave the image cell DBNull.
            For idx As Integer = 0 To intCount
                Rows = tabX.NewRow
                If lowerGrid.Rows(idx).Cells(ResourceStrings.LookupString(15960)).Value Is DBNull.Value Then
                    Rows(ResourceStrings.LookupString(2076)) = ""
                Else
                    Rows(ResourceStrings.LookupString(2076)) = CDate(lowerGrid.Rows(idx).Cells(ResourceStrings.LookupString(15960)).Value).ToShortDateString
                End If
                Rows(ResourceStrings.LookupString(153521)) = lowerGrid.Rows(idx).Cells(ResourceStrings.LookupString(13887)).Value.ToString()
                Rows(ResourceStrings.LookupString(152260)) = lowerGrid.Rows(idx).Cells(ResourceStrings.LookupString(152260)).Value.ToString()
                Rows(ResourceStrings.LookupString(2192)) = lowerGrid.Rows(idx).Cells(ResourceStrings.LookupString(2192)).Value.ToString()
                Select Case CInt(lowerGrid.Rows(idx).Cells(ResourceStrings.LookupString(152219)).Value)
                    Case 0
                        Rows(ResourceStrings.LookupString(102165)) = PruefaufTsRef & ResourceStrings.LookupString(153510)
                    Case 1
                        Rows(ResourceStrings.LookupString(102165)) = PruefaufTsRef & gruen
                    Case 3
                        Rows(ResourceStrings.LookupString(102165)) = PruefaufTsRef & ResourceStrings.LookupString(153280)
                    Case 2
                        Rows(ResourceStrings.LookupString(102165)) = PruefaufTsRef & ResourceStrings.LookupString(153510)
                End Select
                tabX.Rows.Add(Rows)
            Next

            ' Tells the report whether the copied table has any rows.
            If lowerGrid.Rows.Count = 0 Then
                parameters.Add(ResourceStrings.LookupString(153493), 0)
            Else
                parameters.Add(ResourceStrings.LookupString(153493), 1)
            End If
            parameters.Add(ResourceStrings.LookupString(153498), strcomment)
            DocumentData.HoleDaten(ResourceStrings.LookupString(159523) & SqlObjID(), True, False)
            SecondaryData.Tabelle.TableName = ResourceStrings.LookupString(153484)
            ListData.Tabelle.TableName = ResourceStrings.LookupString(153598)
            DocumentData.Tabelle.TableName = ResourceStrings.LookupString(153570)
            ' The first two sections are switched on only when their table has rows and the form
            ' is not read-only. The third section needs rows and read-only mode, so when this
            ' method is reached through OnReportClicked, that flag is always 0.
            If SecondaryData.AnzahlZeilen = 0 Or _isReadOnly Then
                parameters.Add(ResourceStrings.LookupString(153558), 0)
            Else
                parameters.Add(ResourceStrings.LookupString(153558), 1)
            End If
            If ListData.AnzahlZeilen = 0 Or _isReadOnly Then
                parameters.Add(ResourceStrings.LookupString(153563), 0)
            Else
                parameters.Add(ResourceStrings.LookupString(153563), 1)
            End If
            If DocumentData.AnzahlZeilen = 0 Or Not _isReadOnly Then
                parameters.Add(ResourceStrings.LookupString(153536), 0)
            Else
                If _isReadOnly Then parameters.Add(ResourceStrings.LookupString(153536), 1)
            End If

            ' Table names are set just above because a DataSet needs a distinct name for each
            ' table. A DataTable can belong to only one DataSet at a time.
            Dim DS As New DataSet
            DS.Tables.Add(SecondaryData.Tabelle)
            DS.Tables.Add(ListData.Tabelle)
            DS.Tables.Add(tabX)
            DS.Tables.Add(DocumentData.Tabelle)

            ' The whole DataSet and the parameter Hashtable go to SchreibeBericht in one call. Any
            ' exception raised there is handled by the Catch below.
            bc.SchreibeBericht(DS, ResourceStrings.LookupString(153406), parameters, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
