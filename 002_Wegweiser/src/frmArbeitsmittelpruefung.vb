' Edits one Arbeitsmittelpruefung record, or creates a new one, and lists the items linked to it
' with two dates each. Load checks access and locks the record, which decides the edit level held
' in intZähler. UpdateForm then copies the row into the controls, fills the list and enables or
' disables the controls. Control edits mark ButtonBar.HasChanged, except while bolFormatChanged is
' set during programmatic loading. Closing or switching records in the navigation combo runs
' Speichern first when there are changes, which reports success through bolTrue. Closing stores
' the window position and size and releases the record lock.
Imports System.ComponentModel
Imports C1.Win.C1SpellChecker
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr

Public Class frmArbeitsmittelpruefung
    ''' <summary>
    ''' Nothing means a new, unsaved record. After the first successful insert, Speichern fills it
    ''' with the new row's ID.
    ''' </summary>
    Public ObjID As String = Nothing
    Public ObjAction As Integer
    ''' <summary>
    ''' Cell size passed to sbBckCol in OnPaint. The height follows the UI scale, for example 50 at
    ''' scale 1 and 75 at scale 1.5.
    ''' </summary>
    Private ZelleHoehe As Short = 50 * DatabaseUpdater.UiScale
    Private ZelleBreite As Short = Me.Width / 3
    ''' <summary>
    ''' Result of the last Speichern call: True after a save, False after a validation abort or
    ''' exception. It starts True so that Schliessen can close an unchanged form. Schliessen, the
    ''' documents button, drag-and-drop and navigation read it before going on.
    ''' </summary>
    Private bolTrue As Boolean = True
    ''' <summary>
    ''' Edit level for the current record. Any value below 2 makes UpdateForm disable all controls.
    ''' It is set to 1 for a read-only lock, low access, or a deactivated or in-progress record, and
    ''' it is passed to the documents form as PrmSt.
    ''' </summary>
    Private intZähler As Integer = 2
    ''' <summary>
    ''' Access level from CheckAccessAndClose: 0 closes the form. Navigation uses it as the edit
    ''' level when it gets a writable lock.
    ''' </summary>
    Private intMin As Integer = 2
    ''' <summary>
    ''' Index of the current record in the navigation combo, so an aborted switch can put the
    ''' selection back.
    ''' </summary>
    Private intZeile As Integer
    Private Resp As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.vbe_ReadWrite
    ''' <summary>
    ''' These two flags make sure a spell-check context menu click is handled by only one of
    ''' Kontext_Click and the ItemClicked handler.
    ''' </summary>
    Private bolInhaltVerändert As Boolean = False
    Private ContextMenuChange As Boolean = False
    ''' <summary>
    ''' Kurzbezeichnung as it was loaded. Speichern skips the duplicate check for an existing record
    ''' while this still matches NameBox.
    ''' </summary>
    Private Arbeitsmittelname As String = ""
    ''' <summary>
    ''' Holds the edited record. Row 0 is the record that gets read and written for both new and
    ''' existing records.
    ''' </summary>
    Private UserTab As DBDaten = New DBDaten(AppGlobals.FDB)
    ''' <summary>
    ''' True while code fills controls, so the change handlers do not mark the form as changed. Both
    ''' Load and UpdateForm clear it in Finally.
    ''' </summary>
    Private bolFormatChanged As Boolean = False

    Private Sub FrmMitarbeiterQualifikation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Font = gFntStd

            DescriptionLabel.Font = gFntStdBld
            ' Set before anything touches the controls, so that events raised during load leave
            ' HasChanged untouched.
            bolFormatChanged = True

            SpellCheck.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            SpellCheck.MainDictionary.FileName = Application.StartupPath & vbe_MainDictionary

            ' The user and main dictionaries are switched on or off together by one setting.
            SpellCheck.UserDictionary.Enabled = My.Settings.Rechtschreib
            SpellCheck.MainDictionary.Enabled = My.Settings.Rechtschreib

            ' A result of 0 means no access, so the form closes before any record is touched.
            intMin = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
            If intMin = 0 Then
                Me.Close()
                Exit Sub
            End If

            If Not ObjID = Nothing Then
                ' When this check returns False for the requested ID, the user is told and the
                ' form closes without loading.
                If Not DatabaseMaintenance.HasExistingLock(vbeMSGT1, vbeTabT, ObjID) Then
                    MsgBox(txt.frmNoRecordD, MsgBoxStyle.Information, vbeMSGT)
                    Me.Close()
                    Exit Sub
                End If

                ' A lock result of vbe_none closes the form. vbe_ReadOnly drops the edit level to
                ' 1, so UpdateForm later disables the controls.
                Resp = DatabaseMaintenance.AcquireRecordLock(vbeMSGT1, vbeTabT, CInt(ObjID), txtRow, intMin, True)
                If Resp = DatabaseMaintenance.LockResult.vbe_none Then
                    Me.Close()
                    Exit Sub
                End If
                If Resp = DatabaseMaintenance.LockResult.vbe_ReadOnly Then
                    intZähler = 1
                End If
            End If

            ' Users below access level 2 always get a read-only form, whatever lock they hold.
            If intMin < 2 Then intZähler = 1

            If DatabaseUpdater.DebugMode = True Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            ' The navigation combo and the title label are shown alternately. UpdateForm may still
            ' hide the combo when there is nothing to navigate.
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            TitleLabel.Visible = Not DatabaseUpdater.ShowNavigation

            ' Restores the position and height that form_Closing saved. When pfcCenterFrm returns
            ' False, the form is centred on its parent instead.
            Me.Location = My.Settings.frmArbeitsmittelpruefung
            Me.Height = My.Settings.frmArbeitsmittelueberpruerfungHgt
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck
            ' ButtonBar events are wired by hand here. Closing goes through Schliessen, and
            ' AlteWerteSetzen simply closes.
            AddHandler ButtonBar.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonBar.AlteWerteSetzen, AddressOf AlteWerteSetzen
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged

            If DatabaseUpdater.UiScale > 1 Then
                ' On scaled displays the interval box moves right by 10 times the scale, for
                ' example 15 pixels at scale 1.5.
                IntervalBox.Location = New Point(IntervalBox.Location.X + CInt(10 * DatabaseUpdater.UiScale), IntervalBox.Location.Y)
            End If

            ' Escape triggers the ButtonBar cancel button.
            Me.CancelButton = ButtonBar.btnCancel

            Me.NamesListView.View = View.Details
            ' Owner drawing relies on the DrawColumnHeader and DrawItem handlers further down.
            Me.NamesListView.OwnerDraw = True
            Me.NamesListView.GridLines = True

            Me.Icon = My.Resources.Shield

            Me.HeaderPanel.BackgroundImage = My.Resources.Logo1.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.DocumentsButton.Image = My.Resources.mnuDokumente0.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ' The tag travels with the image that the hover handlers pass to btnPics.getBtnPic.
            Me.DocumentsButton.Image.Tag = BtnImgName_0
            Me.ReportButton.Image = My.Resources.mnuReps0.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.ReportButton.Image.Tag = ResourceStrings.LookupString(30587)

            ' This must run before ApplyMaxLengths, because UpdateForm is what fills
            ' UserTab.Tabelle, whose schema supplies the maximum lengths.
            UpdateForm()

            DatabaseUpdater.ApplyMaxLengths(UserTab.Tabelle, Me.Controls)
        Catch Exception As Exception
            ' Errors go to jvErr and the form stays open. The Finally block still clears
            ' bolFormatChanged.
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        Finally
            Me.bolFormatChanged = False
        End Try
    End Sub

    Private Sub btnDokumente_MouseHover(sender As Object, e As EventArgs) Handles DocumentsButton.MouseHover, ReportButton.MouseHover
        ' Swaps the button image for its hover variant, and the MouseLeave handler below swaps it
        ' back.
        CType(sender, Button).Image = btnPics.getBtnPic(CType(sender, Button).Image, True)
    End Sub

    Private Sub btnDokumente_MouseLeave(sender As Object, e As EventArgs) Handles DocumentsButton.MouseLeave, ReportButton.MouseLeave
        CType(sender, Button).Image = btnPics.getBtnPic(CType(sender, Button).Image, False)
    End Sub

    Private Sub pruefeNamen()
        ' Both name fields are mandatory. An empty field gets the mandatory colour and a filled
        ' one turns white, so the colour updates as the user types.
        Dim Inhalttext As Boolean = TestNameBox.Text = ""
        If Inhalttext Then
            TestNameBox.BackColor = colMndFld
        Else
            TestNameBox.BackColor = Color.White
        End If
        If NameBox.Text = "" Then
            NameBox.BackColor = colMndFld
        Else
            NameBox.BackColor = Color.White
        End If

        ' The title label mirrors the test name. It is the visible heading whenever the navigation
        ' combo is hidden.
        TitleLabel.setText(TestNameBox.Text, 40)

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        sbBckCol(Me, e, ZelleHoehe, ZelleBreite, AppGlobals.ViewState, 0)
    End Sub

    Public Sub UpdateForm()
        Try
            ' New record: UpdateForm loads the table through a stored query, clears all controls
            ' and uses view mode 2.
            If ObjID = Nothing Then
                Me.Text = ResourceStrings.LookupString(3555)
                UserTab.HoleDaten(ResourceStrings.LookupString(3520), True, False)
                DatabaseUpdater.ClearControls(Me.Controls)
                AppGlobals.SetViewMode(2, Me)
            Else
                ' Suppresses change marking while the row is copied into the controls.
                bolFormatChanged = True
                ' CInt converts ObjID, so a non-numeric ID raises an exception that ends in the
                ' Catch block.
                UserTab.HoleDaten("select * from Arbeitsmittelpruefung Where Id = " & CInt(ObjID), True, True)
                DatabaseUpdater.LoadControlsFromRow(UserTab.Tabelle.Rows(0), Me.Controls)
                ' Remembered so Speichern can tell whether the short name was edited.
                Arbeitsmittelname = NameBox.Text
                ' The record state picks view mode and edit level. zstOK uses mode 2.
                ' zstDeaktiviert uses mode 0 and becomes read-only. zstInArbeit becomes read-only
                ' and keeps the current title. Any other value changes neither the title nor the
                ' edit level.
                Select Case CType(UserTab.Tabelle.Rows(0)(ResourceStrings.LookupString(15313)), DatabaseUpdater.Zustand)
                    Case DatabaseUpdater.Zustand.zstOK
                        AppGlobals.SetViewMode(2, Me)
                        Me.Text = txt.frmPruefG
                    Case DatabaseUpdater.Zustand.zstDeaktiviert
                        AppGlobals.SetViewMode(0, Me)
                        Me.Text = txt.frmPruefD
                        intZähler = 1
                    Case DatabaseUpdater.Zustand.zstInArbeit
                        intZähler = 1
                End Select
                ' A DBNull interval flag counts as unchecked.
                If UserTab.Tabelle.Rows(0)(ArbeitsmittelpruefungTab.mitIntervall) Is DBNull.Value Then
                    IntervalCheckBox.Checked = False
                Else
                    If CBool(UserTab.Tabelle.Rows(0)(ArbeitsmittelpruefungTab.mitIntervall)) = True Then
                        IntervalCheckBox.Checked = True
                    Else
                        IntervalCheckBox.Checked = False
                    End If
                End If
                LstAusfüllen()
            End If

            ' The combo is used only when it lists more than one record and the form shows a saved
            ' record. Otherwise the title label takes its place.
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                ' Stores the combo position so JvCboNavII1_indexChanged can put the selection back
                ' after an aborted switch.
                intZeile = JvCboNavII1.NavComboBox.SelectedIndex
                JvCboNavII1.bolInit = True
            Else
                JvCboNavII1.Visible = False
                TitleLabel.Visible = True
            End If
            ToolTipHelp.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            pruefeNamen()
            DokuZuordnung()
            If IntervalCheckBox.Checked = True Then
                IntervalBox.Enabled = True
            Else
                IntervalBox.Enabled = False
            End If
            ' The edit level is applied last and switches every control on or off together.
            If intZähler < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If
            ' Documents and reports need a saved record ID, so both buttons stay off for a new
            ' record.
            If Not ObjID = Nothing Then
                Me.DocumentsButton.Enabled = True
                Me.ReportButton.Enabled = True
            Else
                Me.DocumentsButton.Enabled = False
                Me.ReportButton.Enabled = False
            End If
            ' Loading a record counts as no change.
            If ButtonBar.HasChanged Then ButtonBar.HasChanged = False

        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        Finally
            Me.bolFormatChanged = False
        End Try
    End Sub

    Public Sub Speichern()
        Try
            ' A True result from NamemitSonderzeichen aborts the save. Setting bolTrue to False
            ' tells the caller not to close or go on.
            If NamemitSonderzeichen(TestNameBox, False, True) Then
                bolTrue = False
                Exit Sub
            End If

            ' Trim rejects a name made only of spaces.
            If Trim(TestNameBox.Text) = vbNullString Then
                'Keine Eingabe - Prüfung abbrechen
                MsgBox(txtNameAMPrufD, MsgBoxStyle.Information, txtNameAMPrufT)
                bolTrue = False
                TestNameBox.Focus()
                Exit Sub
            End If
            If Trim(NameBox.Text) = vbNullString Then
                'Keine Eingabe - Prüfung abbrechen
                MsgBox(txtKurzBezeichD, MsgBoxStyle.Information, txtNameAMPrufT)
                bolTrue = False
                NameBox.Focus()
                Exit Sub
            End If

            Dim ShortText As String
            ShortText = ""
            ' Duplicate check on Kurzbezeichnung. Single quotes are doubled, so O'Neil becomes
            ' O''Neil in the query, and the rest of the condition comes from a resource string.
            ShortText = "Select * From Arbeitsmittelpruefung " &
                        " Where Kurzbezeichnung = '" & NameBox.Text.Replace("'", "''") & ResourceStrings.LookupString(22239)

            If Not ObjID = Nothing Then
                ' For an existing record, its own row is excluded so it cannot count as its own
                ' duplicate.
                ShortText = ShortText & " AND Id <> " & CInt(ObjID)
            End If

            Dim mmCheckUser As DBDaten = New DBDaten(AppGlobals.FDB)
            ' The query runs only for a new record or a changed short name. Any matching row
            ' aborts the save.
            If ObjID = vbNullString Or Arbeitsmittelname <> NameBox.Text Then
                mmCheckUser.HoleDaten(ShortText, True, False)
                If mmCheckUser.AnzahlZeilen > 0 Then
                    MsgBox(ResourceStrings.LookupString(14588), MsgBoxStyle.Information, vbeMSGT)
                    NameBox.Focus()
                    bolTrue = False
                    Exit Sub
                End If
            End If
            Dim mmZustand As String = ""
            ' CheckInput validates the interval text and puts any message into mmZustand.
            If DatabaseUpdater.CheckInput(Me.IntervalBox.Text, mmZustand) = False Then
                MsgBox(mmZustand, MsgBoxStyle.Information, vbeMSGT)
                IntervalBox.Focus()
                bolTrue = False
                Exit Sub

            ElseIf Me.IntervalCheckBox.Checked Then
                Dim Zahl As Integer
                Dim convTest As Boolean = Integer.TryParse(Me.IntervalBox.Text, Zahl)
                ' TryParse leaves Zahl at 0 on failure, so an empty or non-numeric interval aborts
                ' the save just like 0 does while the interval box is checked.
                If Zahl = 0 Then
                    ' Wenn kein Intervall angegeben wurde, bricht die Prüfung ab.
                    MsgBox(vbeParaMSGa, MsgBoxStyle.Information, vbeMSGT)
                    IntervalBox.Focus()
                    bolTrue = False
                    Exit Sub
                End If
            End If

            If ObjID = vbNullString Then
                ' A new record must pass ConfirmExistingRecord on the test name before a row is
                ' built.
                If Not DocumentTools.ConfirmExistingRecord(vbe_AMP, AMPruefBez, TestNameBox.Text, pBereich_AMPruefung, "") Then
                    TestNameBox.Focus()
                    bolTrue = False
                    Exit Sub
                End If
                Dim rowNewUsr As DataRow

                rowNewUsr = UserTab.Tabelle.NewRow
                rowNewUsr(AMPruefBez) = TestNameBox.Text
                rowNewUsr(ArbeitsmittelpruefungTab.Kurzbezeichnung) = NameBox.Text
                UserTab.Tabelle.Rows.Add(rowNewUsr)
                ' The state and user columns are written to Rows(0). That is the new row when the
                ' table loaded for a new record is empty.
                UserTab.Tabelle.Rows(0)(ArbeitsmittelpruefungTab.Zustand) = DatabaseUpdater.Zustand.zstOK

                UserTab.Tabelle.Rows(0)(ArbeitsmittelpruefungTab.erfuser) = getUserName()
                UserTab.Tabelle.Rows(0)(ArbeitsmittelpruefungTab.aenduser) = getUserName()

            Else
                ' For an existing record, the test name is checked again only if it differs from
                ' the stored value.
                If Not TestNameBox.Text = UserTab.Tabelle.Rows(0)(AMPruefBez).ToString Then

                    If Not DocumentTools.ConfirmExistingRecord(vbe_AMP, AMPruefBez, TestNameBox.Text, pBereich_AMPruefung, "") Then
                        TestNameBox.Focus()
                        bolTrue = False
                        Exit Sub
                    End If
                End If
            End If

            ' Control values are copied after the explicit fields, so any column bound to a
            ' control takes the control's value.
            DatabaseUpdater.SaveControlsToRow(UserTab.Tabelle.Rows(0), Me.Controls)

            UserTab.Speichern(Me.Name, Nothing)

            If ObjID = vbNullString Then
                ' After the first insert, the first column of row 0 is read as the new ID and the
                ' record is locked. From then on the form behaves as an existing record, and
                ' closing releases that lock.
                ObjID = UserTab.Tabelle.Rows(0)(0).ToString
                Resp = DatabaseMaintenance.AcquireRecordLock(vbe_AMP, vbeTabT, CInt(ObjID), txtRow, intMin, True)

            End If
            ButtonBar.HasChanged = False
            bolTrue = True
        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
            ' A failed save reports the error and sets bolTrue to False, so Schliessen keeps the
            ' form open.
            bolTrue = False
        End Try

    End Sub

    Private Sub btnDokumente_Click(sender As Object, e As EventArgs) Handles DocumentsButton.Click
        ' Documents attach to a saved ID. An unsaved record must be saved first, and the handler
        ' stops if the user declines or the save fails.
        If ObjID = vbNullString Then
            Dim answer = MsgBox(vbe_SaveBeforeDoku, MsgBoxStyle.YesNo, vbeMSGT)
            If answer = MsgBoxResult.Yes Then
                Speichern()
            Else
                Exit Sub
            End If

            If Not bolTrue Then
                Exit Sub

            End If

        End If

        Dim Titel As String = TestNameBox.Text
        Dim DokuForm As New frmDokuVerwaltung
        With DokuForm
            .Tabelle = vbe_AMP
            .ExtNr = ObjID
            .Aufruftext = vbe_LinksTitel & Titel & vbe_LinksEnde
            FadeEffect.BeginFadeIn(Me, False)
            ' Passing the edit level on keeps the documents form read-only when this form is
            ' read-only.
            DokuForm.PrmSt = intZähler
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With

    End Sub

    Private Sub AlteWerteSetzen()
        ' Closing here still goes through form_Closing, where CloseNachricht can cancel.
        Me.Close()
    End Sub

    Public Sub Schliessen()
        Dim FensterOberflächenTest = ButtonBar.HasChanged
        ' Saves only when something changed. Otherwise bolTrue keeps the result of the last save,
        ' which starts as True.
        If FensterOberflächenTest Then
            Speichern()
        End If
        If bolTrue = False Then
            Exit Sub
        End If
        ' DialogResult OK lets the caller know the dialog ended through Schliessen.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub RefreshForm()
        UpdateForm()
    End Sub

    Private Sub txtAMPruefBez_TextChanged(sender As Object, e As EventArgs) Handles TestNameBox.TextChanged
        Dim TeilStringVorhanden As Boolean = (TestNameBox.Text.Contains(vbeMultiplicatorText))
        ' Strips vbeMultiplicatorText from the name. Assigning Text raises this event again, and
        ' that second pass finds nothing left to strip.
        If TeilStringVorhanden Then
            Dim booNewValue As String = TestNameBox.Text.Replace(vbeMultiplicatorText, "")
            TestNameBox.Text = booNewValue
        End If
        If Not bolFormatChanged Then ButtonBar.HasChanged = True
        pruefeNamen()
        ' Enables the documents button as soon as a name is typed. For an unsaved record, the
        ' click handler then asks to save first.
        If TestNameBox.Text.Length > 0 Then DocumentsButton.Enabled = True
    End Sub

    Private Sub MarkChanged()
        If Not bolFormatChanged Then
            ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub chkmitIntervallBol_CheckedChanged(sender As Object, e As EventArgs) Handles IntervalCheckBox.CheckedChanged
        ' The interval box follows the checkbox even during loading. Only a user change marks the
        ' form as changed.
        If IntervalCheckBox.Checked Then
            IntervalBox.Enabled = True
        Else
            IntervalBox.Enabled = False
        End If
        If bolFormatChanged Then Exit Sub
        ButtonBar.HasChanged = True
    End Sub

    Private Sub txtIntervallInt_TextChanged(sender As Object, e As EventArgs) Handles IntervalBox.TextChanged
        If Not bolFormatChanged Then
            ButtonBar.HasChanged = True
        End If

    End Sub

    Private Sub txtKommentar_TextChanged(sender As Object, e As EventArgs) Handles CommentBox.TextChanged
        If Not bolFormatChanged Then
            ButtonBar.HasChanged = True
        End If
    End Sub

    Private Sub txtKurzBez_TextChanged(sender As Object, e As EventArgs) Handles NameBox.TextChanged
        ' During loading it exits before pruefeNamen. UpdateForm calls pruefeNamen itself once the
        ' controls are filled.
        If bolFormatChanged Then Exit Sub
        ButtonBar.HasChanged = True
        pruefeNamen()

    End Sub

    Private Sub form_Closing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Position and height are saved even when the close is then cancelled.
        My.Settings.frmArbeitsmittelpruefung = Me.Location
        My.Settings.frmArbeitsmittelueberpruerfungHgt = Me.Height
        My.Settings.Save()
        ' CloseNachricht returning False cancels the close and keeps the lock.
        If ButtonBar.CloseNachricht() = False Then
            e.Cancel = True
            Exit Sub
        End If

        If Not ObjID = Nothing Then
            ' Releases the lock taken in Load, after a first save or by navigation.
            DatabaseMaintenance.ClearRecordLock(vbe_AMP, vbeTabT, ObjID)
        End If
        Application.DoEvents()
    End Sub

    Private Sub chkmitIntervallBol_CheckStateChanged(sender As Object, e As EventArgs) Handles IntervalCheckBox.CheckStateChanged
        ' Both state events fire on a click. This one also clears the interval when unchecked,
        ' which raises IntervalBox.TextChanged and so marks a change outside loading.
        If IntervalCheckBox.Checked Then
            IntervalBox.Enabled = True
        Else
            IntervalBox.Enabled = False
            IntervalBox.Text = ""

        End If

    End Sub

    Private Sub LstAusfüllen()
        Try
            Dim tbl As New DBDaten(AppGlobals.FDB)

            Dim strsqlledit As String = ""
            If Not ObjID = Nothing Then
                strsqlledit = ResourceStrings.LookupString(62391)
                strsqlledit &= ResourceStrings.LookupString(62407)
                strsqlledit &= ResourceStrings.LookupString(62306)
                ' The linked-items query is put together from stored fragments around the numeric
                ' record ID.
                strsqlledit = strsqlledit & CInt(ObjID) & ResourceStrings.LookupString(61579)

                tbl.HoleDaten(strsqlledit, True, False)

                ' Only an existing record clears and refills the list. For a new record, only the
                ' column widths are set.
                NamesListView.Items.Clear()
                If tbl.AnzahlZeilen > 0 Then
                    For Each rowSub As DataRow In tbl.Tabelle.Rows
                        Dim lsiObjektname As System.Windows.Forms.ListViewItem
                        lsiObjektname = New System.Windows.Forms.ListViewItem With {
                            .Text = rowSub(ResourceStrings.LookupString(61665)).ToString
                        }
                        ' The Tag holds the item's ID, which ModifyNon converts with CInt for the
                        ' child form's navigation.
                        lsiObjektname.Tag = rowSub(ResourceStrings.LookupString(61675))
                        lsiObjektname.SubItems(0).Font = gFntStd
                        ' Each of the two date columns shows an empty string for DBNull, and a
                        ' short date string otherwise.
                        If rowSub(ResourceStrings.LookupString(15960)) Is DBNull.Value Then
                            lsiObjektname.SubItems.Add("")
                        Else
                            Dim booZahl As Date = CDate(rowSub(ResourceStrings.LookupString(15960)))
                            lsiObjektname.SubItems.Add(booZahl.ToShortDateString)
                        End If

                        If rowSub(ResourceStrings.LookupString(15951)) Is DBNull.Value Then
                            lsiObjektname.SubItems.Add("")
                        Else
                            Dim booZahl As Date = CDate(rowSub(ResourceStrings.LookupString(15951)))
                            lsiObjektname.SubItems.Add(booZahl.ToShortDateString)
                        End If

                        Me.NamesListView.Items.Add(lsiObjektname)

                    Next
                End If
            End If
            setListviewColWidth()
        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        End Try
    End Sub

    Private Sub DokuZuordnung()

        ' getDokBtnText returns the button caption at index 0 and the tooltip at index 1.
        Dim strBtnText() As String = getDokBtnText(AppGlobals.FDB, vbe_AMP, CInt(ObjID))
        Me.DocumentsButton.Text = strBtnText(0)

        Me.ToolTipHelp.SetToolTip(Me.DocumentsButton, strBtnText(1))
    End Sub

    Private Sub FrmArbeitsmittelpruefung_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub txtIntervallInt_Leave(sender As Object, e As EventArgs) Handles IntervalBox.Leave
        Dim strText As String = ""
        ' Validation is skipped while the cancel button has focus, so the user can still cancel
        ' past an invalid interval.
        If ButtonBar.btnCancel.Focused Then Exit Sub
        If Not DatabaseUpdater.CheckInput(IntervalBox.Text, strText) Then
            MsgBox(strText, MsgBoxStyle.Information, vbeMSGT)
            ' Focus returns to the box until the input passes CheckInput.
            IntervalBox.Focus()
        End If
    End Sub

    Private Sub btnDesign_Click(sender As Object, e As EventArgs) Handles DesignButton.Click
        ' Column names offered to the report designer, passed together with an empty report table.
        ' The button is shown only when SkipRegistryCheck is set.
        Dim itm As List(Of String) = New List(Of String)
        Try

            Dim tabReport As DataTable = Nothing
            Dim Dttbls As List(Of DataTable) = New List(Of DataTable)
            Dim clsRep As clsBerichteKreieren = New clsBerichteKreieren

            itm.Add(ResourceStrings.LookupString(15947))
            itm.Add(ResourceStrings.LookupString(16309))
            itm.Add(ResourceStrings.LookupString(16319))
            itm.Add(ResourceStrings.LookupString(16294))
            itm.Add(ResourceStrings.LookupString(16299))
            itm.Add(ResourceStrings.LookupString(16272))
            itm.Add(ResourceStrings.LookupString(16261))
            itm.Add(ResourceStrings.LookupString(16382))
            itm.Add(ResourceStrings.LookupString(16367))
            itm.Add("Kommentar")
            itm.Add(ResourceStrings.LookupString(16351))
            itm.Add(ResourceStrings.LookupString(16326))
            itm.Add(ResourceStrings.LookupString(16333))
            itm.Add(ResourceStrings.LookupString(16180))

            fillRepTblSpDef(tabReport)
            Dttbls.Add(tabReport)

            clsRep.DesignMitTable(Dttbls, itm, "", vbe_Verarbeitungsfehler)
        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        End Try
    End Sub

    ''' <summary>
    ''' ByRef replaces the caller's table with a new one holding three columns, rptText, rptSpaltenB
    ''' and rptSpaltenC, all of the type named by the same resource string.
    ''' </summary>
    Private Sub fillRepTblSpDef(ByRef tbl As DataTable)
        Dim col As DataColumn
        Dim Spaltenname As String

        tbl = New DataTable(vbe_Qual)
        tbl = New DataTable(vbe_Qual)

        'Spaltennamen erstellen für Tabelle
        Spaltenname = rptText
        col = tbl.Columns.Add(Spaltenname, System.Type.GetType(ResourceStrings.LookupString(16149)))
        Spaltenname = rptSpaltenB
        tbl.Columns.Add(Spaltenname, System.Type.GetType(ResourceStrings.LookupString(16149)))
        Spaltenname = rptSpaltenC
        tbl.Columns.Add(Spaltenname, System.Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    Private Sub btnBericht_Click(sender As Object, e As EventArgs) Handles ReportButton.Click
        Try
            Dim tabReport As DataTable = Nothing
            Dim strDatum As String
            Dim htParameter As Hashtable = New Hashtable

            ' When the list has items, the user's answer picks the value for this parameter. An
            ' empty list always gets vbe_Verarbeitungsfehler.
            If NamesListView.Items.Count > 0 Then
                If MsgBox(ResourceStrings.LookupString(61654), MsgBoxStyle.YesNo, ResourceStrings.LookupString(61441)) = MsgBoxResult.Yes Then
                    htParameter.Add(ResourceStrings.LookupString(16333), ResourceStrings.LookupString(23764))
                Else
                    htParameter.Add(ResourceStrings.LookupString(16333), vbe_Verarbeitungsfehler)
                End If
            Else
                htParameter.Add(ResourceStrings.LookupString(16333), vbe_Verarbeitungsfehler)
            End If
            htParameter.Add(ResourceStrings.LookupString(16180), ResourceStrings.LookupString(23764))
            htParameter.Add(ResourceStrings.LookupString(15947), "Arbeitsmittelprüfung anlegen")
            htParameter.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            htParameter.Add(ResourceStrings.LookupString(16299), TestNameBox.Text)
            htParameter.Add(ResourceStrings.LookupString(15608), TestNameBox.Text)
            htParameter.Add("Kommentar", CommentBox.Text.Replace(vbeMultiplicatorText, ResourceStrings.LookupString(15598)))
            htParameter.Add(ResourceStrings.LookupString(16272), ResourceStrings.LookupString(15596))
            If IntervalCheckBox.Checked Then
                htParameter.Add(ResourceStrings.LookupString(16261), ResourceStrings.LookupString(15575))
            Else
                htParameter.Add(ResourceStrings.LookupString(16261), ResourceStrings.LookupString(15596))
            End If
            Dim strIntervall As String = ""
            ' The interval gets its resource suffix only when it is non-empty. Otherwise the
            ' parameter is an empty string.
            If Not String.Equals(IntervalBox.Text, "") Then
                If IntervalBox.Text.Length > 0 Then strIntervall = IntervalBox.Text & ResourceStrings.LookupString(15572)
            End If
            htParameter.Add(ResourceStrings.LookupString(15580), strIntervall)
            htParameter.Add(ResourceStrings.LookupString(16367), vbe_Verarbeitungsfehler)
            htParameter.Add(ResourceStrings.LookupString(16351), vbe_Verarbeitungsfehler)
            htParameter.Add(ResourceStrings.LookupString(15565), "")
            htParameter.Add(ResourceStrings.LookupString(16326), "Bezeichnung")
            strDatum = Now.Date.ToShortDateString
            htParameter.Add(ResourceStrings.LookupString(16319), strDatum)

            fillRepTblSpDef(tabReport)
            ' Each list item becomes a report row. SubItems(2) goes to rptSpaltenB and SubItems(1)
            ' to rptSpaltenC, the reverse of their order in the list.
            For Each lvItem As ListViewItem In NamesListView.Items
                Dim rowReport As DataRow = tabReport.NewRow
                rowReport(rptText) = lvItem.Text
                rowReport(rptSpaltenB) = lvItem.SubItems(2).Text
                rowReport(rptSpaltenC) = lvItem.SubItems(1).Text
                tabReport.Rows.Add(rowReport)
            Next

            Dim clsRep As clsBerichteKreieren = New clsBerichteKreieren
            Dim dsReport As DataSet = New DataSet
            dsReport.Tables.Add(tabReport)

            clsRep.SchreibeBericht(dsReport, ResourceStrings.LookupString(15380), htParameter, True, True, False, "", "", False, Nothing, "", vbe_Verarbeitungsfehler, False)
        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        End Try
    End Sub

    Private Sub JvCboNavII1_indexChanged()
        Try
            Dim bolAbbruch As Boolean = False
            ' Pending changes are offered for saving only while the OK button is enabled. If the
            ' user answers No, the changes are discarded and the switch goes on.
            If ButtonBar.HasChanged Then
                If ButtonBar.btnOK.Enabled Then
                    Dim Answer As MsgBoxResult = MsgBox(vbeMSGCo, MsgBoxStyle.YesNo, vbeMsgLoa)
                    If Answer = MsgBoxResult.Yes Then
                        Speichern()
                        If Not bolTrue Then
                            ' HasChanged is cleared while the selection is put back, because the
                            ' reset raises this handler again. That second call finds the old ID
                            ' selected and exits at the equality check below. The flag is then
                            ' restored so the unsaved edits stay marked.
                            ButtonBar.HasChanged = False
                            JvCboNavII1.NavComboBox.SelectedIndex = intZeile
                            ButtonBar.HasChanged = True
                            Exit Sub
                        End If

                        ' After a save, the combo entry takes the possibly renamed test name.
                        JvCboNavII1.UpdateItem(Integer.Parse(ObjID), TestNameBox.Text)
                    End If
                End If
            End If

            Dim OldObjId As Integer = CInt(ObjID)
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            ' Reselecting the current record, including the reset above, does nothing.
            If OldObjId = CInt(ObjID) Then Exit Sub
            If Not DatabaseMaintenance.HasExistingLock(vbeMSGTB, vbeTabT, ObjID) Then
                MsgBox(txt.frmNoRecordD, MsgBoxStyle.Information, vbeMSGT)
                bolAbbruch = True
            End If
            If Not bolAbbruch Then
                Resp = DatabaseMaintenance.AcquireRecordLock(vbe_AMP, vbeTabT, CInt(ObjID), txtRow, intMin, True)
                If Resp = DatabaseMaintenance.LockResult.vbe_none Then bolAbbruch = True
            End If
            ' A missing record or a refused lock puts back both ObjID and the combo selection.
            If bolAbbruch Then
                ObjID = OldObjId.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = intZeile
                Exit Sub
            End If
            ' The edit level for the new record follows its lock: 1 for read-only, otherwise the
            ' user's access level.
            If Resp = DatabaseMaintenance.LockResult.vbe_ReadOnly Then
                intZähler = 1
            Else
                intZähler = intMin
            End If
            ' The old lock is released only after the new one is held. UpdateForm then reloads the
            ' form and stores the new combo position.
            DatabaseMaintenance.ClearRecordLock(vbeMSGT1, vbeTabT, OldObjId.ToString)

            UpdateForm()

        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        End Try
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub frmArbeitsmittelpruefung_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        TestNameBox.Focus()
        ' Divides the comment box height by the UI scale, for example 150 becomes 100 at scale
        ' 1.5.
        CommentBox.Height = CInt(CommentBox.Height / DatabaseUpdater.UiScale)
    End Sub

    Private Sub lvNamen_DoubleClick(sender As Object, e As EventArgs) Handles NamesListView.DoubleClick
        ModifyNon()
    End Sub

    Private Sub lvNamen_KeyDown(sender As Object, e As KeyEventArgs) Handles NamesListView.KeyDown
        ' Enter opens the selected item only when there is a selection.
        If NamesListView.SelectedItems.Count > 0 Then
            If e.KeyCode = Keys.Enter Then
                ModifyNon()
            End If
        End If
    End Sub

    Private Sub ModifyNon()
        Try
            Dim index As Integer = NamesListView.SelectedIndices.Item(0)

            Dim xform As frmArbeitsmittel = New frmArbeitsmittel
            For Each lvItem As ListViewItem In NamesListView.Items

                ' The child form gets every listed item for its navigation and opens on the
                ' selected one.
                xform.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(lvItem.Tag), lvItem.Text))
            Next
            xform.ObjID = NamesListView.SelectedItems.Item(0).Tag.ToString
            xform.ObjAction = 0
            FadeEffect.BeginFadeIn(Me, False)

            xform.ShowDialog()
            FadeEffect.BeginFadeOut(Me)

            ' Reloads after the child form closes, since linked data may have changed, and then
            ' reselects the same list position.
            UpdateForm()
            NamesListView.Items(index).Focused = True
            NamesListView.Items(index).Selected = True
        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        End Try
    End Sub

    Private Sub cboQualifikationsStatus_Leave(sender As Object, e As EventArgs)
        If Not bolFormatChanged Then
        Else
            Exit Sub
        End If
    End Sub

    Private Sub txtPruefBez_Validating(sender As Object, e As CancelEventArgs) Handles TestNameBox.Validating
        ' Both Validating handlers pass their text box to DatabaseUpdater.ValidateField.
        DatabaseUpdater.ValidateField(TestNameBox)
    End Sub

    Private Sub txtKommentar_Validating(sender As Object, e As CancelEventArgs) Handles CommentBox.Validating
        DatabaseUpdater.ValidateField(CommentBox)
    End Sub

    Private Sub SpellCheck_ContextMenuCreated(sender As Object, e As ContextMenuEventArgs) Handles SpellCheck.ContextMenuCreated

        'Suchen original_kontextmenüeinträge (Ign/IgnAll)
        Dim removeMe As List(Of ToolStripMenuItem) = New List(Of ToolStripMenuItem)()
        ' Removal waits until after the loop, because removing items from e.Menu.Items during For
        ' Each would break the enumeration.
        For Each obj As Object In e.Menu.Items

            If obj.GetType Is GetType(ToolStripMenuItem) Then
                Dim MnuItm As ToolStripMenuItem = CType(obj, ToolStripMenuItem)

                If MnuItm.Name = ResourceStrings.LookupString(15430) Or
                   MnuItm.Name = ResourceStrings.LookupString(15437) Then
                    removeMe.Add(MnuItm)
                End If

                ' Removing before adding keeps exactly one Kontext_Click handler when the same
                ' menu item is seen again.
                RemoveHandler MnuItm.Click, AddressOf Kontext_Click
                AddHandler MnuItm.Click, AddressOf Kontext_Click

            End If

        Next

        'Kontextmenü Einträge aus Liste entfernen
        For Each ttl In removeMe
            e.Menu.Items.Remove(ttl)
        Next

    End Sub

    Private Sub Kontext_Click(sender As Object, e As EventArgs)

        Dim clickedItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' Whichever of this handler and the ItemClicked handler runs first sets the flag the other
        ' checks. This one applies the action to CommentBox and, on success, sets
        ' bolInhaltVerändert so the other skips. It then resets its own flag.
        If ContextMenuChange = False Then

            If KontextmenüBehandlung(CommentBox, clickedItem.Text) = True Then
                bolInhaltVerändert = True
            End If

        End If

        ContextMenuChange = False
    End Sub

    Private Sub txtKommentarText_ContextMenuOpening(sender As Object, e As ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        If Not bolInhaltVerändert Then
            ' Finds the control the menu was opened on by name and applies the clicked action to
            ' it. It then sets ContextMenuChange so Kontext_Click skips the same click.
            Dim myName As String = CType(sender, ContextMenuStrip).SourceControl.Name

            Dim Übergabe() As Control = Me.Controls.Find(myName, True)
            Dim TextContext As TextBox = CType(Übergabe(0), TextBox)
            KontextmenüBehandlung(TextContext, e.ClickedItem.Text)

            ContextMenuChange = True
        End If
        bolInhaltVerändert = False
    End Sub

    Private Sub lvNamen_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles NamesListView.DrawColumnHeader

        ' Headers are filled with dgvCol1 and their text is drawn on top. Items use default
        ' drawing.
        Using brush As New SolidBrush(dgvCol1)
            e.Graphics.FillRectangle(brush, e.Bounds)
        End Using
        e.DrawText()
    End Sub

    Private Sub lvNamen_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles NamesListView.DrawItem
        e.DrawDefault = True
    End Sub

    Private Sub setListviewColWidth()
        Try
            Dim clNr As ColumnHeader
            Dim clDat As ColumnHeader

            clNr = Me.NamesListView.Columns(0)
            ' Widths take 100, 50 and 49 two-hundredths of the client width, so 400 pixels gives
            ' 200, 100 and 98. The resize handler below recomputes them.
            clNr.Width = Me.NamesListView.ClientSize.Width / 200 * 100

            clDat = Me.NamesListView.Columns(1)
            clDat.Width = Me.NamesListView.ClientSize.Width / 200 * 50

            Me.NamesListView.Columns(2).Width = Me.NamesListView.ClientSize.Width / 200 * 49
        Catch Exception As Exception
            jvErr(Exception, True, "", "", False, vbe_Verarbeitungsfehler)
        End Try
    End Sub

    Private Sub frmArbeitsmittelpruefung_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        setListviewColWidth()
    End Sub

    Private Sub btnDokumente_DragEnter(sender As Object, e As DragEventArgs) _
        Handles DocumentsButton.DragEnter

        ' A read-only form returns without setting an effect, so the drop is refused.
        If intZähler < 2 Then Exit Sub

        If ObjID = Nothing Then
            ' An unsaved record must be saved before files can be attached. A declined or failed
            ' save refuses the drop.
            Dim answer = MsgBox(ResourceStrings.LookupString(61535), MsgBoxStyle.YesNo, txtSave_Dtc)
            If answer = MsgBoxResult.Yes Then
                Speichern()
                If Not bolTrue Then Exit Sub
            Else
                Exit Sub
            End If
        End If

        ' Only file drops are accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If

    End Sub

    Private Sub btnDokumente_DragDrop(sender As Object, e As DragEventArgs) Handles DocumentsButton.DragDrop
        Dim strFiles() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        'Datei(en) vorhanden?
        If strFiles.Length > 0 Then

            ' Each non-empty path goes to OpenDocumentForm with this record's table and ID. The
            ' button caption and tooltip are refreshed after each file.
            For Each strFullPath In strFiles

                'Pfad auf Länge > 0 testen
                If strFullPath.Length > 0 Then

                    'Dokument in die Doku-Tabelle kopieren
                    DocumentTools.OpenDocumentForm(strFullPath, vbe_AMP, ObjID)

                    'Buttontext
                    DokuZuordnung()
                End If

            Next

        End If

    End Sub
End Class
