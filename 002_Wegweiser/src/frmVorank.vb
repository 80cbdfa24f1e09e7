' Shows the entries stored for each state of a construction site and the address and contact data
' of the entry the user picks, and, in one of its two layouts, lets the user assign participants
' to that site. The load event checks access and fills the state list and both combo boxes, then
' Code_Bst switches the layout according to usecase. Picking a state calls SetzeFirmenDaten to
' refill DistrictList, and picking an entry there calls Vorbelegung_Firmen. That method splits the
' entry's Tag on underscores and uses the part chosen by intDT, which the radio buttons set.
' strInfoU keeps the last Tag so a radio change can redraw, and usecase and BstId must be assigned
' before the form is shown.
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr
Imports lorreVel.Hilfe

Public Class frmVorank
#Region "Deklarationen..."
    ''' <summary>
    ''' Size of the painted header band passed to sbBckCol, scaled by DatabaseUpdater.UiScale; at a
    ''' scale of 1.5, 45 gives 67.5, which rounds to 68 when stored in Int16.
    ''' </summary>
    Private vorHeight As Int16 = 45 * DatabaseUpdater.UiScale
    Private vorWidth As Int16 = 200 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Display mode read by Vorbelegung_Firmen: 1 looks up the second part of the entry Tag, 2 the
    ''' third part, and 0 only clears the address list.
    ''' </summary>
    Private intDT As Integer
    ''' <summary>
    ''' Last Tag handed to Vorbelegung_Firmen; it stays empty until an entry is picked, and while
    ''' empty a radio change does not reload anything.
    ''' </summary>
    Private strInfoU As String
    ''' <summary>
    ''' Built during load with a decimal ID column and a name column.
    ''' </summary>
    Private dtFirma As DataTable
    ''' <summary>
    ''' Value of foSPAG for the entry shown in mode 1, opened by the link label; an empty value
    ''' makes the link show a message instead.
    ''' </summary>
    Private strKat As String = ""
    Private intFmaPos As Integer = 0
    ''' <summary>
    ''' Access level from AppGlobals.GetAccessRight: 0 closes the form at load, 1 leaves the
    ''' controls disabled and 2 or more enables them.
    ''' </summary>
    Public ParamStatus As Integer = 2
    ''' <summary>
    ''' Besides the layout, usecase also selects the help target on F1 and decides whether Escape
    ''' closes the form.
    ''' </summary>
    Public usecase As Integer = 0  '0= Setup, 1= Hinweise
    ''' <summary>
    ''' Construction site whose states and participants are loaded; 0 also skips reading the site
    ''' name, because If BstId treats any nonzero value as True.
    ''' </summary>
    Public BstId As Integer = 0
#End Region
#Region "Form"
    Public Sub New()
        InitializeComponent()
        ' WordButton's click handler is attached here once per instance, not through a Handles
        ' clause.
        AddHandler WordButton.Click, AddressOf WordButton_Click
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, vorHeight, vorWidth, 0, 0)
    End Sub

    Private Sub frmVorank_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Access is checked before any other setup, so a denied user only sees the message and
            ' the form closes untouched.
            Me.ParamStatus = AppGlobals.GetAccessRight("frmVorank")
            If ParamStatus = 0 Then
                MsgBox(mdiMain.itxtkZugriff, MsgBoxStyle.Information, mdiMain.itxtkZugriffTitle)
                Me.Close()
                Exit Sub
            Else
                If DatabaseUpdater.DebugMode Then Call DatabaseUpdater.IncrementEntryCount(Me.Name)
                ' pfcCenterFrm returning False means the form was not positioned, so it falls back
                ' to centering on its parent.
                If ModGlobal.pfcCenterFrm(Me, "") = False Then Me.CenterToParent()
                Me.Icon = My.Resources.dach
                Me.HeaderPanel.BackgroundImage = My.Resources.logo_mitAdr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, New System.IntPtr)
                Me.WordButton.Image = My.Resources.Earrow.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, New IntPtr)
                Me.CloseButtonControl.Image = My.Resources.sign_xmark3_lg.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, New IntPtr)
                Me.CloseButtonControl.Image.Tag = conSC
                Me.DeleteButton.Image = My.Resources.button_cancel.GetThumbnailImage(DatabaseUpdater.ThumbnailSize / 1.5, DatabaseUpdater.ThumbnailSize / 1.5, AppGlobals.ThumbnailCallback, New IntPtr)
                Me.DeleteButton.Image.Tag = conXC
                ' Without the secondary connection the load ends here: no button handlers, no list
                ' contents, no layout switch from Code_Bst and no enabling or disabling of the
                ' controls.
                If Not AppGlobals.SecondaryConnection.IstVerbunden Then Exit Sub
                AddHandler Me.ButtonsControl.SchliessenClick, AddressOf Schliessen_Klick
                AddHandler Me.ButtonsControl.AlteWerteSetzen, AddressOf Abbrechen_Klick
                AddHandler CloseButtonControl.Click, AddressOf DatabaseUpdater.OnControlClick

                Dim dtBst As New DBDaten(AppGlobals.SecondaryConnection)
                ' Each state row becomes a list item whose Tag holds the foID value as text;
                ' StateList_SelectedIndexChanged later reads it as an integer.
                dtBst.HoleDaten(BstId, True, False)
                StateList.Items.Clear()
                For Each dRbst As DataRow In dtBst.Tabelle.Rows
                    Dim nLI As New ListViewItem
                    nLI.Text = dRbst("Bundesland").ToString
                    nLI.Tag = dRbst(foID).ToString
                    StateList.Items.Add(nLI)
                Next

                ' Fills DistrictList with the entries stored under cLINKElement before any state
                ' is picked.
                Vorbelegung_Betriebsstätte(cLINKElement)
                ' The form starts in district mode, so the first entry picked is resolved through
                ' the second Tag part.
                DistrictRadio.Checked = True
                intDT = 1

                'Erzeugung des Tabelle Datensammlers
                dtFirma = New DataTable(tabVorAnk)
                With dtFirma
                    .Columns.Add(feID, GetType(Decimal))
                    .Columns.Add(foFirma, System.Type.GetType("System.String"))
                End With
                Dim dtBstFirmen As New DBDaten(AppGlobals.FDB)
                dtBstFirmen.HoleDaten(26, True, False)
                ' An empty item with ID -1 comes first, so no site is preselected.
                ConstructionSiteBox.Items.Add(New AppGlobals.ComboItem(-1, ""))
                For z = 0 To dtBstFirmen.AnzahlZeilen - 1
                    ConstructionSiteBox.Items.Add(New AppGlobals.ComboItem(dtBstFirmen.Tabelle.Rows(z).Item(feID), dtBstFirmen.Tabelle.Rows(z).Item(feBezeich).ToString))
                Next

                ' The departments table name is formed by appending "1" to tabAbteilungen.
                dtBstFirmen.HoleDaten(tabAbteilungen + CStr(1), True, False)
                For i = 0 To dtBstFirmen.AnzahlZeilen - 1
                    ParticipantBox.Items.Add(dtBstFirmen.Tabelle.Rows(i).Item(foBezeichnung))
                Next

                TitleLabel.ForeColor = AppGlobals.HeaderColor
                TitleLabel.Font = gFntTtl

                ' Layout choice: 0 shows the close button, site combo and WordButton; any other
                ' value shows the OK/Cancel buttons and loads the assigned participants.
                If usecase = 0 Then

                    Code_Bst(True)
                Else

                    Code_Bst(False)
                End If
                ' Read-only access (level 1) disables every control on the form; it runs after the
                ' layout switch, so hidden controls are affected too.
                If ParamStatus < 2 Then
                    AppGlobals.SetControlsEnabled(Me.Controls, False)
                Else
                    AppGlobals.SetControlsEnabled(Me.Controls, True)
                End If
                DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)
            End If
            ' Reached only when neither early Exit Sub was taken.
            AddressList.DrawMode = DrawMode.Normal
        Catch ex As Exception
            ' Any failure during load is reported through jvErr, and the form stays open with
            ' whatever was set up so far.
            jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Hover swaps the button image for the version that getBtnPic returns for True; the leave
    ''' handler below asks for False, so both must cover the same buttons.
    ''' </summary>
    Private Sub Standard_Button_Btn_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonControl.MouseHover, DeleteButton.MouseHover
        Dim Btn As System.Windows.Forms.Button
        Btn = CType(sender, System.Windows.Forms.Button)
        Btn.Image = btnPics.getBtnPic(Btn.Image, True) 'Hellen Button zum aktuellen MouseOver Button
    End Sub

    Private Sub Standard_Button_Btn_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonControl.MouseLeave, DeleteButton.MouseLeave
        Dim Btn As System.Windows.Forms.Button
        Btn = CType(sender, System.Windows.Forms.Button)
        Btn.Image = btnPics.getBtnPic(Btn.Image, False)
    End Sub

    ''' <summary>
    ''' True gives the setup layout. False gives the participant layout, which loads the assigned
    ''' participants and makes Enter and Esc trigger the OK and Cancel buttons of ButtonsControl.
    ''' </summary>
    Private Sub Code_Bst(ByVal mitLevel1 As Boolean)
        Select Case mitLevel1
            Case True
                CloseButtonControl.Visible = True
                ButtonsControl.Visible = False
                ConstructionSiteBox.Visible = True
                ConstructionSiteText.Visible = False
                WordButton.Visible = True
            Case False
                CloseButtonControl.Visible = False
                ButtonsControl.Visible = True
                ConstructionSiteBox.Visible = False
                WordButton.Visible = False
                NextUpdateLabel.Text = "zugeordneter Beteiligter"
                ' The caption shows the text of the constant feBezeich itself.
                ConstructionSiteCaption.Text = feBezeich
                ConstructionSiteText.Visible = True
                Code_Vorbelegung_Beteiligt()
                Me.AcceptButton = ButtonsControl.btnOK
                Me.CancelButton = ButtonsControl.btnCancel
        End Select
    End Sub

    Private Sub Code_Vorbelegung_Beteiligt()
        Try
            ' These handlers come in addition to the ones added during load. With default event
            ' handling, delegates run in the order added, so on OK Schliessen_Klick from the load
            ' runs before Alles_Speichern.
            AddHandler ButtonsControl.SchliessenClick, AddressOf Alles_Speichern
            AddHandler ButtonsControl.AlteWerteSetzen, AddressOf denAlten_wiederHerstellen
            If BstId Then
                Dim dtBetrf As New DBDaten(AppGlobals.FDB)
                ' Reads the site row by BstId to show its name read-only.
                dtBetrf.HoleDaten(" WHERE ID=" & BstId, True, False)
                If dtBetrf.Tabelle.Rows.Count > 0 Then
                    ConstructionSiteText.Text = dtBetrf.Tabelle.Rows(0).Item(feBezeich).ToString
                    ConstructionSiteText.ReadOnly = True
                End If
            End If
            Dim dtFirmen As New List(Of String)
            Dim dtBetrffrma As New DBDaten(AppGlobals.FDB)
            Dim dtSeldario As New DBDaten(AppGlobals.FDB)
            Dim dtKategorien As New DBDaten(AppGlobals.FDB)
            ' Link rows of table tabBaust whose Feld2 is the site; only the first row's Feld1 is
            ' used below as the ID to follow.
            dtBetrffrma.HoleDaten(" WHERE Tabelle='" & tabBaust & "' AND Feld2=" & BstId, True, False)
            If dtBetrffrma.Tabelle.Rows.Count > 0 Then
                dtSeldario.HoleDaten("WHERE ID=" & dtBetrffrma.Tabelle.Rows(0).Item("Feld1").ToString, True, False)
                If dtSeldario.Tabelle.Rows.Count > 0 Then
                    ' Category rows of table tabBaut with the header flag set to 1; they are
                    ' searched in memory for each row found above.
                    dtKategorien.HoleDaten(" WHERE " & feTabName & "='" & tabBaut & "' AND " & feKopf & "=" & CStr(1), True, False)
                    For Each dRow As DataRow In dtSeldario.Tabelle.Rows

                        ' For each matching category, only the first match's name is taken.
                        Dim rowF() As DataRow = dtKategorien.Tabelle.Select("Feld3=" & dtw & dRow.Item(feID).ToString)
                        If rowF.Count > 0 Then
                            dtFirmen.Add(rowF(0).Item(foBezeichnung).ToString)
                        End If
                    Next
                End If
            End If
            ' Each assigned name is moved into FirmList and taken out of ParticipantBox, so no
            ' name can be offered and assigned at the same time.
            For z = 0 To dtFirmen.Count - 1
                FirmList.Items.Add(dtFirmen(z))
                If ParticipantBox.Items.Contains(dtFirmen(z)) Then
                    ParticipantBox.Items.Remove(dtFirmen(z))
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Always shows the save message and returns False, so Alles_Speichern ends with DialogResult
    ''' No.
    ''' </summary>
    Private Function BAP_leeren() As Boolean
        Dim bltSender As Boolean = True
        MsgBox("Nun wird die Vorankündigung gespeichert!", MsgBoxStyle.OkOnly, "Termin angekündigt!")
        Return False
    End Function

    ''' <summary>
    ''' Removes only the selected assignment; the removed name is not put back into ParticipantBox.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        If FirmList.SelectedItems.Count = 0 Then
            MsgBox("Sie haben keinen zu löschenden Eintrag markiert.", MsgBoxStyle.OkOnly, Hinweis)

            Exit Sub
        End If

        FirmList.Items.Remove(FirmList.SelectedItem)
    End Sub

    Private Sub Vorbelegung_Betriebsstätte(ByVal e As String)

        SetzeFirmenDaten(e)
    End Sub

    Private Sub StateList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StateList.SelectedIndexChanged
        If StateList.SelectedItems.Count > 0 Then
            ' The Tag text is converted to Integer, and rows with an ID of 0 or less are ignored.
            ' Only the state text "Vorankündigung" enables both radios; any other state forces
            ' district mode.
            Dim iT As Integer = StateList.SelectedItems(0).Tag
            If iT > 0 Then
                Select Case StateList.SelectedItems(0).Text
                    Case "Vorankündigung"
                        DistrictRadio.Enabled = True
                        GovernmentRadio.Enabled = True
                    Case Else
                        ' Checking DistrictRadio unchecks GovernmentRadio when both are in one
                        ' group, which raises its CheckedChanged handler and reloads the last
                        ' entry.
                        DistrictRadio.Checked = True
                        DistrictRadio.Enabled = False
                        GovernmentRadio.Enabled = False

                End Select
                ' After the list is refilled, selecting its first item raises
                ' DistrictList_SelectedIndexChanged, which shows that entry's address.
                Vorbelegung_Betriebsstätte(iT.ToString)
                If DistrictList.Items.Count > 0 Then DistrictList.Items(0).Selected = True
            End If
        End If
    End Sub

    Private Sub DistrictList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistrictList.SelectedIndexChanged
        If DistrictList.SelectedItems.Count > 0 Then
            ' The Tag has the form ID_AdrBezug2_Infotext built by SetzeFirmenDaten, for example
            ' "12_34_56". Because VB treats Nothing and "" as equal in string comparisons, an
            ' empty Tag matches the first case and nothing happens.
            Dim aktFirma As String = DistrictList.SelectedItems(0).Tag.ToString
            Select Case aktFirma
                Case Nothing
                Case Else
                    Vorbelegung_Firmen(aktFirma)
                    ButtonsControl.HasChanged = True

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Fires both when GovernmentRadio becomes checked and when it is unchecked, so one handler
    ''' covers switching in both directions.
    ''' </summary>
    Private Sub GovernmentRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GovernmentRadio.CheckedChanged
        Darstellungsform_setzen()
        If strInfoU <> vbNullString Then

            Vorbelegung_Firmen(strInfoU)
        End If
    End Sub

    ''' <summary>
    ''' If neither radio is checked, intDT keeps its previous value.
    ''' </summary>
    Private Sub Darstellungsform_setzen()
        If DistrictRadio.Checked = True Then
            intDT = 1
        End If
        If GovernmentRadio.Checked = True Then
            intDT = 2
        End If
    End Sub

