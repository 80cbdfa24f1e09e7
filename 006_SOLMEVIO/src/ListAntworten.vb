' Keeps answers in a Dictionary keyed by string, normally the answer's Kuerzel, and exposes them
' both by key and by integer position so they can serve as a data-binding list. Positions follow
' the order in which the dictionary enumerates its values, so every index-based member (Item,
' Remove, IndexOf, Insert, Find and the enumerator) walks that sequence from the start. The typed
' members hold the logic; the IList and ICollection members further down cast their Object
' arguments to IAntwort and delegate to them. Insert and the indexer setter rebuild the dictionary
' rather than editing it in place.
Imports CYRENO.OR.Interfaces
Imports CYRENO.OR.Classes
Imports System.ComponentModel
Imports System.Collections.Generic

Public Class ListAntworten : Inherits TELRIRIXDataEntity : Implements IListAntworten, IBindingList

    ''' <summary>
    ''' Created once in the constructor; Insert and the indexer setter replace it with a new
    ''' instance, so anything still holding the old reference, such as a running enumerator, no
    ''' longer sees later changes.
    ''' </summary>
    Private m_dict As Dictionary(Of String, IAntwort)

    ''' <summary>
    ''' Fügt ein Element zur Liste hinzu
    ''' </summary>
    ''' <param name="Element">Das neue Element</param>
    Public Sub Add(ByVal Element As IAntwort) Implements IListAntworten.Add

        ' The key is the answer's Kuerzel; a Kuerzel already present makes Dictionary.Add throw
        ' ArgumentException, and a Kuerzel of Nothing throws NullReferenceException before the
        ' add.
        m_dict.Add(Element.Kuerzel.ToString(), Element)

    End Sub

    Public Sub Add(ByVal Element As IAntwort, ByVal Key As String) Implements IListAntworten.Add

        ' Stores the element under a caller-chosen key that need not match its Kuerzel; the
        ' element-based Remove and the IList members look entries up by Kuerzel, so they only
        ' reach entries whose key equals it.
        m_dict.Add(Key.ToString, Element)

    End Sub

    ''' <summary>
    ''' Leert die Liste
    ''' </summary>
    Public Sub Clear() Implements IListAntworten.Clear

        m_dict.Clear()

    End Sub

    ''' <summary>
    ''' Überprüft, ob ein Element schon enthalten ist
    ''' </summary>
    ''' <param name="Element">das zu prüfende Element</param>
    ''' <returns>True/False</returns>
    Public Function Contains(ByVal Element As IAntwort) As Boolean Implements IListAntworten.Contains

        ' Linear search over the values using each element's Equals, independent of the key it is
        ' stored under.
        Return m_dict.Values.Contains(Element)

    End Function

    ''' <summary>
    ''' Überprüft, ob ein Element schon enthalten ist
    ''' </summary>
    ''' <param name="Key">der Key des zu prüfende Element</param>
    ''' <returns>True/False</returns>
    Public Function Contains(ByVal Key As String) As Boolean Implements IListAntworten.Contains

        ' Plain key lookup, so only an exact key match counts.
        Return m_dict.Keys.Contains(Key)

    End Function

    ''' <summary>
    ''' Gibt die Anzahl der Elemente in der Liste zurück
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IListAntworten.Count

        Get
            Return m_dict.Count
        End Get

    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IListAntworten.GetEnumerator

        ' The enumerator receives the live dictionary, not a copy.
        Return New ListAntwortenEnum(m_dict)

    End Function

    ''' <summary>
    ''' Der Element-Indexer für die Liste
    ''' </summary>
    ''' <returns>Das angeforderte Element</returns>
    ''' <param name="Key">Der Key des gesuchten Elements</param>
    Public ReadOnly Property Item(ByVal Key As String) As IAntwort Implements IListAntworten.Item

        Get
            ' A key that is absent throws KeyNotFoundException.
            Return m_dict.Item(Key)
        End Get

    End Property

    ''' <summary>
    ''' Der Element-Indexer für die Liste
    ''' </summary>
    ''' <returns>Das angeforderte Element</returns>
    ''' <param name="Index">Der Index des gesuchten Elements</param>
    Public ReadOnly Property Item(ByVal Index As Integer) As IAntwort Implements IListAntworten.Item

        Get
            ' Walks the values in enumeration order to the given position; an index below zero or
            ' at or past Count throws ArgumentOutOfRangeException.
            Return m_dict.Values.ElementAt(Index)
        End Get

    End Property

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Index">Der Index des gesuchten Elements</param>
    Public Sub Remove(ByVal Index As Integer) Implements IListAntworten.Remove

        ' Finds the key at the same position the integer indexer uses, then removes by key, so the
        ' positions of all later elements shift down by one.
        Dim key As String = m_dict.Keys.ElementAt(Index)
        m_dict.Remove(key)

    End Sub

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Element">Das zu entfernende Element</param>
    Public Sub Remove(ByVal Element As IAntwort) Implements IListAntworten.Remove

        ' Removal goes by the element's Kuerzel; if nothing is stored under that key the list
        ' stays unchanged.
        m_dict.Remove(Element.Kuerzel.ToString())

    End Sub

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Key">Der Key des gesuchten Elements</param>
    Public Sub Remove(ByVal Key As String) Implements IListAntworten.Remove

        m_dict.Remove(Key)

    End Sub

    ''' <summary>
    ''' Index-based enumerator over the shared dictionary; it starts before the first element and
    ''' reads Count afresh on every step, so adds or removes made while enumerating change where it
    ''' stops instead of raising an error.
    ''' </summary>
    Private Class ListAntwortenEnum
        Implements System.Collections.IEnumerator


        Private m_dicMyElements As Dictionary(Of String, IAntwort)
        Private m_Position As Integer = -1

        Public Sub New(ByVal list As Dictionary(Of String, IAntwort))
            m_dicMyElements = list
            Exit Sub
        End Sub

        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            m_Position = m_Position + 1
            If m_Position < m_dicMyElements.Count Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            m_Position = -1
        End Sub

        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Try
                    ' Each read walks the values from the start up to m_Position; a position
                    ' outside the range, such as before the first MoveNext, yields Nothing from
                    ' ElementAtOrDefault.
                    Return m_dicMyElements.Values.ElementAtOrDefault(m_Position)
                Catch IndexOutOfRangeException As IndexOutOfRangeException
                    ' Das Ende der Sammlung ist erreicht
                    Throw New InvalidOperationException
                End Try
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    Public Sub New()

        ' Every other member assumes this dictionary exists.
        m_dict = New Dictionary(Of String, IAntwort)

    End Sub

    ''' <summary>
    ''' The array is used through its IList indexer and filled from index upward in enumeration
    ''' order; if the array is too short, its own bounds check stops the copy and the earlier writes
    ''' remain.
    ''' </summary>
    Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
        Dim target As IList = array
        Dim oItem As IAntwort
        For Each oItem In m_dict.Values
            target(index) = oItem
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Reachable only through ICollection; returns the same value as Count.
    ''' </summary>
    Private ReadOnly Property Count1() As Integer Implements System.Collections.ICollection.Count
        Get
            Return m_dict.Count
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            ' Callers that lock on SyncRoot lock the list instance itself; the list does no
            ' locking of its own.
            Return Me
        End Get
    End Property

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Routes IEnumerable enumeration, such as For Each, to the same custom enumerator.
        Return Me.GetEnumerator()
    End Function

    Public Function Add1(ByVal value As Object) As Integer Implements System.Collections.IList.Add
        ' A non-IAntwort argument throws InvalidCastException; the element is keyed by its
        ' Kuerzel.
        Me.Add(CType(value, IAntwort))
        ' Reports the new element as the last position, e.g. Count 3 after the add gives index 2.
        Return m_dict.Count - 1
    End Function

    Public Sub Clear1() Implements System.Collections.IList.Clear
        Me.Clear()
    End Sub

    Public Function Contains1(ByVal value As Object) As Boolean Implements System.Collections.IList.Contains
        Return Me.Contains(CType(value, IAntwort))
    End Function

    Public Function IndexOf(ByVal value As Object) As Integer Implements System.Collections.IList.IndexOf
        ' Starts at -1 so the first value gets position 0; the first value equal to the argument
        ' wins, otherwise -1 is returned.
        Dim i As Integer = -1
        For Each tAntwort As IAntwort In m_dict.Values
            i += 1
            If tAntwort.Equals(value) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements System.Collections.IList.Insert
        ' Builds a new dictionary in the wanted order, because a Dictionary offers no positional
        ' insert.
        Dim t_Liste As New Dictionary(Of String, IAntwort)
        Dim t_ID As Integer = -1
        Dim t_Obj As IAntwort

        For Each t_Pair As KeyValuePair(Of String, IAntwort) In m_dict

            t_Obj = t_Pair.Value
            t_ID += 1
            ' Example: keys A, B, C with index 1 add A, then the new element X followed by B, then
            ' C, giving A, X, B, C.
            If t_ID = index Then
                ' The new element is keyed by its Kuerzel; a clash with an existing key throws
                ' while t_Liste is still being built, so m_dict is left untouched.
                t_Liste.Add(CType(value, IAntwort).Kuerzel, CType(value, IAntwort))
            End If
            t_Liste.Add(t_Pair.Key, t_Obj)

        Next

        ' After the loop t_ID is Count - 1, so any index at or beyond Count appends; on an empty
        ' list t_ID stays -1 and any index of zero or more appends. A negative index matches
        ' neither branch and adds nothing.
        If index > t_ID Then
            t_Liste.Add(CType(value, IAntwort).Kuerzel, CType(value, IAntwort))
        End If

        ' The swap happens only after every add has succeeded.
        m_dict = t_Liste

    End Sub

    Public ReadOnly Property IsFixedSize() As Boolean Implements System.Collections.IList.IsFixedSize
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.IList.IsReadOnly
        Get
            Return False
        End Get
    End Property

    Default Public Property Item1(ByVal index As Integer) As Object Implements System.Collections.IList.Item
        Get
            Return Me.Item(index)
        End Get
        Set(ByVal value As Object)

            ' Remove runs before Insert on a copy. If Insert then throws, the original dictionary is kept.
            Dim t_Alt As Dictionary(Of String, IAntwort) = m_dict
            m_dict = New Dictionary(Of String, IAntwort)(t_Alt)
            Try
                ' Example: setting index 1 in A, B, C removes B, leaving A, C, then inserts at
                ' position 1 to give A, X, C.
                Me.Remove(Me.Item(index).Kuerzel)
                Me.Insert(index, value)
            Catch
                m_dict = t_Alt
                Throw
            End Try
        End Set
    End Property

    Public Sub Remove1(ByVal value As Object) Implements System.Collections.IList.Remove
        ' Removes by the given element's Kuerzel; a non-IAntwort argument throws
        ' InvalidCastException.
        Me.Remove(CType(value, IAntwort).Kuerzel)
    End Sub

    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.IList.RemoveAt
        ' Looks up the element at the position, then removes it by its Kuerzel.
        Me.Remove(Me.Item(index).Kuerzel)
    End Sub

    Public Sub AddIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex

    End Sub

    Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew
        ' Matches AllowNew being False: no new element is created.
        Return Nothing
    End Function

    Public ReadOnly Property AllowEdit() As Boolean Implements System.ComponentModel.IBindingList.AllowEdit
        Get
            ' Together with AllowNew and AllowRemove, tells binding controls not to offer editing,
            ' adding or removing, even though the IList members above do change the list.
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove
        Get
            Return False
        End Get
    End Property

    Public Sub ApplySort(ByVal [property] As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort

    End Sub

    Public Function Find(ByVal [property] As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
        Dim i As Integer = -1
        For Each tAntwort As IAntwort In m_dict.Values
            i += 1
            ' Reads the named property by reflection from each element's runtime type and compares
            ' it with key via Equals; every element visited must have that property with a
            ' non-null value, otherwise the call throws NullReferenceException. Returns the first
            ' matching position or -1.
            If tAntwort.[GetType]().GetProperty([property].Name).GetValue(tAntwort, Nothing).Equals(key) Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
        Get
            Return False
        End Get
    End Property

    Public Event ListChanged As System.ComponentModel.ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged

    Public Sub RemoveIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex

    End Sub

    Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort

    End Sub

    Public ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
        Get
            Return System.ComponentModel.ListSortDirection.Ascending
        End Get
    End Property

    Public ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
        Get
            ' Reported False, so binding clients learn of changes only by reading the list again,
            ' not through ListChanged.
            Return False
        End Get
    End Property

    Public ReadOnly Property SupportsSearching() As Boolean Implements System.ComponentModel.IBindingList.SupportsSearching
        Get
            ' True because Find is implemented; the sorting and index members do nothing and
            ' report an unsorted list.
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsSorting() As Boolean Implements System.ComponentModel.IBindingList.SupportsSorting
        Get
            Return False
        End Get
    End Property

End Class
