Imports Gefährdungsbeurteilungen

''' <summary>
''' Einstufung der Zeilen: was die Risikobewertung aus dem Zeilentyp macht, und die Prüfung der
''' Unterknoten im Baum. Ohne Datenbank endet das Speichern mit einer Meldung; die Einstufung steht dann
''' schon fest.
''' </summary>
Public Class ZeilenTests

    Public Shared ReadOnly Property Bewertungen As TheoryData(Of ZeilenTyp, Risiko, ZeilenTyp)
        Get
            Return New TheoryData(Of ZeilenTyp, Risiko, ZeilenTyp) From {
                {ZeilenTyp.GefährdungMittel, Risiko.Hoch, ZeilenTyp.GefährdungGroß},
                {ZeilenTyp.Gefährdung, Risiko.Gering, ZeilenTyp.GefährdungGering},
                {ZeilenTyp.GefährdungGroß, Risiko.KeineAngabe, ZeilenTyp.GefährdungNochNichtBewertet},
                {ZeilenTyp.GefährdungMitMaßnahmen, Risiko.Mittel, ZeilenTyp.GefährdungMittelMitMaßnahmen},
                {ZeilenTyp.GefährdungGeringMitMaßnahmen, Risiko.Hoch, ZeilenTyp.GefährdungGroßMitMaßnahmen},
                {ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen, Risiko.Gering, ZeilenTyp.GefährdungGeringMitMaßnahmen},
                {ZeilenTyp.Frage, Risiko.Hoch, ZeilenTyp.Frage}}
        End Get
    End Property

    <Theory, MemberData(NameOf(Bewertungen))>
    Public Sub RisikoBewerten_StuftGefährdungEin_MaßnahmenBleiben(Vorher As ZeilenTyp, Gewählt As Risiko, Nachher As ZeilenTyp)
        GefBUZeile.RowType = Vorher
        Using M As New Meldungen
            M.Bedienen = Sub(Fenster)
                             Dim Dialog = TryCast(Fenster, RisikoFenster)
                             If Dialog Is Nothing Then Fenster.Close() : Return
                             Select Case Gewählt
                                 Case Risiko.Gering : Dialog.rbGering.Checked = True
                                 Case Risiko.Mittel : Dialog.rbMittel.Checked = True
                                 Case Risiko.Hoch : Dialog.rbHoch.Checked = True
                                 Case Else : Dialog.rbKeineAngabe.Checked = True
                             End Select
                             Dialog.btnOk.PerformClick()
                         End Sub
            RiskRowEditor.EditRisk()
        End Using

        Assert.Equal(Gewählt, RiskRowEditor.CurrentRisk)
        Assert.Equal(Nachher, GefBUZeile.RowType)
    End Sub

    <Fact>
    Public Sub RisikoBewerten_Abgebrochen_LässtZeileUndMerktLeer()
        GefBUZeile.RowType = ZeilenTyp.GefährdungMittel
        Using M As New Meldungen
            M.Bedienen = Sub(Fenster)
                             Dim Dialog = TryCast(Fenster, RisikoFenster)
                             If Dialog Is Nothing Then Fenster.Close() Else Dialog.btnAbbrechen.PerformClick()
                         End Sub
            RiskRowEditor.EditRisk()
            Assert.Equal(1, M.Texte.Count)
        End Using

        Assert.Equal(Risiko.Leer, RiskRowEditor.CurrentRisk)
        Assert.Equal(ZeilenTyp.GefährdungMittel, GefBUZeile.RowType)
    End Sub

    <Fact>
    Public Sub Knotenprüfung_OhneUnterknotenGültig_UnlesbarerUnterknotenUngültigUndGemeldet()
        Dim Knoten As New TreeNode("Gefährdung")
        Using M As New Meldungen
            Assert.True(TreeNodeScanner.AllNodesValid(Knoten))
            Assert.Empty(M.Texte)

            Knoten.Nodes.Add(New TreeNode("Frage") With {.Tag = 17})
            Assert.False(TreeNodeScanner.AllNodesValid(Knoten))
            Assert.Contains("Fehler beim Löschen der Gefährdungszeile", M.Alle)
        End Using
        Assert.Equal(17, GefBUZeile.CurrentRowNr)
    End Sub

End Class
