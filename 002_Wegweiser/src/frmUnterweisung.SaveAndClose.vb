' Saves a training record edited in this form, and handles the buttons that add participants, add
' a person to the category list and open document management. Speichern checks the inputs and
' writes the main row through MainData. It then stores the participant grid through a separate
' DBDaten instance, adding, updating or deleting one row per grid line. The handlers call
' Speichern first when the record has no ObjID yet, because each of them needs the saved key. The
' handlers and Speichern share state through the form fields Participants, Schedules, _removedIds,
' ObjID, doCopy and SaveSucceeded. Schliessen saves if needed, refreshes the daily appointment
' overview and closes with DialogResult OK.
Imports lorreVel

Partial Public Class frmUnterweisung
    Inherits Form

#Region "Declarations"
    ''' <summary>
    ''' Filled only after a never-saved record is first written successfully, from AcquireRecordLock
    ''' called with the new ObjID and the form's Mode.
    ''' </summary>
    Private RecordLock As DatabaseMaintenance.LockResult
#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Returns True and sets SaveSucceeded only when every check and both save stages finish. Each
    ''' failed check sets SaveSucceeded to False and leaves with the return value still False. An
    ''' exception is reported through clsJvErr.jvErr and also leaves the return value False.
    ''' </summary>
    Public Function Speichern() As Boolean
        Speichern = False
        Try
            'Teste auf Sonderzeichen
            If modShared.NamemitSonderzeichen(SecondaryInputTextBox, False, True) = True Then
                SaveSucceeded = False
                Exit Function
            End If
            ' Test auf leere Bezeichnung
            If Trim(SecondaryInputTextBox.Text) = vbNullString Then
                ' Trim makes a text of only blanks count as empty, so "   " is rejected here just
                ' like "".
                MsgBox(ResourceStrings.LookupString(467389), vbInformation + vbOKOnly, ResourceStrings.LookupString(208246))
                SaveSucceeded = False
                Call SecondaryInputTextBox.Focus()
                Exit Function
            End If
            ' Rejects the state where EndDateTimePicker shows the looked-up format but
            ' StartDateTimePicker does not. Only this combination is refused; both showing it, or
            ' only the start picker showing it, passes.
            If EndDateTimePicker.Datum.CustomFormat = ResourceStrings.LookupString(29325) And StartDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
                MsgBox(ResourceStrings.LookupString(371245), vbExclamation, ResourceStrings.LookupString(371276))
                EndDateTimePicker.Datum.Select()
                SaveSucceeded = False
                Exit Function
            End If
            ' The order check runs only when neither picker's text equals that looked-up string.
            ' StartDateTimePicker must hold a date no earlier than EndDateTimePicker: with end
            ' 01.03 and start 28.02 the save stops and focus goes to the start picker.
            If StartDateTimePicker.Datum.Text <> ResourceStrings.LookupString(29325) And EndDateTimePicker.Datum.Text <> ResourceStrings.LookupString(29325) Then
                If StartDateTimePicker.Datum.Value < EndDateTimePicker.Datum.Value Then
                    Dim strMeld As String = ResourceStrings.LookupString(467452)
                    MsgBox(strMeld, vbInformation + vbOKOnly, ResourceStrings.LookupString(208246))
                    Call StartDateTimePicker.Datum.Select()
                    SaveSucceeded = False
                    Exit Function
                End If
            End If
            If DatabaseUpdater.IsComboSelectionValid(CategoryComboBox) = False Then
                SaveSucceeded = False
                Exit Function
            End If
            If DatabaseUpdater.IsComboSelectionValid(ModeComboBox) = False Then
                SaveSucceeded = False
                Exit Function
            End If
            'Speichern--------------------------------------------------------------------------------------------
            Dim NewRow As System.Data.DataRow
            Dim intROW As Integer = 0
            Dim catnew As Boolean = False 'Pruefung ob neu gespeichert wurde
            ' An ObjID equal to vbNullString marks a record that has never been saved. Only then
            ' is a new row added, after ConfirmExistingRecord approves the entered name.
            If ObjID = vbNullString Then
                'Prüfung ob Neuer Mitarbeiter
                If Not DocumentTools.ConfirmExistingRecord(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(53036), SecondaryInputTextBox.Text, ResourceStrings.LookupString(467250), "") Then
                    Call SecondaryInputTextBox.Focus()
                    SaveSucceeded = False
                    Exit Function
                End If
                NewRow = MainData.Tabelle.NewRow
                NewRow.Item(ResourceStrings.LookupString(53036)) = SecondaryInputTextBox.Text
                MainData.Tabelle.Rows.Add(NewRow)
                ' In copy mode the table already holds the source row at index 0, so the new row
                ' lands at index 1. It takes over the organisation column of the source row, and
                ' catnew marks the copy for the participant stage.
                If doCopy Then
                    intROW = 1
                    catnew = True
                    MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(1777)) = MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777))
                End If
            End If
            ' Also covers a copied record whose ObjID is already set: with exactly two rows, the
            ' second row is the one being edited.
            If doCopy Then
                If MainData.Tabelle.Rows.Count = 2 Then intROW = 1
            End If

            ' A freshly copied record always gets 0 in this column, even when OptionCheckBox is
            ' ticked.
            If OptionCheckBox.Checked = True And catnew = False Then
                MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(81055)) = 1
            Else
                MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(81055)) = 0
            End If

            ' SaveControlsToRow fills the row from the form controls first. The following lines
            ' then overwrite the state, timestamp and user columns, so those values always come
            ' from here rather than from a control.
            Call DatabaseUpdater.SaveControlsToRow(MainData.Tabelle.Rows(intROW), MyBase.Controls)
            MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(14425)) = DatabaseUpdater.Zustand.Geaendert
            MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(14400)) = Now
            MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(14774)) = modShared.getUserName()
            ' OrgId 0 leaves the organisation column as it is, for example the value copied from
            ' the source row above.
            If OrgId <> 0 Then MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(1777)) = OrgId
            Dim cMA As AppGlobals.ComboItem
            Dim iiiistBezug As Integer = -1
            iiiistBezug = CategoryComboBox.SelectedIndex
            ' SelectedIndex -1 (nothing chosen) stores DBNull instead of a combo value; the same
            ' rule applies to ModeComboBox below.
            If iiiistBezug > -1 Then
                cMA = CategoryComboBox.SelectedItem
                MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(135765)) = cMA.Value
            Else
                MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(135765)) = DBNull.Value
            End If
            iiiistBezug = ModeComboBox.SelectedIndex
            If iiiistBezug > -1 Then
                Dim cU As AppGlobals.ComboItem
                cU = ModeComboBox.SelectedItem
                MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(54418)) = cU.Value
            Else
                MainData.Tabelle.Rows(intROW).Item(ResourceStrings.LookupString(54418)) = DBNull.Value
            End If

            ' A return value of 0 is the only path that continues. For a new record, the first
            ' column of the saved row is read back as ObjID and a record lock is taken on it. Any
            ' other return value ends the save with SaveSucceeded False.
            If MainData.Speichern(Me.Name, Nothing) = 0 Then
                If ObjID = vbNullString Then
                    NewRow = MainData.Tabelle.Rows(intROW)
                    ObjID = NewRow(0).ToString
                    RecordLock = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80151), ResourceStrings.LookupString(81071), CInt(ObjID), ResourceStrings.LookupString(467475), Mode, True)
                End If
            Else
                SaveSucceeded = False
                Exit Function
            End If
            'Speichern der Teilnehmer
            If ObjID <> vbNullString Then
                Dim cdE As New DBDaten(AppGlobals.FDB)
                ' Column 3 of each grid row holds the person id and column 4 holds the stored
                ' entry key; -1 marks a line added in this session and not yet stored. Rows added
                ' in ShowParticipantSelection are created with -1 there.
                For Each rowObj As DataGridViewRow In Me.EntriesGrid.Rows
                    Dim intSchulung As Integer = CInt(rowObj.Cells(3).Value.ToString)
                    Dim intAnsprechpartner As Integer = CInt(rowObj.Cells(4).Value.ToString)
                    ' A stored entry whose row was hidden is deleted, but only outside copy mode.
                    ' In copy mode the entries belong to the source record and must stay
                    ' untouched.
                    If intAnsprechpartner > -1 And rowObj.Visible = False And doCopy = False Then
                        'wird auch entfernt wenn man einträge ausblendet, kann aber auch ein user feature sein
                        cdE.HoleDaten(ResourceStrings.LookupString(467232) & intAnsprechpartner, True, False)
                        If cdE.AnzahlZeilen > 0 Then
                            cdE.Tabelle.Rows(0).Delete()
                            cdE.Speichern("", Nothing)
                        End If
                    End If
                    ' A visible stored entry only gets the value of grid cell 1 written back to
                    ' its database row.
                    If intAnsprechpartner > -1 And rowObj.Visible = True And doCopy = False Then
                        cdE.HoleDaten(ResourceStrings.LookupString(467232) & intAnsprechpartner, True, False)
                        If cdE.AnzahlZeilen > 0 Then
                            cdE.Tabelle.Rows(0).Item(ResourceStrings.LookupString(369973)) = rowObj.Cells(1).Value
                            cdE.Speichern("", Nothing)
                        End If
                    End If
                    ' New visible rows are inserted. In a fresh copy every visible row is
                    ' inserted, so the copy gets its own entries instead of sharing those of the
                    ' source. After saving, the key read from the first row of the reloaded table
                    ' is written into the grid row.
                    If (intAnsprechpartner = -1 And rowObj.Visible = True) Or (catnew = True And rowObj.Visible = True) Then
                        cdE.HoleDaten(ResourceStrings.LookupString(467309), True, False)
                        Dim rowE As DataRow = cdE.Tabelle.NewRow
                        rowE.Item(ResourceStrings.LookupString(81071)) = ObjID
                        rowE.Item(ResourceStrings.LookupString(14053)) = rowObj.Cells(3).Value
                        rowE.Item(ResourceStrings.LookupString(369973)) = rowObj.Cells(1).Value
                        cdE.Tabelle.Rows.Add(rowE)
                        cdE.Speichern("", Nothing)
                        rowObj.Cells(ResourceStrings.LookupString(370470)).Value = cdE.Tabelle.Rows(0).Item(0)
                    End If
                Next
            End If
            ' Clearing HasChanged after a full save keeps Schliessen from saving again.
            DialogButtons.HasChanged = False
            SaveSucceeded = True
            Speichern = True
        Catch myEX As Exception
            clsJvErr.jvErr(myEX, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Opens frmUnterwNachweisVergabe for the measure chosen in ModeComboBox and returns the
    ''' participants whose measure the dialog added. The ids are filtered from Schedules by
    ''' ParseSelectedIds over the same period.
    ''' </summary>
    Private Function SelectEvidenceIds() As List(Of Integer)
        Dim cM As AppGlobals.ComboItem
        Dim intMassnahmeID As Integer
        Dim bisDat As DateTime
        cM = ModeComboBox.SelectedItem
        intMassnahmeID = cM.Value
        Dim dlg As New frmUnterwNachweisVergabe()
        ' When StartDateTimePicker does not show the looked-up format, its date becomes the expiry
        ' date passed to the dialog; otherwise today's date is used.
        Dim bTemplart As Boolean = StartDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325)

        dlg.frmType = 1 'kein Nachweis, sondern Maßnahmen
        dlg.intUNachweisId = intMassnahmeID
        dlg.strUNachweis = ModeComboBox.SelectedItem.ToString
        If bTemplart Then
            bisDat = StartDateTimePicker.Datum.Value
        Else
            bisDat = DateTime.Today()
        End If

        dlg.Ablaufdatum = bisDat
        dlg.LiTeilnehmer = Participants
        dlg.liTUe2 = Schedules
        dlg.vId = ObjID
        ' Converting through ToShortDateString and CDate drops the time of day, so 14:30 on a day
        ' becomes midnight. vonDat comes from EndDateTimePicker and bisDat from
        ' StartDateTimePicker.
        dlg.vonDat = CDate(EndDateTimePicker.Datum.Value.ToShortDateString)
        dlg.bisDat = CDate(StartDateTimePicker.Datum.Value.ToShortDateString)
        dlg.ShowDialog()
        'nur die Teilnehmer zurück geben, deren Maßnahme hinzugefügt wurde
        Dim liTeilnehmer As List(Of Integer) = DocumentTools.ParseSelectedIds(Schedules, dlg.selectedIds, CDate(EndDateTimePicker.Datum.Value.ToShortDateString), CDate(StartDateTimePicker.Datum.Value.ToShortDateString))
        Return liTeilnehmer
    End Function
