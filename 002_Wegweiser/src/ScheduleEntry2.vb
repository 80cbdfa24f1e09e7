''' <summary>
''' An entry of the construction schedule export: its period, indent, row, item type and parent.
''' </summary>
Partial Public Class ScheduleEntry2
    Public Beginn As Date
    Public Ende As Date
    Public Indent As Integer
    Public Row2 As Integer
    Public ItemType As String = ""
    Public ParentId As Integer
End Class
