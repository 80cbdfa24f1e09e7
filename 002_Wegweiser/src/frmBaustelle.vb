' Edits a single construction-site record from tblBaustelle, identified by ObjID, where an empty
' ObjID stands for a new, unsaved record. Load locks an existing record, sets up fonts, images and
' date pickers, and fills the site combo, then calls UpdateForm. UpdateForm loads the row into the
' controls and decides whether they are editable. While _wirdGeladen is set, programmatic control
' changes do not raise ButtonPanelControl.HasChanged, so only user edits count as unsaved.
' Speichern validates and writes the row and reports through _gespeichert; the navigation combo
' switches records by locking the new one before releasing the old, and FormClosing releases the
' lock.
Imports System.ComponentModel

Imports lorreVel
Imports c = Wegweiser.frmBaustelle.Konstanten

''' <summary>
''' Form state is shared through ObjID, _daten, _wirdGeladen and _bearbeitungsRecht, which every
''' handler below reads.
''' </summary>
Public Class frmBaustelle
    ''' <summary>
    ''' String form of the record ID; it is converted with CInt wherever it reaches SQL or lock
    ''' calls, and left Nothing until Speichern assigns it for a new record.
    ''' </summary>
    Public ObjID As String = Nothing
    Public ObjAction As Integer
    ''' <summary>
    ''' Upper bound for _accessLevel, applied in Load; 2 allows editing, anything lower ends up
    ''' read-only.
    ''' </summary>
    Public OERecht As Integer = 2
    ''' <summary>
    ''' Outcome of the last Speichern call, which callers read right after calling it; it starts
    ''' True so Schliessen can close a form that was never edited.
    ''' </summary>
    Private _gespeichert As Boolean = True
    ''' <summary>
    ''' Horizontal offset handed to sbBckCol in OnPaint, scaled with the UI, e.g. UiScale 1.5 gives
    ''' 75.
    ''' </summary>
    Private _bckColOffset As Int16 = CShort(50.0F * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' A third of the form width, computed once when the form object is created, so later resizes
    ''' do not change it.
    ''' </summary>
    Private _bckColBreite As Int16 = CShort(Me.Width / 3)
    ''' <summary>
    ''' Holds the tblBaustelle data being edited; Rows(0) is the edited row for both new and
    ''' existing records.
    ''' </summary>
    Private _daten As DBDaten
    ''' <summary>
    ''' Access right from CheckAccessAndClose, capped by OERecht; it becomes _bearbeitungsRecht
    ''' again after a navigation switch with an OK lock.
    ''' </summary>
    Public _accessLevel As Integer = 2
    ''' <summary>
    ''' Index of the current record in the navigation combo, used to jump back when a switch is
    ''' refused.
    ''' </summary>
    Private _navIndex As Integer
    ''' <summary>
    ''' Effective edit right: 1 disables the controls and refuses file drops, 2 allows editing; it
    ''' is also passed to the documents dialog.
    ''' </summary>
    Private _bearbeitungsRecht As Integer = 2
    ''' <summary>
    ''' Result of the last AcquireRecordLock call for this record.
    ''' </summary>
    Private _sperrStatus As DatabaseMaintenance.LockResult = DatabaseMaintenance.LockResult.OK

    ''' <summary>
    ''' Raised while code fills controls so that their change events do not mark the form as
    ''' modified.
    ''' </summary>
    Private _wirdGeladen As Boolean = False

    ''' <summary>
    ''' Prepares the form in a fixed order: rights and lock first, so a refused lock closes before
    ''' any setup, then layout, handlers and data, with UpdateForm last.
    ''' </summary>
    Private Sub frmBaustelle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Raised before any control is touched, because setting fonts and filling the combo
            ' can raise change events.
            _wirdGeladen = True
            Me.Font = modShared.gFntStd
            OwnerNameLabel.Font = modShared.gFntStdBld
            OwnerLabel.Font = modShared.gFntStdBld
            DetailLabel.Font = modShared.gFntStdBld
            TermLabel.Font = modShared.gFntStdBld
            StartDatePicker.Font = modShared.gFntStd
            EndDatePicker.Font = modShared.gFntStd

            ' Example: CheckAccessAndClose returns 2 and OERecht is 1, so _accessLevel becomes 1
            ' and the form opens read-only.
            _accessLevel = AppGlobals.CheckAccessAndClose(Controls, Me, ObjID)
            If OERecht < _accessLevel Then _accessLevel = OERecht

            If ObjID <> Nothing Then
                ' Only existing records are checked; if the check fails the user is told the
                ' object is unavailable and the form closes before anything else is set up.
                If Not DatabaseMaintenance.HasExistingLock("tblBaustelle", c.vbSpl.TblBaustelle, ObjID) Then
                    MsgBox("Das Objekt steht nicht zur verfügung!", MsgBoxStyle.Information, "Objektanzeige")
                    Me.Close()
                    Exit Sub
                End If
                ' CANCLE closes the form, RO downgrades to read-only, and any other result leaves
                ' the edit right at its initial 2.
                _sperrStatus = DatabaseMaintenance.AcquireRecordLock("tblBaustelle", c.vbSpl.TblBaustelle, CInt(ObjID), "Baustelle", _accessLevel, True)
                Select Case _sperrStatus
                    Case DatabaseMaintenance.LockResult.CANCLE
                        Me.Close()
                        Exit Sub
                    Case DatabaseMaintenance.LockResult.RO
                        _bearbeitungsRecht = 1
                End Select
            End If
            ' Even with an OK lock, an access level below 2 forces read-only.
            If _accessLevel < 2 Then _bearbeitungsRecht = 1

            ' Must exist before UpdateForm and ApplyMaxLengths, both of which read it.
            _daten = New DBDaten(AppGlobals.FDB)
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' Navigation combo and title label are alternatives; UpdateForm may still hide the
            ' combo when it has at most one entry.
            JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
            TitleLabel.Visible = Not DatabaseUpdater.ShowNavigation

            ' Falls back to centering on the parent when pfcCenterFrm returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck

            ' 94 percent of the scaled offsets, e.g. ScaledOffsetX 800 gives a 752 pixel wide logo
            ' thumbnail; the Int16 conversion overflows above 32767.
            Dim intPicPanW As Int16 = CShort(DatabaseUpdater.ScaledOffsetX / 100 * 94)
            Dim intPicPanH As Int16 = CShort(DatabaseUpdater.ScaledOffsetY / 100 * 94)
            Me.Icon = My.Resources.Icon_Baustelle
            ContentPanel.BackgroundImage = My.Resources.Logo.GetThumbnailImage(intPicPanW, intPicPanH, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            DocumentsButton.Image = My.Resources.DordnerMitUnterordner.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ' The resource name is stored on the image object itself; the hover handlers pass this
            ' image to btnPics.getBtnPic.
            DocumentsButton.Image.Tag = "DordnerMitUnterordner"
            MasterDataButton.Image = My.Resources.Personal_h2.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            MasterDataButton.Image.Tag = "Personal_h2"

            CameraPhotoBox.Visible = DatabaseUpdater.show4WegweiserFilm
            ToolTipHelper.SetToolTip(CameraPhotoBox, "Bild in diesen Datensatz ablegen")

            ' SchliessenClick saves and closes through Schliessen, while AlteWerteSetzen closes
            ' through FormularSchliessen without saving.
            AddHandler ButtonPanelControl.SchliessenClick, AddressOf Me.Schliessen
            AddHandler ButtonPanelControl.AlteWerteSetzen, AddressOf Me.FormularSchliessen

            ' Key presses in either date picker feed the same dirty-flag handler; the two pickers
            ' differ only in their closing handler and Davor value.
            AddHandler StartDatePicker.Tastendruck, AddressOf clsDokZtEinAbtl_TastendruckPassiert
            AddHandler StartDatePicker.DatumSchliessen, AddressOf clsDokZtEinAbtl_DatumSchliessen

            StartDatePicker.Davor = True
            StartDatePicker.jvFormat = DatabaseUpdater.GetShortDatePattern()
            ' Each picker holds a reference to the other through AnderesDatum, start to end and
            ' end to start.
            StartDatePicker.AnderesDatum = EndDatePicker

            AddHandler EndDatePicker.Tastendruck, AddressOf clsDokZtEinAbtl_TastendruckPassiert
            AddHandler EndDatePicker.DatumSchliessen, AddressOf clsDokZtEinAbtl_DatumSchliesenEnde
            EndDatePicker.Davor = False
            EndDatePicker.jvFormat = DatabaseUpdater.GetShortDatePattern()
            EndDatePicker.AnderesDatum = StartDatePicker

            ' Attached only after setup, so record switching cannot start while the form is still
            ' loading.
            AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged

            ' Enter triggers the panel's OK button and Escape its close button.
            Me.AcceptButton = ButtonPanelControl.btnOK
            Me.CancelButton = ButtonPanelControl.btnClose

            ' The combo items come from a separate connection and are added before UpdateForm sets
            ' the combo text.
            Dim dbtTbl As New DBDaten(AppGlobals.SecondaryConnection)
            dbtTbl.HoleDaten(c.vpaCmb.ProjSeldarioH2.Schema, True, False)

            For Each zr As DataRow In dbtTbl.Tabelle.Rows
                SiteComboBox.Items.Add(zr("Bezeichnung"))
            Next

            UpdateForm()

            ' Runs after UpdateForm because it needs the table schema that UpdateForm loads into
            ' _daten.
            DatabaseUpdater.ApplyMaxLengths(_daten.Tabelle, Me.Controls)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, c.vbForm)
        Finally
            ' Cleared whether loading succeeded or failed, so later user edits mark the form as
            ' modified.
            _wirdGeladen = False
        End Try
    End Sub

    ''' <summary>
    ''' Hover and leave both replace the button image with the one btnPics.getBtnPic derives from
    ''' the current image.
    ''' </summary>
    Private Sub btnMouseHover(sender As Object, e As EventArgs) Handles DocumentsButton.MouseHover, MasterDataButton.MouseHover
        Dim btnHilfe As Button
        btnHilfe = sender
        btnHilfe.Image = btnPics.getBtnPic(btnHilfe.Image, True)
    End Sub

    Private Sub btnMouseLeave(sender As Object, e As EventArgs) Handles DocumentsButton.MouseLeave, MasterDataButton.MouseLeave
        Dim btnHilfe As Button
        btnHilfe = sender
        btnHilfe.Image = btnPics.getBtnPic(btnHilfe.Image, False)
    End Sub

    ''' <summary>
    ''' Loads the current ObjID into the controls, or clears them for a new record, then refreshes
    ''' the documents button, the navigation combo and the enabled state; it is called from Load and
    ''' after each record switch.
    ''' </summary>
    Public Sub UpdateForm()
        Try

            If ObjID = Nothing Then 'Neuer Datensatz
                ' For a new record, Speichern later adds the row and then addresses it as Rows(0).
                _daten.HoleDaten("Select * from tblBaustelle Where ID = 0", True, False)
                Me.Text = "frmBaustelle"
                ' TypeBox is set after ClearControls so that the clearing does not wipe it.
                DatabaseUpdater.ClearControls(Me.Controls)
                TypeBox.Text = "x"
            Else
                ' UpdateForm also runs after Load has finished, during navigation, so the flag
                ' must be raised again here.
                _wirdGeladen = True 'Bei der Aktualisierung eines Datensatzes, darf der Haken nicht gesetzt werden.

                ' CInt makes sure only an integer reaches the SQL text; a non-numeric ObjID throws
                ' and lands in the Catch below.
                _daten.HoleDaten("Select * from tblBaustelle Where ID = " & CInt(ObjID), True, True)

                Me.Text = "frmBaustelle"

                DatabaseUpdater.LoadControlsFromRow(_daten.Tabelle.Rows(0), Me.Controls)
                ' The combo text is taken from the stored Bezeichnung, whether or not that value
                ' is among the loaded items.
                SiteComboBox.Text = Trim(_daten.Tabelle.Rows(0).Item("Bezeichnung").ToString)

                ' A null date gives an empty string from ToString, which VB treats as equal to
                ' Nothing. The picker then gets the single-space custom format that shows as
                ' blank. Speichern relies on that format to tell missing dates from set ones.
                Dim strDatumfelder As String = _daten.Tabelle.Rows(0).Item("bstBegin").ToString
                If strDatumfelder <> Nothing Then
                    StartDatePicker.Datum.Format = DateTimePickerFormat.Short
                    StartDatePicker.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    StartDatePicker.Datum.Value = CDate(strDatumfelder)
                Else
                    StartDatePicker.Datum.Format = DateTimePickerFormat.Custom
                    StartDatePicker.Datum.CustomFormat = " "
                End If

                Dim strDatumfeldeEnde As String = _daten.Tabelle.Rows(0).Item("bstEnde").ToString
                If strDatumfeldeEnde <> Nothing Then
                    EndDatePicker.Datum.Format = DateTimePickerFormat.Short
                    EndDatePicker.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    EndDatePicker.Datum.Value = CDate(strDatumfeldeEnde)
                Else
                    EndDatePicker.Datum.Format = DateTimePickerFormat.Custom
                    EndDatePicker.Datum.CustomFormat = " "
                End If
            End If
            ' Refreshes the name field colour, the title and the documents button text for the
            ' record just loaded.
            ButtonsFuerDateien()
            ButtonsBaulenHeber()
            'hier wird ein Knoten im Navigationsbaum aufgerufen Anfang
            If JvCboNavII1.jvCboNavLst.Count > 1 And ObjID <> Nothing Then
                ' Select by ID, then remember the resulting index as the rollback position for
                ' JvCboNavII1_indexChanged.
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                _navIndex = JvCboNavII1.NavComboBox.SelectedIndex
                JvCboNavII1.bolInit = True
            Else
                JvCboNavII1.Visible = False
                TitleLabel.Visible = True
            End If
            'hier wird ein Knoten im Navigationsbaum aufgerufen Ende
            ToolTipHelper.SetToolTip(JvCboNavII1.NavComboBox, CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            ' IDs listed in ReadOnlyIds are always read-only, whatever the lock or access level
            ' allowed.
            If ObjID <> Nothing Then
                If DatabaseUpdater.ReadOnlyIds.Contains(CInt(ObjID)) Then _bearbeitungsRecht = 1
            End If
            If _bearbeitungsRecht < 2 Or DatabaseUpdater.ReadOnlyIds.Contains(CInt(ObjID)) Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            Else
                AppGlobals.SetControlsEnabled(Me.Controls, True)
            End If

            ' Filling the controls above may have raised the flag, so a freshly loaded record
            ' starts unmodified.
            If ButtonPanelControl.HasChanged Then
                ButtonPanelControl.HasChanged = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, c.vbForm)
        Finally
            _wirdGeladen = False
        End Try
    End Sub

    ''' <summary>
    ''' Paints the form background through sbBckCol with the offset and width fixed at construction;
    ''' the base OnPaint is not called.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        sbBckCol(Me, e, _bckColOffset, _bckColBreite, 0, 0.0)
    End Sub

    ''' <summary>
    ''' Switches to the record picked in the navigation combo. It first offers to save unsaved
    ''' changes, then checks and locks the new record before releasing the old one. Any refusal
    ''' jumps back to _navIndex with ObjID unchanged.
    ''' </summary>
    Private Sub JvCboNavII1_indexChanged()
        Try
            Dim eTrans As DatabaseMaintenance.LockResult
            Dim bolAbbr As Boolean
            Dim intVrhgID As Integer

            bolAbbr = False

            If ButtonPanelControl.HasChanged Then 'Überprüfung, ob die Daten im Formular geändert worden sind.
                ' Answering No discards the edits and goes on with the switch.
                Dim DialogResult As MsgBoxResult = MsgBox(prZusNotSaved, MsgBoxStyle.YesNo, prDatNotSaved) 'keine Sorge, wenn nun kein Sichern erfolgt, weil keine Daten eingegeben worden sind.
                If DialogResult = MsgBoxResult.Yes Then
                    Speichern()
                    ' A failed save keeps the user on the current record with the edits still in
                    ' the controls.
                    If _gespeichert = False Then
                        ' The handler is detached so that resetting the index does not re-enter
                        ' this method.
                        RemoveHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
                        JvCboNavII1.NavComboBox.SelectedIndex = _navIndex
                        AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_indexChanged
                        _gespeichert = True
                        Exit Sub
                    End If
                    ' After a successful save the combo entry shows the possibly renamed site.
                    JvCboNavII1.UpdateItem(Integer.Parse(ObjID), SiteNameBox.Text)
                End If
            End If

            ' If the combo still points at the same ID, nothing needs reloading.
            intVrhgID = CInt(ObjID)
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            If intVrhgID = CInt(ObjID) Then Exit Sub

            If Not DatabaseMaintenance.HasExistingLock("tblBaustelle", c.vbSpl.TblBaustelle, ObjID) Then
                MsgBox("Das Objekt steht nicht zur verfügung!", MsgBoxStyle.Information, "Objektanzeige")
                bolAbbr = True
            End If
            ' Locking is attempted only when the availability check passed; CANCLE from the lock
            ' also aborts.
            If Not bolAbbr Then eTrans = DatabaseMaintenance.AcquireRecordLock("tblBaustelle", c.vbSpl.TblBaustelle, CInt(ObjID), "Baustelle", _accessLevel, True)
            If eTrans = DatabaseMaintenance.LockResult.CANCLE Then bolAbbr = True
            If bolAbbr = True Then
                ' On abort both ObjID and the combo position go back to the record still held.
                ObjID = intVrhgID.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = _navIndex
                Exit Sub
            End If
            ' Example: lock result OK with _accessLevel 2 gives edit right 2, while RO gives 1
            ' regardless of access level.
            Select Case eTrans
                Case DatabaseMaintenance.LockResult.RO
                    _bearbeitungsRecht = 1
                Case Else
                    _bearbeitungsRecht = _accessLevel
            End Select
            ' The old lock is released only after the new one is held, so an aborted switch keeps
            ' the current lock.
            DatabaseMaintenance.ClearRecordLock("tblBaustelle", c.vbSpl.TblBaustelle, intVrhgID.ToString)

            UpdateForm()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, c.vbForm)
        End Try
    End Sub

    ''' <summary>
    ''' Each date-picker handler raises the modified flag only for user input, never while
    ''' UpdateForm fills the pickers.
    ''' </summary>
    Private Sub clsDokZtEinAbtl_TastendruckPassiert()
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True 'Also Haken bei einer Aktualisierung der Daten nicht setzen.
    End Sub

    Private Sub clsDokZtEinAbtl_DatumSchliessen()
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True 'Also Haken bei einer Aktualisierung der Daten nicht setzen.
    End Sub

    Private Sub clsDokZtEinAbtl_DatumSchliesenEnde()
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True 'Also Haken bei einer Aktualisierung der Daten nicht setzen.
    End Sub

    ''' <summary>
    ''' Colours the site name field as mandatory while it is empty and mirrors the name in the title
    ''' label, with 40 passed as the length argument.
    ''' </summary>
    Private Sub ButtonsFuerDateien()
        If SiteNameBox.Text = "" Then
            SiteNameBox.BackColor = colMndFld
        Else
            SiteNameBox.BackColor = Color.White
        End If
        TitleLabel.setText(SiteNameBox.Text, 40)
    End Sub

    ''' <summary>
    ''' Validates and writes the current record. Every refusal sets _gespeichert to False and
    ''' returns, so callers must check it afterwards. On success the row is stored, a new record
    ''' gets its ID and lock, and the main form's node is renamed.
    ''' </summary>
    Public Sub Speichern()
        Dim bolZeichenBstOK As Boolean

        ' A True result from NamemitSonderzeichen aborts the save.
        bolZeichenBstOK = modShared.NamemitSonderzeichen(SiteNameBox, False, True)
        If bolZeichenBstOK = True Then
            _gespeichert = False
            Exit Sub
        End If

        ' Rejects a name that is empty or only whitespace and puts focus back on it.
        If Trim(SiteNameBox.Text) = Nothing Then
            MsgBox(prConNoName, MsgBoxStyle.Information, prInfo)
            _gespeichert = False
            SiteNameBox.Focus()
            Exit Sub
        End If

        ' Dates are compared only when both pickers hold a date, i.e. neither has the blank
        ' single-space format. Example: start 10.05 and end 01.05 is refused, while equal dates
        ' pass.
        If StartDatePicker.Datum.CustomFormat <> " " And EndDatePicker.Datum.CustomFormat <> " " Then
            If StartDatePicker.Datum.Value > EndDatePicker.Datum.Value Then
                MsgBox("Der Baustellenbeginn kann nicht vor dem Endtermin liegen!", MsgBoxStyle.Information, prInfo)
                _gespeichert = False
                EndDatePicker.Datum.Select()
                Exit Sub
            End If
        End If

        If ObjID = Nothing Then
            ' For a new record ConfirmExistingRecord decides whether saving under this name may go
            ' on; False aborts.
            If Not DocumentTools.ConfirmExistingRecord("tblBaustelle", c.vbSpl.TblBaustelle, SiteNameBox.Text, "Neue Baustelle mit diesem namen anlegen?", prDatExists) Then
                SiteNameBox.Focus()
                _gespeichert = False
                Exit Sub
            End If

            ' The new row gets the site name first; SaveControlsToRow then fills the remaining
            ' columns.
            Dim drow As DataRow = _daten.Tabelle.NewRow
            drow.Item(c.vbSpl.TblBaustelle) = SiteNameBox.Text
            _daten.Tabelle.Rows.Add(drow)
        End If

        DatabaseUpdater.SaveControlsToRow(_daten.Tabelle.Rows(0), Me.Controls)
        _daten.Speichern(Me.Name, Nothing)
        If ObjID = Nothing Then
            ' The first column of the saved row is read back as the new ID and locked, as Load
            ' does for existing records.
            ObjID = _daten.Tabelle.Rows(0).Item(0).ToString
            _sperrStatus = DatabaseMaintenance.AcquireRecordLock("tblBaustelle", c.vbSpl.TblBaustelle, CInt(ObjID), "Baustelle", _accessLevel, True)
        End If
        ' Documents are tied to ObjID, so the button is enabled once a saved record exists.
        DocumentsButton.Enabled = True
        ButtonPanelControl.HasChanged = False

        ' Keeps the main form's tree node name in line with the saved site name.
        My.Forms.frmMain.KnotennamenderBaustelleandern(CInt(ObjID), SiteNameBox.Text)
        _gespeichert = True
    End Sub

    ''' <summary>
    ''' Opens the document manager for this site as a modal dialog, offering to save unsaved edits
    ''' first; declining or a failed save cancels the opening.
    ''' </summary>
    Private Sub btnDokumente_Click(sender As System.Object, e As System.EventArgs) Handles DocumentsButton.Click
        If ObjID Is Nothing Then Exit Sub

        'Abfrage ob geänderte Werte noch nicht gespeichert worden sind
        If ButtonPanelControl.HasChanged Then
            Dim DialogResult As MsgBoxResult = MsgBox(prZusNotSaved, MsgBoxStyle.YesNo, "Objektanzeige")
            If DialogResult = MsgBoxResult.No Then Exit Sub
            Speichern()
            If _gespeichert = False Then Exit Sub
        End If
        Dim strDoku As String
        ' The status text from GetNodeStatus goes into the dialog's caption.
        strDoku = DatabaseMaintenance.GetNodeStatus(CInt(ObjID), 2)

        Dim frmHandl As New frmDokuVerwaltung
        With frmHandl
            .Tabelle = "tblBaustelle"
            .ExtNr = ObjID
            .Aufruftext = "Speicherort Baustellen, Baustelle: " & strDoku & "."

            ' The fade-in and fade-out wrap the modal dialog; PrmSt passes the edit right on, so a
            ' read-only form opens the documents read-only as well.
            FadeEffect.BeginFadeIn(Me, False)

            frmHandl.PrmSt = _bearbeitungsRecht

            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    ''' <summary>
    ''' Builds a route URL from the site address, using the same address as origin and destination.
    ''' Example: street "Main St 5", postal code 12345, city "New Town" gives
    ''' "Main+St+5,12345+New+Town".
    ''' </summary>
    Private Sub btnShowInGoogleMaps_Click(sender As System.Object, e As System.EventArgs) Handles MapsButton.Click
        Dim strURL As String = prGoogleMapsIntro
        Dim strValueAddress As String = Nothing
        strValueAddress = Replace(SiteStreetBox.Text, " ", "+") & "," & SitePostalCodeBox.Text & "+" & Replace(SiteCityBox.Text, " ", "+")
        strURL = strURL & strValueAddress & prGoogleMapsDir & strValueAddress
        OpenDoc(strURL)
    End Sub

    ''' <summary>
    ''' Besides marking the form modified, a name change refreshes the mandatory colour and the
    ''' title at once.
    ''' </summary>
    Private Sub txtBaustelle_TextChanged(sender As Object, e As EventArgs) Handles SiteNameBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
        ButtonsFuerDateien()
    End Sub

    Private Sub txtBstName_TextChanged(sender As Object, e As EventArgs) Handles SiteDetailBox.TextChanged
        ' Each field's TextChanged handler follows the same rule: user edits mark the form
        ' modified, programmatic loads do not.
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBstStrasse_TextChanged(sender As Object, e As EventArgs) Handles SiteStreetBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBstPLZ_TextChanged(sender As Object, e As EventArgs) Handles SitePostalCodeBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBstOrt_TextChanged(sender As Object, e As EventArgs) Handles SiteCityBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtFeld_TextChanged(sender As Object, e As EventArgs)
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBauherrName_TextChanged(sender As Object, e As EventArgs) Handles OwnerNameBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBauherrStrasse_TextChanged(sender As Object, e As EventArgs) Handles OwnerCityBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBauherrPLZ_TextChanged(sender As Object, e As EventArgs) Handles OwnerPostalCodeBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtBauherrOrt_TextChanged(sender As Object, e As EventArgs) Handles OwnerStreetBox.TextChanged
        If Not _wirdGeladen Then ButtonPanelControl.HasChanged = True
    End Sub

    ''' <summary>
    ''' The Validating handlers never set e.Cancel, so focus can always leave the field whatever
    ''' ValidateField finds.
    ''' </summary>
    Private Sub txtBstName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SiteDetailBox.Validating
        DatabaseUpdater.ValidateField(SiteDetailBox)
    End Sub

    Private Sub txtBstPLZ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SitePostalCodeBox.Validating
        DatabaseUpdater.ValidateField(SitePostalCodeBox)
    End Sub

    Private Sub txtBstStrasse_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SiteStreetBox.Validating
        DatabaseUpdater.ValidateField(SiteStreetBox)
    End Sub

    Private Sub txtBauherrPLZ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OwnerPostalCodeBox.Validating
        DatabaseUpdater.ValidateField(OwnerPostalCodeBox)
    End Sub

    Private Sub txtBaustelle_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SiteNameBox.Validating
        DatabaseUpdater.ValidateField(SiteNameBox)
    End Sub

    Private Sub txtBstOrt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SiteCityBox.Validating
        DatabaseUpdater.ValidateField(SiteCityBox)
    End Sub

    Private Sub txtBauherrStrasse_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OwnerCityBox.Validating
        DatabaseUpdater.ValidateField(OwnerCityBox)
    End Sub

    Private Sub txtBauherrOrt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OwnerStreetBox.Validating
        DatabaseUpdater.ValidateField(OwnerStreetBox)
    End Sub

    ''' <summary>
    ''' Both picking an item and typing in the combo count as changes.
    ''' </summary>
    Private Sub cboBauvorhaben_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SiteComboBox.SelectedIndexChanged
        If _wirdGeladen Then Exit Sub
        ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub cboBauvorhaben_TextChanged(sender As Object, e As EventArgs) Handles SiteComboBox.TextChanged
        If _wirdGeladen Then Exit Sub
        ButtonPanelControl.HasChanged = True
    End Sub

    Private Sub txtPrBauherr_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OwnerNameBox.Validating
        DatabaseUpdater.ValidateField(OwnerNameBox)
    End Sub

    ''' <summary>
    ''' Closes without saving; FormClosing still runs and releases the lock.
    ''' </summary>
    Private Sub FormularSchliessen()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves without asking when there are changes; a failed save keeps the form open. After a
    ''' save, the day appointments for sites are reloaded so the daily display reflects the change,
    ''' and the form closes with DialogResult OK.
    ''' </summary>
    Public Sub Schliessen()
        'Speichern ohne Fragen
        If ButtonPanelControl.HasChanged Then
            Speichern()
        End If
        If Not _gespeichert Then Exit Sub

        'Infos für die nötigen Termine
        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTBaustellenH, DatabaseUpdater.TagesTermine.AnzahlTBaustellenH, My.Settings.TagesSeldarioAnfang, My.Settings.TagesSeldarioEnde, My.Settings.TagesSeldarioVoraus, TerminArt.Baustelle)
        If My.Settings.Tagesanzeige Then DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the window position first, even if closing is then cancelled;
    ''' ButtonPanelControl.CloseNachricht decides whether the close goes ahead.
    ''' </summary>
    Private Sub clsPersonalDaten_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmBaustelle = Me.Location
        My.Settings.Save()
        If Not ButtonPanelControl.CloseNachricht Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If

        'Löschen des Sperreintrages aus der Tabelle tblBelegung
        If ObjID <> Nothing AndAlso Not e.Cancel Then
            Call DatabaseMaintenance.ClearRecordLock("tblBaustelle", c.vbSpl.TblBaustelle, ObjID)
        End If

        ' ReturnToSelection False suppresses the selection dialog once and is reset to True for
        ' the next close.
        If DatabaseUpdater.ReturnToSelection Then
            DatabaseUpdater.ShowSelectionDialog(Me.Name)
        Else
            DatabaseUpdater.ReturnToSelection = True
        End If

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the report designer with a one-column table and field names that largely match the
    ''' keys btnListeAnfuegen_Click fills, the fourth entry differing.
    ''' </summary>
    Private Sub bntDesign_Click(sender As Object, e As EventArgs) Handles DesignButton.Click
        Dim strFldErfssng As List(Of String) = New List(Of String)

        Try
            Dim bsliste As List(Of DataTable)
            Dim impliste As clsBerichteKreieren

            bsliste = New List(Of DataTable)
            impliste = New clsBerichteKreieren

            strFldErfssng.Add("Benutzer")
            strFldErfssng.Add("Bereich")
            strFldErfssng.Add(prDatAufn)
            strFldErfssng.Add("Bemerkung")
            strFldErfssng.Add(prConNm)
            strFldErfssng.Add(prBstBtrb)
            strFldErfssng.Add(prBstPrBrhr)
            strFldErfssng.Add(prBstOrt)
            strFldErfssng.Add(prBstStrss)
            strFldErfssng.Add(prBstPLZ)
            strFldErfssng.Add(prBstBstnf)
            strFldErfssng.Add(prBstEnd)
            strFldErfssng.Add(prBstBgsPrBrhr)
            strFldErfssng.Add(prBstBgsOrt)
            strFldErfssng.Add(prStrtDat)
            strFldErfssng.Add(prEndDat)

            Dim dtbTabel As New DataTable
            ' The ByRef call replaces the table created above with one built by
            ' clsTxtBxVrCtrDt1Tb.
            clsTxtBxVrCtrDt1Tb(dtbTabel)
            bsliste.Add(dtbTabel)
            impliste.DesignMitTable(bsliste, strFldErfssng, "", c.vbForm)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, c.vbForm)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the caller's table with a new one named after the site table and having a single
    ''' string column prDeName; both report methods share this layout.
    ''' </summary>
    Private Sub clsTxtBxVrCtrDt1Tb(ByRef dtbTabelle As DataTable)
        dtbTabelle = New DataTable(c.vbSpl.TblBaustelle)
        dtbTabelle.Columns.Add(prDeName, GetType(String))
    End Sub

    ''' <summary>
    ''' Collects the current field values under report field names and prints them with a one-row
    ''' table. Hashtable.Add throws on a duplicate key, so all key constants must be distinct; any
    ''' exception lands in the Catch.
    ''' </summary>
    Private Sub btnListeAnfuegen_Click(sender As Object, e As EventArgs) Handles MasterDataButton.Click
        Try
            Dim dolListeAnfuegen As New Hashtable()
            Dim strTest As String = ""
            dolListeAnfuegen.Add("Benutzer", DatabaseMaintenance.ReadSettingValue())
            dolListeAnfuegen.Add("Bereich", "Baustelle")
            Dim strDatumAufn As String
            ' Today's date in the current culture's short format, without time.
            strDatumAufn = Now.Date.ToShortDateString

            dolListeAnfuegen.Add(prDatAufn, strDatumAufn)
            dolListeAnfuegen.Add(c.vbSpl.jvNam, DatabaseMaintenance.ReadSettingValue())
            dolListeAnfuegen.Add(prConNm, SiteNameBox.Text)
            dolListeAnfuegen.Add(prBstBtrb, SiteComboBox.Text)
            dolListeAnfuegen.Add(prBstPrBrhr, SiteDetailBox.Text)
            dolListeAnfuegen.Add(prBstOrt, SiteStreetBox.Text)
            dolListeAnfuegen.Add(prBstStrss, SitePostalCodeBox.Text)
            dolListeAnfuegen.Add(prBstPLZ, SiteCityBox.Text)
            dolListeAnfuegen.Add(prBstBstnf, OwnerNameBox.Text)
            dolListeAnfuegen.Add(prBstEnd, OwnerCityBox.Text)
            dolListeAnfuegen.Add(prBstBgsPrBrhr, OwnerPostalCodeBox.Text)
            dolListeAnfuegen.Add(prBstBgsOrt, OwnerStreetBox.Text)
            dolListeAnfuegen.Add(prStrtDat, StartDatePicker.Datum.Text)
            dolListeAnfuegen.Add(prEndDat, EndDatePicker.Datum.Text)

            Dim dtbTabel1 As New DataTable
            clsTxtBxVrCtrDt1Tb(dtbTabel1)
            ' The single row's only cell holds the column name prDeName itself.
            Dim newrow As DataRow = dtbTabel1.NewRow()
            newrow.Item(prDeName) = prDeName
            dtbTabel1.Rows.Add(newrow)

            Dim bsliste = New clsBerichteKreieren()
            Dim Mehreretablessindbeteiligt As New DataSet

            Mehreretablessindbeteiligt.Tables.Add(dtbTabel1)

            bsliste.SchreibeBericht(Mehreretablessindbeteiligt, prDatMitVrhStnd,
                                    dolListeAnfuegen, True, True, False, "", "", False, Nothing, "", c.vbForm, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, c.vbForm)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the help PDF at the named destination for this form.
    ''' </summary>
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles FrontPhotoBox.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' Shows the help film for this form; the camera box is visible only when show4WegweiserFilm is
    ''' set.
    ''' </summary>
    Private Sub picCam_Click(sender As Object, e As EventArgs) Handles CameraPhotoBox.Click
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub frmStCode_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the same help destination as the front photo; Handled stops further key
        ' processing.
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            e.Handled = True
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Focus is set on Shown rather than Load, because a form that is not yet visible cannot take
    ''' focus.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SiteNameBox.Focus()
    End Sub

    Private Sub panUnterschriften_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DocumentsButton.DragEnter
        ' Read-only forms leave the drag effect at None, so the drop is refused.
        If _bearbeitungsRecht < 2 Then Exit Sub
        ' Documents are tied to ObjID, so a new record has to be saved before files can be
        ' attached. A save that gives the record no ID refuses the drop.
        If ObjID = Nothing Then
            Dim DialogResult As MsgBoxResult = MsgBox(prZusNotSaved, MsgBoxStyle.YesNo, prNeuerSatz)
            If DialogResult = MsgBoxResult.Yes Then
                Speichern()
            Else
                Exit Sub
            End If
            If ObjID = Nothing Then Exit Sub
        End If

        ' Only file drops are accepted; other data leaves the effect at None.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Hands each dropped non-empty path to OpenDocumentForm for this site and refreshes the
    ''' documents button after each file.
    ''' </summary>
    Private Sub panUnterschriften_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DocumentsButton.DragDrop
        Dim strSinnbestraft() As String = e.Data.GetData(DataFormats.FileDrop)

        If strSinnbestraft.Length > 0 Then
            For Each strDateiName As String In strSinnbestraft
                If strDateiName.Length > 0 Then
                    DocumentTools.OpenDocumentForm(strDateiName, "tblBaustelle", ObjID)
                    ButtonsBaulenHeber()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' getDokBtnText returns the button caption at index 0 and its tooltip at index 1 for this
    ''' site's documents.
    ''' </summary>
    Private Sub ButtonsBaulenHeber()
        Dim lpbtntext() As String = getDokBtnText(AppGlobals.FDB, "tblBaustelle", CInt(ObjID))
        DocumentsButton.Text = lpbtntext(0)
        ToolTipHelper.SetToolTip(DocumentsButton, lpbtntext(1))
    End Sub
End Class
