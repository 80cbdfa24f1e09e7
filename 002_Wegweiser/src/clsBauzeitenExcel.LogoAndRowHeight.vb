' Places a stored logo into a worksheet range, sizes two objects side by side inside a fixed area,
' sets row heights from a line count, and fills a schedule sheet with one row per group read from
' the database. FillSchedule2 writes each group's running number and bold name, then writes either
' date ranges with day counts or point entries into the three columns after _columnOffset. While
' doing so it collects a ScheduleEntry2 in _entries for each group and for each of its detail
' rows. Row heights come from the measured name width and the number of lines written.
' LogoInExcel2 and FillSchedule2 log exceptions through clsJvErr.jvErr and then return False.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports lorreVel

Partial Public Class clsBauzeitenExcel

Public Shared Function LogoInExcel2(ByRef vTab As Excel.Worksheet, strExcelRange As String) As Boolean
  ' Starts as True, so the early exits for a missing row or a null logo column report success
  ' without placing anything; only an exception yields False.
  LogoInExcel2 = True

  Try

   Dim SqlExpr As String = ResourceStrings.LookupString(37723)
   Dim dt As New DBDaten(AppGlobals.FDB)
   dt.HoleDaten(SqlExpr, True, False)

   If dt.AnzahlZeilen = 0 Then Exit Function

   Dim r As DataRow = dt.Tabelle.Rows(0)

   If r(ResourceStrings.LookupString(37704)) Is System.DBNull.Value Then Exit Function

   ' Although the name says millimetres, the value is subtracted directly from the Range Width,
   ' Height and Top, which Excel gives in points; half of it (2) is added at the top and kept free
   ' at the right edge.
   Dim mmVerschiebungBoden As Single = 4   'Verschiebung von der Oberkante der ersten Zeile bzw. der Seitenunterkante
   Dim rngLogo As Excel.Range = vTab.Range(strExcelRange)
   ' Width is turned into text and back into an integer, which rounds it, before the margin comes
   ' off: a range 150.6 points wide gives 151 - 4 = 147.
   Dim Maxbreite As Integer = CInt(CInt(rngLogo.Width.ToString) - mmVerschiebungBoden)
   Dim Maxhoehe As Integer = CInt(CInt(rngLogo.Height.ToString) - mmVerschiebungBoden)
   Dim PhysTop As Integer = CInt(rngLogo.Top + mmVerschiebungBoden / 2)

   Dim Pict1 As Object

   Dim strImageFile As String
   ' The column holds the logo as Base64; it is decoded and written to a file because
   ' Shapes.AddPicture takes a file path.
   Dim lLogo() As Byte = DocumentTools.DecodeBase64(r(ResourceStrings.LookupString(37704)).ToString)
   strImageFile = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & ResourceStrings.LookupString(37052)
   IO.File.WriteAllBytes(strImageFile, lLogo)

   ' Only the returned image's Width and Height are used, to size and position the picture; the
   ' image is disposed right after.
   Dim tlogo As System.Drawing.Image = DocumentTools.LoadImageFromDatabase(Maxhoehe, Maxbreite, True)
   ' Right-aligns the logo: with range Left 300, Width 150 and a logo 100 wide, 300 + 150 - 100 -
   ' 2 = 348, leaving a 2-point gap on the right.
   Dim PhysLeft As Integer = CInt(CInt(rngLogo.Left) + CInt(rngLogo.Width) - tlogo.Width - mmVerschiebungBoden / 2)

   ' msoFalse for LinkToFile and msoTrue for SaveWithDocument embed the picture in the workbook
   ' rather than linking to the written file.
   Pict1 = vTab.Shapes.AddPicture(strImageFile, MsoTriState.msoFalse, MsoTriState.msoTrue, PhysLeft, PhysTop, tlogo.Width, tlogo.Height)
   tlogo.Dispose()
   Pict1 = Nothing
   rngLogo = Nothing
  Catch ex As Exception
   clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
   LogoInExcel2 = False
  End Try
End Function 'LogoInExcel2

