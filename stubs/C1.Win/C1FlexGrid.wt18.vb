' Stand-in for ComponentOne's FlexGrid (namespace C1.Win.C1FlexGrid): the members the inspection
' window (BeginProcessForm) uses besides those in C1FlexGrid.vb, C1FlexGrid.wt17.vb and C1FlexGrid.wtxa.vb.
Namespace C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid
        ''' <summary>Selects the given range (cursor at its first cell).</summary>
        Public Overloads Sub [Select](range As CellRange)
            [Select](range.r1, range.c1, range.r2, range.c2)
        End Sub
    End Class

End Namespace
