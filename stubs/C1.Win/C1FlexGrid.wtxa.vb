' Stand-in for ComponentOne's FlexGrid (namespace C1.Win.C1FlexGrid): the cell-style members the
' inspection window (BeginProcessForm) sets besides those in C1FlexGrid.vb.
Namespace C1.Win.C1FlexGrid

    Partial Public Class CellStyle
        ''' <summary>The picture drawn behind the cell's content, and where.</summary>
        Public Property BackgroundImage As Image
        Public Property BackgroundImageLayout As ImageAlignEnum = ImageAlignEnum.LeftCenter
        ''' <summary>The caller's own value.</summary>
        Public Property UserData As Object
    End Class

End Namespace
