' Copies the files linked to a chosen set of AmsControls into fresh subfolders of a user-picked
' folder, and refreshes the status display of single AmsControls from database lookups. The export
' runs from a choice dialog into ExportCheckedControls, which first builds the set of control
' names and then makes three passes over database tables, matching each row to a control name
' through getCltNameFromExtNr. Files that cannot be found are collected in three lists and written
' to a text report that is then opened. Each Refresh method picks a control index by
' DatabaseUpdater.AmsVersion, loads one table, and switches that control between an "on" and an
' "off" state (button text, radio button, circle image).
Imports System.Text
Imports lorreVel

Partial Public Class AmsConstructionForm
    Inherits frmParGrand

    ''' <summary>
    ''' Shows a three-button choice dialog and starts the export from the picked button. Each button
    ''' gets a square thumbnail of the same resource image, with edge length
    ''' DatabaseUpdater.ThumbnailSize, and the same tag text.
    ''' </summary>
    Private Sub ShowSelectionAndExport(sender As Object, e As EventArgs) Handles SixthButton.Click

        Dim f2 As New lorreVel.frmAuswahl
        With f2
            .Text = ResourceStrings.LookupString(117555)
            .lblAuswahl.Text = ResourceStrings.LookupString(117525)
            .btn1.Text = ResourceStrings.LookupString(116990)
            .btn2.Text = ResourceStrings.LookupString(116985)
            .btn3.Text = ResourceStrings.LookupString(546)
            .strTool1 = ResourceStrings.LookupString(116971)
            .strTool2 = ResourceStrings.LookupString(116782)
            .strTool3 = ResourceStrings.LookupString(8446)
            .btn1.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn1.Image.Tag = ResourceStrings.LookupString(29917)
            .btn2.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn2.Image.Tag = ResourceStrings.LookupString(29917)
            .btn3.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image.Tag = ResourceStrings.LookupString(29917)
        End With
        ' ShowDialog blocks until the dialog closes, so iAuswahl holds the final choice when it is
        ' read below.
        f2.ShowDialog()

        ' Only choices 0 and 1 export: 0 passes True (every control whose document checkbox is
        ' enabled) and 1 passes False (only checked boxes). Any other value, such as 2 from the
        ' third button, returns without doing anything.
        If f2.iAuswahl < 2 Then
            If f2.iAuswahl = 0 Then
                ExportCheckedControls(True)
            ElseIf f2.iAuswahl = 1 Then
                ExportCheckedControls(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exports the files of the selected controls. When eine is True the selection is every
    ''' AmsControl whose DocumentCheckBox is enabled; when False it is only the ones whose box is
    ''' checked. The order is fixed: check that any box is usable, build the name list, ask for a
    ''' folder, create three subfolders, copy files in three passes, then write a report of files
    ''' that could not be found.
    ''' </summary>
    Private Sub ExportCheckedControls(eine As Boolean)

        Dim eingabe As Boolean

        ' Pre-check over tab pages 1 to 11; page 0 is not looked at. This check runs outside the
        ' Try block, so an error here (for example, fewer than 12 tab pages) is not passed to
        ' clsJvErr.
        For i = 1 To 11

            For Each ctrl As Control In MainTabControl.TabPages(i).Controls

                If TypeOf ctrl Is AmsControl Then

                    Dim zz = CType(ctrl, AmsControl)
                    ' Exit For only leaves the loop over this page's controls; the outer loop
                    ' keeps going, but eingabe stays True once set.
                    If zz.DocumentCheckBox.Enabled Then eingabe = True : Exit For

                End If

            Next
        Next

        If eingabe = False Then
            MsgBox(ResourceStrings.LookupString(117166), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        Try

            ' Names of the selected controls. Later every database row is turned into a control
            ' name and kept only if that name is in this list.
            Dim selected As New List(Of String)

            Dim i As Integer
            For i = 0 To AmsControls.Count - 1
                If eine Then
                    If AmsControls(i).DocumentCheckBox.Enabled Then selected.Add(AmsControls(i).Name)
                Else
                    If AmsControls(i).DocumentCheckBox.Checked Then selected.Add(AmsControls(i).Name)
                End If
            Next

            ' Reached when eine is False and no box is checked, or when no control in AmsControls
            ' has an enabled box even though a tab page control did.
            If selected.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(117131), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            ' Reset clears any earlier description and selection so each export starts from a
            ' clean dialog. Cancel ends the export before anything is created on disk.
            FolderDialog.Reset()
            FolderDialog.Description = ResourceStrings.LookupString(117031)
            If FolderDialog.ShowDialog() = DialogResult.Cancel Then Exit Sub

            Dim path As String = FolderDialog.SelectedPath


            Dim weiter As Boolean = True

            Dim dbtables As Integer = 1

            Dim ReadDb As New DBDaten(AppGlobals.FDB)

            Dim MissedPics As New List(Of String)

            Dim MissedFiles As New List(Of String)

            Dim MissedExternals As New List(Of String)

            ' The chosen folder is created if it is missing, so a typed path that does not exist
            ' yet still works.
            If System.IO.Directory.Exists(path) = False Then
                System.IO.Directory.CreateDirectory(path)
            End If

            ' The subfolder names are joined straight onto path with no separator added here. An
            ' existing subfolder stops the export with a message, so an earlier export is never
            ' mixed with a new one. Subfolders already created in this run stay behind after that
            ' stop.
            If System.IO.Directory.Exists(path & FirstSubfolderName) = False Then
                System.IO.Directory.CreateDirectory(path & FirstSubfolderName)
            Else
                MsgBox(ResourceStrings.LookupString(117010) & path & ResourceStrings.LookupString(117105), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            If System.IO.Directory.Exists(path & DocumentFolderName) = False Then
                System.IO.Directory.CreateDirectory(path & DocumentFolderName)
            Else
                MsgBox(ResourceStrings.LookupString(117010) & path & ResourceStrings.LookupString(117105), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            If System.IO.Directory.Exists(path & PhotoFolderName) = False Then
                System.IO.Directory.CreateDirectory(path & PhotoFolderName)
            Else
                MsgBox(ResourceStrings.LookupString(117010) & path & ResourceStrings.LookupString(117105), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            ' First pass. Each row's source file is the column 59683 value joined with the column
            ' 80282 value. Rows whose mapped control is selected are copied into the first
            ' subfolder, overwriting a file of the same name; missing sources go to MissedPics.
            ReadDb.HoleDaten(ResourceStrings.LookupString(118411), True)

            For Each eM As DataRow In ReadDb.Tabelle.Rows

                Dim myFile = eM(ResourceStrings.LookupString(59683)).ToString & eM(ResourceStrings.LookupString(80282)).ToString
                Dim filePath As String = eM(ResourceStrings.LookupString(114739)).ToString
                Dim fileName As String = eM(ResourceStrings.LookupString(36725)).ToString

                ' getCltNameFromExtNr turns the row's number column into a control name. That name
                ' is compared with the AmsControl names in selected.
                Dim partlist As String = getCltNameFromExtNr(fileName)

                If selected.Contains(partlist) Then

                    If System.IO.File.Exists(myFile) = False Then
                        MissedPics.Add(myFile)

                    Else
                        Dim ie As String = path & FirstSubfolderName & ResourceStrings.LookupString(22235) & eM(ResourceStrings.LookupString(80282)).ToString
                        ' Overwrite is True, so two rows with the same file name leave only the
                        ' last one copied.
                        System.IO.File.Copy(myFile, ie, True)
                    End If

                End If

            Next

            ' Second pass, built the same way as the first but copying into DocumentFolderName.
            ' Missing sources go to MissedExternals.
            ReadDb.HoleDaten(ResourceStrings.LookupString(118491), True)

            For Each eM As DataRow In ReadDb.Tabelle.Rows

                Dim ext As String = eM(ResourceStrings.LookupString(36725)).ToString
                Dim partlist As String = getCltNameFromExtNr(ext)

                If selected.Contains(partlist) Then

                    Dim file As String = eM(ResourceStrings.LookupString(59683)).ToString & eM(ResourceStrings.LookupString(80282)).ToString

                    If System.IO.File.Exists(file) = False Then
                        MissedExternals.Add(file)
                    Else
                        Dim ie As String = path & DocumentFolderName & ResourceStrings.LookupString(22235) & eM(ResourceStrings.LookupString(80282)).ToString
                        System.IO.File.Copy(file, ie, True)
                    End If
                End If

            Next

            Dim extpath As String = path & PhotoFolderName

            ' Third pass into PhotoFolderName. Unlike the first two passes, copies go through
            ' CopyWithUniqueName, so files with equal names are not simply overwritten by a plain
            ' File.Copy.
            ReadDb.HoleDaten(ResourceStrings.LookupString(118304), True)

            Dim FileMerk As String = ""
            Dim partMerk As String = ""
            Dim MessageAlready As Boolean = False

            For Each eM As DataRow In ReadDb.Tabelle.Rows

                Dim ext As String = eM(ResourceStrings.LookupString(36725)).ToString
                Dim partlist As String = getCltNameFromExtNr(ext)
                ' Prefix handed to CopyWithUniqueName for single files: the resource text followed
                ' by the control name, e.g. control name "A12" gives that text plus "A12".
                Dim partPrefix As String = ResourceStrings.LookupString(34798) & partlist
                Dim myblatt = 1

                ' Select Case True with a single case works like an If on
                ' selected.Contains(partlist); rows of unselected controls are skipped.
                Select Case True
                    Case selected.Contains(partlist)

                        ' Default source path: the folder column joined with the file name column.
                        ' It is used as is by the Case Else branch.
                        Dim files As String = eM(ResourceStrings.LookupString(59683)).ToString & eM(ResourceStrings.LookupString(59691)).ToString

                        Select Case eM(ResourceStrings.LookupString(59691)).ToString
                            ' When the file name column holds this particular resource value, the
                            ' folder column is treated as a whole directory rather than as the
                            ' folder of one file.
                            Case ResourceStrings.LookupString(52133)
                                If System.IO.Directory.Exists(eM(ResourceStrings.LookupString(59683)).ToString) Then
                                    ' MessageAlready makes this notice appear at most once per
                                    ' export, even when many rows take the directory branch.
                                    If MessageAlready = False Then
                                        MsgBox(ResourceStrings.LookupString(118388), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                        MessageAlready = True
                                    End If

                                    Dim j1 As New System.IO.DirectoryInfo(eM(ResourceStrings.LookupString(59683)).ToString)
                                    ' GetFiles returns only the files directly in the directory;
                                    ' subfolders are not copied. If the directory does not exist,
                                    ' nothing is copied and nothing is added to a missing-file
                                    ' list.
                                    Dim files2() As System.IO.FileInfo = j1.GetFiles()
                                    For Each file2 In files2

                                        FileMerk = extpath & ResourceStrings.LookupString(22235) & file2.Name
                                        files = file2.FullName
                                        ' Files taken from a directory are copied with an empty
                                        ' prefix, while single files below get partPrefix.
                                        CopyWithUniqueName(FileMerk, files, "")

                                    Next
                                End If

                            Case Else


                                ' A single file that is not found is recorded in MissedFiles and
                                ' the loop goes on to the next row.
                                If System.IO.File.Exists(files) = False Then
                                    MissedFiles.Add(files)
                                Else
                                    FileMerk = extpath & ResourceStrings.LookupString(22235) & eM(ResourceStrings.LookupString(59691)).ToString
                                    CopyWithUniqueName(FileMerk, files, partPrefix)
                                End If

                        End Select

                End Select

            Next


            ' The report is written only if at least one of the three lists has entries; otherwise
            ' a plain completion message is shown.
            If MissedPics.Count > 0 Or MissedFiles.Count > 0 Or MissedExternals.Count > 0 Then


                Dim excelWs As System.IO.StreamWriter = Nothing
                Dim myFile As System.IO.FileStream = Nothing

                Dim filenamee As String = path & ResourceStrings.LookupString(118723)

                ' FileMode.Create replaces a report left by an earlier export in the same folder.
                ' Encoding.Default writes in the system's ANSI code page.
                myFile = System.IO.File.Open(filenamee, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                excelWs = New System.IO.StreamWriter(myFile, Encoding.Default)


                ' Header: today's short date plus a resource text, then fixed resource lines
                ' separated by blank lines.
                excelWs.WriteLine(Date.Today.ToShortDateString & ResourceStrings.LookupString(118588))
                excelWs.WriteLine("")

                excelWs.WriteLine(ResourceStrings.LookupString(118552))
                excelWs.WriteLine("")
                excelWs.WriteLine(ResourceStrings.LookupString(118537))
                excelWs.WriteLine("")
                excelWs.WriteLine(ResourceStrings.LookupString(117951))
                excelWs.WriteLine(ResourceStrings.LookupString(117917))
                excelWs.WriteLine(ResourceStrings.LookupString(117970))
                excelWs.WriteLine("")
                excelWs.WriteLine("")

                ' Each non-empty list is written under the same two heading lines, one path per
                ' line. The blank lines between sections are written even when a list is empty.
                If MissedPics.Count > 0 Then
                    excelWs.WriteLine(ResourceStrings.LookupString(117817))
                    excelWs.WriteLine(ResourceStrings.LookupString(117789))
                    For Each s In MissedPics
                        excelWs.WriteLine(s)
                    Next
                End If

                excelWs.WriteLine("")
                If MissedFiles.Count > 0 Then
                    excelWs.WriteLine(ResourceStrings.LookupString(117817))
                    excelWs.WriteLine(ResourceStrings.LookupString(117789))
                    For Each s In MissedFiles
                        excelWs.WriteLine(s)
                    Next
                End If

                excelWs.WriteLine("")
                If MissedExternals.Count > 0 Then
                    excelWs.WriteLine(ResourceStrings.LookupString(117817))
                    excelWs.WriteLine(ResourceStrings.LookupString(117789))
                    For Each s In MissedExternals
                        excelWs.WriteLine(s)
                    Next
                End If

                MsgBox(ResourceStrings.LookupString(117885) & filenamee, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                ' Closing the writer flushes its buffered text into the file, and this has to
                ' happen before OpenDoc opens the report. If an exception occurs above, these
                ' Close calls are skipped.
                If excelWs IsNot Nothing Then
                    excelWs.Close()
                End If
                If myFile IsNot Nothing Then
                    myFile.Close()
                End If
                modShared.OpenDoc(filenamee)
            Else
                MsgBox(ResourceStrings.LookupString(118167), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If


        Catch ex As Exception
            ' Any exception from the export, including failed copies or folder creation, is passed
            ' to clsJvErr, and the rest of the export is stopped.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes two controls from one query: idx and idx2 are 5 and 41 when AmsVersion is 2015,
    ''' and 6 and 50 otherwise. If the query returns at least one row, both controls get the "on"
    ''' button text and circle image; otherwise both get the "off" text and image.
    ''' </summary>
    Private Sub RefreshMainStatus()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            Dim idx2 As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 5
                idx2 = 41
            Else
                idx = 6
                idx2 = 50
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(118265), True)
            ' Yellow is forced only when green is not already checked, so a control the user
            ' already set to green keeps it.
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                AmsControls(idx).AmsDokButton.Visible = True
                ' On a single-line If, every statement after Then belongs to the If. So both
                ' TabStop changes, on control idx and on the fixed index 5, happen only when green
                ' was not checked. Only control idx gets its button made Visible; idx2 is left as
                ' is.
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True : AmsControls(idx).RedRadioButton.TabStop = False : AmsControls(5).RedRadioButton.TabStop = False
                AmsControls(idx2).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx2).GreenRadioButton.Checked Then AmsControls(idx2).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                Dim amsctlEvi2 As AmsControl = AmsControls(idx2)
                amsctlEvi.WwCircle.Image = _imageOn
                amsctlEvi2.WwCircle.Image = _imageOn
            Else
                ' In the "off" case, the radio buttons of both controls are left unchanged; only
                ' the button text and circle image change.
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                AmsControls(idx2).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
                Dim amsctlEvi2 As AmsControl = AmsControls(idx2)
                amsctlEvi2.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the other single-control refresh methods: index 59 for AmsVersion 2015 and
    ''' 72 otherwise. If the query returns any row, the button gets the "on" text, yellow is set
    ''' unless green is checked, and the circle shows _imageOn. If it returns no row, the control
    ''' gets the "off" text and _imageOff, and its radio buttons stay as they are.
    ''' </summary>
    Private Sub RefreshStatusFor72()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 59
            Else
                idx = 72
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(118235), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Single-control refresh for index 59 under AmsVersion 2015 and 70 otherwise, using its own
    ''' query. With AmsVersion 2015, this method and RefreshStatusFor72 update the same control, so
    ''' the one called last decides what it shows.
    ''' </summary>
    Private Sub RefreshStatusFor70()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 59
            Else
                idx = 70
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(53260), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Single-control refresh for index 46 under AmsVersion 2015 and 56 otherwise. Any returned row
    ''' turns the control on; no rows turn it off.
    ''' </summary>
    Private Sub RefreshStatusFor56()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 46
            Else
                idx = 56
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(118064), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Single-control refresh for index 48 under AmsVersion 2015 and 59 otherwise. Under the other
    ''' version this is the same control that RefreshStatusFor72 and RefreshStatusFor70 use under
    ''' 2015.
    ''' </summary>
    Private Sub RefreshStatusFor59()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 48
            Else
                idx = 59
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(118022), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Switches control 33 (AmsVersion 2015) or 41 (otherwise) on when the first result row has any
    ''' filled value. Unlike the other refresh methods, the "off" case here also forces the yellow
    ''' radio button, even if green was checked.
    ''' </summary>
    Private Sub RefreshPhotoStatus()

        Try

            Dim bAuftragAmpe As Boolean = False

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 33
            Else
                idx = 41
            End If

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(118137), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                ' Only row 0 is checked, and column 0 is skipped. Example: a row (id, DBNull, "",
                ' "x") is skipped at column 1 for being null, at column 2 for being empty, and
                ' turns the status on at column 3. If there are no rows, or every column from 1 on
                ' is null or empty, the status stays off.
                For iCol = 1 To ReadRedDB.Tabelle.Columns.Count - 1
                    If ReadRedDB.Tabelle.Rows(0)(iCol) IsNot DBNull.Value Then
                        If ReadRedDB.Tabelle.Rows(0)(iCol).ToString.Length > 0 Then bAuftragAmpe = True : Exit For
                    End If
                Next
            End If

            If bAuftragAmpe = True Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlAmp As AmsControl = AmsControls(idx)
                amsctlAmp.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlAmp As AmsControl = AmsControls(idx)
                amsctlAmp.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Single-control refresh for index 56 under AmsVersion 2015 and 67 otherwise. Any returned row
    ''' turns the control on; no rows turn it off.
    ''' </summary>
    Private Sub RefreshStatusFor67()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 56
            Else
                idx = 67
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(118099), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Single-control refresh for index 57 under AmsVersion 2015 and 68 otherwise, with the same
    ''' on/off rules as RefreshStatusFor67.
    ''' </summary>
    Private Sub RefreshStatusFor68()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 57
            Else
                idx = 68
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(53439), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Single-control refresh for index 58 under AmsVersion 2015 and 69 otherwise, with the same
    ''' on/off rules.
    ''' </summary>
    Private Sub RefreshStatusFor69()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 58
            Else
                idx = 69
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(111159), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Single-control refresh for index 60 under AmsVersion 2015 and 71 otherwise, with the same
    ''' on/off rules.
    ''' </summary>
    Private Sub RefreshStatusFor71()

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 60
            Else
                idx = 71
            End If

            ReadRedDB.HoleDaten(ResourceStrings.LookupString(111136), True)
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Two-step refresh for control 34 (AmsVersion 2015) or 42 (otherwise). A first query gives the
    ''' number lKompo, which is put into the text of a second query; any row from the second query
    ''' turns the control on.
    ''' </summary>
    Private Sub RefreshStatusFromQuery()

        Dim lKompo As Integer

        Try

            Dim ReadRedDB As New DBDaten(AppGlobals.FDB)
            Dim ReadDB As New DBDaten(AppGlobals.FDB)

            Dim idx As Integer
            If DatabaseUpdater.AmsVersion = 2015 Then
                idx = 34
            Else
                idx = 42
            End If

            ReadDB.HoleDaten(ResourceStrings.LookupString(111222), True)
            ' Only the first row is read. Its column value is converted implicitly to Integer, so
            ' a non-numeric or null value throws and goes to clsJvErr. With no rows, lKompo keeps
            ' its default of 0.
            If ReadDB.Tabelle.Rows.Count > 0 Then lKompo = ReadDB.Tabelle.Rows(0)(ResourceStrings.LookupString(227))
            ' The number is joined into the query text as a string. For example, lKompo 17 gives
            ' the first resource text, then "17", then the second resource text.
            Dim sql As String = ResourceStrings.LookupString(111178) & lKompo & ResourceStrings.LookupString(111593)
            ReadRedDB.HoleDaten(sql, True)

            ' Same on/off switch as the other single-control refresh methods: yellow only if green
            ' is not checked, plus the matching button text and circle image.
            If ReadRedDB.AnzahlZeilen > 0 Then
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                If Not AmsControls(idx).GreenRadioButton.Checked Then AmsControls(idx).YellowRadioButton.Checked = True
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOn
            Else
                AmsControls(idx).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                Dim amsctlEvi As AmsControl = AmsControls(idx)
                amsctlEvi.WwCircle.Image = _imageOff
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

End Class
