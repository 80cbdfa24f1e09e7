' Mouse handling for the bars and link segments of a timeline plan: clicking, dragging, resizing
' and selecting bars, then writing changed dates back to database rows. PendingItems holds the
' selected bars and PeriodItems the selected segments, and RefreshTimer is switched on when a
' selection starts and off when it empties. While IsLoadingData is set, HandleBarMouseMove sends
' the cursor offset to ApplyBarDrag, which moves or resizes the labels and computes
' NewStartDate/NewEndDate. HandleBarClick then passes the bar to CommitBarDates, which copies the
' new dates, saves them and repositions bars or restores scroll positions. When IsInitialized is
' set, drags and commits act on every selected bar, not only the one under the mouse.
Imports lorreVel

Partial Public Class frmSiGePlanClassic2
    Inherits Form

#Region "PrivateClassTimelineBehandlung-Kopie"
    Private Sub HandleBarClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer

        Try

            ' Focus moves to ScrollPanel before any other check, so it happens even when EditLevel
            ' blocks editing.
            ScrollPanel.Focus()

            If EditLevel < 2 Then Exit Sub

            Dim aGefunden As Boolean

            ' Once HandleBarMouseUp has set IsBlinkVisible, the next call here only clears the
            ' flag and returns, so that call neither commits nor changes the selection.
            If IsBlinkVisible Then
                IsBlinkVisible = False
                Exit Sub
            End If

            Dim gefMin As Date = Date.MaxValue
            Dim gefMax As Date = Date.MinValue

            Dim sXStart As Integer = TimelineScrollBar.Value
            Dim sYStart As Integer = PlanScrollBar.Value
            ' aGefunden is set only inside this branch, so a click commits dates and changes the
            ' selection only while IsLoadingData is set; otherwise it just clears the flag and
            ' brings blocks to the front.
            If IsLoadingData Then
                Dim aLabel As LabelMitBorderColor
                aLabel = DirectCast(sender, LabelMitBorderColor)

                For idx As Integer = 0 To _planState.Entries.Count - 1
                    With _planState.Entries(idx)
                        If .BarLabel Is aLabel Then
                            i = idx
                            aGefunden = True
                        End If
                    End With

                    If aGefunden Then Exit For
                Next
                If aGefunden Then
                    ' Dates are committed before the selection changes, so CommitBarDates still
                    ' sees the PendingItems that were dragged together.
                    CommitBarDates(_planState.Entries(i))
                    If Not HoverLabel Is Nothing Then
                        HoverLabel.Visible = False
                    End If
                End If

            End If

            If aGefunden Then


                ' Bit test on the modifier mask: with Ctrl held the existing selection is kept and
                ' the clicked bar is toggled, so Ctrl-clicking a selected bar deselects it.
                ' Without Ctrl the selection is cleared first, so the bar always ends up as the
                ' only selected one.
                If Not (Control.ModifierKeys And Keys.Control) = Keys.Control Then


                    ClearSelection()


                End If

                SetBarSelected(_planState.Entries(i), True)

            End If
            IsLoadingData = False

            BringBlocksToFront()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
#End Region

