Imports System.IO
Imports Basisklassen

Public Class TabellenMappingTests

    <Fact>
    Public Sub OhneZielname_GiltDerQuellname()
        Dim Mapping As New TabellenMapping("Mitarbeiter", "")

        Assert.Equal("Mitarbeiter", Mapping.ZielTabelleName)
        Assert.True(Mapping.AlleSpalten1zu1Übernehmen)
    End Sub

    <Fact>
    Public Sub SpalteZuordnen_LehntEineZweiteZuordnungDerQuellspalteAb()
        Using M As New Meldungen
            Dim Mapping As New TabellenMapping("Alt", "Neu")

            Mapping.SpalteZuordnen("Name", "Nachname")
            Mapping.SpalteZuordnen("Name", "Vorname")

            Assert.Equal("Nachname", Mapping.SpaltenZuordnungen.Single.ZielSpalteName)
            Assert.False(Mapping.AlleSpalten1zu1Übernehmen)
            Assert.Contains("Spalte Name ist bereits zugeordnet.", M.Texte.Single)
        End Using
    End Sub

    <Fact>
    Public Sub SpalteAusIdZuordnen_MachtAusDerBestehendenZuordnungEineIdZuordnung()
        Dim Mapping As New TabellenMapping("Alt", "Neu")
        Mapping.SpalteZuordnen("Firma", "UnternehmensId")

        Mapping.SpalteAusIdZuordnen("Firma", "AnderesZiel", "Unternehmen")

        Dim Zuordnung = Mapping.SpaltenZuordnungen.Single
        Assert.True(Zuordnung.IdZuordnung)
        Assert.Equal("Unternehmen", Zuordnung.ZuordnungsTabelle)
        Assert.Equal("UnternehmensId", Zuordnung.ZielSpalteName)
    End Sub

    <Fact>
    Public Sub NeueSpalte_BeendetDie1zu1Übernahme()
        Dim Mapping As New TabellenMapping("Alt")

        Mapping.NeueSpalte("Erstellt")

        Assert.False(Mapping.AlleSpalten1zu1Übernehmen)
    End Sub

    <Fact>
    Public Sub IdSpalteSetzen_VerwirftBisherigeZuordnungswerte()
        Dim Mapping As New TabellenMapping("Alt")
        Mapping.IdSpalte = "AltId"
        Mapping.ZuordnungsWerte.Add(1, 100)

        Mapping.IdSpalte = "AltId"

        Assert.Empty(Mapping.ZuordnungsWerte)
    End Sub

    <Theory>
    <InlineData(False, "Die Quelldatenbank muss zugeordnet sein.")>
    <InlineData(True, "Die Quelldatenbank muss verbunden sein.")>
    Public Sub GleicheSpaltenAutomatischZuordnen_BrauchtEineVerbundeneQuelldatenbank(MitQuelle As Boolean, Meldung As String)
        Using M As New Meldungen
            TabellenMapping.AltDatenDB = If(MitQuelle, New DBVerbindung(DatenbankTyp.OleDb, Path.Combine(Path.GetTempPath(), "alt.mdb"), False), Nothing)
            Try
                Dim Mapping As New TabellenMapping("Mitarbeiter", True)

                Assert.Empty(Mapping.SpaltenZuordnungen)
                Assert.Contains(Meldung, M.Texte.Single)
            Finally
                TabellenMapping.AltDatenDB = Nothing
            End Try
        End Using
    End Sub

End Class
