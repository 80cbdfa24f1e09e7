' The menu bar's commands and the command buttons of the main window joined to the routines the code
' has for them (the windows, the overview of a tab through PrintHelpers.OpenTabForm, the database
' routines), in the form the code already uses for them elsewhere. Items whose routine exists nowhere
' stay without a handler (README).
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Datei"

    ''' <summary>A window of the menu as the main window shows its dialogs: faded in, modal, faded out.</summary>
    Private Sub ShowDialogFaded(ByVal frm As Form)
        FadeEffect.BeginFadeIn(Me, False)
        frm.ShowDialog()
        FadeEffect.BeginFadeOut(Me)
    End Sub

    Private Sub tsmiDatenbankKomprimieren_Click(sender As Object, e As EventArgs) Handles tsmiDatenbankKomprimieren.Click
        Me.Cursor = Cursors.WaitCursor
        DatabaseMaintenance.CompactDatabase(AppGlobals.FDB, False)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The demo pc's test database: pfcGetTstDb closes the open database and names the test file,
    ''' which is then connected like any other chosen file.
    ''' </summary>
    Private Sub tsmiTestdatenbankLaden_Click(sender As Object, e As EventArgs) Handles tsmiTestdatenbankLaden.Click
        Dim dbName As String = ModGlobal.pfcGetTstDb()
        If dbName = "" Then Exit Sub
        AppGlobals.RestoredDatabasePath = dbName
        fdbVerbinden(False)
    End Sub

    ''' <summary>
    ''' Writes the saved data back into the test database (pfcClsTstVrs) and connects it again.
    ''' </summary>
    Private Sub tsmiTestdatenbankZurücksetzen_Click(sender As Object, e As EventArgs) Handles tsmiTestdatenbankZurücksetzen.Click
        ModGlobal.pfcClsTstVrs()
        tsmiTestdatenbankLaden_Click(sender, e)
    End Sub

    ''' <summary>
    ''' One of the recent databases listed by ErneuereDatenToolStrip: it is checked and opened as a
    ''' dropped or chosen file is.
    ''' </summary>
    Private Sub RecentDatabase_Click(sender As Object, e As EventArgs) Handles Datei1ToolStripMenuItem.Click, Datei2ToolStripMenuItem.Click, Datei3ToolStripMenuItem.Click, Datei4ToolStripMenuItem.Click, Datei5ToolStripMenuItem.Click, Datei6ToolStripMenuItem.Click, Datei7ToolStripMenuItem.Click, Datei8ToolStripMenuItem.Click, Datei9ToolStripMenuItem.Click, Datei10ToolStripMenuItem.Click
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        Dim fileName As String = CType(sender, ToolStripMenuItem).Text
        If Not DatabaseUpdater.FixedDataPath Then DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(fileName)
        If Not ValidateDatabaseFile(fileName) Then Exit Sub
        AppGlobals.RestoredDatabasePath = fileName
        AppGlobals.FDB.Trennen()
        fdbVerbinden(False)
    End Sub

    Private Sub menuCloseProgram_Click(sender As Object, e As EventArgs) Handles menuCloseProgram.Click, btnClose.Click
        Me.Close()
    End Sub

#End Region

#Region "Bearbeiten and the command buttons"

    ' Cut, copy and paste of the tree or the table, as their context menus do it: the routines
    ' work on the tree when it has the focus and on the selected rows otherwise.
    Private Sub tsAuMain_Click(sender As Object, e As EventArgs) Handles tsAuMain.Click
        AssignObject()
    End Sub

    Private Sub tsKoMain_Click(sender As Object, e As EventArgs) Handles tsKoMain.Click
        RelocateObject()
    End Sub

    Private Sub tsEiMain_Click(sender As Object, e As EventArgs) Handles tsEiMain.Click
        ProcessTreeAction()
    End Sub

    ''' <summary>A new record on the active tab: a copy of existing ones or the editor of a new one.</summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ProcessSelectedTabAction(sender, e)
    End Sub

    ''' <summary>
    ''' Existing records of the active tab assigned to the selected unit: the overview in its
    ''' assigning mode (PrintHelpers.OpenObject), then the table shows them.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        PrintHelpers.OpenObject(AppGlobals.CurrentUserLevel, Me)
        BuildTable()
    End Sub

#End Region

