' Loads appointments from several sources into EntriesGrid for the date range in the two date
' pickers. RefreshAppointments checks the pickers, clears the grid and calls one loader for each
' checked category. Each loader removes the rows of its own category, has a clsTermine for the
' range fill a dictionary through TermineHolen, and adds one row per entry in a fixed nine-column
' layout: key, start, end, category, image, content, status, assigned, kind. Column 3 holds the
' category text that RemoveRowsWithCategory matches. The grid is sorted and the summary refreshed
' only after every loader has run.
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports lorreVel.clsJVData
Imports lorreVel.clsJvErr
Partial Public Class frmTermine
    Inherits Form

    ''' <summary>
    ''' Rebuilds the whole grid from the current picker and checkbox state. The steps run in order:
    ''' tooltip, range check, filter check, valid-date check, then loading. Each check can end the
    ''' method before the grid is cleared, so the old rows stay on screen.
    ''' </summary>
    Private Sub RefreshAppointments()

        ' The title tooltip depends on whether the start date equals a fixed date. That date is
        ' parsed from a resource string using a culture whose name is also looked up from
        ' resources, so the parse does not depend on the user's regional settings.
        If StartDate.Datum.Value <> Date.Parse(ResourceStrings.LookupString(484495), New System.Globalization.CultureInfo(ResourceStrings.LookupString(196474))) Then
            ToolTipHelp.SetToolTip(TitleLabel, ResourceStrings.LookupString(491326))
        Else
            ToolTipHelp.SetToolTip(TitleLabel, ResourceStrings.LookupString(484596))
        End If

        '' Nur wenn von nicht größer als bis sein kann
        If Not StartDate.Datum.Format = DateTimePickerFormat.Custom And Not EndDate.Datum.Format = DateTimePickerFormat.Custom Then
            ' This compares dates only, so times on the pickers are ignored. For example, a start
            ' on the 10th and an end on the 5th shows the message and stops. A start and end on
            ' the same day passes.
            If StartDate.Datum.Value.Date > EndDate.Datum.Value.Date Then
                MsgBox(ResourceStrings.LookupString(484586), MsgBoxStyle.Information, ResourceStrings.LookupString(484399))
                Exit Sub
            End If
        End If

        ' While a filter is active the grid is not rebuilt, so the filtered view stays as it is.
        If _filterActive = True Then
            Exit Sub
        End If

        '' Nur wenn Daten mit gültigem Datum vorhanden sind
        If StartDate.Datum.Format = DateTimePickerFormat.Custom Then
            ' A start picker in Custom format counts as having no valid date, so nothing is
            ' loaded.
            Exit Sub
        End If

        Dim dtBis As Date
        ' An end picker in Custom format means there is no real end date. A value looked up from
        ' the resource table then serves as the upper bound and is converted to Date by
        ' assignment.
        If EndDate.Datum.Format = DateTimePickerFormat.Custom Then
            dtBis = ResourceStrings.LookupString(485326)
        Else
            dtBis = EndDate.Datum.Value.Date
        End If

        '' ganze Grid leeren
        EntriesGrid.Visible = False
        ' The grid is hidden while it is emptied and refilled, and it is shown again only after
        ' sorting.
        EntriesGrid.Rows.Clear()

        ' Every loader gets the start date without its time part and the same upper bound. Loaders
        ' that run one after another append rows, and SortGrid orders them at the end.
        If UrgentCheck.Checked = True Then AddEquipmentAppointments(StartDate.Datum.Value.Date, dtBis)
        If PsaCheckBox.Checked = True Then AddPersonalSafetyAppointments(StartDate.Datum.Value.Date, dtBis)
        If DocumentationCheckBox.Checked = True Then LoadDocumentAppointments(StartDate.Datum.Value.Date, dtBis)
        If DoneCheck.Checked = True Then AddTrainingAppointments(StartDate.Datum.Value.Date, dtBis)
        If InstructionCheckBox.Checked = True Then AddInstructionAppointments(StartDate.Datum.Value.Date, dtBis)

        ' One loader serves two checkboxes. True fetches TerminArt.Baustelle and removes that
        ' category's rows, while False does the same for TerminArt.Objekt.
        If PrivateCheck.Checked = True Then AddSiteAppointments(StartDate.Datum.Value.Date, dtBis, True)
        If ReminderCheck.Checked = True Then AddSiteAppointments(StartDate.Datum.Value.Date, dtBis, False)
        If Classic20CheckBox.Checked = True Then AddSigeClassicAppointments(StartDate.Datum.Value.Date, dtBis)          '' SigeClassic20 holen
        If RepeatCheck.Checked = True Then AddQualificationAppointments(StartDate.Datum.Value.Date, dtBis)
        If UnverifiedProofCheckBox.Checked = True Then AddInstructionProofAppointments(StartDate.Datum.Value.Date, dtBis)   '' Unt. Nachweis holen

        ' Both medical checkboxes share one loader, and only the third argument differs: 1 for the
        ' work-medical box and 0 for the aptitude box.
        If WorkMedicalCheckBox.Checked = True Then LoadAppointmentsByKind(StartDate.Datum.Value.Date, dtBis, 1)
        If AptitudeCheckBox.Checked = True Then LoadAppointmentsByKind(StartDate.Datum.Value.Date, dtBis, 0)
        ' Sorting runs once, after all categories are in, so rows from different sources mix by
        ' the grid's sort order and not by loading order.
        SortGrid()
        EntriesGrid.Update()
        EntriesGrid.Visible = True

        ' The summary is computed after the grid is complete and visible, so it reflects exactly
        ' the rows loaded above.
        UpdateSummary()

    End Sub

    ''' <summary>
    ''' Shortens a separated string to its first two parts only when it has exactly three parts.
    ''' With separator "|", "a|b|c" becomes "a|b". "a|b" and "a|b|c|d" come back unchanged because
    ''' UBound is 1 or 3, not 2.
    ''' </summary>
    Private Function TrimToTwoSegments(ByVal s2 As String) As String
        Dim s1 As String() = Split(s2, ResourceStrings.LookupString(44738))
        If UBound(s1) = 2 Then
            ReDim Preserve s1(1)
            Return Join(s1, ResourceStrings.LookupString(44738))
        End If
        Return s2
    End Function

    ''' <summary>
    ''' bIstArbeiter picks both the category whose rows are removed first and the TerminArt passed
    ''' to TermineHolen. Removing first keeps repeated refreshes from showing duplicates of that
    ''' category.
    ''' </summary>
    Private Sub AddSiteAppointments(ByVal dtVon As Date, ByVal dtBis As Date, ByVal bIstArbeiter As Boolean)
        Try
            If bIstArbeiter Then
                RemoveRowsWithCategory(ResourceStrings.LookupString(78720))
            Else
                RemoveRowsWithCategory(ResourceStrings.LookupString(78810))
            End If

            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            ' The dictionary starts as Nothing and is passed to TermineHolen. The loop below then
            ' walks whatever it holds.
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            '' mit Foto
            If WeekRadio.Checked Then
                If bIstArbeiter Then
                    ter.TermineHolen(TerminArt.Baustelle, Terminliste, False, True, False)
                Else
                    ter.TermineHolen(TerminArt.Objekt, Terminliste, False, True, False)
                End If
            Else
                If bIstArbeiter Then
                    ter.TermineHolen(TerminArt.Baustelle, Terminliste, False, False, False)
                Else
                    ter.TermineHolen(TerminArt.Objekt, Terminliste, False, False, False)
                End If
            End If

            For Each oneTermin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                ' Kategorie, Inhalt and Status are added as strings here through ToString. The
                ' other loaders pass these values as they are.
                EntriesGrid.Rows.Add(oneTermin.Value.Key, oneTermin.Value.Startdatum, oneTermin.Value.Enddatum, oneTermin.Value.Kategorie.ToString, Nothing, oneTermin.Value.Inhalt.ToString, oneTermin.Value.Status.ToString, oneTermin.Value.Zugeordnet, oneTermin.Value.Art)
            Next
        Catch ex As Exception
            ' Errors are reported through jvErr and not rethrown. The cursor reset sits after the
            ' Try block, so it runs on both the normal path and the error path.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only one of the dictionaries is filled by TermineHolen, depending on WeekRadio:
    ''' TerminlisteMit in week mode, Terminliste otherwise. All of them are created empty instead of
    ''' Nothing, so loops over unfilled dictionaries add no rows.
    ''' </summary>
    Private Sub AddSigeClassicAppointments(ByVal dtVon As Date, ByVal dtBis As Date)
        Try
            Dim sKategorie As String = ResourceStrings.LookupString(484368)
            If Classic20CheckBox.Checked = True Then RemoveRowsWithCategory(ResourceStrings.LookupString(75640))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As New Dictionary(Of Integer, InhaltinTermin)
            Dim TerminlisteMit As New Dictionary(Of Integer, InhaltinTermin)
            Dim TerminlisteADV As New Dictionary(Of Integer, InhaltinTermin)
            '' mit Foto
            If WeekRadio.Checked Then
                ' The fourth argument is True here and False in the Else branch. The code's own
                ' comments call it the photo flag.
                If Classic20CheckBox.Checked Then ter.TermineHolen(TerminArt.SigeClassic20, TerminlisteMit, False, True, False)
            Else
                If Classic20CheckBox.Checked Then ter.TermineHolen(TerminArt.SigeClassic20, Terminliste, False, False, False)
            End If

            For Each oneTermin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                EntriesGrid.Rows.Add(oneTermin.Value.Key, oneTermin.Value.Startdatum, oneTermin.Value.Enddatum, oneTermin.Value.Kategorie, Nothing, oneTermin.Value.Inhalt, oneTermin.Value.Status, oneTermin.Value.Zugeordnet, oneTermin.Value.Art)
            Next

            For Each oneTermin As KeyValuePair(Of Integer, InhaltinTermin) In TerminlisteMit
                EntriesGrid.Rows.Add(oneTermin.Value.Key, oneTermin.Value.Startdatum, oneTermin.Value.Enddatum, oneTermin.Value.Kategorie, Nothing, oneTermin.Value.Inhalt, oneTermin.Value.Status, oneTermin.Value.Zugeordnet, oneTermin.Value.Art)
            Next

            For Each oneTermin As KeyValuePair(Of Integer, InhaltinTermin) In TerminlisteADV
                EntriesGrid.Rows.Add(oneTermin.Value.Key, oneTermin.Value.Startdatum, oneTermin.Value.Enddatum, oneTermin.Value.Kategorie, Nothing, oneTermin.Value.Inhalt, oneTermin.Value.Status, oneTermin.Value.Zugeordnet, oneTermin.Value.Art)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes every grid row whose column 3 text equals frmtext, in two passes. Rows are collected
    ''' first and removed afterwards, because removing by index inside the first loop would shift
    ''' later rows down and skip some of them.
    ''' </summary>
    Private Sub RemoveRowsWithCategory(ByVal frmtext As String)
        With Me
            Dim ptr = Cursors.WaitCursor
            .Cursor = ptr
            Try
                With EntriesGrid
                    .Visible = False
                    Dim toremove As New List(Of DataGridViewRow)
                    For i As Integer = 0 To EntriesGrid.Rows.Count - 1
                        ' Shared Equals compares the cell's object with the string. An empty cell
                        ' (Nothing) or a non-string value does not match.
                        If Equals(EntriesGrid.Rows(i).Cells(3).Value, frmtext) Then
                            toremove.Add(EntriesGrid.Rows(i))
                        End If
                    Next

                    For Each row As DataGridViewRow In toremove
                        EntriesGrid.Rows.Remove(row)
                    Next

                End With
            Catch ex As Exception
                jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try

            ' The grid ends up visible and the cursor at Default whatever their state was when the
            ' method was called, including after an error caught above.
            EntriesGrid.Visible = True
            ptr = Cursors.Default
            .Cursor = ptr
        End With
    End Sub

    ''' <summary>
    ''' The third argument of TermineHolen is ArchivedCheck and the fourth is the photo flag. Their
    ''' use depends on the mode. When CaseModeAm equals the looked-up value, WeekRadio sets the
    ''' photo flag and the third argument is always False. In any other mode the photo flag is
    ''' always True and ArchivedCheck decides the third argument.
    ''' </summary>
    Private Sub AddEquipmentAppointments(ByVal dtVon As Date, ByVal dtBis As Date)
        Try
            RemoveRowsWithCategory(ResourceStrings.LookupString(3309))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            ''_____Einweisung
            If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then
                If WeekRadio.Checked Then        '' Arbeitsmittel mit Foto
                    ter.TermineHolen(TerminArt.Arbeitsmittel, Terminliste, False, True, False)
                Else                        '' Arbeitsmittel ohne Foto
                    ter.TermineHolen(TerminArt.Arbeitsmittel, Terminliste, False, False, False)
                End If

            Else
                If ArchivedCheck.Checked Then
                    ter.TermineHolen(TerminArt.Arbeitsmittel, Terminliste, True, True, False)
                Else
                    ter.TermineHolen(TerminArt.Arbeitsmittel, Terminliste, False, True, False)
                End If
            End If

            For Each oneTermin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                EntriesGrid.Rows.Add(oneTermin.Value.Key, oneTermin.Value.Startdatum, oneTermin.Value.Enddatum, oneTermin.Value.Kategorie, Nothing, oneTermin.Value.Inhalt, oneTermin.Value.Status, oneTermin.Value.Zugeordnet, oneTermin.Value.Art)
            Next

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same two-mode pattern as the equipment loader, but CaseModePsa decides the mode and the
    ''' entries are TerminArt.PersSicherArb. The start and end times taken around the work are local
    ''' to this method.
    ''' </summary>
    Private Sub AddPersonalSafetyAppointments(ByVal dtVon As Date, ByVal dtBis As Date) '' Arbeiter Pers. Sicherheit
        Dim dtStart As Date = Date.Now
        Try
            RemoveRowsWithCategory(ResourceStrings.LookupString(14166))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
                '' mit Foto
                If WeekRadio.Checked Then
                    ter.TermineHolen(TerminArt.PersSicherArb, Terminliste, False, True, False)
                Else
                    ter.TermineHolen(TerminArt.PersSicherArb, Terminliste, False, False, False)
                End If

            Else
                If ArchivedCheck.Checked Then
                    ter.TermineHolen(TerminArt.PersSicherArb, Terminliste, True, True, False)
                Else
                    ter.TermineHolen(TerminArt.PersSicherArb, Terminliste, False, True, False)
                End If

            End If

            For Each oneTermin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                EntriesGrid.Rows.Add(oneTermin.Value.Key, oneTermin.Value.Startdatum, oneTermin.Value.Enddatum, oneTermin.Value.Kategorie, Nothing, oneTermin.Value.Inhalt, oneTermin.Value.Status, oneTermin.Value.Zugeordnet, oneTermin.Value.Art)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
        Dim dtEnde As Date = Date.Now
    End Sub

    ''' <summary>
    ''' Fills the caller's array Daten in place by position: 0 key, 1 date as short date string or
    ''' empty, 2 empty, 3 category, 5 text, 6 status text. Index 4 is left unchanged. Daten needs at
    ''' least seven elements. The method also removes this category's rows from the grid before
    ''' filling.
    ''' </summary>
    Private Sub FillRowFromDataRow(ByVal drTermin As DataRow, ByVal Daten() As Object)
        Dim sKategorie As String = ResourceStrings.LookupString(3309)
        Dim sDatumGanz As String = ResourceStrings.LookupString(77981)
        RemoveRowsWithCategory(ResourceStrings.LookupString(3309))

        Dim dtDatum As Date
        Dim sDatum As String
        If drTermin(ResourceStrings.LookupString(77992)) Is DBNull.Value Then
            sDatum = ""
        Else
            dtDatum = CDate(drTermin(ResourceStrings.LookupString(484367)))
            sDatum = dtDatum.ToShortDateString
        End If
        Daten(0) = drTermin(ResourceStrings.LookupString(1092))
        Daten(1) = sDatum
        Daten(2) = ""
        Daten(3) = sKategorie
        ' When the second text column is not DBNull, column 5 shows both texts joined by a
        ' separator from the resource table. Otherwise it shows the first text alone.
        If Not drTermin(ResourceStrings.LookupString(79364)) Is DBNull.Value Then
            Daten(5) = drTermin(ResourceStrings.LookupString(77981)).ToString & ResourceStrings.LookupString(484468) & drTermin(ResourceStrings.LookupString(79364)).ToString
        Else
            Daten(5) = drTermin(ResourceStrings.LookupString(77981))
        End If

        ' A DBNull status and any numeric value other than 1 give the same text. For example, 1
        ' gives the first text, while 0 or 2 give the second. A non-numeric value makes CInt
        ' throw, and the exception is passed to the caller.
        If Not drTermin(ResourceStrings.LookupString(79443)) Is DBNull.Value Then
            If CInt(drTermin(ResourceStrings.LookupString(79443)).ToString) = 1 Then
                Daten(6) = ResourceStrings.LookupString(79428)
            Else
                Daten(6) = ResourceStrings.LookupString(79436)
            End If
        Else
            Daten(6) = ResourceStrings.LookupString(79436)
        End If

    End Sub

    ''' <summary>
    ''' Builds the same positional array as FillRowFromDataRow, but with its own category and key
    ''' column. Unlike that method, it does not touch the grid.
    ''' </summary>
    Private Sub FillRowFromRecord(ByVal drTermin As DataRow, ByVal Daten() As Object)
        Dim sKategorie As String = ResourceStrings.LookupString(14166)
        Dim sZugeordnet As String = ResourceStrings.LookupString(78865)
        Dim sDatum As String
        If drTermin(ResourceStrings.LookupString(77992)) Is DBNull.Value Then
            sDatum = ""
        Else
            sDatum = CDate(drTermin(ResourceStrings.LookupString(484367))).ToShortDateString
        End If
        Daten(0) = drTermin(ResourceStrings.LookupString(49557))
        Daten(1) = sDatum
        Daten(2) = ""
        Daten(3) = sKategorie
        If Not drTermin(ResourceStrings.LookupString(79364)) Is DBNull.Value Then
            Daten(5) = drTermin(ResourceStrings.LookupString(78865)).ToString & ResourceStrings.LookupString(484468) & drTermin(ResourceStrings.LookupString(79364)).ToString
        Else
            Daten(5) = drTermin(ResourceStrings.LookupString(78865)).ToString
        End If

        If Not drTermin(ResourceStrings.LookupString(79443)) Is DBNull.Value Then
            If CInt(drTermin(ResourceStrings.LookupString(79443)).ToString) = 1 Then
                Daten(6) = ResourceStrings.LookupString(79428)
            Else
                Daten(6) = ResourceStrings.LookupString(79436)
            End If
        Else
            Daten(6) = ResourceStrings.LookupString(79436)
        End If

    End Sub

    ''' <summary>
    ''' bMitBild follows WeekRadio and is passed as the photo flag, while ArchivedCheck decides the
    ''' third argument. This works the same whatever the database mode is.
    ''' </summary>
    Private Sub AddQualificationAppointments(ByVal dtVon As Date, ByVal dtBis As Date)
        Try
            RemoveRowsWithCategory(ResourceStrings.LookupString(12573))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            Dim bMitBild As Boolean
            If WeekRadio.Checked Then bMitBild = True Else bMitBild = False
            If ArchivedCheck.Checked Then
                ter.TermineHolen(TerminArt.Qualifikation, Terminliste, True, bMitBild, False)
            Else
                ter.TermineHolen(TerminArt.Qualifikation, Terminliste, False, bMitBild, False)
            End If

            For Each termin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                ' The image column holds the vwf resource image only for entries whose own
                ' bMitBild is True. It stays empty for the others, even in week mode.
                EntriesGrid.Rows.Add(termin.Value.Key, termin.Value.Startdatum, termin.Value.Enddatum, termin.Value.Kategorie, If(termin.Value.bMitBild, My.Resources.vwf, Nothing), termin.Value.Inhalt, termin.Value.Status, termin.Value.Zugeordnet, termin.Value.Art)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same pattern as the qualification loader, applied to TerminArt.UnterwNachweis entries.
    ''' </summary>
    Private Sub AddInstructionProofAppointments(ByVal dtVon As Date, ByVal dtBis As Date)
        Try
            RemoveRowsWithCategory(ResourceStrings.LookupString(12655))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            Dim bMitBild As Boolean
            If WeekRadio.Checked Then bMitBild = True Else bMitBild = False
            If ArchivedCheck.Checked Then
                ter.TermineHolen(TerminArt.UnterwNachweis, Terminliste, True, bMitBild, False)
            Else
                ter.TermineHolen(TerminArt.UnterwNachweis, Terminliste, False, bMitBild, False)
            End If

            For Each termin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                EntriesGrid.Rows.Add(termin.Value.Key, termin.Value.Startdatum, termin.Value.Enddatum, termin.Value.Kategorie, If(termin.Value.bMitBild, My.Resources.vwf, Nothing), termin.Value.Inhalt, termin.Value.Status, termin.Value.Zugeordnet, termin.Value.Art)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Adds only entries whose IstAktiv is True. A start or end date that falls on the day of
    ''' Date.MaxValue is treated as having no date and shown as an empty cell.
    ''' </summary>
    Private Sub AddTrainingAppointments(ByVal dtVon As Date, ByVal dtBis As Date)
        Try
            RemoveRowsWithCategory(ResourceStrings.LookupString(80083))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            If WeekRadio.Checked Then    '' mit Foto
                ter.TermineHolen(TerminArt.Schulung, Terminliste, False, True, False)
            Else
                ter.TermineHolen(TerminArt.Schulung, Terminliste, False, False, False)
            End If
            For Each SchuTermin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                If SchuTermin.Value.IstAktiv = True Then
                    Dim Daten(8) As Object                          ' ListenZeile
                    Daten(0) = SchuTermin.Value.Key
                    Daten(1) = SchuTermin.Value.Startdatum
                    ' The check compares short date strings, so only the day counts. An end value
                    ' on the last day of Date.MaxValue at any time of day still shows as empty.
                    ' CDate lets the value be either a Date or a date string.
                    If CDate(SchuTermin.Value.Startdatum).ToShortDateString = Date.MaxValue.ToShortDateString Then
                        Daten(1) = ""
                    Else
                        Daten(1) = SchuTermin.Value.Startdatum
                    End If
                    If CDate(SchuTermin.Value.Enddatum).ToShortDateString = Date.MaxValue.ToShortDateString.ToString Then
                        Daten(2) = ""
                    Else
                        Daten(2) = SchuTermin.Value.Enddatum
                    End If
                    Daten(3) = SchuTermin.Value.Kategorie
                    Daten(4) = Nothing
                    Daten(5) = SchuTermin.Value.Inhalt
                    Daten(6) = SchuTermin.Value.Status
                    Daten(7) = SchuTermin.Value.Zugeordnet
                    Daten(8) = SchuTermin.Value.Art
                    ' The array has nine slots, numbered 0 to 8, matching the nine grid columns in
                    ' the order used by the other loaders.
                    EntriesGrid.Rows.Add(Daten)
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same as the training loader, but there is no IstAktiv check, so every returned instruction
    ''' entry gets a row.
    ''' </summary>
    Private Sub AddInstructionAppointments(ByVal dtVon As Date, ByVal dtBis As Date)
        Try
            RemoveRowsWithCategory(ResourceStrings.LookupString(80151))
            Cursor = Cursors.WaitCursor
            Dim ter As New clsTermine(dtVon, dtBis)
            Dim Terminliste As Dictionary(Of Integer, InhaltinTermin) = Nothing
            If WeekRadio.Checked Then
                ter.TermineHolen(TerminArt.Unterweisung, Terminliste, False, True, False)  '' Unterweisung mit Bild holen
            Else
                ter.TermineHolen(TerminArt.Unterweisung, Terminliste, False, False, False) '' Unterweisung ohne Bild holen
            End If

            For Each UnterTermin As KeyValuePair(Of Integer, InhaltinTermin) In Terminliste
                Dim Daten(8) As Object                          ' ListenZeile
                Daten(0) = UnterTermin.Value.Key
                ' A day equal to Date.MaxValue counts as having no date and gives an empty cell,
                ' the same rule as in the training loader.
                If CDate(UnterTermin.Value.Startdatum).ToShortDateString = Date.MaxValue.ToShortDateString Then
                    Daten(1) = ""
                Else
                    Daten(1) = UnterTermin.Value.Startdatum
                End If
                If CDate(UnterTermin.Value.Enddatum).ToShortDateString = Date.MaxValue.ToShortDateString.ToString Then
                    Daten(2) = ""
                Else
                    Daten(2) = UnterTermin.Value.Enddatum
                End If

                Daten(3) = UnterTermin.Value.Kategorie
                Daten(4) = Nothing
                Daten(5) = UnterTermin.Value.Inhalt
                Daten(6) = UnterTermin.Value.Status
                Daten(7) = UnterTermin.Value.Zugeordnet
                Daten(8) = UnterTermin.Value.Art
                EntriesGrid.Rows.Add(Daten)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Cursor = Cursors.Default

    End Sub

End Class
