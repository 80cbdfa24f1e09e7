' Event handlers for the person form's grids, text box, context menus, drag-and-drop, document
' dialog and report export. Several actions first need a stored record: when ObjID still holds its
' default value, the user is asked to save, and SaveRecord must succeed before the action goes on.
' Document actions pass ObjID and one looked-up table name to the document tools, then call
' RefreshDokButtons to update the documents button. The two context-menu handlers share the
' _contextMenuHandled flag, so a click already handled for FifthInputBox is not handled a second
' time.
Option Explicit On
Imports lorreVel

Partial Public Class PsaForm
    Inherits frmParGrand

    ''' <summary>
    ''' Deletes the grid's selected entries one at a time, asking the user to confirm each one. Each
    ''' confirmed entry is removed from _selectedIds2 and from GridData.Tabelle, and the table is
    ''' saved after each entry.
    ''' </summary>
    Private Sub DeleteSelectedRows(ByVal e As Object, ByVal g As System.EventArgs) Handles NinthButton.Click
        Try

            If ThirdGrid.SelectedRows.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(381229))
                Exit Sub
            End If

            Dim zsNeu As New DBDaten(AppGlobals.FDB)
            ' Zeilen counts down from the number of rows selected at the start. The loop ends when
            ' it reaches zero, even if SelectedRows has changed size.
            Dim Zeilen As Integer = ThirdGrid.SelectedRows.Count
            Dim gelöschteID As Integer

            For a As Integer = 0 To ThirdGrid.SelectedRows.Count - 1
                Zeilen -= 1
                Dim zeile As DataGridViewRow = ThirdGrid.SelectedRows(a)
                If MsgBox(zeile.Cells(ResourceStrings.LookupString(16170)).Value.ToString & ResourceStrings.LookupString(381300), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                    If Zeilen = 0 Then Exit For
                    Continue For
                End If
                ' The ID is read from the grid cell and matched as a string against the table
                ' column. For example, ID 42 matches a cell holding "42".
                gelöschteID = zeile.Cells(ResourceStrings.LookupString(381304)).Value
                _selectedIds2.Remove(gelöschteID)
                ' Walks the table backwards and skips rows already marked Deleted, so their values
                ' are never read. Only the first match is deleted.
                For i = GridData.Tabelle.Rows.Count - 1 To 0 Step -1
                    If GridData.Tabelle.Rows(i).RowState <> DataRowState.Deleted Then
                        Dim wert = GridData.Tabelle.Rows(i)(ResourceStrings.LookupString(336138)).ToString
                        If wert = gelöschteID.ToString Then
                            GridData.Tabelle.Rows(i).Delete()
                            ' Moving a back makes the next pass read the same index again. This
                            ' matters when deleting the data row also drops its grid row from
                            ' SelectedRows.
                            a -= 1
                            ZweiButtonPanel.HasChanged = True
                            Exit For
                        End If
                    End If
                Next
                GridData.Speichern("", Nothing)
                If Zeilen = 0 Then Exit For
            Next

            UpdateButtonState()
            NinthButton.Select()
            ResetComboBox()

        Catch Ex As Exception
            clsJvErr.jvErr(Ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The delete button is enabled only while ThirdGrid has at least one row.
    ''' </summary>
    Private Sub UpdateButtonState()
        Try
            If ThirdGrid.Rows.Count > 0 Then
                NinthButton.Enabled = True
            Else
                NinthButton.Enabled = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' If the record is not yet stored, it must be saved first, because the document dialog is
    ''' keyed by ObjID through ExtNr. If the user answers No or the save fails, the dialog is not
    ''' opened.
    ''' </summary>
    Private Sub OpenDocumentDialog(ByVal e As Object, ByVal g As System.EventArgs)

        If ObjID = Nothing Then
            Dim nachrichten As Boolean = MsgBox(ResourceStrings.LookupString(381281), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757)) = MsgBoxResult.No

            If nachrichten Then Exit Sub

            If Not SaveRecord() Then Exit Sub
        End If

        Dim DokumentVerwaltung As New frmDokuVerwaltung
        With DokumentVerwaltung
            .Tabelle = ResourceStrings.LookupString(80200)
            .ExtNr = ObjID
            DokumentVerwaltung.PrmSt = EditMode
            .Aufruftext = ResourceStrings.LookupString(382715) & SecondInputBox.Text & ResourceStrings.LookupString(14645)
            ' The form fades in before the modal dialog opens and fades out after it closes. The
            ' documents button is then refreshed, because documents may have been added or
            ' removed.
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
            RefreshDokButtons()
        End With

    End Sub

    Private Sub OpenHelp(ByVal e As Object, ByVal g As System.EventArgs)
        clsIpv.startIpv(ResourceStrings.LookupString(382688), True)
    End Sub

    Private Sub ResizeHeight(ByVal e As Object, ByVal g As System.EventArgs)
        SecondInputBox.Focus()
        ' Divides the current height by the UI scale. For example, a height of 200 with a scale of
        ' 1.25 gives 160. Each call divides the height that is already there.
        FifthInputBox.Height = CInt(FifthInputBox.Height / DatabaseUpdater.UiScale)
    End Sub

    Private Sub MarkChanged(ByVal e As Object, ByVal g As System.EventArgs) Handles FifthInputBox.TextChanged

        ' While _isDirty is True, text changes do not flag the button panel as changed.
        If _isDirty Then Exit Sub

        ZweiButtonPanel.HasChanged = True

    End Sub

    ''' <summary>
    ''' Only passes the box to ValidateField. Cancel is never set here, so this handler never holds
    ''' focus in the box.
    ''' </summary>
    Private Sub ApplyFormattingOnClosing(ByVal e As Object, ByVal g As System.ComponentModel.CancelEventArgs) Handles FifthInputBox.Validating
        DatabaseUpdater.ValidateField(FifthInputBox)
    End Sub

    ''' <summary>
    ''' Every ToolStripMenuItem in the spell-checker menu is routed to ContextMenuItemClick. Items
    ''' whose name matches either looked-up name are removed from the menu. The comparison uses the
    ''' exact type, so subclasses of ToolStripMenuItem are skipped.
    ''' </summary>
    Private Sub AddSpellCheckMenuItems(ByVal e As Object, ByVal g As C1.Win.C1SpellChecker.ContextMenuEventArgs)

        'Kontextmenüzeile für Aufbereitung suchen
        Dim listeDelivery As New List(Of ToolStripMenuItem)

        For Each menuItem In g.Menu.Items

            If menuItem.GetType() = GetType(ToolStripMenuItem) Then
                Dim ctrl As ToolStripMenuItem = CType(menuItem, ToolStripMenuItem)
                If ctrl.Name = ResourceStrings.LookupString(15430) Or ctrl.Name = ResourceStrings.LookupString(15437) Then
                    listeDelivery.Add(ctrl)
                End If
                ' Removing the handler before adding it keeps exactly one subscription, even when
                ' the same item is seen again on a later menu opening.
                RemoveHandler ctrl.Click, AddressOf ContextMenuItemClick
                AddHandler ctrl.Click, AddressOf ContextMenuItemClick
            End If

        Next

        ' The removal happens after the loop, because changing g.Menu.Items while enumerating it
        ' would throw.
        For Each item In listeDelivery
            g.Menu.Items.Remove(item)
        Next

    End Sub

    Private Sub ContextMenuItemClick(ByVal e As Object, ByVal g As System.EventArgs)
        Dim menu As ToolStripMenuItem = CType(e, ToolStripMenuItem)

        ' A True result marks the click as handled, so ContextMenuItemClicked does not process the
        ' same click again.
        If KontextmenüBehandlung(FifthInputBox, menu.Text) = True Then
            _contextMenuHandled = True
        End If

    End Sub

    Private Sub ContextMenuItemClicked(ByVal e As Object, ByVal g As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TextContextMenu.ItemClicked
        If _contextMenuHandled = False Then

            ' Finds the control that opened the menu by name, searching child containers too. It
            ' takes the first match and treats it as a TextBox.
            Dim KontextmenuSource As String = CType(e, ContextMenuStrip).SourceControl.Name
            Dim normal() As Control = Me.Controls.Find(KontextmenuSource, True)
            Dim Textfeld As TextBox = CType(normal(0), TextBox)
            KontextmenüBehandlung(Textfeld, g.ClickedItem.Text)
        End If

        ' Cleared after every click, so the next click starts out unhandled.
        _contextMenuHandled = False
    End Sub

    ''' <summary>
    ''' After a header click, each row's icon and tooltip are set again, in this order of checks. A
    ''' matching status value gives vxt. Otherwise a date later than today's midnight gives vxs, a
    ''' date at or before midnight gives vxx, and a missing date gives vxu.
    ''' </summary>
    Private Sub UpdateRowIcons(sender As Object, e As DataGridViewCellMouseEventArgs) Handles MainGrid.ColumnHeaderMouseClick

        For Each dgvNeu As DataGridViewRow In MainGrid.Rows
            If dgvNeu.Cells(ResourceStrings.LookupString(79443)).Value.ToString = ResourceStrings.LookupString(23764) Then
                dgvNeu.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                dgvNeu.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152413)
            ElseIf dgvNeu.Cells(ResourceStrings.LookupString(77992)).Value IsNot DBNull.Value Then
                ' Today is midnight, so a value of today at 09:00 counts as later and gets vxs.
                If CDate(dgvNeu.Cells(ResourceStrings.LookupString(77992)).Value) > Today Then
                    dgvNeu.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                    dgvNeu.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)
                Else
                    dgvNeu.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                    dgvNeu.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(382671)
                End If
            Else
                dgvNeu.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                dgvNeu.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151708)
            End If
        Next

    End Sub

    ''' <summary>
    ''' No drop effect is set below edit mode 2, or when the user declines to save, or when the save
    ''' fails. The drop is then refused. Only file-list data is accepted.
    ''' </summary>
    Private Sub HandleDragEnter(ByVal e As Object, ByVal g As System.Windows.Forms.DragEventArgs)
        If EditMode < 2 Then Exit Sub

        Dim result As MsgBoxResult

        If ObjID = Nothing Then
            result = MsgBox(ResourceStrings.LookupString(389077), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))

            If result = MsgBoxResult.Yes Then
                If Not SaveRecord() Then Exit Sub
            Else
                Exit Sub
            End If
        End If

        If g.Data.GetDataPresent(DataFormats.FileDrop) Then
            g.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub HandleFileDrop(ByVal e As Object, ByVal g As System.Windows.Forms.DragEventArgs)
        Dim filepath() As String = CType(g.Data.GetData(DataFormats.FileDrop), String())

        If filepath.Length > 0 Then
            ' Empty paths are skipped. The documents button is refreshed after each file, so its
            ' count follows every addition.
            For Each file As String In filepath
                If file.Length > 0 Then
                    DocumentTools.OpenDocumentForm(file, ResourceStrings.LookupString(80200), ObjID)
                    RefreshDokButtons()
                End If
            Next
        End If

    End Sub

    Private Sub RefreshDokButtons()
        ' getDokBtnText returns the button text at index 0 and the tooltip at index 1.
        Dim DokBtn() As String = getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80200), ObjID)
        DocumentsButton.Text = DokBtn(0)
        HintToolTip.SetToolTip(DocumentsButton, DokBtn(1))
    End Sub

    ''' <summary>
    ''' Only applies the row formatting to StatusGrid again.
    ''' </summary>
    Private Sub OpenSelectedRow(sender As Object, e As DataGridViewCellMouseEventArgs)
        FormatGridRows(StatusGrid)
    End Sub

    Private Sub ExportReport(ByVal e As Object, ByVal g As System.EventArgs)

        ' varBericht holds the report's header values, keyed by looked-up names. The date is the
        ' current date as a short date string.
        Dim varBericht As New Hashtable
        Dim Hauptnode As TreeNode

        Try

            If ObjID = Nothing Then
                Dim result As MsgBoxResult = MsgBox(ResourceStrings.LookupString(382503), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
                If result = MsgBoxResult.No Then Exit Sub
                If Not SaveRecord() Then Exit Sub
            End If

            varBericht.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(256059))
            varBericht.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            Dim datum As String = Now.ToShortDateString
            varBericht.Add(ResourceStrings.LookupString(16319), datum)
            varBericht.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())

            Hauptnode = My.Forms.frmMain.NavigationTree.Nodes(0)
            Dim BerichtKopf As String = Hauptnode.Text
            Dim tbl As DataTable = Nothing
            ' tbl is always Nothing at this point, so a fresh table is always built.
            If tbl Is Nothing Then CreateReportTable(tbl)

            Dim Startup As String = Application.StartupPath & AppGlobals.PictureFolder
            Dim FunktFertig As String = ResourceStrings.LookupString(153299)
            Dim FunktAbwes As String = ResourceStrings.LookupString(153130)
            Dim FunktUrlaub As String = ResourceStrings.LookupString(153280)
            Dim FunktLoesch As String = ResourceStrings.LookupString(153148)
            Dim FunktMalad As String = ResourceStrings.LookupString(153510)
            Dim FunktNull As String = ResourceStrings.LookupString(154717)


            ' Copies each StatusGrid row into a report row. Date cells become short date strings,
            ' or an empty string when the cell holds DBNull.
            For Each dgvNeu As DataGridViewRow In StatusGrid.Rows
                Dim rowNeu As DataRow = tbl.NewRow
                rowNeu(ResourceStrings.LookupString(153521)) = dgvNeu.Cells(ResourceStrings.LookupString(13887)).Value

                If dgvNeu.Cells(ResourceStrings.LookupString(15960)).Value IsNot DBNull.Value Then
                    rowNeu(ResourceStrings.LookupString(154698)) = CDate(dgvNeu.Cells(ResourceStrings.LookupString(15960)).Value).ToShortDateString
                Else
                    rowNeu(ResourceStrings.LookupString(154698)) = ""
                End If

                If dgvNeu.Cells(ResourceStrings.LookupString(2214)).Value IsNot DBNull.Value Then
                    rowNeu(ResourceStrings.LookupString(81025)) = CDate(dgvNeu.Cells(ResourceStrings.LookupString(2214)).Value).ToShortDateString
                Else
                    rowNeu(ResourceStrings.LookupString(81025)) = ""
                End If

                rowNeu(ResourceStrings.LookupString(152260)) = dgvNeu.Cells(ResourceStrings.LookupString(152260)).Value
                rowNeu(ResourceStrings.LookupString(153521)) = dgvNeu.Cells(ResourceStrings.LookupString(13887)).Value
                rowNeu(ResourceStrings.LookupString(2192)) = dgvNeu.Cells(ResourceStrings.LookupString(2192)).Value
                rowNeu(ResourceStrings.LookupString(2688)) = dgvNeu.Cells(ResourceStrings.LookupString(2688)).Value

                ' The status value is cast to ReportSection to choose an image path under the
                ' startup folder. Any status other than these four cases leaves the icon column
                ' unset.
                Select Case CType(dgvNeu.Cells(ResourceStrings.LookupString(152219)).Value, DatabaseMaintenance.ReportSection)
                    Case DatabaseMaintenance.ReportSection.Krank
                        rowNeu(ResourceStrings.LookupString(102165)) = Startup & FunktMalad

                    Case DatabaseMaintenance.ReportSection.Abwesend
                        rowNeu(ResourceStrings.LookupString(102165)) = Startup & FunktAbwes

                    Case DatabaseMaintenance.ReportSection.Urlaub
                        rowNeu(ResourceStrings.LookupString(102165)) = Startup & FunktUrlaub

                    Case DatabaseMaintenance.ReportSection.Geloescht
                        rowNeu(ResourceStrings.LookupString(102165)) = Startup & FunktLoesch

                End Select
                tbl.Rows.Add(rowNeu)
            Next
            Dim sdibericht As New clsBerichteKreieren
            Dim dataBericht As New DataSet
            dataBericht.Tables.Add(tbl)
            ' The table is wrapped in a DataSet because SchreibeBericht takes a DataSet together
            ' with the header values.
            sdibericht.SchreibeBericht(dataBericht, ResourceStrings.LookupString(382559), varBericht, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)


        Catch err As Exception
            clsJvErr.jvErr(err, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the caller's variable with a new table of seven columns. All of them use the type
    ''' named by the same lookup. The column names must match the names that ExportReport writes.
    ''' </summary>
    Private Sub CreateReportTable(ByRef tblneu As DataTable)
        tblneu = New DataTable(ResourceStrings.LookupString(155041))

        Dim column As DataColumn

        column = tblneu.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))

        column = tblneu.Columns.Add(ResourceStrings.LookupString(154698), Type.GetType(ResourceStrings.LookupString(16149)))

        column = tblneu.Columns.Add(ResourceStrings.LookupString(81025), Type.GetType(ResourceStrings.LookupString(16149)))

        tblneu.Columns.Add(ResourceStrings.LookupString(152260), Type.GetType(ResourceStrings.LookupString(16149)))

        tblneu.Columns.Add(ResourceStrings.LookupString(153521), Type.GetType(ResourceStrings.LookupString(16149)))

        tblneu.Columns.Add(ResourceStrings.LookupString(2192), Type.GetType(ResourceStrings.LookupString(16149)))

        tblneu.Columns.Add(ResourceStrings.LookupString(2688), Type.GetType(ResourceStrings.LookupString(16149)))

    End Sub

    ''' <summary>
    ''' Shows a fixed information message when the picture box is clicked.
    ''' </summary>
    Private Sub ShowInfoMessage(ByVal e As Object, ByVal g As System.EventArgs) Handles PicBox1.Click
        Dim nachher As String = ResourceStrings.LookupString(382530)

        MsgBox(nachher, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

    End Sub
End Class