#Region "Berechnung Logo und Text gem. Breite"

''' <summary>
''' Finds the largest whole height n, up to heightMax, at which both objects, scaled to keep their
''' aspect ratios, sit next to each other at a combined width below widthMax. The four ByRef sizes
''' are overwritten with the scaled sizes. The returned Rectangle packs them: Width and Height hold
''' object 1's size, and X and Y hold object 2's size, not a position.
''' </summary>
Public Shared Function twoInOne(ByRef p1Width As Double, ByRef p1Height As Double, ByRef p2Width As Double, ByRef p2Height As Double, heightMax As Integer, widthMax As Integer) As System.Drawing.Rectangle

 ' Erläuterungen LOGO:
 ' p1 ist das LOGO
 ' p2 ist das Text
 ' zwei Objekte (meist Bilder, die verschiedene Größen aufweisen, sollen 
 ' auf einer Fläche (heightMax,widthMax) in möglichst großer Format untergebracht werden.
 ' Die Objekte können gestreckt (gezogen) werden aber sie können nicht übereinander gelegt werden.

 '< --------------------------------------width------------------------------------>
 'p1_________________________________________p2____________
 '|                                         |            |
 '|       1                                 |      2     |
 '|                                         |            |
 '|                                         |            |
 '|                                         |            | height
 '|                                         |            |
 '|                                         |            |
 '|                                         |            |
 '|                                         |            |
 '|                                         |            |
 '|                                         |            |
 '|_________________________________________|____________|

 ' p1 ist Bild 1 und p2 ist Bild 2

 ' Zuerst wird die Rechteckfläche geteilt. Pro Spalte befinden sich 2 Zellen (Bild 1 und Bild 2). Zusätzlich
 ' gibt es zwischen beiden Zellen einen Abstand der bei der Berechnung der Bildgröße abgezogen werden muss.
 ' Die Spaltenanzahl ist auch die Bildverkleinerung. Das Bildverhältnis muss gleich bleiben.

 Dim dimP1 As Double = p1Width / p1Height      ' Bildverhältnis P1 
 Dim dimP2 As Double = p2Width / p2Height      ' Bildverhältnis P2
 Dim maxCols As Integer = heightMax     ' maximale Anzahl der Reihen (Bilder werden immer hochkant positioniert)
 Dim NewColCount As Integer = 1         ' Beginn mit 1 neuen Spalte, später können es mehrere durch Erhöhen werden - gegen Schleifen

 ' Example: p1 200×100 (ratio 2), p2 50×100 (ratio 0.5), widthMax 100: the combined width 2.5·n
 ' first reaches 100 at n = 40, so the loop exits there.
 For NewColCount = 1 To maxCols
    If dimP1 * NewColCount + dimP2 * NewColCount >= widthMax Then
       Exit For
    End If
 Next
 ' Stepping back one gives the last height that still fitted: 39 in the example, so p1 becomes
 ' 78×39 and p2 becomes 19.5×39. If n = 1 is already too wide, the result is 0; if no n reaches
 ' widthMax, the loop leaves the counter at maxCols + 1 and this yields heightMax.
 NewColCount -= 1

 'Die Bildgröße berechnen
 p1Width = NewColCount * dimP1
 p1Height = NewColCount
 p2Width = NewColCount * dimP2
 p2Height = NewColCount

 ' Rectangle members are Integer, so the Double sizes are rounded on assignment (19.5 becomes 20
 ' under banker's rounding), while the ByRef values keep the unrounded figures.
 twoInOne.Width = p1Width
 twoInOne.Height = p1Height
 twoInOne.X = p2Width
 twoInOne.Y = p2Height
End Function

#End Region

