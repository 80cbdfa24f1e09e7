''' <summary>
''' What a mouse drag on a timeline bar does: move its left or right edge, move the whole bar, or
''' (outside the bar) move an edge.
''' </summary>
Public Enum BarDragMode As Integer
    Keine
    Links
    Rechts
    Verschieben
    MovingL
    MovingR
    OutsideMovingL
    OutsideMovingR
End Enum
