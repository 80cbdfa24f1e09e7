''' <summary>
''' Edits one CldSpeicher record for a cloud connection (name, URL, login, password) and tests that
''' connection. Load checks access, takes a record lock through DatabaseMaintenance and calls
''' subNeuGrunddaten, which fills the controls, sets the edit mode MndFrm and shows the cloud state
''' icon. Saving runs through subDatenKonnenSchreiben: it validates with subBenutzereingabenPruefen,
''' writes with subDatensaetzeHole and then runs a connection test. Switching records in the
''' navigation combo moves the lock from the old ID to the new one. ObjID is the shared key: Nothing
''' means a new record until the first save assigns the stored iDB, and FormClosing releases the
''' lock held for it.
''' </summary>
Public Class frmMblCld

#Region "Deklarationen"
    Private WwgDb As New lorreVel.DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Record key as text, Nothing for a new record; every query passes it through CInt, so it must
    ''' hold integer text.
    ''' </summary>
    Public ObjID As String = Nothing
    ''' <summary>
    ''' Cloud state digit from mblChkCloud; only 0, 1 and 2 get an icon.
    ''' </summary>
    Private CldNr As Integer
    ''' <summary>
    ''' Access level from CheckAccessAndClose: 0 closes the form at once, and 2 is required for
    ''' editing.
    ''' </summary>
    Private MndFrmbDtNav As Integer = 2
    ''' <summary>
    ''' Effective mode for the loaded record; below 2 all controls are disabled.
    ''' </summary>
    Private MndFrm As Integer = 2
    ''' <summary>
    ''' Result of the most recent AcquireRecordLock; Fehler means the record could not be taken.
    ''' </summary>
    Private datNav As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.Bearbeiten
    ''' <summary>
    ''' Combo index of the last loaded record, restored when locking a newly selected record fails.
    ''' </summary>
    Private datNavInit As Integer
#End Region


