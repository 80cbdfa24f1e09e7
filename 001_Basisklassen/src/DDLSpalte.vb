' Describes one column for DDL generation by name, DBSpaltenTyp and text length, with constructors
' for a default text column, a typed column and a sized text column.
Imports ADODB
Public Class DDLSpalte
    Public Name As String
    Public Typ As DBSpaltenTyp
    Public StringLänge As Integer

    Public Sub New(ByVal Name As String)
        Me.Name = Name
        Typ = DBSpaltenTyp.Zeichen
        StringLänge = 50

    End Sub

    ''' <summary>
    ''' StringLänge stays 0 here, the Integer default.
    ''' </summary>
    Public Sub New(ByVal Name As String,
                   ByVal Typ As DBSpaltenTyp)

        Me.Name = Name
        Me.Typ = Typ

    End Sub

    Public Sub New(ByVal TextSpalteName As String,
                   ByVal StringLänge As Integer)

        Name = TextSpalteName
        Typ = DBSpaltenTyp.Zeichen
        Me.StringLänge = StringLänge
    End Sub


End Class
