' Event handlers and helpers for the AMS construction form: a button refresh, choosing and saving
' the template folder, CSV export of query results, in-place editing across the form's eleven
' grids, row deletion, and a nested class that runs a chain of checks before changing records and
' files. The grid handlers ignore sender and always act on the grid of the selected tab, looked up
' by name. One shared date picker (DateField) and one shared combo box (SelectionCombo) serve
' every grid. A click places one of them over the cell, and CellLeave writes its value back and
' hides it, so each edit needs that click, then leave, order.
Imports lorreVel

Partial Public Class AmsConstructionForm
    Inherits Wegweiser.frmParGrand

#Region "Startup-Init"

    ''' <summary>
    ''' The result of clsAms.checkAmsNr picks one of two pairs of caption and tooltip. The button is
    ''' made visible in both cases.
    ''' </summary>
    Private Sub UpdateAmsButton()
        Dim blVorh As Boolean = clsAms.checkAmsNr(clsAms.getAmsNr, True, False)
        If blVorh Then
            HoverButton.Text = ResourceStrings.LookupString(107269)
            HintProvider.SetToolTip(HoverButton, ResourceStrings.LookupString(107389))
        Else
            HoverButton.Text = ResourceStrings.LookupString(67443)
            HintProvider.SetToolTip(HoverButton, ResourceStrings.LookupString(107336))
        End If
        HoverButton.Visible = True
    End Sub

    ''' <summary>
    ''' Updates TemplatesPath and the saved user setting only after two confirmations.
    ''' ReportFolderPath is assigned earlier, just after the folder dialog, unless FixedDocPath is
    ''' set. If the user then cancels the second prompt, ReportFolderPath keeps the new folder while
    ''' TemplatesPath stays as it was.
    ''' </summary>
    Private Sub SelectTemplateFolder()
        Dim dlgFB As New System.Windows.Forms.FolderBrowserDialog
        Dim strAuswahl As String = ""
        Try
            Dim intMLUser As MsgBoxResult
            intMLUser = MsgBox(ResourceStrings.LookupString(106707) & DatabaseUpdater.TemplatesPath & ResourceStrings.LookupString(106538), MsgBoxStyle.YesNo, ResourceStrings.LookupString(115887))
            If intMLUser = MsgBoxResult.No Then Exit Sub
            With dlgFB
                .SelectedPath = DatabaseUpdater.TemplatesPath
                .Description = ResourceStrings.LookupString(106499)
                ' The fade calls wrap the modal dialog, so every path past ShowDialog runs
                ' BeginFadeOut before it can exit.
                FadeEffect.BeginFadeIn(Me, False)
                Dim dlgSt As DialogResult = .ShowDialog(Me)
                FadeEffect.BeginFadeOut(Me)
                If dlgSt = DialogResult.Cancel Then Exit Sub
                strAuswahl = .SelectedPath
                ' In VB, comparing a String to Nothing with = is also True for "", so an empty
                ' selection exits here. That makes the Length check below always pass.
                If strAuswahl = Nothing Then
                    Exit Sub
                End If
                If DatabaseUpdater.FixedDocPath = False Then DatabaseUpdater.ReportFolderPath = strAuswahl
            End With
            If strAuswahl.Length > 0 Then
                Dim intUser As MsgBoxResult
                intUser = MsgBox(ResourceStrings.LookupString(106576) & strAuswahl, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(115887))
                If intUser <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
                DatabaseUpdater.TemplatesPath = strAuswahl
                ' Saving the path to My.Settings makes the choice persist across sessions, not
                ' only in the DatabaseUpdater value.
                My.Settings.usrAmsVorlagen = strAuswahl
                My.Settings.Save()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

    Private Sub HandleEmptyEvent(sender As Object, e As EventArgs) Handles RefreshTimer.Tick

    End Sub

    ''' <summary>
    ''' Stopping the timer here means no further Tick reaches this form once it is closing.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RefreshTimer.Stop()
    End Sub

    ''' <summary>
    ''' A three-button choice form decides what is exported. iAuswahl 0 or 1 runs one of two
    ''' queries, and any other value, such as 2 from the third button, exports nothing. SaveAll runs
    ''' before the query so that pending edits are included in what is read.
    ''' </summary>
    Private Sub ExportSelectionToCsv(sender As System.Object, e As System.EventArgs) Handles btnCsvExport.Click
        Try
            Dim vfrm As New frmAuswahl
            With vfrm
                .strHelp = ResourceStrings.LookupString(106881)
                .Text = ResourceStrings.LookupString(106996)
                .lblAuswahl.Text = ResourceStrings.LookupString(106961)
                .btn1.Text = ResourceStrings.LookupString(106833)
                .btn2.Text = ResourceStrings.LookupString(106819)
                .btn3.Text = ResourceStrings.LookupString(546)
                .strTool1 = ResourceStrings.LookupString(108211)
                .strTool2 = ResourceStrings.LookupString(108280)
                .strTool3 = ResourceStrings.LookupString(8446)
                ' All three buttons get the same thumbnail of the vug resource, scaled to
                ' ThumbnailSize on both sides.
                .btn1.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, New System.IntPtr)
                .btn1.Image.Tag = ResourceStrings.LookupString(29917)
                .btn2.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, New System.IntPtr)
                .btn2.Image.Tag = ResourceStrings.LookupString(29917)
                .btn3.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, New System.IntPtr)
                .btn3.Image.Tag = ResourceStrings.LookupString(29917)
                vfrm.ShowDialog()
            End With
            ' Only values 0 and 1 reach the export. The Select Case below has no Else, so those
            ' are the only choices that load data.
            If vfrm.iAuswahl < 2 Then

                Dim vgLK As New DBDaten(AppGlobals.FDB)
                Call SaveAll()
                Select Case vfrm.iAuswahl
                    Case 0
                        vgLK.HoleDaten(ResourceStrings.LookupString(108045), True, False)
                    Case 1
                        vgLK.HoleDaten(ResourceStrings.LookupString(108100), True, False)
                End Select
                ' An empty result shows a message and ends the export before any file dialog
                ' opens.
                If vgLK.Tabelle.Rows.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(108532))
                    Exit Sub
                Else
                    Dim vzP As System.IO.StreamWriter = Nothing
                    Dim strZeile As String = ""

                    Try

                        ' DefaultExt is assigned twice, and only the second value takes effect.
                        ' The suggested file name starts with today's short date.
                        frmMain.SharedSaveFileDialog.DefaultExt = ResourceStrings.LookupString(50907)
                        frmMain.SharedSaveFileDialog.AddExtension = True
                        frmMain.SharedSaveFileDialog.DefaultExt = ResourceStrings.LookupString(50887)
                        frmMain.SharedSaveFileDialog.FileName = Date.Today.ToShortDateString & ResourceStrings.LookupString(108521)
                        frmMain.SharedSaveFileDialog.Filter = ResourceStrings.LookupString(50882)
                        frmMain.SharedSaveFileDialog.Title = ResourceStrings.LookupString(108509)
                        frmMain.SharedSaveFileDialog.InitialDirectory = DatabaseUpdater.BackupFolderPath
                        If frmMain.SharedSaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            Dim strFile As String
                            strFile = frmMain.SharedSaveFileDialog.FileName
                            ' Any existing file is deleted first. The writer below opens in append
                            ' mode, so without this the new rows would be added after the old
                            ' content instead of replacing it.
                            If AppGlobals.FileExists(strFile) Then Kill(strFile)
                            ' Zugriff auf den Outputstream
                            vzP = New System.IO.StreamWriter(strFile, True, System.Text.Encoding.Default)

                            Dim vz As DataRow
                            Dim strTitelZeile As String
                            strTitelZeile = ""
                            strTitelZeile = ResourceStrings.LookupString(108350)
                            ' The header text from resources loses its last character before it is
                            ' written, the same trimming used for each data row.
                            strTitelZeile = strTitelZeile.Substring(0, strTitelZeile.Length - 1)
                            vzP.WriteLine(strTitelZeile)
                            For Each vz In vgLK.Tabelle.Rows
                                strZeile = ""
                                Dim intSpalten As Integer = vz.ItemArray.Length
                                ' The loop starts at index 1, so the first column of every row is
                                ' left out of the CSV. For a row of 4 values, items 1, 2 and 3 are
                                ' written, each followed by the separator string.
                                For ix As Integer = 1 To intSpalten - 1
                                    strZeile = strZeile & vz.ItemArray(ix).ToString & ResourceStrings.LookupString(22790)
                                Next
                                ' Removes the last character, which is the trailing separator
                                ' added after the final value.
                                strZeile = strZeile.Substring(0, strZeile.Length - 1)
                                vzP.WriteLine(strZeile)
                            Next
                            MsgBox(ResourceStrings.LookupString(108405) & strFile, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    Catch ex As Exception
                        clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                    Finally
                        ' The Finally block closes the writer whether the loop finishes or throws,
                        ' so the file is not left open after an error.
                        If Not vzP Is Nothing Then
                            vzP.Close()
                        End If
                    End Try

                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Overlays DateField on the clicked cell of the active tab's grid. That grid is found by name:
    ''' the resource prefix plus the tab index, so tab 3 must hold a control named prefix &amp; "3".
    ''' An empty cell maps to Date.MinValue. The picker then gets the custom placeholder format and
    ''' always drops open. A filled cell is parsed with CDate and shown in short format.
    ''' </summary>
    Private Sub PositionDatePicker(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs, Optional bloeff As Boolean = False)
        Try
            Dim vgTab As DataGridView = CType(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & CStr(MainTabControl.SelectedIndex)), DataGridView)
            Dim vgR As Rectangle = vgTab.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
            With vgR
                DateField.Size = New Size(.Width, .Height)
                DateField.Location = New Point(.X, .Y)
                With DateField
                    Dim dattmp As Date
                    If vgTab.CurrentCell.Value.ToString = "" Then
                        dattmp = Date.MinValue
                    Else
                        dattmp = CDate(vgTab.CurrentCell.Value.ToString)
                    End If
                    If dattmp = Date.MinValue Then
                        .Datum.Format = DateTimePickerFormat.Custom
                        .Datum.CustomFormat = ResourceStrings.LookupString(29325)
                    Else
                        .Datum.Format = DateTimePickerFormat.Short
                        .Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        .Datum.Value = dattmp
                    End If
                    DateField.Visible = True
                    DateField.Select()
                    ' bloeff forces the drop-down for a filled cell as well. For an empty cell the
                    ' second check below opens it anyway.
                    If bloeff Then
                        DateField.Aufklappen()
                    End If
                    If dattmp = Date.MinValue Then
                        DateField.Aufklappen()
                    End If
                End With
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Overlays SelectionCombo on the clicked cell and fills it with the current cell text. It adds
    ''' names from a query, skipping values already listed. Items are never cleared here, so the
    ''' list grows across clicks and grids, without duplicates.
    ''' </summary>
    Private Sub PositionComboBox(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs, Optional bloeff As Boolean = False)
        Try
            Dim vgTab As DataGridView = CType(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & CStr(MainTabControl.SelectedIndex)), DataGridView)
            Dim vgR As Rectangle = vgTab.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)

            With vgR
                SelectionCombo.Size = New Size(.Width, .Height)
                SelectionCombo.Location = New Point(.X, .Y)
                SelectionCombo.DropDownStyle = ComboBoxStyle.DropDown
                SelectionCombo.Text = vgTab.CurrentCell.Value.ToString

                Dim vgMonteur As New DBDaten(AppGlobals.FDB)
                vgMonteur.HoleDaten(ResourceStrings.LookupString(108359), True, False)
                If vgMonteur.Tabelle.Rows.Count > 0 Then
                    For Each vz As DataRow In vgMonteur.Tabelle.Rows
                        If Not SelectionCombo.Items.Contains(vz.Item(ResourceStrings.LookupString(122562))) Then
                            SelectionCombo.Items.Add(vz.Item(ResourceStrings.LookupString(122562)).ToString)
                        End If
                    Next
                End If

                SelectionCombo.Visible = True
                SelectionCombo.Focus()
                ' An empty cell opens the list at once. Otherwise the caret is placed after the
                ' existing text so typing continues at the end.
                If vgTab.CurrentCell.Value.ToString = "" Then
                    SelectionCombo.DroppedDown = True
                Else
                    SelectionCombo.SelectionStart = SelectionCombo.Text.Length + 1
                End If
            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SuppressCellChanges()
        DocumentsCopied = True
    End Sub

    Sub HandleCellEventNoop(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles StepGrid1.CellEnter, StepGrid2.CellEnter, StepGrid3.CellEnter, StepGrid4.CellEnter, StepGrid5.CellEnter, FifthGrid.CellEnter, StepGrid7.CellEnter, MainGrid.CellEnter, SecondGrid.CellEnter, ThirdGrid.CellEnter, FourthGrid.CellEnter
    End Sub

    ''' <summary>
    ''' Rows with index 0 to Rows.Count - 2 get editors. With 5 rows, indexes 0 to 3 qualify and the
    ''' last row does not. Columns 4 and 5 use the date picker, and column 3 uses the combo box.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles StepGrid1.CellClick, StepGrid2.CellClick, StepGrid3.CellClick, StepGrid4.CellClick, StepGrid5.CellClick, FifthGrid.CellClick, StepGrid7.CellClick, MainGrid.CellClick, SecondGrid.CellClick, ThirdGrid.CellClick, FourthGrid.CellClick
        Try
            Dim vgTab As DataGridView = CType(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & CStr(MainTabControl.SelectedIndex)), DataGridView)
            Dim Rows As Boolean = False
            Rows = e.RowIndex < vgTab.Rows.Count - 1 And e.RowIndex > -1
            If Rows Then
                If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
                    PositionDatePicker(sender, e, False)
                End If
                If e.ColumnIndex = 3 Then
                    PositionComboBox(sender, e, False)
                End If
            End If

            ' On the last row, a click in any column past 2 moves the current cell back to column
            ' 2. Columns 3 to 5 of that row never get an overlay.
            If e.RowIndex = vgTab.Rows.Count - 1 Then
                If e.ColumnIndex > 2 Then
                    vgTab.CurrentCell = vgTab.Rows(e.RowIndex).Cells(2)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub SuppressDataChanges()
        DocumentsCopied = True
    End Sub

    ''' <summary>
    ''' Writes the overlay's value back when the cell is left, then hides the overlay. A
    ''' custom-format picker means "no date" and stores DBNull. A short-format picker stores the
    ''' date as a short date string. A cell that is already empty is not rewritten, so leaving an
    ''' empty cell empty changes nothing.
    ''' </summary>
    Private Sub CommitCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles StepGrid1.CellLeave, StepGrid2.CellLeave, StepGrid3.CellLeave, StepGrid4.CellLeave, StepGrid5.CellLeave, FifthGrid.CellLeave, StepGrid7.CellLeave, MainGrid.CellLeave, SecondGrid.CellLeave, ThirdGrid.CellLeave, FourthGrid.CellLeave
        Dim vgTab As DataGridView = CType(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & CStr(MainTabControl.SelectedIndex)), DataGridView)
        If vgTab Is Nothing Then Exit Sub
        Try
            Dim Rows As Boolean = False
            Rows = e.RowIndex < vgTab.Rows.Count - 1 And e.RowIndex > -1

            If Rows Then
                If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
                    If DateField.Visible Then
                        If DateField.Datum.Format = DateTimePickerFormat.Custom Then
                            If Not vgTab.CurrentCell.Value.ToString = "" Then
                                vgTab.CurrentCell.Value = DBNull.Value
                            End If
                        Else
                            vgTab.CurrentCell.Value = DateField.Datum.Value.Date.ToShortDateString
                        End If
                        DateField.Visible = False
                        vgTab.Refresh()
                    End If
                End If
                If e.ColumnIndex = 3 Then
                    If SelectionCombo.Visible Then
                        If SelectionCombo.Text = "" Then
                            If Not vgTab.CurrentCell.Value.ToString = "" Then
                                vgTab.CurrentCell.Value = DBNull.Value
                            End If
                        Else
                            If Not SelectionCombo.Text = "" Then
                                vgTab.CurrentCell.Value = SelectionCombo.Text
                            End If
                        End If
                        SelectionCombo.Visible = False
                    End If
                    ' Whatever is now shown in column 3, typed or chosen, joins the combo list if
                    ' it is not there yet. That way later rows offer it without a new query.
                    If Not vgTab.CurrentCell.EditedFormattedValue.ToString = "" Then
                        If Not SelectionCombo.Items.Contains(vgTab.CurrentCell.EditedFormattedValue.ToString) Then
                            SelectionCombo.Items.Add(vgTab.CurrentCell.EditedFormattedValue.ToString)
                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Delete handling depends on state. With the picker showing a date, the first press clears it
    ''' to the placeholder and DBNull without asking. With the picker on the placeholder, a press
    ''' asks for confirmation and then removes the row. Without an overlay, a filled cell is cleared
    ''' and an empty cell leads to the same confirmed row removal. In practice, pressing Delete
    ''' twice on a filled cell removes its row.
    ''' </summary>
    Private Sub HandleDeleteKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles StepGrid1.KeyDown, StepGrid2.KeyDown, StepGrid3.KeyDown, StepGrid4.KeyDown, StepGrid5.KeyDown, FifthGrid.KeyDown, StepGrid7.KeyDown, MainGrid.KeyDown, SecondGrid.KeyDown, ThirdGrid.KeyDown, FourthGrid.KeyDown
        Try
            If Not (e.KeyCode = Keys.Delete) Then Exit Sub

            Dim vgTab As DataGridView = CType(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & CStr(MainTabControl.SelectedIndex)), DataGridView)
            If vgTab Is Nothing Then Exit Sub

            If DateField.Visible Then
                If DateField.Datum.Format = DateTimePickerFormat.Custom Then
                    Dim hlack As MsgBoxResult = MsgBox(ResourceStrings.LookupString(107744), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15481))
                    If hlack <> MsgBoxResult.Ok Then
                        Exit Sub
                    Else
                        DateField.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                        ' The cell is cleared and both overlays hidden before the row is removed,
                        ' so neither overlay stays over a row that no longer exists.
                        vgTab.CurrentCell.Value = DBNull.Value
                        If Not SelectionCombo Is Nothing Then
                            SelectionCombo.Visible = False
                        End If
                        If Not DateField Is Nothing Then
                            DateField.Visible = False
                        End If
                        vgTab.Rows.Remove(vgTab.Rows(vgTab.CurrentCell.RowIndex))
                    End If
                Else
                    DateField.Datum.Format = DateTimePickerFormat.Custom
                    DateField.Datum.CustomFormat = ResourceStrings.LookupString(29325)
                    vgTab.CurrentCell.Value = DBNull.Value
                End If
            Else
                If vgTab.SelectedCells.Count = 0 Then Exit Sub
                ' The last row and an empty selection are skipped, matching the range the click
                ' handler uses for editing.
                If vgTab.SelectedCells(0).RowIndex >= vgTab.Rows.Count - 1 Then Exit Sub

                If vgTab.CurrentCell.Value.ToString = "" Then
                    Dim hlack As MsgBoxResult = MsgBox(ResourceStrings.LookupString(107744), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15481))
                    If hlack <> MsgBoxResult.Ok Then
                        Exit Sub
                    Else
                        vgTab.Rows.Remove(vgTab.Rows(vgTab.CurrentCell.RowIndex))
                        If Not SelectionCombo Is Nothing Then
                            SelectionCombo.Visible = False
                        End If
                        If Not DateField Is Nothing Then
                            DateField.Visible = False
                        End If
                    End If
                Else
                    vgTab.CurrentCell.Value = DBNull.Value
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub HandleRowHeaderClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles StepGrid1.RowHeaderMouseClick, StepGrid2.RowHeaderMouseClick, StepGrid3.RowHeaderMouseClick, StepGrid4.RowHeaderMouseClick, StepGrid5.RowHeaderMouseClick, FifthGrid.RowHeaderMouseClick, StepGrid7.RowHeaderMouseClick, MainGrid.RowHeaderMouseClick, SecondGrid.RowHeaderMouseClick, ThirdGrid.RowHeaderMouseClick, FourthGrid.RowHeaderMouseClick
        Dim vgTab As DataGridView = CType(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & CStr(MainTabControl.SelectedIndex)), DataGridView)
        If vgTab Is Nothing Then Exit Sub
        ' Row headers at index Rows.Count - 1 or above are ignored, so the last row cannot be
        ' removed this way.
        If Not (e.RowIndex < (vgTab.Rows.Count - 1)) Then Exit Sub

        vgTab.Rows(e.RowIndex).Selected = True
        ' Selecting the row and moving the current cell to column 2 shows the user which row the
        ' confirmation below refers to.
        vgTab.CurrentCell = vgTab.Rows(e.RowIndex).Cells(2)

        Dim intResult As MsgBoxResult
        intResult = MsgBox(ResourceStrings.LookupString(107744), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15481))
        If intResult = MsgBoxResult.Ok Then
            vgTab.Rows.Remove(vgTab.Rows(e.RowIndex))
        End If

    End Sub

    Partial Private Class FileRenamer
        ''' <summary>
        ''' Each gate must pass in this order: user confirmation, the template folder check, the
        ''' template files check and the writable check. If any gate fails, the result is False and
        ''' this method shows no message of its own. Once all gates pass, CopyRecordValues,
        ''' AssignCallerIds, ResetFlaggedRows and RenameRecordFiles run in sequence. Each runs only
        ''' if the one before returned True, and one summary message reports success or failure.
        ''' </summary>
        Shared Function RunChecks() As Boolean
            Dim blback As Boolean = False
            Try
                If Not ConfirmAction() Then Exit Function
                If CheckAmsFolder() Then
                    If CheckTemplateFiles() Then
                        If CheckFilesWritable() Then
                            blback = CopyRecordValues()
                            If blback Then blback = AssignCallerIds()
                            If blback Then blback = ResetFlaggedRows()
                            If blback Then blback = RenameRecordFiles()
                            If blback Then
                                MsgBox(ResourceStrings.LookupString(107728), MsgBoxStyle.Information, ResourceStrings.LookupString(107809))
                            Else
                                MsgBox(ResourceStrings.LookupString(107781), MsgBoxStyle.Information, ResourceStrings.LookupString(109204))
                                blback = False
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                blback = False
            End Try
            Return blback
        End Function

        ' ===============================================
        ' O.K. ======================================= 18.1.16
        ' ===============================================
        Private Shared Function CheckAmsFolder() As Boolean
            ' intFehler records the first failed condition and stops the later tests. 1 means the
            ' folder is missing, 2 means it has no files, and 3 means the count of files directly
            ' in it is not 89. For example, a folder holding 88 files gives code 3.
            Dim blback As Boolean = True
            Dim intFehler As Integer = 0
            Dim strFehler As String = ""
            Try
                Dim vdi As New System.IO.DirectoryInfo(DatabaseUpdater.TemplatesPath)
                If Not vdi.Exists Then
                    intFehler = 1
                End If
                If intFehler = 0 Then
                    If vdi.GetFiles.Count = 0 Then
                        intFehler = 2
                    End If
                End If
                If intFehler = 0 Then
                    ' 89 Vorlagen
                    If vdi.GetFiles.Count <> 89 Then
                        'Falsche Menge
                        intFehler = 3
                    End If
                End If
                Select Case intFehler
                    Case 1
                        strFehler = ResourceStrings.LookupString(109303)
                    Case 2
                        strFehler = ResourceStrings.LookupString(109292)
                    Case 3
                        strFehler = ResourceStrings.LookupString(109256)
                End Select
                ' The message is always built with the path appended, but it is only shown when
                ' intFehler is not 0.
                strFehler = strFehler & ResourceStrings.LookupString(109083) & DatabaseUpdater.TemplatesPath & ResourceStrings.LookupString(109458)
                If intFehler <> 0 Then
                    MsgBox(strFehler, MsgBoxStyle.Information, ResourceStrings.LookupString(109349))
                    blback = False
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                blback = False
            End Try
            Return blback
        End Function

        ' ===============================================
        ' O.K. ======================================= 18.1.16
        ' ===============================================
        Private Shared Function CheckTemplateFiles() As Boolean
            ' Each row's file path is built by joining two column values with no separator added.
            ' Only the first missing file prompts the user. Cancel returns False, while OK sets
            ' blfehler, so later missing files are passed over silently and the result stays True.
            ' With three missing files and OK on the first prompt, the check passes.
            Dim blback As Boolean = True
            Try
                Dim vgAD As New DBDaten(AppGlobals.FDB)
                vgAD.HoleDaten(ResourceStrings.LookupString(109329), True, False)
                If vgAD.Tabelle.Rows.Count > 0 Then
                    Dim dbfile As String = ""
                    Dim blfehler As Boolean = False
                    For Each vz As DataRow In vgAD.Tabelle.Rows
                        dbfile = vz.Item(ResourceStrings.LookupString(59683)).ToString & vz.Item(ResourceStrings.LookupString(80282)).ToString
                        Dim vdi As New System.IO.FileInfo(dbfile)
                        If Not vdi.Exists Then
                            If Not blfehler Then
                                Dim mlresult As MsgBoxResult = MsgBox(ResourceStrings.LookupString(109413) & vdi.ToString, MsgBoxStyle.OkCancel, ResourceStrings.LookupString(108788))
                                If mlresult = MsgBoxResult.Cancel Then
                                    blback = False
                                    Exit For
                                Else
                                    blfehler = True
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                blback = False
            End Try
            Return blback
        End Function

        ' ===============================================
        ' O.K. ======================================= 18.1.16
        ' ===============================================
        Private Shared Function CheckFilesWritable() As Boolean
            ' Uses the same query and path building as CheckTemplateFiles but tests only files
            ' that exist. The first read-only file shows a message, sets fehler to 1 and ends the
            ' loop. An exception sets fehler to 2, which shows a separate message after the Catch
            ' block. Only fehler 0 returns True.
            Dim blback As Boolean = True
            ' Keiner der abgeleiteten defekt. File darf readOnly sein 
            Dim fehler As Integer = 0
            Try
                Dim vgAD As New DBDaten(AppGlobals.FDB)
                Dim berecht As Boolean = vgAD.HoleDaten(ResourceStrings.LookupString(109329), True, False)
                If vgAD.Tabelle.Rows.Count > 0 Then
                    Dim dbfile As String = ""
                    For Each vz As DataRow In vgAD.Tabelle.Rows
                        dbfile = vz.Item(ResourceStrings.LookupString(59683)).ToString & vz.Item(ResourceStrings.LookupString(80282)).ToString
                        Dim vdi As New System.IO.FileInfo(dbfile)
                        If vdi.Exists Then
                            If vdi.Attributes.HasFlag(System.IO.FileAttributes.ReadOnly) Then
                                MsgBox(ResourceStrings.LookupString(108792))
                                fehler = 1
                                Exit For
                            End If

                        End If
                    Next
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                fehler = 2
            End Try
            Select Case fehler
                Case 0
                    blback = True
                Case 1
                    blback = False
                Case 2
                    MsgBox(ResourceStrings.LookupString(108736))
                    blback = False
            End Select
            Return blback
        End Function

    End Class
End Class