#End Region
#Region "Listenvorbelegung"
    Private Sub Vorbelegung_Firmen(ByVal e As String)
        ' The Tag is stored first so that a later radio change can repeat this lookup with the
        ' other part.
        strInfoU = e
        ' For the Tag "12_34_56", mode 1 reads row 34 and mode 2 reads row 56.
        Dim strTeile() As String = Split(e, "_")
        ' The list is cleared even in mode 0, which then leaves it empty.
        AddressList.Items.Clear()
        Select Case intDT
            Case 0
                Exit Sub
            Case 1
                Dim dtBST As New DBDaten(AppGlobals.SecondaryConnection)
                ' Mode 1 needs at least two Tag parts.
                dtBST.HoleDaten(" WHERE " & feID & "=" & strTeile(1), True, False)
                If dtBST.AnzahlZeilen > 0 Then
                    With dtBST.Tabelle.Rows(0)
                        If Not .Item(feBezeich) Is DBNull.Value Then
                            AddressList.Items.Add(.Item(feBezeich))
                        End If
                        If Not .Item(foNummer) Is DBNull.Value Then
                            AddressList.Items.Add(.Item(foNummer).ToString)
                        End If
                        If Not .Item(foStrasse) Is DBNull.Value Then
                            AddressList.Items.Add(.Item(foStrasse).ToString)
                        End If
                        ' Or evaluates both sides, which works here because a DBNull value
                        ' converts to "". An empty PO box gives postcode and town lines; otherwise
                        ' the lines show the PO box and its place.
                        If .Item(foPF1) Is DBNull.Value Or .Item(foPF1).ToString = vbNullString Then
                            AddressList.Items.Add(.Item(foPLZ1))
                            AddressList.Items.Add(.Item(foOrt).ToString & ", " & .Item(foPLZOrt).ToString)
                        Else
                            AddressList.Items.Add("Postfach " & .Item(foPF1).ToString)
                            AddressList.Items.Add(.Item(foPF2).ToString & ", " & .Item(foPLZOrt).ToString)
                        End If
                        ' Each box begins with the foFax value. When foFax is null, both boxes
                        ' are cleared.
                        If Not .Item(foFax) Is DBNull.Value Then
                            If Not .Item(foTelefon) Is DBNull.Value Then
                                PhoneBox.Text = .Item(foFax).ToString & ", " & .Item(foTelefon).ToString
                            Else
                                PhoneBox.Text = ""
                            End If
                            If Not .Item(foMobilfunk) Is DBNull.Value Then
                                FaxBox.Text = .Item(foFax).ToString & ", " & .Item(foMobilfunk).ToString
                            Else
                                FaxBox.Text = ""
                            End If
                        Else
                            PhoneBox.Text = ""
                            FaxBox.Text = ""
                        End If
                        If Not .Item(foEMail) Is DBNull.Value Then
                            EmailBox.Text = .Item(foEMail).ToString
                        Else
                            EmailBox.Text = ""
                        End If
                        If Not .Item(foSPAG) Is DBNull.Value Then
                            strKat = .Item(foSPAG).ToString
                            HintToolTip.SetToolTip(LinkLabel, strKat)
                        Else
                            strKat = ""
                            HintToolTip.SetToolTip(LinkLabel, "")
                        End If
                        If Not .Item(feStand) Is DBNull.Value Then
                            ' The stored date is converted from its text form with the current
                            ' culture and shown as a short date.
                            StandLabel.Text = "Stand: " & CDate(.Item(feStand).ToString).ToShortDateString
                        Else
                            StandLabel.Text = ""
                        End If
                    End With
                End If

            ' As in mode 1, null fields here clear PhoneBox, FaxBox and EmailBox. Mode 1 is the
            ' only place where strKat, the link tooltip and the Stand label are updated.
            Case 2
                Dim dtFirmen As New DBDaten(AppGlobals.SecondaryConnection)
                ' Mode 2 needs all three Tag parts.
                dtFirmen.HoleDaten(" WHERE " & feID & "=" & strTeile(2), True, False)
                If dtFirmen.AnzahlZeilen > 0 Then

                    With dtFirmen.Tabelle.Rows(0)
                        If Not .Item(feBezeich) Is DBNull.Value Then
                            AddressList.Items.Add(.Item(feBezeich))
                        End If
                        If Not .Item(foNummer) Is DBNull.Value Then
                            AddressList.Items.Add(.Item(foNummer))
                        End If
                        If Not .Item(foStrasse) Is DBNull.Value Then
                            AddressList.Items.Add(.Item(foStrasse))
                        End If
                        If .Item(foPF1) Is DBNull.Value Or .Item(foPF1).ToString = vbNullString Then
                            AddressList.Items.Add(.Item(foPLZ1))
                            AddressList.Items.Add(.Item(foOrt).ToString & ", " & .Item(foPLZOrt).ToString)
                        Else
                            AddressList.Items.Add("Postfach " & .Item(foPF1).ToString)
                            AddressList.Items.Add(.Item(foPF2).ToString & ", " & .Item(foPLZOrt).ToString)
                        End If
                        If Not .Item(foFax) Is DBNull.Value Then
                            If Not .Item(foTelefon) Is DBNull.Value Then
                                PhoneBox.Text = .Item(foFax).ToString & ", " & .Item(foTelefon).ToString
                            Else
                                PhoneBox.Text = ""
                            End If
                            If Not .Item(foMobilfunk) Is DBNull.Value Then
                                FaxBox.Text = .Item(foFax).ToString & ", " & .Item(foMobilfunk).ToString
                            Else
                                FaxBox.Text = ""
                            End If

                        Else
                            PhoneBox.Text = ""
                            FaxBox.Text = ""
                        End If
                        If Not .Item(foEMail) Is DBNull.Value Then
                            EmailBox.Text = .Item(foEMail).ToString
                        Else
                            EmailBox.Text = ""
                        End If
                    End With
                End If
        End Select
    End Sub

