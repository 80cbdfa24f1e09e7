Imports CYRENO.OR.Interfaces
Imports CYRENO.OR.Classes
Imports System.Collections.Generic

''' <summary>
''' Learning goals keyed by string, normally the Kuerzel. Integer positions follow the dictionary's
''' enumeration order, so an index is only meaningful until the next change.
''' </summary>
Public Class ListLernziele : Inherits TELRIRIXDataEntity : Implements IListLernziele

    Private m_dict As Dictionary(Of String, ILernziel)

    ''' <summary>
    ''' Fügt ein Element zur Liste hinzu
    ''' </summary>
    ''' <param name="Element">Das neue Element</param>
    Public Sub Add(ByVal Element As ILernziel) Implements IListLernziele.Add

        ' A duplicate Kuerzel throws ArgumentException, and a Nothing Kuerzel throws
        ' NullReferenceException.
        m_dict.Add(Element.Kuerzel.ToString(), Element)

    End Sub

    Public Sub Add(ByVal Element As ILernziel, ByVal Key As String) Implements IListLernziele.Add

        ' Remove(Element) looks up by Kuerzel, so it reaches this entry only when Key equals the
        ' Kuerzel. A Nothing Key throws ArgumentNullException.
        m_dict.Add(Key, Element)

    End Sub

    ''' <summary>
    ''' Leert die Liste
    ''' </summary>
    Public Sub Clear() Implements IListLernziele.Clear

        m_dict.Clear()

    End Sub

    ''' <summary>
    ''' Überprüft, ob ein Element schon enthalten ist
    ''' </summary>
    ''' <param name="Element">das zu prüfende Element</param>
    ''' <returns>True/False</returns>
    Public Function Contains(ByVal Element As ILernziel) As Boolean Implements IListLernziele.Contains

        ' This is a linear search using Equals over the values.
        Return m_dict.Values.Contains(Element)

    End Function

    ''' <summary>
    ''' Überprüft, ob ein Element schon enthalten ist
    ''' </summary>
    ''' <param name="Key">der Key des zu prüfende Element</param>
    ''' <returns>True/False</returns>
    Public Function Contains(ByVal Key As String) As Boolean Implements IListLernziele.Contains

        Return m_dict.Keys.Contains(Key)

    End Function

    ''' <summary>
    ''' Gibt die Anzahl der Elemente in der Liste zurück
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IListLernziele.Count

        Get
            Return m_dict.Count
        End Get

    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IListLernziele.GetEnumerator

        Return New ListLernzieleEnum(m_dict)

    End Function

    ''' <summary>
    ''' Der Element-Indexer für die Liste
    ''' </summary>
    ''' <returns>Das angeforderte Element</returns>
    ''' <param name="Key">Der Key des gesuchten Elements</param>
    Public ReadOnly Property Item(ByVal Key As String) As ILernziel Implements IListLernziele.Item

        Get
            ' An unknown key throws KeyNotFoundException.
            Return m_dict.Item(Key)
        End Get

    End Property

    ''' <summary>
    ''' Der Element-Indexer für die Liste
    ''' </summary>
    ''' <returns>Das angeforderte Element</returns>
    ''' <param name="Index">Der Index des gesuchten Elements</param>
    Public ReadOnly Property Item(ByVal Index As Integer) As ILernziel Implements IListLernziele.Item

        Get
            ' Throws ArgumentOutOfRangeException outside 0 to Count - 1.
            Return m_dict.Values.ElementAt(Index)
        End Get

    End Property

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Index">Der Index des gesuchten Elements</param>
    Public Sub Remove(ByVal Index As Integer) Implements IListLernziele.Remove

        ' The position is turned into its key, since the dictionary removes only by key.
        Dim key As String = m_dict.Keys.ElementAt(Index)
        m_dict.Remove(key)

    End Sub

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Element">Das zu entfernende Element</param>
    Public Sub Remove(ByVal Element As ILernziel) Implements IListLernziele.Remove

        ' Removes the entry under this Kuerzel, whichever object it holds. A missing key is
        ' ignored.
        m_dict.Remove(Element.Kuerzel.ToString())

    End Sub

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Key">Der Key des gesuchten Elements</param>
    Public Sub Remove(ByVal Key As String) Implements IListLernziele.Remove

        m_dict.Remove(Key)

    End Sub

    ''' <summary>
    ''' Walks the live dictionary and reads Count again on every MoveNext.
    ''' </summary>
    Private Class ListLernzieleEnum
        Implements System.Collections.IEnumerator


        Private m_dicMyElements As Dictionary(Of String, ILernziel)
        Private m_Position As Integer = -1

        Public Sub New(ByVal list As Dictionary(Of String, ILernziel))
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
                    ' Returns Nothing before the first MoveNext or past the end, because
                    ' ElementAtOrDefault does not throw.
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

        m_dict = New Dictionary(Of String, ILernziel)

    End Sub

End Class
