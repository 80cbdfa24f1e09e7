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