#Region "Form"
    Private Sub frmMblCld_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.MndFrmbDtNav = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            If MndFrmbDtNav = 0 Then
                Me.Close()
                Exit Sub
            End If
            Me.offTop = CShort(52.0F * DatabaseUpdater.UiScale)
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            JvLblTtl1.Visible = Not DatabaseUpdater.ShowNavigation
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Me.CenterToParent()
            End If

            Me.Icon = My.Resources.Wegweiser
            Panel1.BackgroundImage = My.Resources.LogoImage.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX), CInt(DatabaseUpdater.ScaledOffsetY), AppGlobals.ThumbnailCallback, IntPtr.Zero)

            ' EventHandler
            AddHandler ButtonBar.SchliessenClick, AddressOf Me.subDreiButtonsSchliessenClick
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf Me.subAlte_Werte_setzen
            AddHandler JvCboNavII1.indexChanged, AddressOf Me.subIndexCbo
            Me.AcceptButton = ButtonBar.btnOK
            Me.CancelButton = ButtonBar.btnCancel
            StatusIdLabel.Visible = Debugger.IsAttached
            StatusIdTextBox.Visible = Debugger.IsAttached
            DebugButton.Visible = Debugger.IsAttached

            ' The lock is taken before any data is loaded; if it fails, the form closes without
            ' reading the record.
            datNav = DatabaseMaintenance.AcquireRecordLock("dbo.CldSpeicher", "iDB",
                                           CInt(ObjID), "CldName", MndFrmbDtNav, True)
            If datNav = DatabaseMaintenance.LockResult.Fehler Then
                Me.Close()
                Exit Sub
            End If

            Me.subNeuGrunddaten()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub subNeuGrunddaten()
        Try
            If ObjID <> Nothing Then
                ' ObjID goes through CInt before concatenation, so the SQL text only ever gets an
                ' integer, or the conversion throws into the Catch.
                WwgDb.HoleDaten("Select * From CldSpeicher S Where S.iDB=" & CInt(ObjID).ToString(), True, False)
                If WwgDb.Tabelle.Rows.Count > 0 Then
                    DatabaseUpdater.LoadControlsFromRow(WwgDb.Tabelle.Rows(0), Me.Controls)
                End If

                ' Login and password are stored in the form produced by clsVerschl and are shown
                ' here after TextEntschluesseln.
                UserNameTextBox.Text = clsVerschl.TextEntschluesseln(WwgDb.Tabelle.Rows(0)("Kennung").ToString)
                PasswordTextBox.Text = clsVerschl.TextEntschluesseln(WwgDb.Tabelle.Rows(0)("Pwd").ToString)

                ' The record is read-only when either the access level or the lock result is below
                ' 2. Editing needs both: access 2 and a lock result of Bearbeiten.
                If MndFrmbDtNav < 2 Or datNav < 2 Then
                    MndFrm = 1
                End If
                If MndFrmbDtNav = 2 And datNav = DatabaseMaintenance.LockResult.Bearbeiten Then
                    MndFrm = 2
                End If
            Else
                ' A new record has no lock yet, so the access level alone decides the mode.
                MndFrm = MndFrmbDtNav
            End If

            ' The combo is only used for an existing record with more than one entry; otherwise
            ' the title label takes its place.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                ' The index is remembered so subIndexCbo can jump back here if locking another
                ' record fails.
                datNavInit = JvCboNavII1.NavComboBox.SelectedIndex
                JvCboNavII1.bolInit = True
            Else
                JvCboNavII1.Visible = False
                JvLblTtl1.Visible = True
                CloudNameTextBox.Focus()
            End If
            Me.ToolTipHelper.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)
            subPflichtfeldMarkieren()

            Dim MblCldState As List(Of String) = lorreVel.clsMbl.mblChkCloud(AppGlobals.FDB, True)
            Dim MblCldStatetext As String = MblCldState(0)
            ' Only the last character of the first status string is parsed. A text ending in "2"
            ' gives CldNr = 2 and the online icon.
            CldNr = CInt(MblCldState(0).Substring(MblCldState(0).Length - 1, 1))
            ' Wert von CldNr = 0, 1, 2
            Select Case CldNr
                Case 0
                    CloudPictureBox.Image = My.Resources.clNoState
                    Me.ToolTipHelper.SetToolTip(CloudPictureBox, "Es sind keine Angaben zur Cloud oder solcher Server gefunden worden.")
                Case 1
                    CloudPictureBox.Image = My.Resources.clOffline
                    Me.ToolTipHelper.SetToolTip(CloudPictureBox, "Es liegt keine Verbindung oder ein Verbindungsproblem vor.")
                Case 2
                    CloudPictureBox.Image = My.Resources.clOnline
                    Me.ToolTipHelper.SetToolTip(CloudPictureBox, "Die Verbindung der Cloud konnte ermittelt werden.")
            End Select

            If MndFrm < 2 Then
                Call AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                Call AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If
            ' Reset last, because filling the text boxes above fires their TextChanged handlers,
            ' which set HasChanged to True.
            ButtonBar.HasChanged = False
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        End Try
    End Sub

#End Region

