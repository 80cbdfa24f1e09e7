' Handles drag and drop on the main form's navigation tree. BeginNodeDrag starts a node drag and
' sets _dragActive. UpdateDragEffect and HighlightDropTarget track the Shift key, auto-scroll near
' the edges, and mark the node under the pointer in _dropHighlightNode. DropNodeOnTree either
' re-parents a dragged tree node or hands selected grid entries to ProcessTreeDrop, asking through
' AskMultiSelectAction when several IDs are listed. Its Finally block resets the shared drag
' state, and PaintTreeNode draws nodes according to LISelKnoten membership and node colour.
Imports lorreVel
Imports AppGlobals
Imports ResourceStrings

Partial Public Class frmMain
    Inherits Form

#Region "Drag & Drop-Prozeduren"

    ''' <summary>
    ''' Handles a drop in two ways. A payload in the LookupString(175622) format is a tree node,
    ''' which is moved inside the tree. A LookupString(321905) payload works on the grid's selected
    ''' rows and the IDs in listdrag_objID.
    ''' </summary>
    Private Sub DropNodeOnTree(
        sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        If SkipNodeHandling = True Then Return

        Dim p As Point
        Dim dragNode As TreeNode
        Dim ziel As TreeNode
        Dim shift_drag_flag As Boolean = False
        Dim ElternKnotenId As Integer
        Dim Oberknoten As TreeNode

        ' When a tree drag is active, a Baumrecht value below 2 refuses it. Like the other exits
        ' before the Try, this leaves _dragActive and the highlight as they are.
        If _dragActive = True Then
            If Baumrecht < 2 Then
                MsgBox(LookupString(322392), MsgBoxStyle.Information, LookupString(321680))
                Exit Sub
            End If
        End If

        ' When the connection is dirty, cutPaste(True) runs first. Any text left in lblStatus
        ' afterwards cancels the drop.
        If _dragActive = True Then
            If IsConnectionDirty = True Then
                cutPaste(True)
                If lblStatus.Text <> "" Then Exit Sub
            End If
        End If


        ' DragEventArgs gives screen coordinates, so they must be converted before GetNodeAt can
        ' find the target node.
        p = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        ziel = CType(sender, TreeView).GetNodeAt(p)
        If ziel Is Nothing Then Exit Sub
        ' Node tags are parsed as integer IDs. A target whose tag is 0 never accepts a drop.
        If Integer.Parse(ziel.Tag.ToString) = 0 Then Exit Sub

        ' The flag stays True unless a grid drop is actually processed, so BuildTable runs only
        ' after ProcessTreeDrop.
        shift_drag_flag = True

        Dim scnMain As DBDaten
        Dim scnChD As DBDaten
        scnMain = New DBDaten(FDB)
        scnChD = New DBDaten(FDB)

        Try
            If e.Data.GetDataPresent(LookupString(175622), False) Then
                dragNode = CType(e.Data.GetData(LookupString(175622)), TreeNode)

                ElternKnotenId = GetNextSortIndex(dragNode.Tag.ToString)


                ' Bit 4 of KeyState is the Shift key. It decides between placing the node beside
                ' the target and appending it as a child.
                If (e.KeyState And 4) = 4 Then
                    ShiftKeyDown = True
                Else
                    ShiftKeyDown = False
                End If

                ' Walks up from the target's parent, checking every ancestor except the topmost.
                ' If the dragged node's tag appears among them, the drop is refused, so a node is
                ' never moved into its own subtree.
                Oberknoten = ziel.Parent
                If Oberknoten IsNot Nothing Then
                    If Oberknoten.Parent IsNot Nothing Then
                        Do Until Oberknoten.Parent Is Nothing
                            If CInt(Oberknoten.Tag) = CInt(dragNode.Tag) Then
                                MsgBox(LookupString(321776), MsgBoxStyle.Exclamation, LookupString(321559))
                                Exit Sub
                            End If
                            Oberknoten = Oberknoten.Parent
                        Loop
                    End If
                End If

                'Bestehender Eintrag wird verschoben
                If IsValidLevelPair(Integer.Parse(dragNode.Tag.ToString), Integer.Parse(ziel.Tag.ToString)) = True Then

                    ' With Shift held, the node is placed next to the target instead of being
                    ' appended.
                    If ShiftKeyDown = True Then

                        If CInt(ziel.Tag) = CInt(dragNode.Tag) Then
                            MsgBox(LookupString(321815), MsgBoxStyle.Exclamation, LookupString(321559))
                            Exit Sub
                        End If

                        Dim index As Integer
                        ' The index is -1 when the target is a root or the dragged node is not one
                        ' of its siblings. Example: dragging a child of A onto A itself gives -1,
                        ' so the node becomes A's first child. Dragging sibling B onto sibling C
                        ' places it directly after C.
                        If ziel.Parent Is Nothing Then index = -1 Else index = ziel.Parent.Nodes.IndexOf(dragNode)
                        If index = -1 Then
                            ' A TreeNode can sit in only one collection, so a clone carrying its
                            ' subtree is inserted and the original is removed. UpdateTreeNodes is
                            ' handed the original node, the new parent's tag, and the level the
                            ' node will have.
                            ziel.Nodes.Insert(0, CType(dragNode.Clone, TreeNode))
                            PrintHelpers.UpdateTreeNodes(dragNode, Integer.Parse(ziel.Tag.ToString), ziel.Level + 1)
                            dragNode.Remove()
                            ' Points dragNode at the inserted clone so that the Finally block
                            ' selects the node that is really in the tree.
                            dragNode = ziel.Nodes(0)
                        Else
                            index = ziel.Parent.Nodes.IndexOf(ziel)
                            ziel.Parent.Nodes.Insert(index + 1, CType(dragNode.Clone, TreeNode))
                            ' The new parent is the target's parent, so the level passed equals
                            ' the target's own level. Example: a target at level 2 gives 1 + 1 =
                            ' 2.
                            PrintHelpers.UpdateTreeNodes(dragNode, Integer.Parse(ziel.Parent.Tag.ToString), ziel.Parent.Level + 1)
                            dragNode.Remove()
                            ' The clone's position among the siblings is not kept. Instead the
                            ' code climbs from the selected node to its root and searches that
                            ' subtree for the moved node's tag.
                            Oberknoten = NavigationTree.SelectedNode
                            Do Until Oberknoten.Parent Is Nothing
                                Oberknoten = Oberknoten.Parent
                            Loop
                            dragNode = FindNodeByTag(Oberknoten, dragNode.Tag.ToString)
                        End If

                    Else
                        ' Without Shift, the clone becomes the last child of the target, and
                        ' dragNode is pointed at that last entry.
                        If IsValidLevelPair(Integer.Parse(dragNode.Tag.ToString), Integer.Parse(ziel.Tag.ToString)) = True Then
                            If CInt(ziel.Tag) = CInt(dragNode.Tag) Then
                                MsgBox(LookupString(321815), MsgBoxStyle.Exclamation, LookupString(321559))
                                Exit Sub
                            End If
                            ziel.Nodes.Add(CType(dragNode.Clone, TreeNode))
                            PrintHelpers.UpdateTreeNodes(dragNode, Integer.Parse(ziel.Tag.ToString), ziel.Level + 1)
                            dragNode.Remove()
                            dragNode = ziel.Nodes(ziel.Nodes.Count - 1)
                        Else
                            MsgBox(LookupString(321550), MsgBoxStyle.Exclamation, LookupString(321559))
                        End If
                    End If
                    ' Runs after either placement branch has rearranged the nodes.
                    sbReihenfolgeSetzen()

                Else
                    MsgBox(LookupString(321550), MsgBoxStyle.Exclamation, LookupString(321559))
                    Exit Sub
                End If
            Else
                ' Grid drop: which cell holds the entry type depends on the active tab.
                If e.Data.GetDataPresent(LookupString(321905), False) = True Then

                    Dim eintragsTyp As String = ""

                    ' Which dgvMain column holds the entry type depends on the active tab;
                    ' other tabs use LookupString(324715).
                    Select Case ActiveTab

                        Case SelectedTabNames.PSA, SelectedTabNames.Unfaelle
                            eintragsTyp = LookupString(158905)
                        Case SelectedTabNames.Gefaehrdungsbeurteilung, SelectedTabNames.DokumenteFirma, _
                             SelectedTabNames.Vorank, SelectedTabNames.Aushang, SelectedTabNames.Unterlagen _
                             , SelectedTabNames.SiGePlanClassic, SelectedTabNames.SiGePlanNeu, SelectedTabNames.SiGePlanDirekt
                            eintragsTyp = LookupString(53167)
                        Case Else
                            eintragsTyp = LookupString(324715)
                    End Select


                    ' Refuses the drop when the selected row's type contains the
                    ' LookupString(78636) text, or when the target's ForeColor name differs from
                    ' the expected one.
                    If dgvMain.SelectedRows(0).Cells(eintragsTyp).Value.ToString.Contains(LookupString(78636)) _
                            Or ziel.ForeColor.Name <> LookupString(29313) Then

                        MsgBox(LookupString(321884), MsgBoxStyle.Information, LookupString(29299))
                        Exit Sub
                    End If

                    ' One exact key-state string selects copy mode. Every other combination,
                    ' including plain dragging, moves.
                    Select Case e.KeyState.ToString

                        Case LookupString(59699)
                            EditMode = enumEditMode.CopyID
                        Case Else
                            EditMode = enumEditMode.MoveID

                    End Select


                    ' The default of 3 processes the entries without asking. Example: one listed
                    ' ID skips the dialog, calls ProcessTreeDrop with rsp False, then rebuilds the
                    ' table. With four IDs, the dialog's answer decides.
                    Dim intAufUebertr As Integer = 3
                    Dim rsp As Boolean = False

                    If listdrag_objID.Count > 1 Then intAufUebertr = AskMultiSelectAction(listdrag_objID.Count, EditMode)

                    Select Case intAufUebertr

                        Case 1

                            rsp = True
                            ProcessTreeDrop(scnMain, scnChD, ziel, dragNode, rsp)
                            shift_drag_flag = False


                        ' Answer 2, or any value not listed, including the 0 returned after a
                        ' dialog error, processes nothing and skips BuildTable.
                        Case 2

                        Case 3


                            ProcessTreeDrop(scnMain, scnChD, ziel, dragNode, rsp)
                            shift_drag_flag = False

                    End Select


                    If shift_drag_flag = False Then BuildTable()


                End If
            End If

        Catch ex As Exception
            MsgBox(LookupString(323220) & ex.Message)
            NavigationTree.SelectedNode = Nothing
        Finally
            ' Runs for every exit inside the Try, including the early message exits. It ends the
            ' drag and clears the key flag.
            CtrlKeyDown = False
            _dragActive = False

            ' The moved node is reselected and made the only entry in LISelKnoten only when a drop
            ' highlight is still set. Refresh, Update and Select make the tree repaint and take
            ' focus.
            If _dropHighlightNode IsNot Nothing Then
                _dropHighlightNode.BackColor = SystemColors.Window
                _dropHighlightNode = Nothing
                If dragNode IsNot Nothing Then
                    NavigationTree.SelectedNode = dragNode
                    LISelKnoten.Clear()
                    LISelKnoten.Add(dragNode)
                    dragNode = Nothing
                    NavigationTree.Refresh()
                    NavigationTree.Update()
                    NavigationTree.Select()
                End If
            End If

            ' The drag and edit IDs are cleared so that the next drag starts empty.
            EditMode_objID = Nothing
            EditMode_ParentID = Nothing
            drag_objID = Nothing
            drag_ParentID = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Shows frmMultiselectAbfrage for a multi-node copy or move and returns the dialog's intErg.
    ''' The warning texts are built from the node count, an entry-type word chosen by the active
    ''' tab, and the edit mode.
    ''' </summary>
    Private Function AskMultiSelectAction(ByVal AnzKnoten As Integer, ByVal frwdjn As enumEditMode) As Integer

        Dim rspKopieVerschieben As Integer

        Try

            Dim dlg As New frmMultiselectAbfrage
            Dim Eintragstyp As String = LookupString(323326)
            Dim text_nur_datenbankelemente As Boolean = False
            ' Tabs not listed keep the default type word. For tabs that set
            ' text_nur_datenbankelemente, the copy warning omits the node count.
            Select Case ActiveTab

                Case SelectedTabNames.Mitarbeiter
                    Eintragstyp = LookupString(323301)
                Case SelectedTabNames.Nachunternehmer
                    Eintragstyp = LookupString(143231)
                Case SelectedTabNames.Arbeitsmittel, SelectedTabNames.Arbeitsmittel2
                    Eintragstyp = LookupString(3309)
                Case SelectedTabNames.PSA
                    Eintragstyp = LookupString(14166)
                Case SelectedTabNames.Gefahrstoff
                    Eintragstyp = LookupString(289740)
                Case SelectedTabNames.DokumenteFirma
                    Eintragstyp = LookupString(80269)
                    text_nur_datenbankelemente = True
                Case SelectedTabNames.Unfaelle
                    Eintragstyp = LookupString(323287)
                    text_nur_datenbankelemente = True
                Case SelectedTabNames.Unterweisungen
                    Eintragstyp = LookupString(254164)
                    text_nur_datenbankelemente = True
                Case SelectedTabNames.Schulungen
                    Eintragstyp = LookupString(253968)
                    text_nur_datenbankelemente = True
                Case SelectedTabNames.Gefaehrdungsbeurteilung
                    Eintragstyp = LookupString(285550)
                    text_nur_datenbankelemente = True
                Case SelectedTabNames.SiGePlanDirekt, SelectedTabNames.SiGePlanNeu, SelectedTabNames.SiGePlanClassic, SelectedTabNames.SiGePlanAlternative
                    Eintragstyp = LookupString(284856)
                    text_nur_datenbankelemente = True

                Case SelectedTabNames.Unterlagen

                    Eintragstyp = LookupString(43516)
                    text_nur_datenbankelemente = True

                Case SelectedTabNames.Vorank
                    Eintragstyp = LookupString(323294)
                    text_nur_datenbankelemente = True
                Case SelectedTabNames.Aushang
                    Eintragstyp = LookupString(323276)
                    text_nur_datenbankelemente = True
            End Select

            dlg.Text = LookupString(323122)
            dlg.lblWarning.Text = ""
            dlg.lblWarning2.Text = ""
            dlg.lblWarning3.Text = ""

            ' Copy mode picks one of two warning texts by text_nur_datenbankelemente. Move mode
            ' always uses the text that includes the count.
            If frwdjn = enumEditMode.CopyID Then
                dlg.btnAdd.Text = LookupString(323106)

                If text_nur_datenbankelemente = True Then
                    dlg.lblWarning.Text = LookupString(323197) & Eintragstyp & LookupString(323153)
                    dlg.lblWarning2.Text = LookupString(323148)
                Else
                    dlg.lblWarning.Text = LookupString(323468) & CType(AnzKnoten, String) & LookupString(29325) & Eintragstyp & LookupString(323574)
                    dlg.lblWarning2.Text = LookupString(323529)

                End If

            ElseIf frwdjn = enumEditMode.MoveID Then
                dlg.btnAdd.Text = LookupString(322709)
                dlg.lblWarning.Text = LookupString(323468) & CType(AnzKnoten, String) & LookupString(29325) & Eintragstyp & LookupString(322802)
                dlg.lblWarning2.Text = LookupString(322776)


            End If

            dlg.RadioButton4.Text = LookupString(739)
            dlg.ShowDialog()

            ' intErg holds the option picked in the dialog, which the caller handles as 1, 2 or 3.
            rspKopieVerschieben = dlg.intErg

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try

        ' If building or showing the dialog throws, the error is reported and the unassigned
        ' Integer 0 is returned.
        Return rspKopieVerschieben
    End Function
    ''' <summary>
    ''' Allows Move and Scroll for any payload and records whether Shift is held during the drag.
    ''' </summary>
    Private Sub UpdateDragEffect(
        ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Try
            If SkipNodeHandling = True Then Return

            e.Effect = DragDropEffects.Move Or DragDropEffects.Scroll
            If (e.KeyState And 4) = 4 Then
                ShiftKeyDown = True
            Else
                ShiftKeyDown = False
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs while the pointer moves over the tree. It scrolls near the edges, moves the LightBlue
    ''' highlight, and expands the node under the pointer.
    ''' </summary>
    Private Sub HighlightDropTarget(
        ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Try

            Dim p As Point
            Dim node As TreeNode
            Dim dragNode As TreeNode

            p = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

            ' Within 40 pixels of either edge, the tree scrolls one line per event. Example: with
            ' a height of 300, p.Y = 270 gives 310 > 300, so it scrolls down, while p.Y = 30
            ' scrolls up.
            If p.Y + 40.0F > NavigationTree.Height Then
                Const WM_VSCROLL As Integer = 277
                Const SB_LINEDOWN As Integer = 1
                WindowHelpers.SendMessageA(NavigationTree.Handle, WM_VSCROLL, SB_LINEDOWN, 1)
            Else
                If p.Y < 40.0F Then
                    Const WM_VSCROLL As Integer = 277
                    Const SB_LINEUP As Integer = 0
                    WindowHelpers.SendMessageA(NavigationTree.Handle, WM_VSCROLL, SB_LINEUP, 1)
                End If
            End If


            node = CType(sender, TreeView).GetNodeAt(p)

            If (e.KeyState And 4) = 4 Then
                ShiftKeyDown = True
            Else
                ShiftKeyDown = False
            End If

            If node IsNot Nothing Then node.BackColor = Color.LightBlue

            ' The previous highlight goes back to the window colour only when its tag differs from
            ' the new node's. Over empty space, the old highlight stays.
            If _dropHighlightNode IsNot Nothing And node IsNot Nothing Then
                If Not Integer.Parse(_dropHighlightNode.Tag.ToString) = Integer.Parse(node.Tag.ToString) _
                        Then _dropHighlightNode.BackColor = SystemColors.Window
            End If
            If node IsNot Nothing Then _dropHighlightNode = node
            dragNode = NavigationTree.SelectedNode

            ' GetData returns Nothing for an absent format, so nodes expand only when a tree node
            ' or grid payload is being dragged.
            If e.Data.GetData(LookupString(175622)) IsNot Nothing Or e.Data.GetData(LookupString(321905)) IsNot Nothing Then

                If node IsNot Nothing Then
                    If node.IsExpanded = False Then
                        node.Expand()
                    End If
                End If
            End If

            NavigationTree.Update()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try


    End Sub
    ''' <summary>
    ''' Removes the drop highlight, the same way the Finally block of DropNodeOnTree does.
    ''' </summary>
    Private Sub ClearDropHighlight(sender As Object, e As EventArgs)

        If _dropHighlightNode IsNot Nothing Then
            _dropHighlightNode.BackColor = SystemColors.Window
            _dropHighlightNode = Nothing
        End If

    End Sub

    Private Sub BeginNodeDrag(
        ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)

        Try

            ' The flag is set before the SkipNodeHandling check, so it is True even when no drag
            ' starts.
            _dragActive = True

            If SkipNodeHandling = True Then Return

            If CType(sender, TreeView).SelectedNode IsNot Nothing Then
                Dim obj As String = CType(sender, TreeView).SelectedNode.Tag.ToString

                ' Holding Shift skips the check that the selected node's tag fits the active tab.
                If Not ShiftKeyDown = True Then
                    If Not MatchesSelectedTab(obj) Then
                        MsgBox(LookupString(323002), MsgBoxStyle.Exclamation, LookupString(29299))
                        Exit Sub
                    End If
                End If

                ' The item passed to DoDragDrop is the payload the drop handler reads back as a
                ' TreeNode.
                DoDragDrop(e.Item, DragDropEffects.Move)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Owner-draws a node's text. Nodes in LISelKnoten get a filled highlight, and text colour
    ''' follows whether the node's ForeColor is the default or the locked colour.
    ''' </summary>
    Private Sub PaintTreeNode(ByVal sender As Object,
    ByVal e As DrawTreeNodeEventArgs)
        Try

            Dim font As Font = e.Node.NodeFont

            ' The text is measured with the node font, or the tree font when the node has none.
            ' The background then covers only the text width plus one pixel, not the full row.
            Dim g As Graphics = CType(sender, TreeView).CreateGraphics()

            Dim nodeTextBounds As Rectangle = e.Node.Bounds
            Dim nodeTextRect As Rectangle = e.Node.Bounds

            If font Is Nothing Then
                font = CType(sender, TreeView).Font
            End If
            Dim nodeTextSize As SizeF = g.MeasureString(e.Node.Text, font)
            g.Dispose()
            Dim nodeTextWidth As Integer = CInt(nodeTextSize.Width)
            nodeTextBounds.Size = New Size(nodeTextWidth + 1, nodeTextBounds.Height)
            ' The outline rectangle is one pixel shorter, because DrawRectangle paints one pixel
            ' beyond the given height.
            nodeTextRect.Size = New Size(nodeTextWidth + 1, nodeTextBounds.Height - 1)

            Dim nodeTextColor As Color = e.Node.ForeColor
            If nodeTextColor = DatabaseUpdater.DefaultNodeColor Then
                nodeTextColor = DatabaseUpdater.DefaultNodeColor
            End If

            ' Multi-selected nodes are filled with dgvColHlgt and get an outline when focused.
            ' Their text is white unless the node has the locked colour, which draws gray.
            If LISelKnoten.Contains(e.Node) Then
                Using itemBackgroundBrush As New SolidBrush(dgvColHlgt)
                    Dim nodeBackColor As Color = e.Node.BackColor

                    e.Graphics.FillRectangle(itemBackgroundBrush, nodeTextBounds)


                    If e.Node.IsSelected Then

                        Using focusPen As New Pen(dgvColHlgt)

                            e.Graphics.DrawRectangle(focusPen, nodeTextRect)
                        End Using
                    End If

                End Using

                Select Case nodeTextColor
                    Case DatabaseUpdater.DefaultNodeColor
                        e.Graphics.DrawString(e.Node.Text,
                                              font, Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top)
                    Case DatabaseUpdater.LockedNodeColor
                        e.Graphics.DrawString(e.Node.Text,
                                              font, Brushes.Gray, e.Node.Bounds.Left, e.Node.Bounds.Top)


                    Case Else
                        e.Graphics.DrawString(e.Node.Text,
                                              font, Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top)
                End Select

            Else
                ' A selected node outside LISelKnoten gets a white background, and any drawing
                ' error is ignored.
                If e.Node.IsSelected And Not LISelKnoten.Contains(e.Node) Then

                    Using itemBackgroundBrush As New SolidBrush(Color.White)
                        Try
                            e.Graphics.FillRectangle(itemBackgroundBrush, nodeTextBounds)
                        Catch ex As Exception

                        End Try

                    End Using
                End If


                ' Unhighlighted text is blue for the default node colour, gray for the locked
                ' colour, and black for all others.
                Select Case nodeTextColor
                    Case DatabaseUpdater.DefaultNodeColor
                        e.Graphics.DrawString(e.Node.Text,
                                              font, Brushes.Blue, e.Node.Bounds.Left, e.Node.Bounds.Top)

                    Case DatabaseUpdater.LockedNodeColor
                        e.Graphics.DrawString(e.Node.Text,
                                              font, Brushes.Gray, e.Node.Bounds.Left, e.Node.Bounds.Top)

                    Case Else
                        e.Graphics.DrawString(e.Node.Text, font, Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top)
                End Select

            End If


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, LookupString(29313))
        End Try
    End Sub


#End Region

End Class
