' Debug actions, each bound to a button, that deliberately raise errors to exercise the error
' logger, pass text through two encrypt/decrypt pairs via input boxes, show progress windows, and
' display machine, settings, drive, license and connectivity details. All visible text comes from
' ResourceStrings.LookupString by numeric key. ExportDatabaseToFiles loads one table from the
' secondary connection and splits its rows into groups. For each group it recreates a folder,
' writes one text line per row via BuildRecordText, and copies in the row's document. Each copy
' goes to UpdateWordDocumentProperties, which rewrites its built-in properties and file timestamps
' to fixed values.
Imports System.IO
Imports System.Threading
Imports Word = Microsoft.Office.Interop.Word
Imports System.Text


Partial Public Class frmWwDebug
    Inherits Form

#Region "Lokale Variablen"

#End Region  '"Lokale Variablen"


    ''' <summary>
    ''' The legacy Error statement raises a real exception so that the Catch has something to hand
    ''' to jvErr. This handler passes empty texts, False as the fifth argument and the current stack
    ''' trace; LogExceptionWithMessage passes texts and True instead.
    ''' </summary>
    Private Sub LogExceptionQuietly(sender As Object, e As EventArgs) Handles SixthActionButton.Click

        Try
            'Methode 1 - Eigene Fehlermeldung; Log
            Error 1
        Catch ex As Exception
            ' Environment.StackTrace is the stack of this handler at the catch point, not the
            ' exception's own StackTrace.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, Environment.StackTrace)

        End Try


    End Sub

    Private Sub LogExceptionWithMessage(sender As Object, e As EventArgs) Handles FifthActionButton.Click
        Try

            Error 1
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(501213), "", True, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    Private Sub RepeatActionCount(sender As Object, e As EventArgs) Handles NinthActionButton.Click
        Dim jahr% = 0
        ' Cancelling the box returns an empty string, so TryParse fails and nothing is logged.
        If Not Integer.TryParse(InputBox(ResourceStrings.LookupString(501055), "", ResourceStrings.LookupString(501008)), jahr) Then Exit Sub
        Dim i As Integer
        ' The loop runs jahr times, and afterwards i is jahr + 1. An input of 3 logs three
        ' errors and the message shows 3. Empty or non-numeric input ends the method before the
        ' loop starts.
        For i = 1 To jahr
            Try
                Me.Cursor = Cursors.WaitCursor
                Error 1
            Catch ex As Exception
                ' The iteration number is appended to the message, so each logged entry can be
                ' told apart: the third is logged with the text followed by 3.
                lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(501020) & i, "", True, ResourceStrings.LookupString(29313))

            Finally
                ' Resetting in Finally means the wait cursor never outlasts an iteration, even
                ' though every iteration throws.
                Me.Cursor = Cursors.Default
            End Try


        Next

        ' For 0 or a negative input the loop body never runs, i stays 1, and the message shows 0.
        MsgBox((i - 1) & ResourceStrings.LookupString(500993))
    End Sub

    Private Sub EncryptTextInput(sender As Object, e As EventArgs) Handles SeventhActionButton.Click
        Dim Vor As String = ""
        Vor = InputBox(ResourceStrings.LookupString(501113), ResourceStrings.LookupString(501059), ResourceStrings.LookupString(502452)).ToString
        ' An empty result, from cancelling or clearing the box, skips encryption. The result is
        ' shown in a second InputBox so it can be selected and copied.
        If Vor <> "" Then
            Vor = clsVerschl.TextVerschluesseln(Vor)
            InputBox(ResourceStrings.LookupString(502462), "", Vor)
        End If
    End Sub

    Private Sub DecryptTextInput(sender As Object, e As EventArgs) Handles EighthActionButton.Click
        Dim Vor As String = ""
        Vor = InputBox(ResourceStrings.LookupString(502428), ResourceStrings.LookupString(502502), ResourceStrings.LookupString(502487)).ToString
        ' Unlike EncryptTextInput there is no empty check, so a cancelled box still passes an
        ' empty string to TextEntschluesseln.
        InputBox(ResourceStrings.LookupString(502330), "", clsVerschl.TextEntschluesseln(Vor))
    End Sub

    Private Sub ShowProgressDemo(sender As Object, e As EventArgs) Handles TenthActionButton.Click
        Try
            Dim ls As New frmProgBar(ResourceStrings.LookupString(502296), ResourceStrings.LookupString(23764), ResourceStrings.LookupString(502378))

            With ls.ProgressBar
                .Style = ProgressBarStyle.Continuous
            End With

            ' The window is shown modelessly. Refresh, DoEvents, BringToFront and Update force it
            ' to paint before the UI thread blocks in the sleep loop below.
            With ls
                .Show()
                .Refresh()
            End With
            Application.DoEvents()
            ls.BringToFront()
            ls.Update()
            ' 0 To 10 is 11 iterations of 1000 ms, so the UI thread is blocked for about 11
            ' seconds and this form processes no messages meanwhile.
            For i As Int32 = 0 To 10
                System.Threading.Thread.Sleep(1000)
            Next

        Catch ex As Exception

        Finally

        End Try

    End Sub


    Private Sub RunProgressTextThread(sender As Object, e As EventArgs) Handles ThirteenthActionButton.Click
        ' Thread.Start(Object) hands paramlist to RunProgress as its single parameter, so the
        ' titles and texts must be set before Start.
        Dim paramthread As New System.Threading.Thread(AddressOf ProgressBarWorker.RunProgress)
        Dim paramlist As New clsPbText
        With paramlist
            .txtTitle = ResourceStrings.LookupString(502376)
            .txtText = ResourceStrings.LookupString(502705)
            .txtFrom = ResourceStrings.LookupString(23764)
            .txtTo = ResourceStrings.LookupString(24384)
        End With
        FadeEffect.BeginFadeIn(Me, False)

        paramthread.Start(paramlist)
        ' The UI thread waits 7000 ms. The worker's lifetime is bounded by this sleep, not by any
        ' signal from RunProgress.
        System.Threading.Thread.Sleep(7000)
        ' Abort raises a ThreadAbortException inside the worker to end RunProgress.
        paramthread.Abort()
        FadeEffect.BeginFadeOut(Me)

    End Sub

    Private Sub EncryptTextV2Input(sender As Object, e As EventArgs) Handles EleventhActionButton.Click

        Dim Vor As String = ""
        Vor = InputBox(ResourceStrings.LookupString(501113), ResourceStrings.LookupString(501059), ResourceStrings.LookupString(502696)).ToString
        If Vor <> "" Then
            Vor = clsVerschl.textVerschluesseln2(Vor)

            ' The ciphertext length is appended for inspection: a 24-character result is shown
            ' followed by the lookup text and 24.
            InputBox(ResourceStrings.LookupString(502663), "", Vor & ResourceStrings.LookupString(502756) & Vor.Length)

        End If
    End Sub

    Private Sub DecryptAndCopyText(sender As Object, e As EventArgs) Handles TwelfthActionButton.Click

        Dim Ziel As String = ""
        Ziel = InputBox(ResourceStrings.LookupString(502428), ResourceStrings.LookupString(502502), ResourceStrings.LookupString(502487)).ToString
        Dim ausgabe As String = clsVerschl.textEntschluesseln2(Ziel)

        MsgBox(ausgabe)
        ' Clipboard.SetText throws on an empty string, so the empty result is only shown, never
        ' copied.
        If ausgabe = "" Then Exit Sub
        Clipboard.SetText(ausgabe)
    End Sub

    Private Sub ShowDrives(sender As Object, e As EventArgs) Handles FourteenthActionButton.Click
        Dim DriveList As New List(Of String)
        ' The enum value is passed as Integer. The list is handed to getDrivesByType to be filled,
        ' and each entry then gets its own message box; an empty list shows nothing.
        Dim b As Integer = DriveType.CDRom
        lorreVel.modShared.getDrivesByType(b, DriveList)
        For Each item In DriveList

            MsgBox(item)

        Next
    End Sub

    Private Sub RunTimedThread(sender As Object, e As EventArgs) Handles SixteenthActionButton.Click
        Dim paramthread As New System.Threading.Thread(AddressOf ProgressBarWorker.RunProgress)
        ' This is the same worker pattern as RunProgressTextThread, with the texts given through
        ' the constructor and without fading this form.
        Dim paramlist As New clsPbText(ResourceStrings.LookupString(502376), ResourceStrings.LookupString(502761), ResourceStrings.LookupString(23764), ResourceStrings.LookupString(24384))
        paramthread.Start(paramlist)
        System.Threading.Thread.Sleep(7000)
        paramthread.Abort()
    End Sub

    Private Sub ShowSystemInfo(sender As Object, e As EventArgs)
        ' SystemInformation.ComputerName and My.Computer.Name are both listed so the two sources
        ' can be compared side by side.
        Dim s As String = ResourceStrings.LookupString(502722) & SystemInformation.ComputerName

        s &= ResourceStrings.LookupString(502579) & My.Computer.Name
        s &= ResourceStrings.LookupString(502574) & SystemInformation.UserDomainName
        s &= ResourceStrings.LookupString(502558) & SystemInformation.UserName
        s &= ResourceStrings.LookupString(502529) & My.Computer.Info.OSFullName
        s &= ResourceStrings.LookupString(502642) & My.Computer.Info.OSPlatform
        s &= ResourceStrings.LookupString(502627) & My.Computer.Info.OSVersion
        MsgBox(s)

    End Sub

    Private Sub ShowBaseBoardId(sender As Object, e As EventArgs) Handles SeventeenthActionButton.Click
        'Mainboard
        MsgBox(lorreVel.modShared.clsIds.getFrom_BaseBoard())
    End Sub

    Public Sub ZeigeAccessTab(ByVal dbFile As String)
        Dim Tabellen = AppGlobals.ImportConnection.Verbindung.Database.ToList
    End Sub

    Private Sub ShowAmsNumberCheck(sender As Object, e As EventArgs) Handles EighteenthActionButton.Click

        MsgBox(clsAms.checkAmsNr(clsAms.getAmsNr(), True, False))
    End Sub

    Private Sub UpgradeSettings(sender As Object, e As EventArgs) Handles DebugButton02.Click
        With My.Settings
            ' Upgrade copies settings stored by the previous application version into the current
            ' one. Save persists them; without it the upgraded values would last only for this
            ' run.
            .Upgrade()
        End With
        My.Settings.Save()

    End Sub

    Private Sub ShowSettingsInfo(sender As Object, e As EventArgs) Handles DebugButton01.Click
        MsgBox(ResourceStrings.LookupString(502613) & My.Settings.LetzteDB0 & ResourceStrings.LookupString(502593))
        ' GetPreviousVersion returns the named setting's value from the previous version's stored
        ' settings, or Nothing if none exists.
        MsgBox(My.Settings.GetPreviousVersion(ResourceStrings.LookupString(32541)))

    End Sub

    Private Sub ShowStatusMessage(sender As Object, e As EventArgs) Handles DebugButton03.Click
        Dim tu As String = ResourceStrings.LookupString(501947)

        ' The initial value of tu is always overwritten; the connectivity result alone picks which
        ' of two texts is shown.
        If DatabaseUpdater.CheckInternet() Then

            tu = ResourceStrings.LookupString(231167)
        Else
            tu = ResourceStrings.LookupString(231160)
        End If

        MsgBox(tu)
    End Sub

    Private Sub TriggerCmCheck(sender As Object, e As EventArgs) Handles DebugButton04.Click

        DatabaseUpdater.CheckLicense()

    End Sub

    Private Sub ExportDatabaseToFiles(sender As Object, e As EventArgs) Handles DebugButton06.Click
        Try

            Dim gefBer As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            Dim strApp As New DirectoryInfo(Application.StartupPath & ResourceStrings.LookupString(501926))
            Dim strZ4 As String = ResourceStrings.LookupString(501912)
            Dim saX() As String = Split(strZ4, ResourceStrings.LookupString(22790))
            ' va is the same array as saX, not a copy. The split must yield at least five
            ' elements, or va(4) throws and the outer Catch ends the export. If it yields more,
            ' the extra entries from strZ4 are exported as groups too.
            Dim va() As String = saX
            va(0) = ResourceStrings.LookupString(249553)
            va(1) = ResourceStrings.LookupString(249500)
            va(2) = ResourceStrings.LookupString(249423)
            va(3) = ResourceStrings.LookupString(249731)
            va(4) = ResourceStrings.LookupString(249773)
            Dim dzx As FileStream
            Dim sw As StreamWriter
            ' HoleDaten fills gefBer.Tabelle. On an empty table, Exit Sub still runs the outer
            ' Finally, so the completion message appears even though nothing was written.
            gefBer.HoleDaten(ResourceStrings.LookupString(248066), True, False)
            If gefBer.Tabelle.Rows.Count < 1 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            Dim strDir As DirectoryInfo
            Dim saxLoop() As DataRow

            For i As Int32 = 0 To va.Count - 1

                ' The filter is built from a prefix, the group value and a suffix, selecting that
                ' group's rows.
                saxLoop = gefBer.Tabelle.Select(ResourceStrings.LookupString(249591) & va(i) & ResourceStrings.LookupString(22239))
                strDir = New DirectoryInfo(strApp.ToString & ResourceStrings.LookupString(22235) & va(i))
                ' Deleting recursively and recreating means each run starts from an empty folder.
                ' The folder and text file are created even when the group has no rows.
                If strDir.Exists Then strDir.Delete(True)
                strDir.Create()

                ' The file name uses the first three characters of the group name in lower case. A
                ' group value shorter than three characters makes Substring throw, ending the
                ' export.
                dzx = File.Open(strDir.FullName & ResourceStrings.LookupString(501891) & va(i).Substring(0, 3).ToLower & ResourceStrings.LookupString(502007), FileMode.Create)
                ' On .NET Framework, Encoding.Default is the system's ANSI code page.
                sw = New StreamWriter(dzx, Encoding.Default)
                Try

                Dim rg As DataRow
                For Each rg In saxLoop
                    sw.WriteLine(BuildRecordText(rg))
                    ' The source document stays untouched; only the copy in the group folder is
                    ' modified afterwards.
                    FileSystem.FileCopy(Application.StartupPath & ResourceStrings.LookupString(477086) & rg(ResourceStrings.LookupString(502002)).ToString,
                                        strDir.FullName & ResourceStrings.LookupString(22235) & rg(ResourceStrings.LookupString(502002)).ToString)

                    Dim fNue As New FileInfo(strDir.FullName & ResourceStrings.LookupString(22235) & rg(ResourceStrings.LookupString(502002)).ToString)
                    UpdateWordDocumentProperties(fNue)
                Next
                Finally

                ' The inner Finally closes each group's writer and stream even if a copy or Word
                ' step throws. Closing the StreamWriter also closes its underlying FileStream.
                If sw IsNot Nothing Then
                    sw.Close()

                End If

                If dzx IsNot Nothing Then
                    dzx.Close()
                End If
                End Try

            Next

            If sw IsNot Nothing Then sw.Close()

            If dzx IsNot Nothing Then
                dzx.Close()

            End If
        Catch ex As Exception
            ' Any exception ends the whole export. Groups already written stay on disk.
            MsgBox(ex.Message)

        Finally
            ' The cursor is restored and the completion message shown after success, early exit
            ' and error alike.
            Me.Cursor = Cursors.Default
            MsgBox(ResourceStrings.LookupString(502010))
        End Try
    End Sub

    Private Sub UpdateWordDocumentProperties(fi As FileInfo)
        Try
            ' Convert.ToDateTime parses with the current culture. A parse failure is caught below
            ' before Word is started.
            Dim datTime As Date = Convert.ToDateTime(ResourceStrings.LookupString(501999))

            ' A new Word instance is started per file. After Open, ActiveDocument is the document
            ' just opened.
            Dim app As New Word.Application
            Dim readOnly0 As Boolean = False
            app.Documents.Open(fi.FullName)
            Dim doc As Word.Document = app.ActiveDocument
            ' Only form-field protection is removed and remembered for restoring; other protection
            ' types are left in place.
            If doc.ProtectionType <> Word.WdProtectionType.wdNoProtection Then
                If doc.ProtectionType = Word.WdProtectionType.wdAllowOnlyFormFields Then
                    readOnly0 = True

                    doc.Unprotect()

                End If
            End If

            'Änderungsverlauf akzeptieren
            doc.TrackRevisions = False
            ' Tracking is switched off first so that existing revisions are merged into the text
            ' and later edits are not recorded.
            If doc.Revisions.Count >= 1 Then
                doc.Revisions.AcceptAll()

            End If

            ' Properties are addressed by looked-up names and set to fixed values. The three date
            ' properties all receive datTime.
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501979)).Value = ResourceStrings.LookupString(248210)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501955)).Value = ResourceStrings.LookupString(501964)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501813)).Value = ""
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501820)).Value = ""
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(421377)).Value = ResourceStrings.LookupString(501795)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501800)).Value = ResourceStrings.LookupString(67798)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501788)).Value = ResourceStrings.LookupString(29313)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501772)).Value = datTime
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501884)).Value = datTime
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501870)).Value = datTime
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501855)).Value = ResourceStrings.LookupString(29313)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(501836)).Value = ""
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(33167)).Value = ""
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(502195)).Value = ResourceStrings.LookupString(501964)
            doc.BuiltInDocumentProperties(ResourceStrings.LookupString(502203)).Value = ResourceStrings.LookupString(501964)
            doc.BuiltInDocumentProperties(29).Value = ""

            If readOnly0 Then
                'Wenn das Dokument ursprünglich geschützt war, schützen wir es wieder.
                readOnly0 = False
                ' Protection is restored without a password, so the saved copy carries only
                ' form-field protection.
                doc.Protect(Word.WdProtectionType.wdAllowOnlyFormFields)
            End If

            doc.Save()
            ' The casts to _Document and _Application select the Close and Quit methods, which in
            ' the interop types share names with events. Close(True) saves any remaining changes.
            CType(doc, Word._Document).Close(True)

            ' Marking the Normal template as saved keeps Quit from prompting to save it.
            app.NormalTemplate.Saved = True
            CType(app, Word._Application).Quit()
            doc = Nothing

            ' Timestamps are set only after Word has saved and closed the file, since saving would
            ' otherwise overwrite LastWriteTime. Setting Normal clears attributes such as
            ' read-only.
            fi.LastAccessTime = datTime
            fi.LastWriteTime = datTime
            fi.CreationTime = datTime
            fi.Attributes = FileAttributes.Normal

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

End Class
