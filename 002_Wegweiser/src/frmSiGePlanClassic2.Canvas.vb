' Draws and edits a plan canvas of horizontal bars, one row per Cells entry, with grid lines under
' each row, bars and milestones loaded through lorreVel.DBDaten, and mouse handling for
' rubber-band selection and bar dragging. Dates become pixels through a per-day width that depends
' on _planState.Range2: 14 for Tage, 2 for Wochen and 1 for Monate, with days counted from
' _rangeStart. A left mouse-down on the canvas starts SelectedLabel as a 1x1 rectangle,
' ResizeSelection stretches it from the stored anchor, and SelectBarsInArea selects each bar it
' overlaps and then hides it. The handlers share form fields such as CursorPosition, CurrentBlock,
' IsDragging, ActivePeriodIndex and LastClickDate, and _planState holds Entries, Markers,
' Milestones and selectedIndex. PointToRowAndDate divides by _pixelsPerDay, so SetZoomScale must
' have run first.
Imports lorreVel

Partial Public Class frmSiGePlanClassic2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enthaelt die Y Koordinate der Maus vor dem Klick
    ''' </summary>
    Dim MouseStartY As Integer

    ''' <summary>
    ''' Rebuilds the line controls in ButtonPanel: it removes the old LinieGR items, adds a top line
    ''' at y 0, then adds one line per row at the bottom edge of that row's TitleLabel. It reads
    ''' Cells(0) to Cells(_rowCount - 1), so Cells must hold at least _rowCount entries.
    ''' </summary>
    Private Sub RebuildGridLines()
        Try
            ' The old lines must leave ButtonPanel.Controls before the array is redimensioned,
            ' because the array is the only reference this method keeps to them.
            If LineGroupItems.Length > 0 Then
                Dim lastIndex As Integer = LineGroupItems.Length - 1

                For index As Integer = 0 To lastIndex
                    ButtonPanel.Controls.Remove(LineGroupItems(index))
                Next
                ReDim LineGroupItems(0)
            End If

            ' This gives _rowCount + 1 slots; the loop fills slots 0 to _rowCount - 1, and the
            ' last slot holds the top line.
            ReDim LineGroupItems(_rowCount)
            Dim topLine As New LinieGR
            LineGroupItems(_rowCount) = topLine
            Dim lineWidth As Integer
            ' The line width is the panel's preferred width with a floor of 100: 80 gives 100 and
            ' 640 gives 640.
            If 100 < ButtonPanel.PreferredSize.Width Then
                lineWidth = ButtonPanel.PreferredSize.Width
            Else
                lineWidth = 100
            End If


            ' lineWidth - 0 and 0 - 0 + 1 reduce to lineWidth and 1, the same extent form that the
            ' row lines below use.
            topLine.Wertegeben(0, 0, lineWidth - 0, 0 - 0 + 1)
            topLine.Color = Color.Black
            topLine.BackColor = Color.Black
            topLine.ForeColor = Color.Black
            topLine.Thickness = 1
            topLine.BringToFront()
            ButtonPanel.Controls.Add(topLine)

            For index As Integer = 0 To _rowCount - 1
                LineGroupItems(index) = New LinieGR
                LineGroupItems(index).Parent = ButtonPanel

                ' Bottom - Bottom cancels, so the last argument is 2 for Gewerk rows and 1 for all
                ' other rows, which sets Gewerk rows apart from the rest.
                If Cells(index).Kind2 = RowKind.Gewerk Then
                    LineGroupItems(index).Wertegeben(0, Cells(index).TitleLabel.Bottom, lineWidth - 0, Cells(index).TitleLabel.Bottom - Cells(index).TitleLabel.Bottom + 2)
                Else
                    LineGroupItems(index).Wertegeben(0, Cells(index).TitleLabel.Bottom, lineWidth - 0, Cells(index).TitleLabel.Bottom - Cells(index).TitleLabel.Bottom + 1)
                End If

                LineGroupItems(index).Color = Color.Black
                LineGroupItems(index).BackColor = Color.Black
                LineGroupItems(index).ForeColor = Color.Black
                LineGroupItems(index).BringToFront()
                ButtonPanel.Controls.Add(LineGroupItems(index))
            Next

        Catch ex As Exception
            ' Errors are reported through clsJvErr.jvErr and not rethrown, so any lines added
            ' before the failure stay in the panel.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reuses _planState.Markers as row lines of a common length. It uses selectedIndex as a
    ''' running counter from 0, sets Markers 0 to _rowCount - 2, and finalizes markers left over
    ''' from an earlier, longer pass.
    ''' </summary>
    Private Sub ResizeBarsForDates(ByVal startDate As Date, ByVal endDate As Date)
        Try
            ' previousCount keeps how many markers the previous call set, so the markers beyond
            ' the new count can be released at the end.
            Dim previousCount As Integer = _planState.selectedIndex
            _planState.selectedIndex = 0

            ' Panel2 width is raised to ZoomFactor - 1 only when it is below ZoomFactor.
            If _planState.Panel2.Width < ZoomFactor Then
                _planState.Panel2.Width = ZoomFactor - 1
            End If

            For rowIndex As Integer = 0 To _rowCount - 2
                Dim lineStartX As Integer = 0

                Dim lineStartY As Integer = Cells(rowIndex).TitleLabel.Bottom


                ' The length is (day difference + 1) times the day width. If DatumDifferenzTage
                ' returns 9 at 14 pixels per day, lineEndX is 140, and the next check raises it to
                ' ZoomFactor - 1 when it is shorter.
                Dim lineEndX As Integer = (clsSigePlanTools.DatumDifferenzTage(startDate, endDate) + 1) * _pixelsPerDay

                If lineEndX < ZoomFactor - 1 Then
                    lineEndX = ZoomFactor - 1
                End If


                Dim lineEndY As Integer = lineStartY

                ' Inside this loop selectedIndex always equals rowIndex, because it starts at 0
                ' and grows once per pass. Gewerk rows get extent 2 and the others get 1, as in
                ' RebuildGridLines.
                If Cells(_planState.selectedIndex).Kind2 = RowKind.Gewerk Then
                    _planState.Markers(_planState.selectedIndex).Wertegeben(lineStartX, lineStartY, lineEndX - lineStartX, lineEndY - lineStartY + 2)
                Else
                    _planState.Markers(_planState.selectedIndex).Wertegeben(lineStartX, lineStartY, lineEndX - lineStartX, lineEndY - lineStartY + 1)
                End If


                _planState.Markers(_planState.selectedIndex).Color = Color.Black
                _planState.Markers(_planState.selectedIndex).BackColor = Color.Black
                _planState.Markers(_planState.selectedIndex).ForeColor = Color.Black
                _planState.Markers(_planState.selectedIndex).BringToFront()
                _planState.selectedIndex += 1
            Next

            ' Example: 12 markers last time and _rowCount 8 now. The loop sets markers 0 to 6 and
            ' leaves selectedIndex at 7, so markers 11 down to 7 get MeinFinalize.
            If _planState.selectedIndex < previousCount Then
                While previousCount > _planState.selectedIndex
                    previousCount -= 1
                    _planState.Markers(previousCount).MeinFinalize()
                End While
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Bestimmt die Tagbreite
    ''' </summary>
    Private Sub SetZoomScale()
        ' Any other zoom kind throws here without a local catch, so the caller receives the
        ' exception. PositionBar repeats the 14, 2 and 1 values, so both places must change
        ' together.
        Dim zoomKind As DatabaseUpdater.SelectionKind = _planState.Range2

        Select Case zoomKind
            Case DatabaseUpdater.SelectionKind.Tage
                _pixelsPerDay = 14
            Case DatabaseUpdater.SelectionKind.Wochen
                _pixelsPerDay = 2
            Case DatabaseUpdater.SelectionKind.Monate
                _pixelsPerDay = 1
            Case Else
                Throw New Exception(ResourceStrings.LookupString(75102))
        End Select
    End Sub

    ''' <summary>
    ''' Tritt beim Klicken auf irgendeine Fl&#228;che des Planes ein
    ''' </summary>
    Private Sub OnCanvasMouseDown(ByVal sender As Object, ByVal e As EventArgs)
        ' Below EditLevel 2 a click does nothing. Otherwise it records the screen cursor, resolves
        ' the row and date into ActivePeriodIndex and LastClickDate, and sets CursorPosition to -1
        ' so no bar counts as clicked.
        Try
            If EditLevel < 2 Then Exit Sub
            ' The implicit conversion assumes the event carries MouseEventArgs. Any other argument
            ' type throws and lands in the catch.
            Dim mouseArgs As MouseEventArgs = e
            IsDragging = False

            CurrentBlock = Nothing

            CursorX = Cursor.Position.X
            CursorY = Cursor.Position.Y
            PointToRowAndDate(CursorX, CursorY, ActivePeriodIndex, LastClickDate)
            CursorPosition = -1
            ClearSelection()


            Me.Focus()

            ' Only the left button starts a rubber band. BlinkCounter and MouseStartY keep the
            ' anchor in the sender's client coordinates, and ResizeSelection measures from that
            ' anchor.
            If mouseArgs.Button = Windows.Forms.MouseButtons.Left Then
                SelectedLabel.Visible = True
                SelectedLabel.Location = New Point(mouseArgs.X, mouseArgs.Y)
                SelectedLabel.Height = 1
                SelectedLabel.Width = 1

                BlinkCounter = mouseArgs.X
                MouseStartY = mouseArgs.Y
                SelectedLabel.BringToFront()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the rectangle's width and height positive when the mouse moves above or left of the
    ''' anchor, by moving the label's location to the mouse edge. Example: with anchor (50, 40) and
    ''' the mouse at (30, 60), the height becomes 20 and the X location becomes 30 with width 20.
    ''' </summary>
    Private Sub ResizeSelection(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If EditLevel < 2 Then Exit Sub
            If SelectedLabel.Visible Then
                If e.Button = Windows.Forms.MouseButtons.Left Then 'links
                    If e.Y > MouseStartY Then
                        SelectedLabel.Height = e.Y - MouseStartY
                    Else
                        SelectedLabel.Location = New Point(SelectedLabel.Location.X, e.Y)
                        SelectedLabel.Height = MouseStartY - e.Y
                    End If


                    If e.X > BlinkCounter Then
                        SelectedLabel.Width = e.X - BlinkCounter
                    Else
                        SelectedLabel.Location = New Point(e.X, SelectedLabel.Location.Y)
                        SelectedLabel.Width = BlinkCounter - e.X
                    End If
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a selection drag. It focuses ScrollPanel before the EditLevel check, so focus
    ''' moves even when editing is not allowed.
    ''' </summary>
    Private Sub SelectBarsInArea(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ScrollPanel.Focus()
            If EditLevel < 2 Then Exit Sub

            ' AutoScrollPosition is zero or negative once the panel is scrolled, so adding it
            ' moves the rectangle into the bar labels' coordinate space.
            Dim scrollY As Integer = ScrollPanel.AutoScrollPosition.Y
            Dim scrollX As Integer = ScrollPanel.AutoScrollPosition.X


            If SelectedLabel.Visible Then

                ' The four checks skip bars lying wholly left, right, above or below the
                ' rectangle, so any overlap, including a shared edge, selects the bar. Example:
                ' selection X 100, width 50 and scrollX -20 span 80 to 130, so a bar at Left 120
                ' with width 30 is selected.
                For Each entry As BarEntry In _planState.Entries
                    If entry.BarLabel.Location.X + entry.BarLabel.Width < SelectedLabel.Location.X + scrollX Then
                        Continue For
                    End If

                    If entry.BarLabel.Location.X > SelectedLabel.Location.X + scrollX + SelectedLabel.Width Then
                        Continue For
                    End If

                    If entry.BarLabel.Location.Y + entry.BarLabel.Height < SelectedLabel.Location.Y + scrollY Then
                        Continue For
                    End If

                    If entry.BarLabel.Location.Y > SelectedLabel.Location.Y + scrollY + SelectedLabel.Height Then
                        Continue For
                    End If

                    SetBarSelected(entry, True)


                Next
            End If

            ' The rectangle is hidden on every path through this method that does not fail.
            SelectedLabel.Visible = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Ermittelt zu Maus-Position zu der gegebenen Zeit Zeile und Datum
    ''' </summary>
    ''' <param name="screenX">x-Koordinate der Maus</param>
    ''' <param name="screenY">y-Koordinate der Maus</param>
    ''' <param name="rowIndex">gibt die Zeile zurueck, auf die der momentane point geht</param>
    ''' <param name="pointDate">gibt das Datum auf das der momentane point geht</param>
    Private Sub PointToRowAndDate(ByVal screenX As Integer, ByVal screenY As Integer, ByRef rowIndex As Integer, ByRef pointDate As System.DateTime)
        ' A row matches when clientY lies in [top of row, top of next row), with tops shifted by
        ' RightPanel.DisplayRectangle.Y to allow for scrolling. The loop stops at _rowCount - 2
        ' because it reads row + 1.
        Dim screenPoint As Point = New Point(screenX, screenY)

        Try
            Dim rowHeight As Integer = RightPanel.PreferredSize.Height

            Dim clientX As Integer = _planState.Panel2.PointToClient(screenPoint).X
            Dim clientY As Integer = _planState.Panel2.PointToClient(screenPoint).Y

            Dim dayOffset As Integer

            rowIndex = -1

            For row As Integer = 0 To _rowCount - 2
                Dim rowTop As Integer = Cells(row).TitleLabel.Top + (-1 * RightPanel.DisplayRectangle.Y)

                Dim nextRowTop As Integer = Cells(row + 1).TitleLabel.Top + (-1 * RightPanel.DisplayRectangle.Y)

                If clientY < nextRowTop And clientY >= rowTop Then
                    rowIndex = row
                    Exit For
                End If

            Next

            ' A point below the last row's top, or above the first row, falls back to the last
            ' row. With _rowCount 0, rowIndex stays -1.
            If _rowCount > 0 Then
                If rowIndex = -1 Then
                    rowIndex = _rowCount - 1
                End If
            End If

            ' The division is floating point and the Integer assignment rounds to nearest, so
            ' subtracting 0.5 about rounds down. Example: clientX 30 at 14 pixels per day gives
            ' 2.14 - 0.5 = 1.64, so day offset 2.
            dayOffset = clientX / _pixelsPerDay - 0.5

            pointDate = clsSigePlanTools.DatumAddiereTage(_rangeStart, dayOffset)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Stelle alle Balken dar
    ''' </summary>
    Public Sub AlleBalkenZeichnen()
        ' Rebuilds every bar. For each Gewerk row of the plan it adds one bar per Gewerk entry,
        ' then for each activity of that Gewerk one bar per period. Each bar gets its row from
        ' FindGewerkIndex or FindIndexByNumber and its position from PositionBar.
        Try
            ClearSelection()
            ClearPlanBars()

            Dim entryData As lorreVel.DBDaten
            Dim periodData As lorreVel.DBDaten

            ' entryData and periodData are created once and reloaded through HoleDaten for each
            ' Gewerk and each activity, while gewerkData is loaded only once.
            entryData = New lorreVel.DBDaten(AppGlobals.FDB)
            periodData = New lorreVel.DBDaten(AppGlobals.FDB)

            Dim gewerkData As New lorreVel.DBDaten(AppGlobals.FDB)

            Dim loaded As Boolean


            loaded = gewerkData.HoleDaten(ResourceStrings.LookupString(35314) + PlanId.ToString,
                              True, False)

            For Each gewerkRow As DataRow In gewerkData.Tabelle.Rows


                Dim gewerkId As Integer = gewerkRow(ResourceStrings.LookupString(44659)).ToString
                Dim gewerkText As String
                ' A null text field becomes an empty caption, and a null color below becomes
                ' black.
                If gewerkRow(ResourceStrings.LookupString(9775)) Is DBNull.Value Then
                    gewerkText = ""
                Else
                    gewerkText = gewerkRow(ResourceStrings.LookupString(9775)).ToString
                End If


                entryData.HoleDaten(ResourceStrings.LookupString(75068) & gewerkId & ResourceStrings.LookupString(186647),
                        True, False)

                For Each entryRow As DataRow In entryData.Tabelle.Rows
                    Dim entryStart, entryEnd As Date
                    Dim entryId As Integer
                    Dim entryColor As Color

                    entryStart = entryRow(ResourceStrings.LookupString(44623))
                    entryEnd = entryRow(ResourceStrings.LookupString(44981))
                    entryId = entryRow(ResourceStrings.LookupString(44974)).ToString

                    If entryRow(ResourceStrings.LookupString(44967)) Is DBNull.Value Then
                        entryColor = Color.Black
                    Else
                        entryColor = clsSigePlanTools.UIntegerToColor(entryRow(ResourceStrings.LookupString(44967)).ToString)
                    End If


                    ' Gewerk bars set GewerkEntryId to the entry id and ActivityEntryId to -1, and
                    ' period bars do the opposite. Code handling a bar can use these two ids to
                    ' tell the kinds apart.
                    _planState.Entries.Add(New BarEntry)
                    With _planState.Entries(_planState.Entries.Count - 1)
                        .PredecessorIds = New List(Of Integer)
                        .SuccessorIds = New List(Of Integer)

                        .StartDate = entryStart
                        .OriginalStart = entryStart

                        .EndDate = entryEnd
                        .OriginalEnd = entryEnd

                        .EntryId = entryId
                        .BarColor = entryColor

                        .BarLabel = New LabelMitBorderColor(ScrollPanel)
                        .GewerkEntryId = entryId
                        .ActivityEntryId = -1

                        .Caption = gewerkText

                        .BarLabel.ContextMenuStrip = ItemContextMenu

                        ' FooterLabel2 is passed as the template label, with OnBarMouseDown passed
                        ' along for the new bar.
                        clsSigePlanTools.CopyLabel(FooterLabel2, .BarLabel, AddressOf OnBarMouseDown)
                        .BarLabel.BorderColor = Color.White


                        .BarLabel.BackColor = .BarColor

                        ' MouseUp goes to HandleBarClick and DoubleClick goes to HandleBarMouseUp,
                        ' so the names do not match their events.
                        AddHandler .BarLabel.MouseUp, AddressOf HandleBarClick
                        AddHandler .BarLabel.MouseMove, AddressOf HandleBarMouseMove
                        AddHandler .BarLabel.MouseLeave, AddressOf ClearHoverInfo
                        AddHandler .BarLabel.DoubleClick, AddressOf HandleBarMouseUp


                        Dim gewerkRowIndex As Integer = FindGewerkIndex(gewerkId)

                        ' An unknown Gewerk id throws. The outer catch then ends the whole load,
                        ' and bars already created are kept.
                        If gewerkRowIndex = -1 Then
                            Throw New Exception(ResourceStrings.LookupString(186627) & gewerkId)
                        End If

                        .ZeileNr = gewerkRowIndex

                        ' Gewerk bars grow by 3 / UiScale pixels, rounded by CInt, so UiScale 1.5
                        ' adds 2. Period bars below shrink by 1 / UiScale.
                        .BarLabel.Height += CInt(3 / DatabaseUpdater.UiScale)

                        .BarLabel.Top = Cells(gewerkRowIndex).TitleLabel.Top + 1

                        PositionBar(.BarLabel, _rangeStart, .StartDate, .EndDate)

                    End With


                Next


                Dim activityData As lorreVel.DBDaten
                activityData = New lorreVel.DBDaten(AppGlobals.FDB)
                activityData.HoleDaten(ResourceStrings.LookupString(186728) + gewerkId.ToString,
                        True, False)

                For Each activityRow As DataRow In activityData.Tabelle.Rows
                    Dim activityNumber As Integer
                    Dim textNumber As Integer
                    Dim activityId As Integer
                    Dim activityText As String

                    ' Null activity number, text number or id fields become 0.
                    If activityRow(ResourceStrings.LookupString(40922)) Is DBNull.Value Then
                        activityNumber = 0
                    Else
                        activityNumber = activityRow(ResourceStrings.LookupString(40922)).ToString
                    End If

                    If activityRow(ResourceStrings.LookupString(37965)) Is DBNull.Value Then
                        textNumber = 0
                    Else
                        textNumber = activityRow(ResourceStrings.LookupString(37965)).ToString
                    End If

                    If activityRow(ResourceStrings.LookupString(60524)) Is DBNull.Value Then
                        activityId = 0
                    Else
                        activityId = activityRow(ResourceStrings.LookupString(60524)).ToString
                    End If

                    activityText = GetEntryText(textNumber, 2)

                    periodData.HoleDaten(ResourceStrings.LookupString(192441) + activityId.ToString +
                            ResourceStrings.LookupString(188095),
                            True, False)

                    For Each periodRow As DataRow In periodData.Tabelle.Rows
                        Dim periodStart, periodEnd As Date
                        Dim periodId As Integer
                        Dim periodColor As Color
                        periodStart = periodRow(ResourceStrings.LookupString(40437))
                        periodEnd = periodRow(ResourceStrings.LookupString(40442))
                        periodId = periodRow(ResourceStrings.LookupString(70016)).ToString
                        If periodRow(ResourceStrings.LookupString(40417)) Is DBNull.Value Then
                            periodColor = Color.Black
                        Else
                            periodColor = clsSigePlanTools.UIntegerToColor(periodRow(ResourceStrings.LookupString(40417)))
                        End If


                        _planState.Entries.Add(New BarEntry)
                        With _planState.Entries(_planState.Entries.Count - 1)

                            .PredecessorIds = New List(Of Integer)
                            .SuccessorIds = New List(Of Integer)

                            .StartDate = periodStart
                            .OriginalStart = periodStart
                            .EndDate = periodEnd
                            .OriginalEnd = periodEnd
                            .EntryId = periodId
                            .BarColor = periodColor
                            .BarLabel = New LabelMitBorderColor(ScrollPanel)
                            .BarLabel.ContextMenuStrip = ItemContextMenu
                            .GewerkEntryId = -1
                            .ActivityEntryId = periodId
                            .Caption = activityText


                            Dim activityRowIndex As Integer = FindIndexByNumber(activityId)

                            ' As with Gewerk bars, an activity id with no matching row aborts the
                            ' rest of the load.
                            If activityRowIndex = -1 Then
                                Throw New Exception(ResourceStrings.LookupString(188074) & activityId)
                            End If

                            .ZeileNr = activityRowIndex
                            clsSigePlanTools.CopyLabel(FooterLabel2, .BarLabel, AddressOf OnBarMouseDown)

                            .BarLabel.BorderColor = Color.White


                            .BarLabel.BackColor = .BarColor
                            AddHandler .BarLabel.MouseUp, AddressOf HandleBarClick
                            AddHandler .BarLabel.MouseMove, AddressOf HandleBarMouseMove
                            AddHandler .BarLabel.MouseLeave, AddressOf ClearHoverInfo
                            AddHandler .BarLabel.DoubleClick, AddressOf HandleBarMouseUp


                            .BarLabel.Height -= CInt(1 / DatabaseUpdater.UiScale)

                            .BarLabel.Top = Cells(activityRowIndex).TitleLabel.Top + 1

                            PositionBar(.BarLabel, _rangeStart, .StartDate, .EndDate)

                        End With
                    Next
                Next


            Next


            ' Records each bar's left edge and width after positioning. OnBarMouseDown refreshes
            ' the same baseline again before a drag.
            With _planState
                For index As Integer = 0 To _planState.Entries.Count - 1
                    .Entries(index).OriginalLeft = .Entries(index).BarLabel.Left
                    .Entries(index).OriginalWidth = .Entries(index).BarLabel.Width
                Next
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Laedt die Meilensteine aus der Datenbank
    ''' </summary>
    Private Sub ReloadBars()
        ' The query runs before the old milestones are removed, so if it fails, the existing
        ' milestones stay on the canvas.
        Try
            Dim milestoneData As New lorreVel.DBDaten(AppGlobals.FDB)
            milestoneData.HoleDaten(ResourceStrings.LookupString(427440), True, False)

            ' MarkerLabel, CaptionLabel, DateLabel and MarkerLine all belong to ScrollPanel and
            ' must be removed before the list is cleared, or they would stay on screen with no
            ' entry in the list.
            For Each milestone As BarGroup In _planState.Milestones
                ScrollPanel.Controls.Remove(milestone.MarkerLabel)
                ScrollPanel.Controls.Remove(milestone.CaptionLabel)
                ScrollPanel.Controls.Remove(milestone.DateLabel)
                ScrollPanel.Controls.Remove(milestone.MarkerLine)
            Next
            _planState.Milestones.Clear()

            For Each milestoneRow As DataRow In milestoneData.Tabelle.Rows
                Dim milestoneText As String = ""
                If Not milestoneRow(ResourceStrings.LookupString(37628)) Is DBNull.Value Then milestoneText = milestoneRow(ResourceStrings.LookupString(37628)).ToString
                ' DBNull.ToString gives an empty string, so a null in these three fields reaches
                ' AddMilestone as "" without an error.
                AddMilestone(milestoneRow(ResourceStrings.LookupString(94298)).ToString, milestoneRow(ResourceStrings.LookupString(94282)).ToString, milestoneText, milestoneRow(ResourceStrings.LookupString(427414)).ToString)
            Next


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Passt den Balken an das Fenster an
    ''' </summary>
    Private Sub PositionBar(ByVal bar As LabelMitBorderColor, ByVal displayStart As System.DateTime, ByVal startDate As System.DateTime, ByVal endDate As System.DateTime)
        ' Uses calendar days and ignores times. The offset is the number of whole days from
        ' displayStart to startDate, and the duration counts both end days. Example at Tage zoom:
        ' a start 3 days after displayStart and an end 1 day after the start give barStartX 42,
        ' barEndX 69 and a width of 28.
        Try
            Dim startDay As Date = startDate.Date

            Dim offsetSpan As New TimeSpan
            offsetSpan = startDay.Subtract(displayStart.Date)

            Dim offsetDays As Integer = offsetSpan.Days

            Dim endDay As Date = endDate.Date

            Dim durationSpan As New TimeSpan
            durationSpan = endDay.Subtract(startDate.Date)

            ' An end date earlier than the start makes durationDays 0 or less, so the computed
            ' width is 0 or negative.
            Dim durationDays As Integer = durationSpan.Days + 1

            Dim barStartX As Integer
            Dim barEndX As Integer

            Dim zoomKind As DatabaseUpdater.SelectionKind = _planState.Range2

            Select Case zoomKind
                Case DatabaseUpdater.SelectionKind.Tage
                    barStartX = offsetDays * 14
                    barEndX = barStartX + durationDays * 14 - 1
                Case DatabaseUpdater.SelectionKind.Wochen
                    barStartX = offsetDays * 2
                    barEndX = barStartX + durationDays * 2 - 1
                Case DatabaseUpdater.SelectionKind.Monate
                    barStartX = offsetDays * 1
                    barEndX = barStartX + durationDays * 1 - 1
                Case Else
                    Throw New Exception(ResourceStrings.LookupString(76834))

            End Select

            bar.Left = barStartX
            ' DisplayRectangle.X is zero or negative when scrolled, so the bar is placed in the
            ' scrolled view's coordinates.
            bar.Left += ScrollPanel.DisplayRectangle.X
            bar.Width = barEndX - barStartX + 1
            bar.Visible = True

            bar.BringToFront()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(427419), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Tritt beim Klicken eines Balkens ein und bereitet das Verschieben vor
    ''' </summary>
    Private Sub OnBarMouseDown(ByVal sender As Object, ByVal e As EventArgs)
        ' Finds the entry whose BarLabel raised the event and makes it the current bar through
        ' CursorPosition. A right click stops after the row and date lookup, leaving the drag
        ' state alone for the context menu.
        Try
            If EditLevel < 2 Then Exit Sub
            IsDragging = False
            CurrentBlock = Nothing
            Dim clickedLabel As LabelMitBorderColor = sender
            Dim found As Boolean = False

            For index As Integer = 0 To _planState.Entries.Count - 1
                With _planState.Entries(index)
                    If .BarLabel Is clickedLabel Then
                        found = True
                        CursorX = Cursor.Position.X
                        CursorY = Cursor.Position.Y

                        Dim clickX As Integer = .BarLabel.PointToClient(Cursor.Position).X
                        Dim clickY As Integer = .BarLabel.PointToClient(Cursor.Position).Y
                        PointToRowAndDate(CursorX, CursorY, ActivePeriodIndex, LastClickDate)
                        CursorPosition = index

                        ' MouseButtons here is the set of buttons held down now, not the button of
                        ' the event.
                        If (MouseButtons And Windows.Forms.MouseButtons.Right) = Windows.Forms.MouseButtons.Right Then
                            Exit For
                        End If

                        IsLoadingData = True
                        Debug.Print(ResourceStrings.LookupString(427493))
                        _planState.Entries(CursorPosition).OriginalLeft = _planState.Entries(CursorPosition).BarLabel.Left
                        _planState.Entries(CursorPosition).OriginalWidth = _planState.Entries(CursorPosition).BarLabel.Width



                        ' Clicks within 3 pixels of either edge resize the bar, and other clicks
                        ' move it. Example: with a width of 60, clickX 1 gives Links, clickX 58
                        ' gives Rechts because 60 - 58 is 2, and clickX 30 gives Verschieben.
                        If Math.Abs(clickX) < 3 Then
                            CurrentSelection = BarDragMode.Links
                        ElseIf Math.Abs(.BarLabel.Width - clickX) < 3 Then
                            CurrentSelection = BarDragMode.Rechts
                        Else
                            CurrentSelection = BarDragMode.Verschieben
                        End If

                        ' IsInitialized tells later drag handling whether the clicked entry is
                        ' already in PendingItems.
                        If PendingItems.Count > 0 And PendingItems.Contains(_planState.Entries(CursorPosition)) Then
                            IsInitialized = True
                        Else
                            IsInitialized = False
                        End If


                    End If

                End With


                If found Then Exit For
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Tritt beim Klicken eines Meilensteins ein
    ''' </summary>
    Private Sub SelectBarFromLabel(ByVal sender As Object, ByVal e As EventArgs)
        ' Unlike bar clicks, a milestone click sets IsDragging to True and CurrentBlock to the
        ' milestone, after the EditLevel check. Only a held left button also selects it through
        ' SetSegmentSelected, and the search stops at the first MarkerLabel match.
        Try
            Dim clickedLabel As LabelMitBorderColor
            clickedLabel = sender


            If EditLevel < 2 Then Exit Sub

            For Each milestone As BarGroup In _planState.Milestones
                If milestone.MarkerLabel Is clickedLabel Then


                    IsDragging = True
                    CurrentBlock = milestone

                    If (MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
                        SetSegmentSelected(milestone)
                    End If

                    Exit For


                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
