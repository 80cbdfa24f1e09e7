' Edits one record of tblTempMainId, which holds a device name (CloudDevice) and an encrypted key
' (CloudCrypt), and manages that record's pairing with the cloud. On load the form checks access
' rights, reads the cloud status and locks the record given by ObjID. setzeSatzc then loads the
' record, works out the combined rights and calls changeShakeHands, which asks either the web
' service or the local tblFirma row whether the record is paired and passes a status code to
' TestPairBtn. TestPairBtn stores that code in the connResult field, and the shake-hands button
' reads it to choose between starting a pairing through saveQRcode and breaking an existing one.
' SatzSpeichern writes changes, navigation moves the lock from one record to another, and
' FormClosing releases the lock.
Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Threading
Imports Wegweiser.modErgaenzung

Public Class frmMblCst
    ''' <summary>
    ''' Shared data object for the whole form. Each load or save method refills its Tabelle, so
    ''' Rows(0) always refers to whatever the most recent HoleDaten call fetched.
    ''' </summary>
    Private frmDB As New lorreVel.DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' Set by the caller before Load. Nothing or "" means a new record. SatzSpeichern fills it with
    ''' the generated Id after a new record's first save.
    ''' </summary>
    Public ObjID As String = Nothing
    Private QrBild As Bitmap = My.Resources.vzh
    Private QrBildUploading As Bitmap = My.Resources.vzg
    Private QrBildMissing As Bitmap = My.Resources.vzd

    ''' <summary>
    ''' Digit taken from the last character of the first string returned by mblChkCloud. In
    ''' setzeSatzc, 0 and 1 show a message and close the form, and 2 shows the service-disabled
    ''' icon.
    ''' </summary>
    Private connectionStatus As Integer
    ''' <summary>
    ''' Written only by TestPairBtn and read by the shake-hands button. 0 starts a new pairing, and
    ''' any other value breaks the existing one. changeShakeHands declares a local of the same name,
    ''' so its working value reaches this field only through TestPairBtn.
    ''' </summary>
    Private connResult As Integer

    ''' <summary>
    ''' User-Recht: 0 = kein Rechtezugriff, d.h. Daten können nicht geändert werden!;  1 = Leserecht, d.h. Daten wären änderbar!;  2 = Schreibrecht, d.h. Daten sind änderbar!
    ''' </summary>
    Private rechteUser As Integer = 2

    ''' <summary>
    ''' Das sind die Rechte, welche sich ergeben aus Kombination von rechteMain und rechteUser
    ''' Rechtekombination: 0 = kein Rechtezugriff, d.h. Daten können nicht geändert werden!;  1 = Leserecht und der Satz IST leer, d.h. Daten wären änderbar!;  2 = Schreibrecht und der Satz ist LEER, d.h. Daten sind änderbar!
    ''' </summary>
    Private rechteKomb As Integer = 2

    ''' <summary>
    ''' Result of AcquireRecordLock. 0 means the lock was refused, which closes the form or undoes a
    ''' navigation switch. A value below 2 limits rechteKomb to 1.
    ''' </summary>
    Private ButtonModus As DatabaseMaintenance.LockResult = 2
    ''' <summary>
    ''' Index the navigation combo is reset to when a switch to another record is refused.
    ''' </summary>
    Private IndxNr As Integer
    ''' <summary>
    ''' When True, saving and the QR flow first send a HEAD request to make sure no
    ''' "&lt;name&gt;.task" file exists at the external path. saveQRcode resets it once the folder
    ''' step succeeds.
    ''' </summary>
    Public _newMblCst As Boolean = False
    ''' <summary>
    ''' Set by saveQRcode when a task file for a new customer name already exists.
    ''' </summary>
    Private newCstDtGef As Boolean = False

    Private Sub frmMblCst_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' Access right for the file named by mndFile. 0 closes the form before any handler,
            ' lock or data is set up.
            rechteUser = AppGlobals.GetAccessRight(mndFile & ".dbf")

            If rechteUser = 0 Then

                Close()
                Exit Sub

            Else

                ' Scaled top offset. For example, a UiScale of 1.5 gives CShort(78) = 78.
                offTop = CShort(52 * DatabaseUpdater.UiScale)

                ' Exactly one of the navigation combo and the plain title label is visible.
                ' setzeSatzc may switch them later.
                JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
                JvLblTtl1.Visible = Not DatabaseUpdater.ShowNavigation
                ' pfcCenterFrm returns True when it has positioned the form itself. Otherwise the
                ' form centres on its parent.
                If ModGlobal.pfcCenterFrm(Me, "") = True Then
                Else
                    CenterToParent()
                End If

                Icon = My.Resources.vzk


                ' Background thumbnail sized to the scaled offsets. CInt(Fix(...)) truncates, so
                ' 120.7 becomes 120.
                Panel1.BackgroundImage = My.Resources.vwh.GetThumbnailImage(CInt(Fix(DatabaseUpdater.ScaledOffsetX)), CInt(Fix(DatabaseUpdater.ScaledOffsetY)), AppGlobals.ThumbnailCallback, IntPtr.Zero)

                ' Button-bar and navigation events are wired here rather than with Handles, so
                ' they exist only when the rights check passed.
                AddHandler ButtonBar2.SchliessenClick, AddressOf SchliessenClick
                AddHandler ButtonBar2.AlteWerteSetzen, AddressOf AlteWerteSetzen

                AddHandler JvCboNavII1.indexChanged, AddressOf CboNavigation2_IndexChanged

                AcceptButton = ButtonBar2.btnOK
                CancelButton = ButtonBar2.btnCancel

                ' Only the last character of the first list entry is used. An entry ending in "2"
                ' gives connectionStatus 2. A non-digit makes CInt throw, and the Catch below
                ' handles it.
                Dim mblData As List(Of String) = lorreVel.clsMbl.mblChkCloud(AppGlobals.FDB, True)
                Dim dataStatus As String = mblData(0)
                connectionStatus = CInt(mblData(0).Substring(mblData(0).Length - 1, 1))

                ' VB compares a String with Nothing as if it were "", so both Nothing and "" skip
                ' locking and are treated as a new record.
                If ObjID <> Nothing Then
                    ' The record is locked before it is loaded, so no other form can edit it
                    ' meanwhile. A refused lock (0) ends the load.
                    ButtonModus = DatabaseMaintenance.AcquireRecordLock("tblTempMainId", "Id", CInt(ObjID), Me.Text, rechteUser, True)
                    If ButtonModus = 0 Then
                        Me.Close()
                        Exit Sub
                    End If
                End If


                setzeSatzc()
            End If

            ' Filling controls raises the TextChanged handlers, which set HasChanged. Resetting it
            ' here keeps a freshly loaded record from counting as edited.
            ButtonBar2.HasChanged = False

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try

    End Sub

    ''' <summary>
    ''' Discarding changes simply closes the form. FormClosing then releases the lock.
    ''' </summary>
    Private Sub AlteWerteSetzen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pending changes are saved first. The form is closed even if validation stopped the save, and
    ''' the CloseNachricht check in FormClosing still decides whether the close goes ahead.
    ''' </summary>
    Private Sub SchliessenClick()
        If ButtonBar2.HasChanged = True Then
            Call SatzSpeichern()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs when another record is picked in the navigation combo. It offers to save, locks the new
    ''' record, releases the old one and reloads. On any refusal it restores the previous Id and
    ''' combo index.
    ''' </summary>
    Private Sub CboNavigation2_IndexChanged()

        Try

            Dim bolCombo4StringOK As Boolean = False
            Dim iObjIDFromList As Integer

            If ButtonBar2.HasChanged Then
                ' Answering No leaves the edits unsaved. setzeSatzc later reloads the controls and
                ' resets HasChanged, which discards them.
                Select Case MsgBox("Gewünschte Änderung am Datensatz wurde noch nicht gespeichert! Soll dieser Satz jetzt gespeichert werden?", MsgBoxStyle.YesNo, "Satz speichern")
                    Case MsgBoxResult.Yes
                        Call SatzSpeichern()
                    Case MsgBoxResult.No
                End Select
            End If

            iObjIDFromList = CType(ObjID, Integer) 'Aktuellen Satz (SatzID) abspeichern
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString 'Neuen Satz (SatzID) abspeichern

            ' Picking the record that is already shown needs no lock change and no reload.
            If iObjIDFromList = CInt(ObjID) Then Exit Sub

            ' Failing this check only sets the revert flag. The lock attempt below still runs, and
            ' the flag alone decides the revert.
            If DatabaseMaintenance.HasExistingLock("tblTempMainId", "Id", ObjID) = False Then
                MsgBox("Der Datensatz kann nicht aufgerufen oder zum Wechseln gesperrt werden!", MsgBoxStyle.Information, "Datensatz sperren am " & Date.Now)
                bolCombo4StringOK = True
            End If

            ButtonModus = DatabaseMaintenance.AcquireRecordLock("tblTempMainId", "Id", CInt(ObjID), "beim Wechseln vom Kunden", rechteUser, True)

            If ButtonModus = 0 Then
                bolCombo4StringOK = True
            End If

            If bolCombo4StringOK = True Then
                ' Revert: the previous Id is restored and the combo goes back to IndxNr, so the
                ' form stays on the record it still holds locked.
                ObjID = iObjIDFromList.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = IndxNr
                Exit Sub
            Else
                ' The old lock is released only after the new one was granted, so the form is
                ' never left without a lock while switching.
                DatabaseMaintenance.ClearRecordLock("tblTempMainId", "Id", iObjIDFromList.ToString)
            End If

            Call setzeSatzc()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try

    End Sub

    ''' <summary>
    ''' Central refresh. It shows the cloud status, loads the record, derives rechteKomb, sets up
    ''' navigation, enables or disables the controls and, for a loaded editable record, runs the
    ''' pairing check.
    ''' </summary>
    Private Sub setzeSatzc()
        Dim succeedLoadDtGef As Boolean = False
        Me.Cursor = Cursors.WaitCursor

        Try

            ' Close is requested for status 0 or 1, but the rest of this method still runs,
            ' because Exit Sub is not used.
            Select Case connectionStatus
                Case 0
                    CldPictureBox2.Image = My.Resources.vyf
                    ToolTip1.SetToolTip(CldPictureBox2, "Cloud inaktiv. Dieses Programm läuft isoliert von anderen Geräten.")
                    MsgBox("Mobile Daten können zurzeit nicht gesichert werden. Der Speicherort der Datensicherung fehlt oder das Anmeldekennwort zur Datensicherung (309) wurde nicht gefunden." & vbCrLf & "Bitte prüfen Sie die Datensicherung in der Verwaltung.", vbOKOnly)
                    Me.Close()
                Case 1
                    CldPictureBox2.Image = My.Resources.vyg
                    ToolTip1.SetToolTip(CldPictureBox2, "Die konfigurierte Cloud ist momentan nicht erreichbar. Bitte prüfen Sie ihre Internetverbindung.")
                    MsgBox("Mobile Daten können zurzeit nicht upgeloaded werden. Bitte später nochmals versuchen.", vbOKOnly)
                    Me.Close()
                Case 2
                    CldPictureBox2.Image = My.Resources.vyh
                    ToolTip1.SetToolTip(CldPictureBox2, "Der Softwaredienst für die Cloud ist deaktiviert. Bitte aktivieren Sie diese in den Programmeinstellungen")
            End Select

            If ObjID <> Nothing Then
                ' ObjID passes through CInt, so only a number reaches the SQL text. Non-numeric
                ' text throws and is caught below.
                Dim sSQL = "SELECT * FROM tblTempMainId WHERE Id =" & CInt(ObjID) & ";"
                frmDB.HoleDaten(sSQL, True, False)

                If frmDB.Tabelle.Rows.Count > 0 Then
                    ' Controls are filled from matching columns. The key box is then overwritten
                    ' with the decrypted CloudCrypt value.
                    DatabaseUpdater.LoadControlsFromRow(frmDB.Tabelle.Rows(0), Me.Controls)
                    CryptKeyBox2.Text = clsVerschl.TextEntschluesseln(frmDB.Tabelle.Rows(0).Item("CloudCrypt").ToString)

                    CldUrlBox2.Visible = True
                    UrlLabel2.Visible = True

                    succeedLoadDtGef = True
                End If

                ' Combines user rights with the lock result. For example, rechteUser 2 and
                ' ButtonModus 1 give 1 (no editing), and both at 2 give 2. The two tests together
                ' cover every combination.
                If rechteUser < 2 Or ButtonModus < 2 Then
                    rechteKomb = 1
                End If
                If rechteUser = 2 And ButtonModus = 2 Then
                    rechteKomb = 2
                End If

            Else

                ' A new record has no lock, so the user right applies directly.
                rechteKomb = rechteUser

            End If

            ' Navigation is shown only for an existing record in a list of more than one entry.
            ' Otherwise the title label is shown and the name box gets focus.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then

                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True

            Else

                JvCboNavII1.Visible = False
                JvLblTtl1.Visible = True
                CstNameBox2.Focus()

            End If

            ToolTip1.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            chkMndFld()

            ' Below 2 every control is disabled. At 2 they are enabled, and the pairing check,
            ' with its message boxes, runs only when a record row was actually loaded.
            If rechteKomb < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
                If succeedLoadDtGef = True Then
                    changeShakeHands(True)
                End If
            End If

            ' Loading raised the TextChanged handlers. The flag is reset so the loaded state
            ' counts as unchanged.
            ButtonBar2.HasChanged = False

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try

        ' Placed after the Try block, so the wait cursor is cleared even when loading failed.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Local pairing test. The record counts as paired when its CloudDevice equals
    ''' tblFirma.CloudExtern plus a backslash. For example, CloudExtern "X" matches only CloudDevice
    ''' "X\", which is the value saveQRcode writes. With no tblFirma row the left side is "", which
    ''' matches an empty CloudDevice.
    ''' </summary>
    Private Function mblChkCstIsPaired(ID As Integer) As Boolean
        Dim CstPaired As Boolean = False
        Try

            Dim frmMblCstDB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim frmCstCompDB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim SrvComputerName As String = ""
            Dim CstComputerName As String = ""
            frmMblCstDB.HoleDaten("SELECT CloudExtern FROM tblFirma WHERE Id = 1;", True, False)
            If frmMblCstDB.Tabelle.Rows.Count > 0 Then
                SrvComputerName = frmMblCstDB.Tabelle.Rows(0).Item("CloudExtern").ToString & "\"
            End If
            frmCstCompDB.HoleDaten("SELECT CloudDevice FROM tblTempMainId WHERE Id = " & CStr(ID), True, False)
            If frmCstCompDB.Tabelle.Rows.Count > 0 Then
                CstComputerName = frmCstCompDB.Tabelle.Rows(0).Item("CloudDevice").ToString
            End If
            If SrvComputerName = CstComputerName Then
                CstPaired = True
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try
        Return CstPaired
    End Function

    ''' <summary>
    ''' Works out a pairing code from 0 to 5, builds a message for it, updates the controls through
    ''' TestPairBtn and returns the message text. cstConnAbbruch True suppresses the final message
    ''' box.
    ''' </summary>
    Private Function changeShakeHands(cstConnAbbruch As Boolean) As String
        Dim rslt As String = ""
        Dim isPaired As Boolean = False
        Dim Srvway As Boolean = False
        ' Local variable that shadows the field of the same name. The field changes only when
        ' TestPairBtn receives this value.
        Dim connResult As Integer = 0
        Dim chkCstDB As New lorreVel.DBDaten(AppGlobals.FDB)
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Reloads the current record. Rows(0) requires the record to exist. The empty Catch
            ' below absorbs any error here, and the cursor is still reset afterwards.
            frmDB.HoleDaten("SELECT * FROM tblTempMainId WHERE Id = " & CInt(ObjID), True, False)
            ' An empty IstIntern marks the server route, and only that route asks the web service
            ' about pairing. Once the record is paired, IstIntern is set to 1 or 0, so this test
            ' no longer sees it as empty, and the pairing is read from the record's CloudDevice.
            If frmDB.Tabelle.Rows(0).Item("IstIntern").ToString = "" Then
                Srvway = True
                rslt = lorreVel.clsWeb.mblChkCstIsPaired(AppGlobals.FDB, CInt(ObjID))
                ' An "OK=" reply means paired. Other replies are classified by the literals they
                ' contain: "NOK=15202" keeps 0, "the host 15202" gives 3, a reply starting with
                ' "NOK0" without "name 15202" gives 4, and "name 15202" gives 5.
                If rslt.StartsWith("OK=") Then
                    isPaired = True
                Else
                    If Not rslt.Contains("NOK=15202") Then
                        If rslt.Contains("the host 15202") Then
                            connResult = 3
                        ElseIf rslt.StartsWith("NOK0") And Not rslt.Contains("name 15202") Then
                            connResult = 4
                        ElseIf rslt.Contains("name 15202") Then
                            connResult = 5
                        End If
                    End If
                End If
            Else
                isPaired = mblChkCstIsPaired(CInt(ObjID))
            End If
            ' Codes 4 and 5 go straight to display. Codes 0 to 3 are replaced by the route and
            ' pairing result: local and unpaired gives 0, server and paired gives 1, local and
            ' paired gives 2, server and unpaired gives 3.
            If connResult < 4 Then
                If frmDB.Tabelle.Rows(0).Item("IstIntern").ToString = "" Then
                    Srvway = True
                End If
                If isPaired = False Then
                    If Srvway = False Then
                        connResult = 0
                    ElseIf Srvway = True Then
                        connResult = 3
                    End If
                ElseIf isPaired = True Then
                    If Srvway = False Then
                        connResult = 2
                    ElseIf Srvway = True Then
                        connResult = 1
                    End If
                End If
            End If
            Select Case connResult
                Case 0
                    rslt = "Die Zuordnung zur Cloud wurde von Ihnen noch nicht begonnen." & vbCrLf & "Öffnen Sie die favorisierte Cloud-Management Software um einen Verbindungsaufbau einzuleiten"
                Case 1
                    rslt = "Bitte öffnen Sie auf Ihrem Kundencomputer den Softwaredienst für die Cloud um die Verbindung zur Cloud zu bauen."
                Case 2
                    ' A locally paired record gets IstIntern = 1 and is saved. The field stays
                    ' non-empty, so later checks keep taking the local route.
                    frmDB.Tabelle.Rows(0).Item("IstIntern") = 1
                    frmDB.Speichern("", Nothing)
                    rslt = "Sie werden per Email benachrichtigt, sobald eine Verbindung zur Cloud hergestellt werden kann."
                Case 3
                    ' Code 3 shows its own message, chosen by a second local pairing test, and
                    ' suppresses the generic message box below.
                    cstConnAbbruch = True
                    If mblChkCstIsPaired(CInt(ObjID)) Then
                        MsgBox("Kunde wurde von Ihnen bereits geteilt." & vbCrLf & "Teilhaberschaft wird automatisch überprüft.", MsgBoxStyle.Information, "Kunde Teilhaber")
                    Else
                        MsgBox("Verbindung mit der Cloud fehlgeschlagen!" & vbCrLf & "Bitte initieren Sie eine neuen Verbindung mit Hilfe des QR-Code um einen neuen Kunden zu verrteten.", MsgBoxStyle.Information, "Kunde Teilhaber")
                    End If
                ' Codes 4 and 5 build no new text. rslt still holds the web service reply, and
                ' that reply is what the message box shows.
                Case 4
                Case 5
            End Select
            ' Passes the code on, so the button and status controls, and the connResult field,
            ' reflect this check.
            TestPairBtn(connResult)
            If cstConnAbbruch = False Then
                MsgBox(rslt, MsgBoxStyle.Information, "Cloud Connection Info")
            End If
        Catch ex As Exception
        End Try

        Me.Cursor = Cursors.Default

        Return rslt
    End Function

    ''' <summary>
    ''' Maps a pairing code to an icon, tooltips, the shake-hands button caption, the status-check
    ''' button and the status label. The code is stored in connResult, except that 2 is stored as 1.
    ''' </summary>
    Private Sub TestPairBtn(stat As Integer)
        Dim btnTxt As TextBox = CstNameBox2
        ' The name box is locked first. Only code 0 unlocks it again, so the name cannot be edited
        ' once pairing has started.
        btnTxt.ReadOnly = True

        ToolTip1.SetToolTip(btnTxt, "")

        Select Case stat
            Case 0
                CstConPictureBox2.Image = My.Resources.vyi
                connResult = 0
                ToolTip1.SetToolTip(CstConPictureBox2, "Wahrscheinlich ist diese Software gerade nicht mit dem Server verbunden. Aktivieren Sie diese Software. Sobald Sie mit dem Server kommunizieren ist Ihre Verbindung zur Cloud zu aktiviert.")
                ToolTip1.SetToolTip(ShakeHandsButton2, "Bitte einen übersetzten QR-Code auf dem Handy abfotografieren um eine Verbindung zur Cloud herzustellen.")
                ShakeHandsButton2.Text = "Cloud verbinden"
                CheckStatusButton2.Enabled = False
                CstStatusLabel2.Text = "Verbindungsstatus"
                CstNameBox2.ReadOnly = False
                ToolTip1.SetToolTip(CstNameBox2, "")
            Case 1, 2
                connResult = 1
                CstConPictureBox2.Image = My.Resources.vyj
                ToolTip1.SetToolTip(CstConPictureBox2, "Achtung: Der Kunde ist noch nicht aktiv. Bitte warten Sie, bis der Kunde mit Ihrem Server eine Verbindung hergestellt hat.")
                ToolTip1.SetToolTip(ShakeHandsButton2, "Brechen Sie den Verbindungsaufbau zur" & vbCrLf & "Cloud ab durch Klick auf dieses Feld.")
                ShakeHandsButton2.Text = "Umbuchen"
                CheckStatusButton2.Enabled = True
                ToolTip1.SetToolTip(CheckStatusButton2, "Status prüfen")
                CstStatusLabel2.Text = "Cloud ist einsatzbereit."
            Case 3
                connResult = 3
                CstConPictureBox2.Image = My.Resources.vyk
                ToolTip1.SetToolTip(CstConPictureBox2, "Ihre Software ist benachrichtigt worden, sobald diese Streckenkonfiguration unterstützt wird.")
                ToolTip1.SetToolTip(ShakeHandsButton2, "Brechen Sie den Verbindungsaufbau zur" & vbCrLf & "Cloud ab durch Klick auf dieses Feld.")
                ShakeHandsButton2.Text = "Umbuchen"
                CheckStatusButton2.Enabled = True
                CstStatusLabel2.Text = "Cloud automatisch benachrichtigen."
                ToolTip1.SetToolTip(CheckStatusButton2, "Status prüfen")
            Case 4
                connResult = 4
                CstConPictureBox2.Image = My.Resources.vyk
                ToolTip1.SetToolTip(CstConPictureBox2, "Ihre Software konnte wegen Übertragungsfehler nicht benachrichtigt werden. Bitte laden sie den Web-Dienst Kondifg.exe neu aus dem Internet herunter und führen Sie diesen aus.")
                ToolTip1.SetToolTip(ShakeHandsButton2, "Brechen Sie den Verbindungsaufbau zur" & vbCrLf & "Cloud ab durch Klick auf dieses Feld.")
                ShakeHandsButton2.Text = "Umbuchen"
                CheckStatusButton2.Enabled = True
                CstStatusLabel2.Text = "Datenübertragungsfehler nachzuholen"
                ToolTip1.SetToolTip(CheckStatusButton2, "Brechen Sie den Verbindungsaufbau zur" & vbCrLf & "Cloud ab durch Klick auf dieses Feld.")
            Case 5
                connResult = 5
                CstConPictureBox2.Image = My.Resources.vyk
                ToolTip1.SetToolTip(CstConPictureBox2, "Ihre Software ist benachrichtigt worden, sobald der Kunde im Kundenverzeichnis angelegt ist.")
                ToolTip1.SetToolTip(ShakeHandsButton2, "Brechen Sie den Verbindungsaufbau zur" & vbCrLf & "Cloud ab durch Klick auf dieses Feld.")
                ShakeHandsButton2.Text = "Umbuchen"
                CheckStatusButton2.Enabled = True
                CstStatusLabel2.Text = "Keine Datenübertragung."
                ToolTip1.SetToolTip(CheckStatusButton2, "Brechen Sie den Verbindungsaufbau zur" & vbCrLf & "Cloud ab durch Klick auf dieses Feld.")
        End Select
    End Sub

    ''' <summary>
    ''' Validates the input, rejects a duplicate new name, checks the remote task file for new
    ''' customers, then inserts or updates the record. A newly inserted record is locked afterwards.
    ''' </summary>
    Private Sub SatzSpeichern()

        If MängelCheckOK() = False Then Exit Sub

        ' True means a new record's name is already used as a CloudDevice, and a message has
        ' already been shown.
        If checkDbCldCst() = True Then
            Exit Sub
        End If

        If _newMblCst = True Then
            Dim selKey As New lorreVel.DBDaten(AppGlobals.FDB)
            selKey.HoleDaten("SELECT * FROM tblFirma WHERE Id = 1", True, False)
            Dim ext As String = selKey.Tabelle.Rows(0).Item("CloudExtern").ToString
            Dim lok As String = clsVerschl.TextEntschluesseln(selKey.Tabelle.Rows(0).Item("CloudCrypt").ToString)
            Dim mbl As String = clsVerschl.TextEntschluesseln(selKey.Tabelle.Rows(0).Item("CloudMblUri").ToString)
            ' HEAD request for "<CloudExtern>\<name>.task", using the decrypted URI and key from
            ' tblFirma. An "OK=" reply means the file exists, so the save stops.
            Dim rslt As String = lorreVel.clsWeb.httpWebRqHead(mbl, lok, ext & "\" & CstNameBox2.Text & ".task")
            If rslt.StartsWith("OK=") Then
                MsgBox("Ein Task-File mit diesem Dateinamen ist bereits vorhanden." & vbCrLf & "Bitte geben Sie einen anderen Kundennamen ein um einen Dateikonflikt zu vermeiden.", MsgBoxStyle.Information, "Sie Kunden Namen")
                Exit Sub
            End If
        End If

        Try

            'Änderung(en) von Datensätzen speichern

            If ObjID = Nothing Then

                ' Receives the Id of tblFirma row 1, so it is "1" whenever the row exists. A
                ' missing row stops the save.
                Dim lagerID As String = ""
                Dim firmDB As New lorreVel.DBDaten(AppGlobals.FDB)
                firmDB.HoleDaten("SELECT * FROM tblFirma WHERE Id = 1", True, False)
                If firmDB.Tabelle.Rows.Count > 0 Then
                    lagerID = firmDB.Tabelle.Rows(0).Item("Id").ToString
                Else
                    MsgBox("Firmendaten fehlen! Bitte Firmendaten ergänzen. (Programmeinstellungen/Meine Firma)")
                    Exit Sub
                End If

                ' Id -1 is used to get an empty result that still carries the table schema for
                ' NewRow.
                frmDB.HoleDaten("SELECT * FROM tblTempMainId WHERE Id = -1", True, False)

                Dim neueZeile As DataRow = frmDB.Tabelle.NewRow
                neueZeile("CloudDevice") = CstNameBox2.Text
                neueZeile("CloudCrypt") = clsVerschl.TextVerschluesseln(CryptKeyBox2.Text)
                neueZeile("LagerID") = lagerID
                frmDB.Tabelle.Rows.Add(neueZeile)

            Else

                frmDB.HoleDaten("SELECT * FROM tblTempMainId WHERE Id = " & CInt(ObjID) & ";", True, False)

                ' Only direct child controls of type jvTxtBx are copied. The column name is the
                ' control name from its fourth character on, so "txtCloudDevice" writes column
                ' CloudDevice.
                For Each ctl As Control In Me.Controls
                    Dim strTyp As String = ctl.GetType.Name
                    Select Case strTyp
                        Case "jvTxtBx"
                            If ctl.Name.StartsWith("txtIgn") = False And ctl.Name <> "tmpFtxtLagerInfo" Then
                                frmDB.Tabelle.Rows(0).Item(Mid(ctl.Name, 4)) = Trim(ctl.Text)
                            End If

                    End Select
                Next

                ' The key is re-encrypted from the box on every update, because the column stores
                ' the encrypted form while the box shows plain text.
                frmDB.Tabelle.Rows(0).Item("CloudCrypt") = clsVerschl.TextVerschluesseln(CryptKeyBox2.Text)

            End If

            frmDB.Speichern("", Nothing)

            If ObjID = Nothing Then

                ' The new row's Id is read from the table after saving and the record is locked,
                ' so later saves from this form update that row instead of inserting another.
                ObjID = frmDB.Tabelle.Rows(0).Item("Id").ToString
                ButtonModus = DatabaseMaintenance.AcquireRecordLock("tblTempMainId", "Id", CInt(ObjID), Me.Text, rechteUser, True)

            End If


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try

    End Sub

    ''' <summary>
    ''' Marks the form as changed and refreshes the mandatory-field colour and the title text.
    ''' </summary>
    Private Sub ctxtFld_TextChanged(sender As Object, e As EventArgs) Handles CstNameBox2.TextChanged
        ButtonBar2.HasChanged = True
        chkMndFld()
    End Sub

    Private Sub txtCstCryptKey_TextChanged(sender As Object, e As EventArgs) Handles CryptKeyBox2.TextChanged
        ButtonBar2.HasChanged = True
    End Sub

    ''' <summary>
    ''' An empty name gets the shared mandatory-field colour. The title label mirrors the name, with
    ''' 40 passed as its second argument.
    ''' </summary>
    Private Sub chkMndFld()
        If CstNameBox2.Text = "" Then
            CstNameBox2.BackColor = lorreVel.modShared.colMndFld
        Else
            CstNameBox2.BackColor = Color.White
        End If
        JvLblTtl1.setText(CstNameBox2.Text, 40)
    End Sub

    ''' <summary>
    ''' Action depends on the connResult field. 0 validates the input, rejects duplicates and runs
    ''' the QR pairing flow. Any other value breaks the pairing on the web side, shows the reply and
    ''' reloads the form.
    ''' </summary>
    Private Sub btnShakeHands_Click(sender As Object, e As EventArgs) Handles ShakeHandsButton2.Click
        If connResult = 0 Then
            If MängelCheckOK() = False Then Exit Sub
            If checkDbCldCst() = True Then Exit Sub
            saveQRcode()
        Else
            MsgBox(lorreVel.clsWeb.mblBreakHands(AppGlobals.FDB, CInt(ObjID), False, False), vbOKOnly, Nothing)
            setzeSatzc()
        End If
    End Sub

    Private Sub ChkConnStat_Click(sender As Object, e As EventArgs) Handles CheckStatusButton2.Click
        ' Passing False lets changeShakeHands show its result message.
        Call changeShakeHands(False)
    End Sub

    ''' <summary>
    ''' Opens the main form's cloud dialog behind a fade, then reads the cloud status again and
    ''' reloads, so the icon and any close-on-status rule use the new state.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(sender As Object, e As EventArgs) Handles CldPictureBox2.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        Dim frmMbl As frmMblCst = Me
        FadeEffect.BeginFadeIn(frmMbl, False)
        Dim sMenu As frmMain = My.Forms.frmMain
        sMenu.mblCldDialogOpen()

        Dim mblData As List(Of String) = lorreVel.clsMbl.mblChkCloud(AppGlobals.FDB, True)
        Dim dataStatus As String = mblData(0)
        connectionStatus = CInt(mblData(0).Substring(mblData(0).Length - 1, 1))
        FadeEffect.BeginFadeOut(Me)

        setzeSatzc()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies only to new records. Single quotes are doubled before the name goes into the SQL
    ''' text, so O'Neil becomes O''Neil. Returns True, after showing a message, when that
    ''' CloudDevice already exists.
    ''' </summary>
    Private Function checkDbCldCst() As Boolean
        Dim bolExist As Boolean = False
        If ObjID Is Nothing Or ObjID = "" Then
            Dim proofDBCst As New lorreVel.DBDaten(AppGlobals.FDB)
            proofDBCst.HoleDaten("SELECT Id FROM tblTempMainId WHERE CloudDevice = '" & CstNameBox2.Text.ToString.Replace("'", "''") & "';", True, False)
            If proofDBCst.Tabelle.Rows.Count > 0 Then
                bolExist = True
                MsgBox("Der Kundenname steht schon von Ihnen bereit um Cloud-Sync es zu booten.", MsgBoxStyle.OkOnly, Nothing)
            End If
        End If
        Try
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try
        Return bolExist
    End Function

    ''' <summary>
    ''' Requires a name of at least 3 characters and a key of at least 6. All failures are gathered
    ''' into one message. For example, "ab" with "12345" reports both lines and returns False.
    ''' </summary>
    Private Function MängelCheckOK() As Boolean

        MängelCheckOK = True

        Dim strGemeldeteMängel As String = ""

        Try

            If CstNameBox2.Text.Length < 3 Then
                MängelCheckOK = False
                strGemeldeteMängel = "Kundenname muss aus mindestens 3 Buchstaben bestehen" & vbCrLf
            End If
            If CryptKeyBox2.Text.Length < 6 Then
                MängelCheckOK = False
                strGemeldeteMängel &= "Verschlüsselungskey muss >= 6 Buchstaben" & vbCrLf
            End If

            If strGemeldeteMängel.Length > 0 Then
                MsgBox(strGemeldeteMängel, MsgBoxStyle.Information, Text)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try

    End Function

    ''' <summary>
    ''' CloseNachricht may veto the close. The record lock is released only for an existing record
    ''' and only when the close is not cancelled, so a cancelled close keeps the lock.
    ''' </summary>
    Private Sub frmMblCst_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If Not ButtonBar2.CloseNachricht() Then
                e.Cancel = True
            End If

            If ObjID = Nothing OrElse e.Cancel Then
            Else
                DatabaseMaintenance.ClearRecordLock("tblTempMainId", "Id", ObjID)
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try

    End Sub

    ''' <summary>
    ''' Pairing flow. It checks or creates the remote folder and task file, saves the record, shows
    ''' the QR dialog, waits briefly for the device's reply file, then stores CloudDevice and
    ''' IstIntern.
    ''' </summary>
    Private Sub saveQRcode()
        Try
            Dim frmMbl As frmMblCst = Me
            FadeEffect.BeginFadeIn(frmMbl, False)
            Dim strQrCdTxt As String = ""
            Dim olOk As Boolean = False

            Dim goCodeT As frmMblQrCode = New frmMblQrCode
            Dim geSelKey As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim yess As Boolean = geSelKey.HoleDaten("SELECT * FROM tblFirma WHERE Id = 1", True, False)
            Dim ext As String = geSelKey.Tabelle.Rows(0).Item("CloudExtern").ToString
            Dim lok As String = clsVerschl.TextEntschluesseln(geSelKey.Tabelle.Rows(0).Item("CloudCrypt").ToString)
            Dim mbl As String = clsVerschl.TextEntschluesseln(geSelKey.Tabelle.Rows(0).Item("CloudMblUri").ToString)
            Dim rep As String = ""
            rep = lorreVel.clsWeb.httpWebRqHead(mbl, lok, ext & "\" & CstNameBox2.Text & ".task")
            ' An existing task file stops a new customer. For an existing customer the file is
            ' accepted, and folder creation is skipped.
            If rep.StartsWith("OK=") And _newMblCst = True Then
                newCstDtGef = True
                MsgBox("Ein Task-File mit diesem Dateinamen ist bereits vorhanden." & vbCrLf & "Bitte geben Sie einen anderen Kundennamen ein um einen Dateikonflikt zu vermeiden.", MsgBoxStyle.Information, "Sie Kunden Namen")
                Exit Sub
            Else
                If Not rep.StartsWith("OK=") Then
                    ' Creates the customer folder, named after the customer, under the external
                    ' path when no task file was found.
                    rep = lorreVel.clsWeb.httpWebRqMkDir(mbl, lok, ext & "\", CstNameBox2.Text, "")
                End If
                If Not rep.StartsWith("OK=") Then
                    MsgBox("Ohne Ordner und Task-File kann die Installationsroutine nicht gebootet werden. Bitte alle Dateien vorbereiten. Fehler" & vbCrLf & rep, MsgBoxStyle.OkOnly, Nothing)
                    Exit Sub
                Else
                    _newMblCst = False
                End If

                ' Saved before the QR code is built, so a new record gets its ObjID, which the
                ' pairing update further down reads.
                Call SatzSpeichern()

                strQrCdTxt = creQRcdTxt(ext, mbl, CstNameBox2.Text, lok, CryptKeyBox2.Text)
                goCodeT.Panel1.BackgroundImage = lorreVel.clsWeb.makeQrCode(strQrCdTxt)
                goCodeT.UrlTextBox.Text = ext
                goCodeT.UserTextBox.Text = CstNameBox2.Text
                goCodeT.KeyTextBox.Text = CryptKeyBox2.Text
                goCodeT.ShowDialog()
                Dim cstStartTaskIsOK As Boolean = goCodeT.DialogResult = Windows.Forms.DialogResult.OK

                If cstStartTaskIsOK = True Then

                    Try

                        Cursor.Current = Cursors.WaitCursor
                        ' Polls for "<name>.txt" every 2 seconds, blocking the form. The counter
                        ' starts at 1 and polling stops when it reaches 5. olOk is set only when
                        ' the counter stayed below 5. For example, the file appearing on the first
                        ' retry leaves the counter at 2.
                        Dim musterRslt As String = lorreVel.clsWeb.httpWebRqHead(mbl, lok, ext & "\" & CstNameBox2.Text & ".txt")
                        If musterRslt.StartsWith("NOK=15202") Then
                            Dim wartezeit As Integer = 1
                            Do While musterRslt.StartsWith("NOK=15202")
                                Threading.Thread.Sleep(2000)
                                musterRslt = lorreVel.clsWeb.httpWebRqHead(mbl, lok, ext & "\" & CstNameBox2.Text & ".txt")
                                wartezeit = wartezeit + 1
                                If wartezeit = 5 Then
                                    Exit Do
                                End If
                            Loop
                            If wartezeit < 5 Then
                                olOk = True
                            End If
                        Else
                            olOk = True
                        End If
                        ' rep holds a successful reply at this point, because an unsuccessful one
                        ' left the method earlier.
                        If rep.StartsWith("OK=") Then
                            Dim setPairDB As New lorreVel.DBDaten(AppGlobals.FDB)
                            setPairDB.HoleDaten("SELECT * FROM tblTempMainId WHERE Id = " & CInt(ObjID), True, False)
                            ' Writes the same "<CloudExtern>\" value that mblChkCstIsPaired
                            ' compares against, so the local check reports the record as paired.
                            setPairDB.Tabelle.Rows(0).Item("CloudDevice") = ext & "\"
                            If olOk = True Then
                                MsgBox("Hallo Kunde, Ihr Account integriert CloudPro-Sync." & vbCrLf & "Init-Task erstellt für Kunde", MsgBoxStyle.OkOnly, Nothing)
                                ' IstIntern is set to 1 or 0, which is non-empty either way, so
                                ' changeShakeHands takes the local route from now on.
                                setPairDB.Tabelle.Rows(0).Item("IstIntern") = 1
                            Else
                                MsgBox("Sie Eldest hatten eine Fehbrück statt am Übertragungswert beim aufbau." & vbLf & "mbx-sync resetted and ready for " & vbCrLf & _
                                       "mobile Synchronisation. Bitte begeben Sie sich zur Musterdatendatenbankkonfiguration, laden Sie zur Synchronisation auf" & vbLf & _
                                       "dem mobilen Device-Speicherort die aktuell installierte Mobile Datensicherungs-Datenbankeigenschaften [synchron=30]" & vbCrLf & _
                                       "Sobald Ihr Kunde in dem Umschließendenlaufwerk angekommen ist erhält über den syncon-Softwaredienst den Laufauftrag um sich als Eldest Kunden beim Vorstand bewerben zu können und Mobiles Device" & vbCrLf & _
                                       "freigegeben zu werden.", MsgBoxStyle.Information, "Kunde anlegen")
                                setPairDB.Tabelle.Rows(0).Item("IstIntern") = 0
                            End If
                            setPairDB.Speichern("", Nothing)
                        End If
                    Catch ex As Exception
                        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
                    Finally
                        Me.Cursor = Cursors.Default
                    End Try

                End If

            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        Finally
            ' Fade-out runs in Finally. An Exit Sub inside the Try skips the reload below, which
            ' runs only when the Try block completes or its Catch runs.
            FadeEffect.BeginFadeOut(Me)
        End Try

        setzeSatzc()
    End Sub

    ''' <summary>
    ''' Joins fixed markers with the values in the order ext, mbl, name, lok, key to form the text
    ''' encoded in the QR code.
    ''' </summary>
    Private Function creQRcdTxt(ext As String, mbl As String, name As String, lok As String, key As String) As String
        creQRcdTxt = ""
        Try
            creQRcdTxt = "CloudPro:" & ext & "-1-t@" & mbl & "&n@" & name & "&e@" & lok & "&r&s@" & key & "-5c!"
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "wwSeldario264")
        End Try
    End Function
End Class
