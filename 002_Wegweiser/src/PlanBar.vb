''' <summary>
''' One row head of the classic 2.0 timeline: its title label, kind, number and index.
''' </summary>
Partial Public Class PlanBar
    Public TitleLabel As LabelMitBorderColor
    Public Kind2 As RowKind
    Public Nummer As Integer
    Public Index As Integer
End Class
