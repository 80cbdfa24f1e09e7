Imports C1.Win.C1SpellChecker
Imports lorreVel

''' <summary>
''' Form for editing one row of tblUsers and its group links in tblnrmlusrgrps. ObjID decides the
''' mode: while it is Nothing the form works on a new, unsaved user. Once set, every load, save and
''' group action works on the row with that ID.
''' </summary>
Public Class frmUsrMngr : Inherits frmParGrand

    ''' <summary>
    ''' im Gegensatz zu allen anderen ..."Mngr" Formen, kann objid auch den wert 1 annehmen, wenn das Formuilar für einen einzigen benutzer mit der id 1 aufgerufen wird, also von einem benutzer  selbst
    ''' </summary>
    ''' <remarks></remarks>
    Public ObjID As String = Nothing
    Public ObjAction As Integer
    ''' <summary>
    ''' Speichern sets this to False when validation fails. Schliessen, btnAdd_Click,
    ''' RightsButton_Click and PrintButton_Click check it after calling Speichern and stop if it is
    ''' False. It is set back to True at the end of LadeKalender and after a successful save.
    ''' </summary>
    Private mblnFormularEntladen As Boolean = True
    ''' <summary>
    ''' Stays True while Load fills the controls, so DescriptionBox_TextChanged does not mark the
    ''' form as changed during loading. Load resets it to False at its end.
    ''' </summary>
    Private mblnMndPruefEntf As Boolean
    ''' <summary>
    ''' Holds the value from AppGlobals.GetUserRightLevel once Load has run. Any value below 2
    ''' blocks adding and deleting group links. In LadeKalender it also disables the controls,
    ''' unless the edited user is the current user.
    ''' </summary>
    Private mintSrvPrmsn As Integer = 2
    ''' <summary>
    ''' Shared tblUsers data object. LadeKalender and Speichern both reload it, and Rows(0) is the
    ''' row being shown or saved. LadeDatensatz declares its own local ds, which hides this field
    ''' inside that method.
    ''' </summary>
    Private ds As DBDaten
    ''' <summary>
    ''' Holds the edited user's password after decryption from column pwwild. It is empty for a new
    ''' user. Speichern encrypts it back into pwwild on every save, whether or not it changed.
    ''' </summary>
    Private mstrPW As String = ""
    ''' <summary>
    ''' Id-to-name map filled twice in Load. RightsButton is enabled only when it has entries, and
    ''' RightsButton_Click walks it to build the list shown in the rights dialog.
    ''' </summary>
    Private mdscFrmProps As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Starts with the Srvam column of the loaded row. PasswordButton_Click sets it to True for
    ''' users other than the current one. Speichern writes it back to Srvam only when it is True, so
    ''' a False value never overwrites the column.
    ''' </summary>
    Private mblnPasswortGeaendert As Boolean = False
    ''' <summary>
    ''' Follows the aktiv column of the loaded row and is True for a new user. When it is False the
    ''' form switches to view mode 0 with its controls disabled, and the rights dialog opens with
    ''' FormMode 1.
    ''' </summary>
    Private mblnBenutzerIstOderWirdOder As Boolean = True
    ''' <summary>
    ''' Snapshot of the group IDs in dgvBenutzer, taken at the end of LadeKalender. AlteWerteSetzen
    ''' rebuilds the user's tblnrmlusrgrps rows from it. This undoes group additions and deletions,
    ''' which are written to the database at once.
    ''' </summary>
    Private mintSidismLeer As New List(Of Integer)
    ''' <summary>
    ''' Set when the spell-checker item handler has dealt with a click. The next
    ''' SpellContextMenu_ItemClicked call then skips its own handling and clears this flag.
    ''' </summary>
    Private mblnSpellMenueGeklickt As Boolean = False
    ''' <summary>
    ''' Set when SpellContextMenu_ItemClicked has dealt with a click. The next SpellMenueItem_Click
    ''' call then skips its own handling and clears this flag.
    ''' </summary>
    Private mblnKontextMenueGeklickt As Boolean = False

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmUsrMngr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            'spellcheck
            With Spellcheck
                ' Spell checking uses two dictionaries: a user dictionary at
                ' DatabaseUpdater.ResultFilePath and a main dictionary under the startup path.
                ' Both are switched on or off together by the Rechtschreib setting.
                .UserDictionary.FileName = DatabaseUpdater.ResultFilePath
                .MainDictionary.FileName = Application.StartupPath & ResourceStrings.LookupString(15042)
                .UserDictionary.Enabled = My.Settings.Rechtschreib
                .MainDictionary.Enabled = My.Settings.Rechtschreib
            End With

            mdscFrmProps = New Dictionary(Of Integer, String)
            ds = New DBDaten(AppGlobals.DataConnection)

            ' The navigation combo and the title label are shown alternately. LadeKalender may
            ' swap them again depending on how many entries the combo holds.
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            JvLblTtl1.Visible = Not (DatabaseUpdater.ShowNavigation)

            DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck

            ' Scales the base offset of 48 by the UI factor. For example, a UiScale of 1.25 gives
            ' CShort(60) = 60.
            Me.offTop = CShort(DatabaseUpdater.UiScale * 48)

            Me.Panel1.BackgroundImage = My.Resources.WWFaceLessImg.GetThumbnailImage(CInt(Fix(DatabaseUpdater.ScaledOffsetX)), CInt(Fix(DatabaseUpdater.ScaledOffsetY)), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            CameraPicture.Visible = DatabaseUpdater.show4WegweiserFilm
            HelpToolTip.SetToolTip(CameraPicture, "Videoanleitung für dieses Formular starten.")

            DatabaseUpdater.ControlHighlighter.InitializeGrid(dgvBenutzer)

            ' ButtonPanel raises SchliessenClick for save-and-close and AlteWerteSetzen for
            ' revert. Both are routed to this form's handlers.
            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf AlteWerteSetzen

            Me.AcceptButton = ButtonPanel.btnOK
            Me.CancelButton = ButtonPanel.btnCancel

            ' Only an existing user is checked for existence here. A new user (ObjID Nothing) goes
            ' straight on to LadeKalender.
            If Not ObjID = Nothing Then

                ds.HoleDaten("SELECT * " &
                             "FROM tblUsers " &
                             "WHERE ID = " & ObjID, True, False)

                ' If the row was deleted elsewhere meanwhile, the form informs the user and closes
                ' before any controls are filled.
                If ds.AnzahlZeilen = 0 Then
                    'es gibt dieses objekt bereits nicht mehr => Hinweis und Stopp
                    MsgBox("Dieser Benutzer ist nicht mehr in Wegweiser vorhanden!", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Me.Close()
                    Exit Sub
                End If

                mblnPasswortGeaendert = CBool(ds.Tabelle.Rows(0).Item("Srvam"))

                ' The navigation handler is attached only for existing users. On a new-user form,
                ' changes of the combo index are never processed.
                AddHandler Me.JvCboNavII1.indexChanged, AddressOf IndexChanged

            End If
            JvLblTtl1.setText(ResourceStrings.LookupString(511130), 40)

            Me.Text = ResourceStrings.LookupString(511130)

            Me.mblnMndPruefEntf = True

            DatabaseMaintenance.FillIdNameMap(mdscFrmProps, ResourceStrings.LookupString(515950))
            DatabaseMaintenance.FillIdNameMap(mdscFrmProps, ResourceStrings.LookupString(515282))

            ' Must run before LadeKalender, which reads mintSrvPrmsn to decide which controls stay
            ' enabled.
            mintSrvPrmsn = AppGlobals.GetUserRightLevel()

            LadeKalender()

            ' Runs after LadeKalender so that ds.Tabelle holds the tblUsers schema from either
            ' branch. The column lengths then cap the input lengths of the bound controls.
            DatabaseUpdater.ApplyMaxLengths(ds.Tabelle, Me.Controls)

            Me.mblnMndPruefEntf = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Laedt vorhandene Benutzerdaten bei der Bearbeitung in das Formular
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LadeKalender()
        Dim blnNsErfolg As Boolean

        Try

            ' For a new user the query with ID -1 returns no rows but gives the table schema. The
            ' controls are cleared and the form stays editable in view mode 2.
            If ObjID = Nothing Then
                'Neuer Datesatz
                blnNsErfolg = ds.HoleDaten("SELECT * " &
                              "FROM tblUsers " &
                              "WHERE ID = -1", True, False)

                Text = "Neuen Benutzer anlegen (auf Speichern klicken, um anzulegen)"

                DatabaseUpdater.ClearControls(Me.Controls)

                AppGlobals.SetViewMode(2, Me)
                mblnBenutzerIstOderWirdOder = True

            Else

                ds.HoleDaten("SELECT tblUsers.* " &
                             "FROM tblUsers " &
                             "WHERE ID = " & ObjID, True, False)

                ' Copies the columns of the loaded row into the controls. Each assignment can
                ' raise TextChanged, which is why HasChanged is reset at the end of this method.
                DatabaseUpdater.LoadControlsFromRow(Me.ds.Tabelle.Rows(0), Me.Controls)

                Dim dbu As DBDaten

                ' The user's aktiv column decides whether the form is editable. Its value is kept
                ' in mblnBenutzerIstOderWirdOder for the permission block below and for
                ' RightsButton_Click.
                Select Case CBool(ds.Tabelle.Rows(0).Item("aktiv"))
                    Case False
                        mblnBenutzerIstOderWirdOder = False

                        Text = "Benutzer bearbeiten"

                    Case True
                        mblnBenutzerIstOderWirdOder = True

                        Text = "Benutzer neu anlegen (wurde noch nicht gespeichert)"

                End Select

                ' Fills the group grid for this ObjID. The snapshot taken further down then reads
                ' the grid that this call filled.
                LadeDatensatz()

                Me.mstrPW = clsVerschl.TextEntschluesseln(Me.ds.Tabelle.Rows(0).Item("pwwild").ToString)

                dbu = AppGlobals.LoadDatabaseRecords(AppGlobals.FDB.AnwenderDBName, CInt(ObjID), True, -1)

            End If

            ' The button text depends on two things. If the edited user is the logged-in user, it
            ' offers to set or to change the password depending on whether mstrPW is empty. Any
            ' other user gets the text from the resource table.
            If JVDB.gSQLAktUserID = CInt(ObjID) Then
                If mstrPW = "" Then
                    Me.PasswordButton.Text = "Passwort festlegen"
                    HelpToolTip.SetToolTip(PasswordButton, ResourceStrings.LookupString(511004))
                Else
                    Me.PasswordButton.Text = "Passwort ändern"
                    HelpToolTip.SetToolTip(PasswordButton, ResourceStrings.LookupString(511097))
                End If
            Else
                Me.PasswordButton.Text = ResourceStrings.LookupString(292657)
                HelpToolTip.SetToolTip(PasswordButton, ResourceStrings.LookupString(511414))
            End If

            ' The navigation combo is shown only when it has more than one entry and an existing
            ' user is loaded. Otherwise the title label is shown and the name box gets focus.
            If JvCboNavII1.jvCboNavLst.Count > 1 And Not ObjID = Nothing Then
                Me.JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
            Else
                Me.JvCboNavII1.Visible = False
                Me.JvLblTtl1.Visible = True
                UserNameBox.Focus()
            End If

            HelpToolTip.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            ' Records the group IDs as loaded, so that AlteWerteSetzen can restore exactly this
            ' set.
            mintSidismLeer.Clear()
            For Each dvr As DataGridViewRow In Me.dgvBenutzer.Rows
                mintSidismLeer.Add(CInt(dvr.Cells("ID").Value))
            Next

            ' Users with a right level below 2 can still edit their own record. Any other user's
            ' record is fully disabled for them, and the add and delete buttons are disabled as
            ' well.
            If mintSrvPrmsn < 2 And Not (JVDB.gSQLAktUserID = CInt(ObjID)) Then
                Me.btnAdd.Enabled = False
                Me.btnDelete.Enabled = False

                If mblnBenutzerIstOderWirdOder = False Then
                    AppGlobals.SetViewMode(0, Me)
                End If
                AppGlobals.SetControlsEnabled(Me.Controls, False)

            Else
                ' For sufficient rights, inactive users are shown read-only. Active users are
                ' editable except for the admin checkboxes and the rights button, which are turned
                ' back on below only under further conditions.
                If mblnBenutzerIstOderWirdOder = False Then
                    AppGlobals.SetViewMode(0, Me)
                    AppGlobals.SetControlsEnabled(Me.Controls, False)
                Else
                    AppGlobals.SetViewMode(2, Me)
                    AppGlobals.SetControlsEnabled(Me.Controls, True)
                    Me.ServerAdminCheck.Enabled = False
                    Me.UserAdminCheck.Enabled = False
                    Me.RightsButton.Enabled = False
                    ' The rights dialog lists the entries of mdscFrmProps, so the button is
                    ' enabled only when there is something to list.
                    If mdscFrmProps.Count > 0 Then
                        Me.RightsButton.Enabled = True
                    End If

                    ' For ID 1 the name, description and full name boxes and the password button
                    ' are locked. The admin checkboxes also stay disabled for this user.
                    If CInt(ObjID) = 1 Then
                        ' mach für "den" super admin nur ne pw vergabe möglich
                        Me.UserNameBox.Enabled = False
                        Me.PasswordButton.Enabled = False
                        Me.DescriptionBox.Enabled = False
                        Me.FullNameBox.Enabled = False
                    Else
                        ' Each admin checkbox can be changed only by a current user who holds that
                        ' same admin role.
                        If JVDB.gAktUserIsSrvAdm Then Me.ServerAdminCheck.Enabled = True
                        If JVDB.gAktUserIsUsrAdm Then Me.UserAdminCheck.Enabled = True
                    End If
                End If
            End If

            Me.PrintButton.Enabled = True

            ' Loading the controls raised change events, so the flag is cleared to make only real
            ' edits count.
            ButtonPanel.HasChanged = False

            Me.mblnFormularEntladen = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Function Speichern() As Boolean
        Try

            Dim bolstat As Boolean = False

            ' Names with disallowed characters stop the save. Like every early exit in this
            ' function, it returns False and keeps the form open through mblnFormularEntladen.
            If modShared.NamemitSonderzeichen(UserNameBox, False, True) Then
                Me.mblnFormularEntladen = False
                Exit Function
            End If

            '''Kontrolle auf Eingabe der wichtigsten Felder
            If Trim(UserNameBox.Text) = Nothing Then
                MsgBox("Benutzername fehlt", MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                Me.mblnFormularEntladen = False
                Me.UserNameBox.Focus()
                Exit Function
            End If

            ' A new user is checked against existing names before anything is written. An active
            ' match blocks the save. An inactive match can be reactivated in place of creating a
            ' duplicate.
            If ObjID = Nothing Then
                'Neuer Datesatz

                ' prüfen auf doppelte usernamen
                ' und zwar noch bevor gespeichert wird
                Dim ds2 As DBDaten

                ds2 = New DBDaten(AppGlobals.DataConnection)
                ' Single quotes in the name are doubled so the value stays inside the SQL string
                ' literal. For example, O'Brien becomes O''Brien.
                ds2.HoleDaten(ResourceStrings.LookupString(511452) & Me.UserNameBox.Text.Replace("'", "''") & "'", True, False)

                Dim data As DataRow
                If ds2.AnzahlZeilen > 0 Then
                    If CBool(ds2.Tabelle.Rows(0).Item("aktiv")) Then
                        MsgBox(ResourceStrings.LookupString(511266), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        bolstat = False
                        Me.mblnFormularEntladen = False
                        Me.UserNameBox.Focus()
                        Exit Function
                    End If

                    Dim meg As String = ResourceStrings.LookupString(511321)
                    meg &= vbCrLf & vbCrLf
                    meg &= "‣ JA: der bisherige Benutzer wird reaktiviert." & vbCrLf
                    meg &= "‣ NEIN: es wird ein neuer Benutzer angelegt."

                    ' Answering Yes takes over the ID of the inactive user. Answering No leaves
                    ' ObjID Nothing, so a new row is created below.
                    If MsgBox(meg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, ResourceStrings.LookupString(29299)) = MsgBoxResult.Yes Then
                        ObjID = ds2.Tabelle.Rows(0).Item("ID").ToString
                    End If
                End If

                ' Reactivation reloads the existing row and sets aktiv to True. The control values
                ' are then written over its other columns.
                If Not ObjID = Nothing Then
                    ds.HoleDaten("SELECT tblUsers.* " &
                                 "FROM tblUsers " &
                                 "WHERE ID = " & ObjID, True, False)
                    ds.Tabelle.Rows(0).Item("aktiv") = True
                Else

                    ds.HoleDaten("SELECT * " &
                                 "FROM tblUsers " &
                                 "WHERE ID = -1", True, False)
                    ' A new row starts with fixed defaults: active, no admin or temporary flags,
                    ' an empty ImgStp, and Srvam set to -1, which is True as a VB boolean. The
                    ' control values are copied in afterwards.
                    data = ds.Tabelle.NewRow
                    'Db-Feld, Wert
                    data(ResourceStrings.LookupString(85685)) = UserNameBox.Text
                    data("aktiv") = True
                    data("IstOder") = False
                    data("IstAdmin") = False
                    data("istTemp") = False
                    data("ImgStp") = ""
                    data("Srvam") = -1
                    ds.Tabelle.Rows.Add(data)
                End If
            Else

                ds.HoleDaten("SELECT tblUsers.* " &
                             "FROM tblUsers " &
                             "WHERE ID = " & ObjID, True, False)
            End If

            ''übernehmen der maske in den datensatz
            DatabaseUpdater.SaveControlsToRow(Me.ds.Tabelle.Rows(0), Me.Controls)

            ' The password is always written, encrypted, even when it did not change. For a new
            ' user, mstrPW is still empty at this point unless it was set through PasswordButton.
            Me.ds.Tabelle.Rows(0).Item("pwwild") = clsVerschl.TextVerschluesseln(mstrPW)

            ' Srvam is written only when the flag is True. A False flag leaves the column's stored
            ' value untouched.
            If mblnPasswortGeaendert Then
                Me.ds.Tabelle.Rows(0).Item("Srvam") = mblnPasswortGeaendert
            End If

            ds.Speichern(Me.Name, Nothing)

            ' Reads the first column of the saved row back into ObjID. From then on, group, rights
            ' and print actions treat the user as existing.
            ObjID = Me.ds.Tabelle.Rows(0).Item(0).ToString
            ButtonPanel.HasChanged = False

            Me.mblnFormularEntladen = True

            bolstat = True
            Speichern = bolstat

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' On any error the form stays open. The caller sees False, but mblnFormularEntladen
            ' keeps its previous value.
            Return False

        End Try

    End Function
#Region "Methoden"
    ''' <summary>
    ''' Revert handler for ButtonPanel. Group links are saved to the database immediately when added
    ''' or deleted, so this method deletes all of the user's links and reinserts the IDs snapshotted
    ''' at load time, then closes the form.
    ''' </summary>
    Private Sub AlteWerteSetzen()
        Dim dst As DBDaten

        dst = New DBDaten(AppGlobals.DataConnection)

        If Not (ObjID = Nothing) Then
            ' Deleting first prevents duplicate rows when the snapshot is reinserted. If the
            ' snapshot is empty, the user ends up with no group links.
            dst.pfcSqlCmd("delete from tblnrmlusrgrps " &
                          "where usrid = " & ObjID, False)

        End If

        If mintSidismLeer.Count > 0 Then

            ' The 0=1 condition returns an empty table that only supplies the schema for the new
            ' rows.
            dst.HoleDaten("select * from tblnrmlusrgrps " &
                           "where 0=1", True, False)

            Dim dsr As DataRow
            For i As Integer = 0 To mintSidismLeer.Count - 1
                dsr = dst.Tabelle.NewRow
                dsr("grpid") = mintSidismLeer(i)
                dsr("usrid") = ObjID
                dst.Tabelle.Rows.Add(dsr)
            Next
            dst.Speichern("", Nothing)
        End If

        Me.Close()

    End Sub
#End Region


#Region "Steuerung"

    ''' <summary>
    ''' Betätigung des Speicher-Buttons "Diskette"
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Schliessen()

        'wird noch abgefragt, ob änderungen gespeichert werden sollen

        If ButtonPanel.HasChanged Then
            ' Unsaved changes are saved first. If saving fails or validation rejects the input,
            ' the form stays open.
            If Not Speichern() Then
                Exit Sub
            End If
        End If

        If Not mblnFormularEntladen Then
            Exit Sub
        End If

        ' Setting DialogResult before Close lets callers of ShowDialog detect a completed
        ' save-and-close.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub frmUsrMngr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' ButtonPanel.CloseNachricht decides whether closing may proceed. When it returns False,
        ' the close is cancelled here for every path, including Close calls made by this form
        ' itself.
        If Not ButtonPanel.CloseNachricht Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

#End Region

#Region "Pflichtfeldkontrolle"
    ''' <summary>
    ''' Colours the empty name box as a mandatory field and mirrors the current name into the title
    ''' label.
    ''' </summary>
    Private Sub BenutzernameFormatieren()
        If UserNameBox.Text = "" Then
            UserNameBox.BackColor = modShared.colMndFld
        Else
            UserNameBox.BackColor = Color.White
        End If

        JvLblTtl1.setText(UserNameBox.Text, 40)
    End Sub

    Private Sub Hinweis(ByVal strText As String)
        MsgBox(strText & ResourceStrings.LookupString(510672), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
    End Sub

    Private Sub btnHinweis_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Hinweis(ResourceStrings.LookupString(504692))
    End Sub
#End Region

#Region "Ereignisse"
    Private Sub UserNameBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserNameBox.TextChanged
        ButtonPanel.HasChanged = True

        BenutzernameFormatieren()

        ' Checks the upper-cased name against five reserved substrings in a fixed order. Only the
        ' first match is reported. The text is not changed and saving is not blocked here.
        If UserNameBox.Text.ToString.ToUpper.Contains(ResourceStrings.LookupString(201582)) Then
            MsgBox(ResourceStrings.LookupString(504673), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            UserNameBox.Focus()
            Exit Sub
        End If
        If UserNameBox.Text.ToString.ToUpper.Contains(ResourceStrings.LookupString(200888)) Then
            MsgBox(ResourceStrings.LookupString(503989), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            UserNameBox.Focus()
            Exit Sub
        End If
        If UserNameBox.Text.ToString.ToUpper.Contains(ResourceStrings.LookupString(200946)) Then
            MsgBox(ResourceStrings.LookupString(503961), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            UserNameBox.Focus()
            Exit Sub
        End If
        If UserNameBox.Text.ToString.ToUpper.Contains(ResourceStrings.LookupString(361505)) Then
            MsgBox(ResourceStrings.LookupString(503856), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            UserNameBox.Focus()
            Exit Sub
        End If
        If UserNameBox.Text.ToString.ToUpper.Contains(ResourceStrings.LookupString(361516)) Then
            MsgBox(ResourceStrings.LookupString(503913), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            UserNameBox.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub FullNameBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullNameBox.TextChanged

        ButtonPanel.HasChanged = True

    End Sub

    ''' <summary>
    ''' Group links need a usrid, so a new user must be saved first. Declining the prompt, or a
    ''' failed save, cancels the add.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try
            Dim IntStat As Integer = 0

            If ObjID = Nothing Then

                Select Case MsgBox(ResourceStrings.LookupString(504192), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
                    Case MsgBoxResult.Yes
                        If Not Speichern() Then Exit Sub
                        If Not mblnFormularEntladen Then Exit Sub
                    Case Else
                        Exit Sub
                End Select

            End If

            IntStat = BenutzergruppenHinzufuegen()

            ' The grid is reloaded only when at least one link was inserted. A cancelled dialog,
            ' missing rights or an error all return 0.
            If IntStat > 0 Then
                LadeDatensatz()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the links between this user and each selected group at once. The grid's ID column
    ''' holds the group ID, which intUsrID carries into grpid.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Try
            'Nur Serveradministratoren dürfen markierte Datensätze löschen
            If mintSrvPrmsn < 2 Then

                MsgBox("Sie sind hierzu nicht berechtigt!", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub

            End If

            ' Without a selection the user is told to select rows and nothing is deleted.
            If Me.dgvBenutzer.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(510090), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim intUsrID As Integer
            Dim dbd As DBDaten
            dbd = New DBDaten(AppGlobals.DataConnection)
            For Each dvr As DataGridViewRow In Me.dgvBenutzer.SelectedRows

                intUsrID = CInt(dvr.Cells("ID").Value)

                ' The links are already deleted in the database, but HasChanged is still set so
                ' that revert and close prompts treat the form as edited.
                ButtonPanel.HasChanged = True

                dbd.pfcSqlCmd("delete from tblnrmlusrgrps " &
                              "where grpid = " & intUsrID & " and usrid = " & ObjID, False)

            Next

            ' Reloading rebinds the grid and re-evaluates whether the delete button stays enabled.
            LadeDatensatz()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Runs when another user is picked in the navigation combo. Pending changes can be saved
    ''' first, and answering No discards them. In either case ObjID switches to the selected entry
    ''' and the form reloads.
    ''' </summary>
    Private Sub IndexChanged()
        Try

            If ButtonPanel.HasChanged Then
                Select Case MsgBox("MÖCHTEN SIE DIE LETZTEN ÄNDERUNGEN VOR DEM WECHSEL DES DATENSATZES NOCH SPEICHERN?", MsgBoxStyle.YesNo, "Speichern?")
                    Case MsgBoxResult.Yes
                        ' After a successful save, the combo entry is renamed to the possibly
                        ' edited user name. If the save fails, the switch still happens.
                        If Me.Speichern Then
                            Me.JvCboNavII1.UpdateItem(Integer.Parse(Me.ObjID), UserNameBox.Text)
                        End If
                    Case Else

                End Select
            End If
            ObjID = CType(Me.JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString

            LadeKalender()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Lets a server administrator pick groups and stores one tblnrmlusrgrps row per picked ID. The
    ''' return value is the number of rows added.
    ''' </summary>
    Private Function BenutzergruppenHinzufuegen() As Integer
        Try
            If mintSrvPrmsn < 2 Then

                MsgBox("Diese Aktion ist nur dem Serveradministrator möglich!", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Return 0

            End If

            Dim lstVorhanden As List(Of Integer)
            Dim tabAlt As AppGlobals.SelectedTabNames
            Dim strAuswahl As String
            Dim arrAuswahl As String()
            Dim dbd As DBDaten

            ' The IDs already in the grid are passed to the selection dialog together with the
            ' group tab type.
            lstVorhanden = New List(Of Integer)
            For Each dvr As DataGridViewRow In Me.dgvBenutzer.Rows
                lstVorhanden.Add(CInt(dvr.Cells("ID").Value))
            Next

            ' The selection dialog changes PrintHelpers.CurrentTab, so the previous tab is saved
            ' and restored around the call.
            tabAlt = PrintHelpers.CurrentTab
            strAuswahl = PrintHelpers.ShowSelectionDialogWithUnit(AppGlobals.SelectedTabNames.Benutzergruppe, False, 0, True, True, True, lstVorhanden, "", "", Nothing)
            BenutzergruppenHinzufuegen = 0
            PrintHelpers.CurrentTab = tabAlt

            ' A cancelled or empty selection leaves the return value at 0.
            If strAuswahl = Nothing Then Exit Function

            ' The dialog returns the picked IDs as one string joined by a separator. For example,
            ' a selection of two groups yields two array entries, two inserted rows and a return
            ' value of 2.
            arrAuswahl = Split(strAuswahl, ResourceStrings.LookupString(58150))

            dbd = New DBDaten(AppGlobals.DataConnection)
            dbd.HoleDaten(ResourceStrings.LookupString(505522), False, False)

            If arrAuswahl.Count > 0 Then ButtonPanel.HasChanged = True

            For i As Integer = 0 To arrAuswahl.Count - 1
                Dim dsr As DataRow = dbd.Tabelle.NewRow
                dsr("grpid") = arrAuswahl(i)
                dsr("usrid") = ObjID
                dbd.Tabelle.Rows.Add(dsr)
            Next
            dbd.Speichern("", Nothing)

            BenutzergruppenHinzufuegen = arrAuswahl.Count

            ButtonPanel.HasChanged = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' aktualsysiert eine datengebundene liste mit aktuellen sql wissen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LadeDatensatz()
        Dim ds As DBDaten
        Try
            ds = New DBDaten(AppGlobals.DataConnection)
            Dim stra As String

            ' The query is built from a fixed start, a resource fragment and a second fragment
            ' that ends with the user's ID.
            stra = "select * from tblnrmllgrp "
            stra = stra & ResourceStrings.LookupString(505425)
            stra = stra & ResourceStrings.LookupString(505729) & ObjID

            ds.HoleDaten(stra, True, False)

            System.Diagnostics.Debug.Print(stra)
            ' The grid is unbound before the rows are edited and rebound afterwards, so the suffix
            ' changes appear all at once.
            Me.dgvBenutzer.DataSource = Nothing

            For Each dsr As DataRow In ds.Tabelle.Rows
                ' Marks inactive entries in the displayed name only. For example, a name X with
                ' aktiv False shows as X (deaktivierter Benutzer).
                If Not CBool(dsr("aktiv")) Then
                    dsr("name") = dsr("name").ToString & " (deaktivierter Benutzer)"
                End If
            Next

            Me.dgvBenutzer.DataSource = ds.Tabelle

            ' All columns are hidden first, so that only name and Beschreibung remain visible
            ' whatever the query returns. Their fill weights split the width 30 to 70.
            For i As Integer = 0 To Me.dgvBenutzer.ColumnCount - 1
                Me.dgvBenutzer.Columns(i).Visible = False
            Next

            Me.dgvBenutzer.Columns("name").Visible = True
            Me.dgvBenutzer.Columns("Beschreibung").Visible = True
            Me.dgvBenutzer.Columns("Beschreibung").HeaderText = "eingetragene Benutzergruppen"

            Me.dgvBenutzer.Columns("name").FillWeight = 30
            Me.dgvBenutzer.Columns("Beschreibung").FillWeight = 70

            Me.dgvBenutzer.Update()

            If Me.dgvBenutzer.Rows.Count > 0 Then
                Me.btnDelete.Enabled = True
            Else
                Me.btnDelete.Enabled = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rights dialog for this user. A new user must be saved first. The dialog's
    ''' navigation list is built from mdscFrmProps, keeping only names the rights database lookup
    ''' finds.
    ''' </summary>
    Private Sub RightsButton_Click(sender As Object, e As EventArgs) Handles RightsButton.Click

        If ObjID = Nothing Then
            Select Case MsgBox(ResourceStrings.LookupString(504192), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
                Case MsgBoxResult.Yes
                    ' The return value of Speichern is not checked here. Whether to continue is
                    ' decided only by mblnFormularEntladen.
                    Speichern()
                    If Not mblnFormularEntladen Then Exit Sub
                Case Else
                    Exit Sub
            End Select
        End If

        Dim frr As UserGroupRightsForm
        Dim dbv As DatenbankVerbindung
        Dim dbd As DBDaten
        Dim slsFormulare As SortedList(Of String, Integer)

        frr = New UserGroupRightsForm
        ' The rights lookup uses its own connection, separate from AppGlobals.DataConnection.
        dbv = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
        dbv.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)
        dbd = New DBDaten(dbv)
        slsFormulare = New SortedList(Of String, Integer)

        For Each kvp As KeyValuePair(Of Integer, String) In mdscFrmProps
            ' Names that AppGlobals.IsVersionDatabaseName accepts are skipped. For the others, a
            ' name without a matching row has its record lock released, and a name with a row is
            ' listed.
            If Not AppGlobals.IsVersionDatabaseName(kvp.Value) Then
                dbd.HoleDaten(ResourceStrings.LookupString(270562) & kvp.Value & "'", True, False)
                If dbd.AnzahlZeilen = 0 Then
                    DatabaseMaintenance.ReleaseRecordLock(kvp.Value)
                Else
                    ' The SortedList orders the entries by name. Its Add throws on a duplicate
                    ' name, which ends this handler because it has no error handling.
                    slsFormulare.Add(kvp.Value, kvp.Key)
                End If
            End If
        Next

        For Each kvpForm As KeyValuePair(Of String, Integer) In slsFormulare
            frr._navigationCombo.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(kvpForm.Value, kvpForm.Key))
        Next

        ' An empty list means there is nothing to edit, so the dialog is disposed without being
        ' shown.
        If frr._navigationCombo.jvCboNavLst.Count = 0 Then
            MsgBox("Bisher gibt es keine weiteren Benutzer, die Sie bearbeiten dürfen.", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            frr.Dispose()
            Exit Sub
        End If

        frr.ID = CInt(ObjID)
        frr.bPerson = True
        ' An inactive user opens the rights dialog with FormMode 1.
        If Not mblnBenutzerIstOderWirdOder Then frr.FormMode = 1
        frr.txtSubject = UserNameBox.Text

        ' The fade is started before the modal dialog opens and reversed after it closes.
        FadeEffect.BeginFadeIn(Me, False)

        frr.ShowDialog()
        frr.Dispose()

        FadeEffect.BeginFadeOut(Me)

    End Sub

    Private Sub frmUsrMngr_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus is set here rather than in Load, because a control only accepts focus once the
        ' form is visible.
        Me.UserNameBox.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Handles DesignButton, which is visible only when DatabaseUpdater.SkipRegistryCheck is set.
    ''' It opens the report designer with the parameter names and an empty template table shaped
    ''' like the one PrintButton_Click fills.
    ''' </summary>
    Private Sub btnDrucken_Click(sender As Object, e As EventArgs) Handles DesignButton.Click

        Dim lstbasEins As New List(Of System.Data.DataTable)
        Dim dtbEins As System.Data.DataTable = Nothing

        ' ''Parameterdefinitionen
        Dim lstsftColsEins As New List(Of String)
        Dim BerKreierung As New clsBerichteKreieren

        ' These parameter names match the keys that PrintButton_Click puts into its parameter
        ' table.
        lstsftColsEins.Add(ResourceStrings.LookupString(15947))
        lstsftColsEins.Add(ResourceStrings.LookupString(16309))
        lstsftColsEins.Add(ResourceStrings.LookupString(16294))
        lstsftColsEins.Add(ResourceStrings.LookupString(16319))
        lstsftColsEins.Add(ResourceStrings.LookupString(15608))
        lstsftColsEins.Add("name")
        lstsftColsEins.Add("Beschreibung")
        lstsftColsEins.Add("Kommentar")
        lstsftColsEins.Add(ResourceStrings.LookupString(505825))
        lstsftColsEins.Add(ResourceStrings.LookupString(505811))
        lstsftColsEins.Add(ResourceStrings.LookupString(505799))

        Me.DruckTabelleAnlegen(dtbEins)
        lstbasEins.Add(dtbEins)

        BerKreierung.DesignMitTable(lstbasEins, lstsftColsEins, "", ResourceStrings.LookupString(29313))

    End Sub

    ''' <summary>
    ''' Creates the report's data table, named VORLAGE, with name and Beschreibung columns. ByRef
    ''' replaces whatever table the caller's variable held.
    ''' </summary>
    Private Sub DruckTabelleAnlegen(ByRef dtbEins As DataTable)

        dtbEins = New DataTable("VORLAGE")
        dtbEins.Columns.Add("name", Type.GetType(ResourceStrings.LookupString(16149)))
        dtbEins.Columns.Add("Beschreibung", Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Prints this user's data. A new user must be saved first. User data and yes/no admin flags go
    ''' in as parameters, and the grid's groups go in as the single table of the report's DataSet.
    ''' </summary>
    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click

        Try
            If ObjID Is Nothing Then
                If MsgBox(ResourceStrings.LookupString(505806), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then Exit Sub
                Speichern()
                If Not mblnFormularEntladen Then Exit Sub
            End If

            Dim berKreierung As clsBerichteKreieren
            Dim strDatum As String
            Dim htbParameter As Hashtable
            Dim dtbGruppen As DataTable
            Dim dsr As DataRow
            Dim dstBericht As DataSet

            htbParameter = New Hashtable
            htbParameter.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(505711))
            htbParameter.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            ' The print date is taken as the current date in short format.
            strDatum = Now.ToShortDateString
            htbParameter.Add(ResourceStrings.LookupString(16319), strDatum)
            htbParameter.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            htbParameter.Add(ResourceStrings.LookupString(510452), ResourceStrings.LookupString(23764))
            htbParameter.Add("name", UserNameBox.Text)
            htbParameter.Add("Beschreibung", FullNameBox.Text)
            htbParameter.Add("Kommentar", DescriptionBox.Text.Replace(ResourceStrings.LookupString(29612), ResourceStrings.LookupString(15598)))
            ' Each admin flag is passed as one of two resource texts, chosen by the checkbox
            ' state.
            If UserAdminCheck.Checked Then
                htbParameter.Add(ResourceStrings.LookupString(510447), ResourceStrings.LookupString(15575))
            Else
                htbParameter.Add(ResourceStrings.LookupString(510447), ResourceStrings.LookupString(15596))
            End If
            If ServerAdminCheck.Checked Then
                htbParameter.Add(ResourceStrings.LookupString(510459), ResourceStrings.LookupString(15575))
            Else
                htbParameter.Add(ResourceStrings.LookupString(510459), ResourceStrings.LookupString(15596))
            End If

            dtbGruppen = Nothing
            DruckTabelleAnlegen(dtbGruppen)
            ' Copies the first two cells of each grid row into the template by position, including
            ' hidden columns. The result therefore depends on the column order of the grid's
            ' query.
            For Each dvr As DataGridViewRow In Me.dgvBenutzer.Rows
                dsr = dtbGruppen.NewRow
                dsr(0) = dvr.Cells(0).Value
                dsr(1) = dvr.Cells(1).Value
                dtbGruppen.Rows.Add(dsr)
            Next

            ' Passes 1 when at least one group row exists and 0 otherwise, so the report can react
            ' to an empty group list.
            If dtbGruppen.Rows.Count > 0 Then
                htbParameter.Add(ResourceStrings.LookupString(510417), 1)
            Else
                htbParameter.Add(ResourceStrings.LookupString(510417), 0)
            End If

            berKreierung = New clsBerichteKreieren
            dstBericht = New DataSet
            dstBericht.Tables.Add(dtbGruppen)

            berKreierung.SchreibeBericht(dstBericht, ResourceStrings.LookupString(510424), htbParameter, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub btnSpeichern_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ButtonPanel.HasChanged = True

    End Sub

    ''' <summary>
    ''' Another user's password cannot be changed here. Instead the flag is set, so the next save
    ''' writes it into Srvam, the form is marked changed, and no dialog opens.
    ''' </summary>
    Private Sub PasswordButton_Click(sender As Object, e As EventArgs) Handles PasswordButton.Click

        If Not (JVDB.gSQLAktUserID = CInt(ObjID)) Then

            Me.mblnPasswortGeaendert = True
            ButtonPanel.HasChanged = True
            MsgBox("Für die Vergabe eines neuen Passwortes an einen andere Benutzer, der nicht der aktuelle ist, müssen Sie sich in der Regel als Administrator Anmelden." & vbCrLf & "Das Passwort wird für die Durchführung der Aktion jetzt auf einen leeren Wert gesetzt und muss neu vergeben werden.", MsgBoxStyle.OkOnly)
            Exit Sub

        End If

        Dim frm As New frmSqlPwNeu

        ' The old password is not requested when the current user has ID 1, when the edited user's
        ' admin box is checked, or when the current user is a server administrator.
        If JVDB.gSQLAktUserID = 1 Or (Me.UserAdminCheck.Checked) Or JVDB.gAktUserIsSrvAdm Then
            frm.AltPW = ""
        Else
            frm.AltPW = Me.mstrPW
        End If
        frm.Anwender = UserNameBox.Text

        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            ' The password and button text change only if the dialog returns a different password.
            ' Confirming the same value leaves the form unchanged.
            If Not frm.NeuPW = mstrPW Then

                mstrPW = frm.NeuPW

                If mstrPW = "" Then
                    Me.PasswordButton.Text = "Passwort festlegen"
                Else
                    Me.PasswordButton.Text = "Passwort ändern"
                End If

                ButtonPanel.HasChanged = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both admin checkboxes share this handler, and either one marks the form as changed.
    ''' </summary>
    Private Sub UserAdminCheck_CheckedChanged(sender As Object, e As EventArgs) Handles UserAdminCheck.CheckedChanged, ServerAdminCheck.CheckedChanged
        ButtonPanel.HasChanged = True
    End Sub

    Private Sub DescriptionBox_TextChanged(sender As Object, e As EventArgs) Handles DescriptionBox.TextChanged

        ' Ignores the text assignments made while Load runs.
        If Not mblnMndPruefEntf Then
            Me.ButtonPanel.HasChanged = True
        End If

    End Sub

    ''' <summary>
    ''' Removes the IgnoreAll and Learn entries from every spell-check menu. Matches are collected
    ''' first and removed after the loop, because the item collection cannot change while it is
    ''' being enumerated.
    ''' </summary>
    Private Sub Spellcheck_ContextMenuCreated(sender As System.Object, e As ContextMenuEventArgs) Handles Spellcheck.ContextMenuCreated
        Dim auszuschliessende As New List(Of ToolStripMenuItem)
        For Each itmn As Object In e.Menu.Items
            If itmn.GetType Is GetType(ToolStripMenuItem) Then

                Dim itm1 As ToolStripMenuItem = CType(itmn, ToolStripMenuItem)

                If itm1.Name = "IgnoreAll" _
                    Or itm1.Name = "Learn" _
                    Then
                    auszuschliessende.Add(itm1)
                End If
                ' Removing before adding keeps a single handler on an item, even when the same
                ' item object passes through here again.
                RemoveHandler itm1.Click, AddressOf SpellMenueItem_Click
                AddHandler itm1.Click, AddressOf SpellMenueItem_Click
            End If
        Next

        For Each itm2 As ToolStripMenuItem In auszuschliessende
            e.Menu.Items.Remove(itm2)
        Next

    End Sub
    ''' <summary>
    ''' Passes a spell-check menu click to the shared menu handling for DescriptionBox. It skips the
    ''' work when the form's context menu handler has just handled the click, and it always clears
    ''' that flag.
    ''' </summary>
    Private Sub SpellMenueItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim itm As ToolStripMenuItem
        itm = CType(sender, ToolStripMenuItem)

        If Not mblnKontextMenueGeklickt Then
            If modShared.KontextmenüBehandlung(DescriptionBox, itm.Text) Then mblnSpellMenueGeklickt = True
        End If

        mblnKontextMenueGeklickt = False
    End Sub

    ''' <summary>
    ''' Passes a form context menu click to the shared handling for the control that opened the
    ''' menu. It skips the work when the spell-check item handler has just handled it, and it always
    ''' clears that flag.
    ''' </summary>
    Private Sub SpellContextMenu_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        If Not mblnSpellMenueGeklickt Then
            Dim strCtrl As String = CType(sender, ContextMenuStrip).SourceControl.Name

            Dim cls() As Control
            Dim txtbx As TextBox
            ' Looks up the source control by name across all child controls and casts the first
            ' match to TextBox. A non-TextBox source makes the cast throw.
            cls = Me.Controls.Find(strCtrl, True)
            txtbx = DirectCast(cls(0), TextBox)

            modShared.KontextmenüBehandlung(txtbx, e.ClickedItem.Text)
            mblnKontextMenueGeklickt = True
        End If

        mblnSpellMenueGeklickt = False
    End Sub

    Private Sub frmUsrMng_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        ' F1 opens the PDF help at the named destination given by this form's name.
        If e.KeyCode = Keys.F1 Then

            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub

    Private Sub frmWartungsprotokoll_Picture(sender As Object, e As EventArgs) Handles CameraPicture.Click
        ' Starts the video help for this form. CameraPicture is visible only when
        ' DatabaseUpdater.show4WegweiserFilm is set.
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

End Class
