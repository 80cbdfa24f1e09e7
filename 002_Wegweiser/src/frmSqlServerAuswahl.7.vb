Imports AppGlobals2

Partial Public Class frmSqlServerAuswahl
    Inherits Form

    Private Sub ChooseDataDirectory(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseDataDirButton.Click
        Try
            Dim rc As Boolean

            Dim oldPath As String = AppContext2.InstallPath

            Dim newPath As String = InputBox(StringResources.LookupString(416355), StringResources.LookupString(416710), AmsPathTextBox.Text)
            ' InputBox returns an empty string when cancelled, so the exit below also covers
            ' cancel.
            AppContext2.InstallPath = newPath

            If AppContext2.InstallPath = "" Then Exit Sub

            rc = True

            ' The checks run in sequence and each one runs only while rc is still True, so only
            ' the first failing check shows a message.
            If Not AppContext2.InstallPath.StartsWith(StringResources.LookupString(23079)) Then
                MsgBox(StringResources.LookupString(416549))
                rc = False
            End If

            If rc Then
                If Not IO.Directory.Exists(AppContext2.InstallPath) Then
                    MsgBox(StringResources.LookupString(416595))
                    rc = False
                End If
            End If

            If rc Then
                ' The resource text is appended straight to the path, so no separator is added
                ' here.
                If Not IO.Directory.Exists(AppContext2.InstallPath & StringResources.LookupString(415906)) Then
                    MsgBox(StringResources.LookupString(415877) & AppContext2.InstallPath & StringResources.LookupString(415880))
                    rc = False
                End If
            End If

            If rc Then

                If AppContext2.IsInstallPathValid() Then

                    ' The INI file must be writable before the path is stored in it.
                    Dim iniPath As String = clsLicense.getIniPath(True)
                    If clsLicense.chkIniCanWrite(iniPath.ToString) = False Then
                        MsgBox(StringResources.LookupString(423947) & iniPath & StringResources.LookupString(24430))
                    Else
                        'wieder eintragen
                        clsLicense.setIniVal(StringResources.LookupString(22150), StringResources.LookupString(424587), AppContext2.InstallPath, StringResources.LookupString(22152))
                        ' The value is read back from the INI after writing, so InstallPath and
                        ' the text box hold what was actually stored.
                        AppContext2.InstallPath = clsLicense.getIniVal(StringResources.LookupString(22150), StringResources.LookupString(424587), StringResources.LookupString(22152))

                        AmsPathTextBox.Text = AppContext2.InstallPath

                        If AmsPathTextBox.Text <> "" Then MsgBox(StringResources.LookupString(415817) & AppContext2.InstallPath, MsgBoxStyle.Information, StringResources.LookupString(416197))
                    End If

                Else
                    ' A path rejected by IsInstallPathValid leaves InstallPath empty.
                    AppContext2.InstallPath = ""
                    rc = False
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
            ' After any exception the text box shows a fixed resource text instead of a path.
            AmsPathTextBox.Text = StringResources.LookupString(416035)
        End Try
    End Sub

    Private Sub ResetStoredPath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetPathButton.Click


        Dim saved As Boolean = clsLicense.setIniVal(StringResources.LookupString(22150), StringResources.LookupString(424587), "", StringResources.LookupString(22152))

        ' The value is read back instead of assumed empty, so the text box shows whatever the INI
        ' holds.
        AppContext2.InstallPath = clsLicense.getIniVal(StringResources.LookupString(22150), StringResources.LookupString(424587), StringResources.LookupString(22152))
        If AppContext2.InstallPath = "" Then
            AmsPathTextBox.Text = ""
            Exit Sub
        End If
        AmsPathTextBox.Text = AppContext2.InstallPath

    End Sub

    Private Sub ActivateLicense(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateLicenseButton.Click
        Try
            Dim rc As Boolean

            rc = AppState.AppSettings.appCheckServer

            If rc Then
                ' Serial entry is offered only when appCheckServer is set and this machine passes
                ' locMacIsWwServer.
                rc = AppGlobals2.SQLWerte.locMacIsWwServer

                If rc Then
                    Dim serial As String = InputBox(StringResources.LookupString(416021), StringResources.LookupString(416122))
                    Dim errorText As String = ""
                    Dim licKey As String = clsLicense.getLicKey

                    Dim accepted As Boolean = False

                    ' An empty serial, which includes a cancelled InputBox, exits without
                    ' reloading the settings.
                    If serial.Length = 0 Then Exit Sub

                    licKey = clsLicense.DeCode(licKey)

                    ' The serial must be numeric and exactly 8 characters long.
                    If Not IsNumeric(serial) Or Not Len(serial) = 8 Then errorText = StringResources.LookupString(416092)

                    If errorText = "" Then
                        ' The serial is compared with the first 8 characters of the decoded key.
                        ' If the decoded key is shorter than 8 characters, Substring throws and
                        ' the Catch below reports it.
                        If Not licKey.Substring(0, 8) = serial Then errorText = StringResources.LookupString(417466)
                    End If

                    If errorText = "" Then
                        AppContext2.SetXmlSetting(StringResources.LookupString(27486), StringResources.LookupString(135467), True)
                        MsgBox(StringResources.LookupString(417423))
                    Else
                        MsgBox(errorText, , StringResources.LookupString(15202))
                        ' A rejected serial exits before LoadServerSettings.
                        Exit Sub
                    End If

                End If

            Else

                ' When appCheckServer is off, Ok stores a different setting key than the serial
                ' path does.
                Select Case MsgBox(StringResources.LookupString(417507), MsgBoxStyle.OkCancel, StringResources.LookupString(417477))
                    Case MsgBoxResult.Ok
                        AppContext2.SetXmlSetting(StringResources.LookupString(27486), StringResources.LookupString(9852), True)
                        MsgBox(StringResources.LookupString(417316))
                End Select

            End If

            LoadServerSettings()


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
        End Try
    End Sub

    Private Sub ShowSupportMail(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportMailButton.Click
        MsgBox(StringResources.LookupString(417304) & AppState.AppSettings.globSupportMailAdresse & StringResources.LookupString(417778), MsgBoxStyle.Information, StringResources.LookupString(29299))
    End Sub

    Private Sub ShowHelpPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHelpButton.Click
        MultiServerGroupBox.Visible = True
    End Sub

    Private Sub StartConnectionCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckConnectionButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The Exit Sub still passes through Finally, so the cursor is reset.
            If Not ValidateInput() Then Exit Sub

            TestConnection(True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ReservedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReservedButton.Click
    End Sub

    Private Sub SelectSqlServer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoSqlCodeButton.Click
        Dim erg As Boolean
        Dim selectForm As SelectionForm = New SelectionForm

        Dim sqlCode As String = ""
        Dim proceed As Boolean = True

        Dim fdbData As DBDaten = New DBDaten(ConnectionSettings.FDB)
        Dim secondaryData As DBDaten = New DBDaten(ConnectionSettings.SecondaryConnection)


        Try

            ' Parsing again resets _defaultLevel and _cancelClose from the markers in the current
            ' code text.
            sqlCode = ParseConnectionText(SqlCodeTextBox.Text)

            If sqlCode = StringResources.LookupString(135467) Then proceed = False

            If proceed Then

                SqlCode2TextBox.Text = sqlCode

                selectForm.strHelp = Name

                selectForm.Text = StringResources.LookupString(230687)
                selectForm.lblAuswahl.Text = StringResources.LookupString(230773)
                selectForm.btn1.Visible = False
                selectForm.btn2.Visible = True
                selectForm.btn3.Visible = True
                selectForm.btn2.Text = StringResources.LookupString(232073)
                selectForm.btn3.Text = StringResources.LookupString(546)
                selectForm.strTool2 = StringResources.LookupString(232185)
                selectForm.strTool3 = StringResources.LookupString(231960)
                selectForm.btn2.Image = My.Resources.vug.GetThumbnailImage(AppContext2.ThumbnailSize, AppContext2.ThumbnailSize, ConnectionSettings.ThumbnailCallback, IntPtr.Zero)
                selectForm.btn3.Image = My.Resources.vtt.GetThumbnailImage(AppContext2.ThumbnailSize, AppContext2.ThumbnailSize, ConnectionSettings.ThumbnailCallback, IntPtr.Zero)
                selectForm.ShowDialog()

                ' Choice 1 runs the code and choice 2 cancels. Any other value, such as a dialog
                ' closed without a choice, runs nothing.
                Select Case selectForm.iAuswahl

                    Case 1
                        ' _defaultLevel comes from the licence marker found in the code: 1 targets
                        ' FDB, 2 the secondary connection, and 3 the current data, which is used
                        ' only once AlreadyResolved is set.
                        Select Case _defaultLevel

                            Case 1
                                erg = fdbData.pfcSqlCmd(sqlCode, False)
                            Case 2
                                erg = secondaryData.pfcSqlCmd(sqlCode, False)
                            Case 3
                                If AppContext2.AlreadyResolved Then
                                    erg = ConnectionSettings.CurrentData.pfcSqlCmd(sqlCode, False)
                                Else
                                    MsgBox(StringResources.LookupString(232053))
                                    erg = False
                                End If

                        End Select

                        If erg Then
                            MsgBox(StringResources.LookupString(232375))
                            ' The button is disabled after success and after failure alike, so the
                            ' code must be entered again to rerun it.
                            DoSqlCodeButton.Enabled = False
                        Else
                            MsgBox(StringResources.LookupString(232338), vbInformation, StringResources.LookupString(232417))
                            DoSqlCodeButton.Enabled = False
                        End If
                    Case 2
                        MsgBox(StringResources.LookupString(462))

                        Exit Sub
                End Select
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
        Finally
            ' Finally runs on the cancel exit too, so the form state is always reset after this
            ' dialog.
            Label15.Text = _savedCaption
            SqlCode2TextBox.Text = ""
            ' Clearing this box raises TextChanged, which UpdateServerText ignores for empty text.
            SqlCodeTextBox.Text = ""
            SqlCodeTextBox.Focus()
            _cancelClose = False
            SilentRadioButton.Visible = False
            DbScopeRadioButton.Visible = False
            DbScopeRadioButton.Visible = False
            _defaultLevel = 1
            ' selectForm is created before the Try block and disposed only here.
            selectForm.Dispose()
        End Try

    End Sub

    Private Function ParseConnectionText(ByVal codeText As String) As String

        ' Resource 9852 marks an accepted result and 135467 marks a rejected one. Callers compare
        ' against these values.
        Dim result As String = StringResources.LookupString(9852)

        Dim prefix As String = StringResources.LookupString(232414)
        Dim marker As String = StringResources.LookupString(232244)
        Dim unused As String = ""
        Dim reason As String = ""
        Dim minLength As Integer = 25

        ' Indexes run 0 to 3. Index 0 is unused to match the 1-to-3 loop and the level numbers.
        Dim cLizenzen(3) As String
        cLizenzen(1) = StringResources.LookupString(232231)
        cLizenzen(2) = StringResources.LookupString(232226)
        cLizenzen(3) = StringResources.LookupString(232234)

        ' This runs on every TextChanged, so the state from earlier text is reset first.
        Label15.Text = _savedCaption
        SqlCode2TextBox.Text = ""
        SilentRadioButton.Visible = False
        _cancelClose = False
        _defaultLevel = 1
        DbScopeRadioButton.Visible = False

        Try

            ' The markers are searched for in the decrypted text only.
            codeText = clsVerschl.TextEntschluesseln(codeText)

            ' A missing prefix does not stop processing, and the length check below can replace
            ' its reason text.
            If Not codeText.StartsWith(prefix) Then

                reason = StringResources.LookupString(232208)
                result = StringResources.LookupString(135467)

            Else

                codeText = codeText.Replace(prefix, "")

            End If

            If codeText.Contains(marker) Then

                codeText = codeText.Replace(marker, "")
                _cancelClose = True
                SilentRadioButton.Visible = True

            End If

            ' Every marker found is removed. If several are present, the last match, the highest
            ' level, sets _defaultLevel.
            For i2 As Integer = 1 To 3
                If codeText.Contains(cLizenzen(i2)) Then
                    codeText = codeText.Replace(cLizenzen(i2), "")
                    _defaultLevel = i2
                End If
            Next

            DbScopeRadioButton.Visible = True
            Select Case _defaultLevel
                Case 1
                    DbScopeRadioButton.Text = StringResources.LookupString(229837)
                Case 2
                    DbScopeRadioButton.Text = StringResources.LookupString(232296)
                Case 3
                    DbScopeRadioButton.Text = StringResources.LookupString(232281)
            End Select

            ' Trimming happens after the markers are removed, so the 25-character minimum counts
            ' only the remaining code.
            codeText = codeText.Trim

            If codeText.Length < minLength Then
                reason = StringResources.LookupString(232265)
                result = StringResources.LookupString(135467)
            End If

            If result = StringResources.LookupString(9852) Then
                result = codeText
                DoSqlCodeButton.Enabled = True
            Else
                ' Because TextChanged calls this method, each edit that gives rejected text shows
                ' this box.
                MsgBox(reason & StringResources.LookupString(231554))
                DoSqlCodeButton.Enabled = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringResources.LookupString(29313))
        End Try

        Return result
    End Function

    Private Sub UpdateServerText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SqlCodeTextBox.TextChanged
        Dim result As String
        If SqlCodeTextBox.Text <> "" Then
            result = ParseConnectionText(SqlCodeTextBox.Text)

            If result <> StringResources.LookupString(135467) Then
                SqlCode2TextBox.Text = result
            Else
                SqlCode2TextBox.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the silent marker is present, the decoded code box is hidden and the caption is
    ''' swapped. Both are restored when the marker is absent.
    ''' </summary>
    Private Sub ToggleInstanceBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SilentRadioButton.VisibleChanged
        If SilentRadioButton.Visible Then
            SqlCode2TextBox.Visible = False
            Label15.Text = StringResources.LookupString(231657)
        Else
            SqlCode2TextBox.Visible = True
            Label15.Text = _savedCaption
        End If
    End Sub

    Private Sub PurgeBackupFiles(ByVal connection As DatenbankVerbindung)
        Dim connected As Boolean = False

        Try
            If Not ConnectionSettings.DataConnection.IstVerbunden Then
                If Not ConnectionSettings.DataConnection.Verbinden(StringResources.LookupString(21508), "", False, True, True) Then Exit Sub
            End If

            Dim db As DBDaten = New DBDaten(connection)

            db.HoleDaten(StringResources.LookupString(419621), True, False)

            ' Only the first row is read. With no rows the lookup throws, and the outer Catch ends
            ' the method without a message.
            Dim dbPath As String = db.Tabelle.Rows(0).Item(StringResources.LookupString(419610)).ToString

            Dim parts(), folder As String
            parts = Split(dbPath, StringResources.LookupString(22235))

            folder = parts(0)
            ' This rebuilds the path without its last two segments. For example, with five parts A
            ' to E the loop covers indexes 1 to 2, giving A, B and C joined by the separator. With
            ' fewer than three parts only parts(0) remains.
            For i2 As Integer = 1 To parts.Length - 3
                folder = folder & StringResources.LookupString(22235) & parts(i2)
            Next
            folder = folder & StringResources.LookupString(417762)

            Try
                Dim di As New IO.DirectoryInfo(folder)
                Dim fileCount As Integer = di.GetFiles().Length
                Dim aryFi As IO.FileInfo() = di.GetFiles()
                Dim fi As IO.FileInfo

                ' Only files directly in the folder are deleted, not subfolders. A file that fails
                ' to delete shows a message, and the loop goes on with the next file.
                For Each fi In aryFi
                    Try

                        IO.File.Delete(fi.FullName)

                    Catch ex As Exception
                        MsgBox(StringResources.LookupString(417770) & folder & StringResources.LookupString(295962), vbInformation, StringResources.LookupString(416821))
                    End Try
                Next

            Catch ex As Exception
                ' This is reached when the folder is missing or cannot be listed.
                MsgBox(StringResources.LookupString(416815))
            End Try


        Catch ex As Exception

        Finally

            If connected Then ConnectionSettings.DataConnection.Trennen()

        End Try

    End Sub

End Class
