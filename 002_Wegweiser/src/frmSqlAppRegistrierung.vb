' Runs a dialog for entering an account number and a license key, checks the key whenever either
' box changes, and saves both values to the INI file when the user confirms. Each text change runs
' chkLzNr, which derives lzStatus from the decoded key. lsLzNr then turns that status into the
' context label, the status picture and the OK tooltip; account-number edits first run slFenster
' to set kdValid. OkButton_Click acts only when the status picture is tagged as licensed, writing
' changed values and optionally the registry key. FormClosing folds confirmed, iniWritten and
' regWritten into the DialogResult the caller reads.
Imports lorreVel
Imports lorreVel.SQLWerte
Imports System.Security.Cryptography
Imports jvLicense
Public Class frmSqlAppRegistrierung

    Dim sqlDb As New DBDaten(AppGlobals.DataConnection)
    Dim isConnected As Boolean = True
    Dim headerHeight As Short = 36 * UiScale
    Dim gradientWidth As Short = Me.Width / 3 * UiScale

    ''' <summary>
    ''' These hold the values read from SQLWerte at load; they are compared with the boxes to decide
    ''' whether anything must be written and whether the overwrite hint is shown.
    ''' </summary>
    Dim savedLzKey As String
    Dim savedKd As String
    Dim kdValid As Boolean = False
    ''' <summary>
    ''' This is the result of chkLzNr: 9 means unchecked, 1 means the decoded key is not 16 digits,
    ''' 3 means the account number does not match, 0 means accepted, 7 and 2 come from the version
    ''' check, and 4 means accepted but the amount comparison was exceeded.
    ''' </summary>
    Dim lzStatus As Integer = 9

    ''' <summary>
    ''' OkButton_Click sets these flags and FormClosing reads them to choose the DialogResult.
    ''' </summary>
    Dim iniWritten As Boolean = False
    Dim regWritten As Boolean = False
    Dim confirmed As Boolean = False
    ''' <summary>
    ''' The caller sets these before the form loads, and Load applies them to the text boxes;
    ''' bWriteReg also makes OK store the key in the registry, and a failed registry write then
    ''' turns the result into No.
    ''' </summary>
    Public bKdEditable As Boolean = True
    Public bKdBlank As Boolean = False
    Public bLzEditable As Boolean = True
    Public bLzBlank As Boolean = False
    Public bWriteReg As Boolean = False

    Private Sub frmSqlAppRegistrierung_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, headerHeight, gradientWidth, 0, 0)
    End Sub

    Private Sub frmSqlAppRegistrierung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' The Nothing test comes first, so IstVerbunden is only read on an existing
            ' connection.
            If AppGlobals.DataConnection Is Nothing Then
                isConnected = False
            ElseIf AppGlobals.DataConnection.IstVerbunden = False Then
                isConnected = False
            End If
            If isConnected = False Then
                ContextLabel.Text = "Nicht mit der Anmeldedatenbank verbunden"
            Else
                ContextLabel.Text = "Kontext" & SQLWerte.exCfgSqlInstServername
            End If

            Icon = My.Resources.vzk

            If DebugMode Then IncrementEntryCount(Name)
            If ModGlobal.pfcCenterFrm(Me, "") = False Then
                CenterToScreen()
            End If
            F1Picture.Visible = True
            Me.Text = Me.Text & " V." & My.Application.Info.Version.Major

            FramePanel.BackColor = tcol

            ' The saved values are captured before the boxes are filled, because filling them
            ' fires the TextChanged handlers and lsLzNr compares against the saved values; this
            ' way the loaded key does not count as a change.
            savedKd = SQLWerte.iniKD
            savedLzKey = SQLWerte.iniLcKeyCrp
            KdNumberBox.Text = SQLWerte.iniKD
            LzNumberBox.Text = SQLWerte.iniLcKeyCrp
            ' Blanking a box after it has been filled fires its handlers again with empty text,
            ' which resets the display to the missing-value state.
            KdNumberBox.Enabled = bKdEditable
            If bKdBlank Then
                KdNumberBox.Text = ""
            End If
            LzNumberBox.Enabled = bLzEditable
            If bLzBlank Then
                LzNumberBox.Text = ""
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Neu")
            Exit Sub
        End Try
    End Sub
    Private Sub frmSqlAppRegistrierung_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Activate()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Account edits run slFenster first to refresh kdValid, because chkLzNr and lsLzNr both read
    ''' it.
    ''' </summary>
    Private Sub KdNumberBox_TextChanged(sender As Object, e As EventArgs) Handles KdNumberBox.TextChanged
        slFenster()
        chkLzNr()
        lsLzNr()
    End Sub


    Private Sub lsLzNr()
        Dim s As String = "Kein Kontonr. hinterlegt"
        Dim blLizensiert As Boolean = False

        ' If either box is empty, the label names the missing item, with the account number taking
        ' precedence. The tag stays Neu, so OK only closes the form.
        If KdNumberBox.Text = "" Or LzNumberBox.Text = "" Then
            If KdNumberBox.Text = "" Then ContextLabel.Text = "Keine KontoNr. hinterlegt" Else ContextLabel.Text = "Kein Lizenzschlüssel hinterlegt"
            HelpToolTip.SetToolTip(StatusPicture, "Neu registrieren")
            StatusPicture.Image = My.Resources.vxx
            StatusPicture.Tag = "Neu"
            Exit Sub
        End If

        If Not kdValid Then
            ContextLabel.Text = "Lizenzschlüssel hinterlegt - ungültige KontoNr..."
            HelpToolTip.SetToolTip(StatusPicture, "Neu registrieren")
            StatusPicture.Image = My.Resources.vxx
            StatusPicture.Tag = "Neu"
            HelpToolTip.SetToolTip(OkButton, s)
            Exit Sub
        End If

        ' The status defaults to unlicensed; only statuses 0 and 4 below switch the tag to
        ' Lizensiert, which OkButton_Click requires.
        HelpToolTip.SetToolTip(StatusPicture, "Neu registrieren")
        StatusPicture.Image = My.Resources.vxx
        StatusPicture.Tag = "Neu"

        Select Case lzStatus
            Case 0, 4
                ' Example: with the decoded key 0251234560060000, vlz is 25 and vdat is 06, so the
                ' label reads Gültig bis: 06.2025; vlz is also compared with iniLcKeyAmt when that
                ' is positive.
                Dim x As String = clsLicense.DeCode(LzNumberBox.Text)
                Dim vdat As String = x.Substring(10, 2)
                Dim vlz As String = CInt(x.Substring(0, 3)).ToString
                ContextLabel.Text = "Gültig bis: " & vdat & "." & "20" & vlz
                If iniLcKeyAmt > 0 Then
                    If CInt(vlz) > iniLcKeyAmt Then ContextLabel.Text &= " Kontolizenz: bis " & iniLcKeyAmt & " Datensätze"
                    If CInt(vlz) < iniLcKeyAmt Then ContextLabel.Text &= " Kontolizenz: bis " & iniLcKeyAmt & " Datensätze - Lizenz abgelaufen"
                End If
                HelpToolTip.SetToolTip(StatusPicture, "Neu registrieren '")
                StatusPicture.Image = My.Resources.vxs
                StatusPicture.Tag = "Lizensiert"
                ' When either box differs from the loaded value, the OK tooltip warns that an
                ' existing license will be overwritten.
                If savedLzKey <> LzNumberBox.Text Or savedKd <> KdNumberBox.Text Then
                    s = "Bestehede Lizensierung überschreiben!"
                End If
            Case 1
                ContextLabel.Text = "Inkompatibler Lizenzschlüssel!"
            Case 2
                ContextLabel.Text = "Lizenzschlüssel nicht mehr gültig!"
            Case 3
                ContextLabel.Text = "Lizenzschlüssel nicht gültig - Kontonummer stimmen nicht überein!"
            Case 7
                ContextLabel.Text = "Ungültiger Lizenzschlüssel!"
            Case 9
                ContextLabel.Text = "Kein Lizenzschlüssel hinterlegt..."
            Case Else
        End Select

        HelpToolTip.SetToolTip(OkButton, s)
    End Sub

    ''' <summary>
    ''' This resets OK and kdValid, then accepts the account number only when it is exactly six
    ''' characters and numeric. OK is enabled here for statuses 0, 4 and 7 left from the previous
    ''' check, before chkLzNr recomputes it.
    ''' </summary>
    Private Sub slFenster()
        OkButton.Enabled = False
        kdValid = False
        If KdNumberBox.Text.Length = 6 Then
            If IsNumeric(KdNumberBox.Text) Then kdValid = True
            If kdValid = False Then Exit Sub

            Select Case lzStatus
                Case 0, 4, 7
                    OkButton.Enabled = True
                Case Else
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Key edits skip slFenster, so kdValid keeps the value from the last account-number change.
    ''' </summary>
    Private Sub LzNumberBox_TextChanged(sender As Object, e As EventArgs) Handles LzNumberBox.TextChanged
        chkLzNr()
        lsLzNr()
    End Sub

    Private Sub chkLzNr()
        Dim blBestanden As Boolean = False
        Dim blLicKeyKdIdValid As Boolean = False

        OkButton.Enabled = False
        ' An empty key returns before lzStatus is reset, so the previous status remains; lsLzNr
        ' handles empty boxes on its own.
        If LzNumberBox.Text = "" Then Exit Sub

        Dim sAppLzCP As String
        lzStatus = 9

        sAppLzCP = clsLicense.DeCode(LzNumberBox.Text)
        ' The decoded key must be 16 numeric characters; anything else gives status 1 and skips
        ' the later checks.
        If sAppLzCP.Length = 16 And IsNumeric(sAppLzCP) Then
            blLicKeyKdIdValid = True
        Else
            lzStatus = 1
        End If

        If blLicKeyKdIdValid Then
            ' Characters 3 to 8 of the decoded key must equal the account number; for example,
            ' 0251234560060000 matches account 123456, and a mismatch gives status 3.
            If sAppLzCP.Substring(3, 6) = KdNumberBox.Text Then
                blLicKeyKdIdValid = True
            Else
                blLicKeyKdIdValid = False
                lzStatus = 3
            End If
        End If

        If blLicKeyKdIdValid Then
            ' A version result of 0 keeps the key valid, 1 gives status 7 and 2 gives status 2;
            ' any other value leaves the status and flag unchanged.
            Select Case clsLicense.checkLzKeyVersion(LzNumberBox.Text)
                Case 0
                    lzStatus = 0
                Case 1
                    blLicKeyKdIdValid = False
                    lzStatus = 7
                Case 2
                    blLicKeyKdIdValid = False
                    lzStatus = 2
            End Select
        End If
        If blLicKeyKdIdValid And lzStatus = 0 Then
            ' lzKeyCompareAmount returns two values separated by a pipe. When the first exceeds
            ' the second, status 4 is set, and OK later confirms it with the warning that the
            ' account license is already assigned.
            Dim s() As String = Split(clsLicense.lzKeyCompareAmount(LzNumberBox.Text, True), "|")
            If s(0) > s(1) Then
                lzStatus = 4
            End If
        End If

        ' OK is enabled only for status 0 or 4 with a valid account number; status 7 forces it
        ' off.
        Select Case lzStatus
            Case 0
                If kdValid Then OkButton.Enabled = True
            Case 1
            Case 2
            Case 3
            Case 4
                If kdValid Then OkButton.Enabled = True
            Case 7
                If kdValid Then
                    OkButton.Enabled = False
                End If
            Case 9
            Case Else
        End Select

    End Sub

    Private Sub frmSqlAppRegistrierung_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                slF1()
        End Select
        ' The caps-lock indicators are refreshed on every key release.
        CapsLockLabel.Visible = My.Computer.Keyboard.CapsLock
        CapsLockButton.Visible = My.Computer.Keyboard.CapsLock
    End Sub

    Private Sub F1Picture_Click(sender As Object, e As EventArgs) Handles F1Picture.Click
        slF1()
    End Sub
    Private Sub slF1()
        Dim msg As String = "Testzugang!" & _
        vbNewLine & vbNewLine & _
        vbNewLine & "Nutzung der Software nur nach Freischaltung der Lizenz möglich!"
        MsgBox(msg, MsgBoxStyle.OkOnly)
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Try
            ' lsLzNr sets this tag; any other tag skips all writing and just closes the form.
            If StatusPicture.Tag.ToString = "Lizensiert" Then
                ' confirmed is set before the prompts below, so it stays True even when the user
                ' declines one of them.
                confirmed = True

                ' INI writes happen only when the account number or key differs from the loaded
                ' values.
                If savedKd <> KdNumberBox.Text _
                Or savedLzKey <> LzNumberBox.Text Then
                    If lzStatus = 4 Then
                        If MsgBox("Das lässt sich nicht rückgängig machen - überschreiben?", MsgBoxStyle.OkCancel, "Achtung - Kontolizenz bereits vergeben...") = MsgBoxResult.Cancel Then
                            Exit Sub
                        End If
                    End If
                    Dim b1 As Boolean = clsLicense.setIniVal("sql", "Kd", KdNumberBox.Text)
                    If b1 = False Then
                        If MsgBox("Kundennr. nicht in INI-Datei geschrieben!" & vbNewLine & "Nicht hinterlegt!" & vbNewLine & "Trotzdem fortfahren?", MsgBoxStyle.YesNo, "Achtung - Speichern in Initialisierungsdatei") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If

                    ' The key is written only if the account number was written, so b1 ends True
                    ' only when both writes succeeded, and iniWritten depends on that.
                    If b1 = True Then
                        b1 = clsLicense.setIniVal("sql", "lk", LzNumberBox.Text)
                        If b1 = False Then
                            If MsgBox("WegweiserSQL-Lizenz nicht in INI-Datei geschrieben!" & vbNewLine & "Nicht hinterlegt!" & vbNewLine & "Trotzdem fortfahren?", MsgBoxStyle.YesNo, "Achtung - Speichern in Initialisierungsdatei") = MsgBoxResult.No Then
                                Exit Sub
                            End If
                        End If
                    End If

                    ' holeSqlWerte runs after the writes even when the user chose to continue
                    ' after a failed write.
                    SQLWerte.holeSqlWerte()

                    If b1 Then iniWritten = True
                End If

                ' The registry write runs whenever bWriteReg is set, whether or not the values
                ' changed.
                If bWriteReg Then
                    regWritten = clsLicenseNew.setLicKeyCuReg(LzNumberBox.Text)
                End If
            End If

            Me.Close()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Neu")
        End Try
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub frmSqlAppRegistrierung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The result is OK when confirmed or written, but it is downgraded to No when a registry
        ' write was requested and failed; every other close, including Cancel, yields No.
        If confirmed Or iniWritten Then
            Me.DialogResult = DialogResult.OK
            If bWriteReg Then
                If regWritten = False Then
                    Me.DialogResult = DialogResult.No
                End If
            End If
            Exit Sub
        End If
        Me.DialogResult = DialogResult.No
    End Sub
End Class
