' Holds handlers for a debug form's toolbar and debug buttons, each wired by a Handles clause to
' one button and running on its own, plus helpers they call. The handlers build a command text
' from a data row, test dictionary indexing, display a QR code, nest lists for JSON, pull topic
' and parameter pieces out of a text file with regular expressions, raise and report an error,
' check paths and fonts, and call maintenance routines. Only SwitchDatabaseFile touches shared
' state: it disconnects AppGlobals.FDB, copies the source database, checks the copy and reconnects
' in its Finally block.
Imports lorreVel

Partial Public Class frmWwDebug
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Turns the row's Suchbaum path into command text. The value needs a backslash followed by at
    ''' least three characters; otherwise a Substring call throws, the message is shown and an empty
    ''' string is returned.
    ''' </summary>
    Private Function BuildRecordText(ByVal dr As DataRow) As String
        Dim strRet As String = ""

        Try
            Dim strCmd As String = ""
            Dim strSuffix As String = ""
            Dim strPrefix As String = ""
            Dim strSeldario As String = dr("Suchbaum").ToString
            ' The three characters after the last backslash become the letter code, and everything
            ' before that backslash becomes the folder. For example, "X\Y\abcd" gives the letter
            ' "abc" and the folder "X\Y".
            Dim strLetter As String = strSeldario.Substring(strSeldario.LastIndexOf("\") + 1, 3)
            strSeldario = strSeldario.Substring(0, strSeldario.LastIndexOf("\"))
            Dim strSeldario2 As String = strSeldario
            Dim strFid As String = dr("FremdID").ToString

            ' Lowercase umlauts and ß are spelled out directly, while the uppercase ones come from
            ' resource strings. For example, "Prüf§Seldario*" becomes "Pruef-Seldario".
            strSeldario2 = strSeldario2.Replace("Ä", ResourceStrings.LookupString(502184))
            strSeldario2 = strSeldario2.Replace("ä", "ae")
            strSeldario2 = strSeldario2.Replace("Ü", ResourceStrings.LookupString(502172))
            strSeldario2 = strSeldario2.Replace("ü", "ue")
            strSeldario2 = strSeldario2.Replace("Ö", ResourceStrings.LookupString(502144))
            strSeldario2 = strSeldario2.Replace("ö", "oe")
            strSeldario2 = strSeldario2.Replace("ß", "sz")
            ' Section signs and semicolons become dashes, and asterisks, exclamation and question
            ' marks are dropped, so a semicolon in the name cannot collide with the option
            ' separator used inside the quoted -show argument. Backslashes are left alone.
            strSeldario2 = strSeldario2.Replace("§", "-")
            strSeldario2 = strSeldario2.Replace("*", "")
            strSeldario2 = strSeldario2.Replace("!", "")
            strSeldario2 = strSeldario2.Replace("?", "")
            strSeldario2 = strSeldario2.Replace(";", "-")

            ' The first command line joins the cleaned folder and the letter code with a dash,
            ' then adds the FremdID and fixed switches, all inside one quoted argument.
            strCmd = "CmdLine:= ""-show """ & strSeldario2 & "-" & strLetter
            strCmd &= ";wwf=" & strFid
            strCmd &= ";info=0;stammbau=0;slide=0;statistypen=0""" + vbCrLf
            strCmd &= "-menu auto;projektneu set;viewnoshow;skiplogin; hidempshow; viewbrowser;cmdfileend"
            strCmd &= ResourceStrings.LookupString(502075)
            ' The network path uses the same cleaned folder but puts a backslash before the letter
            ' code instead of a dash.
            strCmd &= "Netzwerkpfad:=""" & strSeldario2 & "\" & strLetter & """" + vbCrLf
            strCmd &= "FormId:=10000007" + vbCrLf

            strRet = strCmd

        Catch ex As Exception
            ' Any failure is only shown to the user, and the caller receives the empty string.
            MsgBox(ex.Message)
        End Try
        Return strRet

    End Function

    ''' <summary>
    ''' Fills keys 13 to 17, then probes keys 16 to 18, reading values and keys by position j - 1 in
    ''' enumeration order.
    ''' </summary>
    Private Sub ShowDictionaryLookup(sender As Object, e As EventArgs) Handles ToolbarButton1.Click

        Dim step1 As Integer = 12

        Dim dtPt As New Dictionary(Of Integer, String)

        For i As Integer = 1 To 5
            ' Because + binds tighter than &, the value is "Projekttabelle13" for i = 1, not
            ' "Projekttabelle112".
            dtPt.Add(i + step1, "Projekttabelle" & i + step1)
        Next

        ' For j = 4, key 16 exists and position 3 holds "Projekttabelle16", because the first key,
        ' 13, sits at position 0. For j = 6, key 18 and "Projekttabelle18" are both absent, so no
        ' message appears.
        For j As Integer = 4 To 6
            Dim bContains = False
            bContains = dtPt.Keys.Contains(j + step1)

            If bContains Then
                MsgBox(dtPt.Values(j - 1))
            End If

            bContains = dtPt.Values.Contains("Projekttabelle" & j + step1)

            If bContains Then
                MsgBox(dtPt.Keys(j - 1))
            End If
        Next

    End Sub

    Private Sub ShowQrCodeDialog(sender As Object, e As EventArgs) Handles DebugButton07.Click

        Dim hp As New frmMblQrCode
        ' The QR image built from a fixed web address becomes the panel background before the
        ' dialog opens modally.
        hp.Panel1.BackgroundImage = clsWeb.makeQrCode("www.seldario-wegweiser.de")
        hp.ShowDialog()

    End Sub

    Private Sub ExportNestedListAsJson(sender As Object, e As EventArgs) Handles DebugButton08.Click

        Dim objListCols As New List(Of List(Of String))
        Dim i As Integer = 0
        ' The condition is tested after the body, so i runs from 0 to 3 and produces four lists of
        ' eight strings each, numbered by i.
        Do
            Dim colSettings As New List(Of String)
            With colSettings
                .Add("Columnnumber1")
                .Add("Titleclassnr_" & i)
                .Add("2341890")
            End With
            colSettings.Add(ResourceStrings.LookupString(502087) & i)
            colSettings.Add(ResourceStrings.LookupString(502093))
            colSettings.Add(ResourceStrings.LookupString(502089) & i)
            colSettings.Add(ResourceStrings.LookupString(503472))
            colSettings.Add(ResourceStrings.LookupString(503482) & i)
            objListCols.Add(colSettings)
            i += 1
        Loop While i <= 3

        clsWeb.crtJsonString(objListCols)


    End Sub
    Private Sub ImportRegexMatches(sender As Object, e As EventArgs) Handles DebugButton09.Click

        Dim MultivarString As String = ""
        ' Reads the whole file from a fixed path into memory and closes the reader before parsing.
        Dim objSReader As New System.IO.StreamReader("d:\Wichtige Backup-Dateien\Lst\MV.txt")
        Dim sTextFile As String = objSReader.ReadToEnd()
        objSReader.Close()
        Dim sLine As String = ""


        Dim originalText As String = "--topic:134234--[param1-name='(*main); --topic:[param1-name='(*; base:5--  [param1-name='(*sub1); testparam:55! --topic:235345[param1-name='(-subsubsub1)]-- [param1-name='(*sub2)]-- base:234234 --[param1-name='(*sub3); test:54! --topic:5645674--topic:2352345--"
        ' Splitting on the marker gives seven pieces. Piece 0 is "--topic:134234--", piece 1 is
        ' "*main); --topic:" and the last piece is "*sub3); test:54!
        ' --topic:5645674--topic:2352345--".
        Dim arrParams() As String = Split(originalText, "[param1-name='(")
        Dim j As Integer = 0
        Dim k As Integer = 0

        ' A missing "topic:" only produces a warning, and parsing continues. A wrong start prefix
        ' aborts the handler.
        If Not sTextFile.Contains("topic:") Then
            MsgBox("No <topic:.." + ">  id keyword in Multivarfile")
        End If

        If Not sTextFile.StartsWith(ResourceStrings.LookupString(503772)) Then
            MsgBox("bad start of Multivarfile!")
            Exit Sub
        End If

        '' check param hierarchy
        Dim bReg As New System.Text.RegularExpressions.Regex(ResourceStrings.LookupString(52757) & arrParams(0) & ")topic:(?<gTopic>.*?)\[param1-name='\( " & arrParams(0) & "(?<gSub1>.*?)")

        ' The match count of the pattern built from piece 0 sets how many output rows are built.
        Dim iMatches As Integer = bReg.Matches(sTextFile).Count
        For k = 0 To iMatches - 1
            For j = 0 To arrParams.Count - 1
                ' Each piece is escaped before it goes into the pattern, so brackets, parentheses
                ' and asterisks in it match literally.
                Dim bReg2 As New System.Text.RegularExpressions.Regex(ResourceStrings.LookupString(52757) & System.Text.RegularExpressions.Regex.Escape(arrParams(j)) & ")topic:(?<gTopic>.*?)\[param1-name='\( " & System.Text.RegularExpressions.Regex.Escape(arrParams(j)) & "(?<gSub1>.*?)")
                Dim sGTopic As String = bReg2.Match(sTextFile).Groups("gTopic").ToString

                ' A piece contributes to row k only if its own pattern has at least k + 1 matches,
                ' so rows can hold fewer than seven entries. Each entry ends with the marker and a
                ' semicolon.
                If bReg2.Matches(sTextFile).Count > k Then
                    Dim sAsw As String = bReg2.Matches(sTextFile)(k).ToString
                    sAsw = sAsw.Replace(ResourceStrings.LookupString(52757) & arrParams(j) & "[param1-name='( ", "")
                    sAsw = sAsw.Replace("--[param1-name='( " & arrParams(j) & "[param1-name='( ", "")
                    MultivarString &= sAsw & "[param1-name='("
                    MultivarString &= ";"
                End If
            Next
            MultivarString &= vbCrLf

        Next

        MsgBox(MultivarString)

        ' The base topic is read from the gTopic group of a separate pattern, and the same
        ' prefixes are stripped only when a match was found.
        Dim reg As New System.Text.RegularExpressions.Regex(ResourceStrings.LookupString(503679))
        Dim baseStr = reg.Match(sTextFile).Groups("gTopic").ToString
        If baseStr <> "" Then
            baseStr = baseStr.Replace(ResourceStrings.LookupString(52757) & arrParams(0) & "[param1-name='( ", "")
            baseStr = baseStr.Replace("--[param1-name='( " & arrParams(0) & "[param1-name='( ", "")
        End If
        ' Answering OK resets the accumulated text to sLine, which is still empty at this point.
        Dim del As Boolean = MsgBox("Multivarbase is '" & baseStr & "'. Delete Multivarstring?", vbOKCancel, "Check Multivarstring") = vbOK
        If del Then
            MultivarString = sLine
        End If
    End Sub
    Public Sub Button19_Click(sender As Object, e As EventArgs) Handles DebugButton10.Click

        fcOffAppErr()

    End Sub
    ''' <summary>
    ''' Both branches raise and report the same error and show the same hint. Answering Yes passes 1
    ''' to pfcGetOfficeVersion, and any other answer passes 2.
    ''' </summary>
    Public Sub fcOffAppErr()

        Dim b As Boolean = MsgBox("Application Error on Office-Close really ??", vbYesNo, "Office-Close") = vbYes
        If b Then
            Try
                ' The Error statement raises run-time error 1, which is caught at once so that
                ' jvErr receives a real exception object.
                Error 1
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, pfcGetOfficeVersion(1), "", False, ResourceStrings.LookupString(29313))
            End Try
            MsgBox("Maybe you have to end application with Strg+Alt+Del!")
            Exit Sub
        End If

        Try
            Error 1
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, pfcGetOfficeVersion(2), "", False, ResourceStrings.LookupString(29313))
        End Try
        MsgBox("Maybe you have to end application with Strg+Alt+Del!")


    End Sub
    Private Sub CheckWritablePath(sender As Object, e As EventArgs) Handles DebugButton05.Click

        ' b is True when the entered path cannot be written to. Cancelling the input box passes an
        ' empty string to the check.
        Dim b As Boolean = Not clsLicense.chkPathCanWrite(InputBox("enter Path:", "Check Path", "C:\ProgramData\Seldario-Wegweiser\Seldario-Wegweiser_Layout.dotm"))

        If b Then
            MsgBox(ResourceStrings.LookupString(503208))
            Exit Sub
        End If
        MsgBox(ResourceStrings.LookupString(514291))

    End Sub
    Private Sub CheckAdminPath(sender As Object, e As EventArgs) Handles DebugButton11.Click

        Dim b As Boolean = Not CBool(clsLicense.chkPathAdmits(InputBox(ResourceStrings.LookupString(503269), "Check Path", "C:\ProgramData\brasarex\comp\jv.dll"), 5))

        If b Then
            MsgBox("this path doesn't admit jv.dll to be used")
            Exit Sub
        End If
        MsgBox("this path admits jv.dll to be used")

    End Sub
    Private Sub ApplyStandardFont(sender As Object, e As EventArgs) Handles DebugButton12.Click
        ' Child controls that do not set their own font pick up the form's font, so the whole form
        ' switches to gFntStd.
        Me.Font = gFntStd

    End Sub
    Private Sub ShowDefaultFontName(sender As Object, e As EventArgs) Handles DebugButton13.Click
        ' Shows the system default control font name for comparison with the standard font.
        MsgBox(Control.DefaultFont.Name)

    End Sub
    Private Sub RunMaintenanceTask(sender As Object, e As EventArgs) Handles DebugButton14.Click
        DatabaseUpdater.ResetNewsSettings()
    End Sub
    Private Sub ShowMaintenanceVersion(sender As Object, e As EventArgs) Handles DebugButton15.Click
        MsgBox(DatabaseUpdater.EnsureRegistryValue().ToString)
    End Sub
    Private Sub OnSwitchDatabaseClick(sender As Object, e As EventArgs) Handles DebugButton16.Click

        SwitchDatabaseFile()

    End Sub
    ''' <summary>
    ''' Returns True only when the copied database was connected, AnonymizeDatabase returned True
    ''' and reconnecting did not fail. Every early exit returns False.
    ''' </summary>
    Private Function SwitchDatabaseFile() As Boolean


        Dim bSchemaOk As Boolean = False
        If DocumentTools.ShowCompletionNotice() Then
            Exit Function
        End If

        If AppGlobals.BackupSourcePath <> Nothing Then

            'Sicherung Ausgangsdatenbank erstellen
            Dim NewBakDb As String = AppGlobals.BackupSourcePath.Substring(0, AppGlobals.BackupSourcePath.Length - 4) & "_Backup.mdb"

            Dim fiNewBakDb As New System.IO.FileInfo(NewBakDb)
            ' An existing backup file must be deleted first. Cancelling or a failed delete leaves
            ' before the connection is touched.
            If fiNewBakDb.Exists Then
                Dim b As Boolean = MsgBox("File to backup Database allready exists at '" & NewBakDb & "'" & ". " & vbLf & _
                               "Delete?", MsgBoxStyle.OkCancel, "File exists") = MsgBoxResult.Ok
                If b Then
                    Try
                        fiNewBakDb.Delete()
                    Catch ex2 As Exception
                        MsgBox("Problem deleting file to create database.", MsgBoxStyle.OkOnly)
                        Exit Function
                    End Try
                Else
                    Exit Function
                End If
            End If

            Try

                ' Datenbankverbindung und Connection trennen um die Datiei zu kopieren
                Dim pDataSource As String = AppGlobals.FDB.Verbindung.DataSource
                ' Compacts the database, then fully disconnects so that FileCopy can read the
                ' file.
                DatabaseMaintenance.CompactDatabase(AppGlobals.FDB, False)

                If AppGlobals.FDB.IstVerbunden Then
                    AppGlobals.FDB.Trennen()

                    'NOTE: Don't call this method if your application opens connections in more than
                    'one thread or if the application can open more than one
                    'connection at the same time, and therefore may not clean up properly.
                    OleDb.OleDbConnection.ReleaseObjectPool()

                    ' Collecting garbage and pumping messages gives released connection objects a
                    ' chance to let go of the file before it is copied.
                    GC.Collect()

                    Application.DoEvents()
                End If

                FileCopy(AppGlobals.BackupSourcePath, NewBakDb)

                If Not AppGlobals.FDB.IstVerbunden Then
                    ' Connecting to the copy means AnonymizeDatabase runs while FDB points at the
                    ' copy and not at the source file.
                    If AppGlobals.FDB.Verbinden(NewBakDb, ResourceStrings.LookupString(177854), False, True, True) Then
                        If AppGlobals.FDB.IstVerbunden Then
                            If AnonymizeDatabase() Then
                                MsgBox("Schema successfully verified for database" & vbCrLf & AppGlobals.FDB.ToString & "!")
                                bSchemaOk = True
                            End If
                            AppGlobals.FDB.Trennen()
                        End If
                    End If
                End If

                If MsgBox("Fertig mit der Umwandlung." & vbLf & _
                          "Soll ich die Ausgangsdatenbank als Ausgangshasis für weitere Start in Zielbaustelle vormerken?", _
                          MsgBoxStyle.OkCancel, "Erfolg") = MsgBoxResult.Ok Then
                    ' Choosing OK records the copy as RestoredDatabasePath, which also tells the
                    ' Finally block not to go back to the source database.
                    AppGlobals.RestoredDatabasePath = NewBakDb
                End If

            Catch ex As Exception
                ' After an error is reported, the Finally block still restores a connection.
                clsJvErr.jvErr(ex, True, "ZzZZZ", "", False, ResourceStrings.LookupString(29313))
            Finally
                ' If nothing is connected, the block reconnects to the source database unless the
                ' copy was chosen, in which case frmMain.fdbVerbinden handles the connection. A
                ' failed reconnect to the source turns the result back to False.
                If Not AppGlobals.FDB.IstVerbunden Then
                    If Not AppGlobals.RestoredDatabasePath = NewBakDb Then
                        'wieder mit der Originaldatenbank verbinden
                        If AppGlobals.FDB.Verbinden(AppGlobals.BackupSourcePath, ResourceStrings.LookupString(177854), False, True, True) Then
                            If Not AppGlobals.FDB.IstVerbunden Then
                                bSchemaOk = False
                            End If
                        Else
                            bSchemaOk = False
                        End If
                    Else
                        frmMain.fdbVerbinden(False)
                    End If
                End If
            End Try
        Else
            ' Without a BackupSourcePath nothing is copied, and the function returns False.
            MsgBox("Please save at least one unchanged OhAlso entry befor trying to verify schema!", MsgBoxStyle.Information, ResourceStrings.LookupString(68460))
        End If
        Return bSchemaOk
    End Function
End Class
