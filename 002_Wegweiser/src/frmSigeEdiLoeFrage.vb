Option Explicit On

''' <summary>
''' Asks before the plan tree (TreeForm) clears a row of dates: Ja answers DialogResult.Yes,
''' Nein DialogResult.No. The caller sets the question (lblFrageLoeschenEigenHinweisLang), the
''' reason (lblBedUnterweis) and _type, the question asked: 1 for a period of the sequence,
''' 2 for a marked trade. "Diese Meldung nicht mehr anzeigen." switches off that question for
''' the session, as frmSigeClsGefLoesch does with its own.
''' </summary>
Public Class frmSigeEdiLoeFrage

    Public _type As Integer = 0

    Private bY1 As Int16 = CShort(35.0F * DatabaseUpdater.UiScale)
    Private bXMax As Int16 = CShort(Me.Width / 3)

    Private Sub frmSigeEdiLoeFrage_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()
            Icon = My.Resources.wege_64
            lblFrageLoeschenEigenHinweisLang.ForeColor = AppGlobals.ButtonColor
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub frmSigeEdiLoeFrage_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        lorreVel.modShared.sbBckCol(Me, e, bY1, bXMax, 0, 0.0)
    End Sub

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        NichtMehrFragen()
        DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        NichtMehrFragen()
        DialogResult = DialogResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checkbox only takes effect when one of the two buttons is clicked.
    ''' </summary>
    Private Sub NichtMehrFragen()
        If Not SaveCheckBox.Checked Then Exit Sub
        Select Case _type
            Case 1
                AppGlobals.TableNames.ShowTooltips = False
            Case 2
                AppGlobals.TableNames.EnableAuditLog = False
        End Select
    End Sub

    Private Sub frmSigeEdiLoeFrage_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

End Class
