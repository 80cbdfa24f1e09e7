Imports System.Runtime.InteropServices

' Stand-in for Excel automation (namespace Microsoft.Office.Interop.Excel), which can't be had here:
' the workbook objects the program's Excel export and print code use. There is no Excel behind it, so
' opening or adding a workbook ends with the host's "not available" error; the objects below only carry
' the members the callers name.

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum
    Public Enum XlPaperSize
        xlPaperA4 = 9
        xlPaperA3 = 8
    End Enum
    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlMedium = 3
        xlThick = 4
    End Enum
    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum
    Public Enum XlHAlign
        xlHAlignLeft = 1
        xlHAlignCenter = 2
        xlHAlignRight = 3
    End Enum
    Public Enum XlVAlign
        xlVAlignTop = 1
        xlVAlignCenter = 2
        xlVAlignBottom = 3
    End Enum
    Public Enum XlLineStyle
        xlLineStyleNone = 0
        xlContinuous = 1
    End Enum
    Public Enum XlColorIndex
        xlColorIndexNone = 0
        xlColorIndexAutomatic = 1
    End Enum
    Public Enum Constants
        xlTop = 1
        xlBottom = 2
        xlLeft = 3
        xlRight = 4
        xlCenter = 5
    End Enum
    Public Enum XlPlacement
        xlMoveAndSize = 1
        xlMove = 2
        xlFreeFloating = 3
    End Enum

    <ProgId("Excel.Application")>
    Partial Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(Workbooks.Active Is Nothing, Nothing, Workbooks.Active.ActiveSheet)
            End Get
        End Property
        Public Property DisplayAlerts As Boolean = True
        Public Property ScreenUpdating As Boolean = True
    End Class

    ''' <summary>The open workbooks; with no Excel here none can be opened or added.</summary>
    Public Class Workbooks
        Implements IEnumerable
        Private ReadOnly _open As New List(Of Workbook)
        Friend ReadOnly Property Active As Workbook
            Get
                Return If(_open.Count = 0, Nothing, _open(_open.Count - 1))
            End Get
        End Property
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            Throw New COMException("Excel ist auf diesem Rechner nicht verfügbar: " & Filename)
        End Function
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Throw New COMException("Excel ist auf diesem Rechner nicht verfügbar.")
        End Function
        Public Sub Close()
            _open.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _open.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _open.GetEnumerator()
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets
        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property
        Public Property ActiveSheet As Object
        Public Property Saved As Boolean
        Public Sub Save()
            Saved = True
        End Sub
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            Saved = True
        End Sub
        Public Sub PrintOutEx(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing)
        End Sub
        Public Sub Close(Optional SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly _sheets As New List(Of Worksheet)
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                If TypeOf index Is String Then
                    For Each ws As Worksheet In _sheets
                        If ws.Name = CStr(index) Then Return ws
                    Next
                    Return Nothing
                End If
                Return _sheets(CInt(index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _sheets.Count
            End Get
        End Property
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing) As Worksheet
            Dim ws As New Worksheet
            _sheets.Add(ws)
            Return ws
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _sheets.GetEnumerator()
        End Function
    End Class

    Public Class _Worksheet
        Public Property Name As String = ""
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property Shapes As New Shapes
        Public ReadOnly Property Cells As New Range
        Public ReadOnly Property Rows As New Range
        Public ReadOnly Property Columns As New Range
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Return New Range
        End Function
        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
        End Sub
        Public Sub Activate()
        End Sub
    End Class

    Public Class Worksheet
        Inherits _Worksheet
    End Class

    Public Class PageSetup
        Public Property Zoom As Object = 100
        Public Property Orientation As XlPageOrientation = XlPageOrientation.xlPortrait
        Public Property PaperSize As XlPaperSize = XlPaperSize.xlPaperA4
        Public Property LeftMargin As Double
        Public Property RightMargin As Double
        Public Property TopMargin As Double
        Public Property BottomMargin As Double
        Public Property HeaderMargin As Double
        Public Property FooterMargin As Double
        Public Property CenterHorizontally As Boolean
        Public Property CenterVertically As Boolean
        Public Property FitToPagesWide As Object
        Public Property FitToPagesTall As Object
        Public Property PrintTitleRows As String = ""
    End Class

    Public Class Range
        Public ReadOnly Property Borders As New Borders
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property Interior As New Interior
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Return New Range
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property
        Public Property Value As Object
        Public Property Value2 As Object
        Public Property Text As Object
        Public Property Formula As Object
        Public Property NumberFormat As Object
        Public Property WrapText As Object
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property Orientation As Object
        Public Property RowHeight As Object
        Public Property ColumnWidth As Object
        Public Property MergeCells As Object
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
        Public ReadOnly Property Count As Integer
            Get
                Return 1
            End Get
        End Property
        Public Sub Merge(Optional Across As Object = Nothing)
            MergeCells = True
        End Sub
        Public Sub AutoFit()
        End Sub
        Public Sub [Select]()
        End Sub
        Public Sub Clear()
            Value = Nothing
        End Sub
        Public Sub BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As Object = Nothing, Optional ColorIndex As Object = Nothing, Optional Color As Object = Nothing)
        End Sub
    End Class

    Public Class Borders
        Private ReadOnly _borders As New Dictionary(Of Integer, Border)
        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                If Not _borders.ContainsKey(Index) Then _borders(Index) = New Border
                Return _borders(Index)
            End Get
        End Property
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property Color As Object
    End Class

    Public Class Border
        Public Property LineStyle As Object
        Public Property Weight As Object
        Public Property Color As Object
        Public Property ColorIndex As Object
    End Class

    Public Class Font
        Public Property Name As Object = ""
        Public Property Size As Object = 11
        Public Property Bold As Object = False
        Public Property Italic As Object = False
        Public Property Underline As Object
        Public Property Color As Object
    End Class

    Public Class Interior
        Public Property Color As Object
        Public Property ColorIndex As Object
        Public Property Pattern As Object
    End Class

    Public Class Shapes
        Private ReadOnly _shapes As New List(Of Shape)
        Private Function Added(s As Shape) As Shape
            _shapes.Add(s)
            Return s
        End Function
        Public Function AddLine(BeginX As Single, BeginY As Single, EndX As Single, EndY As Single) As Shape
            Return Added(New Shape With {.Left = BeginX, .Top = BeginY, .Width = EndX - BeginX, .Height = EndY - BeginY})
        End Function
        Public Function AddShape(Type As Object, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Return Added(New Shape With {.Left = Left, .Top = Top, .Width = Width, .Height = Height})
        End Function
        Public Function AddPicture(Filename As String, LinkToFile As Object, SaveWithDocument As Object, Left As Single, Top As Single, Width As Single, Height As Single) As Shape
            Return Added(New Shape With {.Left = Left, .Top = Top, .Width = Width, .Height = Height})
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _shapes.Count
            End Get
        End Property
    End Class

    Public Class Shape
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Name As String = ""
        Public Property Placement As Object
        Public Property LockAspectRatio As Object
        Public ReadOnly Property Line As New ShapeLine
        Public ReadOnly Property Fill As New ShapeLine
        Public ReadOnly Property TextFrame As New TextFrame
    End Class

    Public Class ShapeLine
        Public Property Weight As Object
        Public Property ForeColor As Object
        Public Property DashStyle As Object
        Public Property Visible As Object
        Public Property Transparency As Object
    End Class

    Public Class TextFrame
        Public Property Characters As Object
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property Orientation As Object
    End Class

End Namespace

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
