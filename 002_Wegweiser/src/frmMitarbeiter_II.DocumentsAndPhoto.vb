' Backs the photo and document features of the employee form, along with several grid, text box
' and drag handlers. LoadPhoto queries the photo row for ObjID into the shared _auxRecord, shows
' the image or a notice in PhotoInfoLabel, and calls SetButtonStates. SetButtonStates stores a
' mode in PhotoButton.Tag. ChoosePhotoClick reads that Tag and either deletes row 0 of _auxRecord
' or lets the user pick a file, which ShowDocument hands to frmDokumente. Most entry points first
' force an unsaved record through SaveEntry so that ObjID can be converted with CInt. Each modal
' dialog is wrapped between FadeEffect.BeginFadeIn and BeginFadeOut.
Imports lorreVel

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens frmDokumente in ObjAction 1 for the image at fileName, tied to this record through
    ''' ExtNr. It pre-fills the title, folder and file-name boxes, loads the file into the preview
    ''' panel and sets the changed and opened-by-drag flags before showing the dialog. Any
    ''' exception, such as a missing file or a non-numeric ObjID, goes to clsJvErr.jvErr and no
    ''' dialog is shown.
    ''' </summary>
    Private Sub ShowDocument(ByVal tabelle As String, ByVal fileName As String, Optional ByVal toBeSaved As Boolean = False)
        Dim DokForm As New frmDokumente
        Try
            With DokForm
                .ObjAction = 1
                .PrmSt = _docRight
                .Orgrecht = OrgRecht
                .Tabelle = tabelle

                .DokTyp = ResourceStrings.LookupString(102165)

                ' Drag + Drop über den Picture Control
                ' Dabei kommt der Wert der ID der aufrufenden Maske als Ganzzahl
                .ExtNr = CInt(ObjID)
                .Text = ResourceStrings.LookupString(155309)

                ' Hier geht es rein um die Verwaltung des Bildes, nicht um die Anzeige in der Tabelle
                .BildVerwaltung = True

                .titleTextBox.Text = ResourceStrings.LookupString(333685)
                ' The folder box gets fileName minus its last segment plus a looked-up suffix. The
                ' name box is built from the AppGlobals sub-segment helpers, with a looked-up
                ' string between the two parts.
                .FolderTextBox.Text = AppGlobals.DropLastSegment(fileName) & ResourceStrings.LookupString(22235)
                .FileNameTextBox.Text = AppGlobals.DropLastSubSegment(fileName) & ResourceStrings.LookupString(22237) & AppGlobals.GetLastSubSegment(fileName)
                .loadImageButton.Visible = False
                .OpenButton.Visible = False
                Dim fPath As String = ""
                If Not AppGlobals.FileExists(fPath) Then
                    fPath = AppGlobals.DropLastSegment(fileName) & ResourceStrings.LookupString(22235)
                    .FolderTextBox.Text = fPath
                    fPath += AppGlobals.DropLastSubSegment(fileName) & ResourceStrings.LookupString(22237) & AppGlobals.GetLastSubSegment(fileName)
                End If
                ' FileMode.Open throws when the file cannot be opened, which skips the rest of the
                ' With block and ends in the Catch.
                Dim extFileStream As New IO.FileStream(fPath, IO.FileMode.Open)
                ' The Bitmap is built while the stream is open, and the stream is closed on the
                ' next line.
                .previewPanel.BackgroundImage = New System.Drawing.Bitmap(extFileStream)
                extFileStream.Close()

                .previewPanel.Visible = True
                .fileMissingLabel.Visible = False
                .captionLabel.Text = ResourceStrings.LookupString(155323)
                .frmDkmntDtChgd = True
                .bOpndByDD = True
            End With
            ' The fade-in runs before the modal dialog and the fade-out after ShowDialog returns,
            ' because ShowDialog blocks until the user closes the form.
            FadeEffect.BeginFadeIn(Me, False)
            DokForm.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        Catch err As Exception
            clsJvErr.jvErr(err, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the document row linked to this record and opens frmDokumente in ObjAction 2 for
    ''' that document id. When the query returns no rows, dokId stays 0, so the dialog receives
    ''' ObjID "0".
    ''' </summary>
    Private Sub CreateDocument(ByVal tabelle As String)
        Dim dokId As Integer
        Dim DokForm As New frmDokumente

        Try
            Dim dokExtId As Integer
            Dim Sql As String = ResourceStrings.LookupString(333693) & CInt(ObjID) & ResourceStrings.LookupString(332979)
            ' HoleDaten replaces the contents of the shared _auxRecord.Tabelle. Later code that
            ' reads row 0 of that table, such as the delete branch of ChoosePhotoClick, sees the
            ' result of whichever query ran last.
            _auxRecord.HoleDaten(Sql, True, False)
            If _auxRecord.AnzahlZeilen > 0 Then
                dokId = CInt(_auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(52189)))
                dokExtId = CInt(_auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)))
            End If

            With DokForm
                .ObjAction = 2
                .PrmSt = _docRight
                .Orgrecht = OrgRecht
                .Tabelle = tabelle
                .ObjID = dokId.ToString
                .ExtNr = CInt(ObjID)

                .DokTyp = ResourceStrings.LookupString(102165)

                ' Hier geht es rein um die Verwaltung des Bildes, nicht um die Anzeige in der Tabelle
                .BildVerwaltung = True

                Dim dpath As String = ""
                If _auxRecord.AnzahlZeilen > 0 Then
                    If DatabaseUpdater.UseCustomDataPath Then
                        dpath = DatabaseUpdater.ResolvedPath
                        If Not dpath.EndsWith(ResourceStrings.LookupString(22235)) Then dpath = dpath & ResourceStrings.LookupString(22235)
                        dpath = dpath & ResourceStrings.LookupString(159363)
                    Else
                        dpath = _auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString
                        If Not dpath.EndsWith(ResourceStrings.LookupString(22235)) Then dpath = dpath & ResourceStrings.LookupString(22235)
                    End If

                    dpath = dpath & _auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(59691)).ToString
                End If
            End With
            FadeEffect.BeginFadeIn(Me, False)
            DokForm.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        Catch err As Exception
            clsJvErr.jvErr(err, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same looked-up table name that the ShowDocument calls in this form pass.
    ''' </summary>
    Private Sub AddDocumentClick(ByVal sender As Object, ByVal e As System.EventArgs)
        CreateDocument(ResourceStrings.LookupString(80338))
    End Sub

    ''' <summary>
    ''' Clears the current picture, then reloads the photo for ObjID. With a row, the buttons switch
    ''' to existing-photo mode and the file is shown if it exists; otherwise PhotoInfoLabel shows
    ''' the expected path. With no row or no ObjID, the buttons switch to upload mode and a hint is
    ''' shown.
    ''' </summary>
    Private Sub LoadPhoto()
        Try
            ' The old image is disposed before it is dropped, so the bitmap's resources are
            ' released at once rather than at garbage collection.
            If Not PhotoBox.BackgroundImage Is Nothing Then
                Dim odspic As System.Drawing.Image
                odspic = PhotoBox.BackgroundImage
                odspic.Dispose()
                PhotoBox.BackgroundImage = Nothing
            End If
            If ObjID <> Nothing Then
                Dim fpath As String = ""
                Dim photoData As New lorreVel.DBDaten(AppGlobals.FDB)
                Dim Sql As String = ResourceStrings.LookupString(333026) & CInt(ObjID) & ResourceStrings.LookupString(332856)
                _auxRecord.HoleDaten(Sql, True, False)
                ' The Nothing test covers a query that left no table. In that case, and when the
                ' table has zero rows, the Else branch below applies.
                If Not _auxRecord.Tabelle Is Nothing AndAlso _auxRecord.Tabelle.Rows.Count <> 0 Then
                    SetButtonStates(True)
                    ' When the stored path column is empty, the buttons are already in
                    ' existing-photo mode, but PhotoBox stays empty and PhotoInfoLabel keeps its
                    ' previous state.
                    If _auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString <> "" Then
                        fpath = ""
                        ' A custom data path replaces the stored folder. In that case the
                        ' looked-up subfolder string is appended after making sure the path ends
                        ' with the separator string.
                        If DatabaseUpdater.UseCustomDataPath Then
                            fpath = DatabaseUpdater.ResolvedPath
                            ' The suffix is added only when missing, so a path that already ends
                            ' with it is not doubled.
                            If Not fpath.EndsWith(ResourceStrings.LookupString(22235)) Then fpath += ResourceStrings.LookupString(22235)
                            fpath += ResourceStrings.LookupString(159363)
                        Else
                            fpath = _auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString
                            If Not fpath.EndsWith(ResourceStrings.LookupString(22235)) Then fpath += ResourceStrings.LookupString(22235)
                        End If
                        ' The file name column is always appended last, whichever folder was
                        ' chosen above.
                        fpath += _auxRecord.Tabelle.Rows(0)(ResourceStrings.LookupString(59691)).ToString
                        If AppGlobals.FileExists(fpath) Then
                            Dim extFileStream As New IO.FileStream(fpath, IO.FileMode.Open)
                            PhotoBox.BackgroundImage = New System.Drawing.Bitmap(extFileStream)
                            extFileStream.Close()
                            extFileStream.Dispose()
                            PhotoInfoLabel.Visible = False
                        Else
                            PhotoInfoLabel.Visible = True
                            PhotoInfoLabel.Text = ResourceStrings.LookupString(159374) & fpath
                            HelpToolTip.SetToolTip(PhotoInfoLabel, ResourceStrings.LookupString(159481))
                        End If
                    End If
                Else
                    SetButtonStates(False)
                    PhotoInfoLabel.Visible = True
                    PhotoInfoLabel.Text = ResourceStrings.LookupString(332927)
                    HelpToolTip.SetToolTip(PhotoInfoLabel, ResourceStrings.LookupString(333221))
                End If
            Else
                SetButtonStates(False)
                PhotoInfoLabel.Visible = True
                PhotoInfoLabel.Text = ResourceStrings.LookupString(332927)
                HelpToolTip.SetToolTip(PhotoInfoLabel, ResourceStrings.LookupString(333221))
            End If
        Catch err As Exception
            clsJvErr.jvErr(err, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Switches PhotoButton between two modes and records the mode in its Tag. ChoosePhotoClick
    ''' compares the Tag against the same looked-up string to decide between deleting the existing
    ''' photo and uploading a new one. The path button is visible only in existing-photo mode.
    ''' </summary>
    Private Sub SetButtonStates(ByVal exists As Boolean)
        If exists Then
            PhotoPathButton.Visible = True
            HelpToolTip.SetToolTip(PhotoPathButton, ResourceStrings.LookupString(159659))
            PhotoButton.Text = ResourceStrings.LookupString(40979)
            PhotoButton.Tag = ResourceStrings.LookupString(159646)
            HelpToolTip.SetToolTip(PhotoButton, ResourceStrings.LookupString(159642))
        Else
            PhotoPathButton.Visible = False
            PhotoButton.Text = ResourceStrings.LookupString(71421)
            PhotoButton.Tag = ResourceStrings.LookupString(159740)
            HelpToolTip.SetToolTip(PhotoButton, ResourceStrings.LookupString(159736))
        End If
    End Sub

    ''' <summary>
    ''' Either deletes the existing photo or uploads a new one, depending on PhotoButton.Tag. Both
    ''' paths first offer to save pending changes through SaveEntry. Declining the prompt, or a
    ''' failed save, exits without doing anything.
    ''' </summary>
    Private Sub ChoosePhotoClick(ByVal sender As Object, ByVal e As System.EventArgs)

        If PhotoButton.Tag.ToString = ResourceStrings.LookupString(159646) Then
            'Vorhandes Bild löschen
            If TwoButtonsControl.HasChanged Then
                If MsgBox(ResourceStrings.LookupString(340355), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15784)) = MsgBoxResult.Ok Then
                    If SaveEntry() Then
                        ' After a successful save, the form is switched to ObjAction 2 so that
                        ' later saves update the record instead of inserting it again.
                        ObjAction = 2
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            If MsgBox(ResourceStrings.LookupString(155290), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(40979)) = MsgBoxResult.Ok Then
                ' Deletes row 0 of whatever _auxRecord last loaded and writes the deletion with
                ' Speichern. UpdateForm then rebuilds the form from the database.
                _auxRecord.Tabelle.Rows(0).Delete()
                _auxRecord.Speichern("", Nothing)
                PhotoBox.Image = Nothing
                UpdateForm(Nothing)
            End If
            Exit Sub
        ElseIf ObjID = Nothing Or TwoButtonsControl.HasChanged Then
            If MsgBox(ResourceStrings.LookupString(340355), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(15784)) = MsgBoxResult.Ok Then
                If SaveEntry() Then
                    ObjAction = 2
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
        ' From here on the functionality for image upload:

        Try
            Dim appFileDlg As New OpenFileDialog
            Dim appfileFullName As String
            With appFileDlg
                ' The dialog starts in ReportFolderPath. Unless FixedDocPath is set, the folder of
                ' the chosen file is stored back there, so the next dialog opens in the same
                ' place.
                .InitialDirectory = DatabaseUpdater.ReportFolderPath
                .Filter = ResourceStrings.LookupString(155363)
                .Title = ResourceStrings.LookupString(155243)
                .Multiselect = False
                .FileName = Nothing
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog(Me)
                FadeEffect.BeginFadeOut(Me)
                appfileFullName = .FileName

                ' Cancelling leaves FileName empty, and VB treats an empty string as equal to
                ' Nothing, so a cancel exits here.
                If appfileFullName = Nothing Then
                    Exit Sub
                Else
                    If Not DatabaseUpdater.FixedDocPath Then
                        DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(appfileFullName)
                    End If
                End If
            End With
            If appfileFullName.Length > 0 Then
                ShowDocument(ResourceStrings.LookupString(80338), appfileFullName)
                UpdateForm(Nothing)
            End If
        Catch Err As Exception
            clsJvErr.jvErr(Err, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Owner-draws the combo box items. DrawBackground paints the highlight for the selected item,
    ''' so that item's text is drawn in white and the others in black. An index of -1, meaning no
    ''' item, draws an empty string.
    ''' </summary>
    Private Sub DrawListItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ItemComboBox.DrawItem
        e.DrawBackground()
        Dim Brush As Brush = Brushes.Black
        If e.Index < 0 Then
            e.Graphics.DrawString("", e.Font, Brush, e.Bounds, StringFormat.GenericDefault)
        Else
            If e.State.HasFlag(DrawItemState.Selected) Then
                e.Graphics.DrawString(ItemComboBox.Items(e.Index).ToString, e.Font, Brushes.White, e.Bounds, StringFormat.GenericDefault)
            Else
                e.Graphics.DrawString(ItemComboBox.Items(e.Index).ToString, e.Font, Brush, e.Bounds, StringFormat.GenericDefault)
            End If
        End If
    End Sub

    Private Sub OpenReportColumnSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim repSpDial As New frmReportSpaltenauswahl
        With repSpDial
            .parentalForm = Me.Name
            FadeEffect.BeginFadeIn(Me, False)
            repSpDial.ShowDialog()
            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    ''' <summary>
    ''' Keeps a single row selection across this group of grids. The sender is identified by
    ''' comparing its Name with looked-up names, and every grid in the group except the sender has
    ''' its rows deselected. dgvQuali is cleared as well, although it is not in this Handles clause.
    ''' </summary>
    Private Sub ClearRowSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailGrid.RowEnter, SummaryGrid.RowEnter, ReviewGrid.RowEnter
        Try
            Dim naming As String = CType(sender, System.Windows.Forms.Control).Name

            If Not naming = ResourceStrings.LookupString(346401) Then
                For i As Integer = 0 To dgvQuali.Rows.Count - 1
                    dgvQuali.Rows(i).Selected = False
                Next
            End If

            If Not naming = ResourceStrings.LookupString(346416) Then
                For i As Integer = 0 To DetailGrid.Rows.Count - 1
                    DetailGrid.Rows(i).Selected = False
                Next
            End If

            If Not naming = ResourceStrings.LookupString(349887) Then
                For i As Integer = 0 To SummaryGrid.Rows.Count - 1
                    SummaryGrid.Rows(i).Selected = False
                Next
            End If

            If Not naming = ResourceStrings.LookupString(350774) Then
                For i As Integer = 0 To ReviewGrid.Rows.Count - 1
                    ReviewGrid.Rows(i).Selected = False
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Same scheme as ClearRowSelection for a separate group of grids. Entering a row here does not
    ''' touch the selection in the first group.
    ''' </summary>
    Private Sub ClearSecondaryRowSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles HistoryGrid.RowEnter, ArchiveGrid.RowEnter, RosterGrid.RowEnter
        Try
            Dim naming As String = CType(sender, System.Windows.Forms.Control).Name

            ' As above for the second group. dgvMbK is cleared here as well, though it does not
            ' raise this event.
            If Not naming = ResourceStrings.LookupString(346448) Then
                For i As Integer = 0 To RosterGrid.Rows.Count - 1
                    RosterGrid.Rows(i).Selected = False
                Next
            End If

            If Not naming = ResourceStrings.LookupString(346455) Then
                For i As Integer = 0 To dgvMbK.Rows.Count - 1
                    dgvMbK.Rows(i).Selected = False
                Next
            End If

            If Not naming = ResourceStrings.LookupString(347826) Then
                For i As Integer = 0 To ArchiveGrid.Rows.Count - 1
                    ArchiveGrid.Rows(i).Selected = False
                Next
            End If

            If Not naming = ResourceStrings.LookupString(346447) Then
                For i As Integer = 0 To HistoryGrid.Rows.Count - 1
                    HistoryGrid.Rows(i).Selected = False
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Clears all selections when focus leaves the grid. For an empty grid sk is -1, so the loop
    ''' body never runs.
    ''' </summary>
    Private Sub DeselectAllRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeaveWatchedGrid.Leave
        Dim sk As Integer = LeaveWatchedGrid.Rows.Count - 1
        For i As Integer = 0 To sk
            LeaveWatchedGrid.Rows(i).Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Handles Ctrl+A, C, X and V on key-up, while the Ctrl modifier is still reported. Cut uses
    ''' String.Replace, which removes every occurrence of the selected text in the box, not only the
    ''' selected span.
    ''' </summary>
    Private Sub HandleShortcutKeys(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KeyNavigationTextBox.KeyUp
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.A
                    KeyNavigationTextBox.SelectAll()
                Case Keys.C
                    If KeyNavigationTextBox.SelectedText <> "" Then My.Computer.Clipboard.SetText(KeyNavigationTextBox.SelectedText)
                Case Keys.X
                    If KeyNavigationTextBox.SelectedText <> "" Then
                        My.Computer.Clipboard.SetText(KeyNavigationTextBox.SelectedText)
                        KeyNavigationTextBox.Text = KeyNavigationTextBox.Text.Replace(KeyNavigationTextBox.SelectedText, "")
                    End If
                Case Keys.V
                    If My.Computer.Clipboard.GetText <> "" Then
                        Dim validate As String = My.Computer.Clipboard.GetText
                        Dim textLength As Integer = KeyNavigationTextBox.Text.Length
                        Dim pasteLength As Integer = validate.Length
                        ' Paste is clipped to the remaining room. For example, with MaxLength 50,
                        ' current text of 45 characters and a 8-character clipboard, 53 exceeds
                        ' 50, so a warning is shown and only the first 5 characters are pasted.
                        If (textLength + pasteLength) > KeyNavigationTextBox.MaxLength Then
                            MsgBox(ResourceStrings.LookupString(333268))
                            validate = validate.Substring(0, (KeyNavigationTextBox.MaxLength - textLength))
                        End If
                        KeyNavigationTextBox.Paste(validate)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Before a file drop is accepted, an unsaved record must be saved, because the image is linked
    ''' through ObjID. Answering No, or a failed save, exits without setting e.Effect to All.
    ''' </summary>
    Private Sub OnFileDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        If ObjID = Nothing Then
            Select Case MsgBox(ResourceStrings.LookupString(340355), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
                Case Is = vbYes
                    If Not SaveEntry() Then
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Accepts only the first dropped file and only for the looked-up image extensions, then opens
    ''' it through ShowDocument and refreshes the form. When PhotoInfoLabel contains a particular
    ''' looked-up text, the drop is refused with a message instead.
    ''' </summary>
    Private Sub OnFileDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Dim appFileFullNames As String()
        Dim appFileFullName As String
        Dim dropFileEx As String

        If PhotoInfoLabel.Text.Contains(ResourceStrings.LookupString(155616)) Then
            ' The Select Case has only Case Else, so every MsgBox result leads to the same
            ' refusal.
            Select Case MsgBox(ResourceStrings.LookupString(155601), MsgBoxStyle.Information, ResourceStrings.LookupString(155431))
                Case Else
                    e.Effect = DragDropEffects.None
                    Exit Sub
            End Select
        End If

        appFileFullNames = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If appFileFullNames.Length > 0 Then
            appFileFullName = appFileFullNames(0)
            ' The extension is taken as the last four characters in lower case. For example,
            ' "pic.JPG" gives ".jpg", which is then compared with the four looked-up strings.
            dropFileEx = appFileFullName.Substring(appFileFullName.Length - 4, 4).ToLower
            Select Case dropFileEx
                Case ResourceStrings.LookupString(155411), ResourceStrings.LookupString(155422), ResourceStrings.LookupString(155417), ResourceStrings.LookupString(155396)
                    ShowDocument(ResourceStrings.LookupString(80338), appFileFullNames(0), True)
                    UpdateForm(Nothing)
                Case Else
                    MsgBox(ResourceStrings.LookupString(155407))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Drag entry on DragDropButton requires an access level of at least 2. It then applies the
    ''' same save-first rule as OnFileDragEnter before accepting file drops.
    ''' </summary>
    Private Sub OnFileDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragDropButton.DragEnter
        If _accessLevel < 2 Then Exit Sub
        If ObjID = Nothing Then
            Select Case MsgBox(ResourceStrings.LookupString(340355), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
                Case Is = vbYes
                    If Not SaveEntry() Then
                        Exit Sub
                    End If
                Case Else
                    Exit Sub
            End Select
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Unlike OnFileDrop, this handler takes every dropped path and opens each non-empty one
    ''' through DocumentTools.OpenDocumentForm for this record. The button text is refreshed after
    ''' each file.
    ''' </summary>
    Private Sub OnMultipleFilesDropped(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DragDropButton.DragDrop

        If _accessLevel < 2 Then Exit Sub

        Dim appFilesFullNames As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If appFilesFullNames.Length > 0 Then

            For Each fName As String In appFilesFullNames
                If fName.Length > 0 Then
                    DocumentTools.OpenDocumentForm(fName, ResourceStrings.LookupString(80338), ObjID)
                    ApplyDocButtonText()
                End If

            Next

        End If

    End Sub

    Private Sub OnQueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs)
        ' Shows the looked-up message each time the event is raised.
        MsgBox(ResourceStrings.LookupString(333071))
    End Sub

    'Alle Daten freigeben und Neusuchen mit den aktuellen
    Private Sub OnShowDeletedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only when the form is editable. The form is reloaded first, then the checkbox state is
        ' written to My.Settings and saved, so the choice persists across sessions.
        If Not _isReadOnly Then
            Dim filterTag As String = Nothing
            Me.UpdateForm(filterTag)
            My.Settings.showMaDeletedItems = ShowDeletedCheckBox.Checked
            My.Settings.Save()
        End If
    End Sub

    Private Sub EditAssignmentClick(ByVal sender As System.Object, ByVal e As EventArgs)
        ' With a selection, the first selected row is edited. Rows without a selection and an
        ' empty grid each get their own message.
        If dgvPersEinsatz.SelectedRows.Count >= 1 Then
            EditAssignment()
        ElseIf dgvPersEinsatz.Rows.Count > 0 Then
            MsgBox(ResourceStrings.LookupString(333156), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
        Else
            MsgBox(ResourceStrings.LookupString(333127), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
        End If
    End Sub

    Private Sub OnCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Clicks on the header row arrive with RowIndex -1 and are ignored. EditAssignment reads
        ' SelectedRows(0), so this relies on the click having selected the row.
        If e.RowIndex > -1 Then
            EditAssignment()
        End If
    End Sub

    ''' <summary>
    ''' Opens frmMaFunktionen for the selected assignment with this person's id and rights. Its
    ''' navigation list is filled with the id and text of every grid row, so the dialog can step
    ''' through all assignments. Tabs are reloaded only when the dialog returns Yes.
    ''' </summary>
    Private Sub EditAssignment()

        FadeEffect.BeginFadeIn(Me, False)

        Dim FunktionsForm As New frmMaFunktionen With {
            .ObjId = CInt(dgvPersEinsatz.SelectedRows(0).Cells(ResourceStrings.LookupString(227)).Value),
            .persId = CInt(ObjID),
            .PrmSt = _accessLevel,
            .QualiRecht = QualiRight,
            .UnterwRecht = UnterweisungRight,
            .VorsorgeRecht = VorsorgeRight,
            .EignuRecht = EignungRight
        }

        For Each aRow As DataGridViewRow In dgvPersEinsatz.Rows
            ' Integer.Parse runs outside any Try here, so a row whose id cell does not parse
            ' raises an exception to the caller.
            FunktionsForm.JvCboNavII1_.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(Integer.Parse(aRow.Cells(ResourceStrings.LookupString(227)).Value.ToString), aRow.Cells(ResourceStrings.LookupString(12793)).Value.ToString))
        Next

        If FunktionsForm.ShowDialog() = DialogResult.Yes Then
            ReloadTabs()
        End If
        FadeEffect.BeginFadeOut(Me)
    End Sub

    Private Sub OnCellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' Reapplies the status icons to dgvPersEinsatz on each mouse-down in a cell.
        ApplyStatusIcons(dgvPersEinsatz)
    End Sub
End Class
