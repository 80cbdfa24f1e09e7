' Initializes a plan visualization form when it loads. It sizes the button images, picks a week,
' month or year view from a saved setting, creates the working lists, and rescales row and label
' sizes by the UI scale. It then fills the documentation button from the MDI parent. The parent
' must be a frmSgpClsStart, because both closing and the documentation lookup cast MdiParent to
' it. Background painting uses RowCount after Load has scaled it, and the three image buttons
' share one pair of hover handlers.
Partial Class frmSgpClsVisu
    Inherits System.Windows.Forms.Form

    Friend WithEvents KoordinationPanel As System.Windows.Forms.Panel
    Friend WithEvents TimelineHeaderPanel2 As System.Windows.Forms.Panel
    Friend WithEvents ScaleLabel2 As System.Windows.Forms.Label
    Friend WithEvents MonthLabel2 As System.Windows.Forms.Label
    Friend WithEvents YearLabel2 As System.Windows.Forms.Label
    Friend WithEvents PlanPanel2 As System.Windows.Forms.Panel
    Friend WithEvents DummyBarLabel2 As System.Windows.Forms.Label
    Friend WithEvents HorizontalScrollBar2 As System.Windows.Forms.HScrollBar
    Friend WithEvents MoveLabel2 As System.Windows.Forms.Label
    Friend WithEvents CurrentPeriodLabel2 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents ExpandButton2 As System.Windows.Forms.Button
    Friend WithEvents KoordinationLabel As System.Windows.Forms.Label
    Friend WithEvents KoordinationTopPanel As System.Windows.Forms.Panel
    Friend WithEvents ViewGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HintLabel2 As System.Windows.Forms.Label
    Friend WithEvents TrackGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DocumentationButton2 As System.Windows.Forms.Button

    Private Sub OnCloseClick(sender As Object, e As System.EventArgs) Handles ConfirmButton.Click
        ' If MdiParent is Nothing, the cast yields Nothing and the call raises a
        ' NullReferenceException, because this handler has no Try block.
        CType(MdiParent, frmSgpClsStart).sgClose()
    End Sub

    Private Sub OnPaintBackground(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' RowCount is passed here after OnFormLoad has already multiplied it by UiScale.
        lorreVel.modShared.sbBckCol(Me, e, RowCount, ColumnCount, 0, 1.0)
    End Sub

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Any exception skips every remaining step, including resetting Opacity to 1, and is
        ' passed to jvErr.
        Try
            Me.DoubleBuffered = True
            ' The palette is appended to rather than cleared, so the indices are 0 Black, 1 Blue,
            ' 2 BlueViolet and 3 LightBlue only if the list starts empty.
            _colorPalette.Add(System.Drawing.Color.Black)
            _colorPalette.Add(System.Drawing.Color.Blue)
            _colorPalette.Add(System.Drawing.Color.BlueViolet)
            _colorPalette.Add(System.Drawing.Color.LightBlue)
            ScrollOffset = 0
            ' The image is scaled to a square whose side is ThumbnailSize, and the Tag keeps a
            ' looked-up string with the image.
            HelpButton.Image = My.Resources.vtr.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            HelpButton.Image.Tag = ResourceStrings.LookupString(30587)
            ConfirmButton.Image = My.Resources.vuq.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            ConfirmButton.Image.Tag = ResourceStrings.LookupString(29796)
            PlanPanel2.AutoScroll = True
            ScrollablePanel.AutoScroll = True
            FirstVisibleDay = ExpandButton2.Width
            ' The stored value 1 selects Week and 3 selects Year, while any other value, including
            ' 0 or 2, falls back to Month with the first radio checked.
            Select Case My.Settings.SgpClass20Massstab
                Case 1
                    ModeRadioSecond.Checked = True
                    ModeRadioFirst.Checked = False
                    ModeRadioThird.Checked = False
                    _viewMode = DatabaseUpdater.SelectionKind.Week
                    MoveLabel2.Text = MoveLabel2.Text & ResourceStrings.LookupString(75749)
                Case 3
                    ModeRadioSecond.Checked = False
                    ModeRadioFirst.Checked = False
                    ModeRadioThird.Checked = True
                    _viewMode = DatabaseUpdater.SelectionKind.Year
                    MoveLabel2.Text = MoveLabel2.Text & ResourceStrings.LookupString(136802)
                Case Else
                    ModeRadioSecond.Checked = False
                    ModeRadioFirst.Checked = True
                    ModeRadioThird.Checked = False
                    _viewMode = DatabaseUpdater.SelectionKind.Month
                    MoveLabel2.Text = MoveLabel2.Text & ResourceStrings.LookupString(138373)
            End Select
            MoveLabel2.Text = ResourceStrings.LookupString(138406)
            TrackGroupBox2.Text = MoveLabel2.Text
            ' The form stays fully transparent while the lists are built and the label is resized,
            ' and it becomes visible at Opacity = 1 below.
            Opacity = 0
            ' The row height is scaled up, so 20 with a UiScale of 1.5 becomes 30.
            RowCount = CInt(RowCount * DatabaseUpdater.UiScale)
            DummyLabels = New System.Collections.Generic.List(Of System.Windows.Forms.Label)()
            AddLabelPool()
            GroupLines = New System.Collections.Generic.List(Of LinieGR)()
            LinesToDraw = New System.Collections.Generic.List(Of LinieGR)()
            AddBarPool()
            HiddenLines = New System.Collections.Generic.List(Of LinieGR)()
            AddLinePool()
            CopiedBars = New System.Collections.Generic.List(Of Bar)()
            PeriodEntries = New System.Collections.Generic.List(Of RowHeader)()
            TradeLines = New System.Collections.Generic.List(Of LinieGR)()
            ' The label is scaled down instead, so a width of 120 at a scale of 1.5 becomes 80.
            ScaleLabel2.Width = CInt(ScaleLabel2.Width / DatabaseUpdater.UiScale)
            Dim fontSize As Integer = CInt(ScaleLabel2.Font.Size)
            ' The font shrinks by scale times 1.2, so 9 at a scale of 1.5 gives 9 / 1.8 = 5. If
            ' the result rounds to 0, the Font constructor throws and control lands in the Catch.
            fontSize = CInt(fontSize / (DatabaseUpdater.UiScale * 1.2))
            ScaleLabel2.Font = New System.Drawing.Font(ResourceStrings.LookupString(19988), fontSize)
            ScaleLabel2.Left = ScaleLabel2.Left - 3
            CollapsePanel()
            StatusLabel.ForeColor = AppGlobals.ButtonColor
            StatusLabel.Font = lorreVel.modShared.gFntTtl2
            Opacity = 1
            ' In state 1 the controls and the grid menu are passed to SetControlsEnabled with
            ' False.
            If InteractionState = 1 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                GridContextMenu.Enabled = False
            End If
            ' These controls are enabled unconditionally after the state check, so view switching,
            ' help and documentation stay enabled whatever InteractionState is.
            ModeRadioThird.Enabled = True
            ModeRadioFirst.Enabled = True
            ModeRadioSecond.Enabled = True
            HelpButton.Enabled = True
            DocumentationButton2.Enabled = True
            TimelineHeaderPanel2.Cursor = System.Windows.Forms.Cursors.Default
            PlanPanel2.AutoScroll = True
            LoadDocumentationButton()
        Catch ex As System.Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnButtonHover(sender As Object, e As System.EventArgs) Handles ConfirmButton.MouseHover, HelpButton.MouseHover, DocumentationButton2.MouseHover
        Dim button As System.Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
        ' The same handler serves all three buttons and replaces the current image with the result
        ' of getBtnPic. OnButtonLeave calls it with False in the same way.
        button.Image = lorreVel.modShared.btnPics.getBtnPic(button.Image, True)
    End Sub

    Private Sub OnButtonLeave(sender As Object, e As System.EventArgs) Handles ConfirmButton.MouseLeave, HelpButton.MouseLeave, DocumentationButton2.MouseLeave
        Dim button As System.Windows.Forms.Button = DirectCast(sender, System.Windows.Forms.Button)
        button.Image = lorreVel.modShared.btnPics.getBtnPic(button.Image, False)
    End Sub

    Private Sub LoadDocumentationButton()
        ' The result must have at least two elements: index 0 becomes the button caption and index
        ' 1 the tooltip. When this is called from Load, a failed cast or a short array lands in
        ' Load's Catch.
        Dim texts As String() = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(61237), CType(MdiParent, frmSgpClsStart).ObjID)
        DocumentationButton2.Text = texts(0)
        HintTips.SetToolTip(DocumentationButton2, texts(1))
    End Sub
End Class
