' Manages one employee record in this form: it handles closing, switching employees through the
' navigation combo, moving the record between the new, changed and closed states, applying a
' leaving date, and adding training and equipment entries to their grids. The methods share
' _currentState, ObjID, _dbData, _accessLevel, _accessCategory and TwoButtonsControl.HasChanged.
' The change handlers set HasChanged only while _isLoading is False. Record locks are taken with
' DatabaseMaintenance.AcquireRecordLock when moving to an employee or reinstating one, and
' released on close or when leaving the previous employee. After a state change, the code writes
' through SaveEntry or _dbData.Speichern and then calls UpdateRadioStates so the radio buttons
' match _currentState again.
Imports lorreVel
Imports lorreVel.clsJvErr
Imports System.Drawing.Printing
Imports System.DirectoryServices
Imports lorreVel.modShared
Imports combit.ListLabel26

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ' Form ja nur einmal load/refresh ausführen!

    Private Sub HandleFormClosing(ByVal e As Object, ByVal g As System.Windows.Forms.FormClosingEventArgs)

        ' The photo is disposed before its reference is cleared, which frees the image's
        ' resources; clearing the property afterwards stops the panel from painting a disposed
        ' image.
        If (Me.PhotoPanel.BackgroundImage IsNot Nothing) Then
            Dim c As Image = Me.PhotoPanel.BackgroundImage
            c.Dispose()
            Me.PhotoPanel.BackgroundImage = Nothing
        End If

        ' Both tables are disposed ahead of the close confirmation below, so this runs whether or
        ' not the close goes ahead.
        If _auxRecord.Tabelle IsNot Nothing Then
            _auxRecord.Tabelle.Dispose()
        End If
        If _dbData.Tabelle IsNot Nothing Then
            _dbData.Tabelle.Dispose()
        End If

        ' The window position is stored on every close attempt, including ones that are later
        ' cancelled.
        My.Settings.frmMitarbeiter_II = Me.Location
        My.Settings.Save()

        ' When CloseNachricht returns False, the close is cancelled and both the lock and
        ' DialogResult are left as they are.
        If Not TwoButtonsControl.CloseNachricht() Then
            g.Cancel = True
            Exit Sub
        Else
            ' The caller receives DialogResult OK only while FirstActionButton is enabled.
            If FirstActionButton.Enabled Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
            ' In VB, comparing a String with Nothing also matches an empty string, so only a saved
            ' employee with a real id releases its lock here.
            If ObjID <> Nothing Then
                DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), ObjID)
                ' When bVonGefBu is set, the name is handed back through a shared field in the
                ' form "First, Second", built from the two name boxes.
                If bVonGefBu Then
                    Gefährdungsbeurteilungen.GefGlobales.txtMaNuNeu = FirstTextBox.Text & ", " & SecondTextBox.Text
                End If
            End If
        End If

    End Sub

#Region "Unterweisungsnachweis"

    ''' <summary>
    ''' Works only on the first selected row of DetailGrid and does nothing when no row is selected;
    ''' Integer.Parse(ObjID) expects the employee to be saved already.
    ''' </summary>
    Private Sub OpenUnachweisDialog()
        If Me.DetailGrid.SelectedRows.Count > 0 Then
            Dim UNr As Integer
            Dim Row As DataGridViewRow
            Row = Me.DetailGrid.SelectedRows(0)

            ' The cell value is converted via its string form, so the cell must hold a number.
            UNr = CInt(Row.Cells(ResourceStrings.LookupString(54418)).Value.ToString)

            Dim frm As New frmMitarbeiterUNachweis
            frm.strUName = Row.Cells("UName").Value.ToString
            frm.intUNr = UNr
            frm.intPersId = Integer.Parse(Me.ObjID)
            frm.strMAName = SecondTextBox.Text & ResourceStrings.LookupString(29325) & FirstTextBox.Text

            ' The fade brackets the modal call: fade in before ShowDialog blocks, fade out after
            ' it returns.
            FadeEffect.BeginFadeIn(Me, False)
            frm.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End If
    End Sub

#End Region


