' Connects the module editor form's toolbar, ribbon, menu and context items, tree view events and
' combo and list boxes to the form's worker methods, and holds the rename logic that runs after a
' tree label edit. A tree node's Name is a one-character type prefix followed by a numeric
' database id, and that prefix decides which table a rename writes to and whether Ctrl/Shift
' multiselection applies. The key and mouse handlers share the flags IsInitialized (Ctrl held) and
' IsUpdating (Shift held) with the list _selectedNodes: KeyDown sets the flags, KeyUp and
' MouseDown read them to toggle, extend or replace the selection, and KeyUp clears them again. The
' combo boxes refill themselves from database queries when they gain focus and pass a committed
' choice on to other form methods.
Imports lorreVel

Partial Public Class frmSigeModuleditor
    Inherits System.Windows.Forms.Form

#Region " local functions "
    ''' <summary>
    ''' Returns True when the new text is stored and the node text is updated, and False when the
    ''' text is rejected or an exception is logged; OnNodeLabelEdited uses False to cancel the label
    ''' edit. With bTitel True the type-and-id prefix is taken from the selected node's text, and
    ''' with False it is split off the edited text. tnAendern.Name must be a type character followed
    ''' by an integer, or Integer.Parse throws and the handler returns False.
    ''' </summary>
    Private Function TryRenameNode(sKopfdatenAendern As String, bTitel As Boolean, tnAendern As TreeNode) As Boolean
        'This method renames a SiGe module or a SiGe submodule.
        Try
            ' Starts as True; every rejection sets False and jumps to ExitHandle, which skips the
            ' node text update at the end.
            TryRenameNode = True
            Dim smodTypeAndModuleID As String = ""
            Dim bMsgBox As String = ""

            'prevent wrongfully false prolongation of SiGe module title
            If sKopfdatenAendern.Length > 254 Then
                ' Text longer than 254 characters is cut after the warning and the save goes on; a
                ' 300-character label keeps characters 1 to 254.
                MsgBox(ResourceStrings.LookupString(172032), vbExclamation, ResourceStrings.LookupString(29299))
                sKopfdatenAendern = Mid(sKopfdatenAendern, 1, 254)
            End If

            Dim smodulid As String = tnAendern.Name
            ' For a Name made of a type character and "42", smodType is that character and
            ' lModulIDBackEnd is 42.
            Dim smodType As String = Mid(smodulid, 1, 1)
            Dim lModulIDBackEnd As Integer = Integer.Parse(Mid(smodulid, 2))

            'replace textbox input with current text in node. This prevents the addition of a new node to the db.
            If bTitel Then
                If smodType = ResourceStrings.LookupString(7966) Then
                    ' For module nodes only the first 8 characters of the selected node's text
                    ' form the type-and-id prefix; other types use the whole text.
                    smodTypeAndModuleID = ModuleTree.SelectedNode.Text.Substring(0, 8)
                Else
                    smodTypeAndModuleID = ModuleTree.SelectedNode.Text
                End If
            Else
                If sKopfdatenAendern.Length < 8 Then
                ElseIf smodType = ResourceStrings.LookupString(7966) Then
                    ' A module label holds the prefix followed by the title, so the first 8
                    ' characters become the prefix and the rest becomes the new title; a
                    ' 20-character label gives an 8-character prefix and a 12-character title. A
                    ' label shorter than 8 characters leaves the prefix empty, and the module
                    ' branch below rejects it.
                    smodTypeAndModuleID = sKopfdatenAendern.Substring(0, 8)
                    sKopfdatenAendern = sKopfdatenAendern.Substring(8, sKopfdatenAendern.Length() - 8)
                Else
                    ' Other types have no prefix to split, so the whole edited text is kept in
                    ' both variables.
                    smodTypeAndModuleID = sKopfdatenAendern
                End If
            End If

            ' text veeery short
            If Trim(sKopfdatenAendern).Length < 1 Then
                ' The title left after the prefix is removed must hold at least one non-blank
                ' character. RestoreNodeSelection reselects the node whose Name is held in
                ' ClipboardText.
                MsgBox(ResourceStrings.LookupString(172428), vbInformation, ResourceStrings.LookupString(29299))

                TryRenameNode = False
                RestoreNodeSelection()
                TryRenameNode = False

                GoTo ExitHandle
            End If

            Select Case smodType

                Case ResourceStrings.LookupString(7966)
                    ' Loads the module row by its id from FDB. Rows(0) below expects the query to
                    ' return a row; with none, the index throws and the handler returns False.
                    Dim dbSiGeModulDaten As New DBDaten(AppGlobals.FDB)
                    dbSiGeModulDaten.HoleDaten(ResourceStrings.LookupString(439486) & lModulIDBackEnd.ToString, True, False)
                    If Not bTitel Then
                        If smodTypeAndModuleID.Length < 8 Then
                            ' A prefix shorter than 8 characters means the label could not hold
                            ' the type and id, so the rename stops.
                            MsgBox(ResourceStrings.LookupString(172328), vbExclamation, ResourceStrings.LookupString(29299))
                            TryRenameNode = False
                            RestoreNodeSelection()
                            TryRenameNode = False
                            GoTo ExitHandle
                        End If

                        ' Check before the name of the module is changed, whether the user did change the module ID within the title
                        If Not bTitel Then
                            ' The edited prefix must equal the stored column value joined with a
                            ' fixed resource string, so a change to the id part of the label
                            ' rejects the whole rename.
                            If Not String.Equals(smodTypeAndModuleID, (dbSiGeModulDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(57376)).ToString() + ResourceStrings.LookupString(46737))) Then
                                MsgBox(ResourceStrings.LookupString(172328), vbExclamation, ResourceStrings.LookupString(29299))
                                TryRenameNode = False
                                RestoreNodeSelection()
                                TryRenameNode = False
                                GoTo ExitHandle
                            End If
                        End If

                    End If
                    'check if String is already in database
                    Dim dbSiGeModulNr As New DBDaten(AppGlobals.SecondaryConnection)
                    ' The duplicate check runs on SecondaryConnection, not FDB. Single quotes are
                    ' doubled so the title stays one SQL literal, for example "it's" is sent as
                    ' "it''s". Any matching row blocks the rename.
                    dbSiGeModulNr.HoleDaten(ResourceStrings.LookupString(439428) & sKopfdatenAendern.Replace("'", "''") & ResourceStrings.LookupString(22239), True, False)
                    If dbSiGeModulNr.AnzahlZeilen > 0 Then
                        MsgBox(ResourceStrings.LookupString(173956), vbInformation, ResourceStrings.LookupString(29299))
                        TryRenameNode = False
                        RestoreNodeSelection()
                        TryRenameNode = False
                        GoTo ExitHandle
                    End If

                    If sKopfdatenAendern = "" Then sKopfdatenAendern = ResourceStrings.LookupString(29325)

                    ' Writes the title into the module row and saves it through Speichern.
                    dbSiGeModulDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(58310)) = sKopfdatenAendern
                    dbSiGeModulDaten.Speichern("", Nothing)

                    'combine text of labels
                    bMsgBox = smodTypeAndModuleID & sKopfdatenAendern

                ' For this type there is no prefix handling: the whole label is stored, and a
                ' second query by the same id decides whether to show a notice.
                Case ResourceStrings.LookupString(7962)
                    Dim dbKommentar As New DBDaten(AppGlobals.FDB)
                    dbKommentar.HoleDaten(ResourceStrings.LookupString(444399) & lModulIDBackEnd.ToString, True, False)
                    dbKommentar.Tabelle.Rows(0)(ResourceStrings.LookupString(58316)) = sKopfdatenAendern
                    dbKommentar.Speichern("", Nothing)

                    'check if update is neccessary
                    Dim dbMeldung As New DBDaten(AppGlobals.FDB)
                    dbMeldung.HoleDaten(ResourceStrings.LookupString(173831) & lModulIDBackEnd.ToString, True, False)
                    ' CurrentKey remembers the last node that got the notice, so renaming the same
                    ' node again stays silent until another node has triggered it. The plain And
                    ' evaluates both sides.
                    If dbMeldung.AnzahlZeilen > 0 And Not String.Equals(CurrentKey, smodulid) Then
                        CurrentKey = smodulid
                        MsgBox(ResourceStrings.LookupString(439530), vbInformation, ResourceStrings.LookupString(29299))
                    End If
                    bMsgBox = sKopfdatenAendern

                ' Same pattern as the previous branch, using a different table, column and notice
                ' query.
                Case ResourceStrings.LookupString(7964)
                    Dim dbMassnahme As New DBDaten(AppGlobals.FDB)
                    dbMassnahme.HoleDaten(ResourceStrings.LookupString(444208) & lModulIDBackEnd.ToString, True, False)
                    dbMassnahme.Tabelle.Rows(0)(ResourceStrings.LookupString(58912)) = sKopfdatenAendern
                    dbMassnahme.Speichern("", Nothing)

                    'check if update is neccessary
                    Dim dbMeldung As New DBDaten(AppGlobals.FDB)
                    dbMeldung.HoleDaten(ResourceStrings.LookupString(173179) & lModulIDBackEnd.ToString, True, False)
                    If dbMeldung.AnzahlZeilen > 0 And Not String.Equals(CurrentKey, smodulid) Then
                        CurrentKey = smodulid
                        MsgBox(ResourceStrings.LookupString(439530), vbInformation, ResourceStrings.LookupString(29299))
                    End If

                    bMsgBox = sKopfdatenAendern
            End Select

            ' The remembered selection is restored before the node text is set; a module node then
            ' shows its prefix plus the new title.
            RestoreNodeSelection()

            tnAendern.Text = bMsgBox

            ' Reached only when no check jumped to ExitHandle and nothing threw.
            TryRenameNode = True
        Catch ex As Exception
            TryRenameNode = False
            ' Errors go to clsJvErr.jvErr and the method reports False, so the caller cancels the
            ' edit.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
' Target of every rejection jump; from here the node text and the result stay as they were set
' before the jump.
ExitHandle:
    End Function

    ''' <summary>
    ''' Searches the whole tree, child nodes included, for a node whose Name equals ClipboardText
    ''' and selects the first match; an empty ClipboardText leaves the selection unchanged. With no
    ''' match, indexing the empty array throws, which the handler in TryRenameNode catches.
    ''' </summary>
    Private Sub RestoreNodeSelection()
        ' jump to the right node after renaming a leaf node.
        If ClipboardText.Length > 0 Then
            Dim cNode() As TreeNode = ModuleTree.Nodes.Find(ClipboardText, True)
            ModuleTree.SelectedNode = cNode(0)
        End If
    End Sub

