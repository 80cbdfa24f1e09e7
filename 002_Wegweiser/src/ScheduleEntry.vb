''' <summary>
''' A link of the construction schedule export: its id, its bar's start and end as day offsets
''' on the sheet, row and caption.
''' </summary>
Partial Public Class ScheduleEntry
    Public LinkId As Integer
    Public Beginn As Integer
    Public Ende As Integer
    Public RowIndex As Integer
    Public Caption As String = ""
End Class
