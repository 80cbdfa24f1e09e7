Imports lorreVel

''' <summary>
''' Members of the alternative schedule that its code calls and no file defines, written from their callers:
''' the bar selection (frame in SelectionColor, list SelectedBars), chain mode, the bar info box and the
''' scroll bar ranges.
''' </summary>
Partial Class frmSigeSeldarioAlternative

    ''' <summary>
    ''' Raised to open part 2 of the plan at a record (frmSigeAlternativeStart.VonBauplanzuTeil2).
    ''' </summary>
    Public Event BauplanLeft(ByVal e As SigeAltSeldarioEventArg)

    ''' <summary>
    ''' Opens the schedule of a plan with the user's right on it (1 read only), as frmSigeAlternativeStart does.
    ''' </summary>
    Public Sub New(ByVal SigeplanID As Integer, ByVal iRechte As Integer)
        InitializeComponent()
        ConstructionId = SigeplanID
        AccessLevel = iRechte
        Groups = New List(Of ActivityRow)
        ScheduleGroups = New List(Of RowMarker)
        TimeSpanItems = New List(Of GanttBar)
        LabelList = New List(Of Label)
        GridLines = New List(Of LinieGR)
        HeaderLines = New List(Of LinieGR)
        ScaleLines = New List(Of LinieGR)
        SelectedBars = New List(Of GanttBar)
    End Sub

    ''' <summary>
    ''' After the start window's size changed: the scroll bars are set to the new size, keeping their places.
    ''' </summary>
    Public Sub NeueGroesse()
        Dim iScroll As Integer
        Scrollbalkenneu.ApplyScrollBarPositions(PanelTimeline, ContentPanel, HeaderPanel, VerticalScroll, HorizontalScroll, Costs, iScroll)
    End Sub

    ' Shows the dates of the bar under the pointer; HideDragLabel empties it.
    Friend WithEvents txtOhM As TextBox

    ''' <summary>
    ''' Marks a bar as selected (its frame in SelectionColor, taken into SelectedBars) or unmarks it.
    ''' </summary>
    Private Sub SelectBar(ByVal bar As GanttBar, ByVal selected As Boolean)
        If bar Is Nothing Then Exit Sub
        If selected Then
            If Not SelectedBars.Contains(bar) Then SelectedBars.Add(bar)
            bar.label.BorderColor = SelectionColor
        Else
            SelectedBars.Remove(bar)
            bar.label.BorderColor = BorderColor
        End If
        bar.label.Invalidate()
    End Sub

    ''' <summary>
    ''' Unmarks every selected bar and empties SelectedBars.
    ''' </summary>
    Private Sub ClearBarSelection()
        For Each bar As GanttBar In SelectedBars
            bar.label.BorderColor = BorderColor
            bar.label.Invalidate()
        Next
        SelectedBars.Clear()
    End Sub

    ''' <summary>
    ''' Chain mode: with Nothing, whether bars are selected at all; with a bar, whether it is one of them.
    ''' </summary>
    Private Function HatKettenPro(ByVal bar As GanttBar) As Boolean
        If bar Is Nothing Then Return SelectedBars.Count > 0
        Return SelectedBars.Contains(bar)
    End Function

    ''' <summary>
    ''' Shows the bar's start and end date in txtOhM, written as the plan's date range is.
    ''' </summary>
    Private Sub ShowBarInfo(ByVal bar As GanttBar)
        txtOhM.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(bar.startDate) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(bar.endDate)
        txtOhM.Update()
    End Sub

    ''' <summary>
    ''' Sets the ranges of the separate scroll bars from the plan panel, the row panel and the header.
    ''' </summary>
    Public Sub Scrollbalkenanpassen()
        Try
            Scrollbalkenneu.ComputeScrollBarRanges(PanelTimeline, ContentPanel, HeaderPanel, VerticalScroll, HorizontalScroll, Costs)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' After bars were saved or deleted: when the plan's whole range (all bars; with EnableCheck also the overall
    ''' duration, as in Balkeneinlesen) differs from the shown one, it is shown anew, the chart is redrawn and the
    ''' result is True; otherwise nothing changes and the result is False.
    ''' </summary>
    Private Function CheckZoom() As Boolean
        Dim startdatum As Date = System.DateTime.MaxValue
        Dim enddatum As Date = System.DateTime.MinValue
        Dim startget, endget As Date
        For Each row As ActivityRow In Groups
            For Each bar As GanttBar In row.entries
                If bar.startDate < startdatum Then startdatum = bar.startDate
                If bar.endDate > enddatum Then enddatum = bar.endDate
            Next
        Next
        If EnableCheck.Checked = True Then
            clsSigePlanTools.AlternativSigeGesamtDauerholen(ConstructionId, True, startget, endget)
            If startget < startdatum Then startdatum = startget
            If endget > enddatum Then enddatum = endget
        End If
        Dim rangeText As String = ""
        If startdatum < System.DateTime.MaxValue Then
            rangeText = clsSigePlanTools.DatumInTT_MM_JJJJ(startdatum) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(enddatum)
        End If
        If rangeText = LabelCurrentRange.Text Then Return False
        LabelCurrentRange.Text = rangeText
        RefreshChart(False)
        Return True
    End Function

    ''' <summary>
    ''' Shifts the whole plan by a number of days: every bar is moved and saved (SaveBarDates), then the range
    ''' and the chart follow (CheckZoom).
    ''' </summary>
    Public Sub PlanVerschieben(ByVal Verschiebetage As Integer)
        Dim minStart As DateTime = DateTime.MaxValue
        Dim maxEnde As DateTime = DateTime.MinValue
        Dim geaendert As Boolean = False
        If AccessLevel < 2 Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            For Each row As ActivityRow In Groups
                For Each bar As GanttBar In row.entries
                    bar.displayStartDate = bar.startDate.AddDays(Verschiebetage)
                    bar.displayEndDate = bar.endDate.AddDays(Verschiebetage)
                    SaveBarDates(bar, minStart, maxEnde, geaendert)
                Next
            Next
            If geaendert AndAlso Not CheckZoom() Then
                For Each row As ActivityRow In Groups
                    For Each bar As GanttBar In row.entries
                        PositionBar(bar, RangeStart)
                    Next
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' For a press at a screen point on the plan: the row under it (-1 below the last row) and its day
    ''' (RangeStart plus the pixels from the plan's scrolled start, SnapUnit pixels a day).
    ''' </summary>
    Private Sub DetermineClickTarget(ByVal x As Integer, ByVal y As Integer, ByRef rowIndex As Integer, ByRef day As DateTime)
        Dim pt As Point = PanelTimeline.PointToClient(New Point(x, y))
        Dim contentY As Integer = pt.Y - PanelTimeline.DisplayRectangle.Y
        Dim contentX As Integer = pt.X - PanelTimeline.DisplayRectangle.X
        rowIndex = -1
        For i As Integer = 0 To Groups.Count - 1
            If contentY >= Groups(i).headerLabel.Top AndAlso contentY < Groups(i).headerLabel.Top + _rowHeight Then
                rowIndex = i
                Exit For
            End If
        Next
        If SnapUnit > 0 Then day = RangeStart.Date.AddDays(contentX \ SnapUnit) Else day = RangeStart.Date
    End Sub

    ''' <summary>
    ''' Ctrl+Tab / Ctrl+Shift+Tab: the focus goes from the row heading being edited to the next / previous row's.
    ''' </summary>
    Private Sub Combotextverschieben(ByVal vorwaerts As Boolean)
        Dim i As Integer = Groups.FindIndex(Function(r) r.headerLabel Is ActiveComboBox)
        If i < 0 Then Exit Sub
        If vorwaerts Then i += 1 Else i -= 1
        If i >= 0 AndAlso i < Groups.Count Then Groups(i).headerLabel.Focus()
    End Sub

    ''' <summary>
    ''' Before the calendar grid is drawn: SnapUnit becomes the pixels a day of the current view, the factors
    ''' PositionBar places the bars with (day 14, week 2, month 1), so grid and bars line up.
    ''' </summary>
    Private Sub PrepareTimeline()
        Select Case Costs
            Case DatabaseUpdater.SelectionKind.Tag
                SnapUnit = 14
            Case DatabaseUpdater.SelectionKind.Woche
                SnapUnit = 2
            Case DatabaseUpdater.SelectionKind.Monat
                SnapUnit = 1
        End Select
    End Sub

    ''' <summary>
    ''' Takes every bar label off the plan panel and empties the rows' bar lists before Balkeneinlesen reads them anew.
    ''' </summary>
    Private Sub ResetBars()
        For Each row As ActivityRow In Groups
            For Each bar As GanttBar In row.entries
                If bar.label IsNot Nothing Then PanelTimeline.Controls.Remove(bar.label)
            Next
            row.entries.Clear()
        Next
        SelectedBars.Clear()
    End Sub