#Region "Zeilenbreite optimieren"
''' <summary>
''' Sets the row height at 12 points per text line, so 3 lines give 36; a count of 0 hands the
''' sizing to Excel's AutoFit instead. Errors are only logged.
''' </summary>
Private Sub ApplyRowHeight(ByRef oRange As Excel.Range, ByVal Zeilenzahl As Long)
 Try

  Select Case Zeilenzahl
   Case 0
    oRange.Rows.AutoFit()
   Case 1
    oRange.Rows.RowHeight = 12
   Case 2
    oRange.Rows.RowHeight = 24
   Case Else
    oRange.Rows.RowHeight = Zeilenzahl * 12
  End Select
 Catch ex As Exception
  clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
 End Try
End Sub 'ApplyRowHeight
#End Region

Private Function FillSchedule2() As Boolean
  FillSchedule2 = True
  Try
   Dim zeile As Integer = 0
   Dim zeileGefahr As Integer
   Dim zeilePunkte As Integer = 0
   Dim zeileUnter As Integer = 0
   Dim zNum1 As Integer
   Dim merker As String
   Dim rng1 As Excel.Range
   Dim strText As String = ""
   Dim strTextPunkte As String = ""
   Dim intGrundgroesse As Integer
   Dim intZwischengroesse As Integer
   Dim zVorg As ScheduleEntry2

   ' _entries is cleared first, so afterwards it holds only this run's entries, in sheet order.
   _entries.Clear()
   zeile = _startRow
   Dim dt As New DBDaten(AppGlobals.FDB)
   dt.HoleDaten(ResourceStrings.LookupString(37026) & _projectId & ResourceStrings.LookupString(37000), True, False)


   For Each zeilengruppe As DataRow In dt.Tabelle.Rows

    zeileGefahr = 0
    zeilePunkte = 0

    rng1 = _worksheet.Range(ResourceStrings.LookupString(47873) & zeile)
    ' Running number of the group: the group on _startRow gets 1.
    rng1.Value = zeile - _startRow + 1
    rng1.HorizontalAlignment = XlHAlign.xlHAlignCenter
    rng1.VerticalAlignment = XlVAlign.xlVAlignCenter
    _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile & ResourceStrings.LookupString(44738) & ReadColumnHeader(3 + _columnOffset + 3) & zeile).VerticalAlignment = XlVAlign.xlVAlignCenter

    rng1 = _worksheet.Range(ResourceStrings.LookupString(44661) & zeile)
    rng1.WrapText = True

    rng1.Value = zeilengruppe(ResourceStrings.LookupString(37072))

    merker = zeilengruppe(ResourceStrings.LookupString(37072)).ToString
    rng1.VerticalAlignment = XlVAlign.xlVAlignCenter
    rng1.Font.Bold = True
    ' MergeMode sets the line count zNum1 that the final row height uses. Mode 0 measures the
    ' name, while modes 1 and 2 fix it at 1 or 2 lines; any other value merges nothing and leaves
    ' zNum1 unchanged.
    Select Case MergeMode
     Case 0
      rng1 = _worksheet.Range(ResourceStrings.LookupString(44661) & zeile & ResourceStrings.LookupString(44750) & zeile)
      rng1.Merge()

      intGrundgroesse = DocumentTools.MeasureTextWidth(merker, CInt(rng1.Font.Size), CStr(rng1.Font.Name), CBool(rng1.Font.Bold))
      If intGrundgroesse = -1 Then
       zNum1 = 1
      Else
       ' Example: a measured width of 250 against a merged width of 100 gives Int(2.5) + 1 = 3
       ' lines; a -1 from MeasureTextWidth falls back to 1 line.
       zNum1 = CInt(Int(intGrundgroesse / rng1.Width) + 1)
      End If

      rng1.WrapText = True
      ' This height is provisional; the row height is set again after the details are written.
      ApplyRowHeight(rng1, zNum1)

     Case 1
      rng1 = _worksheet.Range(ResourceStrings.LookupString(44661) & zeile & ResourceStrings.LookupString(44750) & zeile)
      rng1.Merge()

      rng1.WrapText = True
      zNum1 = 1

     Case 2
      rng1 = _worksheet.Range(ResourceStrings.LookupString(44661) & zeile & ResourceStrings.LookupString(44750) & zeile)
      rng1.Merge()

      rng1.WrapText = True
      zNum1 = 2
    End Select

    Dim dtG As New DBDaten(AppGlobals.FDB)
    ' Detail rows are fetched by the group's id column; the same id later selects the point rows.
    dtG.HoleDaten(ResourceStrings.LookupString(37063) & zeilengruppe(ResourceStrings.LookupString(36908)).ToString, True, False)
    zeileUnter = CInt(zeilengruppe(ResourceStrings.LookupString(36908)).ToString)

    ' The group's own entry gets ParentId -1 and the group ItemType, which set it apart from the
    ' detail entries added below, which share its Row2.
    zVorg = New ScheduleEntry2
    With zVorg
     .Row2 = zeile
     .ParentId = -1
     .ItemType = ResourceStrings.LookupString(37564)
    End With

    _entries.Add(zVorg)

    ' Every detail row adds an entry, but Beginn, Ende, Indent and ParentId are filled only when
    ' both date columns are non-null; otherwise the entry keeps its defaults.
    For Each r As DataRow In dtG.Tabelle.Rows

     zVorg = New ScheduleEntry2
     With zVorg
      .Row2 = zeile

      If Not r(ResourceStrings.LookupString(36882)) Is System.DBNull.Value And Not r(ResourceStrings.LookupString(36870)) Is System.DBNull.Value Then

       .Beginn = CDate(r(ResourceStrings.LookupString(36882))).Date
       .Ende = CDate(r(ResourceStrings.LookupString(36870)).ToString)

       ' Date ranges and day counts are written only when points are not shown, so the detail
       ' columns hold either these values or the point data, never both.
       If bPunkteAnzeigen = False Then
        If _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value = "" Then
         ' The first range goes straight in; later ones are appended after a line feed (ChrW(10)),
         ' giving one line per detail in the wrapped cell.
         _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value = .Beginn.Date & ResourceStrings.LookupString(46737) & .Ende.Date
        Else
         _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value & ChrW(10) & .Beginn & ResourceStrings.LookupString(46737) & .Ende
        End If

        Dim iTageTotal As Integer
        ' The day count is inclusive: Beginn on the 3rd and Ende on the 5th give a DateDiff of 2,
        ' written as 3.
        iTageTotal = CInt(DateDiff(DateInterval.Day, .Beginn, .Ende))
        If _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value = "" Then
         _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value = iTageTotal + 1 & ResourceStrings.LookupString(44989)
        Else
         _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value = CStr(_worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value) & ResourceStrings.LookupString(60291) & iTageTotal + 1 & ResourceStrings.LookupString(44989)
        End If

        ' Counts the lines written, for the row height in MergeMode 0.
        zeileGefahr += 1
       End If

       If r(ResourceStrings.LookupString(36876)) Is System.DBNull.Value Then
        .Indent = 0
       Else
        .Indent = CInt(r(ResourceStrings.LookupString(36876)).ToString)
       End If

       .ParentId = CInt(r(ResourceStrings.LookupString(36977)).ToString)
      End If
     End With

     _entries.Add(zVorg)

    Next

    If bPunkteAnzeigen = True Then
     Dim dtR As New DBDaten(AppGlobals.FDB)

     dtR.HoleDaten(ResourceStrings.LookupString(36965) & zeilengruppe(ResourceStrings.LookupString(36908)).ToString, True, False)

     For Each r As DataRow In dtR.Tabelle.Rows

      ' The label is the prefix alone when the checked column is null, or the prefix plus the
      ' trimmed text otherwise.
      If r(ResourceStrings.LookupString(37369)) Is System.DBNull.Value Then
       strTextPunkte = ResourceStrings.LookupString(37345)
      Else
       strTextPunkte = ResourceStrings.LookupString(37345) & r(ResourceStrings.LookupString(37358)).ToString.Trim
       rng1 = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 3) & zeile)
       intZwischengroesse = DocumentTools.MeasureTextWidth(strTextPunkte, CInt(rng1.Font.Size), CStr(rng1.Font.Name), CBool(rng1.Font.Bold))
       ' Removes one character at a time, trimming trailing spaces, until the measured width is
       ' below the cell width minus 10; a -1 measurement stops the shortening.
       Do While intZwischengroesse >= rng1.Width - 10
        strTextPunkte = RTrim(strTextPunkte.Substring(0, strTextPunkte.Length - 1))
        intZwischengroesse = DocumentTools.MeasureTextWidth(strTextPunkte, CInt(rng1.Font.Size), CStr(rng1.Font.Name), CBool(rng1.Font.Bold))
        If intZwischengroesse = -1 Then
         strText = strTextPunkte.Substring(0, Math.Min(30, strTextPunkte.Length))   'aus irgendeinem Grund lieferte MeasureTextWidth -1 obwohl der String nicht zu lang war >> Abbruch der Verkürzung
         Exit Do
        End If
       Loop


       ' For text over three characters, when the checked column's value is longer than the
       ' shortened text minus two, the last three characters are replaced by a fixed suffix
       ' string.
       If strTextPunkte.Length > 3 Then
        If r(ResourceStrings.LookupString(37369)).ToString.Length > strTextPunkte.Length - 2 Then
         strTextPunkte = strTextPunkte.Substring(0, strTextPunkte.Length - 3) & ResourceStrings.LookupString(1970)
        End If
       End If
      End If

      Dim strDatumVon As String
      Dim strDatumBis As String

      ' A missing date becomes an empty string, so that side of the range is left blank.
      If r(ResourceStrings.LookupString(37862)) Is System.DBNull.Value Then
       strDatumVon = ""
      Else
       strDatumVon = CDate(r(ResourceStrings.LookupString(37862)).ToString).ToShortDateString
      End If
      If r(ResourceStrings.LookupString(37334)) Is System.DBNull.Value Then
       strDatumBis = ""
      Else
       strDatumBis = CDate(r(ResourceStrings.LookupString(37334)).ToString).ToShortDateString
      End If

      Dim rngB1 = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value
      ' The first point row fills the three columns directly, and later rows are appended on new
      ' lines with a different prefix, keeping the lines of the three cells level.
      If _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value = "" Then
       _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value = ResourceStrings.LookupString(37341) & r(ResourceStrings.LookupString(37844)).ToString & r(ResourceStrings.LookupString(37827)).ToString
       _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value = strDatumVon & ResourceStrings.LookupString(46737) & strDatumBis
       _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 3) & zeile).Value = strTextPunkte
      Else
       _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 1) & zeile).Value & ChrW(10) & ResourceStrings.LookupString(37345) & r(ResourceStrings.LookupString(37844)).ToString & r(ResourceStrings.LookupString(37827)).ToString
       _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 2) & zeile).Value & ChrW(10) & "" & strDatumVon & ResourceStrings.LookupString(46737) & strDatumBis
       _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 3) & zeile).Value = _worksheet.Range(ReadColumnHeader(3 + _columnOffset + 3) & zeile).Value & ChrW(10) & strTextPunkte
      End If

      zeilePunkte += 1
     Next

    End If

    ' In MergeMode 0 the height follows the largest of the measured name lines, the date lines and
    ' the point lines; modes 1 and 2 keep their fixed count.
    If MergeMode = 0 Then
     If zeileGefahr > zNum1 Then
      zNum1 = zeileGefahr
     End If
     If zeilePunkte > zNum1 Then
      zNum1 = zeilePunkte
     End If
    End If
    If zNum1 = 1 Then
     rng1.Rows.RowHeight = zNum1 * 18
    Else
     rng1.Rows.RowHeight = 18 + (zNum1 - 1) * 12
    End If
    rng1 = Nothing

    zeile += 1
   Next
   ' Computed from _startRow and _blockCount: a start of 5 with 10 blocks gives 14.
   _lastRow2 = _startRow + _blockCount - 1
  Catch ex As Exception
   ' Rows already written stay on the sheet; the error is logged and the function returns False.
   clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
   FillSchedule2 = False
  End Try
End Function 'FillSchedule2

End Class
