' Shows the program's version, the last data and program update dates and the update-check
' interval, and saves the chosen interval back to the registry. On load, btnNOK calls readVers,
' which fills the fields mCheckedVal, mOldDataVersion and mOldSppVersion from the registry. btnNOK
' then shows those fields in labels and checks the matching radio button. On closing, chkupd
' writes the interval that is selected and saves the settings, unless Escape closed the form. The
' public automode flag only changes the title and a hint label, and it must be set before the form
' loads.
Imports Microsoft.Win32
Imports lorreVel

Public Class frmServicePacks

#Region "Declarations"
    ''' <summary>
    ''' The two origin sizes scale with the UI factor and go to sbBckCol on every paint; at a factor
    ''' of 1.5 they become 54 and 225.
    ''' </summary>
    Dim mNormWFOriginWd As Integer = CInt(36 * DatabaseUpdater.UiScale)
    Dim mNormWFOriginHt As Integer = CInt(150 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Declared without a type, so these hold Object: an empty string, the raw registry value,
    ''' Nothing or a parsed Date, depending on what readVers found.
    ''' </summary>
    Dim mOldDataVersion = ""
    Dim mOldSppVersion = ""
    ''' <summary>
    ''' Holds the registry "Updates" value, or the integer 1 when the key had to be created; btnNOK
    ''' compares it as a string either way.
    ''' </summary>
    Dim mCheckedVal
    ''' <summary>
    ''' Set only by the Escape key so that FormClosing skips writing the interval.
    ''' </summary>
    Dim impliciteAbbruch As Boolean = False
    Public automode As Boolean = False
#End Region

#Region "Paint"
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, mNormWFOriginWd, mNormWFOriginHt, 0, 0)
    End Sub
#End Region

#Region "Form_Load(), Version, ..."

    ''' <summary>
    ''' Styles the form, chooses the title from automode, and then lets btnNOK fill the data labels.
    ''' </summary>
    Private Sub frmFirma_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            Me.Icon = My.Resources.imgWfIcon
            ' The logo thumbnail is half the scaled offsets in each direction.
            Me.LogoPanel.BackgroundImage = My.Resources.imgTD2016.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, Nothing)
            Me.Font = gFntStd
            Me.btnOK.Image = My.Resources.Ok_Button.GetThumbnailImage(CInt(Fix(DatabaseUpdater.ThumbnailSize)), CInt(Fix(DatabaseUpdater.ThumbnailSize)), AppGlobals.ThumbnailCallback, Nothing)
            Me.btnOK.Image.Tag = "ok"

            TitleLabel.ForeColor = AppGlobals.ButtonColor
            TitleLabel.Font = gFntTtl2
            TitleLabel.Text = "Aktualisierung und Support"
            AutoModeLabel.Visible = False
            If automode Then
                TitleLabel.Text = "Neue Programmdateien sind verfügbar!"
                AutoModeLabel.Visible = True
            End If
            btnNOK()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

    ''' <summary>
    ''' readVers must run before the labels below are filled, because they show the fields it sets.
    ''' </summary>
    Private Sub btnNOK()
        Try
            Me.ProgVerValueLabel.Text = My.Application.Info.Title + " vom  " + AppGlobals.VersionString.ToString
            readVers()
            ' A minor version of zero leaves the label with whatever text it had before.
            If My.Application.Info.Version.Minor <> 0 Then
                Me.SppValueLabel.Text = My.Application.Info.Version.Minor.ToString
            End If
            ' Only a non-empty value replaces the label, cut to at most its first ten characters.
            If mOldSppVersion IsNot Nothing Then If mOldSppVersion.ToString <> "" Then Me.SpUpdateValueLabel.Text = Mid(Convert.ToString(mOldSppVersion), 1, 10)
            If mOldDataVersion IsNot Nothing Then If mOldDataVersion.ToString <> "" Then Me.LastDownloadValueLabel.Text = Mid(Convert.ToString(mOldDataVersion), 1, 10)
            ' Any value not matched below, including Nothing or the integer 1 from a newly created
            ' key, selects one month.
            Select Case Convert.ToString(mCheckedVal)
                Case "one"
                    OneMonthRadio.Checked = True
                Case "three"
                    ThreeMonthsRadio.Checked = True
                Case "six"
                    SixMonthsRadio.Checked = True
                Case "Never"
                    NeverRadio.Checked = True
                Case Else
                    OneMonthRadio.Checked = True
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

    ''' <summary>
    ''' A missing key under the current user is created with a default value, so later reads find
    ''' it. A malformed date makes ParseExact throw, and the catch then skips the steps that follow.
    ''' </summary>
    Private Sub readVers()
        Try

            Dim Reg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\SELDELOR-Seldario\WegweiserBB\NewSoft", False)
            If Reg Is Nothing Then
                ' The new key starts at "one", the same interval that the Case Else in btnNOK
                ' selects.
                clsRegistry.setKeyAndVal("Software\SELDELOR-Seldario\WegweiserBB\NewSoft", "Updates", "one", "n_a")
                mCheckedVal = 1
            Else
                mCheckedVal = Reg.GetValue("Updates")
                Reg.Close()
            End If

            ' 1. Datendateidatum (Zeitstempel) aus der Registry abrufen
            Dim RegLoc As RegistryKey = Registry.CurrentUser.OpenSubKey(DatabaseUpdater.ExecutablePath, False)
            If RegLoc Is Nothing Then
                clsRegistry.setKeyAndVal(DatabaseUpdater.ExecutablePath, "LastDateUpdate", "", "n_a")
            Else
                mOldDataVersion = RegLoc.GetValue("LastDateUpdate")
                If mOldDataVersion IsNot Nothing Then
                    If mOldDataVersion.ToString <> "" Then
                        ' The registry stores the date as digits, year in characters 1–4, month in
                        ' 5–6 and day in 7–8. They are rearranged to day.month.year and
                        ' parsed in exactly that order.
                        mOldDataVersion = Mid(mOldDataVersion.ToString, 7, 2) + "." + Mid(mOldDataVersion.ToString, 5, 2) + "." + Mid(mOldDataVersion.ToString, 1, 4)
                        ' Parsing with the invariant culture makes the result independent of the
                        ' user's regional settings.
                        mOldDataVersion = Date.ParseExact(mOldDataVersion.ToString, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Else
                        mOldDataVersion = ""
                    End If
                End If
            End If

            ' 2. Programmversion LocalMachine immer vergleichen
            If RegLoc IsNot Nothing Then RegLoc.Close()
            ' If this LocalMachine key is missing, mOldSppVersion keeps its empty start value and
            ' the label is left unchanged.
            RegLoc = Registry.LocalMachine.OpenSubKey(DatabaseUpdater.ExecutablePath, False)
            If RegLoc IsNot Nothing Then
                mOldSppVersion = RegLoc.GetValue("versLatest")
                If mOldSppVersion IsNot Nothing Then
                    If mOldSppVersion.ToString <> "" Then
                        mOldSppVersion = Mid(mOldSppVersion.ToString, 7, 2) + "." + Mid(mOldSppVersion.ToString, 5, 2) + "." + Mid(mOldSppVersion.ToString, 1, 4)
                        mOldSppVersion = Date.ParseExact(mOldSppVersion.ToString, "dd.MM.yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    Else
                        mOldSppVersion = ""
                    End If
                End If
                RegLoc.Close()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try

    End Sub

    Private Sub btnCloseClick()
        If Not chkupd() Then Exit Sub
        Me.Close()
    End Sub

    Private Sub btnChkUpd_Click()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Highlights the Never choice in bold red, and goes back to the shared standard font when
    ''' another choice is made.
    ''' </summary>
    Private Sub rbtn6Mnt_CheckedChanged(sender As Object, e As EventArgs) Handles NeverRadio.CheckedChanged
        If NeverRadio.Checked Then
            Dim fntN As Font
            ' A new Font is created each time Never becomes checked; the else branch disposes it
            ' later.
            fntN = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point, CType(1, Byte))
            Me.NeverRadio.ForeColor = Color.Red
            Me.NeverRadio.Font = fntN
        Else
            Me.NeverRadio.ForeColor = Color.Black
            Dim fntOld As Font = Me.NeverRadio.Font
            Me.NeverRadio.Font = gFntStd
            ' Disposes the font only when it is not one of the shared fonts, so gFntStd and the
            ' form font stay usable.
            If fntOld IsNot gFntStd AndAlso fntOld IsNot Me.Font Then fntOld.Dispose()
        End If
    End Sub

    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles CheckUpdateButton.Click
        ' The label below is set to today's date without reading the registry again.
        DocumentOpener.OpenDocumentWithDateStamp()
        ' hier wird das Aktualisierungsdatum nach dem erfolgten Download gesetzt!
        LastDownloadValueLabel.Text = Today.ToShortDateString
        LastDownloadValueLabel.Update()
    End Sub

    ''' <summary>
    ''' The window position is stored on every close, and the interval is written only when the
    ''' close was not caused by Escape.
    ''' </summary>
    Private Sub checkorcancel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.frmFirma = Me.Location
        If Not impliciteAbbruch Then
            chkupd()
        End If
    End Sub

#End Region

#Region "chkupd(), KeyUp, ClickBitte"

    ''' <summary>
    ''' Maps the radio buttons to the stored strings, with "Never" when none of the other three is
    ''' checked. The loop body runs once because of Exit For.
    ''' </summary>
    Private Function chkupd() As Boolean
        Try

            ' neuen Wert für Updates in die Registry schreiben
            For chkwer As Byte = 0 To 1

                Dim strCheck As String = "Never"
                If OneMonthRadio.Checked Then
                    strCheck = "one"
                ElseIf ThreeMonthsRadio.Checked Then
                    strCheck = "three"
                ElseIf SixMonthsRadio.Checked Then
                    strCheck = "six"
                End If

                clsRegistry.setKeyAndVal("Software\SELDELOR-Seldario\WegweiserBB\NewSoft", "Updates", strCheck, "n_a")

                My.Settings.frmFirma = Me.Location

                Exit For
            Next

            ' Saves the settings, including the location assigned just above.
            SettingsStore.SaveSettings()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try

    End Function

    Private Sub frmFirma_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If

        If e.KeyCode = Keys.Escape Then
            ' The flag must be set before Close, because FormClosing reads it during that call.
            impliciteAbbruch = True
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles InfoPicture.Click
        ' Chr(13) splits the message into two lines.
        MsgBox("Sie benötigen eine aktive Internetverbindung." + Chr(13) + "Nach erfolgreichem Download aktualisieren Sie bitte die Programmdatei.",
               MsgBoxStyle.Information,
               "neue Datei verfügbar")
    End Sub

    Private Sub frmFirma_LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles PrivacyLinkLabel.LinkClicked

        ' Shown modally, so this form waits until the dialog is closed.
        Dim f2 As frmWwDsHinweis = New frmWwDsHinweis()
        f2.ShowDialog()

    End Sub

#End Region

#Region "Button Entering/Leaving"
    Private Sub btnOK_MouseHover(sender As Object, e As EventArgs) Handles btnOK.MouseHover
        Dim sbtn As Button = CType(sender, Button)
        ' The button image is replaced by the result of getBtnPic for hover, and MouseLeave asks
        ' for it again with False.
        sbtn.Image = btnPics.getBtnPic(sbtn.Image, True)
    End Sub

    Private Sub btnOK_MouseLeave(sender As Object, e As EventArgs) Handles btnOK.MouseLeave
        Dim sbtn As Button = CType(sender, Button)
        sbtn.Image = btnPics.getBtnPic(sbtn.Image, False)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

    End Sub

#End Region

End Class