#End Region
#Region "Vorank_Firma"
    ''' <summary>
    ''' Loads the entries whose Tabelle column equals FmaTtl, sorted by name, and rebuilds
    ''' DistrictList. Each item keeps ID, foAdrBezug2 and foInfotext joined by underscores in its
    ''' Tag. If the query throws, the error is reported and the old items stay, because Clear comes
    ''' after the query.
    ''' </summary>
    Private Sub SetzeFirmenDaten(ByVal FmaTtl As String)
        Dim dtVafi As New DBDaten(AppGlobals.SecondaryConnection)
        Try
            Dim sqlSLCT As String = "SELECT * FROM "
            sqlSLCT = sqlSLCT & tabVorAnk
            sqlSLCT = sqlSLCT & " WHERE Tabelle='" & FmaTtl & "'"
            sqlSLCT &= " ORDER BY " & foBezeichnung & ";"
            dtVafi.HoleDaten(sqlSLCT, True, False)
            DistrictList.Items.Clear()

            For Each oZeile As DataRow In dtVafi.Tabelle.Rows
                Dim lvi As New ListViewItem
                lvi.Text = oZeile.Item(foBezeichnung).ToString
                lvi.Tag = oZeile.Item(feID).ToString & "_" & oZeile.Item(foAdrBezug2).ToString & "_" & oZeile.Item(foInfotext).ToString
                DistrictList.Items.Add(lvi)

            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub

