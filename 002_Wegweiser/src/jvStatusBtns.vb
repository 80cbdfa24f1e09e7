' A user control that shows four status buttons in a single grid row, each with a fixed colour,
' tooltip, icon and click message. Load builds the four button columns, CellPainting colours each
' cell and draws its icon, and CellContentClick shows the message for the clicked column. Both
' handlers pick their case by column index 0 to 3 and address row 0 directly, so they rely on the
' columns built in Load and on the grid holding a first row.
Imports lorreVel.modShared

''' <date>23.11.2018</date> 
''' <para>Funktion: jv-Statusbuttons</para> 
Public Class jvStatusBtns
    ''' <summary>
    ''' Fill colours for the buttons: CellPainting gives column 1 green, column 2 yellow and column
    ''' 3 red.
    ''' </summary>
    Private colRed As Color = Color.FromArgb(255, 0, 0)
    Private colYellow As Color = Color.FromArgb(255, 255, 0)
    Private colGreen As Color = Color.FromArgb(0, 255, 0)
    Private colDarkRed As Color = Color.FromArgb(200, 0, 0)
    Private colDarkYellow As Color = Color.FromArgb(230, 230, 0)
    Private colDarkGreen As Color = Color.FromArgb(0, 200, 0)

    ''' <summary>
    ''' Parent must already be set when Load runs, since reading Parent.BackColor on Nothing throws
    ''' a NullReferenceException.
    ''' </summary>
    Private Sub jvStatusBtns_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.BackColor = Me.Parent.BackColor

        StatusGrid.BackgroundColor = tcol
        ' Clearing first leaves exactly the four columns added below, whatever columns the grid
        ' already had.
        StatusGrid.Columns.Clear()

        ' Indexes 0 to 3 here are the same column numbers the click and paint handlers switch on.
        For i As Integer = 0 To 3
            Dim dgvc As New DataGridViewButtonColumn
            With dgvc
                .DataPropertyName = i.ToString
                .Width = 31
                .DividerWidth = 2
                .Visible = True
                .Resizable = DataGridViewTriState.False
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Text = ""
                .FlatStyle = FlatStyle.System
                ' With an empty column Text, no button shows a caption; the icons come from
                ' CellPainting instead.
                .UseColumnTextForButtonValue = True
            End With
            StatusGrid.Columns.Add(dgvc)
        Next
    End Sub

    Private Sub StatusGrid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles StatusGrid.CellContentClick
        Select Case e.ColumnIndex
            Case 0
                MsgBox("Im Wirkungsbereich des Referenzbenutzers wurde seit dem letzten Monat keine neu eingetretene Mitarbeiter erfasst. ",
                    MsgBoxStyle.OkOnly, Nothing)
            Case 1
                MsgBox("Im Wirkungsbereich des Referenzbenutzers wurde seit dem letzten Monat keine neu zugewiesenen Mitarbeiter erfasst. ",
                    MsgBoxStyle.OkOnly, Nothing)
            Case 2
                MsgBox("Im Wirkungsbereich des Referenzbenutzers fand bisher seit 11.11.2019 keine Unterweisung statt. ",
                    MsgBoxStyle.OkOnly, Nothing)
            Case 3
                MsgBox("Für diese Stelle wurde kein Arbeitsplatzbezug eingetragen. ",
                    MsgBoxStyle.OkOnly, Nothing)
        End Select
        ' Deselects the clicked cell in row 0 afterwards so no selection highlight stays on the
        ' button.
        StatusGrid.Rows(0).Cells(e.ColumnIndex).Selected = False
    End Sub

    Private Sub StatusGrid_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles StatusGrid.CellPainting
        ' Icon edge length grows more slowly than the UI scale; UiScale 1 gives 15 - 0 = 15, and
        ' UiScale 2 gives 30 - 9 = 21.
        Dim icoSize As Integer = CInt(15.0F * DatabaseUpdater.UiScale) - CInt(9.0F * DatabaseUpdater.UiScale - 9.0F)
        Dim ico As Image

        ' Column 0 leaves e.Handled unset, so the grid's default painting draws it in the light
        ' grey set here, with no icon.
        If e.ColumnIndex = 0 Then 'Status neue Unterweisung
            StatusGrid.Rows(0).Cells(0).ToolTipText = "Es wurden keine neu beginnenden Personen seit dem letzten Monat erfasst!"
            StatusGrid.Rows(0).Cells(0).Style.BackColor = Color.LightGray
        End If

        'neue zugewiesene Personen Button
        If e.ColumnIndex = 1 Then
            StatusGrid.Rows(0).Cells(1).Style.BackColor = colGreen
            StatusGrid.Rows(0).Cells(1).ToolTipText = "Neu zugewiesene Mitarbeiter im letzten Monat"
            ' The whole cell is painted first, using the back colour set just above, so the icon
            ' is drawn on top of the coloured button.
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)

            ' The resource is reduced to a ThumbnailSize-square thumbnail and then scaled again to
            ' icoSize when drawn, 7 pixels from the left and 3 from the top.
            Using src As Image = My.Resources.vxs
                ico = src.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            End Using

            e.Graphics.DrawImage(ico, e.CellBounds.Left + 7, e.CellBounds.Top + 3,
                                 icoSize, icoSize)
            ico.Dispose()
            ' Marking the event handled stops the default painting from drawing over the icon.
            e.Handled = True
        End If

        If e.ColumnIndex = 2 Then 'Status Unterweisungstermine
            StatusGrid.Rows(0).Cells(2).Style.BackColor = colYellow
            StatusGrid.Rows(0).Cells(2).ToolTipText = "Bitte klicken Sie auf das Icon dieses Items. Es öffnet sich anschließend ein Dialog zur Information über aktuelle Mitarbeiter und vergangene Unterweisungen."
            'Folgende Zeile (ohne Paint Handle und Graphics) sorgt fuer einen gelb-en Button
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            Using src As Image = My.Resources.vxz
                ico = src.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            End Using
            e.Graphics.DrawImage(ico, e.CellBounds.Left + 7, e.CellBounds.Top + 3,
                                 icoSize, icoSize)
            ico.Dispose()
            e.Handled = True
        End If
        'Info-Button
        If e.ColumnIndex = 3 Then
            ' e.ColumnIndex is 3 inside this branch, so this addresses the same cell as a literal
            ' index 3.
            StatusGrid.Rows(0).Cells(e.ColumnIndex).Style.BackColor = colRed
            StatusGrid.Rows(0).Cells(e.ColumnIndex).ToolTipText = "Diesem Arbeitsplatz wurde keine Person zugeordnet. Bitte Sie klicken, um für eine individuelle Neuzuordnung und Unterweisung aufzurufen."
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            Using src As Image = My.Resources.vxx
                ico = src.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            End Using
            e.Graphics.DrawImage(ico, e.CellBounds.Left + 7, e.CellBounds.Top + 3,
                                 icoSize, icoSize)
            ico.Dispose()
            e.Handled = True
        End If
    End Sub
End Class
