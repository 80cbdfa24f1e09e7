' Holds the main form's handlers and helpers for a tree of database-backed entries. It copies
' subtrees row by row, adds child or sibling entries at the next sort position, deletes entries
' picked in the grid, outlines the selected grid row, and chooses, checks and connects database
' files. Every data access opens a new lorreVel.DBDaten on the shared AppGlobals.FDB connection.
' The tree handlers act on NavigationTree.SelectedNode, add the new node under it, then call
' sbReihenfolgeSetzen. When a file is opened, ValidateDatabaseFile must pass before
' ChooseAndConnectDatabase drops and rebuilds the connection.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the row sourceId and, depth first, all its descendants under targetParentId.
    ''' sortIndex is ByRef and shared across the whole recursion, so copied rows get consecutive
    ''' sort values in visit order. Starting at 10, the copied root gets 11, its first child 12,
    ''' that child's children 13 and up, and only then the second child. Both the target and source
    ''' lookups expect at least one row.
    ''' </summary>
    Private Sub CopyNodeRowsRecursive(ByVal sourceId As Integer, ByVal targetParentId As Integer, ByRef sortIndex As Integer)
        Dim oldKey As Integer = 0
        Dim newName As String = ""
        Dim newKey As Integer = 0
        Dim data As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
        data.HoleDaten(ResourceStrings.LookupString(171073) & targetParentId.ToString, True, False)
        ' The copy sits one level below its new parent, so a parent at level 2 gives the copy
        ' level 3.
        Dim levelValue As Integer = Integer.Parse(data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1695)).ToString)
        data.HoleDaten(ResourceStrings.LookupString(171073) & sourceId.ToString, True, False)
        Dim sourceRow As DataRow = data.Tabelle.Rows(0)
        Dim newRow As DataRow = data.Tabelle.NewRow
        newRow.Item(ResourceStrings.LookupString(1786)) = targetParentId
        newRow.Item(ResourceStrings.LookupString(1695)) = levelValue + 1
        ' When the linked key column holds a value, the linked record is copied first. The copy's
        ' key and name come back through newKey and newName. A value that does not parse is passed
        ' on as -1.
        If Not (sourceRow.Item(ResourceStrings.LookupString(1747)) Is DBNull.Value) Then
            Dim parsed As Boolean = Integer.TryParse(sourceRow.Item(ResourceStrings.LookupString(1747)).ToString, oldKey)
            If Not parsed Then oldKey = -1
            newKey = DatabaseMaintenance.CopyRecordReturnKey(oldKey, newName)
        End If
        ' newKey stays 0 when there was no linked key or the copy returned 0. In that case the
        ' title is numbered from how many matching rows exist, and the original linked value is
        ' kept.
        If newKey = 0 Then
            Dim title As String = data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString
            Dim copyNumber, pos As Integer
            Dim imageIndex As Integer = Integer.Parse(data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1669)).ToString)
            ' If the title contains the numbering marker, everything from its last occurrence
            ' onward is cut off. The count query then matches the base title rather than an
            ' already numbered one.
            pos = title.LastIndexOf(ResourceStrings.LookupString(60405))
            If pos = -1 Then
                copyNumber = 0
            Else
                title = title.Substring(0, pos)
            End If
            Dim countData As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            ' Single quotes are doubled so a title containing one stays a valid literal inside the
            ' concatenated query. The count is also restricted to rows with the same image index.
            countData.HoleDaten(ResourceStrings.LookupString(312179) & title.Replace("'", "''") & ResourceStrings.LookupString(312133) & CStr(imageIndex), True, False)
            copyNumber = Integer.Parse(countData.Tabelle.Rows(0).Item(0).ToString)
            ' A count of 1 appends marker, 1 and suffix to the full source title. Any other count,
            ' for example 3, cuts the trimmed base at its last remaining marker, or keeps it whole
            ' when the marker is missing or at position 0. It then appends marker, 3 and suffix.
            If copyNumber = 1 Then
                newRow.Item(ResourceStrings.LookupString(1783)) = data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString & ResourceStrings.LookupString(60405) & copyNumber.ToString & ResourceStrings.LookupString(54824)
            Else
                Dim cutPos As Integer = title.LastIndexOf(ResourceStrings.LookupString(60405))
                If cutPos < 1 Then cutPos = title.Length
                newRow.Item(ResourceStrings.LookupString(1783)) = title.Substring(0, cutPos) & ResourceStrings.LookupString(60405) & copyNumber.ToString & ResourceStrings.LookupString(54824)
            End If
            newRow.Item(ResourceStrings.LookupString(1747)) = data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747))
        Else
            newRow.Item(ResourceStrings.LookupString(1747)) = newKey
            newRow.Item(ResourceStrings.LookupString(1783)) = newName
        End If
        ' The shared counter is raised before use, so the first row written gets the caller's
        ' start value plus 1.
        sortIndex = sortIndex + 1
        newRow.Item(ResourceStrings.LookupString(1760)) = sortIndex
        newRow.Item(ResourceStrings.LookupString(1669)) = data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1669))
        newRow.Item(ResourceStrings.LookupString(2688)) = data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(2688))
        newRow.Item(ResourceStrings.LookupString(1756)) = data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1756))
        data.Tabelle.Rows.Add(newRow)
        ' The new row is saved before the children are queried, so its key can serve as the parent
        ' id for the recursive calls.
        data.Speichern("", Nothing)
        ' The same DBDaten is reloaded with the source's children. Each child is copied under the
        ' row just saved, and the same counter is passed on so numbering continues.
        data.HoleDaten(ResourceStrings.LookupString(311478) & CStr(sourceId) & ResourceStrings.LookupString(311440), True, False)
        For Each childRow As DataRow In data.Tabelle.Rows
            CopyNodeRowsRecursive(Integer.Parse(childRow.Item(ResourceStrings.LookupString(1777)).ToString), Integer.Parse(newRow.Item(ResourceStrings.LookupString(1777)).ToString), sortIndex)
        Next
    End Sub

    ''' <summary>
    ''' Deletes the grid rows selected on one tab, and only when CurrentUserLevel equals 11. Any
    ''' other level leaves without refreshing the form. The other tabs delete nothing but still
    ''' refresh.
    ''' </summary>
    Private Sub DeleteSelectedEntries(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case AppGlobals.CurrentUserLevel
            Case 11
                Select Case AppGlobals.ActiveTab
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        Dim selRows As DataGridViewSelectedRowCollection = dgvMain.SelectedRows
                        Dim sItems As String = Nothing
                        ' Joins the cell values from column _intEight of all selected rows with a
                        ' delimiter. The leading delimiter that the first iteration produces is
                        ' stripped before splitting.
                        For i As Integer = 0 To selRows.Count - 1
                            sItems = sItems & ResourceStrings.LookupString(58150) & selRows.Item(i).Cells(Me._intEight).Value.ToString
                        Next
                        If sItems <> Nothing Then If sItems.StartsWith(ResourceStrings.LookupString(58150)) Then sItems = sItems.Substring(1)
                        Dim sItemArr() As String = Split(sItems, ResourceStrings.LookupString(58150))
                        Dim dbTmp As New lorreVel.DBDaten(AppGlobals.FDB)
                        For i As Integer = 0 To sItemArr.Count - 1
                            dbTmp.HoleDaten(ResourceStrings.LookupString(311433) & sItemArr(i), True, False)
                            ' A row is deleted and saved only when its lookup returns exactly one
                            ' row. Missing or ambiguous ids are skipped silently.
                            If dbTmp.AnzahlZeilen = 1 Then
                                dbTmp.Tabelle.Rows(0).Delete()
                                dbTmp.Speichern("", Nothing)
                            End If
                        Next
                    Case AppGlobals.SelectedTabNames.SiGePlanClassic
                    Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                    Case Else
                End Select
            Case Else
                Exit Sub
        End Select
        Me.FormUpdate(True, False)
    End Sub

    ''' <summary>
    ''' Adds a child entry under the selected node. The node limit check and an empty or cancelled
    ''' name both abort before anything is written.
    ''' </summary>
    Private Sub AddChildEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewBauabschnittToolStripMenuItem.Click
        Dim newId As Integer
        Dim position As Integer
        Dim limitReached As Boolean = Me.CheckNodeLimit(Me.NavigationTree.SelectedNode)
        If limitReached Then Exit Sub
        Dim entryName As String = InputBox(ResourceStrings.LookupString(311491), ResourceStrings.LookupString(279336))
        ' Comparing a string with Nothing in VB treats Nothing as empty. A cancelled InputBox,
        ' which returns an empty string, therefore ends the handler just as blank input does.
        If entryName = Nothing Then Exit Sub
        ' position is never assigned and stays 0, so this entry is always inserted with sort value
        ' 1. newId receives the key of the inserted row.
        Dim inserted As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(59650), Me.objID, entryName, position + 1, newId, Nothing)
        If inserted Then
            Dim entryData As New lorreVel.DBDaten(AppGlobals.FDB)
            entryData.HoleDaten(ResourceStrings.LookupString(311327) & CStr(newId), True, False)
            Dim entryRow As DataRow = entryData.Tabelle.Rows(0)
            ' The tree node uses the new id as its key and its tag, and the stored title as its
            ' text. Later code parses tags as integers, so the tag must stay numeric.
            Dim newNode As TreeNode = Me.NavigationTree.SelectedNode.Nodes.Add(newId.ToString, entryRow.Item(ResourceStrings.LookupString(1783)).ToString)
            newNode.ImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.SelectedImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.Tag = newId.ToString
            Me.SelectNodeById(True)
            Me.NavigationTree.SelectedNode.Expand()
        End If
        ' The order is reset even when the insert failed.
        Me.sbReihenfolgeSetzen()
    End Sub

    ''' <summary>
    ''' Adds an entry after the last child of the selected node. Its sort value is one more than
    ''' that child's value as returned by GetNextSortIndex.
    ''' </summary>
    Private Sub AddSiblingEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewBereichBToolStripMenuItem.Click
        Dim newId As Integer
        Dim limitReached As Boolean = Me.CheckNodeLimit(Me.NavigationTree.SelectedNode)
        If limitReached Then Exit Sub
        Dim entryName As String = InputBox(ResourceStrings.LookupString(311421), ResourceStrings.LookupString(278628))
        If entryName = Nothing Then Exit Sub
        Dim lastNode As TreeNode = Me.GetLastChildNode(Me.NavigationTree.SelectedNode)
        Dim sortIndex As Integer = Me.GetNextSortIndex(lastNode.Tag.ToString)
        ' At the root level, the next root index replaces the value taken from the last child.
        If Me.NavigationTree.SelectedNode.Level = 0 Then sortIndex = Me.GetNextRootIndex()
        ' If the last child's lookup failed, GetNextSortIndex returned -1, and the entry is
        ' inserted with sort value 0.
        Dim inserted As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(59656), Me.objID, entryName, sortIndex + 1, newId, Nothing)
        If inserted Then
            Dim entryData As New lorreVel.DBDaten(AppGlobals.FDB)
            entryData.HoleDaten(ResourceStrings.LookupString(171073) & CStr(newId), True, False)
            Dim entryRow As DataRow = entryData.Tabelle.Rows(0)
            Dim newNode As TreeNode = Me.NavigationTree.SelectedNode.Nodes.Add(newId.ToString, entryRow.Item(ResourceStrings.LookupString(1783)).ToString)
            newNode.ImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.SelectedImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.Tag = newId.ToString
            Me.SelectNodeById(True)
            Me.NavigationTree.SelectedNode.Expand()
        End If
        Me.sbReihenfolgeSetzen()
    End Sub

    ''' <summary>
    ''' Follows the same steps as AddSiblingEntry with a different insert type. Here the selected
    ''' node is expanded after the order is reset and even when nothing was inserted.
    ''' </summary>
    Private Sub AddEntryAndExpand(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewObjektabschnittToolStripMenuItem.Click
        Dim newId As Integer
        Dim limitReached As Boolean = Me.CheckNodeLimit(Me.NavigationTree.SelectedNode)
        If limitReached Then Exit Sub
        Dim entryName As String = InputBox(ResourceStrings.LookupString(311372), ResourceStrings.LookupString(278834))
        If entryName = Nothing Then Exit Sub
        Dim lastNode As TreeNode = Me.GetLastChildNode(Me.NavigationTree.SelectedNode)
        Dim sortIndex As Integer = Me.GetNextSortIndex(lastNode.Tag.ToString)
        If Me.NavigationTree.SelectedNode.Level = 0 Then sortIndex = Me.GetNextRootIndex()
        Dim inserted As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(21510), Me.objID, entryName, sortIndex + 1, newId, Nothing)
        If inserted Then
            Dim entryData As New lorreVel.DBDaten(AppGlobals.FDB)
            entryData.HoleDaten(ResourceStrings.LookupString(171073) & CStr(newId), True, False)
            Dim entryRow As DataRow = entryData.Tabelle.Rows(0)
            Dim newNode As TreeNode = Me.NavigationTree.SelectedNode.Nodes.Add(newId.ToString, entryRow.Item(ResourceStrings.LookupString(1783)).ToString)
            newNode.ImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.SelectedImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.Tag = newId.ToString
            Me.SelectNodeById(True)
        End If
        Me.sbReihenfolgeSetzen()
        Me.NavigationTree.SelectedNode.Expand()
    End Sub

    ''' <summary>
    ''' Identical in flow to AddEntryAndExpand. It differs only in the insert type and in the query
    ''' used to read back the new row.
    ''' </summary>
    Private Sub AddEntryBelow(ByVal sender As Object, ByVal e As System.EventArgs) Handles treecontextNewBereichOToolStripMenuItem.Click
        Dim newId As Integer
        Dim limitReached As Boolean = Me.CheckNodeLimit(Me.NavigationTree.SelectedNode)
        If limitReached Then Exit Sub
        Dim entryName As String = InputBox(ResourceStrings.LookupString(311421), ResourceStrings.LookupString(278628))
        If entryName = Nothing Then Exit Sub
        Dim lastNode As TreeNode = Me.GetLastChildNode(Me.NavigationTree.SelectedNode)
        Dim sortIndex As Integer = Me.GetNextSortIndex(lastNode.Tag.ToString)
        If Me.NavigationTree.SelectedNode.Level = 0 Then sortIndex = Me.GetNextRootIndex()
        Dim inserted As Boolean = PrintHelpers.InsertHistoryEntry(ResourceStrings.LookupString(136821), Me.objID, entryName, sortIndex + 1, newId, Nothing)
        If inserted Then
            Dim entryData As New lorreVel.DBDaten(AppGlobals.FDB)
            entryData.HoleDaten(ResourceStrings.LookupString(269839) & CStr(newId), True, False)
            Dim entryRow As DataRow = entryData.Tabelle.Rows(0)
            Dim newNode As TreeNode = Me.NavigationTree.SelectedNode.Nodes.Add(newId.ToString, entryRow.Item(ResourceStrings.LookupString(1783)).ToString)
            newNode.ImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.SelectedImageIndex = Integer.Parse(entryRow.Item(ResourceStrings.LookupString(1669)).ToString)
            newNode.Tag = newId.ToString
            Me.SelectNodeById(True)
        End If
        Me.sbReihenfolgeSetzen()
        Me.NavigationTree.SelectedNode.Expand()
    End Sub

    ''' <summary>
    ''' Opens the document dialog modally for the current user and rebuilds the table after it
    ''' closes. The fade-in runs before the dialog and the fade-out after the rebuild.
    ''' </summary>
    Private Sub EditDocuments(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbaDokumente.Click
        Dim ownerName As String = DatabaseMaintenance.GetOwnerName(AppGlobals.CurrentUserLevel)
        Call FadeEffect.BeginFadeIn(Me, False)
        Dim docForm As New frmDokuVerwaltung
        With docForm
            Dim userData As New lorreVel.DBDaten(AppGlobals.FDB)
            userData.HoleDaten(ResourceStrings.LookupString(311683) & CStr(AppGlobals.CurrentUserLevel), True, False)
            ' A user row with no linked value is keyed by the user level itself under one table
            ' name. Otherwise the linked value is used under the other table name. The lookup
            ' expects the user row to exist.
            If userData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                .Tabelle = ResourceStrings.LookupString(81541)
                .ExtNr = AppGlobals.CurrentUserLevel.ToString
            Else
                .Tabelle = ResourceStrings.LookupString(78720)
                .ExtNr = userData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString
            End If
            .Aufruftext = ResourceStrings.LookupString(311791) & ownerName
            .ShowDialog()
            Me.BuildTable()
        End With
        Call FadeEffect.BeginFadeOut(Me)
    End Sub

    ''' <summary>
    ''' Meant for a RowPostPaint handler. It draws an outline of the given width and color around a
    ''' row, but only when that row is selected.
    ''' </summary>
    Public Sub drawRectOnDGV(ByVal theDGV As DataGridView, ByVal lineWidth As Short, ByVal lineColor As System.Drawing.Color, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
        With theDGV
            If Not .Rows(e.RowIndex).Selected Then Exit Sub
            Dim rowRect As Rectangle = .GetRowDisplayRectangle(e.RowIndex, False)
            ' The border width is the visible content width minus the row headers and 1 pixel, so
            ' the right edge stays inside the grid. With a total of 207 and headers of 40, the
            ' border is 166 wide, and its height is the row height minus 1.
            Dim borderRect As Rectangle = New Rectangle(rowRect.X, rowRect.Y, calcDGVWidth(theDGV) - .RowHeadersWidth - 1, rowRect.Height - 1)
            ControlPaint.DrawBorder(e.Graphics, borderRect, lineColor, lineWidth, ButtonBorderStyle.Solid, lineColor, lineWidth, ButtonBorderStyle.Solid, lineColor, lineWidth, ButtonBorderStyle.Solid, lineColor, lineWidth, ButtonBorderStyle.Solid)
        End With
    End Sub

    ''' <summary>
    ''' Adds up the widths of the visible columns, the row header width, and the system vertical
    ''' scroll bar width when the grid's second child control is visible. Columns of 100 and 50, one
    ''' hidden column of 80, headers of 40 and a visible bar of 17 give 207.
    ''' </summary>
    Public Function calcDGVWidth(ByVal theDGV As DataGridView) As Integer
        With theDGV
            Dim width As Integer
            For Each col As DataGridViewColumn In .Columns
                If col.Visible Then width = width + col.Width
            Next
            width = width + .RowHeadersWidth
            If .Controls(1).Visible Then width = width + SystemInformation.VerticalScrollBarWidth
            Return width
        End With
    End Function

    ''' <summary>
    ''' Reads the sort value of the row nodeId. A row with parent id 0 yields that value plus 1;
    ''' other rows yield it unchanged. So a value of 4 gives 5 under parent 0 and 4 otherwise.
    ''' </summary>
    Private Function GetNextSortIndex(ByVal nodeId As String) As Integer
        Try
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(325159) & nodeId, True, False)
            If data.AnzahlZeilen > 0 Then
                Dim parsed As Boolean
                ' A missing row, a null sort value or any exception yields -1. A sort value that
                ' does not parse also becomes -1, and then 0 under parent 0.
                If Not data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1760)) Is DBNull.Value Then
                    Dim parentId, sortIndex As Integer
                    parsed = Integer.TryParse(data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1760)).ToString, sortIndex)
                    If Not parsed Then sortIndex = -1
                    parsed = Integer.TryParse(data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1786)).ToString, parentId)
                    If Not parsed Then parentId = -1
                    If parentId = 0 Then
                        sortIndex = sortIndex + 1
                    End If
                    Return sortIndex
                Else
                    Return -1
                End If
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row of a fixed query parsed as an integer. It throws
    ''' if the query returns no row or a non-numeric value.
    ''' </summary>
    Private Function GetNextRootIndex() As Integer
        Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
        data.HoleDaten(ResourceStrings.LookupString(311749), True, False)
        GetNextRootIndex = Integer.Parse(data.Tabelle.Rows(0).Item(0).ToString)
        Return GetNextRootIndex
    End Function

    ''' <summary>
    ''' Writes sortIndex into the row nodeId and saves it. It returns False instead of throwing when
    ''' the row is missing or the save fails.
    ''' </summary>
    Private Function SetNodeSortIndex(ByVal nodeId As String, ByVal sortIndex As Integer) As Boolean
        Try
            Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
            data.HoleDaten(ResourceStrings.LookupString(171073) & nodeId, True, False)
            If data.AnzahlZeilen > 0 Then
                data.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1760)) = sortIndex
                data.Speichern("", Nothing)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills tags with the integer tags of node and all of its descendants, each id listed once.
    ''' Each child is added before its recursive call, and the Contains check stops that call from
    ''' adding the child a second time.
    ''' </summary>
    Private Sub CollectNodeTags(ByVal node As TreeNode, ByVal tags As List(Of Integer))
        If Not tags.Contains(Integer.Parse(node.Tag.ToString)) Then
            tags.Add(Integer.Parse(node.Tag.ToString))
        End If
        For Each child As TreeNode In node.Nodes
            If Not tags.Contains(Integer.Parse(child.Tag.ToString)) Then
                tags.Add(Integer.Parse(child.Tag.ToString))
            End If
            CollectNodeTags(child, tags)
        Next
    End Sub

    ''' <summary>
    ''' Opens a database from the menu, unless the completion notice handles the request. An already
    ''' resolved database is loaded directly; otherwise the user picks a file. Afterwards the first
    ''' root node is selected, or the selection is cleared when the tree is empty.
    ''' </summary>
    Private Sub LoadProjectTree(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiDatenbankÖffnen.Click
        Try
            If DocumentTools.ShowCompletionNotice() Then Exit Sub
            If DatabaseUpdater.AlreadyResolved Then
                Call Me.LoadCurrentDatabase()
            Else
                Call Me.ChooseAndConnectDatabase()
            End If
            If NavigationTree.Nodes.Count > 0 Then
                Me.NavigationTree.SelectedNode = NavigationTree.Nodes(0)
            Else
                NavigationTree.SelectedNode = Nothing
            End If
            ' The cursor is reset only on success. An exception skips this line and is passed to
            ' the shared error reporter.
            Cursor = Cursors.Default
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Runs the full-rights action only for users flagged with full rights; everyone else gets an
    ''' information message instead.
    ''' </summary>
    Private Sub RunIfFullRights(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not lorreVel.JVDB.gAktUserHasFullRights Then
            MsgBox(ResourceStrings.LookupString(311586), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        Else
            RunFullRightsAction()
        End If
    End Sub

    Private Sub ReloginSql(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSqlBenutzerWechseln.Click
        ' A login is shown only when no SQL user id is set. Cancelling it leaves before the
        ' refresh timer is touched.
        If lorreVel.JVDB.gSQLAktUserID < 0 Then
            Dim loginForm As New frmSQLLogin
            If Not (loginForm.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Exit Sub
            End If
        End If
        ' The refresh timer is stopped while the file dialog and open run, so it cannot fire
        ' meanwhile. SelectDatabaseFile swallows its exceptions, so the timer is always restarted.
        RefreshTimer.Stop()
        Call Me.SelectDatabaseFile()
        RefreshTimer.Start()
    End Sub

    ''' <summary>
    ''' Lets the user choose a database file and opens it after a successful login check. Any
    ''' exception is swallowed, so failures end silently.
    ''' </summary>
    Private Sub SelectDatabaseFile()
        Try
            With DatabaseFileDialog
                .InitialDirectory = DatabaseUpdater.DataFolderPath
                .Filter = ResourceStrings.LookupString(312983)
                .Multiselect = False
                .CheckPathExists = True
                .ValidateNames = True
                .FileName = Nothing
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    If Not AppGlobals.CheckLoginRequired(.FileName, Me) Then
                        MsgBox(ResourceStrings.LookupString(313087), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        Exit Sub
                    End If
                    Call Me.OpenDatabaseFile(.FileName)
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose a database file, checks it, then disconnects the shared connection and
    ''' reconnects to the chosen file. It returns True when the dialog is cancelled, because nothing
    ''' failed.
    ''' </summary>
    Private Function ChooseAndConnectDatabase() As Boolean
        Dim success As Boolean = True
        Try
            With DatabaseFileDialog
                .InitialDirectory = DatabaseUpdater.DataFolderPath
                .Filter = ResourceStrings.LookupString(312983)
                .Multiselect = False
                .CheckPathExists = True
                .ValidateNames = True
                .FileName = Nothing
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' If the database is already resolved, the chosen file is opened here, and the
                    ' validation and reconnect below still run.
                    If DatabaseUpdater.AlreadyResolved Then
                        Call Me.OpenDatabaseFile(.FileName)
                    End If
                    ' The remembered data folder follows the chosen file unless the path is fixed.
                    ' The next dialog then starts there.
                    If Not DatabaseUpdater.FixedDataPath Then DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(.FileName)
                    If Not ValidateDatabaseFile(.FileName) Then
                        success = False
                    End If
                    ' The path is stored before disconnecting, so fdbVerbinden can reconnect to
                    ' the new file. A failed reconnect makes the result False.
                    If success Then
                        AppGlobals.RestoredDatabasePath = .FileName
                        AppGlobals.FDB.Trennen()
                        If Not fdbVerbinden(False) Then
                            success = False
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' An exception is reported, and the value of success at that moment is returned, which
            ' can still be True.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Runs the checks in order, and a later check runs only while the earlier ones have passed.
    ''' The file must not be in use, not already connected, not contain the excluded text, and must
    ''' pass the login. Its version must be between 11 and the application's major version.
    ''' </summary>
    Private Function ValidateDatabaseFile(ByVal fileName As String) As Boolean
        Dim valid As Boolean = True
        Try
            If AppGlobals.FileExists(fileName) Then
                ' The in-use check runs only for a file that exists. A missing file passes this
                ' step.
                If lorreVel.modShared.IsFileInUse(fileName) Then
                    MsgBox(ResourceStrings.LookupString(271905) & AppGlobals.ReportTag & ResourceStrings.LookupString(271987), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    valid = False
                End If
            End If
            If Not AppGlobals.FDB.Verbindung Is Nothing Then
                Dim currentSource As String = AppGlobals.FDB.Verbindung.DataSource
                ' Choosing the file that is already connected fails without any message.
                If currentSource = fileName Then valid = False
            End If
            If valid Then
                If fileName.Contains(ResourceStrings.LookupString(22239)) Then
                    MsgBox(ResourceStrings.LookupString(312837), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    valid = False
                End If
            End If
            If valid Then
                Dim loginOk As Boolean = AppGlobals.CheckLoginRequired(fileName, Me)
                If Not loginOk Then
                    MsgBox(ResourceStrings.LookupString(312936) & fileName.Substring(fileName.LastIndexOf(ResourceStrings.LookupString(22235)) + 1) & ResourceStrings.LookupString(312896), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    valid = False
                End If
            End If
            If valid Then
                Dim versionInfo As DocumentTools.PageRecord = DatabaseMaintenance.ReadVersionInfo(fileName)
                ' A blocked open is reported as an error and returns False directly, skipping the
                ' final return.
                If DatabaseUpdater.IsOpenBlocked = True Then
                    lorreVel.clsJvErr.jvErr(New Exception(ResourceStrings.LookupString(313248)), True, "", "", False, ResourceStrings.LookupString(29313))
                    Return False
                End If
                ' A version id of 0, or one newer than the running application, is rejected. With
                ' major version 14, id 15 fails here, id 9 fails at the next check, and id 12
                ' passes both.
                If versionInfo.Id = 0 Or versionInfo.Id > My.Application.Info.Version.Major Then
                    lorreVel.clsJvErr.jvErr(New Exception(ResourceStrings.LookupString(313140) & fileName & ResourceStrings.LookupString(313112) & versionInfo.Id & ResourceStrings.LookupString(313204) & My.Application.Info.Version.Major.ToString & ResourceStrings.LookupString(313156)), True, "", "", False, ResourceStrings.LookupString(29313))
                    Return False
                End If
                If versionInfo.Id < 11 Then
                    MsgBox(ResourceStrings.LookupString(271905) & fileName & ResourceStrings.LookupString(272245) & versionInfo.Id & ResourceStrings.LookupString(312507), MsgBoxStyle.Information, ResourceStrings.LookupString(271499))
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Exceptions are reported, and valid is returned as it stood when the exception was
            ' raised.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return valid
    End Function

End Class
