' Draws a coordination column in KoordinationPanel beside a row-based plan chart, and keeps the
' chart's panels in step while scrolling. RebuildChart throws away every control in that panel and
' redraws, for each selected id, a colored vertical bar that spans its matching rows, with a tick
' and an icon on each of those rows. Expand and collapse switch the column between 100 pixels and
' FirstVisibleDay, moving the timeline header and plan panel by the difference. Vertical scroll
' events and the mouse wheel move PlanPanel2 and ScrollablePanel together through
' MeinVertikalscrollen, which then aligns KoordinationPanel and rebuilds the column. The
' documentation button opens a document dialog or accepts dropped files, and asks to save first
' when the parent form's ObjID is below 1.
Imports lorreVel

Partial Public Class frmSgpClsVisu
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"
    ''' <summary>
    ''' The first six members count up from 0 to 5, and Anfang, Ende and Mitte are aliases that
    ''' share the values 3, 4 and 5 with LeftEdge, RightEdge and Body.
    ''' </summary>
    Private Enum ResizeEdge As Integer
        Compact = 0
        Expanded
        Detailed
        LeftEdge
        RightEdge
        Body
        Anfang = LeftEdge
        Ende = RightEdge
        Mitte = Body
    End Enum

    ''' <summary>
    ''' Values run from 0 to 7 in declaration order; RebuildChart only looks at rows of kind
    ''' Dependent or Summary.
    ''' </summary>
    Private Enum BarKind As Integer
        Gewerk = 0
        Dependent
        Milestone
        Summary
        Bauleistung
        Mangel
        Maßnahme
        Weiß
    End Enum

    ''' <summary>
    ''' One chart row as RebuildChart reads it through PeriodEntries: Kind filters the row, Nummer
    ''' is matched against the dependency lists, and _label supplies the vertical position.
    ''' </summary>
    Private Class RowHeader
        Public _label As System.Windows.Forms.Label
        ''' <summary>
        ''' RebuildChart uses this as a 1-based position, reading the row's own entry as
        ''' PeriodEntries.Item(_rowId - 1), so it must stay one more than the row's index in that
        ''' list.
        ''' </summary>
        Public _rowId As Integer
        Public Kind As BarKind
        Public Nummer As Integer
        Public _level As Integer
    End Class

    ''' <summary>
    ''' Plain data holder for a drawn bar: the label control, its ordering values, its planned and
    ''' baseline dates, its pixel offsets, its color and its caption.
    ''' </summary>
    Private Class Bar
        Public _bar As LabelMitBorderColor
        Public _index As Integer
        Public _depth As Integer
        Public _order As Integer
        Public _startDate As Date
        Public _endDate As Date
        Public _color As Color
        Public _baselineStart As Date
        Public _baselineEnd As Date
        Public _startOffset As Integer
        Public _endOffset As Integer
        Public _caption As String
        Public ZeileNr As Integer
    End Class

#End Region
    ''' <summary>
    ''' Rebuilds KoordinationPanel from scratch and also drops, from SelectedIds and _dependencyMap,
    ''' every id that has fewer than two dependent rows. Each rebuild disposes all old controls and
    ''' images, so every call costs a full redraw of the column.
    ''' </summary>
    Private Sub RebuildChart()
        Dim Diff As Integer
        Try
            Dim HauptfarbenIndex As Integer = 0
            Dim Dif As Integer = 0
            With KoordinationPanel
                .SuspendLayout()
                ' Saves the horizontal position as a percentage so it can be restored after the
                ' scroll range changes, e.g. Value 30 of Maximum 120 gives 25.
                Dim prozent As Double = HorizontalScrollBar2.Value * 100 / HorizontalScrollBar2.Maximum
                HorizontalScrollBar2.Value = 1
                ' The panel's own horizontal scrollbar is made visible just long enough to reset
                ' its Value to 0, then hidden again; the form scrolls through HorizontalScrollBar2
                ' instead.
                KoordinationPanel.HorizontalScroll.Visible = True
                KoordinationPanel.HorizontalScroll.Value = 0
                KoordinationPanel.HorizontalScroll.Visible = False
                ' Runs backwards because disposing a control also removes it from Controls, which
                ' would shift the indexes of a forward loop.
                For i As Integer = KoordinationPanel.Controls.Count - 1 To 0 Step -1
                    Dim alt As Control = KoordinationPanel.Controls(i)
                    Dim bild As Image = Nothing
                    ' The icon image is taken before the control is disposed so it can be disposed
                    ' as well; these thumbnails are created by this method on each rebuild.
                    If TypeOf alt Is PictureBox Then bild = DirectCast(alt, PictureBox).Image
                    alt.Dispose()
                    If bild IsNot Nothing Then bild.Dispose()
                Next
                KoordinationPanel.Controls.Clear()

                ' Ids are gathered first and removed afterwards, because removing from SelectedIds
                ' inside the indexed loop would skip entries; the removal changes both shared
                ' collections for later calls too.
                Dim keylist As New List(Of Integer)
                For me0 As Integer = 0 To SelectedIds.Count - 1
                    If _dependencyMap(SelectedIds.Item(me0)).Count < 2 Then
                        keylist.Add(SelectedIds.Item(me0))
                    End If
                Next
                For Each Keyy In keylist
                    _dependencyMap.Remove(Keyy)
                    SelectedIds.Remove(Keyy)
                Next

                ' GefList is reused for each selected id and collects the _rowId of each Dependent
                ' or Summary row whose Nummer is in that id's dependency list.
                Dim GefList = New List(Of Integer)
                For me0 As Integer = 0 To SelectedIds.Count - 1
                    GefList.Clear()
                    Dim Zlist =
                        _dependencyMap(SelectedIds.Item(me0)) 'Alle Zeilen für einen Git Eintrag --> Dieser Eintrag trifft auf soviele Unterweisungen zu
                    For k As Integer = 0 To PeriodEntries.Count - 1
                        If PeriodEntries.Item(k).Kind = BarKind.Dependent _
                         Or PeriodEntries.Item(k).Kind = BarKind.Summary Then
                            If Zlist.Contains(PeriodEntries.Item(k).Nummer) Then
                                GefList.Add(PeriodEntries.Item(k)._rowId) 'Datum(nummer) zu Unterweisungen hinzufügen
                            End If
                        End If
                    Next
                    ' du1 ends as the largest row id and du2 as the smallest, e.g. GefList {7, 3,
                    ' 9} gives du2 = 3 and du1 = 9. GefList must hold at least one row here,
                    ' otherwise Item(0) raises an exception that the Catch below reports.
                    Dim du1 As Integer = GefList.Item(0)
                    Dim du2 As Integer = GefList.Item(0)

                    For k As Integer = 1 To GefList.Count - 1
                        If GefList.Item(k) < du2 Then du2 = GefList.Item(k)
                        If GefList.Item(k) > du1 Then du1 = GefList.Item(k)
                    Next

                    ' Colors and icons cycle through 12 slots, so the thirteenth selected id (me0
                    ' = 12) reuses slot 0; BarColors needs at least 12 entries.
                    HauptfarbenIndex = me0 Mod 12
                    Dim Label = New LabelMitBorderColor
                    Label.BackColor = BarColors(HauptfarbenIndex)
                    Label.BorderColor = BarColors(HauptfarbenIndex)
                    ' The vertical bar starts 4 pixels below the top of the first matching row.
                    Label.Top = PeriodEntries.Item(du2 - 1)._label.Top + 4
                    Label.Width = 6
                    ' Works out to the last row's bottom minus Top minus 7, so the bar stops a
                    ' little above the bottom of that row.
                    Label.Height = PeriodEntries.Item(du1 - 1)._label.Bottom - Label.Top - 11 + 4
                    ' Each selected id gets its own 10-pixel column: me0 = 0 puts the bar at 18 to
                    ' 24, me0 = 1 at 28 to 34.
                    Label.Left = 12 + (me0 * 10) + 6
                    KoordinationPanel.Controls.Add(Label)
                    Label.BringToFront()
                    ' Dif ends as the rightmost bar edge (24 + 10 times the last me0) and becomes
                    ' the content width used for horizontal scrolling.
                    If Label.Left + 6 > Dif Then Dif = Label.Left + 6

                    ' One horizontal tick and one icon for each matching row of this id.
                    For k As Integer = 0 To GefList.Count - 1
                        Label = New LabelMitBorderColor
                        Label.BackColor = BarColors(HauptfarbenIndex)
                        Label.BorderColor = BarColors(HauptfarbenIndex)
                        Label.Top = PeriodEntries.Item(GefList.Item(k) - 1)._label.Top + 4
                        Label.Height = 5
                        Label.Left = 12
                        ' The tick runs from x = 12 to 18 + me0 * 10, which is exactly the left
                        ' edge of this id's vertical bar; for me0 = 2 it spans 12 to 38.
                        Label.Width = (me0 * 10) + 6
                        KoordinationPanel.Controls.Add(Label)
                        Label.BringToFront()

                        ' A 9-by-9 icon at the left edge of the row, picked by the same color slot
                        ' as the bar; BringToFront puts each new control above those added before
                        ' it.
                        Dim pi = New PictureBox
                        Select Case HauptfarbenIndex
                            Case 0
                                pi.Image = My.Resources.vxn.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 1
                                pi.Image = My.Resources.vxp.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 2
                                pi.Image = My.Resources.vxq.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 3
                                pi.Image = My.Resources.vxg.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 4
                                pi.Image = My.Resources.vxd.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 5
                                pi.Image = My.Resources.vxl.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 6
                                pi.Image = My.Resources.vxk.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 7
                                pi.Image = My.Resources.vxm.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 8
                                pi.Image = My.Resources.vxo.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 9
                                pi.Image = My.Resources.vxf.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 10
                                pi.Image = My.Resources.vxj.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            Case 11
                                pi.Image = My.Resources.vxe.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                        End Select
                        pi.BackColor = Color.Silver
                        pi.BorderStyle = System.Windows.Forms.BorderStyle.None
                        pi.Top = PeriodEntries.Item(GefList.Item(k) - 1)._label.Top + 1
                        pi.Left = 3
                        pi.Width = 9
                        pi.Height = 9
                        KoordinationPanel.Controls.Add(pi)
                        pi.BringToFront()
                    Next
                Next

                ' A 1-by-1 control placed near the bottom of PlanPanel2's display height, so
                ' KoordinationPanel's content reaches as far down as the plan panel's and its
                ' vertical scroll value can follow PlanPanel2 in MeinVertikalscrollen.
                If PeriodEntries.Count > 1 Then
                    Dim pi = New PictureBox
                    KoordinationPanel.Controls.Add(pi)
                    pi.Image = My.Resources.vxn.GetThumbnailImage(10, 10, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    pi.BackColor = Color.Silver
                    pi.BorderStyle = System.Windows.Forms.BorderStyle.None
                    pi.Top = PlanPanel2.DisplayRectangle.Height - 10
                    pi.Left = 1
                    pi.Width = 1
                    pi.Height = 1
                    If (pi.Top > Diff) Then Diff = pi.Top
                    pi.BringToFront()
                End If
                KoordinationPanel.Update()
                ' Stored so that ExpandPanel can rebuild the scroll range without redrawing the
                ' column.
                LastVisibleDay = Dif

                If Dif < KoordinationPanel.DisplayRectangle.Width Then
                    HorizontalScrollBar2.Visible = False
                Else
                    HorizontalScrollBar2.Visible = True
                    ' The scroll range is the overflow plus a 10-pixel margin, e.g. Dif 154 in a
                    ' 100-pixel display gives Maximum 64.
                    KoordinationPanel.HorizontalScroll.Maximum = Dif - KoordinationPanel.DisplayRectangle.Width + 10
                    HorizontalScrollBar2.Maximum = Dif - KoordinationPanel.DisplayRectangle.Width + 10
                    KoordinationPanel.HorizontalScroll.SmallChange = HorizontalScrollBar2.SmallChange
                    ' A large step is a ninth of the range, e.g. 64 / 9 rounds to 7.
                    HorizontalScrollBar2.LargeChange = CInt(HorizontalScrollBar2.Maximum / 9)
                    KoordinationPanel.HorizontalScroll.LargeChange = HorizontalScrollBar2.LargeChange
                    KoordinationPanel.Update()
                    ' Restores the saved percentage on the new range, e.g. 25 percent of 64 gives
                    ' 16.
                    HorizontalScrollBar2.Value = CInt(prozent * HorizontalScrollBar2.Maximum / 100)

                    KoordinationPanel.HorizontalScroll.Visible = True
                    ' ThumbPosition and then EndScroll are sent to Horizontalscrollen, which moves
                    ' the panel content to the restored value as a real drag would.
                    Dim meScrollClass As New System.Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.ThumbPosition, CInt(prozent * HorizontalScrollBar2.Maximum / 100))
                    Scrollbalkenneu.Horizontalscrollen(meScrollClass, KoordinationPanel, Nothing)
                    Dim meScrollClass2 As New System.Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.EndScroll, CInt(prozent * HorizontalScrollBar2.Maximum / 100))
                    Scrollbalkenneu.Horizontalscrollen(meScrollClass2, KoordinationPanel, Nothing)
                    KoordinationPanel.HorizontalScroll.Visible = False
                End If
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        Finally
            ' Runs on success and on error alike, so each SuspendLayout above is matched by a
            ' ResumeLayout.
            KoordinationPanel.ResumeLayout()
        End Try
    End Sub

    Private Sub ExpandPanel()
        'Panel auf der linken Seite wird auf 100 Punkte vergrößert
        '=========================================================
        Try
            ' A width of exactly 100 marks the expanded state; CollapsePanel and the toggle
            ' handlers depend on that value.
            If KoordinationPanel.Width = 100 Then Exit Sub
            ' The header and plan panel move right by Intervall and shrink by the same amount, so
            ' their right edges stay put; with FirstVisibleDay 40 both move 60 pixels.
            Dim Intervall = 100 - FirstVisibleDay
            KoordinationPanel.Width = 100
            KoordinationTopPanel.Width = 100
            TimelineHeaderPanel2.Width = TimelineHeaderPanel2.Width - Intervall
            TimelineHeaderPanel2.Left = TimelineHeaderPanel2.Left + Intervall
            PlanPanel2.Width = PlanPanel2.Width - Intervall
            PlanPanel2.Left = PlanPanel2.Left + Intervall
            ' The button is 97 pixels wide here, not FirstVisibleDay, and that width is what the
            ' toggle handlers use to choose the next action.
            ExpandButton2.Width = 97
            ExpandButton2.TextAlign = ContentAlignment.MiddleLeft
            ExpandButton2.Text = ResourceStrings.LookupString(180224)
            HintTips.SetToolTip(ExpandButton2, ResourceStrings.LookupString(180234))
            ExpandButton2.Cursor = Cursors.PanWest
            HorizontalScrollBar2.Left = KoordinationPanel.Left
            HorizontalScrollBar2.Width = KoordinationPanel.Width
            KoordinationLabel.Visible = True
            CaptionLabel2.Left = CaptionLabel2.Left + Intervall
            ' Uses the width stored by the last RebuildChart; unlike RebuildChart, this resets the
            ' position to the start rather than restoring a percentage.
            If LastVisibleDay < KoordinationPanel.DisplayRectangle.Width Then
                HorizontalScrollBar2.Visible = False
            Else
                HorizontalScrollBar2.Visible = True
                Dim NeuesMaximum As Double = LastVisibleDay - KoordinationPanel.DisplayRectangle.Width + 10
                KoordinationPanel.HorizontalScroll.Maximum = CInt(NeuesMaximum)
                HorizontalScrollBar2.Maximum = CInt(NeuesMaximum)
                HorizontalScrollBar2.Value = 0
                KoordinationPanel.Update()
                KoordinationPanel.HorizontalScroll.Visible = False
                Scrollbalkenanpassen()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Exactly reverses ExpandPanel: the column returns to FirstVisibleDay and the header and plan
    ''' panel grow back left by the same Intervall.
    ''' </summary>
    Private Sub CollapsePanel()
        'Panel auf der linken Seite wird verkleinert
        '==========================================

        Try
            ' Hidden before the width check, so the label is hidden even when the panel is already
            ' collapsed.
            KoordinationLabel.Visible = False
            If Not KoordinationPanel.Width = 100 Then Exit Sub

            Dim Intervall = 100 - FirstVisibleDay
            KoordinationPanel.Width = FirstVisibleDay
            KoordinationTopPanel.Width = FirstVisibleDay
            TimelineHeaderPanel2.Width = TimelineHeaderPanel2.Width + Intervall
            TimelineHeaderPanel2.Left = TimelineHeaderPanel2.Left - Intervall
            PlanPanel2.Width = PlanPanel2.Width + Intervall
            PlanPanel2.Left = PlanPanel2.Left - Intervall

            ExpandButton2.Width = FirstVisibleDay
            ExpandButton2.TextAlign = ContentAlignment.MiddleCenter
            ExpandButton2.Text = ResourceStrings.LookupString(52788)
            HintTips.SetToolTip(ExpandButton2, ResourceStrings.LookupString(180331))
            ExpandButton2.Cursor = Cursors.SizeWE
            HorizontalScrollBar2.Left = KoordinationPanel.Left
            HorizontalScrollBar2.Width = KoordinationPanel.Width
            CaptionLabel2.Left = CaptionLabel2.Left - Intervall
            Scrollbalkenanpassen()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' A button as wide as FirstVisibleDay means the panel is collapsed, so a click expands it; any
    ''' other width collapses it.
    ''' </summary>
    Private Sub OnPanelToggleClick(e As Object, g As EventArgs) Handles ExpandButton2.Click
        If (CBool(ExpandButton2.Width = FirstVisibleDay)) Then
            ExpandPanel()
            Exit Sub
        Else : CollapsePanel()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as OnPanelToggleClick, but it has no Handles clause, so it runs only where it is
    ''' attached as a handler explicitly.
    ''' </summary>
    Private Sub OnPanelToggleButtonClick(e As Object, g As EventArgs)
        If (CBool(ExpandButton2.Width = FirstVisibleDay)) Then
            ExpandPanel()
            Exit Sub
        Else : CollapsePanel()
        End If
    End Sub

    Private Sub OnExcelSelectionClick(e As Object, g As EventArgs) Handles HelpButton.Click
        Dim Start As Date
        Dim Ende As Date
        ' Titles longer than 9 characters are handed to GesamtddauerinDatums to fill Start and
        ' Ende; shorter ones fall back to one date parsed from a resource string for both, and
        ' CDate parses it with the current culture.
        If TitleLabel2.Text.Length > 9 Then
            Dim mesgp As String = TitleLabel2.Text
            clsSigePlanTools.GesamtddauerinDatums(mesgp, Start, Ende)
        Else
            Start = CDate(ResourceStrings.LookupString(43940))
            Ende = CDate(ResourceStrings.LookupString(43940))
        End If

        Dim mform As frmSgpClsStart = MdiParent
        Dim meexaAuswahl = New frmExcelAuswahl(_projectId)
        meexaAuswahl._reportMode = AppGlobals.LogLevel.GefaehrdungsbeurteilungVollstaendig
        ' The project name is read from a TextBox on the MDI parent found by a control name from
        ' the resource strings; the cast fails if that control is missing or is not a TextBox.
        meexaAuswahl.sgpName = DirectCast(mform.Controls(ResourceStrings.LookupString(138318)), TextBox).Text.ToString
        meexaAuswahl.Start = Start
        meexaAuswahl.Ende = Ende
        meexaAuswahl.bFuerSige20 = True
        meexaAuswahl.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        meexaAuswahl.Dispose()
    End Sub

    Private Sub OnLeftPanelMouseWheel(e As Object, g As System.Windows.Forms.MouseEventArgs) Handles ScrollablePanel.MouseWheel
        Try
            ' Each wheel notch moves 20 pixels, whatever its Delta: Value 50 with Delta +120 gives
            ' 30, and with Delta -120 gives 70, clamped to 0 and Maximum.
            Dim lSteps As Integer = 20

            Dim targetValue = ScrollablePanel.VerticalScroll.Value

            targetValue = targetValue - Math.Sign(g.Delta) * lSteps
            targetValue = Math.Max(0, targetValue)
            targetValue = Math.Min(targetValue, ScrollablePanel.VerticalScroll.Maximum)
            ' The ThumbPosition pass only moves the panels; the EndScroll pass with MitKord True
            ' also aligns KoordinationPanel and rebuilds the column, once per wheel event.
            Dim meScroll As New System.Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.ThumbPosition, targetValue)
            MeinVertikalscrollen(meScroll, False)

            Dim meScroll2 As New System.Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.EndScroll, targetValue)
            MeinVertikalscrollen(meScroll2, True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Same wheel logic as the left panel, but it reads the start value from PlanPanel2.
    ''' </summary>
    Private Sub OnRightPanelMouseWheel(e As Object, g As System.Windows.Forms.MouseEventArgs) Handles PlanPanel2.MouseWheel
        Try
            Dim lSteps As Integer = 20

            Dim targetValue = PlanPanel2.VerticalScroll.Value

            targetValue = targetValue - Math.Sign(g.Delta) * lSteps
            targetValue = Math.Max(0, targetValue)
            targetValue = Math.Min(targetValue, PlanPanel2.VerticalScroll.Maximum)
            Dim meScroll As New System.Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.ThumbPosition, targetValue)
            MeinVertikalscrollen(meScroll, False)

            Dim meScroll2 As New System.Windows.Forms.ScrollEventArgs(Windows.Forms.ScrollEventType.EndScroll, targetValue)
            MeinVertikalscrollen(meScroll2, True)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' PlanPanel2 is the panel that leads and ScrollablePanel follows it; when MitKord is True the
    ''' coordination column is also aligned and fully rebuilt.
    ''' </summary>
    Public Sub MeinVertikalscrollen(Scrollev As System.Windows.Forms.ScrollEventArgs, MitKord As Boolean)
        Try
            Dim meScrollev As System.Windows.Forms.ScrollEventArgs = Scrollev
            Dim PanAlle As Panel = PlanPanel2
            Dim PanSollFolgen As Panel = ScrollablePanel
            Scrollbalkenneu.Vertikalscrollen(meScrollev, PanAlle, PanSollFolgen)

            PlanPanel2.Update()
            ScrollablePanel.Update()
            ' KoordinationPanel follows at every value, including 0.
            If MitKord Then
                ' The scrollbar is shown only while its Value is set, copying PlanPanel2's
                ' position so the column's rows line up with the plan rows.
                KoordinationPanel.VerticalScroll.Visible = True
                KoordinationPanel.VerticalScroll.Value = PlanPanel2.VerticalScroll.Value
                KoordinationPanel.VerticalScroll.Visible = False
                ' RebuildChart also prunes SelectedIds and _dependencyMap, so each coordinated
                ' scroll can change the selection state as well.
                Call RebuildChart()
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnScrollChanged(e As Object, g As ScrollEventArgs) Handles PlanPanel2.Scroll
        ' Every vertical scroll event, including each thumb-track step, passes MitKord True, so
        ' dragging rebuilds the coordination column again and again.
        If (CBool(g.ScrollOrientation = ScrollOrientation.VerticalScroll)) Then
            MeinVertikalscrollen(g, True)
        Else
            ' Horizontal scrolling of the plan moves the timeline header with it;
            ' KoordinationPanel is left alone.
            Scrollbalkenneu.Horizontalscrollen(g, PlanPanel2, TimelineHeaderPanel2)
        End If
    End Sub

    ''' <summary>
    ''' Only vertical scrolling is passed on; horizontal scroll events on this panel are ignored.
    ''' </summary>
    Private Sub OnVerticalScrollChanged(e As Object, g As System.Windows.Forms.ScrollEventArgs) Handles ScrollablePanel.Scroll
        If (CBool(g.ScrollOrientation = ScrollOrientation.VerticalScroll)) Then
            MeinVertikalscrollen(g, True)
        End If
    End Sub

    ''' <summary>
    ''' The custom scrollbar drives only KoordinationPanel; there is no follower panel.
    ''' </summary>
    Private Sub OnHorizontalScrollChanged(e As Object, g As ScrollEventArgs) Handles HorizontalScrollBar2.Scroll
        Scrollbalkenneu.Horizontalscrollen(g, KoordinationPanel, Nothing)
    End Sub

    Private Sub OnNewDocumentClick(e As Object, g As EventArgs) Handles DocumentationButton2.Click
        Try
            'wenn der StammSGP nicht gefunden wurde
            If (CType(MdiParent, frmSgpClsStart).ObjID < 1) Then
                ' Yes saves the parent through Speichern before going on, and No cancels the whole
                ' action; ObjID is read again below, after the save.
                Dim Mag = MsgBox(ResourceStrings.LookupString(61019), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                If Mag = MsgBoxResult.No Then
                    Exit Sub
                End If
                CType(MdiParent, frmSgpClsStart).Speichern()
            End If

            Dim frmDokuVerwaltung As New frmDokuVerwaltung
            With frmDokuVerwaltung
                ' Documents are filed under a table name from the resource strings and the
                ' parent's ObjID; the drag-and-drop handler uses the same pair, so both paths
                ' attach to the same record.
                .Tabelle = ResourceStrings.LookupString(61237)

                .ExtNr = CType(MdiParent, frmSgpClsStart).ObjID.ToString

                frmDokuVerwaltung.PrmSt = InteractionState
                .Aufruftext = ResourceStrings.LookupString(61223) & CType(MdiParent, frmSgpClsStart).SigeplanNameBox.Text & ResourceStrings.LookupString(61212)
                ' The fade calls wrap the modal dialog, one before it opens and one after it
                ' closes.
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With
            ' The dialog is disposed first, and LoadDocumentationButton runs only once the dialog
            ' has been closed.
            frmDokuVerwaltung.Dispose()
            LoadDocumentationButton()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnFileDragEnter(e As Object, g As System.Windows.Forms.DragEventArgs) Handles DocumentationButton2.DragEnter
        ' An ObjID below 1 counts as unsaved here, as in the button click.
        ' If the user declines, Effect is left unset and the drop is refused. DragEnter fires
        ' each time a drag enters the button, so the question can come again.
        If (CBool(CType(MdiParent, frmSgpClsStart).ObjID < 1)) Then
            Dim Mag = MsgBox(ResourceStrings.LookupString(61209), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If Mag = MsgBoxResult.Yes Then
                CType(MdiParent, frmSgpClsStart).Speichern()
            Else
                Exit Sub
            End If
        End If

        If g.Data.GetDataPresent(DataFormats.FileDrop) Then
            g.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub OnFileDragDrop(e As Object, g As System.Windows.Forms.DragEventArgs) Handles DocumentationButton2.DragDrop
        ' GetData returns an Object that is converted implicitly to a String array; a drop only
        ' arrives here once DragEnter has set an Effect for file-drop data.
        Dim files() As String = g.Data.GetData(DataFormats.FileDrop)

        If files.Length > 0 Then
            For Each Datei In files
                If Datei.Length > 0 Then
                    ' Each non-empty path is opened separately with the same table name and ObjID
                    ' as the button click, and LoadDocumentationButton runs after each file
                    ' instead of once at the end.
                    DocumentTools.OpenDocumentForm(Datei, ResourceStrings.LookupString(61237), CType(MdiParent, frmSgpClsStart).ObjID.ToString)
                    LoadDocumentationButton()
                End If
            Next
        End If
    End Sub

End Class
