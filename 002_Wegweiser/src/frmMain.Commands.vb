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

    ''' <summary>
    ''' Existing records of the active tab assigned to the selected unit: the overview in its
    ''' assigning mode (PrintHelpers.OpenObject), then the table shows them.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        PrintHelpers.OpenObject(AppGlobals.CurrentUserLevel, Me)
        BuildTable()
    End Sub

#End Region

#Region "Module editors, inspection dates, logout, the SQL database and the take-along folder"

    ''' <summary>
    ''' The module editor of the active tab, the one frmMain.MenuHandlers takes the tab's rights from: on the
    ''' hazard assessments the kept dlgGefEditor, set up as 003's frmGefModAuswahl sets up its
    ''' editor, with the rights GetAccessLevel gives it as its own (Prmst); on the classic and
    ''' alternative plans frmSigeModuleditor, on the classic 2.0 plans frmSigeCL2Moduleditor.
    ''' </summary>
    Private Sub btnModulEditor_Click(sender As Object, e As EventArgs) Handles btnModulEditor.Click
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                If dlgGefEditor Is Nothing Then dlgGefEditor = New Gefährdungsbeurteilungen.GefBUAnwenderEditor(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                dlgGefEditor.gUserDocPath = DatabaseUpdater.ReportFolderPath
                dlgGefEditor.gRepDef = DatabaseUpdater.UserReportName
                dlgGefEditor.strMisc = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6)
                dlgGefEditor.strLLPfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(1)
                dlgGefEditor.gSQL = ModGlobal.gSQL
                dlgGefEditor.LiAlleDBs = AppGlobals.MenuAccessLevels
                dlgGefEditor.gEditorMasloeAbfrage = AppGlobals.TableNames.IsImportEnabled
                dlgGefEditor.Prmst = AppGlobals.GetAccessLevel(dlgGefEditor.Controls, dlgGefEditor)
                ShowDialogFaded(dlgGefEditor)
            Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative
                ShowDialogFaded(New frmSigeModuleditor)
            Case AppGlobals.SelectedTabNames.SiGePlanNeu
                ShowDialogFaded(New frmSigeCL2Moduleditor)
        End Select
    End Sub

    ''' <summary>
    ''' The inspection dates of the equipment or the PPE on the main grid, as the overview opens
    ''' them on its rows (frmUeber.TabActions): no single item (-1), every row of the grid.
    ''' </summary>
    Private Sub btnPrueftermine_Click(sender As Object, e As EventArgs) Handles btnPrueftermine.Click
        If AppGlobals.ActiveTab <> AppGlobals.SelectedTabNames.Arbeitsmittel AndAlso AppGlobals.ActiveTab <> AppGlobals.SelectedTabNames.PSA Then Exit Sub
        Dim istArbeitsmittel As Boolean = AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel
        Dim terminAuswahl As New frmPruefTerminAuswahl
        terminAuswahl.ArbMittel2 = False
        terminAuswahl.strIdent = ""
        terminAuswahl.dgv = dgvMain
        terminAuswahl.ArbMittel = -1
        terminAuswahl.PersMittel = -1
        terminAuswahl.bIstArbmittel = istArbeitsmittel
        terminAuswahl.strBez = If(istArbeitsmittel, ResourceStrings.LookupString(354229), ResourceStrings.LookupString(588031))
        ShowDialogFaded(terminAuswahl)
    End Sub

    ''' <summary>Abmelden: ends the SQL session as the server dialog does (ResetDatabaseSession).</summary>
    Private Sub btnLogout_Click(sender As Object, e As EventArgs) Handles btnLogout.Click
        frmSqlServerAuswahl.ResetDatabaseSession()
    End Sub

    ''' <summary>
    ''' Debug › SQL: the company database, by the name it was opened under (BackupSourcePath),
    ''' attached to the server, or disconnected and detached from it.
    ''' </summary>
    Private Sub tsmiDebugSQLDbAttach_Click(sender As Object, e As EventArgs) Handles tsmiDebugSQLDbAttach.Click
        lorreVel.SQLManagZugriffe.DBAttach(AppGlobals.BackupSourcePath)
    End Sub

    Private Sub tsmiDebugSQLDbDetach_Click(sender As Object, e As EventArgs) Handles tsmiDebugSQLDbDetach.Click
        AppGlobals.FDB.Trennen()
        lorreVel.SQLManagZugriffe.DBDettach(AppGlobals.BackupSourcePath)
        dbVerbundenAnsicht()
    End Sub

    ''' <summary>Werkzeuge › Mitnahmeordner: the documents copied into the take-along folder.</summary>
    Private Sub tsmiMitnahmeordnerII_Click(sender As Object, e As EventArgs) Handles tsmiMitnahmeordnerII.Click
        ModGlobal.refreshMtnOrd()
    End Sub

#End Region

#Region "Übersichten"

    ''' <summary>The overview of a tab, as the menu handlers of frmMain.Menus/.MenuHandlers open it.</summary>
    Private Sub OpenOverview(ByVal tab As AppGlobals.SelectedTabNames)
        PrintHelpers.OpenTabForm(tab, Me, 0)
        BuildTable()
    End Sub

    ''' <summary>
    ''' The menu items that open the overview of their tab (Übersichten, Extras' Begehungsprotokoll, SQL's
    ''' rights of users and groups); the classic plans (frmSigePlanStart) and classic 2.0 (frmSgpClsStart)
    ''' as OpenSelectedItem pairs them with their tabs.
    ''' </summary>
    Private Sub WireOverviewItems(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabs As New Dictionary(Of ToolStripItem, AppGlobals.SelectedTabNames) From {
            {TsmiPersonaleinsatz, AppGlobals.SelectedTabNames.Personaleinsatz},
            {TsmiNachunternehmer, AppGlobals.SelectedTabNames.Nachunternehmer},
            {TsmiBaustelle, AppGlobals.SelectedTabNames.Baustellen},
            {TsmiObjekt, AppGlobals.SelectedTabNames.Objekte},
            {TsmiArbeitsmittelpruefung, AppGlobals.SelectedTabNames.Arbeitsmittelpruefung},
            {TsmiPSA, AppGlobals.SelectedTabNames.PSA},
            {tsmiPSAPruefung, AppGlobals.SelectedTabNames.PSAPruefung},
            {TsmiDokumente, AppGlobals.SelectedTabNames.DokumenteFirma},
            {TsmiQualifikation, AppGlobals.SelectedTabNames.Qualifikationen},
            {TsmiSchulungen, AppGlobals.SelectedTabNames.Schulungen},
            {TsmiSchulungsort, AppGlobals.SelectedTabNames.Schulungsorte},
            {TsmiUnterweisung, AppGlobals.SelectedTabNames.Unterweisungen},
            {tsmiUnterwnachweis, AppGlobals.SelectedTabNames.UnterwNachweis},
            {tsmiAmvUntersuchung, AppGlobals.SelectedTabNames.AMVUntersuchung},
            {tsmiAMVUngGrp, AppGlobals.SelectedTabNames.Untersuchgruppe},
            {tsmiEignungsUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung},
            {tsmiEignungsUnterGrp, AppGlobals.SelectedTabNames.Eiguntersgruppe},
            {tsmiUnfallstatistik, AppGlobals.SelectedTabNames.Unfaelle},
            {tsmiGefBuWk, AppGlobals.SelectedTabNames.GefBuWk},
            {tsmiGefBuBa, AppGlobals.SelectedTabNames.Betriebsanweisung},
            {tsmiSiGePlan, AppGlobals.SelectedTabNames.SiGePlan},
            {tsmiSigePlanStart, AppGlobals.SelectedTabNames.SiGePlanClassic},
            {tsmiSgpClsStart, AppGlobals.SelectedTabNames.SiGePlanNeu},
            {tsmiSiGeAlternativeStart, AppGlobals.SelectedTabNames.SiGePlanAlternative},
            {tsmiSigeDirektStart, AppGlobals.SelectedTabNames.SiGePlanDirekt},
            {tsmiUnterlage, AppGlobals.SelectedTabNames.Unterlagen},
            {tsmiVorank, AppGlobals.SelectedTabNames.Vorank},
            {tsmiAushang, AppGlobals.SelectedTabNames.Aushang},
            {tsmiMblCst, AppGlobals.SelectedTabNames.MobileGeraete},
            {tsmiMblVorgang, AppGlobals.SelectedTabNames.MobileVorgaenge},
            {tsmibegpro, AppGlobals.SelectedTabNames.Begehungsprotokoll},
            {tsmiSqlRechteBenutzer, AppGlobals.SelectedTabNames.Benutzer},
            {tsmiSqlRechteGruppen, AppGlobals.SelectedTabNames.Benutzergruppe}
        }
        For Each item As KeyValuePair(Of ToolStripItem, AppGlobals.SelectedTabNames) In tabs
            Dim tab As AppGlobals.SelectedTabNames = item.Value
            AddHandler item.Key.Click, Sub() OpenOverview(tab)
        Next
    End Sub

    Private Sub tsmiStammdaten_Click(sender As Object, e As EventArgs) Handles tsmiStammdaten.Click
        MainTabControl.SelectedTab = Stammdaten
    End Sub

    Private Sub tsmiFirma_Click(sender As Object, e As EventArgs) Handles tsmiFirma.Click
        EditSelectedCompany()
    End Sub

    Private Sub tsmiAmvMaZuordng_Click(sender As Object, e As EventArgs) Handles tsmiAmvMaZuordng.Click
        bezdlg()
    End Sub

    Private Sub tsmiEigMAZuordnung_Click(sender As Object, e As EventArgs) Handles tsmiEigMAZuordnung.Click
        bezdlgfb()
    End Sub

    Private Sub tsmiSigeKop_Click(sender As Object, e As EventArgs) Handles tsmiSigeKop.Click
        Dim cSigeKop As New frmSigeKop
        ShowDialogFaded(cSigeKop)
        BuildTable()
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

#Region "Datenbank übertragen und löschen, AMS BAU, Demovideo"

    ''' <summary>
    ''' Datenbank exportieren: the open company database written into a new data file
    ''' (DatabaseMaintenance.RestoreDatabase fills the transfer template from the connection and
    ''' builds the chosen file from the database template).
    ''' </summary>
    Private Sub tsmiDatenbankExp_Click(sender As Object, e As EventArgs) Handles tsmiDatenbankExp.Click
        With sfdBackupCopy
            .InitialDirectory = DatabaseUpdater.DataFolderPath
            .FileName = ""
            .Filter = ResourceStrings.LookupString(312983)
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            DatabaseMaintenance.RestoreDatabase(AppGlobals.FDB, .FileName)
        End With
    End Sub

    ''' <summary>
    ''' Datenbank importieren: a company data file (chosen and checked by PickDatabaseFile, connected
    ''' as frmDatenAustausch connects a file) taken into the server as a company database named
    ''' after the file; MigrateDatabase asks first when that name exists (ConfirmAndDeleteEntry).
    ''' </summary>
    Private Sub tsmiDatenbankImp_Click(sender As Object, e As EventArgs) Handles tsmiDatenbankImp.Click
        Dim datei As String = DatabaseMaintenance.PickDatabaseFile(Me)
        If datei = "" Then Exit Sub
        Dim quelle As New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(36317))
        quelle.Verbinden(datei, ResourceStrings.LookupString(177854), False, True, True)
        DatabaseMaintenance.MigrateDatabase(quelle, IO.Path.GetFileNameWithoutExtension(datei))
        quelle.Trennen()
    End Sub

    ''' <summary>
    ''' Firmendatenbank löschen: one of the registered company databases other than the open one
    ''' (ShowDatabaseSelector), dropped after the rights check and the question of
    ''' ConfirmAndDeleteEntry.
    ''' </summary>
    Private Sub tsmiSqlFdbLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiSqlFdbLoeschen.Click
        Dim bezeichnung As String = DatabaseMaintenance.ShowDatabaseSelector()
        If bezeichnung <> "" Then DatabaseMaintenance.ConfirmAndDeleteEntry(bezeichnung)
    End Sub

    ''' <summary>Werkzeuge › Von 13 nach 17: the server's Datbau and templates rebuilt for version 17.</summary>
    Private Sub Von13nach17ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Von13nach17ToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ModGlobal.DatbauundTemplatenach17()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>AMS BAU: the construction AMS window, as frmAMS's document button opens it.</summary>
    Private Sub tsmiAms1_Click(sender As Object, e As EventArgs) Handles tsmiAms1.Click
        ShowDialogFaded(New AmsConstructionForm)
    End Sub

    ''' <summary>Hilfe › Demovideo: the window's film, as the other windows start theirs.</summary>
    Private Sub tsmiDemovideo_Click(sender As Object, e As EventArgs) Handles tsmiDemovideo.Click
        lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub

#End Region

End Class
