' Handles rubber-band selection and editing of time bars on a scheduling chart. Mouse down, move
' and up on the timeline draw a rectangle label, and on release the bars it reaches are added to
' the shared _selectedBars list. While that list is non-empty, BlinkTimer toggles the selected
' borders. Context menu entries act on the selection to recolour, delete or add bars, writing each
' change through a DBDaten record and setting bGanzanders on the MDI parent. After an add or
' delete, UpdateDateRange recomputes the project's overall dates; if it redraws the chart,
' SyncScrollPosition restores the previous scroll position.
Option Strict Off
Option Explicit On

Imports lorreVel

Partial Public Class frmSgpClsSeldarioAblaufPlan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Blink phase flipped by every BlinkTimer tick; True means selected borders currently show
    ''' _barColor, False means _barTextColor.
    ''' </summary>
    Private _highlightSelected As Boolean

    Private Sub OnTimelineMouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Edit level 2 or higher makes the chart read-only, so each mouse handler here returns
            ' before touching selection state.
            If _editLevel >= 2 Then Exit Sub
            Dim e1 As System.Windows.Forms.MouseEventArgs = CType(e, System.Windows.Forms.MouseEventArgs)

            ' DragStartX and _dragStartY hold screen coordinates because GetDateAtPoint converts
            ' them with PointToClient; _dragStartX below is a different member that holds client
            ' coordinates.
            DragStartX = System.Windows.Forms.Cursor.Position.X
            _dragStartY = System.Windows.Forms.Cursor.Position.Y

            ' Writes the row index into _activeRowIndex and the date into _startDate through
            ' ByRef. For an invalid row it sets -1 and hides _dragHandleLabel, so the visibility
            ' test below then fails and the selection is cleared.
            Call GetDateAtPoint(DragStartX, _dragStartY, _activeRowIndex, _startDate)
            _selectedBarIndex = -1
            Dim innerhalbMarkierung As Boolean = False

            ' Hit test of the press against the current rectangle, each edge shifted by the
            ' panel's AutoScrollPosition, which is zero or negative. Example: label X 300 with
            ' AutoScrollPosition.X -100 gives a span starting at 200.
            If _dragHandleLabel.Visible = True Then
                innerhalbMarkierung = True
                Dim hstart As Integer = ListPanel.AutoScrollPosition.Y
                Dim xstart As Integer = ListPanel.AutoScrollPosition.X
                If DragStartX < _dragHandleLabel.Location.X + xstart Or DragStartX > _dragHandleLabel.Location.X + xstart + _dragHandleLabel.Width Then
                    innerhalbMarkierung = False
                End If

                If innerhalbMarkierung = True Then
                    If _dragStartY < _dragHandleLabel.Location.Y + hstart Or _dragStartY > _dragHandleLabel.Location.Y + hstart + _dragHandleLabel.Height Then
                        innerhalbMarkierung = False
                    End If
                End If
            End If

            ' A press outside the rectangle, or with no rectangle showing, drops the whole
            ' selection; a press inside keeps it for a following menu action.
            If innerhalbMarkierung = False Then
                ClearSelection()
            Else
                innerhalbMarkierung = True
            End If

            ' Only the left button starts a new rectangle; a right press leaves things as the hit
            ' test above left them, so the context menu still sees the selection.
            If e1.Button = Windows.Forms.MouseButtons.Left Then
                _dragHandleLabel.Visible = True
                ' The rectangle starts as 1x1 at the press point in the sender's client
                ' coordinates; _dragStartX and _dragStartY2 fix the anchor corner that
                ' OnTimelineMouseMove grows from.
                _dragHandleLabel.Location = New Point(e1.X, e1.Y)
                _dragHandleLabel.Height = 1
                _dragHandleLabel.Width = 1

                _dragStartX = e1.X
                _dragStartY2 = e1.Y
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnTimelineMouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            If _editLevel >= 2 Then Exit Sub
            ' Scroll offsets are added to the rectangle's position before it is compared with each
            ' bar's Location.
            Dim AE As Point = ListPanel.AutoScrollPosition
            Dim vScrollOffset As Integer = AE.Y
            AE = ListPanel.AutoScrollPosition
            Dim hScrollOffset As Integer = AE.X

            ' A plain click still leaves a 1x1 rectangle, so a single press also runs the bar test
            ' below.
            If _dragHandleLabel.Visible = True And _dragHandleLabel.Height > 0 Then

                For aktZeile As Integer = 0 To _scheduleRows.Count - 1

                    Dim lilb As clsZeitbalkenZeile = _scheduleRows(aktZeile)

                    For eilb As Integer = 0 To lilb.LiBalken.Count - 1
                        Dim selLiBalken As clsBalken = lilb.LiBalken(eilb)
                        Dim point As Point = selLiBalken.Zeitbalken.Location
                        ' The rectangle's right edge is not compared: any bar whose left edge is
                        ' at or past the rectangle's left edge and whose vertical span overlaps
                        ' the rectangle gets selected.
                        If point.X < _dragHandleLabel.Location.X + hScrollOffset Then
                            Continue For
                        End If
                        point = selLiBalken.Zeitbalken.Location
                        ' Skips bars that end above the rectangle. Example: a bar at Y 40 with
                        ' height 20 ends at 60, and a rectangle whose top is at 70 skips it.
                        If point.Y + selLiBalken.Zeitbalken.Height < _dragHandleLabel.Location.Y + vScrollOffset Then
                            Continue For
                        End If

                        point = selLiBalken.Zeitbalken.Location
                        If point.Y > _dragHandleLabel.Location.Y + vScrollOffset + _dragHandleLabel.Height Then
                            Continue For
                        End If

                        SelectBar(_scheduleRows(aktZeile).LiBalken(eilb))
                        ' The bar's current left and width are stored as its starting values,
                        ' overwriting any earlier snapshot.
                        selLiBalken.AnfangsLeft = selLiBalken.Zeitbalken.Left
                        selLiBalken.AnfangsWidth = selLiBalken.Zeitbalken.Width

                    Next

                Next

            End If
            ' Always hidden on release, so the next OnTimelineMouseDown finds no visible rectangle
            ' and clears the selection unless something shows the label again.
            _dragHandleLabel.Visible = False
            ListPanel.Focus()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' A label cannot have a negative size, so when the pointer passes above or left of the anchor,
    ''' the location moves to the pointer and the size becomes anchor minus pointer. Example: anchor
    ''' (100,50) and pointer (80,70) give location (80,50), width 20, height 20.
    ''' </summary>
    Private Sub OnTimelineMouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If _editLevel >= 2 Then Exit Sub
            If _dragHandleLabel.Visible Then
                If e.Button = Windows.Forms.MouseButtons.Left Then

                    ' A pointer exactly level with the anchor takes the Else branch and gives
                    ' height 0, which OnTimelineMouseUp treats as no rectangle.
                    If e.Y > _dragStartY2 Then
                        _dragHandleLabel.Height = e.Y - _dragStartY2
                    Else
                        _dragHandleLabel.Location = New Point(_dragHandleLabel.Location.X, e.Y)
                        _dragHandleLabel.Height = _dragStartY2 - e.Y
                    End If

                    If e.X > _dragStartX Then
                        _dragHandleLabel.Width = e.X - _dragStartX
                    Else
                        _dragHandleLabel.Location = New Point(e.X, _dragHandleLabel.Location.Y)
                        _dragHandleLabel.Width = _dragStartX - e.X
                    End If

                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a bar at most once. BlinkTimer is started only on the change from an empty list to one
    ''' bar, and border thickness 2 marks the bar as selected.
    ''' </summary>
    Private Sub SelectBar(ByVal db As clsBalken)
        Try

            If _selectedBars.Contains(db) = False Then
                db.Zeitbalken.BorderColor = _barColor
                db.Zeitbalken.BorderThickness = 2
                If _selectedBars.Count = 0 Then BlinkTimer.Start()
                _selectedBars.Add(db)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Undoes SelectBar for one bar, restoring thickness 1 and _barTextColor, and stops the blink
    ''' once the last selected bar is removed.
    ''' </summary>
    Private Sub DeselectBar(ByVal db As clsBalken)
        Try

            If _selectedBars.Contains(db) = True Then
                Dim x As Boolean = _selectedBars.Remove(db)
                db.Zeitbalken.BorderColor = _barTextColor
                db.Zeitbalken.BorderThickness = 1
                If _selectedBars.Count = 0 Then
                    BlinkTimer.Stop()
                End If

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Borders must be reset before Clear because afterwards the bars are no longer reachable
    ''' through _selectedBars.
    ''' </summary>
    Private Sub ClearSelection()
        Try
            For Each db As clsBalken In _selectedBars
                db.Zeitbalken.BorderColor = _barTextColor
                db.Zeitbalken.BorderThickness = 1
            Next
            _selectedBars.Clear()
            BlinkTimer.Stop()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Converts a screen point into _barTemplate client coordinates, finds the row whose number
    ''' label covers Y, and turns X into a day offset from _startDate2.
    ''' </summary>
    Private Sub GetDateAtPoint(ByVal ePunktMausoben As Integer, ByVal ePunktMausunten As Integer, ByRef blZeile As Integer, ByRef blZeitdatum As Date)
        Try
            Dim pntInbalken As New Point(ePunktMausoben, ePunktMausunten)
            Dim pntC As Point = _barTemplate.PointToClient(pntInbalken)
            Dim point As Point = pntC
            Dim x As Integer = point.X
            point = _barTemplate.PointToClient(pntInbalken)
            Dim Y As Integer = point.Y
            blZeile = -1

            Dim balkenZeilenNummer As Integer
            For zeile As Integer = 0 To _scheduleRows.Count - 1 'zeile ist gewerk
                ' Row number N covers Y from (N-1)*_rowHeight to N*_rowHeight inclusive, e.g. with
                ' _rowHeight 25, row 3 covers 50 to 75. A shared boundary goes to whichever row
                ' comes first in the list, and a label that fails to parse gives 0, covering
                ' -_rowHeight to 0.
                Dim won As Boolean = Integer.TryParse(_scheduleRows(zeile).lblZeileNr.Text.ToString, balkenZeilenNummer)
                Dim untereGrenzeZeile As Integer = (balkenZeilenNummer - 1) * _rowHeight
                Dim obereGrenzeZeile As Integer = (balkenZeilenNummer) * _rowHeight
                If Y <= obereGrenzeZeile And Y >= untereGrenzeZeile Then
                    blZeile = zeile
                    Exit For
                End If
            Next

            ' Rejects a Y that no row covers, and also the last entry of _scheduleRows. It shows a
            ' message with _barTemplate disabled, returns row -1 with the rectangle hidden, and
            ' leaves the date argument unchanged.
            If blZeile < 0 Or blZeile >= _scheduleRows.Count - 1 Then
                _barTemplate.Enabled = False
                MsgBox(ResourceStrings.LookupString(76751), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                _barTemplate.Enabled = True
                blZeile = -1
                _dragHandleLabel.Visible = False
                Exit Sub

            End If

            ' Dividing by SnapDistance turns pixels into days, and subtracting 0.5 before CInt
            ' mostly rounds down. Example with SnapDistance 20: x 55 gives 2.25, so 2. An exact
            ' boundary such as x 60 gives 2.5, which CInt rounds to even, so also 2.
            Dim halbRund As Integer = CInt((x / SnapDistance) - 0.5)

            blZeitdatum = clsSigePlanTools.DatumAddiereTage(_startDate2, halbRund) 'Zeitverschiebung der Maus in Tagen
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the context menu opens and enables items depending on whether a bar was hit
    ''' (_selectedBarIndex above -1) and on the current selection.
    ''' </summary>
    Private Sub UpdateButtonStates(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RowContextMenu.Opening
        Try
            DragStartX = System.Windows.Forms.Cursor.Position.X
            _dragStartY = System.Windows.Forms.Cursor.Position.Y
            Dim zeilen As New List(Of Integer)

            If _selectedBarIndex > -1 Then
                EditMenuItem.Enabled = False
                ' CopyMenuItem is handled by OnDeleteBarClick, so enabling it here enables
                ' deleting the clicked bar.
                CopyMenuItem.Enabled = True
                ' A count below 2 includes an empty selection.
                If _selectedBars.Count < 2 Then
                    PasteMenuItem.Enabled = True
                Else
                    PasteMenuItem.Enabled = False
                End If

                ' Collects the distinct row numbers of the selection. SaveMenuItem is enabled only
                ' when every selected bar lies in one row; an empty selection gives 0 rows and
                ' leaves it disabled.
                For Each db As clsBalken In _selectedBars
                    If zeilen.Contains(db.Zeilenr) = False Then zeilen.Add(db.Zeilenr)
                Next

                If zeilen.Count = 1 Then
                    SaveMenuItem.Enabled = True
                Else
                    SaveMenuItem.Enabled = False
                End If
                EditMenuItem.Enabled = False
                If IsRowSelected(_activeRowIndex, _selectedBarIndex) Then
                    MenuSelectionPath.Enabled = True
                Else
                    MenuSelectionPath.Enabled = False
                End If
                MenuChangeColor.Enabled = True
            Else
                EditMenuItem.Enabled = True
                CopyMenuItem.Enabled = False
                PasteMenuItem.Enabled = False
                SaveMenuItem.Enabled = False
                MenuChangeColor.Enabled = False
                MenuSelectionPath.Enabled = False
            End If

            ' When both indices are above zero, the path item is set again from the same
            ' membership test; with either at zero, the value chosen above stands.
            If _activeRowIndex > 0 And _selectedBarIndex > 0 Then
                Dim offsets As New ScrollOffsets
                offsets.StartOffset = _activeRowIndex
                offsets.EndOffset = _selectedBarIndex
                If IsRowSelected(_activeRowIndex, _selectedBarIndex) Then
                    MenuSelectionPath.Enabled = True
                Else
                    MenuSelectionPath.Enabled = False
                End If
            End If

            ' The print item depends only on whether _pendingBars holds anything, independent of
            ' the selection.
            If _pendingBars.Count > 0 Then
                PrintMenuItem.Enabled = True
            Else
                PrintMenuItem.Enabled = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' True only when the bar at that row and bar index is in the selection. An out-of-range index
    ''' throws and is reported, and the function then returns the default False.
    ''' </summary>
    Private Function IsRowSelected(ByVal einpunktOben As Integer, ByVal BalkenZeile As Integer) As Boolean
        Try
            Dim b As Boolean = False
            If _selectedBars.Count > 0 Then
                If _selectedBars.Contains(_scheduleRows(einpunktOben).LiBalken(BalkenZeile)) Then b = True
            End If
            Return b
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Sub OnColorClick(sender As System.Object, e As System.EventArgs) Handles MenuChangeColor.Click
        Try
            Call ChangeBarColor()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Needs a non-empty selection. After the colour dialog returns OK, each selected bar is
    ''' recoloured in memory and on screen, its record is loaded by GewZeitNr, and the colour is
    ''' stored as an unsigned integer and saved one bar at a time.
    ''' </summary>
    Private Sub ChangeBarColor()

        Try
            If _selectedBars.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(70211), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim aktdatensatz As New DBDaten(AppGlobals.FDB)
            If ColorPicker.ShowDialog() = Windows.Forms.DialogResult.OK Then
                For Each db As clsBalken In _selectedBars

                    db.GewFarbe = ColorPicker.Color
                    db.Zeitbalken.BackColor = ColorPicker.Color
                    ' One DBDaten instance is reused; each HoleDaten call reloads its table, so
                    ' Rows(0) is taken as the current bar's record.
                    aktdatensatz.HoleDaten(ResourceStrings.LookupString(76392) & db.GewZeitNr.ToString, False, False)

                    aktdatensatz.Tabelle.Rows(0)(ResourceStrings.LookupString(44967)) = clsSigePlanTools.ColorToUInteger(db.GewFarbe)
                    aktdatensatz.Speichern("", Nothing)

                Next
                CType(MdiParent, frmSgpClsStart).bGanzanders = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new black bar into the active row starting at _startDate. It saves the record
    ''' first to get its ID, then builds the label from lblDummyBalken, wires the bar mouse handlers
    ''' and places the label.
    ''' </summary>
    Private Sub AddBar(sender As System.Object, e As System.EventArgs) Handles EditMenuItem.Click
        Try
            'Ein neuer Balken mit Standarddauer (Anzahl Tage) wird in die Zeile eingetragen
            Dim zeitraumTage As Integer = 8
            Dim newMarkBalken As New clsBalken

            ' Duration depends on the time scale: x2Wochen gives an end 61 days after the start,
            ' x1Monat 122 days, and any other scale keeps the default of 8.
            Select Case _timeScale
                Case DatabaseUpdater.SelectionKind.x1Woche
                    zeitraumTage = 8
                Case DatabaseUpdater.SelectionKind.x2Wochen
                    zeitraumTage = 61
                Case DatabaseUpdater.SelectionKind.x1Monat
                    zeitraumTage = 122
            End Select
            Dim anfang As Date = _startDate
            Dim ende As Date = clsSigePlanTools.DatumAddiereTage(_startDate, zeitraumTage)

            Dim aktdatensatz As New DBDaten(AppGlobals.FDB)
            ' Stops without changes if the table cannot be loaded.
            If aktdatensatz.HoleDaten(ResourceStrings.LookupString(76295), True, False) = False Then Exit Sub

            Dim newr As DataRow = aktdatensatz.Tabelle.NewRow
            newr(ResourceStrings.LookupString(44659)) = _scheduleRows(_activeRowIndex).BstGewID
            newr(ResourceStrings.LookupString(44623)) = anfang.Date
            newr(ResourceStrings.LookupString(44981)) = ende.Date
            newr(ResourceStrings.LookupString(44967)) = clsSigePlanTools.ColorToUInteger(Color.Black)

            aktdatensatz.Tabelle.Rows.Add(newr)
            aktdatensatz.Speichern("", Nothing)

            CType(MdiParent, frmSgpClsStart).bGanzanders = True ' zwingt den Datensatzverlauf neu aufzubauen
            ' The new record's ID is read from the last table row after saving, so it relies on
            ' Speichern having filled that key column.
            Dim neZeitbalkenNr As Integer = CInt(aktdatensatz.Tabelle.Rows((aktdatensatz.Tabelle.Rows.Count - 1))(ResourceStrings.LookupString(44974)).ToString)

            newMarkBalken.Zeilenr = CInt(_scheduleRows(_activeRowIndex).lblZeileNr.Text) - 1
            newMarkBalken.GewZeitNr = neZeitbalkenNr
            newMarkBalken.AnfangsLeft = 0
            newMarkBalken.AnfangsWidth = 0
            newMarkBalken.GewFarbe = Color.Black
            newMarkBalken.ZeitraumVon = anfang.Date
            newMarkBalken.ZeitraumBis = ende.Date
            newMarkBalken.ZeitraumVonBerechnet = anfang.Date
            newMarkBalken.ZeitraumBisBerechnet = ende.Date

            Dim newBalken As New LabelMitBorderColor
            newMarkBalken.Zeitbalken = newBalken
            clsSigePlanTools.CopyLabel(lblDummyBalken, newMarkBalken.Zeitbalken, AddressOf OnBarMouseDown)
            AddHandler newMarkBalken.Zeitbalken.MouseUp, AddressOf OnBarClick
            AddHandler newMarkBalken.Zeitbalken.MouseMove, AddressOf DragBar
            AddHandler newMarkBalken.Zeitbalken.MouseLeave, AddressOf OnBarMouseLeave

            newMarkBalken.Zeitbalken.BackColor = newMarkBalken.GewFarbe

            ' Vertical position is the row label's Top plus 3 for one specific label text,
            ' otherwise 4, plus 10*UiScale-10; for example, UiScale 1.5 adds 5 pixels.
            If _scheduleRows(_activeRowIndex).lblZeileNr.Text = ResourceStrings.LookupString(23764) Then newMarkBalken.Zeitbalken.Top = _scheduleRows(_activeRowIndex).lblZeileNr.Top + 3 + CInt(10 * DatabaseUpdater.UiScale - 10) Else newMarkBalken.Zeitbalken.Top = _scheduleRows(_activeRowIndex).lblZeileNr.Top + 4 + CInt(10 * DatabaseUpdater.UiScale - 10)

            ' Replaces the value set from the row label above; DeleteSelectedBars indexes
            ' _scheduleRows with Zeilenr, so it must be the list index.
            newMarkBalken.Zeilenr = _activeRowIndex
            newMarkBalken.Zeitbalken.ContextMenuStrip = RowContextMenu
            newMarkBalken.Zeitbalken.Name = ResourceStrings.LookupString(75023) & newMarkBalken.GewZeitNr

            _scheduleRows(_activeRowIndex).LiBalken.Add(newMarkBalken)

            Dim hPosi As Integer = ListPanel.HorizontalScroll.Value
            Dim vPosi As Integer = ListPanel.VerticalScroll.Value

            ' If the project range changed enough to rebuild the chart, only the scroll position
            ' needs restoring; otherwise the chart stays and just the new bar is positioned
            ' relative to _startDate2.
            If UpdateDateRange() = True Then
                SyncScrollPosition(hPosi, vPosi)
            Else
                PositionBar(newMarkBalken, _startDate2)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#Region "Neuberechnung Gesamtdauer"

    ''' <summary>
    ''' Compares the range shown in DescriptionLabel with the project's stored earliest and latest
    ''' dates, rewrites the label when they differ, and returns True only when it has redrawn the
    ''' chart.
    ''' </summary>
    Private Function UpdateDateRange() As Boolean
        Dim leftDate As Date
        Dim rightDate As Date
        Try
            ' Text shorter than 20 characters counts as no range; the MaxValue/MinValue sentinels
            ' make any stored range compare as different.
            If DescriptionLabel.Text.Length < 20 Then
                leftDate = Date.MaxValue
                rightDate = Date.MinValue
            Else
                GesamtddauerinDatums(DescriptionLabel.Text, leftDate, rightDate)
            End If

            Dim von As Date = Date.MaxValue
            Dim bis As Date = Date.MinValue

            Dim sAblauf As New DBDaten(AppGlobals.FDB)
            sAblauf.HoleDaten(ResourceStrings.LookupString(76878) & CStr(_projectId), True, False)

            If sAblauf.AnzahlZeilen > 0 Then
                ' Only the first column is checked for DBNull. With no data, von stays at
                ' MaxValue, so the label is cleared below.
                If sAblauf.Tabelle.Rows(0)(0) Is DBNull.Value = False Then

                    von = CDate(sAblauf.Tabelle.Rows(0)(0))
                    bis = CDate(sAblauf.Tabelle.Rows(0)(1))
                End If
            End If

            If von.Date <> leftDate.Date Or bis.Date <> rightDate.Date Then
                If von = Date.MaxValue Then
                    DescriptionLabel.Text = ""
                Else
                    DescriptionLabel.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(von) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(bis)

                    IsRangeTooLong(von, bis)
                End If

                ' Redraws when the new end lies after _selectedDate or the start moved earlier
                ' than the displayed one. A start comparison against the MaxValue sentinel is
                ' excluded.
                If bis > _selectedDate Or (von.Date < leftDate.Date And leftDate <> Date.MaxValue) Then
                    RedrawChart(MainPanel, False)
                    Return True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Each tick flips _highlightSelected and recolours every selected border; thickness is not
    ''' touched, so selected bars keep thickness 2 while blinking.
    ''' </summary>
    Private Sub ToggleHighlight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlinkTimer.Tick
        Try
            If _highlightSelected = True Then
                _highlightSelected = False
            Else
                _highlightSelected = True
            End If

            Dim dc As clsBalken
            For Each dc In _selectedBars
                If _highlightSelected = True Then
                    dc.Zeitbalken.BorderColor = _barColor
                Else
                    dc.Zeitbalken.BorderColor = _barTextColor
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Wired to CopyMenuItem. It adds the clicked bar to the selection and then deletes the whole
    ''' selection, so other bars selected earlier are deleted with it.
    ''' </summary>
    Private Sub OnDeleteBarClick(sender As System.Object, e As System.EventArgs) Handles CopyMenuItem.Click
        Dim db As clsBalken = _scheduleRows(_activeRowIndex).LiBalken(_selectedBarIndex)
        SelectBar(db)
        DeleteSelectedBars()
    End Sub

    ''' <summary>
    ''' Asks with a singular or plural question. On Yes it deletes each bar's record, removes its
    ''' label from both possible parents, disposes it and drops it from its row list; _selectedBars
    ''' is cleared only after the loop so the For Each is not disturbed.
    ''' </summary>
    Private Sub DeleteSelectedBars()
        Try

            If _selectedBars.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(70448), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim strobelabfrage As String
            If _selectedBars.Count = 1 Then
                strobelabfrage = ResourceStrings.LookupString(138382)
            Else
                strobelabfrage = ResourceStrings.LookupString(138477)
            End If

            If MsgBox(strobelabfrage, MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then

                Dim aktdatensatz As New DBDaten(AppGlobals.FDB)

                Dim BalkenzeitNr As Integer
                For Each db As clsBalken In _selectedBars

                    BalkenzeitNr = db.GewZeitNr
                    aktdatensatz.HoleDaten(ResourceStrings.LookupString(76392) & BalkenzeitNr.ToString, False, False)
                    aktdatensatz.Tabelle.Rows(0).Delete()
                    aktdatensatz.Speichern("", Nothing)

                    CType(MdiParent, frmSgpClsStart).bGanzanders = True 'Zwingt den Datensatzverlauf neu aufzubauen

                    ' The label is removed from both containers because its parent may be either;
                    ' removing a control that is not in a collection does nothing.
                    _barTemplate.Controls.Remove(db.Zeitbalken)
                    ListPanel.Controls.Remove(db.Zeitbalken)
                    db.Zeitbalken.Dispose()

                    _scheduleRows(db.Zeilenr).LiBalken.Remove(db)
                Next
                _selectedBars.Clear()
                BlinkTimer.Stop()
                _dragHandleLabel.Visible = False
            End If

            ' This runs even when the user answers No, so the range check and the parent flag
            ' happen either way.
            Dim hPosi As Integer = ListPanel.HorizontalScroll.Value
            Dim vPosi As Integer = ListPanel.VerticalScroll.Value

            If UpdateDateRange() = True Then
                SyncScrollPosition(hPosi, vPosi)

            End If
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Restores saved scroll values, capped at each bar's Maximum, then copies them to ScrollPanel
    ''' and MainPanel and replays a ThumbPosition scroll event so Scrollbalkenneu aligns the panels.
    ''' </summary>
    Private Sub SyncScrollPosition(ByVal starthorizontalSPosi As Integer, ByVal verticalSPosi As Integer)

        If starthorizontalSPosi > ListPanel.HorizontalScroll.Maximum Then
            ListPanel.HorizontalScroll.Value = ListPanel.HorizontalScroll.Maximum
        Else
            ListPanel.HorizontalScroll.Value = starthorizontalSPosi
        End If

        ListPanel.HorizontalScroll.Value = ListPanel.HorizontalScroll.Value

        If verticalSPosi > ListPanel.VerticalScroll.Maximum Then
            ListPanel.VerticalScroll.Value = ListPanel.VerticalScroll.Maximum
        Else
            ListPanel.VerticalScroll.Value = verticalSPosi
        End If
        ScrollPanel.VerticalScroll.Value = ListPanel.VerticalScroll.Value

        ' MainPanel's horizontal bar is shown only for this assignment and hidden again, so it
        ' stays invisible afterwards.
        MainPanel.HorizontalScroll.Visible = True
        MainPanel.HorizontalScroll.Value = ListPanel.HorizontalScroll.Value
        MainPanel.HorizontalScroll.Visible = False
        ' The current horizontal value is printed only when a debugger is attached.
        If Debugger.IsAttached Then
            Debug.Print(ResourceStrings.LookupString(138443) & CStr(ListPanel.HorizontalScroll.Value))
        End If

        Dim arg As New ScrollEventArgs(ScrollEventType.ThumbPosition, ListPanel.HorizontalScroll.Value)

        Scrollbalkenneu.Horizontalscrollen(arg, ListPanel, MainPanel)

        ListPanel.Refresh()

        ScrollPanel.Refresh()
    End Sub

    ''' <summary>
    ''' Deletes the current selection without adding the clicked bar, unlike OnDeleteBarClick.
    ''' </summary>
    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteBarMenuItem.Click
        DeleteSelectedBars()
    End Sub

    Private Sub OnColorMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeColorMenuItem.Click
        ChangeBarColor()
    End Sub

End Class
