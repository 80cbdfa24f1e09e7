''' <summary>
''' One bar of the alternative plan's schedule: its label, planned and shown period, record id,
''' colour and row, and the label's place before a drag.
''' </summary>
Partial Public Class GanttBar
    Public label As LabelMitBorderColor
    Public startDate As Date
    Public endDate As Date
    Public displayStartDate As Date
    Public displayEndDate As Date
    Public dbId As Integer
    Public color As Color
    Public rowIndex As Integer
    Public labelLeft As Integer
    Public labelWidth As Integer
End Class
