' Handles row management for a timeline planning form: deleting a row, swapping a row with its
' neighbour, keeping row markers in place, and selecting timeline bars by dragging a rectangle.
' Each entry of Groups is one row and holds its number label, header combo box, delete, up and
' down buttons, two option panels and its bar entries. ScheduleGroups holds markers that point
' back to a row through groupIndex. The database record is read and written before the on-screen
' controls are moved or removed, and every row shift uses _rowHeight. The three mouse handlers
' share StatusLabel2 as the selection rectangle, with PanOffset and ResizeStart as its anchor
' point.
Imports lorreVel

Partial Public Class frmSigeSeldarioAlternative
    Inherits Form

    ''' <summary>
    ''' The form's horizontal scroll value decides whether the form, the timeline panel and the
    ''' header panel all go back to 1 together, which keeps the bar columns under their headers. The
    ''' form's vertical scroll value decides whether the content and timeline panels are reset
    ''' together, which keeps the row list level with the bars.
    ''' </summary>
    Public Sub Allesnachlinks()

        If HorizontalScroll.Value > 1 Then
            HorizontalScroll.Value = 1
            PanelTimeline.HorizontalScroll.Value = 1
            HeaderPanel.HorizontalScroll.Value = 1
        End If

        If VerticalScroll.Value > 1 Then
            ContentPanel.VerticalScroll.Value = 1
            PanelTimeline.VerticalScroll.Value = 1
        End If

    End Sub

    ''' <summary>
    ''' Deletes the row whose delete button raised the event. It asks for confirmation, updates or
    ''' deletes the row's record and its related records, then removes the row's controls, bars and
    ''' markers and moves every later row up by one row height.
    ''' </summary>
    Private Sub OnDeleteRowClicked(sender As Object, e As EventArgs)

        Try

            Dim Abm As Boolean = False
            Dim Ims As Boolean = False

            Dim posi As Integer = -1
            Dim but As Button
            but = sender

            ' The row is found by reference equality of the sending button. A sender that belongs
            ' to no row leaves posi at -1 and the method ends without asking anything.
            For i = 0 To Groups.Count - 1

                If Groups(i).deleteButton Is but Then
                    posi = i
                    Exit For
                End If

            Next

            If posi = -1 Then Exit Sub

            Dim Datenbank As New lorreVel.DBDaten(AppGlobals.FDB)

            ' Rows(0) assumes the lookup by rowId returns a record. If it returns none, the
            ' exception goes to the handler below before any dialog is shown.
            Datenbank.HoleDaten(ResourceStrings.LookupString(400086) & Groups(posi).rowId.ToString, True, False)

            Dim Daten As DataRow = Datenbank.Tabelle.Rows(0)

            Dim res As MsgBoxResult

            ' Only Yes continues. No and Cancel leave the database and the form unchanged.
            res = clsSigePlanTools.MsgBox_JaNeinAbbrechen(ResourceStrings.LookupString(77573) & Groups(posi).headerLabel.Text & ResourceStrings.LookupString(77678))

            If res = MsgBoxResult.Yes Then

                Ims = True
                ' The extra question is asked only when this field is exactly 1. Its answer, kept
                ' in Abm, is used later to decide between deleting the record and only resetting a
                ' field.
                If Not Daten(ResourceStrings.LookupString(91868)) Is DBNull.Value AndAlso CInt(Daten(ResourceStrings.LookupString(91868)).ToString) = 1 Then
                    res = MsgBox(ResourceStrings.LookupString(454255), MsgBoxStyle.YesNo, ResourceStrings.LookupString(453687))
                    If res = MsgBoxResult.Yes Then
                        Abm = True
                    End If
                End If

                ' The related records are loaded through a second DBDaten, so the main record in
                ' Datenbank stays loaded until it is saved.
                Dim Datenbank2 As New DBDaten(AppGlobals.FDB)
                Datenbank2.HoleDaten(ResourceStrings.LookupString(453648) & Groups(posi).rowId.ToString, True, False)

                If Datenbank2.AnzahlZeilen > 0 Then

                    res = MsgBox(ResourceStrings.LookupString(453733), MsgBoxStyle.YesNo, ResourceStrings.LookupString(407802))

                    ' Yes deletes every related record. No keeps them but sets both link fields to
                    ' DBNull. In both cases the changes are saved before the main record is
                    ' touched.
                    If res = MsgBoxResult.Yes Then
                        For k = 0 To Datenbank2.AnzahlZeilen - 1
                            Datenbank2.Tabelle.Rows(k).Delete()
                            bGanzAnders = True
                        Next
                        Datenbank2.Speichern()
                    Else
                        For j = 0 To Datenbank2.AnzahlZeilen - 1
                            Datenbank2.Tabelle.Rows(j)(ResourceStrings.LookupString(456602)) = DBNull.Value
                            Datenbank2.Tabelle.Rows(j)(ResourceStrings.LookupString(88858)) = DBNull.Value
                            bGanzAnders = True
                        Next
                        Datenbank2.Speichern()
                    End If
                End If

                ' A value of 0, or none, deletes the row outright. Otherwise the row is deleted only
                ' if the second question at 75 was confirmed; if not, it is kept and field 91846 is
                ' set to 0.
                If Daten(ResourceStrings.LookupString(91868)) Is DBNull.Value OrElse CInt(Daten(ResourceStrings.LookupString(91868)).ToString) = 0 Then
                    Datenbank.Tabelle.Rows(0).Delete()
                Else
                    If Abm Then
                        Datenbank.Tabelle.Rows(0).Delete()
                        bGanzAnders = True
                    Else
                        Datenbank.Tabelle.Rows(0)(ResourceStrings.LookupString(91846)) = 0
                        bGanzAnders = True
                    End If
                End If

                ' If this save throws, none of the control removal below runs, although the
                ' related records were already saved above.
                Datenbank.Speichern()

                For k = 0 To Groups(posi).entries.Count - 1
                    PanelTimeline.Controls.Remove(Groups(posi).entries(k).label)
                Next

                Dim toRemove As New List(Of RowMarker)

                ' Markers are first collected in toRemove and only then removed, because removing
                ' them from ScheduleGroups inside this For Each would invalidate the enumerator.
                For Each ma In ScheduleGroups

                    ' Markers are matched by groupIndex = posi here and by tnr - 1 further down.
                    ' This only works while each row's number label equals its list index plus
                    ' one.
                    If ma.groupIndex = posi Then
                        PanelTimeline.Controls.Remove(ma.markerLabel)
                        toRemove.Add(ma)
                    End If

                Next

                For Each l In toRemove
                    ScheduleGroups.Remove(l)
                Next

                Dim nr As Integer = Integer.Parse(Groups(posi).numberLabel.Text)

                ContentPanel.Controls.Remove(Groups(posi).numberLabel)

                ContentPanel.Controls.Remove(Groups(posi).headerLabel)
                ContentPanel.Controls.Remove(Groups(posi).deleteButton)
                ContentPanel.Controls.Remove(Groups(posi).upButton)
                ContentPanel.Controls.Remove(Groups(posi).downButton)
                ContentPanel.Controls.Remove(Groups(posi).optionPanel1)
                ContentPanel.Controls.Remove(Groups(posi).optionPanel2)

                ' The deleted row is still in Groups at this point, but its own number equals nr,
                ' so it is skipped. For example, deleting row 3 of 5 moves rows 4 and 5 up one row
                ' height and renumbers them to 3 and 4.
                For i = 0 To Groups.Count - 1

                    Dim tnr As Integer = Integer.Parse(Groups(i).numberLabel.Text)
                    If tnr > nr Then
                        Groups(i).numberLabel.Top -= _rowHeight
                        Groups(i).numberLabel.Text = (Integer.Parse(Groups(i).numberLabel.Text) - 1).ToString

                        Groups(i).headerLabel.Top -= _rowHeight
                        Groups(i).deleteButton.Top -= _rowHeight
                        Groups(i).upButton.Top -= _rowHeight
                        Groups(i).downButton.Top -= _rowHeight
                        Groups(i).optionPanel1.Top -= _rowHeight
                        Groups(i).optionPanel2.Top -= _rowHeight

                        For j = 0 To Groups(i).entries.Count - 1
                            Groups(i).entries(j).label.Top -= _rowHeight
                        Next

                        ' A marker on the shifting row (number tnr, so index tnr - 1) moves up
                        ' with the row. Its stored position is decreased by one and groupIndex
                        ' follows, so the marker stays matched after the row's number drops.
                        For Each m In ScheduleGroups
                            If m.groupIndex = tnr - 1 Then
                                m.markerLabel.Top -= _rowHeight

                                ' Datenbank2 is reused here and reloaded with each marker's record
                                ' in turn. Its earlier contents have already been saved.
                                Datenbank2.HoleDaten(ResourceStrings.LookupString(447102) & m.markerId.ToString, True, False)

                                Datenbank2.Tabelle.Rows(0)(ResourceStrings.LookupString(447065)) = CInt(Datenbank2.Tabelle.Rows(0)(ResourceStrings.LookupString(447065)).ToString) - 1

                                Datenbank2.Speichern()
                                bGanzAnders = True

                                m.groupIndex -= 1
                            End If
                        Next

                        ' Only rows with a positive rowId have a stored record whose position
                        ' field is decreased. Other rows are only moved on screen.
                        If Groups(i).rowId > 0 Then

                            Datenbank.HoleDaten(ResourceStrings.LookupString(456317) & Groups(i).rowId, True, False)
                            Datenbank.Tabelle.Rows(0)(ResourceStrings.LookupString(91862)) = CInt(Datenbank.Tabelle.Rows(0)(ResourceStrings.LookupString(91862)).ToString) - 1
                            Datenbank.Speichern()
                            bGanzAnders = True
                        End If

                    End If

                Next

                ' The row is removed from Groups only after all renumbering, because that loop
                ' reads Groups by the old indexes.
                Groups.RemoveAt(posi)
                ' After removal the new first row, if any is left, cannot move further up.
                If Groups.Count > 0 Then Groups(0).upButton.Enabled = False
                ' Each scale line spans the full height of all rows, so it loses one row height
                ' for the removed row.
                For i = 0 To DragStartY - 1
                    ScaleLines(i).Height -= _rowHeight
                Next
                ' ViewOffset serves as the count of header lines in use: the last one is hidden
                ' and the count drops by one.
                HeaderLines(ViewOffset - 1).Visible = False
                ViewOffset -= 1
                TitleLabel2.Height -= _rowHeight
                ' Scroll bars are refitted after the content and title have shrunk by one row.
                Scrollbalkenanpassen()

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the clicked row with the one above it. erstindex is the upper row and zweitindex is
    ''' the clicked row.
    ''' </summary>
    Private Sub OnMoveRowUpClicked(sender As Object, e As EventArgs)

        Try
            Dim but As Button
            but = sender

            Dim erstindex As Integer
            Dim zweitindex As Integer

            ' For the first row i is 0, so erstindex becomes -1 and the Groups access below throws
            ' into the handler. The delete path keeps that row's up button disabled.
            For i = 0 To Groups.Count - 1

                If Groups(i).upButton Is but Then

                    zweitindex = i
                    erstindex = i - 1
                    Exit For

                End If

            Next

            Dim dbb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sql As String

            ' The stored positions are written crosswise before the on-screen swap. For example,
            ' clicking row index 4 writes 3 into the record of row 4 and 4 into the record of row
            ' 3.
            sql = ResourceStrings.LookupString(447053) & erstindex.ToString & ResourceStrings.LookupString(447405) & Groups(zweitindex).rowId.ToString

            dbb.pfcSqlCmd(sql)

            sql = ResourceStrings.LookupString(447387) & (zweitindex).ToString & ResourceStrings.LookupString(447482) & Groups(erstindex).rowId.ToString

            dbb.pfcSqlCmd(sql)

            ' SwapRowEntries exchanges the rows' ids, texts, bars and markers but not the option
            ' panels. That is why the first checkbox of each option panel is swapped here by hand
            ' through zwboolq.
            SwapRowEntries(Groups(zweitindex), Groups(erstindex))

            Dim zwboolq As Boolean
            zwboolq = CType(Groups(erstindex).optionPanel1.Controls.Item(0), CheckBox).Checked
            CType(Groups(erstindex).optionPanel1.Controls.Item(0), CheckBox).Checked = CType(Groups(zweitindex).optionPanel1.Controls.Item(0), CheckBox).Checked
            CType(Groups(zweitindex).optionPanel1.Controls.Item(0), CheckBox).Checked = zwboolq

            zwboolq = CType(Groups(erstindex).optionPanel2.Controls.Item(0), CheckBox).Checked
            CType(Groups(erstindex).optionPanel2.Controls.Item(0), CheckBox).Checked = CType(Groups(zweitindex).optionPanel2.Controls.Item(0), CheckBox).Checked
            CType(Groups(zweitindex).optionPanel2.Controls.Item(0), CheckBox).Checked = zwboolq

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors OnMoveRowUpClicked with the clicked row as erstindex and the row below as
    ''' zweitindex. On the last row, zweitindex is past the end and the Groups access throws into
    ''' the handler.
    ''' </summary>
    Private Sub OnMoveRowDownClicked(sender As Object, e As EventArgs)

        Try
            Dim but As Button
            but = sender

            Dim erstindex As Integer
            Dim zweitindex As Integer

            For i = 0 To Groups.Count - 1

                If Groups(i).downButton Is but Then

                    erstindex = i
                    zweitindex = i + 1
                    Exit For

                End If

            Next

            Dim dbb As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sql As String

            sql = ResourceStrings.LookupString(447053) & erstindex.ToString & ResourceStrings.LookupString(447405) & Groups(zweitindex).rowId.ToString

            dbb.pfcSqlCmd(sql)

            sql = ResourceStrings.LookupString(447387) & (zweitindex).ToString & ResourceStrings.LookupString(447482) & Groups(erstindex).rowId.ToString

            dbb.pfcSqlCmd(sql)

            SwapRowEntries(Groups(zweitindex), Groups(erstindex))

            Dim zwboolq As Boolean
            zwboolq = CType(Groups(erstindex).optionPanel1.Controls.Item(0), CheckBox).Checked
            CType(Groups(erstindex).optionPanel1.Controls.Item(0), CheckBox).Checked = CType(Groups(zweitindex).optionPanel1.Controls.Item(0), CheckBox).Checked
            CType(Groups(zweitindex).optionPanel1.Controls.Item(0), CheckBox).Checked = zwboolq

            zwboolq = CType(Groups(erstindex).optionPanel2.Controls.Item(0), CheckBox).Checked
            CType(Groups(erstindex).optionPanel2.Controls.Item(0), CheckBox).Checked = CType(Groups(zweitindex).optionPanel2.Controls.Item(0), CheckBox).Checked
            CType(Groups(zweitindex).optionPanel2.Controls.Item(0), CheckBox).Checked = zwboolq

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Repositions one marker after its row has moved, but only when the marker's groupId equals
    ''' this row's rowId. Every other pairing is left untouched.
    ''' </summary>
    Private Sub UpdateMarkerPosition(ma As RowMarker, mb As ActivityRow)

        Try

            If ma.groupId = mb.rowId Then

                Dim int As Integer
                ' If parsing fails, int stays 0, so groupIndex becomes -1 and the Groups access
                ' below throws into the handler.
                Dim parsed As Boolean = Integer.TryParse(mb.numberLabel.Text, int)

                ma.groupIndex = int - 1

                ' The vertical offset depends on the marker's colour. With a header bottom of 100,
                ' red goes to 81, yellow to 84 and the grey 200,200,200 to 87. Any other colour
                ' keeps its Top.
                If ma.markerLabel.BackColor = Color.Red Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 - 4 '4
                If ma.markerLabel.BackColor = Color.Yellow Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 - 1 '1
                If ma.markerLabel.BackColor = Color.FromArgb(200, 200, 200) Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 + 2 '2

                Dim Datenbank As New lorreVel.DBDaten(AppGlobals.FDB)
                Datenbank.HoleDaten(ResourceStrings.LookupString(457419) & ma.markerId.ToString, True, False)
                ' The record stores the row number, which is one more than the zero-based
                ' groupIndex.
                Datenbank.Tabelle.Rows(0)(ResourceStrings.LookupString(37874)) = ma.groupIndex + 1
                Datenbank.Speichern()

                bRechtsanders = True

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Exchanges the contents of two rows while their controls stay where they are. Each control's
    ''' properties are copied through the temporary row yg, then the original Top values are put
    ''' back and the Names are exchanged, so position stays with the slot and content moves.
    ''' </summary>
    Private Sub SwapRowEntries(ByRef one As ActivityRow, ByRef two As ActivityRow)

        Dim yg As New ActivityRow

        Try

            yg.numberLabel = New Label
            yg.headerLabel = New ComboBox
            yg.deleteButton = New Button
            yg.upButton = New Button
            yg.downButton = New Button

            ' rowId is swapped first, so the UpdateMarkerPosition calls at the end match markers
            ' against the exchanged ids.
            yg.rowId = one.rowId
            one.rowId = two.rowId
            two.rowId = yg.rowId

            Dim vv As Integer
            Dim ww As Integer

            yg.numberLabel.Text = one.numberLabel.Text
            one.numberLabel.Text = two.numberLabel.Text
            two.numberLabel.Text = yg.numberLabel.Text

            vv = one.numberLabel.Top
            ww = two.numberLabel.Top
            Dim na As String = one.numberLabel.Name
            Dim nb As String = two.numberLabel.Name


            clsSigePlanTools.CopyLabel(two.numberLabel, yg.numberLabel)
            clsSigePlanTools.CopyLabel(one.numberLabel, two.numberLabel)
            clsSigePlanTools.CopyLabel(yg.numberLabel, one.numberLabel)

            one.numberLabel.Top = vv
            two.numberLabel.Top = ww
            one.numberLabel.Name = nb
            two.numberLabel.Name = na

            vv = one.headerLabel.Top
            ww = two.headerLabel.Top
            na = one.headerLabel.Name
            nb = two.headerLabel.Name



            ' The TextChanged handlers are detached while the combo boxes are copied, so the
            ' copies do not raise HandleComboTextChanged. They are attached again afterwards.
            RemoveHandler one.headerLabel.TextChanged, AddressOf HandleComboTextChanged
            RemoveHandler two.headerLabel.TextChanged, AddressOf HandleComboTextChanged

            clsSigePlanTools.CopyComboBox(two.headerLabel, yg.headerLabel, HintTip)
            clsSigePlanTools.CopyComboBox(one.headerLabel, two.headerLabel, HintTip)
            clsSigePlanTools.CopyComboBox(yg.headerLabel, one.headerLabel, HintTip)


            AddHandler one.headerLabel.TextChanged, AddressOf HandleComboTextChanged
            AddHandler two.headerLabel.TextChanged, AddressOf HandleComboTextChanged

            one.headerLabel.Top = vv
            two.headerLabel.Top = ww
            one.headerLabel.Name = nb
            two.headerLabel.Name = na

            vv = one.deleteButton.Top
            ww = two.deleteButton.Top
            na = one.deleteButton.Name
            nb = two.deleteButton.Name

            clsSigePlanTools.CopyButton(two.deleteButton, yg.deleteButton)
            clsSigePlanTools.CopyButton(one.deleteButton, two.deleteButton)
            clsSigePlanTools.CopyButton(yg.deleteButton, one.deleteButton)

            one.deleteButton.Top = vv
            two.deleteButton.Top = ww
            one.deleteButton.Name = nb
            two.deleteButton.Name = na


            vv = one.upButton.Top
            ww = two.upButton.Top
            na = one.upButton.Name
            nb = two.upButton.Name

            clsSigePlanTools.CopyButton(two.upButton, yg.upButton)
            clsSigePlanTools.CopyButton(one.upButton, two.upButton)
            clsSigePlanTools.CopyButton(yg.upButton, one.upButton)

            one.upButton.Top = vv
            two.upButton.Top = ww
            one.upButton.Name = nb
            two.upButton.Name = na


            vv = one.downButton.Top
            ww = two.downButton.Top
            na = one.downButton.Name
            nb = two.downButton.Name

            clsSigePlanTools.CopyButton(two.downButton, yg.downButton)
            clsSigePlanTools.CopyButton(one.downButton, two.downButton)
            clsSigePlanTools.CopyButton(yg.downButton, one.downButton)

            one.downButton.Top = vv
            two.downButton.Top = ww
            one.downButton.Name = nb
            two.downButton.Name = na

            vv += 5
            ww += 5

            ' The bar lists are exchanged through santfwe. Clearing one list before refilling it
            ' would lose its entries without that temporary copy.
            Dim santfwe As New List(Of GanttBar)

            For i = 0 To one.entries.Count - 1
                santfwe.Add(one.entries(i))
            Next
            one.entries.Clear()

            For i = 0 To two.entries.Count - 1
                one.entries.Add(two.entries(i))
            Next

            two.entries.Clear()

            For i = 0 To santfwe.Count - 1

                two.entries.Add(santfwe(i))

            Next

            ' Each moved bar takes its row index from its new row's number label minus one, and
            ' its Top sits 4 pixels below the header's Top.
            For i = 0 To one.entries.Count - 1
                one.entries(i).rowIndex = Integer.Parse(one.numberLabel.Text) - 1
                one.entries(i).label.Top = one.headerLabel.Top + 4
            Next

            For i = 0 To two.entries.Count - 1
                two.entries(i).rowIndex = Integer.Parse(two.numberLabel.Text) - 1
                two.entries(i).label.Top = two.headerLabel.Top + 4
            Next

            ' Every marker is checked against both rows. UpdateMarkerPosition moves only the
            ' markers whose groupId matches one of the two swapped rowIds.
            For Each ma In ScheduleGroups

                UpdateMarkerPosition(ma, one)
                UpdateMarkerPosition(ma, two)

            Next


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Starts a mouse press on the timeline: it records the screen cursor position, resolves what
    ''' was hit, clears any bar selection and, for the left button, opens a 1-by-1 selection
    ''' rectangle at the click point.
    ''' </summary>
    Private Sub OnSelectionMouseDown(sender As Object, e As EventArgs)
        Try

            Dim ev As MouseEventArgs = e

            ' Users with AccessLevel below 2 get no selection at all; the handler returns before
            ' anything is recorded.
            If AccessLevel < 2 Then

                Exit Sub

            Else

                DragStartX2 = System.Windows.Forms.Cursor.Position.X

            End If

            DragStartY2 = System.Windows.Forms.Cursor.Position.Y
            ' The screen coordinates stored in DragStartX2 and DragStartY2 are passed to
            ' DetermineClickTarget together with ContextGroupIndex and LastClickTime.
            DetermineClickTarget(DragStartX2, DragStartY2, ContextGroupIndex, LastClickTime)

            ' Both bar indexes are set to -1 so no earlier drag or context target carries over
            ' into this press.
            DragBarIndex = -1
            ContextBarIndex = -1

            ClearBarSelection()

            If ev.Button = MouseButtons.Left Then

                StatusLabel2.Visible = True
                StatusLabel2.Location = New System.Drawing.Point(ev.X, ev.Y)
                StatusLabel2.Height = 1
                StatusLabel2.Width = 1
                ' PanOffset and ResizeStart hold the fixed anchor corner, which
                ' OnSelectionMouseMove grows the rectangle from.
                PanOffset = ev.X
                ResizeStart = ev.Y
                StatusLabel2.BringToFront()


            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Resizes the selection rectangle while the left button is held, keeping the anchor corner
    ''' fixed.
    ''' </summary>
    Private Sub OnSelectionMouseMove(sender As Object, e As MouseEventArgs)

        Try

            If AccessLevel < 2 Then

                Exit Sub

            End If

            If StatusLabel2.Visible Then

                If e.Button = MouseButtons.Left Then

                    ' When the pointer is above the anchor, the top edge moves to the pointer. For
                    ' example, with an anchor at y 100, a pointer at 60 gives Top 60 and Height
                    ' 40, while a pointer at 130 gives Height 30 with Top unchanged. The
                    ' horizontal case works the same way.
                    If e.Y > ResizeStart Then
                        StatusLabel2.Height = e.Y - ResizeStart
                    Else
                        StatusLabel2.Location = New System.Drawing.Point(StatusLabel2.Location.X, (e.Y))
                        StatusLabel2.Height = ResizeStart - e.Y
                    End If

                    If e.X > PanOffset Then
                        StatusLabel2.Width = e.X - PanOffset
                    Else
                        StatusLabel2.Location = New System.Drawing.Point(e.X, StatusLabel2.Location.Y)
                        StatusLabel2.Width = PanOffset - e.X
                    End If

                End If


            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Ends a rectangle selection: every bar label that overlaps the rectangle is selected, and the
    ''' rectangle is then hidden whether or not it was showing.
    ''' </summary>
    Private Sub OnScrollUpdateSelection(sender As Object, e As EventArgs)

        Try

            If AccessLevel < 2 Then

                Exit Sub

            End If

            ' The rectangle is shifted by the timeline's AutoScrollPosition before it is compared
            ' with the bar labels.
            Dim undk As Point = PanelTimeline.AutoScrollPosition
            Dim undX As Integer
            Dim undY As Integer

            undY = undk.Y

            undk = PanelTimeline.AutoScrollPosition
            undX = undk.X

            If StatusLabel2.Visible Then

                For i = 0 To Groups.Count - 1

                    For Each x In Groups(i).entries

                        ' A bar is skipped when it lies completely left of, right of, above or
                        ' below the rectangle. Any bar that passes all four tests overlaps the
                        ' rectangle, even partly, and is added to the selection.
                        If x.label.Location.X + x.label.Width < StatusLabel2.Location.X + undX Then
                        ElseIf x.label.Location.X > StatusLabel2.Location.X + undX + StatusLabel2.Width Then
                        ElseIf x.label.Location.Y + x.label.Height < StatusLabel2.Location.Y + undY Then
                        ElseIf x.label.Location.Y > StatusLabel2.Location.Y + undY + StatusLabel2.Height Then
                        Else
                            SelectBar(x, True)

                        End If

                    Next

                Next

            End If

            ' Hiding the rectangle here means a later call does nothing until OnSelectionMouseDown
            ' shows it again.
            StatusLabel2.Visible = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
End Class
