' Writes the appointment rows and the grouped timeline of an Excel schedule export, as one part of
' a partial class that shares its worksheet and state. AddEntryColumn and WriteColumnLabel each
' write one row at _currentRow2 and advance it, so appointment rows and caption rows form one
' sequence. AddEntryColumn also fills _labels, _activities, _rowOffset and _entries. WriteTimeline
' runs afterwards and reads _activities to draw one summary row per group, with connecting lines,
' and to set _lastRow2. Each function reports an exception through clsJvErr.jvErr and returns
' False instead of throwing.
Imports Microsoft.Office.Interop.Excel
Imports lorreVel


Partial Public Class clsBauzeitenExcel


    ''' <summary>
    ''' Eintragen der Datum-Titel
    ''' </summary>
    Private Function AddEntryColumn(ByVal TerminID As Integer, ByVal Bezeichnung As String, ByVal ArtID As Integer, ByVal infotext As String,
                                    terminart As String, zusagetext As String, ByVal BauabschnittID As Integer, ByVal ZugehBauabschnitt As Integer, ByVal bemerkung As String) _
                                                                                                                                                           As Boolean


        ' Stays True unless the outer Catch runs. In that case the error is reported, False is
        ' returned and _currentRow2 is not advanced, so the next call writes to the same row
        ' again.
        Dim rckwert As Boolean = True

        Try

            Dim HilfsString As String
            Dim BemerkungHilfsstring As String
            Dim istVormerkTermin As Boolean
            Dim gruppeGefunden As Boolean
            Dim gruppenIndex As Integer
            Dim bemerkungSpalte As Integer
            Dim art As String
            Dim dgv As Boolean
            Dim xlZelle As Range

            HilfsString = ""
            BemerkungHilfsstring = ""

            ' ApplyRowHeight sets the height of the current row before any values are written to
            ' it.
            xlZelle = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow2))
            ApplyRowHeight(xlZelle, MergeMode)

            _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(_currentRow2)).Value = Bezeichnung
            ' Column positions are _marginRows + _columnOffset + n + _exportMode, so with
            ' _exportMode 1 every data column moves one place right. For example, margin 2 and
            ' offset 3 put the info text in column 6, or 7 in that mode.
            _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + 1 + _exportMode) & CStr(_currentRow2)).Value = infotext
            _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + 2 + _exportMode) & CStr(_currentRow2)).Value = terminart

            Dim bauabInfo As New DBDaten(AppGlobals.FDB)
            Dim bauabTermine As New DBDaten(AppGlobals.FDB)

            ' The first part of the remark text is built here. Each row returned for this
            ' appointment supplies a key that is looked up on the secondary connection. Each text
            ' found is added in the order of the query result.
            bauabTermine.HoleDaten(ResourceStrings.LookupString(39973) & TerminID.ToString, True, False)

            For Each bauabRow As DataRow In bauabTermine.Tabelle.Rows
                Dim artInfo As New DBDaten(AppGlobals.SecondaryConnection)
                artInfo.HoleDaten(ResourceStrings.LookupString(40388) & bauabRow.Item(ResourceStrings.LookupString(40063)).ToString, True, False)

                If artInfo.AnzahlZeilen > 0 Then
                    Dim artRow As DataRow = artInfo.Tabelle.Rows(0)
                    HilfsString = artRow.Item(ResourceStrings.LookupString(40212)).ToString
                    HilfsString = clsIpv.rgwTextNeueSystematik(HilfsString)
                    ' When this flag column is true, the converted text is dropped and replaced by
                    ' a fixed prefix plus the raw column value.
                    If CBool(artRow.Item(ResourceStrings.LookupString(40220))) Then
                        HilfsString = ResourceStrings.LookupString(40056) & artRow.Item(ResourceStrings.LookupString(40212)).ToString
                    End If

                    ' Applies only when BauabschnittID is below 100000. If the item has no row for
                    ' ZugehBauabschnitt, any fixed prefix is removed and a different prefix is put
                    ' in front. An ID of exactly 100000 skips this block.
                    If BauabschnittID < 100000 Then
                        Dim bauabTerminInfo As New DBDaten(AppGlobals.SecondaryConnection)
                        bauabTerminInfo.HoleDaten(ResourceStrings.LookupString(40216) & CStr(ZugehBauabschnitt) & ResourceStrings.LookupString(40291) & bauabRow.Item(ResourceStrings.LookupString(40063)).ToString, True, False)
                        If bauabTerminInfo.AnzahlZeilen = 0 Then
                            If HilfsString.Contains(ResourceStrings.LookupString(40056)) Then HilfsString = HilfsString.Replace(ResourceStrings.LookupString(40056), "")
                            HilfsString = ResourceStrings.LookupString(40274) & HilfsString
                        End If
                    End If

                    ' The first text stands alone, and each later text is joined with a separator.
                    ' Records not found on the secondary connection add nothing.
                    If String.Equals(BemerkungHilfsstring, "") Then
                        BemerkungHilfsstring = HilfsString
                    Else
                        BemerkungHilfsstring = BemerkungHilfsstring & ResourceStrings.LookupString(10201) & HilfsString
                    End If
                End If
            Next


            ' zugehoerige und nicht zugehoerige Bauabschnitte
            Dim bauabschnitte As New DBDaten(AppGlobals.FDB)
            bauabschnitte.HoleDaten(ResourceStrings.LookupString(40271) & CStr(TerminID), True, False)
            ' A separator between the earlier remark text and the section list is added only when
            ' both are present.
            If bauabschnitte.AnzahlZeilen > 0 And Not String.Equals(BemerkungHilfsstring, "") Then BemerkungHilfsstring &= ResourceStrings.LookupString(65247)
            For Each bauabschnitt As DataRow In bauabschnitte.Tabelle.Rows

                ' Above 100000, section names are appended as they are. Otherwise, including
                ' exactly 100000, each section is checked against BauabschnittID and gets a prefix
                ' when no matching row is found.
                If BauabschnittID > 100000 Then
                    BemerkungHilfsstring = BemerkungHilfsstring & bauabschnitt.Item(ResourceStrings.LookupString(33449)).ToString & ResourceStrings.LookupString(33425)
                Else
                    Dim bauabTerminInfo As New DBDaten(AppGlobals.SecondaryConnection)
                    bauabTerminInfo.HoleDaten(ResourceStrings.LookupString(33432) & CStr(BauabschnittID) & ResourceStrings.LookupString(33504) & bauabschnitt.Item(ResourceStrings.LookupString(33449)).ToString & ResourceStrings.LookupString(22239), True, False)

                    If bauabTerminInfo.AnzahlZeilen > 0 Then
                        BemerkungHilfsstring = BemerkungHilfsstring & bauabschnitt.Item(ResourceStrings.LookupString(33449)).ToString & ResourceStrings.LookupString(33488)
                    Else
                        BemerkungHilfsstring = BemerkungHilfsstring & ResourceStrings.LookupString(40274) & bauabschnitt.Item(ResourceStrings.LookupString(33449)).ToString & ResourceStrings.LookupString(33488)
                    End If
                End If
            Next

            ' Removes the last two characters after the section loop. This happens only when
            ' sections were returned and the text is longer than two characters, so a shorter text
            ' is kept whole.
            If bauabschnitte.AnzahlZeilen > 0 And BemerkungHilfsstring.Length > 2 Then
                BemerkungHilfsstring = BemerkungHilfsstring.Substring(0, BemerkungHilfsstring.Length - 2)
            End If


            Dim BemerkungRaus As New DBDaten(AppGlobals.FDB)
            BemerkungRaus.HoleDaten(ResourceStrings.LookupString(33496) & TerminID.ToString, True, False)
            ' The third part lists the appointment's statuses, and it gets the same conditional
            ' separator as the section list.
            If BemerkungRaus.AnzahlZeilen > 0 And Not String.Equals(BemerkungHilfsstring, "") Then BemerkungHilfsstring &= ResourceStrings.LookupString(65247)

            Dim BemerkungInfo As New DBDaten(AppGlobals.SecondaryConnection)
            Dim hilfstxt As String = ""

            ' An exception while a status is being resolved ends only this loop. The text built so
            ' far is kept, and the function still writes the cell and returns True.
            Try
                For Each BemerkungsRow As DataRow In BemerkungRaus.Tabelle.Rows
                    ' The status text used here comes back in hilfstxt and is appended with a
                    ' separator after each status.
                    clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(BemerkungsRow.Item(ResourceStrings.LookupString(33315)).ToString), hilfstxt, istVormerkTermin, dgv, True, True)
                    art = hilfstxt
                    BemerkungHilfsstring = BemerkungHilfsstring & art & ResourceStrings.LookupString(10201)
                Next
            Catch exBemerkung As Exception
                Dim fehlerText As String = exBemerkung.Message
            End Try

            ' Same two-character trim as after the section list, this time for the status list.
            If BemerkungRaus.AnzahlZeilen > 0 And BemerkungHilfsstring.Length > 2 Then
                BemerkungHilfsstring = BemerkungHilfsstring.Substring(0, BemerkungHilfsstring.Length - 2)
            End If

            ' The combined remark text goes into column +3, and the buffer is cleared.
            _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + 3 + _exportMode) & CStr(_currentRow2)).Value = BemerkungHilfsstring
            BemerkungHilfsstring = ""

            bemerkungSpalte = 4
            ' The free comment is written to column +4 only when the comment checkbox is ticked.
            If _selectionForm.CommentCheck.Checked Then
                _worksheet.Range(ReadColumnHeader(_marginRows + _columnOffset + bemerkungSpalte + _exportMode) & CStr(_currentRow2)).Value = bemerkung
            End If

            ' In mode 1, zusagetext is turned into a negative type id. A label that matches at
            ' index i, ignoring case, gives -(i+1). For example, with labels {A, B}, the text "b"
            ' gives -2. An unknown text "C" is appended to the list and gets -3. The text from
            ' resource 33324 gives 0, and an empty text keeps the ArtID that was passed in.
            If _exportMode = 1 Then
                If String.Equals(zusagetext, ResourceStrings.LookupString(33324)) Then
                    ArtID = 0
                ElseIf Not String.Equals(zusagetext, "") Then
                    ArtID = 0
                    For i As Integer = 0 To _labels.Count - 1
                        If String.Equals(zusagetext.ToUpper, _labels(i).ToUpper) Then
                            ArtID = -1 * (i + 1)
                            Exit For
                        End If
                    Next
                    If ArtID = 0 Then
                        _labels.Add(zusagetext)
                        ArtID = -1 * _labels.Count
                    End If
                End If

                ' Each nonzero type id produces one Activity for the current row, and _rowOffset
                ' counts these activities. Date.MinValue means that no date is known.
                If ArtID <> 0 Then
                    _rowOffset = _rowOffset + 1
                    Dim neueAktivitaet As New Activity()
                    neueAktivitaet.TypeId = ArtID
                    neueAktivitaet.Row = _currentRow2
                    neueAktivitaet.Start = Date.MinValue
                    neueAktivitaet.Ende = Date.MinValue

                    Dim terminDaten As New DBDaten(AppGlobals.FDB)
                    terminDaten.HoleDaten(ResourceStrings.LookupString(33298) & CStr(TerminID), False, False)
                    ' Rows(0) expects the appointment row to exist. If there is none, the
                    ' exception reaches the outer Catch and the function returns False.
                    Dim terminRow As DataRow = terminDaten.Tabelle.Rows(0)
                    If terminRow.Item(ResourceStrings.LookupString(33352)) IsNot DBNull.Value Then
                        neueAktivitaet.Start = CDate(terminRow.Item(ResourceStrings.LookupString(33352)).ToString)
                    End If
                    If terminRow.Item(ResourceStrings.LookupString(33713)) IsNot DBNull.Value Then
                        neueAktivitaet.Ende = CDate(terminRow.Item(ResourceStrings.LookupString(33713)).ToString)
                    End If
                    neueAktivitaet.IsGroupHead = False
                    _activities.Add(neueAktivitaet)

                    ' Searches earlier activities, from newest to oldest, for the same TypeId. If
                    ' any of them is already a group head, nothing changes. Otherwise the oldest
                    ' match becomes the head. A type therefore gets a head only when its second
                    ' activity arrives. For example, with types -1, -2, -1, the third call marks
                    ' index 0.
                    If _rowOffset > 0 Then
                        gruppenIndex = 0
                        For j As Integer = _rowOffset - 2 To 0 Step -1
                            If _activities(_rowOffset - 1).TypeId = _activities(j).TypeId Then
                                gruppeGefunden = True
                                gruppenIndex = j
                                If _activities(j).IsGroupHead Then
                                    gruppeGefunden = False
                                    Exit For
                                End If
                            End If
                        Next

                        If gruppeGefunden Then
                            _activities(gruppenIndex).IsGroupHead = True
                            Dim artName As New DBDaten(AppGlobals.SecondaryConnection)
                            ' The group head is named from a lookup by ArtID, and zusagetext is
                            ' used when the lookup returns nothing.
                            artName.HoleDaten(ResourceStrings.LookupString(33724) & ArtID.ToString, True, False)
                            If artName.AnzahlZeilen > 0 Then
                                _activities(gruppenIndex).Name = artName.Tabelle.Rows(0).Item(ResourceStrings.LookupString(33678)).ToString
                            Else
                                _activities(gruppenIndex).Name = zusagetext
                            End If
                        End If
                        gruppeGefunden = False
                    End If
                End If
            End If

            Dim terminZeiten As New DBDaten(AppGlobals.FDB)
            terminZeiten.HoleDaten(ResourceStrings.LookupString(40366) & TerminID.ToString, True, False)

            ' A marker entry with only a row and an item type is added for every written row, even
            ' when no time rows follow it.
            Dim eintrag As New ScheduleEntry2()
            eintrag.Row2 = _currentRow2
            eintrag.ItemType = ResourceStrings.LookupString(11629)
            _entries.Add(eintrag)

            ' One entry is added for each time row that has both a begin and an end. The time of
            ' day is dropped by .Date, and a missing indent is stored as -1.
            For Each zeitRow As DataRow In terminZeiten.Tabelle.Rows
                If zeitRow.Item(ResourceStrings.LookupString(40437)) IsNot DBNull.Value And zeitRow.Item(ResourceStrings.LookupString(40442)) IsNot DBNull.Value Then
                    eintrag = New ScheduleEntry2()
                    eintrag.Row2 = _currentRow2
                    eintrag.Beginn = CDate(zeitRow.Item(ResourceStrings.LookupString(40437))).Date
                    eintrag.Ende = CDate(zeitRow.Item(ResourceStrings.LookupString(40442))).Date
                    If zeitRow.Item(ResourceStrings.LookupString(40417)) Is DBNull.Value Then
                        eintrag.Indent = -1
                    Else
                        eintrag.Indent = CInt(zeitRow.Item(ResourceStrings.LookupString(40417)).ToString)
                    End If
                    eintrag.ItemType = ResourceStrings.LookupString(11629)
                    _entries.Add(eintrag)
                End If
            Next

            ' The row advances only when the whole entry was written without an exception.
            _currentRow2 = _currentRow2 + 1

        Catch ex As Exception
            rckwert = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return rckwert
    End Function


    ''' <summary>
    ''' Writes a caption into the name column at _currentRow2 and then advances that row, so it
    ''' shares the row sequence used by AddEntryColumn.
    ''' </summary>
    Private Function WriteColumnLabel(ByVal spalte As Integer, ByVal Bezeichnung As String) As Boolean
        Dim rckwert As Boolean = True

        Try
            Dim xlZelle As Range = _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(_currentRow2))
            xlZelle.Value = Bezeichnung
            ' CalculateSpan measures the text with the cell's width and its current font name,
            ' size and bold setting. This happens before the font is reduced to 8 below. The
            ' result is passed to ApplyRowHeight.
            Dim breite As Integer = CalculateSpan(Bezeichnung, CInt(xlZelle.Width), CInt(xlZelle.Font.Size), CStr(xlZelle.Font.Name), CBool(xlZelle.Font.Bold), 0)
            ApplyRowHeight(xlZelle, breite)

            ' The whole caption row, from the name column to the end column, is set to 8-point
            ' text with wrapping.
            xlZelle = _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(_currentRow2) & ResourceStrings.LookupString(33780) & CStr(_currentRow2))
            xlZelle.Font.Size = 8
            xlZelle.WrapText = True

            _currentRow2 = _currentRow2 + 1
        Catch ex As Exception
            rckwert = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return rckwert
    End Function


    ''' <summary>
    ''' Expects the AddEntryColumn calls to be finished and does its drawing only in mode 1. It
    ''' rebuilds _detailRows with one summary row per group head and sets _lastRow2 in every mode.
    ''' </summary>
    Private Function WriteTimeline(ByVal ansicht As AppGlobals.LogLevel) As Boolean
        Dim rckwert As Boolean = True

        Try
            Dim anzahl As Integer = 0
            Dim ersteLinie As Boolean = False
            Dim farbIndex As Integer = 0
            Dim letzteSpalte As String
            Dim xlZelle As Range
            Dim xlBereich As Range
            Dim linienAbstand As Double = 0

            If _exportMode = 1 Then
                _detailRows.Clear()
                farbIndex = 0
                ' The block starts at _startRow + _blockCount, plus 2 for most levels, or minus 1
                ' for Error and Warning. For example, 5 + 3 gives row 10, or row 7 for those two
                ' levels.
                _currentRow = _startRow + _blockCount
                If Not ansicht = AppGlobals.LogLevel.Error And Not ansicht = AppGlobals.LogLevel.Warning Then
                    _currentRow = _currentRow + 2
                Else
                    _currentRow = _currentRow - 1
                End If

                Dim neueZeile As Activity
                Dim kommentarSpalte As Integer

                ' The first pass only counts group heads, because the line spacing depends on the
                ' total number of groups.
                For i As Integer = 0 To _activities.Count - 1
                    If _activities(i).IsGroupHead Then anzahl = anzahl + 1
                Next

                ' One to three groups use a spacing of 2, and four to ten share a spacing of
                ' 10/count; for example, 5 groups give 2 and 8 groups give 1.25. Zero groups or
                ' more than ten use 1.
                Select Case anzahl
                    Case 1 To 3
                        linienAbstand = 2
                    Case 4 To 10
                        linienAbstand = 10 / anzahl
                    Case Else
                        linienAbstand = 1
                End Select

                anzahl = 0
                ' In the second pass, anzahl is incremented before any drawing, so it holds the
                ' 1-based position of the current group. Its summary row is _currentRow + position
                ' - 1.
                For i As Integer = 0 To _activities.Count - 1
                    If _activities(i).IsGroupHead Then
                        _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow + anzahl)).Value = _activities(i).Name
                        neueZeile = New Activity()
                        neueZeile.TypeId = _activities(i).TypeId
                        neueZeile.Row = _currentRow + anzahl
                        neueZeile.Start = Date.MinValue
                        neueZeile.Ende = Date.MinValue
                        anzahl = anzahl + 1
                        _detailRows.Add(neueZeile)
                        ' More than ten groups widen this column by 1.1 for each extra group; for
                        ' example, 12 groups give a width of 14.2.
                        If anzahl > 10 Then _worksheet.Range(ResourceStrings.LookupString(43551)).ColumnWidth = 12 + (anzahl - 10) * 1.1

                        ersteLinie = True
                        For k As Integer = 0 To _activities.Count - 1
                            If _activities(k).TypeId = _activities(i).TypeId Then
                                xlZelle = _worksheet.Range(ResourceStrings.LookupString(54188) & CStr(_activities(k).Row))

                                ' Every activity of the group gets a dot in its row and a line to
                                ' the group's bar. The bar sits at Left + spacing*6*position + 3,
                                ' so with spacing 2 the third group's bar is at Left + 39.
                                With _worksheet.Shapes.AddLine(CSng(xlZelle.Left + 3), CSng(xlZelle.Top + 6), CSng(xlZelle.Left + linienAbstand * 6 * anzahl + 1.5 + 3), CSng(xlZelle.Top + 6)).Line
                                    .Weight = 3
                                    .ForeColor.RGB = GetTimelineColor(farbIndex)
                                End With

                                With _worksheet.Shapes.AddShape(Microsoft.Office.Core.MsoAutoShapeType.msoShapeOval, CSng(xlZelle.Left), CSng(xlZelle.Top + 2), 8, 8)
                                    .Fill.ForeColor.RGB = GetTimelineColor(farbIndex)
                                    .Line.Visible = Microsoft.Office.Core.MsoTriState.msoFalse
                                End With

                                ' Only the first activity of the type draws the bar. It runs from
                                ' that activity's row to the summary row, where a line and a dot
                                ' are also drawn.
                                If ersteLinie Then
                                    With _worksheet.Shapes.AddLine(CSng(xlZelle.Left + linienAbstand * 6 * anzahl + 3), CSng(xlZelle.Top + 6), CSng(xlZelle.Left + linienAbstand * 6 * anzahl + 3), CSng(_worksheet.Range(ResourceStrings.LookupString(54188) & CStr(_currentRow - 1 + anzahl)).Top + 6)).Line
                                        .Weight = 3
                                        .ForeColor.RGB = GetTimelineColor(farbIndex)
                                    End With

                                    xlZelle = _worksheet.Range(ResourceStrings.LookupString(54188) & CStr(_currentRow - 1 + anzahl))

                                    With _worksheet.Shapes.AddLine(CSng(xlZelle.Left + 3), CSng(xlZelle.Top + 6), CSng(xlZelle.Left + linienAbstand * 6 * anzahl + 1.5 + 3), CSng(xlZelle.Top + 6)).Line
                                        .Weight = 3
                                        .ForeColor.RGB = GetTimelineColor(farbIndex)
                                    End With

                                    With _worksheet.Shapes.AddShape(Microsoft.Office.Core.MsoAutoShapeType.msoShapeOval, CSng(xlZelle.Left), CSng(xlZelle.Top + 2), 8, 8)
                                        .Fill.ForeColor.RGB = GetTimelineColor(farbIndex)
                                        .Line.Visible = Microsoft.Office.Core.MsoTriState.msoFalse
                                    End With
                                End If
                                ersteLinie = False
                            End If
                        Next

                        ' Colours cycle through indices 0 to 11 of GetTimelineColor, one colour
                        ' per group.
                        If farbIndex = 11 Then
                            farbIndex = 0
                        Else
                            farbIndex = farbIndex + 1
                        End If
                    End If
                Next

                ' A count of at least 1 makes the ranges below cover at least one row.
                If anzahl < 1 Then anzahl = 1

                If _selectionForm.CommentCheck.Checked Then
                    kommentarSpalte = 1
                Else
                    kommentarSpalte = 0
                End If
                ' The last column of the block is offset + 4, plus one more column when comments
                ' are shown.
                letzteSpalte = ReadColumnHeader(_marginRows + _columnOffset + 4 + kommentarSpalte)

                ' With the Error level, no borders, heading or date summary are written.
                If Not ansicht = AppGlobals.LogLevel.Error Then
                    With _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow) & ResourceStrings.LookupString(44738) & letzteSpalte & CStr(_currentRow + anzahl - 1))
                        .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, RGB(0, 0, 0))
                        .VerticalAlignment = XlVAlign.xlVAlignTop
                    End With

                    If anzahl > 1 Then
                        With _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(_currentRow) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + 1) & CStr(_currentRow + anzahl - 1))
                            .Borders(XlBordersIndex.xlInsideHorizontal).Weight = XlBorderWeight.xlThin
                            .Borders(XlBordersIndex.xlInsideHorizontal).Color = RGB(220, 220, 220)
                        End With
                    End If

                    With _worksheet.Range(ResourceStrings.LookupString(44736) & CStr(_currentRow) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_marginRows + _columnOffset + 1) & CStr(_currentRow + anzahl - 1))
                        .Borders(XlBordersIndex.xlInsideVertical).Weight = XlBorderWeight.xlThin
                        .Borders(XlBordersIndex.xlInsideVertical).Color = RGB(220, 220, 220)
                        .Borders(XlBordersIndex.xlEdgeRight).Weight = XlBorderWeight.xlThin
                    End With

                    xlBereich = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow) & ResourceStrings.LookupString(44597) & CStr(_currentRow + anzahl - 1))
                    xlBereich.Font.Size = 8

                    _worksheet.Range(ResourceStrings.LookupString(44740) & CStr(_currentRow) & ResourceStrings.LookupString(33780) & CStr(_currentRow + anzahl - 1)).Borders(XlBordersIndex.xlInsideVertical).Weight = XlBorderWeight.xlThin

                    ' The row above the block is merged across the block's width and receives a
                    ' bold heading.
                    xlBereich = _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow - 1) & ResourceStrings.LookupString(44750) & CStr(_currentRow - 1))
                    xlBereich.Merge()
                    ApplyRowHeight(xlBereich, 2)
                    With xlBereich
                        .Value = ResourceStrings.LookupString(33777)
                        .Font.Size = 8
                        .Font.Bold = True
                        xlBereich.WrapText = True
                    End With

                    ' Each summary row takes the earliest known start and the latest known end
                    ' among the activities of its type. For example, starts on day 5 and day 2
                    ' give day 2. anzahl is reused as the loop variable, so afterwards it equals
                    ' _detailRows.Count, which is 0 when there are no heads.
                    For anzahl = 0 To _detailRows.Count - 1
                        For k As Integer = 0 To _activities.Count - 1
                            If _activities(k).TypeId = _detailRows(anzahl).TypeId Then
                                If _activities(k).Start <> Date.MinValue Then
                                    If _detailRows(anzahl).Start = Date.MinValue Then
                                        _detailRows(anzahl).Start = _activities(k).Start
                                    ElseIf _activities(k).Start < _detailRows(anzahl).Start Then
                                        _detailRows(anzahl).Start = _activities(k).Start
                                    End If
                                End If
                                If _activities(k).Ende <> Date.MinValue Then
                                    If _detailRows(anzahl).Ende = Date.MinValue Then
                                        _detailRows(anzahl).Ende = _activities(k).Ende
                                    ElseIf _activities(k).Ende > _detailRows(anzahl).Ende Then
                                        _detailRows(anzahl).Ende = _activities(k).Ende
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' The font is set from the heading row down to the last summary row, up to
                    ' column _columnIndex2.
                    _worksheet.Range(ResourceStrings.LookupString(47873) & CStr(_currentRow - 1) & ResourceStrings.LookupString(44738) & ReadColumnHeader(_columnIndex2) & CStr(_currentRow + anzahl - 1)).Font.Name = ResourceStrings.LookupString(19988)
                End If
            Else
                ' Outside mode 1 only the start row is set. anzahl stays 0, so _lastRow2 becomes
                ' _currentRow - 1.
                _currentRow = _startRow + _blockCount
            End If

            ' _lastRow2 is the last summary row, based on the anzahl value that is current at this
            ' point.
            _lastRow2 = _currentRow + anzahl - 1

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            rckwert = False
        End Try

        Return rckwert
    End Function

End Class
