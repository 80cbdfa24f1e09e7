' Shows a small dialog that asks whether to delete all entries, delete a single one, or cancel.
' Each button writes its choice into the public Result field and closes the form, so the caller
' reads Result once the form has closed. On load, the form centres itself, sets the panel colours,
' sets the date picker to today and scales the button icons. The hover handlers swap those icons
' through btnPics. Closing the form stores its position in the settings, and F1 opens the help.
Imports lorreVel

Public Class frmLoeschAbfrage

    ''' <summary>
    ''' Only the three button handlers set this, so closing the form any other way leaves the enum's
    ''' default zero value.
    ''' </summary>
    Public Result As enumLöschAuswahl

#Region "Form_Events"

    Private Sub frmLoeschAbfrage_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            If DatabaseUpdater.DebugMode Then
                Dim aufrufer As String = Me.Name
                DatabaseUpdater.IncrementEntryCount(aufrufer)
            End If
            ' Centres on the parent only when pfcCenterFrm reports False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            '----- hier das Icon angeben (nicht jpg): ------------
            Me.Icon = My.Resources.Icon2
            '------------------------------------------------------

            Panel1.BackColor = bCol
            Panel2.BackColor = tcol

            ' The date picker uses the short date pattern and starts at the current date and time.
            JvAusDatum.jvFormat = DatabaseUpdater.GetShortDatePattern()
            JvAusDatum.AnderesDatum = Nothing
            JvAusDatum.Davor = False
            JvAusDatum.Datum.Format = DateTimePickerFormat.Short
            JvAusDatum.Datum.Value = Now

            ' Each icon is scaled to ThumbnailSize square, and the colour name in its Tag stays
            ' with the image that the hover handlers pass on.
            BtnLoeschAlle.Image = My.Resources.e16_kill.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            BtnLoeschAlle.Image.Tag = "DarkGreen"
            BtnLoeschEinzeln.Image = My.Resources.e16_kill.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            BtnLoeschEinzeln.Image.Tag = "DarkGreen"
            BtnCancel.Image = My.Resources.b16_Cancel.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            BtnCancel.Image.Tag = "DarkRed"

        Catch ex As Exception
            ' The error is reported rather than rethrown, so the form still opens with whatever
            ' setup finished before the failure.
            clsJvErr.jvErr(ex, True, "", "", False, "frmLoeschAbfrage: Fehler bei Initialisierung! ")

        End Try

    End Sub

    Private Sub anymButton_MouseHover(sender As Object, e As EventArgs) Handles _
        BtnLoeschAlle.MouseHover, BtnLoeschEinzeln.MouseHover, BtnCancel.MouseHover
        Dim btn As Button = CType(sender, Button)
        ' getBtnPic gets the current image with True here and False on leave, and its return value
        ' replaces the button image.
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub anymButton_MouseLeave(sender As Object, e As EventArgs) Handles _
        BtnLoeschAlle.MouseLeave, BtnLoeschEinzeln.MouseLeave, BtnCancel.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub

    Private Sub BtnLoeschAlle_Click(sender As Object, e As EventArgs) Handles BtnLoeschAlle.Click
        Me.Result = enumLöschAuswahl.Alle
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Result = enumLöschAuswahl.Abbrechen
        Me.Close()
    End Sub

    Private Sub BtnLoeschEinzeln_Click(sender As Object, e As EventArgs) Handles BtnLoeschEinzeln.Click
        Me.Result = enumLöschAuswahl.Einzeln
        Me.Close()
    End Sub

    ''' <summary>
    ''' form-position im Konfig speichern. 
    ''' </summary>
    Private Sub frmLoeschAbfrage_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, whichever button was pressed, so the last position is always the
        ' one stored.
        My.Settings.frmLoeschAbfrage = Me.Location
        My.Settings.Save()
    End Sub

    Private Sub frmLoeschAbfrage_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode() = Keys.F1 Then
            ' Opens the help at the destination named after this form.
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub

    Private Sub frmLoeschAbfrage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Application.DoEvents()
    End Sub

#End Region

End Class
