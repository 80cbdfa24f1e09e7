' Deletes the records behind the rows selected in a DataGridView, picking the table, ID column and
' message texts from PrintHelpers.CurrentTab. The work runs in two passes over dgv.SelectedRows.
' The first pass counts selected records that other data still refers to; for a multi-row
' selection that count goes into the frmLoeschAbfrage dialog, whose answer chooses between
' deleting with a prompt per row, deleting without prompts, or cancelling. The second pass deletes
' per tab, mostly through ValidateAndUpdate, after lock checks through GetLockOwnerName and Yes/No
' confirmations. The wait cursor of frmUeber or frmMain, chosen by bolUeber, is set and reset
' around both passes, and every visible text and query text comes from LookupString.
Imports ResourceStrings

Partial Module DatabaseMaintenance

    ''' <summary>
    ''' dgv is the grid whose selected rows are deleted. bolUeber chooses frmUeber instead of
    ''' frmMain for the cursor changes, and also makes the Arbeitsmittel and PSA cases set
    ''' frmUeber.gbTasteFertig around their confirmation box. Nothing is returned; the outcome shows
    ''' only as database changes and message boxes. PrintHelpers.CurrentTab must match the content
    ''' of dgv, because every column name read below is chosen from it. A column name missing from
    ''' dgv makes Cells(...) throw, and the exception lands in one of the two Catch blocks.
    ''' </summary>
    Public Sub DeleteSelectedRows2(ByVal dgv As DataGridView, ByVal bolUeber As Boolean)
        ' Holds the deletion mode for the second pass. For a multi-row selection it is taken from
        ' frmLoeschAbfrage.Result. For a single row it is set to LoMitAbfrage before the second
        ' pass begins, so it has a value on every path that reaches that pass.
        Dim intAntwort As Wegweiser.enumLöschAuswahl
        ' True when more than one row is selected. Only then does the frmLoeschAbfrage dialog
        ' appear and decide the mode; a single row always goes through the prompting branch of
        ' each case.
        Dim bolMehrfachauswahl As Boolean = False
        Dim dbUtm As New lorreVel.DBDaten(AppGlobals.FDB)
        ' Query object shared by most deletion cases. Each case reads AnzahlZeilen,
        ' Tabelle.Rows.Count or a field of the first row right after its own HoleDaten call,
        ' before the next call reuses the object for a different query text.
        Dim dbStatus As New lorreVel.DBDaten(AppGlobals.FDB)
        ' Used by the DokumenteFirma/Vorank and Personaleinsatz deletion cases. Rows of its
        ' Tabelle are marked deleted one by one, and Speichern is called after each ID's rows have
        ' been handled.
        Dim dbLie As New lorreVel.DBDaten(AppGlobals.FDB)
        ' Reused for every reference check in the first pass: one HoleDaten call per selected row,
        ' and AnzahlZeilen > 0 counts that row as referenced. The Personaleinsatz deletion case
        ' reuses it to look up the assigned person for its prompt.
        Dim dbMismatch As New lorreVel.DBDaten(AppGlobals.FDB)
        ' Number of selected rows (or, for some tabs, checks) that found referencing data in the
        ' first pass. Its only use is in the multi-selection dialog text.
        Dim intAnz As Integer = 0
        ' Resource text set per tab in the first pass and inserted into the dialog labels. It
        ' stays empty for tabs whose case does not set it, such as Personaleinsatz and
        ' DokumenteFirma/Vorank.
        Dim strModul As String = ""
        ' Declared as Integer but usually assigned from a cell's ToString. VB converts the text
        ' implicitly, so an empty or non-numeric cell (DBNull.ToString gives an empty string)
        ' throws InvalidCastException and ends the current pass in a Catch block.
        Dim lngID As Integer
        Dim strMsg As String = ""
        ' Collects the display names of locked rows in the no-prompt branches, joined with
        ' separator resource strings. It is wrapped in a singular or plural frame text after the
        ' loop and shown once.
        Dim strErrMsg As String = ""
        ' Counts the locked rows that the no-prompt branches of Arbeitsmittel and
        ' Baustellen/Objekte added to strErrMsg. A value of exactly 1 selects the singular frame
        ' text for the summary.
        Dim intAnzSuccess As Integer = 0
        ' Maps a record ID to the name returned by GetLockOwnerName for that record. Several cases
        ' fill it in a first loop and consult it in a second loop. Dictionary.Add throws on a
        ' duplicate key, so two selected rows with the same ID end in the inner Catch.
        Dim aMessages As New Dictionary(Of Integer, String)
        Dim strDelMessage As String = ""
        ' The outer Try covers the reference checks and the dialog. The nested Try further down
        ' covers the deletions, so a deletion failure is reported with its own message box.
        Try
            ' An empty selection exits here, before either cursor is changed, so no cursor reset
            ' is needed on this path.
            If dgv.SelectedRows.Count = 0 Then
                ShowTabWarning()
                Exit Sub
            End If
            If dgv.SelectedRows.Count > 1 Then
                bolMehrfachauswahl = True
            End If

            ' The wait cursor stays on while the first pass queries the database once or more per
            ' selected row.
            If bolUeber = True Then
                My.Forms.frmUeber.Cursor = Cursors.WaitCursor
            Else
                My.Forms.frmMain.Cursor = Cursors.WaitCursor
            End If

            ' First pass. Each case sets the module and message texts for its tab and counts the
            ' selected rows that still have referencing data. A tab without a case here leaves
            ' strModul empty and intAnz at 0, so the dialog still appears for a multi-row
            ' selection, but with no referenced count.
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Aushang
                    ' Prüft, ob es Aushänge für den gewählten Mitarbeiter gibt
                    strModul = LookupString(323276)
                    strMsg = LookupString(149073)
                    ' For each selected row, the ID is appended to the resource query text. For
                    ' example, ID 42 gives LookupString(148615) + "42". Any returned row adds one
                    ' to intAnz, however many rows the query finds.
                    For i = 0 To dgv.SelectedRows.Count - 1
                        ' The cell text goes through the implicit String-to-Integer conversion
                        ' described at the lngID declaration.
                        lngID = dgv.SelectedRows(i).Cells(LookupString(149081)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(148615) + lngID.ToString, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Both Arbeitsmittel tabs share the same ID column and check query, so they are
                ' handled by one case.
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                    ' Prüft, ob es Arbeitsmittel für den gewählten Mitarbeiter gibt
                    strModul = LookupString(3309)
                    strMsg = LookupString(630213)
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(49221)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(158482) + lngID.ToString, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                    ' Prüft, ob es Arbeitsmittelprüfungen für das gewählte Arbeitsmittel gibt
                    strModul = LookupString(157977)
                    strMsg = LookupString(3022)
                    ' The reset to 0 has no effect on the count; each iteration overwrites lngID
                    ' before using it.
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(1092)).Value.ToString
                        ' Using & with an Integer converts it to its decimal text, which gives the
                        ' same query text as the + lngID.ToString form used in other cases.
                        dbMismatch.HoleDaten(LookupString(630071) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' The checks for an employee form a chain. Each further query runs only when the
                ' previous one found nothing, so one employee adds at most one to intAnz. For
                ' example, an employee with both qualifications and incidents is counted once: the
                ' chain stops at the first hit.
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    ' Prüfe, ob es zugeordnete Mitarbeiterqualifikationen gibt
                    strModul = LookupString(143157)
                    strMsg = LookupString(143157)
                    ' Created once before the loop and reused for every row; each call's
                    ' AnzahlZeilen is read straight after it.
                    Dim dbQuali As New lorreVel.DBDaten(AppGlobals.FDB)
                    For i = 0 To dgv.SelectedRows.Count - 1
                        Dim row As DataGridViewRow = dgv.SelectedRows(i)
                        ' strVorname is read from the row, but the checks below use only lngID,
                        ' taken from a separate ID column.
                        Dim strVorname As String = row.Cells(LookupString(12576)).Value.ToString
                        lngID = dgv.SelectedRows(i).Cells(LookupString(81017)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(630040) + lngID.ToString, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        Else
                            dbQuali.HoleDaten(LookupString(630115) + lngID.ToString, True, False)
                            If dbQuali.AnzahlZeilen > 0 Then
                                intAnz = intAnz + 1
                            Else
                                ' Abfrage, ob es Gefahrstoffverantwortliche sind
                                Dim dbVera As New lorreVel.DBDaten(AppGlobals.FDB)
                                ' dbVera is created inside the loop, so every row that reaches
                                ' this third check gets a fresh query object.
                                dbVera.HoleDaten(LookupString(623283) + lngID.ToString, True, False)
                                If dbVera.AnzahlZeilen > 0 Then
                                    intAnz = intAnz + 1
                                Else
                                    ' Abfrage, ob es Vorfälle/Unfälle für diesen Mitarbeiter gibt
                                    Dim dbVorf As New lorreVel.DBDaten(AppGlobals.FDB)
                                    ' The fourth check runs only when neither the first query nor
                                    ' the qualification and responsibility checks returned rows.
                                    dbVorf.HoleDaten(LookupString(623261) + lngID.ToString, True, False)
                                    If dbVorf.AnzahlZeilen > 0 Then
                                        intAnz = intAnz + 1
                                    Else
                                        ' Abfrage, ob es Gefährdungsbeurteilungen für diesen Mitarbeiter gibt
                                        Dim dbGef As New lorreVel.DBDaten(AppGlobals.FDB)
                                        dbGef.HoleDaten(LookupString(623340) + lngID.ToString, True, False)
                                        If dbGef.AnzahlZeilen > 0 Then
                                            intAnz = intAnz + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                ' This case sets neither strModul nor strMsg. Integer.TryParse skips rows whose ID
                ' cell is not an integer, so such rows are neither counted nor able to throw in
                ' this pass. The ID is placed between two resource strings rather than appended at
                ' the end.
                Case AppGlobals.SelectedTabNames.Personaleinsatz
                    For i = 0 To dgv.SelectedRows.Count - 1
                        Dim row As DataGridViewRow = dgv.SelectedRows(i)
                        Dim strZP As String = row.Cells(LookupString(227)).Value.ToString
                        Dim intZP As Integer
                        If Integer.TryParse(strZP, intZP) Then
                            dbMismatch.HoleDaten(LookupString(623157) + intZP.ToString + LookupString(392110), True, False)
                            If dbMismatch.AnzahlZeilen > 0 Then
                                intAnz = intAnz + 1
                            End If
                        End If
                    Next
                ' No reference check runs for these tabs, so intAnz stays 0 for them.
                Case AppGlobals.SelectedTabNames.DokumenteFirma, AppGlobals.SelectedTabNames.Vorank
                    'Nichts tun
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    ' The ID column is whichever of two column names dgv actually contains. The
                    ' first name wins when it is present. The deletion case repeats this choice,
                    ' so both passes read the same column.
                    Dim strColName As String
                    If dgv.Columns.Contains(LookupString(241406)) Then
                        strColName = LookupString(241406)
                    Else
                        strColName = LookupString(623133)
                    End If
                    strModul = LookupString(289740)
                    strMsg = LookupString(244654)
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(strColName).Value.ToString
                        dbMismatch.HoleDaten(LookupString(623119) + lngID.ToString, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Two checks per row. The second runs only when the first found nothing, so each
                ' row adds at most one.
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    ' Prüft, ob es Mitarbeiter mit dem gewählten Nachunternehmer gibt
                    strModul = LookupString(143231)
                    strMsg = LookupString(143231)
                    ' Created once before the loop and reused by every row that reaches the second
                    ' check.
                    Dim dbVerantw As New lorreVel.DBDaten(AppGlobals.FDB)
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(85257)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(330600) + lngID.ToString, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        Else
                            ' Abfrage, ob es Gefahrstoffverantwortliche sind
                            dbVerantw.HoleDaten(LookupString(623208) + lngID.ToString, True, False)
                            If dbVerantw.AnzahlZeilen > 0 Then
                                intAnz = intAnz + 1
                            End If
                        End If
                    Next
                ' One check per row against the qualification ID column.
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    ' Prüfe, ob es zugeordnete Mitarbeiterqualifikationen gibt
                    strModul = LookupString(254346)
                    strMsg = LookupString(12573)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(54450)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(623530) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Counts rows that still have referencing records, using the ID column named by
                ' LookupString(135745).
                Case AppGlobals.SelectedTabNames.Referenten
                    ' Prüfe, ob es zugeordnete Schulungen mit diesem Referent gibt
                    strModul = LookupString(376749)
                    strMsg = LookupString(135770)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(135745)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(623613) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' One reference check per selected row. Its ID column is the same one the
                ' Schulungen deletion case reads.
                Case AppGlobals.SelectedTabNames.Schulungen
                    strModul = LookupString(253968)
                    strMsg = LookupString(80083)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(79908)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(623577) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Each selected row is counted once when its query returns any rows.
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    ' Prüfe, ob es zugeordnete Unterweisungsnachweise gibt
                    strModul = LookupString(254041)
                    strMsg = LookupString(12655)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(54418)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(623407) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Both tabs share the ID column and the two queries; only the module and message
                ' texts depend on the tab. The two checks are independent, so one row can add two
                ' to intAnz. For example, three rows that each hit both queries give intAnz = 6,
                ' while the dialog text reports 3 selected rows.
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                        strModul = LookupString(623481)
                        strMsg = LookupString(623448)    'Untersuchung
                    Else
                        strModul = LookupString(12617)
                        strMsg = LookupString(255522) 'Untersuchung
                    End If
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(14062)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(622777) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                        ' The second query reuses dbMismatch. This is safe because the first
                        ' query's AnzahlZeilen has already been read.
                        dbMismatch.HoleDaten(LookupString(622730) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Both group tabs share the ID column and both checks, so, as in the case above, a
                ' row can add up to two.
                Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                        strModul = LookupString(622800)
                        strMsg = LookupString(622646)    'Untersuchung
                    Else
                        strModul = LookupString(244332)
                        strMsg = LookupString(103271) 'Untersuchung
                    End If
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(110020)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(622637) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                        dbMismatch.HoleDaten(LookupString(622710) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' One query per row against the ID column named by LookupString(369892).
                Case AppGlobals.SelectedTabNames.Schulungsorte
                    ' Prüfe, ob es zugeordnete Schulungsorte gibt
                    strModul = LookupString(244264)
                    strMsg = LookupString(80154)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(369892)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(622685) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Counts rows whose query returns any records, using the ID column named by
                ' LookupString(81071).
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    ' Prüfe, ob es zugeordnete Unterweisungen gibt
                    strModul = LookupString(254164)
                    strMsg = LookupString(80151)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(81071)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(623012) & lngID, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' No query runs here. A row counts when its archive column, named by
                ' LookupString(78626), holds any value other than DBNull.
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu
                    strModul = LookupString(284856)
                    strMsg = LookupString(42053)
                    ' Prüfe, ob einem Archiv zugeordnet
                    For i = 0 To dgv.SelectedRows.Count - 1
                        If dgv.SelectedRows(i).Cells(LookupString(78626)).Value IsNot DBNull.Value Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Same archive-column test as the three SiGePlan tabs above, with different module
                ' and message texts.
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    strModul = LookupString(374129)
                    strMsg = LookupString(623098)
                    ' Prüfe, ob einem Archiv zugeordnet
                    For i = 0 To dgv.SelectedRows.Count - 1
                        If dgv.SelectedRows(i).Cells(LookupString(78626)).Value IsNot DBNull.Value Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' The archive test here reads the column named by LookupString(322403) rather than
                ' the one used by the SiGePlan tabs.
                Case AppGlobals.SelectedTabNames.Unterlagen
                    strModul = LookupString(43516)
                    strMsg = LookupString(196403)
                    ' Prüfe, ob einem Archiv zugeordnet
                    For i = 0 To dgv.SelectedRows.Count - 1
                        If dgv.SelectedRows(i).Cells(LookupString(322403)).Value IsNot DBNull.Value Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Both tabs share the ID column and the query; any returned row counts the
                ' selected row once.
                Case AppGlobals.SelectedTabNames.Baustellen, AppGlobals.SelectedTabNames.Objekte
                    ' Prüft, ob es bereits verplante Mitarbeiter auf der gewählten Baustelle gibt
                    strModul = LookupString(78720)
                    strMsg = LookupString(43860)
                    lngID = 0
                    For i = 0 To dgv.SelectedRows.Count - 1
                        lngID = dgv.SelectedRows(i).Cells(LookupString(93992)).Value.ToString
                        dbMismatch.HoleDaten(LookupString(565347) + lngID.ToString, True, False)
                        If dbMismatch.AnzahlZeilen > 0 Then
                            intAnz = intAnz + 1
                        End If
                    Next
                ' Only the texts are set for the two mobile tabs; no reference check runs, so
                ' intAnz stays 0.
                Case AppGlobals.SelectedTabNames.MobileGeraete
                    strModul = LookupString(143463)
                    strMsg = LookupString(141210)
                Case AppGlobals.SelectedTabNames.MobileVorgaenge
                    strModul = LookupString(254906)
                    strMsg = LookupString(79973)
            End Select


            ' The cursor returns to normal before the dialog and the confirmation boxes that
            ' follow. In no-prompt mode the wait cursor is switched on again further down.
            If bolUeber = True Then
                My.Forms.frmUeber.Cursor = Cursors.Default
            Else
                My.Forms.frmMain.Cursor = Cursors.Default
            End If

            ' Only a multi-row selection asks for the mode; a single row skips straight to the
            ' prompting mode.
            If bolMehrfachauswahl = True Then
                Dim frmL As New Wegweiser.frmLoeschAbfrage
                ' The dialog text is built from the selection count, the module text and the
                ' referenced count. For example, 5 selected rows of which 2 are referenced gives
                ' LookupString(634715) + "5" + LookupString(623082) + strModul +
                ' LookupString(29325) + "2" + LookupString(634023).
                frmL.LabNachricht.Text = LookupString(634715) + dgv.SelectedRows.Count.ToString + LookupString(623082) + strModul + LookupString(29325) + intAnz.ToString + LookupString(634023)
                frmL.LabAuswahl1.Text = LookupString(295498) + strModul + LookupString(623067)
                frmL.LabAuswahl2.Text = LookupString(622906)
                frmL.LabAuswahl3.Text = LookupString(622853)
                ' The date label and picker on the shared dialog form are hidden because no date
                ' is asked for here.
                frmL.Label4.Visible = False
                frmL.LblLDat.Visible = False
                frmL.JvAusDatum.Visible = False
                ' ShowDialog blocks until the form closes; Result is read only afterwards.
                frmL.ShowDialog()
                intAntwort = frmL.Result
                ' Cancelling clears the selection and leaves the method without deleting anything.
                ' The cursor was already reset above.
                If intAntwort = Wegweiser.enumLöschAuswahl.LoNicht Then
                    ' Row indices are collected first because SelectedRows reflects the live
                    ' selection. Deselecting rows while indexing into it would shift later entries
                    ' and skip rows.
                    Dim lstIndex As New List(Of Integer)
                    For i = 0 To dgv.SelectedRows.Count - 1
                        Dim row As DataGridViewRow = dgv.SelectedRows(i)
                        Dim lngAuswahlIndex As Integer = row.Index
                        lstIndex.Add(lngAuswahlIndex)
                    Next
                    For Each idx In lstIndex
                        dgv.Rows(idx).Selected = False
                    Next
                    Return
                End If
            End If

            ' A single selection always uses the prompting mode, so each case asks for
            ' confirmation before it deletes.
            If bolMehrfachauswahl = False Then
                intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage
            End If
            ' Only the no-prompt mode turns the wait cursor back on, since it runs without message
            ' boxes unless a lock or error summary is shown. The prompting mode keeps the default
            ' cursor for its Yes/No boxes.
            If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                If bolUeber = True Then
                    My.Forms.frmUeber.Cursor = Cursors.WaitCursor
                Else
                    My.Forms.frmMain.Cursor = Cursors.WaitCursor
                End If
            End If

            ' Second pass. An exception here is shown by the inner Catch and stops the loop.
            ' Records deleted before the failure stay deleted, and the remaining selected rows are
            ' not processed.
            Try
                Select Case PrintHelpers.CurrentTab
                    ' Employee deletion. Every row is first checked for a lock. The prompting mode
                    ' builds a combined warning from up to five queries before asking, and the
                    ' no-prompt mode goes straight to the archive printing and deletion step.
                    Case AppGlobals.SelectedTabNames.Mitarbeiter
                        Dim strZus As String = ""
                        lngID = 0
                        Dim strMaName As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            ' This case reads the ID from the column named by LookupString(14053),
                            ' which is also the key column passed to GetLockOwnerName.
                            lngID = dgv.SelectedRows(i).Cells(LookupString(14053)).Value.ToString

                            ' A non-empty result means another user holds the record. That row
                            ' gets an information box and is skipped, while the loop continues
                            ' with the next row.
                            Dim strMehrfachAuswMitarb As String = GetLockOwnerName(LookupString(80338), LookupString(14053), lngID)

                            'Kontrolle ob es in den aktuellen Terminen vorhanden ist
                            If strMehrfachAuswMitarb.Length > 0 Then
                                MsgBox(LookupString(634126) + FormatPersonName(dgv.SelectedRows(i).Cells(LookupString(14053)).Value, True) + LookupString(622941), vbInformation, LookupString(29299))
                            Else
                                ' The warning text strZus is reset per row, so one employee's
                                ' findings never carry over into the next row's prompt.
                                If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                    strZus = ""
                                    ' The first query is built from two resource strings plus the
                                    ' ID. Its row count is put into the text, and its first row is
                                    ' read into a local that the text does not use.
                                    Dim strQuery As String = LookupString(627698)
                                    strQuery = strQuery + LookupString(624261) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    ' The display name is the two name columns joined by
                                    ' LookupString(29325). It is reused by every section of the
                                    ' warning.
                                    strMaName = dgv.SelectedRows(i).Cells(LookupString(12600)).Value.ToString + LookupString(29325) + dgv.SelectedRows(i).Cells(LookupString(12576)).Value.ToString
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        Dim tmpFirmadbUS As String = dbStatus.Tabelle.Rows(0).Item(LookupString(235468)).ToString
                                        strZus = LookupString(322816) + strMaName + LookupString(624379) + CStr(dbStatus.Tabelle.Rows.Count) + LookupString(624364)
                                    End If
                                    strQuery = LookupString(624182) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        ' The separator LookupString(29612) is added only when
                                        ' strZus already holds text, so a section found alone does
                                        ' not start with a separator.
                                        If strZus.Length > 1 Then
                                            strZus = strZus + LookupString(29612)
                                        End If
                                        strZus = strZus + LookupString(322816) + strMaName + LookupString(624157) + dbStatus.Tabelle.Rows.Count.ToString + LookupString(624133)
                                    End If
                                    ' The third query follows the same pattern: a separator if
                                    ' needed, then the employee name, the row count and a closing
                                    ' text.
                                    strQuery = LookupString(624251) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        If strZus.Length > 1 Then
                                            strZus = strZus + LookupString(29612)
                                        End If
                                        strZus = strZus + LookupString(322816) + strMaName + LookupString(624157) + dbStatus.Tabelle.Rows.Count.ToString + LookupString(624567)
                                    End If
                                    ' The fourth section uses its own middle and end texts around
                                    ' the row count.
                                    strQuery = LookupString(624553) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        If strZus.Length > 1 Then
                                            strZus = strZus + LookupString(29612)
                                        End If
                                        strZus = strZus + LookupString(322816) + strMaName + LookupString(624639) + dbStatus.Tabelle.Rows.Count.ToString + LookupString(624611)
                                    End If
                                    ' When any of the first four queries returned rows, one
                                    ' closing text is appended after a separator. It appears once,
                                    ' however many sections were added.
                                    If strZus.Length > 1 Then
                                        strZus = strZus + LookupString(29612)
                                        strZus = strZus + LookupString(624607)
                                    End If

                                    ' The fifth query is set apart from the earlier sections by
                                    ' LookupString(113337) rather than the usual separator, and it
                                    ' adds three closing texts of its own.
                                    strQuery = LookupString(624509) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        If strZus.Length > 0 Then
                                            strZus = strZus + LookupString(113337)
                                        End If
                                        strZus = strZus + LookupString(322816) + strMaName + LookupString(624458) + dbStatus.Tabelle.Rows.Count.ToString + LookupString(623783)
                                        strZus = strZus + LookupString(29612)
                                        strZus = strZus + LookupString(623850)
                                        strZus = strZus + LookupString(623624)
                                    End If
                                    If strZus.Length > 1 Then
                                        strZus = strZus + LookupString(113337)
                                    End If

                                    ' The final question text is always appended. For an employee
                                    ' with no findings, the message is just that question.
                                    If Not strZus = "" Then
                                        strZus = strZus + LookupString(624021)
                                        strZus = strZus + LookupString(29612)
                                    End If
                                    strZus = strZus + LookupString(623918)

                                    ' Only Yes proceeds; No leaves the employee untouched and
                                    ' moves on to the next selected row.
                                    If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then

                                        'prüfen ob automatische Archivablage durchgeführt wurde
                                        Dim dbABL As New lorreVel.DBDaten(AppGlobals.FDB)
                                        ' Looks for records that can be printed and removed before
                                        ' the employee is deleted. Any returned row opens the
                                        ' frmAmvVorKarteiMaLoeschen dialog.
                                        dbABL.HoleDaten(LookupString(627394) + lngID.ToString, True, False)
                                        If dbABL.AnzahlZeilen > 0 Then
                                            Dim fma As New Wegweiser.frmAmvVorKarteiMaLoeschen
                                            fma.Labname.Text = LookupString(623964)
                                            ' OK applies the dialog's choices: print every
                                            ' returned record and/or call RemoveRelatedRecords.
                                            ' Any other result skips both, but in this prompting
                                            ' branch the employee is still deleted by
                                            ' ValidateAndUpdate below.
                                            Dim dlgAntwort As DialogResult = fma.ShowDialog()
                                            If dlgAntwort = DialogResult.OK Then
                                                If fma.PrintCheckBox.Checked = True Then
                                                    For Each row As DataRow In dbABL.Tabelle.Rows
                                                        ' Each returned row's value in the column named by
                                                        ' LookupString(14056) is converted with CInt and
                                                        ' printed into the directory typed in the dialog.
                                                        Wegweiser.frmAmvVorKartei.AmvVorKarteidrucken(CInt(row(LookupString(14056)).ToString), True, fma.DirectoryTextBox.Text)
                                                    Next
                                                End If
                                                'prüfen ob automatisches löschen durchgeführt wird
                                                If fma.DeleteCheckBox.Checked = True Then
                                                    RemoveRelatedRecords(lngID)
                                                End If
                                            End If
                                        End If
                                        ' Runs after every Yes answer, whether or not the archive
                                        ' query returned rows and whatever the archive dialog
                                        ' returned.
                                        ValidateAndUpdate(LookupString(80338), lngID, LookupString(102389))
                                    End If

                                Else
                                    'automatischen Drucken ohne Meldung erst drucken dann Löschen
                                    Dim dbABL As New lorreVel.DBDaten(AppGlobals.FDB)
                                    dbABL.HoleDaten(LookupString(627394) + lngID.ToString, True, False)
                                    If dbABL.AnzahlZeilen > 0 Then
                                        Dim fma As New Wegweiser.frmAmvVorKarteiMaLoeschen
                                        fma.Labname.Text = LookupString(623964)
                                        ' Cancelling the archive dialog here leaves the whole
                                        ' method. Later selected rows are not processed. The
                                        ' cursor is reset by hand because Return skips the reset
                                        ' at the end of the method.
                                        If Not fma.ShowDialog() = DialogResult.OK Then
                                            If bolUeber = True Then
                                                My.Forms.frmUeber.Cursor = Cursors.Default
                                            Else
                                                My.Forms.frmMain.Cursor = Cursors.Default
                                            End If
                                            Return
                                        End If
                                        If fma.PrintCheckBox.Checked = True Then
                                            For Each row As DataRow In dbABL.Tabelle.Rows
                                                Wegweiser.frmAmvVorKartei.AmvVorKarteidrucken(CInt(row(LookupString(14056)).ToString), True, fma.DirectoryTextBox.Text)
                                            Next
                                        End If
                                        'prüfen ob automatisches löschen durchgeführt wird
                                        If fma.DeleteCheckBox.Checked = True Then
                                            RemoveRelatedRecords(lngID)
                                        End If
                                    End If
                                    ' Reached after the archive step, or straight away when the
                                    ' archive query found nothing.
                                    ValidateAndUpdate(LookupString(80338), lngID, LookupString(102389))
                                End If
                            End If
                        Next
                    ' Subcontractor deletion. The no-prompt mode deletes at once, without a lock
                    ' check. The prompting mode first reports referencing records.
                    Case AppGlobals.SelectedTabNames.Nachunternehmer
                        ' Löschen von Nachunternehmen
                        Dim strZus As String = ""
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(85257)).Value.ToString
                            Dim strNachunt As String = dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString
                            ' No query, text or lock check runs in this branch; each selected row
                            ' goes straight to ValidateAndUpdate.
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                                ValidateAndUpdate(LookupString(80182), lngID, LookupString(143231))
                            Else
                                strZus = ""
                                Dim strQuery As String = LookupString(625314)
                                strQuery = strQuery + LookupString(625167) + lngID.ToString
                                ' The first query's first row supplies the field named by
                                ' LookupString(235468), which is inserted into the warning.
                                dbStatus.HoleDaten(strQuery, True, False)
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim tmpFirmadbUtm As String = dbStatus.Tabelle.Rows(0).Item(LookupString(235468)).ToString
                                    strZus = LookupString(322913) + strNachunt + LookupString(625251) + tmpFirmadbUtm + LookupString(625223)
                                End If
                                strQuery = LookupString(625225) + lngID.ToString
                                ' The second query's row count is inserted. Its section is set
                                ' apart from the first by LookupString(113337) when the first
                                ' section produced text.
                                dbStatus.HoleDaten(strQuery, True, False)
                                If dbStatus.AnzahlZeilen > 0 Then
                                    If strZus.Length > 1 Then
                                        strZus = strZus + LookupString(113337)
                                    End If
                                    strZus = strZus + LookupString(322913) + strNachunt + LookupString(624458) + dbStatus.Tabelle.Rows.Count.ToString + LookupString(623783)
                                    strZus = strZus + LookupString(29612)
                                    strZus = strZus + LookupString(625632)
                                End If

                                ' Both closing texts are appended on every path, so even with no
                                ' findings the box shows them.
                                strZus = strZus + LookupString(625524)
                                strZus = strZus + LookupString(624894)
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(228875), lngID, LookupString(143231))
                                End If
                            End If
                        Next
                    ' Work equipment deletion. The prompting mode warns about locks one row at a
                    ' time. The no-prompt mode collects locked names and shows them once after the
                    ' loop.
                    Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2

                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(49221)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                ' A non-empty lock owner means the row is only reported and not
                                ' deleted.
                                Dim strMehrfachAuswMitarbei As String = GetLockOwnerName(LookupString(158591), LookupString(49221), lngID)
                                If strMehrfachAuswMitarbei.Length > 0 Then
                                    MsgBox(LookupString(624675) + dgv.SelectedRows(i).Cells(LookupString(77981)).Value.ToString + LookupString(624644), vbInformation, LookupString(29299))
                                Else
                                    Dim strQuery As String = LookupString(624712)
                                    strQuery = strQuery + LookupString(624903) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    Dim strZus As String
                                    Dim amvName As String = dgv.SelectedRows(i).Cells(LookupString(77981)).Value.ToString
                                    ' The warning differs depending on whether the query found
                                    ' referencing data. The first result row's field is inserted
                                    ' only when it did.
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        Dim tmpFirmadbAMV As String = dbStatus.Tabelle.Rows(0).Item(LookupString(235468)).ToString
                                        strZus = LookupString(322865) + amvName + LookupString(625022) + tmpFirmadbAMV + LookupString(625223)
                                        strZus = strZus + LookupString(624976)
                                    Else
                                        strZus = LookupString(626365) + amvName + LookupString(626334)
                                    End If
                                    ' gbTasteFertig is set only while the confirmation box is
                                    ' open, and only when called for frmUeber. It is set back to
                                    ' False after the box, whatever the answer.
                                    If bolUeber = True Then
                                        Wegweiser.frmUeber.gbTasteFertig = True
                                    End If
                                    If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        Dim dbAMV2 As New lorreVel.DBDaten(AppGlobals.FDB)
                                        ' A query keyed by the ID runs right before
                                        ' ValidateAndUpdate in both branches of this case.
                                        dbAMV2.HoleDaten(LookupString(385060) + lngID.ToString, True, False)
                                        ValidateAndUpdate(LookupString(80345), lngID, LookupString(626313))
                                    End If
                                    If bolUeber = True Then
                                        Wegweiser.frmUeber.gbTasteFertig = False
                                    End If
                                End If
                            Else
                                ' Nur Fehlermeldung bei einfachem löschen, ohne Auswahl
                                Dim strMehrfachAuswMitarbei As String = GetLockOwnerName(LookupString(158591), LookupString(49221), lngID)
                                If strMehrfachAuswMitarbei.Length > 0 Then
                                    ' The first name is framed by LookupString(14645) on both
                                    ' sides. Later names get LookupString(359057) in front instead
                                    ' of the leading frame. For example, two locked rows A and B
                                    ' give 14645 + A + 14645 + 359057 + B + 14645.
                                    If strErrMsg = "" Then
                                        strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(77981)).Value.ToString + LookupString(14645)
                                    Else
                                        strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(77981)).Value.ToString + LookupString(14645)
                                    End If
                                    ' intAnzSuccess counts the locked rows collected here. It is
                                    ' used only to choose between singular and plural summary
                                    ' texts.
                                    intAnzSuccess = intAnzSuccess + 1
                                Else
                                    Dim dbAMV2 As New lorreVel.DBDaten(AppGlobals.FDB)
                                    dbAMV2.HoleDaten(LookupString(385060) + lngID.ToString, True, False)
                                    ValidateAndUpdate(LookupString(80345), lngID, LookupString(626313))
                                End If
                            End If
                        Next
                        ' The summary appears only when at least one row was locked. In prompting
                        ' mode each lock was already shown per row, so strErrMsg stays empty then.
                        If strErrMsg.Length > 0 Then
                            If intAnzSuccess = 1 Then
                                strErrMsg = LookupString(628286) + strErrMsg + LookupString(626426)
                            Else
                                strErrMsg = LookupString(628240) + strErrMsg + LookupString(626223)
                            End If
                            MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                        End If
                    ' Equipment inspection deletion. No lock check is made. The prompt states how
                    ' many referencing records exist.
                    Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(1092)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(626257)
                                strQuery = strQuery + LookupString(626451) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim amvpName As String = dgv.SelectedRows(i).Cells(LookupString(62182)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    ' The count decides the wording. For 1, the fixed text
                                    ' LookupString(626544) is used; for 4, the text is "4" +
                                    ' LookupString(158497).
                                    Dim intAnzPrüfung As Integer = dbStatus.Tabelle.Rows.Count
                                    Dim strZus2 As String
                                    If intAnzPrüfung = 1 Then
                                        strZus2 = LookupString(626544)
                                    Else
                                        strZus2 = intAnzPrüfung.ToString + LookupString(158497)
                                    End If
                                    Dim tmpFirmadbAMVP As String = dbStatus.Tabelle.Rows(0).Item(LookupString(77981)).ToString
                                    strZus = LookupString(628339) + amvpName + LookupString(626539) + strZus2 + LookupString(626522)
                                    strZus = strZus + LookupString(626509)
                                    strZus = strZus + LookupString(625919)
                                    strZus = strZus + LookupString(629244)
                                Else
                                    ' With no referencing records, the warning is made of three
                                    ' fixed texts.
                                    strZus = LookupString(625866)
                                    strZus = strZus + LookupString(625768)
                                    strZus = strZus + LookupString(629244)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then

                                    ValidateAndUpdate(LookupString(1138), lngID, LookupString(1138))
                                End If
                            Else
                                'Automatischen Löschvorgang
                                ValidateAndUpdate(LookupString(1138), lngID, LookupString(1138))
                            End If
                        Next
                    ' PSA deletion. The ID comes straight from the cell's Value through an
                    ' implicit Object-to-Integer conversion, so a DBNull cell throws here.
                    Case AppGlobals.SelectedTabNames.PSA
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(49557)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then

                                Dim strZus As String
                                ' A fresh query object is created per row. The first result row
                                ' supplies two name fields, joined by LookupString(10201) in the
                                ' warning.
                                Dim dbPSAP As New lorreVel.DBDaten(AppGlobals.FDB)
                                Dim strPSAP As String = dgv.SelectedRows(i).Cells(LookupString(78865)).Value.ToString  'strPSAP gleich Beschreibung der PSA
                                Dim strQuery As String = LookupString(626104)
                                strQuery = strQuery + LookupString(626153) + lngID.ToString
                                dbPSAP.HoleDaten(strQuery, True, False)
                                If dbPSAP.AnzahlZeilen > 0 Then
                                    Dim dbrPSAP As DataRow = dbPSAP.Tabelle.Rows(0)
                                    strZus = LookupString(625966) + strPSAP + LookupString(625929) + dbrPSAP.Item(LookupString(12600)).ToString + LookupString(10201) + dbrPSAP.Item(LookupString(12576)).ToString + LookupString(626029)
                                    strZus = strZus + LookupString(626001)
                                Else
                                    strZus = LookupString(684731) + strPSAP + LookupString(626334)
                                End If
                                ' As in the Arbeitsmittel case, the gbTasteFertig flag brackets
                                ' only the confirmation box, and only when called for frmUeber.
                                If bolUeber = True Then
                                    Wegweiser.frmUeber.gbTasteFertig = True
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then

                                    Dim pdbSPA As New lorreVel.DBDaten(AppGlobals.FDB)
                                    ' A query keyed by the ID runs before ValidateAndUpdate, on
                                    ' both the confirmed path and the no-prompt path.
                                    pdbSPA.HoleDaten(LookupString(386699) + lngID.ToString, True, False)
                                    ValidateAndUpdate(LookupString(80200), lngID, LookupString(684683))
                                End If
                                If bolUeber = True Then
                                    Wegweiser.frmUeber.gbTasteFertig = False
                                End If
                            Else
                                'Automatisches löschen
                                Dim pdbSPA2 As New lorreVel.DBDaten(AppGlobals.FDB)
                                pdbSPA2.HoleDaten(LookupString(386699) + lngID.ToString, True, False)
                                ValidateAndUpdate(LookupString(80200), lngID, LookupString(684683))

                            End If
                        Next
                    ' PSA inspection deletion follows the same pattern as equipment inspections:
                    ' count the referencing records, word the count as singular or plural, then
                    ' confirm.
                    Case AppGlobals.SelectedTabNames.PSAPruefung
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(14864)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(684779)
                                strQuery = strQuery + LookupString(684971) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNamePrüf As String = dgv.SelectedRows(i).Cells(LookupString(14463)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim intAnzPruef As Integer = dbStatus.Tabelle.Rows.Count
                                    Dim strZus2 As String
                                    ' One record uses LookupString(684936). More records use the
                                    ' count followed by LookupString(685054); for example, 3 gives
                                    ' "3" + that suffix.
                                    If intAnzPruef = 1 Then
                                        strZus2 = LookupString(684936)
                                    Else
                                        strZus2 = intAnzPruef.ToString + LookupString(685054)
                                    End If
                                    Dim tmpFirmadbPSAp As String = dbStatus.Tabelle.Rows(0).Item(LookupString(78865)).ToString  'Beschreibung der PSA
                                    strZus = LookupString(628588) + strNamePrüf + LookupString(626539) + strZus2 + LookupString(626522)
                                    strZus = strZus + LookupString(685031)
                                    strZus = strZus + LookupString(684838)
                                    strZus = strZus + LookupString(629244)
                                Else
                                    strZus = LookupString(684910)
                                    strZus = strZus + LookupString(684185)
                                    strZus = strZus + LookupString(629244)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(14894), lngID, LookupString(14894))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(14894), lngID, LookupString(14894))
                            End If
                        Next
                    ' The same choice between the two ID columns is made as in the first pass, so
                    ' both passes read the same column.
                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        Dim TmpColName As String
                        If dgv.Columns.Contains(LookupString(241406)) Then
                            TmpColName = LookupString(241406)
                        Else
                            TmpColName = LookupString(623133)
                        End If
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(TmpColName).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(684230)
                                strQuery = strQuery + LookupString(684470) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim gesch As String = dgv.SelectedRows(i).Cells(LookupString(240820)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    ' Joins the field named by LookupString(235468) from every
                                    ' result row. The first value stands alone, the last is joined
                                    ' with LookupString(327891), and the ones in between with
                                    ' LookupString(10201). For example, rows A, B, C give A +
                                    ' 10201 + B + 327891 + C.
                                    Dim j As Integer
                                    Dim strV As String = ""
                                    For j = 0 To dbStatus.Tabelle.Rows.Count - 1
                                        If strV = "" Then
                                            strV = dbStatus.Tabelle.Rows(j).Item(LookupString(235468)).ToString
                                        Else
                                            If j = dbStatus.Tabelle.Rows.Count - 1 Then
                                                strV = strV + LookupString(327891) + dbStatus.Tabelle.Rows(j).Item(LookupString(235468)).ToString
                                            Else
                                                strV = strV + LookupString(10201) + dbStatus.Tabelle.Rows(j).Item(LookupString(235468)).ToString
                                            End If
                                        End If
                                    Next
                                    ' After the For loop, j equals the number of result rows. So j
                                    ' = 1 means exactly one row and picks the singular middle
                                    ' text, while three rows leave j = 3 and pick the plural one.
                                    If j = 1 Then
                                        strZus = LookupString(322931) + gesch + LookupString(684462) + strV + LookupString(625223)
                                    Else
                                        strZus = LookupString(322931) + gesch + LookupString(684442) + strV + LookupString(625223)
                                    End If
                                    strZus = strZus + LookupString(629244)
                                Else
                                    ' With no result rows, the name is simply framed by a question
                                    ' text.
                                    strZus = LookupString(684532) + gesch + LookupString(154674)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(80335), lngID, LookupString(244654))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(80335), lngID, LookupString(244654))
                            End If
                        Next
                    ' Company document deletion. This case does not call ValidateAndUpdate; it
                    ' marks the rows returned for each ID as deleted and saves them through
                    ' Speichern.
                    Case AppGlobals.SelectedTabNames.DokumenteFirma, AppGlobals.SelectedTabNames.Vorank
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(52189)).Value.ToString
                            dbLie.HoleDaten(LookupString(627871) + lngID.ToString, True, False)
                            If dbLie.AnzahlZeilen > 0 Then
                                ' DataRow.Delete only marks a row that was loaded rather than
                                ' newly added. The row stays in the collection, so index j stays
                                ' valid for the rest of the loop.
                                For j = 0 To dbLie.AnzahlZeilen - 1
                                    If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                                        dbLie.Tabelle.Rows(j).Delete()
                                    Else
                                        ' In prompting mode, one Yes/No box is shown for each
                                        ' returned row. Every box uses the grid row's name, so a
                                        ' document with several returned rows is asked about
                                        ' several times.
                                        If MsgBox(LookupString(684518) + dgv.SelectedRows(i).Cells(LookupString(80282)).Value.ToString + LookupString(154674), MsgBoxStyle.YesNo, LookupString(627930)) = MsgBoxResult.Yes Then
                                            dbLie.Tabelle.Rows(j).Delete()
                                        End If
                                    End If
                                Next
                                ' Runs once per ID, after all its returned rows have been handled,
                                ' and only when the query returned rows.
                                dbLie.Speichern("", Nothing)

                            End If
                        Next
                    ' Accident deletion in two loops. The first loop records every locked row in
                    ' aMessages and strErrMsg. The second loop deletes or prompts, and skips any
                    ' ID found in aMessages.
                    Case AppGlobals.SelectedTabNames.Unfaelle
                        Dim strZus As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            ' The ID cell is converted with CInt both for the lock query and for
                            ' the dictionary key, so the key matches the Integer lngID used in the
                            ' second loop.
                            strZus = GetLockOwnerName(LookupString(80167), LookupString(325323), CInt(dgv.SelectedRows(i).Cells(LookupString(325323)).Value))
                            If strZus.Length > 0 Then
                                If strErrMsg = "" Then
                                    strErrMsg = LookupString(29327) + dgv.SelectedRows(i).Cells(LookupString(262419)).Value.ToString
                                Else
                                    strErrMsg = strErrMsg + LookupString(684337) + dgv.SelectedRows(i).Cells(LookupString(262419)).Value.ToString
                                End If
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(325323)).Value), strZus)
                            End If
                        Next
                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMsgAP As String = dgv.SelectedRows(i).Cells(LookupString(262419)).Value.ToString + LookupString(684348) + dgv.SelectedRows(i).Cells(LookupString(533754)).Value.ToString
                            lngID = dgv.SelectedRows(i).Cells(LookupString(325323)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                ' In prompting mode, a locked row gets an information box naming
                                ' the lock owner from aMessages and is not deleted.
                                If aMessages.ContainsKey(lngID) Then
                                    MsgBox(LookupString(316319) + strMsgAP + LookupString(627011) + aMessages(lngID) + LookupString(684324), _
                                           MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    Dim strAnfrage As String = LookupString(684295) + strMsgAP + LookupString(154674)
                                    If MsgBox(strAnfrage, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(80167), lngID, LookupString(80167))
                                    End If
                                End If
                            Else
                                ' In no-prompt mode, locked rows are skipped silently here and
                                ' reported together after the loop.
                                If aMessages.ContainsKey(lngID) Then

                                    Continue For
                                Else
                                    ValidateAndUpdate(LookupString(80167), lngID, LookupString(80167))
                                End If
                            End If
                        Next
                        ' The summary is shown only in no-prompt mode and only when at least one
                        ' row was locked. Exactly one lock picks the singular frame texts; two or
                        ' more pick the plural ones.
                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                            If aMessages.Count = 1 Then
                                strErrMsg = LookupString(684298) + strErrMsg + LookupString(684414)
                            Else
                                strErrMsg = LookupString(684363) + strErrMsg + LookupString(685725)
                            End If
                            If aMessages.Count > 0 Then
                                MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                            End If
                        End If
                    ' Site and object deletion. The tab chooses the prefix text and the lock
                    ' messages. The delete step runs three calls for each confirmed ID.
                    Case AppGlobals.SelectedTabNames.Baustellen, AppGlobals.SelectedTabNames.Objekte
                        Dim strMsgO As String
                        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Baustellen Then
                            strMsgO = LookupString(685810)
                        Else
                            strMsgO = LookupString(685796)
                        End If
                        Dim strZus As String
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            ' The ID comes straight from the cell's Value through implicit
                            ' conversion. The same archive-ID column is the key for the lock
                            ' check.
                            lngID = dgv.SelectedRows(i).Cells(LookupString(78626)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then

                                strZus = GetLockOwnerName(LookupString(78720), LookupString(78626), lngID)

                                If strZus.Length > 0 Then
                                    ' A locked row gets a tab-specific information box and is not
                                    ' deleted.
                                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Baustellen Then
                                        MsgBox(LookupString(685801) + dgv.SelectedRows(i).Cells(LookupString(43860)).Value.ToString + LookupString(685775), MsgBoxStyle.Information, LookupString(29299))
                                    Else
                                        MsgBox(LookupString(685687) + dgv.SelectedRows(i).Cells(LookupString(43860)).Value.ToString + LookupString(685679), MsgBoxStyle.Information, LookupString(29299))
                                    End If

                                Else
                                    Dim strSTo As String = LookupString(685994)
                                    strSTo = strSTo + LookupString(686029) + lngID.ToString
                                    ' The warning gets an extra closing text when the query finds
                                    ' rows, and otherwise ends in a plain question.
                                    dbStatus.HoleDaten(strSTo, True, False)
                                    Dim strKO As String = dgv.SelectedRows(i).Cells(LookupString(43860)).Value.ToString
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        Dim tmpFirmaDbSTO As String = dbStatus.Tabelle.Rows(0).Item(LookupString(1783)).ToString
                                        strZus = strMsgO + LookupString(176298) + strKO + LookupString(685858)
                                        strZus = strZus + LookupString(629244)
                                    Else
                                        strZus = strMsgO + LookupString(176298) + strKO + LookupString(154674)
                                    End If
                                    If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ' RemoveNodesAndRebuildTree, NullifyColumnValues and
                                        ' ValidateAndUpdate run in the same order on both paths. A
                                        ' change to one path should keep that order in the other.
                                        RemoveNodesAndRebuildTree(lngID)
                                        NullifyColumnValues(lngID)
                                        ValidateAndUpdate(LookupString(78720), lngID, LookupString(78720))
                                    End If
                                End If
                            Else
                                ' The no-prompt branch collects locked names into strErrMsg and
                                ' counts them, in the same way as the Arbeitsmittel case.
                                strZus = GetLockOwnerName(LookupString(78720), LookupString(78626), lngID)
                                If strZus.Length > 0 Then
                                    If strErrMsg = "" Then
                                        strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(43860)).Value.ToString + LookupString(14645)
                                    Else
                                        strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(43860)).Value.ToString + LookupString(14645)
                                    End If
                                    intAnzSuccess = intAnzSuccess + 1
                                Else


                                    RemoveNodesAndRebuildTree(lngID)
                                    NullifyColumnValues(lngID)
                                    ValidateAndUpdate(LookupString(78720), lngID, LookupString(78720))
                                End If
                            End If
                        Next
                        ' The summary frame depends on both the tab and whether exactly one row
                        ' was locked, which gives four possible frame pairs.
                        If strErrMsg.Length > 0 Then
                            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Baustellen Then
                                If intAnzSuccess = 1 Then
                                    strErrMsg = LookupString(685941) + strErrMsg + LookupString(685932)
                                Else
                                    strErrMsg = LookupString(685205) + strErrMsg + LookupString(685195)
                                End If
                            Else
                                If intAnzSuccess = 1 Then
                                    strErrMsg = LookupString(685104) + strErrMsg + LookupString(685097)
                                Else
                                    strErrMsg = LookupString(685141) + strErrMsg + LookupString(685134)
                                End If
                            End If
                            MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                        End If
                    ' Qualification deletion. A row whose flag column, named by
                    ' LookupString(16272), equals 1 is refused with a warning in both modes. A
                    ' DBNull flag is treated as not set.
                    Case AppGlobals.SelectedTabNames.Qualifikationen
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(54450)).Value.ToString
                            If Not dgv.SelectedRows(i).Cells(LookupString(16272)).Value Is DBNull.Value Then
                                If CInt(dgv.SelectedRows(i).Cells(LookupString(16272)).Value) = 1 Then
                                    MsgBox(dgv.SelectedRows(i).Cells(LookupString(12567)).Value.ToString + LookupString(685558), MsgBoxStyle.Exclamation, LookupString(29299))
                                    ' Continue For skips only the refused row; later rows are
                                    ' still processed.
                                    Continue For
                                End If
                            End If
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(685361)
                                strQuery = strQuery + LookupString(686831) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(12567)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    ' The wording depends on the count: one record uses
                                    ' LookupString(686798), and more use the count followed by
                                    ' LookupString(572283).
                                    Dim intAnzQ As Integer = dbStatus.Tabelle.Rows.Count
                                    Dim strZus2 As String
                                    If intAnzQ = 1 Then
                                        strZus2 = LookupString(686798)
                                    Else
                                        strZus2 = intAnzQ.ToString + LookupString(572283)
                                    End If
                                    Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(16170)).ToString
                                    strZus = LookupString(384061) + strNameQ + LookupString(626539) + strZus2 + LookupString(626522)
                                    strZus = strZus + LookupString(686641)
                                    strZus = strZus + LookupString(686715)
                                    strZus = strZus + LookupString(629244)
                                Else
                                    strZus = LookupString(687023)
                                    strZus = strZus + LookupString(687045)
                                    strZus = strZus + LookupString(629244)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(12573), lngID, LookupString(12573))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(12573), lngID, LookupString(12573))
                            End If
                        Next
                    ' Training deletion. The ID comes straight from the cell's Value. The first
                    ' result row's field named by LookupString(16170) goes into the warning.
                    Case AppGlobals.SelectedTabNames.Schulungen
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(79908)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(686862)
                                strQuery = strQuery + LookupString(686133) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(53036)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(16170)).ToString
                                    strZus = LookupString(320806) + strNameQ + LookupString(686103) + tmpFirmadbWeGpv + LookupString(629129)
                                    strZus = strZus + LookupString(686090)
                                    strZus = strZus + LookupString(686155)
                                Else
                                    strZus = LookupString(686494) + strNameQ + LookupString(154674)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(80083), lngID, LookupString(80083))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(80083), lngID, LookupString(80083))
                            End If
                        Next
                    ' Training location deletion. Both the confirmed path and the no-prompt path
                    ' run the pfcSqlCmd call for the ID before ValidateAndUpdate.
                    Case AppGlobals.SelectedTabNames.Schulungsorte
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim row As DataGridViewRow = dgv.SelectedRows(i)
                            lngID = dgv.SelectedRows(i).Cells(LookupString(369892)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(686467)
                                strQuery = strQuery + LookupString(686365) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(369722)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(16170)).ToString
                                    strZus = LookupString(628026) + strNameQ + LookupString(686459) + tmpFirmadbWeGpv + LookupString(629129)
                                    strZus = strZus + LookupString(686428)
                                    strZus = strZus + LookupString(687751)
                                Else
                                    strZus = LookupString(687830) + strNameQ + LookupString(154674)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ' pfcSqlCmd runs the resource command with the ID appended,
                                    ' before the record itself is deleted.
                                    dbStatus.pfcSqlCmd(LookupString(687815) + lngID.ToString, False)
                                    ValidateAndUpdate(LookupString(81594), lngID, LookupString(80154))
                                End If
                            Else
                                dbStatus.pfcSqlCmd(LookupString(687815) + lngID.ToString, False)
                                ValidateAndUpdate(LookupString(81594), lngID, LookupString(80154))
                            End If
                        Next
                    ' Instruction-record deletion follows the same query–warn–confirm pattern as
                    ' Schulungen, with its own texts and ID column.
                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(54418)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(687645)
                                strQuery = strQuery + LookupString(687894) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(12669)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(16170)).ToString
                                    strZus = LookupString(466896) + strNameQ + LookupString(686103) + tmpFirmadbWeGpv + LookupString(687999)
                                    strZus = strZus + LookupString(687970)
                                    strZus = strZus + LookupString(687252)
                                Else
                                    strZus = LookupString(341757) + strNameQ + LookupString(154674)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(80141), lngID, LookupString(80141))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(80141), lngID, LookupString(80141))
                            End If
                        Next
                    ' Instruction deletion reads its ID from the column named by
                    ' LookupString(629298), not from the column the first pass used.
                    Case AppGlobals.SelectedTabNames.Unterweisungen
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(629298)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(687338)
                                strQuery = strQuery + LookupString(687598) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(53036)).Value.ToString
                                ' Any result row adds the fixed reference warning; no field of the
                                ' result is inserted.
                                If dbStatus.AnzahlZeilen > 0 Then

                                    strZus = LookupString(320996) + strNameQ + LookupString(687415)
                                    strZus = strZus + LookupString(687403)
                                    strZus = strZus + LookupString(629244)
                                Else
                                    strZus = LookupString(687446) + strNameQ + LookupString(154674)
                                End If
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(80151), lngID, LookupString(80151))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(80151), lngID, LookupString(80151))
                            End If
                        Next
                    ' Examination deletion, shared by two tabs. In prompting mode up to three
                    ' outcomes are possible: references found by the first query, references found
                    ' by a second query, or none. Each ends in its own confirmation box.
                    Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(14062)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(687431)
                                ' This query text is the resource string followed directly by the
                                ' ID, with no middle resource string.
                                strQuery = strQuery + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(12633)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(16170)).ToString
                                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                        strZus = LookupString(680522) + strNameQ + LookupString(680855)
                                        strZus = strZus + LookupString(680942)
                                        strZus = strZus + LookupString(680807)
                                    Else
                                        strZus = LookupString(629256) + strNameQ + LookupString(680855)
                                        strZus = strZus + LookupString(680191)
                                    End If
                                    strZus = strZus + LookupString(680039)
                                    strZus = strZus + LookupString(680003)
                                    ' This box uses the title LookupString(680240), while the
                                    ' other two outcomes use LookupString(623978).
                                    If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(680240)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(80254), lngID, LookupString(680210)) 'löschen Prüfung
                                    End If
                                Else
                                    ' Runs only when the first query found nothing. Its first
                                    ' row's field named by LookupString(106064) is read into a
                                    ' local.
                                    strQuery = LookupString(680194) & lngID
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    strNameQ = dgv.SelectedRows(i).Cells(LookupString(12633)).Value.ToString
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        Dim strNameAMV As String = dbStatus.Tabelle.Rows(0).Item(LookupString(106064)).ToString
                                        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                            strZus = LookupString(680522) + strNameQ + LookupString(681516)
                                            strZus = strZus + LookupString(680942)
                                            strZus = strZus + LookupString(680807)
                                        Else
                                            strZus = LookupString(629256) + strNameQ + LookupString(681580)
                                            strZus = strZus + LookupString(680191)
                                        End If
                                        strZus = strZus + LookupString(680039)
                                        strZus = strZus + LookupString(680003)
                                        If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                            ValidateAndUpdate(LookupString(80254), lngID, LookupString(680210)) 'löschen Prüfung
                                        End If
                                    Else
                                        ' With neither kind of reference, the tab chooses a plain
                                        ' question framed by LookupString(154674).
                                        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                                            strZus = LookupString(681887) + strNameQ + LookupString(154674)
                                        Else
                                            strZus = LookupString(339383) + strNameQ + LookupString(154674)
                                        End If
                                        If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                            ValidateAndUpdate(LookupString(80254), lngID, LookupString(680210)) 'löschen Prüfung
                                        End If
                                    End If
                                End If
                            Else
                                ValidateAndUpdate(LookupString(80254), lngID, LookupString(680210)) 'löschen Prüfung
                            End If
                        Next
                    ' Examination-group deletion, shared by two tabs, with the same three-outcome
                    ' structure as the examination case. No no-prompt branch exists, so in
                    ' no-prompt mode this case deletes nothing.
                    Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(110020)).Value
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim strQuery As String = LookupString(681968)
                                strQuery = strQuery + LookupString(681122) + lngID.ToString
                                dbStatus.HoleDaten(strQuery, True, False)
                                Dim strZus As String
                                Dim strNameQ As String = dgv.SelectedRows(i).Cells(LookupString(106064)).Value.ToString
                                If dbStatus.AnzahlZeilen > 0 Then
                                    Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(16170)).ToString
                                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                                        strZus = LookupString(681091) + strNameQ + LookupString(686103) + tmpFirmadbWeGpv + LookupString(687999)
                                        strZus = strZus + LookupString(681214)
                                        strZus = strZus + LookupString(681017)
                                    Else
                                        strZus = LookupString(629531) + strNameQ + LookupString(686103) + tmpFirmadbWeGpv + LookupString(687999)
                                        strZus = strZus + LookupString(681078)
                                        strZus = strZus + LookupString(681380)
                                    End If
                                    If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(81557), lngID, LookupString(81557))
                                    End If
                                Else
                                    'Untersuchung abfrage ob Untersuchungen zugeordnet sind
                                    strQuery = LookupString(681444) + lngID.ToString
                                    dbStatus.HoleDaten(strQuery, True, False)
                                    strNameQ = dgv.SelectedRows(i).Cells(LookupString(106064)).Value.ToString
                                    If dbStatus.AnzahlZeilen > 0 Then
                                        Dim tmpFirmadbWeGpv As String = dbStatus.Tabelle.Rows(0).Item(LookupString(12633)).ToString
                                        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                                            strZus = LookupString(682638) + strNameQ + LookupString(682709) + tmpFirmadbWeGpv + LookupString(687999)
                                            strZus = strZus + LookupString(682544)
                                            strZus = strZus + LookupString(682582)
                                        Else
                                            strZus = LookupString(629531) + strNameQ + LookupString(682709) + tmpFirmadbWeGpv + LookupString(687999)
                                            strZus = strZus + LookupString(681078)
                                            strZus = strZus + LookupString(681380)
                                        End If
                                        If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                            ValidateAndUpdate(LookupString(81557), lngID, LookupString(81557))
                                        End If
                                    Else
                                        ' With neither query returning rows, a plain question is
                                        ' asked before deletion.
                                        strZus = LookupString(682910) + strNameQ + LookupString(154674)
                                        If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                            ValidateAndUpdate(LookupString(81557), lngID, LookupString(81557))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    ' Staff-assignment deletion. The first loop records locks in aMessages only;
                    ' unlike the other two-loop cases, strErrMsg is not built here.
                    Case AppGlobals.SelectedTabNames.Personaleinsatz
                        Dim strZus As String

                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMehrfachAuswMitarbeiter As String = GetLockOwnerName(LookupString(390661), LookupString(227), CInt(dgv.SelectedRows(i).Cells(LookupString(227)).Value))
                            If strMehrfachAuswMitarbeiter.Length > 0 Then
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(227)).Value), strMehrfachAuswMitarbeiter)
                            End If
                        Next
                        strZus = ""
                        ' Here the ID cell text is converted implicitly. The first pass used
                        ' TryParse instead, so a non-numeric ID that was skipped there throws
                        ' here.
                        For Each row As DataGridViewRow In dgv.SelectedRows
                            lngID = row.Cells(LookupString(227)).Value.ToString
                            dbLie.HoleDaten(LookupString(682893) + lngID.ToString, True, False)

                            If dbLie.AnzahlZeilen > 0 Then
                                ' A locked assignment gets an information box built from the first
                                ' result row's field named by LookupString(12793). The box is
                                ' shown in both modes, and none of its rows are deleted.
                                If aMessages.ContainsKey(lngID) = True Then
                                    strErrMsg = LookupString(682965) + dbLie.Tabelle.Rows(0).Item(LookupString(12793)).ToString + LookupString(684414)
                                    MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    For j = 0 To dbLie.AnzahlZeilen - 1
                                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                                            ' For each result row, DeleteRecords receives that
                                            ' row's ID text before the row is marked deleted. That
                                            ' marking is later saved by Speichern.
                                            DeleteRecords(dbLie.Tabelle.Rows(j).Item(LookupString(227)).ToString)
                                            dbLie.Tabelle.Rows(j).Delete()
                                        Else
                                            Dim strZusatz As String = ""
                                            Dim lngID1 As String = lngID.ToString
                                            ' Runs the same query as the first pass. When it finds
                                            ' a person, that person's name and two extra texts go
                                            ' in front of the final question.
                                            dbMismatch.HoleDaten(LookupString(623157) + lngID1 + LookupString(392110), True, False)
                                            If dbMismatch.AnzahlZeilen > 0 Then
                                                Dim strTmp As String = FormatPersonName(CInt(dbMismatch.Tabelle.Rows(0).Item(LookupString(81017)).ToString), True)
                                                strZusatz = LookupString(682955) + row.Cells(LookupString(12793)).Value.ToString + LookupString(682786) + strTmp + LookupString(682758)
                                                strZusatz = strZusatz + LookupString(682870)
                                            End If
                                            strZusatz = strZusatz + LookupString(682820) + row.Cells(LookupString(12793)).Value.ToString + LookupString(626334)
                                            If MsgBox(strZusatz, MsgBoxStyle.YesNo, LookupString(40979)) = MsgBoxResult.Yes Then
                                                DeleteRecords(dbLie.Tabelle.Rows(j).Item(LookupString(227)).ToString)
                                                dbLie.Tabelle.Rows(j).Delete()
                                            End If
                                        End If
                                    Next
                                End If
                                ' Called after every ID whose query returned rows, including
                                ' locked ones. For a locked ID no row was marked, so there are no
                                ' deletions to save.
                                dbLie.Speichern("", Nothing)
                            End If
                        Next
                    ' Risk-assessment deletion uses the two-loop lock pattern: record the locks,
                    ' then delete or prompt, then show one summary in no-prompt mode.
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        Dim strLock As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            strLock = GetLockOwnerName(LookupString(80238), LookupString(144166), CInt(dgv.SelectedRows(i).Cells(LookupString(144166)).Value))
                            If strLock.Length > 0 Then
                                If strErrMsg = "" Then
                                    strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString + LookupString(14645)
                                Else
                                    strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString + LookupString(14645)
                                End If
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(144166)).Value), strLock)
                            End If
                        Next
                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMsgGB As String = dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString
                            lngID = dgv.SelectedRows(i).Cells(LookupString(144166)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                If aMessages.ContainsKey(lngID) Then
                                    MsgBox(LookupString(320866) + strMsgGB + LookupString(627011) + aMessages(lngID) + LookupString(684324), _
                                           MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    Dim strAnfrage As String = LookupString(682151) + strMsgGB + LookupString(626334)
                                    If MsgBox(strAnfrage, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(80238), lngID, LookupString(80238))
                                    End If
                                End If
                            Else
                                If aMessages.ContainsKey(lngID) Then

                                    Continue For
                                Else
                                    ValidateAndUpdate(LookupString(80238), lngID, LookupString(80238))
                                End If
                            End If
                        Next
                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                            If aMessages.Count = 1 Then
                                strErrMsg = LookupString(682126) + strErrMsg + LookupString(684414)
                            Else
                                strErrMsg = LookupString(682209) + strErrMsg + LookupString(685725)
                            End If
                            If aMessages.Count > 0 Then
                                MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                            End If
                        End If
                    ' Deletion for the three SiGePlan tabs. The first loop keys aMessages by the
                    ' column named by LookupString(34115). The second loop checks the ID read from
                    ' the column named by LookupString(35154) against that dictionary.
                    Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu

                        Dim strLock As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            strLock = GetLockOwnerName(LookupString(61237), LookupString(34115), CInt(dgv.SelectedRows(i).Cells(LookupString(34115)).Value))
                            If strLock.Length > 0 Then
                                If strErrMsg = "" Then
                                    strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(58040)).Value.ToString + LookupString(14645)
                                Else
                                    strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(58040)).Value.ToString + LookupString(14645)
                                End If
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(34115)).Value), strLock)
                            End If
                        Next

                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMsg1 As String = dgv.SelectedRows(i).Cells(LookupString(58040)).Value.ToString
                            lngID = dgv.SelectedRows(i).Cells(LookupString(35154)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                If aMessages.ContainsKey(lngID) Then
                                    MsgBox(LookupString(628820) + strMsg1 + LookupString(627011) + aMessages(lngID) + LookupString(684324), _
                                           MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    Dim strAnfrage As String
                                    ' When the archive column holds a value, the prompt includes
                                    ' the text GetNodeStatus returns for that archive ID. Without
                                    ' a value, a plain question is asked.
                                    If Not dgv.SelectedRows(i).Cells(LookupString(78626)).Value Is DBNull.Value Then
                                        Dim archivId As Integer = CInt(dgv.SelectedRows(i).Cells(LookupString(78626)).Value.ToString)
                                        Dim strItemString As String = GetNodeStatus(archivId, 2)
                                        strAnfrage = LookupString(628820) + strMsg1 + LookupString(682018) + strItemString + LookupString(625223)
                                        strAnfrage = strAnfrage + LookupString(629244)
                                    Else
                                        strAnfrage = LookupString(682012) + strMsg1 + LookupString(626334)
                                    End If
                                    If MsgBox(strAnfrage, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(61237), lngID, LookupString(61237))
                                    End If
                                End If
                            Else
                                If aMessages.ContainsKey(lngID) Then

                                    Continue For
                                Else
                                    ValidateAndUpdate(LookupString(61237), lngID, LookupString(61237))
                                End If
                            End If
                        Next
                        ' The summary frame is singular for exactly one lock and plural otherwise.
                        ' It is shown only when at least one row was locked.
                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                            If aMessages.Count = 1 Then
                                strErrMsg = LookupString(577988) + strErrMsg + LookupString(684414)
                            Else
                                strErrMsg = LookupString(682098) + strErrMsg + LookupString(685725)
                            End If
                            If aMessages.Count > 0 Then
                                MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                            End If
                        End If

                    ' Same pattern as the other SiGePlan tabs, but lock keys come from the column
                    ' named by LookupString(227), the delete ID from LookupString(45339), and
                    ' ValidateAndUpdate gets LookupString(682050) as its third argument.
                    Case AppGlobals.SelectedTabNames.SiGePlanDirekt

                        Dim strLock As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            strLock = GetLockOwnerName(LookupString(199825), LookupString(227), CInt(dgv.SelectedRows(i).Cells(LookupString(227)).Value))
                            If strLock.Length > 0 Then
                                If strErrMsg = "" Then
                                    strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(35555)).Value.ToString + LookupString(14645)
                                Else
                                    strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(35555)).Value.ToString + LookupString(14645)
                                End If
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(227)).Value), strLock)
                            End If
                        Next

                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMsg1 As String = dgv.SelectedRows(i).Cells(LookupString(35555)).Value.ToString
                            lngID = dgv.SelectedRows(i).Cells(LookupString(45339)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                If aMessages.ContainsKey(lngID) Then
                                    MsgBox(LookupString(628820) + strMsg1 + LookupString(627011) + aMessages(lngID) + LookupString(684324), _
                                           MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    Dim strAnfrage As String
                                    If Not dgv.SelectedRows(i).Cells(LookupString(78626)).Value Is DBNull.Value Then
                                        Dim archivId As Integer = CInt(dgv.SelectedRows(i).Cells(LookupString(78626)).Value.ToString)
                                        Dim strItemString As String = GetNodeStatus(archivId, 2)
                                        strAnfrage = LookupString(628820) + strMsg1 + LookupString(682018) + strItemString + LookupString(625223)
                                        strAnfrage = strAnfrage + LookupString(629244)
                                    Else
                                        strAnfrage = LookupString(682012) + strMsg1 + LookupString(626334)
                                    End If
                                    If MsgBox(strAnfrage, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(199825), lngID, LookupString(682050))
                                    End If
                                End If
                            Else
                                If aMessages.ContainsKey(lngID) Then

                                    Continue For
                                Else
                                    ValidateAndUpdate(LookupString(199825), lngID, LookupString(682050))
                                End If
                            End If
                        Next
                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                            If aMessages.Count = 1 Then
                                strErrMsg = LookupString(577988) + strErrMsg + LookupString(684414)
                            Else
                                strErrMsg = LookupString(682098) + strErrMsg + LookupString(685725)
                            End If
                            If aMessages.Count > 0 Then
                                MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                            End If
                        End If
                    ' Document deletion with the two-loop lock pattern. The archive text in the
                    ' prompt is read from the column named by LookupString(322403).
                    Case AppGlobals.SelectedTabNames.Unterlagen
                        Dim strLock As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            strLock = GetLockOwnerName(LookupString(80207), LookupString(325182), CInt(dgv.SelectedRows(i).Cells(LookupString(325182)).Value))
                            If strLock.Length > 0 Then
                                If strErrMsg = "" Then
                                    strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(323830)).Value.ToString + LookupString(14645)
                                Else
                                    strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(323830)).Value.ToString + LookupString(14645)
                                End If
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(325182)).Value), strLock)
                            End If
                        Next

                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMsg1 As String = dgv.SelectedRows(i).Cells(LookupString(323830)).Value.ToString
                            lngID = dgv.SelectedRows(i).Cells(LookupString(325182)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                If aMessages.ContainsKey(lngID) Then
                                    MsgBox(LookupString(316405) + strMsg1 + LookupString(627011) + aMessages(lngID) + LookupString(684324), _
                                           MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    Dim strAnfrage As String
                                    ' When the archive column holds a value, the prompt includes
                                    ' the text GetNodeStatus returns for that archive ID. Without
                                    ' a value, a plain question is asked.
                                    If Not dgv.SelectedRows(i).Cells(LookupString(322403)).Value Is DBNull.Value Then
                                        Dim archivId As Integer = CInt(dgv.SelectedRows(i).Cells(LookupString(322403)).Value.ToString)
                                        Dim strItemString As String = GetNodeStatus(archivId, 2)
                                        strAnfrage = LookupString(316405) + strMsg1 + LookupString(682018) + strItemString + LookupString(625223)
                                        strAnfrage = strAnfrage + LookupString(629244)
                                    Else
                                        strAnfrage = LookupString(682418) + strMsg1 + LookupString(626334)
                                    End If
                                    If MsgBox(strAnfrage, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(43516), lngID, LookupString(196403))
                                    End If
                                End If
                            Else
                                If aMessages.ContainsKey(lngID) Then

                                    Continue For
                                Else
                                    ValidateAndUpdate(LookupString(43516), lngID, LookupString(196403))
                                End If
                            End If
                        Next
                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                            If aMessages.Count = 1 Then
                                strErrMsg = LookupString(682391) + strErrMsg + LookupString(684414)
                            Else
                                strErrMsg = LookupString(682392) + strErrMsg + LookupString(685725)
                            End If
                            If aMessages.Count > 0 Then
                                MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                            End If
                        End If
                    ' Notice deletion with the two-loop lock pattern. The archive column for the
                    ' prompt is named by LookupString(148718).
                    Case AppGlobals.SelectedTabNames.Aushang
                        Dim strLock As String
                        For i = 0 To dgv.SelectedRows.Count - 1
                            strLock = GetLockOwnerName(LookupString(149073), LookupString(149081), CInt(dgv.SelectedRows(i).Cells(LookupString(149081)).Value))
                            If strLock.Length > 0 Then
                                If strErrMsg = "" Then
                                    strErrMsg = LookupString(14645) + dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString + LookupString(14645)
                                Else
                                    strErrMsg = strErrMsg + LookupString(359057) + dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString + LookupString(14645)
                                End If
                                aMessages.Add(CInt(dgv.SelectedRows(i).Cells(LookupString(149081)).Value), strLock)
                            End If
                        Next
                        For i = 0 To dgv.SelectedRows.Count - 1
                            Dim strMsgGB As String = dgv.SelectedRows(i).Cells(LookupString(13887)).Value.ToString
                            lngID = dgv.SelectedRows(i).Cells(LookupString(149081)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                If aMessages.ContainsKey(lngID) Then
                                    MsgBox(LookupString(682433) + strMsgGB + LookupString(627011) + aMessages(lngID) + LookupString(684324), _
                                           MsgBoxStyle.Information, LookupString(29299))
                                Else
                                    Dim strAnfrage As String
                                    ' As in the other archive-aware cases, a non-DBNull archive ID
                                    ' adds the GetNodeStatus text to the question.
                                    If Not dgv.SelectedRows(i).Cells(LookupString(148718)).Value Is DBNull.Value Then
                                        Dim archivId As Integer = CInt(dgv.SelectedRows(i).Cells(LookupString(148718)).Value.ToString)
                                        Dim strItemString As String = GetNodeStatus(archivId, 2)
                                        strAnfrage = LookupString(682433) + strMsgGB + LookupString(682018) + strItemString + LookupString(625223)
                                        strAnfrage = strAnfrage + LookupString(629244)
                                    Else
                                        strAnfrage = LookupString(682291) + strMsgGB + LookupString(626334)
                                    End If
                                    If MsgBox(strAnfrage, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        ValidateAndUpdate(LookupString(149073), lngID, LookupString(149073))
                                    End If
                                End If
                            Else
                                If aMessages.ContainsKey(lngID) Then

                                    Continue For
                                Else
                                    ValidateAndUpdate(LookupString(149073), lngID, LookupString(149073))
                                End If
                            End If
                        Next
                        If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                            If aMessages.Count = 1 Then
                                strErrMsg = LookupString(682283) + strErrMsg + LookupString(684414)
                            Else
                                strErrMsg = LookupString(682270) + strErrMsg + LookupString(685725)
                            End If
                            If aMessages.Count > 0 Then
                                MsgBox(strErrMsg, MsgBoxStyle.Information, LookupString(29299))
                            End If
                        End If
                    ' User deletion goes through AppGlobals.DataConnection instead of
                    ' AppGlobals.FDB. The row with ID 1 is refused in both modes with an
                    ' information box.
                    Case AppGlobals.SelectedTabNames.Benutzer
                        lngID = 0
                        Dim dbCHNR As New lorreVel.DBDaten(AppGlobals.DataConnection)
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(241915)).Value
                            If lngID = 1 Then
                                MsgBox(LookupString(682351), MsgBoxStyle.Information, LookupString(29299))
                            Else
                                Dim strZus As String = LookupString(683685)
                                If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                                    ' The three commands run in this fixed order, each with the ID
                                    ' appended. Both modes use the same order.
                                    dbCHNR.pfcSqlCmd(LookupString(683557) + lngID.ToString, False)
                                    dbCHNR.pfcSqlCmd(LookupString(683520) + lngID.ToString, False)
                                    dbCHNR.pfcSqlCmd(LookupString(683605) + lngID.ToString, False)
                                Else
                                    If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                        dbCHNR.pfcSqlCmd(LookupString(683557) + lngID.ToString, False)
                                        dbCHNR.pfcSqlCmd(LookupString(683520) + lngID.ToString, False)
                                        dbCHNR.pfcSqlCmd(LookupString(683605) + lngID.ToString, False)
                                    End If
                                End If
                            End If
                        Next
                    ' User-group deletion runs two commands on AppGlobals.DataConnection, in the
                    ' same order in both modes.
                    Case AppGlobals.SelectedTabNames.Benutzergruppe
                        lngID = 0
                        Dim dbCHNR2 As New lorreVel.DBDaten(AppGlobals.DataConnection)
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(516176)).Value
                            Dim strZus As String = LookupString(683955)
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoOhneAbfrage Then
                                dbCHNR2.pfcSqlCmd(LookupString(683831) + lngID.ToString, False)
                                dbCHNR2.pfcSqlCmd(LookupString(683794) + lngID.ToString, False)
                            Else
                                If MsgBox(strZus, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    dbCHNR2.pfcSqlCmd(LookupString(683831) + lngID.ToString, False)
                                    dbCHNR2.pfcSqlCmd(LookupString(683794) + lngID.ToString, False)
                                End If
                            End If
                        Next
                    ' Inspection-protocol deletion. bolDel is set back to True for every row, so a
                    ' No on one row does not block the rows after it.
                    Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                        lngID = 0
                        Dim strMsgBP, strMsgO As String
                        Dim bolDel As Boolean

                        Dim dbCHNR3 As New lorreVel.DBDaten(AppGlobals.FDB)
                        For i = 0 To dgv.SelectedRows.Count - 1
                            bolDel = True
                            lngID = dgv.SelectedRows(i).Cells(LookupString(548268)).Value.ToString
                            strMsgO = dgv.SelectedRows(i).Cells(LookupString(58040)).Value.ToString
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                strMsgBP = LookupString(683888) + strMsgO + LookupString(626334)
                                If MsgBox(strMsgBP, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.No Then
                                    bolDel = False
                                End If
                            End If
                            If bolDel = True Then
                                ' One command per confirmed ID, run on a query object created once
                                ' before the loop.
                                dbCHNR3.pfcSqlCmd(LookupString(683869) + lngID.ToString, False)
                            End If
                        Next
                    ' Mobile-device deletion. In prompting mode no box is shown:
                    ' lorreVel.clsWeb.mblBreakHands runs first, and the device is deleted only
                    ' when its result does not start with LookupString(462). The no-prompt mode
                    ' deletes directly.
                    Case AppGlobals.SelectedTabNames.MobileGeraete
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(227)).Value.ToString
                            Dim strMsgMG1, strMsgMG2, strMsgMG3 As String
                            For j = 0 To dgv.Columns.Count - 1
                                strMsgMG3 = dgv.Columns(j).Name

                            Next

                            strMsgMG2 = dgv.SelectedRows(i).Cells(LookupString(144257)).Value.ToString
                            strMsgMG1 = LookupString(683174) + strMsgMG2 + LookupString(683160)
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                Dim hand As String = lorreVel.clsWeb.mblBreakHands(AppGlobals.FDB, lngID, False, False)
                                If hand.StartsWith(LookupString(462)) = False Then
                                    ValidateAndUpdate(LookupString(573699), lngID, LookupString(573699))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(573699), lngID, LookupString(573699))
                            End If
                        Next
                    ' Mobile-transaction deletion. The prompt names the record by its ID cell and
                    ' asks before ValidateAndUpdate; the no-prompt mode deletes directly.
                    Case AppGlobals.SelectedTabNames.MobileVorgaenge
                        lngID = 0
                        For i = 0 To dgv.SelectedRows.Count - 1
                            lngID = dgv.SelectedRows(i).Cells(LookupString(227)).Value.ToString
                            Dim strMsgMV1, strMsgMV2, strMsgMV3 As String
                            For j = 0 To dgv.Columns.Count - 1
                                strMsgMV3 = dgv.Columns(j).Name

                            Next

                            strMsgMV2 = dgv.SelectedRows(i).Cells(LookupString(227)).Value.ToString
                            strMsgMV1 = LookupString(683252) + strMsgMV2 + LookupString(683160)
                            If intAntwort = Wegweiser.enumLöschAuswahl.LoMitAbfrage Then
                                If MsgBox(strMsgMV1, MsgBoxStyle.YesNo, LookupString(623978)) = MsgBoxResult.Yes Then
                                    ValidateAndUpdate(LookupString(573705), lngID, LookupString(573705))
                                End If
                            Else
                                ValidateAndUpdate(LookupString(573705), lngID, LookupString(573705))
                            End If
                        Next
                    ' Any tab without its own case here ends the method at this point. Exit Sub
                    ' skips the cursor reset at the end, so the cursor is reset here first.
                    Case Else
                        If bolUeber = True Then
                            My.Forms.frmUeber.Cursor = Cursors.Default
                        Else
                            My.Forms.frmMain.Cursor = Cursors.Default
                        End If
                        Exit Sub
                End Select
            Catch e1 As Exception
                ' Deletion errors are shown as a plain message box with the exception text.
                ' Control then falls through to the final cursor reset.
                MsgBox(e1.Message, MsgBoxStyle.OkOnly)
            End Try
        Catch ex As Exception
            ' Errors from the first pass or the dialog go to lorreVel.clsJvErr.jvErr with the
            ' exception and the title LookupString(29313).
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
        ' Reached after normal completion and after either Catch, so the chosen form's cursor
        ' never stays on the wait cursor on those paths.
        If bolUeber = True Then
            My.Forms.frmUeber.Cursor = Cursors.Default
        Else
            My.Forms.frmMain.Cursor = Cursors.Default
        End If
    End Sub

End Module
