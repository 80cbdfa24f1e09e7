' Partial form code that adds, pastes, deletes, expands and re-icons nodes of NavigationTree,
' where each node mirrors a database record whose number is stored both as the node's key and as
' its Tag. Insertion always follows one path: CheckNodeLimit gates it, a sort index is derived
' from GetLastChildNode and GetNextSortIndex (or GetNextRootIndex at root level),
' PrintHelpers.InsertHistoryEntry writes the entry and yields the record number, and the record is
' read back to build the node before SelectNodeById and sbReihenfolgeSetzen run. The selection and
' the multi-selection list LISelKnoten are shared state: batch pastes leave their new nodes in
' LISelKnoten, and deletion works through that list. Deletion clears database records bottom-up
' through DeleteNodeRecursive before detaching a node, and FindNodeByTag and Nodes.Find rely on
' the key and Tag holding the record number.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Formularroutinen"


    ''' <summary>
    ''' Handler for treecontextNewBetrieb: asks for a name and adds one child record and node under
    ''' the selected node. Each Do ... Loop While False runs once and serves only as a block that
    ''' Exit Do can leave, so a blocked limit or an empty InputBox result (Cancel also returns an
    ''' empty string) ends the handler without inserting.
    ''' </summary>
    Private Sub AddNamedNode(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewBetrieb.Click
        'Methode 1 - Prüfung der Rechte für die Knotenart

        Dim bolOK As Boolean = CheckNodeLimit(NavigationTree.SelectedNode)


        ' CheckNodeLimit returns True when no child may be added, after it has already told the
        ' user, so True means stop here.
        Do
            If bolOK = True Then Exit Do

            Dim strName As String = InputBox(ResourceStrings.LookupString(315453), ResourceStrings.LookupString(279532))
            Do
                If strName = vbNullString Then Exit Do

                Dim bolUebermittlung As Boolean
                Dim intOUrgNr As Integer

                'Zu prüfen ist die Übergorddnete UOrgNr
                Dim OberKnoten As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
                ' GetLastChildNode returns the selected node's last child, or the node itself when
                ' it has none; e.g. with children A, B, C the sort index is derived from C's tag.
                ' For a root-level selection the value is replaced by GetNextRootIndex, and uOrgNr
                ' + 1 is passed on.
                Dim uOrgNr = GetNextSortIndex(OberKnoten.Tag.ToString)

                '27.02.2022
                If NavigationTree.SelectedNode.Level = 0 Then uOrgNr = GetNextRootIndex()

                ' intOUrgNr is never assigned in this method; whatever value it holds after this
                ' call becomes the key, Tag and lookup id of the new node. A False result leaves
                ' the sub at once, so nothing is added to the tree.
                bolUebermittlung = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(23882), objID, strName, uOrgNr + 1, intOUrgNr, Nothing)
                If bolUebermittlung = False Then Exit Sub

                'Neuen Knoten anlegen
                Dim neunode As TreeNode
                Dim neurow As DataRow
                Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)
                ' The new record is read back by appending its number to the lookup query; Rows(0)
                ' throws if that query returns no row. Node text and icon come from that row, and
                ' both key (used by Nodes.Find) and Tag (used by CheckNodeLimit, FindNodeByTag and
                ' deletion) hold the record number.
                tmpdb.HoleDaten(ResourceStrings.LookupString(171073) + intOUrgNr.ToString, True)
                neurow = tmpdb.Tabelle.Rows(0)
                neunode = NavigationTree.SelectedNode.Nodes.Add(intOUrgNr.ToString, neurow(ResourceStrings.LookupString(1783)).ToString)
                ' ImageIndex is assigned from a string and relies on implicit conversion to
                ' Integer, as does NeuTag below.
                neunode.ImageIndex = neurow(ResourceStrings.LookupString(1669)).ToString
                neunode.SelectedImageIndex = neurow(ResourceStrings.LookupString(1669)).ToString
                neunode.Tag = intOUrgNr.ToString


                Dim NeuTag As Integer = neunode.Tag

                ' SelectNodeById(True) reveals and selects the node whose id its query returns;
                ' the comparison below then expands the new node's parent if that node ended up
                ' selected, otherwise the selected node itself, so the addition is visible.
                SelectNodeById(True)

                sbReihenfolgeSetzen()

                If CInt(NavigationTree.SelectedNode.Tag) = NeuTag Then
                    NavigationTree.SelectedNode.Parent.Expand()
                Else
                    NavigationTree.SelectedNode.Expand()
                End If
            Loop While False
        Loop While False

    End Sub
    ''' <summary>
    ''' Handler for treecontextNewAbteilung; follows AddNamedNode step by step and differs only in
    ''' the prompt strings and the entry kind passed to InsertHistoryEntry.
    ''' </summary>
    Private Sub AddCodedNode(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewAbteilung.Click
        'Methode 1 - Prüfung der Rechte für die Knotenart

        Dim bolOK As Boolean = CheckNodeLimit(NavigationTree.SelectedNode)


        Do
            If bolOK = True Then Exit Do

            Dim strName As String = InputBox(ResourceStrings.LookupString(315393), ResourceStrings.LookupString(279336))
            Do
                If strName = vbNullString Then Exit Do

                Dim bolUebermittlung As Boolean
                Dim intOUrgNr As Integer

                'Zu prüfen ist die Übergorddnete UOrgNr
                Dim OberKnoten As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
                Dim uOrgNr = GetNextSortIndex(OberKnoten.Tag.ToString)

                '27.02.2022
                If NavigationTree.SelectedNode.Level = 0 Then uOrgNr = GetNextRootIndex()

                ' Same contract as in AddNamedNode: the value of intOUrgNr after the call names
                ' the new record, and False aborts the handler.
                bolUebermittlung = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(59678), objID, strName, uOrgNr + 1, intOUrgNr, Nothing)
                If bolUebermittlung = False Then Exit Sub


                'Neuen Knoten anlegen
                Dim neunode As TreeNode
                Dim neurow As DataRow
                Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)
                tmpdb.HoleDaten(ResourceStrings.LookupString(171073) + intOUrgNr.ToString, True)
                neurow = tmpdb.Tabelle.Rows(0)
                neunode = NavigationTree.SelectedNode.Nodes.Add(intOUrgNr.ToString, neurow(ResourceStrings.LookupString(1783)).ToString)
                neunode.ImageIndex = neurow(ResourceStrings.LookupString(1669)).ToString
                neunode.SelectedImageIndex = neurow(ResourceStrings.LookupString(1669)).ToString
                neunode.Tag = intOUrgNr.ToString

                Dim NeuTag As Integer
                NeuTag = neunode.Tag

                SelectNodeById(True)

                sbReihenfolgeSetzen()
                If CInt(NavigationTree.SelectedNode.Tag) = NeuTag Then
                    NavigationTree.SelectedNode.Parent.Expand()
                Else
                    NavigationTree.SelectedNode.Expand()
                End If


            Loop While False
        Loop While False
    End Sub
    ''' <summary>
    ''' Adds one node for a single id picked through PrintHelpers.FirstSelectedId; the picked
    ''' record's name becomes the entry name and the id is passed as InsertHistoryEntry's last
    ''' argument. It declares no Handles clause and, unlike the handlers above, expands nothing
    ''' after inserting.
    ''' </summary>
    Private Sub InsertNodeFromLookup(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bolOK As Boolean = CheckNodeLimit(NavigationTree.SelectedNode)
        If bolOK = True Then Exit Sub

        Dim Nn As String = Nothing
        Nn = PrintHelpers.FirstSelectedId(Me, objID)

        ' Comparing a String with Nothing using = is True for both Nothing and the empty string in
        ' VB, so either result cancels the insertion.
        If Nn = Nothing Then Exit Sub

        Dim wwDocGefName As New lorreVel.DBDaten(AppGlobals.FDB)
        wwDocGefName.HoleDaten(ResourceStrings.LookupString(315477) & Nn, True)
        Dim vntstrname = wwDocGefName.Tabelle.Rows(0).Item(ResourceStrings.LookupString(13887)).ToString
        Dim OberKnoten As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
        Dim uOrgNr = GetNextSortIndex(OberKnoten.Tag.ToString)
        If NavigationTree.SelectedNode.Level = 0 Then uOrgNr = GetNextRootIndex()
        Dim intOuOrgNr As Integer

        'neuen Knoten anlegen
        Dim bolUebermittlung As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(315836), objID, vntstrname, uOrgNr + 1, intOuOrgNr, Nn)
        If bolUebermittlung = False Then Exit Sub

        Dim nnode As TreeNode
        Dim row As DataRow
        Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)
        tmpdb.HoleDaten(ResourceStrings.LookupString(171073) + intOuOrgNr.ToString, True)
        row = tmpdb.Tabelle.Rows(0)
        nnode = NavigationTree.SelectedNode.Nodes.Add(intOuOrgNr.ToString, row(ResourceStrings.LookupString(1783)).ToString)
        nnode.ImageIndex = row(ResourceStrings.LookupString(1669)).ToString
        nnode.SelectedImageIndex = row(ResourceStrings.LookupString(1669)).ToString
        nnode.Tag = intOuOrgNr.ToString

        SelectNodeById(True)

        sbReihenfolgeSetzen()

    End Sub
    ''' <summary>
    ''' Handler for treecontextNewBaustelle: inserts one child under the selected node for each id
    ''' in the delimited string returned by SelectConstructionSite. SelectNodeById(False) never
    ''' moves the selection to the new node, so each pass's GetLastChildNode sees the node added
    ''' before it; e.g. with two existing children the first id's index comes from child two, the
    ''' second id's from the node just added.
    ''' </summary>
    Private Sub PasteNodesExpanded(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewBaustelle.Click
        Dim bolOK As Boolean = CheckNodeLimit(NavigationTree.SelectedNode)
        If bolOK = True Then Exit Sub

        Dim nn As String = PrintHelpers.SelectConstructionSite(Me, objID)
        Dim intOrgNr As Integer

        If nn = vbNullString Then Exit Sub

        ' Each piece of the split is one id, used both for the name lookup and as
        ' InsertHistoryEntry's last argument.
        Dim strList As String() = Split(nn, ResourceStrings.LookupString(58150))

        Dim wwdokgef As New lorreVel.DBDaten(AppGlobals.FDB)
        ' LISelKnoten is emptied here and, once any node was inserted, ends up holding exactly the
        ' new nodes.
        LISelKnoten.Clear()
        Dim neueKnoten As New List(Of TreeNode)
        For index As Integer = 0 To strList.Count - 1 Step 1
            wwdokgef.HoleDaten(ResourceStrings.LookupString(200241) & strList(index), True)
            ' Rows(0) assumes every id has a matching record; an id without one throws and stops
            ' the remaining inserts.
            Dim vntstrname As String = wwdokgef.Tabelle.Rows(0).Item(ResourceStrings.LookupString(43860)).ToString
            Dim OberKnoten As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
            Dim uOrgNr = GetNextSortIndex(OberKnoten.Tag.ToString)
            If NavigationTree.SelectedNode.Level = 0 Then uOrgNr = GetNextRootIndex()


            ' intOrgNr is declared outside the loop, so each pass reads whatever value it holds
            ' after this call. A False result skips only this id; later ids are still processed.
            Dim bolUebermittlung As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(59648), objID, vntstrname, uOrgNr + 1, intOrgNr, strList(index))
            If bolUebermittlung = False Then Continue For

            Dim nnode As TreeNode
            Dim row As DataRow
            Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)
            tmpdb.HoleDaten(ResourceStrings.LookupString(171073) + intOrgNr.ToString, True)
            row = tmpdb.Tabelle.Rows(0)
            nnode = NavigationTree.SelectedNode.Nodes.Add(intOrgNr.ToString, row(ResourceStrings.LookupString(1783)).ToString)
            nnode.ImageIndex = row(ResourceStrings.LookupString(1669)).ToString
            nnode.SelectedImageIndex = row(ResourceStrings.LookupString(1669)).ToString
            nnode.Tag = intOrgNr.ToString

            Dim neunode As TreeNode

            neunode = nnode

            Dim NeuTag As Integer = neunode.Tag

            ' False: the new node is scrolled into view but not selected, keeping the current
            ' selection as the insertion parent for the next id.
            SelectNodeById(False)

            neueKnoten.Add(nnode)

            ' After reordering, the whole tree is expanded when a particular tab is active; the
            ' branch below then normally expands the selected parent, since the new node was not
            ' selected.
            sbReihenfolgeSetzen()


            'Tabellenblatt Umschalten
            If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(274773) Then NavigationTree.ExpandAll()

            'Nach Einfügen eines Knotens Baum online ausklappen 
            If CInt(NavigationTree.SelectedNode.Tag) = NeuTag Then
                NavigationTree.SelectedNode.Parent.Expand()
            Else
                NavigationTree.SelectedNode.Expand()
            End If
            ' Each pass adds the current selection to LISelKnoten; these entries are discarded
            ' after the loop whenever any node was inserted.
            LISelKnoten.Add(NavigationTree.SelectedNode)

        Next index

        ' The first inserted node becomes the selection and LISelKnoten is rebuilt from all
        ' inserted nodes, leaving the batch multi-selected; if every id failed, the selection is
        ' unchanged.
        If neueKnoten.Count > 0 Then
            NavigationTree.SelectedNode = neueKnoten.Item(0)
            LISelKnoten.Clear()
            For Each nt As TreeNode In neueKnoten
                LISelKnoten.Add(nt)
            Next nt
        End If
        NavigationTree.Refresh()

    End Sub
    ''' <summary>
    ''' Handler for treecontextNewObjekt; same batch insertion as PasteNodesExpanded with ids from
    ''' SelectObject, but it does not clear LISelKnoten up front, never expands the whole tree, and
    ''' reads each new record through a fresh DBDaten while tmpdb is reused for the name lookups.
    ''' </summary>
    Private Sub PasteNodesSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewObjekt.Click
        Dim bolOK As Boolean = CheckNodeLimit(NavigationTree.SelectedNode)
        If bolOK = True Then Exit Sub

        Dim Nn As String = PrintHelpers.SelectObject(Me, objID)
        Dim intOrgNr As Integer

        If Nn = Nothing Then Exit Sub

        Dim strList As String() = Split(Nn, ResourceStrings.LookupString(58150))

        Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)


        Dim neueKnoten As New List(Of TreeNode)


        For index As Integer = 0 To strList.Count - 1 Step 1
            tmpdb.HoleDaten(ResourceStrings.LookupString(200241) & strList(index), True)
            Dim vntstrname As String = tmpdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(43860)).ToString
            Dim OberKnoten As TreeNode = GetLastChildNode(NavigationTree.SelectedNode)
            Dim uOrgNr = GetNextSortIndex(OberKnoten.Tag.ToString)
            If NavigationTree.SelectedNode.Level = 0 Then uOrgNr = GetNextRootIndex()

            Dim bolUebermittlung As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(59699), objID, vntstrname, uOrgNr + 1, intOrgNr, strList(index))
            If bolUebermittlung = False Then Continue For

            Dim nnode As TreeNode
            Dim row As DataRow
            Dim tm As New lorreVel.DBDaten(AppGlobals.FDB)

            tm.HoleDaten(ResourceStrings.LookupString(171073) + intOrgNr.ToString, True)
            row = tm.Tabelle.Rows(0)
            nnode = NavigationTree.SelectedNode.Nodes.Add(intOrgNr.ToString, row(ResourceStrings.LookupString(1783)).ToString)
            nnode.ImageIndex = row(ResourceStrings.LookupString(1669)).ToString
            nnode.SelectedImageIndex = row(ResourceStrings.LookupString(1669)).ToString
            nnode.Tag = intOrgNr.ToString

            Dim neunode As TreeNode

            neunode = nnode

            Dim NeuTag As Integer = neunode.Tag


            SelectNodeById(False)

            sbReihenfolgeSetzen()

            neueKnoten.Add(nnode)


            'Nach Einfügen eines Knotens Baum online ausklappen 
            If CInt(NavigationTree.SelectedNode.Tag) = NeuTag Then
                NavigationTree.SelectedNode.Parent.Expand()
            Else
                NavigationTree.SelectedNode.Expand()
            End If

        Next index


        ' As in PasteNodesExpanded, the first new node is selected and LISelKnoten is replaced by
        ' the inserted nodes; the second assignment selects that same first node again.
        If neueKnoten.Count > 0 Then
            NavigationTree.SelectedNode = neueKnoten.Item(0)
            LISelKnoten.Clear()

            For Each nt As TreeNode In neueKnoten
                LISelKnoten.Add(nt)
            Next nt

            NavigationTree.SelectedNode = LISelKnoten.Item(0)
        End If

        NavigationTree.Refresh()

    End Sub
    ''' <summary>
    ''' Returns True, after an informational message, when the node's record holds
    ''' DatabaseUpdater.MaxOrgNr - 1 in the queried column; callers treat True as stop. For a
    ''' MaxOrgNr of 50 a value of 49 blocks and 48 allows insertion. A tag without a record makes
    ''' Rows(0) throw, and a non-numeric value makes CInt throw.
    ''' </summary>
    Private Function CheckNodeLimit(ByVal nt As TreeNode) As Boolean

        Dim intTag As Integer = nt.Tag.ToString

        Dim wwDocOrganization As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim bolExist = wwDocOrganization.HoleDaten(ResourceStrings.LookupString(171073) & nt.Tag.ToString, True)

        Dim intOUrgnr = CInt(wwDocOrganization.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1695)).ToString)

        If intOUrgnr = DatabaseUpdater.MaxOrgNr - 1 Then
            MsgBox(ResourceStrings.LookupString(315833), vbInformation + vbOKOnly, ResourceStrings.LookupString(29299))
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Takes the first cell of the first row of a fixed query as an id, finds the node with that
    ''' key anywhere in the tree and scrolls it into view; with e True it also selects it. The
    ''' insertion methods call it right after adding a node keyed by its record number. If no node
    ''' has that key, Nodes(0) throws.
    ''' </summary>
    Private Sub SelectNodeById(ByVal e As Boolean)


        Dim intID As Integer

        Dim wwtmp As New lorreVel.DBDaten(AppGlobals.FDB)
        Dim blo As Boolean = wwtmp.HoleDaten(ResourceStrings.LookupString(315852), True)

        intID = wwtmp.Tabelle.Rows(0).Item(0).ToString

        Dim Nodes As TreeNode()

        Nodes = NavigationTree.Nodes.Find(intID.ToString, True)

        Dim selnod As TreeNode = Nodes(0)

        selnod.EnsureVisible()

        If Not e = True Then Exit Sub

        NavigationTree.SelectedNode = selnod
    End Sub


    ''' <summary>
    ''' Despite the parameter name, it receives the parent: returns its last child, or the node
    ''' itself when it has none. Insertion derives the next sort index from the result's tag.
    ''' </summary>
    Private Function GetLastChildNode(childNode As TreeNode) As TreeNode
        Dim result As TreeNode = Nothing

        If childNode.Nodes.Count = 0 Then
            result = childNode
        Else
            result = childNode.Nodes(childNode.Nodes.Count - 1)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Opens the node dialog for the current objTyp and rebuilds the table afterwards only when
    ''' AppGlobals.ActiveTab is SelectedTabNames.DokumenteFirma.
    ''' </summary>
    Private Sub OpenNodeDialogAndRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEigenschaften.Click
        sbTreeOpenNodeDialog(objTyp)
        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.DokumenteFirma Then
            BuildTable()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick an icon in frmIconWahl for objID and copies a NeuIndex above 0 to the
    ''' selected node's normal and selected image; 0 or less leaves the icons unchanged, so index 0
    ''' cannot be chosen here. BeginFadeOut runs after the Try block, so it follows BeginFadeIn even
    ''' when an error was reported.
    ''' </summary>
    Private Sub ChangeNodeIcon(ByVal sender As Object, ByVal e As System.EventArgs) Handles IconÄndernToolStripMenuItem.Click
        FadeEffect.BeginFadeIn(Me, False)
        Try

            Using frm As New frmIconWahl
            With frm
                .ObjID = objID
            End With
            frm.ShowDialog(Me)
            If frm.NeuIndex > 0 Then
                NavigationTree.SelectedNode.ImageIndex = frm.NeuIndex
                NavigationTree.SelectedNode.SelectedImageIndex = frm.NeuIndex
            End If
            End Using

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        FadeEffect.BeginFadeOut(Me)

    End Sub

    ''' <summary>
    ''' Wiring: cut and tsAuMain run AssignObject, copy and tsKoMain run RelocateObject, insert runs
    ''' ProcessTreeAction, delete and tsLoMain run DeleteSelectedNodes.
    ''' </summary>
    Private Sub OnAddClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextCut.Click, tsAuMain.Click
        AssignObject()
    End Sub

    Private Sub OnEditClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextCopy.Click, tsKoMain.Click
        RelocateObject()
    End Sub

    Private Sub OnMoveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextInsert.Click
        ProcessTreeAction()
    End Sub

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextDelete.Click, tsLoMain.Click
        DeleteSelectedNodes()
    End Sub

    ''' <summary>
    ''' Depth-first: expands every descendant of parentNode but not parentNode itself, which
    ''' OnExpandAllClick expands first.
    ''' </summary>
    Private Sub ExpandAllNodes(ByVal parentNode As TreeNode)
        For Each childNode As TreeNode In parentNode.Nodes
            If Not childNode.IsExpanded Then
                childNode.Expand()
            End If
            ExpandAllNodes(childNode)
        Next
    End Sub

    ''' <summary>
    ''' Expands the selected node and its whole subtree, then toggles the buttons so only Collapse
    ''' is enabled; errors go to jvErr.
    ''' </summary>
    Private Sub OnExpandAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExpandButton.Click, mnuKnotenErweitern.Click, AlleKnotenAufklappenToolStripMenuItem.Click
        Try
            If NavigationTree.SelectedNode Is Nothing Then Exit Sub
            NavigationTree.SelectedNode.Expand()
            ExpandAllNodes(NavigationTree.SelectedNode)
            ExpandButton.Enabled = False
            CollapseButton.Enabled = True
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the selected node and flips the button states back so Expand is enabled again.
    ''' </summary>
    Private Sub OnCollapseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CollapseButton.Click, mnuKnotenreduzieren.Click
        If NavigationTree.SelectedNode Is Nothing Then Exit Sub
        If NavigationTree.SelectedNode.IsExpanded Then
            NavigationTree.SelectedNode.Collapse()
        End If
        CollapseButton.Enabled = False
        ExpandButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes every node in LISelKnoten plus the selected node, asking for confirmation per node,
    ''' clearing the records of each node and its descendants, and finally rebuilding the table.
    ''' Pending changes are committed first; if the connection is still marked dirty afterwards,
    ''' deletion does not start.
    ''' </summary>
    Private Sub DeleteSelectedNodes()
        If NavigationTree.SelectedNode Is Nothing Then Exit Sub

        CommitPendingChanges(False)
        If AppGlobals.IsConnectionDirty Then Exit Sub

        Dim gefunden As TreeNode()
        Dim lstKnoten As New List(Of TreeNode)

        ' Adding the selection makes a single selected node count too; the loop then runs over a
        ' copy, so the enumeration does not depend on LISelKnoten staying unchanged.
        If Not LISelKnoten.Contains(NavigationTree.SelectedNode) Then
            LISelKnoten.Add(NavigationTree.SelectedNode)
        End If

        For Each knoten As TreeNode In LISelKnoten
            lstKnoten.Add(knoten)
        Next

        For Each knoten As TreeNode In lstKnoten
            ' Each node is looked up by key again because it may already have left the tree: when
            ' a parent is deleted earlier in the loop, its selected descendants are no longer
            ' found and are skipped.
            gefunden = NavigationTree.Nodes.Find(CStr(knoten.Tag), True)
            If gefunden.Count <> 0 Then
                Dim strTag As String = knoten.Tag.ToString
                Dim intIcon As Integer = -1
                Try
                    Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)
                    tmpdb.HoleDaten(ResourceStrings.LookupString(171073) & strTag, True)
                    ' If jvErr returns after a failed read, intIcon stays -1, which falls into
                    ' Case Else and lets deletion proceed to confirmation.
                    intIcon = CInt(tmpdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1669)).ToString)
                Catch ex As Exception
                    lorreVel.clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
                End Try

                ' Icon values 0 and 11 block deletion with a critical message, and the loop moves
                ' on to the next node.
                Select Case intIcon
                    Case 0
                        MsgBox(ResourceStrings.LookupString(315695), MsgBoxStyle.Critical, ResourceStrings.LookupString(29604))
                    Case 11
                        MsgBox(ResourceStrings.LookupString(315656), MsgBoxStyle.Critical, ResourceStrings.LookupString(29604))
                    Case Else
                        ' _flagOne aborts the whole deletion, including the final BuildTable.
                        If _flagOne Then
                            MsgBox(ResourceStrings.LookupString(315728), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Exit Sub
                        End If

                        Dim lstInfo As New List(Of String)
                        ' Collected summaries are listed, each followed by a separator, before the
                        ' confirmation; Cancel in either dialog ends the whole method, leaving
                        ' later nodes undeleted and skipping BuildTable.
                        lstInfo = DatabaseMaintenance.CollectNodeSummaries(knoten, lstInfo)
                        Dim parentNode As TreeNode

                        If lstInfo.Count > 0 Then
                            Dim strText As String = ""
                            For Each strEintrag As String In lstInfo
                                strText = strText & strEintrag & ResourceStrings.LookupString(29612)
                            Next
                            strText = strText & ResourceStrings.LookupString(317171) & knoten.Text & ResourceStrings.LookupString(317330)
                            If MsgBox(strText, MsgBoxStyle.OkCancel, knoten.Text & ResourceStrings.LookupString(317435)) = MsgBoxResult.Cancel Then Exit Sub
                        Else
                            If MsgBox(ResourceStrings.LookupString(317379), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(285062)) = MsgBoxResult.Cancel Then Exit Sub
                        End If

                        ' Order: descendants' records first, then this node's own records, then
                        ' the tree node is detached; a root node has no parent, so its records are
                        ' cleared but it stays in the tree. The order is rebuilt after each
                        ' removal.
                        DeleteNodeRecursive(knoten)
                        DatabaseMaintenance.ClearRecordsForTable(ResourceStrings.LookupString(317247), strTag)
                        parentNode = knoten.Parent
                        If parentNode IsNot Nothing Then parentNode.Nodes.Remove(knoten)
                        sbReihenfolgeSetzen()
                End Select
            End If
        Next

        BuildTable()
    End Sub

    ''' <summary>
    ''' Clears the records of all descendants in post-order, but not of parentNode itself and
    ''' without removing any tree node. E.g. for A &gt; B &gt; C called on A: recurse into B,
    ''' recurse into C, clear C, clear B; the caller then clears A.
    ''' </summary>
    Private Sub DeleteNodeRecursive(ByVal parentNode As TreeNode)
        If parentNode.Nodes.Count > 0 Then
            For Each childNode As TreeNode In parentNode.Nodes
                DeleteNodeRecursive(childNode)
                DatabaseMaintenance.ClearRecordsForTable(ResourceStrings.LookupString(317247), childNode.Tag.ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears the records of the node with the given number and of its descendants while leaving
    ''' the tree nodes in place. Only the first root node's subtree is searched, and an empty tree
    ''' makes Nodes(0) throw.
    ''' </summary>
    Public Sub LöscheKnotenmitUorgNr(ByVal intUnr As Integer)
        Dim knoten As TreeNode = FindNodeByTag(NavigationTree.Nodes(0), intUnr.ToString)
        If knoten IsNot Nothing Then
            DeleteNodeRecursive(knoten)
            DatabaseMaintenance.ClearRecordsForTable(ResourceStrings.LookupString(317247), knoten.Tag.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Pre-order search returning the first node whose tag equals strTag numerically, so "07"
    ''' matches a tag of "7"; a non-numeric tag on any visited node, or in strTag, makes
    ''' Integer.Parse throw.
    ''' </summary>
    Private Function FindNodeByTag(ByVal startNode As TreeNode, ByVal strTag As String) As TreeNode
        If Integer.Parse(startNode.Tag.ToString) = Integer.Parse(strTag) Then
            Return startNode
        End If

        If startNode.Nodes.Count > 0 Then
            Dim gefunden As TreeNode
            For Each childNode As TreeNode In startNode.Nodes
                gefunden = FindNodeByTag(childNode, strTag)
                If gefunden IsNot Nothing Then Return gefunden
            Next
            Return Nothing
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Checks the parent's record for the value 5 in the queried column and otherwise repeats the
    ''' test from that parent; a node whose own value is 6 is first replaced by its parent. E.g. N
    ''' (6) under P under Q (5): knoten becomes P, Q reads 5, result True. Reaching a node without a
    ''' parent yields False, and any exception is reported and yields False.
    ''' </summary>
    Private Function IsInFolderBranch(ByVal knoten As TreeNode) As Boolean
        Dim result As Boolean = False
        Try
            If knoten Is Nothing Then Return result

            Dim tmpdb As New lorreVel.DBDaten(AppGlobals.FDB)
            tmpdb.HoleDaten(ResourceStrings.LookupString(171073) & knoten.Tag.ToString, True)
            If CInt(tmpdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(321233)).ToString) = 6 Then knoten = knoten.Parent

            If knoten.Parent Is Nothing Then Return result

            Dim parentNode As TreeNode = knoten.Parent
            tmpdb.HoleDaten(ResourceStrings.LookupString(171073) & parentNode.Tag.ToString, True)
            If Integer.Parse(tmpdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(321233)).ToString) = 5 Then
                result = True
                Return result
            End If

            result = IsInFolderBranch(parentNode)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return result
    End Function
#End Region

End Class
