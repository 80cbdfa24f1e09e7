' Drives the selection side of a form whose tree recognises four node kinds, told apart by the
' first character of each node's name, with the numeric key in the characters after it. Clicking a
' node runs LoadNodeDetails, which fills in missing children from the database on demand and then
' switches buttons, menu items and inputs to match the node kind and AccessLevel.
' ShowSelectionDialog climbs from the selected node to its Abteilung ancestor and lists the
' entries that can still be added there. After a choice it builds and selects the new branch
' through SelectTreeNode, which ends in LoadNodeDetails again. Most click handlers forward to one
' of two actions depending on ModeCheckBox, and the combo box handlers share IsDirty to tell typed
' keys from a real pick.
Partial Public Class frmSiGeAlternativTeil1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets a user with AccessLevel of at least 2 add an entry to the Abteilung that owns the
    ''' selected node; a lower level, no selection, or a node of unknown kind ends the routine
    ''' without any change.
    ''' </summary>
    Private Sub ShowSelectionDialog()
        Try
            If AccessLevel < 2 Then
                Return
            End If

            If _structureTreeView.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(403292), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Return
            End If

            ' Selected node im Baum
            Dim ndItem As TreeNode = _structureTreeView.SelectedNode

            ' The first character of the node name marks its kind, and each kind below Abteilung
            ' climbs one parent level per step, so after the Select ndItem is the Abteilung node;
            ' any other kind leaves the routine.
            Dim sNodeKennung As String = Mid(ndItem.Name, 1, 1)
            Select Case sNodeKennung
                Case ResourceStrings.LookupString(21530)         ' Abteilung
                    ' Nichts machen, hier sind wir richtig
                Case ResourceStrings.LookupString(108897)     ' Arbeitsplatz
                    ndItem = ndItem.Parent      ' parent ist Abteilung
                Case ResourceStrings.LookupString(108911)     ' Tätigkeit
                    ndItem = ndItem.Parent.Parent           ' Parent ist Arbeitsplatz, grandparent Abteilung
                Case ResourceStrings.LookupString(108909)    ' Einzelgefährdung
                    ndItem = ndItem.Parent.Parent.Parent   ' greatgrandparent ist Abteilung
                Case Else
                    Return
            End Select

            ' Everything after the kind character is the Abteilung key, e.g. a name made of the
            ' marker followed by 17 gives nAbtNr = 17; a non-numeric remainder makes CInt throw,
            ' which the Catch reports.
            Dim nAbtNr As Integer = CInt(Mid(ndItem.Name, 2))

            Dim GewAusw As New frmSigeGewAuswahl
            GewAusw.Text = ResourceStrings.LookupString(399222)
            GewAusw.HintLabel.Text = ResourceStrings.LookupString(399206)
            GewAusw.TitleLabel.Text = ResourceStrings.LookupString(398518)

            ' The dialog's list is rebuilt from scratch on each call, so old items are removed
            ' first.
            GewAusw.SelectionBox.Items.Clear()

            ' Gewerk auswählen, zu der eine neue Einzelgefaehrdung erstellt werden soll
            Dim tbTSIGew As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            ' This first source is read through SecondaryConnection, while the two below go
            ' through AppGlobals.FDB, so the offered list mixes rows from two connections.
            tbTSIGew.HoleDaten(ResourceStrings.LookupString(398498), True, False)
            ' Bereits vorhandene Gewerke aussortieren
            Dim tbAbtGew As New lorreVel.DBDaten(AppGlobals.FDB)
            tbAbtGew.HoleDaten(ResourceStrings.LookupString(398589) & nAbtNr & ResourceStrings.LookupString(398543), True, False)
            ' Collects the keys the Abteilung already has, read from column 0, so they can be
            ' filtered out of the first source below.
            Dim lstPKExistGew As New List(Of Integer)
            For Each rwAbtGew As DataRow In tbAbtGew.Tabelle.Rows
                lstPKExistGew.Add(CInt(rwAbtGew.Item(0).ToString))  ' Pk steht in erster Spalte
            Next
            For Each rwTSIGew As DataRow In tbTSIGew.Tabelle.Rows
                ' Only rows of the first source whose key is not yet in lstPKExistGew are offered;
                ' each ComboItem carries the key as its value and shows two columns joined by a
                ' looked-up separator.
                If lstPKExistGew.Contains(CInt(rwTSIGew.Item(ResourceStrings.LookupString(40747)).ToString)) = False Then
                    GewAusw.SelectionBox.Items.Add(New AppGlobals.ComboItem(rwTSIGew.Item(ResourceStrings.LookupString(40747)), rwTSIGew.Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(46737) & rwTSIGew.Item(ResourceStrings.LookupString(57551)).ToString))
                End If
            Next

            ' Rows of this third set, also built around nAbtNr, are added without the key filter
            ' applied above.
            Dim tbTOMGew As New lorreVel.DBDaten(AppGlobals.FDB)
            tbTOMGew.HoleDaten(ResourceStrings.LookupString(398395) & nAbtNr & ResourceStrings.LookupString(398429), True, False)
            For Each rwTOMGew As DataRow In tbTOMGew.Tabelle.Rows
                GewAusw.SelectionBox.Items.Add(New AppGlobals.ComboItem(rwTOMGew.Item(ResourceStrings.LookupString(47103)), rwTOMGew.Item(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(46737) & rwTOMGew.Item(ResourceStrings.LookupString(58310)).ToString))
            Next

            ' ShowDialog blocks until the dialog closes; an empty AuswahlText is treated as
            ' cancel, so no branch is built.
            GewAusw.ShowDialog()
            If GewAusw.AuswahlText.Length < 1 Then Exit Sub

            Dim nGewNr As Integer = GewAusw.AuswahlNr
            ' BuildTreeBranch hangs the chosen key under the Abteilung node and returns the new
            ' node, which SelectTreeNode then expands, selects and loads.
            Dim nodeNeuesGewerk As TreeNode = BuildTreeBranch(ndItem, ResourceStrings.LookupString(46895), nAbtNr, nGewNr)
            SelectTreeNode(nodeNeuesGewerk)

            ' Returns focus to the tree after the modal dialog so keyboard navigation continues
            ' there.
            _structureTreeView.Focus()

        Catch exx As Exception
            lorreVel.clsJvErr.jvErr(exx, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Only touches the controls for AccessLevel 2 and above, so lower levels keep whatever state
    ''' LoadNodeDetails gave them; ModeCheckBox and ModeOption are enabled whatever bEnable is.
    ''' </summary>
    Private Sub SetEditButtonsEnabled(bEnable As Boolean)
        If AccessLevel >= 2 Then
            ActionButtonTwo.Enabled = bEnable
            ContextMenuItemTwo.Enabled = bEnable
            ContextMenuItemFour.Enabled = bEnable
            ModeCheckBox.Enabled = True
            ModeOption.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Expands, selects and loads a node, ignoring Nothing; going through LoadNodeDetails is what
    ''' fills in lazily loaded children and sets the controls for the node kind.
    ''' </summary>
    Private Sub SelectTreeNode(ndItem As TreeNode)
        If ndItem IsNot Nothing Then
            ' evtl. Knoten manuell expandieren
            If ndItem.IsExpanded = False Then ndItem.Expand()
            _structureTreeView.SelectedNode = ndItem
            LoadNodeDetails(ndItem)
        End If
    End Sub

    ''' <summary>
    ''' Moves the selection to nCursorPos, stepping back one when that index lies past the end: with
    ''' 5 items, 5 selects index 4 and 2 selects index 2. An empty list is left alone.
    ''' </summary>
    Private Sub SelectListBoxIndex(lst As ListBox, nCursorPos As Integer)
        If lst.Items.Count > 0 Then
            If lst.Items.Count < (nCursorPos + 1) Then
                lst.SelectedIndex = nCursorPos - 1
            Else
                lst.SelectedIndex = nCursorPos
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as SelectListBoxIndex, but sets Selected on the ListViewItem, which in a
    ''' multi-select view adds to the existing selection instead of replacing it.
    ''' </summary>
    Private Sub SelectListViewIndex(lvw As ListView, nCursorPos As Integer)
        If lvw.Items.Count > 0 Then
            If lvw.Items.Count < (nCursorPos + 1) Then
                lvw.Items(nCursorPos - 1).Selected = True
            Else
                lvw.Items(nCursorPos).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adjusts only the one-past-the-end case: with 3 items, 3 selects index 2. There is no empty
    ''' check, so on an empty box 0 equals Count and SelectedIndex becomes -1, which clears the
    ''' selection.
    ''' </summary>
    Private Sub SelectComboIndex(cbx As ComboBox, nCursorPos As Integer)
        If nCursorPos = cbx.Items.Count Then
            cbx.SelectedIndex = nCursorPos - 1
        Else
            cbx.SelectedIndex = nCursorPos
        End If
    End Sub

    Private Sub OnCloseClick(sender As System.Object, e As System.EventArgs)

        Close()

    End Sub

    ''' <summary>
    ''' Hides this form and shows fTeil2 on the parent; the cast needs Parent to be a
    ''' frmSigeAlternativeStart, otherwise CType throws.
    ''' </summary>
    Private Sub ReturnToStart(sender As System.Object, e As System.EventArgs) Handles BackButton.Click
        Me.Visible = False
        CType(Me.Parent, frmSigeAlternativeStart).fTeil2.Visible = True
    End Sub

    ''' <summary>
    ''' Central handler for a node becoming current: records its name in SelectedNodeName, selects
    ''' it, loads missing grandchildren for the two upper levels, and sets the control state for its
    ''' kind.
    ''' </summary>
    Private Sub LoadNodeDetails(ndItem As TreeNode)
        Try
            Dim ndChild As TreeNode
            Dim nAnzahl, i, nArbPlNr, nTaetigNr As Integer
            Dim sNodeKennung, sMeldung As String
            Dim nAbtNr As Integer
            Dim tbDaten As New lorreVel.DBDaten(AppGlobals.FDB)

            If ndItem Is Nothing Then Return

            ' Common reset done for every node before the per-kind settings below.
            InfoPanel.Visible = False
            SelectedNodeName = ndItem.Name
            _structureTreeView.SelectedNode = ndItem
            CloseButton.Enabled = True
            ContextMenuItemSix.Enabled = True

            sNodeKennung = Mid(ndItem.Name, 1, 1)
            Select Case sNodeKennung
                Case ResourceStrings.LookupString(21530)         ' Abteilung
                    nAnzahl = ndItem.Nodes.Count
                    Dim tbAbt As lorreVel.DBDaten
                    If nAnzahl > 0 Then
                        For i = 0 To nAnzahl - 1
                            ndChild = ndItem.Nodes(i)
                            ' Children that already have nodes are not loaded again, so repeated
                            ' clicks on the same Abteilung do not add duplicate nodes.
                            If ndChild.Nodes.Count = 0 Then
                                ' Cuts out the child's number between its first character and the
                                ' first occurrence of this node's kind marker: if the marker sits
                                ' at zero-based index 4, nPos becomes 5 as a 1-based position and
                                ' Mid(name, 2, 3) returns the three characters at positions 2 to
                                ' 4. A name without the marker gives nPos 0 and a negative length,
                                ' which Mid rejects with an exception.
                                Dim nPos As Integer = ndChild.Name.IndexOf(sNodeKennung)
                                nPos = nPos + 1
                                nArbPlNr = Integer.Parse(Mid(ndChild.Name, 2, nPos - 2))
                                tbDaten.HoleDaten(ResourceStrings.LookupString(398775) & nArbPlNr & ResourceStrings.LookupString(398726), True, False)
                                For Each rwDaten As DataRow In tbDaten.Tabelle.Rows
                                    ' Each returned row becomes a child of the workplace node with
                                    ' the next level's kind marker, its text taken from one column
                                    ' and its key from another.
                                    AddTreeNode(ResourceStrings.LookupString(108911), rwDaten.Item(ResourceStrings.LookupString(91939)).ToString, CInt(rwDaten.Item(ResourceStrings.LookupString(92025)).ToString), ndChild, BaumBezug.Kind)
                                Next
                            End If
                        Next
                    Else
                        ' An Abteilung without children only produces a warning, which
                        ' SuppressWarnings can silence; the control setup below still runs.
                        If Not SuppressWarnings Then
                            sMeldung = ResourceStrings.LookupString(398834)
                            MsgBox(sMeldung, MsgBoxStyle.Exclamation, ResourceStrings.LookupString(84457))
                        End If
                    End If
                    HighlightStepLabel(sNodeKennung)
                    _structureTreeView.LabelEdit = True
                    SearchTextBox.Enabled = True
                    NodeActionButton.Enabled = True
                    NodeActionButton.Text = ResourceStrings.LookupString(400119)
                    nAbtNr = Integer.Parse(Mid(ndItem.Name, 2))
                    tbAbt = New lorreVel.DBDaten(AppGlobals.FDB)
                    ' Rows(0) below needs the Abteilung record to exist; an empty result throws
                    ' into the Catch and the remaining settings are skipped.
                    tbAbt.HoleDaten(ResourceStrings.LookupString(400086) & nAbtNr, True, False)
                    ' The Abteilung key is kept on the checkbox's Tag.
                    EnableCheckBox.Tag = nAbtNr
                    ' SuppressCheckEvents is False only while Checked is set from code and True
                    ' again right after; every kind uses the same bracket.
                    SuppressCheckEvents = False
                    ' A stored value of 0 unchecks the box; any other number checks it.
                    If CInt(tbAbt.Tabelle.Rows(0).Item(ResourceStrings.LookupString(91846)).ToString) = 0 Then
                        EnableCheckBox.Checked = False
                    Else
                        EnableCheckBox.Checked = True
                    End If
                    SuppressCheckEvents = True
                    DepartmentButton.Enabled = True
                    ' ResetButton and SaveButton are enabled only for AccessLevel exactly 2 and
                    ' only on Abteilung nodes; every other kind disables them.
                    If AccessLevel = 2 Then
                        ResetButton.Enabled = True
                        SaveButton.Enabled = True
                    End If
                    ContextMenuItemSeven.Enabled = True
                    ContextMenuItemEight.Enabled = True
                    ' On an Abteilung the edit buttons are switched off for AccessLevel 2 and
                    ' above, while ModeCheckBox and ModeOption are still enabled by the helper.
                    SetEditButtonsEnabled(False)
                    DetailButton.Enabled = False
                    ContextMenuItemThree.Enabled = False
                    ContextMenuItemFive.Enabled = False
                    SetControlsEnabled(False)
                    OverviewButton.Enabled = True

                Case ResourceStrings.LookupString(108897)     ' Arbeitsplatz
                    ' Same lazy loading one level down: each activity child without nodes gets its
                    ' single-hazard nodes, its number cut out by the same marker rule as above.
                    nAnzahl = ndItem.Nodes.Count
                    If nAnzahl > 0 Then
                        ndChild = ndItem.Nodes(0)
                        For i = 0 To nAnzahl - 1
                            ndChild = ndItem.Nodes(i)
                            If ndChild.Nodes.Count = 0 Then
                                Dim nPos As Integer = ndChild.Name.IndexOf(sNodeKennung)
                                nPos = nPos + 1
                                nTaetigNr = Integer.Parse(Mid(ndChild.Name, 2, nPos - 2))
                                Dim tbTaetig As New lorreVel.DBDaten(AppGlobals.FDB)
                                tbTaetig.HoleDaten(ResourceStrings.LookupString(399931) & nTaetigNr & ResourceStrings.LookupString(399885), True, False)
                                For Each rwTaetig As DataRow In tbTaetig.Tabelle.Rows
                                    AddTreeNode(ResourceStrings.LookupString(108909), rwTaetig.Item(ResourceStrings.LookupString(91305)).ToString, CInt(rwTaetig.Item(ResourceStrings.LookupString(91357)).ToString), ndChild, BaumBezug.Kind)
                                Next
                            End If
                        Next
                    End If
                    HighlightStepLabel(sNodeKennung)
                    ' Workplace nodes cannot be renamed in place and leave the search box
                    ' disabled, unlike the other three kinds.
                    _structureTreeView.LabelEdit = False
                    SuppressCheckEvents = False
                    EnableCheckBox.Checked = False
                    SuppressCheckEvents = True
                    SearchTextBox.Enabled = False
                    DepartmentButton.Enabled = False
                    ResetButton.Enabled = False
                    SaveButton.Enabled = False
                    ContextMenuItemSeven.Enabled = False
                    ContextMenuItemEight.Enabled = False
                    DetailButton.Enabled = False
                    ContextMenuItemThree.Enabled = False
                    ContextMenuItemFive.Enabled = False
                    SetControlsEnabled(False)
                    SetEditButtonsEnabled(True)
                    NodeActionButton.Text = ResourceStrings.LookupString(399992)

                Case ResourceStrings.LookupString(108911)     ' Tätigkeit
                    ' Activity nodes need no loading; they enable the detail actions while
                    ' SetControlsEnabled stays off.
                    HighlightStepLabel(sNodeKennung)
                    _structureTreeView.LabelEdit = True
                    SearchTextBox.Enabled = True
                    NodeActionButton.Enabled = True
                    NodeActionButton.Text = ResourceStrings.LookupString(399938)
                    DepartmentButton.Enabled = False
                    SuppressCheckEvents = False
                    EnableCheckBox.Checked = False
                    SuppressCheckEvents = True
                    ResetButton.Enabled = False
                    SaveButton.Enabled = False
                    ContextMenuItemSeven.Enabled = False
                    ContextMenuItemEight.Enabled = False
                    SetEditButtonsEnabled(True)
                    DetailButton.Enabled = True
                    ContextMenuItemThree.Enabled = True
                    ContextMenuItemFive.Enabled = True
                    SetControlsEnabled(False)
                    InfoPanel.Visible = False

                Case ResourceStrings.LookupString(108909)    ' Einzelgefährdung
                    ' A single hazard first loads its alternative list and details, then gets the
                    ' control setup; it is the only kind that calls SetControlsEnabled(True).
                    LoadAlternativeList()
                    ShowDetails()
                    HighlightStepLabel(sNodeKennung)
                    _structureTreeView.LabelEdit = True
                    SearchTextBox.Enabled = True
                    NodeActionButton.Enabled = True
                    NodeActionButton.Text = ResourceStrings.LookupString(400297)
                    DepartmentButton.Enabled = False
                    SuppressCheckEvents = False
                    EnableCheckBox.Checked = False
                    SuppressCheckEvents = True
                    ResetButton.Enabled = False
                    SaveButton.Enabled = False
                    ContextMenuItemSeven.Enabled = False
                    ContextMenuItemEight.Enabled = False
                    SetEditButtonsEnabled(True)
                    DetailButton.Enabled = True
                    ContextMenuItemThree.Enabled = True
                    ContextMenuItemFive.Enabled = True
                    SetControlsEnabled(True)
                    InfoPanel.Visible = False
            End Select

            ' Runs for every node, including a kind matched by no case, whose control state stays
            ' as the previous node left it.
            SearchTextBox.Text = ndItem.Text
            UpdateMoveButtons(ndItem)
            ' For AccessLevel below 2 the editing controls are switched off after the per-kind
            ' settings, overriding anything enabled above; the second block repeats two of these
            ' settings.
            If AccessLevel < 2 Then
                ActionButtonOne.Enabled = False
                ActionButtonThree.Enabled = False
                ActionButtonTwo.Enabled = False
                DetailButton.Enabled = False
                CloseButton.Enabled = False
                PreviewContextMenu.Enabled = False
                SecondaryComboBox.Enabled = False
                SearchTextBox.Enabled = False
            End If
            If AccessLevel < 2 Then
                PreviewContextMenu.Enabled = False
                SecondaryComboBox.Enabled = False
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnTreeNodeClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' A click always reloads and reconfigures the node, even when it was already selected.
        LoadNodeDetails(e.Node)
    End Sub

    Private Sub OnGefAuswahlClick(sender As System.Object, e As System.EventArgs)
        ' ModeCheckBox makes this handler and the two below two-way switches: checked runs the
        ' first action, unchecked the second.
        If ModeCheckBox.Checked Then
            DeleteSelected()
        Else
            GefAuswahl()
        End If
    End Sub

    Private Sub OnActionClick(sender As System.Object, e As System.EventArgs)
        If ModeCheckBox.Checked Then
            AddNewSubNode()
        Else
            AddEntry()
        End If
    End Sub

    Private Sub OnAddClick(sender As System.Object, e As System.EventArgs)
        If ModeCheckBox.Checked Then
            CreateAlternativeLink(ResourceStrings.LookupString(132966))
        Else
            AddTrade()
        End If
    End Sub

    Private Sub OnSelectionClick(sender As System.Object, e As System.EventArgs)
        ShowSelectionDialog()
    End Sub

    Private Sub OnSecondaryClick(sender As System.Object, e As System.EventArgs) Handles RemoveButton.Click
        RemoveFromSelected()
    End Sub

    Private Sub OnPlaceholderClick(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub OnEnableEditClick(sender As System.Object, e As System.EventArgs) Handles ResetButton.Click
        MoveNode(True)
    End Sub

    Private Sub OnDisableEditClick(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click
        MoveNode(False)
    End Sub

    Private Sub OnSubmitClick(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
        DeleteSelectedNode()
    End Sub

    Private Sub OnCancelClick(sender As System.Object, e As System.EventArgs) Handles RemoveAlternativeButton.Click
        RemoveFromAlternatives()
    End Sub

    ''' <summary>
    ''' Copies data from the record chosen in SourceComboBox into CurrentRecordId after a yes/no
    ''' confirmation; a missing selection or a negative value shows a message and stops.
    ''' </summary>
    Private Sub OnApplyTransferClick(sender As System.Object, e As System.EventArgs)
        Try
            Dim cbxItem As AppGlobals.ComboItem = CType(SourceComboBox.SelectedItem, AppGlobals.ComboItem)
            If SourceComboBox.SelectedItem Is Nothing Then
                MsgBox(ResourceStrings.LookupString(400373), MsgBoxStyle.OkOnly)
                Return
            End If
            If CInt(cbxItem.Value) < 0 Then
                MsgBox(ResourceStrings.LookupString(400373), MsgBoxStyle.OkOnly)
                Return
            End If

            ' The question text is assembled from nine looked-up fragments in this order.
            Dim sFrage As String = ResourceStrings.LookupString(400345)
            sFrage &= ResourceStrings.LookupString(400208)
            sFrage &= ResourceStrings.LookupString(399544)
            sFrage &= ResourceStrings.LookupString(399573)
            sFrage &= ResourceStrings.LookupString(399361)
            sFrage &= ResourceStrings.LookupString(399792)
            sFrage &= ResourceStrings.LookupString(399841)
            sFrage &= ResourceStrings.LookupString(399632)
            sFrage &= ResourceStrings.LookupString(399734)
            Dim antwort As MsgBoxResult = MsgBox(sFrage, MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
            If antwort = MsgBoxResult.No Then Return

            ' The wait cursor covers both the transfer and the reload by TSiGeladen; bGanzAnders
            ' is set only after both have returned.
            Me.Cursor = Cursors.WaitCursor
            clsSiGePlanAlter.DatenUebernahme(CInt(cbxItem.Value.ToString), CurrentRecordId, True)
            TSiGeladen()
            bGanzAnders = True
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' IsDirty separates a real choice from keyboard browsing: KeyDown sets it, so index changes
    ''' caused by keys add nothing, and the next click only clears the flag; a click with the flag
    ''' clear adds the current item.
    ''' </summary>
    Private Sub OnLeaveCheckChanges(sender As System.Object, e As System.EventArgs) Handles AlternativeComboBox.Click
        If IsDirty Then
            IsDirty = False
        Else
            AddToSelectedAlternatives()
        End If
    End Sub

    Private Sub OnKeyDownCommit(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AlternativeComboBox.KeyDown
        IsDirty = True
        ' Return adds the item at once, whatever the flag says.
        If e.KeyCode = Keys.Return Then
            AddToSelectedAlternatives()
        End If
    End Sub

    Private Sub OnFocusLeave(sender As System.Object, e As System.EventArgs) Handles AlternativeComboBox.SelectedIndexChanged
        ' An index change adds the item only when no key has been pressed since the flag was last
        ' cleared, as with a pick by mouse.
        If Not IsDirty Then
            AddToSelectedAlternatives()
        End If
    End Sub

    Private Sub OnConfirmDiscard(sender As System.Object, e As System.EventArgs)
        ' Same flag rule for a button: after typing, the first press only clears IsDirty;
        ' otherwise it links the current entry. ConfirmButton is enabled in both cases.
        If IsDirty Then
            IsDirty = False
        Else
            CreateAlternativeLink(ResourceStrings.LookupString(407810))
            IsDirty = False
        End If
        ConfirmButton.Enabled = True
    End Sub

    Private Sub OnNteClick(sender As System.Object, e As System.EventArgs)
        RefreshTradeList()
    End Sub

    Private Sub OnIdleEvent(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub OnTextKeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        ' Return links at once; any other key marks the input as typed.
        Select Case e.KeyCode
            Case Keys.Return
                CreateAlternativeLink(ResourceStrings.LookupString(407810))
            Case Else
                IsDirty = True
        End Select
    End Sub

    Private Sub OnSaveChangesClick(sender As System.Object, e As System.EventArgs)
        ' Same rule as OnConfirmDiscard, assigning the selected item instead of creating a link.
        If IsDirty Then
            IsDirty = False
        Else
            AssignSelectedItem()
            IsDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Refills _tradeComboBox from both sources without removing entries the Abteilung already has,
    ''' unlike ShowSelectionDialog, and clears IsDirty at the end so the next pick counts. The kind
    ''' here is read from Tag, not Name, and a Tag of Nothing makes ToString throw into the Catch.
    ''' </summary>
    Private Sub LoadItemList(sender As System.Object, e As System.EventArgs)
        Try
            Dim ndItem As TreeNode
            Dim tbTSIGew As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            If _structureTreeView.SelectedNode Is Nothing Then Return

            ndItem = _structureTreeView.SelectedNode
            Dim sNodeKennung As String = Mid(ndItem.Tag.ToString, 1, 1)
            Select Case sNodeKennung
                Case ResourceStrings.LookupString(21530), ResourceStrings.LookupString(108897)
                    ndItem = ndItem.Parent
                Case ResourceStrings.LookupString(108911)
                    ndItem = ndItem.Parent.Parent
                Case ResourceStrings.LookupString(108909)
                    ndItem = ndItem.Parent.Parent.Parent
            End Select

            _tradeComboBox.Items.Clear()
            tbTSIGew.HoleDaten(ResourceStrings.LookupString(398498), True, False)
            For Each rwTSIGew As DataRow In tbTSIGew.Tabelle.Rows
                _tradeComboBox.Items.Add(New AppGlobals.ComboItem(rwTSIGew.Item(ResourceStrings.LookupString(40747)), rwTSIGew.Item(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(46737) & rwTSIGew.Item(ResourceStrings.LookupString(57551)).ToString))
            Next

            Dim tbTOMGew As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The FDB source here is read with a fixed looked-up text, not one built around a
            ' department number.
            tbTOMGew.HoleDaten(ResourceStrings.LookupString(399721), True, False)
            For Each rwTOMGew As DataRow In tbTOMGew.Tabelle.Rows
                _tradeComboBox.Items.Add(New AppGlobals.ComboItem(rwTOMGew.Item(ResourceStrings.LookupString(47103)), rwTOMGew.Item(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(46737) & rwTOMGew.Item(ResourceStrings.LookupString(58310)).ToString))
            Next
            IsDirty = False

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnListKeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
        ' Return assigns the selected item directly; any other key sets IsDirty so the next
        ' OnSaveChangesClick press only clears it.
        Select Case e.KeyCode
            Case Keys.Return
                AssignSelectedItem()
            Case Else
                IsDirty = True
        End Select
    End Sub

    Private Sub ClearItemList(sender As System.Object, e As System.EventArgs)
        _tradeComboBox.Items.Clear()
    End Sub

    ''' <summary>
    ''' SecondaryComboBox follows the IsDirty pattern of AlternativeComboBox: a click only clears
    ''' the flag, Return assigns at once, and an index change assigns only when no key is pending.
    ''' </summary>
    Private Sub ClearDirtyFlag(sender As System.Object, e As System.EventArgs) Handles SecondaryComboBox.Click
        IsDirty = False
    End Sub

    Private Sub OnKeyDownSubmit(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles SecondaryComboBox.KeyDown
        IsDirty = True
        If e.KeyCode = Keys.Return Then
            AssignAlternative()
        End If
    End Sub

    Private Sub OnLostFocusSubmit(sender As System.Object, e As System.EventArgs) Handles SecondaryComboBox.SelectedIndexChanged
        If Not IsDirty Then
            AssignAlternative()
        End If
    End Sub

End Class
