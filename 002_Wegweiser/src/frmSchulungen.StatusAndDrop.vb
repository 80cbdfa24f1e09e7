' Manages the status area, grid selection, delete key, cell-click hints and file drops for the
' training form. UpdateStatusDisplay shows the same status text on StatusLabel and
' btnWeitereTeilnehmer, with matching tooltips, based on ActiveCheckBox and a lock flag.
' SyncRowSelection mirrors selected rows by index between dgTermine and SessionGrid. When files
' are dragged onto DragTargetButton, OnDragEnter first requires AccessLevel 2 or higher and a
' saved record. OnDragDrop then opens each file against ObjID and calls LoadButtonTexts to refresh
' the button.
Imports lorreVel.wwFile
Imports lorreVel.clsJvErr
Imports lorreVel.modGlobal
Imports lorreVel.modShared

Partial Public Class frmSchulungen
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Has three outcomes: checkbox checked, which ignores gesperrt; unchecked and locked; and
    ''' unchecked and unlocked. Only the locked case shows txtBasisDatum and sets a non-empty Tag.
    ''' </summary>
    Private Sub UpdateStatusDisplay(ByVal gesperrt As Boolean)


        Dim vTooltip As String = ""
        Dim vText As String = ""
        Dim vpos As Point

        If Not ActiveCheckBox.Checked Then

            vText = ResourceStrings.LookupString(369135)

            If gesperrt Then
                vTooltip = ResourceStrings.LookupString(360968)

                ' The warning colour goes on txtBasisDatum, not the label. The box is placed just
                ' behind the label further down, so it appears as a coloured frame around it.
                txtBasisDatum.BackColor = AppGlobals.WarningColor
                StatusLabel.ForeColor = Color.DarkBlue

                txtBasisDatum.Visible = True
                StatusLabel.Font = New Drawing.Font(btnAbbrechen.Font, FontStyle.Regular)
                StatusLabel.Tag = ResourceStrings.LookupString(366170)
            Else
                vTooltip = ResourceStrings.LookupString(361391)

                txtBasisDatum.Visible = False
                StatusLabel.BackColor = Nothing
                StatusLabel.ForeColor = Color.Black
                StatusLabel.Font = New Drawing.Font(btnAbbrechen.Font, FontStyle.Regular)
                StatusLabel.Tag = ""
            End If

            StatusLabel.Text = vText
            btnWeitereTeilnehmer.Text = vText

            Label41.Text = ResourceStrings.LookupString(361266)

        Else

            vText = ResourceStrings.LookupString(361263)

            vTooltip = ResourceStrings.LookupString(361244)

            txtBasisDatum.Visible = False
            StatusLabel.BackColor = Nothing
            StatusLabel.ForeColor = Color.Black
            StatusLabel.Font = New Drawing.Font(btnAbbrechen.Font, FontStyle.Regular)
            StatusLabel.Tag = ""

            StatusLabel.Text = vText
            btnWeitereTeilnehmer.Text = vText

            Label41.Text = ResourceStrings.LookupString(370591)

        End If

        HelpToolTip.SetToolTip(StatusLabel, vTooltip)

        HelpToolTip.SetToolTip(btnWeitereTeilnehmer, vTooltip)

        ' The box is moved in every branch, even while hidden. Example: a label at (100,50) sized
        ' 80x20 gives a box at (99,49) sized 82x22, leaving a one-pixel border on each side.
        vpos.X = StatusLabel.Location.X - 1
        vpos.Y = StatusLabel.Location.Y - 1

        txtBasisDatum.Location = vpos
        txtBasisDatum.Width = StatusLabel.Width + 2

        txtBasisDatum.Height = StatusLabel.Height + 2

    End Sub

    ''' <summary>
    ''' Copies selection by row index, so rows at the same index in both grids must belong together.
    ''' On tab 0, dgTermine is the source. On other tabs, CopyRowsToTemplate runs first and
    ''' SessionGrid is the source.
    ''' </summary>
    Private Sub SyncRowSelection(sender As Object, e As EventArgs)

        Try

            If TabControl1.SelectedIndex = 0 Then
                For ix As Integer = 0 To dgTermine.Rows.Count - 1
                    If dgTermine.Rows(ix).Selected = True Then
                        SessionGrid.Rows(ix).Selected = True
                    Else
                        SessionGrid.Rows(ix).Selected = False
                    End If
                Next ix
            Else
                Call CopyRowsToTemplate()
                For ix As Integer = 0 To SessionGrid.Rows.Count - 1

                    If SessionGrid.Rows(ix).Selected = True Then
                        dgTermine.Rows(ix).Selected = True
                    Else
                        dgTermine.Rows(ix).Selected = False
                    End If
                Next ix
            End If
        Catch ex As Exception
            ' Errors are passed to jvErr instead of being rethrown to the caller.
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Uses KeyUp, so one Delete release removes the selected rows once.
    ''' </summary>
    Private Sub OnDeleteKeyPressed(sender As Object, e As KeyEventArgs) Handles SessionGrid.KeyUp

        If e.KeyCode = Keys.Delete Then
            RemoveSelectedRows()
        End If

    End Sub


    Private Sub OnCellClick2(sender As Object, e As DataGridViewCellEventArgs)

        ' Nothing is shown while ParameterState is below 2. Only clicks in column 1 show a hint,
        ' and the text depends on ActiveCheckBox.
        If ParameterState < 2 Then Exit Sub

        If ActiveCheckBox.Checked Then

            If e.ColumnIndex = 1 Then
                MsgBox(ResourceStrings.LookupString(361281) & StatusLabel.Text & ResourceStrings.LookupString(360609), MsgBoxStyle.Information, ResourceStrings.LookupString(360577))
            End If

        Else

            If e.ColumnIndex = 1 Then
                MsgBox(ResourceStrings.LookupString(360674), MsgBoxStyle.Information, ResourceStrings.LookupString(360493))
            End If

        End If

    End Sub

    Private Sub OnDragEnter(sender As Object, e As DragEventArgs) Handles DragTargetButton.DragEnter

        Dim myRet As MsgBoxResult

        ' Returning without setting Effect refuses the drop, so DragDrop is not raised.
        If AccessLevel < 2 Then
            Exit Sub
        End If

        ' With no ObjID, there is no record to attach files to. The user may save now; a No answer
        ' or a failed SaveRecord rejects the drag.
        If ObjID = Nothing Then
            myRet = MsgBox(ResourceStrings.LookupString(98607), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If myRet = MsgBoxResult.Yes Then
                If Not SaveRecord() Then Exit Sub
            Else
                Exit Sub
            End If
        End If

        ' Only file-list drops are accepted; other data formats leave Effect unset.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If

    End Sub


    Private Sub OnDragDrop(sender As Object, e As DragEventArgs) Handles DragTargetButton.DragDrop

        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

        If files.Length > 0 Then


            ' Each non-empty path is opened against the current ObjID, and the button text is
            ' reloaded after every file.
            For Each vFile As String In files
                If vFile.Length > 0 Then
                    DocumentTools.OpenDocumentForm(vFile, ResourceStrings.LookupString(80083), ObjID)
                    LoadButtonTexts()
                End If
            Next
        End If
    End Sub


    Private Sub LoadButtonTexts()
        ' Element 0 of the returned array becomes the button text and element 1 the tooltip. CInt
        ' requires ObjID to convert to an integer.
        Dim vDok As String() = getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(80083), CInt(ObjID))
        Dim s As String
        With DragTargetButton
            s = vDok(0)
            .Text = s
            HelpToolTip.SetToolTip(DragTargetButton, vDok(1))
        End With
    End Sub
End Class
