' Formats the Gantt schedule worksheet in Excel and fills its header area from project data.
' Project data comes from a DBDaten query, and company data from further queries. The number of
' timeline columns (_columnOffset) is derived from _startDate and _endDate, as weeks or as days
' depending on _hideNotes. That count, together with _marginRows, _exportMode and the report mode
' on _selectionForm, sets the position of every trailing column, header block, border and the
' logo. _columnOffset and _columnIndex2 must be final before any range address is built, so the
' sizing steps run first and all cell writes follow. The computed layout values stay in the class
' fields, and the Boolean result is False only if an exception is caught or the logo cannot be
' placed.
Imports Microsoft.Office.Interop
Imports lorreVel

Partial Public Class clsBauzeitenExcel


#Region "Ausgabemodul Gantt - Bauzeiten nach Excel"

    'Ausgabe der Bauzeiten-Tabelle im MS Office Excel-Format
    Private Function WriteScheduleToExcel() As Boolean
        ' Stays True unless the Catch block runs or LogoInExcel2 reports failure near the end; a
        ' logo failure does not stop the formatting already done.
        WriteScheduleToExcel = True
        ' Receives one field of the company row and is prefixed to the third address line of the
        ' company block.
        Dim strPlz As String
        Dim strSpalte As String

        ' lngMod and lngAnz start at 0, as VB initialises locals, and are set only in the branch
        ' that has a company id. Without one, the later column maths runs with both still 0.
        Dim lngMod As Long
        Dim lngAnz As Long

        ' Holds a row number for the header band's bottom edge. In the framing section it is
        ' reused as a column base.
        Dim intZeile As Integer
        ' Set only when _skipEmptyRows is on and the span needs fewer columns than _lastRow. It
        ' then triggers rounding of _columnOffset and wider timeline columns.
        Dim blnWenigSpalten As Boolean
        Try
            strPlz = ""
            intZeile = 6

            'Projektdaten aus DB holen
            Dim dbProjekt As New DBDaten(AppGlobals.FDB)
            ' The project query appends _projectId to a resource string. Row 0 of the result is
            ' read later without a row-count check, so a missing project throws and the function
            ' returns False through the Catch.
            dbProjekt.HoleDaten(ResourceStrings.LookupString(42098) & _projectId.ToString(), True, False)

            ' Every later write goes to the workbook's active sheet, so the workbook must already
            ' be open with the intended sheet active.
            _worksheet = CType(_workbook.ActiveSheet, Excel.Worksheet)

            'Tabellennamen
            If _skipEmptyRows Then
                ' The sheet name is chosen from three resource strings. _skipEmptyRows takes
                ' priority over _hideNotes.
                _worksheet.Name = ResourceStrings.LookupString(42053)
            Else
                If Not _hideNotes Then
                    _worksheet.Name = ResourceStrings.LookupString(42060)
                Else
                    _worksheet.Name = ResourceStrings.LookupString(42421)
                End If
            End If
            ' Only Debug mode forces _marginRows to 4. In other modes the field keeps whatever
            ' value it already had, and all column positions below shift with it.
            If _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then _marginRows = 4
            ' _startRow is the first body row of the table. Header rows are addressed relative to
            ' it, such as _startRow - 3 in the framing section.
            _startRow = 10
            ' _columnIndex is used as a row number: it is appended after a column header to form
            ' the bottom-right address of the body. For example, 25 blocks give row 10 + 25 - 1 =
            ' 34.
            _columnIndex = _startRow + _blockCount - 1

            ' _lastRow is a column count, not a row. It serves as the fixed timeline width when
            ' _skipEmptyRows is off and as the threshold below which a span counts as narrow.
            If Not _hideNotes Then
                _lastRow = 53
            Else
                _lastRow = 31
            End If

            If Not _hideNotes Then
                ' Week columns: the day difference divided by 7 is rounded by CInt, which rounds
                ' to even. For a 16-day span, 16/7 ≈ 2.29 gives 2, and adding 1 gives 3 columns.
                _columnOffset = CInt(DateDiff(DateInterval.Day, _startDate, _endDate) / 7) + 1
                ' When the end weekday, counted from Monday, comes before the start weekday, the
                ' span crosses one more week boundary. For example, Friday (5) to Tuesday (2), 11
                ' days apart: CInt(1.57) = 2, plus 1 is 3, plus 1 more is 4.
                If Weekday(_endDate, FirstDayOfWeek.Monday) < Weekday(_startDate, FirstDayOfWeek.Monday) Then _columnOffset = _columnOffset + 1
            Else
                ' Day columns: one column per calendar day, inclusive. A 30-day difference gives
                ' 31 columns.
                _columnOffset = CInt(DateDiff(DateInterval.Day, _startDate, _endDate)) + 1
            End If

            ' Repaints the selection form between the slow COM steps, but only while a debugger is
            ' attached.
            If System.Diagnostics.Debugger.IsAttached Then _selectionForm.Update()

            If _skipEmptyRows Then
                ' Columns.Count gives the sheet's column limit in the running Excel version: 256
                ' for older file formats, 16384 for newer ones.
                _lastColumn = _excelApp.Columns.Count
                ' Seven columns plus _exportMode are kept free after the timeline for the trailing
                ' columns. With 256 columns and _exportMode 0, the timeline is capped at 249.
                If _columnOffset > _lastColumn - 7 - _exportMode Then

                    _columnOffset = _lastColumn - 7 - _exportMode

                    If Not _hideNotes Then
                        ' Tells the user the span was cut to fit. It reports the capped column
                        ' count divided by 52.2 for week columns, or by 30.5 for day columns in
                        ' the next branch, each formatted with a resource format string.
                        MsgBox(ResourceStrings.LookupString(42429) & _excelVersionName & ResourceStrings.LookupString(42395) & _lastColumn & ResourceStrings.LookupString(42480) & Format(_columnOffset / 52.2, ResourceStrings.LookupString(42448)) & ResourceStrings.LookupString(42460), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        MsgBox(ResourceStrings.LookupString(42429) & _excelVersionName & ResourceStrings.LookupString(42395) & _lastColumn & ResourceStrings.LookupString(42480) & Format(_columnOffset / 30.5, ResourceStrings.LookupString(42250)) & ResourceStrings.LookupString(42248), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    End If
                    'Überschrift in die Zeile eintragen
                    With _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset) & ResourceStrings.LookupString(59650))
                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                        .Value = ResourceStrings.LookupString(43713)
                        .Font.Bold = True
                        .Font.Size = 12
                    End With
                ElseIf _columnOffset < _lastRow Then
                    blnWenigSpalten = True
                End If
            Else
                ' With _skipEmptyRows off, the timeline always has the fixed width of 53 week
                ' columns or 31 day columns, whatever the dates are.
                _columnOffset = _lastRow
            End If

            If System.Diagnostics.Debugger.IsAttached Then _selectionForm.Update()

            ' _isExporting is reset on every run and becomes True only when a narrow span had to
            ' be padded.
            _isExporting = False
            If blnWenigSpalten Then
                ' Narrow spans under 12 columns are rounded up to a multiple of 3, because the
                ' header company blocks are spaced in thirds of _columnOffset. For example, 5
                ' becomes 6 and sets _isExporting, while 9 stays 9 and leaves it False; 10 and 11
                ' become 12.
                If _columnOffset < 12 Then
                    If _columnOffset Mod 3 <> 0 Then _isExporting = True
                    Select Case _columnOffset
                        Case Is <= 3
                            _columnOffset = 3
                        Case Is <= 6
                            _columnOffset = 6
                        Case Is <= 9
                            _columnOffset = 9
                        Case Is < 12
                            _columnOffset = 12
                    End Select
                End If
            End If

            ' _columnIndex2 is the right-most used column: margin, timeline, three trailing
            ' columns and _exportMode. For example, 4 + 53 + 3 + 0 = 60, or 61 with the extra text
            ' column.
            _columnIndex2 = _marginRows + _columnOffset + 3 + _exportMode
            ' The extra text column is added only when PlusTextCheck is ticked on the selection
            ' form.
            If _selectionForm.PlusTextCheck.Checked Then _columnIndex2 = _columnIndex2 + 1
            ' Info and None modes use one trailing column fewer, so the right edge moves one
            ' column left.
            If _selectionForm._reportMode = AppGlobals.LogLevel.Info Or _selectionForm._reportMode = AppGlobals.LogLevel.None Then _columnIndex2 = _columnIndex2 - 1

            With _worksheet
                ' Applies the font to the whole sheet block, from the fixed start column to
                ' _columnIndex2 and from the top row down to the last body row _columnIndex.
                .Range(ResourceStrings.LookupString(43552) & ReadColumnHeader(_columnIndex2) & _columnIndex).Font.Name = ResourceStrings.LookupString(19988)
                ' The leading columns get fixed widths that do not depend on the date span.
                .Range(ResourceStrings.LookupString(43564)).Columns.ColumnWidth = 6
                .Range(ResourceStrings.LookupString(43561)).Columns.ColumnWidth = 4
                .Range(ResourceStrings.LookupString(43542)).Columns.ColumnWidth = 39

                If Not _hideNotes Then
                    If Not blnWenigSpalten Then
                        ' Full-width spans use a timeline column width of 1 for weeks, or 2.2 for
                        ' days in the _hideNotes branch below.
                        _pageScale = 1
                    Else
                        ' Narrow week spans get wider columns as the count falls. With _lastRow 53
                        ' and 12 columns: 0.3325 × 53 / 12 ≈ 1.469, times 5.1425 ≈ 7.55, minus
                        ' 0.71 ≈ 6.84.
                        _pageScale = -0.71 + 5.1425 * (0.3325 * _lastRow / _columnOffset)
                    End If
                Else
                    If Not blnWenigSpalten Then
                        _pageScale = 2.2
                    Else
                        ' The same formula for day columns, with factor 0.5687 and _lastRow 31.
                        ' With 12 columns: 0.5687 × 31 / 12 ≈ 1.469, giving about 6.84 again.
                        _pageScale = -0.71 + 5.1425 * (0.5687 * _lastRow / _columnOffset)
                    End If
                End If
                ' The computed width covers every timeline column, from the first fixed start
                ' column through _marginRows + _columnOffset + _exportMode.
                .Range(ResourceStrings.LookupString(43539) & ReadColumnHeader(_marginRows + _columnOffset + _exportMode) & ResourceStrings.LookupString(23764)).ColumnWidth = _pageScale

                ' Each report mode has its own set of trailing columns after the timeline. Error
                ' and Debug address them from _marginRows and _exportMode; None, Info and Warning
                ' address them from a fixed base of 3.
                If _selectionForm._reportMode = AppGlobals.LogLevel.Error Then
                    .Range(ResourceStrings.LookupString(43551)).Columns.ColumnWidth = 12
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 20
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2 + _exportMode) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 20
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 25
                    ' When the extra text column exists, everything from the first trailing column
                    ' to _columnIndex2 is set to 13.75, overriding the widths just set.
                    If _selectionForm.PlusTextCheck.Checked Then .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(43548) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 13.75
                ElseIf _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                    .Range(ResourceStrings.LookupString(43551)).Columns.ColumnWidth = 12
                    .Range(ResourceStrings.LookupString(43545)).Columns.ColumnWidth = 18
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 18
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2 + _exportMode) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 18
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 22
                    If _selectionForm.PlusTextCheck.Checked Then .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(43548) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 13.75
                ElseIf _selectionForm._reportMode = AppGlobals.LogLevel.None Then
                    .Range(ReadColumnHeader(3 + _columnOffset + 1) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 20
                    .Range(ReadColumnHeader(3 + _columnOffset + 2) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 15
                ElseIf _selectionForm._reportMode = AppGlobals.LogLevel.Info Then
                    .Range(ReadColumnHeader(3 + _columnOffset + 1) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 20
                    .Range(ReadColumnHeader(3 + _columnOffset + 2) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 15
                ElseIf _selectionForm._reportMode = AppGlobals.LogLevel.Warning Then
                    ' In Warning mode, bPunkteAnzeigen swaps which of the first two trailing
                    ' columns is narrow.
                    If bPunkteAnzeigen Then
                        .Range(ReadColumnHeader(3 + _columnOffset + 1) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 7.5
                        .Range(ReadColumnHeader(3 + _columnOffset + 2) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 18
                        .Range(ReadColumnHeader(3 + _columnOffset + 3) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 32
                    Else
                        .Range(ReadColumnHeader(3 + _columnOffset + 1) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 18
                        .Range(ReadColumnHeader(3 + _columnOffset + 2) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 7
                        .Range(ReadColumnHeader(3 + _columnOffset + 3) & ResourceStrings.LookupString(23764)).Columns.ColumnWidth = 32.5
                    End If
                End If

                If System.Diagnostics.Debugger.IsAttached Then _selectionForm.Update()

                ' Fixed row heights for the title row and the header rows; they do not depend on
                ' the mode or the span.
                .Range(ResourceStrings.LookupString(43564)).Rows.RowHeight = 33
                .Range(ResourceStrings.LookupString(43526)).Rows.RowHeight = 20
                .Range(ResourceStrings.LookupString(43520)).Rows.RowHeight = 16
                ' Centres the header band vertically, from the fixed start column to
                ' _columnIndex2, down to row intZeile (6).
                .Range(ResourceStrings.LookupString(43552) & ReadColumnHeader(_columnIndex2) & intZeile.ToString()).VerticalAlignment = Excel.XlVAlign.xlVAlignCenter

                'Projektname
                With .Range(ResourceStrings.LookupString(43564))
                    .Font.Size = 18
                    .Font.Bold = True
                    If _selectionForm._reportMode = AppGlobals.LogLevel.Error Or _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                        ' Reads the project's first row; a DBNull field becomes an empty string
                        ' through ToString. The prefix text depends on the mode: Error and Debug
                        ' share one, all other modes use the other.
                        .Value = ResourceStrings.LookupString(43530) & dbProjekt.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString()
                    Else
                        .Value = ResourceStrings.LookupString(43601) & dbProjekt.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString()
                    End If
                End With

                With .Range(ResourceStrings.LookupString(43552) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(23764))
                    ' Light yellow fill with a thin bottom edge marks the header band across the
                    ' full used width.
                    .Interior.Color = RGB(255, 255, 153)
                    .Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlThin
                End With

                .Range(ResourceStrings.LookupString(43585) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(59648)).Font.Size = 10
                .Range(ResourceStrings.LookupString(43526)).Font.Bold = True
                ' The bold range ends at the second trailing column, computed from a fixed base of
                ' 3 plus _exportMode.
                .Range(ResourceStrings.LookupString(43597) & ReadColumnHeader(3 + _columnOffset + 2 + _exportMode) & ResourceStrings.LookupString(24384)).Font.Bold = True
                .Range(ResourceStrings.LookupString(43593) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(59656)).Font.Size = 10

                With .Range(ResourceStrings.LookupString(43593) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(21510))
                    .Interior.Color = RGB(255, 255, 153)
                    .Font.Bold = True
                End With

                With .Range(ResourceStrings.LookupString(43957) & ReadColumnHeader(_marginRows + _columnOffset + _exportMode) & ResourceStrings.LookupString(59699))
                    .Font.Size = 8
                End With

                ' Formats the timeline label cells, from column _marginRows + 1 to the last
                ' timeline column.
                With .Range(ReadColumnHeader(_marginRows + 1) & ResourceStrings.LookupString(43953) & ReadColumnHeader(_marginRows + _columnOffset + _exportMode) & ResourceStrings.LookupString(21510))
                    .HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    ' Labels are rotated to vertical only for week columns when there are more
                    ' than 31 of them. Day columns and shorter spans keep horizontal text.
                    If _columnOffset <= 31 Or _hideNotes Then
                    Else
                        .Orientation = 90
                    End If
                    .Font.Size = 7
                End With

                .Range(ResourceStrings.LookupString(43966)).Value = ResourceStrings.LookupString(43963)

                'Zeitraum
                Dim strZeitraum As String
                If _showLegend Then
                    ' _startDate is compared with a date parsed by CDate from a resource string,
                    ' which uses the current culture. When they match, a fixed text replaces the
                    ' date range.
                    If _startDate = CDate(ResourceStrings.LookupString(43940)) Then
                        strZeitraum = ResourceStrings.LookupString(43945)
                    Else
                        ' Otherwise the range is printed as two short dates, and _showLegend
                        ' selects the suffix text.
                        strZeitraum = Microsoft.VisualBasic.FormatDateTime(_startDate, DateFormat.ShortDate) & ResourceStrings.LookupString(46737) & Microsoft.VisualBasic.FormatDateTime(_endDate, DateFormat.ShortDate) & ResourceStrings.LookupString(43932)
                    End If
                Else
                    If _startDate = CDate(ResourceStrings.LookupString(43940)) Then
                        strZeitraum = ResourceStrings.LookupString(43916)
                    Else
                        strZeitraum = Microsoft.VisualBasic.FormatDateTime(_startDate, DateFormat.ShortDate) & ResourceStrings.LookupString(46737) & Microsoft.VisualBasic.FormatDateTime(_endDate, DateFormat.ShortDate) & ResourceStrings.LookupString(44030)
                    End If
                End If
                .Range(ResourceStrings.LookupString(44013)).Value = strZeitraum
                .Range(ResourceStrings.LookupString(44010)).Value = ResourceStrings.LookupString(43991)
                ' When _endDate matches the same resource date, only the text is written;
                ' otherwise today's date, not _endDate, is put in front of it.
                If _endDate = CDate(ResourceStrings.LookupString(43940)) Then
                    .Range(ResourceStrings.LookupString(43984)).Value = ResourceStrings.LookupString(43997)
                Else
                    .Range(ResourceStrings.LookupString(43984)).Value = Microsoft.VisualBasic.FormatDateTime(Now, DateFormat.ShortDate) & ResourceStrings.LookupString(43997)
                End If
                .Range(ResourceStrings.LookupString(43977)).Value = ResourceStrings.LookupString(43830)
                .Range(ResourceStrings.LookupString(43837)).Value = ResourceStrings.LookupString(43834)

                Dim strBauvorhaben As String
                strBauvorhaben = ""
                ' The DBNull check keeps the cell empty instead of failing when the project field
                ' is null.
                If dbProjekt.Tabelle.Rows(0)(ResourceStrings.LookupString(43822)) IsNot DBNull.Value Then strBauvorhaben = dbProjekt.Tabelle.Rows(0)(ResourceStrings.LookupString(43822)).ToString()
                .Range(ResourceStrings.LookupString(43793)).Value = strBauvorhaben
                .Range(ResourceStrings.LookupString(43806)).Value = ""

                Dim intSpalteKopf As Integer
                ' Company blocks start in column 4, or in column 6 for Debug mode.
                intSpalteKopf = 4
                If _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then intSpalteKopf = intSpalteKopf + 2

                'Bauherr
                If dbProjekt.Tabelle.Rows(0)(ResourceStrings.LookupString(43803)) IsNot DBNull.Value Then
                    ' The company id is taken from the project row. Its Rows(0) access has no
                    ' row-count check, so a dangling id raises an exception that ends the method
                    ' through the Catch.
                    Dim intFirmaID As Integer = CInt(dbProjekt.Tabelle.Rows(0)(ResourceStrings.LookupString(43803)))
                    Dim dbFirma As New DBDaten(AppGlobals.FDB)
                    dbFirma.HoleDaten(ResourceStrings.LookupString(43781) & intFirmaID, True, False)
                    Dim rowFirma As DataRow = dbFirma.Tabelle.Rows(0)
                    strSpalte = ReadColumnHeader(intSpalteKopf)
                    .Range(strSpalte & ResourceStrings.LookupString(24384)).Value = ResourceStrings.LookupString(43887)
                    ' Each address line is written as empty when its field is DBNull, so no text
                    ' from a previous run remains in the cell.
                    If rowFirma(ResourceStrings.LookupString(43860)) Is DBNull.Value Then
                        .Range(strSpalte & ResourceStrings.LookupString(23882)).Value = ""
                    Else
                        .Range(strSpalte & ResourceStrings.LookupString(23882)).Value = rowFirma(ResourceStrings.LookupString(43860)).ToString()
                    End If
                    If rowFirma(ResourceStrings.LookupString(43866)) Is DBNull.Value Then
                        .Range(strSpalte & ResourceStrings.LookupString(59678)).Value = ""
                    Else
                        .Range(strSpalte & ResourceStrings.LookupString(59678)).Value = rowFirma(ResourceStrings.LookupString(43866))
                    End If
                    If rowFirma(ResourceStrings.LookupString(43855)) Is DBNull.Value Then
                        strPlz = ""
                    Else
                        strPlz = rowFirma(ResourceStrings.LookupString(43855)).ToString()
                    End If
                    ' The third line joins strPlz, a separator resource and another field. If that
                    ' field is null, the line is left blank even when strPlz holds a value.
                    If rowFirma(ResourceStrings.LookupString(43848)) Is DBNull.Value Then
                        .Range(strSpalte & ResourceStrings.LookupString(59648)).Value = ""
                    Else
                        .Range(strSpalte & ResourceStrings.LookupString(59648)).Value = strPlz & ResourceStrings.LookupString(29325) & rowFirma(ResourceStrings.LookupString(43848)).ToString()
                    End If
                    ' A thin left edge runs down the block's rows, separating it from the cells to
                    ' its left.
                    .Range(strSpalte & ResourceStrings.LookupString(43185) & strSpalte & ResourceStrings.LookupString(59650)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThin

                    ' The second block sits about a third of the timeline to the right. CInt
                    ' rounds, and one more column is added for any remainder. For example, 53
                    ' columns give 53 mod 3 = 2, so lngAnz = 1 and CInt(17.67) = 18, and the block
                    ' lands in column 4 + 18 + 1 = 23.
                    lngMod = _columnOffset Mod 3
                    If lngMod > 0 Then lngAnz = 1
                    strSpalte = ReadColumnHeader(intSpalteKopf + CInt(_columnOffset / 3) + CInt(lngAnz))
                    .Range(strSpalte & ResourceStrings.LookupString(24384)).Value = ResourceStrings.LookupString(43198)
                    ' ToDisplayText is used for these fields, so null handling is left to
                    ' DatabaseMaintenance rather than explicit DBNull checks.
                    .Range(strSpalte & ResourceStrings.LookupString(23882)).Value = DatabaseMaintenance.ToDisplayText(rowFirma(ResourceStrings.LookupString(43173)))
                    .Range(strSpalte & ResourceStrings.LookupString(59678)).Value = DatabaseMaintenance.ToDisplayText(rowFirma(ResourceStrings.LookupString(43177)))
                    .Range(strSpalte & ResourceStrings.LookupString(59648)).Value = DatabaseMaintenance.ToDisplayText(rowFirma(ResourceStrings.LookupString(43162))) & ResourceStrings.LookupString(29325) & DatabaseMaintenance.ToDisplayText(rowFirma(ResourceStrings.LookupString(43151)))
                    .Range(strSpalte & ResourceStrings.LookupString(43185) & strSpalte & ResourceStrings.LookupString(59650)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThin
                    strSpalte = ""
                Else
                    ' Without a company id, only the second block's label and its borders are
                    ' drawn. lngAnz is still 0 here, so there is no remainder column; for example,
                    ' 53 columns give column 4 + 18 = 22.
                    strSpalte = ReadColumnHeader(intSpalteKopf + CInt(_columnOffset / 3) + CInt(lngAnz))
                    .Range(strSpalte & ResourceStrings.LookupString(24384)).Value = ResourceStrings.LookupString(43198)
                    .Range(strSpalte & ResourceStrings.LookupString(43252)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThin
                    .Range(strSpalte & ResourceStrings.LookupString(43185) & strSpalte & ResourceStrings.LookupString(59650)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThin
                End If

                'Eigene Firma
                strSpalte = ReadColumnHeader(intSpalteKopf + CInt(2 * Int(_columnOffset / 3) + lngMod))
                ' This block's column, set on the previous line, is intSpalteKopf + 2 ×
                ' Int(_columnOffset / 3) + lngMod, with Int truncating. For example, 53 columns
                ' with a company id give 4 + 34 + 2 = 40, and 12 columns give 4 + 8 + 0 = 12.
                .Range(strSpalte & ResourceStrings.LookupString(24384)).Value = ResourceStrings.LookupString(43263)
                Dim dbEigeneFirma As New DBDaten(AppGlobals.FDB)
                dbEigeneFirma.HoleDaten(ResourceStrings.LookupString(43247), True, False)
                ' Unlike the project and company lookups, this query is guarded by a row count.
                ' With no row, only the label is written and no border is drawn.
                If dbEigeneFirma.AnzahlZeilen > 0 Then
                    Dim rowEigeneFirma As DataRow = dbEigeneFirma.Tabelle.Rows(0)
                    .Range(strSpalte & ResourceStrings.LookupString(23882)).Value = DatabaseMaintenance.ToDisplayText(rowEigeneFirma(ResourceStrings.LookupString(16309)))
                    .Range(strSpalte & ResourceStrings.LookupString(59678)).Value = DatabaseMaintenance.ToDisplayText(rowEigeneFirma(ResourceStrings.LookupString(43215)))
                    .Range(strSpalte & ResourceStrings.LookupString(59648)).Value = DatabaseMaintenance.ToDisplayText(rowEigeneFirma(ResourceStrings.LookupString(43063))) & ResourceStrings.LookupString(29325) & DatabaseMaintenance.ToDisplayText(rowEigeneFirma(ResourceStrings.LookupString(59804)))
                    .Range(strSpalte & ResourceStrings.LookupString(43185) & strSpalte & ResourceStrings.LookupString(59650)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlThin
                    strSpalte = ""
                End If

                strSpalte = ReadColumnHeader(_marginRows + _columnOffset + _exportMode + 1)
                ' Labels the first column after the timeline, including the _exportMode shift.
                .Range(strSpalte & ResourceStrings.LookupString(24384)).Value = ResourceStrings.LookupString(43059)
                strSpalte = ""
                strSpalte = ReadColumnHeader(_marginRows + _columnOffset + _marginRows)
                strSpalte = ""

                .Range(ResourceStrings.LookupString(43055)).Font.Size = 10
                .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(43049) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(21510)).Font.Size = 10

                ' Error and Debug share one set of header labels; all other modes write a
                ' different text and use a second cell.
                If _selectionForm._reportMode = AppGlobals.LogLevel.Error Or _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                    .Range(ResourceStrings.LookupString(43030)).Value = ResourceStrings.LookupString(43027)
                    .Range(ResourceStrings.LookupString(43010)).Value = ResourceStrings.LookupString(43023)
                    .Range(ResourceStrings.LookupString(43010)).Font.Color = RGB(80, 80, 80)
                    .Range(ResourceStrings.LookupString(43107)).Value = ResourceStrings.LookupString(43104)
                    .Range(ResourceStrings.LookupString(43107)).Font.Bold = False
                Else
                    .Range(ResourceStrings.LookupString(43030)).Value = ResourceStrings.LookupString(43099)
                    .Range(ResourceStrings.LookupString(43079)).Value = ResourceStrings.LookupString(43027)
                End If

                With .Range(ReadColumnHeader(_marginRows + _columnOffset) & ResourceStrings.LookupString(59650))
                    ' Writes the default label only if the cell is still empty, meaning the
                    ' truncation notice was not written. _hideNotes selects the week or day
                    ' wording.
                    If .Value Is Nothing OrElse .Value.ToString() = "" Then
                        .Font.Size = 10
                        .Font.Bold = True
                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                        If Not _hideNotes Then
                            .Value = ResourceStrings.LookupString(43076)
                        Else
                            .Value = ResourceStrings.LookupString(43450)
                        End If
                    End If
                End With

                'Spaltenüberschriften
                If _selectionForm._reportMode = AppGlobals.LogLevel.Error Or _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43409)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43396)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2 + _exportMode) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43400)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2 + _exportMode) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43516)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43489)
                    ' The third trailing column is widened to the width of the column at base 3
                    ' plus 12, and its wrapped header text uses a 6-point font.
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(59656)).ColumnWidth = .Range(ReadColumnHeader(3 + _columnOffset + 3) & ResourceStrings.LookupString(59656)).ColumnWidth + 12
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(59656)).WrapText = True
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(59699)).Font.Size = 6
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(59699)).Font.Bold = False
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43482)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(21510)).Font.Size = 6
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(21510)).Font.Bold = False
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & ResourceStrings.LookupString(21510)).Value = ResourceStrings.LookupString(43309)
                    If _selectionForm.PlusTextCheck.Checked Then
                        ' The extra heading goes one column past the three standard ones, matching
                        ' the +1 added to _columnIndex2.
                        Dim intSpalteZusatz As Integer = 4
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + intSpalteZusatz + _exportMode) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(2688)
                    End If
                ElseIf _selectionForm._reportMode = AppGlobals.LogLevel.None Or _selectionForm._reportMode = AppGlobals.LogLevel.Info Then
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43380)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43387)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(21510)).Value = ""
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43375)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43369)
                    .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(21510)).Value = ""
                Else
                    If bPunkteAnzeigen Then
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43346)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(44704)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(59656)).Value = ""
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(44695)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 3) & ResourceStrings.LookupString(59656)).Value = ""
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 3) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(44697)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 3) & ResourceStrings.LookupString(21510)).Value = ""
                    Else
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43380)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43387)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 1) & ResourceStrings.LookupString(21510)).Value = ""
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(43375)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 2) & ResourceStrings.LookupString(59699)).Value = ResourceStrings.LookupString(43369)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 3) & ResourceStrings.LookupString(59656)).Value = ResourceStrings.LookupString(2688)
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 3) & ResourceStrings.LookupString(59699)).Value = ""
                        .Range(ReadColumnHeader(_marginRows + _columnOffset + 3) & ResourceStrings.LookupString(21510)).Value = ""
                    End If
                End If

                ' Debug mode writes five more labels and copies one cell's font size to another.
                If _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                    _worksheet.Range(ResourceStrings.LookupString(44790)).Value = ResourceStrings.LookupString(58101)
                    _worksheet.Range(ResourceStrings.LookupString(44787)).Value = ResourceStrings.LookupString(44784)
                    _worksheet.Range(ResourceStrings.LookupString(44771)).Value = ResourceStrings.LookupString(9679)
                    _worksheet.Range(ResourceStrings.LookupString(44768)).Value = ResourceStrings.LookupString(44781)
                    _worksheet.Range(ResourceStrings.LookupString(44767)).Value = ResourceStrings.LookupString(44764)
                    _worksheet.Range(ResourceStrings.LookupString(44767)).Font.Size = _worksheet.Range(ResourceStrings.LookupString(44768)).Font.Size
                End If
                ' Error mode with _exportMode 1 writes the same first three labels, left-aligned
                ' to the right and horizontal, at the font size of its neighbour.
                If _selectionForm._reportMode = AppGlobals.LogLevel.Error And _exportMode = 1 Then
                    _worksheet.Range(ResourceStrings.LookupString(44790)).Value = ResourceStrings.LookupString(58101)
                    _worksheet.Range(ResourceStrings.LookupString(44787)).Value = ResourceStrings.LookupString(44784)
                    _worksheet.Range(ResourceStrings.LookupString(44771)).Value = ResourceStrings.LookupString(9679)
                    _worksheet.Range(ResourceStrings.LookupString(44771)).Font.Size = _worksheet.Range(ResourceStrings.LookupString(44787)).Font.Size
                    _worksheet.Range(ResourceStrings.LookupString(44771)).Orientation = 0
                    _worksheet.Range(ResourceStrings.LookupString(44771)).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                Else
                    ' Every other case, Debug included, copies the width of one fixed column onto
                    ' another. This overrides the width of 12 set earlier for Error and Debug.
                    _worksheet.Range(ResourceStrings.LookupString(43551)).Columns.ColumnWidth = _worksheet.Range(ResourceStrings.LookupString(43545)).Columns.ColumnWidth
                End If

                ' Draws a medium black frame around the header band up to _columnIndex2.
                .Range(ResourceStrings.LookupString(43552) & ReadColumnHeader(_columnIndex2) & intZeile.ToString()).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))

                'Rahmen
                If _selectionForm._reportMode = AppGlobals.LogLevel.Error Or _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                    ' Light grey bottom borders under each body row act as horizontal grid lines
                    ' from _startRow + 1 down to _columnIndex.
                    With .Range(ResourceStrings.LookupString(44740) & (_startRow + 1) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex).Borders(Excel.Constants.xlBottom)
                        .Weight = Excel.XlBorderWeight.xlThin
                        .Color = RGB(220, 220, 220)
                    End With
                    ' intZeile is reused here as a column base equal to _marginRows, so the Debug
                    ' grid ends at the last timeline column.
                    intZeile = _marginRows
                    If _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                        With .Range(ResourceStrings.LookupString(44736) & (_startRow - 1) & ResourceStrings.LookupString(44738) & ReadColumnHeader(intZeile + _columnOffset - 1) & _columnIndex).Borders(Excel.Constants.xlRight)
                            .Weight = Excel.XlBorderWeight.xlThin
                            .Color = RGB(220, 220, 220)
                        End With
                    End If
                    ' Thin vertical separators run from three rows above the body (_startRow - 3)
                    ' to the last body row.
                    .Range(ResourceStrings.LookupString(44740) & (_startRow - 3) & ResourceStrings.LookupString(44750) & _columnIndex).Borders(Excel.Constants.xlRight).Weight = Excel.XlBorderWeight.xlThin
                    If _selectionForm._reportMode = AppGlobals.LogLevel.Error And _exportMode = 1 Then .Range(ResourceStrings.LookupString(54188) & (_startRow - 3) & ResourceStrings.LookupString(44747) & _columnIndex).Borders(Excel.Constants.xlRight).Weight = Excel.XlBorderWeight.xlThin
                    Dim intZusatz As Integer = 0
                    If _selectionForm.PlusTextCheck.Checked Then intZusatz = 1
                    ' The whole table, from the column headings to the last body row, gets a
                    ' medium outer frame.
                    With .Range(ResourceStrings.LookupString(47873) & (_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex)
                        .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
                    End With
                    ' Body cells are top-left aligned in 8-point text so that wrapped lines start
                    ' at the top of each row.
                    With .Range(ResourceStrings.LookupString(47873) & _startRow & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex)
                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                        .VerticalAlignment = Excel.XlVAlign.xlVAlignTop
                        .Font.Size = 8
                    End With
                    ' Wrapping of the first text columns is skipped when MergeMode is 1; the later
                    ' range always wraps.
                    If Not MergeMode = 1 Then .Range(ResourceStrings.LookupString(44740) & _startRow & ResourceStrings.LookupString(44750) & _columnIndex).WrapText = True
                    .Range(ResourceStrings.LookupString(44744) & _startRow & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex).WrapText = True
                Else
                    ' In the other modes a medium black top edge separates the column headings
                    ' from the body instead.
                    With .Range(ResourceStrings.LookupString(47873) & _startRow & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _startRow).Borders(Excel.Constants.xlTop)
                        .Weight = Excel.XlBorderWeight.xlMedium
                        .Color = RGB(0, 0, 0)
                    End With
                    With .Range(ResourceStrings.LookupString(47873) & _startRow & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex).Borders(Excel.Constants.xlBottom)
                        .Weight = Excel.XlBorderWeight.xlThin
                        .Color = RGB(220, 220, 220)
                    End With
                    ' Vertical grey grid lines run only across the timeline columns, from base 3
                    ' to the column before the trailing ones.
                    With .Range(ResourceStrings.LookupString(54188) & (_startRow - 1) & ResourceStrings.LookupString(44738) & ReadColumnHeader(3 + _columnOffset + _exportMode - 1) & _columnIndex).Borders(Excel.Constants.xlRight)
                        .Weight = Excel.XlBorderWeight.xlThin
                        .Color = RGB(220, 220, 220)
                    End With
                    If _selectionForm._reportMode = AppGlobals.LogLevel.Debug Then
                        With .Range(ResourceStrings.LookupString(44736) & (_startRow - 1) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + _exportMode - 1) & _columnIndex).Borders(Excel.Constants.xlRight)
                            .Weight = Excel.XlBorderWeight.xlThin
                            .Color = RGB(220, 220, 220)
                        End With
                    End If
                    .Range(ResourceStrings.LookupString(47873) & (_startRow - 3) & ResourceStrings.LookupString(44597) & _columnIndex).Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Excel.XlBorderWeight.xlThin
                    .Range(ResourceStrings.LookupString(44740) & (_startRow - 3) & ResourceStrings.LookupString(44750) & _columnIndex).Borders(Excel.XlBordersIndex.xlEdgeRight).Weight = Excel.XlBorderWeight.xlThin
                    ' bPunkteAnzeigen adds a separator after the first trailing column and a thin
                    ' line under its heading row. Without it, one right border spans all trailing
                    ' columns.
                    If bPunkteAnzeigen Then
                        .Range(ReadColumnHeader(3 + _columnOffset) & (_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(3 + _columnOffset + _exportMode) & _columnIndex).Borders(Excel.Constants.xlRight).Weight = Excel.XlBorderWeight.xlThin
                        .Range(ReadColumnHeader(3 + _columnOffset + 1) & (_startRow - 2) & ResourceStrings.LookupString(44738) & ReadColumnHeader(3 + _columnOffset + _exportMode + 2) & _columnIndex).Borders(Excel.Constants.xlRight).Weight = Excel.XlBorderWeight.xlThin
                    Else
                        .Range(ReadColumnHeader(3 + _columnOffset) & (_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(3 + _columnOffset + _exportMode + 2) & _columnIndex).Borders(Excel.Constants.xlRight).Weight = Excel.XlBorderWeight.xlThin
                    End If
                    If bPunkteAnzeigen Then .Range(ReadColumnHeader(_marginRows + _columnOffset + _exportMode + 1) & (_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & (_startRow - 3)).Borders(Excel.Constants.xlBottom).Weight = Excel.XlBorderWeight.xlThin
                    With .Range(ResourceStrings.LookupString(47873) & (_startRow - 3) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex)
                        .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
                    End With
                    With .Range(ResourceStrings.LookupString(47873) & _startRow & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex)
                        .HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft
                        .VerticalAlignment = Excel.XlVAlign.xlVAlignTop
                        .Font.Size = 8
                    End With
                    If Not MergeMode = 1 Then .Range(ResourceStrings.LookupString(44740) & _startRow & ResourceStrings.LookupString(44750) & _columnIndex).WrapText = True
                    .Range(ResourceStrings.LookupString(44744) & _startRow & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & _columnIndex).WrapText = True
                End If

                ' The header band's frame is redrawn last, so the medium edges stay on top of any
                ' borders drawn since. Afterwards, the logo goes into column _columnIndex2; a
                ' False from LogoInExcel2 only changes the result and raises no exception.
                With .Range(ResourceStrings.LookupString(43552) & ReadColumnHeader(_columnIndex2) & _columnIndex)
                    .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
                End With

                'Logo einfügen
                If Not LogoInExcel2(_worksheet, ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(43185) & ReadColumnHeader(_columnIndex2) & ResourceStrings.LookupString(59648)) Then WriteScheduleToExcel = False
            End With

        Catch ex As Exception
            ' Any exception, such as a missing database row or an Excel COM error, is passed to
            ' clsJvErr.jvErr. The method then returns False, and formatting already applied to the
            ' sheet is not undone.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            WriteScheduleToExcel = False
        End Try
    End Function

#End Region

End Class
