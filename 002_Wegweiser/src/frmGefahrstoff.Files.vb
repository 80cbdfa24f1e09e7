' Loads, shows, opens, replaces and deletes three file references stored for the current record
' (ObjID), and accepts files dropped onto a button. LoadFilePaths reads each reference into a
' private field (_firstFilePath, _numberValue, _codeValue) and a matching text box. The open
' handlers use the text box. The browse handlers put a newly chosen file into the field and text
' box, and the delete handlers clear both and remove the stored row. The browse, delete and
' drag-enter handlers need a saved record, so they offer SaveRecord when ObjID is empty. Changes
' are signalled by setting ActionButtons.HasChanged.
Imports System.Data.OleDb
Imports System.IO
Imports lorreVel.clsJvErr
Imports lorreVel.modShared
Imports lorreVel.DBDaten

Partial Public Class frmGefahrstoff
    Inherits frmParGrand

    ''' <summary>
    ''' Runs the same DBDaten lookup three times, once per reference. Each time ObjID sits between a
    ''' shared prefix string and a reference-specific suffix, and only the first returned row is
    ''' used. Any exception is passed to jvErr.
    ''' </summary>
    Private Sub LoadFilePaths()
        Try
            Dim All As lorreVel.DBDaten

            ' Exit Try with an empty ObjID leaves all three fields and text boxes exactly as they
            ' were.
            If ObjID = Nothing Then Exit Try

            All = New lorreVel.DBDaten(AppGlobals.FDB)
            ' Val keeps only the leading numeric part of ObjID, so "42" and "42x" both give 42 and
            ' a non-numeric ID gives 0. CLng then puts a whole number into the lookup string.
            All.HoleDaten(ResourceStrings.LookupString(241570) & CLng(Val(ObjID)) & ResourceStrings.LookupString(241660), True, False)
            If All.AnzahlZeilen > 0 Then
                ' When the second column equals the compared constant, the stored path is the
                ' first column alone. Otherwise both columns are joined with the separator string,
                ' so the field always holds the full stored path.
                If All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString = ResourceStrings.LookupString(234812) Then
                    _firstFilePath = All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString
                Else
                    _firstFilePath = All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString
                End If
                ' With a custom data path, the displayed text is rebuilt from ResolvedPath and the
                ' file name, and the text box is set only when that file is found there. Otherwise
                ' the text box shows the full stored path. VB's And evaluates both sides, so the
                ' row is read even when UseCustomDataPath is False.
                If DatabaseUpdater.UseCustomDataPath = True And All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString <> ResourceStrings.LookupString(234796) Then
                    If System.IO.File.Exists(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString) = True Then
                        Dim fi As System.IO.FileInfo
                        ' FileInfo.Name is only the last path component, so any folders contained
                        ' in the stored column are dropped from the displayed path.
                        fi = New System.IO.FileInfo(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString)
                        TextBoxSeven.Text = DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(22235) & fi.Name
                    End If
                Else
                    TextBoxSeven.Text = _firstFilePath
                End If
            Else
                ' No row means no stored reference, so the text box and the field are both cleared
                ' to keep them in step.
                Me.TextBoxSeven.Text = ""
                _firstFilePath = ""
            End If

            ' Repeats the steps above for the second reference, filling _numberValue and
            ' TextBoxEight.
            All.HoleDaten(ResourceStrings.LookupString(241570) & CLng(Val(ObjID)) & ResourceStrings.LookupString(241425), True, False)
            If All.AnzahlZeilen > 0 Then
                If All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString = ResourceStrings.LookupString(234812) Then
                    _numberValue = All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString
                Else
                    _numberValue = All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString
                End If
                If DatabaseUpdater.UseCustomDataPath = True And All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString <> ResourceStrings.LookupString(234796) Then
                    If System.IO.File.Exists(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString) = True Then
                        Dim fi As System.IO.FileInfo
                        fi = New System.IO.FileInfo(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString)
                        TextBoxEight.Text = DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(22235) & fi.Name
                    End If
                Else
                    TextBoxEight.Text = _numberValue
                End If
            Else
                Me.TextBoxEight.Text = ""
                _numberValue = ""
            End If

            ' Repeats the steps above for the third reference, filling _codeValue and
            ' TxtGisbauInformation.
            All.HoleDaten(ResourceStrings.LookupString(241570) & CLng(Val(ObjID)) & ResourceStrings.LookupString(241643), True, False)
            If All.AnzahlZeilen > 0 Then
                If All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString = ResourceStrings.LookupString(234812) Then
                    _codeValue = All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString
                Else
                    _codeValue = All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59683)).ToString & ResourceStrings.LookupString(22235) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString
                End If
                If DatabaseUpdater.UseCustomDataPath = True And All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString <> ResourceStrings.LookupString(234796) Then
                    If System.IO.File.Exists(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString) = True Then
                        Dim fi As System.IO.FileInfo
                        fi = New System.IO.FileInfo(DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(52113) & All.Tabelle.Rows(0).Item(ResourceStrings.LookupString(59691)).ToString)
                        TxtGisbauInformation.Text = DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(22235) & fi.Name
                    End If
                Else
                    TxtGisbauInformation.Text = _codeValue
                End If
            Else
                Me.TxtGisbauInformation.Text = ""
                _codeValue = ""
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the text box content, not _firstFilePath, so with a custom data path the rebuilt path
    ''' under ResolvedPath is opened. An empty text box does nothing, and OpenDoc is bracketed by
    ''' the fade-in and fade-out calls.
    ''' </summary>
    Private Sub OpenFirstFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles LnkOpenFirst.Click

        If TextBoxSeven.Text <> Nothing Then
            FadeEffect.BeginFadeIn(Me, False)
            OpenDoc(TextBoxSeven.Text)
            FadeEffect.BeginFadeOut(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same as OpenFirstFile, for the third reference shown in TxtGisbauInformation.
    ''' </summary>
    Private Sub OpenThirdFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles LnkOpenThird.Click

        If TxtGisbauInformation.Text <> Nothing Then
            FadeEffect.BeginFadeIn(Me, False)
            OpenDoc(TxtGisbauInformation.Text)
            FadeEffect.BeginFadeOut(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same as OpenFirstFile, for the second reference shown in TextBoxEight.
    ''' </summary>
    Private Sub OpenSecondFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles LnkOpenSecond.Click

        If TextBoxEight.Text <> Nothing Then
            FadeEffect.BeginFadeIn(Me, False)
            OpenDoc(TextBoxEight.Text)
            FadeEffect.BeginFadeOut(Me)
        End If
    End Sub

    ''' <summary>
    ''' For an unsaved record the user is asked first, and the handler continues only if SaveRecord
    ''' leaves _changesConfirmed True. The control and field are cleared before the lookup, so they
    ''' end up empty even when no stored row exists.
    ''' </summary>
    Private Sub DeleteFirstEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDeleteFirst.Click

        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(234782), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.No Then Exit Sub
            SaveRecord()
            If Not _changesConfirmed Then Exit Sub
        End If

        'Entferne Dok aus Control
        TextBoxSeven.Text = Nothing
        _firstFilePath = Nothing

        Dim all As New lorreVel.DBDaten(AppGlobals.FDB)

        ' Uses the same lookup string as LoadFilePaths for this reference. Only the first matching
        ' row is deleted and written back through Speichern, and HasChanged is set only when a row
        ' was actually removed.
        all.HoleDaten(ResourceStrings.LookupString(241570) & CLng(Val(ObjID)) & ResourceStrings.LookupString(241660), True, False)
        'prüfe ob Datensatz schon vorhanden
        If all.AnzahlZeilen > 0 Then
            all.Tabelle.Rows(0).Delete()
            all.Speichern("", Nothing)
            ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Same steps as DeleteFirstEntry, using the third reference's suffix, _codeValue and
    ''' TxtGisbauInformation.
    ''' </summary>
    Private Sub DeleteThirdEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDeleteThird.Click

        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(236177), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.No Then Exit Sub
            SaveRecord()
            If Not _changesConfirmed Then Exit Sub
        End If

        'Entferne Dok aus Control
        TxtGisbauInformation.Text = Nothing
        _codeValue = Nothing

        Dim all As New lorreVel.DBDaten(AppGlobals.FDB)

        all.HoleDaten(ResourceStrings.LookupString(241570) & CLng(Val(ObjID)) & ResourceStrings.LookupString(241643), True, False)
        'prüfe ob Datensatz schon vorhanden
        If all.AnzahlZeilen > 0 Then
            all.Tabelle.Rows(0).Delete()
            all.Speichern("", Nothing)
            ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Same steps as DeleteFirstEntry, using the second reference's suffix, _numberValue and
    ''' TextBoxEight.
    ''' </summary>
    Private Sub DeleteSecondEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDeleteSecond.Click

        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(236051), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.No Then Exit Sub
            SaveRecord()
            If Not _changesConfirmed Then Exit Sub
        End If

        'Entferne Dok aus Control
        TextBoxEight.Text = Nothing
        _numberValue = Nothing

        Dim all As New lorreVel.DBDaten(AppGlobals.FDB)

        all.HoleDaten(ResourceStrings.LookupString(241570) & CLng(Val(ObjID)) & ResourceStrings.LookupString(241425), True, False)
        'prüfe ob Datensatz schon vorhanden
        If all.AnzahlZeilen > 0 Then
            all.Tabelle.Rows(0).Delete()
            all.Speichern("", Nothing)
            ActionButtons.HasChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Writes nothing to the database; it only puts the chosen file into _firstFilePath and the
    ''' text box and sets HasChanged. The dialog starts from the current field value and accepts one
    ''' existing file.
    ''' </summary>
    Private Sub BrowseFirstFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBrowseFirst.Click
        Dim odDoc As System.Windows.Forms.OpenFileDialog
        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(236421), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.No Then Exit Sub
            SaveRecord()
            If Not _changesConfirmed Then Exit Sub
        End If

        odDoc = New System.Windows.Forms.OpenFileDialog
        With odDoc
            FadeEffect.BeginFadeIn(Me, False)
            .CheckFileExists = True
            .FileName = _firstFilePath
            .Multiselect = False

            If .ShowDialog() = DialogResult.OK Then
                If .FileName <> Nothing Then
                    ' The field keeps the full chosen path. With a custom data path, the text box
                    ' shows ResolvedPath, the separator and the bare file name instead. For
                    ' example, picking a.pdf from any folder displays ResolvedPath, the separator
                    ' and "a.pdf".
                    _firstFilePath = .FileName
                    If DatabaseUpdater.UseCustomDataPath = True Then
                        Dim fi As System.IO.FileInfo
                        fi = New System.IO.FileInfo(_firstFilePath)
                        TextBoxSeven.Text = DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(22235) & fi.Name
                    Else
                        TextBoxSeven.Text = _firstFilePath
                    End If
                End If
                ' Unless FixedDocPath is set, the folder of the chosen file becomes
                ' ReportFolderPath.
                If DatabaseUpdater.FixedDocPath = False Then
                    DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(odDoc.FileName)
                End If
                ActionButtons.HasChanged = True
            Else
                ' Cancelling the dialog shows an information message and leaves the field, text
                ' box and HasChanged untouched.
                MsgBox(ResourceStrings.LookupString(236328), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    ''' <summary>
    ''' Same steps as BrowseFirstFile, for the third reference held in _codeValue and
    ''' TxtGisbauInformation.
    ''' </summary>
    Private Sub BrowseThirdFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBrowseThird.Click
        Dim odDoc As System.Windows.Forms.OpenFileDialog
        If ObjID = Nothing Then
            If MsgBox(ResourceStrings.LookupString(236421), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.No Then Exit Sub
            SaveRecord()
            If Not _changesConfirmed Then Exit Sub
        End If

        odDoc = New System.Windows.Forms.OpenFileDialog
        With odDoc
            FadeEffect.BeginFadeIn(Me, False)
            .CheckFileExists = True
            .FileName = _codeValue
            .Multiselect = False

            If .ShowDialog() = DialogResult.OK Then
                If .FileName <> Nothing Then
                    _codeValue = .FileName
                    If DatabaseUpdater.UseCustomDataPath = True Then
                        Dim fi As System.IO.FileInfo
                        fi = New System.IO.FileInfo(_codeValue)
                        TxtGisbauInformation.Text = DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(22235) & fi.Name
                    Else
                        TxtGisbauInformation.Text = _codeValue
                    End If
                End If
                If DatabaseUpdater.FixedDocPath = False Then
                    DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(odDoc.FileName)
                End If
                ActionButtons.HasChanged = True
            Else
                MsgBox(ResourceStrings.LookupString(236328), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
            FadeEffect.BeginFadeOut(Me)
        End With
    End Sub

    ''' <summary>
    ''' Same steps as BrowseFirstFile, for the second reference held in _numberValue and
    ''' TextBoxEight. Here any exception is passed to jvErr.
    ''' </summary>
    Private Sub BrowseSecondFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBrowseSecond.Click
        Try
            Dim odDoc As System.Windows.Forms.OpenFileDialog
            If ObjID = Nothing Then
                If MsgBox(ResourceStrings.LookupString(236421), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784)) = MsgBoxResult.No Then Exit Sub
                SaveRecord()
                If Not _changesConfirmed Then Exit Sub
            End If

            odDoc = New System.Windows.Forms.OpenFileDialog
            With odDoc
                FadeEffect.BeginFadeIn(Me, False)
                .CheckFileExists = True
                .Multiselect = False
                .FileName = _numberValue

                If .ShowDialog() = DialogResult.OK Then
                    If .FileName <> Nothing Then
                        _numberValue = .FileName
                        If DatabaseUpdater.UseCustomDataPath = True Then
                            Dim fi As System.IO.FileInfo
                            fi = New System.IO.FileInfo(_numberValue)
                            TextBoxEight.Text = DatabaseUpdater.ResolvedPath & ResourceStrings.LookupString(22235) & fi.Name
                        Else
                            TextBoxEight.Text = _numberValue
                        End If
                    End If
                    If DatabaseUpdater.FixedDocPath = False Then
                        DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(odDoc.FileName)
                    End If
                    ActionButtons.HasChanged = True
                Else
                    MsgBox(ResourceStrings.LookupString(236328), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
                FadeEffect.BeginFadeOut(Me)
            End With
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub LayoutButtons(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only for a UI scale above 1, moves the three buttons to one shared Y near the bottom
            ' edge and keeps each button's X. Example: Height 600, DropTargetButton.Height 30,
            ' UiScale 1.5 gives 600 − 30 − CInt(66) = 504.
            If DatabaseUpdater.UiScale > 1 Then
                Dim posi As System.Drawing.Point
                Dim posHowBLeitfade As Integer
                posHowBLeitfade = (Me.Height - DropTargetButton.Height) - CInt(44 * DatabaseUpdater.UiScale)

                posi.Y = posHowBLeitfade
                posi.X = DropTargetButton.Location.X
                DropTargetButton.Location = posi
                posi.X = HelpButton.Location.X
                HelpButton.Location = posi
                posi.X = ActionButtons.Location.X
                ActionButtons.Location = posi
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while _dropCount is below 2. Effect is set to All only when the drag carries a
    ''' file list; otherwise Effect is left as it is.
    ''' </summary>
    Private Sub FileDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DropTargetButton.DragEnter
        If _dropCount < 2 Then Exit Sub

        ' Dropped files are attached to ObjID, so an unsaved record is saved first. Answering No,
        ' or a save that gives the record no ID, refuses the drop.
        If ObjID = Nothing Then
            Dim result As MsgBoxResult = MsgBox(ResourceStrings.LookupString(236404), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If result = MsgBoxResult.Yes Then
                SaveRecord()
            Else
                Exit Sub
            End If
            ' Checked again because SaveRecord may return without giving the record an ID.
            If ObjID = Nothing Then Exit Sub
        End If

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub FileDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DropTargetButton.DragDrop
        Dim DroppedFilesathlist As String()
        ' GetData returns Object, which is converted to a string array implicitly here.
        DroppedFilesathlist = e.Data.GetData(DataFormats.FileDrop)

        If DroppedFilesathlist.Length > 0 Then
            For Each DroppedFilePath As String In DroppedFilesathlist
                If DroppedFilePath.Length > 0 Then
                    ' Each non-empty path is handed over together with ObjID. The button text is
                    ' refreshed after every file rather than once at the end.
                    DocumentTools.OpenDocumentForm(DroppedFilePath, ResourceStrings.LookupString(80335), ObjID)
                    LoadButtonTexts()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' getDokBtnText must return at least two elements: the first becomes the drop button's text
    ''' and the second its tooltip.
    ''' </summary>
    Private Sub LoadButtonTexts()
        Dim ListDoc() As String = getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80335), ObjID)

        DropTargetButton.Text = ListDoc(0)
        HintToolTip.SetToolTip(DropTargetButton, ListDoc(1))
    End Sub

End Class
