' Lets the user choose a folder for stored documents, creates its subfolders, and copies or moves
' existing documents there; it also checks that a default folder and a project folder exist and
' that the project folder holds the expected number of files. Database reads go through
' lorreVel.DBDaten, with query texts and column names taken from ResourceStrings. The
' project-folder helpers all pick their folder the same way: DatabaseUpdater.TemplatesPath when it
' is set, otherwise AppDirectory joined with ProjectFolderName. Many methods catch exceptions,
' pass them to clsJvErr.jvErr and return a fallback value instead of rethrowing. Other handlers
' switch DatabaseUpdater.AmsVersion, move the shared date and combo editors between tab grids, and
' reload daily appointments when the form closes.
Imports System.IO
Imports System.ComponentModel
Imports lorreVel

Partial Public Class AmsConstructionForm
    Inherits frmParGrand

#Region "Variablen"

#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Joins FirstSubfolderName and DocumentFolderName to pfad by plain string concatenation, so
    ''' any separator must come from pfad or from the names. Each missing folder is created
    ''' separately. The result reflects the last creation attempt, and it keeps its default False
    ''' when both folders already exist.
    ''' </summary>
    Private Function CreateSubfolders(ByVal pfad As String) As Boolean
        Try
            If System.IO.Directory.Exists(pfad & FirstSubfolderName) = False Then
                Try
                    Directory.CreateDirectory(pfad & FirstSubfolderName)
                    CreateSubfolders = True
                Catch ex As Exception
                    CreateSubfolders = False
                    ' An inner failure is shown to the user directly and does not stop the attempt
                    ' on the second folder.
                    MsgBox(ex.Message)
                End Try
            End If
            If Directory.Exists(pfad & DocumentFolderName) = False Then
                Try
                    Directory.CreateDirectory(pfad & DocumentFolderName)
                    CreateSubfolders = True
                Catch ex As Exception
                    CreateSubfolders = False
                    MsgBox(ex.Message)
                End Try
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CreateSubfolders = False
        End Try
        Return CreateSubfolders
    End Function

    ''' <summary>
    ''' Each of the three notice methods shows one fixed lookup text under the same caption lookup
    ''' that the other notice boxes in this form use.
    ''' </summary>
    Private Sub ShowFirstNotice()
        MsgBox(ResourceStrings.LookupString(112202), , ResourceStrings.LookupString(29299))
    End Sub

    Private Sub ShowSecondNotice()
        MsgBox(ResourceStrings.LookupString(111769), , ResourceStrings.LookupString(29299))
    End Sub

    Private Sub ShowThirdNotice()
        MsgBox(ResourceStrings.LookupString(111826), , ResourceStrings.LookupString(29299))
    End Sub

    ''' <summary>
    ''' Lets the user pick a new document folder. If the old folder named in InputBox still exists
    ''' and the database lists documents, it then offers to copy or move them there. The flow is
    ''' gated by dummyb: it becomes True only when the folder dialog is confirmed, and it is cleared
    ''' again if the chosen folder has content or if the user cancels the warning about documents
    ''' whose old folder is missing.
    ''' </summary>
    Private Sub OnCopyDocumentsClick(sender As Object, e As EventArgs) Handles CopyDocumentsButton.Click
        ' Count of document rows in the database. It is read only when the old path exists and
        ' otherwise stays 0, which skips the copy/move question later.
        Dim lgProjektDaten As Long
        ' Size of the newly chosen folder as reported by GetFolderSize; any value above 0 rejects
        ' that folder.
        Dim lgMitarbeiterDatenAuftrageber As Long

        Try
            ' A True result from ShowCompletionNotice ends the handler before any dialog or
            ' database access.
            If DocumentTools.ShowCompletionNotice() Then Exit Sub

            Dim fAbfrage As frmAMSFrage = New frmAMSFrage
            Dim PfaMangDB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim result As DialogResult
            Dim pfad As String = InputBox.Text
            Dim pfadNeu As String = ""
            Dim bPathOK As Boolean = True
            Dim dummyb As Boolean = False
            ' A stored path that no longer exists on disk is blanked, and bPathOK records this so
            ' the later warning step knows the old location is gone; an empty path leaves bPathOK
            ' True.
            If pfad <> "" Then
                If Directory.Exists(pfad) = False Then
                    pfad = ""
                    bPathOK = False
                End If
            End If
            If pfad <> "" Then
                Dim di As DirectoryInfo = New DirectoryInfo(pfad)
                lgProjektDaten = CountExistingDocuments()
            End If
            ' The hint is built from up to three lookup texts: the first only when
            ' locMacIsWwServer is set and no path is entered, the joining text only if that first
            ' part was added, and the last text in every case.
            If DatabaseUpdater.AlreadyResolved Then
                Dim msgAdd As String = ""
                If SQLWerte.locMacIsWwServer And InputBox.Text = "" Then
                    msgAdd = ResourceStrings.LookupString(112017)
                End If
                If msgAdd <> "" Then
                    msgAdd = msgAdd & ResourceStrings.LookupString(113337)
                End If
                msgAdd = msgAdd & ResourceStrings.LookupString(113316)
                MsgBox(msgAdd)
            End If
            ' Reset clears settings left from an earlier use of the dialog before the description
            ' and start folder are set; a start folder is preselected only for an existing old
            ' path.
            FolderDialog.Reset()
            FolderDialog.Description = ResourceStrings.LookupString(113211)
            If pfad <> "" Then FolderDialog.SelectedPath = pfad

            result = FolderDialog.ShowDialog()
            ' Any result other than Cancel counts as confirmation here, and only then is the
            ' selected path taken.
            If result <> DialogResult.Cancel Then
                pfadNeu = FolderDialog.SelectedPath
                dummyb = True
            End If

            If dummyb Then
                Dim PDIN As DirectoryInfo = New DirectoryInfo(pfadNeu)
                ' A nonzero size from GetFolderSize refuses the chosen folder with a notice and
                ' ends the change.
                lgMitarbeiterDatenAuftrageber = DatabaseUpdater.GetFolderSize(PDIN)
                If lgMitarbeiterDatenAuftrageber > 0 Then
                    MsgBox(ResourceStrings.LookupString(113166), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    dummyb = False
                End If
            End If
            If dummyb Then
                ' When the old path was invalid but the database still lists documents, the user
                ' must press OK to continue; Cancel abandons the change.
                If bPathOK = False Then
                    If CountExistingDocuments() > 0 Then
                        If MsgBox(ResourceStrings.LookupString(113245), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then
                            dummyb = False
                        End If
                    End If
                End If
            End If

            If dummyb = True Then
                ' The new path is stored and its subfolders created before any transfer is
                ' offered.
                SaveStoredPath(pfadNeu)
                CreateSubfolders(pfadNeu)
                ' The copy-or-move question appears only when documents were counted at an
                ' existing old path.
                If lgProjektDaten > 0 Then
                    result = fAbfrage.ShowDialog()
                    If result <> DialogResult.Cancel Then
                        ' The new path is passed first and the old path second; the last argument
                        ' is True when MoveOption is checked and False otherwise.
                        If fAbfrage.MoveOption.Checked Then
                            amsDocsCopMov(pfadNeu, pfad, True, True)
                        Else
                            amsDocsCopMov(pfadNeu, pfad, True, False)
                        End If
                    End If
                End If
                ' Set once a new folder is accepted, also when no documents were transferred or
                ' the transfer question was cancelled.
                DocumentsCopied = True
            End If
            Exit Sub
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Adds the row counts of two lookup queries run on one DBDaten instance. The second HoleDaten
    ''' call replaces Tabelle, so the first count is taken before that call; for example, 3 rows
    ''' plus 2 rows gives 5. If the second query fails, the error is reported and the count gathered
    ''' so far is returned.
    ''' </summary>
    Private Function CountExistingDocuments() As Integer
        CountExistingDocuments = 0
        Try
            Dim PfaMangDB As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim strCmd As String = ResourceStrings.LookupString(118411)
            PfaMangDB.HoleDaten(strCmd, True, False)
            CountExistingDocuments = PfaMangDB.Tabelle.Rows.Count
            PfaMangDB.HoleDaten(ResourceStrings.LookupString(111090), True, False)
            CountExistingDocuments = CountExistingDocuments + PfaMangDB.Tabelle.Rows.Count
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Merges the uniform values of both query sets (GetUniformValue with True and with False) into
    ''' one common parent value. The mixed-marker lookup text stands for rows that disagree.
    ''' </summary>
    Private Function GetCommonValue() As String
        GetCommonValue = ""
        Dim bfertig As Boolean = False
        Try
            Dim strAlle As String = GetUniformValue(True)
            Dim strNur As String = GetUniformValue(False)
            ' If either set is mixed, the result is the marker; if both are empty, the result is
            ' empty. Either case returns before any string cutting.
            If strAlle = ResourceStrings.LookupString(21510) Or strNur = ResourceStrings.LookupString(21510) Then
                GetCommonValue = ResourceStrings.LookupString(21510)
                bfertig = True
            End If
            If bfertig = False Then
                If strAlle = "" Then
                    If strNur = "" Then
                        GetCommonValue = ""
                        bfertig = True
                    End If
                End If
            End If
            If bfertig Then Exit Function
            ' Drops one trailing separator text, then cuts at the last remaining separator, which
            ' keeps only the parent part: "A<sep>B<sep>" becomes "A<sep>B" and then "A". A value
            ' with no separator makes Substring get -1; the exception is reported and the result
            ' stays empty.
            If strAlle <> "" Then
                If strAlle.EndsWith(ResourceStrings.LookupString(22235)) Then
                    strAlle = strAlle.Substring(0, strAlle.Length - 1)
                End If

                strAlle = strAlle.Substring(0, strAlle.LastIndexOf(ResourceStrings.LookupString(22235)))
            End If
            If strNur <> "" Then
                If strNur.EndsWith(ResourceStrings.LookupString(22235)) Then
                    strNur = strNur.Substring(0, strNur.Length - 1)
                End If

                strNur = strNur.Substring(0, strNur.LastIndexOf(ResourceStrings.LookupString(22235)))
            End If
            ' An empty side takes the other side's parent; two non-empty parents give that parent
            ' when equal and the mixed marker when they differ.
            If strAlle = "" And strNur <> "" Then
                GetCommonValue = strNur
            ElseIf strNur = "" And strAlle <> "" Then
                GetCommonValue = strAlle
            ElseIf strNur <> "" And strAlle <> "" Then
                If strNur = strAlle Then
                    GetCommonValue = strNur
                Else
                    GetCommonValue = ResourceStrings.LookupString(21510)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Runs one of the two document queries (alle chooses which) and reads a looked-up column. It
    ''' returns that column's text when every row holds the same text, the mixed marker when any row
    ''' differs, and an empty string when there are no rows.
    ''' </summary>
    Private Function GetUniformValue(alle As Boolean) As String
        GetUniformValue = ""
        Try
            Dim frueherePfadMit As String = ""
            Dim strTitNr As String = ""
            If alle = True Then
                strTitNr = ResourceStrings.LookupString(118411)
            Else
                strTitNr = ResourceStrings.LookupString(111090)
            End If

            Dim PfaAMSAdatenVonTabelleOKDB As New lorreVel.DBDaten(AppGlobals.FDB)
            PfaAMSAdatenVonTabelleOKDB.HoleDaten(strTitNr, True, False)
            If PfaAMSAdatenVonTabelleOKDB.Tabelle.Rows.Count > 0 Then
                frueherePfadMit = PfaAMSAdatenVonTabelleOKDB.Tabelle.Rows(0)(ResourceStrings.LookupString(59683)).ToString
                ' The loop compares each row against the first row, so the first row matches
                ' itself; it stops at the first differing row.
                For Each zeile As DataRow In PfaAMSAdatenVonTabelleOKDB.Tabelle.Rows
                    If frueherePfadMit <> zeile(ResourceStrings.LookupString(59683)).ToString Then
                        GetUniformValue = ResourceStrings.LookupString(21510)
                    End If
                    If GetUniformValue = ResourceStrings.LookupString(21510) Then Exit For
                Next
                If GetUniformValue <> ResourceStrings.LookupString(21510) Then
                    GetUniformValue = frueherePfadMit
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Closes the form with DialogResult.Retry only when FileRenamer.RunChecks returns True;
    ''' otherwise the form stays open.
    ''' </summary>
    Private Sub OnRetryClicked(sender As Object, e As EventArgs) Handles FourthButton.Click
        If FileRenamer.RunChecks() Then
            Me.DialogResult = DialogResult.Retry
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the user presses OK; any other result of the box gives False.
    ''' </summary>
    Private Shared Function ConfirmAction() As Boolean
        ConfirmAction = False
        If MsgBox(ResourceStrings.LookupString(113426), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(112722)) = MsgBoxResult.Ok Then
            ConfirmAction = True
        End If
    End Function

    ''' <summary>
    ''' Swaps AmsVersion between 2015 and 2022 and leaves any other value unchanged, then closes
    ''' with Retry, the same result OnRetryClicked uses.
    ''' </summary>
    Private Sub OnOkClick(sender As Object, e As EventArgs) Handles OkButton.Click
        If DatabaseUpdater.AmsVersion = 2015 Then
            DatabaseUpdater.AmsVersion = 2022
        Else
            If DatabaseUpdater.AmsVersion = 2022 Then DatabaseUpdater.AmsVersion = 2015
        End If
        Me.DialogResult = DialogResult.Retry
        Close()
    End Sub

    ''' <summary>
    ''' Bei Tabwechsel Datumsfeld und Kombofeld in das Grid des neuen Tabs verschieben.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnTabChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainTabControl.SelectedIndexChanged
        ' With AmsVersion 2015, FifthButton is hidden and FourthButton is shown only on the first
        ' tab; for other versions both buttons keep their current state.
        If DatabaseUpdater.AmsVersion = 2015 Then
            FifthButton.Visible = False
            If MainTabControl.SelectedIndex = 0 Then
                FourthButton.Visible = True
            Else
                FourthButton.Visible = False
            End If
        End If
        ' iTabNr still holds the previously selected tab. Each tab's grid is found by a lookup
        ' prefix plus the tab index, so tab 2 uses the prefix followed by "2". The shared
        ' DateField and SelectionCombo are detached from the old grid only when that tab was past
        ' the first one, and are then added to the new grid hidden.
        If MainTabControl.SelectedIndex > 0 Then
            Dim oldGrid As DataGridView = DirectCast(MainTabControl.TabPages(iTabNr).Controls(ResourceStrings.LookupString(122522) & iTabNr), DataGridView)
            Dim newGrid As DataGridView = DirectCast(MainTabControl.TabPages(MainTabControl.SelectedIndex).Controls(ResourceStrings.LookupString(122522) & MainTabControl.SelectedIndex), DataGridView)

            If iTabNr > 0 Then
                DateField.Visible = False
                SelectionCombo.Visible = False
                oldGrid.Controls.Remove(DateField)
                oldGrid.Controls.Remove(SelectionCombo)
            End If
            DateField.Visible = False
            SelectionCombo.Visible = False

            newGrid.Controls.Add(DateField)
            newGrid.Controls.Add(SelectionCombo)
        End If

        ' Updated on every selection change, including a change to tab 0, so the next change knows
        ' which grid to detach the editors from.
        iTabNr = MainTabControl.SelectedIndex
    End Sub

    ''' <summary>
    ''' Reads the stored folder from the first row of a lookup query. A value equal to
    ''' ProjectFolderName alone is prefixed with AppDirectory; any other value is returned as
    ''' stored. No rows, an empty value or an error give an empty string.
    ''' </summary>
    Private Function LoadStoredFolderName() As String
        LoadStoredFolderName = ""
        Try
            Dim ordner As String = ""
            Dim ordnerDB As New lorreVel.DBDaten(AppGlobals.FDB)
            ordnerDB.HoleDaten(ResourceStrings.LookupString(112716), True, False)
            If ordnerDB.Tabelle.Rows.Count > 0 Then
                ordner = ordnerDB.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)).ToString
                If ordner <> "" Then
                    If ordner = ProjectFolderName Then ordner = DatabaseUpdater.AppDirectory & ordner
                End If
            End If
            LoadStoredFolderName = ordner
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            LoadStoredFolderName = ""
        End Try
    End Function

    ''' <summary>
    ''' Checks AppDirectory joined with DefaultFolderName, not the folder returned by
    ''' LoadStoredFolderName.
    ''' </summary>
    Private Function FolderExists() As Boolean
        FolderExists = False
        Try
            Dim di As DirectoryInfo = New DirectoryInfo(DatabaseUpdater.AppDirectory & DefaultFolderName)
            If di.Exists Then FolderExists = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            FolderExists = False
        End Try
    End Function

    ''' <summary>
    ''' Returns False both for a missing folder and for a path that makes DirectoryInfo throw; the
    ''' second case is reported first.
    ''' </summary>
    Private Function ProjectFolderExists() As Boolean
        ProjectFolderExists = False
        Try
            Dim di As DirectoryInfo
            If DatabaseUpdater.TemplatesPath = "" Then
                di = New DirectoryInfo(DatabaseUpdater.AppDirectory & ProjectFolderName)
            Else
                di = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
            End If
            If di.Exists Then ProjectFolderExists = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ProjectFolderExists = False
        End Try
    End Function

    ''' <summary>
    ''' DirectoryInfo.Create does nothing when the folder already exists, so an existing folder also
    ''' returns True; only an exception gives False.
    ''' </summary>
    Private Function CreateDefaultFolder() As Boolean
        CreateDefaultFolder = True
        Try
            Dim di As DirectoryInfo = New DirectoryInfo(DatabaseUpdater.AppDirectory & DefaultFolderName)
            di.Create()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CreateDefaultFolder = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the name into the first row of the settings query and saves through Speichern; an
    ''' empty name is replaced by DefaultFolderName. With no rows, Rows(0) throws, so the result is
    ''' False after reporting.
    ''' </summary>
    Private Function SaveFolderName(ordnerName As String) As Boolean
        SaveFolderName = True
        Dim ordnerDB As New lorreVel.DBDaten(AppGlobals.FDB)
        Try
            ordnerDB.HoleDaten(ResourceStrings.LookupString(112716), True, False)
            If ordnerName = "" Then ordnerName = DefaultFolderName
            ordnerDB.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)) = ordnerName
            ordnerDB.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            SaveFolderName = False
        End Try
    End Function

    ''' <summary>
    ''' Creates the same folder that ProjectFolderExists checks; an existing folder is left as it is
    ''' and counts as success.
    ''' </summary>
    Private Function CreateProjectFolder() As Boolean
        CreateProjectFolder = True
        Try
            Dim di As DirectoryInfo
            If DatabaseUpdater.TemplatesPath = "" Then
                di = New DirectoryInfo(DatabaseUpdater.AppDirectory & ProjectFolderName)
            Else
                di = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
            End If
            di.Create()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CreateProjectFolder = False
        End Try
    End Function

    ''' <summary>
    ''' Counts only the files directly inside the project folder, not files in subfolders. A missing
    ''' folder makes GetFiles throw, so the result is 0 after reporting.
    ''' </summary>
    Private Function CountFiles(pfad As String) As Integer
        CountFiles = 0
        Try
            Dim di As DirectoryInfo
            If DatabaseUpdater.TemplatesPath = "" Then
                di = New DirectoryInfo(DatabaseUpdater.AppDirectory & ProjectFolderName)
            Else
                di = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
            End If
            CountFiles = di.GetFiles().Count()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CountFiles = 0
        End Try
    End Function

    ''' <summary>
    ''' Shows frmAuswahl with only btn3 visible and a message naming the project folder's full path.
    ''' A non-empty zusatz is placed between two copies of the same lookup text before the closing
    ''' text. Size scales with UiScale; for example, 1.5 gives a width of 900 and a height of 330.
    ''' </summary>
    Private Sub ShowFileSelection(Optional zusatz As String = "")
        Dim di As DirectoryInfo
        Dim meldung As String
        Dim auswahl As frmAuswahl
        If DatabaseUpdater.TemplatesPath = "" Then
            di = New DirectoryInfo(DatabaseUpdater.AppDirectory & ProjectFolderName)
        Else
            di = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
        End If
        meldung = ResourceStrings.LookupString(113062) & di.FullName & ResourceStrings.LookupString(14645)
        If zusatz <> "" Then meldung = meldung & ResourceStrings.LookupString(29612) & zusatz & ResourceStrings.LookupString(29612)
        meldung &= ResourceStrings.LookupString(112994)
        auswahl = New frmAuswahl
        With auswahl
            .strHelp = ResourceStrings.LookupString(114343)
            .Text = ResourceStrings.LookupString(114346)
            .lblAuswahl.Text = meldung
            .btn1.Visible = False
            .btn2.Visible = False
            .btn3.Text = ResourceStrings.LookupString(603)
            .btn3.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image.Tag = ResourceStrings.LookupString(29917)
            .Width = CInt(600 * DatabaseUpdater.UiScale)
            .frmHeight = CInt(220 * DatabaseUpdater.UiScale)
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Called by CheckProjectFolder when creating the project folder failed, to show the path that
    ''' was attempted.
    ''' </summary>
    Private Sub ShowFolderPath()
        Dim di As DirectoryInfo
        Dim meldung As String
        If DatabaseUpdater.TemplatesPath = "" Then
            di = New DirectoryInfo(DatabaseUpdater.AppDirectory & ProjectFolderName)
        Else
            di = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
        End If
        meldung = ResourceStrings.LookupString(114306) & di.FullName
        MsgBox(meldung, , ResourceStrings.LookupString(114252))
    End Sub

    Private Sub ShowDefaultFolderMessage()
        Dim meldung As String = ResourceStrings.LookupString(114576) & DefaultFolderName
        MsgBox(meldung, , ResourceStrings.LookupString(29299))
    End Sub

    ''' <summary>
    ''' With no stored name, DefaultFolderName is saved, its folder created and the name read back.
    ''' With a stored name, only AppDirectory joined with DefaultFolderName is checked, and a notice
    ''' appears if it is missing.
    ''' </summary>
    Private Function EnsureStoredFolder() As Boolean
        EnsureStoredFolder = False
        Try
            Dim ordner As String = LoadStoredFolderName()
            If ordner = "" Then
                SaveFolderName("")
                CreateDefaultFolder()
                ordner = LoadStoredFolderName()
            Else
                If Not FolderExists() Then ShowDefaultFolderMessage()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            EnsureStoredFolder = False
        End Try
    End Function

    ''' <summary>
    ''' A missing project folder is created; if creation fails, the attempted path is shown, and
    ''' otherwise the file selection prompt follows. An existing folder whose direct file count is
    ''' not 89 also gets the prompt, with both counts in the text: 87 files shows 89 and 87.
    ''' </summary>
    Private Function CheckProjectFolder() As Boolean
        CheckProjectFolder = False
        Try
            Dim di As DirectoryInfo
            If DatabaseUpdater.TemplatesPath = "" Then
                di = New DirectoryInfo(DatabaseUpdater.AppDirectory & ProjectFolderName)
            Else
                di = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
            End If
            If Not di.Exists Then
                If Not CreateProjectFolder() Then
                    ShowFolderPath()
                Else
                    ShowFileSelection("")
                End If
            Else
                If CountFiles(di.ToString) <> 89 Then ShowFileSelection(ResourceStrings.LookupString(114432) & 89 & ResourceStrings.LookupString(114531) & CountFiles(DatabaseUpdater.TemplatesPath))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CheckProjectFolder = False
        End Try
    End Function

    ''' <summary>
    ''' Opens a named destination in the help PDF through lorreVel.Hilfe.
    ''' </summary>
    Private Sub OnHelpLinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles HelpLinkLabel.LinkClicked
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(114517))
    End Sub

    ''' <summary>
    ''' Reloads the daily Ams appointments into DicTAms and AnzahlTAms from the start, end and lead
    ''' settings, refreshes the daily display only when Tagesanzeige is on, and stores the form size
    ''' in My.Settings.frmAmsSize.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As CancelEventArgs) Handles Me.FormClosing
        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTAms, DatabaseUpdater.TagesTermine.AnzahlTAms, My.Settings.TagesAmsAnfang, My.Settings.TagesAmsEnde, My.Settings.TagesAmsVoraus, TerminArt.Ams)
        If My.Settings.Tagesanzeige Then
            DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        End If
        My.Settings.frmAmsSize = Size
    End Sub

    ''' <summary>
    ''' When AlreadyResolved is set or AmsVersion is 2015, only the message is shown. Otherwise
    ''' frmAuswahl offers three buttons: iAuswahl 0 shows the message, 1 opens SelectTemplateFolder,
    ''' and 2 or higher does nothing.
    ''' </summary>
    Private Sub OnHelpRequested(sender As Object, e As EventArgs) Handles FifthButton.Click
        If DatabaseUpdater.AlreadyResolved Or DatabaseUpdater.AmsVersion = 2015 Then
            MsgBox(GetMessageText(0), , ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        Dim auswahl As New frmAuswahl
        With auswahl
            .Text = ResourceStrings.LookupString(113907)
            .lblAuswahl.Text = ResourceStrings.LookupString(113716)
            .btn1.Text = ResourceStrings.LookupString(50757)
            .btn2.Text = ResourceStrings.LookupString(113772)
            .btn3.Text = ResourceStrings.LookupString(546)
            .strTool1 = ResourceStrings.LookupString(113757)
            .strTool2 = ResourceStrings.LookupString(114095)
            .strTool3 = ResourceStrings.LookupString(8446)
            .btn1.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn1.Image.Tag = ResourceStrings.LookupString(29917)
            .btn2.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn2.Image.Tag = ResourceStrings.LookupString(29917)
            .btn3.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .btn3.Image.Tag = ResourceStrings.LookupString(29917)
            auswahl.ShowDialog()
            If auswahl.iAuswahl < 2 Then
                If auswahl.iAuswahl = 0 Then
                    MsgBox(GetMessageText(0), , ResourceStrings.LookupString(29299))
                ElseIf auswahl.iAuswahl = 1 Then
                    SelectTemplateFolder()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Index 1 puts a second lookup text in front of the base text; 0, 2 and any other index return
    ''' the base text unchanged.
    ''' </summary>
    Private Function GetMessageText(index As Integer) As String
        GetMessageText = ResourceStrings.LookupString(114060)
        Select Case index
            Case 0
            Case 1
                GetMessageText = ResourceStrings.LookupString(107415) & GetMessageText
            Case 2
        End Select
    End Function

    ''' <summary>
    ''' True only when the project folder exists and holds at least one file directly; an exception
    ''' here is swallowed and leaves False.
    ''' </summary>
    Private Function HasProjectFiles() As Boolean
        HasProjectFiles = False
        Try
            If ProjectFolderExists() Then
                If CountFiles(DatabaseUpdater.TemplatesPath) > 0 Then HasProjectFiles = True
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' With AlreadyResolved set, non-admins get a message and nothing opens, while admins get the
    ''' SQL server dialog on its details tab. Otherwise the settings form opens on the report tab
    ''' with AmsPart1TextBox focused. UpdateAmsButton runs after either dialog closes, but not after
    ''' the admin refusal, which exits first.
    ''' </summary>
    Private Sub OnSettingsClicked(sender As Object, e As EventArgs) Handles SettingsButton.Click
        If DatabaseUpdater.AlreadyResolved Then
            If Not clsLicense.checkUserIsAdmin(False) Then
                MsgBox(ResourceStrings.LookupString(107478))
                Exit Sub
            End If
            Dim sqlAuswahl As New frmSqlServerAuswahl
            sqlAuswahl.DetailsTabPage.Visible = True
            sqlAuswahl.OptionsTabs.SelectedTab = sqlAuswahl.DetailsTabPage
            sqlAuswahl.ShowDialog()
        Else
            Dim einstellungen As New frmWwEinstellungen
            einstellungen.MainTabs.SelectedTab = einstellungen.ReportTab
            einstellungen.AmsPart1TextBox.Select()
            einstellungen.ShowDialog()
        End If
        UpdateAmsButton()
    End Sub

#End Region

End Class
