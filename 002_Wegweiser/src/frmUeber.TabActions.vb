' Runs the per-tab actions of the overview form, where `PrintHelpers.CurrentTab` picks the action.
' `RunTabAction` copies every id in `_selectedIds` with a tab-specific `DatabaseMaintenance`
' routine, or with `clsKopAustausch` for the plan tabs, and then clears the list and reloads the
' grid. The two button handlers read the integer ids from column 0 of the selected `PagesGrid`
' rows, run the action for the current tab, and then select those rows again by id.
' `UpdateSelectionLabel` and `SaveFormState` keep the row counter and the closing state in line
' with the grid and the current tab.
Imports lorreVel
Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on `_selectedIds`, which must be filled before the call. Each branch shows an
    ''' information box with a text for its tab and the caption shared by all tabs when nothing is
    ''' selected; otherwise it calls its copy routine once per id, in list order. A tab with no
    ''' `Case` here does nothing, and the list is then kept as it is.
    ''' </summary>
    Private Sub RunTabAction()
        ' Declared outside every loop, so one variable serves all plan ids in the plan branch. It
        ' goes to `KopiereSigeClassic`, or to `NeuerSigeAlter` and then to both part-copy calls,
        ' so the same variable links the creation step to the copies that follow.
        Dim neueId As Integer
        ' Used only by the direct-plan branch and reused for each plan id there.
        Dim direktId As Integer
        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                ' The same empty-selection guard repeats in every branch; only the message key and
                ' the copy routine differ from tab to tab.
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587579), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordWithKey(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587523), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordWithNotice(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587625), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordWithUpdatedName(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Unfaelle
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(586918), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordAllColumns(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.PSA
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(586883), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CloneRecord(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.PSAPruefung
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(586951), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordWithSuffix(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Nachunternehmer
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(586797), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordTruncatedCode(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Aushang
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(586865), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        ' A new empty key is made for each id. The call gets `True` as its third
                        ' argument, and the key is not read again after the call.
                        Dim neuerSchluessel As String = ""
                        DatabaseMaintenance.CopyAssessmentWithTodayDate(id, neuerSchluessel, True)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(586845), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordReturnId(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.DokumenteFirma
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587173), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CloneRecordSecondary(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Baustellen
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587151), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        ' Like the assessment branch, each copy gets its own empty key variable,
                        ' and nothing here uses it afterwards.
                        Dim neuerSchluessel As String = ""
                        DatabaseMaintenance.CopyRecordReturnKey(id, neuerSchluessel)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Objekte
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587223), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        Dim neuerSchluessel As String = ""
                        DatabaseMaintenance.CopyRecordReturnKey(id, neuerSchluessel)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Schulungen
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587060), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        ' Every training copy gets the same fixed arguments, `False` and `0`, so
                        ' all records are copied with the same settings whatever their content.
                        DatabaseMaintenance.CopyRecordShiftDates(id, False, 0)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Schulungsorte
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587038), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CloneRecordTertiary(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Qualifikationen
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587129), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyAssessmentRecord(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Unterweisungen
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(587086), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CreateShiftedAssessmentCopy(id, False)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Unterlagen
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588457), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        ' `kopieId` is set back to -1 before each copy, and the second argument is
                        ' always -1. The value the call leaves in `kopieId` is not used in this
                        ' loop.
                        Dim kopieId As Integer = -1
                        DatabaseMaintenance.CopyAssessmentAndLinkDependents(id, -1, kopieId)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.UnterwNachweis
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588530), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CloneMeasureRecord(id)
                    Next
                End If
            ' The two examination tabs share one copy routine. Only the empty-selection message
            ' differs, so `CurrentTab` is tested again inside the `Case` to pick the text.
            Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                If _selectedIds.Count = 0 Then
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                        MsgBox(ResourceStrings.LookupString(588480), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                    Else
                        MsgBox(ResourceStrings.LookupString(588294), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                    End If
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CloneActionRecord(id)
                    Next
                End If
            ' Same pattern as the examination tabs: one shared clone routine, and a second test of
            ' `CurrentTab` only to choose the message.
            Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe
                If _selectedIds.Count = 0 Then
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                        MsgBox(ResourceStrings.LookupString(588372), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                    Else
                        MsgBox(ResourceStrings.LookupString(588728), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                    End If
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CloneSimpleRecord(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588799), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        ' The copy id is reset for each source record; the value returned through
                        ' it is thrown away.
                        Dim kopieId As Integer = -1
                        DatabaseMaintenance.DuplicateAssessment(id, kopieId)
                    Next
                End If
            ' The three plan variants share this branch. Which copy method runs depends on a type
            ' column read from the database for each plan, not on which of the three tabs is
            ' active.
            Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588746), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    ' A wait cursor is shown while the copies run. One exchange object and one
                    ' data reader are made for all selected plans and reused in each pass.
                    Me.Cursor = Cursors.WaitCursor
                    Dim austausch As New clsKopAustausch
                    Dim bezeichnung As String
                    Dim fehlerText As String = ""
                    Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                    For Each planId As Integer In _selectedIds
                        ' The query is a resource string followed by the plan id. The code then
                        ' reads `Rows(0)` directly, so each selected id must return at least one
                        ' row, or the indexing throws.
                        db.HoleDaten(ResourceStrings.LookupString(84433) & planId, True, False)
                        bezeichnung = db.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString()
                        ' The type column is read and converted with `CInt` each time it is used.
                        ' A value of 0 or 2 takes the classic copy, which also receives that
                        ' value. Any other value, for example 1, creates a new plan with
                        ' `NeuerSigeAlter` and copies it in two parts.
                        If CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(34072)).ToString()) = 0 Or CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(34072)).ToString()) = 2 Then
                            austausch.KopiereSigeClassic(planId, bezeichnung, AppGlobals.FDB, AppGlobals.FDB, False, False, neueId, CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(34072)).ToString()))
                        Else
                            austausch.NeuerSigeAlter(bezeichnung, neueId, fehlerText, False)
                            ' Part two runs only when part one returns `True`. If part one returns
                            ' `False`, the new plan keeps only what part one copied.
                            If austausch.SGPAltTeil1KopierenAbbruch(planId, neueId, AppGlobals.FDB, AppGlobals.FDB, False) Then
                                austausch.SGPAltTeil2KopierenAbbruch(planId, neueId, AppGlobals.FDB, AppGlobals.FDB, False)
                            End If
                        End If
                    Next
                End If
                ' This reset follows the `If` block, so it runs both after copying and after the
                ' empty-selection message.
                Me.Cursor = Cursors.Default
            Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588573), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    Me.Cursor = Cursors.WaitCursor
                    Dim austausch As New clsKopAustausch
                    Dim bezeichnung As String
                    Dim fehlerText As String = ""
                    Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                    For Each planId As Integer In _selectedIds
                        ' The direct plans use their own query and name column. Otherwise this
                        ' branch works like the plan branch above, reusing one exchange object and
                        ' one data reader.
                        db.HoleDaten(ResourceStrings.LookupString(35563) & planId, True, False)
                        bezeichnung = db.Tabelle.Rows(0)(ResourceStrings.LookupString(35555)).ToString()
                        austausch.KopiereSigeDirekt(planId, bezeichnung, AppGlobals.FDB, AppGlobals.FDB, False, False, direktId)
                    Next
                    ' In this branch the cursor is reset inside the `Else`, so only the copy path
                    ' changes the cursor.
                    Me.Cursor = Cursors.Default
                End If
            Case AppGlobals.SelectedTabNames.Benutzer
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588641), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordFromSecondary(id)
                    Next
                End If
            Case AppGlobals.SelectedTabNames.Benutzergruppe
                If _selectedIds.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(588620), MsgBoxStyle.Information, ResourceStrings.LookupString(13713))
                Else
                    For Each id As Integer In _selectedIds
                        DatabaseMaintenance.CopyRecordAltKey(id)
                    Next
                End If
        End Select
        ' The list is cleared only after something was processed, so the same ids cannot be copied
        ' again by a later call. `RefreshTabData` reloads the grid so the new copies show. When
        ' nothing is selected, the grid is not reloaded.
        If _selectedIds.Count > 0 Then
            _selectedIds.Clear()
            RefreshTabData()
        End If
    End Sub

    ''' <summary>
    ''' Shows the label only when the grid has rows. With a selection, the text joins resource
    ''' strings with the 1-based position of the first selected row and the total row count. For
    ''' example, the third of ten rows has `Index` 2 and gives 3 and 10. Without a selection, only
    ''' the total is shown.
    ''' </summary>
    Private Sub UpdateSelectionLabel()
        If PagesGrid.RowCount > 0 Then
            RowInfoLabel.Visible = True
            If PagesGrid.SelectedRows.Count <> 0 Then
                RowInfoLabel.Text = ResourceStrings.LookupString(51241) & (PagesGrid.SelectedRows(0).Index + 1) & ResourceStrings.LookupString(51230) & PagesGrid.RowCount
            Else
                RowInfoLabel.Text = ResourceStrings.LookupString(51224) & PagesGrid.RowCount
            End If
        Else
            RowInfoLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the `FormClosing` signature. It saves the window position in the user settings first,
    ''' then copies the checkbox state into `showGrpBxCopy`. When the database is connected, it
    ''' passes a key built from the form name, a separator string and the enum name of the current
    ''' tab.
    ''' </summary>
    Private Sub SaveFormState(sender As Object, e As FormClosingEventArgs)
        My.Settings.frmUeber = Location
        My.Settings.Save()
        Application.DoEvents()
        If ExtendedModeCheckBox.Checked Then
            showGrpBxCopy = True
        Else
            showGrpBxCopy = False
        End If
        If AppGlobals.FDB.IstVerbunden Then
            ' The key uses `CurrentTab`, so this call must come before `CurrentTab` is reset on
            ' the next line.
            DatabaseUpdater.ShowSelectionDialog(Me.Name & ResourceStrings.LookupString(22237) & [Enum].GetName(GetType(AppGlobals.SelectedTabNames), PrintHelpers.CurrentTab))
        End If
        ' Setting an enum to `Nothing` sets it to its default value. Any later tab lookup that
        ' depends on the form being open no longer sees this form's tab.
        PrintHelpers.CurrentTab = Nothing
    End Sub

    ''' <summary>
    ''' Removes every grid selection and gives the print button a fixed tooltip text.
    ''' </summary>
    Private Sub ResetGridSelection(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        PagesGrid.ClearSelection()
        HintToolTip.SetToolTip(PrintButton, ResourceStrings.LookupString(587920))
    End Sub

    ''' <summary>
    ''' The ids of the selected rows are saved first, because the dialogs and the `RefreshTabData`
    ''' call below can reload the grid and lose its selection. The ids are taken from `Cells(0)`,
    ''' which must hold a value that `CInt` can convert from its text.
    ''' </summary>
    Private Sub OnSelectionActionClicked(sender As Object, e As EventArgs) Handles DetailsButton.Click
        Dim selectedIds As New List(Of Integer)
        For rowIndex As Integer = 0 To PagesGrid.Rows.Count - 1
            If PagesGrid.Rows(rowIndex).Selected Then
                selectedIds.Add(CInt(PagesGrid.Rows(rowIndex).Cells(0).Value.ToString()))
            End If
        Next

        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                ' The work-equipment tab has two modes, chosen by comparing a stored mode string
                ' with a resource string. On a match, it opens the inspection-date dialog with
                ' this grid; otherwise it opens the report column dialog.
                If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(29313) Then
                    Dim terminAuswahl As New frmPruefTerminAuswahl
                    terminAuswahl.ArbMittel2 = False
                    terminAuswahl.strIdent = ""
                    terminAuswahl.dgv = PagesGrid
                    terminAuswahl.ArbMittel = -1
                    terminAuswahl.PersMittel = -1
                    terminAuswahl.bIstArbmittel = True
                    terminAuswahl.strBez = ResourceStrings.LookupString(354229)
                    ' `ShowDialog` blocks until the dialog closes, so `Dispose` and the grid
                    ' reload run only after the user is done. In this mode only the work-equipment
                    ' branch reloads the grid; the PSA branch below does not.
                    terminAuswahl.ShowDialog()
                    terminAuswahl.Dispose()
                    RefreshTabData()
                Else
                    ShowReportColumnDialog()
                End If
            Case AppGlobals.SelectedTabNames.PSA
                ' Same mode switch as for work equipment, but it uses the PSA mode value and marks
                ' the dialog as not for work equipment. The other mode opens the tab detail
                ' instead of the column dialog.
                If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(29313) Then
                    Dim terminAuswahl As New frmPruefTerminAuswahl
                    terminAuswahl.ArbMittel2 = False
                    terminAuswahl.strIdent = ""
                    terminAuswahl.dgv = PagesGrid
                    terminAuswahl.ArbMittel = -1
                    terminAuswahl.PersMittel = -1
                    terminAuswahl.bIstArbmittel = False
                    terminAuswahl.strBez = ResourceStrings.LookupString(588031)
                    terminAuswahl.ShowDialog()
                    terminAuswahl.Dispose()
                Else
                    OpenTabDetail()
                End If
            Case AppGlobals.SelectedTabNames.Unfaelle
                ' Offers three choices in a selection dialog. After the dialog closes, `iAuswahl`
                ' is read: 0, 1 and 2 start the statistic, the chart and the `Tmq` dialog on the
                ' shared `frmUnfallstatistik` instance. Any other value does nothing.
                Dim auswahl As New lorreVel.frmAuswahl
                Dim gewaehlt As Integer
                With auswahl
                    .Text = ResourceStrings.LookupString(588004)
                    .lblAuswahl.Text = ResourceStrings.LookupString(587985)
                    .btn1.Text = ResourceStrings.LookupString(587811)
                    .btn2.Text = ResourceStrings.LookupString(587817)
                    .btn3.Text = ResourceStrings.LookupString(587794)
                    .strTool1 = ResourceStrings.LookupString(587803)
                    .strTool2 = ResourceStrings.LookupString(587888)
                    .strTool3 = ResourceStrings.LookupString(587880)
                    Dim vugBild As System.Drawing.Image = My.Resources.vug
                    ' Makes one square thumbnail of `ThumbnailSize` pixels. The source image is
                    ' disposed at once, while the thumbnail stays in use because all three buttons
                    ' show it.
                    Dim vugThumb As System.Drawing.Image = vugBild.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    vugBild.Dispose()
                    .btn1.Image = vugThumb
                    .btn2.Image = vugThumb
                    .btn3.Image = vugThumb
                    .btn3.Tag = ResourceStrings.LookupString(29313)
                    .ShowDialog()
                    gewaehlt = .iAuswahl
                End With
                auswahl.Dispose()
                Select Case gewaehlt
                    Case 0
                        My.Forms.frmUnfallstatistik.UnfallStatistik()
                    Case 1
                        My.Forms.frmUnfallstatistik.UnfallGrafik()
                    Case 2
                        My.Forms.frmUnfallstatistik.ShowTmqDialog()
                End Select
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                ImportGisFile()
            ' These tabs all open the report column dialog, with no mode check.
            Case AppGlobals.SelectedTabNames.Mitarbeiter,
                 AppGlobals.SelectedTabNames.Schulungen,
                 AppGlobals.SelectedTabNames.Qualifikationen,
                 AppGlobals.SelectedTabNames.Unterweisungen,
                 AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung,
                 AppGlobals.SelectedTabNames.Nachunternehmer,
                 AppGlobals.SelectedTabNames.Baustellen,
                 AppGlobals.SelectedTabNames.Objekte,
                 AppGlobals.SelectedTabNames.UnterwNachweis,
                 AppGlobals.SelectedTabNames.SiGePlanDirekt,
                 AppGlobals.SelectedTabNames.SiGePlanNeu
                ShowReportColumnDialog()
            ' The tabs from here on have empty branches. The button does nothing for them, but the
            ' selection is still restored below.
            Case AppGlobals.SelectedTabNames.DokumenteFirma
            Case AppGlobals.SelectedTabNames.SiGePlanClassic
            Case AppGlobals.SelectedTabNames.SiGePlanAlternative
            Case AppGlobals.SelectedTabNames.Referenten
            Case AppGlobals.SelectedTabNames.Schulungsorte
            Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
            Case AppGlobals.SelectedTabNames.Personaleinsatz
            Case AppGlobals.SelectedTabNames.Firmenstruktur
            Case AppGlobals.SelectedTabNames.Unterlagen
        End Select

        ' Selects each row whose id is in the saved list and clears the others. This selects the
        ' same records again even if the grid was reloaded and their row positions changed.
        For rowIndex As Integer = 0 To PagesGrid.Rows.Count - 1
            If selectedIds.Contains(CInt(PagesGrid.Rows(rowIndex).Cells(0).Value.ToString())) Then
                PagesGrid.Rows(rowIndex).Selected = True
            Else
                PagesGrid.Rows(rowIndex).Selected = False
            End If
        Next
        ' If none of the saved ids is still present, or nothing was selected, the first row is
        ' selected so the grid always has a current row when it has rows.
        If PagesGrid.SelectedRows.Count = 0 Then
            If PagesGrid.Rows.Count > 0 Then
                PagesGrid.Rows(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a single-file dialog in the backup folder and shows a fade effect around it.
    ''' `FileName` is cleared first, so cancelling leaves it empty. VB treats an empty string as
    ''' equal to `Nothing`, so the method returns before any import.
    ''' </summary>
    Private Sub ImportGisFile()
        Dim dialog As New OpenFileDialog
        Dim dateiName As String
        With dialog
            .InitialDirectory = DatabaseUpdater.BackupFolderPath
            .Filter = ResourceStrings.LookupString(301166)
            .Title = ResourceStrings.LookupString(588213)
            .Multiselect = False
            .FileName = Nothing
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog(Me)
            FadeEffect.BeginFadeOut(Me)
            dateiName = .FileName
            If dateiName = Nothing Then Return
            ' Unless the document path is fixed, the folder of the chosen file is stored as the
            ' report folder, so the next dialog of that kind can start there.
            If Not DatabaseUpdater.FixedDocPath Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(dateiName)
        End With
        ' Imports the chosen file into the main database connection, then reloads the grid so the
        ' imported records show.
        lorreVel.clsWINGIS.WGisDoImport(AppGlobals.FDB, dateiName.ToString())
        RefreshTabData()
    End Sub

    ''' <summary>
    ''' Uses the same save-and-restore selection steps as the details button, with a different
    ''' action per tab. Tabs without a `Case` go straight to restoring the selection.
    ''' </summary>
    Private Sub OnOpenActionClicked(sender As Object, e As EventArgs) Handles ExtraButton.Click
        Dim selectedIds As New List(Of Integer)
        For rowIndex As Integer = 0 To PagesGrid.Rows.Count - 1
            If PagesGrid.Rows(rowIndex).Selected Then
                selectedIds.Add(CInt(PagesGrid.Rows(rowIndex).Cells(0).Value.ToString()))
            End If
        Next

        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                ' Uses the same work-equipment mode test as the details button. Here the matching
                ' mode exports a report and the other mode opens the tab detail.
                If DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(29313) Then
                    ExportStartupReport()
                Else
                    OpenTabDetail()
                End If
            Case AppGlobals.SelectedTabNames.PSA
                ExportSummaryReport()
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(294970))
            Case AppGlobals.SelectedTabNames.Unfaelle
                ' Only opening the document is guarded. An exception is passed to the error
                ' handler instead of being thrown on, so the selection restore below still runs.
                Try
                    lorreVel.modShared.OpenDoc(Application.StartupPath & ResourceStrings.LookupString(476577))
                Catch ex As Exception
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try
            Case AppGlobals.SelectedTabNames.Qualifikationen,
                 AppGlobals.SelectedTabNames.UnterwNachweis,
                 AppGlobals.SelectedTabNames.AMVUntersuchung,
                 AppGlobals.SelectedTabNames.Eignungsuntersuchung
                OpenTabDetail()
        End Select

        ' Selects the saved ids again, as the details button does, because the report and detail
        ' calls above can change the grid.
        For rowIndex As Integer = 0 To PagesGrid.Rows.Count - 1
            If selectedIds.Contains(CInt(PagesGrid.Rows(rowIndex).Cells(0).Value.ToString())) Then
                PagesGrid.Rows(rowIndex).Selected = True
            Else
                PagesGrid.Rows(rowIndex).Selected = False
            End If
        Next
        ' Falls back to the first row when no saved id could be selected again and the grid is not
        ' empty.
        If PagesGrid.SelectedRows.Count = 0 Then
            If PagesGrid.Rows.Count > 0 Then
                PagesGrid.Rows(0).Selected = True
            End If
        End If
    End Sub

End Class
