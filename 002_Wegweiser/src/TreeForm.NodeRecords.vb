' Keeps the nodes of ClassTree and their database rows in step: rows are created, linked, deleted
' and re-read through DBDaten, and node tags and image keys are rewritten to match. Node tags
' carry record ids after a fixed prefix, three characters in most places and seven on the parent
' of an entry node. Node names carry numbers between three looked-up separators, which the methods
' parse back into column values. Image keys also hold state. The 31036 image is set by
' RefreshNodeImages and tested by HasMarkedChild and UpdateParentMarking, while the 51195 and
' 51177 images flag child nodes. Exceptions inside the Try blocks go to clsJvErr.jvErr and are not
' rethrown, so a failure part-way leaves the tree and database changed up to that point.
Imports lorreVel

Partial Public Class TreeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then removes e from the tree and runs a command built from the id in
    ''' its tag. Returns True on success, and False when the user declines or an exception is
    ''' caught.
    ''' </summary>
    Private Function DeleteNodeWithConfirmation(ByVal e As TreeNode) As Boolean
        Try
            Dim oMsg As MsgBoxResult
            Dim g As String
            oMsg = MsgBox(ResourceStrings.LookupString(193594), MsgBoxStyle.YesNo, ResourceStrings.LookupString(193941))
            If oMsg <> Microsoft.VisualBasic.MsgBoxResult.Yes Then
                Return False
            End If
            Dim s As DBDaten
            ' Takes the tag text after its three-character prefix, so a tag of prefix plus 42
            ' gives 42. The length comes from the selected node's Tag, so e is expected to be
            ' ClassTree.SelectedNode; otherwise Substring can cut the id short or throw.
            g = e.Tag.ToString.Substring(3, ClassTree.SelectedNode.Tag.ToString.Length - 3)
            ' When a node below e carries the marked image, each child goes through RemoveNode
            ' before e itself is removed. ExpandAllMarked and the Update and Refresh calls run
            ' first, so the tree is redrawn before that.
            If HasMarkedChild(e) = True Then
                ExpandAllMarked()
                ClassTree.Update()
                ClassTree.Refresh()
                ' Children are copied into a list, so the removal loop works on a fixed snapshot
                ' even if RemoveNode changes e.Nodes while it runs.
                Dim o As New List(Of TreeNode)
                For Each u As TreeNode In e.Nodes
                    o.Add(u)
                Next
                For Each u As TreeNode In o
                    RemoveNode(u, g)
                Next
                CollapseUnmarkedNodes(ClassTree.SelectedNode)
            End If
            ' The database command runs only after the node is removed; if it throws, the node is
            ' already gone and the function returns False.
            ClassTree.Nodes.Remove(e)
            s = New DBDaten(AppGlobals.FDB)
            s.pfcSqlCmd(ResourceStrings.LookupString(193924) + g, False)
            ' Selects the first root node so the tree keeps a selection; an empty tree is left
            ' without one.
            If ClassTree.Nodes.Count > 0 Then
                ClassTree.SelectedNode = ClassTree.Nodes(0)
            End If
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Searches below e for a node carrying the 31036 image. Children at level 0 or 1 are searched
    ''' recursively, and children at level 2 or deeper are tested by image key only, so for a root e
    ''' its grandchildren are the nodes checked.
    ''' </summary>
    Private Function HasMarkedChild(ByVal e As TreeNode) As Boolean
        Try
            Dim z As Boolean = False
            For Each g As TreeNode In e.Nodes
                If g.Level < 2 Then
                    z = HasMarkedChild(g)
                    If z = True Then
                        Return True
                    End If
                Else
                    If g.ImageKey = ResourceStrings.LookupString(31036) Then
                        Return True
                    End If
                End If
            Next
            ' z is always False here, because a True result returns at once. A caught exception
            ' also ends with False, the default of a Boolean function that reaches its end without
            ' Return.
            Return z
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row whose id follows the three-character prefix of e's tag, then resets e and
    ''' matching visible nodes to the 51177 image. When g is False and AutoSaveEnabled is set, a
    ''' dialog runs first, and the deletion goes on only if ShowStartupHints is True afterwards.
    ''' </summary>
    Private Sub DeleteEntryNode(ByVal e As TreeNode, ByVal g As Boolean)
        Try
            Dim s As New DBDaten(AppGlobals.FDB)
            If g = False Then
                If AppGlobals.TableNames.AutoSaveEnabled = True Then
                    Dim frm As New frmSigeClsMassLoesch
                    frm.FuerAlternative = False
                    frm.ShowDialog()
                    If AppGlobals.TableNames.ShowStartupHints = False Then
                        Exit Sub
                    End If
                End If
            End If
            ' Mid is one-based, so position 4 skips the three-character prefix; for a tag of
            ' prefix plus 17, the row loaded with id 17 is deleted and saved. If the query returns
            ' no row, Rows(0) throws and e keeps its tag and image.
            Dim art = Integer.Parse(Mid(e.Tag.ToString, 4))
            s.HoleDaten(ResourceStrings.LookupString(134363) + art.ToString, False, False)
            Dim z As DataRow = s.Tabelle.Rows(0)
            s.Tabelle.Rows(0).Delete()
            s.Speichern("", Nothing)
            e.Tag = ResourceStrings.LookupString(134643)
            e.ImageKey = ResourceStrings.LookupString(51177)
            e.SelectedImageKey = ResourceStrings.LookupString(51177)
            ' The name prefix runs up to the first 7952 separator: for a name made of one leading
            ' character, 12 and that separator, u is the leading character plus 12. Visible nodes
            ' with this prefix under a parent whose id matches e's parent then get the 51177 image
            ' as well.
            Dim o As Integer = e.Name.IndexOf(ResourceStrings.LookupString(7952))
            Dim u As String = e.Name.Substring(0, o)
            Dim art2 As String = Mid(e.Parent.Tag.ToString, 4)
            UpdateNodeImagesByPrefix(u, False, art2)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the rows of group e for the current SgpId and rewrites the tags of the matching
    ''' nodes. z holds a second row set, used to look up ids for their child nodes.
    ''' </summary>
    Private Sub LoadNodesForGroup(ByVal e As Integer)
        Try
            Dim s As New DBDaten(AppGlobals.FDB)
            Dim z As New DBDaten(AppGlobals.FDB)
            Dim o = z.HoleDaten(ResourceStrings.LookupString(132243) + e.ToString + ResourceStrings.LookupString(194024) + SgpId.ToString, True, False)
            s.HoleDaten(ResourceStrings.LookupString(132243) + e.ToString + ResourceStrings.LookupString(134181) + SgpId.ToString, True, False)
            For Each r As DataRow In s.Tabelle.Rows
                ' Joins three columns with the three separators, the name layout AddRecordNode
                ' parses back. The lookup tries FindVisibleNodeByName with True first and falls
                ' back to False.
                Dim art As String = ResourceStrings.LookupString(7952) + r(ResourceStrings.LookupString(40922)).ToString + ResourceStrings.LookupString(7964) + r(ResourceStrings.LookupString(57541)).ToString + ResourceStrings.LookupString(7962) + r(ResourceStrings.LookupString(57568)).ToString
                Dim u As TreeNode
                u = Nothing
                u = FindVisibleNodeByName(True, art)
                If u Is Nothing Then
                    u = FindVisibleNodeByName(False, art)
                End If
                If Not u Is Nothing Then
                    ' Both branches write prefix 11623 plus the row id, as AddRecordNode does.
                    ' Only the branch where column 89983 holds a value appends the 132129 text and
                    ' column 40940; the other refreshes the ids of children showing the 51195
                    ' image.
                    If r(ResourceStrings.LookupString(89983)) Is System.DBNull.Value Then
                        u.Tag = ResourceStrings.LookupString(11623) + r(ResourceStrings.LookupString(60524)).ToString
                        For Each v As TreeNode In u.Nodes
                            If v.SelectedImageKey = ResourceStrings.LookupString(51195) Then
                                Dim h As Integer = v.Name.IndexOf(ResourceStrings.LookupString(7952))
                                ' The child's number sits between its leading character and the
                                ' first separator, so a name of one leading character, 7 and the
                                ' separator filters z on 7. If no row matches, x(0) throws and the
                                ' catch ends the loop for all remaining rows.
                                Dim w As String = v.Name.Substring(1, h - 1)
                                Dim x As DataRow() = z.Tabelle.Select(ResourceStrings.LookupString(193852) + w)
                                v.Tag = ResourceStrings.LookupString(11629) + x(0)(ResourceStrings.LookupString(60524)).ToString
                            End If
                        Next
                    Else
                        u.Tag = ResourceStrings.LookupString(11623) + r(ResourceStrings.LookupString(60524)).ToString + ResourceStrings.LookupString(132129) + r(ResourceStrings.LookupString(40940)).ToString
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs a command on group e for SgpId, then recomputes the image of each node named by the
    ''' rows read beforehand, and of its parent and grandparent, from clsSigePlanTools.Hakensetzen.
    ''' The DBDaten object is created before the Try, so an exception from its constructor reaches
    ''' the caller.
    ''' </summary>
    Private Sub RefreshNodeImages(ByVal e As Integer)
        Dim s As New DBDaten(AppGlobals.FDB)
        Try
            s.HoleDaten(ResourceStrings.LookupString(193824) + e.ToString + ResourceStrings.LookupString(134181) + SgpId.ToString, True, False)
            ' The rows are copied into a list before pfcSqlCmd runs on the same DBDaten object, so
            ' the loop works from the rows as read.
            Dim z As New List(Of DataRow)
            For Each o As DataRow In s.Tabelle.Rows
                z.Add(o)
            Next
            s.pfcSqlCmd(ResourceStrings.LookupString(193911) + e.ToString + ResourceStrings.LookupString(193872) + SgpId.ToString, False)
            For Each sqlCmd As DataRow In z
                Dim art As String = ResourceStrings.LookupString(7952) + sqlCmd(ResourceStrings.LookupString(40922)).ToString + ResourceStrings.LookupString(7964) + sqlCmd(ResourceStrings.LookupString(57541)).ToString + ResourceStrings.LookupString(7962) + sqlCmd(ResourceStrings.LookupString(57568)).ToString
                Dim u As TreeNode
                u = Nothing
                u = FindVisibleNodeByName(True, art)
                If u Is Nothing Then
                    u = FindVisibleNodeByName(False, art)
                End If
                If Not u Is Nothing Then
                    ' Each found node gets the 132138 tag and its children the 51177 image. Then
                    ' three levels are recomputed: the node from the 57578 key and column 195252,
                    ' its parent from column 36576, and its grandparent from column 193869.
                    u.Tag = ResourceStrings.LookupString(132138)
                    For Each v As TreeNode In u.Nodes
                        v.ImageKey = ResourceStrings.LookupString(51177)
                        v.SelectedImageKey = ResourceStrings.LookupString(51177)
                    Next
                    Dim verweiseTmp = u
                    ' A True result gives the node the 31036 image, the one HasMarkedChild and
                    ' UpdateParentMarking test for.
                    If clsSigePlanTools.Hakensetzen(CInt(sqlCmd(ResourceStrings.LookupString(193869)).ToString), ResourceStrings.LookupString(57578), CInt(sqlCmd(ResourceStrings.LookupString(40922)).ToString), SgpId, CInt(sqlCmd(ResourceStrings.LookupString(195252)).ToString)) = True Then
                        verweiseTmp.ImageKey = ResourceStrings.LookupString(31036)
                        verweiseTmp.SelectedImageKey = ResourceStrings.LookupString(31196)
                    Else
                        verweiseTmp.ImageKey = ResourceStrings.LookupString(31176)
                        verweiseTmp.SelectedImageKey = ResourceStrings.LookupString(31211)
                        verweiseTmp.Tag = ResourceStrings.LookupString(132138)
                    End If
                    ' The walk needs a parent and a grandparent; if either is missing, the
                    ' property access throws and the catch stops the loop.
                    verweiseTmp = verweiseTmp.Parent
                    If clsSigePlanTools.Hakensetzen(CInt(sqlCmd(ResourceStrings.LookupString(193869)).ToString), ResourceStrings.LookupString(36576), CInt(sqlCmd(ResourceStrings.LookupString(36576)).ToString), SgpId, 0) = True Then
                        verweiseTmp.ImageKey = ResourceStrings.LookupString(30797)
                        verweiseTmp.SelectedImageKey = ResourceStrings.LookupString(138560)
                    Else
                        verweiseTmp.ImageKey = ResourceStrings.LookupString(30810)
                        verweiseTmp.SelectedImageKey = ResourceStrings.LookupString(138576)
                    End If
                    verweiseTmp = verweiseTmp.Parent
                    If clsSigePlanTools.Hakensetzen(CInt(sqlCmd(ResourceStrings.LookupString(193869)).ToString), ResourceStrings.LookupString(44659), CInt(sqlCmd(ResourceStrings.LookupString(193869)).ToString), SgpId, 0) = True Then
                        verweiseTmp.ImageKey = ResourceStrings.LookupString(31113)
                        verweiseTmp.SelectedImageKey = ResourceStrings.LookupString(31147)
                    Else
                        verweiseTmp.ImageKey = ResourceStrings.LookupString(31110)
                        verweiseTmp.SelectedImageKey = ResourceStrings.LookupString(31163)
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Marks e's parent if it isn't marked yet, then creates e's row and image, and spreads the
    ''' 51195 image when the parent's query returns rows. g reports whether this call marked the
    ''' parent. It stays False when the parent was already marked, or when MarkNodeImages returns
    ''' False, which also ends the call.
    ''' </summary>
    Private Sub UpdateParentMarking(ByVal e As TreeNode, ByRef g As Boolean)
        Try
            g = False
            If e.Parent.ImageKey <> ResourceStrings.LookupString(31036) Then
                Dim thema As Integer = ParseNodeIndex(e.Parent)
                If MarkNodeImages(e.Parent, thema) = False Then
                    Exit Sub
                Else
                    g = True
                End If
            End If
            ' A parent tag containing the 134058 text skips both the insert and the propagation.
            If Not e.Parent.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
                InsertRecordForNode(e)
                e.ImageKey = ResourceStrings.LookupString(51195)
                e.SelectedImageKey = ResourceStrings.LookupString(51195)
            End If
            If Not e.Parent.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
                Dim art As String = Mid(e.Parent.Tag.ToString, 4)
                Dim sqlCmd As New DBDaten(AppGlobals.FDB)
                ' The parent id follows the three-character prefix of its tag. If rows are found,
                ' nodes sharing e's name prefix under parents with that id get the 51195 image
                ' too.
                sqlCmd.HoleDaten(ResourceStrings.LookupString(195256) + art, True, False)
                If sqlCmd.Tabelle.Rows.Count > 0 Then
                    Dim o As Integer = e.Name.IndexOf(ResourceStrings.LookupString(7952))
                    Dim s As String = e.Name.Substring(0, o)
                    UpdateNodeImagesByPrefix(s, True, art)
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Walks from the first root along NextVisibleNode, so nodes in collapsed branches are never
    ''' reached. It sets the 51195 image (g True) or the 51177 image (g False) on each node whose
    ''' tag starts with the 11629 prefix, whose name starts with e and whose parent id is o. The
    ''' prefix test also accepts longer numbers: a prefix ending in 12 matches a name continuing
    ''' 123.
    ''' </summary>
    Private Sub UpdateNodeImagesByPrefix(ByVal e As String, ByVal g As Boolean, ByVal o As String)
        Try
            Dim s As TreeNode
            Dim z As Boolean = False
            ' An empty tree makes Nodes(0) throw, which the catch reports.
            s = ClassTree.Nodes(0)
            While z = False
                If s.Tag.ToString.StartsWith(ResourceStrings.LookupString(11629)) Then
                    ' And evaluates both sides, so s.Parent.Tag is read even when the name does
                    ' not match. The parent's id must equal o exactly.
                    If s.Name.StartsWith(e) And Mid(s.Parent.Tag.ToString, 4) = o Then
                        If g = True Then
                            s.ImageKey = ResourceStrings.LookupString(51195)
                            s.SelectedImageKey = ResourceStrings.LookupString(51195)
                        Else
                            s.ImageKey = ResourceStrings.LookupString(51177)
                            s.SelectedImageKey = ResourceStrings.LookupString(51177)
                        End If
                    End If
                End If
                If s.NextVisibleNode Is Nothing Then
                    z = True
                Else
                    s = s.NextVisibleNode
                End If
            End While
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Creates the row for child node e and stores its new id in e's tag after the 11629 prefix.
    ''' Values come from the great-grandparent tag after three characters, the grandparent tag after
    ''' seven characters and four numbers parsed from e's name.
    ''' </summary>
    Private Sub InsertRecordForNode(ByVal e As TreeNode)
        Try
            Dim z = e.Parent.Parent.Parent.Tag.ToString
            Dim art = Integer.Parse(Mid(e.Parent.Parent.Parent.Tag.ToString, 4))
            Dim gf = e.Parent.Parent.Tag.ToString
            Dim geftab = Integer.Parse(Mid(e.Parent.Parent.Tag.ToString, 8))
            Dim d As String = e.Name
            Dim k As Integer
            ' Parses from the end: a name of one leading character, 12, the 7952 separator, 34,
            ' the 7964 separator, 56, the 7962 separator and 78 gives se = 78, as = 56, gr = 34
            ' and gr2 = 12. Each step skips exactly one character after the first occurrence of a
            ' separator.
            Dim st As Integer = d.IndexOf(ResourceStrings.LookupString(7962))
            Dim l As Integer = d.Length - st - 1
            Dim se As Integer = Integer.Parse(d.Substring(st + 1, l))
            k = d.IndexOf(ResourceStrings.LookupString(7964))
            l = st - k - 1
            Dim [as] As Integer = Integer.Parse(d.Substring(k + 1, l))
            st = d.IndexOf(ResourceStrings.LookupString(7952))
            l = k - st - 1
            ' Assigning a String to an Integer converts it implicitly and throws on text that
            ' isn't a number.
            Dim gr As Integer = d.Substring(st + 1, l)
            Dim gr2 As Integer = d.Substring(1, st - 1)
            Dim av = e.Text
            Dim gefstablar = New DBDaten(AppGlobals.FDB)
            gefstablar.HoleDaten(ResourceStrings.LookupString(195215), True, False)
            Dim newRow As DataRow = gefstablar.Tabelle.NewRow()
            newRow(ResourceStrings.LookupString(44659)) = art
            newRow(ResourceStrings.LookupString(36576)) = geftab
            newRow(ResourceStrings.LookupString(35154)) = SgpId
            newRow(ResourceStrings.LookupString(45162)) = se
            newRow(ResourceStrings.LookupString(40747)) = [as]
            newRow(ResourceStrings.LookupString(57578)) = gr
            newRow(ResourceStrings.LookupString(37965)) = gr2
            newRow(ResourceStrings.LookupString(2688)) = ""
            newRow(ResourceStrings.LookupString(36853)) = System.DBNull.Value
            gefstablar.Tabelle.Rows.Add(newRow)
            gefstablar.Speichern("", Nothing)
            ' Column 37955 is read from the new row after Speichern; LoadNodesForGroup later
            ' rewrites child tags in this same 11629 format.
            e.Tag = ResourceStrings.LookupString(11629) + newRow(ResourceStrings.LookupString(37955)).ToString
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Creates the database row for entry node e in group g, optionally linked to an existing
    ''' record. Returns False when the chooser dialog is aborted or an error is caught.
    ''' </summary>
    Private Function AddRecordNode(ByVal e As TreeNode, ByVal g As Integer) As Boolean
        Dim w As DataRow()
        Try
            Dim s As New DBDaten(AppGlobals.FDB)
            Dim z As New DBDaten(AppGlobals.FDB)
            Dim o As New DBDaten(AppGlobals.FDB)
            Dim sqlCmd As String
            Dim u As Boolean = False
            ' A caught exception returns this value because the Catch block sets none, so the
            ' caller then sees False.
            AddRecordNode = False
            ' These are rows of group g for SgpId that the new row can be linked to. With none
            ' there is no link, and with exactly one a yes/no question names it. With several, the
            ' user is asked first and then picks one in frmSgpClsGefSprung, where Abort returns
            ' False before anything is saved.
            sqlCmd = ResourceStrings.LookupString(132243) + g.ToString + ResourceStrings.LookupString(195287) + SgpId.ToString
            z.HoleDaten(sqlCmd, True, False)
            Dim x As Integer
            Dim y As Integer
            Dim gr As Integer
            Dim gr2 As Integer
            Dim art As Integer
            If z.AnzahlZeilen = 0 Then
                u = True
            Else
                Dim thema As TreeNode
                thema = FindNodeByName(ResourceStrings.LookupString(195079) + z.Tabelle.Rows(0)(ResourceStrings.LookupString(40922)).ToString + ResourceStrings.LookupString(7964) + z.Tabelle.Rows(0)(ResourceStrings.LookupString(57541)).ToString + ResourceStrings.LookupString(7962) + z.Tabelle.Rows(0)(ResourceStrings.LookupString(57568)).ToString)
                If z.AnzahlZeilen > 0 Then
                    If z.AnzahlZeilen = 1 Then
                        o.HoleDaten(ResourceStrings.LookupString(195073) + z.Tabelle.Rows(0)(ResourceStrings.LookupString(57568)).ToString, True, False)
                        Dim oMsg As MsgBoxResult
                        oMsg = MsgBox(ResourceStrings.LookupString(195158) + o.Tabelle.Rows(0)(ResourceStrings.LookupString(9775)).ToString + ResourceStrings.LookupString(195499), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
                        If oMsg = Microsoft.VisualBasic.MsgBoxResult.No Then
                            u = True
                        Else
                            ' ReDim w(1) makes two slots, and only w(0) is read later.
                            ReDim w(1)
                            w(0) = z.Tabelle.Rows(0)
                        End If
                    Else
                        Dim oMsg As MsgBoxResult
                        oMsg = MsgBox(ResourceStrings.LookupString(195379), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
                        If oMsg = Microsoft.VisualBasic.MsgBoxResult.No Then
                            u = True
                        Else
                            Dim frm As New frmSgpClsGefSprung
                            frm.bSprung = False
                            frm.ModGeftab = z.Tabelle
                            frm.ShowDialog()
                            If frm.DialogResult = Windows.Forms.DialogResult.Abort Then
                                Return False
                            End If
                            ' The first cell of the selected grid row feeds the Select filter. If
                            ' nothing is selected, SelectedRows(0) throws; if nothing matches,
                            ' w(0) throws later. Either way the function ends with False.
                            w = z.Tabelle.Select(ResourceStrings.LookupString(194715) + frm.SelectionGrid.SelectedRows(0).Cells(0).Value.ToString())
                        End If
                    End If
                End If
            End If
            Dim gefstablar = New DBDaten(AppGlobals.FDB)
            gefstablar.HoleDaten(ResourceStrings.LookupString(195215), True, False)
            Dim newRow As DataRow = gefstablar.Tabelle.NewRow()
            ' x follows the grandparent's three-character prefix and y the parent's
            ' seven-character prefix. Only the last two name numbers are used: a name ending 56,
            ' the 7962 separator and 78 gives gr = 78 and gr2 = 56. These go back to columns 57568
            ' and 57541, which LoadNodesForGroup joins into names.
            x = Integer.Parse(Mid(e.Parent.Parent.Tag.ToString, 4))
            y = Integer.Parse(Mid(e.Parent.Tag.ToString, 8))
            Dim av = e.Name
            Dim st As Integer = av.IndexOf(ResourceStrings.LookupString(7962))
            Dim l As Integer = av.Length - st - 1
            gr = Integer.Parse(av.Substring(st + 1, l))
            art = av.IndexOf(ResourceStrings.LookupString(7964))
            l = st - art - 1
            gr2 = Integer.Parse(av.Substring(art + 1, l))
            newRow(ResourceStrings.LookupString(36576)) = y
            newRow(ResourceStrings.LookupString(194691)) = x
            newRow(ResourceStrings.LookupString(57568)) = gr
            newRow(ResourceStrings.LookupString(194335)) = g
            newRow(ResourceStrings.LookupString(36843)) = System.DBNull.Value
            newRow(ResourceStrings.LookupString(34115)) = SgpId
            newRow(ResourceStrings.LookupString(40940)) = 0
            ' Column 40940 holds the chosen row's id when linked and stays null otherwise; the
            ' preset 0 is always overwritten.
            If u = False Then
                newRow(ResourceStrings.LookupString(40940)) = w(0)(ResourceStrings.LookupString(60524))
            Else
                newRow(ResourceStrings.LookupString(40940)) = System.DBNull.Value
            End If
            newRow(ResourceStrings.LookupString(57541)) = gr2
            gefstablar.Tabelle.Rows.Add(newRow)
            gefstablar.Speichern("", Nothing)
            ' The id comes from the first table row after saving. A linked node gets the 132129
            ' text and the linked id appended, the layout LoadNodesForGroup rebuilds, and
            ' UpdateChildImages then copies the linked record's markings onto e's children.
            e.Tag = ResourceStrings.LookupString(11623) + gefstablar.Tabelle.Rows(0)(ResourceStrings.LookupString(60524)).ToString
            If u = False Then
                e.Tag = e.Tag.ToString + ResourceStrings.LookupString(132129) + w(0)(ResourceStrings.LookupString(60524)).ToString
                UpdateChildImages(CInt(w(0)(ResourceStrings.LookupString(60524)).ToString), e)
            End If
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Loads record e, builds a query from five of its columns and SgpId, and collects column 36843
    ''' of the result. Each child of g gets the 51195 image if its number is in that list, otherwise
    ''' the 51177 image.
    ''' </summary>
    Private Sub UpdateChildImages(ByVal e As Integer, ByVal g As TreeNode)
        Try
            Dim s As New DBDaten(AppGlobals.FDB)
            Dim o = s.HoleDaten(ResourceStrings.LookupString(134363) + e.ToString, True, False)
            Dim z As DataRow = s.Tabelle.Rows(0)
            Dim sqlCmd As String = ResourceStrings.LookupString(194698)
            sqlCmd += ResourceStrings.LookupString(194796) + z(ResourceStrings.LookupString(36576)).ToString
            sqlCmd += ResourceStrings.LookupString(194782) + z(ResourceStrings.LookupString(44659)).ToString
            sqlCmd += ResourceStrings.LookupString(194766) + z(ResourceStrings.LookupString(57568)).ToString
            sqlCmd += ResourceStrings.LookupString(194609) + z(ResourceStrings.LookupString(57541)).ToString
            sqlCmd += ResourceStrings.LookupString(194596) + z(ResourceStrings.LookupString(40922)).ToString
            sqlCmd += ResourceStrings.LookupString(194583)
            sqlCmd += ResourceStrings.LookupString(193872) + SgpId.ToString
            s.HoleDaten(sqlCmd, True, False)
            Dim u As New List(Of String)
            For Each r As DataRow In s.Tabelle.Rows
                u.Add(r(ResourceStrings.LookupString(36843)).ToString)
            Next
            ' The child named by the 132117 text is skipped. For the others, the number between
            ' the leading character and the first separator is compared as a string, so 7 matches
            ' only a value whose text is exactly 7.
            For Each v As TreeNode In g.Nodes
                If v.Name <> ResourceStrings.LookupString(132117) Then
                    Dim w As Integer = v.Name.IndexOf(ResourceStrings.LookupString(7952))
                    Dim art As String = v.Name.Substring(1, w - 1)
                    If u.Contains(art) Then
                        v.ImageKey = ResourceStrings.LookupString(51195)
                        v.SelectedImageKey = ResourceStrings.LookupString(51195)
                    Else
                        v.ImageKey = ResourceStrings.LookupString(51177)
                        v.SelectedImageKey = ResourceStrings.LookupString(51177)
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
