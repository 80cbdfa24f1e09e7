''' <summary>
''' One bar of the classic 2.0 timeline: its label, period, activity and tree node, the row it
''' stands in, its place before a drag and the links to other bars.
''' </summary>
Partial Public Class BarEntry
    Public BarLabel As LabelMitBorderColor
    Public StartDate As Date
    Public EndDate As Date
    Public NewStartDate As Date
    Public ActivityId As Integer
    Public PeriodId As Integer
    Public NodeId As Integer
    Public Row As Integer
    Public ZeileNr As Integer
    Public OriginalLeft As Integer
    Public OriginalWidth As Integer
    Public LinkIds As New List(Of Integer)
    Public OutgoingLinkIds As New List(Of Integer)
    Public IncomingLinkIds As New List(Of Integer)
End Class
