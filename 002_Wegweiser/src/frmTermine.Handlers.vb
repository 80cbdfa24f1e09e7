' Handles this appointment form's events and fills and reshapes EntriesGrid. The refresh button
' sets a quarter time span and, when _isDirty is set, moves the start date to the first day of its
' quarter before UpdateView redraws. Each category checkbox either loads its appointments for the
' StartDate–EndDate range or removes rows of its category, then always calls SortGrid and
' UpdateSummary in that order. The category handlers set the shared _filterActive flag on entry
' and clear it at points in their flow, and they may switch DayRadio and WeekRadio. Double-click
' or Enter on a row opens a modal detail form chosen by the row's kind and reloads the grid unless
' the dialog was cancelled.
Option Explicit On
Option Infer Off


Partial Public Class frmTermine
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------------------
    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles RefreshButton.Click
        '-------------------------------------------------------------------------------------------
        InitializeControls()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub InitializeControls()
        'Zeiten durchblättern.
        '-------------------------------------------------------------------------------------------
        SettingsStore.TimeSpanValue = SettingsStore.TimeSpanUnit.einQuartal
        ' Button styles are reset first, so the refresh button's header colour and flat border set
        ' next are not overwritten by the reset.
        ResetButtonStyles()
        RefreshButton.ForeColor = _headerColor
        RefreshButton.FlatStyle = FlatStyle.Flat
        RefreshButton.FlatAppearance.BorderColor = lorreVel.modShared.lbrCol
        ToolTipHelp.SetToolTip(EditButton, ResourceStrings.LookupString(486027))
        ToolTipHelp.SetToolTip(NewButton, ResourceStrings.LookupString(486119))
        ' The date is only moved to the quarter start when the form is flagged dirty; otherwise
        ' the user's current start date is kept.
        If _isDirty Then
            'Den ersten Tag des Quartals ermitteln.
            Dim dtErsterTag As Date
            Dim sErsterTag As String
            Dim iMonat As Integer
            Dim iJahr As Integer
            Dim iMonEr As Integer

            ' Month and year come from the start picker's value, and the Select below maps the
            ' month to the first month of its quarter, so a month of 8 gives iMonEr 7 and a month
            ' of 12 gives 10.
            iMonat = StartDate.Datum.Value.Date.Month
            iJahr = StartDate.Datum.Value.Year
            iMonEr = 1

            Select Case iMonat
                Case 1, 2, 3
                    iMonEr = 1
                Case 4, 5, 6
                    iMonEr = 4
                Case 7, 8, 9
                    iMonEr = 7
                Case 10, 11, 12
                    iMonEr = 10
            End Select
            ' The first-of-quarter date is built as text from two resource strings around the
            ' month and year and then parsed by CDate, so the result depends on the current
            ' culture's date parsing.
            sErsterTag = ResourceStrings.LookupString(484693) & iMonEr.ToString & ResourceStrings.LookupString(22237) & iJahr.ToString
            dtErsterTag = CDate(sErsterTag)

            StartDate.Datum.Value = dtErsterTag
            StartDate.Datum.Value = dtErsterTag
        End If
        ' Runs after the optional date change, so the view is built from the adjusted start date.
        UpdateView(True)

    End Sub


    '-------------------------------------------------------------------------------------------
    Private Sub OnShowReportDesignClick(sender As Object, e As EventArgs) Handles SearchButton.Click
        '-------------------------------------------------------------------------------------------
        Dim items As List(Of String) = New List(Of String)
        ' Eleven resource strings are collected in this fixed order and passed with the grid and a
        ' title string to DesignMitGrid, which receives EntriesGrid itself rather than a copy of
        ' its rows.
        Dim clsB As clsBerichteKreieren = New clsBerichteKreieren

        items.Add(ResourceStrings.LookupString(15947))
        items.Add(ResourceStrings.LookupString(254628))
        items.Add(ResourceStrings.LookupString(150109))
        items.Add(ResourceStrings.LookupString(484785))
        items.Add(ResourceStrings.LookupString(16319))
        items.Add(ResourceStrings.LookupString(15947))
        items.Add(ResourceStrings.LookupString(16309))
        items.Add(ResourceStrings.LookupString(15608))
        items.Add(ResourceStrings.LookupString(16294))
        items.Add(ResourceStrings.LookupString(484456))
        items.Add(ResourceStrings.LookupString(102165))
        clsB.DesignMitGrid(EntriesGrid, ResourceStrings.LookupString(283446), items)

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnGridCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles EntriesGrid.CellDoubleClick
        '-------------------------------------------------------------------------------------------
        If e.RowIndex < 0 Then Exit Sub
        ' A RowIndex below zero is a header double-click, which is ignored so that only data rows
        ' open a detail form.
        OpenSelectedTermin()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnGridKeyDown(sender As Object, e As KeyEventArgs) Handles EntriesGrid.KeyDown
        '-------------------------------------------------------------------------------------------
        If e.KeyCode = Keys.Return Then
            ' Enter opens the same detail form as a double-click does.
            OpenSelectedTermin()
            ' Marking the key as handled stops the grid's own Enter handling, which would
            ' otherwise move the selection to the next row before the user sees the dialog.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Reads the kind cell of the first selected row to pick a detail form, fills that form's
    ''' properties from the row's cells, and shows it modally. The grid is reloaded afterwards
    ''' unless the dialog was cancelled. Any exception, including having no selected row, is caught
    ''' and reported through jvErr.
    ''' </summary>
    Private Sub OpenSelectedTermin()
        '-------------------------------------------------------------------------------------------
        Try
            Dim objF As Object = Nothing
            ' The row index is saved before the dialog opens, so the same row can be reselected
            ' once the grid may have been reloaded.
            Dim xxRowIdx As Integer = EntriesGrid.SelectedRows(0).Index
            With EntriesGrid.SelectedRows(0)
                Dim i As Integer
                Dim xxTermin As System.Windows.Forms.DialogResult
                ' The kind cell holds an integer that is converted to the TerminArt enum, and that
                ' value alone decides which form class objF becomes.
                Select Case CType(CType(.Cells(ResourceStrings.LookupString(46883)).Value, Integer), TerminArt)

                    Case TerminArt.Baustelle
                        objF = New frmBaustelle()
                        ' OERecht is only set to 1 when the permission cell contains the marker
                        ' text; otherwise the form keeps its own default.
                        If .Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(486103)) Then
                            CType(objF, frmBaustelle).OERecht = 1
                        End If
                        CType(objF, frmBaustelle).ObjID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                        ' The form's navigation list receives one entry pairing the row's ID,
                        ' parsed from text to Integer, with the row's text column, so the ID cell
                        ' must hold a number.
                        CType(objF, frmBaustelle).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer), .Cells(ResourceStrings.LookupString(50757)).Value.ToString))
                    Case TerminArt.Objekt
                        objF = New frmObjekt()
                        CType(objF, frmObjekt).ObjID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                        If .Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(486103)) Then
                            CType(objF, frmObjekt).OERecht = 1
                        End If
                        CType(objF, frmObjekt).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer), .Cells(ResourceStrings.LookupString(50757)).Value.ToString))

                    Case TerminArt.Arbeitsmittel
                        ' The CaseModeAm setting decides between two forms: frmArbPruefZwng
                        ' receives the ID as an Integer, while frmPruefgBp receives it as text in
                        ' TerminID.
                        If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Then
                            objF = New frmArbPruefZwng()
                            CType(objF, frmArbPruefZwng).ID = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer)
                            CType(objF, frmArbPruefZwng).PrmSt = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32602))
                            CType(objF, frmArbPruefZwng).bVonTermine = True
                        Else
                            objF = New frmPruefgBp()
                            ' Prmst starts from the stored access right and is then raised to 1
                            ' when the permission cell carries the marker.
                            CType(objF, frmPruefgBp).Prmst = AppGlobals.GetAccessRight(ResourceStrings.LookupString(32602))
                            If .Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(486103)) Then
                                CType(objF, frmPruefgBp).Prmst = 1
                            End If
                            CType(objF, frmPruefgBp).TerminID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                            CType(objF, frmPruefgBp).bPsa = False
                            CType(objF, frmPruefgBp).bVonTermine = True

                            ' strAmT is cut at the first occurrence of one separator string,
                            ' falling back to a second separator when the first is absent. For
                            ' example, with "AB" followed by a separator and "CD", IndexOf returns
                            ' 2 and strAMMittel becomes "AB"; with no separator the whole text is
                            ' used.
                            Dim strAmT As String = .Cells(ResourceStrings.LookupString(50757)).Value.ToString
                            i = strAmT.IndexOf(ResourceStrings.LookupString(486096))
                            If i = -1 Then
                                i = strAmT.IndexOf(ResourceStrings.LookupString(19217))
                            End If
                            If i = -1 Then
                                CType(objF, frmPruefgBp).strAMMittel = strAmT
                            Else
                                CType(objF, frmPruefgBp).strAMMittel = strAmT.Substring(0, i)
                            End If
                        End If


                    Case TerminArt.PersSicherArb
                        ' Same split as the Arbeitsmittel case, but driven by CaseModePsa and
                        ' using other access-right keys; the frmArbPruefZwng path here also sets
                        ' bAmType to False.
                        If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
                            objF = New frmArbPruefZwng()
                            CType(objF, frmArbPruefZwng).ID = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer)
                            CType(objF, frmArbPruefZwng).PrmSt = AppGlobals.GetAccessRight(ResourceStrings.LookupString(25064))
                            CType(objF, frmArbPruefZwng).bVonTermine = True
                            CType(objF, frmArbPruefZwng).bAmType = False
                        Else
                            objF = New frmPruefgBp()
                            CType(objF, frmPruefgBp).TerminID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                            ' In this branch Prmst comes only from GetAccessRight, with no marker
                            ' check on the permission cell.
                            CType(objF, frmPruefgBp).Prmst = AppGlobals.GetAccessRight(ResourceStrings.LookupString(2828))
                            CType(objF, frmPruefgBp).bVonTermine = True
                            CType(objF, frmPruefgBp).bPsa = True

                            Dim strAmT As String = .Cells(ResourceStrings.LookupString(50757)).Value.ToString
                            i = strAmT.IndexOf(ResourceStrings.LookupString(486096))
                            If i = -1 Then
                                i = strAmT.IndexOf(ResourceStrings.LookupString(19217))
                            End If
                            If i = -1 Then
                                CType(objF, frmPruefgBp).strAMMittel = strAmT
                            Else
                                CType(objF, frmPruefgBp).strAMMittel = strAmT.Substring(0, i)
                            End If
                        End If

                    Case TerminArt.Qualifikation
                        objF = New frmMitarbeiterQuali()
                        ' The qualification, instruction-proof and medical branches test the
                        ' permission cell for another marker string than the site and object
                        ' branches do, and set PrmSt to 1 when it is found.
                        If .Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(78636)) Then
                            CType(objF, frmMitarbeiterQuali).PrmSt = 1
                        End If
                        CType(objF, frmMitarbeiterQuali).PersQualif = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer)

                    Case TerminArt.Schulung
                        objF = New frmSchulungen()
                        CType(objF, frmSchulungen).ObjID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                        CType(objF, frmSchulungen).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer), .Cells(ResourceStrings.LookupString(50757)).Value.ToString))
                    Case TerminArt.Unterweisung
                        objF = New frmUnterweisung()
                        CType(objF, frmUnterweisung).ObjID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                        CType(objF, frmUnterweisung).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer), .Cells(ResourceStrings.LookupString(50757)).Value.ToString))
                    Case TerminArt.UnterwNachweis
                        objF = New frmMitarbeiterUNachweis()
                        If .Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(78636)) Then
                            CType(objF, frmMitarbeiterUNachweis).PrmSt = 1
                        End If
                        CType(objF, frmMitarbeiterUNachweis).UWPersId = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer)

                    ' Both kinds open the same form, and bVorsorge is set only from the raw kind
                    ' value: True when it equals 6, False for the other kind.
                    Case TerminArt.Vorsorge, TerminArt.Eignu
                        objF = New frmAmvVorKartei
                        If .Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(78636)) Then
                            CType(objF, frmAmvVorKartei).PrmSt = 1
                        End If
                        CType(objF, frmAmvVorKartei).ObjID = .Cells(ResourceStrings.LookupString(227)).Value.ToString
                        If CType(.Cells(ResourceStrings.LookupString(46883)).Value, Integer) = 6 Then
                            CType(objF, frmAmvVorKartei).bVorsorge = True
                        Else
                            CType(objF, frmAmvVorKartei).bVorsorge = False
                        End If
                        ' MAName is read by column position 7, not by column name, so it depends
                        ' on the grid's column order.
                        CType(objF, frmAmvVorKartei).MAName = .Cells(7).Value.ToString

                    Case TerminArt.SigeClassic, TerminArt.SigeAlter
                        Dim ID As Integer

                        ID = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer) ' ID von GBU
                        Dim dbAdapt As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                        ' The appointment's record is loaded by appending the ID to a query
                        ' prefix, and the first row's flag field decides the start form: a value
                        ' of 0 opens frmSigePlanStart, anything else opens
                        ' frmSigeAlternativeStart. An empty result makes Rows(0) throw, which
                        ' lands in the Catch.
                        dbAdapt.HoleDaten(ResourceStrings.LookupString(322097) & ID, True, False)
                        If CType(dbAdapt.Tabelle.Rows(0)(ResourceStrings.LookupString(34072)).ToString, Integer) = 0 Then
                            objF = New frmSigePlanStart()
                            CType(objF, frmSigePlanStart).ObjID = ID
                        Else
                            objF = New frmSigeAlternativeStart()
                            CType(objF, frmSigeAlternativeStart).ObjID = ID
                        End If
                    Case TerminArt.SigeClassic20
                        Dim ID As Integer

                        ID = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer) ' ID von GBU
                        Dim dbAdapt As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                        dbAdapt.HoleDaten(ResourceStrings.LookupString(322097) & ID, True, False)
                        ' Unlike the case above, this kind always opens frmSgpClsStart with the
                        ' ID, whatever the loaded record holds.
                        objF = New frmSgpClsStart()
                        CType(objF, frmSgpClsStart).ObjID = ID


                    Case TerminArt.Dokumente
                        Dim ID As Integer
                        ID = CType(.Cells(ResourceStrings.LookupString(227)).Value.ToString, Integer)
                        Dim dtDok As New lorreVel.DBDaten(AppGlobals.FDB)
                        ' The document record is loaded by ID, and its first row supplies the
                        ' table name and the numeric ExtNr that frmDokumente needs, so a missing
                        ' record or a non-numeric ExtNr throws into the Catch.
                        dtDok.HoleDaten(ResourceStrings.LookupString(486108) & ID, True, False)
                        objF = New frmDokumente()
                        CType(objF, frmDokumente).ObjID = ID.ToString
                        CType(objF, frmDokumente).Tabelle = dtDok.Tabelle.Rows(0)(ResourceStrings.LookupString(80362)).ToString
                        CType(objF, frmDokumente).ExtNr = CType(dtDok.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)).ToString, Integer)

                End Select

                ' The row count before the dialog is compared afterwards; if it has changed, the
                ' saved index may no longer point at the same appointment, so the selection is not
                ' restored.
                Dim iC As Integer = EntriesGrid.RowCount
                ' The fade starts before the modal dialog and fades back after it closes.
                FadeEffect.BeginFadeIn(Me, False)
                xxTermin = CType(objF, Form).ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here right after the result is taken.
                CType(objF, Form).Dispose()
                FadeEffect.BeginFadeOut(Me)
                ' Only a Cancel result skips the reload; OK or any other result reloads the
                ' appointments.
                If xxTermin <> System.Windows.Forms.DialogResult.Cancel Then
                    RefreshAppointments()
                End If
                If EntriesGrid.RowCount = iC Then
                    ' The old row is reselected and the current cell is set to column 1 of that
                    ' row, so the keyboard focus returns to the appointment that was just opened.
                    EntriesGrid.Rows(xxRowIdx).Selected = True
                    EntriesGrid.CurrentCell = EntriesGrid.Item(1, xxRowIdx)
                    EntriesGrid.Select()
                End If
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Sets fixed widths for the known columns and gives the text column the rest of the grid's
    ''' width. Column 483782 is shown only when ArchivedCheck is on together with at least one of
    ''' RepeatCheck, UnverifiedProofCheckBox, PsaCheckBox or UrgentCheck.
    ''' </summary>
    Private Sub ApplyColumnLayout()

        ' The And and Or here evaluate every operand; since they are all Booleans, this only
        ' affects evaluation, not the result.
        If ArchivedCheck.Checked = True And (RepeatCheck.Checked = True Or UnverifiedProofCheckBox.Checked = True Or PsaCheckBox.Checked = True Or UrgentCheck.Checked = True) Then
            EntriesGrid.SuspendLayout()
            EntriesGrid.Columns(ResourceStrings.LookupString(227)).Visible = False
            ' In this layout the extra column is visible with width 47, so the fixed widths add up
            ' to 68 + 68 + 77 + 47 + 70 + 108 = 438.
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Visible = True
            EntriesGrid.Columns(ResourceStrings.LookupString(227)).Width = 0
            EntriesGrid.Columns(ResourceStrings.LookupString(484501)).Width = 68
            EntriesGrid.Columns(ResourceStrings.LookupString(484505)).Width = 68
            EntriesGrid.Columns(ResourceStrings.LookupString(386932)).Width = 77
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Width = 47
            EntriesGrid.Columns(ResourceStrings.LookupString(16143)).Width = 70
            EntriesGrid.Columns(ResourceStrings.LookupString(136186)).Width = 108
        Else
            EntriesGrid.Columns(ResourceStrings.LookupString(227)).Visible = False
            EntriesGrid.Columns(ResourceStrings.LookupString(227)).Width = 0
            EntriesGrid.Columns(ResourceStrings.LookupString(484501)).Width = 68
            EntriesGrid.Columns(ResourceStrings.LookupString(484505)).Width = 68
            EntriesGrid.Columns(ResourceStrings.LookupString(386932)).Width = 77
            ' Outside that combination the extra column is hidden and its width is set to 0 before
            ' the sum below is taken.
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Visible = False
            EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Width = 0
            EntriesGrid.Columns(ResourceStrings.LookupString(16143)).Width = 70
            EntriesGrid.Columns(ResourceStrings.LookupString(136186)).Width = 108
        End If

        ' The sum reads the current Width of each column after the assignments above, so it
        ' follows whichever branch ran.
        Dim i As Integer = (EntriesGrid.Columns(ResourceStrings.LookupString(484501)).Width + EntriesGrid.Columns(ResourceStrings.LookupString(484505)).Width + EntriesGrid.Columns(ResourceStrings.LookupString(386932)).Width + EntriesGrid.Columns(ResourceStrings.LookupString(483782)).Width + _
                           EntriesGrid.Columns(ResourceStrings.LookupString(16143)).Width + EntriesGrid.Columns(ResourceStrings.LookupString(136186)).Width)

        ' The text column takes the remaining width minus 3; with the visible layout and a grid
        ' 900 pixels wide it gets 900 − 438 − 3 = 459.
        EntriesGrid.Columns(ResourceStrings.LookupString(50757)).Width = EntriesGrid.Width - i - 3


        EntriesGrid.ResumeLayout()
        EntriesGrid.Refresh()
        EntriesGrid.Update()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnShowAllFiltersChanged(sender As Object, e As EventArgs) Handles ArchivedCheck.CheckedChanged
        'Falls "Alle" ausgewählt wird, alles wieder anzeigen.
        '-------------------------------------------------------------------------------------------
        ApplyColumnLayout()
        ' ApplyColumnLayout has already run for the new ArchivedCheck state. Unchecking the seven
        ' boxes below raises each box's own CheckedChanged handler, which removes that box's rows
        ' if it was checked; WorkMedicalCheckBox and AptitudeCheckBox also rerun
        ' ApplyColumnLayout.
        If ArchivedCheck.Checked = True Then
            DoneCheck.Checked = False
            InstructionCheckBox.Checked = False
            PrivateCheck.Checked = False
            Classic20CheckBox.Checked = False
            ReminderCheck.Checked = False

            ' The unchecked boxes are also disabled, so none of them can be switched on while
            ' ArchivedCheck is set.
            InstructionCheckBox.Enabled = False
            WorkMedicalCheckBox.Checked = False
            AptitudeCheckBox.Checked = False
            WorkMedicalCheckBox.Enabled = False
            AptitudeCheckBox.Enabled = False
            DoneCheck.Enabled = False
            PrivateCheck.Enabled = False
            Classic20CheckBox.Enabled = False
            ReminderCheck.Enabled = False

        Else
            ' Unchecking ArchivedCheck only re-enables the boxes; their checked state stays
            ' cleared until the user checks them again.
            DoneCheck.Enabled = True
            InstructionCheckBox.Enabled = True
            PrivateCheck.Enabled = True
            Classic20CheckBox.Enabled = True
            ReminderCheck.Enabled = True
            WorkMedicalCheckBox.Enabled = True
            AptitudeCheckBox.Enabled = True
        End If


        ' A full reload follows, whether ArchivedCheck was turned on or off.
        RefreshAppointments()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterAllChecked(sender As Object, e As EventArgs) Handles UrgentCheck.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True

        If UrgentCheck.Checked = True Then

            ' Holding Ctrl skips ResetFilterState and the radio changes, but the equipment
            ' appointments below are still added.
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(483720))
                ' Only when CaseModeAm differs from the compared mode is the view forced to week,
                ' with DayRadio unchecked and disabled and _filterActive cleared; in the matching
                ' mode or with Ctrl held, the flag stays True.
                If DatabaseUpdater.CaseModeAm <> ResourceStrings.LookupString(23764) Then
                    WeekRadio.Checked = True
                    DayRadio.Checked = False
                    DayRadio.Enabled = False
                    _filterActive = False
                End If

            End If
            ' Equipment appointments are loaded for the date part of the current start and end
            ' pickers.
            AddEquipmentAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
        Else
            ' DayRadio is re-enabled only in the same mode in which checking the box disabled it.
            If DatabaseUpdater.CaseModeAm <> ResourceStrings.LookupString(23764) Then
                DayRadio.Enabled = True
            End If
            ' Unchecking removes only the rows of this box's category; rows added by other filters
            ' stay in the grid.
            RemoveRowsWithCategory(ResourceStrings.LookupString(3309))
        End If
        ' Sorting and the summary run after every add or remove, so the grid order and totals
        ' always match the rows now in it.
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterExpiredChecked(sender As Object, e As EventArgs) Handles DocumentationCheckBox.CheckedChanged
        'Versäumt.
        '-------------------------------------------------------------------------------------------
        Try
            ' This is the only filter handler wrapped in Try, and it reports failures through
            ' jvErr instead of letting them propagate.
            _filterActive = True

            If DocumentationCheckBox.Checked = True Then
                If Not My.Computer.Keyboard.CtrlKeyDown Then
                    ResetFilterState(ResourceStrings.LookupString(483874))
                End If
                ' Unlike the UrgentCheck handler, the week view is forced here even when Ctrl is
                ' held, and _filterActive is cleared before the documents are loaded.
                WeekRadio.Checked = True
                DayRadio.Checked = False
                DayRadio.Enabled = False
                _filterActive = False
                LoadDocumentAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
            Else
                RemoveRowsWithCategory(ResourceStrings.LookupString(80269))
                ' DayRadio is re-enabled on uncheck without any mode check.
                DayRadio.Enabled = True
            End If
            SortGrid()
            UpdateSummary()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterDueSoonChecked(sender As Object, e As EventArgs) Handles RepeatCheck.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True

        If RepeatCheck.Checked = True Then

            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(483384))
            End If
            ' The flag is cleared before DayRadio may be switched below, so any handler raised by
            ' that change sees _filterActive as False.
            _filterActive = False


            ' While UrgentCheck is on, checking this box changes no radio and loads nothing here.
            If UrgentCheck.Checked = False Then
                'Mit Pflichtfeld:
                If DayRadio.Checked = False Then
                    ' Assigning True to DayRadio raises its CheckedChanged event only when the
                    ' value changes, so the direct load runs only when DayRadio was already
                    ' checked.
                    DayRadio.Checked = True
                Else
                    AddQualificationAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
                End If
            End If
        Else
            If UrgentCheck.Checked = False Then
                ' When the box is unchecked, the view returns to week unless UrgentCheck is on,
                ' which keeps its own radio choice.
                WeekRadio.Checked = True
            End If
            RemoveRowsWithCategory(ResourceStrings.LookupString(12573))
        End If
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterOpenChecked(sender As Object, e As EventArgs) Handles UnverifiedProofCheckBox.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If UnverifiedProofCheckBox.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(484128))
            End If
            If UrgentCheck.Checked = False Then
                ' Here DayRadio is switched before _filterActive is cleared, so a handler raised
                ' by the radio change still sees the flag as True.
                DayRadio.Checked = True
            End If
            _filterActive = False
            ' The instruction-proof appointments are added whether or not UrgentCheck is on.
            AddInstructionProofAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
        Else
            If UrgentCheck.Checked = False Then
                WeekRadio.Checked = True
            End If
            RemoveRowsWithCategory(ResourceStrings.LookupString(12655))
        End If
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterCompletedChecked(sender As Object, e As EventArgs) Handles DoneCheck.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If DoneCheck.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(483748))
            End If
            ' In this and the next four handlers, the flag is cleared only after the add or remove
            ' has finished, and no radio button is touched.
            AddTrainingAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
        Else
            RemoveRowsWithCategory(ResourceStrings.LookupString(80083))
        End If
        _filterActive = False
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterCancelledChecked(sender As Object, e As EventArgs) Handles InstructionCheckBox.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If InstructionCheckBox.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(485947))
            End If
            AddInstructionAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
        Else
            RemoveRowsWithCategory(ResourceStrings.LookupString(80151))
        End If
        _filterActive = False
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterPlannedChecked(sender As Object, e As EventArgs) Handles PrivateCheck.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If PrivateCheck.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(483408))
            End If
            ' AddSiteAppointments is shared with ReminderCheck; this handler passes True,
            ' ReminderCheck passes False, and each removes rows under its own category.
            AddSiteAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date, True)
        Else
            RemoveRowsWithCategory(ResourceStrings.LookupString(78720))
        End If
        _filterActive = False
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterOverdueChecked(sender As Object, e As EventArgs) Handles WorkMedicalCheckBox.CheckedChanged
        '-------------------------------------------------------------------------------------------
        ApplyColumnLayout()
        ' Like AptitudeCheckBox, this handler reruns ApplyColumnLayout first, because the layout
        ' depends on the grid's columns as well as the filters.
        _filterActive = True
        If WorkMedicalCheckBox.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(255903))
            End If
            _filterActive = False
            If UrgentCheck.Checked = False Then
                'Mit Pflichtfeld:
                If DayRadio.Checked = False Then
                    DayRadio.Checked = True
                Else
                    ' The last argument picks the kind that is loaded; this box passes 1 and
                    ' AptitudeCheckBox passes 0. As in the RepeatCheck handler, the direct load
                    ' runs only when DayRadio is already checked.
                    LoadAppointmentsByKind(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date, 1)
                End If
            End If
        Else
            RemoveRowsWithCategory(ResourceStrings.LookupString(12610))
            DayRadio.Enabled = True
        End If
        SortGrid()
        UpdateSummary()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterArchivedChecked(sender As Object, e As EventArgs) Handles AptitudeCheckBox.CheckedChanged
        '-------------------------------------------------------------------------------------------
        ApplyColumnLayout()
        _filterActive = True
        If AptitudeCheckBox.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(484264))
            End If
            ' Unlike the WorkMedicalCheckBox handler, the load below runs whether or not
            ' UrgentCheck is on or the radio changed.
            If UrgentCheck.Checked = False Then DayRadio.Checked = True
            _filterActive = False
            LoadAppointmentsByKind(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date, 0)
        Else

            RemoveRowsWithCategory(ResourceStrings.LookupString(12617))
            DayRadio.Enabled = True
        End If
        SortGrid()
        UpdateSummary()

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterWeeklyChecked(sender As Object, e As EventArgs) Handles ReminderCheck.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If ReminderCheck.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(483490))
            End If
            ' Passing False selects the other set of site appointments than PrivateCheck loads
            ' with True.
            AddSiteAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date, False)
        Else

            RemoveRowsWithCategory(ResourceStrings.LookupString(78810))
        End If
        _filterActive = False
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterMonthlyChecked(sender As Object, e As EventArgs) Handles Classic20CheckBox.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If Classic20CheckBox.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(485929))
            End If
            ' Classic20CheckBox and AllDayCheck both load through AddSigeClassicAppointments, but
            ' each removes rows under its own category string when it is unchecked.
            AddSigeClassicAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
        Else

            RemoveRowsWithCategory(ResourceStrings.LookupString(75640))
        End If
        _filterActive = False
        SortGrid()
        UpdateSummary()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnFilterYearlyChecked(sender As Object, e As EventArgs) Handles AllDayCheck.CheckedChanged
        '-------------------------------------------------------------------------------------------
        _filterActive = True
        If AllDayCheck.Checked = True Then
            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ResetFilterState(ResourceStrings.LookupString(483468))
            End If
            ' The same loader as Classic20CheckBox, with the current date range.
            AddSigeClassicAppointments(StartDate.Datum.Value.Date, EndDate.Datum.Value.Date)
        Else

            RemoveRowsWithCategory(ResourceStrings.LookupString(485912))
        End If
        _filterActive = False
        SortGrid()
        UpdateSummary()
    End Sub


    '-------------------------------------------------------------------------------------------
    Private Sub ResetFilterState(ByVal filterName As String)
        '-------------------------------------------------------------------------------------------
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub OnItemChecked(sender As Object, e As ItemCheckedEventArgs)
        'hier muß alles aktuell gemacht werden.
        '-------------------------------------------------------------------------------------------
        RefreshAppointments()
    End Sub

End Class
