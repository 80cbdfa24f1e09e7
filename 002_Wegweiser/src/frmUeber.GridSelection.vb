' Turns the rows of PagesGrid into export rows and handles the grid's mouse, selection and edit
' events on the form. FillExportTable walks either the selected grid rows or all of them, maps
' each field listed in sortedFields to a numbered column of the shared ReportTable, and rewrites
' status, flag, date and picture columns into display text or file paths. The event handlers keep
' buttons, tooltips and the selection label in step with the grid. Column 0 of each row is read as
' an integer id and collected into _selectedRowIds on mouse up, or into _selectedIds from a menu
' click. The behaviour of most handlers depends on PrintHelpers.CurrentTab.
Imports Basisklassen
Imports lorreVel


Partial Public Class frmUeber
    Inherits Form


#Region "Liste erzeugen und füllen ..."
    ''' <summary>
    ''' Builds one DataRow per exported grid row and returns ReportTable through dtDataToFill.
    ''' SortedDictionary enumerates by ascending key, so the field with the smallest key goes to
    ''' column 0, the next to column 1, and so on. The column layout comes from BuildNumberedTable.
    ''' </summary>
    Private Sub FillExportTable(ByRef dtDataToFill As DataTable,
                                ByVal sortedFields As SortedDictionary(Of Integer, Spaltenwert))
        Try
            Dim iColCount As Integer = 0

            ' ReportTable is reused between calls. It is built only once, and after that its old
            ' rows are cleared so an earlier export does not carry over into this one.
            If ReportTable Is Nothing Then
                BuildNumberedTable()
            Else
                ReportTable.Rows.Clear()
            End If

            Dim dtVal As DateTime
            Dim lstGridRows As List(Of DataGridViewRow)
            Dim sollKontrolleReihe As Integer
            Dim bResult As Boolean
            Dim dr As DataRow
            ' With no selection every row is exported. Otherwise only the selected rows are
            ' exported, taken by walking PagesGrid.Rows, so they keep the grid's display order.
            If PagesGrid.SelectedRows.Count = 0 Then
                lstGridRows = New List(Of DataGridViewRow)
                For Each row As DataGridViewRow In PagesGrid.Rows
                    lstGridRows.Add(row)
                Next
            Else
                lstGridRows = New List(Of DataGridViewRow)
                For Each row As DataGridViewRow In PagesGrid.Rows
                    If row.Selected Then lstGridRows.Add(row)
                Next
            End If

            For Each aktuRow As DataGridViewRow In lstGridRows
                Dim intColToFill As Integer = 0
                Dim hatSollKontrolled As Boolean = False
                ' hatSollKontrolled is true only when the status column exists and its value
                ' parses to Zustand.Aktiv. For such rows the two columns checked near the end of
                ' the field loop are left blank.
                If Me.PagesGrid.Columns.Contains(ResourceStrings.LookupString(49628)) Then
                    If Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(49628)).Value.ToString, sollKontrolleReihe) Then
                        Dim ausprägung As DatabaseUpdater.Zustand = CType(sollKontrolleReihe, DatabaseUpdater.Zustand)
                        Select Case ausprägung
                            Case DatabaseUpdater.Zustand.Aktiv
                                hatSollKontrolled = True
                        End Select
                    End If
                End If

                dr = ReportTable.NewRow
                ' For each field, the cell value is first copied generically. Any special-column
                ' rule below that matches the field name then overwrites dr(intColToFill).
                ' intColToFill advances once per field whatever branch ran, so the field position
                ' and the column index stay aligned.
                For Each dgv As KeyValuePair(Of Integer, Spaltenwert) In sortedFields
                    'Wert übertragen, Datumsnormalisierung vornehmen
                    If aktuRow.Cells(dgv.Value.Spaltenname).Value Is System.DBNull.Value Then
                        dr(intColToFill) = ""
                    Else
                        ' Outside the two tabs, a column whose name contains the looked-up text
                        ' gets the short time and every other DateTime column gets the short date.
                        ' On those two tabs the culture's full text is used minus its last three
                        ' characters, which for a format ending in ":ss" removes the seconds.
                        If TypeOf aktuRow.Cells(dgv.Value.Spaltenname).Value Is DateTime Then
                            'Wert in der Zelle ist ein DateTime-Objekt
                            If (PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.Unterweisungen) And (PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.Schulungen) Then
                                If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(395305)) Then
                                    dr(intColToFill) = CDate(aktuRow.Cells(dgv.Value.Spaltenname).Value).ToShortTimeString
                                Else
                                    dr(intColToFill) = CDate(aktuRow.Cells(dgv.Value.Spaltenname).Value).ToShortDateString
                                End If
                            Else
                                dr(intColToFill) = CDate(aktuRow.Cells(dgv.Value.Spaltenname).Value).ToString.Substring(0, CDate(aktuRow.Cells(dgv.Value.Spaltenname).Value).ToString.Length - 3)
                            End If
                        Else
                            'Wert in den Zelle ist KEIN DateTime-Objekt
                            dr(intColToFill) = aktuRow.Cells(dgv.Value.Spaltenname).Value
                        End If
                    End If

                    ' The flag rules match on Contains, so any field whose name includes the
                    ' looked-up text qualifies. The number is read from the fixed looked-up
                    ' column, not from the field's own cell. A positive integer yields the 587716
                    ' text. Zero, a negative or an unparsable value yields "" here, but the 587712
                    ' text in the next four rules. For example "3" gives the 587716 text and "0"
                    ' gives "".
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(49446)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(49446)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ""
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(101291)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(101291)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ResourceStrings.LookupString(587712)
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(54285)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(54285)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ResourceStrings.LookupString(587712)
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(100702)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(100702)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ResourceStrings.LookupString(587712)
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(100672)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(100672)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ResourceStrings.LookupString(587712)
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(81372)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(81372)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ""
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If

                    ' When both looked-up columns exist, the second TryParse runs last and decides
                    ' bResult and sollKontrolleReihe. When neither exists, bResult and
                    ' sollKontrolleReihe keep whatever an earlier rule in this loop left in them.
                    If dgv.Value.Spaltenname.ToLower.StartsWith(ResourceStrings.LookupString(340724)) Then
                        If PagesGrid.Columns.Contains(ResourceStrings.LookupString(79913)) Then bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(79913)).Value.ToString, sollKontrolleReihe)
                        If PagesGrid.Columns.Contains(ResourceStrings.LookupString(81055)) Then bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(81055)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ""
                        If bResult Then
                            If sollKontrolleReihe > 0 Then
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            End If
                        End If
                    End If

                    ' This rule has its own texts: a positive value gives the 15575 text, and
                    ' anything else gives the 15596 text.
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(16272)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(16272)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ResourceStrings.LookupString(15596)
                        If bResult Then
                            If sollKontrolleReihe > 0 Then dr(intColToFill) = ResourceStrings.LookupString(15575)
                        End If
                    End If
                    ' The status value is mapped through Zustand. Aktiv gives the 49495 text, and
                    ' both inactive states share the 49503 text. Any other parsed number leaves
                    ' "". An unparsable value is copied raw, but only on the Baustellen tab.
                    If dgv.Value.Spaltenname.Contains(ResourceStrings.LookupString(49628)) Then
                        bResult = Integer.TryParse(aktuRow.Cells(ResourceStrings.LookupString(49628)).Value.ToString, sollKontrolleReihe)
                        dr(intColToFill) = ""
                        If bResult Then
                            Select Case CType(sollKontrolleReihe, DatabaseUpdater.Zustand)
                                Case DatabaseUpdater.Zustand.Aktiv
                                    dr(intColToFill) = ResourceStrings.LookupString(49495)
                                Case DatabaseUpdater.Zustand.Inaktiv_Historisiert
                                    dr(intColToFill) = ResourceStrings.LookupString(49503)
                                Case DatabaseUpdater.Zustand.Inaktiv_In_Arbeit
                                    dr(intColToFill) = ResourceStrings.LookupString(49503)
                            End Select
                        Else
                            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Baustellen Then
                                dr(intColToFill) = aktuRow.Cells(ResourceStrings.LookupString(49628)).Value.ToString
                            End If
                        End If
                    End If


                    ' The picture column becomes a file path: startup path plus PictureFolder plus
                    ' a file name chosen from the cell text. Which mapping is used depends on the
                    ' tab and on its case mode.
                    If dgv.Value.Spaltenname = ResourceStrings.LookupString(135918) Then
                        Dim basePath As String = Application.StartupPath & AppGlobals.PictureFolder
                        Dim markdduhott As String = ResourceStrings.LookupString(153130)
                        Dim [try] As String = ResourceStrings.LookupString(153299)
                        Dim markKone As String = ResourceStrings.LookupString(153280)
                        Dim ratschka As String = ResourceStrings.LookupString(374521)
                        Dim rotz As String = ResourceStrings.LookupString(153510)
                        Dim toDo As String = ResourceStrings.LookupString(154717)
                        Dim picturePath As String = basePath
                        ' In VB, And binds tighter than Or, so this reads (Arbeitsmittel and
                        ' CaseModeAm matches) Or (PSA and CaseModePsa matches). Neither operator
                        ' short-circuits, so every comparison is evaluated.
                        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Arbeitsmittel And DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764) Or
                            PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.PSA And DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764) Then
                            Select Case aktuRow.Cells(dgv.Value.Spaltenname).Value.ToString
                                Case ResourceStrings.LookupString(23882)
                                    picturePath &= markKone
                                Case ResourceStrings.LookupString(24384)
                                    picturePath &= rotz
                                Case ResourceStrings.LookupString(23764)
                                    picturePath &= markdduhott
                                Case ResourceStrings.LookupString(29313)
                                    picturePath &= toDo
                            End Select
                        Else
                            Select Case aktuRow.Cells(dgv.Value.Spaltenname).Value.ToString
                                Case ResourceStrings.LookupString(29313), ResourceStrings.LookupString(23882)
                                    picturePath &= ratschka
                                Case ResourceStrings.LookupString(23764)
                                    picturePath &= markdduhott
                                Case ResourceStrings.LookupString(24384)
                                    picturePath &= [try]
                                Case Else
                                    picturePath &= toDo
                            End Select
                        End If
                        dr(intColToFill) = picturePath
                    End If

                    ' The cell text is compared exactly: only the 23764 text becomes the 587716
                    ' text, and every other value becomes "".
                    If dgv.Value.Spaltenname = ResourceStrings.LookupString(264464) Then
                        Select Case aktuRow.Cells(dgv.Value.Spaltenname).Value.ToString
                            Case ResourceStrings.LookupString(23764)
                                dr(intColToFill) = ResourceStrings.LookupString(587716)
                            Case Else
                                dr(intColToFill) = ""
                        End Select
                    End If
                    ' For rows whose status is Aktiv this column is blanked; otherwise the cell
                    ' text is copied.
                    If dgv.Value.Spaltenname = ResourceStrings.LookupString(14774) Then
                        If hatSollKontrolled Then
                            dr(intColToFill) = ""
                        Else
                            dr(intColToFill) = aktuRow.Cells(ResourceStrings.LookupString(14774)).Value.ToString
                        End If
                    End If

                    If dgv.Value.Spaltenname = ResourceStrings.LookupString(14400) Then
                        If hatSollKontrolled Then
                            dr(intColToFill) = ""
                        Else
                            ' If the text does not parse as a date, the column keeps the value the
                            ' generic copy at the top of the loop wrote.
                            bResult = Date.TryParse(aktuRow.Cells(ResourceStrings.LookupString(14400)).Value.ToString, dtVal)
                            If bResult Then
                                dr(intColToFill) = dtVal.ToShortDateString
                            End If
                        End If
                    End If

                    intColToFill += 1
                Next

                ' Pads from index sortedFields.Count up to 20, or up to the last column of
                ' ReportTable if it has fewer. With 5 fields, columns 0 to 4 are filled and 5 to
                ' 20 are set to "".
                If sortedFields.Count < 20 Then
                    iColCount = sortedFields.Count
                    For intColToFill = iColCount To Math.Min(20, ReportTable.Columns.Count - 1)
                        dr(intColToFill) = ""
                    Next
                End If

                'dr ist vervollständigt und kann nun zur Tabelle hinzugefügt werden
                ReportTable.Rows.Add(dr)
            Next
            ' DataTable is a reference type, so the caller receives the same ReportTable instance.
            ' The next call's Rows.Clear empties the table the caller is holding.
            dtDataToFill = ReportTable
        Catch ex As Exception
            ' An exception stops the whole export. Rows added before it stay in ReportTable, but
            ' dtDataToFill is not assigned.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' On the Personaleinsatz tab this enables OK, and enables Cancel only for access level 2.
    ''' Nothing here disables them again. Tooltips and the label are refreshed on every tab.
    ''' </summary>
    Private Sub UpdateButtonStates(sender As Object, e As EventArgs) Handles PagesGrid.SelectionChanged
        If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Personaleinsatz Then
            OkButton.Enabled = True
            If _accessLevel = 2 Then
                CancelButton.Enabled = True
            End If
        End If
        UpdateTooltips(PagesGrid.SelectedRows.Count)

        UpdateSelectionLabel()
    End Sub


    ''' <summary>
    ''' On the Gefaehrdungsbeurteilung tab the edited value is saved at once. The record id comes
    ''' from column 0, the record is loaded by the looked-up query text plus the id, and the edited
    ''' cell's value goes into the 13887 column whichever grid column was edited.
    ''' </summary>
    Private Sub SaveCellEdit(sender As Object, e As DataGridViewCellEventArgs) Handles PagesGrid.CellEndEdit
        Try
            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung Then
                Dim dccn As New DatenbankSpalte(ResourceStrings.LookupString(13887), "", DbType.String, "")
                ' CInt throws on a non-numeric or empty id cell. The Catch then reports it, and
                ' the _cellEdited fields below are not set.
                Dim lngID As Integer = CInt(PagesGrid.Rows(e.RowIndex).Cells(0).Value.ToString)
                Dim db As New DBDaten(AppGlobals.FDB)
                db.HoleDaten($"{ResourceStrings.LookupString(318806)}{lngID}", True, False)
                ' Rows(0) needs the query to return at least one row; with no rows the Catch
                ' handles the resulting exception.
                db.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)) = PagesGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                db.Speichern("", Nothing)
            End If
            ' After this, editing can only start from code. The three fields record that an edit
            ' happened and which cell it was.
            PagesGrid.EditMode = DataGridViewEditMode.EditProgrammatically
            PagesGrid.EndEdit()

            _cellEdited = True
            _editRowIndex = e.RowIndex
            _editColumnIndex = e.ColumnIndex
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Uses the current cursor position rather than the event arguments and converts it to grid
    ''' coordinates. A double-click whose point lies above ColumnHeadersHeight is ignored.
    ''' </summary>
    Private Sub HandleGridMouseDown(sender As Object, e As DataGridViewCellEventArgs) Handles PagesGrid.CellDoubleClick
        Dim intX As Integer = System.Windows.Forms.Cursor.Position.X
        Dim intY As Integer = System.Windows.Forms.Cursor.Position.Y

        Dim p As Point
        p = New Point(intX, intY)
        Dim clientPoint As Point = PagesGrid.PointToClient(p)
        Dim intYHeader = clientPoint.Y
        If intYHeader < PagesGrid.ColumnHeadersHeight Then
            'Der Doppelklick erfolgte auf dem Kopfzeilenbereich
            Exit Sub
        End If

        ' Not binds tighter than And, so this is OverViewProcess And (Not noButtons). In every
        ' other case StartProcessing runs before the record opens.
        If OverViewProcess And Not noButtons Then
            OpenSelectedRecord()
        Else
            StartProcessing()
            OpenSelectedRecord()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds _selectedRowIds after each mouse release from the column 0 id of every selected
    ''' row, in grid order. Clearing the list first keeps ids from an earlier selection out.
    ''' </summary>
    Private Sub CollectSelectedRowIds(sender As Object, e As MouseEventArgs) Handles PagesGrid.MouseUp
        _selectedRowIds.Clear()
        Dim lastrow As Integer = PagesGrid.Rows.Count - 1
        Dim i As Integer = 0

        While i <= lastrow
            If PagesGrid.Rows(i).Selected = True Then
                _selectedRowIds.Add(CInt(PagesGrid.Rows(i).Cells(0).Value.ToString))
            End If
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Erfasst ein ausgelöstes MouseDown-Ereignis und zeigt bei einem
    ''' Rechtsklick auf eine Reihe das Kontextmenü an
    ''' </summary>
    ''' <param name="sender">DataGridView, welches das Ereigniss auslöste</param>
    ''' <param name="e">System.Windows.Forms.MouseEventArgs</param>
    ''' <remarks></remarks>
    Private Sub HandleGridRightClick(sender As Object, e As MouseEventArgs) Handles PagesGrid.MouseDown
        ' HitTest returns RowIndex -1 for the header or empty space, which ends the handler before
        ' any menu or button change.
        Dim dtgErg As DataGridView.HitTestInfo = PagesGrid.HitTest(e.X, e.Y)
        Dim aktuRiesigeNummer As Integer = dtgErg.RowIndex
        Try
            If aktuRiesigeNummer < 0 Then Exit Sub
            ' On a right-click the context menu is shown on every tab except Vorank, and tooltips
            ' are updated either way. On the two SiGePlan tabs any mouse button refreshes the row
            ' buttons.
            If e.Button = MouseButtons.Right Then
                'Erst das Kontextmenü anzeigen, dann Selektion zählen
                If PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.Vorank Then
                    ItemContextMenu.Show(DirectCast(sender, DataGridView), e.Location)
                End If
                UpdateTooltips(PagesGrid.SelectedRows.Count)
            End If
            If (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic) Or (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanNeu) Then
                UpdateRowButtons(aktuRiesigeNummer)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Skipped when the lower-cased form title contains the 587724 text. Otherwise, if the row's
    ''' 58040 cell contains the 587569 text, OK gets the 68472 caption and Cancel and Apply are
    ''' disabled. Any other row gets the 68467 caption and re-enables both.
    ''' </summary>
    Private Sub UpdateRowButtons(ByVal lngAktuReihe As Integer)
        Try
            If Not Me.Text.ToLower.Contains(ResourceStrings.LookupString(587724)) Then
                If PagesGrid.Rows(lngAktuReihe).Cells(ResourceStrings.LookupString(58040)).Value.ToString.Contains(ResourceStrings.LookupString(587569)) Then
                    OkButton.Text = ResourceStrings.LookupString(68472)
                    CancelButton.Enabled = False
                    ApplyButton.Enabled = False
                Else
                    OkButton.Text = ResourceStrings.LookupString(68467)

                    CancelButton.Enabled = True
                    ApplyButton.Enabled = True
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Both menu items only delegate: this one collects ids, the one below runs the tab action.
    ''' </summary>
    Private Sub OnSelectionButtonClick(sender As Object, e As EventArgs) Handles FileMenuItem.Click
        GatherSelectedIds()
    End Sub

    Private Sub OnSecondActionClick(sender As Object, e As EventArgs) Handles EditMenuItem.Click
        RunTabAction()
    End Sub

    ''' <summary>
    ''' _expandedFlag lets code change the combo box selection without triggering a reload.
    ''' </summary>
    Private Sub OnAutoRefresh(sender As Object, e As EventArgs) Handles SelectionComboBox.SelectedIndexChanged
        If _expandedFlag Then Exit Sub
        RefreshTabData()
    End Sub


    ''' <summary>
    ''' The list is cleared before the empty-selection check, so with nothing selected it stays
    ''' empty and a message is shown. Otherwise ids are read from column 0 in SelectedRows order,
    ''' and CInt throws if a cell is not numeric.
    ''' </summary>
    Private Sub GatherSelectedIds()
        _selectedIds.Clear()
        If PagesGrid.SelectedRows.Count = 0 Then
            MsgBox(ResourceStrings.LookupString(316836), MsgBoxStyle.Information, ResourceStrings.LookupString(13757))
            Exit Sub
        Else
            For Each r As DataGridViewRow In PagesGrid.SelectedRows
                Dim value As Integer = CInt(r.Cells(0).Value.ToString)
                _selectedIds.Add(value)
            Next

        End If


    End Sub

End Class
