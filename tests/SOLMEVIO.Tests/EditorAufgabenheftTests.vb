' The tests show windows and share the VB random generator, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The booklet editor as the main window uses it: a catalogue goes in through Sachgebiete, the
''' selection comes out through AuswahlFragen, and the random choice fills the rows.
''' </summary>
Public Class EditorAufgabenheftTests

    ' Rows per subject area A to N as a managers' catalogue has them.
    Private Shared ReadOnly ZeilenFK As Integer() = {5, 5, 5, 5, 5, 6, 2, 7, 6, 6, 7, 4, 3, 4}

    <Fact>
    Public Sub AuswahlFragen_TakesChosenQuestionsOnly_SkipsLeerAndEmptyRows()
        Dim objEditor = NeuerEditor(Sachgebiete(NeuesSachgebiet("A", 4, 5)))
        Try
            ' Row 0: a question chosen by hand.
            Combo(objEditor, "Lernziele", "A", 0).SelectedIndex = 1
            Combo(objEditor, "Fragen", "A", 0).SelectedIndex = 2
            ' Row 1: "Zufallswert" on both combos draws a real learning goal and question.
            Dim cbxLernziele1 = Combo(objEditor, "Lernziele", "A", 1)
            cbxLernziele1.SelectedIndex = cbxLernziele1.Items.Count - 1
            Dim cbxFragen1 = Combo(objEditor, "Fragen", "A", 1)
            cbxFragen1.SelectedIndex = cbxFragen1.Items.Count - 1
            ' Row 2: a learning goal, but "Leer" as question. Row 3: "Leer" as learning goal.
            Combo(objEditor, "Lernziele", "A", 2).SelectedIndex = 2
            Combo(objEditor, "Fragen", "A", 2).SelectedIndex = 0
            Combo(objEditor, "Lernziele", "A", 3).SelectedIndex = 0

            Dim lstAuswahl = Liste(objEditor.AuswahlFragen)

            Assert.Equal(2, lstAuswahl.Count)
            Assert.Equal("A1-F", lstAuswahl(0).Kuerzel)
            Assert.Same(cbxFragen1.SelectedItem, lstAuswahl(1))
            Assert.Equal(0, Combo(objEditor, "Fragen", "A", 3).Items.Count)
        Finally
            objEditor.FindForm().Close()
        End Try
    End Sub

    <Fact>
    Public Sub LeerAsQuestion_TellsTheListenersThatNoQuestionIsShown()
        Dim objEditor = NeuerEditor(Sachgebiete(NeuesSachgebiet("A", 2, 3)))
        Try
            Combo(objEditor, "Lernziele", "A", 0).SelectedIndex = 1
            Dim cbxFragen = Combo(objEditor, "Fragen", "A", 0)
            cbxFragen.SelectedIndex = 2
            Dim lstFragen As New List(Of IFrage)
            Dim intLernziele As Integer = 0
            AddHandler objEditor.SelectedFrageChanged, Sub(f) lstFragen.Add(f)
            AddHandler objEditor.SelectedLernzielChanged, Sub(l) intLernziele += 1

            cbxFragen.SelectedIndex = 0

            Assert.Equal(1, lstFragen.Count)
            Assert.Null(lstFragen(0))
            Assert.Equal(0, intLernziele)
        Finally
            objEditor.FindForm().Close()
        End Try
    End Sub

    <Fact>
    Public Sub AuswahlAlleZufallFK_KeepsTheMultipleChoiceQuotaOfEveryArea()
        Dim lstSachgebiete As New List(Of Sachgebiet)
        For i As Integer = 0 To ZeilenFK.Length - 1
            lstSachgebiete.Add(NeuesSachgebiet(Chr(Asc("A") + i), ZeilenFK(i), 10))
        Next
        Dim objEditor = NeuerEditor(Sachgebiete(lstSachgebiete.ToArray()))
        Try
            Dim intAnzahlM As Integer = objEditor.AuswahlAlleZufallFK()

            Dim lstAuswahl = Liste(objEditor.AuswahlFragen)
            Assert.Equal(ZeilenFK.Sum(), lstAuswahl.Count)
            Assert.Equal(lstAuswahl.Count, lstAuswahl.Distinct().Count())
            Dim Quote = Function(kuerzel As String) lstAuswahl.Where(Function(f) f.Kuerzel.StartsWith(kuerzel) AndAlso f.Typ = "M").Count()
            Dim Erwartet As New Dictionary(Of String, Integer()) From {
                {"A", {2, 2}}, {"B", {3, 3}}, {"C", {0, 2}}, {"D", {3, 3}}, {"E", {2, 3}}, {"F", {3, 3}}, {"G", {1, 1}},
                {"H", {3, 3}}, {"I", {3, 3}}, {"J", {3, 3}}, {"K", {4, 4}}, {"L", {2, 2}}, {"M", {1, 1}}, {"N", {2, 2}}}
            For Each Eintrag In Erwartet
                Assert.InRange(Quote(Eintrag.Key), Eintrag.Value(0), Eintrag.Value(1))
            Next
            Assert.Equal(lstAuswahl.Where(Function(f) f.Typ = "M").Count(), intAnzahlM)
        Finally
            objEditor.FindForm().Close()
        End Try
    End Sub

    <Fact>
    Public Sub AuswahlAlleZufallMA_FillsEveryRowWithItsOwnLearningGoalAndQuestion()
        Dim objEditor = NeuerEditor(Sachgebiete(NeuesSachgebiet("A", 4, 6), NeuesSachgebiet("B", 3, 4)))
        Try
            Dim intAnzahlM As Integer = objEditor.AuswahlAlleZufallMA()

            Dim lstAuswahl = Liste(objEditor.AuswahlFragen)
            Assert.Equal(7, lstAuswahl.Count)
            ' Every learning goal at most once, and each row's question belongs to its row's area.
            Assert.Equal(7, lstAuswahl.Select(Function(f) f.Lernziel).Distinct().Count())
            Assert.Equal(4, lstAuswahl.Take(4).Count(Function(f) f.Kuerzel.StartsWith("A")))
            Assert.Equal(lstAuswahl.Where(Function(f) f.Typ = "M").Count(), intAnzahlM)
        Finally
            objEditor.FindForm().Close()
        End Try
    End Sub

    <Fact>
    Public Sub AuswahlAufheben_ClearsEveryRow()
        Dim objEditor = NeuerEditor(Sachgebiete(NeuesSachgebiet("A", 3, 4)))
        Try
            objEditor.AuswahlAlleZufallMA()
            Assert.Equal(3, objEditor.AuswahlFragen.Count)

            objEditor.AuswahlAufheben()

            Assert.Equal(0, objEditor.AuswahlFragen.Count)
            Assert.Equal(-1, Combo(objEditor, "Lernziele", "A", 0).SelectedIndex)
            Assert.Equal(0, Combo(objEditor, "Fragen", "A", 0).Items.Count)
        Finally
            objEditor.FindForm().Close()
        End Try
    End Sub

End Class
