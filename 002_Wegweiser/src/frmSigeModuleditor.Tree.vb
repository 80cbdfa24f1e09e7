' Shows a three-level tree of chapters, sections and modules, loads it on demand from the
' database, and edits, renames and deletes its entries. LoadTreeData queries the children of one
' parent, and AddTreeNode turns each row into a node whose Name is the type code followed by the
' numeric key. Chapter and section nodes get a placeholder child, which OnNodeExpanding swaps for
' the real children the first time the node is opened. ShowNodeDetails sets the editing controls
' for the selected node's type and _editMode. DeleteSelectedNode and EditSelectedModule change
' database rows and the tree together, then refresh the display.
Option Strict Off
Option Explicit On

Partial Public Class frmSigeModuleditor
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Hands painting to the shared routine with this form, the paint arguments, MaxEntries and a
    ''' third of the form width. CShort rounds that third to the nearest whole number, so a width of
    ''' 1000 gives 333.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        lorreVel.modShared.sbBckCol(Me, e, Me.MaxEntries, CShort(Me.Width / 3), 0, 0)
	End Sub
	
	''' <summary>
	''' Each of the three radio buttons passes its own fixed index to RunModuleDialog: 0 here, 1 for
	''' rbtnEdit and 2 for rbtnAdmin.
	''' </summary>
	Private Sub OnFirstViewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnSicht.Click
        Call Me.RunModuleDialog(0)
	End Sub
	
	Private Sub OnSecondViewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnEdit.Click
        Call Me.RunModuleDialog(1)
	End Sub
	
	Private Sub OnThirdViewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnAdmin.Click
        Call Me.RunModuleDialog(2)
	End Sub

    Private Sub OnReloadDatabaseClick(sender As Object, e As EventArgs) Handles AddButton.Click
        ' Handles AddButton.Click. It asks AddTreeEntry for a new entry under the type code that
        ' LoadTreeData uses for sections, with user number 0.
        Dim stRelationNr As String = ResourceStrings.LookupString(7962)
        Dim lgUserNr As Integer = 0
        Dim frmformFileSigePlanbaumTemp As lorreVel.DatenbankVerbindung = AppGlobals.FDB

        ' The global connection is copied into a local, passed to AddTreeEntry and written back
        ' afterwards. If AddTreeEntry takes it by reference and replaces it, the replacement
        ' becomes AppGlobals.FDB.
        Me.AddTreeEntry(stRelationNr, lgUserNr, frmformFileSigePlanbaumTemp)
        AppGlobals.FDB = frmformFileSigePlanbaumTemp
    End Sub

    ''' <summary>
    ''' Loads the children of one tree level and adds them through AddTreeNode. stRelationNr is the
    ''' parent's type code ("" for the top level), and lgRelationNr is the parent's numeric key.
    ''' </summary>
    Private Sub LoadTreeData(ByVal stRelationNr As String, ByVal lgRelationNr As Long, Optional ByVal bMassnahmen As Boolean = False)
        Dim stSuchcode As String = ""
        Dim stQuerycode As String = ""

        Try
            Dim stSigePlanRelationNr As String = ""
            Dim bDatenbankverbindungTemp As New lorreVel.DBDaten(AppGlobals.FDB)

            ' The parent's type code selects the child type, the query and the two columns to
            ' read: no parent loads chapters, a chapter loads sections, and a section loads
            ' modules.
            Select Case stRelationNr
                Case ""
                    ' Kapitel
                    stSigePlanRelationNr = ResourceStrings.LookupString(7966)
                    ' Only the top level has two query variants, and bMassnahmen picks between
                    ' them. The deeper levels ignore the flag.
                    If bMassnahmen Then
                        bDatenbankverbindungTemp.HoleDaten(ResourceStrings.LookupString(444041), True, False)
                    Else
                        bDatenbankverbindungTemp.HoleDaten(ResourceStrings.LookupString(444126), True, False)
                    End If

                    stSuchcode = ResourceStrings.LookupString(47103)
                    stQuerycode = ResourceStrings.LookupString(58310)
                Case ResourceStrings.LookupString(7966)
                    ' Abschnitte
                    stSigePlanRelationNr = ResourceStrings.LookupString(7962)
                    ' The parent key is placed between a query prefix and suffix, so a chapter
                    ' with key 15 loads its sections with prefix, then 15, then suffix.
                    bDatenbankverbindungTemp.HoleDaten(ResourceStrings.LookupString(87657) & lgRelationNr & ResourceStrings.LookupString(182567), True, False)
                    stSuchcode = ResourceStrings.LookupString(95363)
                    stQuerycode = ResourceStrings.LookupString(58316)
                Case ResourceStrings.LookupString(7962)
                    ' Module
                    stSigePlanRelationNr = ResourceStrings.LookupString(7964)
                    bDatenbankverbindungTemp.HoleDaten(ResourceStrings.LookupString(87200) & lgRelationNr & ResourceStrings.LookupString(182630), True, False)
                    stSuchcode = ResourceStrings.LookupString(59192)
                    stQuerycode = ResourceStrings.LookupString(58912)
            End Select

            Dim rowTemp As DataRow
            For Each rowTemp In bDatenbankverbindungTemp.Tabelle.Rows
                ' Chapter rows become top-level nodes. A row whose key column does not parse as an
                ' integer is skipped rather than failing the load. The node text is the name
                ' column, the separator and the second column, which is the layout GetChapterTail
                ' later splits.
                If stSigePlanRelationNr = ResourceStrings.LookupString(7966) Then
                    Dim sbhKeyZahl As Integer
                    Dim bTryParse As Boolean = Integer.TryParse(rowTemp(stSuchcode).ToString, sbhKeyZahl)
                    If bTryParse = True Then
                        Call Me.AddTreeNode("", 0, stSigePlanRelationNr, sbhKeyZahl,
                                            rowTemp(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(46737) & rowTemp(stQuerycode).ToString, False)
                    End If
                Else
                    ' For child rows, the parent key is rebuilt as type code plus number, so it
                    ' matches the Name that AddTreeNode gave the parent. CLng throws on a
                    ' non-numeric key, which ends the loop in the Catch; nodes already added stay
                    ' in the tree.
                    Call Me.AddTreeNode(stRelationNr & lgRelationNr, 4, stSigePlanRelationNr,
                                        CLng(rowTemp(stSuchcode).ToString), rowTemp(stQuerycode).ToString, False)
                End If
            Next
        Catch ex As Exception
            ' Errors are reported through jvErr and not rethrown, so callers such as
            ' OnNodeExpanding carry on with whatever nodes were added.
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(182612), "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Creates one tree node and returns it, or returns Nothing on failure. Level 4 means "place
    ''' under the node keyed stNodeParentID". Any other level with a non-empty parent ID places the
    ''' new node directly after that node, as its sibling. An empty parent ID appends the node at
    ''' the top of the tree.
    ''' </summary>
    Private Function AddTreeNode(ByVal stNodeParentID As String, ByVal lgNodeSigePlanModuleNr As Long, ByVal stNodeTyp As String, ByVal lgNodeID As Long, ByVal stSigePlanNodeBez As String, ByVal boolSortier As Boolean) As TreeNode
        Dim nodeTemp As TreeNode = Nothing
        Try
            Dim pnodeTemp As TreeNode = Nothing
            Dim sbhImageThisIndex, sbhImageInactiveIndex As Integer
            sbhImageThisIndex = 0
            sbhImageInactiveIndex = 0

            ' Parent bestimmen.
            Dim arrnodeTemp() As TreeNode
            Dim nodeNeu As TreeNode

            ' Aktion nur für untere Ebenen.
            If lgNodeSigePlanModuleNr = 4 Then
                ' Find searches the whole tree, and the first match is taken. If no node has that
                ' key, indexing the empty array throws, and the Catch returns Nothing.
                arrnodeTemp = ModuleTree.Nodes.Find(stNodeParentID, True)
                pnodeTemp = arrnodeTemp(0)
            Else
                pnodeTemp = Nothing
            End If

            ' Fehlerhalte Fälle abfangen
            If lgNodeSigePlanModuleNr = 4 Then
                If pnodeTemp.IsExpanded = False Then
                    ' Wenn noch nicht expandiert, hol es nach.
                    If pnodeTemp.Nodes.Count > 0 Then
                        nodeNeu = pnodeTemp.Nodes(stNodeParentID)
                        If nodeNeu IsNot Nothing Then
                            If String.Equals(nodeNeu.Name, ResourceStrings.LookupString(132117)) Then
                                Return Nothing ' Beende, wenn Abzweig noch nicht da.
                            End If
                        End If
                    End If
                End If
            End If

            ' The image pair depends on the node type: chapters use 2/0, sections 11/9 and modules
            ' 8/13, for normal and selected state. An unknown type keeps 0/0.
            Select Case stNodeTyp
                Case ResourceStrings.LookupString(7966)
                    sbhImageThisIndex = 2
                    sbhImageInactiveIndex = 0
                Case ResourceStrings.LookupString(7962)
                    sbhImageThisIndex = 11
                    sbhImageInactiveIndex = 9
                Case ResourceStrings.LookupString(7964)
                    sbhImageThisIndex = 8
                    sbhImageInactiveIndex = 13
            End Select

            ' Knoten erzeugen
            nodeTemp = New TreeNode
            nodeTemp.Text = stSigePlanNodeBez

            ' Bekomme die Nodenr mit Typ und Key als eindeutigem String
            nodeTemp.Name = stNodeTyp & lgNodeID
            nodeTemp.ImageIndex = sbhImageThisIndex
            nodeTemp.SelectedImageIndex = sbhImageInactiveIndex

            ' Knoten einfügen
            If stNodeParentID = "" Then
                ' A top-level node is appended at the end. Reading back the last node returns the
                ' same node object.
                ModuleTree.Nodes.Add(nodeTemp)
                nodeTemp = ModuleTree.Nodes(ModuleTree.Nodes.Count - 1)
            Else
                ' Halte den Parent
                pnodeTemp = Me.FindNodeByKey(stNodeParentID)

                If lgNodeSigePlanModuleNr = 4 Then
                    If pnodeTemp Is Nothing Then
                        ' If the parent key cannot be resolved here, the node falls back to the
                        ' top level rather than being dropped.
                        ModuleTree.Nodes.Add(nodeTemp)
                    Else
                        pnodeTemp.Nodes.Add(nodeTemp)
                    End If
                Else
                    ' Sibling insertion: the node keyed stNodeParentID is located within its own
                    ' parent's collection, or among the top-level nodes, and the new node goes at
                    ' the next index. A key node at index 2 puts the new node at index 3. A key
                    ' that FindNodeByKey cannot resolve throws here and yields Nothing.
                    Dim nodeTempKind As TreeNode = pnodeTemp
                    pnodeTemp = pnodeTemp.Parent
                    Dim lgIndex As Integer
                    If pnodeTemp Is Nothing Then
                        lgIndex = ModuleTree.Nodes.IndexOf(nodeTempKind)
                        ModuleTree.Nodes.Insert(lgIndex + 1, nodeTemp)
                    Else
                        lgIndex = pnodeTemp.Nodes.IndexOf(nodeTempKind)
                        pnodeTemp.Nodes.Insert(lgIndex + 1, nodeTemp)
                    End If
                End If
            End If

            ' Platzhalter einfügen, damit der Knoten aufgeklappt werden kann
            If stNodeTyp <> ResourceStrings.LookupString(7964) Then
                ' Chapters and sections get one placeholder child, so the TreeView shows an expand
                ' button before any children are loaded. Modules are leaves and get none.
                ' OnNodeExpanding recognises the placeholder by this same Name.
                Dim nodeAbzweig As New TreeNode
                nodeAbzweig.Text = ResourceStrings.LookupString(132117)
                nodeAbzweig.Name = ResourceStrings.LookupString(132117)
                nodeTemp.Nodes.Add(nodeAbzweig)
            End If

            Return nodeTemp
        Catch ex As Exception
            ' The error is reported and the function falls through to return Nothing, so callers
            ' must accept a missing node.
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(182606), "", False, ResourceStrings.LookupString(29313))
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Runs before a node opens. It decodes the node's Name into type code and key, and loads the
    ''' children only if the first child is still the placeholder.
    ''' </summary>
    Private Sub OnNodeExpanding(sender As Object, e As TreeViewCancelEventArgs) Handles ModuleTree.BeforeExpand
        ' Platzhalter-Node entfernen und die Unterelemente nachladen.
        Dim stNeueNodeType As String = ""

        Try
            Dim nodeTemp As TreeNode
            Dim stNodeName As String

            ' Testen, ob eine Blattnode da ist. Wenn ja,
            ' lösche die Blattknode.
            nodeTemp = e.Node
            stNodeName = nodeTemp.Name
            ' The type is the first character and the key is the rest, so "C42" gives type "C" and
            ' key 42. This split works only because type codes are one character long.
            Dim stNeueNodeTyp As String = Mid(stNodeName, 1, 1)
            Dim stNeueNodeID As Integer
            Dim blTryParse As Boolean = Integer.TryParse(Mid(stNodeName, 2), stNeueNodeID)
            ' A non-numeric remainder turns into key -1, which is then passed to LoadTreeData's
            ' query.
            If blTryParse = False Then
                stNeueNodeID = -1
            End If

            ' Satz herausholen
            Dim nodeTempTest As TreeNode
            ' Only the first child is checked. After the first expansion it is a real node, so
            ' later expansions exit here and nothing is loaded twice.
            nodeTempTest = nodeTemp.Nodes(0)
            Dim stNodeNameTest As String
            stNodeNameTest = nodeTempTest.Name

            ' Wenn Element vorhanden, wird Blattknoten entfernt.
            If String.Equals(stNodeNameTest, ResourceStrings.LookupString(132117)) Then
                ' The placeholder is removed before loading. If LoadTreeData fails, the node is
                ' left with neither children nor placeholder and is not reloaded on the next
                ' expand.
                nodeTemp.Nodes(0).Remove()
            Else
                Exit Sub
            End If

            ' Alles Weitere abrufen
            Call Me.LoadTreeData(stNeueNodeTyp, stNeueNodeID, False)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the detail controls for the given node according to its type and _editMode. Buttons
    ''' are enabled only when _editMode is 2. The module branch also loads measure values and fills
    ''' the reference lists. At the end the menu texts are copied from the button texts.
    ''' </summary>
    Private Sub ShowNodeDetails(ByRef trnSelectedNode_Temp As TreeNode)
        Dim blEVOErgebnisTemp As Boolean
        Dim stNodeTyp As String
        Dim lgKeyZahl As Integer

        Try
            ' Whether a node is selected is read from ModuleTree.SelectedNode, but the type and
            ' text come from the parameter. Callers pass the selected node so the two agree.
            If ModuleTree.SelectedNode IsNot Nothing Then
                ' Knoten hat also wieder wen geklickt.
                ' Aktiviere die Verweise.
                If _editMode = 2 Then
                    NameTextBox.Enabled = True
                    RefreshButton.Enabled = True
                    DeleteButton.Enabled = True
                End If

                ' Halte den Node Type
                stNodeTyp = Mid(trnSelectedNode_Temp.Name, 1, 1)
                Select Case stNodeTyp
                    Case ResourceStrings.LookupString(7966)
                        ' Kapitel
                        ItemListBox.Items.Clear()
                        DescriptionLabel.BackColor = Color.Yellow
                        VersionLabel.BackColor = Color.Transparent
                        StatusLabel.BackColor = Color.Transparent

                        ' Wenn Admin
                        If _editMode = 2 Then
                            RemoveButton.Enabled = False
                            AddButton.Enabled = True
                            ' For chapters, renaming stays enabled only while the remembered
                            ' _selectedNodeKey starts with the chapter or section code. It is
                            ' disabled when nothing is remembered or the remembered entry is a
                            ' module.
                            Select Case Mid(_selectedNodeKey, 1, 1)
                                Case ResourceStrings.LookupString(7966), ResourceStrings.LookupString(7962)
                                    RenameButton.Enabled = True
                                Case Else
                                    RenameButton.Enabled = False
                            End Select
                        End If

                        ' Textboxen initialisieren
                        DeleteButton.Text = ResourceStrings.LookupString(443942)
                        RefreshButton.Text = ResourceStrings.LookupString(443926)

                        ' Only the text after the name plus separator built in LoadTreeData is
                        ' shown. EditSelectedModule keeps that same tail when it renames.
                        NameTextBox.Text = GetChapterTail(trnSelectedNode_Temp.Text)

                        BrowseButton.Visible = True
                        ' Stelle den Rahmen für Kapitel ein.
                        Call Me.SetEditingEnabled(False)
                        Call Me.SetEditorEnabled(False)

                        SettingsGroup.Enabled = False
                        FilterGroup.Enabled = False

                    Case ResourceStrings.LookupString(7962)
                        DescriptionLabel.BackColor = Color.Transparent
                        VersionLabel.BackColor = Color.Yellow
                        StatusLabel.BackColor = Color.Transparent

                        If _editMode = 2 Then
                            RemoveButton.Enabled = True
                            AddButton.Enabled = True
                            ' For sections and modules, renaming depends only on whether any key
                            ' is remembered.
                            If _selectedNodeKey <> "" Then
                                RenameButton.Enabled = True
                            Else
                                RenameButton.Enabled = False
                            End If
                        End If

                        DeleteButton.Text = ResourceStrings.LookupString(443910)
                        RefreshButton.Text = ResourceStrings.LookupString(444016)

                        NameTextBox.Text = trnSelectedNode_Temp.Text

                        BrowseButton.Visible = False
                        Call Me.SetEditingEnabled(True)
                        Call Me.SetEditorEnabled(False)

                        ItemListBox.Items.Clear()
                        TypeComboBox.Items.Clear()

                        ' An unparsable key becomes -1 before it is handed to FillModuleList, so
                        ' the list is requested with -1.
                        Dim blTryParse As Boolean = Integer.TryParse(Mid(trnSelectedNode_Temp.Name, 2), lgKeyZahl)
                        If blTryParse = False Then
                            lgKeyZahl = -1
                        End If
                        Call Me.FillModuleList(lgKeyZahl)

                        SettingsGroup.Enabled = True
                        FilterGroup.Enabled = False

                    Case ResourceStrings.LookupString(7964)
                        DescriptionLabel.BackColor = Color.Transparent
                        VersionLabel.BackColor = Color.Transparent
                        StatusLabel.BackColor = Color.Yellow

                        ' Verweis-Buttons sperren
                        If _editMode = 2 Then
                            AddButton.Enabled = False
                            RemoveButton.Enabled = True
                            If _selectedNodeKey <> "" Then
                                RenameButton.Enabled = True
                            Else
                                RenameButton.Enabled = False
                            End If
                        End If

                        ' The whole module setup below is skipped while IsInitialized is True. In
                        ' that state only the label colours and, in edit mode 2, the buttons
                        ' change.
                        If IsInitialized = False Then
                            DeleteButton.Text = ResourceStrings.LookupString(444010)
                            RefreshButton.Text = ResourceStrings.LookupString(443974)

                            NameTextBox.Text = trnSelectedNode_Temp.Text

                            BrowseButton.Visible = False
                            IsFiltered = True
                            FilterGroup.Enabled = True

                            Call Me.LoadMeasureValues()
                            Call Me.RemoveUnlinkedRows()

                            Dim bDatenbankverbindung_Temp As New lorreVel.DBDaten(AppGlobals.FDB)
                            If _selectedNodes.Count > 0 Then
                                ' The IDs of all _selectedNodes go into one query between a prefix
                                ' and suffix, separated by a fixed text. Nodes with IDs 4, 7 and 9
                                ' give prefix, 4, separator, 7, separator, 9, suffix. A Name whose
                                ' remainder is not an integer makes Integer.Parse throw into the
                                ' Catch.
                                Dim stClause As String = ResourceStrings.LookupString(444338)
                                stClause = stClause & Integer.Parse(Mid(_selectedNodes(0).Name, 2)).ToString
                                For i As Integer = 1 To _selectedNodes.Count - 1
                                    stClause = stClause & ResourceStrings.LookupString(19217) & Integer.Parse(Mid(_selectedNodes(i).Name, 2)).ToString
                                Next
                                stClause = stClause & ResourceStrings.LookupString(54824)
                                bDatenbankverbindung_Temp.HoleDaten(stClause, True, False)
                            End If

                            If _measureValues.Count > 0 Then
                                ' Only the first measure value drives the combo box. A HinweisNr
                                ' of -1 or less clears the selection. A HinweisNr that matches no
                                ' item's Value leaves the previous selection untouched.
                                If _measureValues.ElementAt(0).Value.HinweisNr > -1 Then
                                    ItemComboBox.Enabled = True

                                    For i As Integer = 0 To ItemComboBox.Items.Count - 1
                                        Dim cvTemp As AppGlobals.ComboItem = ItemComboBox.Items(i)
                                        Dim stTemp As String = cvTemp.DisplayText
                                        If CInt(cvTemp.Value) = _measureValues.ElementAt(0).Value.HinweisNr Then
                                            ItemComboBox.SelectedIndex = i
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ItemComboBox.SelectedIndex = -1
                                End If
                                IsFiltered = False
                                IsReadOnly = True
                                Call Me.SetEditingEnabled(False)

                                ' The module list is filled with the parent section's key, not the
                                ' module's own key. That matches what the section branch passes
                                ' for the same section.
                                Dim blTryParse As Boolean = Integer.TryParse(Mid(trnSelectedNode_Temp.Parent.Name, 2), lgKeyZahl)
                                If blTryParse = False Then
                                    lgKeyZahl = -1
                                End If
                                ItemListBox.Items.Clear()

                                Call Me.FillModuleList(lgKeyZahl)

                                Call Me.SetEditingEnabled(False)
                                Call Me.SetEditorEnabled(True)

                                SourceListBox.Items.Clear()
                                CategoryComboBox.Items.Clear()

                                SourceListBox.Enabled = True
                                Dim cvsrtListeTemp As AppGlobals.ComboItem
                                Dim stCodeTextTemp As String = ""
                                Dim blEVOCheckTemp As Boolean
                                Dim lgKeyZahlTemp As Integer
                                Dim srtlistGMtemp As SortedDictionary(Of Integer, AppGlobals.ComboItem)
                                srtlistGMtemp = New SortedDictionary(Of Integer, AppGlobals.ComboItem)

                                ' For each folder number, the text and status flag are read after
                                ' the call from the variables passed in. A set flag prefixes the
                                ' display text.
                                For Each sintGet As Integer In FolderNames
                                    blEVOCheckTemp = True
                                    Call lorreVel.clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, sintGet, stCodeTextTemp, blEVOCheckTemp, blEVOErgebnisTemp, False, False)

                                    cvsrtListeTemp = New AppGlobals.ComboItem(sintGet, stCodeTextTemp)
                                    lgKeyZahlTemp = clsSigePlanTools.GmKeyzahlErmitteln(stCodeTextTemp)

                                    If blEVOErgebnisTemp Then
                                        cvsrtListeTemp = New AppGlobals.ComboItem(sintGet, ResourceStrings.LookupString(40056) & stCodeTextTemp)
                                    End If
                                    ' Entries are keyed by the number GmKeyzahlErmitteln derives
                                    ' from the text, so texts giving 30, 10 and 20 are listed as
                                    ' 10, 20, 30. Two texts with the same number make Add throw,
                                    ' and then the list box stays empty because it is filled only
                                    ' after this loop.
                                    srtlistGMtemp.Add(lgKeyZahlTemp, cvsrtListeTemp)
                                Next

                                For Each kvpListeTemp As KeyValuePair(Of Integer, AppGlobals.ComboItem) In srtlistGMtemp
                                    SourceListBox.Items.Add(kvpListeTemp.Value)
                                Next
                                ItemListBox2.Items.Clear()
                                SourceComboBox.Items.Clear()
                                ' The extra entry in ItemListBox2 appears only when the first
                                ' measure value is marked as a reference.
                                If _measureValues.ElementAt(0).Value.Verweis Then
                                    ItemListBox2.Items.Add(ResourceStrings.LookupString(172715))
                                End If
                            End If
                            SettingsGroup.Enabled = False
                            FilterGroup.Enabled = True

                        End If
                End Select
            Else
                ' Kein Knoten gewählt: Eingaben sperren
                NameTextBox.Text = ""
                NameTextBox.Enabled = False
                DescriptionLabel.BackColor = Color.Transparent
                VersionLabel.BackColor = Color.Transparent
                StatusLabel.BackColor = Color.Transparent
                AddButton.Enabled = False
                RemoveButton.Enabled = False
                BrowseButton.Visible = False
                If _editMode = 2 Then
                    DeleteButton.Enabled = False
                    RefreshButton.Enabled = False
                    ' With no node selected, renaming stays possible in edit mode 2 only if the
                    ' remembered key belongs to a chapter.
                    If Mid(_selectedNodeKey, 1, 1) = ResourceStrings.LookupString(7966) Then
                        RenameButton.Enabled = True
                    Else
                        RenameButton.Enabled = False
                    End If
                End If
                DeleteButton.Text = ResourceStrings.LookupString(444291)
                RefreshButton.Text = ResourceStrings.LookupString(444401)
                ItemComboBox.SelectedIndex = -1
                ItemComboBox.Enabled = False
                Call Me.SetEditingEnabled(False)
                Call Me.SetEditorEnabled(False)
            End If

            Call Me.UpdateMenuState()
            ' The menu items take their text from the buttons just configured. The export item
            ' mirrors RefreshButton, and the refresh item mirrors DeleteButton.
            ExportMenuItem.Text = RefreshButton.Text
            RefreshMenuItem.Text = DeleteButton.Text
            ' This runs after every branch, so below edit mode 2 the combo box ends up disabled
            ' even where a branch enabled it.
            If _editMode < 2 Then
                ItemComboBox.Enabled = False
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected chapter, section or module. It refuses when a dependent record blocks
    ''' the deletion, asks for confirmation when that is enabled, then removes the tree node, the
    ''' record and its attachments. Finally it clears _selectedNodeKey if that entry is gone, and
    ''' refreshes the details.
    ''' </summary>
    Private Sub DeleteSelectedNode()
        Dim stSigePlanID_Temp As String
        Dim stNeueNodeType As String
        Dim lgSigePlanModuleID_Temp As Integer
        Dim bSigePlan_Temp As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim bSigePlan_Bearb_Temp As New lorreVel.DBDaten(AppGlobals.FDB)
        ' Zum Löschen des Anhangs
        Dim bSigePlan_Anhang_Alle_Temp As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim bSigePlan_Anhang_Temp As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim fdeCurFieldName_Temp As String = ""
        Dim fdeDisplayName_Temp As String = ""
        Dim fdeCurFieldNameUcase_Temp As String = ""
        Dim fdeLabel_Temp As String = ""

        Try
            If ModuleTree.SelectedNode Is Nothing Then
                ' Tipp ggf., dass kein SiGe-Plan ausgewählt worden ist
                MsgBox(ResourceStrings.LookupString(183940), MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            stSigePlanID_Temp = ModuleTree.SelectedNode.Name
            stNeueNodeType = Mid(stSigePlanID_Temp, 1, 1)

            ' A non-numeric key becomes -1. That key then matches no record, and the method
            ' returns at the row-count check.
            Dim blTryParse As Boolean = Integer.TryParse(Mid(stSigePlanID_Temp, 2), lgSigePlanModuleID_Temp)
            If blTryParse = False Then
                lgSigePlanModuleID_Temp = -1
            End If
            Select Case stNeueNodeType
                Case ResourceStrings.LookupString(7966)
                    bSigePlan_Temp.HoleDaten(ResourceStrings.LookupString(95948) & lgSigePlanModuleID_Temp.ToString, True, False)
                    ' SortierfeldID, -name
                    fdeCurFieldName_Temp = ResourceStrings.LookupString(9759)
                    fdeDisplayName_Temp = ResourceStrings.LookupString(184009)
                    fdeLabel_Temp = ResourceStrings.LookupString(183861)
                ' Abschnitte
                Case ResourceStrings.LookupString(7962)
                    bSigePlan_Temp.HoleDaten(ResourceStrings.LookupString(444399) & lgSigePlanModuleID_Temp.ToString, True, False)
                    ' SortierfeldID, -name
                    fdeCurFieldName_Temp = ResourceStrings.LookupString(9679)
                    fdeDisplayName_Temp = ResourceStrings.LookupString(183808)
                    fdeLabel_Temp = ResourceStrings.LookupString(183820)
                ' Handlungsbereiche
                Case ResourceStrings.LookupString(7964)
                    bSigePlan_Temp.HoleDaten(ResourceStrings.LookupString(444208) & lgSigePlanModuleID_Temp.ToString, True, False)
                    ' SortierfeldID, -name
                    fdeCurFieldName_Temp = ResourceStrings.LookupString(9488)
                    fdeDisplayName_Temp = ResourceStrings.LookupString(183808)
                    fdeLabel_Temp = ResourceStrings.LookupString(183820)
                Case Else
                    bSigePlan_Temp = Nothing
            End Select

            ' Only the first letter of the display name is upper-cased, so "abc" becomes "Abc".
            ' This form starts the long confirmation text.
            fdeCurFieldNameUcase_Temp = UCase(Mid(fdeDisplayName_Temp, 1, 1)) & Mid(fdeDisplayName_Temp, 2)

            ' No matching record ends the method silently, with neither message nor tree change.
            If bSigePlan_Temp.AnzahlZeilen = 0 Then
                Exit Sub
            End If

            ' Maßnahmen, BT-Maßnahmen, Fotos
            If Not String.Equals(stNeueNodeType, ResourceStrings.LookupString(7966)) Then
                Select Case stNeueNodeType
                    Case ResourceStrings.LookupString(7962)
                        ' Sections and modules look up a dependent record using a key column from
                        ' the record just loaded. Chapters skip this check.
                        bSigePlan_Bearb_Temp.HoleDaten(ResourceStrings.LookupString(444163) & bSigePlan_Temp.Tabelle.Rows(0)(ResourceStrings.LookupString(47103)).ToString, True, False)
                    ' Bearb bei Abschnitte
                    Case ResourceStrings.LookupString(7964)
                        bSigePlan_Bearb_Temp.HoleDaten(ResourceStrings.LookupString(444243) & bSigePlan_Temp.Tabelle.Rows(0)(ResourceStrings.LookupString(95363)).ToString, True, False)
                End Select
            End If

            If bSigePlan_Bearb_Temp IsNot Nothing Then
                ' Exactly one dependent row blocks deletion with a message. With zero rows the
                ' deletion goes ahead.
                If bSigePlan_Bearb_Temp.AnzahlZeilen = 1 Then
                    MsgBox(ResourceStrings.LookupString(184213) & fdeDisplayName_Temp & ResourceStrings.LookupString(184203) & fdeCurFieldName_Temp & ResourceStrings.LookupString(184302), MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
            End If

            ' Schluck alle Anhänge weg, die dazugehören
            Select Case stNeueNodeType
                ' SiGe-Plan-Kapitel - Abschnitte
                Case ResourceStrings.LookupString(7966)
                    ' The attachment rows loaded here are deleted together with the record, and
                    ' their count decides which confirmation text is shown.
                    bSigePlan_Anhang_Alle_Temp.HoleDaten(ResourceStrings.LookupString(183435) & lgSigePlanModuleID_Temp.ToString, True, False)
                ' Abschnitt - Handlungsbereich
                Case ResourceStrings.LookupString(7962)
                    bSigePlan_Anhang_Alle_Temp.HoleDaten(ResourceStrings.LookupString(183510) & lgSigePlanModuleID_Temp.ToString, True, False)
                Case ResourceStrings.LookupString(7964)
                    bSigePlan_Anhang_Alle_Temp.HoleDaten(ResourceStrings.LookupString(183344) & lgSigePlanModuleID_Temp.ToString, True, False)

            End Select

            ' Bestätigungs-Dialog formen
            Dim blAntwort As Boolean = False
            Dim dlg As frmSigeEdiLoeFrage
            ' Confirmation is asked only when IsRefreshEnabled is set. Otherwise the deletion
            ' proceeds as if Yes had been chosen.
            If AppGlobals.TableNames.IsRefreshEnabled = True Then
                dlg = New frmSigeEdiLoeFrage
                If bSigePlan_Anhang_Alle_Temp.AnzahlZeilen > 0 Then
                    dlg.lblFrageLoeschenEigenHinweisLang.Text = fdeCurFieldNameUcase_Temp & ResourceStrings.LookupString(183303) & fdeCurFieldName_Temp & ResourceStrings.LookupString(443576) & fdeDisplayName_Temp & ResourceStrings.LookupString(29325) & fdeCurFieldName_Temp & ResourceStrings.LookupString(183701) & fdeLabel_Temp & ResourceStrings.LookupString(183695) & fdeDisplayName_Temp & ResourceStrings.LookupString(183650) & fdeCurFieldName_Temp & ResourceStrings.LookupString(183635)
                Else
                    dlg.lblFrageLoeschenEigenHinweisLang.Text = ResourceStrings.LookupString(443603) & fdeDisplayName_Temp & ResourceStrings.LookupString(183650) & fdeCurFieldName_Temp & ResourceStrings.LookupString(183635)
                    ' The short text needs less room, so the label is shrunk to 25 pixels, and the
                    ' explanation, both buttons and the dialog itself move up by 50 pixels.
                    dlg.lblFrageLoeschenEigenHinweisLang.Height = 25
                    dlg.lblBedUnterweis.Top = dlg.lblBedUnterweis.Top - 50
                    dlg.YesButton.Top = dlg.YesButton.Top - 50
                    dlg.NoButton.Top = dlg.NoButton.Top - 50
                    dlg.Height = dlg.Height - 50
                End If
                dlg.Text = fdeCurFieldName_Temp & ResourceStrings.LookupString(176804)
                If dlg.ShowDialog = Windows.Forms.DialogResult.Yes Then
                    blAntwort = True
                Else
                    blAntwort = False
                End If
                dlg.Dispose()
            Else
                blAntwort = True
            End If
            If blAntwort = True Then
                ' Entferne den Knoten von TreeView
                Dim trnParentNode_temp As TreeNode
                ' The node is removed from its parent's collection, or from the top level when it
                ' has no parent, before the database rows are deleted.
                trnParentNode_temp = FindNodeByKey(stSigePlanID_Temp).Parent

                ' Falls es der ROOT war, entferne ihn aus dem TreeView
                If trnParentNode_temp Is Nothing Then
                    ModuleTree.Nodes.Remove(ModuleTree.SelectedNode)
                Else
                    ' Entferne ihn aus den Childnodes des Parents
                    trnParentNode_temp.Nodes.Remove(ModuleTree.SelectedNode)
                End If

                ' Datenbankeintrag raus
                ' a) Raus aus Datenbank
                If bSigePlan_Temp IsNot Nothing Then
                    ' SiGe-Plan aus Datenbank rausschmeissen
                    bSigePlan_Temp.Tabelle.Rows(0).Delete()

                    ' The single loaded row is marked deleted and then written back through
                    ' Speichern.
                    bSigePlan_Temp.Speichern("", Nothing)
                End If

                ' b) Auch Anhang aus Datenbank
                Dim lgAnhangCount As Integer
                ' Attachment rows are deleted from the last index down to 0, so positions not yet
                ' visited keep their index even if a deleted row leaves the collection.
                For lgAnhangCount = bSigePlan_Anhang_Alle_Temp.AnzahlZeilen - 1 To 0 Step -1
                    bSigePlan_Anhang_Alle_Temp.Tabelle.Rows(lgAnhangCount).Delete()
                Next
                bSigePlan_Anhang_Alle_Temp.Speichern("", Nothing)

                ' Prüfen, ob der gemerkte Eintrag noch vorhanden ist
                If _selectedNodeKey <> "" Then
                    Dim stType_Temp As String = Mid(_selectedNodeKey, 1, 1)
                    ' ID
                    Select Case stType_Temp
                        Case ResourceStrings.LookupString(7966)
                            bSigePlan_Anhang_Temp.HoleDaten(ResourceStrings.LookupString(95948) & Mid(_selectedNodeKey, 2), True, False)
                        Case ResourceStrings.LookupString(7962)
                            bSigePlan_Anhang_Temp.HoleDaten(ResourceStrings.LookupString(444399) & Mid(_selectedNodeKey, 2), True, False)
                        Case ResourceStrings.LookupString(7964)
                            bSigePlan_Anhang_Temp.HoleDaten(ResourceStrings.LookupString(443592) & Mid(_selectedNodeKey, 2), True, False)
                    End Select
                    ' Wenn Eintrag nicht mehr vorhanden, Merker zurücksetzen
                    If bSigePlan_Anhang_Temp.AnzahlZeilen = 0 Then
                        _selectedNodeKey = ""
                    End If
                End If


                ' Auswahl neu anzeigen
                Call ShowNodeDetails(ModuleTree.SelectedNode)
                ' After the details are redrawn for whatever node is now selected, an empty tree
                ' disables EditButton and ExitMenuItem.
                If ModuleTree.Nodes.Count = 0 Then
                    EditButton.Enabled = False
                    ExitMenuItem.Enabled = False
                End If

            End If  ' Blantwort = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected chapter through an input dialog and writes the new name to the database
    ''' and the node text. It then shows a one-time hint if the chapter has attachments.
    ''' </summary>
    Private Sub EditSelectedModule()
        Try
            ' Kapitel
            Dim trSelectedNodeTemp As TreeNode = ModuleTree.SelectedNode
            If trSelectedNodeTemp Is Nothing Then
                MsgBox(ResourceStrings.LookupString(176890), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            ' Only chapter nodes can be renamed here. Any other selection returns without a
            ' message.
            If Not String.Equals(Mid(trSelectedNodeTemp.Name, 1, 1), ResourceStrings.LookupString(7966)) Then
                Exit Sub
            End If

            Dim lgRelationNr As Integer
            ' The parse result is not checked, so a non-numeric key leaves lgRelationNr at 0.
            Dim blTryParse As Boolean = Integer.TryParse(Mid(trSelectedNodeTemp.Name, 2), lgRelationNr)

            Dim dlgKapitelWahl As frmSigeModulEin
            dlgKapitelWahl = New frmSigeModulEin
            dlgKapitelWahl.Text = ResourceStrings.LookupString(176858)
            dlgKapitelWahl.TitleLabel.Text = ResourceStrings.LookupString(176858)
            dlgKapitelWahl.FreeModule1Label.Text = ResourceStrings.LookupString(443419)

            ' The entered name is read back from AppGlobals.ProductName after the dialog closes,
            ' and an empty value cancels the rename.
            dlgKapitelWahl.ShowDialog()
            dlgKapitelWahl.Dispose()

            ' Abbruch, wenn kein Text eingegeben wurde
            If AppGlobals.ProductName = "" Then
                Exit Sub
            Else
                Dim bdabwork As New lorreVel.DBDaten(AppGlobals.FDB)
                bdabwork.HoleDaten(ResourceStrings.LookupString(95948) & lgRelationNr.ToString, True, False)
                ' Rows(0) throws if the chapter record no longer exists, and the Catch then
                ' reports the error without touching the node.
                bdabwork.Tabelle.Rows(0)(ResourceStrings.LookupString(57376)) = AppGlobals.ProductName
                bdabwork.Speichern("", Nothing)
                ' The rename rebuilds the text in the same name-plus-separator layout as
                ' LoadTreeData and keeps everything after the old name and separator.
                trSelectedNodeTemp.Text = AppGlobals.ProductName & ResourceStrings.LookupString(46737) & GetChapterTail(trSelectedNodeTemp.Text)
            End If

            ' Hinweis, wenn Anhänge vorhanden
            Dim bSigePlanModuleTemp As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The hint appears once per chapter. CurrentKey remembers the last chapter it was
            ' shown for, so repeated renames of the same chapter stay quiet until another chapter
            ' is renamed.
            bSigePlanModuleTemp.HoleDaten(ResourceStrings.LookupString(183435) & lgRelationNr.ToString, True, False)
            If bSigePlanModuleTemp.AnzahlZeilen > 0 And String.Equals(CurrentKey, trSelectedNodeTemp.Name) = False Then
                CurrentKey = trSelectedNodeTemp.Name
                MsgBox(ResourceStrings.LookupString(443778), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the part of a chapter node's text after the name and separator that LoadTreeData put
    ''' there. ShowNodeDetails uses it for display, and EditSelectedModule uses it to rebuild the
    ''' text after a rename.
    ''' </summary>
    Private Function GetChapterTail(ByVal stNodeText As String) As String
        Dim stTrenner As String = ResourceStrings.LookupString(46737)
        ' An empty separator is treated as not found, because IndexOf of an empty string would
        ' always return 0.
        Dim lgPos As Integer = If(String.IsNullOrEmpty(stTrenner), -1, stNodeText.IndexOf(stTrenner))
        If lgPos < 0 Then
            ' Without a separator, the first 8 characters are dropped. Mid is 1-based and returns
            ' "" for texts shorter than 9 characters.
            Return Mid(stNodeText, 9)
        End If
        ' The split is at the first occurrence of the separator. With separator S, "AbcSxyz"
        ' yields "xyz", and a name that itself contains S would cut the tail short.
        Return stNodeText.Substring(lgPos + stTrenner.Length)
    End Function

    ''' <summary>
    ''' Opens the rule set for the entry selected in SourceListBox and does nothing when nothing is
    ''' selected.
    ''' </summary>
    Private Sub ApplySelectedRule()
        Dim fclAktiviert As Boolean = SourceListBox.SelectedItems.Count <> 0
        If fclAktiviert = True Then
            ' The Value is the folder number stored by ShowNodeDetails, parsed back to an integer.
            ' With several items selected, SelectedItem is the first one.
            Dim lgKeyZahl As Integer = Integer.Parse(CType(SourceListBox.SelectedItem, AppGlobals.ComboItem).Value.ToString)
            Call lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, lgKeyZahl)
        End If
    End Sub

End Class
