' Stand-in for Excel automation (namespace Microsoft.Office.Interop.Excel): a worksheet indexed by a
' cell address, as frmUnterlage's export writes ExcelSheet("A1").Value, gives the range of that address.
Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Worksheet

        Default Public ReadOnly Property Item(ByVal Cell1 As Object) As Range
            Get
                Return Range(Cell1)
            End Get
        End Property

    End Class

End Namespace
