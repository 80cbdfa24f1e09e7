' Handles the events of a form: a check box whose Tag holds a record id, a list of items with
' tooltips and key commands, a node tree with in-place renaming, context menu commands, and a
' status report built from database rows. Many handlers use a Do While True loop that runs once,
' so that Exit Do can leave it early. Shared state ties the handlers together. OriginalNodeText is
' captured when SearchTextBox gains focus and checked on Leave and on node label edits.
' SuppressWarnings is set only around LoadNodeDetails calls. AccessLevel decides which delete and
' edit actions are allowed.
Imports lorreVel

Partial Public Class frmSiGeAlternativTeil1
    Inherits Form


#Region "Private Variablen"



#End Region

#Region "Initialisierungsding"

    ''' <summary>
    ''' Click handler for the check box. It does work only when the box is checked and
    ''' SuppressCheckEvents is True. Unchecking falls into the empty False branch and does nothing.
    ''' The record id is read from the box's Tag, which must hold an integer as text.
    ''' </summary>
    Private Sub SaveCheckState(sender As Object, e As System.EventArgs) Handles EnableCheckBox.Click
        Try
            Select Case EnableCheckBox.Checked
                Case True
                    ' Every path through this loop ends in Exit Do, so it runs once and acts as a
                    ' block that can be left early.
                    Do While True
                        Dim recordId As Integer
                        If Not SuppressCheckEvents Then Exit Do
                        If EnableCheckBox.Tag Is Nothing Then Exit Do
                        ' A Tag whose text is not an integer shows a warning and stops. A Tag of
                        ' Nothing has already stopped silently on the line above.
                        If Not Integer.TryParse(EnableCheckBox.Tag.ToString, recordId) Then
                            MsgBox(ResourceStrings.LookupString(401086), vbExclamation, ResourceStrings.LookupString(29299))
                            Exit Do
                        End If

                        Dim data As New DBDaten(AppGlobals.FDB)
                        ' The command text is a looked-up prefix with the id appended; for
                        ' example, id 42 gives the prefix followed by "42".
                        data.HoleDaten(ResourceStrings.LookupString(401054) & recordId, True, False)

                        ' _isDirty is cleared only after HoleDaten returns. If HoleDaten throws,
                        ' the Catch runs instead and the flag keeps its value.
                        _isDirty = False
                        If EnableCheckBox.Checked Then EnableCheckBox.Checked = True
                        MsgBox(ResourceStrings.LookupString(401123), vbExclamation, ResourceStrings.LookupString(29299))
                        Exit Do
                    Loop

                Case False

            End Select

        Catch ex As Exception
            ' Errors are passed to clsJvErr.jvErr with the same arguments used by the other
            ' handlers in this class.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Reads the stored state for the Tag's record id and mirrors it on the box. A value of 1 in
    ''' the looked-up column checks it, any other integer unchecks it, and no rows leave it
    ''' unchanged. Assigning Checked raises CheckedChanged again only when the value actually
    ''' changes. The re-entered call reads the same row and assigns the same value, so it stops
    ''' there.
    ''' </summary>
    Private Sub LoadCheckState(sender As Object, e As System.EventArgs) Handles EnableCheckBox.CheckedChanged
        Try

            Do While True
                Dim recordId As Integer
                Dim data As DBDaten
                Dim parsed As Boolean

                ' A missing Tag ends the handler silently; a Tag that does not parse as an integer
                ' shows a warning.
                If EnableCheckBox.Tag Is Nothing Then Exit Do
                parsed = Integer.TryParse(EnableCheckBox.Tag.ToString, recordId)
                If Not parsed Then
                    MsgBox(ResourceStrings.LookupString(401086), vbExclamation, ResourceStrings.LookupString(29299))
                    Exit Do
                End If

                data = New DBDaten(AppGlobals.FDB)
                data.HoleDaten(ResourceStrings.LookupString(401281) & recordId, True, False)
                If data.AnzahlZeilen > 0 Then
                    ' CInt on a DBNull column value throws, and that error goes to the Catch
                    ' below.
                    If CInt(data.Tabelle.Rows(0)(ResourceStrings.LookupString(91846))) = 1 Then
                        EnableCheckBox.Checked = True
                    Else
                        EnableCheckBox.Checked = False

                    End If
                End If
                Exit Do
            Loop

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' When SearchButton is disabled, entering the search group box shows an informational notice.
    ''' Focus still enters the group.
    ''' </summary>
    Private Sub WarnIfDisabled(sender As System.Object, e As System.EventArgs) Handles SearchGroupBox.Enter
        If Not SearchButton.Enabled Then
            MsgBox(ResourceStrings.LookupString(401365), vbInformation, ResourceStrings.LookupString(29299))
        End If

    End Sub

    Private Sub OnHelpClick(sender As System.Object, e As System.EventArgs)
        GMHinweisAufruf()
    End Sub

