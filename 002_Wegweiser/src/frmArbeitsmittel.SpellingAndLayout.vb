' Supports the form's record (keyed by ObjID) with a report export, spell-check context menus, a
' year check, a responsible-person picker, image document attachments and inspection links. Many
' handlers need a saved record: when ObjID is Nothing they ask the user and call SaveData before
' continuing, and SecondaryButtonGroup.HasChanged marks unsaved edits. The two spell-menu click
' handlers share the ContextMenuChanged and SpellCheckActive flags, so one menu click is handled
' by only one of them. Modal dialogs are opened between FadeEffect.BeginFadeIn and BeginFadeOut on
' this form.
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr

Partial Public Class frmArbeitsmittel
    Inherits Form

    ''' <summary>
    ''' Builds a report from the rows loaded for ObjID. It collects a fixed list of names, extends
    ''' the loaded table with four extra columns, and passes the one-table list to
    ''' clsBerichteKreieren.DesignMitTable. The added columns hold DBNull in every existing row,
    ''' because only the schema is extended.
    ''' </summary>
    Private Sub GenerateReport(sender As Object, e As EventArgs) Handles clearLeftButton.Click
        Dim ausgabeTabellen As New List(Of DataTable)
        Dim Tabellennamen As New List(Of String)
        Dim c1report As New clsBerichteKreieren

        Tabellennamen.Add(ResourceStrings.LookupString(15947))
        Tabellennamen.Add(ResourceStrings.LookupString(16309))
        Tabellennamen.Add(ResourceStrings.LookupString(16294))
        Tabellennamen.Add(ResourceStrings.LookupString(16319))
        Tabellennamen.Add(ResourceStrings.LookupString(154457))
        Tabellennamen.Add(ResourceStrings.LookupString(153779))
        Tabellennamen.Add(ResourceStrings.LookupString(15608))

        Dim Auswertung As New DBDaten(AppGlobals.FDB)
        'Tabelle kreieren
        Auswertung.HoleDaten(ResourceStrings.LookupString(151799) & ObjID.ToString, True, False)
        ListData.Tabelle.TableName = ResourceStrings.LookupString(153598)

        ' All four columns get the same type, resolved at runtime by Type.GetType from a type name
        ' held as a lookup string.
        Auswertung.Tabelle.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
        Auswertung.Tabelle.Columns.Add(ResourceStrings.LookupString(153755), Type.GetType(ResourceStrings.LookupString(16149)))
        Auswertung.Tabelle.Columns.Add(ResourceStrings.LookupString(157674), Type.GetType(ResourceStrings.LookupString(16149)))
        Auswertung.Tabelle.Columns.Add(ResourceStrings.LookupString(153743), Type.GetType(ResourceStrings.LookupString(16149)))

        ausgabeTabellen.Add(Auswertung.Tabelle)

        c1report.DesignMitTable(ausgabeTabellen, Tabellennamen, "", ResourceStrings.LookupString(29313))
    End Sub

    ''' <summary>
    ''' Shows the third input box as a mandatory field: colMndFld background while it is empty,
    ''' white once it has text. The title label is updated with the same text on every call.
    ''' </summary>
    Private Sub UpdateSearchFieldColor()
        If ThirdInputBox.Text = "" Then
            ThirdInputBox.BackColor = colMndFld
        Else
            ThirdInputBox.BackColor = Color.White
        End If
        TitleLabel.setText(ThirdInputBox.Text, 40)
    End Sub

    ''' <summary>
    ''' Background painting is delegated to sbBckCol, using the form's stored offsets and the
    ''' application view state.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, Me.BackgroundOffsetX, Me.BackgroundOffsetY, AppGlobals.ViewState, 0)
    End Sub

    ''' <summary>
    ''' Lays dropHintLabel over previewPictureBox at the same location, one pixel smaller each way;
    ''' a 200x150 box gives a 199x149 label. notesTextBox height scales with UiScale: at 1.5 it
    ''' becomes CInt(96) = 96.
    ''' </summary>
    Private Sub LayoutPreviewPanel(sender As Object, e As EventArgs)
        Dim frmstat As New Point()
        Dim frmsize As New Size()

        Me.ThirdInputBox.Focus()

        frmstat.X = previewPictureBox.Location.X
        frmstat.Y = previewPictureBox.Location.Y
        frmsize.Width = previewPictureBox.Width - 1
        frmsize.Height = previewPictureBox.Height - 1
        dropHintLabel.Location = frmstat
        dropHintLabel.Size = frmsize

        notesTextBox.Height = CInt(64 * DatabaseUpdater.UiScale)
    End Sub

    ''' <summary>
    ''' Adjusts each spell-check context menu before it shows: items whose Name matches either of
    ''' two lookup strings are removed, and every ToolStripMenuItem is wired to SpellMenuItemClick.
    ''' </summary>
    Private Sub FilterSpellMenuItems(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs)
        Dim itemstodisable As New List(Of ToolStripMenuItem)
        For Each item As Object In e.Menu.Items
            If item.GetType Is GetType(ToolStripMenuItem) Then
                Dim menuitem As ToolStripMenuItem = item
                If menuitem.Name = ResourceStrings.LookupString(15430) Or menuitem.Name = ResourceStrings.LookupString(15437) Then itemstodisable.Add(menuitem)
                ' Removing before adding keeps exactly one subscription when the same item object
                ' passes through here on later menu openings; RemoveHandler on a handler that is
                ' not attached does nothing.
                RemoveHandler menuitem.Click, AddressOf SpellMenuItemClick
                AddHandler menuitem.Click, AddressOf SpellMenuItemClick
            End If
        Next
        ' Items are removed in a second loop because changing e.Menu.Items inside the For Each
        ' above would invalidate its enumerator.
        For Each itemtoremove As ToolStripMenuItem In itemstodisable
            e.Menu.Items.Remove(itemtoremove)
        Next
    End Sub

    ''' <summary>
    ''' Applies the clicked item's text to ActiveTextBox through KontextmenüBehandlung unless
    ''' SpellContextMenuClicked already handled this click, which it signals by setting
    ''' SpellCheckActive. A True result sets ContextMenuChanged so that SpellContextMenuClicked
    ''' skips its own handling. SpellCheckActive is always reset, so it suppresses at most one call.
    ''' </summary>
    Private Sub SpellMenuItemClick(sender As Object, e As EventArgs)
        Dim menuitem As ToolStripMenuItem = sender
        If Not Me.SpellCheckActive Then
            If KontextmenüBehandlung(Me.ActiveTextBox, menuitem.Text) Then ContextMenuChanged = True
        End If
        Me.SpellCheckActive = False
    End Sub

    ''' <summary>
    ''' Counterpart to SpellMenuItemClick: unless that handler already applied the click, it locates
    ''' the menu's source control by name anywhere in the form's control tree, applies the item
    ''' text, and sets SpellCheckActive. ContextMenuChanged is cleared in every case, so it affects
    ''' only one click.
    ''' </summary>
    Private Sub SpellContextMenuClicked(sender As Object, e As ToolStripItemClickedEventArgs)
        If Not ContextMenuChanged Then
            Dim controlName As String = CType(sender, ContextMenuStrip).SourceControl.Name
            Dim foundControls() As Control = Me.Controls.Find(controlName, True)
            ' The first control found with that name is taken as the target and converted to
            ' TextBox, so the menu's source is expected to be a TextBox.
            Dim targetControl As TextBox = foundControls(0)
            KontextmenüBehandlung(targetControl, e.ClickedItem.Text)
            SpellCheckActive = True
        End If
        ContextMenuChanged = False
    End Sub

    ''' <summary>
    ''' Runs DatabaseUpdater.ValidateField on the notes box as the form closes. The close is not
    ''' cancelled here.
    ''' </summary>
    Private Sub CleanupOnClosing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        DatabaseUpdater.ValidateField(notesTextBox)
    End Sub

    ''' <summary>
    ''' ActiveTextBox is the box that SpellMenuItemClick edits. It refers to notesTextBox while that
    ''' box has focus.
    ''' </summary>
    Private Sub SetActiveTextBoxOnEnter(sender As Object, e As EventArgs)
        ActiveTextBox = notesTextBox
    End Sub

    ''' <summary>
    ''' Cleared on leave, so a later menu click passes Nothing to KontextmenüBehandlung.
    ''' </summary>
    Private Sub ClearActiveTextBoxOnLeave(sender As Object, e As EventArgs)
        ActiveTextBox = Nothing
    End Sub

    Private Sub HandleNoOp(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Checks the year entry on leave. Blank text is accepted. Text that does not parse as an
    ''' integer, or a value above Now.Year, shows a message and puts focus back in the box. The text
    ''' is kept as entered, and only an upper bound is checked, so 0 or negative values pass.
    ''' </summary>
    Private Sub ValidateYearInput(sender As Object, e As EventArgs) Handles SecondInputBox.Leave
        'Eingabe Baujahr prüfen
        Try
            If SecondInputBox.Text.Trim.Length = 0 Then
                Exit Sub
            End If

            Dim Zahl As Integer
            Dim konvertiert As Boolean

            ' TryParse does not throw on bad text; it returns False and sets Zahl to 0, so the
            ' failure is handled by the first branch.
            konvertiert = Int32.TryParse(SecondInputBox.Text, Zahl)

            If konvertiert = False Then
                MsgBox(ResourceStrings.LookupString(154097), vbInformation, ResourceStrings.LookupString(29299))
                SecondInputBox.Focus()
                Exit Sub
            ElseIf Zahl > Now.Year Then
                MsgBox(ResourceStrings.LookupString(154049), vbInformation, ResourceStrings.LookupString(29299))
                SecondInputBox.Focus()
                Exit Sub
            Else
                Exit Sub
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Sets the responsible employee. A new record is saved first after confirmation. The employee
    ''' key chosen in the selection dialog is used to load that employee's row, one of its columns
    ''' is copied into MainData's first row, a display name is built for readOnlyTextBox, and the
    ''' key is stored in VerantPersID.
    ''' </summary>
    Private Sub AssignEmployeeResponsible(sender As Object, e As EventArgs)
        Try
            If ObjID = Nothing Then
                If MsgBox(ResourceStrings.LookupString(153955), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757)) = MsgBoxResult.No Then Exit Sub
                If Not SaveData() Then Exit Sub
            End If

            FadeEffect.BeginFadeIn(Me, False)
            Dim DBMitarbeiter As New DBDaten(AppGlobals.FDB)
            ' The dialog returns the chosen key as text, or Nothing on cancel. The key is appended
            ' to the query below and later converted with CInt.
            Dim strAPrName As String = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Mitarbeiter, False, 0, False, False, False, Nothing, "", "", Nothing, "")

            ' Exit Sub inside Try still runs Finally, so the fade started above is always ended.
            If strAPrName = Nothing Then Exit Sub

            DBMitarbeiter.HoleDaten(ResourceStrings.LookupString(3691) & strAPrName, True, False)
            If DBMitarbeiter.AnzahlZeilen > 0 Then
                MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14053)) = DBMitarbeiter.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14053))

                'Verantwortliche Person eintragen
                If DBMitarbeiter.Tabelle.Rows(0).Item(ResourceStrings.LookupString(12576)) Is DBNull.Value Then
                    readOnlyTextBox.Text = ""
                Else
                    readOnlyTextBox.Text = DBMitarbeiter.Tabelle.Rows(0).Item(ResourceStrings.LookupString(12576)).ToString
                End If

                ' When the second name column is not null it is placed in front, joined by a
                ' lookup separator. For example, columns "B" (first) and "A" (second) give "A" &
                ' separator & "B". If the first column is null, the result ends with the
                ' separator.
                If Not DBMitarbeiter.Tabelle.Rows(0).Item(ResourceStrings.LookupString(12600)) Is DBNull.Value Then
                    readOnlyTextBox.Text = DBMitarbeiter.Tabelle.Rows(0).Item(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & readOnlyTextBox.Text
                End If
                VerantPersID = CInt(strAPrName)
            End If

            ' Set after any completed selection, even if the lookup returned no employee row.
            SecondaryButtonGroup.HasChanged = True

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the responsible person. HasChanged is raised only if the box held text, so clearing
    ''' an already empty field does not flag the record as changed.
    ''' </summary>
    Private Sub ClearResponsiblePerson(sender As Object, e As EventArgs)
        VerantPersID = Nothing
        If Not readOnlyTextBox.Text = Nothing Then
            SecondaryButtonGroup.HasChanged = True
        End If
        readOnlyTextBox.Text = ""
    End Sub

    ''' <summary>
    ''' After a header click re-sorts MainGrid, every row's status icon and tooltip are reassigned.
    ''' A row whose status cell equals a lookup string gets vxt. Otherwise the date cell decides:
    ''' null gives vxu, a date after Today gives vxs, and Today or earlier gives vxx (a date equal
    ''' to Today is not &gt; Today). The clicked column and its glyph direction are then kept in
    ''' SortColumn and SortDirection.
    ''' </summary>
    Private Sub UpdateRowIconsAndSort(sender As Object, e As DataGridViewCellMouseEventArgs) Handles MainGrid.ColumnHeaderMouseClick
        Dim row As DataGridViewRow
        For Each row In MainGrid.Rows
            If row.Cells(ResourceStrings.LookupString(79443)).Value.ToString = ResourceStrings.LookupString(23764) Then
                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(152413)
            Else
                If Not row.Cells(ResourceStrings.LookupString(77992)).Value Is DBNull.Value Then
                    If CDate(row.Cells(ResourceStrings.LookupString(77992)).Value) > Today Then
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(153946)
                    Else
                        row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                        row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151715)
                    End If
                Else
                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(151708)
                End If
            End If
        Next
        'angeklickte Spalte merken
        SortColumn = MainGrid.Columns(e.ColumnIndex).Name
        SortDirection = MainGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
    End Sub

    ''' <summary>
    ''' Opens the first stored document for ObjID in frmDokumente with ObjAction 2, passing its id
    ''' and external number. The file path is built from the stored folder or the custom data path,
    ''' and the image is previewed when the file exists.
    ''' </summary>
    Private Sub OpenDocumentDialog(sender As Object, e As EventArgs)
        Dim i As Integer
        Dim extNr As Integer
        Dim xForm As New frmDokumente
        Try
            Dim anfrVektor As String = ResourceStrings.LookupString(153376) & ObjID & ResourceStrings.LookupString(22790)
            DocumentData2.HoleDaten(anfrVektor, True, False)
            ' With no matching row, i and extNr stay 0.
            If DocumentData2.AnzahlZeilen > 0 Then
                'Nummer finden
                i = CInt(DocumentData2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(52189)))
                extNr = CInt(DocumentData2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(114733)))
            End If

            With xForm
                .ObjAction = 2
                .PrmSt = DokumentPrmSt
                .Orgrecht = OrgRecht
                .Tabelle = ResourceStrings.LookupString(80345)
                .ObjID = i.ToString
                .ExtNr = extNr
                .DokTyp = ResourceStrings.LookupString(102165)
                .docTypeLabel.Visible = False
                .docTypeComboBox.Visible = False
                .captionLabel.Text = ResourceStrings.LookupString(155323)
                .Text = ResourceStrings.LookupString(155309)

                Dim tmppath As String = ""
                ' With a custom data path, the folder is ResolvedPath plus a fixed subfolder.
                ' Otherwise it is the folder stored in the row. The separator is appended only
                ' when missing, so a folder that already ends with it does not get a second one.
                If DatabaseUpdater.UseCustomDataPath Then
                    tmppath = DatabaseUpdater.ResolvedPath
                    If Not tmppath.EndsWith(ResourceStrings.LookupString(22235)) Then tmppath &= ResourceStrings.LookupString(22235)
                    tmppath &= ResourceStrings.LookupString(159363)
                Else
                    tmppath = DocumentData2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString
                    If Not tmppath.EndsWith(ResourceStrings.LookupString(22235)) Then tmppath &= ResourceStrings.LookupString(22235)
                End If

                tmppath = tmppath & DocumentData2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString

                'Bild der ausgewählten Dokumentdatei laden
                If AppGlobals.FileExists(tmppath) Then
                    ' The file is read through a stream that is closed right after a copy of
                    ' the Bitmap is built.
                    Using fs As New IO.FileStream(tmppath, IO.FileMode.Open)
                        ' A Bitmap built straight from a stream needs that stream for its whole
                        ' lifetime. Copying into a second Bitmap lets the file be released while
                        ' the dialog is open.
                        Using bmp As New Bitmap(fs)
                            .previewPanel.BackgroundImage = New Bitmap(bmp)
                        End Using
                    End Using
                    ' Loading another image is disabled once a preview exists. When the file is
                    ' missing, the label shows a lookup text followed by the full path that was
                    ' tried.
                    .loadImageButton.Enabled = False

                    .previewPanel.Visible = True
                    .fileMissingLabel.Visible = False
                Else
                    .fileMissingLabel.Text = ResourceStrings.LookupString(159374) & tmppath
                    .fileMissingLabel.Visible = True
                End If

                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' removeButton.Tag selects the mode: delete the current document, or pick a new file to
    ''' attach. Both modes first offer to save pending changes; Cancel or a failed save stops the
    ''' action, and a successful save sets ObjAction to 2.
    ''' </summary>
    Private Sub HandleDocumentAction(sender As Object, e As EventArgs)
        If removeButton.Tag.ToString = ResourceStrings.LookupString(159646) Then
            If SecondaryButtonGroup.HasChanged Then
                If MsgBox(ResourceStrings.LookupString(153955), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15784)) = MsgBoxResult.Ok Then
                    If SaveData() Then
                        ObjAction = 2
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            If MsgBox(ResourceStrings.LookupString(155290), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(40979)) = MsgBoxResult.Ok Then
                ' Delete only marks the row; Speichern writes the deletion. The preview is then
                ' cleared and the list reloaded.
                DocumentData2.Tabelle.Rows(0).Delete()
                DocumentData2.Speichern("", Nothing)
                previewPictureBox.Image = Nothing
                RefreshDocuments()
            End If
        Else
            ' Attaching also forces a save of a new record, because ShowDocumentForm uses
            ' CInt(ObjID) as the document's external number.
            If ObjID = Nothing Or SecondaryButtonGroup.HasChanged Then
                If MsgBox(ResourceStrings.LookupString(153955), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15784)) = MsgBoxResult.Ok Then
                    If SaveData() Then
                        ObjAction = 2
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            Dim dlg As New OpenFileDialog
            Dim filename As String
            With dlg
                .InitialDirectory = DatabaseUpdater.ReportFolderPath
                .Filter = ResourceStrings.LookupString(155363)
                .Title = ResourceStrings.LookupString(155243)
                .Multiselect = False

                ' Comparing a String with Nothing in VB treats Nothing as empty, so a cancelled
                ' dialog leaves an empty FileName and exits at the check below.
                .FileName = Nothing
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog(Me)
                FadeEffect.BeginFadeOut(Me)
                filename = .FileName
                If filename = Nothing Then
                    Exit Sub
                End If
                ' The picked file's folder becomes the next starting folder unless FixedDocPath is
                ' set.
                If Not DatabaseUpdater.FixedDocPath Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(filename)
            End With

            If filename.Length > 0 Then
                ShowDocumentForm(ResourceStrings.LookupString(3309), filename, False)
                UpdateForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens frmDokumente in new-document mode (ObjAction 1), prefilled with ObjID as the external
    ''' number, a default title, and the file's folder and name, and previews the image if it can be
    ''' read. frmDkmntDtChgd is set so the dialog starts with its data marked as changed, and
    ''' bOpndByDD is set only for dropped files.
    ''' </summary>
    Private Sub ShowDocumentForm(tableName As String, filePath As String, Optional openedByDragDrop As Boolean = False)
        Dim xForm As New frmDokumente
        With xForm
            .ObjAction = 1
            .Tabelle = ResourceStrings.LookupString(80345)
            .DokTyp = ResourceStrings.LookupString(102165)
            .ExtNr = CInt(ObjID)
            .Text = ResourceStrings.LookupString(155309)
            .docTypeLabel.Text = ResourceStrings.LookupString(102165)

            .BildVerwaltung = True
            .titleTextBox.Text = ResourceStrings.LookupString(155227)
            .commentTextBox.Text = ""

            .folderTextBox.Text = AppGlobals.DropLastSegment(filePath)
            ' The file name is rebuilt by joining DropLastSubSegment and GetLastSubSegment of the
            ' path with a lookup string.
            .fileNameTextBox.Text = AppGlobals.DropLastSubSegment(filePath) & ResourceStrings.LookupString(22237) & AppGlobals.GetLastSubSegment(filePath)

            .docTypeLabel.Visible = False
            .docTypeComboBox.Visible = False

            Dim tmppath As String = ""
            If Not AppGlobals.FileExists(tmppath) Then
                ' The preview path is rebuilt from the folder and the last segment of filePath,
                ' joined by the separator string.
                tmppath = AppGlobals.DropLastSegment(filePath) & ResourceStrings.LookupString(22235)
                tmppath &= AppGlobals.GetLastSegment(filePath)
            End If

            If AppGlobals.FileExists(tmppath) Then
                Try
                    Using fs As New IO.FileStream(tmppath, IO.FileMode.Open)
                        Using bmp As New Bitmap(fs)
                            .previewPanel.BackgroundImage = New Bitmap(bmp)
                        End Using
                    End Using
                Catch ex As Exception
                    ' If the image cannot be read, the error is reported and the document form is
                    ' not shown.
                    jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                    Exit Sub
                End Try
                .loadImageButton.Enabled = False

                .previewPanel.Visible = True
                .fileMissingLabel.Visible = False
            Else
                .fileMissingLabel.Text = ResourceStrings.LookupString(159374) & tmppath
                .fileMissingLabel.Visible = True
            End If

            .captionLabel.Text = ResourceStrings.LookupString(155323)

            .frmDkmntDtChgd = True
            If openedByDragDrop Then .bOpndByDD = True

            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    ''' <summary>
    ''' On drag enter, an unsaved record is saved first after confirmation, because the document
    ''' needs ObjID. Only file-drop data gets an effect; other data leaves Effect unchanged.
    ''' </summary>
    Private Sub HandleDragEnter(sender As Object, e As DragEventArgs)
        If ObjID = Nothing Then
            'Datensatz ist noch nicht gespeichert
            If MsgBox(ResourceStrings.LookupString(155203), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757)) = MsgBoxResult.No Then
                Exit Sub
            End If
            If Not SaveData() Then
                Exit Sub
            End If
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            Exit Sub
        End If
    End Sub

    Private Sub HandleFileDrop(sender As Object, e As DragEventArgs)
        ' Drops are refused while the hint label contains a given lookup text; Effect is set to
        ' None and a message explains why.
        If dropHintLabel.Text.Contains(ResourceStrings.LookupString(155616)) Then
            MsgBox(ResourceStrings.LookupString(155601), MsgBoxStyle.Information, ResourceStrings.LookupString(155431))
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        Dim Files() As String
        Files = e.Data.GetData(DataFormats.FileDrop)
        If Files.Length > 0 Then
            ' Only the first dropped file is used. Its last four characters are compared with four
            ' accepted lookup strings; for a name ending "x.abc", the text compared is ".abc".
            Select Case Files(0).Substring(Files(0).Length - 4, 4)
                Case ResourceStrings.LookupString(155411), ResourceStrings.LookupString(155422), ResourceStrings.LookupString(155417), ResourceStrings.LookupString(155396)
                    ShowDocumentForm(ResourceStrings.LookupString(3309), Files(0), True)
                    RefreshDocuments()

                Case Else
                    'falsches Dateiformat
                    MsgBox(ResourceStrings.LookupString(155407))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Links inspections to this record. It requires a saved record and edit permission. IDs
    ''' already shown in lowerGrid are passed to the selection dialog, the returned IDs are split,
    ''' one link row is added per ID, and the rows are saved. The inspection form for the last ID is
    ''' then shown, the lists are reloaded, and the matching row is selected.
    ''' </summary>
    Private Sub AssignInspections(sender As Object, e As EventArgs)
        Dim pruefID As Integer
        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(154294), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757)) = MsgBoxResult.No Then Exit Sub
            If Not SaveData() Then Exit Sub
        End If

        If Not IsEditAllowed() Then Exit Sub

        Try
            Dim vorhandeneIDs As New List(Of Integer)
            Dim strAuswahl As String
            Dim AuswahlIDs() As String
            Dim DBZuordnung As DBDaten

            For i As Integer = 0 To lowerGrid.Rows.Count - 1
                vorhandeneIDs.Add(CInt(lowerGrid.Rows(i).Cells(ResourceStrings.LookupString(1123)).Value.ToString))
            Next

            ' Exits before this point start no fade. After it, every exit, including Exit Sub on
            ' cancel, reaches Finally and ends the fade.
            FadeEffect.BeginFadeIn(Me, False)
            strAuswahl = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Arbeitsmittelpruefung, False, Integer.Parse(ObjID), False, True, False, vorhandeneIDs, "", "", Nothing, "")
            If strAuswahl = Nothing Then Exit Sub

            AuswahlIDs = Split(strAuswahl, ResourceStrings.LookupString(58150))
            DBZuordnung = New DBDaten(AppGlobals.FDB)
            DBZuordnung.HoleDaten(ResourceStrings.LookupString(4055), False, False)

            For i As Integer = 0 To AuswahlIDs.Count - 1
                Dim neueZeile As DataRow = DBZuordnung.Tabelle.NewRow
                neueZeile(ResourceStrings.LookupString(1107)) = ObjID
                neueZeile(ResourceStrings.LookupString(1123)) = AuswahlIDs(i)
                ' pruefID ends up holding the last selected ID. A selection split into "4" and "9"
                ' adds rows for 4 and 9, then opens the form for 9 only.
                pruefID = CInt(AuswahlIDs(i))
                DBZuordnung.Tabelle.Rows.Add(neueZeile)
            Next
            DBZuordnung.Speichern("", Nothing)

            ShowInspectionForm(pruefID)
            LoadToolList()
            RefreshInspections()

            For i As Integer = 0 To lowerGrid.Rows.Count - 1
                lowerGrid.Rows(i).Selected = False
            Next
            For i As Integer = 0 To lowerGrid.Rows.Count - 1
                ' A row is selected when its ID text equals the whole returned selection string,
                ' which matches when a single ID was chosen.
                If lowerGrid.Rows(i).Cells(ResourceStrings.LookupString(1123)).Value.ToString = strAuswahl Then lowerGrid.Rows(i).Selected = True
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the link row for ObjID and pruefID and opens frmArbPruefZwng on that row's ID with
    ''' the current AccessLevel. The tool list is reloaded only when that form returns OK. Nothing
    ''' opens if no row is found.
    ''' </summary>
    Private Sub ShowInspectionForm(pruefID As Integer)
        Dim DBPruefung As New DBDaten(AppGlobals.FDB)
        DBPruefung.HoleDaten(ResourceStrings.LookupString(155468) & ObjID & ResourceStrings.LookupString(2258) & CStr(pruefID) & ResourceStrings.LookupString(154779), True, False)

        If DBPruefung.Tabelle.Rows.Count > 0 Then
            Dim xForm As New frmArbPruefZwng
            xForm.bVonTermine = False
            xForm.ID = CInt(DBPruefung.Tabelle.Rows(0).Item(ResourceStrings.LookupString(227)))
            xForm.PrmSt = AccessLevel
            FadeEffect.BeginFadeIn(Me, False)
            If xForm.ShowDialog() = DialogResult.OK Then LoadToolList()
            FadeEffect.BeginFadeOut(Me)
        End If
    End Sub

    ''' <summary>
    ''' RefreshData runs only when IsEditAllowed returns True.
    ''' </summary>
    Private Sub RefreshIfAllowed(sender As Object, e As EventArgs)
        If Not IsEditAllowed() Then Exit Sub
        RefreshData()
    End Sub

End Class
