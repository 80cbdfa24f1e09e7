' Opens or creates one SigeAuf_ record, keyed by SD_ID, and hosts four MDI child forms: header,
' coordination, documentation and a walkthrough selection form. All four receive the same ObjID
' and permission level. Load reads the caller's public fields, takes a record lock or inserts a
' new row through NewObjID, and only then builds the children. Child activation and the menu items
' both route to the *Aufruf methods, which bring a child to the front and highlight its menu item
' through PositionBtnInit. The name text box holds the shared state: leaving it or closing the
' form writes the name back through NewObjID. A blank name blocks the close or deletes the record.
Imports lorreVel

Public Class frmSigeDirektstart
    ''' <summary>
    ''' A positive value makes Load open that existing record; otherwise Load inserts a new row and
    ''' NewObjID replaces this with the generated SD_ID.
    ''' </summary>
    Public ObjID As Int32 = -1

    ''' <summary>
    ''' 1= Hauptrecht
    ''' </summary>
    Public ObjAction As Int32 = -1
    ''' <summary>
    ''' On insert this is copied into SD_BST_ID when greater than 0. Load then overwrites it from
    ''' the stored SD_BST_ID when that column is not null, and it is the source argument of
    ''' CopySigePlanRecord.
    ''' </summary>
    Public BstId As Int32 = -1
    ''' <summary>
    ''' When True, Load copies plan data from BstId into the record after the record is known to
    ''' exist.
    ''' </summary>
    Public zuordnen As Boolean = False
    ''' <summary>
    ''' Initial name, used only when Load creates a new record.
    ''' </summary>
    Public Sigename As String = ""
    Dim neuangelegt As Boolean = False
    ''' <summary>
    ''' Set only when the requested record was not found, so FormClosing skips its empty-name
    ''' prompt.
    ''' </summary>
    Dim abgebrochen As Boolean = False
    ''' <summary>
    ''' Equals ObjID only for records that already existed when the form opened; FormClosing uses it
    ''' to refuse closing when such a record's name has been blanked.
    ''' </summary>
    Dim HauptID As Int32 = -1
    ''' <summary>
    ''' Effective permission level, capped by OrgRecht and forced to 1 by a read-only lock. Level 1
    ''' disables the controls, and drag-and-drop needs a level above 1.
    ''' </summary>
    Dim berechtigung As Int32

    ''' <summary>
    ''' Object-Name vor der Änderung festhalten.
    ''' </summary>
    ''' <remarks></remarks>
    Dim altname As String = ""

    ''' <summary>
    ''' Escape beim Ändern des Namens gedrückt?
    ''' </summary>
    ''' <remarks></remarks>
    Private esc As Boolean

    ''' <summary>
    ''' Created in Load after the record exists; each gets ObjID and berechtigung in its constructor
    ''' or properties.
    ''' </summary>
    Private WithEvents fDirKopf As frmSiGeDirektKopf = Nothing
    Private WithEvents fDirKoord As frmSigeDirKoord = Nothing
    Private WithEvents fDirDoku As frmSigeDirDoku = Nothing
    Private WithEvents fSgpBegProWahl As BeginProcessForm = Nothing

    Dim PosX As Int32

    ''' <summary>
    ''' Upper bound for berechtigung: for example, an access check returning 3 with OrgRecht 2
    ''' leaves 2.
    ''' </summary>
    Public OrgRecht As Int32 = 3
    ''' <summary>
    ''' Result of AcquireRecordLock: 0 closes the form, 1 makes it read-only.
    ''' </summary>
    Dim NewMode As Int32

    ''' <summary>
    ''' True until Load finishes. Showing the children raises MdiChildActivate and can move focus,
    ''' and this flag keeps those handlers from running early.
    ''' </summary>
    Dim formWirdGeladen As Boolean = True
    ''' <summary>
    ''' The header is saved before Close. Close then runs FormClosing, which writes the name again
    ''' through NewObjID.
    ''' </summary>
    Public Sub DirektClose()
        fDirKopf.Speichern()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub frmSigeDirektstart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            With Me
                If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

                .Icon = My.Resources.vzk
                'ToolBar Icon
                Me.DokumenteButton.Image = My.Resources.vts.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Me.DokumenteButton.Image.Tag = txtDok
                Me.BegProButton.Image = My.Resources.vts.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Me.BegProButton.Image.Tag = txtDok
                Me.CloseButton.Image = My.Resources.vuq.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Me.CloseButton.Image.Tag = txtBeg

                ' Called before the access check, so whatever it does happens even when that check
                ' closes the form.
                chkAppAge("", True)

                ' Existing records are checked with blattErstellen, new ones with Nothing.
                If ObjID > 0 Then
                    berechtigung = AppGlobals.CheckAccessAndClose(Me.Controls, Me, blattErstellen)
                Else
                    berechtigung = AppGlobals.CheckAccessAndClose(Me.Controls, Me, Nothing)
                End If
                If OrgRecht < berechtigung Then berechtigung = OrgRecht

                If ObjID > 0 Then

                    ' Objekt-Kopf-Daten laden
                    Dim DKD As DBDaten = New DBDaten(AppGlobals.FDB)
                    DKD.HoleDaten(strSQlDirKopf & ObjID.ToString, True, False)

                    ' No row for the requested ID: the dialog ends with Abort, and abgebrochen
                    ' makes FormClosing skip the name prompt.
                    If DKD.AnzahlZeilen = 0 Then
                        MsgBox("Fehlerhafter Aufnahmeaufruf! Das gewählte Objekt wurde nicht in der DB gefunden.", MsgBoxStyle.Information, strWegweiser)
                        abgebrochen = True
                        Me.DialogResult = Windows.Forms.DialogResult.Abort
                        Me.Close()
                        Exit Sub
                    End If

                    Me.NameTextBox.Text = DKD.Tabelle.Rows(0).Item("SD_Name").ToString

                    ' altname is set only on this path, so for a new record it stays empty and
                    ' txtSigeDirektname_Leave never saves.
                    HauptID = ObjID
                    'Gründung des val. Namens 
                    altname = NameTextBox.Text

                    'Recht laden
                    NewMode = CInt(DatabaseMaintenance.AcquireRecordLock("SigeAuf_", "SD_ID", ObjID, "SD_Code", berechtigung, True))
                    ' A lock result of 0 ends Load; the children are never created.
                    If NewMode = 0 Then Me.Close() : Exit Sub
                    If NewMode = 1 Then berechtigung = 1
                Else


                    Me.NameTextBox.Text = Sigename
                    ' The row is inserted immediately, so every child form below receives a real
                    ' SD_ID instead of -1.
                    NewObjID()
                    'Objekt sofort anlegen
                    neuangelegt = True
                End If

                ' Runs for both paths and re-reads the row to pick up a stored SD_BST_ID,
                ' including one written by NewObjID.
                Dim DBVersuch As DBDaten = New DBDaten(AppGlobals.FDB)
                DBVersuch.HoleDaten(strSQlDirKopf & ObjID.ToString, True, False)
                If DBVersuch.AnzahlZeilen = 1 Then
                    If Not DBVersuch.Tabelle.Rows(0).Item("SD_BST_ID") Is DBNull.Value Then BstId = CInt(DBVersuch.Tabelle.Rows(0).Item("SD_BST_ID").ToString)
                End If

                If berechtigung = 1 Then AppGlobals.SetControlsEnabled(Me.Controls, False)

                ' Must come after NewObjID, because the copy targets ObjID.
                If zuordnen Then PrintHelpers.CopySigePlanRecord(BstId, ObjID)

                ' The header is created first; NewObjID only saves it once fDirKopf is not
                ' Nothing.
                fDirKopf = New frmSiGeDirektKopf(ObjID, berechtigung)
                fDirKopf.MdiParent = Me
                fDirKopf.Show()


                fDirKoord = New frmSigeDirKoord(ObjID, berechtigung)
                fDirKoord.MdiParent = Me
                ' When the coordination form raises Neuladen, the documentation view reloads.
                AddHandler fDirKoord.Neuladen, AddressOf LadeDoku
                fDirKoord.Show()

                fDirDoku = New frmSigeDirDoku(ObjID, berechtigung)
                fDirDoku.MdiParent = Me
                fDirDoku.Show()

                ' Begehungsbereich/Begehungpersonen: Auswahl für SigeDirekt laden
                ' einblenden immer
                fSgpBegProWahl = New BeginProcessForm
                fSgpBegProWahl.bAusSige = True

                fSgpBegProWahl.FormBorderStyle = FormBorderStyle.None
                fSgpBegProWahl.ControlBox = False
                fSgpBegProWahl.ShowInTaskbar = False
                fSgpBegProWahl.StartPosition = FormStartPosition.WindowsDefaultLocation
                fSgpBegProWahl.WindowState = FormWindowState.Maximized
                fSgpBegProWahl.HauptNr = ObjID 'Die Objekt id wird übergeben an die Begehungsform 
                fSgpBegProWahl.Begartpara = 2
                fSgpBegProWahl.MdiParent = Me
                fSgpBegProWahl.PermissionLevel = berechtigung
                fSgpBegProWahl.pnlBegehungsbereiche.Visible = True

                ' Begehungsbereiche in Extrapanel 
                Dim bp_loc As Point = fSgpBegProWahl.pnlBegehungsbereiche.Location
                ' Moves pnlBegehungsbereiche 4 to the right and 6 down from its own position inside the selection
                ' form.
                bp_loc.X = bp_loc.X + 4
                bp_loc.Y = bp_loc.Y + 6
                fSgpBegProWahl.pnlBegehungsbereiche.Location = bp_loc

                fSgpBegProWahl.Show()

                ' The header is shown on top at start and its menu item highlighted.
                fDirKopf.BringToFront()
                PositionBtnInit(fDirKopf)

                ' colMndFld marks an empty mandatory name.
                If NameTextBox.Text.Trim = "" Then
                    NameTextBox.BackColor = colMndFld
                End If

                setDokuText()

                ' -1 by -1 is the marker written by the Closing handler for a maximised window. A
                ' width of 0 means no size was saved, so the form is only centred. CenterToParent
                ' is the fallback when pfcCenterFrm returns False.
                If My.Settings.frmSigeDiStartSize.Width = -1 And My.Settings.frmSigeDiStartSize.Height = -1 Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If My.Settings.frmSigeDiStartSize.Width <> 0 Then
                        Me.Size = My.Settings.frmSigeDiStartSize
                        If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
                    Else
                        If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
                    End If
                End If

            End With
            ' Cleared only on success; if Load throws, the Leave and MdiChildActivate handlers
            ' stay disabled.
            formWirdGeladen = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try


    End Sub

    ''' <summary>
    ''' getBtnPic receives the current image and True on hover or False on leave, and returns the
    ''' image to show.
    ''' </summary>
    Private Sub btnTools_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DokumenteButton.MouseHover, CloseButton.MouseHover, BegProButton.MouseHover
        Dim tmp As Button = CType(sender, Button)
        tmp.Image = modShared.btnPics.getBtnPic(tmp.Image, True)
    End Sub

    Private Sub btnTools_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DokumenteButton.MouseLeave, CloseButton.MouseLeave, BegProButton.MouseLeave
        Dim tmp As Button = CType(sender, Button)
        tmp.Image = modShared.btnPics.getBtnPic(tmp.Image, False)
    End Sub

    ''' <summary>
    ''' Für Name und ID neue Objektnummer holen
    ''' </summary>
    Private Sub NewObjID()
        ' Inserts a new header row when ObjID is below 1; otherwise writes the text box name into
        ' the existing row. In both cases the header child is then saved if it exists.
        Try
            Dim DR As DataRow

            Dim DirKopf As DBDaten = New DBDaten(AppGlobals.FDB)

            ' wenn bereits eine neue sige_direkt-Nr. geholt wurde, 
            If Not ObjID >= 1 Then
                ' Querying ID -1 yields an empty table that still has the schema, so a new row can
                ' be built and added.
                DirKopf.HoleDaten(strSQlDirKopf & "-1")
                DR = DirKopf.Tabelle.NewRow
                DR("SD_Name") = Me.NameTextBox.Text
                If BstId > 0 Then
                    DR("SD_BST_ID") = BstId
                End If
                DR("SD_aktiv") = True
                DirKopf.Tabelle.Rows.Add(DR)
                DirKopf.Speichern()
                ' Relies on Speichern filling the generated SD_ID back into the added row.
                ObjID = CInt(DirKopf.Tabelle.Rows(0).Item("SD_ID").ToString)
                ' The copy lists are reset to exactly one pair: new ID to source BstId.
                DatabaseUpdater.CopiedTargetIds.Clear()
                DatabaseUpdater.CopiedSourceIds.Clear()
                DatabaseUpdater.CopiedTargetIds.Add(ObjID)
                DatabaseUpdater.CopiedSourceIds.Add(BstId)

                'Für Akt-Merkliste ObjID und auch  BST_Id auf Kopfobjekt setzen

                NewMode = CInt(DatabaseMaintenance.AcquireRecordLock("SigeAuf_", "SD_ID", ObjID, "SD_Code", berechtigung, True))
            Else
                ' Update path: the row for the current ObjID is reloaded before the name is
                ' changed.
                DirKopf.HoleDaten(strSQlDirKopf & ObjID.ToString)
                ' Only when the stored name is still empty is the new name checked with
                ' ConfirmExistingRecord; a False result returns focus and leaves the row unsaved.
                If DirKopf.Tabelle.Rows(0).Item("SD_Name").ToString = "" Then
                    If Not DocumentTools.ConfirmExistingRecord("SigeDirekt", "SD_Name", Me.NameTextBox.Text, "", "") Then
                        Me.NameTextBox.Focus()
                        Exit Sub
                    End If
                End If
                DirKopf.Tabelle.Rows(0).Item("SD_Name") = Me.NameTextBox.Text

                DirKopf.Speichern()
            End If

            ' During Load fDirKopf is still Nothing, so only the row itself is saved.
            If Not fDirKopf Is Nothing Then
                fDirKopf.Speichern()
            End If


            Exit Sub
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a renamed existing record when focus leaves the box. It does nothing during Load or
    ''' when altname is empty, i.e. for new records.
    ''' </summary>
    Private Sub txtSigeDirektname_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameTextBox.Leave
        If formWirdGeladen Then Exit Sub
        If altname <> "" Then
            ' A blank entry is rejected and the old name restored; for example "   " trims to
            ' length 0.
            If NameTextBox.Text.Trim(" "c).Length = 0 Then
                MsgBox("Bitte geben Sie einen Aufnahmenamen ein!", MsgBoxStyle.Information, strWegweiser)
                NameTextBox.Focus()
                NameTextBox.Text = altname
            Else
                ' The name is written through NewObjID only when NamemitSonderzeichen returns
                ' False.
                If Not NamemitSonderzeichen(CType(Me.NameTextBox, Control), False, True) Then
                    NewObjID()

                End If
            End If
        End If
    End Sub
    Private Sub txtDirektName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameTextBox.TextChanged
        ' Keeps the mandatory-field colour in sync with the text as it is typed.
        If NameTextBox.Text.Trim = "" Then
            NameTextBox.BackColor = colMndFld
        Else
            NameTextBox.BackColor = Color.White
        End If
    End Sub

    Private Sub txtSigeDirektname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NameTextBox.KeyDown
        ' Escape restores the name held in altname and sets esc, which makes btnDok_DragEnter
        ' return early.
        If e.KeyCode = Keys.Escape Then
            Me.NameTextBox.Text = altname
            esc = True
        End If
    End Sub

    Private Sub frmSigeDirektstart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' An existing record whose name was cleared cannot be closed; the user must enter a
            ' name first.
            Dim dontSave As Boolean = String.Equals(NameTextBox.Text.Trim, "") And HauptID > 0

            If dontSave Then
                Dim msgr As MsgBoxResult = MsgBox("Aufnahmename wurde gelöscht. Die Daten werden nicht gespeichert!", MsgBoxStyle.Information, strWegweiser)
                NameTextBox.Focus()

                e.Cancel = True
                Exit Sub
            End If

            'Fenstergröße und Position speichern

            Dim PivDi As Size
            If Me.WindowState = FormWindowState.Maximized Then
                PivDi.Width = -1
                PivDi.Height = -1
            End If

            ' The location is stored here under frmSigeDirektstart, while the Closing handler
            ' stores it under frmSgpClsStart.
            My.Settings.frmSigeDirektstart = Me.Location
            My.Settings.Save()


            ' Reached with an empty name only for records created in this session. OK deletes the
            ' SigeAuf_ row and returns before NewObjID; Cancel keeps the form open.
            If NameTextBox.Text.Trim = "" Then
                If abgebrochen Then Exit Sub
                Dim resulter As DialogResult = MessageBox.Show("Alle Objekte MÜSSEN einen Namen haben!  Wenn Sie nein (NO) antworten, wird die Objekt-Aufnahme abgebrochen!", "Objektnamen einsetzen", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If resulter = DialogResult.OK Then
                    Dim Daten As New DBDaten(AppGlobals.FDB)

                    If ObjID > 0 Then
                        Daten.HoleDaten("SELECT  SD_ID FROM SigeAuf_ WHERE SD_ID=" & ObjID.ToString())
                        If Daten.AnzahlZeilen > 0 Then
                            Daten.Tabelle.Rows(0).Delete()
                            Daten.Speichern()
                            Exit Sub
                        End If
                    End If
                Else
                    e.Cancel = True
                End If
            End If
            ' Writes the final name and saves the header before the dialog result is set.
            NewObjID()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        Finally
            ' Runs on every pass through this handler with a positive ObjID, whether or not
            ' e.Cancel was set.
            If ObjID > 0 Then DatabaseMaintenance.ClearRecordLock("SigeAuf_", "SD_ID", ObjID.ToString)
        End Try
    End Sub

    Private Sub frmSigeDirektstart_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MdiChildActivate
        If formWirdGeladen Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The active child is identified by its TabIndex: 0 header, 1 coordination, 2
            ' documentation, 3 walkthrough selection. Each child form must keep its matching
            ' TabIndex for this routing to work.
            Select Case Me.ActiveMdiChild.TabIndex
                Case 0
                    SigeDirektAufruf()
                Case 1
                    KoordinationAufruf()
                Case 2
                    PlanKoordAufruf()
                Case 3
                    BegProAufruf()
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shared by child activation and the menu, so the highlight and the visible child stay in
    ''' step.
    ''' </summary>
    Private Sub SigeDirektAufruf()
        Try
            PositionBtnInit(fDirKopf)
            'Ausgabe im Vordergrund
            fDirKopf.BringToFront()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try
    End Sub

    Private Sub KoordinationAufruf()
        Try
            PositionBtnInit(fDirKoord)
            'Ausgabe im Vordergrund
            fDirKoord.BringToFront()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try
    End Sub

    Private Sub PlanKoordAufruf()
        Try
            ' The documentation is reloaded on every activation so that it shows data changed in
            ' the other children.
            PositionBtnInit(fDirDoku)
            ' beim Aufrufen von frmSigeDirDoku Prozedur Laden aufrufen, um die neuen Daten anzuzeigen
            fDirDoku.Laden()
            'Ausgabe im Vordergrund
            fDirDoku.BringToFront()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a name. It lists the walkthrough documents of type 3a or 3b linked to this record,
    ''' fills in missing dates and times, then configures and shows the selection form.
    ''' </summary>
    Private Sub BegProAufruf()
        Try
            If NameTextBox.Text.Trim(" "c).Length = 0 Then
                Dim mb As MsgBoxResult = MsgBox("Bitte geben Sie einen Aufnahmenamen ein!", MsgBoxStyle.Information, strWegweiser)
                NameTextBox.Focus()
                Exit Sub
            End If

            'Übergabe an die Begehungsform 
            Dim sqlQuery As String = "SELECT  D.Code AS Dokumenttyp, D.Nr , D.BefID, B.Begehungs_Nr AS Begehung, B.Datum, B.Uhrzeit," &
                                " B.Name ||' - Begehung '|| B.Begehungs_Nr AS Name "
            ' The join takes date, time and the composed display name from Dok_BefKopf for each
            ' document row.
            sqlQuery &= " FROM Dok_Det as D  " &
                            " LEFT JOIN Dok_BefKopf as B on B.ID = D.BefID"
            sqlQuery = sqlQuery & " WHERE (D.Code = '3a' OR D.Code = '3b')" &
                            " And Ziel_ID = " & ObjID

            Dim BegDaten As DBDaten = New DBDaten(AppGlobals.FDB)
            BegDaten.HoleDaten(sqlQuery, True, False)
            ' Without any linked walkthrough the selection form is not shown.
            If BegDaten.AnzahlZeilen = 0 Then
                MsgBox("Für diese Aufnahme sind keine Begehungen vorhanden!", MsgBoxStyle.Information, strWegweiser)
                Exit Sub
            End If

            ' Begehungen ohne Datum oder Uhrzeit nachtragen
            For zeile As Integer = 0 To BegDaten.Tabelle.Rows.Count - 1
                ' A missing Datum or Uhrzeit is set in the database to the current date or time.
                ' With only Datum null and BefID 17 the statement is "UPDATE Dok_BefKopf SET Datum
                ' = date('now') WHERE ID = 17"; with both null, a comma joins the two assignments.
                If BegDaten.Tabelle.Rows(zeile).Item("Datum") Is DBNull.Value OrElse BegDaten.Tabelle.Rows(zeile).Item("Uhrzeit") Is DBNull.Value Then
                    Dim Korrektur As DBDaten = New DBDaten(AppGlobals.FDB)
                    Korrektur.HoleDaten("SELECT * FROM Dok_BefKopf WHERE ID = -1", True, False)
                    Dim sqlUpdate As String = "UPDATE Dok_BefKopf SET "
                    Dim mitKomma As Boolean = False
                    If BegDaten.Tabelle.Rows(zeile).Item("Datum") Is DBNull.Value Then
                        sqlUpdate &= "Datum = date('now')"
                        mitKomma = True
                    End If
                    If BegDaten.Tabelle.Rows(zeile).Item("Uhrzeit") Is DBNull.Value Then
                        If mitKomma Then sqlUpdate &= ", "
                        sqlUpdate &= "Uhrzeit = time('now')"
                    End If
                    sqlUpdate = sqlUpdate & " WHERE ID = " & BegDaten.Tabelle.Rows(zeile).Item("BefID").ToString
                    ' The UPDATE statement is run through HoleDaten.
                    Korrektur.HoleDaten(sqlUpdate, True, False)
                End If
            Next

            PositionBtnInit(fSgpBegProWahl)

            With fSgpBegProWahl
                ' Auswahl-Form
                .offTop = 0
                ' The preparation selector and Panel1 are hidden, leaving only the area and person
                ' selection for this record.
                .cbofSgpAuswahlVorbereitung.Visible = False
                .Panel1.Visible = False

                ' Fensterbeschriftung
                .Text = strBegehungUebersicht
                .lblBereichHeader.Text = "Begehung: "
                .lblBereichHeader.ForeColor = Color.Black
                .lblBereichHeader.Font = gFntTtl3

                ' The name is passed before the lists are filled.
                .Hauptname = NameTextBox.Text

                ' erst die Vorauswahl holen:
                ' und dann ...
                ' ... die Personenliste je nach Ziel(art) neu laden.
                .FuerSigeDirektFuellen()
                .Personenlisteladen()

                .BringToFront()

                Dim BoSize As Size

                BoSize.Width = CInt(330 * DatabaseUpdater.UiScale)
                BoSize.Height = CInt(200 * DatabaseUpdater.UiScale)
                ' The final size is half the container width minus 60 and the areas panel height;
                ' a 1200-pixel-wide form gives a 540-pixel-wide box.
                BoSize.Width = CInt(Me.Width / 2 - 60)
                BoSize.Height = fSgpBegProWahl.pnlBereiche.Height

                .objBO_s.Size = BoSize

                Dim BoLocation As Point
                ' The box is placed to the right of the areas panel: 50 pixels past its width and
                ' 15 below its top.
                BoLocation.Y = fSgpBegProWahl.pnlBereiche.Top + 15
                BoLocation.X = fSgpBegProWahl.pnlBereiche.Width + 50


                .objBO_s.Text = "Hier die Begehungen für: " & NameTextBox.Text & vbNewLine & " entweder neu hinzufügen, oder vorhandene Begehungen bearbeiten!"
                .objBO_s.Visible = True
                .objBO_s.Location = BoLocation
                .objBO_s.BringToFront()


                If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(fSgpBegProWahl.Name & cFensterAufruf)
                ' Nach Laden der Bereiche die Spezifischen Bereiche und Personen einfärben
                .FlexFormen()

            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try

    End Sub

    ''' <summary>
    ''' The menu items call the same routines as child activation.
    ''' </summary>
    Private Sub tsBtnPlanKopf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PlanKopfMenuItem.Click

        SigeDirektAufruf()
    End Sub

    Private Sub tsBtnPlanKoord_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SigeDirKoordMenuItem.Click
        KoordinationAufruf()

    End Sub

    Private Sub tsDirDoku_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SigeDirDokuMenuItem.Click
        PlanKoordAufruf()

    End Sub

    Private Sub tsBegPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BegehungMenuItem.Click
        BegProAufruf()

    End Sub

    ''' <summary>
    ''' All four menu items are first reset to the Control colour. Then only the item whose form is
    ''' f, compared by reference, gets ControlLight. BegProButton is visible only while the
    ''' walkthrough form is current.
    ''' </summary>
    Private Sub PositionBtnInit(ByVal f As Form)
        Try
            ' Reset
            PlanKopfMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            SigeDirKoordMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            SigeDirDokuMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)
            BegehungMenuItem.BackColor = Color.FromKnownColor(KnownColor.Control)

            Dim colMenuTS As Color = Color.FromKnownColor(KnownColor.ControlLight)
            BegProButton.Visible = False

            ' aktuell position 
            If f Is fDirKopf Then
                PlanKopfMenuItem.BackColor = colMenuTS
            End If
            If f Is fDirKoord Then
                SigeDirKoordMenuItem.BackColor = colMenuTS
            End If
            If f Is fDirDoku Then
                SigeDirDokuMenuItem.BackColor = colMenuTS
            End If
            If f Is fSgpBegProWahl Then
                BegehungMenuItem.BackColor = colMenuTS
                BegProButton.Visible = True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try

    End Sub

    ''' <summary>
    ''' Neu laden der Dokumentierung(SigeDirDoku)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LadeDoku()
        ' Handler for the coordination form's Neuladen event, wired in Load.
        fDirDoku.Laden()
    End Sub

    ''' <summary>
    ''' Hilfe zum aktiven Fenster anzeigen
    ''' </summary>
    Private Sub picF1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picF1.Click
        ' Opens the help section named after the active child, falling back to this form's name.
        If Me.ActiveMdiChild Is fDirKopf Then
            lorreVel.Hilfe.pdfNamedDest("frmSiGeDirektKopf")
        ElseIf Me.ActiveMdiChild Is fDirKoord Then
            lorreVel.Hilfe.pdfNamedDest("frmSigeDirKoord")
        ElseIf Me.ActiveMdiChild Is fDirDoku Then
            lorreVel.Hilfe.pdfNamedDest("frmSigeDirDoku")
        ElseIf Me.ActiveMdiChild Is fSgpBegProWahl Then
            lorreVel.Hilfe.pdfNamedDest("frmBegProAuswahl")
        Else
            lorreVel.Hilfe.pdfNamedDest(Me.Name)
        End If
    End Sub

    ''' <summary>
    ''' Hilfefilm zum aktiven Fenster anzeigen
    ''' </summary>
    Private Sub picF1Film_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Has no walkthrough branch, so for that child it falls back to this form's name. It also
        ' has no Handles clause.
        If Me.ActiveMdiChild Is fDirKopf Then
            Hilfe.showFilm("frmSiGeDirektKopf")
        ElseIf Me.ActiveMdiChild Is fDirKoord Then
            Hilfe.showFilm("frmSigeDirKoord")
        ElseIf Me.ActiveMdiChild Is fDirDoku Then
            Hilfe.showFilm("frmSigeDirDoku")
        Else
            Hilfe.showFilm(Me.Name)
        End If
    End Sub

    ''' <summary>
    ''' Impplementierung Draganddrop für die Dokumentation
    ''' </summary>
    Private Sub btnDok_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DokumenteButton.DragEnter
        Dim x As MsgBoxResult
        ' Drops are accepted only with a permission above 1, when Escape has not been pressed, and
        ' only for file lists. Otherwise Effect stays None and the drop is refused.
        If berechtigung > 1 Then

            If esc Then Exit Sub
            ' With ObjID 0 the user is first asked to create the record through NewObjID.
            If ObjID = 0 Then
                x = MsgBox(strDirektstartUeber, MsgBoxStyle.YesNo, strWegweiser)
                If x = MsgBoxResult.Yes Then Me.NewObjID() Else Exit Sub
            End If
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.All
            End If
        End If
    End Sub
    ''' <summary>
    ''' Zuweisung der Datei in der Datenbank und datei in Dateiverzeichnis speichern
    ''' </summary>
    Private Sub btnDok_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DokumenteButton.DragDrop
        ' Each non-empty dropped path opens the document form for the SigeDirekt table and this
        ' ObjID. The button text is refreshed after every file.
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If files.Length > 0 Then
            For Each f As String In files
                If f.Length > 0 Then
                    DocumentTools.OpenDocumentForm(f, "SigeDirekt", ObjID.ToString)
                    ' Dok-Buttontext Laden
                    setDokuText()
                End If
            Next
        End If
    End Sub

    Private Sub setDokuText()

        ' getDokBtnText returns the button text at index 0 and the tooltip at index 1.
        Dim arrDokTxtUndTooltip() As String = getDokBtnText(AppGlobals.FDB, "SigeDirekt", ObjID)

        ' Text des "Dok-Buttons"
        Me.DokumenteButton.Text = arrDokTxtUndTooltip(0)

        ' Tooltip des "Dok-Buttons"
        Me.HelpToolTip.SetToolTip(DokumenteButton, arrDokTxtUndTooltip(1))

    End Sub

    ''' <summary>
    ''' Without a saved record the user must confirm its creation. The document manager then opens
    ''' modally for this record, with the current permission and name, faded in and out around the
    ''' dialog.
    ''' </summary>
    Private Sub tsDokumente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DokumenteButton.Click
        Try
            Dim x As MsgBoxResult
            If ObjID < 1 Then
                x = MsgBox(strDirektstartUeber, MsgBoxStyle.YesNo, strWegweiser)
                If x = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Me.NewObjID()
                End If
            End If

            Dim dokFrm As frmDokuVerwaltung

            dokFrm = New frmDokuVerwaltung()
            With dokFrm
                .Tabelle = "SigeDirekt"
                .ExtNr = ObjID.ToString
                dokFrm.PrmSt = berechtigung
                .Aufruftext = cSigeDirektText & Me.NameTextBox.Text & cSigeDirekttext2
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With

            ' Refreshes the button text so it reflects documents added or removed in the dialog.
            setDokuText()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try
    End Sub

    Private Sub frmSigeaDirektstart_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Puts the cursor straight into the name box when the name is still empty.
        If Me.NameTextBox.Text.Trim = "" Then Me.NameTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Same steps as tsDokumente_Click, but it has no Handles clause.
    ''' </summary>
    Private Sub btnTools_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim x As MsgBoxResult
            If ObjID < 1 Then
                x = MsgBox(strDirektstartUeber, MsgBoxStyle.YesNo, strWegweiser)
                If x = MsgBoxResult.No Then

                    Exit Sub
                Else
                    Me.NewObjID()
                End If
            End If

            Dim dokFrm As frmDokuVerwaltung
            dokFrm = New frmDokuVerwaltung()


            With dokFrm
                .Tabelle = "SigeDirekt"
                .ExtNr = ObjID.ToString
                dokFrm.PrmSt = berechtigung
                .Aufruftext = cSigeDirektText & Me.NameTextBox.Text & cSigeDirekttext2
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With

            setDokuText()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , modSigeDirekt.txtFehlerMeldung)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ' Saves the header and closes with OK.
        DirektClose()
    End Sub

    Private Sub BgsSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BegProButton.Click
        ' This button is visible only while the walkthrough form is current, as set by
        ' PositionBtnInit.
        fSgpBegProWahl.Schliessen()
    End Sub


    Private Sub frmSigeDirektstart_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ed1 As Size
        ' A maximised window is stored as -1 by -1, the marker Load checks to restore the
        ' maximised state; otherwise the actual size is stored.
        Dim hrz As Boolean = Me.WindowState = FormWindowState.Maximized

        'Fenstergröße und Position speichern

        If hrz Then
            ed1.Width = -1
            ed1.Height = -1
            My.Settings.frmSigeDiStartSize = ed1
        Else
            My.Settings.frmSigeDiStartSize = Me.Size
        End If

        ' The location goes to frmSgpClsStart, and the settings are saved again after the size is
        ' set.
        My.Settings.frmSgpClsStart = Me.Location
        My.Settings.Save()

    End Sub


End Class
