' Holds the values of one measure entry in shared fields and writes them as a row into a table
' opened by name through DatenbankDaten. Callers fill the properties, or first call ResetFields to
' blank the texts and codes, and then call SaveRecord, which reads the fields as they are at that
' moment. Because every field is Shared, there is only one such entry for the whole application.
' Any code that sets a property changes the values that the next SaveRecord writes, whoever calls
' it.
Imports Basisklassen
Imports lorreVel

''' <summary>
''' Has only Shared members, so instances carry no state of their own.
''' </summary>
Friend Class ActivityState
    Private Shared _activityId As Integer
    Private Shared _activityOrder As Integer
    Private Shared _kommentar As String
    ''' <summary>
    ''' Each of the five text fields has a Boolean beside it; SaveRecord writes none of these flags,
    ''' so they matter only to code that reads the properties.
    ''' </summary>
    Private Shared _commentFlag As Boolean
    Private Shared _description As String
    Private Shared _descriptionFlag As Boolean
    Private Shared _remark As String
    Private Shared _remarkFlag As Boolean
    Private Shared _measureText As String
    Private Shared _measureFlag As Boolean
    Private Shared _responsible As String
    Private Shared _responsibleFlag As Boolean
    Private Shared _statusCode As Integer
    Private Shared _priority As Integer
    ''' <summary>
    ''' These two views are exposed read-only, so outside code cannot replace them through the
    ''' properties.
    ''' </summary>
    Private Shared _bestimmungen As DataView
    Private Shared _actionView As DataView
    ''' <summary>
    ''' Protected rather than Private, so a derived class can change the loaded state without going
    ''' through IsLoaded.
    ''' </summary>
    Protected Shared _isLoaded As Boolean
    Private Shared _sortOrder As Integer
    Private Shared _level As Integer
    Private Shared _row As DataRow
    Private Shared _weight As Integer
    ''' <summary>
    ''' Being a Byte, the category holds only 0 to 255; converting a larger Integer to assign it
    ''' throws an OverflowException at the caller.
    ''' </summary>
    Private Shared _category As Byte

    Friend Shared Property ActivityId As Integer
        Get
            Return _activityId
        End Get
        Set(value As Integer)
            _activityId = value
        End Set
    End Property
    Friend Shared Property ActivityOrder As Integer
        Get
            Return _activityOrder
        End Get
        Set(value As Integer)
            _activityOrder = value
        End Set
    End Property
    Friend Shared Property Kommentar As String
        Get
            Return _kommentar
        End Get
        Set(value As String)
            _kommentar = value
        End Set
    End Property
    Friend Shared Property CommentFlag As Boolean
        Get
            Return _commentFlag
        End Get
        Set(value As Boolean)
            _commentFlag = value
        End Set
    End Property
    Friend Shared Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property
    Friend Shared Property DescriptionFlag As Boolean
        Get
            Return _descriptionFlag
        End Get
        Set(value As Boolean)
            _descriptionFlag = value
        End Set
    End Property
    Friend Shared Property Remark As String
        Get
            Return _remark
        End Get
        Set(value As String)
            _remark = value
        End Set
    End Property
    Friend Shared Property RemarkFlag As Boolean
        Get
            Return _remarkFlag
        End Get
        Set(value As Boolean)
            _remarkFlag = value
        End Set
    End Property
    Friend Shared Property MeasureText As String
        Get
            Return _measureText
        End Get
        Set(value As String)
            _measureText = value
        End Set
    End Property
    Friend Shared Property MeasureFlag As Boolean
        Get
            Return _measureFlag
        End Get
        Set(value As Boolean)
            _measureFlag = value
        End Set
    End Property
    Friend Shared Property Responsible As String
        Get
            Return _responsible
        End Get
        Set(value As String)
            _responsible = value
        End Set
    End Property
    Friend Shared Property ResponsibleFlag As Boolean
        Get
            Return _responsibleFlag
        End Get
        Set(value As Boolean)
            _responsibleFlag = value
        End Set
    End Property
    Friend Shared Property StatusCode As Integer
        Get
            Return _statusCode
        End Get
        Set(value As Integer)
            _statusCode = value
        End Set
    End Property
    Friend Shared Property Priority As Integer
        Get
            Return _priority
        End Get
        Set(value As Integer)
            _priority = value
        End Set
    End Property
    Friend Shared ReadOnly Property Bestimmungen As DataView
        Get
            Return _bestimmungen
        End Get
    End Property
    Friend Shared ReadOnly Property ActionView As DataView
        Get
            Return _actionView
        End Get
    End Property
    Friend Shared Property IsLoaded As Boolean
        Get
            Return _isLoaded
        End Get
        Set(value As Boolean)
            _isLoaded = value
        End Set
    End Property
    Friend Shared Property SortOrder As Integer
        Get
            Return _sortOrder
        End Get
        Set(value As Integer)
            _sortOrder = value
        End Set
    End Property
    Friend Shared Property Level As Integer
        Get
            Return _level
        End Get
        Set(value As Integer)
            _level = value
        End Set
    End Property
    Friend Shared Property Weight As Integer
        Get
            Return _weight
        End Get
        Set(value As Integer)
            _weight = value
        End Set
    End Property
    Friend Shared Property Category As Byte
        Get
            Return _category
        End Get
        Set(value As Byte)
            _category = value
        End Set
    End Property

    ''' <summary>
    ''' Empties the five text fields and sets status and priority to -1. Id, order, sort order,
    ''' level, weight, category and every flag keep their values, so a SaveRecord that follows still
    ''' writes the previous id, sort order, weight and category.
    ''' </summary>
    Friend Shared Sub ResetFields()
        _kommentar = ""
        _description = ""
        _remark = ""
        _responsible = ""
        _measureText = ""
        _statusCode = -1
        _priority = -1
    End Sub

    ''' <summary>
    ''' Opens the table anew on each call with the global database. It takes a fresh row from
    ''' NeuerDatensatz, copies eleven shared fields into it and passes it to DatensatzAktualisieren
    ''' with Nothing as the second argument. Level, ActivityOrder and the flags are not among the
    ''' written values.
    ''' </summary>
    Friend Shared Sub SaveRecord()
        Try
            Dim dbd As DatenbankDaten = New DatenbankDaten(StringTable.aya(7852), Globales.Datenbank, False)
            Dim row As DataRow = dbd.NeuerDatensatz

            row(StringTable.aya(6900)) = _activityId
            row(StringTable.aya(6568)) = _description
            row(StringTable.aya(6578)) = _kommentar
            row(StringTable.aya(6655)) = _measureText
            row(StringTable.aya(71893)) = _statusCode
            row(StringTable.aya(4449)) = _responsible
            row(StringTable.aya(27083)) = _priority
            row(StringTable.aya(6617)) = _remark
            row(StringTable.aya(45820)) = _sortOrder
            row(StringTable.aya(46487)) = _weight
            row(StringTable.aya(46404)) = _category

            dbd.DatensatzAktualisieren(row, Nothing)

        Catch ex As Exception
            ' The exception goes to clsJvErr.jvErr and is not rethrown, so SaveRecord returns
            ' normally either way and gives the caller no result.
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub

End Class
