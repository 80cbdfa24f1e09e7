' Employee qualification, instruction-record (UNachweis) and PSA lists are shown and edited here,
' each backed by a lorreVel.DBDaten query against AppGlobals.FDB. LoadQualiGrid and
' LoadUNachweisGrid rebuild their grid from scratch: they fill a table, add computed status
' columns per row, optionally drop rows when FilterCheckBox is checked, then bind, restyle and
' reselect. The Edit methods open a modal detail form for the selected row, give it a navigation
' list built from every grid row, and reload the grid only when that form reports changes.
' Everything hinges on shared form state: ObjID (the employee id, empty for an unsaved employee),
' _isLoading, _accessLevel, _isReadOnly and _currentState. ConfirmAndSave makes sure the employee
' exists before SaveSelectedTabs writes link rows that need ObjID as an integer.
Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds dgvQuali completely on each call, so it also serves as the refresh after a
    ''' qualification is edited.
    ''' </summary>
    Private Sub LoadQualiGrid()
        Try
            Dim dbList As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim statusText As String = ""
            Dim statusDetail As String = ""
            Dim qualiNr As String
            Dim gridIndex As Integer
            Dim DT As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The selected index is only remembered outside the initial load; if nothing is
            ' selected, gridIndex stays 0 and the first row is reselected later.
            If _isLoading = False Then
                If dgvQuali.SelectedRows.Count > 0 Then
                    gridIndex = dgvQuali.SelectedRows(0).Index ' current Grid-Index
                End If
            End If
            dgvQuali.DataSource = Nothing
            ' Clearing DataSource does not remove columns added by hand, so without this loop the
            ' image column from the previous load would pile up on every reload.
            Do While dgvQuali.Columns.Count > 0
                dgvQuali.Columns.RemoveAt(0)
            Loop
            ' The table loaded here is only passed to GetRecordStatus below as its second lookup
            ' table; it is never bound to the grid.
            DT.HoleDaten(ResourceStrings.LookupString(53439), True)
            dgvQuali.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            ' With an empty ObjID a different query is used without appending an id, so an unsaved
            ' employee still gets a list.
            If ObjID <> vbNullString Then
                Call dbList.HoleDaten(ResourceStrings.LookupString(338740) & ObjID, True)
            Else
                Call dbList.HoleDaten(ResourceStrings.LookupString(338058), True)
            End If
            ' Two extra columns are added to the loaded table to hold the computed status value
            ' and its text, so the grid can bind and show them like database columns.
            dbList.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Short))
            dbList.Tabelle.Columns.Add(ResourceStrings.LookupString(152195), GetType(String))
            For Each row As DataRow In dbList.Tabelle.Rows
                qualiNr = row(ResourceStrings.LookupString(54450)).ToString
                ' Each row is rated against both loaded tables. The returned ReportSection value
                ' goes into the Short column, and the statusText variable passed in is what is
                ' written as text. statusText is declared once outside the loop and shared by
                ' every iteration.
                Dim status As DatabaseMaintenance.ReportSection = DatabaseMaintenance.GetRecordStatus(ObjID, qualiNr, statusText, statusDetail, AppGlobals.SelectedTabNames.Schulungen, dbList.Tabelle, DT.Tabelle, DateTime.MinValue, "")
                row(ResourceStrings.LookupString(152219)) = status
                row(ResourceStrings.LookupString(152195)) = statusText
                ' Rows whose column value differs from the compared string get a prefix on their
                ' name. The filter below removes exactly these rows, so the prefix marks the rows
                ' that the checkbox hides.
                If row(ResourceStrings.LookupString(49628)).ToString() <> ResourceStrings.LookupString(23764) Then
                    row(ResourceStrings.LookupString(12567)) = ResourceStrings.LookupString(152202) + row(ResourceStrings.LookupString(12567)).ToString
                End If
            Next
            If FilterCheckBox.Checked Then
                ' Deleting changes the rows' state rather than the enumerated collection's length
                ' here, and the grid binds through the table's default view, which does not show
                ' rows marked deleted.
                For Each delRow As DataRow In dbList.Tabelle.Rows
                    If delRow(ResourceStrings.LookupString(49628)).ToString() <> ResourceStrings.LookupString(23764) Then
                        Call delRow.Delete()
                    End If
                Next
            End If
            dgvQuali.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgvQuali.DataSource = dbList.Tabelle
            ' Every bound column is hidden first, so only the three columns switched on next are
            ' visible, whatever the query returns.
            For x = 0 To dgvQuali.ColumnCount - 1
                dgvQuali.Columns(x).Visible = False
            Next
            dgvQuali.Columns(ResourceStrings.LookupString(12567)).Visible = True
            dgvQuali.Columns(ResourceStrings.LookupString(81126)).Visible = True
            dgvQuali.Columns(ResourceStrings.LookupString(152195)).Visible = True
            dgvQuali.Columns(ResourceStrings.LookupString(12567)).FillWeight = 43
            ' The two narrower columns get weight 30 each with the larger standard font and 26
            ' otherwise. The name column stays at 43, so larger text shifts relative space toward
            ' the status columns.
            If lorreVel.modShared.gFntStd.Size > lorreVel.modShared.gFntStdSmall.Size Then
                dgvQuali.Columns(ResourceStrings.LookupString(81126)).FillWeight = 30
                dgvQuali.Columns(ResourceStrings.LookupString(152195)).FillWeight = 30
            Else
                dgvQuali.Columns(ResourceStrings.LookupString(81126)).FillWeight = 26
                dgvQuali.Columns(ResourceStrings.LookupString(152195)).FillWeight = 26
            End If
            dgvQuali.Columns(ResourceStrings.LookupString(12567)).HeaderText = ResourceStrings.LookupString(254346)
            dgvQuali.Columns(ResourceStrings.LookupString(81126)).HeaderText = ResourceStrings.LookupString(337998)
            dgvQuali.Columns(ResourceStrings.LookupString(152195)).HeaderText = ResourceStrings.LookupString(338355)
            Dim prio As System.Windows.Forms.DataGridViewImageColumn
            prio = New System.Windows.Forms.DataGridViewImageColumn()
            ' The image column is added after binding, so it is not part of the table;
            ' DisplayIndex 0 puts it in front of the bound columns, with a fixed width of 20.
            dgvQuali.Columns.Add(prio)
            prio.Name = ResourceStrings.LookupString(102165)
            dgvQuali.Columns(ResourceStrings.LookupString(102165)).Visible = True
            prio.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Normal
            prio.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
            prio.DefaultCellStyle.NullValue = Nothing
            prio.HeaderText = ""
            dgvQuali.Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
            dgvQuali.Columns(ResourceStrings.LookupString(102165)).Width = 20
            ' ApplyStatusIcons is called only once the image column exists, so it runs against the
            ' final column set.
            ApplyStatusIcons(dgvQuali)
            ' During the initial load every row is deselected. Otherwise the previous index is
            ' reselected, and the empty Catch absorbs the case where the list got shorter, e.g.
            ' index 5 remembered but only 3 rows reloaded.
            If _isLoading = True Then
                For x = 0 To dgvQuali.Rows.Count - 1
                    dgvQuali.Rows(x).Selected = False
                Next
            Else
                Try
                    dgvQuali.Rows(gridIndex).Selected = True ' same index
                Catch ex As Exception
                End Try
            End If
            ' The button is usable only when there is at least one row and the access level is
            ' exactly 2.
            If dgvQuali.Rows.Count > 0 And _accessLevel = 2 Then
                SecondButton.Enabled = True
            Else
                SecondButton.Enabled = False
            End If
            ' The deployment grid is chained only for editable forms after the initial load.
            If _isReadOnly = False And _isLoading = False Then
                Call LoadDeploymentGrid()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Works like LoadQualiGrid for the instruction records in DetailGrid, with the status rows
    ''' coming from its own event table.
    ''' </summary>
    Private Sub LoadUNachweisGrid()
        Try
            Dim dbEvents As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbList As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim Sql10 As String
            Dim unNr As String
            Dim statusText As String = ""
            Dim statusDetail As String = ""
            Dim gridIndex As Integer
            If _isLoading = False Then
                If DetailGrid.SelectedRows.Count <> 0 Then
                    gridIndex = DetailGrid.SelectedRows(0).Index ' current Grid-Index
                End If
            End If
            DetailGrid.DataSource = Nothing
            Do While DetailGrid.Columns.Count > 0
                DetailGrid.Columns.RemoveAt(0)
            Loop
            dbEvents.HoleDaten(ResourceStrings.LookupString(53260), True)
            DetailGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            Sql10 = ResourceStrings.LookupString(338343)
            ' For an unsaved employee -1 is appended instead of an id.
            If ObjID <> vbNullString Then
                Sql10 = Sql10 & ObjID
            Else
                Sql10 = Sql10 & -1
            End If
            dbList.HoleDaten(Sql10, True)
            dbList.Tabelle.Columns.Add(ResourceStrings.LookupString(152219), GetType(Short))
            dbList.Tabelle.Columns.Add(ResourceStrings.LookupString(152195), GetType(String))
            For Each row As DataRow In dbList.Tabelle.Rows
                ' The prefix here is applied before the status call, so GetRecordStatus sees rows
                ' whose name may already carry it.
                If row(ResourceStrings.LookupString(49628)).ToString() <> ResourceStrings.LookupString(23764) Then
                    row(ResourceStrings.LookupString(12669)) = ResourceStrings.LookupString(152202) + row(ResourceStrings.LookupString(12669)).ToString
                End If

                unNr = row(ResourceStrings.LookupString(54418)).ToString
                ' The record number read from each row, together with the Unterweisungen tab kind,
                ' selects how the status is rated.
                Dim status As DatabaseMaintenance.ReportSection = DatabaseMaintenance.GetRecordStatus(ObjID, unNr, statusText, statusDetail, AppGlobals.SelectedTabNames.Unterweisungen, dbList.Tabelle, dbEvents.Tabelle, DateTime.MinValue, "")
                row(ResourceStrings.LookupString(152219)) = status
                row(ResourceStrings.LookupString(152195)) = statusText
            Next
            DetailGrid.DataSource = Nothing
            Do While DetailGrid.Columns.Count > 0
                DetailGrid.Columns.RemoveAt(0)
            Loop
            ' Same filter rule as in LoadQualiGrid: rows carrying the prefix are the ones removed
            ' when FilterCheckBox is checked.
            If FilterCheckBox.Checked Then
                For Each delRow As DataRow In dbList.Tabelle.Rows
                    If delRow(ResourceStrings.LookupString(49628)).ToString() <> ResourceStrings.LookupString(23764) Then
                        Call delRow.Delete()
                    End If
                Next
            End If

            DetailGrid.DataSource = dbList.Tabelle
            For x = 0 To DetailGrid.ColumnCount - 1
                DetailGrid.Columns(x).Visible = False
            Next
            DetailGrid.Columns(ResourceStrings.LookupString(12669)).Visible = True
            DetailGrid.Columns(ResourceStrings.LookupString(81206)).Visible = True
            DetailGrid.Columns(ResourceStrings.LookupString(152195)).Visible = True
            DetailGrid.Columns(ResourceStrings.LookupString(12669)).FillWeight = 43
            If lorreVel.modShared.gFntStd.Size > lorreVel.modShared.gFntStdSmall.Size Then
                DetailGrid.Columns(ResourceStrings.LookupString(81206)).FillWeight = 30
                DetailGrid.Columns(ResourceStrings.LookupString(152195)).FillWeight = 30
            Else
                DetailGrid.Columns(ResourceStrings.LookupString(81206)).FillWeight = 26
                DetailGrid.Columns(ResourceStrings.LookupString(152195)).FillWeight = 26
            End If
            DetailGrid.Columns(ResourceStrings.LookupString(12669)).HeaderText = ResourceStrings.LookupString(338251)
            DetailGrid.Columns(ResourceStrings.LookupString(81206)).HeaderText = ResourceStrings.LookupString(337998)
            DetailGrid.Columns(ResourceStrings.LookupString(152195)).HeaderText = ResourceStrings.LookupString(338355)
            Dim prio As System.Windows.Forms.DataGridViewImageColumn
            prio = New System.Windows.Forms.DataGridViewImageColumn()
            DetailGrid.Columns.Add(prio)
            prio.Name = ResourceStrings.LookupString(102165)
            DetailGrid.Columns(ResourceStrings.LookupString(102165)).Visible = True
            prio.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Normal
            prio.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
            prio.DefaultCellStyle.NullValue = Nothing
            prio.HeaderText = ""
            DetailGrid.Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
            DetailGrid.Columns(ResourceStrings.LookupString(102165)).Width = 20
            ApplyStatusIcons(DetailGrid)
            ' Selection is restored the same way as for dgvQuali; an out-of-range index is
            ' ignored.
            If _isLoading = True Then
                For x = 0 To DetailGrid.Rows.Count - 1
                    DetailGrid.Rows(x).Selected = False
                Next
            Else
                Try
                    DetailGrid.Rows(gridIndex).Selected = True ' same index
                Catch ex As Exception
                End Try
            End If
            ' SixthButton follows the same rule as SecondButton: rows present and access level 2.
            If DetailGrid.Rows.Count > 0 And _accessLevel = 2 Then
                SixthButton.Enabled = True
            Else
                SixthButton.Enabled = False
            End If
            If _isReadOnly = False And _isLoading = False Then
                Call LoadDeploymentGrid()
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnEditPsaClick(e As System.Object, g As System.EventArgs) Handles EditPsaButton.Click
        EditPsaEntry()
    End Sub

    ''' <summary>
    ''' Opens the PSA detail form read-only for the selected dgvMbK row; a missing or non-numeric id
    ''' makes Integer.Parse throw, which ends in the error report below.
    ''' </summary>
    Private Sub EditPsaEntry()
        Try
            If dgvMbK.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(339642), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim psaRow As DataGridViewRow = dgvMbK.SelectedRows(0)
            Dim psaId As Integer = Integer.Parse(psaRow.Cells(ResourceStrings.LookupString(339615)).Value.ToString) ' PSA-Id
            Dim ErSaInsp As New PsaForm
            ErSaInsp.ObjID = psaId.ToString
            ErSaInsp.ObjAction = 2 ' get Rec (ro)
            ' EditMode is only overridden for access levels below 2; at level 2 or above the form
            ' keeps its own default.
            If _accessLevel < 2 Then
                ErSaInsp.EditMode = _accessLevel
            End If
            Dim navRow As DataGridViewRow
            ' The navigation list holds one entry per grid row (id and display text), in grid
            ' order, so the detail form can step through the same PSA entries the user sees.
            For Each navRow In dgvMbK.Rows
                ErSaInsp.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(dgvMbK.Rows(navRow.Index).Cells(ResourceStrings.LookupString(49557)).Value.ToString), dgvMbK.Rows(navRow.Index).Cells(ResourceStrings.LookupString(78865)).Value.ToString))
            Next
            ' The fade runs around the modal dialog: BeginFadeIn before showing it, BeginFadeOut
            ' after it closes.
            FadeEffect.BeginFadeIn(Me, False)
            ErSaInsp.ShowDialog(Me)
            ' LoadFirstStatusGrid is called only when the dialog reports changes, so cancelling or
            ' only viewing leaves the grid untouched.
            If ErSaInsp.bFrmHasChanges = True Then
                LoadFirstStatusGrid()
            End If
            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    '...removing an equipment(Psa) from an employee Psa-list
    Private Sub DeletePsaEntry()
        ' Deleting is blocked while the form is in the Bearbeiten state; this check happens before
        ' any selection check.
        If _currentState = DatabaseUpdater.Zustand.Bearbeiten = True Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            If dgvMbK.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(339642), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim psaRow As DataGridViewRow = dgvMbK.SelectedRows(0)
            Dim psaId As Integer
            ' The confirmation text includes the entry's display value; only Yes runs the delete
            ' command.
            If MsgBox(ResourceStrings.LookupString(339609) + psaRow.Cells(ResourceStrings.LookupString(342198)).Value.ToString + ResourceStrings.LookupString(154674), MsgBoxStyle.YesNo, ResourceStrings.LookupString(339706)) = MsgBoxResult.Yes Then
                psaId = Integer.Parse(psaRow.Cells(ResourceStrings.LookupString(268419)).Value.ToString)
                ' psaId comes from Integer.Parse, so only its digits go into the command text,
                ' which also carries ObjID to limit the delete to this employee.
                Dim Sql9 As String = ResourceStrings.LookupString(339652) & psaId & ResourceStrings.LookupString(339489) & ObjID
                Dim db As New lorreVel.DBDaten(AppGlobals.FDB)
                Call db.pfcSqlCmd(Sql9, False)
            End If
            ' The grid reload and control-state update run after both Yes and No.
            LoadFirstStatusGrid()
            UpdateControlStates()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnDeletePsaClick(e As System.Object, g As System.EventArgs) Handles DeletePsaButton.Click
        DeletePsaEntry()
    End Sub

    Private Sub OnEditUNachweisClick(e As System.Object, g As System.EventArgs) Handles EditUNachweisButton.Click
        EditUNachweis()
    End Sub

    ''' <summary>
    ''' Opens the instruction-record detail form for the selected DetailGrid row, passing the record
    ''' number, its name, the employee id and a display name.
    ''' </summary>
    Private Sub EditUNachweis()
        Try
            If DetailGrid.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(340272), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim unNr As Integer = Integer.Parse(DetailGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(54418)).Value.ToString)
            Dim EignInsp As New frmMitarbeiterUNachweis
            EignInsp.strUName = DetailGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(12669)).Value.ToString
            EignInsp.intUNr = unNr
            ' Integer.Parse on ObjID throws for an unsaved employee, so this form can only open
            ' once the employee has an id; the exception is reported by the Catch.
            EignInsp.intPersId = Integer.Parse(ObjID)
            ' The employee name is built from SecondTextBox, a separator string, then
            ' FirstTextBox.
            EignInsp.strMAName = SecondTextBox.Text + ResourceStrings.LookupString(29325) + FirstTextBox.Text
            If _accessLevel < 2 Then
                EignInsp.PrmSt = _accessLevel
            End If
            Dim navRow As DataGridViewRow
            ' One navigation entry per DetailGrid row, keyed by the record number and labelled
            ' with the name column.
            For Each navRow In DetailGrid.Rows
                EignInsp.NavCombo.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(DetailGrid.Rows(navRow.Index).Cells(ResourceStrings.LookupString(54418)).Value.ToString), DetailGrid.Rows(navRow.Index).Cells(ResourceStrings.LookupString(12669)).Value.ToString))
            Next
            FadeEffect.BeginFadeIn(Me, False)
            Dim Frmres As DialogResult = EignInsp.ShowDialog()
            If EignInsp.bFrmHasChanges = True Then
                LoadUNachweisGrid()
            End If
            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnEditQualiClick(e As System.Object, g As System.EventArgs) Handles EditQualiButton.Click
        EditQuali()
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for a header double-click, so only data rows open the editor.
    ''' </summary>
    Private Sub OnQualiCellDoubleClick(e As System.Object, g As Windows.Forms.DataGridViewCellEventArgs)
        If g.RowIndex > -1 Then
            EditQuali()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as EditUNachweis for qualifications: it parses the number from the selected
    ''' row, hands over the name, id and access level, then reloads dgvQuali only if the form
    ''' reports changes.
    ''' </summary>
    Private Sub EditQuali()
        Try
            If dgvQuali.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(340437), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim rowIndex As Integer = dgvQuali.SelectedRows(0).Index
            If rowIndex > -1 Then
                Dim qualiNr As Integer = CInt(dgvQuali.SelectedRows(0).Cells(ResourceStrings.LookupString(54450)).Value.ToString)
                Dim QualInsp As New frmMitarbeiterQuali
                QualInsp.strQuali = dgvQuali.SelectedRows(0).Cells(ResourceStrings.LookupString(12567)).Value.ToString
                QualInsp.intQualinr = qualiNr
                QualInsp.intPersId = Integer.Parse(ObjID)
                ' PrmSt is set only below access level 2, leaving the form's default for full
                ' access.
                If _accessLevel < 2 Then
                    QualInsp.PrmSt = _accessLevel
                End If
                QualInsp.strMAName = SecondTextBox.Text + ResourceStrings.LookupString(29325) + FirstTextBox.Text
                Dim navRow As DataGridViewRow
                For Each navRow In dgvQuali.Rows
                    ' CInt throws if any row has a non-numeric number, and then the whole edit is
                    ' abandoned through the Catch.
                    QualInsp.QualiNavigator.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(dgvQuali.Rows(navRow.Index).Cells(ResourceStrings.LookupString(54450)).Value.ToString), dgvQuali.Rows(navRow.Index).Cells(ResourceStrings.LookupString(12567)).Value.ToString))
                Next
                FadeEffect.BeginFadeIn(Me, False)
                Dim Frmres As DialogResult = QualInsp.ShowDialog()
                If QualInsp.bFrmHasChanges = True Then
                    LoadQualiGrid()
                End If
                FadeEffect.BeginFadeOut(Me)
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnUNachweisCellDoubleClick(e As System.Object, g As Windows.Forms.DataGridViewCellEventArgs) Handles DetailGrid.CellDoubleClick
        If g.RowIndex > -1 Then
            EditUNachweis()
        End If
    End Sub

    ''' <summary>
    ''' For a new employee (empty ObjID) the user must first agree to save, and SaveEntry must
    ''' succeed. Otherwise nothing happens, because SaveSelectedTabs needs a numeric ObjID.
    ''' </summary>
    Private Sub ConfirmAndSave()
        If ObjID = vbNullString Then ' ObjAction 1 = new Record
            Dim fgAnswer As MsgBoxResult = MsgBox(ResourceStrings.LookupString(340355), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If fgAnswer = MsgBoxResult.Yes Then
                If SaveEntry() = False Then Exit Sub ' Save Employee Data first
            Else
                Exit Sub
            End If
        End If
        FadeEffect.BeginFadeIn(Me, False)
        'save linked Tasks
        If SaveSelectedTabs(True) > 0 Then
            RefreshVorsorgeOverview()
        End If
        UpdateControlStates()
        FadeEffect.BeginFadeOut(Me)
    End Sub

    Private Sub OnSaveClick(sender As System.Object, e As System.EventArgs) Handles SaveTasksButton.Click
        ConfirmAndSave()
    End Sub

    ''' <summary>
    ''' Returns the number of link rows written. It returns 0 when blocked by edit state, when the
    ''' dialog returns nothing, or after an error, since an Integer function's default is 0.
    ''' </summary>
    Private Function SaveSelectedTabs(AmvFlag As Boolean) As Integer  'AmvFlag(True)=AMV(=Default),False=Eigng
        If _currentState = DatabaseUpdater.Zustand.Bearbeiten = True Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information)
            Return Nothing
        End If
        Try
            Dim tBez As AppGlobals.SelectedTabNames, z As String
            ' The shared CurrentTab is saved before the selection dialog and put back right after
            ' it, so the dialog leaves the current tab as it was.
            tBez = PrintHelpers.CurrentTab
            If AmvFlag Then
                z = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.AMVUntersuchung, False, Integer.Parse(ObjID), False, True, True, Nothing, ResourceStrings.LookupString(162720), "", Nothing, "")
            Else
                z = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Eignungsuntersuchung, False, Integer.Parse(ObjID), False, True, True, Nothing, ResourceStrings.LookupString(162720), "", Nothing, "")
            End If
            PrintHelpers.CurrentTab = tBez
            ' An empty selection leaves the Try and the function falls through, returning 0.
            If z = vbNullString Then Exit Try
            Dim x As Integer
            ' Split of a non-empty result always yields at least one item; a result with three
            ' items separated by the separator produces three rows and a return value of 3.
            Dim istr() As String = Split(z, ResourceStrings.LookupString(58150))
            Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
            ' This query only supplies the table schema for the new rows; each added row gets the
            ' employee id and one selected item.
            Call DB.HoleDaten(ResourceStrings.LookupString(160853), True)
            For x = 0 To istr.Count - 1
                Dim NewRow As DataRow = DB.Tabelle.NewRow()
                NewRow(ResourceStrings.LookupString(14053)) = ObjID
                NewRow(ResourceStrings.LookupString(14062)) = istr(x)
                Call DB.Tabelle.Rows.Add(NewRow)
            Next
            ' Rows are written in one Speichern call after all are added, so an error there writes
            ' none of the counted rows, and the Catch makes the function return 0.
            Call DB.Speichern()
            Return istr.Count
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Function


End Class
