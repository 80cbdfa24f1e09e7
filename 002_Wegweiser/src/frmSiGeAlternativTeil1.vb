' Keeps a tree of up to four node levels in _structureTreeView in step with the database rows
' behind them, and lets users with AccessLevel 2 or higher add, assign and delete entries. Each
' node's Name is a one-character level prefix, then its id, then the full Name of its parent, so a
' node's level and ids can be read back from the name alone. AddTreeNode builds these names, and
' DeleteSelectedNode and AssignSelectedItem parse them. The two link-creation methods insert a
' top-level row, add its node and let BuildTreeBranch fill the levels below it. Each data change
' sets bGanzAnders, and after a tree change LoadNodeDetails runs between setting and clearing
' SuppressWarnings.
Partial Public Class frmSiGeAlternativTeil1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected node and its database data after asking the user. The node's level
    ''' prefix decides which questions are asked and what kind of delete is done. Errors go to
    ''' jvErr, and an error raised before the removal step leaves the tree unchanged.
    ''' </summary>
    Private Sub DeleteSelectedNode()
        Try
            Dim node As System.Windows.Forms.TreeNode
            Dim prefix As String
            Dim gewerkId As Long
            Dim parentId As Long
            Dim pos As Integer
            Dim tableName As String
            Dim columnName As String

            gewerkId = 0
            parentId = 0
            prefix = ""
            pos = 0
            tableName = ""
            columnName = ""

            ' Users below access level 2 get no message; the method just returns.
            If AccessLevel < 2 Then Exit Sub
            If Me._structureTreeView.SelectedNode Is Nothing Then Exit Sub
            node = Me._structureTreeView.SelectedNode
            ' The first character of Name is the level prefix that AddTreeNode wrote.
            prefix = Mid(node.Name, 1, 1)
            If prefix = ResourceStrings.LookupString(21530) Then
                ' For a top-level node everything after the prefix is its id, because AddTreeNode
                ' appends no parent name at that level.
                gewerkId = Integer.Parse(Mid(node.Name, 2))
            ElseIf prefix = ResourceStrings.LookupString(108897) Then
                tableName = ResourceStrings.LookupString(407353)
                columnName = ResourceStrings.LookupString(92148)
                ' The node's own id sits between its prefix and the parent's prefix. For a
                ' five-character name made of the prefix, id 12, the parent prefix and id 7,
                ' IndexOf returns 3, pos becomes 4 and Mid(name, 2, 2) yields 12. So despite its
                ' name, parentId holds the selected node's own id. If the parent prefix is not
                ' found, pos is 0, Mid gets a negative length and the exception reaches the
                ' handler.
                pos = node.Name.IndexOf(ResourceStrings.LookupString(21530))
                pos = pos + 1
                parentId = Integer.Parse(Mid(node.Name, 2, pos - 2))
            ElseIf prefix = ResourceStrings.LookupString(108911) Then
                tableName = ResourceStrings.LookupString(407328)
                columnName = ResourceStrings.LookupString(92025)
                ' Same parsing one level down: the search is for the level-two prefix that follows
                ' this node's id.
                pos = node.Name.IndexOf(ResourceStrings.LookupString(108897))
                pos = pos + 1
                parentId = Integer.Parse(Mid(node.Name, 2, pos - 2))
            ElseIf prefix = ResourceStrings.LookupString(108909) Then
                tableName = ResourceStrings.LookupString(407312)
                columnName = ResourceStrings.LookupString(91357)
                ' Same parsing for the fourth level, searching for the level-three prefix.
                pos = node.Name.IndexOf(ResourceStrings.LookupString(108911))
                pos = pos + 1
                parentId = Integer.Parse(Mid(node.Name, 2, pos - 2))
            End If

            Dim bGewerk As Boolean = False
            Dim bTg As Boolean = False
            Dim answer As MsgBoxResult

            ' Top-level deletion: the row is loaded by its id, and its count column decides which
            ' questions are asked.
            If prefix = ResourceStrings.LookupString(21530) Then
                Dim dbGewerk As New lorreVel.DBDaten(AppGlobals.FDB)
                dbGewerk.HoleDaten(ResourceStrings.LookupString(407299) & gewerkId, True, False)
                Dim iAnzGruppen As Integer = Integer.Parse(dbGewerk.Tabelle.Rows(0)(ResourceStrings.LookupString(407400)).ToString)
                ' With a count of zero, a plain yes/no naming the entry is enough. Otherwise Yes
                ' also handles the related rows (bTg), No handles only the entry itself, and
                ' Cancel aborts.
                If iAnzGruppen = 0 Then
                    answer = MsgBox(ResourceStrings.LookupString(407388) & dbGewerk.Tabelle.Rows(0)(ResourceStrings.LookupString(37072)).ToString & ResourceStrings.LookupString(406694), MsgBoxStyle.YesNo, ResourceStrings.LookupString(406653))
                    If answer = MsgBoxResult.No Then Exit Sub
                    bGewerk = True
                Else
                    answer = MsgBox(ResourceStrings.LookupString(406634), MsgBoxStyle.YesNoCancel, ResourceStrings.LookupString(15481))
                    Select Case answer
                        Case MsgBoxResult.Cancel
                            Exit Sub
                        Case MsgBoxResult.Yes
                            bGewerk = True
                            bTg = True
                        Case MsgBoxResult.No
                            bGewerk = True
                    End Select
                End If

                Dim dbTg As lorreVel.DBDaten
                Dim lLoeschen As Integer
                Dim i As Integer
                Dim iG As Integer
                Dim iT As Integer

                ' The related rows are loaded by the same id. A further prompt, whose button style
                ' is read from a resource number, chooses between deleting every row (Yes) and
                ' clearing two columns in each row (No). Any other answer leaves those rows as
                ' they are, and the entry itself is still processed below.
                If bTg Then
                    dbTg = New lorreVel.DBDaten(AppGlobals.FDB)
                    dbTg.HoleDaten(ResourceStrings.LookupString(408221) & gewerkId, True, False)
                    If dbTg.AnzahlZeilen > 0 Then
                        answer = MsgBox(ResourceStrings.LookupString(408290) & 4, CType(CInt(ResourceStrings.LookupString(407802)), MsgBoxStyle))
                        If answer = MsgBoxResult.Yes Then
                            lLoeschen = dbTg.AnzahlZeilen - 1
                            For i = 0 To lLoeschen
                                dbTg.Tabelle.Rows(i).Delete()
                            Next
                            dbTg.Speichern("", Nothing)
                            bGanzAnders = True
                        End If
                        If answer = MsgBoxResult.No Then
                            iG = dbTg.AnzahlZeilen - 1
                            For iT = 0 To iG
                                dbTg.Tabelle.Rows(iT).Item(ResourceStrings.LookupString(92189)) = DBNull.Value
                                dbTg.Tabelle.Rows(iT).Item(ResourceStrings.LookupString(37874)) = DBNull.Value
                                bGanzAnders = True
                            Next
                            dbTg.Speichern("", Nothing)
                        End If
                    End If
                End If

                ' When the column named by resource 91846 is 0, the row is removed outright.
                ' Otherwise the row is deleted only if its related rows were handled too; if not,
                ' column 91868 is set to 0 and the row stays. The link-creation methods write
                ' 91846 as 0 or 1 and 91868 as 1.
                If bGewerk Then
                    If CInt(dbGewerk.Tabelle.Rows(0)(ResourceStrings.LookupString(91846)).ToString) = 0 Then
                        dbGewerk.Tabelle.Rows(0).Delete()
                        dbGewerk.Speichern("", Nothing)
                        bGanzAnders = True
                    Else
                        If bTg Then
                            dbGewerk.Tabelle.Rows(0).Delete()
                            bGanzAnders = True
                        Else
                            dbGewerk.Tabelle.Rows(0).Item(ResourceStrings.LookupString(91868)) = 0
                            bGanzAnders = True
                        End If
                    End If
                End If
                dbGewerk.Speichern("", Nothing)
            ElseIf prefix = ResourceStrings.LookupString(108897) OrElse prefix = ResourceStrings.LookupString(108911) OrElse prefix = ResourceStrings.LookupString(108909) Then
                answer = MsgBox(ResourceStrings.LookupString(407747), MsgBoxStyle.YesNo, ResourceStrings.LookupString(407936))
                If answer <> MsgBoxResult.Yes Then Exit Sub
                Dim dbTgTaTb As New lorreVel.DBDaten(AppGlobals.FDB)
                dbTgTaTb.pfcSqlCmd(ResourceStrings.LookupString(408052) & tableName & ResourceStrings.LookupString(77895) & columnName & ResourceStrings.LookupString(186541) & parentId, False)
            End If

            ' The node is removed from the tree only after the database work has finished. A root
            ' node has no Parent, so it is removed from the TreeView's own collection.
            Dim parentNode As System.Windows.Forms.TreeNode
            parentNode = node.Parent

            If parentNode Is Nothing Then
                Me._structureTreeView.Nodes.Remove(node)
            Else
                parentNode.Nodes.Remove(node)
            End If

            ' After Remove the TreeView may already have another node selected; if so its details
            ' are reloaded. Otherwise the detail controls are reset and disabled.
            If Me._structureTreeView.SelectedNode IsNot Nothing Then
                SuppressWarnings = True
                LoadNodeDetails(Me._structureTreeView.SelectedNode)
                SuppressWarnings = False
            Else
                HighlightStepLabel("")
                ' SuppressCheckEvents is set around the programmatic change so code that reads the
                ' flag can tell the change came from here.
                SuppressCheckEvents = True
                Me.EnableCheckBox.Checked = False
                SuppressCheckEvents = False
                Me.SearchTextBox.Text = ""
                Me.SearchTextBox.Enabled = False
                Me.CloseButton.Enabled = False
                Me.ContextMenuItemSix.Enabled = False
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new top-level entry for the current record and then builds and selects its tree
    ''' branch. When kind matches resource 407810, text and value come from the selected
    ''' QualificationListBox item; otherwise a fixed resource text with value 0 is used.
    ''' </summary>
    Private Sub CreateAlternativeLink(ByVal kind As String)
        Try
            If AccessLevel < 2 Then Exit Sub

            Dim bZug As Boolean
            Dim i As Integer
            Dim linkValue As Integer
            Dim linkText As String
            Dim bMe As Boolean
            Dim dbMin As lorreVel.DBDaten
            Dim min As Long
            Dim newId As Integer
            Dim drwA As System.Data.DataRow

            ' ReportRowCount is reset so the dialog's answer can be read from it afterwards. A
            ' ReportColumnCount that is already nonzero skips the dialog.
            AppGlobals.TableNames.ReportRowCount = 0

            bZug = False
            If AppGlobals.TableNames.ReportColumnCount = 0 Then
                bZug = True
            End If

            If bZug Then
                Dim linkDialog As New frmSigeAltVerknuepfung
                linkDialog.QuestionLabel.Text = ResourceStrings.LookupString(408039)
                linkDialog.HintLabel.Text = ResourceStrings.LookupString(407864)
                linkDialog.ShowDialog()

                ' A dialog answer of 1 or 2 maps to bMe True or False, and 0 aborts unless
                ' ReportColumnCount is set. A ReportColumnCount of 1 or 2 is applied next and
                ' takes precedence.
                Select Case AppGlobals.TableNames.ReportRowCount
                    Case 0
                        If AppGlobals.TableNames.ReportColumnCount = 0 Then
                            Exit Sub
                        End If
                    Case 1
                        bMe = True
                    Case 2
                        bMe = False
                End Select
            End If
            Select Case AppGlobals.TableNames.ReportColumnCount
                Case 1
                    bMe = True
                Case 2
                    bMe = False
            End Select

            If String.Equals(kind, ResourceStrings.LookupString(407810)) Then
                ' With no list selection there is nothing to link, so the method returns before
                ' any change.
                If Me.QualificationListBox.SelectedIndex = -1 Then
                    Exit Sub
                Else
                    i = Me.QualificationListBox.SelectedIndex
                    Dim selectedItem As AppGlobals.ComboItem = CType(Me.QualificationListBox.Items(i), AppGlobals.ComboItem)
                    linkText = selectedItem.DisplayText
                    linkValue = CInt(selectedItem.Value)
                    Me.IsDirty = True
                End If
            Else
                linkText = ResourceStrings.LookupString(132408)
                linkValue = 0
            End If
            ' The sequence value for the new row is the query's first value plus one, or 1 when
            ' the query returns no row or a null. For example, a result of 4 gives 5.
            dbMin = New lorreVel.DBDaten(AppGlobals.FDB)
            dbMin.HoleDaten(ResourceStrings.LookupString(407821) & Me.CurrentRecordId, True, False)

            If dbMin.AnzahlZeilen = 0 Then
                min = 1
            Else
                If dbMin.Tabelle.Rows(0)(0) Is DBNull.Value Then
                    min = 1
                Else
                    min = Integer.Parse(dbMin.Tabelle.Rows(0)(0).ToString) + 1
                End If
            End If

            ' The table is loaded so that NewRow has its columns. The row gets the record id,
            ' text, sequence and value, column 91868 set to 1, and column 91846 set from bMe;
            ' DeleteSelectedNode later reads both of these columns.
            Dim TrennTabelle As New lorreVel.DBDaten(AppGlobals.FDB)
            TrennTabelle.HoleDaten(ResourceStrings.LookupString(407882), True, False)
            drwA = TrennTabelle.Tabelle.NewRow
            drwA(ResourceStrings.LookupString(34115)) = Me.CurrentRecordId
            drwA(ResourceStrings.LookupString(37072)) = linkText
            drwA(ResourceStrings.LookupString(91862)) = min
            drwA(ResourceStrings.LookupString(57568)) = linkValue
            drwA(ResourceStrings.LookupString(91868)) = 1
            If bMe = False Then
                drwA(ResourceStrings.LookupString(91846)) = 0
            Else
                drwA(ResourceStrings.LookupString(91846)) = 1
            End If
            TrennTabelle.Tabelle.Rows.Add(drwA)
            TrennTabelle.Speichern("", Nothing)
            bGanzAnders = True
            ' The id is read from the id column of the table's first row after saving and is used
            ' for the node name and the branch.
            newId = CInt(TrennTabelle.Tabelle.Rows(0)(ResourceStrings.LookupString(36908)).ToString)

            Dim newNode As System.Windows.Forms.TreeNode
            ' Kind 21530 makes AddTreeNode ignore the parent and place the node at root level.
            ' BuildTreeBranch then adds the child levels for this id and value.
            newNode = AddTreeNode(ResourceStrings.LookupString(21530), linkText, newId, Nothing, BaumBezug.Erster)
            BuildTreeBranch(newNode, ResourceStrings.LookupString(409245), newId, linkValue)

            ' GewerkPruefungAlter receives the new id and the current record. Selection and detail
            ' loading follow with SuppressWarnings set, and then the list is emptied.
            clsSiGePlanAlter.GewerkPruefungAlter(linkText, newId, True, Me.CurrentRecordId)
            Me.SuppressWarnings = True
            _structureTreeView.SelectedNode = newNode
            LoadNodeDetails(Me._structureTreeView.SelectedNode)
            Me.SuppressWarnings = False
            Me.QualificationListBox.Items.Clear()

            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as CreateAlternativeLink, but text and value come from the parameters
    ''' instead of the list box. When kind matches 407810, an empty itemText aborts before anything
    ''' is written.
    ''' </summary>
    Private Sub CreateAlternativeLinkDirect(ByVal kind As String, ByVal itemText As String, ByVal itemValue As Integer)
        Try
            If AccessLevel < 2 Then Exit Sub

            Dim bZug As Boolean
            Dim linkValue As Integer
            Dim linkText As String
            Dim bMe As Boolean
            Dim min As Long
            Dim drwW As System.Data.DataRow
            Dim newId As Integer
            Dim dbMin As lorreVel.DBDaten
            Dim dbW As lorreVel.DBDaten

            AppGlobals.TableNames.ReportRowCount = 0

            bZug = False
            If AppGlobals.TableNames.ReportColumnCount = 0 Then
                bZug = True
            End If
            If bZug Then
                Dim linkDialog As New frmSigeAltVerknuepfung
                linkDialog.QuestionLabel.Text = ResourceStrings.LookupString(408039)
                linkDialog.HintLabel.Text = ResourceStrings.LookupString(407864)
                linkDialog.ShowDialog()
                Select Case AppGlobals.TableNames.ReportRowCount
                    Case 0
                        If AppGlobals.TableNames.ReportColumnCount = 0 Then
                            Exit Sub
                        End If
                    Case 1
                        bMe = True
                    Case 2
                        bMe = False
                End Select
            End If
            Select Case AppGlobals.TableNames.ReportColumnCount
                Case 1
                    bMe = True
                Case 2
                    bMe = False
            End Select
            If String.Equals(kind, ResourceStrings.LookupString(407810)) Then
                If itemText = "" Then Exit Sub
                linkText = itemText
                linkValue = itemValue
                Me.IsDirty = True
            Else
                linkText = ResourceStrings.LookupString(132408)
                linkValue = 0
            End If
            dbMin = New lorreVel.DBDaten(AppGlobals.FDB)
            dbMin.HoleDaten(ResourceStrings.LookupString(407821) & Me.CurrentRecordId, True, False)

            If dbMin.AnzahlZeilen = 0 Then
                min = 1
            Else
                If dbMin.Tabelle.Rows(0)(0) Is DBNull.Value Then
                    min = 1
                Else
                    min = Integer.Parse(dbMin.Tabelle.Rows(0)(0).ToString) + 1
                End If
            End If
            ' Unlike CreateAlternativeLink, the row is added to the table loaded with resource
            ' 91779; the fields and flags are the same.
            dbW = New lorreVel.DBDaten(AppGlobals.FDB)
            dbW.HoleDaten(ResourceStrings.LookupString(91779), True, False)
            drwW = dbW.Tabelle.NewRow
            drwW(ResourceStrings.LookupString(34115)) = Me.CurrentRecordId
            drwW(ResourceStrings.LookupString(37072)) = linkText
            drwW(ResourceStrings.LookupString(91862)) = min
            drwW(ResourceStrings.LookupString(57568)) = linkValue
            drwW(ResourceStrings.LookupString(91868)) = 1
            If bMe = False Then
                drwW(ResourceStrings.LookupString(91846)) = 0
            Else
                drwW(ResourceStrings.LookupString(91846)) = 1
            End If
            dbW.Tabelle.Rows.Add(drwW)
            dbW.Speichern("", Nothing)
            bGanzAnders = True
            newId = CInt(dbW.Tabelle.Rows(0)(ResourceStrings.LookupString(36908)).ToString)

            Dim newNode As System.Windows.Forms.TreeNode
            newNode = AddTreeNode(ResourceStrings.LookupString(21530), linkText, newId, Nothing, BaumBezug.Erster)
            BuildTreeBranch(newNode, ResourceStrings.LookupString(409245), newId, linkValue)

            clsSiGePlanAlter.GewerkPruefungAlter(linkText, newId, True, Me.CurrentRecordId)
            Me.SuppressWarnings = True
            _structureTreeView.SelectedNode = newNode
            LoadNodeDetails(Me._structureTreeView.SelectedNode)
            Me.SuppressWarnings = False
            Me.QualificationListBox.Items.Clear()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the selected CatalogListBox item to the top-level entry above the selected node.
    ''' BuildTreeBranch creates the branch, and the resulting node is selected and focused.
    ''' </summary>
    Private Sub AssignSelectedItem()
        Try
            Dim resultNode As System.Windows.Forms.TreeNode
            Dim node As System.Windows.Forms.TreeNode
            Dim i As Integer
            Dim prefix As String
            Dim dbI As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim gewerkId As Integer
            Dim catalogId As Integer

            If AccessLevel < 2 Then Exit Sub
            If Me._structureTreeView.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(409240), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            node = Me._structureTreeView.SelectedNode
            ' Nodes at levels two to four walk up one, two or three parents to reach their
            ' top-level node; any other prefix aborts.
            prefix = Mid(node.Name, 1, 1)
            If prefix = ResourceStrings.LookupString(21530) Then
            Else
                If prefix = ResourceStrings.LookupString(108897) Then
                    node = node.Parent
                ElseIf prefix = ResourceStrings.LookupString(108911) Then
                    node = node.Parent.Parent
                ElseIf prefix = ResourceStrings.LookupString(108909) Then
                    node = node.Parent.Parent.Parent
                Else
                    Exit Sub
                End If
            End If
            ' A top-level Name holds only the prefix and the id, so the rest of the name is the
            ' id.
            gewerkId = CInt(Mid(node.Name, 2).ToString)
            If Me.CatalogListBox.SelectedIndex < 0 Then Exit Sub
            i = Me.CatalogListBox.SelectedIndex
            Dim selectedItem As AppGlobals.ComboItem
            selectedItem = CType(Me.CatalogListBox.Items(i), AppGlobals.ComboItem)
            catalogId = CInt(selectedItem.Value)

            ' Values above 100000 show a notice only once, because _changedModule stays True
            ' afterwards and later assignments skip the message.
            If catalogId > 100000 Then
                If Not Me._changedModule Then
                    MsgBox(ResourceStrings.LookupString(409324), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Me._changedModule = True
                End If
            End If

            ' If rows already exist for this entry and catalog value, the user must confirm adding
            ' it again; No aborts without changes.
            dbI.HoleDaten(ResourceStrings.LookupString(409402) & gewerkId & ResourceStrings.LookupString(58971) & catalogId, True, False)
            If dbI.AnzahlZeilen > 0 Then
                Dim answer As MsgBoxResult
                answer = MsgBox(ResourceStrings.LookupString(409344), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                If answer = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
            Me.IsDirty = True
            resultNode = BuildTreeBranch(node, ResourceStrings.LookupString(46895), gewerkId, catalogId)
            SelectTreeNode(resultNode)
            Me._structureTreeView.Focus()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Creates a node for the given level and attaches it to the tree. Callers use the returned
    ''' node for selection and branch building.
    ''' </summary>
    Private Function AddTreeNode(ByVal kind As String, ByVal nodeText As String, ByVal id As Integer, ByVal parentNode As System.Windows.Forms.TreeNode, ByVal relation As BaumBezug) As System.Windows.Forms.TreeNode
        Dim targetNode As System.Windows.Forms.TreeNode = Nothing
        Dim newNode As System.Windows.Forms.TreeNode = Nothing

        Try
            newNode = New System.Windows.Forms.TreeNode
            With newNode
                .Text = nodeText
            End With
            ' Top-level nodes get the prefix plus id as Name and always go to the root, because
            ' relation and parentNode are overwritten here.
            If kind = ResourceStrings.LookupString(21530) Then
                newNode.Name = ResourceStrings.LookupString(21530) & id.ToString
                newNode.ImageIndex = 6
                newNode.SelectedImageIndex = 4
                relation = BaumBezug.Kind
                parentNode = Nothing
            ElseIf kind = ResourceStrings.LookupString(108897) Then
                ' Lower levels append the parent's full Name, so each Name carries the whole
                ' ancestor chain that DeleteSelectedNode parses. For example, id 5 under a
                ' top-level node with id 7 gives this level's prefix, 5, the top prefix and 7. If
                ' parentNode is Nothing this line throws, the handler reports it, and the node is
                ' returned without being added to the tree.
                newNode.Name = ResourceStrings.LookupString(108897) & CStr(id) & parentNode.Name
                newNode.ImageIndex = 2
                newNode.SelectedImageIndex = 0
            ElseIf kind = ResourceStrings.LookupString(108911) Then
                newNode.Name = ResourceStrings.LookupString(108911) & CStr(id) & parentNode.Name
                newNode.ImageIndex = 11
                newNode.SelectedImageIndex = 9
            ElseIf kind = ResourceStrings.LookupString(108909) Then
                newNode.Name = ResourceStrings.LookupString(108909) & CStr(id) & parentNode.Name
                newNode.ImageIndex = 8
                newNode.SelectedImageIndex = 13
            End If
            ' An unmatched kind leaves Name empty, and the node is still added under parentNode or
            ' at the root.
            If parentNode Is Nothing Then
                _structureTreeView.Nodes.Add(newNode)
            Else
                targetNode = parentNode

                If targetNode Is Nothing Then
                    _structureTreeView.Nodes.Add(newNode)
                Else
                    targetNode.Nodes.Add(newNode)
                End If
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return newNode
    End Function
End Class
