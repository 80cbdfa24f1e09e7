' Renders a schedule as a bar-chart timeline in an Excel workbook, splitting the date range over
' copies of a template worksheet. ExportScheduleToExcel derives the scale from _hideNotes: one
' week per column, or one day per column. It copies the template once per extra sheet, then on
' each sheet writes titles, week or day numbers, and month and year boundaries, and draws one line
' shape per entry in _entries. The e argument adds link arrows and detail-row bars, or hands off
' to DrawDurationBars. Horizontal geometry is measured once on the template _worksheet and reused
' for every copy, so it relies on the copies keeping the template's column layout.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

Partial Public Class clsBauzeitenExcel

    ''' <summary>
    ''' Returns True unless an exception is caught or DrawDurationBars reports failure.
    ''' LogLevel.Verknuepfungen adds link arrows and detail bars, and LogLevel.Punkte adds duration
    ''' bars when bPunkteAnzeigen is set. The method reads the class's layout fields, _entries and
    ''' _detailRows, and adds cell values and shapes to every sheet it produces.
    ''' </summary>
    Private Function ExportScheduleToExcel(ByVal e As AppGlobals.LogLevel) As Boolean
        ' Declared outside the Try, so the value carries over between columns; Integer.TryParse
        ' resets it to 0 when the week text does not parse.
        Dim kwNumber As Integer
        Dim markDate As Date
        ExportScheduleToExcel = True  'Standard: kein Fehler aufgetreten
        Try
            Dim sheetCount, sheetIndex, colorIndex, entryIndex As Integer
            Dim ws As Excel.Worksheet
            Dim currentRow, headerRow, memoCount, barTop As Integer
            Dim sheetStart, sheetEnd As Date
            Dim leftPos, rightPos, totalWidth As Integer
            Dim dayWidth As Double
            Dim startOffset, endOffset As Integer
            Dim daysPerSheet As Long
            Dim weekdayShift As New List(Of Integer)
            Dim currentDate As Date
            Dim columnIndex, column As Integer
            Dim monthMark, yearMark, hasMonthMark, hasYearMark As Boolean
            Dim sheetPrefix As String
            Dim headerTop, headerBottom As Integer
            Dim headerHeight, labelWidth As Double
            Dim markLeft, yearTop, yearBottom As Integer
            Dim yearHeight, yearWidth As Double
            Dim yearLeft As Integer
            Dim middleColumn As Long
            Dim areaLeft, areaRight As Double
            Dim labelText As String
            Dim sourceLinks As New List(Of ScheduleEntry)
            Dim targetLinks As New List(Of ScheduleEntry)
            Dim colorCounter, weekdayNumber As Integer
            Dim isNumber As Boolean
            Dim kwText As String
            Dim entryRow As Integer
            Dim dayOffset, yearDayOffset As Integer

            'Anzahl der Tage pro Tabellenblatt
            If Not _hideNotes Then daysPerSheet = _columnOffset * 7 Else daysPerSheet = _columnOffset

            'Linke und rechte Position des Zeitbereichs bestimmen
            leftPos = CInt(_worksheet.Cells(_startRow, _marginRows + 1 + _exportMode).Left)
            ' rightPos is the left edge of the first column after the timeline, so the span covers
            ' exactly _columnOffset columns.
            rightPos = CInt(_worksheet.Cells(_startRow, _marginRows + _columnOffset + 1 + _exportMode).Left)
            totalWidth = rightPos - leftPos
            ' Points per day: 10 weekly columns (70 days) over 700 points make each day 10 points
            ' wide. Every bar and marker x position is leftPos plus a day offset times this value.
            dayWidth = totalWidth / daysPerSheet

            'Zuordnung der Wochentage, damit das Startdatum auf den vorhergehenden Montag fällt
            If Not _hideNotes Then
                ' Indexed by Weekday - 1 with Sunday counted as day 1. Each entry is the number of
                ' days back to the Monday on or before that weekday: Sunday 6, Monday 0, Wednesday
                ' 2. It is filled only in weekly mode, the only place it is read.
                weekdayShift.Add(6)
                weekdayShift.Add(0)
                weekdayShift.Add(1)
                weekdayShift.Add(2)
                weekdayShift.Add(3)
                weekdayShift.Add(4)
                weekdayShift.Add(5)
            End If

            If Not _hideNotes Then
                weekdayNumber = Weekday(_startDate, FirstDayOfWeek.Sunday)
                ' Example: a start date on a Thursday has Weekday 5, so index 4 and shift 3. The
                ' first sheet then begins on the Monday three days earlier, and every weekly
                ' column starts on a Monday.
                sheetStart = _startDate.AddDays(-1 * weekdayShift(Weekday(_startDate, FirstDayOfWeek.Sunday) - 1))
                sheetPrefix = ResourceStrings.LookupString(44959)
            Else
                ' In daily mode the first column is the start date itself, with no alignment.
                sheetStart = _startDate
                sheetPrefix = ResourceStrings.LookupString(44953)
            End If

            'Anzahl der benötigten Tabellenblätter
            If _skipEmptyRows Then
                ' Only one sheet is produced whatever the date span; bars past sheetEnd are
                ' clipped below.
                sheetCount = 1
            Else
                ' Integer division drops the fraction, it does not round. Example: 100
                ' days at 70 per sheet gives 1, so 2 sheets.
                sheetCount = 1 + CInt(DateDiff(DateInterval.Day, sheetStart, _endDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) \ daysPerSheet)
            End If

            ' Sheet counts above 255 are cut to 255, and the warning box appears only in daily
            ' mode. In both modes a bold marker text goes into the template's last timeline column
            ' before copying, so every copy carries it.
            If sheetCount > 255 Then
                If _hideNotes Then MsgBox(ResourceStrings.LookupString(44930), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                sheetCount = 255
                _worksheet.Range(ReadColumnHeader(_marginRows + _exportMode + _columnOffset) & ResourceStrings.LookupString(59650)).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                _worksheet.Range(ReadColumnHeader(_marginRows + _exportMode + _columnOffset) & ResourceStrings.LookupString(59650)).Value = ResourceStrings.LookupString(44168)
                _worksheet.Range(ReadColumnHeader(_marginRows + _exportMode + _columnOffset) & ResourceStrings.LookupString(59650)).Font.Bold = True
                _worksheet.Range(ReadColumnHeader(_marginRows + _exportMode + _columnOffset) & ResourceStrings.LookupString(59650)).Font.Size = 12
            End If

            'Vorlage für jedes weitere Tabellenblatt kopieren
            If sheetCount > 1 Then
                ' Copies are appended at the end and then addressed by position. This naming and
                ' the per-sheet loop therefore assume the template is worksheet 1 and its copies
                ' follow in order.
                For sheetIndex = 2 To sheetCount
                    _worksheet.Copy(After:=_workbook.Worksheets(_workbook.Worksheets.Count))
                    _workbook.Worksheets(sheetIndex).Name = sheetPrefix & CStr(sheetIndex)
                Next
            End If

            ' Makes the template the active sheet again before drawing starts.
            CType(_worksheet, Excel._Worksheet).Activate()
            ' Each pass renders one sheet of daysPerSheet consecutive days starting at sheetStart;
            ' sheetStart is advanced at the end of the pass.
            For sheetIndex = 1 To sheetCount
                ' Link lists, mark flags and the detail colour counter are per sheet, so they are
                ' reset here. Without this, arrows and middle labels would use data from the
                ' previous sheet.
                colorCounter = 0
                sourceLinks.Clear()
                targetLinks.Clear()
                targetLinks.Clear()
                hasYearMark = False
                hasMonthMark = False
                memoCount = 0
                ws = CType(_workbook.Worksheets(sheetIndex), Excel.Worksheet)
                ' sheetEnd is the last day shown, inclusive: with daysPerSheet 70 and sheetStart
                ' at day 0, sheetEnd is day 69.
                sheetEnd = sheetStart.AddDays(daysPerSheet)
                sheetEnd = sheetEnd.AddDays(-1)

                'Kopfzelle des Tabellenblattes
                With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(_marginRows + 1 + _exportMode) & ResourceStrings.LookupString(59650))
                    .Font.Bold = True
                    ' With several sheets, each title carries the sheet number; in single-sheet
                    ' mode the title depends only on _showLegend.
                    If Not _skipEmptyRows Then
                        .Value = sheetPrefix & CStr(sheetIndex)
                    Else
                        If _showLegend Then
                            .Value = ResourceStrings.LookupString(43945)
                        Else
                            .Value = ResourceStrings.LookupString(43916)
                        End If
                    End If
                End With

                ' The same choice applies to a second fixed cell, where the sheet number is
                ' followed by another resource text.
                If Not _skipEmptyRows Then
                    _workbook.Worksheets(sheetIndex).Range(ResourceStrings.LookupString(44088)).Value = sheetPrefix & CStr(sheetIndex) & ResourceStrings.LookupString(44738)
                Else
                    _workbook.Worksheets(sheetIndex).Range(ResourceStrings.LookupString(44088)).Value = ResourceStrings.LookupString(44069)
                End If

                ' When _isExporting is set, a small blue note goes into a fixed cell, and the
                ' date-range line ends with a different closing text than otherwise.
                If _isExporting Then
                    With ws.Range(ResourceStrings.LookupString(43837))
                        .Font.Size = 8
                        .Font.Color = RGB(0, 0, 255)
                        .Value = ResourceStrings.LookupString(44076)
                    End With
                    ' The range sheetStart to sheetEnd is shown only when sheetStart is not
                    ' earlier than the cutoff date parsed from a resource string; earlier starts
                    ' get the closing text alone. CDate parses with the current culture.
                    If sheetStart < CDate(ResourceStrings.LookupString(44141)) Then
                        _workbook.Worksheets(sheetIndex).Range(ResourceStrings.LookupString(44114)).Value = ResourceStrings.LookupString(44127)
                    Else
                        _workbook.Worksheets(sheetIndex).Range(ResourceStrings.LookupString(44114)).Value = CStr(sheetStart) & ResourceStrings.LookupString(46737) & CStr(sheetEnd) & ResourceStrings.LookupString(44127)
                    End If
                Else
                    If sheetStart < CDate(ResourceStrings.LookupString(44141)) Then
                        _workbook.Worksheets(sheetIndex).Range(ResourceStrings.LookupString(44114)).Value = ResourceStrings.LookupString(44109)
                    Else
                        _workbook.Worksheets(sheetIndex).Range(ResourceStrings.LookupString(44114)).Value = CStr(sheetStart) & ResourceStrings.LookupString(46737) & CStr(sheetEnd) & ResourceStrings.LookupString(44109)
                    End If
                End If

                ' currentDate walks across the columns, one week or one day per column.
                currentDate = sheetStart
                ' Row 9 receives each column's calendar week number or day of month.
                headerRow = 9
                ' areaLeft and areaRight bound the timeline on this sheet; label shapes are only
                ' added when they fit fully between them.
                areaRight = CDbl(ws.Columns(_marginRows + _columnOffset + 1 + _exportMode).Left)
                areaLeft = CDbl(ws.Columns(_marginRows + 1 + _exportMode).Left)
                ' Month lines and month labels occupy the band of row _startRow - 2.
                headerTop = CInt(ws.Rows(_startRow - 2).Top)
                headerBottom = CInt(headerTop + ws.Rows(_startRow - 2).Height)
                headerHeight = headerBottom - headerTop
                ' Month label boxes are 18 points wide.
                labelWidth = 18

                For columnIndex = 1 To _columnOffset
                    'Kalenderwoche ermitteln
                    If Not _hideNotes Then
                        ' The week number comes from the day after currentDate, the Tuesday of a
                        ' Monday-aligned week. Mid keeps the text from its fifth character on,
                        ' which must be numeric for TryParse to succeed.
                        If Weekday(currentDate, FirstDayOfWeek.Sunday) = 2 Then
                            kwText = Mid(clsSigePlanTools.DatumInKW_DIN(CDate(currentDate.AddDays(1).ToString())), 5)
                            isNumber = Integer.TryParse(kwText, kwNumber)
                        Else
                            kwText = Mid(clsSigePlanTools.DatumInKW_DIN(CDate(currentDate.AddDays(1).ToString())), 5)
                            isNumber = Integer.TryParse(kwText, kwNumber)
                        End If
                    End If

                    ' Absolute sheet column of this timeline column; the first timeline column is
                    ' _marginRows + 1 + _exportMode.
                    column = _marginRows + columnIndex + _exportMode
                    If Not _hideNotes Then
                        _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column) & CStr(headerRow)).Value = kwNumber
                    Else
                        ' In daily mode row 9 shows the day of month instead of a week number.
                        _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column) & CStr(9)).Value = currentDate.Day.ToString()
                    End If

                    'Monatsgrenzen
                    If Not _hideNotes Then
                        ' A Monday dated 1 to 7 means the 1st of its month fell within the seven
                        ' days up to that Monday. A month boundary therefore lies at or just left
                        ' of this column.
                        monthMark = False
                        If currentDate.Day < 8 Then
                            monthMark = True
                            markDate = currentDate
                        ElseIf columnIndex = _columnOffset Then
                            If currentDate.AddDays(7).Day < 8 Then
                                monthMark = True
                                markDate = currentDate.AddDays(7)
                            End If
                        End If
                        If monthMark Then
                            ' The first column gets no marks, because a boundary there lies on or
                            ' before the sheet's left edge. hasMonthMark is only set once a mark
                            ' is placed further right.
                            If column > _marginRows + 1 + _exportMode Then
                                hasMonthMark = True
                                dayOffset = CInt(DateDiff(DateInterval.Day, sheetStart, markDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                ' Steps back from markDate to the 1st of its month. Example:
                                ' markDate at offset 14 with Day 3 gives 14 - 3 + 1 = 12, so the
                                ' line goes at leftPos + 12 * dayWidth.
                                dayOffset = dayOffset - markDate.Day + 1
                                markLeft = CInt(leftPos + dayOffset * dayWidth)
                                ' A boundary on sheetStart or earlier gets no line, though its
                                ' labels may still be placed.
                                If dayOffset > 0 Then
                                    With _workbook.Worksheets(sheetIndex).Shapes.AddLine(markLeft, headerTop, markLeft, headerBottom).Line
                                        .Weight = 1
                                        .ForeColor.RGB = RGB(0, 0, 0)
                                    End With
                                End If
                                ' The new month's label starts 12 points right of the line. It is
                                ' dropped if its 18-point box would pass areaRight.
                                markLeft = markLeft + 12
                                If markLeft + labelWidth <= areaRight Then
                                    With _workbook.Worksheets(sheetIndex).Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, markLeft, headerTop, labelWidth, headerHeight).TextFrame
                                        labelText = clsSigePlanTools.MonatszahlinString(markDate.Month)
                                        .Characters.Text = labelText
                                        .Characters.Font.Size = 8
                                        .Characters.Font.Color = RGB(0, 0, 0)
                                        .Characters.Font.Name = ResourceStrings.LookupString(19988)
                                        .Characters.Font.Bold = True
                                        ' The box has no fill and no outline, so only the text
                                        ' shows over the grid.
                                        .Parent.Fill.Visible = MsoTriState.msoFalse
                                        .Parent.Line.Visible = MsoTriState.msoFalse
                                        ' For _compactLevel below 12 the margins are set by hand;
                                        ' otherwise Excel's automatic top and bottom margins stay.
                                        If _compactLevel < 12 Then
                                            .AutoMargins = False
                                            .MarginTop = 0.1
                                            .MarginBottom = 0
                                        End If
                                        .MarginLeft = 0
                                        .MarginRight = 0
                                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                                        .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                                    End With
                                End If
                                ' The previous month is labelled only with fewer than 30 columns.
                                ' Its box spans from 30 to 12 points left of the line (the right
                                ' label's start minus 18 and 24), and it is dropped if it would
                                ' start before areaLeft.
                                If _columnOffset < 30 Then
                                    markLeft = CInt(markLeft - labelWidth - 24)
                                    If markLeft >= areaLeft Then
                                        With _workbook.Worksheets(sheetIndex).Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, markLeft, headerTop, labelWidth, headerHeight).TextFrame
                                            ' Going back 15 days from a date in the first week of
                                            ' a month always lands in the previous month.
                                            labelText = clsSigePlanTools.MonatszahlinString(markDate.AddDays(-15).Month)
                                            .Characters.Text = labelText
                                            .Characters.Font.Size = 8
                                            .Characters.Font.Color = RGB(0, 0, 0)
                                            .Characters.Font.Name = ResourceStrings.LookupString(19988)
                                            .Characters.Font.Bold = True
                                            .Parent.Fill.Visible = MsoTriState.msoFalse
                                            .Parent.Line.Visible = MsoTriState.msoFalse
                                            If _compactLevel < 12 Then
                                                .AutoMargins = False
                                                .MarginTop = 0.1
                                                .MarginBottom = 0
                                            End If
                                            .MarginLeft = 0
                                            .MarginRight = 0
                                            .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                            .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                                        End With
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Daily mode marks month starts with cell borders and cell text instead of
                        ' shapes. Unlike weekly mode, hasMonthMark is set even when the 1st falls
                        ' in the first column.
                        If currentDate.Day = 1 Then
                            hasMonthMark = True
                            If column > _marginRows + 1 + _exportMode Then
                                ' Draws a thin left border on the 1st's column, from the month
                                ' band row down to _lastRow2.
                                With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column) & CStr(_startRow - 2) & ResourceStrings.LookupString(44738) & ReadColumnHeader(column) & CStr(_lastRow2)).Borders(Excel.XlBordersIndex.xlEdgeLeft)
                                    .Color = RGB(0, 0, 0)
                                    .Weight = Excel.XlBorderWeight.xlThin
                                End With
                            End If
                            ' The previous month's name goes right-aligned into the column before
                            ' the 1st, between two resource texts. The next month's name goes into
                            ' the 1st's own column unless that is one of the last two timeline
                            ' columns.
                            If column > 6 + _exportMode Then
                                With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column - 1) & ResourceStrings.LookupString(59699))
                                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                    labelText = clsSigePlanTools.MonatszahlinString(currentDate.AddDays(-15).Month)
                                    .Value = ResourceStrings.LookupString(22239) & labelText & ResourceStrings.LookupString(29325)
                                End With
                            End If
                            If column < _marginRows + _columnOffset - 1 + _exportMode Then
                                labelText = clsSigePlanTools.MonatszahlinString(currentDate.AddDays(15).Month)
                                _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column) & ResourceStrings.LookupString(59699)).Value = labelText
                            End If
                        End If
                    End If

                    'Jahresgrenzen
                    If Not _hideNotes Then
                        ' Follows the month boundary scheme, restricted to January, so it marks a
                        ' change of year.
                        yearMark = False
                        If currentDate.Day < 8 And currentDate.Month = 1 Then
                            yearMark = True
                            markDate = currentDate
                        ElseIf columnIndex = _columnOffset Then
                            If currentDate.AddDays(7).Day < 8 And currentDate.AddDays(7).Month = 1 Then
                                yearMark = True
                                markDate = currentDate.AddDays(7)
                            End If
                        End If
                        If yearMark Then
                            If column > _marginRows + 1 + _exportMode Then
                                hasYearMark = True
                                yearDayOffset = CInt(DateDiff(DateInterval.Day, sheetStart, markDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                ' Steps back to January 1st, in the same way as the month offset.
                                yearDayOffset = yearDayOffset - markDate.Day + 1
                                yearLeft = CInt(leftPos + yearDayOffset * dayWidth)
                                ' The year line runs from half a point below the top of row
                                ' _startRow - 3 to the top of row _startRow - 1, crossing the year
                                ' and month bands. It is 1.5 points thick, against 1 for month
                                ' lines.
                                yearTop = CInt(_worksheet.Rows(_startRow - 3).Top + 0.5)
                                yearBottom = CInt(_worksheet.Rows(_startRow - 1).Top)
                                With _workbook.Worksheets(sheetIndex).Shapes.AddLine(yearLeft, yearTop, yearLeft, yearBottom).Line
                                    .Weight = 1.5
                                    .ForeColor.RGB = RGB(0, 0, 0)
                                End With
                                yearTop = CInt(ws.Rows(_startRow).Top)
                                yearBottom = CInt(ws.Rows(_lastRow2 + 1).Top)
                                ' Year labels take their top and height from row _startRow - 3.
                                With _workbook.Worksheets(sheetIndex).Rows(_startRow - 3)
                                    yearTop = CInt(.Top)
                                    yearHeight = CDbl(.Height)
                                End With
                                ' Year boxes are 24 points wide. The new year's label starts 12
                                ' points right of the line and must end by areaRight.
                                yearWidth = 24
                                yearLeft = yearLeft + 12
                                If yearLeft + yearWidth <= areaRight Then
                                    With ws.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, yearLeft, yearTop, CSng(yearWidth), CSng(yearHeight)).TextFrame
                                        labelText = markDate.Year.ToString()
                                        .Characters.Text = labelText
                                        .Characters.Font.Size = 10
                                        .Characters.Font.Color = RGB(0, 0, 0)
                                        .Characters.Font.Name = ResourceStrings.LookupString(19988)
                                        .Characters.Font.Bold = True
                                        .Parent.Fill.Visible = MsoTriState.msoFalse
                                        .Parent.Line.Visible = MsoTriState.msoFalse
                                        If _compactLevel < 12 Then
                                            .AutoMargins = False
                                            .MarginTop = 0.1
                                            .MarginBottom = 0
                                        End If
                                        .MarginLeft = 0
                                        .MarginRight = 0
                                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                        .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                                    End With
                                End If
                                ' The previous year's box spans from 36 to 12 points left of the
                                ' line, and unlike months it does not depend on _columnOffset.
                                ' Fifteen days before a date in January's first week is always in
                                ' the previous year.
                                yearLeft = CInt(yearLeft - yearWidth - 24)
                                If yearLeft >= areaLeft Then
                                    With _workbook.Worksheets(sheetIndex).Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, yearLeft, yearTop, yearWidth, yearHeight).TextFrame
                                        labelText = markDate.AddDays(-15).Year.ToString()
                                        .Characters.Text = labelText
                                        .Characters.Font.Size = 10
                                        .Characters.Font.Color = RGB(0, 0, 0)
                                        .Characters.Font.Name = ResourceStrings.LookupString(19988)
                                        .Characters.Font.Bold = True
                                        .Parent.Fill.Visible = MsoTriState.msoFalse
                                        .Parent.Line.Visible = MsoTriState.msoFalse
                                        If _compactLevel < 12 Then
                                            .AutoMargins = False
                                            .MarginTop = 0.1
                                            .MarginBottom = 0
                                        End If
                                        .MarginLeft = 0
                                        .MarginRight = 0
                                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                        .VerticalAlignment = Excel.XlVAlign.xlVAlignCenter
                                    End With
                                End If
                            End If
                        End If
                    Else
                        ' In daily mode, January 1st gets a medium left border from the year band
                        ' row down. The previous year goes right-aligned in the column before it,
                        ' but only from the fourth timeline column on. The new year, after a
                        ' resource prefix, goes into its own column unless that is one of the last
                        ' two.
                        If currentDate.Month = 1 And currentDate.Day = 1 Then
                            hasYearMark = True
                            If column > _marginRows + 1 + _exportMode Then
                                With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column) & CStr(_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(column) & CStr(_lastRow2)).Borders(Excel.XlBordersIndex.xlEdgeLeft)
                                    .Color = RGB(0, 0, 0)
                                    .Weight = Excel.XlBorderWeight.xlMedium
                                End With
                            End If
                            If column > _marginRows + 3 + _exportMode Then
                                With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column - 1) & CStr(_startRow - 3))
                                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                                    .Value = ResourceStrings.LookupString(22239) & CStr(currentDate.AddDays(-15).Year) & ResourceStrings.LookupString(29325)
                                End With
                            End If
                            If column < _marginRows + _columnOffset - 1 + _exportMode Then _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(column) & CStr(_startRow - 3)).Value = ResourceStrings.LookupString(44378) & CStr(currentDate.AddDays(15).Year)
                        End If
                    End If

                    ' Advances to the next column's date: seven days in weekly mode, one day in
                    ' daily mode.
                    If Not _hideNotes Then currentDate = currentDate.AddDays(7) Else currentDate = currentDate.AddDays(1)
                Next

                'Ohne Jahres- bzw. Monatsgrenze wird der Wert in der Mitte eingetragen
                If Not hasYearMark Or Not hasMonthMark Then
                    ' middleColumn is half the column count rounded up: 10 columns give 5, 11 give
                    ' 6.
                    If _columnOffset Mod 2 = 0 Then
                        middleColumn = CLng(_columnOffset / 2)
                    Else
                        middleColumn = CLng(Int(_columnOffset / 2) + 1)
                    End If
                    If Not hasYearMark Then
                        ' The year text goes into row _startRow - 3 at the middle timeline column.
                        With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(CInt(_marginRows + _exportMode + middleColumn)) & CStr(_startRow - 3))
                            .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                            If Not _hideNotes Then
                                If sheetStart < CDate(ResourceStrings.LookupString(44141)) Then
                                    .Value = ResourceStrings.LookupString(44359)
                                Else
                                    ' Weekly mode takes the year at sheetStart plus middleColumn
                                    ' weeks, daily mode at sheetStart plus middleColumn days.
                                    ' Before the cutoff date a fixed text is used instead.
                                    .Value = ResourceStrings.LookupString(44353) & CStr(sheetStart.AddDays(middleColumn * 7).Year) & ResourceStrings.LookupString(44365)
                                End If
                            Else
                                If sheetStart < CDate(ResourceStrings.LookupString(44141)) Then
                                    .Value = ResourceStrings.LookupString(44361)
                                Else
                                    .Value = ResourceStrings.LookupString(44353) & CStr(sheetStart.AddDays(middleColumn).Year) & ResourceStrings.LookupString(44365)
                                End If
                            End If
                        End With
                    End If
                    If Not hasMonthMark Then
                        ' The month fallback writes the month number, not its name, using the same
                        ' wrapping texts as the year fallback.
                        With _workbook.Worksheets(sheetIndex).Range(ReadColumnHeader(CInt(3 + _exportMode + middleColumn)) & CStr(_startRow - 2))
                            .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                            If Not _hideNotes Then
                                .Value = ResourceStrings.LookupString(44353) & sheetStart.AddDays(middleColumn * 7).Month.ToString() & ResourceStrings.LookupString(44365)
                            Else
                                .Value = ResourceStrings.LookupString(44353) & sheetStart.AddDays(middleColumn).Month.ToString() & ResourceStrings.LookupString(44365)
                            End If
                        End With
                    End If
                End If

                'Balken der Vorgänge zeichnen
                currentRow = _startRow
                ' colorIndex picks one of four palette colours for bars without their own colour,
                ' and it restarts at 0 on each sheet.
                colorIndex = 0
                For entryIndex = 0 To _entries.Count - 1
                    ' Row2 is the sheet row of the entry's bar; several entries may share one row.
                    entryRow = CInt(_entries(entryIndex).Row2)
                    ' An entry missing a start or end date gets no bar and no links.
                    If _entries(entryIndex).Beginn = Date.MinValue Or _entries(entryIndex).Ende = Date.MinValue Then
                        startOffset = -1
                        endOffset = -1
                    Else
                        ' Day offset of the bar start from sheetStart. Starts before the sheet are
                        ' clamped to 0, the left edge; starts beyond daysPerSheet mark the entry
                        ' as off this sheet.
                        startOffset = CInt(DateDiff(DateInterval.Day, sheetStart, _entries(entryIndex).Beginn, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                        If startOffset < 0 Then startOffset = 0
                        If startOffset > daysPerSheet Then startOffset = -1
                        ' The end offset counts from sheetEnd plus daysPerSheet, so an entry
                        ' ending on sheetEnd reaches the right edge and covers that last whole
                        ' day. With 70 days, Ende 10 days before sheetEnd gives 60, and 3 days
                        ' after gives 73, clamped to 70. An Ende before sheetStart gives less than
                        ' 1, so the entry is skipped.
                        endOffset = CInt(DateDiff(DateInterval.Day, sheetEnd, _entries(entryIndex).Ende, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                        endOffset = CInt(daysPerSheet + endOffset)
                        If endOffset < 1 Then endOffset = -1
                        If endOffset > daysPerSheet Then endOffset = CInt(daysPerSheet)
                    End If
                    If startOffset <> -1 And endOffset <> -1 Then
                        ' Vertical centre of the entry's row, from this sheet's row top and the
                        ' template's row height.
                        barTop = CInt(_workbook.Worksheets(sheetIndex).Cells(entryRow, 1).Top + _worksheet.Cells(entryRow, 1).Height / 2)
                        ' Each bar is an 8-point-thick straight line from the start offset to the
                        ' end offset.
                        With _workbook.Worksheets(sheetIndex).Shapes.AddLine(leftPos + startOffset * dayWidth, barTop, leftPos + endOffset * dayWidth, barTop).Line
                            .Weight = 8
                            ' An Indent of -1 selects the rotating palette colour; any other value
                            ' is used directly as the RGB colour.
                            If _entries(entryIndex).Indent = -1 Then
                                .ForeColor.RGB = RGBFarbeSiGePlanBalken(colorIndex)
                            Else
                                .ForeColor.RGB = _entries(entryIndex).Indent
                            End If
                        End With
                        ' In link mode, entries of one ItemType load link records from the
                        ' database twice, keyed by ParentId: once into sourceLinks and once into
                        ' targetLinks. Each record keeps the entry's clamped day offsets and row,
                        ' so arrows can be drawn after all bars.
                        If e = AppGlobals.LogLevel.Verknuepfungen Then
                            If String.Equals(_entries(entryIndex).ItemType, ResourceStrings.LookupString(37564)) Then
                                Dim link As ScheduleEntry
                                Dim sourceId As Integer = _entries(entryIndex).ParentId
                                Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
                                data.HoleDaten(ResourceStrings.LookupString(37560) & CStr(_entries(entryIndex).ParentId), True, False)
                                Dim targetId As Integer
                                For Each row As DataRow In data.Tabelle.Rows
                                    link = New ScheduleEntry()
                                    ' LinkId pairs a source record with a target record later on,
                                    ' and the caption is drawn beside the resulting arrow.
                                    link.LinkId = CLng(row(ResourceStrings.LookupString(37623)).ToString())
                                    link.Beginn = startOffset
                                    link.Ende = endOffset
                                    link.RowIndex = CInt(_entries(entryIndex).Row2)
                                    link.Caption = row(ResourceStrings.LookupString(37628)).ToString()
                                    sourceLinks.Add(link)
                                Next
                                targetId = _entries(entryIndex).ParentId
                                data.HoleDaten(ResourceStrings.LookupString(37615) & CStr(_entries(entryIndex).ParentId), True, False)
                                For Each row As DataRow In data.Tabelle.Rows
                                    link = New ScheduleEntry()
                                    link.LinkId = CLng(row(ResourceStrings.LookupString(37623)).ToString())
                                    link.Beginn = startOffset
                                    link.Ende = endOffset
                                    link.RowIndex = CInt(_entries(entryIndex).Row2)
                                    link.Caption = row(ResourceStrings.LookupString(37628)).ToString()
                                    targetLinks.Add(link)
                                Next
                            End If
                        End If
                    End If
                    ' The palette index advances after entries of one ItemType and wraps from 3
                    ' back to 0. The last entry never advances it.
                    If entryIndex <= _entries.Count - 2 Then
                        If _entries(entryIndex + 1).Row2 <> _entries(entryIndex).Row2 Then currentRow = currentRow + 1
                        If String.Equals(_entries(entryIndex).ItemType, ResourceStrings.LookupString(11629)) Then
                            colorIndex = colorIndex + 1
                            If colorIndex > 3 Then colorIndex = 0
                        End If
                    End If
                Next

                ' Link mode draws detail-row bars, but only when _exportMode is 1, and then the
                ' arrows between linked entries.
                If e = AppGlobals.LogLevel.Verknuepfungen Then
                    Dim sourceStart, sourceEnd, sourceRow, targetStart, targetEnd, targetRow, arrowDay As Integer
                    Dim arrowX1, arrowY1, arrowX2, arrowY2 As Long
                    Dim labelTop, detailIndex As Integer
                    If _exportMode = 1 Then
                        ' Detail rows are clipped to the sheet with the same start and end offsets
                        ' as entries.
                        For detailIndex = 0 To _detailRows.Count - 1
                            If _detailRows(detailIndex).StartDate = Date.MinValue Or _detailRows(detailIndex).Ende = Date.MinValue Then
                                startOffset = -1
                                endOffset = -1
                            Else
                                startOffset = CInt(DateDiff(DateInterval.Day, sheetStart, _detailRows(detailIndex).StartDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                If startOffset < 0 Then
                                    startOffset = 0
                                ElseIf startOffset > daysPerSheet Then
                                    startOffset = -1
                                End If
                                endOffset = CInt(daysPerSheet + DateDiff(DateInterval.Day, sheetEnd, _detailRows(detailIndex).Ende, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                If endOffset < 0 Then
                                    endOffset = -1
                                ElseIf endOffset > daysPerSheet Then
                                    endOffset = CInt(daysPerSheet)
                                End If
                            End If
                            If startOffset <> -1 And endOffset <> -1 Then
                                ' Detail bars sit below the entry block, starting two rows after
                                ' _startRow + _blockCount, 6 points below each row's top.
                                barTop = CInt(ws.Cells(_startRow + _blockCount + detailIndex + 2, 1).Top + 6)
                                With ws.Shapes.AddLine(CSng(leftPos + startOffset * dayWidth), barTop, CSng(leftPos + endOffset * dayWidth), barTop).Line
                                    .Weight = 8
                                    .ForeColor.RGB = GetTimelineColor(colorCounter)
                                End With
                            End If
                            ' colorCounter cycles 0 to 11 and advances for every detail row, drawn
                            ' or not, so a row's colour depends only on its position.
                            If colorCounter = 11 Then colorCounter = 0 Else colorCounter = colorCounter + 1
                        Next
                    End If

                    'Verknüpfungspfeile zwischen den Vorgängen
                    labelTop = 0
                    ' Each source link pairs with the first target link that has the same LinkId;
                    ' Exit For limits this to one arrow per source link.
                    For sourceIndex As Integer = 0 To sourceLinks.Count - 1
                        For targetIndex As Integer = 0 To targetLinks.Count - 1
                            If sourceLinks(sourceIndex).LinkId = targetLinks(targetIndex).LinkId Then
                                sourceStart = sourceLinks(sourceIndex).Beginn
                                sourceEnd = sourceLinks(sourceIndex).Ende
                                sourceRow = sourceLinks(sourceIndex).RowIndex
                                targetStart = targetLinks(targetIndex).Beginn
                                targetEnd = targetLinks(targetIndex).Ende
                                targetRow = targetLinks(targetIndex).RowIndex
                                ' The arrow's x is a midpoint taken from the two bars. Source 10
                                ' to 30 with target 20 to 50 gives (20 + 30) / 2 = 25. Target 20
                                ' to 25 inside source 10 to 30 gives 22.5, which CInt rounds to
                                ' even, 22. Disjoint bars 0 to 10 and 20 to 30 give 15, the middle
                                ' of the gap.
                                If sourceStart < targetStart Then
                                    If sourceEnd < targetEnd Then
                                        arrowDay = CInt((targetStart + sourceEnd) / 2)
                                    Else
                                        arrowDay = CInt((targetStart + targetEnd) / 2)
                                    End If
                                Else
                                    If targetEnd < sourceEnd Then
                                        arrowDay = CInt((sourceStart + targetEnd) / 2)
                                    Else
                                        arrowDay = CInt((sourceStart + sourceEnd) / 2)
                                    End If
                                End If
                                ' The arrow is vertical, since both ends share this x.
                                arrowX1 = CLng(leftPos + arrowDay * dayWidth)
                                arrowX2 = arrowX1
                                arrowY1 = CLng(ws.Cells(sourceRow, 1).Top + ws.Cells(sourceRow, 1).Height / 2)
                                arrowY2 = CLng(ws.Cells(targetRow, 1).Top + ws.Cells(targetRow, 1).Height / 2)
                                ' Each end is pushed 4 points past its row centre, away from the
                                ' other row. The caption top is set 8 points below the upper row's
                                ' centre, which is 12 below the pushed end.
                                If arrowY1 < arrowY2 Then
                                    arrowY1 = arrowY1 - 4
                                    arrowY2 = arrowY2 + 4
                                    labelTop = CInt(arrowY1 + 12)
                                Else
                                    arrowY1 = arrowY1 + 4
                                    arrowY2 = arrowY2 - 4
                                    labelTop = CInt(arrowY2 + 12)
                                End If
                                Dim caption As String
                                ' The arrow is red and 5 points thick, with triangle heads at both
                                ' ends.
                                With ws.Shapes.AddLine(arrowX1, arrowY1, arrowX2, arrowY2)
                                    .Line.ForeColor.RGB = RGB(255, 0, 0)
                                    .Line.Weight = 5
                                    .Line.BeginArrowheadStyle = MsoArrowheadStyle.msoArrowheadTriangle
                                    .Line.BeginArrowheadWidth = MsoArrowheadWidth.msoArrowheadWidthMedium
                                    .Line.BeginArrowheadLength = MsoArrowheadLength.msoArrowheadShort
                                    .Line.EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadTriangle
                                    .Line.EndArrowheadWidth = MsoArrowheadWidth.msoArrowheadWidthMedium
                                    .Line.EndArrowheadLength = MsoArrowheadLength.msoArrowheadShort
                                End With
                                caption = sourceLinks(sourceIndex).Caption
                                ' Non-empty captions are placed 5 points right of the arrow.
                                If Not String.Equals(sourceLinks(sourceIndex).Caption, "") Then
                                    With ws.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, arrowX1 + 5, labelTop, 0, 0).TextFrame
                                        ' With _compactLevel 12 or more, the box is styled by
                                        ' hand: white fill, thin black outline, 12 points high,
                                        ' and as wide as the measured bold 8-point text. Below 12,
                                        ' Excel auto-sizes it.
                                        If Not _compactLevel < 12 Then
                                            .Characters.Text = sourceLinks(sourceIndex).Caption
                                            .Characters.Font.Size = 8
                                            .Characters.Font.Color = RGB(0, 0, 0)
                                            .Characters.Font.Name = ResourceStrings.LookupString(19988)
                                            .Characters.Font.Bold = True
                                            .Parent.Fill.ForeColor.RGB = RGB(255, 255, 255)
                                            .Parent.TextFrame.MarginLeft = 0
                                            .Parent.TextFrame.MarginRight = 0
                                            .Parent.TextFrame.HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                                            .Parent.Line.ForeColor.RGB = RGB(Color.Black.R, Color.Black.G, Color.Black.B)
                                            .Parent.Line.Weight = 1
                                            .Parent.Height = 12
                                            .Parent.Width = DocumentTools.MeasureTextWidth(.Characters.Text, 8, CStr(.Characters.Font.Name), True)
                                        Else
                                            .Characters.Text = sourceLinks(sourceIndex).Caption
                                            .AutoSize = True
                                        End If
                                    End With
                                End If
                                Exit For
                            End If
                        Next
                    Next
                End If

                ' In points mode, duration bars are left to DrawDurationBars with this sheet's
                ' range and geometry. A False result ends the export at once with False, so later
                ' sheets stay unrendered.
                If e = AppGlobals.LogLevel.Punkte Then
                    If bPunkteAnzeigen Then
                        If Not DrawDurationBars(sheetStart, sheetEnd, CInt(daysPerSheet), leftPos, dayWidth, sheetIndex, ws) Then
                            Return False
                        End If
                    End If
                End If
                ' The next sheet starts the day after this one ends, so the sheets tile the range
                ' without gaps or overlap.
                sheetStart = sheetEnd.AddDays(1)
            Next
        Catch ex As Exception
            ' Any exception is logged and the result set to False; values and shapes already added
            ' to the workbook stay in place.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ExportScheduleToExcel = False
        End Try
    End Function

End Class
