' Draws a scrollable timeline chart for one project and manages its rows of trade combo boxes.
' RebuildTimeline fills MainPanel with year, month and per-unit labels and lines, and draws unit
' lines down ListPanel. RebuildRowSeparators, AddRow and PositionBar place the row separators and
' bars on the same pixel axis: whole days since _startDate2 times SnapDistance.
' UpdatePixelsPerUnit must run after _timeScale changes and before drawing. Picking a trade in the
' empty last row saves a record, enables that row's buttons and appends a fresh empty row below
' it.
Imports lorreVel

Partial Public Class frmSgpClsSeldarioAblaufPlan
    Inherits System.Windows.Forms.Form


#Region "Membervariablen"
    ''' <summary>
    ''' Used as the project filter in the trade queries and written into every new trade record.
    ''' </summary>
    Private _projectId As Integer
    ''' <summary>
    ''' OnTradeEnter and OnTradeLeave do nothing while this is below 2.
    ''' </summary>
    Private _editLevel As Integer

    ''' <summary>
    ''' Rows in display order; row number n is stored at index n - 1, and that row number is also
    ''' what the combo's Tag is read as. The last row's combo Top sets the height of the unit grid
    ''' lines.
    ''' </summary>
    Private _scheduleRows As List(Of clsZeitbalkenZeile)

    ''' <summary>
    ''' Anzeigezeitraum
    ''' </summary>
    ''' <remarks></remarks>
    Private _timeScale As DatabaseUpdater.SelectionKind
    ''' <summary>
    ''' Pixels per day on the horizontal axis, set by UpdatePixelsPerUnit (Tag 14, Woche 2, Monat
    ''' 1).
    ''' </summary>
    Private SnapDistance As Integer
    ''' <summary>
    ''' Added to _barTemplate's height and to every pooled divider line each time AddRow adds a row.
    ''' </summary>
    Private _rowHeight As Integer
    ''' <summary>
    ''' Grows by _rowHeight per added row and hosts the separator line AddRow creates under each new
    ''' row.
    ''' </summary>
    Private _barTemplate As LabelMitBorderColor

    ''' <summary>
    ''' Holds the one-pixel-high horizontal row separators. They are created in AddRow and
    ''' RebuildRowSeparators, and RebuildRowSeparators disposes all of them before recreating them.
    ''' </summary>
    Private _gridLinesVertical As List(Of LinieGR)
    ''' <summary>
    ''' Reusable line pool for RebuildTimeline. Only the first _gridLineCount entries are in use;
    ''' AddGridLines grows the list when the counter reaches its end.
    ''' </summary>
    Private _dividerLines As List(Of LinieGR)

    ''' <summary>
    ''' Reusable label pool for the timeline header, counted by _headerLabelCount and grown by
    ''' CreateDayLabels when exhausted.
    ''' </summary>
    Private _headerLabels As List(Of Label)
    ''' <summary>
    ''' Rightmost pixel reached by a header label, computed by RebuildTimeline. RebuildRowSeparators
    ''' uses it as the minimum separator width and may widen it.
    ''' </summary>
    Private _columnCount As Integer

    ''' <summary>
    ''' Day zero of the pixel axis: every x position is the number of days after this date times
    ''' SnapDistance.
    ''' </summary>
    Private _startDate2 As DateTime
    Private _endDate As DateTime
    ''' <summary>
    ''' Receives the extended end date that RebuildTimeline actually drew up to.
    ''' </summary>
    Private _selectedDate As DateTime
    ''' <summary>
    ''' Set to the combo that last received focus while _editLevel is at least 2.
    ''' </summary>
    Private _lastEditedCombo As ComboBox

#End Region

