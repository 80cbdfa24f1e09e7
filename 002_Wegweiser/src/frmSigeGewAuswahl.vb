' Shows a dialog where the user picks one entry from a combo box of ComboItem objects and hands
' the choice back through the public AuswahlText and AuswahlNr fields. Load clears both fields,
' and the first paint opens the drop-down list. A choice is stored either by the OK button or by
' committing a selection in the list. Committing in the list also sets DialogResult.OK and closes
' the form at once. The caller reads the two fields after the form has closed.
Imports lorreVel

Public Class frmSigeGewAuswahl

    ''' <summary>
    ''' If the form closes without a choice, these stay at the values set in Load: an empty string
    ''' and 0.
    ''' </summary>
    Public AuswahlText As String
    Public AuswahlNr As Integer

    ''' <summary>
    ''' Stays true until the first paint, so the list opens only once.
    ''' </summary>
    Dim bPaintDone As Boolean = True

    Private Sub frmFachtextUms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            'Layout
            Icon = My.Resources.Icon_WW
            AuswahlText = ""
            AuswahlNr = 0
            TitleLabel.Font = gFntTtl3
            TitleLabel.ForeColor = AppGlobals.ButtonColor

            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub btnAbbrechen_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        Me.Close()
    End Sub

    Private Sub bttnAuswahl_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Try
            Dim elem As AppGlobals.ComboItem
            ' Exit Sub skips the Close below, so the dialog stays open for a choice.
            If SelectionBox.SelectedIndex < 0 Then
                MsgBox("Bitte wählen Sie einen Stoff aus.", MsgBoxStyle.Exclamation, gcNameOfProgram)
                Exit Sub
            Else
                elem = CType(SelectionBox.Items(SelectionBox.SelectedIndex), AppGlobals.ComboItem)
            End If
            AuswahlText = elem.DisplayText
            ' If Value cannot convert to Integer, the error is reported. The form still closes,
            ' with AuswahlText already set.
            AuswahlNr = CInt(elem.Value)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
        Me.Close()
    End Sub

    Private Sub cboAuswahl_SelectionChanged(sender As Object, e As EventArgs) Handles SelectionBox.Click
        Try
            If SelectionBox.SelectedIndex >= 0 Then
                ' The tooltip repeats the selected item's text and is cleared when nothing is
                ' selected.
                ToolTipProvider.SetToolTip(SelectionBox, CType(SelectionBox.Items(SelectionBox.SelectedIndex), AppGlobals.ComboItem).DisplayText)
            Else
                ToolTipProvider.SetToolTip(SelectionBox, "")
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub frmFachtextUms_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, e, CInt(30 * DatabaseUpdater.UiScale), CInt(Me.Width / 3), 0, 0)

        ' Paint runs on every redraw. Without this flag the list would reopen each time.
        If bPaintDone Then
            SelectionBox.DroppedDown = True
            bPaintDone = False
        End If
    End Sub

    Private Sub frmFachtextUms_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Settings.Save()
    End Sub

    Private Sub cboAuswahl_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles SelectionBox.SelectionChangeCommitted
        Try
            ' A single pick in the list finishes the dialog, with no need to press OK.
            If SelectionBox.SelectedIndex > -1 Then
                Dim elem As AppGlobals.ComboItem = CType(SelectionBox.Items(SelectionBox.SelectedIndex), AppGlobals.ComboItem)
                AuswahlText = elem.DisplayText
                AuswahlNr = CInt(elem.Value)
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub frmFachtextUms_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Application.DoEvents()
    End Sub

End Class
