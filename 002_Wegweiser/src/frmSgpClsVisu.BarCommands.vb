' Manages the bars on the plan panel: it creates a bar in the current row and saves it as a new
' record, deletes selected bars together with their records, recolours selected bars, and handles
' mouse up, move, leave and double-click on a bar label. All drawn bars live in _bars, and the
' bars the user picked live in _selectedBars, which ToggleSelection and AddToSelection fill. A bar
' points to its stored record through StartRecordId (progress table) or EndRecordId (period
' table), and -1 marks the unused one. After changes that can move the project span,
' ProjektzeitraumBerechnenundAnzeigengetan recomputes it, and RestoreScrollPosition puts the
' panels back if the view was rebuilt. The create, recolour and delete paths set bRechtsanders on
' the MDI parent.
Imports lorreVel

Partial Public Class frmSgpClsVisu
    Inherits Form

    ' Wenn auf einen Balken doppelgeklickt wird '

    ' Globale Farbliste für einfaches und Gruppe Anlegen eines Balkens '

    ' Implementierung der statischen Liste, die die ausgewählten Balken beinhaltet '




    Private Sub ClearBars()
        ' Each bar's mouse handlers are detached and its label is handed to DeleteControl, then
        ' _bars is emptied; an error outside the inner Try ends the loop early and is reported.
        Try
            ' alle PInfoLAbels löschen '
            For Each barItem As Bar In _bars
                ' RemoveHandler with a fresh delegate still detaches the handler, because
                ' delegates for the same method and instance compare equal; the inner Try keeps
                ' one failing label from stopping the loop.
                Try
                    RemoveHandler barItem.BarLabel.MouseUp, New MouseEventHandler(AddressOf OnBarMouseUp)
                    RemoveHandler barItem.BarLabel.MouseMove, New MouseEventHandler(AddressOf OnBarMouseMove)
                    RemoveHandler barItem.BarLabel.MouseLeave, New EventHandler(AddressOf OnBarMouseLeave)
                Catch ex As Exception

                End Try
                clsSigePlanTools.DeleteControl(barItem.BarLabel, New EventHandler(AddressOf BarMouseDown))
                ' This only clears the loop variable; the bar stays referenced by _bars until
                ' Clear below.
                barItem = Nothing
            Next
            ' After this, every index into _bars (such as _selectedIndex) is out of range until
            ' bars are added again.
            _bars.Clear()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' This menu item always creates a progress bar (isProgress True) in the row at DragStartY2.
    ''' </summary>
    Private Sub OnAddClick(sender As Object, e As EventArgs) Handles SaveMenuItem.Click
        CreateBar(True)
    End Sub

    ' Legt einen neuen Balken in der aktuellen Zeile an '
    Private Sub CreateBar(isProgress As Boolean)
        ' Order matters here: the colour is taken, the record is saved to get its id, the label is
        ' built from the template, and only then is the bar added to _bars and the panel.
        Try
            ' 8 days is the fallback for any view mode not handled by the Select below.
            Dim days As Integer = 8
            ' ScrollOffset cycles 0, 1, 2, 3, 0, so _colorPalette needs at least four entries; for
            ' example offset 3 takes palette(3) and resets to 0 for the next bar.
            Dim barColor As Color = _colorPalette(ScrollOffset)
            If ScrollOffset = 3 Then
                ScrollOffset = 0
            Else
                ScrollOffset += 1
            End If
            ' The view mode sets the bar length added to DropDate: Tage 8, Wochen 61, Monate 122
            ' days, so a bar dropped in month view spans 122 days as passed to DatumAddiereTage.
            Select Case _viewMode
                Case DatabaseUpdater.SelectionKind.Tage
                    days = 8
                Case DatabaseUpdater.SelectionKind.Wochen
                    days = 61
                Case DatabaseUpdater.SelectionKind.Monate
                    days = 122
            End Select
            Dim startDate As DateTime = DropDate
            Dim endDate As DateTime = clsSigePlanTools.DatumAddiereTage(DropDate, days)
            Dim newRow As DataRow
            Dim newId As Integer
            ' Progress records store row number, start and end but no colour; the bar is drawn
            ' black instead.
            If isProgress Then
                Dim progressData As New DBDaten(AppGlobals.FDB)
                progressData.HoleDaten(ResourceStrings.LookupString(94449), True, False)
                newRow = progressData.Tabelle.NewRow()
                newRow.Item(ResourceStrings.LookupString(44659)) = PeriodEntries(DragStartY2).Nummer
                newRow.Item(ResourceStrings.LookupString(44623)) = startDate.Date
                newRow.Item(ResourceStrings.LookupString(44981)) = endDate.Date
                progressData.Tabelle.Rows.Add(newRow)
                progressData.Speichern("", Nothing)
                CType(MdiParent, frmSgpClsStart).bRechtsanders = True
                ' The new id is read from the first row of the table, so this relies on the
                ' freshly saved row being at index 0 after Speichern.
                newId = CInt(progressData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44974)))
            Else
                Dim periodData As New DBDaten(AppGlobals.FDB)
                periodData.HoleDaten(ResourceStrings.LookupString(134968), True, False)
                newRow = periodData.Tabelle.NewRow()
                newRow.Item(ResourceStrings.LookupString(37955)) = PeriodEntries(DragStartY2).Nummer
                newRow.Item(ResourceStrings.LookupString(40437)) = startDate.Date
                newRow.Item(ResourceStrings.LookupString(40442)) = endDate.Date
                ' Only period records carry a colour, stored as the unsigned integer that
                ' ColorToUInteger produces.
                newRow.Item(ResourceStrings.LookupString(40417)) = clsSigePlanTools.ColorToUInteger(barColor)
                periodData.Tabelle.Rows.Add(newRow)
                periodData.Speichern("", Nothing)
                CType(MdiParent, frmSgpClsStart).bRechtsanders = True
                newId = CInt(periodData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(70016)))
            End If

            Dim newBar As New Bar()
            newBar.StartDate = startDate
            newBar.InitialStartDate = startDate
            newBar.EndDate = endDate
            newBar.InitialEndDate = endDate
            If isProgress Then
                newBar.FillColor = Color.Black
            Else
                newBar.FillColor = barColor
            End If
            ' The label is created for PlanPanel2 but only becomes visible once added to
            ' PlanPanel2.Controls further down.
            newBar.BarLabel = New LabelMitBorderColor(PlanPanel2)
            If isProgress Then
                ' Progress bars keep their id in StartRecordId and period bars in EndRecordId;
                ' DeleteBar and ApplyColorToSelected pick the table from which id is set.
                newBar.StartRecordId = newId
                newBar.EndRecordId = -1
            Else
                newBar.StartRecordId = -1
                newBar.EndRecordId = newId
            End If
            newBar.ZeileNr = DragStartY2
            newBar.Caption = PeriodEntries(DragStartY2).TitleLabel.Text
            newBar.BarLabel.ContextMenuStrip = GridContextMenu
            ' CopyLabel copies look and size from the hidden template DummyBarLabel2 and wires
            ' BarMouseDown; the other mouse handlers are attached just below.
            clsSigePlanTools.CopyLabel(DummyBarLabel2, newBar.BarLabel, New MouseEventHandler(AddressOf BarMouseDown))
            newBar.BarLabel.BorderColor = Color.White
            If isProgress Then
                newBar.BarLabel.BackColor = Color.Black
            Else
                newBar.BarLabel.BackColor = barColor
            End If
            AddHandler newBar.BarLabel.MouseUp, AddressOf OnBarMouseUp
            AddHandler newBar.BarLabel.MouseMove, AddressOf OnBarMouseMove
            AddHandler newBar.BarLabel.MouseLeave, AddressOf OnBarMouseLeave
            AddHandler newBar.BarLabel.DoubleClick, AddressOf OnBarDoubleClick
            ' The bar sits one pixel below the top of its row's title label.
            newBar.BarLabel.Top = PeriodEntries(DragStartY2).TitleLabel.Top + 1
            If isProgress Then
                With newBar.BarLabel
                    ' Heights are adjusted by a scale-dependent amount: with UiScale 1.5, progress
                    ' bars grow by CInt(2) = 2 pixels and period bars shrink by CInt(0.67) = 1
                    ' pixel.
                    .Height = .Height + CInt(3 / DatabaseUpdater.UiScale)
                End With
            Else
                With newBar.BarLabel
                    .Height = .Height - CInt(1 / DatabaseUpdater.UiScale)
                End With
            End If
            _bars.Add(newBar)
            PlanPanel2.Controls.Add(newBar.BarLabel)
            ' Scroll positions are captured before the span check because a rebuilt view can move
            ' the scrollbars.
            Dim hScroll As Integer = PlanPanel2.HorizontalScroll.Value
            Dim vScroll As Integer = PlanPanel2.VerticalScroll.Value
            ' If the project span changed, the whole view was redrawn and only the scroll position
            ' needs restoring; otherwise the new label is placed directly and its left and width
            ' are cached in the bar.
            If ProjektzeitraumBerechnenundAnzeigengetan() Then
                RestoreScrollPosition(hScroll, vScroll)
            Else
                PositionBar(newBar.BarLabel, PeriodEnd, newBar.StartDate, newBar.EndDate)
                newBar.LeftPosition = newBar.BarLabel.Left
                newBar.BarWidth = newBar.BarLabel.Width
            End If
            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Stellt die Scrollposition wieder her '
    Private Sub RestoreScrollPosition(hScroll As Integer, vScroll As Integer)
        ' Stored values larger than the current Maximum are clamped, since the rebuilt panel may
        ' be shorter or narrower than before.
        Try
            If hScroll > PlanPanel2.HorizontalScroll.Maximum Then
                PlanPanel2.HorizontalScroll.Value = PlanPanel2.HorizontalScroll.Maximum
            Else
                PlanPanel2.HorizontalScroll.Value = hScroll
            End If
            If vScroll > PlanPanel2.VerticalScroll.Maximum Then
                PlanPanel2.VerticalScroll.Value = PlanPanel2.VerticalScroll.Maximum
            Else
                PlanPanel2.VerticalScroll.Value = vScroll
            End If
            ' The same vertical value is applied to ScrollablePanel so it stays in line with
            ' PlanPanel2.
            If vScroll > ScrollablePanel.VerticalScroll.Maximum Then
                ScrollablePanel.VerticalScroll.Value = ScrollablePanel.VerticalScroll.Maximum
            Else
                ScrollablePanel.VerticalScroll.Value = vScroll
            End If
            Debug.Print(ResourceStrings.LookupString(188002) & ScrollablePanel.VerticalScroll.Value)
            PlanPanel2.Refresh()
            ' The header's horizontal scroll is shown only while its Value is copied from
            ' PlanPanel2, then hidden again.
            TimelineHeaderPanel2.HorizontalScroll.Visible = True
            TimelineHeaderPanel2.HorizontalScroll.Value = PlanPanel2.HorizontalScroll.Value
            TimelineHeaderPanel2.HorizontalScroll.Visible = False
            TimelineHeaderPanel2.Refresh()
            ' A ThumbPosition and then an EndScroll event are passed to Horizontalscrollen, in
            ' that order, to act like a finished scroll drag that syncs the plan and header
            ' panels.
            Dim thumbArgs As New ScrollEventArgs(ScrollEventType.ThumbPosition, PlanPanel2.HorizontalScroll.Value)
            Scrollbalkenneu.Horizontalscrollen(thumbArgs, PlanPanel2, TimelineHeaderPanel2)
            PlanPanel2.Refresh()
            ScrollablePanel.Refresh()
            TimelineHeaderPanel2.Update()
            Dim endArgs As New ScrollEventArgs(ScrollEventType.EndScroll, PlanPanel2.HorizontalScroll.Value)
            Scrollbalkenneu.Horizontalscrollen(endArgs, PlanPanel2, TimelineHeaderPanel2)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Berechnet den Projektzeitraum neu und zeigt ihn an '
    Public Function ProjektzeitraumBerechnenundAnzeigengetan() As Boolean
        ' Returns True only when ZeitDarstellungaendern was called to redraw; errors are reported
        ' and leave the result False.
        Dim changed As Boolean = False
        Dim shownStart, shownEnd, projectStart, projectEnd As DateTime
        Try
            ' A title shorter than 16 characters is treated as showing no span: MaxValue start and
            ' MinValue end make any real project span compare unequal.
            If TitleLabel2.Text.Length < 16 Then
                shownStart = DateTime.MaxValue
                shownEnd = DateTime.MinValue
            Else
                clsSigePlanTools.GesamtddauerinDatums(TitleLabel2.Text, shownStart, shownEnd)
            End If
            ' SigeplanGesamtdauerholen fills projectStart and projectEnd for _projectId.
            clsSigePlanTools.SigeplanGesamtdauerholen(_projectId, True, projectStart, projectEnd)
            If projectStart.Date <> shownStart.Date Or projectEnd.Date <> shownEnd.Date Then
                ' A project start of MaxValue is treated as no span at all, so the title is
                ' cleared.
                If projectStart = DateTime.MaxValue Then
                    TitleLabel2.Text = ""
                Else
                    TitleLabel2.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(projectStart) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(projectEnd)
                    CheckRangeTooLong(projectStart, shownStart)
                End If
                ' The view is redrawn when PeriodStart lies before the project end or the project
                ' now starts before the shown start; other span changes only update the title.
                If PeriodStart < projectEnd Or projectStart.Date < shownStart.Date Then
                    ZeitDarstellungaendern(False)
                    changed = True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return changed
    End Function

    ''' <summary>
    ''' Runs on AboutMenuItem.Click: the bar at _selectedIndex joins the selection and the colour
    ''' dialog opens; _selectedIndex must be a valid index into _bars, as there is no Try here.
    ''' </summary>
    Private Sub OnSelectedBarChanged(sender As Object, e As EventArgs) Handles AboutMenuItem.Click
        Dim currentBar As Bar = _bars(_selectedIndex)
        ' aktiven Balken auswählen '
        AddToSelection(currentBar)
        ApplyColorToSelected()
    End Sub

    ' Setzt die Farbe aller ausgewählten Balken '
    Private Sub ApplyColorToSelected()
        ' With an empty selection the user gets a message and nothing is changed.
        Try
            If _selectedBars.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(187987), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If ColorPicker.ShowDialog() = DialogResult.OK Then
                ' The two DBDaten objects are reused for every bar; each HoleDaten call reloads
                ' just the record for that bar's id.
                Dim periodData As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim progressData As DBDaten = New DBDaten(AppGlobals.FDB)
                Dim newColor As Color = ColorPicker.Color

                For Each selectedBar As Bar In _selectedBars
                    selectedBar.BarLabel.BackColor = newColor
                    selectedBar.FillColor = newColor
                    ' Screen colour is set for every selected bar, while a record is updated only
                    ' for an id above zero.
                    If selectedBar.StartRecordId > 0 Then
                        progressData.HoleDaten(ResourceStrings.LookupString(69964) + selectedBar.StartRecordId.ToString, True, False)
                        progressData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44967)) = clsSigePlanTools.ColorToUInteger(newColor)
                        progressData.Speichern("", Nothing)
                        CType(MdiParent, frmSgpClsStart).bRechtsanders = True
                    End If
                    If selectedBar.EndRecordId > 0 Then
                        periodData.HoleDaten(ResourceStrings.LookupString(135144) + selectedBar.EndRecordId.ToString, True, False)
                        periodData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40417)) = clsSigePlanTools.ColorToUInteger(newColor)
                        periodData.Speichern("", Nothing)
                    End If
                    CType(MdiParent, frmSgpClsStart).bRechtsanders = True
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Recolours whatever is already selected, without adding the bar at _selectedIndex.
    ''' </summary>
    Private Sub OnApplyColorClick(sender As Object, e As EventArgs) Handles ApplyColorMenuItem.Click
        ApplyColorToSelected()
    End Sub


    ''' <summary>
    ''' Handles PrintMenuItem.Click: passes the number of the row at DragStartY2 to
    ''' ReplaceSectionData and then redraws all bars.
    ''' </summary>
    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles PrintMenuItem.Click
        Try
            Dim rowNumber As Integer = PeriodEntries(DragStartY2).Nummer
            ReplaceSectionData(rowNumber)
            ' Balken zeichnen '
            AlleBalkenZeichnen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles ExportMenuItem.Click
        ' Alle ausgewählten Balken löschen '
        Dim answer As MsgBoxResult
        ' The bar at _selectedIndex is added with allowDeselect False, so this toggle can never
        ' remove it from an existing selection.
        Try
            Dim currentBar As Bar = _bars(_selectedIndex)
            Dim allowDeselect = False
            ToggleSelection(currentBar, allowDeselect)
            If _selectedBars.Count = 0 Then MsgBox(ResourceStrings.LookupString(188303))
            ' When the selection is empty no prompt is shown, answer keeps its default, and
            ' nothing is deleted.
            If _selectedBars.Count > 0 Then answer = MsgBox(ResourceStrings.LookupString(188358), MsgBoxStyle.YesNo, ResourceStrings.LookupString(188186))
            If answer = MsgBoxResult.Yes Then
                ' The timer is stopped before deleting so it does not fire against bars that are
                ' being removed.
                RefreshTimer.Stop()
                DeleteSelectedBars()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ' Setzt ausgewählte Balken '
    Private Sub ToggleSelection(selectedBar As Bar, Optional allowDeselect As Boolean = True)
        ' A bar is deselected only when it is already selected and allowDeselect is True;
        ' otherwise it is selected.
        Try
            Dim deselect = _selectedBars.Contains(selectedBar) And allowDeselect
            ' ist der Balken schon aktiv, deaktivieren '
            If deselect = True Then
                With selectedBar.BarLabel
                    ' Deselected bars get DefaultColor with a 1 pixel border, selected bars
                    ' PrimaryColor with 2 pixels.
                    .BorderColor = DefaultColor
                    .BorderThickness = 1
                    _selectedBars.Remove(selectedBar)
                    ' The timer runs only while the selection is non-empty: it is turned off when
                    ' the last bar leaves and on when the first bar joins.
                    If _selectedBars.Count = 0 Then RefreshTimer.Enabled = False
                End With
            Else
                ' aktiviert eine Option '
                With selectedBar.BarLabel
                    .BorderColor = PrimaryColor
                    .BorderThickness = 2
                    If _selectedBars.Count = 0 Then RefreshTimer.Enabled = True
                    ' The Contains check keeps the list free of duplicates when an already
                    ' selected bar is selected again.
                    If _selectedBars.Contains(selectedBar) = False Then _selectedBars.Add(selectedBar)
                End With
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ' Alle aktiven Balken löschen, d.h. aus der DB entfernen '
    Private Sub DeleteSelectedBars()
        ' DeleteBar removes bars from _bars, not from _selectedBars, so iterating _selectedBars
        ' here is unaffected; the selection is cleared afterwards.
        Try
            ' Entferne alle aktiven Balken '
            For Each selectedBar As Bar In _selectedBars
                DeleteBar(selectedBar)
            Next
            ' Projektzeiträume setzen '
            Dim hScroll = PlanPanel2.HorizontalScroll.Value
            Dim vScroll = PlanPanel2.VerticalScroll.Value
            If ProjektzeitraumBerechnenundAnzeigengetan() Then
                ' Wieder die scrollposition '
                RestoreScrollPosition(hScroll, vScroll)
            End If
            ' Clear Liste '
            _selectedBars.Clear()

            ' Set after all deletions so the parent form knows stored data changed.
            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Löscht den aktuellen Balken aus der DB '
    Private Sub DeleteBar(barToDelete As Bar)
        ' Each id above -1 has its own record deleted: the period record through EndRecordId and
        ' the progress record through StartRecordId.
        Try
            ' Löscht den übergebenen Balken '
            Dim barStart, barEnd As DateTime
            If barToDelete.EndRecordId > -1 Then
                Dim periodData As New DBDaten(AppGlobals.FDB)
                ' The record is loaded by id; Rows(0) assumes the query found it.
                periodData.HoleDaten(ResourceStrings.LookupString(135144) + barToDelete.EndRecordId.ToString, True, False)
                ' Die Daten aus der DB holen '
                barStart = CDate(periodData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40437)))
                barEnd = CDate(periodData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40442)))

                ' Datensatz löschen und speichern ...'
                periodData.Tabelle.Rows(0).Delete()
                ' DataRow.Delete only marks the row as deleted; Speichern is then called to write
                ' that to the database.
                periodData.Speichern("", Nothing)
                CType(MdiParent, frmSgpClsStart).bRechtsanders = True
            End If

            ' Den Fortschrittsbalken löschen '
            If barToDelete.StartRecordId > -1 Then
                Dim progressData As New DBDaten(AppGlobals.FDB)

                ' Same steps as for the period record, but on the progress table and its own date
                ' columns.
                progressData.HoleDaten(ResourceStrings.LookupString(69964) + barToDelete.StartRecordId.ToString, True, False)
                ' Die Daten aus der DB holen '
                barStart = CDate(progressData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44623)))
                barEnd = CDate(progressData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44981)))
                ' Datensatz löschen und speichern ...'
                progressData.Tabelle.Rows(0).Delete()
                progressData.Speichern("", Nothing)
                CType(MdiParent, frmSgpClsStart).bRechtsanders = True
            End If

            ' Den Balken vom Schirm weg.
            PlanPanel2.Controls.Remove(barToDelete.BarLabel)
            _bars.Remove(barToDelete)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Wenn eine Linie, also ein Balken verschoben oder grösser bzw kleiner gezogen wird '

    Private Sub OnBarMouseUp(sender As Object, e As EventArgs)
        Dim clickedLabel As Label
        Dim barIndex As Integer

        ' Ist der vorhandene Balken selektiert? '
        Dim found As Boolean = False
        Dim foundIndex As Integer

        Try
            ' Bar mouse handling only works when InteractionState is 2 or more.
            If InteractionState < 2 Then
                Exit Sub
            End If
            ' IsBlinkOn is set by the double-click handler, so the mouse-up following a
            ' double-click is swallowed once and the flag is reset.
            If IsBlinkOn Then
                IsBlinkOn = False
                Exit Sub
            End If
            ' Only a pending drag leads to a commit and a selection change; without it the handler
            ' just refocuses the panel.
            If DragPending Then

                ' Herausfinden welcher Balken getroffen wurde '
                clickedLabel = CType(sender, LabelMitBorderColor)
                ' The sender is matched by reference against each bar's label; the loop stops at
                ' the first match.
                For barIndex = 0 To _bars.Count - 1
                    Dim candidate = _bars(barIndex)
                    If candidate.BarLabel Is clickedLabel Then
                        foundIndex = barIndex
                        ' Wahr, wenn gefunden '
                        found = True
                    End If
                    candidate = Nothing
                    ' Bei doppelt belegten abbrechen '
                    If found Then Exit For
                Next
                ' Aktiven Balken anzeigen ... '
                If found Then
                    ' CommitBarChanges gets the bar under the mouse, then the drag indicator label
                    ' is hidden.
                    CommitBarChanges(_bars(foundIndex))
                    If DraggedLabel IsNot Nothing Then DraggedLabel.Visible = False

                End If

                If found Then
                    ' Strg-Taste gedrückt? '
                    If (ModifierKeys And Keys.Control) = 0 Then ClearSelection()
                    ToggleSelection(_bars(foundIndex), True)
                End If
            End If
            PlanPanel2.Focus()
            PlanPanel2.Update()
            ' DragPending is reset even when no bar matched, so a stale drag never carries into
            ' the next click.
            DragPending = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    'Balken an die Maus 3 Pixel anheften '
    Private Sub OnBarMouseMove(sender As Object, e As EventArgs)
        Try
            ' As in the other handlers, nothing happens below InteractionState 2.
            If InteractionState < 2 Then
                Exit Sub
            End If
            Dim hoveredLabel = DirectCast(sender, LabelMitBorderColor)
            ' Grenzbereich um den Balken '
            Dim edgeWidth = 3
            Dim found = False
            For barIndex As Integer = 0 To _bars.Count - 1
                If _bars(barIndex).BarLabel Is hoveredLabel Then
                    found = True
                    ' offsetX is the horizontal mouse travel in screen pixels since the mouse-down
                    ' position stored in MouseDownScreenX.
                    Dim offsetX As Integer = System.Windows.Forms.Cursor.Position.X - MouseDownScreenX
                    Dim preferredWidth = PlanPanel2.PreferredSize.Width
                    ' Label wurde über Maus-Down gefunden und Verschiebenbutton wurde gedrückt '
                    ' Zuerst die gelabelten verschieben '
                    If DragPending Then
                        ' Schonmal verschiebung ermitteln die Button-Up setzt '
                        Dim newLeft = 0
                        Dim newWidth = 0
                        ' With DragIsShared every selected bar gets the same offset; the hovered
                        ' bar is then moved on its own only if it is not selected, so it is never
                        ' moved twice.
                        If DragIsShared Then
                            For Each selectedBar As Bar In _selectedBars
                                ApplyBarBounds(selectedBar, offsetX, newLeft, newWidth)
                            Next
                        End If

                        ' Das gewählte Label verschieben '
                        ' aber nur wenn nicht schon verschoben '
                        If _selectedBars.Contains(_bars(barIndex)) = False Then
                            ApplyBarBounds(_bars(barIndex), offsetX, newLeft, newWidth)
                        End If

                    End If

                    ' Das Handle ermitteln um zu sehen, ob der Cursor geändert werden muss, um zu vergrößern/verkleinern '
                    Dim cursorX = _bars(barIndex).BarLabel.PointToClient(System.Windows.Forms.Cursor.Position).X

                    ' Handle ermittelt nach Methode: Mausposition X - X des Kontrolle. Die relative Position des Cursor rüber zum Label '
                    If (Math.Abs(cursorX) < edgeWidth) Or (Math.Abs((_bars(barIndex).BarLabel.Width - cursorX)) < edgeWidth) Then
                        ' Cursor auf rechte pfeile ändern '
                        _bars(barIndex).BarLabel.Cursor = Cursors.SizeWE
                    Else
                        ' Cursor auf alle Pfeile ändern für verschieben '
                        _bars(barIndex).BarLabel.Cursor = Cursors.SizeAll
                    End If
                End If
                ' The tooltip is updated for the first bar that matches and the search ends there.
                If found Then
                    UpdateTooltip(barIndex)
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Tooltip anzeigen '
    Private Sub ShowProgress(startDate As DateTime, endDate As DateTime, caption As String)
        ' Builds the status text from the formatted start and end dates, the day count and the
        ' caption, and forces an immediate repaint.
        Try
            ' Das wäre das ToolTip '
            Dim periodText As String = clsSigePlanTools.DatumInTT_MM_JJJJ(startDate) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(endDate)

            ' KorrigierterText für Dauer in Tagen, von Datum bis Datum und Option '
            Dim dayCount As Integer
            ' One is added to the difference below so both ends count: a difference of 0 shows as
            ' 1 day.
            dayCount = clsSigePlanTools.DatumDifferenzTage(startDate, endDate)
            CurrentPeriodLabel2.Text = periodText & ResourceStrings.LookupString(59723) & Format((dayCount + 1), LTxt.B0) & ResourceStrings.LookupString(76858) & caption
            CurrentPeriodLabel2.Update()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ' Indikatoren verstecken '
    Private Sub OnBarMouseLeave(sender As Object, e As EventArgs)
        Dim hasDraggedLabel As Boolean
        Try
            ' Leaving a bar hides the drag indicator and clears the period text, but only when
            ' interaction is active.
            If InteractionState < 2 Then
                Exit Sub
            End If
            hasDraggedLabel = DraggedLabel IsNot Nothing
            If hasDraggedLabel Then DraggedLabel.Visible = False
            CurrentPeriodLabel2.Text = ""
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ' Doppelklick auf einen Balken '
    Private Sub OnBarDoubleClick(sender As Object, e As EventArgs)
        Dim rowNumber As Integer
        Try

            ' The sender is cast before the InteractionState check, so a non-LabelMitBorderColor
            ' sender raises an error that is reported by the Catch.
            Dim clickedLabel As LabelMitBorderColor = DirectCast(sender, LabelMitBorderColor)
            Dim found = False
            Dim clickedBar As Bar = Nothing
            Dim rowNumbers As New List(Of Integer)
            If InteractionState < 2 Then
                Exit Sub
            End If
            Dim barIndex As Integer
            ' The loop does not stop on a match, so if two bars shared a label the last one would
            ' win.
            For barIndex = 0 To _bars.Count - 1
                If _bars(barIndex).BarLabel Is clickedLabel Then
                    found = True
                    clickedBar = _bars(barIndex)
                    rowNumber = clickedBar.ZeileNr
                End If
            Next
            If Not found Then Exit Sub
            AddToSelection(clickedBar)
            ' Only progress bars (StartRecordId above -1) offer to extend the selection to the
            ' following rows.
            If clickedBar.StartRecordId > -1 Then
                If MsgBox(ResourceStrings.LookupString(188173), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                    rowNumbers.Add(rowNumber)
                    ' Rows are gathered from the clicked row on while Kind2 is non-zero: clicking
                    ' row 4 with rows 5 and 6 non-zero and row 7 zero collects 4, 5 and 6.
                    For barIndex = rowNumber + 1 To PeriodEntries.Count - 1
                        If PeriodEntries(barIndex).Kind2 <> 0 Then
                            rowNumbers.Add(barIndex)
                        Else
                            Exit For
                        End If
                    Next

                    ' Every bar whose ZeileNr is in the gathered rows joins the selection.
                    For Each otherBar As Bar In _bars
                        If rowNumbers.Contains(otherBar.ZeileNr) Then
                            AddToSelection(otherBar)
                        End If
                    Next
                End If
            End If
            ' IsBlinkOn makes OnBarMouseUp ignore the next mouse-up, so the double-click does not
            ' also toggle the selection.
            DragPending = False
            IsBlinkOn = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


End Class
