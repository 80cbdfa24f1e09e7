' Applies layout to the Excel schedule export and fills its rows from the database.
' FormatAllSheets and DrawBorders build range addresses by joining the string from
' ReadColumnHeader with a row number, running from _startRow - 3 (or _startRow) down to
' _columnIndex, and set thin black borders and text wrapping on them. FillSchedule writes one
' numbered, bold, merged-text row per record of a project query. For each row it runs a second
' query whose intervals are stacked into line-feed separated date and day-count cells, and it
' collects a ScheduleEntry2 per interval in _entries. Each function reports exceptions through
' clsJvErr.jvErr and returns False in that case.
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop.Excel

Partial Public Class clsBauzeitenExcel

    ''' <summary>
    ''' Formats every worksheet in _workbook, not just _worksheet, so sheets added earlier get the
    ''' same column lines.
    ''' </summary>
    Private Function FormatAllSheets() As Boolean
        Dim bRetVal As Boolean = False
        Dim sRange As String = ""
        Dim i As Integer

        Try
            ' The number of formatted columns is 3, or 4 when the comment option is checked, so
            ' the extra comment column also gets a border and wrapping.
            Dim iAnzahl As Integer = 3
            If _selectionForm.CommentCheck.Checked Then
                iAnzahl = 4
            End If
            For Each oBlatt As Microsoft.Office.Interop.Excel.Worksheet In _workbook.Worksheets
                For i = 1 To iAnzahl
                    ' The column number is _marginRows + _columnOffset + i + _exportMode; for
                    ' example margin 3, offset 0, mode 0 and i = 1 gives ReadColumnHeader(4).
                    sRange = ReadColumnHeader(_marginRows + _columnOffset + i + _exportMode) & CStr(_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + i + _exportMode) & CStr(_columnIndex)
                    oBlatt.Range(sRange).Borders(XlBordersIndex.xlEdgeLeft).Weight = XlBorderWeight.xlThin
                    oBlatt.Range(sRange).Borders(XlBordersIndex.xlEdgeLeft).Color = RGB(0, 0, 0)
                Next
                ' Wrapping starts at _startRow, three rows below where the borders start, so the
                ' rows above keep their text unwrapped.
                For i = 1 To iAnzahl
                    sRange = ReadColumnHeader(_marginRows + _columnOffset + i + _exportMode) & CStr(_startRow) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + i + _exportMode) & CStr(_columnIndex)
                    oBlatt.Range(sRange).WrapText = True
                Next
            Next
            bRetVal = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        FormatAllSheets = bRetVal
    End Function

    ''' <summary>
    ''' Works only on _worksheet and, unlike FormatAllSheets, always uses four columns.
    ''' </summary>
    Private Function DrawBorders() As Boolean
        Dim bRetVal As Boolean = False
        Dim sRange As String = ""
        Dim i As Integer

        Try
            ' Draws a right edge on the single column at _marginRows + 1; this column number has
            ' no _columnOffset or _exportMode added.
            sRange = ReadColumnHeader(_marginRows + 1) & CStr(_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + 1) & CStr(_columnIndex)
            _worksheet.Range(sRange).Borders(XlBordersIndex.xlEdgeRight).Weight = XlBorderWeight.xlThin
            _worksheet.Range(sRange).Borders(XlBordersIndex.xlEdgeRight).Color = RGB(0, 0, 0)
            ' The left edges for columns 2 to 4 leave out _exportMode, while the wrapping loop
            ' below adds it.
            For i = 2 To 4
                sRange = ReadColumnHeader(_marginRows + _columnOffset + i) & CStr(_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + i) & CStr(_columnIndex)
                _worksheet.Range(sRange).Borders(XlBordersIndex.xlEdgeLeft).Weight = XlBorderWeight.xlThin
                _worksheet.Range(sRange).Borders(XlBordersIndex.xlEdgeLeft).Color = RGB(0, 0, 0)
            Next
            ' The top-left cell of the outline comes from a resource string, and the bottom-right
            ' cell is column _columnOffset + 4 past the margin in row _columnIndex.
            sRange = ResourceStrings.LookupString(43552) & ReadColumnHeader(_marginRows + _columnOffset + 4) & CStr(_columnIndex)
            _worksheet.Range(sRange).BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
            For i = 1 To 4
                sRange = ReadColumnHeader(_marginRows + _columnOffset + i + _exportMode) & CStr(_startRow) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + i + _exportMode) & CStr(_columnIndex)
                _worksheet.Range(sRange).WrapText = True
            Next
            bRetVal = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        DrawBorders = bRetVal
    End Function

    ''' <summary>
    ''' Returns True unless an exception occurs, so an empty project query still counts as success.
    ''' </summary>
    Private Function FillSchedule() As Boolean
        Dim bRetVal As Boolean = True
        Dim sRange As String = ""
        Dim iDaten, iZaehler, iStd As Integer
        Dim iBreite As Integer
        Dim oRange As Microsoft.Office.Interop.Excel.Range
        Dim eintrag As ScheduleEntry2
        Dim j As Integer
        Dim ds As lorreVel.DBDaten

        Try
            ' _entries is rebuilt from scratch on each call, so entries from an earlier fill do
            ' not remain.
            _entries.Clear()
            _currentRow2 = _startRow
            j = _currentRow2

            ' Clears this cell in the start row before any rows are written.
            _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 3) & CStr(_currentRow2)).Value = ""

            ds = New lorreVel.DBDaten(AppGlobals.FDB)
            ds.HoleDaten(ResourceStrings.LookupString(44594) & _projectId.ToString & ResourceStrings.LookupString(44548), True, False)
            For Each r As DataRow In ds.Tabelle.Rows
                iStd = 0
                oRange = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2))
                ' The sequence number counts from 1, so the row at _startRow shows 1 and the next
                ' row shows 2.
                oRange.Value = _currentRow2 - _startRow + 1
                oRange.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                oRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter

                _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & CStr(_currentRow2) & ResourceStrings.LookupString(44738) & ReadColumnHeader(3 + _columnOffset + 3) & CStr(_currentRow2)).VerticalAlignment = XlVAlign.xlVAlignCenter
                oRange = _worksheet.Range(ResourceStrings.LookupString(44661) & CStr(_currentRow2))
                oRange.WrapText = True

                sRange = r(ResourceStrings.LookupString(9775)).ToString
                oRange.VerticalAlignment = Microsoft.Office.Interop.Excel.XlVAlign.xlVAlignCenter
                oRange.Font.Bold = True
                ' MergeMode picks the starting line count: 0 estimates it from the text width, 1
                ' uses one line and 2 uses two lines.
                Select Case MergeMode
                    Case 0
                        oRange = _worksheet.Range(ResourceStrings.LookupString(44661) & CStr(_currentRow2) & ResourceStrings.LookupString(44750) & CStr(_currentRow2))
                        oRange.Merge()
                        ' MeasureTextWidth returning -1 is treated below as a single line.
                        iDaten = DocumentTools.MeasureTextWidth(sRange, CInt(oRange.Font.Size), oRange.Font.Name.ToString, True)
                        iBreite = CInt(oRange.Width)
                        If iDaten = -1 Then
                            iZaehler = 1
                        Else
                            ' For example, text 250 wide in a merged range 100 wide gives Int(2.5)
                            ' + 1 = 3 lines.
                            iZaehler = CInt(Int(iDaten / iBreite) + 1)
                        End If
                        oRange.WrapText = True
                        ApplyRowHeight(oRange, iZaehler)
                    Case 1 ' Einzeile
                        oRange = _worksheet.Range(ResourceStrings.LookupString(44661) & CStr(_currentRow2) & ResourceStrings.LookupString(44750) & CStr(_currentRow2))
                        oRange.Merge()
                        oRange.WrapText = True
                        iZaehler = 1
                    Case 2
                        oRange = _worksheet.Range(ResourceStrings.LookupString(44661) & CStr(_currentRow2) & ResourceStrings.LookupString(44750) & CStr(_currentRow2))
                        oRange.Merge()
                        oRange.WrapText = True
                        iZaehler = 2

                End Select
                oRange.Value = r(ResourceStrings.LookupString(9775))
                Dim ds1 As lorreVel.DBDaten
                ds1 = New lorreVel.DBDaten(AppGlobals.FDB)
                Dim iJahr As Integer = CInt(r(ResourceStrings.LookupString(44659)).ToString)
                ' The second query is keyed by this row's value, and each interval it returns
                ' becomes one ScheduleEntry2 tied to this row through Row2.
                ds1.HoleDaten(ResourceStrings.LookupString(44666) & r(ResourceStrings.LookupString(44659)).ToString, True, False)
                For Each r1 As DataRow In ds1.Tabelle.Rows
                    eintrag = New ScheduleEntry2
                    eintrag.Row2 = _currentRow2
                    ' An interval missing either date is still added to _entries, but it keeps
                    ' only Row2 and writes nothing to the sheet.
                    If Not r1(ResourceStrings.LookupString(44623)) Is DBNull.Value And Not r1(ResourceStrings.LookupString(44981)) Is DBNull.Value Then
                        eintrag.Beginn = CDate(r1(ResourceStrings.LookupString(44623)))
                        eintrag.Ende = CDate(r1(ResourceStrings.LookupString(44981)))
                        ' An empty cell takes the first range directly, and later ranges are
                        ' appended after a line feed, so each interval sits on its own line.
                        If _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & CStr(_currentRow2)).Value Is Nothing Then
                            _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & CStr(_currentRow2)).Value = eintrag.Beginn.ToShortDateString & ResourceStrings.LookupString(46737) & eintrag.Ende.ToShortDateString
                        Else
                            _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & CStr(_currentRow2)).Value = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & CStr(_currentRow2)).Value & Chr(10) & eintrag.Beginn.ToShortDateString & ResourceStrings.LookupString(46737) & eintrag.Ende.ToShortDateString
                        End If
                        ' The day count is inclusive: from the 1st to the 3rd, DateDiff gives 2
                        ' and the cell shows 3.
                        Dim iAdd As Integer = CInt(DateDiff(DateInterval.Day, CDate(eintrag.Beginn), CDate(eintrag.Ende)))
                        If _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & CStr(_currentRow2)).Value Is Nothing Then
                            _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & CStr(_currentRow2)).Value = CStr(iAdd + 1) & ResourceStrings.LookupString(44989)
                        Else
                            _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & CStr(_currentRow2)).Value = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & CStr(_currentRow2)).Value & Chr(10) & (iAdd + 1) & ResourceStrings.LookupString(44989)
                        End If

                        ' iStd counts only intervals with both dates, which is the number of
                        ' stacked lines written for this row.
                        iStd = iStd + 1
                        If r1(ResourceStrings.LookupString(44967)) Is DBNull.Value Then
                            eintrag.Indent = 0
                        Else
                            eintrag.Indent = CInt(r1(ResourceStrings.LookupString(44967)).ToString)
                        End If
                        eintrag.ParentId = CInt(r1(ResourceStrings.LookupString(44974)).ToString)
                    End If
                    _entries.Add(eintrag)
                Next
                ' Only in mode 0 can the interval count raise the line count, so that stacked
                ' dates are not cut off. Modes 1 and 2 keep their fixed count.
                If MergeMode = 0 Then
                    If iStd > iZaehler Then
                        iZaehler = iStd
                    End If
                End If
                If iZaehler > 1 Then
                    oRange.Rows.RowHeight = 18 + (iZaehler - 1) * 12
                Else
                    oRange.Rows.RowHeight = iZaehler * 18
                End If
                oRange = Nothing
                _currentRow2 = _currentRow2 + 1
            Next
            ' _lastRow2 is derived from _blockCount rather than from the number of rows written in
            ' the loop.
            _lastRow2 = _startRow + _blockCount - 1
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            bRetVal = False
        End Try
        FillSchedule = bRetVal
    End Function
End Class
