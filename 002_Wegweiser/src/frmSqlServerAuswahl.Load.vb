' Prepares the server-selection form when it loads and copies a stored license value on request.
' Loading runs in two guarded phases. The first builds grid columns and colours the option tabs.
' It closes the form when the admin check or INI path check fails, fills the license counts, and
' uses chkKonfState's result and the FDB connection to decide which tabs stay and whether
' CheckDatabaseLicense sets DatabaseUpdater.AmsVersion. The second phase may open
' frmSqlAppRegistrierung before LoadServerSettings runs. The copy handler reads the same table
' value that LoadServerNumber shows.
Imports lorreVel

Partial Public Class frmSqlServerAuswahl
    Inherits System.Windows.Forms.Form

    Friend WithEvents SetAmsPathButton As Button
    Friend WithEvents AmsPathTextBox As TextBox
    Friend WithEvents ResetAmsPathButton As Button
    Friend WithEvents CameraPictureBox As PictureBox
    Friend WithEvents MultiServerGroupBox As GroupBox
    Friend WithEvents ServerStatusButton As Button
    Friend WithEvents ServerCountCaptionLabel As Label
    Friend WithEvents ScriptFunctionButton As Button
    Friend WithEvents ScriptCaptionLabel As Label
    Friend WithEvents LicenseCountLabel As Label
    Friend WithEvents ShowLogOutButton As Button
    Friend WithEvents ServerNameLabel As Label
    Friend WithEvents SilentRadioButton As RadioButton
    Friend WithEvents DbScopeRadioButton As RadioButton
    Friend WithEvents SqlCode2TextBox As TextBox
    Friend WithEvents DoSqlCodeButton As Button
    Friend WithEvents SqlCodeTextBox As TextBox
    Friend WithEvents ConfigStatusLabel As Label
    Friend WithEvents ChangeMaxLicensesButton As Button

    ''' <summary>
    ''' Both Try blocks report errors through jvErr, so a failure in the first phase still lets the
    ''' registration check run. An Exit Sub inside the first block leaves the whole method, so the
    ''' second phase is then skipped.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Each column gets the same looked-up string as both its name and its header text.
            ResultsGrid.Columns.Add(ResourceStrings.LookupString(43099), ResourceStrings.LookupString(43099))
            ResultsGrid.Columns.Add(ResourceStrings.LookupString(423376), ResourceStrings.LookupString(423376))
            ResultsGrid.Columns.Add(ResourceStrings.LookupString(423385), ResourceStrings.LookupString(423385))
            ResultsGrid.Columns.Add(ResourceStrings.LookupString(423363), ResourceStrings.LookupString(423363))
            ResultsGrid.Columns.Add(ResourceStrings.LookupString(423375), ResourceStrings.LookupString(423375))
            DatabaseUpdater.ControlHighlighter.InitializeGrid(DatabaseGrid)
            Dim page As TabPage
            For Each page In OptionsTabs.TabPages
                page.BackColor = modShared.tcol
            Next

            'Berechtigung prüfen
            If clsLicense.checkUserIsAdmin(False) = False Then Me.Close() : Exit Sub
            'Prüfen ob eine Program Data Config vorhanden ist
            If clsLicense.getIniPath(True) = "" Then MsgBox(ResourceStrings.LookupString(423368)) : Me.Close() : Exit Sub

            ' Both helpers catch their own exceptions, so a failure in one does not stop the other
            ' or the tab decisions below.
            ShowLicenseCount()
            LoadServerNumber()

            'SQL - Dienst prüfen:
            If ShowConfigState() < 3 Then
                ' A state below 3 removes both tabs. At 3 or higher, DetailsTabPage is removed
                ' only when FDB exists but is not connected. A Nothing FDB leaves both tabs in
                ' place and skips CheckDatabaseLicense.
                DatabaseUpdater.RemoveTab(DetailsTabPage) : DatabaseUpdater.RemoveTab(TabPage4)
            Else
                If Not AppGlobals.FDB Is Nothing Then
                    If AppGlobals.FDB.IstVerbunden Then
                        CheckDatabaseLicense()
                    Else
                        DatabaseUpdater.RemoveTab(DetailsTabPage)
                    End If
                End If
            End If
        Catch ex As Exception
            ' After the error is reported, execution continues into the license phase below.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Try
            ' A key of any other length, including an empty one, leads to the registration dialog.
            ' A 16-character key leads there only when getLicKeyCuReg returns an empty string.
            ' Either way the dialog needs SkipAdminCheck or a passing admin check; otherwise
            ' nothing is shown and the settings still load.
            If Len(clsLicense.getLicKey()) <> 16 Then
                If DatabaseUpdater.SkipAdminCheck = True Or clsLicense.checkUserIsAdmin(True) = True Then
                    Dim frm = New frmSqlAppRegistrierung
                    frm.bLzBlank = True
                    frm.bKdEditable = False
                    frm.bWriteReg = True
                    ' Only a No result closes the form and skips LoadServerSettings; any other
                    ' result continues.
                    If frm.ShowDialog() = DialogResult.No Then Me.Close() : Exit Sub
                End If
            Else
                'check if license exists
                If clsLicense.getLicKeyCuReg() = "" Then
                    If DatabaseUpdater.SkipAdminCheck = True Or clsLicense.checkUserIsAdmin(True) = True Then
                        Dim frm = New frmSqlAppRegistrierung
                        frm.bLzBlank = True
                        frm.bKdEditable = False
                        frm.bWriteReg = True
                        If frm.ShowDialog() = DialogResult.No Then Me.Close() : Exit Sub
                    End If
                End If
            End If
            LoadServerSettings()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Returns chkKonfState's value unchanged, using the function name as the result variable.
    ''' Because showAlways is set to False here, the status label appears only while a debugger is
    ''' attached.
    ''' </summary>
    Private Function ShowConfigState() As Integer
        Dim showAlways As Boolean = False
        ShowConfigState = chkKonfState()
        If Debugger.IsAttached = True Or showAlways = True Then
            ConfigStatusLabel.Visible = True
            ConfigStatusLabel.Text = ResourceStrings.LookupString(423283) & ShowConfigState & ResourceStrings.LookupString(423267)
            ToolTipHelp.SetToolTip(ConfigStatusLabel, ResourceStrings.LookupString(423260))
        Else
            ConfigStatusLabel.Visible = False
        End If
        Return ShowConfigState
    End Function

    ''' <summary>
    ''' The row count of the lookup query picks the layout. Any rows set AmsVersion to 2015, hide
    ''' SecurityGroup and may fill the path box from the INI file. No rows set 2022, hide
    ''' DetailsGroup and move SecurityGroup into its position.
    ''' </summary>
    Private Sub CheckDatabaseLicense()
        Try
            If Not AppGlobals.FDB Is Nothing Then
                If AppGlobals.FDB.IstVerbunden Then
                    Dim dataDB As DBDaten
                    dataDB = New DBDaten(AppGlobals.FDB)
                    Dim rowCount As Integer
                    dataDB.HoleDaten(ResourceStrings.LookupString(67806), True, False)
                    rowCount = dataDB.Tabelle.Rows.Count
                    ' Sets a default so AmsVersion is 2022 unless the query returns rows.
                    DatabaseUpdater.AmsVersion = 2022
                    If rowCount > 0 Then
                        DatabaseUpdater.AmsVersion = 2015
                        SecurityGroup.Visible = False

                        ' The text box is assigned only for a non-empty INI value, so an empty
                        ' value keeps whatever text the box already has.
                        If clsLicense.getIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(424587), ResourceStrings.LookupString(22152)) <> "" Then
                            AmsPathTextBox.Text = clsLicense.getIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(424587), ResourceStrings.LookupString(22152))
                            ToolTipHelp.SetToolTip(AmsPathTextBox, AmsPathTextBox.Text)
                        End If
                    Else
                        DatabaseUpdater.AmsVersion = 2022
                        DetailsGroup.Visible = False
                        SecurityGroup.Location = DetailsGroup.Location
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The count is shown in HostLabel and then parsed back from that text to size the license
    ''' grid.
    ''' </summary>
    Private Sub ShowLicenseCount()
        Try
            HostLabel.Text = clsLicense.getNoOfLics.ToString
            FillLicenseGrid(CInt(HostLabel.Text))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reads the first row's value and falls back to the INI entry when the column is DBNull or
    ''' empty. A non-empty INI value is written back to the database before display. With no rows
    ''' the label keeps its text; with no connection nothing happens.
    ''' </summary>
    Private Sub LoadServerNumber()
        Try
            If AppGlobals.DataConnection.IstVerbunden = True Then
                Dim datadb As DBDaten
                datadb = New DBDaten(AppGlobals.DataConnection)
                Dim licenseValue As String = ""
                datadb.HoleDaten(ResourceStrings.LookupString(19425), True, False)

                If datadb.Tabelle.Rows.Count > 0 Then
                    If Not datadb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(19416)) Is System.DBNull.Value Then licenseValue = datadb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(19416)).ToString
                    If licenseValue = "" Then
                        licenseValue = clsLicense.getIniVal(ResourceStrings.LookupString(19392), ResourceStrings.LookupString(19416), ResourceStrings.LookupString(22152))
                        If licenseValue <> "" Then
                            ' Single quotes are doubled so the value can sit inside a SQL string
                            ' literal, for example a'b becomes a''b.
                            datadb.pfcSqlCmd(ResourceStrings.LookupString(19252) & licenseValue.Replace("'", "''") & ResourceStrings.LookupString(22239), False)
                        End If
                    End If
                    If licenseValue <> "" Then
                        ' Only the local copy is decrypted; the stored value stays as it was. If
                        ' the decrypted text splits into A and 05, the label shows 5, because CInt
                        ' drops the leading zero.
                        licenseValue = clsVerschl.TextEntschluesseln(licenseValue)
                        Dim parts() As String = Split(licenseValue, ResourceStrings.LookupString(19217))
                        LicenseCountLabel.Text = CInt(parts(1)).ToString
                    Else
                        LicenseCountLabel.Text = ResourceStrings.LookupString(29313)
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Unlike LoadServerNumber, this handler has no INI fallback. The clipboard text joins a
    ''' prefix, getCstKey's value, a separator and the stored value as read, without decrypting it.
    ''' When the query returns no rows, no message appears.
    ''' </summary>
    Private Sub CopyLicenseKey(sender As Object, e As EventArgs) Handles ChangeMaxLicensesButton.Click
        Try
            If AppGlobals.DataConnection.IstVerbunden = True Then
                Dim datadb As DBDaten
                datadb = New DBDaten(AppGlobals.DataConnection)
                Dim licenseValue As String = ""
                datadb.HoleDaten(ResourceStrings.LookupString(19425), True, False)

                If datadb.Tabelle.Rows.Count > 0 Then
                    If Not datadb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(19416)) Is System.DBNull.Value Then licenseValue = datadb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(19416)).ToString
                    If licenseValue <> "" Then
                        Dim keyPrefix As String = ResourceStrings.LookupString(287689) & clsLicense.getCstKey()
                        My.Computer.Clipboard.SetText(keyPrefix & ResourceStrings.LookupString(424699) & licenseValue)
                        MsgBox(ResourceStrings.LookupString(424486))
                    Else
                        MsgBox(ResourceStrings.LookupString(424904))
                    End If
                End If
            Else
                ' Shown only when the data connection reports it is not connected; the clipboard
                ' is left untouched.
                MsgBox(ResourceStrings.LookupString(424828), MsgBoxStyle.Information,
                       ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
