' Fills the employee form's two record grids and handles the actions on them. FillGrid queries the
' entries for the current employee and runs a detail query for each one. From those detail rows it
' derives a display text and a Green, Yellow or Red status, then binds the result and adds an
' image column for status icons. The archive grid (flag True) and the history grid (flag False)
' share that routine through the two Refresh wrappers, which the open, delete, appointment and
' save handlers call after they change data. Edit dialogs receive a navigation list of every grid
' row, are shown between FadeEffect.BeginFadeIn and BeginFadeOut, and are disposed afterwards. The
' shared fields _isLoading, _isReadOnly, _currentState and _accessLevel decide whether selection
' is restored, whether deletions and dependent loads run, and which colours and rights apply.
Imports C1.Win.C1List
Imports System.Data.SqlClient
Imports lorreVel.modShared
Imports lorreVel.clsJvErr
Imports lorreVel.DBDaten

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds one grid from scratch: e True targets ArchiveGrid and False targets HistoryGrid,
    ''' and the same flag goes into the query text as "True" or "False". Each fetched row gets two
    ''' added columns, a display text and a Short status, computed from a second query per row. Rows
    ''' may then be filtered out before binding. Errors anywhere go to jvErr and leave the grid as
    ''' far as it got.
    ''' </summary>
    Private Sub FillGrid(e As Boolean)
        Dim rzeil As Integer
        Try

            Dim mitarbeiterId As String
            ' Without an ObjID, a fixed looked-up id is used so the query still runs;
            ' ConfirmAndClose treats the same empty ObjID as an unsaved employee.
            If ObjID <> Nothing Then
                mitarbeiterId = ObjID
            Else
                mitarbeiterId = ResourceStrings.LookupString(228545)
            End If

            Dim dgvVors As DataGridView
            If e Then
                dgvVors = Me.ArchiveGrid
            Else
                dgvVors = Me.HistoryGrid
            End If
            ' The selected index is read before the DataSource is cleared, because rebinding loses
            ' the selection; it is restored near the end. While loading, rzeil stays 0 and is not
            ' used.
            If Not _isLoading Then
                If dgvVors.SelectedRows.Count > 0 Then
                    rzeil = dgvVors.SelectedRows(0).Index
                End If
            End If

            Dim qsel As String = ResourceStrings.LookupString(339474) & mitarbeiterId & ResourceStrings.LookupString(339725) & e.ToString & ResourceStrings.LookupString(339817)

            Dim tblVors As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim tblZei As New lorreVel.DBDaten(AppGlobals.FDB)
            tblVors.HoleDaten(qsel, True, False)
            If DatabaseUpdater.SkipRegistryCheck Then Debug.Print(qsel)

            Dim field As String = ResourceStrings.LookupString(15951)
            Dim statusField As String = ResourceStrings.LookupString(152219)
            Dim dt As DateTime
            Dim maxdt As DateTime
            Dim minDT As DateTime = DateTime.MaxValue
            Dim rowmaxDT As DataRow = Nothing
            dgvVors.DataSource = Nothing
            ' Removing every column, not only unbinding, is needed because the image column added
            ' below is not generated from the data; it would otherwise remain and be added again
            ' on each refresh.
            While dgvVors.Columns.Count > 0 : dgvVors.Columns.RemoveAt(0) : End While
            ' The two added columns exist only in the in-memory table and carry the derived text
            ' and a Short holding a DatabaseMaintenance.ReportSection value.
            tblVors.Tabelle.Columns.Add(field)
            tblVors.Tabelle.Columns.Add(statusField, GetType(Short))

            For Each r1 As DataRow In tblVors.Tabelle.Rows
                ' Rows failing the same test that the filter below uses get a looked-up prefix on
                ' their name column, so they stay recognisable when the filter is off.
                If r1(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then r1(ResourceStrings.LookupString(339127)) = ResourceStrings.LookupString(152202) + r1(ResourceStrings.LookupString(339127)).ToString

                Dim Vorsart As String = r1(ResourceStrings.LookupString(339127)).ToString

                ' tblZei is reused for every entry; its query is keyed on this entry's id column
                ' and returns the detail rows that decide the status.
                tblZei.HoleDaten(ResourceStrings.LookupString(339120) + r1(ResourceStrings.LookupString(14056)).ToString, True, False)

                ' All four trackers are reset per entry so one entry's dates never carry over into
                ' the next.
                dt = DateTime.MinValue
                maxdt = DateTime.MinValue
                minDT = DateTime.MaxValue
                rowmaxDT = Nothing

                'wenn es eine vorsorge gab  dann wird geguckt ob die bis über den hinaus geht
                For Each r2 As DataRow In tblZei.Tabelle.Rows

                    ' dt becomes the latest value of the first date column, but any detail row
                    ' with a null there sets it back to MinValue, so only rows after the last null
                    ' count. Example: values A, null, B give dt = B; values A, B, null give
                    ' MinValue.
                    If r2(ResourceStrings.LookupString(74274)) IsNot System.DBNull.Value Then
                        If CDate(r2(ResourceStrings.LookupString(74274))) > dt Then
                            dt = CDate(r2(ResourceStrings.LookupString(74274)))
                        End If
                    Else
                        dt = DateTime.MinValue

                    End If
                    ' Only detail rows with an end date feed maxdt and minDT. minDT takes the
                    ' start date of the first such row that has one, not the smallest. rowmaxDT
                    ' remembers the row with the latest end date, and on equal dates the earlier
                    ' row wins because the test is strictly greater.
                    If r2(ResourceStrings.LookupString(161924)) IsNot System.DBNull.Value Then

                        If minDT = DateTime.MaxValue AndAlso r2(ResourceStrings.LookupString(74297)) IsNot System.DBNull.Value Then
                            minDT = CDate(r2(ResourceStrings.LookupString(74297)))
                        End If

                        If CDate(r2(ResourceStrings.LookupString(161924))) > maxdt Then
                            maxdt = CDate(r2(ResourceStrings.LookupString(161924)))
                            rowmaxDT = r2
                        End If

                    End If
                Next

                ' The Boolean column of the row with the latest end date decides validity; with no
                ' such row the entry counts as valid.
                Dim bIsValid As Boolean = True
                If rowmaxDT IsNot Nothing Then
                    If Not CBool(rowmaxDT(ResourceStrings.LookupString(75740))) Then
                        bIsValid = False
                    End If
                End If

                ' First match wins. An invalid latest row, a start date still ahead, or no dates
                ' at all each give Green. With no first-column date, a positive count column gives
                ' Yellow and zero gives Red. Otherwise dt is shown, Green if already past and Red
                ' if still ahead. Example: one detail row with an end date, a null first column
                ' and count 0 ends in Red.
                If bIsValid = False Then
                    r1(field) = ResourceStrings.LookupString(2401)
                    r1(statusField) = DatabaseMaintenance.ReportSection.Green
                ElseIf minDT < DateTime.MaxValue And minDT > Now() Then
                    r1(field) = ResourceStrings.LookupString(2401)
                    r1(statusField) = DatabaseMaintenance.ReportSection.Green
                ElseIf dt = DateTime.MinValue And maxdt = DateTime.MinValue Then
                    r1(field) = ResourceStrings.LookupString(79436)
                    r1(statusField) = DatabaseMaintenance.ReportSection.Green
                ElseIf dt = DateTime.MinValue Then
                    If CInt(r1(ResourceStrings.LookupString(339074)).ToString) > 0 Then
                        r1(field) = ResourceStrings.LookupString(3710)
                        r1(statusField) = DatabaseMaintenance.ReportSection.Yellow
                    Else
                        r1(field) = ResourceStrings.LookupString(78893)
                        r1(statusField) = DatabaseMaintenance.ReportSection.Red
                    End If
                Else
                    r1(field) = dt.ToShortDateString()
                    If dt < Now() Then
                        r1(statusField) = DatabaseMaintenance.ReportSection.Green
                    Else
                        r1(statusField) = DatabaseMaintenance.ReportSection.Red
                    End If
                End If
            Next

            ' With the filter checked, entries failing the test from the top of the loop are
            ' deleted from the bound table before binding, so only passing entries are shown.
            If Me.chkFilter.Checked Then
                For Each r As DataRow In tblVors.Tabelle.Rows
                    If r(ResourceStrings.LookupString(49628)).ToString <> ResourceStrings.LookupString(23764) Then
                        r.Delete()
                    End If
                Next
            End If

            ' Fill mode shares the width by FillWeight, so the weights below are proportions, not
            ' pixels. Between the two visible text columns of the history grid with the smaller
            ' font, weights 55 and 21 split their share about 72 to 28.
            dgvVors.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            dgvVors.DataSource = tblVors.Tabelle
            ' All bound columns start hidden; only the name column, the derived text column and,
            ' in the archive grid, one more column are shown again.
            For i As Integer = 0 To dgvVors.ColumnCount - 1
                dgvVors.Columns(i).Visible = False
            Next

            dgvVors.Columns(ResourceStrings.LookupString(54404)).Visible = True
            dgvVors.Columns(field).Visible = True
            dgvVors.Columns(field).HeaderText = ResourceStrings.LookupString(338355)

            ' Only the archive grid shows the extra column, with weight 20, and the two grids use
            ' different header texts for the name column.
            If e Then
                dgvVors.Columns(ResourceStrings.LookupString(54404)).HeaderText = ResourceStrings.LookupString(206111)
                dgvVors.Columns(ResourceStrings.LookupString(34072)).Visible = True
                dgvVors.Columns(ResourceStrings.LookupString(34072)).HeaderText = ResourceStrings.LookupString(34072)
                dgvVors.Columns(ResourceStrings.LookupString(34072)).FillWeight = 20
                ' The derived text gets more room when the standard font is larger than the small
                ' one.
                If gFntStd.Size > gFntStdSmall.Size Then
                    dgvVors.Columns(field).FillWeight = 31
                Else
                    dgvVors.Columns(field).FillWeight = 28
                End If
            Else
                dgvVors.Columns(ResourceStrings.LookupString(54404)).HeaderText = ResourceStrings.LookupString(255522)
                If gFntStd.Size > gFntStdSmall.Size Then
                    dgvVors.Columns(field).FillWeight = 25
                Else
                    dgvVors.Columns(field).FillWeight = 21
                End If
            End If

            dgvVors.Columns(ResourceStrings.LookupString(54404)).FillWeight = 55

            'Semaphoredinger kreieren und size anzeigen oder nicht anzeigen..
            Dim SemaphoreColumn As New DataGridViewImageColumn()
            dgvVors.Columns.Add(SemaphoreColumn)
            SemaphoreColumn.Name = ResourceStrings.LookupString(102165)
            dgvVors.Columns(ResourceStrings.LookupString(102165)).Visible = True
            SemaphoreColumn.ImageLayout = DataGridViewImageCellLayout.Normal
            SemaphoreColumn.SortMode = DataGridViewColumnSortMode.Programmatic
            SemaphoreColumn.DefaultCellStyle.NullValue = Nothing
            SemaphoreColumn.HeaderText = ""

            dgvVors.Columns(ResourceStrings.LookupString(102165)).DisplayIndex = 0
            dgvVors.Columns(ResourceStrings.LookupString(102165)).Width = 20

            ' Called only once the image column exists, so the grid is passed with that column in
            ' place.
            ApplyStatusIcons(dgvVors)

            ' On load nothing stays selected. Otherwise the remembered index is selected again,
            ' and an index no longer present after filtering or deletion is ignored by the empty
            ' Catch.
            If _isLoading Then
                For i As Integer = 0 To dgvVors.Rows.Count - 1
                    dgvVors.Rows(i).Selected = False
                Next
            Else
                With dgvVors
                    Try
                        .Rows(rzeil).Selected = True
                    Catch ex As Exception

                    End Try
                End With

            End If

            ' The dependent grid is reloaded only for an editable form outside loading.
            If Not _isReadOnly And Not _isLoading Then
                Call LoadDeploymentGrid()
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the history grid; RefreshVorsorgeOverview below does the same for the archive grid.
    ''' </summary>
    Private Sub RefreshOverview()
        FillGrid(False)

    End Sub

    Private Sub RefreshVorsorgeOverview()
        FillGrid(True)
    End Sub

    ''' <summary>
    ''' Refuses in the hole state with a message; otherwise runs the confirmed deletion of the
    ''' selected archive entries.
    ''' </summary>
    Private Sub ValidateAndAddVorsorge()
        If _currentState = DatabaseUpdater.Zustand.hole Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If
        Me.DeleteSelectedEntries(True)
    End Sub

    ''' <summary>
    ''' Deletes selected archive entries after confirmation, then reloads the Vorsorge daily
    ''' appointments from the three settings, updates their display and rebuilds the archive grid.
    ''' The appointment reload runs even when the deletion was refused or cancelled, because
    ''' ValidateAndAddVorsorge returns no result.
    ''' </summary>
    Private Sub OnTodayTermineShow(sender As Object, e As System.EventArgs) Handles btnTodayVorsorge.Click
        Me.ValidateAndAddVorsorge()

        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTVorsorgeH, DatabaseUpdater.TagesTermine.AnzahlTVorsorgeH, My.Settings.TagesAMVorsAnfang,
                             My.Settings.TagesAMVorsEnde, My.Settings.TagesAMVorsVoraus, TerminArt.Vorsorge)

        Call DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        Call Me.RefreshVorsorgeOverview()
        Call Me.UpdateControlStates()
    End Sub

    Private Sub OnVorsorgeAddClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenVorsorge.Click
        Call Me.OpenKarteiEntry(True)
    End Sub

    ''' <summary>
    ''' Exactly one selected row is required. The editor gets a navigation list built from the id
    ''' and name cells of every row in grid order, the selected row's id as ObjID, ObjAction 1, the
    ''' employee name from the two text boxes and the current access level. The matching grid is
    ''' rebuilt only when the dialog returns OK and reports a change through Anders.
    ''' </summary>
    Private Sub OpenKarteiEntry(bvorsorge As Boolean)

        Dim dgv As DataGridView
        If bvorsorge Then
            dgv = Me.ArchiveGrid
        Else
            dgv = Me.HistoryGrid
        End If
        Try
            If dgv.SelectedRows.Count > 1 Then
                MsgBox(ResourceStrings.LookupString(339080), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            ElseIf dgv.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(339167), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub

            End If

            Dim frmvorsedit As New frmAmvVorKartei
            ' Integer.Parse requires every row's id cell to hold an integer; one that does not
            ' aborts opening through the Catch.
            For Each zei As DataGridViewRow In dgv.Rows
                frmvorsedit.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(Integer.Parse(zei.Cells(ResourceStrings.LookupString(339003)).Value.ToString), zei.Cells(ResourceStrings.LookupString(54404)).Value.ToString))
            Next
            frmvorsedit.ObjID = dgv.SelectedRows(0).Cells(ResourceStrings.LookupString(339003)).Value.ToString
            frmvorsedit.ObjAction = 1
            frmvorsedit.MAName = Me.SecondTextBox.Text + ResourceStrings.LookupString(29325) + Me.FirstTextBox.Text
            frmvorsedit.PrmSt = _accessLevel
            Call FadeEffect.BeginFadeIn(Me, False)
            frmvorsedit.bVorsorge = bvorsorge
            If frmvorsedit.ShowDialog = Windows.Forms.DialogResult.OK Then
                If frmvorsedit.Anders Then
                    If bvorsorge Then
                        Call RefreshVorsorgeOverview()
                    Else
                        Call RefreshOverview()
                    End If
                End If
            End If
            Call FadeEffect.BeginFadeOut(Me)
            frmvorsedit.Dispose()

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected entries of one grid, asking once per row. For each confirmed row it
    ''' reads a linking value from the entry's record and looks up other records of this employee
    ''' tied to it. If any exist, it asks again with a list of their names before deleting them
    ''' together. Then the entry itself is deleted by its id column, and the grid is rebuilt once
    ''' after all rows.
    ''' </summary>
    Private Sub DeleteSelectedEntries(bvorsorge As Boolean)

        ' The hole state blocks deleting here as well, so direct callers get the same refusal as
        ' the wrappers.
        If _currentState = DatabaseUpdater.Zustand.hole Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If
        Dim dgv As DataGridView
        Try

            If bvorsorge Then
                If Me.ArchiveGrid.SelectedRows.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(338977), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                dgv = Me.ArchiveGrid
            Else
                If Me.HistoryGrid.SelectedRows.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(338955), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                dgv = Me.HistoryGrid
            End If

            ' The grid is not rebuilt inside the loop, so the selected rows stay valid until every
            ' one has been asked about.
            For Each r As DataGridViewRow In dgv.SelectedRows
                Dim vors As String
                If bvorsorge Then
                    vors = ResourceStrings.LookupString(339032)
                Else
                    vors = ResourceStrings.LookupString(339383)
                End If

                If MsgBox(vors + r.Cells(ResourceStrings.LookupString(339360)).Value.ToString + ResourceStrings.LookupString(154674), MsgBoxStyle.YesNo, vors + ResourceStrings.LookupString(176804)) = MsgBoxResult.Yes Then
                    Dim tbls As New lorreVel.DBDaten(AppGlobals.FDB)
                    tbls.HoleDaten(ResourceStrings.LookupString(161998) & r.Cells(ResourceStrings.LookupString(339003)).Value.ToString, True, False)
                    ' The first row of the entry's record supplies the integer that links
                    ' dependent records; it must parse as Integer.
                    Dim iVonErstmalig As Integer = Integer.Parse(tbls.Tabelle.Rows(0).Item(ResourceStrings.LookupString(105929)).ToString)

                    Dim zusammenstr As String
                    zusammenstr = ResourceStrings.LookupString(339369)
                    zusammenstr &= ResourceStrings.LookupString(339409)
                    zusammenstr &= ResourceStrings.LookupString(339264)
                    ' The lookup joins three fixed fragments with the employee ObjID and that
                    ' integer, so dependents are limited to this employee.
                    zusammenstr = zusammenstr & ResourceStrings.LookupString(332427) & Me.ObjID.ToString & ResourceStrings.LookupString(332526) & iVonErstmalig.ToString

                    Dim tblschau As New lorreVel.DBDaten(AppGlobals.FDB)
                    tblschau.HoleDaten(zusammenstr, True, False)
                    Dim qdel As String
                    Dim tblcmd As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' When dependents exist, qdel starts as a fixed statement head and collects
                    ' each dependent's key column followed by a separator. Meanwhile meldung lists
                    ' each dependent's name between a prefix and a suffix.
                    If tblschau.AnzahlZeilen > 0 Then
                        qdel = ResourceStrings.LookupString(332481)
                        Dim meldung As String

                        If bvorsorge Then
                            meldung = ResourceStrings.LookupString(332308) + Me.SecondTextBox.Text + ResourceStrings.LookupString(29325) + Me.FirstTextBox.Text + ResourceStrings.LookupString(332295)
                            meldung += ResourceStrings.LookupString(332392)
                        Else
                            meldung = ResourceStrings.LookupString(332308) + Me.SecondTextBox.Text + ResourceStrings.LookupString(29325) + Me.FirstTextBox.Text + ResourceStrings.LookupString(332357)
                            meldung += ResourceStrings.LookupString(332698)
                        End If

                        For Each r1 As DataRow In tblschau.Tabelle.Rows
                            meldung = meldung + ResourceStrings.LookupString(14645) + r1.Item(ResourceStrings.LookupString(106064)).ToString + ResourceStrings.LookupString(332794)
                            qdel = qdel + r1.Item(ResourceStrings.LookupString(332773)).ToString + ResourceStrings.LookupString(19217)
                        Next
                        ' The message drops its last character before the closing text is
                        ' appended.
                        meldung = meldung.Substring(0, meldung.Length - 1)
                        If bvorsorge Then
                            meldung += ResourceStrings.LookupString(332780)
                        Else
                            meldung += ResourceStrings.LookupString(332645)
                        End If
                        meldung += ResourceStrings.LookupString(332015)

                        ' Answering No skips this entry. The remaining selected rows are still
                        ' processed and the grid is refreshed after the loop.
                        If MsgBox(meldung, MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then Continue For

                        ' The delete list drops its last character and gets a closing fragment,
                        ' and the dependents are deleted before the entry itself.
                        qdel = qdel.Substring(0, qdel.Length - 1)
                        qdel += ResourceStrings.LookupString(54824)
                        tblcmd.pfcSqlCmd(qdel, False)

                    End If

                    ' The entry is deleted by the grid row's id column whether or not dependents
                    ' existed.
                    qdel = ResourceStrings.LookupString(331993) + r.Cells(ResourceStrings.LookupString(14056)).Value.ToString
                    tblcmd.pfcSqlCmd(qdel, False)

                End If

            Next

            ' Refresh and control update run once after the loop, also when every row was
            ' declined.
            If bvorsorge Then
                Call Me.RefreshVorsorgeOverview()
            Else
                Call Me.RefreshOverview()
            End If
            Call Me.UpdateControlStates()

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnUnterweisungClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenUnterweisung.Click
        Me.openUnterweisung()
    End Sub

    ''' <summary>
    ''' Both open the same dialog routine; only the value passed by openUnterweisung selects the
    ''' second route.
    ''' </summary>
    Public Sub openSchulung()
        Call Me.showEvent(ResourceStrings.LookupString(177329))
    End Sub
    Public Sub openUnterweisung()
        Call Me.showEvent(ResourceStrings.LookupString(331798))
    End Sub

    ''' <summary>
    ''' Any type other than the openUnterweisung value takes the SummaryGrid and frmSchulungen
    ''' route; that value takes ReviewGrid and frmUnterweisung, with a different noun in the
    ''' messages. Exactly one selected row is required.
    ''' </summary>
    Public Sub showEvent(type As String)

        Try
            Dim istCSB As Boolean = True
            Dim so As String = ResourceStrings.LookupString(80083)
            Dim dgvschulung As DataGridView
            Dim Zei As DataGridViewRow

            If type = ResourceStrings.LookupString(331798) Then
                istCSB = False
                so = ResourceStrings.LookupString(80151)
            End If
            If istCSB Then
                dgvschulung = Me.SummaryGrid
            Else
                dgvschulung = Me.ReviewGrid
            End If

            If dgvschulung.SelectedRows.Count > 1 Then
                MsgBox(ResourceStrings.LookupString(331796) + so + ResourceStrings.LookupString(331778), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            ElseIf dgvschulung.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(331894) + so, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Zei = dgvschulung.SelectedRows(0)

            ' Held as Form and cast per route, since the two dialog types expose their navigation
            ' list, id, action and access properties separately.
            Dim frmschu As System.Windows.Forms.Form
            If istCSB Then
                frmschu = New frmSchulungen
                For Each r As DataGridViewRow In dgvschulung.Rows
                    DirectCast(frmschu, frmSchulungen).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(Integer.Parse(r.Cells(ResourceStrings.LookupString(331886)).Value.ToString), r.Cells(ResourceStrings.LookupString(53036)).Value.ToString))
                Next
                DirectCast(frmschu, frmSchulungen).ObjID = Zei.Cells(ResourceStrings.LookupString(331862)).Value.ToString
                DirectCast(frmschu, frmSchulungen).ObjAction = 1
                DirectCast(frmschu, frmSchulungen).ParameterState = _accessLevel

            Else
                frmschu = New frmUnterweisung
                For Each r As DataGridViewRow In dgvschulung.Rows

                    DirectCast(frmschu, frmUnterweisung).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(Integer.Parse(r.Cells(ResourceStrings.LookupString(331870)).Value.ToString), r.Cells(ResourceStrings.LookupString(53036)).Value.ToString))

                Next
                DirectCast(frmschu, frmUnterweisung).ObjID = Zei.Cells(ResourceStrings.LookupString(331870)).Value.ToString
                DirectCast(frmschu, frmUnterweisung).ObjAction = 1
                DirectCast(frmschu, frmUnterweisung).Mode = _accessLevel
            End If

            Call FadeEffect.BeginFadeIn(Me, False)

            ' After the modal dialog, an OK result with a reported change marks this form as
            ' changed; the matching grid is reloaded in any case.
            frmschu.ShowDialog()
            If istCSB Then
                If DirectCast(frmschu, frmSchulungen).DialogResult = Windows.Forms.DialogResult.OK Then
                    If DirectCast(frmschu, frmSchulungen).ButtonBar.HasChanged Then
                        Me.TwoButtonsControl.HasChanged = True

                    End If
                End If
            Else
                If DirectCast(frmschu, frmUnterweisung).DialogResult = Windows.Forms.DialogResult.OK Then
                    If DirectCast(frmschu, frmUnterweisung).DialogButtons.HasChanged Then
                        Me.TwoButtonsControl.HasChanged = True

                    End If
                End If
            End If

            Call FadeEffect.BeginFadeOut(Me)
            frmschu.Dispose()
            If istCSB Then
                Call LoadGridData()
            Else
                Call LoadRecordGrid()
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Changes made while _isLoading is set do not mark the form as changed.
    ''' </summary>
    Private Sub UpdateChangedState()
        If Not Me._isLoading Then
            TwoButtonsControl.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Each edit state sets _backBlue to 0, 1 or 2, enables or disables a nested control found by
    ''' looked-up names and picks a colour; hole also drops _accessLevel to 1. The colour goes to
    ''' the first three tab pages, and the call then marks the form as changed unless loading.
    ''' </summary>
    Private Sub ApplyStateColors()
        Dim conu As Color
        Try
            Select Case _currentState
                Case DatabaseUpdater.Zustand.Edit
                    _backBlue = 0
                    Me.Controls(ResourceStrings.LookupString(15079)).Controls(ResourceStrings.LookupString(12532)).Enabled = True
                    conu = tcol

                Case DatabaseUpdater.Zustand.neu
                    _backBlue = 1
                    Me.Controls(ResourceStrings.LookupString(15079)).Controls(ResourceStrings.LookupString(12532)).Enabled = True
                    conu = tCol2

                Case DatabaseUpdater.Zustand.hole
                    _backBlue = 2
                    Me.Controls(ResourceStrings.LookupString(15079)).Controls(ResourceStrings.LookupString(12532)).Enabled = False
                    conu = bCol2
                    _accessLevel = 1

            End Select
            MainTabControl.TabPages(0).BackColor = conu
            MainTabControl.TabPages(1).BackColor = conu
            MainTabControl.TabPages(2).BackColor = conu
            UpdateChangedState()
            Me.Refresh()

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Asks a yes/no question. No ends it, and Yes only shows a follow-up message; nothing else
    ''' happens in this routine.
    ''' </summary>
    Private Sub ConfirmSave()
        Dim Frage As String = ResourceStrings.LookupString(331847)
        Select Case MsgBox(Frage, MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
            Case MsgBoxResult.Yes

            Case Else
                Exit Sub
        End Select

        MsgBox(ResourceStrings.LookupString(332286), MsgBoxStyle.OkOnly)

    End Sub

    ''' <summary>
    ''' Opens the selected history entry, then rebuilds the history grid unconditionally, even after
    ''' a cancel or a refused selection.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenEignung.Click
        Call Me.OpenKarteiEntry(False)
        Call Me.RefreshOverview()
    End Sub

    Private Sub ValidateAndDeleteEignung()
        If _currentState = DatabaseUpdater.Zustand.hole Then
            MsgBox(ResourceStrings.LookupString(340405), MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If
        Me.DeleteSelectedEntries(False)
    End Sub

    ''' <summary>
    ''' Follows the archive handler's pattern: the selected history entries are deleted after
    ''' confirmation, then the Eignu daily appointments are reloaded. The history grid is rebuilt
    ''' only inside the deletion, so a refused call leaves it as it was.
    ''' </summary>
    Private Sub OnEignungTermineShow(sender As Object, e As System.EventArgs) Handles btnTodayEignung.Click

        Me.ValidateAndDeleteEignung()

        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTEignuH, DatabaseUpdater.TagesTermine.AnzahlTEignuH, My.Settings.TagesEignuAnfang, My.Settings.TagesEignuEnde, My.Settings.TagesEignuVoraus, TerminArt.Eignu)

        Call DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        Call Me.UpdateControlStates()
    End Sub

    ''' <summary>
    ''' An employee without ObjID must be saved first: Yes runs SaveEntry and stops if that fails,
    ''' and any other answer stops. Then SaveSelectedTabs(False) runs behind the fade, and a
    ''' positive return value triggers a history grid rebuild; the form itself stays open here.
    ''' </summary>
    Private Sub ConfirmAndClose()

        If Me.ObjID = Nothing Then
            Dim erg As MsgBoxResult = MsgBox(ResourceStrings.LookupString(340355), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            Select Case erg
                Case MsgBoxResult.Yes
                    If Me.SaveEntry() = False Then Exit Sub

                Case Else
                    Exit Sub
            End Select
        End If

        Call FadeEffect.BeginFadeIn(Me, False)
        If SaveSelectedTabs(False) > 0 Then Call RefreshOverview()

        Call UpdateControlStates()
        Call FadeEffect.BeginFadeOut(Me)

    End Sub

    Private Sub OnCloseRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call Me.ConfirmAndClose()
    End Sub

    Private Sub OnHelpClick(sender As Object, e As System.EventArgs) Handles btnHelp.Click
        Call lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub OnFilmHelpClick(sender As Object, e As System.EventArgs)
        Call lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub OnHelpKeyDown(ByVal sender As Object, g As KeyEventArgs)
        ' F1 opens the help for this form's name; other keys are ignored here.
        If g.KeyCode = Keys.F1 Then
            Call lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If

    End Sub

    ''' <summary>
    ''' Lays pnlOverlay over pnlAnchor at the same location, one pixel narrower and shorter, scales
    ''' KeyNavigationTextBox and matches ItemComboBox to ThirdTextBox. Example: with UiScale 1.25,
    ''' 111 times 1.25 is 138.75, which CInt rounds to 139.
    ''' </summary>
    Private Sub ResizeLayout(sender As Object, e As EventArgs)

        FirstTextBox.Focus()

        Dim pT As New Point
        Dim siTE As New Size

        Dim l = pnlAnchor.Location.X
        Dim y = pnlAnchor.Location.Y

        siTE.Width = pnlAnchor.Width - 1
        siTE.Height = pnlAnchor.Height - 1

        pT.X = l
        pT.Y = y

        pnlOverlay.Location = pT
        pnlOverlay.Size = siTE
        KeyNavigationTextBox.Height = CInt(111 * DatabaseUpdater.UiScale)

        ItemComboBox.Height = ThirdTextBox.Height
    End Sub

End Class
