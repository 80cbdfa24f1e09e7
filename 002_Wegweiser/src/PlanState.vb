''' <summary>
''' Drawing state of the classic 2.0 timeline: bars, links, marks, scale labels and lines, the
''' selected row and the time scale shown.
''' </summary>
Partial Friend Class PlanState
    Public Entries As New List(Of BarEntry)
    Public Groups As New List(Of BarGroup)
    Public Milestones As New List(Of BarGroup)
    Public HoriItems As New List(Of SiTechHori)
    Public Markers As New List(Of LinieGR)
    Public ScaleLabels As New List(Of Label)
    Public ScaleLabelCount As Integer
    Public ScaleLines As New List(Of LinieGR)
    Public ScaleLineCount As Integer
    Public DayLines As New List(Of LinieGR)
    Public DayLineCount As Integer
    Public HorizontalLines As New List(Of LinieGR)
    Public VerticalLines As New List(Of LinieGR)
    Public TimeLabels As New List(Of Label)
    Public Container As LabelMitBorderColor
    Public Panel2 As LabelMitBorderColor
    Public Range2 As DatabaseUpdater.SelectionKind
    Public selectedIndex As Integer
    Public RowIndex As Integer
    Public ColumnIndex As Integer
    Public TopOffset As Integer
End Class