#Region "ObjChangeMain-Kopie"
#Region "BalkenMainchange"
    ''' <summary>
    ''' Copies NewStartDate/NewEndDate into StartDate/EndDate for each changed bar, saves them
    ''' through DBDaten, then repositions or redraws. A bar counts as changed when either its start
    ''' or its end differs.
    ''' </summary>
    Private Sub CommitBarDates(ByVal entry As BarEntry)
        Dim aGeaendert As Boolean = False
        Try
            If EditLevel < 2 Then Exit Sub

            Dim gefMin As Date = Date.MaxValue
            Dim gefMax As Date = Date.MinValue

            Dim aAlterVScroll As Integer
            Dim aAlterHScroll As Integer

            ' Scroll positions are saved before any save, because a recalculated plan range can
            ' change the scroll bars' limits and values.
            aAlterHScroll = TimelineScrollBar.Value
            aAlterVScroll = PlanScrollBar.Value

            ' With IsInitialized set, every selected bar is committed and the passed entry is not
            ' used here; otherwise only the passed entry is committed.
            If IsInitialized Then
                For idx As Integer = 0 To PendingItems.Count - 1
                    With PendingItems(idx)

                        If .StartDate <> .NewStartDate Or .EndDate <> .NewEndDate Then
                            aGeaendert = True
                            .StartDate = .NewStartDate
                            .EndDate = .NewEndDate
                            ' gefMin/gefMax collect the earliest new start and latest new end.
                            ' gefMin below Date.MaxValue later shows that at least one date was
                            ' copied.
                            If .StartDate < gefMin Then gefMin = .StartDate
                            If .EndDate > gefMax Then gefMax = .EndDate

                            Dim ldtAktivitaet As New DBDaten(AppGlobals.FDB)
                            Dim ldtKnot As New DBDaten(AppGlobals.FDB)
                            ' An ActivityId of -1 or lower means the bar stands for a node. Its
                            ' row is loaded by id, the date parts of the two columns are written
                            ' into the first row, and the row is saved with Speichern.
                            If .ActivityId > -1 Then
                                ldtAktivitaet.HoleDaten(ResourceStrings.LookupString(69964) + CStr(.ActivityId), True, False)
                                ldtAktivitaet.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = .StartDate.Date
                                ldtAktivitaet.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = .EndDate.Date
                                ldtAktivitaet.Speichern("", Nothing)
                                bRechtsAnders = True
                            Else
                                ldtKnot.HoleDaten(ResourceStrings.LookupString(135144) + CStr(.NodeId), True, False)
                                ldtKnot.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = .StartDate.Date
                                ldtKnot.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = .EndDate.Date
                                ldtKnot.Speichern("", Nothing)
                                bRechtsAnders = True
                            End If

                            ' The period dates are updated only when a single bar is selected.
                            If PendingItems.Count = 1 Then
                                Projektzeitraum_Daten_Aendern(.StartDate.Date, .EndDate.Date, .PeriodId)

                            End If
                        End If


                    End With

                Next
            Else


                With entry
                    If .StartDate <> .NewStartDate Or .EndDate <> .NewEndDate Then
                        aGeaendert = True
                        .StartDate = .NewStartDate
                        .EndDate = .NewEndDate
                        If .StartDate < gefMin Then gefMin = .StartDate
                        If .EndDate > gefMax Then gefMax = .EndDate
                        ' Unlike the multi-bar branch, a bar with neither a valid ActivityId nor a
                        ' valid NodeId gets a critical message box, and nothing is saved.
                        If .ActivityId >= 0 Then
                            Dim ldt As New DBDaten(AppGlobals.FDB)
                            ldt.HoleDaten(ResourceStrings.LookupString(69964) & .ActivityId.ToString, True, False)
                            ldt.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = .StartDate.Date
                            ldt.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = .EndDate.Date
                            ldt.Speichern("", Nothing)
                            bRechtsAnders = True
                        ElseIf .NodeId >= 0 Then
                            Dim ldtKnot As New DBDaten(AppGlobals.FDB)
                            ldtKnot.HoleDaten(ResourceStrings.LookupString(187550) & .NodeId.ToString, True, False)
                            ldtKnot.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = .StartDate.Date
                            ldtKnot.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = .EndDate.Date

                            ldtKnot.Speichern("", Nothing)
                            bRechtsAnders = True
                        Else
                            clsSigePlanTools.MsgBox_Kritisch(ResourceStrings.LookupString(187630))
                        End If
                        Projektzeitraum_Daten_Aendern(entry.StartDate.Date, entry.EndDate.Date, entry.PeriodId)
                        ' The new label geometry becomes the base for the next drag, because
                        ' ApplyBarDrag measures from OriginalLeft/OriginalWidth.
                        .OriginalLeft = .BarLabel.Left
                        .OriginalWidth = .BarLabel.Width
                    End If
                End With
            End If

            If aGeaendert Then
                If gefMin < Date.MaxValue Then
                    ' If ProjektzeitraumBerechnenundAnzeigengetan returns False, only the affected
                    ' bars are moved with PositionBar. If it returns True, the saved scroll
                    ' positions are restored instead.
                    If Not ProjektzeitraumBerechnenundAnzeigengetan() Then

                        For idx As Integer = 0 To _planState.Entries.Count - 1

                            With _planState.Entries(idx)
                                ' Each selected bar is placed again from its committed dates
                                ' relative to _rangeStart, and its Original geometry is reset so a
                                ' later drag starts from the snapped position.
                                If PendingItems.Contains(_planState.Entries(idx)) Then
                                    PositionBar(.BarLabel, _rangeStart, .StartDate, .EndDate)
                                    _planState.Entries(idx).OriginalLeft = _planState.Entries(idx).BarLabel.Left
                                    _planState.Entries(idx).OriginalWidth = _planState.Entries(idx).BarLabel.Width
                                End If
                            End With
                        Next

                        ' The passed entry is placed separately when it is not selected, because
                        ' the loop above covers only PendingItems.
                        If Not entry Is Nothing Then
                            If Not PendingItems.Contains(entry) Then
                                With entry
                                    PositionBar(.BarLabel, _rangeStart, .StartDate, .EndDate)
                                    entry.OriginalLeft = entry.BarLabel.Left
                                    entry.OriginalWidth = entry.BarLabel.Width
                                End With
                            End If
                        End If

                        ScrollPanel.Update()
                        FooterPanel.Update()

                    Else


                        ' The saved value is capped at the new Maximum. Example: if it was 800 and
                        ' Maximum is now 600, the bar is set to 600. The panels' own scrolling is
                        ' then set from this one value so that they stay aligned.
                        If aAlterHScroll > TimelineScrollBar.Maximum Then
                            TimelineScrollBar.Value = TimelineScrollBar.Maximum
                        Else
                            TimelineScrollBar.Value = aAlterHScroll
                        End If

                        ScrollPanel.HorizontalScroll.Value = TimelineScrollBar.Value

                        FooterPanel.HorizontalScroll.Value = TimelineScrollBar.Value
                        FooterPanel.HorizontalScroll.Visible = False

                        FooterPanel.Update()


                        ' The vertical position is restored the same way and copied to all three
                        ' vertically scrolling panels so their rows stay lined up.
                        If aAlterVScroll > PlanScrollBar.Maximum Then
                            PlanScrollBar.Value = PlanScrollBar.Maximum
                        Else
                            PlanScrollBar.Value = aAlterVScroll
                        End If

                        ScrollPanel.VerticalScroll.Value = PlanScrollBar.Value
                        RightPanel.VerticalScroll.Value = PlanScrollBar.Value
                        ButtonPanel.VerticalScroll.Value = PlanScrollBar.Value
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' With toggle True, a bar that is already selected is deselected. In every other case the bar
    ''' is selected and added once. Selected bars get BarColor and thickness 2, deselected ones the
    ''' default colour and thickness 1.
    ''' </summary>
    Private Sub SetBarSelected(ByVal entry As BarEntry, Optional ByVal toggle As Boolean = True)
        Try
            Dim aEntfernen As Boolean = PendingItems.Contains(entry) And toggle
            If aEntfernen Then
                entry.BarLabel.BorderColor = DefaultBarBorderColor
                entry.BarLabel.BorderThickness = 1

                PendingItems.Remove(entry)
                If PendingItems.Count = 0 Then RefreshTimer.Enabled = False
            Else
                entry.BarLabel.BorderColor = BarColor
                entry.BarLabel.BorderThickness = 2

                ' The timer starts only on the change from no selected bars to one. It stops again
                ' when the list becomes empty.
                If PendingItems.Count = 0 Then RefreshTimer.Enabled = True
                If Not PendingItems.Contains(entry) Then
                    PendingItems.Add(entry)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Toggles a segment in PeriodItems. Selecting colours its link label border and both lines
    ''' with BorderColor. Deselecting restores the colours stored in the group's
    ''' UpperLineColor/LowerLineColor.
    ''' </summary>
    Private Sub SetSegmentSelected(ByVal group As BarGroup)
        Try
            Dim aVorhanden As Boolean = PeriodItems.Contains(group)
            If aVorhanden Then
                group.LinkLabel.BorderColor = DefaultSegmentColor
                group.LinkLabel.BorderThickness = 1
                group.UpperLine.BackColor = group.UpperLineColor
                group.LowerLine.BackColor = group.LowerLineColor

                PeriodItems.Remove(group)
                ' On deselection the timer stops only when neither bars nor segments remain
                ' selected.
                If PendingItems.Count = 0 And PeriodItems.Count = 0 Then RefreshTimer.Enabled = False
            Else
                group.LinkLabel.BorderColor = BorderColor
                group.LinkLabel.BorderThickness = 3
                group.UpperLine.BackColor = BorderColor
                group.LowerLine.BackColor = BorderColor

                If PendingItems.Count = 0 Or PeriodItems.Count = 0 Then RefreshTimer.Enabled = True

                PeriodItems.Add(group)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Always deselects, with no toggle. List.Remove does nothing for a bar that is not in the
    ''' list, but the border is still reset.
    ''' </summary>
    Private Sub RemoveBarSelection(ByVal entry As BarEntry)
        Try
            With entry
                .BarLabel.BorderColor = DefaultBarBorderColor
                .BarLabel.BorderThickness = 1

                PendingItems.Remove(entry)
                If PendingItems.Count = 0 Then RefreshTimer.Enabled = False

            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Always selects, with no toggle. A bar that is already selected is left as it is, so calling
    ''' this twice for the same bar adds it only once.
    ''' </summary>
    Private Sub AddBarSelection(ByVal entry As BarEntry)
        Try
            If Not PendingItems.Contains(entry) Then
                With entry
                    .BarLabel.BorderColor = BarColor
                    .BarLabel.BorderThickness = 2

                    If PendingItems.Count = 0 Then RefreshTimer.Enabled = True
                    PendingItems.Add(entry)
                End With
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region

#Region "PlotSelectionKnoten"

    ''' <summary>
    ''' Resets the look of every selected bar and segment, then empties both lists and stops the
    ''' timer. An exception here is caught without any report.
    ''' </summary>
    Private Sub ClearSelection()
        Try

            For Each aEintrag As BarEntry In PendingItems
                With aEintrag
                    .BarLabel.BorderColor = DefaultBarBorderColor
                    .BarLabel.BorderThickness = 1
                End With
            Next

            PendingItems.Clear()


            For Each aGruppe As BarGroup In PeriodItems
                aGruppe.LinkLabel.BorderColor = DefaultSegmentColor
                aGruppe.LowerLine.BackColor = aGruppe.LowerLineColor
                aGruppe.UpperLine.BackColor = aGruppe.UpperLineColor
                aGruppe.LinkLabel.BorderThickness = 1
            Next

            PeriodItems.Clear()

            If PeriodItems.Count = 0 Then RefreshTimer.Enabled = False

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' While IsLoadingData is set, the horizontal cursor distance from CursorX is applied to the
    ''' bar under the mouse, or to every selected bar when IsInitialized is set. The resize cursor
    ''' is also chosen here.
    ''' </summary>
    Private Sub HandleBarMouseMove(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If EditLevel < 2 Then Exit Sub

            Dim aLabel As LabelMitBorderColor
            Dim aPunktLink As Integer
            Dim aTageVersatz As Integer
            Dim aTageDauer As Integer
            Dim aMausX As Integer

            aLabel = DirectCast(sender, LabelMitBorderColor)

            Dim aPruefungBalken As Boolean = False
            For i As Integer = 0 To _planState.Entries.Count - 1
                If _planState.Entries(i).BarLabel Is aLabel Then
                    aPruefungBalken = True

                    aPunktLink = Cursor.Position.X - CursorX
                    Dim breite = ScrollPanel.PreferredSize.Width

                    ' When IsInitialized is set and the hovered bar is selected, the loop has
                    ' already moved it, so the second call is skipped to avoid applying the drag
                    ' twice.
                    If IsLoadingData Then
                        aTageVersatz = 0
                        aTageDauer = 0
                        If IsInitialized Then
                            For Each aEintrag As BarEntry In PendingItems
                                ApplyBarDrag(aEintrag, aPunktLink, aTageVersatz, aTageDauer)
                            Next
                        End If
                        If Not IsInitialized OrElse Not PendingItems.Contains(_planState.Entries(i)) Then
                            ApplyBarDrag(_planState.Entries(i), aPunktLink, aTageVersatz, aTageDauer)
                        End If
                    End If

                    ' The cursor position is converted to label coordinates. Within 3 px of either
                    ' edge it shows a horizontal resize cursor. Example: Width 100 and x 98 give
                    ' |100-98| = 2 < 3, so SizeWE.
                    aMausX = _planState.Entries(i).BarLabel.PointToClient(Cursor.Position).X
                    If Math.Abs(aMausX) < 3 Or Math.Abs(_planState.Entries(i).BarLabel.Width - aMausX) < 3 Then
                        _planState.Entries(i).BarLabel.Cursor = Cursors.SizeWE
                    Else
                        _planState.Entries(i).BarLabel.Cursor = Cursors.SizeAll
                    End If
                End If

                If aPruefungBalken Then
                    ShowHoverInfo(i)
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Finds the bar under the mouse, selects it and, for activity bars, offers to select the
    ''' following rows as well. It then ends the drag and sets IsBlinkVisible.
    ''' </summary>
    Private Sub HandleBarMouseUp(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim aLabel As LabelMitBorderColor
            aLabel = DirectCast(sender, LabelMitBorderColor)
            Dim i As Integer
            Dim aGefunden As Boolean = False

            Dim aBalken As BarEntry = Nothing
            Dim aIndexArr As New List(Of Integer)
            ' The DirectCast above runs before the EditLevel check, so a sender of any other type
            ' throws even when editing is not allowed.
            If EditLevel < 2 Then Exit Sub


            ' The loop does not stop at a match, so if several entries shared the label, the last
            ' one would win. i holds the row number (ZeileNr), not the list index.
            For idx As Integer = 0 To _planState.Entries.Count - 1
                With _planState.Entries(idx)
                    If .BarLabel Is aLabel Then
                        aGefunden = True
                        aBalken = _planState.Entries(idx)
                        i = .ZeileNr
                    End If
                End With
            Next
            If Not aGefunden Then Exit Sub

            AddBarSelection(aBalken)

            If Not aBalken.ActivityId <= -1 Then
                If MsgBox(ResourceStrings.LookupString(427470), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                    aIndexArr.Add(i)
                    ' Rows after the clicked one are collected until the first row whose
                    ' Cells(idx).Kind2 is 0. Example: clicked row 4, Kind2 values 1, 2, 0 for rows
                    ' 5 to 7 give rows 4, 5 and 6.
                    For idx As Integer = i + 1 To _rowCount
                        If Cells(idx).Kind2 <> 0 Then
                            aIndexArr.Add(idx)
                        Else
                            Exit For
                        End If
                    Next


                    ' Every bar on a collected row is added, so one row with several bars selects
                    ' all of them.
                    For Each aEintrag As BarEntry In _planState.Entries
                        If aIndexArr.Contains(aEintrag.ZeileNr) Then
                            AddBarSelection(aEintrag)
                        End If
                    Next

                End If

            End If
            IsLoadingData = False


            ' This makes the next HandleBarClick call return early after clearing the flag.
            IsBlinkVisible = True


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Moves or resizes the label from its Original geometry according to CurrentSelection, then
    ''' derives new dates. Example: StartDate the 10th, EndDate the 15th, dayOffset 2 and dayLength
    ''' -1 give the 12th and the 16th.
    ''' </summary>
    Private Sub ApplyBarDrag(ByVal entry As BarEntry, ByVal deltaX As Integer, ByVal dayOffset As Integer, ByVal dayLength As Integer)
        Try
            'MOVER
            Dim neurech As Rectangle = ScrollPanel.DisplayRectangle
            Dim aLinks As Integer = neurech.X

            With entry

                Select Case CurrentSelection
                    Case BarDragMode.OutsideMovingR
                        ' In this mode the left edge follows the cursor while the width changes in
                        ' the opposite direction, so the right edge stays roughly in place.
                        .BarLabel.Width = clsZeitleiste.MitFang(.OriginalWidth, -deltaX, _pixelsPerDay, dayLength, 0)
                        .BarLabel.Left = clsZeitleiste.MitFang(.OriginalLeft, deltaX, _pixelsPerDay, dayOffset, 0)

                    Case BarDragMode.MovingL
                        .BarLabel.Left = clsZeitleiste.MitFang(.OriginalLeft, deltaX, _pixelsPerDay, dayOffset, 0)
                        ' When a bar moves, the link segments attached to it are recentred so they
                        ' follow it.
                        LayoutSegments(entry)

                    Case BarDragMode.MovingR
                        .BarLabel.Width = clsZeitleiste.MitFang(.OriginalWidth, deltaX, _pixelsPerDay, dayLength, 0)
                End Select

                .NewStartDate = clsSigePlanTools.DatumAddiereTage(.StartDate, dayOffset)
                .NewEndDate = clsSigePlanTools.DatumAddiereTage(.EndDate, dayOffset + dayLength)

                ' An end before the start is set to the start, and the label goes back to its
                ' Original geometry, so the visible bar never shows a negative length.
                If .NewEndDate < .NewStartDate Then
                    .NewEndDate = .NewStartDate
                    .BarLabel.Left = .OriginalLeft
                    .BarLabel.Width = .OriginalWidth
                End If


            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' For each outgoing and then each incoming link id of the bar, the first group with that
    ''' LinkId is recentred between its two bars. The lines sit 2 px left of that centre, and the
    ''' caption starts 2 px right of the link label.
    ''' </summary>
    Private Sub LayoutSegments(ByVal entry As BarEntry)
        Try

            For Each aNeineNachbarn As Integer In entry.OutgoingLinkIds
                For Each AEineLeiter As BarGroup In _planState.Groups
                    If AEineLeiter.LinkId = aNeineNachbarn Then
                        '---------------------------------------------

                        AEineLeiter.LinkLabel.Left = GetSegmentCenterX(AEineLeiter)
                        AEineLeiter.UpperLine.Left = GetSegmentCenterX(AEineLeiter) - 2
                        AEineLeiter.LowerLine.Left = GetSegmentCenterX(AEineLeiter) - 2

                        Dim AHalbeHoehe As Integer = (AEineLeiter.LowerLine.Bottom - AEineLeiter.UpperLine.Bottom) / 2

                        AEineLeiter.CaptionLabel.Left = AEineLeiter.LinkLabel.Left + AEineLeiter.LinkLabel.Width + 2
                        '---------------------------------------------
                        Exit For
                    End If

                Next
            Next
            For Each i As Integer In entry.IncomingLinkIds
                For Each ALeiter As BarGroup In _planState.Groups
                    If ALeiter.LinkId = i Then
                        '---------------------------------------------

                        ALeiter.LinkLabel.Left = GetSegmentCenterX(ALeiter)
                        ALeiter.UpperLine.Left = GetSegmentCenterX(ALeiter) - 2
                        ALeiter.LowerLine.Left = GetSegmentCenterX(ALeiter) - 2

                        Dim AHalbeHoehe As Integer = (ALeiter.LowerLine.Bottom - ALeiter.UpperLine.Bottom) / 2

                        ALeiter.CaptionLabel.Left = ALeiter.LinkLabel.Left + ALeiter.LinkLabel.Width + 2
                        '---------------------------------------------
                        Exit For
                    End If

                Next
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the midpoint between the horizontal centres of the From and To activity bars.
    ''' Example: Left 100 Width 40 gives 120, Left 300 Width 60 gives 330, and the midpoint is 225.
    ''' </summary>
    Private Function GetSegmentCenterX(ByVal group As BarGroup) As Integer

        Dim aMitteX As Integer = 0
        Try

            Dim aVonBalken As BarEntry = Nothing
            Dim aBisBalken As BarEntry = Nothing
            Dim bVonGefunden As Boolean = False
            Dim bBisGefunden As Boolean = False
            Dim vonKultX As Integer
            Dim bisKultX As Integer


            ' One bar can match both ids. The search stops once both ends are found.
            For Each aBalken As BarEntry In _planState.Entries
                If aBalken.ActivityId = group.FromActivityId Then
                    aVonBalken = aBalken
                    bVonGefunden = True
                End If
                If aBalken.ActivityId = group.ToActivityId Then
                    aBisBalken = aBalken
                    bBisGefunden = True
                End If
                If bVonGefunden And bBisGefunden Then Exit For
            Next
            ' If either end is missing, both centres stay 0 and the result is 0. CInt rounds
            ' halves to even, so 121.5 becomes 122.
            If bVonGefunden And bBisGefunden Then
                vonKultX = CInt(aVonBalken.BarLabel.Left + (aVonBalken.BarLabel.Width / 2))
                bisKultX = CInt(aBisBalken.BarLabel.Left + (aBisBalken.BarLabel.Width / 2))
            End If

            aMitteX = CInt((vonKultX + bisKultX) / 2)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return aMitteX
    End Function

    ''' <summary>
    ''' Hides the hover label and clears the subtitle text, but only when EditLevel allows editing.
    ''' </summary>
    Private Sub ClearHoverInfo(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If EditLevel < 2 Then Exit Sub

            If Not HoverLabel Is Nothing Then
                HoverLabel.Visible = False
            End If
            SubtitleLabel.Text = ""
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

#End Region

End Class
