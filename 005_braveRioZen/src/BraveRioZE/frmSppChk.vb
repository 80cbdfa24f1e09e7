' A settings dialog for how often automatic SPP checks run, which check groups are enabled and
' when each was last fetched, read from and written to shared global variables. Load sets up the
' form and calls RefrForm, which maps the stored interval onto the four radio buttons and fills
' the last-download labels. The interval handlers and btnSPP do their own step, then call chkAutm,
' then RefrForm, so the display follows the globals. btnClose saves the chosen interval, while
' Escape and btnExit set gs_cmdExit instead, and a "7" there makes a later Load close the form at
' once.
Namespace BraveRioZE
Public Class frmSppChk

    ''' <summary>
    ''' Close is requested when gb_infSW is False or gs_cmdExit is "7", but the rest of this handler
    ''' still runs afterwards. Any exception in the setup block is swallowed, leaving the form
    ''' partly set up.
    ''' </summary>
    Private Sub frmSppChkLoad(sender As Object, e As EventArgs) Handles Me.Load

        If gb_infSW = False Then
            Me.Close()
        End If

        If gs_cmdExit = "7" Then
            Me.Close()
        End If

        Try
            Me.CenterToScreen()
            Me.Icon = My.Resources.mm
            ' The logo is scaled to an 85 by 43 thumbnail to fit Panel2, and gd_thumbAbort is
            ' passed as the abort callback that GetThumbnailImage requires.
            Me.Panel2.BackgroundImage = My.Resources.Logo.GetThumbnailImage(85, 43, gd_thumbAbort, System.IntPtr.Zero)

            Call RefrForm()

            Me.lblTtl2.ForeColor = gcol_fontButt
            Me.lblTtl2.Font = gftFont

            ' lblAutomode is hidden and then shown again around the text change, so it ends up
            ' visible whatever its designer state was.
            Me.lblAutomode.Visible = False
            Me.lblTtl2.Text = "Файл Automode.wws не е намерен на: " & vbCrLf
            Me.lblAutomode.Visible = True

            Me.grpWw12.Text = "Промени във Вурдо модела по СПП. (" & gs_sppDir & ")" & gs_WwsFNam

            ' The value that decrBnW reads for workrooms.wws under gs_dirSwWw picks the title
            ' suffix: "1" appends the ZET label, and any other result appends the META one.
            gs_tmpSaveVar = decrBnW(gs_dirSwWw, "workrooms.wws", "\")

            If gs_tmpSaveVar = "1" Then
                Me.Text = Me.Text + " (ZET Form)"
            Else
                Me.Text = Me.Text + " (МЕТА Форма)"
            End If


            Me.grpVur.Text = "Промени в кодировъчни работни места от вурдо модела по СПП. (" & gs_sppDir & ")" & gs_sppForms
            Me.grpAul.Text = "Промени в настройки по СПП. (" & gs_sppDir & ")" & gs_aulUser
            Me.grpSym.Text = "Проверка за синхронизация в работните места между вурдо модела по СПП и пощинския модел." & gs_sppDir & ")" & gs_sppSym

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Copies the shared settings onto the controls. gs_selGrpBoxTim selects one radio button, and
    ''' an unrecognised value such as "12month" falls back to one month. Each gb_autom flag enables
    ''' its own group box. Errors are swallowed, so a partly filled form is still shown.
    ''' </summary>
    Private Sub RefrForm()
        Try

            Select Case gs_selGrpBoxTim
                Case "1month"
                    Me.rbtn1Mnt.Checked = True
                Case "3month"
                    Me.rbtn3Mnt.Checked = True
                Case "6month"
                    Me.rbtn6Mnt.Checked = True
                Case "notChk"
                    Me.rbtnNever.Checked = True
                Case Else
                    Me.rbtn1Mnt.Checked = True
            End Select

            Me.grpWw12.Enabled = gb_automWw12
            Me.grpVur.Enabled = gb_automVur
            Me.grpAul.Enabled = gb_automAul
            Me.grpSym.Enabled = gb_automSym


            ' Each last-download label shows the date part of its timestamp only when that value
            ' differs from Nothing, the type's default. Otherwise it shows the placeholder
            ' caption.
            If gb_automWw12PrmCnt <> Nothing Then
                Me.lblLastDwnTxt.Text = gb_automWw12PrmCnt.Date
            Else
                Me.lblLastDwnTxt.Text = "Изтеглен от:"
            End If

            If gb_automVurPrmCnt <> Nothing Then
                Me.lblLastDwnTxtVur.Text = gb_automVurPrmCnt.Date
            Else
                Me.lblLastDwnTxtVur.Text = "Изтеглен от:"
            End If

            If gb_automAulPrmCnt <> Nothing Then
                Me.lblLastDwnTxtAul.Text = gb_automAulPrmCnt.Date
            Else
                Me.lblLastDwnTxtAul.Text = "Изтеглен от:"
            End If

            If gb_automSymPrmCnt <> Nothing Then
                Me.lblLastDwnTxtSym.Text = gb_automSymPrmCnt.Date
            Else
                Me.lblLastDwnTxtSym.Text = "Изтеглен от:"
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BildRab10_Click(sender As Object, e As EventArgs) Handles BildRab10.Click
        ShowMessageExit()
    End Sub

    Private Sub ShowMessageExit()
        MsgBox("       Програмата затваря! " & vbCrLf & "       Стартирайте отново. ", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "KомПас-Зет")
    End Sub

    Private Sub frmSppChk_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Me.Width / 3 is floating-point division in VB, so a 400-pixel-wide form passes about
        ' 133.33.
        LogoPaint(Me, e, 36, Me.Width / 3)
    End Sub

    ''' <summary>
    ''' Stores the one-month key first, then runs chkAutm, then RefrForm last, so the controls show
    ''' whatever those calls left in the globals. The 3-month, 6-month and never handlers follow the
    ''' same order with their own keys.
    ''' </summary>
    Private Sub cmd1mnt_Click(sender As Object, e As EventArgs)
        Dim tmiChk As String = "1month"

        Call setAutomModeChk(tmiChk)

        Call chkAutm()

        Call RefrForm()

    End Sub

    Private Sub cmd3mnt_Click(sender As Object, e As EventArgs)
        Dim tmiChk As String = "3month"

        Call setAutomModeChk(tmiChk)

        Call chkAutm()

        Call RefrForm()

    End Sub

    Private Sub cmd6mnt_Click(sender As Object, e As EventArgs)
        Dim tmiChk As String = "6month"

        Call setAutomModeChk(tmiChk)

        Call chkAutm()

        Call RefrForm()

    End Sub

    Private Sub cmdNever_Click(sender As Object, e As EventArgs)
        Dim tmiChk As String = "notChk"

        Call setAutomModeChk(tmiChk)

        Call chkAutm()

        Call RefrForm()

    End Sub

    ''' <summary>
    ''' chkAutm and RefrForm run only after UpdateVersionASP returns, so the check and the refreshed
    ''' display come after the update.
    ''' </summary>
    Private Sub btnSPP_Click(sender As Object, e As EventArgs) Handles btnSPP.Click
        UpdateVersionASP()
        Call chkAutm()
        Call RefrForm()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim tmiVb As String = CStr(9)
        Dim tmiChk As String = tmiVb

        ' If none of the four options is checked, the value "9" is saved. Because btnClose is
        ' the AcceptButton, Enter also saves.
        If Me.rbtn1Mnt.Checked = True Then
            tmiChk = "1month"
        ElseIf Me.rbtn3Mnt.Checked = True Then
            tmiChk = "3month"
        ElseIf Me.rbtn6Mnt.Checked = True Then
            tmiChk = "6month"
        ElseIf Me.rbtnNever.Checked = True Then
            tmiChk = "notChk"
        End If

        Call SaveAutomSetting("<section>", "<key>", tmiChk)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks the current stack trace split on carriage returns, starting at index 2 and capping the
    ''' last index at 12. Because i is also advanced inside the body, only even indices are visited:
    ''' a 20-line trace gives 2, 4, 6, 8, 10 and 12.
    ''' </summary>
    Private Sub TraceCallStack()
        Dim sStack As String = System.Environment.StackTrace
        Dim sLine As String
        Dim arLines() As String = sStack.Split(ControlChars.Cr)
        Dim iLast As Integer = arLines.GetUpperBound(0)

        If iLast > 12 Then
            iLast = 12
        End If

        For i As Integer = 2 To iLast
            sLine = Replace(arLines(i), "<str1>", "")
            sLine = Replace(sLine, "<str2>", "")
            sLine = Replace(sLine, "<str3>", "")
            sLine = Replace(sLine, "<str4>", "")
            i = i + 1
        Next
    End Sub

    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        TraceCallStack()
    End Sub


    ''' <summary>
    ''' Escape stores "7" in gs_cmdExit before closing, which makes the next Load of this form close
    ''' at once. F1 only shows the restart notice.
    ''' </summary>
    Private Sub frmSppChk_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp


        Select Case e.KeyCode
            Case Keys.F1
                ShowMessageExit()
            Case Keys.Escape
                gs_cmdExit = "7"
                Me.Close()
        End Select
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click

        ' Stores 99 rather than the "7" that Escape uses, so the Load check does not close the
        ' form the next time it opens.
        gs_cmdExit = 99

        Me.Close()

    End Sub


End Class
End Namespace