#End Region


#Region "Form Functions"

    Private Sub ReloadPrimaryDatabase(sender As Object, e As EventArgs) Handles AddEntryButton.Click
        ' Adds a tree entry with the same type prefix that the multiselection code checks, passing
        ' 0 and the FDB connection; AddEntryMenuItem does the same through ReloadTertiaryDatabase.
        AddTreeEntry(ResourceStrings.LookupString(7964), 0, AppGlobals.FDB)
    End Sub

    Private Sub OnRefreshAClick(sender As Object, e As EventArgs) Handles EditModuleButton.Click
        ' The edit button and EditModuleMenuItem both call EditSelectedModule.
        EditSelectedModule()
    End Sub

    Private Sub OnLevelZeroClick(sender As Object, e As EventArgs) Handles DialogLevel0MenuItem.Click
        ' The three dialog level items differ only in the level passed to RunModuleDialog: 0, 1 or
        ' 2.
        RunModuleDialog(0)

    End Sub

    Private Sub OnLevelOneClick(sender As Object, e As EventArgs) Handles DialogLevel1MenuItem.Click
        RunModuleDialog(1)

    End Sub

    Private Sub OnLevelTwoClick(sender As Object, e As EventArgs) Handles DialogLevel2MenuItem.Click
        RunModuleDialog(2)

    End Sub

    Private Sub ReloadSecondaryDatabase(sender As Object, e As EventArgs) Handles AddSecondaryEntryMenuItem.Click
        ' Adds a tree entry with the other type prefix that TryRenameNode handles, again with 0
        ' and FDB.
        AddTreeEntry(ResourceStrings.LookupString(7962), 0, AppGlobals.FDB)
    End Sub

    Private Sub ReloadTertiaryDatabase(sender As Object, e As EventArgs) Handles AddEntryMenuItem.Click
        AddTreeEntry(ResourceStrings.LookupString(7964), 0, AppGlobals.FDB)
    End Sub

    Private Sub OnBDeleteClick(sender As Object, e As EventArgs) Handles UpdateLabelsMenuItem.Click
        ' The menu item and UpdateLabelsButton both call UpdateNodeLabels; ProcessSelection and
        ' DeleteSelectedNode are also reachable from several controls.
        UpdateNodeLabels()
    End Sub
    Private Sub OnCClick(sender As Object, e As EventArgs) Handles ProcessSelectionMenuItem.Click
        ProcessSelection()

    End Sub
    Private Sub OnDClick(sender As Object, e As EventArgs) Handles DeleteNodeMenuItem.Click
        DeleteSelectedNode()
    End Sub
    Private Sub OnEClick(sender As Object, e As EventArgs) Handles EditModuleMenuItem.Click
        EditSelectedModule()
    End Sub

    Private Sub OnFClick(sender As Object, e As EventArgs) Handles ReloadTreeMenuItem.Click
        LoadTree()
    End Sub

    Private Sub OnGClick(sender As Object, e As EventArgs) Handles RunQueryMenuItem.Click
        ' Runs a fixed query on SecondaryConnection through a local DBDaten.
        Dim dbSiGeModulReferenztemplate As New DBDaten(AppGlobals.SecondaryConnection)
        dbSiGeModulReferenztemplate.HoleDaten(ResourceStrings.LookupString(173122), True, False)
    End Sub

