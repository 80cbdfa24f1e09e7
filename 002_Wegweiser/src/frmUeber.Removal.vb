' Handles deleting the rows selected in the grid and opening a selected record for this form. The
' Cancel button's click runs a guarded delete. It uses the current tab from PrintHelpers and the
' status combo box to decide whether deletion is allowed and which DatabaseMaintenance routine
' runs. It then reloads the tab and restores the earlier selection by the IDs in column 0. The
' private helpers work against AppGlobals.FDB through DBDaten: one removes nodes from the main
' form's tree for rows under a parent, one asks the user before removing a row that has a parent
' entry, and two send SQL commands built from looked-up text.
Imports lorreVel

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form


#Region "Methods, not related to a Control"

    ''' <summary>
    ''' Delete all rows, selected in the DatagridView, from the DB
    ''' </summary>
    Private Sub ConfirmSelectedEntries(sender As Object, e As EventArgs) Handles CancelButton.Click
        ' Each check before the deletion ends the handler with a message and no change when it
        ' fails. Any exception is reported through clsJvErr, and the Finally block restores the
        ' cursor.
        Try


            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Betriebsanweisung Then
                MsgBox(ResourceStrings.LookupString(305132))
                Exit Sub
            End If

            If StatusComboBox.Visible Then
                ' A combo item whose Value is 0 blocks the deletion. The cast assumes the selected
                ' item is an AppGlobals.ComboItem.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) = 0 Then
                    MsgBox(ResourceStrings.LookupString(533281), , ResourceStrings.LookupString(216436))
                    Exit Sub
                End If
            End If


            If PagesGrid.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(532627), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            'Kopiere selektierte Zeile in Liste
            Dim ls_IDSel As New List(Of Integer)
            ' IDs are read from column 0 before any row is deselected or deleted, so the selection
            ' can be restored after the grid is reloaded.
            For i = 0 To PagesGrid.Rows.Count - 1
                If PagesGrid.Rows(i).Selected Then
                    ls_IDSel.Add(CInt(PagesGrid.Rows(i).Cells(0).Value.ToString))
                End If
            Next

            'Hole Name und ID der Maßnahmen, welche in Aufgabenplaner eingetragen sind in List
            Dim i_SpalteNr As Integer = -1 'find out column # for Maßnahmen-Name

            Dim ls_AufgabenplanerNr As New List(Of Integer)
            Dim loStr As New List(Of String)
            'Überprüfen ob markierter Tag in Aufgabenliste
            If DatabaseUpdater.AlreadyResolved Then 'Aufgabenplaner
                ' Each selected row is scanned cell by cell. The first cell whose text contains
                ' the lookup marker flags the row by its grid index and ends that row's scan, so a
                ' row is listed once. The name column is the first visible column found, which is
                ' fixed on the first row scanned and reused for later rows.
                For i_Zeile = 0 To PagesGrid.SelectedRows.Count - 1
                    Dim Maßn As DataGridViewRow = PagesGrid.SelectedRows(i_Zeile)
                    For i_spalte = 0 To PagesGrid.ColumnCount - 1
                        If i_SpalteNr = -1 And Maßn.Cells(i_spalte).Visible Then
                            i_SpalteNr = i_spalte
                        End If
                        If Not Maßn.Cells(i_spalte).Value Is Nothing Then
                            If Maßn.Cells(i_spalte).Value.ToString.Contains(ResourceStrings.LookupString(78636)) Then
                                ls_AufgabenplanerNr.Add(Maßn.Index)
                                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter Then 'Mitarbeiter
                                    ' On the employee tab the label joins the name column with the
                                    ' column after it, so that column must also hold a value.
                                    loStr.Add(Maßn.Cells(i_SpalteNr).Value.ToString & ResourceStrings.LookupString(10201) & Maßn.Cells(i_SpalteNr + 1).Value.ToString)
                                Else
                                    loStr.Add(Maßn.Cells(i_SpalteNr).Value.ToString)
                                End If
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If

            If ls_AufgabenplanerNr.Count > 0 Then
                ' Example: with three rows selected and all three flagged, nothing is deleted.
                ' With one of three flagged, the singular message names it, that row is deselected
                ' and the other two go on to deletion.
                If ls_AufgabenplanerNr.Count = PagesGrid.SelectedRows.Count Then
                    MsgBox(ResourceStrings.LookupString(532528), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                Else
                    'Fehlermeldung ausgeben mit Maßnahmen und Termine in Aufgabenplaner, die nicht gelöscht werden dürfen
                    loStr.Sort()
                    ' The list has at least one entry here, since rows were flagged. Names are
                    ' sorted first, so the message lists them in order, joined by the looked-up
                    ' separator.
                    Dim s_msg As String = loStr(0)
                    For i = 1 To loStr.Count - 1
                        s_msg &= ResourceStrings.LookupString(29612) & loStr(i)
                    Next
                    If ls_AufgabenplanerNr.Count = 1 Then
                        MsgBox(ResourceStrings.LookupString(532923) & s_msg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        ' With more than one flagged row, the message includes the count of
                        ' flagged rows before the joined names.
                        MsgBox(ResourceStrings.LookupString(295535) & ls_AufgabenplanerNr.Count & ResourceStrings.LookupString(532862) & s_msg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If
                    'aus markierten Zeilen löschen
                    For i = 0 To ls_AufgabenplanerNr.Count - 1
                        ' Deselecting by the stored index takes the flagged rows out of
                        ' SelectedRows, which the delete routines below are given through the
                        ' grid.
                        PagesGrid.Rows(ls_AufgabenplanerNr(i)).Selected = False
                    Next
                    'restliche markierten Termine löschen ausser die in den Filter kommen
                    If PagesGrid.SelectedRows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(534216), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    End If
                End If
            End If

            If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Aushang Then
                ' Every selected row is compared.
                For Each selRow As DataGridViewRow In PagesGrid.SelectedRows
                    ' On the notice tab, one selected row with the protected value in that named
                    ' column cancels the whole deletion, not only that row.
                    If selRow.Cells(ResourceStrings.LookupString(13887)).Value.ToString = ResourceStrings.LookupString(149073) Then
                        MsgBox(ResourceStrings.LookupString(534125), MsgBoxStyle.Information, ResourceStrings.LookupString(534449)) 'Aushang kann nicht gelöscht werden
                        Exit Sub
                    End If
                Next
            End If

            Me.Cursor = Cursors.WaitCursor
            Me.Cursor = Cursors.WaitCursor
            ' When the status combo is hidden, or its text equals one of the listed lookup values,
            ' DeleteSelectedRows2 runs. Any other status uses DeleteSelectedRows. Both receive the
            ' grid with its current selection.
            If StatusComboBox.Visible = False Or (StatusComboBox.Visible = True And (String.Equals(StatusComboBox.Text, ResourceStrings.LookupString(49503)) Or String.Equals(StatusComboBox.Text, ResourceStrings.LookupString(49503)) Or String.Equals(StatusComboBox.Text, ResourceStrings.LookupString(549435)))) Then
                DatabaseMaintenance.DeleteSelectedRows2(PagesGrid, True) 'Löschung direkt aus der Datenbank
            Else
                'Löschung aus der Datenbank und nach dem Löschen Filter wieder aktiv
                DatabaseMaintenance.DeleteSelectedRows(PagesGrid, True)
            End If

            ' The grid is reloaded, so row indexes from before the delete no longer apply, and the
            ' matching below goes by ID.
            RefreshTabData()
            Me.Cursor = Cursors.Default

            'eventuell gelöschte Zeilen - markierung rückgängig machen
            For i = 0 To PagesGrid.Rows.Count - 1
                ' Rows that were selected before the delete and still exist are selected again,
                ' including flagged rows that were deselected above. Every other row is cleared.
                If ls_IDSel.Contains(CInt(PagesGrid.Rows(i).Cells(0).Value.ToString)) Then
                    PagesGrid.Rows(i).Selected = True
                Else
                    PagesGrid.Rows(i).Selected = False
                End If
            Next

            ' If none of them remain, the first row is selected so the grid keeps a selection
            ' whenever it has rows.
            If PagesGrid.SelectedRows.Count = 0 Then
                If PagesGrid.Rows.Count > 0 Then
                    PagesGrid.Rows(0).Selected = True
                End If
            End If

            'Aufgabenplaner, Mitarbeiter, Maßnahmen und Fristenkalender aktualisieren
            Dim objTermine As New clsTagTermine
            ' Reloads the day's appointments and resets their display after the delete.
            objTermine.AlleTagestermineholen()
            objTermine.gTgsTrmAnzeigeSetzen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        Finally
            Me.Cursor = Cursors.Default
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RemoveTreeNodesFor(ByVal parentNr As Int32)

        'Holt alle Objekte in dem Unterobjekt
        Dim objDBDaten As New DBDaten(AppGlobals.FDB)
        ' The query text is a lookup string with the parent number appended. Each returned row
        ' gives a number whose node is removed from the main form's tree.
        objDBDaten.HoleDaten(ResourceStrings.LookupString(322275) & parentNr, True, False)
        'löscht die Knoten aus dem Baum
        For Each r As DataRow In objDBDaten.Tabelle.Rows
            My.Forms.frmMain.LöscheKnotenmitUorgNr(CInt(r(ResourceStrings.LookupString(81310)).ToString))
        Next

        ' The tree is rebuilt once, after all the nodes are removed.
        My.Forms.frmMain.BuildTree()

    End Sub

    ''' <summary>
    ''' Returns True when the row has no parent reference or the user answers Yes, and False on a No
    ''' answer. If an exception occurs, it is reported and the function ends without a Return, which
    ''' gives False.
    ''' </summary>
    Private Function ConfirmRowRemoval(ByVal row As DataRow) As Boolean
        '=====================================================================================================
        ' hier wird (für Änderung zwischen den Objekten) überprüft, ob das ein UnterObjekt hat
        ' dann muss der User genau wissen, dass die Unterobjekte auch gelöscht werden
        '=====================================================================================================
        Try
            'Gibt es etwas darüber
            If Not row(ResourceStrings.LookupString(534444)) Is DBNull.Value Then
                'Hole die Objekt_Name dazu
                Dim obName As String = DatabaseMaintenance.GetEntryName(CInt(row(ResourceStrings.LookupString(534444)).ToString))
                ' The question names the row's own entry and the parent's name, which is fetched
                ' through DatabaseMaintenance.GetEntryName.
                If MsgBox(ResourceStrings.LookupString(534420) & row(ResourceStrings.LookupString(12793)).ToString & ResourceStrings.LookupString(534406) & obName & ResourceStrings.LookupString(534523), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then Return False
            End If

            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try

    End Function

    Private Sub ExecuteDeleteSql(ByVal id As String)
        '==============================================================
        ' Löscht die Gefährdung und lässt sie als Historie Verfügbar
        '==============================================================
        Dim objBearbeiten As New DBDaten(AppGlobals.FDB)
        ' The command text depends on the database type, compared in upper case against a lookup
        ' value. The id is placed into the SQL text, with a suffix only in the first form.
        If AppGlobals.FDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
            objBearbeiten.pfcSqlCmd(ResourceStrings.LookupString(534473) & id & ResourceStrings.LookupString(404589), False)
        Else
            objBearbeiten.pfcSqlCmd(ResourceStrings.LookupString(534293) & id, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs a command for the given table and record. When pfcSqlCmd reports success, the result of
    ''' ClearRecordsForTable for the same table and id is returned. Otherwise the user sees a
    ''' message naming entryName and False is returned. An exception is reported and also gives
    ''' False.
    ''' </summary>
    Private Function CheckAndApplyEntry(ByVal tableName As String, ByVal recordId As Integer, ByVal entryName As String) As Boolean

        Try
            Dim objTemp As New DBDaten(AppGlobals.FDB)

            If objTemp.pfcSqlCmd(ResourceStrings.LookupString(534386) & tableName & ResourceStrings.LookupString(534352) & recordId.ToString, False) Then
                Return DatabaseMaintenance.ClearRecordsForTable(tableName, recordId.ToString)
            Else
                MsgBox(ResourceStrings.LookupString(534337) & entryName & ResourceStrings.LookupString(533649), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                Return False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try

    End Function
    ''' <summary>
    ''' Passes the OK button's click straight to OpenSelectedRecord.
    ''' </summary>
    Private Sub OnRefreshClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click

        OpenSelectedRecord()

    End Sub

#End Region

End Class
