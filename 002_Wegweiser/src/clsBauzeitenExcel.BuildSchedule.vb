' Lays out a construction schedule on an Excel worksheet from several database queries: one grey
' section band per section record, then that section's step rows and their detail rows.
' BuildSchedule drives the whole pass. It resets the shared row cursor _currentRow2 and the entry
' lists, loads every dataset up front, then walks the sections and writes rows through
' WriteHeaderCell, WriteStepRow and WriteColumnLabel. WriteHeaderCell moves _currentRow2 down
' itself, so the order of calls decides where each row lands. Row heights follow MergeMode: 0
' measures the text width to estimate wrapped lines, and 1 and 2 use the mode value itself as the
' line count. Header and phase rows are recorded in _entries as ScheduleEntry2 items, and step
' rows are recorded in _columnGroups keyed by group id.
Imports Microsoft.Office.Interop
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices
Partial Public Class clsBauzeitenExcel


#Region "Deklarationen"

    'Beginn der Blattteile
    Private _startRow As Integer = 10
    Private _marginRows As Integer = 3
    ''' <summary>
    ''' Lookup table used only for ordering. BuildSchedule selects in it by a key from each step row
    ''' and reads a sort number from the first match. Only Tabelle.Select is used on it here.
    ''' </summary>
    Private _dataStore As New lorreVel.DBDaten(AppGlobals.FDB)

    Private _richText As New RtfText

#Region "unsichtbare Blätter"


