' Edit form for one hazardous-substance record: it validates the name, writes the form's controls
' into the record row, and keeps a lock on the open record in the database. SaveRecord is the only
' path that writes. It sets _changesConfirmed, and closing, opening documents and switching
' records all read that flag to decide whether to go on. Text and selection handlers set
' ActionButtons.HasChanged only while _isLoading is False. The nine picture toggles work only when
' _dropCount is 2, the value that navigation derives from the lock result. Switching records takes
' a lock on the new record before releasing the old one, and the closing handler releases the lock
' when the form closes.
Partial Public Class frmGefahrstoff
    Inherits frmParGrand


    ''' <summary>
    ''' Builds one line per control named pcbGHS01 to pcbGHS09 found in GroupBoxOne, in order of the
    ''' digit. A box whose Tag is "O" adds the first fixed text and any other Tag adds the second.
    ''' Boxes missing from the group are skipped.
    ''' </summary>
    Private Function GetSelectedPictureList() As String
        Dim myHG As String = ""
        Dim setHg As Boolean
        Try
            setHg = False
            ' The outer loop fixes the order of the lines by the digit in the name, not by the
            ' order of the controls in the collection.
            For y = 1 To 9
                For Each ctl As Control In GroupBoxOne.Controls
                    If TypeOf ctl Is PictureBox Then
                        If ctl.Name.ToString = "pcbGHS0" & y Then
                            If ctl.Tag.ToString = "O" Then
                                myHG += "H------P-------" & vbCrLf
                            Else
                                myHG += "X---------" & vbCrLf
                                setHg = True
                            End If
                        End If
                    End If
                Next
            Next
            ' If every matching box is tagged "O", or none is found, the result is an empty
            ' string. For example, boxes 1 and 2 tagged "O" and box 3 tagged "N" give three lines,
            ' and the last CrLf is cut off.
            If setHg = False Then
                myHG = ""
            Else
                ' Removes the trailing two-character vbCrLf so the text does not end with an empty
                ' line.
                myHG = myHG.Substring(0, (myHG.Length - 2))
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "O")
            ' After a logged error the caller gets an empty list instead of a partial one.
            myHG = ""
        End Try
        Return myHG
    End Function

    ''' <summary>
    ''' Marks the code box in the mandatory-field colour while it is empty, and shows its text in
    ''' the title label with 40 as the length argument.
    ''' </summary>
    Private Sub UpdateTitle()
        If CodeTextBox.Text = "" Then
            CodeTextBox.BackColor = lorreVel.modShared.colMndFld
        Else
            CodeTextBox.BackColor = Color.White
        End If
        JvLblTtl1.setText(CodeTextBox.Text, 40)
    End Sub

    ''' <summary>
    ''' Each early exit and the Catch leave _changesConfirmed False. Callers read that flag to tell
    ''' whether the save went through, so any new exit path must set it as well.
    ''' </summary>
    Private Sub SaveRecord()
        Dim myRow As DataRow
        Try
            If lorreVel.modShared.NamemitSonderzeichen(CodeTextBox, False, True) Then
                _changesConfirmed = False
                Exit Sub
            ElseIf Trim(CodeTextBox.Text) = Nothing Then
                MsgBox("Es darf kein gültiger Name eingegeben werden", MsgBoxStyle.Information, "Gefahrstoff angelegen")
                _changesConfirmed = False
                CodeTextBox.Focus()
                Exit Sub
            End If
            ' An empty ObjID means the form holds a new record. The name is checked against
            ' existing strGefahrstoff values before a row is created.
            If ObjID = Nothing Then
                If Not DocumentTools.ConfirmExistingRecord("tblBGStoffe", "strGefahrstoff", CodeTextBox.Text, ResourceStrings.LookupString(240830), "") Then
                    _changesConfirmed = False
                    CodeTextBox.Focus()
                    Exit Sub
                End If
                myRow = _dbData.Tabelle.NewRow
                myRow("strGefahrstoff") = CodeTextBox.Text
                _dbData.Tabelle.Rows.Add(myRow)
                ' This row is expected to be the new row at index 0, the row that the later steps
                ' write to.
                _dbData.Tabelle.Rows(0).Item("MA_ID") = DatabaseUpdater.Zustand.NEU
            End If
            ' The picture text must be in TextBoxSix before SaveControlsToRow runs, or the row
            ' would receive the previous text.
            TextBoxSix.Text = GetSelectedPictureList()
            'Die Restlichen Steuerelemente 
            DatabaseUpdater.SaveControlsToRow(_dbData.Tabelle.Rows(0), Me.Controls)

            ' The first save stores the row. For a new record the block below then reads the key
            ' from column 0 of that row.
            _dbData.Speichern(Me.Name, Nothing)
            If ObjID = Nothing Then
                If ObjID = Nothing Then
                    ObjID = _dbData.Tabelle.Rows(0).Item(0).ToString
                    ' Locks the newly created record, then stamps state, modification time and
                    ' user, and saves a second time.
                    _accessState = DatabaseMaintenance.AcquireRecordLock("tblBGStoffe", "IDGefahrstoffe", CInt(ObjID), ResourceStrings.LookupString(241368), _minRight, True)
                    _dbData.Tabelle.Rows(0).Item("MA_ID") = DatabaseUpdater.Zustand.NEU
                    _dbData.Tabelle.Rows(0).Item("DatumModifiziert") = Now
                    _dbData.Tabelle.Rows(0).Item("Benutzer") = lorreVel.modShared.getUserName
                    _dbData.Speichern(Me.Name, Nothing)
                End If
                Dim AutoIDGefahrstoff As Integer
                AutoIDGefahrstoff = CInt(ObjID.ToString)
                ' For a new record, each name in _orgName, split on a looked-up separator, becomes
                ' one row in tblBGStoffefiles linked to the new key. A name with no separator
                ' gives one row.
                If Not String.Equals(_orgName, "") Then
                    Dim frmProjektDokumenteDBDaten As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' Zuerst Daten holen
                    frmProjektDokumenteDBDaten.HoleDaten("tblBGStoffefiles", True, False)
                    Dim myArray() As String
                    Dim anzahlElemente As Integer
                    'Splitten des Arrays
                    myArray = Split(_orgName, ResourceStrings.LookupString(22790))
                    ' Split returns at least one element, so the loop runs at least once. An upper
                    ' bound of Count - 1 covers every element.
                    anzahlElemente = myArray.Count - 1
                    For i As Integer = 0 To anzahlElemente
                        'Daten werden an die letzte Zeile angefügt
                        myRow = frmProjektDokumenteDBDaten.Tabelle.NewRow
                        myRow("FileIDName") = DBNull.Value
                        myRow("FileIDName") = myArray(i)
                        myRow("IDGefahrstoffe") = AutoIDGefahrstoff
                        myRow("TypDatei") = 0
                        myRow("Text") = "R"
                        myRow("Dateibeschreibung") = 0
                        myRow("Copyright") = "R"
                        myRow("Zusatz") = "R"
                        frmProjektDokumenteDBDaten.Tabelle.Rows.Add(myRow)
                    Next i
                    frmProjektDokumenteDBDaten.Speichern("", Nothing)
                End If
            End If
            ' File sync and the reset of HasChanged come after every database write, so a failure
            ' before this point leaves the form marked as changed.
            DatabaseUpdater.SyncDocumentFiles(DatabaseUpdater.UseCustomDataPath)
            Me.ActionButtons.HasChanged = False
            _changesConfirmed = True
        Catch ex As Exception
            _changesConfirmed = False
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "O")
        End Try
    End Sub

    ''' <summary>
    ''' On closing, saves the window position first. The close is cancelled when
    ''' ActionButtons.CloseNachricht is False, and the lock on the current record is released only
    ''' if the close goes ahead.
    ''' </summary>
    Private Sub SaveFormLocation(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        My.Settings.frmGefahrstoff = Me.Location
        My.Settings.Save()
        If Me.ActionButtons.CloseNachricht = False Then e.Cancel = True
        If Not e.Cancel AndAlso Not ObjID = Nothing Then
            DatabaseMaintenance.ClearRecordLock("tblBGStoffe", "IDGefahrstoffe", ObjID)
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Saves only when something changed. The form closes with OK only if _changesConfirmed is
    ''' True, so with no changes the result depends on the value left by the last save or
    ''' navigation.
    ''' </summary>
    Public Sub Schliessen()
        If Me.ActionButtons.HasChanged Then
            Call SaveRecord()
        End If
        If _changesConfirmed = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closing this way still raises FormClosing, so the position save and lock release above take
    ''' place.
    ''' </summary>
    Private Sub CloseForm()
        Me.Close()
    End Sub


    ''' <summary>
    ''' The title box also refreshes the colour and the title label. The _isLoading guard keeps
    ''' values filled in by code from marking the form as changed.
    ''' </summary>
    Private Sub OnTitleChanged(sender As Object, e As EventArgs) Handles CodeTextBox.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
            Call UpdateTitle()
        End If
    End Sub

    ''' <summary>
    ''' The handlers that follow differ only in their field. Each marks the form as changed after a
    ''' user edit, never during loading.
    ''' </summary>
    Private Sub OnNameEdited(sender As Object, e As EventArgs) Handles NameField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnCodeEdited(sender As Object, e As EventArgs) Handles CodeField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnHazardEdited(sender As Object, e As EventArgs) Handles HazardField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnSignalEdited(sender As Object, e As EventArgs) Handles SignalField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnNoteEdited(sender As Object, e As EventArgs) Handles NoteField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnSupplierEdited(sender As Object, e As EventArgs) Handles SupplierField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnUnitEdited(sender As Object, e As EventArgs) Handles UnitField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnDensityEdited(sender As Object, e As EventArgs) Handles DensityField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnStorageEdited(sender As Object, e As EventArgs) Handles StorageField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnClassEdited(sender As Object, e As EventArgs) Handles ClassField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnLabelEdited(sender As Object, e As EventArgs) Handles LabelField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnQuantityEdited(sender As Object, e As EventArgs) Handles QuantityField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnDateEdited(sender As Object, e As EventArgs) Handles DateField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnRemarkEdited(sender As Object, e As EventArgs) Handles RemarkField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnSourceEdited(sender As Object, e As EventArgs) Handles SourceField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnContactEdited(sender As Object, e As EventArgs) Handles ContactField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnPhoneEdited(sender As Object, e As EventArgs) Handles PhoneField.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Each picture toggle swaps its image and flips Tag between "N" and "O" only when _dropCount
    ''' is 2. GetSelectedPictureList reads those Tag values when the record is saved.
    ''' </summary>
    Private Sub ToggleFlameIcon(sender As Object, e As EventArgs) Handles PictureBoxOne.Click
        If _dropCount = 2 Then
            If PictureBoxOne.Tag.ToString = "N" Then
                PictureBoxOne.Image = My.Resources.vst
                PictureBoxOne.Tag = "O"
            Else
                PictureBoxOne.Image = My.Resources.vss
                PictureBoxOne.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleExplosiveIcon(sender As Object, e As EventArgs) Handles PictureBoxThree.Click
        If _dropCount = 2 Then
            If PictureBoxThree.Tag.ToString = "N" Then
                PictureBoxThree.Image = My.Resources.vsv
                PictureBoxThree.Tag = "O"
            Else
                PictureBoxThree.Image = My.Resources.vsu
                PictureBoxThree.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleToxicIcon(sender As Object, e As EventArgs) Handles PictureBoxFive.Click
        If _dropCount = 2 Then
            If PictureBoxFive.Tag.ToString = "N" Then
                PictureBoxFive.Image = My.Resources.vsx
                PictureBoxFive.Tag = "O"
            Else
                PictureBoxFive.Image = My.Resources.vsw
                PictureBoxFive.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleCorrosiveIcon(sender As Object, e As EventArgs) Handles PictureBoxSeven.Click
        If _dropCount = 2 Then
            If PictureBoxSeven.Tag.ToString = "N" Then
                PictureBoxSeven.Image = My.Resources.vsz
                PictureBoxSeven.Tag = "O"
            Else
                PictureBoxSeven.Image = My.Resources.vsy
                PictureBoxSeven.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleIrritantIcon(sender As Object, e As EventArgs) Handles PictureBoxNine.Click
        If _dropCount = 2 Then
            If PictureBoxNine.Tag.ToString = "N" Then
                PictureBoxNine.Image = My.Resources.vtb
                PictureBoxNine.Tag = "O"
            Else
                PictureBoxNine.Image = My.Resources.vta
                PictureBoxNine.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleEnvironmentIcon(sender As Object, e As EventArgs) Handles PictureBoxEight.Click
        If _dropCount = 2 Then
            If PictureBoxEight.Tag.ToString = "N" Then
                PictureBoxEight.Image = My.Resources.vtd
                PictureBoxEight.Tag = "O"
            Else
                PictureBoxEight.Image = My.Resources.vtc
                PictureBoxEight.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleOxidizerIcon(sender As Object, e As EventArgs) Handles PictureBoxSix.Click
        If _dropCount = 2 Then
            If PictureBoxSix.Tag.ToString = "N" Then
                PictureBoxSix.Image = My.Resources.vtf
                PictureBoxSix.Tag = "O"
            Else
                PictureBoxSix.Image = My.Resources.vte
                PictureBoxSix.Tag = "N"
            End If
        End If
    End Sub

    Private Sub ToggleHealthIcon(sender As Object, e As EventArgs) Handles PictureBoxFour.Click
        If _dropCount = 2 Then
            If PictureBoxFour.Tag.ToString = "N" Then
                PictureBoxFour.Image = My.Resources.vth
                PictureBoxFour.Tag = "O"
            Else
                PictureBoxFour.Image = My.Resources.vtg
                PictureBoxFour.Tag = "N"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same toggle for the ninth picture box. OnModeChanged handles the same Click and marks the
    ''' form as changed under the same _dropCount condition.
    ''' </summary>
    Private Sub ToggleGasIcon(sender As Object, e As EventArgs) Handles PictureBoxTwo.Click
        If _dropCount = 2 Then
            If PictureBoxTwo.Tag.ToString = "N" Then
                PictureBoxTwo.Image = My.Resources.vtj
                PictureBoxTwo.Tag = "O"
            Else
                PictureBoxTwo.Image = My.Resources.vti
                PictureBoxTwo.Tag = "N"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Kept apart from the toggles so one handler sets the change flag for all nine boxes. The
    ''' condition matches the toggles, so a click that does nothing does not mark the form as
    ''' changed.
    ''' </summary>
    Private Sub OnModeChanged(sender As Object, e As EventArgs) Handles PictureBoxOne.Click, PictureBoxTwo.Click, PictureBoxThree.Click, PictureBoxFour.Click, PictureBoxFive.Click, PictureBoxSix.Click, PictureBoxSeven.Click, PictureBoxEight.Click, PictureBoxNine.Click
        If _dropCount = 2 Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by three info buttons, and shows only a fixed message.
    ''' </summary>
    Private Sub ShowInfo(sender As Object, e As EventArgs) Handles InfoButtonOne.Click, InfoButtonTwo.Click, InfoButtonThree.Click
        MsgBox("Die GHS Gefahrensymbole sind in Preview noch nicht eingebaut !", MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
    End Sub

    ''' <summary>
    ''' Documents need a stored record. A new or changed record must be saved first; answering No,
    ''' or a failed save, stops here.
    ''' </summary>
    Private Sub OpenDocuments(sender As Object, e As EventArgs) Handles DocumentsButton.Click
        If ObjID Is Nothing Or Me.ActionButtons.HasChanged Then
            If MsgBox("Daten speichern?", MsgBoxStyle.YesNo, "Daten übernehmen?") = MsgBoxResult.No Then Exit Sub
            Call SaveRecord()
            If _changesConfirmed = False Then Exit Sub
        End If
        'Übernahme der Daten in den Dokumentenbereich
        Dim Objekt As String = DatabaseMaintenance.GetCaption(CInt(ObjID))

        Dim Dokumente As New frmDokuVerwaltung
        With Dokumente
            .Tabelle = ResourceStrings.LookupString(80335)
            .ExtNr = ObjID

            ' Passes the current _dropCount on to the document dialog.
            Dokumente.PrmSt = _dropCount
            .Aufruftext = "Dokumente zu: " & Objekt & " anhängen"
            ' Fades this form in before the modal dialog opens. Afterwards it reloads the form
            ' data and button texts, because the dialog may have changed the attached documents.
            FadeEffect.BeginFadeIn(Me, False)

            .ShowDialog()
            Me.UpdateForm()
            FadeEffect.BeginFadeOut(Me)
            LoadButtonTexts()
        End With
    End Sub

    ''' <summary>
    ''' Selection changes in the category combo box mark the form as changed in the same way as text
    ''' edits.
    ''' </summary>
    Private Sub OnChecked(sender As Object, e As EventArgs) Handles CategoryComboBox.SelectedIndexChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub OnUnchecked(sender As Object, e As EventArgs) Handles ExtraTextBox.TextChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' This one reacts to a TextAlignChanged event of RemarkField, not to its text.
    ''' </summary>
    Private Sub OnSelectionChanged(sender As Object, e As EventArgs) Handles RemarkField.TextAlignChanged
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached as a handler.
    ''' </summary>
    Private Sub FocusTitle(sender As Object, e As EventArgs)
        CodeTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Runs when the navigation combo selects another record. It may save the current record first,
    ''' then locks the new one, sets the edit level, releases the old lock and reloads the form.
    ''' </summary>
    Private Sub OnNavigationIndexChanged()
        Dim BehalteAlteAuswahl As Boolean
        Dim myGefObjID As Integer
        Try
            BehalteAlteAuswahl = False
            ' Bevor es gewechslt wird muss es abprüfen ob der Inhalt gespeichert werden soll.
            If Me.ActionButtons.HasChanged Then
                ' The save prompt appears only while OK is enabled. Otherwise unsaved edits are
                ' dropped when the record changes.
                If Me.ActionButtons.btnOK.Enabled Then
                    If MsgBox("Möchten Sie die neuen Daten übernehmen ?", MsgBoxStyle.YesNo, "Daten übernehmen?") = MsgBoxResult.Yes Then
                        Call SaveRecord()
                        If _changesConfirmed = False Then
                            ' The handler is detached while the old index is restored, so that
                            ' setting SelectedIndex does not run this method again.
                            ' _changesConfirmed is then reset to True.
                            RemoveHandler JvCboNavII1.indexChanged, AddressOf OnNavigationIndexChanged
                            Me.JvCboNavII1.NavComboBox.SelectedIndex = _previousIndex
                            AddHandler JvCboNavII1.indexChanged, AddressOf OnNavigationIndexChanged
                            _changesConfirmed = True
                            Exit Sub
                        Else
                            ' After a successful save the navigation entry shows the possibly
                            ' renamed code.
                            JvCboNavII1.UpdateItem(Integer.Parse(ObjID), CodeTextBox.Text)
                        End If
                    End If
                End If
            End If
            myGefObjID = CInt(ObjID)
            ObjID = CType(Me.JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            ' Choosing the record that is already open changes nothing, so no lock is taken or
            ' released.
            If myGefObjID = CInt(ObjID) Then Exit Sub
            'Der werte wird vom ObjektTyp auf gültigkeit geprüft
            If Not DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80335), "IDGefahrstoffe", ObjID) Then
                MsgBox("Ungültiger Datensatz", vbInformation, ResourceStrings.LookupString(29299))
                BehalteAlteAuswahl = True
            End If
            ' The lock on the new record is requested before the old one is released. A result of
            ' 0 means no access, and the old selection is restored.
            _accessState = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(241044), "IDGefahrstoffe", CInt(ObjID), ResourceStrings.LookupString(241368), _minRight, True)
            If _accessState = 0 Then BehalteAlteAuswahl = True
            If BehalteAlteAuswahl Then
                ' Restores the previous key along with the previous index, so the form still
                ' matches the record it shows.
                ObjID = myGefObjID.ToString
                JvCboNavII1.NavComboBox.SelectedIndex = _previousIndex
                Exit Sub
            End If
            ' A lock result of 1 sets _dropCount to 1, which turns off the picture toggles. Any
            ' other granted result uses _minRight.
            If _accessState = 1 Then
                _dropCount = 1
            Else
                _dropCount = _minRight
            End If
            ' The old record is unlocked only after the switch has succeeded, and UpdateForm then
            ' loads the new record.
            DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(241044), "IDGefahrstoffe", myGefObjID.ToString)
            UpdateForm()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "O")
        End Try
    End Sub

    ''' <summary>
    ''' These three helpers have no Handles clause. Each sets the change flag only when the form is
    ''' not loading.
    ''' </summary>
    Private Sub MarkChangedOnEdit()
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub MarkChangedOnSelect()
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

    Private Sub MarkChangedOnLeave()
        If _isLoading = False Then
            Me.ActionButtons.HasChanged = True
        End If
    End Sub

End Class
