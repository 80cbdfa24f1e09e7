' Builds and redraws the horizontal bar chart of this form, where each activity row holds bars
' loaded from the database, laid out against a day-based calendar header. Balkeneinlesen loads the
' bars and writes the overall date range into LabelCurrentRange. DrawCalendarGrid reads that text
' back to choose RangeStart and RangeEnd, then draws month, year and tick marks.
' BuildTimelineHeader or RefreshChart then sizes the title strip, draws row dividers and places
' each bar through PositionBar. Reusable controls sit in ScaleLines, GridLines, LabelList and
' HeaderLines. The counters DragStartY, ViewWidth, ViewHeight and ViewOffset record how many are
' in use, and DragStartX records their capacity, which ExpandGridCapacity grows.
Imports lorreVel.clsJvErr

Partial Public Class frmSigeSeldarioAlternative
    Inherits Form

#Region "Balken einlesen"


    ''' <summary>
    ''' Rebuilds the bar list of every row from the database, one query per row keyed by its rowId,
    ''' and tracks the earliest start and latest end seen. Bars are created hidden and get no
    ''' horizontal position here; PositionBar places and shows them later. Errors are reported
    ''' through jvErr rather than raised.
    ''' </summary>
    Public Sub Balkeneinlesen()
        Try
            Dim dbzugriff As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim startdatum, enddatum As Date
            ' Start at the largest possible date and end at the smallest, so the first bar read
            ' replaces both; if no bar is read, startdatum stays MaxValue and the range text is
            ' cleared below.
            startdatum = System.DateTime.MaxValue
            enddatum = System.DateTime.MinValue
            Dim startget As Date
            Dim endget As Date
            ' ResetBars runs before any entries are added to the rows.
            ResetBars()

            For Each de In Groups

                dbzugriff.HoleDaten(ResourceStrings.LookupString(37063) & de.rowId.ToString, False, False)

                For Each zeile As DataRow In dbzugriff.Tabelle.Rows
                    Dim lt As New GanttBar
                    ' Row numbers are shown 1-based in numberLabel (see CreateActivityRow), so
                    ' subtracting 1 gives the zero-based row index; a non-numeric label text would
                    ' throw and end the whole load in the catch.
                    lt.rowIndex = Integer.Parse(de.numberLabel.Text) - 1
                    ' Time of day is dropped so that bar positions depend only on whole-day
                    ' differences.
                    lt.startDate = CDate(zeile.Item(ResourceStrings.LookupString(36882))).Date
                    lt.endDate = CDate(zeile.Item(ResourceStrings.LookupString(36870))).Date
                    lt.dbId = CInt(zeile.Item(ResourceStrings.LookupString(36977)).ToString)
                    ' A null colour column falls back to black; otherwise the stored unsigned
                    ' integer is converted to a Color.
                    If zeile.Item(ResourceStrings.LookupString(36876)) Is DBNull.Value Then
                        lt.color = Color.Black
                    Else
                        lt.color = clsSigePlanTools.UIntegerToColor(CUInt(zeile.Item(ResourceStrings.LookupString(36876)).ToString))
                    End If
                    ' The display dates start equal to the stored dates.
                    lt.displayStartDate = lt.startDate
                    lt.displayEndDate = lt.endDate
                    If lt.startDate < startdatum Then startdatum = lt.startDate
                    If lt.endDate > enddatum Then enddatum = lt.endDate
                    ' Each bar label copies its look and mouse-down handler from the hidden
                    ' template LabelDummyBar and is named from its database id.
                    lt.label = New LabelMitBorderColor(PanelTimeline)
                    clsSigePlanTools.CopyLabel(LabelDummyBar, lt.label, AddressOf OnBarMouseDown)
                    lt.label.BorderColor = Color.White
                    lt.label.BackColor = lt.color
                    lt.label.Name = ResourceStrings.LookupString(75023) & CStr(lt.dbId)
                    AddHandler lt.label.MouseUp, AddressOf OnBarMouseUp
                    AddHandler lt.label.MouseMove, AddressOf OnBarMouseMove
                    AddHandler lt.label.MouseLeave, AddressOf HideDragLabel
                    lt.label.ContextMenuStrip = ItemMenu
                    ' The bar's vertical position follows the row's combo box, 4 pixels below its
                    ' top.
                    lt.label.Top = de.headerLabel.Top + 4
                    lt.label.Visible = False

                    de.entries.Add(lt)

                Next
            Next
            ' When EnableCheck is ticked, the overall duration fetched for ConstructionId can
            ' widen the range past the bars that were read.
            If EnableCheck.Checked = True Then
                clsSigePlanTools.AlternativSigeGesamtDauerholen(ConstructionId, True, startget, endget)
                If startget < startdatum Then startdatum = startget
                If endget > enddatum Then enddatum = endget
            End If
            ' The range text written here is parsed again by DrawCalendarGrid; an empty text is
            ' shorter than 16 characters, so it makes DrawCalendarGrid fall back to a 100-day
            ' range from now.
            If startdatum < System.DateTime.MaxValue Then
                LabelCurrentRange.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(startdatum) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(enddatum)
            Else
                LabelCurrentRange.Text = ""
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region
#Region "sonstige Objekte gezeichnet"
    ''' <summary>
    ''' Sets a bar label's left edge and width from its dates relative to bezugsdatum, using fixed
    ''' pixels per day for each scale: 14 for Tag, 2 for Woche, 1 for Monat. Example for Tag: a bar
    ''' starting 3 days after the reference and ending one day later covers 2 days, so the start is
    ''' 3*14=42, the end is 42+2*14-1=69, and the width is 69-42+1=28. A bar that starts before the
    ''' reference gets a negative left edge.
    ''' </summary>
    Private Sub PositionBar(ByVal balkendressler As GanttBar, ByVal bezugsdatum As Date)
        Try
            'die Position der Balken am Bildschirm feststellen
            Dim balkensignaldate, balkenendingsdate As Date
            Dim tagdiffstart, tagdiffende As Integer
            balkensignaldate = balkendressler.startDate.Date
            Dim tagdiff As TimeSpan = balkensignaldate.Subtract(bezugsdatum)
            Dim tagdiffint As Integer = tagdiff.Days
            balkenendingsdate = balkendressler.endDate.Date
            tagdiff = balkenendingsdate.Subtract(balkendressler.startDate.Date)
            ' The day count is inclusive, so a bar that starts and ends on the same day still
            ' covers one day.
            tagdiffende = tagdiff.Days + 1

            Select Case Costs
                Case DatabaseUpdater.SelectionKind.Tag
                    tagdiffstart = tagdiffint * 14
                    tagdiffende = tagdiffstart + tagdiffende * 14 - 1
                Case DatabaseUpdater.SelectionKind.Woche
                    tagdiffstart = tagdiffint * 2
                    tagdiffende = tagdiffstart + tagdiffende * 2 - 1
                Case DatabaseUpdater.SelectionKind.Monat
                    tagdiffstart = tagdiffint * 1
                    tagdiffende = tagdiffstart + tagdiffende * 1 - 1
                ' Any other scale value throws, which the catch below reports, and the bar is left
                ' hidden.
                Case Else
                    Throw New Exception(ResourceStrings.LookupString(76834))
            End Select
            ' DisplayRectangle.X carries the panel's current scroll offset, so the bar lines up
            ' with the scrolled timeline.
            balkendressler.label.Left = tagdiffstart + PanelTimeline.DisplayRectangle.X
            balkendressler.label.Width = tagdiffende - tagdiffstart + 1
            ' The computed left edge and width are also stored on the bar itself.
            balkendressler.labelLeft = balkendressler.label.Left
            balkendressler.labelWidth = balkendressler.label.Width
            balkendressler.label.Visible = True

            balkendressler.label.BringToFront()

        Catch ex As Exception
            jvErr(ex, True, ResourceStrings.LookupString(76903), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Adds 701 sets of reusable controls in one call: a vertical line on PanelTimeline for
    ''' ScaleLines, a hidden label on HeaderPanel for LabelList, and a line on HeaderPanel for
    ''' GridLines. The three lists grow together, and DragStartX, which DrawCalendarGrid compares
    ''' its counters against, goes up by 700.
    ''' </summary>
    Private Sub ExpandGridCapacity()
        Try
            For ll = DragStartX To DragStartX + 700
                Dim k As Label
                Dim gg As LinieGR

                gg = New LinieGR()
                ScaleLines.Add(gg)
                PanelTimeline.Controls.Add(gg)

                k = New Label()
                k.Visible = False
                HeaderPanel.Controls.Add(k)
                LabelList.Add(k)

                gg = New LinieGR()
                HeaderPanel.Controls.Add(gg)
                GridLines.Add(gg)

            Next
            DragStartX += 700

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Creates the controls for a new activity row by copying hidden template controls, and stacks
    ''' the row below the last row already in Groups. The caller adds the row to Groups afterwards,
    ''' so Groups.Count here is the number of earlier rows. The first row starts at top 0, or 1 for
    ''' the labels; each later row starts _rowHeight below the previous combo box's top.
    ''' </summary>
    Private Sub CreateActivityRow(ByRef e As ActivityRow)

        Try

            e = New ActivityRow
            e.entries = New List(Of GanttBar)
            e.numberLabel = New Label()
            clsSigePlanTools.CopyLabel(ValueLabel, e.numberLabel)
            If Groups.Count = 0 Then
                e.numberLabel.Top = 1
            Else
                e.numberLabel.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight + 1
            End If
            ' The 1-based row number shown here is what Balkeneinlesen turns back into a
            ' zero-based rowIndex.
            e.numberLabel.Text = (Groups.Count + 1).ToString
            e.headerLabel = New ComboBox
            clsSigePlanTools.CopyComboBox(ProfileCombo, e.headerLabel, HintTip)
            If Groups.Count = 0 Then
                e.headerLabel.Top = 0
            Else
                e.headerLabel.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
            End If
            e.headerLabel.Name = ResourceStrings.LookupString(75016)
            ' The copied combo box starts with no items; its list is filled through the DropDown
            ' handler wired below.
            e.headerLabel.Items.Clear()
            e.headerLabel.DropDownStyle = ComboBoxStyle.DropDown
            e.deleteButton = New Button
            clsSigePlanTools.CopyButton(ResetButton, e.deleteButton, AddressOf OnDeleteRowClicked)
            If Groups.Count = 0 Then
                e.deleteButton.Top = 0
            Else
                e.deleteButton.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
            End If
            ' The delete, up and down buttons start disabled.
            e.deleteButton.Enabled = False
            HintTip.SetToolTip(e.deleteButton, ResourceStrings.LookupString(74870))
            e.upButton = New Button
            clsSigePlanTools.CopyButton(HelpButton, e.upButton, AddressOf OnMoveRowUpClicked)
            If Groups.Count = 0 Then
                e.upButton.Top = 0
            Else
                e.upButton.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
            End If
            e.upButton.Enabled = False
            HintTip.SetToolTip(e.upButton, ResourceStrings.LookupString(75165))
            e.downButton = New Button
            clsSigePlanTools.CopyButton(ClearButton, e.downButton, AddressOf OnMoveRowDownClicked)
            If Groups.Count = 0 Then
                e.downButton.Top = 0
            Else
                e.downButton.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
            End If
            e.downButton.Enabled = False
            HintTip.SetToolTip(e.downButton, ResourceStrings.LookupString(75165))
            e.optionPanel1 = New Label
            clsSigePlanTools.CopyLabel(CaptionOneLabel, e.optionPanel1)
            If Groups.Count = 0 Then
                e.optionPanel1.Top = 1
            Else
                e.optionPanel1.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight + 1
            End If
            e.optionPanel1.Visible = True
            ' Each option checkbox sits inside its own option label at offset (2,3), so it moves
            ' with the label when rows are stacked.
            e.ceabarbeitz = New CheckBox
            clsSigePlanTools.CopyCheckbox(ShowHiddenCheck, e.ceabarbeitz)
            AddHandler e.ceabarbeitz.Click, AddressOf OnFirstCheckClicked
            e.optionPanel1.Controls.Add(e.ceabarbeitz)
            e.ceabarbeitz.Left = 2
            e.ceabarbeitz.Top = 3
            e.ceabarbeitz.BringToFront()
            HintTip.SetToolTip(e.ceabarbeitz, ResourceStrings.LookupString(453478))
            e.optionPanel2 = New Label
            clsSigePlanTools.CopyLabel(CaptionTwoLabel, e.optionPanel2)
            If Groups.Count = 0 Then
                e.optionPanel2.Top = 1
            Else
                e.optionPanel2.Top = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight + 1
            End If
            e.optionPanel2.Visible = True

            e.checeabarbeitbei = New CheckBox
            clsSigePlanTools.CopyCheckbox(CompressCheck, e.checeabarbeitbei)
            AddHandler e.checeabarbeitbei.Click, AddressOf OnSecondCheckClicked
            e.optionPanel2.Controls.Add(e.checeabarbeitbei)
            e.checeabarbeitbei.Left = 2
            e.checeabarbeitbei.Top = 3
            e.checeabarbeitbei.BringToFront()
            HintTip.SetToolTip(e.checeabarbeitbei, ResourceStrings.LookupString(454294))

            ' The combo box handlers are attached only after all properties are set, so setting up
            ' the row does not fire TextChanged.
            AddHandler e.headerLabel.TextChanged, AddressOf HandleComboTextChanged
            AddHandler e.headerLabel.Enter, AddressOf OnComboEntered
            AddHandler e.headerLabel.Leave, AddressOf ConfigureReadOnlyCombo
            AddHandler e.headerLabel.DropDown, AddressOf LoadTradesList
            AddHandler e.headerLabel.DropDownClosed, AddressOf OnComboSelectedIndexChanged

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row through CreateActivityRow, then draws the divider above it and stretches the
    ''' vertical scale lines down to the new chart bottom.
    ''' </summary>
    Private Sub AppendRow()
        Dim minhöhennoetig As Integer
        Try
            Dim aktuell As ActivityRow
            aktuell = Nothing
            CreateActivityRow(aktuell)
            Groups.Add(aktuell)

            Dim urspflaver, rechts, oben, unten As Integer
            urspflaver = 0
            ' The first row has no divider; for later rows a 1-pixel-high black line spanning
            ' TitleLabel2's width is placed at the bottom of the previous row's combo box, and
            ' ViewOffset counts it as one more used HeaderLine.
            If Groups.Count > 1 Then
                oben = Groups(Groups.Count - 2).headerLabel.Bottom
                rechts = TitleLabel2.Width - 1
                unten = oben
                HeaderLines(ViewOffset).Wertegeben(urspflaver, oben, rechts - urspflaver + 1, unten - oben + 1)
                HeaderLines(ViewOffset).Color = Color.Black
                HeaderLines(ViewOffset).BackColor = Color.Black
                HeaderLines(ViewOffset).ForeColor = Color.Black
                HeaderLines(ViewOffset).BringToFront()

                ViewOffset += 1
            End If

            ' Only the first DragStartY scale lines are in use, so only those are resized.
            For aa = 0 To DragStartY - 1

                If ViewOffset > 0 Then
                    ' The multiplication binds before the subtraction, so this is the last
                    ' divider's top plus one row height, minus the content panel's vertical
                    ' display offset.
                    minhöhennoetig = CInt(HeaderLines(ViewOffset - 1).Top + _rowHeight - 1 * ContentPanel.DisplayRectangle.Y)
                Else
                    minhöhennoetig = _rowHeight
                End If
                ScaleLines(aa).Height = minhöhennoetig
            Next
            TitleLabel2.Height = minhöhennoetig

            ' Scrollbalkenanpassen runs after the heights change.
            Scrollbalkenanpassen()

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Sets up the title strip TitleLabel2 over the timeline, draws the calendar header, and then
    ''' draws the row dividers. DrawCalendarGrid must run first, because the width and the dividers
    ''' use the RangeStart, RangeEnd and AnchorX values it sets.
    ''' </summary>
    Private Sub BuildTimelineHeader()
        Try
            ' The three template labels used for header text are moved onto HeaderPanel.
            SizeLabel.Parent = HeaderPanel
            NameLabel.Parent = HeaderPanel
            PathLabel.Parent = HeaderPanel
            Dim woherstart, woherende, bisherigebekannteendposition As Integer

            ' TitleLabel2 is created only once and then reused on later calls.
            If TitleLabel2 Is Nothing Then
                TitleLabel2 = New LabelMitBorderColor(PanelTimeline)

                TitleLabel2.BackColor = Color.White
                TitleLabel2.BorderColor = Color.Gray
                TitleLabel2.ContextMenuStrip = ItemMenu
                TitleLabel2.Controls.Add(StatusLabel2)
                StatusLabel2.BackColor = Color.Transparent
                StatusLabel2.ForeColor = Color.Transparent
                StatusLabel2.BorderStyle = BorderStyle.FixedSingle


                StatusLabel2.Visible = False
            End If

            TitleLabel2.BringToFront()
            ' Removing before adding keeps one subscription per event however often this runs;
            ' removing a handler that is not attached does nothing.
            RemoveHandler TitleLabel2.MouseDown, AddressOf OnSelectionMouseDown
            RemoveHandler TitleLabel2.MouseMove, AddressOf OnSelectionMouseMove
            RemoveHandler TitleLabel2.MouseUp, AddressOf OnScrollUpdateSelection
            AddHandler TitleLabel2.MouseDown, AddressOf OnSelectionMouseDown
            AddHandler TitleLabel2.MouseMove, AddressOf OnSelectionMouseMove
            AddHandler TitleLabel2.MouseUp, AddressOf OnScrollUpdateSelection

            woherstart = 0
            woherende = 0

            ' The strip's height reaches the bottom of the last row, or one row height when there
            ' are no rows.
            If Groups.Count = 0 Then
                bisherigebekannteendposition = _rowHeight
            Else
                bisherigebekannteendposition = Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
            End If

            TitleLabel2.Left = woherstart
            TitleLabel2.Top = woherende
            TitleLabel2.Height = bisherigebekannteendposition
            DrawCalendarGrid(False)
            ' Inclusive day count times SnapUnit pixels; for example 101 days at a SnapUnit of 14
            ' gives a width of 1414.
            Dim posende As Integer = (clsSigePlanTools.DatumDifferenzTage(RangeStart, RangeEnd) + 1) * SnapUnit
            TitleLabel2.Width = posende
            DrawRowDividers(RangeStart, RangeEnd)

        Catch ex As Exception
            jvErr(ex, True, ResourceStrings.LookupString(454145), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes RangeStart and RangeEnd, then walks the range one day at a time, drawing year
    ''' marks in the top third of HeaderPanel, month marks in the middle third, and tick labels with
    ''' lines in the bottom third. With retla False it also redraws the full-height vertical
    ''' ScaleLines on the timeline; with True those lines are left as they are. The lists are reused
    ''' by index, and any entries left over from the previous draw are finalized or hidden at the
    ''' end.
    ''' </summary>
    Private Sub DrawCalendarGrid(ByVal retla As Boolean)
        'einzeichnen der monatslinien
        Dim bisherigeskalalinien As Integer
        Dim gesamtstart, gesamtende As Date
        Try

            Dim wochentagstartingkennzeichen As Boolean = False
            Dim jahreskennzeichendahinter As Boolean = False
            Dim monatskennzeichenstartende As Boolean = False

            ' AnchorX gathers the right edge of the widest-reaching header label, which
            ' TitleLabel2 and the row dividers later extend to cover.
            AnchorX = 0
            ' A range text shorter than 16 characters, including the empty text set by
            ' Balkeneinlesen, is treated as having no range.
            If LabelCurrentRange.Text.Length < 16 Then
                RangeStart = Now
                RangeEnd = Now.AddDays(100)
            Else
                clsSigePlanTools.GesamtddauerinDatums(LabelCurrentRange.Text, gesamtstart, gesamtende)
                ' The loaded range is padded on both sides by 2, 14 or 30 days depending on the
                ' scale; any other scale value leaves the previous range in place.
                Select Case Costs
                    Case DatabaseUpdater.SelectionKind.Tag
                        RangeStart = gesamtstart.AddDays(-2)
                        RangeEnd = gesamtende.AddDays(2)
                    Case DatabaseUpdater.SelectionKind.Woche
                        RangeStart = gesamtstart.AddDays(-14)
                        RangeEnd = gesamtende.AddDays(14)
                    Case DatabaseUpdater.SelectionKind.Monat
                        RangeStart = gesamtstart.AddDays(-30)
                        RangeEnd = gesamtende.AddDays(30)
                End Select
            End If
            PrepareTimeline()

            Dim detailanzeiger As Date = RangeStart
            Dim tagderbewegung, endtagdermonatsapplikationbasis As Integer
            Dim bisherigegitterlinien, bisherigelabel As Integer

            Dim deutlichletzterpositiondatum As Date

            deutlichletzterpositiondatum = RangeEnd

            'if retla=false then die Anzahl der Hauptlangenzeiger merken
            If retla = False Then
                bisherigeskalalinien = DragStartY
                DragStartY = 0
            End If

            ' The grid-line and label counts are also saved and reset, so each pass fills the
            ' lists from index 0.
            bisherigegitterlinien = ViewWidth
            bisherigelabel = ViewHeight
            ViewHeight = 0
            ViewWidth = 0

            While detailanzeiger <= deutlichletzterpositiondatum
                'Benötig wird einmal der Wochentag als Einordnung und auch das Datum am Kalender
                Select Case Costs
                    ' Tick marks fall on Mondays for Woche, on the 1st of the month for Monat, and
                    ' on every day for any other scale.
                    Case DatabaseUpdater.SelectionKind.Woche

                        If detailanzeiger.DayOfWeek = DayOfWeek.Monday Then wochentagstartingkennzeichen = True

                    Case DatabaseUpdater.SelectionKind.Monat

                        If detailanzeiger.Day = 1 Then wochentagstartingkennzeichen = True

                    Case Else
                        wochentagstartingkennzeichen = True
                End Select
                ' The 1st of a month sets a month mark, and 1 January also sets a year mark, so
                ' one date can produce both.
                If detailanzeiger.Day = 1 Then
                    monatskennzeichenstartende = True
                    If detailanzeiger.Month = 1 Then jahreskennzeichendahinter = True
                End If

                ' Converts the day to a pixel offset; for example a date 3 days after RangeStart
                ' at a SnapUnit of 14 sits at x=42.
                tagderbewegung = clsSigePlanTools.DatumDifferenzTage(RangeStart, detailanzeiger)
                tagderbewegung = tagderbewegung * SnapUnit
                'einzeichnen der Monatslinie

                endtagdermonatsapplikationbasis = tagderbewegung
                ' The start and end values are equal here, so every mark line is exactly 1 pixel
                ' wide.
                If monatskennzeichenstartende = True Then
                    monatskennzeichenstartende = False
                    Dim s, e As Integer
                    s = CInt(0.3333333333333333 * HeaderPanel.Height)
                    e = CInt(0.6666666666666666 * HeaderPanel.Height)
                    GridLines(ViewWidth).Wertegeben(tagderbewegung, s, endtagdermonatsapplikationbasis - tagderbewegung + 1, e - s)
                    GridLines(ViewWidth).Color = Color.Black
                    GridLines(ViewWidth).BackColor = Color.Black
                    GridLines(ViewWidth).ForeColor = Color.Black
                    ' Capacity is grown before the counter goes past DragStartX, so the next index
                    ' always exists in every list.
                    If ViewWidth + 1 > DragStartX - 1 Then ExpandGridCapacity()
                    ViewWidth += 1

                    clsSigePlanTools.CopyLabel(NameLabel, LabelList(ViewHeight))
                    LabelList(ViewHeight).Top = s
                    LabelList(ViewHeight).Left = tagderbewegung
                    LabelList(ViewHeight).Text = clsSigePlanTools.DatumMonatsname3stellig(detailanzeiger)
                    LabelList(ViewHeight).AutoSize = True
                    LabelList(ViewHeight).Visible = True
                    ' AnchorX follows the right edge of each label that reaches further, since
                    ' autosized labels can extend past the last day.
                    If AnchorX < LabelList(ViewHeight).Left + LabelList(ViewHeight).Width Then AnchorX = LabelList(ViewHeight).Left + LabelList(ViewHeight).Width
                    If ViewHeight + 1 > DragStartX - 1 Then ExpandGridCapacity()
                    ViewHeight += 1
                End If

                If jahreskennzeichendahinter = True Then
                    jahreskennzeichendahinter = False
                    Dim s, e As Integer
                    s = 0
                    e = CInt(0.3333333333333333 * HeaderPanel.Height)
                    GridLines(ViewWidth).Wertegeben(tagderbewegung, s, endtagdermonatsapplikationbasis - tagderbewegung + 1, e - s)
                    GridLines(ViewWidth).Color = Color.Black
                    GridLines(ViewWidth).BackColor = Color.Black
                    GridLines(ViewWidth).ForeColor = Color.Black
                    If ViewWidth + 1 > DragStartX - 1 Then ExpandGridCapacity()
                    ViewWidth += 1
                    clsSigePlanTools.CopyLabel(PathLabel, LabelList(ViewHeight))
                    LabelList(ViewHeight).Top = s
                    LabelList(ViewHeight).Left = tagderbewegung
                    LabelList(ViewHeight).Text = detailanzeiger.Year.ToString
                    LabelList(ViewHeight).AutoSize = True
                    LabelList(ViewHeight).Visible = True
                    If AnchorX < LabelList(ViewHeight).Left + LabelList(ViewHeight).Width Then AnchorX = LabelList(ViewHeight).Left + LabelList(ViewHeight).Width


                    If ViewHeight + 1 > DragStartX - 1 Then ExpandGridCapacity()
                    ViewHeight += 1
                End If


                If wochentagstartingkennzeichen = True Then
                    wochentagstartingkennzeichen = False
                    Dim s, e As Integer
                    'das Kennzeichen für das Wochentagende
                    s = 0
                    ' The scale line runs from the top down to the bottom of the last row, or one
                    ' row height when there are no rows.
                    If Groups.Count = 0 Then
                        e = s + _rowHeight
                    Else
                        e = s + Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
                    End If
                    If retla = False Then
                        ScaleLines(DragStartY).Wertegeben(tagderbewegung, s, endtagdermonatsapplikationbasis - tagderbewegung + 1, e - s)
                        ScaleLines(DragStartY).Color = Color.Black
                        ScaleLines(DragStartY).BackColor = Color.Black
                        ScaleLines(DragStartY).ForeColor = Color.Black
                        ScaleLines(DragStartY).BringToFront()

                        If DragStartY + 1 > DragStartX - 1 Then ExpandGridCapacity()
                        DragStartY += 1
                    End If
                    'Wochenzeiger
                    s = CInt(0.6666666666666666 * HeaderPanel.Height)
                    e = HeaderPanel.Height - 3
                    clsSigePlanTools.CopyLabel(SizeLabel, LabelList(ViewHeight))
                    LabelList(ViewHeight).Top = s
                    LabelList(ViewHeight).Left = tagderbewegung
                    LabelList(ViewHeight).AutoSize = True
                    LabelList(ViewHeight).BackColor = Color.Transparent
                    If Costs = DatabaseUpdater.SelectionKind.Woche Then
                        Dim kw As String
                        ' For Woche, the label shows the result of DatumInKW_DIN from its fifth
                        ' character on.
                        kw = Mid(clsSigePlanTools.DatumInKW_DIN(detailanzeiger).ToString, 5)
                        LabelList(ViewHeight).Text = kw
                    ElseIf Costs = DatabaseUpdater.SelectionKind.Tag Then
                        LabelList(ViewHeight).Text = detailanzeiger.Day.ToString

                        ' For Tag, weekend days get a red label background.
                        If detailanzeiger.DayOfWeek = DayOfWeek.Saturday Or detailanzeiger.DayOfWeek = DayOfWeek.Sunday Then
                            LabelList(ViewHeight).BackColor = Color.Red

                        End If
                    ElseIf Costs = DatabaseUpdater.SelectionKind.Monat Then
                        ' For Monat, the tick label stays empty, because the month name is already
                        ' shown in the middle third.
                        LabelList(ViewHeight).Text = ""
                    End If
                    LabelList(ViewHeight).Visible = True

                    If AnchorX < LabelList(ViewHeight).Left + LabelList(ViewHeight).Width Then AnchorX = LabelList(ViewHeight).Left + LabelList(ViewHeight).Width

                    If ViewHeight > DragStartX - 1 Then ExpandGridCapacity()
                    ViewHeight += 1

                    GridLines(ViewWidth).Wertegeben(tagderbewegung, s, endtagdermonatsapplikationbasis - tagderbewegung + 1, e - s)
                    GridLines(ViewWidth).Color = Color.Black
                    GridLines(ViewWidth).BackColor = Color.Black
                    GridLines(ViewWidth).ForeColor = Color.Black
                    GridLines(ViewWidth).BringToFront()

                    If ViewWidth + 1 > DragStartX - 1 Then ExpandGridCapacity()
                    ViewWidth += 1

                End If

                detailanzeiger = detailanzeiger.AddDays(1)

            End While

            'die Minimalzahl an Label oder picture gleichziehen
            If retla = False Then
                If DragStartY < bisherigeskalalinien Then
                    While bisherigeskalalinien > DragStartY
                        bisherigeskalalinien -= 1
                        ScaleLines(bisherigeskalalinien).MeinFinalize()
                    End While
                End If
            End If
            If ViewHeight < bisherigelabel Then
                ' Surplus header labels are only hidden, not finalized, so they stay in LabelList
                ' for the next pass.
                While bisherigelabel > ViewHeight

                    bisherigelabel -= 1

                    If LabelList(bisherigelabel).Parent IsNot Nothing Then LabelList(bisherigelabel).Visible = False

                End While
            End If
            If ViewWidth < bisherigegitterlinien Then
                While bisherigegitterlinien > ViewWidth
                    bisherigegitterlinien -= 1
                    GridLines(bisherigegitterlinien).MeinFinalize()
                End While
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Redraws one horizontal divider under each row except the last, spanning the inclusive day
    ''' range times SnapUnit, and never less than AnchorX-1 so labels that overhang the range are
    ''' covered. ViewOffset is reset and recounts the HeaderLines used, and any lines left over from
    ''' before are finalized.
    ''' </summary>
    Private Sub DrawRowDividers(ByVal anfangsdatingsdate As Date, ByVal endendatingsdate As Date)

        Try
            'einzeichnen der verticalen-Linie
            Dim bisherigepfeillinienstarkebreite, ganzepfeillinienbreite As Integer
            Dim hammelzahl As Integer = ViewOffset
            ViewOffset = 0

            'schauen ob die Partitionmarkierung länger als der Bewegungspfeil
            Dim bisherigepfeillinienstarkebreiteerhöht As Boolean = TitleLabel2.Width < AnchorX
            ' When header labels reach past the title strip, the strip is widened to match them.
            If bisherigepfeillinienstarkebreiteerhöht Then TitleLabel2.Width = AnchorX - 1
            For vvv = 0 To Groups.Count - 2
                bisherigepfeillinienstarkebreite = 0
                Dim oben, unten As Integer
                oben = Groups(vvv).headerLabel.Bottom
                ganzepfeillinienbreite = (clsSigePlanTools.DatumDifferenzTage(anfangsdatingsdate, endendatingsdate) + 1) * SnapUnit

                If ganzepfeillinienbreite < AnchorX - 1 Then ganzepfeillinienbreite = AnchorX - 1

                unten = oben

                ' Because the top and bottom are equal, each divider is 1 pixel high, placed at
                ' the bottom of the row's combo box.
                HeaderLines(ViewOffset).Wertegeben(bisherigepfeillinienstarkebreite, oben, ganzepfeillinienbreite - bisherigepfeillinienstarkebreite + 1, unten - oben + 1)
                HeaderLines(ViewOffset).Color = Color.Black
                HeaderLines(ViewOffset).BackColor = Color.Black
                HeaderLines(ViewOffset).ForeColor = Color.Black
                HeaderLines(ViewOffset).BringToFront()

                ViewOffset += 1
            Next
            If ViewOffset < hammelzahl Then
                While hammelzahl > ViewOffset
                    hammelzahl -= 1
                    HeaderLines(hammelzahl).MeinFinalize()
                End While
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the chart. With e False it rebuilds everything: the title strip, scale lines, row
    ''' dividers and every bar position. With e True it redraws only the calendar header and the
    ''' shared point display. The vertical scroll position is kept as a fraction of its maximum
    ''' across the redraw.
    ''' </summary>
    Private Sub RefreshChart(ByVal e As Boolean)
        Try
            Dim kw As Date
            kw = Now
            Me.Cursor = Cursors.WaitCursor
            Dim balkenbewegungszoomrelation As Double
            ' The ratio Maximum/Value is stored first. For example, Maximum 1000 with Value 250
            ' gives 4; if the new Maximum is 1200, the restored Value is 300. A Value of 0
            ' restores to the top.
            If VerticalScroll.Value > 0 Then
                balkenbewegungszoomrelation = CDbl(VerticalScroll.Maximum) / VerticalScroll.Value
            Else
                balkenbewegungszoomrelation = 0
            End If
            'den zu zeigenden bereich geringhalten
            If e = False Then
                ' The panels are hidden and their layout suspended while many controls are moved,
                ' and they are shown again at the end or in the catch.
                PanelTimeline.SuspendLayout()
                PanelTimeline.Visible = False
            End If
            HeaderPanel.SuspendLayout()
            HeaderPanel.Visible = False

            Allesnachlinks()
            Dim anzahltagegezeichnethalbier As Integer
            anzahltagegezeichnethalbier = 1
            If e = False Then
                Dim strtpoint, strtpointy, endpointy As Integer
                strtpoint = 0
                strtpointy = 0
                ' A full redraw reads the last row, so Groups must hold at least one row;
                ' otherwise the exception goes to the catch, which restores the panels.
                endpointy = strtpointy + Groups(Groups.Count - 1).headerLabel.Top + _rowHeight
                TitleLabel2.Left = strtpoint
                TitleLabel2.Top = strtpointy
                TitleLabel2.Height = endpointy
            End If

            ' The calendar is drawn before the width and the bars are set, because it recomputes
            ' RangeStart, RangeEnd and AnchorX.
            DrawCalendarGrid(e)

            If e = False Then
                Dim breite As Integer
                breite = (clsSigePlanTools.DatumDifferenzTage(RangeStart, RangeEnd) + 1) * SnapUnit
                TitleLabel2.Width = breite
                DrawRowDividers(RangeStart, RangeEnd)
            End If
            If e = False Then
                'daten positionieren
                Dim i, j As Integer
                For i = 0 To Groups.Count - 1
                    For j = 0 To Groups(i).entries.Count - 1
                        ' Every bar is placed relative to the recomputed RangeStart.
                        PositionBar(Groups(i).entries(j), RangeStart)
                    Next

                Next
            End If
            VerknPunkteLaden()
            KPunkteAnzeigen(EnableCheck.Checked)

            If e = False Then
                PanelTimeline.ResumeLayout()
                PanelTimeline.Visible = True
            End If
            HeaderPanel.ResumeLayout()
            HeaderPanel.HorizontalScroll.Visible = False
            HeaderPanel.Visible = True
            HeaderPanel.Update()

            'ende des bereichs zu zeigenden bereich geringhalten

            Scrollbalkenanpassen()

            If balkenbewegungszoomrelation = 0 Then
                VerticalScroll.Value = 0
            Else
                VerticalScroll.Value = CInt(CDbl(VerticalScroll.Maximum) / balkenbewegungszoomrelation)
            End If

            PanelTimeline.VerticalScroll.Value = VerticalScroll.Value
            ContentPanel.VerticalScroll.Value = VerticalScroll.Value

        Catch ex As Exception
            If e = False Then
                PanelTimeline.ResumeLayout()
                PanelTimeline.Visible = True
            End If
            HeaderPanel.ResumeLayout()
            HeaderPanel.Visible = True
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        ' The cursor is reset outside the Try, so it returns to normal whether or not the redraw
        ' failed.
        Me.Cursor = Cursors.Default
    End Sub

#End Region

End Class
