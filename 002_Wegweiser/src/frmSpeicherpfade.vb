' Lets the user view and change three folder paths held on DatabaseUpdater: the data path, the
' document path and the import/export path. On load, ZuweisSetupWerte copies each path into its
' text box, keeps a normalised snapshot of it, and checks one radio button per group. It picks the
' radio from the path's Fixed flag and from whether the path matches a subfolder of the start-up
' folder or of My Documents. Radio buttons and folder browsers rewrite the boxes, and TextChanged
' marks each path dirty. On close, SpeicherErfolgreich checks each dirty path with PathPrf and
' writes it to DatabaseUpdater and My.Settings.
Imports lorreVel
Imports lorreVel.modShared
Imports lorreVel.SQLWerte
Imports lorreVel.ModulConstants
Imports lorreVel.clsJvErr

Imports Basisklassen

Public Class frmSpeicherpfade

    ''' <summary>
    ''' Background spacing scaled by UI scale and stored as Int16, so a scale of 1.5 gives 60;
    ''' passed to sbBckCol on every paint.
    ''' </summary>
    Dim mcVBorientierteSpgDist As Int16 = 40 * DatabaseUpdater.UiScale ' Standardwert 40
    ''' <summary>
    ''' Evaluated once when the instance is created, so a width of 900 gives 300 and later resizes
    ''' do not change it.
    ''' </summary>
    Dim miProzentVonAktFormTtlWd As Int16 = Me.Width / 3

    ''' <summary>
    ''' Per-path dirty flags, set by the TextChanged handlers and read by SpeicherErfolgreich to
    ''' decide which paths to check and save.
    ''' </summary>
    Dim TextBoxTextChanged As Boolean = False
    Dim DocTextChanged As Boolean = False
    Dim ImpExTextChanged As Boolean = False
    ''' <summary>
    ''' Full paths captured during load; the Default and LastUsed radio handlers restore these
    ''' snapshots into the boxes.
    ''' </summary>
    Dim TextBoxText As String = ""
    Dim DocTextBoxText As String = ""
    Dim ImpExTextBoxText As String = ""


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, mcVBorientierteSpgDist, miProzentVonAktFormTtlWd, 0, 0)
    End Sub

    Private Sub frmSpeicherpfade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Dim DetectAccessShortCut As Boolean = False

            ' ToUpper makes the comparison case-insensitive, so "Access" or "access" also locks
            ' the database path group.
            If AppGlobals.FDB IsNot Nothing Then
                If String.Equals(AppGlobals.FDB.DBType.ToUpper(), "ACCESS") Then
                    DetectAccessShortCut = True
                End If
            End If

            If DetectAccessShortCut Then
                Me.DbPathGroup.Enabled = False
            End If

            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' If pfcCenterFrm reports failure, the form falls back to centring on its parent.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Me.CenterToParent()
            End If


            Me.Icon = My.Resources.favicon_my_wegweiser

            ' Thumbnail is half the scaled offsets, e.g. 200 by 100 gives 100 by 50;
            ' GetThumbnailImage requires the abort callback argument.
            ImagePanel.BackgroundImage = My.Resources.Logo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            CameraIcon.Visible = DatabaseUpdater.show4WegweiserFilm
            Me.HelpTips.SetToolTip(CameraIcon, "Beispielvideo zur Formularfunktion abspielen")

            ' SchliessenClick saves before closing, while AlteWerteSetzen closes without saving.
            AddHandler Me.ButtonBar.SchliessenClick, AddressOf ButtonBar_SchliessenClick
            AddHandler Me.ButtonBar.AlteWerteSetzen, AddressOf ButtonBar_Set

            Me.AcceptButton = ButtonBar.btnOK
            Me.CancelButton = ButtonBar.btnClose

            ' Order matters: filling the boxes fires TextChanged, ZweisFilePathDBInstLocation may
            ' overwrite DbPathBox again, and only then is HasChanged cleared, so opening the form
            ' never counts as an edit.
            ZuweisSetupWerte()

            Call ZweisFilePathDBInstLocation()

            ButtonBar.HasChanged = False

            Me.TitleLabel.ForeColor = AppGlobals.ButtonColor

            Me.TitleLabel.Font = gFntTtl2

        Catch ex As Exception
            ' Any failure during setup lands here, and the remaining setup steps are skipped.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' When the path is already resolved, the group shows the SQL server install name instead of a
    ''' folder and is locked, so it cannot be edited.
    ''' </summary>
    Private Sub ZweisFilePathDBInstLocation()
        ' 2Base Installationsverzeichnis übernehmen

        If DatabaseUpdater.AlreadyResolved = True Then
            Me.DbPathGroup.Text = "2Base Installationsverzeichnis auf dem SQL-Server"
            Me.DbPathBox.Text = exCfgSqlInstServername
            ' Writing the box fired TextChanged; the flag is cleared so SpeicherErfolgreich does
            ' not check the server name as a folder.
            TextBoxTextChanged = False
            Me.DbPathGroup.Enabled = False

        ElseIf DatabaseUpdater.DatabaseConnectionsCreated = True And DatabaseUpdater.AlreadyResolved = False Then

            Me.DbPathGroup.Text = "2Base Dateispeicherpfad"

        End If

    End Sub

    Private Sub ZuweisSetupWerte()

        ' Without database connections, DbPathBox keeps whatever text it already had.
        If DatabaseUpdater.DatabaseConnectionsCreated Then
            Me.DbPathBox.Text = DatabaseUpdater.DataFolderPath
        End If
        Me.DocPathBox.Text = DatabaseUpdater.ReportFolderPath
        Me.ImpExPathBox.Text = DatabaseUpdater.BackupFolderPath

        ' DirectoryInfo throws on an empty or malformed path, which ends setup through the Load
        ' handler's catch.
        Dim ofd As New System.IO.DirectoryInfo(DatabaseUpdater.DataFolderPath)
        Dim odd As New System.IO.DirectoryInfo(DatabaseUpdater.ReportFolderPath)
        Dim oid As New System.IO.DirectoryInfo(DatabaseUpdater.BackupFolderPath)

        ' FullName normalises the path, e.g. "C:\A\..\DB" becomes "C:\DB", and that form is what
        ' the radio handlers restore.
        TextBoxText = ofd.FullName

        ' Checking radios here fires their CheckedChanged handlers, which rewrite the box and the
        ' Fixed flag; the flag resets at the end undo the dirty marks they cause.
        If DatabaseUpdater.FixedDataPath = False Then
            Me.DbLastUsedRadio.Checked = True
            Me.DbSelectButton.Enabled = False

        Else

            ' A missing folder only triggers a warning; loading continues with that path.
            If ofd.Exists = False Then
                MsgBox("Der Pfad:" & vbNewLine & DatabaseUpdater.DataFolderPath & vbNewLine & "existiert nicht.")
            End If

            Me.DbSelectButton.Enabled = False

            ' Exact string match, including the trailing backslash, so "...\DBDokumente" without
            ' it falls to Case Else, selects the Default radio and enables folder browsing.
            Select Case Me.DbPathBox.Text
                Case Application.StartupPath + "\DBDokumente\"
                    Me.DbAppPathRadio.Checked = True
                    Me.DbSelectButton.Enabled = False
                Case Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\DBDokumente\"
                    Me.DbUserPathRadio.Checked = True
                    Me.DbSelectButton.Enabled = False
                Case Else
                    Me.DbDefaultRadio.Checked = True
                    Me.DbSelectButton.Enabled = True
            End Select

        End If

        DocTextBoxText = odd.FullName

        ' Same selection logic as the data path, using the Doku subfolder.
        If DatabaseUpdater.FixedDocPath = False Then

            Me.DocLastUsedRadio.Checked = True
            Me.DocSelectButton.Enabled = False

        Else

            If odd.Exists = False Then
                MsgBox("Der Pfad:" & vbNewLine & DatabaseUpdater.ReportFolderPath & vbNewLine & "existiert nicht.")
            End If

            Me.DocSelectButton.Enabled = False

            Select Case Me.DocPathBox.Text
                Case Application.StartupPath + "\Doku\"
                    Me.DocAppPathRadio.Checked = True
                    Me.DocSelectButton.Enabled = False
                Case Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Doku\"
                    Me.DocUserPathRadio.Checked = True
                    Me.DocSelectButton.Enabled = False
                Case Else
                    Me.DocDefaultRadio.Checked = True
                    Me.DocSelectButton.Enabled = True
            End Select

        End If

        ImpExTextBoxText = oid.FullName

        ' Same selection logic again, using the ImpEx subfolder.
        If DatabaseUpdater.FixedImpExPath = False Then

            Me.ImpExLastUsedRadio.Checked = True
            Me.ImpExSelectButton.Enabled = False

        Else

            If oid.Exists = False Then
                MsgBox("Der Pfad:" & vbNewLine & DatabaseUpdater.BackupFolderPath & vbNewLine & "existiert nicht.")
            End If

            Me.ImpExSelectButton.Enabled = False

            Select Case Me.ImpExPathBox.Text
                Case Application.StartupPath + "\ImpEx\"
                    Me.ImpExAppPathRadio.Checked = True
                    Me.ImpExSelectButton.Enabled = False
                Case Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\ImpEx\"
                    Me.ImpExUserPathRadio.Checked = True
                    Me.ImpExSelectButton.Enabled = False
                Case Else
                    Me.ImpExDefaultRadio.Checked = True
                    Me.ImpExSelectButton.Enabled = True
            End Select

        End If

        ' Clears all flags set by the box writes and radio events above, so only later user edits
        ' count.
        ButtonBar.HasChanged = False
        TextBoxTextChanged = False
        DocTextChanged = False
        ImpExTextChanged = False

    End Sub

    ' Schaltflächen-Funktionen

    Private Sub ButtonBar_SchliessenClick()

        ' Nothing is saved unless something was marked changed; a failed save keeps the form open.
        If Me.ButtonBar.HasChanged Then
            If SpeicherErfolgreich() = False Then
                Exit Sub
            End If
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Checks the dirty paths in the order data, document, import/export and saves each valid one
    ''' at once. The first invalid path focuses its box and leaves via Exit Function, returning the
    ''' default False, so paths saved earlier in the same call stay saved.
    ''' </summary>
    Private Function SpeicherErfolgreich() As Boolean

        If TextBoxTextChanged = True Then
            If PathPrf(Me.DbPathBox.Text, 1) = True Then
                DatabaseUpdater.DataFolderPath = Me.DbPathBox.Text
                My.Settings.globUserDataPath = DatabaseUpdater.DataFolderPath
                ' The Fixed flag set by the LastUsed radio handler is persisted alongside the
                ' path.
                My.Settings.gUsrPthFxDb = DatabaseUpdater.FixedDataPath
                My.Settings.Save()
            Else
                Me.DbPathBox.Focus()
                Exit Function
            End If
        End If

        If DocTextChanged = True Then
            If PathPrf(Me.DocPathBox.Text, 2) = True Then
                DatabaseUpdater.ReportFolderPath = Me.DocPathBox.Text
                My.Settings.globUserDocPath = DatabaseUpdater.ReportFolderPath
                My.Settings.gUsrPthFxDc = DatabaseUpdater.FixedDocPath
                My.Settings.Save()
            Else
                Me.DocPathBox.Focus()
                Exit Function
            End If
        End If

        If ImpExTextChanged = True Then
            If PathPrf(Me.ImpExPathBox.Text, 3) = True Then
                DatabaseUpdater.BackupFolderPath = Me.ImpExPathBox.Text
                My.Settings.globUserImpExPath = DatabaseUpdater.BackupFolderPath
                My.Settings.gUsrPthFxIe = DatabaseUpdater.FixedImpExPath
                My.Settings.Save()
            Else
                Me.ImpExPathBox.Focus()
                Exit Function
            End If
        End If


        Return True

    End Function

    ''' <summary>
    ''' Pnr picks the box to reset or focus (1 data, 2 document, 3 import/export). Returns True for
    ''' an existing or newly created folder. Returns False for an empty path, a declined creation, a
    ''' failed creation or any exception.
    ''' </summary>
    Private Function PathPrf(ByVal Pfad As String, ByVal Pnr As Integer) As Boolean

        Dim kRet As Boolean = True

        If Pfad = "" Then
            MsgBox("Es wurde kein Pfad angegeben!", , ResourceStrings.LookupString(29299))
            Return False

        Else

            Try

                ' Invalid path characters make this throw, which the outer catch reports as False.
                Dim d As New System.IO.DirectoryInfo(Pfad)

                If d.Exists = False Then

                    If MsgBox("Der eingegebene Pfad existiert nicht." & vbNewLine & _
                              "Soll dieser Pfad erstellt werden?", MsgBoxStyle.YesNo, _
                              "Fehler bei der Pfadangabe") = MsgBoxResult.Yes Then

                        Try
                            ' Creates any missing parent folders as well.
                            d.Create()

                        Catch ex As Exception

                            MsgBox("Der Pfad: " & d.FullName & " konnte nicht erstellt werden.", , "Fehler bei der Pfadangabe")
                            kRet = False

                            ' Restoring the stored path fires TextChanged, so the path stays
                            ' marked dirty.
                            Select Case Pnr
                                Case 1
                                    Me.DbPathBox.Text = DatabaseUpdater.DataFolderPath
                                    Me.DbPathBox.Select()
                                Case 2
                                    Me.DocPathBox.Text = DatabaseUpdater.ReportFolderPath
                                    Me.DocPathBox.Select()
                                Case 3
                                    Me.ImpExPathBox.Text = DatabaseUpdater.BackupFolderPath
                                    Me.ImpExPathBox.Select()
                            End Select


                        End Try

                    Else  'MsgBoxResult.No

                        Select Case Pnr
                            Case 1
                                Me.DbPathBox.Focus()
                                kRet = False
                            Case 2
                                Me.DocPathBox.Focus()
                                kRet = False
                            Case 3
                                Me.ImpExPathBox.Focus()
                                kRet = False
                        End Select

                    End If  'MsgBoxResult.Yes
                End If  'd.Exists = False

            Catch ex As Exception

                ' Reached for errors outside creation, such as an unusable path string.
                jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                kRet = False

            End Try

        End If  'Pfad = ""

        PathPrf = kRet

    End Function

    ''' <summary>
    ''' Closes without checking or saving edits; FormClosing still asks CloseNachricht.
    ''' </summary>
    Private Sub ButtonBar_Set()

        Me.Close()

    End Sub

    Private Sub frmSpeicherpfade_FormClosing(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                                                   Handles Me.FormClosing

        ' The location is saved on every close attempt, even one that is then cancelled.
        My.Settings.frmSpeicherpfade = Me.Location

        Call My.Settings.Save()

        ' If CloseNachricht returns False, closing is cancelled and the form stays open.
        If Me.ButtonBar.CloseNachricht() = False Then
            e.Cancel = True
        End If

        Application.DoEvents()

    End Sub


    Private Sub frmSpeicherpfade_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' F1 opens the help PDF at the named destination matching the form's name.
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If

    End Sub

    Private Sub PicFilmHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CameraIcon.Click
        Hilfe.showFilm(Me.Name.ToString)
    End Sub

    Private Sub HelpIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpIcon.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub


#Region " xxxComponent Code xxx " ''''''''''''''''''''''''''''''''''''''''''''''''''

    ''' <summary>
    ''' HasChanged is set even if the dialog is cancelled; the dirty flag changes only when the
    ''' chosen path differs and TextChanged fires.
    ''' </summary>
    Private Sub DbSelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DbSelectButton.Click

        Dim ofdWd As New FolderBrowserDialog

        With ofdWd
            .SelectedPath = DbPathBox.Text
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                DbPathBox.Text = .SelectedPath
            End If
            .Dispose()
        End With

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Same as the data folder browser, applied to the document box.
    ''' </summary>
    Private Sub DocSelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocSelectButton.Click

        Dim ofdWd As New FolderBrowserDialog

        With ofdWd
            .SelectedPath = Me.DocPathBox.Text
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                DocPathBox.Text = .SelectedPath
            End If
            .Dispose()
        End With

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Same as the data folder browser, applied to the import/export box.
    ''' </summary>
    Private Sub ImpExSelectButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpExSelectButton.Click

        Dim ofdWd As New FolderBrowserDialog

        With ofdWd
            .SelectedPath = Me.ImpExPathBox.Text
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ImpExPathBox.Text = .SelectedPath
            End If
            .Dispose()
        End With

        ButtonBar.HasChanged = True

    End Sub


    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so HasChanged is set either way, but the box
    ''' is written only on check.
    ''' </summary>
    Private Sub ImpExAppPathRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpExAppPathRadio.CheckedChanged

        If Me.ImpExAppPathRadio.Checked = True Then
            Me.ImpExPathBox.Text = Application.StartupPath + "\ImpEx\"
        End If

        ButtonBar.HasChanged = True

    End Sub

    Private Sub ImpExUserPathRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpExUserPathRadio.CheckedChanged

        If Me.ImpExUserPathRadio.Checked = True Then
            Me.ImpExPathBox.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\ImpEx\"
        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' While this radio is checked, the box shows the load snapshot and folder browsing is enabled;
    ''' any other choice disables browsing.
    ''' </summary>
    Private Sub DbDefaultRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DbDefaultRadio.CheckedChanged

        If Me.DbDefaultRadio.Checked = True Then

            DbSelectButton.Enabled = True

            ' An empty snapshot clears the box, which PathPrf rejects when saving.
            If Not TextBoxText = "" Then
                Me.DbPathBox.Text = TextBoxText
            Else : Me.DbPathBox.Text = ""
            End If

        Else : Me.DbSelectButton.Enabled = False
        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Checked means the path is not fixed; clearing this radio sets FixedDataPath to True.
    ''' </summary>
    Private Sub DbLastUsedRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DbLastUsedRadio.CheckedChanged

        If Me.DbLastUsedRadio.Checked = True Then

            ' Falls back to the live DataFolderPath when no snapshot exists.
            If Not TextBoxText = "" Then
                Me.DbPathBox.Text = TextBoxText
            Else : Me.DbPathBox.Text = DatabaseUpdater.DataFolderPath
            End If

            DatabaseUpdater.FixedDataPath = False

        Else : DatabaseUpdater.FixedDataPath = True
        End If

        ButtonBar.HasChanged = True

    End Sub

    Private Sub DocAppPathRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocAppPathRadio.CheckedChanged

        If Me.DocAppPathRadio.Checked = True Then
            Me.DocPathBox.Text = Application.StartupPath + "\Doku\"
        End If

        ButtonBar.HasChanged = True

    End Sub

    Private Sub DocUserPathRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocUserPathRadio.CheckedChanged

        If Me.DocUserPathRadio.Checked = True Then
            Me.DocPathBox.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Doku\"

        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Same pattern as the data Default radio, applied to the document snapshot.
    ''' </summary>
    Private Sub DocDefaultRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocDefaultRadio.CheckedChanged

        If Me.DocDefaultRadio.Checked = True Then

            DocSelectButton.Enabled = True

            If DocTextBoxText = "" Then
                Me.DocPathBox.Text = ""
            Else : Me.DocPathBox.Text = DocTextBoxText
            End If

        Else : Me.DocSelectButton.Enabled = False
        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Checked keeps the document path unfixed; clearing this radio fixes it.
    ''' </summary>
    Private Sub DocLastUsedRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocLastUsedRadio.CheckedChanged

        If Me.DocLastUsedRadio.Checked = True Then

            If Not DocTextBoxText = "" Then
                Me.DocPathBox.Text = DocTextBoxText
            Else : Me.DocPathBox.Text = DatabaseUpdater.ReportFolderPath
            End If

            DatabaseUpdater.FixedDocPath = False

        Else : DatabaseUpdater.FixedDocPath = True
        End If

        ButtonBar.HasChanged = True

    End Sub

    Private Sub DbAppPathRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DbAppPathRadio.CheckedChanged

        If Me.DbAppPathRadio.Checked = True Then
            Me.DbPathBox.Text = Application.StartupPath + "\DBDokumente\"
        End If

        ButtonBar.HasChanged = True

    End Sub

    Private Sub DbUserPathRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DbUserPathRadio.CheckedChanged

        If Me.DbUserPathRadio.Checked = True Then
            Me.DbPathBox.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\DBDokumente\"
        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Same pattern as the data Default radio, applied to the import/export snapshot.
    ''' </summary>
    Private Sub ImpExDefaultRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ImpExDefaultRadio.CheckedChanged

        If Me.ImpExDefaultRadio.Checked = True Then

            ImpExSelectButton.Enabled = True

            If ImpExTextBoxText = "" Then
                Me.ImpExPathBox.Text = ""
            Else : Me.ImpExPathBox.Text = ImpExTextBoxText
            End If

        Else : Me.ImpExSelectButton.Enabled = False
        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Checked keeps the import/export path unfixed; clearing this radio fixes it.
    ''' </summary>
    Private Sub ImpExLastUsedRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ImpExLastUsedRadio.CheckedChanged

        If Me.ImpExLastUsedRadio.Checked = True Then

            If Not ImpExTextBoxText = "" Then

                Me.ImpExPathBox.Text = ImpExTextBoxText

            Else : Me.ImpExPathBox.Text = DatabaseUpdater.BackupFolderPath
            End If

            DatabaseUpdater.FixedImpExPath = False

        Else : DatabaseUpdater.FixedImpExPath = True
        End If

        ButtonBar.HasChanged = True

    End Sub

    ''' <summary>
    ''' Every text change counts, programmatic ones included, which is why load clears these flags
    ''' after filling the boxes.
    ''' </summary>
    Private Sub DbPathBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DbPathBox.TextChanged
        Me.TextBoxTextChanged = True
        ButtonBar.HasChanged = True
    End Sub

    Private Sub DocPathBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DocPathBox.TextChanged
        Me.DocTextChanged = True
        ButtonBar.HasChanged = True
    End Sub

    Private Sub ImpExPathBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpExPathBox.TextChanged
        Me.ImpExTextChanged = True
        ButtonBar.HasChanged = True
    End Sub

#End Region

End Class