#End Region
#Region "Vorank Speichern"
    ''' <summary>
    ''' Only shows the save message.
    ''' </summary>
    Private Sub RtfButton_Click(sender As Object, e As EventArgs) Handles RtfButton.Click
        Dim bltSender As Boolean = True
        MsgBox("Nun wird die Vorankündigung gespeichert!", MsgBoxStyle.OkOnly, "Termin angekündigt!")
    End Sub

    ''' <summary>
    ''' The selection dialog opens on click only while the combo has no items to choose from.
    ''' </summary>
    Private Sub ParticipantBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParticipantBox.Click
        Try
            If ParticipantBox.Items.Count = 0 Then
                Dim cbo As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
                DatabaseUpdater.ShowSelectionDialog(cbo.Name)
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub

    Private Sub bwrErneuern_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim mh As String = e.Argument
        SetzeFirmenDaten(mh)
    End Sub

    ''' <summary>
    ''' The list is hidden while its items are replaced in one AddRange, so it is not redrawn for
    ''' each item.
    ''' </summary>
    Private Sub ListeFuellen(ByVal lvw As System.Windows.Forms.ListView, ByVal lstItems As List(Of ListViewItem))
        lvw.Visible = False
        lvw.Items.Clear()
        Dim anz As Integer = lstItems.Count
        Dim arrItems(anz) As ListViewItem
        arrItems = lstItems.ToArray
        lvw.Items.AddRange(arrItems)
        lvw.Visible = True
    End Sub

