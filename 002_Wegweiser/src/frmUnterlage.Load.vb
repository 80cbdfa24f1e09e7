' Opens the form for a single record: checks access and the record lock, restores the saved window
' size, and loads the grid rows through MainData and DataBindingSource, filtered to ObjID. It then
' fills the record fields and sets which controls are enabled. FormLoad calls Speichern straight
' away for a new record, so ObjID exists before the grid filter is built. Speichern writes the
' record row first, then renumbers the grid's sort column and saves MainData. AccessLevel,
' PermissionLevel, CategoryId, DocumentStatus and IsLoaded are shared across these methods and
' decide what the user may edit.
Imports System.ComponentModel
Imports lorreVel
Imports Basisklassen

Partial Public Class frmUnterlage
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Order matters here: lock and permission checks come before any data loads, the grid layout
	''' is built before the record is loaded, and IsLoaded is set only at the very end.
	''' </summary>
	Private Sub FormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Try
			' AccessLevel is capped at OrgRecht, so the lower of the two wins; for example, access
			' 3 with OrgRecht 2 gives 2.
			AccessLevel = AppGlobals.CheckAccessAndClose(Me.Controls, Me, ObjID)
			If OrgRecht < AccessLevel Then AccessLevel = OrgRecht

			If ObjID <> vbNullString Then
				' When HasExistingLock returns False, the user is told and the form closes before
				' anything else runs.
				If Not DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(325182), ObjID) Then
					MsgBox(ResourceStrings.LookupString(478372), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
					Me.Close()
					Exit Sub
				End If
				' Cancelled closes the form. LockedByOther sets PermissionLevel to 1, which later
				' makes LoadSelectedRow disable the controls (PermissionLevel below 2).
				LockResult = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(478336), CInt(ObjID), ResourceStrings.LookupString(478345), AccessLevel, True)
				If LockResult = DatabaseMaintenance.LockResult.Cancelled Then
					Me.Close()
					Exit Sub
				Else
					If LockResult = DatabaseMaintenance.LockResult.LockedByOther Then PermissionLevel = 1
				End If
			End If
			' Any access level below 2 also forces PermissionLevel down to 1.
			If AccessLevel < 2 Then PermissionLevel = 1
			If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
			DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck

			' A saved size of -1 by -1 means maximized. A width of 0 means no size was saved, so
			' the form is only centred. When pfcCenterFrm returns False, CenterToParent is the
			' fallback.
			If My.Settings.frmUnterlageSize.Width = -1 And My.Settings.frmUnterlageSize.Height = -1 Then
				Me.WindowState = FormWindowState.Maximized
			Else
				If My.Settings.frmUnterlageSize.Width <> 0 Then
					Me.Size = My.Settings.frmUnterlageSize
					If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
				Else
					If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
				End If
			End If

			CameraPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm
			HelpToolTip.SetToolTip(CameraPictureBox, ResourceStrings.LookupString(53087))
			AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
			AddHandler ButtonPanel.AlteWerteSetzen, AddressOf CloseForm
			Me.AcceptButton = ButtonPanel.btnOK
			Me.CancelButton = ButtonPanel.btnCancel
			Me.Icon = My.Resources.GBU32

			' The background thumbnail is half the scaled offsets in each direction.
			ContentPanel.BackgroundImage = My.Resources.gefStn.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)

			DocumentsButton.Image = My.Resources.Documents.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
			DocumentsButton.Image.Tag = ResourceStrings.LookupString(30562)

			AdjustButton.Image = My.Resources.Documents.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
			AdjustButton.Image.Tag = ResourceStrings.LookupString(30562)

			UnderlayButton.Image = My.Resources.Graph.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
			UnderlayButton.Image.Tag = ResourceStrings.LookupString(30587)

			' MaxLength is captured here, before ApplyMaxLengths further down runs over the form's
			' controls.
			OriginalMaxLength = RemarksTextBox.MaxLength

			PositionEditBox()

			' A new record is saved at once so ObjID gets an id. IsLoaded is still False at this
			' point, so Speichern skips its empty-name check.
			If ObjID = vbNullString Then
				IsNew = True
				Speichern()
			End If

			Dim StrSQL As String
			StrSQL = ResourceStrings.LookupString(478459)
			' The old data source is cleared before MainData refetches, so the grid does not show
			' stale rows while rebinding.
			dgvUnterlagen.DataSource = Nothing
			dgvUnterlagen.Update()
			MainData.HoleDaten(StrSQL, True, False)

			DataBindingSource.DataSource = MainData.Tabelle
			' A new BindingContext gives the grid its own currency manager, separate from other
			' controls bound to the same source.
			dgvUnterlagen.BindingContext = New BindingContext
			dgvUnterlagen.DataSource = DataBindingSource
			If Not String.IsNullOrEmpty(ObjID) Then
				' The row filter is built by concatenating ObjID, which always holds a value here;
				' without an ObjID the fixed fallback filter is used.
				DataBindingSource.Filter = ResourceStrings.LookupString(478689) & ObjID & ResourceStrings.LookupString(22239)
			Else
				DataBindingSource.Filter = ResourceStrings.LookupString(478678)
			End If

			dgvUnterlagen.Columns(ResourceStrings.LookupString(478680)).Visible = False
			dgvUnterlagen.Columns(ResourceStrings.LookupString(478661)).Visible = False
			' Rows are sorted ascending by the hidden order column. Speichern renumbers that
			' column from the displayed row order, so the saved order reappears on the next load.
			dgvUnterlagen.Sort(dgvUnterlagen.Columns(ResourceStrings.LookupString(1733)), ListSortDirection.Ascending)
			dgvUnterlagen.Columns(ResourceStrings.LookupString(1733)).Visible = False

			'Einfügen einer leeren Spalte
			Dim DGVsBx As New DataGridViewColumn
			' Columns added here go to the end of the collection, after every bound column
			' returned by the query.
			Dim dgvCell As New DataGridViewTextBoxCell
			dgvCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			DGVsBx.ValueType = System.Type.GetType(ResourceStrings.LookupString(478670))
			DGVsBx.CellTemplate = dgvCell
			DGVsBx.Name = ResourceStrings.LookupString(65165)
			DGVsBx.HeaderText = ResourceStrings.LookupString(65165)
			dgvUnterlagen.Columns.Add(DGVsBx)

			' Nine headers are prepared. The first eight are assigned by position to columns 0 to
			' 7, and the ninth by name to the column just added.
			ColumnHeaders(0) = ResourceStrings.LookupString(478519)
			ColumnHeaders(1) = ResourceStrings.LookupString(478520)
			ColumnHeaders(2) = ResourceStrings.LookupString(478509)
			ColumnHeaders(3) = ResourceStrings.LookupString(9679)
			ColumnHeaders(4) = ResourceStrings.LookupString(478481)
			ColumnHeaders(5) = ResourceStrings.LookupString(9488)
			ColumnHeaders(6) = ResourceStrings.LookupString(478589)
			ColumnHeaders(7) = ResourceStrings.LookupString(323739)
			ColumnHeaders(8) = ResourceStrings.LookupString(65165)
			For headerIndex As Integer = 0 To 7
				dgvUnterlagen.Columns(headerIndex).HeaderText = ColumnHeaders(headerIndex)
			Next
			dgvUnterlagen.Columns(ResourceStrings.LookupString(65165)).HeaderText = ColumnHeaders(8)

			' Columns 0, 1 and 3 to 7 share width equally. Column 2 is fixed at 55 pixels and
			' column 11 at 35.
			dgvUnterlagen.Columns(0).FillWeight = 100
			dgvUnterlagen.Columns(1).FillWeight = 100
			dgvUnterlagen.Columns(2).Width = 55
			dgvUnterlagen.Columns(3).FillWeight = 100
			dgvUnterlagen.Columns(4).FillWeight = 100
			dgvUnterlagen.Columns(5).FillWeight = 100
			dgvUnterlagen.Columns(6).FillWeight = 100
			dgvUnterlagen.Columns(7).FillWeight = 100
			dgvUnterlagen.Columns(11).Width = 35

			FillLinkedCounts()

			' Each of columns 0 to 6 moves one display slot right and loses automatic sorting.
			' Column 7 is then placed at display slot 0, so it is shown first.
			For ColCounter As Integer = 0 To 6
				dgvUnterlagen.Columns(ColCounter).DisplayIndex += 1
				dgvUnterlagen.Columns(ColCounter).SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			dgvUnterlagen.Columns(7).DisplayIndex = 0
			If dgvUnterlagen.Rows.Count > 0 Then dgvUnterlagen.FirstDisplayedCell = dgvUnterlagen.Rows(0).Cells(0)

			' Input in column 8 is limited to 255 characters.
			CType(dgvUnterlagen.Columns(8), DataGridViewTextBoxColumn).MaxInputLength = 255

			' The same query that Speichern uses to create new rows is used here to read the
			' table, and ApplyMaxLengths sets the form's input limits from it.
			Dim structureData As New DBDaten(AppGlobals.FDB)
			structureData.HoleDaten(ResourceStrings.LookupString(478557), True, False)
			DatabaseUpdater.ApplyMaxLengths(structureData.Tabelle, Me.Controls)

			Dim Unterlage As DBDaten
			If ObjID <> vbNullString Then
				Unterlage = New DBDaten(AppGlobals.FDB)
				Unterlage.HoleDaten(ResourceStrings.LookupString(471718) & CInt(ObjID), True, False)
				' A DBNull status leaves DocumentStatus at its current value.
				If Unterlage.Tabelle.Rows(0)(ResourceStrings.LookupString(324422)) IsNot DBNull.Value Then DocumentStatus = CInt(Unterlage.Tabelle.Rows(0)(ResourceStrings.LookupString(324422)).ToString)
			Else
				DocumentStatus = 0
			End If

			' With status 4 the catalog choice is locked and an extra column is shown; every other
			' status hides that column.
			If DocumentStatus = 4 Then
				CatalogComboBox.Enabled = False
				dgvUnterlagen.Columns(ResourceStrings.LookupString(323739)).Visible = True
			Else
				dgvUnterlagen.Columns(ResourceStrings.LookupString(323739)).Visible = False
			End If

			' UpdateDeleteButtonState runs after the status check. When AccessLevel is 2 or more,
			' its settings for CatalogComboBox.Enabled replace the one made above.
			RebindLookup()
			LoadSelectedRow()
			UpdateButtonStates()
			UpdateDeleteButtonState()

			' New rows can only be added once a catalog is chosen and access is at least 2.
			If CatalogComboBox.Text.Length > 0 Then
				If Not AccessLevel < 2 Then NewRowButton.Enabled = True
			Else
				NewRowButton.Enabled = False
			End If

			Dim ctl As Control
			' The type-name test reaches only direct children of the form, not grids nested inside
			' panels; each match then edits only on F2.
			For Each ctl In Me.Controls
				If ctl.GetType.Name = ResourceStrings.LookupString(471681) Then DirectCast(ctl, DataGridView).EditMode = DataGridViewEditMode.EditOnF2
			Next

			' A new record starts as changed, so closing it prompts just like edited data would.
			If Not IsNew Then
				ButtonPanel.HasChanged = False
			Else
				ButtonPanel.HasChanged = True
			End If

			' From here on Speichern enforces the empty-name rule. DisableColumnSorting is applied
			' to the two secondary grids.
			IsLoaded = True
			ControlHighlighter.InitializeGrid(dgvUnterlagen)
			DisableColumnSorting(CurrentColumnGrid)
			DisableColumnSorting(NextColumnGrid)
			BuildColumnKeys()
			LastTitle = NameTextBox.Text
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	''' The button image is swapped through getBtnPic on hover; SetButtonPicInactive reverses the
	''' swap on leave.
	''' </summary>
	Private Sub SetButtonPicActive(ByVal sender As Object, ByVal e As EventArgs) _
		Handles UnderlayButton.MouseHover, DocumentsButton.MouseHover, AdjustButton.MouseHover
		Dim tx As Button = CType(sender, Button)
		tx.Image = modShared.btnPics.getBtnPic(tx.Image, True)
	End Sub

	Private Sub SetButtonPicInactive(ByVal sender As Object, ByVal e As EventArgs) _
		Handles UnderlayButton.MouseLeave, DocumentsButton.MouseLeave, AdjustButton.MouseLeave
		Dim S As Button = CType(sender, Button)
		S.Image = modShared.btnPics.getBtnPic(S.Image, False)
	End Sub

	''' <summary>
	''' With access below 2 the combo box is left as it is. Otherwise the catalog is locked once a
	''' selection exists and the grid has rows, and unlocked in every other case.
	''' </summary>
	Private Sub UpdateDeleteButtonState()
		If AccessLevel < 2 Then Return
		Try
			If CatalogComboBox.SelectedIndex > -1 Then
				If dgvUnterlagen.Rows.Count > 0 Then
					CatalogComboBox.Enabled = False
				Else
					CatalogComboBox.Enabled = True
				End If
			Else
				CatalogComboBox.Enabled = True
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	''' Header clicks on the first two columns no longer sort automatically, but code can still sort
	''' them.
	''' </summary>
	Private Sub DisableColumnSorting(ByRef grid As DataGridView)
		ControlHighlighter.InitializeGrid(grid)
		grid.Columns(0).SortMode = DataGridViewColumnSortMode.Programmatic
		grid.Columns(1).SortMode = DataGridViewColumnSortMode.Programmatic
	End Sub

	''' <summary>
	''' An empty title is marked with the mandatory-field colour; the title text goes to TitleLabel
	''' with a limit of 40.
	''' </summary>
	Private Sub ValidateTitleField()
		If NameTextBox.Text = "" Then
			NameTextBox.BackColor = modShared.colMndFld
		Else
			NameTextBox.BackColor = Color.White
		End If
		TitleLabel.setText(NameTextBox.Text, 40)
	End Sub

	''' <summary>
	''' The record's fields are refreshed and the first grid cell is selected. SelectedItemId is
	''' resolved from that cell's text, and enabled states are reapplied from PermissionLevel.
	''' </summary>
	Private Sub LoadSelectedRow()
		Try
			LoadRecord()

			If dgvUnterlagen.Rows.Count > 0 Then
				dgvUnterlagen.CurrentCell = dgvUnterlagen.Rows(0).Cells(0)
				If Not String.IsNullOrEmpty(dgvUnterlagen.CurrentCell.Value.ToString) Then
					Dim vtable As New DBDaten(AppGlobals.SecondaryConnection)
					' The cell text goes through EscapeSqlLiteral before being placed in the query
					' string, and this query runs on the secondary connection.
					vtable.HoleDaten(ResourceStrings.LookupString(471796) & EscapeSqlLiteral(dgvUnterlagen.Rows(dgvUnterlagen.CurrentCell.RowIndex).Cells(dgvUnterlagen.CurrentCell.ColumnIndex).Value.ToString) & ResourceStrings.LookupString(22239), True, False)
					' When no row matches, SelectedItemId keeps its previous value.
					If vtable.AnzahlZeilen > 0 Then SelectedItemId = CInt(vtable.Tabelle.Rows(0)(ResourceStrings.LookupString(471769)).ToString)
				End If
				ConfigureGridColumns(dgvUnterlagen.CurrentCell.ColumnIndex)
			End If

			ButtonPanel.HasChanged = False
			ValidateTitleField()
			UpdateDocumentButton()

			Dim nodeId As Integer = DatabaseMaintenance.GetNodeId(CategoryId)
			' A node id listed in _primaryIds makes the form read-only, whatever lock or access
			' was granted.
			If DatabaseUpdater._primaryIds.Contains(nodeId) Then PermissionLevel = 1

			If PermissionLevel < 2 Then
				AppGlobals.SetControlsEnabled(Me.Controls, False)
			Else
				AppGlobals.SetControlsEnabled(Me.Controls, True)
			End If

			' UnderlayButton is enabled after the bulk enable or disable, so it stays usable on a
			' read-only form.
			UnderlayButton.Enabled = True
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example it's
	''' becomes it''s. Nothing becomes an empty string.
	''' </summary>
	Private Shared Function EscapeSqlLiteral(ByVal value As String) As String
		If value Is Nothing Then Return ""
		Return value.Replace("'", "''")
	End Function

	Private Sub FillLinkedCounts()
		Try
			' Each row with text in column 1 gets a count in column 11, looked up by that row's
			' hidden id; any other row gets an empty string there.
			For rowIndex As Integer = 0 To dgvUnterlagen.Rows.Count - 1
				If Not String.IsNullOrEmpty(CStr(dgvUnterlagen.Rows(rowIndex).Cells(1).Value)) Then
					dgvUnterlagen.Rows(rowIndex).Cells(11).Value = LookupCountByProject(CInt(dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(478680)).Value))
				Else
					dgvUnterlagen.Rows(rowIndex).Cells(11).Value = ""
				End If
			Next
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	Private Function LookupCountByProject(ByVal itemId As Integer) As Integer
		Dim count As Integer = 0
		' The query text is assembled from ProjectName and the item id. The result is the first
		' column of the first row, or 0 when no rows come back.
		Dim StrSQL As String = ResourceStrings.LookupString(471759) & ProjectName & ResourceStrings.LookupString(471566) & CStr(itemId) & ResourceStrings.LookupString(471675)
		Dim countData As New DBDaten(AppGlobals.FDB)
		countData.HoleDaten(StrSQL, True, False)
		If countData.Tabelle.Rows.Count > 0 Then
			count = CInt(countData.Tabelle.Rows(0)(0))
		End If
		Return count
	End Function

	''' <summary>
	''' Each non-null header value from the record replaces the default header set during load; null
	''' fields keep the default.
	''' </summary>
	Private Sub ApplyColumnHeaders(ByVal row As DataRow)
		Try
			If row(ResourceStrings.LookupString(471636)) IsNot DBNull.Value Then dgvUnterlagen.Columns(0).HeaderText = row(ResourceStrings.LookupString(471636)).ToString
			If row(ResourceStrings.LookupString(471642)) IsNot DBNull.Value Then dgvUnterlagen.Columns(1).HeaderText = row(ResourceStrings.LookupString(471642)).ToString
			If row(ResourceStrings.LookupString(471628)) IsNot DBNull.Value Then dgvUnterlagen.Columns(2).HeaderText = row(ResourceStrings.LookupString(471628)).ToString
			If row(ResourceStrings.LookupString(138503)) IsNot DBNull.Value Then dgvUnterlagen.Columns(3).HeaderText = row(ResourceStrings.LookupString(138503)).ToString
			If row(ResourceStrings.LookupString(471997)) IsNot DBNull.Value Then dgvUnterlagen.Columns(4).HeaderText = row(ResourceStrings.LookupString(471997)).ToString
			If row(ResourceStrings.LookupString(471968)) IsNot DBNull.Value Then dgvUnterlagen.Columns(5).HeaderText = row(ResourceStrings.LookupString(471968)).ToString
			If row(ResourceStrings.LookupString(471958)) IsNot DBNull.Value Then dgvUnterlagen.Columns(6).HeaderText = row(ResourceStrings.LookupString(471958)).ToString
			If row(ResourceStrings.LookupString(479016)) IsNot DBNull.Value Then AboutLabel1.Text = row(ResourceStrings.LookupString(479016)).ToString
			If row(ResourceStrings.LookupString(479201)) IsNot DBNull.Value Then FreeTextGroup.Text = row(ResourceStrings.LookupString(479201)).ToString
			If row(ResourceStrings.LookupString(477496)) IsNot DBNull.Value Then AboutLabel2.Text = row(ResourceStrings.LookupString(477496)).ToString
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	Private Sub LoadRecord()
		Try
			' An empty ObjID leaves all fields untouched. A record that is not found sets RecordId
			' to -1.
			If ObjID <> vbNullString Then
				Dim recordData As New DBDaten(AppGlobals.FDB)
				recordData.HoleDaten(ResourceStrings.LookupString(471718) & CInt(ObjID), True, False)
				If recordData.AnzahlZeilen > 0 Then
					Dim row As DataRow = recordData.Tabelle.Rows(0)
					RecordId = CInt(row(ResourceStrings.LookupString(325182)).ToString)
					' CategoryId is taken from the record only while it is still 0. The CShort
					' conversion throws for values outside the Short range, and the catch below
					' handles that.
					If CategoryId = 0 Then
						If row(ResourceStrings.LookupString(322403)).ToString <> "" Then CategoryId = CShort(CInt(row(ResourceStrings.LookupString(322403)).ToString))
					End If
					ApplyColumnHeaders(row)
					If row(ResourceStrings.LookupString(323830)) Is DBNull.Value Then
						NameTextBox.Text = ""
					Else
						NameTextBox.Text = row(ResourceStrings.LookupString(323830)).ToString
					End If
					If row(ResourceStrings.LookupString(10815)) Is DBNull.Value Then
						FreeTextBox.Text = ""
					Else
						FreeTextBox.Text = row(ResourceStrings.LookupString(10815)).ToString
					End If
					If row(ResourceStrings.LookupString(322403)) IsNot DBNull.Value Then
						ConstructionSiteLabel.Text = DatabaseMaintenance.GetNodeStatus(CInt(row(ResourceStrings.LookupString(322403)).ToString), 2)
					Else
						ConstructionSiteLabel.Text = ""
					End If
				Else
					RecordId = -1
				End If
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	''' Returns True only after both the record row and the grid data are saved. The
	''' special-character check and, after load, the empty-name check each return False without
	''' writing anything.
	''' </summary>
	Public Function Speichern() As Boolean
		Try
			Speichern = False

			'Überprüfe, ob unerlaubtes Zeichen im Namen der Unterlage vergeben wurde
			Dim CheckSonderzeichen As Boolean = modShared.NamemitSonderzeichen(NameTextBox, False, True)
			If CheckSonderzeichen Then
				IsSaved = False
				Exit Function
			End If

			If Trim(NameTextBox.Text) = "" AndAlso IsLoaded Then
				MsgBox(ResourceStrings.LookupString(471961), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
				IsSaved = False
				NameTextBox.Focus()
				Exit Function
			End If

			Dim UnterlagenTable As New DBDaten(AppGlobals.FDB)
			' A new record is appended to an empty result of the structure query. A CategoryId or
			' DocumentStatus of 0 is stored as DBNull.
			If ObjID = vbNullString Then
				UnterlagenTable.HoleDaten(ResourceStrings.LookupString(478557), True, False)
				Dim newRow As DataRow = UnterlagenTable.Tabelle.NewRow
				If CategoryId = 0 Then
					newRow(ResourceStrings.LookupString(322403)) = DBNull.Value
				Else
					newRow(ResourceStrings.LookupString(322403)) = CategoryId
				End If
				If DocumentStatus = 0 Then
					newRow(ResourceStrings.LookupString(324422)) = DBNull.Value
				Else
					newRow(ResourceStrings.LookupString(324422)) = DocumentStatus
				End If
				newRow(ResourceStrings.LookupString(323830)) = NameTextBox.Text
				newRow(ResourceStrings.LookupString(10815)) = FreeTextBox.Text
				UnterlagenTable.Tabelle.Rows.Add(newRow)
				HasPendingInsert = True
			Else
				UnterlagenTable.HoleDaten(ResourceStrings.LookupString(472022) & CInt(ObjID), True, False)
				' When the stored name is empty, ConfirmExistingRecord is asked about the new
				' name; a False answer aborts with focus on the name box.
				If UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(323830)).ToString = "" Then
					If Not DocumentTools.ConfirmExistingRecord(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(323830), NameTextBox.Text, ResourceStrings.LookupString(471857), "") Then
						NameTextBox.Focus()
						IsSaved = False
						Exit Function
					End If
				End If
				UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(323830)) = NameTextBox.Text
				UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(10815)) = FreeTextBox.Text
				If DocumentStatus = 0 Then
					UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(324422)) = DBNull.Value
				Else
					UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(324422)) = DocumentStatus
				End If
				HasPendingInsert = False
			End If

			' The record is saved before the grid so that a new record's id is available for the
			' lock and for RecordId.
			UnterlagenTable.Speichern("", Nothing)

			' For a new record, ObjID is read from the saved row's id column and the lock is taken
			' just as FormLoad does for an existing one.
			If ObjID = vbNullString Then
				ObjID = UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(325182)).ToString
				LockResult = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(80207), ResourceStrings.LookupString(478336), CInt(ObjID), ResourceStrings.LookupString(478345), AccessLevel, True)
			End If
			RecordId = CInt(UnterlagenTable.Tabelle.Rows(0)(ResourceStrings.LookupString(325182)).ToString)

			' Pending grid edits are committed before renumbering. Rows get order values 0 to n-1
			' in their current order, so three rows become 0, 1 and 2 before MainData is saved.
			Me.Validate()
			DataBindingSource.EndEdit()
			For rowIndex As Integer = 0 To dgvUnterlagen.RowCount - 1
				dgvUnterlagen.Rows(rowIndex).Cells(ResourceStrings.LookupString(1733)).Value = rowIndex
			Next
			MainData.Speichern("", Nothing)
			IsSaved = True

			Speichern = True
			ButtonPanel.HasChanged = False
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
			Speichern = False
		End Try
	End Function

	Private Sub OpenDocumentManager(ByVal sender As Object, ByVal e As EventArgs) Handles DocumentsButton.Click
		Try
			Dim entryName As String = DatabaseMaintenance.GetEntryName(CategoryId)

			' Is Nothing is true only for a Nothing reference; the = vbNullString tests used
			' elsewhere also treat an empty string as empty.
			If ObjID Is Nothing Then
				Dim answer As MsgBoxResult = MsgBox(ResourceStrings.LookupString(471842), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
				If answer = MsgBoxResult.No Then Return
				' The user must agree to save first. Answering No, or a failed save, stops before
				' the dialog opens.
				If Not Speichern() Then Return
			End If

			Dim documentForm As New frmDokuVerwaltung
			With documentForm
				.Tabelle = ResourceStrings.LookupString(80207)
				.PrmSt = PermissionLevel
				.ExtNr = ObjID
				.Aufruftext = ResourceStrings.LookupString(471873) & NameTextBox.Text & ResourceStrings.LookupString(14645)
				' The fade runs around the modal dialog. UpdateDocumentButton is called afterwards
				' to reflect any documents changed there.
				FadeEffect.BeginFadeIn(Me, False)
				.ShowDialog()
				FadeEffect.BeginFadeOut(Me)
				UpdateDocumentButton()
			End With
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	Private Sub WrapRowText(ByVal cellAddress As String)
		Try
			' Empty cells are skipped. Otherwise a property of the cell value, named by a resource
			' string, is read by late binding; above 30 the row is set to height 40 with wrapping.
			If ExcelSheet.Range(cellAddress).Value = Nothing Then Return
			If CallByName(ExcelSheet.Range(cellAddress).Value, ResourceStrings.LookupString(471216), CallType.Get) > 30 Then
				ExcelSheet.Range(cellAddress).Rows.RowHeight = 40
				ExcelSheet.Range(cellAddress).Rows.WrapText = True
			End If
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

End Class