#End Region



#Region "Ribbonmenu"

    Private Sub OnHClick(sender As Object, e As EventArgs) Handles DeleteItemButton.Click
        ' The three ribbon delete buttons route to three different deletion methods;
        ' DeleteSelectedFromList is also bound to the Delete key in SourceListBox.
        DeleteSelectedItem()
    End Sub

    Private Sub OnIClick(sender As Object, e As EventArgs) Handles DeleteFromListButton.Click
        DeleteSelectedFromList()

    End Sub

    Private Sub OnJClick(sender As Object, e As EventArgs) Handles DeleteEntriesButton.Click
        DeleteSelectedEntries()
    End Sub

    Private Sub OnKClick(sender As Object, e As EventArgs) Handles UpdateLabelsButton.Click
        UpdateNodeLabels()
    End Sub

    Private Sub OnLClick(sender As Object, e As EventArgs) Handles ProcessSelectionButton.Click
        ProcessSelection()
    End Sub

#End Region


#Region "Context Menu"

    Private Sub OnMClick(sender As Object, e As EventArgs) Handles DeleteNodeButton.Click
        ' The context menu items repeat the menu commands for deleting a node and reloading the
        ' tree.
        DeleteSelectedNode()
    End Sub

    Private Sub OnNClick(sender As Object, e As EventArgs) Handles ReloadTreeButton.Click
        LoadTree()
    End Sub