#Region "Übersichten"

    ''' <summary>The overview of a tab, as the menu handlers of frmMain.20/.25 open it.</summary>
    Private Sub OpenOverview(ByVal tab As AppGlobals.SelectedTabNames)
        PrintHelpers.OpenTabForm(tab, Me, 0)
        BuildTable()
    End Sub

    Private Sub tsmiStammdaten_Click(sender As Object, e As EventArgs) Handles tsmiStammdaten.Click
        MainTabControl.SelectedTab = Stammdaten
    End Sub

    Private Sub tsmiFirma_Click(sender As Object, e As EventArgs) Handles tsmiFirma.Click
        EditSelectedCompany()
    End Sub

    Private Sub TsmiPersonaleinsatz_Click(sender As Object, e As EventArgs) Handles TsmiPersonaleinsatz.Click
        OpenOverview(AppGlobals.SelectedTabNames.Personaleinsatz)
    End Sub

    Private Sub TsmiNachunternehmer_Click(sender As Object, e As EventArgs) Handles TsmiNachunternehmer.Click
        OpenOverview(AppGlobals.SelectedTabNames.Nachunternehmer)
    End Sub

    Private Sub TsmiBaustelle_Click(sender As Object, e As EventArgs) Handles TsmiBaustelle.Click
        OpenOverview(AppGlobals.SelectedTabNames.Baustellen)
    End Sub

    Private Sub TsmiObjekt_Click(sender As Object, e As EventArgs) Handles TsmiObjekt.Click
        OpenOverview(AppGlobals.SelectedTabNames.Objekte)
    End Sub

    Private Sub TsmiArbeitsmittelpruefung_Click(sender As Object, e As EventArgs) Handles TsmiArbeitsmittelpruefung.Click
        OpenOverview(AppGlobals.SelectedTabNames.Arbeitsmittelpruefung)
    End Sub

    Private Sub TsmiPSA_Click(sender As Object, e As EventArgs) Handles TsmiPSA.Click
        OpenOverview(AppGlobals.SelectedTabNames.PSA)
    End Sub

    Private Sub tsmiPSAPruefung_Click(sender As Object, e As EventArgs) Handles tsmiPSAPruefung.Click
        OpenOverview(AppGlobals.SelectedTabNames.PSAPruefung)
    End Sub

    Private Sub TsmiDokumente_Click(sender As Object, e As EventArgs) Handles TsmiDokumente.Click
        OpenOverview(AppGlobals.SelectedTabNames.DokumenteFirma)
    End Sub

    Private Sub TsmiQualifikation_Click(sender As Object, e As EventArgs) Handles TsmiQualifikation.Click
        OpenOverview(AppGlobals.SelectedTabNames.Qualifikationen)
    End Sub

    Private Sub TsmiSchulungen_Click(sender As Object, e As EventArgs) Handles TsmiSchulungen.Click
        OpenOverview(AppGlobals.SelectedTabNames.Schulungen)
    End Sub

    Private Sub TsmiSchulungsort_Click(sender As Object, e As EventArgs) Handles TsmiSchulungsort.Click
        OpenOverview(AppGlobals.SelectedTabNames.Schulungsorte)
    End Sub

    Private Sub TsmiUnterweisung_Click(sender As Object, e As EventArgs) Handles TsmiUnterweisung.Click
        OpenOverview(AppGlobals.SelectedTabNames.Unterweisungen)
    End Sub

    Private Sub tsmiUnterwnachweis_Click(sender As Object, e As EventArgs) Handles tsmiUnterwnachweis.Click
        OpenOverview(AppGlobals.SelectedTabNames.UnterwNachweis)
    End Sub

    Private Sub tsmiAmvUntersuchung_Click(sender As Object, e As EventArgs) Handles tsmiAmvUntersuchung.Click
        OpenOverview(AppGlobals.SelectedTabNames.AMVUntersuchung)
    End Sub

    Private Sub tsmiAMVUngGrp_Click(sender As Object, e As EventArgs) Handles tsmiAMVUngGrp.Click
        OpenOverview(AppGlobals.SelectedTabNames.Untersuchgruppe)
    End Sub

    Private Sub tsmiAmvMaZuordng_Click(sender As Object, e As EventArgs) Handles tsmiAmvMaZuordng.Click
        bezdlg()
    End Sub

    Private Sub tsmiEignungsUntersuchung_Click(sender As Object, e As EventArgs) Handles tsmiEignungsUntersuchung.Click
        OpenOverview(AppGlobals.SelectedTabNames.Eignungsuntersuchung)
    End Sub

    Private Sub tsmiEignungsUnterGrp_Click(sender As Object, e As EventArgs) Handles tsmiEignungsUnterGrp.Click
        OpenOverview(AppGlobals.SelectedTabNames.Eiguntersgruppe)
    End Sub

    Private Sub tsmiEigMAZuordnung_Click(sender As Object, e As EventArgs) Handles tsmiEigMAZuordnung.Click
        bezdlgfb()
    End Sub

    Private Sub tsmiUnfallstatistik_Click(sender As Object, e As EventArgs) Handles tsmiUnfallstatistik.Click
        OpenOverview(AppGlobals.SelectedTabNames.Unfaelle)
    End Sub

    Private Sub tsmiGefBu_Click(sender As Object, e As EventArgs) Handles tsmiGefBu.Click
        ShowTabAndRebuildTable(sender, e)
    End Sub

    Private Sub tsmiGefBuWk_Click(sender As Object, e As EventArgs) Handles tsmiGefBuWk.Click
        OpenOverview(AppGlobals.SelectedTabNames.GefBuWk)
    End Sub

    Private Sub tsmiGefBuBa_Click(sender As Object, e As EventArgs) Handles tsmiGefBuBa.Click
        OpenOverview(AppGlobals.SelectedTabNames.Betriebsanweisung)
    End Sub

    Private Sub tsmiSiGePlan_Click(sender As Object, e As EventArgs) Handles tsmiSiGePlan.Click
        OpenOverview(AppGlobals.SelectedTabNames.SiGePlan)
    End Sub

    ' The classic plans (frmSigePlanStart) and classic 2.0 (frmSgpClsStart), as OpenSelectedItem pairs them with their tabs.
    Private Sub tsmiSigePlanStart_Click(sender As Object, e As EventArgs) Handles tsmiSigePlanStart.Click
        OpenOverview(AppGlobals.SelectedTabNames.SiGePlanClassic)
    End Sub

    Private Sub tsmiSgpClsStart_Click(sender As Object, e As EventArgs) Handles tsmiSgpClsStart.Click
        OpenOverview(AppGlobals.SelectedTabNames.SiGePlanNeu)
    End Sub

    Private Sub tsmiSiGeAlternativeStart_Click(sender As Object, e As EventArgs) Handles tsmiSiGeAlternativeStart.Click
        OpenOverview(AppGlobals.SelectedTabNames.SiGePlanAlternative)
    End Sub

    Private Sub tsmiSigeDirektStart_Click(sender As Object, e As EventArgs) Handles tsmiSigeDirektStart.Click
        OpenOverview(AppGlobals.SelectedTabNames.SiGePlanDirekt)
    End Sub

    Private Sub tsmiSigeKop_Click(sender As Object, e As EventArgs) Handles tsmiSigeKop.Click
        Dim cSigeKop As New frmSigeKop
        ShowDialogFaded(cSigeKop)
        BuildTable()
    End Sub

    Private Sub tsmiUnterlage_Click(sender As Object, e As EventArgs) Handles tsmiUnterlage.Click
        OpenOverview(AppGlobals.SelectedTabNames.Unterlagen)
    End Sub

    Private Sub tsmiVorank_Click(sender As Object, e As EventArgs) Handles tsmiVorank.Click
        OpenOverview(AppGlobals.SelectedTabNames.Vorank)
    End Sub

    Private Sub tsmiAushang_Click(sender As Object, e As EventArgs) Handles tsmiAushang.Click
        OpenOverview(AppGlobals.SelectedTabNames.Aushang)
    End Sub

    Private Sub tsmiMblCst_Click(sender As Object, e As EventArgs) Handles tsmiMblCst.Click
        OpenOverview(AppGlobals.SelectedTabNames.MobileGeraete)
    End Sub

    Private Sub tsmiMblVorgang_Click(sender As Object, e As EventArgs) Handles tsmiMblVorgang.Click
        OpenOverview(AppGlobals.SelectedTabNames.MobileVorgaenge)
    End Sub

    ''' <summary>The appointments window; the day-view button shows the count of today's entries.</summary>
    Private Sub tsmiTermine_Click(sender As Object, e As EventArgs) Handles tsmiTermine.Click, btnTagesanzeige.Click
        ShowDialogFaded(New frmTermine)
    End Sub

    Private Sub tsmiTermineHeuteKonfig_Click(sender As Object, e As EventArgs) Handles tsmiTermineHeuteKonfig.Click
        ShowDialogFaded(New frmTermineHeuteKonfig)
    End Sub

    Private Sub TsmiAMS_Click(sender As Object, e As EventArgs) Handles TsmiAMS.Click
        Dim frm As New frmAMS
        frm.Show()
    End Sub

