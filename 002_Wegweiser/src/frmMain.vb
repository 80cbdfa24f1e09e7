' Declares the fields of the main Windows Forms window: its child controls, menus, dialogs and
' timers, and the state it keeps between events. Every control field is Friend WithEvents, so any
' Sub whose Handles clause names one of them is wired to whatever instance that field currently
' holds, and any code in the same assembly can reach the controls directly. The other fields have
' no initializers. Numbers start at 0, Booleans at False, structures at their empty value, and
' every reference-typed field, lists included, starts as Nothing until code assigns it. Option
' Strict On forbids implicit narrowing conversions and late binding in this file, and Option
' Explicit On requires every variable to be declared.
Option Strict On
Option Explicit On

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any component added to an IContainer is disposed when the container itself is disposed, so
    ''' components registered here share one disposal point instead of each needing its own cleanup.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this field is WithEvents, assigning a different MenuStrip to it detaches every
    ''' Handles-bound handler from the old strip and attaches it to the new one; the same rebinding
    ''' applies to every WithEvents field in this class.
    ''' </summary>
    Friend WithEvents MenuStrip1 As MenuStrip
    ''' <summary>
    ''' A ToolStripMenuItem raises Click for a mouse click, for its shortcut key and for
    ''' PerformClick alike, so a handler cannot tell these sources apart from the event alone.
    ''' </summary>
    Friend WithEvents tsmiDatei As ToolStripMenuItem
    Friend WithEvents menuCloseProgram As ToolStripMenuItem
    Friend WithEvents tsmiUebersichten As ToolStripMenuItem
    Friend WithEvents tsmiHilfe As ToolStripMenuItem
    Friend WithEvents tsmiInternetLinks As ToolStripMenuItem
    Friend WithEvents tsmiHilfe1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsmiServicePacks As ToolStripMenuItem
    Friend WithEvents tsmiInfo As ToolStripMenuItem
    Friend WithEvents tsmiNeueFirmendatenbank As ToolStripMenuItem
    Friend WithEvents tsmiDatenbankÖffnen As ToolStripMenuItem
    Friend WithEvents tssrDat1 As ToolStripSeparator
    Friend WithEvents DokumenteToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' A TreeNode taken from this tree keeps its identity after it is removed, and its TreeView
    ''' property then returns Nothing, which is how a stored node can be recognised as no longer
    ''' being in the tree.
    ''' </summary>
    Friend WithEvents Tree As TreeView
    ''' <summary>
    ''' Typed as the project's own jvDataGridViewFrmMain rather than a plain DataGridView, so the
    ''' members and events reachable through this field are those of that type.
    ''' </summary>
    Friend WithEvents DataGrid As jvDataGridViewFrmMain
    Friend WithEvents CommandBox As Panel
    Friend WithEvents panHilfe As Panel
    Friend WithEvents panMittlererTitel As Panel
    Friend WithEvents lblNoDBInfo As Label
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a file; FileName keeps its
    ''' previous value between calls, so the result has to be checked before FileName is trusted as
    ''' a new choice.
    ''' </summary>
    Friend WithEvents OFD As OpenFileDialog
    Friend WithEvents tsmiBearbeiten As ToolStripMenuItem
    Friend WithEvents tsKoMain As ToolStripMenuItem
    Friend WithEvents tsEiMain As ToolStripMenuItem
    Friend WithEvents tsAuMain As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    ''' <summary>
    ''' When an ImageList is assigned to a TreeView, each node's ImageIndex is a zero-based position
    ''' in that list, so inserting or reordering images changes which picture every node shows,
    ''' while keys stay stable.
    ''' </summary>
    Friend WithEvents ImageListTreeview As ImageList
    ''' <summary>
    ''' Images here are also addressed by zero-based index or by key; a drawing call with an index
    ''' outside 0 to Images.Count - 1 fails rather than falling back to a default picture.
    ''' </summary>
    Friend WithEvents ImageListDragIcons As ImageList
    Friend WithEvents tsmiFirmendatenbankSpeichernUnter As ToolStripMenuItem
    ''' <summary>
    ''' With OverwritePrompt at its default of True, the dialog itself asks for confirmation before
    ''' returning the name of a file that already exists.
    ''' </summary>
    Friend WithEvents SFD As SaveFileDialog
    Friend WithEvents tsLoMain As ToolStripMenuItem
    Friend WithEvents txtHilfe As TextBox
    ''' <summary>
    ''' A ContextMenuStrip opens automatically only over controls whose ContextMenuStrip property
    ''' refers to it, or when code calls Show; while open, its SourceControl property names the
    ''' control it was opened over.
    ''' </summary>
    Friend WithEvents cmsTree As ContextMenuStrip
    Friend WithEvents treecontextCut As ToolStripMenuItem
    Friend WithEvents treecontextCopy As ToolStripMenuItem
    Friend WithEvents treecontextInsert As ToolStripMenuItem
    Friend WithEvents treecontextDelete As ToolStripMenuItem
    Friend WithEvents ContextMenuOrgaSeparator As ToolStripSeparator
    Friend WithEvents treecontextNewOrganisationseinheit As ToolStripMenuItem
    Friend WithEvents treecontextNewNiederlassung As ToolStripMenuItem
    Friend WithEvents treecontextNewBetrieb As ToolStripMenuItem
    Friend WithEvents treecontextNewAbteilung As ToolStripMenuItem
    Friend WithEvents treecontextNewBaustelle As ToolStripMenuItem
    Friend WithEvents treecontextNewObjekt As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripSeparator
    Friend WithEvents mnuKnotenErweitern As ToolStripMenuItem
    Friend WithEvents cmsTable As ContextMenuStrip
    Friend WithEvents cmsTable_Copy As ToolStripMenuItem
    Friend WithEvents cmsTable_Ausschneiden As ToolStripMenuItem
    Friend WithEvents treecontextNewBauabschnittToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents treecontextNewObjektabschnittToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents treecontextNewBereichBToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents treecontextNewBereichOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdTable_TrennerArchiv As ToolStripSeparator
    ''' <summary>
    ''' SelectedPath holds the chosen folder after ShowDialog returns OK; assigned beforehand, it
    ''' also sets the folder the dialog starts in.
    ''' </summary>
    Friend WithEvents FBD As FolderBrowserDialog
    Friend WithEvents ArbeitsschutzManagementSystemeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripSeparator
    ''' <summary>
    ''' PerformClick raises Click only when the button can be selected, so calling it on a disabled
    ''' or hidden button does nothing.
    ''' </summary>
    Friend WithEvents bthHoeher As Button
    Friend WithEvents bthTiefer As Button
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    ''' <summary>
    ''' Setting a TabPage's Visible property does not remove its tab from the strip; only removing
    ''' the page from TabPages does, and TabPages.Add then appends it at the end, so restoring a
    ''' page at its former position needs Insert with an index.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents Stammdaten As TabPage
    Friend WithEvents tblLP_1 As TableLayoutPanel
    Friend WithEvents Gefahr As TabPage
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents tabLPGefBu As TableLayoutPanel
    Friend WithEvents Sigeplan As TabPage
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPersonalliste As TabPage
    Friend WithEvents TabArbeitsmittel As TabPage
    Friend WithEvents TabGefahrstoffe As TabPage
    Friend WithEvents TabDokumente As TabPage
    Friend WithEvents Panel3 As Panel
    Friend WithEvents pnlDG_1 As Panel
    Friend WithEvents tblLP_2 As TableLayoutPanel
    Friend WithEvents pnlDG_2 As Panel
    Friend WithEvents pnlLbl_2 As Panel
    Friend WithEvents tblLP_3 As TableLayoutPanel
    Friend WithEvents pnlDG_3 As Panel
    Friend WithEvents pnlLbl_3 As Panel
    Friend WithEvents tblLP_4 As TableLayoutPanel
    Friend WithEvents pnlDG_4 As Panel
    Friend WithEvents pnlLbl_4 As Panel
    Friend WithEvents pnlGefBu1 As Panel
    Friend WithEvents pnlGefBu2 As Panel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    ''' <summary>
    ''' One ToolTip component serves any number of controls, with the text attached per control
    ''' through SetToolTip, so every hint on the form can be managed through this single field.
    ''' </summary>
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents btnNew As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents btnPrueftermine As Button
    Friend WithEvents btnAuswertungen As Button
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents btnClose As Button
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btnModulEditor As Button
    ''' <summary>
    ''' Printing raises BeginPrint, then PrintPage once per page for as long as the handler sets
    ''' HasMorePages to True, then EndPrint; any page counter kept between PrintPage calls must be
    ''' reset before the next run, or a second print starts in the middle of the document.
    ''' </summary>
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    ''' <summary>
    ''' The dialog edits the PrinterSettings of the PrintDocument assigned to its Document property,
    ''' so the printer chosen there reaches PrintDocument1 only if that property refers to it.
    ''' </summary>
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents tsmiExtras As ToolStripMenuItem
    Friend WithEvents TabNachunternehmer As TabPage
    Friend WithEvents tblLP_5 As TableLayoutPanel
    Friend WithEvents pnlLbl_5 As Panel
    Friend WithEvents pnlDG_5 As Panel
    ''' <summary>
    ''' A separate SaveFileDialog, so its Filter, InitialDirectory and last FileName are kept apart
    ''' from those of SFD.
    ''' </summary>
    Friend WithEvents FirmaSFD As SaveFileDialog
    Friend WithEvents cmsTable_Zuordnungloeschen As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblUserDB As Label
    Friend WithEvents TabControl3 As TabControl
    Friend WithEvents TabClassic As TabPage
    Friend WithEvents TabAlternative As TabPage
    Friend WithEvents TabFirmenstruktur As TabPage
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents EntscheidungshilfeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BaustellenordnungToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BetriebsanweisungToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Aushang As ToolStripMenuItem
    Friend WithEvents tsmiMitnahmeordnerII As ToolStripMenuItem
    Friend WithEvents btnHandbuch As Button
    ''' <summary>
    ''' Ten individual items rather than a collection, so code that treats them as a group has to
    ''' name each field explicitly, and adding an eleventh means adding another field.
    ''' </summary>
    Friend WithEvents Datei1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei4ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei5ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei6ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei7ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei8ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei9ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Datei10ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel4 As Panel
    Friend WithEvents PanelSigeClassic As Panel
    Friend WithEvents mnuKnotenreduzieren As ToolStripMenuItem
    Friend WithEvents mnuEigenschaften As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsmiPWAendern As ToolStripMenuItem
    Friend WithEvents lblAuflistungEinheit As Label
    ''' <summary>
    ''' CheckedChanged fires when Checked is set from code as well as when the user clicks, so
    ''' handlers also run during programmatic initialisation.
    ''' </summary>
    Friend WithEvents chkAuflistung As CheckBox
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents TableLayoutPanel7 As TableLayoutPanel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents PanelFirmenueber As Panel
    Friend WithEvents Panelbuttons As Panel
    Friend WithEvents btnFirmaNeuTief As Button
    Friend WithEvents btnFirmaNeu As Button
    Friend WithEvents btnFirma1 As Button
    Friend WithEvents Panelrechts As Panel
    Friend WithEvents btnLoeschen As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    ''' <summary>
    ''' SelectedIndex is -1 while nothing is selected, and SelectedIndexChanged fires when code
    ''' changes the selection as well as when the user does.
    ''' </summary>
    Friend WithEvents cboSubU As ComboBox
    Friend WithEvents btnBericht As Button
    Friend WithEvents Firmendaten As GroupBox
    Friend WithEvents LblFirmenPLZ As Label
    Friend WithEvents txtFirmenort As TextBox
    Friend WithEvents txtFirmenPLZ As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtFirmenstrasse As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtGewerke As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblFirmentelefon As Label
    Friend WithEvents txtFirmenTelefon As TextBox
    Friend WithEvents lblFirmenname As Label
    Friend WithEvents txtFirmenName As TextBox
    Friend WithEvents txtBesonderheiten As TextBox
    Friend WithEvents lblBauleiterTelefon As Label
    Friend WithEvents txtBauleiterTelefon As TextBox
    Friend WithEvents txtBauleiterName As TextBox
    Friend WithEvents lblBauleiterName As Label
    Friend WithEvents lblSicherheitsfachkraft As Label
    Friend WithEvents txtSifaName As TextBox
    Friend WithEvents lblPolierName As Label
    Friend WithEvents txtPolierName As TextBox
    ''' <summary>
    ''' A second TreeView: a TreeNode can belong to only one tree at a time, and adding a node that
    ''' is still in Tree raises ArgumentException, so nodes move between the two trees only after
    ''' being removed or cloned.
    ''' </summary>
    Friend WithEvents TreeBstOrg As TreeView
    Friend WithEvents txtPolierTelefon As TextBox
    Friend WithEvents lblPolierTelefon As Label
    Friend WithEvents lblSifaTelefon As Label
    Friend WithEvents txtSifaTelefon As TextBox
    Friend WithEvents LblFirmenOrt As Label
    Friend WithEvents cmsBstOrg As ContextMenuStrip
    Friend WithEvents mnuFirmaNeu As ToolStripMenuItem
    Friend WithEvents mnuFirma1 As ToolStripMenuItem
    Friend WithEvents mnuFirmaLoeschen As ToolStripMenuItem
    Friend WithEvents mnuFirmaGleich As ToolStripMenuItem
    Friend WithEvents mnuFirmaTiefer As ToolStripMenuItem
    Friend WithEvents mnuFirmaBericht As ToolStripMenuItem
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents AlleKnotenAufklappenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TabUnterlage As TabPage
    Friend WithEvents TableLayoutPanel8 As TableLayoutPanel
    Friend WithEvents PanelUnter As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents btnDesign As Button
    Friend WithEvents tsmiDatenbankKomprimieren As ToolStripMenuItem
    Friend WithEvents tsmiStammdaten As ToolStripMenuItem
    Friend WithEvents tsmiMitarbeiter_II As ToolStripMenuItem
    Friend WithEvents TsmiNachunternehmer As ToolStripMenuItem
    Friend WithEvents TsmiArbeitsmittel As ToolStripMenuItem
    Friend WithEvents TsmiGefahrstoff As ToolStripMenuItem
    Friend WithEvents TsmiDokumente As ToolStripMenuItem
    Friend WithEvents TsmiBaustelle As ToolStripMenuItem
    Friend WithEvents TsmiObjekt As ToolStripMenuItem
    Friend WithEvents tsmiASManagement As ToolStripMenuItem
    Friend WithEvents tsmiGefährdungsfenster As ToolStripMenuItem
    Friend WithEvents tsmiSiGePlan As ToolStripMenuItem
    Friend WithEvents tsmiSigePlanStart As ToolStripMenuItem
    Friend WithEvents tsmiUnterlage As ToolStripMenuItem
    Friend WithEvents TsmiQualifikation As ToolStripMenuItem
    Friend WithEvents TsmiSchulungen As ToolStripMenuItem
    Friend WithEvents TsmiSchulungsort As ToolStripMenuItem
    Friend WithEvents tsmiWerkzeug As ToolStripMenuItem
    Friend WithEvents tsmiArbeitsschutzManagement As ToolStripMenuItem
    Friend WithEvents tsmiBaustellenverordnung As ToolStripMenuItem
    Friend WithEvents tsmiFormulareBaum As ToolStripMenuItem
    Friend WithEvents tsmiSOLMEVIOPruefungssoftware As ToolStripMenuItem
    Friend WithEvents TsmiAMS As ToolStripMenuItem
    Friend WithEvents tsmiBetriebsanweisungen As ToolStripMenuItem
    Friend WithEvents TsmiEntscheidungshilfe As ToolStripMenuItem
    Friend WithEvents tsmiVorankEinzel As ToolStripMenuItem
    Friend WithEvents tsmiAushang As ToolStripMenuItem
    Friend WithEvents tsmiTermine As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents GefährdungsbeurteilungenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SiGePläneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents tsmiBearbeiterFestlegen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsmiSpeicherpfade As ToolStripMenuItem
    Friend WithEvents tsmiSigeKop As ToolStripMenuItem
    Friend WithEvents tsmiDatenaustausch As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents lblNoDbTxt As Label
    Friend WithEvents tsmiTestdatenbankLadenAlt As ToolStripMenuItem
    Friend WithEvents tsmiArbeitshilfen As ToolStripMenuItem
    Friend WithEvents btnGefAusgabe As Button
    Friend WithEvents tsmiWwEinstellungen As ToolStripMenuItem
    Friend WithEvents tsmiErrSenden As ToolStripMenuItem
    ''' <summary>
    ''' Typed from the lorreVel namespace; as a WithEvents field, its events are available to
    ''' Handles clauses in the same way as those of the standard controls.
    ''' </summary>
    Friend WithEvents jedEinweisung As lorreVel.jvDatum
    Friend WithEvents tsmiDbInfo As ToolStripMenuItem
    Friend WithEvents lblTestVersion As Label
    Friend WithEvents TsmiPSA As ToolStripMenuItem
    Friend WithEvents tsmiAmvUntersuchung As ToolStripMenuItem
    Friend WithEvents tsmiAMVUngGrp As ToolStripMenuItem
    Friend WithEvents tsm2ErrSenden As ToolStripMenuItem
    Friend WithEvents IconÄndernToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tssrMbl As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents tsmiDemopräsentation_kaputt As ToolStripMenuItem
    Friend WithEvents tsmiDemopräsentation As ToolStripMenuItem
    Friend WithEvents SdfToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmiDebug As ToolStripMenuItem
    Friend WithEvents tsmiDebugFormular As ToolStripMenuItem
    Friend WithEvents tsmiServerauswahl As ToolStripMenuItem
    Friend WithEvents tsmiEignungsUntersuchung As ToolStripMenuItem
    Friend WithEvents tsmiEignungsUnterGrp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsmiSQLFunktionen As ToolStripMenuItem
    Friend WithEvents tsmiSqlDbLoeschen As ToolStripMenuItem
    Friend WithEvents tsmiDebugSQL As ToolStripMenuItem
    Friend WithEvents tsmiDebugSQLDbAttach As ToolStripMenuItem
    Friend WithEvents tsmiDebugSQLDbDetach As ToolStripMenuItem
    Friend WithEvents tssrVorsorge As ToolStripSeparator
    ''' <summary>
    ''' A PictureBox does not dispose the Image it was showing when a new one is assigned, so the
    ''' previous image stays alive until something disposes it or it is collected.
    ''' </summary>
    Friend WithEvents picF1 As PictureBox
    Friend WithEvents tsmiTestdatenbankZurücksetzenAlt As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents tsmiFreigeben As ToolStripMenuItem
    Friend WithEvents btnTagesTermine As Button
    Friend WithEvents tsmiServerAdministrieren As ToolStripMenuItem
    Friend WithEvents tsmiSqlRechte As ToolStripMenuItem
    Friend WithEvents tsmiSqlRechteBenutzer As ToolStripMenuItem
    Friend WithEvents tsmiSqlRechteGruppen As ToolStripMenuItem
    Friend WithEvents tsmiBenutzerMerkmale As ToolStripMenuItem
    Friend WithEvents btnLogout As Button
    Friend WithEvents tsmiDatenbankExp As ToolStripMenuItem
    Friend WithEvents tsmiDatenbankImp As ToolStripMenuItem
    ''' <summary>
    ''' tmrSqlUsrLookup, Timer1, Timer2 and Timer3 are separate timers, each with its own interval
    ''' and running state, so stopping one leaves the others running.
    ''' </summary>
    Friend WithEvents tmrSqlUsrLookup As Timer
    Friend WithEvents tsmiSqlBenutzerWechseln As ToolStripMenuItem
    Friend WithEvents LabLoe As Label
    Friend WithEvents lblBtns As Label
    Friend WithEvents tsmiFirma As ToolStripMenuItem
    Friend WithEvents LabMitarbeiter As Label
    Friend WithEvents LabArbMittel As Label
    Friend WithEvents LabGefstoff As Label
    Friend WithEvents LabDok As Label
    Friend WithEvents LabNachunter As Label
    Friend WithEvents lblGefBu As Label
    Friend WithEvents LabSigCl As Label
    Friend WithEvents LabSigAl As Label
    Friend WithEvents LabSigUnter As Label
    Friend WithEvents TabDirekt As TabPage
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents PanelSigeAlter As Panel
    Friend WithEvents TableLayoutPanel9 As TableLayoutPanel
    Friend WithEvents PanelSigeDirektOben As Panel
    Friend WithEvents LabSigDir As Label
    Friend WithEvents PanelSigeDirekt As Panel
    Friend WithEvents tsmiSigeDirektStart As ToolStripMenuItem
    Friend WithEvents ASOrg As TabPage
    ''' <summary>
    ''' Like cboSubU, this combo reports -1 in SelectedIndex when nothing is chosen, and that value
    ''' is not a valid item position.
    ''' </summary>
    Friend WithEvents cboOrgStatus As ComboBox
    Friend WithEvents lblOrgStatus As Label
    Friend WithEvents pnlLbl_14 As Panel
    Friend WithEvents pnlDG_14 As Panel
    Friend WithEvents grpEinsatz As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Von13nach17ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblCnt As Label
    Friend WithEvents tsmiTermineHeuteKonfig As ToolStripMenuItem
    Friend WithEvents tsmiAmvMaZuordng As ToolStripMenuItem
    Friend WithEvents tsmiEigMAZuordnung As ToolStripMenuItem
    Friend WithEvents DokumentedruckenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblMitnahme As Label
    Friend WithEvents TsmiPersonaleinsatz As ToolStripMenuItem
    Friend WithEvents tssrUnterweisung As ToolStripSeparator
    Friend WithEvents tsmiUnterwnachweis As ToolStripMenuItem
    Friend WithEvents TsmiUnterweisung As ToolStripMenuItem
    Friend WithEvents tssrSchulung As ToolStripSeparator
    Friend WithEvents Unfaelle As TabPage
    Friend WithEvents TableLayoutUnfaelle As TableLayoutPanel
    Friend WithEvents PanelUnfalloben As Panel
    Friend WithEvents LabUnfaelle As Label
    Friend WithEvents PanelUnfallunten As Panel
    Friend WithEvents TabControl4 As TabControl
    Friend WithEvents TabMitarbeiterEinsatz As TabPage
    Friend WithEvents TableLayoutMAEinsatz As TableLayoutPanel
    Friend WithEvents PanelMAEinsatzOben As Panel
    Friend WithEvents PanelMAEinsatzUnten As Panel
    Friend WithEvents grpMAEinsatz As GroupBox
    Friend WithEvents LabMaFunktion As Label
    Friend WithEvents btnMaFunktion As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents chkQualiAnzeige As CheckBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents Button8 As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents TabQuali As TabPage
    Friend WithEvents TblLayoutPanelQuali As TableLayoutPanel
    Friend WithEvents PanelQualiOben As Panel
    Friend WithEvents PanelQualiUnten As Panel
    Friend WithEvents grpQuali As GroupBox
    Friend WithEvents LabQuali As Label
    Friend WithEvents btnQuali As Button
    Friend WithEvents TabSchulung As TabPage
    Friend WithEvents TableLayoutSchul As TableLayoutPanel
    Friend WithEvents PanelSchulUnter As Panel
    Friend WithEvents PanelSchulOben As Panel
    Friend WithEvents LabSchul As Label
    Friend WithEvents TabUWNachweise As TabPage
    Friend WithEvents TblLayoutPanelUWNachweis As TableLayoutPanel
    Friend WithEvents PanelUWNachweisoben As Panel
    Friend WithEvents PanelUwNachweisunten As Panel
    Friend WithEvents grpUwNachweis As GroupBox
    Friend WithEvents LabUwNachweis As Label
    Friend WithEvents btnUwnachweis As Button
    Friend WithEvents TabUnterweisungen As TabPage
    Friend WithEvents TblLayoutpanelUnterweisungen As TableLayoutPanel
    Friend WithEvents PanelUnterweisungenoben As Panel
    Friend WithEvents LabUnterweisungen As Label
    Friend WithEvents PanelUnterweisungenunten As Panel
    Friend WithEvents TabVorsorgen As TabPage
    Friend WithEvents TableLayoutVorlagen As TableLayoutPanel
    Friend WithEvents PanelVorlagenoben As Panel
    Friend WithEvents PanelVorlagenunten As Panel
    Friend WithEvents grpVorsorgen As GroupBox
    Friend WithEvents LabVorsorgen As Label
    Friend WithEvents btnVorsorgen As Button
    Friend WithEvents TabEignu As TabPage
    Friend WithEvents TableLayoutEignu As TableLayoutPanel
    Friend WithEvents PanelEignuOben As Panel
    Friend WithEvents PanelEignuUnten As Panel
    Friend WithEvents grpEignu As GroupBox
    Friend WithEvents LabEignu As Label
    Friend WithEvents btnEignu As Button
    Friend WithEvents tsmiUnfallstatistik As ToolStripMenuItem
    Friend WithEvents cmsTable_Einfuegen As ToolStripMenuItem
    Friend WithEvents lblBtnsTop As Label
    Friend WithEvents TabSgpCls As TabPage
    Friend WithEvents tsmiSgpClsStart As ToolStripMenuItem
    Friend WithEvents btnUsrGui As Button
    Friend WithEvents tssrEignungsUntersuchung As ToolStripSeparator
    Friend WithEvents TabVorank As TabPage
    Friend WithEvents TabAushang As TabPage
    Friend WithEvents TableLayoutPanel10 As TableLayoutPanel
    Friend WithEvents panelAushang As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents labAushang As Label
    Friend WithEvents tsmiVorank As ToolStripMenuItem
    Friend WithEvents tsmiAushang2 As ToolStripMenuItem
    Friend WithEvents tsmiSiGeAlternativeStart As ToolStripMenuItem
    Friend WithEvents TableLayoutPanel11 As TableLayoutPanel
    Friend WithEvents panelVorank As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents lblMitnahmeVorank As Label
    Friend WithEvents lblVorank As Label
    Friend WithEvents PanelSigeClassicNeu As Panel
    Friend WithEvents tsmiMblCld As ToolStripMenuItem
    Friend WithEvents tssrBaustelle As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tsmiMblCst As ToolStripMenuItem
    Friend WithEvents tsmiMblVorgang As ToolStripMenuItem
    Friend WithEvents tsmiUsrGui As ToolStripMenuItem
    Friend WithEvents TableLayoutClassicNeu As TableLayoutPanel
    Friend WithEvents PanelClassicneuoben As Panel
    Friend WithEvents LabelClassicNeuOben As Label
    Friend WithEvents TabArbeitsmittelPg As TabPage
    Friend WithEvents TableLayoutPanelAmPrg As TableLayoutPanel
    Friend WithEvents pnlAmPrgOben As Panel
    Friend WithEvents pnlAmPrgUnten As Panel
    Friend WithEvents grpAmPrg As GroupBox
    Friend WithEvents LabArbeitsmittel As Label
    Friend WithEvents btnAmPrg As Button
    Friend WithEvents TsmiArbeitsmittelpruefung As ToolStripMenuItem
    Friend WithEvents tsmiNr4430 As ToolStripMenuItem
    Friend WithEvents tsmibegpro As ToolStripMenuItem
    Friend WithEvents tsmiBraveRio As ToolStripMenuItem
    Friend WithEvents tsmiInfoManager As ToolStripMenuItem
    Friend WithEvents tsmiAUL As ToolStripMenuItem
    Friend WithEvents tsmiSymbib As ToolStripMenuItem
    Friend WithEvents tsmiDemovideo As ToolStripMenuItem
    Friend WithEvents tsmiFortbildungsangebote As ToolStripMenuItem
    Friend WithEvents tsmiAnregungenUndKritik As ToolStripMenuItem
    Friend WithEvents tsmiSymbibWord As ToolStripMenuItem
    Friend WithEvents tsmiSymbibOhneWord As ToolStripMenuItem
    Friend WithEvents tsmiFortbildungBG As ToolStripMenuItem
    Friend WithEvents tsmiFortbildungJedermann As ToolStripMenuItem
    Friend WithEvents tsmiFdbAnonymisieren As ToolStripMenuItem
    Friend WithEvents Timer1 As Timer
    Friend WithEvents tsmiBenutzerAnzeige As ToolStripMenuItem
    Friend WithEvents tsmiWasIstNeu As ToolStripMenuItem
    Friend WithEvents tsmiELearn As ToolStripMenuItem
    Friend WithEvents tsmiTrainGeruest As ToolStripMenuItem
    Friend WithEvents tsmiAbsturzpraevention As ToolStripMenuItem
    Friend WithEvents tsmiBasisStaub As ToolStripMenuItem
    Friend WithEvents tssrAlteSiGe As ToolStripSeparator
    Friend WithEvents cbxCenterFrm As CheckBox
    Friend WithEvents lblGScale As Label
    Friend WithEvents TestFirmendatenbankToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmiTestdatenbankLaden As ToolStripMenuItem
    Friend WithEvents tsmiTestdatenbankZurücksetzen As ToolStripMenuItem
    Friend WithEvents tsmiGefBu As ToolStripMenuItem
    Friend WithEvents tsmiGefBuWk As ToolStripMenuItem
    Friend WithEvents btnFont As Button
    Friend WithEvents lblFntWdt As Label
    Friend WithEvents lblFntHgt As Label
    Friend WithEvents tsmiSqlFdbLoeschen As ToolStripMenuItem
    Friend WithEvents pnlGefBu1_1 As Panel
    Friend WithEvents lblFStruk As Label
    Friend WithEvents Label9 As Label
    ''' <summary>
    ''' Each status button is its own field; the digits 2 to 6 in the names group them, but the
    ''' declarations themselves share nothing, so code that handles a whole group must list every
    ''' member of it.
    ''' </summary>
    Friend WithEvents btnStatNix2 As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents btnStatQuest2 As Button
    Friend WithEvents btnStatExcl2 As Button
    Friend WithEvents btnStatOK2 As Button
    Friend WithEvents btnStatNix3 As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents btnStatQuest3 As Button
    Friend WithEvents btnStatExcl3 As Button
    Friend WithEvents btnStatOK3 As Button
    Friend WithEvents btnStatNix4 As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents btnStatQuest4 As Button
    Friend WithEvents btnStatExcl4 As Button
    Friend WithEvents btnStatOK4 As Button
    Friend WithEvents btnStatNix5 As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents btnStatQuest5 As Button
    Friend WithEvents btnStatExcl5 As Button
    Friend WithEvents btnStatOK5 As Button
    Friend WithEvents btnStatNix6 As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents btnStatQuest6 As Button
    Friend WithEvents btnStatExcl6 As Button
    Friend WithEvents btnStatOK6 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents btnStatNull6 As Button
    Friend WithEvents tsmiPSAPruefung As ToolStripMenuItem
    Friend WithEvents TabPSA As TabPage
    Friend WithEvents tlpPSA As TableLayoutPanel
    Friend WithEvents pnlPSAPrgOben As Panel
    Friend WithEvents pnlPSAPrgUnten As Panel
    Friend WithEvents grpPSAPrg As GroupBox
    Friend WithEvents Label19 As Label
    Friend WithEvents labPSA As Label
    Friend WithEvents btnPsaPrg As Button
    ''' <summary>
    ''' SelectedIndexChanged on a TabControl fires when code sets SelectedIndex or SelectedTab as
    ''' well as on user clicks, so handlers run during programmatic tab switches too.
    ''' </summary>
    Friend WithEvents TabControlGefBu As TabControl
    Friend WithEvents tabGefBu As TabPage
    Friend WithEvents tabBA As TabPage
    Friend WithEvents tblPnlBA As TableLayoutPanel
    Friend WithEvents pnlBA2 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents pnlBA1_1 As Panel
    Friend WithEvents lblBA As Label
    ''' <summary>
    ''' Both status-button controls use the project type jvStatusBtns; as separate WithEvents
    ''' fields, each can have its own Handles-bound handlers.
    ''' </summary>
    Friend WithEvents JvStatusBtns2 As jvStatusBtns
    Friend WithEvents JvStatusBtns1 As jvStatusBtns
    ''' <summary>
    ''' Value must lie between MinDate and MaxDate; assigning a date outside that range raises
    ''' ArgumentOutOfRangeException instead of clamping it.
    ''' </summary>
    Friend WithEvents dtpAppAge As DateTimePicker
    Friend WithEvents tsmiAms1 As ToolStripMenuItem
    Friend WithEvents Timer2 As Timer
    Friend WithEvents tsmiGefBuBa As ToolStripMenuItem
    Friend WithEvents Timer3 As Timer

    '------------------------------------------------------------------
    '    Variablen und Konstanten
    '------------------------------------------------------------------
    Public iHoleDaten As Integer

    ''' <summary>
    ''' A Bitmap holds unmanaged GDI+ memory; if this reference is replaced without disposing the
    ''' old bitmap, that memory is held until finalization.
    ''' </summary>
    Dim _bitmap As Bitmap

    ''' <summary>
    ''' Int16 holds only -32768 to 32767; under Option Strict, storing an Integer here needs an
    ''' explicit CShort, which throws OverflowException for any value outside that range, for
    ''' example 40000.
    ''' </summary>
    Dim _shortValue1 As Int16
    Dim _shortValue2 As Int16

    ''' <summary>
    ''' Private Boolean fields start as False. Dim at class level declares a Private field too, so
    ''' the Dim fields below are just as hidden from other classes as these.
    ''' </summary>
    Private _flagOne As Boolean
    ''' <summary>
    ''' Point and Size are structures, so assignment copies the value rather than sharing it; until
    ''' assigned, they equal (0, 0) and Size.Empty.
    ''' </summary>
    Private _location As Point
    Private _size As Size

    Private _flagTwo As Boolean

    Private _flagThree As Boolean
    Private _dataTable As System.Data.DataTable
    ''' <summary>
    ''' List fields start as Nothing; calling Add or Count on one before it is created with New
    ''' throws NullReferenceException.
    ''' </summary>
    Dim _intList As List(Of Integer)
    ''' <summary>
    ''' An Icon wraps an unmanaged handle, and replacing this reference leaves the old handle alive
    ''' until it is disposed or finalized.
    ''' </summary>
    Dim _icon As Icon
    Dim _selectedTabKey As String
    Dim _previousTabKey As String
    Dim _activeMode As Integer
    Private _intTwo As Integer

    Private _flagFour As Boolean
    Private _flagFive As Boolean

    Private _intThree As Integer
    Private _filterText As String

    Private _gridAccessLevel As Integer
    Private _intFive As Integer
    ''' <summary>
    ''' Public, so any code holding a reference to the form can read or overwrite this value without
    ''' going through the form's own logic.
    ''' </summary>
    Public Baumrecht As Integer

    ''' <summary>
    ''' These id lists follow the same rule as _intList: each is Nothing until created, and each is
    ''' a separate list, so filling one leaves the others unchanged.
    ''' </summary>
    Dim _employeeIds As List(Of Integer)
    Dim _hiddenIds As List(Of Integer)
    Dim _intListThree As List(Of Integer)
    Dim _amvIds As List(Of Integer)
    Dim _alternateIds As List(Of Integer)
    Dim SelectedObjectIds As List(Of Integer)
    Dim SelectedPsaIds As List(Of Integer)

    ''' <summary>
    ''' Until assigned, each Color field equals Color.Empty; setting a control's BackColor to
    ''' Color.Empty makes the control fall back to its parent's background.
    ''' </summary>
    Dim Level3BackColor As Color
    Dim Level2BackColor As Color
    Dim Level1BackColor As Color
    Dim Level3SelectionColor As Color
    Dim Level2SelectionColor As Color
    Dim Level1SelectionColor As Color

    Dim _depthLevel As Integer
    Dim _flagSix As Boolean
    Dim SuppressNodeSelect As Boolean

    Dim _dragActive As Boolean
    ''' <summary>
    ''' These public lists hold references to TreeNode objects, so a node stays referenced here even
    ''' after it is removed from its tree, with its TreeView property then returning Nothing.
    ''' </summary>
    Public LISelKnoten As List(Of TreeNode)
    Public LiselohneKinder As List(Of TreeNode)

    Dim CtrlKeyDown As Boolean
    Dim ColumnHeadersRotated As Boolean

    ''' <summary>
    ''' Public, so code outside the form can set this flag, and the form sees the change on its next
    ''' read.
    ''' </summary>
    Public dontHandle As Boolean

    Dim _defaultTabIndex As Integer

    Dim _flagEleven As Boolean
    Dim _flagTwelve As Boolean
    Dim _lastPath As String
    Dim _pendingText As String
    Dim _stringSix As String

    Dim _flagThirteen As Boolean
    Dim _columnsFrozen As Boolean
    Dim _intEight As Integer
    Dim IsEditingDisabled As Boolean

    ''' <summary>
    ''' A DateTime field starts at DateTime.MinValue, so an unassigned value compares as earlier
    ''' than any real date.
    ''' </summary>
    Dim _dateTime As DateTime

    Dim _flagSixteen As Boolean
    ''' <summary>
    ''' Holds a node reference across events; if that node is removed from the tree, the field stays
    ''' non-Nothing while the node's TreeView becomes Nothing.
    ''' </summary>
    Dim _lastClickedNode As TreeNode
    Dim ExpandRequested As Boolean

    Dim _clickPending As Boolean

    ''' <summary>
    ''' The stored RowIndex and ColumnIndex are positions at the moment of the event, with -1
    ''' meaning a header; sorting, inserting or deleting rows afterwards can make them point at a
    ''' different row.
    ''' </summary>
    Dim _cellEventArgs As DataGridViewCellEventArgs
    ''' <summary>
    ''' Typed as Object, so under Option Strict any use needs an explicit conversion, and DirectCast
    ''' or CType to the wrong type throws InvalidCastException.
    ''' </summary>
    Dim _objectOne As Object

    ''' <summary>
    ''' Starts as Rectangle.Empty, whose Contains returns False for every point because its width is
    ''' 0. For example, Contains(0, 0) tests 0 &lt; 0 + 0, which fails, so an unset drag box never
    ''' reports the mouse inside it.
    ''' </summary>
    Public dragBoxFromMouseDown As Rectangle
    ''' <summary>
    ''' Both row indices start at 0, which is itself a valid first row, so 0 cannot mean "no row"; a
    ''' DataGridView hit test reports -1 for positions that are not on a row.
    ''' </summary>
    Public rowIndexFromMouseDown As Integer
    Public rowIndexOfItemUnderMouseToDrop As Integer
    Public bNichtanzeigen As Boolean
    ''' <summary>
    ''' Shared, so there is one value for the whole application, common to every frmMain instance,
    ''' and the last form to write it wins.
    ''' </summary>
    Public Shared lastLeftMouseDownArgs As MouseEventArgs

    Dim _flagNineteen As Boolean
    Private ShiftKeyDown As Boolean
    ''' <summary>
    ''' Enum fields start at the value 0 of their enum, which is whichever member is declared with
    ''' 0, or an unnamed 0 if none is.
    ''' </summary>
    Public GridViewType As enumGridViewType
    Public GridViewTypeFilter As enumGridViewTypeFilter

    ''' <summary>
    ''' The array is Nothing until assigned, so Length or UBound on it before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Dim _stringArray() As String

    Dim _colorSeven As Color

    Dim SuppressDetailUpdate As Boolean
    Dim _objectTwo As Object
    Dim _flagTwentyTwo As Boolean

    Public objAction As objActionEnum
    ''' <summary>
    ''' Ids are held as String, so comparing them with a numeric id needs an explicit conversion
    ''' under Option Strict, and an unassigned id is Nothing.
    ''' </summary>
    Public objID As String
    Public objTyp As Integer

    Public drag_objID As String
    Public drag_ParentID As String

    Public selectedObjID As String

    Public DetailViewIsActive As Boolean

    Private SkipNodeHandling As Boolean

    ''' <summary>
    ''' These lists hold several ids at once, unlike the single drag_objID and drag_ParentID above;
    ''' they start as Nothing like every list field here.
    ''' </summary>
    Public listdrag_objID As List(Of String)
    Public listdrag_ParentID As List(Of String)

    ''' <summary>
    ''' A Public enum field, so the mode can be read or changed from outside the form; until
    ''' assigned, it holds the zero value of enumEditMode.
    ''' </summary>
    Public EditMode As enumEditMode
    Public EditMode_String As String
    Public EditMode_objID As String
    Public EditMode_ParentID As String

    ''' <summary>
    ''' The only Private clAktionsStruktur field; the public ones below are reassignable by any code
    ''' holding the form, and all of them start as Nothing.
    ''' </summary>
    Dim _actionStructure As clAktionsStruktur
    Public MitarbeiterAktionsstruktur As clAktionsStruktur
    Public NachunternehmerAktionsstruktur As clAktionsStruktur
    Public ArbeitsmittelAktionsstruktur As clAktionsStruktur
    Public PsaAktionsstruktur As clAktionsStruktur
    Public GefahrstoffAktionsstruktur As clAktionsStruktur
    Public SchulungAktionsstruktur As clAktionsStruktur
    Public UnterweisungAktionsstruktur As clAktionsStruktur
    Public UnfallAktionsstruktur As clAktionsStruktur
    Public GefahrAktionsstruktur As clAktionsStruktur
    Public SGPDirektAktionsstruktur As clAktionsStruktur
    Public SGPClassicAktionsstruktur As clAktionsStruktur
    Public SGPClassic20Aktionsstruktur As clAktionsStruktur
    Public SGPALterAktionsstruktur As clAktionsStruktur
    Public UnterlageAktionsstruktur As clAktionsStruktur

    Public DokumenteStruktur As clAktionsStruktur

    Public Aushangstruktur As clAktionsStruktur

    Public Vorankstruktur As clAktionsStruktur

    ''' <summary>
    ''' Keeps a TreeNode reference between drag events; removing that node from the tree does not
    ''' clear this field.
    ''' </summary>
    Dim _dropHighlightNode As TreeNode
    Dim _colorEight As Color

    Dim _flagTwentyFour As Boolean

    Dim _searchText As String
    Dim _stringEight As String

    Dim _intNine As Integer
    ''' <summary>
    ''' Like every String field here, this starts as Nothing, so calling a method such as Trim on it
    ''' before assignment throws NullReferenceException.
    ''' </summary>
    Dim _stringNine As String

End Class
