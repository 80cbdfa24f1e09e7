Imports Basisklassen

Public Class KeyWerteTests

    <Fact>
    Public Sub NachNamen_FindetDenErstenUndWirftBeiFehlendemNamen()
        Dim Schlüssel As New KeyWerte("Nr", "1", "Nr", "2")

        Assert.Equal("1", Schlüssel("Nr").Wert)
        Assert.True(Schlüssel.Enthält("Nr"))
        Assert.False(Schlüssel.Enthält("Art"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Schlüssel("Art"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Schlüssel(2))
    End Sub

    <Fact>
    Public Sub NachNamenSetzen_ÜbernimmtNurDenWert()
        Dim Schlüssel As New KeyWerte("Nr", "1", DbType.Int32)

        Schlüssel("Nr") = New DatenbankSpalte("Anderer", "9", DbType.String, "Tabelle")

        Assert.Equal("Nr", Schlüssel(0).Name)
        Assert.Equal("9", Schlüssel(0).Wert)
        Assert.Equal(DbType.Int32, Schlüssel(0).DatenTyp)
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Schlüssel("Art") = New DatenbankSpalte("Art", "1"))
    End Sub

    <Fact>
    Public Sub AusListe_KopiertDieListeAberNichtDieSpalten()
        Dim Spalte As New DatenbankSpalte("Nr", "1")
        Dim Liste As New List(Of DatenbankSpalte) From {Spalte}
        Dim Schlüssel As New KeyWerte(Liste)

        Liste.Add(New DatenbankSpalte("Art", "2"))
        Spalte.Wert = "5"

        Assert.Equal(1, Schlüssel.Count)
        Assert.Equal("5", Schlüssel("Nr").Wert)
    End Sub

End Class
