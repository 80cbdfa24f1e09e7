' Moves, edits and copies the bars of this form's schedule chart and keeps the matching database
' rows in step with them. The scroll methods move PlanPanel2, ScrollablePanel and
' KoordinationPanel together. PlanVerschieben reads the plan range from TitleLabel2, shifts that
' range, the related database rows and every bar in _bars by the same number of days, and
' HandleMouseShift calls it with a day count derived from LevelTrackBar. CollectSelectedBars fills
' CopiedBars, and DuplicateSelectedBars later empties it by creating new bars in row DragStartY2
' of PeriodEntries. Database changes set bRechtsanders or bGanzanders on the frmSgpClsStart MDI
' parent, and errors go to clsJvErr.jvErr.
Imports lorreVel

Partial Public Class frmSgpClsVisu
    Inherits Form

    ' Liste der anzuzeigenden Zeilen Baugrunderkundung, Baugrundmodell, Gewerke, Grundwasser

    ' Liste der Balken im Gesamtbild
    ' die gerade ausgewählten Balken
    ' die kopierten Balken, die gerade eingefügt werden
    ' Anfangsdatum des Diagramms
    ' der jeweils markierte balken

    ' Nummer in _bars des letzten markierten balkens

    ' Nummer in PeriodEntries, in der sich der jeweils zuletzt markierte balken befindet.

    Public Sub Nachunten()
        ' Plan geht fast bis ganz runter
        Try
            ' Runs only when PlanPanel2 has a scroll range. PlanPanel2 and ScrollablePanel go to
            ' PlanPanel2's maximum and KoordinationPanel to one less, and each panel is repainted
            ' with Update before the next one is set.
            If PlanPanel2.VerticalScroll.Maximum > PlanPanel2.VerticalScroll.Minimum Then
                PlanPanel2.VerticalScroll.Value = PlanPanel2.VerticalScroll.Maximum
                ScrollablePanel.VerticalScroll.Value = PlanPanel2.VerticalScroll.Maximum
                ScrollablePanel.Update()
                PlanPanel2.Update()
                KoordinationPanel.VerticalScroll.Value = PlanPanel2.VerticalScroll.Maximum - 1
                KoordinationPanel.Update()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart of Nachunten. It moves all three panels to position 1, but only when PlanPanel2
    ''' has a scroll range.
    ''' </summary>
    Public Sub Nachoben()
        Try
            If PlanPanel2.VerticalScroll.Maximum > PlanPanel2.VerticalScroll.Minimum Then
                PlanPanel2.VerticalScroll.Value = 1
                ScrollablePanel.VerticalScroll.Value = 1
                KoordinationPanel.VerticalScroll.Value = 1
                KoordinationPanel.Update()
                ScrollablePanel.Update()
                PlanPanel2.Update()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Verschiebetage may be negative, which moves the plan earlier. For example, 7 moves the start
    ''' and end of the title range, the date columns of both loaded row sets and every bar by one
    ''' week.
    ''' </summary>
    Public Sub PlanVerschieben(ByVal Verschiebetage As Integer)
        ' verschiebt den plan um eine anzahl von tagen
        Dim lDatBeg, lDatEnd As Date
        Try
            Dim psSql As String
            Dim ds As lorreVel.DBDaten
            Me.Cursor = Cursors.WaitCursor
            ' Acts as a guard rather than a loop because the body always returns. A title shorter
            ' than 16 characters is treated as having no date range, so a message is shown and the
            ' trackbar is reset to 0.
            Do While TitleLabel2.Text.Length < 16
                MsgBox(ResourceStrings.LookupString(69874), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                LevelTrackBar.Value = 0
                Me.Cursor = Cursors.Default
                Return
            Loop

            clsSigePlanTools.GesamtddauerinDatums(TitleLabel2.Text, lDatBeg, lDatEnd)

            lDatBeg = lDatBeg.AddDays(Verschiebetage)
            lDatEnd = lDatEnd.AddDays(Verschiebetage)
            TitleLabel2.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(lDatBeg) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(lDatEnd)
            CheckRangeTooLong(lDatBeg, lDatEnd)

            ' in db alle gerätebeschränkungen verschieben
            ' typ12;GE
            ' Gerätebeschränkungen
            ds = New lorreVel.DBDaten(AppGlobals.FDB)
            ' dsb supplies only the key values. The rows that are shifted are then loaded into ds
            ' with a second query built from those keys.
            Dim dsb As New lorreVel.DBDaten(AppGlobals.FDB)
            psSql = ResourceStrings.LookupString(187497) & _projectId & ResourceStrings.LookupString(54824)
            dsb.HoleDaten(psSql, True, False)
            If dsb.AnzahlZeilen > 0 Then
                ' Builds a list of keys. The first key comes after the prefix, each further key is
                ' preceded by the separator fragment, and the closing fragment is added last. For
                ' example, keys 4, 9 and 12 give prefix, 4, separator, 9, separator, 12, suffix.
                psSql = ResourceStrings.LookupString(187690) & dsb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(70016)).ToString
                For iz As Integer = 1 To dsb.AnzahlZeilen - 1
                    psSql = psSql & ResourceStrings.LookupString(19217) & dsb.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(70016)).ToString
                Next
                psSql = psSql & ResourceStrings.LookupString(54824)
                ds.HoleDaten(psSql, False, False)
                For iz As Integer = 0 To ds.AnzahlZeilen - 1
                    ' Both date columns of every loaded row move by the same number of days, so
                    ' each row's duration stays the same. Speichern is called once after all rows
                    ' have changed.
                    ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(40437)) = CDate(ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(40437))).AddDays(Verschiebetage)
                    ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(40442)) = CDate(ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(40442))).AddDays(Verschiebetage)
                Next
                ds.Speichern("", Nothing)
            End If

            ' SisWin 2016.0.0 : Gefährdungsbeurteilung mitverschieben.
            ' typ10;702 - Estrich
            ' Belastbarkeit
            dsb = New lorreVel.DBDaten(AppGlobals.FDB)
            ' Same key-list pattern as the first block, but it uses the key column 44974 and the
            ' date columns 44623 and 44981. ds is reused, and HoleDaten refills it with the second
            ' query's rows.
            psSql = ResourceStrings.LookupString(187768) & _projectId & ResourceStrings.LookupString(54824)
            dsb.HoleDaten(psSql, True, False)
            If dsb.AnzahlZeilen > 0 Then
                psSql = ResourceStrings.LookupString(180778) & dsb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(44974)).ToString
                For iz As Integer = 1 To dsb.AnzahlZeilen - 1
                    psSql = psSql & ResourceStrings.LookupString(19217) & dsb.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(44974)).ToString
                Next
                psSql = psSql & ResourceStrings.LookupString(54824)
                ds.HoleDaten(psSql, False, False)
                For iz As Integer = 0 To ds.AnzahlZeilen - 1
                    ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(44623)) = CDate(ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(44623))).AddDays(Verschiebetage)
                    ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(44981)) = CDate(ds.Tabelle.Rows(iz).Item(ResourceStrings.LookupString(44981))).AddDays(Verschiebetage)
                Next
                ds.Speichern("", Nothing)
            End If

            ' alle anzuzeigenden balken verschieben
            For j As Integer = 0 To _bars.Count - 1
                ' The baseline dates are set to the shifted dates. This keeps start and baseline
                ' equal after the move, so a moved bar shows no difference from its baseline.
                _bars(j)._startDate = _bars(j)._startDate.AddDays(Verschiebetage)
                _bars(j)._baselineStart = _bars(j)._startDate
                _bars(j)._endDate = _bars(j)._endDate.AddDays(Verschiebetage)
                _bars(j)._baselineEnd = _bars(j)._endDate
            Next
            ZeitDarstellungaendern(True)
            ' Resets the trackbar to 0 after each shift. HandleMouseShift reads the absolute
            ' trackbar value, so each release then counts from the new plan position.
            LevelTrackBar.Value = 0
            ' SisWin 2019.1 : Es muss immer der innere Bauablauf gezeigt werden.
            Dim formMDIParent As frmSgpClsStart = DirectCast(MdiParent, frmSgpClsStart)
            formMDIParent.bGanzanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' Sits after the Try block, so the wait cursor is also cleared when an exception has been
        ' caught.
        Me.Cursor = Cursors.Default

    End Sub

    ' SisWin 2019.1:
    Private Sub HandleMouseShift(sender As Object, e As MouseEventArgs) Handles LevelTrackBar.MouseUp
        ' x stays 0 when _viewMode matches none of the three kinds, and PlanVerschieben(0) still
        ' rebuilds the display without moving any dates.
        Dim x As Integer
        Dim lPos As Integer = LevelTrackBar.Value
        Try
            ClearSelection()
            If _viewMode = DatabaseUpdater.SelectionKind.M Then
                ' In the M branch the trackbar value is added as months to PeriodEnd and turned
                ' into a day count. A value of 2 gives between 59 and 62 days, depending on the
                ' months covered.
                Dim lbis As Date = PeriodEnd.AddMonths(LevelTrackBar.Value)
                x = clsSigePlanTools.DatumDifferenzTage(PeriodEnd, lbis)
            End If
            If _viewMode = DatabaseUpdater.SelectionKind.W Then
                ' In the W branch each trackbar step is seven days, so a value of -3 gives -21.
                x = LevelTrackBar.Value * 7
            End If
            If _viewMode = DatabaseUpdater.SelectionKind.T Then
                x = LevelTrackBar.Value
            End If
            PlanVerschieben(x)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub NeueGroesse()
        Dim lScrollPos As Integer
        ' lScrollPos is read after this call and applied to KoordinationPanel, which keeps that
        ' panel aligned with the others. RebuildChart then redraws the chart at the new size.
        Scrollbalkenneu.ApplyPanelScrollPositions(PlanPanel2, ScrollablePanel, TimelineHeaderPanel2, _viewMode, lScrollPos)
        KoordinationPanel.VerticalScroll.Value = lScrollPos
        RebuildChart()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Lets the user edit the baseline dates of the bar at _selectedIndex. The code reads
    ''' _selectedBars(0) after calling ToggleSelection(False), so it relies on that call placing the
    ''' bar first in _selectedBars.
    ''' </summary>
    Private Sub EditBarDates(sender As Object, e As EventArgs) Handles CloseMenuItem.Click
        Dim lDatBeg As Date
        Dim lDatEnd As Date
        Try
            Dim lPicker As New DateTimePicker
            ' hier nur den ersten balken nehmen
            Dim larb As Bar = _bars(_selectedIndex)

            Dim lsichtbareganzeverschieben As Boolean = False
            ToggleSelection(larb, lsichtbareganzeverschieben)

            ' A title under 20 characters has no parsed range. The bounds are then set one year
            ' inside the DateTimePicker limits, so the ±365-day widening below lands exactly on
            ' MinimumDateTime and MaximumDateTime instead of going out of range.
            If TitleLabel2.Text.Length < 20 Then
                lDatBeg = DateTimePicker.MinimumDateTime.AddDays(365)
                lDatEnd = DateTimePicker.MaximumDateTime.AddDays(-365)
            Else
                clsSigePlanTools.GesamtddauerinDatums(TitleLabel2.Text, lDatBeg, lDatEnd)
            End If

            Dim lZeitauswahl As New frmBalkenZeitauswahl
            lZeitauswahl.StartDatePicker.Datum.Value = _selectedBars(0)._startDate
            lZeitauswahl.EndDatePicker.Datum.Value = _selectedBars(0)._endDate
            ' Both pickers allow dates from one year before the plan start to one year after the
            ' plan end.
            lZeitauswahl.StartDatePicker.Datum.MinDate = DateAdd(DateInterval.Day, -365, lDatBeg)
            lZeitauswahl.StartDatePicker.Datum.MaxDate = DateAdd(DateInterval.Day, +365, lDatEnd)
            lZeitauswahl.EndDatePicker.Datum.MinDate = DateAdd(DateInterval.Day, -365, lDatBeg)
            lZeitauswahl.EndDatePicker.Datum.MaxDate = DateAdd(DateInterval.Day, +365, lDatEnd)
            Dim lres As DialogResult = lZeitauswahl.ShowDialog()
            If lres = DialogResult.OK Then
                ' Only the baseline fields are written here. CommitBarChanges is then responsible
                ' for applying them to the bar.
                _selectedBars(0)._baselineStart = lZeitauswahl.StartDatePicker.Datum.Value
                _selectedBars(0)._baselineEnd = lZeitauswahl.EndDatePicker.Datum.Value
                CommitBarChanges(_selectedBars(0))
                If DraggedLabel IsNot Nothing Then
                    DraggedLabel.Visible = False
                End If
                DragPending = False
            Else
                ' On cancel the bar is toggled again with True, which undoes the selection change
                ' made before the dialog.
                ToggleSelection(_bars(_selectedIndex), True)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub CollectSelectedBars(sender As Object, e As EventArgs) Handles ResetMenuItem.Click
        Try
            ' den zuletzt markierten mit aufnehmen
            Dim larb As Bar = _bars(_selectedIndex)
            ' Adds the last marked bar to the selection before copying. CopiedBars is not cleared
            ' here, so repeated copy commands keep adding to it until DuplicateSelectedBars
            ' empties it.
            AddToSelection(larb)
            ' alle markierten kopieren
            For k As Integer = 0 To _selectedBars.Count - 1
                ' fehler aufgetaucht: in _bars war zweimal das selbe objekt vorhanden. deshalb hier auch
                ' kontrolle
                If CopiedBars.Contains(_selectedBars(k)) = False Then
                    CopiedBars.Add(_selectedBars(k))
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub DuplicateSelectedBars(sender As Object, e As EventArgs) Handles RefreshMenuItem.Click
        Dim lISuch As Integer
        Dim larb As Bar
        Dim lder As Bar
        Try
            ' DragStartY2 is the target row index into PeriodEntries. Pasting into the same row as
            ' the first copied bar is refused with a message, and nothing is created.
            If DragStartY2 = CopiedBars(0).ZeileNr Then
                MsgBox(ResourceStrings.LookupString(138301), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Return
            Else
                ' copiert worden  z.b. vom gewerk ins bodengutachten
                ' die neuen plausibel im anderen panel ansetzen
                For Each larb In CopiedBars
                    lder = New Bar
                    ' Each pasted bar gets a new label on PlanPanel2. CopyLabel takes its
                    ' appearance from DummyBarLabel2 and wires BarMouseDown, and the remaining
                    ' mouse handlers and the context menu are added right after.
                    lder._bar = New LabelMitBorderColor(PlanPanel2)
                    _bars.Add(lder)
                    lISuch = _bars.Count - 1
                    _bars(lISuch) = lder
                    clsSigePlanTools.CopyLabel(DummyBarLabel2, _bars(lISuch)._bar, AddressOf BarMouseDown)
                    ' unsichtbar ist zu wenig
                    _bars(lISuch)._bar.BorderColor = Color.White
                    Dim lBalkenAlternativeFarbe As System.Drawing.Color = larb._color
                    _bars(lISuch)._bar.BackColor = larb._color
                    AddHandler _bars(lISuch)._bar.MouseUp, AddressOf OnBarMouseUp
                    AddHandler _bars(lISuch)._bar.MouseMove, AddressOf OnBarMouseMove
                    AddHandler _bars(lISuch)._bar.MouseLeave, AddressOf OnBarMouseLeave
                    AddHandler _bars(lISuch)._bar.DoubleClick, AddressOf OnBarDoubleClick
                    _bars(lISuch)._bar.ContextMenuStrip = GridContextMenu

                    Dim ltop As Integer
                    If larb._endOffset > -1 Then
                        ' Both branches place the bar one pixel below the top of the target row's
                        ' label, whatever the source bar's kind.
                        ltop = PeriodEntries(DragStartY2)._label.Top + 1
                    Else
                        ltop = PeriodEntries(DragStartY2)._label.Top + 1
                    End If
                    _bars(lISuch)._bar.Top = ltop
                    _bars(lISuch)._startDate = larb._startDate
                    _bars(lISuch)._baselineStart = _bars(lISuch)._startDate
                    _bars(lISuch)._endDate = larb._endDate
                    _bars(lISuch)._baselineEnd = _bars(lISuch)._endDate
                    _bars(lISuch)._color = larb._color
                    Dim lIsGewerk As Boolean
                    Dim lr As DataRow
                    ' The target row's Kind decides which table receives the new row. A Gewerk row
                    ' stores its key in _startOffset and sets _endOffset to -1, and any other row
                    ' does the reverse, so the -1 marks which table the bar belongs to.
                    If PeriodEntries(DragStartY2).Kind = BarKind.Gewerk Then
                        Dim dsGewerk As New lorreVel.DBDaten(AppGlobals.FDB)
                        dsGewerk.HoleDaten(ResourceStrings.LookupString(94449), True, False)
                        lr = dsGewerk.Tabelle.NewRow
                        lr.Item(ResourceStrings.LookupString(44623)) = _bars(lISuch)._startDate
                        lr.Item(ResourceStrings.LookupString(44981)) = _bars(lISuch)._endDate
                        ' The colour is stored as an unsigned integer, and the new row is tied to
                        ' the target row through PeriodEntries(DragStartY2).Nummer.
                        lr.Item(ResourceStrings.LookupString(44967)) = clsSigePlanTools.ColorToUInteger(_bars(lISuch)._color)
                        lr.Item(ResourceStrings.LookupString(44659)) = PeriodEntries(DragStartY2).Nummer
                        dsGewerk.Tabelle.Rows.Add(lr)
                        dsGewerk.Speichern("", Nothing)
                        Dim formMDIParent As frmSgpClsStart = DirectCast(MdiParent, frmSgpClsStart)
                        formMDIParent.bRechtsanders = True
                        lIsGewerk = True
                        ' nun noch die zugeordnete ndb_nr setzen
                        _bars(lISuch)._startOffset = CInt(lr.Item(ResourceStrings.LookupString(44974)).ToString)
                        _bars(lISuch)._endOffset = -1
                    Else
                        Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
                        ds.HoleDaten(ResourceStrings.LookupString(134968), True, False)
                        lr = ds.Tabelle.NewRow
                        lr.Item(ResourceStrings.LookupString(40437)) = _bars(lISuch)._startDate
                        lr.Item(ResourceStrings.LookupString(180858)) = _bars(lISuch)._endDate
                        lr.Item(ResourceStrings.LookupString(40417)) = clsSigePlanTools.ColorToUInteger(_bars(lISuch)._color)
                        lr.Item(ResourceStrings.LookupString(37955)) = PeriodEntries(DragStartY2).Nummer
                        ds.Tabelle.Rows.Add(lr)
                        ds.Speichern("", Nothing)
                        Dim formMDIParent As frmSgpClsStart = DirectCast(MdiParent, frmSgpClsStart)
                        formMDIParent.bRechtsanders = True
                        _bars(lISuch)._startOffset = -1
                        _bars(lISuch)._endOffset = CInt(lr.Item(ResourceStrings.LookupString(70016)).ToString)
                        lIsGewerk = False
                    End If
                    If lIsGewerk Then
                        ' Gewerk bars are drawn taller and others shorter, scaled by UiScale. At
                        ' UiScale 1 this is +3 or -1 pixels, and at 1.5 it is +2 or -1.
                        _bars(lISuch)._bar.Height += CInt(3 / DatabaseUpdater.UiScale)
                    Else
                        _bars(lISuch)._bar.Height -= CInt(1 / DatabaseUpdater.UiScale)
                    End If
                    ' PositionBar computes the label's Left and Width from the dates relative to
                    ' PeriodEnd. Those two values are then cached in _index and _depth.
                    PositionBar(_bars(lISuch)._bar, PeriodEnd, _bars(lISuch)._startDate, _bars(lISuch)._endDate)
                    _bars(lISuch)._index = _bars(lISuch)._bar.Left
                    _bars(lISuch)._depth = _bars(lISuch)._bar.Width
                    lISuch = _bars.Count - 1
                Next
                ' Both lists are emptied after pasting, so the same copy cannot be pasted twice
                ' without copying again.
                CopiedBars.Clear()
                _selectedBars.Clear()
            End If
            Dim frm As frmSgpClsStart = DirectCast(MdiParent, frmSgpClsStart)
            frm.bRechtsanders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub OnRefreshClick2(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        Try
            ' ClearSelection is the only action of this handler; any exception from it goes to the
            ' shared error handler.
            ClearSelection()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' pNr 0 means nothing was chosen, and the method returns without touching the database.
    ''' </summary>
    Private Sub ReplaceSectionData(pNr As Integer)
        Try
            ' gewählte gewerke mit gerätebeschränkungen übernehmen

            If pNr = 0 Then Return
            Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dsg As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim lGeladen As Boolean = dsg.HoleDaten(ResourceStrings.LookupString(75068) & pNr.ToString, True, False)
            ' Without source rows for pNr there is nothing to take over, so the user is told and
            ' nothing is changed.
            If dsg.AnzahlZeilen = 0 Then
                MsgBox(ResourceStrings.LookupString(191147), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(81984))
                Return
            End If
            ' gewerkplanzeile
            Dim dswdf As New lorreVel.DBDaten(AppGlobals.FDB)
            dswdf.HoleDaten(ResourceStrings.LookupString(180833) & pNr, True, False)
            ' Rows already present for pNr are replaced only after the user answers Yes. Any other
            ' answer returns before any deletion or insertion.
            If dswdf.AnzahlZeilen > 0 Then
                Dim lAntwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(181196), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
                If lAntwort <> MsgBoxResult.Yes Then Return
                For Each rd As DataRow In dswdf.Tabelle.Rows
                    ' Loads and deletes each existing row one at a time by its key, and Speichern
                    ' is called after each deletion.
                    ds.HoleDaten(ResourceStrings.LookupString(180421) & rd.Item(ResourceStrings.LookupString(70016)).ToString, True, False)
                    ds.Tabelle.Rows(0).Delete()
                    ds.Speichern("", Nothing)
                    DirectCast(MdiParent, frmSgpClsStart).bRechtsanders = True
                Next
            End If

            Dim dswf As New lorreVel.DBDaten(AppGlobals.FDB)
            dswf.HoleDaten(ResourceStrings.LookupString(191212) & pNr.ToString & ResourceStrings.LookupString(180246), True, False)

            ds.HoleDaten(ResourceStrings.LookupString(134968), False, False)
            Dim rv, r, rn As DataRow
            ' Creates one new row for every pair of a dswf row and a dsg row. For example, 3
            ' target rows and 2 source rows give 6 new rows, each with the dsg row's dates, the
            ' dswf row's row number and the colour blue.
            For Each rv In dswf.Tabelle.Rows
                For Each r In dsg.Tabelle.Rows
                    rn = ds.Tabelle.NewRow
                    rn.Item(ResourceStrings.LookupString(37955)) = rv.Item(ResourceStrings.LookupString(37955))
                    rn.Item(ResourceStrings.LookupString(40437)) = r.Item(ResourceStrings.LookupString(44623))
                    rn.Item(ResourceStrings.LookupString(40442)) = r.Item(ResourceStrings.LookupString(44981))
                    rn.Item(ResourceStrings.LookupString(40417)) = clsSigePlanTools.ColorToUInteger(Color.Blue)
                    ds.Tabelle.Rows.Add(rn)
                Next
            Next
            ' Speichern is called once here, after all new rows have been added.
            ds.Speichern("", Nothing)
            Dim formMDIParent As frmSgpClsStart = DirectCast(MdiParent, frmSgpClsStart)
            formMDIParent.bRechtsanders = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub ClearScrollPanel()
        ' löschen
        Try
            ' alle balkendiagramme löschen
            For i As Integer = KoordinationPanel.Controls.Count - 1 To 0 Step -1
                ' Removes the controls from the last index down to 0, so removing a control never
                ' shifts an index the loop still has to visit. Controls.Remove only detaches each
                ' control from the panel and does not dispose it.
                KoordinationPanel.Controls.Remove(KoordinationPanel.Controls(i))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
