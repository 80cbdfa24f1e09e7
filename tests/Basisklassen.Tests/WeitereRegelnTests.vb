Imports System.IO
Imports Basisklassen

Public Class WeitereRegelnTests

    ' Mono's RichTextBox ends the text with a line feed of its own; TrimEnd leaves only that out.
    <Fact>
    Public Sub Rtf_TextÜberRtfZurückBleibtGleich()
        Dim Text = "Gefährdung: Lärm" & vbLf & "Maßnahme: Gehörschutz"

        Dim AlsRtf = Rtf.TextToRtf(Text)

        Assert.StartsWith("{\rtf", AlsRtf)
        Assert.Equal(Text, Rtf.RtfToText(AlsRtf).TrimEnd(ControlChars.Lf))
    End Sub

    <Fact>
    Public Sub DatenbankSpalteRtf_SpeichertRtfUndGibtTextAus()
        Dim Spalte As New DatenbankSpalteRtf("Bemerkung")

        Spalte.RtfWert = "Prüfung bestanden"

        Assert.StartsWith("{\rtf", Spalte.Wert)
        Assert.Equal("Prüfung bestanden", Spalte.RtfWert.TrimEnd(ControlChars.Lf))
    End Sub

    <Fact>
    Public Sub SicherungsKopie_LiegtNebenDerDatenbankMitDatumUndUhrzeit()
        Dim Verzeichnis = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Sicherung" & Guid.NewGuid.ToString("N"))).FullName
        Dim Datenbank = Path.Combine(Verzeichnis, "integrAS.mdb")
        File.WriteAllText(Datenbank, "Daten")
        Try
            Assert.True(DBTools.SicherungsKopieErstellen(Datenbank))

            Assert.Matches("integrAS_Kopie_" & Format(Today, "yyyyMMdd") & "_\d{4}\.mdb$", DBTools.SicherungsKopieName)
            Assert.Equal(Verzeichnis, Path.GetDirectoryName(DBTools.SicherungsKopieName))
            Assert.Equal("Daten", File.ReadAllText(DBTools.SicherungsKopieName))
        Finally
            Directory.Delete(Verzeichnis, True)
        End Try
    End Sub

    <Fact>
    Public Sub BildAnzeigen_GibtDasBildDerDateiAnDenAufruferZurück()
        Dim Datei = Path.Combine(Path.GetTempPath(), "Bild" & Guid.NewGuid.ToString("N") & ".png")
        Using Vorlage As New Bitmap(3, 2)
            Vorlage.Save(Datei, Imaging.ImageFormat.Png)
        End Using
        Try
            Dim Bild As Image = Nothing

            Globales.BildAnzeigen(Bild, Datei, True)

            Assert.NotNull(Bild)
            Assert.Equal(New Size(3, 2), Bild.Size)
            Bild.Dispose()
        Finally
            File.Delete(Datei)
        End Try
    End Sub

    <Fact>
    Public Sub SicherungsKopie_OhnePunktImNamenSchlägtGemeldetFehl()
        Using M As New Meldungen
            Assert.False(DBTools.SicherungsKopieErstellen(Path.Combine(Path.GetTempPath(), "ohneEndung")))
            Assert.Contains(M.Texte, Function(T) T.Contains("SicherungsKopieErstellen"))
        End Using
    End Sub

    <Theory>
    <InlineData(-1, 12, True)>
    <InlineData(0, 0, False)>
    <InlineData(1, 1, False)>
    Public Sub TestVersion_LäuftNachDemMonatAbDerInBisSteht(JahrVersatz As Integer, Monat As Integer, Abgelaufen As Boolean)
        If Monat = 0 Then Monat = Today.Month
        Programm.TestVersion.Bis = Format(Monat, "00") & (Today.Year + JahrVersatz)
        Try
            Assert.True(Programm.IstTestVersion)
            Assert.Equal(Abgelaufen, Programm.TestVersion.Abgelaufen)
        Finally
            Programm.TestVersion.Bis = Nothing
        End Try
    End Sub

End Class