#End Region

#Region "Ereignisse"
    ''' <summary>
    ''' A record without ObjID must be saved first, after the user confirms. Declining, or a failed
    ''' save, leaves the handler without any change.
    ''' </summary>
    Private Sub ShowParticipantSelection(sender As Object, e As EventArgs) Handles AddAssignmentButton.Click
        Dim strTeilnehmer As String = Nothing
        If ObjID = vbNullString Then
            If MsgBox(ResourceStrings.LookupString(468648), MsgBoxStyle.YesNo, ResourceStrings.LookupString(468725)) = MsgBoxResult.Yes Then
                Speichern()
                If Not SaveSucceeded Then Exit Sub
            Else
                Exit Sub
            End If
        End If
        ' The Finally block calls BeginFadeOut on every exit taken inside this Try, including the
        ' early Exit Sub lines.
        Try
            ''''''Hauptmenü: Auswahl spezieller Massnahmen-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Dim fs As New frmAuswahl
            Dim intTeil As Integer = 0
            fs.strHelp = Me.Name
            fs.Text = ResourceStrings.LookupString(370967)
            fs.lblAuswahl.Text = ResourceStrings.LookupString(468702)
            fs.btn1.Visible = True
            fs.btn2.Visible = True
            fs.btn3.Visible = True
            fs.btn1.Text = ResourceStrings.LookupString(372403)
            fs.btn2.Text = ResourceStrings.LookupString(372411)
            fs.btn3.Text = ResourceStrings.LookupString(372396)
            fs.strTool1 = ResourceStrings.LookupString(372382)
            fs.strTool2 = ResourceStrings.LookupString(468486)
            fs.strTool3 = ResourceStrings.LookupString(468883)
            fs.btn1.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            fs.btn2.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            fs.btn3.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            fs.btn3.Tag = ResourceStrings.LookupString(29313)
            fs.showI2 = True
            fs.i2Text.Add(ResourceStrings.LookupString(468943))
            fs.i2Text.Add(fs.i2Text(0) & ResourceStrings.LookupString(468023))
            ' Each hidden option adds one to intTeil: the second button needs an organisation
            ' value and the third needs a text in ModeComboBox. With both hidden, intTeil is 2,
            ' the dialog is skipped and intAusw becomes 0, which goes straight to the plain
            ' employee selection.
            If MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) Is DBNull.Value Then
                fs.btn2.Visible = False
                intTeil = intTeil + 1
            End If
            If ModeComboBox.Text = vbNullString Then
                fs.btn3.Visible = False
                intTeil = intTeil + 1
            End If
            Dim intAusw As Integer
            If intTeil = 2 Then
                intAusw = 0
            Else
                fs.ShowDialog()
                intAusw = fs.iAuswahl
            End If
            ' A result of 3 ends the handler before any list is loaded.
            If intAusw = 3 Then Exit Sub

            '*****************************************    TeilnehmerTemplate   *******************************************
            Call FadeEffect.BeginFadeIn(Me, False)
            ' Schedules is always emptied. It is reloaded only when neither picker shows the
            ' looked-up format, so with an open period it stays empty and the period warning
            ' further down is skipped.
            Schedules.Clear()
            If EndDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And StartDateTimePicker.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then

                Schedules = DocumentTools.LoadDocumentEntries(ResourceStrings.LookupString(80151), ObjID, EndDateTimePicker.Datum.Value, StartDateTimePicker.Datum.Value)
            End If
            Dim liUnterw As New List(Of Integer)
            Dim cdw As New DBDaten(AppGlobals.FDB)
            Dim sSQLWhere As String = ""
            Dim sSQL As String = ""
            Dim aID As Integer = -1

            If ModeComboBox.SelectedIndex > -1 Then
                Dim cSel As AppGlobals.ComboItem = ModeComboBox.SelectedItem
                aID = cSel.Value
            End If

            If intAusw = 1 Then
                ' The node whose key equals the organisation value is searched through the whole
                ' tree on frmMain, and its child ids are gathered into l. The SQL text is the
                ' organisation id followed by each child id joined with a fixed piece, so an
                ' organisation with two children yields three ids. If no node is found, arrNode(0)
                ' raises and the Catch reports it.
                If MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)) IsNot DBNull.Value Then

                    Dim l As New List(Of String)
                    Dim arrNode() As TreeNode = My.Forms.frmMain.OrgTreeView.Nodes.Find(MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)).ToString, True)
                    frmMain.TreeView_GetChildIDs(arrNode(0), l)
                    sSQL = ResourceStrings.LookupString(371783) & MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1777)).ToString
                    For Each itm As String In l
                        sSQL = sSQL & ResourceStrings.LookupString(19217) & itm
                    Next
                    sSQL = sSQL & ResourceStrings.LookupString(54824)
                    cdw.HoleDaten(sSQL, True, False)
                    For Each row As DataRow In cdw.Tabelle.Rows
                        liUnterw.Add(row.Item(ResourceStrings.LookupString(81017)).ToString)
                    Next
                End If
            ElseIf intAusw = 2 Then
                ' Ids returned by SelectEvidenceIds are joined into strTeilnehmer, so the employee
                ' selection dialog below is skipped. Setting liUnterw to Nothing also skips
                ' HasItemsNotIn. An empty result ends the handler.
                liUnterw = SelectEvidenceIds()
                If liUnterw.Count Then
                    For Each objMI As Integer In liUnterw
                        strTeilnehmer = strTeilnehmer & objMI.ToString & ResourceStrings.LookupString(58150)
                    Next
                    ' Removes one trailing character, which matches the separator only while it is
                    ' one character long: "4;9;" becomes "4;9".
                    strTeilnehmer = strTeilnehmer.Substring(0, strTeilnehmer.Length - 1)
                    liUnterw = Nothing
                Else
                    Exit Sub
                End If
            ElseIf intAusw = 0 Then
                liUnterw = Nothing
            End If
            If Not liUnterw Is Nothing Then
                ' The handler leaves when HasItemsNotIn returns False for the candidate list
                ' against Participants and the chosen option.
                If Not HasItemsNotIn(liUnterw, Participants, intAusw) Then Exit Sub
            End If

            '********************************************   TeilnehmerTemplate Ende   ********************************************
            If strTeilnehmer = vbNullString Then
                ' PrintHelpers.CurrentTab is saved and restored around ShowEmployeeSelection, so
                ' the dialog cannot leave it changed. The last argument is False only for the
                ' organisation option.
                Dim wann As AppGlobals.SelectedTabNames = PrintHelpers.CurrentTab
                If intAusw = 1 Then
                    strTeilnehmer = PrintHelpers.ShowEmployeeSelection(ResourceStrings.LookupString(80083), ObjID, CDate(EndDateTimePicker.Datum.Value.ToShortDateString), CDate(StartDateTimePicker.Datum.Value.ToShortDateString), Schedules, Participants, liUnterw, False)
                Else
                    strTeilnehmer = PrintHelpers.ShowEmployeeSelection(ResourceStrings.LookupString(80083), ObjID, CDate(EndDateTimePicker.Datum.Value.ToShortDateString), CDate(StartDateTimePicker.Datum.Value.ToShortDateString), Schedules, Participants, liUnterw, True)
                End If
                PrintHelpers.CurrentTab = wann
            End If
            If strTeilnehmer <> vbNullString Then
                Dim arrTeilnehmer() As String = Split(strTeilnehmer, ResourceStrings.LookupString(58150))
                For i As Integer = 0 To arrTeilnehmer.Count - 1
                    Dim p As String = DatabaseMaintenance.GetDisplayLabel(CInt(arrTeilnehmer(i)))
                    ' A person already in Participants is only reported with a message and is
                    ' neither added again nor marked as a change.
                    If Participants.Contains(CInt(arrTeilnehmer(i))) Then
                        MsgBox(ResourceStrings.LookupString(372136) & p & ResourceStrings.LookupString(468243))
                    Else
                        ' A person removed earlier in this session still has a hidden grid row.
                        ' That row is found by its id column, shown again with cell 1 reset to 0,
                        ' and the id is taken out of _removedIds. Because its entry key is kept,
                        ' Speichern updates this row rather than inserting a new one.
                        If _removedIds.Contains(CInt(arrTeilnehmer(i))) Then
                            For k As Integer = 0 To EntriesGrid.Rows.Count - 1
                                If String.Equals(EntriesGrid.Rows(k).Cells(ResourceStrings.LookupString(370489)).Value.ToString, arrTeilnehmer(i)) Then
                                    EntriesGrid.Rows(k).Cells(1).Value = 0
                                    EntriesGrid.Rows(k).Visible = True
                                    _removedIds.Remove(CInt(arrTeilnehmer(i)))
                                    Exit For
                                End If
                            Next
                        Else
                            Dim vorUnterw As DBDaten = New DBDaten(AppGlobals.FDB)
                            vorUnterw.HoleDaten(ResourceStrings.LookupString(372202) & CInt(arrTeilnehmer(i)), True, False)
                            Dim sUnterweisungen As String = ""
                            ' Collects the non-null values of the prior records into one text,
                            ' separated by a looked-up separator. Null values are skipped and add
                            ' no separator.
                            For Each rowVorUnterw As DataRow In vorUnterw.Tabelle.Rows
                                If String.Equals(sUnterweisungen, "") Then
                                    If Not rowVorUnterw.Item(ResourceStrings.LookupString(1783)) Is DBNull.Value Then sUnterweisungen = rowVorUnterw.Item(ResourceStrings.LookupString(1783)).ToString
                                Else
                                    If Not rowVorUnterw.Item(ResourceStrings.LookupString(1783)) Is DBNull.Value Then sUnterweisungen = sUnterweisungen & ResourceStrings.LookupString(10201) & rowVorUnterw.Item(ResourceStrings.LookupString(1783)).ToString
                                End If
                            Next

                            Dim muwGJ As DBDaten = New DBDaten(AppGlobals.FDB)
                            muwGJ.HoleDaten(ResourceStrings.LookupString(3691) & CInt(arrTeilnehmer(i)), True, False)
                            Dim sEndDatum As String = ""
                            ' The value of the first employee row picks one of two end-date
                            ' labels; any other value leaves sEndDatum empty. The code reads
                            ' Rows(0) without a count check, so an empty result raises into the
                            ' Catch.
                            If muwGJ.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then
                                sEndDatum = ResourceStrings.LookupString(370123)
                            ElseIf muwGJ.Tabelle.Rows(0).Item(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then
                                sEndDatum = ResourceStrings.LookupString(370113)
                            End If
                            ' The entry key -1 in the fifth cell is what Speichern later treats as
                            ' a row to insert.
                            EntriesGrid.Rows.Add(p, 0, 0, arrTeilnehmer(i), -1, sUnterweisungen, muwGJ.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49628)), sEndDatum)
                            Dim s As String = ""
                            'extra pruefung, da Template nicht schon geprüft wurde 
                            If Schedules.Count > 0 Then
                                s = DocumentTools.BuildEntryListWithPeriod(CInt(arrTeilnehmer(i)), Schedules, EndDateTimePicker.Datum.Value, StartDateTimePicker.Datum.Value)
                            End If
                            ' A non-empty period conflict text marks the new row with
                            ' WarningPrefix and dark red text, and puts the conflict text into the
                            ' name cell's tooltip.
                            If Not s = "" Then
                                EntriesGrid.Rows(EntriesGrid.Rows.Count - 1).Cells(0).Value = WarningPrefix & EntriesGrid.Rows(EntriesGrid.Rows.Count - 1).Cells(0).Value.ToString
                                EntriesGrid.Rows(EntriesGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkRed
                                EntriesGrid.Rows(EntriesGrid.Rows.Count - 1).DefaultCellStyle.SelectionForeColor = Color.DarkRed
                                EntriesGrid.Rows(EntriesGrid.Rows.Count - 1).Cells(0).ToolTipText = s
                            End If
                        End If
                        ' Reached for both the restored and the newly added row, so every accepted
                        ' person enters Participants and makes the form count as changed.
                        DialogButtons.HasChanged = True
                        Participants.Add(CInt(arrTeilnehmer(i)))
                    End If
                Next
            End If
            Dim cntVis As Boolean = False
            For co As Integer = 0 To EntriesGrid.Rows.Count - 1
                If EntriesGrid.Rows(co).Visible = True Then
                    cntVis = True
                    Exit For
                End If
            Next
            ' Control states are refreshed after the grid has changed.
            RefreshControlStates()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a person to CategoryComboBox and selects it, either by marking an existing person or by
    ''' creating a new one. For an unsaved record the user is asked to save first; the handler goes
    ''' on after Speichern is called.
    ''' </summary>
    Private Sub AddEmployee(sender As Object, e As EventArgs) Handles PrimaryButton.Click
        Dim strMeld As String
        Dim sID As String
        If ObjID = vbNullString Then
            strMeld = ResourceStrings.LookupString(468330)
            Dim intErg As Integer = MsgBox(strMeld, MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If intErg = vbYes Then
                Call Speichern()
            Else : Exit Sub
            End If
        End If
        Dim fs As New frmAuswahl
        With fs
            .strHelp = MyBase.Name
            .Text = ResourceStrings.LookupString(469637)
            .lblAuswahl.Text = ResourceStrings.LookupString(370898)
            .btn1.Visible = True
            .btn2.Visible = True
            .btn3.Visible = True
            .btn1.Text = ResourceStrings.LookupString(370813)
            .btn2.Text = ResourceStrings.LookupString(370790)
            .btn3.Text = ResourceStrings.LookupString(462)
            .strTool1 = ResourceStrings.LookupString(469755)
            .strTool2 = ResourceStrings.LookupString(469707)
            .strTool3 = ResourceStrings.LookupString(462)
            .btn1.Image = My.Resources.vuo.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn2.Image = My.Resources.vvc.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image = My.Resources.vtt.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .ShowDialog()
        End With
        'Sprung zu Vorauswahl-------------------------------------------------------------------------------
        Dim sSelectMA As String
        ' Result 2 leaves the handler, and any value other than 0, 1 or 2 matches no case and does
        ' nothing.
        Select Case fs.iAuswahl
            Case 2
                Exit Sub
            ' Loads the candidate list, passes its ids as the preselection of the employee dialog
            ' and excludes current Participants. The chosen row is found by filtering on its id,
            ' gets 1 in a flag column and is saved. It is then added to the combo with a label
            ' made of two name columns joined by a separator.
            Case 1
                sSelectMA = ResourceStrings.LookupString(469517)
                Dim clsDB As New DBDaten(AppGlobals.FDB)
                Dim liSelected As New List(Of Integer)
                Call clsDB.HoleDaten(sSelectMA, True, False)
                For Each rowA As DataRow In clsDB.Tabelle.Rows
                    liSelected.Add(rowA.Item(ResourceStrings.LookupString(81017)).ToString)
                Next
                Dim sID2 As String
                sID2 = PrintHelpers.ShowSelectionDialogWithUnit(AppGlobals.SelectedTabNames.Mitarbeiter, False, 0, False, False, False, Participants, "", "", liSelected)
                If sID2 Is Nothing Then Exit Sub
                Dim rows() As DataRow = clsDB.Tabelle.Select(ResourceStrings.LookupString(370976) & sID2)
                rows(0).Item(ResourceStrings.LookupString(469937)) = 1
                clsDB.Speichern("", Nothing)
                CategoryComboBox.Items.Add(New AppGlobals.ComboItem(rows(0).Item(ResourceStrings.LookupString(81017)), rows(0).Item(ResourceStrings.LookupString(12576)).ToString & ResourceStrings.LookupString(10201) & rows(0).Item(ResourceStrings.LookupString(12600)).ToString))
                CategoryComboBox.SelectedIndex = CategoryComboBox.Items.Count - 1
            ' Opens the employee form in create mode with no ObjID. If make.ObjID is still Nothing
            ' afterwards, CInt yields 0 and the handler leaves without adding anything.
            Case 0
                Dim make As New frmMitarbeiter_II
                make.ObjAction = 1
                make.ObjID = Nothing
                Call FadeEffect.BeginFadeIn(Me, False)
                make.bVonUnterweisung = True
                make.ShowDialog()
                Call FadeEffect.BeginFadeOut(Me)
                If CInt(make.ObjID) > 0 Then
                    sID = DatabaseMaintenance.GetDisplayLabel(CInt(make.ObjID))
                Else
                    Exit Sub
                End If
                CategoryComboBox.Items.Add(New AppGlobals.ComboItem(make.ObjID, sID))
                CategoryComboBox.SelectedIndex = CategoryComboBox.Items.Count - 1
        End Select

    End Sub
    ''' <summary>
    ''' Opens document management for this record, saving first after confirmation when it has no
    ''' ObjID. A declined or failed save stops here, so ObjID is set before CInt(ObjID) below.
    ''' </summary>
    Private Sub OpenDocumentManager(sender As Object, e As EventArgs) Handles ExportButton.Click
        If ObjID = vbNullString Then
            Dim sDbTab As String
            sDbTab = ResourceStrings.LookupString(469944)
            Dim iErg As MsgBoxResult
            iErg = MsgBox(sDbTab, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))

            If iErg = MsgBoxResult.No Then Exit Sub
            Speichern()
            If SaveSucceeded = False Then Exit Sub
        End If

        ' The text from GetRemarkAlt is placed between two looked-up strings to form the caption
        ' passed to the document form.
        Dim Pfad As String = DatabaseMaintenance.GetRemarkAlt(CInt(ObjID))
        Dim dok As New frmDokuVerwaltung
        With dok
            .Tabelle = ResourceStrings.LookupString(80151)
            .ExtNr = ObjID
            dok.PrmSt = ParentPrmSt
            .Aufruftext = ResourceStrings.LookupString(469961) & Pfad & ResourceStrings.LookupString(14645)
            Call FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            Call FadeEffect.BeginFadeOut(Me)
            ' Runs after the document dialog closes, so the document button reflects any documents
            ' added or removed there.
            RefreshDocumentButton()
        End With
    End Sub
#End Region
    ''' <summary>
    ''' Saves only when HasChanged is set. With nothing changed, the gate uses the SaveSucceeded
    ''' value from earlier in the session, so a failed earlier save keeps the form open.
    ''' </summary>
    Public Sub Schliessen()
        If DialogButtons.HasChanged = True Then
            Call Speichern()
        End If
        If Not SaveSucceeded = True Then Exit Sub
        ' Reloads the training appointments of the daily overview using the start, end and
        ' look-ahead settings. The on-screen overview is updated only when the Tagesanzeige
        ' setting is on.
        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTUnterweisungH, DatabaseUpdater.TagesTermine.AnzahlTUnterweisungH, My.Settings.TagesUnterwAnfang, My.Settings.TagesUnterwEnde, My.Settings.TagesUnterwVoraus, TerminArt.Unterweisung)
        If My.Settings.Tagesanzeige Then DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        MyBase.DialogResult = DialogResult.OK
        Call MyBase.Close()
    End Sub

    ''' <summary>
    ''' Only forwards to UpdateForm.
    ''' </summary>
    Private Sub RefreshForm()
        UpdateForm()
    End Sub
End Class
