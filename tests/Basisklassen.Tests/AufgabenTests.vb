Imports System.IO
Imports Basisklassen

''' <summary>
''' Je ein kurzer Test pro Aufgabe, die 001 jetzt übernimmt, durch den Code, wie das Programm ihn aufruft.
''' </summary>
Public Class AufgabenTests

    <Fact>
    Public Sub AccessDatei_WirdWieJetDateiGeöffnet()
        Using M As New Meldungen
            Dim Db As New DBVerbindung(DatenbankTyp.Access, Path.Combine(Path.GetTempPath(), "gibtEsNicht.accdb"), True, False)

            Assert.Equal(DatenbankTyp.OleDb, Db.DBTyp)
            Assert.Equal(DatenbankStatus.DateiExistiertNicht, Db.Status)
            Assert.Contains(M.Texte, Function(T) T.Contains("Datenbankdatei existiert nicht"))
        End Using
    End Sub

    <Theory>
    <InlineData(True, DialogResult.OK)>
    <InlineData(False, DialogResult.Cancel)>
    Public Sub InfoMeldung_MitKästchen_MeldetDasAngekreuzteKästchen(Ankreuzen As Boolean, Erwartet As DialogResult)
        Using M As New Meldungen
            M.Bedienen = Sub(Fenster)
                             Fenster.Controls.OfType(Of CheckBox).Single.Checked = Ankreuzen
                             Fenster.Controls.OfType(Of Button).Single.PerformClick()
                         End Sub

            Dim Ergebnis = Globales.InfoMeldung("Bitte Suchbegriffe eingeben.", True)

            Assert.Equal(Erwartet, Ergebnis)
            Assert.Contains("Bitte Suchbegriffe eingeben.", M.Texte.Single)
        End Using
    End Sub

    <Fact>
    Public Sub Abschließen_MitWarnungen_ZeigtSieImHinweisFenster()
        Using M As New Meldungen
            M.Bedienen = Sub(Fenster)
                             If TypeOf Fenster Is HinweisFenster Then
                                 Fenster.Close()
                             Else
                                 Fenster.DialogResult = DialogResult.Yes
                             End If
                         End Sub
            Dim Info As New FortschrittsInfoFenster
            Info.Show()

            Info.Abschließen("Import fertig", True, True, "Zeile 3: Name fehlt")

            Assert.Contains(M.Texte, Function(T) T.StartsWith("Warnungen/Hinweise") AndAlso T.Contains("Zeile 3: Name fehlt"))
        End Using
    End Sub

    <Fact>
    Public Sub HilfeButton_ZeigtDieHilfedateiDesFensters()
        Programm.Konfiguration = Programm.KonfigurationsTyp.Test
        Directory.CreateDirectory(Einstellungen.HilfeVerzeichnis)
        File.WriteAllText(Einstellungen.HilfeVerzeichnis & "Kunden.rtf", Rtf.TextToRtf("So legen Sie Kunden an."))
        Using M As New Meldungen
            Dim Fenster As New ASBasisFenster
            Fenster.HilfeDatei = "Kunden.rtf"
            Fenster.Show()

            Fenster.HilfeButton.Button.PerformClick()

            Dim Hilfe = Application.OpenForms.OfType(Of HilfeFenster).Single
            Assert.Contains("So legen Sie Kunden an.", Hilfe.Controls(0).Text)
            Hilfe.Close()
            Fenster.Close()
        End Using
    End Sub

    ''' <summary>Das Fenster wird ohne Meldung ganz aufgebaut, und Return in einem Eingabefeld drückt den
    ''' Standardknopf der Fußleiste einmal: beim Drücken übergeht das Fenster ihn, beim Loslassen drückt
    ''' KeyUp ihn.</summary>
    <Fact>
    Public Sub Return_DrücktDenStandardknopfEinmal()
        Using M As New Meldungen, Fenster As New ASBasisFenster
            Dim Klicks As Integer
            Dim Knopf As New TsButton("OK", "", "", Fenster.Fußleiste)
            AddHandler Knopf.Click, Sub() Klicks += 1
            Dim Feld As New TextBox
            Fenster.Controls.Add(Feld)
            Fenster.AcceptButton = Knopf
            Fenster.Show()
            Feld.Focus()

            Feld.PreProcessMessage(Message.Create(Feld.Handle, &H100, New IntPtr(Keys.Return), IntPtr.Zero))
            GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Feld, {Message.Create(Feld.Handle, &H101, New IntPtr(Keys.Return), IntPtr.Zero)})

            Assert.Equal(1, Klicks)
            Assert.Empty(M.Texte)
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ListUndLabelBericht_GibtDenBerichtNurMitBerichtsdateiAus(DateiVorhanden As Boolean)
        Programm.Konfiguration = Programm.KonfigurationsTyp.Test
        Directory.CreateDirectory(Einstellungen.ReportVerzeichnis)
        Dim Datei = Einstellungen.ReportVerzeichnis & "Liste.lst"
        If DateiVorhanden Then File.WriteAllText(Datei, "") Else File.Delete(Datei)
        Dim Daten As New DataSet
        Daten.Tables.Add("Kunden")
        Using M As New Meldungen
            Dim Bericht As New ListUndLabelBericht With {.ReportName = "Liste.lst", .ReportTitel = "Kunden"}
            Assert.True(Bericht.DatenBinden(Daten, "Kunden"))

            Assert.Equal(DateiVorhanden, Bericht.Ausgeben())
            Assert.Equal(DateiVorhanden, Not M.Texte.Any(Function(T) T.Contains("Liste.lst")))
        End Using
    End Sub

    <Fact>
    Public Sub DBVerbindungAdo_EndetOhneJetMitGemeldetemFehler()
        Using M As New Meldungen
            Dim Db As New DBVerbindungAdo(Path.Combine(Path.GetTempPath(), "integrAS.mdb"))

            Assert.False(Db.IstVerbunden)
            Assert.Contains(M.Texte, Function(T) T.Contains("Microsoft.Jet.OLEDB.4.0") AndAlso T.Contains("DBVerbindungAdo"))
        End Using
    End Sub

End Class
