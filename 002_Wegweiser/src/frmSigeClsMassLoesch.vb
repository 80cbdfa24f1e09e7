' A yes/no dialog whose buttons set flags on AppGlobals.TableNames and then close it. The caller
' sets FuerAlternative before showing it, which decides which flags the buttons write. Load sets
' the icon, the thumbnail and the title style; Paint draws the background through sbBckCol with
' the xo and yo offsets; F1 opens help under the form's name.
Imports lorreVel


Public Class frmSigeClsMassLoesch
    Private xo As Int16 = 35 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Taken from the form width at field initialization, before the constructor body runs.
    ''' </summary>
    Private yo As Int16 = Me.Width / 3
    Public FuerAlternative As Boolean

    Private Sub frmSigeClsMassLoesch_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try
            With Me
                If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(.Name)
                ' Falls back to centering on the parent when pfcCenterFrm returns False.
                If ModGlobal.pfcCenterFrm(Me, "") = False Then .CenterToParent()

                .Icon = My.Resources.Wegweiser
                Panel1.BackgroundImage = My.Resources.Icon.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                TitleLabel2.Font = gFntTtl3
                TitleLabel2.ForeColor = AppGlobals.ButtonColor
            End With


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Fehler in Form_load: frmSigeClsMassLoesch")
        End Try


    End Sub

    Private Sub frmSigeClsMassLoesch_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, xo, yo, 0, 0)
    End Sub

    Private Sub btnJa_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        ' In alternative mode Yes changes nothing and only closes the dialog.
        If Not FuerAlternative Then
            AppGlobals.TableNames.ShowStartupHints = True
            If SaveCheckBox.Checked Then
                AppGlobals.TableNames.AutoSaveEnabled = False
            End If
        End If
        Me.Close()
    End Sub
    Private Sub bntNein_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        If Not FuerAlternative Then
            AppGlobals.TableNames.ShowStartupHints = False
            If SaveCheckBox.Checked Then
                AppGlobals.TableNames.AutoSaveEnabled = False
            End If
        Else
            ' Here the checkbox clears ShowStatusBar instead of AutoSaveEnabled; if it is
            ' unchecked, No changes nothing.
            If SaveCheckBox.Checked Then
                AppGlobals.TableNames.ShowStatusBar = False
            End If
        End If
        Me.Close()
    End Sub
    Private Sub frmSigeClsMassLoesch_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub xfrmSigeClsMassLoesch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
