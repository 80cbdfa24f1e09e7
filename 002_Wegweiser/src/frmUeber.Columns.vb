' Manages the frmUeber form's permission-dependent controls, its PagesGrid header sorting and the
' action behind SaveButton. ApplyUserPermissions reads the current user's record for the user and
' user-group tabs and then uses the shared _accessLevel field to switch the form into a restricted
' mode. The header-click handler sorts check-box and image columns, stores the column and sort
' direction through SettingsStore, rebuilds ReportFolder, and restores row selection from
' _selectedRowIds. SaveButton's click handler picks export, deletion or processing from the
' button's current text.
Imports System.ComponentModel

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExtendedOptionsPanel As GroupBox
    Friend WithEvents ExtendedCheckBox As CheckBox
    Friend WithEvents ExtendedModeCheckBox As CheckBox

    ''' <summary>
    ''' For the Benutzer and Benutzergruppe tabs, this loads the current user's row by appending
    ''' gSQLAktUserID to a looked-up query. Unless that row's flag column is true or the user id is
    ''' 1, apply, cancel and save are disabled. Only the group branch also drops _accessLevel to 1.
    ''' Rows(0) expects the query to return a row, and an empty result throws.
    ''' </summary>
    Private Sub ApplyUserPermissions()
        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Benutzer
                Dim userData As New lorreVel.DBDaten(AppGlobals.DataConnection)
                userData.HoleDaten(ResourceStrings.LookupString(296468) & CStr(lorreVel.JVDB.gSQLAktUserID), True, False)
                If Not (CBool(userData.Tabelle.Rows(0)(ResourceStrings.LookupString(362603))) Or lorreVel.JVDB.gSQLAktUserID = 1) Then
                    ApplyButton.Enabled = False
                    CancelButton.Enabled = False
                    SaveButton.Enabled = False
                End If
            Case AppGlobals.SelectedTabNames.Benutzergruppe
                Dim groupData As New lorreVel.DBDaten(AppGlobals.DataConnection)
                groupData.HoleDaten(ResourceStrings.LookupString(296468) & CStr(lorreVel.JVDB.gSQLAktUserID), True, False)
                If Not (CBool(groupData.Tabelle.Rows(0)(ResourceStrings.LookupString(362603))) Or lorreVel.JVDB.gSQLAktUserID = 1) Then
                    ApplyButton.Enabled = False
                    CancelButton.Enabled = False
                    SaveButton.Enabled = False
                    _accessLevel = 1
                End If
        End Select

        ' Below level 2, on any tab except Benutzer, the form goes read-only. The title suffix is
        ' added only if the title lacks the checked text.
        If _accessLevel < 2 And PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.Benutzer Then
            If Not Text.Contains(ResourceStrings.LookupString(539770)) Then Text = Text & ResourceStrings.LookupString(217803)
            ItemContextMenu.Items(0).Enabled = False
            ItemContextMenu.Items(1).Enabled = False
            ApplyButton.Enabled = False
            CancelButton.Enabled = False
            ' SaveButton stays enabled while its text equals this looked-up value.
            If SaveButton.Text <> ResourceStrings.LookupString(384426) Then SaveButton.Enabled = False
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    DetailsButton.Enabled = False
            End Select
            If ExtendedOptionsPanel.Visible Then
                If _expandedFlag Then
                    ExtendedCheckBox.Checked = True
                    ExtendedModeCheckBox.Enabled = False
                End If
            End If
            OkButton.Text = ResourceStrings.LookupString(68472)
            HintToolTip.SetToolTip(OkButton, ResourceStrings.LookupString(539752))
        End If

        ' A level of 0 also disables OK. At level 1 on the Gefahrstoff tab, the read-only block
        ' disables DetailsButton, but OK stays usable.
        If _accessLevel < 1 Then
            OkButton.Enabled = False
        End If
    End Sub

    Private Sub OnColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles PagesGrid.ColumnHeaderMouseClick
        Try
            Dim column As DataGridViewColumn = PagesGrid.Columns(e.ColumnIndex)
            ' Only check-box and image columns are sorted here. For other columns, the setting is
            ' still saved and the selection restored below.
            If TypeOf column Is DataGridViewCheckBoxColumn Or TypeOf column Is DataGridViewImageColumn Then
                If TypeOf column Is DataGridViewCheckBoxColumn Then
                    ' A check-box column sorts ascending first, when no glyph is shown yet, and
                    ' then alternates.
                    If PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.None Or PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                        PagesGrid.Sort(column, ListSortDirection.Ascending)
                        PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    Else
                        PagesGrid.Sort(column, ListSortDirection.Descending)
                        PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                    End If
                Else
                    ' An image column sorts by the column whose name matches the looked-up text.
                    ' If none matches, it sorts by itself. The glyph still goes on the clicked
                    ' header, and the first click sorts descending.
                    For i As Integer = 0 To PagesGrid.Columns.Count - 1
                        If PagesGrid.Columns(i).Name = ResourceStrings.LookupString(135918) Then
                            column = PagesGrid.Columns(i)
                            Exit For
                        End If
                    Next
                    If PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending Then
                        PagesGrid.Sort(column, ListSortDirection.Ascending)
                        PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                    Else
                        PagesGrid.Sort(column, ListSortDirection.Descending)
                        PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                    End If
                End If
            End If

            Try
                ' A failure to save is reported, but it doesn't stop the selection from being
                ' restored.
                SettingsStore.WriteConfigEntry(PrintHelpers.CurrentTab.ToString(), ResourceStrings.LookupString(484520), PagesGrid.Columns(e.ColumnIndex).Name, CInt(PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection))
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(540074) & PrintHelpers.CurrentTab.ToString(), "", True, ResourceStrings.LookupString(29313))
            End Try

            ' ReportFolder becomes the header text plus a suffix chosen by the clicked column's
            ' glyph direction.
            ReportFolder = PagesGrid.Columns(e.ColumnIndex).HeaderText & ResourceStrings.LookupString(342259)
            If PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.None Then
                ReportFolder &= ResourceStrings.LookupString(540036)
            ElseIf PagesGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                ReportFolder &= ResourceStrings.LookupString(540147)
            Else
                ReportFolder &= ResourceStrings.LookupString(540134)
            End If

            ' Sorting moves rows, so the selection is cleared and then rebuilt from the ids kept
            ' in _selectedRowIds.
            For i As Integer = 0 To PagesGrid.Rows.Count - 1
                If PagesGrid.Rows(i).Selected Then PagesGrid.Rows(i).Selected = False
            Next

            If Debugger.IsAttached Then Debug.Print(ResourceStrings.LookupString(103663) & CStr(_selectedRowIds.Count))

            If PagesGrid.Rows.Count > 0 And _selectedRowIds.Count > 0 Then
                For i As Integer = 0 To PagesGrid.Rows.Count - 1
                    ' The value of cell 0 is parsed as the row id. An empty cell or a non-numeric
                    ' cell throws, and the outer handler reports it.
                    If _selectedRowIds.Contains(CInt(PagesGrid.Rows(i).Cells(0).Value.ToString())) Then PagesGrid.Rows(i).Selected = True
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Mode 0 sets one tooltip. Any other value sets the other tooltip and repaints the button at
    ''' once.
    ''' </summary>
    Private Sub UpdateTooltips(mode As Integer)
        If mode = 0 Then
            HintToolTip.SetToolTip(PrintButton, ResourceStrings.LookupString(540138))
        Else
            HintToolTip.SetToolTip(PrintButton, ResourceStrings.LookupString(540106))
            PrintButton.Update()
        End If
    End Sub

    ''' <summary>
    ''' Copies the column's value into the Tag of the row's column-0 cell. With the default index of
    ''' 0, column 0 copies its own value.
    ''' </summary>
    Private Sub CopyColumnToRowTags(Optional columnIndex As Integer = 0)
        With PagesGrid
            For i As Integer = 0 To .Rows.Count - 1
                .Item(0, i).Tag = CStr(.Item(columnIndex, i).Value)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Works like CopyColumnToRowTags, but picks the source column by name. The target is still
    ''' column 0.
    ''' </summary>
    Private Sub CopyNamedColumnToRowTags(columnName As String)
        With PagesGrid
            For i As Integer = 0 To .Rows.Count - 1
                .Item(0, i).Tag = CStr(.Item(columnName, i).Value)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Hides every column, so the caller must make the wanted columns visible again.
    ''' </summary>
    Private Sub HideAllColumns()
        For Each col As DataGridViewColumn In PagesGrid.Columns
            With col
                .Visible = False
            End With
        Next
    End Sub

    ''' <summary>
    ''' When ExitButton is visible and enabled and the text equals the export label, the tab's spec
    ''' is exported to the backup folder and the method returns early. Otherwise, a text containing
    ''' the delete marker deletes the selected rows, and any other text starts processing.
    ''' </summary>
    Private Sub OnExportButtonClick(sender As Object, e As EventArgs) Handles SaveButton.Click
        If ExitButton.Visible And ExitButton.Enabled Then
            If SaveButton.Text = ResourceStrings.LookupString(539921) Then
                lorreVel.clsImpEx.impExSpezAusgeben(PrintHelpers.CurrentTab, DatabaseUpdater.BackupFolderPath)
                Return
            End If
        End If
        If SaveButton.Text.Contains(ResourceStrings.LookupString(539919)) Then
            DeleteSelectedRows()
        Else
            StartProcessing()
        End If
    End Sub
End Class
