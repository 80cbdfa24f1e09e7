''' <summary>
''' struktur, um Werte von Variablen an Berichte zu übergeben
''' </summary>
''' <remarks></remarks>
Public Structure ÜbergabeVariable
    Public VariablenName As String
    Public Wert As Object
    Public Typ As DbType
    ''' <summary>
    ''' Leaves Wert as Nothing and Typ at the enum's default value.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        VariablenName = Name
    End Sub

    Public Sub New(ByVal Name As String, ByVal VariablenWert As Object, Optional ByVal Type As DbType = DbType.String)
        Try
            VariablenName = Name
            ' A missing value is stored as an empty string, so Wert is never Nothing through this
            ' constructor.
            If IsNothing(VariablenWert) Then
                Wert = ""
            Else
                Wert = VariablenWert
            End If
            Typ = Type
        Catch ex As Exception
            Call Fehlermeldung(ex, "", "New")
        End Try
    End Sub
End Structure
