Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop

''' <summary>
''' The pieces of the construction schedule export that its steps call and no file holds: the
''' sheet's column names, the bar colours, the step rows and group frames of the sign-off list
''' and the point markers of the special plan.
''' </summary>
Partial Public Class clsBauzeitenExcel

    ''' <summary>
    ''' The sheet's name of column number spalte (1 = A, 26 = Z, 27 = AA ...), as the ranges
    ''' are written ("A10:" &amp; ReadColumnHeader(n) &amp; "12").
    ''' </summary>
    Private Function ReadColumnHeader(ByVal spalte As Integer) As String
        Dim name As String = ""
        Dim rest As Integer = spalte
        While rest > 0
            Dim stelle As Integer = (rest - 1) Mod 26
            name = Chr(Asc("A") + stelle) & name
            rest = (rest - 1) \ 26
        End While
        Return name
    End Function

    ''' <summary>
    ''' The colours the plan's bars take in turn when they have none of their own (index 0 to 3):
    ''' the same four as new bars of the visualisation (frmSgpClsVisu), as Excel's RGB value.
    ''' </summary>
    Private Function RGBFarbeSiGePlanBalken(ByVal index As Integer) As Integer
        Dim farben() As Color = {Color.Black, Color.Blue, Color.BlueViolet, Color.LightBlue}
        Dim farbe As Color = farben(index Mod farben.Length)
        Return RGB(farbe.R, farbe.G, farbe.B)
    End Function

    ''' <summary>
    ''' The twelve colours the detail rows and activity groups of the time line take in turn
    ''' (index 0 to 11), as Excel's RGB value.
    ''' </summary>
    Private Function GetTimelineColor(ByVal index As Integer) As Integer
        Dim farben() As Color = {Color.Blue, Color.Red, Color.Green, Color.Orange, Color.Purple, Color.Teal,
                                 Color.Brown, Color.Magenta, Color.Olive, Color.Navy, Color.DarkCyan, Color.Maroon}
        Dim farbe As Color = farben(index Mod farben.Length)
        Return RGB(farbe.R, farbe.G, farbe.B)
    End Function

    ''' <summary>
    ''' Writes one step of the sign-off list (BuildSchedule) into the row _currentRow2 and moves
    ''' on to the next row: its name in the name column (a step below another step is indented),
    ''' its title with the sub-title, start and end information and the remark in the text
    ''' columns after the time columns. Returns False when writing fails; the error is logged.
    ''' </summary>
    Private Function WriteStepRow(ByVal schrittId As Integer, ByVal artId As Integer, ByVal bezeichnung As String, ByVal titel As String,
                         ByVal anfangInfo As String, ByVal endeInfo As String, ByVal bemerkung As String, ByVal untertitel As String,
                         ByVal gruppe As Integer) As Boolean
        Try
            Dim xlZelle As Excel.Range = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2))
            ApplyRowHeight(xlZelle, MergeMode)
            With _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(_currentRow2))
                .Value = If(gruppe > 0 And gruppe <> schrittId, "   " & bezeichnung, bezeichnung)
                .WrapText = True
            End With
            Dim text As String = titel
            If untertitel <> "" Then text = If(text = "", untertitel, text & " - " & untertitel)
            _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & CStr(_currentRow2)).Value = text
            Dim zeitraum As String = anfangInfo
            If endeInfo <> "" Then zeitraum = If(zeitraum = "", endeInfo, zeitraum & " - " & endeInfo)
            _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + 2 + _exportMode) & CStr(_currentRow2)).Value = zeitraum
            _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & CStr(_currentRow2)).Value = bemerkung
            _currentRow2 += 1
            Return True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Frames the rows of each step group of the sign-off list (_columnGroups, filled by
    ''' BuildSchedule) in the name column, so the steps of one group read as one block. A group of
    ''' one row gets no frame.
    ''' </summary>
    Private Sub FrameStepGroups()
        Try
            For Each gruppe As KeyValuePair(Of Integer, List(Of Integer)) In _columnGroups
                If gruppe.Value.Count < 2 Then Continue For
                Dim erste As Integer = gruppe.Value.Min()
                Dim letzte As Integer = gruppe.Value.Max()
                _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(erste) & ResourceStrings.LookupString(44738) & ResourceStrings.LookupString(44740) & CStr(letzte)).BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The points of the special plan on one sheet: each entry with dates gets a round marker on
    ''' its start day and on its end day, in its row, where that day lies on the sheet
    ''' (sheetStart to sheetEnd, daysPerSheet days of dayWidth points from leftPos). Returns False
    ''' when drawing fails; the error is logged.
    ''' </summary>
    Private Function DrawDurationBars(ByVal sheetStart As Date, ByVal sheetEnd As Date, ByVal daysPerSheet As Integer, ByVal leftPos As Integer,
                                      ByVal dayWidth As Double, ByVal sheetIndex As Integer, ByVal ws As Excel.Worksheet) As Boolean
        Try
            For Each eintrag As ScheduleEntry2 In _entries
                If eintrag.Beginn = Date.MinValue Or eintrag.Ende = Date.MinValue Then Continue For
                Dim mitte As Double = ws.Cells(eintrag.Row2, 1).Top + ws.Cells(eintrag.Row2, 1).Height / 2
                For Each tag As Date In {eintrag.Beginn, eintrag.Ende}
                    If tag < sheetStart Or tag > sheetEnd Then Continue For
                    Dim versatz As Integer = CInt(DateDiff(DateInterval.Day, sheetStart, tag))
                    If versatz > daysPerSheet Then Continue For
                    With ws.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, CSng(leftPos + versatz * dayWidth - 4), CSng(mitte - 4), 8, 8)
                        .Fill.ForeColor.RGB = RGB(0, 0, 0)
                        .Line.Visible = MsoTriState.msoFalse
                    End With
                Next
            Next
            Return True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function

End Class
