' Handles editing a tree of numbered records and the checklist of assignments linked to the
' selected node: reordering siblings, saving checklist changes and form settings, jumping to a
' related record, and opening an Excel export dialog. Record numbers are parsed out of node tags
' or names and fed into DBDaten queries; the returned rows are edited and written back with
' Speichern. The handlers share form state: _viewMode below 2 blocks writes, _isDirty tracks
' unsaved edits, and CheckRevertPending is set on MouseDown so that the ItemCheck that follows can
' undo a click. SelectRecordNode needs ExpandAllMarked and CollapseUnmarkedNodes to run as a pair,
' because the first appends a marker to node tags and the second strips it again.
Imports lorreVel
Imports System.Globalization

Partial Public Class TreeForm
    Inherits Form

    ''' <summary>
    ''' Renumbers every sibling of vNoden, including vNoden itself, in its current display order
    ''' starting at 1. For example, three siblings get positions 1, 2 and 3, each written to its own
    ''' record. If vNoden has no parent, the root nodes are renumbered instead.
    ''' </summary>
    Private Sub SaveSiblingRecords(ByVal vNoden As TreeNode)
        Try
            ' A view mode below 2 is read-only, so nothing is written.
            If _viewMode < 2 Then Exit Sub
            Dim z As Integer = 1
            Dim Node As TreeNode
            ' The walk starts at the first node of the level rather than at vNoden, so that the
            ' whole level gets consecutive numbers.
            If vNoden.Parent Is Nothing Then
                Node = ClassTree.Nodes(0)
            Else
                Node = vNoden.Parent.Nodes(0)
            End If

            Dim adb As DBDaten
            adb = New DBDaten(AppGlobals.FDB)
            Do While Node IsNot Nothing
                ' Mid is 1-based, so the first seven characters of the tag are skipped and the
                ' rest must be an integer. If it is not, CInt throws and the catch below reports
                ' the error.
                Dim nummer As Integer = CInt(Mid(Node.Tag.ToString, 8))
                adb.HoleDaten(ResourceStrings.LookupString(195944) & nummer.ToString, True, False)
                ' This assumes the query returned at least one row. An empty result throws, and
                ' the renumbering stops at this node.
                adb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40857)) = z

                adb.Speichern("", Nothing)
                ' Sets the change flag on the MDI parent after each saved sibling. The cast throws
                ' if the parent is of another form type.
                CType(MdiParent, frmSgpClsStart).bGanzanders = True
                z += 1
                Node = Node.NextNode
            Loop
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on MoveUpButton.Click. A root node is moved with MoveRootNodeUp,
    ''' a level-1 node with MoveNode(False), and deeper nodes are ignored.
    ''' </summary>
    Private Sub HandleTreeSelect(sender As Object, e As EventArgs) Handles MoveUpButton.Click
        Try
            If ClassTree.SelectedNode Is Nothing Then
                Exit Sub
            End If
            Dim tmpNode As TreeNode = ClassTree.SelectedNode
            If tmpNode.Level > 1 Then Exit Sub
            If tmpNode.Level = 0 Then
                MoveRootNodeUp()
            End If
            If tmpNode.Level = 1 Then
                MoveNode(False)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Saves a single check or uncheck in ExtraCheckedList as an immediate insert or delete of a
    ''' link row between the node's record and the item's value.
    ''' </summary>
    Private Sub HandleItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ExtraCheckedList.ItemCheck
        Try
            ' In read-only mode the change is cancelled by copying CurrentValue back into
            ' NewValue. sndr refers to the same event-args object as e, so the assignment takes
            ' effect.
            If _viewMode < 2 Then
                Dim sndr As ItemCheckEventArgs = e
                Dim curState As CheckState = e.CurrentValue
                sndr.NewValue = curState
                Return
            End If

            ' With tracking off, the check state changes on screen but nothing is saved and the
            ' form is not marked dirty.
            If Not CheckTrackingEnabled Then Exit Sub
            _isDirty = True
            Dim TNode As TreeNode
            ' A yellow TreeLabel makes the parent of the selected node the target instead of the
            ' selected node itself.
            If TreeLabel.BackColor = Color.Yellow Then
                TNode = ClassTree.SelectedNode.Parent
            Else
                TNode = ClassTree.SelectedNode
            End If

            ' If the node has no data, the user is asked. Answering No records the node name in
            ' PendingNodeName. Either way the handler leaves without writing, so the new check
            ' state is shown but not stored.
            If Not NodeHasData(TNode) Then
                If MsgBox(ResourceStrings.LookupString(189116), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481)) = MsgBoxResult.No Then
                    PendingNodeName = TNode.Name
                End If
                Exit Sub
            End If
            PendingNodeName = ""
            ' Set by HandleListMouseDown when the click landed outside the checkbox column. The
            ' check is undone so that such a click only opens the item.
            If CheckRevertPending Then
                e.NewValue = e.CurrentValue
                Exit Sub
            End If

            ' The item is taken from SelectedIndex rather than e.Index, so this relies on the item
            ' being checked also being the selected one.
            Dim Index As Integer = ExtraCheckedList.SelectedIndex
            Dim CV As AppGlobals.ComboItem = CType(ExtraCheckedList.Items(Index), AppGlobals.ComboItem)
            Dim adb As New DBDaten(AppGlobals.FDB)
            ' Mid from position 4 drops the first three characters of the tag before parsing the
            ' record number.
            Dim Nummer As Integer = CInt(Mid(TNode.Tag.ToString, 4))
            Dim bNewVal As Boolean
            Dim zeile As DataRow
            If e.NewValue = CheckState.Checked Then
                bNewVal = True
            Else
                bNewVal = False
            End If
            Dim IDBefugni As Integer

            If bNewVal Then
                ' The query string has no key appended. The new link row is added to whatever
                ' table it returns, and then saved.
                adb.HoleDaten(ResourceStrings.LookupString(188951), True, False)
                IDBefugni = CInt(CV.Value.ToString)
                zeile = adb.Tabelle.NewRow
                zeile.Item(ResourceStrings.LookupString(60524)) = Nummer
                zeile.Item(ResourceStrings.LookupString(40063)) = IDBefugni
                adb.Tabelle.Rows.Add(zeile)
                adb.Speichern("", Nothing)
            Else
                ' Fehler, wenn versucht wird eine  Fragestellung als Zuordnunf zu entfernen.
                If CV.DisplayText.ToUpper.Contains(ResourceStrings.LookupString(189055)) Then
                    ' Entries whose upper-cased text contains the lookup marker need confirmation
                    ' before they are removed. Cancel puts the check back and nothing is deleted.
                    If MsgBox(ResourceStrings.LookupString(189050), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then

                        e.NewValue = CheckState.Checked
                        Exit Sub
                    End If
                End If

                IDBefugni = CInt(CV.Value.ToString)
                ' Loads the link row by both the item value and the node number. Only the first
                ' returned row is deleted, and an empty result throws into the catch.
                adb.HoleDaten(ResourceStrings.LookupString(189350) & IDBefugni.ToString & ResourceStrings.LookupString(189327) & Nummer.ToString, True, False)
                adb.Tabelle.Rows(0).Delete()
                adb.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' MouseDown fires before ItemCheck, so this decides in advance whether the click should toggle
    ''' the item. Clicks more than 15 px from the left edge, or below the last item, count as not on
    ''' a checkbox. For example, with an item height of 16 and 3 items, any Y above 3*16-1 = 47 is
    ''' below the list.
    ''' </summary>
    Private Sub HandleListMouseDown(sender As Object, e As MouseEventArgs) Handles ExtraCheckedList.MouseDown
        Dim pCoord As Point = ExtraCheckedList.PointToClient(Control.MousePosition)
        Dim dif As Integer = ExtraCheckedList.GetItemHeight(0)
        If pCoord.X > 15 Or pCoord.Y > (ExtraCheckedList.Items.Count) * dif - 1 Then
            CheckRevertPending = True
            ' Such a click also opens the selected item through clsIpv.RegelwerkAufruf, using the
            ' item's value as the number. Both conditions are evaluated, because And does not
            ' short-circuit.
            If ExtraCheckedList.Items.Count > 0 And ExtraCheckedList.SelectedIndex > -1 Then
                Dim cv As AppGlobals.ComboItem = CType(ExtraCheckedList.SelectedItem, AppGlobals.ComboItem)
                clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(cv.Value.ToString))
            End If
        Else
            CheckRevertPending = False
        End If

    End Sub

    ''' <summary>
    ''' Enter opens the selected item the same way a click outside the checkbox column does; other
    ''' keys pass through unchanged.
    ''' </summary>
    Private Sub HandleListKeyDown(sender As Object, e As KeyEventArgs) Handles ExtraCheckedList.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ExtraCheckedList.SelectedItems.Count <> 0 Then
                Dim i As Integer = CInt(CType(ExtraCheckedList.SelectedItem, AppGlobals.ComboItem).Value.ToString)
                clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, i)
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Both filter options refill the combo boxes, but only while PendingRefresh is set.
    ''' </summary>
    Private Sub OnPendingRefreshClick(sender As Object, e As EventArgs) Handles FirstFilterOption.CheckedChanged
        If PendingRefresh Then
            FillComboBoxes()
        End If
    End Sub


    Private Sub OnPendingRefreshChanged(sender As Object, e As EventArgs) Handles SecondFilterOption.CheckedChanged
        If PendingRefresh Then
            FillComboBoxes()
        End If
    End Sub

    Private Sub OnSelectNodeRequested(sender As Object, e As EventArgs) Handles JumpToElementButton.Click
        SelectRecordNode()
    End Sub

    ''' <summary>
    ''' Works out the record behind the selected node, finds the related record it points to, and
    ''' selects the node whose Name equals that record's composed text. The text is made of three
    ''' columns joined by lookup separators. When several related rows exist, the user chooses one
    ''' in frmSgpClsGefSprung.
    ''' </summary>
    Private Sub SelectRecordNode()

        Try
            Dim bSearchElementFound As Boolean = False
            Dim adb As New DBDaten(AppGlobals.FDB)
            Dim selText As String
            ' Nodes whose tag carries this marker are children; the search then starts from their
            ' parent.
            Dim bInGefStrukte As Boolean = ClassTree.SelectedNode.Tag.ToString.Contains(ResourceStrings.LookupString(11629))
            Dim zeile As DataRow
            Dim Nummer As Integer
            If bInGefStrukte Then
                ClassTree.SelectedNode = ClassTree.SelectedNode.Parent
            End If
            ' Tags with this marker hold the number between position 3 and the separator. For
            ' example, with the separator at index 6, Substring(3, 3) parses characters 3 to 5.
            ' The number is read from the node's own tag if it has the marker, otherwise from its
            ' parent's tag.
            If ClassTree.SelectedNode.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) OrElse (ClassTree.SelectedNode.Parent IsNot Nothing AndAlso ClassTree.SelectedNode.Parent.Tag.ToString.Contains(ResourceStrings.LookupString(134058))) Then

                If ClassTree.SelectedNode.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
                    Dim indx As Integer = ClassTree.SelectedNode.Tag.ToString.IndexOf(ResourceStrings.LookupString(29327))
                    Dim sFstrukt As String = ClassTree.SelectedNode.Tag.ToString.Substring(3, indx - 3)
                    Nummer = CInt(ClassTree.SelectedNode.Tag.ToString.Substring(3, indx - 3))
                Else
                    Dim indx As Integer = ClassTree.SelectedNode.Parent.Tag.ToString.IndexOf(ResourceStrings.LookupString(29327))
                    Nummer = CInt(ClassTree.SelectedNode.Parent.Tag.ToString.Substring(3, indx - 3))
                End If
            Else
                ' Without the marker, the number is everything after the first three characters,
                ' the same as Substring(3).
                Nummer = CInt(Mid(ClassTree.SelectedNode.Tag.ToString, 4))
            End If

            adb.HoleDaten(ResourceStrings.LookupString(134363) & Nummer, True, False)
            ' A non-null value in this column points to another record, which is loaded and used
            ' instead. Otherwise a linked table is searched by record number and SgpId.
            If (adb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940))) IsNot DBNull.Value Then
                Dim orgID As Integer = CInt(adb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40940)).ToString)
                adb.HoleDaten(ResourceStrings.LookupString(134363) & orgID, True, False)
                zeile = adb.Tabelle.Rows(0)
                selText = ResourceStrings.LookupString(7952) & zeile.Item(ResourceStrings.LookupString(40922)).ToString & ResourceStrings.LookupString(7964) & zeile.Item(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(7962) & zeile.Item(ResourceStrings.LookupString(57568)).ToString
            Else

                adb.HoleDaten(ResourceStrings.LookupString(193824) & Nummer & ResourceStrings.LookupString(85529) & SgpId, True, False)
                ' No linked rows means there is nothing to jump to, so the tree is left as it is.
                If adb.Tabelle.Rows.Count = 0 Then Exit Sub
                If adb.Tabelle.Rows.Count > 1 Then

                    Using SpForm As New frmSgpClsGefSprung()
                        SpForm.ModGeftab = adb.Tabelle

                        SpForm.ShowDialog()
                        ' Abort closes the chooser without a jump. Otherwise the first cell of the
                        ' chosen grid row filters the table with Select, and the first match is
                        ' used.
                        If SpForm.DialogResult = Windows.Forms.DialogResult.Abort Then Exit Sub
                        Dim z() As DataRow = adb.Tabelle.Select(ResourceStrings.LookupString(194715) & SpForm.SelectionGrid.SelectedRows(0).Cells(0).Value.ToString)
                        zeile = z(0)
                    End Using

                Else
                    zeile = adb.Tabelle.Rows(0)
                End If

                selText = ResourceStrings.LookupString(7952) & zeile.Item(ResourceStrings.LookupString(40922)).ToString & ResourceStrings.LookupString(7964) & zeile.Item(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(7962) & zeile.Item(ResourceStrings.LookupString(57568)).ToString

            End If

            ' Temporarily expands the two top levels, so that PrevVisibleNode and NextVisibleNode
            ' can reach nodes that were inside collapsed branches.
            ExpandAllMarked()


            Dim bBeide As Boolean = True
            ' Searches upward from the selection first (True walks PrevVisibleNode), then
            ' downward.
            Dim aktChnode As TreeNode = FindVisibleNodeByName(True, selText)

            If aktChnode Is Nothing Then
                aktChnode = FindVisibleNodeByName(False, selText)
            End If

            If aktChnode Is Nothing = False Then
                ClassTree.SelectedNode = aktChnode
                ' KnotenClick loads the found node as if the user had clicked it.
                KnotenClick(aktChnode)
            End If
            ' Runs even when nothing was found, with Nothing as the target, so that the markers
            ' added by ExpandAllMarked are always removed.
            CollapseUnmarkedNodes(aktChnode)
            ' Selection is set again in case collapsing branches moved it.
            If aktChnode Is Nothing = False Then
                ClassTree.SelectedNode = aktChnode
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Walks visible nodes one at a time, starting at the neighbour of the selected node and
    ''' skipping the node itself. True goes up through PrevVisibleNode, False goes down through
    ''' NextVisibleNode. The match is an exact comparison with Name. The result is assigned in
    ''' Finally, so an exception or no match returns Nothing.
    ''' </summary>
    Private Function FindVisibleNodeByName(ByVal bNext As Boolean, ByVal strValue As String) As TreeNode
        Dim aktChNode As TreeNode = Nothing
        Dim bFound As Boolean = False
        Try
            Dim bMoveOn As Boolean = False
            If bNext Then
                ' With no neighbour in that direction, bMoveOn is set at once and the loop does
                ' not run.
                If ClassTree.SelectedNode.PrevVisibleNode Is Nothing Then bMoveOn = True
                aktChNode = ClassTree.SelectedNode.PrevVisibleNode
            Else
                If ClassTree.SelectedNode.NextVisibleNode Is Nothing Then bMoveOn = True
                aktChNode = ClassTree.SelectedNode.NextVisibleNode
            End If
            Do While Not bMoveOn And Not bFound
                If aktChNode.Name = strValue Then
                    bFound = True
                Else
                    If bNext Then
                        If aktChNode.PrevVisibleNode IsNot Nothing Then
                            aktChNode = aktChNode.PrevVisibleNode
                        Else
                            bMoveOn = True
                        End If

                    Else
                        If aktChNode.NextVisibleNode IsNot Nothing Then
                            aktChNode = aktChNode.NextVisibleNode
                        Else
                            bMoveOn = True
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            If bFound Then FindVisibleNodeByName = aktChNode Else FindVisibleNodeByName = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Looks only at the third level, the grandchildren of root nodes, for a tag equal to strID.
    ''' The middle loop has no early exit, but once erg is true each inner loop stops immediately.
    ''' </summary>
    Private Function ExistsTagInTree(ByVal strID As String) As Boolean
        Dim erg As Boolean = False
        Try
            For Each NewKnot As TreeNode In ClassTree.Nodes
                If erg Then Exit For
                For Each NewKn As TreeNode In NewKnot.Nodes
                    For Each FstruktNode As TreeNode In NewKn.Nodes
                        If erg Then Exit For
                        If FstruktNode.Tag.ToString = strID Then
                            erg = True
                        End If
                    Next
                Next
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return erg
    End Function

    ''' <summary>
    ''' Tells whether the node's record has rows in a related table. A node with no children is
    ''' expanded and checked again; if it still has none, it counts as having data without any
    ''' query.
    ''' </summary>
    Private Function NodeHasData(ByVal Node As TreeNode) As Boolean
        Dim erg As Boolean = False
        Dim adb As DBDaten
        Try
            adb = New DBDaten(AppGlobals.FDB)
            Dim GefId As Integer
            ' The record id sits between the two markers in Name. For example, markers at indexes
            ' 2 and 6 give Substring(3, 3).
            Dim pos As Integer = Node.Name.IndexOf(ResourceStrings.LookupString(7952))
            Dim pos2 As Integer = Node.Name.IndexOf(ResourceStrings.LookupString(7964))
            If Node.Nodes.Count = 0 Then

                Node.Expand()
                If Node.Nodes.Count = 0 Then
                    Return True
                End If
            End If
            Dim le As Integer = pos2 - pos - 1
            GefId = CInt(Node.Name.Substring(pos + 1, le))
            adb.HoleDaten(ResourceStrings.LookupString(132243) & GefId & ResourceStrings.LookupString(189427), True, False)
            ' Zero rows returns False. An exception falls through to erg, so it also returns
            ' False.
            If adb.AnzahlZeilen = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return erg
    End Function


    ''' <summary>
    ''' Any edit of the search text marks the form as having unsaved changes.
    ''' </summary>
    Private Sub MarkDirty2(sender As Object, e As EventArgs) Handles SearchTextBox.TextChanged
        _isDirty = True

    End Sub
    ''' <summary>
    ''' Writes the form's fields to the node's record, then rebuilds its two link tables from the
    ''' two checklists. _isDirty is cleared and the parent flag set only if every step succeeds.
    ''' </summary>
    Private Sub SaveSgpSettings(ByVal NodeNr As Integer)


        Try

            Dim ERdb As New DBDaten(AppGlobals.FDB)
            Dim adb As New DBDaten(AppGlobals.FDB)
            ' If no record exists, the field updates are skipped and the Speichern call below has
            ' no changes to write.
            Dim bHatZuweis As Boolean = ERdb.HoleDaten(ResourceStrings.LookupString(134363) & NodeNr, True, False)
            If ERdb.AnzahlZeilen > 0 Then
                'Beurteilungsparameter
                ERdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(189416)) = Me.NotesTextBox.Rtf
                ERdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(40836)) = Me.RemarksTextBox.Rtf
                ERdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(37973)) = Me.SortComboBox.Text
                ' A date equal to the sentinel parsed from the lookup string, in the given
                ' culture, is stored as DBNull rather than as text.
                If Me.DateSelector.Datum.Value = Date.Parse(ResourceStrings.LookupString(43940), New CultureInfo(ResourceStrings.LookupString(196474))) Then
                    ERdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36853)) = DBNull.Value
                Else
                    ERdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(36853)) = Me.DateSelector.Datum.Value.ToString
                End If
                ERdb.Tabelle.Rows(0).Item(ResourceStrings.LookupString(2688)) = Me.SearchTextBox.Text

            End If
            ERdb.Speichern("", Nothing)

            'Befugnifragen aufschnreiben
            ERdb.pfcSqlCmd(ResourceStrings.LookupString(189406) & NodeNr, False)
            ' Loading with key -1 supplies the table's column layout. The new rows are added to
            ' that table before saving.
            ERdb.HoleDaten(ResourceStrings.LookupString(189240) & -1, False, False)

            For i = 0 To ExtraCheckedList.Items.Count - 1
                If ExtraCheckedList.GetItemChecked(i) Then
                    Dim zeile As DataRow
                    zeile = ERdb.Tabelle.NewRow
                    zeile.Item(ResourceStrings.LookupString(60524)) = NodeNr
                    Dim BefugniwIsLaeuft As AppGlobals.ComboItem = CType(ExtraCheckedList.Items(i), AppGlobals.ComboItem)
                    zeile.Item(ResourceStrings.LookupString(40063)) = CInt(BefugniwIsLaeuft.Value)
                    ERdb.Tabelle.Rows.Add(zeile)
                End If
            Next
            ERdb.Speichern("", Nothing)

            'Sachverstand aufschreiben
            ERdb.pfcSqlCmd(ResourceStrings.LookupString(189186) & NodeNr, False)
            ERdb.HoleDaten(ResourceStrings.LookupString(189293) & -1, False, False)


            For i = 0 To ItemsCheckedList.Items.Count - 1
                If ItemsCheckedList.GetItemChecked(i) Then
                    Dim zeile As DataRow
                    zeile = ERdb.Tabelle.NewRow
                    zeile.Item(ResourceStrings.LookupString(60524)) = NodeNr
                    Dim SVs As AppGlobals.ComboItem = CType(ItemsCheckedList.Items(i), AppGlobals.ComboItem)
                    zeile.Item(ResourceStrings.LookupString(40357)) = CInt(SVs.Value)
                    ERdb.Tabelle.Rows.Add(zeile)
                End If
            Next

            ERdb.Speichern("", Nothing)

            CType(MdiParent, frmSgpClsStart).bRechtsanders = True
            _isDirty = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Marks nodes it opens by appending the lookup marker to their tags, so that
    ''' CollapseUnmarkedNodes can close them again. A root that was already expanded is left
    ''' unmarked and stays open.
    ''' </summary>
    Private Sub ExpandAllMarked()
        Try

            Dim treeorg As TreeNode

            For Each treeorg In ClassTree.Nodes
                If (Not treeorg.IsExpanded) Then
                    treeorg.Tag = treeorg.Tag.ToString & ResourceStrings.LookupString(189256)
                    treeorg.Expand()
                End If

                Dim Finalname As TreeNode
                ' Every level-1 child is marked and expanded whatever its prior state. After the
                ' pair of calls, these children end up collapsed unless they hold the target.
                For Each Finalname In treeorg.Nodes
                    Finalname.Tag = Finalname.Tag.ToString & ResourceStrings.LookupString(189256)

                    Finalname.Expand()

                Next

            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' tree.ExpandAll() kann nicht genutzt werden, da sonst Events refrasht werden
    ''' AfterExpand() wird nicht korrekt ausgeführt
    ''' </summary>
    Private Sub CollapseUnmarkedNodes(ByVal tnode As TreeNode)
        ' A marked level-1 node stays open only if one of its direct children has the target's
        ' Name. Its root stays open if any such child kept it open. Names are compared, so several
        ' nodes with the same name can keep several branches open.
        Try
            Dim Aufbleiben As Boolean = False
            Dim node2 As TreeNode
            Dim tnodeunten As TreeNode
            For Each node2 In ClassTree.Nodes
                Aufbleiben = False
                For Each tnodeunten In node2.Nodes
                    If tnodeunten.Tag.ToString.EndsWith(ResourceStrings.LookupString(189256)) Then
                        Dim bHier As Boolean = False
                        For Each sNode As TreeNode In tnodeunten.Nodes
                            If tnode IsNot Nothing AndAlso sNode.Name = tnode.Name Then bHier = True
                        Next
                        If bHier Then Aufbleiben = True
                        If (Not bHier) Then tnodeunten.Collapse()
                        ' Replace removes every occurrence of the marker in the tag, not just the
                        ' trailing one.
                        tnodeunten.Tag = tnodeunten.Tag.ToString.Replace(ResourceStrings.LookupString(189256), "")
                    End If
                Next
                ' Only roots that ExpandAllMarked itself expanded carry the marker, so roots that
                ' were open before are never collapsed here.
                If node2.Tag.ToString.EndsWith(ResourceStrings.LookupString(189256)) Then
                    If (Not Aufbleiben) Then node2.Collapse()
                    node2.Tag = node2.Tag.ToString.Replace(ResourceStrings.LookupString(189256), "")
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the result group refreshes the selection, but only while the group is enabled.
    ''' </summary>
    Private Sub OnEnabledActionRequested(sender As Object, e As EventArgs) Handles ResultGroupBox.Leave
        If ResultGroupBox.Enabled Then
            TryRefreshSelected()
        End If
    End Sub

    ''' <summary>
    ''' Builds a start and end date from two queries and opens the Excel selection dialog in Befugni
    ''' mode with that range. Both dates begin at the sentinel date. The first query sets them, and
    ''' the second widens the range: a start that is earlier, or an unset start, is replaced, and a
    ''' later end is taken. For example, days 10–20 from the first query and 5–25 from the second
    ''' give 5–25.
    ''' </summary>
    Private Sub OpenExcelExportDialog(sender As Object, e As EventArgs) Handles ExcelExportButton.Click
        Try
            Dim bisDatum As Date
            Dim vonDatum As Date
            Dim adb As New DBDaten(AppGlobals.FDB)
            bisDatum = Date.Parse(ResourceStrings.LookupString(43940), New CultureInfo(ResourceStrings.LookupString(196474)))
            vonDatum = Date.Parse(ResourceStrings.LookupString(43940), New CultureInfo(ResourceStrings.LookupString(196474)))

            Dim eV As Boolean
            eV = adb.HoleDaten(ResourceStrings.LookupString(188596) & SgpId, True, False)

            If adb.AnzahlZeilen > 0 Then
                ' Both columns are read when column 0 is not null; column 1 is not checked
                ' separately here.
                If Not adb.Tabelle.Rows(0).Item(0) Is DBNull.Value Then
                    bisDatum = adb.Tabelle.Rows(0).Item(0)
                    vonDatum = adb.Tabelle.Rows(0).Item(1)
                End If
            End If
            adb.HoleDaten(ResourceStrings.LookupString(188437) & SgpId, True, False)
            Dim vDatum As Date, bDatum As Date
            If adb.AnzahlZeilen > 0 Then
                If Not adb.Tabelle.Rows(0).Item(0) Is DBNull.Value Then
                    vDatum = adb.Tabelle.Rows(0).Item(0)
                    ' The sentinel check lets the second query supply a start when the first query
                    ' returned none.
                    If vDatum < bisDatum Or bisDatum = Date.Parse(ResourceStrings.LookupString(43940), New CultureInfo(ResourceStrings.LookupString(196474))) Then bisDatum = vDatum
                    If Not adb.Tabelle.Rows(0).Item(1) Is DBNull.Value Then
                        bDatum = adb.Tabelle.Rows(0).Item(1)
                        ' This end comparison parses a different lookup string from the one the
                        ' dates were initialised with.
                        If bDatum > vonDatum Or vonDatum = Date.Parse(ResourceStrings.LookupString(188801), New CultureInfo(ResourceStrings.LookupString(196474))) Then vonDatum = bDatum
                    End If
                End If
            End If

            Dim startForm As Form = CType(MdiParent, frmSgpClsStart)
            Dim CrForm As New frmExcelAuswahl(SgpId)

            With CrForm

                ._reportMode = AppGlobals.LogLevel.Befugni
                .VisuGroup.Visible = True
                .VisuGroup.Enabled = True
                .InclusiveCheck.Checked = True
                .HinweisLabel.Text = ResourceStrings.LookupString(188918)
                .Dina2LandscapeRadio.Text = ResourceStrings.LookupString(188895)
                .Dina3LandscapeRadio.Text = ResourceStrings.LookupString(188709)
                .Dina4PortraitRadio.Text = ResourceStrings.LookupString(188683)
                .Dina4LandscapeRadio.Text = ResourceStrings.LookupString(188766)

                ' The name comes from a control on the MDI parent found by name. The cast throws
                ' if that control is missing or is not a TextBox.
                CrForm.sgpName = CType(startForm.Controls(ResourceStrings.LookupString(138318)), TextBox).Text.ToString
                CrForm.bFuerSige20 = True
                ' Start receives the earlier date and Ende the later one, despite the variable
                ' names.
                .Start = bisDatum
                .Ende = vonDatum

                .ShowDialog()
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