#End Region

#Region "Extras"

    Private Sub tsmiSOLMEVIOPruefungssoftware_Click(sender As Object, e As EventArgs) Handles tsmiSOLMEVIOPruefungssoftware.Click
        Dim frm As New SOLMEVIO.frmSOLMEVIOPruefungssoftware
        frm.Show()
    End Sub

    Private Sub tsmiArbeitshilfen_Click(sender As Object, e As EventArgs) Handles tsmiArbeitshilfen.Click
        Dim frm As New frmArbeitshilfen
        frm.Show()
    End Sub

    Private Sub tsmibegpro_Click(sender As Object, e As EventArgs) Handles tsmibegpro.Click
        OpenOverview(AppGlobals.SelectedTabNames.Begehungsprotokoll)
    End Sub

    Private Sub tsmiSpeicherpfade_Click(sender As Object, e As EventArgs) Handles tsmiSpeicherpfade.Click
        ShowDialogFaded(New frmSpeicherpfade)
    End Sub

    Private Sub tsmiDatenaustausch_Click(sender As Object, e As EventArgs) Handles tsmiDatenaustausch.Click
        ShowDialogFaded(New frmDatenAustausch)
    End Sub

    Private Sub tsmiWwEinstellungen_Click(sender As Object, e As EventArgs) Handles tsmiWwEinstellungen.Click
        ShowDialogFaded(New frmWwEinstellungen)
    End Sub