#Region "Publics"
#End Region

    ''' <summary>
    ''' Re-lays out the header and unit lines by walking every day from _startDate2 to an extended
    ''' end date and emitting labels and lines from the pools. When blAusblenden is True, the
    ''' vertical unit lines in ListPanel are skipped but the unit labels are still created. Timing
    ''' is written to debug output in Finally.
    ''' </summary>
    Private Sub RebuildTimeline(ByVal blAusblenden As Boolean)
        Dim ahr1 As DateTime = Now
        Try
            Dim laDATUM As DateTime
            Dim laDATUMBis As DateTime
            Dim blIstMontag As Boolean = False
            Dim blIstJahresanfang As Boolean = False
            Dim blIstMonatsanfang As Boolean = False
            Dim llP1 As Integer
            Dim llP2 As Integer
            Dim llRasterY As Integer
            Dim llRasterH As Integer
            Dim llMonatY As Integer
            Dim llMonatH As Integer
            Dim llONummberWidth As Integer = 0

            ' Layout is suspended so the many position changes are applied once; Finally resumes
            ' it even if drawing throws.
            MainPanel.SuspendLayout()
            ListPanel.SuspendLayout()
            ' Pooled controls stay in their Controls collections; hiding the used ones and
            ' resetting the counters lets this pass reuse them from index 0.
            For llSCH As Integer = 0 To _gridLineCount - 1
                _dividerLines(llSCH).Visible = False
            Next
            _gridLineCount = 0
            For llMCH As Integer = 0 To _headerLabelCount - 1
                _headerLabels(llMCH).Visible = False
            Next
            _headerLabelCount = 0

            _columnCount = 0

            laDATUM = _startDate2
            laDATUMBis = _endDate
            ' Zeitraum entsprechend erweitern
            Select Case _timeScale
                Case DatabaseUpdater.SelectionKind.Woche
                    laDATUMBis = laDATUMBis.AddDays(26 * 7)
                Case DatabaseUpdater.SelectionKind.Monat
                    laDATUMBis = laDATUMBis.AddMonths(12)
                Case DatabaseUpdater.SelectionKind.Tag
                    laDATUMBis = laDATUMBis.AddDays(90)
            End Select
            _selectedDate = laDATUMBis
            ' Inclusive day-by-day walk; each flag is set for the current day and cleared when its
            ' block consumes it.
            Do While laDATUM <= laDATUMBis
                ' blIstMontag marks the start of a display unit: Mondays in Woche, the 1st in
                ' Monat, and every day for Tag or any other scale.
                Select Case _timeScale
                    Case DatabaseUpdater.SelectionKind.Woche
                        If laDATUM.DayOfWeek = DayOfWeek.Monday Then
                            blIstMontag = True
                        End If
                    Case DatabaseUpdater.SelectionKind.Monat
                        If laDATUM.Day = 1 Then
                            blIstMontag = True
                        End If
                    Case Else
                        blIstMontag = True
                End Select
                If laDATUM.Day = 1 Then
                    blIstMonatsanfang = True
                    If laDATUM.Month = 1 Then
                        blIstJahresanfang = True
                    End If
                End If

                ' Example: in Woche with SnapDistance 2, a day 10 days after _startDate2 and
                ' AutoScrollPosition.X of -40 gives 10 * 2 - 40 = -20. The header therefore shifts
                ' with the list's horizontal scroll.
                llP1 = clsSigePlanTools.DatumDifferenzTage(_startDate2, laDATUM)
                llP1 = llP1 * SnapDistance
                llP1 = llP1 + ListPanel.AutoScrollPosition.X
                ' Because llP2 equals llP1, every line drawn below is llP2 - llP1 + 1 = 1 pixel
                ' wide.
                llP2 = llP1
                llP2 = llP1

                ' A month start draws a line through the middle third of MainPanel and puts the
                ' three-letter month name at the top of that band. Integer assignment rounds the
                ' fractions; for a height of 90 the band runs from 30 to 60.
                If blIstMonatsanfang Then
                    blIstMonatsanfang = False
                    llRasterY = 1 / 3 * MainPanel.Height
                    ' Linie hinzufügen
                    llMonatY = 2 / 3 * MainPanel.Height
                    ' Grow the pool before indexing, since the counter may equal the pool size.
                    If _gridLineCount >= _dividerLines.Count Then
                        AddGridLines()
                    End If
                    _dividerLines(_gridLineCount).Color = Color.Black
                    _dividerLines(_gridLineCount).BackColor = Color.Black
                    _dividerLines(_gridLineCount).ForeColor = Color.Black
                    _dividerLines(_gridLineCount).Wertegeben(llP1, llRasterY, llP2 - llP1 + 1, llMonatY - llRasterY)
                    _dividerLines(_gridLineCount).Visible = True
                    If Not MainPanel.Controls.Contains(_dividerLines(_gridLineCount)) Then
                        MainPanel.Controls.Add(_dividerLines(_gridLineCount))
                    End If
                    _gridLineCount += 1
                    If _headerLabelCount >= _headerLabels.Count Then
                        CreateDayLabels()
                    End If
                    ' ErrorLabel serves as the appearance template for month and year labels;
                    ' position, size and text are then set on the copy.
                    clsSigePlanTools.CopyLabel(ErrorLabel, _headerLabels(_headerLabelCount))
                    If Not MainPanel.Controls.Contains(_headerLabels(_headerLabelCount)) Then
                        MainPanel.Controls.Add(_headerLabels(_headerLabelCount))
                    End If
                    _headerLabels(_headerLabelCount).Top = llRasterY
                    _headerLabels(_headerLabelCount).Left = llP1
                    _headerLabels(_headerLabelCount).Width = ErrorLabel.Width
                    _headerLabels(_headerLabelCount).Height = ErrorLabel.Height
                    _headerLabels(_headerLabelCount).Text = clsSigePlanTools.DatumMonatsname3stellig(laDATUM)
                    _headerLabels(_headerLabelCount).AutoSize = True
                    _headerLabels(_headerLabelCount).Visible = True
                    ' After AutoSize, the month name's width is kept so the Monat unit label drawn
                    ' on the same day can extend _columnCount to cover it.
                    llONummberWidth = _headerLabels(_headerLabelCount).Width
                    _headerLabelCount += 1
                End If

                ' A year start draws a line through the top third of MainPanel with the year
                ' number at the top. It is also counted into _columnCount.
                If blIstJahresanfang Then
                    blIstJahresanfang = False
                    llRasterY = 0
                    ' Linie hinzufügen
                    llMonatH = 1 / 3 * MainPanel.Height
                    If _gridLineCount >= _dividerLines.Count Then
                        AddGridLines()
                    End If
                    _dividerLines(_gridLineCount).Color = Color.Black
                    _dividerLines(_gridLineCount).BackColor = Color.Black
                    _dividerLines(_gridLineCount).ForeColor = Color.Black
                    _dividerLines(_gridLineCount).Wertegeben(llP1, llRasterY, llP2 - llP1 + 1, llMonatH - llRasterY)
                    _dividerLines(_gridLineCount).Visible = True
                    If Not MainPanel.Controls.Contains(_dividerLines(_gridLineCount)) Then
                        MainPanel.Controls.Add(_dividerLines(_gridLineCount))
                    End If
                    _gridLineCount += 1
                    If _headerLabelCount >= _headerLabels.Count Then
                        CreateDayLabels()
                    End If
                    clsSigePlanTools.CopyLabel(ErrorLabel, _headerLabels(_headerLabelCount))
                    If Not MainPanel.Controls.Contains(_headerLabels(_headerLabelCount)) Then
                        MainPanel.Controls.Add(_headerLabels(_headerLabelCount))
                    End If
                    _headerLabels(_headerLabelCount).Top = llRasterY
                    _headerLabels(_headerLabelCount).Left = llP1
                    _headerLabels(_headerLabelCount).Width = ErrorLabel.Width
                    _headerLabels(_headerLabelCount).Height = ErrorLabel.Height
                    _headerLabels(_headerLabelCount).Text = laDATUM.Year.ToString()
                    _headerLabels(_headerLabelCount).AutoSize = True
                    _headerLabels(_headerLabelCount).Visible = True
                    If _columnCount < _headerLabels(_headerLabelCount).Left + _headerLabels(_headerLabelCount).Width Then
                        _columnCount = _headerLabels(_headerLabelCount).Left + _headerLabels(_headerLabelCount).Width
                    End If
                    _headerLabelCount += 1
                End If
                ' A unit start draws a line down ListPanel to the last row: _rowHeight high with
                ' no rows, otherwise the last combo's Top plus _rowHeight - 2. The unit label is
                ' placed in MainPanel's bottom third.
                If blIstMontag Then
                    blIstMontag = False
                    llRasterY = 0

                    ' Linie hinzufügen
                    If _scheduleRows.Count = 0 Then
                        llRasterH = llRasterY + _rowHeight
                    Else
                        llRasterH = llRasterY + _scheduleRows(_scheduleRows.Count - 1).cboGewerk.Top + _rowHeight - 2
                    End If
                    If Not blAusblenden Then
                        If _gridLineCount >= _dividerLines.Count Then
                            AddGridLines()
                        End If
                        _dividerLines(_gridLineCount).Visible = True
                        ' A pooled line may still sit in MainPanel from an earlier pass; adding it
                        ' to ListPanel's Controls moves it there, because a WinForms control has
                        ' only one parent.
                        If Not ListPanel.Controls.Contains(_dividerLines(_gridLineCount)) Then
                            ListPanel.Controls.Add(_dividerLines(_gridLineCount))
                        End If

                        _dividerLines(_gridLineCount).Wertegeben(llP1, llRasterY, llP2 - llP1 + 1, llRasterH - llRasterY)
                        _dividerLines(_gridLineCount).Color = Color.Black
                        _dividerLines(_gridLineCount).BackColor = Color.Black
                        _dividerLines(_gridLineCount).ForeColor = Color.Black
                        _dividerLines(_gridLineCount).BringToFront()
                        _gridLineCount += 1
                    End If

                    ' Unit labels use HintLabel as template and sit in MainPanel's bottom third,
                    ' ending 3 pixels above its bottom.
                    llRasterY = 2 / 3 * MainPanel.Height
                    llRasterH = MainPanel.Height - 3
                    If _headerLabelCount >= _headerLabels.Count Then
                        CreateDayLabels()
                    End If
                    clsSigePlanTools.CopyLabel(HintLabel, _headerLabels(_headerLabelCount))
                    If Not MainPanel.Controls.Contains(_headerLabels(_headerLabelCount)) Then
                        MainPanel.Controls.Add(_headerLabels(_headerLabelCount))
                    End If
                    _headerLabels(_headerLabelCount).Top = llRasterY
                    _headerLabels(_headerLabelCount).Left = llP1
                    _headerLabels(_headerLabelCount).AutoSize = True
                    _headerLabels(_headerLabelCount).BackColor = Color.Transparent
                    _headerLabels(_headerLabelCount).Visible = True

                    Dim msgTag As String = ""
                    Select Case _timeScale
                        Case DatabaseUpdater.SelectionKind.Woche
                            ' Keeps the text from the fifth character on of the value returned by
                            ' DatumInKW_DIN.
                            msgTag = Mid(clsSigePlanTools.DatumInKW_DIN(laDATUM).ToString(), 5)
                            _headerLabels(_headerLabelCount).Text = msgTag
                        Case DatabaseUpdater.SelectionKind.Tag
                            msgTag = laDATUM.Day.ToString()
                            ' In Tag scale, Saturdays and Sundays get an OrangeRed background;
                            ' other unit labels stay transparent.
                            If laDATUM.DayOfWeek = DayOfWeek.Saturday Or laDATUM.DayOfWeek = DayOfWeek.Sunday Then
                                _headerLabels(_headerLabelCount).BackColor = Color.OrangeRed
                            End If
                            _headerLabels(_headerLabelCount).Text = msgTag
                        Case DatabaseUpdater.SelectionKind.Monat
                            msgTag = laDATUM.Month.ToString()
                            _headerLabels(_headerLabelCount).Text = msgTag
                    End Select
                    ' On the 1st in Monat scale, the month-name label and the month-number label
                    ' both start at llP1. The wider month name, measured earlier, decides the
                    ' extent.
                    If _timeScale = DatabaseUpdater.SelectionKind.Monat Then
                        ' Bei Monatsanzeige die Breite der Monatsnummer berücksichtigen,
                        ' um Überlappungen zu vermeiden
                        If _columnCount < _headerLabels(_headerLabelCount).Left + llONummberWidth Then
                            _columnCount = _headerLabels(_headerLabelCount).Left + llONummberWidth
                        End If
                    Else
                        If _columnCount < _headerLabels(_headerLabelCount).Left + _headerLabels(_headerLabelCount).Width Then
                            _columnCount = _headerLabels(_headerLabelCount).Left + _headerLabels(_headerLabelCount).Width
                        End If
                    End If
                    _headerLabelCount += 1
                End If
                laDATUM = laDATUM.AddDays(1)
            Loop
            _columnCount = _columnCount

        Catch ex As Exception
            ' Errors are reported through clsJvErr instead of propagating, so a failed rebuild can
            ' leave only part of the header drawn.
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            MainPanel.ResumeLayout()
            ListPanel.ResumeLayout()
            Dim ahr2 As DateTime = Now
            Debug.WriteLine(ResourceStrings.LookupString(137682) & CStr(ahr2.Subtract(ahr1).Minutes) & ResourceStrings.LookupString(137520) & CStr(ahr2.Subtract(ahr1).Seconds) & ResourceStrings.LookupString(137506) & CStr(ahr2.Subtract(ahr1).Milliseconds) & ResourceStrings.LookupString(137491))
        End Try
    End Sub

    ''' <summary>
    ''' Zeichnet die Trennlinien zwischen den Zeilen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RebuildRowSeparators(ByVal laEnde As DateTime, ByVal laDatumBis As DateTime)
        ' Rebuilds one separator per row except the last, each at the row combo's Bottom - 1 in
        ' ListPanel. The width is (days from laEnde to laDatumBis + 1) * SnapDistance, raised to
        ' at least _columnCount - 1. Example: 99 days and SnapDistance 2 give 200; with
        ' _columnCount 150 it stays 200, _columnCount becomes 201, and the line is 200 pixels wide
        ' after the decrement.
        Dim ahr1t As DateTime = Now
        Try
            ListPanel.SuspendLayout()
            Dim llIR As Integer
            Dim llX1 As Integer
            Dim llY1 As Integer

            ' Zusätzliche Linien löschen
            For llICH As Integer = _gridLinesVertical.Count - 1 To 0 Step -1
                Dim oLinie As LinieGR = _gridLinesVertical(_gridLinesVertical.Count - 1)
                _gridLinesVertical.Remove(_gridLinesVertical(_gridLinesVertical.Count - 1))
                oLinie.Dispose()
                oLinie = Nothing
            Next
            ' Runs to Count - 2, so zero or one row produces no separator and the last row never
            ' gets one.
            For llIR = 0 To _scheduleRows.Count - 2
                llX1 = 0
                llY1 = _scheduleRows(llIR).cboGewerk.Bottom - 1
                Dim liP2 As Integer = (clsSigePlanTools.DatumDifferenzTage(laEnde, laDatumBis) + 1) * SnapDistance
                If liP2 < _columnCount - 1 Then
                    liP2 = _columnCount - 1
                End If
                If liP2 - llX1 + 1 > _columnCount Then
                    _columnCount = liP2 - llX1 + 1
                End If
                Dim llIDUM As Integer = llY1

                Dim oLinie As LinieGR = New LinieGR()
                _gridLinesVertical.Add(oLinie)
                ListPanel.Controls.Add(oLinie)
                liP2 = liP2 - 1
                ' Height llIDUM - llY1 + 1 is 1 because llIDUM equals llY1.
                oLinie.Wertegeben(llX1, llY1, liP2 - llX1 + 1, llIDUM - llY1 + 1)
                oLinie.Color = Color.Black
                oLinie.BackColor = Color.Black
                oLinie.ForeColor = Color.Black
                oLinie.BringToFront()
            Next

            ListPanel.ResumeLayout()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Legt eine neue Zeile mit Gewerksauswahl an
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddRow(ByVal alZeile As Integer, ByVal adVon As DateTime, ByVal adBis As DateTime)
        ' Builds a row from the dummy controls as templates, numbered alZeile. Its combo is
        ' editable and its remove and move buttons stay disabled until a trade is saved for it.
        ' Row numbers above 99 move 2 pixels of width from the combo to the number label.
        Try
            Dim llX1 As Integer = 0
            Dim llX2 As Integer = _barTemplate.Width - 1
            Dim oZeile As clsZeitbalkenZeile = New clsZeitbalkenZeile(lblDummyZeileNr, cboDummyGewerk, HelpToolTip, btnDummyEntfernen, btnDummyNachOben, btnDummyNachUnten, alZeile)
            oZeile.cboGewerk.DropDownStyle = ComboBoxStyle.DropDown
            oZeile.lblZeileNr.Text = alZeile.ToString()
            If alZeile > 99 Then
                oZeile.cboGewerk.Width = oZeile.cboGewerk.Width - 2
                oZeile.lblZeileNr.Width = oZeile.lblZeileNr.Width + 2
            End If
            oZeile.btnX.Enabled = False
            oZeile.btnUp.Enabled = False
            oZeile.btnDown.Enabled = False
            HelpToolTip.SetToolTip(oZeile.btnX, ResourceStrings.LookupString(137229))
            HelpToolTip.SetToolTip(oZeile.btnDown, ResourceStrings.LookupString(137286))
            HelpToolTip.SetToolTip(oZeile.btnUp, ResourceStrings.LookupString(137617))
            Dim liScrollY As Integer = ScrollPanel.AutoScrollPosition.Y
            ' y = (alZeile - 1) * combo height + 2 + vertical scroll offset. Example: row 3,
            ' height 21, offset -10 gives 42 + 2 - 10 = 34. If placing the row changed the scroll
            ' offset, the row is placed again with the new offset.
            oZeile.Positionfestlegen(2, (alZeile - 1) * cboDummyGewerk.Height + 2 + ScrollPanel.AutoScrollPosition.Y)
            If ScrollPanel.AutoScrollPosition.Y < liScrollY Then
                oZeile.Positionfestlegen(2, (alZeile - 1) * cboDummyGewerk.Height + 2 + ScrollPanel.AutoScrollPosition.Y)
            End If
            ' -1 marks a row with no saved trade record; OnTradeDropDownClosed replaces it with
            ' the saved id.
            oZeile.BstGewID = -1
            ' A new row gets the handler that fills the trade list and the one that saves a
            ' selection; both are rewired once a trade is saved.
            AddHandler oZeile.cboGewerk.DropDown, AddressOf OnTradeDropDown
            AddHandler oZeile.cboGewerk.DropDownClosed, AddressOf OnTradeDropDownClosed
            AddHandler oZeile.cboGewerk.TextChanged, AddressOf OnTradeTextChanged
            AddHandler oZeile.cboGewerk.Leave, AddressOf OnTradeLeave
            _scheduleRows.Add(oZeile)

            ' Trennlinie unter der neuen Zeile
            Dim llY1 As Integer = (alZeile - 1) * cboDummyGewerk.Height
            _barTemplate.Height = _barTemplate.Height + _rowHeight
            Dim oLinie As LinieGR = New LinieGR()
            _barTemplate.Controls.Add(oLinie)
            oLinie.Wertegeben(llX1, llY1, llX2 - llX1 + 1, 1)
            oLinie.Color = Color.Black
            oLinie.BackColor = Color.Black
            oLinie.ForeColor = Color.Black
            oLinie.BringToFront()
            _gridLinesVertical.Add(oLinie)
            ' Every pooled divider, used or not, is lengthened so existing unit lines reach the
            ' new row.
            For Each oStrich As LinieGR In _dividerLines
                oStrich.Height = oStrich.Height + _rowHeight
            Next
            ' Example with 3 rows (two filled, the new one empty): row 1 gets Down and row 2 gets
            ' Up. The empty last row and its button states are left as created.
            If _scheduleRows.Count > 2 Then
                _scheduleRows(0).btnDown.Enabled = True
                _scheduleRows(_scheduleRows.Count - 3).btnDown.Enabled = True
                _scheduleRows(_scheduleRows.Count - 2).btnUp.Enabled = True
            End If
            Scrollbalkenanpassen()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Re-places every bar of every row relative to _startDate2, for example after the scale or
    ''' start date changes.
    ''' </summary>
    Private Sub PositionAllBars()
        Try
            ' über die einzelnen Gewerke laufen
            For Each oZeile As clsZeitbalkenZeile In _scheduleRows
                For Each oBalken As clsBalken In oZeile.LiBalken
                    PositionBar(oBalken, _startDate2)
                Next oBalken
            Next
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Converts a bar's date range into pixels. ljTagebis ends up holding the left pixel and
    ''' ljTagevom the right pixel. Example in Woche: a bar starting 5 days after the origin and
    ''' lasting 3 days inclusive gives left 10, right 10 + 6 - 1 = 15 and width 6. Times of day are
    ''' dropped through .Date.
    ''' </summary>
    Private Sub PositionBar(ByVal objBalken As clsBalken, ByVal loZeitraumVon As DateTime)
        Try
            Dim cLab As LabelMitBorderColor = objBalken.Zeitbalken
            cLab.Parent = ListPanel

            Dim ldPunktanfang As DateTime = objBalken.ZeitraumVon.Date
            Dim ljTagevom As Integer
            Dim ljTagebis As Integer

            ' Anfang errechnen
            Dim loTSanfang As System.TimeSpan = ldPunktanfang.Subtract(loZeitraumVon)
            ljTagevom = loTSanfang.Days
            Dim loDTbis As DateTime = objBalken.ZeitraumBis.Date
            Dim loTSDauer As System.TimeSpan = loDTbis.Subtract(objBalken.ZeitraumVon.Date)
            Dim ljDauer As Integer = loTSDauer.Days + 1

            ' The pixel factors here duplicate UpdatePixelsPerUnit's values; an unknown scale
            ' throws, and the exception is reported by the Catch below.
            Select Case _timeScale
                Case DatabaseUpdater.SelectionKind.Tag
                    ljTagebis = ljTagevom * 14
                    ljTagevom = ljTagebis + (ljDauer * 14) - 1
                Case DatabaseUpdater.SelectionKind.Woche
                    ljTagebis = ljTagevom * 2
                    ljTagevom = ljTagebis + (ljDauer * 2) - 1
                Case DatabaseUpdater.SelectionKind.Monat
                    ljTagebis = ljTagevom * 1
                    ljTagevom = ljTagebis + (ljDauer * 1) - 1
                Case Else
                    Throw New Exception(ResourceStrings.LookupString(76834))
            End Select

            ' DisplayRectangle.X carries ListPanel's horizontal scroll offset, so bars line up
            ' with the scrolled grid.
            objBalken.Zeitbalken.Left = ljTagebis + (ListPanel.DisplayRectangle.X)
            objBalken.Zeitbalken.Width = ljTagevom - ljTagebis + 1
            ' The placed position and width are stored on the bar as its reference values.
            objBalken.AnfangsLeft = objBalken.Zeitbalken.Left
            objBalken.AnfangsWidth = objBalken.Zeitbalken.Width

            objBalken.Zeitbalken.Update()

            objBalken.Zeitbalken.Visible = True
            objBalken.Zeitbalken.BringToFront()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Setzt die Pixel pro Tag je nach Anzeigezeitraum
    ''' (Tag 14, Woche 2, Monat 1)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdatePixelsPerUnit()
        ' Must run whenever _timeScale changes and before RebuildTimeline, which multiplies day
        ' offsets by SnapDistance. Unlike the drawing methods, it lets the exception for an
        ' unknown scale reach the caller.
        Select Case _timeScale

            Case DatabaseUpdater.SelectionKind.Tag
                SnapDistance = 14

            Case DatabaseUpdater.SelectionKind.Woche

                SnapDistance = 2

            Case DatabaseUpdater.SelectionKind.Monat
                SnapDistance = 1
            Case Else
                Throw New Exception(ResourceStrings.LookupString(75102))
        End Select
    End Sub

    ''' <summary>
    ''' Schließen über das Hauptfenster.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CloseButtonClicked(sender As Object, e As System.EventArgs) Handles InfoButton.Click
        ' Closing is handed to the MDI parent; CType throws if MdiParent is not a frmSgpClsStart.
        CType(MdiParent, frmSgpClsStart).sgClose()
    End Sub


    ''' <summary>
    ''' Fills the list only while the combo is empty. It loads the values already used in this
    ''' project and, unless that count equals _dbData's row count, offers each _dbData row whose key
    ''' is not among them as a ComboItem.
    ''' </summary>
    Private Sub OnTradeDropDown(sender As Object, e As System.EventArgs)
        Try
            Dim ocbo As ComboBox = CType(sender, ComboBox)
            If ocbo.Text <> "" Then
                Exit Sub
            End If
            _activeFilter = ""

            Dim oDb As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim odbTemp As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim laVorhandeneIDs As List(Of String) = New List(Of String)
            odbTemp.HoleDaten(ResourceStrings.LookupString(77113) & CStr(_projectId), True, False)
            Dim lldbCh As Integer
            For lldbCh = 0 To odbTemp.AnzahlZeilen - 1
                laVorhandeneIDs.Add(odbTemp.Tabelle.Rows(lldbCh).Item(ResourceStrings.LookupString(9775)).ToString())
            Next

            ' Wenn schon so viele vorhanden sind wie in der Auswahlliste stehen können, nicht weitermachen
            If laVorhandeneIDs.Count = _dbData.AnzahlZeilen Then
                Exit Sub
            End If
            ' The list is cleared before refilling so a repeated drop-down does not duplicate
            ' entries.
            ocbo.Items.Clear()

            ocbo.AutoCompleteMode = AutoCompleteMode.None

            For Each odr As DataRow In _dbData.Tabelle.Rows
                If laVorhandeneIDs.Contains(odr(ResourceStrings.LookupString(137476)).ToString()) = False Then
                    ocbo.Items.Add(New AppGlobals.ComboItem(odr(ResourceStrings.LookupString(227)), odr(ResourceStrings.LookupString(137476)).ToString()))
                End If
            Next

            ocbo.AutoCompleteMode = AutoCompleteMode.None
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Ausgewähltes Gewerk in neuem Datensatz speichern und nächste Zeile anlegen.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnTradeDropDownClosed(sender As Object, e As System.EventArgs)
        ' Saves the picked trade as a new record holding the project id, a free trade id, the
        ' display text and the row number from the combo's Tag. It then activates that row and
        ' appends an empty row numbered one higher. Closing with nothing selected does nothing.
        Try

            Dim oCbo As ComboBox = CType(sender, ComboBox)
            If oCbo.SelectedItem Is Nothing Then
                Exit Sub
            End If

            Dim odb As DBDaten
            odb = New DBDaten(AppGlobals.FDB)
            odb.HoleDaten(ResourceStrings.LookupString(137487), True, False)
            Dim liUGewTable As Int32 = CInt(CType(oCbo.SelectedItem, AppGlobals.ComboItem).Value)
            Dim oDr As DataRow
            Dim liZeile As Integer
            liZeile = CInt(oCbo.Tag)

            oDr = odb.Tabelle.NewRow()
            oDr(ResourceStrings.LookupString(34115)) = _projectId
            oDr(ResourceStrings.LookupString(57568)) = clsSigePlanTools.FreieGewIdErmitteln()
            oDr(ResourceStrings.LookupString(9775)) = CType(oCbo.SelectedItem, AppGlobals.ComboItem).DisplayText
            oDr(ResourceStrings.LookupString(82369)) = liZeile

            ' Row number liZeile maps to _scheduleRows index liZeile - 1, which holds because the
            ' Tag was set from that number in AddRow.
            AddHandler _scheduleRows(liZeile - 1).btnX.Click, AddressOf OnRemoveRowClick
            AddHandler _scheduleRows(liZeile - 1).btnUp.Click, AddressOf OnMoveRowUpClick
            AddHandler _scheduleRows(liZeile - 1).btnDown.Click, AddressOf OnMoveRowDownClick
            ' Removing DropDown stops a saved row's list from being refilled. The Remove-then-Add
            ' pairs for TextChanged and Leave leave exactly one subscription each, since
            ' RemoveHandler on an unsubscribed handler does nothing.
            RemoveHandler _scheduleRows(liZeile - 1).cboGewerk.DropDown, AddressOf OnTradeDropDown
            AddHandler _scheduleRows(liZeile - 1).cboGewerk.Enter, AddressOf OnTradeEnter
            RemoveHandler _scheduleRows(liZeile - 1).cboGewerk.TextChanged, AddressOf OnTradeTextChanged
            AddHandler _scheduleRows(liZeile - 1).cboGewerk.TextChanged, AddressOf OnTradeTextChanged
            RemoveHandler _scheduleRows(liZeile - 1).cboGewerk.Leave, AddressOf OnTradeLeave
            AddHandler _scheduleRows(liZeile - 1).cboGewerk.Leave, AddressOf OnTradeLeave
            _scheduleRows(liZeile - 1).btnX.Enabled = True
            ' Simple style shows the saved trade as a text field without a drop-down.
            _scheduleRows(liZeile - 1).cboGewerk.DropDownStyle = ComboBoxStyle.Simple

            HelpToolTip.SetToolTip(oCbo, oCbo.Text)
            odb.Tabelle.Rows.Add(oDr)

            ' The id column is read only after Speichern, so BstGewID and the MDI parent get the
            ' value held by the saved row.
            odb.Speichern("", Nothing)
            _scheduleRows(liZeile - 1).BstGewID = CInt(oDr(ResourceStrings.LookupString(57365)).ToString())
            CType(MdiParent, frmSgpClsStart).FestModule(CInt(oDr(ResourceStrings.LookupString(57365)).ToString()), CType(oCbo.SelectedItem, AppGlobals.ComboItem).DisplayText)
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
            ' Appending the next row keeps an empty entry row below the one just filled.
            AddRow(liZeile + 1, _startDate2, _endDate)
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        Finally

        End Try
    End Sub


