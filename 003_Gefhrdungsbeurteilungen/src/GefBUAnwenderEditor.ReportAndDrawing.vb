' Handles the editor form's report export, its custom tree drawing and multi-selection, and the
' per-node flags and link values edited for a selection of level-5 tree nodes. Selection state
' lives in _selectedNodes and _anchorNode: SelectRangeToNode fills the list, DrawNodeWithHighlight
' paints its members, and the flag handlers, CollectTagNames and DeleteMissingEntries each iterate
' it. CollectTagNames fills _measureValues with one GefBUMassnahmenwerte per selected node and
' returns the link values shared by all of them, a list that DeleteMissingEntries can take as the
' set of links to keep. Database access goes through DBDaten objects on MainConnection, and every
' catch block here hands the exception to jvErr. Helper switches on native double buffering for a
' control through a window message.
Imports System.Runtime.InteropServices
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared
Imports sh = lorreVel.Hilfe

Partial Public Class GefBUAnwenderEditor
    Inherits System.Windows.Forms.Form

#Region "Abfrage vorhandene Daten"
#End Region

#Region "Variablen"

#End Region

    ''' <summary>
    ''' Builds a two-table DataSet for the selected tree node and passes it to the report designer;
    ''' the node's Tag is appended as the key into both queries, so a tree with no selected node
    ''' fails on SelectedNode and ends in jvErr.
    ''' </summary>
    Private Sub ExportReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles ModifyPrintButton.Click
        Dim excludedColumns As List(Of String) = New List(Of String)
        Try
            Dim tables As List(Of DataTable) = New List(Of DataTable)
            Dim reportBuilder As clsBerichteKreieren = New clsBerichteKreieren(GefGlobales.gRepDef, GefGlobales.gUserDocpath)
            Dim mainData As New DBDaten(MainConnection)
            Dim groupData As New DBDaten(MainConnection)
            Dim mainSql As String = ""
            mainSql = StringTable.aya(30429)
            mainSql = mainSql & StringTable.aya(28676)
            mainSql = mainSql & StringTable.aya(29549) & GefBaum.SelectedNode.Tag.ToString
            mainSql = mainSql & StringTable.aya(16529)
            mainData.HoleDaten(mainSql, True, False)
            Dim groupSql As String = StringTable.aya(29582)
            groupSql = groupSql & StringTable.aya(28419) & GefBaum.SelectedNode.Tag.ToString
            groupSql = groupSql & StringTable.aya(28463)
            groupData.HoleDaten(groupSql, True, False)
            ' Adds a column to the group table that the query did not return, with its type
            ' resolved from a type-name string; if Type.GetType cannot resolve it, the Add call
            ' fails and the whole export stops in the catch.
            groupData.Tabelle.Columns.Add(StringTable.aya(6578), Type.GetType(StringTable.aya(11273)))
            mainData.Tabelle.TableName = StringTable.aya(31948)
            groupData.Tabelle.TableName = StringTable.aya(31998)
            Dim reportData As DataSet = New DataSet
            reportData.Tables.Add(mainData.Tabelle)
            reportData.Tables.Add(groupData.Tabelle)
            ' The DataSet was created just above, so it starts with no relations and the relation
            ' is always added here.
            If reportData.Relations.Count = 0 Then
                ' Relations.Add with two columns also creates constraints by default, so every key
                ' value in the group table must exist in the main table or this line throws and
                ' the export ends in jvErr.
                reportData.Relations.Add(StringTable.aya(8204), mainData.Tabelle.Columns(StringTable.aya(31972)), groupData.Tabelle.Columns(StringTable.aya(5579)))
            End If
            Dim columnTable As Hashtable = New Hashtable
            ' These column names are handed to DesignMitDataset together with the DataSet, as
            ' columns to leave out of the report design.
            excludedColumns.Add(StringTable.aya(11593))
            excludedColumns.Add(StringTable.aya(6734))
            excludedColumns.Add(StringTable.aya(11645))
            excludedColumns.Add(StringTable.aya(11666))
            excludedColumns.Add(StringTable.aya(11768))
            excludedColumns.Add(StringTable.aya(11730))
            excludedColumns.Add(StringTable.aya(32559))
            excludedColumns.Add(StringTable.aya(6805))
            reportBuilder.DesignMitDataset(reportData, excludedColumns, GefGlobales.gStrMisc)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the checkbox state as 1 or 0 into one flag column of the row for each node in
    ''' _selectedNodes, creating the row when a node has none yet; it only runs when the focused
    ''' tree node sits at level 5.
    ''' </summary>
    Private Sub ApplyFlagToSelectedNodes(ByVal sender As Object, ByVal e As EventArgs) Handles InstructionCheck.Click
        Try
            If GefBaum.SelectedNode.Level <> 5 Then Exit Sub
            Dim nodeData As New DBDaten(MainConnection)
            Dim found As Boolean
            For Each node As TreeNode In _selectedNodes
                ' The same DBDaten object is reloaded for each node, so Rows(0) below always
                ' refers to the current node's row.
                found = nodeData.HoleDaten(StringTable.aya(19964) & CInt(node.Tag).ToString, True, False)
                ' No row yet for this node: a new row keyed by the node's Tag is added so the flag
                ' can be set and saved as an insert.
                If nodeData.AnzahlZeilen = 0 Then
                    Dim newRow As DataRow = nodeData.Tabelle.NewRow
                    newRow(StringTable.aya(5507)) = node.Tag
                    nodeData.Tabelle.Rows.Add(newRow)
                End If
                If InstructionCheck.Checked Then nodeData.Tabelle.Rows(0)(StringTable.aya(6095)) = 1 Else nodeData.Tabelle.Rows(0)(StringTable.aya(6095)) = 0
                nodeData.Speichern("", Nothing)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ApplyFlagToSelectedNodes but for a different flag column and only for the
    ''' focused node, not for the whole multi-selection.
    ''' </summary>
    Private Sub ApplyOperationFlagToNode(ByVal sender As Object, ByVal e As EventArgs) Handles OperatorCheck.Click
        Try
            If GefBaum.SelectedNode.Level <> 5 Then Exit Sub
            Dim nodeData As New DBDaten(MainConnection)
            Dim found As Boolean = nodeData.HoleDaten(StringTable.aya(19964) & CInt(GefBaum.SelectedNode.Tag).ToString, True, False)
            Dim newRow As DataRow
            If nodeData.AnzahlZeilen = 0 Then
                newRow = nodeData.Tabelle.NewRow
                newRow(StringTable.aya(5507)) = GefBaum.SelectedNode.Tag
                nodeData.Tabelle.Rows.Add(newRow)
            End If
            If OperatorCheck.Checked Then nodeData.Tabelle.Rows(0)(StringTable.aya(6143)) = 1 Else nodeData.Tabelle.Rows(0)(StringTable.aya(6143)) = 0
            nodeData.Speichern("", Nothing)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    Private Sub OpenHelpOnF1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then 'F1 (=112)
            sh.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    ''' <summary>
    ''' Shows a fixed message box when the help picture is clicked; the text and caption both come
    ''' from StringTable.
    ''' </summary>
    Private Sub ShowAboutMessage(ByVal sender As Object, ByVal e As EventArgs) Handles picF1.Click
        Try
            MsgBox(StringTable.aya(15047), MsgBoxStyle.OkOnly, StringTable.aya(13649))
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Both lists share this handler and the LastIndex field, so the tooltip text is only replaced
    ''' when the pointer moves onto a different row index.
    ''' </summary>
    Private Sub ShowItemTooltipOnMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RgwList.MouseMove, YellowFolderList.MouseMove
        Try
            Dim hoverList As ListBox
            Dim pair As GefGlobales.ValueDescriptionPair
            If sender Is RgwList Then
                hoverList = RgwList
            Else
                hoverList = YellowFolderList
            End If
            ' Row under the pointer from its Y position: with e.Y = 37, ItemHeight = 15 and
            ' TopIndex = 4, integer division gives 2, so the index is 6.
            Dim index As Integer = (e.Y \ hoverList.ItemHeight) + hoverList.TopIndex
            If index > -1 Then
                If index < hoverList.Items.Count Then
                    If LastIndex = index Then
                        Exit Sub
                    Else
                        ' Each list item is cast to ValueDescriptionPair, so any other item type
                        ' here throws and is reported through jvErr.
                        pair = CType(hoverList.Items(index), GefGlobales.ValueDescriptionPair)
                        'Beschreibung als ToolTip-Text verwenden
                        HintProvider.SetToolTip(hoverList, pair.Description)
                        Cursor = Cursors.Hand
                    End If
                    LastIndex = index
                Else
                    If LastIndex = index Then
                        Exit Sub
                    End If
                    LastIndex = index
                    Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws each tree node: only visible nodes under an expanded parent are painted, and the
    ''' background covers just the measured text width rather than the whole row.
    ''' </summary>
    Private Sub DrawNodeWithHighlight(ByVal sender As Object, ByVal e As DrawTreeNodeEventArgs) Handles GefBaum.DrawNode
        ' This Graphics object is only used for MeasureString; it is disposed in Finally, which
        ' also runs on the early Exit Sub paths.
        Dim nodeGraphics As System.Drawing.Graphics = CType(sender, TreeView).CreateGraphics()
        Dim textSize As System.Drawing.SizeF
        Dim textWidth As Integer
        Dim nodeFont As System.Drawing.Font = e.Node.NodeFont
        Dim textColor As System.Drawing.Color
        Dim fillColor As System.Drawing.Color
        Try
            If e.Node.IsVisible Then
                Dim parentNode As TreeNode = e.Node.Parent
                If parentNode IsNot Nothing Then
                    If Not e.Node.Parent.IsExpanded Then Exit Sub
                End If
                If nodeFont Is Nothing Then
                    nodeFont = CType(sender, System.Windows.Forms.TreeView).Font
                End If
                ' A marker substring is stripped from the node text before measuring, changing the
                ' node's stored Text as well as what is drawn.
                If e.Node.Text.Contains(StringTable.aya(10836)) Then
                    e.Node.Text = e.Node.Text.Replace(StringTable.aya(10836), "")
                End If
                textSize = nodeGraphics.MeasureString(e.Node.Text, nodeFont)
                textWidth = CInt(textSize.Width)
                Dim textBounds As Rectangle
                textBounds = e.Node.Bounds
                ' Width is the measured text width truncated to Integer plus one pixel, e.g. 83.6
                ' becomes 84 wide, with the node's own height kept.
                textBounds.Size = New Size(textWidth + 1, textBounds.Height)
                textColor = Drawing.Color.Black
                fillColor = Drawing.Color.White
                'Hintergrund einfärben
                If _selectedNodes.Contains(e.Node) Or e.Node.IsSelected = True Then
                    If CType(sender, System.Windows.Forms.TreeView).Focused Then
                        fillColor = dgvColHlgt
                        If e.Node.IsSelected = True Then
                            fillColor = dgvColHlgt
                            textColor = Drawing.Color.White
                        End If
                    Else
                        fillColor = dgvCol2ndHlgt
                        textColor = Drawing.Color.Black
                    End If
                End If
                Using fillBrush As New SolidBrush(fillColor)
                    e.Graphics.FillRectangle(fillBrush, textBounds)
                End Using
            Else
                Exit Sub
            End If
            Using textBrush As New SolidBrush(textColor)
                e.Graphics.DrawString(e.Node.Text, nodeFont, textBrush, e.Node.Bounds.Left, e.Node.Bounds.Top)
            End Using
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        Finally
            nodeGraphics.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shift marks the form dirty; Ctrl sets DataLoaded and clears the detail lists, info text and
    ''' both checkboxes and disables BestGroup.
    ''' </summary>
    Private Sub TrackModifierKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GefBaum.KeyDown
        Select Case e.KeyCode
            Case Keys.ShiftKey
                Me._isDirty = True
            Case Keys.ControlKey
                DataLoaded = True
                RgwList.Items.Clear()
                YellowFolderList.Items.Clear()
                InfoTextBox.Text = ""
                InstructionCheck.Checked = False
                OperatorCheck.Checked = False
                BestGroup.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Replaces _selectedNodes with the level-5 visible nodes lying between the anchor and the
    ''' target node, the target defaulting to the focused tree node.
    ''' </summary>
    Private Sub SelectRangeToNode(Optional ByVal node As TreeNode = Nothing)
        Try
            Dim targetNode As TreeNode
            If node IsNot Nothing Then
                targetNode = node
            Else
                targetNode = GefBaum.SelectedNode
            End If
            ' Without an anchor no range can be built; when a selection already exists its last
            ' entry becomes the anchor, so each range starts from the previously added target.
            If _anchorNode Is Nothing Then
                Exit Sub
            Else
                If _selectedNodes.Count > 0 Then
                    _anchorNode = _selectedNodes(_selectedNodes.Count - 1)
                End If
            End If
            If _anchorNode.Level <> 5 Then Exit Sub
            If _anchorNode Is Nothing Or _anchorNode Is targetNode Then Exit Sub
            ' Screen Y positions decide the walk direction: an anchor at Y = 40 and a target at Y
            ' = 100 means the anchor is above, so the walk goes upward from the target.
            Dim anchorY As Integer = _anchorNode.Bounds.Y 'zuletzt ausgewählte Node
            Dim targetY As Integer = targetNode.Bounds.Y 'Ziel-Node
            _selectedNodes.Clear()
            Dim currentNode As TreeNode
            If anchorY < targetY Then
                currentNode = targetNode.PrevVisibleNode
                ' Nodes are matched by Text, so the upward walk ends at the first visible node
                ' whose text equals the anchor's text or the first root node's text.
                Do While Not String.Equals(currentNode.Text, _anchorNode.Text) And Not String.Equals(currentNode.Text, GefBaum.Nodes(0).Text)
                    If currentNode.Level = 5 Then
                        _selectedNodes.Add(currentNode)
                    End If
                    currentNode = currentNode.PrevVisibleNode
                Loop
            Else
                currentNode = targetNode.NextVisibleNode
                ' The downward walk has only the anchor-text check, so it relies on a node with
                ' that text following the target among the visible nodes.
                Do Until String.Equals(currentNode.Text, _anchorNode.Text)
                    If currentNode.Level = 5 Then
                        _selectedNodes.Add(currentNode)
                    End If
                    currentNode = currentNode.NextVisibleNode
                Loop
            End If
            ' Anchor and target are appended last, which makes the target the final entry and thus
            ' the anchor for the next range selection.
            _selectedNodes.Add(_anchorNode)
            _selectedNodes.Add(targetNode)
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the links and the flag row of every selected node, fills _measureValues per node, and
    ''' returns the link values, as strings, that all selected nodes have in common; with no
    ''' selection it returns an empty list.
    ''' </summary>
    Private Function CollectTagNames() As List(Of String)
        Dim commonLinks As List(Of String) = New List(Of String)
        Dim currentLinks As List(Of String) = New List(Of String)
        Dim missingLinks As List(Of String) = New List(Of String)
        Dim result As List(Of String) = commonLinks
        Dim linkData As New DBDaten(MainConnection)
        Dim nodeData As New DBDaten(MainConnection)
        Dim isFirstPass As Boolean = True
        Dim flagValue As Boolean
        Try
            Dim linkValues As List(Of Integer) = New List(Of Integer)
            Dim values As GefBUMassnahmenwerte
            ' _measureValues is rebuilt from scratch on each call and receives one entry per
            ' selected node, keyed by the node's Tag.
            _measureValues.Clear()
            For Each node As TreeNode In _selectedNodes
                linkData.HoleDaten(StringTable.aya(28542) & CInt(node.Tag).ToString, True, False)
                nodeData.HoleDaten(StringTable.aya(19964) & CInt(node.Tag).ToString, True, False)
                linkValues = New List(Of Integer)
                values = New GefBUMassnahmenwerte
                'Linkwerte einlesen
                For Each row As DataRow In linkData.Tabelle.Rows
                    linkValues.Add(CInt(row(StringTable.aya(4564)).ToString))
                Next
                values.Linkwerte = linkValues
                'Angabetext etc. einlesen wenn vorhanden

                values.Angabetext = ""
                values.Betriebsanw = False
                values.Unterw = False
                If nodeData.AnzahlZeilen > 0 Then
                    ' The first node with a data row sets the reference text and flags; a missing
                    ' database value counts as False.
                    If _measureValues.Count = 0 Then
                        'Ersten Wert speichern, auch ohne angeklickt worden zu sein
                        values.Angabetext = nodeData.Tabelle.Rows(0)(StringTable.aya(6073)).ToString
                        If nodeData.Tabelle.Rows(0)(StringTable.aya(6143)) Is DBNull.Value Then
                            values.Betriebsanw = False
                        Else
                            values.Betriebsanw = CBool(nodeData.Tabelle.Rows(0)(StringTable.aya(6143)))
                        End If
                        If nodeData.Tabelle.Rows(0)(StringTable.aya(6095)) Is DBNull.Value Then
                            values.Unterw = False
                        Else
                            values.Unterw = CBool(nodeData.Tabelle.Rows(0)(StringTable.aya(6095)))
                        End If
                    ElseIf _selectedNodes.Count > 1 Then
                        If Not nodeData.Tabelle.Rows(0)(StringTable.aya(6073)).ToString = _measureValues.ElementAt(0).Value.Angabetext Then
                            _measureValues.ElementAt(_measureValues.Count - 1).Value.Angabetext = ""
                        End If
                        If nodeData.Tabelle.Rows(0)(StringTable.aya(19510)) Is DBNull.Value Then
                            flagValue = False
                        Else
                            flagValue = CBool(nodeData.Tabelle.Rows(0)(StringTable.aya(19510)))
                        End If
                        If Not flagValue = _measureValues.ElementAt(0).Value.Betriebsanw Then
                            _measureValues.ElementAt(_measureValues.Count - 1).Value.Betriebsanw = False
                        End If
                        values.Betriebsanw = _measureValues.ElementAt(_measureValues.Count - 1).Value.Betriebsanw

                        If nodeData.Tabelle.Rows(0)(StringTable.aya(19462)) Is DBNull.Value Then
                            flagValue = False
                        Else
                            flagValue = CBool(nodeData.Tabelle.Rows(0)(StringTable.aya(19462)))
                        End If
                        If Not flagValue = _measureValues.ElementAt(0).Value.Unterw Then
                            _measureValues.ElementAt(_measureValues.Count - 1).Value.Unterw = False
                        End If
                        values.Unterw = _measureValues.ElementAt(_measureValues.Count - 1).Value.Unterw
                    End If
                End If
                _measureValues.Add(CInt(node.Tag), values)

                'erster Durchlauf verlangt Hinzufügen aller Linkwerte
                If isFirstPass Then
                    For Each row As DataRow In linkData.Tabelle.Rows
                        Dim linkValue As Integer = CInt(row(StringTable.aya(4564)).ToString)
                        commonLinks.Add(row(StringTable.aya(4564)).ToString)
                    Next
                    isFirstPass = False
                Else
                    currentLinks.Clear()
                    For Each row As DataRow In linkData.Tabelle.Rows
                        currentLinks.Add(row(StringTable.aya(4564)).ToString) 'Massnahmen aus neuestem Dataset einlesen 
                    Next
                    For Each link As String In commonLinks
                        If Not currentLinks.Contains(link) Then
                            missingLinks.Add(link)
                        End If
                    Next
                    ' missingLinks is never cleared, so values removed in an earlier pass are
                    ' removed again; List.Remove just returns False for an absent item.
                    For Each link As String In missingLinks
                        commonLinks.Remove(link)
                    Next
                End If
            Next
            result = commonLinks
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
        ' On an exception the list gathered so far is still returned, because result refers to the
        ' same list object as commonLinks.
        Return result
    End Function

    ''' <summary>
    ''' For each selected node, runs a command with the node's Tag and the link value for each of
    ''' its link rows whose value, as a string, is not in keepLinks; the string form matches the
    ''' list CollectTagNames returns.
    ''' </summary>
    Private Sub DeleteMissingEntries(ByVal keepLinks As List(Of String))
        Try
            Dim groupData As New DBDaten(MainConnection)
            Dim linkIds = New List(Of Integer)
            Dim commandData As New DBDaten(MainConnection)
            Dim linkValue As Integer = 0
            For Each node As TreeNode In _selectedNodes
                groupData.HoleDaten(StringTable.aya(28604) & CInt(node.Tag).ToString, True, False)
                For i As Integer = 0 To groupData.Tabelle.Rows.Count - 1
                    linkValue = CInt(groupData.Tabelle.Rows(i)(StringTable.aya(4564)).ToString)
                    If Not keepLinks.Contains(groupData.Tabelle.Rows(i)(StringTable.aya(4564)).ToString) Then
                        commandData.pfcSqlCmd(StringTable.aya(28670) & CInt(node.Tag).ToString & StringTable.aya(28165) & linkValue.ToString, False)
                    End If
                Next
            Next
            linkValue = 0
        Catch ex As Exception
            jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the combo box passes its text to NodeAéndern for the focused tree node.
    ''' </summary>
    Private Sub OnSearchClick(ByVal sender As Object, ByVal e As EventArgs) Handles MassEntryCombo.Leave
        NodeAéndern(MassEntryCombo.Text, True, GefBaum.SelectedNode)
    End Sub

    ''' <summary>
    ''' _isLoaded is set before BuildAndShowReport is called.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs) Handles DebugButton.Click
        _isLoaded = True
        BuildAndShowReport()
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it only runs where it is wired up elsewhere, and it
    ''' does nothing unless EntryCombo still has focus.
    ''' </summary>
    Private Sub OnFilterLeave(ByVal sender As Object, ByVal e As EventArgs)
        If EntryCombo.Focused Then NodeAéndern(EntryCombo.Text, True, GefBaum.SelectedNode)
    End Sub

    Private Sub RefreshTreeView(ByVal sender As Object, ByVal e As EventArgs) Handles GefBaum.Leave
        GefBaum.Refresh()
    End Sub

    ''' <summary>
    ''' Repainting on enter and leave redraws the owner-drawn highlight colours, which depend on
    ''' whether the tree has focus.
    ''' </summary>
    Private Sub FocusAndRefreshTree(ByVal sender As Object, ByVal e As EventArgs) Handles GefBaum.Enter
        GefBaum.Focus()
        GefBaum.Refresh()
    End Sub

    ''' <summary>
    ''' Resets the hand cursor set by ShowItemTooltipOnMove when the pointer leaves either list.
    ''' </summary>
    Private Sub ResetCursor(ByVal sender As Object, ByVal e As EventArgs) Handles RgwList.MouseLeave, YellowFolderList.MouseLeave
        Cursor = Cursors.Default
    End Sub


