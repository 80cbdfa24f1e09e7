' Lets the main window create records, import a file and start printing, depending on the active
' tab. OpenSelectedItem chooses and prepares an editor form from AppGlobals.ActiveTab, the
' selected tree nodes in LISelKnoten, NavigationTree's selection and AppGlobals.CurrentUserLevel,
' then shows it modally. When the editor closes with OK, it stores the new record's id and its
' source id in DatabaseUpdater.CopiedTargetIds and CopiedSourceIds. It then calls BuildTable,
' whether or not OK was chosen. The btnDelete handler imports a chosen file on the hazardous
' substances tab and otherwise calls deleteZuordnung. The print handler runs status checks on the
' tree node or grid rows before calling setzbrief.
Imports lorreVel.ModNativeMethods
Imports C1.Win.C1List
Imports lorreVel.modErrFinally
Imports System.ComponentModel
Imports jvLicense.clsLicense
Imports lorreVel.clsJson
Imports System.Drawing.Drawing2D


Imports lorreVel
Imports combit.ListLabel26
Imports LLEngineHelperClass26

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created only by the hazard assessment branch of OpenSelectedItem, and only when it is still
    ''' Nothing, so later calls reuse the same instance.
    ''' </summary>
    Public WithEvents dlgGefEditor As Gefährdungsbeurteilungen.GefBUAnwenderEditor

    ''' <summary>
    ''' Forwards the click to EditCurrentRow().
    ''' </summary>
    Private Sub OnEditClick2(sender As Object, e As EventArgs) Handles btnEdit.Click
        EditCurrentRow()
    End Sub
    ''' <summary>
    ''' Every branch that builds an editor prepares it for a new record: ObjID is Nothing or 0,
    ''' ObjAction or usecase is New, or ObjId is -1. Tabs whose Case is empty leave Editor as
    ''' Nothing, so nothing is shown and the grid is not rebuilt.
    ''' </summary>
    Private Sub OpenSelectedItem()

        'Editrecord
        Dim Editor As Object = Nothing
        ' Not changed anywhere in this method, so the Unterlagen post-save step below runs
        ' whenever that tab's editor returns OK.
        Dim checkFile As Boolean = True
        ' The editor opens only when _gridAccessLevel is at least 2; below that the method returns without
        ' any message.
        Dim isLocked As Boolean = _gridAccessLevel < 2
        Dim isNumeric As Boolean
        ' Filled by TryParse in the Unterlagen, Aushang, Vorank and SiGePlan branches. It stays 0
        ' for every other tab, and the Unterlagen post-save step writes it back into the saved
        ' record.
        Dim FirmaId As Integer

        If isLocked Then
            Exit Sub
        End If
        ' Every path needs a selected tree node, so this check comes before any editor is built.
        If NavigationTree.SelectedNode Is Nothing Then
            MsgBox(ResourceStrings.LookupString(300204), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        ' Joins the Tag of each node in LISelKnoten, putting a separator after each one. For tags
        ' 5 and 9 this gives 5, separator, 9, separator; the trailing separator is then cut off.
        Dim knStr As String = ""
        Dim LISelKnLst As New List(Of String)
        For Each x As TreeNode In LISelKnoten
            knStr &= x.Tag.ToString & ResourceStrings.LookupString(22790)
        Next
        If LISelKnoten.Count > 0 Then
            ' Removes exactly one character, so the separator must be one character long. The
            ' Count guard matters because on an empty list Substring(0, -1) would throw; knStr
            ' simply stays empty instead.
            knStr = knStr.Substring(0, knStr.Length - 1)
        End If
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                ' The joined node string is passed to the constructor, so this editor (like PSA,
                ' Gefahrstoff, Mitarbeiter and Nachunternehmer) accepts several selected nodes.
                ' The single-record tabs below reject more than one.
                Editor = New frmArbeitsmittel(knStr)
                CType(Editor, frmArbeitsmittel).ObjID = Nothing
                CType(Editor, frmArbeitsmittel).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]

            Case AppGlobals.SelectedTabNames.PSA
                Editor = New PsaForm(knStr)
                CType(Editor, PsaForm).ObjID = Nothing
                CType(Editor, PsaForm).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]

            Case AppGlobals.SelectedTabNames.Unfaelle
                ' This tab needs exactly one selected node. With more, the user is told why and no
                ' editor is created.
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(300260), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Editor = New frmUnfallstatistik
                CType(Editor, frmUnfallstatistik).ObjID = Nothing
                CType(Editor, frmUnfallstatistik).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]

            Case AppGlobals.SelectedTabNames.Schulungen
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(300041), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Editor = New frmSchulungen
                CType(Editor, frmSchulungen).ObjID = Nothing
                CType(Editor, frmSchulungen).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]
                ' The editor receives the current user level as its organisation id.
                ' Unterweisungen does the same.
                CType(Editor, frmSchulungen).OrgId = AppGlobals.CurrentUserLevel

            Case AppGlobals.SelectedTabNames.Unterweisungen
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(300445), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Editor = New frmUnterweisung
                CType(Editor, frmUnterweisung).ObjID = Nothing
                CType(Editor, frmUnterweisung).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]
                CType(Editor, frmUnterweisung).OrgId = AppGlobals.CurrentUserLevel

            Case AppGlobals.SelectedTabNames.DokumenteFirma
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(300333), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Editor = New frmDokuVerwaltung
                Dim BST As New DBDaten(AppGlobals.FDB)
                ' Looks up the record for the current user level. Rows(0) is read without a row
                ' check, so the query must return at least one row.
                BST.HoleDaten(ResourceStrings.LookupString(274213) & AppGlobals.CurrentUserLevel, True, False)
                ' A null in this column sends the document editor to one table, keyed by the user
                ' level. Otherwise it goes to another table, keyed by the column's own value.
                If BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                    CType(Editor, frmDokuVerwaltung).Tabelle = ResourceStrings.LookupString(81541)
                    CType(Editor, frmDokuVerwaltung).ExtNr = AppGlobals.CurrentUserLevel.ToString
                Else
                    CType(Editor, frmDokuVerwaltung).Tabelle = ResourceStrings.LookupString(78720)
                    CType(Editor, frmDokuVerwaltung).ExtNr = BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString
                End If
                ' The caption joins a resource prefix with the looked-up row's name column, so the
                ' editor shows which entry it belongs to.
                CType(Editor, frmDokuVerwaltung).Aufruftext = ResourceStrings.LookupString(301744) & BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString


            Case AppGlobals.SelectedTabNames.Gefahrstoff
                Editor = New frmGefahrstoff(knStr)
                CType(Editor, frmGefahrstoff).ObjID = Nothing

            Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.Personaleinsatz
                Editor = New frmMitarbeiter_II(knStr)
                CType(Editor, frmMitarbeiter_II).ObjID = Nothing
                CType(Editor, frmMitarbeiter_II).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]

            Case AppGlobals.SelectedTabNames.Nachunternehmer
                Editor = New frmNachunternehmer(knStr)
                CType(Editor, frmNachunternehmer).ObjID = Nothing
                CType(Editor, frmNachunternehmer).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]

            Case AppGlobals.SelectedTabNames.Unterlagen
                Dim BST As New DBDaten(AppGlobals.FDB)
                BST.HoleDaten(ResourceStrings.LookupString(274213) & AppGlobals.CurrentUserLevel, True, False)
                ' Unterlagen cannot go on without the parent id column. A null shows a message and
                ' stops before any editor exists.
                If BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                ' Example: a value of "17" gives FirmaId 17. Non-numeric text makes TryParse fail
                ' and leave 0, which the next line changes to -1.
                isNumeric = Integer.TryParse(BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString, FirmaId)
                If Not isNumeric Then FirmaId = -1
                Editor = New frmUnterlage
                CType(Editor, frmUnterlage).ObjID = Nothing
                CType(Editor, frmUnterlage).ObjAction = Gefährdungsbeurteilungen.EditMode.[New]
                CType(Editor, frmUnterlage).CategoryId = FirmaId
                ' Pre-fills the name box with the description found for FirmaId; for -1 this is
                ' whatever GetDescriptionText returns for an unknown id.
                CType(Editor, frmUnterlage).NameTextBox.Text = DatabaseMaintenance.GetDescriptionText(FirmaId)
                CType(Editor, frmUnterlage).AboutLabel1.Text = ResourceStrings.LookupString(302005) & BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString

            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(301989), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Dim GBZuordn As New frmGbAuswahl
                ' Only Cancel aborts. The dialog stores its choice (1 site, 2 office) in
                ' showGbAuswahl; it is the modules text the new assessment starts with.
                GBZuordn.ShowDialog()
                ' The result is read before Dispose, so the choice is not lost when the dialog is
                ' released.
                Dim gbResult As DialogResult = GBZuordn.DialogResult
                GBZuordn.Dispose()
                If gbResult = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                ' The editor is kept in the shared HazardAssessmentActions.ActiveAssessmentForm.
                ' After OK, the id bookkeeping reads ObjId and OrgUnit from there, not from
                ' Editor.
                HazardAssessmentActions.ActiveAssessmentForm = New Gefährdungsbeurteilungen.frmGefährdungsfenster(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                HazardAssessmentActions.ActiveAssessmentForm.txtGbModule = CStr(My.Settings.showGbAuswahl)

                HazardAssessmentActions.ActiveAssessmentForm.OrgUnit = AppGlobals.CurrentUserLevel
                HazardAssessmentActions.ActiveAssessmentForm.MassLoe = AppGlobals.TableNames.IsGridEditable
                HazardAssessmentActions.ActiveAssessmentForm.MassSpeichern = AppGlobals.TableNames.IsSortEnabled
                HazardAssessmentActions.ActiveAssessmentForm.GefBerechtigung = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81815))
                HazardAssessmentActions.ActiveAssessmentForm.UserDocPath = DatabaseUpdater.ReportFolderPath
                HazardAssessmentActions.ActiveAssessmentForm.PathFixed = DatabaseUpdater.FixedDocPath
                HazardAssessmentActions.ActiveAssessmentForm.UserDataPath = DatabaseUpdater.DataFolderPath
                HazardAssessmentActions.ActiveAssessmentForm.StrMisc = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6)
                HazardAssessmentActions.ActiveAssessmentForm.StrLLPfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(1)
                HazardAssessmentActions.ActiveAssessmentForm.Rechtschreib = My.Settings.Rechtschreib
                ' The AMS flag and logo are set only when the AMS number check passes. Otherwise
                ' both keep the form's own defaults.
                If clsAms.checkAmsNr(clsAms.getAmsNr, True, False) Then
                    HazardAssessmentActions.ActiveAssessmentForm.AmsIstScharf = True
                    HazardAssessmentActions.ActiveAssessmentForm.AmsLogoDatei = DatabaseUpdater.AmsLogoPath
                End If

                ' -1 marks that no stored record exists yet. After a successful save, the value
                ' read back from ObjId becomes the recorded target id.
                HazardAssessmentActions.ActiveAssessmentForm.ObjId = -1
                ' A node is already guaranteed by the check at the top, so the name box is
                ' pre-filled from the selected node's text.
                If Not NavigationTree.SelectedNode Is Nothing Then
                    HazardAssessmentActions.ActiveAssessmentForm.txtName.Text = DatabaseMaintenance.BuildLookupText(NavigationTree.SelectedNode.Text)
                End If

                'wenn verfügbar nur diese Datenbanken 
                If dlgGefEditor Is Nothing Then dlgGefEditor = New Gefährdungsbeurteilungen.GefBUAnwenderEditor(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                ' Passes the menu access levels and several table flags from AppGlobals to the
                ' assessment form before it is shown.
                HazardAssessmentActions.ActiveAssessmentForm.LiDatenbanken = AppGlobals.MenuAccessLevels
                HazardAssessmentActions.ActiveAssessmentForm.EditorLoeFrage = AppGlobals.TableNames.IsImportEnabled
                HazardAssessmentActions.ActiveAssessmentForm.ObjAction = Gefährdungsbeurteilungen.EditMode.[New]
                Editor = HazardAssessmentActions.ActiveAssessmentForm

            Case AppGlobals.SelectedTabNames.Aushang
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(301882), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                If NavigationTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Dim BST As New DBDaten(AppGlobals.FDB)
                ' Unlike Unterlagen, this lookup is keyed by the selected node's Tag rather than
                ' the user level. CInt throws if the Tag text is not numeric.
                BST.HoleDaten(ResourceStrings.LookupString(274213) & CInt(NavigationTree.SelectedNode.Tag.ToString), True, False)
                If BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                isNumeric = Integer.TryParse(BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString, FirmaId)
                If Not isNumeric Then FirmaId = -1
                Editor = New frmAushang
                CType(Editor, frmAushang).ObjID = Nothing
                CType(Editor, frmAushang).bstId = FirmaId

            Case AppGlobals.SelectedTabNames.Vorank
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(301902), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                If NavigationTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Dim BST As New DBDaten(AppGlobals.FDB)
                BST.HoleDaten(ResourceStrings.LookupString(274213) & CInt(NavigationTree.SelectedNode.Tag.ToString), True, False)
                If BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                isNumeric = Integer.TryParse(BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString, FirmaId)
                If Not isNumeric Then FirmaId = -1
                Editor = New frmVorank
                ' This editor takes its mode through usecase rather than ObjAction, and gets no
                ' ObjID.
                CType(Editor, frmVorank).usecase = Gefährdungsbeurteilungen.EditMode.[New]
                CType(Editor, frmVorank).BstId = FirmaId

            Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanDirekt, AppGlobals.SelectedTabNames.SiGePlanNeu
                If LISelKnoten.Count > 1 Then
                    MsgBox(ResourceStrings.LookupString(301275), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                If NavigationTree.SelectedNode Is Nothing Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                Dim BST As New DBDaten(AppGlobals.FDB)
                BST.HoleDaten(ResourceStrings.LookupString(274213) & CInt(NavigationTree.SelectedNode.Tag.ToString), True, False)
                If BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                    MsgBox(ResourceStrings.LookupString(301724), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                isNumeric = Integer.TryParse(BST.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString, FirmaId)
                If Not isNumeric Then FirmaId = -1
                ' All four SiGePlan tabs share the checks above. The form itself is picked by the
                ' selected tab page's name; if none of the four names matches, Editor stays
                ' Nothing and nothing opens.
                If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(276093) Then
                    Editor = New frmSigePlanStart
                    CType(Editor, frmSigePlanStart).ObjID = 0
                    CType(Editor, frmSigePlanStart).BstID = FirmaId
                    ' The second argument of BuildLabelText differs per form (0 here, 1 and 2
                    ' below), while the direct-start form uses GetTitleText instead.
                    CType(Editor, frmSigePlanStart).Sigename = DatabaseMaintenance.BuildLabelText(FirmaId, 0)

                End If

                If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(276923) Then
                    Editor = New frmSigeAlternativeStart
                    CType(Editor, frmSigeAlternativeStart).ObjID = 0
                    CType(Editor, frmSigeAlternativeStart).BstID = FirmaId
                    CType(Editor, frmSigeAlternativeStart).Sigename = DatabaseMaintenance.BuildLabelText(FirmaId, 1)

                End If

                If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(276155) Then
                    Editor = New frmSigeDirektstart
                    CType(Editor, frmSigeDirektstart).ObjID = 0
                    CType(Editor, frmSigeDirektstart).BstId = FirmaId
                    ' Only the direct-start form is told to assign the new plan, through zuordnen
                    ' = True.
                    CType(Editor, frmSigeDirektstart).zuordnen = True
                    CType(Editor, frmSigeDirektstart).Sigename = DatabaseMaintenance.GetTitleText(FirmaId).ToString

                End If
                If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(276185) Then
                    Editor = New frmSgpClsStart
                    CType(Editor, frmSgpClsStart).ObjID = 0
                    CType(Editor, frmSgpClsStart).BstID = FirmaId
                    CType(Editor, frmSgpClsStart).Sigename = DatabaseMaintenance.BuildLabelText(FirmaId, 2)
                End If

            ' These tabs have no create path here, so Editor stays Nothing and the rest of the
            ' method is skipped.
            Case AppGlobals.SelectedTabNames.Qualifikationen

            Case AppGlobals.SelectedTabNames.Referenten

            Case AppGlobals.SelectedTabNames.Schulungsorte

            Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz

            Case AppGlobals.SelectedTabNames.Baustellen

            Case AppGlobals.SelectedTabNames.Objekte

            Case AppGlobals.SelectedTabNames.Firmenstruktur

            Case AppGlobals.SelectedTabNames.UnterwNachweis

            Case AppGlobals.SelectedTabNames.AMVUntersuchung

            Case AppGlobals.SelectedTabNames.Untersuchgruppe

            Case AppGlobals.SelectedTabNames.SiGePlan

            Case AppGlobals.SelectedTabNames.Benutzer

            Case AppGlobals.SelectedTabNames.Benutzergruppe
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung

            Case AppGlobals.SelectedTabNames.Eiguntersgruppe
            Case AppGlobals.SelectedTabNames.UnterlagenNeu
            Case AppGlobals.SelectedTabNames.SiGePlanModuleNeu

        End Select
        ' Fades the main form while the modal editor is open. The rebuild, fade-out and Dispose at
        ' the end run for both OK and Cancel.
        If Not Editor Is Nothing Then
            FadeEffect.BeginFadeIn(Me, False)

            Dim dlgres As DialogResult = CType(Editor, Form).ShowDialog()
            If dlgres = Windows.Forms.DialogResult.OK Then
                ' The lists are cleared only on OK. Each case below adds at most one pair, so
                ' afterwards they hold zero or one target id matched by index to one source id.
                DatabaseUpdater.CopiedTargetIds.Clear()
                DatabaseUpdater.CopiedSourceIds.Clear()
                ' Tabs with no case here, such as Arbeitsmittel, PSA, Mitarbeiter, Nachunternehmer
                ' and SiGePlanAlternative, record no ids even after a successful save.
                Select Case AppGlobals.ActiveTab
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        DatabaseUpdater.CopiedTargetIds.Add(HazardAssessmentActions.ActiveAssessmentForm.ObjId)
                        DatabaseUpdater.CopiedSourceIds.Add(HazardAssessmentActions.ActiveAssessmentForm.OrgUnit)
                    Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                        ' Assumes the tab-name match above built a frmSigeDirektstart for this
                        ' ActiveTab. Any other form type makes this CType fail. The same holds for
                        ' the Classic and Neu cases.
                        DatabaseUpdater.CopiedTargetIds.Add(CType(Editor, frmSigeDirektstart).ObjID)
                        DatabaseUpdater.CopiedSourceIds.Add(CInt(NavigationTree.SelectedNode.Tag.ToString))
                    Case AppGlobals.SelectedTabNames.SiGePlanClassic
                        DatabaseUpdater.CopiedTargetIds.Add(CType(Editor, frmSigePlanStart).ObjID)
                        DatabaseUpdater.CopiedSourceIds.Add(CInt(NavigationTree.SelectedNode.Tag.ToString))
                    Case AppGlobals.SelectedTabNames.SiGePlanNeu
                        DatabaseUpdater.CopiedTargetIds.Add(CType(Editor, frmSgpClsStart).ObjID)
                        DatabaseUpdater.CopiedSourceIds.Add(CInt(NavigationTree.SelectedNode.Tag.ToString))
                    Case AppGlobals.SelectedTabNames.Aushang
                        DatabaseUpdater.CopiedTargetIds.Add(CInt(CType(Editor, frmAushang).ObjID))
                        DatabaseUpdater.CopiedSourceIds.Add(CInt(NavigationTree.SelectedNode.Tag.ToString))
                    Case AppGlobals.SelectedTabNames.Unterlagen
                        '21.02.17 Datei in der Datenbank checken
                        If checkFile Then


                            Dim DB121 As New DBDaten(AppGlobals.FDB)
                            ' ObjID is compared with Nothing, which in VB means its type's default
                            ' value (0 for numbers). So the write-back runs only when the editor
                            ' left a saved id.
                            If CType(Editor, frmUnterlage).ObjID <> Nothing Then
                                DB121.HoleDaten(ResourceStrings.LookupString(318731) & CInt(CType(Editor, frmUnterlage).ObjID), True, False)
                                ' Reloads the saved record and stores the parent id parsed before
                                ' the editor opened, so the new document is linked to it. Then it
                                ' saves, with an empty argument and Nothing.
                                DB121.Tabelle.Rows(0).Item(ResourceStrings.LookupString(322403)) = FirmaId 'Firma_LFDNR 
                                DB121.Speichern("", Nothing)
                                DatabaseUpdater.CopiedTargetIds.Add(CInt(CType(Editor, frmUnterlage).ObjID))
                                DatabaseUpdater.CopiedSourceIds.Add(CInt(NavigationTree.SelectedNode.Tag.ToString))
                            End If
                        End If

                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        If CType(Editor, frmGefahrstoff).ObjID <> Nothing Then

                            ' A follow-up quantity dialog opens in Edit mode for the substance
                            ' just saved. The ids are recorded before it is shown, so they stay
                            ' recorded however that dialog is closed.
                            Dim Menge As New frmGefahrstoffMenge
                            Menge.ObjAction = Gefährdungsbeurteilungen.EditMode.Edit
                            Menge.ObjID = CType(Editor, frmGefahrstoff).ObjID
                            Menge.UorgZugeordnet = AppGlobals.CurrentUserLevel
                            DatabaseUpdater.CopiedTargetIds.Add(CInt(CType(Editor, frmGefahrstoff).ObjID))
                            DatabaseUpdater.CopiedSourceIds.Add(AppGlobals.CurrentUserLevel)
                            Menge.ShowDialog()
                            Menge.Dispose()
                        End If
                    Case AppGlobals.SelectedTabNames.Unfaelle
                        If CType(Editor, frmUnfallstatistik).ObjID <> Nothing Then
                            Dim DB121 As New DBDaten(AppGlobals.FDB)
                            DB121.HoleDaten(ResourceStrings.LookupString(317776) & CInt(CType(Editor, frmUnfallstatistik).ObjID), True, False)
                            ' Unfaelle, Unterweisungen and Schulungen share one pattern: reload
                            ' the saved record, set this column to the current user level, and
                            ' save. The source id recorded is the user level, not the node Tag.
                            DB121.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) = AppGlobals.CurrentUserLevel 'Firma_LFDNR 
                            DB121.Speichern("", Nothing)
                            DatabaseUpdater.CopiedTargetIds.Add(CInt(CType(Editor, frmUnfallstatistik).ObjID))
                            DatabaseUpdater.CopiedSourceIds.Add(AppGlobals.CurrentUserLevel)
                        End If
                    Case AppGlobals.SelectedTabNames.Unterweisungen
                        If CType(Editor, frmUnterweisung).ObjID <> Nothing Then
                            Dim DB121 As New DBDaten(AppGlobals.FDB)
                            DB121.HoleDaten(ResourceStrings.LookupString(320936) & CInt(CType(Editor, frmUnterweisung).ObjID), True, False)
                            DB121.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) = AppGlobals.CurrentUserLevel 'Firma_LFDNR 
                            DB121.Speichern("", Nothing)
                            DatabaseUpdater.CopiedTargetIds.Add(CInt(CType(Editor, frmUnterweisung).ObjID))
                            DatabaseUpdater.CopiedSourceIds.Add(AppGlobals.CurrentUserLevel)
                        End If
                    Case AppGlobals.SelectedTabNames.Schulungen
                        If CType(Editor, frmSchulungen).ObjID <> Nothing Then
                            Dim DB121 As New DBDaten(AppGlobals.FDB)
                            DB121.HoleDaten(ResourceStrings.LookupString(319136) & CInt(CType(Editor, frmSchulungen).ObjID), True, False)
                            DB121.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) = AppGlobals.CurrentUserLevel 'Firma_LFDNR 
                            DB121.Speichern("", Nothing)
                            DatabaseUpdater.CopiedTargetIds.Add(CInt(CType(Editor, frmSchulungen).ObjID))
                            DatabaseUpdater.CopiedSourceIds.Add(AppGlobals.CurrentUserLevel)
                        End If
                    Case AppGlobals.SelectedTabNames.DokumenteFirma
                        With CType(Editor, frmDokuVerwaltung)
                            ' The target id comes from the first cell of the first selected grid
                            ' row. When the grid has rows, at least one must be selected, or
                            ' SelectedRows(0) throws.
                            If .Gridview.RowCount > 0 Then
                                _pendingText = _pendingText
                                DatabaseUpdater.CopiedTargetIds.Add(CInt(.Gridview.SelectedRows(0).Cells(0).Value.ToString))
                                DatabaseUpdater.CopiedSourceIds.Add(CInt(NavigationTree.SelectedNode.Tag.ToString))
                            End If

                        End With

                    Case AppGlobals.SelectedTabNames.Qualifikationen
                    Case AppGlobals.SelectedTabNames.SiGePlanModuleNeu
                    Case AppGlobals.SelectedTabNames.Vorank
                End Select
            End If
            ' The grid is rebuilt after every shown editor, so records created or changed in it
            ' appear whether or not OK was returned.
            BuildTable()
            FadeEffect.BeginFadeOut(Me)
            ' For the hazard assessment tab, this disposes the same object that
            ' HazardAssessmentActions.ActiveAssessmentForm still refers to.
            CType(Editor, Form).Dispose()
        End If
    End Sub

    ''' <summary>
    ''' On the hazardous substances tab this button imports a file chosen by the user through
    ''' clsWINGIS.WGisDoImport. On every other tab it calls deleteZuordnung.
    ''' </summary>
    Public Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefahrstoff Then
            Dim openFileDialog1 As New OpenFileDialog()
            Dim datei As String
            With openFileDialog1
                .InitialDirectory = DatabaseUpdater.BackupFolderPath
                .Filter = ResourceStrings.LookupString(301166)
                .Title = ResourceStrings.LookupString(301126)
                .Multiselect = False
                ' FileName is cleared first, so Cancel leaves it empty. VB's string = treats
                ' Nothing and "" as equal, so the check below ends the method on Cancel.
                .FileName = Nothing
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog(Me)
                FadeEffect.BeginFadeOut(Me)
                datei = .FileName
                If datei = Nothing Then
                    Exit Sub
                End If

                ' Remembers the chosen file's folder as the report path, unless the document path
                ' is fixed.
                If Not DatabaseUpdater.FixedDocPath Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(datei)
            End With
            Dim merk As String
            merk = clsWINGIS.WGisDoImport(AppGlobals.FDB, datei.ToString)
            ' If the import result contains a certain resource text, it is replaced by a fixed
            ' resource message. Any other result is shown as returned.
            If merk.Contains(ResourceStrings.LookupString(301463)) Then merk = ResourceStrings.LookupString(301451)
            MsgBox(merk, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(302826))
        Else
            deleteZuordnung()
        End If
    End Sub
    ''' <summary>
    ''' Blocks printing on the Betriebsanweisung tab. Status checks run only when
    ''' DatabaseUpdater.AlreadyResolved is set, and in every case that is not cancelled the method
    ''' ends by calling setzbrief.
    ''' </summary>
    Private Sub CheckSelectionAndProceed(sender As Object, e As EventArgs) Handles PrintButton.Click
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Betriebsanweisung Then
            MsgBox(ResourceStrings.LookupString(302812))
            Exit Sub
        End If
        If DatabaseUpdater.AlreadyResolved Then
            If Not TableViewCheckBox.Checked Then
                ' In tree view, a red or orange selected node only shows a notice; no Exit Sub
                ' follows, so printing still goes ahead.
                If Not NavigationTree.SelectedNode Is Nothing AndAlso (NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.RedNodeColor _
                   Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.OrangeNodeColor) Then 'rot und orange
                    MsgBox(ResourceStrings.LookupString(302990), MsgBoxStyle.Information, ResourceStrings.LookupString(23800))
                End If
            Else
                Dim textIndex As Integer
                Dim hasText As Boolean = False
                ' Finds the first visible column whose header is longer than one character and
                ' starts with a resource prefix. If one is found, textIndex keeps its index; if
                ' not, hasText stays False and no rows are checked.
                For textIndex = 0 To dgvMain.ColumnCount - 1
                    If dgvMain.Columns(textIndex).HeaderText.Length > 1 And dgvMain.Columns(textIndex).Visible Then
                        If dgvMain.Columns(textIndex).HeaderText.StartsWith(ResourceStrings.LookupString(53167)) Then

                            'mindestens eine Ampel vorhanden
                            hasText = True
                            Exit For
                        End If
                    End If
                Next
                If hasText Then
                    For Each zeile As DataGridViewRow In dgvMain.SelectedRows
                        ' Each selected row's cell in that column is searched for a marker text.
                        ' The first match shows the single-row or multi-row message, chosen by the
                        ' selection count, and cancels printing. A cell Value of Nothing would
                        ' make ToString throw.
                        If zeile.Cells(textIndex).Value.ToString.Contains(ResourceStrings.LookupString(78636)) Then
                            If dgvMain.SelectedRows.Count > 1 Then
                                MsgBox(ResourceStrings.LookupString(302874), MsgBoxStyle.Information, ResourceStrings.LookupString(23800))
                            Else
                                MsgBox(ResourceStrings.LookupString(302218), MsgBoxStyle.Information, ResourceStrings.LookupString(23800))
                            End If
                            Exit Sub
                        End If
                    Next
                End If

            End If
        End If
        ' Reached when the tab is allowed and no selected row has the marker, or when
        ' AlreadyResolved is False.
        setzbrief()
    End Sub

End Class
