''' <summary>
''' Holds an ordered list of LookupTable objects created from table names. The constructors create
''' two or three tables in argument order, using either the Datenbank visible to the class or a
''' DBVerbindung passed in. The Add overloads append further tables by name or as ready-made
''' objects. Liste exposes the list itself, so callers read and change the same instance.
''' </summary>
Public Class LookupTabellen

    Private _LookupTabellen As List(Of LookupTable)

    ''' <summary>
    ''' Returns the internal list, not a copy.
    ''' </summary>
    Public ReadOnly Property Liste() As List(Of LookupTable)
        Get
            Return _LookupTabellen
        End Get
    End Property

    ''' <summary>
    ''' Starts with an empty list, to be filled later through Add.
    ''' </summary>
    Public Sub New()

        _LookupTabellen = New List(Of LookupTable)
        _LookupTabellen = New List(Of LookupTable)

    End Sub

    ''' <summary>
    ''' Both tables use the outer Datenbank, unlike the overload that takes a connection.
    ''' </summary>
    Public Sub New(ByVal LookupTabelle1Name As String, _
                           ByVal LookupTabelle2Name As String)

        _LookupTabellen = New List(Of LookupTable)

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle1Name))

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle2Name))

    End Sub

    ''' <summary>
    ''' The Datenbank parameter hides the outer name, so both tables use the connection passed in.
    ''' </summary>
    Public Sub New(ByVal LookupTabelle1Name As String, _
                           ByVal LookupTabelle2Name As String, _
                           ByVal Datenbank As DBVerbindung)

        _LookupTabellen = New List(Of LookupTable)

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle1Name))

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle2Name))

    End Sub

    Public Sub New(ByVal LookupTabelle1Name As String, _
                           ByVal LookupTabelle2Name As String, _
                           ByVal LookupTabelle3Name As String)

        _LookupTabellen = New List(Of LookupTable)

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle1Name))

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle2Name))

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle3Name))

    End Sub

    ''' <summary>
    ''' Same as the three-name overload, but every table uses the given connection.
    ''' </summary>
    Public Sub New(ByVal LookupTabelle1Name As String, _
                           ByVal LookupTabelle2Name As String, _
                           ByVal LookupTabelle3Name As String, _
                           ByVal Datenbank As DBVerbindung)

        _LookupTabellen = New List(Of LookupTable)

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle1Name))

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle2Name))

        _LookupTabellen.Add(New LookupTable(Datenbank, _
                                            LookupTabelle3Name))

    End Sub

    ''' <summary>
    ''' Uses the outer Datenbank; the overload with a DBVerbindung lets each table choose its
    ''' connection.
    ''' </summary>
    Public Sub Add(ByVal LookupTabelleName As String)

        _LookupTabellen.Add(New LookupTable(Datenbank, LookupTabelleName))

    End Sub

    ''' <summary>
    ''' Adds the given object as it is, with no check for duplicates or Nothing.
    ''' </summary>
    Public Sub Add(ByVal LookupTabelle As LookupTable)

        _LookupTabellen.Add(LookupTabelle)

    End Sub


    Public Sub Add(ByVal LookupTabelleName As String, ByVal Datenbank As DBVerbindung)

        _LookupTabellen.Add(New LookupTable(Datenbank, LookupTabelleName))

    End Sub

End Class
