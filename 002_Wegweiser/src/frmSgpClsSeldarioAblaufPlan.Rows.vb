' Event handlers for the rows of a schedule chart, where each row in _scheduleRows carries a trade
' combo box, a number label, up, down and delete buttons and a list of time bars. Typing a trade
' saves it to the trade table; on a new record the row's buttons and handlers are wired and AddRow
' is called. Deleting asks first, removes the record and the row's controls, and shifts later rows
' up; the up and down buttons swap neighbouring rows on screen and in BstGewLfdNr. Every handler
' reads the 1-based row number from a control's Tag, so Tags must stay equal to list index + 1
' after any change. Edits set bGanzanders on the MDI parent, and mouse-down on a bar picks the
' drag mode that later bar handling uses.
Imports lorreVel

Partial Public Class frmSgpClsSeldarioAblaufPlan
	Inherits Form

	Private Sub OnTradeTextChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' Below edit level 2 the text is not processed at all.
			If _editLevel < 2 Then Exit Sub
			Dim cboGewerk As ComboBox = CType(sender, ComboBox)
			' _activeFilter holds the last accepted text, so when the text is put back to it
			' below, the TextChanged this raises ends here without saving again.
			If cboGewerk.Text = _activeFilter Then Exit Sub

			Dim gw2 As DBDaten
			gw2 = New DBDaten(AppGlobals.SecondaryConnection)
			gw2.HoleDaten(ResourceStrings.LookupString(137567), True, False)

			If modShared.NamemitSonderzeichen(sender, False, True) = True Then Exit Sub
			' Tag is the 1-based row number, so the list index is iLfdNr - 1 throughout.
			Dim iLfdNr As Integer = cboGewerk.Tag.ToString

			'Massnahme in tblAblaufBapGewerk neu schreiben
			If (Trim(cboGewerk.Text) = "") And (iLfdNr < _scheduleRows.Count) Then
				' An empty trade is refused for any row before the last; the old text is restored
				' instead of deleting the record.
				MsgBox("Es muss noch ein Gewerk festgelegt werden, das 'alte' wird gelöscht", MsgBoxStyle.Information, "Fehler")
				cboGewerk.Text = _activeFilter
				Exit Sub
			ElseIf (Trim(cboGewerk.Text) = "") And (iLfdNr = _scheduleRows.Count) Then
				'letzte Zeile, die nicht bearbeitet wurde
				MsgBox("die letzte Zeile sofort löschen", MsgBoxStyle.Information, "Fehler")
				' The last row gets the same refusal and restore.
				cboGewerk.Text = _activeFilter
				Exit Sub
			End If

			Dim gw As New DBDaten(AppGlobals.FDB)

			' Looks up the existing record for this row by its BstGewID.
			gw.HoleDaten(ResourceStrings.LookupString(77657) & CStr(_scheduleRows(iLfdNr - 1).BstGewID), True, False)

			' Exactly one hit means the row already has a record, so only its text is updated, and
			' only if it changed; zero or several hits go to the insert branch.
			If gw.AnzahlZeilen = 1 Then
				If Not (String.Equals(gw.Tabelle.Rows(0)("GwrTxt").ToString, cboGewerk.Text)) Then

					gw.Tabelle.Rows(0)("GwrTxt") = cboGewerk.Text
					gw.Speichern("", Nothing)
				End If
			Else
				Dim gwr As DataRow = gw.Tabelle.NewRow
				' Rows from the lookup loaded into gw2 whose Text equals the typed trade; a match
				' later makes the parent form run FestModule for the new trade.
				Dim rows() As DataRow = gw2.Tabelle.Select("Text='" & cboGewerk.Text & "'")
				' The new record gets a free ID, the row number as its order, the current project
				' and Erledigt set to True.
				gwr("BstGewID") = clsSigePlanTools.FreieGewIdErmitteln.ToString
				gwr("GwrTxt") = cboGewerk.Text
				gwr("BstGewLfdNr") = iLfdNr
				gwr("BstAblaufID") = _projectId
				gwr("Erledigt") = True
				gw.Tabelle.Rows.Add(gwr)
				gw.Speichern("", Nothing)
				' Reads the saved ID back from the new row into the schedule row, so later updates
				' and deletes of this row hit the right record.
				_scheduleRows(iLfdNr - 1).BstGewID = gwr(ResourceStrings.LookupString(57365)).ToString
				If rows.Count > 0 Then
					Call CType(MdiParent, frmSgpClsStart).FestModule(gwr(ResourceStrings.LookupString(57365)).ToString, gwr("GwrTxt").ToString)
				End If

				'Button hinzufügen
				CType(MdiParent, frmSgpClsStart).bGanzanders = True
				' The new record makes the row deletable, so the delete button is turned on here.
				_scheduleRows(iLfdNr - 1).btnX.Enabled = True
				'Down und up button aktiv und event hinzu
				If _scheduleRows.Count > 1 Then
					' Only a row before the last one may move down; up is enabled whenever there
					' is more than one row.
					If iLfdNr < _scheduleRows.Count Then
						_scheduleRows(iLfdNr - 1).btnDown.Enabled = True
					End If
					_scheduleRows(iLfdNr - 1).btnUp.Enabled = True
					AddHandler _scheduleRows(iLfdNr - 1).btnUp.Click, AddressOf OnMoveRowUpClick
					AddHandler _scheduleRows(iLfdNr - 1).btnDown.Click, AddressOf OnMoveRowDownClick

				End If

				AddHandler _scheduleRows(iLfdNr - 1).btnX.Click, AddressOf OnRemoveRowClick
				' The row stops reacting to DropDown and instead gets Enter and TextChanged
				' handlers like the other saved rows.
				RemoveHandler _scheduleRows(iLfdNr - 1).cboGewerk.DropDown, AddressOf OnTradeDropDown
				AddHandler _scheduleRows(iLfdNr - 1).cboGewerk.Enter, AddressOf OnTradeEnter
				AddHandler _scheduleRows(iLfdNr - 1).cboGewerk.TextChanged, AddressOf OnTradeTextChanged

				' Calls AddRow with the next row number and the chart's date range, so the user
				' can go on with the next trade.
				AddRow(iLfdNr + 1, _startDate2, _endDate)
			End If
			' With 5 rows, saving row 5 and then adding row 6 gives Tag 5 = Count - 1, so this
			' combo becomes a fixed Simple box whose only item is its own text.
			If CInt(cboGewerk.Tag) = _scheduleRows.Count - 1 And cboGewerk.DropDownStyle = ComboBoxStyle.DropDown Then
				cboGewerk.Items.Clear()
				cboGewerk.Items.Add(cboGewerk.Text)
				Me.HelpToolTip.SetToolTip(cboGewerk, cboGewerk.Text)
				cboGewerk.DropDownStyle = ComboBoxStyle.Simple
				cboGewerk.AutoCompleteMode = AutoCompleteMode.None
			End If

			CType(MdiParent, frmSgpClsStart).bGanzanders = True
			If iLfdNr = _scheduleRows.Count - 1 And cboGewerk.DropDownStyle = ComboBoxStyle.DropDown Then
				cboGewerk.Items.Clear()
				cboGewerk.Items.Add(cboGewerk.Text)
				Me.HelpToolTip.SetToolTip(cboGewerk, cboGewerk.Text)
				cboGewerk.DropDownStyle = ComboBoxStyle.Simple
				cboGewerk.AutoCompleteMode = AutoCompleteMode.None
			End If
			' The tooltip shows the full trade text, since the box may be too narrow for it.
			Me.HelpToolTip.SetToolTip(cboGewerk, cboGewerk.Text)
			_activeFilter = cboGewerk.Text
			' Puts the caret at the end so typing continues after the existing text.
			cboGewerk.SelectionStart = cboGewerk.Text.Length
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	Private Sub OnRemoveRowClick(ByVal sender As Object, ByVal e As EventArgs)
		Dim LoeschID As Integer
		Dim objGefDBdaten As DBDaten
		Try
			objGefDBdaten = New DBDaten(AppGlobals.FDB)

			Dim btnX As System.Windows.Forms.Button
			btnX = CType(sender, Button)
			' The button's Tag is the 1-based number of the row to delete.
			LoeschID = btnX.Tag

			Dim lID As Integer
			lID = _scheduleRows(LoeschID - 1).BstGewID

			Dim gb As New DBDaten(AppGlobals.FDB)
			Dim sBezuege As String = ""
			Dim gb2 As New DBDaten(AppGlobals.FDB)
			Dim anzahl As New List(Of Integer)
			' First query counts records linked to this trade; anzahl always ends up with two
			' entries, the first-level count at 0 and the count from the follow-up query at 1.
			gb.HoleDaten(ResourceStrings.LookupString(59362) & CStr(lID), True, False)
			If gb.Tabelle.Rows.Count > 0 Then
				anzahl.Add(gb.Tabelle.Rows.Count)
				For Each row As DataRow In gb.Tabelle.Rows
					sBezuege = sBezuege & row(ResourceStrings.LookupString(37955)).ToString & ResourceStrings.LookupString(10201)
				Next
				' Cuts off the two characters appended after the last value before the list is
				' wrapped into the second query.
				sBezuege = sBezuege.Substring(0, sBezuege.Length - 2)
				sBezuege = ResourceStrings.LookupString(138964) & sBezuege & ResourceStrings.LookupString(54824)
				gb2.HoleDaten(sBezuege, True, False)
				If gb2.Tabelle.Rows.Count > 0 Then
					anzahl.Add(gb2.Tabelle.Rows.Count)
				Else
					anzahl.Add(0)
				End If
			Else
				anzahl.Add(0)
				anzahl.Add(0)
			End If

			Dim sFrage As String = ResourceStrings.LookupString(77573) & _scheduleRows(LoeschID - 1).cboGewerk.Text & ResourceStrings.LookupString(77678)
			' The second-level count wins over the first when choosing which warning goes before
			' the question.
			If anzahl(1) > 0 Then
				sFrage = ResourceStrings.LookupString(138789) & sFrage
			ElseIf anzahl(0) > 0 Then
				sFrage = ResourceStrings.LookupString(138824) & sFrage
			End If
			' Only Yes goes on with the deletion.
			If clsSigePlanTools.MsgBox_JaNeinAbbrechen(sFrage) <> MsgBoxResult.Yes Then Exit Sub

			ClearSelection()
			objGefDBdaten.pfcSqlCmd(ResourceStrings.LookupString(139247) & lID.ToString, False)
			' Linked data is only cleaned up when either query found something.
			If anzahl(0) > 0 Or anzahl(1) > 0 Then clsSigePlanTools.vaterBezBereinigen()

			' All controls of the row are taken off their panels before the row leaves the list,
			' since only the list entry holds them.
			ScrollPanel.Controls.Remove(_scheduleRows(LoeschID - 1).btnDown)
			ScrollPanel.Controls.Remove(_scheduleRows(LoeschID - 1).btnUp)
			ScrollPanel.Controls.Remove(_scheduleRows(LoeschID - 1).btnX)
			ScrollPanel.Controls.Remove(_scheduleRows(LoeschID - 1).cboGewerk)
			ScrollPanel.Controls.Remove(_scheduleRows(LoeschID - 1).lblZeileNr)
			For Each zb As clsBalken In _scheduleRows(LoeschID - 1).LiBalken
				ListPanel.Controls.Remove(zb.Zeitbalken)
			Next
			_scheduleRows.RemoveAt(LoeschID - 1)

			' Each later row moves up by one row height and gets its number and Tags lowered by
			' one; the combo moves last, so the label and buttons use its old Top minus the
			' height, which is its new Top.
			For z As Integer = LoeschID - 1 To _scheduleRows.Count - 1
				_scheduleRows(z).lblZeileNr.Top = _scheduleRows(z).cboGewerk.Top - cboDummyGewerk.Height
				_scheduleRows(z).lblZeileNr.Text = (z + 1).ToString
				_scheduleRows(z).btnX.Top = _scheduleRows(z).cboGewerk.Top - cboDummyGewerk.Height
				_scheduleRows(z).btnX.Tag = z + 1
				_scheduleRows(z).btnUp.Top = _scheduleRows(z).cboGewerk.Top - cboDummyGewerk.Height
				_scheduleRows(z).btnUp.Tag = z + 1
				_scheduleRows(z).btnDown.Top = _scheduleRows(z).cboGewerk.Top - cboDummyGewerk.Height
				_scheduleRows(z).btnDown.Tag = z + 1
				_scheduleRows(z).cboGewerk.Top = _scheduleRows(z).cboGewerk.Top - cboDummyGewerk.Height
				_scheduleRows(z).cboGewerk.Tag = z + 1
				'Balken anpassen
				For b As Integer = 0 To _scheduleRows(z).LiBalken.Count - 1
					' Bars sit 4 pixels below the combo plus a scale offset; with UiScale 1.5 that
					' is CInt(15 - 10) = 5, so Top + 9.
					_scheduleRows(z).LiBalken(b).Zeitbalken.Top = _scheduleRows(z).cboGewerk.Top + 4 + CInt(10 * DatabaseUpdater.UiScale - 10)
				Next
			Next

			'Up und Down Buttons
			_scheduleRows(0).btnUp.Enabled = False
			' The row before the last never gets a down button, so nothing can be swapped into the
			' final row.
			If _scheduleRows.Count > 1 Then _scheduleRows(_scheduleRows.Count - 2).btnDown.Enabled = False
			CType(MdiParent, frmSgpClsStart).bGanzanders = True

			' The chart shrinks by one row: the bar template and every divider line lose
			' _rowHeight and the last vertical grid line is removed.
			_barTemplate.Height = _barTemplate.Height - _rowHeight
			Dim letzteLinie As LinieGR = _gridLinesVertical(_gridLinesVertical.Count - 1)
			ListPanel.Controls.Remove(letzteLinie)
			_gridLinesVertical.Remove(_gridLinesVertical(_gridLinesVertical.Count - 1))
			For Each trennLinie As LinieGR In _dividerLines
				trennLinie.Height = trennLinie.Height - _rowHeight
			Next
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	'''  Linien hoch bewegen 
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub OnMoveRowUpClick(ByVal sender As Object, ByVal e As EventArgs)
		Dim btnX As System.Windows.Forms.Button

		Try

			btnX = CType(sender, Button)
			Dim altIndex As Integer = btnX.Tag
			' Tag 3 gives SwapRows(2, 1), swapping list index 2 with the row above it.
			SwapRows(altIndex - 1, altIndex - 2)

		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	''' Linien runterbewegen
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub OnMoveRowDownClick(ByVal sender As Object, ByVal e As EventArgs)
		Dim btnX As System.Windows.Forms.Button

		Try

			btnX = CType(sender, Button)
			Dim altIndex As Integer = btnX.Tag
			' Tag 3 gives SwapRows(2, 3), swapping list index 2 with the row below it.
			SwapRows(altIndex - 1, altIndex)

		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

	''' <summary>
	''' Zeile und Liste neusortieren
	''' </summary>
	''' <param name="altIndex"></param>
	''' <param name="neuIndex"></param>
	''' <remarks></remarks>
	Private Sub SwapRows(ByVal altIndex As Integer, ByVal neuIndex As Integer)
		Dim lfdNr As Integer
		Try
			Dim DB2 As New DBDaten(AppGlobals.FDB)
			Dim sSql As String
			Dim gwg1 As clsZeitbalkenZeile = New clsZeitbalkenZeile
			' The current vertical scroll position is kept so the view can be put back after the
			' rows have been moved.
			lfdNr = ScrollPanel.VerticalScroll.Value
			'Horizontalscrollbereich festlegen
			With ScrollPanel.HorizontalScroll
				.Value = 0
			End With
			Dim sServer As New ScrollEventArgs(ScrollEventType.ThumbPosition, 1)
			' Scrolls to position 1 through a ThumbPosition and then an EndScroll event before the
			' rows are repositioned; the same pair with the saved value restores the view at the
			' end.
			Scrollbalkenneu.Vertikalscrollen(sServer, ListPanel, ScrollPanel)
			Dim sServer1 As New ScrollEventArgs(ScrollEventType.EndScroll, 1)
			Scrollbalkenneu.Vertikalscrollen(sServer1, ListPanel, ScrollPanel)

			ClearSelection()
			' Removing one index and inserting at the other swaps neighbours: with alt 2 and neu
			' 1, the item at 1 is removed, the old item 2 slides to 1 and the removed item goes
			' back in at 2. This is a pure swap only when the indices differ by one.
			If neuIndex < altIndex Then
				gwg1 = _scheduleRows.Item(neuIndex)
				_scheduleRows.RemoveAt(neuIndex)
				_scheduleRows.Insert(altIndex, gwg1)
			Else
				gwg1 = _scheduleRows.Item(altIndex)
				_scheduleRows.RemoveAt(altIndex)
				_scheduleRows.Insert(neuIndex, gwg1)
			End If
			' Sort, number label and all Tags are set from the new index, and the row is placed at
			' index × row height + 2.
			_scheduleRows(neuIndex).Sort = neuIndex + 1
			_scheduleRows(neuIndex).lblZeileNr.Text = (neuIndex + 1).ToString
			_scheduleRows(neuIndex).cboGewerk.Tag = neuIndex + 1
			_scheduleRows(neuIndex).btnUp.Tag = neuIndex + 1
			_scheduleRows(neuIndex).btnDown.Tag = neuIndex + 1
			_scheduleRows(neuIndex).btnX.Tag = neuIndex + 1
			_scheduleRows(neuIndex).Positionfestlegen(2, (neuIndex * cboDummyGewerk.Height) + 2)
			Dim balkenTop As Integer
			If _scheduleRows(neuIndex).lblZeileNr.Text = "+" Then
				balkenTop = _scheduleRows(neuIndex).lblZeileNr.Top + 3 + CInt(10 * DatabaseUpdater.UiScale - 10)
			Else
				balkenTop = _scheduleRows(neuIndex).lblZeileNr.Top + 4 + CInt(10 * DatabaseUpdater.UiScale - 10)
			End If
			'Balken anpassen
			For Each zb As clsBalken In _scheduleRows(neuIndex).LiBalken
				zb.Zeitbalken.Top = balkenTop
			Next

			_scheduleRows(altIndex).Sort = altIndex + 1
			_scheduleRows(altIndex).lblZeileNr.Text = (altIndex + 1).ToString
			_scheduleRows(altIndex).cboGewerk.Tag = altIndex + 1
			_scheduleRows(altIndex).btnUp.Tag = altIndex + 1
			_scheduleRows(altIndex).btnDown.Tag = altIndex + 1
			_scheduleRows(altIndex).btnX.Tag = altIndex + 1
			_scheduleRows(altIndex).Positionfestlegen(2, (altIndex * cboDummyGewerk.Height) + 2)
			If _scheduleRows(altIndex).lblZeileNr.Text = "+" Then
				balkenTop = _scheduleRows(altIndex).lblZeileNr.Top + 3 + CInt(10 * DatabaseUpdater.UiScale - 10)
			Else
				balkenTop = _scheduleRows(altIndex).lblZeileNr.Top + 4 + CInt(10 * DatabaseUpdater.UiScale - 10)
			End If
			'Balken anpassen
			For Each zb As clsBalken In _scheduleRows(altIndex).LiBalken
				zb.Zeitbalken.Top = balkenTop
			Next

			' Both rows get their new order written to BstGewLfdNr, so the database order matches
			' the screen.
			sSql = "Update tblAblaufBapGewerk set BstGewLfdNr=" & _scheduleRows(neuIndex).Sort.ToString & " where BstGewID=" & _scheduleRows(neuIndex).BstGewID
			DB2.pfcSqlCmd(sSql, False)
			sSql = "Update tblAblaufBapGewerk set BstGewLfdNr=" & _scheduleRows(altIndex).Sort.ToString & " where BstGewID=" & _scheduleRows(altIndex).BstGewID
			DB2.pfcSqlCmd(sSql, False)

			'Up und Down Buttons
			_scheduleRows(0).btnUp.Enabled = False
			_scheduleRows(1).btnUp.Enabled = True
			_scheduleRows(_scheduleRows.Count - 2).btnDown.Enabled = False
			_scheduleRows(_scheduleRows.Count - 3).btnDown.Enabled = True
			Dim sServer2 As New ScrollEventArgs(ScrollEventType.ThumbPosition, lfdNr)
			Scrollbalkenneu.Vertikalscrollen(sServer2, ListPanel, ScrollPanel)
			Dim sServer3 As New ScrollEventArgs(ScrollEventType.EndScroll, lfdNr)
			Scrollbalkenneu.Vertikalscrollen(sServer3, ListPanel, ScrollPanel)
			ScrollPanel.Refresh()

			CType(MdiParent, frmSgpClsStart).bGanzanders = True
		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try

	End Sub

	Private Sub OnScaleOneClick(sender As Object, e As EventArgs) Handles RadioTwo.CheckedChanged
		' CheckedChanged also fires on the button being unchecked, so only the newly checked one
		' acts, and only while _allowScaleChange is set.
		If _allowScaleChange And RadioTwo.Checked Then
			_timeScale = DatabaseUpdater.SelectionKind.Stufe1
			RedrawChart(MainPanel, False)
			' The chosen scale is saved in the settings, so it is there on the next start.
			My.Settings.SgpClass20Massstab = 1
			My.Settings.Save()
		End If
	End Sub

	Private Sub OnScaleTwoClick(sender As Object, e As EventArgs) Handles RadioThree.CheckedChanged
		If _allowScaleChange And RadioThree.Checked Then
			_timeScale = DatabaseUpdater.SelectionKind.Stufe2
			RedrawChart(MainPanel, False)
			My.Settings.SgpClass20Massstab = 2
			My.Settings.Save()
		End If
	End Sub

	Private Sub OnScaleThreeClick(sender As Object, e As EventArgs) Handles RadioOne.CheckedChanged
		If _allowScaleChange And RadioOne.Checked Then
			_timeScale = DatabaseUpdater.SelectionKind.Stufe3
			RedrawChart(MainPanel, False)
			My.Settings.SgpClass20Massstab = 3
			My.Settings.Save()
		End If
	End Sub

	Public Sub Scrollbalkenanpassen()

		' Scroll ranges depend on the current time scale, so this must run after _timeScale
		' changes.
		Scrollbalkenneu.ComputePanelScrollRanges(ListPanel, ScrollPanel, MainPanel, _timeScale)

	End Sub

	''' <summary>
	''' Eine Zeitbalkenposition neu bestimmen
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub OnBarMouseDown(ByVal sender As Object, ByVal e As EventArgs)
		Dim z As Integer = 0
		Dim masZ As Integer = 0 'Mauszuordnung
		Dim x As Integer = 0
		Dim y As Integer = 0
		Dim bGefunden As Boolean
		Dim zAr As Integer
		Try
			If _editLevel < 2 Then Exit Sub

			Dim lbl As Label = CType(sender, Label)
			_selectedBarIndex = -1
			bGefunden = False
			zAr = _scheduleRows.Count - 1
			' Searches every row for the clicked bar label; _selectedBarIndex stays -1 if none
			' matches.
			For z = 0 To zAr
				For masZ = 0 To _scheduleRows(z).LiBalken.Count - 1
					If _scheduleRows(z).LiBalken(masZ).Zeitbalken Is lbl Then
						_selectedBarIndex = masZ

						DragStartX = Cursor.Position.X
						_dragStartY = Cursor.Position.Y

						' Cursor position inside the bar, used below to tell an edge grab from a
						' move.
						x = _scheduleRows(z).LiBalken(masZ).Zeitbalken.PointToClient(Cursor.Position).X
						y = _scheduleRows(z).LiBalken(masZ).Zeitbalken.PointToClient(Cursor.Position).Y

						_isDragging = True
						ListPanel.Focus()
						' A right click only records the row and bar, with no drag mode or saved
						' start values.
						If ((Control.MouseButtons And MouseButtons.Right) <> 0) Then

							_activeRowIndex = z
							_selectedBarIndex = masZ

						Else
							_activeRowIndex = -1

							SelectedRow = z
							SelectedBar = masZ

							_scheduleRows(z).LiBalken(masZ).AnfangsLeft = _scheduleRows(z).LiBalken(masZ).Zeitbalken.Left
							_scheduleRows(z).LiBalken(masZ).AnfangsWidth = _scheduleRows(z).LiBalken(masZ).Zeitbalken.Width

							' Within 4 pixels of the left edge the start is moved, within 4 of the
							' right edge the bar is widened, else the whole bar is shifted; with
							' width 120 and x 118, |120 - 118| = 2 gives Zeitverbreiterung.
							If Math.Abs(x) < 4 Then
								DragMode = DragMode2.Anfangsverschiebung
							ElseIf Math.Abs(_scheduleRows(z).LiBalken(masZ).Zeitbalken.Width - x) < 4 Then
								DragMode = DragMode2.Zeitverbreiterung
							Else
								DragMode = DragMode2.Zeitverschiebung

							End If
							Dim blkMasBe As Boolean = False
							If _selectedBars.Contains(_scheduleRows(z).LiBalken(masZ)) Then blkMasBe = True

							IsBarClicked = True
							' The drag moves the whole group only when the clicked bar is one of
							' several selected bars.
							If blkMasBe And _selectedBars.Count > 1 Then
								IsGroupMove = True
							Else
								IsGroupMove = False
							End If
						End If
						bGefunden = True

						Exit For

					End If
				Next
				If bGefunden Then Exit For
			Next
			_isDragging = False

		Catch ex As Exception
			clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
		End Try
	End Sub

End Class
