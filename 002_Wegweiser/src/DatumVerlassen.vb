''' <summary>
''' Carried by the DatumVerlassen event when a date field of a trade or hazard was left.
''' </summary>
Partial Public Class DatumVerlassen
    Public GewoderGefahr As Boolean
    Public Nummer As Integer
End Class
