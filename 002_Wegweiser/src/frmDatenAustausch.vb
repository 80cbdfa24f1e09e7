''' <summary>
''' Lets the user pick a second database, checks that it matches the running program's major
''' version, lists the program parts the user may take items from, and copies the selected rows into
''' the current database, AppGlobals.FDB. The browse button runs sbFilm, which sets isAdmin and
''' writes the chosen path into SourcePathBox. That triggers txtDatenquelle_TextChanged, which
''' connects through this_DBVerbinden, and this_DBVerbinden rebuilds the combo through
''' sbCmbProgTeil_Add. A combo selection then runs cmbProgTeilRefresh, which fills ItemsListView
''' through sbQuelleInLV and stores each source DataRow in the item's Tag. The import button reads
''' those Tags and calls the copy routine that matches the combo text; the source connection dbVerb
''' is shared by all these steps and is closed on every reconnect and when the form closes.
''' </summary>
Public Class frmDatenAustausch
    ''' <summary>
    ''' Background width and height scaled by UiScale and passed to sbBckCol on each paint; at scale
    ''' 2 they become 90 and 300.
    ''' </summary>
    Private fw As Short = CShort(45 * DatabaseUpdater.UiScale)
    Private fh As Short = CShort(150 * DatabaseUpdater.UiScale)


    ''' <summary>
    ''' Kann vom aufrufenden Formular gefüllt werden.
    ''' </summary>
    Public progType As String = ""
    ''' <summary>
    ''' Combo index whose rows were last loaded into the list; set to -1 on load and updated at the
    ''' end of each cmbProgTeilRefresh.
    ''' </summary>
    Private actSelectedCmbProgTeil As Integer
    ''' <summary>
    ''' Connection to the source database. this_DBVerbinden replaces it ByRef, sbQuelleInLV reads
    ''' the list rows through it, and the copy routines use it as their source; it is disconnected
    ''' before each new connect and in FormClosing.
    ''' </summary>
    Private dbVerb As lorreVel.DatenbankVerbindung
    ''' <summary>
    ''' Chooses which connection type this_DBVerbinden opens and whether sbCmbProgTeil_Add runs
    ''' per-user rights checks; it is True after load and sbFilm changes it according to the dialog
    ''' choice.
    ''' </summary>
    Private isAdmin As Boolean

