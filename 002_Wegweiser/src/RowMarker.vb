''' <summary>
''' Marks a group of rows in the alternative plan's schedule: its label, group index and ids.
''' </summary>
Partial Public Class RowMarker
    Public markerLabel As Label
    Public groupIndex As Integer
    Public groupId As Integer
    Public markerId As Integer
End Class
