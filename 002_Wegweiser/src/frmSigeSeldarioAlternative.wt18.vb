Imports lorreVel

''' <summary>
''' The schedule of the alternative SiGePlan (Bauplan): what frmSigeAlternativeStart calls and the
''' pieces use and no piece had: the constructor with plan number and right, loading the plan's
''' trades and bars (Allesladen), the link markers, the scroll bars, the bar selection and the
''' small helpers of the mouse and key handlers.
''' </summary>
Partial Class frmSigeSeldarioAlternative

    ''' <summary>Raised with the entry number when a bar is double-clicked: part 2 shows that entry.</summary>
    Public Event BauplanLeft(ByVal e As SigeAltSeldarioEventArg)

    ''' <summary>frmSigeAlternativeStart creates the schedule with the plan number and the effective right.</summary>
    Public Sub New(ByVal ObjID As Integer, ByVal right As Integer)
        InitializeComponent()
        ConstructionId = ObjID
        AccessLevel = right
        Groups = New List(Of ActivityRow)
        ScheduleGroups = New List(Of RowMarker)
        TimeSpanItems = New List(Of GanttBar)
        SelectedBars = New List(Of GanttBar)
        LabelList = New List(Of Label)
        GridLines = New List(Of LinieGR)
        HeaderLines = New List(Of LinieGR)
        ScaleLines = New List(Of LinieGR)
        StatusLabel2 = New Label
        Costs = DatabaseUpdater.SelectionKind.Woche
        SelectionColor = Color.Red
        BorderColor = Color.White
        _rowHeight = CInt(24 * DatabaseUpdater.UiScale)
        ' One divider line for each row the schedule can hold.
        For i As Integer = 0 To MinRowHeight
            Dim gg As New LinieGR()
            HeaderLines.Add(gg)
            planPanel.Controls.Add(gg)
        Next
        planPanel.AutoScroll = True
        ContentPanel.AutoScroll = True
        HeaderPanel.AutoScroll = True
        ' The row parts are copied from these templates (columns of the rows), which stay hidden.
        ValueLabel.SetBounds(0, 0, 28, 20)
        ProfileCombo.SetBounds(30, 0, 160, 21)
        ResetButton.SetBounds(192, 0, 22, 21)
        HelpButton.SetBounds(216, 0, 22, 21)
        ClearButton.SetBounds(240, 0, 22, 21)
        CaptionOneLabel.SetBounds(264, 0, 20, 20)
        CaptionTwoLabel.SetBounds(286, 0, 20, 20)
        For Each c As Control In New Control() {ValueLabel, ProfileCombo, ResetButton, HelpButton, ClearButton, CaptionOneLabel, CaptionTwoLabel, ShowHiddenCheck, CompressCheck, templateLabel}
            c.Visible = False
        Next
        templateLabel.SetBounds(0, 0, 10, CInt(14 * DatabaseUpdater.UiScale))
        templateLabel.BorderStyle = BorderStyle.FixedSingle
        AddHandler KeyDown, AddressOf OnKeyDown
        KeyPreview = True
        AddHandler HorizontalScroll.Scroll, AddressOf OnHorizontalScroll
        AddHandler VerticalScroll.Scroll, AddressOf OnVerticalScroll
    End Sub

    ''' <summary>
    ''' Loads the plan's trades (GaebGewerke of the plan, in the order of their numbers) as rows with
    ''' an empty row for a new trade below, then their bars, and draws the schedule.
    ''' </summary>
    Public Sub Allesladen()
        Try
            IsUpdating = True
            For Each g As ActivityRow In Groups
                For Each c As Control In New Control() {g.numberLabel, g.headerLabel, g.goalsButton, g.moveUpButton, g.moveDownButton, g.lbabarbeit, g.lahabarbeitbei}
                    If c IsNot Nothing Then ContentPanel.Controls.Remove(c)
                Next
            Next
            ResetBars()
            Groups.Clear()
            ViewOffset = 0
            BuildTimelineHeader()
            Dim gew As New DBDaten(AppGlobals.FDB)
            gew.HoleDaten("SELECT * FROM GaebGewerke WHERE ProjektIndex = " & ConstructionId.ToString & " ORDER BY Nummer", True, False)
            For Each row As DataRow In gew.Tabelle.Rows
                AppendRow()
                Dim g As ActivityRow = Groups(Groups.Count - 1)
                PreviousText = row(ResourceStrings.LookupString(37072)).ToString
                g.headerLabel.Text = PreviousText
                g.headerLabel.Name = "txbBezeichnung" & row("Nummer").ToString
                g.rowId = row("Verknuepfung").ToString
                g.ceabarbeitz.Name = "chkzGewOhne" & row("Nummer").ToString
                g.checeabarbeitbei.Name = "btnGewOhne" & row("Nummer").ToString
                g.ceabarbeitz.Checked = row("GanzAnders").ToString = "1"
                g.checeabarbeitbei.Checked = row("Zeichnung").ToString = "1"
                g.goalsButton.Enabled = AccessLevel > 1
            Next
            PreviousText = ""
            AppendRow()
            Balkeneinlesen()
            RefreshChart(False)
            bGeladen = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            IsUpdating = False
        End Try
    End Sub

    ''' <summary>Adapts the schedule's scroll bars to the drawn plan (window size changed).</summary>
    Public Sub NeueGroesse()
        Scrollbalkenanpassen()
    End Sub

    ''' <summary>Sets the ranges of the schedule's scroll bars to the drawn plan.</summary>
    Public Sub Scrollbalkenanpassen()
        Scrollbalkenneu.ComputeScrollBarRanges(planPanel, ContentPanel, HeaderPanel, VerticalScroll, HorizontalScroll, Costs)
    End Sub

    ''' <summary>Makes a marker at the start of every row that is linked (its link number).</summary>
    Public Sub VerknPunkteLaden()
        Try
            For Each m As RowMarker In ScheduleGroups
                planPanel.Controls.Remove(m.markerLabel)
            Next
            ScheduleGroups.Clear()
            For i As Integer = 0 To Groups.Count - 1
                If Groups(i).rowId = "" Then Continue For
                Dim m As New RowMarker
                m.groupIndex = i
                Integer.TryParse(Groups(i).rowId, m.groupId)
                m.markerLabel = New Label With {.Text = Groups(i).rowId, .AutoSize = True, .BackColor = Color.LightYellow,
                                                .Top = Groups(i).headerLabel.Top + 2, .Left = 0}
                planPanel.Controls.Add(m.markerLabel)
                ScheduleGroups.Add(m)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Shows or hides the link markers.</summary>
    Public Sub KPunkteAnzeigen(ByVal zeigen As Boolean)
        For Each m As RowMarker In ScheduleGroups
            m.markerLabel.Visible = zeigen
            If zeigen Then m.markerLabel.BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Before the calendar is drawn: the pixels per day of the view (14 day, 2 week, 1 month, as
    ''' PositionBar places the bars) and room for the grid lines.
    ''' </summary>
    Private Sub PrepareTimeline()
        Select Case Costs
            Case DatabaseUpdater.SelectionKind.Tag : SnapUnit = 14
            Case DatabaseUpdater.SelectionKind.Woche : SnapUnit = 2
            Case Else : SnapUnit = 1
        End Select
        If DragStartX = 0 Then ExpandGridCapacity()
        For Each l As Label In LabelList
            l.Visible = False
        Next
    End Sub

    ''' <summary>Removes all bars from the schedule (before they are read again).</summary>
    Private Sub ResetBars()
        For Each g As ActivityRow In Groups
            For Each b As GanttBar In g.entries
                If b.label IsNot Nothing Then planPanel.Controls.Remove(b.label)
            Next
            g.entries.Clear()
        Next
        SelectedBars.Clear()
    End Sub

    ''' <summary>Marks the bar as selected (frame in the selection colour) and adds it to SelectedBars.</summary>
    Private Sub SelectBar(ByVal bar As GanttBar, ByVal auswaehlen As Boolean)
        If bar Is Nothing Then Exit Sub
        If auswaehlen Then
            bar.label.BorderColor = SelectionColor
            If Not SelectedBars.Contains(bar) Then SelectedBars.Add(bar)
        Else
            bar.label.BorderColor = BorderColor
            SelectedBars.Remove(bar)
        End If
        bar.label.Invalidate()
    End Sub

    ''' <summary>Unselects all bars.</summary>
    Private Sub ClearBarSelection()
        For Each bar As GanttBar In SelectedBars.ToList()
            SelectBar(bar, False)
        Next
        SelectedBars.Clear()
    End Sub

    ''' <summary>True when the given bar (Nothing: any bar) is selected, so the bars move together.</summary>
    Private Function HatKettenPro(ByVal bar As GanttBar) As Boolean
        If bar Is Nothing Then Return SelectedBars.Count > 0
        Return SelectedBars.Contains(bar)
    End Function

    ''' <summary>
    ''' After bars changed or were deleted: when they no longer fit the drawn period, the period is
    ''' taken from the bars again and the schedule redrawn (True); else nothing is redrawn (False).
    ''' </summary>
    Private Function CheckZoom() As Boolean
        Dim von As Date = Date.MaxValue, bis As Date = Date.MinValue
        For Each g As ActivityRow In Groups
            For Each b As GanttBar In g.entries
                If b.startDate < von Then von = b.startDate
                If b.endDate > bis Then bis = b.endDate
            Next
        Next
        If von = Date.MaxValue Then Return False
        If von >= RangeStart AndAlso bis <= RangeEnd Then Return False
        DateRangeText.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(von) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(bis)
        RefreshChart(False)
        Return True
    End Function

    ''' <summary>Shows the period of the bar under the mouse.</summary>
    Private Sub ShowBarInfo(ByVal bar As GanttBar)
        txtOhM.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(bar.displayStartDate) & " - " & clsSigePlanTools.DatumInTT_MM_JJJJ(bar.displayEndDate)
        txtOhM.Update()
    End Sub

    ''' <summary>Ends the drag of the bar: its cursor is the normal one again.</summary>
    Private Sub ReleaseBarBlock(ByVal bar As GanttBar)
        bar.label.Cursor = Cursors.Default
    End Sub

    ''' <summary>The row under the given screen point (for the context menu and pasting) and the time of the click.</summary>
    Private Sub DetermineClickTarget(ByVal x As Integer, ByVal y As Integer, ByRef zeile As Integer, ByRef zeit As DateTime)
        Dim p As Point = ContentPanel.PointToClient(New Point(x, y))
        zeile = -1
        For i As Integer = 0 To Groups.Count - 1
            If p.Y >= Groups(i).headerLabel.Top AndAlso p.Y < Groups(i).headerLabel.Top + _rowHeight Then zeile = i
        Next
        zeit = Now
    End Sub

    ''' <summary>Scrolls the schedule by the given number of days.</summary>
    Private Sub PlanVerschieben(ByVal tage As Integer)
        Dim wert As Integer = HorizontalScroll.Value + tage * SnapUnit
        wert = Math.Max(HorizontalScroll.Minimum, Math.Min(HorizontalScroll.Maximum, wert))
        HorizontalScroll.Value = wert
        planPanel.HorizontalScroll.Value = wert
        HeaderPanel.HorizontalScroll.Value = wert
    End Sub

    ''' <summary>Ctrl+Tab / Ctrl+Shift+Tab: the next / previous row's trade box takes the focus.</summary>
    Private Sub Combotextverschieben(ByVal vorwaerts As Boolean)
        Dim i As Integer = Groups.FindIndex(Function(g) g.headerLabel.Focused)
        If i < 0 Then Exit Sub
        i += If(vorwaerts, 1, -1)
        If i >= 0 AndAlso i < Groups.Count Then Groups(i).headerLabel.Focus()
    End Sub

    ''' <summary>First box of a row: the trade is taken over completely (GanzAnders).</summary>
    Private Sub OnFirstCheckClicked(sender As Object, e As EventArgs)
        SpeichereGewerkFlag(CType(sender, CheckBox), "chkzGewOhne", "GanzAnders")
        bGanzAnders = True
    End Sub

    ''' <summary>Second box of a row: the trade is drawn (Zeichnung).</summary>
    Private Sub OnSecondCheckClicked(sender As Object, e As EventArgs)
        SpeichereGewerkFlag(CType(sender, CheckBox), "btnGewOhne", "Zeichnung")
        bRechtsanders = True
    End Sub

    Private Sub SpeichereGewerkFlag(ByVal box As CheckBox, ByVal praefix As String, ByVal spalte As String)
        Try
            Dim nummer As Integer
            If Not box.Name.StartsWith(praefix) OrElse Not Integer.TryParse(box.Name.Substring(praefix.Length), nummer) Then Exit Sub
            Dim gew As New DBDaten(AppGlobals.FDB)
            gew.HoleDaten("SELECT * FROM GaebGewerke WHERE Nummer = " & nummer.ToString, True, False)
            If gew.AnzahlZeilen = 0 Then Exit Sub
            gew.Tabelle.Rows(0)(spalte) = If(box.Checked, 1, 0)
            gew.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Every bar put on the plan answers a double-click.</summary>
    Private Sub planPanel_ControlAdded(sender As Object, e As ControlEventArgs) Handles planPanel.ControlAdded
        If TypeOf e.Control Is LabelMitBorderColor Then AddHandler e.Control.DoubleClick, AddressOf OnBarDoubleClick
    End Sub

    ''' <summary>A double-click on a bar shows its entry in part 2 (BauplanLeft).</summary>
    Private Sub OnBarDoubleClick(sender As Object, e As EventArgs)
        For Each g As ActivityRow In Groups
            For Each bar As GanttBar In g.entries
                If bar.label Is sender Then
                    RaiseEvent BauplanLeft(New SigeAltSeldarioEventArg With {.Satznummer = bar.dbId})
                    Exit Sub
                End If
            Next
        Next
    End Sub

End Class
