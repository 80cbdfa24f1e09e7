''' <summary>
''' Where a new tree node goes relative to the given node.
''' </summary>
Public Enum BaumBezug As Integer
    Kind
    Erster
    Naechster
    Vorheriger
End Enum
