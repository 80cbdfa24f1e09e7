' Context-menu and keyboard commands for a timeline of bars grouped into rows: deleting, copying
' and pasting, recoloring, scrolling and moving bars. Commands work on the shared SelectedBars
' list, or on the bar addressed by ContextGroupIndex and ContextBarIndex, which is selected first.
' Each change is written per bar through a DBDaten instance and Speichern, and bRechtsanders is
' set to True after each save. Pasting needs a prior copy, because CopySelection fills
' TimeSpanItems and PasteEntries consumes and clears it. Every handler routes exceptions to
' clsJvErr.jvErr, so a failure ends the command without propagating.
Option Explicit On
Option Strict On


Imports lorreVel
Imports ResourceStrings

Partial Public Class frmSigeSeldarioAlternative
   Inherits Form

   ''' <summary>
   ''' Asks for confirmation before deleting every selected bar, with one prompt for a single bar
   ''' and another for several; only a Yes answer proceeds. When nothing is selected, an information
   ''' box is shown and nothing else happens.
   ''' </summary>
   Private Sub DeleteSelected()
      Try
         Dim answer As MsgBoxResult = MsgBoxResult.No
         If SelectedBars.Count = 0 Then
            MsgBox(LookupString(448051), MsgBoxStyle.Information, LookupString(29299))
            Exit Sub
         End If
         If SelectedBars.Count = 1 Then
            answer = MsgBox(LookupString(448024), MsgBoxStyle.YesNo, LookupString(188186))
         ElseIf SelectedBars.Count > 0 Then
            answer = MsgBox(LookupString(188358), MsgBoxStyle.YesNo, LookupString(188186))
         End If
         If Not (answer = MsgBoxResult.Yes) Then
            Exit Sub
         End If
         ' DeleteEntry removes bars from their row's entries and from the panel, not from
         ' SelectedBars, so this loop is not disturbed; the list is cleared afterwards.
         For Each bar As GanttBar In SelectedBars
            DeleteEntry(bar)
         Next

         ' The scroll positions are read after the deletions but before CheckZoom(). When it returns
         ' True they are clamped to the new Maximum, because a shorter plan would otherwise make
         ' the Value assignment throw ArgumentOutOfRangeException.
         Dim horizontalValue As Int32 = HorizontalScroll.Value
         Dim verticalValue As Int32 = VerticalScroll.Value
         If CheckZoom() Then
            If horizontalValue > HorizontalScroll.Maximum Then
               HorizontalScroll.Value = HorizontalScroll.Maximum
            Else
               HorizontalScroll.Value = horizontalValue
            End If
            ' The header and content panels are set to the same values as the form's scrollbars so
            ' all views stay aligned.
            PanelTimeline.HorizontalScroll.Value = HorizontalScroll.Value
            HeaderPanel.HorizontalScroll.Value = HorizontalScroll.Value
            If verticalValue > VerticalScroll.Maximum Then
               VerticalScroll.Value = VerticalScroll.Maximum
            Else
               VerticalScroll.Value = verticalValue
            End If
            PanelTimeline.VerticalScroll.Value = VerticalScroll.Value
            ContentPanel.VerticalScroll.Value = VerticalScroll.Value
         End If

         SelectedBars.Clear()
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Deletes one bar's database row first and only then removes its label and its entry in Groups.
   ''' If loading or saving throws, the handler catches it and the bar stays on screen.
   ''' </summary>
   Private Sub DeleteEntry(bar As GanttBar)

      Try
         Dim data As New DBDaten(AppGlobals.FDB)
         data.HoleDaten(LookupString(448093) & bar.dbId, True, False)
         ' The query built from the bar's dbId is expected to return the bar's row at index 0; an
         ' empty result throws here.
         Dim row As DataRow = data.Tabelle.Rows(0)
         row.Delete()
         data.Speichern("", Nothing)
         bRechtsanders = True

         PanelTimeline.Controls.Remove(bar.label)
         Groups(bar.rowIndex).entries.Remove(bar)
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try

   End Sub

   Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles mnuLoeschen.Click
      DeleteSelected()
   End Sub

   Private Sub ShowInfoMessage(sender As Object, e As EventArgs) Handles mnuInfo.Click
      Try
         MsgBox(LookupString(70290), MsgBoxStyle.Information, LookupString(29299))
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try

   End Sub

   ''' <summary>
   ''' Selects the right-clicked bar, then adds every selected bar to TimeSpanItems, skipping bars
   ''' already there, so repeated copies do not duplicate entries before a paste.
   ''' </summary>
   Private Sub CopySelection(sender As Object, e As EventArgs) Handles mnuKopieren.Click
      Try
         Dim currentBar As GanttBar = Groups(ContextGroupIndex).entries(ContextBarIndex)
         SelectBar(currentBar, True)
         For i As Int32 = 0 To SelectedBars.Count - 1
            Dim bar As GanttBar = SelectedBars(i)
            If Not TimeSpanItems.Contains(bar) Then TimeSpanItems.Add(bar)
         Next
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try

   End Sub


   ''' <summary>
   ''' Creates a new bar in the right-clicked row for each copied bar, with the same color and
   ''' dates, and inserts a database row for it. An empty TimeSpanItems throws at the first index
   ''' and goes to the handler.
   ''' </summary>
   Private Sub PasteEntries(sender As Object, e As EventArgs) Handles mnuEinfuegen.Click
      Try
         ' Only the first copied bar's row is compared with the target row, so pasting into that
         ' row is refused with a warning.
         Dim sameRow As Boolean = ContextGroupIndex = TimeSpanItems(0).rowIndex
         If sameRow Then
            MsgBox(LookupString(138301), MsgBoxStyle.Exclamation, LookupString(29299))
            Exit Sub
         End If
         For Each source As GanttBar In TimeSpanItems
            Dim newBar As New GanttBar
            newBar.label = New LabelMitBorderColor(PanelTimeline)
            ' The new label takes its settings from LabelDummyBar, with OnBarMouseDown wired in by
            ' CopyLabel; the remaining mouse handlers and the context menu are added below.
            clsSigePlanTools.CopyLabel(LabelDummyBar, newBar.label, New MouseEventHandler(AddressOf OnBarMouseDown))

            newBar.label.BackColor = source.color
            AddHandler newBar.label.MouseUp, AddressOf OnBarMouseUp
            AddHandler newBar.label.MouseMove, AddressOf OnBarMouseMove
            AddHandler newBar.label.MouseLeave, AddressOf HideDragLabel
            newBar.label.ContextMenuStrip = ItemMenu

            newBar.color = source.color
            newBar.rowIndex = ContextGroupIndex
            newBar.startDate = source.startDate
            newBar.displayStartDate = newBar.startDate
            newBar.endDate = source.endDate
            newBar.displayEndDate = newBar.endDate
            ' The bar is placed 4 pixels below the top of the target row's header label.
            newBar.label.Top = Groups(ContextGroupIndex).headerLabel.Top + 4
            ' labelLeft and labelWidth record the copied label's values before PositionBar runs.
            newBar.labelLeft = newBar.label.Left
            newBar.labelWidth = newBar.label.Width
            Dim row As DataRow
            Dim data As New DBDaten(AppGlobals.FDB)
            data.HoleDaten(LookupString(91850), True, False)
            row = data.Tabelle.NewRow
            row(LookupString(36882)) = newBar.startDate.Date
            row(LookupString(36870)) = newBar.endDate.Date
            row(LookupString(36876)) = clsSigePlanTools.ColorToUInteger(newBar.color)
            row(LookupString(452951)) = Groups(ContextGroupIndex).rowId

            data.Tabelle.Rows.Add(row)
            data.Speichern("", Nothing)

            bRechtsanders = True

            ' The new bar's dbId is read from the first row of the table after Speichern, and the
            ' label name is built from it.
            newBar.dbId = CInt(data.Tabelle.Rows(0)(LookupString(36977)).ToString)
            newBar.label.Name = LookupString(75023) & newBar.dbId
            PositionBar(newBar, RangeStart)


            Dim targetRow As ActivityRow = Groups(ContextGroupIndex)
            targetRow.entries.Add(newBar)
         Next
         ' The copy buffer and the selection are emptied, so a second paste needs a new copy.
         TimeSpanItems.Clear()
         ClearBarSelection()
         SelectedBars.Clear()
         bRechtsanders = True
         PanelTimeline.Update()
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try
   End Sub

   Private Sub HandleSelectionChanged(sender As Object, e As EventArgs) Handles mnuBalkenAuswaehlen.Click
      Try
         ' A ContextBarIndex of -1 means no bar was under the context menu, so nothing is
         ' selected.
         If ContextBarIndex > -1 Then
            SelectBar(Groups(ContextGroupIndex).entries(ContextBarIndex), True)
         End If
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try

   End Sub

   Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles mnuAuswahlAufheben.Click
      ClearBarSelection()
   End Sub

   ''' <summary>
   ''' Selects the right-clicked bar and then recolors the whole selection.
   ''' </summary>
   Private Sub PickColor(sender As Object, e As EventArgs) Handles mnuFarbeWaehlen.Click
      Dim currentBar As GanttBar = Groups(ContextGroupIndex).entries(ContextBarIndex)
      SelectBar(currentBar, True)
      ApplyColorToSelection()
   End Sub

   ''' <summary>
   ''' Opens ColorPicker only when bars are selected; cancelling the dialog leaves everything
   ''' unchanged. Each bar's label and color field change in memory, but only bars with a dbId above
   ''' 0 are written back, with one DBDaten instance reused for each load and save.
   ''' </summary>
   Private Sub ApplyColorToSelection()
      Try
         If SelectedBars.Count = 0 Then
            MsgBox(LookupString(187987), MsgBoxStyle.Information, LookupString(29299))
            Exit Sub
         End If
         If ColorPicker.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

         Dim data As New DBDaten(AppGlobals.FDB)
         Dim selectedColor As Color = ColorPicker.Color
         For Each bar As GanttBar In SelectedBars
            bar.label.BackColor = selectedColor
            bar.color = selectedColor
            If bar.dbId > 0 Then
               data.HoleDaten(LookupString(448430) & bar.dbId, True, False)
               data.Tabelle.Rows(0)(LookupString(36876)) = clsSigePlanTools.ColorToUInteger(selectedColor)
               data.Speichern("", Nothing)
               bRechtsanders = True
            End If
         Next
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try
   End Sub


   Private Sub OnApplyColorClick(sender As Object, e As EventArgs) Handles mnuFarbeUebernehmen.Click
      ApplyColorToSelection()
   End Sub

   ''' <summary>
   ''' Snaps the end position Start + Länge to the nearest multiple of Teiler shifted by Offset, and
   ''' returns through Intervall how many Teiler steps lie between Start and that point. Example:
   ''' Start 10, Länge 20, Teiler 7, Offset 3 gives end 27, 27/7 = 3.857 rounded to 4, snapped 4*7+3
   ''' = 31, Intervall CInt(21/7) = 3. CInt rounds halves to even, so 2.5 becomes 2.
   ''' </summary>
   Private Function SnapToGrid(Start As Int32, Länge As Int32, Teiler As Int32,
                        ByRef Intervall As Int32,
                        Optional Offset As Int32 = 0) As Int32
      Dim endPosition As Int32 = Start + Länge - Offset
      Dim snapped As Int32 = CInt(endPosition / Teiler) * Teiler + Offset
      Intervall = CInt((snapped - Start) / Teiler)
      Return snapped
   End Function

   ''' <summary>
   ''' Scrolling is delegated to Scrollbalkenneu together with the panels it must keep in step.
   ''' </summary>
   Private Sub OnHorizontalScroll(sender As Object, e As ScrollEventArgs) Handles HorizontalScroll.Scroll
      Scrollbalkenneu.AltHorizontalscrollen(e, HorizontalScroll, PanelTimeline, HeaderPanel)
   End Sub

   Private Sub OnVerticalScroll(sender As Object, e As ScrollEventArgs) Handles VerticalScroll.Scroll
      Scrollbalkenneu.AltVertikalscrollen(e, VerticalScroll, PanelTimeline, ContentPanel)
   End Sub

   ''' <summary>
   ''' Scrolls the form's bar and both panels to the top, only when the vertical range is not empty.
   ''' </summary>
   Public Sub Nachoben()
      Try
         If VerticalScroll.Maximum > VerticalScroll.Minimum Then
            VerticalScroll.Value = 1
            ContentPanel.VerticalScroll.Value = 1
            PanelTimeline.VerticalScroll.Value = 1


            PanelTimeline.Update()
            ContentPanel.Update()
         End If

      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try

   End Sub

   ''' <summary>
   ''' Each scrollbar is set to its own Maximum, because the panels' ranges can differ from the
   ''' form's scrollbar.
   ''' </summary>
   Public Sub Nachunten()
      Try
         If VerticalScroll.Maximum > VerticalScroll.Minimum Then
            VerticalScroll.Value = VerticalScroll.Maximum
            ContentPanel.VerticalScroll.Value = ContentPanel.VerticalScroll.Maximum
            PanelTimeline.VerticalScroll.Value = PanelTimeline.VerticalScroll.Maximum


            PanelTimeline.Update()
            ContentPanel.Update()
         End If

      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try
   End Sub
   ''' <summary>
   ''' Keyboard dispatcher: Ctrl+Tab and Ctrl+Shift+Tab call Combotextverschieben with True and
   ''' False, PageUp and PageDown jump to the top and bottom, arrows move bars or the plan, Delete
   ''' deletes and F1 opens help. The checks are independent Ifs, so one key can trigger more than
   ''' one action.
   ''' </summary>
   Private Sub OnKeyDown(sender As Object, e As KeyEventArgs)
      Try
         If e.KeyCode = Keys.Tab Then
            If e.Control And Not e.Shift Then Combotextverschieben(True)
            If e.Control And e.Shift Then Combotextverschieben(False)
         End If

         If e.KeyCode = Keys.PageDown Then
            Nachunten()
            e.Handled = True
         End If

         If e.KeyCode = Keys.PageUp Then
            Nachoben()
            e.Handled = True
         End If

         ' MousePosition is in screen coordinates, so it is converted to PanelTimeline coordinates
         ' before the hit test on VolumeTrack.
         Dim mousePoint As Point = New Point(MousePosition.X, MousePosition.Y)
         If SelectedBars.Count > 0 Then
            Dim moved As Boolean = False
            ' Ctrl+Left and Ctrl+Right move both display dates of every selected bar by one day;
            ' Shift+Left and Shift+Right change only the display end date.
            If (e.KeyCode = Keys.Left) And e.Control = True And e.Shift = False Then
               For Each bar As GanttBar In SelectedBars
                  bar.displayEndDate = bar.displayEndDate.AddDays(-1)
                  bar.displayStartDate = bar.displayStartDate.AddDays(-1)
                  moved = True
               Next
            End If
            If (e.KeyCode = Keys.Right) And e.Control = True And e.Shift = False Then
               For Each bar As GanttBar In SelectedBars
                  bar.displayEndDate = bar.displayEndDate.AddDays(1)
                  bar.displayStartDate = bar.displayStartDate.AddDays(1)
                  moved = True
               Next
            End If
            If (e.KeyCode = Keys.Right) And e.Control = False And e.Shift = True Then
               For Each bar As GanttBar In SelectedBars
                  bar.displayEndDate = bar.displayEndDate.AddDays(1)
                  moved = True
               Next
            End If
            If (e.KeyCode = Keys.Left) And e.Control = False And e.Shift = True Then
               For Each bar As GanttBar In SelectedBars
                  bar.displayEndDate = bar.displayEndDate.AddDays(-1)
                  moved = True
               Next
            End If
            ' CommitBarDates runs on every key press while any bar is selected, not only after an
            ' arrow key, with IsSuspended set around the call.
            IsSuspended = True
            CommitBarDates(Nothing)
            IsSuspended = False
         End If
         Dim mouseX As Int32 = PanelTimeline.PointToClient(mousePoint).X
         Dim mouseY As Int32 = PanelTimeline.PointToClient(mousePoint).Y
         ' The hit test uses strict comparisons, so the pointer on VolumeTrack's edge does not
         ' count. When the pointer is inside, Left and Right move the plan by 1, 7 or 30 depending
         ' on Costs; with Ctrl held and bars selected, the same key also moves the bars.
         If mouseX > VolumeTrack.Location.X And mouseX < (VolumeTrack.Location.X + VolumeTrack.Width) And mouseY > VolumeTrack.Location.Y And mouseY < (VolumeTrack.Location.Y + VolumeTrack.Height) Then
            If e.KeyCode = Keys.Left Then
               Select Case Costs
                  Case DatabaseUpdater.SelectionKind.Tage
                     PlanVerschieben(-1)
                  Case DatabaseUpdater.SelectionKind.Wochen
                     PlanVerschieben(-7)
                  Case DatabaseUpdater.SelectionKind.Monate
                     PlanVerschieben(-30)
               End Select
            End If
            If e.KeyCode = Keys.Right Then
               Select Case Costs
                  Case DatabaseUpdater.SelectionKind.Tage
                     PlanVerschieben(1)
                  Case DatabaseUpdater.SelectionKind.Wochen
                     PlanVerschieben(7)
                  Case DatabaseUpdater.SelectionKind.Monate
                     PlanVerschieben(30)
               End Select
            End If
         End If
         If e.KeyCode = Keys.Delete Then
            ' Delete is ignored while the active control's name starts with either lookup string,
            ' so the key can reach those controls instead.
            If (Not Me.ActiveControl.Name.StartsWith(LookupString(74753))) And (Not Me.ActiveControl.Name.StartsWith(LookupString(138686))) Then
               DeleteSelected()

            End If
         End If
         If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
         End If

      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try
   End Sub

   ''' <summary>
   ''' Scrolls to the bottom and focuses the last row's header; with no rows, the index is -1 and
   ''' the exception goes to the handler.
   ''' </summary>
   Private Sub FocusLastRow(sender As Object, e As EventArgs) Handles mnuLetzteZeile.Click
      Try
         Nachunten()
         Groups(Groups.Count - 1).headerLabel.Focus()
      Catch ex As Exception
         clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
      End Try
   End Sub
End Class
