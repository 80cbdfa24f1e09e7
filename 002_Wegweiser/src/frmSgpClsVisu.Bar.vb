Partial Class frmSgpClsVisu
    ''' <summary>
    ''' Handled by OnApplyColorClick (colour the selected bars); the designer's context menu has no
    ''' item of this name, its colour item is AboutMenuItem (OnSelectedBarChanged).
    ''' </summary>
    Friend WithEvents ApplyColorMenuItem As System.Windows.Forms.ToolStripMenuItem

    ' The bar and row records are read under two sets of names: the pieces that load and draw
    ' them use the fields (_bar, _startDate ...), the pieces that add, colour and delete bars use
    ' these names for the same fields.
    Partial Private Class Bar
        Public Property BarLabel As LabelMitBorderColor
            Get
                Return _bar
            End Get
            Set(value As LabelMitBorderColor)
                _bar = value
            End Set
        End Property
        Public Property StartDate As Date
            Get
                Return _startDate
            End Get
            Set(value As Date)
                _startDate = value
            End Set
        End Property
        Public Property EndDate As Date
            Get
                Return _endDate
            End Get
            Set(value As Date)
                _endDate = value
            End Set
        End Property
        Public Property InitialStartDate As Date
            Get
                Return _baselineStart
            End Get
            Set(value As Date)
                _baselineStart = value
            End Set
        End Property
        Public Property InitialEndDate As Date
            Get
                Return _baselineEnd
            End Get
            Set(value As Date)
                _baselineEnd = value
            End Set
        End Property
        Public Property FillColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
            End Set
        End Property
        ''' <summary>Record of a trade (progress) bar, -1 for a hazard bar (see _startOffset).</summary>
        Public Property StartRecordId As Integer
            Get
                Return _startOffset
            End Get
            Set(value As Integer)
                _startOffset = value
            End Set
        End Property
        ''' <summary>Record of a hazard (period) bar, -1 for a trade bar (see _endOffset).</summary>
        Public Property EndRecordId As Integer
            Get
                Return _endOffset
            End Get
            Set(value As Integer)
                _endOffset = value
            End Set
        End Property
        Public Property LeftPosition As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                _index = value
            End Set
        End Property
        Public Property BarWidth As Integer
            Get
                Return _depth
            End Get
            Set(value As Integer)
                _depth = value
            End Set
        End Property
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Number formats of the visualisation's labels: B0 shows a count as a whole number.
    ''' </summary>
    Private Class LTxt
        Public Const B0 As String = "0"
    End Class

    Partial Private Class RowHeader
        Public ReadOnly Property TitleLabel As System.Windows.Forms.Label
            Get
                Return _label
            End Get
        End Property
        Public ReadOnly Property Kind2 As BarKind
            Get
                Return Kind
            End Get
        End Property
    End Class
End Class
