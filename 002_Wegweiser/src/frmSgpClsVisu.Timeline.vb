' Builds a scrollable timeline: a date header with year, month and day marks on
' TimelineHeaderPanel2, and a chart on PlanPanel2 with vertical day lines and one horizontal bar
' for each entry in PeriodEntries. BuildTimelinePanel is the entry point. It sets up ChartArea,
' picks the date range, and then calls SetDayWidth, RenderTimeline and RenderActivityBars in that
' order. The renderers share the per-day pixel factor ActiveRowIndex and the running width
' ZoomLevel. They reuse pooled line and label controls, whose in-use counts are TopLineIndex,
' DummyCount and LineHeight. Two lookup functions read one text column for a record id from one of
' two connections.
Imports System.Data.SqlClient
Imports c1.win.c1List
Imports lorreVel

Partial Public Class frmSgpClsVisu
    Inherits System.Windows.Forms.Form

#Region "Anfang"

    ''' <summary>
    ''' Returns one text column of the first row found for recordId, or an empty string when no row
    ''' comes back or an exception is reported.
    ''' </summary>
    Private Function LookupPrimaryText(ByVal recordId As Integer, ByVal rowIndex As Integer) As String
        Dim result As String = ""
        Try
            ' The id decides the source: ids above 100000 are queried through AppGlobals.FDB and
            ' all others through AppGlobals.SecondaryConnection, each with its own query prefix
            ' and column name.
            If recordId > 100000 Then
                Dim data As New DBDaten(AppGlobals.FDB)
                data.HoleDaten(ResourceStrings.LookupString(186512) & recordId.ToString, True, False)
                If data.AnzahlZeilen > 0 Then
                    result = data.Tabelle.Rows(0)(ResourceStrings.LookupString(58316)).ToString
                End If
            Else
                Dim data As New DBDaten(AppGlobals.SecondaryConnection)
                data.HoleDaten(ResourceStrings.LookupString(186606) & recordId.ToString, True, False)
                If data.AnzahlZeilen > 0 Then
                    result = data.Tabelle.Rows(0)(ResourceStrings.LookupString(11752)).ToString
                End If
            End If
        Catch ex As Exception
            ' The error is reported and swallowed, so callers get the empty string instead of an
            ' exception.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Works the same way as LookupPrimaryText, but uses a different query prefix and column for
    ''' each connection.
    ''' </summary>
    Private Function LookupSecondaryText(ByVal recordId As Integer, ByVal rowIndex As Integer) As String
        Dim result As String = ""
        Try
            If recordId > 100000 Then
                Dim data As New DBDaten(AppGlobals.FDB)
                data.HoleDaten(ResourceStrings.LookupString(186417) & recordId.ToString, True, False)
                If data.AnzahlZeilen > 0 Then
                    result = data.Tabelle.Rows(0)(ResourceStrings.LookupString(58912)).ToString
                End If
            Else
                Dim data As New DBDaten(AppGlobals.SecondaryConnection)
                data.HoleDaten(ResourceStrings.LookupString(186369) & recordId.ToString, True, False)
                If data.AnzahlZeilen > 0 Then
                    result = data.Tabelle.Rows(0)(ResourceStrings.LookupString(11740)).ToString
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Builds the whole chart. Later steps depend on earlier ones: SetDayWidth must set
    ''' ActiveRowIndex before RenderTimeline computes positions, and RenderTimeline resets ZoomLevel
    ''' before RenderActivityBars can widen it. The final ZoomLevel becomes the chart width.
    ''' </summary>
    Private Sub BuildTimelinePanel()
        Try
            Dim startTime As Date = Date.Now
            Dim endDate As Date
            ' ChartArea is created only once and then reused on every rebuild; only its child
            ' controls are cleared.
            If ChartArea Is Nothing Then
                ChartArea = New LabelMitBorderColor
            End If
            PlanPanel2.SuspendLayout()
            ChartArea.SuspendLayout()
            ChartArea.Name = ResourceStrings.LookupString(186454)
            ChartArea.BackColor = Color.White
            ChartArea.BorderColor = Color.Gray
            ChartArea.Controls.Clear()
            ChartArea.Controls.Add(SelectedLabel)
            ChartArea.Left = 0
            ChartArea.Top = 0
            ' Each period entry gets a 19-pixel row, so 10 entries give a height of 190.
            ChartArea.Height = PeriodEntries.Count * 19
            ChartArea.Visible = True
            ChartArea.BringToFront()
            ' Each handler is removed before it is added, so repeated rebuilds leave exactly one
            ' subscription per event instead of stacking duplicates.
            RemoveHandler ChartArea.MouseDown, AddressOf ChartMouseDown
            RemoveHandler ChartArea.MouseUp, AddressOf SelectBarsInSelectionBox
            RemoveHandler ChartArea.MouseMove, AddressOf ResizeSelectionBox
            AddHandler ChartArea.MouseDown, AddressOf ChartMouseDown
            AddHandler ChartArea.MouseUp, AddressOf SelectBarsInSelectionBox
            AddHandler ChartArea.MouseMove, AddressOf ResizeSelectionBox
            ChartArea.ContextMenuStrip = GridContextMenu
            SelectedLabel.BackColor = Color.Transparent
            SelectedLabel.ForeColor = Color.Transparent
            SelectedLabel.BorderStyle = BorderStyle.FixedSingle
            SelectedLabel.Visible = False
            ' A title shorter than 16 characters falls back to a range of today through 300 days
            ' ahead. Otherwise the range is read from the title text and padded on both sides by
            ' 2, 14 or 30 days for Woche, Monat or Quartal.
            If TitleLabel2.Text.Length < 16 Then
                PeriodEnd = Now
                endDate = Now.AddDays(300)
                SelectedDate = endDate
            Else
                Dim firstDate As Date : Dim lastDate As Date
                clsSigePlanTools.GesamtddauerinDatums(TitleLabel2.Text, firstDate, lastDate)
                ' For any other mode the previous PeriodEnd and SelectedDate stay as they are;
                ' SetDayWidth then throws, and the catch below reports the error.
                Select Case _viewMode
                    Case DatabaseUpdater.SelectionKind.Woche
                        PeriodEnd = firstDate.AddDays(-2)
                        SelectedDate = lastDate.AddDays(2)
                    Case DatabaseUpdater.SelectionKind.Monat
                        PeriodEnd = firstDate.AddDays(-14)
                        SelectedDate = lastDate.AddDays(14)
                    Case DatabaseUpdater.SelectionKind.Quartal
                        PeriodEnd = firstDate.AddDays(-30)
                        SelectedDate = lastDate.AddDays(30)
                End Select
            End If
            ' Must run before RenderTimeline, because every x position is a day offset multiplied
            ' by ActiveRowIndex.
            SetDayWidth()
            RenderTimeline(False)
            RenderActivityBars(PeriodEnd, SelectedDate)
            ' RenderTimeline clears every control from PlanPanel2, ChartArea included, so
            ' ChartArea has to be added back here.
            If Not PlanPanel2.Controls.Contains(ChartArea) Then PlanPanel2.Controls.Add(ChartArea)
            ' ZoomLevel now holds the right-most edge reached by the header labels and the bars.
            ChartArea.Width = ZoomLevel
            ChartArea.ResumeLayout()
            PlanPanel2.ResumeLayout()
            Dim finishTime As Date = Date.Now
            ' Writes the elapsed minutes, seconds and milliseconds of the build to the debug
            ' output; these are TimeSpan components, not totals.
            Debug.WriteLine(ResourceStrings.LookupString(186458) & finishTime.Subtract(startTime).Minutes & ResourceStrings.LookupString(137520) & finishTime.Subtract(startTime).Seconds & ResourceStrings.LookupString(137506) & finishTime.Subtract(startTime).Milliseconds & ResourceStrings.LookupString(137491))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Sets the pixel width of one day: 14 for Woche, 2 for Monat and 1 for Quartal. For example, a
    ''' date 7 days after PeriodEnd sits at x = 98 in Woche mode.
    ''' </summary>
    Private Sub SetDayWidth()
        Select Case _viewMode
            Case DatabaseUpdater.SelectionKind.Woche
                ActiveRowIndex = 14
            Case DatabaseUpdater.SelectionKind.Monat
                ActiveRowIndex = 2
            Case DatabaseUpdater.SelectionKind.Quartal
                ActiveRowIndex = 1
            Case Else
                ' Any other view mode cannot be drawn, so the build stops here.
                Throw New Exception(ResourceStrings.LookupString(75102))
        End Select
    End Sub
    ''' <summary>
    ''' Grows the pool of header and day-line controls. The exit test follows the increment, so each
    ''' call adds 501 lines.
    ''' </summary>
    Private Sub AddLinePool()
        Try
            Dim startTime As Date = Now
            Dim line As LinieGR
            Dim count As Integer = 0
            Do
                line = New LinieGR
                HiddenLines.Add(line)
                count += 1
                ' The count is checked after the add, so the loop ends once count reaches 501.
                If count > 500 Then Exit Do
            Loop
            If Debugger.IsAttached Then
                Dim finishTime As Date = Now
                Debug.WriteLine(ResourceStrings.LookupString(186815) & finishTime.Subtract(startTime).Minutes & ResourceStrings.LookupString(137520) & finishTime.Subtract(startTime).Seconds & ResourceStrings.LookupString(137506) & finishTime.Subtract(startTime).Milliseconds & ResourceStrings.LookupString(137491))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Grows the pool of bar lines used by RenderActivityBars by 501 per call.
    ''' </summary>
    Private Sub AddBarPool()
        Try
            Dim startTime As Date = Now
            Dim line As LinieGR
            Dim count As Integer = 0
            Do
                line = New LinieGR
                LinesToDraw.Add(line)
                count += 1
                If count > 500 Then Exit Do
            Loop
            If Debugger.IsAttached Then
                Dim finishTime As Date = Now
                Debug.WriteLine(ResourceStrings.LookupString(186771) & finishTime.Subtract(startTime).Minutes & ResourceStrings.LookupString(137520) & finishTime.Subtract(startTime).Seconds & ResourceStrings.LookupString(137506) & finishTime.Subtract(startTime).Milliseconds & ResourceStrings.LookupString(137491))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Grows the pool of header labels used by RenderTimeline by 501 per call.
    ''' </summary>
    Private Sub AddLabelPool()
        Try
            Dim startTime As Date = Now
            Dim newLabel As Label
            Dim count As Integer = 0
            Do
                newLabel = New Label
                DummyLabels.Add(newLabel)
                count += 1
                If count > 500 Then Exit Do
            Loop
            If Debugger.IsAttached Then
                Dim finishTime As Date = Now
                Debug.WriteLine(ResourceStrings.LookupString(186869) & finishTime.Subtract(startTime).Minutes & ResourceStrings.LookupString(137520) & finishTime.Subtract(startTime).Seconds & ResourceStrings.LookupString(137506) & finishTime.Subtract(startTime).Milliseconds & ResourceStrings.LookupString(137491))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Draws the date scale day by day from PeriodEnd to an extended end date. Month and year marks
    ''' go into the header's middle and top thirds, day captions into the bottom third, and, unless
    ''' skipDayLines is set, a vertical line for each marked day goes into PlanPanel2. Along the way
    ''' ZoomLevel grows to the right-most label edge.
    ''' </summary>
    Private Sub RenderTimeline(ByVal skipDayLines As Boolean)
        Try
            Dim yearTick As Boolean = False
            Dim dayTick As Boolean = False
            Dim monthTick As Boolean = False
            Dim position As Integer = 0
            Dim monthLabelWidth As Integer = 0
            Dim startTime As Date = Now
            TimelineHeaderPanel2.SuspendLayout()
            PlanPanel2.SuspendLayout()
            ' ZoomLevel is rebuilt from zero, so a shorter new range also shrinks the chart width.
            ZoomLevel = 0
            ' Only the first TopLineIndex pooled lines were used on the last pass, so only those
            ' need hiding before the counter is reset.
            For lineIndex As Integer = 0 To TopLineIndex - 1
                HiddenLines(lineIndex).Visible = False
            Next
            TopLineIndex = 0
            ' Removing every control from PlanPanel2 is why the day lines below are re-added with
            ' a Contains check, and why BuildTimelinePanel re-adds ChartArea.
            PlanPanel2.Controls.Clear()
            For labelIndex As Integer = 0 To DummyCount - 1
                DummyLabels(labelIndex).Visible = False
            Next
            DummyCount = 0
            ' PeriodEnd is used as the first date drawn; it is also the origin of every x offset.
            Dim currentDate As Date = PeriodEnd
            Dim lastDate As Date = SelectedDate
            ' The scale runs past SelectedDate by 182 days (Monat), 12 months (Quartal) or 90 days
            ' (Woche), so there is room to scroll beyond the range. That extended end is stored in
            ' PeriodStart.
            Select Case _viewMode
                Case DatabaseUpdater.SelectionKind.Monat
                    lastDate = lastDate.AddDays(182)
                Case DatabaseUpdater.SelectionKind.Quartal
                    lastDate = lastDate.AddMonths(12)
                Case DatabaseUpdater.SelectionKind.Woche
                    lastDate = lastDate.AddDays(90)
            End Select
            PeriodStart = lastDate
            Do While currentDate <= lastDate
                ' Decides where day marks go: Mondays in Monat mode, the 1st of each month in
                ' Quartal mode, and every day otherwise.
                Select Case _viewMode
                    Case DatabaseUpdater.SelectionKind.Monat
                        If currentDate.DayOfWeek = DayOfWeek.Monday Then
                            dayTick = True
                        End If
                    Case DatabaseUpdater.SelectionKind.Quartal
                        If currentDate.Day = 1 Then
                            dayTick = True
                        End If
                    Case Else
                        dayTick = True
                End Select
                ' A month mark is due on the 1st of any month, and a year mark is due on 1
                ' January, so 1 January gets both.
                If currentDate.Day = 1 Then
                    monthTick = True
                    If currentDate.Month = 1 Then
                        yearTick = True
                    End If
                End If
                ' Converts the date to x: days since PeriodEnd times the per-day width, shifted by
                ' the scroll offset. AutoScrollPosition.X is zero or negative once scrolled. For
                ' example, in Monat mode, unscrolled, a date 10 days in lands at x = 20.
                position = clsSigePlanTools.DatumDifferenzTage(PeriodEnd, currentDate)
                position = position * ActiveRowIndex
                position = position + PlanPanel2.AutoScrollPosition.X
                ' Start and end are equal, so each width of lineEnd - position + 1 comes to 1
                ' pixel: every mark is a vertical line.
                Dim lineStart As Integer = position
                Dim lineEnd As Integer = position
                If monthTick Then
                    monthTick = False
                    ' The month mark spans the middle third of the header; with a 60-pixel header
                    ' that is y 20 to 40.
                    Dim lineTop As Integer = TimelineHeaderPanel2.Height * (1 / 3)
                    Dim lineBottom As Integer = TimelineHeaderPanel2.Height * (2 / 3)

                    ' The pool grows only when the next index would run past it; earlier controls
                    ' are reused.
                    If TopLineIndex >= HiddenLines.Count Then AddLinePool()
                    HiddenLines(TopLineIndex).Visible = True
                    ' A pooled control may already belong to the panel from an earlier pass, so it
                    ' is added only once.
                    If Not TimelineHeaderPanel2.Controls.Contains(HiddenLines(TopLineIndex)) Then TimelineHeaderPanel2.Controls.Add(HiddenLines(TopLineIndex))
                    HiddenLines(TopLineIndex).Color = Color.Black
                    HiddenLines(TopLineIndex).BackColor = Color.Black
                    HiddenLines(TopLineIndex).ForeColor = Color.Black
                    HiddenLines(TopLineIndex).Wertegeben(position, lineTop, lineEnd - position + 1, lineBottom - lineTop)
                    TopLineIndex += 1

                    If DummyCount >= DummyLabels.Count Then AddLabelPool()
                    clsSigePlanTools.CopyLabel(MonthLabel2, DummyLabels(DummyCount))
                    If Not TimelineHeaderPanel2.Controls.Contains(DummyLabels(DummyCount)) Then TimelineHeaderPanel2.Controls.Add(DummyLabels(DummyCount))
                    DummyLabels(DummyCount).Top = lineTop
                    DummyLabels(DummyCount).Left = position
                    DummyLabels(DummyCount).Width = MonthLabel2.Width
                    DummyLabels(DummyCount).Height = MonthLabel2.Height
                    DummyLabels(DummyCount).Text = clsSigePlanTools.DatumMonatsname3stellig(currentDate)
                    DummyLabels(DummyCount).AutoSize = True
                    DummyLabels(DummyCount).Visible = True
                    ' The width is read after AutoSize is applied. It is remembered for Quartal
                    ' mode, where day captions are empty and the month label sets the reach of
                    ' ZoomLevel.
                    monthLabelWidth = DummyLabels(DummyCount).Width


                    DummyCount += 1


                End If
                ' The year mark uses the top third of the header and shows the four-digit year.
                If yearTick Then
                    yearTick = False
                    Dim lineTop As Integer = 0
                    Dim lineBottom As Integer = TimelineHeaderPanel2.Height * (1 / 3)

                    If TopLineIndex >= HiddenLines.Count Then AddLinePool()
                    HiddenLines(TopLineIndex).Visible = True
                    If Not TimelineHeaderPanel2.Controls.Contains(HiddenLines(TopLineIndex)) Then TimelineHeaderPanel2.Controls.Add(HiddenLines(TopLineIndex))
                    HiddenLines(TopLineIndex).Color = Color.Black
                    HiddenLines(TopLineIndex).BackColor = Color.Black
                    HiddenLines(TopLineIndex).ForeColor = Color.Black
                    HiddenLines(TopLineIndex).Wertegeben(position, lineTop, lineEnd - position + 1, lineBottom - lineTop)
                    TopLineIndex += 1


                    If DummyCount >= DummyLabels.Count Then AddLabelPool()
                    clsSigePlanTools.CopyLabel(MonthLabel2, DummyLabels(DummyCount))
                    If Not TimelineHeaderPanel2.Controls.Contains(DummyLabels(DummyCount)) Then TimelineHeaderPanel2.Controls.Add(DummyLabels(DummyCount))
                    DummyLabels(DummyCount).Top = lineTop
                    DummyLabels(DummyCount).Left = position
                    DummyLabels(DummyCount).Width = MonthLabel2.Width
                    DummyLabels(DummyCount).Height = MonthLabel2.Height
                    DummyLabels(DummyCount).Text = currentDate.Year.ToString
                    DummyLabels(DummyCount).AutoSize = True
                    DummyLabels(DummyCount).Visible = True
                    ' The year label's right edge can extend the scrollable width past the last
                    ' day mark.
                    If ZoomLevel < DummyLabels(DummyCount).Left + DummyLabels(DummyCount).Width Then
                        ZoomLevel = DummyLabels(DummyCount).Left + DummyLabels(DummyCount).Width
                    End If

                    DummyCount += 1
                End If
                ' Day lines reach from the top of the chart down to 19 pixels below the last
                ' entry's label top, or 19 pixels when there are no entries.
                If dayTick = True Then
                    dayTick = False
                    Dim lineTop As Integer = 0
                    Dim lineBottom As Integer = 0
                    If PeriodEntries.Count = 0 Then
                        lineBottom = lineTop + 19
                    Else
                        lineBottom = lineTop + PeriodEntries(PeriodEntries.Count - 1)._label.Top + 19
                    End If

                    ' Day lines go onto PlanPanel2 and are brought to the front so they stay
                    ' visible over other chart controls.
                    If skipDayLines = False Then
                        If TopLineIndex >= HiddenLines.Count Then AddLinePool()
                        HiddenLines(TopLineIndex).Visible = True
                        If Not PlanPanel2.Controls.Contains(HiddenLines(TopLineIndex)) Then PlanPanel2.Controls.Add(HiddenLines(TopLineIndex))
                        HiddenLines(TopLineIndex).Wertegeben(position, lineTop, lineEnd - position + 1, lineBottom - lineTop)
                        HiddenLines(TopLineIndex).Color = Color.Black
                        HiddenLines(TopLineIndex).BackColor = Color.Black
                        HiddenLines(TopLineIndex).ForeColor = Color.Black
                        HiddenLines(TopLineIndex).BringToFront()
                        TopLineIndex += 1
                    End If

                    ' Day captions sit in the bottom third of the header, starting from the
                    ' ScaleLabel2 template.
                    lineTop = TimelineHeaderPanel2.Height * (2 / 3)
                    lineBottom = TimelineHeaderPanel2.Height - 3
                    If DummyCount >= DummyLabels.Count Then AddLabelPool()
                    clsSigePlanTools.CopyLabel(ScaleLabel2, DummyLabels(DummyCount))
                    If Not TimelineHeaderPanel2.Controls.Contains(DummyLabels(DummyCount)) Then TimelineHeaderPanel2.Controls.Add(DummyLabels(DummyCount))
                    DummyLabels(DummyCount).Top = lineTop
                    DummyLabels(DummyCount).Left = position
                    DummyLabels(DummyCount).AutoSize = True
                    ' The background is reset to transparent because a reused label may still be
                    ' orange-red from a weekend on an earlier pass.
                    DummyLabels(DummyCount).BackColor = Color.Transparent
                    DummyLabels(DummyCount).Visible = True
                    Dim caption As String = ""
                    Select Case _viewMode
                        Case DatabaseUpdater.SelectionKind.Monat
                            ' In Monat mode the caption is the text of the calendar-week value
                            ' from its fifth character on.
                            caption = Mid(clsSigePlanTools.DatumInKW_DIN(currentDate).ToString, 5)
                        Case DatabaseUpdater.SelectionKind.Woche
                            caption = currentDate.Day.ToString
                            If currentDate.DayOfWeek = DayOfWeek.Saturday Or
                                currentDate.DayOfWeek = DayOfWeek.Sunday Then
                                DummyLabels(DummyCount).BackColor = Color.OrangeRed
                            End If
                        Case DatabaseUpdater.SelectionKind.Quartal
                            caption = ""
                    End Select
                    DummyLabels(DummyCount).Text = caption
                    ' In Quartal mode the caption is empty, so the width of the latest month label
                    ' stands in for the caption width.
                    If _viewMode = DatabaseUpdater.SelectionKind.Quartal Then
                        If ZoomLevel < DummyLabels(DummyCount).Left + monthLabelWidth Then
                            ZoomLevel = DummyLabels(DummyCount).Left + monthLabelWidth
                        End If
                    Else
                        If ZoomLevel < DummyLabels(DummyCount).Left + DummyLabels(DummyCount).Width Then
                            ZoomLevel = DummyLabels(DummyCount).Left + DummyLabels(DummyCount).Width
                        End If
                    End If
                    DummyCount += 1
                End If
                ' The loop steps one day at a time, so every date in the range is tested for
                ' marks.
                currentDate = currentDate.AddDays(1)
            Loop
            TimelineHeaderPanel2.ResumeLayout()
            PlanPanel2.ResumeLayout()
            Dim finishTime As Date = Date.Now
            Debug.WriteLine(ResourceStrings.LookupString(186859) & finishTime.Subtract(startTime).Minutes & ResourceStrings.LookupString(137520) & finishTime.Subtract(startTime).Seconds & ResourceStrings.LookupString(137506) & finishTime.Subtract(startTime).Milliseconds & ResourceStrings.LookupString(137491))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Draws one horizontal bar under the label of each period entry. Each bar is at least
    ''' ZoomLevel - 1 wide and may widen ZoomLevel itself, so it should run after RenderTimeline.
    ''' </summary>
    Private Sub RenderActivityBars(ByVal fromDate As Date, ByVal toDate As Date)
        Try
            Dim startTime As Date = Now
            ' Bars from the previous pass are hidden and detached; LineHeight counts how many bars
            ' are in use.
            For lineIndex As Integer = 0 To LineHeight - 1
                LinesToDraw.Item(lineIndex).Visible = False
                PlanPanel2.Controls.Remove(LinesToDraw(lineIndex))
            Next
            LineHeight = 0
            For entryIndex As Integer = 0 To PeriodEntries.Count - 1
                Dim lineLeft As Integer = 0
                Dim lineTop As Integer = PeriodEntries(entryIndex)._label.Bottom
                ' The bar covers the inclusive day count times the per-day width. For example, in
                ' Woche mode with 30 days between the dates, the width is 31 × 14 = 434.
                Dim lineRight As Integer = (clsSigePlanTools.DatumDifferenzTage(fromDate, toDate) + 1) * ActiveRowIndex
                ' Short ranges are stretched to the header width: with ZoomLevel 500, a computed
                ' end of 434 becomes 499, and the bar is 500 pixels wide.
                If lineRight < ZoomLevel - 1 Then
                    lineRight = ZoomLevel - 1
                End If
                If lineRight > ZoomLevel Then
                    ZoomLevel = lineRight
                End If
                Dim lineBottom As Integer = lineTop
                ' The bar pool grows only when every existing bar is in use.
                If LineHeight >= LinesToDraw.Count Then AddBarPool()

                LinesToDraw(LineHeight).Visible = True

                If Not PlanPanel2.Controls.Contains(LinesToDraw(LineHeight)) Then PlanPanel2.Controls.Add(LinesToDraw(LineHeight))
                Dim extraHeight As Integer
                ' The top equals the bottom, so a bar's height is just this extra amount: 2 pixels
                ' for Gewerk entries and 1 for all others.
                If PeriodEntries(entryIndex).Kind = BarKind.Gewerk Then
                    extraHeight = 2
                Else
                    extraHeight = 1
                End If
                LinesToDraw(LineHeight).Wertegeben(lineLeft, lineTop, lineRight - lineLeft + 1, lineBottom - lineTop + extraHeight)
                LinesToDraw(LineHeight).Color = Color.Black
                LinesToDraw(LineHeight).BackColor = Color.Black
                LinesToDraw(LineHeight).ForeColor = Color.Black
                LinesToDraw(LineHeight).BringToFront()
                LineHeight += 1
            Next
            If Debugger.IsAttached Then
                Dim finishTime As Date = Now
                Debug.WriteLine(ResourceStrings.LookupString(186679) & finishTime.Subtract(startTime).Minutes & ResourceStrings.LookupString(137520) & finishTime.Subtract(startTime).Seconds & ResourceStrings.LookupString(137506) & finishTime.Subtract(startTime).Milliseconds & ResourceStrings.LookupString(137491))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

End Class
