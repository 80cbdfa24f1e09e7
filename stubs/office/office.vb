' Stand-in for Office shared types (namespace Microsoft.Office.Core), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.

' Stand-in for Office shared types (namespace Microsoft.Office.Core): the shape kinds and
' arrowheads that the construction schedule export (002 clsBauzeitenExcel) draws with.
Namespace Microsoft.Office.Core

    Public Enum MsoAutoShapeType
        msoShapeRectangle = 1
        msoShapeOval = 9
    End Enum

    Public Enum MsoArrowheadStyle
        msoArrowheadNone = 1
        msoArrowheadTriangle = 2
    End Enum

    Public Enum MsoArrowheadWidth
        msoArrowheadNarrow = 1
        msoArrowheadWidthMedium = 2
        msoArrowheadWide = 3
    End Enum

    Public Enum MsoArrowheadLength
        msoArrowheadShort = 1
        msoArrowheadLengthMedium = 2
        msoArrowheadLong = 3
    End Enum

End Namespace
