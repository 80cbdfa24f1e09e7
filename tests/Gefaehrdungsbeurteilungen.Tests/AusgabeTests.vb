Imports Gefährdungsbeurteilungen

''' <summary>
''' Ausgabe der Gefährdungsbeurteilung: Regelwerkstexte, Maßnahmenwerte, Word-Ausgabe und Modulauswahl.
''' Ohne Datenbank und ohne Word endet jede Ausgabe an diesem Wirt; geprüft wird, was bis dahin gilt.
''' </summary>
Public Class AusgabeTests

    <Theory>
    <InlineData("7", "0.0.7")>
    <InlineData("12", "0.0.12")>
    <InlineData("123", "123")>
    <InlineData("A.1:Lärm", "0.1.5A.1:Lärm")>
    <InlineData("P.2:Staub", "0.2.5P.2:Staub")>
    <InlineData("S.3:Gase", "0.3.5S.3:Gase")>
    <InlineData("A.12 Lärm", "A.12 Lärm")>
    <InlineData("S.", "S.")>
    Public Sub RegelwerkText_SortierPräfixJeArt(Text As String, Erwartet As String)
        Assert.Equal(Erwartet, GefGlobales.fcRgwAusgabeText(Text))
    End Sub

    <Fact>
    Public Sub MaßnahmeLesen_GibtJederMaßnahmeEigeneLeereWerte()
        Dim Erste As Massnahmenwerte = Nothing
        Dim Zweite As Massnahmenwerte = Nothing
        Using New Meldungen
            Datenbankzugriffe.Massnahmelesen(Erste, 4711, 3, Nothing, Nothing)
            Datenbankzugriffe.Massnahmelesen(Zweite, 4712, 3, Nothing, Nothing)
        End Using

        Assert.NotSame(Erste, Zweite)
        ' Die Word-Ausgabe liest Kommentar.Length und Wirksam.ToLower, das Zusammenführen im Fenster -1 als
        ' "keine Angabe".
        Assert.Equal("", Erste.Kommentar)
        Assert.Equal("", Erste.Wirksam)
        Assert.Equal("", Erste.Verantwortlich)
        Assert.Equal(-1, Erste.VerantwortlichNr)
        Assert.Equal(-1, Erste.SubUnternehmerNr)
        Assert.Equal(-1, Erste.SoderA)
        Assert.False(Erste.Erledigt)
    End Sub

    <Fact>
    Public Sub WordAusgabe_EndetOhneWordMitMeldung()
        Dim Auftrag As New ClWordUeber With {.Ausgabe = GefBuAusgabeTyp.Alle, .Filter = "", .Gefname = "Lager",
                                            .IstGef = True, .Bestimm = Bestimmungsart.R8, .StartKnoten = New TreeView().Nodes}
        Using M As New Meldungen
            GefGlobales.WordAusgabe(Auftrag)

            Assert.Contains("MS-Word konnte nicht initialisiert werden.", M.Alle)
        End Using
        Assert.Empty(Application.OpenForms.OfType(Of frmWordFortschritt))
    End Sub

    <Fact>
    Public Sub ModuleDrucken_ZeigtModulauswahlMitDreiSchaltflächen()
        Dim Gesehen As String = Nothing
        Using M As New Meldungen
            M.Bedienen = Sub(Fenster)
                             Dim Auswahl = TryCast(Fenster, ModulAuswahlFenster)
                             If Auswahl IsNot Nothing Then
                                 Gesehen = String.Join(",", {Auswahl.btn1, Auswahl.btn2, Auswahl.btn3, Auswahl.btn4, Auswahl.btn5, Auswahl.btn6}.
                                                            Select(Function(b) If(b.Visible AndAlso b.Enabled, CStr(b.Tag), "-")))
                             End If
                             Fenster.Close()
                         End Sub
            Dim Modul As New Modul(Nothing, Nothing)
            Modul.Drucken()
        End Using

        Assert.Equal("MODAUSWAHL_ZURUECK,MODUL_AUSWAEHLEN,Schließen,-,-,-", Gesehen)
    End Sub

End Class
