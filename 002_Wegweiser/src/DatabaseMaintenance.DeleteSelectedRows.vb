' Deletes the rows selected in a DataGridView, or marks them as removed, and branches on the tab
' held in PrintHelpers.CurrentTab. When several rows are selected, a frmLoeschAbfrage dialog first
' returns an enumLöschAuswahl choice: cancel, act without asking, or ask for each row. A single
' row always takes the ask-per-row path. Most tabs call GetLockOwnerName for each row, collect the
' locked IDs and owner names in Einträge, and report them; they then hand the tab's looked-up
' table and column names and Einträge to the seven-argument DeleteSelectedRows overload. Other
' tabs act directly through DBDaten commands, ValidateAndUpdate or DataTable edits, and employees
' are marked as left with a date instead of being deleted.
#Region "Imports"
Imports lorreVel

#End Region


Partial Module DatabaseMaintenance

    ''' <summary>
    ''' e is the grid whose SelectedRows are processed. g only matters on the act-without-asking
    ''' path: when True the wait cursor goes on frmUeber, otherwise on frmMain. Every cell is read
    ''' by a column name looked up through ResourceStrings, so the grid of each tab must carry those
    ''' columns, or the Cells lookup throws. Only exceptions raised inside the Try below reach
    ''' clsJvErr; those from the multi-row dialog setup before it propagate to the caller.
    ''' </summary>
    Public Sub DeleteSelectedRows(e As DataGridView, g As Boolean)

        Dim lRowsIndex As Integer
        ' True when more than one row is selected. Only then is the choice dialog shown and erg
        ' taken from it.
        Dim blnMehrfach As Boolean = False
        Dim intAnzahl As Integer
        ' Counts the selected PSA rows whose lookup query returns at least one row; the count goes
        ' into the dialog message.
        Dim intEintraege As Integer
        Dim stra As String = ""
        Dim beme As String = ""
        ' Used only by the DokumenteFirma branch, where the same instance is reloaded for every
        ' selected row.
        Dim daten As New DBDaten(AppGlobals.FDB)
        Dim daten2 As New DBDaten(AppGlobals.FDB)
        Dim strNam As String
        ' Decides the whole flow: LoNicht stops after deselecting, LoOhneAbfrage acts without
        ' per-row questions, and LoMitAbfrage asks or reports per row. Tab branches that test for
        ' neither of the last two values skip their own messages.
        Dim erg As enumLöschAuswahl
        ' Starts as today's date in short-date text. A multi-row dialog replaces it with its
        ' picked date, and each confirmed single employee replaces it with that dialog's date. It
        ' is stored as text in the employee record or appended to the bulk command.
        Dim date1 As String = Now.ToShortDateString

        Dim istKein As String = "" ' Alle Namen die nichts gelöscht werden können
        intEintraege = 0
        ' Maps a record ID to the name GetLockOwnerName returned for it; in the Qualifikationen
        ' branch it also holds an empty name for flagged entries. Dictionary.Add throws
        ' ArgumentException when the same ID is added twice, and the Catch below then reports it.
        Dim Einträge = New Dictionary(Of Integer, String)()
        ' With no selection, only a warning is shown, before any cursor change or dialog.
        If e.SelectedRows.Count = 0 Then
            ShowTabWarning()
            Exit Sub
        ElseIf e.SelectedRows.Count > 1 Then
            blnMehrfach = True
        End If
        ' The wait cursor is set on frmUeber for every non-empty selection, whatever g says.
        frmUeber.Cursor = Cursors.WaitCursor

        ' One DBDaten instance is reused for every PSA count query in the loop below.
        Dim ZList = New DBDaten(AppGlobals.FDB)
        If blnMehrfach Then
            Dim loesch As frmLoeschAbfrage

            ' The enum member name of the current tab serves as the label in the dialog texts for
            ' tabs that have no own wording; PSA and AMVUntersuchung overwrite it.
            stra = [Enum].GetName(GetType(AppGlobals.SelectedTabNames), PrintHelpers.CurrentTab)
            ' Only PSA counts related data up front. For example, with 4 selected PSA rows of
            ' which 2 IDs return rows, the message shows 4 and 2.
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.PSA Then
                stra = ResourceStrings.LookupString(634638)
                beme = ResourceStrings.LookupString(634742)
                For i = 0 To e.SelectedRows.Count - 1

                    ' lRowsIndex is an Integer, so the cell value is converted implicitly. A
                    ' DBNull or non-numeric cell throws here, before the Try.
                    lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(49557)).Value

                    ZList.HoleDaten(ResourceStrings.LookupString(634736) & lRowsIndex.ToString, True, False)
                    If ZList.AnzahlZeilen > 0 Then intEintraege += 1
                Next
            End If
            loesch = New frmLoeschAbfrage
            ' The headline text depends on the tab; every variant embeds the selection count.
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.PSA
                    loesch.LabNachricht.Text = ResourceStrings.LookupString(634715) & e.SelectedRows.Count.ToString & ResourceStrings.LookupString(634701) & stra & ResourceStrings.LookupString(29325) & intEintraege.ToString & ResourceStrings.LookupString(634023)
                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                    loesch.LabNachricht.Text = ResourceStrings.LookupString(295535) & e.SelectedRows.Count.ToString & ResourceStrings.LookupString(634007)
                    ' stra is changed after the AMVUntersuchung headline is built, so only the
                    ' LabAuswahl1 text further down uses the new value.
                    stra = ResourceStrings.LookupString(634079)
                Case Else
                    loesch.LabNachricht.Text = ResourceStrings.LookupString(295535) & e.SelectedRows.Count.ToString & ResourceStrings.LookupString(29325) & stra & ResourceStrings.LookupString(633907)
            End Select
            loesch.Text = ResourceStrings.LookupString(302544)
            ' LabAuswahl1 repeats stra, so it carries the tab-specific label set above.
            loesch.LabAuswahl1.Text = ResourceStrings.LookupString(295498) & stra & ResourceStrings.LookupString(633902)
            loesch.LabAuswahl2.Text = ResourceStrings.LookupString(633866)
            loesch.LabAuswahl3.Text = ResourceStrings.LookupString(633938)
            loesch.LblLDat.Text = ResourceStrings.LookupString(634259)
            loesch.BtnLoeschAlle.Text = ResourceStrings.LookupString(634255)


            ' The date row of the dialog is shown only on the Mitarbeiter tab; other tabs hide its
            ' label, caption and picker.
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter Then
            Else
                loesch.Label4.Visible = False
                loesch.LblLDat.Visible = False
                loesch.JvAusDatum.Visible = False
            End If
            ' The dialog is modal; the chosen action is read from loesch.Result after it closes.
            loesch.ShowDialog()

            ' The picker date is read for every tab, but only the Mitarbeiter act-without-asking
            ' path uses date1 afterwards.
            date1 = loesch.JvAusDatum.Datum.Value.ToShortDateString
            erg = loesch.Result
            ' On LoNicht the selection is cleared and nothing is deleted.
            If erg = enumLöschAuswahl.LoNicht Then
                Dim liste As New List(Of Integer)

                ' The row indexes are collected first because clearing Selected takes a row out of
                ' SelectedRows and shifts the later positions. With three selected rows,
                ' deselecting position 0 would move the old position 1 to 0, and a loop over i
                ' would skip it.
                For i = 0 To e.SelectedRows.Count - 1
                    Dim row As DataGridViewRow = e.SelectedRows(i)
                    Dim index As Integer = row.Index
                    liste.Add(index)
                Next

                For Each index In liste
                    e.Rows(index).Selected = False
                Next

                Exit Sub
            End If
        End If
        ' A single row never passes through the choice dialog, so it is always handled as if each
        ' row should be asked about.
        If Not blnMehrfach Then
            erg = enumLöschAuswahl.LoMitAbfrage
        End If

        ' Only the act-without-asking path switches the cursor by g; the other paths keep the
        ' frmUeber cursor set above.
        If erg = enumLöschAuswahl.LoOhneAbfrage Then
            If g Then
                frmUeber.Cursor = Cursors.WaitCursor
            Else
                frmMain.Cursor = Cursors.WaitCursor
            End If
        End If
        Try
            ' Each Case handles one tab with its own table names, ID columns and label columns,
            ' all looked up through ResourceStrings.
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    ' Employees are checked for locks first, then either marked as left all
                    ' together with one command or handled one at a time through dialogs.
                    stra = ""

                    lRowsIndex = 0
                    For i = 0 To e.SelectedRows.Count - 1

                        ' GetLockOwnerName gets a table name, the ID column name and the row's ID.
                        ' A non-empty result adds the formatted person name to istKein and the ID
                        ' to Einträge, which keeps that employee out of every later step.
                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(14053), e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & FormatPersonName(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value, True) & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & FormatPersonName(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value, True) & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value), strNam)
                        End If
                    Next
                    ' On the act-without-asking path all unlocked employees are marked with one
                    ' combined command built after the optional print and cleanup dialog.
                    If erg = enumLöschAuswahl.LoOhneAbfrage Then

                        ' Executes the combined command at the end of this branch.
                        Dim rsList = New DBDaten(AppGlobals.FDB)
                        ' Inhalt and abue start with the ID of the first selected row that is not
                        ' locked, so the loop that appends the rest starts after it. Example:
                        ' selected IDs 5, 8 and 12 with only 5 locked give 8, then 12, and each
                        ' later ID is preceded by the separator string. The literal 3 and date1 go
                        ' into the prefix ahead of every ID.
                        Dim erste As Integer = 0
                        While erste < e.SelectedRows.Count - 1 AndAlso Einträge.ContainsKey(CInt(e.SelectedRows(erste).Cells(ResourceStrings.LookupString(14053)).Value))
                            erste += 1
                        End While
                        Dim Inhalt = ResourceStrings.LookupString(634366) & 3 & ResourceStrings.LookupString(634334) & date1 & ResourceStrings.LookupString(634316) & e.SelectedRows(erste).Cells(ResourceStrings.LookupString(14053)).Value.ToString
                        Dim abue = ResourceStrings.LookupString(634150) & e.SelectedRows(erste).Cells(ResourceStrings.LookupString(14053)).Value.ToString

                        ' Holen aller Einträge
                        If Einträge.Count = 1 Then
                            istKein = ResourceStrings.LookupString(634126) & istKein & ResourceStrings.LookupString(634210)
                        Else
                            istKein = ResourceStrings.LookupString(627360) & istKein & ResourceStrings.LookupString(627333)
                        End If

                        ' istKein is shown only if at least one employee was locked. The wrapper
                        ' texts above differ for exactly one locked entry versus several.
                        If Einträge.Count > 0 Then
                            MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                        ' When every selected employee is locked, nothing is left to do, so the
                        ' branch stops before any query or dialog.
                        If Einträge.Count = e.SelectedRows.Count Then Exit Sub
                        ' Looks for any unlocked employee for whom the query returns rows. The
                        ' first hit ends the search; intMaarb is only used as a 0 or 1 flag.
                        Dim list = New DBDaten(AppGlobals.FDB)
                        Dim intMaarb As Integer = 0
                        For i = 0 To e.SelectedRows.Count - 1
                            If Einträge.ContainsKey(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)) = False Then
                                list.HoleDaten(ResourceStrings.LookupString(627394) & CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value), True, False)
                                If list.AnzahlZeilen > 0 Then
                                    intMaarb = 1
                                    Exit For
                                End If

                            End If
                        Next

                        ' When such data exists, one frmAmvVorKarteiMaLoeschen dialog covers all
                        ' employees. Any result but OK ends the whole procedure, so no employee is
                        ' printed, cleaned up or marked.
                        If intMaarb > 0 Then
                            Dim kartei = New frmAmvVorKarteiMaLoeschen
                            kartei.Labname.Text = ResourceStrings.LookupString(627216)
                            If kartei.ShowDialog <> DialogResult.OK Then
                                Exit Sub
                            Else
                                If kartei.PrintCheckBox.Checked = True Then
                                    For i = 0 To e.SelectedRows.Count - 1
                                        If Einträge.ContainsKey(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)) = False Then
                                            ' The list is reloaded for each unlocked employee. The
                                            ' value in column 14056 of each returned row is
                                            ' converted to Integer and printed into the chosen
                                            ' directory.
                                            list.HoleDaten(ResourceStrings.LookupString(627394) & CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value), True, False)
                                            For Each dataRow2 As DataRow In list.Tabelle.Rows
                                                Call frmAmvVorKartei.AmvVorKarteidrucken(CInt(dataRow2(ResourceStrings.LookupString(14056)).ToString), True, kartei.DirectoryTextBox.Text)
                                            Next

                                        End If
                                    Next
                                End If
                                ' Cleanup runs in its own loop after all printing has finished.
                                ' Locked employees are skipped, and RemoveRelatedRecords is called
                                ' only when the delete box is checked.
                                For i = 0 To e.SelectedRows.Count - 1
                                    If Einträge.ContainsKey(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)) = False Then
                                        If kartei.DeleteCheckBox.Checked = True Then
                                            Call RemoveRelatedRecords(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                        ' Schleife zum zusammmenbauen des SQL Satz für das Kennzeichnen der Daten als gelöscht
                        For i = erste + 1 To e.SelectedRows.Count - 1

                            ' Locked employees stay out of the combined command. Each appended ID
                            ' is preceded by the separator string.
                            If Einträge.ContainsKey(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)) = False Then
                                Inhalt = Inhalt & ResourceStrings.LookupString(19217) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value.ToString
                                abue = abue & ResourceStrings.LookupString(19217) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value.ToString

                            End If
                        Next
                        ' The closing string ends the ID list of both strings.
                        Inhalt = Inhalt & ResourceStrings.LookupString(54824)
                        abue = abue & ResourceStrings.LookupString(54824)

                        ' One command marks every unlocked selected employee at once. Unlike the
                        ' interactive path, the mark date here is date1 from the multi-row dialog.
                        rsList.pfcSqlCmd(Inhalt, False)

                    Else
                        ' ----- löschen mit Abfrage oder interaktiv (einzeln)

                        For i = 0 To e.SelectedRows.Count - 1
                            ' In the interactive path each employee gets its own dialogs; locked
                            ' ones are reported with their owner name and skipped.
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(627299) & FormatPersonName(lRowsIndex, True) & ResourceStrings.LookupString(627269) & Einträge(lRowsIndex) & ResourceStrings.LookupString(627620), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                                Continue For
                            End If
                            Dim actLoesch As String = ResourceStrings.LookupString(627698)
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(12600)).Value.ToString & ResourceStrings.LookupString(29325) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12576)).Value.ToString
                            Dim frmLoesch = New frmMitarbeiterLoeschEinzeln
                            ' Loads the employee record by ID. The code then reads Rows(0), so it
                            ' relies on the query returning at least one row for this ID.
                            Dim daten5 = New DBDaten(AppGlobals.FDB)
                            daten5.HoleDaten(ResourceStrings.LookupString(627561) & lRowsIndex, True, False)
                            frmLoesch.lblLoeschText.Text = daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                            ' If column 626867 matches one of two looked-up values, a matching
                            ' prefix goes in front of the name in the dialog label. DBNull or any
                            ' other value leaves the label unprefixed.
                            If Not daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(626867)) Is DBNull.Value Then
                                Select Case daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(626867)).ToString
                                    Case ResourceStrings.LookupString(347764)
                                        frmLoesch.lblLoeschText.Text = ResourceStrings.LookupString(370123) & frmLoesch.lblLoeschText.Text
                                    Case ResourceStrings.LookupString(108893)
                                        frmLoesch.lblLoeschText.Text = ResourceStrings.LookupString(370113) & frmLoesch.lblLoeschText.Text
                                End Select
                            End If
                            frmLoesch.lblLoeschText.Text = frmLoesch.lblLoeschText.Text & ResourceStrings.LookupString(626854)
                            Dim l_Param As New DBDaten(AppGlobals.FDB)
                            ' l_Param is loaded with the fixed key 1 and L_Adr with the employee
                            ' ID. Column values from the first row of each are converted to
                            ' Integer for the check below.
                            l_Param.HoleDaten(ResourceStrings.LookupString(626923) & 1, True, False)
                            Dim L_Adr As New DBDaten(AppGlobals.FDB)
                            L_Adr.HoleDaten(ResourceStrings.LookupString(569833) & lRowsIndex, True, False)
                            Dim v_amv As Integer = l_Param.Tabelle.Rows(0)(ResourceStrings.LookupString(343736))
                            Dim v_amvvor As Integer = L_Adr.Tabelle.Rows(0)(ResourceStrings.LookupString(16294))
                            ' Only when both values equal 1 does an extra Yes/No question appear;
                            ' answering No skips this employee before the delete dialog opens.
                            If v_amv = 1 And v_amvvor = 1 Then
                                If MsgBox(ResourceStrings.LookupString(626690), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                                    Continue For
                                End If
                            End If


                            ' NameLabel is hidden so the dialog shows only the name text in lblLoeschText.
                            frmLoesch.NameLabel.Visible = False
                            frmLoesch.lblLoeschText.Visible = True
                            ' Only a Yes result marks the employee; any other result leaves the
                            ' record unchanged and moves on to the next selected row.
                            Dim erg1 = frmLoesch.ShowDialog()
                            If erg1 = DialogResult.Yes Then

                                Dim loesch = New DBDaten(AppGlobals.FDB)


                                ' Hier Loeschen
                                loesch.HoleDaten(ResourceStrings.LookupString(627394) & CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value), True, False)
                                ' When the query returns rows for this employee, the print and
                                ' cleanup dialog opens. Cancelling it ends the whole procedure, so
                                ' this employee and all later selected ones stay unmarked.
                                If loesch.AnzahlZeilen > 0 Then

                                    ' Wenn Mitarbeiter AMV-Vor-kartei bearbeitet werden will dann neues Fnester auf und je nach ankreuzung eine Untersuchung erledigen(Zurückstellung möglich)
                                    ' Soll eine Karte gedruckt werden oder nicht

                                    Dim kartei = New frmAmvVorKarteiMaLoeschen
                                    kartei.Labname.Text = ResourceStrings.LookupString(627046) & FormatPersonName(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value, True)
                                    erg1 = kartei.ShowDialog
                                    If erg1 <> DialogResult.OK Then
                                        Exit Sub
                                    Else
                                        If kartei.PrintCheckBox.Checked = True Then
                                            For Each drow As DataRow In loesch.Tabelle.Rows
                                                Call frmAmvVorKartei.AmvVorKarteidrucken(CInt(drow(ResourceStrings.LookupString(14056)).ToString), True, kartei.DirectoryTextBox.Text)
                                            Next

                                        End If
                                        If kartei.DeleteCheckBox.Checked = True Then
                                            Call RemoveRelatedRecords(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14053)).Value)
                                        End If
                                    End If
                                End If
                                ' The date from this employee's own dialog, reduced to its date
                                ' part, replaces date1 before it is written into the record.
                                date1 = frmLoesch.DatumControl.Datum.Value.Date.ToShortDateString
                                ' Hier wird der mitarbeiter als ausgetreten markiert
                                daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.Ausgetreten
                                daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(49623)) = date1

                                ' Along with the status and the leave date, the record gets the
                                ' current time and the Windows user name from lorreVel. Speichern
                                ' then writes daten5 back.
                                daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)) = Now()

                                daten5.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)) = lorreVel.modShared.getUserName
                                daten5.Speichern("", Nothing)
                            End If

                        Next
                    End If
                ' Subcontractors follow the common pattern: a lock check per row, reporting by the
                ' chosen mode, then the overload call with Einträge.
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80182), ResourceStrings.LookupString(85257), e.SelectedRows(i).Cells(ResourceStrings.LookupString(85257)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(13887)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(13887)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(85257)).Value), strNam)
                        End If

                    Next
                    ' With per-row asking, each locked row gets its own message naming the owner.
                    ' Unlocked rows get no message here and are left to the overload call below.
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(85257)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(13887)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(627048) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        ' Without asking, all locked names go into one combined message, shown
                        ' only if at least one row was locked.
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628362) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(628459) & istKein & ResourceStrings.LookupString(627333)

                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                        End If
                    End If
                    ' Passes the grid, the choice, a table name, the ID and label column names, a
                    ' further looked-up string and the locked IDs to the seven-argument overload.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(228875), ResourceStrings.LookupString(85257), ResourceStrings.LookupString(13887), ResourceStrings.LookupString(80182), Einträge)
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2

                    ' The grid may carry its ID under either of two column names; strid is
                    ' whichever one this grid has. The lock lookup always names 49221 as the
                    ' column but takes the value from strid.
                    Dim strid As String
                    If e.Columns.Contains(ResourceStrings.LookupString(49221)) Then
                        strid = ResourceStrings.LookupString(49221)
                    Else
                        strid = ResourceStrings.LookupString(628429)
                    End If




                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80345), ResourceStrings.LookupString(49221), e.SelectedRows(i).Cells(strid).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(77981)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(77981)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(strid).Value), strNam)
                        End If


                    Next
                    ' Per-row mode reports each locked item by its label column; unlocked rows are
                    ' left to the overload.
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(strid).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(77981)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(322865) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628286) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(628240) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' Both Arbeitsmittel tabs share one call; strid makes the overload read the
                    ' same ID column that the lock check used.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80345), strid, ResourceStrings.LookupString(77981), ResourceStrings.LookupString(3309), Einträge)
                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung

                    ' Inspections are keyed by column 1092 both in the lock lookup and in
                    ' Einträge.
                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(3022), ResourceStrings.LookupString(1092), e.SelectedRows(i).Cells(ResourceStrings.LookupString(1092)).Value)

                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(62182)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(62182)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(1092)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(1092)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(62182)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                ' Owner names are reported only when non-empty. In this tab
                                ' Einträge only receives non-empty names, so every locked entry
                                ' gets a message.
                                If Einträge(lRowsIndex).ToString.Length > 0 Then
                                    MsgBox(ResourceStrings.LookupString(628339) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                End If
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628311) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(628658) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' The overload receives a table name different from the one used in the lock
                    ' lookup, 1138 versus 3022.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(1138), ResourceStrings.LookupString(1092), ResourceStrings.LookupString(62182), ResourceStrings.LookupString(3022), Einträge)
                Case AppGlobals.SelectedTabNames.PSA

                    ' PSA locks are looked up by column 49557 and reported with the label from
                    ' column 78865.
                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(49557), e.SelectedRows(i).Cells(ResourceStrings.LookupString(49557)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(78865)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(78865)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(49557)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            ' In per-row mode the ID compared against Einträge is read from column
                            ' 15966, while Einträge was filled from column 49557.
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(15966)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(78865)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(628635) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                ' For exactly one locked PSA entry, the closing text 628678 is
                                ' used instead of the 634210 that the other tabs use.
                                istKein = ResourceStrings.LookupString(628733) & istKein & ResourceStrings.LookupString(628678)
                            Else
                                istKein = ResourceStrings.LookupString(628485) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80200), ResourceStrings.LookupString(49557), ResourceStrings.LookupString(78865), ResourceStrings.LookupString(14166), Einträge)

                ' PSA inspections use column 14864 as the ID and column 14463 as the label
                ' throughout.
                Case AppGlobals.SelectedTabNames.PSAPruefung

                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(15605), ResourceStrings.LookupString(14864), e.SelectedRows(i).Cells(ResourceStrings.LookupString(14864)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(14463)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(14463)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14864)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(14864)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(14463)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                ' Only entries with a non-empty owner name get the message.
                                If Einträge(lRowsIndex).ToString.Length > 0 Then
                                    MsgBox(ResourceStrings.LookupString(628588) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                End If
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628569) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(627901) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(14894), ResourceStrings.LookupString(14864), ResourceStrings.LookupString(14463), ResourceStrings.LookupString(15605), Einträge)
                Case AppGlobals.SelectedTabNames.Personaleinsatz

                ' Company documents get no lock check. For each selected row, all rows the query
                ' returns are deleted in the DataTable and then saved with Speichern.
                Case AppGlobals.SelectedTabNames.DokumenteFirma
                    lRowsIndex = 0
                    For i = 0 To e.SelectedRows.Count - 1
                        lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(52189)).Value
                        daten.HoleDaten(ResourceStrings.LookupString(627871) & lRowsIndex.ToString, False, False)
                        If daten.AnzahlZeilen > 0 Then
                            ' DataRow.Delete on a row loaded from the database only sets its state
                            ' to Deleted and leaves it in Rows until the save, so index j stays
                            ' valid through the loop.
                            For j = 0 To daten.AnzahlZeilen - 1
                                If erg = enumLöschAuswahl.LoOhneAbfrage Then
                                    daten.Tabelle.Rows(j).Delete()
                                Else
                                    ' When asking per row, the question repeats for every matching
                                    ' row of the same selected document, each time with that
                                    ' document's label.
                                    If MsgBox(ResourceStrings.LookupString(627952) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(80282)).Value.ToString & ResourceStrings.LookupString(154674), MsgBoxStyle.YesNo, ResourceStrings.LookupString(627930)) = MsgBoxResult.Yes Then
                                        daten.Tabelle.Rows(j).Delete()
                                    End If
                                End If
                            Next
                            ' Speichern runs once per selected document after its rows have been
                            ' handled. If every question was answered No, there are no changes to
                            ' write.
                            daten.Speichern("", Nothing)
                        End If
                    Next
                ' Like Arbeitsmittel, the ID column depends on which of two names the grid has,
                ' while the lock lookup always names column 241406.
                Case AppGlobals.SelectedTabNames.Gefahrstoff

                    Dim strid As String
                    If e.Columns.Contains(ResourceStrings.LookupString(241406)) Then
                        strid = ResourceStrings.LookupString(241406)
                    Else
                        strid = ResourceStrings.LookupString(627764)
                    End If

                    For i = 0 To e.SelectedRows.Count - 1
                        strNam = ""
                        ' strNam is reset first, but it is overwritten by the lookup result right
                        ' away.
                        strNam = GetLockOwnerName(ResourceStrings.LookupString(241044), ResourceStrings.LookupString(241406), e.SelectedRows(i).Cells(strid).Value)

                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(240820)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(627750)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(strid).Value), strNam)
                        End If
                    Next
                    ' Per-row mode reports locked hazardous substances with the label read from
                    ' column 627744.
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(strid).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(627744)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(322931) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(627754) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(627726) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' The label column passed to the overload is 240820, the same one used for the
                    ' first name in istKein.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(241399), strid, ResourceStrings.LookupString(240820), ResourceStrings.LookupString(244654), Einträge)
                ' Qualifications can be blocked in two ways: by a lock, or by a flag column
                ' holding 1.
                Case AppGlobals.SelectedTabNames.Qualifikationen

                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(12573), ResourceStrings.LookupString(54450), e.SelectedRows(i).Cells(ResourceStrings.LookupString(54450)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12567)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12567)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(54450)).Value), strNam)
                        End If


                        ' The flag is read only when it is not DBNull, because CInt would throw on
                        ' DBNull.
                        If Not e.SelectedRows(i).Cells(ResourceStrings.LookupString(16272)).Value Is DBNull.Value Then
                            If CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(16272)).Value) = 1 Then
                                MsgBox(ResourceStrings.LookupString(627810) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12567)).Value.ToString & ResourceStrings.LookupString(627807), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                                ' Entries whose flag column holds 1 get a warning and go into
                                ' Einträge with an empty owner, unless a lock already put them
                                ' there. They are then handed to the overload with the locked IDs
                                ' and also count in Einträge.Count. The Length check further down
                                ' keeps the owner message from appearing for them.
                                If Not Einträge.ContainsKey(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(54450)).Value)) Then Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(54450)).Value), "")
                            End If

                        End If

                    Next
                    ' Per-row mode again skips flagged entries with an empty owner name, since
                    ' they were already warned about above.
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(54450)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(12567)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                If Einträge(lRowsIndex).ToString.Length > 0 Then
                                    MsgBox(ResourceStrings.LookupString(384061) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                End If
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628136) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(628107) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            ' Einträge.Count also counts flagged entries, which add nothing to
                            ' istKein. With one locked and one flagged qualification, Count is 2,
                            ' so the plural wrapper surrounds a single name.
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' Here the same string 12573 is passed as both the table and the sixth
                    ' argument.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(12573), ResourceStrings.LookupString(54450), ResourceStrings.LookupString(12567), ResourceStrings.LookupString(12573), Einträge)

                ' Trainings use column 79908 as the ID and column 53036 as the label.
                Case AppGlobals.SelectedTabNames.Schulungen

                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(79908), e.SelectedRows(i).Cells(ResourceStrings.LookupString(79908)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(53036)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(53036)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(79908)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(79908)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(53036)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(320806) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628204) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(628164) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' String 80083 is used for the lock table and for both name arguments of the
                    ' overload.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80083), ResourceStrings.LookupString(79908), ResourceStrings.LookupString(53036), ResourceStrings.LookupString(80083), Einträge)
                ' Training locations are looked up by column 369892, but the ID column passed to
                ' the overload is 135755.
                Case AppGlobals.SelectedTabNames.Schulungsorte

                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(81594), ResourceStrings.LookupString(369892), e.SelectedRows(i).Cells(ResourceStrings.LookupString(369892)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(365597)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(365597)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(369892)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(369892)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(365597)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(628026) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(627991) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(627978) & istKein & ResourceStrings.LookupString(627333)
                            End If

                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' The overload receives 80154 as its table, while the lock lookup above used
                    ' 81594.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80154), ResourceStrings.LookupString(135755), ResourceStrings.LookupString(365597), ResourceStrings.LookupString(80154), Einträge)

                ' The lock lookup names column 628077 in the table but takes the value from grid
                ' column 54418, which also serves as the Einträge key.
                Case AppGlobals.SelectedTabNames.UnterwNachweis

                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80141), ResourceStrings.LookupString(628077), e.SelectedRows(i).Cells(ResourceStrings.LookupString(54418)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12669)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12669)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(54418)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(54418)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(12669)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(466896) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(628063) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(629432) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' The sixth argument, 629378, differs from the lock table name 80141.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80141), ResourceStrings.LookupString(54418), ResourceStrings.LookupString(12669), ResourceStrings.LookupString(629378), Einträge)

                ' Instructions take the lock value from column 81071 and their labels from column
                ' 53036, the same label column as Trainings.
                Case AppGlobals.SelectedTabNames.Unterweisungen

                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), e.SelectedRows(i).Cells(ResourceStrings.LookupString(81071)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(53036)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(53036)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(81071)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(81071)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(53036)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(320996) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If Einträge.Count = 1 Then
                                istKein = ResourceStrings.LookupString(629500) & istKein & ResourceStrings.LookupString(634210)
                            Else
                                istKein = ResourceStrings.LookupString(629456) & istKein & ResourceStrings.LookupString(627333)
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' The ID column passed to the overload, 629298, differs from column 81071,
                    ' which keyed Einträge.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80151), ResourceStrings.LookupString(629298), ResourceStrings.LookupString(53036), ResourceStrings.LookupString(80151), Einträge)

                ' Both examination tabs share this branch; stra holds the tab-specific label and
                ' is passed as the sixth argument of the overload.
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung

                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                        stra = ResourceStrings.LookupString(12610)
                    Else
                        stra = ResourceStrings.LookupString(12617)
                    End If

                    For i = 0 To e.SelectedRows.Count - 1

                        ' Locks are checked in table 101009 under column 105929, with the value
                        ' from grid column 14062, which also keys Einträge.
                        strNam = GetLockOwnerName(ResourceStrings.LookupString(101009), ResourceStrings.LookupString(105929), e.SelectedRows(i).Cells(ResourceStrings.LookupString(14062)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(12633)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(339360)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(14062)).Value), strNam)
                        End If


                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(14062)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(629282)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                ' The owner message is worded differently for the two tabs of this
                                ' branch.
                                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                    MsgBox(ResourceStrings.LookupString(629291) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                Else
                                    MsgBox(ResourceStrings.LookupString(629256) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                End If
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                If Einträge.Count = 1 Then
                                    istKein = ResourceStrings.LookupString(629357) & istKein & ResourceStrings.LookupString(634210)
                                Else
                                    istKein = ResourceStrings.LookupString(629680) & istKein & ResourceStrings.LookupString(627333)
                                End If
                            Else
                                If Einträge.Count = 1 Then
                                    istKein = ResourceStrings.LookupString(629636) & istKein & ResourceStrings.LookupString(634210)
                                Else
                                    istKein = ResourceStrings.LookupString(629728) & istKein & ResourceStrings.LookupString(627333)
                                End If
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(80254), ResourceStrings.LookupString(14062), ResourceStrings.LookupString(12633), stra, Einträge)

                ' Both examination-group tabs share this branch; stra is set per tab and passed
                ' on, as in the branch above.
                Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe

                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                        stra = ResourceStrings.LookupString(103195)
                    Else
                        stra = ResourceStrings.LookupString(103271)
                    End If
                    For i = 0 To e.SelectedRows.Count - 1
                        ' Locks are checked under column 102616, with the value from grid column
                        ' 110020, which also keys Einträge.
                        strNam = GetLockOwnerName(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(102616), e.SelectedRows(i).Cells(ResourceStrings.LookupString(110020)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(106064)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(629706)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(110020)).Value), strNam)
                        End If
                    Next
                    If erg = enumLöschAuswahl.LoMitAbfrage Then
                        For i = 0 To e.SelectedRows.Count - 1
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(110020)).Value
                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(629556)).Value.ToString
                            '* Abfrage ob löschbar (handelt es sich um eine selbstständige Spalte bzw. hat sie keine Untertabellen mit Verknüpfung)
                            If Einträge.ContainsKey(lRowsIndex) Then
                                ' Which message text is used depends on the tab, so each group tab
                                ' names its own kind of entry.
                                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                                    MsgBox(ResourceStrings.LookupString(629566) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                Else
                                    MsgBox(ResourceStrings.LookupString(629531) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                End If
                            End If
                        Next
                    Else
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            ' schreiben aller Einträge
                            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                                If Einträge.Count = 1 Then
                                    istKein = ResourceStrings.LookupString(629625) & istKein & ResourceStrings.LookupString(634210)
                                Else
                                    istKein = ResourceStrings.LookupString(629581) & istKein & ResourceStrings.LookupString(627333)
                                End If
                            Else
                                If Einträge.Count = 1 Then
                                    istKein = ResourceStrings.LookupString(628880) & istKein & ResourceStrings.LookupString(634210)
                                Else
                                    istKein = ResourceStrings.LookupString(628965) & istKein & ResourceStrings.LookupString(627333)
                                End If
                            End If
                            If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                    ' The overload receives the lock table 81557, the ID column 110020 and the
                    ' label column 106064.
                    Call DeleteSelectedRows(e, erg, ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020), ResourceStrings.LookupString(106064), stra, Einträge)
                ' Risk assessments get no lock check. Each selected ID runs one command, then
                ' ValidateAndUpdate with the same string as first and third argument.
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    lRowsIndex = 0
                    For i = 0 To e.SelectedRows.Count - 1
                        ' The cell is turned into text and converted back to Integer when stored
                        ' in lRowsIndex, so a non-numeric value throws and goes to the Catch.
                        lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(144166)).Value.ToString
                        stra = ResourceStrings.LookupString(628937)
                        Dim db = New DBDaten(AppGlobals.FDB)
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            db.pfcSqlCmd(ResourceStrings.LookupString(628759) & lRowsIndex.ToString, False)
                            ValidateAndUpdate(ResourceStrings.LookupString(80238), lRowsIndex, ResourceStrings.LookupString(80238))
                        Else
                            ' In per-row mode the same fixed question is asked for every row, and
                            ' only Yes runs the two steps.
                            Dim e1 = MsgBox(stra, MsgBoxStyle.YesNo, ResourceStrings.LookupString(628857))
                            If e1 = MsgBoxResult.Yes Then
                                db.pfcSqlCmd(ResourceStrings.LookupString(628759) & lRowsIndex.ToString, False)
                                ValidateAndUpdate(ResourceStrings.LookupString(80238), lRowsIndex, ResourceStrings.LookupString(80238))
                            End If
                        End If
                    Next

                ' Both SiGePlan tabs first collect locks by column 34115, then walk the selection
                ' a second time and act row by row, reading the ID from column 35154.
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative

                    lRowsIndex = 0
                    Dim strBenutzter As String
                    For i = 0 To e.SelectedRows.Count - 1

                        strNam = GetLockOwnerName(ResourceStrings.LookupString(61237), ResourceStrings.LookupString(34115), e.SelectedRows(i).Cells(ResourceStrings.LookupString(34115)).Value)
                        If strNam.Length > 0 Then
                            If istKein = "" Then
                                istKein = ResourceStrings.LookupString(14645) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(58040)).Value.ToString & ResourceStrings.LookupString(14645)
                            Else
                                istKein = istKein & ResourceStrings.LookupString(359057) & e.SelectedRows(i).Cells(ResourceStrings.LookupString(58040)).Value.ToString & ResourceStrings.LookupString(14645)
                            End If
                            Einträge.Add(CInt(e.SelectedRows(i).Cells(ResourceStrings.LookupString(34115)).Value), strNam)
                        End If

                    Next

                    For i = 0 To e.SelectedRows.Count - 1
                        lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(35154)).Value
                        strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(58040)).Value.ToString
                        ' In per-row mode a locked row only gets a message. Otherwise the question
                        ' mentions the user from GetNodeStatus with group 2 when column 78626 is
                        ' set, or uses a plain question when it is DBNull.
                        If erg = enumLöschAuswahl.LoMitAbfrage Then
                            If Einträge.ContainsKey(lRowsIndex) Then
                                MsgBox(ResourceStrings.LookupString(628820) & strNam & ResourceStrings.LookupString(627011) & Einträge(lRowsIndex) & ResourceStrings.LookupString(628805), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Else
                                If Not e.SelectedRows(i).Cells(ResourceStrings.LookupString(78626)).Value Is DBNull.Value Then
                                    Dim l_dbu As Integer = e.SelectedRows(i).Cells(ResourceStrings.LookupString(78626)).Value ' Benutzer_Nummer
                                    Dim strgrp As Integer = 2
                                    strBenutzter = GetNodeStatus(l_dbu, strgrp)
                                    stra = ResourceStrings.LookupString(628820) & strNam & ResourceStrings.LookupString(629161) & strBenutzter & ResourceStrings.LookupString(629129)
                                    stra = stra & ResourceStrings.LookupString(629244)
                                Else
                                    stra = ResourceStrings.LookupString(629207) & strNam & ResourceStrings.LookupString(154674)
                                End If

                                Dim antwort = MsgBox(stra, MsgBoxStyle.YesNo, ResourceStrings.LookupString(628857))
                                If antwort = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(ResourceStrings.LookupString(61237), lRowsIndex, ResourceStrings.LookupString(61237))
                                End If
                            End If

                        Else
                            ' Without asking, ValidateAndUpdate runs for every row not in
                            ' Einträge.
                            If Einträge.ContainsKey(lRowsIndex) = False Then
                                ValidateAndUpdate(ResourceStrings.LookupString(61237), lRowsIndex, ResourceStrings.LookupString(61237))
                            End If
                        End If

                    Next
                    ' Here the combined lock message comes after the work is done, with its own
                    ' wrapper texts, unlike the branches above where it comes before the overload
                    ' call.
                    If erg = enumLöschAuswahl.LoOhneAbfrage Then
                        If Einträge.Count = 1 Then
                            istKein = ResourceStrings.LookupString(629212) & istKein & ResourceStrings.LookupString(629043)
                        Else
                            istKein = ResourceStrings.LookupString(629093) & istKein & ResourceStrings.LookupString(629083)
                        End If
                        If Einträge.Count > 0 Then MsgBox(istKein, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If
                ' Documents get no lock check. Per-row mode builds a question naming the user from
                ' GetNodeStatus when column 322403 is set; without asking, ValidateAndUpdate runs
                ' directly.
                Case AppGlobals.SelectedTabNames.Unterlagen

                    lRowsIndex = 0
                    Dim strBenutzter As String
                    For i = 0 To e.SelectedRows.Count - 1
                        lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(325182)).Value
                        If erg = enumLöschAuswahl.LoMitAbfrage Then

                            strNam = e.SelectedRows(i).Cells(ResourceStrings.LookupString(323830)).Value.ToString

                            If Not e.SelectedRows(i).Cells(ResourceStrings.LookupString(322403)).Value Is DBNull.Value Then
                                Dim l_dbu As Integer = e.SelectedRows(i).Cells(ResourceStrings.LookupString(322403)).Value ' Benutzer_Nummer
                                Dim strgrp As Integer = 2
                                strBenutzter = GetNodeStatus(l_dbu, strgrp)
                                stra = ResourceStrings.LookupString(316405) & strNam & ResourceStrings.LookupString(629161) & strBenutzter & ResourceStrings.LookupString(629129)
                                stra = stra & ResourceStrings.LookupString(630519)
                            Else
                                stra = ResourceStrings.LookupString(630504) & strNam & ResourceStrings.LookupString(154674)
                            End If

                            Dim antwort = MsgBox(stra, MsgBoxStyle.YesNo, ResourceStrings.LookupString(628857))
                            If antwort = MsgBoxResult.Yes Then
                                ' ValidateAndUpdate gets the table string 43516 and a different
                                ' string, 80207, as its third argument.
                                ValidateAndUpdate(ResourceStrings.LookupString(43516), lRowsIndex, ResourceStrings.LookupString(80207))
                            End If
                        Else
                            ValidateAndUpdate(ResourceStrings.LookupString(43516), lRowsIndex, ResourceStrings.LookupString(80207))
                        End If
                    Next
                ' User rows work on AppGlobals.DataConnection rather than AppGlobals.FDB. Two
                ' comparisons come first: the upper-cased name against a looked-up value, and the
                ' name against the logged-in SQL user. Either match blocks that row with a
                ' message.
                Case AppGlobals.SelectedTabNames.Benutzer
                    For i = 0 To e.SelectedRows.Count - 1
                        If String.Equals(e.SelectedRows(i).Cells(ResourceStrings.LookupString(85685)).Value.ToString.ToUpper, ResourceStrings.LookupString(533993)) Then
                            MsgBox(ResourceStrings.LookupString(630492), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        ElseIf String.Equals(e.SelectedRows(i).Cells(ResourceStrings.LookupString(85685)).Value.ToString, JVDB.gSQLAktName) Then
                            MsgBox(ResourceStrings.LookupString(630316), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Else
                            ' Only when the current user ID is above 1 does a true flag in column
                            ' 630383 block deletion and skip the row.
                            If JVDB.gSQLAktUserID > 1 Then
                                If CBool(e.SelectedRows(i).Cells(ResourceStrings.LookupString(630383)).Value) Then
                                    MsgBox(ResourceStrings.LookupString(630376), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                    Continue For
                                End If

                            End If
                            lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(241915)).Value.ToString
                            stra = ResourceStrings.LookupString(630676)
                            ' The question gets an extra sentence when the open DataConnection
                            ' finds rows for this user ID. A missing or closed connection leaves
                            ' the base question.
                            If AppGlobals.DataConnection IsNot Nothing Then
                                If AppGlobals.DataConnection.Verbindung.State = ConnectionState.Open Then
                                    Dim db = New DBDaten(AppGlobals.DataConnection)
                                    db.HoleDaten(ResourceStrings.LookupString(244393) & lRowsIndex, True, False)

                                    If db.AnzahlZeilen > 0 Then

                                        stra = stra & ResourceStrings.LookupString(630670)
                                    End If
                                End If
                            End If
                            Dim vcn1 = New DBDaten(AppGlobals.DataConnection)
                            ' Each user is removed with two commands, in this fixed order, both
                            ' built from the user ID.
                            If erg = enumLöschAuswahl.LoOhneAbfrage Then
                                vcn1.pfcSqlCmd(ResourceStrings.LookupString(630634) & lRowsIndex.ToString, False)
                                vcn1.pfcSqlCmd(ResourceStrings.LookupString(629947) & lRowsIndex.ToString, False)
                            Else
                                Dim e1 = MsgBox(stra, MsgBoxStyle.YesNo, ResourceStrings.LookupString(628857))
                                If e1 = MsgBoxResult.Yes Then
                                    vcn1.pfcSqlCmd(ResourceStrings.LookupString(630634) & lRowsIndex.ToString, False)
                                    vcn1.pfcSqlCmd(ResourceStrings.LookupString(629947) & lRowsIndex.ToString, False)
                                End If
                            End If
                        End If
                    Next
                ' User groups get neither a lock nor a name check: one command per group ID,
                ' preceded by a fixed question unless the choice was to act without asking.
                Case AppGlobals.SelectedTabNames.Benutzergruppe
                    For i = 0 To e.SelectedRows.Count - 1
                        lRowsIndex = e.SelectedRows(i).Cells(ResourceStrings.LookupString(516176)).Value.ToString
                        stra = ResourceStrings.LookupString(629901)
                        Dim vcn1 = New DBDaten(AppGlobals.DataConnection)
                        If erg = enumLöschAuswahl.LoOhneAbfrage Then
                            vcn1.pfcSqlCmd(ResourceStrings.LookupString(629985) & lRowsIndex.ToString, False)
                        Else
                            Dim e1 = MsgBox(stra, MsgBoxStyle.YesNo, ResourceStrings.LookupString(628857))
                            If e1 = MsgBoxResult.Yes Then
                                vcn1.pfcSqlCmd(ResourceStrings.LookupString(629985) & lRowsIndex.ToString, False)
                            End If
                        End If
                    Next
                ' Tabs not listed, including the empty Personaleinsatz case above, end without any
                ' database work.
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            ' Every exception inside the Try goes to clsJvErr.jvErr with the looked-up caption.
            ' Changes already written for earlier rows stay in place, and later rows are not
            ' processed.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Module
