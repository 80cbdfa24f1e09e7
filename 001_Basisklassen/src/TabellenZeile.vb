''' <summary>
''' Builds a KeyWerte whose KeyCollection holds the given DatenbankSpalte objects in call order. Up
''' to fifteen are taken at construction, and any number more can be added through SpalteHinzufügen.
''' </summary>
Public Class TabellenZeile
    Inherits KeyWerte

    ''' <summary>
    ''' Spalte1 is always added, even when it is Nothing. Spalte2 to Spalte15 are added only when
    ''' they are not Nothing, and gaps are closed up. Passing Nothing as Spalte2 and x as Spalte3
    ''' gives the collection [Spalte1, x], so later columns shift forward.
    ''' </summary>
    Public Sub New(ByVal Spalte1 As DatenbankSpalte, Optional ByVal Spalte2 As DatenbankSpalte = Nothing, Optional ByVal Spalte3 As DatenbankSpalte = Nothing, _
           Optional ByVal Spalte4 As DatenbankSpalte = Nothing, Optional ByVal Spalte5 As DatenbankSpalte = Nothing, Optional ByVal Spalte6 As DatenbankSpalte = Nothing, _
           Optional ByVal Spalte7 As DatenbankSpalte = Nothing, Optional ByVal Spalte8 As DatenbankSpalte = Nothing, Optional ByVal Spalte9 As DatenbankSpalte = Nothing, _
           Optional ByVal Spalte10 As DatenbankSpalte = Nothing, Optional ByVal Spalte11 As DatenbankSpalte = Nothing, Optional ByVal Spalte12 As DatenbankSpalte = Nothing, _
           Optional ByVal Spalte13 As DatenbankSpalte = Nothing, Optional ByVal Spalte14 As DatenbankSpalte = Nothing, Optional ByVal Spalte15 As DatenbankSpalte = Nothing)
        Me.KeyCollection.Add(Spalte1)
        If Not IsNothing(Spalte2) Then
            Me.KeyCollection.Add(Spalte2)
        End If
        If Not IsNothing(Spalte3) Then
            Me.KeyCollection.Add(Spalte3)
        End If
        If Not IsNothing(Spalte4) Then
            Me.KeyCollection.Add(Spalte4)
        End If
        If Not IsNothing(Spalte5) Then
            Me.KeyCollection.Add(Spalte5)
        End If
        If Not IsNothing(Spalte6) Then
            Me.KeyCollection.Add(Spalte6)
        End If
        If Not IsNothing(Spalte7) Then
            Me.KeyCollection.Add(Spalte7)
        End If
        If Not IsNothing(Spalte8) Then
            Me.KeyCollection.Add(Spalte8)
        End If
        If Not IsNothing(Spalte9) Then
            Me.KeyCollection.Add(Spalte9)
        End If
        If Not IsNothing(Spalte10) Then
            Me.KeyCollection.Add(Spalte10)
        End If
        If Not IsNothing(Spalte11) Then
            Me.KeyCollection.Add(Spalte11)
        End If
        If Not IsNothing(Spalte12) Then
            Me.KeyCollection.Add(Spalte12)
        End If
        If Not IsNothing(Spalte13) Then
            Me.KeyCollection.Add(Spalte13)
        End If
        If Not IsNothing(Spalte14) Then
            Me.KeyCollection.Add(Spalte14)
        End If
        If Not IsNothing(Spalte15) Then
            Me.KeyCollection.Add(Spalte15)
        End If
    End Sub

    ''' <summary>
    ''' Appends after any constructor columns without checking for Nothing or for a column that is
    ''' already present.
    ''' </summary>
    Public Sub SpalteHinzufügen(ByVal Spalte As DatenbankSpalte)
        Me.KeyCollection.Add(Spalte)
    End Sub

End Class
