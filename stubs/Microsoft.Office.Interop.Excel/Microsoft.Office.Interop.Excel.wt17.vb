' Stand-in for Excel automation (namespace Microsoft.Office.Interop.Excel): what the construction
' schedule export (002 clsBauzeitenExcel) uses besides the members in the other files: the
' application's sheets, columns, caption and unit conversion, arrowheads of lines and the margins
' and owner of a shape's text frame.
Namespace Microsoft.Office.Interop.Excel

    Partial Public Class Application
        ''' <summary>The worksheets of the active workbook; Nothing while none is open.</summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return If(Workbooks.Active Is Nothing, Nothing, Workbooks.Active.Worksheets)
            End Get
        End Property
        ''' <summary>The columns of the active sheet.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Dim ws As Worksheet = TryCast(ActiveSheet, Worksheet)
                Return If(ws Is Nothing, New Range, ws.Columns)
            End Get
        End Property
        ''' <summary>The title of the application's window.</summary>
        Public Property Caption As String = ""
        ''' <summary>Centimetres in points (72 points to the inch).</summary>
        Public Function CentimetersToPoints(ByVal Centimeters As Double) As Double
            Return Centimeters * 72.0 / 2.54
        End Function
    End Class

    Partial Public Class ShapeLine
        Public Property BeginArrowheadStyle As Object
        Public Property BeginArrowheadWidth As Object
        Public Property BeginArrowheadLength As Object
        Public Property EndArrowheadStyle As Object
        Public Property EndArrowheadWidth As Object
        Public Property EndArrowheadLength As Object
    End Class

    Partial Public Class Shape
        Public Sub New()
            TextFrame.Parent = Me
        End Sub
    End Class

    Partial Public Class TextFrame
        ''' <summary>The shape the text frame belongs to.</summary>
        Public Property Parent As Shape
        Public Property AutoMargins As Object
        Public Property AutoSize As Object
        Public Property MarginLeft As Single
        Public Property MarginRight As Single
        Public Property MarginTop As Single
        Public Property MarginBottom As Single
    End Class

End Namespace
