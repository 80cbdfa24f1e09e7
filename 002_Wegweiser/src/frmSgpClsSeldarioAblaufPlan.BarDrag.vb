' Handles mouse interaction with the time bars of the schedule chart: dragging to move a bar,
' change its start or resize it, showing a date tooltip, saving changed dates, and redrawing the
' chart while keeping the scroll position. DragBar and ShowTooltip work only on a bar's computed
' dates (ZeitraumVonBerechnet/ZeitraumBisBerechnet). ZeitraumVon/ZeitraumBis stay untouched until
' SaveBarDates copies the computed values over and writes them to the database. OnBarClick calls
' SaveBarDates only for the bar recorded in SelectedRow/SelectedBar. Each handler that finds a bar
' scans _scheduleRows by label identity, and dragging relies on DragStartX, IsBarClicked,
' IsGroupMove, DragMode and each bar's AnfangsLeft/AnfangsWidth being set beforehand.
Imports lorreVel

Partial Public Class frmSgpClsSeldarioAblaufPlan
    Inherits Form

    ' Liste der Zeitbalken

    ' Balkenverschiebungsart

    Private Sub DragBar(sender As Object, e As EventArgs)
        ' Any exception, including an InvalidCastException when sender is not a
        ' LabelMitBorderColor, is caught below and reported rather than passed to the event
        ' caller.
        Try

            ' Below edit level 2 the handler leaves at once, so neither bar geometry, cursor shape
            ' nor tooltip is updated.
            If _editLevel < 2 Then Exit Sub

            ' Row and bar index of the dragged bar; -1 means sender is not a bar in _scheduleRows,
            ' and everything after the search is skipped.
            Dim ZeitbalkenZeile As Integer = -1
            Dim ZeitbalkenIndex As Integer = -1


            ' Indexnummer des Balkens ermitteln
            For CountVG As Integer = 0 To _scheduleRows.Count - 1
                For CountZA As Integer = 0 To _scheduleRows(CountVG).LiBalken.Count - 1
                    ' Bars are matched by object identity of their label, not by position or text.
                    If _scheduleRows(CountVG).LiBalken(CountZA).Zeitbalken Is CType(sender, LabelMitBorderColor) Then
                        ZeitbalkenZeile = CountVG
                        ZeitbalkenIndex = CountZA
                        ' Exit For leaves only the inner loop; the outer loop still visits the
                        ' remaining rows.
                        Exit For
                    End If
                Next
            Next

            If ZeitbalkenZeile > -1 Then

                ' Horizontal pixel distance of the cursor from the drag start; the new geometry is
                ' derived from AnfangsLeft/AnfangsWidth plus this total distance, so repeated
                ' calls during one drag do not accumulate offsets.
                Dim cxNeu = Cursor.Position.X - DragStartX
                ' Day offsets for the start (VK) and for the end relative to the start (NK); they
                ' are reset to 0 per bar and changed only through the MitFang calls, so an offset
                ' whose MitFang call is not made in the chosen mode stays 0.
                Dim xDifferenzVK As Integer
                Dim xDifferenzNK As Integer

                ' Geometry and dates change only while a bar is held; otherwise only cursor shape
                ' and tooltip are updated below.
                If IsBarClicked Then

                    If IsGroupMove Then
                        ' In a group move every selected bar is shifted by the same cursor
                        ' distance, each from its own starting geometry.
                        For Each ZeitAkt As clsBalken In _selectedBars

                            xDifferenzVK = 0
                            xDifferenzNK = 0

                            Select Case DragMode
                                ' Moving changes only Left, so VK carries the shift and both dates
                                ' move by it; e.g. VK = 5 gives Von + 5 and Bis + 5 + 0.
                                Case DragMode2.BalkenVerschieben
                                    ZeitAkt.Zeitbalken.Left = MitFang(ZeitAkt.AnfangsLeft, cxNeu, SnapDistance, xDifferenzVK, 0)

                                ' Changing the start moves Left by the distance and Width by its
                                ' negative; if MitFang yields VK = 3 and NK = -3, Von moves 3 days
                                ' later and Bis by 3 + (-3) = 0, so the end stays put.
                                Case DragMode2.AnfangsdatumVeraendern
                                    ZeitAkt.Zeitbalken.Width = MitFang(ZeitAkt.AnfangsWidth, -cxNeu, SnapDistance, xDifferenzNK, 0)
                                    ZeitAkt.Zeitbalken.Left = MitFang(ZeitAkt.AnfangsLeft, cxNeu, SnapDistance, xDifferenzVK, 0)

                                ' Scaling changes only Width, so VK stays 0, Von is kept and Bis
                                ' moves by NK.
                                Case DragMode2.BalkenSkalieren
                                    ZeitAkt.Zeitbalken.Width = MitFang(ZeitAkt.AnfangsWidth, cxNeu, SnapDistance, xDifferenzNK, 0)

                            End Select

                            ' Computed dates are derived from the stored ZeitraumVon/ZeitraumBis,
                            ' which stay unchanged during the drag, so recomputing them on each
                            ' call does not drift.
                            ZeitAkt.ZeitraumVonBerechnet = clsSigePlanTools.DatumAddiereTage(ZeitAkt.ZeitraumVon, xDifferenzVK)
                            ZeitAkt.ZeitraumBisBerechnet = clsSigePlanTools.DatumAddiereTage(ZeitAkt.ZeitraumBis, xDifferenzVK + xDifferenzNK)


                            ' In a group move this check runs only in the start-changing mode;
                            ' SaveBarDates checks the order again before saving.
                            If DragMode = DragMode2.AnfangsdatumVeraendern Then
                                ' Beim Verändern des Anfangsdatums darf das Enddatum nicht vor dem Anfangsdatum liegen
                                If ZeitAkt.ZeitraumBisBerechnet < ZeitAkt.ZeitraumVonBerechnet Then
                                    ' When the start passes the end, the end is pinned to the new
                                    ' start and the label returns to its starting geometry, so the
                                    ' bar is not drawn reversed.
                                    ZeitAkt.ZeitraumBisBerechnet = ZeitAkt.ZeitraumVonBerechnet
                                    ZeitAkt.Zeitbalken.Left = ZeitAkt.AnfangsLeft
                                    ZeitAkt.Zeitbalken.Width = ZeitAkt.AnfangsWidth
                                End If
                            End If

                        Next
                    Else
                        ' Single-bar branch: same computation as the group loop, applied to the
                        ' bar found by the search.
                        xDifferenzVK = 0
                        xDifferenzNK = 0

                        Select Case DragMode
                            Case DragMode2.BalkenVerschieben
                                _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Left = MitFang(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).AnfangsLeft, cxNeu, SnapDistance, xDifferenzVK, 0)

                            Case DragMode2.AnfangsdatumVeraendern
                                _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Width = MitFang(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).AnfangsWidth, -cxNeu, SnapDistance, xDifferenzNK, 0)
                                _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Left = MitFang(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).AnfangsLeft, cxNeu, SnapDistance, xDifferenzVK, 0)

                            Case DragMode2.BalkenSkalieren
                                _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Width = MitFang(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).AnfangsWidth, cxNeu, SnapDistance, xDifferenzNK, 0)

                        End Select
                        _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumVonBerechnet = clsSigePlanTools.DatumAddiereTage(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumVon, xDifferenzVK)
                        _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumBisBerechnet = clsSigePlanTools.DatumAddiereTage(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumBis, xDifferenzVK + xDifferenzNK)

                        ' Beim Verändern des Anfangsdatums darf das Enddatum nicht vor dem Anfangsdatum liegen
                        If _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumBisBerechnet < _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumVonBerechnet Then
                            ' Unlike the group branch, this check runs in every drag mode, so
                            ' scaling the end before the start also pins the end and restores the
                            ' original geometry.
                            _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumBisBerechnet = _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).ZeitraumVonBerechnet
                            _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Left = _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).AnfangsLeft
                            _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Width = _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).AnfangsWidth
                        End If

                    End If

                End If

                ' Cursor X relative to the bar's own client area, used to choose the cursor shape.
                Dim xPrint = (_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.PointToClient(Cursor.Position).X)


                ' Within 4 pixels of either edge the resize cursor is shown, otherwise the move
                ' cursor; e.g. with width 80 and xPrint 78, 80 - 78 = 2 < 4 gives SizeWE.
                If Math.Abs(xPrint) < 4 Or Math.Abs(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Width - xPrint) < 4 Then
                    _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Cursor = System.Windows.Forms.Cursors.SizeWE
                Else
                    _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken.Cursor = System.Windows.Forms.Cursors.SizeAll

                End If

                ' TooltipLabel is passed ByRef, so a label created inside ShowTooltip is assigned
                ' back to it.
                ShowTooltip(TooltipLabel, _scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex).Zeitbalken, ZeitbalkenZeile, ZeitbalkenIndex)

            End If



        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Writes the date range, its length in days and a description to DurationLabel; Update
    ''' repaints the label immediately instead of waiting for the next paint cycle.
    ''' </summary>
    Private Sub ShowDateRange(VonDatum As DateTime, BisDatum As DateTime, Beschreibung As String)
        Try
            ' Text und Bezeichnung
            Dim Sp As String = clsSigePlanTools.DatumInTT_MM_JJJJ(VonDatum) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(BisDatum)


            ' The day difference plus one counts both end dates, so a difference of 0 shows a
            ' duration of 1.
            Dim wo = clsSigePlanTools.DatumDifferenzTage(VonDatum, BisDatum)

            DurationLabel.Text = Sp & " - Dauer (AT): " & Format(wo + 1, "") & " - " & Beschreibung
            DurationLabel.Update()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Hides the tooltip and clears the duration text when the cursor leaves a bar; nothing happens
    ''' for a sender not found in _scheduleRows or before a tooltip exists.
    ''' </summary>
    Private Sub OnBarMouseLeave(sender As Object, e As EventArgs)
        Try

            Dim ZeitbalkenZeile As Integer = -1
            Dim ZeitbalkenIndex As Integer = -1

            ' Indexnummer des Balkens ermitteln
            For CountVG As Integer = 0 To _scheduleRows.Count - 1
                For CountZA As Integer = 0 To _scheduleRows(CountVG).LiBalken.Count - 1
                    If _scheduleRows(CountVG).LiBalken(CountZA).Zeitbalken Is CType(sender, LabelMitBorderColor) Then
                        ZeitbalkenZeile = CountVG
                        ZeitbalkenIndex = CountZA
                        Exit For
                    End If
                Next
            Next


            If ZeitbalkenZeile > -1 Then

                If Not TooltipLabel Is Nothing Then
                    TooltipLabel.Visible = False
                    DurationLabel.Text = ""
                End If

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Commits the computed dates of the dragged bar, or of every selected bar in a group move, to
    ''' ZeitraumVon/ZeitraumBis and to the database; in a group move Zeile is used only for the
    ''' description passed to ShowDateRange.
    ''' </summary>
    Private Sub SaveBarDates(Zeile As Integer, Index As Integer)
        Try

            If _editLevel < 2 Then Exit Sub

            ' MinDatum/MaxDatum start at the opposite extremes so the first changed bar sets both;
            ' MinDatum < MaxValue later means at least one bar was written.
            Dim bGeaendert As Boolean = False
            Dim SgpDaten As New DBDaten(AppGlobals.FDB)
            Dim MinDatum As DateTime = DateTime.MaxValue
            Dim MaxDatum As DateTime = DateTime.MinValue

            If IsGroupMove Then
                For Each Balken As clsBalken In _selectedBars
                    ' Only bars whose computed dates differ from the stored ones are saved, so a
                    ' click without movement does no database work.
                    If Balken.ZeitraumVon <> Balken.ZeitraumVonBerechnet Or Balken.ZeitraumBis <> Balken.ZeitraumBisBerechnet Then
                        bGeaendert = True
                        ' The order is checked again so a reversed range is not stored, whichever
                        ' drag mode produced it.
                        If Balken.ZeitraumBisBerechnet < Balken.ZeitraumVonBerechnet Then Balken.ZeitraumBisBerechnet = Balken.ZeitraumVonBerechnet
                        Balken.ZeitraumVon = Balken.ZeitraumVonBerechnet
                        Balken.ZeitraumBis = Balken.ZeitraumBisBerechnet
                        If Balken.ZeitraumVon < MinDatum Then MinDatum = Balken.ZeitraumVon
                        If Balken.ZeitraumBis > MaxDatum Then MaxDatum = Balken.ZeitraumBis
                        ' Loads this bar's record by GewZeitNr and overwrites two date columns of
                        ' its first row with the date part only; if no row is returned, the
                        ' exception ends the whole save in the Catch block and later bars stay
                        ' unsaved.
                        SgpDaten.HoleDaten(ResourceStrings.LookupString(76392) & Balken.GewZeitNr.ToString(), False, False)
                        SgpDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(44623)) = Balken.ZeitraumVon.Date
                        SgpDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(44981)) = Balken.ZeitraumBis.Date
                        SgpDaten.Speichern("", Nothing)
                        ' The duration label is updated only when exactly one bar is selected.
                        If _selectedBars.Count = 1 Then ShowDateRange(Balken.ZeitraumVon, Balken.ZeitraumBis, _scheduleRows(Zeile).cboGewerk.Text.ToString())
                        CType(MdiParent, frmSgpClsStart).bGanzanders = True
                    End If
                Next
            Else
                If _scheduleRows(Zeile).LiBalken(Index).ZeitraumVon <> _scheduleRows(Zeile).LiBalken(Index).ZeitraumVonBerechnet Or _scheduleRows(Zeile).LiBalken(Index).ZeitraumBis <> _scheduleRows(Zeile).LiBalken(Index).ZeitraumBisBerechnet Then
                    bGeaendert = True
                    If _scheduleRows(Zeile).LiBalken(Index).ZeitraumBisBerechnet < _scheduleRows(Zeile).LiBalken(Index).ZeitraumVonBerechnet Then _scheduleRows(Zeile).LiBalken(Index).ZeitraumBisBerechnet = _scheduleRows(Zeile).LiBalken(Index).ZeitraumVonBerechnet
                    _scheduleRows(Zeile).LiBalken(Index).ZeitraumVon = _scheduleRows(Zeile).LiBalken(Index).ZeitraumVonBerechnet
                    _scheduleRows(Zeile).LiBalken(Index).ZeitraumBis = _scheduleRows(Zeile).LiBalken(Index).ZeitraumBisBerechnet
                    If _scheduleRows(Zeile).LiBalken(Index).ZeitraumVon < MinDatum Then MinDatum = _scheduleRows(Zeile).LiBalken(Index).ZeitraumVon
                    If _scheduleRows(Zeile).LiBalken(Index).ZeitraumBis > MaxDatum Then MaxDatum = _scheduleRows(Zeile).LiBalken(Index).ZeitraumBis
                    SgpDaten.HoleDaten(ResourceStrings.LookupString(76392) & _scheduleRows(Zeile).LiBalken(Index).GewZeitNr.ToString(), False, False)
                    SgpDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(44623)) = _scheduleRows(Zeile).LiBalken(Index).ZeitraumVon.Date
                    SgpDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(44981)) = _scheduleRows(Zeile).LiBalken(Index).ZeitraumBis.Date
                    SgpDaten.Speichern("", Nothing)
                    ShowDateRange(_scheduleRows(Zeile).LiBalken(Index).ZeitraumVon, _scheduleRows(Zeile).LiBalken(Index).ZeitraumBis, _scheduleRows(Zeile).cboGewerk.Text.ToString())
                End If
            End If

            If bGeaendert Then
                If MinDatum < DateTime.MaxValue Then
                    ' If UpdateDateRange returns False, every bar in every row is repositioned
                    ' against _startDate2 here; a True result skips this loop.
                    If Not UpdateDateRange() Then
                        For CountVG As Integer = 0 To _scheduleRows.Count - 1
                            For CountZA As Integer = 0 To _scheduleRows(CountVG).LiBalken.Count - 1
                                PositionBar(_scheduleRows(CountVG).LiBalken(CountZA), _startDate2)
                            Next
                        Next
                        MainPanel.Update()
                    End If
                End If
            End If

            ' Set whether or not anything changed; MdiParent must be a frmSgpClsStart or the cast
            ' throws into the Catch block.
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
            ListPanel.Update()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True and informs the user when the range exceeds 20 years; DateDiff with
    ''' DateInterval.Year counts calendar-year boundaries, so the last day of one year to the first
    ''' day 21 years later counts as 21. Any exception is swallowed and yields False.
    ''' </summary>
    Private Function IsRangeTooLong(VonDatum As DateTime, BisDatum As DateTime) As Boolean
        Dim bZuLang As Boolean = False
        Dim MaxJahre As Integer = 20
        Try
            If DateDiff(DateInterval.Year, VonDatum, BisDatum) > MaxJahre Then
                MsgBox(ResourceStrings.LookupString(139022) & CStr(MaxJahre) & ResourceStrings.LookupString(139115), MsgBoxStyle.Information, ResourceStrings.LookupString(33046))
                bZuLang = True
            End If
        Catch ex As Exception
        End Try
        Return bZuLang
    End Function

    ''' <summary>
    ''' Rebuilds the whole chart: stores the scroll position as a ratio, hides and suspends both
    ''' panels, scrolls home, draws and positions all bars, sets the caption for the time scale,
    ''' then restores the scroll position proportionally.
    ''' </summary>
    Private Sub RedrawChart(pnl As Panel, bNeu As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            UpdateHorizontalScrollbar()
            Dim Startzeit As DateTime = Now

            Dim VertFaktor As Double
            ' The position is kept as Maximum / Value so it survives a changed scroll range; e.g.
            ' Maximum 1000 and Value 250 give 4, and a new Maximum of 1200 later restores 1200 / 4
            ' = 300. A Value of 0 stores 0, avoiding a division by zero.
            If ListPanel.VerticalScroll.Value > 0 Then
                VertFaktor = ListPanel.VerticalScroll.Maximum / ListPanel.VerticalScroll.Value
            Else
                VertFaktor = 0
            End If
            Dim HorzFaktor As Double
            If ListPanel.HorizontalScroll.Value > 0 Then
                HorzFaktor = ListPanel.HorizontalScroll.Maximum / ListPanel.HorizontalScroll.Value
            Else
                HorzFaktor = 0
            End If

            ' Hiding and suspending layout while the bars are rebuilt avoids repainting for every
            ' control change.
            MainPanel.SuspendLayout()
            MainPanel.Visible = False
            ListPanel.SuspendLayout()
            ListPanel.Visible = False

            ' Scrolling home first means positions set by DrawTimeBars and PositionBar are not
            ' offset by the panels' current scroll position.
            Allesnachlinks()
            DrawTimeBars()

            For Each ZeitbalkenZeile As clsZeitbalkenZeile In _scheduleRows
                For Each Balken As clsBalken In ZeitbalkenZeile.LiBalken
                    PositionBar(Balken, _startDate2)
                Next
            Next

            If TooltipLabel IsNot Nothing Then TooltipLabel.Visible = False

            CaptionLabel.Text = ResourceStrings.LookupString(138406)
            ' Time scales other than weeks, days and months keep only the base caption.
            Select Case _timeScale
                Case DatabaseUpdater.SelectionKind.Wochen
                    CaptionLabel.Text = CaptionLabel.Text & ResourceStrings.LookupString(138373)
                Case DatabaseUpdater.SelectionKind.Tage
                    CaptionLabel.Text = CaptionLabel.Text & ResourceStrings.LookupString(75749)
                Case DatabaseUpdater.SelectionKind.Monate
                    CaptionLabel.Text = CaptionLabel.Text & ResourceStrings.LookupString(136802)
            End Select
            TrackGroupBox.Text = CaptionLabel.Text

            MainPanel.ResumeLayout()
            MainPanel.Visible = True
            ListPanel.ResumeLayout()
            ListPanel.Visible = True
            ListPanel.HorizontalScroll.Visible = True
            MainPanel.HorizontalScroll.Visible = True

            ' Scroll ranges are readjusted before restoring, so the stored ratio is applied to the
            ' new Maximum.
            Scrollbalkenanpassen()

            Dim VertPos As Integer
            If VertFaktor = 0 Then
                VertPos = 0
            Else
                VertPos = CInt(ListPanel.VerticalScroll.Maximum / VertFaktor)
            End If
            ' The vertical position is always restored, to 0 when nothing was scrolled; it is sent
            ' through Scrollbalkenneu and also set directly on ListPanel and ScrollPanel.
            Dim ScrollArgsVert As New ScrollEventArgs(ScrollEventType.ThumbPosition, VertPos, ScrollOrientation.VerticalScroll)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgsVert, ListPanel, ScrollPanel)
            ListPanel.VerticalScroll.Value = VertPos
            ScrollPanel.VerticalScroll.Value = VertPos

            Dim HorzPos As Integer
            ' With a factor of 0 the horizontal scroll stays where Allesnachlinks put it;
            ' otherwise a ThumbPosition and an EndScroll event are sent before both panels get the
            ' value directly.
            If HorzFaktor = 0 Then
                HorzPos = 0
            Else
                HorzPos = CInt(ListPanel.HorizontalScroll.Maximum / HorzFaktor)
                Dim ScrollArgsHorz As New ScrollEventArgs(ScrollEventType.ThumbPosition, HorzPos, ScrollOrientation.HorizontalScroll)
                Scrollbalkenneu.Horizontalscrollen(ScrollArgsHorz, ListPanel, MainPanel)
                Dim ScrollArgsEnde As New ScrollEventArgs(ScrollEventType.EndScroll, HorzPos, ScrollOrientation.HorizontalScroll)
                Scrollbalkenneu.Horizontalscrollen(ScrollArgsEnde, ListPanel, MainPanel)
                ListPanel.HorizontalScroll.Value = HorzPos
                MainPanel.HorizontalScroll.Value = HorzPos
            End If

            ListPanel.Update()
            MainPanel.Update()

            CType(MdiParent, frmSgpClsStart).bGanzanders = True
            UpdateHorizontalScrollbar()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls ListPanel with MainPanel horizontally and ListPanel with ScrollPanel vertically to
    ''' position 1 through Scrollbalkenneu, each axis only when its Maximum exceeds 1; each scroll
    ''' is sent as a ThumbPosition event followed by EndScroll.
    ''' </summary>
    Public Sub Allesnachlinks()
        If ListPanel.HorizontalScroll.Maximum > 1 Then
            Dim ScrollArgsStart As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
            Scrollbalkenneu.Horizontalscrollen(ScrollArgsStart, ListPanel, MainPanel)
            Dim ScrollArgsEnde As New ScrollEventArgs(ScrollEventType.EndScroll, 1)
            Scrollbalkenneu.Horizontalscrollen(ScrollArgsEnde, ListPanel, MainPanel)
        End If
        If ListPanel.VerticalScroll.Maximum > 1 Then
            Dim ScrollArgsStart As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgsStart, ListPanel, ScrollPanel)
            ListPanel.Update()
            ScrollPanel.Update()
            Dim ScrollArgsEnde As New ScrollEventArgs(ScrollEventType.EndScroll, 1)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgsEnde, ListPanel, ScrollPanel)
        End If
        ScrollPanel.Refresh()
        ListPanel.Refresh()
    End Sub

    ''' <summary>
    ''' Vertical-only variant of the scroll to position 1, sending a single ThumbPosition event.
    ''' </summary>
    Public Sub Allesnachoben()
        If ListPanel.VerticalScroll.Maximum > 1 Then
            Dim ScrollArgs As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgs, ScrollPanel, ListPanel)
            ListPanel.Update()
            ScrollPanel.Update()
        End If
    End Sub

    ''' <summary>
    ''' Sets the scroll values directly instead of going through Scrollbalkenneu; vertically only
    ''' ListPanel is moved.
    ''' </summary>
    Public Sub rechtsnachlinks()
        If ListPanel.HorizontalScroll.Maximum > 1 Then
            ListPanel.HorizontalScroll.Value = 1
            MainPanel.HorizontalScroll.Value = 1
        End If
        If ListPanel.VerticalScroll.Maximum > 1 Then
            ListPanel.VerticalScroll.Value = 1
        End If
    End Sub

    ''' <summary>
    ''' Ends a click on a bar: if the bar was held and is the selected one, its dragged dates are
    ''' saved; then the selection is updated, with Ctrl adding to it and a plain click replacing it.
    ''' </summary>
    Private Sub OnBarClick(sender As Object, e As EventArgs)
        Try

            If _editLevel < 2 Then Exit Sub

            Dim bGefunden As Boolean = False
            Dim ZeitbalkenZeile As Integer = -1
            Dim ZeitbalkenIndex As Integer = -1

            ' Without IsBarClicked the search is skipped, ZeitbalkenZeile stays -1 and the
            ' selection is left unchanged.
            If IsBarClicked Then
                Dim Balken As Label = CType(sender, Label)
                For CountVG As Integer = 0 To _scheduleRows.Count - 1
                    For CountZA As Integer = 0 To _scheduleRows(CountVG).LiBalken.Count - 1
                        If _scheduleRows(CountVG).LiBalken(CountZA).Zeitbalken Is Balken Then
                            ZeitbalkenZeile = CountVG
                            ZeitbalkenIndex = CountZA
                            Exit For
                        End If
                    Next
                Next

                ' Only the bar recorded in SelectedRow/SelectedBar is saved; a click on another
                ' bar only changes the selection.
                If ZeitbalkenZeile = SelectedRow And ZeitbalkenIndex = SelectedBar Then
                    SaveBarDates(ZeitbalkenZeile, ZeitbalkenIndex)
                    MainPanel.Update()
                End If
            End If

            If TooltipLabel IsNot Nothing Then TooltipLabel.Visible = False

            If ZeitbalkenZeile > -1 Then
                ' Without Ctrl the old selection is cleared first, so the new bar is added to an
                ' empty selection.
                If (ModifierKeys And Keys.Control) = 0 Then ClearSelection()
                SelectBar(_scheduleRows(ZeitbalkenZeile).LiBalken(ZeitbalkenIndex))
            End If

            ListPanel.Focus()
            ListPanel.Update()

            ' Reset last so later DragBar calls without a new press leave the geometry alone.
            IsBarClicked = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#Region "filterbalken"



    ''' <summary>
    ''' Shows a white label near the cursor with the bar's computed date range and updates
    ''' DurationLabel; the label is created on first use and redrawn only when the cursor has moved.
    ''' </summary>
    Private Sub ShowTooltip(ByRef ggLabelVergroessert As LabelMitBorderColor, Balken As Label, Zeile As Integer, ZeitAbschnitt As Integer)
        Try
            ' Static locals keep the last tooltip position between calls so cursor movement can be
            ' measured.
            Static TooltipLastX As Integer = 0
            Static TooltipLastY As Integer = 0

            ' Created once; because the parameter is ByRef the new label is handed back to the
            ' caller's variable.
            If ggLabelVergroessert Is Nothing Then
                ggLabelVergroessert = New LabelMitBorderColor
                ggLabelVergroessert.Visible = False

                'Übernehmen der Fontart und Ausrichtung von Labeleigenschaften,
                'die dann in anderen Unterprogrammen geändert werden
                ggLabelVergroessert.Font = Balken.Font
                ggLabelVergroessert.TextAlign = ContentAlignment.MiddleLeft

                ' autogrößer obwohl kein Text vorhanden, sonst wird von der Seite abgeschnitten
                ggLabelVergroessert.AutoSize = True
                ggLabelVergroessert.Height = Balken.Height
                ggLabelVergroessert.Anchor = Balken.Anchor

                ggLabelVergroessert.BackColor = Drawing.Color.White
                ggLabelVergroessert.ForeColor = Drawing.Color.Black
                ggLabelVergroessert.BorderColor = Drawing.Color.Black

            End If

            ' Added to ListPanel if not already there, so its coordinates are relative to
            ' ListPanel.
            If ListPanel.Controls.Contains(ggLabelVergroessert) = False Then
                ListPanel.Controls.Add(ggLabelVergroessert)
                ggLabelVergroessert.Parent = ListPanel

            End If

            Dim DifCursorPosX As Integer
            ' Distance between the cursor position, offset by 10 pixels, and the stored one; the
            ' stored position is updated right after, so the next call compares against this one.
            DifCursorPosX = ggLabelVergroessert.Parent.PointToClient(Cursor.Position).X + 10 - TooltipLastX
            DifCursorPosX = Math.Abs(DifCursorPosX)

            TooltipLastX = ggLabelVergroessert.Parent.PointToClient(Cursor.Position).X + 10
            Dim DifCursorPosY As Integer
            DifCursorPosY = ggLabelVergroessert.Parent.PointToClient(Cursor.Position).Y + 10 - TooltipLastY
            DifCursorPosY = Math.Abs(DifCursorPosY)

            TooltipLastY = ggLabelVergroessert.Parent.PointToClient(Cursor.Position).Y + 10


            ' Redraws when the label is hidden or the cursor moved by at least one pixel; an
            ' unmoved cursor over a visible label leaves it as it is.
            If ggLabelVergroessert.Visible = False Or (DifCursorPosX > 0 Or DifCursorPosY > 0) Then
                ggLabelVergroessert.Visible = False

                ggLabelVergroessert.SuspendLayout()
                ' Placed 10 pixels right of and below the cursor.
                ggLabelVergroessert.Left = ggLabelVergroessert.Parent.PointToClient(Cursor.Position).X + 10
                ggLabelVergroessert.Top = ggLabelVergroessert.Parent.PointToClient(Cursor.Position).Y + 10
                ggLabelVergroessert.Left = ggLabelVergroessert.Left
                ggLabelVergroessert.Top = ggLabelVergroessert.Top
                Dim iStart, iEnde As DateTime
                ' The computed dates are shown, so during a drag the tooltip previews the range
                ' SaveBarDates would store.
                iStart = _scheduleRows(Zeile).LiBalken(ZeitAbschnitt).ZeitraumVonBerechnet
                iEnde = _scheduleRows(Zeile).LiBalken(ZeitAbschnitt).ZeitraumBisBerechnet
                ggLabelVergroessert.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(iStart) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(iEnde)

                ShowDateRange(iStart, iEnde, _scheduleRows(Zeile).cboGewerk.Text)

                ggLabelVergroessert.Visible = True
                ggLabelVergroessert.BringToFront()
                ggLabelVergroessert.ResumeLayout()
                ListPanel.Update()
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

End Class
