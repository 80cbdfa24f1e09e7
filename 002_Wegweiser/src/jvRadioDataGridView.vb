''' <summary>
''' Grid that imitates radio buttons in columns of type DataGridViewRadioButtonColumn: a selected
''' cell holds "X", an unselected one an empty string. A click on an empty radio cell empties every
''' radio cell in that row and marks the clicked one, so one choice per row remains; painting
''' replaces the text with a drawn button. Columns are recognised by type name only.
''' </summary>
Public Class jvRadioDataGridView
    Inherits DataGridView
    ''' <summary>
    ''' Column indices whose clicks skip the selection logic and whose radio cells are drawn with a
    ''' gray fill.
    ''' </summary>
    Public LiNicht As New List(Of Integer)
    'Stellt ein DataGridView bereit, welches einen RadioButton in den Zellen darstellt

    Private Property AutoScaleMode As System.Windows.Forms.AutoScaleMode

    Protected Overrides Sub OnCellClick(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If LiNicht.Contains(e.ColumnIndex) Then
                MyBase.OnCellClick(e)
                Exit Sub
            End If
            If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then 'Kein ColumnIndex -1 und kein RowIndex=-1
                Dim dgCell As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)
                Dim dgZelle As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)
                ' Clicking an already marked cell changes nothing, so a row cannot be cleared by
                ' clicking.
                If dgCell.OwningColumn.GetType.Name = "DataGridViewRadioButtonColumn" _
                    AndAlso dgCell.FormattedValue.ToString.Length = 0 Then
                    ' The clearing also covers radio columns listed in LiNicht.
                    For i As Integer = 0 To ColumnCount - 1
                        dgZelle = Me(i, e.RowIndex)
                        If dgZelle.OwningColumn.GetType.Name = "DataGridViewRadioButtonColumn" Then
                            dgZelle.Value = ""
                        End If
                    Next
                    dgCell.Value = "X"
                    dgCell.ToolTipText = ""
                End If
            End If
            MyBase.OnCellClick(e)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub


    Protected Overrides Sub OnCellPainting(ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Try
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then
                Select Case Columns.Item(e.ColumnIndex).GetType.Name
                    Case "DataGridViewRadioButtonColumn"
                        e.PaintBackground(e.CellBounds, True)
                        If LiNicht.Contains(e.ColumnIndex) Then
                            DataGridViewRadioButtonColumn.Painta(e.Graphics, e.CellBounds, (e.FormattedValue.ToString.Length > 0), True)
                        Else
                            DataGridViewRadioButtonColumn.Painta(e.Graphics, e.CellBounds, (e.FormattedValue.ToString.Length > 0), False)
                        End If
                        ' Handled stops the default painting from drawing the "X" text over the
                        ' button.
                        e.Handled = True

                End Select

            End If
            MyBase.OnCellPainting(e)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False)
        End Try

    End Sub

End Class
