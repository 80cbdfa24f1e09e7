Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Due state of a record's appointment as the overviews carry it in their status column (the
    ''' status icons follow it): no date, open, overdue, exceeded.
    ''' </summary>
    Public Enum DocumentKind
        Keintermin = 0
        Offen = 1
        Ueberfaellig = 2
        Ueberschritten = 3
    End Enum

End Module
