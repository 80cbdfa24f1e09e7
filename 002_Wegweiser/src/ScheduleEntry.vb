''' <summary>
''' A link of the construction schedule export: its id, period, row and caption.
''' </summary>
Partial Public Class ScheduleEntry
    Public LinkId As Integer
    Public Beginn As Date
    Public Ende As Date
    Public RowIndex As Integer
    Public Caption As String = ""
End Class
