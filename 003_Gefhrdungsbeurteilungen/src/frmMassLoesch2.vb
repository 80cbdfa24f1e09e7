' Asks a yes/no question in a modal dialog and reports the answer to the caller as OK or Cancel.
' The checkbox writes its state straight into the global gMassLoeAbfrage as soon as it changes,
' whichever button is pressed afterwards. F1 opens help for this form, and Escape closes it.
Imports lorreVel

Public Class frmMassLoesch2

    ''' <summary>
    ''' Clears AcceptButton after designer setup, so pressing Enter does not confirm the dialog.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        AcceptButton = Nothing

    End Sub

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SaveChoiceBox_CheckedChanged(sender As Object, e As EventArgs) Handles SaveChoiceBox.CheckedChanged
        ' The flag is set on every toggle, so it is kept even when the dialog is cancelled.
        gMassLoeAbfrage = SaveChoiceBox.Checked
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmX2_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                Hilfe.pdfNamedDest(Me.Name, "")
                Exit Sub
            Case Keys.Escape
                ' Escape closes without setting DialogResult, so a modal caller gets Cancel, the
                ' same as NoButton.
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' The second argument is a third of the width, rounded to Short, so a width of 600 gives 200.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        '26.05.2015 Ganzen Formularhintergrund bemalen
        modShared.sbBckCol(Me, e, CInt(35 * gScale), CShort(Width / 3), 0, 0)

    End Sub

    Private Sub frmX2_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = My.Resources.bdr
        Me.Font = gFntStd
        TitleLabel.Font = gFntStdBld
        SaveChoiceBox.Font = gFntStdSmall
    End Sub

    Private Sub HintLabel_Click(sender As Object, e As EventArgs) Handles HintLabel.Click

    End Sub
End Class
