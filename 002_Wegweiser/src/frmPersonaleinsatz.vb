' Edits one staff record from the Personal table: its name, its short description, a report flag,
' and four linked lists of qualifications, proofs, care appointments and investigations. Load
' takes a record lock, and Daten_holen then fills the text boxes and the ListViews, with each
' item's Tag holding its database ID. The combo boxes and delete buttons change only the ListViews
' and set ButtonBar.HasChanged. Speichern validates the input, writes the Personal row, and
' rebuilds every link table from the ListView contents. The navigation combo switches records by
' saving the current one, swapping locks and reloading.
Imports lorreVel

Public Class frmPersonaleinsatz
    ''' <summary>
    ''' ID of the edited Personal row, kept as a string; Nothing means a new record. Speichern
    ''' replaces it with the key of the saved row.
    ''' </summary>
    Public ObjID As String = Nothing
    Public ObjAction As Integer
    ''' <summary>
    ''' True only while Load runs, from before Daten_holen until after it. The change handlers test
    ''' it so that filling the controls does not mark the record as changed.
    ''' </summary>
    Private FormHasLoaded As Boolean
    ''' <summary>
    ''' Width handed to sbBckCol in Paint. SBmitte is computed once when the form instance is built
    ''' and is not updated when the form is resized.
    ''' </summary>
    Private SBbreite As Short = 50 * DatabaseUpdater.UiScale
    Private SBmitte As Short = Me.Width / 3
    ''' <summary>
    ''' Result of the last Speichern call. Callers read it right after calling Speichern to decide
    ''' whether to go on, and validation failures set it to False.
    ''' </summary>
    Private Gespeichert As Boolean = True
    ''' <summary>
    ''' Access level returned by CheckAccessAndClose. It becomes ReturnVal when a lock comes back as
    ''' Edit during navigation.
    ''' </summary>
    Private AccessLevel As Integer = 2
    ''' <summary>
    ''' Controls editability: below 2 Daten_holen disables all controls and drag-drop is ignored,
    ''' above 1 the delete buttons are maintained. A lock result of OK sets it to 1.
    ''' </summary>
    Private ReturnVal As Integer = 2
    ''' <summary>
    ''' Result of the last AcquireRecordLock call. Navigation restores the previous value when a new
    ''' lock is cancelled.
    ''' </summary>
    Private LockState As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.Cancel
    Private bReport As Boolean
    ''' <summary>
    ''' Short description and name as loaded. Speichern compares against them to skip the uniqueness
    ''' query and to warn about existing appointments.
    ''' </summary>
    Private Altkurzbez As String = ""
    Private Altbez As String = ""
    ''' <summary>
    ''' Navigation combo index of the record now shown, so a cancelled switch can return to it.
    ''' </summary>
    Private ComboIndex As Integer
    ''' <summary>
    ''' Holds the edited Personal row; Speichern always writes Tabelle.Rows(0).
    ''' </summary>
    Private dbPersonal As New DBDaten(AppGlobals.FDB)

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Load order matters: the lock check and lock acquisition must succeed before Daten_holen
    ''' runs, and FormHasLoaded stays True around Daten_holen so that loading does not mark the
    ''' record as dirty. Any exception is passed to clsJvErr.jvErr and the form stays as far as it
    ''' got.
    ''' </summary>
    Private Sub frmPersonaleinsatz_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Font = gFntStd
            If DatabaseUpdater.DebugMode Then
                Call DatabaseUpdater.IncrementEntryCount(Me.Name)
            End If
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            SubtitleLabel.Visible = Not DatabaseUpdater.ShowNavigation
            ' Uses the stored position when pfcCenterFrm reports success, and centers on the
            ' parent otherwise.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()
            Me.Icon = My.Resources.vzk
            TopPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            DocumentsButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ' The Tag value on the image is read by btnPics.getBtnPic when swapping hover images.
            DocumentsButton.Image.Tag = "0"
            CameraPicture.Visible = DatabaseUpdater.show4WegweiserFilm
            ToolTipHelp.SetToolTip(CameraPicture, "Die bewegliche Ausstattung kann über die Zubehörliste auf dem Arbeitsblatt eingesehen und gepflegt werden.")
            FormHasLoaded = True
            ' Close and escape come from the button bar's events rather than from buttons on this
            ' form.
            AddHandler ButtonBar.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf mitEsc_Schliessen
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
            Me.CancelButton = ButtonBar.CancelControl

            QualificationsList.Columns.Add("Qualifikation")
            ProofsList.Columns.Add("Untersuchung/Nachweis")
            CareList.Columns.Add("Vorsorge")
            InvestigationsList.Columns.Add("Eig.Un- und ärztl.")

            AccessLevel = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            ' Only existing records are checked. When HasExistingLock returns False, another user
            ' is shown as editing, and the form closes before any lock is taken.
            If ObjID <> Nothing Then
                If Not DatabaseMaintenance.HasExistingLock("Personaleinsatz", "_ID", ObjID) Then
                    Call MsgBox("Ein weiterer Anwender hat diesen Eintrag im Bearbeitung!", MsgBoxStyle.Information, "Hinweis")
                    Me.Close()
                    Exit Sub
                End If
            End If
            ' A Cancel result closes the form. OK sets ReturnVal to 1, so Daten_holen then
            ' disables the controls. Any other result keeps ReturnVal at its initial 2.
            LockState = DatabaseMaintenance.AcquireRecordLock("Personaleinsatz", "_ID", CInt(ObjID), "Einsatzperson", AccessLevel, True)
            If LockState = DatabaseMaintenance.LockResult.Cancel Then
                Me.Close()
                Exit Sub
            End If
            If LockState = DatabaseMaintenance.LockResult.OK Then ReturnVal = 1
            Call Daten_holen()
            Call DatabaseUpdater.ApplyMaxLengths(dbPersonal.Tabelle, Me.Controls)
            ' From here on, edits in the text boxes and combo boxes set ButtonBar.HasChanged.
            FormHasLoaded = False
            Call setzeLinkLabel()
            Call AktualisierenButtonEnable()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub DocumentsButton_MouseHover(sender As Object, e As EventArgs) Handles DocumentsButton.MouseHover
        Dim Control As Button
        Control = sender
        ' getBtnPic swaps between the normal and the highlighted image; MouseLeave below passes
        ' False to switch back.
        Control.Image = btnPics.getBtnPic(Control.Image, True)
    End Sub

    Private Sub DocumentsButton_MouseLeave(sender As Object, e As EventArgs) Handles DocumentsButton.MouseLeave
        Dim Control As Button
        Control = sender
        Control.Image = btnPics.getBtnPic(Control.Image, False)
    End Sub

    ''' <summary>
    ''' Documents are attached by ObjID, so a new record must be saved first. The method exits if
    ''' the user declines or if Speichern sets Gespeichert to False.
    ''' </summary>
    Private Sub DocumentsButton_Click(sender As Object, e As EventArgs) Handles DocumentsButton.Click
        If ObjID Is Nothing Then
            If MsgBox(ResourceStrings.LookupString(390720), MsgBoxStyle.YesNo, "Datensatz schließen") = MsgBoxResult.No Then Exit Sub
            Speichern()
            If Not Gespeichert Then Exit Sub
        End If
        Try
            Call FadeEffect.BeginFadeIn(Me, False)
            Dim mCaption As String = DatabaseMaintenance.GetDescription(CInt(ObjID))
            Dim f As New frmDokuVerwaltung
            With f
                .Tabelle = "Personal"
                .ExtNr = ObjID
                .PrmSt = ReturnVal
                ' The caption ends with a single Chr(34) double-quote character appended after the
                ' record description.
                .Aufruftext = "Kundenmappe: " & mCaption & Chr(34)
                Call FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                Call FadeEffect.BeginFadeOut(Me)
                Call setDokuBtnText()
            End With
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        Finally
            ' The Finally block runs the fade-out even when the document dialog throws.
            Call FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving e.Effect unchanged rejects the drag. This happens for read-only state (ReturnVal
    ''' below 2), for a declined save of a new record, and for data that is not a file list.
    ''' </summary>
    Private Sub DocumentsButton_DragEnter(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragEnter
        If ReturnVal < 2 Then Exit Sub
        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(98607), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.Yes Then
                Speichern()
            Else
                Exit Sub
            End If
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub DocumentsButton_DragDrop(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragDrop
        ' Each non-empty path is handed to OpenDocumentForm for the current ObjID, and the button
        ' text is refreshed after each file.
        Dim Dateien As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If Dateien.Length > 0 Then
            For Each Datei As String In Dateien
                If Datei.Length > 0 Then
                    Call DocumentTools.OpenDocumentForm(Datei, "Personal", ObjID)
                    Call setDokuBtnText()
                End If
            Next
        End If
    End Sub

    Private Sub setDokuBtnText()
        ' getDokBtnText returns two strings: index 0 becomes the button caption and index 1 the
        ' tooltip.
        Dim BtnText As String() = getDokBtnText(AppGlobals.FDB, "Personal", CInt(ObjID))
        DocumentsButton.Text = BtnText(0)
        ToolTipHelp.SetToolTip(DocumentsButton, BtnText(1))
    End Sub

    ''' <summary>
    ''' For an existing ID it loads the Personal row and then fills the four ListViews from
    ''' Personalquali/Qualibez, PersonalUNWSP/USP and Termine. It then sets editability and
    ''' navigation, and finally clears HasChanged. It is also called on navigation, where
    ''' FormHasLoaded is False; there the TextChanged handlers fire and the final reset undoes their
    ''' marking.
    ''' </summary>
    Private Sub Daten_holen()
        Try
            Dim dbList As DBDaten
            Dim SQl As String
            Dim Item As System.Windows.Forms.ListViewItem
            Dim myRow As DataRow
            If ObjID = Nothing Then
                Me.Text = "Neu"
                ' For a new record one row is read and the controls are cleared. Speichern later
                ' reloads an empty result and adds its own row.
                Call dbPersonal.HoleDaten("SELECT TOP 1 * FROM Personal", True, False)
                Call DatabaseUpdater.ClearControls(Me.Controls)
            Else
                Me.Text = "Ändern "

                Call dbPersonal.HoleDaten("SELECT * FROM Personal WHERE ID = " & CInt(ObjID), True, True)

                ' When no row matches, the fields and lists keep their previous contents.
                If dbPersonal.AnzahlZeilen > 0 Then
                    FunctionTextBox.Text = dbPersonal.Tabelle.Rows(0)("Name").ToString
                    ShortDescTextBox.Text = dbPersonal.Tabelle.Rows(0)("Kurzbezeichnung").ToString
                    ' The Alt values are taken after the text boxes are filled, so they match
                    ' exactly what the user sees.
                    Altkurzbez = ShortDescTextBox.Text
                    Altbez = FunctionTextBox.Text

                    If dbPersonal.Tabelle.Rows(0)("report") Then
                        ShowAllCheckBox.Checked = True
                        bReport = True
                    Else
                        ShowAllCheckBox.Checked = False
                        bReport = False
                    End If

                    dbList = New DBDaten(AppGlobals.FDB)
                    SQl = "SELECT Qualibez.ID, Qualibez.Name" & vbCrLf
                    SQl &= "FROM (Personalquali INNER JOIN" & vbCrLf & "      Qualibez ON" & vbCrLf & "Personalquali.QualiID = Qualibez.ID)" & vbCrLf
                    SQl = SQl & "WHERE PersonalID = " & CInt(ObjID)
                    Call dbList.HoleDaten(SQl, True, False)
                    QualificationsList.Items.Clear()
                    For Each myRow In dbList.Tabelle.Rows
                        Item = New System.Windows.Forms.ListViewItem
                        Item.Text = myRow("Name").ToString
                        ' The Tag carries the Qualibez ID. Speichern writes it as QualiID, and the
                        ' drop-down uses it to exclude entries already listed.
                        Item.Tag = myRow("ID")
                        QualificationsList.Items.Add(Item)
                    Next

                    ' The column is 5 pixels narrower than the list with fewer than 5 items and 15
                    ' narrower from 5 items on; for example, a 200-pixel list gives 195 or 185.
                    ' The same rule is repeated for each list and after each add.
                    If QualificationsList.Items.Count < 5 Then QualificationsList.Columns(0).Width = QualificationsList.Width - 5 Else QualificationsList.Columns(0).Width = QualificationsList.Width - 15

                    SQl = "SELECT USP.ID, USP.USPBez" & vbCrLf
                    SQl &= "FROM (Personal INNER JOIN (PersonalUNWSP INNER JOIN USP ON PersonalUNWSP.USPID=USP.ID) ON Personal.ID = PersonalUNWSP.PersonalID)" & vbCrLf
                    SQl = SQl & "WHERE PersonalUNWSP.USPID IS NOT NULL AND PersonalID= " & CInt(ObjID)

                    Call dbList.HoleDaten(SQl, True, False)
                    ProofsList.Items.Clear()
                    For Each myRow In dbList.Tabelle.Rows
                        Item = New System.Windows.Forms.ListViewItem
                        Item.Text = myRow("USPBez").ToString
                        Item.Tag = myRow("USP.ID")
                        ProofsList.Items.Add(Item)
                    Next

                    If ProofsList.Items.Count < 5 Then ProofsList.Columns(0).Width = ProofsList.Width - 5 Else ProofsList.Columns(0).Width = ProofsList.Width - 15

                    SQl = "SELECT Termine.BezeichnungT, Termine.ID, Termine.Vorsorge"
                    SQl &= " FROM Termine"
                    SQl = SQl & " WHERE PersonalID = " & CInt(ObjID)
                    Call dbList.HoleDaten(SQl, True, False)
                    CareList.Items.Clear()
                    InvestigationsList.Items.Clear()
                    ' Each Termine row goes to exactly one list: CareList when its Vorsorge flag
                    ' is true, InvestigationsList otherwise.
                    For Each myRow In dbList.Tabelle.Rows
                        Item = New System.Windows.Forms.ListViewItem
                        Item.Text = myRow("BezeichnungT").ToString
                        Item.Tag = myRow("Termine.ID")
                        If myRow("Vorsorge") Then
                            CareList.Items.Add(Item)
                        Else
                            InvestigationsList.Items.Add(Item)
                        End If

                    Next

                    If CareList.Items.Count < 5 Then CareList.Columns(0).Width = CareList.Width - 5 Else CareList.Columns(0).Width = CareList.Width - 15
                    If InvestigationsList.Items.Count < 5 Then InvestigationsList.Columns(0).Width = InvestigationsList.Width - 5 Else InvestigationsList.Columns(0).Width = InvestigationsList.Width - 15

                End If
            End If
            Call setzeLinkLabel()

            Call setDokuBtnText()
            If ReturnVal < 2 Then
                Call AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                Call AppGlobals.SetControlsEnabled(Me.Controls, True)
                Call AktualisierenButtonsMarker()
            End If

            ' The navigation combo is shown only for an existing record when it has more than one
            ' entry. It then selects this record and remembers its index in ComboIndex.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                ComboIndex = JvCboNavII1.NavComboBox.SelectedIndex
            Else
                JvCboNavII1.Visible = False
                SubtitleLabel.Visible = True
            End If

            ToolTipHelp.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)
            ' Clears any change marks set by the TextChanged and CheckedChanged handlers while the
            ' fields were filled.
            ButtonBar.HasChanged = False

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When there are unsaved changes the user is asked first. Yes saves; a failed save puts the
    ''' combo back to ComboIndex with the handler detached so the reset does not re-enter this
    ''' method. No drops the changes and continues the switch.
    ''' </summary>
    Private Sub JvCboNavII1_indexChanged()
        Try
            If ButtonBar.HasChanged Then
                If MsgBox("Sind Sie sicher?", MsgBoxStyle.YesNo, "Datensatz schließen") = MsgBoxResult.Yes Then
                    Call Speichern()
                    If Gespeichert = False Then
                        RemoveHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
                        JvCboNavII1.NavComboBox.SelectedIndex = ComboIndex
                        AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
                        ' Gespeichert is reset so that a later Schliessen does not start from the
                        ' failed state.
                        Gespeichert = True
                        Exit Sub
                    Else
                        ' After a successful save the navigation entry is updated to the possibly
                        ' changed name.
                        JvCboNavII1.UpdateItem(Integer.Parse(ObjID), FunctionTextBox.Text)
                    End If
                End If
            End If

            ' Reselecting the record already shown does nothing.
            If ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString Then
                Exit Sub
            Else
                ' The current lock state is kept so it can be restored if the lock on the target
                ' record is cancelled.
                Dim TyZu As DatabaseMaintenance.LockResult = LockState
                Dim idd As Integer = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id

                LockState = DatabaseMaintenance.AcquireRecordLock("Personaleinsatz", "_ID", idd, "Einsatzperson", AccessLevel, True)
                Select Case LockState
                    Case DatabaseMaintenance.LockResult.Cancel
                        LockState = TyZu
                        JvCboNavII1.NavComboBox.SelectedIndex = ComboIndex
                        Exit Sub
                    ' OK and Edit both release the old record's lock, switch ObjID and reload. OK
                    ' sets ReturnVal to 1, which means read-only, while Edit grants the stored
                    ' AccessLevel.
                    Case DatabaseMaintenance.LockResult.OK
                        ReturnVal = 1
                        DatabaseMaintenance.ClearRecordLock("Personaleinsatz", "_ID", ObjID)
                        ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
                        Daten_holen()
                    Case DatabaseMaintenance.LockResult.Edit
                        ReturnVal = AccessLevel
                        DatabaseMaintenance.ClearRecordLock("Personaleinsatz", "_ID", ObjID)
                        ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
                        Call Daten_holen()
                End Select
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only sizes each delete button 2 pixels taller than its combo box; enabled states are set in
    ''' AktualisierenButtonsMarker.
    ''' </summary>
    Private Sub AktualisierenButtonEnable()
        DeleteQualiButton.Height = QualiNameComboBox.Height + 2
        DeleteProofButton.Height = ProofNameComboBox.Height + 2
        DeleteCareButton.Height = CareNameComboBox.Height + 2
        DeleteInvestButton.Height = InvestNameComboBox.Height + 2
    End Sub

    ''' <summary>
    ''' Empty mandatory fields get the colMndFld background and filled ones get white. The subtitle
    ''' mirrors the name as typed.
    ''' </summary>
    Private Sub setzeLinkLabel()
        If FunctionTextBox.Text = "" Then
            FunctionTextBox.BackColor = colMndFld
        Else
            FunctionTextBox.BackColor = Color.White
        End If
        If ShortDescTextBox.Text = "" Then
            ShortDescTextBox.BackColor = colMndFld
        Else
            ShortDescTextBox.BackColor = Color.White
        End If
        SubtitleLabel.Font = gFntTtl2
        SubtitleLabel.ForeColor = AppGlobals.ButtonColor
        SubtitleLabel.Text = FunctionTextBox.Text
    End Sub

    ''' <summary>
    ''' Gespeichert is set to True first, so an unchanged form closes directly. A Speichern call
    ''' that fails validation sets it to False and keeps the form open.
    ''' </summary>
    Public Sub Schliessen()
        Me.Gespeichert = True
        If ButtonBar.HasChanged Then
            Speichern()
        End If
        If Gespeichert Then
            DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Handles the button bar's AlteWerteSetzen event. Any closing confirmation happens in
    ''' FormClosing through CloseNachricht.
    ''' </summary>
    Private Sub mitEsc_Schliessen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the name, the short description and the uniqueness of the short description, and
    ''' may warn about future appointments. It then writes the Personal row and replaces every
    ''' link-table row for this ID with the ListView contents. Any validation failure sets
    ''' Gespeichert to False and focuses the offending field.
    ''' </summary>
    Public Sub Speichern()

        Try
            Dim SQl As String = ""


            If Trim(FunctionTextBox.Text) = Nothing Then
                Call MsgBox("Bitte Personal-Namen eingeben!", MsgBoxStyle.Information, "Hinweis")
                Gespeichert = False
                FunctionTextBox.Focus()
                Exit Sub
            End If


            If Trim(ShortDescTextBox.Text) = Nothing Then
                Call MsgBox("Bitte die Kurzbezeichnung eingeben!", MsgBoxStyle.Critical, "Hinweis")
                Gespeichert = False
                ShortDescTextBox.Focus()
                Exit Sub
            End If

            Dim dbtest As New DBDaten(AppGlobals.FDB)
            ' Single quotes are doubled for the SQL literal; for example, A'B becomes 'A''B'. For
            ' an existing record its own ID is excluded from the match.
            SQl = " SELECT ID FROM Personal WHERE Kurzbezeichnung = '" & Replace(ShortDescTextBox.Text, "'", "''") & "'"

            If ObjID <> Nothing Then
                SQl = SQl & " AND ID <> " & CInt(ObjID)
            End If
            ' The uniqueness query runs only for new records or when the short description differs
            ' from the loaded value.
            If ObjID = Nothing Or Altkurzbez <> ShortDescTextBox.Text Then
                Call dbtest.HoleDaten(SQl, True, False)
                If dbtest.AnzahlZeilen > 0 Then
                    Call MsgBox(ResourceStrings.LookupString(14588), MsgBoxStyle.Information, "Hinweis")
                    ShortDescTextBox.Focus()
                    Gespeichert = False
                    Exit Sub
                End If
            End If

            If ObjID <> Nothing Then
                Dim TerminAlert As String = ""
                Dim Ausgabe As Boolean
                Ausgabe = False
                ' The alert text depends on what changed. Name only gives "Neue Bezeichnung: ",
                ' both give "Neue Bezeichnung: /-Kurzbezeichnung", and the short description alone
                ' gives "Neue Kurzbezeichnung: ".
                If Altbez <> FunctionTextBox.Text Then
                    TerminAlert = "Neue Bezeichnung: "
                    Ausgabe = True
                End If
                If Altkurzbez <> ShortDescTextBox.Text Then
                    If Ausgabe Then TerminAlert &= "/-Kurzbezeichnung" Else TerminAlert = "Neue Kurzbezeichnung: "
                    Ausgabe = True
                End If
                If Ausgabe Then
                    Dim Termintest As New DBDaten(AppGlobals.FDB)
                    ' Counts this person's appointments dated now or later. Answering No ends
                    ' Speichern without writing anything and without changing Gespeichert.
                    Termintest.HoleDaten("SELECT Termine.* From Termine Where Termine.PersonalID =  " & CInt(ObjID) & " AND termine.termin >= GetDate()", True, False)
                    If Termintest.AnzahlZeilen > 0 Then
                        TerminAlert = TerminAlert & " Es sind " & Termintest.AnzahlZeilen.ToString & " erstellte Termine vorhanden. Bitte bei Bedarf anpassen."
                        If MsgBox(TerminAlert, MsgBoxStyle.YesNo, "Datensatz schließen") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If


            If ObjID = Nothing Then
                ' New records are first passed to ConfirmExistingRecord with the name; a False
                ' result stops the save.
                If Not DocumentTools.ConfirmExistingRecord("Personaleinsatz", "Name", FunctionTextBox.Text, "", "") Then
                    FunctionTextBox.Focus()
                    Gespeichert = False
                    Exit Sub
                End If
                ' Querying ID = -1 gives an empty table with the Personal columns. The new row
                ' starts with Report = True and becomes Rows(0).
                Call dbPersonal.HoleDaten("SELECT * FROM Personal WHERE ID = -1", True, False)
                Dim Row As DataRow = dbPersonal.Tabelle.NewRow()
                Row("Report") = True
                dbPersonal.Tabelle.Rows.Add(Row)
            Else

            End If
            dbPersonal.Tabelle.Rows(0)("Name") = FunctionTextBox.Text
            dbPersonal.Tabelle.Rows(0)("Kurzbezeichnung") = ShortDescTextBox.Text
            Dim Anflug As String
            Dim dbEig As DBDaten
            ' Anflug keeps the ID from before saving. A difference afterwards identifies a newly
            ' inserted record.
            Anflug = ObjID
            Call dbPersonal.Speichern(Me.Name, Nothing)
            ' The first column of the saved row is taken as the key, so ObjID holds the new ID
            ' after an insert.
            ObjID = dbPersonal.Tabelle.Rows(0)(0).ToString
            dbEig = New DBDaten(AppGlobals.FDB)
            ' Link rows are rebuilt by deleting all rows for this person and then adding one row
            ' per ListView item. The SELECT supplies the table layout for NewRow, and only the
            ' added rows are new.
            dbEig.pfcSqlCmd("DELETE FROM Personalquali WHERE PersonalID = " & CInt(ObjID), False)

            If QualificationsList.Items.Count > 0 Then
                Call dbEig.HoleDaten("SELECT * FROM Personalquali ", False, False)
                Dim myRow As DataRow
                For Each item As ListViewItem In QualificationsList.Items
                    myRow = dbEig.Tabelle.NewRow()
                    myRow("PersonalID") = ObjID
                    myRow("QualiID") = item.Tag
                    dbEig.Tabelle.Rows.Add(myRow)
                Next
                Call dbEig.Speichern("", Nothing)
            End If
            ' The report flag is written after the first save, so the Personal row is saved a
            ' second time.
            If ShowAllCheckBox.Checked Then
                dbPersonal.Tabelle.Rows(0)("report") = True
            Else

                dbPersonal.Tabelle.Rows(0)("report") = False
            End If
            Call dbPersonal.Speichern(Me.Name, Nothing)

            dbEig.pfcSqlCmd("DELETE FROM PersonalUNWSP WHERE PersonalID = " & CInt(ObjID), False)
            If ProofsList.Items.Count > 0 Then
                Call dbEig.HoleDaten("SELECT * FROM PersonalUNWSP ", False, False)
                Dim myRow As DataRow
                For Each item As ListViewItem In ProofsList.Items
                    myRow = dbEig.Tabelle.NewRow()
                    myRow("PersonalID") = ObjID
                    myRow("USPID") = item.Tag
                    dbEig.Tabelle.Rows.Add(myRow)

                Next
                Call dbEig.Speichern("", Nothing)
            End If


            ' Every Termine row for this person is deleted and re-added from both CareList and
            ' InvestigationsList, each using its Tag as Termine.ID.
            dbEig.pfcSqlCmd("DELETE FROM Termine WHERE PersonalID = " & CInt(ObjID), False)
            If CareList.Items.Count > 0 Or InvestigationsList.Items.Count > 0 Then
                Call dbEig.HoleDaten("SELECT * FROM Termine", False, False)
                Dim myRow As DataRow

                For Each item As ListViewItem In CareList.Items
                    myRow = dbEig.Tabelle.NewRow()
                    myRow("PersonalID") = ObjID
                    myRow("Termine.ID") = item.Tag
                    dbEig.Tabelle.Rows.Add(myRow)
                Next

                For Each item As ListViewItem In InvestigationsList.Items
                    myRow = dbEig.Tabelle.NewRow()
                    myRow("PersonalID") = ObjID
                    myRow("Termine.ID") = item.Tag
                    dbEig.Tabelle.Rows.Add(myRow)
                Next

                Call dbEig.Speichern("", Nothing)
            End If

            Dim ErstellBemerk As String
            ErstellBemerk = "PersStammID: "
            ' Runs only for a newly created record. The statement text is chosen by database type,
            ' with "MYSQL" compared in upper case, and the new ID is placed between two stored
            ' fragments.
            If Anflug <> ObjID Then
                Dim InsSql As New DBDaten(AppGlobals.FDB)
                If AppGlobals.FDB.DBType.ToUpper = "MYSQL" Then
                    SQl = ResourceStrings.LookupString(391261) & CInt(ObjID) & ResourceStrings.LookupString(391612)
                Else
                    SQl = ResourceStrings.LookupString(391587) & CInt(ObjID) & ResourceStrings.LookupString(391559)
                End If
                InsSql.pfcSqlCmd(SQl, False)
            End If
            ' Reached only when every step above ran without an exception; the catch leaves
            ' HasChanged and Gespeichert unchanged.
            ButtonBar.HasChanged = False
            Gespeichert = True
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub FunctionTextBox_TextChanged(sender As Object, e As EventArgs) Handles FunctionTextBox.TextChanged
        ' The change is marked only outside Load; the mandatory colour and the subtitle are
        ' refreshed in every case.
        If Not FormHasLoaded Then ButtonBar.HasChanged = True
        Call setzeLinkLabel()
    End Sub

    Private Sub ShortDescTextBox_TextChanged(sender As Object, e As EventArgs) Handles ShortDescTextBox.TextChanged
        If Not FormHasLoaded Then ButtonBar.HasChanged = True
        Call setzeLinkLabel()
    End Sub

    ''' <summary>
    ''' Adds the picked qualification as a ListView item tagged with its ID. Because the drop-down
    ''' excludes listed IDs, the same entry cannot be added twice through the combo.
    ''' </summary>
    Private Sub QualiNameComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles QualiNameComboBox.SelectedIndexChanged
        If Not FormHasLoaded Then
            ButtonBar.HasChanged = True
            Dim myObj As AppGlobals.ComboItem
            myObj = QualiNameComboBox.SelectedItem

            Dim Item As New System.Windows.Forms.ListViewItem
            Item.Text = myObj.DisplayText
            Item.Tag = myObj.Value
            QualificationsList.Items.Add(Item)

            DeleteQualiButton.Enabled = True
            If QualificationsList.Items.Count < 5 Then QualificationsList.Columns(0).Width = QualificationsList.Width - 5 Else QualificationsList.Columns(0).Width = QualificationsList.Width - 15
            AktualisierenButtonsMarker()
        End If
    End Sub

    Private Sub frmPersonaleinsatz_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call sbBckCol(Me, e, SBbreite, SBmitte, 0, 0)
    End Sub

    ''' <summary>
    ''' Releases the record lock whenever an ID exists and stores the form position.
    ''' ButtonBar.CloseNachricht then decides whether closing is cancelled.
    ''' </summary>
    Private Sub frmPersonaleinsatz_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If ObjID <> "" Then
            DatabaseMaintenance.ClearRecordLock("Personaleinsatz", "_ID", ObjID)
        End If
        My.Settings.frmPersonaleinsatz = Me.Location
        My.Settings.Save()
        If Not ButtonBar.CloseNachricht() Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If
        ' Lets pending messages run before the form goes away.
        Application.DoEvents()
    End Sub

    Private Sub jvForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub CameraPicture_Click(sender As Object, e As EventArgs) Handles CameraPicture.Click
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub frmPersonaleinsatz_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        FunctionTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Not gated by FormHasLoaded, so setting Checked in Daten_holen also marks a change;
    ''' Daten_holen clears it at its end.
    ''' </summary>
    Private Sub chkAnzeigen_CheckedChanged(sender As Object, e As EventArgs) Handles ShowAllCheckBox.CheckedChanged
        ButtonBar.HasChanged = True
    End Sub

    ''' <summary>
    ''' The list is rebuilt on each opening. With listed tags 3 and 7 the query becomes SELECT *
    ''' FROM Qualibez WHERE ID NOT IN(3,7); the Substring call removes the trailing comma.
    ''' </summary>
    Private Sub QualiNameComboBox_DropDown(sender As Object, e As EventArgs) Handles QualiNameComboBox.DropDown
        Try
            With QualiNameComboBox.Items
                .Clear()

                Dim db1 As New DBDaten(AppGlobals.FDB)
                Dim mSql As String = ""
                mSql = "SELECT * FROM Qualibez"

                If QualificationsList.Items.Count > 0 Then
                    mSql &= " WHERE ID NOT IN("
                    For Each Item As ListViewItem In QualificationsList.Items
                        mSql = mSql & CInt(Item.Tag) & ","
                    Next
                    ' This step is reached only with at least one item, so the text always ends in
                    ' a comma to strip.
                    mSql = mSql.Substring(0, mSql.Length - 1)
                    mSql &= ")"
                End If
                Call db1.HoleDaten(mSql, True, False)

                For Each ZeilenRow As DataRow In db1.Tabelle.Rows
                    QualiNameComboBox.Items.Add(New AppGlobals.ComboItem(ZeilenRow("ID"), ZeilenRow("Name").ToString))
                Next
            End With

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub DeleteQualiButton_Click(sender As Object, e As EventArgs) Handles DeleteQualiButton.Click
        Try
            If QualificationsList.SelectedItems.Count > 0 Then
                QualificationsList.Items.Remove(QualificationsList.SelectedItems.Item(0))
                ButtonBar.HasChanged = True
            Else
                Call MsgBox("Bitte markieren Sie die Qualifikation!", MsgBoxStyle.OkOnly, "Hinweis")
            End If
            AktualisierenButtonsMarker()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same exclusion scheme as the qualification drop-down, over the USP table. The ID column name
    ''' is read from a resource string.
    ''' </summary>
    Private Sub ProofNameComboBox_DropDown(sender As Object, e As EventArgs) Handles ProofNameComboBox.DropDown
        Try
            With ProofNameComboBox.Items
                .Clear()

                Dim db1 As New DBDaten(AppGlobals.FDB)
                Dim mSql As String = ""
                mSql = "SELECT * FROM USP"

                If ProofsList.Items.Count > 0 Then
                    mSql &= " WHERE ID NOT IN("
                    For Each Item As ListViewItem In ProofsList.Items
                        mSql = mSql & CInt(Item.Tag) & ","
                    Next
                    mSql = mSql.Substring(0, mSql.Length - 1)
                    mSql &= ")"
                End If
                Call db1.HoleDaten(mSql, True, False)
                For Each ZeilenRow As DataRow In db1.Tabelle.Rows
                    ProofNameComboBox.Items.Add(New AppGlobals.ComboItem(ZeilenRow(ResourceStrings.LookupString(48163)), ZeilenRow("USPBez").ToString))
                Next
            End With

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub ProofNameComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ProofNameComboBox.SelectedIndexChanged
        Try
            If Not FormHasLoaded Then
                ButtonBar.HasChanged = True
                Dim myObj As AppGlobals.ComboItem
                myObj = ProofNameComboBox.SelectedItem

                Dim Item As New System.Windows.Forms.ListViewItem
                Item.Text = myObj.DisplayText
                Item.Tag = myObj.Value
                ProofsList.Items.Add(Item)

                If ProofsList.Items.Count < 5 Then ProofsList.Columns(0).Width = ProofsList.Width - 5 Else ProofsList.Columns(0).Width = ProofsList.Width - 15
                AktualisierenButtonsMarker()
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The query text comes from resource strings. The care and investigation drop-downs share the
    ''' base and exclusion fragments and differ only in the fragment appended last. Listed Tag IDs
    ''' are joined with commas as in the other drop-downs.
    ''' </summary>
    Private Sub CareNameComboBox_DropDown(sender As Object, e As EventArgs) Handles CareNameComboBox.DropDown
        Try
            With CareNameComboBox.Items
                .Clear()

                Dim db1 As New DBDaten(AppGlobals.FDB)
                Dim mSql As String = ""
                mSql = ResourceStrings.LookupString(391493)

                If CareList.Items.Count > 0 Then
                    mSql &= ResourceStrings.LookupString(392852)
                    For Each Item As ListViewItem In CareList.Items
                        mSql = mSql & CInt(Item.Tag) & ","
                    Next
                    mSql = mSql.Substring(0, mSql.Length - 1)
                    mSql &= ")"
                End If
                mSql &= ResourceStrings.LookupString(392832)
                Call db1.HoleDaten(mSql, True, False)
                For Each ZeilenRow As DataRow In db1.Tabelle.Rows
                    ' The item's value is the Termine.ID column and its text comes from a column
                    ' named in the resources.
                    CareNameComboBox.Items.Add(New AppGlobals.ComboItem(ZeilenRow("Termine.ID"), ZeilenRow(ResourceStrings.LookupString(12633)).ToString))
                Next
            End With

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub InvestNameComboBox_DropDown(sender As Object, e As EventArgs) Handles InvestNameComboBox.DropDown
        Try
            With InvestNameComboBox.Items
                .Clear()

                Dim db1 As New DBDaten(AppGlobals.FDB)
                Dim mSql As String = ""
                mSql = ResourceStrings.LookupString(391493)

                If InvestigationsList.Items.Count > 0 Then
                    mSql &= ResourceStrings.LookupString(392852)
                    For Each Item As ListViewItem In InvestigationsList.Items
                        mSql = mSql & CInt(Item.Tag) & ","
                    Next
                    mSql = mSql.Substring(0, mSql.Length - 1)
                    mSql &= ")"
                End If
                mSql &= ResourceStrings.LookupString(392952)
                Call db1.HoleDaten(mSql, True, False)
                For Each ZeilenRow As DataRow In db1.Tabelle.Rows
                    InvestNameComboBox.Items.Add(New AppGlobals.ComboItem(ZeilenRow("Termine.ID"), ZeilenRow(ResourceStrings.LookupString(12633)).ToString))
                Next
            End With

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the picked entry to InvestigationsList only, tagged with its ID. Speichern later writes
    ''' it to Termine together with the care entries.
    ''' </summary>
    Private Sub InvestNameComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles InvestNameComboBox.SelectedIndexChanged
        Try
            If Not FormHasLoaded Then
                ButtonBar.HasChanged = True
                Dim myObj As AppGlobals.ComboItem
                myObj = InvestNameComboBox.SelectedItem

                Dim Item As New System.Windows.Forms.ListViewItem
                Item.Text = myObj.DisplayText
                Item.Tag = myObj.Value
                InvestigationsList.Items.Add(Item)
                If InvestigationsList.Items.Count < 5 Then InvestigationsList.Columns(0).Width = InvestigationsList.Width - 5 Else InvestigationsList.Columns(0).Width = InvestigationsList.Width - 15
                AktualisierenButtonsMarker()
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub CareNameComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CareNameComboBox.SelectedIndexChanged
        Try
            If Not FormHasLoaded Then
                ButtonBar.HasChanged = True
                Dim myObj As AppGlobals.ComboItem
                myObj = CareNameComboBox.SelectedItem

                Dim Item As New System.Windows.Forms.ListViewItem
                Item.Text = myObj.DisplayText
                Item.Tag = myObj.Value
                CareList.Items.Add(Item)
                If CareList.Items.Count < 5 Then CareList.Columns(0).Width = CareList.Width - 5 Else CareList.Columns(0).Width = CareList.Width - 15
                AktualisierenButtonsMarker()
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected item is removed; the delete button states are refreshed afterwards
    ''' either way.
    ''' </summary>
    Private Sub DeleteProofButton_Click(sender As Object, e As EventArgs) Handles DeleteProofButton.Click
        Try
            If ProofsList.SelectedItems.Count > 0 Then
                ProofsList.Items.Remove(ProofsList.SelectedItems.Item(0))
                ButtonBar.HasChanged = True
            Else
                Call MsgBox("Bitte markieren Sie der gewünschten Eintrag!", MsgBoxStyle.OkOnly, "Hinweis")
            End If
            AktualisierenButtonsMarker()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub DeleteCareButton_Click(sender As Object, e As EventArgs) Handles DeleteCareButton.Click
        Try
            If CareList.SelectedItems.Count > 0 Then
                CareList.Items.Remove(CareList.SelectedItems.Item(0))
                ButtonBar.HasChanged = True
            Else
                Call MsgBox("Bitte markieren Sie der gewünschten Eintrag!", MsgBoxStyle.OkOnly, "Hinweis")
            End If
            ' Disables the button directly when the list is empty, in addition to the check in
            ' AktualisierenButtonsMarker.
            If CareList.Items.Count = 0 Then
                DeleteCareButton.Enabled = False
            End If
            AktualisierenButtonsMarker()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub DeleteInvestButton_Click(sender As Object, e As EventArgs) Handles DeleteInvestButton.Click
        Try
            If InvestigationsList.SelectedItems.Count > 0 Then
                InvestigationsList.Items.Remove(InvestigationsList.SelectedItems.Item(0))
                ButtonBar.HasChanged = True
            Else
                Call MsgBox("Bitte markieren Sie der gewünschten Eintrag!", MsgBoxStyle.OkOnly, "Hinweis")
            End If
            AktualisierenButtonsMarker()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub InvestigationsList_DoubleClick(sender As Object, e As EventArgs) Handles InvestigationsList.DoubleClick
        EigUntersuchungDatenholen()
    End Sub

    Private Sub InvestigationsList_KeyDown(sender As Object, e As KeyEventArgs) Handles InvestigationsList.KeyDown
        If e.KeyCode = Keys.Return Then
            EigUntersuchungDatenholen()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail form only when exactly one entry is selected, passing its Tag ID. Setting
    ''' bVorsorge to False marks an investigation, while VorsorgeDatenholen passes True for care
    ''' entries.
    ''' </summary>
    Private Sub EigUntersuchungDatenholen()
        Try

            If InvestigationsList.SelectedItems.Count = 1 Then
                Dim old As Integer = InvestigationsList.SelectedItems(0).Tag
                Dim f As New frmAmvUntersuchung
                f.ObjID = old.ToString
                f.bVorsorge = False
                f.ShowDialog()
            End If

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub CareList_DoubleClick(sender As Object, e As EventArgs) Handles CareList.DoubleClick
        VorsorgeDatenholen()
    End Sub

    Private Sub CareList_KeyDown(sender As Object, e As KeyEventArgs) Handles CareList.KeyDown
        If e.KeyCode = Keys.Return Then
            VorsorgeDatenholen()
            e.Handled = True
        End If
    End Sub

    Private Sub VorsorgeDatenholen()
        Try
            If CareList.SelectedItems.Count = 1 Then
                Dim old As Integer
                old = CareList.SelectedItems(0).Tag
                Dim f As New frmAmvUntersuchung
                f.ObjID = old.ToString
                f.bVorsorge = True
                f.ShowDialog()
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub ProofsList_DoubleClick(sender As Object, e As EventArgs) Handles ProofsList.DoubleClick
        lvUwNachweisDatenholen()
    End Sub

    Private Sub ProofsList_KeyDown(sender As Object, e As KeyEventArgs) Handles ProofsList.KeyDown
        If e.KeyCode = Keys.Return Then
            lvUwNachweisDatenholen()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the proof detail form modally for the single selected entry's ID; with no or several
    ''' selected entries nothing happens.
    ''' </summary>
    Private Sub lvUwNachweisDatenholen()
        Try

            If ProofsList.SelectedItems.Count = 1 Then
                Dim f As New frmUnterwNachweis
                Dim old As Integer = ProofsList.SelectedItems(0).Tag
                f.ObjID = old.ToString
                f.ShowDialog()
            End If

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub QualificationsList_DoubleClick(sender As Object, e As EventArgs) Handles QualificationsList.DoubleClick
        lvQualifikationDatenholen()
    End Sub

    Private Sub QualificationsList_KeyDown(sender As Object, e As KeyEventArgs) Handles QualificationsList.KeyDown
        If e.KeyCode = Keys.Return Then
            lvQualifikationDatenholen()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the qualification detail form modally for the single selected entry's ID.
    ''' </summary>
    Private Sub lvQualifikationDatenholen()
        Try
            If QualificationsList.SelectedItems.Count = 1 Then
                Dim f As New frmQualifikation
                Dim old As Integer = QualificationsList.SelectedItems(0).Tag
                f.ObjID = old.ToString
                f.ShowDialog()
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changes nothing when ReturnVal is below 2, so read-only forms keep the buttons as
    ''' SetControlsEnabled left them. Otherwise each delete button is enabled exactly when its list
    ''' has items. Exceptions are ignored.
    ''' </summary>
    Private Sub AktualisierenButtonsMarker()
        Try
            If ReturnVal > 1 Then
                If QualificationsList.Items.Count > 0 Then DeleteQualiButton.Enabled = True Else DeleteQualiButton.Enabled = False
                If ProofsList.Items.Count > 0 Then DeleteProofButton.Enabled = True Else DeleteProofButton.Enabled = False
                If CareList.Items.Count > 0 Then DeleteCareButton.Enabled = True Else DeleteCareButton.Enabled = False
                If InvestigationsList.Items.Count > 0 Then DeleteInvestButton.Enabled = True Else DeleteInvestButton.Enabled = False
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
