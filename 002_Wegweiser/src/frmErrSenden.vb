' Lets the user write a support message and hands it to the default mail client as a mailto link.
' Afterwards it opens a frmMailDatei window so a text copy can be saved. The caller sets frmState
' before the form loads, and that value drives the labels, the required-field check, the help
' target and the save file. The form also sets up a spell checker for its text boxes. Its
' context-menu clicks reach the correction helper through one of two handlers, and the
' KontexMenuKlick flag coordinates them.
Imports lorreVel
Imports lorreVel.modShared

Public Class frmErrSenden

    ''' <summary>
    ''' Read in Load, btnSenden_Click, sndMsg, the F1 handler and HelpPicture_Click. A value other
    ''' than 1 or 2 matches no Case, so the default texts stay and sndMsg shows no save window.
    ''' </summary>
    Public frmState As Byte = 1
    Private Sky As String
    ''' <summary>
    ''' Both values are taken once when the form object is created and go to sbBckCol on every
    ''' paint. At UiScale 1.5, vorBtnArt becomes 54.
    ''' </summary>
    Private vorBtnArt As Short = 36 * DatabaseUpdater.UiScale
    Private neueX As Short = Me.Width / 3
    ''' <summary>
    ''' Set by ItemClick after a correction on CommentInput succeeds. SpellCheck_ItemClicked reads
    ''' it and always resets it, so one click is not applied through both handlers.
    ''' </summary>
    Dim KontexMenuKlick As Boolean = False

    Private Sub frmErrSenden_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Both dictionaries are switched on or off together by the Rechtschreib setting. Only
            ' the user dictionary points at a variable path.
            SpellCheck.UserDictionary.FileName = DatabaseUpdater.ResultFilePath
            SpellCheck.MainDictionary.FileName = Application.StartupPath & "\Dictionaries\dict_de-CH.cwl"
            SpellCheck.UserDictionary.Enabled = My.Settings.Rechtschreib
            SpellCheck.MainDictionary.Enabled = My.Settings.Rechtschreib

            ' Each button gets a square thumbnail of ThumbnailSize. The hover handlers later
            ' replace the image with what btnPics.getBtnPic returns for the current one.
            Me.BtnClose.Image = My.Resources.cancelC.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.BtnClose.Image.Tag = "cancel"
            Me.BtnSenden.Image = My.Resources.activate.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.BtnSenden.Image.Tag = "senden"

            If DatabaseUpdater.DebugMode Then Call DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' Default placeholders for state 1. State 2 overwrites both before they are merged
            ' into TitleInput and ContentInput below.
            Dim mailKomment As String = "<Ihre Bemerkung>"
            Dim _Inhalt As String = "<Ihr Text>"

            ' Prefills three fields with hint texts, so these fields are not empty when the form
            ' appears.
            If DatabaseUpdater.SkipRegistryCheck Then
                Me.CommentInput.Text = "<Fehlermeldung im Prog>"
                Me.FromInput.Text = "Ihre Firma"
                Me.CustomerNoInput.Text = "<Ihre eMail>"
            End If

            Select Case frmState
                Case 1
                    '1 = Fehler/Anfrage, vorgesehen im Menü "F1"

                Case 2
                    '2 = Bedienerfrage, vorgesehen lt. Vorgaben des Kunden
                    Me.Text = "Bedienung kurz erläutern..."
                    LabHinweis.Text = "An dieser Stelle können Sie uns Ihre Fragen oder s.Ä. zukommen lassen."
                    LabelStatus.Visible = False
                    Me.LabelName.Text = "Ihr Name *"
                    Me.LabelFrom.Text = "Ihre Firma"
                    mailKomment = "<Ihre Eingabe>"
                    _Inhalt = "Ihr Text"
            End Select

            ' State 1 yields "<Ihre Bemerkung>;;Produktiv-Datenbank", and state 2 yields "<Ihre
            ' Eingabe>;;Produktiv-Datenbank".
            Me.TitleInput.Text = mailKomment & ";;Produktiv-Datenbank"

            ' State 2 yields "Version: Ihr Text;;Datenbank: <Produktiv/Testdatenbank>".
            Me.ContentInput.Text = "Version: " & _Inhalt & ";;Datenbank: <Produktiv/Testdatenbank>"

            Me.SupportMailBox.Text = My.Settings.globSupportMailAdresse
        Catch ex As Exception
            ' Any failure during setup is reported, and the form still opens with whatever was set
            ' before the failure.
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' MouseLeave asks for the normal picture and MouseHover for the highlighted one. Both rely on
    ''' getBtnPic mapping the button's current image.
    ''' </summary>
    Private Sub SbBtnEntr(sender As Object, e As EventArgs) Handles BtnClose.MouseLeave, BtnSenden.MouseLeave
        Dim button As Button = sender
        button.Image = btnPics.getBtnPic(button.Image, False)
    End Sub

    Private Sub SbBtnHov(sender As Object, e As EventArgs) Handles BtnClose.MouseHover, BtnSenden.MouseHover
        Dim button As Button = sender
        button.Image = btnPics.getBtnPic(button.Image, True)
    End Sub

    Private Sub sbFormPaint(sender As Object, e As PaintEventArgs) _
    Handles Me.Paint
        sbBckCol(Me, e, Me.vorBtnArt, Me.neueX)
    End Sub

    Private Sub btnSenden_Click(sender As Object, e As EventArgs) Handles BtnSenden.Click
        Try
            ' Only state 1 checks required fields. The loop visits only direct children of
            ' GroupMail. The first empty text box named "txtname" or "txtFrom" gets focus and
            ' stops the send. Other empty boxes are allowed.
            If frmState = 1 Then
                For Each txtbx In GroupMail.Controls
                    If TypeOf (txtbx) Is TextBox Then
                        Dim foc As TextBox = txtbx
                        If foc.Text = "" Then
                            If foc.Name = "txtname" Or foc.Name = "txtFrom" Then
                                MsgBox("Bitte die markierten Felder ausfüllen!", vbExclamation, Me.Text)
                                CType(txtbx, TextBox).Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If

            Call sndMsg()
            ' The form closes after sndMsg returns, and it also closes when an SmtpException was
            ' reported.
            Me.Close()
        Catch ex As System.Net.Mail.SmtpException
            clsJvErr.jvErr(ex, True)
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Percent-encodes only the characters that would end or split a mailto query: LF, CR, "=",
    ''' "&amp;", "?", "%", "#" and the double quote. For example, "a=b&amp;c" becomes "a%3Db%26c". Spaces
    ''' and other characters pass through unchanged. On an exception the field is returned as "", so
    ''' it is dropped from the mail rather than aborting it.
    ''' </summary>
    Private Function MakeStringOK(ByVal instr As String) As String
        Try

            ' Builds the result one character at a time by comparing character codes, so the
            ' output grows by three characters for each encoded one.
            Dim KonvertierterText As String = ""
            For i As Integer = 0 To instr.Length - 1
                If Asc(instr(i)) = 10 Then
                    KonvertierterText = KonvertierterText & "%0A"
                ElseIf Asc(instr(i)) = 13 Then
                    KonvertierterText = KonvertierterText & "%0D"
                ElseIf Asc(instr(i)) = 61 Then
                    KonvertierterText = KonvertierterText & "%3D"
                ElseIf Asc(instr(i)) = 38 Then
                    KonvertierterText = KonvertierterText & "%26"
                ElseIf Asc(instr(i)) = 63 Then
                    KonvertierterText = KonvertierterText & "%3F"
                ElseIf Asc(instr(i)) = 37 Then
                    KonvertierterText = KonvertierterText & "%25"
                ElseIf Asc(instr(i)) = 34 Then
                    KonvertierterText = KonvertierterText & "%22"
                ElseIf Asc(instr(i)) = 35 Then
                    KonvertierterText = KonvertierterText & "%23"
                Else
                    KonvertierterText = KonvertierterText & Mid(instr, i + 1, 1)
                End If
            Next i
            MakeStringOK = Replace(KonvertierterText, vbCrLf, "%20")


        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            MakeStringOK = ""
        End Try

    End Function

    Private Sub sndMsg()
        Try
            ' Stri is two encoded line feeds, giving a blank line between entries. The text in bo
            ' is put into the body unencoded.
            Dim Stri As String = "%0A%0A"
            Dim bo As String = "<br>"

            ' All of the text goes after "body=", and every user value passes through
            ' MakeStringOK so that an "&" or "?" typed by the user cannot end the parameter early.
            Dim Mail As String = "mailto:" & Me.SupportMailBox.Text & "?body="

            ' The fixed header is already percent-encoded, so it skips MakeStringOK. Note that the
            ' "from:" label carries TitleInput and "db:" carries ContentInput.
            Mail = Mail &
           "Alle%20Angaben%20Unterhalb%20dieser%20Zeile,%20bitte%20NICHT%20Löschen,%20sondern%20Fehlerbeschreibung%20in%20'zu%20Kontakt'%20aufnehmen.%40%40" &
           "from: " & MakeStringOK(Me.TitleInput.Text) & Stri

            Mail = Mail &
                   "db: " & MakeStringOK(Me.ContentInput.Text) & Stri & Stri & Stri & Stri &
                   "Absender" & Stri &
                   "----------" & Stri &
                   "NAME:" & bo & bo & MakeStringOK(Me.NameInput.Text) & Stri &
                   "Firma:" & bo & bo & MakeStringOK(Me.FromInput.Text) & Stri &
                   "eMail: " & bo & MakeStringOK(Me.CustomerNoInput.Text) & Stri &
                   "Meldung:" & bo & bo & MakeStringOK(Me.CommentInput.Text) & Stri &
                   "Erstellungsdatum: " & bo & bo & MakeStringOK(modShared.getWwVer)

            ' Starting the mailto URI opens the system's default mail handler with the prepared
            ' body. Nothing is sent by this code, and the recipient is whatever SupportMailBox
            ' holds.
            Process.Start(Mail)

            ' Show is non-modal, so sndMsg returns at once and the calling form closes while the
            ' save window stays open. The target file lies in the data folder named by
            ' DataFolderNames(6), and its file name depends on frmState.
            Dim MailDatei As New frmMailDatei
            Select Case frmState
                Case 1
                    With MailDatei
                        .Text = "Mail abgeschickt ..."
                        .Dateipfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & "Mail_Versand.txt"
                        .lblErgebnis.Text = "Ihre Mail an uns wurde abgeschickt."
                        .lblHinweis.Text = "Bitte klicken Sie zum Abschluß auf 'speichern'."
                        .lblWichtig.Text = "WICHTIG: Speichern der Lohnabrechnung ist erforderlich."
                        .Show()
                    End With
                Case 2
                    With MailDatei
                        .Text = "Meldung senden"
                        .Dateipfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & "Meldung_Mitarb_Versand.txt"
                        .lblErgebnis.Text = "Ihre Meldung wurde als txt-Datei abgespeichert."
                        .lblHinweis.Text = "Bitte klicken Sie zum Abschluß auf 'speichern'."
                        .lblWichtig.Text = "WICHTIG: Speichern vor Weiterleitung erforderlich."
                        .Show()
                    End With
            End Select


        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The form position is stored in the frmMailSenden setting and saved at every close,
        ' whichever button closed the form.
        My.Settings.frmMailSenden = Me.Location
        My.Settings.Save()
        Application.DoEvents()
    End Sub

    Private Sub frmErrSenden_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the help PDF at the named destination equal to the form name. Any state other
        ' than 1 uses the destination with ".2" appended.
        If e.KeyCode = Keys.F1 Then
            If frmState = 1 Then
                Hilfe.pdfNamedDest(Me.Name)
            Else
                Hilfe.pdfNamedDest(Me.Name & ".2")
            End If
            Exit Sub
        End If
    End Sub

    Private Sub HelpPicture_Click(sender As Object, e As EventArgs) Handles HelpPicture.Click
        Select Case frmState
            Case 1
                ' Shows a state-specific hint about what should be sent. Other states show
                ' nothing.
                MsgBox("Bitte beachten Sie, dass uns unabhängig von Datenbanktest oder Produktivbetrieb, nur Störungsmeldungen des Branchensoftwarepaketes GALDETRO-Wegweiser weitergeleitet werden sollen.", vbInformation, "Mailversand an DalviTro")
            Case 2
                MsgBox("Sie haben Fragen zu JobTrAS? Diese können Sie uns hier senden", vbInformation, "Frage/Bitte zu JobTrac ...")
        End Select
    End Sub

    Private Sub frmErrSenden_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.NameInput.Focus()
        ' Runs in Shown, after layout, and shrinks only the message box. At UiScale 1.25, a height
        ' of 200 becomes 160.
        If DatabaseUpdater.UiScale > 1 Then
            Me.CommentInput.Height = Me.CommentInput.Height / DatabaseUpdater.UiScale
        End If
    End Sub

    Private Sub SpellCheck_ContextMenuCreated(sender As Object, e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles SpellCheck.ContextMenuCreated
        ' The two add-to-dictionary entries are collected first and removed after the loop,
        ' because removing items from e.Menu.Items inside the For Each would break the
        ' enumeration.
        Dim lstToRemove As New List(Of ToolStripMenuItem)

        For Each item As Object In e.Menu.Items
            If item.GetType() = GetType(ToolStripMenuItem) Then
                Dim foc As ToolStripMenuItem = CType(item, ToolStripMenuItem)
                If foc.Name = "KomplettHinzufügen" Or foc.Name = "AktuellesWortHinzufügen" Then
                    lstToRemove.Add(foc)
                End If
                '12.10.2021
                'versuche mittels Click-Eintrag einen Schutz in Leben zu rufen.
                RemoveHandler foc.Click, AddressOf ItemClick
                AddHandler foc.Click, AddressOf ItemClick
            End If
        Next

        For Each tsMenuItem As ToolStripMenuItem In lstToRemove
            e.Menu.Items.Remove(tsMenuItem)
        Next

    End Sub

    Private Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)

        ' The clicked entry's text goes to KontextmenüBehandlung against CommentInput. The flag is
        ' set only when that call returns True.
        Dim tsMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Dim KorrekturErr As Boolean = KontextmenüBehandlung(CommentInput, tsMenuItem.Text)

        If KorrekturErr = False Then Exit Sub
        KontexMenuKlick = True
    End Sub
    Private Sub SpellCheck_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        Dim ActCtlText As String
        ' When ItemClick has not already handled the click, this finds the menu's source control
        ' by name anywhere in the form. It casts the first match to TextBox and applies the
        ' clicked text to it.
        If KontexMenuKlick = False Then
            ActCtlText = CType(sender, ContextMenuStrip).SourceControl.Name


            Dim AktuellesControl As Control() = Me.Controls.Find(ActCtlText, True)
            Dim TbxDoneEr As TextBox = CType(AktuellesControl(0), TextBox)

            'call Sub über Module
            KontextmenüBehandlung(TbxDoneEr, e.ClickedItem.Text)

        End If

        KontexMenuKlick = False

    End Sub

End Class
