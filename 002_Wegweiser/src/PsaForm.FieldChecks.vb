' Handles one record of a form built on frmParGrand: saving the record, linking employees to it,
' and opening check dialogs for rows in two grids. Employee IDs come from the selection dialog or
' the combo box, and AddAssignment writes them into GridData and _selectedIds2. SaveRecord stores
' the main row held in SettingsData, and then SaveAssignments writes one link row for each entry
' of _selectedIds2. When ObjID is Nothing, SaveRecord inserts a new record and then sets ObjID.
' The change handlers set ZweiButtonPanel.HasChanged, SaveRecord clears it, and Schliessen checks
' it to decide whether to save before closing.
Imports lorreVel

Partial Public Class PsaForm
    Inherits frmParGrand

#Region "Felder"

#End Region

    ''' <summary>
    ''' Assignment rows carry ObjID, so a record not yet stored must be saved first. If the user
    ''' declines, or SaveRecord returns False, nothing is selected.
    ''' </summary>
    Private Sub SelectEmployees(ByVal sender As Object, ByVal e As EventArgs) Handles SelectEmployeesButton.Click

        Try
            Dim isUnsaved As Boolean = (ObjID = Nothing)
            If isUnsaved Then
                If Not (MsgBox(ResourceStrings.LookupString(389077), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.Yes) Then
                    Exit Sub
                Else
                    If Not SaveRecord() Then
                        Exit Sub
                    End If
                End If
            End If

            FadeEffect.BeginFadeIn(Me, False)
            ' PrintHelpers.CurrentTab is shared state, so it is put back after the dialog returns
            ' and holds the same value as before the call.
            Dim savedTab As AppGlobals.SelectedTabNames = PrintHelpers.CurrentTab
            Dim employeeIds As New List(Of Integer)
            ' Column 2 of each ThirdGrid row is converted with CInt. An empty or non-numeric cell
            ' throws and is reported by the Catch below.
            For Each zeile As DataGridViewRow In ThirdGrid.Rows
                employeeIds.Add(CInt(zeile.Cells(2).Value))
            Next
            Dim selection As String = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Mitarbeiter, False, 0, False, False, True, employeeIds, "", "", Nothing, "")
            FadeEffect.BeginFadeOut(Me)
            PrintHelpers.CurrentTab = savedTab

            Dim db As New DBDaten(AppGlobals.FDB)
            ' selection is a String, so an empty result counts as Nothing here and adds no
            ' assignment.
            If selection <> Nothing Then
                AddAssignment(selection)
                UpdateButtonState()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Delegates the check to DatabaseUpdater.ValidateField for the box that raised the event.
    ''' e.Cancel is never set, so focus always moves on. The handlers below follow the same pattern.
    ''' </summary>
    Private Sub ValidateFirstField(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles SecondInputBox.Validating

        DatabaseUpdater.ValidateField(SecondInputBox)
    End Sub

    Private Sub ValidateSecondField(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles FirstInputBox.Validating

        DatabaseUpdater.ValidateField(FirstInputBox)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when called directly.
    ''' </summary>
    Private Sub ValidateThirdField()
        DatabaseUpdater.ValidateField(FifthInputBox)
    End Sub

    Private Sub ValidateFourthField(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles ThirdInputBox.Validating

        DatabaseUpdater.ValidateField(ThirdInputBox)
    End Sub

    Private Sub ValidateFifthField(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles FourthInputBox.Validating

        DatabaseUpdater.ValidateField(FourthInputBox)
    End Sub

    ''' <summary>
    ''' Opens the Bp check dialog for the row selected in MainGrid, passing ObjID and the row key.
    ''' MainGrid is reformatted only when the dialog returns OK.
    ''' </summary>
    Private Sub EditBpRecord(sender As Object, e As EventArgs) Handles EditBpButton.Click
        Dim selectedKey As String = GetSelectedRowKey(0)
        ' An empty key also compares equal to Nothing, so a row without a key value gets the
        ' information message.
        If Not selectedKey = Nothing Then
            Try
                Dim pruefDialog As New frmPruefgBp With {
                    .PersmittelID = ObjID,
                    .ArbeitsmittelID = Nothing,
                    .TerminID = selectedKey,
                    .bVonTermine = False,
                    .bPsa = True,
                    .Prmst = EditMode
                }
                pruefDialog.TitleLabel.Text = SecondInputBox.Text

                FadeEffect.BeginFadeIn(Me, False)
                Dim result As System.Windows.Forms.DialogResult = pruefDialog.ShowDialog()
                If result = Windows.Forms.DialogResult.OK Then
                    FormatCaseGrid()
                End If
                FadeEffect.BeginFadeOut(Me)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
        End If
    End Sub

    ''' <summary>
    ''' Works like EditBpRecord, but for SecondaryGrid and frmPruefgNu. Its Catch also ends the fade
    ''' before reporting the error.
    ''' </summary>
    Private Sub EditNuRecord(sender As Object, e As EventArgs) Handles EditNuButton.Click
        Dim selectedKey As String = GetSelectedRowKey(1)
        If Not selectedKey = Nothing Then
            Try
                Dim pruefDialog As New frmPruefgNu With {
                    .ArbeitsmittelID = Nothing,
                    .PersMittelID = ObjID,
                    .TestMode = EditMode,
                    .TerminID = selectedKey,
                    .IsPsa = True
                }
                pruefDialog.TitleLabel.Text = SecondInputBox.Text
                FadeEffect.BeginFadeIn(Me, False)

                Dim result As System.Windows.Forms.DialogResult = pruefDialog.ShowDialog()
                If result = Windows.Forms.DialogResult.OK Then
                    FormatSecondaryGrid()
                End If
                FadeEffect.BeginFadeOut(Me)
            Catch ex As Exception
                FadeEffect.BeginFadeOut(Me)
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
        End If
    End Sub

    ''' <summary>
    ''' Index 0 reads MainGrid and index 1 reads SecondaryGrid. Any other index returns Nothing. If
    ''' no row is selected, SelectedRows(0) throws; if the cell is empty, Value.ToString throws.
    ''' Both exceptions are caught and return Nothing, so callers only test for Nothing.
    ''' </summary>
    Private Function GetSelectedRowKey(ByVal gridIndex As Integer) As String

        Dim key As String = Nothing
        Try
            Select Case gridIndex
                Case 0
                    Return MainGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1092)).Value.ToString
                Case 1
                    Return SecondaryGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(151775)).Value.ToString
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reuses the button handler. The key comes from the selected row, not from the clicked cell in
    ''' e.
    ''' </summary>
    Private Sub OnBpCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles MainGrid.CellDoubleClick
        EditBpRecord(sender, e)
    End Sub

    Private Sub OnNuCellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles SecondaryGrid.CellDoubleClick
        EditNuRecord(sender, e)
    End Sub

    ''' <summary>
    ''' Returns True only when every step passes. An early Exit Function leaves the default False,
    ''' so callers such as Schliessen and SelectEmployees stop.
    ''' </summary>
    Private Function SaveRecord() As Boolean
        Dim saved As Boolean = False
        Dim isNew As Boolean = False

        Try
            If NamemitSonderzeichen(SecondInputBox, False, True) Then
                Exit Function
            End If

            ' Trim of a blank or whitespace-only name gives an empty string, which equals Nothing,
            ' so that case is rejected as missing.
            If Trim(SecondInputBox.Text) = Nothing Then
                MsgBox(ResourceStrings.LookupString(381907), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                SecondInputBox.Focus()
                Exit Function
            End If

            ' New-record path. The row is inserted, its ID is read back, and ObjID and the
            ' dependent grids are set up before the general save below.
            If ObjID Is Nothing Then
                ' When ConfirmExistingRecord returns False, the save stops and focus goes back to
                ' the name box.
                If Not DocumentTools.ConfirmExistingRecord(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(78865), SecondInputBox.Text, ResourceStrings.LookupString(381743), "") Then
                    SecondInputBox.Focus()
                    Exit Function
                End If
                ' The code after the Add addresses Rows(0) as the new row. That holds only when
                ' SettingsData.Tabelle was empty before the Add.
                Dim newRow As DataRow = SettingsData.Tabelle.NewRow
                newRow(ResourceStrings.LookupString(78865)) = SecondInputBox.Text
                SettingsData.Tabelle.Rows.Add(newRow)
                SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.Neu
                SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)) = Now
                SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)) = modShared.getUserName
                ' This first store lets the ID column be read back on the next line, so it can
                ' link the rows created from _searchText.
                SettingsData.Speichern("", Nothing)
                Dim newId As Integer = CInt(SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(49557)).ToString)

                ' _searchText holds IDs joined by a separator, and each part becomes one row
                ' linked to newId. For example, parts "4" and "7" give two rows, both with newId
                ' in the ID column.
                If Not String.Equals(_searchText, "") Then
                    Dim parts() As String = Split(_searchText, ResourceStrings.LookupString(22790))
                    Dim assignmentData As New DBDaten(AppGlobals.FDB)
                    assignmentData.HoleDaten(ResourceStrings.LookupString(300684), True, False)

                    For idx = 0 To parts.Count - 1
                        newRow = assignmentData.Tabelle.NewRow

                        newRow(ResourceStrings.LookupString(1777)) = parts(idx)
                        newRow(ResourceStrings.LookupString(49557)) = newId

                        assignmentData.Tabelle.Rows.Add(newRow)
                        ' The copied-ID lists are cleared on every pass, so after the loop they
                        ' hold only newId and the last part. In the example above, that is newId
                        ' and 7.
                        DatabaseUpdater.CopiedTargetIds.Clear()
                        DatabaseUpdater.CopiedSourceIds.Clear()
                        DatabaseUpdater.CopiedTargetIds.Add(newId)
                        DatabaseUpdater.CopiedSourceIds.Add(CInt(parts(idx)))
                    Next
                    assignmentData.Speichern("", Nothing)
                End If

                isNew = True
                ' Whichever row newRow last refers to, it carries newId in this column. That is
                ' the SettingsData row when there is no search text, or else the last assignment
                ' row.
                ObjID = newRow(ResourceStrings.LookupString(49557)).ToString

                ' The case mode decides whether only the grid from LoadPsaGrid is reloaded, or
                ' both the case grid and the secondary grid are reformatted.
                If DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
                    LoadPsaGrid()
                Else
                    FormatCaseGrid()
                    FormatSecondaryGrid()
                End If

            End If

            ' Runs for both new and existing records and copies the values of the form's controls
            ' into row 0.
            DatabaseUpdater.SaveControlsToRow(SettingsData.Tabelle.Rows(0), Me.Controls)

            ' The three radio buttons map to 1, 2 and 3 in one column. If none is checked, the
            ' column keeps its previous value.
            If FirstRadioButton.Checked Then
                SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(387313)) = 1
            ElseIf SecondRadioButton.Checked Then
                SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(387313)) = 2
            ElseIf ThirdRadioButton.Checked Then
                SettingsData.Tabelle.Rows(0)(ResourceStrings.LookupString(387313)) = 3
            End If

            ' A non-zero result from Speichern counts as failure. The form is reloaded through
            ' UpdateForm, and assignments are not written.
            If SettingsData.Speichern(Me.Name, Nothing) <> 0 Then
                UpdateForm()
                Return False
            End If

            ' Runs only after the main row is stored, so the link rows refer to an existing ObjID.
            ' Its return value is not checked.
            SaveAssignments()

            ' For a new record, ObjID is read again from the stored row and a record lock is
            ' taken. CurrentMode comes from the result of that lock.
            If isNew Then
                Dim savedRow As DataRow
                savedRow = SettingsData.Tabelle.Rows(0)
                ObjID = savedRow(ResourceStrings.LookupString(49557)).ToString

                CurrentMode = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(15966), CInt(ObjID), ResourceStrings.LookupString(387980), PruefStatusValue, True)
            End If

            saved = True

            ' Clearing the flag means Schliessen will not save again.
            ZweiButtonPanel.HasChanged = False

            bFrmHasChanges = True

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            saved = False
        End Try

        Return saved

    End Function

    ''' <summary>
    ''' Runs the command built from a stored text with ObjID appended, then adds one row for each ID
    ''' in _selectedIds2. Each row is stored as soon as it is added. A repeated ID in _selectedIds2
    ''' gives repeated rows.
    ''' </summary>
    Private Function SaveAssignments() As Boolean

        Dim result As Boolean = False
        Dim db As New DBDaten(AppGlobals.FDB)
        ' Without an ObjID there is no record to link to, so the function returns False at once.
        If ObjID Is Nothing Then Exit Function

        Try
            db.pfcSqlCmd(ResourceStrings.LookupString(381718) & ObjID.ToString, False)
            If _selectedIds2.Count > 0 Then
                db.HoleDaten(ResourceStrings.LookupString(381811), True, False)
                For Each employeeId In _selectedIds2
                    Dim newRow As DataRow = db.Tabelle.NewRow
                    newRow(ResourceStrings.LookupString(49557)) = ObjID
                    newRow(ResourceStrings.LookupString(336138)) = employeeId
                    db.Tabelle.Rows.Add(newRow)
                    db.Speichern("", Nothing)
                Next
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            result = False
        End Try

        Return result

    End Function

    ''' <summary>
    ''' _isDirty set to True stops the change flag from being raised. The title label and the
    ''' mandatory-field colour follow each edit of the name box.
    ''' </summary>
    Private Sub OnDateChanged(sender As Object, e As EventArgs) Handles SecondInputBox.TextChanged
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
        UpdateTitleLabel()
    End Sub

    Private Sub MarkChanged()
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
    End Sub

    Private Sub OnNameChanged(sender As Object, e As EventArgs) Handles FirstInputBox.TextChanged
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
    End Sub

    Private Sub OnTextChanged(sender As Object, e As EventArgs) Handles ThirdInputBox.TextChanged
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
    End Sub

    Private Sub OnCommentChanged(sender As Object, e As EventArgs) Handles FourthInputBox.TextChanged
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Sets the flag even when _isDirty is True, unlike the event handlers. The next method does
    ''' the same.
    ''' </summary>
    Private Sub MarkChangedFlag()
        ZweiButtonPanel.HasChanged = True
    End Sub

    Private Sub MarkChangedSilently()
        ZweiButtonPanel.HasChanged = True
    End Sub

    Private Sub OnOptionChanged(sender As Object, e As EventArgs) Handles FirstRadioButton.CheckedChanged
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
    End Sub

    Private Sub OnOptionToggled(sender As Object, e As EventArgs) Handles SecondRadioButton.CheckedChanged
        If _isDirty = False Then ZweiButtonPanel.HasChanged = True
    End Sub

    ''' <summary>
    ''' Besides marking the change, checking this third option shows a message. Both happen only
    ''' while _isDirty is False.
    ''' </summary>
    Private Sub OnOptionConfirm(sender As Object, e As EventArgs) Handles ThirdRadioButton.CheckedChanged

        If _isDirty = False Then
            ZweiButtonPanel.HasChanged = True

            If ThirdRadioButton.Checked Then
                MsgBox(ResourceStrings.LookupString(381789))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Position and height are saved before the close check, so they persist even when the close is
    ''' cancelled.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)

        My.Settings.frmPsa = Me.Location
        My.Settings.frmPsaHgt = Me.Height
        My.Settings.Save()

        ' When CloseNachricht returns False, the close is cancelled and the record lock is kept.
        If Not ZweiButtonPanel.CloseNachricht Then
            e.Cancel = True
            Exit Sub
        End If

        ' Releases the lock taken in SaveRecord or elsewhere for this record.
        If Not ObjID = Nothing Then DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(80200), ResourceStrings.LookupString(15966), ObjID)

        ' When ReturnToSelection is False, one close skips the selection dialog, and the flag is
        ' then set back to True for later closes.
        If DatabaseUpdater.ReturnToSelection Then
            DatabaseUpdater.ShowSelectionDialog(Me.Name)
        Else
            DatabaseUpdater.ReturnToSelection = True
        End If

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' F1 opens the help document at the destination named after this form.
    ''' </summary>
    Private Sub OnHelpKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        If e.KeyCode = Keys.F1 Then
            Call Hilfe.pdfNamedDest(Me.Name, "")
        End If

    End Sub

    Private Sub ShowHelpFilm(sender As Object, e As EventArgs)
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub CloseForm()
        Close()
    End Sub

    ''' <summary>
    ''' Saves first if anything changed, and stays open if the save fails. It then reloads the day
    ''' appointments for this kind of item before closing with OK.
    ''' </summary>
    Public Sub Schliessen()

        If ZweiButtonPanel.HasChanged Then
            If Not SaveRecord() Then
                Exit Sub
            End If
        End If

        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTPSAH, DatabaseUpdater.TagesTermine.AnzahlTPSAH, My.Settings.TagesPSAAnfang, False, My.Settings.TagesPSAVoraus, TerminArt.PersSicherArb)

        ' The refreshed day list is only shown when the setting asks for it.
        If My.Settings.Tagesanzeige = True Then
            DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' An empty name gets the mandatory-field colour, and the title label shows the name with the
    ''' length argument 40.
    ''' </summary>
    Private Sub UpdateTitleLabel()

        If SecondInputBox.Text = "" Then
            SecondInputBox.BackColor = colMndFld
        Else
            SecondInputBox.BackColor = Color.White
        End If

        JvLblTtl1.setText(SecondInputBox.Text, 40)

    End Sub

    ''' <summary>
    ''' Rebuilds _selectedIds2 from the stored link rows for ObjID. The list is cleared only after
    ''' HoleDaten succeeds, so a failed query leaves the old list in place.
    ''' </summary>
    Private Sub LoadAssignments()

        Try
            Dim db As New DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(380973) & ObjID, False, False)
            _selectedIds2.Clear()
            For Each row As DataRow In db.Tabelle.Rows
                _selectedIds2.Add(CInt(row(ResourceStrings.LookupString(336138))))
            Next

        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the combo box's items from a query. The query is chosen by
    ''' DatabaseUpdater.AlreadyResolved, with the literal 1 placed between two stored fragments.
    ''' Afterwards nothing is selected.
    ''' </summary>
    Private Sub ResetComboBox()

        Try
            Dim query As String = ""
            Dim previousText As String = Nothing

            EmployeeComboBox.Text = ""
            previousText = EmployeeComboBox.Text
            EmployeeComboBox.DataSource = Nothing

            If DatabaseUpdater.AlreadyResolved Then

                query = ResourceStrings.LookupString(157725) & 1 & ResourceStrings.LookupString(158140)
            Else
                query = ResourceStrings.LookupString(158120) & 1 & ResourceStrings.LookupString(158008)
            End If

            FillComboBox(query, EmployeeComboBox)

            ' Resetting the selection stops OnComboSelectionChanged from adding an item straight
            ' after the refill.
            EmployeeComboBox.SelectedIndex = -1
            EmployeeComboBox.SelectedItem = -1
            EmployeeComboBox.SelectedText = Nothing

            EmployeeComboBox.Text = previousText

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds an item only for rows that the filter finds nowhere in GridData.Tabelle. An employee
    ''' already present in the grid data is therefore left out of the list.
    ''' </summary>
    Private Sub FillComboBox(query As String, cmb As ComboBox)

        Dim db As New DBDaten(AppGlobals.FDB)

        Try

            db.HoleDaten(query, True, False)
            cmb.DataBindings.Clear()
            cmb.Items.Clear()

            For Each row As DataRow In db.Tabelle.Rows
                Dim matches() As DataRow = GridData.Tabelle.Select(ResourceStrings.LookupString(380936) & row(ResourceStrings.LookupString(81017)).ToString)
                If matches.Count < 1 Then
                    ' Each item pairs the ID column with a display column. Its Value is what
                    ' AddAssignment later receives.
                    cmb.Items.Add(New AppGlobals.ComboItem(row(ResourceStrings.LookupString(81017)).ToString, row(ResourceStrings.LookupString(157971)).ToString))
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' With AcceptButton and CancelButton cleared, Enter and Escape reach the focused control
    ''' instead of the form's buttons. SetDialogButtons sets them back to the panel's buttons.
    ''' </summary>
    Private Sub ResetDefaultButtons(sender As Object, e As EventArgs)
        CancelButton = Nothing
        AcceptButton = Nothing
    End Sub

    Private Sub SetDialogButtons(sender As Object, e As EventArgs)
        Try
            EmployeeComboBox.Text = ""

            AcceptButton = ZweiButtonPanel.btnOK

            CancelButton = ZweiButtonPanel.btnClose
            Exit Sub
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while an item is selected. Escape clears and refills the list, and any other key
    ''' adds the selected employee.
    ''' </summary>
    Private Sub OnComboKeyDown(sender As Object, e As KeyEventArgs)
        If Not EmployeeComboBox.SelectedIndex = -1 Then
            If e.KeyCode = Keys.Escape Then
                EmployeeComboBox.Text = ""
                ResetComboBox()
            Else
                If Not EmployeeComboBox.SelectedIndex < 0 Then
                    AddAssignment(CType(EmployeeComboBox.SelectedItem, AppGlobals.ComboItem).Value.ToString)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picking an entry adds it at once. Afterwards ResetComboBox sets SelectedIndex back to -1.
    ''' </summary>
    Private Sub OnComboSelectionChanged(sender As Object, e As EventArgs)
        If Not EmployeeComboBox.SelectedIndex < 0 Then
            AddAssignment(CType(EmployeeComboBox.SelectedItem, AppGlobals.ComboItem).Value.ToString)
        End If
    End Sub

    ''' <summary>
    ''' For each ID in the separated list, the ID is added to _selectedIds2, the employee is looked
    ''' up, and a GridData row is built and stored at once. For example, two IDs give two rows, each
    ''' linked to ObjID.
    ''' </summary>
    Private Sub AddAssignment(selection As String)

        Try

            Dim db As New DBDaten(AppGlobals.FDB)
            Dim ids() As String = Split(selection, ResourceStrings.LookupString(58150))
            For Each idText In ids
                Dim employeeId As String
                employeeId = idText

                ' CInt throws on a non-numeric part. IDs handled before that part stay added,
                ' because each one is stored inside the loop.
                _selectedIds2.Add(CInt(employeeId))
                Dim query As String = ResourceStrings.LookupString(381054) & CInt(employeeId).ToString
                db.HoleDaten(query, True, False)

                Dim newRow As DataRow = GridData.Tabelle.NewRow()
                newRow(ResourceStrings.LookupString(336138)) = employeeId
                newRow(ResourceStrings.LookupString(49557)) = ObjID
                ' Two columns are copied from the first lookup row. If the lookup returns no rows,
                ' Rows(0) throws and the Catch reports it.
                newRow(ResourceStrings.LookupString(16143)) = db.Tabelle.Rows(0)(ResourceStrings.LookupString(16143))
                newRow(ResourceStrings.LookupString(16170)) = db.Tabelle.Rows(0)(ResourceStrings.LookupString(16170))

                GridData.Tabelle.Rows.Add(newRow)
                GridData.Speichern("", Nothing)
            Next
            ZweiButtonPanel.HasChanged = True

            EmployeeComboBox.Text = ""
            ' Refilling the combo box removes the employees just added, because FillComboBox skips
            ' IDs already found in GridData.
            ResetComboBox()

            ThirdGrid.ClearSelection()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
