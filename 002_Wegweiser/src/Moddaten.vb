''' <summary>
''' Plain data holder with public fields ID, SoderA and Modname, and no behavior.
''' </summary>
Public Class Moddaten
    Public ID As Integer
    Public SoderA As Integer
    Public Modname As String
End Class
