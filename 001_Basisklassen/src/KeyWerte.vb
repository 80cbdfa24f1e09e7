''' <summary>
''' Keeps an ordered list of DatenbankSpalte entries used as key columns, each with a name, a value
''' and optionally a DbType and table name. Three default indexers reach an entry by position, by
''' the entry object or by column name, and name lookups take the first match. Constructors and Add
''' overloads only append, so insertion order is index order, and duplicate names are not rejected.
''' KeyCollection returns and replaces the list object itself, so changes made through it show up in
''' every indexer, in Enthält and in Count.
''' </summary>
Public Class KeyWerte
    ''' <summary>
    ''' Each constructor fills it with a new list, and it can later be swapped for another list
    ''' through KeyCollection.
    ''' </summary>
    Dim _Keys As List(Of DatenbankSpalte)

    Default Public Property Keys(ByVal index As Integer) As DatenbankSpalte
        Get
            ' Only the upper bound is checked here. A negative index passes this test, and the
            ' List indexer then throws ArgumentOutOfRangeException itself, so both ends fail with
            ' the same exception type.
            If index < _Keys.Count Then
                Return _Keys(index)
            Else
                Throw New ArgumentOutOfRangeException()
            End If
        End Get
        Set(ByVal value As DatenbankSpalte)
            ' Unlike the name-based setter, this replaces the whole entry object at that position,
            ' including its name and type.
            If index < _Keys.Count Then
                _Keys(index) = value
            Else
                Throw New ArgumentOutOfRangeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IndexOf finds the first position that DatenbankSpalte's equality treats as equal. For an
    ''' absent entry it returns -1, and the list indexer then throws ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Property Keys(ByVal Spalte As DatenbankSpalte) As DatenbankSpalte
        Get
            Return _Keys(_Keys.IndexOf(Spalte))
        End Get
        Set(ByVal value As DatenbankSpalte)
            ' Replaces the entire entry at the first equal position. The value passed in does not
            ' need to match the one being searched for.
            _Keys(_Keys.IndexOf(Spalte)) = value
        End Set
    End Property
    ''' <summary>
    ''' Scans in insertion order and returns the first entry whose Name equals the string. With two
    ''' entries named "ID", index 1 is never reached by name. An unknown name throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Property Keys(ByVal SpaltenName As String) As DatenbankSpalte
        Get
            For Each S As DatenbankSpalte In _Keys
                If S.Name = SpaltenName Then
                    Return S
                End If
            Next
            Throw New ArgumentOutOfRangeException()
        End Get
        Set(ByVal value As DatenbankSpalte)
            ' Does not replace the entry. Only value.Wert is copied onto the first entry with this
            ' name, so that entry keeps its Name, DatenTyp and TabellenName, and value.Name is
            ' ignored.
            Dim i As DatenbankSpalte
            For Each i In _Keys
                If i.Name = SpaltenName Then
                    i.Wert = value.Wert
                    ' Leaving right after the first match means later entries with the same name
                    ' keep their old values.
                    Exit Property
                End If
            Next

            Throw New ArgumentOutOfRangeException()
        End Set
    End Property

    ''' <summary>
    ''' Hands out the same list reference that the indexers use. Adding to the returned list changes
    ''' Count, and setting a new list replaces all keys at once.
    ''' </summary>
    Public Property KeyCollection() As List(Of DatenbankSpalte)
        Get
            Return _Keys
        End Get
        Set(ByVal value As List(Of DatenbankSpalte))
            _Keys = value
        End Set
    End Property
    ''' <summary>
    ''' Überprüft ob der KeyName vorhanden ist
    ''' </summary>
    ''' <param name="KeyName">Name zum Überprüfen</param>
    Public ReadOnly Property Enthält(ByVal KeyName As String) As Boolean
        Get
            ' Uses the same name comparison as the string indexer, so a True result means that
            ' indexer will find an entry for this name.
            For Each i In _Keys
                If i.Name = KeyName Then
                    Return True
                End If

            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Counts entries, including duplicate names.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return _Keys.Count
        End Get
    End Property

    ''' <summary>
    ''' Starts empty. Keys are then added with Add or through KeyCollection.
    ''' </summary>
    Sub New()
        _Keys = New List(Of DatenbankSpalte)
    End Sub
    Sub New(ByVal Key1 As DatenbankSpalte)
        _Keys = New List(Of DatenbankSpalte)
        _Keys.Add(Key1)
    End Sub
    Sub New(ByVal Key1 As DatenbankSpalte, ByVal Key2 As DatenbankSpalte)
        _Keys = New List(Of DatenbankSpalte)
        _Keys.Add(Key1)
        _Keys.Add(Key2)
    End Sub
    Sub New(ByVal Key1 As DatenbankSpalte, ByVal Key2 As DatenbankSpalte, ByVal Key3 As DatenbankSpalte)
        _Keys = New List(Of DatenbankSpalte)
        _Keys.Add(Key1)
        _Keys.Add(Key2)
        _Keys.Add(Key3)
    End Sub
    Sub New(ByVal Key1 As DatenbankSpalte, ByVal Key2 As DatenbankSpalte, ByVal Key3 As DatenbankSpalte, ByVal Key4 As DatenbankSpalte)
        _Keys = New List(Of DatenbankSpalte)
        _Keys.Add(Key1)
        _Keys.Add(Key2)
        _Keys.Add(Key3)
        _Keys.Add(Key4)
    End Sub
    Sub New(ByVal Key1 As DatenbankSpalte, ByVal Key2 As DatenbankSpalte, ByVal Key3 As DatenbankSpalte, ByVal Key4 As DatenbankSpalte, ByVal Key5 As DatenbankSpalte)
        _Keys = New List(Of DatenbankSpalte)
        _Keys.Add(Key1)
        _Keys.Add(Key2)
        _Keys.Add(Key3)
        _Keys.Add(Key4)
        _Keys.Add(Key5)
    End Sub
    ''' <summary>
    ''' The six- and seven-key forms chain to the next smaller constructor, which builds the list,
    ''' and then append the last key. The order therefore stays Key1 through Key7.
    ''' </summary>
    Sub New(ByVal Key1 As DatenbankSpalte, ByVal Key2 As DatenbankSpalte, ByVal Key3 As DatenbankSpalte, ByVal Key4 As DatenbankSpalte, ByVal Key5 As DatenbankSpalte, ByVal Key6 As DatenbankSpalte)
        Me.New(Key1, Key2, Key3, Key4, Key5)
        _Keys.Add(Key6)
    End Sub
    Sub New(ByVal Key1 As DatenbankSpalte, ByVal Key2 As DatenbankSpalte, ByVal Key3 As DatenbankSpalte, ByVal Key4 As DatenbankSpalte, ByVal Key5 As DatenbankSpalte, ByVal Key6 As DatenbankSpalte, ByVal Key7 As DatenbankSpalte)
        Me.New(Key1, Key2, Key3, Key4, Key5, Key6)
        _Keys.Add(Key7)
    End Sub
    ''' <summary>
    ''' Copies the elements into a new list, so a later Add or Remove on the caller's list does not
    ''' affect this instance. The DatenbankSpalte objects themselves stay shared. A Nothing argument
    ''' makes AddRange throw ArgumentNullException.
    ''' </summary>
    Sub New(ByVal Keys As List(Of DatenbankSpalte))
        _Keys = New List(Of DatenbankSpalte)
        _Keys.AddRange(Keys)
    End Sub
    ''' <summary>
    ''' Sets only Name and Wert. DatenTyp and TabellenName keep whatever DatenbankSpalte gives a new
    ''' instance.
    ''' </summary>
    Sub New(ByVal KeyName As String, ByVal Keywert As String)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName
        Key1.Wert = Keywert
        _Keys.Add(Key1)
    End Sub
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal KeyName2 As String, ByVal Keywert2 As String)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName1
        Key1.Wert = Keywert1
        _Keys.Add(Key1)

        Dim Key2 As New DatenbankSpalte
        Key2.Name = KeyName2
        Key2.Wert = Keywert2

        _Keys.Add(Key2)
    End Sub
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal KeyName2 As String, ByVal Keywert2 As String, ByVal KeyName3 As String, ByVal Keywert3 As String)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName1
        Key1.Wert = Keywert1
        _Keys.Add(Key1)

        Dim Key2 As New DatenbankSpalte
        Key2.Name = KeyName2
        Key2.Wert = Keywert2

        _Keys.Add(Key2)

        Dim Key3 As New DatenbankSpalte
        Key3.Name = KeyName3
        Key3.Wert = Keywert3

        _Keys.Add(Key3)
    End Sub
    ''' <summary>
    ''' Unlike the one- to three-pair forms, the four- and five-pair forms use DatenbankSpalte's
    ''' four-argument constructor with DbType.String and an empty fourth argument. Their keys
    ''' therefore get String as the type explicitly rather than the default.
    ''' </summary>
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal KeyName2 As String, ByVal Keywert2 As String, ByVal KeyName3 As String, ByVal Keywert3 As String, ByVal KeyName4 As String, ByVal Keywert4 As String)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte(KeyName1, Keywert1, DbType.String, "")


        Dim Key2 As New DatenbankSpalte(KeyName2, Keywert2, DbType.String, "")
        Dim Key3 As New DatenbankSpalte(KeyName3, Keywert3, DbType.String, "")
        Dim Key4 As New DatenbankSpalte(KeyName4, Keywert4, DbType.String, "")

        _Keys.Add(Key1)
        _Keys.Add(Key2)
        _Keys.Add(Key3)
        _Keys.Add(Key4)
    End Sub
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal KeyName2 As String, ByVal Keywert2 As String, ByVal KeyName3 As String, ByVal Keywert3 As String, ByVal KeyName4 As String, ByVal Keywert4 As String, ByVal KeyName5 As String, ByVal Keywert5 As String)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte(KeyName1, Keywert1, DbType.String, "")


        Dim Key2 As New DatenbankSpalte(KeyName2, Keywert2, DbType.String, "")
        Dim Key3 As New DatenbankSpalte(KeyName3, Keywert3, DbType.String, "")
        Dim Key4 As New DatenbankSpalte(KeyName4, Keywert4, DbType.String, "")
        Dim Key5 As New DatenbankSpalte(KeyName5, Keywert5, DbType.String, "")

        _Keys.Add(Key1)
        _Keys.Add(Key2)
        _Keys.Add(Key3)
        _Keys.Add(Key4)
        _Keys.Add(Key5)
    End Sub

    ''' <summary>
    ''' The typed forms set DatenTyp per key from the matching Type argument, and each key pair is
    ''' appended in argument order.
    ''' </summary>
    Sub New(ByVal KeyName As String, ByVal Keywert As String, ByVal Type As DbType)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName
        Key1.Wert = Keywert
        Key1.DatenTyp = Type
        _Keys.Add(Key1)
    End Sub
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal Type1 As DbType, ByVal KeyName2 As String, ByVal Keywert2 As String, ByVal Type2 As DbType)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName1
        Key1.Wert = Keywert1
        Key1.DatenTyp = Type1
        _Keys.Add(Key1)

        Dim Key2 As New DatenbankSpalte
        Key2.Name = KeyName2
        Key2.Wert = Keywert2
        Key2.DatenTyp = Type2
        _Keys.Add(Key2)
    End Sub
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal Type1 As DbType, ByVal KeyName2 As String, ByVal Keywert2 As String, ByVal Type2 As DbType, ByVal KeyName3 As String, ByVal Keywert3 As String, ByVal Type3 As DbType)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName1
        Key1.Wert = Keywert1
        Key1.DatenTyp = Type1
        _Keys.Add(Key1)

        Dim Key2 As New DatenbankSpalte
        Key2.Name = KeyName2
        Key2.Wert = Keywert2
        Key2.DatenTyp = Type2
        _Keys.Add(Key2)

        Dim Key3 As New DatenbankSpalte
        Key3.Name = KeyName3
        Key3.Wert = Keywert3
        Key3.DatenTyp = Type3
        _Keys.Add(Key3)
    End Sub
    Sub New(ByVal KeyName1 As String, ByVal Keywert1 As String, ByVal Type1 As DbType, ByVal KeyName2 As String, ByVal Keywert2 As String, ByVal Type2 As DbType, ByVal KeyName3 As String, ByVal Keywert3 As String, ByVal Type3 As DbType, ByVal KeyName4 As String, ByVal Keywert4 As String, ByVal Type4 As DbType)
        _Keys = New List(Of DatenbankSpalte)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName1
        Key1.Wert = Keywert1
        Key1.DatenTyp = Type1
        _Keys.Add(Key1)

        Dim Key2 As New DatenbankSpalte
        Key2.Name = KeyName2
        Key2.Wert = Keywert2
        Key2.DatenTyp = Type2
        _Keys.Add(Key2)

        Dim Key3 As New DatenbankSpalte
        Key3.Name = KeyName3
        Key3.Wert = Keywert3
        Key3.DatenTyp = Type3
        _Keys.Add(Key3)

        Dim Key4 As New DatenbankSpalte
        Key4.Name = KeyName4
        Key4.Wert = Keywert4
        Key4.DatenTyp = Type4
        _Keys.Add(Key4)

    End Sub

    ''' <summary>
    ''' Appends without checking for an existing name. Calling Add("ID", "1") and then Add("ID",
    ''' "2") leaves two entries, and the name indexer and Enthält only ever see the first.
    ''' </summary>
    Overloads Sub Add(ByVal Key As DatenbankSpalte)
        _Keys.Add(Key)
    End Sub
    Overloads Sub Add(ByVal KeyName As String, ByVal Keywert As String)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName
        Key1.Wert = Keywert
        _Keys.Add(Key1)
    End Sub
    Overloads Sub Add(ByVal KeyName As String, ByVal Keywert As String, ByVal Type As DbType)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName
        Key1.Wert = Keywert
        Key1.DatenTyp = Type
        _Keys.Add(Key1)
    End Sub
    ''' <summary>
    ''' This is the only member that sets TabellenName on a new key. All other constructors and Add
    ''' overloads leave it at its default.
    ''' </summary>
    Overloads Sub Add(ByVal KeyName As String, ByVal Keywert As String, ByVal Type As DbType, ByVal TabellenName As String)
        Dim Key1 As New DatenbankSpalte
        Key1.Name = KeyName
        Key1.Wert = Keywert
        Key1.DatenTyp = Type
        Key1.TabellenName = TabellenName
        _Keys.Add(Key1)
    End Sub


End Class