#Region "Dropdown"

    ''' <summary>
    ''' Remembers the combo's current text as the active filter and the combo itself before clearing
    ''' the selection; below edit level 2 nothing happens.
    ''' </summary>
    Private Sub OnTradeEnter(sender As Object, e As System.EventArgs)
        Dim ocb As ComboBox
        If _editLevel < 2 Then
            Exit Sub
        End If

        ocb = CType(sender, ComboBox)
        _activeFilter = ocb.Text
        _lastEditedCombo = CType(sender, ComboBox)

        ClearSelection()
    End Sub

    ''' <summary>
    ''' Checks whether the typed trade text already exists in the project. A non-zero row number
    ''' also adds a condition with that row's own BstGewID. If matches are found, the user is asked;
    ''' answering No puts focus back in the combo with the caret at the start.
    ''' </summary>
    Private Sub OnTradeLeave(sender As Object, e As System.EventArgs)
        Try
            If _editLevel < 2 Then
                Exit Sub
            End If
            Dim ocb As ComboBox = CType(sender, ComboBox)
            Dim llZeile As Integer = CInt(ocb.Tag.ToString())
            Dim odb As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim laSQL As String = ""
            ' Single quotes in the text are doubled before concatenation, so a'b becomes a''b
            ' inside the SQL literal.
            laSQL = ResourceStrings.LookupString(76621) &
                    ocb.Text.Replace("'", "''") & ResourceStrings.LookupString(75933) & CStr(_projectId)
            If llZeile Then laSQL = laSQL &
                                    ResourceStrings.LookupString(75913) & _scheduleRows(llZeile - 1).BstGewID.ToString()
            odb.HoleDaten(laSQL, True, False)
            If odb.AnzahlZeilen <= 0 Then
            Else
                If MsgBox(ResourceStrings.LookupString(76007), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                    ocb.Focus()
                    ocb.SelectionStart = 0
                    ocb.SelectionLength = 0
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        Finally

        End Try
    End Sub

#End Region


End Class