End Class

''' <summary>
''' Values gathered per selected node by CollectTagNames: the node's link values, its text and two
''' flags, which are cleared when the selected nodes disagree.
''' </summary>
Public Class GefBUMassnahmenwerte
    Public Linkwerte As List(Of Integer)
    Public Angabetext As String
    Public Unterw As Boolean
    Public Betriebsanw As Boolean

End Class

''' <summary>
''' Wraps the native SendMessage call to switch on a control's extended double-buffer style.
''' </summary>
Public Class Helper
    Private Const TvmSetExtendedStyle As Integer = &H112C
    Private Const TvmGetExtendedStyle As Integer = &H112D
    Private Const TvsExDoubleBuffer As Integer = &H4

    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Shared Function SendMessage(ByVal hWnd As System.IntPtr, ByVal msg As Integer,
    ByVal wParam As System.IntPtr, ByVal lParam As System.IntPtr) As System.IntPtr
    End Function

    'Doppelpufferung bei Controls einschalten
    Public Shared Sub EnableDoubleBuffering(ByVal control As Control)
        ' The double-buffer bit is passed as both mask and value, so only that style bit is set
        ' and the control's other extended styles stay as they were; reading Handle creates the
        ' window handle if it does not exist yet.
        SendMessage(control.Handle, TvmSetExtendedStyle, New IntPtr(TvsExDoubleBuffer), New IntPtr(TvsExDoubleBuffer))
    End Sub
End Class
