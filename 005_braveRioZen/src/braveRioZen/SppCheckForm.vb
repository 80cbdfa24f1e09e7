' Shows and edits the update-interval settings held in the shared TrialTracker state. On load the
' form closes itself when TrialTracker is not activated or a close was requested. It then fills
' the radio buttons, group states and install-date labels through SetFields, and builds the titles
' from the folder and the edition or serial values. The SPP button runs the report and validity
' check, then calls SetFields again. The close button writes the chosen interval to the registry,
' while Escape and Exit leave a requested action in TrialTracker for later code to read.
Imports braveRioZen

Namespace braveRioZen
    Public Class SppCheckForm

    	Private Sub SppCheckForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    		If Not TrialTracker.Activated Then
    			Me.Close()
    		End If
    		' The Escape handler sets this shared value, so once Escape has been pressed this form
    		' also closes on later openings.
    		If TrialTracker.RequestedAction = "CLOSE" Then
    			Me.Close()
    		End If

    		' Any exception during setup is swallowed, so labels not reached yet keep their
    		' designer text.
    		Try
    			Me.CenterToScreen()

    			Me.Icon = My.Resources.frmIco
    			' The logo is scaled to an 85 by 43 thumbnail; the callback and IntPtr.Zero
    			' complete the GetThumbnailImage signature.
    			OptionPanel.BackgroundImage = My.Resources.HgrLogo.GetThumbnailImage(85, 43, TrialTracker.ThumbnailAbortCallback, System.IntPtr.Zero)

    			SetFields()

    			TitleLabel.ForeColor = TrialTracker.AccentColor
    			TitleLabel.Font = TrialTracker.HeaderFont

    			AutomodeLabel.Visible = False
    			TitleLabel.Text = "SPP nach Ausgabe CD " & TrialTracker.ApplicationFolder & ")"
    			AutomodeLabel.Visible = True

    			Ww12Group.Text = "Ausgabetermin nach Ausgabe CD " & TrialTracker.ApplicationFolder & " (Stand:" & TrialTracker.EditionCode
    			' The value defaults to "typ0" when missing, and only that exact value counts as
    			' manual; any other stored value, such as "3M", labels the window automatic.
    			TrialTracker.ChannelName = TrialTracker.ReadRegistryValue(TrialTracker.PrimaryRegistryPath, "Intervall", "typ0")
    			If TrialTracker.ChannelName = "typ0" Then
    				Me.Text = Me.Text & " - manuell"
    			Else
    				Me.Text = Me.Text & " - automatisch"
    			End If
    			VurGroup.Text = "Ausgabetermin nach Verordnung " & TrialTracker.ApplicationFolder & " (Stand:" & TrialTracker.SecondarySerial
    			AulGroup.Text = "Ausgabetermin  von " & TrialTracker.ApplicationFolder & " (Stand:" & TrialTracker.PrimarySerial
    			SymGroup.Text = "Symbolausgabe von " & TrialTracker.ApplicationFolder & " (Stand:" & TrialTracker.QuaternarySerial

    		Catch ex As Exception
    		End Try

    	End Sub

    	Private Sub SetFields()

    		Try
    			' Exactly one radio ends up checked: an empty or unknown code such as "12M" falls
    			' to Case Else and selects one month.
    			Select Case (TrialTracker.TrialMonths)
    				Case "1M"

    					OneMonthRadio.Checked = True

    				Case "3M"

    					ThreeMonthRadio.Checked = True

    				Case "6M"

    					SixMonthRadio.Checked = True

    				Case "N"

    					NeverRadio.Checked = True

    				Case Else

    					OneMonthRadio.Checked = True

    			End Select


    			' Each group box is usable only while its matching Track flag is set.
    			Ww12Group.Enabled = TrialTracker.TrackPrimary
    			VurGroup.Enabled = TrialTracker.TrackSecondary
    			AulGroup.Enabled = TrialTracker.TrackTertiary
    			SymGroup.Enabled = TrialTracker.TrackQuaternary

    			' A date equal to Nothing (the type's default) shows "-"; otherwise .Date drops
    			' the time part before display.
    			If TrialTracker.PrimaryInstallDate <> Nothing Then
    				LastDwnTxtLabel.Text = TrialTracker.PrimaryInstallDate.Date
    			Else
    				LastDwnTxtLabel.Text = "-"
    			End If

    			If TrialTracker.SecondaryInstallDate <> Nothing Then
    				VurLastDwnTxtLabel.Text = TrialTracker.SecondaryInstallDate.Date
    			Else
    				VurLastDwnTxtLabel.Text = "-"
    			End If

    			If TrialTracker.TertiaryInstallDate <> Nothing Then
    				AulLastDwnTxtLabel.Text = TrialTracker.TertiaryInstallDate.Date
    			Else
    				AulLastDwnTxtLabel.Text = "-"
    			End If

    			If TrialTracker.QuaternaryInstallDate <> Nothing Then
    				SymLastDwnTxtLabel.Text = TrialTracker.QuaternaryInstallDate.Date
    			Else
    				SymLastDwnTxtLabel.Text = "-"
    			End If


    		Catch ex As Exception
    		End Try

    	End Sub

    	Private Sub LogoPictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogoPictureBox.Click
    		Call about()
    	End Sub

    	Private Sub about()
    		MsgBox("BraveRio" & Chr(10) &
    				 "Automatisierter Workbench Client for BraveRio" & Chr(10) &
    				"Version: 1.0" & Chr(10) &
    				Chr(169) & "  2010 - by M.Muster" _
    				, MsgBoxStyle.Information, "About BraveRio")
    	End Sub

    	Private Sub SppCheckForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    		' Repainted on every Paint event, using 36 and one third of the current form width.
    		Call TrialTracker.PaintGradientBackground(Me, e, 36, Me.Width / 3)
    	End Sub

    	Private Sub SppButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SppButton.Click
    		' The order matters: the report and validity check run first, so SetFields then shows
    		' the refreshed flags and install dates.
    		Call TrialTracker.BuildAndOpenReport()
    		Call TrialTracker.IsTrialValid()
    		SetFields()
    	End Sub

    	Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
    		' None of the branches below covers NeverRadio, so choosing Never stores "9".
    		Dim updintvO As String = CStr(9)
    		If OneMonthRadio.Checked Then
    			updintvO = "1M"
    		ElseIf ThreeMonthRadio.Checked Then
    			updintvO = "3M"
    		ElseIf SixMonthRadio.Checked Then
    			updintvO = "6M"
    		End If
    		' The value name "Intervall" matches the one read on load, but it is written under
    		' this fixed key rather than PrimaryRegistryPath.
    		Call TrialTracker.WriteRegistryValue("Spezifikationspflegeprogramm", "Intervall", updintvO)
    		Me.Close()
    	End Sub

    	Private Sub RunChstg()

    		Dim stckTrc As String = System.Environment.StackTrace
    		Dim cntV As String

    		Dim str3 As Char() = {ControlChars.Cr}

    		Dim str2 As String() = stckTrc.Split(str3)

    		Dim i, j As Integer

    		j = str2.GetUpperBound(0)

    		If j > 12 Then
    			j = 12
    		End If

    		For i = 2 To j

    			cntV = Replace(str2(i), "at", "")
    			cntV = Replace(cntV, "Microsoft", "")
    			cntV = Replace(cntV, "System", "")
    			cntV = Replace(cntV, "Runtime", "")
    			i += 1

    		Next i

    	End Sub

    	Private Sub UpdateButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateButton.Click

    		Call RunChstg()

    	End Sub

    	Private Sub SppCheckForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    		Select Case e.KeyCode
    			' F1 opens the same about box as clicking the logo.
    			Case Keys.F1
    				Call about()
    			Case Keys.Escape
    				TrialTracker.RequestedAction = "CLOSE"
    				Me.Close()
    		End Select
    	End Sub

    	Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
    		' 99 differs from "CLOSE", so the load check does not close the form on its next
    		' opening.
    		TrialTracker.RequestedAction = 99
    		Me.Close()
    	End Sub

    	Private Sub DsHinweisLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles DsHinweisLink.LinkClicked
    		' Using disposes the modal dialog once ShowDialog returns.
    		Using aboutBox As New frmWwDsHinweis
    			aboutBox.ShowDialog()
    		End Using
    	End Sub
    End Class
End Namespace
