' Manages the module editor's three-level tree and the controls that depend on the selected node.
' LoadNodes queries the database for one level, and AddTreeNode builds nodes whose Name is the
' type key followed by the record id. OnNodeBeforeExpand loads a level only when its parent is
' first expanded, using a placeholder child as the marker. Selecting a node goes through
' UpdateSelection, which resets or enables controls and hands off to ShowModuleView,
' ShowDetailView or ShowGroupView by the first character of the node name; the last two fill lists
' through LoadSubItems. DeleteSelectedNode and EditSelectedModule change database rows and keep
' the tree captions, _selectedKey and _selectedNodes in step.
Imports lorreVel

Partial Public Class frmSigeCL2Moduleditor
    Inherits Form


    ''' <summary>
    ''' Loads one level of the tree below the node named nodeType &amp; parentId. An empty nodeType
    ''' loads the top level, where loadAll chooses between two queries; the 7966 type loads its 7962
    ''' children and the 7962 type loads its 7964 children. Nodes of type 7964 get no placeholder,
    ''' so expansion never brings them here.
    ''' </summary>
    Private Sub LoadNodes(ByVal nodeType As String, ByVal parentId As Long, Optional ByVal loadAll As Boolean = False)
        Dim data As DBDaten
        Dim parsed As Boolean
        Dim idValue As Integer
        Dim childType As String = ""
        Dim textColumn As String = ""
        Dim idColumn As String = ""

        Try
            data = New DBDaten(AppGlobals.FDB)

            ' childType is the type of the nodes being created, one level below nodeType; idColumn
            ' and textColumn name the result columns used for each node's id and caption.
            Select Case nodeType
                Case ""
                    childType = ResourceStrings.LookupString(7966)
                    If loadAll Then data.HoleDaten(ResourceStrings.LookupString(182708), True, False) Else data.HoleDaten(ResourceStrings.LookupString(182662), True, False)
                    idColumn = ResourceStrings.LookupString(47103)
                    textColumn = ResourceStrings.LookupString(58310)
                Case ResourceStrings.LookupString(7966)
                    childType = ResourceStrings.LookupString(7962)
                    ' The parent id is placed between two query fragments, so parentId 42 yields
                    ' fragment 182763, then "42", then fragment 182567.
                    data.HoleDaten(ResourceStrings.LookupString(182763) & parentId & ResourceStrings.LookupString(182567), True, False)
                    idColumn = ResourceStrings.LookupString(95363)
                    textColumn = ResourceStrings.LookupString(58316)
                Case ResourceStrings.LookupString(7962)
                    data.HoleDaten(ResourceStrings.LookupString(182549) & parentId & ResourceStrings.LookupString(182630), True, False)
                    childType = ResourceStrings.LookupString(7964)
                    idColumn = ResourceStrings.LookupString(59192)
                    idColumn = ResourceStrings.LookupString(59192)
                    textColumn = ResourceStrings.LookupString(58912)

            End Select
            For Each row As DataRow In data.Tabelle.Rows
                ' Top-level captions are column 57376, a separator and the text column; rows whose
                ' id does not parse as an Integer are skipped without notice.
                If childType = ResourceStrings.LookupString(7966) Then
                    parsed = Integer.TryParse(row.Item(idColumn).ToString, idValue)
                    If parsed Then AddTreeNode("", 0, childType, idValue, row.Item(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(46737) & row.Item(textColumn).ToString, False)
                Else
                    ' Child rows attach in mode 4 under the key nodeType & parentId, which is the
                    ' expanded node's Name. CLng raises on a non-numeric id, which ends the loop
                    ' at that row, and the handler below reports it.
                    AddTreeNode(nodeType & parentId, 4, childType, CLng(row.Item(idColumn).ToString), row.Item(textColumn).ToString, False)
                End If
            Next


        Catch ex As Exception
            ' Errors are reported through clsJvErr instead of propagating, so a failed load keeps
            ' the nodes added before the failure.
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(182612), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Creates a node named nodeType &amp; id and places it according to mode and parentKey. An
    ''' empty parentKey appends it at the root. Mode 4 adds it as a child of the node keyed
    ''' parentKey, or at the root when FindTreeNode gives Nothing. Any other mode inserts it as the
    ''' next sibling after the node keyed parentKey. Returns the new node, or Nothing when the guard
    ''' below stops it or an error is caught.
    ''' </summary>
    Private Function AddTreeNode(ByVal parentKey As String, ByVal mode As Long, ByVal nodeType As String, ByVal id As Long, ByVal text As String, ByVal expand As Boolean) As TreeNode
        Dim newNode As TreeNode = Nothing
        Dim placeholder As TreeNode
        Dim sibling As TreeNode
        Dim imageIndex As Integer = 0
        Dim selectedImageIndex As Integer = 0
        Dim parentNode As TreeNode
        Dim foundNodes As TreeNode()
        Dim childNode As TreeNode

        Try
            ' In mode 4 the parent must already exist: an empty Find result makes foundNodes(0)
            ' raise, the catch reports it and Nothing is returned.
            If mode = 4 Then
                foundNodes = ModuleTree.Nodes.Find(parentKey, True)
                parentNode = foundNodes(0)
            Else
                parentNode = Nothing
            End If
            If mode = 4 Then
                ' For a collapsed parent that has children, a child keyed parentKey whose name
                ' equals the placeholder name stops the add and returns Nothing.
                If parentNode.IsExpanded = False Then
                    If parentNode.Nodes.Count > 0 Then
                        childNode = parentNode.Nodes(parentKey)
                        If (childNode IsNot Nothing) Then
                            If String.Equals(childNode.Name, ResourceStrings.LookupString(132117)) Then
                                Return Nothing
                            End If
                        End If
                    End If
                End If
            End If
            ' Image and selected-image indexes differ by type; a type matching no case keeps index
            ' 0 for both.
            Select Case nodeType
                Case ResourceStrings.LookupString(7966)
                    imageIndex = 2
                    selectedImageIndex = 0
                Case ResourceStrings.LookupString(7962)
                    imageIndex = 11
                    selectedImageIndex = 9
                Case ResourceStrings.LookupString(7964)
                    imageIndex = 8
                    selectedImageIndex = 13
            End Select

            newNode = New TreeNode
            newNode.Text = text
            ' The name is the type key directly followed by the id, so id 17 gives the type key &
            ' "17". The rest of the form splits it back with Mid(name, 1, 1) and Mid(name, 2), so
            ' the type key is expected to be one character long.
            newNode.Name = nodeType & CStr(id)
            newNode.ImageIndex = imageIndex
            newNode.SelectedImageIndex = selectedImageIndex
            If parentKey = "" Then
                ModuleTree.Nodes.Add(newNode)
                ' Re-reads the node from the last position of the root collection, which is the
                ' node just added.
                newNode = ModuleTree.Nodes(ModuleTree.Nodes.Count - 1)
            Else
                ' parentNode is looked up again by key through FindTreeNode, replacing the Find
                ' result from above.
                parentNode = FindTreeNode(parentKey)
                If mode = 4 Then
                    If parentNode Is Nothing Then
                        ModuleTree.Nodes.Add(newNode)
                    Else
                        parentNode.Nodes.Add(newNode)
                    End If
                Else
                    ' For a sibling insert, the new node goes right after the node keyed parentKey
                    ' in that node's own collection. A sibling at index 2 puts it at index 3, and
                    ' the root collection is used when the sibling has no parent.
                    sibling = parentNode
                    parentNode = parentNode.Parent
                    If parentNode Is Nothing Then
                        Dim index As Integer = ModuleTree.Nodes.IndexOf(sibling)
                        ModuleTree.Nodes.Insert(index + 1, newNode)
                    Else
                        Dim index As Integer = parentNode.Nodes.IndexOf(sibling)
                        parentNode.Nodes.Insert(index + 1, newNode)
                    End If
                End If
            End If
            ' Every type except 7964 gets a placeholder child, so the tree shows an expand glyph.
            ' OnNodeBeforeExpand later swaps the placeholder for the real children, while 7964
            ' nodes stay leaves.
            If nodeType <> ResourceStrings.LookupString(7964) Then
                placeholder = New TreeNode
                placeholder.Text = ResourceStrings.LookupString(132117)
                placeholder.Name = ResourceStrings.LookupString(132117)
                newNode.Nodes.Add(placeholder)
            End If
            Return newNode

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(182606), "", False, ResourceStrings.LookupString(29313))
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' On the first expansion the placeholder is the first child, so it is removed and LoadNodes is
    ''' called with the node's type key and id. Later expansions find a real child first and return
    ''' without querying. A name whose tail is not numeric passes -1 as the id.
    ''' </summary>
    Private Sub OnNodeBeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles ModuleTree.BeforeExpand
        Dim node As TreeNode
        Dim firstChildName As String

        Try
            node = e.Node

            Dim nodeType As String = Mid(node.Name, 1, 1)
            Dim nodeId As Integer
            If Integer.TryParse(Mid(node.Name, 2), nodeId) = False Then
                nodeId = -1
            End If
            ' Nodes(0) raises if the node has no children; the handler reports it.
            Dim firstChild As TreeNode = node.Nodes(0)
            firstChildName = firstChild.Name
            If String.Equals(firstChildName, ResourceStrings.LookupString(132117)) Then
                node.Nodes(0).Remove()
            Else
                Return
            End If

            LoadNodes(nodeType, nodeId, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the controls after a selection change. hasSelection is taken from
    ''' ModuleTree.SelectedNode, while the view to show is chosen from the passed node's type key.
    ''' MenuItemFourth and MenuItemSixth get a type-specific prefix in front of the button captions.
    ''' The 182468 prefix stays when nothing is selected or the type matches no case.
    ''' </summary>
    Private Sub UpdateSelection(ByRef node As TreeNode)
        Dim nodeType As String
        Dim menuPrefix As String = ResourceStrings.LookupString(182468)
        Dim hasSelection As Boolean = ModuleTree.SelectedNode IsNot Nothing

        Try
            Select Case hasSelection

                Case True

                    ' Editing is only unlocked at access level 2; at other levels these controls
                    ' keep their current state.
                    If _accessLevel = 2 Then
                        InputTextBox.Enabled = True
                        EleventhButton.Enabled = True
                        NinthButton.Enabled = True
                    End If

                    nodeType = Mid(node.Name, 1, 1)
                    Select Case nodeType
                        Case ResourceStrings.LookupString(7966)
                            ShowModuleView(node)
                            menuPrefix = ResourceStrings.LookupString(183971)
                        Case ResourceStrings.LookupString(7962)
                            ShowDetailView(node)
                            menuPrefix = ResourceStrings.LookupString(183980)
                        Case ResourceStrings.LookupString(7964)
                            ShowGroupView(node)
                            menuPrefix = ResourceStrings.LookupString(183967)
                    End Select


                Case False


                    InputTextBox.Text = ""
                    InputTextBox.Enabled = False

                    SecondLabel.BackColor = Color.Transparent
                    FourthLabel.BackColor = Color.Transparent
                    SixthLabel.BackColor = Color.Transparent

                    FourthButton.Enabled = False
                    FifthButton.Enabled = False
                    TwelfthButton.Visible = False

                    ' With nothing selected, TenthButton stays usable only if the remembered
                    ' _selectedKey starts with the top-level 7966 type key.
                    If _accessLevel = 2 Then
                        NinthButton.Enabled = False
                        EleventhButton.Enabled = False
                        If Mid(_selectedKey, 1, 1) = ResourceStrings.LookupString(7966) Then
                            TenthButton.Enabled = True
                        Else
                            TenthButton.Enabled = False
                        End If
                    End If

                    SetControlsEnabled(False)
            End Select


            UpdateMenuState()
            MenuItemFourth.Text = menuPrefix & EleventhButton.Text
            MenuItemSixth.Text = menuPrefix & NinthButton.Text
            ' EighthButton and its menu entry need at least two root nodes; with one or zero they
            ' are disabled.
            If ModuleTree.Nodes.Count > 1 Then
                MenuItemEighth.Enabled = True
                EighthButton.Enabled = True
            Else
                MenuItemEighth.Enabled = False
                EighthButton.Enabled = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Shows a top-level record. FirstGroupBox is disabled, ModuleListBox is cleared and
    ''' SecondLabel is highlighted. The input box gets the node text without its first eight
    ''' characters, the same cut EditSelectedModule makes when it rewrites the caption.
    ''' </summary>
    Private Sub ShowModuleView(ByVal node As TreeNode)
        Dim groupEnabled As Boolean

        Try
            groupEnabled = FirstGroupBox.Enabled

            If groupEnabled Then
                FirstGroupBox.Enabled = False
            End If


            ModuleListBox.Items.Clear()
            SecondLabel.BackColor = Color.Yellow
            FourthLabel.BackColor = Color.Transparent
            SixthLabel.BackColor = Color.Transparent

            If _accessLevel = 2 Then
                FifthButton.Enabled = False
                FourthButton.Enabled = True

                ' TenthButton is enabled when _selectedKey starts with the 7966 or 7962 type key,
                ' and disabled for any other key, an empty one included.
                Select Case Mid(_selectedKey, 1, 1)
                    Case ResourceStrings.LookupString(7966), ResourceStrings.LookupString(7962)
                        TenthButton.Enabled = True
                    Case Else
                        TenthButton.Enabled = False
                End Select

            End If

            ThirdGroupBox.Text = ResourceStrings.LookupString(9759)
            InputTextBox.Text = Mid(node.Text, 9)
            If _accessLevel = 2 Then
                InputTextBox.Enabled = True
                TwelfthButton.Visible = True
                TwelfthButton.Enabled = True
            End If

            SetControlsEnabled(False)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Shows a third-level node. SixthLabel is highlighted, the lists are loaded from the parent
    ''' node and then locked, and the caption box is only updated while _ctrlHeld is False.
    ''' </summary>
    Private Sub ShowGroupView(ByVal node As TreeNode)
        Dim groupEnabled As Boolean

        Try
            SecondLabel.BackColor = Color.Transparent
            FourthLabel.BackColor = Color.Transparent
            SixthLabel.BackColor = Color.Yellow
            If _accessLevel = 2 Then
                FourthButton.Enabled = False
                FifthButton.Enabled = True
                If _selectedKey <> "" Then
                    TenthButton.Enabled = True
                Else
                    TenthButton.Enabled = False
                End If
            End If

            If _ctrlHeld = False Then
                ThirdGroupBox.Text = ResourceStrings.LookupString(9488)
                InputTextBox.Text = node.Text
                TwelfthButton.Visible = False
            End If

            ModuleComboBox.Items.Clear()
            SecondComboBox.Items.Clear()
            ' LoadSubItems runs while _selectedNodes holds only the parent. Afterwards the list
            ' holds the clicked node only if it was in the list before; the Clear drops any other
            ' selected nodes.
            Dim previousNode As TreeNode = Nothing
            If _selectedNodes.Contains(node) Then
                previousNode = node
                _selectedNodes.Remove(node)
            End If
            _selectedNodes.Clear()
            _selectedNodes.Add(node.Parent)
            LoadSubItems(node.Parent)
            _selectedNodes.Remove(node.Parent)
            If previousNode IsNot Nothing Then
                _selectedNodes.Add(previousNode)
            End If
            ModuleComboBox.Enabled = False
            SecondComboBox.Enabled = False
            FirstButton2.Enabled = False
            ThirteenthButton.Enabled = False
            SixthButton.Enabled = False
            FirstButton2.Enabled = False

            groupEnabled = FirstGroupBox.Enabled


            If groupEnabled Then

                FirstGroupBox.Enabled = False
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Shows a second-level node. FirstGroupBox and the edit controls are enabled and FourthLabel
    ''' is highlighted. LoadSubItems, PopulateSecondList and PopulateSystematicList refill the lists
    ''' for this node while the layout of ModuleListBox is suspended.
    ''' </summary>
    Private Sub ShowDetailView(ByVal node As TreeNode)
        Dim groupDisabled As Boolean

        Try
            With ModuleListBox
                .SuspendLayout()


                ' groupDisabled is True when the group box is currently disabled: the right-hand
                ' comparison is evaluated first and its result is assigned.
                groupDisabled = FirstGroupBox.Enabled = False
                If groupDisabled = True Then
                    FirstGroupBox.Enabled = True
                End If

                SecondLabel.BackColor = Color.Transparent
                FourthLabel.BackColor = Color.Yellow
                SixthLabel.BackColor = Color.Transparent
                If _accessLevel = 2 Then
                    FifthButton.Enabled = True
                    FourthButton.Enabled = True
                    If _selectedKey <> "" Then
                        TenthButton.Enabled = True
                    Else
                        TenthButton.Enabled = False
                    End If
                End If


                ThirdGroupBox.Text = ResourceStrings.LookupString(9679)
                InputTextBox.Text = node.Text
                TwelfthButton.Visible = False
                SetControlsEnabled(True)

                LoadSubItems(node)
                PopulateSecondList()
                PopulateSystematicList()
                ModuleListBox.ResumeLayout()
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Fills the lists for a node. The id from the node name, or -1 if it is not numeric, goes to
    ''' LoadListItems, and LoadAssignments runs next. PrimaryListBox is only rebuilt from
    ''' _keyHistory when _assignments is not empty.
    ''' </summary>
    Private Sub LoadSubItems(ByVal node As TreeNode)
        Dim statusText As String = ""
        Dim nodeId As Integer
        Dim parsed As Boolean
        Dim data As DBDaten
        Dim statusFlag As Boolean
        Dim isMarked As Boolean

        Try

            With ModuleComboBox.Items
                .Clear()
            End With

            parsed = Integer.TryParse(Mid(node.Name, 2), nodeId)
            If parsed = False Then
                nodeId = -1
            End If
            LoadListItems(nodeId)
            LoadAssignments()

            data = New DBDaten(AppGlobals.FDB)

            If _assignments.Count > 0 Then
                PrimaryListBox.Items.Clear()
                SecondComboBox.Items.Clear()
                PrimaryListBox.Enabled = True
                ' The SortedDictionary orders entries by the number
                ' clsSigePlanTools.GmKeyzahlErmitteln derives from each status text, so items
                ' appear in that order rather than in _keyHistory order. Two texts giving the same
                ' number make Add raise. The handler reports it, and PrimaryListBox stays empty
                ' because it is only filled after this loop.
                Dim sortedItems As New SortedDictionary(Of Integer, AppGlobals.ComboItem)

                For Each key As Integer In _keyHistory
                    ' statusFlag is reset to True before each lookup; statusText and isMarked come
                    ' back from HoleRgwTextStatusTyp for this key.
                    statusFlag = True
                    Call lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, key, statusText, statusFlag, isMarked, False, False)
                    Dim item = New AppGlobals.ComboItem(key, statusText)
                    Dim sortKey As Integer = clsSigePlanTools.GmKeyzahlErmitteln(statusText)
                    ' Marked entries get the 40056 prefix on their display text, but the sort key
                    ' is still computed from the text without the prefix.
                    If isMarked Then
                        item = New AppGlobals.ComboItem(key, ResourceStrings.LookupString(40056) & statusText)
                    End If
                    sortedItems.Add(sortKey, item)
                Next

                For Each entry As KeyValuePair(Of Integer, AppGlobals.ComboItem) In sortedItems
                    PrimaryListBox.Items.Add(entry.Value)
                Next

            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the selected node's record and its related rows after checks and an optional
    ''' confirmation, then removes the node from the tree. It clears _selectedKey if that record no
    ''' longer exists and refreshes the selection state.
    ''' </summary>
    Private Sub DeleteSelectedNode()
        Dim nodeName As String
        Dim nodeType As String
        Dim nodeId As Integer
        Dim typeTitle As String = ""
        Dim keyPrefix As String
        Dim typeName As String = ""
        Dim itemName As String = ""
        Dim relatedName As String = ""
        Dim record As DBDaten
        Dim check As DBDaten
        Dim related As DBDaten
        Dim selectedCheck As DBDaten
        Dim confirmed As Boolean
        Dim question As frmSigeEdiLoeFrage
        Dim parentNode As TreeNode
        Dim i As Integer

        record = New DBDaten(AppGlobals.FDB)
        check = New DBDaten(AppGlobals.FDB)
        related = New DBDaten(AppGlobals.FDB)
        selectedCheck = New DBDaten(AppGlobals.FDB)

        Try

            If ModuleTree.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(183940), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            nodeName = ModuleTree.SelectedNode.Name
            nodeType = Mid(nodeName, 1, 1)
            ' confirmed briefly holds the parse result here; it is reset to False before the
            ' confirmation step.
            confirmed = Integer.TryParse(Mid(nodeName, 2), nodeId)
            If confirmed = False Then
                nodeId = -1
            End If

            Select Case nodeType
                Case ResourceStrings.LookupString(7966)
                    record.HoleDaten(ResourceStrings.LookupString(132883) & nodeId.ToString, True, False)
                    typeName = ResourceStrings.LookupString(9759)
                    itemName = ResourceStrings.LookupString(184009)
                    relatedName = ResourceStrings.LookupString(183861)
                Case ResourceStrings.LookupString(7962)
                    record.HoleDaten(ResourceStrings.LookupString(183858) & nodeId.ToString, True, False)
                    typeName = ResourceStrings.LookupString(9679)
                    itemName = ResourceStrings.LookupString(183808)
                    relatedName = ResourceStrings.LookupString(183820)
                Case ResourceStrings.LookupString(7964)
                    record.HoleDaten(ResourceStrings.LookupString(183816) & nodeId.ToString, True, False)
                    typeName = ResourceStrings.LookupString(9488)
                    itemName = ResourceStrings.LookupString(183808)
                    relatedName = ResourceStrings.LookupString(183820)
                Case Else
                    record = Nothing
            End Select
            ' typeTitle is itemName with its first letter in upper case, so "abc" becomes "Abc".
            typeTitle = UCase(Mid(itemName, 1, 1)) & Mid(itemName, 2)
            ' Nothing is deleted when the record query returns no row.
            If record.AnzahlZeilen = 0 Then Exit Sub


            ' Second- and third-level nodes first look up a dependency keyed by the record's 47103
            ' or 95363 column. Exactly one matching row blocks the delete and shows a message
            ' instead.
            If Not String.Equals(nodeType, ResourceStrings.LookupString(7966)) Then

                Select Case nodeType
                    Case ResourceStrings.LookupString(7962)
                        check.HoleDaten(ResourceStrings.LookupString(183896) & record.Tabelle.Rows(0).Item(ResourceStrings.LookupString(47103)).ToString, True, False)
                    Case ResourceStrings.LookupString(7964)
                        check.HoleDaten(ResourceStrings.LookupString(134269) & record.Tabelle.Rows(0).Item(ResourceStrings.LookupString(95363)).ToString, True, False)
                End Select

            End If
            If check IsNot Nothing Then

                If check.AnzahlZeilen = 1 Then
                    MsgBox(ResourceStrings.LookupString(184213) & itemName & ResourceStrings.LookupString(184203) & typeName & ResourceStrings.LookupString(184302), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            End If


            Select Case nodeType
                Case ResourceStrings.LookupString(7966)
                    related.HoleDaten(ResourceStrings.LookupString(183435) & nodeId.ToString, True, False)
                Case ResourceStrings.LookupString(7962)
                    related.HoleDaten(ResourceStrings.LookupString(183510) & nodeId.ToString, True, False)
                Case ResourceStrings.LookupString(7964)
                    related.HoleDaten(ResourceStrings.LookupString(183344) & nodeId.ToString, True, False)
            End Select

            confirmed = False

            ' The confirmation dialog only appears when AppGlobals.TableNames.IsRefreshEnabled is
            ' True; otherwise the delete goes ahead without asking. The dialog text names the
            ' related rows only when some were found, and the dialog is 50 pixels shorter when
            ' none were.
            If AppGlobals.TableNames.IsRefreshEnabled Then

                question = New frmSigeEdiLoeFrage

                If related.AnzahlZeilen > 0 Then
                    question.lblFrageLoeschenEigenHinweisLang.Text = typeTitle & ResourceStrings.LookupString(183303) & typeName & ResourceStrings.LookupString(183422) & itemName & ResourceStrings.LookupString(29325) _
                             & typeName & ResourceStrings.LookupString(183701) & relatedName & ResourceStrings.LookupString(183695) & itemName & ResourceStrings.LookupString(183650) _
                             & typeName & ResourceStrings.LookupString(183635)
                Else
                    question.lblFrageLoeschenEigenHinweisLang.Text = ResourceStrings.LookupString(183631) & itemName & ResourceStrings.LookupString(183650) _
                             & typeName & ResourceStrings.LookupString(183635)
                    question.Height = question.Height - 50
                End If
                question.Text = typeName & ResourceStrings.LookupString(176804)
                If (question.ShowDialog = DialogResult.Yes) Then
                    confirmed = True
                Else
                    confirmed = False
                End If

            Else
                confirmed = True
            End If

            If Not confirmed Then
                Return
            End If
            ' The tree node is removed before the database rows. It is found by name to reach its
            ' parent collection, or the root collection when it has no parent.
            parentNode = FindTreeNode(nodeName).Parent
            If parentNode Is Nothing Then
                ModuleTree.Nodes.Remove(ModuleTree.SelectedNode)
            Else
                parentNode.Nodes.Remove(ModuleTree.SelectedNode)
            End If
            If record IsNot Nothing Then
                record.Tabelle.Rows(0).Delete()
                record.Speichern("", Nothing)
            End If


            ' Related rows are deleted from the last index down, so rows leaving the collection do
            ' not shift the indexes still to be visited. They are then saved in one Speichern
            ' call.
            For i = related.AnzahlZeilen - 1 To 0 Step -1
                related.Tabelle.Rows(i).Delete()
            Next


            related.Speichern("", Nothing)
            ' _selectedKey is checked against the database and cleared when its record is gone, so
            ' the buttons that depend on it are disabled. For a 7962 key the second query replaces
            ' the first, so only the second row count decides.
            If _selectedKey <> "" Then
                keyPrefix = Mid(_selectedKey, 1, 1)

                Select Case keyPrefix
                    Case ResourceStrings.LookupString(7966)
                        selectedCheck.HoleDaten(ResourceStrings.LookupString(132883) & Mid(_selectedKey, 2), True, False)
                    Case ResourceStrings.LookupString(7962)
                        selectedCheck.HoleDaten(ResourceStrings.LookupString(183858) & Mid(_selectedKey, 2), True, False)
                        selectedCheck.HoleDaten(ResourceStrings.LookupString(176810) & Mid(_selectedKey, 2), True, False)
                End Select

                If selectedCheck.AnzahlZeilen = 0 Then
                    _selectedKey = ""
                End If
            End If


            ' The selection state is rebuilt around whichever node the tree selects after the
            ' removal, and UpdateSelection resets the controls for it.
            _selectedNodes.Clear()
            _selectedNodes.Add(ModuleTree.SelectedNode)
            UpdateSelection(ModuleTree.SelectedNode)
            ModuleTree.Update()
            ModuleTree.Refresh()
            ' An empty tree also disables EighthButton and its menu entry here; UpdateSelection
            ' has already handled the one-node case.
            If ModuleTree.Nodes.Count = 0 Then
                EighthButton.Enabled = False
                MenuItemEighth.Enabled = False
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Renames a top-level record; nodes of other types are ignored. frmSigeModulEin is shown 50
    ''' pixels shorter with both buttons moved up by the same amount. The new name is read from
    ''' AppGlobals.ProductName, and an empty value ends the edit without writing anything.
    ''' </summary>
    Private Sub EditSelectedModule()

        Dim node As TreeNode

        Try
            node = ModuleTree.SelectedNode

            If node Is Nothing Then
                MsgBox(ResourceStrings.LookupString(176890), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If Not String.Equals(Mid(node.Name, 1, 1), ResourceStrings.LookupString(7966)) Then
                Exit Sub
            End If


            Dim nodeId As Integer
            Dim parsed As Boolean

            parsed = Integer.TryParse(Mid(node.Name, 2), nodeId)
            Dim moduleDialog As New frmSigeModulEin
            moduleDialog.Height = moduleDialog.Height - 50
            moduleDialog.OkButton.Location = New Point(moduleDialog.OkButton.Location.X,
                                             moduleDialog.OkButton.Location.Y - 50)
            moduleDialog.AbortButton.Location = New Point(moduleDialog.AbortButton.Location.X,
                                             moduleDialog.AbortButton.Location.Y - 50)
            moduleDialog.Text = ResourceStrings.LookupString(176858)
            moduleDialog.TitleLabel.Text = ResourceStrings.LookupString(176858)
            moduleDialog.FreeModule1Label.Text = ResourceStrings.LookupString(176689)

            moduleDialog.ShowDialog()

            If AppGlobals.ProductName = "" Then Exit Sub
            Dim data As New DBDaten(AppGlobals.FDB)
            ' The new name goes into the record's 57376 column, which is then saved. The caption
            ' is rebuilt from the name, the separator and the old text from its ninth character
            ' on, the same layout LoadNodes uses for top-level captions.
            data.HoleDaten(ResourceStrings.LookupString(132883) & nodeId.ToString, True, False)
            data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376)) = AppGlobals.ProductName
            data.Speichern("", Nothing)
            node.Text = AppGlobals.ProductName & ResourceStrings.LookupString(46737) & Mid(node.Text, 9)

            ' When related rows exist, an information message is shown, but not twice in a row for
            ' the same node, because _lastCheckedName remembers the last node warned about. Both
            ' conditions are always evaluated, since And does not short-circuit.
            Dim related As New DBDaten(AppGlobals.FDB)
            related.HoleDaten(ResourceStrings.LookupString(183435) & nodeId.ToString, True, False)

            If related.AnzahlZeilen > 0 And Not String.Equals(_lastCheckedName, node.Name) Then
                _lastCheckedName = node.Name

                MsgBox(ResourceStrings.LookupString(176734), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


End Class
