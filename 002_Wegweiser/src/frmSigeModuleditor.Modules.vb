' Maintains a three-level tree in ModuleTree and writes each added entry to a database table.
' Every node name is a one-character type prefix followed by a numeric record id. RunModuleDialog
' and ProcessSelection pass a source id and connection to AddTreeEntry. AddTreeEntry places the
' new node relative to the current selection, stores its row through InsertRecord, and then either
' creates default child rows or copies child data from the source. MoveNode and ApplyNodeText
' change existing nodes in place. Nearly every routine catches its own exceptions and passes them
' to clsJvErr.jvErr, so a failure partway through stops the routine without reaching its caller.
Imports lorreVel

Partial Public Class frmSigeModuleditor
    Inherits Form

#Region "Alle Module"
    ''' <summary>
    ''' Fills ItemListBox with one ComboItem per row returned for filterId. Each item's value is the
    ''' row's 95280 column, and its text comes from clsIpv.HoleRgwTextStatusTyp. Items are appended
    ''' without clearing the list first, so a caller that refills the list must clear it beforehand.
    ''' </summary>
    Private Sub FillModuleList(ByVal filterId As Integer)
        Try
            Dim mainData As New DBDaten(AppGlobals.FDB)
            Dim secondaryData As New DBDaten(AppGlobals.SecondaryConnection)
            Dim statusData As New DBDaten(AppGlobals.SecondaryConnection)
            Dim loaded As Boolean = mainData.HoleDaten(ResourceStrings.LookupString(445086) & filterId.ToString, True)
            Dim unusedText As String = ""
            For Each row As DataRow In mainData.Tabelle.Rows
                Dim statusText As String = ""
                Dim isId As Boolean = False
                Dim isSpecial As Boolean = False
                ' Integer.Parse throws on a non-numeric column value. The Catch below then ends
                ' the loop, and the items added so far stay in the list.
                clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, Integer.Parse(row(ResourceStrings.LookupString(95280)).ToString), statusText, isId, isSpecial)
                ' When the flag is set, the status text gets the 40056 prefix so that these
                ' entries stand apart in the list.
                If isSpecial = False Then
                    ItemListBox.Items.Add(New AppGlobals.ComboItem(row(ResourceStrings.LookupString(95280)).ToString, statusText))
                Else
                    ItemListBox.Items.Add(New AppGlobals.ComboItem(row(ResourceStrings.LookupString(95280)).ToString, ResourceStrings.LookupString(40056) & statusText))
                End If
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' ProcessSelection reads its key only from _selectedNodeKey, so the key is passed by swapping
    ''' the field for the call and restoring it afterwards. ProcessSelection catches its own errors,
    ''' so the restore normally runs.
    ''' </summary>
    Private Sub SelectNodeByKey(ByRef node As TreeNode, ByVal key As String)
        Try
            Dim previousKey As String = _selectedNodeKey
            ModuleTree.SelectedNode = node
            _selectedNodeKey = key
            ProcessSelection()
            _selectedNodeKey = previousKey
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Splits _selectedNodeKey into a prefix and an id. For example, a key P12 (where P is any
    ''' prefix) gives type P and id 12. The 7966 prefix opens the module dialog in mode 3, and every
    ''' other prefix adds an entry copied from record 12 in FDB.
    ''' </summary>
    Private Sub ProcessSelection()
        Try
            Dim nodeId As Integer
            ' An empty key or a key with a non-numeric tail fails TryParse, which leads to the
            ' information message and nothing else.
            Dim parsed As Boolean = Integer.TryParse(Mid(_selectedNodeKey, 2), nodeId)
            If parsed = True Then
                Dim nodeType As String = Mid(_selectedNodeKey, 1, 1)
                Select Case nodeType
                    Case ResourceStrings.LookupString(7966)
                        ' Mode 3 reads _selectedNodeKey itself, so nodeId is not passed along.
                        RunModuleDialog(3)
                    Case Else
                        AddTreeEntry(nodeType, nodeId, AppGlobals.FDB)
                End Select
            Else
                MsgBox(ResourceStrings.LookupString(177021), vbInformation, ResourceStrings.LookupString(15202))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' moveKind 0 places the moved node directly before targetNode as a sibling. moveKind 1 appends
    ''' it as the last child of targetNode. Any other value leaves canMove False and goes to the
    ''' refusal message. A node is rebuilt rather than moved, so only its name, text and images
    ''' survive.
    ''' </summary>
    Private Sub MoveNode(ByRef movedNode As TreeNode, ByRef targetNode As TreeNode, ByVal moveKind As Integer)
        Try
            Dim insertMode As Long
            Dim canMove As Boolean
            Dim nodeTypeText As String = ""
            ' These values are captured before removal because the node is replaced by a new
            ' TreeNode. Its child nodes are not carried over.
            Dim nodeType As String = Mid(movedNode.Name, 1, 1)
            Dim nodeId As Integer
            Dim parsed As Boolean = Integer.TryParse(Mid(movedNode.Name, 2), nodeId)
            If parsed = False Then nodeId = -1
            Dim nodeName As String = movedNode.Name
            Dim nodeText As String = If(movedNode.Text, "")
            Dim imageIndex As Integer = movedNode.ImageIndex
            Dim selectedImageIndex As Integer = movedNode.SelectedImageIndex
            Select Case moveKind
                Case 0
                    insertMode = 3
                    ' A 7966 node may only be placed before a top-level node. Any other node may
                    ' only be placed among the children of its current parent, so these moves only
                    ' reorder nodes.
                    If nodeType = ResourceStrings.LookupString(7966) Then
                        canMove = (targetNode.Parent Is Nothing)
                    ElseIf movedNode.Parent.Name = targetNode.Parent.Name Then
                        canMove = True
                    Else
                        canMove = False
                    End If
                Case 1
                    insertMode = 4
                    ' Appending is allowed only into the node's own parent, which moves it to the
                    ' end of its current sibling list.
                    If movedNode.Parent.Name = targetNode.Name Then
                        canMove = True
                    Else
                        canMove = False
                    End If
            End Select
            If canMove = True Then
                ' The parent used for removal is the one found by key, so node names must be
                ' unique in the tree.
                Dim parentNode As TreeNode = FindNodeByKey(movedNode.Name).Parent
                If parentNode Is Nothing Then
                    ModuleTree.Nodes.Remove(movedNode)
                Else
                    parentNode.Nodes.Remove(movedNode)
                End If
                Dim newNode As New TreeNode
                newNode.Name = nodeName
                newNode.Text = nodeText
                newNode.ImageIndex = imageIndex
                newNode.SelectedImageIndex = selectedImageIndex
                If insertMode = 3 Then
                    If targetNode.Parent Is Nothing Then
                        ' The index is read after removal, so a shift caused by the removal is
                        ' already included. For example, in siblings [a, b, c], moving a before c
                        ' removes a to leave [b, c]. IndexOf(c) is then 1, and inserting there
                        ' gives [b, a, c].
                        Dim insertIndex As Integer = ModuleTree.Nodes.IndexOf(targetNode)
                        ModuleTree.Nodes.Insert(insertIndex, newNode)
                    Else
                        Dim targetParent As TreeNode = targetNode.Parent
                        Dim insertIndex As Integer = targetParent.Nodes.IndexOf(targetNode)
                        targetParent.Nodes.Insert(insertIndex, newNode)
                    End If
                Else
                    targetNode.Nodes.Add(newNode)
                End If
                ' For types other than 7964, LoadTreeData is called with the parsed id, which is
                ' where any subtree of the rebuilt node has to come from. An unparsable name
                ' passes -1.
                If nodeType <> ResourceStrings.LookupString(7964) Then LoadTreeData(nodeType, nodeId, False)
                ModuleTree.SelectedNode = newNode
            Else
                ' Only 7962 and 7964 nodes get a type label in the message. A 7966 node leaves
                ' nodeTypeText empty.
                Select Case nodeType 'Level des verschobenen Knoten
                    Case ResourceStrings.LookupString(7962)
                        nodeTypeText = ResourceStrings.LookupString(176966)
                    Case ResourceStrings.LookupString(7964)
                        nodeTypeText = ResourceStrings.LookupString(176310)
                End Select
                ' On Yes, the target is selected and the moved node's key is processed. For a
                ' non-7966 node, this adds a new entry built from the moved node's record next to
                ' the target and leaves the original where it was.
                If MsgBox(ResourceStrings.LookupString(176312) & nodeTypeText & ResourceStrings.LookupString(176298) & nodeText & ResourceStrings.LookupString(176279), vbYesNo, ResourceStrings.LookupString(176267)) = vbYes Then SelectNodeByKey(targetNode, nodeName)
            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies NameTextBox into the selected node's text. The Do loop runs at most once and serves
    ''' only as a check that a node is selected. The length messages are warnings only, and the text
    ''' is applied untruncated.
    ''' </summary>
    Private Sub ApplyNodeText()
        Dim maxLength As Integer
        Try
            Do Until ModuleTree.SelectedNode Is Nothing
                Dim isModule As Boolean = String.Equals(Mid(ModuleTree.SelectedNode.Name, 1, 1), ResourceStrings.LookupString(7966))
                If isModule = True Then
                    ' A 7966 node keeps its first 8 characters as a prefix, so 246 input
                    ' characters plus 8 give the same 254-character total that other nodes use.
                    maxLength = 246
                    If NameTextBox.Text.Length > maxLength Then MsgBox(ResourceStrings.LookupString(176376) & maxLength & ResourceStrings.LookupString(176188), vbExclamation, ResourceStrings.LookupString(29299))
                    ' Mid returns whatever is available, so an existing text shorter than 8
                    ' characters is kept whole before the input.
                    ModuleTree.SelectedNode.Text = Mid(ModuleTree.SelectedNode.Text, 1, 8) & NameTextBox.Text
                Else
                    ' Other nodes take the input as their whole text, up to 254 characters.
                    maxLength = 254
                    If NameTextBox.Text.Length > maxLength Then MsgBox(ResourceStrings.LookupString(176376) & maxLength & ResourceStrings.LookupString(176188), vbExclamation, ResourceStrings.LookupString(29299))
                    ModuleTree.SelectedNode.Text = NameTextBox.Text
                End If
                Exit Do
            Loop
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows frmSigeModulEin in one of four modes. Mode 0 creates a blank entry, mode 1 picks from
    ''' the two local module lists, mode 2 picks from an external database, and mode 3 copies the
    ''' record of the selected node. After the dialog closes, an empty AppGlobals.ProductName ends
    ''' the method. Otherwise AppGlobals.ApplicationTitle is the name looked up to find the source
    ''' id for AddTreeEntry.
    ''' </summary>
    Private Sub RunModuleDialog(ByVal dialogMode As Integer)
        Dim sourceConnection As DatenbankVerbindung = Nothing
        Dim mode As Integer
        Dim moduleDialog As New frmSigeModulEin
        With moduleDialog
            .Sigeneu = False
            Try
                Dim Med_bez As String = ""
                mode = dialogMode
                Select Case mode
                    Case 0
                        .Text = ResourceStrings.LookupString(445158)
                    Case 1
                        Dim moduleData As New DBDaten(AppGlobals.SecondaryConnection)
                        ' Both lists go into the same combo box, each entry joined from two
                        ' columns with the 29325 separator. Secondary-connection rows come first,
                        ' followed by FDB rows.
                        moduleData.HoleDaten(ResourceStrings.LookupString(445139), True)
                        For Each moduleRow As DataRow In moduleData.Tabelle.Rows
                            .ExistingModuleComboBox.Items.Add(moduleRow(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(29325) & moduleRow(ResourceStrings.LookupString(57551)).ToString)
                        Next moduleRow
                        Dim localData As New DBDaten(AppGlobals.FDB)
                        localData.HoleDaten(ResourceStrings.LookupString(95682), True)
                        For Each localRow As DataRow In localData.Tabelle.Rows
                            .ExistingModuleComboBox.Items.Add(localRow(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(29325) & localRow(ResourceStrings.LookupString(58310)).ToString)
                        Next localRow
                        .Text = ResourceStrings.LookupString(176630)
                        .ExistingModuleComboBox.Visible = True
                        ' Preselecting the first item means the dialog opens with a choice already
                        ' made whenever any entries exist.
                        If .ExistingModuleComboBox.Items.Count > 0 Then .ExistingModuleComboBox.SelectedIndex = 0
                        .FreeModule2Label.Visible = True
                        .Selection1Label.Visible = True
                        .Selection2Label.Visible = True
                        .ExistingModuleComboBox.Width = 211
                    Case 2
                        Dim isFileDatabase As Boolean = True
                        Dim sourcePath As String = ""
                        ' When DatabaseUpdater.AlreadyResolved is False, a file is picked straight
                        ' away. Otherwise frmAuswahl lets the user choose between a file, a
                        ' database from the selector, or leaving (results 2 and 3).
                        If DatabaseUpdater.AlreadyResolved = False Then
                            isFileDatabase = True
                            sourcePath = DatabaseMaintenance.PickDatabaseFile(Nothing)
                        Else
                            Dim selection As New frmAuswahl
                            selection.lblAuswahl.Text = ResourceStrings.LookupString(176615)
                            selection.Text = ResourceStrings.LookupString(176498)
                            selection.btn1.Text = ResourceStrings.LookupString(176488)
                            selection.btn2.Text = ResourceStrings.LookupString(176476)
                            selection.btn1.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            selection.btn2.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            selection.btn3.Image = My.Resources.vtt.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            selection.ShowDialog()
                            Select Case selection.iAuswahl
                                Case 0
                                    isFileDatabase = True
                                    sourcePath = DatabaseMaintenance.PickDatabaseFile(Nothing)
                                Case 1
                                    isFileDatabase = False
                                    sourcePath = DatabaseMaintenance.ShowDatabaseSelector(ResourceStrings.LookupString(176449))
                                Case 2, 3
                                    Exit Sub
                            End Select
                        End If
                        ' An empty path means the picker was left without a choice, so nothing
                        ' else happens.
                        If sourcePath.Length = 0 Then Exit Sub
                        ' A file source connects with the 36317 type and 177854 as the second
                        ' argument. Any other source connects with the 33196 type and an empty
                        ' second argument.
                        If isFileDatabase = True Then
                            sourceConnection = New DatenbankVerbindung(ResourceStrings.LookupString(36317))
                            sourceConnection.Verbinden(sourcePath, ResourceStrings.LookupString(177854))
                        Else
                            sourceConnection = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
                            sourceConnection.Verbinden(sourcePath, "")
                        End If
                        If sourceConnection.IstVerbunden = False Then
                            MsgBox(ResourceStrings.LookupString(177828), vbExclamation, ResourceStrings.LookupString(177914))
                            Exit Sub
                        End If
                        Dim sourceModules As New DBDaten(sourceConnection)
                        sourceModules.HoleDaten(ResourceStrings.LookupString(95682), True)
                        ' An empty source is disconnected here, and for a 36317-type source its
                        ' path goes to clsVerschl.Verschluesseln. This exit skips the cleanup
                        ' after End With.
                        If sourceModules.AnzahlZeilen = 0 Then
                            MsgBox(ResourceStrings.LookupString(177902), vbExclamation, ResourceStrings.LookupString(29299))
                            If sourceConnection IsNot Nothing Then
                                sourceConnection.Trennen()
                                Application.DoEvents()
                                If String.Equals(sourceConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then clsVerschl.Verschluesseln(sourcePath, True)
                                Exit Sub
                            End If
                        End If
                        For Each sourceRow As DataRow In sourceModules.Tabelle.Rows
                            .ExistingModuleComboBox.Items.Add(sourceRow(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(29325) & sourceRow(ResourceStrings.LookupString(58310)).ToString)
                        Next sourceRow
                        .Text = ResourceStrings.LookupString(177687)
                        .ExistingModuleComboBox.Visible = True
                        If .ExistingModuleComboBox.Items.Count > 0 Then .ExistingModuleComboBox.SelectedIndex = 0
                        .Selection1Label.Visible = True
                        .Selection2Label.Visible = True
                        .Selection1Label.Text = ResourceStrings.LookupString(177666)
                        .ExistingModuleComboBox.Width = 211
                    Case 3
                        .Text = ResourceStrings.LookupString(178084)
                        Dim nodeData As New DBDaten(AppGlobals.FDB)
                        ' The id is the tail of _selectedNodeKey as set by SelectNodeByKey or
                        ' ProcessSelection. If no row matches, Med_bez stays empty and the label
                        ' shows no name.
                        nodeData.HoleDaten(ResourceStrings.LookupString(444974) & Mid(_selectedNodeKey, 2), True)
                        If nodeData.AnzahlZeilen > 0 Then Med_bez = nodeData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57376)).ToString
                        .FreeModule1Label.Text = ResourceStrings.LookupString(445044) & Med_bez & ResourceStrings.LookupString(445335)
                End Select
                .ShowDialog()
                If AppGlobals.ProductName = "" Then 'Abbruch?
                    ' This exit also skips the cleanup after End With, so the source is
                    ' disconnected here and a file-type source is re-encrypted.
                    If sourceConnection IsNot Nothing Then
                        Dim openSource As String = sourceConnection.Verbindung.DataSource
                        sourceConnection.Trennen()
                        If String.Equals(sourceConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then clsVerschl.Verschluesseln(openSource, True)
                    End If
                    Exit Sub
                End If
                ' The wait cursor is set only after the cancel check, so the early exits never
                ' leave it set. Cursor.Default below resets it after normal and caught-error
                ' paths.
                If dialogMode <> 0 Then Cursor = Cursors.WaitCursor
                Select Case dialogMode
                    Case 0
                        ' Source id 0 makes AddTreeEntry use the default text and create default
                        ' child rows.
                        AddTreeEntry(ResourceStrings.LookupString(7966), 0, AppGlobals.FDB)
                    Case 1, 3
                        If dialogMode = 3 Then AppGlobals.ApplicationTitle = Med_bez
                        ' The first character of the title decides where it is looked up. Without
                        ' the 177329 prefix, the lookup uses FDB and takes the id from column
                        ' 47103. With the prefix, it uses the secondary connection and column
                        ' 40747. Rows(0) throws when no row matches, and the Catch handles it.
                        If (Mid(AppGlobals.ApplicationTitle, 1, 1)) <> ResourceStrings.LookupString(177329) Then
                            Dim moduleLookup As New DBDaten(AppGlobals.FDB)
                            moduleLookup.HoleDaten(ResourceStrings.LookupString(445203) & EscapeSqlText(AppGlobals.ApplicationTitle) & ResourceStrings.LookupString(22239), True)
                            Call AddTreeEntry(ResourceStrings.LookupString(7966), CInt(moduleLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(47103))), AppGlobals.FDB)
                        Else
                            Dim dynamicLookup As New DBDaten(AppGlobals.SecondaryConnection)
                            dynamicLookup.HoleDaten(ResourceStrings.LookupString(445400) & EscapeSqlText(AppGlobals.ApplicationTitle) & ResourceStrings.LookupString(445217), True)
                            Call AddTreeEntry(ResourceStrings.LookupString(7966), CInt(dynamicLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40747))), AppGlobals.SecondaryConnection)
                        End If
                    Case 2
                        Dim sourceLookup As New DBDaten(sourceConnection)
                        sourceLookup.HoleDaten(ResourceStrings.LookupString(445203) & EscapeSqlText(AppGlobals.ApplicationTitle) & ResourceStrings.LookupString(22239), True)
                        ' A title not found in the source database adds nothing and shows no
                        ' message.
                        If sourceLookup.AnzahlZeilen > 0 Then Call AddTreeEntry(ResourceStrings.LookupString(7966), CInt(sourceLookup.Tabelle.Rows(0).Item(ResourceStrings.LookupString(47103))), sourceConnection)
                End Select
                ' In edit mode 2, EditButton and ExitMenuItem are switched on once the tree has at
                ' least one node.
                If EditButton.Enabled = False And _editMode = 2 Then
                    If ModuleTree.Nodes.Count > 0 Then EditButton.Enabled = True : ExitMenuItem.Enabled = True
                End If
            Catch ex As Exception
                clsJvErr.jvErr(ex, True)
            Finally
                ' Finally runs on every path, including each Exit Sub inside the Try, so the combo
                ' list is always emptied.
                .ExistingModuleComboBox.Items.Clear()
            End Try
        End With
        Cursor = Cursors.Default
        ' Cleanup for mode 2 after a normal finish or a caught error. The data source is read
        ' before Trennen is called, and Verschluesseln runs only when a path was captured and the
        ' source is of the 36317 type.
        If sourceConnection IsNot Nothing Then
            Dim dataSource As String = ""
            If sourceConnection.IstVerbunden Then dataSource = sourceConnection.Verbindung.DataSource : sourceConnection.Trennen()
            If dataSource.Length > 0 And String.Equals(sourceConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then clsVerschl.Verschluesseln(dataSource, True)
        End If
    End Sub

    ''' <summary>
    ''' Adds one entry of nodeType next to the selected node or beneath it. A sourceId of 0 creates
    ''' a blank entry with default children. A nonzero sourceId copies the text and the child data
    ''' of that record from connection. A selection is required for every type except 7966.
    ''' </summary>
    Private Sub AddTreeEntry(ByVal nodeType As String, ByVal sourceId As Integer, ByRef connection As DatenbankVerbindung)
        Try
            Dim insertMode As Integer
            Dim parentKey As String = ""
            Dim parentType As String = ""
            Dim anchorKey As String = ""
            Dim sameType, typeLabel, defaultText, parentLabel, nodeText As String
            sameType = "" : typeLabel = "" : defaultText = "" : parentLabel = "" : nodeText = ""
            If nodeType <> ResourceStrings.LookupString(7966) AndAlso ModuleTree.SelectedNode Is Nothing Then MsgBox(ResourceStrings.LookupString(177364), vbExclamation, ResourceStrings.LookupString(29299)) : Exit Sub
            Select Case nodeType
                Case ResourceStrings.LookupString(7966)
                    sameType = ResourceStrings.LookupString(7966)
                    defaultText = ResourceStrings.LookupString(177177)
                Case ResourceStrings.LookupString(7962)
                    sameType = ResourceStrings.LookupString(7962)
                    parentType = ResourceStrings.LookupString(7966)
                    defaultText = ResourceStrings.LookupString(177165)
                    typeLabel = ResourceStrings.LookupString(177276)
                    parentLabel = ResourceStrings.LookupString(177258)
                Case ResourceStrings.LookupString(7964)
                    sameType = ResourceStrings.LookupString(7964)
                    parentType = ResourceStrings.LookupString(7962)
                    defaultText = ResourceStrings.LookupString(60253)
                    typeLabel = ResourceStrings.LookupString(177592)
                    parentLabel = ResourceStrings.LookupString(177220)
            End Select
            ' A selection of the same type gives insert mode 3, with the selection as anchor and
            ' its parent as parent. A selection of the parent type gives mode 4, with the
            ' selection as both anchor and parent. A 7966 entry with no fitting selection, or with
            ' no selection at all, keeps mode 0 and an empty anchor.
            If ModuleTree.SelectedNode IsNot Nothing Then
                Dim selectedType As String = Mid(ModuleTree.SelectedNode.Name, 1, 1)
                Dim matches As Boolean = (selectedType = sameType)
                If matches = True Then
                    If nodeType <> ResourceStrings.LookupString(7966) Then
                        parentKey = ModuleTree.SelectedNode.Parent.Name
                    End If
                    anchorKey = ModuleTree.SelectedNode.Name
                    insertMode = 3
                Else
                    matches = (selectedType = parentType)
                    If matches = True Then
                        parentKey = ModuleTree.SelectedNode.Name
                        anchorKey = parentKey
                        insertMode = 4
                    Else
                        If nodeType <> ResourceStrings.LookupString(7966) Then MsgBox(ResourceStrings.LookupString(177576) & typeLabel & ResourceStrings.LookupString(177561) & parentLabel & ResourceStrings.LookupString(177653), vbInformation, ResourceStrings.LookupString(29299)) : Exit Sub
                    End If
                End If
            End If
            If insertMode = 4 Then
                Dim foundNodes As TreeNode()
                ' Mode 4 expands the anchor so the new child is visible. Find throws if the key is
                ' not in the tree, and the Catch handles it.
                foundNodes = ModuleTree.Nodes.Find(anchorKey, True)
                Dim foundNode As TreeNode = foundNodes(0)
                foundNode.Expand()
            End If
            ' Comparing an Integer with Nothing compares it with 0.
            If sourceId = Nothing Then
                nodeText = defaultText
            Else
                Select Case nodeType
                    Case ResourceStrings.LookupString(7966)
                        Dim sameDatabase As Boolean = False
                        ' Decides whether connection is the secondary database. A 36317-type
                        ' secondary connection is compared by DataSource, and other types by
                        ' Database name. The match chooses which table and column supply the text.
                        If AppGlobals.SecondaryConnection.DBType = ResourceStrings.LookupString(36317) Then
                            sameDatabase = String.Equals(connection.Verbindung.DataSource, AppGlobals.SecondaryConnection.Verbindung.DataSource)
                        Else
                            sameDatabase = String.Equals(connection.Verbindung.Database, AppGlobals.SecondaryConnection.Verbindung.Database)
                        End If
                        If sameDatabase = True Then
                            Dim catalogData As New DBDaten(AppGlobals.SecondaryConnection)
                            catalogData.HoleDaten(ResourceStrings.LookupString(445287) & sourceId.ToString, True)
                            nodeText = catalogData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(57551)).ToString
                        Else
                            Dim sourceData As New DBDaten(connection)
                            sourceData.HoleDaten(ResourceStrings.LookupString(445263) & sourceId, True)
                            nodeText = sourceData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58310)).ToString
                        End If
                    ' 7962 and 7964 texts always come from FDB, whatever connection was passed in.
                    Case ResourceStrings.LookupString(7962)
                        Dim buildingData As New DBDaten(AppGlobals.FDB)
                        buildingData.HoleDaten(ResourceStrings.LookupString(444564) & sourceId, True)
                        nodeText = buildingData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58316)).ToString
                    Case ResourceStrings.LookupString(7964)
                        Dim floorData As New DBDaten(AppGlobals.FDB)
                        floorData.HoleDaten(ResourceStrings.LookupString(444208) & sourceId, True)
                        nodeText = floorData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58912)).ToString
                End Select
            End If
            Dim parentId As Integer
            ' The parent id is the numeric tail of the parent key, or -1 if that tail does not
            ' parse. For a 7966 entry it stays 0, and InsertRecord does not use it.
            If nodeType <> ResourceStrings.LookupString(7966) Then
                Dim parsed As Boolean = Integer.TryParse(Mid(parentKey, 2), parentId)
                If parsed = False Then parentId = -1
            End If
            ' The new entry is stored with position 0, while default children below get position
            ' 1. A return of 0 means the insert failed, and the tree is left unchanged.
            Dim newId As Integer = InsertRecord(nodeType, parentId, nodeText, 0)
            If newId = 0 Then Exit Sub
            ' Only the displayed text of a 7966 node carries ProductName and the 46737 separator.
            ' The stored row keeps the plain text.
            If nodeType = ResourceStrings.LookupString(7966) Then nodeText = AppGlobals.ProductName & ResourceStrings.LookupString(46737) & nodeText
            Dim newNode As TreeNode = AddTreeNode(anchorKey, insertMode, nodeType, newId, nodeText, False)
            ' Default children are written to the database only and no tree nodes are added for
            ' them here. A new 7966 entry gets one 7962 row with one 7964 row below it, and a new
            ' 7962 entry gets one 7964 row.
            If sourceId = Nothing Then
                Select Case nodeType
                    Case ResourceStrings.LookupString(7966)
                        Dim buildingId As Integer = InsertRecord(ResourceStrings.LookupString(7962), newId, ResourceStrings.LookupString(177165), 1)
                        If buildingId = 0 Then Exit Sub
                        Dim floorId As Integer = InsertRecord(ResourceStrings.LookupString(7964), buildingId, ResourceStrings.LookupString(60253), 1)
                    Case ResourceStrings.LookupString(7962)
                        Dim floorId As Integer = InsertRecord(ResourceStrings.LookupString(7964), newId, ResourceStrings.LookupString(60253), 1)
                End Select
            Else
                ' For copies, the helpers receive the source id, the new id and the source
                ' connection, so they can transfer the source's child data under the new record.
                Select Case nodeType
                    Case ResourceStrings.LookupString(7966)
                        ImportDatabaseEntries(sourceId, newId, connection)
                    Case ResourceStrings.LookupString(7962)
                        ImportEntriesForServer(sourceId, newId, connection)
                        SyncDatabaseEntries(sourceId, newId, connection)
                    Case ResourceStrings.LookupString(7964)
                        SyncConnectionSettings(sourceId, newId, connection)
                End Select
            End If
            ' The new node is found by its key, the type prefix followed by the new id, and it is
            ' then selected and shown.
            ModuleTree.SelectedNode = FindNodeByKey(nodeType & newId)
            ShowNodeDetails(ModuleTree.SelectedNode)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one row to the table for nodeType and returns its key. For a top-level row, ProductName
    ''' is stored in place of a parent id. On a caught error it returns 0, which callers take as a
    ''' failed insert.
    ''' </summary>
    Private Function InsertRecord(ByVal nodeType As String, ByVal parentId As Integer, ByVal text As String, ByVal position As Integer) As Integer
        ' Maps the type to its table and columns. Each child row's parent column is the key column
        ' of the level above: 47103 for 7962 rows and 95363 for 7964 rows. An unknown type leaves
        ' every name empty, so the query fails and the method returns 0.
        Try
            Dim tableName As String = ""
            Dim parentColumn As String = ""
            Dim keyColumn As String = ""
            Dim textColumn As String = ""
            Dim positionColumn As String = ""
            Select Case nodeType
                Case ResourceStrings.LookupString(7966)
                    tableName = ResourceStrings.LookupString(444645)
                    keyColumn = ResourceStrings.LookupString(47103)
                    textColumn = ResourceStrings.LookupString(58310)
                    positionColumn = ResourceStrings.LookupString(177429)
                Case ResourceStrings.LookupString(7962)
                    tableName = ResourceStrings.LookupString(444652)
                    parentColumn = ResourceStrings.LookupString(47103)
                    keyColumn = ResourceStrings.LookupString(95363)
                    textColumn = ResourceStrings.LookupString(58316)
                    positionColumn = ResourceStrings.LookupString(98227)
                Case ResourceStrings.LookupString(7964)
                    tableName = ResourceStrings.LookupString(444636)
                    parentColumn = ResourceStrings.LookupString(95363)
                    keyColumn = ResourceStrings.LookupString(59192)
                    textColumn = ResourceStrings.LookupString(58912)
                    positionColumn = ResourceStrings.LookupString(97785)
            End Select
            Dim tableData As New DBDaten(AppGlobals.FDB)
            tableData.HoleDaten(ResourceStrings.LookupString(186556) & tableName & ResourceStrings.LookupString(77895) & keyColumn & ResourceStrings.LookupString(177437), False)
            Dim newRow As DataRow = tableData.Tabelle.NewRow()
            If String.Equals(nodeType, ResourceStrings.LookupString(7966)) Then
                newRow(ResourceStrings.LookupString(57376)) = AppGlobals.ProductName
            Else
                newRow(parentColumn) = parentId
            End If
            ' The new key comes from DatabaseMaintenance.CheckMinimumVersion with the table, the
            ' key column and 100001.
            Dim newId As Integer = DatabaseMaintenance.CheckMinimumVersion(tableName, keyColumn, 100001)
            ' The key is written by index, so the loading query must return the key column first.
            newRow(0) = newId
            newRow(textColumn) = text
            newRow(positionColumn) = position
            tableData.Tabelle.Rows.Add(newRow)
            tableData.Speichern("")
            Return newId
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, and turns
    ''' Nothing into an empty string. For example, it's becomes it''s.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function
#End Region

End Class
