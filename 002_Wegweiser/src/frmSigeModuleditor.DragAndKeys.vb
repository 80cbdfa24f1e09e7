' Handles keyboard, focus, drag-and-drop and owner-drawing for the module editor form's tree and
' list controls. A drag starts in OnItemDrag. OnTreeDragOver highlights the hovered node and keeps
' it in SelectedNode. OnTreeDragDrop passes the pair to MoveNode when the first character of the
' target's Name matches that of the dragged node or of its parent. Enter and Leave handlers set
' flags that the DrawItem handlers read to choose the colour of a selected row. ExtendSelection
' fills _selectedNodes with a range of nodes, and OnDrawTreeNode paints the members of that list
' as highlighted.
#Region "Imports"

Imports lorreVel

#End Region

Partial Public Class frmSigeModuleditor
    Inherits Form

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Double-clicking ItemListBox2 shows message 175789 only when the list has one or more items;
    ''' on an empty list nothing happens.
    ''' </summary>
    Private Sub ShowEmptyListWarning(ByVal sender As Object, ByVal e As EventArgs) Handles ItemListBox2.DoubleClick
#Region "Code"
        If ItemListBox2.Items.Count > 0 Then
            MsgBox(ResourceStrings.LookupString(175789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End If
#End Region

    End Sub

    ''' <summary>
    ''' Delete removes the selected entries through DeleteSelectedEntries. Return shows the same
    ''' message as a double-click, again only on a non-empty list. Other keys pass through
    ''' untouched.
    ''' </summary>
    Private Sub OnListKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ItemListBox2.KeyDown
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"

        Select Case e.KeyCode
            Case Keys.Delete
                DeleteSelectedEntries()
            Case Keys.Return
                If ItemListBox2.Items.Count > 0 Then
                    MsgBox(ResourceStrings.LookupString(175789), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
        End Select

#End Region

    End Sub

    Private Sub OnKeyPressEnter(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles NameTextBox.KeyPress
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"

        ' Keys.Enter has the value 13, the carriage-return character that KeyPress reports for the
        ' Enter key.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.KeyChar = ChrW(48)
            ' Handled = True keeps the key out of the text box, so neither Enter nor the
            ' replacement character is typed. Moving focus to ModuleTree raises NameTextBox.Leave,
            ' which commits the name through CommitNameChange.
            e.Handled = True
            ModuleTree.Focus()
        End If
#End Region

    End Sub

    ''' <summary>
    ''' Runs when NameTextBox loses focus. SearchText holds the text captured by CaptureNameText,
    ''' untrimmed, and the current text is trimmed before the comparison. For example, SearchText
    ''' "Alpha" against a box holding " Alpha " compares equal, so no rename happens. SearchText
    ''' "Alpha " against a box holding "Alpha " compares "Alpha " with "Alpha", so TryRenameNode is
    ''' called.
    ''' </summary>
    Private Sub CommitNameChange(ByVal sender As Object, ByVal e As EventArgs) Handles NameTextBox.Leave
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        If ModuleTree.SelectedNode Is Nothing Then Exit Sub
        If Not String.Equals(SearchText, Trim(NameTextBox.Text)) Then

            ' When TryRenameNode returns False, focus goes back to the text box so the name can be
            ' corrected before leaving it again.
            If Not TryRenameNode(Trim(NameTextBox.Text), True, ModuleTree.SelectedNode) Then
                NameTextBox.Focus()

            End If
        End If
#End Region

    End Sub

    ''' <summary>
    ''' Records the text on entry as the baseline for CommitNameChange and OnEditorKeyDown.
    ''' </summary>
    Private Sub CaptureNameText(ByVal sender As Object, ByVal e As EventArgs) Handles NameTextBox.Enter
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"

        ' With no node selected, SearchText keeps its previous value. The Leave and KeyUp handlers
        ' then exit early on the same Nothing check.
        If ModuleTree.SelectedNode Is Nothing Then

            MsgBox(ResourceStrings.LookupString(175848), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub

        End If
        SearchText = NameTextBox.Text

#End Region

    End Sub

    Private Sub OnTreeDragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ModuleTree.DragDrop

        Try
            Dim selectedLB As String = ""
            Dim targetLB As String = ""
            Dim tempLB As String = ""
            ' The dropped node is read back by the type name under which OnItemDrag's DoDragDrop
            ' stored it.
            Dim topItem As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            ' Drag coordinates are screen-based and must be converted to tree client coordinates
            ' before GetNodeAt can find the node under the pointer.
            Dim pt As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            Dim itemHover As TreeNode = CType(sender, TreeView).GetNodeAt(pt)
            Dim selectedCase As Integer

            If itemHover Is Nothing Then
                MsgBox(ResourceStrings.LookupString(175736), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            ' Names are compared rather than references, so dropping onto the dragged node, or
            ' onto any node with the same Name, only clears the hover highlight.
            If itemHover.Name = topItem.Name Then
                SelectedNode.BackColor = SystemColors.Window
                Exit Sub
            End If
            ' The move kind is chosen from the first characters of the names. For example,
            ' dragging "|12" whose parent is "M3": onto "|7" gives case 0, onto "M5" gives case 1,
            ' and onto "X2" gives 1000, so no move. The Select tests selectedLB first, so when
            ' node and parent share a first character, case 0 wins.
            selectedLB = Mid(topItem.Name, 1, 1)
            ' A root node has no parent, so targetLB stays empty. Case 1 can then only match a
            ' hovered node whose Name is empty.
            If Not topItem.Parent Is Nothing Then
                targetLB = Mid(topItem.Parent.Name, 1, 1)
            End If
            tempLB = Mid(itemHover.Name, 1, 1)
            Select Case tempLB
                Case selectedLB
                    selectedCase = 0
                Case targetLB
                    selectedCase = 1
                Case Else
                    selectedCase = 1000
            End Select
            If selectedCase <> 1000 Then
                MoveNode(topItem, itemHover, selectedCase)
            End If
#Region "Code"

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        ' This clears the drop-target highlight left by OnTreeDragOver. It is reached only when
        ' the Try block finishes or throws; the same-name exit clears it itself.
        SelectedNode.BackColor = SystemColors.Window
#End Region

    End Sub

    ''' <summary>
    ''' Fires repeatedly while the pointer moves over the tree. Over empty space it exits and leaves
    ''' the last highlight in place.
    ''' </summary>
    Private Sub OnTreeDragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles ModuleTree.DragOver
        Dim targetPoint As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        Dim targetNode As TreeNode = CType(sender, TreeView).GetNodeAt(targetPoint)
        Dim dropNode As TreeNode = targetNode

        If dropNode Is Nothing Then Exit Sub

        dropNode.BackColor = Color.LightBlue
        ' The previous highlight is reset only when the names differ, so hovering the same node
        ' again keeps its colour.
        If SelectedNode IsNot Nothing Then
            If Not String.Equals(SelectedNode.Name, dropNode.Name) Then
                SelectedNode.BackColor = SystemColors.Window

            End If

        End If
        ' SelectedNode is the field that OnTreeDragDrop resets after a drop. Update repaints at
        ' once so the highlight follows the pointer during the drag.
        SelectedNode = dropNode
        ModuleTree.Update()

    End Sub

    Private Sub OnTreeDragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ModuleTree.DragEnter
        ' Copy matches the only effect offered by OnItemDrag. A drop is accepted only when the
        ' effect set here is among those offered.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub OnItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles ModuleTree.ItemDrag
        Dim dragNode As TreeNode
        dragNode = CType(e.Item, TreeNode)
        ' DoDragDrop does not return until the drop completes or is cancelled, so the DragOver and
        ' DragDrop handlers run inside this call.
        Me.DoDragDrop(e.Item, DragDropEffects.Copy)
    End Sub

    Private Sub OnAbilMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ItemListBox.MouseMove
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        Try
            ' Turns the pointer's Y into a list index. For example, with ItemHeight 16, TopIndex 3
            ' and Y 40: 40 \ 16 = 2, plus 3 gives row 5.
            Dim intIndex As Integer = e.Y \ ItemListBox.ItemHeight + ItemListBox.TopIndex
            If intIndex < ItemListBox.Items.Count Then
                ' ItemCount caches the last row given a tooltip, so SetToolTip is called only when
                ' the pointer moves to another row.
                If (ItemCount <> intIndex) Then
                    Dim bezArbeitsliste As AppGlobals.ComboItem = CType(ItemListBox.Items(intIndex), AppGlobals.ComboItem)
                    HelpTooltip.SetToolTip(ItemListBox, bezArbeitsliste.DisplayText)
                    ItemCount = intIndex

                End If
            Else
                ' Below the last item the fallback tooltip is set once per index. Moving further
                ' down changes the index and sets it again.
                If ItemCount = intIndex Then Exit Sub

                HelpTooltip.SetToolTip(ItemListBox, ResourceStrings.LookupString(181686))
                ItemCount = intIndex

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
#End Region

    End Sub

    Private Sub OnFormClosedSaveLocation(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Stores the window position in the frmSigeModul setting. Save writes it so the position
        ' is available after the application restarts.
        My.Settings.frmSigeModul = Me.Location
        My.Settings.Save()
    End Sub

    Private Sub OnHelpKeyPressed(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' F1 opens the PDF help for this form, using the form's Name as the key.
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")

        End If

    End Sub
    Private Sub OnHelpClicked(ByVal sender As Object, ByVal e As EventArgs) Handles VideoHelpButton.Click
        Hilfe.showFilm(Me.Name.ToString)

    End Sub

    Private Sub OnSuppressKeyPress(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ReadOnlyTextBox.KeyDown
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        ' Suppressing every key stops typing from changing ReadOnlyTextBox's text while still
        ' letting the box take focus.
        e.SuppressKeyPress = True

#End Region

    End Sub

    Private Sub OnLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles ModuleTree.BeforeLabelEdit
        ' Before a label edit starts, the selected node's Name is kept in ClipboardText and the
        ' tree's selection is cleared.
        Me.ClipboardText = ModuleTree.SelectedNode.Name
        ModuleTree.SelectedNode = Nothing
    End Sub

    Private Sub OnAbilLeave(ByVal sender As Object, ByVal e As EventArgs) Handles ItemListBox.Leave
#Region "Code"
        ' Clearing IsRenaming makes OnAbilDrawItem paint the still-selected row light blue instead
        ' of the system highlight once the list loses focus.
        IsRenaming = False

#End Region

    End Sub

    Private Sub OnEditorLeave(ByVal sender As Object, ByVal e As EventArgs)
#Region "Code"
        ' ShowAllEntries is true only between OnEditorEnter and this handler.
        ShowAllEntries = False
#End Region

    End Sub

    Private Sub OnAbkkLeave(ByVal sender As Object, ByVal e As EventArgs) Handles ItemListBox2.Leave

        IsImporting = False

    End Sub

    Private Sub OnEditorEnter(ByVal sender As Object, ByVal e As EventArgs)
#Region "Code"
        ShowAllEntries = True
#End Region

    End Sub

    Private Sub OnAbilEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ItemListBox.Enter
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        ' Set while ItemListBox has focus, so its selected row is drawn in the system highlight
        ' colour.
        IsRenaming = True

#End Region

    End Sub

    ''' <summary>
    ''' The background is drawn first and the selection fill over it, then the text, so the text
    ''' stays on top of the fill. The focus rectangle is drawn last.
    ''' </summary>
    Private Sub OnAbilDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles ItemListBox.DrawItem
        Try
            Dim someData As DrawItemEventArgs = e
            someData.DrawBackground()
            Dim tempitem As New SolidBrush(SystemColors.Highlight)
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                If IsRenaming Then
                    e.Graphics.FillRectangle(tempitem, e.Bounds)

                Else
                    e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                End If
            End If
            tempitem.Dispose()
            Using tempbrush As New SolidBrush(e.ForeColor)
                ' Index is -1 when the list has nothing to draw, and no text is drawn then.
                If e.Index > -1 Then
                    e.Graphics.DrawString(ItemListBox.GetItemText(ItemListBox.Items(e.Index)), e.Font, tempbrush, CType(e.Bounds, RectangleF))
                End If
            End Using

            e.DrawFocusRectangle()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same drawing order as OnAbilDrawItem for SourceListBox. Here IsCopying decides
    ''' between the system highlight and light blue.
    ''' </summary>
    Private Sub OnAbkhDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        Try
            Dim someData As DrawItemEventArgs = e
            someData.DrawBackground()
            Dim tempitem As New SolidBrush(SystemColors.Highlight)
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                If Me.IsCopying Then
                    e.Graphics.FillRectangle(tempitem, e.Bounds)

                Else
                    e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                End If
            End If
            tempitem.Dispose()
            Using tempbrush As New SolidBrush(e.ForeColor)
                If e.Index > -1 Then
                    e.Graphics.DrawString(SourceListBox.GetItemText(SourceListBox.Items(e.Index)), e.Font, tempbrush, CType(e.Bounds, RectangleF))
                End If
            End Using

            e.DrawFocusRectangle()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#Region " generate ToolTips "

    Private Sub OnAbkhMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
#Region "Declarations + Zuweisung"

#End Region

#Region "Code"
        Try
            Dim intIndex As Integer
            ' Uses the same row arithmetic as OnAbilMouseMove, with TreeLevel as the cache of the
            ' last row given a tooltip.
            intIndex = e.Y \ SourceListBox.ItemHeight + SourceListBox.TopIndex
            If intIndex < SourceListBox.Items.Count Then
                If (TreeLevel <> intIndex) Then
                    Dim bezArbeitsliste As String

                    bezArbeitsliste = CType(SourceListBox.Items(intIndex), AppGlobals.ComboItem).DisplayText
                    HelpTooltip.SetToolTip(SourceListBox, bezArbeitsliste)
                    TreeLevel = intIndex
                End If
            Else

                If TreeLevel = intIndex Then Exit Sub
                HelpTooltip.SetToolTip(SourceListBox, ResourceStrings.LookupString(176050))
                TreeLevel = intIndex
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

#End Region

    End Sub

#End Region

    Private Sub OnAbkkEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ItemListBox2.Enter
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"

        ' IsImporting stays true while ItemListBox2 has focus and is cleared in OnAbkkLeave.
        ' OnAbkkDrawItem reads it to pick the selection colour.
        IsImporting = True

#End Region

    End Sub
    ''' <summary>
    ''' Follows the same drawing order as OnAbilDrawItem for ItemListBox2, with IsImporting deciding
    ''' the fill colour.
    ''' </summary>
    Private Sub OnAbkkDrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles ItemListBox2.DrawItem
        Try
            Dim someData As DrawItemEventArgs = e
            someData.DrawBackground()
            Dim tempitem As New SolidBrush(SystemColors.Highlight)
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                If Me.IsImporting Then
                    e.Graphics.FillRectangle(tempitem, e.Bounds)

                Else
                    e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                End If
            End If
            tempitem.Dispose()
            Using tempbrush As New SolidBrush(e.ForeColor)
                If e.Index > -1 Then
                    e.Graphics.DrawString(ItemListBox2.GetItemText(ItemListBox2.Items(e.Index)), e.Font, tempbrush, CType(e.Bounds, RectangleF))
                End If
            End Using

            e.DrawFocusRectangle()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnFocusEditor(ByVal sender As Object, ByVal e As EventArgs)
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        ' Moves focus to PrimaryButton, which raises Leave on the control that had focus.
        Me.PrimaryButton.Focus()
#End Region

    End Sub

    Private Sub OnEditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NameTextBox.KeyUp
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        ' On release of Return, this runs the same check and rename as CommitNameChange, so a
        ' rename can happen without leaving the box.
        If e.KeyCode = Keys.Return Then
            If ModuleTree.SelectedNode Is Nothing Then Exit Sub
            If Not String.Equals(SearchText, Trim(NameTextBox.Text)) Then
                If Not TryRenameNode(Trim(NameTextBox.Text), True, ModuleTree.SelectedNode) Then
                    NameTextBox.Focus()

                End If
            End If
        End If
#End Region

    End Sub


    Private Sub OnContextHelp(ByVal sender As Object, ByVal e As EventArgs) Handles HelpButton.Click
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"
        lorreVel.Hilfe.pdfNamedDest(Me.Name)

#End Region

    End Sub

    Private Sub OnDrawTreeNode(ByVal sender As Object, ByVal e As DrawTreeNodeEventArgs) Handles ModuleTree.DrawNode
#Region "Declarations + Zuweisung"


        ' This separate Graphics only measures text. The Finally block disposes it because
        ' CreateGraphics hands it to the caller.
        Dim gr As Graphics = CType(sender, TreeView).CreateGraphics

#End Region

#Region "Code"
        Dim font As System.Drawing.Font = e.Node.NodeFont
        Try

            If font Is Nothing Then font = CType(sender, TreeView).Font
            ' "\n" in Visual Basic is a backslash followed by n, not a line break, and these two
            ' characters are removed from the node's Text itself.
            If e.Node.Text.Contains("\n") Then e.Node.Text = e.Node.Text.Replace("\n", "")

            Dim size As SizeF = gr.MeasureString(e.Node.Text, font)
            Dim width As Integer = CInt(size.Width)
            Dim b As Rectangle = e.Node.Bounds
            ' The fill spans the measured text width plus 7 pixels, not the node's full row.
            b.Size = New Size(width + 7, b.Height)
            Dim key As String = e.Node.Name
            Dim buchstabeKey As String = Mid(key, 1, 1)
            ' Nodes whose Name starts with "|" can be multi-selected, and _selectedNodes decides
            ' how they are painted. A node that is selected but not in the list gets a white fill
            ' and black text. A node in the list gets the highlight fill and white text, whether
            ' or not it is the tree's current selection.
            Select Case buchstabeKey
                Case "|"
                    If e.Node.IsSelected = True And Not _selectedNodes.Contains(e.Node) Then
                        Dim h As New SolidBrush(Drawing.Color.White)
                        Try
                            e.Graphics.FillRectangle(h, b)
                        Catch ex As Exception
                        Finally
                            h.Dispose()
                        End Try

                    End If
                    If e.Node.IsSelected = True And _selectedNodes.Contains(e.Node) Then
                        Dim h As New SolidBrush(SystemColors.Highlight)
                        Try
                            e.Graphics.FillRectangle(h, b)

                        Catch ex As Exception
                        Finally
                            h.Dispose()
                        End Try

                    End If
                    If e.Node.IsSelected = False And _selectedNodes.Contains(e.Node) Then
                        If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debug.WriteLine("letzte selektion " & e.Node.Text)
                        Dim h As New SolidBrush(SystemColors.Highlight)
                        Try
                            e.Graphics.FillRectangle(h, b)


                        Catch ex As Exception
                        Finally
                            h.Dispose()
                        End Try

                    End If

                    If _selectedNodes.Contains(e.Node) Then
                        e.Graphics.DrawString(e.Node.Text, font, Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top)
                    Else
                        e.Graphics.DrawString(e.Node.Text, font, Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top)
                    End If
                ' Other nodes use only the tree's own selection, with a highlight fill and white
                ' text when selected.
                Case Else
                    If e.Node.IsSelected = True Then
                        Dim myPen As Pen = New Pen(Drawing.Color.Black)
                        Dim h As New SolidBrush(SystemColors.Highlight)
                        e.Graphics.FillRectangle(h, b)
                        h.Dispose()
                        myPen.Dispose()
                        e.Graphics.DrawString(e.Node.Text, font, Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top)

                    Else
                        e.Graphics.DrawString(e.Node.Text, font, Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top)
                    End If
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            gr.Dispose()
        End Try
#End Region

    End Sub

    ''' <summary>
    ''' Builds a range selection between an anchor node, RootNode, and the tree's selected node.
    ''' When _selectedNodes is non-empty, its last entry becomes the anchor. The tree's selected
    ''' node is added last, so a following call anchors on it.
    ''' </summary>
    Private Sub ExtendSelection()
#Region "Declarations + Zuweisung"


#End Region

#Region "Code"

        Try
            If RootNode Is Nothing Then Exit Sub
            If _selectedNodes.Count > 0 Then
                RootNode = _selectedNodes.Item(_selectedNodes.Count - 1)
            End If
            Dim keyStart As String = RootNode.Name
            Dim BuchstabeKeyStart As String = Mid(keyStart, 1, 1)
            Select Case BuchstabeKeyStart
                Case "|"
                    ' Selecting the anchor itself exits before the list is cleared, so the earlier
                    ' selection stays.
                    If RootNode Is Nothing Or RootNode Is Me.ModuleTree.SelectedNode Then Exit Sub
                    Dim right As Rectangle = RootNode.Bounds
                    Dim top As Integer = right.Y
                    right = Me.ModuleTree.SelectedNode.Bounds
                    Dim bottom As Integer = right.Y
                    _selectedNodes.Clear()

                    ' Screen positions decide the direction. For example, with the anchor at Y 20
                    ' and the selected node at Y 80, the walk starts above the selected node and
                    ' climbs toward the anchor. Only visible nodes whose Name starts with "|" are
                    ' collected.
                    If top < bottom Then
                        Dim upNode As TreeNode = Me.ModuleTree.SelectedNode.PrevVisibleNode
                        ' The walk stops at the anchor node, the first root node or the start of
                        ' the tree. Matching is by reference, not by Text.
                        Do Until (upNode Is Nothing OrElse upNode Is RootNode OrElse upNode Is Me.ModuleTree.Nodes(0))
                            If Mid(upNode.Name, 1, 1) = "|" Then
                                _selectedNodes.Add(upNode)
                            End If
                            upNode = upNode.PrevVisibleNode
                        Loop

                    Else
                        Dim downNode As TreeNode = Me.ModuleTree.SelectedNode.NextVisibleNode
                        ' Going downward, the walk ends at the anchor node or the end of the
                        ' tree.
                        Do Until (downNode Is Nothing OrElse downNode Is RootNode)
                            If Mid(downNode.Name, 1, 1) = "|" Then
                                _selectedNodes.Add(downNode)
                            End If
                            downNode = downNode.NextVisibleNode
                        Loop
                    End If
                    ' The anchor goes in after the nodes in between. The Case Else exit leaves
                    ' _selectedNodes unchanged when the anchor is not a "|" node.
                    _selectedNodes.Add(RootNode)
                Case Else
                    Exit Sub
            End Select
            ' The tree's selected node is added without the "|" test applied to the nodes in
            ' between.
            _selectedNodes.Add(Me.ModuleTree.SelectedNode)


        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
#End Region

    End Sub
End Class
