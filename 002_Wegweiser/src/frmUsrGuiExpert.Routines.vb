' Builds a settings dialog from database rows, restores the saved choices, and writes the user's
' choices back when it closes. On load, BuildTabPages places one GuiOptionPanel per row on the
' wizard tabs. BuildSelectionTable and ApplySelection then replay the entries stored in
' My.Settings.usrGui onto those panels, and CollectCheckedStates takes a snapshot of the result in
' _indexByNumber. On close, Schliessen validates the choices, and SaveSelection serialises the
' checked panels through ReadCheckedSelection and ParseCheckedList. The flags _enableNext,
' _enablePrevious, _changeTracking and _changedByUser are shared between the event handlers and
' decide when ButtonPanel.HasChanged is raised and when a change is rejected.
Imports lorreVel

Partial Public Class frmUsrGuiExpert
    Inherits frmParGrand

    Friend WithEvents SgpAlVisButton As Button
    Friend WithEvents SgpClVisButton As Button


#Region "Grundroutinen"
    ''' <summary>
    ''' Maps each panel's integer Tag to 1, or to 0 when a radio whose name contains the looked-up
    ''' text is checked. For example, tags 5 and 9 with only panel 9's radio checked give {5:1,
    ''' 9:0}. A duplicate or non-numeric Tag throws, and the list collected up to that point is
    ''' returned after logging.
    ''' </summary>
    Private Function CollectCheckedStates() As SortedList(Of Integer, Integer)
        Dim aList As New SortedList(Of Integer, Integer)
        Try
            For Each aTabPage As TabPage In WizardTabs.TabPages
                For Each aCnt As Control In aTabPage.Controls
                    If TypeOf aCnt Is GuiOptionPanel Then
                        Dim jvCtl As GuiOptionPanel = CType(aCnt, GuiOptionPanel)
                        '*** hier erst mal alles auf 1 (Bewerten) 
                        Dim iTag As Integer = CInt(jvCtl.Tag)
                        Dim iRes As Integer = 1
                        For Each aSubCnt As Control In jvCtl.Controls
                            If TypeOf aSubCnt Is GroupBox Then
                                For Each aRdCnt As Control In aSubCnt.Controls
                                    If TypeOf aRdCnt Is RadioButton Then
                                        If aRdCnt.Name.ToString.Contains(ResourceStrings.LookupString(522506)) Then
                                            Dim aRdo As RadioButton = CType(aRdCnt, RadioButton)
                                            If aRdo.Checked Then
                                                iRes = 0
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                        aList.Add(iTag, iRes)
                    End If
                Next
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return aList
    End Function


    ''' <summary>
    ''' Draws the background through sbBckCol using the row height and offSide, which InitializeForm
    ''' sets to one third of the form width.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, ScaledRowHeight, offSide, 0, 0)
    End Sub

    ''' <summary>
    ''' Order matters here: offSide is set before painting needs it. The panels are built and filled
    ''' before the snapshot is taken, so _indexByNumber reflects the restored settings rather than
    ''' empty panels.
    ''' </summary>
    Private Sub InitializeForm(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            '*** noch richtige Breitenzuweisung, nicht Seitlich
            offSide = CShort(Width / 3)

            ' Falls back to plain centering over the parent when pfcCenterFrm reports failure.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Me.CenterToParent()
            End If

            JvLblTtl1.setText(ResourceStrings.LookupString(522615), 40)
            JvLblTtl1.Visible = True

            ' The close button goes through validation and saving in Schliessen, while
            ' AlteWerteSetzen only closes the form without saving.
            AddHandler Me.ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf CloseDialog

            For iCnt As Int32 = 0 To Me.WizardTabs.TabCount - 1
                Me.WizardTabs.TabPages(iCnt).BackColor = tcol
            Next
            Me.AcceptButton = Me.ButtonPanel.btnOK
            Me.CancelButton = Me.ButtonPanel.btnCancel
            Me.Icon = My.Resources.vzk
            ' Keeps the raw setting string as it was when the form opened.
            _currentKey = My.Settings.usrGui
            LoadUsageRows()
            _enableNext = False '***010615
            _indexByNumber = CollectCheckedStates() '***040419

            ' Reset last, because checking controls during loading raises OnOptionChanged, which
            ' can set HasChanged before the user has touched anything.
            Me.ButtonPanel.HasChanged = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(409688), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Creates the panels first so that ApplySelection has controls to find, then applies one saved
    ''' entry per row using the tag column and the value column added by BuildSelectionTable.
    ''' </summary>
    Private Sub LoadUsageRows()
        Try
            '**** alle Hackerl raus !!!
            BuildTabPages()

            Dim ltb As DataTable = BuildSelectionTable()
            If ltb IsNot Nothing Then
                For Each aRow As DataRow In ltb.Rows
                    ApplySelection(aRow(ResourceStrings.LookupString(522593)).ToString, aRow(ResourceStrings.LookupString(522601)).ToString)
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Positions come from a row-order column, minus the number of rows skipped so far. For
    ''' example, position 3 with one skipped row and UiScale 1 gives Y = 28 + 2*30 = 88.
    ''' </summary>
    Private Sub BuildTabPages()
        Dim ds As New DBDaten(AppGlobals.SecondaryConnection)

        Dim row As Int32 = 0
        ds.HoleDaten(ResourceStrings.LookupString(522578), True, False)
        Dim l As Point
        l.X = 7
        For Each myRow As DataRow In ds.Tabelle.Rows

            ' Every skipped row increments row, so the panels after it move up one slot and no gap
            ' is left.
            If DatabaseUpdater.AlreadyResolved Then    '*** nur im Expert-Mode dargestellt
                If myRow(2).ToString = ResourceStrings.LookupString(334785) Then
                    row += 1
                    Continue For
                End If
            End If

            Dim myUser As New GuiOptionPanel
            ' Stored as a string, but CollectCheckedStates and ApplySelection convert it with
            ' CInt, so the column must hold a number.
            myUser.Tag = myRow(ResourceStrings.LookupString(522593)).ToString

            myUser.GuiLabel.Text = myRow(ResourceStrings.LookupString(523962)).ToString
            '*** für Tabelle über step-Zeiger ansteuern
            WizardTabs.TabPages(CInt(myRow(ResourceStrings.LookupString(523936)).ToString)).Controls.Add(myUser)
            ' UiScale is converted with CInt before multiplying, so a fractional scale is rounded
            ' to a whole number first.
            l.Y = 28 + ((CInt(myRow(ResourceStrings.LookupString(82369)).ToString) - row) * 30 * CInt(DatabaseUpdater.UiScale))
            myUser.Location = l
            myUser.BringToFront()

            ' The on-radio gets validation in OnRadioChecked, added before OnOptionChanged so it
            ' runs first. The checkbox only flags changes.
            AddHandler myUser.OnRadioButton.CheckedChanged, AddressOf OnRadioChecked ' Ankerpunkt
            AddHandler myUser.OnRadioButton.CheckedChanged, AddressOf OnOptionChanged
            AddHandler myUser.OffRadioButton.CheckedChanged, AddressOf OnRadioButtonClicked ' Ankerpunkt
            AddHandler myUser.OffRadioButton.CheckedChanged, AddressOf OnOptionChanged
            AddHandler myUser.MsgOffCheckBox.CheckedChanged, AddressOf OnOptionChanged

            aahc.SetToolTip(myUser.OnRadioButton, ResourceStrings.LookupString(523946))
            aahc.SetToolTip(myUser.OffRadioButton, ResourceStrings.LookupString(524018))
            aahc.SetToolTip(myUser.MsgOffCheckBox, ResourceStrings.LookupString(523992))
            aahc.SetToolTip(myUser, ResourceStrings.LookupString(523802))

        Next
    End Sub
#End Region

    ''' <summary>
    ''' Closes without saving the selection.
    ''' </summary>
    Private Sub CloseDialog()
        Me.Close()
    End Sub
    ''' <summary>
    ''' When something changed, the dialog refuses to save while AreAllEnabledTabRadiosChecked holds
    ''' and stays open. Otherwise it saves, and RestartRequired is set unless _changedByUser is
    ''' still True.
    ''' </summary>
    Public Sub Schliessen()
        If Me.ButtonPanel.HasChanged Then
            If AreAllEnabledTabRadiosChecked() Then
                MsgBox(ResourceStrings.LookupString(524162))
                Exit Sub
            End If
            SaveSelection()
            If Not _changedByUser Then DatabaseUpdater.RestartRequired = True
        End If
        ' SaveSelection clears _isInitialized on failure, so a failed save leaves the dialog open.
        If _isInitialized Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

#Region "GuiSteuerungstexte"
    ''' <summary>
    ''' Each setting entry is a tag, a separator, and then one character of value. For a two-digit
    ''' tag, pos is 2, Substring(0, 2) is the tag, and Substring(3, 1) is the value. The first row
    ''' of dtb matching the filter is copied into tbl with that value. When the setting is empty,
    ''' neither table is queried.
    ''' </summary>
    Private Function BuildSelectionTable() As DataTable
        Dim dtb As New DBDaten(AppGlobals.SecondaryConnection)
        Dim rowsLbl() As DataRow
        Dim tbl As New DBDaten(AppGlobals.SecondaryConnection)
        Dim dataList As List(Of String)

        dataList = ParseUsrGuiSetting()

        '*** alle CheckBoxen haben Werte
        If dataList.Count > 0 Then
            dtb.HoleDaten(ResourceStrings.LookupString(523884), True, False)
            tbl.HoleDaten(ResourceStrings.LookupString(524213), True, False)

            ' The value column is added to both tables, so the copied ItemArray, which carries the
            ' new value, has a matching slot in tbl.
            dtb.Tabelle.Columns.Add(ResourceStrings.LookupString(522601))

            tbl.Tabelle.Columns.Add(ResourceStrings.LookupString(522601))

            Try
                For ix As Int32 = 0 To dataList.Count - 1
                    '*** Box 
                    Dim pos As Integer = dataList(ix).IndexOf(ResourceStrings.LookupString(19217)) ' "|"
                    ' An entry without the separator gives pos -1, and Substring throws. The catch
                    ' then ends the loop for all remaining entries.
                    rowsLbl = dtb.Tabelle.Select(ResourceStrings.LookupString(524190) + dataList(ix).Substring(0, pos) + ResourceStrings.LookupString(22239))             '*** true, True, TRUE
                    If rowsLbl.Count > 0 Then
                        rowsLbl(0)(ResourceStrings.LookupString(522601)) = dataList(ix).Substring(pos + 1, 1)
                        tbl.Tabelle.Rows.Add(rowsLbl(0).ItemArray)
                    Else
                    End If
                Next
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try

        End If
        Return tbl.Tabelle

    End Function

    ''' <summary>
    ''' Splits the current on-screen selection into entries, using the same separator as the stored
    ''' setting.
    ''' </summary>
    Private Function ParseCheckedList() As List(Of String)
        Dim treffer As New List(Of String)
        Try
            Dim tStr As String
            Dim stringlist As String()

            tStr = ReadCheckedSelection()
            ' VB Split on an empty string returns one empty element, so the length check keeps the
            ' list empty when nothing is selected.
            If tStr.Length > 0 Then

                stringlist = Split(tStr, ResourceStrings.LookupString(22790))

                For count As Int32 = 0 To stringlist.Count - 1
                    treffer.Add(stringlist(count))
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return treffer

    End Function
    ''' <summary>
    ''' Same splitting as ParseCheckedList, applied to the stored My.Settings.usrGui string.
    ''' </summary>
    Private Function ParseUsrGuiSetting() As List(Of String)
        Dim treffer As New List(Of String)
        Try
            Dim tStr As String
            Dim stringlist As String()

            tStr = My.Settings.usrGui
            If tStr.Length > 0 Then

                stringlist = Split(tStr, ResourceStrings.LookupString(22790))

                For count As Int32 = 0 To stringlist.Count - 1
                    treffer.Add(stringlist(count))
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return treffer

    End Function
    ''' <summary>
    ''' Checks the named radio of the panel whose Tag equals tag. It enables that panel's checkboxes
    ''' and checks them only when val equals the text ReadCheckedSelection writes for a checked box.
    ''' bLoad is raised around each panel visited, whether it matches or not.
    ''' </summary>
    Private Sub ApplySelection(ByVal tag As String, ByVal val As String)
        Dim bLabelDa As Boolean = False

        Try
            For Each aTabPage As TabPage In WizardTabs.TabPages
                For Each aCnt As Control In aTabPage.Controls
                    If TypeOf aCnt Is GuiOptionPanel Then
                        Dim jvCtl As GuiOptionPanel = CType(aCnt, GuiOptionPanel)
                        jvCtl.bLoad = True
                        If CInt(jvCtl.Tag) = CInt(tag) Then
                            For Each aSubCnt As Control In jvCtl.Controls
                                If TypeOf aSubCnt Is GroupBox Then
                                    For Each aRdCnt As Control In aSubCnt.Controls
                                        If TypeOf aRdCnt Is RadioButton Then
                                            If aRdCnt.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                                bLabelDa = True
                                                '***0322
                                                Dim aRdo As RadioButton = CType(aRdCnt, RadioButton)
                                                aRdo.Checked = True
                                            End If
                                        ElseIf TypeOf aRdCnt Is CheckBox Then
                                            bLabelDa = True ' hat eigentlich nichts mit bLabelDa zu tun
                                            Dim ach As CheckBox = CType(aRdCnt, CheckBox)
                                            ach.Enabled = True
                                            If val = ResourceStrings.LookupString(29313) Then
                                                ach.Checked = True
                                            Else
                                                ach.Checked = False
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        End If
                        jvCtl.bLoad = False
                    End If
                    ' Stops after the first matching panel that has such a radio or checkbox. When
                    ' no tag matches, every panel is visited and nothing changes.
                    If bLabelDa Then Exit Sub
                Next
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the string form of the selection: one entry per panel whose named radio is checked,
    ''' made of the Tag, a separator, and a value. The value is the checked-box text if any checkbox
    ''' in that panel is checked, and the default text otherwise.
    ''' </summary>
    Private Function ReadCheckedSelection() As String
        Dim bChecked As Boolean = False
        Dim sWert As String = ResourceStrings.LookupString(23764)
        Dim sResult As String = ""

        Try
            For Each aTabPage As TabPage In WizardTabs.TabPages
                For Each aCnt As Control In aTabPage.Controls
                    If TypeOf aCnt Is GuiOptionPanel Then
                        For Each aSubCnt As Control In aCnt.Controls
                            If TypeOf aSubCnt Is GroupBox Then
                                For Each aRdCnt As Control In aSubCnt.Controls
                                    If TypeOf aRdCnt Is RadioButton Then
                                        If aRdCnt.Name.ToString.Contains(ResourceStrings.LookupString(523872)) Then
                                            Dim aRdo As RadioButton = CType(aRdCnt, RadioButton)
                                            If aRdo.Checked Then bChecked = True
                                        End If
                                    ElseIf TypeOf aRdCnt Is CheckBox Then
                                        Dim ach As CheckBox = CType(aRdCnt, CheckBox)
                                        If ach.Checked Then sWert = ResourceStrings.LookupString(29313)
                                    End If
                                Next
                            End If
                        Next
                    End If
                    If bChecked Then
                        sResult = sResult + aCnt.Tag.ToString + ResourceStrings.LookupString(19217) + sWert + ResourceStrings.LookupString(22790)
                        bChecked = False
                    End If
                    ' Reset after every control, so a checked box on one panel never carries over
                    ' to the next.
                    sWert = ResourceStrings.LookupString(23764)
                Next
            Next
            ' Drops the final character so the string has no trailing entry separator, matching
            ' what ParseUsrGuiSetting splits.
            If sResult.EndsWith(ResourceStrings.LookupString(22790)) Then sResult = sResult.Substring(0, sResult.Length - 1)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return sResult
    End Function
#End Region
    ''' <summary>
    ''' The list passed to SaveUserSelections is in the same entry format that BuildSelectionTable
    ''' reads back.
    ''' </summary>
    Private Sub SaveSelection()
        Try
            Dim dataList As List(Of String) = ParseCheckedList()
            DatabaseUpdater.SaveUserSelections(dataList)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(15784), "", False, ResourceStrings.LookupString(29313))
            _isInitialized = False
        End Try

    End Sub

    ''' <summary>
    ''' Both lists are sorted by tag, so ElementAt(j) pairs the same panel as long as the set of
    ''' panels is unchanged. It warns once, at the first panel whose value fell from 1 to 0.
    ''' </summary>
    Private Sub CheckValuesNotDecreased()
        Dim aNewList As New SortedList(Of Int32, Int32)

        aNewList = CollectCheckedStates()

        For j As Int32 = 0 To aNewList.Count - 1
            If aNewList.ElementAt(j).Value < _indexByNumber.ElementAt(j).Value Then
                MsgBox(ResourceStrings.LookupString(524051), , ResourceStrings.LookupString(29299))
                Exit Sub
            End If
        Next

    End Sub

#Region "Control-Ereigniss"

    ''' <summary>
    ''' F1 calls Hilfe.pdfNamedDest with the form's name.
    ''' </summary>
    Private Sub OnHelpKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub
    ''' <summary>
    ''' Closing is cancelled unless ButtonPanel.CloseNachricht returns True.
    ''' </summary>
    Private Overloads Sub OnFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        If ButtonPanel.CloseNachricht() = False Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shared by both radios and the checkbox of every panel. When _changeTracking is off, changes
    ''' count only while _enableNext is False.
    ''' </summary>
    Private Sub OnOptionChanged(sender As Object, e As EventArgs)
        Dim sName As String = CType(sender, Control).Name
        If _changeTracking Then
            ButtonPanel.HasChanged = True
            ' Any control other than the named one clears _changedByUser, so Schliessen then sets
            ' DatabaseUpdater.RestartRequired after saving.
            If sName <> ResourceStrings.LookupString(1659) Then _changedByUser = False
        ElseIf Not _enableNext Then
            ButtonPanel.HasChanged = True
            If sName <> ResourceStrings.LookupString(1659) Then _changedByUser = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on both check and uncheck of a panel's on-radio, but validates only the uncheck. When
    ''' _enablePrevious is False, the call just re-arms it. This makes the re-check at the revert
    ''' below pass through once without validating again.
    ''' </summary>
    Private Sub OnRadioChecked(sender As Object, e As EventArgs)
        If Not _enableNext Then
            If _enablePrevious Then
                Dim aRdo As RadioButton = CType(sender, RadioButton)
                Dim aGrp As GroupBox = CType(aRdo.Parent, GroupBox)
                Dim jvCtl As GuiOptionPanel = CType(aGrp.Parent, GuiOptionPanel)
                Dim aTab As TabPage = WizardTabs.SelectedTab
                Dim bOk As Boolean = True
                Dim sMsg As String = ResourceStrings.LookupString(524098)
                ' Tabs whose text contains the looked-up word get a different rejection message.
                If aTab.Text.Contains(ResourceStrings.LookupString(289378)) Then sMsg = ResourceStrings.LookupString(523422)
                If Not aRdo.Checked Then
                    If IsTagSupported(CInt(jvCtl.Tag)) Then
                        ' For supported tags, the change is rejected when the filtered check holds
                        ' but not all radios on the tab are checked, or when all enabled tab
                        ' radios are checked. The second case uses its own message.
                        If AreSelectedTabFilteredChecked() AndAlso Not AreSelectedTabRadiosChecked() Then bOk = False
                        If AreAllEnabledTabRadiosChecked() Then
                            bOk = False
                            sMsg = ResourceStrings.LookupString(523484)
                        End If
                    End If
                    If Not bOk Then
                        MsgBox(sMsg)
                        _enablePrevious = False
                        ' Reverting raises CheckedChanged again on this radio, reaching this
                        ' handler with _enablePrevious False and then OnOptionChanged.
                        aRdo.Checked = True
                    Else
                        ButtonPanel.HasChanged = True
                    End If
                End If
            Else
                _enablePrevious = True
            End If
        End If
    End Sub

#End Region


End Class
