' Handles the mouse, keyboard, drag-and-drop and owner-draw events of the module editor's lists,
' label text box and module tree. A node's level is the first character of its Name, and that
' digit controls both dropping and drawing: a drop goes through only onto a node whose level
' matches the dragged node or its former parent, and level-"5" nodes get range selection and
' highlighting through _selectedNodes. The text box renames the selected node: entering stores the
' current text in _savedLabel, and leaving or pressing Enter calls CommitNodeEdit only when the
' trimmed text differs from it. Each list has a focus flag, set on Enter and cleared on Leave,
' which its DrawItem handler reads to choose the colour for the selected row. Handlers without a
' Handles clause run only after being attached with AddHandler.
Partial Public Class frmSigeCL2Moduleditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A left click first runs the rule for the item that was already selected and then clears the
    ''' selection. Any other button only moves the selection to the row under the cursor.
    ''' </summary>
    Private Sub HandleListBoxMouseDown(sender As Object, e As MouseEventArgs) Handles ModuleListBox.MouseDown
        If e.Button = MouseButtons.Left Then
            ApplySelectedRule()
            ModuleListBox.ClearSelected()
        Else
            ' Selects an Item in the listbox if you right click
            Dim item As ListBox = DirectCast(sender, ListBox)
            ' Cursor.Position is in screen coordinates, so it is converted to list coordinates
            ' before the row lookup.
            Dim pnt As Point = item.PointToClient(Cursor.Position)
            Dim index As Integer = item.IndexFromPoint(pnt)
            ' IndexFromPoint returns -1 below the last row, and in that case the selection stays
            ' as it was.
            If Not index < 0 Then
                item.SelectedIndex = index
            End If
        End If

    End Sub
    ''' <summary>
    ''' The selected ComboItem's Value is converted through its string form to an Integer and passed
    ''' with AppGlobals.SecondaryConnection to RegelwerkAufruf. With no selection nothing happens. A
    ''' non-numeric Value makes CInt throw, and the catch reports that through jvErr.
    ''' </summary>
    Private Sub ApplySelectedRule()
        Try
            If ModuleListBox.SelectedItem IsNot Nothing Then
                Dim item As AppGlobals.ComboItem = ModuleListBox.SelectedItem

                Call lorreVel.clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(item.Value.ToString))
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The hint that a processing type must be chosen first appears only when SecondListBox has
    ''' items. An empty list stays silent.
    ''' </summary>
    Private Sub CheckListNotEmpty(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondListBox.DoubleClick

        If SecondListBox.Items.Count > 0 Then
            MsgBox("Zum Hinzufügen müssen Sie zuerst einen Bearbeitungstyp auswählen.", MsgBoxStyle.Information, "Hinweis")
        End If
    End Sub
    ''' <summary>
    ''' Delete calls ReportCaughtError. Return shows the same hint as a double-click, under the same
    ''' non-empty condition. All other keys pass through.
    ''' </summary>
    Private Sub HandleListKeyDown(sender As Object, e As KeyEventArgs) Handles SecondListBox.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ReportCaughtError()
            Case Keys.Return
                If SecondListBox.Items.Count > 0 Then
                    MsgBox("Zum Hinzufügen müssen Sie zuerst einen Bearbeitungstyp auswählen.", MsgBoxStyle.Information, "Hinweis")
                End If

        End Select
    End Sub

    Private Sub HandleLabelKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InputTextBox.KeyPress
        ' Enter is marked handled so the carriage return never reaches the text box. Moving focus
        ' to the tree then raises Leave, which commits the label through CommitLabelIfChanged.
        If e.KeyChar = ControlChars.Cr Then
            e.KeyChar = ChrW(48)
            e.Handled = True
            ModuleTree.Focus() 'Fokus zum Baum
        End If
    End Sub

    Private Sub CommitLabelIfChanged(sender As Object, e As EventArgs) Handles InputTextBox.Leave
        If ModuleTree.SelectedNode Is Nothing Then Exit Sub
        ' The baseline _savedLabel is stored untrimmed and compared with trimmed text. For
        ' example, a saved "Abc " against an unedited "Abc " compares "Abc " with "Abc", so a
        ' commit happens even though nothing was typed.
        If Not String.Equals(_savedLabel, Trim(InputTextBox.Text)) Then
            ' A False result from CommitNodeEdit puts focus back in the text box, so the user
            ' stays on the rejected text.
            If CommitNodeEdit(Trim(InputTextBox.Text), True, ModuleTree.SelectedNode) Then
            Else
                InputTextBox.Focus()
            End If

        End If

    End Sub


    ''' <summary>
    ''' Captures the baseline text for the change test on Leave and Enter. With no node selected,
    ''' the hint is shown and _savedLabel keeps its previous value.
    ''' </summary>
    Private Sub CaptureLabelText(sender As Object, e As EventArgs) Handles InputTextBox.Enter
        ' Fehlermeldung, wenn der Text geändert werden soll
        If ModuleTree.SelectedNode Is Nothing Then
            MsgBox("Zum Ändern der Bezeichnung muss zuerst ein Knoten ausgewählt werden.", MsgBoxStyle.Information, "Hinweis")
            Exit Sub
        Else
            _savedLabel = InputTextBox.Text
        End If

    End Sub

    '--------- ClipBoard Test -------------
    Private Sub HandleTreeDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ModuleTree.DragDrop

        ' The drop target's level decides the move type. Take a dragged node named "3…" whose
        ' parent is named "2…": a target named "3…" gives 0, a target named "2…" gives 1, and any
        ' other level gives 1000, which cancels the drop. Select Case takes the first match, so if
        ' the node and its parent share a level, 0 wins.
        Try
            Dim quellenNodeLvl As String = ""
            Dim alterParentNodeLvl As String = ""
            Dim targetNodelvl As String = ""
            Dim BTypLevel As Integer
            Dim ip_dv As TreeNode

            ' The key is the type's full name, which is the format a TreeNode payload from
            ' StartItemDrag is stored under.
            ip_dv = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            'Welcher Treeview ist das Ziel?
            Dim targetPoint As Point = DirectCast(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            ' DragEventArgs X and Y are screen coordinates, so they are converted to tree
            ' coordinates before the hit test.
            Dim targetNode As TreeNode = DirectCast(sender, TreeView).GetNodeAt(targetPoint)
            'Fehler wenn der User das Ziel nicht trifft oder auf sich selbst
            If targetNode Is Nothing Then
                MsgBox("Knoten kann nicht kopiert werden.", MsgBoxStyle.Information, "Hinweis")
                Exit Sub
            End If

            ' A drop onto any node with the same Name as the dragged one, including the node
            ' itself, does nothing.
            If targetNode.Name = ip_dv.Name Then Exit Sub

            'lvl des alten Nodes
            quellenNodeLvl = Mid(ip_dv.Name, 1, 1)
            'hat der Quellenknoten einen Parent
            If ip_dv.Parent Is Nothing Then
            Else
                ' For a root node this stays "", so the second case matches only a target whose
                ' Name is empty.
                alterParentNodeLvl = Mid(ip_dv.Parent.Name, 1, 1) 'Opa unter dem noch hinzugefügt wurde
            End If

            targetNodelvl = Mid(targetNode.Name, 1, 1)  'Elternnoten der hinzugefügt wurde
            Select Case targetNodelvl
                Case quellenNodeLvl
                    BTypLevel = 0
                Case alterParentNodeLvl
                    BTypLevel = 1
                Case Else
                    BTypLevel = 1000
            End Select

            ' Exit Try skips MoveTreeNode but still falls through to the highlight reset after End
            ' Try.
            If BTypLevel = 1000 Then Exit Try

            MoveTreeNode(ip_dv, targetNode, BTypLevel)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        ' Clears the light-blue mark left by HandleTreeDragOver after a move, a rejected level or
        ' a caught error. The Exit Sub paths above leave the mark in place.
        Me._highlightedNode.BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Marks the node under the cursor light blue and restores the window colour on the previously
    ''' marked node. Nodes are compared by Name, so the same node is not un-marked while the cursor
    ''' stays on it.
    ''' </summary>
    Private Sub HandleTreeDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ModuleTree.DragOver
        'Zuweisung des Targettree
        Dim targetPoint As Point = DirectCast(sender, TreeView).PointToClient(New Point(e.X, e.Y))
        Dim targetNode As TreeNode = DirectCast(sender, TreeView).GetNodeAt(targetPoint)
        If targetNode Is Nothing Then Exit Sub
        'Color change for the selected node
        targetNode.BackColor = Color.LightBlue
        If Not _highlightedNode Is Nothing Then
            If Not String.Equals(Me._highlightedNode.Name, targetNode.Name) Then
                Me._highlightedNode.BackColor = SystemColors.Window
            End If
        End If
        Me._highlightedNode = targetNode
        ' Update repaints right away so the mark follows the cursor during the drag.
        ModuleTree.Update()

    End Sub

    Private Sub HandleDragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles ModuleTree.DragEnter

        ' Every drag over the tree is offered Copy whatever its data. HandleTreeDragDrop decides
        ' what is actually accepted.
        e.Effect = DragDropEffects.Copy

    End Sub

    Private Sub StartItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles ModuleTree.ItemDrag

        Dim draggedNode As TreeNode = DirectCast(e.Item, TreeNode)

        ' The node itself is the drag payload that HandleTreeDragDrop reads back by its type name.
        DoDragDrop(e.Item, DragDropEffects.Copy)


    End Sub

    Private Sub UpdateListTooltip(sender As Object, e As MouseEventArgs) Handles ModuleListBox.MouseMove
        Try
            ' The row is derived from fixed row heights. For example, with ItemHeight 16, TopIndex
            ' 10 and e.Y 40, 40 \ 16 = 2, so the row is 12.
            Dim index As Integer = e.Y \ ModuleListBox.ItemHeight + ModuleListBox.TopIndex
            If index < ModuleListBox.Items.Count Then
                ' The tooltip is reset only when the hovered row changes, not on every mouse move.
                If Me._lastTreeHoverIndex <> index Then
                    Dim bea As AppGlobals.ComboItem = DirectCast(ModuleListBox.Items.Item(index), AppGlobals.ComboItem)
                    Me.HelpToolTip.SetToolTip(Me.ModuleListBox, bea.DisplayText)
                    Me._lastTreeHoverIndex = index
                Else
                End If
            Else
                ' Below the last row the fallback tooltip is set. Each further pixel row down
                ' still gives a new index and sets the text again.
                If Me._lastTreeHoverIndex <> index Then
                    Me.HelpToolTip.SetToolTip(Me.ModuleListBox, "Keine BTyp vorhanden")
                    Me._lastTreeHoverIndex = index
                Else
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Stores the window location in the frmSigeModul setting and saves it at once, so it persists
    ''' after the form closes.
    ''' </summary>
    Private Sub SaveFormPosition(sender As Object, e As FormClosedEventArgs)
        '---- GUI Settings Windows speichern
        With My.Settings
            .frmSigeModul = Me.Location
        End With : My.Settings.Save()
    End Sub

    Private Sub HandleHelpKey(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens help for this form, passing the form's Name and an empty second
                ' argument.
                lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End Select
    End Sub

    Private Sub ShowFilmHelp(sender As Object, e As EventArgs) Handles FilmPictureBox.Click
        'Open Movie
        Call lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub


    Private Sub SuppressKeyRepeat(sender As Object, e As KeyEventArgs) Handles IflListBox.KeyUp
        e.SuppressKeyPress = True
    End Sub

    Private Sub HandleLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles ModuleTree.BeforeLabelEdit
        With Me
            ' Before the tree's own label editing starts, the selected node's Name and the node
            ' itself (in _clipboardNode) are kept, and then the tree selection is cleared. The
            ' node comes from SelectedNode, not from e.Node.
            ._editedNodeName = Me.ModuleTree.SelectedNode.Name
        End With
        Me._clipboardNode = Me.ModuleTree.SelectedNode
        Me.ModuleTree.SelectedNode = Nothing
    End Sub

    Private Sub DeactivateListOneHighlight(sender As Object, e As EventArgs) Handles ModuleListBox.Leave
        ' Leaving ModuleListBox makes DrawListOneItem paint its selected row light blue instead of
        ' the highlight colour.
        Me._isListOneHighlighted = False

    End Sub
    Private Sub DeactivateSelectionFlag(sender As Object, e As EventArgs)
        Me._isSelectionActive = False
    End Sub
    Private Sub DeactivateListThreeHighlight(sender As Object, e As EventArgs) Handles SecondListBox.Leave
        ' _isCopying is SecondListBox's focus flag, read by DrawListThreeItem.
        Me._isCopying = False

    End Sub

    Private Sub ActivateSelectionFlag(sender As Object, e As EventArgs)
        Me._isSelectionActive = True
    End Sub

    Private Sub ActivateListOneHighlight(sender As Object, e As EventArgs) Handles ModuleListBox.Enter
        Me._isListOneHighlighted = True
    End Sub

    ''' <summary>
    ''' Draws ModuleListBox rows. A selected row gets the system highlight while the list has focus
    ''' and light blue otherwise, so the selection stays visible but muted after focus leaves. Text
    ''' is drawn in the row's foreground colour.
    ''' </summary>
    Private Sub DrawListOneItem(sender As Object, e As DrawItemEventArgs)
        Try
            With e
                Call .DrawBackground()
                Dim sbr As New SolidBrush(SystemColors.Highlight)
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    If _isListOneHighlighted Then
                        e.Graphics.FillRectangle(sbr, e.Bounds)
                    Else
                        e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                    End If
                Else
                End If
                Using br = New SolidBrush(e.ForeColor)
                    ' e.Index is -1 when there is no item to draw, so only the background and
                    ' focus rectangle are painted.
                    If e.Index > -1 Then
                        e.Graphics.DrawString(ModuleListBox.GetItemText(ModuleListBox.Items(e.Index)), e.Font, br, e.Bounds)
                    End If
                End Using
                Call .DrawFocusRectangle()
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Same drawing as DrawListOneItem, for PrimaryListBox. Here _isImporting decides between the
    ''' highlight colour and light blue.
    ''' </summary>
    Private Sub DrawListTwoItem(sender As Object, e As DrawItemEventArgs)
        Try
            With e
                Call .DrawBackground()
                Dim sbr As New SolidBrush(SystemColors.Highlight)
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    If _isImporting Then
                        e.Graphics.FillRectangle(sbr, e.Bounds)
                    Else
                        e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                    End If
                End If
                Using br = New SolidBrush(e.ForeColor)
                    If e.Index > -1 Then
                        e.Graphics.DrawString(PrimaryListBox.GetItemText(PrimaryListBox.Items(e.Index)), e.Font, br, e.Bounds)
                    End If
                End Using
                Call .DrawFocusRectangle()
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Sub

    ''' <summary>
    ''' Create Tooltip for lstSiFkt
    ''' </summary>
    Private Sub UpdateListTwoTooltip(sender As Object, e As MouseEventArgs)

        Try
            Dim bRetvalue As String
            Dim index As Integer
            ' Same row calculation as the module list.
            index = e.Y \ PrimaryListBox.ItemHeight + PrimaryListBox.TopIndex
            ' Same row calculation and change test as UpdateListTooltip. It has its own
            ' _lastListHoverIndex, so hovering one list does not suppress the other list's tooltip
            ' update.
            If index < PrimaryListBox.Items.Count Then
                If Me._lastListHoverIndex <> index Then
                    bRetvalue = DirectCast(PrimaryListBox.Items(index), AppGlobals.ComboItem).DisplayText
                    Me.HelpToolTip.SetToolTip(Me.PrimaryListBox, bRetvalue)
                    Me._lastListHoverIndex = index
                Else
                End If
            Else
                If Me._lastListHoverIndex <> index Then
                    Me.HelpToolTip.SetToolTip(Me.PrimaryListBox, "Keine Funktion vorhanden")
                    Me._lastListHoverIndex = index
                Else
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub ActivateListThreeHighlight(sender As Object, e As EventArgs) Handles SecondListBox.Enter
        Me._isCopying = True
    End Sub

    ''' <summary>
    ''' Same drawing as DrawListOneItem, for SecondListBox. The selected row's colour follows
    ''' _isCopying, which is set and cleared by the list's Enter and Leave handlers.
    ''' </summary>
    Private Sub DrawListThreeItem(sender As Object, e As DrawItemEventArgs) Handles SecondListBox.DrawItem
        Try
            With e
                Call .DrawBackground()
                Dim sbr As New SolidBrush(SystemColors.Highlight)
                If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                    If _isCopying Then
                        e.Graphics.FillRectangle(sbr, e.Bounds)
                    Else
                        e.Graphics.FillRectangle(Brushes.LightBlue, e.Bounds)
                    End If
                Else
                End If
                Using br = New SolidBrush(e.ForeColor)
                    If e.Index > -1 Then
                        e.Graphics.DrawString(SecondListBox.GetItemText(SecondListBox.Items(e.Index)), e.Font, br, e.Bounds)
                    End If
                End Using
                Call .DrawFocusRectangle()
            End With
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    Private Sub FocusKeyList(sender As Object, e As EventArgs)
        ' Moves focus to FirstButton.
        Me.FirstButton.Focus()
    End Sub

    Private Sub HandleEnterCommit(sender As Object, e As KeyEventArgs) Handles InputTextBox.KeyUp
        ' Same commit test as CommitLabelIfChanged, run when Enter is released in the text box.
        If e.KeyCode = Keys.Enter Then
            If ModuleTree.SelectedNode Is Nothing Then Exit Sub
            If Not String.Equals(_savedLabel, Trim(InputTextBox.Text)) Then
                If CommitNodeEdit(Trim(InputTextBox.Text), True, ModuleTree.SelectedNode) Then
                Else
                    InputTextBox.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub ShowFormHelp(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        ' Opens the help for this form, using only the form's Name.
        Call lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' drawing Tree
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DrawTreeNode(sender As Object, e As DrawTreeNodeEventArgs) Handles ModuleTree.DrawNode
        ' CreateGraphics is used only to measure text. All painting goes to e.Graphics.
        Dim g As Graphics = DirectCast(sender, TreeView).CreateGraphics
        Dim font As System.Drawing.Font = e.Node.NodeFont
        Dim stringBreite As Integer
        Dim fntgröße As SizeF

        Try
            ' If this line is missing it raises an stackoverflow
            If font Is Nothing Then font = DirectCast(sender, TreeView).Font
            ' Delete Text Lv1 InstNr in 
            If e.Node.Text.Contains(" - (") = True Then e.Node.Text = e.Node.Text.Replace(" - (", "")
            ' Measure the Textsize
            fntgröße = g.MeasureString(e.Node.Text, font)
            stringBreite = CInt(fntgröße.Width)
            ' change the size of the box for the eventArgs. because label size is for a lva not inst
            Dim recBounds As Rectangle = e.Node.Bounds
            ' The fill is sized to the measured text plus 7 pixels rather than the node's default
            ' bounds. For example, a width of 83.6 rounds to 84, giving a 91-pixel box.
            recBounds.Size = New Size(stringBreite + 7, recBounds.Height)
            Dim nme As String = e.Node.Name
            Dim sLvl As String = Mid(nme, 1, 1)
            ' for bearbeitungstypen in the Treeview. Else is for lva
            If sLvl <> "5" Then
                ' If Node is selected only regarding the size of the text *Text ist ausgewählt *blau
                If e.Node.IsSelected Then
                    Dim p As Pen = New Pen(Color.Black)
                    Dim brush As SolidBrush = New SolidBrush(System.Drawing.SystemColors.Highlight)
                    e.Graphics.FillRectangle(brush, recBounds)
                    brush.Dispose()
                    e.Graphics.DrawString(e.Node.Text, font, System.Drawing.Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top)

                Else
                    ' In every other case for lva draw the normal black text
                    e.Graphics.DrawString(e.Node.Text, font, System.Drawing.Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top)
                End If
            Else
                ' If Item is selected and not stammdatensatz vorhandedn
                If e.Node.IsSelected And Not _selectedNodes.Contains(e.Node) Then
                    Dim brush As SolidBrush = New SolidBrush(System.Drawing.Color.White)
                    Try
                        e.Graphics.FillRectangle(brush, recBounds)
                    Catch fillEx As Exception
                    Finally
                        brush.Dispose()
                    End Try
                End If
                'If Node is already selected draw a blue Text background for all text.
                If e.Node.IsSelected And _selectedNodes.Contains(e.Node) Then
                    Dim brush As SolidBrush = New SolidBrush(SystemColors.Highlight)
                    Try
                        e.Graphics.FillRectangle(brush, recBounds)
                    Catch fillEx As Exception
                    Finally
                        brush.Dispose()
                    End Try
                End If
                'If Node is in the selectedNodes-list draw a blue Text background for all text.
                If Not e.Node.IsSelected And _selectedNodes.Contains(e.Node) Then

                    ' The debug line is written only while a debugger is attached.
                    If Debugger.IsAttached = True Then
                        Debug.WriteLine("Gruppenstamm gefunden: " & e.Node.Text)
                    End If
                    Dim brush As SolidBrush = New SolidBrush(SystemColors.Highlight)
                    Try
                        e.Graphics.FillRectangle(brush, recBounds)
                    Catch fillEx As Exception
                    Finally
                        brush.Dispose()
                    End Try

                End If
                ' Draw the NodeText white if Stamm in the List
                If _selectedNodes.Contains(e.Node) Then
                    e.Graphics.DrawString(e.Node.Text, font, System.Drawing.Brushes.White, e.Node.Bounds.Left, e.Node.Bounds.Top)
                Else
                    ' Draw the NodeText black if not in List in every other case
                    e.Graphics.DrawString(e.Node.Text, font, System.Drawing.Brushes.Black, e.Node.Bounds.Left, e.Node.Bounds.Top)
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds _selectedNodes as the level-5 nodes between the anchor and the currently selected
    ''' node. When the list is not empty, its last entry becomes the anchor. Because each run adds
    ''' SelectedNode last, the next range starts from the node selected in the previous run.
    ''' </summary>
    Private Sub ExtendNodeSelection()

        Try
            If _anchorNode Is Nothing Then Exit Sub
            If _selectedNodes.Count > 0 Then
                Me._anchorNode = _selectedNodes(_selectedNodes.Count - 1) 'Last node in List -> last entered
            End If
            ' blue Font Text for LV5 ? dann return sonst
            Dim nodeName As String = _anchorNode.Name
            Dim nodeLevel As String = Mid(nodeName, 1, 1)
            ' Range selection applies only when the anchor is a level-5 node.
            If nodeLevel <> "5" Then Exit Sub
            ' Routine has been invoked by the 'selected' node, nothing needs to be done
            If _anchorNode Is Nothing Or _anchorNode Is ModuleTree.SelectedNode Then Exit Sub
            ' get the location of the nodes
            Dim r As Rectangle = _anchorNode.Bounds
            Dim node1Y As Integer = r.Y
            r = ModuleTree.SelectedNode.Bounds
            Dim node2Y As Integer = r.Y
            ' clear the bounding list
            _selectedNodes.Clear()
            'Check which node is higher on the TreeView
            If node1Y < node2Y Then
                'start node is higher in TreeView
                Dim CurrentNode As TreeNode = ModuleTree.SelectedNode.PrevVisibleNode
                ' The walk goes upward from just above the selected node and stops at the first
                ' node whose Text equals the anchor's, or at the first root's Text. For example,
                ' with visible order A(5), B(5), C(4), D(5), anchor A and D selected: C is
                ' skipped, B is added, and the walk stops at A, giving B, A, D.
                While Not String.Equals(CurrentNode.Text, _anchorNode.Text) And Not String.Equals(CurrentNode.Text, Me.ModuleTree.Nodes(0).Text)
                    If Mid(CurrentNode.Name, 1, 1) = "5" Then _selectedNodes.Add(CurrentNode)
                    CurrentNode = CurrentNode.PrevVisibleNode
                End While
            Else
                'start node is lower on the TreeView
                Dim currentNode As TreeNode = ModuleTree.SelectedNode.NextVisibleNode
                ' The downward walk also stops on a Text match with the anchor, so a node in
                ' between with the same text ends the range early.
                While Not String.Equals(currentNode.Text, _anchorNode.Text)
                    If Mid(currentNode.Name, 1, 1) = "5" Then _selectedNodes.Add(currentNode)
                    currentNode = currentNode.NextVisibleNode
                End While
            End If
            ' include the start node in the selection
            _selectedNodes.Add(_anchorNode)
            ' include the selected node
            _selectedNodes.Add(ModuleTree.SelectedNode)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
