' Handles the interactive side of the plan chart: dragging and arrow-key edits of bars, switching
' the time scale, and keeping the plan, header and side panels scrolled together. During a drag,
' ApplyBarBounds turns pixel offsets into tentative _baselineStart and _baselineEnd dates, and
' UpdateTooltip displays them. CommitBarChanges then copies those baselines into _startDate and
' _endDate, writes them to the database and repositions the bars. Scale changes go through
' ZeitDarstellungaendern, which rebuilds the timeline, lays out every bar again from its dates and
' restores the scroll position proportionally. Scrolling is delegated to Scrollbalkenneu, and the
' coordination panel's offset is copied from PlanPanel2 by hand.
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports lorreVel

Partial Public Class frmSgpClsVisu
    Inherits Form

    ''' <summary>
    ''' Shows a bordered label 10 pixels below the cursor with the dragged bar's tentative date
    ''' range. The label is built once, on the first call, and copies its font, height and anchor
    ''' from the first bar, so _bars must hold at least one entry. The static fields remember the
    ''' last cursor position, so the label is rebuilt only when the cursor has moved or the label is
    ''' hidden.
    ''' </summary>
    Private Sub UpdateTooltip(ByVal index As Integer)
        Try
            Static _lastTooltipX As Integer
            Static _lastTooltipY As Integer
            If DraggedLabel Is Nothing Then
                With _bars(0)._bar
                    DraggedLabel = New LabelMitBorderColor(PlanPanel2)
                    DraggedLabel.Visible = False
                    DraggedLabel.Font = .Font
                    DraggedLabel.TextAlign = ContentAlignment.MiddleLeft
                    DraggedLabel.AutoSize = True
                    DraggedLabel.Height = .Height
                    DraggedLabel.Anchor = .Anchor
                    DraggedLabel.BackColor = Color.White
                    DraggedLabel.ForeColor = Color.Black
                    DraggedLabel.BorderColor = Color.Black
                    DraggedLabel.Parent = PlanPanel2
                End With
            End If
            ' Re-adds the label whenever it is no longer among PlanPanel2's controls, because the
            ' lazy creation above runs only once.
            If Not PlanPanel2.Controls.Contains(DraggedLabel) Then PlanPanel2.Controls.Add(DraggedLabel)

            ' Distance from the last recorded position. Both positions are measured in PlanPanel2
            ' coordinates with the same 10-pixel downward offset, so a cursor that has not moved
            ' gives 0 and 0.
            Dim nX As Integer = DraggedLabel.Parent.PointToClient(Cursor.Position).X - _lastTooltipX
            Dim nY = DraggedLabel.Parent.PointToClient(Cursor.Position).Y + 10 - _lastTooltipY
            nX = Abs(nX)
            nY = Abs(nY)


            _lastTooltipX = DraggedLabel.Parent.PointToClient(Cursor.Position).X
            _lastTooltipY = DraggedLabel.Parent.PointToClient(Cursor.Position).Y + 10

            ' Repaints only if the label is hidden or the cursor moved at least one pixel on
            ' either axis. Hiding the label during the update keeps it from showing new text at
            ' its old spot.
            If Not DraggedLabel.Visible Or nX > 0 Or nY > 0 Then

                DraggedLabel.Visible = False

                DraggedLabel.SuspendLayout()
                DraggedLabel.Left = DraggedLabel.Parent.PointToClient(Cursor.Position).X
                DraggedLabel.Left = DraggedLabel.Left
                DraggedLabel.Top = DraggedLabel.Parent.PointToClient(Cursor.Position).Y + 10
                Dim dVon = _bars(index)._baselineStart
                Dim dBis = _bars(index)._baselineEnd
                ' The text is the baseline start and end, formatted by DatumInTT_MM_JJJJ and
                ' joined by a resource separator. These are the dates ApplyBarBounds last
                ' computed, not the saved ones.
                DraggedLabel.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(dVon) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(dBis)
                ShowProgress(dVon, dBis, _bars(index)._caption)
                DraggedLabel.Visible = True
                DraggedLabel.BringToFront()
                DraggedLabel.ResumeLayout()
                PlanPanel2.Update()
            End If

        Catch ex As Exception
            ' Errors go to the shared handler instead of escaping the mouse event.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Turns a drag offset into new pixel bounds and tentative dates for one bar. _index and _depth
    ''' hold the bar's Left and Width as of the last commit. Each call therefore recomputes from
    ''' that fixed origin with the cumulative offset nX, instead of adding to the current geometry.
    ''' Only the baseline dates change here, never _startDate or _endDate.
    ''' </summary>
    Private Sub ApplyBarBounds(ByVal target As Bar, ByVal nX As Integer, ByVal startDays As Integer, ByVal spanDays As Integer)
        Try

            Dim rc As Rectangle = PlanPanel2.DisplayRectangle
            Dim nLeft As Integer = rc.X

            ' The edge decides what moves: Ende sets only Left, Anfang changes Width by the
            ' negated offset and also moves Left, and Mitte changes only Width. Each value comes
            ' from frmSgpClsSeldarioAblaufPlan.MitFang, given the stored origin and the caller's
            ' day counts.
            Select Case DragEdge
                Case ResizeEdge.Ende
                    target._bar.Left = frmSgpClsSeldarioAblaufPlan.MitFang(target._index, nX, ActiveRowIndex, startDays, 0)
                Case ResizeEdge.Anfang
                    target._bar.Width = frmSgpClsSeldarioAblaufPlan.MitFang(target._depth, 0 - nX, ActiveRowIndex, spanDays, 0)
                    target._bar.Left = frmSgpClsSeldarioAblaufPlan.MitFang(target._index, nX, ActiveRowIndex, startDays, 0)
                Case ResizeEdge.Mitte
                    target._bar.Width = frmSgpClsSeldarioAblaufPlan.MitFang(target._depth, nX, ActiveRowIndex, spanDays, 0)
            End Select

            ' The start shifts by startDays and the end by startDays + spanDays. Example: saved
            ' dates 1 Mar to 10 Mar with startDays 2 and spanDays -3 give baselines of 3 Mar to 9
            ' Mar.
            target._baselineStart = clsSigePlanTools.DatumAddiereTage(target._startDate, startDays)
            target._baselineEnd = clsSigePlanTools.DatumAddiereTage(target._endDate, startDays + spanDays)


            ' A drag that would put the end before the start is rejected. The end is clamped to
            ' the start, and the bar snaps back to its committed Left and Width.
            If target._baselineEnd < target._baselineStart Then
                target._baselineEnd = target._baselineStart
                target._bar.Left = target._index
                target._bar.Width = target._depth
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Persists tentative baseline dates. With DragIsShared, every selected bar is checked;
    ''' otherwise only target is. A bar is written only if its baseline differs from its saved
    ''' dates. The method returns at once while InteractionState is below 2.
    ''' </summary>
    Private Sub CommitBarChanges(ByVal target As Bar)

        Dim bWriteok As Boolean = False
        Try

            If InteractionState < 2 Then
                Exit Sub
            End If

            ' Sentinels for the earliest start and latest end written. dVon stays at MaxValue when
            ' no bar changed.
            Dim dVon As Date = Date.MaxValue
            Dim dBis As Date = Date.MinValue

            ' Scroll positions are captured before any rebuild so they can be restored afterwards.
            Dim xPos = PlanPanel2.HorizontalScroll.Value
            Dim yPos = PlanPanel2.VerticalScroll.Value

            Dim entry As Bar
            If DragIsShared Then
                For i = 0 To _selectedBars.Count - 1
                    entry = _selectedBars(i)

                    If entry._startDate <> entry._baselineStart Or entry._endDate <> entry._baselineEnd Then

                        bWriteok = True

                        entry._startDate = entry._baselineStart
                        entry._endDate = entry._baselineEnd

                        If entry._startDate < dVon Then dVon = entry._startDate
                        If entry._endDate > dBis Then dBis = entry._endDate

                        Dim dbTeil As New DBDaten(AppGlobals.FDB)
                        Dim dbTeilBG As New DBDaten(AppGlobals.FDB)

                        ' A _startOffset of 0 or more selects the first record kind, keyed by that
                        ' value; otherwise the record keyed by _endOffset is updated. Either way
                        ' exactly one row is loaded through HoleDaten, its two date columns
                        ' receive the date parts, and it is saved.
                        If entry._startOffset > -1 Then
                            dbTeil.HoleDaten(ResourceStrings.LookupString(69964) & CStr(entry._startOffset), True, False)
                            dbTeil.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = entry._startDate.Date
                            dbTeil.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = entry._endDate.Date
                            dbTeil.Speichern("", Nothing)
                            DirectCast(MdiParent, frmSgpClsStart).bRechtsanders = True
                        Else
                            dbTeilBG.HoleDaten(ResourceStrings.LookupString(135144) & CStr(entry._endOffset), True, False)
                            dbTeilBG.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = entry._startDate.Date
                            dbTeilBG.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = entry._endDate.Date
                            dbTeilBG.Speichern("", Nothing)
                            DirectCast(MdiParent, frmSgpClsStart).bRechtsanders = True
                        End If

                        ' The progress display follows the bar only when exactly one bar is
                        ' selected.
                        If _selectedBars.Count = 1 Then ShowProgress(entry._startDate, entry._endDate, entry._caption)
                    End If
                Next
            Else
                With target
                    If ._startDate <> ._baselineStart Or ._endDate <> ._baselineEnd Then

                        bWriteok = True

                        ._startDate = ._baselineStart
                        ._endDate = ._baselineEnd

                        If ._startDate < dVon Then dVon = ._startDate
                        If ._endDate > dBis Then dBis = ._endDate

                        ' Same choice as the shared branch, but when neither key is 0 or above an
                        ' error message is shown instead of a write. The bar's dates have already
                        ' taken the baselines at that point.
                        If ._startOffset >= 0 Then
                            Dim dbTeil As New DBDaten(AppGlobals.FDB)
                            dbTeil.HoleDaten(ResourceStrings.LookupString(69964) & ._startOffset.ToString(), True, False)
                            dbTeil.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)) = ._startDate.Date
                            dbTeil.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)) = ._endDate.Date
                            dbTeil.Speichern("", Nothing)
                            DirectCast(MdiParent, frmSgpClsStart).bRechtsanders = True
                        ElseIf ._endOffset >= 0 Then
                            Dim dbTeilBG As New DBDaten(AppGlobals.FDB)
                            dbTeilBG.HoleDaten(ResourceStrings.LookupString(187550) & ._endOffset.ToString(), True, False)
                            dbTeilBG.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)) = ._startDate.Date
                            dbTeilBG.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)) = ._endDate.Date
                            dbTeilBG.Speichern("", Nothing)
                            DirectCast(MdiParent, frmSgpClsStart).bRechtsanders = True
                        Else
                            clsSigePlanTools.MsgBox_Kritisch(ResourceStrings.LookupString(187630))
                        End If

                        ShowProgress(._startDate, ._endDate, target._caption)
                        ' The committed geometry becomes the origin for the next ApplyBarBounds.
                        ._index = ._bar.Left
                        ._depth = ._bar.Width
                    End If
                End With
            End If

            If bWriteok Then


                ' True whenever any bar was written, because each write lowers dVon below
                ' MaxValue.
                If dVon < Date.MaxValue Then

                    ' If ProjektzeitraumBerechnenundAnzeigengetan returns False, only the affected
                    ' bars are placed again from their new dates. Otherwise the earlier scroll
                    ' offsets are restored, clamped to the new maximums, and mirrored to the
                    ' header and side panels.
                    If Not ProjektzeitraumBerechnenundAnzeigengetan() Then

                        For i = 0 To _bars.Count - 1
                            entry = _bars(i)
                            If _selectedBars.Contains(entry) Then
                                PositionBar(entry._bar, PeriodEnd, entry._startDate, entry._endDate)
                                _bars(i)._index = _bars(i)._bar.Left
                                _bars(i)._depth = _bars(i)._bar.Width
                            End If
                        Next

                        ' target is Nothing for keyboard edits, and a target already in the
                        ' selection was handled by the loop above.
                        If target IsNot Nothing Then
                            If Not _selectedBars.Contains(target) Then
                                entry = target
                                PositionBar(entry._bar, PeriodEnd, entry._startDate, entry._endDate)
                                target._index = target._bar.Left
                                target._depth = target._bar.Width
                            End If
                        End If

                        TimelineHeaderPanel2.Update()
                    Else
                        If xPos > PlanPanel2.HorizontalScroll.Maximum Then
                            PlanPanel2.HorizontalScroll.Value = PlanPanel2.HorizontalScroll.Maximum
                        Else
                            PlanPanel2.HorizontalScroll.Value = xPos
                        End If
                        TimelineHeaderPanel2.HorizontalScroll.Value = PlanPanel2.HorizontalScroll.Value
                        TimelineHeaderPanel2.Update()

                        If yPos > PlanPanel2.VerticalScroll.Maximum Then
                            PlanPanel2.VerticalScroll.Value = PlanPanel2.VerticalScroll.Maximum
                        Else
                            PlanPanel2.VerticalScroll.Value = yPos
                        End If
                        ScrollablePanel.VerticalScroll.Value = PlanPanel2.VerticalScroll.Value
                        KoordinationPanel.VerticalScroll.Value = PlanPanel2.VerticalScroll.Value
                    End If
                End If
            End If
            ' Set on every call that passes the state check, even when nothing was written.
            DirectCast(MdiParent, frmSgpClsStart).bGanzanders = True
            PlanPanel2.Update()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The three scale handlers differ only in mode and stored setting. This one selects Coarse and
    ''' stores 1, the week handler selects Medium and stores 2, and the month handler selects Fine
    ''' and stores 3. bGeladen suppresses them while the form loads, and a redraw happens only when
    ''' the mode actually changes.
    ''' </summary>
    Private Sub OnScaleDayClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ModeRadioSecond.CheckedChanged
        Try
            If bGeladen Then
                If _viewMode <> DatabaseUpdater.SelectionKind.Coarse Then
                    _viewMode = DatabaseUpdater.SelectionKind.Coarse
                    ZeitDarstellungaendern(False)
                    My.Settings.SgpClass20Massstab = 1
                    My.Settings.Save()
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnScaleWeekClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ModeRadioFirst.CheckedChanged
        Try
            If bGeladen Then
                If _viewMode <> DatabaseUpdater.SelectionKind.Medium Then
                    _viewMode = DatabaseUpdater.SelectionKind.Medium
                    ZeitDarstellungaendern(False)
                    My.Settings.SgpClass20Massstab = 2
                    My.Settings.Save()
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnScaleMonthClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ModeRadioThird.CheckedChanged
        Try
            If bGeladen Then
                If _viewMode <> DatabaseUpdater.SelectionKind.Fine Then
                    _viewMode = DatabaseUpdater.SelectionKind.Fine
                    ZeitDarstellungaendern(False)
                    My.Settings.SgpClass20Massstab = 3
                    My.Settings.Save()
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Redraws the chart for the current _viewMode. Each scroll position is saved as Maximum
    ''' divided by Value and applied to the new Maximum after the rebuild, so the view keeps its
    ''' relative place. Example: Maximum 1000 at Value 250 gives 4, and a new Maximum of 2000 then
    ''' restores Value 500. bNurOben skips resizing ChartArea.
    ''' </summary>
    Public Sub ZeitDarstellungaendern(ByVal bNurOben As Boolean)
        Try
            Cursor = Cursors.WaitCursor
            Dim lngDauer = Now
            Dim bNachunten As Boolean = PlanPanel2.VerticalScroll.Value > 0
            Dim dVProzent As Double
            If bNachunten Then
                dVProzent = PlanPanel2.VerticalScroll.Maximum / PlanPanel2.VerticalScroll.Value
            Else
                dVProzent = 0
            End If
            Dim dPProzent As Double
            If PlanPanel2.HorizontalScroll.Value > 0 Then
                dPProzent = PlanPanel2.HorizontalScroll.Maximum / PlanPanel2.HorizontalScroll.Value
            Else
                dPProzent = 0
            End If

            ' Both panels are hidden with layout suspended, so moving every bar does not repaint
            ' at each step.
            TimelineHeaderPanel2.SuspendLayout()
            TimelineHeaderPanel2.Visible = False

            PlanPanel2.SuspendLayout()
            PlanPanel2.Visible = False

            ' Scrolling to the origin first means bars are positioned against unscrolled
            ' coordinates.
            Allesnachlinksoben()

            If PeriodEntries.Count > 0 Then
                If Not bNurOben Then
                    Dim nLeft As Integer = 0
                    Dim nTop As Integer = 0
                    ' ChartArea's height reaches 19 pixels below the top of the last period label.
                    Dim nHeight As Integer = nTop + PeriodEntries(PeriodEntries.Count - 1)._label.Top + 19
                    ChartArea.Left = nLeft
                    ChartArea.Top = nTop
                    ChartArea.Height = nHeight
                End If
            End If

            BuildTimelinePanel()

            ' Each bar is placed from its saved dates, and its Left and Width are stored as the
            ' new drag origin.
            For i = 0 To _bars.Count - 1
                PositionBar(_bars(i)._bar, PeriodEnd, _bars(i)._startDate, _bars(i)._endDate)
                _bars(i)._index = _bars(i)._bar.Left
                _bars(i)._depth = _bars(i)._bar.Width
                _bars(i)._bar.BringToFront()
            Next


            TimelineHeaderPanel2.ResumeLayout()
            TimelineHeaderPanel2.Visible = True


            PlanPanel2.ResumeLayout()
            PlanPanel2.Visible = True

            ' Scroll ranges are recomputed once the bars are placed and the panels are visible,
            ' because the restored positions below depend on the new Maximum.
            Scrollbalkenanpassen()
            ' The caption is a fixed prefix plus a suffix for the scale, and it is copied to the
            ' group box.
            MoveLabel2.Text = ResourceStrings.LookupString(138406)
            Select Case _viewMode
                Case DatabaseUpdater.SelectionKind.Medium
                    MoveLabel2.Text &= ResourceStrings.LookupString(138373)
                Case DatabaseUpdater.SelectionKind.Coarse
                    MoveLabel2.Text &= ResourceStrings.LookupString(75749)
                Case DatabaseUpdater.SelectionKind.Fine
                    MoveLabel2.Text &= ResourceStrings.LookupString(136802)
            End Select
            TrackGroupBox2.Text = MoveLabel2.Text
            Dim vert As Integer
            If dVProzent = 0 Then
                vert = 0
            Else
                vert = CInt(PlanPanel2.VerticalScroll.Maximum / dVProzent)
            End If


            ' A computed value of 0 or 1 leaves the view at the top. Otherwise a ThumbPosition and
            ' then an EndScroll event are passed to Scrollbalkenneu with both panels, and the
            ' values are also set directly.
            If vert > 1 Then

                Dim sePV As New ScrollEventArgs(ScrollEventType.ThumbPosition, vert, ScrollOrientation.VerticalScroll)
                Scrollbalkenneu.Vertikalscrollen(sePV, PlanPanel2, ScrollablePanel)

                Dim sePH As New ScrollEventArgs(ScrollEventType.EndScroll, vert, ScrollOrientation.VerticalScroll)
                Scrollbalkenneu.Vertikalscrollen(sePH, PlanPanel2, ScrollablePanel)

                PlanPanel2.VerticalScroll.Value = vert
                ScrollablePanel.VerticalScroll.Value = vert
            End If

            Dim horz As Integer
            If dPProzent = 0 Then
                ' A horizontal value of 0 becomes 1, which fails the test below, so an unscrolled
                ' view stays at the left.
                horz = 1
            Else
                horz = CInt(PlanPanel2.HorizontalScroll.Maximum / dPProzent)
            End If

            If horz > 1 Then

                Dim sePV As New ScrollEventArgs(ScrollEventType.ThumbPosition, horz, ScrollOrientation.HorizontalScroll)
                Scrollbalkenneu.Horizontalscrollen(sePV, PlanPanel2, TimelineHeaderPanel2)

                Dim sePH As New ScrollEventArgs(ScrollEventType.EndScroll, horz, ScrollOrientation.HorizontalScroll)
                Scrollbalkenneu.Horizontalscrollen(sePH, PlanPanel2, TimelineHeaderPanel2)

                PlanPanel2.HorizontalScroll.Value = horz
                TimelineHeaderPanel2.HorizontalScroll.Value = horz
            End If

            PlanPanel2.Update()
            ScrollablePanel.Update()

            TimelineHeaderPanel2.Update()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' This sits outside the Try, so the wait cursor is cleared even after an error.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the vertical range to the coordination panel and aligns the horizontal scrollbar's
    ''' left edge and width with it. Scrollbalkenneu then computes the ranges for the current scale.
    ''' </summary>
    Public Sub Scrollbalkenanpassen()
        Try

            KoordinationPanel.VerticalScroll.Maximum = ScrollablePanel.VerticalScroll.Maximum

            HorizontalScrollBar2.Left = KoordinationPanel.Left
            HorizontalScrollBar2.Width = KoordinationPanel.Width

            Scrollbalkenneu.ComputePanelScrollRanges(PlanPanel2, ScrollablePanel, TimelineHeaderPanel2, _viewMode)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Scrolls back to the top-left. Each axis moves only if its Maximum exceeds 1, by a
    ''' ThumbPosition event followed by an EndScroll event at value 1. The vertical axis goes
    ''' through MeinVertikalscrollen and then Scrollbalkenneu.
    ''' </summary>
    Public Sub Allesnachlinksoben()
        If PlanPanel2.HorizontalScroll.Maximum > 1 Then

            Dim sePH As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
            Scrollbalkenneu.Horizontalscrollen(sePH, PlanPanel2, TimelineHeaderPanel2)

            Dim sePH1 As New ScrollEventArgs(ScrollEventType.EndScroll, 1)
            Scrollbalkenneu.Horizontalscrollen(sePH1, PlanPanel2, TimelineHeaderPanel2)
        End If

        If PlanPanel2.VerticalScroll.Maximum > 1 Then

            Dim se As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
            MeinVertikalscrollen(se, False)

            Dim se1 As New ScrollEventArgs(ScrollEventType.EndScroll, 1)
            MeinVertikalscrollen(se1, True)

            Scrollbalkenneu.Vertikalscrollen(se1, PlanPanel2, ScrollablePanel)

        End If
        ScrollablePanel.Refresh()
        PlanPanel2.Refresh()
        KoordinationPanel.Refresh()
    End Sub

    Private Sub OnDeleteClicked(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click
        ' With nothing selected, only a notice appears. r keeps its default value, which is not
        ' Yes, so nothing is deleted.
        If _selectedBars.Count = 0 Then MsgBox(ResourceStrings.LookupString(188303))
        Dim r As MsgBoxResult
        If _selectedBars.Count > 0 Then r = MsgBox(ResourceStrings.LookupString(188358), vbYesNo, ResourceStrings.LookupString(188186))
        If r = MsgBoxResult.Yes Then
            DeleteSelectedBars()
        End If
    End Sub

    ''' <summary>
    ''' Scrollbalkenneu keeps PlanPanel2 and the timeline header in step.
    ''' </summary>
    Private Sub OnHorizontalScroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
        Scrollbalkenneu.Horizontalscrollen(e, PlanPanel2, TimelineHeaderPanel2)
    End Sub

    Private Sub OnVerticalScroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
        Try
            Scrollbalkenneu.Vertikalscrollen(e, PlanPanel2, ScrollablePanel)
            PlanPanel2.Update()
            ScrollablePanel.Update()

            ' The coordination panel is hidden while its offset is set so it does not repaint
            ' twice. It follows every offset, including 0.
            KoordinationPanel.Visible = False
            KoordinationPanel.VerticalScroll.Value = PlanPanel2.VerticalScroll.Value
            KoordinationPanel.Visible = True
            RebuildChart()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' PageDown and PageUp page the plan, Delete asks before removing the selection, and the arrow
    ''' keys edit selected bars or shift the plan. The checks are independent Ifs, so one key can
    ''' trigger more than one of them.
    ''' </summary>
    Private Overloads Sub OnKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode() = Keys.PageDown Then
                Nachunten()

                e.Handled = True
            End If

            If e.KeyCode() = Keys.PageUp Then

                Nachoben()

                e.Handled = True
            End If
            If e.KeyCode() = Keys.Delete Then

                ' Unlike the delete button, this path asks even when nothing is selected.
                Dim r = MsgBox(ResourceStrings.LookupString(187426), vbYesNo, ResourceStrings.LookupString(29299))
                If r = MsgBoxResult.Yes Then
                    DeleteSelectedBars()
                End If

            End If

            ' The arrow-key step is one unit of the current scale: 30 days for Fine (the month
            ' scale), 7 for Medium, 1 for Coarse (the day scale). It stays 0 in any other mode.
            Dim nPR As Integer
            Select Case _viewMode
                Case DatabaseUpdater.SelectionKind.Fine
                    nPR = 30
                Case DatabaseUpdater.SelectionKind.Medium
                    nPR = 7
                Case DatabaseUpdater.SelectionKind.Coarse
                    nPR = 1
            End Select

            ' Ctrl+arrow moves selected bars by nPR days and keeps their length; Shift+arrow moves
            ' only the end. With both modifiers or neither, nothing changes. Example: on the
            ' Medium scale, Ctrl+Right turns 1 to 5 Mar into 8 to 12 Mar.
            If _selectedBars.Count > 0 Then

                Dim bgeandert = False

                If e.KeyCode = Keys.Left And e.Control And e.Shift = False Then

                    For Each entry In _selectedBars

                        entry._baselineEnd = entry._baselineEnd.AddDays(-nPR)
                        entry._baselineStart = entry._baselineStart.AddDays(-nPR)
                        bgeandert = True
                    Next
                End If

                If e.KeyCode = Keys.Left And e.Control = False And e.Shift Then

                    For Each entry In _selectedBars

                        entry._baselineEnd = entry._baselineEnd.AddDays(-nPR)
                        bgeandert = True
                    Next
                End If

                If e.KeyCode = Keys.Right And e.Control And e.Shift = False Then

                    For Each entry In _selectedBars
                        entry._baselineEnd = entry._baselineEnd.AddDays(nPR)
                        entry._baselineStart = entry._baselineStart.AddDays(nPR)
                        bgeandert = True
                    Next
                End If

                If e.KeyCode = Keys.Right And e.Control = False And e.Shift Then

                    For Each entry In _selectedBars
                        entry._baselineEnd = entry._baselineEnd.AddDays(nPR)
                        bgeandert = True
                    Next
                End If

                ' The edits only touch the baselines, so CommitBarChanges runs in shared mode with
                ' no target and writes every changed selected bar. DragIsShared is reset
                ' afterwards.
                If bgeandert Then

                    DragIsShared = True
                    CommitBarChanges(Nothing)
                    DragIsShared = False
                End If

            End If


            ' The cursor, converted to PlanPanel2 coordinates, must be strictly inside
            ' LevelTrackBar's bounds for the arrows to shift the whole plan. This check runs even
            ' when selected bars were edited above.
            Dim shiftedPoint As New System.Drawing.Point(Cursor.Position.X, _
            Cursor.Position.Y)
            Dim x As Integer = PlanPanel2.PointToClient(shiftedPoint).X
            Dim y As Integer = PlanPanel2.PointToClient(shiftedPoint).Y

            If x > LevelTrackBar.Location.X And x < (LevelTrackBar.Location.X + LevelTrackBar.Width) And y > LevelTrackBar.Location.Y And y < (LevelTrackBar.Location.Y + LevelTrackBar.Height) Then
                If e.KeyCode = Keys.Left Then

                    PlanVerschieben(-nPR)
                End If

                If e.KeyCode = Keys.Right Then
                    PlanVerschieben(nPR)
                End If

            End If

            Select Case e.KeyCode

                ' F1 opens help at a named destination built from the form's name.
                Case Keys.F1
                    Hilfe.pdfNamedDest(Me.Name, "")
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