#Region "Aktionen"
    ''' <summary>
    ''' Closing goes through FormClosing, which asks ButtonBar.CloseNachricht and releases the lock.
    ''' </summary>
    Private Sub subAlte_Werte_setzen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form saves only when something changed, and it stays open if saving or the connection
    ''' test does not succeed.
    ''' </summary>
    Private Sub subDreiButtonsSchliessenClick()
        Dim bolOk As Boolean = True
        If ButtonBar.HasChanged Then
            If Not subDatenKonnenSchreiben() Then bolOk = False
        End If
        If Not bolOk Then Exit Sub
        Me.Close()
    End Sub

    Private Sub subDatensaetzeHole()
        Try
            If ObjID = Nothing Then
                ' neuer Datensatz
                WwgDb.HoleDaten("Select Top 1 * From CldSpeicher S Where S.iDB=99999999", True, False)
                Dim newRow As DataRow
                newRow = WwgDb.Tabelle.NewRow
                newRow("CldName") = CloudNameTextBox.Text
                newRow("URL") = UrlTextBox.Text
                newRow("Kennung") = clsVerschl.TextVerschluesseln(UserNameTextBox.Text)
                newRow("Pwd") = clsVerschl.TextVerschluesseln(PasswordTextBox.Text)
                ' New records start with iStatus 1; the connection test only promotes records that
                ' have status 2.
                newRow("iStatus") = 1
                WwgDb.Tabelle.Rows.Add(newRow)
            Else
                WwgDb.HoleDaten("Select * From CldSpeicher S Where S.iDB=" & CInt(ObjID).ToString(), True, False)
                For Each ctlr As Control In Me.Controls
                    Dim arttyp As String = ctlr.GetType().Name
                    Select Case arttyp
                        Case "TextBox"
                            If Not ctlr.Name.StartsWith("txtxx") Then
                                ' The column name is the control name from its fourth character
                                ' on, so a box named txtURL writes column URL. Names starting with
                                ' txtxx are skipped.
                                WwgDb.Tabelle.Rows(0).Item(Mid(ctlr.Name, 4)) = Trim(ctlr.Text)
                            End If
                    End Select
                Next ctlr

                ' These two fields are written after the loop so they always hold the
                ' TextVerschluesseln form, whatever the loop copied into them.
                WwgDb.Tabelle.Rows(0).Item("Kennung") = clsVerschl.TextVerschluesseln(UserNameTextBox.Text)
                WwgDb.Tabelle.Rows(0).Item("Pwd") = clsVerschl.TextVerschluesseln(PasswordTextBox.Text)
            End If
            WwgDb.Speichern("", Nothing)
            ' After the first save, the new iDB becomes ObjID and gets locked, so later navigation
            ' and FormClosing release the right record.
            If ObjID = Nothing Then
                ObjID = WwgDb.Tabelle.Rows(0)("iDB").ToString
                datNav = DatabaseMaintenance.AcquireRecordLock("dbo.CldSpeicher", "iDB",
                                            CInt(ObjID), "CldName", MndFrmbDtNav, True)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' A name edit also refreshes the required-field colour and the title text.
    ''' </summary>
    Private Sub subCldNameGeaendert(sender As Object, e As EventArgs) Handles CloudNameTextBox.TextChanged
        ButtonBar.HasChanged = True
        subPflichtfeldMarkieren()
    End Sub

    Private Sub subPflichtfeldMarkieren()
        If CloudNameTextBox.Text = "" Then
            CloudNameTextBox.BackColor = lorreVel.modShared.colMndFld
        Else
            CloudNameTextBox.BackColor = Color.White
        End If
        JvLblTtl1.setText(CloudNameTextBox.Text, 35)
    End Sub

    ''' <summary>
    ''' Edits to any other field only mark the form dirty.
    ''' </summary>
    Private Sub subDatenGeaendert(sender As Object, e As EventArgs) Handles UrlTextBox.TextChanged,
                                                                        UserNameTextBox.TextChanged,
                                                                        PasswordTextBox.TextChanged,
                                                                        StatusIdTextBox.TextChanged,
                                                                        CloudNameTextBox.TextAlignChanged
        ButtonBar.HasChanged = True
    End Sub

    ''' <summary>
    ''' Runs when the navigation combo changes. Unsaved edits can be saved first, but only in edit
    ''' mode (MndFrm 2).
    ''' </summary>
    Private Sub subIndexCbo()
        Try
            Dim bolNewSaved As Boolean = False
            If ButtonBar.HasChanged And MndFrm = 2 Then
                Select Case MsgBox("Daten eingegeben:  Neuer Datensatz soll gespeichert werden?", vbYesNo, "Daten angehängt?")
                    Case vbYes
                        Call subDatensaetzeHole()
                End Select
            End If
            ' The old ID is kept so its lock can be released, or restored if the new record cannot
            ' be locked.
            Dim ObjIDschon As Integer = CInt(ObjID)
            ObjID = (CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id).ToString()
            ' The new record is locked before the old one is released; on Fehler, the previous ID
            ' and combo position come back and nothing is reloaded.
            datNav = DatabaseMaintenance.AcquireRecordLock("dbo.CldSpeicher", "iDB", CInt(ObjID), "CldName", MndFrmbDtNav, True)
            If datNav = DatabaseMaintenance.LockResult.Fehler Then
                bolNewSaved = True
            End If
            If bolNewSaved Then
                ObjID = (ObjIDschon).ToString
                JvCboNavII1.NavComboBox.SelectedIndex = datNavInit
                Exit Sub
            End If
            ' The old lock is released only after the new one succeeds, and only then is the new
            ' record loaded.
            Call DatabaseMaintenance.ClearRecordLock("dbo.CldSpeicher", "iDB", ObjIDschon.ToString)

            Call subNeuGrunddaten()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the connection test result starts with "*". A failed test therefore
    ''' keeps the form open when closing through the button bar.
    ''' </summary>
    Private Function subDatenKonnenSchreiben() As Boolean
        Dim ructBl As Boolean = False
        Try
            If subBenutzereingabenPruefen() Then
                Me.Cursor = Cursors.WaitCursor

                If ButtonBar.HasChanged Then
                    Call subDatensaetzeHole()
                End If

                Dim testResult As String = ""
                testResult = lorreVel.clsWeb.httpWebRqMkDir(UserNameTextBox.Text, PasswordTextBox.Text, UrlTextBox.Text, "Mbl_FNr", "")
                If testResult.Contains("Body2.") Then
                    ' When the first result contains the "Body2." marker, a HEAD request on the
                    ' same folder URL replaces it.
                    testResult = lorreVel.clsWeb.httpWebRqHead(UserNameTextBox.Text, PasswordTextBox.Text, UrlTextBox.Text & "Mbl_FNr")
                End If

                ' A result starting with "*" counts as a successful connection; the status message
                ' below then replaces it. Only then is a status of 2 raised to 3.
                If testResult.StartsWith("*") Then
                    ructBl = True
                    Dim WweMk As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' A separate DBDaten instance is used, so WwgDb keeps the form's record. The
                    ' query only finds the record if its status is currently 2.
                    WweMk.HoleDaten("Select * From CldSpeicher S Where S.iDB=" & CInt(ObjID).ToString() & " And S.iStatus=2", True, False)
                    If WweMk.Tabelle.Rows.Count > 0 Then
                        If WweMk.Tabelle.Rows(0)("iStatus").ToString <> "3" Then
                            WweMk.Tabelle.Rows(0)("iStatus") = "3"
                            WweMk.Speichern("", Nothing)
                            testResult = "Cloud-Verbindung einrichten wurde aktiviert."
                        Else
                            testResult = "Cloud-Verbindung einrichten und Status 3 muss besorgt werden."
                        End If
                    Else
                        testResult = "Cloud-Eintrag anlegen wird ausgeschlossen."
                    End If
                End If

                ' The record is reloaded so the fields show the stored values and HasChanged is
                ' cleared before the message appears.
                Call subNeuGrunddaten()

                MsgBox(testResult, vbInformation, CheckConnectionButton.Text)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return ructBl
    End Function

    ''' <summary>
    ''' The result is not used; the button shows its outcome through the message box in
    ''' subDatenKonnenSchreiben.
    ''' </summary>
    Private Sub subBtnConnect(sender As Object, e As EventArgs) Handles CheckConnectionButton.Click
        Dim bolOk As Boolean
        bolOk = subDatenKonnenSchreiben()

    End Sub

    ''' <summary>
    ''' Both URL checks always run and may each show a message. The user name and password checks
    ''' run only while everything before them passed.
    ''' </summary>
    Private Function subBenutzereingabenPruefen() As Boolean
        Dim bolOk As Boolean = True
        Try
            If UrlTextBox.ToString = "" Or Not UrlTextBox.Text.StartsWith("http") Or UrlTextBox.ToString.Length < 10 Then
                MsgBox("Bitte geben Sie eine gültige URL ein.", vbInformation, "Eingaben überprüfen")
                UrlTextBox.Focus()
                bolOk = False
            End If
            If Not UrlTextBox.Text.EndsWith("/") Then
                MsgBox("Hinter der URL muss min. 1 / stehen.", vbInformation, "Eingaben überprüfen")
                UrlTextBox.Focus()
                bolOk = False
            End If
            If bolOk Then
                If UserNameTextBox.Text = "" Then
                    MsgBox("Jetzt benötigt die Datei einen Login-Namen", vbInformation, "Eingaben überprüfen")
                    bolOk = False
                ElseIf UserNameTextBox.Text.Length < 7 Then
                    If MsgBox("Dieser Benutzer-Name ist für diesused Path sehr kurz. Bitte prüfen Sie " _
                              & vbLf & "Ihre Eingabe und wiederholen Sie die Eingabe, " & vbLf & "falls dieser Anmelde-Name falsch ist.", vbYesNo, "Eingaben überprüfen") = vbNo Then
                        bolOk = False
                    End If
                End If
                If Not bolOk Then UserNameTextBox.Focus()
            End If
            If bolOk Then
                If PasswordTextBox.Text = "" Then
                    MsgBox("Sie benötigen noch ein Password" & vbLf & "Bitte geben Sie Ihr Passwort ein.",
                        vbInformation, "Eingaben überprüfen")
                    bolOk = False
                ElseIf PasswordTextBox.Text.Length < 8 Then
                    If MsgBox("Die Fehlerwahrscheinlichkeit ist erhaelich hoch, dass dieses Passwort nicht richtig registriert werden kann." &
                              vbLf & "Bitte ueberpruefen Sie Ihre Eingabe" & vbLf & "und wiederholen Sie die Eingabe.", vbYesNo, "Eingaben überprüfen") = vbNo Then
                        bolOk = False
                    End If
                End If
                If Not bolOk Then PasswordTextBox.Focus()
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        End Try
        Return bolOk

    End Function
#End Region


    ''' <summary>
    ''' PasswordChar Chr(0) turns masking off, so the button toggles between plain text and "*"
    ''' masking.
    ''' </summary>
    Private Sub HidePw(sender As Object, e As EventArgs) Handles ShowPasswordButton.Click
        If PasswordTextBox.PasswordChar = "*" Then
            PasswordTextBox.PasswordChar = Chr(0)
            ShowPasswordButton.Text = "Lösche"
            ToolTipHelper.SetToolTip(ShowPasswordButton, "Löschen Sie die Passwort-Eingabe.")
        Else
            PasswordTextBox.PasswordChar = "*"c
            ShowPasswordButton.Text = "Zeige"
            ToolTipHelper.SetToolTip(ShowPasswordButton, "Wollen Sie Ihr Passwort hier ... eingeben?")
        End If
    End Sub

    ''' <summary>
    ''' This button is only visible when a debugger is attached, as set in Load.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles DebugButton.Click
        lorreVel.clsWeb.testDav()
    End Sub

    ''' <summary>
    ''' Focus is set again here because the form is only visible once Shown fires; a Focus call
    ''' during Load can have no effect.
    ''' </summary>
    Private Sub frmMblCld_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not JvCboNavII1.Visible Then
            CloudNameTextBox.Focus()
        End If
    End Sub

    Private Sub frmMblCld_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not ButtonBar.CloseNachricht() Then
                e.Cancel = True
            End If

            ' The lock is released only when closing really goes ahead and a record exists; a new
            ' record that was never saved holds no lock.
            If ObjID <> Nothing AndAlso Not e.Cancel Then
                Call DatabaseMaintenance.ClearRecordLock("dbo.CldSpeicher", "iDB", ObjID)
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True)
        End Try
    End Sub

End Class
