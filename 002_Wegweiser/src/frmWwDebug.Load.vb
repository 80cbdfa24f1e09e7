' Shows a debug form with machine identifiers next to their encrypted forms, a database table in a
' grid, and buttons that run maintenance actions on DatabaseUpdater and AppGlobals. On load the
' form counts its entry in debug mode, centers itself, sets its icon and a thumbnail, and links
' the choice panel's close events. It then fills the identifier boxes, binds and trims the grid,
' and fills a combo box from a second query. The edit handlers set ChoicePanel.HasChanged, and
' FillSystemInfo clears that flag after its own writes.
Imports lorreVel
Imports lorreVel.modShared

Partial Public Class frmWwDebug
    Inherits Form

    Friend WithEvents ToolbarButton1 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton2 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton3 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton4 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton5 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton6 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton7 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton8 As System.Windows.Forms.Button
    Friend WithEvents ToolbarButton9 As System.Windows.Forms.Button
    Friend WithEvents PrintPreview As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ComputerIdBox As System.Windows.Forms.TextBox
    Friend WithEvents MacAddressBox As System.Windows.Forms.TextBox
    Friend WithEvents ActionButton1 As System.Windows.Forms.Button
    Friend WithEvents StatusLabel1 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents OptionCheck1 As System.Windows.Forms.CheckBox
    Friend WithEvents OptionCheck2 As System.Windows.Forms.CheckBox
    Friend WithEvents ActionButton2 As System.Windows.Forms.Button
    Friend WithEvents ActionButton3 As System.Windows.Forms.Button
    Friend WithEvents ActionButton4 As System.Windows.Forms.Button
    Friend WithEvents ActionButton5 As System.Windows.Forms.Button
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ActionButton6 As System.Windows.Forms.Button
    Friend WithEvents FocusButton As System.Windows.Forms.Button
    Friend WithEvents ActionButton7 As System.Windows.Forms.Button

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Paints the background through sbBckCol; CInt rounds both values to Integer and throws
        ' OverflowException if one lies outside the Int32 range.
        sbBckCol(Me, e, CInt(_counterA), CInt(lIniMaxGrabWidth), 0, 0)
    End Sub

    Private Sub ToggleEditMode(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FifteenthActionButton.Click
        ' _flagSet alternates on each click, so clicks alternate between fading in and fading out.
        If Not _flagSet Then
            _flagSet = True
            FadeEffect.BeginFadeIn(Me, True)
        Else
            _flagSet = False
            FadeEffect.BeginFadeOut(Me)
        End If
    End Sub

    Private Sub FormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' In debug mode each load passes the form's Name to IncrementEntryCount.
            Dim SaveUnsichtbar As Boolean = DatabaseUpdater.DebugMode
            If SaveUnsichtbar Then
                Dim strName As String = Name
                DatabaseUpdater.IncrementEntryCount(strName)
            End If
            ' CenterToParent runs only when pfcCenterFrm returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()
            Me.Icon = My.Resources.vzk
            ' The thumbnail is half the scaled offsets; CShort rounds to even, so an X offset of
            ' 301 gives 150.5 and then 150, and values above 32767 throw.
            ClickArea.BackgroundImage = My.Resources.vwz.GetThumbnailImage(CShort(DatabaseUpdater.ScaledOffsetX / 2), CShort(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ' Both choice panel events just close the form.
            AddHandler ChoicePanel.SchliessenClick, AddressOf CloseForm
            AddHandler ChoicePanel.AlteWerteSetzen, AddressOf ResetValuesAndClose
            FillSystemInfo()

            ' OptionsGroup is only ever made visible here and is never hidden, so without
            ' AlreadyResolved it keeps its designer visibility.
            If DatabaseUpdater.AlreadyResolved Then OptionsGroup.Visible = True
            HeaderLabel.Text = ResourceStrings.LookupString(501151) & DatabaseUpdater.AppDirectory

            ' The grid binds to the table that HoleDaten fills, and two columns found by looked-up
            ' names are hidden; any exception in these steps reaches the catch block.
            _dbData.HoleDaten(ResourceStrings.LookupString(68439), False, False)
            DataGrid.DataSource = _dbData.Tabelle
            DataGrid.Columns(ResourceStrings.LookupString(78675)).Visible = False
            DataGrid.Columns(ResourceStrings.LookupString(78680)).Visible = False

            ' Runs after binding, so the grid already has its columns.
            DatabaseUpdater.ControlHighlighter.InitializeGrid(DataGrid)

            _jvDate = New jvDatum
            _comboBox = New ComboBox
            Dim dtDiagTab As DBDaten = New DBDaten(AppGlobals.FDB)
            dtDiagTab.HoleDaten(ResourceStrings.LookupString(67753), True, False)

            If dtDiagTab.Tabelle.Rows.Count > 0 Then
                ' Each row adds one item made of two fields joined by a looked-up separator; an
                ' empty table leaves the combo box empty.
                For Each row As DataRow In dtDiagTab.Tabelle.Rows

                    _comboBox.Items.Add(row(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & row(ResourceStrings.LookupString(12576)).ToString)

                Next
            End If

            DataGrid.SelectionMode = DataGridViewSelectionMode.CellSelect

        Catch excer As Exception
            ' Any failure during load is passed to jvErr instead of stopping the form.
            clsJvErr.jvErr(excer, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Writes three pairs of boxes, each holding a raw value (CPU ID, MAC address, user name) and
    ''' its TextVerschluesseln result.
    ''' </summary>
    Private Sub FillSystemInfo()
        ValueTextBox.Text = modShared.clsIds.getCPU_ID()
        NameTextBox.Text = clsVerschl.TextVerschluesseln(ValueTextBox.Text)
        PathTextBox.Text = modShared.clsIds.getMacAddress()
        NoteTextBox.Text = clsVerschl.TextVerschluesseln(PathTextBox.Text)
        TagTextBox.Text = My.User.Name
        CommentTextBox.Text = clsVerschl.TextVerschluesseln(TagTextBox.Text)
        ' Clearing the flag after these writes means the form does not start out marked as
        ' changed.
        ChoicePanel.HasChanged = False
    End Sub

    Private Sub CloseForm()
        Me.Close()
    End Sub

    Private Sub ResetValuesAndClose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing is cancelled whenever CloseNachricht returns False; DoEvents then handles pending
    ''' window messages.
    ''' </summary>
    Private Sub ConfirmClose(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs)
        If Not ChoicePanel.CloseNachricht() Then
            eventArgs.Cancel = True
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each MarkChanged handler only sets HasChanged, which ChoicePanel holds as the form's shared
    ''' changed state.
    ''' </summary>
    Private Sub MarkChanged1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChoicePanel.HasChanged = True
    End Sub

    Private Sub MarkChanged2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChoicePanel.HasChanged = True
    End Sub

    Private Sub MarkChanged3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChoicePanel.HasChanged = True
    End Sub

    Private Sub ShowInfoMessage(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FirstActionButton.Click

        ' Shows the value that ReadRegistryValue returns in a message box.
        MsgBox(DatabaseUpdater.ReadRegistryValue())

    End Sub

    Private Sub MarkChanged4(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChoicePanel.HasChanged = True
    End Sub

    Private Sub MarkChanged5(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChoicePanel.HasChanged = True
    End Sub

    Private Sub MarkChanged6(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ChoicePanel.HasChanged = True
    End Sub

    Private Sub RefreshMainMenu(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SecondActionButton.Click
        Dim anz1 As Integer = 0

        Dim anz2 As Integer = 0

        ' Both counters start at zero before being passed in; the main form's menu rights and
        ' access level are then reapplied, and the debug form closes.
        AppGlobals.AssignUserPermissions(anz1, anz2)
        Dim menu As MenuStrip = My.Forms.frmMain.MenuBar
        AppGlobals.ApplyMenuRights(menu)
        AppGlobals.GetAccessLevel(My.Forms.frmMain.Controls, My.Forms.frmMain)
        Close()

    End Sub

    Private Sub ExportData(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ThirdActionButton.Click
        DatabaseUpdater.UpdateDateStatuses()
    End Sub

    Private Sub ConfirmSave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FourthActionButton.Click
        ' The notice appears only outside debug mode, but SyncCountsToFile runs in both cases.
        If Not DatabaseUpdater.DebugMode Then
            MsgBox(ResourceStrings.LookupString(501130), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(501205))
        End If
        DatabaseUpdater.SyncCountsToFile()
    End Sub

End Class