#Region "Form Events"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Paints the form background through sbBckCol on every repaint, using the scaled fw and fh
    ''' instead of the real client size.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        '  Hintergrund für Form einstellen
        lorreVel.modShared.sbBckCol(Me, e, fw, fh, 0, 0)
    End Sub

#End Region  'Form Events 

    ''' <summary>
    ''' Closing raises FormClosing, which disconnects dbVerb and saves the form position.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prepares images, fonts and a provisional combo list; the combo is cleared and refilled once
    ''' a source database has connected.
    ''' </summary>
    Private Sub frmDatenAustausch_Load(sender As Object, e As EventArgs) Handles Me.Load
        With Me

            .Font = lorreVel.modShared.gFntStd

            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' When pfcCenterFrm reports that it did not place the form, the form is centred on its
            ' parent instead.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                CenterToParent()
            End If

            .Icon = My.Resources.Favicon001

            ' The logo is half the scaled offsets, so offsets of 200 and 100 give a 100 by 50
            ' thumbnail.
            Me.LogoPanel.BackgroundImage = My.Resources.MN_Database002.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.CloseButton.Image = My.Resources.Close_Alt001.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.CloseButton.Image.Tag = ResourceStrings.LookupString(29917)
            Me.ImportButton.Image = My.Resources.Import_Datenbank_Alt001.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.ImportButton.Image.Tag = ResourceStrings.LookupString(29829)

            .HeaderTitle.ForeColor = AppGlobals.ButtonColor
            .HeaderTitle.Font = lorreVel.modShared.gFntTtl2

            .CameraIcon.Visible = DatabaseUpdater.show4WegweiserFilm
            .ToolTips.SetToolTip(Me.CameraIcon, ResourceStrings.LookupString(53087))

            ' With no progType from the caller, every program part is listed, and two entries
            ' appear only when their setting is on; otherwise the combo holds just the caller's
            ' progType.
            If Me.progType = "" Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(43860))
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(80238))
                'SiGe-Box nur zeigen, wenn in Grundeinstellungen eingeschaltet
                If My.Settings.showSiGeCl Then
                    Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(218886))
                End If
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(132793))
                'SiGe-Alt-Box nur zeigen, wenn in Grundeinstellungen eingeschaltet
                If My.Settings.showSiGeAl Then
                    Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(218997))
                End If
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(218976))
            Else
                Me.ProgTypeCombo.Items.Add(progType)
            End If

            ' Import stays disabled until a list item is selected, and isAdmin defaults to True so
            ' a path typed before browsing connects in admin mode.
            Me.ImportButton.Enabled = False
            actSelectedCmbProgTeil = -1
            Me.isAdmin = True

            ' Result 0 closes the form, 1 disables every control and 2 enables them all; any other
            ' value leaves the controls as they are.
            If DatabaseUpdater.AlreadyResolved Then
                Select Case AppGlobals.CheckAccessAndClose(Controls, Me, ResourceStrings.LookupString(62521))
                    Case 0
                        Me.Close()
                    Case 1
                        AppGlobals.SetControlsEnabled(Me.Controls, False)
                    Case 2
                        AppGlobals.SetControlsEnabled(Me.Controls, True)
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shared by both buttons: getBtnPic with True swaps in the hover image, and the MouseLeave
    ''' handler below swaps back with False.
    ''' </summary>
    Private Sub btnImport_MouseHover(sender As Object, e As EventArgs) Handles ImportButton.MouseHover, CloseButton.MouseHover
        Dim tempBtn As Button = DirectCast(sender, Button)
        tempBtn.Image = lorreVel.modShared.btnPics.getBtnPic(tempBtn.Image, True)
    End Sub

    Private Sub btnImport_MouseLeave(sender As Object, e As EventArgs) Handles ImportButton.MouseLeave, CloseButton.MouseLeave
        Dim tempBtn As Button = DirectCast(sender, Button)
        tempBtn.Image = lorreVel.modShared.btnPics.getBtnPic(tempBtn.Image, False)

    End Sub

    ''' <summary>
    ''' Runs on every change of the path text, including the assignment made by sbFilm. The
    ''' connection's DataSource or its Database name is compared with the new text, depending on
    ''' whether the DB type matches the looked-up string. If they are equal, a message appears and
    ''' the method returns early, leaving the group boxes as they were.
    ''' </summary>
    Private Sub txtDatenquelle_TextChanged(sender As Object, e As EventArgs) Handles SourcePathBox.TextChanged
        'zu importierende Datenbank
        Dim isJV_DB As Boolean = String.Equals(AppGlobals.FDB.DBType.ToUpper(), ResourceStrings.LookupString(36317))
        Dim dummy1 As String
        Dim dummy2 As DataTable

        If isJV_DB Then
            dummy1 = AppGlobals.FDB.Verbindung.DataSource
        Else
            dummy1 = AppGlobals.FDB.Verbindung.Database
        End If
        If String.Equals(Me.SourcePathBox.Text, dummy1) Then
            MsgBox(ResourceStrings.LookupString(218960), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(218262))

            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim isOK As Boolean = False

        ' Any earlier source connection is closed first, so at most one source connection is open
        ' while the new path is tried.
        Try
            If Not dbVerb Is Nothing Then
                If dbVerb.IstVerbunden Then dbVerb.Trennen()
            End If

            ' Passing the field ByRef lets this_DBVerbinden replace dbVerb itself, so later list
            ' loads and copies use the new connection.
            If this_DBVerbinden(Me.SourcePathBox.Text, dbVerb) Then
                Dim DBDat As New lorreVel.DBDaten(dbVerb)
                DBDat.HoleDaten(ResourceStrings.LookupString(218251), True, False)
                If DBDat.AnzahlZeilen > 0 Then
                    dummy2 = DBDat.Tabelle
                    If Not dummy2 Is Nothing Then
                        If dummy2.Rows.Count > 0 Then
                            Dim tempStr As String = ""
                            tempStr = dummy2.Rows(0).Item(ResourceStrings.LookupString(21859)).ToString()
                            ' Only the leading characters are compared: with major version 7 a
                            ' stored value of 7.3 passes, while 6.9 shows the message and closes
                            ' the connection.
                            If tempStr.StartsWith(CStr(My.Application.Info.Version.Major)) Then
                                isOK = True
                            Else
                                MsgBox(ResourceStrings.LookupString(218341) & tempStr & ResourceStrings.LookupString(218166) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(218127), MsgBoxStyle.Information, ResourceStrings.LookupString(218526))
                                If dbVerb.IstVerbunden Then dbVerb.Trennen()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception during connect or query counts as a failed source, and this handler
            ' shows no message of its own.
            isOK = False
        End Try

        ' On success the groups are enabled and the list is reloaded for the current combo item,
        ' and import is disabled because the rebuilt list has no selection. On failure the groups
        ' are disabled while the combo stays usable.
        If isOK Then
            ProgramPartBox.Enabled = True
            ItemsBox.Enabled = True
            ImportBox.Enabled = True
            ProgTypeCombo.Enabled = True

            Me.cmbProgTeilRefresh()
            ImportButton.Enabled = False
        Else
            ProgramPartBox.Enabled = False
            ItemsBox.Enabled = False
            ImportBox.Enabled = False
            ProgTypeCombo.Enabled = True
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens dbVerb on src and returns True only when the connection exists and its State is Open.
    ''' In admin mode the file is first decrypted when IsUnencrypted is set, and a different
    ''' connection type and extra argument are used than in the other mode. Exceptions are reported
    ''' through jvErr and give False.
    ''' </summary>
    Private Function this_DBVerbinden(ByVal src As String, ByRef dbVerb As lorreVel.DatenbankVerbindung) As Boolean
        Dim rv As Boolean = False
        Dim IsOk As Boolean = False

        Try
            If Me.isAdmin = True Then
                If DatabaseUpdater.IsUnencrypted Then
                    clsVerschl.Entschlusseln(src, False)
                End If
                IsOk = True

                dbVerb = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(36317))
                dbVerb.Verbinden(src, ResourceStrings.LookupString(177854), False, True, True)
                ' The UI thread waits 500 ms here before the open state is checked below.
                System.Threading.Thread.Sleep(500)
            Else
                dbVerb = New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
                dbVerb.Verbinden(src, "", False, True, True)
            End If

            If Not dbVerb.Verbindung Is Nothing Then
                If dbVerb.Verbindung.State = ConnectionState.Open Then
                    rv = True
                    ' The combo is rebuilt as soon as the connection is open, before the caller
                    ' runs its version check, so a rejected database still leaves the rebuilt
                    ' combo in place.
                    sbCmbProgTeil_Add()
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return rv
    End Function

    ''' <summary>
    ''' Die Programmteile, für die der Benutzer Rechte hat, in die Auswahlliste laden.
    ''' </summary>
    Private Sub sbCmbProgTeil_Add()
        ' Collects six visibility flags and then rebuilds the combo from them. Admin mode grants
        ' every part, and two parts also depend on their settings. Otherwise the customer and
        ' admin IDs are looked up by the path text in AppGlobals.DataConnection, and full rights
        ' are given to user 1, to the matching admin, to server admins and to four looked-up path
        ' names; all other users are checked part by part through userCheckPrivate.
        Try
            Dim showFaelle As Boolean = False
            Dim showSiGe As Boolean = False
            Dim showAMshow As Boolean = False
            Dim showAlt As Boolean = False
            Dim showSonder As Boolean = False
            Dim ShowPsa As Boolean = False
            If Me.isAdmin Then
                showFaelle = True
                showSiGe = True
                If My.Settings.showSiGeCl Then showAMshow = True
                ShowPsa = True
                If My.Settings.showSiGeAl Then showAlt = True
                showSonder = True
            Else
                Dim KundID As Integer
                Dim AdmID As Integer
                Dim DBDat As New lorreVel.DBDaten(AppGlobals.DataConnection)
                'Kunden-ID bestimmen
                DBDat.HoleDaten(ResourceStrings.LookupString(218508) & Me.SourcePathBox.Text.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
                ' Rows(0) is read without checking the row count, so a path with no match throws
                ' and the catch reports it, leaving the combo unchanged.
                KundID = CInt(DBDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218583)).ToString)
                AdmID = CInt(DBDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218578)).ToString)

                ' The Or operators evaluate every operand; any single true condition grants all
                ' parts.
                If lorreVel.JVDB.gSQLAktUserID = 1 Or AdmID = lorreVel.JVDB.gSQLAktUserID Or lorreVel.JVDB.gAktUserIsSrvAdm Or Me.SourcePathBox.Text = ResourceStrings.LookupString(218586) Or Me.SourcePathBox.Text = ResourceStrings.LookupString(218563) Or Me.SourcePathBox.Text = ResourceStrings.LookupString(218572) Or Me.SourcePathBox.Text = ResourceStrings.LookupString(218421) Then
                    showFaelle = True
                    showSiGe = True
                    If My.Settings.showSiGeCl Then showAMshow = True
                    If My.Settings.showSiGeAl Then showAlt = True
                    showSonder = True
                Else
                    showFaelle = userCheckPrivate(KundID, ResourceStrings.LookupString(31934))
                    showSiGe = userCheckPrivate(KundID, ResourceStrings.LookupString(81815))
                    If My.Settings.showSiGeCl Then showAMshow = userCheckPrivate(KundID, ResourceStrings.LookupString(25388))
                    ShowPsa = userCheckPrivate(KundID, ResourceStrings.LookupString(26747))
                    If My.Settings.showSiGeAl Then showAlt = userCheckPrivate(KundID, ResourceStrings.LookupString(25396))
                    showSonder = userCheckPrivate(KundID, ResourceStrings.LookupString(81918))
                End If
            End If

            '** Programmteile in Drop-Down-Liste laden
            ItemsListView.Items.Clear()
            ' The list and the combo are cleared and refilled in a fixed order. A part is added
            ' only when its flag is set and progType is either empty or equal to that part's
            ' string; for example, a progType equal to the 80238 string with showSiGe True gives a
            ' single entry.
            ProgTypeCombo.Items.Clear()
            If showFaelle And (Me.progType = "" Or Me.progType = ResourceStrings.LookupString(43860)) Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(43860))
            End If
            If showSiGe And (Me.progType = "" Or Me.progType = ResourceStrings.LookupString(80238)) Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(80238))
            End If
            If showSonder And (Me.progType = "" Or Me.progType = ResourceStrings.LookupString(218976)) Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(218976))
            End If
            If ShowPsa And (Me.progType = "" Or Me.progType = ResourceStrings.LookupString(132793)) Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(132793))
            End If
            If showAMshow And (Me.progType = "" Or Me.progType = ResourceStrings.LookupString(218886)) Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(218886))
            End If
            If showAlt And (Me.progType = "" Or Me.progType = ResourceStrings.LookupString(218997)) Then
                Me.ProgTypeCombo.Items.Add(ResourceStrings.LookupString(218997))
            End If

            ' An empty combo means the user may import nothing from this source, which is shown by
            ' NoRightsLabel.
            If Me.ProgTypeCombo.Items.Count = 0 Then
                Me.NoRightsLabel.Visible = True
            Else
                Me.NoRightsLabel.Visible = False
            End If

        Catch Ex As Exception
            lorreVel.clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the current user may take the given program part from customer KundenID.
    ''' User 1 and server admins pass at once. Otherwise a general right (hatRecht) is needed first,
    ''' then a right for the part, and for one DB type there is a final GetAccessRight gate. After
    ''' an exception rv keeps whatever value it had reached.
    ''' </summary>
    Private Function userCheckPrivate(ByVal KundenID As Integer, ByVal Programmteil As String) As Boolean
        Dim rv As Boolean
        Try
            rv = False

            '** server admin has access to all databases
            If lorreVel.JVDB.gSQLAktUserID = 1 Or lorreVel.JVDB.gAktUserIsSrvAdm Then Return True

            Dim DBDat As New lorreVel.DBDaten(AppGlobals.DataConnection)
            Dim hatRecht As Boolean = False
            ' A path equal to the looked-up name plus the major version, for example name plus 7,
            ' grants the general right without any query.
            If Me.SourcePathBox.Text = ResourceStrings.LookupString(18190) & CStr(My.Application.Info.Version.Major) Then hatRecht = True

            DBDat.HoleDaten(ResourceStrings.LookupString(218430) & CStr(KundenID) & ResourceStrings.LookupString(218392) & CStr(lorreVel.JVDB.gSQLAktUserID) & ResourceStrings.LookupString(218378), True, False)
            If DBDat.AnzahlZeilen > 0 Then
                ' The count column of the first row is converted with CDbl, so a value of 3 grants
                ' the right and 0 does not; the second query below can also grant it.
                If CDbl(DBDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218471)).ToString) > 0 Then
                    hatRecht = True
                End If
            End If
            DBDat.HoleDaten(ResourceStrings.LookupString(218465) & CStr(KundenID) & ResourceStrings.LookupString(218443) & CStr(lorreVel.JVDB.gSQLAktUserID) & ResourceStrings.LookupString(54886), True, False)
            If DBDat.AnzahlZeilen > 0 Then
                If CDbl(DBDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218471)).ToString) > 0 Then
                    hatRecht = True
                End If
            End If
            If hatRecht Then
                ' The same path rule grants the part directly; otherwise a query for this part is
                ' run, and a second differently built query is tried only when the first did not
                ' grant it.
                If Me.SourcePathBox.Text = ResourceStrings.LookupString(18190) & CStr(My.Application.Info.Version.Major) Then rv = True
                DBDat.HoleDaten(ResourceStrings.LookupString(218430) & CStr(KundenID) & ResourceStrings.LookupString(218392) & CStr(lorreVel.JVDB.gSQLAktUserID) & ResourceStrings.LookupString(219897) & Programmteil & ResourceStrings.LookupString(22239), True, False)
                If DBDat.AnzahlZeilen > 0 Then
                    If CDbl(DBDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218471)).ToString) > 0 Then
                        rv = True
                    End If
                End If
                If rv = False Then
                    DBDat.HoleDaten(ResourceStrings.LookupString(218465) & CStr(KundenID) & ResourceStrings.LookupString(219897) & Programmteil & ResourceStrings.LookupString(219880) & CStr(lorreVel.JVDB.gSQLAktUserID) & ResourceStrings.LookupString(54886), True, False)
                    If DBDat.AnzahlZeilen > 0 Then
                        If CDbl(DBDat.Tabelle.Rows(0).Item(ResourceStrings.LookupString(218471)).ToString) > 0 Then
                            rv = True
                        End If
                    End If
                End If
            End If
            ' For the DB type matching the 33196 string, a user who is neither the owner nor a DB
            ' admin also needs GetAccessRight of at least 2 for the part; 1 revokes a right
            ' granted above.
            If rv Then
                If String.Equals(AppGlobals.FDB.DBType.ToUpper(), ResourceStrings.LookupString(33196)) Then
                    If Not (lorreVel.JVDB.gAktOwnerID = lorreVel.JVDB.gSQLAktUserID) And Not lorreVel.JVDB.gAktUserIsDbAdm Then
                        If AppGlobals.GetAccessRight(Programmteil) < 2 Then rv = False
                    End If
                End If
            End If
        Catch Ex As Exception
            lorreVel.clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return rv
    End Function

    ''' <summary>
    ''' Decides how the source path is chosen. When both updater flags hold and the backup path
    ''' lacks the looked-up suffix, a two-button dialog offers a file picker or a database selector.
    ''' When connections exist but are not resolved, the file picker opens directly in admin mode.
    ''' </summary>
    Private Sub sbFilm()
        Try
            If DatabaseUpdater.AlreadyResolved And DatabaseUpdater.DatabaseConnectionsCreated Then
                If Not AppGlobals.BackupSourcePath.EndsWith(ResourceStrings.LookupString(29307), StringComparison.OrdinalIgnoreCase) Then
                    Dim frmF1Auswahl As New lorreVel.frmAuswahl
                    With frmF1Auswahl
                        .lblAuswahl.Text = ResourceStrings.LookupString(176615)
                        .Text = ResourceStrings.LookupString(176498)
                        .btn1.Text = ResourceStrings.LookupString(176488)
                        .btn2.Text = ResourceStrings.LookupString(176476)
                        frmF1Auswahl.btn1.Image = My.Resources.Close_Alt001.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        frmF1Auswahl.btn2.Image = My.Resources.Close_Alt001.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        frmF1Auswahl.btn3.Image = My.Resources.help.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        frmF1Auswahl.ShowDialog()
                    End With

                    ' isAdmin is set before the path, because assigning the text raises
                    ' TextChanged synchronously and this_DBVerbinden reads isAdmin. Choice 0 uses
                    ' the file picker in admin mode and choice 1 the selector in the other mode;
                    ' any other result leaves the path unchanged. TextChanged fires only when the
                    ' text really changes.
                    Select Case frmF1Auswahl.iAuswahl
                        Case 0
                            Me.isAdmin = True
                            Me.SourcePathBox.Text = DatabaseMaintenance.PickDatabaseFile(Nothing)
                        Case 1
                            Me.isAdmin = False
                            Me.SourcePathBox.Text = DatabaseMaintenance.ShowDatabaseSelector("")
                    End Select
                Else
                    MsgBox(ResourceStrings.LookupString(219671), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                End If
            End If
            If DatabaseUpdater.DatabaseConnectionsCreated And Not DatabaseUpdater.AlreadyResolved Then
                Me.isAdmin = True
                Me.SourcePathBox.Text = DatabaseMaintenance.PickDatabaseFile(Nothing)
            End If

            ' Unless the data path is fixed, the folder of the current path text becomes
            ' DataFolderPath.
            If Not DatabaseUpdater.FixedDataPath Then DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(Me.SourcePathBox.Text)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' The browse button does nothing but run sbFilm.
    ''' </summary>
    Private Sub btnDatenbank_Click(sender As Object, e As EventArgs) Handles BrowseDatabaseButton.Click
        sbFilm()
    End Sub

    ''' <summary>
    ''' Die Daten der Quelldaten-Datenbank der Listview hinzufügen.
    ''' </summary>
    ''' <param name="BezugsDB">Tabelle der Quell-Datenbank, die verwendet wird.</param>
    ''' <param name="Feld">Tabellen-Feldname zur Anzeige.</param>
    ''' <param name="ListIndex">-1 = alle Datensätze, sonst nur Datensätze mit diesem Wert in der dritten Spalte.</param>
    Private Sub sbQuelleInLV(BezugsDB As String, Feld As String, ListIndex As Integer)
        Dim DB As lorreVel.DBDaten
        Dim SQL As String
        ' The query is built from a looked-up prefix, the table name, an extra clause only for the
        ' 78720 table, and a separator followed by Feld. Rows are then filtered on column index 2:
        ' -1 keeps all rows, 0, 1 and 2 keep rows whose third column equals that number, and any
        ' other value keeps none.
        Try
            Dim addit As Boolean = False
            Dim lvi As ListViewItem
            DB = New lorreVel.DBDaten(dbVerb)
            Me.ItemsListView.Items.Clear()

            SQL = ResourceStrings.LookupString(186556) & BezugsDB
            If String.Equals(BezugsDB, ResourceStrings.LookupString(78720)) Then
                SQL &= ResourceStrings.LookupString(220053)
            End If
            SQL = SQL & ResourceStrings.LookupString(186539) & Feld

            DB.HoleDaten(SQL, True, False)
            If DB.AnzahlZeilen > 0 Then
                For Each dRow As DataRow In DB.Tabelle.Rows
                    addit = False
                    If ListIndex = -1 Then
                        addit = True
                    Else
                        If ListIndex = 0 Then
                            ' The column text is compared with an Integer, so VB compares
                            ' numerically; text that is not numeric throws, and the catch reports
                            ' it.
                            If dRow.Item(2).ToString = 0 Then
                                addit = True
                            End If
                        Else
                            If ListIndex = 1 Then
                                If dRow.Item(2).ToString = 1 Then
                                    addit = True
                                End If
                            Else
                                If ListIndex = 2 Then
                                    If dRow.Item(2).ToString = 2 Then
                                        addit = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If addit = True Then
                        lvi = New ListViewItem
                        ' The source DataRow in Tag is what the copy routines read back for each
                        ' selected item; DBNull is shown as empty text.
                        lvi.Tag = dRow
                        If dRow.Item(Feld) Is DBNull.Value Then
                            lvi.Text = ""
                        Else
                            lvi.Text = dRow.Item(Feld).ToString
                        End If
                        Me.ItemsListView.Items.Add(lvi)
                    End If
                Next
            End If

            ' Column 0 gets the list's full client width, so the owner-drawn row spans the whole
            ' list.
            If Me.ItemsListView.Items.Count > 4 Then
                Me.ItemsListView.Columns(0).Width = Me.ItemsListView.ClientSize.Width
            Else
                Me.ItemsListView.Columns(0).Width = Me.ItemsListView.ClientSize.Width
            End If
        Catch Ex As Exception
            lorreVel.clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Import is enabled exactly while at least one list item is selected.
    ''' </summary>
    Private Sub LvQuellBaustellen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ItemsListView.SelectedIndexChanged
        If ItemsListView.SelectedItems.Count > 0 Then
            Me.ImportButton.Enabled = True
        Else
            Me.ImportButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A source that is encrypted is decrypted before copying, and Finally encrypts it again only
    ''' when it was decrypted here. The copy routine is chosen by Contains on the combo text, so a
    ''' text containing several keys runs several routines in turn. With no combo selection,
    ''' SelectedItem throws and jvErr reports it.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles ImportButton.Click
        Me.Cursor = Cursors.WaitCursor
        Dim verschl As Boolean = False

        Try
            Me.Cursor = Cursors.WaitCursor

            If clsVerschl.IstDBVerschlüsselt(Me.SourcePathBox.Text) = DBVerschlüsselt.Verschluesselt Then
                clsVerschl.Entschlusseln(Me.SourcePathBox.Text, False)
                verschl = True
            End If

            ' After copying these items, the day appointments for the matching appointment type
            ' are reloaded from their settings; two of the other branches below do the same.
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(43860)) Then
                sbKopFälle()
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTBaustellenH, DatabaseUpdater.TagesTermine.AnzahlTBaustellenH, My.Settings.TagesSeldarioAnfang, My.Settings.TagesSeldarioEnde, My.Settings.TagesSeldarioVoraus, TerminArt.Baustelle)
            End If
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(220037)) Then
                Call sbExportGefaehrdungsBeurteilung()
            End If
            ' Within this part, text that also contains the 220044 string copies with mode 2;
            ' otherwise mode 0 is used, followed by a reload of the day appointments.
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(75525)) Then
                If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(220044)) Then
                    Call sbKopSigeArbeitsabl(2)
                Else
                    Call sbKopSigeArbeitsabl(0)
                    DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTClassicH, DatabaseUpdater.TagesTermine.AnzahlTClassicH, My.Settings.TagesSClasAnfang, My.Settings.TagesSClasEnde, My.Settings.TagesSClasVoraus, TerminArt.SigeClassic)
                End If
            End If
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(220040)) Then
                Call sbKopSigeArbeitsabl(1)
                DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTAlterH, DatabaseUpdater.TagesTermine.AnzahlTAlterH, My.Settings.TagesSAlterAnfang, My.Settings.TagesSAlterEnde, My.Settings.TagesSAlterVoraus, TerminArt.SigeAlter)
            End If
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(220146)) Then
                '** Sonderausschreibungen kopieren
                Call sbKopSonders()
            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            If verschl Then
                clsVerschl.Verschluesseln(Me.SourcePathBox.Text, True)
            End If
            Me.Cursor = Cursors.Default
        End Try

        Me.ProgTypeCombo.Focus()
    End Sub

    ''' <summary>
    ''' Copies each selected row into the target table. The name is cut to 45 characters when it is
    ''' longer than 46, so 50 becomes 45 while exactly 46 stays whole. Matches in FDB are counted;
    ''' ret is the count plus one and decides whether the copy gets a numbered suffix.
    ''' </summary>
    Private Sub sbKopFälle()
        '* kopieren von Fallorientierten Beurteilungen
        Dim dRow As DataRow
        Dim datensols As lorreVel.DBDaten

        Dim ret As Integer = 0

        Try
            datensols = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim rt2 As String

            For iz As Integer = 0 To ItemsListView.SelectedItems.Count - 1
                ret = 0
                dRow = CType(ItemsListView.SelectedItems(iz).Tag, DataRow)
                Dim TempString As String = dRow.Item(ResourceStrings.LookupString(43860)).ToString()
                If TempString.Length > 46 Then
                    TempString = TempString.Substring(0, 45)
                End If
                datensols.HoleDaten(ResourceStrings.LookupString(220155) & TempString.Replace("'", "''") & ResourceStrings.LookupString(34118), True, False)

                Dim tmpStr As String
                If datensols.AnzahlZeilen > 0 Then
                    ret = datensols.Tabelle.Rows.Count + 1
                    tmpStr = ResourceStrings.LookupString(220107)
                    tmpStr = tmpStr & ResourceStrings.LookupString(219992) & ret.ToString & ResourceStrings.LookupString(219270)
                    tmpStr &= ResourceStrings.LookupString(219266)

                    MsgBox(tmpStr, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If

                ' NewRow comes from the result table of the duplicate query, and columns are
                ' copied by position from 1 on, skipping column 0. This works only when source and
                ' target tables share their column order.
                Dim NewRow As DataRow = datensols.Tabelle.NewRow

                '** Kopie der Zeile

                For cp As Integer = 1 To dRow.Table.Columns.Count - 1
                    NewRow.Item(cp) = dRow.Item(cp)
                Next

                '** Mandantennummer
                NewRow.Item(ResourceStrings.LookupString(34072)) = 1

                ' The suffix is the separator, ret and a closing string. If the result is longer
                ' than 50, the text is cut before the last separator by the suffix length and the
                ' suffix is re-appended: with 55 characters and the last separator at index 51,
                ' pos2 is 4, the first 47 characters are kept, and the total becomes 51.
                If ret > 0 Then

                    rt2 = dRow.Item(ResourceStrings.LookupString(43860)).ToString & ResourceStrings.LookupString(60405) & ret.ToString & ResourceStrings.LookupString(54824)
                    If rt2.Length > 50 Then
                        Dim pos1 As Integer
                        Dim pos2 As Integer
                        pos1 = rt2.LastIndexOf(ResourceStrings.LookupString(60405))
                        pos2 = rt2.Length - pos1
                        rt2 = rt2.Substring(0, pos1 - pos2)
                        rt2 = rt2 & ResourceStrings.LookupString(60405) & ret.ToString & ResourceStrings.LookupString(54824)
                    End If
                    NewRow.Item(ResourceStrings.LookupString(43860)) = rt2
                End If
                ' Each selected item is added and saved on its own, and a message is shown for
                ' each one; the next HoleDaten replaces the table.
                datensols.Tabelle.Rows.Add(NewRow)
                datensols.Speichern("", Nothing)

                MsgBox(ResourceStrings.LookupString(219341) & NewRow.Item(ResourceStrings.LookupString(43860)).ToString & ResourceStrings.LookupString(219180), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Next
        Catch Ex As Exception
            lorreVel.clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub
    ''' <summary>
    ''' Index 0, 1 or 2 chooses the label used in the messages and the extra duplicate clause; any
    ''' other index leaves both empty. For each selected row the text is cut to 251 characters when
    ''' it is longer than 255, existing matches are reported, and then the copy for the mode runs.
    ''' </summary>
    Private Sub sbKopSigeArbeitsabl(index As Integer)
        Dim ret As Integer = 0
        Dim dRow As DataRow
        Dim Dat2 As lorreVel.DBDaten
        Dim DB As String = ""
        Dim dupl As String = ""

        Try
            Select Case index
                Case 0
                    DB = ResourceStrings.LookupString(75525)
                Case 1
                    DB = ResourceStrings.LookupString(219145)
                Case 2
                    DB = ResourceStrings.LookupString(75640)
            End Select

            For iz As Integer = 0 To ItemsListView.SelectedItems.Count - 1
                dRow = CType(ItemsListView.SelectedItems(iz).Tag, DataRow)
                Dim TempString As String = dRow.Item(ResourceStrings.LookupString(58040)).ToString

                If TempString.Length > 255 Then
                    TempString = TempString.Substring(0, 251)
                End If

                Dim SQL As String = ResourceStrings.LookupString(85602) & TempString.Replace("'", "''") & ResourceStrings.LookupString(34118)

                Select Case index
                    Case 0
                        SQL &= ResourceStrings.LookupString(85948)
                    Case 1
                        SQL &= ResourceStrings.LookupString(85935)
                    Case 2
                        SQL &= ResourceStrings.LookupString(78807)
                End Select

                'Check ob gleicher Haupttext bereits vorhanden ist
                Dat2 = New lorreVel.DBDaten(AppGlobals.FDB)
                Dat2.HoleDaten(SQL, True, False)
                Dim voarbID As Integer
                If Dat2.AnzahlZeilen > 0 Then
                    ret = Dat2.Tabelle.Rows.Count
                    Dim tmpMsg As String = ResourceStrings.LookupString(219261) & DB & ResourceStrings.LookupString(219221)
                    tmpMsg = tmpMsg & ResourceStrings.LookupString(219533) & DB & ResourceStrings.LookupString(219616) & ret.ToString & ResourceStrings.LookupString(219270)
                    tmpMsg &= ResourceStrings.LookupString(219597)
                    MsgBox(tmpMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If

                voarbID = 0
                ' Modes 0 and 2 copy in one call, and voarbID is checked after it. Mode 1 creates
                ' the new entry first, copies part 2 only when the part 1 call returns True, and
                ' then always runs SonderausSigeClassic.
                If index = 0 Or index = 2 Then
                    Dim Kop As New clsKopAustausch
                    Kop.KopiereSigeClassic(CInt(dRow.Item(0).ToString), TempString, dbVerb, AppGlobals.FDB, True, True, voarbID, index)
                    ' A copy that leaves voarbID at 0 ends the whole method, so the remaining
                    ' selected rows and the focus call are skipped.
                    If voarbID = 0 Then Return
                Else
                    Dim Kop As New clsKopAustausch
                    Kop.NeuerSigeAlter(TempString, voarbID, dupl, True)
                    If Kop.SGPAltTeil1KopierenAbbruch(CInt(dRow.Item(0).ToString), voarbID, dbVerb, AppGlobals.FDB, True) Then
                        Kop.SGPAltTeil2KopierenAbbruch(CInt(dRow.Item(0).ToString), voarbID, dbVerb, AppGlobals.FDB, True)
                    End If
                    clsSigePlanTools.SonderausSigeClassic(voarbID, False)
                End If
            Next
        Catch Ex As Exception
            lorreVel.clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Me.ProgTypeCombo.Focus()
    End Sub

    ''' <summary>
    ''' Every change of the combo selection reloads the list for the new part.
    ''' </summary>
    Private Sub CmbProgTeil_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ProgTypeCombo.SelectedIndexChanged
        cmbProgTeilRefresh()
    End Sub

    ''' <summary>
    ''' Each combo text that matches a key sets the group title and hint and reloads the list from
    ''' its table, field and filter. sbQuelleInLV clears the list on every call, so if several keys
    ''' match, the last match decides the rows. Two branches depend on their settings, and two read
    ''' the same table, filtered on column 2 with 0 and with 2.
    ''' </summary>
    Public Sub cmbProgTeilRefresh()
        Me.Cursor = Cursors.WaitCursor '** Cursor
        ' The wait cursor is set before this check, and this early exit skips the reset at the
        ' end.
        If Me.ProgTypeCombo.SelectedItem Is Nothing Then Exit Sub
        If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(43860)) Then
            Me.ItemsListView.Visible = True
            Me.ItemsBox.Text = ResourceStrings.LookupString(220594)
            Me.ListHintLabel.Text = ResourceStrings.LookupString(220567)
            Call sbQuelleInLV(ResourceStrings.LookupString(78720), ResourceStrings.LookupString(43860), -1)
        End If
        If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(220037)) Then
            Me.ItemsListView.Visible = True
            Me.ItemsBox.Text = ResourceStrings.LookupString(220650)
            Me.ListHintLabel.Text = ResourceStrings.LookupString(220465)
            Call sbQuelleInLV(ResourceStrings.LookupString(80238), ResourceStrings.LookupString(13887), -1)
        End If

        'SiGe-Box nur verarbeiten, wenn in Grundeinstellungen eingeschaltet
        If My.Settings.showSiGeCl Then
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(75525)) Then
                Me.ItemsListView.Visible = True
                Me.ItemsBox.Text = ResourceStrings.LookupString(220429)
                Me.ListHintLabel.Text = ResourceStrings.LookupString(220523)
                Call sbQuelleInLV(ResourceStrings.LookupString(213664), ResourceStrings.LookupString(58040), 0)
            End If
        End If

        'SiGe-Alt-Box nur verarbeiten, wenn in Grundeinstellungen eingeschaltet
        If My.Settings.showSiGeAl Then
            If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(219145)) Then
                Me.ItemsListView.Visible = True
                Me.ItemsBox.Text = ResourceStrings.LookupString(213650)
                Me.ListHintLabel.Text = ResourceStrings.LookupString(213756)
                Call sbQuelleInLV(ResourceStrings.LookupString(61237), ResourceStrings.LookupString(58040), 1)
            End If
        End If
        If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(220146)) Then
            Me.ItemsListView.Visible = True
            Me.ItemsBox.Text = ResourceStrings.LookupString(213565)
            Me.ListHintLabel.Text = ResourceStrings.LookupString(213532)
            Call sbQuelleInLV(ResourceStrings.LookupString(213588), ResourceStrings.LookupString(35555), -1)
        End If
        If Me.ProgTypeCombo.SelectedItem.ToString.Contains(ResourceStrings.LookupString(75640)) Then
            Me.ItemsListView.Visible = True
            Me.ItemsBox.Text = ResourceStrings.LookupString(213597)
            Me.ListHintLabel.Text = ResourceStrings.LookupString(213927)
            Call sbQuelleInLV(ResourceStrings.LookupString(213664), ResourceStrings.LookupString(58040), 2)
        End If
        '** Auswahlindex
        actSelectedCmbProgTeil = Me.ProgTypeCombo.SelectedIndex
        ' Also called from txtDatenquelle_TextChanged after a successful connect, so the list
        ' follows a new source without the user changing the combo.
        Me.Cursor = Cursors.Default '** Cursor
    End Sub
    ''' <summary>
    ''' Owner-draws each row: an 18-pixel image strip on the left, loaded from a file under the
    ''' startup path on every draw, then a background filled from X plus 18. Selected rows get the
    ''' Highlight colour and white text; other rows get white at alpha 128 and black text, drawn 2
    ''' pixels below the top.
    ''' </summary>
    Private Sub LvQuellBaustellen_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ItemsListView.DrawSubItem
        Dim r As New Rectangle
        r.Location = New Point(e.Bounds.X - 5, e.Bounds.Y)

        r.Width = e.Bounds.Width - 5

        If e.Item.Selected Then
            Using brushFg As New SolidBrush(SystemColors.Highlight)
                e.Graphics.FillRectangle(brushFg, (e.Bounds.Location.X + 18), e.Bounds.Location.Y, e.Bounds.Width - 18, e.Bounds.Height)
                Dim ImageFilePath As String = System.Windows.Forms.Application.StartupPath & ResourceStrings.LookupString(106155)
                Using myBitmap As New Bitmap(ImageFilePath)
                    e.Graphics.DrawImage(myBitmap, e.Bounds.Location.X, e.Bounds.Location.Y, 18, e.Bounds.Height)
                End Using
            End Using
        Else
            Using myBrush As New SolidBrush(Color.FromArgb(128, Color.White))
                e.Graphics.FillRectangle(myBrush, (e.Bounds.Location.X + 18), e.Bounds.Location.Y, e.Bounds.Width - 18, e.Bounds.Height)
                Dim ImageFilePath As String = System.Windows.Forms.Application.StartupPath & ResourceStrings.LookupString(106209)
                Using myBitmap As New Bitmap(ImageFilePath)
                    e.Graphics.DrawImage(myBitmap, e.Bounds.Location.X, e.Bounds.Location.Y, 18, e.Bounds.Height)
                End Using
            End Using
        End If
        Dim myBrushBlack As New SolidBrush(Color.Black)
        Dim myBrushWhite As New SolidBrush(Color.White)

        Dim font As New Font(ResourceStrings.LookupString(19988), 8.25F)
        Dim fontDunkel As New Font(ResourceStrings.LookupString(19988), 8.25F, FontStyle.Regular)

        If e.Item.Selected Then
            e.Graphics.DrawString(e.Item.Text, font, myBrushWhite, e.Bounds.X + 18, e.Bounds.Location.Y + 2)
        Else
            e.Graphics.DrawString(e.Item.Text, font, myBrushBlack, e.Bounds.X + 18, e.Bounds.Location.Y + 2)
        End If
        myBrushBlack.Dispose()
        myBrushWhite.Dispose()
        fontDunkel.Dispose()
        font.Dispose()

    End Sub
    ''' <summary>
    ''' F1 opens the help at the destination named after the form.
    ''' </summary>
    Private Sub frmDatenAustausch_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub
    ''' <summary>
    ''' Disconnects and releases the source connection, then saves the form location into
    ''' My.Settings.
    ''' </summary>
    Private Sub frmDatenAustausch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not dbVerb Is Nothing Then
            If dbVerb.IstVerbunden Then dbVerb.Trennen()
            dbVerb = Nothing
        End If
        My.Settings.frmDatenAustausch = Me.Location 'Position des Formulars speichern
        My.Settings.Save()

        Application.DoEvents()
    End Sub

    Private Sub frmDatenAustausch_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus starts on the browse button, because nothing else can be used before a source is
        ' chosen.
        Me.BrowseDatabaseButton.Focus()
    End Sub
    '*********** HelpPic ************+
    Private Sub picHip_Click(sender As Object, e As EventArgs) Handles picF1.Click
        Call lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub
    ''' <summary>
    ''' Opens the film for this form; the icon is visible only when show4WegweiserFilm is set on
    ''' load.
    ''' </summary>
    Private Sub picCam_Click(sender As Object, e As EventArgs) Handles CameraIcon.Click
        lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub
    Private Sub LvQuellBaustellen_KeyDown(sender As Object, e As KeyEventArgs) Handles ItemsListView.KeyDown
        ' MultiSelect is turned on only while Ctrl is held down and turned off on its KeyUp, so a
        ' plain click selects one row and Ctrl-clicks add rows.
        If e.KeyValue = CType(CType(System.Windows.Forms.Keys.ControlKey, System.Windows.Forms.Keys), Integer) Then
            Me.ItemsListView.MultiSelect = True
        End If
    End Sub
    Private Sub LvQuellBaustellen_KeyUp(sender As Object, e As KeyEventArgs) Handles ItemsListView.KeyUp
        If e.KeyValue = CType(CType(System.Windows.Forms.Keys.ControlKey, System.Windows.Forms.Keys), Integer) Then
            Me.ItemsListView.MultiSelect = False
        End If
        ' Key navigation can change the selection, so the import state is updated here as well.
        If Me.ItemsListView.SelectedItems.Count > 0 Then
            Me.ImportButton.Enabled = True
        Else
            Me.ImportButton.Enabled = False
        End If
    End Sub

    Private Sub LvQuellBaustellen_MouseClick(sender As Object, e As MouseEventArgs) Handles ItemsListView.MouseClick
        Dim myListViewHitTestInfo = Me.ItemsListView.HitTest(e.Location)
        ' Did the user click on an item?.
        If myListViewHitTestInfo Is Nothing Then
            Return
        End If
        Dim mp As Point = e.Location
        ' A click with X below 16 toggles the hit row's selection without Ctrl, so X at 10 on a
        ' selected row deselects it; this zone lies inside the 18-pixel strip drawn in
        ' DrawSubItem.
        If mp.X < 16 Then
            If Not myListViewHitTestInfo.Item.Selected Then
                myListViewHitTestInfo.Item.Selected = True
            Else
                myListViewHitTestInfo.Item.Selected = False
            End If
        End If
        If Me.ItemsListView.SelectedItems.Count > 0 Then
            Me.ImportButton.Enabled = True
        Else
            Me.ImportButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For each selected row the title is cut to 96 characters when it is longer than 100 and
    ''' matches in FDB are counted and reported. Then KopiereSigeDirekt copies the row by its ID
    ''' with the full, uncut title. When neuID comes back above 0, the new row is read again by that
    ''' ID so the message shows the title as it was stored.
    ''' </summary>
    Private Sub sbKopSonders()
        Try
            Dim ret As Integer = 0
            For iz As Integer = 0 To Me.ItemsListView.SelectedItems.Count - 1
                Dim dRow As DataRow = CType(Me.ItemsListView.SelectedItems(iz).Tag, DataRow)
                Dim titel As String = dRow.Item(ResourceStrings.LookupString(35555)).ToString
                If titel.Length > 100 Then
                    titel = titel.Substring(0, 96)
                End If

                Dim SQL As String = ResourceStrings.LookupString(219403) & titel.Replace("'", "''") & ResourceStrings.LookupString(34118)
                Dim dbda1 As New lorreVel.DBDaten(AppGlobals.FDB) 'Datenbank-Daten
                dbda1.HoleDaten(SQL, True, False)

                If dbda1.AnzahlZeilen > 0 Then
                    ret = dbda1.Tabelle.Rows.Count
                    Dim MyMsg As String = ResourceStrings.LookupString(219473)
                    MyMsg = MyMsg & ResourceStrings.LookupString(220908) & ret.ToString & ResourceStrings.LookupString(219270)
                    MyMsg &= ResourceStrings.LookupString(219597)
                    MsgBox(MyMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If

                Dim Kop As New clsKopAustausch
                Dim neuID As Integer = 0

                Kop.KopiereSigeDirekt(CInt(dRow.Item(ResourceStrings.LookupString(227))), dRow.Item(ResourceStrings.LookupString(35555)).ToString, dbVerb, AppGlobals.FDB, False, True, neuID)

                If neuID > 0 Then
                    dbda1.HoleDaten(ResourceStrings.LookupString(35563) & neuID.ToString, True, False)
                    ' Rows(0) is read without a count check, which relies on the new ID existing
                    ' in FDB.
                    MsgBox(ResourceStrings.LookupString(220695) & dbda1.Tabelle.Rows(0).Item(ResourceStrings.LookupString(35555)).ToString & ResourceStrings.LookupString(220674), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
        Me.ProgTypeCombo.Focus()
    End Sub

    ''' <summary>
    ''' Duplicates each selected row into FDB through DupliziereGefBU, taking the row's ID from the
    ''' source. ii counts existing rows with the same title, and when it is above 0 the new row's
    ''' title gets the separator, ii and the closing string; with two existing rows, for example,
    ''' the copy is numbered 2. neuGbuID below 1 shows the failure message.
    ''' </summary>
    Private Sub sbExportGefaehrdungsBeurteilung()
        Dim neuGbuID As Integer
        Dim ii As Integer = 0   'Zähler Gefährdungsbeurteilung
        Dim dRow As DataRow
        Dim datenasols As lorreVel.DBDaten

        Try
            For iz As Integer = 0 To Me.ItemsListView.SelectedItems.Count - 1
                datenasols = New lorreVel.DBDaten(AppGlobals.FDB) 'Datenbank-Daten
                dRow = CType(Me.ItemsListView.SelectedItems(iz).Tag, DataRow)
                Dim titel As String = dRow.Item(ResourceStrings.LookupString(13887)).ToString
                datenasols.HoleDaten(ResourceStrings.LookupString(220782) & titel.Replace("'", "''") & ResourceStrings.LookupString(34118), True, False)
                ii = 0
                If datenasols.AnzahlZeilen > 0 Then
                    ii = datenasols.Tabelle.Rows.Count
                    Dim MyMsg As String = ResourceStrings.LookupString(221103)
                    MyMsg = MyMsg & ResourceStrings.LookupString(220963) & ii.ToString & ResourceStrings.LookupString(219270)
                    MyMsg &= ResourceStrings.LookupString(221011)
                    MsgBox(MyMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If

                Dim gbuID As Integer = CInt(dRow.Item(ResourceStrings.LookupString(144166)).ToString)
                Gefährdungsbeurteilungen.GefGlobales.DupliziereGefBU(dbVerb, gbuID, AppGlobals.FDB, neuGbuID)

                If neuGbuID < 1 Then
                    MsgBox(ResourceStrings.LookupString(220299), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    MsgBox(ResourceStrings.LookupString(220214), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
                If ii > 0 Then
                    Dim dSTitelManp As New lorreVel.DBDaten(AppGlobals.FDB) 'Datenbank-Daten
                    ' The new row is read by neuGbuID, its title is extended in place, and it is
                    ' saved back; Rows(0) assumes that the duplicate exists.
                    dSTitelManp.HoleDaten(ResourceStrings.LookupString(220281) & CStr(neuGbuID), True, False)
                    dSTitelManp.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)) = dSTitelManp.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString & ResourceStrings.LookupString(60405) & ii.ToString & ResourceStrings.LookupString(54824)
                    dSTitelManp.Speichern("", Nothing)
                    dSTitelManp = Nothing
                End If


            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
        Me.ProgTypeCombo.Focus()
    End Sub


End Class
