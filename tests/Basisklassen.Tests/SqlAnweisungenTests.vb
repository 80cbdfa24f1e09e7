Imports System.IO
Imports Basisklassen

''' <summary>
''' Wie DatenbankDaten die SQL-Anweisungen aus KeyWerte und DatenbankSpalte baut. Hier läuft kein
''' Datenbankserver: das Lesen/Ausführen endet gemeldet, die gebaute Anweisung ist aber zu sehen.
''' </summary>
Public Class SqlAnweisungenTests

    Private Shared Function Verbindung(Typ As DatenbankTyp) As DBVerbindung
        If Typ = DatenbankTyp.SQLServer Then Return New DBVerbindung(DatenbankTyp.SQLServer, "server", "integrAS", False)
        Return New DBVerbindung(Typ, Path.Combine(Path.GetTempPath(), "gibtEsNicht.mdb"), False)
    End Function

    <Theory>
    <InlineData(DatenbankTyp.OleDb, "Meier ""Sen.""", DbType.String, "Name = ""Meier 'Sen.'""")>
    <InlineData(DatenbankTyp.SQLServer, "O'Brien", DbType.String, "Name = 'O""Brien'")>
    <InlineData(DatenbankTyp.OleDb, "0f8fad5b-d9cb-469f-a165-70867728950e", DbType.Guid, "Name = {0f8fad5b-d9cb-469f-a165-70867728950e}")>
    <InlineData(DatenbankTyp.SQLServer, "0f8fad5b-d9cb-469f-a165-70867728950e", DbType.Guid, "Name = '0f8fad5b-d9cb-469f-a165-70867728950e'")>
    <InlineData(DatenbankTyp.OleDb, "24.12.2020", DbType.DateTime, "Name = '24-12-2020'")>
    <InlineData(DatenbankTyp.OleDb, "", DbType.DateTime, "Name = NULL")>
    <InlineData(DatenbankTyp.SQLServer, "True", DbType.Boolean, "Name = 1")>
    <InlineData(DatenbankTyp.OleDb, "", DbType.Boolean, "Name = False")>
    <InlineData(DatenbankTyp.OleDb, "", DbType.Int32, "Name = NULL")>
    <InlineData(DatenbankTyp.OleDb, "NULL", DbType.String, "Name IS NULL ")>
    Public Sub WhereBedingung_SchreibtDenWertNachSpaltenTypUndDatenbank(Typ As DatenbankTyp, Wert As String, SpaltenTyp As DbType, Erwartet As String)
        Using M As New Meldungen
            Dim Daten As New DatenbankDaten("Kunden", Verbindung(Typ), New KeyWerte("Name", Wert, SpaltenTyp))

            Assert.Equal(Erwartet, Daten.WhereBedingung)
        End Using
    End Sub

    <Fact>
    Public Sub SelectAnweisung_VerbindetMehrereSchlüsselMitAndUndSortiert()
        Using M As New Meldungen
            Dim Arten As New Aufzählung
            Arten.Hinzufügen("1")
            Arten.Hinzufügen("2")
            Dim Schlüssel As New KeyWerte(New DatenbankSpalte("Nr", "3", " > ", DbType.Int32, "K"), New DatenbankSpalte("Art", Arten))

            Dim Daten As New DatenbankDaten("Kunden", Verbindung(DatenbankTyp.SQLServer), Schlüssel, "Name")

            Assert.Equal("K.Nr > 3 AND Art IN (1, 2)", Daten.WhereBedingung)
            Assert.Contains(M.Texte, Function(T) T.Contains("SELECT * FROM Kunden WHERE K.Nr > 3 AND Art IN (1, 2) ORDER BY Name"))
            Assert.False(Daten.DatenSindGeladen)
        End Using
    End Sub

    <Fact>
    Public Sub DatensatzLöschen_SchreibtDieDeleteAnweisungInsProtokoll()
        Dim Verzeichnis = Path.Combine(Path.GetTempPath(), "Protokoll" & Guid.NewGuid.ToString("N")) & "/"
        Protokoll.Ein(Verzeichnis)
        Try
            Using M As New Meldungen
                Dim Daten As New DatenbankDaten("Kunden", Verbindung(DatenbankTyp.OleDb), New KeyWerte("Nr", "5", DbType.Int32))

                Assert.False(Daten.DatensatzLöschen(New KeyWerte("Nr", "5", "Art", "7")))
            End Using
        Finally
            Protokoll.Aus()
        End Try

        Dim Zeilen = File.ReadAllLines(Verzeichnis & Format(Today, "yyyy.MM.dd") & ".txt")
        Assert.Contains(Zeilen, Function(Z) Z.EndsWith(" AnzSätze: - DELETE FROM Kunden WHERE Nr = 5 AND Art = 7"))
        Directory.Delete(Verzeichnis, True)
    End Sub

    <Fact>
    Public Sub DatensatzAktualisieren_SetztDieNichtSchlüsselspaltenUndFiltertNachDemSchlüssel()
        Using M As New Meldungen
            Dim Daten As New DatenbankDaten("Kunden", Verbindung(DatenbankTyp.SQLServer), New KeyWerte("Nr", "5", DbType.Int32))
            Dim Werte As New KeyWerte("Name", "O'Brien", DbType.String, "Umsatz", "", DbType.Decimal)

            Assert.False(Daten.DatensatzAktualisieren(Werte, New DatenbankSpalte("Nr", "5", DbType.Int32)))
            Assert.Contains(M.Texte, Function(T) T.Contains("UPDATE Kunden   SET Name='O""Brien', Umsatz=NULL WHERE Nr = 5"))
        End Using
    End Sub

End Class
