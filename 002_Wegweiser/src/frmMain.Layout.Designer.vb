' frmMain's InitializeComponent. The pieces of frmMain declare its controls under three generations of names
' but none creates them. This file creates the ones the code of the window uses and lays them out plainly:
' the menu bar with the items of frmMain.vb and the items the handlers name, the tree on the left, the tab
' pages of frmMain.vb under the tab controls the code names, the grid, the command buttons and the status line.
' Controls that the code sets but whose place in the window no piece tells (placeholder names such as
' FirstMenuItem or ContentPanelA) are created so that code runs, and are not placed.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents FontMenuItem As ToolStripMenuItem
    Friend WithEvents MenuItemProgramA As ToolStripMenuItem
    Friend WithEvents MenuItemProgramB As ToolStripMenuItem
    Friend WithEvents MenuItemProgramC As ToolStripMenuItem
    Friend WithEvents MenuItemDocumentA As ToolStripMenuItem
    Friend WithEvents MenuItemDocumentB As ToolStripMenuItem
    Friend WithEvents MenuItemHelpA As ToolStripMenuItem
    Friend WithEvents MenuItemHelpB As ToolStripMenuItem
    Friend WithEvents MenuItemInfoA As ToolStripMenuItem
    Friend WithEvents MenuItemInfoB As ToolStripMenuItem
    Friend WithEvents MenuItemInfoC As ToolStripMenuItem
    Friend WithEvents MenuItemInfoD As ToolStripMenuItem
    Friend WithEvents MenuItemFcOffAppErr As ToolStripMenuItem
    Friend WithEvents MenuItemTab10 As ToolStripMenuItem
    Friend WithEvents MenuItemTab38 As ToolStripMenuItem
    Friend WithEvents MenuItemTab39 As ToolStripMenuItem
    Friend WithEvents miAkteSichern As ToolStripMenuItem
    Friend WithEvents mnuKopieren As ToolStripMenuItem
    Friend WithEvents InfoMenuItemA1 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemA2 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemA3 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemA4 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemB1 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemB2 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemB3 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemB4 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemC1 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemC2 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemC3 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemD1 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemD2 As ToolStripMenuItem
    Friend WithEvents InfoMenuItemD3 As ToolStripMenuItem
    Friend WithEvents miAkte As ToolStripMenuItem
    Friend WithEvents miVorsorge As ToolStripMenuItem
    Friend WithEvents miGefaehrdung As ToolStripMenuItem
    Friend WithEvents miKoopliste As ToolStripMenuItem
    Friend WithEvents miGefaehrdungsbeurteilung As ToolStripMenuItem
    Friend WithEvents miAntw As ToolStripMenuItem
    Friend WithEvents miUnterweisung As ToolStripMenuItem
    Friend WithEvents miLoadAttachments As ToolStripMenuItem
    Friend WithEvents miSitzung As ToolStripMenuItem
    Friend WithEvents miGefaehrdungMassnahme As ToolStripMenuItem
    Friend WithEvents miStatus As ToolStripMenuItem
    Friend WithEvents miMassnahme As ToolStripMenuItem
    Friend WithEvents miBuBewert As ToolStripMenuItem
    Friend WithEvents miEvaKontrollen As ToolStripMenuItem
    Friend WithEvents miTaetigkeit As ToolStripMenuItem
    Friend WithEvents TreeMenuItemA As ToolStripMenuItem
    Friend WithEvents TreeMenuItemB As ToolStripMenuItem
    Friend WithEvents TreeMenuItemC As ToolStripMenuItem
    Friend WithEvents tpStarteinstellungen As ToolStripMenuItem
    Friend WithEvents tpEbeneEinfuegen As ToolStripMenuItem
    Friend WithEvents tpEinfuegen As ToolStripMenuItem
    Friend WithEvents tpSubelementEinfuegen As ToolStripMenuItem
    Friend WithEvents tbaElementEinfuegen As ToolStripMenuItem
    Friend WithEvents tbaListeZuordnen As ToolStripMenuItem
    Friend WithEvents tbaObjektkategorieZuordnen As ToolStripMenuItem
    Friend WithEvents tbaBodenplatten As ToolStripMenuItem
    Friend WithEvents tbaEigenschaften As ToolStripMenuItem
    Friend WithEvents tbaStammdaten As ToolStripMenuItem
    Friend WithEvents tbaDokumente As ToolStripMenuItem
    Friend WithEvents tbaSubelementZuordnen As ToolStripMenuItem
    Friend WithEvents tbPersonen As ToolStripMenuItem
    Friend WithEvents tbaTestalysform As ToolStripMenuItem
    Friend WithEvents tbEbeneEinfuegenOberflaeche As ToolStripMenuItem
    Friend WithEvents tbPflichtenübersichten As ToolStripMenuItem
    Friend WithEvents tbaSubelementEinfuegen As ToolStripMenuItem
    Friend WithEvents tbEinfuegen As ToolStripMenuItem
    Friend WithEvents DataMenuItem As ToolStripMenuItem
    Friend WithEvents ConnectMenuItem As ToolStripMenuItem
    Friend WithEvents ViewMenuItem As ToolStripMenuItem
    Friend WithEvents ExportMenuItem As ToolStripMenuItem
    Friend WithEvents ImportMenuItem As ToolStripMenuItem
    Friend WithEvents InstallMenuItem As ToolStripMenuItem
    Friend WithEvents LvMenuItem As ToolStripMenuItem
    Friend WithEvents ShowGuideMenuItem As ToolStripMenuItem
    Friend WithEvents SyncDataMenuItem As ToolStripMenuItem
    Friend WithEvents FilingMenuItem As ToolStripMenuItem
    Friend WithEvents ArchiveMenuItem As ToolStripMenuItem
    Friend WithEvents AboutMenuItem As ToolStripMenuItem
    Friend WithEvents OperationMenuItem As ToolStripMenuItem
    Friend WithEvents OptionsMenuItem As ToolStripMenuItem
    Friend WithEvents CustomerMenuItem As ToolStripMenuItem
    Friend WithEvents DatabaseMenuItem As ToolStripMenuItem
    Friend WithEvents CompanyDataMenuItem As ToolStripMenuItem
    Friend WithEvents ClientDataMenuItem As ToolStripMenuItem
    Friend WithEvents EditMenuItem As ToolStripMenuItem
    Friend WithEvents StaMenuItem As ToolStripMenuItem
    Friend WithEvents SiGeMenuItem As ToolStripMenuItem
    Friend WithEvents EditCompanyDataMenuItem As ToolStripMenuItem
    Friend WithEvents InstallFacilityMenuItem As ToolStripMenuItem
    Friend WithEvents InstallFacilityMenuItem2 As ToolStripMenuItem
    Friend WithEvents ServerOptionsMenuItem As ToolStripMenuItem
    Friend WithEvents UserAdminMenuItem As ToolStripMenuItem
    Friend WithEvents TenantMenuItem As ToolStripMenuItem
    Friend WithEvents LicenseMenuItem As ToolStripMenuItem
    Friend WithEvents AdminMenuItem As ToolStripMenuItem
    Friend WithEvents DefectsMenuItem As ToolStripMenuItem
    Friend WithEvents GuiMenuItem1 As ToolStripMenuItem
    Friend WithEvents GuiMenuItem2 As ToolStripMenuItem
    Friend WithEvents GuiMenuItem3 As ToolStripMenuItem
    Friend WithEvents GuiMenuItem4 As ToolStripMenuItem
    Friend WithEvents ModuleMenuItem1 As ToolStripMenuItem
    Friend WithEvents ModuleMenuItem2 As ToolStripMenuItem
    Friend WithEvents SiGeChecklistMenuItem As ToolStripMenuItem
    Friend WithEvents NavigationTree As TreeView
    Friend WithEvents dgvMain As jvDataGridViewFrmMain
    Friend WithEvents MainSplitContainer As SplitContainer
    Friend WithEvents MainTabControl As TabControl
    Friend WithEvents AccidentTabControl As TabControl
    Friend WithEvents SafetyTabControl As TabControl
    Friend WithEvents AccidentTabPage1 As TabPage
    Friend WithEvents AccidentTabPage2 As TabPage
    Friend WithEvents CompanyTabPage As TabPage
    Friend WithEvents SafetyTabPage1 As TabPage
    Friend WithEvents SelectedNodeLabel As Label
    Friend WithEvents TreePathLabel As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents fmb_lbl_DBname As Label
    Friend WithEvents NameLabel As Label
    Friend WithEvents lblFirma As Label
    Friend WithEvents lblSpalte1 As Label
    Friend WithEvents lblSpalte2 As Label
    Friend WithEvents lblSpalte3 As Label
    Friend WithEvents lblSpalte4 As Label
    Friend WithEvents RegistryHintLabel As Label
    Friend WithEvents ExpandButton As Button
    Friend WithEvents CollapseButton As Button
    Friend WithEvents HoverButton As Button
    Friend WithEvents btnFunktionenMitarbeiterEinsatz As Button
    Friend WithEvents btnFunktionenQuali As Button
    Friend WithEvents btnFunktionenUWNachweise As Button
    Friend WithEvents btnFunktionenVorsorgen As Button
    Friend WithEvents btnFunktionenEignu As Button
    Friend WithEvents btnFunktionenArbeitsmittelPg As Button
    Friend WithEvents SearchButton As Button
    Friend WithEvents SidSearchButton As Button
    Friend WithEvents SidSearchButton2 As Button
    Friend WithEvents HtmlViewButton As Button
    Friend WithEvents HtmlViewButton2 As Button
    Friend WithEvents ReportButton As Button
    Friend WithEvents BoutButton As Button
    Friend WithEvents BoutButton2 As Button
    Friend WithEvents LvsOutButton As Button
    Friend WithEvents MailButton As Button
    Friend WithEvents SafetyTermButton As Button
    Friend WithEvents AssessmentsButton As Button
    Friend WithEvents AgentDataButton As Button
    Friend WithEvents IncludeSubNodesCheckBox As CheckBox
    Friend WithEvents ThisObjectCheckBox As CheckBox
    Friend WithEvents TableViewCheckBox As CheckBox
    Friend WithEvents cboDokumente As ComboBox
    Friend WithEvents fmb_txt_Login As TextBox
    Friend WithEvents pnlGefaehrdung As Panel
    Friend WithEvents pnlInhalt As Panel
    Friend WithEvents pnlStandard As Panel
    Friend WithEvents HighlightPanel As Panel
    Friend WithEvents HeaderBackPanel As Panel
    Friend WithEvents FooterBackPanel As Panel
    Friend WithEvents ContentPanelA As Panel
    Friend WithEvents ContentPanelB As Panel
    Friend WithEvents ContentPanelC As Panel
    Friend WithEvents ContentPanelD As Panel
    Friend WithEvents ContentPanelE As Panel
    Friend WithEvents ContentPanelF As Panel
    Friend WithEvents GridPanelA As Panel
    Friend WithEvents GridPanelB As Panel
    Friend WithEvents GridPanelC As Panel
    Friend WithEvents GridPanelD As Panel
    Friend WithEvents GridPanelE As Panel
    Friend WithEvents HtmlViewSpacer As Panel
    Friend WithEvents LogoPanel As Panel
    Friend WithEvents DetailView As Panel
    Friend WithEvents OptionsGroupBox2 As GroupBox
    Friend WithEvents ResultList As ListBox
    Friend WithEvents TopLeftPicture As PictureBox
    Friend WithEvents TopRightPicture As PictureBox
    Friend WithEvents MainToolTip As ToolTip
    Friend WithEvents ClickTimer As Timer
    Friend WithEvents verzoegerungsTimer As Timer
    Friend WithEvents tmrDoubleClick As Timer
    Friend WithEvents znl As Timer
    Friend WithEvents zgi As Timer
    Friend WithEvents TreeImageList As ImageList
    Friend WithEvents DatabaseFileDialog As OpenFileDialog
    Friend WithEvents sfdBackup As SaveFileDialog
    Friend WithEvents sfdBackupCopy As SaveFileDialog
    Friend WithEvents pro5 As Label
    Friend WithEvents plewProz As Label
    Friend WithEvents btnTagesanzeige As Button
    Friend WithEvents SharedSaveFileDialog As SaveFileDialog
    Friend WithEvents SaveDialog As SaveFileDialog
    Friend WithEvents ExportSaveDialog As SaveFileDialog
    Friend WithEvents FileOpenDialog As OpenFileDialog
    Friend WithEvents AdminPanel As Panel
    Friend WithEvents CompanyPanel As Panel
    Friend WithEvents SetupControl As Panel
    Friend WithEvents MainControl As Panel
    Friend WithEvents ReleaseFilterCheck As CheckBox
    Friend WithEvents SiGeClMenuItem As ToolStripMenuItem
    Friend WithEvents zhf As ToolStripMenuItem
    Friend WithEvents zki As ToolStripMenuItem
    Friend WithEvents zkq As ToolStripMenuItem
    Friend WithEvents zkr As ToolStripMenuItem
    Friend WithEvents zks As ToolStripMenuItem
    Friend WithEvents mnuAuswertungInstandhaltung As ToolStripMenuItem
    Friend WithEvents mnuSigeClassic As ToolStripMenuItem
    Friend WithEvents mnuSigeAlternativ As ToolStripMenuItem
    Friend WithEvents OpenButton As Button
    Friend WithEvents PrintButton As Button
    Friend WithEvents ExportButton As Button
    Friend WithEvents ImportButton As Button
    Friend WithEvents CopyButton As Button
    Friend WithEvents RightsButton As Button
    Friend WithEvents PasswordButton As Button
    Friend WithEvents SettingsButton As Button
    Friend WithEvents CompanyLabel As Label

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.cmsTree = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.cmsTable = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.cmsBstOrg = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.tsmiDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNeueFirmendatenbank = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDatenbankÖffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFirmendatenbankSpeichernUnter = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAkteSichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDatenbankKomprimieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestFirmendatenbankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestdatenbankLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestdatenbankZurücksetzen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestdatenbankLadenAlt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTestdatenbankZurücksetzenAlt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDatenbankExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDatenbankImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFdbAnonymisieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSqlFdbLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiPWAendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDbInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrDat1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Datei1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Datei10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuCloseProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsKoMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAuMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsEiMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsLoMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUebersichten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiStammdaten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFirma = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMitarbeiter_II = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPersonaleinsatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiNachunternehmer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrBaustelle = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiBaustelle = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiObjekt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiArbeitsmittel = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiArbeitsmittelpruefung = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPSA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPSAPruefung = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiGefahrstoff = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDokumente = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrSchulung = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiQualifikation = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiSchulungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiSchulungsort = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrUnterweisung = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiUnterweisung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUnterwnachweis = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrVorsorge = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAmvUntersuchung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAMVUngGrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAmvMaZuordng = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrEignungsUntersuchung = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEignungsUntersuchung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEignungsUnterGrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEigMAZuordnung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiUnfallstatistik = New System.Windows.Forms.ToolStripMenuItem()
        Me.GefährdungsbeurteilungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGefBu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGefBuWk = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGefBuBa = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGefährdungsfenster = New System.Windows.Forms.ToolStripMenuItem()
        Me.SiGePläneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSiGePlan = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSigePlanStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSgpClsStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSiGeAlternativeStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSigeDirektStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrAlteSiGe = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSigeKop = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUnterlage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVorank = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVorankEinzel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAushang = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAushang2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiTermine = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTermineHeuteKonfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssrMbl = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMblCld = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMblCst = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMblVorgang = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiAMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAms1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiASManagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiArbeitsschutzManagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArbeitsschutzManagementSystemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiExtras = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWerkzeug = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBaustellenverordnung = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaustellenordnungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFormulareBaum = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSOLMEVIOPruefungssoftware = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBetriebsanweisungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.BetriebsanweisungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiEntscheidungshilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.EntscheidungshilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Aushang = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMitnahmeordnerII = New System.Windows.Forms.ToolStripMenuItem()
        Me.DokumenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DokumentedruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiArbeitshilfen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNr4430 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmibegpro = New System.Windows.Forms.ToolStripMenuItem()
        Me.Von13nach17ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSpeicherpfade = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDatenaustausch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWwEinstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBearbeiterFestlegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUsrGui = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFreigeben = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiBraveRio = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInfoManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAUL = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemProgramA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemProgramB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemProgramC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSQLFunktionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiServerauswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiServerAdministrieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSqlRechte = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSqlRechteBenutzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSqlRechteGruppen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBenutzerMerkmale = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSqlBenutzerWechseln = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBenutzerAnzeige = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSqlDbLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDebugFormular = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDebugSQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDebugSQLDbAttach = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDebugSQLDbDetach = New System.Windows.Forms.ToolStripMenuItem()
        Me.SdfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfe1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelpA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelpB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemDocumentA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemDocumentB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInternetLinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiWasIstNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiELearn = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTrainGeruest = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAbsturzpraevention = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBasisStaub = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDemovideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDemopräsentation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDemopräsentation_kaputt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSymbib = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSymbibWord = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSymbibOhneWord = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFortbildungsangebote = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFortbildungBG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFortbildungJedermann = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemInfoA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemInfoB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemInfoC = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemInfoD = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemA1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemA2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemA3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemA4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemB1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemB2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemB3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemB4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemC1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemC2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemC3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemD1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemD2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMenuItemD3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAnregungenUndKritik = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiErrSenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm2ErrSenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFcOffAppErr = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiServicePacks = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuOrgaSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.treecontextNewOrganisationseinheit = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewNiederlassung = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewBetrieb = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewAbteilung = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewBaustelle = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewBauabschnittToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewBereichBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewObjekt = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewObjektabschnittToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.treecontextNewBereichOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuKnotenErweitern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKnotenreduzieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleKnotenAufklappenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.IconÄndernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEigenschaften = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTable_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTable_Ausschneiden = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTable_Einfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdTable_TrennerArchiv = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsTable_Zuordnungloeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirma1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaGleich = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaTiefer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFirmaLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaBericht = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.NavigationTree = New System.Windows.Forms.TreeView()
        Me.SelectedNodeLabel = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TreePathLabel = New System.Windows.Forms.Label()
        Me.ExpandButton = New System.Windows.Forms.Button()
        Me.CollapseButton = New System.Windows.Forms.Button()
        Me.bthHoeher = New System.Windows.Forms.Button()
        Me.bthTiefer = New System.Windows.Forms.Button()
        Me.IncludeSubNodesCheckBox = New System.Windows.Forms.CheckBox()
        Me.dgvMain = New jvDataGridViewFrmMain()
        Me.lblNoDbTxt = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LabelEleven = New System.Windows.Forms.Label()
        Me.ComboBoxOne = New System.Windows.Forms.ComboBox()
        Me.ThisObjectCheckBox = New System.Windows.Forms.CheckBox()
        Me.TableViewCheckBox = New System.Windows.Forms.CheckBox()
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.Stammdaten = New System.Windows.Forms.TabPage()
        Me.ASOrg = New System.Windows.Forms.TabPage()
        Me.Gefahr = New System.Windows.Forms.TabPage()
        Me.Sigeplan = New System.Windows.Forms.TabPage()
        Me.AccidentTabControl = New System.Windows.Forms.TabControl()
        Me.TabPersonalliste = New System.Windows.Forms.TabPage()
        Me.TabNachunternehmer = New System.Windows.Forms.TabPage()
        Me.TabArbeitsmittel = New System.Windows.Forms.TabPage()
        Me.TabArbeitsmittelPg = New System.Windows.Forms.TabPage()
        Me.TabPSA = New System.Windows.Forms.TabPage()
        Me.TabGefahrstoffe = New System.Windows.Forms.TabPage()
        Me.TabDokumente = New System.Windows.Forms.TabPage()
        Me.Unfaelle = New System.Windows.Forms.TabPage()
        Me.LabelOne = New System.Windows.Forms.Label()
        Me.LabelFive = New System.Windows.Forms.Label()
        Me.LabelTwo = New System.Windows.Forms.Label()
        Me.LabelThree = New System.Windows.Forms.Label()
        Me.LabelFour = New System.Windows.Forms.Label()
        Me.LabelEighteen = New System.Windows.Forms.Label()
        Me.TabControlOne = New System.Windows.Forms.TabControl()
        Me.TabMitarbeiterEinsatz = New System.Windows.Forms.TabPage()
        Me.TabQuali = New System.Windows.Forms.TabPage()
        Me.TabSchulung = New System.Windows.Forms.TabPage()
        Me.TabUWNachweise = New System.Windows.Forms.TabPage()
        Me.TabUnterweisungen = New System.Windows.Forms.TabPage()
        Me.TabVorsorgen = New System.Windows.Forms.TabPage()
        Me.TabEignu = New System.Windows.Forms.TabPage()
        Me.btnFunktionenMitarbeiterEinsatz = New System.Windows.Forms.Button()
        Me.btnFunktionenQuali = New System.Windows.Forms.Button()
        Me.btnFunktionenUWNachweise = New System.Windows.Forms.Button()
        Me.btnFunktionenVorsorgen = New System.Windows.Forms.Button()
        Me.btnFunktionenEignu = New System.Windows.Forms.Button()
        Me.btnFunktionenArbeitsmittelPg = New System.Windows.Forms.Button()
        Me.SecondLabel2 = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.TabControlGefBu = New System.Windows.Forms.TabControl()
        Me.tabGefBu = New System.Windows.Forms.TabPage()
        Me.tabBA = New System.Windows.Forms.TabPage()
        Me.LabelSix = New System.Windows.Forms.Label()
        Me.SafetyTabControl = New System.Windows.Forms.TabControl()
        Me.TabClassic = New System.Windows.Forms.TabPage()
        Me.TabSgpCls = New System.Windows.Forms.TabPage()
        Me.TabAlternative = New System.Windows.Forms.TabPage()
        Me.TabDirekt = New System.Windows.Forms.TabPage()
        Me.TabUnterlage = New System.Windows.Forms.TabPage()
        Me.TabVorank = New System.Windows.Forms.TabPage()
        Me.TabAushang = New System.Windows.Forms.TabPage()
        Me.TabFirmenstruktur = New System.Windows.Forms.TabPage()
        Me.LabelSeven = New System.Windows.Forms.Label()
        Me.LabelEight = New System.Windows.Forms.Label()
        Me.LabelNine = New System.Windows.Forms.Label()
        Me.CommandBox = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnPrueftermine = New System.Windows.Forms.Button()
        Me.btnAuswertungen = New System.Windows.Forms.Button()
        Me.btnModulEditor = New System.Windows.Forms.Button()
        Me.btnTagesanzeige = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnLogout = New System.Windows.Forms.Button()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.fmb_lbl_DBname = New System.Windows.Forms.Label()
        Me.fmb_txt_Login = New System.Windows.Forms.TextBox()
        Me.lblTestVersion = New System.Windows.Forms.Label()
        Me.OptionCheckBox = New System.Windows.Forms.CheckBox()
        Me.FirstButton2 = New System.Windows.Forms.Button()
        Me.TreeImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ClickTimer = New System.Windows.Forms.Timer(Me._components)
        Me.verzoegerungsTimer = New System.Windows.Forms.Timer(Me._components)
        Me.tmrDoubleClick = New System.Windows.Forms.Timer(Me._components)
        Me.znl = New System.Windows.Forms.Timer(Me._components)
        Me.zgi = New System.Windows.Forms.Timer(Me._components)
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.DatabaseFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.sfdBackup = New System.Windows.Forms.SaveFileDialog()
        Me.sfdBackupCopy = New System.Windows.Forms.SaveFileDialog()
        Me.SharedSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ExportSaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.FileOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EighthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EleventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwelfthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SixteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeventeenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EighteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.TwentyFirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentySecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentyThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentyFourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentyFifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentySixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentySeventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.SecondFooterPanel = New System.Windows.Forms.Panel()
        Me.ThirdGroup = New System.Windows.Forms.GroupBox()
        Me.FourthPanel = New System.Windows.Forms.Panel()
        Me.FifthTab = New System.Windows.Forms.TabPage()
        Me.FifthPanel = New System.Windows.Forms.Panel()
        Me.FifthGroup = New System.Windows.Forms.GroupBox()
        Me.SixthTab = New System.Windows.Forms.TabPage()
        Me.SixthPanel = New System.Windows.Forms.Panel()
        Me.SixthGroup = New System.Windows.Forms.GroupBox()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportFooterPanel = New System.Windows.Forms.Panel()
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrimaryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelFour = New System.Windows.Forms.Panel()
        Me.SecondMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPageTwo = New System.Windows.Forms.TabPage()
        Me.GroupBoxOne = New System.Windows.Forms.GroupBox()
        Me.LabelSixteen = New System.Windows.Forms.Label()
        Me.FourthMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelSeventeen = New System.Windows.Forms.Label()
        Me.EighthMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelEight = New System.Windows.Forms.Panel()
        Me.TabPageThree = New System.Windows.Forms.TabPage()
        Me.GroupBoxTwo = New System.Windows.Forms.GroupBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.MenuEntryOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryFour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewPanel = New System.Windows.Forms.Panel()
        Me.DetailsTabPage = New System.Windows.Forms.TabPage()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.MenuEntryEight = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryNineteen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryTwenty = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryTwentyOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntryTwentyTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FifthMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondLabel3 = New System.Windows.Forms.Label()
        Me.ThirdLabel2 = New System.Windows.Forms.Label()
        Me.NinthMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainPanel2 = New System.Windows.Forms.Panel()
        Me.FourthLabel2 = New System.Windows.Forms.Label()
        Me.dtpAppAge = New System.Windows.Forms.DateTimePicker()
        Me.MenuItemTab10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTab38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTab39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAkte = New System.Windows.Forms.ToolStripMenuItem()
        Me.miVorsorge = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGefaehrdung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miKoopliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGefaehrdungsbeurteilung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAntw = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUnterweisung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLoadAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSitzung = New System.Windows.Forms.ToolStripMenuItem()
        Me.miGefaehrdungMassnahme = New System.Windows.Forms.ToolStripMenuItem()
        Me.miStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMassnahme = New System.Windows.Forms.ToolStripMenuItem()
        Me.miBuBewert = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEvaKontrollen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTaetigkeit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeMenuItemA = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeMenuItemB = New System.Windows.Forms.ToolStripMenuItem()
        Me.TreeMenuItemC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpStarteinstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpEbeneEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpSubelementEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaElementEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaListeZuordnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaObjektkategorieZuordnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaBodenplatten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaEigenschaften = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaStammdaten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaDokumente = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaSubelementZuordnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbPersonen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaTestalysform = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbEbeneEinfuegenOberflaeche = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbPflichtenübersichten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbaSubelementEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbEinfuegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowGuideMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SyncDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArchiveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SiGeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCompanyDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallFacilityMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallFacilityMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServerOptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserAdminMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenantMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefectsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuiMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuiMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuiMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuiMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModuleMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModuleMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SiGeChecklistMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccidentTabPage1 = New System.Windows.Forms.TabPage()
        Me.AccidentTabPage2 = New System.Windows.Forms.TabPage()
        Me.CompanyTabPage = New System.Windows.Forms.TabPage()
        Me.SafetyTabPage1 = New System.Windows.Forms.TabPage()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.lblSpalte1 = New System.Windows.Forms.Label()
        Me.lblSpalte2 = New System.Windows.Forms.Label()
        Me.lblSpalte3 = New System.Windows.Forms.Label()
        Me.lblSpalte4 = New System.Windows.Forms.Label()
        Me.RegistryHintLabel = New System.Windows.Forms.Label()
        Me.HoverButton = New System.Windows.Forms.Button()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.SidSearchButton = New System.Windows.Forms.Button()
        Me.SidSearchButton2 = New System.Windows.Forms.Button()
        Me.HtmlViewButton = New System.Windows.Forms.Button()
        Me.HtmlViewButton2 = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.BoutButton = New System.Windows.Forms.Button()
        Me.BoutButton2 = New System.Windows.Forms.Button()
        Me.LvsOutButton = New System.Windows.Forms.Button()
        Me.MailButton = New System.Windows.Forms.Button()
        Me.SafetyTermButton = New System.Windows.Forms.Button()
        Me.AssessmentsButton = New System.Windows.Forms.Button()
        Me.AgentDataButton = New System.Windows.Forms.Button()
        Me.cboDokumente = New System.Windows.Forms.ComboBox()
        Me.pnlGefaehrdung = New System.Windows.Forms.Panel()
        Me.pnlInhalt = New System.Windows.Forms.Panel()
        Me.pnlStandard = New System.Windows.Forms.Panel()
        Me.HighlightPanel = New System.Windows.Forms.Panel()
        Me.HeaderBackPanel = New System.Windows.Forms.Panel()
        Me.FooterBackPanel = New System.Windows.Forms.Panel()
        Me.ContentPanelA = New System.Windows.Forms.Panel()
        Me.ContentPanelB = New System.Windows.Forms.Panel()
        Me.ContentPanelC = New System.Windows.Forms.Panel()
        Me.ContentPanelD = New System.Windows.Forms.Panel()
        Me.ContentPanelE = New System.Windows.Forms.Panel()
        Me.ContentPanelF = New System.Windows.Forms.Panel()
        Me.GridPanelA = New System.Windows.Forms.Panel()
        Me.GridPanelB = New System.Windows.Forms.Panel()
        Me.GridPanelC = New System.Windows.Forms.Panel()
        Me.GridPanelD = New System.Windows.Forms.Panel()
        Me.GridPanelE = New System.Windows.Forms.Panel()
        Me.HtmlViewSpacer = New System.Windows.Forms.Panel()
        Me.LogoPanel = New System.Windows.Forms.Panel()
        Me.DetailView = New System.Windows.Forms.Panel()
        Me.OptionsGroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ResultList = New System.Windows.Forms.ListBox()
        Me.TopLeftPicture = New System.Windows.Forms.PictureBox()
        Me.TopRightPicture = New System.Windows.Forms.PictureBox()
        Me.pro5 = New System.Windows.Forms.Label()
        Me.plewProz = New System.Windows.Forms.Label()
        Me.AdminPanel = New System.Windows.Forms.Panel()
        Me.CompanyPanel = New System.Windows.Forms.Panel()
        Me.SetupControl = New System.Windows.Forms.Panel()
        Me.MainControl = New System.Windows.Forms.Panel()
        Me.ReleaseFilterCheck = New System.Windows.Forms.CheckBox()
        Me.SiGeClMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.zhf = New System.Windows.Forms.ToolStripMenuItem()
        Me.zki = New System.Windows.Forms.ToolStripMenuItem()
        Me.zkq = New System.Windows.Forms.ToolStripMenuItem()
        Me.zkr = New System.Windows.Forms.ToolStripMenuItem()
        Me.zks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAuswertungInstandhaltung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSigeClassic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSigeAlternativ = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.RightsButton = New System.Windows.Forms.Button()
        Me.PasswordButton = New System.Windows.Forms.Button()
        Me.SettingsButton = New System.Windows.Forms.Button()
        Me.CompanyLabel = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.cmsTree.SuspendLayout()
        Me.cmsTable.SuspendLayout()
        Me.cmsBstOrg.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.Stammdaten.SuspendLayout()
        Me.ASOrg.SuspendLayout()
        Me.Gefahr.SuspendLayout()
        Me.Sigeplan.SuspendLayout()
        Me.AccidentTabControl.SuspendLayout()
        Me.TabPersonalliste.SuspendLayout()
        Me.TabNachunternehmer.SuspendLayout()
        Me.TabArbeitsmittel.SuspendLayout()
        Me.TabArbeitsmittelPg.SuspendLayout()
        Me.TabPSA.SuspendLayout()
        Me.TabGefahrstoffe.SuspendLayout()
        Me.TabDokumente.SuspendLayout()
        Me.Unfaelle.SuspendLayout()
        Me.TabControlOne.SuspendLayout()
        Me.TabMitarbeiterEinsatz.SuspendLayout()
        Me.TabQuali.SuspendLayout()
        Me.TabSchulung.SuspendLayout()
        Me.TabUWNachweise.SuspendLayout()
        Me.TabUnterweisungen.SuspendLayout()
        Me.TabVorsorgen.SuspendLayout()
        Me.TabEignu.SuspendLayout()
        Me.TabControlGefBu.SuspendLayout()
        Me.tabGefBu.SuspendLayout()
        Me.tabBA.SuspendLayout()
        Me.SafetyTabControl.SuspendLayout()
        Me.TabClassic.SuspendLayout()
        Me.TabSgpCls.SuspendLayout()
        Me.TabAlternative.SuspendLayout()
        Me.TabDirekt.SuspendLayout()
        Me.TabUnterlage.SuspendLayout()
        Me.TabVorank.SuspendLayout()
        Me.TabAushang.SuspendLayout()
        Me.TabFirmenstruktur.SuspendLayout()
        Me.CommandBox.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmMain: menu bar on top, status line at the bottom, tree on the left, tabs and grid on the right
        '
        Me.MainSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainSplitContainer.Location = New System.Drawing.Point(0, 24)
        Me.MainSplitContainer.Name = "MainSplitContainer"
        Me.MainSplitContainer.Size = New System.Drawing.Size(1200, 750)
        Me.MainSplitContainer.SplitterDistance = 300
        Me.MainSplitContainer.TabIndex = 1
        Me.MainSplitContainer.Panel1.Controls.Add(Me.NavigationTree)
        Me.MainSplitContainer.Panel1.Controls.Add(Me.SelectedNodeLabel)
        Me.MainSplitContainer.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        Me.MainSplitContainer.Panel1.Controls.Add(Me.TreePathLabel)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.dgvMain)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.lblNoDbTxt)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.FlowLayoutPanel3)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.MainTabControl)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.CommandBox)
        '
        'NavigationTree
        '
        Me.NavigationTree.AllowDrop = True
        Me.NavigationTree.ContextMenuStrip = Me.cmsTree
        Me.NavigationTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavigationTree.HideSelection = False
        Me.NavigationTree.ImageList = Me.TreeImageList
        Me.NavigationTree.Name = "NavigationTree"
        Me.NavigationTree.TabIndex = 0
        '
        'SelectedNodeLabel
        '
        Me.SelectedNodeLabel.AutoEllipsis = True
        Me.SelectedNodeLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SelectedNodeLabel.Name = "SelectedNodeLabel"
        Me.SelectedNodeLabel.Size = New System.Drawing.Size(300, 22)
        Me.SelectedNodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlowLayoutPanel1: the tree's buttons
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.ExpandButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.CollapseButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.bthHoeher)
        Me.FlowLayoutPanel1.Controls.Add(Me.bthTiefer)
        Me.FlowLayoutPanel1.Controls.Add(Me.IncludeSubNodesCheckBox)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.ExpandButton.AutoSize = True
        Me.ExpandButton.Name = "ExpandButton"
        Me.ExpandButton.Text = "Aufklappen"
        Me.CollapseButton.AutoSize = True
        Me.CollapseButton.Name = "CollapseButton"
        Me.CollapseButton.Text = "Zuklappen"
        Me.bthHoeher.AutoSize = True
        Me.bthHoeher.Name = "bthHoeher"
        Me.bthHoeher.Text = "Höher"
        Me.bthTiefer.AutoSize = True
        Me.bthTiefer.Name = "bthTiefer"
        Me.bthTiefer.Text = "Tiefer"
        Me.IncludeSubNodesCheckBox.AutoSize = True
        Me.IncludeSubNodesCheckBox.Name = "IncludeSubNodesCheckBox"
        Me.IncludeSubNodesCheckBox.Text = "mit Unterknoten"
        '
        'TreePathLabel
        '
        Me.TreePathLabel.AutoEllipsis = True
        Me.TreePathLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TreePathLabel.Name = "TreePathLabel"
        Me.TreePathLabel.Size = New System.Drawing.Size(300, 20)
        Me.TreePathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvMain
        '
        Me.dgvMain.AllowUserToAddRows = False
        Me.dgvMain.AllowUserToDeleteRows = False
        Me.dgvMain.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvMain.ContextMenuStrip = Me.cmsTable
        Me.dgvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMain.Name = "dgvMain"
        Me.dgvMain.ReadOnly = True
        Me.dgvMain.RowHeadersVisible = False
        Me.dgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMain.TabIndex = 1
        '
        'lblNoDbTxt: shown instead of the grid while no company database is connected
        '
        Me.lblNoDbTxt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoDbTxt.Name = "lblNoDbTxt"
        Me.lblNoDbTxt.Text = "Keine Firmendatenbank verbunden."
        Me.lblNoDbTxt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNoDbTxt.Visible = False
        '
        'FlowLayoutPanel3: the grid's choices
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.Controls.Add(Me.LabelEleven)
        Me.FlowLayoutPanel3.Controls.Add(Me.ComboBoxOne)
        Me.FlowLayoutPanel3.Controls.Add(Me.ThisObjectCheckBox)
        Me.FlowLayoutPanel3.Controls.Add(Me.TableViewCheckBox)
        Me.FlowLayoutPanel3.Controls.Add(Me.EnableCheckBox)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.LabelEleven.AutoSize = True
        Me.LabelEleven.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.LabelEleven.Name = "LabelEleven"
        Me.LabelEleven.Text = "Auswahl:"
        Me.ComboBoxOne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOne.Name = "ComboBoxOne"
        Me.ComboBoxOne.Size = New System.Drawing.Size(220, 21)
        Me.ThisObjectCheckBox.AutoSize = True
        Me.ThisObjectCheckBox.Name = "ThisObjectCheckBox"
        Me.ThisObjectCheckBox.Text = "nur dieses Objekt"
        Me.TableViewCheckBox.AutoSize = True
        Me.TableViewCheckBox.Name = "TableViewCheckBox"
        Me.TableViewCheckBox.Text = "Tabellenansicht"
        Me.EnableCheckBox.AutoSize = True
        Me.EnableCheckBox.Name = "EnableCheckBox"
        Me.EnableCheckBox.Text = "Status farbig"
        '
        'MainTabControl: Stammdaten, Arbeitsschutzorganisation, Gefährdungsbeurteilung, SiGe-Plan/Dokumente
        '
        Me.MainTabControl.Controls.Add(Me.Stammdaten)
        Me.MainTabControl.Controls.Add(Me.ASOrg)
        Me.MainTabControl.Controls.Add(Me.Gefahr)
        Me.MainTabControl.Controls.Add(Me.Sigeplan)
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(896, 112)
        Me.MainTabControl.TabIndex = 0
        Me.Stammdaten.Controls.Add(Me.AccidentTabControl)
        Me.Stammdaten.Name = "Stammdaten"
        Me.Stammdaten.Text = "Stammdaten"
        Me.ASOrg.Controls.Add(Me.TabControlOne)
        Me.ASOrg.Name = "ASOrg"
        Me.ASOrg.Text = "Arbeitsschutzorganisation"
        Me.Gefahr.Controls.Add(Me.TabControlGefBu)
        Me.Gefahr.Name = "Gefahr"
        Me.Gefahr.Text = "Gefährdungsbeurteilung"
        Me.Sigeplan.Controls.Add(Me.SafetyTabControl)
        Me.Sigeplan.Name = "Sigeplan"
        Me.Sigeplan.Text = "SiGe-Plan / Dokumente"
        '
        'AccidentTabControl: the Stammdaten pages
        '
        Me.AccidentTabControl.Controls.Add(Me.TabPersonalliste)
        Me.AccidentTabControl.Controls.Add(Me.TabNachunternehmer)
        Me.AccidentTabControl.Controls.Add(Me.TabArbeitsmittel)
        Me.AccidentTabControl.Controls.Add(Me.TabArbeitsmittelPg)
        Me.AccidentTabControl.Controls.Add(Me.TabPSA)
        Me.AccidentTabControl.Controls.Add(Me.TabGefahrstoffe)
        Me.AccidentTabControl.Controls.Add(Me.TabDokumente)
        Me.AccidentTabControl.Controls.Add(Me.Unfaelle)
        Me.AccidentTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccidentTabControl.Name = "AccidentTabControl"
        Me.TabPersonalliste.Controls.Add(Me.LabelOne)
        Me.TabPersonalliste.Name = "TabPersonalliste"
        Me.TabPersonalliste.Text = "Mitarbeiter"
        Me.TabNachunternehmer.Controls.Add(Me.LabelFive)
        Me.TabNachunternehmer.Name = "TabNachunternehmer"
        Me.TabNachunternehmer.Text = "Nachunternehmer"
        Me.TabArbeitsmittel.Controls.Add(Me.LabelTwo)
        Me.TabArbeitsmittel.Name = "TabArbeitsmittel"
        Me.TabArbeitsmittel.Text = "Arbeitsmittel"
        Me.TabArbeitsmittelPg.Controls.Add(Me.btnFunktionenArbeitsmittelPg)
        Me.TabArbeitsmittelPg.Name = "TabArbeitsmittelPg"
        Me.TabArbeitsmittelPg.Text = "Arbeitsmittelprüfung"
        Me.TabPSA.Name = "TabPSA"
        Me.TabPSA.Text = "PSA"
        Me.TabGefahrstoffe.Controls.Add(Me.LabelThree)
        Me.TabGefahrstoffe.Name = "TabGefahrstoffe"
        Me.TabGefahrstoffe.Text = "Gefahrstoffe"
        Me.TabDokumente.Controls.Add(Me.LabelFour)
        Me.TabDokumente.Name = "TabDokumente"
        Me.TabDokumente.Text = "Dokumente"
        Me.Unfaelle.Controls.Add(Me.LabelEighteen)
        Me.Unfaelle.Name = "Unfaelle"
        Me.Unfaelle.Text = "Unfälle"
        '
        'TabControlOne: the pages of the Arbeitsschutzorganisation
        '
        Me.TabControlOne.Controls.Add(Me.TabMitarbeiterEinsatz)
        Me.TabControlOne.Controls.Add(Me.TabQuali)
        Me.TabControlOne.Controls.Add(Me.TabSchulung)
        Me.TabControlOne.Controls.Add(Me.TabUWNachweise)
        Me.TabControlOne.Controls.Add(Me.TabUnterweisungen)
        Me.TabControlOne.Controls.Add(Me.TabVorsorgen)
        Me.TabControlOne.Controls.Add(Me.TabEignu)
        Me.TabControlOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlOne.Name = "TabControlOne"
        Me.TabMitarbeiterEinsatz.Controls.Add(Me.btnFunktionenMitarbeiterEinsatz)
        Me.TabMitarbeiterEinsatz.Name = "TabMitarbeiterEinsatz"
        Me.TabMitarbeiterEinsatz.Text = "Mitarbeitereinsatz"
        Me.TabQuali.Controls.Add(Me.btnFunktionenQuali)
        Me.TabQuali.Name = "TabQuali"
        Me.TabQuali.Text = "Qualifikationen"
        Me.TabSchulung.Controls.Add(Me.SecondLabel2)
        Me.TabSchulung.Name = "TabSchulung"
        Me.TabSchulung.Text = "Schulungen"
        Me.TabUWNachweise.Controls.Add(Me.btnFunktionenUWNachweise)
        Me.TabUWNachweise.Name = "TabUWNachweise"
        Me.TabUWNachweise.Text = "Unterweisungsnachweise"
        Me.TabUnterweisungen.Controls.Add(Me.FourthLabel)
        Me.TabUnterweisungen.Name = "TabUnterweisungen"
        Me.TabUnterweisungen.Text = "Unterweisungen"
        Me.TabVorsorgen.Controls.Add(Me.btnFunktionenVorsorgen)
        Me.TabVorsorgen.Name = "TabVorsorgen"
        Me.TabVorsorgen.Text = "Vorsorge"
        Me.TabEignu.Controls.Add(Me.btnFunktionenEignu)
        Me.TabEignu.Name = "TabEignu"
        Me.TabEignu.Text = "Eignung"
        '
        'TabControlGefBu
        '
        Me.TabControlGefBu.Controls.Add(Me.tabGefBu)
        Me.TabControlGefBu.Controls.Add(Me.tabBA)
        Me.TabControlGefBu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlGefBu.Name = "TabControlGefBu"
        Me.tabGefBu.Controls.Add(Me.LabelSix)
        Me.tabGefBu.Name = "tabGefBu"
        Me.tabGefBu.Text = "Gefährdungsbeurteilungen"
        Me.tabBA.Name = "tabBA"
        Me.tabBA.Text = "Betriebsanweisungen"
        '
        'SafetyTabControl: SiGe-Pläne and documents
        '
        Me.SafetyTabControl.Controls.Add(Me.TabClassic)
        Me.SafetyTabControl.Controls.Add(Me.TabSgpCls)
        Me.SafetyTabControl.Controls.Add(Me.TabAlternative)
        Me.SafetyTabControl.Controls.Add(Me.TabDirekt)
        Me.SafetyTabControl.Controls.Add(Me.TabUnterlage)
        Me.SafetyTabControl.Controls.Add(Me.TabVorank)
        Me.SafetyTabControl.Controls.Add(Me.TabAushang)
        Me.SafetyTabControl.Controls.Add(Me.TabFirmenstruktur)
        Me.SafetyTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SafetyTabControl.Name = "SafetyTabControl"
        Me.TabClassic.Controls.Add(Me.LabelSeven)
        Me.TabClassic.Name = "TabClassic"
        Me.TabClassic.Text = "SiGe-Plan classic"
        Me.TabSgpCls.Name = "TabSgpCls"
        Me.TabSgpCls.Text = "SiGe-Plan classic 2.0"
        Me.TabAlternative.Controls.Add(Me.LabelEight)
        Me.TabAlternative.Name = "TabAlternative"
        Me.TabAlternative.Text = "SiGe-Plan alternativ"
        Me.TabDirekt.Name = "TabDirekt"
        Me.TabDirekt.Text = "SiGe-Plan direkt"
        Me.TabUnterlage.Controls.Add(Me.LabelNine)
        Me.TabUnterlage.Name = "TabUnterlage"
        Me.TabUnterlage.Text = "Unterlagen"
        Me.TabVorank.Name = "TabVorank"
        Me.TabVorank.Text = "Vorankündigung"
        Me.TabAushang.Name = "TabAushang"
        Me.TabAushang.Text = "Aushang"
        Me.TabFirmenstruktur.Name = "TabFirmenstruktur"
        Me.TabFirmenstruktur.Text = "Firmenstruktur"
        '
        'the labels of the pages (PrintHelpers reads them)
        '
        Me.LabelOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelOne.Name = "LabelOne"
        Me.LabelOne.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTwo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelTwo.Name = "LabelTwo"
        Me.LabelTwo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelThree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelThree.Name = "LabelThree"
        Me.LabelThree.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelFour.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelFour.Name = "LabelFour"
        Me.LabelFour.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelFive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelFive.Name = "LabelFive"
        Me.LabelFive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelSix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSix.Name = "LabelSix"
        Me.LabelSix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelSeven.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelSeven.Name = "LabelSeven"
        Me.LabelSeven.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelEight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelEight.Name = "LabelEight"
        Me.LabelEight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelNine.Name = "LabelNine"
        Me.LabelNine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelEighteen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelEighteen.Name = "LabelEighteen"
        Me.LabelEighteen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SecondLabel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondLabel2.Name = "SecondLabel2"
        Me.SecondLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FourthLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'the buttons that assign the functions of an organisational unit (EditFunctionForUnit)
        '
        Me.btnFunktionenMitarbeiterEinsatz.AutoSize = True
        Me.btnFunktionenMitarbeiterEinsatz.Location = New System.Drawing.Point(6, 6)
        Me.btnFunktionenMitarbeiterEinsatz.Name = "btnFunktionenMitarbeiterEinsatz"
        Me.btnFunktionenMitarbeiterEinsatz.Text = "Funktionen zuordnen..."
        Me.btnFunktionenQuali.AutoSize = True
        Me.btnFunktionenQuali.Location = New System.Drawing.Point(6, 6)
        Me.btnFunktionenQuali.Name = "btnFunktionenQuali"
        Me.btnFunktionenQuali.Text = "Funktionen zuordnen..."
        Me.btnFunktionenUWNachweise.AutoSize = True
        Me.btnFunktionenUWNachweise.Location = New System.Drawing.Point(6, 6)
        Me.btnFunktionenUWNachweise.Name = "btnFunktionenUWNachweise"
        Me.btnFunktionenUWNachweise.Text = "Funktionen zuordnen..."
        Me.btnFunktionenVorsorgen.AutoSize = True
        Me.btnFunktionenVorsorgen.Location = New System.Drawing.Point(6, 6)
        Me.btnFunktionenVorsorgen.Name = "btnFunktionenVorsorgen"
        Me.btnFunktionenVorsorgen.Text = "Funktionen zuordnen..."
        Me.btnFunktionenEignu.AutoSize = True
        Me.btnFunktionenEignu.Location = New System.Drawing.Point(6, 6)
        Me.btnFunktionenEignu.Name = "btnFunktionenEignu"
        Me.btnFunktionenEignu.Text = "Funktionen zuordnen..."
        Me.btnFunktionenArbeitsmittelPg.AutoSize = True
        Me.btnFunktionenArbeitsmittelPg.Location = New System.Drawing.Point(6, 6)
        Me.btnFunktionenArbeitsmittelPg.Name = "btnFunktionenArbeitsmittelPg"
        Me.btnFunktionenArbeitsmittelPg.Text = "Funktionen zuordnen..."
        '
        'CommandBox: the commands on the selected rows
        '
        Me.CommandBox.Controls.Add(Me.FlowLayoutPanel2)
        Me.CommandBox.Controls.Add(Me.FlowLayoutPanel4)
        Me.CommandBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CommandBox.Name = "CommandBox"
        Me.CommandBox.Size = New System.Drawing.Size(896, 36)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnNew)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnEdit)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnAdd)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnDelete)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnPrueftermine)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnAuswertungen)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnModulEditor)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnTagesanzeige)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.Controls.Add(Me.btnClose)
        Me.FlowLayoutPanel4.Controls.Add(Me.btnLogout)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.btnNew.AutoSize = True
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Text = "Neu"
        Me.btnEdit.AutoSize = True
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Text = "Bearbeiten"
        Me.btnAdd.AutoSize = True
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Text = "Hinzufügen"
        Me.btnDelete.AutoSize = True
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Text = "Löschen"
        Me.btnPrueftermine.AutoSize = True
        Me.btnPrueftermine.Name = "btnPrueftermine"
        Me.btnPrueftermine.Text = "Prüftermine"
        Me.btnAuswertungen.AutoSize = True
        Me.btnAuswertungen.Name = "btnAuswertungen"
        Me.btnAuswertungen.Text = "Auswertungen"
        Me.btnModulEditor.AutoSize = True
        Me.btnModulEditor.Name = "btnModulEditor"
        Me.btnModulEditor.Text = "Modul-Editor"
        Me.btnTagesanzeige.AutoSize = True
        Me.btnTagesanzeige.Name = "btnTagesanzeige"
        Me.btnTagesanzeige.Text = "Tagestermine"
        Me.btnClose.AutoSize = True
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Schließen"
        Me.btnLogout.AutoSize = True
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Text = "Abmelden"
        '
        'Panel2: the status line
        '
        Me.Panel2.Controls.Add(Me.lblTestVersion)
        Me.Panel2.Controls.Add(Me.fmb_txt_Login)
        Me.Panel2.Controls.Add(Me.fmb_lbl_DBname)
        Me.Panel2.Controls.Add(Me.lblStatus)
        Me.Panel2.Controls.Add(Me.PathLabel)
        Me.Panel2.Controls.Add(Me.VersionLabel)
        Me.Panel2.Controls.Add(Me.StatusLabel)
        Me.Panel2.Controls.Add(Me.FirstButton2)
        Me.Panel2.Controls.Add(Me.OptionCheckBox)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.Panel2.Size = New System.Drawing.Size(1200, 28)
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Padding = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Padding = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.PathLabel.AutoSize = True
        Me.PathLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Padding = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.fmb_lbl_DBname.AutoSize = True
        Me.fmb_lbl_DBname.Dock = System.Windows.Forms.DockStyle.Left
        Me.fmb_lbl_DBname.Name = "fmb_lbl_DBname"
        Me.fmb_lbl_DBname.Padding = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.lblTestVersion.AutoSize = True
        Me.lblTestVersion.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTestVersion.Name = "lblTestVersion"
        Me.lblTestVersion.Padding = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.fmb_txt_Login.Dock = System.Windows.Forms.DockStyle.Left
        Me.fmb_txt_Login.Name = "fmb_txt_Login"
        Me.fmb_txt_Login.ReadOnly = True
        Me.fmb_txt_Login.Size = New System.Drawing.Size(120, 20)
        Me.FirstButton2.AutoSize = True
        Me.FirstButton2.Dock = System.Windows.Forms.DockStyle.Right
        Me.FirstButton2.Name = "FirstButton2"
        Me.OptionCheckBox.AutoSize = True
        Me.OptionCheckBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.OptionCheckBox.Name = "OptionCheckBox"
        Me.OptionCheckBox.Text = "Fenster zentrieren"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1200, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'components
        '
        Me.tsmiDebug.Visible = False
        Me.TreeImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.TreeImageList.ImageSize = New System.Drawing.Size(16, 16)
        '
        'the menus
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDatei, Me.tsmiBearbeiten, Me.tsmiUebersichten, Me.tsmiExtras, Me.tsmiSQLFunktionen, Me.tsmiDebug, Me.tsmiHilfe})
        Me.cmsTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.treecontextCut, Me.treecontextCopy, Me.treecontextInsert, Me.mnuKopieren, Me.treecontextDelete, Me.ContextMenuOrgaSeparator, Me.treecontextNewOrganisationseinheit, Me.treecontextNewNiederlassung, Me.treecontextNewBetrieb, Me.treecontextNewAbteilung, Me.treecontextNewBaustelle, Me.treecontextNewBauabschnittToolStripMenuItem, Me.treecontextNewBereichBToolStripMenuItem, Me.treecontextNewObjekt, Me.treecontextNewObjektabschnittToolStripMenuItem, Me.treecontextNewBereichOToolStripMenuItem, Me.ToolStripMenuItem8, Me.mnuKnotenErweitern, Me.mnuKnotenreduzieren, Me.AlleKnotenAufklappenToolStripMenuItem, Me.ToolStripSeparator7, Me.IconÄndernToolStripMenuItem, Me.mnuEigenschaften})
        Me.cmsTree.Name = "cmsTree"
        Me.cmsTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsTable_Copy, Me.cmsTable_Ausschneiden, Me.cmsTable_Einfuegen, Me.cmdTable_TrennerArchiv, Me.cmsTable_Zuordnungloeschen})
        Me.cmsTable.Name = "cmsTable"
        Me.cmsBstOrg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFirmaNeu, Me.mnuFirma1, Me.mnuFirmaGleich, Me.mnuFirmaTiefer, Me.ToolStripSeparator6, Me.mnuFirmaLoeschen, Me.mnuFirmaBericht})
        Me.cmsBstOrg.Name = "cmsBstOrg"
        Me.tsmiDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNeueFirmendatenbank, Me.tsmiDatenbankÖffnen, Me.tsmiFirmendatenbankSpeichernUnter, Me.miAkteSichern, Me.tsmiDatenbankKomprimieren, Me.ToolStripSeparator12, Me.TestFirmendatenbankToolStripMenuItem, Me.tsmiDatenbankExp, Me.tsmiDatenbankImp, Me.tsmiFdbAnonymisieren, Me.tsmiSqlFdbLoeschen, Me.ToolStripSeparator18, Me.tsmiPWAendern, Me.tsmiDbInfo, Me.tssrDat1, Me.Datei1ToolStripMenuItem, Me.Datei2ToolStripMenuItem, Me.Datei3ToolStripMenuItem, Me.Datei4ToolStripMenuItem, Me.Datei5ToolStripMenuItem, Me.Datei6ToolStripMenuItem, Me.Datei7ToolStripMenuItem, Me.Datei8ToolStripMenuItem, Me.Datei9ToolStripMenuItem, Me.Datei10ToolStripMenuItem, Me.ToolStripSeparator3, Me.menuCloseProgram})
        Me.tsmiDatei.Name = "tsmiDatei"
        Me.tsmiDatei.Text = "&Datei"
        Me.tsmiNeueFirmendatenbank.Name = "tsmiNeueFirmendatenbank"
        Me.tsmiNeueFirmendatenbank.Text = "Neue Firmendatenbank..."
        Me.tsmiDatenbankÖffnen.Name = "tsmiDatenbankÖffnen"
        Me.tsmiDatenbankÖffnen.Text = "Firmendatenbank öffnen..."
        Me.tsmiFirmendatenbankSpeichernUnter.Name = "tsmiFirmendatenbankSpeichernUnter"
        Me.tsmiFirmendatenbankSpeichernUnter.Text = "Firmendatenbank speichern unter..."
        Me.miAkteSichern.Name = "miAkteSichern"
        Me.miAkteSichern.Text = "Firmendatenbank sichern"
        Me.tsmiDatenbankKomprimieren.Name = "tsmiDatenbankKomprimieren"
        Me.tsmiDatenbankKomprimieren.Text = "Datenbank komprimieren"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.TestFirmendatenbankToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTestdatenbankLaden, Me.tsmiTestdatenbankZurücksetzen, Me.tsmiTestdatenbankLadenAlt, Me.tsmiTestdatenbankZurücksetzenAlt})
        Me.TestFirmendatenbankToolStripMenuItem.Name = "TestFirmendatenbankToolStripMenuItem"
        Me.TestFirmendatenbankToolStripMenuItem.Text = "Testfirmendatenbank"
        Me.tsmiTestdatenbankLaden.Name = "tsmiTestdatenbankLaden"
        Me.tsmiTestdatenbankLaden.Text = "Testdatenbank laden"
        Me.tsmiTestdatenbankZurücksetzen.Name = "tsmiTestdatenbankZurücksetzen"
        Me.tsmiTestdatenbankZurücksetzen.Text = "Testdatenbank zurücksetzen"
        Me.tsmiTestdatenbankLadenAlt.Name = "tsmiTestdatenbankLadenAlt"
        Me.tsmiTestdatenbankLadenAlt.Text = "Testdatenbank laden (alt)"
        Me.tsmiTestdatenbankZurücksetzenAlt.Name = "tsmiTestdatenbankZurücksetzenAlt"
        Me.tsmiTestdatenbankZurücksetzenAlt.Text = "Testdatenbank zurücksetzen (alt)"
        Me.tsmiDatenbankExp.Name = "tsmiDatenbankExp"
        Me.tsmiDatenbankExp.Text = "Datenbank exportieren..."
        Me.tsmiDatenbankImp.Name = "tsmiDatenbankImp"
        Me.tsmiDatenbankImp.Text = "Datenbank importieren..."
        Me.tsmiFdbAnonymisieren.Name = "tsmiFdbAnonymisieren"
        Me.tsmiFdbAnonymisieren.Text = "Firmendatenbank anonymisieren"
        Me.tsmiSqlFdbLoeschen.Name = "tsmiSqlFdbLoeschen"
        Me.tsmiSqlFdbLoeschen.Text = "Firmendatenbank löschen"
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.tsmiPWAendern.Name = "tsmiPWAendern"
        Me.tsmiPWAendern.Text = "Passwort ändern..."
        Me.tsmiDbInfo.Name = "tsmiDbInfo"
        Me.tsmiDbInfo.Text = "Datenbank-Info"
        Me.tssrDat1.Name = "tssrDat1"
        Me.Datei1ToolStripMenuItem.Name = "Datei1ToolStripMenuItem"
        Me.Datei1ToolStripMenuItem.Text = "1"
        Me.Datei2ToolStripMenuItem.Name = "Datei2ToolStripMenuItem"
        Me.Datei2ToolStripMenuItem.Text = "2"
        Me.Datei3ToolStripMenuItem.Name = "Datei3ToolStripMenuItem"
        Me.Datei3ToolStripMenuItem.Text = "3"
        Me.Datei4ToolStripMenuItem.Name = "Datei4ToolStripMenuItem"
        Me.Datei4ToolStripMenuItem.Text = "4"
        Me.Datei5ToolStripMenuItem.Name = "Datei5ToolStripMenuItem"
        Me.Datei5ToolStripMenuItem.Text = "5"
        Me.Datei6ToolStripMenuItem.Name = "Datei6ToolStripMenuItem"
        Me.Datei6ToolStripMenuItem.Text = "6"
        Me.Datei7ToolStripMenuItem.Name = "Datei7ToolStripMenuItem"
        Me.Datei7ToolStripMenuItem.Text = "7"
        Me.Datei8ToolStripMenuItem.Name = "Datei8ToolStripMenuItem"
        Me.Datei8ToolStripMenuItem.Text = "8"
        Me.Datei9ToolStripMenuItem.Name = "Datei9ToolStripMenuItem"
        Me.Datei9ToolStripMenuItem.Text = "9"
        Me.Datei10ToolStripMenuItem.Name = "Datei10ToolStripMenuItem"
        Me.Datei10ToolStripMenuItem.Text = "10"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.menuCloseProgram.Name = "menuCloseProgram"
        Me.menuCloseProgram.Text = "&Beenden"
        Me.tsmiBearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsKoMain, Me.tsAuMain, Me.tsEiMain, Me.ToolStripMenuItem3, Me.tsLoMain})
        Me.tsmiBearbeiten.Name = "tsmiBearbeiten"
        Me.tsmiBearbeiten.Text = "&Bearbeiten"
        Me.tsKoMain.Name = "tsKoMain"
        Me.tsKoMain.Text = "Kopieren"
        Me.tsAuMain.Name = "tsAuMain"
        Me.tsAuMain.Text = "Ausschneiden"
        Me.tsEiMain.Name = "tsEiMain"
        Me.tsEiMain.Text = "Einfügen"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.tsLoMain.Name = "tsLoMain"
        Me.tsLoMain.Text = "Löschen"
        Me.tsmiUebersichten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiStammdaten, Me.tsmiFirma, Me.tsmiMitarbeiter_II, Me.TsmiPersonaleinsatz, Me.TsmiNachunternehmer, Me.tssrBaustelle, Me.TsmiBaustelle, Me.TsmiObjekt, Me.ToolStripSeparator4, Me.TsmiArbeitsmittel, Me.TsmiArbeitsmittelpruefung, Me.TsmiPSA, Me.tsmiPSAPruefung, Me.TsmiGefahrstoff, Me.TsmiDokumente, Me.tssrSchulung, Me.TsmiQualifikation, Me.TsmiSchulungen, Me.TsmiSchulungsort, Me.tssrUnterweisung, Me.TsmiUnterweisung, Me.tsmiUnterwnachweis, Me.tssrVorsorge, Me.tsmiAmvUntersuchung, Me.tsmiAMVUngGrp, Me.tsmiAmvMaZuordng, Me.tssrEignungsUntersuchung, Me.tsmiEignungsUntersuchung, Me.tsmiEignungsUnterGrp, Me.tsmiEigMAZuordnung, Me.ToolStripSeparator5, Me.tsmiUnfallstatistik, Me.GefährdungsbeurteilungenToolStripMenuItem, Me.SiGePläneToolStripMenuItem, Me.tsmiUnterlage, Me.tsmiVorank, Me.tsmiVorankEinzel, Me.tsmiAushang, Me.ToolStripMenuItem4, Me.tsmiTermine, Me.tsmiTermineHeuteKonfig, Me.tssrMbl, Me.tsmiMblCld, Me.tsmiMblCst, Me.tsmiMblVorgang, Me.ToolStripSeparator9, Me.TsmiAMS, Me.tsmiAms1})
        Me.tsmiUebersichten.Name = "tsmiUebersichten"
        Me.tsmiUebersichten.Text = "&Übersichten"
        Me.tsmiStammdaten.Name = "tsmiStammdaten"
        Me.tsmiStammdaten.Text = "Stammdaten"
        Me.tsmiFirma.Name = "tsmiFirma"
        Me.tsmiFirma.Text = "Firma"
        Me.tsmiMitarbeiter_II.Name = "tsmiMitarbeiter_II"
        Me.tsmiMitarbeiter_II.Text = "Mitarbeiter"
        Me.TsmiPersonaleinsatz.Name = "TsmiPersonaleinsatz"
        Me.TsmiPersonaleinsatz.Text = "Personaleinsatz"
        Me.TsmiNachunternehmer.Name = "TsmiNachunternehmer"
        Me.TsmiNachunternehmer.Text = "Nachunternehmer"
        Me.tssrBaustelle.Name = "tssrBaustelle"
        Me.TsmiBaustelle.Name = "TsmiBaustelle"
        Me.TsmiBaustelle.Text = "Baustellen"
        Me.TsmiObjekt.Name = "TsmiObjekt"
        Me.TsmiObjekt.Text = "Objekte"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.TsmiArbeitsmittel.Name = "TsmiArbeitsmittel"
        Me.TsmiArbeitsmittel.Text = "Arbeitsmittel"
        Me.TsmiArbeitsmittelpruefung.Name = "TsmiArbeitsmittelpruefung"
        Me.TsmiArbeitsmittelpruefung.Text = "Arbeitsmittelprüfung"
        Me.TsmiPSA.Name = "TsmiPSA"
        Me.TsmiPSA.Text = "PSA"
        Me.tsmiPSAPruefung.Name = "tsmiPSAPruefung"
        Me.tsmiPSAPruefung.Text = "PSA-Prüfung"
        Me.TsmiGefahrstoff.Name = "TsmiGefahrstoff"
        Me.TsmiGefahrstoff.Text = "Gefahrstoffe"
        Me.TsmiDokumente.Name = "TsmiDokumente"
        Me.TsmiDokumente.Text = "Dokumente"
        Me.tssrSchulung.Name = "tssrSchulung"
        Me.TsmiQualifikation.Name = "TsmiQualifikation"
        Me.TsmiQualifikation.Text = "Qualifikationen"
        Me.TsmiSchulungen.Name = "TsmiSchulungen"
        Me.TsmiSchulungen.Text = "Schulungen"
        Me.TsmiSchulungsort.Name = "TsmiSchulungsort"
        Me.TsmiSchulungsort.Text = "Schulungsorte"
        Me.tssrUnterweisung.Name = "tssrUnterweisung"
        Me.TsmiUnterweisung.Name = "TsmiUnterweisung"
        Me.TsmiUnterweisung.Text = "Unterweisungen"
        Me.tsmiUnterwnachweis.Name = "tsmiUnterwnachweis"
        Me.tsmiUnterwnachweis.Text = "Unterweisungsnachweise"
        Me.tssrVorsorge.Name = "tssrVorsorge"
        Me.tsmiAmvUntersuchung.Name = "tsmiAmvUntersuchung"
        Me.tsmiAmvUntersuchung.Text = "Vorsorgeuntersuchungen"
        Me.tsmiAMVUngGrp.Name = "tsmiAMVUngGrp"
        Me.tsmiAMVUngGrp.Text = "Untersuchungsgruppen"
        Me.tsmiAmvMaZuordng.Name = "tsmiAmvMaZuordng"
        Me.tsmiAmvMaZuordng.Text = "Mitarbeiter zu Untersuchungen"
        Me.tssrEignungsUntersuchung.Name = "tssrEignungsUntersuchung"
        Me.tsmiEignungsUntersuchung.Name = "tsmiEignungsUntersuchung"
        Me.tsmiEignungsUntersuchung.Text = "Eignungsuntersuchungen"
        Me.tsmiEignungsUnterGrp.Name = "tsmiEignungsUnterGrp"
        Me.tsmiEignungsUnterGrp.Text = "Eignungsuntersuchungsgruppen"
        Me.tsmiEigMAZuordnung.Name = "tsmiEigMAZuordnung"
        Me.tsmiEigMAZuordnung.Text = "Mitarbeiter zu Eignungsuntersuchungen"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.tsmiUnfallstatistik.Name = "tsmiUnfallstatistik"
        Me.tsmiUnfallstatistik.Text = "Unfallstatistik"
        Me.GefährdungsbeurteilungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiGefBu, Me.tsmiGefBuWk, Me.tsmiGefBuBa, Me.tsmiGefährdungsfenster})
        Me.GefährdungsbeurteilungenToolStripMenuItem.Name = "GefährdungsbeurteilungenToolStripMenuItem"
        Me.GefährdungsbeurteilungenToolStripMenuItem.Text = "Gefährdungsbeurteilungen"
        Me.tsmiGefBu.Name = "tsmiGefBu"
        Me.tsmiGefBu.Text = "Gefährdungsbeurteilungen"
        Me.tsmiGefBuWk.Name = "tsmiGefBuWk"
        Me.tsmiGefBuWk.Text = "Gefährdungsbeurteilungen Werkstatt"
        Me.tsmiGefBuBa.Name = "tsmiGefBuBa"
        Me.tsmiGefBuBa.Text = "Betriebsanweisungen"
        Me.tsmiGefährdungsfenster.Name = "tsmiGefährdungsfenster"
        Me.tsmiGefährdungsfenster.Text = "Gefährdungsfenster"
        Me.SiGePläneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSiGePlan, Me.tsmiSigePlanStart, Me.tsmiSgpClsStart, Me.tsmiSiGeAlternativeStart, Me.tsmiSigeDirektStart, Me.tssrAlteSiGe, Me.tsmiSigeKop})
        Me.SiGePläneToolStripMenuItem.Name = "SiGePläneToolStripMenuItem"
        Me.SiGePläneToolStripMenuItem.Text = "SiGe-Pläne"
        Me.tsmiSiGePlan.Name = "tsmiSiGePlan"
        Me.tsmiSiGePlan.Text = "SiGe-Plan"
        Me.tsmiSigePlanStart.Name = "tsmiSigePlanStart"
        Me.tsmiSigePlanStart.Text = "SiGe-Plan starten"
        Me.tsmiSgpClsStart.Name = "tsmiSgpClsStart"
        Me.tsmiSgpClsStart.Text = "SiGe-Plan classic"
        Me.tsmiSiGeAlternativeStart.Name = "tsmiSiGeAlternativeStart"
        Me.tsmiSiGeAlternativeStart.Text = "SiGe-Plan alternativ"
        Me.tsmiSigeDirektStart.Name = "tsmiSigeDirektStart"
        Me.tsmiSigeDirektStart.Text = "SiGe-Plan direkt"
        Me.tssrAlteSiGe.Name = "tssrAlteSiGe"
        Me.tsmiSigeKop.Name = "tsmiSigeKop"
        Me.tsmiSigeKop.Text = "SiGe-Plan kopieren"
        Me.tsmiUnterlage.Name = "tsmiUnterlage"
        Me.tsmiUnterlage.Text = "Unterlagen"
        Me.tsmiVorank.Name = "tsmiVorank"
        Me.tsmiVorank.Text = "Vorankündigung"
        Me.tsmiVorankEinzel.Name = "tsmiVorankEinzel"
        Me.tsmiVorankEinzel.Text = "Vorankündigung einzeln"
        Me.tsmiAushang.Name = "tsmiAushang"
        Me.tsmiAushang.Text = "Aushang"
        'Aushang 2 and Werkzeuge' Aushang (item Aushang) are the Aushang tab's overview that tsmiAushang opens: created, not placed
        Me.tsmiAushang2.Name = "tsmiAushang2"
        Me.tsmiAushang2.Text = "Aushang 2"
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.tsmiTermine.Name = "tsmiTermine"
        Me.tsmiTermine.Text = "Termine"
        Me.tsmiTermineHeuteKonfig.Name = "tsmiTermineHeuteKonfig"
        Me.tsmiTermineHeuteKonfig.Text = "Termine heute einstellen"
        Me.tssrMbl.Name = "tssrMbl"
        Me.tsmiMblCld.Name = "tsmiMblCld"
        Me.tsmiMblCld.Text = "Mobile Cloud"
        Me.tsmiMblCst.Name = "tsmiMblCst"
        Me.tsmiMblCst.Text = "Mobile Geräte"
        Me.tsmiMblVorgang.Name = "tsmiMblVorgang"
        Me.tsmiMblVorgang.Text = "Mobile Vorgänge"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.TsmiAMS.Name = "TsmiAMS"
        Me.TsmiAMS.Text = "AMS"
        Me.tsmiAms1.Name = "tsmiAms1"
        Me.tsmiAms1.Text = "AMS BAU"
        'the three Arbeitsschutz-Management items are the AMS window (TsmiAMS): created, not placed
        Me.tsmiASManagement.Name = "tsmiASManagement"
        Me.tsmiASManagement.Text = "Arbeitsschutzmanagement"
        Me.tsmiArbeitsschutzManagement.Name = "tsmiArbeitsschutzManagement"
        Me.tsmiArbeitsschutzManagement.Text = "Arbeitsschutz-Management"
        Me.ArbeitsschutzManagementSystemeToolStripMenuItem.Name = "ArbeitsschutzManagementSystemeToolStripMenuItem"
        Me.ArbeitsschutzManagementSystemeToolStripMenuItem.Text = "Arbeitsschutz-Managementsysteme"
        Me.tsmiExtras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiWerkzeug, Me.ToolStripSeparator10, Me.tsmiSpeicherpfade, Me.tsmiDatenaustausch, Me.tsmiWwEinstellungen, Me.tsmiBearbeiterFestlegen, Me.tsmiUsrGui, Me.FontMenuItem, Me.tsmiFreigeben, Me.ToolStripMenuItem6, Me.MenuItemProgramA, Me.MenuItemProgramB, Me.MenuItemProgramC})
        Me.tsmiExtras.Name = "tsmiExtras"
        Me.tsmiExtras.Text = "E&xtras"
        Me.tsmiWerkzeug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBaustellenverordnung, Me.BaustellenordnungToolStripMenuItem, Me.tsmiFormulareBaum, Me.tsmiSOLMEVIOPruefungssoftware, Me.tsmiBetriebsanweisungen, Me.BetriebsanweisungToolStripMenuItem, Me.TsmiEntscheidungshilfe, Me.EntscheidungshilfeToolStripMenuItem, Me.tsmiMitnahmeordnerII, Me.DokumenteToolStripMenuItem, Me.DokumentedruckenToolStripMenuItem, Me.tsmiArbeitshilfen, Me.tsmiNr4430, Me.tsmibegpro, Me.Von13nach17ToolStripMenuItem})
        Me.tsmiWerkzeug.Name = "tsmiWerkzeug"
        Me.tsmiWerkzeug.Text = "Werkzeuge"
        Me.tsmiBaustellenverordnung.Name = "tsmiBaustellenverordnung"
        Me.tsmiBaustellenverordnung.Text = "Baustellenverordnung"
        Me.BaustellenordnungToolStripMenuItem.Name = "BaustellenordnungToolStripMenuItem"
        Me.BaustellenordnungToolStripMenuItem.Text = "Baustellenordnung"
        Me.tsmiFormulareBaum.Name = "tsmiFormulareBaum"
        Me.tsmiFormulareBaum.Text = "Formulare"
        Me.tsmiSOLMEVIOPruefungssoftware.Name = "tsmiSOLMEVIOPruefungssoftware"
        Me.tsmiSOLMEVIOPruefungssoftware.Text = "SOLMEVIO Prüfsoftware"
        Me.tsmiBetriebsanweisungen.Name = "tsmiBetriebsanweisungen"
        Me.tsmiBetriebsanweisungen.Text = "Betriebsanweisungen"
        Me.BetriebsanweisungToolStripMenuItem.Name = "BetriebsanweisungToolStripMenuItem"
        Me.BetriebsanweisungToolStripMenuItem.Text = "Betriebsanweisung"
        Me.TsmiEntscheidungshilfe.Name = "TsmiEntscheidungshilfe"
        Me.TsmiEntscheidungshilfe.Text = "Entscheidungshilfe"
        Me.EntscheidungshilfeToolStripMenuItem.Name = "EntscheidungshilfeToolStripMenuItem"
        Me.EntscheidungshilfeToolStripMenuItem.Text = "Entscheidungshilfe (Liste)"
        Me.Aushang.Name = "Aushang"
        Me.Aushang.Text = "Aushang"
        Me.tsmiMitnahmeordnerII.Name = "tsmiMitnahmeordnerII"
        Me.tsmiMitnahmeordnerII.Text = "Mitnahmeordner"
        Me.DokumenteToolStripMenuItem.Name = "DokumenteToolStripMenuItem"
        Me.DokumenteToolStripMenuItem.Text = "Dokumente"
        Me.DokumentedruckenToolStripMenuItem.Name = "DokumentedruckenToolStripMenuItem"
        Me.DokumentedruckenToolStripMenuItem.Text = "Dokumente drucken"
        Me.tsmiArbeitshilfen.Name = "tsmiArbeitshilfen"
        Me.tsmiArbeitshilfen.Text = "Arbeitshilfen"
        Me.tsmiNr4430.Name = "tsmiNr4430"
        Me.tsmiNr4430.Text = "Nr. 4430"
        Me.tsmibegpro.Name = "tsmibegpro"
        Me.tsmibegpro.Text = "Begehungsprotokoll"
        Me.Von13nach17ToolStripMenuItem.Name = "Von13nach17ToolStripMenuItem"
        Me.Von13nach17ToolStripMenuItem.Text = "Von 13 nach 17"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.tsmiSpeicherpfade.Name = "tsmiSpeicherpfade"
        Me.tsmiSpeicherpfade.Text = "Speicherpfade..."
        Me.tsmiDatenaustausch.Name = "tsmiDatenaustausch"
        Me.tsmiDatenaustausch.Text = "Datenaustausch..."
        Me.tsmiWwEinstellungen.Name = "tsmiWwEinstellungen"
        Me.tsmiWwEinstellungen.Text = "Einstellungen..."
        Me.tsmiBearbeiterFestlegen.Name = "tsmiBearbeiterFestlegen"
        Me.tsmiBearbeiterFestlegen.Text = "Bearbeiter festlegen..."
        Me.tsmiUsrGui.Name = "tsmiUsrGui"
        Me.tsmiUsrGui.Text = "Oberfläche anpassen..."
        Me.FontMenuItem.Name = "FontMenuItem"
        Me.FontMenuItem.Text = "Schriftart..."
        Me.tsmiFreigeben.Name = "tsmiFreigeben"
        Me.tsmiFreigeben.Text = "Freigeben"
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        'braveRio, InfoManager, AUL are the programs of the braveRio ini that MenuItemProgramA-C start: created, not placed
        Me.tsmiBraveRio.Name = "tsmiBraveRio"
        Me.tsmiBraveRio.Text = "braveRio"
        Me.tsmiInfoManager.Name = "tsmiInfoManager"
        Me.tsmiInfoManager.Text = "InfoManager"
        Me.tsmiAUL.Name = "tsmiAUL"
        Me.tsmiAUL.Text = "AUL"
        Me.MenuItemProgramA.Name = "MenuItemProgramA"
        Me.MenuItemProgramA.Text = "Programm A"
        Me.MenuItemProgramB.Name = "MenuItemProgramB"
        Me.MenuItemProgramB.Text = "Programm B"
        Me.MenuItemProgramC.Name = "MenuItemProgramC"
        Me.MenuItemProgramC.Text = "Programm C"
        Me.tsmiSQLFunktionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiServerauswahl, Me.tsmiServerAdministrieren, Me.tsmiSqlRechte, Me.tsmiBenutzerMerkmale, Me.tsmiSqlBenutzerWechseln, Me.tsmiBenutzerAnzeige, Me.ToolStripSeparator11, Me.tsmiSqlDbLoeschen})
        Me.tsmiSQLFunktionen.Name = "tsmiSQLFunktionen"
        Me.tsmiSQLFunktionen.Text = "&SQL"
        Me.tsmiServerauswahl.Name = "tsmiServerauswahl"
        Me.tsmiServerauswahl.Text = "Serverauswahl..."
        Me.tsmiServerAdministrieren.Name = "tsmiServerAdministrieren"
        Me.tsmiServerAdministrieren.Text = "Server administrieren..."
        Me.tsmiSqlRechte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSqlRechteBenutzer, Me.tsmiSqlRechteGruppen})
        Me.tsmiSqlRechte.Name = "tsmiSqlRechte"
        Me.tsmiSqlRechte.Text = "Rechte"
        Me.tsmiSqlRechteBenutzer.Name = "tsmiSqlRechteBenutzer"
        Me.tsmiSqlRechteBenutzer.Text = "Benutzer"
        Me.tsmiSqlRechteGruppen.Name = "tsmiSqlRechteGruppen"
        Me.tsmiSqlRechteGruppen.Text = "Gruppen"
        Me.tsmiBenutzerMerkmale.Name = "tsmiBenutzerMerkmale"
        Me.tsmiBenutzerMerkmale.Text = "Benutzermerkmale..."
        Me.tsmiSqlBenutzerWechseln.Name = "tsmiSqlBenutzerWechseln"
        Me.tsmiSqlBenutzerWechseln.Text = "Benutzer wechseln..."
        Me.tsmiBenutzerAnzeige.Name = "tsmiBenutzerAnzeige"
        Me.tsmiBenutzerAnzeige.Text = "Angemeldete Benutzer..."
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.tsmiSqlDbLoeschen.Name = "tsmiSqlDbLoeschen"
        Me.tsmiSqlDbLoeschen.Text = "Datenbank löschen..."
        Me.tsmiDebug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDebugFormular, Me.tsmiDebugSQL, Me.SdfToolStripMenuItem})
        Me.tsmiDebug.Name = "tsmiDebug"
        Me.tsmiDebug.Text = "Debu&g"
        Me.tsmiDebugFormular.Name = "tsmiDebugFormular"
        Me.tsmiDebugFormular.Text = "Formular"
        Me.tsmiDebugSQL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDebugSQLDbAttach, Me.tsmiDebugSQLDbDetach})
        Me.tsmiDebugSQL.Name = "tsmiDebugSQL"
        Me.tsmiDebugSQL.Text = "SQL"
        Me.tsmiDebugSQLDbAttach.Name = "tsmiDebugSQLDbAttach"
        Me.tsmiDebugSQLDbAttach.Text = "Datenbank anhängen"
        Me.tsmiDebugSQLDbDetach.Name = "tsmiDebugSQLDbDetach"
        Me.tsmiDebugSQLDbDetach.Text = "Datenbank trennen"
        Me.SdfToolStripMenuItem.Name = "SdfToolStripMenuItem"
        Me.SdfToolStripMenuItem.Text = "Sdf"
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfe1, Me.MenuItemHelpA, Me.MenuItemHelpB, Me.MenuItemDocumentA, Me.MenuItemDocumentB, Me.tsmiInternetLinks, Me.ToolStripSeparator1, Me.tsmiWasIstNeu, Me.tsmiELearn, Me.tsmiDemovideo, Me.tsmiDemopräsentation, Me.tsmiDemopräsentation_kaputt, Me.tsmiSymbib, Me.tsmiFortbildungsangebote, Me.MenuItemInfoA, Me.MenuItemInfoB, Me.MenuItemInfoC, Me.MenuItemInfoD, Me.InfoMenuItemA1, Me.InfoMenuItemA2, Me.InfoMenuItemA3, Me.InfoMenuItemA4, Me.InfoMenuItemB1, Me.InfoMenuItemB2, Me.InfoMenuItemB3, Me.InfoMenuItemB4, Me.InfoMenuItemC1, Me.InfoMenuItemC2, Me.InfoMenuItemC3, Me.InfoMenuItemD1, Me.InfoMenuItemD2, Me.InfoMenuItemD3, Me.ToolStripSeparator14, Me.tsmiAnregungenUndKritik, Me.tsmiErrSenden, Me.tsm2ErrSenden, Me.MenuItemFcOffAppErr, Me.tsmiServicePacks, Me.tsmiInfo})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Text = "&Hilfe"
        Me.tsmiHilfe1.Name = "tsmiHilfe1"
        Me.tsmiHilfe1.Text = "Hilfe"
        Me.MenuItemHelpA.Name = "MenuItemHelpA"
        Me.MenuItemHelpA.Text = "Hilfe A"
        Me.MenuItemHelpB.Name = "MenuItemHelpB"
        Me.MenuItemHelpB.Text = "Hilfe B"
        Me.MenuItemDocumentA.Name = "MenuItemDocumentA"
        Me.MenuItemDocumentA.Text = "Dokument A"
        Me.MenuItemDocumentB.Name = "MenuItemDocumentB"
        Me.MenuItemDocumentB.Text = "Dokument B"
        Me.tsmiInternetLinks.Name = "tsmiInternetLinks"
        Me.tsmiInternetLinks.Text = "Internetlinks"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.tsmiWasIstNeu.Name = "tsmiWasIstNeu"
        Me.tsmiWasIstNeu.Text = "Was ist neu?"
        Me.tsmiELearn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTrainGeruest, Me.tsmiAbsturzpraevention, Me.tsmiBasisStaub})
        Me.tsmiELearn.Name = "tsmiELearn"
        Me.tsmiELearn.Text = "E-Learning"
        Me.tsmiTrainGeruest.Name = "tsmiTrainGeruest"
        Me.tsmiTrainGeruest.Text = "Gerüst"
        Me.tsmiAbsturzpraevention.Name = "tsmiAbsturzpraevention"
        Me.tsmiAbsturzpraevention.Text = "Absturzprävention"
        Me.tsmiBasisStaub.Name = "tsmiBasisStaub"
        Me.tsmiBasisStaub.Text = "Basis Staub"
        Me.tsmiDemovideo.Name = "tsmiDemovideo"
        Me.tsmiDemovideo.Text = "Demovideo"
        Me.tsmiDemopräsentation.Name = "tsmiDemopräsentation"
        Me.tsmiDemopräsentation.Text = "Demopräsentation"
        Me.tsmiDemopräsentation_kaputt.Name = "tsmiDemopräsentation_kaputt"
        Me.tsmiDemopräsentation_kaputt.Text = "Demopräsentation (alt)"
        Me.tsmiSymbib.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSymbibWord, Me.tsmiSymbibOhneWord})
        Me.tsmiSymbib.Name = "tsmiSymbib"
        Me.tsmiSymbib.Text = "Symbolbibliothek"
        Me.tsmiSymbibWord.Name = "tsmiSymbibWord"
        Me.tsmiSymbibWord.Text = "mit Word"
        Me.tsmiSymbibOhneWord.Name = "tsmiSymbibOhneWord"
        Me.tsmiSymbibOhneWord.Text = "ohne Word"
        Me.tsmiFortbildungsangebote.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFortbildungBG, Me.tsmiFortbildungJedermann})
        Me.tsmiFortbildungsangebote.Name = "tsmiFortbildungsangebote"
        Me.tsmiFortbildungsangebote.Text = "Fortbildungsangebote"
        Me.tsmiFortbildungBG.Name = "tsmiFortbildungBG"
        Me.tsmiFortbildungBG.Text = "BG"
        Me.tsmiFortbildungJedermann.Name = "tsmiFortbildungJedermann"
        Me.tsmiFortbildungJedermann.Text = "für jedermann"
        Me.MenuItemInfoA.Name = "MenuItemInfoA"
        Me.MenuItemInfoA.Text = "Info A"
        Me.MenuItemInfoB.Name = "MenuItemInfoB"
        Me.MenuItemInfoB.Text = "Info B"
        Me.MenuItemInfoC.Name = "MenuItemInfoC"
        Me.MenuItemInfoC.Text = "Info C"
        Me.MenuItemInfoD.Name = "MenuItemInfoD"
        Me.MenuItemInfoD.Text = "Info D"
        Me.InfoMenuItemA1.Name = "InfoMenuItemA1"
        Me.InfoMenuItemA1.Text = "Hinweis A1"
        Me.InfoMenuItemA2.Name = "InfoMenuItemA2"
        Me.InfoMenuItemA2.Text = "Hinweis A2"
        Me.InfoMenuItemA3.Name = "InfoMenuItemA3"
        Me.InfoMenuItemA3.Text = "Hinweis A3"
        Me.InfoMenuItemA4.Name = "InfoMenuItemA4"
        Me.InfoMenuItemA4.Text = "Hinweis A4"
        Me.InfoMenuItemB1.Name = "InfoMenuItemB1"
        Me.InfoMenuItemB1.Text = "Hinweis B1"
        Me.InfoMenuItemB2.Name = "InfoMenuItemB2"
        Me.InfoMenuItemB2.Text = "Hinweis B2"
        Me.InfoMenuItemB3.Name = "InfoMenuItemB3"
        Me.InfoMenuItemB3.Text = "Hinweis B3"
        Me.InfoMenuItemB4.Name = "InfoMenuItemB4"
        Me.InfoMenuItemB4.Text = "Hinweis B4"
        Me.InfoMenuItemC1.Name = "InfoMenuItemC1"
        Me.InfoMenuItemC1.Text = "Hinweis C1"
        Me.InfoMenuItemC2.Name = "InfoMenuItemC2"
        Me.InfoMenuItemC2.Text = "Hinweis C2"
        Me.InfoMenuItemC3.Name = "InfoMenuItemC3"
        Me.InfoMenuItemC3.Text = "Hinweis C3"
        Me.InfoMenuItemD1.Name = "InfoMenuItemD1"
        Me.InfoMenuItemD1.Text = "Hinweis D1"
        Me.InfoMenuItemD2.Name = "InfoMenuItemD2"
        Me.InfoMenuItemD2.Text = "Hinweis D2"
        Me.InfoMenuItemD3.Name = "InfoMenuItemD3"
        Me.InfoMenuItemD3.Text = "Hinweis D3"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.tsmiAnregungenUndKritik.Name = "tsmiAnregungenUndKritik"
        Me.tsmiAnregungenUndKritik.Text = "Anregungen und Kritik"
        Me.tsmiErrSenden.Name = "tsmiErrSenden"
        Me.tsmiErrSenden.Text = "Fehlerbericht senden..."
        Me.tsm2ErrSenden.Name = "tsm2ErrSenden"
        Me.tsm2ErrSenden.Text = "Fehlerbericht senden (2)..."
        Me.MenuItemFcOffAppErr.Name = "MenuItemFcOffAppErr"
        Me.MenuItemFcOffAppErr.Text = "Anwendungsfehler"
        Me.tsmiServicePacks.Name = "tsmiServicePacks"
        Me.tsmiServicePacks.Text = "Service Packs..."
        Me.tsmiInfo.Name = "tsmiInfo"
        Me.tsmiInfo.Text = "Info..."
        Me.treecontextCut.Name = "treecontextCut"
        Me.treecontextCut.Text = "Ausschneiden"
        Me.treecontextCopy.Name = "treecontextCopy"
        Me.treecontextCopy.Text = "Kopieren"
        Me.treecontextInsert.Name = "treecontextInsert"
        Me.treecontextInsert.Text = "Einfügen"
        Me.mnuKopieren.Name = "mnuKopieren"
        Me.mnuKopieren.Text = "Einfügen ausführen"
        Me.treecontextDelete.Name = "treecontextDelete"
        Me.treecontextDelete.Text = "Löschen"
        Me.ContextMenuOrgaSeparator.Name = "ContextMenuOrgaSeparator"
        Me.treecontextNewOrganisationseinheit.Name = "treecontextNewOrganisationseinheit"
        Me.treecontextNewOrganisationseinheit.Text = "Neue Organisationseinheit"
        Me.treecontextNewNiederlassung.Name = "treecontextNewNiederlassung"
        Me.treecontextNewNiederlassung.Text = "Neue Niederlassung"
        Me.treecontextNewBetrieb.Name = "treecontextNewBetrieb"
        Me.treecontextNewBetrieb.Text = "Neuer Betrieb"
        Me.treecontextNewAbteilung.Name = "treecontextNewAbteilung"
        Me.treecontextNewAbteilung.Text = "Neue Abteilung"
        Me.treecontextNewBaustelle.Name = "treecontextNewBaustelle"
        Me.treecontextNewBaustelle.Text = "Neue Baustelle"
        Me.treecontextNewBauabschnittToolStripMenuItem.Name = "treecontextNewBauabschnittToolStripMenuItem"
        Me.treecontextNewBauabschnittToolStripMenuItem.Text = "Neuer Bauabschnitt"
        Me.treecontextNewBereichBToolStripMenuItem.Name = "treecontextNewBereichBToolStripMenuItem"
        Me.treecontextNewBereichBToolStripMenuItem.Text = "Neuer Bereich (Baustelle)"
        Me.treecontextNewObjekt.Name = "treecontextNewObjekt"
        Me.treecontextNewObjekt.Text = "Neues Objekt"
        Me.treecontextNewObjektabschnittToolStripMenuItem.Name = "treecontextNewObjektabschnittToolStripMenuItem"
        Me.treecontextNewObjektabschnittToolStripMenuItem.Text = "Neuer Objektabschnitt"
        Me.treecontextNewBereichOToolStripMenuItem.Name = "treecontextNewBereichOToolStripMenuItem"
        Me.treecontextNewBereichOToolStripMenuItem.Text = "Neuer Bereich (Objekt)"
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.mnuKnotenErweitern.Name = "mnuKnotenErweitern"
        Me.mnuKnotenErweitern.Text = "Knoten erweitern"
        Me.mnuKnotenreduzieren.Name = "mnuKnotenreduzieren"
        Me.mnuKnotenreduzieren.Text = "Knoten reduzieren"
        Me.AlleKnotenAufklappenToolStripMenuItem.Name = "AlleKnotenAufklappenToolStripMenuItem"
        Me.AlleKnotenAufklappenToolStripMenuItem.Text = "Alle Knoten aufklappen"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.IconÄndernToolStripMenuItem.Name = "IconÄndernToolStripMenuItem"
        Me.IconÄndernToolStripMenuItem.Text = "Icon ändern..."
        Me.mnuEigenschaften.Name = "mnuEigenschaften"
        Me.mnuEigenschaften.Text = "Eigenschaften..."
        Me.cmsTable_Copy.Name = "cmsTable_Copy"
        Me.cmsTable_Copy.Text = "Kopieren"
        Me.cmsTable_Ausschneiden.Name = "cmsTable_Ausschneiden"
        Me.cmsTable_Ausschneiden.Text = "Ausschneiden"
        Me.cmsTable_Einfuegen.Name = "cmsTable_Einfuegen"
        Me.cmsTable_Einfuegen.Text = "Einfügen"
        Me.cmdTable_TrennerArchiv.Name = "cmdTable_TrennerArchiv"
        Me.cmsTable_Zuordnungloeschen.Name = "cmsTable_Zuordnungloeschen"
        Me.cmsTable_Zuordnungloeschen.Text = "Zuordnung löschen"
        Me.mnuFirmaNeu.Name = "mnuFirmaNeu"
        Me.mnuFirmaNeu.Text = "Neue Firma"
        Me.mnuFirma1.Name = "mnuFirma1"
        Me.mnuFirma1.Text = "Firma bearbeiten"
        Me.mnuFirmaGleich.Name = "mnuFirmaGleich"
        Me.mnuFirmaGleich.Text = "Firma auf gleicher Ebene"
        Me.mnuFirmaTiefer.Name = "mnuFirmaTiefer"
        Me.mnuFirmaTiefer.Text = "Firma eine Ebene tiefer"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.mnuFirmaLoeschen.Name = "mnuFirmaLoeschen"
        Me.mnuFirmaLoeschen.Text = "Firma löschen"
        Me.mnuFirmaBericht.Name = "mnuFirmaBericht"
        Me.mnuFirmaBericht.Text = "Bericht"
        '
        'created for the code that sets them; not placed
        '
        Me.SecondMenuItem.Name = "SecondMenuItem"
        Me.FourthMenuItem.Name = "FourthMenuItem"
        Me.FifthMenuItem.Name = "FifthMenuItem"
        Me.EighthMenuItem.Name = "EighthMenuItem"
        Me.TenthMenuItem.Name = "TenthMenuItem"
        Me.EleventhMenuItem.Name = "EleventhMenuItem"
        Me.TwelfthMenuItem.Name = "TwelfthMenuItem"
        Me.FifteenthMenuItem.Name = "FifteenthMenuItem"
        Me.ThirdSeparator.Name = "ThirdSeparator"
        Me.SixteenthMenuItem.Name = "SixteenthMenuItem"
        Me.SeventeenthMenuItem.Name = "SeventeenthMenuItem"
        Me.EighteenthMenuItem.Name = "EighteenthMenuItem"
        Me.FirstButton.Name = "FirstButton"
        Me.TwentyFirstMenuItem.Name = "TwentyFirstMenuItem"
        Me.TwentySecondMenuItem.Name = "TwentySecondMenuItem"
        Me.TwentyThirdMenuItem.Name = "TwentyThirdMenuItem"
        Me.TwentyFourthMenuItem.Name = "TwentyFourthMenuItem"
        Me.TwentyFifthMenuItem.Name = "TwentyFifthMenuItem"
        Me.TwentySixthMenuItem.Name = "TwentySixthMenuItem"
        Me.TwentySeventhMenuItem.Name = "TwentySeventhMenuItem"
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.SecondFooterPanel.Name = "SecondFooterPanel"
        Me.ThirdGroup.Name = "ThirdGroup"
        Me.FourthPanel.Name = "FourthPanel"
        Me.FifthTab.Name = "FifthTab"
        Me.FifthPanel.Name = "FifthPanel"
        Me.FifthGroup.Name = "FifthGroup"
        Me.SixthTab.Name = "SixthTab"
        Me.SixthPanel.Name = "SixthPanel"
        Me.SixthGroup.Name = "SixthGroup"
        Me.FileMenuItem.Name = "FileMenuItem"
        Me.HelpMenuItem.Name = "HelpMenuItem"
        Me.ReportFooterPanel.Name = "ReportFooterPanel"
        Me.SettingsMenuItem.Name = "SettingsMenuItem"
        Me.PrimaryMenuItem.Name = "PrimaryMenuItem"
        Me.PanelFour.Name = "PanelFour"
        Me.SecondMenuItem2.Name = "SecondMenuItem2"
        Me.TabPageTwo.Name = "TabPageTwo"
        Me.GroupBoxOne.Name = "GroupBoxOne"
        Me.LabelSixteen.Name = "LabelSixteen"
        Me.FourthMenuItem2.Name = "FourthMenuItem2"
        Me.FifthMenuItem2.Name = "FifthMenuItem2"
        Me.SixthMenuItem2.Name = "SixthMenuItem2"
        Me.LabelSeventeen.Name = "LabelSeventeen"
        Me.EighthMenuItem2.Name = "EighthMenuItem2"
        Me.PanelEight.Name = "PanelEight"
        Me.TabPageThree.Name = "TabPageThree"
        Me.GroupBoxTwo.Name = "GroupBoxTwo"
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.MenuEntryOne.Name = "MenuEntryOne"
        Me.MenuEntryTwo.Name = "MenuEntryTwo"
        Me.MenuEntryThree.Name = "MenuEntryThree"
        Me.MenuEntryFour.Name = "MenuEntryFour"
        Me.ViewPanel.Name = "ViewPanel"
        Me.DetailsTabPage.Name = "DetailsTabPage"
        Me.OptionsGroupBox.Name = "OptionsGroupBox"
        Me.MenuEntryEight.Name = "MenuEntryEight"
        Me.MenuEntryNineteen.Name = "MenuEntryNineteen"
        Me.MenuEntryTwenty.Name = "MenuEntryTwenty"
        Me.MenuEntryTwentyOne.Name = "MenuEntryTwentyOne"
        Me.MenuEntryTwentyTwo.Name = "MenuEntryTwentyTwo"
        Me.MenuSeparator2.Name = "MenuSeparator2"
        Me.FifthMenuItem3.Name = "FifthMenuItem3"
        Me.SixthMenuItem3.Name = "SixthMenuItem3"
        Me.SecondLabel3.Name = "SecondLabel3"
        Me.ThirdLabel2.Name = "ThirdLabel2"
        Me.NinthMenuItem3.Name = "NinthMenuItem3"
        Me.MainPanel2.Name = "MainPanel2"
        Me.FourthLabel2.Name = "FourthLabel2"
        Me.dtpAppAge.Name = "dtpAppAge"
        Me.MenuItemTab10.Name = "MenuItemTab10"
        Me.MenuItemTab38.Name = "MenuItemTab38"
        Me.MenuItemTab39.Name = "MenuItemTab39"
        Me.miAkte.Name = "miAkte"
        Me.miVorsorge.Name = "miVorsorge"
        Me.miGefaehrdung.Name = "miGefaehrdung"
        Me.miKoopliste.Name = "miKoopliste"
        Me.miGefaehrdungsbeurteilung.Name = "miGefaehrdungsbeurteilung"
        Me.miAntw.Name = "miAntw"
        Me.miUnterweisung.Name = "miUnterweisung"
        Me.miLoadAttachments.Name = "miLoadAttachments"
        Me.miSitzung.Name = "miSitzung"
        Me.miGefaehrdungMassnahme.Name = "miGefaehrdungMassnahme"
        Me.miStatus.Name = "miStatus"
        Me.miMassnahme.Name = "miMassnahme"
        Me.miBuBewert.Name = "miBuBewert"
        Me.miEvaKontrollen.Name = "miEvaKontrollen"
        Me.miTaetigkeit.Name = "miTaetigkeit"
        Me.TreeMenuItemA.Name = "TreeMenuItemA"
        Me.TreeMenuItemB.Name = "TreeMenuItemB"
        Me.TreeMenuItemC.Name = "TreeMenuItemC"
        Me.tpStarteinstellungen.Name = "tpStarteinstellungen"
        Me.tpEbeneEinfuegen.Name = "tpEbeneEinfuegen"
        Me.tpEinfuegen.Name = "tpEinfuegen"
        Me.tpSubelementEinfuegen.Name = "tpSubelementEinfuegen"
        Me.tbaElementEinfuegen.Name = "tbaElementEinfuegen"
        Me.tbaListeZuordnen.Name = "tbaListeZuordnen"
        Me.tbaObjektkategorieZuordnen.Name = "tbaObjektkategorieZuordnen"
        Me.tbaBodenplatten.Name = "tbaBodenplatten"
        Me.tbaEigenschaften.Name = "tbaEigenschaften"
        Me.tbaStammdaten.Name = "tbaStammdaten"
        Me.tbaDokumente.Name = "tbaDokumente"
        Me.tbaSubelementZuordnen.Name = "tbaSubelementZuordnen"
        Me.tbPersonen.Name = "tbPersonen"
        Me.tbaTestalysform.Name = "tbaTestalysform"
        Me.tbEbeneEinfuegenOberflaeche.Name = "tbEbeneEinfuegenOberflaeche"
        Me.tbPflichtenübersichten.Name = "tbPflichtenübersichten"
        Me.tbaSubelementEinfuegen.Name = "tbaSubelementEinfuegen"
        Me.tbEinfuegen.Name = "tbEinfuegen"
        Me.DataMenuItem.Name = "DataMenuItem"
        Me.ConnectMenuItem.Name = "ConnectMenuItem"
        Me.ViewMenuItem.Name = "ViewMenuItem"
        Me.ExportMenuItem.Name = "ExportMenuItem"
        Me.ImportMenuItem.Name = "ImportMenuItem"
        Me.InstallMenuItem.Name = "InstallMenuItem"
        Me.LvMenuItem.Name = "LvMenuItem"
        Me.ShowGuideMenuItem.Name = "ShowGuideMenuItem"
        Me.SyncDataMenuItem.Name = "SyncDataMenuItem"
        Me.FilingMenuItem.Name = "FilingMenuItem"
        Me.ArchiveMenuItem.Name = "ArchiveMenuItem"
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.OperationMenuItem.Name = "OperationMenuItem"
        Me.OptionsMenuItem.Name = "OptionsMenuItem"
        Me.CustomerMenuItem.Name = "CustomerMenuItem"
        Me.DatabaseMenuItem.Name = "DatabaseMenuItem"
        Me.CompanyDataMenuItem.Name = "CompanyDataMenuItem"
        Me.ClientDataMenuItem.Name = "ClientDataMenuItem"
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.StaMenuItem.Name = "StaMenuItem"
        Me.SiGeMenuItem.Name = "SiGeMenuItem"
        Me.EditCompanyDataMenuItem.Name = "EditCompanyDataMenuItem"
        Me.InstallFacilityMenuItem.Name = "InstallFacilityMenuItem"
        Me.InstallFacilityMenuItem2.Name = "InstallFacilityMenuItem2"
        Me.ServerOptionsMenuItem.Name = "ServerOptionsMenuItem"
        Me.UserAdminMenuItem.Name = "UserAdminMenuItem"
        Me.TenantMenuItem.Name = "TenantMenuItem"
        Me.LicenseMenuItem.Name = "LicenseMenuItem"
        Me.AdminMenuItem.Name = "AdminMenuItem"
        Me.DefectsMenuItem.Name = "DefectsMenuItem"
        Me.GuiMenuItem1.Name = "GuiMenuItem1"
        Me.GuiMenuItem2.Name = "GuiMenuItem2"
        Me.GuiMenuItem3.Name = "GuiMenuItem3"
        Me.GuiMenuItem4.Name = "GuiMenuItem4"
        Me.ModuleMenuItem1.Name = "ModuleMenuItem1"
        Me.ModuleMenuItem2.Name = "ModuleMenuItem2"
        Me.SiGeChecklistMenuItem.Name = "SiGeChecklistMenuItem"
        Me.AccidentTabPage1.Name = "AccidentTabPage1"
        Me.AccidentTabPage2.Name = "AccidentTabPage2"
        Me.CompanyTabPage.Name = "CompanyTabPage"
        Me.SafetyTabPage1.Name = "SafetyTabPage1"
        Me.NameLabel.Name = "NameLabel"
        Me.lblFirma.Name = "lblFirma"
        Me.lblSpalte1.Name = "lblSpalte1"
        Me.lblSpalte2.Name = "lblSpalte2"
        Me.lblSpalte3.Name = "lblSpalte3"
        Me.lblSpalte4.Name = "lblSpalte4"
        Me.RegistryHintLabel.Name = "RegistryHintLabel"
        Me.HoverButton.Name = "HoverButton"
        Me.SearchButton.Name = "SearchButton"
        Me.SidSearchButton.Name = "SidSearchButton"
        Me.SidSearchButton2.Name = "SidSearchButton2"
        Me.HtmlViewButton.Name = "HtmlViewButton"
        Me.HtmlViewButton2.Name = "HtmlViewButton2"
        Me.ReportButton.Name = "ReportButton"
        Me.BoutButton.Name = "BoutButton"
        Me.BoutButton2.Name = "BoutButton2"
        Me.LvsOutButton.Name = "LvsOutButton"
        Me.MailButton.Name = "MailButton"
        Me.SafetyTermButton.Name = "SafetyTermButton"
        Me.AssessmentsButton.Name = "AssessmentsButton"
        Me.AgentDataButton.Name = "AgentDataButton"
        Me.cboDokumente.Name = "cboDokumente"
        Me.pnlGefaehrdung.Name = "pnlGefaehrdung"
        Me.pnlInhalt.Name = "pnlInhalt"
        Me.pnlStandard.Name = "pnlStandard"
        Me.HighlightPanel.Name = "HighlightPanel"
        Me.HeaderBackPanel.Name = "HeaderBackPanel"
        Me.FooterBackPanel.Name = "FooterBackPanel"
        Me.ContentPanelA.Name = "ContentPanelA"
        Me.ContentPanelB.Name = "ContentPanelB"
        Me.ContentPanelC.Name = "ContentPanelC"
        Me.ContentPanelD.Name = "ContentPanelD"
        Me.ContentPanelE.Name = "ContentPanelE"
        Me.ContentPanelF.Name = "ContentPanelF"
        Me.GridPanelA.Name = "GridPanelA"
        Me.GridPanelB.Name = "GridPanelB"
        Me.GridPanelC.Name = "GridPanelC"
        Me.GridPanelD.Name = "GridPanelD"
        Me.GridPanelE.Name = "GridPanelE"
        Me.HtmlViewSpacer.Name = "HtmlViewSpacer"
        Me.LogoPanel.Name = "LogoPanel"
        Me.DetailView.Name = "DetailView"
        Me.OptionsGroupBox2.Name = "OptionsGroupBox2"
        Me.ResultList.Name = "ResultList"
        Me.TopLeftPicture.Name = "TopLeftPicture"
        Me.TopRightPicture.Name = "TopRightPicture"
        Me.pro5.Name = "pro5"
        Me.plewProz.Name = "plewProz"
        Me.AdminPanel.Name = "AdminPanel"
        Me.CompanyPanel.Name = "CompanyPanel"
        Me.SetupControl.Name = "SetupControl"
        Me.MainControl.Name = "MainControl"
        Me.ReleaseFilterCheck.Name = "ReleaseFilterCheck"
        Me.SiGeClMenuItem.Name = "SiGeClMenuItem"
        Me.zhf.Name = "zhf"
        Me.zki.Name = "zki"
        Me.zkq.Name = "zkq"
        Me.zkr.Name = "zkr"
        Me.zks.Name = "zks"
        Me.mnuAuswertungInstandhaltung.Name = "mnuAuswertungInstandhaltung"
        Me.mnuSigeClassic.Name = "mnuSigeClassic"
        Me.mnuSigeAlternativ.Name = "mnuSigeAlternativ"
        Me.OpenButton.Name = "OpenButton"
        Me.PrintButton.Name = "PrintButton"
        Me.ExportButton.Name = "ExportButton"
        Me.ImportButton.Name = "ImportButton"
        Me.CopyButton.Name = "CopyButton"
        Me.RightsButton.Name = "RightsButton"
        Me.PasswordButton.Name = "PasswordButton"
        Me.SettingsButton.Name = "SettingsButton"
        Me.CompanyLabel.Name = "CompanyLabel"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1200, 800)
        Me.Controls.Add(Me.MainSplitContainer)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GALDETRO-Wegweiser"
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel1.PerformLayout()
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.CommandBox.ResumeLayout(False)
        Me.TabFirmenstruktur.ResumeLayout(False)
        Me.TabAushang.ResumeLayout(False)
        Me.TabVorank.ResumeLayout(False)
        Me.TabUnterlage.ResumeLayout(False)
        Me.TabDirekt.ResumeLayout(False)
        Me.TabAlternative.ResumeLayout(False)
        Me.TabSgpCls.ResumeLayout(False)
        Me.TabClassic.ResumeLayout(False)
        Me.SafetyTabControl.ResumeLayout(False)
        Me.tabBA.ResumeLayout(False)
        Me.tabGefBu.ResumeLayout(False)
        Me.TabControlGefBu.ResumeLayout(False)
        Me.TabEignu.ResumeLayout(False)
        Me.TabVorsorgen.ResumeLayout(False)
        Me.TabUnterweisungen.ResumeLayout(False)
        Me.TabUWNachweise.ResumeLayout(False)
        Me.TabSchulung.ResumeLayout(False)
        Me.TabQuali.ResumeLayout(False)
        Me.TabMitarbeiterEinsatz.ResumeLayout(False)
        Me.TabControlOne.ResumeLayout(False)
        Me.Unfaelle.ResumeLayout(False)
        Me.TabDokumente.ResumeLayout(False)
        Me.TabGefahrstoffe.ResumeLayout(False)
        Me.TabPSA.ResumeLayout(False)
        Me.TabArbeitsmittelPg.ResumeLayout(False)
        Me.TabArbeitsmittel.ResumeLayout(False)
        Me.TabNachunternehmer.ResumeLayout(False)
        Me.TabPersonalliste.ResumeLayout(False)
        Me.AccidentTabControl.ResumeLayout(False)
        Me.Sigeplan.ResumeLayout(False)
        Me.Gefahr.ResumeLayout(False)
        Me.ASOrg.ResumeLayout(False)
        Me.Stammdaten.ResumeLayout(False)
        Me.MainTabControl.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.MainSplitContainer.ResumeLayout(False)
        Me.cmsBstOrg.ResumeLayout(False)
        Me.cmsTable.ResumeLayout(False)
        Me.cmsTree.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
