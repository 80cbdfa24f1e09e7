Imports CYRENO.OR.Interfaces
Imports CYRENO.OR.Classes
Imports System.ComponentModel
Imports System.Collections.Generic

''' <summary>
''' Questions kept in a List, so duplicates are allowed. Order is insertion order until
''' GetRandomizedOrder reorders it.
''' </summary>
Public Class ListFragen : Inherits TELRIRIXDataEntity : Implements IListFragen, IListSource

    Private m_dict As List(Of IFrage)

    ''' <summary>
    ''' Fügt ein Element zur Liste hinzu
    ''' </summary>
    ''' <param name="Element">Das neue Element</param>
    Public Sub Add(ByVal Element As IFrage) Implements IListFragen.Add

        m_dict.Add(Element)

    End Sub

    ''' <summary>
    ''' Leert die Liste
    ''' </summary>
    Public Sub Clear() Implements IListFragen.Clear

        m_dict.Clear()

    End Sub

    ''' <summary>
    ''' Überprüft, ob ein Element schon enthalten ist
    ''' </summary>
    ''' <param name="Element">das zu prüfende Element</param>
    ''' <returns>True/False</returns>
    Public Function Contains(ByVal Element As IFrage) As Boolean Implements IListFragen.Contains

        Return m_dict.Contains(Element)

    End Function

    ''' <summary>
    ''' Gibt die Anzahl der Elemente in der Liste zurück
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IListFragen.Count

        Get
            Return m_dict.Count
        End Get

    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IListFragen.GetEnumerator

        Return New ListFragenEnum(m_dict)

    End Function

    ''' <summary>
    ''' Der Element-Indexer für die Liste
    ''' </summary>
    ''' <returns>Das angeforderte Element</returns>
    ''' <param name="Index">Der Index des gesuchten Elements</param>
    Public ReadOnly Property Item(ByVal Index As Integer) As IFrage Implements IListFragen.Item

        Get
            ' Throws ArgumentOutOfRangeException outside 0 to Count - 1.
            Return m_dict.ElementAt(Index)
        End Get

    End Property

    ''' <summary>
    ''' Entfernt ein Element aus der Liste
    ''' </summary>
    ''' <param name="Element">Das zu entfernende Element</param>
    Public Sub Remove(ByVal Element As IFrage) Implements IListFragen.Remove

        ' Removes only the first item equal by Equals. An absent item is ignored.
        m_dict.Remove(Element)

    End Sub

    Private Class ListFragenEnum
        Implements System.Collections.IEnumerator


        Private m_dicMyElements As List(Of IFrage)
        Private m_Position As Integer = -1

        Public Sub New(ByVal list As List(Of IFrage))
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
                    Return m_dicMyElements(m_Position)
                Catch ArgumentOutOfRangeException As ArgumentOutOfRangeException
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

        m_dict = New List(Of IFrage)

    End Sub

    Public ReadOnly Property ContainsListCollection() As Boolean Implements System.ComponentModel.IListSource.ContainsListCollection
        Get
            Return False
        End Get
    End Property

    Public Function GetList() As System.Collections.IList Implements System.ComponentModel.IListSource.GetList
        ' Each item is cast to Frage, so an IFrage of another type throws InvalidCastException.
        ' This is a new list, so adding or removing rows in it leaves this list unchanged.
        Dim lst As New BindingList(Of Frage)
        Dim temp As Frage
        For Each temp In m_dict

            lst.Add(temp)

        Next

        Return lst

    End Function

    Public Function GetSerialised() As String

        Dim strTemp As String = ""
        For Each tFrage As IFrage In m_dict

            ' Example: Kuerzel F1, F2, F3 give "F1;F2;F3". A Kuerzel that itself contains ";"
            ' makes the result ambiguous.
            strTemp &= tFrage.Kuerzel & ";"

        Next
        ' Strips the trailing separator. An empty list returns "".
        If strTemp.Length > 0 Then
            strTemp = strTemp.Substring(0, strTemp.Length - 1)
        End If
        Return strTemp

    End Function

    Public Function GetRandomizedOrder() As List(Of IFrage)

        ' Same reference as m_dict, so sorting reorders the stored list, and the caller receives
        ' the internal list rather than a copy.
        Dim mylist As List(Of IFrage) = m_dict
        mylist.Sort(New Randomizer(Of IFrage))

        Return mylist
    End Function

End Class
