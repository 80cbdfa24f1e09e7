' Dialog for picking a start and an end date. OK closes it with DialogResult.OK only when the end
' date is not earlier than the start date; otherwise a notice is shown and the dialog stays open.
' Cancel, or an exception during that check, gives DialogResult.Cancel.
Option Explicit On

Imports lorreVel
Imports lorreVel.modShared

Public Class frmBalkenZeitauswahl

    Private BckVarl As Short
    Private kHoch As Short

    Sub New()

        BckVarl = CShort(30 * DatabaseUpdater.UiScale)
        ' Uses the form width as read before InitializeComponent runs.
        kHoch = CShort(Me.Width / 3)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        StartDatePicker.Davor = False
        EndDatePicker.Davor = False
        StartDatePicker.Datum.Format = DateTimePickerFormat.Short
        StartDatePicker.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
        EndDatePicker.Datum.Format = DateTimePickerFormat.Short
        EndDatePicker.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The background is painted by sbBckCol with the two values computed in the constructor.
        sbBckCol(Me, e, BckVarl, kHoch, 0, 0)
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Try
            ' Only a strictly earlier end date is rejected, so equal start and end dates close the
            ' dialog with OK.
            If EndDatePicker.Datum.Value < StartDatePicker.Datum.Value Then
                MsgBox("Das Anfangsdatum muss kleiner sein als das Enddatum.", MsgBoxStyle.Information, "Hinweis")
            Else
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            Me.DialogResult = DialogResult.Cancel
            clsJvErr.jvErr(ex, True, "", "", False, "Button OK gedrückt")
        End Try
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.Resources.Wegweiser_fuer_Wartung_Prueungenjpg
    End Sub

    Private Sub frmBalkenZeitauswahl_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Focus is set once the form is visible.
        StartDatePicker.Focus()
    End Sub
End Class
