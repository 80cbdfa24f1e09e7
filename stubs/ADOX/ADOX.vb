' Stand-in for ADO Extensions for DDL (namespace ADOX), which can't be had here.
' A plain stand-in: only the members the parts call. The catalog and its collections hold what is
' appended to them; there is no database engine behind them, so a catalog reads no schema from
' its connection and its Tables stay as the caller fills them.

Imports System.Collections

Namespace ADOX

    Public Enum DataTypeEnum
        adChar
        adVarChar
        adLongVarChar
        adWChar
        adVarWChar
        adLongVarWChar
        adDate
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary
        adKeyForeign
    End Enum

    Public Enum ColumnAttributesEnum
        adColFixed
        adColNullable
    End Enum

    Public Enum RuleEnum
        adRINone
        adRICascade
    End Enum

    Public Enum SortOrderEnum
        adSortAscending
        adSortDescending
    End Enum

    ''' <summary>Collection of named objects, found by name (case-insensitive) or by position.</summary>
    Public MustInherit Class Sammlung(Of T)
        Implements IEnumerable

        Protected ReadOnly Liste As New List(Of T)

        Protected MustOverride Function NameVon(Objekt As T) As String

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As T
            Get
                Return Liste(Position(Index))
            End Get
        End Property

        Protected Function Position(Index As Object) As Integer
            If TypeOf Index Is String Then
                For i As Integer = 0 To Liste.Count - 1
                    If String.Equals(NameVon(Liste(i)), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return i
                Next
            ElseIf Index IsNot Nothing AndAlso IsNumeric(Index) Then
                Dim i As Integer = CInt(Index)
                If i >= 0 AndAlso i < Liste.Count Then Return i
            End If
            Throw New ArgumentException("No item with the name or position " & CStr(Index) & " in the collection.")
        End Function

        Protected Sub Hinzufügen(Objekt As T)
            Dim Name As String = NameVon(Objekt)
            If String.IsNullOrEmpty(Name) Then Throw New ArgumentException("An item needs a name before it is appended.")
            For Each Vorhanden As T In Liste
                If String.Equals(NameVon(Vorhanden), Name, StringComparison.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("The collection already holds an item named " & Name & ".")
                End If
            Next
            Liste.Add(Objekt)
        End Sub

        Public Sub Delete(Index As Object)
            Liste.RemoveAt(Position(Index))
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Liste.GetEnumerator()
        End Function
    End Class

    Public Class Catalog
        Private ReadOnly _Tables As New Tables

        ''' <summary>The connection the catalog works on.</summary>
        Public Property ActiveConnection As Object

        Public ReadOnly Property Tables As Tables
            Get
                Return _Tables
            End Get
        End Property
    End Class

    <Runtime.InteropServices.ProgId("ADOX.Catalog")>
    Public Class CatalogClass
        Inherits Catalog
    End Class

    Public Class Tables
        Inherits Sammlung(Of Table)

        Protected Overrides Function NameVon(Objekt As Table) As String
            Return Objekt.Name
        End Function
    End Class

    Public Class Table
        Private ReadOnly _Columns As New Columns
        Private ReadOnly _Keys As New Keys

        Public Property Name As String

        Public ReadOnly Property Columns As Columns
            Get
                Return _Columns
            End Get
        End Property

        Public ReadOnly Property Keys As Keys
            Get
                Return _Keys
            End Get
        End Property
    End Class

    Public Class Columns
        Inherits Sammlung(Of Column)

        Protected Overrides Function NameVon(Objekt As Column) As String
            Return Objekt.Name
        End Function

        ''' <summary>Appends a Column object as it is, or a new column made from a name, type and size.</summary>
        Public Sub Append(Item As Object, Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional DefinedSize As Integer = 0)
            If TypeOf Item Is Column Then
                Hinzufügen(DirectCast(Item, Column))
            Else
                Hinzufügen(New Column With {.Name = CStr(Item), .Type = Type, .DefinedSize = DefinedSize})
            End If
        End Sub
    End Class

    Public Class Column
        Private ReadOnly _Properties As New Properties

        Public Property Name As String
        Public Property Type As DataTypeEnum = DataTypeEnum.adVarWChar
        Public Property Attributes As ColumnAttributesEnum
        Public Property DefinedSize As Integer
        ''' <summary>In a key's columns: the column of the related table it refers to.</summary>
        Public Property RelatedColumn As String = ""

        Public ReadOnly Property Properties As Properties
            Get
                Return _Properties
            End Get
        End Property
    End Class

    ''' <summary>Provider-specific properties of a column, by name; a name is taken in when it is first used.</summary>
    Public Class Properties
        Inherits Sammlung(Of [Property])

        Protected Overrides Function NameVon(Objekt As [Property]) As String
            Return Objekt.Name
        End Function

        Default Public Overloads ReadOnly Property Item(Name As String) As [Property]
            Get
                For Each P As [Property] In Liste
                    If String.Equals(P.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return P
                Next
                Dim Neu As New [Property] With {.Name = Name}
                Liste.Add(Neu)
                Return Neu
            End Get
        End Property
    End Class

    Public Class [Property]
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Keys
        Inherits Sammlung(Of Key)

        Protected Overrides Function NameVon(Objekt As Key) As String
            Return Objekt.Name
        End Function

        ''' <summary>Appends a Key object as it is, or a new key made from a name and the other arguments.</summary>
        Public Sub Append(Item As Object, Optional Type As KeyTypeEnum = KeyTypeEnum.adKeyPrimary, Optional Column As Object = Nothing,
                          Optional RelatedTable As String = "", Optional RelatedColumn As String = "")
            If TypeOf Item Is Key Then
                Hinzufügen(DirectCast(Item, Key))
            Else
                Dim Neu As New Key With {.Name = CStr(Item), .Type = Type, .RelatedTable = RelatedTable}
                If Column IsNot Nothing Then
                    Neu.Columns.Append(Column)
                    Neu.Columns(0).RelatedColumn = RelatedColumn
                End If
                Hinzufügen(Neu)
            End If
        End Sub
    End Class

    Public Class Key
        Private ReadOnly _Columns As New Columns

        Public Property Name As String
        Public Property Type As KeyTypeEnum
        Public Property RelatedTable As String = ""
        Public Property DeleteRule As RuleEnum

        Public ReadOnly Property Columns As Columns
            Get
                Return _Columns
            End Get
        End Property
    End Class

    <Runtime.InteropServices.ProgId("ADOX.Key")>
    Public Class KeyClass
        Inherits Key
    End Class

End Namespace
