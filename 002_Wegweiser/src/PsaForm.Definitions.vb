' Loads the records linked to the current object (ObjID) into several grids, builds printed
' reports from them, and decides how far the user may edit the form. ApplyAccessRights combines
' four numeric levels into their minimum and, when asked, sets the view mode, caption and enabled
' state of the form's controls. UpdateButtonVisibility and OnReportButtonClick both branch on
' DatabaseUpdater.CaseModePsa: one value gives a test layout and the short report, while another
' gives the full report built from the case tables. The grid loaders and report builders share the
' DBDaten holders CaseData, SecondaryCaseData, GridData and PsaData, and the table ReportRows,
' which is refilled from ThirdGrid before each report. Report and assignment actions first call
' SaveRecord when ObjID is Nothing, and they stop if the user declines or the save fails.
Partial Public Class PsaForm
    Inherits Wegweiser.frmParGrand
#Region " Form- und Steuerelementdefinitionen "
#End Region

    ''' <summary>
    ''' Returns the lowest of four levels: PruefStatusValue, CurrentMode, the rights level and the
    ''' edit level. For example, the values 2, 2, 1 and 2 give 1. With applyToForm set, the method
    ''' also sets the view mode and caption, and it disables all controls when the result is below
    ''' 2. Any exception goes to jvErr, and the current value of result is returned.
    ''' </summary>
    Private Function ApplyAccessRights(objectKey As String, Optional applyToForm As Boolean = False, Optional extraFlag As Boolean = False) As Integer
        ' Stays 2 if an exception is thrown before the minimum is computed at the end of the Try
        ' block.
        Dim result As Integer = 2
        Dim rightsLevel, editLevel As Integer
        Dim rightsData As lorreVel.DBDaten
        Try
            rightsLevel = 2
            editLevel = 2
            ' Without an object key, no rights query runs: only OrgRecht below 2 lowers the rights
            ' level to 0, and the edit level stays 2.
            If objectKey Is Nothing Then
                If OrgRecht < 2 Then rightsLevel = 0
            Else
                If applyToForm Then
                    ' The first settings row picks the edit level: 1 keeps it at 2, 3 lowers it to
                    ' 1, and any other value leaves the default of 2. A DBNull or non-numeric
                    ' setting makes CInt throw, and the Catch handles it.
                    Select Case CInt(SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(15313)))
                        Case 1
                            editLevel = 2
                        Case 3
                            editLevel = 1
                    End Select
                End If
                rightsData = New lorreVel.DBDaten(AppGlobals.FDB)
                ' The query is the resource string with the object key appended, and the rows it
                ' returns are reduced by ClassifyRowIds to a single rights level.
                rightsData.HoleDaten(ResourceStrings.LookupString(387300) & objectKey, True, False)
                rightsLevel = DatabaseUpdater.ClassifyRowIds(rightsData.Tabelle)
            End If
            ' StateChecks is rebuilt on every call, so it holds only this call's four values. The
            ' text labels have no effect on the minimum.
            StateChecks.Clear()
            StateChecks.Add(New AppGlobals.ComboItem(PruefStatusValue, ResourceStrings.LookupString(387279)))
            StateChecks.Add(New AppGlobals.ComboItem(CurrentMode, ResourceStrings.LookupString(387273)))
            StateChecks.Add(New AppGlobals.ComboItem(rightsLevel, ResourceStrings.LookupString(387120)))
            StateChecks.Add(New AppGlobals.ComboItem(editLevel, ResourceStrings.LookupString(387110)))
            ' Starts from the first entry and keeps the smallest value found, so the order of the
            ' four entries does not change the result.
            result = CInt(StateChecks(0).Value)
            For Each check As AppGlobals.ComboItem In StateChecks
                If CInt(check.Value) < result Then result = CInt(check.Value)
            Next
            If applyToForm Then
                ' Edit level 1 selects view mode 0 and one caption. Levels 2 and above select view
                ' mode 2 and a different caption.
                If editLevel = 1 Then
                    AppGlobals.SetViewMode(0, Me)
                    Text = ResourceStrings.LookupString(387118)
                Else
                    AppGlobals.SetViewMode(2, Me)
                    Text = ResourceStrings.LookupString(309084)
                End If
                ' Controls are enabled only when the combined level is at least 2. One level below
                ' 2, whatever its source, locks the whole form.
                If result < 2 Then
                    AppGlobals.SetControlsEnabled(Me.Controls, False)
                Else
                    AppGlobals.SetControlsEnabled(Me.Controls, True)
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Replaces the button's image with the variant getBtnPic returns for True. The sender must be
    ''' a Button, or CType throws.
    ''' </summary>
    Private Sub ShowButtonPicture(sender As Object, e As EventArgs)
        With CType(sender, Button)
            .Image = lorreVel.modShared.btnPics.getBtnPic(.Image, True)
        End With
    End Sub

    ''' <summary>
    ''' Counterpart of ShowButtonPicture: it asks getBtnPic for the False variant of the current
    ''' image.
    ''' </summary>
    Private Sub HideButtonPicture(sender As Object, e As EventArgs)
        With CType(sender, Button)
            .Image = lorreVel.modShared.btnPics.getBtnPic(.Image, False)
        End With
    End Sub

    ''' <summary>
    ''' Switches between two opposite layouts. When CaseModePsa equals the test-mode resource
    ''' string, PruefGrid, the four Pruef controls and the seventh caption are shown. In that case
    ''' the main and secondary grids, the eight buttons and the sixth caption are hidden; any other
    ''' mode reverses this.
    ''' </summary>
    Private Sub UpdateButtonVisibility()
        Dim showTests As Boolean = False
        If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
            showTests = True
        End If
        PruefGrid.Visible = showTests
        MainGrid.Visible = Not showTests
        SecondaryGrid.Visible = Not showTests
        SixthButton.Visible = Not showTests
        SeventhButton.Visible = Not showTests
        FifthButton.Visible = Not showTests
        EighthButton.Visible = Not showTests
        FirstButton.Visible = Not showTests
        FourthButton.Visible = Not showTests
        SecondButton.Visible = Not showTests
        ThirdButton.Visible = Not showTests
        SeventhCaptionLabel.Visible = showTests
        SixthCaptionLabel.Visible = Not showTests
        PruefControlB.Visible = showTests
        PruefControlC.Visible = showTests
        PruefControlA.Visible = showTests
        PruefControlD.Visible = showTests
        ' The caption text and anchor are only set in test mode. Leaving test mode does not
        ' restore them, so they keep whatever was last assigned.
        If showTests Then
            SeventhCaptionLabel.Text = ResourceStrings.LookupString(256059)
            ' Anchored to top and bottom only, the grid grows vertically with the form but is not
            ' tied to the left or right edge.
            PruefGrid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        End If
    End Sub

    ''' <summary>
    ''' Reloads ThirdGrid from GridData for the current ObjID. All columns except two are hidden,
    ''' the grid is sorted by the first visible column, and button states are refreshed at the end.
    ''' </summary>
    Private Sub LoadGridData()
        Try
            ' Unbinding first means that generating columns from the new table does not mix with
            ' the previous binding.
            ThirdGrid.DataSource = Nothing
            Dim sql As String = ResourceStrings.LookupString(387102)
            sql = sql & ResourceStrings.LookupString(387513)
            ' A record with no ObjID yet still gets a numeric value, -1, appended, so the query
            ' text stays complete.
            If ObjID = Nothing Then
                sql = sql & ResourceStrings.LookupString(387336) & CStr(-1)
            Else
                sql = sql & ResourceStrings.LookupString(387336) & ObjID
            End If
            GridData.HoleDaten(sql, True, False)
            ThirdGrid.DataSource = GridData.Tabelle
            ' Every generated column is hidden first, so only the two named columns below are
            ' shown, whatever the query returns.
            For i As Integer = 0 To ThirdGrid.ColumnCount - 1
                ThirdGrid.Columns(i).Visible = False
            Next
            ThirdGrid.Columns(ResourceStrings.LookupString(16170)).Visible = True
            ThirdGrid.Columns(ResourceStrings.LookupString(16143)).Visible = True
            ' FillWeight values of 75 and 25 split the space 3:1 between the two visible columns
            ' when the columns fill the grid.
            ThirdGrid.Columns(ResourceStrings.LookupString(16170)).FillWeight = 75
            ThirdGrid.Columns(ResourceStrings.LookupString(16143)).FillWeight = 25
            ThirdGrid.Sort(ThirdGrid.Columns(ResourceStrings.LookupString(16170)), System.ComponentModel.ListSortDirection.Ascending)
            ThirdGrid.Refresh()
            ' Runs after the rows are bound, so the button state reflects the reloaded rows.
            UpdateButtonState()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Binds the case rows for ObjID to MainGrid. It hides internal columns, renames headers, adds
    ''' a status image column, sets one icon per row and orders and sizes the columns.
    ''' </summary>
    Private Sub FormatCaseGrid()
        Try
            ' One unit is a hundredth of the grid width, rounded by CInt. For a width of 853 the
            ' unit is 9, so the four sized columns get 117, 63, 270 and 360 pixels, plus a fixed
            ' 20 for the status icon.
            Dim unit As Integer = CInt(MainGrid.Width / 100)
            CaseData.HoleDaten(ResourceStrings.LookupString(387448) & ObjID & ResourceStrings.LookupString(387405), False, False)
            MainGrid.DataSource = CaseData.Tabelle
            ' GenerateFullReport gives the table the same name when it places it in its report
            ' DataSet.
            CaseData.Tabelle.TableName = ResourceStrings.LookupString(153484)
            With MainGrid
                .Columns(ResourceStrings.LookupString(1092)).Visible = False
                .Columns(ResourceStrings.LookupString(49221)).Visible = False
                .Columns(ResourceStrings.LookupString(49557)).Visible = False
                .Columns(ResourceStrings.LookupString(79364)).Visible = True
                .Columns(ResourceStrings.LookupString(79364)).HeaderText = ResourceStrings.LookupString(2800)
                .Columns(ResourceStrings.LookupString(152416)).HeaderText = ResourceStrings.LookupString(152404)
                .Columns(ResourceStrings.LookupString(77992)).HeaderText = ResourceStrings.LookupString(2076)
                .Columns(ResourceStrings.LookupString(79443)).Visible = False
                .Columns(ResourceStrings.LookupString(79486)).HeaderText = ResourceStrings.LookupString(152110)
                .Columns(ResourceStrings.LookupString(152433)).Visible = False
                .Columns(ResourceStrings.LookupString(79491)).Visible = False
                ' The unbound image column is added only once. On later calls the existing column
                ' is reused, which avoids duplicates after rebinding.
                If Not .Columns.Contains(ResourceStrings.LookupString(102165)) Then
                    Dim statusColumn As New DataGridViewImageColumn
                    .Columns.Add(statusColumn)
                    statusColumn.Name = ResourceStrings.LookupString(102165)
                    statusColumn.ImageLayout = DataGridViewImageCellLayout.Normal
                    ' A NullValue of Nothing makes a cell with no image draw blank instead of the
                    ' grid's default error image.
                    statusColumn.DefaultCellStyle.NullValue = Nothing
                    statusColumn.HeaderText = ResourceStrings.LookupString(29325)
                    .Columns(ResourceStrings.LookupString(102165)).Visible = True
                End If
                ' Chooses an icon per row from the status column. An empty status gives vxu. The
                ' status matching resource 29313 gives vxu without a date, vxs with a date after
                ' today, and vxx otherwise. The test-mode status gives vxt, and any other status
                ' gives vxu.
                For Each row As DataGridViewRow In .Rows
                    ' A DBNull status turns into an empty string here, so missing statuses fall
                    ' into the empty case.
                    Dim status As String = row.Cells(ResourceStrings.LookupString(79443)).Value.ToString()
                    Select Case status
                        Case ""
                            row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                            row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151708)
                        Case ResourceStrings.LookupString(29313)
                            If IsDBNull(row.Cells(ResourceStrings.LookupString(77992)).Value) Then
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151708)
                            ElseIf DateTime.Compare(CDate(row.Cells(ResourceStrings.LookupString(77992)).Value), Today) > 0 Then
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(388771)
                            Else
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151715)
                            End If
                        Case ResourceStrings.LookupString(23764)
                            row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                            row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152413)
                        Case Else
                            row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                            row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151708)
                    End Select
                Next
                .Columns(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152070)
                ' DisplayIndex changes only the on-screen order: status icon first, then the date
                ' column and the three other shown columns. The column collection itself is
                ' unchanged.
                .Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
                .Columns(ResourceStrings.LookupString(77992)).DisplayIndex = 1
                .Columns(ResourceStrings.LookupString(152416)).DisplayIndex = 2
                .Columns(ResourceStrings.LookupString(79486)).DisplayIndex = 3
                .Columns(ResourceStrings.LookupString(79364)).DisplayIndex = 4
                .Columns(ResourceStrings.LookupString(102165)).Width = 20
                .Columns(ResourceStrings.LookupString(77992)).Width = unit * 13
                .Columns(ResourceStrings.LookupString(152416)).Width = unit * 7
                .Columns(ResourceStrings.LookupString(79364)).Width = unit * 30
                .Columns(ResourceStrings.LookupString(79486)).Width = unit * 40
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Binds the secondary case rows for ObjID to SecondaryGrid and sets headers and widths from
    ''' the same width unit. The 30 + 30 + 44 units total 104, so a grid 500 wide gives 150, 150 and
    ''' 220 pixels.
    ''' </summary>
    Private Sub FormatSecondaryGrid()
        Try
            Dim unit As Integer = CInt(SecondaryGrid.Width / 100)
            SecondaryCaseData.HoleDaten(ResourceStrings.LookupString(388742) & ObjID, False, False)
            SecondaryGrid.DataSource = SecondaryCaseData.Tabelle
            With SecondaryGrid
                .Columns(ResourceStrings.LookupString(151775)).Visible = False
                .Columns(ResourceStrings.LookupString(49221)).Visible = False
                .Columns(ResourceStrings.LookupString(49557)).Visible = False
                .Columns(ResourceStrings.LookupString(151745)).HeaderText = ResourceStrings.LookupString(152260)
                .Columns(ResourceStrings.LookupString(151745)).Width = unit * 30
                .Columns(ResourceStrings.LookupString(151600)).HeaderText = ResourceStrings.LookupString(2800)
                .Columns(ResourceStrings.LookupString(151600)).Width = unit * 30
                .Columns(ResourceStrings.LookupString(151589)).HeaderText = ResourceStrings.LookupString(57551)
                .Columns(ResourceStrings.LookupString(151589)).Width = unit * 44
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The two modes choose different reports. The resource 29313 mode builds the full report from
    ''' the case tables, and the test mode used by UpdateButtonVisibility builds the short one. Any
    ''' other mode does nothing.
    ''' </summary>
    Private Sub OnReportButtonClick(sender As Object, e As EventArgs)
        If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(29313) Then
            GenerateFullReport()
        ElseIf DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
            GenerateReport()
        End If
    End Sub

    ''' <summary>
    ''' Builds the short report from PsaData rows and the rows now shown in ThirdGrid. An unsaved
    ''' record is saved first after a Yes answer; a No answer or a failed save ends the method.
    ''' </summary>
    Private Sub GenerateReport()
        Dim answer As MsgBoxResult
        If ObjID = Nothing Then
            answer = MsgBox(ResourceStrings.LookupString(388845), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If answer = MsgBoxResult.No Then Return
            If Not SaveRecord() Then Return
        End If
        Try
            ' Hashtable.Add throws on a duplicate key, so each parameter key is added only once.
            ' SecondInputBox supplies two different keys, and the selection key is missing when no
            ' radio button is checked.
            Dim reportParams As New Hashtable
            Dim printDate As String = Now.ToShortDateString()
            ' Replaces one resource substring with another in the remark before it is passed to
            ' the report.
            Dim remark As String = FifthInputBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
            Dim reportCreator As New clsBerichteKreieren
            Dim psaTable As New DataTable
            Dim basePath As String = Application.StartupPath & AppGlobals.PictureFolder
            Dim thirdFile As String = ResourceStrings.LookupString(153280)
            Dim secondFile As String = ResourceStrings.LookupString(153510)
            Dim firstFile As String = ResourceStrings.LookupString(153130)
            reportParams.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(388729))
            reportParams.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            reportParams.Add(ResourceStrings.LookupString(16319), printDate)
            reportParams.Add(ResourceStrings.LookupString(387202), DatumHolder.Datum.Text)
            reportParams.Add(ResourceStrings.LookupString(388714), remark)
            reportParams.Add(ResourceStrings.LookupString(80634), FourthInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(386565), ThirdInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(388701), FirstInputBox.Text)
            If FirstRadioButton.Checked Then
                reportParams.Add(ResourceStrings.LookupString(387313), ResourceStrings.LookupString(388687))
            ElseIf SecondRadioButton.Checked Then
                reportParams.Add(ResourceStrings.LookupString(387313), ResourceStrings.LookupString(388685))
            ElseIf ThirdRadioButton.Checked Then
                reportParams.Add(ResourceStrings.LookupString(387313), ResourceStrings.LookupString(388682))
            End If
            reportParams.Add(ResourceStrings.LookupString(78865), SecondInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(389046), SecondInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            ' Clone copies only the schema. Rows are copied cell by cell, so the picture path
            ' column can be set for the report without touching PsaData.
            psaTable = PsaData.Tabelle.Clone()
            psaTable.TableName = ResourceStrings.LookupString(389051)
            Dim reportRow As DataRow
            Dim reportSet As DataSet
            For rowIndex As Integer = 0 To PsaData.Tabelle.Rows.Count - 1
                Dim newRow As DataRow = psaTable.NewRow()
                For colIndex As Integer = 0 To PsaData.Tabelle.Columns.Count - 1
                    newRow(colIndex) = PsaData.Tabelle.Rows(rowIndex)(colIndex)
                Next
                ' The section number picks which picture file is placed in the path column. The
                ' None section gets an empty path, and a number that matches no member keeps the
                ' value copied from PsaData.
                Select Case CInt(PsaData.Tabelle.Rows(rowIndex)(ResourceStrings.LookupString(152219)).ToString())
                    Case DatabaseMaintenance.ReportSection.Secondary
                        newRow(ResourceStrings.LookupString(152195)) = basePath & secondFile
                    Case DatabaseMaintenance.ReportSection.Primary
                        newRow(ResourceStrings.LookupString(152195)) = basePath & firstFile
                    Case DatabaseMaintenance.ReportSection.Tertiary
                        newRow(ResourceStrings.LookupString(152195)) = basePath & thirdFile
                    Case DatabaseMaintenance.ReportSection.None
                        newRow(ResourceStrings.LookupString(152195)) = ""
                End Select
                psaTable.Rows.Add(newRow)
            Next
            ' ReportRows is refilled in the grid's current row order, which is the ascending sort
            ' applied in LoadGridData.
            ReportRows.Rows.Clear()
            For Each gridRow As DataGridViewRow In ThirdGrid.Rows
                reportRow = ReportRows.NewRow()
                reportRow(ResourceStrings.LookupString(16170)) = gridRow.Cells(ResourceStrings.LookupString(16170)).Value
                reportRow(ResourceStrings.LookupString(16143)) = gridRow.Cells(ResourceStrings.LookupString(16143)).Value
                ReportRows.Rows.Add(reportRow)
            Next
            reportSet = New DataSet
            reportSet.Tables.Add(psaTable)
            ' A DataTable can belong to only one DataSet, so ReportRows is detached from its
            ' previous set before it is added. Without this, the second report in a session would
            ' fail.
            If ReportRows.DataSet IsNot Nothing Then ReportRows.DataSet.Tables.Remove(ReportRows)
            reportSet.Tables.Add(ReportRows)
            reportCreator.SchreibeBericht(reportSet, ResourceStrings.LookupString(389029), reportParams, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
            ' Clearing the set releases psaTable and ReportRows, so later calls can add ReportRows
            ' to a new set.
            reportSet.Tables.Clear()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the full report from freshly queried case and secondary case tables plus the
    ''' ThirdGrid rows. The parameters match GenerateReport except for the title and the missing
    ''' picture paths.
    ''' </summary>
    Private Sub GenerateFullReport()
        Dim answer As MsgBoxResult
        If ObjID = Nothing Then
            answer = MsgBox(ResourceStrings.LookupString(388845), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If answer = MsgBoxResult.No Then Return
            If Not SaveRecord() Then Return
        End If
        Try
            Dim reportParams As New Hashtable
            Dim printDate As String
            Dim remark As String = ""
            reportParams.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(389013))
            reportParams.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            printDate = Now.ToShortDateString()
            reportParams.Add(ResourceStrings.LookupString(16319), printDate)
            reportParams.Add(ResourceStrings.LookupString(387202), DatumHolder.Datum.Text)
            remark = FifthInputBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598))
            reportParams.Add(ResourceStrings.LookupString(388714), remark)
            reportParams.Add(ResourceStrings.LookupString(80634), FourthInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(386565), ThirdInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(388701), FirstInputBox.Text)
            If FirstRadioButton.Checked Then
                reportParams.Add(ResourceStrings.LookupString(387313), ResourceStrings.LookupString(388687))
            ElseIf SecondRadioButton.Checked Then
                reportParams.Add(ResourceStrings.LookupString(387313), ResourceStrings.LookupString(388685))
            ElseIf ThirdRadioButton.Checked Then
                reportParams.Add(ResourceStrings.LookupString(387313), ResourceStrings.LookupString(388682))
            End If
            reportParams.Add(ResourceStrings.LookupString(78865), SecondInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(389046), SecondInputBox.Text)
            reportParams.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            Dim reportCreator As New clsBerichteKreieren
            ' The case query here appends only ObjID, unlike FormatCaseGrid, which also appends a
            ' second resource string. The report data can therefore differ from what MainGrid
            ' shows.
            CaseData.HoleDaten(ResourceStrings.LookupString(387448) & ObjID, False, False)
            SecondaryCaseData.HoleDaten(ResourceStrings.LookupString(388742) & ObjID, False, False)
            ' The tables are renamed before they are added, and these names are how the report
            ' receives the tables.
            CaseData.Tabelle.TableName = ResourceStrings.LookupString(153484)
            SecondaryCaseData.Tabelle.TableName = ResourceStrings.LookupString(153598)
            ReportRows.Rows.Clear()
            Dim reportRow As DataRow
            Dim reportSet As DataSet
            For Each gridRow As DataGridViewRow In ThirdGrid.Rows
                reportRow = ReportRows.NewRow()
                reportRow(ResourceStrings.LookupString(16170)) = gridRow.Cells(ResourceStrings.LookupString(16170)).Value
                reportRow(ResourceStrings.LookupString(16143)) = gridRow.Cells(ResourceStrings.LookupString(16143)).Value
                ReportRows.Rows.Add(reportRow)
            Next
            reportSet = New DataSet
            ' Each table is removed from any DataSet that still holds it, because adding a table
            ' that already belongs to another set throws.
            If CaseData.Tabelle.DataSet IsNot Nothing Then CaseData.Tabelle.DataSet.Tables.Remove(CaseData.Tabelle)
            If SecondaryCaseData.Tabelle.DataSet IsNot Nothing Then SecondaryCaseData.Tabelle.DataSet.Tables.Remove(SecondaryCaseData.Tabelle)
            If ReportRows.DataSet IsNot Nothing Then ReportRows.DataSet.Tables.Remove(ReportRows)
            reportSet.Tables.Add(CaseData.Tabelle)
            reportSet.Tables.Add(SecondaryCaseData.Tabelle)
            reportSet.Tables.Add(ReportRows)
            reportCreator.SchreibeBericht(reportSet, ResourceStrings.LookupString(389115), reportParams, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
            reportSet.Tables.Clear()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Asks to save only when the record is new or ZweiButtonPanel reports changes. OK returns the
    ''' result of SaveRecord, Cancel returns False, and True is returned when there is nothing to
    ''' save.
    ''' </summary>
    Private Function ConfirmSave() As Boolean
        Dim result As Boolean = True
        Try
            ' Or evaluates both operands, so HasChanged is read even when ObjID is Nothing.
            If ObjID = Nothing Or ZweiButtonPanel.HasChanged Then
                If MsgBox(ResourceStrings.LookupString(389077), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(154725)) = MsgBoxResult.Ok Then
                    If SaveRecord() Then
                        result = True
                    Else
                        result = False
                    End If
                Else
                    result = False
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Links tests chosen in a selection dialog to this record, saves the links, opens the last
    ''' chosen test for editing, reloads PruefGrid and reselects the matching row.
    ''' </summary>
    Private Sub AssignTestsToPsa(sender As Object, e As EventArgs)
        Dim testId As Integer
        Dim answer As MsgBoxResult
        ' The checks before the Try block return without any fade effect. The fade only starts
        ' inside the Try, so the Finally always has one to end.
        If ObjID = Nothing Then
            answer = MsgBox(ResourceStrings.LookupString(389062), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If answer = MsgBoxResult.No Then Return
            If Not SaveRecord() Then Return
        End If
        If Not ConfirmSave() Then Return
        Try
            Try
                Dim selectedIds As New List(Of Integer)
                Dim selection As String
                Dim selectedParts() As String
                Dim assignments As lorreVel.DBDaten
                Dim i As Integer
                ' The test ids already in PruefGrid are passed to the selection dialog as its list
                ' of selected ids.
                For i = 0 To PruefGrid.Rows.Count - 1
                    selectedIds.Add(CInt(PruefGrid.Rows(i).Cells(ResourceStrings.LookupString(2835)).Value.ToString()))
                Next
                FadeEffect.BeginFadeIn(Me, False)
                selection = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.PSAPruefung, False, Integer.Parse(ObjID), False, True, False, selectedIds, "", "", Nothing, "")
                ' When no selection comes back, the method returns here, and the Finally block
                ' still ends the fade.
                If selection = Nothing Then Return
                ' Each part is used as a test id. A part that is not numeric makes CInt throw, and
                ' the inner Catch reports it, so no links are saved.
                selectedParts = Split(selection, ResourceStrings.LookupString(58150))
                assignments = New lorreVel.DBDaten(AppGlobals.FDB)
                assignments.HoleDaten(ResourceStrings.LookupString(325946), False, False)
                Dim partIndex As Integer
                Dim newRow As DataRow
                ' One new row per part links ObjID to the test id. testId ends up holding the last
                ' part, so only that test is opened afterwards.
                For partIndex = 0 To selectedParts.Count - 1
                    newRow = assignments.Tabelle.NewRow()
                    newRow(ResourceStrings.LookupString(2821)) = ObjID
                    newRow(ResourceStrings.LookupString(2835)) = selectedParts(partIndex)
                    testId = CInt(selectedParts(partIndex))
                    assignments.Tabelle.Rows.Add(newRow)
                Next
                ' All new link rows are written in one Speichern call after the loop.
                assignments.Speichern("", Nothing)
                EditTestEntry(testId)
                LoadPsaGrid()
                UpdateButtonStates()
                Dim rowIndex As Integer
                For rowIndex = 0 To PruefGrid.Rows.Count - 1
                    PruefGrid.Rows(rowIndex).Selected = False
                Next
                For j As Integer = 0 To PruefGrid.Rows.Count - 1
                    ' Rows are reselected by comparing the id with the whole selection string.
                    ' With several ids joined by the separator, no row matches.
                    If PruefGrid.Rows(j).Cells(ResourceStrings.LookupString(2835)).Value.ToString() = selection Then PruefGrid.Rows(j).Selected = True
                Next
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the link row for ObjID and testId and edits it in frmArbPruefZwng. If no row is
    ''' found, nothing happens, and PruefGrid is reloaded only when the dialog returns OK.
    ''' </summary>
    Private Sub EditTestEntry(testId As Integer)
        Dim lookup As New lorreVel.DBDaten(AppGlobals.FDB)
        lookup.HoleDaten(ResourceStrings.LookupString(388974) & ObjID & ResourceStrings.LookupString(388276) & CStr(testId) & ResourceStrings.LookupString(388270), True, False)
        If lookup.Tabelle.Rows.Count > 0 Then
            Dim editForm As New frmArbPruefZwng
            With editForm
                .bVonTermine = False
            End With
            ' The editor receives the id from the first matching row only and opens in this form's
            ' EditMode.
            editForm.ID = CInt(lookup.Tabelle.Rows(0)(ResourceStrings.LookupString(227)))
            editForm.PrmSt = EditMode
            editForm.bAmType = False
            FadeEffect.BeginFadeIn(Me, False)
            If editForm.ShowDialog() = DialogResult.OK Then LoadPsaGrid()
            FadeEffect.BeginFadeOut(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            editForm.Dispose()
        End If
    End Sub
End Class
