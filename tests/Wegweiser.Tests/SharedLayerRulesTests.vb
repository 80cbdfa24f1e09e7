Imports System.IO
Imports Wegweiser

''' <summary>
''' Rules of 002's shared layer that run without a database: the encryption of texts and data
''' files (clsVerschl), the date rules of the safety plans (clsSigePlanTools), the record-lock
''' decisions as the windows read them (DatabaseMaintenance.AcquireRecordLock), the rights gate of
''' the appointment collection (clsTermine) and the path splits the data-file upgrade names its
''' files by (AppGlobals).
''' </summary>
Public Class SharedLayerRulesTests

    <Theory>
    <InlineData(1, "Kennwort äöü 123")>
    <InlineData(2, "Kennwort äöü 123")>
    Public Sub Text_encryption_gives_back_the_text_with_the_same_key(verfahren As Integer, text As String)
        Dim saved As String = Wegweiser.My.Settings.gUnserHashWort
        Wegweiser.My.Settings.gUnserHashWort = "Schluessel11"
        Try
            Dim verschluesselt As String
            Dim entschluesselt As String
            If verfahren = 1 Then
                verschluesselt = clsVerschl.TextVerschluesseln(text)
                entschluesselt = clsVerschl.TextEntschluesseln(verschluesselt)
            Else
                verschluesselt = clsVerschl.textVerschluesseln2(text)
                entschluesselt = clsVerschl.textEntschluesseln2(verschluesselt)
            End If
            Assert.NotEqual(text, verschluesselt)
            Assert.NotEqual("", verschluesselt)
            Assert.Equal(text, entschluesselt)
        Finally
            Wegweiser.My.Settings.gUnserHashWort = saved
        End Try
    End Sub

    <Fact>
    Public Sub File_encryption_hides_the_head_behind_the_marker_and_keeps_every_byte()
        Dim saved As Boolean = DatabaseUpdater.IsUnencrypted
        DatabaseUpdater.IsUnencrypted = False
        Dim ordner As String = Path.Combine(Path.GetTempPath(), "Verschl_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(ordner)
        Try
            Dim datei As String = Path.Combine(ordner, "Firma.fdb")
            Dim original(2999) As Byte
            For i As Integer = 0 To original.Length - 1
                original(i) = CByte(i Mod 251)
            Next
            File.WriteAllBytes(datei, original)

            clsVerschl.Verschluesseln(datei, False)

            Dim inri As Integer = clsVerschl.Wandelstring.Length
            Dim marke() As Byte = clsVerschl.TextStringToByteArray(clsVerschl.Wandelstring)
            Dim erwartet As New List(Of Byte)
            erwartet.AddRange(marke.Take(inri))
            erwartet.AddRange(original.Skip(inri).Take(2000 - inri))
            erwartet.AddRange(original.Take(inri))
            erwartet.AddRange(original.Skip(2000))
            Assert.Equal(erwartet.ToArray(), File.ReadAllBytes(datei))
            ' The working copies next to the file are gone.
            Assert.Equal({"Firma.fdb"}, Directory.GetFiles(ordner).Select(Function(f) Path.GetFileName(f)).ToArray())
        Finally
            DatabaseUpdater.IsUnencrypted = saved
            Directory.Delete(ordner, True)
        End Try
    End Sub

    ''' <summary>
    ''' ISO calendar weeks as the construction schedule and the Excel export label them (the
    ''' callers read the week after the four-digit year). The week text of week 1 of the next year
    ''' comes from the resources, so there only the year is compared.
    ''' </summary>
    <Theory>
    <InlineData(2021, 1, 20, "2021", 3)>
    <InlineData(2020, 12, 28, "2020", 53)>
    <InlineData(2021, 1, 1, "2020", 53)>
    <InlineData(2022, 1, 2, "2021", 52)>
    <InlineData(2024, 12, 31, "2025", 0)>
    Public Sub Calendar_week_follows_DIN_1355(jahr As Integer, monat As Integer, tag As Integer, kwJahr As String, woche As Integer)
        Dim kw As String = clsSigePlanTools.DatumInKW_DIN(New Date(jahr, monat, tag, 15, 30, 0))
        Assert.Equal(kwJahr, kw.Substring(0, 4))
        If woche > 0 Then Assert.Equal(woche, CInt(Mid(kw, 5)))
    End Sub

    <Theory>
    <InlineData("2024-01-01T00:00", "2024-01-03T12:00", 2, 0)>
    <InlineData("2024-01-01T00:00", "2024-01-03T18:00", 3, 0)>
    <InlineData("2024-01-01T00:00", "2024-01-12T00:00", 11, 2)>
    <InlineData("2024-01-11T00:00", "2024-01-01T00:00", -10, -1)>
    Public Sub Day_and_week_differences_are_rounded(von As String, bis As String, tage As Integer, wochen As Integer)
        Dim dVon As Date = Date.Parse(von, Globalization.CultureInfo.InvariantCulture)
        Dim dBis As Date = Date.Parse(bis, Globalization.CultureInfo.InvariantCulture)
        Assert.Equal(tage, clsSigePlanTools.DatumDifferenzTage(dVon, dBis))
        Assert.Equal(wochen, clsSigePlanTools.DatumDifferenzWochen(dVon, dBis))
    End Sub

    ''' <summary>
    ''' Before a database is resolved every record opens editable; after that a right below 2 opens
    ''' it read-only without touching the lock. Each window reads the answer under its own name
    ''' (frmAushang NurAnzeige/Bearbeiten, frmBaustelle RO, frmArbeitsmittelpruefung vbe_*, ...) or
    ''' compares it with 2 (frmMblCld, frmMblVorgang, frmNachunternehmer).
    ''' </summary>
    <Theory>
    <InlineData(False, 0, 2, "Editable|Bearbeiten|vbe_ReadWrite|ReadWrite|Ja|Edit|AmpelGruen")>
    <InlineData(True, 1, 1, "ViewOnly|NurAnzeige|RO|vbe_ReadOnly|Ansehen|Ansicht|AmpelRot|ReadOnly|Nurlesen|LockedByOther|LeseSchutzZus|Geladen|neue_id|vbabort|Schreiben|OK")>
    Public Sub Record_lock_decision_reaches_every_window_under_its_name(resolved As Boolean, recht As Integer, stufe As Integer, namen As String)
        Dim saved As Boolean = DatabaseUpdater.AlreadyResolved
        DatabaseUpdater.AlreadyResolved = resolved
        Try
            Dim ergebnis As DatabaseMaintenance.LockResult = DatabaseMaintenance.AcquireRecordLock("tblBaustelle", "ID", 7, "Baustelle", recht, True)
            Assert.Equal(stufe, CInt(ergebnis))
            For Each name As String In namen.Split("|"c)
                Assert.Equal(CType([Enum].Parse(GetType(DatabaseMaintenance.LockResult), name), DatabaseMaintenance.LockResult), ergebnis)
            Next
        Finally
            DatabaseUpdater.AlreadyResolved = saved
        End Try
    End Sub

    <Fact>
    Public Sub Appointments_of_a_category_without_the_right_come_back_empty()
        Dim savedResolved As Boolean = DatabaseUpdater.AlreadyResolved
        Dim savedFdb = AppGlobals.FDB
        DatabaseUpdater.AlreadyResolved = True
        AppGlobals.FDB = Nothing
        Try
            Dim termine As New clsTermine(New Date(2024, 1, 1), New Date(2024, 12, 31))
            Dim liste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            termine.TermineHolen(TerminArt.Arbeitsmittel, liste, False, True)
            Assert.NotNull(liste)
            Assert.Empty(liste)

            liste.Add(5, New InhaltinTermin With {.Key = 5, .Art = TerminArt.Arbeitsmittel})
            termine.TermineHolen(TerminArt.Schulung, liste, False, True)
            Assert.Empty(liste)
        Finally
            AppGlobals.FDB = savedFdb
            DatabaseUpdater.AlreadyResolved = savedResolved
        End Try
    End Sub

    ''' <summary>
    ''' An empty part comes back as Nothing (VB's Join of no parts), which the callers read as "".
    ''' </summary>
    <Theory>
    <InlineData("C:\Daten\Firma.v14.fdb", "Firma.v14.fdb", "C:\Daten", "Firma.v14", "fdb")>
    <InlineData("Firma", "Firma", "", "", "Firma")>
    Public Sub Data_file_path_splits_into_folder_name_and_extension(pfad As String, letzter As String, ordner As String, ohneEndung As String, endung As String)
        Assert.Equal(letzter, AppGlobals.GetLastSegment(pfad) & "")
        Assert.Equal(ordner, AppGlobals.DropLastSegment(pfad) & "")
        Assert.Equal(ohneEndung, AppGlobals.DropLastSubSegment(pfad) & "")
        Assert.Equal(endung, AppGlobals.GetLastSubSegment(pfad) & "")
    End Sub

    ' --- enums written from their callers, read through the code that reads them ----------------

    ''' <summary>
    ''' Answers the delete question (frmLoeschAbfrage) with the cancel button and closes every other
    ''' modal window that comes up meanwhile.
    ''' </summary>
    Private NotInheritable Class CancelAnswerer
        Inherits ModalTimer
        Public Answered As Integer
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If TypeOf frm Is frmLoeschAbfrage AndAlso frm.Visible Then
                    Answered += 1
                    CType(frm, frmLoeschAbfrage).BtnCancel.PerformClick()
                ElseIf frm.Modal Then
                    frm.Close()
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Deleting several rows asks how (frmLoeschAbfrage sets Alle, Einzeln or Abbrechen);
    ''' DeleteSelectedRows reads the answer as LoOhneAbfrage, LoMitAbfrage or LoNicht. Cancelling
    ''' keeps every row and takes the selection away, whatever the tab's question reads.
    ''' </summary>
    <Theory>
    <InlineData(CInt(AppGlobals.SelectedTabNames.Schulungen))>
    <InlineData(CInt(AppGlobals.SelectedTabNames.AMVUntersuchung))>
    Public Sub Cancelling_the_delete_question_keeps_the_rows_and_clears_the_selection(reiter As Integer)
        Dim savedTab = PrintHelpers.CurrentTab
        PrintHelpers.CurrentTab = CType(reiter, AppGlobals.SelectedTabNames)
        SetStartScale()
        Try
            Using answerer As New CancelAnswerer, host As New Form, grid As New DataGridView
                PlaceBesidePointer(host)
                grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                grid.AllowUserToAddRows = False
                host.Controls.Add(grid)
                grid.Columns.Add("ID", "ID")
                For i As Integer = 1 To 3
                    grid.Rows.Add("Zeile " & i)
                Next
                host.Show()
                grid.ClearSelection()
                grid.Rows(0).Selected = True
                grid.Rows(2).Selected = True

                DatabaseMaintenance.DeleteSelectedRows(grid, True)

                Assert.Equal(1, answerer.Answered)
                Assert.Equal(3, grid.Rows.Count)
                Assert.Equal(0, grid.SelectedRows.Count)
            End Using
        Finally
            PrintHelpers.CurrentTab = savedTab
        End Try
    End Sub

End Class
