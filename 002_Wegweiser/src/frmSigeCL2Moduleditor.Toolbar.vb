' Handles the module editor's tree view and its side controls: saving renamed node labels to the
' database, routing toolbar, menu and context-menu clicks to form methods, tracking a multi-node
' selection by mouse and keyboard, and filling two combo boxes from queries. A node name holds a
' one-character type followed by a numeric id, and both CommitNodeEdit and the selection handlers
' branch on that first character. Form fields carry state between handlers. KeyDown sets _ctrlHeld
' for Ctrl and _hasChanges for Shift, and KeyUp clears them, so clicks and key releases in between
' toggle or extend _selectedNodes. _editedNodeName is used up by SelectPendingNode, and _isCut
' makes the next mouse down restore _clipboardNode.
Imports Gefährdungsbeurteilungen
Imports lorreVel

Partial Public Class frmSigeCL2Moduleditor
    Inherits Form

    ' SOLL bei Knotenname

    Private Function CommitNodeEdit(newText As String, useNodeText As Boolean, node As TreeNode) As Boolean
        ' Checks newText against length and node type, writes it into the database record for the
        ' node's id, and sets node.Text. Returns True only when the text was saved. When
        ' useNodeText is True, the prefix comes from the currently selected node's text instead of
        ' being split off newText.
        Try
            ' The result is set to False before any check, so an exception caught below
            ' returns False and the label edit is cancelled.
            CommitNodeEdit = False
            Dim prefix As String = ""
            Dim displayText As String = ""

            ' Longer texts produce a warning and are cut to characters 1 to 254, so a
            ' 300-character label keeps its first 254 characters.
            If newText.Length > 254 Then
                MsgBox(ResourceStrings.LookupString(172032), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                newText = Mid(newText, 1, 254)
            End If

            Dim nodeName As String
            Dim nodeType As String
            Dim nodeId As Integer

            nodeName = node.Name
            ' A name such as "X42" gives nodeType "X" and nodeId 42. If the rest is not numeric,
            ' Integer.Parse throws, the catch below handles it, and the edit is rejected.
            nodeType = Mid(nodeName, 1, 1)
            nodeId = Integer.Parse(Mid(nodeName, 2))

            If useNodeText Then
                If nodeType = ResourceStrings.LookupString(7966) Then
                    ' The first 8 characters of the selected node's text are the prefix here, and
                    ' Substring throws if that text is shorter than 8.
                    prefix = ModuleTree.SelectedNode.Text.Substring(0, 8)
                Else
                    ' Bei Anlagenteil wird Text verwendet
                    prefix = ModuleTree.SelectedNode.Text
                End If
            Else
                ' For the 7966 type an edited label is split at character 8, so "ABCDEFGHname"
                ' gives prefix "ABCDEFGH" and newText "name". For other types prefix is the whole
                ' text and newText is unchanged. Under 8 characters, prefix stays "".
                If newText.Length >= 8 Then
                    If nodeType = ResourceStrings.LookupString(7966) Then
                        ' Textübernahme aus Aufruf-Parameter
                        prefix = newText.Substring(0, 8)
                        newText = newText.Substring(8, newText.Length - 8)
                    Else
                        ' Bei Anlagenteil wird Text übernommen
                        prefix = newText
                    End If
                End If
            End If

            ' Text that is empty or only spaces after the split is rejected. SelectPendingNode
            ' runs before returning so the pending node is selected again.
            If Trim(newText).Length < 1 Then
                MsgBox(ResourceStrings.LookupString(172428), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Call SelectPendingNode()
                Return False
            End If

            Select Case nodeType
                Case ResourceStrings.LookupString(7966)
                    ' Baustein
                    Dim mobj As DBDaten = New DBDaten(AppGlobals.FDB)
                    ' Loads the node's record by id. Row 0 of this result is compared below and
                    ' overwritten later, so the query must return at least one row.
                    mobj.HoleDaten(ResourceStrings.LookupString(172485) + nodeId.ToString, True)
                    If Not useNodeText Then

                        ' An empty or short prefix means the label had fewer than 8 characters, so
                        ' the fixed leading part is missing.
                        If prefix.Length < 8 Then
                            MsgBox(ResourceStrings.LookupString(172328), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                            Call SelectPendingNode()
                            Return False
                        End If

                        If (Not useNodeText) Then
                            ' The prefix must equal a stored column value followed by a fixed
                            ' suffix, so a label whose leading part was changed is refused and
                            ' only the text after it can be renamed.
                            If Not String.Equals(prefix, mobj.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(46737)) Then
                                MsgBox(ResourceStrings.LookupString(172328), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                                Call SelectPendingNode()
                                Return False
                            End If
                        End If
                    End If

                    ' Prüfen, ob Text bereits vorhanden ist
                    Dim mobjvorschlag As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
                    With mobjvorschlag
                        ' Single quotes are doubled so the text can sit inside an SQL string
                        ' literal. If any row comes back, the text already exists and the rename
                        ' is refused.
                        .HoleDaten(ResourceStrings.LookupString(174003) + newText.Replace("'", "''") + ResourceStrings.LookupString(22239), True)
                        If .AnzahlZeilen > 0 Then
                            MsgBox(ResourceStrings.LookupString(173956), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Call SelectPendingNode()
                            Return False
                        End If
                    End With

                    If newText = "" Then newText = ResourceStrings.LookupString(29325)

                    ' Only the text after the prefix is saved. displayText puts the prefix back so
                    ' the node keeps its earlier look.
                    mobj.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58310)) = newText
                    mobj.Speichern()

                    ' Knoten auf bisherige Optik setzen
                    displayText = prefix + newText

                Case ResourceStrings.LookupString(7962)
                    ' Gibt es schon?
                    Dim mobj As DBDaten = New DBDaten(AppGlobals.FDB)

                    ' Looks for the same text under the same parent: the parent's name without its
                    ' type character is its id and goes at the end of the query. The node must
                    ' have a parent. Unlike the other rejections, this one returns without calling
                    ' SelectPendingNode.
                    Dim mSql As String = ResourceStrings.LookupString(177414) + newText.Replace("'", "''") + ResourceStrings.LookupString(177473) + node.Parent.Name.Substring(1)
                    mobj.HoleDaten(mSql, True)
                    If mobj.Tabelle.Rows.Count > 0 Then
                        MsgBox(ResourceStrings.LookupString(174028))
                        Return False
                    End If

                    ' WW-Datenbank
                    mobj.HoleDaten(ResourceStrings.LookupString(183858) + nodeId.ToString, True)
                    ' Row 0 of the record loaded just above is overwritten with the new text and
                    ' saved.
                    mobj.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58316)) = newText
                    mobj.Speichern()

                    ' Löschmarkierung übernehmen
                    Dim mobjMarkierung As DBDaten = New DBDaten(AppGlobals.FDB)
                    mobjMarkierung.HoleDaten(ResourceStrings.LookupString(173831) + nodeId.ToString, True)
                    ' The notice appears only when the mark query finds rows and the node is not
                    ' the one last noted. _lastCheckedName stores the node's name, so renaming the
                    ' same node again does not repeat the message.
                    If mobjMarkierung.AnzahlZeilen > 0 And Not String.Equals(_lastCheckedName, nodeName) Then
                        _lastCheckedName = nodeName
                        MsgBox(ResourceStrings.LookupString(173921), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If

                    ' Knoten auf bisherige Optik setzen
                    displayText = newText

                ' Follows the same save and mark-notice steps as the 7962 branch, with other
                ' queries and column, and without the duplicate check.
                Case ResourceStrings.LookupString(7964)
                    ' Eigenständige Maßnahme

                    ' WW-Datenbank
                    Dim mobj As DBDaten = New DBDaten(AppGlobals.FDB)
                    mobj.HoleDaten(ResourceStrings.LookupString(183816) + nodeId.ToString, True)
                    mobj.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58912)) = newText
                    mobj.Speichern()

                    ' Löschmarkierung übernehmen
                    Dim mobjMarkierung As DBDaten = New DBDaten(AppGlobals.FDB)
                    mobjMarkierung.HoleDaten(ResourceStrings.LookupString(173179) + nodeId.ToString, True)
                    If mobjMarkierung.AnzahlZeilen > 0 And Not String.Equals(_lastCheckedName, nodeName) Then
                        _lastCheckedName = nodeName
                        MsgBox(ResourceStrings.LookupString(173921), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If

                    ' Knoten auf bisherige Optik setzen
                    displayText = newText

            End Select

            ' The pending node is selected again before the label is written. Returning True tells
            ' OnNodeLabelEdit to accept the edit.
            Call SelectPendingNode()
            node.Text = displayText
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, , , , , ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Runs once per pending name. The whole tree, all levels included, is searched for
    ''' _editedNodeName and the first match is selected. The name is cleared only when a node was
    ''' found, so a later call can try again.
    ''' </summary>
    Private Sub SelectPendingNode()
        Try
            If _editedNodeName.Length > 0 Then
                Dim foundNodes() As TreeNode = ModuleTree.Nodes.Find(_editedNodeName, True)
                If foundNodes.Count > 0 Then
                    ModuleTree.SelectedNode = foundNodes(0)
                    _editedNodeName = ""
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, , , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar buttons, menu items and context-menu items below pass straight to form methods.
    ''' Several share a target, for example EditModuleToolButton and EditModuleMenuItem both call
    ''' EditSelectedModule.
    ''' </summary>
    Private Sub OnReloadPrimaryClick(sender As Object, e As EventArgs) Handles AddNodeToolButton.Click
        ' The new node is created with the 7964 type character, 0 and the FDB connection.
        ' OnReloadTertiaryClick makes the same call from the menu.
        Call AddTreeNode(ResourceStrings.LookupString(7964), 0, AppGlobals.FDB)
    End Sub

    Private Sub OnToolbarRefreshClick(sender As Object, e As EventArgs) Handles EditModuleToolButton.Click
        Call EditSelectedModule()
    End Sub

    Private Sub OnModeZeroClick(sender As Object, e As EventArgs) Handles ShowDialogZeroMenuItem.Click
        Call ShowEditDialog(0)
    End Sub

    Private Sub OnModeOneClick(sender As Object, e As EventArgs) Handles ShowDialogOneMenuItem.Click
        Call ShowEditDialog(1)
    End Sub

    Private Sub OnModeTwoClick(sender As Object, e As EventArgs) Handles ShowDialogTwoMenuItem.Click
        Call ShowEditDialog(2)
    End Sub

    Private Sub OnReloadSecondaryClick(sender As Object, e As EventArgs) Handles AddGroupMenuItem.Click
        ' The same call as the toolbar add, but with the 7962 type character.
        Call AddTreeNode(ResourceStrings.LookupString(7962), 0, AppGlobals.FDB)
    End Sub

    Private Sub OnReloadTertiaryClick(sender As Object, e As EventArgs) Handles AddNodeMenuItem.Click
        Call AddTreeNode(ResourceStrings.LookupString(7964), 0, AppGlobals.FDB)
    End Sub

    Private Sub OnExpandClick(sender As Object, e As EventArgs) Handles UpdateLabelsMenuItem.Click
        Call UpdateSelectionLabels()
    End Sub

    Private Sub OnCollapseClick(sender As Object, e As EventArgs) Handles ProcessSelectionMenuItem.Click
        Call ProcessSelection()
    End Sub

    Private Sub OnCopyClick(sender As Object, e As EventArgs) Handles DeleteNodeMenuItem.Click
        Call DeleteSelectedNode()
    End Sub

    Private Sub OnMenuRefreshClick(sender As Object, e As EventArgs) Handles EditModuleMenuItem.Click
        Call EditSelectedModule()
    End Sub

    Private Sub OnUnusedClick(sender As Object, e As EventArgs) Handles UnusedMenuItem.Click
    End Sub

    Private Sub OnLoadDataClick(sender As Object, e As EventArgs) Handles LoadDataButton.Click
        Dim mobjin As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)
        mobjin.HoleDaten(ResourceStrings.LookupString(173122))
    End Sub

    Private Sub OnNewItemClick(sender As Object, e As EventArgs) Handles DeleteEntryButton.Click
        Call DeleteListEntry()
    End Sub

    Private Sub OnRemoveItemClick(sender As Object, e As EventArgs) Handles DeleteModulesButton.Click

        Call DeleteSelectedModules()
    End Sub

    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles ReportErrorButton.Click

        Call ReportCaughtError()

    End Sub

    Private Sub OnExpandMenuClick(sender As Object, e As EventArgs) Handles UpdateLabelsContextItem.Click
        Call UpdateSelectionLabels()
    End Sub

    Private Sub OnCollapseMenuClick(sender As Object, e As EventArgs) Handles ProcessSelectionContextItem.Click
        Call ProcessSelection()
    End Sub

    Private Sub OnCopyMenuClick(sender As Object, e As EventArgs) Handles DeleteNodeContextItem.Click
        Call DeleteSelectedNode()
    End Sub

    Private Sub OnUnusedMenuClick(sender As Object, e As EventArgs) Handles UnusedContextItem.Click
    End Sub

    ''' <summary>
    ''' Sets _isCut so the next mouse down selects _clipboardNode again, and restores selection
    ''' before saving. e.Label is Nothing when the edit was cancelled, and then nothing is saved. A
    ''' failed commit cancels the edit so the old text stays, and a successful one copies the label
    ''' into InputTextBox.
    ''' </summary>
    Private Sub OnNodeLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles ModuleTree.AfterLabelEdit

        Me._isCut = True
        ModuleTree.SelectedNode = _clipboardNode
        Call SelectPendingNode()

        If e.Label IsNot Nothing Then
            If CommitNodeEdit(e.Label, False, e.Node) = False Then
                e.CancelEdit = True
                Exit Sub
            Else
                e.CancelEdit = False
            End If

            InputTextBox.Text = e.Label
        End If

    End Sub

    ''' <summary>
    ''' Runs on collapse and refreshes the selection display only when the collapsed node is the
    ''' selected node.
    ''' </summary>
    Private Sub OnTreeAfterSelect(sender As Object, e As TreeViewEventArgs) Handles ModuleTree.AfterCollapse
        If ModuleTree.SelectedNode.Name = e.Node.Name Then
            Call UpdateSelection(e.Node)
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the selected node. Shift sets _hasChanges so a selection made while it is
    ''' held extends from the anchor. Ctrl starts multi-selection: the list boxes are cleared and
    ''' FirstGroupBox is disabled until the key-up processing below.
    ''' </summary>
    Private Sub OnTreeKeyDown(sender As Object, e As KeyEventArgs) Handles ModuleTree.KeyDown

        If e.KeyCode = Keys.Delete Then
            Call DeleteSelectedNode()
        End If

        If e.KeyCode = Keys.ShiftKey Then
            Me._hasChanges = True
        End If
        If e.KeyCode = Keys.ControlKey Then
            _ctrlHeld = True
            PrimaryListBox.Items.Clear()
            ModuleListBox.Items.Clear()
            ModuleListBox.Items.Clear()
            SecondListBox.Items.Clear()
            FirstGroupBox.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Key releases drive label editing and the multi-selection rules. Handlers return at once when
    ''' no node is selected.
    ''' </summary>
    Private Sub OnNodeKeyDown(sender As Object, e As KeyEventArgs) Handles ModuleTree.KeyUp
        Try

            If ModuleTree.SelectedNode Is Nothing Then Exit Sub

            ' F2 starts label editing only at _accessLevel 2, and the method leaves right away so
            ' no selection logic runs.
            If e.KeyCode = Keys.F2 And _accessLevel = 2 Then
                If ModuleTree.SelectedNode IsNot Nothing AndAlso _accessLevel = 2 Then
                    ModuleTree.LabelEdit = True
                    ModuleTree.SelectedNode.BeginEdit()
                    Exit Sub
                End If
            End If

            If e.KeyCode = Keys.ShiftKey Then
                Me._hasChanges = False
            End If
            ' Releasing Ctrl ends multi-selection. Any other release, such as an arrow key,
            ' updates _selectedNodes. For 7962-type nodes with Ctrl held, Shift extends the range
            ' and otherwise the node is toggled. Without Ctrl, the selection becomes this node
            ' alone. _anchorNode remembers the last 7962 node.
            If e.KeyCode = Keys.ControlKey Then
                Me._ctrlHeld = False
            Else
                If Mid(ModuleTree.SelectedNode.Name, 1, 1) = ResourceStrings.LookupString(7962) Then
                    If _ctrlHeld Then
                        If Me._hasChanges Then
                            Call ExtendNodeSelection()
                        Else
                            If _selectedNodes.Contains(ModuleTree.SelectedNode) Then
                                _selectedNodes.Remove(ModuleTree.SelectedNode)
                            Else
                                Me._selectedNodes.Add(ModuleTree.SelectedNode)
                            End If
                        End If

                    Else
                        Me._selectedNodes.Clear()
                        Me._selectedNodes.Add(ModuleTree.SelectedNode)
                    End If
                    Me._anchorNode = ModuleTree.SelectedNode
                Else
                    Me._selectedNodes.Clear()
                    Me._selectedNodes.Add(ModuleTree.SelectedNode)
                End If
            End If

            ModuleTree.Update()
            ModuleTree.Refresh()
            ' With Ctrl still held, assignments load and FillMissingEntries fills _missingEntries
            ' from _keyHistory. ITs starts at Yes, so with nothing missing SyncRowsToDatabase runs
            ' without a prompt. With three entries, the first is written after the lead text and
            ' the loop (i = 1 to 2) adds the second and third.
            If _ctrlHeld Then
                Call LoadAssignments()
                Dim ITs As MsgBoxResult = MsgBoxResult.Yes
                Call FillMissingEntries(_keyHistory)
                If _missingEntries.Count > 0 Then
                    Dim istr As String = ResourceStrings.LookupString(173487)

                    istr = istr & ResourceStrings.LookupString(14645) & _missingEntries.ElementAt(0).Value & ResourceStrings.LookupString(14645)
                    For i As Integer = 1 To _missingEntries.Count - 1
                        istr = istr & ResourceStrings.LookupString(173317) & _missingEntries.ElementAt(i).Value & ResourceStrings.LookupString(14645)
                    Next
                    istr = istr & ResourceStrings.LookupString(173313)
                    ITs = MsgBox(istr, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                End If
                If ITs = MsgBoxResult.Yes Then
                    Call SyncRowsToDatabase()
                Else
                    ' Answering No drops the multi-selection: the list boxes are emptied and only
                    ' the current node stays selected.
                    PrimaryListBox.Items.Clear()
                    SecondListBox.Items.Clear()
                    _selectedNodes.Clear()
                    _selectedNodes.Add(ModuleTree.SelectedNode)
                    ModuleTree.Refresh()
                    ModuleTree.Update()
                End If
            End If
            ' Outside multi-selection, a node that is not at level 1 leaves _selectedNodes empty
            ' before the display update.
            If ModuleTree.SelectedNode.Level <> 1 And _ctrlHeld = False Then
                _selectedNodes.Clear()
            End If

            Call UpdateSelection(ModuleTree.SelectedNode)
            ModuleTree.Update()
            ModuleTree.Refresh()

        Catch ex As Exception
            clsJvErr.jvErr(ex, , , , , ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>Rechter Mausklick in Sicherheitsmodul2-Editor</summary>
    Private Sub OnTreeRightMouseUp(sender As Object, e As MouseEventArgs)
        ' Only the right button opens ItemContextMenu, placed at the mouse position relative to
        ' the control that raised the event.
        If e.Button = MouseButtons.Right Then
            ItemContextMenu.Show(DirectCast(sender, Control), e.Location)
        End If
    End Sub


    ''' <summary>
    ''' The clicked node is found by hit-testing and becomes selected, and the press position is
    ''' stored with _dragArmed for a later drag.
    ''' </summary>
    Private Sub OnTreeMouseDown(sender As Object, e As MouseEventArgs) Handles ModuleTree.MouseDown

        Try

            Dim mobjhti As TreeViewHitTestInfo = ModuleTree.HitTest(e.Location)
            If mobjhti.Node IsNot Nothing Then
                Dim mNode As TreeNode = mobjhti.Node
                If mNode IsNot Nothing Then
                    ModuleTree.SelectedNode = mNode
                    Me._dragArmed = True
                    Me._dragStartX = e.X
                    Me._dragStartY = e.Y
                End If
                If ModuleTree.SelectedNode IsNot Nothing Then
                    ' Is compares string references, so LabelEdit turns on only when the clicked
                    ' node's Name is the same string object remembered from the previous click.
                    ' Clicking another node turns editing off.
                    If Me._lastSelectedName Is ModuleTree.SelectedNode.Name Then
                        ModuleTree.LabelEdit = True
                    Else
                        ModuleTree.LabelEdit = False
                    End If
                    Me._lastSelectedName = ModuleTree.SelectedNode.Name
                End If

                ' Applies the same selection rules as the key-up handler, but to the clicked node,
                ' so mouse and keyboard build _selectedNodes the same way.
                If Mid(mNode.Name, 1, 1) = ResourceStrings.LookupString(7962) Then
                    If _ctrlHeld Then
                        If Me._hasChanges Then
                            Call ExtendNodeSelection()
                        Else
                            If _selectedNodes.Contains(mNode) Then
                                _selectedNodes.Remove(mNode)
                            Else
                                Me._selectedNodes.Add(mNode)
                            End If
                        End If

                    Else
                        Me._selectedNodes.Clear()
                        Me._selectedNodes.Add(ModuleTree.SelectedNode)
                    End If
                    Me._anchorNode = ModuleTree.SelectedNode

                End If

                ' Clicking a node of another type without Ctrl empties the multi-selection.
                If Mid(mNode.Name, 1, 1) <> ResourceStrings.LookupString(7962) And _ctrlHeld = False Then
                    _selectedNodes.Clear()
                End If

                ModuleTree.Update()
                ModuleTree.Refresh()
                Call UpdateSelection(mNode)

            End If
            ' After a label edit, this restores _clipboardNode as the selection once and then
            ' resets the flag.
            If _isCut Then
                ModuleTree.SelectedNode = _clipboardNode
                _isCut = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, , , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Fills SecondComboBox with rows whose id is not yet in _keyHistory, in the order of a key
    ''' number computed from each row's text.
    ''' </summary>
    Private Sub PopulateSystematicList()
        Dim mKeyzahl As Integer
        Try
            Dim mSortiert As New SortedList(Of Integer, AppGlobals.ComboItem)
            Dim mobj As New DBDaten(AppGlobals.SecondaryConnection)
            Dim mobjAnlage As New DBDaten(AppGlobals.FDB)

            ' Combobox zurücksetzten
            SecondComboBox.Items.Clear()

            mobj.HoleDaten(ResourceStrings.LookupString(173425))

            For Each mrow As DataRow In mobj.Tabelle.Rows
                If _keyHistory.Contains(mrow.Item(ResourceStrings.LookupString(40357)).ToString) = False Then
                    Dim mstext As String = mrow.Item(ResourceStrings.LookupString(174649)).ToString
                    mKeyzahl = clsSigePlanTools.GmKeyzahlErmitteln(mstext)
                    ' SortedList.Add throws when two rows give the same key number. Because items
                    ' are added only after this loop, the combo box then stays empty and the key
                    ' is passed to the error log.
                    mSortiert.Add(mKeyzahl, New AppGlobals.ComboItem(mrow.Item(ResourceStrings.LookupString(40357)), mstext))
                End If

            Next

            For Each mEintrag As KeyValuePair(Of Integer, AppGlobals.ComboItem) In mSortiert
                SecondComboBox.Items.Add(mEintrag.Value)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, , CStr(mKeyzahl), , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while the list is dropped down. It closes the list and then moves the choice, so
    ''' keyboard changes made with the list closed move nothing.
    ''' </summary>
    Private Sub OnSystematicDropDown(sender As Object, e As EventArgs) Handles SecondComboBox.SelectionChangeCommitted
        If SecondComboBox.DroppedDown Then
            SecondComboBox.DroppedDown = False
            Call MoveToSortedList()
        End If
    End Sub

    ''' <summary>
    ''' Fills ModuleComboBox from two queries on the secondary connection, each filtered by the
    ''' assignment rows of the selected module. With no module selected (0), the drop-down closes
    ''' and focus goes back to the tree.
    ''' </summary>
    Private Sub PopulateSecondList()
        Try
            Dim mpart As String
            Dim mmodule As Integer = GetSelectedNodeNumber()
            If mmodule = 0 Then
                ModuleComboBox.DroppedDown = False
                ModuleTree.Focus()
                Exit Sub
            End If

            ModuleComboBox.Items.Clear()
            Dim mobj As New DBDaten(AppGlobals.SecondaryConnection)
            Dim mobjan As New DBDaten(AppGlobals.FDB)

            mobjan.HoleDaten(ResourceStrings.LookupString(174624) & mmodule)


            ' No assignment rows means the unfiltered query. Otherwise the ids are joined between
            ' fixed fragments: with ids 4, 7 and 9 the loop adds "4" and "7" each with the
            ' separator, and the last line adds "9" with the closing fragment. With a single row
            ' the loop does not run.
            If mobjan.AnzahlZeilen = 0 Then
                mobj.HoleDaten(ResourceStrings.LookupString(174719))
            Else
                Dim ma As Integer = mobjan.AnzahlZeilen
                Dim mwhere As String = ResourceStrings.LookupString(175074)
                For mzi As Integer = 0 To ma - 2
                    mwhere += mobjan.Tabelle.Rows(mzi).Item(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(19217)
                Next
                mwhere += mobjan.Tabelle.Rows(ma - 1).Item(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(54824)

                mwhere += ResourceStrings.LookupString(174890)


                mobj.HoleDaten(mwhere)
            End If
            For Each drow As DataRow In mobj.Tabelle.Rows
                ' Each entry shows the converted text from one column, a separator and a second
                ' column, and keeps the row id as its value.
                mpart = clsIpv.rgwTextNeueSystematik(drow.Item(ResourceStrings.LookupString(174271)).ToString)
                ModuleComboBox.Items.Add(New AppGlobals.ComboItem(drow.Item(ResourceStrings.LookupString(40357)), mpart & ResourceStrings.LookupString(29325) & drow.Item(ResourceStrings.LookupString(174247)).ToString))
            Next

            Dim mobjvorschlag As New DBDaten(AppGlobals.SecondaryConnection)

            ' Proposals are built the same way from the same assignment ids, with other query
            ' fragments, and added after the first query's rows.
            If mobjan.AnzahlZeilen = 0 Then
                mobjvorschlag.HoleDaten(ResourceStrings.LookupString(174255))
            Else
                Dim mav As Integer = mobjan.AnzahlZeilen
                Dim mwherevorschlag As String = ResourceStrings.LookupString(174121)
                For mzi As Integer = 0 To mav - 2
                    mwherevorschlag += mobjan.Tabelle.Rows(mzi).Item(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(19217)
                Next
                mwherevorschlag += mobjan.Tabelle.Rows(mav - 1).Item(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(54824)

                mwherevorschlag += ResourceStrings.LookupString(174151)

                mobjvorschlag.HoleDaten(mwherevorschlag)
            End If

            For Each drow As DataRow In mobjvorschlag.Tabelle.Rows
                ModuleComboBox.Items.Add(New AppGlobals.ComboItem(drow.Item(ResourceStrings.LookupString(40357)), drow.Item(ResourceStrings.LookupString(174584)).ToString & ResourceStrings.LookupString(29325) & drow.Item(ResourceStrings.LookupString(174649)).ToString))
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, , , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Moves an item only when the choice is committed while the list is dropped down, the same as
    ''' OnSystematicDropDown.
    ''' </summary>
    Private Sub OnSecondDropDown(sender As Object, e As EventArgs) Handles ModuleComboBox.SelectionChangeCommitted
        If ModuleComboBox.DroppedDown Then
            ModuleComboBox.DroppedDown = False
            Call MoveToSelectedList()
        End If
    End Sub

    Private Sub OnRefreshIdsClick(sender As Object, e As EventArgs)
        Try

            Dim mModulIDs As List(Of Integer) = Me.GetSelectedIds()

            ' With no ids selected, focus goes back to the form and no query runs.
            If mModulIDs.Count = 0 Then Me.Focus() : Exit Sub

            Dim mobjvorschlag As New DBDaten(AppGlobals.SecondaryConnection)

            Dim mobj As New DBDaten(AppGlobals.FDB)

            For Each mmodule As Integer In mModulIDs

                mobj.HoleDaten(ResourceStrings.LookupString(174574) + mmodule.ToString)


                ' For each selected id the filter is built as in PopulateSecondList, from column
                ' 95727 of its assignment rows, or the unfiltered query is used when there are
                ' none.
                If mobj.AnzahlZeilen = 0 Then
                    mobjvorschlag.HoleDaten(ResourceStrings.LookupString(174373))
                Else
                    Dim ma As Integer = mobj.AnzahlZeilen
                    Dim mwhere As String = ResourceStrings.LookupString(174344)
                    For mzi As Integer = 0 To ma - 2
                        mwhere += mobj.Tabelle.Rows(mzi).Item(ResourceStrings.LookupString(95727)).ToString & ResourceStrings.LookupString(19217)
                    Next
                    mwhere += mobj.Tabelle.Rows(ma - 1).Item(ResourceStrings.LookupString(95727)).ToString & ResourceStrings.LookupString(54824)

                    mwhere += ResourceStrings.LookupString(175795)


                    mobjvorschlag.HoleDaten(mwhere)
                End If

            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, , , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnConfirmClick(sender As Object, e As EventArgs)

        Call AddItemRecords()

    End Sub

    Private Sub OnBlankClick(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Double-clicking or pressing Enter in PrimaryListBox opens the selected entry, and Delete
    ''' removes the selected modules.
    ''' </summary>
    Private Sub OnListApplyClick(sender As Object, e As EventArgs) Handles PrimaryListBox.DoubleClick
        Call ApplyListSelection()
    End Sub

    Private Sub OnListKeyDown(sender As Object, e As KeyEventArgs) Handles PrimaryListBox.KeyDown

        If e.KeyCode = Keys.Delete Then
            Call DeleteSelectedModules()
        End If
        If e.KeyCode = Keys.Return Then
            Call ApplyListSelection()
        End If

    End Sub

    Private Sub OnListMouseDown(sender As Object, e As MouseEventArgs) Handles PrimaryListBox.MouseDown


        ' A left press opens the current selection and then clears it. Other buttons select the
        ' item under the cursor. IndexFromPoint gives -1 on empty space, and the selection is then
        ' left as it was.
        If e.Button = MouseButtons.Left Then
            Call ApplyListSelection()
            PrimaryListBox.ClearSelected()
        Else
            Dim mObj As ListBox = DirectCast(sender, ListBox)
            Dim mPos As Point = mObj.PointToClient(System.Windows.Forms.Cursor.Position)
            Dim mIndex As Integer = mObj.IndexFromPoint(mPos)
            If mIndex >= 0 Then

                mObj.SelectedIndex = mIndex
            End If
            mObj = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Does nothing without a selection. Otherwise the selected ComboItem's Value is parsed as an
    ''' integer and passed to clsIpv.RegelwerkAufruf with the secondary connection. A non-numeric
    ''' value throws, and this method does not catch it.
    ''' </summary>
    Private Sub ApplyListSelection()
        If PrimaryListBox.SelectedItems.Count = 0 Then Exit Sub
        Dim mOsmID As Integer
        mOsmID = Integer.Parse(DirectCast(PrimaryListBox.SelectedItem, AppGlobals.ComboItem).Value.ToString)
        clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, mOsmID)

    End Sub

End Class
