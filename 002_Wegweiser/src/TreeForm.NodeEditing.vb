' Drives in-place renaming and key handling for the ClassTree nodes on TreeForm, and fills the
' date-picker rows and combo boxes from database queries. BeforeLabelEdit stores the node's name
' and text in _editingNodeName and _lastNodeText. AfterLabelEdit then passes the new label to
' ValidateAndSaveNodeName, which checks it against the root nodes and the secondary connection
' before writing it through AppGlobals.FDB. When _viewMode is below 2, every edit path returns
' early and the date pickers are disabled. The date loaders refill DateRows by writing into the
' last row and appending a new one with CreateDateRow, setting IsReadOnly while they run.
Imports lorreVel

Partial Public Class TreeForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the tree recursively. Nodes at levels 0 and 1 recurse into their children, and nodes
    ''' at level 3 or deeper are ignored. A level-2 node whose tag contains the looked-up marker has
    ''' the tag text after the last separator parsed as an integer and passed to UpdateChildImages.
    ''' Each call has its own Try, so a bad tag in one child is reported and its siblings are still
    ''' processed.
    ''' </summary>
    Private Sub ProcessNodeTree(ByVal e As TreeNode)
        Try
            Dim lastbackslash As Integer = -1
            Dim idtom As String = ""

            ' And does not short-circuit, so Tag.ToString runs for every node, not only level-2
            ' ones. A node without a Tag therefore lands in the Catch.
            If e.Level = 2 And e.Tag.ToString.Contains(ResourceStrings.LookupString(134058)) Then
                lastbackslash = e.Tag.ToString.LastIndexOf(ResourceStrings.LookupString(29327))
                If lastbackslash > -1 Then
                    ' Takes everything after the separator. For a 10-character tag with the
                    ' separator at index 7, this reads Substring(8, 2), the last two characters.
                    ' CInt then throws if they are not numeric.
                    idtom = e.Tag.ToString.Substring(lastbackslash + 1, e.Tag.ToString.Length - lastbackslash - 1)
                    UpdateChildImages(CInt(idtom), e)
                End If
            ElseIf e.Level < 2 Then
                For Each k As TreeNode In e.Nodes
                    ProcessNodeTree(k)
                Next
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Records the text box contents on entry into the same _lastNodeText that BeginNodeEdit sets,
    ''' and ValidateAndSaveNodeName compares the new title against it.
    ''' </summary>
    Private Sub SaveCurrentText(sender As Object, e As System.EventArgs) Handles InputTextBox.Enter
        _lastNodeText = InputTextBox.Text
    End Sub
    Private Sub HandleKeyPress(sender As Object, e As KeyPressEventArgs) Handles InputTextBox.KeyPress
    End Sub

    Private Sub HandleUnusedEvent(sender As Object, e As System.EventArgs) Handles InputTextBox.Leave
    End Sub
    ''' <summary>
    ''' Returns True only after the title has been written to the row selected by the node's tag.
    ''' Every rejection, user refusal or exception returns False, and AfterLabelEdit then cancels
    ''' the edit and reopens it.
    ''' </summary>
    Private Function ValidateAndSaveNodeName(ByVal Titel As String, ByVal knot As TreeNode) As Boolean
        Try
            ValidateAndSaveNodeName = False
            Dim khk As Boolean
            Dim i As Integer
            Dim table As DBDaten
            Dim neu As Boolean
            ' A view mode below 2 is read-only, so nothing is saved.
            If _viewMode < 2 Then
                ValidateAndSaveNodeName = False
                Exit Function
            End If
            If String.Equals(Trim(Titel), "") Then
                MsgBox(ResourceStrings.LookupString(194571), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                ValidateAndSaveNodeName = False
                Exit Function
            End If

            neu = False
            ' neu skips the duplicate scan only when _allowDuplicate is set and the title equals
            ' the looked-up default text. OnTreeKeyDown clears _allowDuplicate before each F2
            ' edit, so renames started by F2 always run the scan.
            If _allowDuplicate = True And Titel = ResourceStrings.LookupString(132408) Then
                neu = True
            End If
            khk = False
            If Not neu Then

                'Neuer Knoten oder umbenannter Knoten?
                For i = 0 To Me.ClassTree.Nodes.Count - 1

                    ' Only root-level nodes are compared, and the node being renamed is excluded
                    ' by comparing Tags rather than text, so keeping its own name is not a
                    ' duplicate.
                    If ClassTree.Nodes.Item(i).Tag.ToString <> knot.Tag.ToString Then
                        If ClassTree.Nodes.Item(i).Text = Titel Then khk = True : Exit For
                    End If
                Next

                If khk Then
                    ' Answering Yes accepts a duplicate root name and carries on to the remaining
                    ' checks.
                    If MsgBox(ResourceStrings.LookupString(194645), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                        ValidateAndSaveNodeName = False
                        Exit Function
                    End If
                End If
            End If
            ' The secondary-connection lookup runs only when the title differs from the text
            ' captured at edit start. Single quotes are doubled so the name stays one literal
            ' inside the concatenated query, and any returned row rejects the name.
            If Titel <> _lastNodeText Then
                table = New DBDaten(AppGlobals.SecondaryConnection)

                table.HoleDaten(ResourceStrings.LookupString(195029) & Titel.Replace("'", "''") & ResourceStrings.LookupString(194852), True, False)
                If table.AnzahlZeilen > 0 Then
                    MsgBox(ResourceStrings.LookupString(194832), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    ValidateAndSaveNodeName = False
                    Exit Function
                End If

            End If
            ' Mid is 1-based, so it drops the first three tag characters, the same three-character
            ' prefix OnTreeKeyDown tests. For a six-character tag ending in "123", Gop is 123.
            Dim Gop = Integer.Parse(Mid(knot.Tag.ToString, 4))
            Dim tab As New DBDaten(AppGlobals.FDB)
            tab.HoleDaten(ResourceStrings.LookupString(194886) & Gop.ToString, True, False)
            ' Writes into the first returned row, so a query with no rows throws here and the
            ' function returns False through the Catch.
            tab.Tabelle.Rows(0).Item(ResourceStrings.LookupString(9775)) = Titel
            tab.Speichern("", Nothing)

            ' The MdiParent must be a frmSgpClsStart, otherwise the CType throws and the save
            ' already made is still reported as a failure.
            CType(MdiParent, frmSgpClsStart).bGanzanders = True

            ValidateAndSaveNodeName = True

        Catch ex As Exception

            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ValidateAndSaveNodeName = False
        End Try
    End Function

    ''' <summary>
    ''' This has no Try, so a BeforeLabelEdit with no selected node throws out of the handler.
    ''' SelectedNode is cleared here and restored to e.Node by OnNodeLabelEdited.
    ''' </summary>
    Private Sub BeginNodeEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles ClassTree.BeforeLabelEdit
        _editingNodeName = ClassTree.SelectedNode.Name
        _lastNodeText = ClassTree.SelectedNode.Text
        ClassTree.SelectedNode = Nothing
    End Sub
    ''' <summary>
    ''' Reselects the collapsed node and runs KnotenClick only for nodes with the looked-up image
    ''' key.
    ''' </summary>
    Private Sub OnNodeSelected2(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTree.AfterCollapse
        ClassTree.SelectedNode = e.Node
        If ClassTree.SelectedNode.ImageKey = ResourceStrings.LookupString(51177) Then

            KnotenClick(e.Node)


        End If

    End Sub
    Private Sub OnNodeLabelEdited(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles ClassTree.AfterLabelEdit
        Try
            If _viewMode < 2 Then Exit Sub
            Dim old_text As String
            Dim neuername As String
            ' An empty _editingNodeName means no edit was started through BeginNodeEdit, or the
            ' last one was already committed at the success branch below, so the event is ignored.
            If _editingNodeName = "" Then
                Exit Sub

            End If
            old_text = e.Node.Text

            ' A Nothing label means the edit was cancelled. The details group is re-enabled and
            ' editing ends, but _editingNodeName stays set.
            If e.Label Is Nothing Then

                e.CancelEdit = True
                ClassTree.SelectedNode = e.Node
                _isLabelEditing = False
                Me.DetailsGroupBox.Enabled = True
                Exit Sub
            End If

            ' Whitespace-only labels are refused with a message and the old text is kept.
            If String.Equals(Trim(e.Label), "") Then
                MsgBox(ResourceStrings.LookupString(196264), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                e.CancelEdit = True
                ClassTree.SelectedNode = e.Node
                _isLabelEditing = False
                Me.DetailsGroupBox.Enabled = True

                Exit Sub
            End If

            ' Trim already rejected "", so at this point neuername always takes e.Label.
            If e.Label = "" Then neuername = e.Node.Text Else neuername = e.Label

            ' On failure the old text is restored and BeginEdit reopens the editor, so the user
            ' stays in edit mode with DetailsGroupBox still disabled.
            If Not ValidateAndSaveNodeName(neuername, e.Node) Then
                e.CancelEdit = True
                e.Node.Text = old_text
                e.Node.BeginEdit()
            Else
                _editingNodeName = ""
                e.CancelEdit = False
                e.Node.EndEdit(False)
                _isLabelEditing = False
                Me.DetailsGroupBox.Enabled = True
            End If
            ClassTree.Update()
            ClassTree.Refresh()
            ClassTree.SelectedNode = e.Node
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Handles KeyUp. F2 on a node with the rename prefix starts editing and returns. Otherwise
    ''' KnotenClick runs first, then Space or Delete may act on the same node.
    ''' </summary>
    Private Sub OnTreeKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ClassTree.KeyUp
        Try
            If ClassTree.Nodes.Count = 0 Then Exit Sub
            If ClassTree.SelectedNode Is Nothing Then Exit Sub
            ' prSiGeCheck is reset on every key release that reaches this point.
            prSiGeCheck = False
            ' Substring(0, 3) throws for tags shorter than three characters, and the Catch reports
            ' it.
            If String.Equals(ClassTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(37564)) = True Then
                If e.KeyCode = Keys.F2 Then
                    If ClassTree.SelectedNode IsNot Nothing And _viewMode > 1 Then
                        ClassTree.LabelEdit = True
                        ClassTree.LabelEdit = True
                        _allowDuplicate = False
                        ClassTree.SelectedNode.BeginEdit()
                        _isLabelEditing = True
                        ' DetailsGroupBox stays disabled until OnNodeLabelEdited ends the edit,
                        ' either by cancelling or after a successful save.
                        Me.DetailsGroupBox.Enabled = False
                        Exit Sub
                    End If
                End If
            End If

            KnotenClick(ClassTree.SelectedNode)
            ' Space acts only on nodes with the second prefix. Ganzes starts False and is handed
            ' to ProcessNodeAction and then to UpdateNodeDisplay, in that order.
            If String.Equals(ClassTree.SelectedNode.Tag.ToString.Substring(0, 3), ResourceStrings.LookupString(11629)) = True Then
                If e.KeyCode = Keys.Space Then
                    Dim Ganzes As Boolean = False
                    ProcessNodeAction(ClassTree.SelectedNode, Ganzes)
                    UpdateNodeDisplay(ClassTree.SelectedNode, Ganzes, True)

                End If
            End If
            ' Delete is ignored in read-only view modes.
            If e.KeyCode = Keys.Delete Then
                If _viewMode < 2 Then Exit Sub
                ActivateTreeNode(ClassTree.SelectedNode)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Converts the screen mouse position to tree client coordinates and returns True when X lies
    ''' strictly within the 20 pixels left of the node's bounds. For bounds starting at X = 60, X
    ''' values 41 to 59 count. Y is not checked.
    ''' </summary>
    Private Function IsClickOnNodeIcon(ByVal e As TreeNode) As Boolean
        IsClickOnNodeIcon = False
        Dim t As Point = Control.MousePosition
        Dim t0 As Rectangle = e.Bounds
        Dim p = ClassTree.PointToClient(t)
        If p.X < t0.X And p.X > t0.X - 20 Then
            IsClickOnNodeIcon = True
        End If

    End Function
    ''' <summary>
    ''' _hasEdits is True only for the duration of the call. If that call throws, the reset line is
    ''' skipped and _hasEdits stays True, because the Catch does not clear it.
    ''' </summary>
    Private Sub OnPeriodChanged(sender As Object, e As EventArgs)

        Try
            If _viewMode < 2 Then Exit Sub
            _hasEdits = True
            OnDatePickerChanged(sender, True)
            _hasEdits = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Clears the rows first and then toggles only the first row's pickers, so ClearDateRows must
    ''' leave DateRows(0) in place.
    ''' </summary>
    Private Sub SetDatePickersEnabled(ByVal enable As Boolean)
        Try
            ClearDateRows()
            If Not enable Then
                DateRows(0).StartPicker.Enabled = False
                DateRows(0).EndPicker.Enabled = False
            Else
                DateRows(0).StartPicker.Enabled = True
                DateRows(0).EndPicker.Enabled = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' If z is 0, the rows are only cleared. For p = -1, each result row fills the last DateRow and
    ''' CreateDateRow appends a fresh one, so three rows mean three fills and three appends. Any
    ''' other p loads only the final result row, and an empty result makes Rows(-1) throw into the
    ''' Catch.
    ''' </summary>
    Private Sub LoadDateRows(ByVal z As Integer, ByVal p As Integer)
        Try
            ClearDateRows()
            If z <> 0 Then
                Dim dt As New DBDaten(AppGlobals.FDB)
                dt.HoleDaten(ResourceStrings.LookupString(196341) & z.ToString & ResourceStrings.LookupString(196312), False, False)
                If p = -1 Then
                    ' IsReadOnly is raised only around the multi-row loop. It is not reset if an
                    ' exception leaves that loop.
                    IsReadOnly = True

                    For Each ro As DataRow In dt.Tabelle.Rows

                        If Not ro.Item(ResourceStrings.LookupString(44623)) Is DBNull.Value Then
                            ' Format is switched from Custom to Short only when a value exists.
                            ' OnDatePickerChanged ignores pickers still in Custom format.
                            DateRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                            DateRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DateRows(RowCount - 1).StartPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(44623)))

                        End If
                        If Not ro.Item(ResourceStrings.LookupString(44981)) Is DBNull.Value Then
                            DateRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                            DateRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DateRows(RowCount - 1).EndPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(44981)))
                        End If
                        ' Index holds the row's key column and is later sent as Nummer in
                        ' DatumVerlassen.
                        DateRows(RowCount - 1).Index = CInt((ro.Item(ResourceStrings.LookupString(44974)).ToString))
                        ' The action button is enabled only in view mode 2, while the pickers
                        ' below are enabled for any mode above 1.
                        If _viewMode = 2 Then
                            DateRows(RowCount - 1).ActionButton.Enabled = True
                        End If
                        CreateDateRow()

                    Next
                    IsReadOnly = False
                Else
                    Dim ro As DataRow = dt.Tabelle.Rows(dt.AnzahlZeilen - 1)
                    If Not ro.Item(ResourceStrings.LookupString(44623)) Is DBNull.Value Then
                        DateRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                        DateRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DateRows(RowCount - 1).StartPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(44623)))


                    End If
                    If Not ro.Item(ResourceStrings.LookupString(44981)) Is DBNull.Value Then
                        DateRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                        DateRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DateRows(RowCount - 1).EndPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(44981)))
                    End If
                    DateRows(RowCount - 1).Index = CInt((ro.Item(ResourceStrings.LookupString(44974)).ToString))
                End If
            Else
                ClearDateRows()
            End If
            ' The enabled state applies to every row, including the empty row appended after the
            ' last record.
            If _viewMode > 1 Then
                For Each row As DateRow In DateRows
                    row.StartPicker.Enabled = True
                    row.EndPicker.Enabled = True
                Next
            Else
                For Each row As DateRow In DateRows
                    row.StartPicker.Enabled = False
                    row.EndPicker.Enabled = False
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Follows LoadDateRows with a different query and columns. IsReadOnly covers both branches
    ''' here and is reset in the Catch as well.
    ''' </summary>
    Private Sub ReloadDateRows(ByVal z As Integer, ByVal p As Integer)
        Try
            IsReadOnly = True
            Dim dt As New DBDaten(AppGlobals.FDB)
            ClearDateRows()
            If z <> 0 Then
                dt.HoleDaten(ResourceStrings.LookupString(196144) & z & ResourceStrings.LookupString(196101), False, False)
                If p = -1 Then

                    For Each ro As DataRow In dt.Tabelle.Rows

                        If Not ro.Item(ResourceStrings.LookupString(40437)) Is DBNull.Value Then
                            DateRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                            DateRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DateRows(RowCount - 1).StartPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(40437)))

                        End If
                        If Not ro.Item(ResourceStrings.LookupString(40442)) Is DBNull.Value Then
                            DateRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                            DateRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DateRows(RowCount - 1).EndPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(40442)))
                        End If
                        DateRows(RowCount - 1).Index = CInt((ro.Item(ResourceStrings.LookupString(70016)).ToString))
                        If _viewMode = 2 Then
                            DateRows(RowCount - 1).ActionButton.Enabled = True
                        End If
                        CreateDateRow()

                    Next
                Else
                    ' With p other than -1, only the last result row is shown. An empty result
                    ' throws into the Catch, which still resets IsReadOnly.
                    Dim ro As DataRow = dt.Tabelle.Rows(dt.Tabelle.Rows.Count - 1)
                    If Not ro.Item(ResourceStrings.LookupString(40437)) Is DBNull.Value Then
                        DateRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                        DateRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DateRows(RowCount - 1).StartPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(40437)))


                    End If
                    If Not ro.Item(ResourceStrings.LookupString(40442)) Is DBNull.Value Then
                        DateRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                        DateRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DateRows(RowCount - 1).EndPicker.Value = CDate(ro.Item(ResourceStrings.LookupString(40442)))
                    End If
                    DateRows(RowCount - 1).Index = CInt((ro.Item(ResourceStrings.LookupString(70016)).ToString))
                End If
            Else
                ClearDateRows()
            End If
            If _viewMode > 1 Then
                For Each row As DateRow In DateRows
                    row.StartPicker.Enabled = True
                    row.EndPicker.Enabled = True
                Next
            Else
                For Each row As DateRow In DateRows
                    row.StartPicker.Enabled = False
                    row.EndPicker.Enabled = False
                Next
            End If
            IsReadOnly = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            IsReadOnly = False
        End Try
    End Sub

    ''' <summary>
    ''' The checked state of FourthRadioButton picks the source: the secondary connection with one
    ''' query, otherwise FDB with the value 1 inserted into another query. The list is cleared
    ''' first.
    ''' </summary>
    Private Sub FillComboBoxes()
        Try
            CategoryComboBox.Items.Clear()
            If FourthRadioButton.Checked Then
                Dim dt As New DBDaten(AppGlobals.SecondaryConnection)
                dt.HoleDaten(ResourceStrings.LookupString(196220), False, False)
                For Each ro As DataRow In dt.Tabelle.Rows
                    CategoryComboBox.Items.Add(ro.Item(ResourceStrings.LookupString(43396)))
                Next
            Else
                Dim dt As New DBDaten(AppGlobals.FDB)
                dt.HoleDaten(ResourceStrings.LookupString(196535) & 1 & ResourceStrings.LookupString(196504), True, False)
                For Each ro As DataRow In dt.Tabelle.Rows
                    CategoryComboBox.Items.Add(ro.Item(ResourceStrings.LookupString(13887)))
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' SortComboBox is not cleared first, so each call appends another full set of ComboItems.
    ''' </summary>
    Private Sub FillListItems()
        Dim dt As DBDaten
        Try
            dt = New DBDaten(AppGlobals.SecondaryConnection)
            dt.HoleDaten(ResourceStrings.LookupString(196606), False, False)
            For Each ro As DataRow In dt.Tabelle.Rows
                SortComboBox.Items.Add(New AppGlobals.ComboItem(ro.Item(ResourceStrings.LookupString(196552)), ro.Item(ResourceStrings.LookupString(196403)).ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Ignores changes while _hasEdits or SuppressUpdates is set, in read-only modes, and for
    ''' pickers still in Custom format. The picker name must end in a one-based row number after one
    ''' leading character, so a name with suffix "3" reads DateRows(2).
    ''' </summary>
    Private Sub OnDatePickerChanged(sender As Object, e As System.EventArgs)
        Try
            If _hasEdits Or SuppressUpdates Then Exit Sub

            If _viewMode < 2 Then

                Exit Sub
            End If
            If CType(sender, DateTimePicker).Format = DateTimePickerFormat.Custom Then Exit Sub
            Dim dene As String
            dene = CType(sender, DateTimePicker).Name
            Dim wernphok As Integer = Integer.Parse(dene.Substring(1))
            Dim ma As New DatumVerlassen
            If ClassTree.SelectedNode Is Nothing Then Exit Sub
            OnDatePickerChanged(sender, False)
            ' GewoderGefahr is True when the selected node has the same tag prefix that allows F2
            ' renaming.
            If ClassTree.SelectedNode.Tag.ToString.Substring(0, 3) = ResourceStrings.LookupString(37564) Then ma.GewoderGefahr = True Else ma.GewoderGefahr = False
            ma.Nummer = DateRows(wernphok - 1).Index
            RaiseEvent DatumVerlassen(ma)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Integer.Parse runs outside any Try, so a picker name without a numeric suffix throws out of
    ''' this handler and leaves IsReadOnly True.
    ''' </summary>
    Private Sub OnDatePickerLeave(sender As Object, e As System.EventArgs)
        IsReadOnly = True
        Dim dene As String
        dene = CType(sender, DateTimePicker).Name
        Dim wernphok As Integer = Integer.Parse(dene.Substring(1))
        IsReadOnly = False
    End Sub
    Private Sub OnDatePickerKeyPress(sender As Object, e As KeyPressEventArgs)
        If _viewMode < 2 Then
            Exit Sub
        End If

        Dim dtpicker As DateTimePicker
        dtpicker = CType(sender, DateTimePicker)
        ' A digit typed into a picker still showing the looked-up placeholder format switches it
        ' to the short date pattern and sets that day of the current month. Typing '7' gives the
        ' 7th, and typing '0' gives the last day of the previous month, because DateSerial rolls
        ' day 0 backwards.
        If dtpicker.CustomFormat = ResourceStrings.LookupString(29325) Then
            If e.KeyChar >= "0"c And e.KeyChar <= "9"c Then
                If dtpicker.CustomFormat = ResourceStrings.LookupString(29325) Then
                    dtpicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    dtpicker.Value = DateSerial(Now.Year, Now.Month, CInt(e.KeyChar.ToString))

                    OnDatePickerChanged(sender, False)
                End If

            End If
        End If

    End Sub

End Class
