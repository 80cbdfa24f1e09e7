' Handles keyboard work on the pages grid: Return handling, Ctrl shortcuts, F2 editing, Delete-key
' removal and type-ahead search. It also prints the current tab while keeping the row selection,
' builds empty report tables and turns a stored column layout into column weights. KeyDown marks
' Ctrl shortcuts in _isDirty, and KeyUp clears that mark before it treats a released letter as
' search input. Letters collect in _infoText while RefreshTimer runs, and the timer tick passes
' them to SelectRowMatchingText, which the search box also calls on every change. Both key
' handlers read and clear _cellEdited, using _editRowIndex and _editColumnIndex.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on KeyDown, before HandleTypeAheadKeys runs on KeyUp for the same key. Return either
    ''' restores the cell of a just-finished edit or opens the selected record. Ctrl+C, Ctrl+V and
    ''' Ctrl+A call their helpers, and Ctrl+F shows a message. The _isDirty flag set here is what
    ''' lets the KeyUp handler tell a shortcut's letter from typed search text.
    ''' </summary>
    Private Sub HandleShortcutKeys(sender As Object, e As KeyEventArgs) Handles PagesGrid.KeyDown

        ' Ctrl+A, Ctrl+C, Ctrl+V, Ctrl+F and Ctrl+X are remembered so that releasing the same
        ' letter key is not taken as a type-ahead letter.
        Dim isSelectAll As Boolean = e.KeyCode = Keys.A And e.Control
        ' "=" binds tighter than "And" and "Or", so each test reads as (key match) And Control,
        ' and a plain C, V, F or X without Ctrl gives False.
        Dim isShortcut As Boolean = (e.KeyCode = Keys.C Or e.KeyCode = Keys.V Or e.KeyCode = Keys.F Or e.KeyCode = Keys.X) And e.Control

        If isSelectAll Or isShortcut Then
            Me._isDirty = True
        End If

        If e.KeyCode = Keys.Return Then
            If Me._cellEdited Then
                ' Puts the current cell back on the remembered edit position, so Return after an
                ' edit leaves the edited cell current. Rows(_editRowIndex) needs those indices to
                ' still fit the grid. Clearing _cellEdited makes the next Return open the record
                ' instead.
                PagesGrid.CurrentCell = PagesGrid.Rows(Me._editRowIndex).Cells(Me._editColumnIndex)
                e.Handled = True
                Me._cellEdited = False
            Else
                ' With no edit pending, Return opens the selected record, and SuppressKeyPress
                ' keeps the grid from also acting on the key press.
                OpenSelectedRecord()
                e.SuppressKeyPress = True
            End If
        End If

        If e.KeyCode = Keys.C And e.Control Then
            GatherSelectedIds()
        End If

        If e.KeyCode = Keys.V And e.Control Then
            RunTabAction()
        End If

        If e.KeyCode = Keys.X And e.Control Then
        End If


        'Alles Auswählen
        If e.KeyCode = Keys.A And e.Control Then
            ' After selecting every row, UpdateTooltips is called with 0 so the tooltips follow
            ' the new selection.
            PagesGrid.SelectAll()
            Me.UpdateTooltips(0)
        End If

        If e.Control And e.KeyCode = Keys.F Then
            ' Ctrl+F only shows an information box with looked-up texts; Exit Sub ends the
            ' handler, which already has no later steps.
            MsgBox(ResourceStrings.LookupString(535956), MsgBoxStyle.Information, ResourceStrings.LookupString(326302))
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Runs on KeyUp. It repeats the Return repositioning from KeyDown, so whichever event sees
    ''' _cellEdited first restores the cell and clears the flag, and the other finds nothing to do.
    ''' It then handles F2 and Delete, rebuilds _selectedRowIds from the grid, and finally feeds A–Z
    ''' letters to the timed type-ahead search.
    ''' </summary>
    Private Sub HandleTypeAheadKeys(sender As Object, e As KeyEventArgs) Handles PagesGrid.KeyUp
        Dim isReturn As Boolean = e.KeyCode = Keys.Return

        If isReturn Then
            Dim wasEdited As Boolean = Me._cellEdited
            If wasEdited Then
                PagesGrid.CurrentCell = PagesGrid.Rows(Me._editRowIndex).Cells(Me._editColumnIndex)
                e.Handled = True
                Me._cellEdited = False
            End If
        End If

        If e.KeyCode = Keys.F2 Then
            ' While the form caption contains the looked-up text, F2 does nothing; the Delete
            ' branch checks the same text.
            If Me.Text.Contains(ResourceStrings.LookupString(539770)) Then Exit Sub
            Select Case PrintHelpers.CurrentTab

                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    ' Only on this tab, F2 moves the current cell to the named column of the same
                    ' row and starts editing there. BeginEdit(True) selects the cell's whole text.
                    ' Without a current cell nothing happens.
                    If PagesGrid.CurrentCell IsNot Nothing Then
                        Dim rowIndex As Integer = PagesGrid.CurrentCell.RowIndex
                        PagesGrid.CurrentCell = PagesGrid.Rows(rowIndex).Cells(ResourceStrings.LookupString(13887))
                        PagesGrid.EditMode = DataGridViewEditMode.EditOnF2
                        PagesGrid.BeginEdit(True)
                    End If

            End Select

        End If

        ' Delete acts only while CancelButton is enabled, so disabling that button also blocks
        ' deleting rows from the keyboard.
        If (e.KeyCode = Keys.Delete And CancelButton.Enabled = True) Then
            'Zeilen löschen ----------------------------------------------
            If Me.Text.Contains(ResourceStrings.LookupString(539770)) Then Exit Sub

            ' DeleteSelectedRows2 is used when the status box is hidden or shows the looked-up
            ' status text. Any other visible status goes to DeleteSelectedRows. Both get the grid
            ' and True.
            If Not StatusComboBox.Visible Or (StatusComboBox.Visible And (String.Equals(StatusComboBox.Text, ResourceStrings.LookupString(49503)) Or String.Equals(StatusComboBox.Text, ResourceStrings.LookupString(49503)))) Then
                DatabaseMaintenance.DeleteSelectedRows2(PagesGrid, True)
            Else
                DatabaseMaintenance.DeleteSelectedRows(PagesGrid, True)
            End If

            ' After deleting, the tab data is reloaded and the cursor reset. Then a new
            ' clsTagTermine fetches its entries and sets its display, so that display also
            ' reflects the removed rows.
            Me.RefreshTabData()
            Me.Cursor = Cursors.Default
            Dim termine As New clsTagTermine
            termine.AlleTagestermineholen()
            termine.gTgsTrmAnzeigeSetzen()
        End If

        ' Runs on every key release, not only Delete, so _selectedRowIds always mirrors the grid's
        ' selection. Column 0 of each selected row must hold text that CInt can read as an
        ' integer.
        Me._selectedRowIds.Clear()
        For aa As Integer = 0 To PagesGrid.Rows.Count - 1
            If PagesGrid.Rows(aa).Selected Then
                Me._selectedRowIds.Add(CInt(PagesGrid.Rows(aa).Cells(0).Value.ToString))
            End If
        Next

        ' Keys 65 to 90 are A to Z. Digits, function keys, Delete and the rest end here, so they
        ' never reach the search buffer.
        If (e.KeyCode < 65) Or (e.KeyCode > 90) Then
            Exit Sub
        End If

        ' KeyValue for a letter is its uppercase code, and adding 32 gives the lowercase code. For
        ' example, B without Shift is 66 + 32 = 98, "b", and with Shift it stays 66, "B". Caps
        ' Lock is not taken into account.
        Dim ff As Integer = e.KeyValue
        If e.Shift = False Then
            ff = ff + 32
        End If

        ' Consumes the flag set by a Ctrl shortcut in KeyDown. The letter released after the
        ' shortcut, or while Ctrl is still held, starts no search, while a later plain letter does.
        If Me._isDirty Or e.Control Then
            ' Clearing the flag here means only the first letter released after a shortcut is
            ' ignored.
            Me._isDirty = False
            Exit Sub
        End If

        ' After the earlier checks, ff is 65–90 or 97–122, and both ranges pass this test.
        If (ff > 64) And (ff < 123) Then
            Dim ff2 As Char = Chr(ff)
            ' The first letter starts RefreshTimer and replaces the buffer. Letters typed before
            ' the tick are appended. Typing "b" then "a" quickly searches for "ba" on the next
            ' tick, and a letter after the tick starts a new buffer.
            If RefreshTimer.Enabled = False Then
                Me._infoText = ff2.ToString
                RefreshTimer.Enabled = True
            Else
                Me._infoText &= ff2.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searching from the box runs on each text change straight away, without the timer used for
    ''' letters typed into the grid.
    ''' </summary>
    Private Sub OnSearchBoxChanged(sender As Object, e As EventArgs) Handles SearchTextBox.TextChanged

        Me.SelectRowMatchingText(SearchTextBox.Text, False)

    End Sub

    ''' <summary>
    ''' Looks in the column the grid is sorted by, since that column is read through
    ''' SortedColumn.Name. If the grid is unsorted, that call throws into the Catch. An empty search
    ''' text changes nothing. When a row matches, all rows are deselected, the first match is
    ''' scrolled to the top and selected, and it gets the current cell.
    ''' </summary>
    Private Sub SelectRowMatchingText(searchText As String, fromTimer As Boolean)
        Try
            Dim sortedColumn As DataGridViewColumn = PagesGrid.SortedColumn

            Dim columnName As String = sortedColumn.Name

            Dim searchLength As Integer
            searchLength = searchText.Length

            Dim cellText As String

            Dim foundIndex As Integer = -1

            If searchText.Length > 0 Then

                'Durch alle Zeilen gehen
                For aa As Integer = 0 To PagesGrid.Rows.Count - 1
                    ' Every cell in the sorted column must have a value, because Value.ToString is
                    ' called on it.
                    cellText = PagesGrid.Rows(aa).Cells(columnName).Value.ToString
                    ' This is a prefix match: Mid returns the whole text when it is shorter than
                    ' the search, so "BA" matches "Baustelle" but "SELDARIO" does not match "Ba".
                    cellText = Mid(cellText, 1, searchLength)

                    ' Both sides are upper-cased, so the match ignores case: "ba" typed in the
                    ' grid finds "Baustelle".
                    searchText = searchText.ToUpper
                    cellText = cellText.ToUpper

                    'Passende Textstelle gefunden
                    If String.Equals(searchText, cellText) And foundIndex = -1 Then
                        foundIndex = aa
                    End If
                Next

                ' Example: the rows sorted by name are "Anker", "Bau", "Baustelle". Then "BAU"
                ' matches row 1 first. Rows 0 to 2 are deselected, row 1 is scrolled to the top
                ' and selected, and it gets the current cell.
                If foundIndex > -1 Then
                    For aa As Integer = 0 To PagesGrid.Rows.Count - 1
                        PagesGrid.Rows(aa).Selected = False
                    Next

                    PagesGrid.FirstDisplayedScrollingRowIndex = foundIndex
                    PagesGrid.Rows(foundIndex).Selected = True
                    For bb As Integer = 0 To PagesGrid.Columns.Count - 1
                        If PagesGrid.Columns(bb).Visible Then
                            ' The current cell has to be in a visible column, because the grid
                            ' refuses a hidden cell as current. So the loop takes the first
                            ' visible column and stops.
                            PagesGrid.CurrentCell = PagesGrid.Rows(foundIndex).Cells(bb)
                            Exit For
                        End If
                    Next
                End If

            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Called once the typing pause ends and searches with all letters collected so far. Disabling
    ''' the timer afterwards makes the next letter start a new buffer.
    ''' </summary>
    Private Sub OnSearchTimerTick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        'Timer für Stringsuche in der Datagridview

        Dim text As String = Me._infoText
        Dim fromTimer As Boolean = True

        Me.SelectRowMatchingText(text, fromTimer)

        RefreshTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Prints the current tab through the report routine chosen for that tab, then selects again
    ''' the rows that were selected before. An empty grid only shows a message. The Finally block
    ''' runs on every exit, including that early one before the fade-in began.
    ''' </summary>
    Private Sub RestoreRowSelection()
        Try
            If PagesGrid.Rows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(535924), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim selectedIds As List(Of Integer)

            FadeEffect.BeginFadeIn(Me, False)

            ' Selection is saved by the integer id in column 0, not by row index, so it can be
            ' restored after the report work has changed the rows.
            selectedIds = New List(Of Integer)
            For aa As Integer = 0 To PagesGrid.Rows.Count - 1
                If PagesGrid.Rows(aa).Selected = True Then
                    selectedIds.Add(CInt(PagesGrid.Rows(aa).Cells(0).Value.ToString))
                End If
            Next

            Dim selectedState As DatabaseUpdater.Zustand

            ' Most tabs call BuildAndPrintReport with the same looked-up text. Baustellen, Objekte
            ' and PSAPruefung pass a different text. Gefahrstoff goes to CreateReport with the
            ' chosen status instead. Tabs not listed only show a message.
            Select Case PrintHelpers.CurrentTab

                Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.Nachunternehmer
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))
                Case AppGlobals.SelectedTabNames.PSA
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))
                Case AppGlobals.SelectedTabNames.Baustellen, AppGlobals.SelectedTabNames.Objekte, AppGlobals.SelectedTabNames.PSAPruefung
                    BuildAndPrintReport(ResourceStrings.LookupString(78810))

                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    ' The status box's selected item must be a ComboItem whose Value converts to
                    ' DatabaseUpdater.Zustand. The box's visibility is passed along with it.
                    selectedState = CType(CType(Me.StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value, DatabaseUpdater.Zustand)
                    DatabaseMaintenance.CreateReport(PagesGrid, False, Me.StatusComboBox.Visible, selectedState)

                Case AppGlobals.SelectedTabNames.DokumenteFirma, AppGlobals.SelectedTabNames.Unfaelle
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.Schulungen, AppGlobals.SelectedTabNames.Qualifikationen, AppGlobals.SelectedTabNames.Unterweisungen, AppGlobals.SelectedTabNames.Schulungsorte, AppGlobals.SelectedTabNames.UnterwNachweis
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.Personaleinsatz, AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eignungsuntersuchung, AppGlobals.SelectedTabNames.Eiguntersgruppe
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.Benutzer, AppGlobals.SelectedTabNames.Benutzergruppe
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.Unterlagen, AppGlobals.SelectedTabNames.SiGePlanDirekt, AppGlobals.SelectedTabNames.SiGePlanNeu
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.MobileGeraete, AppGlobals.SelectedTabNames.MobileVorgaenge
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))

                Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                    BuildAndPrintReport(ResourceStrings.LookupString(29313))


                Case Else
                    MsgBox(ResourceStrings.LookupString(535539), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End Select

            ' Rows whose id was saved are selected again, and all others are deselected. The match
            ' is by id, so re-sorted rows still get the right selection. Ids no longer in the grid
            ' are skipped.
            For aa As Integer = 0 To PagesGrid.Rows.Count - 1
                If selectedIds.Contains(CInt(PagesGrid.Rows(aa).Cells(0).Value.ToString)) Then
                    PagesGrid.Rows(aa).Selected = True

                Else
                    PagesGrid.Rows(aa).Selected = False
                End If

            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces ReportTable with a new empty table of 23 columns named "1" to "23". Every column
    ''' gets the type whose name is looked up from the resources, and the same lookup sets the
    ''' column type in each of the Build…Table methods.
    ''' </summary>
    Private Sub BuildNumberedTable()
        Me.ReportTable = New DataTable(ResourceStrings.LookupString(143157))
        For aa As Integer = 1 To 23
            Me.ReportTable.Columns.Add(aa.ToString, Type.GetType(ResourceStrings.LookupString(16149)))
        Next
    End Sub

    ''' <summary>
    ''' Each Build…Table method replaces its field with a new empty DataTable, so any earlier rows
    ''' are dropped. Column names come from resource lookups. The column named by text 13887 here
    ''' also appears in InfoTable and StatusTable, and it is the grid column that F2 jumps to.
    ''' </summary>
    Private Sub BuildDetailTable()
        Me.DetailTable = New DataTable(ResourceStrings.LookupString(80200))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(387045), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(157308), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(535897), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(535873), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(13638), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(386932), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DetailTable.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' InfoTable gets four columns, the first one shared with DetailTable and StatusTable.
    ''' </summary>
    Private Sub BuildPersonTable()
        Me.InfoTable = New DataTable(ResourceStrings.LookupString(80269))
        Me.InfoTable.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.InfoTable.Columns.Add(ResourceStrings.LookupString(529078), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.InfoTable.Columns.Add(ResourceStrings.LookupString(50757), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.InfoTable.Columns.Add(ResourceStrings.LookupString(529081), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' DateTable gets six columns and, unlike most of the other tables here, shares none of its
    ''' column names with them.
    ''' </summary>
    Private Sub BuildSectionTable()
        Me.DateTable = New DataTable(ResourceStrings.LookupString(280727))
        Me.DateTable.Columns.Add(ResourceStrings.LookupString(529067), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DateTable.Columns.Add(ResourceStrings.LookupString(262419), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DateTable.Columns.Add(ResourceStrings.LookupString(262604), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DateTable.Columns.Add(ResourceStrings.LookupString(262436), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DateTable.Columns.Add(ResourceStrings.LookupString(262616), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.DateTable.Columns.Add(ResourceStrings.LookupString(153743), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' StatusTable reuses column texts 13887, 13638 and 16143 from DetailTable, and 53 also appears
    ''' in LinkTable.
    ''' </summary>
    Private Sub BuildShortTable()
        Me.StatusTable = New DataTable(ResourceStrings.LookupString(81557))
        Me.StatusTable.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.StatusTable.Columns.Add(ResourceStrings.LookupString(53), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.StatusTable.Columns.Add(ResourceStrings.LookupString(13638), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.StatusTable.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    Private Sub BuildCodeTable()
        Me.SummaryTable = New DataTable(ResourceStrings.LookupString(390661))
        Me.SummaryTable.Columns.Add(ResourceStrings.LookupString(12793), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.SummaryTable.Columns.Add(ResourceStrings.LookupString(529040), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.SummaryTable.Columns.Add(ResourceStrings.LookupString(529048), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' SummaryTable2, SelectedPageTable, ReportTable2 and LinkTable all start with the column named
    ''' by text 16170.
    ''' </summary>
    Private Sub BuildNameTable()
        Me.SummaryTable2 = New DataTable(ResourceStrings.LookupString(529025))
        Me.SummaryTable2.Columns.Add(ResourceStrings.LookupString(16170), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.SummaryTable2.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    Private Sub BuildReferenceTable()
        Me.SelectedPageTable = New DataTable(ResourceStrings.LookupString(43516))
        Me.SelectedPageTable.Columns.Add(ResourceStrings.LookupString(16170), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.SelectedPageTable.Columns.Add(ResourceStrings.LookupString(324434), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.SelectedPageTable.Columns.Add(ResourceStrings.LookupString(10815), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.SelectedPageTable.Columns.Add(ResourceStrings.LookupString(244481), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    Private Sub BuildActionTable()
        Me.ReportTable2 = New DataTable(ResourceStrings.LookupString(529142))
        Me.ReportTable2.Columns.Add(ResourceStrings.LookupString(16170), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.ReportTable2.Columns.Add(ResourceStrings.LookupString(34072), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.ReportTable2.Columns.Add(ResourceStrings.LookupString(53167), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    Private Sub BuildSourceTable()
        Me.LinkTable = New DataTable(ResourceStrings.LookupString(529147))
        Me.LinkTable.Columns.Add(ResourceStrings.LookupString(16170), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.LinkTable.Columns.Add(ResourceStrings.LookupString(510805), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.LinkTable.Columns.Add(ResourceStrings.LookupString(53), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.LinkTable.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' NoteTable gets three columns, ending with the column text 16143 that many of the other
    ''' tables also use.
    ''' </summary>
    Private Sub BuildStateTable()
        Me.NoteTable = New DataTable(ResourceStrings.LookupString(529135))
        Me.NoteTable.Columns.Add(ResourceStrings.LookupString(529107), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.NoteTable.Columns.Add(ResourceStrings.LookupString(529113), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.NoteTable.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' ExportTable gets four columns, and the last one, text 545051, is used by no other table
    ''' here.
    ''' </summary>
    Private Sub BuildMeasureTable()
        Me.ExportTable = New DataTable(ResourceStrings.LookupString(529100))
        Me.ExportTable.Columns.Add(ResourceStrings.LookupString(79998), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.ExportTable.Columns.Add(ResourceStrings.LookupString(528956), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.ExportTable.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
        Me.ExportTable.Columns.Add(ResourceStrings.LookupString(545051), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Fills columns, keyed by display position, with the visible columns of the current tab's
    ''' layout, and adds their weights to totalWeight. Both are ByRef and nothing is reset, so the
    ''' caller should pass an empty dictionary and 0. The layout comes from the tab's entry in
    ''' My.Settings. If that entry is shorter than 5 characters, the first row of a query on
    ''' SecondaryConnection is used instead. Tabs not listed keep an empty layout and get the
    ''' message below.
    ''' </summary>
    Private Sub LoadColumnWeights(ByRef columns As SortedDictionary(Of Integer, frmUeber.Spaltenwert), ByRef totalWeight As Integer)
        Try
            Dim layout As String = ""
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    layout = My.Settings.frmUebersichtenMitarbeiter
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528929), True, False)
                        ' Rows(0) needs the query to return at least one row. Otherwise the
                        ' exception goes to the Catch and no columns are added.
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    layout = My.Settings.frmUebersichtenNachunternehmer
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528984), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
                    layout = My.Settings.frmUebersichtenArbeitsmittel
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(529403), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    layout = My.Settings.frmUebersichtenGefaehrdungsbeurteilung
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(529168), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.Baustellen
                    layout = My.Settings.frmUebersichtenBaustelle
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528571), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If
                Case AppGlobals.SelectedTabNames.Objekte
                    layout = My.Settings.frmUebersichtenObjekte
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528596), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.PSA
                    layout = My.Settings.frmUebersichtenPSA
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528399), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.Schulungsorte
                    layout = My.Settings.frmUebersichtenSchulungsort
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528830), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    layout = My.Settings.frmUebersichtenUnterweisung
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528852), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If
                Case AppGlobals.SelectedTabNames.Schulungen
                    layout = My.Settings.frmUebersichtenSchulungen
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(528650), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    layout = My.Settings.frmUebersichtenUnterwnachweis
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(530084), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    layout = My.Settings.frmUebersichtenQualifikation
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(530113), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    layout = My.Settings.frmUebersichtenSgpDkt
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(530020), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

                Case AppGlobals.SelectedTabNames.SiGePlanNeu
                    layout = My.Settings.frmUebersichtenClassic20
                    If layout.Length < 5 Then
                        Dim vorlage As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                        vorlage.HoleDaten(ResourceStrings.LookupString(530320), True, False)
                        layout = vorlage.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49285)).ToString
                    End If

            End Select

            ' Trimming happens after the length test above. A setting of five spaces skips the
            ' database fallback, becomes empty here, and shows the message.
            layout = layout.Trim
            If layout.Length < 5 Then
                MsgBox(ResourceStrings.LookupString(49288), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            ' Each column takes six fields in order: name, weight, position, title, default title
            ' and visible flag. CInt rounds parts.Count / 6, so 12 parts give 2 columns, and a
            ' trailing separator's 13th part (2.17) is ignored.
            Dim parts As String() = Split(layout, ResourceStrings.LookupString(22790))
            Dim index As Integer = 0
            Dim count As Integer = CInt(parts.Count / 6)

            For aa As Integer = 0 To count - 1
                Dim wert As New frmUeber.Spaltenwert
                wert.Spaltenname = parts(index)
                ' Weight and position must be integer text and the flag must be text that CBool
                ' accepts. Otherwise the Catch ends parsing, and columns and totalWeight keep what
                ' was added before.
                wert.Gewicht = CInt(parts(index + 1))
                Dim position As Integer = CInt(parts(index + 2))
                wert.Titel = parts(index + 3)
                ' A column whose title equals the looked-up text keeps its place but gets weight
                ' 0, so it adds nothing to totalWeight.
                If wert.Titel = ResourceStrings.LookupString(49352) Then
                    wert.Gewicht = 0
                End If
                wert.Standardtitel = parts(index + 4)
                wert.Sichtbar = CBool(parts(index + 5))

                ' Only visible columns are stored and counted. Two visible columns with the same
                ' position make Add throw, which ends the loop in the Catch.
                If wert.Sichtbar Then
                    totalWeight += wert.Gewicht
                    columns.Add(position, wert)
                Else
                    wert.Gewicht = 0
                End If
                index += 6
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
