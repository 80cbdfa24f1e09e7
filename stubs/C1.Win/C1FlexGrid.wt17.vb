' Stand-in for ComponentOne's FlexGrid (namespace C1.Win.C1FlexGrid): the members the site
' inspection log (InspectionLogForm) uses besides those in C1FlexGrid.vb.
Namespace C1.Win.C1FlexGrid

    ''' <summary>What rows and columns share: the caller's UserData.</summary>
    Public MustInherit Class RowCol
        Public Property UserData As Object
    End Class

    Partial Public Class Row
        Inherits RowCol
    End Class

    Partial Public Class Column
        Inherits RowCol
    End Class

    ''' <summary>The list editor the grid opens on a cell with a ComboList.</summary>
    Public Class ComboBoxEditor
        Inherits ComboBox
    End Class

    Partial Public Class CellStyle
        ''' <summary>How text too long for the cell is cut.</summary>
        Public Property Trimming As StringTrimming = StringTrimming.None
    End Class

End Namespace
