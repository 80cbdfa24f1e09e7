''' <summary>
''' Kind of a row of the classic 2.0 timeline: trade (Gewerk), activity or task (Tätigkeit).
''' </summary>
Public Enum RowKind As Integer
    Gewerk
    Activity
    Taetigkeit
End Enum
