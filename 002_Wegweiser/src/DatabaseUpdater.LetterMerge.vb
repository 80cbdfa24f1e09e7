' Prepares per-user copies of Word template files and runs Word mail merges from them, either into
' a new document for printing or to e-mail. ShowOutputChoice checks for Word and Outlook, asks the
' user to print or mail, and calls CopyTemplateFile. CopyTemplateFile creates the user folder,
' copies the main document only when it is missing, and replaces the data file on every call.
' RunLetterMerge and RunMailMergeWithEmail open the main document from that folder with the data
' file as the merge source, so they expect the files CopyTemplateFile puts there for the same
' template type. FormatDateAndTime is a separate helper that turns a date picker's value into
' text.
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.clsJvErr


Partial Friend Module DatabaseUpdater


#Region "Globale Variablen"


    ''' <summary>
    ''' Module-wide flag; when True, ShowOutputChoice passes a help anchor for the chosen path to
    ''' IncrementEntryCount.
    ''' </summary>
    Public DebugMode As Boolean

#End Region

    ''' <summary>
    ''' Builds "&lt;short date&gt; - HH:MM Uhr" from the picker value, using the current culture's
    ''' short date. For example, 9:05 on a given day gives the short date followed by " - 09:05
    ''' Uhr".
    ''' </summary>
    Public Function FormatDateAndTime(ByVal dtp As DateTimePicker) As String

        Dim lblDatum As String = ""
        Dim lblStunden = ""
        Dim lblMin = ""


        Try
            lblDatum = dtp.Value.Date.ToShortDateString
            lblStunden = dtp.Value.Hour.ToString
            ' Hour and minute are padded to two digits by length, so 9 becomes "09" and 14 stays
            ' "14".
            Select Case lblStunden.Length
                Case 0 : lblStunden = "00"
                Case 1 : lblStunden = "0" & lblStunden
            End Select
            lblMin = dtp.Value.Minute.ToString
            Select Case lblMin.Length
                Case 0 : lblMin = "00"
                Case 1 : lblMin = "0" & lblMin
            End Select
            lblDatum = lblDatum & " - " & lblStunden & ":" & lblMin & " Uhr"
        Catch ex As Exception
            ' If an exception occurs, the error is passed to jvErr and whatever was built so far
            ' is returned. That can be an empty string or the date alone.
            jvErr(ex, True, "", "", False, "0")
        End Try

        Return lblDatum
    End Function


    ''' <summary>
    ''' Returns 0 for cancel or failure, 1 for print and 2 for mail. A nonzero code from
    ''' CopyTemplateFile's path is returned only when that copy reports True for the template type.
    ''' </summary>
    Public Function ShowOutputChoice(ByVal vorlagenTyp As Integer, ByVal hilfePfad As String) As Integer
        ' Exit Function returns the function-name variable and not Rückgabe, so setting it to 0
        ' here makes an early exit after a failed Office check return 0.
        ShowOutputChoice = 0
        Dim Rückgabe As Integer = 0
        Try
            'Prüfen ob Word und Outlook installiert sind.
            Try
                ' A nonzero check result ends the function with 0. An exception thrown by the
                ' checks themselves is swallowed by the inner Try, and the dialog is still shown.
                If pfcChkMsOffice("Word", True) <> 0 Then Exit Function
                If pfcChkMsOffice("Outlook", True) <> 0 Then Exit Function
            Catch ex As Exception
            End Try

            Dim frm As New frmAuswahl
            With frm
                .lblAuswahl.Text = "Druckausgabe oder Mail-Versand?"
                .Text = "Dokument drucken oder per Mail versenden"
                .btn1.Text = "Drucken"
                .btn2.Text = "Mail-Versand"
                .btn3.Text = "Abbrechen"
                .strHelp = hilfePfad & "\Handbuch_Nav.htm#Printer"
                frm.btn1.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                frm.btn2.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                frm.btn3.Image = My.Resources.vtt.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                frm.ShowDialog()
            End With
            ' The dialog reports the pressed button through iAuswahl. 0 and 1 are the first two
            ' buttons, and 2 or 3 are treated as cancel.
            Select Case frm.iAuswahl
                Case 0 'Drucken
                    If DebugMode = True Then
                        IncrementEntryCount(hilfePfad & "\Handbuch_Nav.htm#Druck")
                    End If
                    frm.Cursor = Cursors.WaitCursor
                    ' The print path returns 1 only if the template files were prepared. Otherwise
                    ' it stays 0.
                    If CopyTemplateFile(vorlagenTyp, 1) = True Then Rückgabe = 1
                Case 1 'Mailversand
                    If DebugMode = True Then
                        IncrementEntryCount(hilfePfad & "\Handbuch_Nav.htm#Mail")
                    End If
                    frm.Cursor = Cursors.WaitCursor
                    If pfcChkMsOffice("Outlook", True) <> 0 Then
                        Rückgabe = 0
                    End If
                    ' The mail path prepares the files for the template type that was passed.
                    If CopyTemplateFile(vorlagenTyp, 2) = True Then Rückgabe = 2
                Case 2, 3 'Abbrechen
                    Rückgabe = 0
            End Select


        Catch ex As Exception
            ' Any exception while showing the dialog or preparing files makes the caller see 0,
            ' the same as cancel.
            Rückgabe = 0
        End Try
        Return Rückgabe

    End Function


    ''' <summary>
    ''' Returns True only when the user folder exists, the main document is present and the data
    ''' file was freshly copied from the application folder. The main document in the user folder is
    ''' never overwritten here, but the data file is replaced each time. Folder path and file name
    ''' are joined with no separator added, so one of the two must supply it.
    ''' </summary>
    Public Function CopyTemplateFile(ByVal vorlagenTyp As Integer, ByVal ausgabeArt As Integer) As Boolean
        CopyTemplateFile = True


        Try
            'Pfad bereitstellen
            If Not System.IO.Directory.Exists(BuildUserFolderPath(vorlagenTyp)) Then System.IO.Directory.CreateDirectory(BuildUserFolderPath(vorlagenTyp))
            ' File.Copy does not overwrite, which is why the copy runs only when the user's main
            ' document is absent.
            If Not System.IO.File.Exists(BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp)) Then System.IO.File.Copy(GetApplicationFolder() & GetDataRootPath(vorlagenTyp), BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp))

            'Dokument fertigstellen
            If IsFileInUse(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp)) = True Then
                ' An open data file cannot be replaced, so the user is told to close it and the
                ' function returns False without touching it.
                MsgBox("Bitte schließen Sie das Dokument '" & BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp) & "'." & vbLf &
                       "Es werden ggf. Änderungen durchgeführt.", vbOKOnly)
                CopyTemplateFile = False
            End If
            If CopyTemplateFile = True Then
                ' The old data file is deleted first. If deletion fails, the user gets a message
                ' and no copy is attempted.
                If System.IO.File.Exists(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp)) Then
                    Try
                        System.IO.File.Delete(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp))
                    Catch ex As Exception
                        MsgBox("Die Datei '" & BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp) & "' kann nicht fertig gestellt werden." & vbLf &
                               "Bitte wenden Sie sich an den Administrator.", vbOKOnly)
                        CopyTemplateFile = False
                    End Try
                End If
                ' Copies the data file fresh from the application folder, so every merge uses the
                ' shipped version.
                If CopyTemplateFile = True Then FileCopy(GetApplicationFolder() & GetDataRootPathAlt(vorlagenTyp), BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp))
            End If
        Catch ex As Exception
            ' Any other I/O error gives False and is passed to jvErr.
            CopyTemplateFile = False
            jvErr(ex, True, "", "", False, "0")
        End Try
    End Function


    ''' <summary>
    ''' Opens the user's main document in a new hidden Word instance, merges it with the data file
    ''' into a new document, and leaves Word visible showing the result. Word is quit only on
    ''' failure.
    ''' </summary>
    Public Sub RunLetterMerge(ByVal vorlagenTyp As Integer)
        'vorlagenTyp = Vorlagentyp zb. 901, 902, usw.

        If pfcChkMsOffice("Word", True) <> 0 Then Exit Sub
        Dim objApp As Microsoft.Office.Interop.Word.Application
        objApp = New Microsoft.Office.Interop.Word.Application

        Dim objDoc As Microsoft.Office.Interop.Word.Document

        Try
            ' If the main document cannot be opened, the user is told, the new Word instance is
            ' quit and the merge is skipped.
            objDoc = objApp.Documents.Open(BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp))
        Catch
            MsgBox("Die Datei '" & BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp) & "'ist nicht vorhanden." & vbNewLine &
                   "Bitte wenden Sie sich an den Administrator.", vbOKOnly + MsgBoxStyle.Information,
                   "Datei nicht gefunden")
            Try
                objApp.Quit(False)
            Catch
            End Try
            Exit Sub
        End Try

        Try
            'Serienbriefdokument öffnen
            With objDoc.MailMerge
                ' The data source is attached with a query taken from the resource strings, and
                ' every other option is left to Word's defaults through Missing.Value.
                .MainDocumentType = Microsoft.Office.Interop.Word.WdMailMergeMainDocType.wdFormLetters
                .OpenDataSource(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp),
                                ConfirmConversions:=Reflection.Missing.Value,
                                ReadOnly:=Reflection.Missing.Value,
                                LinkToSource:=Reflection.Missing.Value,
                                AddToRecentFiles:=Reflection.Missing.Value,
                                PasswordDocument:=Reflection.Missing.Value,
                                PasswordTemplate:=Reflection.Missing.Value,
                                WritePasswordDocument:=Reflection.Missing.Value,
                                WritePasswordTemplate:=Reflection.Missing.Value,
                                Format:=Reflection.Missing.Value,
                                Connection:=Reflection.Missing.Value,
                                SQLStatement:=ResourceStrings.LookupString(667023),
                                SQLStatement1:=Reflection.Missing.Value)
            End With

            'Firmenlogo "setzen"
            Dim clsFor As New Wegweiser.clsFormularausgabe
            ' The logo helpers receive 901 as a fixed argument, whatever vorlagenTyp was passed.
            clsFor.setFirmenLogo(objDoc, objApp, 901)
            clsFor.setAmsLogo(objDoc, 901)

            'Serienbriefdokument erzeugen
            With objDoc
                .MailMerge.Destination = Microsoft.Office.Interop.Word.WdMailMergeDestination.wdSendToNewDocument
                .MailMerge.Execute(Pause:=False)
                ' The main document closes without saving, so the user's template copy stays
                ' unchanged and only the merged new document remains open.
                .Close(SaveChanges:=False)
            End With


            'Word sichtbar machen
            With objApp
                .Visible = True
                .Activate()
            End With

        Catch ex As Exception
            jvErr(ex, True, pfcGetOfficeVersion(1), "", False, "0")
            ' On failure the data file is deleted and Word is quit. Errors from Quit are ignored
            ' because the instance may already be gone.
            If System.IO.File.Exists(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp)) Then System.IO.File.Delete(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp))
            If objApp IsNot Nothing Then
                Try
                    objApp.Quit(False)
                Catch
                End Try
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to print or e-mail. E-mail runs a Word e-mail merge directly. Print attaches
    ''' the data source to the main document, saves it over the user's copy, and opens that file
    ''' through OpenDoc.
    ''' </summary>
    Public Sub RunMailMergeWithEmail(ByVal vorlagenTyp As Integer, ByVal hilfePfad As String, ByVal betreff As String)
        'vorlagenTyp = Vorlagentyp zb. 901, 902, usw.
        'hilfePfad = Pfad wo Hilfe liegt
        'betreff = Betreff

        If pfcChkMsOffice("Word", True) <> 0 Then Exit Sub
        ' Word is started before the dialog. Every Exit Sub inside the Try still runs Finally,
        ' which quits this instance unless it was already set to Nothing.
        Dim objApp As Microsoft.Office.Interop.Word.Application
        objApp = New Microsoft.Office.Interop.Word.Application

        Try

            Dim iDruck As Boolean = True
            Dim frm As New frmAuswahl
            ' The loop body runs at most once. Each path leaves through Exit Sub or Exit While.
            While True
                With frm

                    .lblAuswahl.Text = "Dokument drucken oder versendet werden?"
                    .Text = "Dokument drucken oder versendet"
                    .btn1.Text = "Dokument drucken"
                    .btn2.Text = "Dokument versenden"
                    .btn3.Text = "Abbrechen"
                    .strHelp = hilfePfad & "\Handbuch_Nav.htm#Printer"
                    ' Preset to 2, so unless the dialog stores another value, closing it is
                    ' treated as cancel.
                    .iAuswahl = 2
                    frm.btn1.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    frm.btn2.Image = My.Resources.vug.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    frm.btn3.Image = My.Resources.vtt.GetThumbnailImage(ThumbnailSize, ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    frm.ShowDialog()
                End With
                Select Case frm.iAuswahl
                    Case 0 'Drucken
                    Case 1 'Mailversand
                        iDruck = False
                    Case 2 'Beenden
                        Exit Sub
                End Select
                ' iDruck is cleared only for choice 1, which runs the e-mail merge in this block.
                ' Choice 0 keeps it True and goes on to the document path below.
                If iDruck = False Then
                    'Dokument öffnen (Mail-Versand)
                    Dim objDoc As Microsoft.Office.Interop.Word.Document
                    Try
                        ' A failed open shows a message and exits. Finally then quits Word.
                        objDoc = objApp.Documents.Open(BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp))
                    Catch
                        MsgBox("Die Datei '" & BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp) & "'ist nicht vorhanden." & vbNewLine &
                               "Bitte wenden Sie sich an den Administrator.", vbOKOnly + MsgBoxStyle.Information,
                               "Datei nicht gefunden")
                        Exit Sub
                    End Try

                    With objDoc.MailMerge
                        ' For an e-mail merge, each record's recipient comes from the
                        ' "EMail-Adresse" column of the data file.
                        .MainDocumentType = Microsoft.Office.Interop.Word.WdMailMergeMainDocType.wdEMail
                        .OpenDataSource(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp),
                                        SQLStatement:=ResourceStrings.LookupString(667023))
                    End With

                    With objDoc
                        .MailMerge.MailAddressFieldName = "EMail-Adresse"
                        ' The subject is a resource-string prefix followed by the caller's betreff
                        ' text.
                        .MailMerge.MailSubject = ResourceStrings.LookupString(666960) & betreff
                        .MailMerge.Destination = Microsoft.Office.Interop.Word.WdMailMergeDestination.wdSendToEmail
                        ' Execute(False) runs the merge without pausing for errors. The success
                        ' message is shown whenever Execute returns without an exception.
                        .MailMerge.Execute(False)
                        .Close(SaveChanges:=False)
                    End With
                    MsgBox("Der Versand-Vorgang wurde erfolgreich abgeschlossen.",
                           vbOKOnly + MsgBoxStyle.OkOnly, "Mail-Versand")

                    Exit Sub
                End If


                With objApp
                    ' Word is kept hidden while the print document is prepared.
                    .WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMinimize
                    .Visible = False
                End With


                'Dokument öffnen (Druckausgabe)
                With objApp.Documents
                    ' Documents.Add creates a new document based on the main file, so it becomes
                    ' ActiveDocument for the next steps.
                    .Add(BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp))
                End With
                'Serienbriefdokument öffnen
                With objApp.ActiveDocument.MailMerge
                    ' LinkToSource True attaches the data file to the saved document so it stays a
                    ' merge main document.
                    .OpenDataSource(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp), Reflection.Missing.Value, Nothing,
                                    LinkToSource:=True,
                                    SQLStatement:=ResourceStrings.LookupString(667023))
                End With

                'Dokument speichern
                With objApp.ActiveDocument
                    ' Saves over the user's main document path, replacing the copy that
                    ' CopyTemplateFile only creates when missing.
                    .SaveAs(BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp),
                            ReadOnlyRecommended:=Reflection.Missing.Value,
                            EmbedTrueTypeFonts:=Reflection.Missing.Value,
                            SaveNativePictureFormat:=Reflection.Missing.Value,
                            SaveFormsData:=Reflection.Missing.Value,
                            SaveAsAOCELetter:=Reflection.Missing.Value,
                            Encoding:=Reflection.Missing.Value,
                            InsertLineBreaks:=Reflection.Missing.Value,
                            AllowSubstitutions:=Reflection.Missing.Value,
                            LineEnding:=Reflection.Missing.Value,
                            AddBiDiMarks:=Reflection.Missing.Value)
                End With

                objApp.Visible = False

                With objApp.ActiveDocument
                    .Close(SaveChanges:=True)
                End With
                ' The hidden Word instance is quit here; with the reference cleared, the Finally
                ' block skips Quit.
                Try
                    objApp.Quit(False)
                Catch
                End Try
                objApp = Nothing

                ' Waits 250 ms after quitting Word, then leaves the loop so OpenDoc opens the
                ' saved main document.
                Threading.Thread.Sleep(250)
                Exit While
            End While
            'Ausgabe
            OpenDoc(BuildUserFolderPath(vorlagenTyp) & GetDataRootPath(vorlagenTyp))

        Catch ex As Exception
            jvErr(ex, True, pfcGetOfficeVersion(1), "", False, "0")
            ' On failure the data file is removed, with any delete error ignored.
            If System.IO.File.Exists(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp)) Then
                Try
                    System.IO.File.Delete(BuildUserFolderPath(vorlagenTyp) & GetDataRootPathAlt(vorlagenTyp))
                Catch
                End Try
            End If
        Finally
            ' This quits Word for every exit path except the print path, which has already quit
            ' Word and cleared the reference.
            If objApp IsNot Nothing Then
                Try
                    objApp.Quit(False)
                Catch
                End Try
            End If
        End Try
    End Sub


End Module
