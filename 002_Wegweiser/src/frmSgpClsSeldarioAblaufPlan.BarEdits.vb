' Edits the time bars of a schedule chart and keeps their dates in step between memory and the
' database. Bars are held per row in _scheduleRows(row).LiBalken. _activeRowIndex and
' _selectedBarIndex point at the bar a menu action works on, _selectedBars holds the
' multi-selection, and _pendingBars holds the bars queued by CopySelectedBars until PasteBars
' recreates them in another row. Each bar carries raw dates (ZeitraumVon/Bis) and computed dates
' (the Berechnet pair). Keyboard moves change only the computed pair and then call SaveBarDates,
' while dialog edits, pasting and whole-plan shifts set both pairs. The overall plan range is
' stored as text in DescriptionLabel and parsed back by GesamtddauerinDatums, so PlanVerschieben
' rewrites that text before moving database rows and in-memory bars by the same number of days.
Partial Public Class frmSgpClsSeldarioAblaufPlan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on SaveMenuItem click and queues the current selection for PasteBars. PasteBars clears
    ''' the queue only after every queued bar has been pasted, so until then further copies add to
    ''' it.
    ''' </summary>
    Private Sub CopySelectedBars(ByVal e As System.Object, ByVal g As System.EventArgs) Handles SaveMenuItem.Click
        Try
            For Each ddt As clsBalken In _selectedBars
                ' Bars are appended without clearing; a bar that is already queued is not added
                ' again for the next paste.
                If Not _pendingBars.Contains(ddt) Then _pendingBars.Add(ddt)
            Next
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on PasteMenuItem click and edits the bar at _activeRowIndex/_selectedBarIndex through a
    ''' date dialog prefilled with its raw dates. Only a changed start or end is written to the
    ''' database and triggers repositioning. OK always resets the computed dates to the raw ones,
    ''' while Cancel deselects the bar again.
    ''' </summary>
    Private Sub EditBarPeriod(ByVal e As Object, ByVal g As EventArgs) Handles PasteMenuItem.Click
        Try
            Dim Anfang As Date
            Dim Ende As Date
            Dim dtp As New DateTimePicker()
            If DescriptionLabel.Text.Length < 20 Then
                Anfang = Date.MaxValue
                Ende = Date.MinValue
            Else
                GesamtddauerinDatums(DescriptionLabel.Text, Anfang, Ende)
            End If
            ' The bar is marked as selected while the dialog is open; an index that matches no bar
            ' throws here and is reported through the Catch block.
            SelectBar(_scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex))
            Dim frm As New frmBalkenZeitauswahl
            frm.StartDatePicker.Datum.Value = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumVon
            frm.EndDatePicker.Datum.Value = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumBis
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If frm.StartDatePicker.Datum.Value <> _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumVon Or frm.EndDatePicker.Datum.Value <> _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumBis Then
                    _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumVon = frm.StartDatePicker.Datum.Value
                    _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumBis = frm.EndDatePicker.Datum.Value
                    Dim balk As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' Loads the bar's database record by its GewZeitNr. Rows(0) below needs the
                    ' query to return at least one row; otherwise the exception goes to the Catch
                    ' block, and the in-memory bar keeps the new dates already assigned above.
                    balk.HoleDaten(ResourceStrings.LookupString(76392) + _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).GewZeitNr.ToString, False, False)
                    ' Only the date part is written, so any time of day coming from the dialog
                    ' stays on the in-memory bar but not in the record.
                    balk.Tabelle.Rows(0)(ResourceStrings.LookupString(44623)) = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumVon.Date
                    balk.Tabelle.Rows(0)(ResourceStrings.LookupString(44981)) = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumBis.Date
                    balk.Speichern("", Nothing)
                    ' When UpdateDateRange returns anything other than True, every bar is
                    ' repositioned; when it returns True, only this bar is placed again relative
                    ' to _startDate2.
                    If Not UpdateDateRange() = True Then
                        PositionAllBars()
                    Else
                        PositionBar(_scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex), _startDate2)
                    End If
                End If
                ' These run for every OK result, changed or not, so any pending computed offsets
                ' of this bar are replaced by its raw dates before the tooltip is refreshed.
                _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumVonBerechnet = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumVon
                _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumBisBerechnet = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).ZeitraumBis
                ShowTooltip(TooltipLabel, _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex).Zeitbalken, _activeRowIndex, _selectedBarIndex)
                MainPanel.Update()
                ListPanel.Update()
            Else
                DeselectBar(_scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex))
            End If
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on PrintMenuItem click and recreates each queued bar in the active row: a new label
    ''' built from the template, the same dates and colour, and a new database record whose key
    ''' becomes GewZeitNr. If one bar fails, the Catch block skips Clear, so bars created earlier in
    ''' the loop stay in the row and the database and the queue is kept.
    ''' </summary>
    Private Sub PasteBars(ByVal e As Object, ByVal g As EventArgs) Handles PrintMenuItem.Click
        Dim NeuerBalken As clsBalken
        Try
            If _pendingBars.Count = 0 Then Exit Sub
            ' Only the first queued bar's row is compared, so a queue whose first bar comes from
            ' another row is pasted in full.
            If _activeRowIndex = _pendingBars(0).Zeilenr Then
                MsgBox(ResourceStrings.LookupString(138301), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim NeueGew As New lorreVel.DBDaten(AppGlobals.FDB)
            NeueGew.HoleDaten(ResourceStrings.LookupString(76732), True, False)
            For Each OldBalk As clsBalken In _pendingBars
                NeuerBalken = New clsBalken
                NeuerBalken.Zeitbalken = New LabelMitBorderColor(_barTemplate)
                ' CopyLabel receives the mouse-down handler, and the mouse-up, move and leave
                ' handlers are attached right after, so the pasted bar reacts to clicks and drags.
                clsSigePlanTools.CopyLabel(lblDummyBalken, NeuerBalken.Zeitbalken, AddressOf OnBarMouseDown)
                NeuerBalken.Zeitbalken.BackColor = OldBalk.GewFarbe
                AddHandler NeuerBalken.Zeitbalken.MouseUp, AddressOf OnBarClick
                AddHandler NeuerBalken.Zeitbalken.MouseMove, AddressOf DragBar
                AddHandler NeuerBalken.Zeitbalken.MouseLeave, AddressOf OnBarMouseLeave
                ' The bar sits 3 or 4 pixels below the row's number label, depending on whether
                ' that label's text equals a fixed resource text, plus the scale term CInt(10 *
                ' UiScale - 10). At UiScale 1.5 this adds 5; at 1.25 it adds CInt(2.5) = 2,
                ' because CInt rounds halves to even.
                If _scheduleRows(_activeRowIndex).lblZeileNr.Text = ResourceStrings.LookupString(23764) Then
                    NeuerBalken.Zeitbalken.Top = _scheduleRows(_activeRowIndex).lblZeileNr.Top + 3 + CInt((10 * DatabaseUpdater.UiScale) - 10)
                Else
                    NeuerBalken.Zeitbalken.Top = _scheduleRows(_activeRowIndex).lblZeileNr.Top + 4 + CInt((10 * DatabaseUpdater.UiScale) - 10)
                End If

                NeuerBalken.ZeitraumVon = OldBalk.ZeitraumVon
                NeuerBalken.ZeitraumBis = OldBalk.ZeitraumBis
                NeuerBalken.ZeitraumVonBerechnet = NeuerBalken.ZeitraumVon
                NeuerBalken.ZeitraumBisBerechnet = NeuerBalken.ZeitraumBis
                NeuerBalken.GewFarbe = NeuerBalken.Zeitbalken.BackColor
                ' NeueGew is reloaded for every bar before its new row is appended.
                NeueGew.HoleDaten(ResourceStrings.LookupString(76732), True, False)
                Dim NeueZeile As DataRow = NeueGew.Tabelle.NewRow
                NeueZeile(ResourceStrings.LookupString(57365)) = _scheduleRows(_activeRowIndex).BstGewID
                NeueZeile(ResourceStrings.LookupString(44623)) = NeuerBalken.ZeitraumVon
                NeueZeile(ResourceStrings.LookupString(44981)) = NeuerBalken.ZeitraumBis
                ' The colour is stored as the unsigned integer returned by ColorToUInteger.
                NeueZeile(ResourceStrings.LookupString(44967)) = clsSigePlanTools.ColorToUInteger(NeuerBalken.Zeitbalken.BackColor)
                NeueGew.Tabelle.Rows.Add(NeueZeile)
                NeueGew.Speichern("", Nothing)
                ' The key column is read back from the row after Speichern. It becomes GewZeitNr,
                ' which EditBarPeriod uses to load the record, and also the suffix of the label's
                ' Name.
                NeuerBalken.GewZeitNr = CInt(NeueZeile(ResourceStrings.LookupString(44974)).ToString)
                NeuerBalken.Zeitbalken.Name = ResourceStrings.LookupString(75023) + NeueZeile(ResourceStrings.LookupString(44974)).ToString
                PositionBar(NeuerBalken, _startDate2)
                _scheduleRows(_activeRowIndex).LiBalken.Add(NeuerBalken)
                ' Zeilenr is set to the target row, so a later paste of this bar is checked
                ' against this row by the guard at the top.
                NeuerBalken.Zeilenr = _activeRowIndex
                NeuerBalken.Zeitbalken.ContextMenuStrip = RowContextMenu
                ' The parent form's bGanzanders flag is set for each pasted bar, as
                ' PlanVerschieben also does after a shift.
                DirectCast(MdiParent, frmSgpClsStart).bGanzanders = True
            Next

            ListPanel.Update()
            MainPanel.Update()
            _pendingBars.Clear()
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on MenuSelectionPath click; an error from stale indices is reported through the Catch
    ''' block instead of propagating.
    ''' </summary>
    Private Sub RemoveBar(ByVal e As Object, ByVal g As EventArgs) Handles MenuSelectionPath.Click
        Try
            DeselectBar(_scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex))
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Splits the range text at the first occurrence of a separator text. The start is everything
    ''' before the separator minus one more character; the end is everything from two characters
    ''' past the separator's first character. With the separator at index 11 in a 23-character text,
    ''' characters 0–9 give Anfang and characters 13–22 give Ende, each cut to its date part. If the
    ''' separator is missing, IndexOf returns -1 and Substring throws.
    ''' </summary>
    Public Shared Sub GesamtddauerinDatums(ByVal strGesamt As String, ByRef Anfang As Date, ByRef Ende As Date)
        Dim iTrenner As Integer = strGesamt.IndexOf(ResourceStrings.LookupString(29327))
        Dim sDatum As String = strGesamt.Substring(0, iTrenner - 1)
        Anfang = CDate(sDatum).Date
        sDatum = strGesamt.Substring(iTrenner + 2, strGesamt.Length - iTrenner - 2)
        Ende = CDate(sDatum).Date
    End Sub

    ''' <summary>
    ''' Snaps a moved position to a grid of RasterAbstand units shifted by Offset, returns the
    ''' snapped value, and reports in TagesDiff how many grid steps it lies from AnfangsWert.
    ''' Example: AnfangsWert 100, DeltaWert 37, RasterAbstand 20 and Offset 0 give 137 / 20 = 6.85,
    ''' which rounds to 7, so the result is 140 and TagesDiff is 2. CInt rounds halves to even, so
    ''' 130 snaps down to 120. A RasterAbstand of 0 makes CInt overflow.
    ''' </summary>
    Public Shared Function MitFang(ByVal AnfangsWert As Integer, ByVal DeltaWert As Integer, ByVal RasterAbstand As Integer, ByRef TagesDiff As Integer, Optional ByVal Offset As Integer = 0) As Integer
        Dim iWert As Integer = AnfangsWert + DeltaWert - Offset
        Dim iGefangen As Integer = CInt(iWert / RasterAbstand) * RasterAbstand + Offset
        TagesDiff = CInt((iGefangen - AnfangsWert) / RasterAbstand)
        Return iGefangen
    End Function

    ''' <summary>
    ''' Moves the whole plan by Verschiebetage days: the range text in DescriptionLabel, two sets of
    ''' database records selected through _projectId, and the raw and computed dates of every bar in
    ''' memory, followed by a full redraw. A label shorter than 16 characters counts as having no
    ''' range; the user is told, the trackbar is reset and nothing moves.
    ''' </summary>
    Public Sub PlanVerschieben(ByVal Verschiebetage As Integer)
        Dim Anfang As Date
        Dim Ende As Date
        Try
            Me.Cursor = Cursors.WaitCursor
            If DescriptionLabel.Text.Length < 16 Then
                MsgBox(ResourceStrings.LookupString(69874), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                ZoomTrackBar.Value = 0
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            GesamtddauerinDatums(DescriptionLabel.Text, Anfang, Ende)
            Anfang = Anfang.AddDays(Verschiebetage)
            Ende = Ende.AddDays(Verschiebetage)
            DescriptionLabel.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(Anfang) + ResourceStrings.LookupString(46737) + clsSigePlanTools.DatumInTT_MM_JJJJ(Ende)
            IsRangeTooLong(Anfang, Ende)
            Dim Daten As New lorreVel.DBDaten(AppGlobals.FDB)
            ' Builds the detail query from the project's rows: each row's value of one column is
            ' appended with a separator text, the last character is cut off and a closing text is
            ' added. With no rows, the detail update is skipped entirely.
            Daten.HoleDaten(ResourceStrings.LookupString(69671) + _projectId.ToString, True, False)
            Dim Details As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sSql As String = ResourceStrings.LookupString(70066)
            If Daten.AnzahlZeilen > 0 Then
                For Each Zeile As DataRow In Daten.Tabelle.Rows
                    sSql = sSql + Zeile(ResourceStrings.LookupString(70016)).ToString + ResourceStrings.LookupString(19217)
                Next
                sSql = sSql.Substring(0, sSql.Length - 1)
                sSql += ResourceStrings.LookupString(54824)
                Details.HoleDaten(sSql, True, False)
                For iZeile As Integer = 0 To Details.AnzahlZeilen - 1
                    ' Each date column is shifted only where it holds a value; DBNull entries stay
                    ' empty.
                    If Details.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(40437)) IsNot DBNull.Value Then
                        Details.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(40437)) = CDate(Details.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(40437))).AddDays(Verschiebetage)
                    End If
                    If Details.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(40442)) IsNot DBNull.Value Then
                        Details.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(40442)) = CDate(Details.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(40442))).AddDays(Verschiebetage)
                    End If
                Next
                Details.Speichern("", Nothing)
            End If
            ' sSql is reset so the second query starts from its own prefix instead of extending
            ' the first. Daten is reused for the lookup that supplies the values for this query.
            sSql = ResourceStrings.LookupString(70133)
            Dim Zeiten As New lorreVel.DBDaten(AppGlobals.FDB)
            Daten.HoleDaten(ResourceStrings.LookupString(70085) + _projectId.ToString, True, False)
            If Daten.AnzahlZeilen > 0 Then
                For Each Zeile As DataRow In Daten.Tabelle.Rows
                    sSql = sSql + Zeile(ResourceStrings.LookupString(44974)).ToString + ResourceStrings.LookupString(19217)
                Next
                sSql = sSql.Substring(0, sSql.Length - 1)
                sSql += ResourceStrings.LookupString(54824)
                Zeiten.HoleDaten(sSql, False, False)
                For iZeile As Integer = 0 To Zeiten.AnzahlZeilen - 1
                    If Zeiten.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(44623)) IsNot DBNull.Value Then
                        Zeiten.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(44623)) = CDate(Zeiten.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(44623))).AddDays(Verschiebetage)
                    End If
                    If Zeiten.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(44981)) IsNot DBNull.Value Then
                        Zeiten.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(44981)) = CDate(Zeiten.Tabelle.Rows(iZeile)(ResourceStrings.LookupString(44981))).AddDays(Verschiebetage)
                    End If
                Next
                Zeiten.Speichern("", Nothing)
            End If
            DirectCast(MdiParent, frmSgpClsStart).bGanzanders = True
            ' The in-memory bars are shifted after the database, and both the raw and computed
            ' dates are set, so pending computed offsets are replaced by the shifted raw dates
            ' before RedrawChart.
            For iZeile As Integer = 0 To _scheduleRows.Count - 1
                For iBalken As Integer = 0 To _scheduleRows(iZeile).LiBalken.Count - 1
                    _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumVon = _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumVon.AddDays(Verschiebetage)
                    _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumVonBerechnet = _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumVon
                    _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumBis = _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumBis.AddDays(Verschiebetage)
                    _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumBisBerechnet = _scheduleRows(iZeile).LiBalken(iBalken).ZeitraumBis
                Next
            Next
            RedrawChart(MainPanel, True)
            ' The trackbar returns to 0, so ShiftPlanByWheel reads its next value as an offset
            ' from the newly shifted plan.
            ZoomTrackBar.Value = 0
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Restores the cursor on every path, including the early exit above and errors.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the mouse is released on ZoomTrackBar and converts its value into days for
    ''' PlanVerschieben. In month scale the days come from DatumDifferenzTage between _startDate2
    ''' and _startDate2.AddMonths(value); in week scale they are value × 7, and in day scale value
    ''' itself. A value of -2 in week scale moves the plan back 14 days; any other scale leaves
    ''' iTage at 0.
    ''' </summary>
    Private Sub ShiftPlanByWheel(ByVal e As Object, ByVal g As MouseEventArgs) Handles ZoomTrackBar.MouseUp
        Dim iTage As Integer
        Try
            ClearSelection()
            If _timeScale = DatabaseUpdater.SelectionKind.Monat Then
                Dim dtZiel As Date = _startDate2.AddMonths(ZoomTrackBar.Value)
                iTage = clsSigePlanTools.DatumDifferenzTage(_startDate2, dtZiel)
            End If
            If _timeScale = DatabaseUpdater.SelectionKind.Woche Then iTage = ZoomTrackBar.Value * 7
            If _timeScale = DatabaseUpdater.SelectionKind.Tag Then
                iTage = ZoomTrackBar.Value
            End If
            PlanVerschieben(iTage)
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs on PrevButton click: scrolls to the bottom and focuses the last row's cboGewerk. With
    ''' no rows the index is -1, and because there is no Try here, the exception propagates.
    ''' </summary>
    Private Sub FocusLastRow(ByVal e As Object, ByVal g As EventArgs) Handles PrevButton.Click
        Nachunten()
        _scheduleRows(_scheduleRows.Count - 1).cboGewerk.Focus()
    End Sub

    ''' <summary>
    ''' Scrolls both panels to the bottom when ListPanel can scroll vertically, using Maximum minus
    ''' SmallChange as the bottom value. ListPanel is set again after ScrollPanel, so it ends on
    ''' that value whatever moving ScrollPanel did to it.
    ''' </summary>
    Public Sub Nachunten()
        Try
            If ListPanel.VerticalScroll.Maximum > ListPanel.VerticalScroll.Minimum Then
                ListPanel.VerticalScroll.Value = ListPanel.VerticalScroll.Maximum - ListPanel.VerticalScroll.SmallChange
                ' ScrollPanel is offset by ListPanel's SmallChange rather than its own, so both
                ' panels stop the same distance short of their maximum.
                ScrollPanel.VerticalScroll.Value = ScrollPanel.VerticalScroll.Maximum - ListPanel.VerticalScroll.SmallChange
                ListPanel.VerticalScroll.Value = ListPanel.VerticalScroll.Maximum - ListPanel.VerticalScroll.SmallChange
                ListPanel.Update()
                ScrollPanel.Update()
            End If
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls both panels to the top. The check uses only ListPanel's range, so ScrollPanel stays
    ''' where it is when the list cannot scroll.
    ''' </summary>
    Public Sub Nachoben()
        Try
            If ListPanel.VerticalScroll.Maximum > ListPanel.VerticalScroll.Minimum Then
                ScrollPanel.VerticalScroll.Value = 0
                ListPanel.VerticalScroll.Value = 0
                ListPanel.Update()
                ScrollPanel.Update()
            End If
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub ShowInfoMessage(ByVal e As Object, ByVal g As EventArgs) Handles btnInfo.Click
        Try
            MsgBox(ResourceStrings.LookupString(70290), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the scroll event to Vertikalscrollen together with ScrollPanel and ListPanel, then
    ''' repaints both panels at once.
    ''' </summary>
    Private Sub SyncScroll(ByVal e As Object, ByVal g As ScrollEventArgs)
        Scrollbalkenneu.Vertikalscrollen(g, ScrollPanel, ListPanel)
        ListPanel.Update()
        ScrollPanel.Update()
    End Sub

    ''' <summary>
    ''' Runs on HelpButton click and opens the Excel selection dialog for _projectId in
    ''' Bauablaufplan mode. It passes the range parsed from DescriptionLabel, or one fixed resource
    ''' date for both ends when the label has 9 characters or fewer. The plan name comes from a
    ''' TextBox found by name on the MDI parent; if that control is missing or is not a TextBox, the
    ''' exception goes to the Catch block.
    ''' </summary>
    Private Sub OpenExcelSelection(ByVal e As Object, ByVal g As EventArgs) Handles HelpButton.Click
        Dim Anfang As Date
        Dim Ende As Date
        Try
            Dim frmStart As Form = DirectCast(MdiParent, frmSgpClsStart)
            If DescriptionLabel.Text.Length > 9 Then
                GesamtddauerinDatums(DescriptionLabel.Text, Anfang, Ende)
            Else
                Anfang = CDate(ResourceStrings.LookupString(43940))
                Ende = CDate(ResourceStrings.LookupString(43940))
            End If
            Dim frm As New frmExcelAuswahl(_projectId)
            frm._reportMode = AppGlobals.LogLevel.Bauablaufplan
            frm.sgpName = DirectCast(frmStart.Controls(ResourceStrings.LookupString(138318)), TextBox).Text.ToString
            frm.Start = Anfang
            frm.Ende = Ende
            frm.ShowDialog()
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Handles keys at form level. Delete calls DeleteSelectedBars, PageDown and PageUp scroll, F1
    ''' calls Hilfe.pdfNamedDest with the form's name, and the arrow keys move the selected bars or,
    ''' with the mouse over ZoomTrackBar, the whole plan. The arrow step is 1, 7 or a fixed 30 days
    ''' by scale, whereas ShiftPlanByWheel uses calendar months.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal e As Object, ByVal g As KeyEventArgs) Handles MyBase.KeyDown
        Dim iTage As Integer
        Try
            If g.KeyCode = Keys.Delete Then
                Dim ctl As Control = Me.ActiveControl
                ' Delete is ignored while the focused control's name starts with either of two
                ' prefixes. If no control is active, ctl is Nothing and reading Name ends in the
                ' Catch block.
                If Not ctl.Name.StartsWith(ResourceStrings.LookupString(74753)) And Not ctl.Name.StartsWith(ResourceStrings.LookupString(138686)) Then DeleteSelectedBars()
            End If
            If g.KeyCode = Keys.PageDown Then
                Nachunten()
                g.Handled = True
            End If
            If g.KeyCode = Keys.PageUp Then
                Nachoben()
                g.Handled = True
            End If
            If g.KeyCode = Keys.F1 Then lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
            Select Case _timeScale
                Case DatabaseUpdater.SelectionKind.Tag
                    iTage = 1
                Case DatabaseUpdater.SelectionKind.Woche
                    iTage = 7
                Case DatabaseUpdater.SelectionKind.Monat
                    iTage = 30
            End Select
            If _selectedBars.Count > 0 Then
                ' Ctrl+arrow shifts both computed dates (a move), and Shift+arrow shifts only the
                ' computed end (a resize). With both modifiers or neither, the bars keep their
                ' dates. In week scale, Ctrl+Right moves both computed dates 7 days later.
                If g.KeyCode = Keys.Left And g.Control And Not g.Shift Then
                    For Each Balken As clsBalken In _selectedBars
                        Balken.ZeitraumBisBerechnet = Balken.ZeitraumBisBerechnet.AddDays(-iTage)
                        Balken.ZeitraumVonBerechnet = Balken.ZeitraumVonBerechnet.AddDays(-iTage)
                    Next
                    g.Handled = True
                End If
                If g.KeyCode = Keys.Left And Not g.Control And g.Shift Then
                    For Each Balken As clsBalken In _selectedBars
                        Balken.ZeitraumBisBerechnet = Balken.ZeitraumBisBerechnet.AddDays(-iTage)
                    Next
                    g.Handled = True
                End If
                If g.KeyCode = Keys.Right And g.Control And Not g.Shift Then
                    For Each Balken As clsBalken In _selectedBars
                        Balken.ZeitraumBisBerechnet = Balken.ZeitraumBisBerechnet.AddDays(iTage)
                        Balken.ZeitraumVonBerechnet = Balken.ZeitraumVonBerechnet.AddDays(iTage)
                    Next
                    g.Handled = True
                End If
                If g.KeyCode = Keys.Right And Not g.Control And g.Shift Then
                    For Each Balken As clsBalken In _selectedBars
                        Balken.ZeitraumBisBerechnet = Balken.ZeitraumBisBerechnet.AddDays(iTage)
                    Next
                    g.Handled = True
                End If
                ' SaveBarDates runs whenever bars are selected, whatever key was pressed, and
                ' IsGroupMove is True only for the duration of that call.
                IsGroupMove = True
                SaveBarDates(-1, -1)
                IsGroupMove = False
            End If
            ' The cursor is converted to form coordinates and must lie strictly inside
            ' ZoomTrackBar's bounds. This test is independent of the bar handling above, so with
            ' bars selected, Ctrl+Left over the trackbar moves both the bars and the plan.
            Dim ptMaus As New System.Drawing.Point(System.Windows.Forms.Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y)
            Dim iX As Integer = Me.PointToClient(ptMaus).X
            Dim iY As Integer = Me.PointToClient(ptMaus).Y
            If iX > ZoomTrackBar.Location.X And iX < ZoomTrackBar.Location.X + ZoomTrackBar.Width And iY > ZoomTrackBar.Location.Y And iY < ZoomTrackBar.Location.Y + ZoomTrackBar.Height Then
                If g.KeyCode = Keys.Left Then PlanVerschieben(-iTage)
                If g.KeyCode = Keys.Right Then PlanVerschieben(iTage)
                g.Handled = True
            End If
        Catch xErr As Exception
            lorreVel.clsJvErr.jvErr(xErr, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes scrolling after a size change. Visibility is updated, the scroll positions for the
    ''' current _timeScale are applied, and visibility is updated again so PrevButton reflects the
    ''' state after the positions were applied.
    ''' </summary>
    Public Sub NeueGroesse()
        Dim iScroll As Integer
        UpdateHorizontalScrollbar()
        Scrollbalkenneu.ApplyPanelScrollPositions(ListPanel, ScrollPanel, MainPanel, _timeScale, iScroll)
        UpdateHorizontalScrollbar()
    End Sub

    ''' <summary>
    ''' Forces ListPanel's horizontal scroll bar visible and shows PrevButton only while the list
    ''' has a vertical scroll bar, because the button's click handler jumps to the last row.
    ''' </summary>
    Private Sub UpdateHorizontalScrollbar()
        WindowHelpers.ShowScrollBar(ListPanel.Handle, 0, True)
        ListPanel.HorizontalScroll.Visible = True
        If ListPanel.VerticalScroll.Visible Then
            PrevButton.Visible = True
        Else
            PrevButton.Visible = False
        End If
    End Sub

End Class
