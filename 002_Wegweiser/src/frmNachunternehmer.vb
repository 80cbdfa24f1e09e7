' Shows and edits one Nachunternehmer record in tAdresse, either as an empty row for a new entry
' (ObjAction = 1) or loaded by the key in ObjID. The Load handler first checks the form right and
' the record right, then takes a record lock, then calls UpdateForm to fill the controls and
' decide whether editing is allowed. The TextChanged handlers set the button bar's change flag,
' which Schliessen and the navigation combo check before calling Speichern and before closing or
' switching records. Speichern writes the row back and, for a new record, links it to the
' organisation IDs given to the constructor. FormClosing releases the lock, and the two report
' buttons build a master data report from stored settings and the current control text.
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared

Public Class frmNachunternehmer

    ''' <summary>
    ''' Key of the tAdresse row as text. Nothing means the record has not been saved yet, and
    ''' Speichern sets it from the first column of the saved row.
    ''' </summary>
    Public ObjID As String = Nothing
    ''' <summary>
    ''' A value of 1 makes UpdateForm prepare a new record; any other value makes it load the row
    ''' for ObjID.
    ''' </summary>
    Public ObjAction As Integer
    ''' <summary>
    ''' Upper bound for the record right: Load and UpdateForm lower the right read from
    ''' tAdresse.Recht to this value when this value is smaller.
    ''' </summary>
    Public OrgRecht As Integer = 3
    ''' <summary>
    ''' When True, FormClosing copies the current name into
    ''' Gefährdungsbeurteilungen.GefGlobales.txtMaNuNeu.
    ''' </summary>
    Public bVonGefBu As Boolean = False
    ''' <summary>
    ''' Organisation IDs joined by " ; ", set by the second constructor. After the first save of a
    ''' new record, Speichern adds one tOrg2Adresse row per ID; an empty string skips this step.
    ''' </summary>
    Private _sNu As String
    ''' <summary>
    ''' Result of the last Speichern call: True after success, False after a failed check or an
    ''' exception. It starts as True, so Schliessen closes a form that has no changes.
    ''' </summary>
    Private _cancel As Boolean = True
    Private _formWidth As Short = CShort(50 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Me.Width is read while fields are initialised, which is before InitializeComponent runs in
    ''' the constructor.
    ''' </summary>
    Private _formHeight As Short = CShort(Me.Width / 3)
    ''' <summary>
    ''' Form right returned by CheckAccessAndClose. A value of 0 denies access, and values below 2
    ''' make the record read-only.
    ''' </summary>
    Private _recht As Integer = 2
    ''' <summary>
    ''' Effective right for the record currently shown. Below 2 it disables all controls; it is also
    ''' passed to the documents form and checked on drag and drop.
    ''' </summary>
    Private _recht_temp As Integer = 2
    ''' <summary>
    ''' Right derived from tAdresse.Recht by ClassifyRowIds and capped by OrgRecht.
    ''' </summary>
    Private _recht1 As Integer
    ''' <summary>
    ''' Navigation combo index of the record currently shown, used to go back when a switch is
    ''' refused.
    ''' </summary>
    Private _iIndexAlt As Integer
    ''' <summary>
    ''' Holds the single tAdresse row being edited. UpdateForm loads it and Speichern writes it
    ''' back.
    ''' </summary>
    Private _DBDaten As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Lock result for the current record. None stops the record from opening, ReadOnly forces
    ''' read-only use, and anything below ReadWrite makes UpdateForm disable the controls.
    ''' </summary>
    Private _cf As DatabaseMaintenance.LockResult
    ''' <summary>
    ''' True while controls are being filled, so the TextChanged handlers do not mark the form as
    ''' changed. The Finally blocks of Load and UpdateForm reset it.
    ''' </summary>
    Private _Lade As Boolean = True

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me._sNu = ""

    End Sub
    ''' <summary>
    ''' strOrgName becomes the " ; "-separated organisation list that Speichern links to a new
    ''' record after its first save.
    ''' </summary>
    Public Sub New(ByVal strOrgName As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me._sNu = strOrgName


    End Sub

    ''' <summary>
    ''' Paints the background through sbBckCol using the size fields and the current ViewState.
    ''' MyBase.OnPaint is not called, so Paint event handlers on this form are not raised.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        modShared.sbBckCol(Me, e, _formWidth, _formHeight, AppGlobals.ViewState, 0)
    End Sub

    ''' <summary>
    ''' The order matters: rights and the lock are checked before any UI setup, so an access denial
    ''' closes the form early. Any exception is reported through jvErr, and Finally clears _Lade so
    ''' that later edits count as changes.
    ''' </summary>
    Private Sub frmNachunternehmer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Me._recht = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            SetSizes()
            Me.DocumentsButton.Image = My.Resources.DocumentsIcon.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.DocumentsButton.Image.Tag = "DocumentsIcon"
            Me.MasterDataButton.Image = My.Resources.MasterDataIcon.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.MasterDataButton.Image.Tag = "MasterDataIcon"
            ' Rights and locks are checked only for an existing record. A new record keeps the
            ' form right alone.
            If Not ObjID = Nothing Then
                ' When HasExistingLock returns False, the record is treated as open elsewhere and
                ' the form closes with Abort.
                If Not DatabaseMaintenance.HasExistingLock("tAdresse", "tadresse", Me.ObjID) Then
                    MsgBox("Nachunternehmer ist geöffnet und kann nicht bearbeitet werden", MsgBoxStyle.Information, "Nachunternehmer")
                    Me.DialogResult = DialogResult.Abort
                    Me.Close()
                    Exit Sub
                End If

                ' Rechte
                Dim datenDB As DBDaten = New DBDaten(AppGlobals.FDB)
                ' CInt throws for non-numeric text; the Catch below reports it.
                datenDB.HoleDaten("SELECT tAdresse.Recht FROM tAdresse WHERE Kennung = " & CInt(ObjID), True, False)

                ' Gruppenrecht
                Me._recht1 = DatabaseUpdater.ClassifyRowIds(datenDB.Tabelle)
                If OrgRecht < Me._recht1 Then Me._recht1 = OrgRecht
                ' A right of 0 on either level denies access.
                If (Me._recht1 = 0) Or (Me._recht = 0) Then
                    MsgBox("Kein Zugriff", MsgBoxStyle.Information, "Nachunternehmer")
                    Me.DialogResult = DialogResult.Abort
                    Me.Close()
                    Exit Sub
                End If

                ' Satzrecht
                Me._cf = DatabaseMaintenance.AcquireRecordLock("tAdresse", "tadresse", CInt(ObjID), "tOrganisation", Me._recht, True)
                If Me._cf = DatabaseMaintenance.LockResult.None Then
                    Me.Close()
                    Return
                End If
            End If
            ' A form right of 1 starts the record as read-only. UpdateForm recomputes this value
            ' later.
            If Me._recht < 2 Then Me._recht_temp = 1

            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            TitleLabel.Visible = Not DatabaseUpdater.ShowNavigation

            ' CenterToParent is used only when pfcCenterFrm returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            Me.Icon = My.Resources.Wegweiser
            Me.TopPanel.BackgroundImage = My.Resources.Wegweiser3.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck

            ' Spezial-Beh
            AddHandler Me.ButtonBar.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf SpeicherWerteNochmalSetzen
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged

            ' Enter and Escape map to the button bar's OK and Cancel buttons.
            Me.AcceptButton = Me.ButtonBar.btnOK
            Me.CancelButton = Me.ButtonBar.btnCancel

            ' Tooltip
            Me.ToolTips.SetToolTip(Me.HomepageBox, "Durch Doppelklick wird das URL im Browser geöffnet")
            Me.ToolTips.SetToolTip(Me.EMailBox, "Durch Doppelklick wird ein EMail-Programm für den Versand geöffnet")

            ' UpdateForm must run first, because ApplyMaxLengths reads the columns of the table
            ' that UpdateForm has just loaded.
            UpdateForm()

            DatabaseUpdater.ApplyMaxLengths(_DBDaten.Tabelle, Me.Controls)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, sMsgBox)
        Finally
            _Lade = False
        End Try
    End Sub

    ''' <summary>
    ''' Leave and hover swap the button image through getBtnPic, passing False on leave and True on
    ''' hover.
    ''' </summary>
    Private Sub btnPLZ_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentsButton.MouseLeave, MasterDataButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub

    Private Sub btnPLZ_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentsButton.MouseHover, MasterDataButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub

    ''' <summary>
    ''' With a standard font larger than the small one, the buttons get longer labels. The master
    ''' data label adds its Alt+T shortcut text after gsG.
    ''' </summary>
    Private Sub SetSizes()
        Me.Font = gFntStd
        If gFntStd.Size > gFntStdSmall.Size Then
            MasterDataButton.Text = "S&tammdaten" & gsG & "Alt + T"
            ReportButton.Text = "Spaltenauswahl"
        End If
    End Sub

    ''' <summary>
    ''' An empty name gets the mandatory field colour, and the title label mirrors the name with 40
    ''' passed to setText.
    ''' </summary>
    Private Sub FormatJvLblTtl()
        If Me.DesignationBox.Text = "" Then
            Me.DesignationBox.BackColor = colMndFld
        Else
            Me.DesignationBox.BackColor = Color.White
        End If
        Me.TitleLabel.setText(DesignationBox.Text, 40)
    End Sub

    ''' <summary>
    ''' The button bar's AlteWerteSetzen event only closes the form; FormClosing then makes its own
    ''' checks.
    ''' </summary>
    Private Sub SpeicherWerteNochmalSetzen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Called from Load and after a navigation switch. It reloads the row, sets the view mode and
    ''' caption from Art, refreshes the linked organisations, the title and the documents button,
    ''' and finally recomputes _recht_temp, which enables or disables every control.
    ''' </summary>
    Public Sub UpdateForm()

        ' Felder aktualisieren bei Speichern & Laden


        Try
            If ObjAction = 1 Then
                Me.Text = "Neuer Nachunternehmer"
                ' Datensatz aktualisieren
                _DBDaten.HoleDaten("SELECT * FROM tAdresse WHERE Kennung = 0", True, False)

                ' Felder leeren
                DatabaseUpdater.ClearControls(Me.Controls)

                AppGlobals.SetViewMode(2, Me)

            Else
                ' Datensatz aktualisieren
                _Lade = True
                _DBDaten.HoleDaten("SELECT * FROM tAdresse WHERE Kennung = " & CInt(ObjID), True, True)
                ' Felder mit Text aus Datenbank füllen
                DatabaseUpdater.LoadControlsFromRow(_DBDaten.Tabelle.Rows(0), Me.Controls)
                ' Einstellen auf Stand
                Dim Art As Integer
                ' A null or non-numeric Art gives -1, which matches neither case, so the view mode
                ' and caption are left unchanged.
                If Not Integer.TryParse(_DBDaten.Tabelle.Rows(0).Item("Art").ToString, Art) Then Art = -1
                ' Art 1 opens the record in view mode 2. Art 3 opens it in mode 0, disables the
                ' controls unless _recht is exactly 1, and forces _recht_temp to 1.
                Select Case Art
                    Case 1
                        AppGlobals.SetViewMode(2, Me)
                        Me.Text = "Nachunternehmer ansehen"
                    Case 3
                        AppGlobals.SetViewMode(0, Me)
                        If Not (Me._recht = 1) Then
                            AppGlobals.SetControlsEnabled(Me.Controls, False)
                        End If
                        Me.Text = "Nachunternehmer ändern"
                        _recht_temp = 1
                End Select
            End If
            UpdateSubNu()
            FormatJvLblTtl()

            btnDokumente_Rename()


            ' Navigation is used only with more than one entry and a saved record. Selecting by
            ' value fixes the index that is kept in _iIndexAlt for rolling back a switch;
            ' otherwise the title label replaces the combo.
            If JvCboNavII1.jvCboNavLst.Count > 1 And Not ObjID = Nothing Then
                ' Jetzt steht der Index fest
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                Me.JvCboNavII1.bolInit = True
                _iIndexAlt = JvCboNavII1.NavComboBox.SelectedIndex
            Else
                JvCboNavII1.Visible = False
                TitleLabel.Visible = True
            End If
            Me.ToolTips.SetToolTip(JvCboNavII1.NavComboBox, CType((JvCboNavII1.NavComboBox.SelectedItem), clsJvGlobe.clsDtNavLst).Text)

            ' For example, with _recht1 = 2, _recht = 2 and _cf = ReadWrite, the record stays
            ' editable only if _recht_temp is still above 1. An earlier Art 3 downgrade is never
            ' raised again here. Any right below 2, or a lock weaker than ReadWrite, gives 1.
            If Not ObjID = Nothing Then
                Dim Daten As DBDaten = New DBDaten(AppGlobals.FDB)

                Daten.HoleDaten("SELECT tAdresse.Recht FROM tAdresse WHERE Kennung = " & CInt(ObjID), True, False)
                Me._recht1 = DatabaseUpdater.ClassifyRowIds(Daten.Tabelle)
                If OrgRecht < Me._recht1 Then Me._recht1 = OrgRecht

                If (Me._recht1 < 2) Or (Me._recht < 2) Or (Me._cf < DatabaseMaintenance.LockResult.ReadWrite) Then
                    _recht_temp = 1
                Else
                    If Me._recht1 = 2 And Me._recht = 2 And Me._cf = DatabaseMaintenance.LockResult.ReadWrite And _recht_temp > 1 Then _recht_temp = 2
                End If
            Else
                ' A new record uses the form right directly.
                Me._recht_temp = Me._recht
            End If
            If Me._recht_temp < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If
            ' Filling the controls may have set the change flag, so it is cleared to make the
            ' loaded state count as unchanged.
            If Me.ButtonBar.HasChanged = True Then
                Me.ButtonBar.HasChanged = False
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, sMsgBox)
        Finally
            _Lade = False
        End Try
    End Sub

    ''' <summary>
    ''' Lists the OrgName of each tOrg2Adresse row that points to this record. For a new record the
    ''' list is left untouched.
    ''' </summary>
    Private Sub UpdateSubNu()
        If Not ObjID = Nothing Then
            Me.OrgNameList.Items.Clear()
            Dim d As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim sSql As String
            sSql = "SELECT * FROM tOrg2Adresse WHERE tOrg2Adresse.tAdresse = " & CInt(ObjID)
            d.HoleDaten(sSql, True, False)
            Dim sFelder As String = d.Tabelle.Columns(0).ColumnName
            If d.AnzahlZeilen > 0 Then
                For Each row As DataRow In d.Tabelle.Rows
                    Me.OrgNameList.Items.Add(row("OrgName"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the name, inserts or updates the tAdresse row, and then maintains tOrg2Adresse. The
    ''' outcome is reported only through _cancel, which Schliessen, the navigation handler and the
    ''' button handlers read.
    ''' </summary>
    Public Sub Speichern()
        Try
            ' If NamemitSonderzeichen rejects the name, saving stops with _cancel = False.
            If Not NamemitSonderzeichen(Me.DesignationBox, False, True) Then
                _cancel = False
                Exit Sub
            End If
            ' In VB, an empty string compares equal to Nothing, so a blank or whitespace-only name
            ' is rejected.
            If Trim(Me.DesignationBox.Text) = Nothing Then
                MsgBox("Ein Nachunternehmer muss immer einen Namen haben!", MsgBoxStyle.Information, "Nachunternehmer")
                _cancel = False
                Me.DesignationBox.Focus()
                Exit Sub
            End If
            ' Speichernüberprüfung durchführen
            If ObjID = Nothing Then
                ' Prüfung, ob Datensatz bereits existiert
                If Not DocumentTools.ConfirmExistingRecord("tAdresse", "Bezeichnung", Me.DesignationBox.Text, "neuen Nachunternehmer anlegen", "") Then
                    _cancel = False
                    Me.DesignationBox.Focus()
                    Exit Sub
                Else

                    Dim row As DataRow

                    ' Rows(0) below refers to this row only as long as the table loaded by
                    ' UpdateForm had no rows before.
                    row = _DBDaten.Tabelle.NewRow
                    row("Bezeichnung") = Me.DesignationBox.Text
                    _DBDaten.Tabelle.Rows.Add(row)

                    ' ObjID is still Nothing here, so CInt passes 0 as the key.
                    _cf = DatabaseMaintenance.AcquireRecordLock("tAdresse", "tadresse", CInt(ObjID), "tOrganisation", Me._recht, True)

                    ' Art 1 makes the next UpdateForm show the record in view mode 2.
                    _DBDaten.Tabelle.Rows(0).Item("Art") = 1
                    _DBDaten.Tabelle.Rows(0).Item("Anlage") = Now
                    _DBDaten.Tabelle.Rows(0).Item("Aenderung") = modShared.getUserName

                End If
            End If

            ' Daten füllen
            DatabaseUpdater.SaveControlsToRow(_DBDaten.Tabelle.Rows(0), Me.Controls)

            _DBDaten.Speichern(Me.Name, Nothing)

            If ObjID = Nothing Then
                ' The first column of the saved row becomes the new ObjID.
                ObjID = _DBDaten.Tabelle.Rows(0).Item(0).ToString

                If Not String.Equals(_sNu, "") Then
                    Dim d As DBDaten = New DBDaten(AppGlobals.FDB)
                    Dim arrSNU() As String

                    ' For example, "4 ; 7" gives two tOrg2Adresse rows, with Organisation 4 and
                    ' Organisation 7.
                    arrSNU = Split(_sNu, " ; ")
                    d.HoleDaten("SELECT * FROM tOrg2Adresse WHERE tOrg2Adresse.Kennung = -1", True, False)
                    For z = 0 To arrSNU.Count - 1
                        Dim row As DataRow = d.Tabelle.NewRow
                        row.Item("Organisation") = arrSNU(z)
                        row.Item("tadresse") = ObjID
                        d.Tabelle.Rows.Add(row)
                        ' Both copy lists are cleared on every pass, so after the loop they hold
                        ' only the last ID pair.
                        DatabaseUpdater.CopiedTargetIds.Clear()
                        DatabaseUpdater.CopiedSourceIds.Clear()
                        DatabaseUpdater.CopiedTargetIds.Add(CInt(ObjID))
                        DatabaseUpdater.CopiedSourceIds.Add(CInt(arrSNU(z)))
                    Next
                    ' All link rows are written in one save.
                    d.Speichern("", Nothing)
                End If
            Else
                Dim Daten As DBDaten = New DBDaten(AppGlobals.FDB)
                ' Single quotes in the name are doubled so the text stays inside one SQL string
                ' literal.
                Daten.pfcSqlCmd("UPDATE tOrg2Adresse SET tOrg2Adresse.tadresse = '" & _DBDaten.Tabelle.Rows(0).Item("Bezeichnung").ToString.Replace("'", "''") & "' WHERE tOrg2Adresse.tadresse = " & CInt(ObjID), False)
            End If
            Me.ButtonBar.HasChanged = False
            _cancel = True
        Catch ex As Exception
            ' Any exception marks the save as failed, so callers neither close the form nor switch
            ' records.
            _cancel = False
            jvErr(ex, True, "", "", False, sMsgBox)
        End Try
    End Sub

    Private Sub txtHomepage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HomepageBox.DoubleClick
        If Not Me.HomepageBox.Text = Nothing Then
            If Not (Me.HomepageBox.Text.StartsWith("http://") OrElse Me.HomepageBox.Text.StartsWith("https://")) Then Me.HomepageBox.Text = "http://" & Me.HomepageBox.Text
            OpenDoc(Me.HomepageBox.Text)
        End If
    End Sub

    Private Sub txtEMail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles EMailBox.DoubleClick
        If Not Me.EMailBox.Text = Nothing Then
            OpenDoc("mailto:" & Me.EMailBox.Text)
        End If
    End Sub

    ''' <summary>
    ''' Saves only when something changed, and closes with OK only when _cancel is still True, that
    ''' is when no save was needed or the save succeeded.
    ''' </summary>
    Public Sub Schliessen()
        If Me.ButtonBar.HasChanged Then
            Speichern()
        End If
        If _cancel Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub SpeicherName()
        UpdateForm()
    End Sub

    ''' <summary>
    ''' An unsaved record must be saved first; if the save fails, the documents form does not open.
    ''' The fade is started before the dialog and ended afterwards, and Finally ends it again when
    ''' an error occurs.
    ''' </summary>
    Private Sub btnDokumente_Click(sender As Object, e As EventArgs) Handles DocumentsButton.Click
        If ObjID Is Nothing Then
            If MsgBox("Der Nachunternehmer muss zuerst gespeichert werden. Jetzt speichern?", MsgBoxStyle.YesNo, csCancel) = MsgBoxResult.No Then Return
            Speichern()
            If Not _cancel Then Return
        End If
        Try
            FadeEffect.BeginFadeIn(Me, False)
            Dim Ts As String = DatabaseMaintenance.GetDescription(CInt(ObjID))
            Dim frm As frmDokuVerwaltung = New frmDokuVerwaltung
            With frm
                .Tabelle = "tAdresse"
                .ExtNr = ObjID
                ' The documents form receives the effective right, so a read-only record is also
                ' read-only there.
                .PrmSt = _recht_temp
                .Aufruftext = "Dokumente zu Nachunternehmer '" & Ts & "'"
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)

                ' Passt in jedem Fall: Aktualisieren
                btnDokumente_Rename()
            End With
            frm = Nothing
        Catch ex As Exception
            jvErr(ex, True, "", "", False, sMsgBox)
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Apart from marking the change, a name edit also updates the title label and the mandatory
    ''' field colour.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignationBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
            FormatJvLblTtl()
        End If
    End Sub

    ''' <summary>
    ''' Like the other TextChanged handlers below, this one only marks the form as changed, and only
    ''' after loading has finished.
    ''' </summary>
    Private Sub txtStrasse_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles StreetBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtPLZ_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ZipBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtOrt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CityBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtGewerke_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TradesBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtTelefon_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles PhoneBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtFax_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FaxBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtHomepage_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HomepageBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtEMail_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles EMailBox.TextChanged
        If Not _Lade Then
            Me.ButtonBar.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' The window position is stored before any check, so it is saved even when closing is then
    ''' cancelled.
    ''' </summary>
    Private Sub frmNachunternehmer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmNachunternehmer = Me.Location
        My.Settings.Save()

        ' When CloseNachricht returns False, the form stays open and the lock is kept.
        If Me.ButtonBar.CloseNachricht = False Then
            e.Cancel = True
            Exit Sub
        End If

        ' Only a saved record holds a lock to release.
        If Not ObjID = Nothing Then
            DatabaseMaintenance.ClearRecordLock("tAdresse", "tadresse", ObjID)
            ' Gef-Bu-globs
            If Me.bVonGefBu Then Gefährdungsbeurteilungen.GefGlobales.txtMaNuNeu = Me.DesignationBox.Text
        End If

        ' If ReturnToSelection is False, this close skips the selection dialog and the flag is
        ' reset to True for the next close.
        If DatabaseUpdater.ReturnToSelection Then
            DatabaseUpdater.ShowSelectionDialog(Me.Name)
        Else
            DatabaseUpdater.ReturnToSelection = True
        End If
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The event arguments are not passed to ValidateField, so none of these Validating handlers
    ''' cancels the move of focus.
    ''' </summary>
    Private Sub txtBezeichnung_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DesignationBox.Validating
        DatabaseUpdater.ValidateField(Me.DesignationBox)
    End Sub


    Private Sub txtHomepage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HomepageBox.Validating
        DatabaseUpdater.ValidateField(Me.HomepageBox)
    End Sub

    Private Sub txtStrasse_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles StreetBox.Validating
        DatabaseUpdater.ValidateField(Me.StreetBox)
    End Sub

    Private Sub txtEMail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EMailBox.Validating
        DatabaseUpdater.ValidateField(Me.EMailBox)
    End Sub

    Private Sub txtPLZ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ZipBox.Validating
        DatabaseUpdater.ValidateField(Me.ZipBox)
    End Sub

    Private Sub txtOrt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CityBox.Validating
        DatabaseUpdater.ValidateField(Me.CityBox)
    End Sub

    Private Sub txtTelefon_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PhoneBox.Validating
        DatabaseUpdater.ValidateField(Me.PhoneBox)
    End Sub

    Private Sub txtFax_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FaxBox.Validating
        DatabaseUpdater.ValidateField(Me.FaxBox)
    End Sub

    Private Sub txtGewerke_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TradesBox.Validating
        DatabaseUpdater.ValidateField(Me.TradesBox)
    End Sub

    Private Sub dgrvNachunternehmer_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' One entry of the report settings. ReadReportItems fills it from six text fields, and
    ''' btnStammdaten_Click uses Code, Titel and IsActive.
    ''' </summary>
    Private Class ReportItem
        Public Code As String
        Public Level As Integer
        Public Offset As Integer
        Public Titel As String
        Public Category As String
        Public IsActive As Boolean
    End Class


    ''' <summary>
    ''' Builds the list of report fields (tArb, tVorgesetzte and tGewerk from 1 to 9, plus fixed
    ''' names) that btnStammdaten_Click fills with values, and opens the report designer with an NU
    ''' table.
    ''' </summary>
    Private Sub btnDesign_Click(sender As Object, e As EventArgs) Handles DesignButton.Click
        Dim lstColNms As New List(Of String)
        Try
            Dim objBerichte As clsBerichteKreieren
            Dim lstTables As New List(Of DataTable)

            objBerichte = New clsBerichteKreieren
            For i As Integer = 1 To 9
                lstColNms.Add("tArb" & CStr(i))
                lstColNms.Add("tVorgesetzte" & CStr(i))
                lstColNms.Add("tGewerk" & CStr(i))
            Next
            lstColNms.Add("tSehrVerdit")
            lstColNms.Add("tTerminArb")
            lstColNms.Add("tOrdnung")
            lstColNms.Add("tUnterwe")
            lstColNms.Add("tErnst")
            lstColNms.Add("tPSA")
            lstColNms.Add("tBemerkung")
            lstColNms.Add("tBemerkungAktiv")


            Dim dtReport As DataTable = New DataTable
            lsNuDat(dtReport)
            lstTables.Add(dtReport)

            objBerichte.DesignMitTable(lstTables, lstColNms, "", sMsgBox)


        Catch ex As Exception
            jvErr(ex, True, "", "", False, sMsgBox)
        End Try
    End Sub

    ''' <summary>
    ''' Because dt is passed ByRef, the caller's table is replaced by a new table named NU with a
    ''' single string column, tFirma.
    ''' </summary>
    Private Sub lsNuDat(ByRef dt As DataTable)
        dt = New DataTable("NU")
        dt.Columns.Add("tFirma", Type.GetType("System.String"))
    End Sub

    ''' <summary>
    ''' Builds a report from the settings read by ReadReportItems and the current control text. Each
    ''' item at position i fills tArb{i} with its title, tVorgesetzte{i} with the value and
    ''' tGewerk{i} with its active flag.
    ''' </summary>
    Private Sub btnStammdaten_Click(sender As Object, e As EventArgs) Handles MasterDataButton.Click
        If ObjID = Nothing Then
            If MsgBox("Der Nachunternehmer muss für den Bericht gespeichert werden. Jetzt speichern?", MsgBoxStyle.YesNo, "Bericht") = MsgBoxResult.No Then Return
            Speichern()
            If Not _cancel Then Return
        End If
        Try
            Dim sWert As String = ""
            Dim htWerte As New Hashtable
            Dim dicItems As New Dictionary(Of Integer, ReportItem)
            ReadReportItems(dicItems)
            Dim dtListe As DataTable
            Dim row As DataRow
            Dim objBerichte As clsBerichteKreieren
            Dim dsBericht As DataSet
            ' Keys must run from 1 to Count without gaps; a missing position throws
            ' KeyNotFoundException, which the Catch reports. Two items that write the same
            ' Hashtable key also throw in Add.
            For i As Integer = 1 To dicItems.Count
                Select Case dicItems(i).Code
                    Case "Name"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), DesignationBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "Strasse"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), StreetBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "PLZ"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), ZipBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "Ort"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), CityBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "Telefon"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), PhoneBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "Fax"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), FaxBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "Homepage"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), HomepageBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "EMail"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        htWerte.Add("tVorgesetzte" & CStr(i), EMailBox.Text)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    Case "Gewerke"
                        htWerte.Add("tArb" & CStr(i), dicItems(i).Titel)
                        ' A multi-line trades text becomes one line, for example "Putz" and
                        ' "Maler" on two lines give "Putz, Maler".
                        sWert = TradesBox.Text.Replace(ControlChars.CrLf, ", ")
                        htWerte.Add("tVorgesetzte" & CStr(i), sWert)
                        htWerte.Add("tGewerk" & CStr(i), dicItems(i).IsActive)
                    ' These two items go to fixed keys instead of numbered ones, matching their
                    ' positions 10 and 11 from ReadReportItems.
                    Case "Subunternehmer"
                        htWerte.Add("tErnst", dicItems(i).Titel & ":")
                        htWerte.Add("tPSA", dicItems(i).IsActive)
                    Case "Bemerkung"
                        htWerte.Add("tBemerkung", dicItems(i).Titel)
                        htWerte.Add("tBemerkungAktiv", dicItems(i).IsActive)
                End Select
            Next
            htWerte.Add("tSehrVerdit", DatabaseMaintenance.ReadSettingValue())
            htWerte.Add("tOrdnung", "Nachunternehmer")
            htWerte.Add("tName", DesignationBox.Text)
            dtListe = New DataTable
            lsNuDat(dtListe)
            ' An empty organisation list gives "Nein" and a single row whose tFirma holds the text
            ' "tFirma"; otherwise there is one row per listed organisation.
            If OrgNameList.Items.Count = 0 Then
                htWerte.Add("tSubNU", "Nein")
                row = dtListe.NewRow
                row("tFirma") = "tFirma"
                dtListe.Rows.Add(row)
            Else
                htWerte.Add("tSubNU", "Ja")
                For Each sEintrag As String In OrgNameList.Items
                    row = dtListe.NewRow
                    row("tFirma") = sEintrag
                    dtListe.Rows.Add(row)
                Next
            End If
            objBerichte = New clsBerichteKreieren
            dsBericht = New DataSet
            dsBericht.Tables.Add(dtListe)
            objBerichte.SchreibeBericht(dsBericht, "Nachunternehmer", htWerte, True, True, False, "", "", False, Nothing, "", sMsgBox, False)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, sMsgBox)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the report layout from the user setting and falls back to tEinstellungen on the
    ''' secondary connection when the setting is shorter than 5 characters. The text holds groups of
    ''' six " ; "-separated fields: code, level, position, title, category and active flag. Each
    ''' item is stored under its position.
    ''' </summary>
    Private Sub ReadReportItems(ByRef dicItems As Dictionary(Of Integer, ReportItem))
        Dim iSumme As Integer
        Dim sEinst As String = ""
        sEinst = My.Settings.frmStammdatenNachunternehmer
        If sEinst.Length < 5 Then
            Dim d As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
            d.HoleDaten("SELECT * FROM tEinstellungen WHERE Schluessel = 'frmStammdatenNachunternehmer'", True, False)
            ' If there is no settings row, Rows(0) throws, and the Catch in btnStammdaten_Click
            ' reports it.
            sEinst = d.Tabelle.Rows(0).Item("Wert").ToString
        End If
        sEinst = sEinst.Trim
        ' With no usable settings the dictionary stays empty, so the caller builds the report with
        ' only its fixed values.
        If sEinst.Length < 5 Then
            MsgBox("Es sind keine Einstellungen für den Bericht vorhanden", MsgBoxStyle.Information, "Nachunternehmer")
            Return
        End If
        Dim arrEinst() As String = Split(sEinst, " ; ")
        Dim y As Integer = 0
        ' For example, 12 fields give CInt(12 / 6 - 1) = 1, so the loop reads two items.
        For n As Integer = 0 To CInt(arrEinst.Count / 6 - 1)
            Dim item As New ReportItem
            Dim iPos As Integer
            item.Code = arrEinst(y)
            y += 1
            item.Level = CInt(arrEinst(y))
            y += 1
            iPos = CInt(arrEinst(y))
            y += 1
            item.Titel = arrEinst(y)
            y += 1
            item.Category = arrEinst(y)
            y += 1
            item.IsActive = CBool(arrEinst(y))
            y += 1
            ' An active item with level 0 is raised to level 1; an inactive item always gets level
            ' 0.
            If item.IsActive Then
                If item.Level = 0 Then item.Level = 1
                iSumme += item.Level
            Else
                item.Level = 0
            End If
            ' A position of -1 is accepted only for Subunternehmer (10) and Bemerkung (11); any
            ' other item with -1 is skipped.
            If iPos = -1 Then
                Select Case item.Code
                    Case "Subunternehmer"
                        iPos = 10
                    Case "Bemerkung"
                        iPos = 11
                    Case Else
                        Continue For
                End Select
            End If
            dicItems.Add(iPos, item)
        Next
    End Sub

    ''' <summary>
    ''' F1 opens the help PDF at the destination named after the form.
    ''' </summary>
    Private Sub frmNachunternehmer_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    ''' <summary>
    ''' Runs after the navigation combo changes. Unsaved changes may be saved first, then the new
    ''' record is checked and locked, the old lock is released and UpdateForm loads the new record.
    ''' A refusal puts the old selection back.
    ''' </summary>
    Private Sub JvCboNavII1_indexChanged()
        Try
            Dim Abbruch As Boolean = False

            ' Hat es eine Veränderung gegeben, bevor gewechselt wird?
            If Me.ButtonBar.HasChanged = True AndAlso Me.ButtonBar.btnOK.Enabled = True Then
                Dim dlgRes As Microsoft.VisualBasic.MsgBoxResult = MsgBox(csYesNoDiscard, MsgBoxStyle.YesNo, csCancel)
                If dlgRes = MsgBoxResult.Yes Then
                    ' Und speichern
                    Speichern()
                    ' After a failed save, the old index is restored with the handler detached so
                    ' the change does not re-enter, and _cancel is reset to True so that a later
                    ' close is not blocked.
                    If Not Me._cancel Then
                        RemoveHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
                        JvCboNavII1.NavComboBox.SelectedIndex = _iIndexAlt
                        AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
                        Me._cancel = True
                        Return
                    Else
                        ' After a successful save, the combo entry shows the new name.
                        JvCboNavII1.UpdateItem(Integer.Parse(ObjID), DesignationBox.Text)
                    End If
                End If
            End If

            Dim tempID As Integer = CInt(ObjID)

            ' Hat JvCboNavII1 jetzt wirklich jemand anderes als Selected?
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            ' If the selected item still has the same ID, nothing else happens.
            If tempID = CInt(ObjID) Then Exit Sub

            If Not DatabaseMaintenance.HasExistingLock("tAdresse", "tadresse", ObjID) Then
                MsgBox("Nachunternehmer ist geöffnet und kann nicht bearbeitet werden", MsgBoxStyle.Information, "Nachunternehmer")
                Abbruch = True
            End If

            _cf = DatabaseMaintenance.AcquireRecordLock("tAdresse", "tadresse", CInt(ObjID), "tOrganisation", Me._recht, True)
            If _cf = DatabaseMaintenance.LockResult.None Then
                Abbruch = True
            End If

            ' ObjID is restored before the index. If setting the index raises indexChanged again,
            ' that call finds the same ID and exits at the check above.
            If Abbruch Then
                ObjID = tempID.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = _iIndexAlt
                Exit Sub
            End If

            ' A ReadOnly lock limits the new record to viewing; otherwise the form right applies.
            If _cf = DatabaseMaintenance.LockResult.ReadOnly Then
                Me._recht_temp = 1
            Else
                Me._recht_temp = Me._recht
            End If
            ' The old lock is released only after the new record has been accepted, so a refused
            ' switch keeps the old record locked.
            DatabaseMaintenance.ClearRecordLock("tAdresse", "tadresse", tempID.ToString)
            UpdateForm()
        Catch ex As Exception
            jvErr(ex, True, "", "", False, sMsgBox)
        End Try
    End Sub

    Private Sub picFOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpPicture.Click
        lorreVel.Hilfe.showFilm(Me.Name)
    End Sub

    Private Sub frmNachunternehmer_Enter(sender As Object, e As EventArgs)
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    ''' <summary>
    ''' Puts focus on the name box and sets the organisation list height to 94 scaled by UiScale.
    ''' </summary>
    Private Sub frmNachunternehmer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim i As Boolean = Me.DesignationBox.Focus()
        Me.OrgNameList.Height = CInt(94 * DatabaseUpdater.UiScale)
    End Sub

    ''' <summary>
    ''' Opens the column selection form for this form's name, with a fade before and after the
    ''' dialog.
    ''' </summary>
    Private Sub btnReportNU_Click(sender As Object, e As EventArgs) Handles ReportButton.Click
        Dim frm As New frmReportSpaltenauswahl
        With frm
            .parentalForm = Me.Name
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
        End With
        FadeEffect.BeginFadeOut(Me)
    End Sub

    ''' <summary>
    ''' Drops are accepted only with an effective right of at least 2. An unsaved record is offered
    ''' for saving first, and declining ends the drag without allowing a drop.
    ''' </summary>
    Private Sub btnDokumente_DragEnter(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragEnter
        If Me._recht_temp < 2 Then Exit Sub
        Dim Msgresult As Microsoft.VisualBasic.MsgBoxResult
        If Me.ObjID = Nothing Then
            Msgresult = MsgBox("Daten müssen gespeichert werden, Ok?", MsgBoxStyle.YesNo, "Speichern")
            If Msgresult = MsgBoxResult.Yes Then
                Speichern()
            Else
                Exit Sub
            End If
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Each non-empty dropped path is handed to OpenDocumentForm for this record, and the documents
    ''' button text is refreshed after each one.
    ''' </summary>
    Private Sub btnDokumente_DragDrop(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragDrop

        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If files.Length > 0 Then
            For Each strFile As String In files
                If strFile.Length > 0 Then
                    DocumentTools.OpenDocumentForm(strFile, "tAdresse", Me.ObjID)
                    btnDokumente_Rename()
                End If
            Next
        End If

    End Sub

    Private Sub btnDokumente_Rename()
        ' For an unsaved record ObjID is Nothing, so CInt passes 0. The returned array supplies
        ' the button text at index 0 and the tooltip at index 1.
        Dim dokbez As String() = modShared.getDokBtnText(AppGlobals.FDB, "tAdresse", CInt(Me.ObjID))

        Me.DocumentsButton.Text = dokbez(0)
        Me.ToolTips.SetToolTip(DocumentsButton, dokbez(1))

    End Sub


End Class
