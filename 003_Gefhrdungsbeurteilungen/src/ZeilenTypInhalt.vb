''' <summary>
''' A plain container with two settable string properties, ZName and ZDatei.
''' </summary>
Public Class ZeilenTypInhalt
    Public Property ZName As String
    Public Property ZDatei As String

End Class