#End Region
#Region "DialogResult"
    ''' <summary>
    ''' Acts only after a change. With no entry selected it shows a message and leaves the form
    ''' open; otherwise the result of BAP_leeren decides between OK and No.
    ''' </summary>
    Private Sub Alles_Speichern()
        If ButtonsControl.HasChanged Then
            If DistrictList.SelectedItems.Count = 0 Then
                MsgBox("Ihre Änderungen wurden übernommen.", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            If BAP_leeren() Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = System.Windows.Forms.DialogResult.No
            End If
        End If
    End Sub
#End Region
#Region "UsedInCombo"
    Private Sub ParticipantBox_SelectedIndexChanged(sender As System.Object, e As EventArgs) Handles ParticipantBox.SelectedIndexChanged
        Try
            If ParticipantBox.SelectedItem IsNot Nothing Then
                ' A pick moves to FirmList only if it is not already assigned and its text is
                ' longer than one character; And evaluates both conditions.
                If Not FirmList.Items.Contains(ParticipantBox.SelectedItem) And ParticipantBox.SelectedItem.ToString.Length > 1 Then
                    FirmList.Items.Add(ParticipantBox.SelectedItem)
                    ParticipantBox.Items.Remove(ParticipantBox.SelectedItem)
                    ButtonsControl.HasChanged = True
                    Dim cbo As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
                    ' After each successful move the selection dialog is opened for this combo.
                    DatabaseUpdater.ShowSelectionDialog(cbo.Name)
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub
#End Region
#Region "Hilfe"
    Private Sub frmVorank_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Dim strLink As String = ""
            ' In the participant layout, F1 opens the help at the form name followed by
            ' cLINKElement.
            If usecase = 1 Then strLink = cLINKElement
            pdfNamedDest(Me.Name & strLink, "")
        End If
        ' Escape closes the form only in the setup layout; in the other layout the CancelButton
        ' set by Code_Bst handles it.
        If usecase = 0 Then
            If e.KeyCode = Keys.Escape Then Me.Close()
        End If
    End Sub

    Private Sub frmVorank_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        ' The position is saved on every close, including the one after access is denied.
        My.Settings.frmVorank = Me.Location
        My.Settings.Save()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        Dim strLink As String = ""
        If usecase = 1 Then strLink = cLINKElement
        lorreVel.Hilfe.pdfNamedDest(Me.Name & strLink)
    End Sub
    Private Sub LinkClickedEventHandler(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel.LinkClicked
        ' The link opens the value stored in strKat, which only mode 1 of Vorbelegung_Firmen sets.
        If strKat <> "" Then
            modAPI.OpenDoc(strKat)
        Else
            MsgBox("Zu dieser Firma ist keine Arbeitsgruppe erfasst.", MsgBoxStyle.OkOnly)
        End If

    End Sub

#End Region
#Region "Button_Steuernde_Befehle"

    Private Sub Schliessen_Klick()

        ' Only this path sets DialogResult OK; the two close handlers below leave it unset, so a
        ' modal dialog returns Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Abbrechen_Klick()
        Me.Close()
    End Sub

    Private Sub denAlten_wiederHerstellen()
        Me.Close()
    End Sub
#End Region
#Region "Eingeben_Listenfirma"
    Private Sub AddressList_KeyUp(sender As Object, e As KeyEventArgs) Handles AddressList.KeyUp
        Try
            ' Ctrl+A selects every address line; Ctrl+C copies the selected lines.
            If e.Control Then
                Select Case e.KeyCode
                    Case Keys.A

                        For z = 0 To AddressList.Items.Count - 1
                            AddressList.SetSelected(z, True)
                        Next

                    Case Keys.C
                        Dim clpStr As String = ""
                        For Each item In AddressList.SelectedIndices

                            ' Selected lines "A" and "B" give "A; B; ", which becomes "A; B" after
                            ' trimming and then "A" and "B" on separate lines; any "; " inside a
                            ' line is also turned into a line break.
                            clpStr &= AddressList.Items(item).ToString & "; "

                        Next
                        ' With no selection the string stays empty and the clipboard is not
                        ' touched.
                        If clpStr.Length > 1 Then
                            clpStr = clpStr.Substring(0, clpStr.Length - 2)
                            clpStr = clpStr.Replace("; ", vbCrLf)
                            My.Computer.Clipboard.SetText(clpStr)
                        End If
                End Select
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False)
        End Try
    End Sub

#End Region

End Class
