' A form that shows a wait cursor from load until closing, paints its background through the
' shared sbBckCol routine on every repaint, passes its height to DatabaseUpdater.ApplyUiScale once
' first shown, and disposes the tColBrush and bColBrush brushes when it closes.
Imports lorreVel.modShared

Public Class frmSplash

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' The last four arguments come from the current size, recomputed on each paint, so they
        ' follow resizes: a 900-wide, 760-high form passes CInt(760 / 7.6) = 100 and CInt(900 / 3)
        ' = 300.
        sbBckCol(Me, e, CInt(Height / 7.6), CInt(Width / 3), 0, 0)
    End Sub

    Private Sub frmSplash_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The IsNot Nothing guards skip Dispose for a brush that is not set, so closing does not
        ' throw on it.
        If tColBrush IsNot Nothing Then tColBrush.Dispose()
        If bColBrush IsNot Nothing Then bColBrush.Dispose()

        Cursor = Cursors.Default

    End Sub

    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles Me.Load

        Icon = My.Resources.vzk
        TitleLabel.ForeColor = AppGlobals.HeaderColor
        SubtitleLabel.ForeColor = Color.Black

        Cursor = Cursors.WaitCursor

    End Sub

    Private Sub frmSplash_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        DatabaseUpdater.ApplyUiScale(Size.Height)

    End Sub

End Class