#End Region

#Region "SQL"

    Private Sub tsmiServerauswahl_Click(sender As Object, e As EventArgs) Handles tsmiServerauswahl.Click
        ModGlobal.setSqlConn()
    End Sub

    ''' <summary>The server dialog on its details page, for admins only (as the AMS settings open it).</summary>
    Private Sub tsmiServerAdministrieren_Click(sender As Object, e As EventArgs) Handles tsmiServerAdministrieren.Click
        If Not clsLicense.checkUserIsAdmin(False) Then
            MsgBox(ResourceStrings.LookupString(107478))
            Exit Sub
        End If
        Dim sqlAuswahl As New frmSqlServerAuswahl
        sqlAuswahl.DetailsTabPage.Visible = True
        sqlAuswahl.OptionsTabs.SelectedTab = sqlAuswahl.DetailsTabPage
        sqlAuswahl.ShowDialog()
    End Sub

    Private Sub tsmiSqlRechteBenutzer_Click(sender As Object, e As EventArgs) Handles tsmiSqlRechteBenutzer.Click
        OpenOverview(AppGlobals.SelectedTabNames.Benutzer)
    End Sub

    Private Sub tsmiSqlRechteGruppen_Click(sender As Object, e As EventArgs) Handles tsmiSqlRechteGruppen.Click
        OpenOverview(AppGlobals.SelectedTabNames.Benutzergruppe)
    End Sub

#End Region

#Region "Debug"

    Private Sub tsmiDebugFormular_Click(sender As Object, e As EventArgs) Handles tsmiDebugFormular.Click
        My.Forms.frmWwDebug.Show()
    End Sub

#End Region

#Region "Hilfe"

    ''' <summary>frmErrSenden reads its state in Load: 1 an error or query, 2 a question on the use.</summary>
    Private Sub tsmiErrSenden_Click(sender As Object, e As EventArgs) Handles tsmiErrSenden.Click, tsm2ErrSenden.Click
        Dim frm As New frmErrSenden
        If sender Is tsm2ErrSenden Then frm.frmState = 2
        ShowDialogFaded(frm)
    End Sub

    Private Sub tsmiInternetLinks_Click(sender As Object, e As EventArgs) Handles tsmiInternetLinks.Click
        ShowDialogFaded(New frmInternetlinks)
    End Sub

    Private Sub tsmiInfo_Click(sender As Object, e As EventArgs) Handles tsmiInfo.Click
        ShowDialogFaded(New frmInfo)
    End Sub

    Private Sub tsmiServicePacks_Click(sender As Object, e As EventArgs) Handles tsmiServicePacks.Click
        ShowDialogFaded(New frmServicePacks)
    End Sub

#End Region

End Class
