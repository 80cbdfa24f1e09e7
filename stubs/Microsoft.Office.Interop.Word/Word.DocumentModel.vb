' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word): the document members that
' 003_Gefhrdungsbeurteilungen (WordDokument, WordGefährdung) calls.
' There is no Word behind it on this host: Documents.Add ends with an error, as Word automation does
' when Word is not installed, so no document object is handed out. The document classes below only
' hold what is set on them (text, formats, tables, rows, cells) and do no layout.
Namespace Microsoft.Office.Interop.Word

    Partial Public Class Application
        Private ReadOnly _Dokumente As New Documents(Me)
        Private _Auswahl As Selection
        Private ReadOnly _Fenster As New Window

        Public ReadOnly Property Documents As Documents
            Get
                Return _Dokumente
            End Get
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                If _Auswahl Is Nothing Then _Auswahl = New Selection(Nothing)
                Return _Auswahl
            End Get
        End Property

        Friend Sub AuswahlSetzen(ByVal Bereich As Range)
            _Auswahl = New Selection(Bereich)
        End Sub

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return _Fenster
            End Get
        End Property

        Public Property ScreenUpdating As Boolean = True

        ''' <summary>One centimetre is 72 / 2.54 points.</summary>
        Public Function CentimetersToPoints(ByVal Centimeters As Single) As Single
            Return CSng(Centimeters * 72 / 2.54)
        End Function
    End Class

    Public Class Documents
        Private ReadOnly _App As Application

        Friend Sub New(ByVal App As Application)
            _App = App
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>Word is needed to open a document from a template; it is not on this host.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing, Optional ByVal NewTemplate As Object = Nothing,
                            Optional ByVal DocumentType As Object = Nothing, Optional ByVal Visible As Object = Nothing) As Document
            Throw New Global.System.Runtime.InteropServices.COMException("Microsoft Word is not available on this host.")
        End Function
    End Class

    Public Class Document
        Private ReadOnly _App As Application
        Private ReadOnly _Absätze As Paragraphs
        Private ReadOnly _Tabellen As New Tables
        Private ReadOnly _Abschnitte As New Sections
        Private ReadOnly _Formen As New Shapes
        Private ReadOnly _Seite As New PageSetup

        Friend Sub New(ByVal App As Application)
            _App = App
            _Absätze = New Paragraphs(Me)
            _Absätze.Add()
            _Abschnitte.Hinzufügen(New Section(Me))
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _App
            End Get
        End Property

        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return _Absätze
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return _Tabellen
            End Get
        End Property

        Public ReadOnly Property Sections As Sections
            Get
                Return _Abschnitte
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return _Formen
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return _Seite
            End Get
        End Property

        Public Property FullName As String = ""
        Public Property Saved As Boolean

        Public Sub Save()
            Saved = True
        End Sub

        Public Sub SaveAs(Optional ByVal FileName As Object = Nothing)
            If FileName IsNot Nothing Then FullName = CStr(FileName)
            Save()
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CType(SaveChanges, WdSaveOptions) = WdSaveOptions.wdSaveChanges Then Save()
        End Sub
    End Class

    Public Class Paragraphs
        Private ReadOnly _Dokument As Document
        Private ReadOnly _Liste As New List(Of Paragraph)

        Friend Sub New(ByVal Dokument As Document)
            _Dokument = Dokument
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        ''' <summary>Paragraphs are counted from 1.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Paragraph
            Get
                Return _Liste(Index - 1)
            End Get
        End Property

        Public Function Add(Optional ByVal Range As Object = Nothing) As Paragraph
            Dim Absatz As New Paragraph(_Dokument)
            _Liste.Add(Absatz)
            Return Absatz
        End Function

        Friend Sub Entfernen(ByVal Absatz As Paragraph)
            If _Liste.Count > 1 Then _Liste.Remove(Absatz)
        End Sub
    End Class

    Public Class Paragraph
        Private ReadOnly _Bereich As Range

        Friend Sub New(ByVal Dokument As Document)
            _Bereich = New Range(Dokument, Nothing, Me)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property

        Public Property SpaceAfter As Single
            Get
                Return _Bereich.ParagraphFormat.SpaceAfter
            End Get
            Set(value As Single)
                _Bereich.ParagraphFormat.SpaceAfter = value
            End Set
        End Property

        Public Property SpaceBefore As Single
            Get
                Return _Bereich.ParagraphFormat.SpaceBefore
            End Get
            Set(value As Single)
                _Bereich.ParagraphFormat.SpaceBefore = value
            End Set
        End Property

        Public Property LeftIndent As Single
            Get
                Return _Bereich.ParagraphFormat.LeftIndent
            End Get
            Set(value As Single)
                _Bereich.ParagraphFormat.LeftIndent = value
            End Set
        End Property

        Public Property FirstLineIndent As Single
            Get
                Return _Bereich.ParagraphFormat.FirstLineIndent
            End Get
            Set(value As Single)
                _Bereich.ParagraphFormat.FirstLineIndent = value
            End Set
        End Property

        Public Property KeepWithNext As Integer
            Get
                Return _Bereich.ParagraphFormat.KeepWithNext
            End Get
            Set(value As Integer)
                _Bereich.ParagraphFormat.KeepWithNext = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A stretch of a document: a paragraph, a table or a table cell. It keeps its text and formats; the
    ''' tables, rows, columns and cells it reaches are those of the table it lies in.
    ''' </summary>
    Public Class Range
        Private ReadOnly _Dokument As Document
        Private ReadOnly _Tabelle As Table
        Private ReadOnly _Absatz As Paragraph
        Private _Text As String = ""

        Friend Sub New(ByVal Dokument As Document, ByVal Tabelle As Table, ByVal Absatz As Paragraph)
            _Dokument = Dokument
            _Tabelle = Tabelle
            _Absatz = Absatz
        End Sub

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Font As New Font
        Public ReadOnly Property ParagraphFormat As New ParagraphFormat
        Public ReadOnly Property Shading As New Shading
        Public Property Bold As Integer

        ''' <summary>The paragraphs of the document, or of this range's text split at its line ends.</summary>
        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                If _Absatz Is Nothing AndAlso _Tabelle Is Nothing AndAlso _Dokument IsNot Nothing Then Return _Dokument.Paragraphs
                Dim Liste As New Paragraphs(_Dokument)
                For Each Zeile As String In _Text.Split(New String() {vbCrLf, vbCr, vbLf}, StringSplitOptions.None)
                    Liste.Add().Range.Text = Zeile
                Next
                Return Liste
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                If _Tabelle IsNot Nothing Then
                    Dim Liste As New Tables
                    Liste.Hinzufügen(_Tabelle)
                    Return Liste
                End If
                Return If(_Dokument Is Nothing, New Tables, _Dokument.Tables)
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return TabelleNötig().Rows
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return TabelleNötig().Columns
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Dim Liste As New Cells
                For Each Zeile As Row In TabelleNötig().Rows
                    For Each Zelle As Cell In Zeile.Cells
                        Liste.Hinzufügen(Zelle)
                    Next
                Next
                Return Liste
            End Get
        End Property

        Private Function TabelleNötig() As Table
            If _Tabelle Is Nothing Then Throw New Global.System.Runtime.InteropServices.COMException("The range is not in a table.")
            Return _Tabelle
        End Function

        ''' <summary>Without layout, the whole document lies on its first page.</summary>
        Public Function Information(ByVal Type As WdInformation) As Object
            Select Case Type
                Case WdInformation.wdActiveEndAdjustedPageNumber
                    Return 1
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>A section break starts a new section; other breaks go into the text.</summary>
        Public Sub InsertBreak(Optional ByVal Type As Object = Nothing)
            If TypeOf Type Is WdSectionStart Then
                If _Dokument IsNot Nothing Then _Dokument.Sections.Hinzufügen(New Section(_Dokument))
            ElseIf Type IsNot Nothing AndAlso CType(Type, WdBreakType) = WdBreakType.wdLineBreak Then
                _Text &= vbVerticalTab
            Else
                _Text &= vbFormFeed
            End If
        End Sub

        Public Sub [Select]()
            If _Dokument IsNot Nothing Then _Dokument.Application.AuswahlSetzen(Me)
        End Sub

        ''' <summary>Removes the text; a document paragraph goes with it, unless it is the last one.</summary>
        Public Sub Delete()
            _Text = ""
            If _Absatz IsNot Nothing AndAlso _Dokument IsNot Nothing Then _Dokument.Paragraphs.Entfernen(_Absatz)
        End Sub
    End Class

    Public Class Font
        Public Property Size As Single
        Public Property Bold As Integer
        Public Property ColorIndex As WdColorIndex
        Public ReadOnly Property Shading As New Shading
    End Class

    Public Class ParagraphFormat
        Public Property SpaceAfter As Single
        Public Property SpaceBefore As Single
        Public Property KeepWithNext As Integer
        Public Property LeftIndent As Single
        Public Property FirstLineIndent As Single
        Public Property Alignment As WdParagraphAlignment
        Public ReadOnly Property TabStops As New TabStops

        ''' <summary>Hangs the paragraph by Count tab stops (set ones first, then every 36 points).</summary>
        Public Sub TabHangingIndent(ByVal Count As Short)
            Dim Breite As Single = If(TabStops.Count >= Count AndAlso Count > 0, TabStops(Count).Position, 36.0F * Count)
            LeftIndent += Breite
            FirstLineIndent -= Breite
        End Sub
    End Class

    Public Class TabStops
        Private ReadOnly _Liste As New List(Of TabStop)

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As TabStop
            Get
                Return _Liste(Index - 1)
            End Get
        End Property

        Public Function Add(ByVal Position As Single) As TabStop
            Dim Stopp As New TabStop With {.Position = Position}
            _Liste.Add(Stopp)
            _Liste.Sort(Function(a, b) a.Position.CompareTo(b.Position))
            Return Stopp
        End Function
    End Class

    Public Class TabStop
        Public Property Position As Single
    End Class

    Public Class Shading
        Public Property BackgroundPatternColorIndex As WdColorIndex
        Public Property BackgroundPatternColor As WdColor
        Public Property ForegroundPatternColorIndex As WdColorIndex
    End Class

    Public Class Tables
        Implements IEnumerable
        Private ReadOnly _Liste As New List(Of Table)

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Table
            Get
                Return _Liste(Index - 1)
            End Get
        End Property

        ''' <summary>Places a new table of NumRows by NumColumns empty cells.</summary>
        Public Function Add(ByVal Range As Range, ByVal NumRows As Integer, ByVal NumColumns As Integer,
                            Optional ByVal DefaultTableBehavior As Object = Nothing, Optional ByVal AutoFitBehavior As Object = Nothing) As Table
            Dim Tabelle As New Table(NumRows, NumColumns)
            _Liste.Add(Tabelle)
            Return Tabelle
        End Function

        Friend Sub Hinzufügen(ByVal Tabelle As Table)
            _Liste.Add(Tabelle)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Liste.GetEnumerator
        End Function
    End Class

    Public Class Table
        Private ReadOnly _Zeilen As Rows
        Private ReadOnly _Spalten As Columns
        Private ReadOnly _Bereich As Range

        Friend Sub New(ByVal NumRows As Integer, ByVal NumColumns As Integer)
            _Bereich = New Range(Nothing, Me, Nothing)
            _Zeilen = New Rows(Me, NumColumns)
            For i As Integer = 1 To NumRows
                _Zeilen.Add()
            Next
            _Spalten = New Columns(Me, NumColumns)
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return _Zeilen
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return _Spalten
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property

        Public ReadOnly Property Borders As New Borders
        Public ReadOnly Property Shading As New Shading

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return _Zeilen(Row).Cells(Column)
        End Function
    End Class

    Public Class Rows
        Implements IEnumerable
        Private ReadOnly _Tabelle As Table
        Private ReadOnly _Spaltenzahl As Integer
        Private ReadOnly _Liste As New List(Of Row)

        Friend Sub New(ByVal Tabelle As Table, ByVal Spaltenzahl As Integer)
            _Tabelle = Tabelle
            _Spaltenzahl = Spaltenzahl
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Row
            Get
                Return _Liste(Index - 1)
            End Get
        End Property

        Public Property LeftIndent As Single
        Public Property AllowBreakAcrossPages As Integer
        Public Property SpaceBetweenColumns As Single

        ''' <summary>Adds a row with as many empty cells as the table has columns.</summary>
        Public Function Add(Optional ByVal BeforeRow As Object = Nothing) As Row
            Dim Zeile As New Row(_Tabelle, _Spaltenzahl)
            _Liste.Add(Zeile)
            Return Zeile
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Liste.GetEnumerator
        End Function
    End Class

    Public Class Row
        Private ReadOnly _Zellen As New Cells
        Private ReadOnly _Bereich As Range

        Friend Sub New(ByVal Tabelle As Table, ByVal Spaltenzahl As Integer)
            _Bereich = New Range(Nothing, Tabelle, Nothing)
            For i As Integer = 1 To Spaltenzahl
                _Zellen.Hinzufügen(New Cell(Tabelle))
            Next
        End Sub

        Public ReadOnly Property Cells As Cells
            Get
                Return _Zellen
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property

        Public Property Height As Single
        Public Property HeightRule As WdRowHeightRule
        Public Property HeadingFormat As Integer
        Public ReadOnly Property Borders As New Borders
    End Class

    Public Class Cells
        Implements IEnumerable
        Private ReadOnly _Liste As New List(Of Cell)

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Cell
            Get
                Return _Liste(Index - 1)
            End Get
        End Property

        Friend Sub Hinzufügen(ByVal Zelle As Cell)
            _Liste.Add(Zelle)
        End Sub

        ''' <summary>Without layout there is no text width to fit the cells to; the widths are left as set.</summary>
        Public Sub AutoFit()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Liste.GetEnumerator
        End Function
    End Class

    Public Class Cell
        Private ReadOnly _Bereich As Range

        Friend Sub New(ByVal Tabelle As Table)
            _Bereich = New Range(Nothing, Tabelle, Nothing)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property

        Public Property VerticalAlignment As WdCellVerticalAlignment
        Public Property Width As Single
    End Class

    Public Class Columns
        Private ReadOnly _Tabelle As Table
        Private ReadOnly _Liste As New List(Of Column)

        Friend Sub New(ByVal Tabelle As Table, ByVal Spaltenzahl As Integer)
            _Tabelle = Tabelle
            For i As Integer = 1 To Spaltenzahl
                _Liste.Add(New Column(Tabelle, i))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Column
            Get
                Return _Liste(Index - 1)
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly _Tabelle As Table
        Private ReadOnly _Index As Integer

        Friend Sub New(ByVal Tabelle As Table, ByVal Index As Integer)
            _Tabelle = Tabelle
            _Index = Index
        End Sub

        ''' <summary>The width of every cell in this column.</summary>
        Public Property Width As Single
            Get
                Return If(Cells.Count > 0, Cells(1).Width, 0)
            End Get
            Set(value As Single)
                For Each Zelle As Cell In Cells
                    Zelle.Width = value
                Next
            End Set
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Dim Liste As New Cells
                For Each Zeile As Row In _Tabelle.Rows
                    If Zeile.Cells.Count >= _Index Then Liste.Hinzufügen(Zeile.Cells(_Index))
                Next
                Return Liste
            End Get
        End Property

        Public ReadOnly Property Borders As New Borders

        ''' <summary>Without layout there is no text width to fit the column to; the width is left as set.</summary>
        Public Sub AutoFit()
        End Sub
    End Class

    Public Class Borders
        Private ReadOnly _Ränder As New Dictionary(Of WdBorderType, Border)

        Public Property OutsideLineStyle As WdLineStyle
        Public Property InsideLineStyle As WdLineStyle
        Public Property OutsideColorIndex As WdColorIndex
        Public Property OutsideLineWidth As WdLineWidth

        Default Public ReadOnly Property Item(ByVal Index As WdBorderType) As Border
            Get
                If Not _Ränder.ContainsKey(Index) Then _Ränder(Index) = New Border
                Return _Ränder(Index)
            End Get
        End Property
    End Class

    Public Class Border
        Public Property LineStyle As WdLineStyle
        Public Property ColorIndex As WdColorIndex
        Public Property LineWidth As WdLineWidth
    End Class

    Public Class Sections
        Private ReadOnly _Liste As New List(Of Section)

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Section
            Get
                Return _Liste(Index - 1)
            End Get
        End Property

        Friend Sub Hinzufügen(ByVal Abschnitt As Section)
            _Liste.Add(Abschnitt)
        End Sub
    End Class

    Public Class Section
        Private ReadOnly _Dokument As Document
        Private ReadOnly _Bereich As Range
        Private ReadOnly _Fußzeilen As New Dictionary(Of WdHeaderFooterIndex, HeaderFooter)

        Friend Sub New(ByVal Dokument As Document)
            _Dokument = Dokument
            _Bereich = New Range(Dokument, Nothing, Nothing)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property

        Public ReadOnly Property Footers(ByVal Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                If Not _Fußzeilen.ContainsKey(Index) Then _Fußzeilen(Index) = New HeaderFooter(_Dokument)
                Return _Fußzeilen(Index)
            End Get
        End Property
    End Class

    Public Class HeaderFooter
        Private ReadOnly _Bereich As Range

        Friend Sub New(ByVal Dokument As Document)
            _Bereich = New Range(Nothing, Nothing, Nothing)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property
    End Class

    Public Class Shapes
        Private ReadOnly _Liste As New List(Of Shape)

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        ''' <summary>Places the picture at the given position and size.</summary>
        Public Function AddPicture(ByVal FileName As String, Optional ByVal LinkToFile As Object = Nothing, Optional ByVal SaveWithDocument As Object = Nothing,
                                   Optional ByVal Left As Object = Nothing, Optional ByVal Top As Object = Nothing,
                                   Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing,
                                   Optional ByVal Anchor As Object = Nothing) As Shape
            Dim Form As New Shape With {.FileName = FileName}
            If Left IsNot Nothing Then Form.Left = CSng(Left)
            If Top IsNot Nothing Then Form.Top = CSng(Top)
            If Width IsNot Nothing Then Form.Width = CSng(Width)
            If Height IsNot Nothing Then Form.Height = CSng(Height)
            _Liste.Add(Form)
            Return Form
        End Function
    End Class

    Public Class Shape
        Public Property FileName As String
        Public Property LockAspectRatio As Integer
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class InlineShapes
        Private ReadOnly _Liste As New List(Of InlineShape)

        Public ReadOnly Property Count As Integer
            Get
                Return _Liste.Count
            End Get
        End Property

        ''' <summary>Inserts the picture in its own size, in points (pixels at the picture's resolution).</summary>
        Public Function AddPicture(ByVal FileName As String, Optional ByVal LinkToFile As Object = Nothing, Optional ByVal SaveWithDocument As Object = Nothing,
                                   Optional ByVal Range As Object = Nothing) As InlineShape
            Dim Form As New InlineShape With {.FileName = FileName}
            Using Bild As System.Drawing.Image = System.Drawing.Image.FromFile(FileName)
                Form.Width = CSng(Bild.Width * 72 / Bild.HorizontalResolution)
                Form.Height = CSng(Bild.Height * 72 / Bild.VerticalResolution)
            End Using
            _Liste.Add(Form)
            Return Form
        End Function
    End Class

    Public Class InlineShape
        Public Property FileName As String
        Public Property LockAspectRatio As Integer
        Public Property Width As Single
        Public Property Height As Single
    End Class

    ''' <summary>The place in a document where the user works: text and pictures go in at the selected range.</summary>
    Public Class Selection
        Private ReadOnly _Bereich As Range

        Friend Sub New(ByVal Bereich As Range)
            _Bereich = If(Bereich, New Range(Nothing, Nothing, Nothing))
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Bereich
            End Get
        End Property

        Public ReadOnly Property InlineShapes As New InlineShapes

        Public Sub TypeText(ByVal Text As String)
            _Bereich.Text &= Text
        End Sub

        Public Sub InsertBreak(Optional ByVal Type As Object = Nothing)
            _Bereich.InsertBreak(Type)
        End Sub
    End Class

    Public Class Window
        Public ReadOnly Property ActivePane As New Pane
    End Class

    Public Class Pane
        Public ReadOnly Property View As New View
    End Class

    Public Class View
        Public Property SeekView As WdSeekView
    End Class

    Public Class PageSetup
        ''' <summary>An A4 page, in points.</summary>
        Public Property PageWidth As Single = 595.3F
    End Class

    Public Enum WdBreakType
        wdPageBreak
        wdLineBreak
    End Enum

    Public Enum WdSectionStart
        wdSectionNewPage
    End Enum

    Public Enum WdSaveOptions
        wdDoNotSaveChanges
        wdSaveChanges
    End Enum

    Public Enum WdSeekView
        wdSeekMainDocument
        wdSeekCurrentPageFooter
    End Enum

    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary
        wdHeaderFooterFirstPage = 2
    End Enum

    Public Enum WdInformation
        wdActiveEndAdjustedPageNumber
    End Enum

    Public Enum WdColorIndex
        wdAuto
        wdWhite
        wdBlue
        wdRed
        wdYellow
        wdBrightGreen
        wdGray25
    End Enum

    Public Enum WdColor
        wdColorAutomatic
        wdColorWhite
        wdColorGray25
    End Enum

    Public Enum WdLineStyle
        wdLineStyleNone
        wdLineStyleSingle
    End Enum

    Public Enum WdLineWidth
        wdLineWidth100pt
        wdLineWidth150pt
    End Enum

    Public Enum WdBorderType
        wdBorderTop
        wdBorderLeft
        wdBorderRight
        wdBorderVertical
    End Enum

    Public Enum WdCellVerticalAlignment
        wdCellAlignVerticalTop
        wdCellAlignVerticalCenter
    End Enum

    Public Enum WdRowHeightRule
        wdRowHeightAuto
        wdRowHeightExactly
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft
        wdAlignParagraphCenter
    End Enum

End Namespace
