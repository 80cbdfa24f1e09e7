' Builds a project schedule form: a left column of trade rows and a right-hand timeline of bars.
' The constructor stores the project id and edit level and creates the bar lists. Load scales the
' controls, locks them in read-only mode, loads the schedule data and picks the time scale from a
' saved setting. Linksmalen rebuilds the rows from the database plus one blank row, and each
' filled row gets its bars from BuildBars, which widens the shared start and end dates.
' Rechtsmalen then calls DrawTimeBars, which reads that range back from DescriptionLabel, so
' Linksmalen must run first.
Imports lorreVel

Partial Public Class frmSgpClsSeldarioAblaufPlan
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuSelectionPath As ToolStripMenuItem
    Friend WithEvents MenuSeparator3 As ToolStripSeparator
    Friend WithEvents MenuChangeColor As ToolStripMenuItem
    Friend WithEvents ColorPicker As ColorDialog
    Friend WithEvents TrackGroupBox As GroupBox
    Friend WithEvents DocButton As Button

    'Klassenvariablen deklarieren. Diese Variablen sind dann für alle Funktionen möglich!!!
    Private _dbData As New DBDaten(AppGlobals.SecondaryConnection)
    ''' <summary>
    ''' Pixel offsets that OnPaintBackground passes to the shared background painter.
    ''' </summary>
    Private _backgroundOffsetX As Integer = CInt(DatabaseUpdater.UiScale * 1.0F)
    Private _backgroundOffsetY As Integer = CInt(Me.Width / 3)
    Private _isLoading As Boolean = False
    Private _isDirty As Boolean = False
    Private _addressData As New DBDaten(AppGlobals.FDB)
    Private _barColor As Color = Color.Red
    Private _barTextColor As Color = Color.White
    Private _barBorderColor As Color = Color.Red
    ''' <summary>
    ''' -1 means no row or bar is selected.
    ''' </summary>
    Private SelectedRow As Integer = -1
    Private SelectedBar As Integer = -1
    Private _dragHandleLabel As New Label
    Private _gridLineCount As Integer = 0
    Private _headerLabelCount As Integer = 0
    Private _allowScaleChange As Boolean = False
    Private _activeFilter As String = ""
    Private _isDragging As Boolean = False
    Private IsBarClicked As Boolean = False

    ''' <summary>
    ''' The edit level is stored in _editLevel. A value of 1 puts both the load step and Linksmalen
    ''' into read-only mode.
    ''' </summary>
    Public Sub New(SigeplanID As Integer, iRechte As Integer)
        InitializeComponent()
        _projectId = SigeplanID
        _editLevel = iRechte
        UpdateHorizontalScrollbar()
        _gridLinesVertical = New List(Of LinieGR)
        _selectedBars = New List(Of clsBalken)
        _pendingBars = New List(Of clsBalken)
    End Sub

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The form is made invisible at the start of loading and becomes visible again a few lines
        ' later, inside the With block.
        Me.Opacity = 0

        With Me
            .Geaendert = False
            .DoubleBuffered = True
            StepLabel.ForeColor = AppGlobals.ButtonColor
            StepLabel.Font = modShared.gFntTtl2
            .Opacity = 1

            'Symbole anpassen.
            HelpButton.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            HelpButton.Image.Tag = ResourceStrings.LookupString(30587)
            InfoButton.Image = My.Resources.vuq.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            InfoButton.Image.Tag = ResourceStrings.LookupString(29796)

            ' The divider-line pool and the header-label pool are both filled before any drawing
            ' code runs.
            _dividerLines = New List(Of LinieGR)
            AddGridLines()
            _headerLabels = New List(Of Label)
            CreateDayLabels()


            'Größe anpassen
            cboDummyGewerk.Height = cboDummyGewerk.Height / DatabaseUpdater.UiScale
            btnDummyEntfernen.Height = btnDummyEntfernen.Height / DatabaseUpdater.UiScale
            btnDummyNachOben.Height = btnDummyNachOben.Height / DatabaseUpdater.UiScale
            btnDummyNachUnten.Height = btnDummyNachUnten.Height / DatabaseUpdater.UiScale
            WarningLabel.Height = WarningLabel.Height / DatabaseUpdater.UiScale
            ErrorLabel.Height = ErrorLabel.Height / DatabaseUpdater.UiScale
            lblDummyZeileNr.Height = lblDummyZeileNr.Height / DatabaseUpdater.UiScale
            lblDummyZeileNr.Width = lblDummyZeileNr.Width / DatabaseUpdater.UiScale
            lblDummyBalken.Height = lblDummyBalken.Height / DatabaseUpdater.UiScale
            HintLabel.Width = HintLabel.Width / DatabaseUpdater.UiScale

            Dim FontGr0 As Integer
            ' Font.Size is a Single, so the assignment rounds it. With size 8.25 and UiScale 1.25
            ' the value is 8, then 8 / 1.5 = 5.33, which rounds to 5.
            FontGr0 = HintLabel.Font.Size
            FontGr0 = (FontGr0 / (DatabaseUpdater.UiScale * 1.2))
            HintLabel.Font = New Font(ResourceStrings.LookupString(19988), FontGr0)
            HintLabel.Left = HintLabel.Left - 3
            ' The scaled combo height becomes the row height used for scrolling and row spacing.
            _rowHeight = cboDummyGewerk.Height

            If _editLevel = 1 Then
                'Für den Wegweiser Nur lesend alles deaktivieren
                cboDummyGewerk.Enabled = False
                btnDummyEntfernen.Enabled = False
                btnDummyNachOben.Enabled = False
                btnDummyNachUnten.Enabled = False
                RowContextMenu.Enabled = False
                ' Every control on the form is disabled first. Then the three scale radios and the
                ' Doc and Help buttons are re-enabled, so read-only users can still change the
                ' scale and get help.
                AppGlobals.SetControlsEnabled(.Controls, False)
                'und die Einstellungen für die Kontextmenüs
                RadioThree.Enabled = True
                RadioTwo.Enabled = True
                RadioOne.Enabled = True
                DocButton.Enabled = True
                HelpButton.Enabled = True
            End If


            'Scrollen auf Tabellenblätter anpassen
            ListPanel.VerticalScroll.SmallChange = (_rowHeight)
            ScrollPanel.VerticalScroll.SmallChange = (_rowHeight)

            _scheduleRows = New List(Of clsZeitbalkenZeile)
            'Ablaufplan aus DB holen
            _dbData.HoleDaten(ResourceStrings.LookupString(138082), True, False)

            ' A stored setting of 1 selects days (RadioTwo), 3 selects hours (RadioOne), and any
            ' other value, including an unset 0, selects weeks (RadioThree).
            Select Case My.Settings.SgpClass20Massstab
                Case 1
                    RadioTwo.Checked = True
                    RadioThree.Checked = False
                    RadioOne.Checked = False
                    _timeScale = DatabaseUpdater.SelectionKind.Tage
                    CaptionLabel.Text = ResourceStrings.LookupString(137390)
                Case 3
                    RadioTwo.Checked = False
                    RadioThree.Checked = False
                    RadioOne.Checked = True
                    _timeScale = DatabaseUpdater.SelectionKind.Stunden
                    CaptionLabel.Text = ResourceStrings.LookupString(137463)
                Case Else
                    RadioTwo.Checked = False
                    RadioThree.Checked = True
                    RadioOne.Checked = False
                    _timeScale = DatabaseUpdater.SelectionKind.Wochen
                    CaptionLabel.Text = ResourceStrings.LookupString(137426)
            End Select
            TrackGroupBox.Text = CaptionLabel.Text
            Scrollbalkenanpassen()

            ' Set only after the radios and scale are initialised, so it marks the end of the
            ' initial setup.
            _allowScaleChange = True
        End With

        RefreshDocButton()
    End Sub

    ''' <summary>
    ''' Shared hover handler for the three buttons. It swaps in the highlighted version of the
    ''' current image, and the Leave handler below swaps back. The sender must be a Button, or the
    ''' cast throws.
    ''' </summary>
    Private Sub OnDocButtonMouseHover(sender As Object, e As System.EventArgs) Handles DocButton.MouseHover, HelpButton.MouseHover, InfoButton.MouseHover
        Dim btn As Button
        btn = CType(sender, Button)
        btn.Image = modShared.btnPics.getBtnPic(btn.Image, True)
    End Sub
    Private Sub OnDocButtonMouseLeave(sender As Object, e As System.EventArgs) Handles DocButton.MouseLeave, HelpButton.MouseLeave, InfoButton.MouseLeave
        Dim btn As Button
        btn = CType(sender, Button)
        btn.Image = modShared.btnPics.getBtnPic(btn.Image, False)
    End Sub
    Private Sub OnPaintBackground(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paints the form background on each Paint event, using the offsets fixed at construction.
        modShared.sbBckCol(Me, e, _backgroundOffsetX, _backgroundOffsetY, 0, 1.0)
    End Sub

    Private Sub AddGridLines()
        Try
            Dim Linie As LinieGR
            ' The range 0 To 500 is inclusive, so 501 line objects are preallocated.
            ' CreateDayLabels does the same for labels.
            For Nr As Integer = 0 To 500
                Linie = New LinieGR
                _dividerLines.Add(Linie)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub CreateDayLabels()
        Try
            Dim lbl As Label
            For Nr As Integer = 0 To 500
                lbl = New Label
                ' Labels are named by their index, "0" to "500".
                lbl.Name = Nr.ToString
                _headerLabels.Add(lbl)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub Linksmalen()
        Try
            Dim Zeile As clsZeitbalkenZeile
            Dim dbZeilen As New DBDaten(AppGlobals.FDB)
            ' Clears the selection and reloads _addressData before the rows are rebuilt, because
            ' BuildBars filters that table for each row's bars.
            _selectedBars.Clear()
            Allesnachlinks()
            _addressData.HoleDaten(ResourceStrings.LookupString(137275), False, False)

            ' Start and end begin at the extreme dates, so the first bar found by BuildBars
            ' replaces both. Each later bar can only widen the range.
            _startDate2 = Date.MaxValue
            _endDate = Date.MinValue
            Dim Treffer() As DataRow
            For Nr As Integer = 0 To _scheduleRows.Count - 1
                ' Old row controls are removed from the panel and disposed, together with each
                ' bar's label, before the list is cleared. Otherwise they would stay on screen and
                ' keep their window handles.
                ScrollPanel.Controls.Remove(_scheduleRows(Nr).btnDown)
                ScrollPanel.Controls.Remove(_scheduleRows(Nr).btnUp)
                ScrollPanel.Controls.Remove(_scheduleRows(Nr).btnX)
                ScrollPanel.Controls.Remove(_scheduleRows(Nr).cboGewerk)
                ScrollPanel.Controls.Remove(_scheduleRows(Nr).lblZeileNr)
                _scheduleRows(Nr).btnDown.Dispose()
                _scheduleRows(Nr).btnUp.Dispose()
                _scheduleRows(Nr).btnX.Dispose()
                _scheduleRows(Nr).cboGewerk.Dispose()
                _scheduleRows(Nr).lblZeileNr.Dispose()
                For Each AlterBalken As clsBalken In _scheduleRows(Nr).LiBalken
                    If AlterBalken.Zeitbalken IsNot Nothing Then AlterBalken.Zeitbalken.Dispose()
                Next
            Next
            _scheduleRows.Clear()
            dbZeilen.HoleDaten(ResourceStrings.LookupString(35314) & _projectId.ToString & ResourceStrings.LookupString(137232), False, False)
            ' The loop bound is inclusive, so there is one more iteration than there are database
            ' rows. With 3 rows, rows 1–3 are filled and row 4 is a blank entry row.
            For Nr As Integer = 0 To dbZeilen.AnzahlZeilen
                Zeile = New clsZeitbalkenZeile(lblDummyZeileNr, cboDummyGewerk, HelpToolTip, btnDummyEntfernen, btnDummyNachOben, btnDummyNachUnten, Nr + 1)
                Zeile.lblZeileNr.Text = (Nr + 1).ToString
                ' From row 100 on, the number label is 2 pixels wider and the combo 2 pixels
                ' narrower, to fit three digits.
                If Nr + 1 > 99 Then
                    Zeile.lblZeileNr.Width = lblDummyZeileNr.Width + 2
                    Zeile.cboGewerk.Width = Zeile.cboGewerk.Width - 2
                End If
                ' Rows are stacked one row height apart, starting 2 pixels down. Row 0 sits at y=2
                ' and row 1 at height+2.
                Zeile.Positionfestlegen(2, Nr * cboDummyGewerk.Height + 2)
                If Nr < dbZeilen.AnzahlZeilen Then
                    Treffer = _dbData.Tabelle.Select(ResourceStrings.LookupString(57556) & dbZeilen.Tabelle.Rows(Nr)(ResourceStrings.LookupString(57568)).ToString)
                    Zeile.cboGewerk.Text = dbZeilen.Tabelle.Rows(Nr)(ResourceStrings.LookupString(9775)).ToString
                    ' The trade id is read from the row text. It must be numeric, or CInt throws
                    ' and the catch block reports the error.
                    Zeile.BstGewID = CInt(dbZeilen.Tabelle.Rows(Nr)(ResourceStrings.LookupString(57365)).ToString)
                    AddHandler Zeile.btnX.Click, AddressOf OnRemoveRowClick
                    AddHandler Zeile.btnUp.Click, AddressOf OnMoveRowUpClick
                    AddHandler Zeile.btnDown.Click, AddressOf OnMoveRowDownClick
                    AddHandler Zeile.cboGewerk.Enter, AddressOf OnTradeEnter
                    AddHandler Zeile.cboGewerk.TextChanged, AddressOf OnTradeTextChanged
                    AddHandler Zeile.cboGewerk.Leave, AddressOf OnTradeLeave
                    ' Creates this row's bars and may widen the project date range.
                    BuildBars(Zeile, CInt(dbZeilen.Tabelle.Rows(Nr)(ResourceStrings.LookupString(57365)).ToString))
                    HelpToolTip.SetToolTip(Zeile.cboGewerk, Zeile.cboGewerk.Text)
                Else
                    ' The blank row is editable text with dropdown handlers. Its id is 0 and its
                    ' remove and move buttons are disabled, because there is nothing yet to remove
                    ' or move.
                    Zeile.cboGewerk.Text = ""
                    Zeile.cboGewerk.DropDownStyle = ComboBoxStyle.DropDown
                    AddHandler Zeile.cboGewerk.DropDown, AddressOf OnTradeDropDown
                    AddHandler Zeile.cboGewerk.DropDownClosed, AddressOf OnTradeDropDownClosed
                    AddHandler Zeile.cboGewerk.TextChanged, AddressOf OnTradeTextChanged
                    AddHandler Zeile.cboGewerk.Leave, AddressOf OnTradeLeave
                    Zeile.BstGewID = 0
                    Zeile.btnX.Enabled = False
                    Zeile.btnDown.Enabled = False
                    Zeile.btnUp.Enabled = False
                End If
                HelpToolTip.SetToolTip(Zeile.btnX, ResourceStrings.LookupString(137229))
                HelpToolTip.SetToolTip(Zeile.btnDown, ResourceStrings.LookupString(137286))
                HelpToolTip.SetToolTip(Zeile.btnUp, ResourceStrings.LookupString(137617))
                _scheduleRows.Add(Zeile)
            Next
            ' The first row cannot move up. The last filled row (second-to-last overall) cannot
            ' move down, because the final row is always the blank one.
            If _scheduleRows.Count > 0 Then _scheduleRows(0).btnUp.Enabled = False
            If _scheduleRows.Count > 1 Then _scheduleRows(_scheduleRows.Count - 2).btnDown.Enabled = False

            ' In read-only mode every row's combo and buttons are disabled, overriding the
            ' enabling done above.
            If _editLevel = 1 Then
                For Each NurLesen As clsZeitbalkenZeile In _scheduleRows
                    NurLesen.cboGewerk.Enabled = False
                    NurLesen.btnX.Enabled = False
                    NurLesen.btnUp.Enabled = False
                    NurLesen.btnDown.Enabled = False
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Sub Rechtsmalen()
        Try
            ' Lays out the timeline first, then places every bar on it.
            DrawTimeBars()
            PositionAllBars()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub BuildBars(Zeile As clsZeitbalkenZeile, BstGewID As Integer)
        Try
            ' Selects the bar records belonging to the given trade id from the table loaded in
            ' Linksmalen.
            Dim Zeilen() As DataRow = _addressData.Tabelle.Select(ResourceStrings.LookupString(137710) & BstGewID.ToString)
            For Nr As Integer = 0 To Zeilen.Count - 1
                Dim Balken As New clsBalken
                Dim Row As DataRow = Zeilen(Nr)
                ' The bar stores a zero-based row index taken from the row's number label.
                Balken.Zeilenr = CInt(Zeile.lblZeileNr.Text) - 1
                Balken.GewZeitNr = CInt(Row(ResourceStrings.LookupString(44974)).ToString)
                Balken.AnfangsLeft = 0
                Balken.AnfangsWidth = 0
                ' A missing colour falls back to black. Otherwise the stored unsigned value is
                ' converted to a Color.
                If Row(ResourceStrings.LookupString(44967)) Is DBNull.Value Then
                    Balken.GewFarbe = Color.Black
                Else
                    Balken.GewFarbe = clsSigePlanTools.UIntegerToColor(CUInt(Row(ResourceStrings.LookupString(44967)).ToString))
                End If
                Balken.ZeitraumVon = CDate(Row(ResourceStrings.LookupString(44623)))
                Balken.ZeitraumBis = CDate(Row(ResourceStrings.LookupString(44981)))
                If _startDate2 > Balken.ZeitraumVon Then _startDate2 = Balken.ZeitraumVon
                If _endDate < Balken.ZeitraumBis Then _endDate = Balken.ZeitraumBis
                ' Once any bar has set the start, DescriptionLabel shows the overall range as
                ' text. DrawTimeBars parses that text back into dates.
                If _startDate2 < Date.MaxValue Then
                    DescriptionLabel.Text = _startDate2.ToShortDateString & ResourceStrings.LookupString(46737) & _endDate.ToShortDateString
                    IsRangeTooLong(_startDate2, _endDate)
                End If
                ' The computed dates start out equal to the stored ones.
                Balken.ZeitraumVonBerechnet = Balken.ZeitraumVon
                Balken.ZeitraumBisBerechnet = Balken.ZeitraumBis
                Balken.Zeitbalken = New LabelMitBorderColor
                ' Copies the template label's appearance and wires the mouse-down handler. The
                ' other mouse handlers are added directly below.
                clsSigePlanTools.CopyLabel(lblDummyBalken, Balken.Zeitbalken, AddressOf OnBarMouseDown)
                AddHandler Balken.Zeitbalken.MouseUp, AddressOf OnBarClick
                AddHandler Balken.Zeitbalken.MouseMove, AddressOf DragBar
                AddHandler Balken.Zeitbalken.MouseLeave, AddressOf OnBarMouseLeave
                Balken.Zeitbalken.BackColor = Balken.GewFarbe
                Balken.Zeitbalken.ContextMenuStrip = RowContextMenu
                Balken.Zeitbalken.BorderColor = Color.White
                ' A row whose number label matches the looked-up text sits one pixel higher. The
                ' UiScale term adds extra offset. For example, UiScale 1.5 gives 10×1.5−10 = 5
                ' more pixels.
                If Zeile.lblZeileNr.Text = ResourceStrings.LookupString(23764) Then
                    Balken.Zeitbalken.Top = Zeile.lblZeileNr.Top + 3 + CInt(10.0F * DatabaseUpdater.UiScale - 10.0F)
                Else
                    Balken.Zeitbalken.Top = Zeile.lblZeileNr.Top + 4 + CInt(10.0F * DatabaseUpdater.UiScale - 10.0F)
                End If
                ' The bar's control name ends with its time number, so the bar can be matched back
                ' to its record.
                Balken.Zeitbalken.Name = ResourceStrings.LookupString(75023) & CStr(Balken.GewZeitNr)
                Zeile.LiBalken.Add(Balken)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub DrawTimeBars()
        Dim Startzeit As Date = Date.Now
        Dim Von As Date, Bis As Date
        Try
            ListPanel.SuspendLayout()
            ' Clearing the panel removes all previous timeline controls. The dummy bar and the
            ' background template are then added back.
            ListPanel.Controls.Clear()
            ListPanel.Controls.Add(lblDummyBalken)
            ' The background template is created once and reused. Its mouse handlers are attached
            ' only at creation, so redrawing never stacks duplicate handlers.
            If _barTemplate Is Nothing Then
                _barTemplate = New LabelMitBorderColor(ListPanel)
                _barTemplate.BackColor = Color.White
                _barTemplate.BorderColor = Color.Gray
                AddHandler _barTemplate.MouseDown, AddressOf OnTimelineMouseDown
                AddHandler _barTemplate.MouseUp, AddressOf OnTimelineMouseUp
                AddHandler _barTemplate.MouseMove, AddressOf OnTimelineMouseMove
            End If
            _barTemplate.Controls.Clear()
            ListPanel.Controls.Add(_barTemplate)
            ' The drag-handle label lives inside the template and stays hidden until it is needed.
            _barTemplate.Controls.Add(_dragHandleLabel)
            _barTemplate.ContextMenuStrip = RowContextMenu
            _dragHandleLabel.BackColor = Color.Transparent
            _dragHandleLabel.ForeColor = Color.Transparent
            _dragHandleLabel.BorderStyle = BorderStyle.FixedSingle
            _dragHandleLabel.Visible = False
            _barTemplate.BringToFront()
            _barTemplate.Left = 0
            _barTemplate.Top = 0
            ' The template is as tall as all rows, the blank one included, plus 2 pixels.
            _barTemplate.Height = _scheduleRows.Count * cboDummyGewerk.Height + 2
            ' If the description holds fewer than 16 characters, no range is read and the view
            ' covers the next 300 days from now.
            If DescriptionLabel.Text.Length < 16 Then
                _startDate2 = Now
                _endDate = Now.AddDays(300)
            Else
                ' Otherwise the range is padded by scale: 30 days on each side for days, 14 for
                ' weeks, 2 for hours. For example, a 30-day project shown in weeks spans 58 days.
                GesamtddauerinDatums(DescriptionLabel.Text, Von, Bis)
                If RadioTwo.Checked Then
                    _startDate2 = Von.AddDays(-30)
                    _endDate = Bis.AddDays(30)
                End If
                If RadioThree.Checked Then
                    _startDate2 = Von.AddDays(-14)
                    _endDate = Bis.AddDays(14)
                End If
                If RadioOne.Checked Then
                    _startDate2 = Von.AddDays(-2)
                    _endDate = Bis.AddDays(2)
                End If
            End If
            ' Pixel density and the timeline are recomputed for the padded range before the row
            ' separators are drawn across it.
            UpdatePixelsPerUnit()
            RebuildTimeline(False)
            RebuildRowSeparators(_startDate2, _endDate)
            ' The template's width is set after the rebuild calls, from _columnCount.
            _barTemplate.Width = _columnCount
            ListPanel.ResumeLayout()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
        End Try
    End Sub
End Class