#End Region

#Region "Events Node Tree View"

    Private Sub OnNodeLabelEdited(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles ModuleTree.AfterLabelEdit

        ' e.Label is Nothing when the edit ends without a new text, and then nothing is saved.
        If Not e.Label Is Nothing Then
            'The current node content is saved to the  database
            If Not TryRenameNode(e.Label, False, e.Node) Then
                ' Setting CancelEdit puts the old label back on the node after a rejected rename.
                e.CancelEdit = True
                Exit Sub
            Else
                e.CancelEdit = False
            End If
            ' NameTextBox shows only labels that were stored.
            NameTextBox.Text = e.Label

        End If

    End Sub

    ''' <summary>
    ''' Runs on AfterCollapse and shows details only when the collapsed node is the selected one,
    ''' compared by Name.
    ''' </summary>
    Private Sub OnTreeAfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles ModuleTree.AfterCollapse

        If ModuleTree.SelectedNode.Name = e.Node.Name Then ShowNodeDetails(e.Node)
    End Sub

    Private Sub OnTreeKeyDown(sender As Object, e As KeyEventArgs) Handles ModuleTree.KeyDown

        If e.KeyCode = Keys.Delete Then
            ' Delete removes the selected node. On Shift, IsUpdating marks range extension. On
            ' Ctrl, IsInitialized marks toggle selection, and the source, item and combo controls
            ' are cleared and both groups disabled until the key is released.
            DeleteSelectedNode()
        End If

        'multiselection: remember that the shift key is pressed
        If e.KeyCode = Keys.ShiftKey Then IsUpdating = True
        'multiselection: remember that the control key is pressed
        If e.KeyCode = Keys.ControlKey Then
            IsInitialized = True

            'Reset comboboxen
            SourceListBox.Items.Clear()
            ItemListBox.Items.Clear()
            ItemListBox2.Items.Clear()
            ItemComboBox.SelectedIndex = -1
            FilterGroup.Enabled = False
            SettingsGroup.Enabled = False
        End If

    End Sub

    Private Sub OnTreeKeyUp(sender As Object, e As KeyEventArgs) Handles ModuleTree.KeyUp

        Try
            ' With no selected node nothing can be updated, so the handler returns before any
            ' selection logic.
            If ModuleTree.SelectedNode Is Nothing Then Exit Sub

            'Labeledit F2 -----------------------------------------------
            If e.KeyCode = Keys.F2 Then
                If Not ModuleTree.SelectedNode Is Nothing Then
                    ' F2 opens the label editor only when _editMode is 2. BeginEdit needs
                    ' LabelEdit to be True, and returning at once keeps the rest of this handler,
                    ' including the message box, from running during the edit.
                    If _editMode = 2 Then
                        ModuleTree.LabelEdit = True      'IMPORTANT
                        ModuleTree.SelectedNode.BeginEdit()
                        Exit Sub            'IMPORTANT
                    End If
                End If
            End If

            If e.KeyCode = Keys.ShiftKey Then IsUpdating = False
            ' Releasing Ctrl clears IsInitialized and leaves the selection as it is; releasing any
            ' other key updates the selection.
            If e.KeyCode = Keys.ControlKey Then
                IsInitialized = False
            Else
                ' Only nodes with this type prefix take part in multiselection: with Ctrl held,
                ' Shift extends the selection and no Shift toggles the node; without Ctrl the list
                ' becomes just this node. Other types always reduce the list to the one node and
                ' do not change RootNode.
                If Mid(ModuleTree.SelectedNode.Name, 1, 1) = ResourceStrings.LookupString(7964) Then
                    'multiselection: mark Node within List.add if Ctrl pressed 
                    If IsInitialized Then
                        If IsUpdating Then
                            ExtendSelection()
                        Else
                            If _selectedNodes.Contains(ModuleTree.SelectedNode) Then
                                _selectedNodes.Remove(ModuleTree.SelectedNode)
                            Else
                                _selectedNodes.Add(ModuleTree.SelectedNode)
                            End If
                        End If
                    Else
                        'multiselection: mark Node within List
                        _selectedNodes.Clear()
                        _selectedNodes.Add(ModuleTree.SelectedNode)
                    End If
                    RootNode = ModuleTree.SelectedNode
                Else
                    'multiselection: mark Node within List
                    _selectedNodes.Clear()
                    _selectedNodes.Add(ModuleTree.SelectedNode)
                End If

            End If

            ModuleTree.Update()
            ModuleTree.Refresh()
            LoadMeasureValues()
            ' i starts as Yes so that RemoveUnlinkedRows runs whenever StlbNamesByIndex is empty
            ' and no question is asked.
            Dim i As MsgBoxResult = MsgBoxResult.Yes
            FlagInconsistentNodes(FolderNames)
            If StlbNamesByIndex.Count > 0 Then
                Dim sTxt As String = ResourceStrings.LookupString(439790)
                ' Builds one message listing every StlbNamesByIndex value. With three values the
                ' text is the intro, then the first value wrapped in the closing string, then two
                ' more values each with a separator before and the closing string after, then the
                ' final question.
                sTxt += ResourceStrings.LookupString(14645) & StlbNamesByIndex.ElementAt(0).Value & ResourceStrings.LookupString(14645)
                For n As Integer = 1 To StlbNamesByIndex.Count - 1
                    sTxt += ResourceStrings.LookupString(173317) & StlbNamesByIndex.ElementAt(n).Value & ResourceStrings.LookupString(14645)
                Next
                sTxt += ResourceStrings.LookupString(173313)
                i = MsgBox(sTxt, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
            End If

            ' Yes removes the unlinked rows; No clears the filter controls and reduces the
            ' selection to the selected node. Details are shown in both cases.
            If i = MsgBoxResult.Yes Then
                RemoveUnlinkedRows()
            Else

                FilterGroup.Enabled = False
                SourceListBox.Items.Clear()
                ItemListBox2.Items.Clear()
                ItemComboBox.SelectedIndex = -1

                _selectedNodes.Clear()
                _selectedNodes.Add(ModuleTree.SelectedNode)
                ModuleTree.Refresh()
                ModuleTree.Update()
            End If

            ShowNodeDetails(ModuleTree.SelectedNode)

            ModuleTree.Update()

            ModuleTree.Refresh()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Only the right button opens ContextMenu, at the click point in the sender's own coordinates.
    ''' </summary>
    Private Sub OnTreeRightClick(sender As Object, e As MouseEventArgs)

        If e.Button = MouseButtons.Right Then
            'determine coordinates from mouse and display contextmenu.
            ContextMenu.Show(CType(sender, Control), e.Location)
        End If

    End Sub

    Private Sub OnTreeMouseDown(sender As Object, e As MouseEventArgs) Handles ModuleTree.MouseDown
        Try
            ' Get the node at the current mouse pointer location.
            Dim myHitResult As TreeViewHitTestInfo = ModuleTree.HitTest(e.Location)

            ' See if the last click happened on an item.
            If myHitResult.Node IsNot Nothing Then
                ' Select the node the user clicked.
                Dim myNode As TreeNode = myHitResult.Node

                If Not myNode Is Nothing Then
                    ModuleTree.SelectedNode = myNode
                    IsLoading = True
                    ' The click's X and Y are kept in LastModuleId and LastEntryId, and IsLoading
                    ' is set.
                    LastModuleId = e.X
                    LastEntryId = e.Y
                End If

                ' IsEditing flips on each click that hits a node.
                If Not IsEditing Then IsEditing = True Else IsEditing = False

                If ModuleTree.SelectedNode IsNot Nothing Then
                    ' Is compares string references, so label editing is enabled when SelectedKey
                    ' was taken from the same node's unchanged Name, that is, when the clicked
                    ' node was also the one clicked before.
                    If SelectedKey Is ModuleTree.SelectedNode.Name Then
                        ModuleTree.LabelEdit = True
                    Else
                        ModuleTree.LabelEdit = False
                    End If
                    SelectedKey = ModuleTree.SelectedNode.Name
                End If

                ' Same Ctrl/Shift multiselection rules as the KeyUp handler, applied to the
                ' clicked node.
                If Mid(myNode.Name, 1, 1) = ResourceStrings.LookupString(7964) Then
                    If IsInitialized Then
                        If IsUpdating Then
                            ExtendSelection()
                        Else
                            If _selectedNodes.Contains(myNode) Then
                                _selectedNodes.Remove(myNode)
                            Else
                                _selectedNodes.Add(myNode)
                            End If
                        End If
                    Else
                        _selectedNodes.Clear()
                        _selectedNodes.Add(ModuleTree.SelectedNode)
                    End If
                    RootNode = ModuleTree.SelectedNode
                End If
                ' Unlike KeyUp, a click without Ctrl on a node of another type leaves the
                ' selection list empty.
                If Mid(myNode.Name, 1, 1) <> ResourceStrings.LookupString(7964) And Not IsInitialized Then _selectedNodes.Clear()

                ModuleTree.Update()
                ModuleTree.Refresh()
                ShowNodeDetails(myNode)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnTreeNodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles ModuleTree.NodeMouseClick

    End Sub


#End Region

#Region " komboAGefaehrdungsklasse"

    ''' <summary>
    ''' On focus, rebuilds CategoryComboBox from a query on SecondaryConnection, skipping rows whose
    ''' id is in FolderNames and ordering the rest by a key derived from the group text. HasChanges
    ''' is set to True.
    ''' </summary>
    Private Sub LoadComboEntries(sender As Object, e As EventArgs) Handles CategoryComboBox.Enter

        Dim lGruppe As Integer
        Try
            Dim sorted As New SortedList(Of Integer, AppGlobals.ComboItem) '1000 sort for Groups (A,B,..,AA) 
            Dim sSql As String = ""
            CategoryComboBox.Items.Clear()
            HasChanges = True
            Dim dbte As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbadrg As New DBDaten(AppGlobals.FDB)
            dbte.HoleDaten(ResourceStrings.LookupString(173425), True, False)
            Dim sGruppe As String

            '001)Getting entries sorted.
            For Each rw As DataRow In dbte.Tabelle.Rows
                If Not FolderNames.Contains(rw(ResourceStrings.LookupString(40357)).ToString) Then
                    ' An empty group text makes sGruppe(0) throw, and three characters that are
                    ' not a number make CInt throw; both end in the handler with the last key
                    ' logged.
                    sGruppe = rw(ResourceStrings.LookupString(174649)).ToString
                    ' Sort key is (character code of the first letter minus 64) times 1000, so
                    ' groups starting with A get 1000 and B gets 2000. When the second character
                    ' matches the resource string, the next three characters are added. For
                    ' example, B followed by that character and 012 gives 2012. Group texts shorter
                    ' than 5 characters keep the base key.
                    lGruppe = (Asc(sGruppe(0)) - 64) * 1000
                    If sGruppe.Length >= 5 AndAlso sGruppe.Substring(1, 1) = ResourceStrings.LookupString(29325) Then lGruppe += CInt(sGruppe.Substring(2, 3))
                    If lGruppe = 1001 Then lGruppe = 1001
                    ' A key that is already taken is moved up to the next free one, because
                    ' SortedList.Add throws on a duplicate key.
                    While sorted.ContainsKey(lGruppe)
                        lGruppe += 1
                    End While
                    ' Each item keeps the row id as its value and the group text for display.
                    sorted.Add(lGruppe, New AppGlobals.ComboItem(rw(ResourceStrings.LookupString(40357)), sGruppe))
                End If
            Next
            '002) do sort and add to combo box
            For Each Value As KeyValuePair(Of Integer, AppGlobals.ComboItem) In sorted
                ' Items are added only after all rows are read, so an exception while reading
                ' leaves the combo empty, because it was already cleared.
                CategoryComboBox.Items.Add(Value.Value)
            Next
        Catch ex As Exception
            ' lGruppe is passed to the error log and shows the last key that was computed.
            clsJvErr.jvErr(ex, True, CStr(lGruppe), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub OnComboDropDown(sender As Object, e As EventArgs) Handles CategoryComboBox.SelectionChangeCommitted
        ' SelectionChangeCommitted also fires for keyboard choices, but only a choice made in the
        ' open list closes it and calls InsertSortedEntry.
        If CategoryComboBox.DroppedDown = True Then
            CategoryComboBox.DroppedDown = False
            InsertSortedEntry()
        End If
    End Sub
#End Region

#Region "komboAMassnahme"

    Private Sub LoadSecondComboItems(sender As Object, e As EventArgs) Handles TypeComboBox.Enter
        Try
            Dim sTitel As String = ""
            Dim sText As String = ""
            ' GetSelectedNodeNumber returning 0 means there is no usable node; the list is closed
            ' and focus goes back to the tree.
            Dim lModulid As Integer = GetSelectedNodeNumber()
            If lModulid = 0 Then
                TypeComboBox.DroppedDown = False
                ModuleTree.Focus()
                Exit Sub
            Else
                TypeComboBox.Items.Clear()
            End If

            HasChanges = True
            Dim dbte As New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbadrg As New DBDaten(AppGlobals.FDB)
            ' Rows found on FDB for the module id choose the query. With none, a fixed fallback
            ' query is used; otherwise their ids are joined into one list.
            dbadrg.HoleDaten(ResourceStrings.LookupString(439623) & lModulid, True, False)
            If dbadrg.AnzahlZeilen = 0 Then
                dbte.HoleDaten(ResourceStrings.LookupString(174719), True, False)
            Else
                Dim sSqlVerteiler As String = ""
                Dim lVerteilerA As Integer = dbadrg.AnzahlZeilen
                sSqlVerteiler = ResourceStrings.LookupString(175074)
                ' The loop stops one row early so the last id gets the closing string instead of a
                ' separator; ids 3, 7 and 9 give the prefix, "3", separator, "7", separator, "9",
                ' closing string, suffix.
                For lVerteilerI As Integer = 0 To lVerteilerA - 2
                    sSqlVerteiler = sSqlVerteiler & dbadrg.Tabelle.Rows(lVerteilerI)(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(19217)
                Next
                sSqlVerteiler = sSqlVerteiler & dbadrg.Tabelle.Rows(lVerteilerA - 1)(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(54824)
                sSqlVerteiler = sSqlVerteiler + ResourceStrings.LookupString(174890)
                dbte.HoleDaten(sSqlVerteiler, True, False)
            End If

            For Each rw As DataRow In dbte.Tabelle.Rows
                ' Items from the first query come first, each labelled with two columns joined by
                ' a fixed string, with the row id as value.
                TypeComboBox.Items.Add(New AppGlobals.ComboItem(rw(ResourceStrings.LookupString(40357)), rw(ResourceStrings.LookupString(174271)).ToString & ResourceStrings.LookupString(29325) & rw(ResourceStrings.LookupString(174247)).ToString))
            Next
            Dim dbvcg As New DBDaten(AppGlobals.SecondaryConnection)
            ' A second query with the same id list, but a different prefix and suffix, adds more
            ' items after the first set.
            If dbadrg.AnzahlZeilen = 0 Then
                dbvcg.HoleDaten(ResourceStrings.LookupString(174255), True, False)
            Else
                Dim sSqlVerteiler As String = ""
                Dim lVerteilerA As Integer = dbadrg.AnzahlZeilen
                sSqlVerteiler = ResourceStrings.LookupString(174121)
                For lVerteilerI As Integer = 0 To lVerteilerA - 2
                    sSqlVerteiler = sSqlVerteiler & dbadrg.Tabelle.Rows(lVerteilerI)(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(19217)
                Next
                sSqlVerteiler = sSqlVerteiler & dbadrg.Tabelle.Rows(lVerteilerA - 1)(ResourceStrings.LookupString(95280)).ToString & ResourceStrings.LookupString(54824)
                sSqlVerteiler = sSqlVerteiler + ResourceStrings.LookupString(174151)
                dbvcg.HoleDaten(sSqlVerteiler, True, False)
            End If

            For Each rw As DataRow In dbvcg.Tabelle.Rows
                TypeComboBox.Items.Add(New AppGlobals.ComboItem(rw(ResourceStrings.LookupString(40357)), rw(ResourceStrings.LookupString(174584)).ToString & ResourceStrings.LookupString(29325) & rw(ResourceStrings.LookupString(174649)).ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnSecondComboDropDown(sender As Object, e As EventArgs) Handles TypeComboBox.SelectionChangeCommitted
        If TypeComboBox.DroppedDown = True Then
            TypeComboBox.DroppedDown = False
            ' Same rule as CategoryComboBox: only a choice made in the open list calls
            ' MoveToAssigned.
            MoveToAssigned()
        End If

    End Sub

#End Region

#Region "komboAGrund"

    Private Sub OnListLoadingDone(sender As Object, e As EventArgs) Handles ItemComboBox.Click
        ' A click clears HasChanges, while focusing SourceComboBox or the other combo boxes sets
        ' it.
        HasChanges = False
    End Sub

    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles ItemComboBox.SelectedIndexChanged
        ' Every change of SelectedIndex runs SaveEntryValues, including the -1 set by the Delete
        ' key here and by the tree key handlers.
        SaveEntryValues()
    End Sub

    Private Sub OnComboKeyDown(sender As Object, e As KeyEventArgs) Handles ItemComboBox.KeyDown

        If e.KeyCode = Keys.Delete Then ItemComboBox.SelectedIndex = -1

    End Sub

    Private Sub RefreshListBoxItems(sender As Object, e As EventArgs) Handles SourceComboBox.Enter
        Try
            ' With no checked node ids, focus moves to the form and SourceComboBox keeps its old
            ' items.
            Dim x As List(Of Integer) = GetCheckedNodeIds()
            If x.Count = 0 Then
                Me.Focus()
                Exit Sub
            End If

            SourceComboBox.Items.Clear()

            Dim dbte As New DBDaten(AppGlobals.SecondaryConnection)
            Dim zahl As New DBDaten(AppGlobals.FDB)
            Dim bFallbackGeladen As Boolean = False
            ' Results are appended once per checked node with no de-duplication, so rows shared by
            ' several nodes appear several times. The fallback list is added only once.
            For Each rw As Integer In x
                ' One query per checked node id; rows found there decide whether the fallback
                ' query or a joined id list fills dbte.
                zahl.HoleDaten(ResourceStrings.LookupString(441001) & rw.ToString, True, False)

                If zahl.AnzahlZeilen = 0 Then
                    If bFallbackGeladen Then Continue For
                    bFallbackGeladen = True
                    dbte.HoleDaten(ResourceStrings.LookupString(174373), True, False)
                Else
                    Dim abfrageWissenVer As String = ""
                    Dim abfrageWissenAnz As Integer = zahl.AnzahlZeilen
                    abfrageWissenVer = ResourceStrings.LookupString(441059)
                    For abfrageWissenInd As Integer = 0 To abfrageWissenAnz - 2
                        abfrageWissenVer = abfrageWissenVer & zahl.Tabelle.Rows(abfrageWissenInd)(ResourceStrings.LookupString(95727)).ToString & ResourceStrings.LookupString(19217)
                    Next
                    abfrageWissenVer = abfrageWissenVer & zahl.Tabelle.Rows(abfrageWissenAnz - 1)(ResourceStrings.LookupString(95727)).ToString & ResourceStrings.LookupString(54824)
                    abfrageWissenVer = abfrageWissenVer + ResourceStrings.LookupString(175795)
                    dbte.HoleDaten(abfrageWissenVer, True, False)

                End If

                For Each rwn As DataRow In dbte.Tabelle.Rows
                    ' Entries are plain strings made of two columns and fixed text, so no row id
                    ' is kept. Two checked nodes with two rows each give four entries.
                    SourceComboBox.Items.Add(ResourceStrings.LookupString(172702) & rwn(ResourceStrings.LookupString(440865)).ToString & ResourceStrings.LookupString(172697) & rwn(ResourceStrings.LookupString(440872)).ToString)
                Next

            Next
            HasChanges = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnQClick(sender As Object, e As EventArgs) Handles SourceComboBox.SelectedIndexChanged
        ' Choosing an entry calls MoveEntryToList; a click on the combo clears HasChanges.
        MoveEntryToList()
    End Sub

    Private Sub OnListBoxEnter(sender As Object, e As EventArgs) Handles SourceComboBox.Click
        HasChanges = False
    End Sub

#End Region

#Region "Kommentare"

    Private Sub OnSClick(sender As Object, e As EventArgs) Handles SourceListBox.DoubleClick

        ' Double-click and Enter both call ApplySelectedRule.
        ApplySelectedRule()

    End Sub

    Private Sub OnListKeyUp(sender As Object, e As KeyEventArgs) Handles SourceListBox.KeyDown

        ' Runs on KeyDown: Delete removes the selected entry and Enter applies the rule.
        If e.KeyCode = Keys.Delete Then
            DeleteSelectedFromList()
        End If

        If e.KeyCode = Keys.Enter Then

            ApplySelectedRule()

        End If

    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs) Handles SourceListBox.Leave

    End Sub

    Private Sub OnPlaceholderLoad(sender As Object, e As EventArgs) Handles SourceListBox.Enter

    End Sub
#End Region


#Region "Change"
    Private Sub OpenRulebook()
        ' The selected item must be a ComboItem, or CType throws an InvalidCastException; with
        ' nothing selected the method returns.
        Dim item As AppGlobals.ComboItem = CType(ItemListBox.SelectedItem, AppGlobals.ComboItem)
        If item Is Nothing Then Exit Sub
        ' The item's value is turned into an Integer through its string form and passed with
        ' SecondaryConnection to clsIpv.RegelwerkAufruf.
        clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(item.Value.ToString))
    End Sub

    Private Sub OnRulebookClick(sender As Object, e As EventArgs) Handles ItemListBox.DoubleClick
        OpenRulebook()
    End Sub

    Private Sub OnAbilityListKeyDown(sender As Object, e As KeyEventArgs) Handles ItemListBox.KeyDown
DEletea:
        ' Delete removes the selected item, Enter opens the rulebook as a double-click does, and
        ' other keys are ignored.
        Select Case e.KeyCode

            Case Keys.Delete
                DeleteSelectedItem()
            Case Keys.Enter
                OpenRulebook()
            Case Else

        End Select
    End Sub

#End Region


End Class
