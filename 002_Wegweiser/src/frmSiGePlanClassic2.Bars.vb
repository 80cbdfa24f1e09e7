' Builds the plan chart's row tree and its bar layer from two databases. For each group of the
' current PlanId it fetches and sorts detail rows from the secondary connection. It stacks one
' title row per group, one per new activity number and one per detail row, each 19 pixels below
' the one before, and attaches a bar to each detail row through AddTechEntry. LoadBarsFromDatabase
' later rebuilds only the bar entries against the existing rows, locating them with FindBarIndex.
' _rowCount, Cells and the _planState lists are shared by all these methods, and ClearPlanBars and
' ClearGraphics empty the bar lists and controls before they are filled again.
Imports lorreVel
Partial Public Class frmSiGePlanClassic2
    Inherits Form
#Region "Properties"
#End Region
    ''' <summary>
    ''' Unhooks the three mouse handlers from every bar label, deletes the label through
    ''' DeleteControl, and only then empties Entries, because clearing a list inside its own For
    ''' Each would throw.
    ''' </summary>
    Private Sub ClearPlanBars()
        Try
            For Each oTechbalken As BarEntry In _planState.Entries
                ' A failure while detaching the handlers of one entry is swallowed so that its
                ' label is still deleted and the loop goes on to the other entries.
                Try
                    RemoveHandler oTechbalken.BarLabel.MouseUp, AddressOf HandleBarClick
                    RemoveHandler oTechbalken.BarLabel.MouseMove, AddressOf HandleBarMouseMove
                    RemoveHandler oTechbalken.BarLabel.MouseLeave, AddressOf ClearHoverInfo
                Catch ex As Exception

                End Try
                clsSigePlanTools.DeleteControl(oTechbalken.BarLabel, AddressOf OnBarMouseDown)
                oTechbalken = Nothing
            Next
            _planState.Entries.Clear()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds every row from scratch: group rows, activity heading rows and detail rows go into
    ''' Cells in display order, with _rowCount as the next free slot. The date range is set from the
    ''' plan's total duration, and then the layout, bar, grid and scroll routines run.
    ''' </summary>
    Public Sub BaumUndZeitenAufbauen()
        Dim iAnzWgr As Integer = 0
        Dim ltGeFaDetails As New List(Of DataRow)
        Try
            Dim psKey As String
            Dim oT3 As Integer
            FooterPanel.SuspendLayout()
            FooterPanel.Visible = False
            ScrollPanel.SuspendLayout()
            ScrollPanel.Visible = False
            RightPanel.SuspendLayout()
            RightPanel.Visible = False
            ' Keeps the previous row count so that leftover rows can be hidden later; for example,
            ' 12 old rows and 8 new ones hide rows 8 to 11.
            Dim pn_Alt As Integer = _rowCount
            _rowCount = 0
            LineGroupCount = 0
            _planState.selectedIndex = 0
            Dim dat As New DBDaten(AppGlobals.FDB)
            Dim gef As New DBDaten(AppGlobals.FDB)
            Dim wgr As New DBDaten(AppGlobals.FDB)
            Dim SqlWgr As String
            wgr.HoleDaten(ResourceStrings.LookupString(432503) & PlanId & ResourceStrings.LookupString(44548), True, False)
            ' A provisional range of today plus 100 days; it is always replaced after the loop
            ' from the plan's stored duration.
            _rangeStart = CDate(clsSigePlanTools.DatumInTT_MM_JJJJ(DateTime.Now))
            _rangeEnd = clsSigePlanTools.DatumAddiereTage(_rangeStart, 100)
            Me.IsSyncing = False
            For Each oWgr As DataRow In wgr.Tabelle.Rows
                Dim psWghName As String = oWgr(ResourceStrings.LookupString(9775)).ToString
                ' These values are converted from text by implicit Integer conversion, so a
                ' non-numeric value throws and ends the whole build in the catch block.
                Dim piWgrNum As Integer = oWgr(ResourceStrings.LookupString(44659)).ToString
                Dim piDauer As Integer = oWgr(ResourceStrings.LookupString(45162)).ToString
                ' Cells is grown through ExtendCells once _rowCount reaches TimelineOffset, before
                ' Cells(_rowCount) is touched; each of the three row kinds repeats this check.
                If _rowCount >= TimelineOffset Then ExtendCells()
                clsSigePlanTools.CopyLabel(PlanOwnerLabel, Cells(_rowCount).TitleLabel)
                ' Only the very first row takes a fixed top. That row is always a group row here,
                ' because a group row is added before any of its detail rows, so later rows sit 19
                ' px apart: the fourth row is at 2 + 3 × 19 = 59.
                If _rowCount = 0 Then
                    Cells(_rowCount).TitleLabel.Top = 2
                Else
                    Cells(_rowCount).TitleLabel.Top = Cells(_rowCount - 1).TitleLabel.Top + 19
                End If
                oT3 = Cells(_rowCount).TitleLabel.Top
                Cells(_rowCount).TitleLabel.BringToFront()
                Cells(_rowCount).TitleLabel.Visible = True
                ' Kind2 and Nummer record the row type and its key; FindBarIndex later searches on
                ' exactly these two fields.
                Cells(_rowCount).Kind2 = RowKind.Gewerk
                Cells(_rowCount).Index = _rowCount
                Cells(_rowCount).Nummer = piWgrNum
                ' The second argument is True only for group rows and False for activity and
                ' detail rows.
                DrawGridLine(_rowCount, True)
                Cells(_rowCount).TitleLabel.Text = psWghName
                _rowCount += 1
                psKey = ResourceStrings.LookupString(186345)
                RegisterRowKey(psKey, (ResourceStrings.LookupString(44623)), (ResourceStrings.LookupString(44981)), ResourceStrings.LookupString(57365), piWgrNum)

                Dim er As DBDaten
                er = New DBDaten(AppGlobals.FDB)
                ' Picks the query form by database type. One form qualifies the three table
                ' references with the secondary connection's DataSource; the other inserts a
                ' prefix built from the server name and the application's major version. The group
                ' number is appended in both cases.
                If String.Equals(er.Verbindung.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    SqlWgr = ResourceStrings.LookupString(432455) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(433867) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(433770) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(434165) & piWgrNum & ResourceStrings.LookupString(29325)
                Else
                    Dim psSqlTeil As String = ResourceStrings.LookupString(92940) & AppGlobals.SecondaryConnection.Servername & ResourceStrings.LookupString(185656) & Global.My.Application.Info.Version.Major & ResourceStrings.LookupString(92938)
                    SqlWgr = ResourceStrings.LookupString(433157) & psSqlTeil & ResourceStrings.LookupString(433560) & psSqlTeil & ResourceStrings.LookupString(433460) & psSqlTeil & ResourceStrings.LookupString(433490) & piWgrNum & ResourceStrings.LookupString(29325)
                End If
                er.HoleDaten(SqlWgr, True, False)
                If er Is Nothing Then
                    clsSigePlanTools.MsgBox_Kritisch(ResourceStrings.LookupString(426966))

                    Return
                End If
                ' Seven sort column names are passed to InsertSortedRows, which fills the reused
                ' list. The list is cleared first so rows from the previous group do not carry
                ' over.
                Dim SelSp As New List(Of String)
                SelSp.Add(ResourceStrings.LookupString(426784))
                SelSp.Add(ResourceStrings.LookupString(426793))
                SelSp.Add(ResourceStrings.LookupString(426768))
                SelSp.Add(ResourceStrings.LookupString(187381))
                SelSp.Add(ResourceStrings.LookupString(426759))
                SelSp.Add(ResourceStrings.LookupString(426761))
                SelSp.Add(ResourceStrings.LookupString(426876))
                Dim iGefAct As Integer
                ltGeFaDetails.Clear()
                DatabaseMaintenance.InsertSortedRows(er.Tabelle.Rows, ltGeFaDetails, SelSp)
                ' Starting at -1 makes the first detail row open an activity heading. After that,
                ' a heading appears whenever the number changes, so the numbers 5, 5, 7 produce
                ' headings before the first and third rows.
                iGefAct = -1
                For Each drGefDetail As DataRow In ltGeFaDetails
                    Dim iGefNum As Integer = drGefDetail(ResourceStrings.LookupString(57578)).ToString
                    Dim iTaetNum As Integer = drGefDetail(ResourceStrings.LookupString(37965)).ToString
                    Dim piGefID As Integer = drGefDetail(ResourceStrings.LookupString(60524)).ToString
                    If iGefAct <> iGefNum Then
                        ' Activity headings are titled by GetEntryCode for the activity number and
                        ' keep that number in Nummer.
                        Dim psGefText As String = GetEntryCode(iGefNum, 2)

                        iGefAct = iGefNum
                        If _rowCount >= TimelineOffset Then ExtendCells()
                        clsSigePlanTools.CopyLabel(PlanDateLabel, Cells(_rowCount).TitleLabel)
                        If _rowCount = 0 Then
                            Cells(_rowCount).TitleLabel.Top = 1
                        Else
                            Cells(_rowCount).TitleLabel.Top = Cells(_rowCount - 1).TitleLabel.Top + 19
                        End If

                        Cells(_rowCount).TitleLabel.BringToFront()
                        Cells(_rowCount).TitleLabel.Text = psGefText
                        Cells(_rowCount).TitleLabel.Visible = True
                        Cells(_rowCount).Kind2 = RowKind.Activity
                        Cells(_rowCount).Index = _rowCount
                        Cells(_rowCount).Nummer = iGefNum
                        DrawGridLine(_rowCount, False)
                        _rowCount += 1
                    End If
                    Dim STaet As String
                    ' Detail rows are titled by GetEntryText for their own number, but Nummer
                    ' holds the row ID, which is what FindBarIndex later matches.
                    STaet = GetEntryText(iTaetNum, 2)
                    If _rowCount >= TimelineOffset Then ExtendCells()
                    clsSigePlanTools.CopyLabel(PlanNameLabel, Cells(_rowCount).TitleLabel)
                    If _rowCount = 0 Then
                        Cells(_rowCount).TitleLabel.Top = 1
                    Else
                        Cells(_rowCount).TitleLabel.Top = Cells(_rowCount - 1).TitleLabel.Top + 19
                    End If
                    Cells(_rowCount).TitleLabel.BringToFront()
                    Cells(_rowCount).TitleLabel.Text = STaet
                    Cells(_rowCount).TitleLabel.Visible = True
                    Cells(_rowCount).Kind2 = RowKind.Taetigkeit
                    Cells(_rowCount).Index = _rowCount
                    Cells(_rowCount).Nummer = piGefID
                    DrawGridLine(_rowCount, False)

                    psKey = ResourceStrings.LookupString(187201)
                    RegisterRowKey(psKey, (ResourceStrings.LookupString(40437)), (ResourceStrings.LookupString(40442)), (ResourceStrings.LookupString(60524)), piGefID)
                    Dim piGefBem As String
                    Dim psBst As String
                    Dim iBst As Integer
                    ' A null or non-numeric value in this column falls back to 1.
                    If drGefDetail(ResourceStrings.LookupString(36774)) Is DBNull.Value Then
                        iBst = 1
                    Else
                        psBst = drGefDetail(ResourceStrings.LookupString(36774)).ToString
                        Dim erg As Boolean = Integer.TryParse(psBst, iBst)
                        If erg = False Then
                            iBst = 1
                        End If
                        If iBst = 1 Then
                            piGefBem = ResourceStrings.LookupString(33324)
                        End If


                    End If
                    ' The text passed to AddTechEntry comes from this column and is empty when the
                    ' column is null.
                    If drGefDetail(ResourceStrings.LookupString(37978)) Is DBNull.Value Then
                        piGefBem = ""
                    Else
                        piGefBem = drGefDetail(ResourceStrings.LookupString(37978)).ToString
                    End If
                    ' The bar is attached with the current _rowCount before it is incremented, so
                    ' it lines up with the detail row just created.
                    AddTechEntry(iTaetNum, piGefID, _rowCount, piGefBem)
                    _rowCount += 1
                Next
                iAnzWgr += 1
            Next
            Dim pdSTd As Date
            Dim pdETd As Date
            ' Start and end are returned through the two date arguments; a start of Date.MaxValue
            ' means no dates were found, so the range falls back to today plus 100 days and the
            ' scale label is cleared.
            clsSigePlanTools.SigeplanGesamtdauerholen(PlanId, True, pdSTd, pdETd)
            If pdSTd = Date.MaxValue Then
                _rangeStart = Now.Date
                _rangeEnd = Now.AddDays(100)
                Me.ScaleLabelOne.Text = ""
            Else
                _rangeStart = pdSTd
                _rangeEnd = pdETd
                Me.ScaleLabelOne.Text = clsSigePlanTools.DatumInTT_MM_JJJJ(_rangeStart) & ResourceStrings.LookupString(46737) & clsSigePlanTools.DatumInTT_MM_JJJJ(_rangeEnd)
            End If
            ' Pads the range by the selected view: Terminal adds 2 days on each side, Zwei_Monate
            ' 14 and Halbjahr 30, so a 30-day span becomes 88 days in Halbjahr. Any other value
            ' leaves the range unpadded.
            Select Case _planState.Range2
                Case DatabaseUpdater.SelectionKind.Terminal
                    _rangeStart = clsSigePlanTools.DatumAddiereTage(_rangeStart, -2)
                    _rangeEnd = clsSigePlanTools.DatumAddiereTage(_rangeEnd, 2)
                Case DatabaseUpdater.SelectionKind.Zwei_Monate
                    _rangeStart = clsSigePlanTools.DatumAddiereTage(_rangeStart, -14)
                    _rangeEnd = clsSigePlanTools.DatumAddiereTage(_rangeEnd, 14)
                Case DatabaseUpdater.SelectionKind.Halbjahr
                    _rangeStart = clsSigePlanTools.DatumAddiereTage(_rangeStart, -30)
                    _rangeEnd = clsSigePlanTools.DatumAddiereTage(_rangeEnd, 30)
            End Select
            ' When the final row is a group with no detail rows, its label is made 2 px taller;
            ' Panel2 gets the same 2 px further down.
            If _rowCount > 0 Then
                If Cells(_rowCount - 1).Kind2 = RowKind.Gewerk Then
                    Cells(_rowCount - 1).TitleLabel.Height = Cells(_rowCount - 1).TitleLabel.Height + 2

                End If
            End If
            ' Rows left over from a longer previous build keep their controls, so their title,
            ' grid line and marker are hidden rather than removed.
            If pn_Alt > _rowCount Then
                For i As Integer = _rowCount To pn_Alt - 1
                    Cells(i).TitleLabel.Visible = False
                    _gridLines(i).Visible = False
                    _planState.Markers(i).Visible = False
                Next
            End If

            ' The timeline is laid out first, then the bars are drawn and reloaded against the
            ' rows just built.
            LayoutTimeline()

            AlleBalkenZeichnen()
            ReloadBars()
            If _rowCount > 0 Then
                ' A 2 px silver strip styled from FooterLabel2 is placed at the left edge of the
                ' last row's top, on ButtonPanel.
                Dim i As New LabelMitBorderColor
                clsSigePlanTools.CopyLabel(FooterLabel2, i, Nothing)
                i.BackColor = Color.Silver
                i.Left = 1
                i.Width = 2
                i.Top = Cells(_rowCount - 1).TitleLabel.Top
                i.Height = 19
                i.BringToFront()
                ButtonPanel.Controls.Add(i)
            End If

            Koordinationmalen()
            RebuildGridLines()
            Scrollbalkenanpassen()
            If _rowCount > 0 Then
                If Cells(_rowCount - 1).Kind2 = RowKind.Gewerk Then
                    _planState.Panel2.Height = _planState.Panel2.Height + 2
                End If
            End If
            ' The container height follows Panel2 after its possible 2 px adjustment.
            _planState.Container.Height = _planState.Panel2.Height
            BringLinesToFront()
            bGeladen = True
            ButtonPanel.ResumeLayout()
            ButtonPanel.Visible = True
            FooterPanel.ResumeLayout()
            FooterPanel.Visible = True
            ScrollPanel.ResumeLayout()
            ScrollPanel.Visible = True
            RightPanel.ResumeLayout()
            RightPanel.Visible = True

            ' Scrollbars are adjusted a second time after the panels have resumed layout and
            ' become visible again.
            Scrollbalkenanpassen()
            Dim i1 As Integer
            ' Below edit level 2, every title label in Cells is disabled, including hidden ones
            ' beyond _rowCount.
            If EditLevel < 2 Then
                For i1 = 0 To Cells.Count - 1
                    Cells(i1).TitleLabel.Enabled = False
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Redraws only the bars, leaving the rows alone. ClearGraphics is called with True, which also
    ''' empties HoriItems, so the reload starts from an empty list; the wait cursor is shown
    ''' throughout.
    ''' </summary>
    Public Sub Koordinationneuaufbauen()
        Me.Cursor = Cursors.WaitCursor
        ClearGraphics(True, False)
        LoadBarsFromDatabase()
        Koordinationmalen()
        ButtonPanel.Update()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Rebuilds the bar entries for rows that already exist. It runs the same per-group detail
    ''' query and sort as the row build, and for each detail row it finds the matching row index and
    ''' calls AddTechEntry.
    ''' </summary>
    Private Sub LoadBarsFromDatabase()
        Try
            Dim sqlGef As String = ""
            Dim iBst As Integer
            Dim psGefaehrdungen As String = ""
            Dim GefDetailDatarows As New List(Of DataRow)
            ' StatusMessages and HoriItems are emptied so that reloading does not add the same
            ' entries twice.
            StatusMessages.Clear()
            _planState.HoriItems.Clear()
            Dim ger As DBDaten

            Dim iGefId As Integer

            Dim iGantChart As Integer
            Dim iGefNum As Integer
            Dim iTaet As Integer

            ger = New DBDaten(AppGlobals.FDB)
            ger.HoleDaten(ResourceStrings.LookupString(426863) & PlanId.ToString, False, False)

            For Each GefdrNew As DataRow In ger.Tabelle.Rows
                iGefNum = GefdrNew(ResourceStrings.LookupString(44659)).ToString
                If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    sqlGef = ResourceStrings.LookupString(432455) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(426174) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(426206) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(426106) & iGefNum
                Else
                    Dim psSQLTeil As String = ResourceStrings.LookupString(92940) & AppGlobals.SecondaryConnection.Servername & ResourceStrings.LookupString(185656) & Global.My.Application.Info.Version.Major & ResourceStrings.LookupString(92938)
                    sqlGef = ResourceStrings.LookupString(433157) & psSQLTeil & ResourceStrings.LookupString(427662) & psSQLTeil & ResourceStrings.LookupString(427579) & psSQLTeil & ResourceStrings.LookupString(427610) & iGefNum
                End If

                Dim gefAct As New DBDaten(AppGlobals.FDB)
                gefAct.HoleDaten(sqlGef, True, False)
                Dim SelSp As New List(Of String)
                SelSp.Add(ResourceStrings.LookupString(426784))
                SelSp.Add(ResourceStrings.LookupString(426793))
                SelSp.Add(ResourceStrings.LookupString(426768))
                SelSp.Add(ResourceStrings.LookupString(187381))
                SelSp.Add(ResourceStrings.LookupString(426759))
                SelSp.Add(ResourceStrings.LookupString(426761))
                SelSp.Add(ResourceStrings.LookupString(426876))


                GefDetailDatarows.Clear()
                DatabaseMaintenance.InsertSortedRows(gefAct.Tabelle.Rows, GefDetailDatarows, SelSp)
                ' Null numeric columns become 0 here, unlike in the row build.
                For Each drGefDetail As DataRow In GefDetailDatarows
                    If drGefDetail(ResourceStrings.LookupString(36774)) Is DBNull.Value Then
                        iBst = 0
                    Else
                        ' This value is converted without TryParse, so non-numeric text throws
                        ' into the catch and skips all remaining rows and groups.
                        iBst = drGefDetail(ResourceStrings.LookupString(36774)).ToString
                    End If
                    If iBst = 1 Then
                        psGefaehrdungen = ResourceStrings.LookupString(33324)
                    End If
                    If drGefDetail(ResourceStrings.LookupString(427218)) Is DBNull.Value Then
                        psGefaehrdungen = ""
                    Else
                        psGefaehrdungen = drGefDetail(ResourceStrings.LookupString(427218)).ToString
                    End If

                    If drGefDetail(ResourceStrings.LookupString(37965)) Is DBNull.Value Then
                        iTaet = 0
                    Else
                        iTaet = drGefDetail(ResourceStrings.LookupString(37965)).ToString
                    End If

                    If drGefDetail(ResourceStrings.LookupString(60524)) Is DBNull.Value Then
                        iGefId = 0
                    Else
                        iGefId = drGefDetail(ResourceStrings.LookupString(60524)).ToString
                    End If
                    ' The row position is looked up by ID rather than by counting, so the bars
                    ' follow the rows created earlier; an ID without a detail row yields -1.
                    iGantChart = FindBarIndex(iGefId)
                    AddTechEntry(iTaet, iGefId, iGantChart, psGefaehrdungen)
                Next
            Next
            Dim i As Integer = _planState.HoriItems.Count


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Linear search for the first detail row whose Nummer equals the given ID; it returns that
    ''' row's Index, or -1 when none matches. The Kind2 test keeps a group or activity heading with
    ''' the same number from matching; for example, with Nummer 12 on both a group row and a detail
    ''' row, only the detail row is returned.
    ''' </summary>
    Private Function FindBarIndex(iGefaehrdung As Integer) As Integer
        FindBarIndex = -1
        Try
            For i As Integer = 0 To Cells.Count - 1
                If Cells(i).Nummer = iGefaehrdung And Cells(i).Kind2 = RowKind.Taetigkeit Then
                    FindBarIndex = Cells(i).Index
                    Exit For
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Raises every grid line in z-order so that bars and labels added later do not cover them.
    ''' </summary>
    Private Sub BringLinesToFront()
        For i As Integer = 0 To _gridLines.Count - 1

            _gridLines(i).BringToFront()

        Next
    End Sub
    ''' <summary>
    ''' Entfernt die Markierungen und die Technikbalken aus dem Panel; bei bImmerAlleLoeschen=True werden alle Steuerelemente des Panels entfernt
    ''' </summary>
    ''' <param name="bHoleDaten">Wenn True wird die Liste der Technikbalken geleert, bei False nicht</param>
    ''' <param name="bImmerAlleLoeschen">Wenn True werden alle Steuerelemente des Panels entfernt, bei False nicht</param>
    ''' <remarks></remarks>
    Private Sub ClearGraphics(bHoleDaten As Boolean, bImmerAlleLoeschen As Boolean)
        Try
            ' Labels in BorderedLabels are detached and the list is emptied. HoriItems controls
            ' are detached too, but that list is kept unless bHoleDaten is True, so its items can
            ' be drawn again.
            For Each PBKreis2 As LabelMitBorderColor In BorderedLabels
                ButtonPanel.Controls.Remove(PBKreis2)
            Next
            BorderedLabels.Clear()
            For Each SiTechhori1 As SiTechHori In _planState.HoriItems
                If SiTechhori1.Kreis IsNot Nothing Then
                    ButtonPanel.Controls.Remove(SiTechhori1.Kreis)
                End If
                If SiTechhori1.Techbalken IsNot Nothing Then
                    ButtonPanel.Controls.Remove(SiTechhori1.Techbalken)
                End If
            Next
            If bImmerAlleLoeschen = True Then
                If ButtonPanel.Controls.Count > 0 Then
                    ' Removal runs backwards because each Remove shifts the later indexes down,
                    ' and a forward loop would skip every other control. Remove only detaches a
                    ' control; nothing here disposes it.
                    For Controls1 As Integer = ButtonPanel.Controls.Count - 1 To 0 Step -1
                        ButtonPanel.Controls.Remove(ButtonPanel.Controls(Controls1))
                    Next
                End If
            End If
            If bHoleDaten Then
                _planState.HoriItems.Clear()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
