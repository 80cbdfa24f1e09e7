Partial Public Class AmsConstructionForm

    ' Controls the code pieces name (Handles clauses and bodies) that no other piece declares.
    Friend WithEvents btnCsvExport As Button
    Friend WithEvents VqmbLinkLabel As LinkLabel
    Friend WithEvents AmsLinkLabel As LinkLabel
    Friend WithEvents HelpLinkLabel As LinkLabel
    Friend WithEvents CopyDocumentsButton As Button
    Friend WithEvents OkButton As Button
    Friend WithEvents SettingsButton As Button

    ' The step pages: page 0 the overview, pages 1 to 11 one AMS step each (AmsConstructionForm.ControlGroups fills StepPanelN
    ' with the step's items; ConfigureGrid finds the step's grid on page N by its name).
    Friend WithEvents MainTabControl As TabControl
    Friend WithEvents StepPanel1 As Panel
    Friend WithEvents StepPanel2 As Panel
    Friend WithEvents StepPanel3 As Panel
    Friend WithEvents StepPanel4 As Panel
    Friend WithEvents StepPanel5 As Panel
    Friend WithEvents StepPanel6 As Panel
    Friend WithEvents StepPanel7 As Panel
    Friend WithEvents StepPanel8 As Panel
    Friend WithEvents StepPanel9 As Panel
    Friend WithEvents StepPanel10 As Panel
    Friend WithEvents StepPanel11 As Panel
    Friend WithEvents StepControlA1 As TextBox
    Friend WithEvents StepControlA2 As TextBox
    Friend WithEvents StepControlA3 As TextBox
    Friend WithEvents StepControlA4 As TextBox
    Friend WithEvents StepControlA5 As TextBox
    Friend WithEvents StepControlA6 As TextBox
    Friend WithEvents StepControlA7 As TextBox
    Friend WithEvents StepControlA8 As TextBox
    Friend WithEvents StepControlA9 As TextBox
    Friend WithEvents StepControlA10 As TextBox
    Friend WithEvents StepControlA11 As TextBox
    Friend WithEvents StepControlB1 As Label
    Friend WithEvents StepControlB2 As Label
    Friend WithEvents StepControlB3 As Label
    Friend WithEvents StepControlB4 As Label
    Friend WithEvents StepControlB5 As Label
    Friend WithEvents StepControlB6 As Label
    Friend WithEvents StepControlB7 As Label
    Friend WithEvents StepControlB8 As Label
    Friend WithEvents StepControlB9 As Label
    Friend WithEvents StepControlB10 As Label
    Friend WithEvents StepControlB11 As Label
    Friend WithEvents StepGrid1 As DataGridView
    Friend WithEvents StepGrid2 As DataGridView
    Friend WithEvents StepGrid3 As DataGridView
    Friend WithEvents StepGrid4 As DataGridView
    Friend WithEvents StepGrid5 As DataGridView
    Friend WithEvents StepGrid7 As DataGridView

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HintProvider = New ToolTip(Me._components)
        Me.RefreshTimer = New Timer(Me._components)
        Me.FolderDialog = New FolderBrowserDialog()
        Me.MainTabControl = New TabControl With {.Location = New Point(8, 50), .Size = New Size(1040, 600), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .Name = "MainTabControl"}

        ' Page 0: overview
        Me.CaptionLabel = New Label With {.Location = New Point(10, 10), .Size = New Size(600, 24), .Name = "CaptionLabel"}
        Me.InfoLabel = New Label With {.Location = New Point(10, 40), .Size = New Size(1000, 40), .Name = "InfoLabel"}
        Me.SecondLabel = New Label With {.Location = New Point(10, 90), .Size = New Size(150, 20), .Name = "SecondLabel"}
        Me.InputBox = New TextBox With {.Location = New Point(165, 87), .Size = New Size(500, 20), .Name = "InputBox"}
        Me.PrintButton = New Button With {.Location = New Point(670, 85), .Size = New Size(100, 25), .Text = "Ordner", .Name = "PrintButton"}
        Me._openAmsButton = New Button With {.Location = New Point(775, 85), .Size = New Size(100, 25), .Text = "Öffnen", .Name = "_openAmsButton"}
        Me.ThirdLabel = New Label With {.Location = New Point(10, 120), .Size = New Size(1000, 40), .Name = "ThirdLabel"}
        Me.FirstLinkLabel = New LinkLabel With {.Location = New Point(10, 170), .Size = New Size(300, 20), .Name = "FirstLinkLabel"}
        Me.SecondLinkLabel = New LinkLabel With {.Location = New Point(10, 195), .Size = New Size(300, 20), .Name = "SecondLinkLabel"}
        Me.ThirdLinkLabel = New LinkLabel With {.Location = New Point(10, 220), .Size = New Size(300, 20), .Name = "ThirdLinkLabel"}
        Me.FourthLinkLabel = New LinkLabel With {.Location = New Point(10, 245), .Size = New Size(300, 20), .Name = "FourthLinkLabel"}
        Me.VqmbLinkLabel = New LinkLabel With {.Location = New Point(330, 170), .Size = New Size(300, 20), .Name = "VqmbLinkLabel"}
        Me.AmsLinkLabel = New LinkLabel With {.Location = New Point(330, 195), .Size = New Size(300, 20), .Name = "AmsLinkLabel"}
        Me.HelpLinkLabel = New LinkLabel With {.Location = New Point(330, 220), .Size = New Size(300, 20), .Name = "HelpLinkLabel"}
        Me.CopyDocumentsButton = New Button With {.Location = New Point(10, 280), .Size = New Size(180, 27), .Text = "Dokumente kopieren", .Name = "CopyDocumentsButton"}
        Me.ThirdButton = New Button With {.Location = New Point(200, 280), .Size = New Size(120, 27), .Name = "ThirdButton"}
        Me.FourthButton = New Button With {.Location = New Point(330, 280), .Size = New Size(120, 27), .Text = "Erneut", .Name = "FourthButton"}
        Me.FifthButton = New Button With {.Location = New Point(460, 280), .Size = New Size(120, 27), .Text = "Hilfe", .Name = "FifthButton"}
        Me.SixthButton = New Button With {.Location = New Point(590, 280), .Size = New Size(120, 27), .Name = "SixthButton"}
        Me.HoverButton = New Button With {.Location = New Point(720, 280), .Size = New Size(120, 27), .Name = "HoverButton"}
        Me.btnCsvExport = New Button With {.Location = New Point(850, 280), .Size = New Size(120, 27), .Text = "CSV", .Name = "btnCsvExport"}
        Me.ContentPanel = New Panel With {.Location = New Point(10, 320), .Size = New Size(1010, 240), .AutoScroll = True, .Name = "ContentPanel"}
        Dim overviewPage As New TabPage With {.Text = "Übersicht", .Name = "tpUebersicht"}
        overviewPage.Controls.AddRange(New Control() {CaptionLabel, InfoLabel, SecondLabel, InputBox, PrintButton, _openAmsButton, ThirdLabel, FirstLinkLabel, SecondLinkLabel, ThirdLinkLabel, FourthLinkLabel, VqmbLinkLabel, AmsLinkLabel, HelpLinkLabel, CopyDocumentsButton, ThirdButton, FourthButton, FifthButton, SixthButton, HoverButton, btnCsvExport, ContentPanel})
        Me.MainTabControl.TabPages.Add(overviewPage)

        ' Page 1: step 1 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel1 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel1"}
        Me.StepControlB1 = New Label With {.Text = "Bemerkung", .Name = "StepControlB1"}
        Me.StepControlA1 = New TextBox With {.Multiline = True, .Name = "StepControlA1"}
        Me.StepGrid1 = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "1"}
        Dim stepPage1 As New TabPage With {.Text = "1", .Name = "tpSchritt1"}
        stepPage1.Controls.AddRange(New Control() {StepPanel1, StepControlB1, StepControlA1, StepGrid1})
        Me.MainTabControl.TabPages.Add(stepPage1)

        ' Page 2: step 2 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel2 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel2"}
        Me.StepControlB2 = New Label With {.Text = "Bemerkung", .Name = "StepControlB2"}
        Me.StepControlA2 = New TextBox With {.Multiline = True, .Name = "StepControlA2"}
        Me.StepGrid2 = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "2"}
        Dim stepPage2 As New TabPage With {.Text = "2", .Name = "tpSchritt2"}
        stepPage2.Controls.AddRange(New Control() {StepPanel2, StepControlB2, StepControlA2, StepGrid2})
        Me.MainTabControl.TabPages.Add(stepPage2)

        ' Page 3: step 3 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel3 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel3"}
        Me.StepControlB3 = New Label With {.Text = "Bemerkung", .Name = "StepControlB3"}
        Me.StepControlA3 = New TextBox With {.Multiline = True, .Name = "StepControlA3"}
        Me.StepGrid3 = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "3"}
        Dim stepPage3 As New TabPage With {.Text = "3", .Name = "tpSchritt3"}
        stepPage3.Controls.AddRange(New Control() {StepPanel3, StepControlB3, StepControlA3, StepGrid3})
        Me.MainTabControl.TabPages.Add(stepPage3)

        ' Page 4: step 4 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel4 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel4"}
        Me.StepControlB4 = New Label With {.Text = "Bemerkung", .Name = "StepControlB4"}
        Me.StepControlA4 = New TextBox With {.Multiline = True, .Name = "StepControlA4"}
        Me.StepGrid4 = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "4"}
        Dim stepPage4 As New TabPage With {.Text = "4", .Name = "tpSchritt4"}
        stepPage4.Controls.AddRange(New Control() {StepPanel4, StepControlB4, StepControlA4, StepGrid4})
        Me.MainTabControl.TabPages.Add(stepPage4)

        ' Page 5: step 5 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel5 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel5"}
        Me.StepControlB5 = New Label With {.Text = "Bemerkung", .Name = "StepControlB5"}
        Me.StepControlA5 = New TextBox With {.Multiline = True, .Name = "StepControlA5"}
        Me.StepGrid5 = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "5"}
        Dim stepPage5 As New TabPage With {.Text = "5", .Name = "tpSchritt5"}
        stepPage5.Controls.AddRange(New Control() {StepPanel5, StepControlB5, StepControlA5, StepGrid5})
        Me.MainTabControl.TabPages.Add(stepPage5)

        ' Page 6: step 6 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel6 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel6"}
        Me.StepControlB6 = New Label With {.Text = "Bemerkung", .Name = "StepControlB6"}
        Me.StepControlA6 = New TextBox With {.Multiline = True, .Name = "StepControlA6"}
        Me.FifthGrid = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "6"}
        Dim stepPage6 As New TabPage With {.Text = "6", .Name = "tpSchritt6"}
        stepPage6.Controls.AddRange(New Control() {StepPanel6, StepControlB6, StepControlA6, FifthGrid})
        Me.MainTabControl.TabPages.Add(stepPage6)

        ' Page 7: step 7 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel7 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel7"}
        Me.StepControlB7 = New Label With {.Text = "Bemerkung", .Name = "StepControlB7"}
        Me.StepControlA7 = New TextBox With {.Multiline = True, .Name = "StepControlA7"}
        Me.StepGrid7 = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "7"}
        Dim stepPage7 As New TabPage With {.Text = "7", .Name = "tpSchritt7"}
        stepPage7.Controls.AddRange(New Control() {StepPanel7, StepControlB7, StepControlA7, StepGrid7})
        Me.MainTabControl.TabPages.Add(stepPage7)

        ' Page 8: step 8 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel8 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel8"}
        Me.StepControlB8 = New Label With {.Text = "Bemerkung", .Name = "StepControlB8"}
        Me.StepControlA8 = New TextBox With {.Multiline = True, .Name = "StepControlA8"}
        Me.MainGrid = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "8"}
        Dim stepPage8 As New TabPage With {.Text = "8", .Name = "tpSchritt8"}
        stepPage8.Controls.AddRange(New Control() {StepPanel8, StepControlB8, StepControlA8, MainGrid})
        Me.MainTabControl.TabPages.Add(stepPage8)

        ' Page 9: step 9 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel9 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel9"}
        Me.StepControlB9 = New Label With {.Text = "Bemerkung", .Name = "StepControlB9"}
        Me.StepControlA9 = New TextBox With {.Multiline = True, .Name = "StepControlA9"}
        Me.SecondGrid = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "9"}
        Dim stepPage9 As New TabPage With {.Text = "9", .Name = "tpSchritt9"}
        stepPage9.Controls.AddRange(New Control() {StepPanel9, StepControlB9, StepControlA9, SecondGrid})
        Me.MainTabControl.TabPages.Add(stepPage9)

        ' Page 10: step 10 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel10 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel10"}
        Me.StepControlB10 = New Label With {.Text = "Bemerkung", .Name = "StepControlB10"}
        Me.StepControlA10 = New TextBox With {.Multiline = True, .Name = "StepControlA10"}
        Me.ThirdGrid = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "10"}
        Dim stepPage10 As New TabPage With {.Text = "10", .Name = "tpSchritt10"}
        stepPage10.Controls.AddRange(New Control() {StepPanel10, StepControlB10, StepControlA10, ThirdGrid})
        Me.MainTabControl.TabPages.Add(stepPage10)

        ' Page 11: step 11 (ArrangeStepControls places remark and grid under the panel)
        Me.StepPanel11 = New Panel With {.Location = New Point(0, 0), .Size = New Size(1030, 330), .AutoScroll = True, .Name = "StepPanel11"}
        Me.StepControlB11 = New Label With {.Text = "Bemerkung", .Name = "StepControlB11"}
        Me.StepControlA11 = New TextBox With {.Multiline = True, .Name = "StepControlA11"}
        Me.FourthGrid = New DataGridView With {.AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .Name = ResourceStrings.LookupString(122522) & "11"}
        Dim stepPage11 As New TabPage With {.Text = "11", .Name = "tpSchritt11"}
        stepPage11.Controls.AddRange(New Control() {StepPanel11, StepControlB11, StepControlA11, FourthGrid})
        Me.MainTabControl.TabPages.Add(stepPage11)

        Me.OkButton = New Button With {.Location = New Point(948, 658), .Size = New Size(100, 27), .Text = "OK", .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Name = "OkButton"}
        Me._closeButton = New Button With {.Location = New Point(728, 658), .Size = New Size(100, 27), .Text = "Schließen", .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Name = "_closeButton"}
        Me.SettingsButton = New Button With {.Location = New Point(838, 658), .Size = New Size(100, 27), .Text = "Einstellungen", .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Name = "SettingsButton"}
        Me.SuspendLayout()
        Me.ClientSize = New Size(1056, 694)
        Me.Controls.AddRange(New Control() {MainTabControl, _closeButton, SettingsButton, OkButton})
        Me.Name = "AmsConstructionForm"
        Me.Text = "AMS Bau"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Makes count items of step stepNr (AmsControls continues with them, named after step and place) and
    ''' stacks them in the step's panel under its header.
    ''' </summary>
    Private Sub CreateStepControls(count As Integer, stepNr As Integer, panel As Panel)
        Dim top As Integer = CInt(75 * DatabaseUpdater.UiScale)
        For i As Integer = 1 To count
            Dim ctl As New AmsControl With {.Name = "jvAmsCtl" & stepNr & "_" & i, .Location = New Point(5, top), .Width = panel.ClientSize.Width - 25, .LiMusterDocs = New List(Of String)}
            top += ctl.Height
            For Each b As Button In {ctl.WegDokButton, ctl.AmsDokButton, ctl.EigDokButton}
                AddHandler b.Click, AddressOf FolderButton_Click
            Next
            AddHandler ctl.EigDokButton.DragEnter, AddressOf Button_DragEnter
            AddHandler ctl.EigDokButton.DragDrop, AddressOf Button_DragDrop
            AddHandler ctl.DocumentCheckBox.CheckedChanged, AddressOf DocumentCheckBox_CheckedChanged
            AmsControls.Add(ctl)
            panel.Controls.Add(ctl)
        Next
    End Sub

    ''' <summary>
    ''' Places a step's remark label and box and its grid under the step's panel; the remark box joins
    ''' _remarkBoxes in step order (LoadForm/SaveAll read them by row position).
    ''' </summary>
    Private Sub ArrangeStepControls(remarkBox As TextBox, remarkLabel As Label, grid As DataGridView)
        Dim width As Integer = MainTabControl.Width - 20
        Dim top As Integer = grid.Parent.Controls(0).Bottom + 5
        remarkLabel.SetBounds(5, top, 120, 20)
        remarkBox.SetBounds(130, top, width - 130, 40)
        grid.SetBounds(5, top + 45, width - 5, Math.Max(100, MainTabControl.Height - 30 - top - 45))
        grid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        _remarkBoxes.Add(remarkBox)
        _remarkLabels.Add(remarkLabel)
    End Sub

End Class
