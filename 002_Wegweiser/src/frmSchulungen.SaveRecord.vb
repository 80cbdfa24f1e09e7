' Saves the training record shown on the form together with the session rows in its grid, and lets
' the user add a new location or a new participant or trainer through child dialogs and then
' select that entry in the matching combo box. SaveRecord validates the fields, writes the form
' values into row iCpy of Database.Tabelle and stores it with Database.Speichern. Once ObjID holds
' an id, it syncs each grid row as a delete, update or insert through a second DBDaten. Both add
' handlers offer to run SaveRecord first while ObjID is empty. ClearLists refills the combos,
' LoadSelections selects the stored ids, and SelectQualifications returns ids chosen in a
' qualification dialog.
Imports lorreVel.clsJvErr
Imports lorreVel

Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after every check passes, Speichern returns 0 and the grid loop finishes.
    ''' Each early exit sets IsSaved to False. Any exception is reported through jvErr and the
    ''' function returns False without touching IsSaved.
    ''' </summary>
    Private Function SaveRecord() As Boolean
        Dim myReturn As Boolean = False
        ' rwCurr is reused in turn for the new main row, the saved row and each new session row.
        ' iCpy is the index in Database.Tabelle that receives the form values. blDoCpy is True
        ' only when a copy row was just added in this call.
        Dim rwCurr As DataRow, iCpy As Integer, blDoCpy As Boolean

        Try
            'check mandatory fields
            If lorreVel.modShared.NamemitSonderzeichen(DescriptionTextBox, False, True) Then IsSaved = False : Return myReturn
            ' Trim makes text made only of spaces count as empty.
            If Trim(DescriptionTextBox.Text) = vbNullString Then MsgBox(ResourceStrings.LookupString(371423), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, ResourceStrings.LookupString(208246)) : IsSaved = False : DescriptionTextBox.Focus() : Return myReturn

            ' A picker whose CustomFormat equals this lookup string is treated as having no date;
            ' SelectQualifications falls back to Today in that state. An empty end date paired
            ' with a set start date is rejected.
            If EndDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) And Not StartDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                MsgBox(ResourceStrings.LookupString(371245), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, ResourceStrings.LookupString(371276))
                EndDateTime.Datum.Select() : IsSaved = False
                Return myReturn
            End If

            ' The two dates are compared only when both pickers hold a date. For example, a start
            ' of the 1st and an end of the 5th gives Start < End, so the save stops here.
            If Not EndDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) And Not StartDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then
                If StartDateTime.Datum.Value < EndDateTime.Datum.Value Then
                    MsgBox(ResourceStrings.LookupString(371619), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, ResourceStrings.LookupString(208246))
                    StartDateTime.Datum.Select() : IsSaved = False : Return myReturn
                End If
            End If

            ' The three combos are checked in order: Course, then Trainer, then Room. The first
            ' invalid selection ends the save.
            If Not DatabaseUpdater.IsComboSelectionValid(CourseComboBox) Then IsSaved = False : Return myReturn        'Schulungsort
            If Not DatabaseUpdater.IsComboSelectionValid(TrainerComboBox) Then IsSaved = False : Return myReturn       'Durchführung von
            If Not DatabaseUpdater.IsComboSelectionValid(RoomComboBox) Then IsSaved = False : Return myReturn          'Thema 1

            'SCHULUNG
            iCpy = 0
            blDoCpy = False

            ' Is Nothing is stricter than the later = vbNullString tests, which in VB also match
            ' an empty string.
            If ObjID Is Nothing Then

                ' Only a True answer lets the save go on. Otherwise focus returns to the
                ' description and nothing has been added to the table yet.
                If DocumentTools.ConfirmExistingRecord(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(53036), DescriptionTextBox.Text, ResourceStrings.LookupString(371680), "") Then
                Else
                    DescriptionTextBox.Focus()
                    IsSaved = False
                    Return myReturn
                End If

                ' The new row starts with only the description. The remaining columns are filled
                ' in below through Rows(iCpy).
                rwCurr = Database.Tabelle.NewRow
                rwCurr.Item(ResourceStrings.LookupString(53036)) = DescriptionTextBox.Text
                Database.Tabelle.Rows.Add(rwCurr)

                ' Every statement after Then, including the nested If, depends on doCopy. Rows(1)
                ' is the row just added only when the table held exactly one row before it.
                If doCopy Then iCpy = 1 : blDoCpy = True : If ParentObjectId IsNot Nothing Then Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(1777)) = ParentObjectId
            End If

            ' In copy mode with two rows, the form values go to row 1 even when ObjID was already
            ' set.
            If doCopy Then If Database.Tabelle.Rows.Count = 2 Then iCpy = 1
            ' A fresh copy is always stored as inactive, with 0, whatever the check box shows.
            If ActiveCheckBox.Checked And Not blDoCpy Then
                Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(79913)) = 1
            Else
                Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(79913)) = 0
            End If
            DatabaseUpdater.SaveControlsToRow(Database.Tabelle.Rows(iCpy), Me.Controls)
            ' An empty field is stored as DBNull rather than as an empty string.
            If txtMaximal.Text.Length > 0 Then
                Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(152260)) = txtMaximal.Text
            Else
                Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(152260)) = DBNull.Value
            End If

            Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.Aktiv
            ' The timestamp and user always go to row 0. In copy mode they land on the source row,
            ' while the other values go to row 1.
            Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14400)) = Now
            Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14774)) = lorreVel.modShared.getUserName
            ' Comparing with Nothing tests against the default value of OrgId's type. When it is
            ' set, the value is also kept in ParentObjectId as a string.
            If OrgId <> Nothing Then
                Database.Tabelle.Rows(iCpy).Item(ResourceStrings.LookupString(1777)) = OrgId
                ParentObjectId = CStr(OrgId)
            End If
            ' Only a zero result from Speichern leads on to reading the new id and taking the
            ' record lock; any other result ends the save as failed. CInt throws if the id is not
            ' numeric.
            If Database.Speichern(Me.Name, Nothing) = 0 Then
                ' For a new record, the id is read back from the saved row and the record lock is
                ' taken with it.
                If ObjID = vbNullString Then
                    rwCurr = Database.Tabelle.Rows(iCpy)
                    ObjID = rwCurr.Item(ResourceStrings.LookupString(79908)).ToString

                    SaveResult = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80083), ResourceStrings.LookupString(371666), CInt(ObjID), ResourceStrings.LookupString(370651), ParameterState, True)

                End If
            Else
                ' When Speichern returns anything other than 0, the save fails without a message
                ' here.
                IsSaved = False : Return myReturn
            End If

            ' Sessions are synced only when the main record has an id, because that id is written
            ' into every inserted session row.
            If ObjID = vbNullString Then
            Else
                Dim DBThema As DBDaten, iQua As Integer, iDurch As Integer

                DBThema = New DBDaten(AppGlobals.FDB)

                ' Cell 4 holds the session's stored id, or -1 for a row not yet stored. Hidden
                ' rows with an id are deleted, and visible rows with an id get cell 1 written
                ' back. Visible rows with -1 are inserted. In copy mode, deletes and updates are
                ' skipped.
                For Each drRow As DataGridViewRow In SessionGrid.Rows

                    ' The cell text is converted implicitly to Integer. Non-numeric text throws,
                    ' and the outer Catch takes over after earlier rows have already been saved.
                    iQua = drRow.Cells(3).Value.ToString
                    iDurch = drRow.Cells(4).Value.ToString

                    ' Example: a row with id 12 that is hidden and not in copy mode loads session
                    ' 12 and deletes it.
                    If (iDurch > -1) And (drRow.Visible = False) And Not doCopy Then

                        ' The query is built by appending the id to the lookup string. The row is
                        ' changed only if the load returns at least one row.
                        DBThema.HoleDaten(ResourceStrings.LookupString(371655) & iDurch, True, False)
                        If DBThema.AnzahlZeilen > 0 Then
                            DBThema.Tabelle.Rows(0).Delete()

                            DBThema.Speichern("", Nothing)
                        End If
                    End If

                    If (iDurch > -1) And (drRow.Visible) And Not doCopy Then

                        DBThema.HoleDaten(ResourceStrings.LookupString(371655) & iDurch, True, False)
                        If DBThema.AnzahlZeilen > 0 Then
                            DBThema.Tabelle.Rows(0).Item(ResourceStrings.LookupString(369973)) = drRow.Cells(1).Value

                            DBThema.Speichern("", Nothing)
                        End If
                    End If

                    ' And binds tighter than Or, so this reads (iDurch = -1 And Visible) Or
                    ' (blDoCpy And Visible). When doCopy is set but no copy row was added in this
                    ' call, visible rows with an id are neither updated nor inserted.
                    If iDurch = -1 And drRow.Visible Or (blDoCpy And drRow.Visible) Then
                        ' The table is reloaded before each insert. Rows(0) is the added row only
                        ' when this load returned no rows.
                        DBThema.HoleDaten(ResourceStrings.LookupString(371498), True, False)
                        rwCurr = DBThema.Tabelle.NewRow()
                        rwCurr.Item(ResourceStrings.LookupString(79908)) = ObjID
                        rwCurr.Item(ResourceStrings.LookupString(14053)) = drRow.Cells(3).Value
                        rwCurr.Item(ResourceStrings.LookupString(369973)) = drRow.Cells(1).Value
                        DBThema.Tabelle.Rows.Add(rwCurr)

                        DBThema.Speichern("", Nothing)
                        drRow.Cells(ResourceStrings.LookupString(370470)).Value = DBThema.Tabelle.Rows(0).Item(0)
                    End If
                Next

            End If

            ' On success the controls are refreshed and the change flag is cleared, so the button
            ' bar no longer shows pending edits.
            RefreshControlStates()
            ButtonBar.HasChanged = False
            IsSaved = True
            myReturn = True

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return myReturn
    End Function

    ''' <summary>
    ''' While the record has no id, the user is asked before anything else happens. Yes runs
    ''' SaveRecord and then opens the location dialog; No leaves without changes.
    ''' </summary>
    Private Sub AddLocation(e As Object, g As System.EventArgs) Handles SaveButton.Click
        Try
            Dim blDoAdd As Boolean = (ObjID = vbNullString)

            If blDoAdd Then
                If MsgBox(ResourceStrings.LookupString(371579), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.Yes Then
                    'SAVE
                    SaveRecord()
                Else
                    Exit Sub
                End If
            End If

            ' The location dialog opens in Neu mode with no id. The fade calls wrap the modal
            ' ShowDialog.
            Dim SO As New frmSchulungsort
            SO.ObjAction = Gefährdungsbeurteilungen.EditMode.Neu
            SO.ObjID = Nothing
            FadeEffect.BeginFadeIn(Me, False)
            SO.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
            ' An empty id after the dialog closes means no location was created.
            If SO.ObjID = vbNullString Then
                Exit Sub
            Else
                ' Liste neu befüllen durch einfügen neuer Sch.ort
                Dim db As DBDaten, rfw As DataRow
                Dim StrOrt As String, strName2 As String

                db = New DBDaten(AppGlobals.FDB)
                ' Rows(0) expects the new location to be found. An empty result throws and is
                ' reported by the Catch.
                db.HoleDaten(ResourceStrings.LookupString(371543) & SO.ObjID, True, False)
                rfw = db.Tabelle.Rows(0)
                StrOrt = rfw.Item(ResourceStrings.LookupString(369722)).ToString
                strName2 = Nothing
                ' The second name is appended after the separator only when it is neither DBNull
                ' nor empty.
                If Not rfw.Item(ResourceStrings.LookupString(369711)) Is DBNull.Value Then strName2 = rfw.Item(ResourceStrings.LookupString(369711)).ToString
                If strName2 = vbNullString Then
                    CourseComboBox.Items.Add(New AppGlobals.ComboItem(SO.ObjID, StrOrt))
                Else
                    CourseComboBox.Items.Add(New AppGlobals.ComboItem(SO.ObjID, StrOrt & ResourceStrings.LookupString(10201) & strName2))
                End If

            End If
            ' Reached only after an item was added, because the empty-id branch exits first. This
            ' selects that new item.
            CourseComboBox.SelectedIndex = CourseComboBox.Items.Count - 1

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same save-first prompt as AddLocation. Then iAuswahl from the choice dialog
    ''' decides: 2 leaves, 1 picks an existing person from a list, and 0 creates a new one.
    ''' </summary>
    Private Sub AddTrainee(e As Object, g As System.EventArgs) Handles CancelButton.Click
        Try
            Dim blDoAdd As Boolean = (ObjID = vbNullString)

            If blDoAdd Then
                If MsgBox(ResourceStrings.LookupString(370872), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.Yes Then
                    'SAVE
                    SaveRecord()
                Else
                    Exit Sub
                End If
            End If
            Dim AM As frmMitarbeiter_II

            Dim frm As New lorreVel.frmAuswahl
            frm.strHelp = Me.Name
            frm.Text = ResourceStrings.LookupString(370914)
            frm.lblAuswahl.Text = ResourceStrings.LookupString(370898)
            frm.btn1.Visible = True
            frm.btn2.Visible = True
            frm.btn3.Visible = True
            frm.btn1.Text = ResourceStrings.LookupString(370813)
            frm.btn2.Text = ResourceStrings.LookupString(370790)
            frm.btn3.Text = ResourceStrings.LookupString(462)
            frm.strTool1 = ResourceStrings.LookupString(370792)
            frm.strTool2 = ResourceStrings.LookupString(371131)
            frm.strTool3 = ResourceStrings.LookupString(462)

            ' Each button image is scaled to a ThumbnailSize square.
            frm.btn1.Image = My.Resources.Transfer_Education.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            frm.btn2.Image = My.Resources.Organisation_Users.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            frm.btn3.Image = My.Resources.Document_Image.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            frm.ShowDialog()

            Select Case frm.iAuswahl
                Case 2
                    Exit Sub

                Case 1  ' keine MA in der reg MA). Es wird ein  Auswahlfester für zugelassene Mitarbeiter gefüllt und dargestellt

                    Dim StrMa As String, DBMa As lorreVel.DBDaten, liTUe As New List(Of Int32)

                    StrMa = ResourceStrings.LookupString(371184)
                    DBMa = New lorreVel.DBDaten(AppGlobals.FDB)
                    DBMa.HoleDaten(StrMa, True, False)
                    ' The ids are read as text and converted to Int32 as they are added. liTUe is
                    ' passed to the selection dialog below.
                    For Each rwFrr As DataRow In DBMa.Tabelle.Rows
                        liTUe.Add(rwFrr.Item(ResourceStrings.LookupString(81017)).ToString)
                    Next

                    ' A Nothing result means the selection was cancelled. Otherwise the result is
                    ' appended to a filter string.
                    Dim strTN As String = PrintHelpers.ShowSelectionDialogWithUnit(AppGlobals.SelectedTabNames.Mitarbeiter, False, 0, False, False, False, _selectedIds, "", "", liTUe)

                    If strTN Is Nothing Then
                    Else

                        ' dgkf(0) requires at least one matching row. No match throws and is
                        ' reported by the Catch.
                        Dim dgkf As DataRow() = DBMa.Tabelle.Select(ResourceStrings.LookupString(370976) & strTN)
                        ' The flag is saved at once through DBMa, independent of the form's own
                        ' save. The person then goes into cboRefNr as name, separator and second
                        ' field.
                        dgkf(0).Item(ResourceStrings.LookupString(49610)) = 1  ' Nachträglichen Zeile gekzeichet
                        DBMa.Speichern("", Nothing)

                        cboRefNr.Items.Add(New AppGlobals.ComboItem(dgkf(0).Item(ResourceStrings.LookupString(81017)), dgkf(0).Item(ResourceStrings.LookupString(12576)).ToString & ResourceStrings.LookupString(10201) & dgkf(0).Item(ResourceStrings.LookupString(12600)).ToString))
                        cboRefNr.SelectedIndex = cboRefNr.Items.Count - 1

                    End If

                Case 0 ' In reg Mitarbeiter der Ersteller dieses Auswahlfensters neuen Mitarbeiter anlegen und dann einlesen
                    AM = New frmMitarbeiter_II
                    AM.ObjAction = Gefährdungsbeurteilungen.EditMode.Neu
                    AM.ObjID = Nothing
                    FadeEffect.BeginFadeIn(Me, False)

                    ' The new-person dialog is preset with ThirdCheckBox checked and bVonSchulung
                    ' set before it opens.
                    AM.ThirdCheckBox.Checked = True
                    AM.bVonSchulung = True
                    AM.ShowDialog()
                    FadeEffect.BeginFadeOut(Me)

                    If AM.ObjID = vbNullString Then
                        Exit Sub
                    Else
                        ' CInt throws on a non-numeric id. The label returned becomes the text of
                        ' the new TrainerComboBox item, which is then selected.
                        Dim sspl As String = DatabaseMaintenance.GetDisplayLabel(CInt(AM.ObjID))
                        TrainerComboBox.Items.Add(New AppGlobals.ComboItem(AM.ObjID, sspl))
                        TrainerComboBox.SelectedIndex = TrainerComboBox.Items.Count - 1

                    End If

            End Select

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' All three combos are cleared before the three loaders run, so items from the earlier fill
    ''' are gone.
    ''' </summary>
    Private Sub ClearLists()
        Try
            RoomComboBox.Items.Clear()
            TrainerComboBox.Items.Clear()
            CourseComboBox.Items.Clear()

            LoadDataCombo()
            LoadScheduleCombo()
            LoadCourseCombo()

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when there are no rows. For each of the three id columns in row 0 that is not
    ''' DBNull, it selects the first combo item with the same Value. If nothing matches, the current
    ''' selection stays.
    ''' </summary>
    Private Sub LoadSelections()
        Try
            If Database.AnzahlZeilen = 0 Then
            Else

                Dim itm As AppGlobals.ComboItem
                Dim iSettOrt As Boolean = (Not Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(369892)) Is DBNull.Value)
                If iSettOrt Then
                    ' The stored value goes through ToString and is converted implicitly to
                    ' Integer. For example, "17" selects the item whose Value is 17.
                    Dim iSOrt As Integer = Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(369892)).ToString
                    For c As Integer = 0 To CourseComboBox.Items.Count - 1
                        itm = CourseComboBox.Items.Item(c)
                        If iSOrt = itm.Value Then
                            CourseComboBox.SelectedIndex = c
                            Exit For
                        End If
                    Next
                End If

                Dim iSettMa As Boolean = (Not Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135745)) Is DBNull.Value)
                If iSettMa Then
                    Dim iSpl As Integer = Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(135745)).ToString
                    For c As Integer = 0 To TrainerComboBox.Items.Count - 1
                        itm = TrainerComboBox.Items.Item(c)
                        If itm.Value = iSpl Then
                            TrainerComboBox.SelectedIndex = c
                            Exit For
                        End If
                    Next
                End If

                If Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(54450)) Is DBNull.Value Then
                Else
                    Dim iQ As Integer = Database.Tabelle.Rows(0).Item(ResourceStrings.LookupString(54450)).ToString
                    For c As Integer = 0 To RoomComboBox.Items.Count - 1
                        itm = RoomComboBox.Items.Item(c)
                        If itm.Value = iQ Then
                            ' _isLoading is True only while this selection is set, so code that
                            ' reads the flag can tell this change apart from a user's choice.
                            _isLoading = True
                            RoomComboBox.SelectedIndex = c
                            _isLoading = False
                            Exit For
                        End If
                    Next

                End If

            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Needs a selected RoomComboBox item. With none, reading Value throws, and this function has
    ''' no Catch, so the exception reaches the caller. Returns the ids that ParseSelectedIds builds
    ''' from the dialog's selection.
    ''' </summary>
    Private Function SelectQualifications() As List(Of Int32)

        Dim rfw As AppGlobals.ComboItem = RoomComboBox.SelectedItem

        Dim iQId As Int32 = rfw.Value

        Dim frmQua As New frmQualifVergabe
        Dim dtDat As Date

        ' An unset start picker falls back to today's date as the expiry passed to the dialog.
        If StartDateTime.Datum.CustomFormat = ResourceStrings.LookupString(29325) Then dtDat = Today Else dtDat = StartDateTime.Datum.Value

        With frmQua
            .frmType = 1
            .intQualiId = iQId
            .strQuali = ResourceStrings.LookupString(81434) & RoomComboBox.SelectedItem.ToString
            .Ablaufdatum = dtDat
            .LiTeilnehmer = _selectedIds
            .liTUe2 = Bookings
            .vId = ObjID
            ' vonDat is taken from EndDateTime and bisDat from StartDateTime. ParseSelectedIds
            ' receives the dates in the same order, so the two stay in step. Both read Value even
            ' when a picker is unset.
            .vonDat = EndDateTime.Datum.Value.ToShortDateString
            .bisDat = StartDateTime.Datum.Value.ToShortDateString
            .ShowDialog()
        End With

        Dim liIDs As List(Of Integer) = DocumentTools.ParseSelectedIds(Bookings, frmQua.selectedIds, EndDateTime.Datum.Value.ToShortDateString, StartDateTime.Datum.Value.ToShortDateString)

        Return liIDs
    End Function


End Class