End Class

''' <summary>
''' The click handler of a trade row's first checkbox, written from its caller
''' (CreateActivityRow) and the new-trade code, where that box is named "chkzGewOhne" and the
''' trade's number and is ticked exactly when the trade's GanzAnders is set to 1.
''' </summary>
Partial Class frmSigeSeldarioAlternative

    Private Const FirstCheckPrefix As String = "chkzGewOhne"

    ''' <summary>
    ''' Stores the box's state as the trade's GanzAnders; a changed trade reloads the whole plan
    ''' (bGanzAnders), as the other trade changes do.
    ''' </summary>
    Private Sub OnFirstCheckClicked(sender As Object, e As EventArgs)
        Try
            Dim chk As CheckBox = CType(sender, CheckBox)
            Dim nummer As Integer
            If chk.Name.StartsWith(FirstCheckPrefix) AndAlso Integer.TryParse(chk.Name.Substring(FirstCheckPrefix.Length), nummer) Then
                StammdatenZugriff.Befehl("UPDATE GaebGewerke SET GanzAnders = @p0 WHERE Nummer = @p1", If(chk.Checked, 1, 0), nummer)
                bGanzAnders = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class

''' <summary>
''' The members of the schedule that the start window and the form's own pieces call and
''' nobody defined, written from their callers: the whole load (Allesladen), the markers of the rows
''' (VerknPunkteLaden, KPunkteAnzeigen), the second checkbox of a trade row and the release of a
''' pressed bar.
''' </summary>
Partial Class frmSigeSeldarioAlternative

    ''' <summary>
    ''' Loads the whole plan anew: one row per Gantt trade of the plan (in the order they were
    ''' created), the empty row for a new trade below them, the bars of every row, then redraws.
    ''' </summary>
    Public Sub Allesladen()
        Try
            ' The rows shown so far go, with their bars, markers and dividers.
            For Each de In Groups
                For Each lt In de.entries
                    PanelTimeline.Controls.Remove(lt.label)
                Next
                ContentPanel.Controls.Remove(de.numberLabel)
                ContentPanel.Controls.Remove(de.headerLabel)
                ContentPanel.Controls.Remove(de.deleteButton)
                ContentPanel.Controls.Remove(de.upButton)
                ContentPanel.Controls.Remove(de.downButton)
                ContentPanel.Controls.Remove(de.optionPanel1)
                ContentPanel.Controls.Remove(de.optionPanel2)
            Next
            Groups.Clear()
            For Each ma In ScheduleGroups
                PanelTimeline.Controls.Remove(ma.markerLabel)
            Next
            ScheduleGroups.Clear()
            While ViewOffset > 0
                ViewOffset -= 1
                HeaderLines(ViewOffset).MeinFinalize()
            End While

            Dim gewerke As DataTable = StammdatenZugriff.Abfrage("SELECT * FROM GaebGewerke WHERE ProjektIndex = @p0 AND Gantt = 1 ORDER BY Verknuepfung", ConstructionId)
            For Each zeile As DataRow In gewerke.Rows
                AppendRow()
                Dim de As ActivityRow = Groups(Groups.Count - 1)
                Dim nummer As String = zeile("Nummer").ToString
                de.rowId = zeile("Verknuepfung").ToString
                ' The name is set without the TextChanged handler, which would take it for a new trade.
                RemoveHandler de.headerLabel.TextChanged, AddressOf HandleComboTextChanged
                de.headerLabel.Text = zeile(ResourceStrings.LookupString(37072)).ToString
                de.headerLabel.Name = "txbBezeichnung" & nummer
                AddHandler de.headerLabel.TextChanged, AddressOf HandleComboTextChanged
                ConfigureReadOnlyCombo(de.headerLabel, Nothing)
                de.ceabarbeitz.Name = FirstCheckPrefix & nummer
                de.ceabarbeitz.Checked = zeile("GanzAnders") IsNot DBNull.Value AndAlso CInt(zeile("GanzAnders")) = 1
                de.checeabarbeitbei.Name = "btnGewOhne" & nummer
                de.deleteButton.Enabled = True
                If Groups.Count > 1 Then
                    Groups(Groups.Count - 2).downButton.Enabled = True
                    de.upButton.Enabled = True
                End If
            Next
            ' The empty row a new trade is typed into.
            AppendRow()

            Balkeneinlesen()
            RefreshChart(False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Puts the markers of the rows (ScheduleGroups) back on the timeline, each on its row at the
    ''' height its colour gives it (as UpdateMarkerPosition places them).
    ''' </summary>
    Public Sub VerknPunkteLaden()
        Try
            For Each ma In ScheduleGroups
                If ma.groupIndex < 0 OrElse ma.groupIndex >= Groups.Count Then Continue For
                If Not PanelTimeline.Controls.Contains(ma.markerLabel) Then PanelTimeline.Controls.Add(ma.markerLabel)
                If ma.markerLabel.BackColor = Color.Red Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 - 4
                If ma.markerLabel.BackColor = Color.Yellow Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 - 1
                If ma.markerLabel.BackColor = Color.FromArgb(200, 200, 200) Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 + 2
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the row markers above the bars, or hides them.
    ''' </summary>
    Public Sub KPunkteAnzeigen(ByVal anzeigen As Boolean)
        For Each ma In ScheduleGroups
            ma.markerLabel.Visible = anzeigen
            If anzeigen Then ma.markerLabel.BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' The row's second checkbox toggles by itself; the handler marks the plan changed, so the
    ''' start window reloads it, as the first checkbox does.
    ''' </summary>
    Private Sub OnSecondCheckClicked(sender As Object, e As EventArgs)
        If AccessLevel < 2 Then Exit Sub
        bGanzAnders = True
    End Sub

    ''' <summary>
    ''' Ends a bar's press: its label gives the mouse back.
    ''' </summary>
    Private Sub ReleaseBarBlock(ByVal bar As GanttBar)
        If bar IsNot Nothing AndAlso bar.label IsNot Nothing Then bar.label.Capture = False
    End Sub

End Class
