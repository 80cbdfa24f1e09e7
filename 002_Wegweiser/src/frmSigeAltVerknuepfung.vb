''' <summary>
''' The question of the alternative SiGePlan when a link (trade, hazard, measure) is made or renamed:
''' take the linked entry over completely (answer 1) or only adapt this link (answer 2). The answer
''' goes to AppGlobals.TableNames.ReportRowCount (0 when the dialog is closed otherwise); with the box
''' ticked it is also kept in ReportColumnCount, and the callers then stop asking until the program
''' ends.
''' </summary>
Public Class frmSigeAltVerknuepfung

    Private bY1 As Int16 = CShort(35.0F * DatabaseUpdater.UiScale)
    Private bXMax As Int16 = CShort(Me.Width / 3)

    Private Sub frmSigeAltVerknuepfung_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()
            Icon = My.Resources.QuestionMark
            QuestionLabel.ForeColor = AppGlobals.ButtonColor
            AppGlobals.TableNames.ReportRowCount = 0
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub Antworten(ByVal antwort As Integer)
        AppGlobals.TableNames.ReportRowCount = antwort
        If RememberCheckBox.Checked Then AppGlobals.TableNames.ReportColumnCount = antwort
        Close()
    End Sub

    Private Sub TakeOverButton_Click(sender As Object, e As EventArgs) Handles TakeOverButton.Click
        Antworten(1)
    End Sub

    Private Sub AdaptButton_Click(sender As Object, e As EventArgs) Handles AdaptButton.Click
        Antworten(2)
    End Sub

    Private Sub frmSigeAltVerknuepfung_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        lorreVel.modShared.sbBckCol(Me, e, bY1, bXMax, 0, 0.0)
    End Sub

    Private Sub frmSigeAltVerknuepfung_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

End Class
