''' <summary>
''' Keys held in a row's UserData of the inspection-log grid: the point and measure records, and
''' whether the row is a coordinator column row or carries hazard content.
''' </summary>
Partial Public Class Clkeys
    Public Punktkey As Integer
    Public Masskey As Integer
    Public Koordspalte As Boolean
    Public MitGefInhalt As Boolean
End Class
