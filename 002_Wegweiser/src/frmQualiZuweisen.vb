''' <summary>
''' A modal confirmation dialog for assigning a qualification, closing with Yes or No. The caller
''' sets Label and frmUsage before showing it. Load copies Label into the title and builds button
''' tooltips from frmUsage. The help icon and F1 use frmUsage to pick a help destination. On Shown,
''' at UI scales above 1, the three buttons are moved onto one row near the bottom edge.
''' </summary>
Public Class frmQualiZuweisen
    ''' <summary>
    ''' Horizontal offset for the background painting, scaled to the UI; a UiScale of 1.5 gives
    ''' 49.5, which the Short conversion rounds to 50.
    ''' </summary>
    Dim iXPos As Short = 33 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Computed once when the form is constructed, so resizing the form later does not change this
    ''' offset.
    ''' </summary>
    Dim iYPos As Short = Me.Width / 3
    Public Qualiname As String = ""
    ''' <summary>
    ''' Copied into TitleLabel only during Load, so it must be set before the form is shown.
    ''' </summary>
    Public Label As String = ""
    ''' <summary>
    ''' Wird für die Tooltips sowie für das Öffnen des korrekten Hilfetextes genutzt
    ''' </summary>
    Public frmUsage As Integer = 0

    Private Sub frmQualiZuweisen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If DatabaseUpdater.DebugMode = True Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            ' Falls back to standard centering on the parent when the shared helper returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            Me.Icon = My.Resources.favicon

            ' The thumbnail is half the scaled offsets, e.g. a ScaledOffsetX of 800 gives a
            ' 400-pixel-wide background.
            InfoPanel.BackgroundImage = My.Resources.bgForms.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            TitleLabel.Text = Me.Label

            ' Runs last in Load, so frmUsage must already be set by the caller.
            initTooltips()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Yes gets the long protection-level text and No gets the short category. Cases 3 to 5 leave
    ''' the No text empty, and values outside 1 to 6 leave both texts empty.
    ''' </summary>
    Private Sub initTooltips()
        Dim qBSchutzStufe As String = "", qBSchutzStufeText As String = ""
        Select Case Me.frmUsage
            Case 1
                qBSchutzStufe = "Unterweisung/Fachkraft"
                qBSchutzStufeText = "Schutzstufe 1: Personenbezogene Kommunikation mit einem Empfänger" & vbNewLine &
                                    "Zuweisung bzw. Versand des Angebots zur Qualifizierung an" & vbNewLine &
                                    "einen Empfänger innerhalb dieser Instanz."
            Case 2
                qBSchutzStufe = "Sachkunde/Weiterbildung"
                qBSchutzStufeText = "Schutzstufe 2: Personenbezogene Kommunikation einem Empfänger" & vbNewLine &
                                    "Zuweisung bzw. Versand des Angebots zur Qualifizierung an" & vbNewLine &
                                    "mehrere Empfänger innerhalb dieser Instanz."
            Case 3
                qBSchutzStufeText = "Schutzstufe 3: Anmeldung von Teilnehmer zur Qualifizierung bei einem" & vbNewLine &
                                    "bestimmten Anbieter. (mit Disclaimer)" & vbNewLine &
                                    "(Hiermit wird die Zuständigkeit für die Qualifizierung dem Anbieter übertragen.)"
            Case 4
                qBSchutzStufeText = "Schutzstufe 4: Anmeldung von Teilnehmer zur Qualifizierung unmittelbar bei" & vbNewLine &
                                    "einem Anbieter" & vbNewLine &
                                    "(Entspricht einer vollständigen Übergabe im Sinne des" & vbNewLine &
                                    "Delegationsprinzip und des Auftraggebermodells.)"
            Case 5
                qBSchutzStufeText = "TBD"
            Case 6
                qBSchutzStufe = "DGUV-Vorschrift/PSA"
                qBSchutzStufeText = "Schutzstufe 4: Anmeldung von Teilnehmer zur " & qBSchutzStufe & " Qualifizierung unmittelbar" & vbNewLine &
                                    "bei einem Anbieter. Abwicklung in vollständiger Übergabe im Sinne des" & vbNewLine &
                                    "Delegationsprinzip und des Auftraggebermodells."
        End Select
        HintToolTip.SetToolTip(YesButton, qBSchutzStufeText)
        HintToolTip.SetToolTip(NoButton, qBSchutzStufe)
        HintToolTip.SetToolTip(CancelButton, "Ihre Eingabe wird nicht zugewiesen.")
    End Sub
    Private Sub frmQualiZuweisen_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Called on every repaint with the offsets computed at construction.
        lorreVel.modShared.sbBckCol(Me, e, iXPos, iYPos, 0, 0)
    End Sub
    Private Sub btnNein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoButton.Click
        ' Setting DialogResult tells the caller which choice was made; Close then ends the modal
        ' loop.
        Me.DialogResult = DialogResult.No : Me.Close()
    End Sub
    Private Sub btnJa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YesButton.Click
        Me.DialogResult = DialogResult.Yes : Me.Close()
    End Sub
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles HelpPictureBox.Click
        Dim stmpFrmName As String = Me.Name
        ' Only usages 1, 3 and 4 add a suffix, e.g. usage 3 yields Me.Name followed by "(Gef)";
        ' any other usage opens the plain form name.
        Select Case frmUsage
            Case 1
                stmpFrmName = stmpFrmName & "(Thema/UBA)"
            Case 3
                stmpFrmName = stmpFrmName & "(Gef)"
            Case 4
                stmpFrmName = stmpFrmName & "(Maßn)"
        End Select
        lorreVel.Hilfe.pdfNamedDest(stmpFrmName)
    End Sub
    Private Sub onKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Dim stmpFrmName As String = Me.Name
            ' Same mapping as the help icon, so both entry points open the same help destination
            ' and must be kept in step.
            Select Case frmUsage
                Case 1
                    stmpFrmName = stmpFrmName & "(Thema/UBA)"
                Case 3
                    stmpFrmName = stmpFrmName & "(Gef)"
                Case 4
                    stmpFrmName = stmpFrmName & "(Maßn)"
            End Select
            lorreVel.Hilfe.pdfNamedDest(stmpFrmName, "")
            ' Marks F1 as handled so no other KeyUp processing acts on it.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on Shown, after layout has set the final height. Example: height 300, button height 30
    ''' and scale 1.5 give 300 - 30 - 66 = 204 as the shared Y. Each button keeps its X, and any
    ''' exception is ignored so the dialog still opens.
    ''' </summary>
    Private Sub resizeit(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If DatabaseUpdater.UiScale > 1 Then
                With Me
                    Dim sY As Integer = .Height - YesButton.Height - CInt(44 * DatabaseUpdater.UiScale)
                    Dim loc As Point = Nothing
                    loc.Y = sY
                    loc.X = YesButton.Location.X
                    YesButton.Location = loc

                    loc.X = NoButton.Location.X
                    NoButton.Location = loc
                    loc.X = CancelButton.Location.X
                    CancelButton.Location = loc
                End With
            End If
        Catch
        End Try
    End Sub
End Class
