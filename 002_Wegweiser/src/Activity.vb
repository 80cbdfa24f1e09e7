''' <summary>
''' One activity of the construction schedule export: its name, period, type, row and whether it
''' heads a group.
''' </summary>
Partial Public Class Activity
    Public Name As String = ""
    Public Start As Date
    Public StartDate As Date
    Public Ende As Date
    Public TypeId As Integer
    Public Row As Integer
    Public IsGroupHead As Boolean
End Class
