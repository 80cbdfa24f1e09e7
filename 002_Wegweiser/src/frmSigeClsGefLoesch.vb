' A yes/no dialog that stores the answer in AppGlobals.TableNames: Yes sets AllowDuplicateEntries
' to True and No sets it to False, then closes the form. If SaveCheckBox is ticked, either button
' also sets ConfirmOnExit to False. Load centers and styles the form and fixes the paint width
' that Paint uses to draw the background.
Option Explicit On

Public Class frmSigeClsGefLoesch

    ''' <summary>
    ''' Scales with UiScale, for example 35 at 1.0, or 52 at 1.5, since CShort rounds 52.5 to even.
    ''' </summary>
    Private bY1 As Int16 = CShort(35.0F * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Computed once when the form loads, so later resizing does not change this paint
    ''' boundary.
    ''' </summary>
    Private bXMax As Int16


    Private Sub frmSigeClsGefLoesch_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' A 600-pixel-wide form gives 200.
            bXMax = CShort(Me.Width / 3)
            If DatabaseUpdater.DebugMode Then
                Dim MeName As String = Me.Name
                DatabaseUpdater.IncrementEntryCount(MeName)
            End If
            ' CenterToParent is the fallback when pfcCenterFrm returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()

            Icon = My.Resources.wege_64
            ' The thumbnail is half the scaled offsets in each dimension.
            ImagePanel.BackgroundImage = My.Resources.appWegweiser.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            TitleLabel.Font = lorreVel.modShared.gFntTtl3
            TitleLabel.ForeColor = AppGlobals.ButtonColor
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, wwLocGlob.strTextmodShared)
        End Try
    End Sub

    Private Sub frmSigeClsGefLoesch_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        lorreVel.modShared.sbBckCol(Me, e, bY1, bXMax, 0, 0.0)
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        AppGlobals.TableNames.AllowDuplicateEntries = False
        ' ConfirmOnExit is only ever set to False here.
        If SaveCheckBox.Checked Then AppGlobals.TableNames.ConfirmOnExit = False
        Me.Close()
    End Sub

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        AppGlobals.TableNames.AllowDuplicateEntries = True
        If SaveCheckBox.Checked Then AppGlobals.TableNames.ConfirmOnExit = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Formular Hilfe (F1)
    ''' </summary>
    Private Sub frmSigeClsGefLoesch_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' Other keys do nothing.
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
            Return
        End If
    End Sub

    Private Sub frmSigeClsGefLoesch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Application.DoEvents()
    End Sub

End Class