#End Region

    Private _labels As New List(Of String)

    Private _exportMode As Integer = 0

    ''' <summary>
    ''' Holds one ScheduleEntry2 per phase record and per header cell written. Each carries its
    ''' worksheet row in Row2, so several entries can share the row of one section band.
    ''' </summary>
    Private _entries As New List(Of ScheduleEntry2)

    ''' <summary>
    ''' Cleared at the start of each BuildSchedule pass, together with _entries and _labels.
    ''' </summary>
    Private _activities As New List(Of Activity)
    Private _detailRows As New List(Of Activity)

    ''' <summary>
    ''' Output path built from the application directory, the entry at index 6 of
    ''' DatabaseUpdater.DataFolderNames and a resource file name. It is evaluated once, when the
    ''' instance is created.
    ''' </summary>
    Private _outputFilePath As String = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & ResourceStrings.LookupString(40725)


    ''' <summary>
    ''' Maps a group id to the worksheet rows of every step row in that group. Step rows with a
    ''' parent share the parent's id; the others use their own step number. BuildSchedule only adds
    ''' to it, so rows recorded by an earlier pass on the same instance remain.
    ''' </summary>
    Private _columnGroups As New Dictionary(Of Integer, List(Of Integer))

#End Region

#Region "Konstanten"
#Region "Construction/Initialisation"

    ''' <summary>
    ''' Stores the selection form and the project number. BuildSchedule splices the project number
    ''' into the section query.
    ''' </summary>
    Public Sub New(ExcelAuswahl As frmExcelAuswahl, Sigeplannr As Integer)
        _selectionForm = ExcelAuswahl

        _projectId = Sigeplannr

    End Sub

    ''' <summary>
    ''' Cuts a name out of a marker-delimited string. It keeps the text before the last end marker
    ''' and normalises one marker, trims marker text from a 14-character tail window, then takes
    ''' what lies between the start marker (plus 5 characters) and the trimmed end. Empty input
    ''' returns "" at once. Any exception, such as a missing end marker or text shorter than 14
    ''' characters, is reported through jvErr and also yields "".
    ''' </summary>
    Private Function ExtractPartName(ByVal source As String) As String
        Dim noText As Boolean = source = ""
        Dim startIndex, anz As Integer
        Dim result As String
        If noText Then Return ""
        result = ""

        Try
            Dim tt As String = source.Substring(0, source.LastIndexOf(ResourceStrings.LookupString(40729)))
            tt = tt.Replace(ResourceStrings.LookupString(40711), ResourceStrings.LookupString(29325))
            ' The last 14 characters form the tail window. Removing markers from this copy
            ' shortens it, and the loss in length tells how far to cut the real text back.
            Dim tt2 As String = tt.Substring(tt.Length - 14)
            tt2 = tt2.Replace(ResourceStrings.LookupString(40704), "")
            tt2 = tt2.Replace(ResourceStrings.LookupString(40716), "")
            ' When the third marker sits in the last six characters of the shrunken window, six
            ' more characters are dropped from the window. This also moves the cut point in tt six
            ' characters earlier.
            If tt2.LastIndexOf(ResourceStrings.LookupString(22235)) >= tt2.Length - 6 Then
                tt2 = tt2.Substring(0, tt2.Length - 6)
            End If
            ' Skips the start marker and the characters after it. If the marker is absent, IndexOf
            ' gives -1 and the cut starts at index 4.
            startIndex = tt.IndexOf(ResourceStrings.LookupString(40712)) + 5
            ' Example: tt has 40 characters and the window shrinks from 14 to 8, so anz = 40 - 6 =
            ' 34. With the start marker at 10, startIndex is 15 and the result is characters 15 to
            ' 33.
            anz = tt.Length - (14 - tt2.Length)
            ' When nothing lies between start and end, no name is returned, so Substring never
            ' gets a negative length.
            If startIndex >= anz Then
                Return ""
            End If

            tt = tt.Substring(startIndex, anz - startIndex)


            tt = tt.Trim
            result = tt
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result

    End Function


    ''' <summary>
    ''' Writes a bold, wrapped caption across a merged range on the current row and sizes the row.
    ''' It then records the row in _entries and moves _currentRow2 down one. If any Excel call
    ''' throws, it returns False without logging, and the row cursor is not advanced.
    ''' </summary>
    Private Function WriteHeaderCell(ByVal text As String) As Boolean
        Dim result As Boolean = True

        Try
            Dim cell As Excel.Range
            cell = _worksheet.Range(ResourceStrings.LookupString(44661) & _currentRow2 & ResourceStrings.LookupString(44750) & _currentRow2)
            cell.Merge()
            cell.WrapText = True
            cell.Value = text
            cell.Font.Bold = True
            cell.Font.Color = RGB(80, 80, 80)
            cell.Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThin
            cell.Borders(Excel.XlBordersIndex.xlEdgeBottom).Color = RGB(220, 220, 220)

            Dim lineCount, textWidth As Long
            Dim measured As String
            measured = text
            ' Values of MergeMode other than 0, 1 or 2 leave the row height untouched.
            Select Case MergeMode
                Case 0
                    textWidth = DocumentTools.MeasureTextWidth(measured, cell.Font.Size, cell.Font.Name, cell.Font.Bold)
                    If textWidth <> -1 Then
                        ' Lines needed are the whole cell widths the text fills, plus one. For
                        ' example, text 250 wide in a cell 100 wide gives Int(2.5) + 1 = 3. A
                        ' width of -1 means measuring failed, and one line is assumed.
                        lineCount = Int(textWidth / cell.Width) + 1
                    Else
                        lineCount = 1
                    End If
                    ApplyRowHeight(cell, lineCount)
                Case 1
                    ' In modes 1 and 2 the mode value itself is passed as the line count.
                    ApplyRowHeight(cell, MergeMode)
                Case 2
                    ApplyRowHeight(cell, MergeMode)
            End Select

            cell = Nothing


            ' The entry records only the row; its dates and type stay at their defaults.
            Dim entry As New ScheduleEntry2
            entry.Row2 = _currentRow2
            _entries.Add(entry)
            _currentRow2 += 1
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Estimates how many lines a text needs in a given width, without touching the worksheet. In
    ''' mode 0 the measured width is scaled to 77 percent before dividing, and any other MergeMode
    ''' is returned as the line count. On an exception the error is reported and 0 is returned,
    ''' since result is never assigned.
    ''' </summary>
    Private Function CalculateSpan(ByVal text As String, ByVal width As Integer, ByVal fontSize As Integer, ByVal fontName As String, ByVal bold As Boolean, Optional ByVal extra As Integer = 0) As Integer
        Dim textWidth, lineCount, result As Integer
        Try
            Select Case MergeMode
                Case 0
                    textWidth = DocumentTools.MeasureTextWidth(text, fontSize, fontName, bold)
                    ' VB's / gives a Double, which is rounded when stored in the Integer; for
                    ' example, 300 becomes 231. A failed measurement of -1 becomes -0.77, which
                    ' rounds back to -1, so the check below still catches it.
                    textWidth = textWidth / 100 * 77
                    If textWidth = -1 Then
                        lineCount = 1
                    ElseIf textWidth = width Then
                        lineCount = 1
                    Else
                        ' Example: 231 wide in a width of 100 gives Int(2.31) + 1 = 3 lines.
                        lineCount = Int(textWidth / width) + 1
                    End If
                Case Else
                    lineCount = MergeMode
            End Select
            result = lineCount
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return result
    End Function
#End Region
#End Region

#Region "oberen Bereich gestalten"


#End Region

#Region "Bauwerksdaten"
#End Region

#Region "Legende"
#End Region

#Region "Bauprozess"

#End Region

#Region "Bauwerksdaten"

#End Region


#Region "Logik"


    ''' <summary>
    ''' Builds the schedule body starting at _startRow. For each section record it writes a grey
    ''' band and attaches that section's phase records to the band row as ScheduleEntry2 items. It
    ''' then writes the section's main steps and extra steps, each set ordered by a sort number and
    ''' each step followed by its detail rows. In Standard mode each step gets a caption row from
    ''' WriteHeaderCell, while Detailed mode gives detail rows a label. The first failing write
    ''' stops the whole pass and returns False; exceptions also return False.
    ''' </summary>
    Private Function BuildSchedule(ByVal mode As AppGlobals.LogLevel) As Boolean
        Dim result As Boolean = True
        Dim cell As Excel.Range
        Dim textWidth As Long
        Dim lineCount As Long
        Dim caption As String
        Dim duration As Long
        Dim title, subTitle, startInfo, remark, endInfo As String
        Dim entry As ScheduleEntry2
        Dim phaseRows As DataRow()
        Dim mainRows As DataRow()
        Dim extraRows As DataRow()
        Dim details As DataRow()
        Dim sortKey As Integer
        Dim sortKey2 As Integer

        Try
            _activities.Clear()
            _entries.Clear()
            _labels.Clear()
            ' Resets the row cursor and counters so a repeat call starts at the same sheet row.
            ' _columnGroups is not reset here.
            _currentRow2 = _startRow
            _dayCount = 0
            _rowOffset = 0
            _errorCount = 0
            ' All six datasets are loaded before any writing. Later steps only filter them in
            ' memory with DataTable.Select.
            Dim phaseData As New lorreVel.DBDaten(AppGlobals.FDB)
            phaseData.HoleDaten(ResourceStrings.LookupString(39693), True, False)
            Dim sectionData As New lorreVel.DBDaten(AppGlobals.FDB)
            sectionData.HoleDaten(ResourceStrings.LookupString(44594) & _projectId.ToString() & ResourceStrings.LookupString(44548), True, False)
            Dim mainData As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The data source name of the secondary connection is spliced into the query text, so
            ' the query depends on the connection in use.
            Dim mainSql As String = ResourceStrings.LookupString(39778) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(39061)
            mainData.HoleDaten(mainSql, True, False)
            Dim extraData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim extraSql As String = ResourceStrings.LookupString(39039)
            extraData.HoleDaten(extraSql, True, False)
            Dim mainDetailData As New lorreVel.DBDaten(AppGlobals.FDB)
            mainDetailData.HoleDaten(ResourceStrings.LookupString(39213) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(39252), True, False)
            Dim extraDetailData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim extraDetailSql As String = ResourceStrings.LookupString(40688)
            extraDetailData.HoleDaten(extraDetailSql, True, False)

            For Each sectionRow As DataRow In sectionData.Tabelle.Rows
                ' The band runs from the column named by a resource string to the column
                ' ReadColumnHeader gives for _columnIndex2. It gets a medium black border, grey
                ' fill and bold text.
                cell = _worksheet.Range(ResourceStrings.LookupString(47873) & _currentRow2 & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _currentRow2)
                cell.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
                cell.Interior.Color = RGB(220, 220, 220)
                cell.Font.Bold = True
                cell = _worksheet.Range(ResourceStrings.LookupString(47873) & _currentRow2)
                cell.Value = sectionRow(ResourceStrings.LookupString(9775))
                caption = sectionRow(ResourceStrings.LookupString(9775)).ToString()
                ' Mode 0 merges the caption range and sizes it by measured width. Mode 2 merges
                ' and passes 2 as the line count. Mode 1 neither merges nor measures and passes
                ' lineCount as last set, which stays 0 when only mode 1 runs.
                Select Case MergeMode
                    Case 0
                        cell = _worksheet.Range(ResourceStrings.LookupString(47873) & _currentRow2 & ResourceStrings.LookupString(44750) & _currentRow2)
                        cell.Merge()
                        textWidth = DocumentTools.MeasureTextWidth(caption, CInt(cell.Font.Size), CStr(cell.Font.Name), CBool(cell.Font.Bold))
                        If textWidth <> -1 Then
                            lineCount = Int(textWidth / CInt(cell.Width.ToString())) + 1
                        Else
                            lineCount = 1
                        End If
                        cell.WrapText = True
                        ApplyRowHeight(cell, lineCount)
                    Case 1
                        ApplyRowHeight(cell, lineCount)
                    Case 2
                        cell = _worksheet.Range(ResourceStrings.LookupString(47873) & _currentRow2 & ResourceStrings.LookupString(44750) & _currentRow2)
                        cell.Merge()
                        cell.WrapText = True
                        ApplyRowHeight(cell, MergeMode)
                End Select

                ' All phase records of this section receive the band's row, so several entries can
                ' point at one sheet row.
                phaseRows = phaseData.Tabelle.Select(ResourceStrings.LookupString(40516) & sectionRow(ResourceStrings.LookupString(37166)).ToString())
                For i As Integer = 0 To phaseRows.Count() - 1
                    entry = New ScheduleEntry2
                    entry.Row2 = _currentRow2
                    ' Dates, indent and parent are set only when both date columns hold values;
                    ' otherwise the entry keeps only its row and type. A missing indent counts as
                    ' 0.
                    If phaseRows(i)(ResourceStrings.LookupString(44623)) IsNot DBNull.Value And phaseRows(i)(ResourceStrings.LookupString(44981)) IsNot DBNull.Value Then
                        entry.Beginn = CDate(phaseRows(i)(ResourceStrings.LookupString(44623))).Date
                        entry.Ende = CDate(phaseRows(i)(ResourceStrings.LookupString(44981))).Date
                        If phaseRows(i)(ResourceStrings.LookupString(44967)) Is DBNull.Value Then
                            entry.Indent = 0
                        Else
                            entry.Indent = CInt(phaseRows(i)(ResourceStrings.LookupString(44967)).ToString())
                        End If
                        Dim parentValue As Integer = CInt(phaseRows(i)(ResourceStrings.LookupString(37141)).ToString())
                        entry.ParentId = CInt(phaseRows(i)(ResourceStrings.LookupString(37141)).ToString())
                    End If
                    entry.ItemType = ResourceStrings.LookupString(37564)
                    _entries.Add(entry)
                Next
                ' Moves past the band row once, after all its phase entries, so step rows start
                ' below it.
                _currentRow2 += 1

                If mainData.AnzahlZeilen > 0 Then
                    mainRows = mainData.Tabelle.Select(ResourceStrings.LookupString(40516) & sectionRow(ResourceStrings.LookupString(38464)).ToString() & ResourceStrings.LookupString(40520))
                    Dim ordered As New List(Of DataRow)
                    ' SortedDictionary keeps its keys in ascending order, so groups come out by
                    ' sort number. Rows inside a group keep the order Select returned them in.
                    ' Example: sort numbers 3, 1, 3 for rows a, b, c give the order b, a, c.
                    Dim groups As New SortedDictionary(Of Integer, List(Of DataRow))
                    Dim key As String
                    Dim found As DataRow()
                    Dim groupRows As List(Of DataRow)
                    For Each mainRow As DataRow In mainRows
                        key = CStr(mainRow(ResourceStrings.LookupString(40866)))
                        found = _dataStore.Tabelle.Select(ResourceStrings.LookupString(40854) & key)
                        ' When no lookup row matches, sortKey keeps the value from the previous
                        ' row, even across sections (0 before the first match in this call), so
                        ' the row joins that group.
                        If found.Count() <> 0 Then sortKey = CInt(found(0)(ResourceStrings.LookupString(40857)).ToString())
                        If Not groups.Keys.Contains(sortKey) Then groups.Add(sortKey, New List(Of DataRow))
                        groups(sortKey).Add(mainRow)
                    Next
                    For groupIndex As Integer = 0 To groups.Count - 1
                        groupRows = groups.ElementAt(groupIndex).Value
                        For Each groupRow As DataRow In groupRows
                            ordered.Add(groupRow)
                        Next
                    Next

                    For j As Integer = 0 To ordered.Count - 1
                        ' Only Standard mode writes a caption row, which advances _currentRow2
                        ' before the step row is written.
                        If mode = AppGlobals.LogLevel.Standard Then
                            If Not WriteHeaderCell(ordered(j)(ResourceStrings.LookupString(9679)).ToString()) Then
                                result = False
                                Exit Try
                            End If
                        End If
                        ' Missing text columns become empty strings, so WriteStepRow always
                        ' receives non-null text.
                        If ordered(j)(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                            title = ""
                        Else
                            title = ordered(j)(ResourceStrings.LookupString(37999)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(40836)) Is DBNull.Value Then
                            subTitle = ""
                        Else
                            subTitle = ordered(j)(ResourceStrings.LookupString(40944)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(37973)) Is DBNull.Value Then
                            startInfo = ""
                        Else
                            startInfo = ordered(j)(ResourceStrings.LookupString(37973)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                            endInfo = ""
                        Else
                            endInfo = ordered(j)(ResourceStrings.LookupString(37978)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                            remark = ""
                        Else
                            remark = ordered(j)(ResourceStrings.LookupString(2688)).ToString()
                        End If
                        Dim groupId As Integer
                        Dim parentGroup As Integer = 0
                        ' When the parent column is empty, the step forms its own group under its
                        ' step number and passes parent 0. Otherwise the parent id is both the
                        ' group key and the parent argument.
                        If ordered(j)(ResourceStrings.LookupString(40940)) Is DBNull.Value Then
                            groupId = CInt(ordered(j)(ResourceStrings.LookupString(60524)).ToString())
                        Else
                            groupId = CInt(ordered(j)(ResourceStrings.LookupString(40915)).ToString())
                            parentGroup = groupId
                        End If
                        If Not _columnGroups.Keys.Contains(groupId) Then _columnGroups.Add(groupId, New List(Of Integer))
                        ' The row is recorded before WriteStepRow runs. It is the row after any heading
                        ' written just above.
                        _columnGroups(groupId).Add(_currentRow2)
                        ' Passes, in order: the step number, a further number from the row, the
                        ' step text, then title, start, end, remark, subtitle and the parent
                        ' group.
                        If Not WriteStepRow(CInt(ordered(j)(ResourceStrings.LookupString(60524)).ToString()), CInt(ordered(j)(ResourceStrings.LookupString(40922)).ToString()), ordered(j)(ResourceStrings.LookupString(11752)).ToString(), title, startInfo, endInfo, remark, subTitle, parentGroup) Then
                            result = False
                            Exit Try
                        End If
                        ' Detail rows are matched on a step key, the section and a further column
                        ' of the step. Each match produces one WriteColumnLabel call for the
                        ' step's number.
                        details = mainDetailData.Tabelle.Select(ResourceStrings.LookupString(40900) & ordered(j)(ResourceStrings.LookupString(57578)).ToString() & ResourceStrings.LookupString(40907) & sectionRow(ResourceStrings.LookupString(38464)).ToString() & ResourceStrings.LookupString(40762) & ordered(j)(ResourceStrings.LookupString(40747)).ToString())
                        For k As Integer = 0 To details.Count() - 1
                            ' Outside Standard mode the duration is fixed at 0.
                            If mode = AppGlobals.LogLevel.Standard Then
                                If details(k)(ResourceStrings.LookupString(38011)) Is DBNull.Value Then
                                    duration = 0
                                Else
                                    duration = CLng(details(k)(ResourceStrings.LookupString(38011)).ToString())
                                End If
                            Else
                                duration = 0
                            End If
                            If details(k)(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                                title = ""
                            Else
                                title = details(k)(ResourceStrings.LookupString(37999)).ToString()
                            End If
                            If details(k)(ResourceStrings.LookupString(37973)) Is DBNull.Value Then
                                startInfo = ""
                            Else
                                startInfo = details(k)(ResourceStrings.LookupString(37973)).ToString()
                            End If
                            If details(k)(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                                endInfo = ""
                            Else
                                endInfo = details(k)(ResourceStrings.LookupString(37978)).ToString()
                            End If
                            If details(k)(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                                remark = ""
                            Else
                                remark = details(k)(ResourceStrings.LookupString(2688)).ToString()
                            End If
                            Dim columnLabel As String = ""
                            ' Only Detailed mode reads the label from the detail row; other modes
                            ' pass an empty label.
                            If mode = AppGlobals.LogLevel.Detailed Then columnLabel = CStr(details(k)(ResourceStrings.LookupString(11740)))
                            Dim columnNumber As Integer = 0
                            columnNumber = CInt(CStr(ordered(j)(ResourceStrings.LookupString(60524))))
                            If Not WriteColumnLabel(columnNumber, columnLabel) Then
                                result = False
                                Exit Try
                            End If
                        Next
                    Next
                End If

                ' Repeats the main-step block using the extra datasets and their own caption and
                ' label columns. It uses sortKey2 as a separate carry-over sort number.
                If extraData.AnzahlZeilen > 0 Then
                    extraRows = extraData.Tabelle.Select(ResourceStrings.LookupString(40516) & sectionRow(ResourceStrings.LookupString(38464)).ToString() & ResourceStrings.LookupString(40520))
                    Dim ordered As New List(Of DataRow)
                    Dim groups As New SortedDictionary(Of Integer, List(Of DataRow))
                    Dim key As String
                    Dim found As DataRow()
                    Dim groupRows As List(Of DataRow)
                    For Each extraRow As DataRow In extraRows
                        key = CStr(extraRow(ResourceStrings.LookupString(40866)))
                        found = _dataStore.Tabelle.Select(ResourceStrings.LookupString(40854) & key)
                        If found.Count() <> 0 Then sortKey2 = CInt(found(0)(ResourceStrings.LookupString(40857)).ToString())
                        If Not groups.Keys.Contains(sortKey2) Then groups.Add(sortKey2, New List(Of DataRow))
                        groups(sortKey2).Add(extraRow)
                    Next
                    For groupIndex As Integer = 0 To groups.Count - 1
                        groupRows = groups.ElementAt(groupIndex).Value
                        For Each groupRow As DataRow In groupRows
                            ordered.Add(groupRow)
                        Next
                    Next

                    For j As Integer = 0 To ordered.Count - 1
                        If mode = AppGlobals.LogLevel.Standard Then
                            ' Caption text for extra steps comes from a different column than for
                            ' main steps. The same column also supplies the step text to
                            ' WriteStepRow.
                            If Not WriteHeaderCell(ordered(j)(ResourceStrings.LookupString(58316)).ToString()) Then
                                result = False
                                Exit Try
                            End If
                        End If
                        If ordered(j)(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                            title = ""
                        Else
                            title = ordered(j)(ResourceStrings.LookupString(37999)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(40836)) Is DBNull.Value Then
                            subTitle = ""
                        Else
                            subTitle = ordered(j)(ResourceStrings.LookupString(40944)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(37973)) Is DBNull.Value Then
                            startInfo = ""
                        Else
                            startInfo = ordered(j)(ResourceStrings.LookupString(37973)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                            endInfo = ""
                        Else
                            endInfo = ordered(j)(ResourceStrings.LookupString(37978)).ToString()
                        End If
                        If ordered(j)(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                            remark = ""
                        Else
                            remark = ordered(j)(ResourceStrings.LookupString(2688)).ToString()
                        End If
                        Dim groupId As Integer
                        Dim parentGroup As Integer = 0
                        If ordered(j)(ResourceStrings.LookupString(40940)) Is DBNull.Value Then
                            groupId = CInt(ordered(j)(ResourceStrings.LookupString(60524)).ToString())
                        Else
                            groupId = CInt(ordered(j)(ResourceStrings.LookupString(40915)).ToString())
                            parentGroup = groupId
                        End If
                        If Not _columnGroups.Keys.Contains(groupId) Then _columnGroups.Add(groupId, New List(Of Integer))
                        _columnGroups(groupId).Add(_currentRow2)
                        If Not WriteStepRow(CInt(ordered(j)(ResourceStrings.LookupString(60524)).ToString()), CInt(ordered(j)(ResourceStrings.LookupString(40922)).ToString()), ordered(j)(ResourceStrings.LookupString(58316)).ToString(), title, startInfo, endInfo, remark, subTitle, parentGroup) Then
                            result = False
                            Exit Try
                        End If
                        details = extraDetailData.Tabelle.Select(ResourceStrings.LookupString(40900) & ordered(j)(ResourceStrings.LookupString(57578)).ToString() & ResourceStrings.LookupString(40907) & sectionRow(ResourceStrings.LookupString(38464)).ToString() & ResourceStrings.LookupString(40762) & ordered(j)(ResourceStrings.LookupString(40747)).ToString())
                        For k As Integer = 0 To details.Count() - 1
                            If mode = AppGlobals.LogLevel.Standard Then
                                If details(k)(ResourceStrings.LookupString(38011)) Is DBNull.Value Then
                                    duration = 0
                                Else
                                    duration = CLng(details(k)(ResourceStrings.LookupString(38011)).ToString())
                                End If
                            Else
                                duration = 0
                            End If
                            If details(k)(ResourceStrings.LookupString(37999)) Is DBNull.Value Then
                                title = ""
                            Else
                                title = details(k)(ResourceStrings.LookupString(37999)).ToString()
                            End If
                            If details(k)(ResourceStrings.LookupString(37973)) Is DBNull.Value Then
                                startInfo = ""
                            Else
                                startInfo = details(k)(ResourceStrings.LookupString(37973)).ToString()
                            End If
                            If details(k)(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                                endInfo = ""
                            Else
                                endInfo = details(k)(ResourceStrings.LookupString(37978)).ToString()
                            End If
                            If details(k)(ResourceStrings.LookupString(2688)) Is DBNull.Value Then
                                remark = ""
                            Else
                                remark = details(k)(ResourceStrings.LookupString(2688)).ToString()
                            End If
                            Dim columnLabel As String = ""
                            ' Extra detail rows supply the label from their own column, not the
                            ' one used for main details.
                            If mode = AppGlobals.LogLevel.Detailed Then columnLabel = CStr(details(k)(ResourceStrings.LookupString(58912)))
                            Dim columnNumber As Integer = 0
                            columnNumber = CInt(CStr(ordered(j)(ResourceStrings.LookupString(60524))))
                            If Not WriteColumnLabel(columnNumber, columnLabel) Then
                                result = False
                                Exit Try
                            End If
                        Next
                    Next
                End If
            Next
        Catch ex As Exception
            ' Any unexpected error is reported through jvErr and ends the pass with False. Rows
            ' already written stay on the sheet.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            result = False
        End Try
        Return result
    End Function

#Region "Speicherroutine Bauphasen"

#End Region

#End Region
End Class