#End Region
#Region "Private Subs"

    ''' <summary>
    ''' Delete is honored only when AccessLevel is exactly 2; at any other level it is ignored.
    ''' Enter calls GMHinweisAufruf, the same call OnHelpClick makes. All other keys do nothing.
    ''' </summary>
    Private Sub HandleListKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode

            Case Keys.Delete
                Do While True
                    If AccessLevel <> 2 Then Exit Do

                    RemoveFromSelected()

                    Exit Do
                Loop

            Case Keys.Enter

                GMHinweisAufruf()

        End Select

    End Sub


    ''' <summary>
    ''' Double-click opens the rule set for the selected entry. Each list item is an
    ''' AppGlobals.ComboItem whose Value holds a DataRow. The id column is read as a string and
    ''' converted to Integer, which throws for non-numeric text. With nothing selected, nothing
    ''' happens.
    ''' </summary>
    Private Sub OpenRuleSetForSelection(sender As Object, e As System.EventArgs) Handles ItemListBox.DoubleClick

        Do While True
            If ItemListBox.SelectedItem Is Nothing Then Exit Do

            Dim item As AppGlobals.ComboItem
            Dim row As DataRow
            item = ItemListBox.SelectedItem
            row = item.Value

            clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CType(row(ResourceStrings.LookupString(95330)).ToString, Integer))
            Exit Do
        Loop


    End Sub

    ''' <summary>
    ''' Key handler for the same list. Delete calls RemoveFromAlternatives, but only at AccessLevel
    ''' 2. Enter reads another column of the selected item's DataRow and starts clsIpv.startIpv only
    ''' if that text is not empty. Any other key leaves the Sub at once.
    ''' </summary>
    Private Sub HandleKeyDownOpen(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ItemListBox.KeyDown


        Do While True
            Select Case e.KeyCode
                Case Keys.Delete
                    Do While True
                        If AccessLevel <> 2 Then Exit Do
                        RemoveFromAlternatives()
                        Exit Do
                    Loop
                Case Keys.Enter
                    Do While True
                        ' SelectedIndex is -1 when nothing is selected, so this check guards the
                        ' cast of SelectedItem below.
                        If ItemListBox.SelectedIndex <= -1 Then Exit Do
                        Dim item As AppGlobals.ComboItem
                        Dim ipvText As String
                        item = ItemListBox.SelectedItem
                        ipvText = CType(item.Value, DataRow)(ResourceStrings.LookupString(400535)).ToString
                        If ipvText.Length > 0 Then
                            lorreVel.clsIpv.startIpv(ipvText, False)
                        End If
                        Exit Do
                    Loop
                Case Else
                    Exit Sub
            End Select
            Exit Do
        Loop


    End Sub

    Private Sub ShowItemTooltip(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ItemListBox.MouseMove
        Try
            ' Row index from the pointer position. Integer division drops the fraction, so any
            ' point within a row maps to that row. Example: e.Y = 20, ItemHeight = 16 gives 1.25,
            ' truncated to 1; with TopIndex = 3 the index is 4.
            Dim index As Integer = (e.Y \ ItemListBox.ItemHeight) + ItemListBox.TopIndex
            ' Runs at most once, and only while the pointer is over an existing item. Below the
            ' last item the index is at or past Count, so the loop is skipped.
            Do While index < ItemListBox.Items.Count

                ' The tooltip is set again only when the hovered row changes, so moving within one
                ' row does not call SetToolTip on every mouse move.
                If _lastHoverIndex <> index Then
                    Dim item As AppGlobals.ComboItem
                    item = DirectCast((ItemListBox.Items(index)), AppGlobals.ComboItem)
                    If item.DisplayText.Contains(ResourceStrings.LookupString(400530)) Then _lastHoverIndex = _lastHoverIndex
                    HelpToolTip.SetToolTip(ItemListBox, item.DisplayText)
                    _lastHoverIndex = index

                End If
                Exit Do
            Loop

            ' Reached with a new index only when the pointer is past the last item, because the
            ' loop above already stored any in-range index. Example: with 5 items, index 7 sets
            ' the general hint once, and further moves that keep index 7 leave it alone.
            If Not _lastHoverIndex = index Then
                _lastHoverIndex = index
                HelpToolTip.SetToolTip(ItemListBox, ResourceStrings.LookupString(405926))
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Each context menu handler forwards to a single routine. Which items can run at all depends
    ''' on their Enabled state, which OnTreeMouseDown sets.
    ''' </summary>
    Private Sub OnSelectionClick2(sender As System.Object, e As System.EventArgs) Handles ContextMenuItemFour.Click

        GefAuswahl()

    End Sub
    Private Sub OnNthButtonClick(sender As Object, e As EventArgs) Handles ContextMenuItemTwo.Click

        DeleteSelected()

    End Sub

    ''' <summary>
    ''' Item One is the only menu entry that OnTreeMouseDown leaves enabled. It passes a looked-up
    ''' string to CreateAlternativeLink.
    ''' </summary>
    Private Sub OnOpenClick(sender As Object, e As System.EventArgs) Handles ContextMenuItemOne.Click
        CreateAlternativeLink(ResourceStrings.LookupString(132966))

    End Sub
    ''' <summary>
    ''' Items Seven and Eight share MoveNode and differ only in the Boolean argument, True here and
    ''' False below.
    ''' </summary>
    Private Sub OnEnableItemsClick(sender As Object, e As EventArgs) Handles ContextMenuItemSeven.Click
        MoveNode(True)


    End Sub

    Private Sub OnDisableItemsClick(sender As Object, e As EventArgs) Handles ContextMenuItemEight.Click
        MoveNode(False)

    End Sub


    Private Sub OnDeleteClick(sender As Object, e As System.EventArgs) Handles ContextMenuItemSix.Click
        DeleteSelectedNode()
    End Sub

    Private Sub OnActionClick2(sender As Object, e As System.EventArgs) Handles ContextMenuItemFive.Click
        AddEntry()
    End Sub

    Private Sub OnReportClick(sender As Object, e As System.EventArgs) Handles ContextMenuItemThree.Click
        AddNewSubNode()
    End Sub
    ''' <summary>
    ''' Commits an in-place node rename. e.Label is Nothing when the edit ends without a changed
    ''' text, so in that case the handler only reselects the node.
    ''' </summary>
    Private Sub OnNodeLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs)
        Try

            Do While True

                If CType(e.Label, String) Is Nothing Then Exit Do
                Dim saved As Boolean
                Dim labelText As String
                labelText = e.Label

                ' A blank or whitespace-only label is rejected. The edit is cancelled so the node
                ' keeps its text, the node is reselected, and the Sub returns before the final
                ' reselect below.
                If String.Equals(Trim(e.Label), "") Then
                    MsgBox(ResourceStrings.LookupString(196264), vbInformation, ResourceStrings.LookupString(29299))
                    e.CancelEdit = True
                    NodeTreeView.SelectedNode = e.Node
                    Exit Sub
                End If

                If labelText.Length > 254 Then ' Das Element muss abgeschnitten werden
                    MsgBox(ResourceStrings.LookupString(400538), vbExclamation, ResourceStrings.LookupString(29299))
                    ' Example: a 300-character label is cut to its first 254 characters after the
                    ' warning, and SaveNodeEdit receives that shorter text.
                    labelText = labelText.Substring(0, 254)
                ElseIf String.Equals(Trim(labelText), "") Then ' Es muß der Leere Text sein
                    labelText = ResourceStrings.LookupString(29325)
                End If

                ' The change check compares the raw e.Label with OriginalNodeText, not the
                ' possibly shortened text. A failed save cancels the edit so the tree shows the
                ' old text. A successful save copies the saved text into SearchTextBox so both
                ' controls agree.
                If Not String.Equals(OriginalNodeText, e.Label) Then
                    saved = SaveNodeEdit(e.Node, labelText)
                    If Not saved Then
                        e.CancelEdit = True
                    Else
                        SearchTextBox.Text = labelText
                    End If
                End If

                Exit Do
            Loop
            NodeTreeView.SelectedNode = e.Node


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Both selection handlers make the event's node the selected node before loading details, so
    ''' LoadNodeDetails gets the node named in the event.
    ''' </summary>
    Private Sub OnTreeAfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs)
        Dim tree As TreeView
        Dim node As TreeNode
        tree = NodeTreeView
        node = e.Node
        tree.SelectedNode = node

        LoadNodeDetails(NodeTreeView.SelectedNode)


    End Sub

    Private Sub OnTreeBeforeSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs)
        Dim tree As TreeView
        Dim node As TreeNode
        tree = NodeTreeView
        node = e.Node
        tree.SelectedNode = node

        LoadNodeDetails(NodeTreeView.SelectedNode)

    End Sub

    ''' <summary>
    ''' SuppressWarnings is True only while this LoadNodeDetails call runs, and is reset right after
    ''' it.
    ''' </summary>
    Private Sub OnTreeSelectRefresh(sender As Object, e As System.EventArgs)
        SuppressWarnings = True
        LoadNodeDetails(NodeTreeView.SelectedNode)
        SuppressWarnings = False
    End Sub

    Private Sub OnTreeKeyDownDelete(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            DeleteSelectedNode()
        End If
    End Sub

    ''' <summary>
    ''' F2 starts in-place editing only when the selected node's Name begins with the looked-up
    ''' prefix and AccessLevel is above 1. A node with any other prefix leaves the Sub, which also
    ''' skips the reload and Delete handling below.
    ''' </summary>
    Private Sub OnTreeKeyDownEdit(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Dim prefix As String
        If e.KeyCode = Keys.F2 Then
            If NodeTreeView.SelectedNode IsNot Nothing Then
                prefix = Mid(NodeTreeView.SelectedNode.Name, 1, 1)
                If Not String.Equals(prefix, ResourceStrings.LookupString(21530)) Then Exit Sub
                If AccessLevel > 1 Then
                    NodeTreeView.LabelEdit = True
                    NodeTreeView.SelectedNode.BeginEdit()
                End If
            End If
        End If

        ' After any other key, details are reloaded when SelectedNodeName no longer matches the
        ' selected node. This covers arrow-key moves that changed the selection.
        If NodeTreeView.SelectedNode IsNot Nothing Then
            If Not String.Equals(SelectedNodeName, NodeTreeView.SelectedNode.Name) Then
                LoadNodeDetails(NodeTreeView.SelectedNode)
            End If
        End If

        If e.KeyCode = Keys.Delete Then
            DeleteSelectedNode()
        End If
    End Sub

    ''' <summary>
    ''' A click on empty space loads details for Nothing with warnings suppressed. A click on a node
    ''' at AccessLevel 2 or higher leaves only menu item One enabled and disables Two through Eight.
    ''' The clicked node is not selected here.
    ''' </summary>
    Private Sub OnTreeMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim hitInfo As TreeViewHitTestInfo = NodeTreeView.HitTest(e.Location)
        Dim node As TreeNode = hitInfo.Node

        If node Is Nothing Then
            SuppressWarnings = True
            LoadNodeDetails(node)
            SuppressWarnings = False
            Exit Sub
        End If

        If AccessLevel < 2 Then Exit Sub
        ContextMenuItemOne.Enabled = True
        ContextMenuItemTwo.Enabled = False
        ContextMenuItemThree.Enabled = False
        ContextMenuItemFour.Enabled = False
        ContextMenuItemFive.Enabled = False
        ContextMenuItemSix.Enabled = False
        ContextMenuItemSeven.Enabled = False
        ContextMenuItemEight.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter in SearchTextBox is consumed: setting Handled keeps the key from reaching the text
    ''' box. Focus then moves to SecondaryComboBox for nodes whose Name starts with the looked-up
    ''' prefix, otherwise to the tree. Leaving the text box raises Leave, so OnLabelValidating gets
    ''' the chance to save.
    ''' </summary>
    Private Sub OnTreeKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles SearchTextBox.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.KeyChar = Chr(48)
            e.Handled = True
            If NodeTreeView.SelectedNode IsNot Nothing Then
                If String.Equals(Mid(NodeTreeView.SelectedNode.Name, 1, 1), ResourceStrings.LookupString(54188)) Then
                    SecondaryComboBox.Focus()
                    Exit Sub
                End If
            End If
            NodeTreeView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Saves on leaving only if the text differs from the value captured on Enter. If SaveNodeEdit
    ''' fails, the captured text is put back.
    ''' </summary>
    Private Sub OnLabelValidating(sender As Object, e As System.EventArgs) Handles SearchTextBox.Leave
        If Not String.Equals(OriginalNodeText, SearchTextBox.Text) Then
            If Not SaveNodeEdit(NodeTreeView.SelectedNode, SearchTextBox.Text) Then
                SearchTextBox.Text = OriginalNodeText
            End If
        End If
    End Sub

    Private Sub OnLabelEnter(sender As Object, e As System.EventArgs) Handles SearchTextBox.Enter
        ' This value is the baseline for both OnLabelValidating and the change check in
        ' OnNodeLabelEdit.
        OriginalNodeText = SearchTextBox.Text
    End Sub

    Private Sub OnDataRefreshClick(sender As Object, e As System.EventArgs) Handles NoteTextBox.Leave
        ' Leaving the note box calls SaveNote.
        SaveNote()
    End Sub

    ''' <summary>
    ''' Replaces whatever table the caller's variable held, which is why the parameter is ByRef. All
    ''' six columns share one type, resolved from a looked-up type name, and BuildStatusReport fills
    ''' them by the same looked-up column names.
    ''' </summary>
    Private Sub CreateReportTable(ByRef table As DataTable)
        table = New DataTable(ResourceStrings.LookupString(400410))
        table.Columns.Add(ResourceStrings.LookupString(9775), Type.GetType(ResourceStrings.LookupString(16149)))
        table.Columns.Add(ResourceStrings.LookupString(407098), Type.GetType(ResourceStrings.LookupString(16149)))
        table.Columns.Add(ResourceStrings.LookupString(11740), Type.GetType(ResourceStrings.LookupString(16149)))
        table.Columns.Add(ResourceStrings.LookupString(227715), Type.GetType(ResourceStrings.LookupString(16149)))
        table.Columns.Add(ResourceStrings.LookupString(33046), Type.GetType(ResourceStrings.LookupString(16149)))
        table.Columns.Add(ResourceStrings.LookupString(2688), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Builds the empty report table and a list of seven parameter names, then hands both to
    ''' DesignMitTable. Six of these names are also keys that BuildStatusReport adds to its
    ''' parameter Hashtable.
    ''' </summary>
    Private Sub OnCreateReportClick(sender As Object, e As System.EventArgs)
        Dim reportTable As DataTable = Nothing
        Dim fields As New List(Of String)
        Try
            Dim reportCreator As clsBerichteKreieren
            Dim tables As New List(Of DataTable)
            reportCreator = New clsBerichteKreieren
            fields.Add(ResourceStrings.LookupString(15947))
            fields.Add(ResourceStrings.LookupString(16309))
            fields.Add(ResourceStrings.LookupString(16319))
            fields.Add(ResourceStrings.LookupString(16294))
            fields.Add(ResourceStrings.LookupString(58040))
            fields.Add(ResourceStrings.LookupString(400399))
            fields.Add(ResourceStrings.LookupString(43860))
            CreateReportTable(reportTable)
            tables.Add(reportTable)
            reportCreator.DesignMitTable(tables, fields, "", ResourceStrings.LookupString(29313))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a grouped report of the measures for CurrentRecordId. It collects header parameters
    ''' from the plan and its project, then adds group, subgroup and detail rows to the report
    ''' table. Each detail row has hazard and status texts joined from further lookups, and the
    ''' result goes to SchreibeBericht.
    ''' </summary>
    Private Sub BuildStatusReport(sender As Object, e As System.EventArgs)
        Dim isStatus As Boolean
        Dim isType As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim reportDate As String
            Dim parameters As New Hashtable
            Dim groups As New List(Of String)
            Dim subGroups As New List(Of String)
            Dim groupKey As String = ""
            ' Hashtable.Add throws on a duplicate key, so each key is added only once in this
            ' method.
            parameters.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(400500))
            parameters.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            reportDate = Now.ToShortDateString
            parameters.Add(ResourceStrings.LookupString(16319), reportDate)
            parameters.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            Dim projectId As Integer
            Dim planData As New DBDaten(AppGlobals.FDB)
            ' Rows(0) needs the query for CurrentRecordId to return at least one row. With none,
            ' the index throws, the Catch reports the error, and no report is written.
            planData.HoleDaten(ResourceStrings.LookupString(400471) & CurrentRecordId, True, False)
            parameters.Add(ResourceStrings.LookupString(58040), planData.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)))
            Dim period As String = ""
            Dim startDate, endDate As DateTime
            Dim reportTable As DataTable
            Dim measures As DBDaten
            Dim newRow As DataRow
            Dim hazardData As DBDaten
            Dim hazardText, itemText As String
            Dim ruleData As DBDaten
            Dim ruleRow As DataRow
            Dim statusData As DBDaten
            Dim statusText As String
            Dim reportCreator As clsBerichteKreieren
            Dim reportSet As DataSet
            ' When the plan row has no project id, the project parameter is an empty string.
            ' Otherwise the project row is fetched by that id and the same-named column is taken
            ' from its first row.
            If planData.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)) Is DBNull.Value Then
                parameters.Add(ResourceStrings.LookupString(43860), "")
            Else
                projectId = CInt(planData.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)).ToString)
                Dim projectData As New DBDaten(AppGlobals.FDB)
                projectData.HoleDaten(ResourceStrings.LookupString(331109) & projectId, True, False)
                parameters.Add(ResourceStrings.LookupString(43860), projectData.Tabelle.Rows(0)(ResourceStrings.LookupString(43860)))
            End If
            ' Both dates start at DateTime.MinValue before AlternativSigeGesamtDauerholen receives
            ' them. The period text is built only when startDate is below DateTime.MaxValue, as
            ' start date, looked-up separator, end date.
            startDate = DateTime.MinValue
            endDate = DateTime.MinValue
            clsSigePlanTools.AlternativSigeGesamtDauerholen(CurrentRecordId, True, startDate, endDate)
            If startDate < DateTime.MaxValue Then
                period = startDate.ToShortDateString & ResourceStrings.LookupString(46737) & endDate.ToShortDateString
            Else
                period = ""
            End If
            parameters.Add(ResourceStrings.LookupString(400399), period)
            reportTable = New DataTable
            CreateReportTable(reportTable)
            measures = New DBDaten(AppGlobals.FDB)
            measures.HoleDaten(ResourceStrings.LookupString(400807) & CurrentRecordId & ResourceStrings.LookupString(393742), True, False)
            ' An empty result only shows a warning. The loop below then adds no rows, and the
            ' report is still written with an empty table.
            If measures.Tabelle.Rows.Count = 0 Then MsgBox(ResourceStrings.LookupString(394146), vbExclamation, ResourceStrings.LookupString(29299))
            hazardData = New DBDaten(AppGlobals.FDB)
            hazardText = ""
            itemText = ""
            ruleData = New DBDaten(AppGlobals.SecondaryConnection)
            statusData = New DBDaten(AppGlobals.FDB)
            statusText = ""
            ' Each measure adds a group header the first time its group value appears, a subgroup
            ' header the first time its group and subgroup pair appears, and then one detail row.
            ' Example: (G1,S1,m1), (G1,S1,m2), (G1,S2,m3), (G2,S1,m4) give G1, S1, m1, m2, S2, m3,
            ' G2, S1, m4. Because a header appears only at a value's first occurrence, the
            ' grouping depends on the order of the query's rows.
            For Each measure As DataRow In measures.Tabelle.Rows
                If Not groups.Contains(measure(ResourceStrings.LookupString(37072)).ToString) Then
                    newRow = reportTable.NewRow
                    newRow(ResourceStrings.LookupString(9775)) = measure(ResourceStrings.LookupString(37072))
                    newRow(ResourceStrings.LookupString(407098)) = ""
                    newRow(ResourceStrings.LookupString(11740)) = ""
                    newRow(ResourceStrings.LookupString(227715)) = ""
                    newRow(ResourceStrings.LookupString(33046)) = ""
                    newRow(ResourceStrings.LookupString(2688)) = ""
                    reportTable.Rows.Add(newRow)
                    groups.Add(measure(ResourceStrings.LookupString(37072)).ToString)
                End If
                ' The subgroup key joins the group value and the subgroup value, so the same
                ' subgroup under a different group gets its own header.
                groupKey = measure(ResourceStrings.LookupString(37072)).ToString & measure(ResourceStrings.LookupString(91939)).ToString
                If Not subGroups.Contains(groupKey) Then
                    newRow = reportTable.NewRow
                    newRow(ResourceStrings.LookupString(9775)) = ""
                    newRow(ResourceStrings.LookupString(407098)) = measure(ResourceStrings.LookupString(91939))
                    newRow(ResourceStrings.LookupString(11740)) = ""
                    newRow(ResourceStrings.LookupString(227715)) = ""
                    newRow(ResourceStrings.LookupString(33046)) = ""
                    newRow(ResourceStrings.LookupString(2688)) = ""
                    reportTable.Rows.Add(newRow)
                    subGroups.Add(groupKey)
                End If
                newRow = reportTable.NewRow
                newRow(ResourceStrings.LookupString(9775)) = ""
                newRow(ResourceStrings.LookupString(407098)) = ""
                newRow(ResourceStrings.LookupString(11740)) = measure(ResourceStrings.LookupString(91305))
                ' Hazards are fetched for each measure's id. For every hazard, the rule is looked
                ' up over the secondary connection, and only an exact single match adds text.
                hazardData.HoleDaten(ResourceStrings.LookupString(394044) & measure(ResourceStrings.LookupString(402641)).ToString, True, False)
                hazardText = ""
                Dim statusLine As String
                For Each hazard As DataRow In hazardData.Tabelle.Rows
                    Dim hazardId As Integer = CInt(hazard(ResourceStrings.LookupString(393986)).ToString)
                    ruleData.HoleDaten(ResourceStrings.LookupString(393994) & hazard(ResourceStrings.LookupString(393986)).ToString, True, False)
                    If ruleData.AnzahlZeilen = 1 Then
                        ruleRow = ruleData.Tabelle.Rows(0)
                        Dim ruleText As String
                        If ruleRow(ResourceStrings.LookupString(40212)) Is DBNull.Value Then
                            ruleText = ""
                        Else
                            ruleText = ruleRow(ResourceStrings.LookupString(40212)).ToString
                            ruleText = clsIpv.rgwTextNeueSystematik(ruleText)
                        End If
                        ' When the flag column is True, the rule text gets a looked-up prefix;
                        ' when it is False, the rule text is used as is.
                        If Not CBool(ruleRow(ResourceStrings.LookupString(40220))) Then
                            itemText = ruleText
                        Else
                            itemText = ResourceStrings.LookupString(40056) & ruleText
                        End If
                        ' The first text is taken alone, and later ones follow a looked-up
                        ' separator. Example: "a" then "b" gives "a", separator, "b". The status
                        ' column below is joined the same way.
                        If String.Equals(hazardText, "") Then
                            hazardText = itemText
                        Else
                            hazardText = hazardText & ResourceStrings.LookupString(10201) & itemText
                        End If
                    End If
                Next
                newRow(ResourceStrings.LookupString(227715)) = hazardText
                statusText = ""
                statusData.HoleDaten(ResourceStrings.LookupString(404319) & measure(ResourceStrings.LookupString(402641)).ToString, True, False)
                statusLine = ""
                For Each statusRow As DataRow In statusData.Tabelle.Rows
                    statusLine = ""
                    ' For each status row, HoleRgwTextStatusTyp fills statusLine for that row's
                    ' id, and the text is then passed through rgwTextNeueSystematik like the rule
                    ' texts. isStatus and isType are declared outside the Try and are not read in
                    ' this method.
                    clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, CInt(statusRow(ResourceStrings.LookupString(40357)).ToString), statusLine, isStatus, isType, False, False)
                    statusLine = clsIpv.rgwTextNeueSystematik(statusLine)
                    If String.Equals(statusText, "") Then
                        statusText = statusLine
                    Else
                        statusText = statusText & ResourceStrings.LookupString(10201) & statusLine
                    End If
                Next
                newRow(ResourceStrings.LookupString(33046)) = statusText
                ' A DBNull in the source column becomes an empty string in the last report column.
                If measure(ResourceStrings.LookupString(91293)) Is DBNull.Value Then
                    newRow(ResourceStrings.LookupString(2688)) = ""
                Else
                    newRow(ResourceStrings.LookupString(2688)) = measure(ResourceStrings.LookupString(91293))
                End If
                reportTable.Rows.Add(newRow)
            Next
            ' The finished table is wrapped in a new DataSet and passed, with the looked-up report
            ' name and the parameters, to SchreibeBericht.
            reportCreator = New clsBerichteKreieren
            reportSet = New DataSet
            reportSet.Tables.Add(reportTable)
            reportCreator.SchreibeBericht(reportSet, ResourceStrings.LookupString(394076), parameters, False, True, False, "", "", True, Nothing, "", ResourceStrings.LookupString(29313), False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' This line comes after the Try/Catch, so the cursor is reset both after a written report
        ' and after a reported error.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' ApplyButton is enabled only while the active option is checked. The checked option is drawn
    ''' black and the other blue.
    ''' </summary>
    Private Sub UpdateButtonColors(sender As Object, e As System.EventArgs)
        If ActiveOptionRadioButton.Checked Then
            ApplyButton.Enabled = True
            ActiveOptionRadioButton.ForeColor = Color.Black
            InactiveOptionRadioButton.ForeColor = Color.Blue
        Else
            ApplyButton.Enabled = False
            ActiveOptionRadioButton.ForeColor = Color.Blue
            InactiveOptionRadioButton.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' F1 passes the form's Name, with an empty second argument, to Hilfe.pdfNamedDest.
    ''' </summary>
    Private Sub OnHelpKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

#End Region

End Class
