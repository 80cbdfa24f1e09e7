Imports System.ComponentModel

' Stand-in for ComponentOne's FlexGrid (namespace C1.Win.C1FlexGrid), which can't be had here.
' A plain stand-in: a control that keeps its rows, columns, cell values, styles and merged ranges
' in memory as the callers use them, draws them as a plain grid and raises the grid's events.

Namespace C1.Win.C1FlexGrid

    Public Enum AllowDraggingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum
    Public Enum AllowMergingEnum
        None = 0
        Free = 1
        RestrictRows = 2
        RestrictCols = 3
        RestrictAll = 4
        Fixed = 5
        Spill = 6
        Nodes = 7
        FixedOnly = 8
        Custom = 9
    End Enum
    Public Enum AllowResizingEnum
        None = 0
        Columns = 1
        Rows = 2
        Both = 3
    End Enum
    Public Enum AllowSortingEnum
        None = 0
        SingleColumn = 1
        MultiColumn = 2
    End Enum
    Public Enum BorderDirEnum
        Both = 0
        Horizontal = 1
        Vertical = 2
    End Enum
    Public Enum BorderStyleEnum
        None = 0
        Flat = 1
        [Double] = 2
        Raised = 3
        Inset = 4
        Groove = 5
        Fillet = 6
        Dotted = 7
    End Enum
    <Flags()> Public Enum DrawCellFlags
        Background = 1
        Border = 2
        Content = 4
        All = 7
    End Enum
    Public Enum DrawModeEnum
        Normal = 0
        OwnerDraw = 1
    End Enum
    <Flags()> Public Enum EditFlags
        None = 0
        AutoSearch = 1
        MultiCheck = 2
        CycleOnDoubleClick = 4
        All = 7
    End Enum
    Public Enum FocusRectEnum
        None = 0
        Light = 1
        Heavy = 2
        Solid = 3
        Inset = 4
        Raised = 5
    End Enum
    Public Enum HitTestTypeEnum
        None = 0
        Cell = 1
        ColumnHeader = 2
        RowHeader = 3
        ColumnResize = 4
        RowResize = 5
        EditButton = 6
    End Enum
    Public Enum ImageAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        Scale = 9
        Stretch = 10
        Tile = 11
        Hide = 12
        TileStretch = 13
    End Enum
    Public Enum KeyActionEnum
        None = 0
        MoveDown = 1
        MoveAcross = 2
        MoveAcrossOut = 3
    End Enum
    Public Enum SelectionModeEnum
        [Default] = 0
        Cell = 1
        CellRange = 2
        Row = 3
        RowRange = 4
        Column = 5
        ColumnRange = 6
        ListBox = 7
        MultiRange = 8
    End Enum
    Public Enum ShowButtonsEnum
        WithFocus = 0
        Always = 1
        WhenEditing = 2
    End Enum
    Public Enum ShowSortPositionEnum
        None = 0
        Top = 1
        Bottom = 2
    End Enum
    Public Enum TextAlignEnum
        LeftTop = 0
        LeftCenter = 1
        LeftBottom = 2
        CenterTop = 3
        CenterCenter = 4
        CenterBottom = 5
        RightTop = 6
        RightCenter = 7
        RightBottom = 8
        GeneralTop = 9
        GeneralCenter = 10
        GeneralBottom = 11
    End Enum
    <Flags()> Public Enum TreeStyleFlags
        None = 0
        Lines = 1
        Symbols = 2
        ButtonBar = 4
        Leaf = 8
        Complete = 3
        Simple = 3
    End Enum

    ''' <summary>The border of a cell style.</summary>
    Public Class CellBorder
        Public Property Style As BorderStyleEnum = BorderStyleEnum.Flat
        Public Property Color As Color = Color.LightGray
        Public Property Direction As BorderDirEnum = BorderDirEnum.Both
        Public Property Width As Integer = 1
    End Class

    ''' <summary>A named look of cells: colours, font, border, alignment, editing list.</summary>
    Public Class CellStyle
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Property Name As String
        Public Property BackColor As Color = SystemColors.Window
        Public Property ForeColor As Color = SystemColors.WindowText
        Public Property Font As Font
        Public ReadOnly Property Border As New CellBorder
        Public Property WordWrap As Boolean
        Public Property DataType As Type
        Public Property ComboList As String = ""
        Public Property TextAlign As TextAlignEnum = TextAlignEnum.GeneralCenter
        Public Property ImageAlign As ImageAlignEnum = ImageAlignEnum.LeftCenter
        Public Property Format As String = ""
        Public Property Margins As New System.Drawing.Printing.Margins(1, 1, 1, 1)
        Public Property Editor As Control
        ''' <summary>Copies the look of another style.</summary>
        Public Sub MergeWith(other As CellStyle)
            If other Is Nothing Then Exit Sub
            BackColor = other.BackColor : ForeColor = other.ForeColor : Font = other.Font
            Border.Style = other.Border.Style : Border.Color = other.Border.Color : Border.Direction = other.Border.Direction
            WordWrap = other.WordWrap : DataType = other.DataType : ComboList = other.ComboList
            TextAlign = other.TextAlign : ImageAlign = other.ImageAlign : Format = other.Format
        End Sub
    End Class

    ''' <summary>The grid's styles by name, with the built-in ones (Normal, Fixed, Highlight ...).</summary>
    Public Class CellStyleCollection
        Implements IEnumerable
        Private ReadOnly _styles As New List(Of CellStyle)
        Public Sub New()
            Normal = Add("Normal") : Fixed = Add("Fixed") : Highlight = Add("Highlight") : Focus = Add("Focus")
            Alternate = Add("Alternate") : Editor = Add("Editor") : Search = Add("Search") : EmptyArea = Add("EmptyArea")
            Fixed.BackColor = SystemColors.Control
            Highlight.BackColor = SystemColors.Highlight : Highlight.ForeColor = SystemColors.HighlightText
        End Sub
        Public ReadOnly Property Normal As CellStyle
        Public ReadOnly Property Fixed As CellStyle
        Public ReadOnly Property Highlight As CellStyle
        Public ReadOnly Property Focus As CellStyle
        Public ReadOnly Property Alternate As CellStyle
        Public ReadOnly Property Editor As CellStyle
        Public ReadOnly Property Search As CellStyle
        Public ReadOnly Property EmptyArea As CellStyle
        ''' <summary>Adds a style (or gives the one of that name), optionally based on another.</summary>
        Public Function Add(name As String) As CellStyle
            Dim cs As CellStyle = Me.Item(name)
            If cs Is Nothing Then
                cs = New CellStyle(name)
                _styles.Add(cs)
            End If
            Return cs
        End Function
        Public Function Add(name As String, basedOn As CellStyle) As CellStyle
            Dim cs As CellStyle = Add(name)
            cs.MergeWith(basedOn)
            Return cs
        End Function
        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                For Each cs As CellStyle In _styles
                    If String.Equals(cs.Name, name, StringComparison.OrdinalIgnoreCase) Then Return cs
                Next
                Return Nothing
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As CellStyle
            Get
                Return _styles(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _styles.Count
            End Get
        End Property
        Public Function Contains(name As String) As Boolean
            Return Item(name) IsNot Nothing
        End Function
        Public Sub Remove(name As String)
            Dim cs As CellStyle = Item(name)
            If cs IsNot Nothing Then _styles.Remove(cs)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _styles.GetEnumerator()
        End Function
    End Class

    ''' <summary>The outline node of a row (the grid's tree).</summary>
    Public Class Node
        Private ReadOnly _row As Row
        Friend Sub New(row As Row)
            _row = row
        End Sub
        Public ReadOnly Property Row As Row
            Get
                Return _row
            End Get
        End Property
        Public Property Level As Integer
        Public Property Expanded As Boolean = True
        Public Property Collapsed As Boolean
            Get
                Return Not Expanded
            End Get
            Set(value As Boolean)
                Expanded = Not value
            End Set
        End Property
        Public Property Data As Object
            Get
                Return _row.Item(_row.Grid.Tree.Column)
            End Get
            Set(value As Object)
                _row.Item(_row.Grid.Tree.Column) = value
            End Set
        End Property
        Public Property Key As Object
    End Class

    ''' <summary>One row: its cell values, height, visibility, style and the caller's UserData.</summary>
    Public Class Row
        Friend ReadOnly Grid As C1FlexGrid
        Friend ReadOnly Cells As New Dictionary(Of Integer, Object)
        Private _node As Node
        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return Grid.Rows.IndexOf(Me)
            End Get
        End Property
        Default Public Property Item(col As Integer) As Object
            Get
                Dim v As Object = Nothing
                Cells.TryGetValue(col, v)
                Return v
            End Get
            Set(value As Object)
                Cells(col) = value
                Grid.Invalidate()
            End Set
        End Property
        Default Public Property Item(colName As String) As Object
            Get
                Return Item(Grid.Cols.IndexOf(colName))
            End Get
            Set(value As Object)
                Item(Grid.Cols.IndexOf(colName)) = value
            End Set
        End Property
        Public Property Height As Integer = -1
        Public ReadOnly Property HeightDisplay As Integer
            Get
                If Not Visible Then Return 0
                Return If(Height < 0, Grid.Rows.DefaultSize, Height)
            End Get
        End Property
        Public Property Visible As Boolean = True
        Public ReadOnly Property IsVisible As Boolean
            Get
                Return Visible
            End Get
        End Property
        Public Property Selected As Boolean
        Public Property AllowEditing As Boolean = True
        Public Property Style As CellStyle
        Public Property Caption As String = ""
        Public Property IsNode As Boolean
            Get
                Return _node IsNot Nothing
            End Get
            Set(value As Boolean)
                If value AndAlso _node Is Nothing Then _node = New Node(Me)
                If Not value Then _node = Nothing
            End Set
        End Property
        Public ReadOnly Property Node As Node
            Get
                Return _node
            End Get
        End Property
    End Class

    ''' <summary>The grid's rows; Count can be set to add or drop rows at the end.</summary>
    Public Class RowCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _rows As New List(Of Row)
        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        Public Property DefaultSize As Integer = 17
        Public Property Fixed As Integer = 1
        Public Property Frozen As Integer
        Public Property Count As Integer
            Get
                Return _rows.Count
            End Get
            Set(value As Integer)
                While _rows.Count < value
                    _rows.Add(New Row(_grid))
                End While
                If _rows.Count > value Then _rows.RemoveRange(value, _rows.Count - value)
                _grid.Invalidate()
            End Set
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return _rows(index)
            End Get
        End Property
        Public Function IndexOf(row As Row) As Integer
            Return _rows.IndexOf(row)
        End Function
        Public Function Add() As Row
            Dim r As New Row(_grid)
            _rows.Add(r)
            _grid.Invalidate()
            Return r
        End Function
        Public Function Insert(index As Integer) As Row
            Dim r As New Row(_grid)
            _rows.Insert(index, r)
            _grid.Invalidate()
            Return r
        End Function
        Public Function InsertNode(index As Integer, level As Integer) As Node
            Dim r As Row = Insert(index)
            r.IsNode = True
            r.Node.Level = level
            Return r.Node
        End Function
        Public Sub Remove(index As Integer)
            _rows.RemoveAt(index)
            _grid.Invalidate()
        End Sub
        Public Sub Remove(row As Row)
            _rows.Remove(row)
            _grid.Invalidate()
        End Sub
        Public Sub RemoveRange(index As Integer, count As Integer)
            _rows.RemoveRange(index, count)
            _grid.Invalidate()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _rows.GetEnumerator()
        End Function
    End Class

    ''' <summary>One column: width, caption, name, editing and visibility.</summary>
    Public Class Column
        Friend ReadOnly Grid As C1FlexGrid
        Friend Sub New(grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return Grid.Cols.IndexOf(Me)
            End Get
        End Property
        Public Property Width As Integer = -1
        Public ReadOnly Property WidthDisplay As Integer
            Get
                If Not Visible Then Return 0
                Return If(Width < 0, Grid.Cols.DefaultSize, Width)
            End Get
        End Property
        Public Property Caption As String
            Get
                If Grid.Rows.Count = 0 Then Return ""
                Return If(Grid.Rows(0).Item(Index), "").ToString
            End Get
            Set(value As String)
                If Grid.Rows.Count = 0 Then Grid.Rows.Count = 1
                Grid.Rows(0).Item(Index) = value
            End Set
        End Property
        Public Property Name As String = ""
        Public Property AllowEditing As Boolean = True
        Public Property Visible As Boolean = True
        Public Property DataType As Type
        Public Property Style As CellStyle
        Public Property ComboList As String = ""
        Public ReadOnly Property Left As Integer
            Get
                Dim x As Integer = 0
                For i As Integer = 0 To Index - 1
                    x += Grid.Cols(i).WidthDisplay
                Next
                Return x
            End Get
        End Property
    End Class

    ''' <summary>The grid's columns; Count can be set to add or drop columns at the end.</summary>
    Public Class ColumnCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _cols As New List(Of Column)
        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        Public Property DefaultSize As Integer = 75
        Public Property Fixed As Integer = 1
        Public Property Frozen As Integer
        Public Property Count As Integer
            Get
                Return _cols.Count
            End Get
            Set(value As Integer)
                While _cols.Count < value
                    _cols.Add(New Column(_grid))
                End While
                If _cols.Count > value Then _cols.RemoveRange(value, _cols.Count - value)
                _grid.Invalidate()
            End Set
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return _cols(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(name As String) As Column
            Get
                Dim i As Integer = IndexOf(name)
                Return If(i < 0, Nothing, _cols(i))
            End Get
        End Property
        Public Function IndexOf(col As Column) As Integer
            Return _cols.IndexOf(col)
        End Function
        Public Function IndexOf(name As String) As Integer
            For i As Integer = 0 To _cols.Count - 1
                If String.Equals(_cols(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
        Public Function Add() As Column
            Dim c As New Column(_grid)
            _cols.Add(c)
            Return c
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _cols.GetEnumerator()
        End Function
    End Class

    ''' <summary>A block of cells from (r1, c1) to (r2, c2); its data and style are the top-left cell's.</summary>
    Public Structure CellRange
        Friend Grid As C1FlexGrid
        Public r1 As Integer
        Public c1 As Integer
        Public r2 As Integer
        Public c2 As Integer
        Public ReadOnly Property TopRow As Integer
            Get
                Return Math.Min(r1, r2)
            End Get
        End Property
        Public ReadOnly Property BottomRow As Integer
            Get
                Return Math.Max(r1, r2)
            End Get
        End Property
        Public ReadOnly Property LeftCol As Integer
            Get
                Return Math.Min(c1, c2)
            End Get
        End Property
        Public ReadOnly Property RightCol As Integer
            Get
                Return Math.Max(c1, c2)
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Grid IsNot Nothing AndAlso r1 >= 0 AndAlso c1 >= 0 AndAlso BottomRow < Grid.Rows.Count AndAlso RightCol < Grid.Cols.Count
            End Get
        End Property
        Public ReadOnly Property IsSingleCell As Boolean
            Get
                Return r1 = r2 AndAlso c1 = c2
            End Get
        End Property
        Public Function Contains(row As Integer, col As Integer) As Boolean
            Return row >= TopRow AndAlso row <= BottomRow AndAlso col >= LeftCol AndAlso col <= RightCol
        End Function
        Public Property Data As Object
            Get
                Return Grid(TopRow, LeftCol)
            End Get
            Set(value As Object)
                For r As Integer = TopRow To BottomRow
                    For c As Integer = LeftCol To RightCol
                        Grid(r, c) = value
                    Next
                Next
            End Set
        End Property
        Public ReadOnly Property DataDisplay As String
            Get
                Return Grid.GetDataDisplay(TopRow, LeftCol)
            End Get
        End Property
        Public Property UserData As Object
            Get
                Return Grid.Rows(TopRow).UserData
            End Get
            Set(value As Object)
                Grid.Rows(TopRow).UserData = value
            End Set
        End Property
        Public Property Style As CellStyle
            Get
                Return Grid.GetCellStyle(TopRow, LeftCol)
            End Get
            Set(value As CellStyle)
                For r As Integer = TopRow To BottomRow
                    For c As Integer = LeftCol To RightCol
                        Grid.SetCellStyle(r, c, value)
                    Next
                Next
            End Set
        End Property
        Public ReadOnly Property StyleNew As CellStyle
            Get
                Dim cs As CellStyle = Style
                If cs Is Nothing Then
                    cs = Grid.Styles.Add("Range" & TopRow & "_" & LeftCol, Grid.Styles.Normal)
                    Style = cs
                End If
                Return cs
            End Get
        End Property
        Public Property Image As Image
        Public ReadOnly Property Clip As String
            Get
                Dim sb As New System.Text.StringBuilder
                For r As Integer = TopRow To BottomRow
                    For c As Integer = LeftCol To RightCol
                        If c > LeftCol Then sb.Append(vbTab)
                        sb.Append(Grid.GetDataDisplay(r, c))
                    Next
                    If r < BottomRow Then sb.Append(vbCr)
                Next
                Return sb.ToString
            End Get
        End Property
    End Structure

    ''' <summary>The merged blocks of the grid.</summary>
    Public Class CellRangeCollection
        Implements IEnumerable
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _ranges As New List(Of CellRange)
        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub
        Public Function Add(range As CellRange) As Integer
            _ranges.Add(range)
            _grid.Invalidate()
            Return _ranges.Count - 1
        End Function
        Public Function Add(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As Integer
            Return Add(_grid.GetCellRange(r1, c1, r2, c2))
        End Function
        Public Sub Clear()
            _ranges.Clear()
            _grid.Invalidate()
        End Sub
        Public Sub RemoveAt(index As Integer)
            _ranges.RemoveAt(index)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _ranges.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As CellRange
            Get
                Return _ranges(index)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _ranges.GetEnumerator()
        End Function
    End Class

    ''' <summary>The outline (tree) settings of the grid.</summary>
    Public Class GridTree
        Public Property Column As Integer
        Public Property Indent As Integer = 16
        Public Property Style As TreeStyleFlags = TreeStyleFlags.Complete
    End Class

    ''' <summary>What lies at a point of the grid.</summary>
    Public Class HitTestInfo
        Public Sub New(type As HitTestTypeEnum, row As Integer, column As Integer, point As Point)
            Me.Type = type
            Me.Row = row
            Me.Column = column
            Me.Point = point
        End Sub
        Public ReadOnly Property Type As HitTestTypeEnum
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Point As Point
        Public ReadOnly Property X As Integer
            Get
                Return Point.X
            End Get
        End Property
        Public ReadOnly Property Y As Integer
            Get
                Return Point.Y
            End Get
        End Property
    End Class

    Public Class RowColEventArgs
        Inherits EventArgs
        Public Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean
    End Class

    Public Class KeyEditEventArgs
        Inherits KeyEventArgs
        Public Sub New(row As Integer, col As Integer, keyData As Keys)
            MyBase.New(keyData)
            Me.Row = row
            Me.Col = col
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
    End Class

    Public Class BeforeMouseDownEventArgs
        Inherits MouseEventArgs
        Public Sub New(button As MouseButtons, clicks As Integer, x As Integer, y As Integer, delta As Integer)
            MyBase.New(button, clicks, x, y, delta)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Private ReadOnly _grid As C1FlexGrid
        Public Sub New(grid As C1FlexGrid, graphics As Graphics, row As Integer, col As Integer, style As CellStyle, bounds As Rectangle, text As String, image As Image)
            _grid = grid
            Me.Graphics = graphics : Me.Row = row : Me.Col = col : Me.Style = style : Me.Bounds = bounds : Me.Text = text : Me.Image = image
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Style As CellStyle
        Public ReadOnly Property Bounds As Rectangle
        Public Property Text As String
        Public Property Image As Image
        Public Property Handled As Boolean
        ''' <summary>Draws the parts of the cell that flags names, as the grid would.</summary>
        Public Sub DrawCell(flags As DrawCellFlags)
            _grid.PaintCell(Graphics, Bounds, Style, Text, flags)
        End Sub
        Public Sub DrawCell()
            DrawCell(DrawCellFlags.All)
        End Sub
    End Class

    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)
    Public Delegate Sub KeyEditEventHandler(sender As Object, e As KeyEditEventArgs)
    Public Delegate Sub BeforeMouseDownEventHandler(sender As Object, e As BeforeMouseDownEventArgs)
    Public Delegate Sub OwnerDrawCellEventHandler(sender As Object, e As OwnerDrawCellEventArgs)

    ''' <summary>
    ''' The grid: rows and columns with values and styles kept in memory; the current cell (Row,
    ''' Col) and selection (RowSel, ColSel); editing in a text box or a combo list; merged blocks.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _cellStyles As New Dictionary(Of Long, CellStyle)
        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _rowSel As Integer = -1
        Private _colSel As Integer = -1
        Private _editRow As Integer = -1
        Private _editCol As Integer = -1
        Private _mouseRow As Integer = -1
        Private _mouseCol As Integer = -1

        Public Event AfterEdit As RowColEventHandler
        Public Event BeforeEdit As RowColEventHandler
        Public Event StartEdit As RowColEventHandler
        Public Event SetupEditor As RowColEventHandler
        Public Event CellChanged As RowColEventHandler
        Public Event ComboDropDown As RowColEventHandler
        Public Event ComboCloseUp As RowColEventHandler
        Public Event MouseEnterCell As RowColEventHandler
        Public Event KeyDownEdit As KeyEditEventHandler
        Public Event BeforeMouseDown As BeforeMouseDownEventHandler
        Public Event BeforeDoubleClick As BeforeMouseDownEventHandler
        Public Event OwnerDrawCell As OwnerDrawCellEventHandler
        Public Event SelChange As EventHandler

        Public Sub New()
            MyBase.New()
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            Styles = New CellStyleCollection
            MergedRanges = New CellRangeCollection(Me)
            Tree = New GridTree
            TextEditor = New TextBox With {.Visible = False, .BorderStyle = BorderStyle.None}
            ComboBoxEditor = New C1.Win.C1FlexGrid.ComboBoxEditor With {.Visible = False}
            Controls.Add(TextEditor)
            Controls.Add(ComboBoxEditor)
            AddHandler TextEditor.KeyDown, AddressOf Editor_KeyDown
            AddHandler ComboBoxEditor.KeyDown, AddressOf Editor_KeyDown
            AddHandler ComboBoxEditor.DropDown, Sub(s, e) RaiseEvent ComboDropDown(Me, New RowColEventArgs(_editRow, _editCol))
            AddHandler ComboBoxEditor.DropDownClosed, Sub(s, e) RaiseEvent ComboCloseUp(Me, New RowColEventArgs(_editRow, _editCol))
            Rows.Count = 50
            Cols.Count = 10
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As CellStyleCollection
        Public ReadOnly Property MergedRanges As CellRangeCollection
        Public ReadOnly Property Tree As GridTree
        ''' <summary>The combo list that edits cells whose style has a ComboList.</summary>
        Public ReadOnly Property ComboBoxEditor As ComboBox
        Private ReadOnly TextEditor As TextBox

        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowResizing As AllowResizingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property AllowEditing As Boolean = True
        Public Property ColumnInfo As String = ""
        Public Property StyleInfo As String = ""
        Public Property EditOptions As EditFlags
        Public Property ExtendLastCol As Boolean
        Public Property FocusRect As FocusRectEnum
        Public Property KeyActionTab As KeyActionEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property SelectionMode As SelectionModeEnum
        Public Property ShowButtons As ShowButtonsEnum
        Public Property ShowCursor As Boolean
        Public Property ShowSortPosition As ShowSortPositionEnum
        Public Property ShowCellLabels As Boolean
        Public Property DrawMode As DrawModeEnum
        Public Property ScrollPosition As Point

        ''' <summary>The editor in use while a cell is edited, else Nothing.</summary>
        Public ReadOnly Property Editor As Control
            Get
                If TextEditor.Visible Then Return TextEditor
                If ComboBoxEditor.Visible Then Return ComboBoxEditor
                Return Nothing
            End Get
        End Property

        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                Return Rows(row).Item(col)
            End Get
            Set(value As Object)
                Rows(row).Item(col) = value
                RaiseEvent CellChanged(Me, New RowColEventArgs(row, col))
            End Set
        End Property

        Public Function GetData(row As Integer, col As Integer) As Object
            Return Me(row, col)
        End Function

        Public Function SetData(row As Integer, col As Integer, value As Object) As Boolean
            Me(row, col) = value
            Return True
        End Function

        Public Function GetDataDisplay(row As Integer, col As Integer) As String
            Dim v As Object = Me(row, col)
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Dim cs As CellStyle = GetCellStyle(row, col)
            If cs IsNot Nothing AndAlso cs.Format <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(cs.Format, Nothing)
            Return v.ToString
        End Function

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                [Select](value, _col)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                [Select](_row, value)
            End Set
        End Property

        Public Property RowSel As Integer
            Get
                Return _rowSel
            End Get
            Set(value As Integer)
                _rowSel = value
                Invalidate()
            End Set
        End Property

        Public Property ColSel As Integer
            Get
                Return _colSel
            End Get
            Set(value As Integer)
                _colSel = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property Selection As CellRange
            Get
                Return GetCellRange(_row, _col, If(_rowSel < 0, _row, _rowSel), If(_colSel < 0, _col, _colSel))
            End Get
        End Property

        Public Property TopRow As Integer

        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        Public Overloads Sub [Select](row As Integer, col As Integer)
            _row = row : _col = col : _rowSel = row : _colSel = col
            Invalidate()
            RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Public Overloads Sub [Select](row As Integer, col As Integer, rowSel As Integer, colSel As Integer)
            _row = row : _col = col : _rowSel = rowSel : _colSel = colSel
            Invalidate()
            RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Public Function GetCellRange(row As Integer, col As Integer) As CellRange
            Return GetCellRange(row, col, row, col)
        End Function

        Public Function GetCellRange(row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer) As CellRange
            Dim cr As New CellRange
            cr.Grid = Me : cr.r1 = row1 : cr.c1 = col1 : cr.r2 = row2 : cr.c2 = col2
            Return cr
        End Function

        Public Function GetMergedRange(row As Integer, col As Integer) As CellRange
            For Each cr As CellRange In MergedRanges
                If cr.Contains(row, col) Then Return cr
            Next
            Return GetCellRange(row, col)
        End Function

        Private Function CellKey(row As Integer, col As Integer) As Long
            Return CLng(row) * 100000L + col
        End Function

        Public Sub SetCellStyle(row As Integer, col As Integer, style As CellStyle)
            If style Is Nothing Then
                _cellStyles.Remove(CellKey(row, col))
            Else
                _cellStyles(CellKey(row, col)) = style
            End If
            Invalidate()
        End Sub

        Public Sub SetCellStyle(row As Integer, col As Integer, styleName As String)
            SetCellStyle(row, col, Styles.Add(styleName))
        End Sub

        ''' <summary>The style set on the cell, else its row's or column's, else Nothing.</summary>
        Public Function GetCellStyle(row As Integer, col As Integer) As CellStyle
            Dim cs As CellStyle = Nothing
            If _cellStyles.TryGetValue(CellKey(row, col), cs) Then Return cs
            If row >= 0 AndAlso row < Rows.Count AndAlso Rows(row).Style IsNot Nothing Then Return Rows(row).Style
            If col >= 0 AndAlso col < Cols.Count Then Return Cols(col).Style
            Return Nothing
        End Function

        Public Function GetCellRect(row As Integer, col As Integer) As Rectangle
            Dim y As Integer = 0
            For r As Integer = 0 To row - 1
                If r < Rows.Fixed OrElse r >= TopRow Then y += Rows(r).HeightDisplay
            Next
            Return New Rectangle(Cols(col).Left, y, Cols(col).WidthDisplay, Rows(row).HeightDisplay)
        End Function

        Public Sub BeginUpdate()
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            ResumeLayout()
            Invalidate()
        End Sub

        Public Sub AutoSizeCols()
        End Sub

        Public Function HitTest() As HitTestInfo
            Return HitTest(PointToClient(Cursor.Position))
        End Function

        Public Function HitTest(x As Integer, y As Integer) As HitTestInfo
            Return HitTest(New Point(x, y))
        End Function

        Public Function HitTest(pt As Point) As HitTestInfo
            For r As Integer = 0 To Rows.Count - 1
                If r >= Rows.Fixed AndAlso r < TopRow Then Continue For
                For c As Integer = 0 To Cols.Count - 1
                    If GetCellRect(r, c).Contains(pt) Then
                        Dim t As HitTestTypeEnum = HitTestTypeEnum.Cell
                        If r < Rows.Fixed Then t = HitTestTypeEnum.ColumnHeader
                        Return New HitTestInfo(t, r, c, pt)
                    End If
                Next
            Next
            Return New HitTestInfo(HitTestTypeEnum.None, -1, -1, pt)
        End Function

        ''' <summary>Opens the editor on the current cell (a combo list when its style has one).</summary>
        Public Function StartEditing() As Boolean
            Return StartEditing(_row, _col)
        End Function

        Public Function StartEditing(row As Integer, col As Integer) As Boolean
            If row < 0 OrElse col < 0 OrElse row >= Rows.Count OrElse col >= Cols.Count Then Return False
            If Not AllowEditing OrElse Not Cols(col).AllowEditing OrElse Not Rows(row).AllowEditing Then Return False
            Dim e As New RowColEventArgs(row, col)
            RaiseEvent BeforeEdit(Me, e)
            If e.Cancel Then Return False
            _editRow = row : _editCol = col
            Dim cs As CellStyle = GetCellStyle(row, col)
            Dim list As String = If(cs IsNot Nothing AndAlso cs.ComboList <> "", cs.ComboList, Cols(col).ComboList)
            Dim ed As Control
            If list <> "" Then
                ComboBoxEditor.Items.Clear()
                For Each entry As String In list.Split("|"c)
                    ComboBoxEditor.Items.Add(entry)
                Next
                ComboBoxEditor.Text = GetDataDisplay(row, col)
                ed = ComboBoxEditor
            Else
                TextEditor.Text = GetDataDisplay(row, col)
                ed = TextEditor
            End If
            RaiseEvent SetupEditor(Me, New RowColEventArgs(row, col))
            ed.Bounds = GetCellRect(row, col)
            ed.Visible = True
            ed.Focus()
            RaiseEvent StartEdit(Me, New RowColEventArgs(row, col))
            Return True
        End Function

        ''' <summary>Closes the editor and writes its text into the cell.</summary>
        Public Sub FinishEditing()
            FinishEditing(False)
        End Sub

        Public Sub FinishEditing(cancel As Boolean)
            Dim ed As Control = Editor
            If ed Is Nothing Then Exit Sub
            ed.Visible = False
            If Not cancel Then
                Me(_editRow, _editCol) = ed.Text
                RaiseEvent AfterEdit(Me, New RowColEventArgs(_editRow, _editCol))
            End If
            _editRow = -1 : _editCol = -1
            Focus()
        End Sub

        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            Dim ke As New KeyEditEventArgs(_editRow, _editCol, e.KeyData)
            RaiseEvent KeyDownEdit(Me, ke)
            If ke.Handled Then e.Handled = True : Exit Sub
            If e.KeyCode = Keys.Enter Then FinishEditing(False) : e.Handled = True
            If e.KeyCode = Keys.Escape Then FinishEditing(True) : e.Handled = True
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim be As New BeforeMouseDownEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            RaiseEvent BeforeMouseDown(Me, be)
            If be.Cancel Then Exit Sub
            Focus()
            Dim ht As HitTestInfo = HitTest(e.Location)
            If ht.Row >= Rows.Fixed AndAlso ht.Column >= 0 Then
                If Editor IsNot Nothing Then FinishEditing(False)
                [Select](ht.Row, ht.Column)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            Dim be As New BeforeMouseDownEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            RaiseEvent BeforeDoubleClick(Me, be)
            If be.Cancel Then Exit Sub
            MyBase.OnMouseDoubleClick(e)
            StartEditing()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim ht As HitTestInfo = HitTest(e.Location)
            If ht.Row <> _mouseRow OrElse ht.Column <> _mouseCol Then
                _mouseRow = ht.Row : _mouseCol = ht.Column
                If ht.Row >= 0 Then RaiseEvent MouseEnterCell(Me, New RowColEventArgs(ht.Row, ht.Column))
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For r As Integer = 0 To Rows.Count - 1
                If Not Rows(r).Visible OrElse (r >= Rows.Fixed AndAlso r < TopRow) Then Continue For
                For c As Integer = 0 To Cols.Count - 1
                    If Not Cols(c).Visible Then Continue For
                    Dim rc As Rectangle = GetCellRect(r, c)
                    If rc.Top > ClientSize.Height Then Exit For
                    Dim cs As CellStyle = GetCellStyle(r, c)
                    If cs Is Nothing Then cs = If(r < Rows.Fixed OrElse c < Cols.Fixed, Styles.Fixed, Styles.Normal)
                    If r = _row AndAlso c = _col Then cs = Styles.Highlight
                    Dim text As String = GetDataDisplay(r, c)
                    If DrawMode = DrawModeEnum.OwnerDraw Then
                        Dim oe As New OwnerDrawCellEventArgs(Me, e.Graphics, r, c, cs, rc, text, Nothing)
                        RaiseEvent OwnerDrawCell(Me, oe)
                        If oe.Handled Then Continue For
                        cs = oe.Style : text = oe.Text
                    End If
                    PaintCell(e.Graphics, rc, cs, text, DrawCellFlags.All)
                Next
            Next
        End Sub

        Friend Sub PaintCell(g As Graphics, rc As Rectangle, cs As CellStyle, text As String, flags As DrawCellFlags)
            If cs Is Nothing Then cs = Styles.Normal
            If (flags And DrawCellFlags.Background) <> 0 Then
                Using b As New SolidBrush(cs.BackColor)
                    g.FillRectangle(b, rc)
                End Using
            End If
            If (flags And DrawCellFlags.Content) <> 0 AndAlso text <> "" Then
                TextRenderer.DrawText(g, text, If(cs.Font, Font), rc, cs.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or If(cs.WordWrap, TextFormatFlags.WordBreak, TextFormatFlags.EndEllipsis))
            End If
            If (flags And DrawCellFlags.Border) <> 0 AndAlso cs.Border.Style <> BorderStyleEnum.None Then
                Using p As New Pen(cs.Border.Color)
                    g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                    g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                End Using
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace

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

' Stand-in for ComponentOne's FlexGrid (namespace C1.Win.C1FlexGrid): the members the inspection
' window (BeginProcessForm) uses besides those above.
Namespace C1.Win.C1FlexGrid

    Partial Public Class C1FlexGrid
        ''' <summary>Selects the given range (cursor at its first cell).</summary>
        Public Overloads Sub [Select](range As CellRange)
            [Select](range.r1, range.c1, range.r2, range.c2)
        End Sub
    End Class

End Namespace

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
