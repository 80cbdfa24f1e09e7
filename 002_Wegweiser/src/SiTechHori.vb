''' <summary>
''' A safety-technique mark on the classic 2.0 timeline: its circle and bar, level, row, name,
''' number, measure and plan id.
''' </summary>
Partial Public Class SiTechHori
    Public Kreis As PictureBox
    Public Techbalken As LabelMitBorderColor
    Public Mitbalken As Boolean
    Public Level As Integer
    Public ZeileNr As Integer
    Public SiTechname As String = ""
    Public SiTechnEinNr As Integer
    Public Massnahme As String = ""
    Public SGPID As Integer
End Class
