''' <summary>
''' A link between two bars of the classic 2.0 timeline (or a milestone): its label, the upper and
''' lower connecting lines, start and end markers and the activities and rows it joins.
''' </summary>
Partial Public Class BarGroup
    Public LinkId As Integer
    Public LinkLabel As LabelMitBorderColor
    Public CaptionLabel As Label
    Public TopLabel As Label
    Public DateLabel As Label
    Public MarkerLabel As Label
    Public BarPanel As Panel
    Public UpperLine As LinieGR
    Public LowerLine As LinieGR
    Public MarkerLine As LinieGR
    Public UpperLineColor As Color
    Public LowerLineColor As Color
    Public StartMarker As LabelMitBorderColor
    Public EndMarker As LabelMitBorderColor
    Public FromActivityId As Integer
    Public ToActivityId As Integer
    Public StartRow As Integer
    Public EndRow As Integer
    Public EntryNumber As Integer
    Public X As Integer
    Public Y As Integer
End Class
