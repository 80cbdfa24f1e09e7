' A modal options dialog that asks whether to print and, if so, whether to use the standard
' Windows output or a directory that the user picks. The print checkbox and the two radio buttons
' enable or disable one another and clear the directory path. This keeps the path box empty unless
' the directory option is active. OK runs the path checks before it returns DialogResult.OK, and
' every close stores the window position in the settings.
Imports lorreVel

Public Class frmAmvVorKarteiMaLoeschen
   ''' <summary>
   ''' Both sizes are computed once when the instance is created, so resizing the form later does
   ''' not change what Paint draws.
   ''' </summary>
   Dim yFrmDicke As Short = 30 * DatabaseUpdater.UiScale
   ''' <summary>
   ''' Width is read before the form is shown and is rounded into a Short; with Width 300 and
   ''' UiScale 1, 300 / 3 * 1 gives 100.
   ''' </summary>
   Dim xFrmDicke As Short = Me.Width / 3 * DatabaseUpdater.UiScale

   Private Sub frmAmvVorLoeschen_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

      ' The same two stored sizes are used on every repaint.
      sbBckCol(Me, e, yFrmDicke, xFrmDicke, 0, 0)
   End Sub

   Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles OkButton.Click

      ' The print checks run only when printing is ticked; the directory check after this block
      ' applies either way.
      If Me.PrintCheckBox.Checked Then

         If (Me.StandardRadioButton.Checked = False And Me.DirectoryRadioButton.Checked = False) Then
            MsgBox("Bitte aktivieren Sie eine der Optionen - Standard Windows oder Verzeichnis - für die Druckausgabe der Vorsorge Kartei.", MsgBoxStyle.Information, "")
            Exit Sub
         End If

         ' A typed path must name an existing folder even before it is known which radio button is
         ' chosen.
         If Me.DirectoryTextBox.Text.Length > 0 Then
            If Not System.IO.Directory.Exists(Me.DirectoryTextBox.Text) Then
               MsgBox("Der von Ihnen eingegebene Verzeichnispfad wird nicht oder nicht mehr vorhanden sein. Bitte prüfen Sie den eingegebenen Pfad.", MsgBoxStyle.Information, "")
               Exit Sub
            End If
         End If

         If (Me.StandardRadioButton.Checked = False And Me.DirectoryRadioButton.Checked = False) Then
            MsgBox("Bitte aktivieren Sie eine der Optionen - Standard Windows oder Verzeichnis - für die Druckausgabe der Vorsorge Kartei.", MsgBoxStyle.Information, "")
            Exit Sub
         End If

         ' The directory option needs a path, because an empty path skips both existence checks.
         If Me.DirectoryRadioButton.Checked = True And Me.DirectoryTextBox.Text.Length = 0 Then
            MsgBox("Der Verzeichnispfad ist nicht eingegeben! Bitte geben Sie den Verzeichnispfad ein, wenn Sie die Übersicht als Datei, abgelegt im Verzeichnis, ausgeben möchten. Sie können auch ein Verzeichnis über das Open rechts auswählen.", MsgBoxStyle.Information, "")
            Exit Sub
         End If
      End If

      ' When printing is unticked the path box is normally already empty, because unticking clears
      ' the directory radio button and its handler empties the box.
      If Me.DirectoryTextBox.Text.Length > 0 And Not System.IO.Directory.Exists(Me.DirectoryTextBox.Text) Then
         MsgBox("Der von Ihnen eingegebene Verzeichnispfad ist nicht vorhanden! Bitte prüfen Sie den eingegebenen Pfad.", MsgBoxStyle.Information, "")
         Exit Sub
      End If

      ' The result is set before closing so that the caller of ShowDialog gets OK and not the
      ' default Cancel.
      Me.DialogResult = DialogResult.OK

      Me.Close()
   End Sub

   Private Sub frmAmvVorKarteiMaLoeschen_Load(sender As Object, e As EventArgs) Handles Me.Load

      Try
         With Me
            .Font = gFntStd
            ' The form centers itself over its parent only when the shared positioning helper
            ' returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()
            Me.Icon = My.Resources.Icon_AU
            Me.OkButton.Image = My.Resources.TipText64.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            Me.CancelButton.Image = My.Resources.ButtonCancel64.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)

            Me.Labname.Font = gFntTtl2
            Me.Labname.ForeColor = AppGlobals.ButtonColor
            Me.CameraPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm
            Me.HintToolTip.SetToolTip(Me.CameraPictureBox, "Filmchen des Moduls anschauen")

            ' Path entry stays off unless the directory option is already selected when the form
            ' loads.
            If Not Me.DirectoryRadioButton.Checked Then
               Me.ChooseDirectoryButton.Enabled = False
               Me.DirectoryTextBox.Enabled = False
            End If
         End With
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, "")

      End Try

   End Sub

   Private Sub frmAmvVorKarteiMaLoeschen_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
      If e.KeyCode = Keys.F1 Then Hilfe.pdfNamedDest(Me.Name, "")
   End Sub

   Private Sub picF1_Click(sender As Object, e As EventArgs) Handles HelpPictureBox.Click
      lorreVel.Hilfe.pdfNamedDest(Me.Name)
   End Sub

   Private Sub picCam_Click(sender As Object, e As EventArgs) Handles CameraPictureBox.Click
      Hilfe.showFilm(Me.Name.ToString)
   End Sub

   Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
   End Sub

   Private Sub lLblArbMedVV_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ArbMedLinkLabel.LinkClicked
      clsIpv.startIpv("https://www.arbeitsmedizinische-vorsorge.de/", False)
   End Sub

   Private Sub ChkDrucken_CheckStateChanged(sender As Object, e As EventArgs) Handles PrintCheckBox.CheckStateChanged
      ' Clearing both radio buttons fires their CheckedChanged handlers, so an unticked box also
      ' empties and disables the path box.
      If Me.PrintCheckBox.Checked = False Then
         Me.StandardRadioButton.Checked = False
         Me.DirectoryRadioButton.Checked = False
         Me.PrintGroupBox.Enabled = False
      Else
         ' No radio button is reselected, so ticking the box again makes OK ask for a choice.
         Me.PrintGroupBox.Enabled = True
         Me.StandardRadioButton.Enabled = True
         Me.DirectoryRadioButton.Enabled = True
      End If

   End Sub

   Private Sub btnVerzeichnis_CheckedChanged(sender As Object, e As EventArgs) Handles DirectoryRadioButton.CheckedChanged

      ' The dialog is set up on both check and uncheck, but it is shown only when the button
      ' becomes checked.
      With Me.FolderDialog
         .SelectedPath = DatabaseUpdater.ReportFolderPath
         .ShowNewFolderButton = True
      End With

      If Me.DirectoryRadioButton.Checked Then
         Me.ChooseDirectoryButton.Enabled = True

         ' The folder dialog opens as soon as the option is selected; if it is cancelled, the text
         ' box keeps its old text and is still enabled for typing.
         If Me.FolderDialog.ShowDialog() = DialogResult.OK Then
            Me.DirectoryTextBox.Text = Me.FolderDialog.SelectedPath
            ' The remembered start folder changes only when FixedDocPath is False. The path box still
            ' gets the full selection.
            If Not DatabaseUpdater.FixedDocPath Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(Me.FolderDialog.SelectedPath)

         End If

         Me.DirectoryTextBox.Enabled = True

      Else

         ' Clearing the path when the option is deselected stops an old path from reaching the OK
         ' checks.
         Me.DirectoryTextBox.Text = ""

         Me.DirectoryTextBox.Enabled = False
      End If

   End Sub

   Private Sub btnStandard_CheckedChanged(sender As Object, e As EventArgs) Handles StandardRadioButton.CheckedChanged
      If Me.StandardRadioButton.Checked Then
         ' Choosing Standard empties the path, and Directory's own handler does the same when it
         ' becomes unchecked.
         Me.DirectoryTextBox.Text = ""
         Me.DirectoryTextBox.Enabled = False
         Me.ChooseDirectoryButton.Enabled = False
      End If
   End Sub

   Private Sub btnVerzWahl_Click(sender As Object, e As EventArgs) Handles ChooseDirectoryButton.Click
      With Me.FolderDialog
         .SelectedPath = DatabaseUpdater.ReportFolderPath
         .ShowNewFolderButton = True
      End With

      ' This lets the user reopen the folder choice without toggling the radio button, with the
      ' same start folder and the same rule for remembering it.
      If Me.FolderDialog.ShowDialog = DialogResult.OK Then
         Me.DirectoryTextBox.Text = Me.FolderDialog.SelectedPath
         If Not DatabaseUpdater.FixedDocPath Then DatabaseUpdater.ReportFolderPath = DocumentTools.GetDirectoryPart(Me.FolderDialog.SelectedPath)
      End If
   End Sub

   Private Sub frmAmvVorKarteiMaLoeschen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
      ' The location is saved on every close, whether through OK, Cancel or the window's close
      ' box.
      My.Settings.frmAmvVorKarteiMaLoeschen = Me.Location
      My.Settings.Save()
   End Sub
End Class
