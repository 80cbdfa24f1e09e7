Imports Wegweiser

''' <summary>
''' The SiGePlan classic windows, opened the way the program opens them: the plan window as the
''' main window and the overview create it, its children inside it, the dialogs from the child
''' that opens them. No company database is here, so loading ends at that host and the windows
''' show their own messages; the tests close every modal window that comes up.
''' </summary>
Public Class SiGePlanClassicWindowsTests
    Inherits GermanStartTests

    ''' <summary>The plan window as the main window opens it for a new plan of a site.</summary>
    Private Shared Function NewPlanOfSite() As frmSgpClsStart
        Dim frm As New frmSgpClsStart
        frm.ObjID = 0
        frm.BstID = 12
        frm.Sigename = "Baustelle 12"
        Return frm
    End Function

    ''' <summary>The chart window as the plan window creates it, shown inside the plan window.</summary>
    Private Shared Function VisuIn(host As frmSgpClsStart) As frmSgpClsVisu
        Dim visu As New frmSgpClsVisu(host.ObjID, 2)
        visu.MdiParent = host
        ' Mono lays out an auto-sized maximized child with anchored panels over and over for a
        ' minute; the window's own sizes are the same without it.
        visu.AutoSize = False
        ShowAndSettle(visu)
        Return visu
    End Function

    <Fact>
    Public Sub SgpClsStart_opens_for_a_new_plan_of_a_site_with_its_tabs_and_the_inspection_log()
        Using closer As New ModalCloser, frm As frmSgpClsStart = NewPlanOfSite()
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.True(frm.IsMdiContainer)
            Assert.Equal("Baustelle 12", frm.SigeplanNameBox.Text)
            Assert.Equal(4, frm.MenuBar.Items.Count)
            Assert.Contains(frm.MdiChildren, Function(c) TypeOf c Is InspectionLogForm)
        End Using
    End Sub

    <Fact>
    Public Sub SigePlanStart_of_the_classic_tab_is_the_same_plan_window()
        Using closer As New ModalCloser, frm As New frmSigePlanStart
            frm.OrgRecht = 1
            frm.ObjID = -1
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.IsAssignableFrom(Of frmSgpClsStart)(frm)
            Assert.True(frm.SigeplanNameBox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TreeForm_opens_inside_the_plan_window_with_tree_lists_and_dates()
        Using closer As New ModalCloser, host As frmSgpClsStart = NewPlanOfSite()
            ShowAndSettle(host)
            Dim tree As New TreeForm(host.ObjID, 2)
            tree.MdiParent = host
            ShowAndSettle(tree)
            Assert.True(tree.Visible)
            For Each ctl As Control In {tree.ClassTree, tree.ItemsCheckedList, tree.ExtraCheckedList, tree.DateSelector, tree.ContentPanel, tree.AddEntryButton, tree.HoverActionButton}
                Assert.True(ctl.Visible, ctl.Name)
            Next
            ' With no plan data the tree holds only its root.
            tree.SigeplanFormLaden()
            Assert.Equal(1, tree.ClassTree.Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Visu_opens_inside_the_plan_window_with_its_chart_panels()
        Using closer As New ModalCloser, host As frmSgpClsStart = NewPlanOfSite()
            ShowAndSettle(host)
            Dim visu As frmSgpClsVisu = VisuIn(host)
            Assert.True(visu.Visible)
            Assert.True(visu.PlanPanel2.Visible And visu.ScrollablePanel.Visible And visu.DocumentationButton2.Visible)
        End Using
    End Sub

    ''' <summary>The plan window loads the chart when it is first shown; a plan it can't read still leaves the chart's panels shown.</summary>
    <Fact>
    Public Sub Visu_shows_its_chart_panels_again_when_building_the_times_fails()
        Using closer As New ModalCloser, host As frmSgpClsStart = NewPlanOfSite()
            ShowAndSettle(host)
            Dim visu As frmSgpClsVisu = VisuIn(host)
            visu.Laden()
            Settle()
            Assert.True(visu.ScrollablePanel.Visible And visu.TimelineHeaderPanel2.Visible, String.Join(" | ", closer.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub InspectionLog_opens_from_the_overview_with_its_grid()
        Using closer As New ModalCloser, frm As New InspectionLogForm
            frm.SigeplanID = 7
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.True(frm.TopPanel.Visible, "TopPanel")
            Assert.True(frm.MainPanel.Visible, "MainPanel")
            Assert.Contains(frm.MainPanel.Controls.Cast(Of Control), Function(c) TypeOf c Is C1.Win.C1FlexGrid.C1FlexGrid)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelAuswahl_opens_as_the_schedule_opens_it()
        Using closer As New ModalCloser, frm As New frmExcelAuswahl(5)
            frm._reportMode = AppGlobals.LogLevel.Bauablaufplan
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.True(frm.ExcelButton.Visible And frm.FormatGroup.Visible And frm.PeriodGroup.Visible)
        End Using
    End Sub

    ''' <summary>The small dialogs as their openers create them (New, then ShowDialog).</summary>
    <Theory>
    <InlineData(GetType(frmBalkenZeitauswahl))>
    <InlineData(GetType(frmSgpClsBpTermin))>
    <InlineData(GetType(frmSigeClsMassLoesch))>
    <InlineData(GetType(frmSigeGewAuswahl))>
    <InlineData(GetType(frmSigeKop))>
    <InlineData(GetType(frmSgpClsGefMasSuche))>
    Public Sub Dialog_opens_with_its_controls(window As Type)
        Using closer As New ModalCloser, frm As Form = CType(Activator.CreateInstance(window), Form)
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.True(frm.Controls.Count > 0)
        End Using
    End Sub

    ''' <summary>
    ''' The Excel choice hands the plan kind to clsBauzeitenExcel as 0 to 4, and the exporter reads
    ''' it back as these numbers: the windows' names for the kinds must be those numbers.
    ''' </summary>
    <Theory>
    <InlineData(CInt(AppGlobals.LogLevel.Balkenplan), 0)>
    <InlineData(CInt(AppGlobals.LogLevel.Abzeichnungsplan), 1)>
    <InlineData(CInt(AppGlobals.LogLevel.Sonderplan), 2)>
    <InlineData(CInt(AppGlobals.LogLevel.Kreuzplan), 3)>
    <InlineData(CInt(AppGlobals.LogLevel.Abzeichnungsliste), 4)>
    Public Sub Plan_kinds_are_the_numbers_the_export_reads(kind As Integer, number As Integer)
        Assert.Equal(number, kind)
    End Sub

    ''' <summary>
    ''' TreeForm clears a row of dates only after Ja; the box switches that question off for the
    ''' kind of question asked (_type 1 or 2).
    ''' </summary>
    <Theory>
    <InlineData(1, True, DialogResult.Yes)>
    <InlineData(2, True, DialogResult.No)>
    <InlineData(2, False, DialogResult.Yes)>
    Public Sub EdiLoeFrage_answers_and_switches_its_question_off(kind As Integer, tick As Boolean, answer As DialogResult)
        Dim tooltips As Boolean = AppGlobals.TableNames.ShowTooltips
        Dim audit As Boolean = AppGlobals.TableNames.EnableAuditLog
        Try
            AppGlobals.TableNames.ShowTooltips = True
            AppGlobals.TableNames.EnableAuditLog = True
            Using frm As New frmSigeEdiLoeFrage With {._type = kind}
                ShowAndSettle(frm)
                frm.SaveCheckBox.Checked = tick
                If answer = DialogResult.Yes Then frm.YesButton.PerformClick() Else frm.NoButton.PerformClick()
                Assert.Equal(answer, frm.DialogResult)
            End Using
            Assert.Equal(Not (tick And kind = 1), AppGlobals.TableNames.ShowTooltips)
            Assert.Equal(Not (tick And kind = 2), AppGlobals.TableNames.EnableAuditLog)
        Finally
            AppGlobals.TableNames.ShowTooltips = tooltips
            AppGlobals.TableNames.EnableAuditLog = audit
        End Try
    End Sub

End Class
