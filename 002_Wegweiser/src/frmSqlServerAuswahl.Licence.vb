' Handles the buttons and text boxes of the server selection form that deal with the install path,
' licence activation and running a coded SQL command. The install path is held in
' DatabaseUpdater.InstallPath and persisted as an ini value through clsLicense, and a newly
' entered path is kept only when every check passes. A pasted code text is decoded by
' ParseConnectionText, which runs on each non-empty text change and again just before execution.
' It sets the shared fields _cancelClose and _defaultLevel, which SelectSqlServer then reads to
' pick the target connection. SelectSqlServer resets those fields and the controls afterwards, so
' the next code starts again from level 1.
Imports lorreVel

Partial Public Class frmSqlServerAuswahl
    Inherits Form

    ''' <summary>
    ''' Asks for a new install path, writes it into DatabaseUpdater.InstallPath at once so the
    ''' checks can use it, and then runs the checks in a chain. The first failing check sets rc to
    ''' False, and every later check is skipped. Only when all checks pass is the path written to
    ''' the ini file and shown.
    ''' </summary>
    Private Sub ChooseDataDirectory(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseDataDirButton.Click
        Try
            Dim rc As Boolean

            Dim oldPath As String = DatabaseUpdater.InstallPath

            Dim newPath As String = InputBox(ResourceStrings.LookupString(416355), ResourceStrings.LookupString(416710), AmsPathTextBox.Text)
            ' InputBox returns an empty string when cancelled, so the exit below also covers
            ' cancel. The old path is put back there, and after a failed check at the end.
            DatabaseUpdater.InstallPath = newPath

            If DatabaseUpdater.InstallPath = "" Then DatabaseUpdater.InstallPath = oldPath : Exit Sub

            rc = True

            ' The checks run in this order: the prefix, then the folder itself, then a fixed
            ' subfolder inside it, then IsInstallPathValid. Each one only runs while rc is still
            ' True.
            If Not DatabaseUpdater.InstallPath.StartsWith(ResourceStrings.LookupString(23079)) Then
                MsgBox(ResourceStrings.LookupString(416549))
                rc = False
            End If

            If rc Then
                If Not IO.Directory.Exists(DatabaseUpdater.InstallPath) Then
                    MsgBox(ResourceStrings.LookupString(416595))
                    rc = False
                End If
            End If

            If rc Then
                ' The subfolder name is appended directly to the path, so the path must already
                ' end the way the appended text expects.
                If Not IO.Directory.Exists(DatabaseUpdater.InstallPath & ResourceStrings.LookupString(415906)) Then
                    MsgBox(ResourceStrings.LookupString(415877) & DatabaseUpdater.InstallPath & ResourceStrings.LookupString(415880))
                    rc = False
                End If
            End If

            If rc Then

                If DatabaseUpdater.IsInstallPathValid() Then

                    Dim iniPath As String = clsLicense.getIniPath(True)
                    If clsLicense.chkIniCanWrite(iniPath.ToString) = False Then
                        MsgBox(ResourceStrings.LookupString(423947) & iniPath & ResourceStrings.LookupString(24430))
                    Else
                        'wieder eintragen
                        clsLicense.setIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(424587), DatabaseUpdater.InstallPath, ResourceStrings.LookupString(22152))
                        ' Reads the value back from the ini file instead of keeping the typed
                        ' text, so the text box shows what was actually stored.
                        DatabaseUpdater.InstallPath = clsLicense.getIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(424587), ResourceStrings.LookupString(22152))

                        AmsPathTextBox.Text = DatabaseUpdater.InstallPath

                        ' The success message appears only when the stored value reads back
                        ' non-empty.
                        If AmsPathTextBox.Text <> "" Then MsgBox(ResourceStrings.LookupString(415817) & DatabaseUpdater.InstallPath, MsgBoxStyle.Information, ResourceStrings.LookupString(416197))
                    End If

                Else
                    ' A path rejected by IsInstallPathValid is not kept: rc False puts the old
                    ' path back below.
                    rc = False
                End If
            End If
            ' Covers every failed check, including an ini file that cannot be written only if rc
            ' was set there; a failed write check leaves rc True and the new path in place.
            If Not rc Then DatabaseUpdater.InstallPath = oldPath

        Catch ex As Exception
            ' The catch does not restore oldPath; it replaces the text box contents with a fixed
            ' resource text.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            AmsPathTextBox.Text = ResourceStrings.LookupString(416035)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the stored install path by writing an empty ini value, then reloads InstallPath from
    ''' the ini. The text box is filled with whatever the ini now returns, which is empty when the
    ''' write took effect.
    ''' </summary>
    Private Sub ResetStoredPath(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetPathButton.Click


        Dim saved As Boolean = clsLicense.setIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(424587), "", ResourceStrings.LookupString(22152))

        DatabaseUpdater.InstallPath = clsLicense.getIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(424587), ResourceStrings.LookupString(22152))
        If DatabaseUpdater.InstallPath = "" Then
            AmsPathTextBox.Text = ""
            Exit Sub
        End If
        AmsPathTextBox.Text = DatabaseUpdater.InstallPath

    End Sub

    ''' <summary>
    ''' When the appCheckServer setting is on and this machine is the server, it asks for an 8-digit
    ''' serial and compares it with the first 8 characters of the decoded licence key. A match sets
    ''' one XML setting. When appCheckServer is off, an OK/Cancel prompt sets a different XML
    ''' setting instead. LoadServerSettings runs afterwards unless an Exit Sub was taken.
    ''' </summary>
    Private Sub ActivateLicense(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateLicenseButton.Click
        Try
            Dim rc As Boolean

            rc = My.Settings.appCheckServer

            If rc Then
                rc = lorreVel.SQLWerte.locMacIsWwServer

                If rc Then
                    Dim serial As String = InputBox(ResourceStrings.LookupString(416021), ResourceStrings.LookupString(416122))
                    Dim errorText As String = ""
                    Dim licKey As String = clsLicense.getLicKey

                    Dim accepted As Boolean = False

                    ' InputBox gives an empty string on cancel, so cancelling ends here without
                    ' touching the settings.
                    If serial.Length = 0 Then Exit Sub

                    licKey = clsLicense.DeCode(licKey)

                    ' Or is not short-circuit, so both tests are evaluated. Any non-numeric text,
                    ' or a numeric text whose length is not 8, gives the same format error.
                    If Not IsNumeric(serial) Or Not Len(serial) = 8 Then errorText = ResourceStrings.LookupString(416092)

                    If errorText = "" Then
                        ' If the decoded key has fewer than 8 characters, Substring throws and the
                        ' catch below reports it.
                        If Not licKey.Substring(0, 8) = serial Then errorText = ResourceStrings.LookupString(417466)
                    End If

                    If errorText = "" Then
                        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(27486), ResourceStrings.LookupString(135467), True)
                        MsgBox(ResourceStrings.LookupString(417423))
                    Else
                        MsgBox(errorText, , ResourceStrings.LookupString(15202))
                        Exit Sub
                    End If

                End If

            Else

                Select Case MsgBox(ResourceStrings.LookupString(417507), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(417477))
                    Case MsgBoxResult.Ok
                        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(27486), ResourceStrings.LookupString(9852), True)
                        MsgBox(ResourceStrings.LookupString(417316))
                End Select

            End If

            ' Also reached when appCheckServer is on but the machine is not the server; in that
            ' case nothing was changed before the reload.
            LoadServerSettings()


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub ShowSupportMail(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportMailButton.Click
        MsgBox(ResourceStrings.LookupString(417304) & My.Settings.globSupportMailAdresse & ResourceStrings.LookupString(417778), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
    End Sub

    Private Sub ShowHelpPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHelpButton.Click
        MultiServerGroupBox.Visible = True
    End Sub

    Private Sub StartConnectionCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckConnectionButton.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Finally still runs on this Exit Sub, so the wait cursor is reset even when
            ' validation fails.
            If Not ValidateInput() Then Exit Sub

            TestConnection(True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ReservedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReservedButton.Click
    End Sub

    ''' <summary>
    ''' Decodes the pasted code again, lets the user confirm in a selection dialog, and runs the
    ''' decoded SQL on the connection chosen by _defaultLevel. Whatever happens, the Finally block
    ''' resets the fields and controls that ParseConnectionText changed, and it disposes the dialog.
    ''' </summary>
    Private Sub SelectSqlServer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoSqlCodeButton.Click
        Dim erg As Boolean
        Dim selectForm As frmAuswahl = New frmAuswahl

        Dim sqlCode As String = ""
        Dim proceed As Boolean = True

        Dim fdbData As DBDaten = New DBDaten(AppGlobals.FDB)
        Dim secondaryData As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)


        Try

            sqlCode = ParseConnectionText(SqlCodeTextBox.Text)

            ' ParseConnectionText returns this resource text as its failure sentinel, and it has
            ' already shown the reason.
            If sqlCode = ResourceStrings.LookupString(135467) Then proceed = False

            If proceed Then

                SqlCode2TextBox.Text = sqlCode

                selectForm.strHelp = Name

                selectForm.Text = ResourceStrings.LookupString(230687)
                selectForm.lblAuswahl.Text = ResourceStrings.LookupString(230773)
                selectForm.btn1.Visible = False
                selectForm.btn2.Visible = True
                selectForm.btn3.Visible = True
                selectForm.btn2.Text = ResourceStrings.LookupString(232073)
                selectForm.btn3.Text = ResourceStrings.LookupString(546)
                selectForm.strTool2 = ResourceStrings.LookupString(232185)
                selectForm.strTool3 = ResourceStrings.LookupString(231960)
                selectForm.btn2.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                selectForm.btn3.Image = My.Resources.vtt.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                selectForm.ShowDialog()

                ' Any choice other than 1 or 2, such as closing the dialog, matches no case and
                ' goes straight to the Finally block.
                Select Case selectForm.iAuswahl

                    Case 1
                        ' The level comes from the last licence token that ParseConnectionText
                        ' found: 1 uses AppGlobals.FDB, 2 uses the secondary connection, and 3
                        ' uses CurrentData only once DatabaseUpdater.AlreadyResolved is set.
                        Select Case _defaultLevel

                            Case 1
                                erg = fdbData.pfcSqlCmd(sqlCode, False)
                            Case 2
                                erg = secondaryData.pfcSqlCmd(sqlCode, False)
                            Case 3
                                If DatabaseUpdater.AlreadyResolved Then
                                    erg = AppGlobals.CurrentData.pfcSqlCmd(sqlCode, False)
                                Else
                                    MsgBox(ResourceStrings.LookupString(232053))
                                    erg = False
                                End If

                        End Select

                        ' The button is disabled after both success and failure, so the same code
                        ' cannot be run twice without being pasted again.
                        If erg Then
                            MsgBox(ResourceStrings.LookupString(232375))
                            DoSqlCodeButton.Enabled = False
                        Else
                            MsgBox(ResourceStrings.LookupString(232338), vbInformation, ResourceStrings.LookupString(232417))
                            DoSqlCodeButton.Enabled = False
                        End If
                    Case 2
                        MsgBox(ResourceStrings.LookupString(462))

                        Exit Sub
                End Select
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' Clearing SqlCodeTextBox raises TextChanged, but UpdateServerText ignores empty text.
            ' Hiding SilentRadioButton raises VisibleChanged, and ToggleInstanceBox then shows
            ' SqlCode2TextBox again.
            Label15.Text = _savedCaption
            SqlCode2TextBox.Text = ""
            SqlCodeTextBox.Text = ""
            SqlCodeTextBox.Focus()
            _cancelClose = False
            SilentRadioButton.Visible = False
            DbScopeRadioButton.Visible = False
            DbScopeRadioButton.Visible = False
            _defaultLevel = 1
            selectForm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Decrypts the code text, strips the required prefix, the optional marker and any licence
    ''' tokens, then checks the remaining length. It returns either the remaining SQL text or the
    ''' failure sentinel. As side effects it sets _cancelClose, _defaultLevel, the radio buttons and
    ''' the enabled state of DoSqlCodeButton.
    ''' </summary>
    Private Function ParseConnectionText(ByVal codeText As String) As String

        ' Starts as the success sentinel. Each failed check replaces it with the failure sentinel,
        ' and the test near the end compares against this start value. If an exception is caught,
        ' result is returned as it stood at that moment.
        Dim result As String = ResourceStrings.LookupString(9852)

        Dim prefix As String = ResourceStrings.LookupString(232414)
        Dim marker As String = ResourceStrings.LookupString(232244)
        Dim unused As String = ""
        Dim reason As String = ""
        Dim minLength As Integer = 25

        ' Index 0 is left unused so that the loop index 1 to 3 maps directly onto _defaultLevel.
        Dim cLizenzen(3) As String
        cLizenzen(1) = ResourceStrings.LookupString(232231)
        cLizenzen(2) = ResourceStrings.LookupString(232226)
        cLizenzen(3) = ResourceStrings.LookupString(232234)

        ' Resets the state from any earlier parse, so a marker or level from a previous text does
        ' not carry over.
        Label15.Text = _savedCaption
        SqlCode2TextBox.Text = ""
        SilentRadioButton.Visible = False
        _cancelClose = False
        _defaultLevel = 1
        DbScopeRadioButton.Visible = False

        Try

            codeText = clsVerschl.TextEntschluesseln(codeText)

            If Not codeText.StartsWith(prefix) Then

                reason = ResourceStrings.LookupString(232208)
                result = ResourceStrings.LookupString(135467)

            Else

                ' Replace removes every occurrence of the prefix, not just the leading one.
                codeText = codeText.Replace(prefix, "")

            End If

            If codeText.Contains(marker) Then

                codeText = codeText.Replace(marker, "")
                _cancelClose = True
                ' Showing this button raises VisibleChanged, and ToggleInstanceBox then hides
                ' SqlCode2TextBox and swaps the label text.
                SilentRadioButton.Visible = True

            End If

            ' Each token found is removed. Because the loop runs upward, the highest-numbered
            ' token present decides the level; with tokens 1 and 3 both present, _defaultLevel
            ' ends as 3.
            For i2 As Integer = 1 To 3
                If codeText.Contains(cLizenzen(i2)) Then
                    codeText = codeText.Replace(cLizenzen(i2), "")
                    _defaultLevel = i2
                End If
            Next

            DbScopeRadioButton.Visible = True
            Select Case _defaultLevel
                Case 1
                    DbScopeRadioButton.Text = ResourceStrings.LookupString(229837)
                Case 2
                    DbScopeRadioButton.Text = ResourceStrings.LookupString(232296)
                Case 3
                    DbScopeRadioButton.Text = ResourceStrings.LookupString(232281)
            End Select

            codeText = codeText.Trim

            ' Checked after trimming, so 24 remaining characters fail and 25 pass. When both this
            ' check and the prefix check fail, this reason replaces the prefix reason.
            If codeText.Length < minLength Then
                reason = ResourceStrings.LookupString(232265)
                result = ResourceStrings.LookupString(135467)
            End If

            If result = ResourceStrings.LookupString(9852) Then
                result = codeText
                DoSqlCodeButton.Enabled = True
            Else
                MsgBox(reason & ResourceStrings.LookupString(231554))
                DoSqlCodeButton.Enabled = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Runs on every change of the pasted text, so a failing code shows its message box on each
    ''' edit. Empty text is skipped, which lets other code clear the box without triggering a parse.
    ''' </summary>
    Private Sub UpdateServerText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SqlCodeTextBox.TextChanged
        Dim result As String
        If SqlCodeTextBox.Text <> "" Then
            result = ParseConnectionText(SqlCodeTextBox.Text)

            If result <> ResourceStrings.LookupString(135467) Then
                SqlCode2TextBox.Text = result
            Else
                SqlCode2TextBox.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the decoded-text box while the marker option is shown, and restores it together with
    ''' the saved caption when the option is hidden.
    ''' </summary>
    Private Sub ToggleInstanceBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SilentRadioButton.VisibleChanged
        If SilentRadioButton.Visible Then
            SqlCode2TextBox.Visible = False
            Label15.Text = ResourceStrings.LookupString(231657)
        Else
            SqlCode2TextBox.Visible = True
            Label15.Text = _savedCaption
        End If
    End Sub

    ''' <summary>
    ''' Makes sure AppGlobals.DataConnection is connected, reads a database path from the first row
    ''' of a query on the given connection, and derives a folder from that path. It then deletes the
    ''' files directly inside that folder.
    ''' </summary>
    Private Sub PurgeBackupFiles(ByVal connection As DatenbankVerbindung)
        Dim connected As Boolean = False

        Try
            ' Returns silently if the connection attempt fails. The outer catch is empty, so an
            ' empty result table, where Rows(0) throws, also ends quietly without deleting
            ' anything.
            If Not AppGlobals.DataConnection.IstVerbunden Then
                If Not AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True) Then Exit Sub
            End If

            Dim db As DBDaten = New DBDaten(connection)

            db.HoleDaten(ResourceStrings.LookupString(419621), True, False)

            Dim dbPath As String = db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(419610)).ToString

            Dim parts(), folder As String
            parts = Split(dbPath, ResourceStrings.LookupString(22235))

            folder = parts(0)
            ' Rebuilds the path without its last two parts. With five parts p0 to p4 the loop runs
            ' for 1 and 2, giving p0, p1 and p2 joined by the separator. With fewer than three
            ' parts the loop does not run and only p0 is kept, and a fixed suffix is appended in
            ' every case.
            For i2 As Integer = 1 To parts.Length - 3
                folder = folder & ResourceStrings.LookupString(22235) & parts(i2)
            Next
            folder = folder & ResourceStrings.LookupString(417762)

            Try
                Dim di As New IO.DirectoryInfo(folder)
                Dim fileCount As Integer = di.GetFiles().Length
                Dim aryFi As IO.FileInfo() = di.GetFiles()
                Dim fi As IO.FileInfo

                ' GetFiles lists only the top level, so subfolders are left alone. A file that
                ' cannot be deleted shows a message and the loop goes on with the next file.
                For Each fi In aryFi
                    Try

                        IO.File.Delete(fi.FullName)

                    Catch ex As Exception
                        MsgBox(ResourceStrings.LookupString(417770) & folder & ResourceStrings.LookupString(295962), vbInformation, ResourceStrings.LookupString(416821))
                    End Try
                Next

            Catch ex As Exception
                MsgBox(ResourceStrings.LookupString(416815))
            End Try


        Catch ex As Exception

        Finally

            If connected Then AppGlobals.DataConnection.Trennen()

        End Try

    End Sub

End Class
