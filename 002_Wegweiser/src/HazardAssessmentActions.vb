' Reacts to events raised by the frmGefährdungsfenster instance in ActiveAssessmentForm by opening
' the matching modal dialogs, and carries out a one-time merge of assignment data between
' AppGlobals.FDB and AppGlobals.SecondaryConnection. SynchronizeDatabase first backs the database
' up and fills missing herkunft values through HerkunftFelderSetzen. It then repoints each
' assignment row to the module that matches its person, group and herkunft, and moves the related
' access rows. Next it calls ZuordnungenAbgleichen, which repeats the mapping, collapses duplicate
' keys through DoppelteZeilenZusammenfuehren and rewrites the table through ZeilenEinfuegen. Each
' step appends to a text protocol whose header holds a placeholder line that ProtokollAbschliessen
' later replaces with the list of touched modules. The Upgrade methods keep status numbers in the
' first row of one settings table, and those numbers decide whether the merge still has to run.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports lorreVel
Imports ResourceStrings

#End Region

Module HazardAssessmentActions


#Region "Global Variablen Deklarationen"

    ''' <summary>
    ''' Set to True only after SynchronizeDatabase has finished both passes. SynchronizeDatabase
    ''' checks it first, so later calls in the same session return True at once without another
    ''' backup or merge.
    ''' </summary>
    Public SyncCompleted As Boolean
    ''' <summary>
    ''' Declared WithEvents, so assigning a window here hooks up every Handles method in this module
    ''' to that window, and assigning another window moves the handlers to it. The close handler
    ''' also reads its flags from the window currently held here.
    ''' </summary>
    Public WithEvents ActiveAssessmentForm As Gefährdungsbeurteilungen.frmGefährdungsfenster
    ''' <summary>
    ''' When True, SynchronizeDatabase calls SonderhinweisAnzeigen after a successful merge; with
    ''' the default False no extra message appears.
    ''' </summary>
    Public ShowSummaryOnFinish As Boolean = False

#End Region


#Region "Ereignisse Gefährdungsfenster"

    ''' <summary>
    ''' Sets AppGlobals.ActiveTab for the length of the dialog, because newMitarbeiter_fromGefBu
    ''' picks the form to open from that global alone, and then restores the tab the user had.
    ''' </summary>
    Private Sub OnGefBUFensterMitarbeiterBearbeiten() Handles ActiveAssessmentForm.MitarbeiterBearbeiten
        Dim vorherigerTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
        AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Mitarbeiter
        newMitarbeiter_fromGefBu()
        AppGlobals.ActiveTab = vorherigerTab
    End Sub

    ''' <summary>
    ''' Same pattern as the employee handler, but the tab is set to Nachunternehmer so the shared
    ''' helper opens frmNachunternehmer instead.
    ''' </summary>
    Private Sub OnGefBUFensterNachunternehmerBearbeiten() Handles ActiveAssessmentForm.NachunternehmerBearbeiten
        Dim vorherigerTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
        AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Nachunternehmer
        newMitarbeiter_fromGefBu()
        AppGlobals.ActiveTab = vorherigerTab
    End Sub

    ''' <summary>
    ''' Opens an empty record form in "new" mode: ObjID is Nothing, ObjAction is 1, and bVonGefBu
    ''' marks the call as coming from the assessment window. The dialog is modal, so the assessment
    ''' window waits until it closes.
    ''' </summary>
    Private Sub newMitarbeiter_fromGefBu()

        Dim obj As Object = Nothing

        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                obj = New frmMitarbeiter_II
                Dim ma As frmMitarbeiter_II = CType(obj, frmMitarbeiter_II)
                Dim MaID As String = Nothing
                ma.ObjID = MaID
                CType(obj, frmMitarbeiter_II).ObjAction = 1
                CType(obj, frmMitarbeiter_II).bVonGefBu = True

            Case AppGlobals.SelectedTabNames.Nachunternehmer
                obj = New frmNachunternehmer
                CType(obj, frmNachunternehmer).ObjID = Nothing
                CType(obj, frmNachunternehmer).ObjAction = 1
                CType(obj, frmNachunternehmer).bVonGefBu = True

        End Select

        ' Reached with obj still Nothing when ActiveTab is neither Mitarbeiter nor
        ' Nachunternehmer, so no dialog opens in that case.
        If obj Is Nothing Then Exit Sub

        Dim result As DialogResult
        result = CType(obj, Form).ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs when the assessment window closes. It copies the window's four measure flags into
    ''' AppGlobals.TableNames, so the next window opens with the same grid settings, and then frees
    ''' the record lock the window held.
    ''' </summary>
    Private Sub OngefBUFensterWirdGeschlossen(ByVal sperrNr As Integer) Handles ActiveAssessmentForm.WirdGeschlossen
        AppGlobals.TableNames.IsGridEditable = ActiveAssessmentForm.MassLoe
        AppGlobals.TableNames.IsSortEnabled = ActiveAssessmentForm.MassSpeichern
        AppGlobals.TableNames.IsFilterEnabled = ActiveAssessmentForm.MassBearbeiten
        AppGlobals.TableNames.ShowOldMeasures = ActiveAssessmentForm.showOldMass
        ' sperrNr is the lock number the window reports while closing, so the lock taken when it
        ' was opened is released before the main form refreshes.
        DatabaseMaintenance.ReleaseLock(sperrNr)
        My.Forms.frmMain.FormUpdate(True, False)
    End Sub

    ''' <summary>
    ''' The dialog receives the existing modules and the current module-to-unit dictionary. Because
    ''' dic_Mod_Oe is ByRef, the handler hands the dialog's DicNeu back to the raising window. Any
    ''' exception goes to jvErr, and the caller keeps its old dictionary.
    ''' </summary>
    Public Sub EditModuleSelection(ByVal bestehendeModule As List(Of String), ByRef dic_Mod_Oe As Dictionary(Of String, String), hauptname As String) Handles ActiveAssessmentForm.Modulauswahl
        Try
            Dim vorherigerTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
            AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.MAundFunktion

            Dim dlg As New frmMAFunktionzuOE(0, hauptname, 2)
            dlg.LiBestehendeModule = bestehendeModule
            dlg.DicNeu = dic_Mod_Oe
            dlg.ShowDialog()
            ' Assigning to the ByRef parameter replaces the caller's dictionary object, so edits
            ' the dialog made to a new DicNeu instance reach the window as well.
            dic_Mod_Oe = dlg.DicNeu

            AppGlobals.ActiveTab = vorherigerTab

        Catch clex As Exception
            Call clsJvErr.jvErr(clex, True, "", "", False, LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Opens the walk-through dialog for one record only after a lock attempt. The dialog's
    ''' permission level depends on the lock result.
    ''' </summary>
    Public Sub OpenBeginProcessSelection(ByVal BegehungID As Integer, ByVal FensterOeffnen As Boolean, ByVal hauptname As String) Handles ActiveAssessmentForm.BegehungBearbeiten
        Dim frm As New BeginProcessForm
        frm.HauptNr = BegehungID
        frm.Begartpara = 1
        frm.Hauptname = hauptname

        Dim prmst As Integer = AppGlobals.GetAccessRight(LookupString(81815))
        ' TryAcquireLock returns 2, 1 or another value. On 2 no dialog opens. On 1 the dialog gets
        ' permission level 1. Any other value passes the user's own right (prmst) through
        ' unchanged.
        Dim result As Integer = DatabaseMaintenance.TryAcquireLock(BegehungID, prmst, True)

        If result = 2 Then
            Exit Sub
        ElseIf result = 1 Then
            frm.PermissionLevel = 1
        Else
            frm.PermissionLevel = prmst
        End If

        frm.OrgUnit = AppGlobals.CurrentUserLevel

        ' In debug mode each opening of the dialog is counted through
        ' DatabaseUpdater.IncrementEntryCount before the dialog is shown.
        If DatabaseUpdater.DebugMode Then
            DatabaseUpdater.IncrementEntryCount(LookupString(533578))
        End If

        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the print tree rooted at one element; art 1 selects Unterart 4 and any other value
    ''' selects Unterart 3.
    ''' </summary>
    Public Sub OpenPrintTree(ByVal element As String, ByVal titel As String, ByVal art As Integer) Handles ActiveAssessmentForm.gbDoksDrucken
        Try
            Dim frm As New frmDruckbaum

            frm.Wurzelart = LookupString(80238)
            ' element arrives as text. A non-numeric value makes CInt throw, the Catch reports it
            ' through jvErr, and no dialog is shown.
            frm.Element = CInt(element)
            frm.FuerTitel = titel

            If art = 1 Then
                frm.Unterart = 4
            Else
                frm.Unterart = 3
            End If

            frm.ShowDialog()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Opens the document manager for one parent record, with the caller's access right for the
    ''' same area used by OpenBeginProcessSelection.
    ''' </summary>
    Public Sub OpenDocumentManager(ExtNr As Integer, Table As String, Optional ByVal Dokutyp As String = "") Handles ActiveAssessmentForm.Dokumenteverknuepfen
        Try

            Dim frm As New frmDokuVerwaltung

            frm.Tabelle = LookupString(80238)
            frm.ExtNr = ExtNr.ToString()
            frm.PrmSt = AppGlobals.GetAccessRight(LookupString(81815))

            frm.Aufruftext = LookupString(676580) + Table + LookupString(14645)
            frm.showGrpBoxBA = True

            ' This is the same LookupString(214709) type that OpenDocumentEntry assigns when
            ' IstAbnahme is True, so documents of that type get the extra hint label and tooltip
            ' here.
            If Dokutyp = LookupString(214709) Then
                frm.lblHinweis.Text = LookupString(676550)
                frm.ToolTip1.SetToolTip(frm.lblHinweis, LookupString(676404))
            End If

            frm.DokTyp = Dokutyp

            frm.ShowDialog()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Runs when a path is dropped on the assessment window. It prepares a frmDokumente in "new"
    ''' mode with fields taken from the path and links it to ParentTable/ParentID. An empty path
    ''' does nothing. Exceptions, including a non-numeric ParentID, end in jvErr without a dialog.
    ''' </summary>
    Public Sub OpenDocumentEntry(ByVal DokuPath As String, ByVal ParentTable As String, ByVal ParentID As String, ByVal NewLinkDescription As String, ByVal IstAbnahme As Boolean, ByVal DokuArt As Integer) Handles ActiveAssessmentForm.gbEventDragDrop
        Dim erlaubteOrdner As String = Nothing
        Try
            If DokuPath.Length > 0 Then
                Dim pfadArt As Integer = DocumentTools.GetPathKind(DokuPath)
                Dim frm As New frmDokumente
                ' DocumentTools.GetPathKind returns 0 or 3 for paths this handler rejects; those
                ' return silently without any message.
                Dim ungueltig As Boolean = pfadArt = 0 Or pfadArt = 3
                If ungueltig Then Return

                ' With detailed messages on, a path whose last sub-segment does not appear in the
                ' configured list (compared case-insensitively) is refused. The allowed entries
                ' from that list are shown, one per added separator, and the method returns.
                If PrintHelpers.ShowDetailedMessages Then
                    If AppGlobals.ConfigEntries(LookupString(51874)).IndexOf(AppGlobals.GetLastSubSegment(DokuPath), StringComparison.OrdinalIgnoreCase) = -1 Then
                        Dim ordner As String() = AppGlobals.ConfigEntries(LookupString(51874)).ToString().Split(CType(LookupString(58150), Char()))
                        For Each eintrag As String In ordner
                            erlaubteOrdner = erlaubteOrdner & LookupString(217063) & eintrag
                        Next
                        MsgBox(LookupString(217058) & erlaubteOrdner, MsgBoxStyle.Information, LookupString(217034))
                        Return
                    End If
                End If

                With frm
                    ' Kind 1 is split into title, folder and file name. The same case-insensitive
                    ' list test decides between the two label texts and BildVerwaltung. When
                    ' detailed messages are on, only paths that passed that test get here, so this
                    ' branch always takes the BildVerwaltung = True side.
                    If pfadArt = 1 Then
                        If AppGlobals.ConfigEntries(LookupString(51874)).IndexOf(AppGlobals.GetLastSubSegment(DokuPath), StringComparison.OrdinalIgnoreCase) = -1 Then
                            .BildVerwaltung = False
                            .docTypeLabel.Text = LookupString(228729)
                        Else
                            .BildVerwaltung = True
                            .docTypeLabel.Text = LookupString(102165)
                        End If
                        .titleTextBox.Text = AppGlobals.DropLastSubSegment(DokuPath)
                        .FolderTextBox.Text = AppGlobals.DropLastSegment(DokuPath) & LookupString(22235)
                        .FileNameTextBox.Text = AppGlobals.DropLastSubSegment(DokuPath) & LookupString(22237) & AppGlobals.GetLastSubSegment(DokuPath)
                    Else
                        ' Every other accepted kind uses the whole path as both title and folder,
                        ' with a fixed file-name text.
                        .FileNameTextBox.Text = LookupString(52133)
                        .docTypeLabel.Text = LookupString(52106)
                        .titleTextBox.Text = DokuPath
                        .FolderTextBox.Text = DokuPath
                        ' The folder box must end with the separator, so it is appended only when
                        ' the path does not already end with it; a path already ending that way is
                        ' not doubled.
                        If Not DokuPath.ToString().EndsWith(LookupString(22235)) Then
                            .FolderTextBox.Text += LookupString(22235)
                        End If
                        .BildVerwaltung = False
                    End If
                    .HostBox.Text = System.Net.Dns.GetHostName()
                    .frmDkmntDtChgd = True
                    .bOpndByDD = True
                    ' ObjAction 1 with ObjID Nothing opens the form for a new record; ExtNr and
                    ' Tabelle tie that record to the parent passed by the window.
                    .ObjAction = 1
                    .ObjID = Nothing
                    .Tabelle = ParentTable
                    .ExtNr = CInt(ParentID)
                    ' Applied last, so for acceptance documents it overrides the DokTyp,
                    ' BildVerwaltung and label set by either path branch above.
                    If IstAbnahme Then
                        .DokTyp = LookupString(214709)
                        .BildVerwaltung = False
                        .docTypeLabel.Text = LookupString(50451)
                    End If
                    .ShowDialog()
                End With
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub


