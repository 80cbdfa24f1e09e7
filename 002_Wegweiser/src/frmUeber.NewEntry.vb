' Creates new records for whichever tab is active, shows help, and finishes a selection before the
' form closes. CreateNewEntry reads PrintHelpers.CurrentTab and builds the matching editor form in
' new mode. It opens that form modally while frmMain.Baumrecht is temporarily set to 2, then reads
' back the new record's ID by matching the form's Name. It refreshes the tab and reselects either
' that record or the row that was selected before. StartProcessing gathers the selected keys into
' selectedObjID, lets UpdateObjectData act on a single SiGe plan ID, and closes the form. The help
' routines open a named destination in the PDF help, built from a looked-up prefix plus the tab's
' enum name.
Imports Gefährdungsbeurteilungen

Partial Public Class frmUeber
    Inherits Form

    ''' <summary>
    ''' Runs on ApplyButton click. R ends up as the ID of the row to select after the dialog; it
    ''' stays 0 unless a known editor form hands back an ID.
    ''' </summary>
    Private Sub CreateNewEntry(ByVal e As Object, ByVal g As System.EventArgs) Handles ApplyButton.Click
        'neuen Datensatz anlegen
        Dim R As Integer
        Try
            ' On the Betriebsanweisung tab nothing is created; the message in the Else branch is
            ' shown instead.
            If Not (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Betriebsanweisung) Then
                Dim frmNew As Form = Nothing
                Dim Result As DialogResult
                Dim RSel As Integer
                ' RSel is the fallback ID for reselection. It is the value in column 0 of the
                ' first selected row, or 0 without a selection. A non-numeric cell makes CInt
                ' throw, and the Catch below reports it.
                RSel = 0
                If PagesGrid.SelectedRows.Count > 0 Then
                    RSel = CInt(PagesGrid.SelectedRows(0).Cells(0).Value.ToString)
                End If
                Dim GbGewAuswahl As frmGbAuswahl
                ' Most cases build the editor with ObjID Nothing and ObjAction eNew. Gefahrstoff
                ' and Aushang set no ObjAction, and MobileGeraete sets _newMblCst instead. A tab
                ' without a case leaves frmNew as Nothing.
                Select Case PrintHelpers.CurrentTab
                    Case AppGlobals.SelectedTabNames.Mitarbeiter
                        frmNew = New frmMitarbeiter_II
                        CType(frmNew, frmMitarbeiter_II).ObjID = Nothing
                        CType(frmNew, frmMitarbeiter_II).ObjAction = EditMode.eNew
                        DatabaseUpdater.ReturnToSelection = False
                    Case AppGlobals.SelectedTabNames.Nachunternehmer
                        frmNew = New frmNachunternehmer
                        CType(frmNew, frmNachunternehmer).ObjID = Nothing
                        CType(frmNew, frmNachunternehmer).ObjAction = EditMode.eNew
                        DatabaseUpdater.ReturnToSelection = False

                    Case AppGlobals.SelectedTabNames.Arbeitsmittel
                        frmNew = New frmArbeitsmittel
                        CType(frmNew, frmArbeitsmittel).ObjID = Nothing
                        CType(frmNew, frmArbeitsmittel).ObjAction = EditMode.eNew

                    Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                        frmNew = New frmArbeitsmittelpruefung
                        CType(frmNew, frmArbeitsmittelpruefung).ObjID = Nothing
                        CType(frmNew, frmArbeitsmittelpruefung).ObjAction = EditMode.eNew

                    Case AppGlobals.SelectedTabNames.PSA
                        frmNew = New PsaForm
                        CType(frmNew, PsaForm).ObjID = Nothing
                        CType(frmNew, PsaForm).ObjAction = EditMode.eNew

                    Case AppGlobals.SelectedTabNames.PSAPruefung
                        frmNew = New frmPSApruefung
                        CType(frmNew, frmPSApruefung).ObjID = Nothing
                        CType(frmNew, frmPSApruefung).ObjAction = EditMode.eNew

                    ' AMVUntersuchung and Eignungsuntersuchung share frmAmvUntersuchung and differ
                    ' only in bVorsorge, True here and False below.
                    Case AppGlobals.SelectedTabNames.AMVUntersuchung
                        frmNew = New frmAmvUntersuchung
                        CType(frmNew, frmAmvUntersuchung).bVorsorge = True
                        CType(frmNew, frmAmvUntersuchung).ObjID = Nothing
                        CType(frmNew, frmAmvUntersuchung).ObjAction = EditMode.eNew

                    Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                        frmNew = New frmAmvUntersuchung
                        CType(frmNew, frmAmvUntersuchung).bVorsorge = False
                        CType(frmNew, frmAmvUntersuchung).ObjID = Nothing
                        CType(frmNew, frmAmvUntersuchung).ObjAction = EditMode.eNew

                    ' The two group tabs likewise share frmAmvUngGrp, with bVorsorge True for
                    ' Untersuchgruppe and False for Eiguntersgruppe.
                    Case AppGlobals.SelectedTabNames.Untersuchgruppe
                        frmNew = New frmAmvUngGrp
                        CType(frmNew, frmAmvUngGrp).bVorsorge = True
                        CType(frmNew, frmAmvUngGrp).ObjID = Nothing
                        CType(frmNew, frmAmvUngGrp).ObjAction = EditMode.eNew

                    Case AppGlobals.SelectedTabNames.Eiguntersgruppe
                        frmNew = New frmAmvUngGrp
                        CType(frmNew, frmAmvUngGrp).bVorsorge = False
                        CType(frmNew, frmAmvUngGrp).ObjID = Nothing
                        CType(frmNew, frmAmvUngGrp).ObjAction = EditMode.eNew

                    Case AppGlobals.SelectedTabNames.DokumenteFirma
                        frmNew = New frmDokumente
                        CType(frmNew, frmDokumente).ObjID = Nothing
                        CType(frmNew, frmDokumente).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        frmNew = New frmGefahrstoff
                        CType(frmNew, frmGefahrstoff).ObjID = Nothing
                    Case AppGlobals.SelectedTabNames.Personaleinsatz
                        frmNew = New frmPersonaleinsatz
                        CType(frmNew, frmPersonaleinsatz).ObjID = Nothing
                        CType(frmNew, frmPersonaleinsatz).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                        frmNew = New frmUnterwNachweis
                        CType(frmNew, frmUnterwNachweis).ObjID = Nothing
                        CType(frmNew, frmUnterwNachweis).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Unterweisungen
                        frmNew = New frmUnterweisung
                        CType(frmNew, frmUnterweisung).ObjID = Nothing
                        CType(frmNew, frmUnterweisung).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Qualifikationen
                        frmNew = New frmQualifikation
                        CType(frmNew, frmQualifikation).ObjID = Nothing
                        CType(frmNew, frmQualifikation).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Schulungen
                        frmNew = New frmSchulungen
                        CType(frmNew, frmSchulungen).ObjID = Nothing
                        CType(frmNew, frmSchulungen).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Schulungsorte
                        frmNew = New frmSchulungsort
                        CType(frmNew, frmSchulungsort).ObjID = Nothing
                        CType(frmNew, frmSchulungsort).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Baustellen
                        frmNew = New frmBaustelle
                        CType(frmNew, frmBaustelle).ObjID = Nothing
                        CType(frmNew, frmBaustelle).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Unfaelle
                        frmNew = New frmUnfallstatistik
                        CType(frmNew, frmUnfallstatistik).ObjID = Nothing
                        CType(frmNew, frmUnfallstatistik).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Unterlagen
                        frmNew = New frmUnterlage
                        CType(frmNew, frmUnterlage).ObjID = Nothing
                        CType(frmNew, frmUnterlage).ObjAction = EditMode.eNew
                        ' Unterlagen is the only case that also resets CategoryId.
                        CType(frmNew, frmUnterlage).CategoryId = Nothing
                    Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                        frmNew = New frmSigeDirektstart
                        CType(frmNew, frmSigeDirektstart).ObjID = Nothing
                        CType(frmNew, frmSigeDirektstart).ObjAction = EditMode.eNew
                        PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanDirekt
                    Case AppGlobals.SelectedTabNames.SiGePlanNeu
                        frmNew = New frmSgpClsStart
                        CType(frmNew, frmSgpClsStart).ObjID = Nothing
                        CType(frmNew, frmSgpClsStart).ObjAction = EditMode.eNew
                        PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanNeu
                    Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative
                        ' In overview mode with showSiGeAl False, the classic start form always
                        ' opens and CurrentTab is forced to SiGePlanClassic, even from the
                        ' alternative tab. With showSiGeAl True, the current tab decides which
                        ' start form opens.
                        If OverViewProcess Then
                            If My.Settings.showSiGeAl = False Then
                                frmNew = New frmSigePlanStart
                                CType(frmNew, frmSigePlanStart).ObjID = Nothing
                                CType(frmNew, frmSigePlanStart).ObjAction = EditMode.eNew
                                PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic
                            Else
                                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then
                                    frmNew = New frmSigePlanStart
                                    CType(frmNew, frmSigePlanStart).ObjID = Nothing
                                    CType(frmNew, frmSigePlanStart).ObjAction = EditMode.eNew
                                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic
                                Else
                                    frmNew = New frmSigeAlternativeStart
                                    CType(frmNew, frmSigeAlternativeStart).ObjID = Nothing
                                    CType(frmNew, frmSigeAlternativeStart).ObjAction = EditMode.eNew
                                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanAlternative
                                End If
                            End If
                        Else
                            ' Outside overview mode, the index of SafetyTabControl picks the start form. Any
                            ' index other than 0 or 1 leaves frmNew as Nothing.
                            If My.Forms.frmMain.SafetyTabControl.SelectedIndex = 0 Then
                                frmNew = New frmSigePlanStart
                                CType(frmNew, frmSigePlanStart).ObjID = Nothing
                                CType(frmNew, frmSigePlanStart).ObjAction = EditMode.eNew
                                PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic
                            End If

                            ' Index 1 opens the alternative start form but, unlike index 0, leaves
                            ' CurrentTab unchanged.
                            If My.Forms.frmMain.SafetyTabControl.SelectedIndex = 1 Then
                                frmNew = New frmSigeAlternativeStart
                                CType(frmNew, frmSigeAlternativeStart).ObjID = Nothing
                                CType(frmNew, frmSigeAlternativeStart).ObjAction = EditMode.eNew
                            End If

                        End If
                    ' The hazard assessment first needs a choice in frmGbAuswahl. Cancel leaves
                    ' the whole routine, so the refresh and row reselection below do not run.
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        GbGewAuswahl = New frmGbAuswahl
                        GbGewAuswahl.ShowDialog()
                        If GbGewAuswahl.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
                        ' The assessment window comes from the Gefährdungsbeurteilungen library
                        ' and gets both database connections. It is also stored as
                        ' HazardAssessmentActions.ActiveAssessmentForm, through which all the
                        ' settings below are applied.
                        frmNew = New Gefährdungsbeurteilungen.frmGefährdungsfenster(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                        HazardAssessmentActions.ActiveAssessmentForm = frmNew
                        HazardAssessmentActions.ActiveAssessmentForm.txtGbModule = CStr(My.Settings.showGbAuswahl)
                        HazardAssessmentActions.ActiveAssessmentForm.MassLoe = AppGlobals.TableNames.IsGridEditable
                        HazardAssessmentActions.ActiveAssessmentForm.GefBerechtigung = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81815))
                        HazardAssessmentActions.ActiveAssessmentForm.MassSpeichern = AppGlobals.TableNames.IsSortEnabled
                        HazardAssessmentActions.ActiveAssessmentForm.MassBearbeiten = AppGlobals.TableNames.IsFilterEnabled
                        HazardAssessmentActions.ActiveAssessmentForm.ReportDef = DatabaseUpdater.UserReportName
                        HazardAssessmentActions.ActiveAssessmentForm.UserDataPath = DatabaseUpdater.DataFolderPath
                        HazardAssessmentActions.ActiveAssessmentForm.UserDocPath = DatabaseUpdater.ReportFolderPath
                        HazardAssessmentActions.ActiveAssessmentForm.PathFixed = DatabaseUpdater.FixedDocPath
                        ' The two paths are built by appending entries 6 and 1 of DataFolderNames
                        ' to AppDirectory.
                        HazardAssessmentActions.ActiveAssessmentForm.StrMisc = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6)
                        HazardAssessmentActions.ActiveAssessmentForm.StrLLPfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(1)
                        HazardAssessmentActions.ActiveAssessmentForm.Rechtschreib = My.Settings.Rechtschreib
                        ' The AMS flag and logo are set only when the AMS number check passes;
                        ' otherwise they keep the form's own defaults.
                        If clsAms.checkAmsNr(clsAms.getAmsNr(), True, False) Then
                            HazardAssessmentActions.ActiveAssessmentForm.AmsIstScharf = True
                            HazardAssessmentActions.ActiveAssessmentForm.AmsLogoDatei = DatabaseUpdater.AmsLogoFile
                        End If
                        ' A new assessment starts with OrgUnit -1 and ObjId 0, and ObjAction comes
                        ' from the library's own EditMode enum.
                        HazardAssessmentActions.ActiveAssessmentForm.OrgUnit = -1
                        HazardAssessmentActions.ActiveAssessmentForm.ObjId = 0
                        HazardAssessmentActions.ActiveAssessmentForm.ObjAction = Gefährdungsbeurteilungen.EditMode.eNew
                        ' The user editor dialog is created once and cached on frmMain, so later
                        ' calls reuse it. It has to exist before CheckAccessAndClose receives it
                        ' on the Editorrecht line.
                        If My.Forms.frmMain.dlgGefEditor Is Nothing Then My.Forms.frmMain.dlgGefEditor = New Gefährdungsbeurteilungen.GefBUAnwenderEditor(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                        HazardAssessmentActions.ActiveAssessmentForm.LiDatenbanken = AppGlobals.MenuAccessLevels
                        HazardAssessmentActions.ActiveAssessmentForm.Editorrecht = AppGlobals.CheckAccessAndClose(Me.Controls, My.Forms.frmMain.dlgGefEditor, ResourceStrings.LookupString(62521))
                        HazardAssessmentActions.ActiveAssessmentForm.EditorLoeFrage = AppGlobals.TableNames.IsImportEnabled
                    Case AppGlobals.SelectedTabNames.Objekte
                        frmNew = New frmObjekt
                        CType(frmNew, frmObjekt).ObjID = Nothing
                        CType(frmNew, frmObjekt).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Aushang
                        frmNew = New frmAushang
                        CType(frmNew, frmAushang).ObjID = Nothing
                    Case AppGlobals.SelectedTabNames.Benutzer
                        frmNew = New frmUsrMngr
                        CType(frmNew, frmUsrMngr).ObjID = Nothing
                        CType(frmNew, frmUsrMngr).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.Benutzergruppe
                        frmNew = New frmUsrGrpMngr
                        CType(frmNew, frmUsrGrpMngr).ObjID = Nothing
                        CType(frmNew, frmUsrGrpMngr).ObjAction = EditMode.eNew
                    Case AppGlobals.SelectedTabNames.MobileGeraete
                        frmNew = New frmMblCst
                        CType(frmNew, frmMblCst).ObjID = Nothing
                        CType(frmNew, frmMblCst)._newMblCst = True
                End Select
                Dim AktTab As AppGlobals.SelectedTabNames
                Dim OldbCurrentUserHasRight As Integer
                ' frmNew is Nothing for tabs without a case, after a Cancel in the hazard
                ' assessment selection, or when SafetyTabControl is neither 0 nor 1. In those cases no dialog
                ' opens and only the reselection below runs.
                If Not frmNew Is Nothing Then

                    ' The fade-in here pairs with BeginFadeOut after the dialog; both run only
                    ' when a dialog is actually shown.
                    FadeEffect.BeginFadeIn(Me, False)

                    ' AktTab is captured after the case selection, so it already holds any SiGe
                    ' reassignment. It is restored before RefreshTabData so that the refresh uses
                    ' this tab, whatever CurrentTab holds once the dialog closes.
                    AktTab = PrintHelpers.CurrentTab
                    Me.KeyPreview = False
                    ' ReturnToSelection is cleared unless showGrpBxCopy is set.
                    If Not showGrpBxCopy Then DatabaseUpdater.ReturnToSelection = False
                    ' Baumrecht is saved, set to 2 only for the modal dialog's lifetime, and then
                    ' put back.
                    OldbCurrentUserHasRight = My.Forms.frmMain.Baumrecht
                    My.Forms.frmMain.Baumrecht = 2
                    Result = frmNew.ShowDialog
                    My.Forms.frmMain.Baumrecht = OldbCurrentUserHasRight


                    ' The new ID is read by comparing the upper-cased form Name with looked-up
                    ' names; each branch casts frmNew to the matching type. A name that matches
                    ' nothing leaves R at 0. Result is stored but not consulted, so the ID is read
                    ' the same way after OK or Cancel.
                    Select Case frmNew.Name.ToUpper
                        Case ResourceStrings.LookupString(26977).ToUpper : R = CInt(CType(frmNew, frmArbeitsmittelpruefung).ObjID)
                        Case ResourceStrings.LookupString(81918).ToUpper : R = CType(frmNew, frmSigeDirektstart).ObjID
                        Case ResourceStrings.LookupString(26747).ToUpper : R = CType(frmNew, frmSgpClsStart).ObjID
                        Case ResourceStrings.LookupString(32602).ToUpper : R = CInt(CType(frmNew, frmArbeitsmittel).ObjID)
                        Case ResourceStrings.LookupString(25064).ToUpper : R = CInt(CType(frmNew, PsaForm).ObjID)
                        Case ResourceStrings.LookupString(24987).ToUpper : R = CInt(CType(frmNew, frmAmvUntersuchung).ObjID)
                        Case ResourceStrings.LookupString(25000).ToUpper : R = CInt(CType(frmNew, frmAmvUngGrp).ObjID)
                        Case ResourceStrings.LookupString(539912).ToUpper : R = CInt(CType(frmNew, frmDokumente).ObjID)
                        Case ResourceStrings.LookupString(31798).ToUpper : R = CInt(CType(frmNew, frmGefahrstoff).ObjID)
                        Case ResourceStrings.LookupString(25032).ToUpper : R = CInt(CType(frmNew, frmMitarbeiter_II).ObjID)
                        Case ResourceStrings.LookupString(31840).ToUpper : R = CInt(CType(frmNew, frmNachunternehmer).ObjID)
                        Case ResourceStrings.LookupString(32180).ToUpper : R = CInt(CType(frmNew, frmPersonaleinsatz).ObjID)
                        Case ResourceStrings.LookupString(32180).ToUpper : R = CInt(CType(frmNew, frmPersonaleinsatz).ObjID)
                        Case ResourceStrings.LookupString(32161).ToUpper : R = CInt(CType(frmNew, frmQualifikation).ObjID)
                        Case ResourceStrings.LookupString(24949).ToUpper : R = CInt(CType(frmNew, frmUnterwNachweis).ObjID)
                        Case ResourceStrings.LookupString(32231).ToUpper : R = CInt(CType(frmNew, frmSchulungen).ObjID)
                        Case ResourceStrings.LookupString(32233).ToUpper : R = CInt(CType(frmNew, frmSchulungsort).ObjID)
                        Case ResourceStrings.LookupString(27241).ToUpper : R = CInt(CType(frmNew, frmUnterweisung).ObjID)
                        Case ResourceStrings.LookupString(31934).ToUpper : R = CInt(CType(frmNew, frmBaustelle).ObjID)
                        Case ResourceStrings.LookupString(32001).ToUpper : R = CInt(CType(frmNew, frmUnterlage).ObjID)
                        Case ResourceStrings.LookupString(25388).ToUpper : R = CType(frmNew, frmSigePlanStart).ObjID
                        Case ResourceStrings.LookupString(25396).ToUpper : R = CType(frmNew, frmSigeAlternativeStart).ObjID
                        Case ResourceStrings.LookupString(81815).ToUpper : R = CType(frmNew, Gefährdungsbeurteilungen.frmGefährdungsfenster).ObjId
                        Case ResourceStrings.LookupString(31837).ToUpper : R = CInt(CType(frmNew, frmObjekt).ObjID)
                        Case ResourceStrings.LookupString(25041).ToUpper : R = CInt(CType(frmNew, frmUsrMngr).ObjID)
                        Case ResourceStrings.LookupString(25030).ToUpper : R = CInt(CType(frmNew, frmUsrGrpMngr).ObjID)
                        Case ResourceStrings.LookupString(25197).ToUpper : R = CInt(CType(frmNew, frmUnfallstatistik).ObjID)
                        Case ResourceStrings.LookupString(32585).ToUpper : R = CInt(CType(frmNew, frmAushang).ObjID)
                        Case ResourceStrings.LookupString(27025).ToUpper : R = CInt(CType(frmNew, frmMblCst).ObjID)
                    End Select
                    FadeEffect.BeginFadeOut(Me)
                    PrintHelpers.CurrentTab = AktTab
                    ' RefreshTabData reloads the grid before the search below, so a newly saved
                    ' record can be found in it.
                    RefreshTabData()
                End If
                ' A missing or non-positive ID falls back to the earlier selection. For example, R
                ' 0 with RSel 17 selects row ID 17, while R 42 selects the new row 42.
                If R < 1 Then R = RSel
                ' _selectedRowIds is rebuilt from scratch. It ends with exactly one ID when the
                ' grid has rows and stays empty when it has none.
                _selectedRowIds.Clear()
                Dim i As Integer
                For i = 0 To PagesGrid.Rows.Count - 1
                    PagesGrid.Rows(i).Selected = False
                Next
                If PagesGrid.Rows.Count > 0 Then
                    Dim rNr As Integer = 0
                    PagesGrid.ClearSelection()
                    ' Linear search for R in column 0. If no row matches, rNr stays 0 and the
                    ' first row is selected. For example, searching for 42 in rows holding 5, 9
                    ' and 42 gives rNr 2.
                    For i = 0 To PagesGrid.Rows.Count - 1
                        If CInt(PagesGrid.Rows(i).Cells(0).Value) = R Then
                            rNr = i
                            Exit For
                        End If
                    Next i
                    PagesGrid.Rows(rNr).Selected = True
                    ' Scrolls so that the chosen row is the first one visible.
                    PagesGrid.FirstDisplayedScrollingRowIndex = rNr
                    _selectedRowIds.Add(CInt(PagesGrid.Rows(rNr).Cells(0).Value))
                End If
            Else
                MsgBox(ResourceStrings.LookupString(305132), MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception in this routine is reported through jvErr with a looked-up context
            ' text and is not rethrown.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Handles key presses for help. While gbTasteFertig is set, every key is marked handled and
    ''' otherwise ignored; only F1 does anything.
    ''' </summary>
    Private Sub HandleHelpKey(e As Object, g As System.Windows.Forms.KeyEventArgs)
        If gbTasteFertig Then
            g.Handled = True
            Exit Sub
        End If
        Select Case g.KeyCode
            Case Keys.F1
                ' Outside overview mode, or when noButtons is set, a general help destination
                ' opens, with a separate one for Baustellen and Objekte. Otherwise the destination
                ' is the prefix plus the enum member name, so the Schulungen tab gives prefix &
                ' "Schulungen".
                If Not OverViewProcess Or noButtons Then
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Baustellen Or PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Objekte Then
                        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(540026), "")
                    Else
                        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(540009), "")
                    End If
                Else
                    lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(539994) & [Enum].GetName(GetType(AppGlobals.SelectedTabNames), PrintHelpers.CurrentTab), "")
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Runs on pbHi click. Unlike the F1 path, it checks only noButtons and not OverViewProcess,
    ''' and it uses the single-argument pdfNamedDest call.
    ''' </summary>
    Private Sub ShowTabHelp(e As Object, g As System.EventArgs) Handles pbHi.Click
        If noButtons Then
            lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(540009))
        Else
            lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(539994) & [Enum].GetName(GetType(AppGlobals.SelectedTabNames), PrintHelpers.CurrentTab))
        End If
    End Sub

    ''' <summary>
    ''' Without a selected row, help is shown and the form stays open. With a selection, the keys
    ''' are resolved, UpdateObjectData runs, and the form closes.
    ''' </summary>
    Private Sub StartProcessing()
        If PagesGrid.SelectedRows.Count = 0 Then
            ShowTabHelp()
            Exit Sub
        Else
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanDirekt Then 'Wenn Tab direkter Start -> Als selectedObjID ''
                ' On the direct-start tab the user must confirm. No clears selectedObjID and
                ' returns without closing the form.
                Dim Response As MsgBoxResult = MsgBox(ResourceStrings.LookupString(539971), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
                If Response = MsgBoxResult.No Then
                    selectedObjID = ""
                    Exit Sub
                End If
            End If

            ' The IsSelectionAllowed check applies only when AlreadyResolved is set; a refusal
            ' shows a message and keeps the form open.
            If DatabaseUpdater.AlreadyResolved Then
                If Not IsSelectionAllowed() Then
                    MsgBox(ResourceStrings.LookupString(533020), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            End If

            ' The selected row keys are combined into one string, and ResolveMatchingIds then maps
            ' it against OverviewItems within the FromDate to ToDate range.
            selectedObjID = GetSelectedRowKeys()  'Jetzt wird das gewählte Obj oder mehrere Objs zusammengesetzt 
            selectedObjID = DocumentTools.ResolveMatchingIds(selectedObjID, OverviewItems, FromDate, ToDate)

            'selectedObjID als selectedObjID zusammenbauen und als CommandButton darstellen
            RowInfoLabel.Text = ResourceStrings.LookupString(51241) + selectedObjID + ResourceStrings.LookupString(51230) + CStr(PagesGrid.RowCount)

            ' Full-row selection and programmatic editing stop further in-cell edits. EndEdit
            ' commits any pending edit before UpdateObjectData runs.
            PagesGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            PagesGrid.EditMode = DataGridViewEditMode.EditProgrammatically

            PagesGrid.EndEdit()
            UpdateObjectData()
        End If
        ' Reached only after the Else branch; both early exits above leave the form open.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Acts only when maFktFilter equals the looked-up filter, SelectionComboBox is not at index 6,
    ''' and selectedObjID is one whole number. The plan record is then loaded by appending that ID
    ''' to a looked-up query prefix. If the record's flag column differs from the looked-up value,
    ''' the user is asked, and Yes sets it to 1 and saves. Any exception is discarded without a
    ''' message.
    ''' </summary>
    Private Sub UpdateObjectData()
        Try
            If Me.maFktFilter = ResourceStrings.LookupString(3687) Then
                If Me.SelectionComboBox.SelectedIndex <> 6 Then
                    Dim SigeId As Long
                    ' TryParse rejects anything that is not one whole number, including an empty
                    ' selectedObjID, so no query is built from it.
                    If Long.TryParse(Me.selectedObjID, SigeId) Then
                        Dim DatenSigePlan As New lorreVel.DBDaten(AppGlobals.FDB)
                        DatenSigePlan.HoleDaten(ResourceStrings.LookupString(533415) & Me.selectedObjID, True, False)
                        ' An ID with no matching record leaves the table empty, and nothing is
                        ' asked or saved.
                        If DatenSigePlan.Tabelle.Rows.Count > 0 Then
                            If DatenSigePlan.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347970)).ToString <> ResourceStrings.LookupString(23764) Then
                                If MsgBox(ResourceStrings.LookupString(533376), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                                    DatenSigePlan.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347970)) = 1
                                    DatenSigePlan.Speichern("", Nothing)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Although it handles HelpButton.Click, it only closes the form through CloseForm.
    ''' </summary>
    Private Sub OnCloseButtonClick(e As Object, g As System.EventArgs) Handles HelpButton.Click
        CloseForm()
    End Sub
    Private Sub CloseForm()
        Close()
    End Sub
End Class
