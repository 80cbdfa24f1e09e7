' Stand-in for ComponentOne's FlexGrid (namespace C1.Win.C1FlexGrid): the members the inspection
' window (BeginProcessForm) uses besides those in C1FlexGrid.vb and C1FlexGrid.wt17.vb.
Namespace C1.Win.C1FlexGrid

    Partial Public Class CellStyle
        ''' <summary>A picture drawn in the cells of this style.</summary>
        Public Property BackgroundImage As Image
        ''' <summary>How BackgroundImage is placed in the cell.</summary>
        Public Property BackgroundImageLayout As ImageLayout = ImageLayout.None
        ''' <summary>The caller's data kept with the style.</summary>
        Public Property UserData As Object
    End Class

    Partial Public Class C1FlexGrid
        ''' <summary>Selects the given range (cursor at its first cell).</summary>
        Public Overloads Sub [Select](range As CellRange)
            [Select](range.r1, range.c1, range.r2, range.c2)
        End Sub
    End Class

End Namespace