#End Region

#Region "Verknüpfung in DatenPath"

    ''' <summary>
    ''' Splits path at the separator and wraps each piece in the same prefix and suffix, joining the
    ''' pieces with a third text and putting a fixed lead text in front. A path with two pieces
    ''' gives two wrapped parts and one joiner. On any exception the result stays the empty string
    ''' set before the Try.
    ''' </summary>
    Private Function VerknüpfungText(ByVal path As String) As String
        VerknüpfungText = ""
        Try

            Dim strVerknById() As String = Split(path, LookupString(22235))
            Dim VerknID As String = ""
            Dim trenner As String = ""
            For Each id As String In strVerknById
                VerknID = VerknID & trenner & LookupString(29327) & id & LookupString(29612)
                trenner = LookupString(59723)
            Next
            VerknüpfungText = LookupString(676468) & VerknID

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Function
#End Region

#Region "Datenbankabfrage"

    ''' <summary>
    ''' True when the query returns at least one row. A thrown exception is swallowed and the
    ''' function falls through to the Boolean default False, so SynchronizeDatabase treats a failed
    ''' query as having nothing to merge.
    ''' </summary>
    Public Function HasDatabaseRows() As Boolean
        Try

            Dim cdNeuAnlInstallierung As New DBDaten(AppGlobals.FDB)

            cdNeuAnlInstallierung.HoleDaten(LookupString(618176), True, False)

            If cdNeuAnlInstallierung.AnzahlZeilen > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

        End Try

    End Function

#End Region


#Region "Datenbanken zusammenführen"

    ''' <summary>
    ''' Runs the whole merge and returns True when it finished or had nothing to do. It returns
    ''' False when the backup, HerkunftFelderSetzen or ZuordnungenAbgleichen fails; an exception
    ''' also gives False because erfolg is still False then. The progress form is closed in Finally
    ''' on every path.
    ''' </summary>
    Public Function SynchronizeDatabase() As Boolean
        Dim ergebnis As Boolean
        Dim erfolg As Boolean = False
        Dim zaehler As Integer = 0

        Try
            ' Both early exits return True without a backup, so callers such as
            ' CompleteUpgradeCheck count them as success and advance their status.
            If SyncCompleted Then
                Return True
            End If

            If Not HasDatabaseRows() Then
                Return True
            End If

            Dim sqlQuelle As String = ""
            Dim sqlZiel As String = ""
            Dim personNr As Integer = 0
            Dim modulNr As Integer = 0
            Dim fehlendeZeilen As New List(Of RowReference)
            Dim schritt As Integer = 0
            Dim anzahlEntfernt As Integer = 0
            Dim betroffeneModule As New List(Of String)
            Dim sicherungsDatei As String

            ' For the file database (DBType equal to LookupString(36317)) the database file itself
            ' is copied. The backup name is the file name with one text replaced, followed by the
            ' current date and time with their separators removed.
            If String.Equals(AppGlobals.FDB.DBType.ToUpper(), LookupString(36317)) Then
                Dim dbDatei As New FileInfo(AppGlobals.FDB.Verbindung.DataSource)
                ' The connection is closed before File.Copy and reopened after it; every later
                ' query in this method goes through AppGlobals.FDB again.
                AppGlobals.FDB.Trennen()
                Dim sicherungsOrdner As New DirectoryInfo(DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(2) & LookupString(676456))
                If Not sicherungsOrdner.Exists Then sicherungsOrdner.Create()
                Dim dateiName As String = dbDatei.Name
                dateiName = dateiName.Replace(LookupString(270590), LookupString(676441))
                sicherungsDatei = sicherungsOrdner.ToString() & LookupString(676421) & dateiName & LookupString(34798) & Now.Date.ToShortDateString().Replace(LookupString(22237), "") & LookupString(34798) & Now.ToShortTimeString().Replace(LookupString(44738), "")
                ' The one-second sleep and DoEvents sit between the copy and the reconnect. On a
                ' failed copy the connection is restored first, so the application is not left
                ' disconnected, and then the error and a message are shown.
                Try
                    File.Copy(dbDatei.FullName, sicherungsDatei)
                    System.Threading.Thread.Sleep(1000)
                    Application.DoEvents()
                Catch ex As Exception
                    ' The file database is reconnected before this return.
                    If Not AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Verbinden(dbDatei.FullName, LookupString(177854), False, True, False)
                    Dim fehler As New Exception(ex.Message & LookupString(676428))
                    clsJvErr.jvErr(fehler, True, "", "", True, LookupString(29313))
                    MsgBox(LookupString(676795) & dbDatei.Name & LookupString(676842), MsgBoxStyle.Information, LookupString(29299))
                    Return False
                End Try
                ' If reconnecting does not succeed the merge stops with False. The backup copy
                ' made above stays in place.
                If Not AppGlobals.FDB.IstVerbunden Then
                    AppGlobals.FDB.Verbinden(dbDatei.FullName, LookupString(177854), False, True, False)
                    If Not AppGlobals.FDB.IstVerbunden Then
                        MsgBox(LookupString(676701) & dbDatei.Name & LookupString(676015), MsgBoxStyle.Information, LookupString(29299))
                        Return False
                    End If
                End If
            Else
                ' For the server database the backup goes through SQLManagZugriffe.Backupmachen
                ' into a path derived from the configured instance data path. Date and time
                ' separators are replaced here rather than removed.
                Dim dbNameSql As String = AppGlobals.FDB.Verbindung.Database
                sicherungsDatei = SQLWerte.exCfgSqlInstDataPath
                sicherungsDatei = sicherungsDatei.Replace(LookupString(676055), LookupString(676050))
                sicherungsDatei = sicherungsDatei & LookupString(676059) & dbNameSql & LookupString(34798) & Now.Date.ToShortDateString().Replace(LookupString(22237), LookupString(34798)) & LookupString(34798) & Now.ToShortTimeString().Replace(LookupString(44738), LookupString(34798))
                If Not SQLManagZugriffe.Backupmachen(dbNameSql, sicherungsDatei) Then
                    MsgBox(LookupString(676035), MsgBoxStyle.Information, LookupString(29299))
                    Return False
                End If
            End If

            Dim dbZuordnungen As New DBDaten(AppGlobals.FDB)
            Dim dbQuelle As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbZiel As New DBDaten(AppGlobals.FDB)
            Dim dbModule As New DBDaten(AppGlobals.FDB)
            Dim dbZugriffe As New DBDaten(AppGlobals.FDB)

            ' Runs after the backup and before any data is read, so every assignment row already
            ' has a herkunft value when the loop below calls Integer.Parse on that column.
            If Not HerkunftFelderSetzen() Then
                Return False
            End If

            sqlQuelle = LookupString(675881)
            sqlQuelle &= LookupString(675906)
            sqlQuelle &= LookupString(676288)
            sqlQuelle &= LookupString(676174)
            sqlQuelle &= LookupString(677574)
            sqlZiel = LookupString(677426)
            sqlZiel &= LookupString(677485)
            sqlZiel &= LookupString(677863)
            sqlZiel &= LookupString(677657)
            sqlZiel &= LookupString(569025)

            ' dbQuelle is read through SecondaryConnection and dbZiel through FDB. Rows with
            ' herkunft 0 look up their person in the first table, and all other rows look it up in
            ' the second.
            dbQuelle.HoleDaten(sqlQuelle, False, False)
            dbZiel.HoleDaten(sqlZiel, False, False)
            dbZuordnungen.HoleDaten(LookupString(677033), True, False)
            dbZugriffe.HoleDaten(LookupString(568032), False, False)
            dbModule.HoleDaten(LookupString(566634), True, False)

            ' Progress granularity depends on the assignment count. For 1,500 rows schrittweite is
            ' 10 and the bar maximum is CInt(150) = 150. For 20,000 rows it is 100, with a maximum
            ' of 200. At 1,000 rows or fewer no progress form appears.
            Dim schrittweite As Integer = 1
            If dbZuordnungen.AnzahlZeilen > 1000 Then schrittweite = 10
            If dbZuordnungen.AnzahlZeilen > 10000 Then schrittweite = 100

            Dim dbName As String
            If String.Equals(AppGlobals.FDB.DBType.ToUpper(), LookupString(36317)) Then
                dbName = AppGlobals.FDB.Verbindung.DataSource
            Else
                dbName = AppGlobals.FDB.Verbindung.Database
            End If

            ' The form is stored in DatabaseMaintenance.ProgressForm. ZuordnungenAbgleichen and
            ' DoppelteZeilenZusammenfuehren later put their own forms into the same field, and
            ' each Finally closes whatever form is held there at that moment.
            If schrittweite > 1 Then
                DatabaseMaintenance.ProgressForm = New frmProgBar(LookupString(677093) & dbName, LookupString(23764), CInt(dbZuordnungen.AnzahlZeilen / 100).ToString())
                DatabaseMaintenance.ProgressForm.ProgressBar.Maximum = CInt(dbZuordnungen.AnzahlZeilen / schrittweite)
                DatabaseMaintenance.ProgressForm.lblAktion.Text = LookupString(677096)
                DatabaseMaintenance.ProgressForm.lblStps.Text = CInt(dbZuordnungen.AnzahlZeilen / schrittweite).ToString()
                DatabaseMaintenance.ProgressForm.SlashLabel.Location = New Point(458, 0)
                DatabaseMaintenance.ProgressForm.Show()
                DatabaseMaintenance.ProgressForm.Update()
                zaehler = 1
                schritt = 1
            End If

            Dim doppelteZeilen As New List(Of String)
            ' Collects one protocol row per repointed or merged assignment, all as typed columns.
            ' They are written to the file only after the loop, sorted, by ProtokollSchreiben.
            Dim protokollTabelle As New DataTable(LookupString(676899))
            protokollTabelle.Columns.Add(LookupString(676906), Type.GetType(LookupString(16149)))
            protokollTabelle.Columns.Add(LookupString(538387), Type.GetType(LookupString(16149)))
            protokollTabelle.Columns.Add(LookupString(676884), Type.GetType(LookupString(16149)))
            protokollTabelle.Columns.Add(LookupString(57541), Type.GetType(LookupString(16149)))
            protokollTabelle.Columns.Add(LookupString(676892), Type.GetType(LookupString(16149)))
            protokollTabelle.Columns.Add(LookupString(44523), Type.GetType(LookupString(16149)))

            ' Without a resolved name, the short name is the last path segment of the data source
            ' or database name with its last four characters removed; a 12-character segment keeps
            ' its first 8. With AlreadyResolved the database name is used as is.
            Dim dbKurzname As String
            If Not DatabaseUpdater.AlreadyResolved Then
                Dim dbPfad As String
                If String.Equals(AppGlobals.FDB.DBType.ToUpper(), LookupString(36317)) Then
                    dbPfad = AppGlobals.FDB.Verbindung.DataSource
                Else
                    dbPfad = AppGlobals.FDB.Verbindung.Database
                End If
                Dim pfadTeile As String() = Split(dbPfad, LookupString(22235))
                dbKurzname = pfadTeile.Last()
                dbKurzname = dbKurzname.Substring(0, dbKurzname.Length - 4)
            Else
                dbKurzname = AppGlobals.FDB.Verbindung.Database
            End If

            ' The protocol file name ends in a timestamp down to the second. The header is
            ' appended at once, so ProtokollAbschliessen can later find the placeholder line in
            ' it.
            Dim protokollDatei As String = DatabaseUpdater.ReportFolderPath & LookupString(676867) & dbKurzname & LookupString(34798) & Year(Now).ToString() & LookupString(34798) & Month(Now).ToString() & LookupString(34798) & DateAndTime.Day(Now) & LookupString(34798) & Hour(Now) & LookupString(34798) & Minute(Now) & LookupString(34798) & Second(Now) & LookupString(166604)
            ProtokollKopfSchreiben(protokollDatei)

            Dim zugriffNr As Integer
            Dim gruppeNr As Integer
            Dim zielModulNr As Integer
            Dim modulZeile As DataRow
            Dim zielZeile As DataRow
            Dim fehlend As RowReference

            ' Walks every assignment row once. Delete only marks rows that came from the database,
            ' so they stay in the collection and the For Each can continue; their deletion stays
            ' pending in the table until Speichern after the loop.
            For Each zeile As DataRow In dbZuordnungen.Tabelle.Rows
                If schrittweite > 1 Then
                    zaehler += 1
                    If zaehler Mod schrittweite = 0 Then
                        schritt += 1
                        DatabaseMaintenance.ProgressForm.lblStp.Text = schritt.ToString()
                        DatabaseMaintenance.ProgressForm.ProgressBar.Value += 1
                        DatabaseMaintenance.ProgressForm.Update()
                    End If
                End If

                modulNr = Integer.Parse(zeile(LookupString(227947)).ToString())

                Dim personZeilen As DataRow()
                ' herkunft 0 means the person is searched in the secondary source data and any
                ' other value in the main database, both by this row's LookupString(228963) value.
                If Integer.Parse(zeile(LookupString(228004)).ToString()) = 0 Then
                    personZeilen = dbQuelle.Tabelle.Select(LookupString(676967) & zeile(LookupString(228963)).ToString())
                Else
                    Dim zeilenNr As Integer = CInt(zeile(0).ToString())
                    personZeilen = dbZiel.Tabelle.Select(LookupString(676967) & zeile(LookupString(228963)).ToString())
                End If
                ' A row whose person cannot be found is remembered as a RowReference and marked
                ' deleted. Nothing else is done for it in this pass.
                If personZeilen.Count() = 0 Then
                    fehlend = New RowReference
                    fehlend.RowId = CInt(zeile(LookupString(166312)))
                    fehlend.ModID = CInt(zeile(LookupString(227947)))
                    fehlend.SoderA = CInt(zeile(LookupString(228004)))
                    fehlendeZeilen.Add(fehlend)
                    zeile.Delete()
                    anzahlEntfernt += 1
                    Continue For
                End If
                personNr = Integer.Parse(personZeilen(0)(LookupString(10198)).ToString())
                zugriffNr = Integer.Parse(personZeilen(0)(LookupString(676972)).ToString())

                ' Select(...)(0) throws when no module row or no target row exists. The Catch
                ' treats that the same as a missing person: the row is recorded and deleted.
                Try
                    modulZeile = dbModule.Tabelle.Select(LookupString(676947) & modulNr.ToString())(0)
                    gruppeNr = Integer.Parse(modulZeile(LookupString(566602)).ToString())
                    zielZeile = dbModule.Tabelle.Select(LookupString(676959) & gruppeNr.ToString() & LookupString(676930) & personNr.ToString() & LookupString(568948) & Integer.Parse(zeile(LookupString(228004)).ToString()))(0)
                Catch ex As Exception
                    fehlend = New RowReference
                    fehlend.RowId = CInt(zeile(LookupString(166312)))
                    fehlend.ModID = CInt(zeile(LookupString(227947)))
                    fehlend.SoderA = CInt(zeile(LookupString(228004)))
                    fehlendeZeilen.Add(fehlend)
                    zeile.Delete()
                    anzahlEntfernt += 1
                    Continue For
                End Try

                zielModulNr = Integer.Parse(zielZeile(LookupString(227)).ToString())

                ' The target row is the module in the same group that belongs to this person and
                ' herkunft. When its number differs from the current module, the assignment has to
                ' move.
                If Not modulNr = zielModulNr Then
                    Dim gleicheZeilen As DataRow() = dbZuordnungen.Tabelle.Select(LookupString(166309) & zeile(LookupString(166312)).ToString() & LookupString(166302) & zielModulNr.ToString())
                    ' Exactly one existing row for this id on the target module means the move
                    ' would create a duplicate. The current row is logged and deleted instead of
                    ' repointed, and its access row is moved or merged below.
                    If gleicheZeilen.Count() = 1 Then
                        Dim spalte As Integer = 0
                        Dim zeilenText As String = ""
                        For Each wert As Object In zeile.ItemArray
                            zeilenText = zeilenText & zeile(spalte).ToString() & LookupString(10201)
                            spalte += 1
                        Next
                        doppelteZeilen.Add(zeilenText)
                        ProtokollEintragHinzufuegen(gleicheZeilen(0), zeile, protokollDatei, betroffeneModule, "", protokollTabelle)
                        zeile.Delete()
                        ' With exactly one old access row, the target module's access row is
                        ' flagged when it exists and the old one is deleted. When none exists, the
                        ' old row itself is flagged and repointed to zielModulNr. A row already
                        ' marked deleted by an earlier iteration is skipped.
                        Dim alteZugriffe As DataRow() = dbZugriffe.Tabelle.Select(LookupString(677300) & zugriffNr & LookupString(226618) & modulNr)
                        If alteZugriffe.Count() = 1 Then
                            Dim neueZugriffe As DataRow() = dbZugriffe.Tabelle.Select(LookupString(677300) & zugriffNr & LookupString(226618) & zielModulNr)
                            If neueZugriffe.Count() = 1 Then
                                dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(neueZugriffe(0)))(LookupString(567836)) = 1
                                If Not dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(alteZugriffe(0))).RowState = DataRowState.Deleted Then
                                    dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(alteZugriffe(0))).Delete()
                                End If
                            Else
                                If Not dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(alteZugriffe(0))).RowState = DataRowState.Deleted Then
                                    dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(alteZugriffe(0)))(LookupString(567836)) = 1
                                    dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(alteZugriffe(0)))(LookupString(227947)) = zielModulNr
                                End If
                            End If
                        End If
                    Else
                        ' No clash on the target, so the row is repointed and logged with
                        ' zielModul filled; ProtokollEintragHinzufuegen then takes its repoint
                        ' branch with bestehendeZeile Nothing.
                        zeile(LookupString(166286)) = zielModulNr.ToString()
                        ProtokollEintragHinzufuegen(Nothing, zeile, protokollDatei, betroffeneModule, zielModulNr.ToString(), protokollTabelle)
                        ' Flags the single old access row when there is one. When there is none
                        ' and the target module has none either, a new flagged access row is added
                        ' for zugriffNr on zielModulNr, with herkunft copied from the assignment.
                        Dim zugriffe As DataRow() = dbZugriffe.Tabelle.Select(LookupString(677300) & zugriffNr & LookupString(226618) & modulNr)
                        If zugriffe.Count() = 1 Then dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(zugriffe(0)))(LookupString(567836)) = 1
                        If zugriffe.Count() = 0 Then
                            zugriffe = dbZugriffe.Tabelle.Select(LookupString(677300) & zugriffNr & LookupString(226618) & zielModulNr.ToString())
                            If zugriffe.Count() = 0 Then
                                Dim neuerZugriff As DataRow = dbZugriffe.Tabelle.NewRow()
                                neuerZugriff(LookupString(166312)) = zugriffNr
                                neuerZugriff(LookupString(227947)) = zielModulNr
                                neuerZugriff(LookupString(166390)) = 0
                                neuerZugriff(LookupString(567836)) = 1
                                neuerZugriff(LookupString(228004)) = zeile(LookupString(228004))
                                dbZugriffe.Tabelle.Rows.Add(neuerZugriff)
                            End If
                        End If
                    End If
                Else
                    ' Assignments already on the right module only get their single access row
                    ' flagged.
                    Dim zugriffe As DataRow() = dbZugriffe.Tabelle.Select(LookupString(677300) & zugriffNr & LookupString(226618) & modulNr)
                    If zugriffe.Count() = 1 Then dbZugriffe.Tabelle.Rows(dbZugriffe.Tabelle.Rows.IndexOf(zugriffe(0)))(LookupString(567836)) = 1
                End If
            Next

            If DatabaseMaintenance.ProgressForm IsNot Nothing Then
                If DatabaseMaintenance.ProgressForm.Visible Then DatabaseMaintenance.ProgressForm.Close()
            End If

            ' Access rows are saved before assignments. If either save throws, the Catch reports
            ' it and the method returns False with SyncCompleted still False.
            dbZugriffe.Speichern("", Nothing)
            dbZuordnungen.Speichern("", Nothing)

            Dim doppelteText As String = ""
            For i As Integer = 0 To doppelteZeilen.Count - 1
                Debug.Print(doppelteZeilen(i))
                doppelteText = doppelteText & doppelteZeilen(i) & LookupString(29612)
            Next

            ' The second pass receives anzahlFehler ByRef and gets back the number of merged
            ' duplicates plus orphaned rows. The changes saved just above remain even when this
            ' pass fails and the method returns False.
            Dim anzahlFehler As Integer = 0
            If Not ZuordnungenAbgleichen(anzahlFehler) Then
                Return False
            End If

            ' Set only here, after both passes, so a failed or interrupted run is tried again on
            ' the next call.
            SyncCompleted = True
            erfolg = True

            ' Protocol rows are written sorted, so that ProtokollSchreiben can start one block per
            ' module name.
            Dim sortierteZeilen As DataRow() = protokollTabelle.Select("", LookupString(677287))
            ProtokollSchreiben(sortierteZeilen, protokollDatei)

            If ShowSummaryOnFinish Then SonderhinweisAnzeigen()

            ' The protocol is finished and offered to the user when anything was logged or the
            ' second pass counted rows. When nothing happened, both the protocol file and the
            ' backup are deleted; for the server type the backup path first gets a suffix
            ' appended.
            If protokollTabelle.Rows.Count > 0 Or anzahlFehler > 0 Then
                ProtokollAbschliessen(protokollDatei, betroffeneModule, True)
            Else
                File.Delete(protokollDatei)
                If AppGlobals.FDB.DBType.ToUpper() = LookupString(33196) Then sicherungsDatei &= LookupString(677250)
                File.Delete(sicherungsDatei)
            End If

            ergebnis = erfolg

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ergebnis = erfolg
        Finally
            If DatabaseMaintenance.ProgressForm IsNot Nothing Then
                If DatabaseMaintenance.ProgressForm.Visible Then DatabaseMaintenance.ProgressForm.Close()
            End If
        End Try

        Return ergebnis

    End Function

    ''' <summary>
    ''' Shows the closing hint unless the current connection is one of the special ones: file
    ''' databases are checked by connection name and server databases by user-database name.
    ''' </summary>
    Private Sub SonderhinweisAnzeigen()
        Dim anzeigen As Boolean = True
        Dim istDateiDB As Boolean = AppGlobals.FDB.DBType.ToUpper() = LookupString(36317)
        If istDateiDB Then
            If IstSonderVerbindung() Then anzeigen = False
        Else
            If IstSonderAnwenderDB() Then anzeigen = False
        End If
        If Not anzeigen Then Return
        Dim hinweis As String = LookupString(677261)
        MsgBox(hinweis, MsgBoxStyle.Information, LookupString(29299))
    End Sub

    ''' <summary>
    ''' Second pass over the assignments. Rows are repointed to the module found from person, group
    ''' and herkunft, unresolved rows are deleted, and duplicate keys are collapsed. The table
    ''' contents are then replaced with the merged result. Returns True only when every step
    ''' succeeded.
    ''' </summary>
    Private Function ZuordnungenAbgleichen(ByRef anzahl As Integer) As Boolean
        Dim zaehler As Integer
        Dim schritt As Integer
        Dim erfolg As Boolean
        Dim sqlExtern As String
        Dim sqlIntern As String
        Dim dbPersonenExtern As New DBDaten(AppGlobals.SecondaryConnection)
        Dim dbPersonen As New DBDaten(AppGlobals.FDB)
        Dim dbZuordnungen As New DBDaten(AppGlobals.FDB)
        Dim dbModule As New DBDaten(AppGlobals.FDB)
        Dim personNr As Integer
        Dim modulNr As Integer
        Dim gruppeNr As Integer
        Dim zielModulNr As Integer
        Dim modulZeile As DataRow
        Dim zielZeile As DataRow
        Dim dbReserve1 As New DBDaten(AppGlobals.FDB)
        Dim dbReserve2 As New DBDaten(AppGlobals.FDB)
        Dim schrittweite As Integer
        Dim anzahlFehler As Integer
        Dim fehlende As New List(Of RowReference)

        erfolg = False

        Try
            sqlExtern = LookupString(679928)
            dbPersonenExtern.HoleDaten(sqlExtern, True, False)
            sqlIntern = LookupString(678916)
            dbPersonen.HoleDaten(sqlIntern, True, False)
            dbZuordnungen.HoleDaten(LookupString(679275), True, False)

            Dim fehlend As RowReference
            ' The primary key is kept for later and removed. Repointing the module column inside
            ' the loop could otherwise collide with another row's key of id and module before the
            ' duplicates are merged.
            Dim primaerSchluessel As DataColumn() = dbZuordnungen.Tabelle.PrimaryKey
            dbZuordnungen.Tabelle.PrimaryKey = New DataColumn() {}

            schrittweite = 1
            If dbZuordnungen.AnzahlZeilen > 1000 Then schrittweite = 10
            If dbZuordnungen.AnzahlZeilen > 10000 Then schrittweite = 100

            Dim dbName As String
            If String.Equals(AppGlobals.FDB.DBType.ToUpper(), LookupString(36317)) Then
                dbName = AppGlobals.FDB.Verbindung.DataSource
            Else
                dbName = AppGlobals.FDB.Verbindung.Database
            End If

            schrittweite = 1
            If dbZuordnungen.AnzahlZeilen > 1000 Then schrittweite = 10
            If dbZuordnungen.AnzahlZeilen > 10000 Then schrittweite = 100

            ' Uses the same thresholds as SynchronizeDatabase: more than 1,000 rows shows a bar
            ' advanced every 10 rows, and more than 10,000 every 100.
            If schrittweite > 1 Then
                DatabaseMaintenance.ProgressForm = New frmProgBar(LookupString(677093) & dbName, LookupString(23764), CInt(dbZuordnungen.AnzahlZeilen / 100).ToString())
                DatabaseMaintenance.ProgressForm.ProgressBar.Maximum = CInt(dbZuordnungen.AnzahlZeilen / schrittweite)
                DatabaseMaintenance.ProgressForm.lblAktion.Text = LookupString(672421)
                DatabaseMaintenance.ProgressForm.lblStps.Text = CInt(dbZuordnungen.AnzahlZeilen / schrittweite).ToString()
                DatabaseMaintenance.ProgressForm.SlashLabel.Location = New Point(458, 0)
                DatabaseMaintenance.ProgressForm.Show()
                DatabaseMaintenance.ProgressForm.Update()
                zaehler = 1
                schritt = 1
            End If

            anzahlFehler = 0
            dbModule.HoleDaten(LookupString(566634), True, False)

            Dim schluesselNamen As String()
            Dim zusammengefuehrt As DataTable
            Dim herkunft As Integer

            For Each zeile As DataRow In dbZuordnungen.Tabelle.Rows
                If schrittweite > 1 Then
                    zaehler += 1
                    If zaehler Mod schrittweite = 0 Then
                        schritt += 1
                        DatabaseMaintenance.ProgressForm.lblStp.Text = schritt.ToString()
                        DatabaseMaintenance.ProgressForm.ProgressBar.Value += 1
                        DatabaseMaintenance.ProgressForm.Update()
                    End If
                End If

                ' herkunft chooses between the secondary person table (0) and the main one (any
                ' other value) for the person lookup by the row's LookupString(166312) value.
                herkunft = Integer.Parse(zeile(LookupString(228004)).ToString())

                Try
                    If herkunft = 0 Then
                        Dim personZeile As DataRow = dbPersonenExtern.Tabelle.Select(LookupString(672509) & Integer.Parse(zeile(LookupString(166312)).ToString()))(0)
                        personNr = Integer.Parse(personZeile(LookupString(10198)).ToString())
                    Else
                        Dim personZeile As DataRow = dbPersonen.Tabelle.Select(LookupString(672509) & Integer.Parse(zeile(LookupString(166312)).ToString()))(0)
                        personNr = Integer.Parse(personZeile(LookupString(10198)).ToString())
                    End If
                    modulNr = Integer.Parse(zeile(LookupString(227947)).ToString())
                    modulZeile = dbModule.Tabelle.Select(LookupString(676947) & modulNr.ToString())(0)
                    gruppeNr = Integer.Parse(modulZeile(LookupString(566602)).ToString())
                    zielZeile = dbModule.Tabelle.Select(LookupString(672481) & gruppeNr.ToString() & LookupString(676930) & personNr.ToString() & LookupString(568948) & herkunft.ToString())(0)
                Catch ex As Exception
                    ' A failed lookup at any step counts as an error. The row is recorded in
                    ' fehlende and marked deleted, so DoppelteZeilenZusammenfuehren skips it and
                    ' later logs it as orphaned.
                    anzahlFehler += 1
                    fehlend = New RowReference
                    fehlend.RowId = CInt(zeile(LookupString(166312)))
                    fehlend.ModID = CInt(zeile(LookupString(227947)))
                    fehlend.SoderA = CInt(zeile(LookupString(228004)))
                    fehlende.Add(fehlend)
                    zeile.Delete()
                    Continue For
                End Try

                zielModulNr = Integer.Parse(zielZeile(LookupString(227)).ToString())

                ' Both branches replace a DBNull in the LookupString(672468) column with 0 before
                ' the rows are copied for reinsertion; only a differing module is overwritten.
                If Not modulNr = zielModulNr Then
                    If zeile(LookupString(672468)) Is DBNull.Value Then zeile(LookupString(672468)) = 0
                    zeile(LookupString(227947)) = zielModulNr
                Else
                    If zeile(LookupString(672468)) Is DBNull.Value Then zeile(LookupString(672468)) = 0
                End If
            Next

            If DatabaseMaintenance.ProgressForm IsNot Nothing Then
                If DatabaseMaintenance.ProgressForm.Visible Then DatabaseMaintenance.ProgressForm.Close()
            End If

            ' The array starts with one element, is resized to the number of saved key columns and
            ' filled with their names. For a two-column key it ends up holding both column names
            ' in key order.
            schluesselNamen = New String() {primaerSchluessel.GetLength(0).ToString()}
            Array.Resize(schluesselNamen, primaerSchluessel.GetLength(0))
            For i As Integer = 0 To primaerSchluessel.GetLength(0) - 1
                schluesselNamen(i) = primaerSchluessel(i).ColumnName
            Next

            ' AllColumns with the saved key means rows count as duplicates when their key values
            ' match. mitProtokoll False selects the cleanup protocol. anzahl comes back with the
            ' duplicate count plus the number of orphaned rows.
            zusammengefuehrt = DoppelteZeilenZusammenfuehren(dbZuordnungen, ColumnSelection.AllColumns, schluesselNamen, False, fehlende, Nothing, anzahl)
            ' DoppelteZeilenZusammenfuehren returns the input table itself only from its Catch, so
            ' identity with dbZuordnungen.Tabelle signals failure and the table is left unchanged.
            If zusammengefuehrt Is dbZuordnungen.Tabelle Then
                erfolg = False
                Return erfolg
            End If

            ' A command is run and the in-memory rows are replaced with the merged rows. The key
            ' is restored as the two columns LookupString(166312) and LookupString(227947). The
            ' merged rows are then written out row by row.
            dbZuordnungen.pfcSqlCmd(LookupString(672455), False)
            dbZuordnungen.Tabelle.Rows.Clear()
            dbZuordnungen.Tabelle.Merge(zusammengefuehrt)
            dbZuordnungen.Tabelle.PrimaryKey = New DataColumn() {dbZuordnungen.Tabelle.Columns(LookupString(166312)), dbZuordnungen.Tabelle.Columns(LookupString(227947))}

            ' A failed insert ends the pass with False; the error itself was already reported
            ' inside ZeilenEinfuegen.
            If Not ZeilenEinfuegen(zusammengefuehrt, LookupString(9679)) Then
                erfolg = False
                Return erfolg
            End If

            erfolg = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            erfolg = False
        Finally
            If DatabaseMaintenance.ProgressForm IsNot Nothing Then
                If DatabaseMaintenance.ProgressForm.Visible Then DatabaseMaintenance.ProgressForm.Close()
            End If
        End Try

        Return erfolg

    End Function

    ''' <summary>
    ''' Fills herkunft where it is DBNull. Ids below 500000 get 1. Higher ids get 0 unless the check
    ''' query returns rows, in which case the method returns False without saving and
    ''' SynchronizeDatabase stops.
    ''' </summary>
    Private Function HerkunftFelderSetzen() As Boolean
        Try
            Dim dbZuordnungen As New DBDaten(AppGlobals.FDB)
            Dim dbPruefung As New DBDaten(AppGlobals.FDB)
            dbZuordnungen.HoleDaten(LookupString(672318), True, False)

            For Each zeile As DataRow In dbZuordnungen.Tabelle.Rows
                If zeile(LookupString(228004)) Is DBNull.Value Then
                    ' With id 1200 herkunft becomes 1. With id 600000 the check query runs with
                    ' 600000 appended; an empty result sets herkunft 0, and any row aborts the
                    ' whole method.
                    If CInt(zeile(LookupString(166312)).ToString()) < 500000 Then
                        zeile(LookupString(228004)) = 1
                    Else
                        dbPruefung.HoleDaten(LookupString(672271) & zeile(LookupString(166312)).ToString(), True, False)
                        If dbPruefung.AnzahlZeilen > 0 Then
                            Return False
                        End If
                        zeile(LookupString(228004)) = 0
                    End If
                End If
            Next

            ' Saved once after the loop, so an early False return leaves every herkunft value in
            ' the database unchanged.
            dbZuordnungen.Speichern("", Nothing)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds a new table with daten's schema, keyed on the given columns. The first row for each
    ''' key is copied in and later rows are logged as duplicates. Unresolved rows from fehlende are
    ''' logged, and rows from vorgemerkte that never turned out to be duplicates are then removed.
    ''' Returns the new table, or daten.Tabelle itself on failure, which callers test by identity.
    ''' </summary>
    Private Function DoppelteZeilenZusammenfuehren(ByRef daten As DBDaten, ByVal auswahl As ColumnSelection, ByVal schluessel As String(), ByVal mitProtokoll As Boolean, ByVal fehlende As List(Of RowReference), ByVal vorgemerkte As List(Of DataRow), ByRef anzahl As Integer) As DataTable
        Dim ergebnis As DataTable
        Try
            Dim zuEntfernen As New List(Of DataRow)
            Dim ergebnisTabelle As DataTable = daten.Tabelle.Clone()
            Dim schluesselSpalten As DataColumn() = New DataColumn() {}
            Array.Resize(schluesselSpalten, schluessel.GetLength(0))
            For i As Integer = 0 To schluessel.GetLength(0) - 1
                schluesselSpalten(i) = ergebnisTabelle.Columns(schluessel(i))
            Next
            ' The key on the clone lets Rows.Find below locate an already imported row in one
            ' lookup per input row.
            ergebnisTabelle.PrimaryKey = schluesselSpalten

            Dim bedingung As String = ""
            Dim vergleichsSpalten As DataColumn() = New DataColumn() {}
            ' AllColumns compares only the key columns given in schluessel. CopiedColumns compares
            ' every column of the input table through a Select filter.
            Select Case auswahl
                Case ColumnSelection.AllColumns
                    Array.Resize(vergleichsSpalten, schluesselSpalten.Count())
                    vergleichsSpalten = schluesselSpalten
                Case ColumnSelection.CopiedColumns
                    Array.Resize(vergleichsSpalten, daten.Tabelle.Columns.Count)
                    daten.Tabelle.Columns.CopyTo(vergleichsSpalten, 0)
            End Select

            ' Same short-name rule as in SynchronizeDatabase: the last four characters of the last
            ' path segment are dropped unless the name is already resolved.
            Dim dbKurzname As String
            If Not DatabaseUpdater.AlreadyResolved Then
                Dim dbPfad As String
                If String.Equals(AppGlobals.FDB.DBType.ToUpper(), LookupString(36317)) Then
                    dbPfad = AppGlobals.FDB.Verbindung.DataSource
                Else
                    dbPfad = AppGlobals.FDB.Verbindung.Database
                End If
                Dim pfadTeile As String() = Split(dbPfad, LookupString(22235))
                dbKurzname = pfadTeile.Last()
                dbKurzname = dbKurzname.Substring(0, dbKurzname.Length - 4)
            Else
                dbKurzname = AppGlobals.FDB.Verbindung.Database
            End If

            Dim protokollDatei As String
            ' mitProtokoll picks between two file-name prefixes and the matching header writer.
            ' Both names carry a timestamp to the second.
            If mitProtokoll Then
                protokollDatei = DatabaseUpdater.ReportFolderPath & LookupString(676867) & dbKurzname & LookupString(34798) & Year(Now).ToString() & LookupString(34798) & Month(Now).ToString() & LookupString(34798) & DateAndTime.Day(Now) & LookupString(34798) & Hour(Now) & LookupString(34798) & Minute(Now) & LookupString(34798) & Second(Now) & LookupString(166604)
            Else
                protokollDatei = DatabaseUpdater.ReportFolderPath & LookupString(672344) & dbKurzname & LookupString(34798) & Year(Now).ToString() & LookupString(34798) & Month(Now).ToString() & LookupString(34798) & DateAndTime.Day(Now) & LookupString(34798) & Hour(Now) & LookupString(34798) & Minute(Now) & LookupString(34798) & Second(Now) & LookupString(166604)
            End If

            If mitProtokoll Then
                ProtokollKopfSchreiben(protokollDatei)
            Else
                BereinigungsKopfSchreiben(protokollDatei)
            End If

            Dim modulListe As New List(Of String)
            Dim zaehler As Integer = 1
            Dim schritt As Integer = 1
            Dim schrittweite As Integer = 1
            If daten.AnzahlZeilen > 1000 Then schrittweite = 10
            If daten.AnzahlZeilen > 10000 Then schrittweite = 100

            If schrittweite > 1 Then
                DatabaseMaintenance.ProgressForm = New frmProgBar(LookupString(672697), LookupString(23764), CInt(daten.AnzahlZeilen / schrittweite).ToString())
                DatabaseMaintenance.ProgressForm.ProgressBar.Maximum = CInt(daten.AnzahlZeilen / schrittweite)
                DatabaseMaintenance.ProgressForm.lblAktion.Text = LookupString(672641)
                DatabaseMaintenance.ProgressForm.lblStps.Text = CInt(daten.AnzahlZeilen / schrittweite).ToString()
                DatabaseMaintenance.ProgressForm.SlashLabel.Location = New Point(458, 0)
                DatabaseMaintenance.ProgressForm.Show()
                DatabaseMaintenance.ProgressForm.Update()
            End If

            ' vorgemerkte is read only when mitProtokoll is True, so callers that pass False may
            ' give Nothing. Each listed row is added once as a removal candidate.
            If mitProtokoll Then
                For Each vorgemerkt As DataRow In vorgemerkte
                    If Not zuEntfernen.Contains(vorgemerkt) Then zuEntfernen.Add(vorgemerkt)
                Next
            End If

            Dim vorhandeneZeile As DataRow

            For Each zeile As DataRow In daten.Tabelle.Rows
                ' Rows deleted by the caller, such as the unresolved ones in
                ' ZuordnungenAbgleichen, are left out of the result.
                If zeile.RowState <> DataRowState.Deleted Then
                    If schrittweite > 1 Then
                        zaehler += 1
                        If zaehler Mod schrittweite = 0 Then
                            schritt += 1
                            DatabaseMaintenance.ProgressForm.lblStp.Text = schritt.ToString()
                            DatabaseMaintenance.ProgressForm.ProgressBar.Value += 1
                            DatabaseMaintenance.ProgressForm.Update()
                        End If
                    End If

                    Select Case auswahl
                        Case ColumnSelection.AllColumns
                            Dim schluesselWerte(vergleichsSpalten.GetLength(0) - 1) As Object
                            For i As Integer = 0 To vergleichsSpalten.GetLength(0) - 1
                                schluesselWerte(i) = zeile(vergleichsSpalten(i).ColumnName)
                            Next
                            ' Rows.Find uses the clone's primary key. No match means the first row
                            ' with this key, which is copied in; a match means a duplicate. With
                            ' rows A, B and C where B and C share a key, B is imported and C is
                            ' logged against B.
                            vorhandeneZeile = ergebnisTabelle.Rows.Find(schluesselWerte)
                            If vorhandeneZeile Is Nothing Then
                                ergebnisTabelle.ImportRow(zeile)
                            Else
                                ' In protocol mode a duplicate is no longer a removal candidate
                                ' and goes into the protocol table path. Otherwise it is counted
                                ' in anzahl and written straight to the file.
                                If mitProtokoll Then
                                    If zuEntfernen.Contains(zeile) Then zuEntfernen.Remove(zeile)
                                    ProtokollEintragHinzufuegen(zeile, vorhandeneZeile, protokollDatei, modulListe, "", Nothing)
                                Else
                                    anzahl += 1
                                    DoppelteZeileProtokollieren(zeile, vorhandeneZeile, protokollDatei, modulListe)
                                End If
                            End If

                        Case ColumnSelection.CopiedColumns
                            bedingung = ""
                            ' The filter gets one clause per column: DBNull values get a null
                            ' test, Integer values a numeric comparison, and everything else a
                            ' quoted comparison.
                            For Each spalte As DataColumn In vergleichsSpalten
                                If zeile(spalte.ColumnName) Is DBNull.Value Then
                                    bedingung = bedingung & spalte.ColumnName & LookupString(672761)
                                Else
                                    Select Case True
                                        Case spalte.DataType Is GetType(String)
                                            bedingung = bedingung & spalte.ColumnName & LookupString(165353) & zeile(spalte.ColumnName).ToString() & LookupString(672747)
                                        Case spalte.DataType Is GetType(Integer)
                                            bedingung = bedingung & spalte.ColumnName & LookupString(11567) & zeile(spalte.ColumnName).ToString() & LookupString(85535)
                                        Case Else
                                            bedingung = bedingung & spalte.ColumnName & LookupString(165353) & zeile(spalte.ColumnName).ToString() & LookupString(672747)
                                    End Select
                                End If
                            Next
                            bedingung = bedingung.Substring(0, bedingung.Length - 5)
                            If ergebnisTabelle.Select(bedingung)(0) Is Nothing Then
                                ergebnisTabelle.ImportRow(zeile)
                            Else
                                vorhandeneZeile = ergebnisTabelle.Select(bedingung)(0)
                                If mitProtokoll Then
                                    If zuEntfernen.Contains(zeile) Then zuEntfernen.Remove(zeile)
                                    ProtokollEintragHinzufuegen(zeile, vorhandeneZeile, protokollDatei, modulListe, "", Nothing)
                                Else
                                    anzahl += 1
                                    DoppelteZeileProtokollieren(zeile, vorhandeneZeile, protokollDatei, modulListe)
                                End If
                            End If
                    End Select
                End If
            Next

            ' A protocol-mode call with missing rows logs them as missing. Every other case,
            ' including protocol mode with an empty list, adds their count to anzahl and logs them
            ' as orphaned.
            If mitProtokoll And fehlende.Count > 0 Then
                FehlendeZeilenProtokollieren(protokollDatei, fehlende, modulListe)
            Else
                anzahl += fehlende.Count
                VerwaisteZeilenProtokollieren(protokollDatei, fehlende, modulListe)
            End If

            Dim leerenProtokoll As Boolean = False
            Dim verbindungsKennung As String = ""
            Dim anfang As Integer
            Dim ende As Integer
            ' Takes the text between the last positions of two markers in the connection name. If
            ' those positions are 10 and 15, Substring(11, 4) yields characters 11 to 14. For
            ' server databases the start is moved one further first.
            If AppGlobals.FDB.DBType.ToUpper() = LookupString(36317) Then
                anfang = AppGlobals.FDB.Verbindungsname.LastIndexOf(LookupString(22235))
                ende = AppGlobals.FDB.Verbindungsname.LastIndexOf(LookupString(22237))
            Else
                anfang = AppGlobals.FDB.Verbindungsname.LastIndexOf(LookupString(672724))
                anfang += 1
                ende = AppGlobals.FDB.Verbindungsname.LastIndexOf(LookupString(672721))
            End If
            If ende > anfang - 1 Then verbindungsKennung = AppGlobals.FDB.Verbindungsname.Substring(anfang + 1, ende - anfang - 1)

            ' When that text equals a fixed text followed by the application's major version and
            ' the number of missing rows equals 28 (protocol mode) or 6, the protocol file is
            ' discarded.
            If verbindungsKennung = LookupString(18190) & My.Application.Info.Version.Major Then
                Dim erwarteteAnzahl As Integer
                If mitProtokoll Then
                    erwarteteAnzahl = 28
                Else
                    erwarteteAnzahl = 6
                End If
                If fehlende.Count = erwarteteAnzahl Then leerenProtokoll = True
            End If

            ' And binds tighter than Or here. The file is deleted when nothing at all was logged,
            ' or when the check above matched; otherwise it is finished and offered.
            If modulListe.Count = 0 And fehlende.Count = 0 Or leerenProtokoll Then
                File.Delete(protokollDatei)
            Else
                ProtokollAbschliessen(protokollDatei, modulListe, mitProtokoll)
            End If

            Dim personNr As Integer
            Dim modulNr As Integer = 0
            ' Each leftover candidate removes the first result row with the same
            ' LookupString(672731) value whose module equals the candidate's LookupString(166286)
            ' value. Exit For follows the removal because changing Rows would break the running
            ' enumerator.
            For Each entfernen As DataRow In zuEntfernen
                personNr = CInt(entfernen(LookupString(672731)).ToString())
                modulNr = CInt(entfernen(LookupString(227947)).ToString())
                For Each kandidat As DataRow In ergebnisTabelle.Rows
                    If kandidat(LookupString(672731)).ToString() = entfernen(LookupString(672731)).ToString() And kandidat(LookupString(227947)).ToString() = entfernen(LookupString(166286)).ToString() Then
                        ergebnisTabelle.Rows.Remove(kandidat)
                        Exit For
                    End If
                Next
            Next

            ' On success the caller gets the new keyed table. daten.Tabelle keeps its rows,
            ' including those marked deleted.
            ergebnis = ergebnisTabelle

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ' Returning the input table itself is the failure signal that ZuordnungenAbgleichen
            ' checks by identity.
            ergebnis = daten.Tabelle
        Finally
            If DatabaseMaintenance.ProgressForm IsNot Nothing Then
                If DatabaseMaintenance.ProgressForm.Visible Then DatabaseMaintenance.ProgressForm.Close()
            End If
        End Try

        Return ergebnis

    End Function

    ''' <summary>
    ''' Writes every row of tabelle into tabellenName as one INSERT statement per row, with values
    ''' formatted as literal text. Returns False after reporting the first exception through jvErr;
    ''' statements executed before it have already run.
    ''' </summary>
    Private Function ZeilenEinfuegen(ByVal tabelle As DataTable, ByVal tabellenName As String) As Boolean
        Dim sqlKopf As String = LookupString(641207) & tabellenName & LookupString(342259)
        Dim werteText As String = ""
        Dim befehlText As String = ""
        Dim ok As Boolean = False

        Try
            For i As Integer = 0 To tabelle.Columns.Count - 1
                sqlKopf = sqlKopf & tabelle.Columns(i).ColumnName & LookupString(10201)
            Next
            sqlKopf = sqlKopf.Substring(0, sqlKopf.Length - 2) & LookupString(672705)

            Dim verbindung As Common.DbConnection = AppGlobals.FDB.Verbindung
            Dim oleBefehl As OleDbCommand = Nothing
            Dim sqlBefehl As SqlCommand = Nothing
            Dim wert As String

            ' One command object is created for the file type (OleDb) or the server type
            ' (SqlClient) and reused. Only its CommandText changes for each row.
            Select Case UCase(AppGlobals.FDB.DBType)
                Case LookupString(36317)
                    oleBefehl = New OleDbCommand(befehlText, CType(verbindung, OleDbConnection))
                Case LookupString(33196)
                    sqlBefehl = New SqlCommand(befehlText, CType(verbindung, SqlConnection))
            End Select

            For zeile As Integer = 0 To tabelle.Rows.Count - 1
                werteText = ""
                For i As Integer = 0 To tabelle.Columns.Count - 1
                    ' DBNull becomes a fixed null text. Integer, Byte, Boolean and Short values
                    ' are written through ToString, so Booleans appear as True or False. Strings
                    ' and all other types are quoted, with the quote character and its escape
                    ' differing between the two database types.
                    If tabelle.Rows(zeile)(i) Is DBNull.Value Then
                        werteText &= LookupString(672566)
                    Else
                        Select Case True
                            Case tabelle.Columns(i).DataType Is GetType(String)
                                Select Case UCase(AppGlobals.FDB.DBType)
                                    Case LookupString(36317)
                                        wert = tabelle.Rows(zeile)(i).ToString().Replace(LookupString(14645), LookupString(22239))
                                        werteText = werteText & LookupString(14645) & wert & LookupString(14645)
                                    Case LookupString(33196)
                                        wert = tabelle.Rows(zeile)(i).ToString().Replace(LookupString(14645), LookupString(45071))
                                        werteText = werteText & LookupString(22239) & wert & LookupString(22239)
                                End Select
                            Case tabelle.Columns(i).DataType Is GetType(Integer)
                                werteText &= tabelle.Rows(zeile)(i).ToString()
                            Case tabelle.Columns(i).DataType Is GetType(Byte)
                                werteText &= tabelle.Rows(zeile)(i).ToString()
                            Case tabelle.Columns(i).DataType Is GetType(Boolean)
                                werteText &= tabelle.Rows(zeile)(i).ToString()
                            Case tabelle.Columns(i).DataType Is GetType(Short)
                                werteText &= tabelle.Rows(zeile)(i).ToString()
                            Case Else
                                Select Case UCase(AppGlobals.FDB.DBType)
                                    Case LookupString(36317)
                                        wert = tabelle.Rows(zeile)(i).ToString().Replace(LookupString(14645), LookupString(22239))
                                        werteText = werteText & LookupString(14645) & wert & LookupString(14645)
                                    Case LookupString(33196)
                                        wert = tabelle.Rows(zeile)(i).ToString().Replace(LookupString(14645), LookupString(45071))
                                        werteText = werteText & LookupString(22239) & wert & LookupString(22239)
                                End Select
                        End Select
                    End If
                    werteText &= LookupString(10201)
                Next
                werteText = werteText.Substring(0, werteText.Length - 2) & LookupString(54824)
                befehlText = sqlKopf & werteText

                ' Each row is executed as soon as its text is complete, so a failure in row 5
                ' stops the loop with rows 0 to 4 already sent.
                Select Case UCase(AppGlobals.FDB.DBType)
                    Case LookupString(36317)
                        oleBefehl.CommandText = befehlText
                        oleBefehl.ExecuteNonQuery()
                    Case LookupString(33196)
                        sqlBefehl.CommandText = befehlText
                        sqlBefehl.ExecuteNonQuery()
                End Select
            Next

            ok = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
            ok = False
        End Try

        Return ok

    End Function

    ''' <summary>
    ''' Appends the merge-protocol header, creating the file if it does not exist yet. Between two
    ''' identical lines it writes the placeholder text that ProtokollAbschliessen later replaces
    ''' with the module list.
    ''' </summary>
    Private Sub ProtokollKopfSchreiben(ByVal datei As String)
        Dim schreiber As StreamWriter = Nothing
        Dim strom As FileStream = Nothing
        strom = File.Open(datei, FileMode.Append, FileAccess.Write)
        schreiber = New StreamWriter(strom, System.Text.Encoding.Default)
        schreiber.WriteLine(LookupString(672561))
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(672584))
        schreiber.WriteLine(LookupString(671973))
        schreiber.WriteLine(LookupString(671750))
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(672169))
        schreiber.WriteLine(LookupString(672052))
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(673466))
        schreiber.WriteLine(LookupString(673417))
        ' This is the LookupString(673341) line that ProtokollAbschliessen searches for; removing
        ' or changing it here leaves the module list out of the finished protocol.
        schreiber.WriteLine(LookupString(673341))
        schreiber.WriteLine(LookupString(673417))
        schreiber.WriteLine("")
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(673321))
        schreiber.WriteLine(LookupString(673709))
        schreiber.WriteLine("")
        If schreiber IsNot Nothing Then schreiber.Close()
        If strom IsNot Nothing Then strom.Close()
    End Sub

    ''' <summary>
    ''' Header for the cleanup protocol used when DoppelteZeilenZusammenfuehren runs without
    ''' mitProtokoll. It contains the same placeholder line between the same two lines as the merge
    ''' header.
    ''' </summary>
    Private Sub BereinigungsKopfSchreiben(ByVal datei As String)
        Dim schreiber As StreamWriter = Nothing
        Dim strom As FileStream = Nothing
        strom = File.Open(datei, FileMode.Append, FileAccess.Write)
        schreiber = New StreamWriter(strom, System.Text.Encoding.Default)
        schreiber.WriteLine(LookupString(672934))
        schreiber.WriteLine(LookupString(672973))
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(672783))
        schreiber.WriteLine(LookupString(673191))
        schreiber.WriteLine(LookupString(671750))
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(672169))
        schreiber.WriteLine(LookupString(672052))
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(673466))
        schreiber.WriteLine(LookupString(673417))
        schreiber.WriteLine(LookupString(673341))
        schreiber.WriteLine(LookupString(673417))
        schreiber.WriteLine("")
        schreiber.WriteLine("")
        schreiber.WriteLine(LookupString(673321))
        schreiber.WriteLine(LookupString(673220))
        schreiber.WriteLine("")
        If schreiber IsNot Nothing Then schreiber.Close()
        If strom IsNot Nothing Then strom.Close()
    End Sub

    ''' <summary>
    ''' Adds one row to protokollTabelle; the file is written later by ProtokollSchreiben.
    ''' bestehendeZeile may be Nothing only in the repoint case, which is recognised by
    ''' zielModul.Length &gt; 0. An empty zielModul takes the branch that reads
    ''' bestehendeZeile. protokollTabelle must not be Nothing, or NewRow throws and the entry only
    ''' reaches jvErr.
    ''' </summary>
    Private Sub ProtokollEintragHinzufuegen(ByVal bestehendeZeile As DataRow, ByVal neueZeile As DataRow, ByVal datei As String, ByRef modulListe As List(Of String), ByVal zielModul As String, ByVal protokollTabelle As DataTable)
        Dim alteWerte As Object() = Nothing
        Try
            Dim neueWerte As Object()
            Dim dbPersonen As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbNutzer As New DBDaten(AppGlobals.FDB)
            Dim dbModul As New DBDaten(AppGlobals.FDB)
            Dim dbModulAlt As New DBDaten(AppGlobals.FDB)
            Dim dbZuordnung As New DBDaten(AppGlobals.FDB)
            Dim dbReserve As New DBDaten(AppGlobals.SecondaryConnection)
            Dim personName As String = ""
            Dim dbGruppe As New DBDaten(AppGlobals.FDB)
            Dim eintrag As DataRow = protokollTabelle.NewRow()
            Dim eintragText As String = ""

            ' The person data of the assignment being logged is always loaded: from
            ' SecondaryConnection for herkunft 0, from FDB otherwise. Its first row's values fill
            ' neueWerte.
            If Integer.Parse(neueZeile(LookupString(228004)).ToString()) = 0 Then
                dbPersonen.HoleDaten(LookupString(673050) & neueZeile(LookupString(166312)).ToString(), True, False)
                neueWerte = dbPersonen.Tabelle.Rows(0).ItemArray
            Else
                dbNutzer.HoleDaten(LookupString(673925) & neueZeile(LookupString(166312)).ToString(), True, False)
                neueWerte = dbNutzer.Tabelle.Rows(0).ItemArray
            End If

            ' In the repoint case the name of the person owning the target module is looked up
            ' through the module record. That name ends up in personName.
            If zielModul.Length > 0 Then
                dbZuordnung.HoleDaten(LookupString(675432) & zielModul, True, False)
                If dbZuordnung.AnzahlZeilen = 1 Then
                    If CInt(dbZuordnung.Tabelle.Rows(0)(LookupString(228004)).ToString()) = 0 Then
                        dbPersonen.HoleDaten(LookupString(228013) & dbZuordnung.Tabelle.Rows(0)(LookupString(210075)).ToString(), True, False)
                        If dbPersonen.AnzahlZeilen = 1 Then personName = dbPersonen.Tabelle.Rows(0)(LookupString(13887)).ToString()
                    Else
                        dbNutzer.HoleDaten(LookupString(675762) & dbZuordnung.Tabelle.Rows(0)(LookupString(210075)).ToString(), True, False)
                        If dbNutzer.AnzahlZeilen = 1 Then personName = dbNutzer.Tabelle.Rows(0)(LookupString(13887)).ToString()
                    End If
                End If
            Else
                If Integer.Parse(bestehendeZeile(LookupString(228004)).ToString()) = 0 Then
                    dbPersonen.HoleDaten(LookupString(673050) & bestehendeZeile(LookupString(166312)).ToString(), True, False)
                    alteWerte = dbPersonen.Tabelle.Rows(0).ItemArray
                Else
                    dbNutzer.HoleDaten(LookupString(673925) & bestehendeZeile(LookupString(166312)).ToString(), True, False)
                    alteWerte = dbNutzer.Tabelle.Rows(0).ItemArray
                End If
            End If

            Dim modulName As String
            Dim pfad As String
            Dim elternNr As Integer
            Dim modulNr As String
            ' The module shown is the target module when repointing, and otherwise the module of
            ' the existing row.
            If zielModul.Length > 0 Then
                modulNr = zielModul
            Else
                modulNr = bestehendeZeile(LookupString(227947)).ToString()
            End If
            eintrag(LookupString(676906)) = modulNr

            ' When the module row is missing, a fixed path text and the name from the second
            ' module query are used. Otherwise the path is built by walking parent numbers until 0
            ' and prepending each parent's name: a module whose parent 5 has parent 0 gets the
            ' name of 5, the separator and its own path.
            dbModul.HoleDaten(LookupString(675724) & modulNr, True, False)
            If dbModul.Tabelle.Rows.Count = 0 Then
                pfad = LookupString(675031)
                dbModulAlt.HoleDaten(LookupString(674875) & modulNr, True, False)
                modulName = dbModulAlt.Tabelle.Rows(0)(LookupString(675298)).ToString()
                eintrag(LookupString(229049)) = modulName
                eintrag(LookupString(675281)) = pfad
            Else
                modulName = dbModul.Tabelle.Rows(0)(LookupString(675298)).ToString()
                elternNr = Integer.Parse(dbModul.Tabelle.Rows(0)(LookupString(1786)).ToString())
                pfad = dbModul.Tabelle.Rows(0)(LookupString(1783)).ToString()
                eintrag(LookupString(229049)) = modulName
                Do While elternNr <> 0
                    dbGruppe.HoleDaten(LookupString(675289) & elternNr.ToString(), True, False)
                    elternNr = Integer.Parse(dbGruppe.Tabelle.Rows(0)(LookupString(1786)).ToString())
                    pfad = dbGruppe.Tabelle.Rows(0)(LookupString(1783)).ToString() & LookupString(110292) & pfad
                Loop
                eintrag(LookupString(675281)) = pfad
            End If

            ' Path plus module name is added once to the caller's list, which later becomes the
            ' module list shown by ProtokollAbschliessen.
            If Not modulListe.Contains(pfad & LookupString(110292) & modulName) Then modulListe.Add(pfad & LookupString(110292) & modulName)

            ' Person values are written from index 1 onward. Any value longer than 40 characters
            ' is cut to its first 39 characters plus a marker, so a 50-character name takes up 39
            ' characters and the marker.
            If zielModul.Length > 0 Then
                eintragText &= LookupString(675117)
                For i As Integer = 1 To neueWerte.Length - 1
                    If neueWerte(i).ToString().Length > 40 Then
                        eintragText = eintragText & neueWerte(i).ToString().Substring(0, 39) & LookupString(675101)
                    Else
                        eintragText = eintragText & neueWerte(i).ToString() & LookupString(22790)
                    End If
                Next
                eintrag(LookupString(57541)) = neueWerte(1).ToString()
                eintrag(LookupString(676892)) = neueZeile(LookupString(166312)).ToString()
            Else
                eintragText &= LookupString(675079)
                For i As Integer = 1 To alteWerte.Length - 1
                    If alteWerte(i).ToString().Length > 40 Then
                        eintragText = eintragText & alteWerte(i).ToString().Substring(0, 39) & LookupString(675101)
                    Else
                        eintragText = eintragText & alteWerte(i).ToString() & LookupString(22790)
                    End If
                Next
                eintrag(LookupString(57541)) = alteWerte(1).ToString()
                eintrag(LookupString(676892)) = neueZeile(LookupString(166312)).ToString()
                ' After the person values, the assignment row's own values from index 4 to
                ' Length-3 are written, then the one at Length-2 closes the line. For 8 columns
                ' that is indexes 4 and 5, then 6; index 7 is never written.
                alteWerte = bestehendeZeile.ItemArray
                For i As Integer = 4 To alteWerte.Length - 3
                    eintragText = eintragText & alteWerte(i).ToString() & LookupString(22790)
                Next
                eintragText = eintragText & alteWerte(alteWerte.Length - 2).ToString() & LookupString(29612)
                eintragText &= LookupString(675190)
                For i As Integer = 1 To neueWerte.Length - 1
                    If neueWerte(i).ToString().Length > 40 Then
                        eintragText = eintragText & neueWerte(i).ToString().Substring(0, 39) & LookupString(675101)
                    Else
                        eintragText = eintragText & neueWerte(i).ToString() & LookupString(22790)
                    End If
                Next
                neueWerte = neueZeile.ItemArray
                For i As Integer = 4 To neueWerte.Length - 3
                    eintragText = eintragText & neueWerte(i).ToString() & LookupString(22790)
                Next
            End If

            eintragText &= LookupString(29612)
            eintrag(LookupString(44523)) = eintragText

            protokollTabelle.Rows.Add(eintrag)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the collected protocol rows to the file in the order given, after the header written
    ''' earlier.
    ''' </summary>
    Private Sub ProtokollSchreiben(ByVal zeilen As DataRow(), ByVal datei As String)
        Try
            Dim schreiber As StreamWriter = Nothing
            Dim strom As FileStream = Nothing
            strom = File.Open(datei, FileMode.Append, FileAccess.Write)
            schreiber = New StreamWriter(strom, System.Text.Encoding.Default)
            Dim letztesModul As String = ""
            For Each zeile As DataRow In zeilen
                ' A new module block starts each time the module name differs from the previous
                ' row's. Rows with equal names therefore have to be next to each other, or the
                ' same module gets several blocks.
                If zeile(LookupString(229049)).ToString() <> letztesModul Then
                    letztesModul = zeile(LookupString(229049)).ToString()
                    schreiber.WriteLine()
                    schreiber.WriteLine()
                    schreiber.Write(LookupString(675174))
                    schreiber.WriteLine()
                    schreiber.Write(LookupString(668327) & zeile(LookupString(229049)).ToString())
                    schreiber.WriteLine()
                    schreiber.WriteLine(LookupString(81783) & zeile(LookupString(675281)).ToString())
                    schreiber.WriteLine()
                End If
                schreiber.Write(zeile(LookupString(44523)).ToString())
                schreiber.WriteLine()
            Next
            If schreiber IsNot Nothing Then schreiber.Close()
            If strom IsNot Nothing Then strom.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Appends the count of missing assignments against the total from a count query, then one line
    ''' per missing row with id, name, first name and group.
    ''' </summary>
    Private Sub FehlendeZeilenProtokollieren(ByVal datei As String, ByVal fehlende As List(Of RowReference), ByVal modulListe As List(Of String))
        Try
            Dim schreiber As StreamWriter = Nothing
            Dim strom As FileStream = Nothing
            strom = File.Open(datei, FileMode.Append, FileAccess.Write)
            schreiber = New StreamWriter(strom, System.Text.Encoding.Default)
            Dim dbPersonen As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbNutzer As New DBDaten(AppGlobals.FDB)
            Dim dbGruppe As New DBDaten(AppGlobals.FDB)
            Dim dbModul As New DBDaten(AppGlobals.FDB)
            Dim gesamt As Integer
            Dim name As String
            Dim vorname As String
            Dim gruppe As String
            Dim dbAnzahl As New DBDaten(AppGlobals.FDB)
            dbAnzahl.HoleDaten(LookupString(668317), True, False)
            gesamt = CInt(dbAnzahl.Tabelle.Rows(0)(0))
            schreiber.WriteLine(LookupString(668414) & fehlende.Count & LookupString(668387) & gesamt.ToString() & LookupString(668370))
            ' The share is a percentage: 3 missing out of 2,000 gives 0.15 and, for the file
            ' database, shows the deletion hint; 1 out of 2,000 gives 0.05 and shows nothing.
            Dim anteil As Double = fehlende.Count * 100 / gesamt
            If anteil > 0.1 Then
                If AppGlobals.FDB.DBType.ToUpper() = LookupString(36317) Then LoeschHinweisAnzeigen(fehlende.Count, LookupString(396214))
            End If
            For Each fehlend As RowReference In fehlende
                If Not modulListe.Contains(LookupString(163975)) Then modulListe.Add(LookupString(163975))
                name = LookupString(163975)
                vorname = LookupString(163975)
                gruppe = LookupString(163975)
                ' Each row's lookups are guarded on their own. A failed lookup keeps the default
                ' texts, or the values read before the failure, and the line is still written.
                Try
                    If fehlend.SoderA = 0 Then
                        dbPersonen.HoleDaten(LookupString(673050) & fehlend.RowId.ToString(), True, False)
                        name = dbPersonen.Tabelle.Rows(0)(LookupString(11740)).ToString()
                        vorname = dbPersonen.Tabelle.Rows(0)(LookupString(9759)).ToString()
                    Else
                        dbNutzer.HoleDaten(LookupString(673925) & fehlend.RowId.ToString(), True, False)
                        If dbNutzer.AnzahlZeilen = 0 Then
                            name = ""
                            vorname = ""
                        Else
                            name = dbNutzer.Tabelle.Rows(0)(LookupString(11740)).ToString()
                            vorname = dbNutzer.Tabelle.Rows(0)(LookupString(9759)).ToString()
                        End If
                    End If
                    dbModul.HoleDaten(LookupString(675432) & fehlend.ModID, True, False)
                    dbGruppe.HoleDaten(LookupString(318806) & dbModul.Tabelle.Rows(0)(LookupString(566602)).ToString(), True, False)
                    gruppe = dbGruppe.Tabelle.Rows(0)(LookupString(13887)).ToString()
                Catch ex As Exception
                End Try
                schreiber.WriteLine(LookupString(668359) & fehlend.RowId.ToString() & LookupString(668361) & name & LookupString(668220) & vorname & LookupString(668207) & gruppe)
            Next
            If schreiber IsNot Nothing Then schreiber.Close()
            If strom IsNot Nothing Then strom.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as FehlendeZeilenProtokollieren with its own texts and count query, for
    ''' assignments that could not be resolved during cleanup.
    ''' </summary>
    Private Sub VerwaisteZeilenProtokollieren(ByVal datei As String, ByVal fehlende As List(Of RowReference), ByVal modulListe As List(Of String))
        Try
            Dim schreiber As StreamWriter = Nothing
            Dim strom As FileStream = Nothing
            strom = File.Open(datei, FileMode.Append, FileAccess.Write)
            schreiber = New StreamWriter(strom, System.Text.Encoding.Default)
            Dim dbPersonen As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbNutzer As New DBDaten(AppGlobals.FDB)
            Dim dbGruppe As New DBDaten(AppGlobals.FDB)
            Dim dbModul As New DBDaten(AppGlobals.FDB)
            Dim name As String
            Dim vorname As String
            Dim gruppe As String
            Dim dbAnzahl As New DBDaten(AppGlobals.FDB)
            dbAnzahl.HoleDaten(LookupString(668160), True, False)
            Dim anteil As Double
            Dim gesamt As Integer = CInt(dbAnzahl.Tabelle.Rows(0)(0))
            schreiber.WriteLine(LookupString(668271) & fehlende.Count & LookupString(668235) & gesamt.ToString() & LookupString(668370))
            anteil = fehlende.Count * 100 / gesamt
            If anteil > 0.1 Then
                If AppGlobals.FDB.DBType.ToUpper() = LookupString(36317) Then LoeschHinweisAnzeigen(fehlende.Count, LookupString(668583))
            End If
            schreiber.WriteLine(LookupString(668585))
            For Each fehlend As RowReference In fehlende
                If Not modulListe.Contains(LookupString(163975)) Then modulListe.Add(LookupString(163975))
                name = LookupString(163975)
                vorname = LookupString(163975)
                gruppe = ""
                Try
                    If fehlend.SoderA = 0 Then
                        dbPersonen.HoleDaten(LookupString(668657) & fehlend.RowId.ToString(), True, False)
                        name = dbPersonen.Tabelle.Rows(0)(LookupString(9679)).ToString()
                        vorname = dbPersonen.Tabelle.Rows(0)(LookupString(9759)).ToString()
                    Else
                        dbNutzer.HoleDaten(LookupString(668657) & fehlend.RowId.ToString(), True, False)
                        name = dbNutzer.Tabelle.Rows(0)(LookupString(9679)).ToString()
                        vorname = dbNutzer.Tabelle.Rows(0)(LookupString(9759)).ToString()
                    End If
                    dbModul.HoleDaten(LookupString(675432) & fehlend.ModID.ToString(), True, False)
                    dbGruppe.HoleDaten(LookupString(318806) & dbModul.Tabelle.Rows(0)(LookupString(566602)).ToString(), True, False)
                    gruppe = dbGruppe.Tabelle.Rows(0)(LookupString(13887)).ToString()
                Catch ex As Exception
                    ' Unlike the missing-rows variant, any failure resets all three fields to
                    ' their defaults, so a line never mixes values found with values not found.
                    name = LookupString(163975)
                    vorname = LookupString(163975)
                    gruppe = ""
                End Try
                schreiber.WriteLine(LookupString(668359) & fehlend.RowId.ToString() & LookupString(668361) & name & LookupString(668220) & vorname & LookupString(668207) & gruppe)
            Next
            If schreiber IsNot Nothing Then schreiber.Close()
            If strom IsNot Nothing Then strom.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the number of affected rows and the area name inside a fixed message; it only informs
    ''' and asks for nothing.
    ''' </summary>
    Private Sub LoeschHinweisAnzeigen(ByVal anzahl As Integer, ByVal bereich As String)
        MsgBox(LookupString(667744) & anzahl & LookupString(29325) & bereich & LookupString(668080), MsgBoxStyle.Information, LookupString(29299))
    End Sub

    ''' <summary>
    ''' True when the connection name contains any of 14 fixed texts. Any exception leaves the
    ''' result False.
    ''' </summary>
    Private Function IstSonderVerbindung() As Boolean
        Dim ergebnis As Boolean = False
        Try
            If AppGlobals.FDB.Verbindungsname.Contains(LookupString(668069)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668074)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668063)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668036)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668150)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668152)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668138)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668124)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(668110)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(667952)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(667938)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(667924)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(667910)) Or AppGlobals.FDB.Verbindungsname.Contains(LookupString(667912)) Then ergebnis = True
        Catch ex As Exception
        End Try
        Return ergebnis
    End Function

    ''' <summary>
    ''' True when the user database name equals one of five fixed names. Any exception leaves the
    ''' result False.
    ''' </summary>
    Private Function IstSonderAnwenderDB() As Boolean
        Dim ergebnis As Boolean = False
        Try
            If AppGlobals.FDB.AnwenderDBName = LookupString(218421) Or AppGlobals.FDB.AnwenderDBName = LookupString(218572) Or AppGlobals.FDB.AnwenderDBName = LookupString(668026) Or AppGlobals.FDB.AnwenderDBName = LookupString(218563) Or AppGlobals.FDB.AnwenderDBName = LookupString(218586) Then ergebnis = True
        Catch ex As Exception
        End Try
        Return ergebnis
    End Function

    ''' <summary>
    ''' Writes one block for a duplicate found during cleanup: module path and name, then the
    ''' duplicate row and the kept row, each as person values followed by assignment values and a
    ''' status text.
    ''' </summary>
    Private Sub DoppelteZeileProtokollieren(ByVal doppelteZeile As DataRow, ByVal vorhandeneZeile As DataRow, ByVal datei As String, ByRef modulListe As List(Of String))
        Dim schreiber As StreamWriter = Nothing
        Dim strom As FileStream = Nothing
        ' The file is opened before the Try and closed in Finally. An exception inside is not
        ' caught here, so it reaches DoppelteZeilenZusammenfuehren, which reports it and returns
        ' its failure result.
        strom = File.Open(datei, FileMode.Append, FileAccess.Write)
        schreiber = New StreamWriter(strom, System.Text.Encoding.Default)
        Try
        Dim vorhandeneWerte As Object()
        Dim doppelteWerte As Object()
        Dim dbPersonen As New DBDaten(AppGlobals.SecondaryConnection)
        Dim dbNutzer As New DBDaten(AppGlobals.FDB)
        Dim dbModul As New DBDaten(AppGlobals.FDB)
        Dim dbModulAlt As New DBDaten(AppGlobals.FDB)
        Dim dbGruppe As New DBDaten(AppGlobals.FDB)

        If Integer.Parse(vorhandeneZeile(LookupString(228004)).ToString()) = 0 Then
            dbPersonen.HoleDaten(LookupString(668003) & vorhandeneZeile(LookupString(166312)).ToString(), True, False)
            vorhandeneWerte = dbPersonen.Tabelle.Rows(0).ItemArray
        Else
            dbNutzer.HoleDaten(LookupString(669652) & vorhandeneZeile(LookupString(166312)).ToString(), True, False)
            vorhandeneWerte = dbNutzer.Tabelle.Rows(0).ItemArray
        End If

        If Integer.Parse(doppelteZeile(LookupString(228004)).ToString()) = 0 Then
            dbPersonen.HoleDaten(LookupString(668003) & doppelteZeile(LookupString(166312)).ToString(), True, False)
            doppelteWerte = dbPersonen.Tabelle.Rows(0).ItemArray
        Else
            dbNutzer.HoleDaten(LookupString(669117) & doppelteZeile(LookupString(166312)).ToString(), True, False)
            doppelteWerte = dbNutzer.Tabelle.Rows(0).ItemArray
        End If

        dbModul.HoleDaten(LookupString(675724) & doppelteZeile(LookupString(227947)).ToString(), True, False)
        Dim modulName As String
        Dim pfad As String
        Dim elternNr As Integer
        If dbModul.Tabelle.Rows.Count = 0 Then
            pfad = LookupString(675031)
            dbModulAlt.HoleDaten(LookupString(674875) & doppelteZeile(LookupString(227947)).ToString(), True, False)
            modulName = dbModulAlt.Tabelle.Rows(0)(LookupString(675298)).ToString()
        Else
            modulName = dbModul.Tabelle.Rows(0)(LookupString(675298)).ToString()
            elternNr = Integer.Parse(dbModul.Tabelle.Rows(0)(LookupString(1786)).ToString())
            pfad = dbModul.Tabelle.Rows(0)(LookupString(1783)).ToString()
            Do While elternNr <> 0
                dbGruppe.HoleDaten(LookupString(675289) & elternNr.ToString(), True, False)
                elternNr = Integer.Parse(dbGruppe.Tabelle.Rows(0)(LookupString(1786)).ToString())
                pfad = dbGruppe.Tabelle.Rows(0)(LookupString(1783)).ToString() & LookupString(110292) & pfad
            Loop
        End If

        If Not modulListe.Contains(pfad & LookupString(110292) & modulName) Then modulListe.Add(pfad & LookupString(110292) & modulName)

        schreiber.WriteLine(LookupString(670213))
        schreiber.WriteLine(LookupString(81783) & pfad)
        schreiber.WriteLine(LookupString(668327) & modulName)
        schreiber.WriteLine(LookupString(673417))
        schreiber.Write(LookupString(675079))

        Dim status As Integer
        For i As Integer = 1 To doppelteWerte.Length - 1
            If doppelteWerte(i).ToString().Length > 40 Then
                schreiber.Write(doppelteWerte(i).ToString().Substring(0, 39) & LookupString(675101))
            Else
                schreiber.Write(doppelteWerte(i).ToString() & LookupString(22790))
            End If
        Next
        doppelteWerte = doppelteZeile.ItemArray
        For i As Integer = 4 To doppelteWerte.Length - 3
            schreiber.Write(doppelteWerte(i).ToString() & LookupString(22790))
        Next
        status = -1
        ' The value at Length-2 selects one of four fixed texts for 0 to 3; any other number
        ' writes no status text.
        Integer.TryParse(doppelteWerte(doppelteWerte.Length - 2).ToString(), status)
        Select Case status
            Case 0
                schreiber.Write(LookupString(670281))
            Case 1
                schreiber.Write(LookupString(670630))
            Case 2
                schreiber.Write(LookupString(670632))
            Case 3
                schreiber.Write(LookupString(670618))
        End Select
        schreiber.WriteLine()

        schreiber.Write(LookupString(675190))
        For i As Integer = 1 To vorhandeneWerte.Length - 1
            If vorhandeneWerte(i).ToString().Length > 40 Then
                schreiber.Write(vorhandeneWerte(i).ToString().Substring(0, 39) & LookupString(675101))
            Else
                schreiber.Write(vorhandeneWerte(i).ToString() & LookupString(22790))
            End If
        Next
        vorhandeneWerte = vorhandeneZeile.ItemArray
        For i As Integer = 4 To vorhandeneWerte.Length - 3
            schreiber.Write(vorhandeneWerte(i).ToString() & LookupString(22790))
        Next
        status = -1
        Integer.TryParse(vorhandeneWerte(vorhandeneWerte.Length - 2).ToString(), status)
        Select Case status
            Case 0
                schreiber.Write(LookupString(670281))
            Case 1
                schreiber.Write(LookupString(670630))
            Case 2
                schreiber.Write(LookupString(670632))
            Case 3
                schreiber.Write(LookupString(670618))
        End Select
        schreiber.WriteLine()
        schreiber.WriteLine(LookupString(670213))
        schreiber.WriteLine()

        Finally
        If schreiber IsNot Nothing Then schreiber.Close()
        If strom IsNot Nothing Then strom.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the module list in a Yes/No message, puts that list in place of the header
    ''' placeholder, rewrites the file, and opens it only if the user answered Yes.
    ''' </summary>
    Private Sub ProtokollAbschliessen(ByVal datei As String, ByVal modulListe As List(Of String), ByVal mitZusammenfuehrung As Boolean)
        Dim modulText As String = ""
        Dim inhalt As String
        Dim oeffnen As Boolean

        For Each eintrag As String In modulListe
            modulText = modulText & eintrag & Environment.NewLine
        Next

        oeffnen = False
        If MsgBox(LookupString(670606) & Environment.NewLine & Environment.NewLine & modulText, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then oeffnen = True

        Using leser As New StreamReader(datei, System.Text.Encoding.Default)
            inhalt = leser.ReadToEnd()
        End Using

        ' Replace affects every occurrence of the placeholder text, so the module list appears
        ' wherever a header wrote that line into the file.
        inhalt = inhalt.Replace(LookupString(673341), modulText)

        Using schreiber As New StreamWriter(datei, False)
            schreiber.Write(inhalt)
        End Using

        If Not oeffnen Then Return

        modShared.OpenDoc(datei)
    End Sub

#End Region


#Region "Aktualisierungsstatus"

    ''' <summary>
    ''' Makes sure the settings table has the LookupString(272962) status column, using a command
    ''' that depends on the database type. When the column was just added or its first-row value is
    ''' DBNull, a further command runs and the table is saved.
    ''' </summary>
    Public Sub UpgradeStatusColumn()
        Try

            Dim cdNeuAnlInstallierung As New DBDaten(AppGlobals.FDB)
            cdNeuAnlInstallierung.HoleDaten(LookupString(112238), True, False)

            Dim bczurücksätzen As Boolean = False

            If cdNeuAnlInstallierung.Tabelle.Columns.Contains(LookupString(272962)) = False Then
                If AppGlobals.FDB.DBType.ToUpper = LookupString(36317) Then
                    cdNeuAnlInstallierung.pfcSqlCmd(LookupString(669880), False)
                Else
                    cdNeuAnlInstallierung.pfcSqlCmd(LookupString(669936), False)
                End If
                bczurücksätzen = True
            Else
                ' Only the first row is checked, so the settings query has to return at least one
                ' row; an empty result throws and ends in jvErr.
                If cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(272962)) Is DBNull.Value Then
                    bczurücksätzen = True
                End If
            End If

            If bczurücksätzen Then
                cdNeuAnlInstallierung.pfcSqlCmd(LookupString(669903), False)
                cdNeuAnlInstallierung.Speichern("", Nothing)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Same procedure as UpgradeStatusColumn for the second status column LookupString(273314),
    ''' with its own commands.
    ''' </summary>
    Public Sub UpgradeSecondaryStatus()
        Try

            Dim bczurücksätzen As Boolean = False

            Dim cdNeuAnlInstallierung As New DBDaten(AppGlobals.FDB)
            cdNeuAnlInstallierung.HoleDaten(LookupString(112238), True, False)

            If cdNeuAnlInstallierung.Tabelle.Columns.Contains(LookupString(273314)) = False Then
                If AppGlobals.FDB.DBType.ToUpper = LookupString(36317) Then
                    cdNeuAnlInstallierung.pfcSqlCmd(LookupString(669719), False)
                Else
                    cdNeuAnlInstallierung.pfcSqlCmd(LookupString(669806), False)
                End If
                bczurücksätzen = True
            Else
                If cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(273314)) Is DBNull.Value Then
                    bczurücksätzen = True
                End If
            End If

            If bczurücksätzen Then
                cdNeuAnlInstallierung.pfcSqlCmd(LookupString(670141), False)
                cdNeuAnlInstallierung.Speichern("", Nothing)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Runs one command at most once and records it in the status column, which is treated as 0
    ''' when DBNull.
    ''' </summary>
    Public Sub AdvanceUpgradeState()
        Try

            Dim cdNeuAnlInstallierung As New DBDaten(AppGlobals.FDB)
            cdNeuAnlInstallierung.HoleDaten(LookupString(112238), True, False)

            Dim status As Integer
            Dim leer As Boolean = cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(272962)) Is DBNull.Value
            If leer Then
                status = 0
            Else
                status = CInt(cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(272962)).ToString())
            End If

            ' Status 0 runs the command and becomes 2, and status 1 runs it and becomes 3.
            ' Statuses 2 and 3 do nothing. CompleteUpgradeCheck adds the other half, so 3 is
            ' reached after both steps in either order.
            If status < 3 Then
                If status <> 2 Then
                    Dim newdb As New DBDaten(AppGlobals.FDB)
                    newdb.pfcSqlCmd(LookupString(670084), False)
                    If status = 1 Then
                        cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(272962)) = 3
                    Else
                        cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(272962)) = 2
                    End If
                    cdNeuAnlInstallierung.Speichern("", Nothing)
                End If
            End If

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Runs SynchronizeDatabase when the status is 0 or 2 and records success: 2 becomes 3 and
    ''' every other read value becomes 1. If the sync returns False the status stays as it was, so
    ''' the next call tries again.
    ''' </summary>
    Public Sub CompleteUpgradeCheck()
        Try

            Dim CdNuAnlInstlltion As New DBDaten(AppGlobals.FDB)
            CdNuAnlInstlltion.HoleDaten(LookupString(112238), True, False)

            If CInt(CdNuAnlInstlltion.Tabelle.Rows(0).Item(LookupString(272962)).ToString()) < 3 Then
                If CInt(CdNuAnlInstlltion.Tabelle.Rows(0).Item(LookupString(272962)).ToString()) <> 1 Then

                    If SynchronizeDatabase() Then
                        Dim ueAnlagen As New DBDaten(AppGlobals.FDB)
                        ueAnlagen.HoleDaten(LookupString(112238), True, False)

                        ' The status is read again into a new DBDaten after the sync and updated
                        ' there: with 2 (the command step already done) it becomes 3, otherwise 1.
                        If CInt(ueAnlagen.Tabelle.Rows(0).Item(LookupString(272962)).ToString()) = 2 Then
                            ueAnlagen.Tabelle.Rows(0).Item(LookupString(272962)) = 3
                        Else
                            ueAnlagen.Tabelle.Rows(0).Item(LookupString(272962)) = 1
                        End If

                        ueAnlagen.Speichern("", Nothing)
                    End If

                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Reads the second status column from the first settings row and treats DBNull as 0.
    ''' </summary>
    Private Function HoleNebenStatus() As Integer
        Dim status As Integer
        Dim cdNeuAnlInstallierung As New DBDaten(AppGlobals.FDB)
        cdNeuAnlInstallierung.HoleDaten(LookupString(112238), True, False)

        Dim leer As Boolean = cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(273314)) Is DBNull.Value
        If leer Then
            status = 0
        Else
            status = CInt(cdNeuAnlInstallierung.Tabelle.Rows(0).Item(LookupString(273314)).ToString())
        End If

        Return status
    End Function

#End Region


#Region "Hilfstypen"

    ''' <summary>
    ''' Identifies one assignment row that could not be resolved. RowId is its LookupString(166312)
    ''' value and ModID its module. SoderA is its herkunft, where 0 makes the protocol writers look
    ''' the person up through SecondaryConnection and any other value through FDB.
    ''' </summary>
    Public Class RowReference
        Public RowId As Integer
        Public ModID As Integer
        Public SoderA As Integer
    End Class

    ''' <summary>
    ''' Chooses the duplicate test in DoppelteZeilenZusammenfuehren. AllColumns compares only the
    ''' given key columns through Rows.Find, and CopiedColumns compares every column through a
    ''' Select filter.
    ''' </summary>
    Private Enum ColumnSelection As Integer
        AllColumns = 0
        CopiedColumns = 1
    End Enum

#End Region


End Module
