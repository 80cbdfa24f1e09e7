Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Due state of a record's appointment as the overviews carry it in their status column (the
    ''' status icons follow it): no date, open, overdue, exceeded. The numbers are those the column
    ''' is written with (ReportSection White 0, Green 1, Orange 2, Red 3): overdue takes Red's icon
    ''' vxx and text 2401, exceeded Orange's vxz.
    ''' </summary>
    Public Enum DocumentKind
        Keintermin = 0
        Offen = 1
        Ueberfaellig = 3
        Ueberschritten = 2
    End Enum

End Module
