' Debug-form routines that anonymize identifying text columns in the main database, send test mail
' over SMTP or through Outlook, launch helper processes, check a changed stored password, and move
' a picture between a file and a text column in a second database. AnonymizeDatabase relies on
' ScrambleText for every column it garbles. SendDebugReport supplies the SMTP host to the shared
' CreateMessageWithAttachment, and the test button passes fixed values to SendOutlookMail. The
' image upload and export work as a pair: one writes a base64 string to a table row, the other
' reads it back into a file.
Imports lorreVel
Imports Basisklassen
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.IO

Partial Public Class frmWwDebug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maskiert alle Felder in den Tabellen in welchen Identitäten enthalten sind, damit diese nicht mehr zuzuordnen sind
    ''' </summary>
    ''' <returns></returns>
    Private Function AnonymizeDatabase() As Boolean
        ' The result stays False unless every block below runs to the end.
        Dim ret As Boolean = False
        Dim db As DBDaten

        Try
            ' The wait cursor is shown for the whole run and reset in the Finally block, whether
            ' or not a step fails.
            Cursor = Cursors.WaitCursor

            'methan(Firma) maskieren
            db = New DBDaten(AppGlobals.FDB)
            ' The single DBDaten instance is reused for every table. Each block calls HoleDaten,
            ' edits the rows in db.Tabelle, then calls Speichern before the next key is loaded. An
            ' exception stops all later blocks while the tables saved earlier stay changed.
            db.HoleDaten("7wXTy45s56hd345wuioz", True, False)
            ' Only the first row is blanked here; no row count is checked first.
            db.Tabelle.Rows(0)("methan") = ""
            db.Speichern("", Nothing)

            'blattneue(Blattoeffnung) maskieren
            db.HoleDaten("7wXTy45s7yhds5nc67ud", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    ' Columns that can be null are scrambled only when they hold a value, so a
                    ' DBNull stays DBNull rather than becoming text.
                    If Not IsDBNull(row("m5")) Then row("m5") = ScrambleText(CStr(row("m5")))
                    If Not IsDBNull(row("m6")) Then row("m6") = ScrambleText(CStr(row("m6")))

                    ' These four columns are set to an empty string in every row, even where they
                    ' were DBNull before.
                    row("m7") = ""
                    row("m8") = ""
                    row("m60") = ""
                    row("m80") = ""
                Next
            End If
            db.Speichern("", Nothing)

            'Blattliefmenge(Betriebsarthoeff) maskieren
            db.HoleDaten("7wXTy45s9chh74jk5dfe", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("m619")) Then row("m619") = ScrambleText(CStr(row("m619")))
                Next
            End If
            db.Speichern("", Nothing)

            'Blatterdgas(Inertgase) maskieren
            db.HoleDaten("7wXTy45s78vh467shthz", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("s1")) Then row("s1") = ScrambleText(CStr(row("s1")))
                Next
            End If
            db.Speichern("", Nothing)

            'Blattvertraege(Anlagenhandwirt) maskieren
            db.HoleDaten("7wXTy45sadhe562nsgde", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("m1")) Then row("m1") = ScrambleText(CStr(row("m1")))
                    If Not IsDBNull(row("m2")) Then row("m2") = ScrambleText(CStr(row("m2")))
                Next
            End If
            db.Speichern("", Nothing)

            'Blatteinwegern(Anfalleinwegern) maskieren
            db.HoleDaten("474vGHj76hdfr356hjg", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("m13")) Then row("m13") = ScrambleText(CStr(row("m13")))
                    ' In this table the cleared columns are written only when non-null, so a
                    ' DBNull here stays null instead of becoming an empty string.
                    If Not IsDBNull(row("m15")) Then row("m15") = ""
                    If Not IsDBNull(row("m17")) Then row("m17") = ScrambleText(CStr(row("m17")))
                    If Not IsDBNull(row("m18")) Then row("m18") = ""
                    If Not IsDBNull(row("m19")) Then row("m19") = ScrambleText(CStr(row("m19")))
                    If Not IsDBNull(row("m20")) Then row("m20") = ""
                Next
            End If
            db.Speichern("", Nothing)

            'BlattGWP(GWP) maskieren
            db.HoleDaten("4gh3w4sdhgt54hre45gz", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("Stoff")) Then row("Stoff") = ScrambleText(CStr(row("Stoff")))
                    If Not IsDBNull(row("Stoffformel")) Then row("Stoffformel") = ScrambleText(CStr(row("Stoffformel")))
                Next
            End If
            db.Speichern("", Nothing)

            'Blattunterfuellung(KomponUnterfuellung) maskieren
            db.HoleDaten("4gh3w4sdhgt5deg46ghs", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("stoff")) Then row("stoff") = ScrambleText(CStr(row("stoff")))
                    If Not IsDBNull(row("bemerkung")) Then row("bemerkung") = ScrambleText(CStr(row("bemerkung")))
                Next
            End If
            db.Speichern("", Nothing)

            'Blattspeicher(Speicher) maskieren
            db.HoleDaten("4gh3w4sdhgt5rt6nfvg", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("k22")) Then row("k22") = ScrambleText(CStr(row("k22")))
                    If Not IsDBNull(row("k24")) Then row("k24") = ScrambleText(CStr(row("k24")))
                Next
            End If
            db.Speichern("", Nothing)

            ' The remaining blocks follow the same load, edit and save pattern for further owner,
            ' name and comment columns.
            db.HoleDaten("7wXTy45sadDWDgffs56e", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("eigentuemer")) Then row("eigentuemer") = ScrambleText(CStr(row("eigentuemer")))
                Next
            End If
            db.Speichern("", Nothing)

            db.HoleDaten("7wXTy45sadhEWDRFGHrftzhztRsdetfsghereewtywgh", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("name")) Then row("name") = ScrambleText(CStr(row("name")))
                Next
            End If
            db.Speichern("", Nothing)

            db.HoleDaten("7wXTy45sadhe562hh5tzgch4ds", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("m5")) Then row("m5") = ScrambleText(CStr(row("m5")))
                    If Not IsDBNull(row("m6")) Then row("m6") = ScrambleText(CStr(row("m6")))
                    If Not IsDBNull(row("m7")) Then row("m7") = ScrambleText(CStr(row("m7")))
                    If Not IsDBNull(row("Kommentar")) Then row("Kommentar") = ScrambleText(CStr(row("Kommentar")))
                Next
            End If
            db.Speichern("", Nothing)

            db.HoleDaten("7wXTy45sadhe56etdfcj", True, False)
            If db.AnzahlZeilen > 0 Then
                For Each row As DataRow In db.Tabelle.Rows
                    If Not IsDBNull(row("masterut")) Then row("masterut") = ScrambleText(CStr(row("masterut")))
                Next
            End If
            db.Speichern("", Nothing)

            ' This line is reached only after every table has gone through Speichern without
            ' throwing.
            ret = True
        Catch ex As Exception
            ' A failure is shown to the user and reported to the caller as False.
            MsgBox(ex.Message)
            ret = False
        Finally
            Cursor = Cursors.Default
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' generiert zu einem gegebenen Text zufällige, unterschiedliche Werte in Abhängigkeit der Originallänge
    ''' in den resultierenden Strings bleiben Groß-und Kleinschreibung und Sonderzeichen erhalten
    ''' leere Strings bleiben leere Strings
    ''' Logik: z.B. liefert "xNixhA-i" bei mehrmaligen Aufruf unterschiedliche Werte
    ''' </summary>
    ''' <param name="SoureString">Der Orginialtext der zu maskieren ist</param>
    ''' <returns>maskierter Text</returns>
    Private Function ScrambleText(SoureString As String) As String
        ' The result has the source's length. Every character is drawn at random, with repeats,
        ' from the source's own characters, and then its case is set to follow the case pattern of
        ' the source by position.
        Dim temp As String = ""
        Dim ret As String = ""
        ' A new Random is created on each call, so repeated calls on the same text can give
        ' different results.
        Dim r As New Random
        Dim i As Integer = 0

        Try
            ' In VB, comparing a Nothing string with "" is True, so a null input also returns an
            ' empty string.
            If SoureString = "" Then
                Return ""
            End If

            For i = 0 To SoureString.Count - 1
                ' Picks a random index from 0 to Length-1. For example, "Ab1" could give temp =
                ' "b1A".
                temp += SoureString.Chars(r.Next(SoureString.Length))
            Next

            For i = 0 To SoureString.Count - 1
                ' A character counts as "upper" when ToUpper leaves it unchanged, which is also
                ' true of digits and symbols. With "Ab1" and temp "b1A", the result is "B" + "1" +
                ' "A" = "B1A".
                If SoureString.Substring(i, 1).ToString = SoureString.Substring(i, 1).ToString.ToUpper Then
                    ret += temp.Substring(i, 1).ToUpper
                Else
                    ret += temp.Substring(i, 1).ToLower
                End If
            Next

            Return ret
        Catch ex As Exception
            MsgBox(ex.Message)
            ' On an exception, whatever part of ret was built so far is returned after the message
            ' box.
            Return ret
        End Try
    End Function

    Private Sub SendDebugReport()
        ' Passes a fixed SMTP host name; the sender, recipients and attachment are fixed inside
        ' CreateMessageWithAttachment.
        CreateMessageWithAttachment("mail.arcor.de")
    End Sub

    ''' <summary>
    ''' Mails one fixed RTF file as an attachment. A failure while reading the file propagates to
    ''' the caller, while a failure during Send is only written to the console.
    ''' </summary>
    Public Shared Sub CreateMessageWithAttachment(server As String)
        ' Specify the file to be attached and sent.
        Dim file As String = "E:\GALDETRO_Programme\formulare\berichtsheft.rtf"

        ' Create a message and set up the recipients.
        Dim message As New System.Net.Mail.MailMessage("absender@mail.example", "empfaenger@mail.example", "Adressdaten", "Adressdaten anbei")
        ' These are declared outside the Try so that the Finally block can dispose whichever of
        ' them were created before a failure.
        Dim data As System.Net.Mail.Attachment = Nothing
        Dim client As System.Net.Mail.SmtpClient = Nothing

        Try
            ' Create the file attachment for this e-mail message.
            data = New System.Net.Mail.Attachment(file, System.Net.Mime.MediaTypeNames.Application.Rtf)
            ' Add time stamp information for the file.
            Dim disposition As System.Net.Mime.ContentDisposition = data.ContentDisposition
            ' Copies the file's creation, write and access times from the file system into the
            ' Content-Disposition header of the attachment.
            disposition.CreationDate = System.IO.File.GetCreationTime(file)
            disposition.ModificationDate = System.IO.File.GetLastWriteTime(file)
            disposition.ReadDate = System.IO.File.GetLastAccessTime(file)
            ' Add the file attachment to this e-mail message.
            message.Attachments.Add(data)

            'Send the message.
            client = New System.Net.Mail.SmtpClient(server)
            ' Add credentials if the SMTP server requires them.
            client.Credentials =
                System.Net.CredentialCache.DefaultNetworkCredentials

            ' The inner Try swallows send errors, so callers cannot tell a failed send from a
            ' successful one.
            Try
                client.Send(message)
            Catch ex As Exception
                Console.WriteLine("Exception caught scanning RTF {0}", ex.ToString)
            End Try
        Finally
            ' Dispose runs on every path. The null checks cover the case where creating the
            ' attachment or client threw first.
            If data IsNot Nothing Then data.Dispose()
            If client IsNot Nothing Then client.Dispose()
            message.Dispose()
        End Try
    End Sub

    Private Sub OpenWebsite(sender As Object, e As EventArgs) Handles DebugButton17.Click
        ' Starts Windows Task Manager.
        System.Diagnostics.Process.Start("TASKMGR.exe")
    End Sub

    Private Sub StartMinimizedProcess(sender As Object, e As EventArgs) Handles DebugButton18.Click
        Dim shell = New Process()
        ' Runs a script through the console script host with a minimized window.
        Dim startInfo As New ProcessStartInfo("CSCRIPT.EXE")
        With startInfo
            .Arguments = ""
            .WindowStyle = ProcessWindowStyle.Minimized
        End With
        ' This replaces the empty Arguments set in the With block, so the script name is the
        ' argument passed to cscript.
        startInfo.Arguments = "RUNCORE.VBS "
        Process.Start(startInfo)
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if wired up elsewhere. It sends a fixed
    ''' test message through Outlook by late-bound COM automation.
    ''' </summary>
    Private Sub CloseOutlookProcess(sender As Object, e As EventArgs)
        Try
            Dim aufrufProcess = Process.GetProcessesByName("access.exe")
            If aufrufProcess.Count > 0 Then
            End If

            Dim AppOutlook As Object = CreateObject("Outlook.Application")
            ' In the Outlook object model, CreateItem(0) creates a mail item.
            Dim myMail As Object = AppOutlook.CreateItem(0)
            With myMail
                .Subject = "Testbetreff"
                .To = "empfaenger@mail.example"
                .Body = "Testnachricht"
                .Send()
            End With

            'Outlook-Anwendung freigeben
            AppOutlook = Nothing
            myMail = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SendTestOutlookMail() Handles DebugButton19.Click
        ' The attachment path must exist on the local machine, or the attachment call inside
        ' SendOutlookMail throws and the error is shown in a message box.
        SendOutlookMail("getesteter Betreff", "getesteter Body", "empfaenger@mail.example", "C:\Temp\testanhang.txt")
    End Sub

    ''' <summary>
    ''' Makes sure an Outlook process exists, then builds and sends one mail through late-bound COM.
    ''' The attachment is optional and is skipped when the path is empty.
    ''' </summary>
    Public Sub SendOutlookMail(Betreff As String, Bodytext As String, Empfaenger As String, Optional Anhang As String = "")
        Try
            ' Outlook is started only when no process named OUTLOOK is running. A single DoEvents
            ' call gives the UI a turn, but it does not wait for Outlook to finish starting.
            If Process.GetProcessesByName("OUTLOOK").Count = 0 Then
                'outlook ist nicht offen, dann öffne es einfach
                Dim outlookProcess As Diagnostics.Process = System.Diagnostics.Process.Start("OUTLOOK")
                Application.DoEvents()
            End If
            'sende eine Email
            Dim app As Object = CreateObject("Outlook.Application")

            ' Late binding means misspelled members, or members that don't exist, fail only at run
            ' time. Such errors are caught below and shown in a message box.
            Dim myMail As Object = app.createitem(0)
            With myMail
                Dim myRecipient As Object = .To.add(Empfaenger)
                myRecipient.Type = 3
                .Subject = Betreff
                .Body = Bodytext
                ' An empty Anhang, which is also the default, adds no attachment.
                If Anhang <> "" Then .attachments.Add(Anhang)
                .send()
            End With
            myMail = Nothing
            app = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SaveChangedSetting(sender As Object, e As EventArgs) Handles DebugButton20.Click
        Dim lastcheck As String
        Dim newcheck As String

        ' The stored value is offered to the prompt as its starting value.
        lastcheck = AppGlobals.GetStoredPassword()
        newcheck = AppGlobals.PromptForPassword(lastcheck, "")

        ' For strings, "= Nothing" is also True for an empty string, so a cancelled prompt and
        ' empty input both end the method.
        If newcheck = Nothing Then
            Exit Sub
        End If

        ' The connection is tested only when the entered value differs from the stored one.
        If lastcheck <> newcheck Then
            AppGlobals.TestPasswordConnection(newcheck)
        End If
    End Sub

    Private Sub ExtractSection(sender As Object, e As EventArgs) Handles DebugButton21.Click
        Dim source As String = "windows.Add(""wwMain"", ""BG_SELDARIO_Wegweiser.vvMain"", ""wwMain"");"
        ' This takes everything from the first comma up to and including the last closing
        ' parenthesis. Here that is: , "BG_SELDARIO_Wegweiser.vvMain", "wwMain")
        Dim excerpt As String = source.Substring(source.IndexOf(","), source.LastIndexOf(")") - source.IndexOf(",") + 1)
    End Sub

    Private Sub UploadImage(sender As Object, e As EventArgs) Handles DebugButton22.Click
        Dim filter As String = "Bilddateien (*.jpg; *.bmp; *.png)|*.jpg;*.bmp;*.png"
        Dim db As New DBDaten(AppGlobals.SecondaryConnection)
        ' Each path through the loop body ends with Exit While, so at most one image is chosen and
        ' stored per click.
        While True
            Dim selectedImage As Image
            With FileOpenDialog
                .Filter = filter 'Gibt den im Dialogfeld 
                'angezeigten Dateifiltertext an.
                .Multiselect = False            'Ermöglicht mehrere 
                'Dateien
                .CheckFileExists = True          'Prüft auf Existens des 
                'Dateinamens.
                .Title = "Foto auswählen"    'Bezeichnung in 
                'Leiste.
                .FileName = Nothing
                ' Cancelling the dialog ends the method without touching the database.
                If .ShowDialog(Me) <> DialogResult.OK Then
                    Exit While
                End If
                selectedImage = Image.FromFile(.FileName)
            End With
            'Umwandlung Bild in String zum hochladen in Datenbank
            Dim converter As New ImageConverter()
            ' The image is turned into a byte array in memory, then encoded as a string, because
            ' the target column is written as text.
            Dim image_byte() As Byte = DirectCast(converter.ConvertTo(selectedImage, GetType(Byte())), Byte())
            converter = Nothing
            ' Disposing the image right after conversion releases the file that Image.FromFile
            ' keeps open.
            selectedImage.Dispose()
            Dim strBinary As String = DocumentTools.EncodeBase64(image_byte)
            db.HoleDaten("boda_fotodownload", True, False)
            ' Only the first row loaded for this key is overwritten. If no row comes back, nothing
            ' is saved.
            If db.Tabelle.Rows.Count > 0 Then
                db.Tabelle.Rows(0).Item("fotodownload") = strBinary
                db.Speichern("", Nothing)
                Exit While
            Else
                Exit While
            End If
        End While
    End Sub

    Private Sub ExportImageAndOpen(sender As Object, e As EventArgs) Handles DebugButton23.Click
        Dim img As Image
        Dim image_byte() As Byte
        Dim strtext As String = ""
        Dim db As New DBDaten(AppGlobals.SecondaryConnection)
        Try
            db.HoleDaten("boda_fotodisplay", True, False)

            ' The export runs only when exactly one row comes back and its column, read with
            ' ToString, is not empty. A DBNull gives "" and is skipped.
            If db.Tabelle.Rows.Count = 1 Then
                If db.Tabelle.Rows(0).Item("fotodownload").ToString <> "" Then

                    strtext = CStr(db.Tabelle.Rows(0).Item("fotodownload"))
                    image_byte = DocumentTools.DecodeBase64(strtext)

                    Dim converter As New ImageConverter()
                    ' Reverses the upload: the base64 text is decoded back to bytes and then
                    ' rebuilt into an Image.
                    img = CType(converter.ConvertFrom(image_byte), Image)
                    converter = Nothing
                    ' The image is written to a fixed file in the application's startup folder,
                    ' replacing any earlier export, and then opened with the program associated
                    ' with the file type.
                    img.Save(Application.StartupPath.ToString + "\Download.bmp")
                    img.Dispose()
                    Process.Start(Application.StartupPath.ToString + "\Download.bmp")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking this button runs no code.
    ''' </summary>
    Private Sub HandleEmptyEventOne(sender As Object, e As EventArgs) Handles DebugButton24.Click

    End Sub

    ''' <summary>
    ''' Clicking this button runs no code either.
    ''' </summary>
    Private Sub HandleEmptyEventTwo(sender As Object, e As EventArgs) Handles DebugButton25.Click

    End Sub
End Class
