' Handles the actions behind the step controls of a construction-process form: it runs step
' buttons, copies sample or template documents into the project folder and opens protocol forms.
' Button clicks come in through FolderButton_Click, which uses the parent control's name to pick a
' step and the button's name to pick an action. It then uses DatabaseUpdater.AmsVersion to choose
' between two transfer paths and between HandleControlClick and HandleStandardStep. The project
' root is InputBox.Text, and ProcessState 2 is the only state in which documents are created and
' indicators or status refreshed. Document records are rows added to a DBDaten table that is
' loaded by extension code (ComposeExtCode) and saved at the end of each transfer.
Imports System.IO
Imports lorreVel
Imports Basisklassen
Partial Public Class AmsConstructionForm
    Inherits Wegweiser.frmParGrand

    ''' <summary>
    ''' Converts the control's Tag to an integer and runs the action for that step number; numbers
    ''' not listed fall through and do nothing. A Tag that is Nothing becomes 0 and does nothing,
    ''' while a non-numeric Tag throws and is reported by the catch. Most cases open a form or tab,
    ''' then call the status refresh for that step, so the step's state shows any change made in the
    ''' form. For example, Tag "56" opens the Gefahrstoff tab and then calls RefreshStatusFor56.
    ''' </summary>
    Private Sub HandleStandardStep(e As AmsControl)
        Dim bewertung As Boolean
        Try
            Dim aktTag As Integer = CInt(e.Tag)
            Select Case aktTag
                Case 6
                    ' The overview form only opens if the user confirms with OK; Cancel leaves
                    ' everything unchanged.
                    If MsgBox(ResourceStrings.LookupString(122730), vbOKCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Ok Then
                        Dim frm As New frmUeber
                        frm.OrgUnit = AppGlobals.CurrentUserLevel.ToString
                        frm.OverViewProcess = True
                        ' The shared current tab is set before the dialog opens, so code that
                        ' reads it while the dialog runs sees this tab.
                        PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Unfaelle
                        ' Fade-in comes before the modal ShowDialog and fade-out after it returns,
                        ' so the two calls always pair around the dialog.
                        FadeEffect.BeginFadeIn(Me, False)
                        frm.ShowDialog()
                        FadeEffect.BeginFadeOut(Me)
                    End If
                Case 16
                    ' The ByRef flag is reset to False inside OpenProtocols before anything else
                    ' happens.
                    OpenProtocols(ResourceStrings.LookupString(115513), bewertung)
                    ' Status is refreshed only in ProcessState 2, the only state in which
                    ' OpenProtocols creates a new record.
                    If ProcessState = 2 Then
                        RefreshEntryStatus(False)
                    End If
                Case 25
                    If MsgBox(ResourceStrings.LookupString(122103), vbOKCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Ok Then
                        clsIpv.startIpv(ResourceStrings.LookupString(121898), True)
                    End If
                Case 35
                    MsgBox(ResourceStrings.LookupString(122262))
                Case 37
                    If MsgBox(ResourceStrings.LookupString(122330), vbOKCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Ok Then
                        clsIpv.startIpv(ResourceStrings.LookupString(122221), False)
                    End If
                Case 41 ' Aushang
                    Dim aushang As New frmAushang
                    FadeEffect.BeginFadeIn(Me, False)
                    aushang.ShowDialog()
                    ' Reads one row set first; with no rows the user gets a message and the sub
                    ' returns before any dialog or fade effect starts.
                    RefreshPhotoStatus()
                    FadeEffect.BeginFadeOut(Me)
                Case 42
                    Dim DB As New lorreVel.DBDaten(AppGlobals.FDB)
                    DB.HoleDaten(ResourceStrings.LookupString(115493), False, False)
                    If DB.Tabelle.Rows.Count = 0 Then
                        MsgBox(ResourceStrings.LookupString(115577))
                        Exit Sub
                    End If
                    Dim frm As New frmUeber
                    frm.OrgUnit = AppGlobals.CurrentUserLevel.ToString
                    frm.OverViewProcess = True
                    PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter
                    ' The employee filter is the looked-up prefix plus one column value from the
                    ' first returned row only; any further rows are ignored.
                    frm.maFktFilter = ResourceStrings.LookupString(114837) & DB.Tabelle.Rows(0).Item(ResourceStrings.LookupString(12793)).ToString
                    FadeEffect.BeginFadeIn(Me, False)
                    frm.ShowDialog()
                    ' Refresh runs after the dialog closes but before fade-out, so the updated
                    ' status is in place when the form becomes active again.
                    RefreshStatusFromQuery()
                    FadeEffect.BeginFadeOut(Me)
                Case 50
                Case 56 ' Gefahrstoff
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Gefahrstoff, Me, 0)
                    RefreshStatusFor56()
                Case 59 ' Nachunternehmer
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Nachunternehmer, Me, 0)
                    RefreshStatusFor59()
                ' The message is shown before the employee tab opens, and the modal message box
                ' blocks until the user dismisses it.
                Case 67
                    MsgBox(ResourceStrings.LookupString(115367))
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Mitarbeiter, Me, 0)
                    RefreshStatusFor67()
                Case 68
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Qualifikationen, Me, 0)
                    RefreshStatusFor68()
                Case 69
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Schulungen, Me, 0)
                    RefreshStatusFor69()
                Case 70
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.UnterwNachweis, Me, 0)
                    RefreshStatusFor70()
                Case 72
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Unterweisungen, Me, 0)
                    RefreshStatusFor72()
                ' Case order inside the Select does not matter because each tag value appears only
                ' once.
                Case 71
                    MsgBox(ResourceStrings.LookupString(115267))
                    PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Mitarbeiter, Me, 0)
                    RefreshStatusFor71()
                Case 73
                    If MsgBox(ResourceStrings.LookupString(121887), vbOKCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Ok Then
                        clsIpv.startIpv(ResourceStrings.LookupString(122297), True)
                    End If
            End Select

        Catch ex As Exception
            ' Every failure in the step actions is reported through jvErr with the same looked-up
            ' caption that the other handlers here use.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Handles the document-transfer button for the named step control when AmsVersion is 2015. If
    ''' no record exists for the step's extension code and exactly one sample document is proposed,
    ''' ProcessState 2 copies that file into the project subfolder, opens it, adds a record and
    ''' turns the indicator on. In every other case the document-management dialog is opened, and
    ''' the indicator is set from the number of documents it reports.
    ''' </summary>
    Private Sub TransferSampleDocuments(e As String)
        Try
            Dim vorlage As String = ""
            ' A project path with this prefix stops here with a notice, before any database or
            ' file access.
            If InputBox.Text.StartsWith(ResourceStrings.LookupString(114832)) Then
                ShowSecondNotice()
                Exit Sub
            End If

            ' AMD is the file-name suffix appended to the sample name; it starts as _pathOne and
            ' is replaced below only for particular sample names.
            Dim AMD As String = _pathOne
            Dim co As String = ""
            ' If no control matches the name, the first member access on uplU throws and the catch
            ' reports it.
            Dim uplU As AmsControl = FindControlByName(e)
            Dim eExt As String = ComposeExtCode(e)
            Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
            ds.HoleDaten(ResourceStrings.LookupString(114830) & eExt, True, False)
            ' Both conditions are always evaluated: no existing record and exactly one proposed
            ' sample. Zero or several samples, or an existing record, all go to the dialog branch.
            ' If the condition holds but ProcessState is not 2, nothing is copied and only the
            ' save at the end runs.
            If ds.AnzahlZeilen = 0 And uplU.LiMusterDocs.Count = 1 Then ' Wenn die Daten für den neuen Dokumentennummern nicht bereits existieren und ein Musterdokument vorgeschlagen wuerde
                If ProcessState = 2 Then
                    If uplU.LiMusterDocs.Count > 0 Then
                        co = uplU.LiMusterDocs(0)
                        ' Sample names containing either looked-up text use a different suffix
                        ' instead of _pathOne.
                        If co.Contains(ResourceStrings.LookupString(125923)) Or co.Contains(ResourceStrings.LookupString(120388)) Then
                            AMD = ResourceStrings.LookupString(42993)
                        End If

                        ' vorlage keeps the name as listed, before the Replace below, and that
                        ' unmodified name is what the record stores.
                        vorlage = co

                        ' The cleaned name picks the source folder (through BildePfad) and is also
                        ' the copied file's name; the source path is folder plus name plus suffix.
                        co = co.Replace(ResourceStrings.LookupString(114885), "")
                        Dim TstPfad As String = BildePfad(co) & co & AMD
                        If AppGlobals.FileExists(TstPfad) Then
                            ' The copy overwrites any file of the same name in the project
                            ' subfolder, and the copied file is then opened with the application
                            ' associated with it.
                            System.IO.File.Copy(TstPfad, InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235) & co & AMD, True)
                            Process.Start(InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235) & co & AMD)
                            ' The new row records the file name, this machine's host name, the
                            ' target folder, the original sample name, two fixed marker values and
                            ' the extension code. It is only added to the in-memory table here and
                            ' is written by Speichern at the end.
                            Dim DsNr As DataRow = ds.Tabelle.NewRow
                            DsNr.Item(ResourceStrings.LookupString(80282)) = co & AMD
                            DsNr.Item(ResourceStrings.LookupString(114882)) = System.Net.Dns.GetHostName
                            DsNr.Item(ResourceStrings.LookupString(59683)) = InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235)
                            DsNr.Item(ResourceStrings.LookupString(114739)) = vorlage
                            DsNr.Item(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(114748)
                            DsNr.Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(114725)
                            DsNr.Item(ResourceStrings.LookupString(114733)) = eExt
                            ds.Tabelle.Rows.Add(DsNr)
                            uplU.AmsCircle.Image = _imageOn
                            uplU.DocumentCheckBox.Enabled = True
                            uplU.WegDokButton.Text = ResourceStrings.LookupString(68467)
                            ' The traffic-light choice moves from red to yellow once a document
                            ' exists; a green or yellow choice is left as it is.
                            If uplU.RedRadioButton.Checked Then
                                uplU.YellowRadioButton.Checked = True
                            End If
                        Else
                            ' When the source sample is missing, the user sees its full path and
                            ' no row is added.
                            MsgBox(ResourceStrings.LookupString(114711) & TstPfad & ResourceStrings.LookupString(114690))
                        End If
                    End If

                End If
            Else
                Dim frm As New frmDokuVerwaltung
                frm.Tabelle = ResourceStrings.LookupString(114725)
                frm.ExtNr = ComposeExtCode(e)
                frm.Aufruftext = ResourceStrings.LookupString(115072) & e
                frm.amsPfad = InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235)
                frm.PrmSt = ProcessState
                frm.AMSSeldarioSchritt = ResourceStrings.LookupString(115170) & e
                ' The proposed names are cleaned in place, so the control's own list keeps the
                ' cleaned names for later calls.
                For i As Integer = 0 To uplU.LiMusterDocs.Count - 1
                    uplU.LiMusterDocs(i) = uplU.LiMusterDocs(i).Replace(ResourceStrings.LookupString(114885), "")
                Next
                frm.LiVorhanden = uplU.LiMusterDocs

                FadeEffect.BeginFadeIn(Me, False)
                frm.ShowDialog()
                ' Both conditions are evaluated; the indicator turns on only if the dialog reports
                ' at least one document and the process is in state 2.
                If frm.anzahlDokumente > 0 And ProcessState = 2 Then
                    uplU.AmsCircle.Image = _imageOn
                    uplU.DocumentCheckBox.Enabled = True
                    uplU.WegDokButton.Text = ResourceStrings.LookupString(68467)
                    If uplU.RedRadioButton.Checked Then
                        uplU.YellowRadioButton.Checked = True
                    End If
                Else
                    If ProcessState = 2 Then
                        uplU.WegDokButton.Text = ResourceStrings.LookupString(71421)
                        uplU.AmsCircle.Image = _imageOff
                        ' The checkbox is cleared and disabled only when the other own-document
                        ' button also shows the "off" text and the AMS button does not show the
                        ' "on" text; otherwise it keeps its state.
                        If uplU.EigDokButton.Text = ResourceStrings.LookupString(71421) And uplU.AmsDokButton.Text <> ResourceStrings.LookupString(68467) Then
                            uplU.DocumentCheckBox.Checked = False
                            uplU.DocumentCheckBox.Enabled = False
                        End If
                    End If
                End If
                FadeEffect.BeginFadeOut(Me)
            End If
            ' Saving runs after either branch, so a row added in the copy branch is written here;
            ' an early exit above skips the save.
            ds.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Works like TransferSampleDocuments but for versions other than 2015. Samples are found in
    ''' DatabaseUpdater.TemplatesPath by file-name prefix, a duplicate check on the first five
    ''' characters runs before copying, and records are tagged with a different table marker.
    ''' </summary>
    Private Sub TransferUploadDocuments(e As String)
        Try
            Dim FileName As String = ""

            If InputBox.Text.StartsWith(ResourceStrings.LookupString(114832)) Then
                ShowSecondNotice()
                Exit Sub
            End If

            Dim uplU As AmsControl = FindControlByName(e)
            ' The control's font is set to the shared standard font each time a transfer starts.
            uplU.Font = modShared.gFntStd


            Dim eExt As String = ComposeExtCode(e)
            Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
            ds.HoleDaten(ResourceStrings.LookupString(115181) & eExt, True, False)
            If ds.AnzahlZeilen = 0 And uplU.LiMusterDocs.Count = 1 Then ' Wenn die Daten für den neuen Dokumentennummern nicht bereits existieren und ein Musterdokument vorgeschlagen wuerde
                If ProcessState = 2 Then
                    If uplU.LiMusterDocs.Count > 0 Then
                        ' The proposed entry acts as a prefix: the first template file whose name
                        ' starts with it replaces it with the full file name. If no file matches,
                        ' the bare entry stays and the FileExists check below decides what
                        ' happens.
                        Dim frsaegen = uplU.LiMusterDocs(0)
                        Dim di As DirectoryInfo = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
                        For Each frx As FileInfo In di.GetFiles()
                            If frx.Name.StartsWith(frsaegen) Then
                                frsaegen = frx.Name
                                Exit For
                            End If
                        Next
                        Dim TstPfad As String = DatabaseUpdater.TemplatesPath & ResourceStrings.LookupString(22235) & frsaegen
                        If AppGlobals.FileExists(TstPfad) Then

                            ' Kontrolle, ob der Eintrag zu diesem Control bereits vorhanden ist
                            If _names.Contains(frsaegen.Substring(0, 5)) Then
                                MsgBox(ResourceStrings.LookupString(114976) & DatabaseUpdater.TemplatesPath & ResourceStrings.LookupString(22235) & frsaegen.Substring(0, 5) & ResourceStrings.LookupString(115070))
                                Exit Sub
                            Else
                                System.IO.File.Copy(TstPfad, InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235) & frsaegen, True)
                                Process.Start(InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235) & frsaegen)
                                Dim DsNr As DataRow = ds.Tabelle.NewRow
                                DsNr.Item(ResourceStrings.LookupString(80282)) = frsaegen
                                DsNr.Item(ResourceStrings.LookupString(114882)) = System.Net.Dns.GetHostName
                                DsNr.Item(ResourceStrings.LookupString(59683)) = InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235)
                                ' The stored sample name is the file name cut at the last
                                ' occurrence of the looked-up separator. If that separator is
                                ' absent, LastIndexOf returns -1, Substring throws and no row is
                                ' saved.
                                DsNr.Item(ResourceStrings.LookupString(114739)) = frsaegen.Substring(0, frsaegen.LastIndexOf(ResourceStrings.LookupString(22237)))
                                DsNr.Item(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(114748)
                                ' This table marker matches the one passed to the dialog below and
                                ' to setButtonEnability by the caller; it differs from the marker
                                ' used for sample documents.
                                DsNr.Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(67670)
                                DsNr.Item(ResourceStrings.LookupString(114733)) = eExt
                                ds.Tabelle.Rows.Add(DsNr)
                                uplU.AmsCircle.Image = _imageOn
                                uplU.DocumentCheckBox.Enabled = True
                                uplU.WegDokButton.Text = ResourceStrings.LookupString(68467)
                                If uplU.RedRadioButton.Checked Then
                                    uplU.YellowRadioButton.Checked = True
                                End If
                            End If

                        Else
                            ' A missing template produces an information message that shows both
                            ' the expected path and the templates folder.
                            MsgBox(ResourceStrings.LookupString(116333) & TstPfad & ResourceStrings.LookupString(116666) & DatabaseUpdater.TemplatesPath & ResourceStrings.LookupString(116616), MsgBoxStyle.Information, ResourceStrings.LookupString(115887))
                        End If

                    End If
                End If
            Else
                Dim frm As New frmDokuVerwaltung
                frm.Tabelle = ResourceStrings.LookupString(67670)
                frm.ExtNr = ComposeExtCode(e)
                frm.Aufruftext = ResourceStrings.LookupString(115072) & e
                frm.amsPfad = InputBox.Text & FirstSubfolderName & ResourceStrings.LookupString(22235)
                frm.PrmSt = ProcessState
                frm.AMSSeldarioSchritt = ResourceStrings.LookupString(115170) & e
                ' Builds full template paths for the dialog instead of changing the control's
                ' list; the templates folder is re-read for each proposed entry.
                Dim liVorh As New List(Of String)
                For i As Integer = 0 To uplU.LiMusterDocs.Count - 1

                    Dim di As DirectoryInfo = New DirectoryInfo(DatabaseUpdater.TemplatesPath)
                    For Each fr As FileInfo In di.GetFiles()
                        If fr.Name.StartsWith(uplU.LiMusterDocs(i)) Then
                            FileName = fr.Name
                            ' A matching file that both starts with one looked-up text and ends
                            ' with another is skipped, and the search goes on to the next file;
                            ' any other match ends the search.
                            If Not (fr.Name.StartsWith(ResourceStrings.LookupString(69239)) And fr.Name.EndsWith(ResourceStrings.LookupString(51847))) Then
                                Exit For
                            Else
                                FileName = ""
                            End If
                        End If
                    Next
                    ' Entries with no usable match add nothing, so the dialog may get fewer paths
                    ' than there are proposed entries.
                    If FileName <> "" Then
                        liVorh.Add(DatabaseUpdater.TemplatesPath & ResourceStrings.LookupString(22235) & FileName)
                        ' FileName is reset so a match for one entry cannot carry over to the
                        ' next.
                        FileName = ""
                    End If

                Next
                frm.LiVorhanden = liVorh
                FadeEffect.BeginFadeIn(Me, False)
                frm.ShowDialog()
                ' Uses the same indicator rules as the sample-document dialog: on only with at
                ' least one document in state 2, otherwise off in state 2.
                If frm.anzahlDokumente > 0 And ProcessState = 2 Then
                    uplU.AmsCircle.Image = _imageOn
                    uplU.DocumentCheckBox.Enabled = True
                    uplU.WegDokButton.Text = ResourceStrings.LookupString(68467)
                    If uplU.RedRadioButton.Checked Then
                        uplU.YellowRadioButton.Checked = True
                    End If
                Else
                    If ProcessState = 2 Then
                        uplU.WegDokButton.Text = ResourceStrings.LookupString(71421)
                        uplU.AmsCircle.Image = _imageOff
                        If uplU.EigDokButton.Text = ResourceStrings.LookupString(71421) And uplU.AmsDokButton.Text <> ResourceStrings.LookupString(68467) Then
                            uplU.DocumentCheckBox.Checked = False
                            uplU.DocumentCheckBox.Enabled = False
                        End If
                    End If
                End If
                FadeEffect.BeginFadeOut(Me)
            End If
            ' Saves a row added in the copy branch; the duplicate refusal and the early notice
            ' return before this line.
            ds.Speichern("", Nothing)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Looks up protocol records for the step's extension code. If any exist, the
    ''' document-management dialog opens with the step name as its only entry. If none exist and
    ''' ProcessState is 2, a form is generated into the project document folder and a record for it
    ''' is saved at once.
    ''' </summary>
    Private Sub OpenProtocols(e As String, ByRef blnDummy As Boolean)
        Try
            Dim liVorh As New List(Of String)
            Dim eExtSeldario As String = ComposeExtCode(e)
            Dim protPfad As String = ""
            ' The ByRef flag is always set to False first, so callers see False even when an error
            ' follows.
            blnDummy = False

            Dim ds As New lorreVel.DBDaten(AppGlobals.FDB)
            ds.HoleDaten(ResourceStrings.LookupString(36818) & eExtSeldario, True, False)
            If ds.AnzahlZeilen > 0 Then
                Dim frm As New frmDokuVerwaltung
                frm.Tabelle = ResourceStrings.LookupString(115870)
                frm.ExtNr = ComposeExtCode(e)
                frm.Aufruftext = ResourceStrings.LookupString(115846) & e
                ' Protocols go to DocumentFolderName under the project path, not to the subfolder
                ' used by the document transfers.
                frm.amsPfad = InputBox.Text & DocumentFolderName & ResourceStrings.LookupString(22235)
                frm.PrmSt = ProcessState
                frm.AMSSeldarioSchritt = ResourceStrings.LookupString(115960) & e

                Dim llDokus As List(Of String) = New List(Of String)
                llDokus.Add(e)
                frm.LiVorhanden = llDokus
                FadeEffect.BeginFadeIn(Me, False)
                frm.ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            Else
                If ProcessState = 2 Then
                    ' OpenFormTemplate fills protPfad through its ByRef parameter; if it stays
                    ' empty, no form was produced and no record is written.
                    OpenFormTemplate(e, InputBox.Text & DocumentFolderName & ResourceStrings.LookupString(22235), 0, protPfad)
                    ' The last part of the split path is the generated file's name; for example, a
                    ' path that splits into three parts gives zg(2).
                    Dim zg() As String = Split(protPfad, ResourceStrings.LookupString(22235))
                    If protPfad.Length > 0 Then
                        Dim DsNr As DataRow = ds.Tabelle.NewRow
                        DsNr.Item(ResourceStrings.LookupString(52211)) = zg(zg.Length - 1)
                        DsNr.Item(ResourceStrings.LookupString(114882)) = System.Net.Dns.GetHostName
                        DsNr.Item(ResourceStrings.LookupString(59683)) = InputBox.Text & DocumentFolderName & ResourceStrings.LookupString(22235)
                        ' The stored sample name is the file name without its last four
                        ' characters, so a 12-character name keeps its first 8; a name shorter
                        ' than four characters throws and is reported.
                        DsNr.Item(ResourceStrings.LookupString(114739)) = zg(zg.Length - 1).Substring(0, zg(zg.Length - 1).Length - 4)
                        DsNr.Item(ResourceStrings.LookupString(34775)) = ResourceStrings.LookupString(114748)
                        DsNr.Item(ResourceStrings.LookupString(80362)) = ResourceStrings.LookupString(115870)
                        DsNr.Item(ResourceStrings.LookupString(114733)) = ComposeExtCode(e)
                        ds.Tabelle.Rows.Add(DsNr)
                        ' This branch saves immediately, while the branch for existing records
                        ' saves nothing.
                        ds.Speichern("", Nothing)
                    End If
                End If


            End If
            For Each DataRow As DataRow In ds.Tabelle.Rows
                Dim DokNr As String = DataRow.Item(ResourceStrings.LookupString(114739)).ToString
                protPfad = DataRow.Item(ResourceStrings.LookupString(59683)).ToString & DokNr & _pathOne
                liVorh.Add(DokNr)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Chooses a numeric form code from the step name and passes it with the full target path to
    ''' clsFormularausgabe.Formularoeffnen, which returns the produced path through prot. The code
    ''' is 10 for one step name, 7 for either of two others and 0 otherwise. A wait cursor is shown
    ''' while this runs.
    ''' </summary>
    Private Sub OpenFormTemplate(e As String, Prfd As String, aq As Integer, ByRef prot As String)
        Dim icc As Integer = 0
        Try
            Dim frmL As New clsFormularausgabe

            Me.Cursor = Cursors.WaitCursor
            If e = ResourceStrings.LookupString(115945) Then
                icc = 10
            End If
            If e = ResourceStrings.LookupString(68448) Or e = ResourceStrings.LookupString(115513) Then
                icc = 7
            End If

            ' The looked-up text in the step name is replaced before the name is appended to the
            ' folder path, so the path uses the changed form of the name.
            e = e.Replace(ResourceStrings.LookupString(22237), ResourceStrings.LookupString(34798))
            Prfd = Prfd & e
            frmL.Formularoeffnen(icc, Prfd, aq, prot)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' The cursor is reset after the Try block, so the default cursor comes back even when the
        ' form could not be opened.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A single handler covers the DataError events of eleven grids. Because the event is handled,
    ''' no grid shows its own error dialog: columns 4 and 5 get a message, and data errors in other
    ''' columns are dropped without notice.
    ''' </summary>
    Private Sub Grid_DataError(e As Object, g As DataGridViewDataErrorEventArgs) Handles StepGrid1.DataError, StepGrid2.DataError, StepGrid3.DataError, StepGrid4.DataError, StepGrid5.DataError, FifthGrid.DataError, StepGrid7.DataError, MainGrid.DataError, SecondGrid.DataError, ThirdGrid.DataError, FourthGrid.DataError
        If g.ColumnIndex = 4 Or g.ColumnIndex = 5 Then
            MsgBox(ResourceStrings.LookupString(115925))
        End If
    End Sub

    Private Sub Grid_KeyUp(e As Object, g As KeyEventArgs) Handles StepGrid1.KeyUp, StepGrid2.KeyUp, StepGrid3.KeyUp, StepGrid4.KeyUp, StepGrid5.KeyUp, FifthGrid.KeyUp, StepGrid7.KeyUp, MainGrid.KeyUp, SecondGrid.KeyUp, ThirdGrid.KeyUp, FourthGrid.KeyUp
        If g.KeyCode = Keys.Escape Then
            Return
        End If
    End Sub

    ''' <summary>
    ''' Everything is saved before the form closes, so the close path runs only after SaveAll
    ''' returns.
    ''' </summary>
    Private Sub CloseButton_Click(e As Object, g As EventArgs) Handles _closeButton.Click
        SaveAll()
        Me.Close()
    End Sub

    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles _openAmsButton.Click
        Try
            ' Starts the looked-up external program with the project path as its argument; a
            ' failure to start is reported through jvErr.
            System.Diagnostics.Process.Start(ResourceStrings.LookupString(115772), InputBox.Text)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub VqmbLinkLabel_LinkClicked(e As Object, g As LinkLabelLinkClickedEventArgs) Handles VqmbLinkLabel.LinkClicked
        ' Opens a named destination in the help PDF; unlike the other link handlers, this one has
        ' no error handling.
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(73284))
    End Sub

    Private Sub AmsLinkLabel_LinkClicked(e As Object, g As LinkLabelLinkClickedEventArgs) Handles AmsLinkLabel.LinkClicked
        Try

            ' The document path is built from the install path; the help link below uses the
            ' application's startup folder instead.
            Hilfe.OpenDocument(DatabaseUpdater.InstallPath & ResourceStrings.LookupString(115759))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub HelpLinkLabel_LinkClicked(e As Object, g As LinkLabelLinkClickedEventArgs) Handles HelpLinkLabel.LinkClicked
        Try
            Hilfe.OpenDocument(Application.StartupPath & ResourceStrings.LookupString(115741))

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    Private Sub DocumentCheckBox_CheckedChanged(e As Object, g As EventArgs)
        ' Changes are ignored while the form is closing, so closing cannot set DocumentsCopied.
        If _isClosing Then Exit Sub
        DocumentsCopied = True
    End Sub


    Private Sub TransferCheckBox_CheckedChanged(e As Object, g As EventArgs)
        If _isClosing Then Exit Sub
        DocumentsCopied = True
    End Sub

    ''' <summary>
    ''' Sends a step button's click to the right action. It uses the parent control's name as the
    ''' step name and checks the button's name for three looked-up texts, in order: document
    ''' transfer, open documents, then step action. A button matching none of them does nothing.
    ''' </summary>
    Private Sub FolderButton_Click(e As Object, g As EventArgs)
        ' With no project path, the user gets the first notice and nothing else runs.
        If InputBox.Text = "" Then
            ShowFirstNotice()
            Exit Sub
        End If
        ' A button whose text equals this looked-up text is ignored before any routing.
        If String.Equals(DirectCast(e, Button).Text, ResourceStrings.LookupString(115811)) Then
            Return
        End If
        Dim btnBtn As Button = e
        Dim btpnl As Control = btnBtn.Parent
        Dim boxN As String = btpnl.Name
        If btnBtn.Name.Contains(ResourceStrings.LookupString(115821)) Then ' Dokumente uebertragen
            ' Version 2015 needs an install path. Without one, the user gets one of two messages,
            ' depending on DatabaseUpdater.AlreadyResolved, and nothing is transferred.
            If DatabaseUpdater.AmsVersion = 2015 Then
                If DatabaseUpdater.InstallPath = "" Then
                    If DatabaseUpdater.AlreadyResolved Then
                        MsgBox(ResourceStrings.LookupString(115817), MsgBoxStyle.Information, ResourceStrings.LookupString(116186))
                        Exit Sub
                    End If
                    MsgBox(ResourceStrings.LookupString(116022))
                    Exit Sub
                End If
                TransferSampleDocuments(boxN)
            Else
                ' If the project folder is missing, the code tries to create it. On success it
                ' shows file selection, otherwise the folder path, and stops either way without
                ' transferring.
                If Not ProjectFolderExists() Then
                    If CreateProjectFolder() Then
                        ShowFileSelection("")
                    Else
                        ShowFolderPath()
                    End If
                    Exit Sub
                End If
                ' With an empty templates folder, file selection is shown instead of a transfer.
                If CountFiles(DatabaseUpdater.TemplatesPath) = 0 Then
                    ShowFileSelection("")
                    Exit Sub
                End If
                ' One particular step name is refused with a message before any transfer.
                If boxN = ResourceStrings.LookupString(117277) Then
                    MsgBox(ResourceStrings.LookupString(117272))
                    Exit Sub
                End If
                TransferUploadDocuments(boxN)
            End If
            ' The status image and button states are updated after the transfer call even if it
            ' returned early or hit an error, because both transfer subs handle their own errors.
            If ProcessState = 2 Then
                SetStatusImage(boxN, True)
            End If
            setButtonEnability(FindControlIndex(boxN), ResourceStrings.LookupString(67670))
            Exit Sub
        End If
        ' Opening a step's own documents also updates its buttons, using the marker also used for
        ' dropped files.
        If btnBtn.Name.Contains(ResourceStrings.LookupString(117707)) Then
            OpenDocuments(boxN)
            setButtonEnability(FindControlIndex(boxN), ResourceStrings.LookupString(81581))
            Exit Sub
        End If
        If Not btnBtn.Name.Contains(ResourceStrings.LookupString(117559)) Then Exit Sub
        Dim paanel As AmsControl = FindControlByName(boxN)
        If paanel IsNot Nothing Then
            ' Version 2015 steps go to HandleControlClick; all other versions use the tag-based
            ' HandleStandardStep.
            If DatabaseUpdater.AmsVersion = 2015 Then
                HandleControlClick(paanel)
            Else
                HandleStandardStep(paanel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only file drops get a drop effect; any other data keeps the default effect, so the drop is
    ''' refused.
    ''' </summary>
    Private Sub Button_DragEnter(e As Object, g As DragEventArgs)
        If g.Data.GetDataPresent(DataFormats.FileDrop) Then
            g.Effect = DragDropEffects.All
        End If
    End Sub

    ''' <summary>
    ''' Each non-empty dropped path opens the document form for the target button's step control,
    ''' under the same marker and extension code. The own-document indicator is then turned on and a
    ''' red choice moves to yellow. Drops are ignored in ProcessState 1.
    ''' </summary>
    Private Sub Button_DragDrop(e As Object, g As DragEventArgs)
        If ProcessState = 1 Then Exit Sub
        Dim s() As String = g.Data.GetData(DataFormats.FileDrop)
        If s.Length > 0 Then
            For Each str As String In s
                If str.Length > 0 Then
                    Dim btpnl As Button = e
                    Dim btPanel As AmsControl = DirectCast(btpnl.Parent, AmsControl)
                    Dim boxN As String = btPanel.Name
                    Dim eExt As String = ComposeExtCode(boxN)
                    DocumentTools.OpenDocumentForm(str, ResourceStrings.LookupString(81581), eExt)
                    setButtonEnability(FindControlIndex(boxN), ResourceStrings.LookupString(81581))
                    ' The step control is looked up again by name, and the own-document indicator
                    ' and button on it are updated, not the AMS indicator used by the transfers.
                    Dim paanel As AmsControl = FindControlByName(boxN)
                    paanel.EigCircle.Image = _imageOn
                    paanel.DocumentCheckBox.Enabled = True
                    paanel.EigDokButton.Text = ResourceStrings.LookupString(68467)

                    If paanel.RedRadioButton.Checked Then
                        paanel.YellowRadioButton.Checked = True
                    End If
                End If
            Next
        End If
    End Sub


End Class
