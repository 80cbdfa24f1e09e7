' Builds and manages the bar layer of a plan chart. AlleBalkenZeichnen reads database rows and
' creates one bordered label per bar. It places each label on the PeriodEntries row found by
' number and kind, and sizes it horizontally by date through PositionBar. Mouse handlers on the
' chart and on each bar record the pressed screen point and turn it into a row index and date via
' ScreenToRowAndDate. They then either start a rubber-band selection box or remember the grabbed
' bar, its edge and whether it belongs to the selection. The context menu enables its items from
' that recorded row and bar index. The selection lives in _selectedBars, and adding the first bar
' starts RefreshTimer, whose ticks make the selected borders alternate between two colours.
Imports System.ComponentModel

Partial Public Class frmSgpClsVisu
    Inherits Form

    ''' <summary>
    ''' Flipped on every RefreshTimer tick; decides whether that tick paints selected borders in
    ''' PrimaryColor or DefaultColor.
    ''' </summary>
    Private HighlightSelected As Boolean

    ''' <summary>
    ''' Rebuilds every bar from the database. Each outer row yields bars on its trade row (Kind
    ''' Gewerk), plus bars on the Dependent/Mangel rows reached through a second query. Any
    ''' exception ends the whole rebuild, resumes layout and is reported by jvErr; bars created
    ''' before the failure stay in _bars and on the panel.
    ''' </summary>
    Public Sub AlleBalkenZeichnen()
        Try
            Dim AktuelleZeile As Integer
            Dim Zeilenart As String
            Dim AktuelleBauleistung As Integer
            Dim ThisWindowsTimeStamp As DateTime
            ' Separate instances are kept because dbDataBe.Tabelle is enumerated by the outer loop
            ' while dbData and dbDataBl are reloaded inside it.
            Dim dbData As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbDataBl As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbDataBe As New lorreVel.DBDaten(AppGlobals.FDB)

            ' Layout is suspended while many labels are added; it is resumed both at the normal
            ' end and in the Catch block.
            PlanPanel2.SuspendLayout()

            ' Used only for the elapsed-time output written when a debugger is attached.
            ThisWindowsTimeStamp = DateTime.Now

            ' The query text is the looked-up string followed by _projectId; its rows land in
            ' dbDataBe.Tabelle, which drives the outer loop.
            Dim x = dbDataBe.HoleDaten(ResourceStrings.LookupString(35314) + _projectId.ToString, True, False)

            ' The selection is emptied before the bars are cleared, so _selectedBars holds no bar
            ' from the previous drawing.
            ClearSelection()
            ClearBars()

            'Einträge für Gewerke durchgehen
            For Each dbRow As DataRow In dbDataBe.Tabelle.Rows
                'Für jeden Gewerk die neue Kopfzeile eintragen
                AktuelleZeile = CInt(dbRow(ResourceStrings.LookupString(44659)).ToString)
                ' A null column gives an empty caption for every bar of this row.
                If dbRow(ResourceStrings.LookupString(9775)) Is DBNull.Value Then '' bc07051
                    Zeilenart = ""
                Else
                    Zeilenart = dbRow(ResourceStrings.LookupString(9775)).ToString
                End If

                'Balken sichbar machen
                dbData.HoleDaten(ResourceStrings.LookupString(75068) + AktuelleZeile.ToString + ResourceStrings.LookupString(186647), True, False)

                ' Each row of dbData becomes one bar on the trade row of AktuelleZeile.
                Dim ZeilenNr As Integer = 0
                For Each Balkenzeile As DataRow In dbData.Tabelle.Rows
                    Dim vornB As Date = CDate(Balkenzeile(ResourceStrings.LookupString(44623)))
                    Dim hinterB As Date = CDate(Balkenzeile(ResourceStrings.LookupString(44981)))
                    Dim ZeilenTief As Integer = CInt(Balkenzeile(ResourceStrings.LookupString(44974)).ToString)
                    Dim balkenfarbe As Color
                    ' A null colour gives black; otherwise the stored unsigned integer is
                    ' converted by UIntegerToColor.
                    If Balkenzeile(ResourceStrings.LookupString(44967)) Is DBNull.Value Then
                        balkenfarbe = Color.Black
                    Else
                        balkenfarbe = clsSigePlanTools.UIntegerToColor(CUInt(Balkenzeile(ResourceStrings.LookupString(44967)).ToString))
                    End If


                    '' hier das neue Balken Element einhängen
                    Dim neuarK As New Bar

                    _bars.Add(neuarK)

                    ' Current and baseline dates start equal for a freshly drawn bar.
                    neuarK._startDate = vornB
                    neuarK._baselineStart = vornB
                    neuarK._endDate = hinterB
                    neuarK._baselineEnd = hinterB
                    neuarK._order = ZeilenTief
                    neuarK._color = balkenfarbe
                    neuarK._bar = New LabelMitBorderColor(PlanPanel2) ' Label
                    PlanPanel2.Controls.Add(neuarK._bar)
                    ' The two bar kinds are told apart by which offset is -1: trade bars keep the
                    ' row depth in _startOffset and -1 in _endOffset, while dependent bars below
                    ' do the reverse.
                    neuarK._startOffset = ZeilenTief ' Zeilen Nr.
                    neuarK._endOffset = -1 ' Ursache Auswertung
                    neuarK._caption = Zeilenart ' Zeilen art auswertung
                    ' CopyLabel copies the look of DummyBarLabel2 onto the new label and wires
                    ' BarMouseDown; the other mouse handlers are added right after.
                    neuarK._bar.ContextMenuStrip = GridContextMenu

                    'mit events
                    clsSigePlanTools.CopyLabel(DummyBarLabel2, neuarK._bar, AddressOf BarMouseDown)
                    ' Bars start with a white border; AddToSelection and ClearSelection later
                    ' switch it to PrimaryColor or DefaultColor.
                    neuarK._bar.BorderColor = Color.White
                    neuarK._bar.BackColor = neuarK._color
                    AddHandler neuarK._bar.MouseUp, AddressOf OnBarMouseUp
                    AddHandler neuarK._bar.MouseMove, AddressOf OnBarMouseMove
                    AddHandler neuarK._bar.MouseLeave, AddressOf OnBarMouseLeave
                    AddHandler neuarK._bar.DoubleClick, AddressOf OnBarDoubleClick

                    ' The lookup depends only on AktuelleZeile, so every bar of this outer row
                    ' gets the same row index; -1 means no Gewerk row carries that number, and the
                    ' thrown exception aborts the rebuild.
                    ZeilenNr = FindTradeRowIndex(AktuelleZeile)
                    If ZeilenNr = -1 Then
                        Throw New Exception(ResourceStrings.LookupString(186627) & AktuelleZeile)
                    End If

                    neuarK.ZeileNr = ZeilenNr

                    'Höhe
                    neuarK._bar.Height += CInt(3.0F / DatabaseUpdater.UiScale)
                    ' One pixel below the top of the row label, so the bar sits inside its row.
                    neuarK._bar.Top = PeriodEntries.Item(ZeilenNr)._label.Top + 1


                    ' PeriodEnd is the date origin; ScreenToRowAndDate counts days from the same
                    ' date, so both stay consistent.
                    PositionBar(neuarK._bar, PeriodEnd, neuarK._startDate, neuarK._endDate)
                Next

                '############################################################################
                'Bauleistungen nummern
                Dim dbData2 As New lorreVel.DBDaten(AppGlobals.FDB)
                ' A new DBDaten per outer row; each returned row names the numbers used to find
                ' the dependent bars.
                dbData2.HoleDaten(ResourceStrings.LookupString(186728) + AktuelleZeile.ToString, True, False)

                ' Null number columns become 0, so a missing value is treated the same as an
                ' explicit zero.
                For Each SeldarioRow As DataRow In dbData2.Tabelle.Rows
                    If SeldarioRow(ResourceStrings.LookupString(40922)) Is DBNull.Value Then
                        AktuelleBauleistung = 0
                    Else
                        AktuelleBauleistung = CInt(SeldarioRow(ResourceStrings.LookupString(40922)).ToString)
                    End If

                    Dim Gefährdungsnummer As Integer
                    If SeldarioRow(ResourceStrings.LookupString(37965)) Is DBNull.Value Then
                        Gefährdungsnummer = 0 ' '' bc07051
                    Else
                        Gefährdungsnummer = CInt(SeldarioRow(ResourceStrings.LookupString(37965)).ToString)
                    End If

                    Dim GefaehrdeNr As Integer
                    If SeldarioRow(ResourceStrings.LookupString(60524)) Is DBNull.Value Then
                        GefaehrdeNr = 0 ' '' bc07051
                    Else
                        GefaehrdeNr = CInt(SeldarioRow(ResourceStrings.LookupString(60524)).ToString)
                    End If

                    ' Rows without a number here (null or 0) produce no bars.
                    If AktuelleBauleistung = 0 Then Continue For

                    ' The caption is fetched once per row and shared by every bar it produces.
                    Dim clsReihenfolgen As String = LookupPrimaryText(AktuelleBauleistung, 2)

                    ' All bars for GefaehrdeNr come from this query and are placed on the first
                    ' Dependent or Mangel row with that number.
                    dbDataBl.HoleDaten(ResourceStrings.LookupString(192441) + GefaehrdeNr.ToString + ResourceStrings.LookupString(188095), True, False)

                    For Each Balkenzeile As DataRow In dbDataBl.Tabelle.Rows
                        Dim kzrliste As Integer = CInt(Balkenzeile(ResourceStrings.LookupString(70016)).ToString)
                        Dim modvb As Date = CDate(Balkenzeile(ResourceStrings.LookupString(40437)))
                        Dim moibd As Date = CDate(Balkenzeile(ResourceStrings.LookupString(40442)))

                        '' '' hier das neue Balken Element einhängen
                        Dim balkenfarbe As Color
                        If Balkenzeile(ResourceStrings.LookupString(40417)) Is DBNull.Value Then
                            balkenfarbe = Color.Black '' bc07051
                        Else
                            balkenfarbe = clsSigePlanTools.UIntegerToColor(CUInt(Balkenzeile(ResourceStrings.LookupString(40417))))
                        End If

                        ' Same construction as the trade bars, except for the offsets, the caption
                        ' and the row lookup.
                        Dim neuar As New Bar
                        _bars.Add(neuar)
                        neuar._startDate = modvb
                        neuar._baselineStart = modvb
                        neuar._endDate = moibd
                        neuar._baselineEnd = moibd
                        neuar._order = kzrliste

                        neuar._color = balkenfarbe
                        neuar._bar = New LabelMitBorderColor(PlanPanel2) ' Label
                        PlanPanel2.Controls.Add(neuar._bar)
                        neuar._bar.ContextMenuStrip = GridContextMenu
                        ' -1 in _startOffset marks this as a dependent bar; the list value sits in
                        ' _endOffset.
                        neuar._startOffset = -1 ' Zeilen Nr.
                        neuar._endOffset = kzrliste ' Ursache Auswertung
                        neuar._caption = clsReihenfolgen ' Zeilen art auswertung
                        ' Fehlerbehandlung

                        Dim gefährdungszeilenNr As Integer = FindSubRowIndex(GefaehrdeNr)
                        If gefährdungszeilenNr = -1 Then
                            Throw New Exception(ResourceStrings.LookupString(188074) + GefaehrdeNr.ToString)
                        End If
                        ' FindSubRowIndex returning -1 throws, aborting the rebuild like the
                        ' trade-row case.
                        neuar.ZeileNr = gefährdungszeilenNr

                        'mit events
                        clsSigePlanTools.CopyLabel(DummyBarLabel2, neuar._bar, AddressOf BarMouseDown)
                        neuar._bar.BorderColor = Color.White
                        neuar._bar.BackColor = neuar._color
                        AddHandler neuar._bar.MouseUp, AddressOf OnBarMouseUp
                        AddHandler neuar._bar.MouseMove, AddressOf OnBarMouseMove
                        AddHandler neuar._bar.MouseLeave, AddressOf OnBarMouseLeave
                        AddHandler neuar._bar.DoubleClick, AddressOf OnBarDoubleClick

                        'Höhe
                        neuar._bar.Height -= CInt(1.0F / DatabaseUpdater.UiScale)
                        neuar._bar.Top = PeriodEntries.Item(gefährdungszeilenNr)._label.Top + 1

                        PositionBar(neuar._bar, PeriodEnd, neuar._startDate, neuar._endDate)
                    Next
                Next

            Next

            ' After all labels are positioned, each bar's Left and Width are stored in _index and
            ' _depth; BarMouseDown refreshes the same two fields for the grabbed bar.
            For Each neuarEle As Bar In _bars
                neuarEle._index = neuarEle._bar.Left
                neuarEle._depth = neuarEle._bar.Width
            Next

            PlanPanel2.ResumeLayout()

            ' Timing output is written only under a debugger; otherwise the method ends here.
            If Not Debugger.IsAttached Then Exit Sub
            Dim ThisTime As DateTime = DateTime.Now
            Dim txt As String = ResourceStrings.LookupString(188144)
            ' Prints the Minutes, Seconds and Milliseconds components of the elapsed TimeSpan, not
            ' totals: 1.25 s prints 0, 1 and 250.
            Debug.WriteLine(txt & ThisTime.Subtract(ThisWindowsTimeStamp).Minutes & ResourceStrings.LookupString(137520) & ThisTime.Subtract(ThisWindowsTimeStamp).Seconds & ResourceStrings.LookupString(137506) & ThisTime.Subtract(ThisWindowsTimeStamp).Milliseconds & ResourceStrings.LookupString(137491))

        Catch ex As Exception
            ' Matches the SuspendLayout at the start so the panel resumes layout even after a
            ' failure.
            PlanPanel2.ResumeLayout()
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Zeilen wird in Abhängigkeit vom Gewerknummer zurückgeliefert
    ''' </summary>
    'bc07051
    Private Function FindTradeRowIndex(ByVal GewerkNummer As Integer) As Integer

        ' -1 is returned when no row matches or when the scan throws.
        Dim rtnZeilenNr As Integer = -1
        Try
            For i As Integer = 0 To PeriodEntries.Count - 1
                ' The first index whose Nummer matches and whose Kind is Gewerk wins; a row with
                ' the same number but another kind is skipped.
                If PeriodEntries.Item(i).Nummer = GewerkNummer And PeriodEntries.Item(i).Kind = BarKind.Gewerk Then
                    rtnZeilenNr = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return rtnZeilenNr

    End Function

    ''' <summary>
    ''' Gefährdungszeile wird in Abhängigkeit von der Gefährdungsnummer zurückgegeben
    ''' </summary>
    'bc07051
    Private Function FindSubRowIndex(ByVal Gefaehrdungsnummer As Integer) As Integer

        ' -1 is returned when no row matches or when the scan throws.
        Dim rtnZeilenNr As Integer = -1
        Try
            For i As Integer = 0 To PeriodEntries.Count - 1
                ' Accepts either Dependent or Mangel rows; the first matching index wins.
                If PeriodEntries.Item(i).Nummer = Gefaehrdungsnummer And (PeriodEntries.Item(i).Kind = BarKind.Dependent Or PeriodEntries.Item(i).Kind = BarKind.Mangel) Then
                    rtnZeilenNr = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return rtnZeilenNr

    End Function

    '' Balken wird gezeichnet
    Private Sub PositionBar(ByVal e As LabelMitBorderColor, ByVal g As Date, ByVal o As Date, ByVal s As Date)
        ' Places label e horizontally: g is the origin date, o the bar start, s the bar end
        ' (inclusive). The bar's Top is set by the caller.
        Try

            'Anzahl Tage zwischen Startdatum und Balken Anfang bestimmen
            'links, rechts pixel bestimmen
            'Balken auf X + 1 ausdehnen
            Dim Tage, Dauer As TimeSpan
            Dim vorzuTage, dauerTage As Integer
            Dim LinkePosition, RechtePosition As Integer

            ' Using .Date drops the time of day. With g = 1 Mar, o = 4 Mar and s = 6 Mar,
            ' vorzuTage is 3 and dauerTage is 3, because the end day counts.
            Tage = o.Date.Subtract(g.Date)
            vorzuTage = Tage.Days
            Dauer = s.Date.Subtract(o.Date)
            dauerTage = Dauer.Days + 1

            e.Parent = PlanPanel2
            ' Pixels per day are 14 for Monat, 2 for Woche and 1 for Tag. In the example above,
            ' Monat gives Left 42 and Right 42 + 42 - 1 = 83.
            Select Case _viewMode
                Case DatabaseUpdater.SelectionKind.Monat
                    LinkePosition = vorzuTage * 14
                    RechtePosition = LinkePosition + dauerTage * 14 - 1
                Case DatabaseUpdater.SelectionKind.Woche
                    LinkePosition = vorzuTage * 2
                    RechtePosition = LinkePosition + dauerTage * 2 - 1
                Case DatabaseUpdater.SelectionKind.Tag
                    LinkePosition = vorzuTage * 1
                    RechtePosition = LinkePosition + dauerTage * 1 - 1
                ' Any other view mode throws; the Catch reports it and the label stays
                ' unpositioned.
                Case Else
                    Throw New Exception(ResourceStrings.LookupString(76834))

            End Select
            e.Left = LinkePosition
            ' DisplayRectangle.X shifts the bar by the panel's horizontal scroll offset.
            e.Left += PlanPanel2.DisplayRectangle.X
            ' Width is dauerTage times the pixels per day, e.g. 83 - 42 + 1 = 42 for three days in
            ' Monat mode.
            e.Width = RechtePosition - LinkePosition + 1


            e.Update()
            e.Visible = True

            ' Brought to the front so the bar is drawn above other controls in PlanPanel2.
            e.BringToFront()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    '##############################################################################################################
    '                                          Maus Events
    '##############################################################################################################

    Private Sub ChartMouseDown(sender As Object, e As EventArgs)
        Try
            ' Below InteractionState 2, presses on the chart are ignored.
            If InteractionState < 2 Then Exit Sub
            ' The handler assumes mouse arguments; other EventArgs make DirectCast throw, which
            ' the Catch reports.
            Dim e3 As MouseEventArgs = DirectCast(e, MouseEventArgs)
            IsLoading = False

            MouseDownScreenX = Cursor.Position.X
            MouseDownScreenY = Cursor.Position.Y
            '' die Zeile evtl. Dauer, evtl. Kosten wird für die Kontextmenüebestimmt
            ScreenToRowAndDate(MouseDownScreenX, MouseDownScreenY, DragStartY2, DropDate)
            ' A press on empty chart space forgets the bar index and the selection, so the context
            ' menu takes its no-bar branch.
            _selectedIndex = -1
            ClearSelection()
            Me.Focus()
            ' A left press starts a 1×1 selection box at the click point; DragStartX/DragStartY
            ' are the anchor that ResizeSelectionBox grows from.
            If e3.Button = MouseButtons.Left Then
                SelectedLabel.Visible = True
                SelectedLabel.Location = New Point(e3.X, e3.Y)
                SelectedLabel.Height = 1
                SelectedLabel.Width = 1

                DragStartX = e3.X
                DragStartY = e3.Y

            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Ends the rubber-band selection: each bar overlapping the visible box is passed to
    ''' ToggleSelection, then the box is hidden.
    ''' </summary>
    Private Sub SelectBarsInSelectionBox(sender As Object, e As EventArgs)
        Try
            If InteractionState < 2 Then Exit Sub

            Dim ScrollViewRect As Point
            Dim HorizontalOffset As Integer
            Dim VerticalOffset As Integer
            ' AutoScrollPosition is negative once the panel is scrolled, so adding it shifts the
            ' box coordinates by the scroll amount before comparing.
            ScrollViewRect = PlanPanel2.AutoScrollPosition

            VerticalOffset = ScrollViewRect.Y
            HorizontalOffset = ScrollViewRect.X


            '################################################################################
            ' Selectionsbooxen

            If SelectedLabel.Visible Then

                For Each xBal In _bars
                    ' Four tests reject bars lying entirely left of, right of, above or below the
                    ' box. The comparisons are strict, so a bar that only touches the box edge
                    ' still counts; for example, a bar ending at x 100 and a box starting at 100
                    ' overlap.
                    If xBal._bar.Location.X + xBal._bar.Width < SelectedLabel.Location.X + HorizontalOffset Then Continue For
                    If xBal._bar.Location.X > SelectedLabel.Location.X + HorizontalOffset + SelectedLabel.Width Then Continue For
                    If xBal._bar.Location.Y + xBal._bar.Height < SelectedLabel.Location.Y + VerticalOffset Then Continue For
                    If xBal._bar.Location.Y > SelectedLabel.Location.Y + VerticalOffset + SelectedLabel.Height Then Continue For

                    ToggleSelection(xBal, True)
                Next
            End If
            ' The box is hidden whether or not it was visible, so the next press starts fresh.
            SelectedLabel.Visible = False
            PlanPanel2.Focus()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Grows the box from the fixed anchor. When the mouse moves left of or above it, the box
    ''' origin moves to the mouse: with DragStartX 100 and e.X 60, Left becomes 60 and Width 40.
    ''' </summary>
    Private Sub ResizeSelectionBox(sender As Object, e As MouseEventArgs)
        Try
            If InteractionState < 2 Then Exit Sub
            If SelectedLabel.Visible = True Then
                If e.Button = MouseButtons.Left Then ' Maustaste nach unten
                    If e.Y > DragStartY Then
                        SelectedLabel.Height = e.Y - DragStartY
                    Else
                        SelectedLabel.Location = New Point(SelectedLabel.Location.X, e.Y)
                        SelectedLabel.Height = DragStartY - e.Y
                    End If
                    If e.X > DragStartX Then
                        SelectedLabel.Width = e.X - DragStartX
                    Else
                        SelectedLabel.Location = New Point(e.X, SelectedLabel.Location.Y)
                        SelectedLabel.Width = DragStartX - e.X
                    End If
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    '' Auswahl eines Balkens
    Private Sub BarMouseDown(ByVal e As Object, ByVal g As EventArgs)
        ' Only the bar whose label raised the event is handled. Its index is kept in
        ' _selectedIndex, and a left press also prepares a drag by recording the grabbed edge and
        ' whether the bar is part of the selection.
        Try
            If InteractionState < 2 Then Exit Sub
            IsLoading = False
            Dim ob1 As LabelMitBorderColor = DirectCast(e, LabelMitBorderColor)

            Dim balkenest As Boolean = False
            Dim dasElement As LabelMitBorderColor
            ' The sender is matched by reference against each bar's label; the loop stops at the
            ' first match.
            For i As Integer = 0 To _bars.Count - 1
                dasElement = _bars.Item(i)._bar
                If dasElement Is ob1 Then
                    balkenest = True

                    '' die Balkennummer wird festgehalten
                    MouseDownScreenX = Cursor.Position.X
                    MouseDownScreenY = Cursor.Position.Y
                    Dim punkt1 As Integer
                    Dim punkt2 As Integer
                    ' Cursor position relative to the bar's own left and top, used below to pick
                    ' the grabbed edge.
                    punkt1 = _bars.Item(i)._bar.PointToClient(Cursor.Position).X
                    punkt2 = _bars.Item(i)._bar.PointToClient(Cursor.Position).Y

                    ScreenToRowAndDate(MouseDownScreenX, MouseDownScreenY, DragStartY2, DropDate)
                    _selectedIndex = i
                    ' Right presses only record the position and index for the context menu; no
                    ' drag is prepared.
                    If (Control.MouseButtons And MouseButtons.Right) <> 0 Then
                        ' bei rechter Maustaste wird nur die Position festgehalten
                    Else
                        DragPending = True

                        ' Snapshot of Left and Width at drag start.
                        _bars.Item(_selectedIndex)._index = _bars.Item(_selectedIndex)._bar.Left
                        _bars.Item(_selectedIndex)._depth = _bars.Item(_selectedIndex)._bar.Width

                        ' The left edge is tested first. A press within 3 px of it means LeftEdge,
                        ' within 3 px of the right means RightEdge, otherwise Body. With Width 40:
                        ' x 1 gives LeftEdge, x 38 gives RightEdge, x 20 gives Body. A bar 4 px
                        ' wide pressed at x 2 gives LeftEdge.
                        If Math.Abs(punkt1) < 3 Then
                            DragEdge = ResizeEdge.LeftEdge
                        Else
                            If Math.Abs(_bars.Item(i)._bar.Width - punkt1) < 3 Then
                                DragEdge = ResizeEdge.RightEdge
                            Else
                                DragEdge = ResizeEdge.Body
                            End If
                        End If

                        ' DragIsShared is true only when the grabbed bar is in the current
                        ' multi-selection.
                        If _selectedBars.Count > 0 And _selectedBars.Contains(_bars.Item(i)) Then
                            DragIsShared = True
                        Else
                            DragIsShared = False
                        End If
                    End If
                End If
                If balkenest Then Exit For
            Next

            ' Runs after every handled press, whether or not a bar matched.
            Scrollbalkenanpassen()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub ContextMenuOpening(sender As Object, e As CancelEventArgs) Handles GridContextMenu.Opening
        Try
            ' ScreenToRowAndDate leaves -1 only when PeriodEntries is empty, so this cancels the
            ' menu when there are no rows.
            If DragStartY2 < 0 Then
                Dim fehl As MsgBoxResult
                fehl = MsgBox(ResourceStrings.LookupString(188119), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                e.Cancel = True
                Exit Sub
            End If

            ' Disabled first; in the bar branch it is re-enabled only when fewer than two bars are
            ' selected.
            CloseMenuItem.Enabled = False

            ' _selectedIndex is set by BarMouseDown and reset to -1 by ChartMouseDown, so the
            ' branch follows what was pressed last.
            If _selectedIndex > -1 Then
                Dim ZeilenNrenListe As New List(Of Integer)
                'balken gewählt
                If _selectedBars.Count < 2 Then
                    CloseMenuItem.Enabled = True
                End If
                OpenMenuItem.Enabled = False
                SaveMenuItem.Enabled = False
                ExportMenuItem.Enabled = True
                PrintMenuItem.Enabled = True
                ResetMenuItem.Enabled = True
                RefreshMenuItem.Enabled = False

                ' Enabled only when the pressed bar belongs to the selection.
                If _selectedBars.Contains(_bars.Item(_selectedIndex)) Then
                    HelpMenuItem.Enabled = True
                Else
                    HelpMenuItem.Enabled = False

                End If
                AboutMenuItem.Enabled = True

                ' On Dependent or Mangel rows PrintMenuItem is turned off again.
                If PeriodEntries(DragStartY2).Kind = BarKind.Dependent Or PeriodEntries(DragStartY2).Kind = BarKind.Mangel Then
                    PrintMenuItem.Enabled = False
                End If
            Else
                'Kein Balken gewählt
                OpenMenuItem.Enabled = False
                ' Net result of the steps below: Open is enabled only on Dependent/Mangel rows,
                ' Save only on Gewerk rows, and Print is always off.
                SaveMenuItem.Enabled = True
                If PeriodEntries(DragStartY2).Kind = BarKind.Dependent Or PeriodEntries(DragStartY2).Kind = BarKind.Mangel Then
                    OpenMenuItem.Enabled = True
                    PrintMenuItem.Enabled = False
                End If
                SaveMenuItem.Enabled = False
                If PeriodEntries(DragStartY2).Kind = BarKind.Gewerk Then
                    SaveMenuItem.Enabled = True
                End If
                If PeriodEntries(DragStartY2).Kind = BarKind.Bauleistung Then
                    OpenMenuItem.Enabled = False
                End If

                ExportMenuItem.Enabled = False
                PrintMenuItem.Enabled = False
                ResetMenuItem.Enabled = False
                ' Enabled only when bars have been copied and the pointer row is not a Bauleistung
                ' row.
                If CopiedBars.Count > 0 And PeriodEntries(DragStartY2).Kind <> BarKind.Bauleistung Then
                    RefreshMenuItem.Enabled = True
                Else
                    RefreshMenuItem.Enabled = False
                End If

                Dim ZeilenNrenListe As New List(Of Integer)
                For i As Integer = 0 To CopiedBars.Count - 1
                    Dim lokAuswahl As Bar = CopiedBars.Item(i)
                    If Not ZeilenNrenListe.Contains(lokAuswahl.ZeileNr) Then
                        ZeilenNrenListe.Add(lokAuswahl.ZeileNr)
                    End If
                Next

                HelpMenuItem.Enabled = False
                AboutMenuItem.Enabled = False

            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub RefreshAfterChange(ByVal e As Object, ByVal g As EventArgs) Handles OpenMenuItem.Click
        ' The Open item is routed to CreateBar with False.
        CreateBar(False)
    End Sub


    ''' <summary>
    ''' Converts a screen point (e, g) into a row index o and a date s, both passed back by
    ''' reference.
    ''' </summary>
    Private Sub ScreenToRowAndDate(ByVal e As Integer, ByVal g As Integer, ByRef o As Integer, ByRef s As Date)

        Dim pt As New Point(e, g)
        Dim punkt1, punkt2 As Integer

        Try
            Dim AktuellerTagImArray As Integer
            Dim EbeneTop, EbeneBottom As Integer

            Dim SlsZeile1 As Integer = ScrollablePanel.PreferredSize.Height

            punkt1 = ChartArea.PointToClient(pt).X
            punkt2 = ChartArea.PointToClient(pt).Y
            ' Row i covers the band from its label Top to row i+1's label Top, both shifted by the
            ' negated DisplayRectangle.Y of ScrollablePanel. The last row has no following label,
            ' so the loop stops one row early.
            o = -1
            For i As Integer = 0 To PeriodEntries.Count - 2
                EbeneTop = PeriodEntries.Item(i)._label.Top + -1 * ScrollablePanel.DisplayRectangle.Y
                EbeneBottom = PeriodEntries.Item(i + 1)._label.Top + -1 * ScrollablePanel.DisplayRectangle.Y
                If punkt2 < EbeneBottom And punkt2 >= EbeneTop Then
                    o = i
                    Exit For
                End If
            Next
            If PeriodEntries.Count > 0 Then
                ' Points outside every band fall back to the last row. With tops 0, 20 and 40, y
                ' 25 gives row 1, while y 50 or y -5 give row 2.
                If o = -1 Then o = PeriodEntries.Count - 1
            End If

            ' Divides x by ActiveRowIndex and subtracts 0.5 before CInt rounds. With
            ' ActiveRowIndex 14 and x 35, 2.5 - 0.5 = 2, so day 2; an exact half such as 0.5
            ' rounds to even, giving 0.
            AktuellerTagImArray = CInt((punkt1 / ActiveRowIndex) - 0.5)

            ' The same origin date PositionBar uses, so a point on a bar maps back to a day within
            ' it.
            s = clsSigePlanTools.DatumAddiereTage(PeriodEnd, AktuellerTagImArray)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    'Setzt die Ränder aller gewählten Balken zurück
    Private Sub ClearSelection()
        ' Resets each selected bar to DefaultColor with a 1-pixel border and empties the list;
        ' exceptions here are ignored without a report.
        Try
            For Each aktBalken In _selectedBars
                aktBalken._bar.BorderColor = DefaultColor
                aktBalken._bar.BorderThickness = 1.0!
            Next
            _selectedBars.Clear()
        Catch ex As Exception
        End Try

    End Sub

    '' Auswahl der Balken Umrandung setzen
    Private Sub AddToSelection(ByVal e As Bar)
        ' A bar already in the list is left alone, so it is never added twice. The thicker 2-pixel
        ' border marks selection, and the first added bar starts RefreshTimer.
        Try
            If Not _selectedBars.Contains(e) Then
                e._bar.BorderColor = PrimaryColor
                e._bar.BorderThickness = 2.0!

                If _selectedBars.Count = 0 Then
                    RefreshTimer.Enabled = True
                End If
                _selectedBars.Add(e)
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub UpdateSelectionColors(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        Try

            ' Each tick inverts the flag and repaints every selected border, so selected bars
            ' alternate between PrimaryColor and DefaultColor at the timer interval.
            If HighlightSelected Then
                HighlightSelected = False
            Else
                HighlightSelected = True
            End If
            For Each xBalk In _selectedBars
                If HighlightSelected Then
                    xBalk._bar.BorderColor = PrimaryColor
                Else
                    xBalk._bar.BorderColor = DefaultColor
                End If

            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
