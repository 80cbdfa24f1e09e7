' Handles the toolbar and field events of a form whose SessionGrid lists people by numeric id, one
' row each. Adding builds an id string from a choice dialog, a tree query, a multi-selection or an
' employee picker, expands group ids into member ids, and then adds or restores grid rows.
' Removing only hides rows, so the add path can restore them later. Both paths keep _selectedIds,
' _removedIds and ButtonBar.HasChanged in step with the grid. Adding and opening documents both
' need a saved record, so each first asks to save when ObjID is unset.
Imports lorreVel
Imports System.ComponentModel

Partial Public Class frmSchulungen
    Inherits Form



#Region "Menus und Toolstrips"

    Private Sub OnAddClicked(sender As Object, e As EventArgs) Handles AddButton.Click

        ' An unsaved record has no ObjID to load bookings for, so the user must save first; if the
        ' save fails (IsSaved stays False) or the user declines, nothing happens.
        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(371579), vbYesNo, ResourceStrings.LookupString(15481)) = vbYes Then
                SaveRecord()
                If IsSaved = False Then Exit Sub
            Else
                Exit Sub
            End If
        End If

        Try
            Dim frmWahl As New frmAuswahl
            Dim ex As Integer
            Dim nötigeKlicks As Integer = 0

            frmWahl.strHelp = Me.Name
            frmWahl.Text = ResourceStrings.LookupString(370967)
            frmWahl.lblAuswahl.Text = ResourceStrings.LookupString(370957)
            frmWahl.btn1.Visible = True
            frmWahl.btn2.Visible = True
            frmWahl.btn3.Visible = True
            frmWahl.btn1.Text = ResourceStrings.LookupString(372403)
            frmWahl.btn2.Text = ResourceStrings.LookupString(372411)
            frmWahl.btn3.Text = ResourceStrings.LookupString(372396)
            frmWahl.strTool1 = ResourceStrings.LookupString(372382)
            frmWahl.strTool2 = ResourceStrings.LookupString(372461)
            frmWahl.strTool3 = ResourceStrings.LookupString(372254)
            frmWahl.btn1.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            frmWahl.btn2.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            frmWahl.btn3.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            frmWahl.btn3.Tag = ResourceStrings.LookupString(29313)

            frmWahl.showI2 = True
            frmWahl.i2Text.Add(ResourceStrings.LookupString(372292))
            frmWahl.i2Text.Add(frmWahl.i2Text(0) & ResourceStrings.LookupString(372571))

            'Auswahl der Gruppen feststellen
            If Database.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)) Is DBNull.Value Then
                frmWahl.btn2.Visible = False
                nötigeKlicks += 1
            End If


            If RoomComboBox.Text = "" Then
                frmWahl.btn3.Visible = False
                nötigeKlicks += 1
            End If

            ' With both choices hidden there is nothing to pick, so the dialog is skipped and ex =
            ' 0 takes the path that assigns without asking.
            If nötigeKlicks = 2 Then
                ex = 0
            Else
                frmWahl.ShowDialog()
                ex = frmWahl.iAuswahl
            End If

            ' A result of 3 returns here, before the fade-in; the Finally block still calls
            ' BeginFadeOut.
            If ex = 3 Then Exit Sub


            FadeEffect.BeginFadeIn(Me, False)
            Bookings.Clear()
            ' Bookings are loaded only when neither date picker shows the special custom format;
            ' otherwise Bookings stays empty, and no row is marked later.
            If EndDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And StartDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
                Bookings = DocumentTools.LoadDocumentEntries(ResourceStrings.LookupString(80083), CInt(ObjID), EndDateTime.Datum.Value, StartDateTime.Datum.Value)
            End If

            Dim lstMitarbeiter As New List(Of Integer)

            Dim dbMitarbeiter As New DBDaten(AppGlobals.FDB)
            Dim strSQL As String
            Dim StrAlleMitarbeiter As String = ""
            Dim KettenID As String = ""
            Dim GruppenID As Integer = -1
            Dim mitarbeiter As String = ""


            If RoomComboBox.SelectedIndex > -1 Then 'Gruppe auswählen?
                Dim dgv As AppGlobals.ComboItem = RoomComboBox.SelectedItem
                GruppenID = dgv.Value
            End If

            '1 = oben gewählter
            '2 = alle selektierten (ctrl+A)
            If ex = 1 Then
                ' Uses the first node found for ParentObjectId and its child ids to build one
                ' query that covers the parent and every child. If ParentObjectId is unset,
                ' lstMitarbeiter stays an empty list, so HasNewEntries shows its message and the
                ' handler returns.
                If ParentObjectId <> Nothing Then
                    Dim masch() As TreeNode
                    Dim strLg As New List(Of String)
                    masch = My.Forms.frmMain.NavigationTree.Nodes.Find(ParentObjectId, True)
                    frmMain.TreeView_GetChildIDs(masch(0), strLg)

                    strSQL = ResourceStrings.LookupString(371783) & ParentObjectId
                    For Each str As String In strLg
                        strSQL = strSQL & ResourceStrings.LookupString(19217) & str
                    Next
                    strSQL = strSQL & ResourceStrings.LookupString(54824)


                    dbMitarbeiter.HoleDaten(strSQL, True, False)


                    For Each mRow As DataRow In dbMitarbeiter.Tabelle.Rows

                        ' Each value in the id column of the result joins the candidate list that
                        ' HasNewEntries compares with the ids already chosen.
                        lstMitarbeiter.Add(mRow(ResourceStrings.LookupString(81017)).ToString)
                    Next

                End If

            ElseIf ex = 2 Then 'Alle markierten (ctrl+A)
                lstMitarbeiter = SelectQualifications()
                If lstMitarbeiter.Count = 0 Then
                    Exit Sub
                Else
                    ' Joins the ids with a separator and then drops the last character to remove
                    ' the trailing one, which assumes a one-character separator; for ids 4 and 9
                    ' the result is "4", separator, "9". The list is then set to Nothing, so the
                    ' duplicate check and the picker below are both skipped.
                    For Each ee In lstMitarbeiter
                        mitarbeiter = mitarbeiter & ee.ToString & ResourceStrings.LookupString(58150)
                    Next
                    mitarbeiter = mitarbeiter.Substring(0, mitarbeiter.Length - 1)
                    lstMitarbeiter = Nothing
                End If
            ElseIf ex = 0 Then ' ohne Abfrage die angewählte zuweisen
                lstMitarbeiter = Nothing
            End If

            ' Only the tree path reaches this check with a list, because the other paths have set
            ' lstMitarbeiter to Nothing.
            If lstMitarbeiter IsNot Nothing Then
                If HasNewEntries(lstMitarbeiter, _selectedIds, ex) = False Then Exit Sub
            End If

            ' An empty string here means no ids are known yet, so the picker is shown; its last
            ' argument is False only for choice 1. PrintHelpers.CurrentTab is saved before the
            ' call and restored after it.
            If mitarbeiter = "" Then 'Nicht zuvor einzelnen Mitarbeiter zum speichern ausgewählt?
                Dim eff As AppGlobals.SelectedTabNames = PrintHelpers.CurrentTab
                If ex = 1 Then
                    mitarbeiter = PrintHelpers.ShowEmployeeSelection(ResourceStrings.LookupString(80083), CInt(ObjID), CDate(EndDateTime.Datum.Value.ToShortDateString), CDate(StartDateTime.Datum.Value.ToShortDateString), Bookings, _selectedIds, lstMitarbeiter, False)
                Else
                    mitarbeiter = PrintHelpers.ShowEmployeeSelection(ResourceStrings.LookupString(80083), CInt(ObjID), CDate(EndDateTime.Datum.Value.ToShortDateString), CDate(StartDateTime.Datum.Value.ToShortDateString), Bookings, _selectedIds, lstMitarbeiter, True)
                End If
                PrintHelpers.CurrentTab = eff
            End If

            Dim dbADaten As New DBDaten(AppGlobals.FDB)
            ' In VB a String compared with Nothing also equals "", so both an empty result and a
            ' missing one skip the whole block.
            If mitarbeiter <> Nothing Then 'mitarbeiter = Nothing, wenn nicht findbar/gefunden
                If mitarbeiter.StartsWith(ResourceStrings.LookupString(228545)) Then 'Wenn aus einer Gruppe ausgewählt wurde
                    ' After the prefix test, element 0 of the split is skipped and every later
                    ' element is queried as a group id. Member ids are gathered without
                    ' duplicates, in first-seen order, so two groups that share a member yield
                    ' that member once.
                    Dim arrTeilnehmer() As String = mitarbeiter.Split("|"c)

                    'Jetzt die Details herausfinden
                    Dim dbGruppeDetail As New DBDaten(AppGlobals.FDB)
                    Dim tln As New List(Of String)
                    For tlnGruppe = 1 To arrTeilnehmer.Count - 1
                        dbGruppeDetail.HoleDaten(ResourceStrings.LookupString(318614) & arrTeilnehmer(tlnGruppe), True, False)
                        For Each RowDet As DataRow In dbGruppeDetail.Tabelle.Rows
                            If tln.Contains(RowDet(ResourceStrings.LookupString(14053)).ToString) = False Then
                                tln.Add(RowDet(ResourceStrings.LookupString(14053)).ToString)
                            End If
                        Next
                    Next

                    mitarbeiter = ""
                    For Each wertGruppe In tln
                        If mitarbeiter = "" Then
                            mitarbeiter = wertGruppe
                        Else
                            mitarbeiter = mitarbeiter & ResourceStrings.LookupString(58150) & wertGruppe
                        End If
                    Next
                End If

                'Jetzt die Anzuzeigende Liste erstellen.
                Dim pfad() As String = mitarbeiter.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim MitarbeiterName As String


                For i = 0 To pfad.Count - 1
                    MitarbeiterName = DatabaseMaintenance.GetDisplayLabel(CInt(pfad(i)))

                    'Schon in der Datagridview vorhanden?
                    If _selectedIds.Contains(pfad(i).ToString) = True Then
                        MsgBox(ResourceStrings.LookupString(372136) & MitarbeiterName & ResourceStrings.LookupString(372103))
                    Else
                        'War schon vorhanden und wurde entfernt
                        If _removedIds.Contains(pfad(i).ToString) = True Then
                            For DGVixAdded = 0 To SessionGrid.Rows.Count - 1
                                If SessionGrid.Rows(DGVixAdded).Cells(ResourceStrings.LookupString(370489)).Value.ToString = pfad(i) Then
                                    SessionGrid.Rows(DGVixAdded).Cells(1).Value = 0
                                    SessionGrid.Rows(DGVixAdded).Visible = True
                                    _removedIds.Remove(pfad(i).ToString)
                                    Exit For
                                End If
                            Next
                        Else ' noch nicht vorhanden, dann hinzufügen
                            dbADaten.HoleDaten(ResourceStrings.LookupString(33831) & pfad(i), True, False)
                            If dbADaten.AnzahlZeilen > 0 Then
                                Dim vorname, nachname As String
                                Dim funk As String = ""

                                vorname = dbADaten.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString
                                nachname = dbADaten.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                                ' The value in the function column is turned into one of two
                                ' labels; any other value leaves funk empty.
                                If dbADaten.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(347764) Then funk = ResourceStrings.LookupString(370123)
                                If dbADaten.Tabelle.Rows(0)(ResourceStrings.LookupString(347999)).ToString = ResourceStrings.LookupString(108893) Then funk = ResourceStrings.LookupString(370113)
                                Dim dbD As New DBDaten(AppGlobals.FDB)
                                dbD.HoleDaten(ResourceStrings.LookupString(372202) & pfad(i), True, False)


                                Dim werteListe As String = ""
                                Dim zyklen As String
                                ' Joins the non-null values of the column; the first non-null
                                ' value starts the list, so values A, null, B give "A", separator,
                                ' "B" with no leading separator.
                                For Each dRowA As DataRow In dbD.Tabelle.Rows
                                    If werteListe = "" Then
                                        If dRowA(ResourceStrings.LookupString(1783)) IsNot DBNull.Value Then
                                            werteListe = dRowA(ResourceStrings.LookupString(1783)).ToString
                                        End If
                                    Else
                                        If dRowA(ResourceStrings.LookupString(1783)) IsNot DBNull.Value Then
                                            werteListe = werteListe & ResourceStrings.LookupString(365220) & dRowA(ResourceStrings.LookupString(1783)).ToString
                                        End If
                                    End If
                                Next


                                ' A new row starts with 0 in cells 1 and 2 and carries the id in
                                ' cell 3, which RemoveSelectedRows and the restore path above read
                                ' back.
                                SessionGrid.Rows.Add(MitarbeiterName, 0, 0, pfad(i), -1, werteListe, dbADaten.Tabelle.Rows(0)(ResourceStrings.LookupString(49628)), funk)

                                zyklen = ""
                                ' The row was just appended, so Rows.Count - 1 points at it; this
                                ' only holds because sorting is done after the loop. A non-empty
                                ' booking text marks the name with NamePrefix, colors it dark red
                                ' and shows the bookings as a tooltip.
                                If Bookings.Count > 0 Then zyklen = DocumentTools.BuildEntryListWithPeriod(CInt(pfad(i)), Bookings, EndDateTime.Datum.Value, StartDateTime.Datum.Value)
                                If zyklen <> "" Then
                                    SessionGrid.Rows(SessionGrid.Rows.Count - 1).Cells(0).Value = NamePrefix & SessionGrid.Rows(SessionGrid.Rows.Count - 1).Cells(0).Value.ToString
                                    SessionGrid.Rows(SessionGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.DarkRed
                                    SessionGrid.Rows(SessionGrid.Rows.Count - 1).DefaultCellStyle.SelectionForeColor = Color.DarkRed
                                    SessionGrid.Rows(SessionGrid.Rows.Count - 1).Cells(0).ToolTipText = zyklen
                                End If

                            End If

                        End If


                        ButtonBar.HasChanged = True
                        ' The id is recorded as selected even when the person query returned no
                        ' row.
                        _selectedIds.Add(pfad(i).ToString)
                    End If
                Next
            End If

            ' Sorting once after every row has been added keeps the last-row indexing in the loop
            ' valid.
            If SessionGrid.Rows.Count > 0 Then
                If SortDirection = SortOrder.Ascending Then
                    SessionGrid.Sort(SessionGrid.Columns(0), ComponentModel.ListSortDirection.Ascending)
                Else
                    SessionGrid.Sort(SessionGrid.Columns(0), ComponentModel.ListSortDirection.Descending)
                End If
            End If

            RefreshControlStates()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True as soon as liste holds any value missing from vorhanden; the loop exits on the
    ''' first such value. When there is none, it shows one of two messages depending on whether
    ''' modus is 1.
    ''' </summary>
    Private Function HasNewEntries(liste As List(Of Integer), vorhanden As List(Of Integer), modus As Integer) As Boolean
        Dim gefunden As Boolean = False
        Try

            For Each zeile In liste.Except(vorhanden)
                gefunden = True
                If gefunden = True Then Exit For
            Next

            If gefunden = False Then
                If modus = 1 Then
                    MsgBox(ResourceStrings.LookupString(365216))
                Else
                    MsgBox(ResourceStrings.LookupString(365274))
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return gefunden
    End Function

    Private Sub OnRemoveClicked(sender As Object, e As EventArgs) Handles RemoveButton.Click
        'Mitarbeiter loeschen menü

        RemoveSelectedRows()
    End Sub


    ''' <summary>
    ''' Removal is soft: each selected row's id moves from _selectedIds to _removedIds and its state
    ''' cell is set to -1. The row is then deselected and hidden, so saving can still read it and a
    ''' later add can restore it.
    ''' </summary>
    Private Sub RemoveSelectedRows()
        Try
            ' With no visible row left, the user only gets a message, even if hidden rows are
            ' still selected.
            If CountVisibleRows() = 0 Then
                MsgBox(ResourceStrings.LookupString(365176), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            If SessionGrid.SelectedRows.Count > 0 Then
                If MsgBox(ResourceStrings.LookupString(365150), MsgBoxStyle.YesNo, ResourceStrings.LookupString(365129)) = MsgBoxResult.Yes Then
                    Dim dgvZeile As DataGridViewRow
                    Dim ValMitarbeiterID As Integer

                    For Each dgvZeile In SessionGrid.SelectedRows

                        ' Cell 3 holds the id written by OnAddClicked; a cell that is empty or not
                        ' numeric makes CInt throw into the Catch.
                        ValMitarbeiterID = CInt(dgvZeile.Cells(3).Value.ToString) 'Beim Speichern löschen
                        _selectedIds.Remove(ValMitarbeiterID)
                        _removedIds.Add(ValMitarbeiterID) 'Merken, dass dieser gelöscht wurde.
                        dgvZeile.Cells(2).Value = -1


                    Next

                    ' Hiding runs in a second pass, after every id has been recorded from
                    ' SelectedRows.
                    For Each zl As DataGridViewRow In SessionGrid.Rows
                        If zl.Selected = True Then
                            zl.Selected = False
                            zl.Visible = False
                        End If
                    Next

                End If

                ButtonBar.HasChanged = True

            End If

            For tx = 0 To SessionGrid.RowCount - 1
                If SessionGrid.Rows(tx).Visible = True Then Exit Sub
            Next

            RefreshControlStates()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnDocumentsClicked(sender As Object, e As EventArgs) Handles DragTargetButton.Click
        'Dokumentenverwaltung menue

        Try
            ' The document dialog is keyed by ObjID, so an unsaved record must be saved first; the
            ' dialog does not open if the save fails.
            If ObjID = Nothing Then
                Dim a As MsgBoxResult = MsgBox(ResourceStrings.LookupString(365480), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                If a = MsgBoxResult.No Then Exit Sub
                SaveRecord()
                If IsSaved = False Then Exit Sub
            End If


            Dim stAlterText As String = ObjID
            Dim frm As New frmDokuVerwaltung
            With frm
                .Tabelle = ResourceStrings.LookupString(80083)
                .ExtNr = ObjID
                .Aufruftext = ResourceStrings.LookupString(365512) & DescriptionTextBox.Text & ResourceStrings.LookupString(14645)
                FadeEffect.BeginFadeIn(Me, False)
                ' The dialog receives the form's AccessLevel. LoadButtonTexts runs after the modal
                ' dialog closes so that the buttons reflect any changes made there.
                frm.PrmSt = AccessLevel
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                LoadButtonTexts()
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    Private Sub OnCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SessionGrid.CellClick
        Try
            ' Toggling needs an access level of at least 2 and is blocked while ActiveCheckBox is
            ' checked.
            If AccessLevel < 2 Then Exit Sub 'Bearbeiten nicht erlaubt

            If ActiveCheckBox.Checked = True Then Exit Sub


            If StartDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) And EndDateTime.Datum.CustomFormat <> ResourceStrings.LookupString(29325) Then
                ' Clicking column 1 flips it between 0 and 1, and any other value becomes 1. A
                ' nonzero state cell, including the -1 set by removal, becomes 2, while a row
                ' added in this session keeps 0.
                If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
                    Dim intSetzen As Integer = SessionGrid.Rows(e.RowIndex).Cells(1).Value
                    If intSetzen = 1 Then
                        intSetzen = 0
                    Else
                        intSetzen = 1
                    End If
                    With SessionGrid.Rows(e.RowIndex)
                        .Cells(1).Value = intSetzen
                        If CInt(.Cells(2).Value) <> 0 Then
                            .Cells(2).Value = 2
                        End If
                    End With
                    ButtonBar.HasChanged = True
                End If
            Else
                MsgBox(ResourceStrings.LookupString(365369), , ResourceStrings.LookupString(29299))
            End If


            RefreshControlStates()


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


#End Region


#Region "Zweibuttonteil"
    Private Sub OnTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DescriptionTextBox.TextChanged
        Try
            ' _isLoading stops a programmatic fill from marking the record as changed; the
            ' mirroring below still runs.
            If _isLoading = False Then
                ButtonBar.HasChanged = True
            End If
            ApplyTextColors()
            ' The documents button is enabled once a description exists; this handler never
            ' disables it again.
            If DescriptionTextBox.Text.Length > 0 Then
                DragTargetButton.Enabled = True
            End If
            btnEditParticipant.Text = DescriptionTextBox.Text
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnSubtitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TitleTextBox.TextChanged

        If _isLoading = False Then
            ButtonBar.HasChanged = True
        End If
        ApplyTextColors()
        ' Each edit is copied into txtKosten so both controls show the same text.
        txtKosten.Text = TitleTextBox.Text
    End Sub

    Private Sub OnDateChanged(sender As Object, e As EventArgs)
        If _isLoading = False Then
            ButtonBar.HasChanged = True
        End If
        ' Copies TrainerComboBox's text into txtLocation; the date controls are not read here.
        txtLocation.Text = TrainerComboBox.Text
    End Sub
    Private Sub OnCodeChanged(sender As Object, e As EventArgs) Handles NotesTextBox.TextChanged
        If _isLoading = False Then
            ButtonBar.HasChanged = True
        End If
        btnKillParticipant.Text = NotesTextBox.Text
    End Sub

    Private Function CountTokens(text As String) As Integer
        Dim anzahl As Integer = 0
        Try
            ' Two separators give three parts, and an empty text gives 1, so the count is always
            ' one more than the number of separators.
            Dim teile() As String = text.Split(ResourceStrings.LookupString(15598))
            anzahl = teile.Count

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return anzahl
    End Function

    Private Sub OnCodeValidating(sender As Object, e As System.EventArgs) Handles NotesTextBox.Leave
        ' Runs on Leave, so more than 17 parts only brings up a warning; the text is kept and
        ' focus still moves on.
        If CountTokens(NotesTextBox.Text) > 17 Then
            MsgBox(ResourceStrings.LookupString(365331), , ResourceStrings.LookupString(29299))

        End If
    End Sub

#End Region


    ''' <summary>
    ''' Reads the box state before changing it: a checked box is cleared without checks, while
    ''' checking requires ValidateInput to pass and SaveCourse to return 1 or less. Only after that
    ''' are SaveRecord and ApplyCheckboxMode(True) run.
    ''' </summary>
    Private Sub OnCheckedChanged(sender As Object, e As EventArgs)
        Dim testErlaubt As Boolean = True
        Dim setzen As Boolean = True
        Try

            If ActiveCheckBox.Checked = True Then
                'true wird zu false
                setzen = False
            End If

            If setzen Then testErlaubt = ValidateInput()
            If setzen And testErlaubt Then
                If SaveCourse() > 1 Then testErlaubt = False
            End If

            If testErlaubt = False Then Exit Sub

            If setzen Then
                ActiveCheckBox.Checked = True
            Else
                ActiveCheckBox.Checked = False
            End If

            SaveRecord()
            ApplyCheckboxMode(True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Sets the tooltip once per row and locks or unlocks cell 1, the cell that OnCellClick
    ''' toggles; with no rows the tooltip is left unchanged.
    ''' </summary>
    Private Sub SetRowsReadOnly(schreibgeschützt As Boolean)
        Try
            For Each zl As DataGridViewRow In SessionGrid.Rows
                If schreibgeschützt = True Then
                    HelpToolTip.SetToolTip(SessionGrid, ResourceStrings.LookupString(364717))
                Else
                    HelpToolTip.SetToolTip(SessionGrid, ResourceStrings.LookupString(364768))
                End If

                zl.Cells(1).ReadOnly = schreibgeschützt
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub CopyRowsToTemplate()
        With dgTermine.Rows
            ' Clearing first means repeated calls replace the copy instead of adding to it.
            .Clear()
            For o = 0 To SessionGrid.Rows.Count - 1
                ' Clone copies the cell structure but not the values, hence the copy cell by cell.
                ' dgTermine must match SessionGrid's column layout.
                Dim dgvr As DataGridViewRow = SessionGrid.Rows(o).Clone
                For oo = 0 To SessionGrid.Rows(o).Cells.Count - 1


                    dgvr.Cells(oo).Value = SessionGrid.Rows(o).Cells(oo).Value


                Next

                dgTermine.Rows.Add(dgvr)
            Next

        End With
    End Sub


End Class