#Region "Moved from Form1 (Mitarbeiter)"

    ''' <summary>
    ''' durch Verschieben der DateControls sind diese Event-Handler nicht mehr nötig...
    ''' </summary>
    Private Sub SetDefaultDate(ByVal e As Object, ByVal g As System.EventArgs)
        CType(e, DateTimePicker).Value = "01.01.1950"
    End Sub

    ''' <summary>
    ''' Compares an imported table with the personnel master data and returns True when nothing
    ''' differs or the user agrees to take over the import, and False when the user declines or an
    ''' error occurs.
    ''' </summary>
    Private Function ValidateRowChanges(ByVal e As DataTable) As Boolean

        Dim bResult As Boolean = True
        Dim bMitCount As Boolean = False
        Dim bChanged As Boolean = False
        Dim sDB As String = ""
        Dim sList As String = ""
        Dim sDB2 As String = ""
        Dim sList2 As String = ""

        Try


            Dim arPersId As Integer
            Dim Tab = New lorreVel.DBDaten(AppGlobals.FDB)
            ' Rows.Find below needs this loaded table to carry a single-column primary key, which
            ' it is searched with by the imported PersId value.
            Tab.HoleDaten("Select p.PersId, p.Name, p.Vorname, f.Name from Personalstamm P, Firmenstamm F where p.FirmaID=f.FirmaID", True, False)
            Dim rg As DataRow
            Dim nAnzahl As Integer = Tab.AnzahlZeilen


            ' Any difference in row count, up or down, adds the count message; names are still
            ' compared afterwards.
            If nAnzahl <> e.Rows.Count Then
                bMitCount = True
            End If

            ' Imported rows whose id is missing from the database are skipped, so they only affect
            ' the count check.
            For i As Integer = 0 To e.Rows.Count - 1
                arPersId = Integer.Parse(e.Rows(i)(ResourceStrings.LookupString(81017)).ToString)
                rg = Tab.Tabelle.Rows.Find(arPersId)
                If Not rg Is Nothing Then
                    'arRows vs rg vergleichen...
                    If Not e.Rows(i).Item(ResourceStrings.LookupString(12576)) Is System.DBNull.Value Then sList = e.Rows(i).Item(ResourceStrings.LookupString(12576)).ToString
                    If Not e.Rows(i).Item(ResourceStrings.LookupString(12600)) Is System.DBNull.Value Then sList2 = e.Rows(i).Item(ResourceStrings.LookupString(12600)).ToString
                    If Not rg.Item(ResourceStrings.LookupString(12576)) Is System.DBNull.Value Then sDB = rg.Item(ResourceStrings.LookupString(12576)).ToString
                    If Not rg.Item(ResourceStrings.LookupString(12600)) Is System.DBNull.Value Then sDB2 = rg.Item(ResourceStrings.LookupString(12600)).ToString

                    ' The first differing surname or first name ends the loop, because one change
                    ' is enough to trigger the question.
                    If Not String.Equals(sList, sDB) Or Not String.Equals(sList2, sDB2) Then
                        'Nachname oder Vorname wurden geändert
                        bChanged = True
                        Exit For
                    Else
                        sList = ""
                        sList2 = ""
                        sDB = ""
                        sDB2 = ""
                    End If
                End If
            Next
            Dim sMsg As String = ""
            If bMitCount Then
                ' Example: 120 employees in the database and 118 imported rows give "(intern:
                ' 120->extern: 118)".
                sMsg = "Anzahl Betriebsangehörige wurden geändert (intern: " & CType(nAnzahl, String) & "->extern: " & e.Rows.Count.ToString & ")" & vbCrLf
            End If
            If bChanged Then
                ' The blank separator line is added only when the count message is already
                ' present.
                If sMsg.Length > 1 Then sMsg &= vbCrLf
                sMsg &= "Namen und/oder Vornamen wurden geändert" & vbCrLf
            End If
            ' With no message, the user is not asked and the result stays True; any answer other
            ' than Yes gives False.
            If sMsg.Length > 0 Then
                sMsg &= vbCrLf & "Möchten Sie die Daten, die Sie durch Ihren Import erhalten haben, nun in die Datenbank übernehmen?"
                Dim RetVal As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                If RetVal <> MsgBoxResult.Yes Then
                    bResult = False
                End If
            End If

        Catch ex As Exception
            ' An exception is reported through jvErr and treated like a refusal.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            bResult = False
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Runs when the navigation selection changes. It offers to save unsaved edits, switches ObjID
    ''' to the selected item, checks and takes the lock, and either reverts to the previous employee
    ''' or releases the old lock and reloads the form.
    ''' </summary>
    Private Sub HandleNavIndexChanged()
        If _isLoading Then Exit Sub

        Try
            Dim bErr As Boolean = False
            Dim PersId As Integer

            If Not _currentState = DatabaseUpdater.Zustand.geschlossen Then
                ' The save question is asked only for an open record with pending changes at
                ' access level 2.
                If TwoButtonsControl.HasChanged And _accessLevel = 2 Then
                    'Nachfragen, ob speichern
                    Dim bC As MsgBoxResult = MsgBox("Sie haben einen Mitarbeiter geändert, aber noch nicht gespeichert. Möchten Sie Ihre Änderungen jetzt als Sicherung Ihres Bearbeitungsstandes speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton1, ResourceStrings.LookupString(15481))

                    If bC = MsgBoxResult.Yes Then
                        ' After a successful save, the combo entry is renamed to "First, Second";
                        ' DoEvents lets pending UI messages run before the refresh.
                        If Me.SaveEntry Then
                            JvCboNavII1.UpdateItem(Integer.Parse(Me.ObjID), FirstTextBox.Text & ", " & SecondTextBox.Text)
                            Application.DoEvents()
                            JvCboNavII1.Refresh()
                        Else
                            ' The handler is detached while the index is set back to _intValue3,
                            ' so restoring the selection does not re-enter this method and the
                            ' user stays on the unsaved record.
                            RemoveHandler JvCboNavII1.indexChanged, New jvCboNavII.indexChangedEventHandler(AddressOf HandleNavIndexChanged)
                            JvCboNavII1.NavComboBox.SelectedIndex = _intValue3
                            AddHandler JvCboNavII1.indexChanged, New jvCboNavII.indexChangedEventHandler(AddressOf HandleNavIndexChanged)

                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' The old id is kept so it can be restored on failure and its lock released after a
            ' successful switch.
            PersId = CType(Me.ObjID, Integer)
            Me.ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString

            ' Selecting the employee that is already shown stops here, without locking or
            ' reloading.
            If PersId = CInt(Me.ObjID) Then
                Exit Sub
            End If

            If Not DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(14053), ObjID) Then
                MsgBox("Mitarbeiterdaten konnten nicht abgerufen werden", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                bErr = True
            End If

            ' The lock is still attempted after a failed check above; an Abbruch result also
            ' counts as failure.
            _accessCategory = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), CType(Me.ObjID, Integer), "Locking_PSTAMM", _docRight, True)
            If _accessCategory = DatabaseMaintenance.LockResult.Abbruch Then
                bErr = True
            End If

            If bErr Then
                'gehe zurück zum vorherigen Mitarbeiter...
                Me.ObjID = PersId.ToString
                ' ObjID is reset before the index so that, if indexChanged fires again, the nested
                ' call compares against the previous id and stops at the same-id check when the
                ' restored item is that employee.
                JvCboNavII1.NavComboBox.SelectedIndex = _intValue3

                Exit Sub
            End If

            ' The previous employee's lock is released only after the new one has been taken.
            DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), PersId.ToString)
            ' Control handlers are set up again and HasChanged is cleared before UpdateForm
            ' reloads, so the newly shown record starts as unchanged.
            DatabaseUpdater.ControlHighlighter.InitializeControlHandlers(Me.Controls, True)

            TwoButtonsControl.HasChanged = False

            'Updateform
            UpdateForm(Nothing)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

#Region "Mitarbeiter löschen..."
    ''' <summary>
    ''' Closing the date control applies its value as the leaving date through ApplyDate.
    ''' </summary>
    Private Sub ApplyDateFromPicker() Handles DatumControl.DatumSchliessen
        Try
            ApplyDate(Me.DatumControl.Datum.Value)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Maps _currentState to one checked radio button: neu checks the third, Geaendert the second
    ''' and geschlossen the first; FirstActionButton is shown only for geschlossen, and any other
    ''' state leaves the controls untouched.
    ''' </summary>
    Private Sub UpdateRadioStates()
        Select Case _currentState

            Case DatabaseUpdater.Zustand.neu
                Me.ThirdOptionRadioButton.Checked = True
                Me.SecondOptionRadioButton.Checked = False
                Me.FirstOptionRadioButton.Checked = False

                Me.FirstActionButton.Visible = False

            Case DatabaseUpdater.Zustand.Geaendert
                Me.ThirdOptionRadioButton.Checked = False
                Me.SecondOptionRadioButton.Checked = True
                Me.FirstOptionRadioButton.Checked = False

                Me.FirstActionButton.Visible = False

            Case DatabaseUpdater.Zustand.geschlossen
                Me.ThirdOptionRadioButton.Checked = False
                Me.SecondOptionRadioButton.Checked = False
                Me.FirstOptionRadioButton.Checked = True

                Me.FirstActionButton.Visible = True

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' A click on the third radio reinstates a changed record or reactivates a closed one;
    ''' UpdateRadioStates afterwards undoes the click's check mark when the user declined.
    ''' </summary>
    Private Sub HandleStateAction(ByVal e As Object, ByVal g As System.EventArgs) Handles ThirdOptionRadioButton.Click
        Select Case _currentState

            Case DatabaseUpdater.Zustand.neu
                Exit Sub

            Case DatabaseUpdater.Zustand.Geaendert
                ResetFormState()

            Case DatabaseUpdater.Zustand.geschlossen
                CreateEmployee()

            Case Else


        End Select

        UpdateRadioStates()

    End Sub

    ''' <summary>
    ''' Unsaved new employees must be saved first; answering No returns the check to the third
    ''' radio. A record already in Geaendert is left alone.
    ''' </summary>
    Private Sub BeginEdit(ByVal e As Object, ByVal g As System.EventArgs) Handles SecondOptionRadioButton.Click
        If Me.ObjID = Nothing Then
            Dim sMsg As String = ResourceStrings.LookupString(343342)

            sMsg &= ResourceStrings.LookupString(343363)

            If MsgBox(sMsg, MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                Me.ThirdOptionRadioButton.Checked = True

                Exit Sub
            End If

            If Not Me.SaveEntry Then
                Exit Sub
            End If
        End If

        If _currentState = DatabaseUpdater.Zustand.Geaendert Then
            Exit Sub
        End If

        ' Holds the answer of whichever prompt ran; starting at No makes sure the password prompt
        ' appears when the checkbox path asked nothing.
        Dim Ausgeschieden As MsgBoxResult = MsgBoxResult.No

        If Me.FirstCheckBox.Checked = True Then
            Dim Tab As New lorreVel.DBDaten(AppGlobals.FDB)
            Tab.HoleDaten(ResourceStrings.LookupString(342272) & CInt(Me.ObjID).ToString & ResourceStrings.LookupString(47677) & CStr(1), True, False)

            ' The query is expected to return a row; a value of 0 in the looked-up column leads to
            ' an extra confirmation, and declining it ends the method.
            If Integer.Parse(Tab.Tabelle.Rows(0)(ResourceStrings.LookupString(343736)).ToString) = 0 Then
                Ausgeschieden = MsgBox(ResourceStrings.LookupString(336570), vbYesNo, ResourceStrings.LookupString(29299))
                If Ausgeschieden <> MsgBoxResult.Yes Then Exit Sub
            End If
        End If

        ' A Yes to the checkbox confirmation skips the password question.
        If Ausgeschieden <> MsgBoxResult.Yes Then
            Ausgeschieden = MsgBox("Sollen alle Passwörter ebenfalls automatisch deaktiviert werden?" & vbCrLf & _
                                   "Dadurch werden auch alle Benutzerkonten, die mit diesem Mitarbeiter verknüpft sind, " & vbCrLf & _
                                   "automatisch deaktiviert!", vbYesNo Or MsgBoxStyle.DefaultButton1, "Passwörter deaktivieren")
        End If

        ' Only a Yes switches the state to Geaendert and marks the record as changed.
        If Ausgeschieden = MsgBoxResult.Yes Then
            TwoButtonsControl.HasChanged = True

            _currentState = DatabaseUpdater.Zustand.Geaendert
            Me.DatumControl.Datum.Format = DateTimePickerFormat.Custom
            Me.DatumControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)
        End If

        ' These calls run whatever the answers were, so after a No the entry is still saved and
        ' the appointments reloaded.
        ApplyStateColors()

        UpdateRadioStates()

        Me.SaveEntry()

        Me.LoadDailyTermine()

    End Sub

    ''' <summary>
    ''' Unsaved new employees are saved first, and bIsOpen records that this happened. A record that
    ''' is already closed is left alone. Otherwise the delete dialog opens with the current date.
    ''' </summary>
    Private Sub BeginDelete(ByVal e As Object, ByVal g As System.EventArgs) Handles FirstOptionRadioButton.Click
        Dim bIsOpen As Boolean = False

        'Mitarbeiter löschen....
        If Me.ObjID = Nothing Then
            Dim sMsg As String = ResourceStrings.LookupString(336849)
            sMsg &= ResourceStrings.LookupString(343363)

            If MsgBox(sMsg, MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                Me.ThirdOptionRadioButton.Checked = True

                Exit Sub
            End If

            If Me.SaveEntry Then
                bIsOpen = True
            Else
                Exit Sub
            End If
        End If

        If _currentState = DatabaseUpdater.Zustand.geschlossen Then
            Exit Sub
        End If

        Dim frmDel As New frmMitarbeiterLoeschEinzeln
        frmDel.DatumControl.Datum.Value = Now
        frmDel.NameLabel.Text = SecondTextBox.Text & ResourceStrings.LookupString(29325) & FirstTextBox.Text & " am"
        Dim BtnResult As Windows.Forms.DialogResult = frmDel.ShowDialog()
        If BtnResult = Windows.Forms.DialogResult.Yes Then
            ' The custom format set by the edit and reinstate paths is replaced with the short
            ' date pattern before the chosen date is applied.
            If Me.DatumControl.Datum.Format = DateTimePickerFormat.Custom Then
                Me.DatumControl.Datum.Format = DateTimePickerFormat.Short
                Me.DatumControl.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            End If
            ApplyDate(frmDel.DatumControl.Datum.Value)
            LoadDailyTermine()
        Else
            ' If the record was saved only for this attempt and the dialog is cancelled, the
            ' radios are synced and the record is saved again.
            If bIsOpen Then
                UpdateRadioStates()
                SaveEntry()
            End If
        End If

        ' Syncing at the end removes the click's check mark when the dialog was cancelled and the
        ' state did not change.
        UpdateRadioStates()

    End Sub


    ''' <summary>
    ''' FirstActionButton, shown only for closed records, runs the same reactivation as the third
    ''' radio does in that state.
    ''' </summary>
    Private Sub HandleDateDelete(ByVal e As Object, ByVal g As System.EventArgs) Handles FirstActionButton.Click
        CreateEmployee()
    End Sub

    ''' <summary>
    ''' Wiedereinstellung Betriebsangehöriger
    ''' </summary>
    Private Sub ResetFormState()
        ' Asks for confirmation, then sets the state to neu both in memory and in the loaded row
        ' and saves it directly through _dbData. It then reloads appointments, takes the lock
        ' again and refreshes the colors, control states and radios.
        Dim BtnResult1 As MsgBoxResult

        BtnResult1 = MsgBox("Wollen Sie den Betriebsangehörigen erneut einstellen?", MsgBoxStyle.YesNo, "Mitarbeiter wiedereinstellen?")

        If BtnResult1 = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.DatumControl.Datum.Format = DateTimePickerFormat.Custom

        Me.DatumControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)

        _currentState = DatabaseUpdater.Zustand.neu

        ' Writes the enum value into the state column of the single loaded row, bypassing
        ' SaveEntry.
        _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.neu
        _dbData.Speichern("", Nothing)

        LoadDailyTermine()

        ' Abbruch closes the form; Geladen gives access level 1, the level ApplyDate also uses
        ' together with disabled controls; any other result grants _docRight.
        _accessCategory = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), CType(Me.ObjID, Integer), "Locking_PSTAMM", _docRight, True)
        If _accessCategory = DatabaseMaintenance.LockResult.Abbruch Then
            Me.Close()
            Exit Sub
        ElseIf _accessCategory = DatabaseMaintenance.LockResult.Geladen Then
            _accessLevel = 1
        Else
            _accessLevel = _docRight
        End If
        ApplyStateColors()
        UpdateControlStates()

        UpdateRadioStates()
        TwoButtonsControl.HasChanged = False
    End Sub

    ''' <summary>
    ''' NEUEINSTELLUNG Betriebsangehöriger
    ''' </summary>
    Private Sub CreateEmployee()
        ' Like ResetFormState, but it also sets one column to DBNull and stamps two others with
        ' the current time and user name before saving. Afterwards it reloads the whole form
        ' through UpdateForm instead of refreshing colors and controls.
        Dim BtnResult1 As MsgBoxResult

        BtnResult1 = MsgBox("Wollen Sie den Betriebsangehörigen erneut einstellen?", MsgBoxStyle.YesNo, "Mitarbeiter wiedereinstellen?")

        If BtnResult1 = MsgBoxResult.No Then
            Exit Sub
        End If

        Me.DatumControl.Datum.Format = DateTimePickerFormat.Custom

        Me.DatumControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)

        _currentState = DatabaseUpdater.Zustand.neu

        _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.neu
        _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(49623)) = DBNull.Value
        _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)) = Now
        _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)) = lorreVel.modShared.getUserName()

        _dbData.Speichern("", Nothing)

        LoadDailyTermine()

        ' The lock result is stored in _accessCategory without branching on it;
        ' UpdateForm(Nothing) then reloads the record.
        _accessCategory = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80338), ResourceStrings.LookupString(81017), CType(Me.ObjID, Integer), "Locking_PSTAMM", _docRight, True)
        UpdateForm(Nothing)

        UpdateRadioStates()

        TwoButtonsControl.HasChanged = False
        Return

    End Sub
#End Region

    ''' <summary>
    ''' Applies a leaving date. With FirstCheckBox set, a 0 in the queried column requires
    ''' confirmation. A date in the future is saved while the state stays open; today or earlier
    ''' closes the record, stamps it, saves it and makes the form read-only.
    ''' </summary>
    Private Sub ApplyDate(ByVal arDatum As Date)
        Dim Weiter As Boolean = True

        If Me.FirstCheckBox.Checked = True Then
            Dim Tab As New lorreVel.DBDaten(AppGlobals.FDB)
            Tab.HoleDaten(ResourceStrings.LookupString(342272) & CInt(Me.ObjID).ToString & ResourceStrings.LookupString(47677) & CStr(1), True, False)

            If Integer.Parse(Tab.Tabelle.Rows(0)(ResourceStrings.LookupString(343736)).ToString) = 0 Then
                If MsgBox(ResourceStrings.LookupString(336037), vbYesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                    Weiter = False
                End If
            End If
        End If

        If Weiter = True Then

            ' Example: a date one week ahead shows this notice and is stored later as a pending
            ' date, leaving the state unchanged.
            If arDatum > Now Then
                MsgBox("Ausscheidedatum liegt in der Zukunft! Datum speichern!", vbInformation, ResourceStrings.LookupString(29299))
            End If

            ' Archive entries are handled only when ArchiveGrid has rows; cancelling that dialog
            ' returns False and stops the whole process.
            If Me.ArchiveGrid.Rows.Count > 0 Then
                Weiter = DeleteKarteiEntries()
            End If

        End If

        If Weiter = True Then

            ' The comparison with Now includes the time of day.
            If arDatum > Now Then
                Me.DatumControl.Datum.Value = arDatum
                TwoButtonsControl.HasChanged = True
                Me.SaveEntry()
            Else
                Me.FirstOptionRadioButton.Checked = True
                _currentState = DatabaseUpdater.Zustand.geschlossen

                Me.DatumControl.Datum.Value = arDatum
                TwoButtonsControl.HasChanged = True
                FirstActionButton.Visible = True
                ' SaveEntry first writes the form data; the two stamp columns are then set on the
                ' loaded row and saved separately.
                SaveEntry()
                _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)) = Now
                _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)) = lorreVel.modShared.getUserName()
                _dbData.Speichern("", Nothing)

                ApplyStateColors()

                UpdateControlStates()

                ' A closed record becomes read-only: access level 1 and every control under the
                ' form disabled.
                _accessLevel = 1
                AppGlobals.SetControlsEnabled(Me.Controls, False)
            End If
        Else
            ' When the process stops, the custom date format is set again.
            Me.DatumControl.Datum.Format = DateTimePickerFormat.Custom
            Me.DatumControl.Datum.CustomFormat = ResourceStrings.LookupString(29325)
        End If
    End Sub

    ''' <summary>
    ''' Shows the archive dialog. On OK it can print each ArchiveGrid row by its GbId into the
    ''' chosen directory and delete related records, then refreshes the overview and returns True.
    ''' Cancel returns False, and an exception is reported and also gives False.
    ''' </summary>
    Private Function DeleteKarteiEntries() As Boolean
        Dim bOK As Boolean = False

        Try

            Dim b5 As New frmAmvVorKarteiMaLoeschen
            b5.Labname.Text = "-> " & FirstTextBox.Text & ", " & SecondTextBox.Text
            Dim Bnt As DialogResult = b5.ShowDialog()

            If Bnt = Windows.Forms.DialogResult.OK Then
                If b5.PrintCheckBox.Checked = True Then
                    ' One print call per archive row, each one reading GbId as an integer.
                    For Each row As DataGridViewRow In CType(Me.ArchiveGrid.Rows, DataGridViewRowCollection)
                        frmAmvVorKartei.AmvVorKarteidrucken(CType(row.Cells("GbId").Value.ToString, Integer), True, b5.DirectoryTextBox.Text)
                    Next
                End If

                If b5.DeleteCheckBox.Checked = True Then
                    DatabaseMaintenance.RemoveRelatedRecords(Integer.Parse(Me.ObjID))
                End If

                RefreshVorsorgeOverview()

                bOK = True
            End If

            Return bOK

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return False
    End Function

#End Region


    ''' <summary>
    ''' Each of these change handlers marks the record as changed unless _isLoading is set, so
    ''' filling the controls from code does not count as an edit.
    ''' </summary>
    Private Sub OnNameChanged(ByVal e As Object, ByVal g As System.EventArgs) Handles SecondActionButton.Click
        If Not _isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

    Private Sub OnTextChanged(ByVal e As Object, ByVal g As System.EventArgs) Handles ThirdActionButton.Click
        If Not _isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

    Private Sub OnDateChanged(ByVal e As Object, ByVal g As System.EventArgs)
        If Not _isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

    Private Sub OnFlagChanged(ByVal e As Object, ByVal g As System.EventArgs) Handles ThirdTextBox.TextChanged
        If Not _isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

#Region "Weiterbildungen"

    ''' <summary>
    ''' Refuses closed records and asks to save a new one first. Inside a fade, it adds a course
    ''' through AddNewTabEntry, reloads the grid and selects the new row.
    ''' </summary>
    Private Sub RefreshAmvGrid()
        If _currentState = DatabaseUpdater.Zustand.geschlossen Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
            Exit Sub
        End If

        If ObjID = Nothing Then
            Dim RetVal As MsgBoxResult = MsgBox(ResourceStrings.LookupString(340355), vbYesNo, ResourceStrings.LookupString(15784))

            If RetVal = MsgBoxResult.Yes Then
                If Not SaveEntry() Then Exit Sub
            Else
                Exit Sub
            End If
        End If


        FadeEffect.BeginFadeIn(Me, False)

        Dim selist As New ArrayList

        ' AddNewTabEntry returns 0 when the dialog is cancelled or fails, and the selection step
        ' below is then skipped.
        Dim newSelectedKurs As Integer = AddNewTabEntry()

        LoadFirstStatusGrid()

        'Neue Wb auf Datagrid markieren
        If newSelectedKurs > 0 Then

            'all deselect
            Me.DeploymentStatusGrid.Update()
            ' Clearing every selection first leaves only the rows that match the new number
            ' selected; if several rows match, all of them are selected.
            For i As Integer = 0 To DeploymentStatusGrid.Rows.Count - 1
                DeploymentStatusGrid.Rows(i).Selected = False
            Next

            'select newly inserted Kurs
            For i As Integer = 0 To DeploymentStatusGrid.Rows.Count - 1
                If CInt(DeploymentStatusGrid.Rows(i).Cells(ResourceStrings.LookupString(49557)).Value.ToString) = newSelectedKurs Then
                    DeploymentStatusGrid.Rows(i).Selected = True
                End If
            Next

        End If

        UpdateControlStates()

        FadeEffect.BeginFadeOut(Me)

    End Sub

    Private Sub HandleRefreshGrid(ByVal e As Object, ByVal g As System.EventArgs) Handles AddCourseButton.Click
        RefreshAmvGrid()
    End Sub

    ''' <summary>
    ''' Collects the numbers already in DeploymentStatusGrid and passes them to the selection
    ''' dialog. CurrentTab is saved before the dialog and restored after it. Only the first selected
    ''' number is stored as a new row linked to ObjID, and that number is returned.
    ''' </summary>
    Private Function AddNewTabEntry() As Integer
        Try
            Dim kyz As New List(Of Integer)
            For Each dgvRow As DataGridViewRow In DeploymentStatusGrid.Rows
                kyz.Add(CInt(dgvRow.Cells(ResourceStrings.LookupString(15966)).Value.ToString))
            Next

            Dim templist As String

            Dim ld As AppGlobals.SelectedTabNames = PrintHelpers.CurrentTab
            templist = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.PSA, False, 0, False, False, False, kyz, "", ResourceStrings.LookupString(14053), Nothing, "")
            PrintHelpers.CurrentTab = ld

            ' In VB this check is also True for an empty string; Exit Function then returns the
            ' Integer default of 0.
            If templist = Nothing Then Exit Function

            ' Only the first element is used: a result whose first part is 12 inserts 12 and
            ' returns 12.
            Dim Weiterbild() As String = Split(templist, ResourceStrings.LookupString(58150))
            Dim zDatenbank As New lorreVel.DBDaten(AppGlobals.FDB)
            zDatenbank.HoleDaten("Select Hauptdaten, Nummer FROM Weiterbildung", True, False)
            ' The table loaded from the Weiterbildung select supplies the columns for the new row,
            ' and Speichern writes the added row.
            Dim row = zDatenbank.Tabelle.NewRow
            row("Hauptdaten") = ObjID
            row(ResourceStrings.LookupString(49557)) = Weiterbild(0)
            zDatenbank.Tabelle.Rows.Add(row)

            zDatenbank.Speichern("", Nothing)

            Return CInt(Weiterbild(0))

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return 0
        End Try


    End Function

    ''' <summary>
    ''' Works like RefreshAmvGrid for equipment assignments, using SaveEquipmentAssignment and
    ''' RosterGrid instead of the course methods and grid.
    ''' </summary>
    Private Sub RefreshSecondaryGrid()
        If _currentState = DatabaseUpdater.Zustand.geschlossen Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim newSelectedArbm As Integer = 0

        If ObjID = Nothing Then
            Dim RetVal As MsgBoxResult = MsgBox(ResourceStrings.LookupString(340355), vbYesNo, ResourceStrings.LookupString(15784))

            If RetVal = MsgBoxResult.Yes Then
                If Not Me.SaveEntry Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        FadeEffect.BeginFadeIn(Me, False)

        Dim selArbmlist As New ArrayList

        ' A return value of 0 skips the row selection below.
        newSelectedArbm = SaveEquipmentAssignment()

        'The List of Records to be "synced"..
        LoadSecondStatusGrid()


        'Neues SB auf Datagrid markieren
        If newSelectedArbm > 0 Then

            'all deselect
            Me.RosterGrid.Update()
            For i As Integer = 0 To RosterGrid.Rows.Count - 1
                RosterGrid.Rows(i).Selected = False
            Next

            'select newly inserted Kurs
            For i As Integer = 0 To RosterGrid.Rows.Count - 1
                ' Rows are matched by the value in the looked-up column, and every matching row is
                ' selected.
                If CInt(RosterGrid.Rows(i).Cells(ResourceStrings.LookupString(49221)).Value.ToString) = newSelectedArbm Then
                    RosterGrid.Rows(i).Selected = True
                End If
            Next
        End If

        UpdateControlStates()

        FadeEffect.BeginFadeOut(Me)

    End Sub

    ''' <summary>
    ''' AddEquipmentButton starts the equipment flow, in the same way AddCourseButton starts the
    ''' course flow.
    ''' </summary>
    Private Sub HandleSecondaryRefresh(ByVal e As Object, ByVal g As System.EventArgs) Handles AddEquipmentButton.Click
        RefreshSecondaryGrid()
    End Sub

#End Region

End Class
