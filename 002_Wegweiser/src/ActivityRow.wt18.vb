''' <summary>
''' The names the alternative schedule (frmSigeSeldarioAlternative.CreateActivityRow and the row
''' handlers) uses for the parts of a row: the row number, the delete and move buttons under the
''' names the other pieces use, and the two labels with the row's check boxes.
''' </summary>
Partial Public Class ActivityRow

    ''' <summary>The label with the two check boxes of the row (the first: taken over completely).</summary>
    Public lbabarbeit As Label
    Public lahabarbeitbei As Label
    Public ceabarbeitz As CheckBox
    Public checeabarbeitbei As CheckBox

    ''' <summary>The row number (numberLabel).</summary>
    Public Property einzug As Label
        Get
            Return numberLabel
        End Get
        Set(value As Label)
            numberLabel = value
        End Set
    End Property

    ''' <summary>The row's delete button (goalsButton).</summary>
    Public Property bnplus As Button
        Get
            Return goalsButton
        End Get
        Set(value As Button)
            goalsButton = value
        End Set
    End Property

    ''' <summary>The row's move-up button (moveUpButton).</summary>
    Public Property bnminus As Button
        Get
            Return moveUpButton
        End Get
        Set(value As Button)
            moveUpButton = value
        End Set
    End Property

    ''' <summary>The row's move-down button (moveDownButton).</summary>
    Public Property bndown As Button
        Get
            Return moveDownButton
        End Get
        Set(value As Button)
            moveDownButton = value
        End Set
    End Property

    ''' <summary>The holder of the first check box (lbabarbeit).</summary>
    Public ReadOnly Property checkPanel As Control
        Get
            Return lbabarbeit
        End Get
    End Property

    ''' <summary>The holder of the second check box (lahabarbeitbei).</summary>
    Public ReadOnly Property buttonPanel As Control
        Get
            Return lahabarbeitbei
        End Get
    End Property

    ''' <summary>The row's input (the trade box headerLabel), which takes the focus.</summary>
    Public ReadOnly Property rowPanel As Control
        Get
            Return headerLabel
        End Get
    End Property

End Class
